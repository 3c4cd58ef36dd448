Imports Xunit
Imports InputData
Imports RequireClass.SaveItem

' The other deals (MenuItem0313 loan, 0314 phone line, 0315 goodwill, 032 pre-sale, 033 mortgage
' and rent): their FrmAddEdit... form saves the deal row and its voucher through its own accept
' button, with the seller's and buyer's commission, the expert's share by rate of both.
Public Class OtherDealTests

    ''' <summary>
    ''' Fills the deal form with a listing of ListingTable, a buyer, an expert by rate (10%) and fixed
    ''' commissions (seller 600,000, buyer 400,000), accepts, and checks the deal row and its voucher.
    ''' </summary>
    Friend Shared Function SaveDeal(ByVal Frm As Form, ByVal ListingTable As String, ByVal Listing As Object, ByVal DealTable As String, ByVal ListingColumn As String) As DataRow
        Dim Owner As PublicPersonsSaveItem = NewPerson("فروشنده")
        Listing.Id = Insert("INSERT INTO " & ListingTable & " (IdPersons, IdSaleStatus) VALUES (@p, 1)", "@p", Owner.Id)
        Listing.Persons = Owner
        Dim Buyer As PublicPersonsSaveItem = NewPerson("خريدار")
        Dim Expert As PublicKarshenasSaveItem = NewKarshenas()
        Dim Rate As PublicNerkhKarshenasSaveItem = NewNerkhKarshenas(10)
        Try
            Open(Frm)
            SetPicked(Frm, "txtIdForosh", CStr(Listing.Id), Listing)
            SetPicked(Frm, "txtKharidar", Buyer.FN_LN, Buyer)
            SetPicked(Frm, "txtKarshenas", Expert.FN_LN, Expert)
            SetText(Frm, "TxtShomare", UniqueName("ق"))
            If Frm.Controls.Find("TxtIdRahgiri", True).Length > 0 Then SetText(Frm, "TxtIdRahgiri", "T-" & Listing.Id)
            SetText(Frm, "UltraMskPriceKol", "900000000")
            Check(Frm, "CheckForoshandeSabet", True)
            SetText(Frm, "UltraMskSabetForooshande", "600000")
            Check(Frm, "CheckKharidarSabet", True)
            SetText(Frm, "UltraMskSabetKharidar", "400000")
            Raise(Frm, "UltraMskSabetForooshande_KeyUp", New KeyEventArgs(Keys.D0))
            Raise(Frm, "UltraMskSabetKharidar_KeyUp", New KeyEventArgs(Keys.D0))
            Check(Frm, "CheckKarshenasNerkh", True)
            SetPicked(Frm, "txtNerkhKarshenas", "10", Rate)
            Raise(Frm, "UltraMskSabetKharidar_KeyUp", New KeyEventArgs(Keys.D0))
            Assert.Equal(100000D, CDec(Find(Frm, "UltraMskPriceNerkhKarshenas").Text))

            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            Dim Deal As DataTable = Table("SELECT * FROM " & DealTable & " WHERE " & ListingColumn & " = @l", "@l", Listing.Id)
            Assert.Equal(1, Deal.Rows.Count)
            Dim IdSanad As Object = Deal.Rows(0)("IdSanad")
            Assert.Equal(New List(Of String) From {"101:400000:0", "101:600000:0", "102:0:100000", "103:100000:0", "105:0:400000", "105:0:600000"}, SanadRows(IdSanad))
            Assert.True(Balanced(IdSanad))
            Assert.Equal(Buyer.Id, CDec(Deal.Rows(0)("IdPersonsKharidar")))
            Assert.Equal(Expert.Id, CDec(Deal.Rows(0)("IdKarshenas")))
            Return Deal.Rows(0)
        Finally
            Frm.Close()
        End Try
    End Function

    ''' <summary>
    ''' The sale deal's contract price emptied by keyboard (all selected, Delete): its KeyUp handler
    ''' puts 0 back, and the digits then typed (each a WM_CHAR to the box, then its KeyUp) make the
    ''' number typed, not that number with the 0 behind it.
    ''' </summary>
    <Fact>
    Public Sub DigitsTypedIntoAnEmptiedPriceReplaceTheZero()
        Dim Frm As New FrmAddEditSabteForooshMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}
        Try
            Open(Frm)
            Dim Box As Control = Find(Frm, "UltraMskPriceKol")
            Dim WndProc As Reflection.MethodInfo = Box.GetType().GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Box.Focus()
            CType(Box, TextBox).SelectAll()
            WndProc.Invoke(Box, New Object() {Message.Create(Box.Handle, &H100, New IntPtr(Keys.Delete), IntPtr.Zero)})
            Assert.Equal("", Box.Text)
            Raise(Frm, "UltraMskPriceKol_KeyUp", New KeyEventArgs(Keys.Delete))
            Assert.Equal("0", Box.Text)
            For Each C As Char In "2000000000"
                WndProc.Invoke(Box, New Object() {Message.Create(Box.Handle, &H102, New IntPtr(AscW(C)), IntPtr.Zero)})
                Raise(Frm, "UltraMskPriceKol_KeyUp", KeyArgs())
            Next
            Assert.Equal("2000000000", Box.Text)
        Finally
            Frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LoanSaleIsSavedWithItsVoucher()
        SaveDeal(New FrmAddEditSabteForooshVam With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblVam", New PublicVamSaveItem, "tblSabteVam", "IdVam")
    End Sub

    <Fact>
    Public Sub PhoneLineSaleIsSavedWithItsVoucher()
        SaveDeal(New FrmAddEditSabteForooshPhone With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblPhone", New PublicPhoneSaveItem, "tblSabtePhone", "IdPhone")
    End Sub

    <Fact>
    Public Sub GoodwillSaleIsSavedWithItsVoucher()
        SaveDeal(New FrmAddEditSabteForooshSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblSarGhofli", New PublicSarGhofliSaveItem, "tblSabteSarGhofli", "IdSarGhofli")
    End Sub

    <Fact>
    Public Sub PreSaleDealIsSavedWithItsVoucher()
        SaveDeal(New FrmAddEditSabtePishForoosh With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblPishForoosh", New PublicPishForooshStaticSaveItem, "tblSabtePishForoosh", "IdPishForoosh")
    End Sub

    <Fact>
    Public Sub MortgageAndRentDealIsSavedWithItsVoucher()
        SaveDeal(New FrmAddEditSabteForooshRahnEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblRahnEjareFacilityHome", New PublicRahnEjareFacilityHomeStaticSaveItem, "tblSabteRahnEjare", "IdRahnEjareFacilityHome")
    End Sub

End Class
