' Declares the controls and per-form state of a partial Windows Forms class whose layout is built
' by InitializeComponent, called from the constructor. The control fields are WithEvents, so
' handlers elsewhere in the class can attach to them through Handles clauses. The private fields
' start with defaults before any other code of the class runs. Dispose releases the components
' container and then always hands off to the base form.
Imports RequireClass
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports RequireClass.CssEnum
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Check box pairs, masked edit fields, a label pair, a text box and a button are declared as
    ''' one group here, and the same shape repeats for the Karshenas fields further down.
    ''' </summary>
    Friend WithEvents CheckForoshandeSabet As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents CheckForoshandeNerkh As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraMskPriceKolForoshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceNerkhForoshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtNerkhForoshande As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhForoshande As System.Windows.Forms.Button
    Friend WithEvents UltraMskSabetForooshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceKolEjare As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckForoshandeNerkhEjare As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraMskPriceNerkhForoshandeEjare As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtNerkhForoshandeEjare As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhForoshandeEjare As System.Windows.Forms.Button
    Friend WithEvents CheckKharidarNerkhEjare As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraMskPriceNerkhKharidarEjare As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtNerkhKharidarEjare As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhKharidarEjare As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBoxKarshenas As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents BtnKarshenas As System.Windows.Forms.Button
    Friend WithEvents txtKarshenas As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox10 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CheckKarshenasSabet As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents CheckKarshenasNerkh As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraMskPriceKolKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceNerkhKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtNerkhKarshenas As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhkarshenas As System.Windows.Forms.Button
    Friend WithEvents UltraMskSabetKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    ''' <summary>
    ''' Three separate UcKarshenasCalc instances are declared, numbered 2, 4 and 3 in that order,
    ''' alongside the typed collection ArrOfUcKarshenasCalc below.
    ''' </summary>
    Friend WithEvents UcKarshenasCalc2 As UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc4 As UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc3 As UcKarshenasCalc

    ''' <summary>
    ''' Defaults to NewMode, so a caller that never sets it gets new-record mode.
    ''' </summary>
    Public GetSetFormMode As FormMode = FormMode.NewMode
    ''' <summary>
    ''' ConnStr, StrSe, UserName and NewSalId start as empty strings, so reading them before
    ''' assignment yields an empty string rather than Nothing.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSe As String = ""
    Private Navigation As NumberingGroup = NumberingGroup.One
    ''' <summary>
    ''' Both lists are untyped ArrayLists created empty, so anything read back from them is Object
    ''' and must be cast.
    ''' </summary>
    Private ArrayOfListViewForoshande As New ArrayList
    Private ArrayOfListViewKharidar As New ArrayList
    ''' <summary>
    ''' Typed as Object and left at Nothing, so these can hold Nothing, DBNull or a key of any type
    ''' until assigned.
    ''' </summary>
    Private IdSabteRahnEjare As Object
    Private IdSanad As Object
    ''' <summary>
    ''' Starts at Non, so a caller that does not set it gets that member, not an explicit choice.
    ''' </summary>
    Public GetSetAmlakOperation As ShareCssEnum.AmlakOperation = ShareCssEnum.AmlakOperation.Non
    Private Radif As String
    Private MyItem As System.Windows.Forms.ListViewItem
    ''' <summary>
    ''' MyRs starts at Nothing, as do MyItem, Lst and Radif by default, so code reading them must
    ''' handle the unset case.
    ''' </summary>
    Private MyRs As SaveItem.PublicSabteRahnEjareSaveItem = Nothing
    Private Lst As ListView
    Private UserName As String = ""
    Private NewSalId As String = ""
    ''' <summary>
    ''' Starts empty and only accepts UcKarshenasCalc instances.
    ''' </summary>
    Private ArrOfUcKarshenasCalc As New Collection(Of UcKarshenasCalc)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' Managed components are released only on an explicit Dispose, not on the finalizer
            ' path, and only when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
