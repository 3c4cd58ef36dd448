' Holds the form's state in fields that start empty, false or Nothing, and builds its controls
' when constructed.
Imports Infragistics.Win.UltraWinGrid
Imports RequireClass
Imports WinSearchCreator
Imports System.Windows.Forms
Imports StarterCls
Imports InitializeGrid
Imports WinCreatorComponent
Imports StablityChecker
Imports Infragistics.Win
Imports System.Data.SqlClient
Imports PicPreview
Partial Public Class FrmEditKharidSarGhofli

    Dim ConnStr As String = ""
    Dim StrSe As String = ""
    Dim Str As String = ""
    Dim FlagStatus As Boolean = False
    ''' <summary>
    ''' It is public and starts as an empty list rather than Nothing.
    ''' </summary>
    Public ArrayOfMantaghe As New ArrayList
 
    ''' <summary>
    ''' It starts as Nothing, so code must assign it before use.
    ''' </summary>
    Private MyRs As SaveItem.PublicKharidSarGhofliSaveItem = Nothing

    Dim Radif As String
    Dim SharedPathFile As String = ""
   
    Dim UserName As String = ""
    Dim NewSalId As String = ""
    Dim Lst As System.Windows.Forms.ListView
    Dim MyItem As System.Windows.Forms.ListViewItem

    ''' <summary>
    ''' InitializeComponent must run before any of the form's controls are used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
    
End Class
