Imports Xunit
Imports InputData
Imports RequireClass.SaveItem

' The property-sale deals' list (MenuItem0311) shows each value of a row under its own heading.
Public Class ListColumnTests
    <Fact>
    Public Sub PropertySaleRowShowsEachValueUnderItsHeading()
        Dim Listing As PublicFacilityHomeStaticSaveItem = NewListing()
        Dim Buyer As PublicPersonsSaveItem = NewPerson("خريدار")
        Dim Expert As PublicKarshenasSaveItem = NewKarshenas()
        Dim Shomare As String = UniqueName("ق")
        Dim Id As Decimal = Insert("INSERT INTO tblSabteMelk (IdFacilityHome, IdPersonsForoshande, IdPersonsKharidar, IdRahgiri, IdKarshenas, DateSabt, ShomareSabt, PriceSabt, PriceVamSabt, " &
                                   "PriceNerkhForoshande, PriceNerkhSabetForoshande, PriceNerkhKharidar, PriceNerkhSabetKharidar, PriceNerkhKarshenas, PriceNerkhSabetKarshenas, Description, IdSal, IdSanad) " &
                                   "VALUES (@l, @f, @k, 'R-1', @e, @d, @s, 5000000000, 0, 0, 1000000, 0, 2000000, 0, 300000, '', @y, 0)",
                                   "@l", Listing.Id, "@f", Listing.Persons.Id, "@k", Buyer.Id, "@e", Expert.Id, "@d", Date.Today, "@s", Shomare, "@y", SalId)
        Dim List As FrmSabteForooshMelk = Open(New FrmSabteForooshMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Try
            Assert.True(List.RefreshData(ConnStr, "Id = " & Id))
            Dim Itm As ListViewItem = Lv(List).Items(0)
            Assert.Equal(Shomare, Cell(Itm, "شماره قرارداد"))
            Assert.Equal(CStr(Listing.Id), Cell(Itm, "كد تقاضاي فروش"))
            Assert.Equal(Buyer.Family, Cell(Itm, "نام خانوادگي خريدار"))
            Assert.Equal("R-1", Cell(Itm, "كد رهگيري"))
        Finally
            List.Close()
            Scalar("DELETE FROM tblSabteMelk WHERE Id = @i", "@i", Id)
        End Try
    End Sub
End Class
