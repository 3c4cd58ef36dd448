Imports System.Data.SqlClient
Imports WinAppXml.ProjectSecurity
Imports WinAppXml.ProjectSecurity.UserPermissions.Business

''' <summary>
''' The users of the program (tblUsers) and the menus each may use. The main window gives the menus
''' the user manager offers in ShareArrOfMenu (its top menus; their items and sub-items are listed in
''' the tree); the ticks are stored per user and menu item through MainFormPermissions, which hides
''' the unticked items of the main window when that user logs in. A new user starts with nothing
''' ticked. MyUserName is the user who opened the manager.
''' </summary>
Public Class FrmUserManager

    Private mMainForm As Form
    ''' <summary>
    ''' Never Nothing: the property setter turns Nothing into an empty list.
    ''' </summary>
    Private mShareArrOfMenu As New ArrayList
    Private mIdSoftware As Decimal
    Private mMyUserName As String = ""
    Private ConnStr As String = ""
    ' The user whose rows the form shows; "" while a new user is being entered.
    Private SelectedUser As String = ""
    ''' <summary>
    ''' Is True while code sets node ticks or the check boxes, so AfterCheck and CheckedChanged do
    ''' not treat those changes as the operator's edits.
    ''' </summary>
    Private LoadingPermissions As Boolean = False

    Public Sub New(ByVal MainForm As Form, ByVal UserName As String)
        InitializeComponent()
        mMainForm = MainForm
        ' Nothing becomes "" and the name is trimmed, so the comparisons in RefreshUsers and
        ' BtnDeleteUser can use it directly.
        mMyUserName = Trim(If(UserName, ""))
    End Sub

    Public Property ShareArrOfMenu() As ArrayList
        Get
            Return mShareArrOfMenu
        End Get
        Set(ByVal value As ArrayList)
            mShareArrOfMenu = If(value, New ArrayList)
            ' Before the handle exists, Load builds the tree. After that, a new list rebuilds it
            ' at once with fresh permission objects and no ticks, until a user is selected again.
            If IsHandleCreated Then BuildMenuTree()
        End Set
    End Property

    Public Property IdSoftware() As Decimal
        Get
            Return mIdSoftware
        End Get
        Set(ByVal value As Decimal)
            mIdSoftware = value
        End Set
    End Property

    Public ReadOnly Property MyUserName() As String
        Get
            Return mMyUserName
        End Get
    End Property

    Private Sub FrmUserManager_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Read once at load; every query the form runs uses this string.
        ConnStr = New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        BuildMenuTree()
        ' Selects the manager's own user first, so that user's permissions show at once.
        RefreshUsers(mMyUserName)
    End Sub

