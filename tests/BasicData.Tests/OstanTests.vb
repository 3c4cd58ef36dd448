Imports Xunit
Imports BasicData

Public Class OstanTests
    ' MenuItem0131 provinces: FrmOstan lists them; FrmNewOstan adds, FrmSearchOstan finds,
    ' FrmEditOstan edits, the list's delete item deletes.
    <Fact>
    Public Sub ProvinceIsAddedFoundEditedAndDeleted()
        Dim Name As String = UniqueName("استان")
        Dim List As FrmOstan = Open(New FrmOstan With {.GetSetUserName = "admin"})
        Try
            Dim NewFrm As New FrmNewOstan With {.GetSetUserName = "admin", .GetSetLst = Lv(List)}
            Open(NewFrm)
            SetText(NewFrm, "txtname", Name)
            ClickAnswering(NewFrm, "BtnAccept")
            NewFrm.Close()
            NoErrors()
            Assert.Equal(1, Count("tblOstan", "Name", Name))
            Assert.NotNull(Row(Lv(List), 1, Name))

            Dim Search As FrmSearchOstan = Open(New FrmSearchOstan)
            SetText(Search, "txtname", Name)
            Dim Filter As String = Search.StrSearch()
            Search.Close()
            List.GetSetStrSerach = Filter
            Assert.True(List.RefreshData(ConnStr, Filter))
            Assert.Equal(1, Lv(List).Items.Count)

            Dim Itm As ListViewItem = Lv(List).Items(0)
            Dim Edit As New FrmEditOstan With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetInfo = Itm.Tag, .GetSetItem = Itm}
            Open(Edit)
            SetText(Edit, "txtname", Name & " ب")
            ClickAnswering(Edit, "BtnAccept")
            NoErrors()
            Assert.Equal(1, Count("tblOstan", "Name", Name & " ب"))
            Assert.Equal(Name & " ب", Itm.SubItems(1).Text)

            SelectOnly(Lv(List), Itm)
            ClickMenu(List, "ToolStripMenuItem4")
            NoErrors()
            Assert.Equal(0, Count("tblOstan", "Name", Name & " ب"))
            Assert.Null(Row(Lv(List), 1, Name & " ب"))
        Finally
            List.Close()
        End Try
    End Sub
End Class
