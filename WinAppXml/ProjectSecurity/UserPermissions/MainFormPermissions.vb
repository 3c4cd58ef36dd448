Imports System.Data.SqlClient

Namespace ProjectSecurity.UserPermissions.Business
    ''' <summary>
    ''' The menu permissions of a user, stored in tblUserPermissionsStore: one row per user and menu
    ''' item name (MenuItem0211 ...) with CanShow (the item itself), CanNew, CanEdit and CanDelete (the
    ''' list form's new / edit / delete commands). An item with no row for the user is allowed, so a
    ''' user without rows (the first administrator) has every menu; UserManager writes a row for every
    ''' item it offers, so a new user gets only the items ticked for them.
    ''' </summary>
    Public Class MainFormPermissions

        ''' <summary>The permissions stored for one menu item.</summary>
        Public Class MenuPermission
            Public MenuName As String = ""
            Public CanShow As Boolean = True
            Public CanNew As Boolean = True
            Public CanEdit As Boolean = True
            Public CanDelete As Boolean = True
        End Class

        Private ReadOnly mUserName As String = ""
        Private ReadOnly mMainForm As Form
        Private mPermissions As Dictionary(Of String, MenuPermission)

        Public Sub New()
        End Sub

        ''' <param name="UserName">The logged-in user.</param>
        ''' <param name="MainForm">The form whose menus ApplyUserPermissions filters.</param>
        Public Sub New(ByVal UserName As String, ByVal MainForm As Form)
            mUserName = Trim(If(UserName, ""))
            mMainForm = MainForm
        End Sub

        Private Shared Function ConnStr() As String
            Return New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        End Function

        ''' <summary>Reads the menu permissions stored for UserName (only MenuName's when given), keyed by menu name.</summary>
        Public Shared Function ReadPermissions(ByVal UserName As String, Optional ByVal MenuName As String = Nothing) As Dictionary(Of String, MenuPermission)
            Dim Result As New Dictionary(Of String, MenuPermission)(StringComparer.OrdinalIgnoreCase)
            Using Cnn As New SqlConnection(ConnStr())
                Using Cmd As New SqlCommand("SELECT MenuName, CanShow, CanNew, CanEdit, CanDelete FROM tblUserPermissionsStore " &
                                            "WHERE UserName = @UserName AND MenuName IS NOT NULL" &
                                            If(MenuName Is Nothing, "", " AND MenuName = @MenuName"), Cnn)
                    Cmd.Parameters.Add("@UserName", SqlDbType.NVarChar, 50).Value = Trim(If(UserName, ""))
                    If MenuName IsNot Nothing Then Cmd.Parameters.Add("@MenuName", SqlDbType.NVarChar, 100).Value = Trim(MenuName)
                    Cnn.Open()
                    Using Rd As SqlDataReader = Cmd.ExecuteReader()
                        While Rd.Read()
                            Dim P As New MenuPermission
                            P.MenuName = Trim(CStr(Rd("MenuName")))
                            P.CanShow = ToBool(Rd("CanShow"))
                            P.CanNew = ToBool(Rd("CanNew"))
                            P.CanEdit = ToBool(Rd("CanEdit"))
                            P.CanDelete = ToBool(Rd("CanDelete"))
                            Result(P.MenuName) = P
                        End While
                    End Using
                End Using
            End Using
            Return Result
        End Function

        ''' <summary>Replaces the menu permissions stored for UserName with Permissions.</summary>
        Public Shared Sub SavePermissions(ByVal UserName As String, ByVal Permissions As IEnumerable(Of MenuPermission))
            Using Cnn As New SqlConnection(ConnStr())
                Cnn.Open()
                Using Cmd As New SqlCommand("DELETE FROM tblUserPermissionsStore WHERE UserName = @UserName AND MenuName IS NOT NULL", Cnn)
                    Cmd.Parameters.Add("@UserName", SqlDbType.NVarChar, 50).Value = Trim(UserName)
                    Cmd.ExecuteNonQuery()
                End Using
                For Each P As MenuPermission In Permissions
                    Using Cmd As New SqlCommand("INSERT INTO tblUserPermissionsStore (UserName, MenuName, CanShow, CanNew, CanEdit, CanDelete) " &
                                                "VALUES (@UserName, @MenuName, @CanShow, @CanNew, @CanEdit, @CanDelete)", Cnn)
                        Cmd.Parameters.Add("@UserName", SqlDbType.NVarChar, 50).Value = Trim(UserName)
                        Cmd.Parameters.Add("@MenuName", SqlDbType.NVarChar, 100).Value = P.MenuName
                        Cmd.Parameters.Add("@CanShow", SqlDbType.Int).Value = If(P.CanShow, 1, 0)
                        Cmd.Parameters.Add("@CanNew", SqlDbType.Int).Value = If(P.CanNew, 1, 0)
                        Cmd.Parameters.Add("@CanEdit", SqlDbType.Int).Value = If(P.CanEdit, 1, 0)
                        Cmd.Parameters.Add("@CanDelete", SqlDbType.Int).Value = If(P.CanDelete, 1, 0)
                        Cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
        End Sub

        ''' <summary>Removes every permission row of UserName (when the user is deleted).</summary>
        Public Shared Sub DeletePermissions(ByVal UserName As String)
            Using Cnn As New SqlConnection(ConnStr())
                Using Cmd As New SqlCommand("DELETE FROM tblUserPermissionsStore WHERE UserName = @UserName", Cnn)
                    Cmd.Parameters.Add("@UserName", SqlDbType.NVarChar, 50).Value = Trim(UserName)
                    Cnn.Open()
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Shared Function ToBool(ByVal Value As Object) As Boolean
            If Value Is Nothing OrElse IsDBNull(Value) Then Return True
            Return Convert.ToInt32(Value) <> 0
        End Function

        ''' <summary>
        ''' Hides (and disables) every menu item of the main form, and every button of ToolStrip, that
        ''' the user may not use. A button belongs to the menu item whose name it carries after its
        ''' "T" (TMenuItem011 is MenuItem011). A menu left with no visible item is hidden too, and so are the
        ''' items (and their buttons) of a hidden menu.
        ''' </summary>
        Public Sub ApplyUserPermissions(ByVal ToolStrip As ToolStrip)
            Try
                mPermissions = ReadPermissions(mUserName)
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام خواندن دسترسي هاي كاربر.")
                Exit Sub
            End Try
            Dim Strips As New List(Of MenuStrip)
            If mMainForm IsNot Nothing Then Strips = FindMenuStrips(mMainForm)
            For Each Strip As MenuStrip In Strips
                ApplyToItems(Strip.Items)
            Next
            If ToolStrip IsNot Nothing Then
                For Each Itm As ToolStripItem In ToolStrip.Items
                    Dim Name As String = Itm.Name
                    If Name.StartsWith("T", StringComparison.Ordinal) AndAlso Name.Length > 1 Then Name = Name.Substring(1)
                    ' The button also goes when its menu item was shut (with the menu above it).
                    Dim MenuShut As Boolean = False
                    For Each Strip As MenuStrip In Strips
                        Dim Found As ToolStripItem = FindItem(Strip.Items, Name)
                        If Found IsNot Nothing AndAlso Not Found.Available AndAlso Not Found.Enabled Then MenuShut = True
                    Next
                    If MenuShut OrElse Not (IsAllowed(Name) AndAlso IsAllowed(Itm.Name)) Then
                        Itm.Visible = False
                        Itm.Enabled = False
                    End If
                Next
            End If
        End Sub

        ''' <summary>The item named Name among Items and their sub-items; Nothing when there is none.</summary>
        Private Shared Function FindItem(ByVal Items As ToolStripItemCollection, ByVal Name As String) As ToolStripItem
            For Each Itm As ToolStripItem In Items
                If Itm.Name = Name Then Return Itm
                Dim MenuItm As ToolStripMenuItem = TryCast(Itm, ToolStripMenuItem)
                If MenuItm IsNot Nothing Then
                    Dim Found As ToolStripItem = FindItem(MenuItm.DropDownItems, Name)
                    If Found IsNot Nothing Then Return Found
                End If
            Next
            Return Nothing
        End Function

        Private Function IsAllowed(ByVal MenuName As String) As Boolean
            Dim P As MenuPermission = Nothing
            If mPermissions IsNot Nothing AndAlso mPermissions.TryGetValue(MenuName, P) Then Return P.CanShow
            Return True
        End Function

        ''' <summary>
        ''' Applies the permissions to Items; returns True when any of them stays available. The items
        ''' of a menu the user may not use are shut too (ParentAllowed False), so none of them stays
        ''' reachable by its shortcut.
        ''' </summary>
        Private Function ApplyToItems(ByVal Items As ToolStripItemCollection, Optional ByVal ParentAllowed As Boolean = True) As Boolean
            Dim AnyLeft As Boolean = False
            For Each Itm As ToolStripItem In Items
                Dim Allowed As Boolean = ParentAllowed AndAlso IsAllowed(Itm.Name)
                Dim MenuItm As ToolStripMenuItem = TryCast(Itm, ToolStripMenuItem)
                If MenuItm IsNot Nothing AndAlso MenuItm.DropDownItems.Count > 0 Then
                    Dim HasMenuChildren As Boolean = False
                    For Each Child As ToolStripItem In MenuItm.DropDownItems
                        If TypeOf Child Is ToolStripMenuItem Then HasMenuChildren = True
                    Next
                    If ApplyToItems(MenuItm.DropDownItems, Allowed) = False AndAlso HasMenuChildren Then Allowed = False
                End If
                If Not Allowed Then
                    Itm.Visible = False
                    Itm.Enabled = False
                ElseIf TypeOf Itm Is ToolStripMenuItem AndAlso Itm.Available Then
                    ' Available is the item's own flag (Visible also depends on its drop-down being open).
                    AnyLeft = True
                End If
            Next
            Return AnyLeft
        End Function

        Private Shared Function FindMenuStrips(ByVal Parent As Control) As List(Of MenuStrip)
            Dim Result As New List(Of MenuStrip)
            For Each C As Control In Parent.Controls
                If TypeOf C Is MenuStrip Then
                    Result.Add(CType(C, MenuStrip))
                Else
                    Result.AddRange(FindMenuStrips(C))
                End If
            Next
            Dim Frm As Form = TryCast(Parent, Form)
            If Frm IsNot Nothing AndAlso Frm.MainMenuStrip IsNot Nothing AndAlso Not Result.Contains(Frm.MainMenuStrip) Then
                Result.Add(Frm.MainMenuStrip)
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Enables a list form's context commands by the user's permission for that form's menu item
        ''' (MenuName): ViewItem by CanShow, NewItem by CanNew, EditItem by CanEdit, DeleteItem by
        ''' CanDelete. An item the caller passes as Nothing is left alone; an allowed one keeps the
        ''' state the caller gave it.
        ''' </summary>
        Public Sub LoadOneUserPermissionsForContextMenuStrip(ByVal UserName As String, ByVal MenuName As String,
                                                             Optional ByVal ViewItem As ToolStripItem = Nothing,
                                                             Optional ByVal NewItem As ToolStripItem = Nothing,
                                                             Optional ByVal EditItem As ToolStripItem = Nothing,
                                                             Optional ByVal DeleteItem As ToolStripItem = Nothing)
            Dim P As MenuPermission = Nothing
            Try
                If Not ReadPermissions(UserName, Trim(If(MenuName, ""))).TryGetValue(Trim(If(MenuName, "")), P) Then Exit Sub
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام خواندن دسترسي هاي كاربر.")
                Exit Sub
            End Try
            If ViewItem IsNot Nothing AndAlso Not P.CanShow Then ViewItem.Enabled = False
            If NewItem IsNot Nothing AndAlso Not P.CanNew Then NewItem.Enabled = False
            If EditItem IsNot Nothing AndAlso Not P.CanEdit Then EditItem.Enabled = False
            If DeleteItem IsNot Nothing AndAlso Not P.CanDelete Then DeleteItem.Enabled = False
        End Sub
    End Class
End Namespace
