' A Windows Forms dialog that declares its controls (text boxes, buttons, masked edits, check
' boxes, group boxes and three UcKarshenasCalc controls) along with the state fields used while
' adding or editing a record. Disposal releases the designer's component container, and the
' constructor builds the controls through InitializeComponent.
Imports RequireClass

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAddEditSabteForooshSarGhofli
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's cleanup run even if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True) and only if
            ' it was ever created.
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
    ''' WithEvents lets Handles clauses bind event handlers to these controls, and Friend makes them
    ''' reachable within the assembly.
    ''' </summary>
    Friend WithEvents txtNerkhForoshande As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhForoshande As System.Windows.Forms.Button
    Friend WithEvents UltraMskSabetForooshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents BtnBack As System.Windows.Forms.Button
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox7 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TxtDesAll As WinCreatorComponent.BravotroTextBox
    Friend WithEvents UltraGroupBoxKarshenas As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents BtnKarshenas As System.Windows.Forms.Button
    Friend WithEvents txtKarshenas As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox10 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CheckKarshenasSabet As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents CheckKarshenasNerkh As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraMskPriceKolKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceNerkhKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtNerkhKarshenas As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhkarshenas As System.Windows.Forms.Button
    Friend WithEvents UltraMskSabetKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UcKarshenasCalc2 As UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc4 As UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc3 As UcKarshenasCalc

#Region " Define Variable"
    ''' <summary>
    ''' Public so a caller can switch the mode before showing the form; it defaults to NewMode.
    ''' </summary>
    Public GetSetFormMode As FormMode = FormMode.NewMode
    Private ConnStr As String = ""
    Private StrSe As String = ""
    Private Navigation As NumberingGroup = NumberingGroup.One
    ''' <summary>
    ''' Both lists are created with the form, so they start empty and are never Nothing.
    ''' </summary>
    Private ArrayOfListViewForoshande As New ArrayList
    Private ArrayOfListViewKharidar As New ArrayList
    ''' <summary>
    ''' Typed As Object, so each holds Nothing until assigned and can take a value of any type.
    ''' </summary>
    Private IdSabteSarGhofli, IdSanad As Object
    ''' <summary>
    ''' Assigning Nothing to an enum gives its zero value, not a null reference.
    ''' </summary>
    Public GetSetAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation = Nothing
    Private Radif As String
    Private MyItem As ListViewItem
    Private MyRs As SaveItem.PublicSabteSarGhofliSaveItem = Nothing
    Private Lst As ListView
    Private UserName As String = ""
    Private NewSalId As String = ""
    ''' <summary>
    ''' The collection starts empty and is never Nothing.
    ''' </summary>
    Private ArrOfUcKarshenasCalc As New System.Collections.ObjectModel.Collection(Of UcKarshenasCalc)

#End Region

    ''' <summary>
    ''' Field initializers above run before InitializeComponent, so every default is set before the
    ''' controls exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
