' A search form whose fields hold the controls, context menus, image list and background worker it
' uses, plus search state such as connection and query strings, ArrayLists and a ListView
' reference. The constructor leaves all control setup to InitializeComponent. Field initializers
' run before that call, so every string field already holds an empty string and every ArrayList
' already exists when it runs. Dispose releases the components container before handing off to the
' base Form, and it does so only when disposing is True.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSearchPishForosh
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so assigning a control to it attaches any handler
    ''' declared with a Handles clause on that field, and reassigning it moves those handlers to the
    ''' new object. Friend makes the controls reachable from anywhere in the same assembly.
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
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    ''' <summary>
    ''' DateRahnEjare1 and DateRahnEjare2 are two independent fields, as are the other numbered
    ''' pairs below. Nothing in the declarations ties one member of a pair to the other, so code
    ''' that reads one must name its partner explicitly.
    ''' </summary>
    Friend WithEvents DateRahnEjare1 As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents UGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtPersonsFax As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtPersonsMobil As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtPersonsPhone As WinCreatorComponent.BravotroTextBox
    Friend WithEvents TxtAddressPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraMskInfrastructure1 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents BtnMelkType As System.Windows.Forms.Button
    Friend WithEvents txtMelkType As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnMantaghe As System.Windows.Forms.Button
    Friend WithEvents txtMantaghe As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents LVDataMainPic As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' BackgroundWorker raises DoWork on a thread-pool thread, so a DoWork handler must not touch
    ''' these controls directly. ProgressChanged and RunWorkerCompleted are raised on the starting
    ''' thread's synchronization context, which is the UI thread when RunWorkerAsync is called from
    ''' the form.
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
    Friend WithEvents UltraGroupBox3 As WinCreatorComponent.UltraGroupBox
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' The maximum field is declared here and its minimum partner, UltraMskPriceEjareMin, much
    ''' further down. The two are separate controls with no enforced ordering between their values.
    ''' </summary>
    Friend WithEvents UltraMskPriceEjareMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents ULabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents BtnPersonsProperties As System.Windows.Forms.Button
    Friend WithEvents txtPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents UltraMskArea2 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraMskArea1 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents UltraMskEstates1 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UltraMskEstates2 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UltraMskInfrastructure2 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskOfStates1 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents UltraMskOfStates2 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DateRahnEjare2 As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents UltraMskPriceEjareMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskBedRoom2 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents UltraMskBedRoom1 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraGroupBox7 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CmbVam As WinCreatorComponent.BravotroComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents UltraVam2 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraVam1 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents DateTahvil2 As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DateTahvil1 As WinCreatorComponent.BravotroMaskedTextBox

    ''' <summary>
    ''' Initializing to an empty string rather than leaving the field Nothing lets Length, Trim or
    ''' concatenation run before any real value is assigned.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSe As String = ""
    ''' <summary>
    ''' These ArrayLists are created with the instance and are Public, so outside code can fill them
    ''' or replace them entirely. They store Object, so every element read back must be cast to its
    ''' real type.
    ''' </summary>
    Public ArryOfListView As New ArrayList
    Public ArryOfListView1 As New ArrayList


    Public ArrayOfMantaghe As New ArrayList
    Public ArrayOfMelkType As New ArrayList
    Public ArrayOfPersons As New ArrayList
    ''' <summary>
    ''' Dim at class level declares a Private instance field, the same as the Private declarations
    ''' above.
    ''' </summary>
    Dim Str As String = ""
    ''' <summary>
    ''' FlagStatus starts False on every new instance, with no shared state between forms.
    ''' </summary>
    Dim FlagStatus As Boolean = False
    Dim SharedPathFile As String = ""
    Dim UserName As String = ""

    ''' <summary>
    ''' Lst has no initializer and stays Nothing until assigned, so any member access before then
    ''' throws NullReferenceException.
    ''' </summary>
    Private Lst As ListView

    Private NewSalId As String = ""

    ''' <summary>
    ''' Field initializers, including the New ArrayList instances, run after the base Form
    ''' constructor and before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees that the base Form's Dispose runs even if disposing the
        ' components container throws.
        Try
            ' When disposing is False, the call comes from the finalizer path, and other managed
            ' objects must not be touched, so the container is skipped. components can also be
            ' Nothing if nothing was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same flag on lets the base class release its window handle and its child
            ' controls consistently with this class.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
