Imports Xunit
Imports InputData

' MenuItem0211 property for sale: FrmForosh lists it, FrmNewForosh adds, FrmSearchForosh finds,
' FrmEditForosh edits, the list's delete item deletes.
Public Class ForoshTests
    <Fact>
    Public Sub PropertyForSaleIsAddedFoundEditedAndDeleted()
        Dim B As New Seed
        Dim Desc As String = UniqueName("فروش")
        Dim List As FrmForosh = Open(New FrmForosh With {.GetSetUserName = "admin", .GetSetNewSalId = "1405"})
        Try
            Dim NewFrm As New FrmNewForosh With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)}
            Open(NewFrm)
            SetTag(NewFrm, "txtPersons", B.Person)
            SetTag(NewFrm, "txtStreet", B.Street)
            SetText(NewFrm, "txtAddress", "خيابان بهار پلاك 1")
            SetText(NewFrm, "txtArea", "120")
            SetText(NewFrm, "txtPrice", "5000000000")
            SetText(NewFrm, "txtDescription", Desc)
            ClickAnswering(NewFrm, "BtnAccept")
            NewFrm.Close()
            NoErrors()
            Assert.Equal(1, Count("tblFacilityHome", "Description", Desc))
            Assert.NotNull(RowWith(Lv(List), Desc))

            Dim Search As FrmSearchForosh = Open(New FrmSearchForosh)
            Search.ArrayOfPersons.Add(B.Person)
            SetTag(Search, "txtPersons", B.Person)
            ClickAnswering(Search, "BtnAccept")
            NoErrors()
            List.GetSetStrSearch = CStr(Search.Tag)
            Assert.True(List.RefreshData(ConnStr, List.GetSetStrSearch, List.GetSetStrSearch2))
            Assert.Equal(1, Lv(List).Items.Count)

            Dim Itm As ListViewItem = Lv(List).Items(0)
            Dim Id As Object = Itm.Tag.Id
            Dim Edit As New FrmEditForosh With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm}
            Open(Edit)
            Assert.Equal("admin", Editor("tblFacilityHome", Id))
            Assert.Equal("120", Find(Edit, "txtArea").Text)
            SetText(Edit, "txtPrice", "6000000000")
            ClickAnswering(Edit, "BtnAccept")
            NoErrors()
            Assert.Equal(6000000000D, CDec(Scalar("SELECT Price FROM tblFacilityHome WHERE Id = @i", "@i", Id)))
            Assert.Equal("6000000000", Itm.SubItems(8).Text)
            Assert.Equal("", Editor("tblFacilityHome", Id))

            SelectOnly(Lv(List), Itm)
            ClickMenu(List, "ToolStripMenuItem4")
            NoErrors()
            Assert.Equal(0, Count("tblFacilityHome", "Description", Desc))
            Assert.Null(RowWith(Lv(List), Desc))
        Finally
            List.Close()
        End Try
    End Sub
End Class
