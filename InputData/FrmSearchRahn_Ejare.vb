' Declares a search form's controls and the working state its search code reads. The controls
' include minimum and maximum price boxes, pairs of masked-edit boxes numbered 1 and 2, two date
' boxes, type and region text boxes with picker buttons, contact text boxes, a three-way radio
' group, and a six-column list view. The constructor must run before any of these fields are
' touched. Dispose releases the designer container, then the base form. Public ArrayLists let
' other code hand collected items to the form or read them back.
Imports WinSearchCreator.clsSearchProperty
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSearchRahn_Ejare
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are created only by the InitializeComponent call. Until it returns, every
    ''' WithEvents control field is Nothing, so no setup code should come before it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing is True), not
            ' during finalization. The IsNot Nothing test covers a form that never created a
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the window handle and the child controls, so it has to run
            ' last, whatever happened above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' Reassigning a field moves those handlers to the new control.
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
    ''' This box and DateRahnEjare2 are a numbered pair of masked date inputs. Code that reads one
    ''' as a bound should read the other the same way.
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
    ''' <summary>
    ''' UltraMskInfrastructure1 pairs with UltraMskInfrastructure2, in the same 1/2 pattern as the
    ''' area, estates, states and bedroom boxes.
    ''' </summary>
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
    ''' <summary>
    ''' This list view has the six ColumnHeader fields below. Any code that fills rows should supply
    ''' subitems in column order.
    ''' </summary>
    Friend WithEvents LVDataMainPic As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' The BackgroundWorker runs its DoWork handler off the UI thread, so that handler must not
    ''' touch these controls directly. It should go through the progress or completed events
    ''' instead.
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
    ''' The Max and Min fields for the two prices are declared apart (UltraMskPriceEjareMin is
    ''' further down), so each Min/Max pair should be found by name, not by position.
    ''' </summary>
    Friend WithEvents UltraMskPriceRahnMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceEjareMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceRahnMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents ULabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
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
    Friend WithEvents UltraGroupBox6 As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' The three radio buttons act as one exclusive choice among yes, no and all. Exactly one can
    ''' be checked within their shared parent.
    ''' </summary>
    Friend WithEvents RBtnChNot As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents RBtnChAll As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents RBtnChYes As WinCreatorComponent.BravotroRadioButton

    ''' <summary>
    ''' These plain Dim fields are private to the form, while the ArrayLists below are Public so
    ''' code outside the form can reach them.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSe As String = ""
    ''' <summary>
    ''' Each ArrayList is created with the form, so it starts empty rather than Nothing. Callers can
    ''' Add to it or read Count without a null check.
    ''' </summary>
    Public ArryOfListView As New ArrayList
    Public ArryOfListView1 As New ArrayList
    Public ArrayOfMantaghe As New ArrayList
    Public ArrayOfMelkType As New ArrayList
    Public ArrayOfPersons As New ArrayList
    Dim Str As String = ""
    ''' <summary>
    ''' Declared As Object, so any value fits here, and member access on it is late-bound at run
    ''' time.
    ''' </summary>
    Dim StrId As Object
    ''' <summary>
    ''' Starts False on every new instance of the form.
    ''' </summary>
    Dim FlagStatus As Boolean = False
    Dim SharedPathFile As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' Lst has no New, so it stays Nothing until assigned. Using it first would raise a
    ''' NullReferenceException.
    ''' </summary>
    Dim Lst As ListView
    Dim NewSalId As String = ""
End Class
