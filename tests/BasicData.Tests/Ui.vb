Imports System.Data.SqlClient
Imports Xunit

' The forms are shown (under Xvfb) and driven through their own controls and handlers. Every box of
' DialogDescription.Show (frmMessageBox, modal) that appears meanwhile is answered OK / yes by a timer
' that ticks inside the box's own modal loop; the boxes' texts are kept so a test can see what the
' program said.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ui
    Public ReadOnly Property ConnStr As String
        Get
            Return New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        End Get
    End Property

    Public Function Scalar(ByVal Sql As String, ByVal ParamArray NameValue() As Object) As Object
        Using Cn As New SqlConnection(ConnStr)
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                For I As Integer = 0 To NameValue.Length - 1 Step 2
                    Cmd.Parameters.AddWithValue(CStr(NameValue(I)), NameValue(I + 1))
                Next
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Function Count(ByVal Table As String, ByVal Column As String, ByVal Value As Object) As Integer
        Return CInt(Scalar("SELECT COUNT(*) FROM " & Table & " WHERE " & Column & " = @v", "@v", Value))
    End Function

    ''' <summary>A name no other row has: the tests share the database with the program.</summary>
    Public Function UniqueName(ByVal Prefix As String) As String
        Return Prefix & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Public Function Find(ByVal Frm As Control, ByVal Name As String) As Control
        Dim Found() As Control = Frm.Controls.Find(Name, True)
        Assert.True(Found.Length > 0, Frm.Name & " has no control " & Name)
        Return Found(0)
    End Function

    Public Function Lv(ByVal Frm As Form) As ListView
        Return CType(Find(Frm, "LVData"), ListView)
    End Function

    Public Sub SetText(ByVal Frm As Form, ByVal Name As String, ByVal Text As String)
        Find(Frm, Name).Text = Text
    End Sub

    ''' <summary>Shows a form (its Load runs) and lets it settle.</summary>
    Public Function Open(Of T As Form)(ByVal Frm As T) As T
        Frm.Show()
        Application.DoEvents()
        Return Frm
    End Function

    ''' <summary>The texts of the boxes answered during the last Answering call, with their caption.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Runs Action; each message box it opens is answered with Answer.</summary>
    Public Sub Answering(ByVal Action As Action, Optional ByVal Answer As DialogResult = DialogResult.OK)
        Messages.Clear()
        Using Tm As New Timer()
            Tm.Interval = 50
            AddHandler Tm.Tick, Sub()
                                    For Each F As Form In Application.OpenForms
                                        If F.GetType().Name = "frmMessageBox" AndAlso F.Visible AndAlso F.Modal Then
                                            Dim Lbl() As Control = F.Controls.Find("lblMessage", True)
                                            Messages.Add(F.Text & ": " & If(Lbl.Length > 0, Lbl(0).Text, ""))
                                            F.DialogResult = Answer
                                            Exit For
                                        End If
                                    Next
                                End Sub
            Tm.Start()
            Action()
            Tm.Stop()
        End Using
    End Sub

    ''' <summary>Clicks a button of the form, answering the boxes it opens.</summary>
    Public Sub ClickAnswering(ByVal Frm As Form, ByVal ButtonName As String, Optional ByVal Answer As DialogResult = DialogResult.OK)
        Answering(Sub() CType(Find(Frm, ButtonName), Button).PerformClick(), Answer)
    End Sub

    ''' <summary>Clicks an item of the list's context menu (ToolStripMenuItem2 new, 3 edit, 4 delete ...).</summary>
    Public Sub ClickMenu(ByVal Frm As Form, ByVal ItemName As String, Optional ByVal Answer As DialogResult = DialogResult.OK)
        Dim Menu As ContextMenuStrip = Lv(Frm).ContextMenuStrip
        Dim Item As ToolStripItem = Menu.Items(ItemName)
        Assert.NotNull(Item)
        Answering(Sub() Item.PerformClick(), Answer)
    End Sub

    ''' <summary>The list's row whose column Col shows Text, or Nothing.</summary>
    Public Function Row(ByVal List As ListView, ByVal Col As Integer, ByVal Text As String) As ListViewItem
        For Each Itm As ListViewItem In List.Items
            If Itm.SubItems.Count > Col AndAlso Itm.SubItems(Col).Text = Text Then Return Itm
        Next
        Return Nothing
    End Function

    ''' <summary>Selects exactly this row.</summary>
    Public Sub SelectOnly(ByVal List As ListView, ByVal Itm As ListViewItem)
        For Each Other As ListViewItem In List.Items
            Other.Selected = False
        Next
        Itm.Selected = True
    End Sub

    Public Sub NoErrors()
        For Each M As String In Messages
            Assert.False(M.StartsWith(DialogDescription.Resources.CaptionError), M)
        Next
    End Sub
End Module
