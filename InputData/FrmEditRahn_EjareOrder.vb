' Declares the controls and working fields of a Windows Forms form and handles its construction
' and disposal. The constructor builds the visual layout through InitializeComponent, and the
' fields give the form's own code a connection string, list buffers, a ListView reference and a
' save-item object to share. Dispose releases the designer's component container and then the base
' form.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports RequireClass

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEditRahn_EjareOrder
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraMskPriceRahnMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceEjareMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceRahnMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents ULabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents UltraMskPriceEjareMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label

    ''' <summary>
    ''' These strings start empty rather than Nothing, so they can be concatenated or compared
    ''' before they are assigned.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSe As String = ""
    ''' <summary>
    ''' The four public ArrayLists are created with the form, so callers can add to them before it
    ''' is shown.
    ''' </summary>
    Public ArryOfListView As New ArrayList
    Public ArrayOfCheck As New ArrayList
    Public ArrayOfMantaghe As New ArrayList
    Public ArrayOfMelkType As New ArrayList
    Private Str As String = ""
    ''' <summary>
    ''' With no As clause, StrId is typed as Object.
    ''' </summary>
    Private StrId
    Private FlagStatus As Boolean = False
    ''' <summary>
    ''' MyRs stays Nothing until code assigns it, so any member access needs a prior check or
    ''' assignment.
    ''' </summary>
    Private MyRs As RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem = Nothing
    Private Radif As String
    ''' <summary>
    ''' Dim at class level makes these fields Private.
    ''' </summary>
    Dim SharedPathFile As String = ""
    Dim UserName As String = ""
    Dim NewSalId As String = ""
    Private Lst As System.Windows.Forms.ListView
    Private MyItem As System.Windows.Forms.ListViewItem

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if components.Dispose
        ' throws.
        Try
            ' When disposing is False, Dispose was called from the finalizer, so other managed
            ' objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
