' Declares the controls and form-level state of a partial form class built on
' WinCreatorComponent.FrmWithOperation, and supplies its constructor and disposal. The constructor
' calls InitializeComponent, and Dispose releases the designer's components container before
' handing off to the base form. The fields hold the form mode, connection and query strings, list
' views, saved item and a collection of UcKarshenasCalc controls.
Imports RequireClass
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAddEditSabteForooshMelk
    Inherits WinCreatorComponent.FrmWithOperation

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses, and Friend makes
    ''' them reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents TxtAddressKharidar As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BtnKharidar As System.Windows.Forms.Button
    Friend WithEvents txtKharidar As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtDesAll As WinCreatorComponent.BravotroTextBox
    Friend WithEvents CheckForoshandeSabet As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents CheckForoshandeNerkh As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents CheckKharidarSabet As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents CheckKharidarNerkh As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBoxKarshenas As Infragistics.Win.Misc.UltraGroupBox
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
    Friend WithEvents BtnKarshenas As System.Windows.Forms.Button
    Friend WithEvents txtKarshenas As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UcKarshenasCalc3 As InputData.UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc4 As InputData.UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc2 As InputData.UcKarshenasCalc

    ''' <summary>
    ''' A caller that never sets this field gets a form that starts in FormMode.NewMode.
    ''' </summary>
    Public GetSetFormMode As FormMode = FormMode.NewMode
    Private ConnStr As String = "", StrSe As String = ""
    Private Navigation As NumberingGroup = NumberingGroup.One
    ''' <summary>
    ''' Both ArrayLists start empty and are untyped, so anything read back from them must be cast.
    ''' </summary>
    Private ArrayOfListViewForoshande As New ArrayList
    Private ArrayOfListViewKharidar As New ArrayList
    ''' <summary>
    ''' Declared As Object, so both start as Nothing and can hold a value of any type.
    ''' </summary>
    Private IdSabteMelk, IdSanad As Object
    ''' <summary>
    ''' Assigning Nothing to an enum-typed field stores the enum's zero value, not a null reference.
    ''' </summary>
    Public GetSetAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation = Nothing
    Private Radif As String
    Private MyItem As ListViewItem
    Private MyRs As SaveItem.PublicSabteMelkSaveItem = Nothing
    Private Lst As ListView
    Private UserName As String = ""
    Private NewSalId As String = ""
    ''' <summary>
    ''' Starts empty; nothing is added to it in this part of the class.
    ''' </summary>
    Private ArrOfUcKarshenasCalc As New System.Collections.ObjectModel.Collection(Of UcKarshenasCalc)

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose call and only when the container
            ' exists, which avoids a NullReferenceException.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
