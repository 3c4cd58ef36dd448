Imports Xunit
Imports InputData
Imports RequireClass.SaveItem

' MenuItem0341: the commission-received list shows the commission receipts, not the rent received
' from a tenant (MenuItem0342), whose voucher has the same rows (cashier debited, person credited).
Public Class CommissionListTests

    ''' <summary>
    ''' Matches on each row's Tag.Id, which is read late-bound, so every row in the list must carry
    ''' a Tag that has an Id.
    ''' </summary>
    Private Shared Function Listed(ByVal List As FrmDaryaftKomisiyoun, ByVal IdSanad As Decimal) As Boolean
        Return Lv(List).Items.Cast(Of ListViewItem).Any(Function(I) CDec(I.Tag.Id) = IdSanad)
    End Function

    <Fact>
    Public Sub CommissionListShowsOnlyCommissionReceipts()
        Dim Cashier As PublicCashierSaveItem = NewCashier()
        ' A rent received from a tenant for his landlord.
        Dim RentList As FrmDaryaftEjare = Open(New FrmDaryaftEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        ' The entry form gets the rent list's ListView through GetSetLst, so the rent list has to
        ' be opened before it.
        Dim Rent As New FrmNewDaryaftEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(RentList)}
        Open(Rent)
        Dim Tenant As PublicPersonsSaveItem = NewPerson("مستاجر")
        SetPicked(Rent, "txtMostajer", Tenant.FN_LN, Tenant)
        Dim Owner As PublicPersonsSaveItem = NewPerson("مالك")
        SetPicked(Rent, "txtMalek", Owner.FN_LN, Owner)
        ' The cashier is picked by its Id from the FrmCashier dialog that the button opens; the
        ' commission form below picks the same cashier.
        PickById(Rent, "BtnCashier_Click", "FrmCashier", Cashier.Id)
        SetText(Rent, "UltraMskPrice", "5000000")
        Raise(Rent, "BtnAccept_Click")
        NoErrors()
        Rent.Close()
        RentList.Close()
        ' The rent voucher is found through its detail row naming the tenant; MAX takes the
        ' largest IdSanad if there are several.
        Dim IdRent As Decimal = CDec(Scalar("SELECT MAX(IdSanad) FROM tblSanadDetails WHERE IdKol = 100 AND IdPersonKharidarMoein = @p", "@p", Tenant.Id))

        ' A commission received for a loan sale.
        Dim Loan As New PublicVamSaveItem
        ' The commission has to point at a saved loan deal, so one is saved first; its row
        ' supplies the Id matched below.
        Dim Deal As DataRow = OtherDealTests.SaveDeal(New FrmAddEditSabteForooshVam With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblVam", Loan, "tblSabteVam", "IdVam")
        Dim List As FrmDaryaftKomisiyoun = Open(New FrmDaryaftKomisiyoun With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Frm As New FrmNewDaryaftKomisiyoun With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(List)}
        ' Finally closes both forms even when an assertion fails, so no form stays open for the
        ' next test.
        Try
            Open(Frm)
            PickById(Frm, "BtnIdCash_Click", "FrmCashier", Cashier.Id)
            SetPicked(Frm, "txtPerson", Loan.Persons.FN_LN, Loan.Persons)
            ' BtnSanad_Click is not public, so it is reached by reflection and run inside Picking,
            ' which picks the deal's row in frmSanad_Moameleh.
            Dim M As Reflection.MethodInfo = GetType(FrmNewDaryaftKomisiyoun).GetMethod("BtnSanad_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Picking(Sub() M.Invoke(Frm, New Object() {Frm, EventArgs.Empty}), "frmSanad_Moameleh",
                    Function(Itm) Itm.Tag IsNot Nothing AndAlso CStr(CType(Itm.Tag, PublicSanad_MoameleSaveItem).IdSabteVam) = CStr(Deal("Id")))
            SetText(Frm, "UltraMskPriceKol", "600000")
            SetText(Frm, "txtDesc", "دريافت كميسيون")
            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            ' The newest voucher with IdOperation 7 is taken as the commission just saved.
            Dim IdCommission As Decimal = CDec(Scalar("SELECT MAX(Id) FROM tblSanad WHERE IdOperation = 7"))

            ' The list as it loads: the commission only.
            List.RefreshData(List.GetSetStrSearch)
            ' Both vouchers debit the cashier and credit a person, so only the list's own filter
            ' keeps the rent out.
            Assert.True(Listed(List, IdCommission))
            Assert.False(Listed(List, IdRent))
        Finally
            Frm.Close()
            List.Close()
        End Try
    End Sub

End Class
