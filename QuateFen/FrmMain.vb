' Holds the state of the program's main window form: two dockable panes, a connection string,
' designer-managed menu items, timers and status labels, and working fields for menus,
' explorer-bar selection, a lock form and a SQL connection. The constructor runs
' InitializeComponent first. Dispose releases the components container and then the base form.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading
Imports System.Resources
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Win.UltraWinDock
Imports LockData
Imports LockData.CLssSetting
Imports LockData.CSotoohs
Imports LockData.CBsSetting
Imports LockData.CMenu
Imports RequireClass
Imports System.Collections
Imports System.Collections.Generic
Imports QuateFen.CheckConnect
Imports BasicData.BsEnum
Imports BasicData.BsSystems
Imports BasicData.BsMenu
Imports BasicData.BsTrans
Imports BasicData.BsCompany
Imports UserManager.EnumUsers
Imports UserManager.BsUsers
Imports SoftManagement.Inf
Imports SoftManagement.Tran
Imports SoftManagement.InfTran
Imports DialogDescription.Resources
Imports DialogDescription.DialogClass.frmMessageBox
Imports DialogDescription.DialogClass
Imports FormLibrary
Imports ProjectActivation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private mDockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane
    Private mDockableControlPane2 As Infragistics.Win.UltraWinDock.DockableControlPane
    Private ConnStr As String = ""

#Region "Form Dispose"
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The check skips disposing the container when called from the finalizer (disposing is
        ' False) or when no container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in every case, after its contained components.
        MyBase.Dispose(disposing)
    End Sub
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these fields are declared WithEvents, handlers with Handles clauses attach to the
    ''' controls automatically, and assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents MenuItem0482 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can touch controls
    ''' directly.
    ''' </summary>
    Friend WithEvents TimerConnect As System.Windows.Forms.Timer
    Friend WithEvents TimerCheckActiveUser As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem060 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuItem291 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuFindNewVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem0137 As System.Windows.Forms.ToolStripMenuItem

#Region "Form Events"
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region "Fields"
    Dim memoryStream As MemoryStream
    ''' <summary>
    ''' Field initializers run before the constructor body, so this object and the lock form exist
    ''' before InitializeComponent is called.
    ''' </summary>
    Dim WC As New CheckConnect.CheckUsb()
    Public ExitByCancelLogin As Boolean = False
    Dim selectedBar As UltraExplorerBarGroup
    Dim selectedItem As UltraExplorerBarItem
    ''' <summary>
    ''' Starts as an empty menu item rather than Nothing.
    ''' </summary>
    Dim ShareMenu As ToolStripMenuItem = New ToolStripMenuItem
    Dim ShareCounter As Integer
    Dim NewUser As String = ""
    Dim FrmLD As New LockData.FrmLock
    ''' <summary>
    ''' ArrayList stores items as Object, so each element must be cast when read.
    ''' </summary>
    Dim ArrayOfSotooh As New ArrayList()
    Dim ArrMenuTafsily As New ArrayList()
    Dim StrSoftDescription As String = "نرم افزار مديريت املاك نمونه"
    Private StrCompanyDescription As String = "شركت نرم افزاري نمونه . تلفن 05550000000 - 05550000001 WWW.SAMPLESOFT.EXAMPLE"
    Public PublicSharedSaveSoftware As SaveItem.PublicSoftwareSaveItem
    Dim Ex As CssEnum.ExitModel = CssEnum.ExitModel.None
    Dim NewSalId As String = "1388"
    ''' <summary>
    ''' Created without a connection string, so ConnectionString must be set before Open is called.
    ''' </summary>
    Private connShare As New SqlConnection
#End Region

End Class
