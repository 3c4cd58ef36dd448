' Declares a Windows form's controls and the fields it keeps as state. The controls cover the
' Nerkh and Sabet inputs and a Karshenas group of check boxes, masked price editors and three
' UcKarshenasCalc controls. The fields hold a connection string, the current navigation step, the
' form mode, the AmlakOperation kind and the record being edited. Callers can set the public
' GetSetFormMode and GetSetAmlakOperation fields before using the form. Otherwise they keep their
' defaults, NewMode and Non.
Imports System.Data.SqlClient
Imports RequireClass
Imports BasicData
Imports WinCreatorComponent
Imports DialogDescription
Imports ScanData
Imports System.Drawing.Imaging
Imports DynamicReport
Imports PicPreview
Imports System.Collections.ObjectModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first so the control fields below are created before anything
    ''' reads them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is freed only on an explicit Dispose call, when disposing is True, and
            ' only if a container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' WithEvents lets the form's methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtNerkhForoshande As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhForoshande As System.Windows.Forms.Button
    Friend WithEvents UltraMskSabetForooshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents BtnBack As System.Windows.Forms.Button
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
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


#Region " Variable "

#Region " variable Formload"
    Dim ConnStr As String = ""
    Dim StrSe As String = ""
#End Region

#Region " Navigation for control"
    ''' <summary>
    ''' The members map to 0 through 5 in declaration order, so steps can be compared or stepped
    ''' numerically.
    ''' </summary>
    Private Enum NumberingGroup
        One
        Two
        Three
        Four
        Five
        six
    End Enum
    ''' <summary>
    ''' The current step starts at the first group each time a form instance is created.
    ''' </summary>
    Private Navigation As NumberingGroup = NumberingGroup.One
#End Region

#Region " Array Of Class "

    ''' <summary>
    ''' The ArrayLists are untyped, so their items come back as Object and need a cast.
    ''' </summary>
    Dim ArrayOfListViewForoshande As New ArrayList
    Dim ArrayOfListViewKharidar As New ArrayList
#End Region

#Region " Variable general "

    Public GetSetAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation = CssEnum.ShareCssEnum.AmlakOperation.Non
    Dim Radif As String
    Dim MyItem As ListViewItem
    ''' <summary>
    ''' This stays Nothing until a record is assigned, so code that reads it must check first.
    ''' </summary>
    Dim MyRs As SaveItem.PublicSabteVamSaveItem = Nothing
    Dim Lst As ListView
    Public Enum FormMode
        NewMode
        EditeMode
        DeleteMode
        ViewMode
    End Enum
    ''' <summary>
    ''' Without a caller setting this, the form behaves as a new-entry form.
    ''' </summary>
    Public GetSetFormMode As FormMode = FormMode.NewMode
    Dim UserName As String = ""
    Dim NewSalId As String = ""
    ''' <summary>
    ''' The typed collection starts empty.
    ''' </summary>
    Dim ArrOfUcKarshenasCalc As New Collection(Of UcKarshenasCalc)

#End Region

#End Region

End Class
