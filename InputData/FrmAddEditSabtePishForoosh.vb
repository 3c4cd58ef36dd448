' Holds the control fields and working state for a Windows Forms dialog, split as a
' designer-generated partial class. The constructor builds the controls through
' InitializeComponent, and Dispose releases the component container before the base form. The
' state fields start at fixed defaults: new-record form mode, operation Non, group One, empty
' collections and Nothing for the record object.
Imports RequireClass.CssEnum.ShareCssEnum
Imports System.Data.SqlClient
Imports RequireClass.SaveItem
Imports DialogBoxSearch
Imports RequireClass
Imports OpertionWithPersianDate
Imports RequireClass.Globals
Imports System.Collections.ObjectModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAddEditSabtePishForoosh
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is a Friend WithEvents field, so handlers in this class can bind to it with a
    ''' Handles clause and other code in the same assembly can reach it.
    ''' </summary>
    Friend WithEvents CheckForoshandeNerkh As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraMskPriceKolForoshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceNerkhForoshande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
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
    Friend WithEvents UcKarshenasCalc2 As UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc4 As UcKarshenasCalc
    Friend WithEvents UcKarshenasCalc3 As UcKarshenasCalc

#Region "Variable"
    ''' <summary>
    ''' It is public and defaults to FormMode.NewMode, so the form stays in that mode unless a
    ''' caller assigns another value.
    ''' </summary>
    Public GetSetFormMode As FormMode = FormMode.NewMode

    Private ConnStr As String = ""
    Private StrSe As String = ""

    ''' <summary>
    ''' Starts at NumberingGroup.One.
    ''' </summary>
    Private Navigation As NumberingGroup = NumberingGroup.One
    ''' <summary>
    ''' Both lists are created by field initializers, so they exist before any method of the form
    ''' reads them.
    ''' </summary>
    Private ArrayOfListViewForoshande As ArrayList = New ArrayList

    Private ArrayOfListViewKharidar As ArrayList = New ArrayList
    ''' <summary>
    ''' Typed as Object, so each can hold Nothing or any boxed value until it is assigned.
    ''' </summary>
    Private IdSabtePishForosh As Object
    Private IdSanad As Object
    ''' <summary>
    ''' Starts at Non and stays there until the caller assigns another operation.
    ''' </summary>
    Public GetSetAmlakOperation As AmlakOperation = AmlakOperation.Non
    Private Radif As String
    Private MyItem As ListViewItem

    ''' <summary>
    ''' Stays Nothing until code in the class assigns a record object.
    ''' </summary>
    Private MyRs As PublicSabtePishForooshSaveItem = Nothing
    Private Lst As ListView
    Dim UserName As String = ""
    Private NewSalId As String = ""
    ''' <summary>
    ''' Starts as an empty collection of UcKarshenasCalc controls.
    ''' </summary>
    Private ArrOfUcKarshenasCalc As Collection(Of UcKarshenasCalc) = New Collection(Of UcKarshenasCalc)

#End Region

    ''' <summary>
    ''' VB runs the field initializers above before the body of this constructor, so the lists and
    ''' defaults are already set when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose runs even if components.Dispose throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone; it can also be Nothing if no components were registered.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
