' Declares a Windows Forms window holding a tabbed layout of panels, group boxes, masked numeric
' editors, text boxes, list views and buttons, plus a few private strings, a flag, a list view
' reference and four public ArrayLists. The constructor calls InitializeComponent, and Dispose
' releases the components container before handing off to the base Form. Every control field is
' WithEvents, so handlers written with Handles clauses in other parts of this partial class attach
' to whatever instance the field holds.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports WinCreatorComponent
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.ComponentModel
Imports DynamicEvent
Imports DynamicMgrDocument

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmNewKharid
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first so every control field is populated before any other code
    ''' touches it; field initializers such as the ArrayLists below have already run by then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees the base Form still releases its window handle and child controls
        ' even if disposing the components container throws.
        Try
            ' Only an explicit Dispose call (disposing True) touches managed objects; a finalizer
            ' call passes False, and components stays Nothing when no container was created, so
            ' both are skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Always forwarding the same disposing value lets Form run its own managed or
            ' unmanaged cleanup path to match the caller.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend keeps these controls reachable from other code in the same assembly, and WithEvents
    ''' means assigning a new control to a field moves its Handles-bound event handlers to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents BtnCancel As Button
    Friend WithEvents BtnAccept As Button
    Friend WithEvents BtnClear As Button
    Friend WithEvents Panel4 As Panel
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label40 As Label
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraMskPriceMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents ULabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraMskPriceMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents txtDate As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents UGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtPersonsFax As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents txtPersonsMobil As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents TxtPersonsPhone As WinCreatorComponent.BravotroTextBox
    Friend WithEvents TxtAddressPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents BtnPersonsProperties As Button
    Friend WithEvents txtPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtDesc As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents UltraMskInfrastructureMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskInfrastructureMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskBedRooms As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents BtnMelkType As Button
    Friend WithEvents txtMelkType As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnMantaghe As Button
    Friend WithEvents txtMantaghe As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ListView1 As ListView
    Friend WithEvents Panel6 As Panel
    Friend WithEvents LVDataMainPic As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    ''' <summary>
    ''' The BackgroundWorker raises DoWork on a pool thread, so its handler must not touch these
    ''' controls directly; progress and completion events are where UI updates belong.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label41 As Label
    Friend WithEvents ToolStripMenuItem16 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As ToolStripMenuItem
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox3 As WinCreatorComponent.UltraGroupBox
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label42 As Label
    Friend WithEvents ToolStripMenuItem7 As ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level makes these fields Private, so they hold per-form state shared only among
    ''' this class's own methods.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSe As String = ""
    ''' <summary>
    ''' Each form instance gets its own four ArrayLists, and being Public they can be filled or read
    ''' by whichever code opens the form; the lists are untyped, so readers must cast each element.
    ''' </summary>
    Public ArryOfListView As New ArrayList
    Public ArrayOfCheck As New ArrayList
    Public ArrayOfMantaghe As New ArrayList
    Public ArrayOfMelkType As New ArrayList
    Dim Str As String = ""
    Dim FlagStatus As Boolean = False
    Dim SharedPathFile As String = ""
    Dim UserName As String = ""
    Dim NewSalId As String = ""
    ''' <summary>
    ''' Lst has no initializer and stays Nothing until assigned, so any use before assignment raises
    ''' a NullReferenceException.
    ''' </summary>
    Dim Lst As ListView

End Class
