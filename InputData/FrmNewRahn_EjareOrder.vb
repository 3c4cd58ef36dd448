' Declares a Windows Forms dialog with paired minimum and maximum masked-edit boxes for two price
' ranges (rahn and ejare), labels, a menu item, a group box and a list view. It also holds
' per-instance state: connection and path strings, and public ArrayLists that other code can fill.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmNewRahn_EjareOrder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' Managed components are released only on explicit disposal, and only when the
            ' designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView

    Private ConnStr As String = ""
    Dim StrSe As String = ""
    ''' <summary>
    ''' These lists are created with each form instance, so callers can add to them without a null
    ''' check.
    ''' </summary>
    Public ArryOfListView As New ArrayList
    Public ArrayOfCheck As New ArrayList
    Public ArrayOfMantaghe As New ArrayList
    Public ArrayOfMelkType As New ArrayList
    Private Str As String = ""
    ''' <summary>
    ''' Declared without a type, so it is Object.
    ''' </summary>
    Private StrId
    Private FlagStatus As Boolean = False
    Dim SharedPathFile As String = ""
    Dim UserName As String = ""
    Dim NewSalId As String = ""
    Dim Lst As ListView

    ''' <summary>
    ''' InitializeComponent creates the controls declared above; before it runs, those fields are
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
