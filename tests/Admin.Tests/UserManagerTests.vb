Imports Xunit
Imports WinAppXml.ProjectSecurity
Imports WinAppXml.ProjectSecurity.UserPermissions.Business

' MenuItem055 user management: FrmUserManager adds a user with a password and the menus ticked for
' them (tblUsers, tblUserPermissionsStore); the user logs in (frmLogin) and FrmMain shows only
' those of the offered menus; the manager removes the user with their rights.
Public Class UserManagerTests

    Private Shared Function Node(ByVal Frm As Form, ByVal Name As String) As TreeNode
        Dim Found() As TreeNode = CType(Find(Frm, "TVMenus"), TreeView).Nodes.Find(Name, True)
        Assert.True(Found.Length = 1, "no menu " & Name & " in the tree")
        Return Found(0)
    End Function

    ''' <summary>Ticks or unticks a menu in the tree as a click on its box does.</summary>
    Private Shared Sub Tick(ByVal Frm As Form, ByVal Name As String, ByVal Value As Boolean)
        Dim N As TreeNode = Node(Frm, Name)
        N.Checked = Value
        Invoke(Frm, "TVMenus_AfterCheck", Find(Frm, "TVMenus"), New TreeViewEventArgs(N, TreeViewAction.ByMouse))
    End Sub

    Private Shared Function UserRow(ByVal List As ListView, ByVal Name As String) As ListViewItem
        For Each Itm As ListViewItem In List.Items
            If Itm.SubItems(1).Text = Name Then Return Itm
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub NewUserLogsInWithOnlyTheMenusGivenToThem()
        Dim Name As String = UniqueName("user")
        ' Built as MenuItem055_Click builds it (the menus of a new FrmMain, the user who opened it,
        ' the program's id); shown on its own, as the main window is not shown here (its Load
        ' starts the lock check) and an MDI child of a hidden window does not show.
        Dim Frm As New UserManager.FrmUserManager(New QuateFen.FrmMain, "admin")
        Try
            Frm.ShareArrOfMenu = OfferedMenus()
            Frm.IdSoftware = RequireClass.SoftwareCollection.SoftwareName.amlak
            Answering(Sub()
                          Frm.Show()
                          Application.DoEvents()
                      End Sub)
            NoErrors()
            Assert.Equal("admin", Frm.MyUserName)
            Raise(Frm, "BtnNewUser_Click")
            SetText(Frm, "txtUserName", Name)
            SetText(Frm, "txtPass1", "p@ss1")
            SetText(Frm, "txtPass2", "p@ss1")
            ' A new user starts with nothing ticked; given: sale listings (with all their items)
            ' and the expense report's balance.
            Assert.False(Node(Frm, "MenuItem021").Checked)
            Tick(Frm, "MenuItem021", True)
            Tick(Frm, "MenuItem0411", True)
            Assert.True(Node(Frm, "MenuItem0211").Checked)
            Assert.True(Node(Frm, "MenuItem041").Checked)
            Raise(Frm, "BtnSaveUser_Click")
            NoErrors()
            Assert.Equal(New Encrypt().PassportCrypt("p@ss1"), CStr(Scalar("SELECT Password FROM tblUsers WHERE UserName = @u", "@u", Name)))
            Dim Rights As Dictionary(Of String, MainFormPermissions.MenuPermission) = MainFormPermissions.ReadPermissions(Name)
            Assert.True(Rights("MenuItem0211").CanShow)
            Assert.False(Rights("MenuItem024").CanShow)
            Assert.False(Rights("MenuItem0412").CanShow)

            ' A wrong password is refused; the right one gives the session FrmMain takes.
            Assert.Null(LogIn(Name, "wrong"))
            Dim S As QuateFen.UserSession = LogIn(Name, "p@ss1")
            Assert.NotNull(S)
            Assert.Equal(Name, S.UserName)
            Using Main As QuateFen.FrmMain = LoggedIn(S)
                For Each Given As String In {"MenuItem021", "MenuItem0211", "MenuItem0214", "MenuItem041", "MenuItem0411"}
                    Assert.True(MenuOf(Main, Given).Available, Given & " should be shown")
                Next
                For Each Hidden As String In {"MenuItem024", "MenuItem0241", "MenuItem031", "MenuItem0412", "MenuItem048"}
                    Assert.False(MenuOf(Main, Hidden).Available, Hidden & " should be hidden")
                    Assert.False(MenuOf(Main, Hidden).Enabled, Hidden & " should be disabled")
                Next
            End Using

            ' The manager removes the user and their rights.
            Dim Users As ListView = CType(Find(Frm, "LVUsers"), ListView)
            Dim Row As ListViewItem = UserRow(Users, Name)
            Assert.NotNull(Row)
            Users.SelectedItems.Clear()
            Row.Selected = True
            Application.DoEvents()
            Raise(Frm, "BtnDeleteUser_Click")
            NoErrors()
            Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblUsers WHERE UserName = @u", "@u", Name)))
            Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblUserPermissionsStore WHERE UserName = @u", "@u", Name)))
            Assert.Null(UserRow(Users, Name))
        Finally
            Frm.Close()
            Exec("DELETE FROM tblUserPermissionsStore WHERE UserName = @u", "@u", Name)
            Exec("DELETE FROM tblUsers WHERE UserName = @u", "@u", Name)
        End Try
    End Sub
End Class
