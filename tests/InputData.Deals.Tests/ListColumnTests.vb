Imports Xunit
Imports InputData
Imports RequireClass.SaveItem

' The deal lists (the property sales' MenuItem0311, the phone-line and loan sales') show each value of a row under its own heading.
Public Class ListColumnTests
    <Fact>
    Public Sub PropertySaleRowShowsEachValueUnderItsHeading()
        Dim Listing As PublicFacilityHomeStaticSaveItem = NewListing()
        Dim Buyer As PublicPersonsSaveItem = NewPerson("خريدار")
        Dim Expert As PublicKarshenasSaveItem = NewKarshenas()
        Dim Shomare As String = UniqueName("ق")
        ' The deal row is written with SQL, not through the form. IdSanad is 0, so no voucher
        ' exists, and the row is deleted in Finally.
        Dim Id As Decimal = Insert("INSERT INTO tblSabteMelk (IdFacilityHome, IdPersonsForoshande, IdPersonsKharidar, IdRahgiri, IdKarshenas, DateSabt, ShomareSabt, PriceSabt, PriceVamSabt, " &
                                   "PriceNerkhForoshande, PriceNerkhSabetForoshande, PriceNerkhKharidar, PriceNerkhSabetKharidar, PriceNerkhKarshenas, PriceNerkhSabetKarshenas, Description, IdSal, IdSanad) " &
                                   "VALUES (@l, @f, @k, 'R-1', @e, @d, @s, 5000000000, 0, 0, 1000000, 0, 2000000, 0, 300000, '', @y, 0)",
                                   "@l", Listing.Id, "@f", Listing.Persons.Id, "@k", Buyer.Id, "@e", Expert.Id, "@d", Date.Today, "@s", Shomare, "@y", SalId)
        Dim List As FrmSabteForooshMelk = Open(New FrmSabteForooshMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Try
            ' The filter "Id = <new Id>" limits the list to this row, so Items(0) is the row just
            ' inserted.
            Assert.True(List.RefreshData(ConnStr, "Id = " & Id))
            Dim Itm As ListViewItem = Lv(List).Items(0)
            ' Each value is read by its heading text, so a value shown under the wrong heading
            ' fails the test.
            Assert.Equal(Shomare, Cell(Itm, "شماره قرارداد"))
            Assert.Equal(CStr(Listing.Id), Cell(Itm, "كد تقاضاي فروش"))
            Assert.Equal(Buyer.Family, Cell(Itm, "نام خانوادگي خريدار"))
            Assert.Equal("R-1", Cell(Itm, "كد رهگيري"))
        Finally
            List.Close()
            ' The row is deleted only after the list is closed.
            Scalar("DELETE FROM tblSabteMelk WHERE Id = @i", "@i", Id)
        End Try
    End Sub

    ''' <summary>The phone-line deals' list searched on its sale-request code column (the phone line's code it shows) finds that deal.</summary>
    <Fact>
    Public Sub PhoneSaleSearchOnTheRequestCodeFindsTheDeal()
        ' SaveDeal saves a phone-line deal through its form, checks the deal's voucher and returns
        ' the saved row.
        Dim Deal As DataRow = OtherDealTests.SaveDeal(New FrmAddEditSabteForooshPhone With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblPhone", New PublicPhoneSaveItem, "tblSabtePhone", "IdPhone")
        Dim List As FrmSabteForooshPhone = Open(New FrmSabteForooshPhone With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Try
            ' The column is found by its heading, and its Tag carries the SQL column name to
            ' filter on.
            Dim Col As ColumnHeader = Lv(List).Columns.Cast(Of ColumnHeader)().First(Function(C) C.Text = "كد تقاضاي فروش")
            ' The filter takes the form " ( <ColumnName> = <IdPhone> ) ", searching that column
            ' for the phone's Id.
            Assert.True(List.RefreshData(ConnStr, " ( " & CType(Col.Tag, PublicDataTypeForColumn).ColumnName & " = " & CDec(Deal("IdPhone")) & " )"))
            Assert.Contains(Lv(List).Items.Cast(Of ListViewItem)(), Function(Itm) CDec(CType(Itm.Tag, PublicSabtePhoneSaveItem).Id) = CDec(Deal("Id")))
            ' Every row returned must show that Id under the same heading, so the searched column
            ' and the displayed one agree.
            For Each Itm As ListViewItem In Lv(List).Items
                Assert.Equal(CStr(Deal("IdPhone")), Cell(Itm, "كد تقاضاي فروش"))
            Next
        Finally
            List.Close()
        End Try
    End Sub

    ''' <summary>The loan deals' list shows a saved loan sale, also one whose loan has no amount stored.</summary>
    <Fact>
    Public Sub LoanSaleListShowsTheDeal()
        ' SaveDeal's loan row is inserted with only IdPersons and IdSaleStatus, so it has no
        ' amount stored.
        Dim Deal As DataRow = OtherDealTests.SaveDeal(New FrmAddEditSabteForooshVam With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblVam", New PublicVamSaveItem, "tblSabteVam", "IdVam")
        Dim List As FrmSabteForooshVam = Open(New FrmSabteForooshVam With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Try
            ' Opening the list must pass NoErrors before the deal is looked for in it.
            NoErrors()
            Assert.Contains(Lv(List).Items.Cast(Of ListViewItem)(), Function(Itm) CDec(CType(Itm.Tag, PublicSabteVamSaveItem).Id) = CDec(Deal("Id")))
        Finally
            List.Close()
        End Try
    End Sub
End Class
