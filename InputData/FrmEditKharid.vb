' Declares the controls and form-level state of a Windows Forms dialog. The controls include
' contact-detail text boxes for a person, a date box, a description box, paired minimum and
' maximum editors for price and infrastructure, a bedroom count, picker buttons beside txtMantaghe
' and txtMelkType, and list views for images, laid out on Infragistics tab pages. The constructor
' only runs InitializeComponent, and Dispose releases the component container before the base
' form. The private fields at the end live as long as the form instance and are reachable from
' every method of the partial class.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports RequireClass
Imports WinCreatorComponent
Imports WinSearchCreator
Imports DialogDescription
Imports PicPreview
Imports BasicData
Imports DynamicReport
Imports System.ComponentModel
Imports ScanData
Imports StarterGrid.StarterGridView
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEditKharid
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run first, because every WithEvents control field below stays
    ''' Nothing until it is assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the container throws, so
        ' the base form's resources are still released.
        Try
            ' The container is disposed only on an explicit Dispose call. When disposing is False
            ' the call comes from finalization, and other managed objects must not be touched
            ' then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents attaches any Handles clause on them automatically whenever
    ''' a field is assigned. Reassigning a field detaches those handlers from the old instance.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnClear As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraMskPriceMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents ULabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraMskPriceMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtDate As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents UGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtPersonsFax As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtPersonsMobil As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtPersonsPhone As WinCreatorComponent.BravotroTextBox
    Friend WithEvents TxtAddressPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents BtnPersonsProperties As System.Windows.Forms.Button
    Friend WithEvents txtPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtDesc As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents UltraMskInfrastructureMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskInfrastructureMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskBedRooms As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents BtnMelkType As System.Windows.Forms.Button
    Friend WithEvents txtMelkType As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnMantaghe As System.Windows.Forms.Button
    Friend WithEvents txtMantaghe As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents LVDataMainPic As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' DoWork of a BackgroundWorker runs on a thread-pool thread, so this form's controls should be
    ''' updated only from ProgressChanged or RunWorkerCompleted. Those events are raised back on the
    ''' UI thread when the worker is started from it.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' This group box is typed from WinCreatorComponent rather than Infragistics.Win.Misc, unlike
    ''' the other UltraGroupBox fields. Its fully qualified type name is what selects it.
    ''' </summary>
    Friend WithEvents UltraGroupBox3 As WinCreatorComponent.UltraGroupBox
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Class-level Dim makes these fields private to the form, and they keep their values between
    ''' calls for the form's lifetime.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSe As String = ""
    ''' <summary>
    ''' The four ArrayLists are Public and created together with the form, so outside code can read
    ''' or fill them without a null check. They are untyped, so each element has to be cast when it
    ''' is read.
    ''' </summary>
    Public ArryOfListView As New ArrayList
    Public ArrayOfCheck As New ArrayList
    Public ArrayOfMantaghe As New ArrayList
    Public ArrayOfMelkType As New ArrayList
    Dim Str As String = ""
    ''' <summary>
    ''' Str1 is typed Object, so any value fits and its actual type has to be checked before it is
    ''' converted.
    ''' </summary>
    Dim Str1 As Object = Nothing
    Dim FlagStatus As Boolean = False
    ''' <summary>
    ''' MyRs starts as Nothing and must be assigned before any of its members is used, or a
    ''' NullReferenceException follows.
    ''' </summary>
    Dim MyRs As SaveItem.PublicKharidFacilityHomeStaticSaveItem = Nothing
    ''' <summary>
    ''' Radif has no initializer, so unlike the other string fields it starts as Nothing.
    ''' </summary>
    Dim Radif As String
    Dim SharedPathFile As String = ""
    Dim UserName As String = ""
    Dim NewSalId As String = ""
    ''' <summary>
    ''' Lst and MyItem also start as Nothing and hold no list view or item until code assigns them.
    ''' </summary>
    Dim Lst As ListView
    Dim MyItem As ListViewItem
End Class
