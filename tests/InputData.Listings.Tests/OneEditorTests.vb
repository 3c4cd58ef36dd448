Imports Xunit
Imports InputData

' One editor at a time: while a user has a row open in its edit form (UserEditor holds the user),
' another user's list neither opens it for editing nor deletes it; closing the form frees the row. A
' row deleted meanwhile is reported as an error when a stale list tries to edit it.
Public Class OneEditorTests
    <Fact>
    Public Sub ARowOpenForEditingIsLockedForOtherUsers()
        Dim B As New Seed
        Dim Desc As String = UniqueName("وام")
        Dim Mine1 As FrmForoshVam = Open(New FrmForoshVam With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        Dim Other As FrmForoshVam = Nothing
        Try
            Dim NewFrm As FrmNewForoshVam = Open(New FrmNewForoshVam With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(Mine1)})
            SetTag(NewFrm, "txtPersons", B.Person)
            SetText(NewFrm, "txtPriceVam", "300000000")
            SetText(NewFrm, "txtDescription", Desc)
            ClickAnswering(NewFrm, "BtnAccept")
            NewFrm.Close()
            NoErrors()
            Dim Itm As ListViewItem = RowWith(Lv(Mine1), Desc)
            Assert.NotNull(Itm)
            Dim Id As Object = Itm.Tag.Id

            Dim Edit As FrmEditForoshVam = Open(New FrmEditForoshVam With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm})
            Assert.Equal("admin", Editor("tblVam", Id))

            Other = Open(New FrmForoshVam With {.GetSetUserName = "reza", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
            Dim OtherItm As ListViewItem = RowWith(Lv(Other), Desc)
            SelectOnly(Lv(Other), OtherItm)
            ClickMenu(Other, "ToolStripMenuItem3")
            Assert.Contains(Messages, Function(M) M.Contains("درحال ويرايش است") AndAlso M.Contains("admin"))
            ClickMenu(Other, "ToolStripMenuItem4")
            Assert.Equal(1, Count("tblVam", "Id", Id))

            Edit.Close()
            Assert.Equal("", Editor("tblVam", Id))
            Other.GetSetUserName = "admin"
            SelectOnly(Lv(Other), RowWith(Lv(Other), Desc))
            ClickMenu(Other, "ToolStripMenuItem4")
            NoErrors()
            Assert.Equal(0, Count("tblVam", "Id", Id))

            ' The first list still shows the deleted row: editing it there reports the failed check, not another editor.
            SelectOnly(Lv(Mine1), Itm)
            ClickMenu(Mine1, "ToolStripMenuItem3")
            Assert.Contains(Messages, Function(M) M.StartsWith(DialogDescription.Resources.CaptionError))
        Finally
            If Other IsNot Nothing Then Other.Close()
            Mine1.Close()
        End Try
    End Sub
End Class
