' Declares the controls and form-level state of a search form: text and masked-edit inputs,
' labels, string fields and public ArrayLists. The constructor builds the controls, and Dispose
' releases the component container before the base form is disposed.
Imports DialogDescription
Imports WinCreatorComponent
Imports System.Data.OleDb
Imports BasicData
Imports WinAppXml
Imports requireclass
Imports WinSearchCreator
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSearchKharid
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods with Handles clauses attach to these controls.
    ''' </summary>
    Friend WithEvents txtPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UltraMskInfrastructure2 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DateRahnEjare2 As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents UltraMskPriceEjareMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskBedRoom2 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents UltraMskBedRoom1 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit

    Dim ConnStr As String = ""
    Dim StrSe As String = ""
    ''' <summary>
    ''' These lists are created with the form, so other code can add to them without a Nothing
    ''' check.
    ''' </summary>
    Public ArryOfListView As New ArrayList
    Public ArryOfListView1 As New ArrayList
    Public ArrayOfMantaghe As New ArrayList
    Public ArrayOfMelkType As New ArrayList
    Public ArrayOfPersons As New ArrayList
    Dim Str As String = ""
    Dim StrId As Object
    Dim FlagStatus As Boolean = False
    Dim SharedPathFile As String = ""
    Dim UserName As String = ""
    Dim Lst As ListView
    Dim NewSalId As String = ""

    ''' <summary>
    ''' InitializeComponent must run first, since the control fields stay Nothing until it creates
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the components
        ' throws.
        Try
            ' When disposing is False, no managed objects are released here.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
