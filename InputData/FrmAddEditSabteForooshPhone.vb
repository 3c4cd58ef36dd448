' Holds the per-instance state and control declarations for a Windows Forms form, plus its
' disposal logic. The constructor calls InitializeComponent before anything else. Dispose releases
' the component container and then always hands off to the base form.
Imports RequireClass
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAddEditSabteForooshPhone
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public and preset to NewMode, so callers can switch the mode after constructing the form.
    ''' </summary>
    Public GetSetFormMode As FormMode = FormMode.NewMode
    Dim ConnStr As String = ""
    Dim StrSe As String = ""
    Dim Navigation As NumberingGroup = NumberingGroup.One
    Dim ArrayOfListViewForoshande As New ArrayList
    Dim ArrayOfListViewKharidar As New ArrayList
    ''' <summary>
    ''' Typed as Object, so these can hold any type and are Nothing until assigned.
    ''' </summary>
    Dim IdSabtePhone As Object
    Dim IdSanad As Object
    ''' <summary>
    ''' Assigning Nothing gives this enum field its default value, the member whose underlying
    ''' number is zero.
    ''' </summary>
    Public GetSetAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation = Nothing
    Dim Radif As String
    Dim MyItem As ListViewItem
    Dim MyRs As SaveItem.PublicSabtePhoneSaveItem = Nothing
    Dim Lst As ListView
    Dim UserName As String = ""
    Dim NewSalId As String = ""
    ''' <summary>
    ''' Starts empty and accepts only UcKarshenasCalc controls.
    ''' </summary>
    Dim ArrOfUcKarshenasCalc As New Collections.ObjectModel.Collection(Of UcKarshenasCalc)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose runs even if disposing the components
        ' throws.
        Try
            ' The components are released only when disposing is True. AndAlso short-circuits, so
            ' a Nothing container is never touched.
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
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new instance moves those
    ''' handlers to it.
    ''' </summary>
    Friend WithEvents CheckForoshandeNerkh As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraMskPriceKolForoshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceNerkhForoshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtNerkhForoshande As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhForoshande As System.Windows.Forms.Button
    Friend WithEvents UltraMskSabetForooshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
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
    ''' <summary>
    ''' These three controls share the element type of ArrOfUcKarshenasCalc.
    ''' </summary>
    Friend WithEvents UcKarshenasCalc2 As UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc4 As UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc3 As UcKarshenasCalc
End Class
