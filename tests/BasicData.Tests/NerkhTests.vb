Imports System.Data.SqlClient
Imports Xunit
Imports BasicData

' MenuItem017 commission rates: FrmNerkh1 keeps the rate groups in its tree (new, active/inactive,
' delete) and a group's brackets in its list (FrmNewNerkh adds the next bracket, delete removes the
' highest); FrmMain lets one user at a time open it through tblSetting.FlagForNerkh, which the form
' clears when it closes.
Public Class NerkhTests

    ''' <summary>
    ''' Casts the control found under the name TVNerkh, so this throws if that control is not a
    ''' TreeView.
    ''' </summary>
    Private Shared Function Tree(ByVal Frm As Form) As TreeView
        Return CType(Find(Frm, "TVNerkh"), TreeView)
    End Function

    ''' <summary>
    ''' Searches only the children of the tree's first root node. Nodes without a Tag are skipped,
    ''' and each Tag is read late-bound through Id and compared as Decimal, because SCOPE_IDENTITY
    ''' and MAX come back from SQL as decimal. Returns Nothing when no node matches, which the
    ''' delete step relies on to show that the group's node is gone.
    ''' </summary>
    Private Shared Function GroupNode(ByVal Frm As Form, ByVal Id As Object) As TreeNode
        For Each N As TreeNode In Tree(Frm).Nodes(0).Nodes
            If N.Tag IsNot Nothing AndAlso CDec(N.Tag.Id) = CDec(Id) Then Return N
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub CommissionRateGroupsAndBrackets()
        Dim Frm As FrmNerkh1 = Open(New FrmNerkh1 With {.GetSetUserName = "admin"})
        Dim IdGroup As Object = Nothing
        Try
            ' The tree holds one child node per row of tblNerkhGroup, so the row count taken
            ' before the click must equal the child count.
            Dim Before As Integer = CInt(Scalar("SELECT COUNT(*) FROM tblNerkhGroup"))
            Assert.Equal(Before, Tree(Frm).Nodes(0).Nodes.Count)

            ' A new group.
            ClickMenuOf(Tree(Frm), "TVNew")
            Assert.Equal(Before + 1, CInt(Scalar("SELECT COUNT(*) FROM tblNerkhGroup")))
            ' The new group is taken to be the highest Id among admin's groups, which is why the
            ' form is opened as admin.
            IdGroup = Scalar("SELECT MAX(Id) FROM tblNerkhGroup WHERE UserName = 'admin'")
            Dim Node As TreeNode = GroupNode(Frm, IdGroup)
            Assert.NotNull(Node)
            ' EndEdit(True) ends any label edit on the new node with the edit cancelled, so the
            ' later menu clicks act on a tree that is not in edit mode.
            Node.EndEdit(True)

            ' Its first bracket, 0 to 1,000,000 at 2 percent.
            Tree(Frm).SelectedNode = Node
            ' Lets the selection handlers run so the bracket list is filled for this group before
            ' it is read.
            Application.DoEvents()
            Dim List As ListView = Lv(Frm, "LVNerkh")
            Assert.Equal(0, List.Items.Count)
            ClickMenuOf(List, "LVNew", OnForm("FrmNewNerkh", Sub(F)
                                                                 SetText(F, "UltraMskPriceTa", "1000000")
                                                                 SetText(F, "txtname", "2")
                                                                 Press(F, "BtnAccept")
                                                             End Sub))
            NoErrors()
            Assert.Equal(1, Count("tblNerkh", "IdNerkhGroup", IdGroup))
            ' The commission is worked from the entered bound and percent: 1,000,000 * 2 / 100 =
            ' 20,000.
            Assert.Equal(20000D, CDec(Scalar("SELECT PriceNerkh FROM tblNerkh WHERE IdNerkhGroup = @g", "@g", IdGroup)))
            Assert.Equal(1, List.Items.Count)

            ' The group made inactive.
            Tree(Frm).SelectedNode = Node
            ClickMenuOf(Tree(Frm), "TVUpdateActiveDeActive")
            NoErrors()
            Assert.False(CBool(Scalar("SELECT ActiveDeActive FROM tblNerkhGroup WHERE Id = @g", "@g", IdGroup)))

            ' The bracket deleted, then the group.
            SelectOnly(List, List.Items(List.Items.Count - 1))
            ClickMenuOf(List, "LVDelete")
            NoErrors()
            Assert.Equal(0, Count("tblNerkh", "IdNerkhGroup", IdGroup))
            Assert.Equal(0, List.Items.Count)

            Tree(Frm).SelectedNode = Node
            ClickMenuOf(Tree(Frm), "TVDelete")
            NoErrors()
            Assert.Equal(0, Count("tblNerkhGroup", "Id", IdGroup))
            Assert.Null(GroupNode(Frm, IdGroup))
        Finally
            Frm.Close()
            If IdGroup IsNot Nothing Then
                Scalar("DELETE FROM tblNerkh WHERE IdNerkhGroup = @g", "@g", IdGroup)
                Scalar("DELETE FROM tblNerkhGroup WHERE Id = @g", "@g", IdGroup)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the flag and its user straight through the stored procedure, on a connection of its
    ''' own. A DBNull user clears the user column.
    ''' </summary>
    Private Shared Sub SetFlag(ByVal Flag As Boolean, ByVal User As Object)
        Using Cn As New SqlConnection(ConnStr)
            Using Cmd As New SqlCommand("UpdateUserEditorForNerkh", Cn)
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Parameters.Add("@FlagForNerkh", SqlDbType.Bit).Value = Flag
                Cmd.Parameters.Add("@UserEditorForNerkh", SqlDbType.VarChar, 50).Value = User
                Cn.Open()
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' FrmMain sets the flag with the user's name when it opens FrmNerkh1; closing the form frees it
    ' for the next user.
    <Fact>
    Public Sub ClosingTheRateFormFreesItForTheNextUser()
        ' The Finally block resets the flag with a DBNull user, so later tests can still open the
        ' form when an assertion fails.
        SetFlag(True, "admin")
        Try
            Dim Flags = (New RequireClass.FindItem).FindFlagForNerkh(ConnStr)
            Assert.True(Flags.Obj.FlagForNerkh)
            Assert.Equal("admin", Flags.Obj.UserEditorForNerkh)

            Dim Frm As FrmNerkh1 = Open(New FrmNerkh1 With {.GetSetUserName = "admin"})
            Frm.Close()

            Flags = (New RequireClass.FindItem).FindFlagForNerkh(ConnStr)
            Assert.False(Flags.Obj.FlagForNerkh)
            ' The cleared user reads back as an empty string.
            Assert.Equal("", Flags.Obj.UserEditorForNerkh)
        Finally
            SetFlag(False, DBNull.Value)
        End Try
    End Sub

    ' Brackets are removed from the top down: deleting a lower bracket is refused with a message.
    <Fact>
    Public Sub OnlyTheHighestBracketIsDeleted()
        ' The group row is made directly: active, owned by admin, under a name no other row has.
        ' SCOPE_IDENTITY returns its Id as a decimal.
        Dim IdGroup As Object = Scalar("INSERT INTO tblNerkhGroup (Name, ActiveDeActive, UserName) VALUES (@n, 1, 'admin'); SELECT SCOPE_IDENTITY()", "@n", UniqueName("گروه"))
        Dim Frm As FrmNerkh1 = Open(New FrmNerkh1 With {.GetSetUserName = "admin"})
        Try
            Tree(Frm).SelectedNode = GroupNode(Frm, IdGroup)
            Dim List As ListView = Lv(Frm, "LVNerkh")
            ' One dialog takes both brackets, so it must stay open after the first accept.
            ' Answering closes it if it is still visible when the handler ends.
            ClickMenuOf(List, "LVNew", OnForm("FrmNewNerkh", Sub(F)
                                                                 SetText(F, "UltraMskPriceTa", "1000000")
                                                                 SetText(F, "txtname", "2")
                                                                 Press(F, "BtnAccept")
                                                                 SetText(F, "UltraMskPriceTa", "5000000")
                                                                 SetText(F, "txtname", "1")
                                                                 Press(F, "BtnAccept")
                                                             End Sub))
            NoErrors()
            Assert.Equal(2, Count("tblNerkh", "IdNerkhGroup", IdGroup))
            Assert.Equal(2, List.Items.Count)
            ' The second band, entered in the same dialog, starts where the first ends and carries the
            ' running total of both: 20,000 + 4,000,000 * 1 / 100.
            Assert.Equal(1000000D, CDec(Scalar("SELECT PriceAz FROM tblNerkh WHERE IdNerkhGroup = @g AND PriceTa = 5000000", "@g", IdGroup)))
            Assert.Equal(60000D, CDec(Scalar("SELECT PriceTajamo FROM tblNerkh WHERE IdNerkhGroup = @g AND PriceTa = 5000000", "@g", IdGroup)))

            ' Items(0) is the lower bracket. Its delete must show an error box, which Answering
            ' answers and records, and both rows must stay.
            SelectOnly(List, List.Items(0))
            ClickMenuOf(List, "LVDelete")
            Assert.Contains(Messages, Function(M) M.StartsWith(DialogDescription.Resources.CaptionError))
            Assert.Equal(2, Count("tblNerkh", "IdNerkhGroup", IdGroup))

            ' Items(1), the highest bracket, is the one that may go.
            SelectOnly(List, List.Items(1))
            ClickMenuOf(List, "LVDelete")
            NoErrors()
            Assert.Equal(1, Count("tblNerkh", "IdNerkhGroup", IdGroup))
            Assert.Equal(1, List.Items.Count)
        Finally
            Frm.Close()
            ' Deletes whatever bracket is left, then the group, even when an assertion failed.
            Scalar("DELETE FROM tblNerkh WHERE IdNerkhGroup = @g", "@g", IdGroup)
            Scalar("DELETE FROM tblNerkhGroup WHERE Id = @g", "@g", IdGroup)
        End Try
    End Sub

    ' In picking mode, Enter on a group hands the caller the group (the node's Tag) as a
    ' double-click does; the deal forms' rate buttons look for a PublicNerkhGroupSaveItem.
    <Fact>
    Public Sub EnterPicksTheGroupAsADoubleClickDoes()
        Dim IdGroup As Object = Scalar("INSERT INTO tblNerkhGroup (Name, ActiveDeActive, UserName) VALUES (@n, 1, 'admin'); SELECT SCOPE_IDENTITY()", "@n", UniqueName("گروه"))
        ' ISDoubleClickOrEnter turns on picking mode, in which the form hands the chosen group
        ' back through its Tag.
        Dim Frm As FrmNerkh1 = Open(New FrmNerkh1 With {.GetSetUserName = "admin", .ISDoubleClickOrEnter = True})
        Try
            Tree(Frm).SelectedNode = GroupNode(Frm, IdGroup)
            ' Sets the tree's Text to the node's own text and raises OnKeyDown with Enter through
            ' reflection.
            Enter(Frm, "TVNerkh", Tree(Frm).SelectedNode.Text)
            Assert.IsType(Of RequireClass.SaveItem.PublicNerkhGroupSaveItem)(Frm.Tag)
            Assert.Equal(CDec(IdGroup), CDec(Frm.Tag.Id))
        Finally
            Frm.Close()
            Scalar("DELETE FROM tblNerkhGroup WHERE Id = @g", "@g", IdGroup)
        End Try
    End Sub
End Class