#Region "Menu tree"

    Private Shared Function MenuText(ByVal Itm As ToolStripItem) As String
        ' Drops the mnemonic ampersands and surrounding spaces, so "&File " shows as "File".
        Return Trim(Replace(Itm.Text, "&", ""))
    End Function

    Private Sub BuildMenuTree()
        TVMenus.BeginUpdate()
        TVMenus.Nodes.Clear()
        For Each Obj As Object In mShareArrOfMenu
            Dim Itm As ToolStripMenuItem = TryCast(Obj, ToolStripMenuItem)
            If Itm IsNot Nothing Then TVMenus.Nodes.Add(CreateNode(Itm))
        Next
        TVMenus.ExpandAll()
        TVMenus.EndUpdate()
    End Sub

    Private Function CreateNode(ByVal Itm As ToolStripMenuItem) As TreeNode
        Dim Node As New TreeNode(MenuText(Itm))
        ' The node's Name is the menu item's Name. Permissions are stored and looked up by this
        ' key in ShowPermissions and CollectPermissions.
        Node.Name = Itm.Name
        Node.Tag = New MainFormPermissions.MenuPermission With {.MenuName = Itm.Name}
        For Each Child As ToolStripItem In Itm.DropDownItems
            Dim ChildMenu As ToolStripMenuItem = TryCast(Child, ToolStripMenuItem)
            ' Separators, other non-menu items and unnamed items are left out, because they could
            ' not be keyed by name.
            If ChildMenu IsNot Nothing AndAlso ChildMenu.Name <> "" Then Node.Nodes.Add(CreateNode(ChildMenu))
        Next
        Return Node
    End Function

    ''' <summary>
    ''' Flattens the tree depth-first, each node before its descendants: for roots A (child B,
    ''' grandchild C) and D, the result is A, B, C, D.
    ''' </summary>
    Private Shared Function AllNodes(ByVal Nodes As TreeNodeCollection) As List(Of TreeNode)
        Dim Result As New List(Of TreeNode)
        For Each N As TreeNode In Nodes
            Result.Add(N)
            Result.AddRange(AllNodes(N.Nodes))
        Next
        Return Result
    End Function

    ''' <summary>Shows the permissions of UserName in the tree (everything ticked when none are stored).</summary>
    Private Sub ShowPermissions(ByVal Permissions As Dictionary(Of String, MainFormPermissions.MenuPermission), ByVal DefaultValue As Boolean)
        LoadingPermissions = True
        For Each Node As TreeNode In AllNodes(TVMenus.Nodes)
            Dim P As MainFormPermissions.MenuPermission = Nothing
            ' On a miss TryGetValue leaves P as Nothing. The node then gets all four flags set to
            ' DefaultValue: True when an existing user is selected, False for a new user.
            If Permissions Is Nothing OrElse Not Permissions.TryGetValue(Node.Name, P) Then
                P = New MainFormPermissions.MenuPermission With {.MenuName = Node.Name, .CanShow = DefaultValue,
                                                                  .CanNew = DefaultValue, .CanEdit = DefaultValue, .CanDelete = DefaultValue}
            End If
            ' The Tag now holds the object that the check boxes edit in place and that
            ' CollectPermissions later reads.
            Node.Tag = P
            Node.Checked = P.CanShow
        Next
        LoadingPermissions = False
        ' Refreshes the check boxes, since the selected node's Tag was just replaced.
        ShowNodeRights()
    End Sub

    Private Sub ShowNodeRights()
        Dim P As MainFormPermissions.MenuPermission = Nothing
        If TVMenus.SelectedNode IsNot Nothing Then P = TryCast(TVMenus.SelectedNode.Tag, MainFormPermissions.MenuPermission)
        ' Set so that setting Checked below does not write back into P through
        ' ChkRights_CheckedChanged.
        LoadingPermissions = True
        ' With no selected node, or a node without a permission object, all three boxes are
        ' disabled and unticked.
        ChkCanNew.Enabled = P IsNot Nothing
        ChkCanEdit.Enabled = P IsNot Nothing
        ChkCanDelete.Enabled = P IsNot Nothing
        ChkCanNew.Checked = P IsNot Nothing AndAlso P.CanNew
        ChkCanEdit.Checked = P IsNot Nothing AndAlso P.CanEdit
        ChkCanDelete.Checked = P IsNot Nothing AndAlso P.CanDelete
        LoadingPermissions = False
    End Sub

    Private Sub TVMenus_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TVMenus.AfterSelect
        ShowNodeRights()
    End Sub

    Private Sub TVMenus_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TVMenus.AfterCheck
        ' An Action of Unknown means code set the tick. Together with the flag, this stops each
        ' child's Checked change from raising the cascade again.
        If LoadingPermissions OrElse e.Action = TreeViewAction.Unknown Then Exit Sub
        ' A menu's items follow it; an item ticked makes its menus reachable.
        LoadingPermissions = True
        For Each Child As TreeNode In AllNodes(e.Node.Nodes)
            ' Every descendant takes the node's new tick. Ancestors are only ever ticked here, so
            ' unticking a menu's last item leaves the menu ticked.
            Child.Checked = e.Node.Checked
        Next
        If e.Node.Checked Then
            Dim Parent As TreeNode = e.Node.Parent
            While Parent IsNot Nothing
                Parent.Checked = True
                Parent = Parent.Parent
            End While
        End If
        LoadingPermissions = False
    End Sub

    Private Sub ChkRights_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkCanNew.CheckedChanged, ChkCanEdit.CheckedChanged, ChkCanDelete.CheckedChanged
        If LoadingPermissions OrElse TVMenus.SelectedNode Is Nothing Then Exit Sub
        Dim P As MainFormPermissions.MenuPermission = TryCast(TVMenus.SelectedNode.Tag, MainFormPermissions.MenuPermission)
        If P Is Nothing Then Exit Sub
        ' All three flags are copied whichever box changed, so the object always matches the
        ' boxes.
        P.CanNew = ChkCanNew.Checked
        P.CanEdit = ChkCanEdit.Checked
        P.CanDelete = ChkCanDelete.Checked
    End Sub

    Private Function CollectPermissions() As List(Of MainFormPermissions.MenuPermission)
        Dim Result As New List(Of MainFormPermissions.MenuPermission)
        For Each Node As TreeNode In AllNodes(TVMenus.Nodes)
            Dim P As MainFormPermissions.MenuPermission = TryCast(Node.Tag, MainFormPermissions.MenuPermission)
            ' Gives a fresh permission object with only the name set to any node whose Tag holds
            ' none.
            If P Is Nothing Then P = New MainFormPermissions.MenuPermission With {.MenuName = Node.Name}
            ' CanShow always comes from the node's tick; the other flags are kept as they were
            ' last edited.
            P.CanShow = Node.Checked
            Result.Add(P)
        Next
        Return Result
    End Function

#End Region

#Region "Users"

    Private Sub RefreshUsers(ByVal SelectUser As String)
        Try
            LVUsers.Items.Clear()
            Dim Dt As New DataTable
            Using Cnn As New SqlConnection(ConnStr)
                Using Da As New SqlDataAdapter("SELECT UserName, canChangePass FROM tblUsers ORDER BY UserName", Cnn)
                    Da.Fill(Dt)
                End Using
            End Using
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dim Name As String = Trim(CStr(Dt.Rows(i)("UserName")))
                ' A null canChangePass counts as False; any nonzero value counts as True.
                Dim CanChange As Boolean = Not IsDBNull(Dt.Rows(i)("canChangePass")) AndAlso Convert.ToInt32(Dt.Rows(i)("canChangePass")) <> 0
                ' Row numbers are padded to the digit count of the row count: with 12 users the
                ' format is {0:D2}, so the first row reads "01".
                Dim Itm As New ListViewItem(String.Format("{0:D" & CStr(Dt.Rows.Count).Length & "}", i + 1))
                Itm.SubItems.Add(Name)
                Itm.SubItems.Add(If(CanChange, "دارد", "ندارد"))
                ' Keeps the flag on the item, so selecting the user restores the check box without
                ' another query.
                Itm.Tag = CanChange
                LVUsers.Items.Add(Itm)
                If String.Equals(Name, SelectUser, StringComparison.OrdinalIgnoreCase) Then Itm.Selected = True
            Next
            If LVUsers.SelectedItems.Count = 0 AndAlso LVUsers.Items.Count > 0 Then LVUsers.Items(0).Selected = True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات كاربران.")
        End Try
    End Sub

    Private Sub LVUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LVUsers.SelectedIndexChanged
        If LVUsers.SelectedItems.Count = 0 Then Exit Sub
        ' SubItems(1) is the user name; SubItems(0) is the row number.
        SelectedUser = LVUsers.SelectedItems(0).SubItems(1).Text
        txtUserName.Text = SelectedUser
        ' The name is locked for existing users because it is the key both the UPDATE statements
        ' and the permissions use.
        txtUserName.ReadOnly = True
        txtPass1.Text = ""
        txtPass2.Text = ""
        ChkCanChangePass.Checked = CBool(LVUsers.SelectedItems(0).Tag)
        GrpPermissions.Text = "دسترسي كاربر " & SelectedUser & " به منوها"
        Try
            ShowPermissions(MainFormPermissions.ReadPermissions(SelectedUser), True)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري دسترسي هاي كاربر.")
        End Try
    End Sub

    Private Sub BtnNewUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnNewUser.Click
        ' Clearing the selection raises SelectedIndexChanged, which exits early with nothing
        ' selected, so it does not overwrite the fields set below.
        LVUsers.SelectedItems.Clear()
        SelectedUser = ""
        txtUserName.ReadOnly = False
        txtUserName.Text = ""
        txtPass1.Text = ""
        txtPass2.Text = ""
        ChkCanChangePass.Checked = True
        GrpPermissions.Text = "دسترسي كاربر جديد به منوها"
        ShowPermissions(Nothing, False)
        txtUserName.Focus()
    End Sub

    Private Function UserExists(ByVal Cnn As SqlConnection, ByVal Name As String) As Boolean
        Using Cmd As New SqlCommand("SELECT COUNT(*) FROM tblUsers WHERE UserName = @UserName", Cnn)
            Cmd.Parameters.Add("@UserName", SqlDbType.NVarChar, 50).Value = Name
            ' Runs on the caller's already opened connection.
            Return CInt(Cmd.ExecuteScalar()) > 0
        End Using
    End Function

    Private Sub BtnSaveUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSaveUser.Click
        Dim Name As String = Trim(txtUserName.Text)
        ' SelectedUser is also "" before any user is selected, for example when the list is empty,
        ' so saving then inserts a new user.
        Dim IsNew As Boolean = (SelectedUser = "")
        If Name = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام كاربري را وارد كنيد.")
            txtUserName.Focus()
            Exit Sub
        End If
        ' A password is required only for a new user. For an existing user an empty password keeps
        ' the stored one, through the last UPDATE.
        If IsNew AndAlso Trim(txtPass1.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا رمز عبور را وارد كنيد.")
            txtPass1.Focus()
            Exit Sub
        End If
        If Trim(txtPass1.Text) <> Trim(txtPass2.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "رمز عبور و تكرار آن يكسان نيستند.")
            txtPass2.Focus()
            Exit Sub
        End If
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> DialogResult.OK Then Exit Sub
        Try
            Using Cnn As New SqlConnection(ConnStr)
                Cnn.Open()
                ' The duplicate check applies only to inserts; an existing user is updated by
                ' name.
                If IsNew AndAlso UserExists(Cnn, Name) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "كاربري با نام " & Name & " قبلا تعريف شده است.")
                    Exit Sub
                End If
                Dim Sql As String
                If IsNew Then
                    Sql = "INSERT INTO tblUsers (UserName, Password, canChangePass) VALUES (@UserName, @Password, @canChangePass)"
                ElseIf Trim(txtPass1.Text) <> "" Then
                    Sql = "UPDATE tblUsers SET Password = @Password, canChangePass = @canChangePass WHERE UserName = @UserName"
                Else
                    Sql = "UPDATE tblUsers SET canChangePass = @canChangePass WHERE UserName = @UserName"
                End If
                Using Cmd As New SqlCommand(Sql, Cnn)
                    Cmd.Parameters.Add("@UserName", SqlDbType.NVarChar, 50).Value = Name
                    ' Added for all three statements; the UPDATE without @Password simply does not
                    ' use it.
                    Cmd.Parameters.Add("@Password", SqlDbType.NVarChar, 255).Value = New Encrypt().PassportCrypt(Trim(txtPass1.Text))
                    Cmd.Parameters.Add("@canChangePass", SqlDbType.Bit).Value = ChkCanChangePass.Checked
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
            ' A new user gets exactly the menus ticked for them.
            If IsNew Then MainFormPermissions.SavePermissions(Name, CollectPermissions())
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات كاربر با شكست روبه رو گرديد.")
            Exit Sub
        End Try
        DialogDescription.Show.InfoMsgBox("ثبت اطلاعات كاربر با موفقيت صورت گرفت.")
        ' Reloads the list and reselects the saved user, which reloads that user's permissions
        ' from storage.
        RefreshUsers(Name)
    End Sub

    Private Sub BtnDeleteUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDeleteUser.Click
        If SelectedUser = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا كاربر را انتخاب كنيد.")
            Exit Sub
        End If
        ' The user who opened the manager cannot be deleted; names are compared without regard to
        ' case.
        If String.Equals(SelectedUser, mMyUserName, StringComparison.OrdinalIgnoreCase) Then
            DialogDescription.Show.ErrorMsgBox("", False, "امكان حذف كاربر جاري وجود ندارد.")
            Exit Sub
        End If
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف كاربر " & SelectedUser & " مطمئن هستيد؟", False) <> DialogResult.OK Then Exit Sub
        Try
            ' Permissions are deleted before the user row.
            MainFormPermissions.DeletePermissions(SelectedUser)
            Using Cnn As New SqlConnection(ConnStr)
                Using Cmd As New SqlCommand("DELETE FROM tblUsers WHERE UserName = @UserName", Cnn)
                    Cmd.Parameters.Add("@UserName", SqlDbType.NVarChar, 50).Value = SelectedUser
                    Cnn.Open()
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "حذف كاربر با شكست روبه رو گرديد.")
        End Try
        ' Runs after both success and failure, and goes back to the manager's own user.
        RefreshUsers(mMyUserName)
    End Sub

    Private Sub BtnSavePermissions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSavePermissions.Click
        If SelectedUser = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "ابتدا كاربر را ثبت يا انتخاب كنيد.")
            Exit Sub
        End If
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد دسترسي هاي كاربر " & SelectedUser & " را ثبت نماييد؟", False) <> DialogResult.OK Then Exit Sub
        Try
            ' Stores a permission for every node in the tree, whether or not it was changed.
            MainFormPermissions.SavePermissions(SelectedUser, CollectPermissions())
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت دسترسي هاي كاربر با شكست روبه رو گرديد.")
            Exit Sub
        End Try
        DialogDescription.Show.InfoMsgBox("دسترسي هاي كاربر ثبت گرديد. تغييرات در ورود بعدي كاربر اعمال ميشود.")
    End Sub

#End Region

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.Click
        Close()
    End Sub
End Class
