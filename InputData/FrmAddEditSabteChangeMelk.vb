' Declares the fields for a form derived from WinCreatorComponent.FrmWithOperation: its controls,
' its private working state, and two public mode fields. The constructor builds the controls first
' through InitializeComponent. Dispose releases the components container before handing off to the
' base form.
Imports System.Drawing.Text
Imports DialogDescription
Imports RequireClass.StaticClass
Imports RequireClass.CssEnum.ShareCssEnum
Imports WinCreatorComponent
Imports WinSearchCreator
Imports System.Collections.ObjectModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAddEditSabteChangeMelk
    Inherits WinCreatorComponent.FrmWithOperation

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs even if disposing the container
        ' throws.
        Try
            ' The container is released only on an explicit dispose (disposing True), and only
            ' when it was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class is disposed last, after this form's own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new control to a
    ''' field moves those handlers to it.
    ''' </summary>
    Friend WithEvents UltraMskSabetForooshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents BtnBack As System.Windows.Forms.Button
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBoxKarshenas As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents BtnKarshenas As System.Windows.Forms.Button
    Friend WithEvents txtKarshenas As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox12 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CheckKarshenasSabet As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents CheckKarshenasNerkh As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraMskPriceKolKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceNerkhKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtNerkhKarshenas As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhkarshenas As System.Windows.Forms.Button
    Friend WithEvents UltraMskSabetKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UcKarshenasCalc2 As InputData.UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc4 As InputData.UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc3 As InputData.UcKarshenasCalc
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' The private state fields start at empty strings, False or Nothing, so code reading them
    ''' before setup sees defined values.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSe As String = ""
    ''' <summary>
    ''' Navigation starts at NumberingGroup.One.
    ''' </summary>
    Private Navigation As NumberingGroup = NumberingGroup.One
    ''' <summary>
    ''' The three lists are created at construction, so they are never Nothing when first used.
    ''' </summary>
    Private ArrayOfListViewForoshande As ArrayList = New ArrayList()
    Private ArrayOfListViewKharidar As ArrayList = New ArrayList()
    Private ArrayOfListViewConditions As ArrayList = New ArrayList()
    Private StateFo As Boolean = False
    Private StateKh As Boolean = False
    Private FlagFo As Boolean = False
    Private FlagKh As Boolean = False
    Private IdSabteChangeMelk As Object
    Private IdSanad As Object
    Private Radif As String
    Private MyItem As ListViewItem
    Private MyRs As RequireClass.SaveItem.PublicSabteChangeMelkSaveItem = Nothing
    Private Lst As ListView
    Private UserName As String = ""
    Private NewSalId As String = ""
    ''' <summary>
    ''' The collection starts empty.
    ''' </summary>
    Private ArrOfUcKarshenasCalc As Collection(Of UcKarshenasCalc) = New Collection(Of UcKarshenasCalc)()

#Region "Property"
    ''' <summary>
    ''' These are public fields despite the region name. A new form defaults to FormMode.NewMode,
    ''' and GetSetAmlakOperation defaults to Nothing.
    ''' </summary>
    Public GetSetFormMode As FormMode = FormMode.NewMode
    Public GetSetAmlakOperation As AmlakOperation = Nothing
#End Region

    ''' <summary>
    ''' InitializeComponent has to run before any code touches the control fields.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
