Imports Xunit
Imports InputData
Imports RequireClass.SaveItem

' Accounting (MenuItem034x): each entry form writes a voucher whose debits equal its credits
' (Kol 100 cashiers, 101 persons, 102 experts, 103 expenses); its list form finds it, its edit form
' rewrites it and the list's delete item removes it. The pickers (cashiers, persons, experts,
' expense headings, rent received) are driven through their own list forms.
Public Class AccountingTests

    ''' <summary>
    ''' Reads each row's Tag late-bound through CallByName, so any save item with an Id property
    ''' works. Compares as Decimal and returns Nothing when no row matches, which the tests use both
    ''' to see a list refresh and to prove a delete.
    ''' </summary>
    Private Shared Function RowOf(ByVal List As Form, ByVal Id As Object) As ListViewItem
        For Each Itm As ListViewItem In Lv(List).Items
            If Itm.Tag IsNot Nothing AndAlso CDec(CallByName(Itm.Tag, "Id", CallType.Get)) = CDec(Id) Then Return Itm
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Highest voucher Id for one operation. CDec throws when there is none, since MAX then returns
    ''' DBNull.
    ''' </summary>
    Private Shared Function LastSanad(ByVal IdOperation As Integer) As Decimal
        Return CDec(Scalar("SELECT MAX(Id) FROM tblSanad WHERE IdOperation = @o", "@o", IdOperation))
    End Function

    <Fact>
    Public Sub RentReceivedFromTenantIsSavedFoundEditedAndDeleted_ThenPaidToOwner()
        ' Fresh persons and a fresh cashier make the queries below, keyed on their Ids, see only
        ' this test's vouchers.
        Dim Tenant As PublicPersonsSaveItem = NewPerson("مستاجر")
        Dim Owner As PublicPersonsSaveItem = NewPerson("مالك")
        Dim Cashier As PublicCashierSaveItem = NewCashier()
        ' The list form opens first and its ListView goes to the entry form through GetSetLst,
        ' which is how the new voucher reaches the list.
        Dim List As FrmDaryaftEjare = Open(New FrmDaryaftEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Frm As New FrmNewDaryaftEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(List)}
        Try
            Open(Frm)
            ' (FrmPersons' own list stops at a person whose Description is NULL, which other tests
            ' leave in the shared database: the persons are set as its picker would set them.)
            SetPicked(Frm, "txtMostajer", Tenant.FN_LN, Tenant)
            SetPicked(Frm, "txtMalek", Owner.FN_LN, Owner)
            ' Invokes the private button handler and picks the fresh cashier by Id from
            ' FrmCashier's own list.
            PickById(Frm, "BtnCashier_Click", "FrmCashier", Cashier.Id)
            Assert.Equal(Tenant.FN_LN, Find(Frm, "txtMostajer").Text)
            SetText(Frm, "UltraMskPrice", "15000000")
            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            Frm.Close()
            ' The cashier is debited, the owner credited: the agency holds the rent for him.
            Dim IdSanad As Decimal = CDec(Scalar("SELECT MAX(IdSanad) FROM tblSanadDetails WHERE IdKol = 100 AND IdPersonKharidarMoein = @p", "@p", Tenant.Id))
            ' Each row reads Kol:debit:credit, and the two lines balance at 15,000,000.
            Assert.Equal(New List(Of String) From {"100:15000000:0", "101:0:15000000"}, SanadRows(IdSanad))
            Assert.Equal(Owner.Id, CDec(Scalar("SELECT IdPersons FROM tblSanadDetails WHERE IdSanad = @s AND IdKol = 101", "@s", IdSanad)))
            ' The list was refreshed and shows it.
            Dim Itm As ListViewItem = RowOf(List, IdSanad)
            Assert.NotNull(Itm)

            ' Edit: the amount changes.
            Dim Edit As New FrmEditDaryaftEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm}
            Open(Edit)
            Assert.Equal(Owner.FN_LN, Find(Edit, "txtMalek").Text)
            SetText(Edit, "UltraMskPrice", "16000000")
            Raise(Edit, "BtnAccept_Click")
            NoErrors()
            ' The same voucher Id now carries 16,000,000 on both lines.
            Assert.Equal(New List(Of String) From {"100:16000000:0", "101:0:16000000"}, SanadRows(IdSanad))
            ' The row is looked up again after the edit.
            Itm = RowOf(List, IdSanad)
            Assert.NotNull(Itm)

            ' Paid on to the owner (MenuItem0343): the rent received is picked from FrmDaryaftEjare.
            Dim PList As FrmPardakhtEjare = Open(New FrmPardakhtEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
            Dim Pay As New FrmNewPardakhtEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(PList)}
            Open(Pay)
            SetPicked(Pay, "txtMalek", Owner.FN_LN, Owner)
            ' The owner's rent not yet paid on (FrmSanad_DaryaftPardakhtEjare) is picked; its rest is the amount.
            Dim M As Reflection.MethodInfo = GetType(FrmNewPardakhtEjare).GetMethod("BtnDaryaftEjare_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Picking(Sub() M.Invoke(Pay, New Object() {Pay, EventArgs.Empty}), "FrmSanad_DaryaftPardakhtEjare",
                    Function(I) CDec(CType(I.Tag, PublicSanad_DaryaftPardakhtEjareSaveItem).IdRelationIdSanad) = IdSanad)
            Assert.Equal("16000000", Find(Pay, "UltraMskPrice").Text)
            ' More than is left is refused.
            SetText(Pay, "UltraMskPrice", "17000000")
            PickById(Pay, "BtnCashier_Click", "FrmCashier", Cashier.Id)
            Raise(Pay, "BtnAccept_Click")
            ' Id <> @s leaves out the received voucher itself, so this counts only payment
            ' vouchers linked to it.
            Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblSanad WHERE IdRelationIdSanad = @s AND Id <> @s", "@s", IdSanad)))
            SetText(Pay, "UltraMskPrice", "16000000")
            Raise(Pay, "BtnAccept_Click")
            NoErrors()
            Pay.Close()
            Dim IdPay As Decimal = CDec(Scalar("SELECT MAX(Id) FROM tblSanad WHERE IdRelationIdSanad = @s AND Id <> @s", "@s", IdSanad))
            ' The payment reverses the received voucher: the cashier is credited and the owner's
            ' Kol 101 line debited, each by 16,000,000.
            Assert.Equal(New List(Of String) From {"100:0:16000000", "101:16000000:0"}, SanadRows(IdPay))
            Assert.NotNull(RowOf(PList, IdPay))
            ' The owners' rent report: received 16,000,000 for him, paid 16,000,000 to him.
            Dim Rep As DataTable = Table("SELECT SUM(Bestankar) AS Bes, SUM(Bedehkar) AS Bed FROM VIEW_Gozaresh_Ejare WHERE IdPersonForoshandeMoein = @o AND IdPersonKharidarMoein = @t", "@o", Owner.Id, "@t", Tenant.Id)
            Assert.Equal(16000000D, CDec(Rep.Rows(0)("Bes")))
            Assert.Equal(16000000D, CDec(Rep.Rows(0)("Bed")))
            ' Paid rent can no longer be deleted from the received list; the payment can.
            Assert.True(New RequireClass.FindItem().FindInSanadForDaryaft_PardakhtEjare(ConnStr, IdSanad))
            SelectOnly(Lv(PList), RowOf(PList, IdPay))
            ' ToolStripMenuItem4 is the list's delete item. The payment is deleted first, because
            ' the received rent can't be deleted while it is paid.
            ClickMenu(PList, "ToolStripMenuItem4")
            Assert.Equal(0, SanadRows(IdPay).Count)
            PList.Close()

            ' With the payment gone, the received voucher's delete goes through and leaves no
            ' details and no list row.
            SelectOnly(Lv(List), RowOf(List, IdSanad))
            ClickMenu(List, "ToolStripMenuItem4")
            NoErrors()
            Assert.Equal(0, SanadRows(IdSanad).Count)
            Assert.Null(RowOf(List, IdSanad))
        Finally
            List.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PaymentToExpertIsSavedAndDeleted()
        ' A loan sale gives its expert a share of 100,000 (10% of the 1,000,000 commission).
        Dim Deal As DataRow = OtherDealTests.SaveDeal(New FrmAddEditSabteForooshVam With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblVam", New PublicVamSaveItem, "tblSabteVam", "IdVam")
        ' Only the Id of this expert item is used below, to pick the expert from FrmKarshenas.
        Dim Expert As New PublicKarshenasSaveItem With {.Id = Deal("IdKarshenas"), .Name = "كارشناس", .Family = "", .FN_LN = "كارشناس"}
        Dim Cashier As PublicCashierSaveItem = NewCashier()
        Dim List As FrmPardakhtKarshenas = Open(New FrmPardakhtKarshenas With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Frm As New FrmNewPardakhtKarshenas With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(List)}
        Try
            Open(Frm)
            PickById(Frm, "BtnKarshenas_Click", "FrmKarshenas", Expert.Id)
            Dim M As Reflection.MethodInfo = GetType(FrmNewPardakhtKarshenas).GetMethod("BtnMoameleh_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' Deal Ids are compared as strings, so the Decimal and database types need not match.
            Picking(Sub() M.Invoke(Frm, New Object() {Frm, EventArgs.Empty}), "FrmSanad_PardakhtKarshenas",
                    Function(I) CStr(CType(I.Tag, PublicSanad_PardakhtKarshenasSaveItem).IdSabteVam) = CStr(Deal("Id")))
            Assert.Equal("100000", Find(Frm, "UltraMskPrice").Text)
            PickById(Frm, "BtnCashier_Click", "FrmCashier", Cashier.Id)
            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            Frm.Close()
            ' The payment voucher is found by operation 10, Kol 102 and the expert. MAX keeps the
            ' newest.
            Dim IdSanad As Decimal = CDec(Scalar("SELECT MAX(d.IdSanad) FROM tblSanadDetails d JOIN tblSanad s ON s.Id = d.IdSanad WHERE s.IdOperation = 10 AND d.IdKol = 102 AND d.IdKarshenas = @k", "@k", Expert.Id))
            Assert.Equal(New List(Of String) From {"100:0:100000", "102:100000:0"}, SanadRows(IdSanad))
            ' The share is paid: nothing left of it, and the deal counts as paid to its expert.
            Assert.Equal(0D, CDec(Scalar("SELECT SUM(Bestankar) - SUM(Bedehkar) FROM tblSanadDetails WHERE IdKol = 102 AND IdKarshenas = @k AND IdSabteVam = @v", "@k", Expert.Id, "@v", Deal("Id"))))
            Assert.True(New RequireClass.FindItem().FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteVam(ConnStr, Deal("Id")))
            Assert.NotNull(RowOf(List, IdSanad))
            SelectOnly(Lv(List), RowOf(List, IdSanad))
            ClickMenu(List, "ToolStripMenuItem4")
            NoErrors()
            Assert.Equal(0, SanadRows(IdSanad).Count)
        Finally
            List.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TransferBetweenCashiersIsSavedEditedAndDeleted()
        ' Two fresh cashiers: the voucher is found through the receiving cashier's debit line.
        Dim FromCashier As PublicCashierSaveItem = NewCashier()
        Dim ToCashier As PublicCashierSaveItem = NewCashier()
        Dim List As FrmJabejaea_Sandogh = Open(New FrmJabejaea_Sandogh With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Frm As New FrmNewJabejaea_Sandogh With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(List)}
        Try
            Open(Frm)
            PickById(Frm, "BtnCashierP_Click", "FrmCashier", FromCashier.Id)
            PickById(Frm, "BtnCashierD_Click", "FrmCashier", ToCashier.Id)
            SetText(Frm, "UltraMskPrice", "7000000")
            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            Frm.Close()
            ' Bedehkar > 0 selects the receiving cashier's line, not the paying one.
            Dim IdSanad As Decimal = CDec(Scalar("SELECT MAX(IdSanad) FROM tblSanadDetails WHERE IdKol = 100 AND IdCashier = @c AND Bedehkar > 0", "@c", ToCashier.Id))
            Assert.Equal(New List(Of String) From {"100:0:7000000", "100:7000000:0"}, SanadRows(IdSanad))
            Assert.Equal(7000000D, CDec(Scalar("SELECT Bestankar FROM tblSanadDetails WHERE IdSanad = @s AND IdCashier = @c", "@s", IdSanad, "@c", FromCashier.Id)))

            ' The edit values are built by hand, and the voucher's own SanadDate is read back so
            ' the edit keeps its date.
            Dim Sv As New PublicJabejaeaSandoghSaveItem With {.Id = IdSanad, .DateSabt = Scalar("SELECT SanadDate FROM tblSanad WHERE Id = @s", "@s", IdSanad), .PriceDaryafti = 7000000D, .Description = ""}
            Sv.CashierP = FromCashier
            Sv.CashierD = ToCashier
            Dim Edit As New FrmEditJabejaea_Sandogh With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetRadif = "1", .GetSetProperties = Sv}
            Open(Edit)
            SetText(Edit, "UltraMskPrice", "7500000")
            Raise(Edit, "BtnAccept_Click")
            NoErrors()
            Assert.Equal(New List(Of String) From {"100:0:7500000", "100:7500000:0"}, SanadRows(IdSanad))

            ' This edit form gets no list or item, so the list is reloaded with its current search
            ' before the row is looked up.
            List.RefreshData(List.GetSetStrSearch)
            Dim Itm As ListViewItem = RowOf(List, IdSanad)
            Assert.NotNull(Itm)
            SelectOnly(Lv(List), Itm)
            ClickMenu(List, "ToolStripMenuItem4")
            Assert.Equal(0, SanadRows(IdSanad).Count)
        Finally
            List.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExpenseIsSavedEditedReachesTheReportAndIsDeleted()
        Dim Heading As New PublicHazineSaveItem With {.Name = UniqueName("هزينه")}
        ' The fresh expense heading gets a unique name, so the report sum below holds only this
        ' voucher.
        Heading.Id = Insert("INSERT INTO tblHazine (Name) VALUES (@n)", "@n", Heading.Name)
        Dim Cashier As PublicCashierSaveItem = NewCashier()
        Dim List As FrmSabteMakharej = Open(New FrmSabteMakharej With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Try
            Dim Frm As New FrmNewMakharej With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(List)}
            Open(Frm)
            PickById(Frm, "BtnHazine_Click", "FrmHazine", Heading.Id)
            PickById(Frm, "BtnCashier_Click", "FrmCashier", Cashier.Id)
            SetText(Frm, "UltraMskPrice", "320000")
            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            Frm.Close()
            ' Kol 103 is the expense side and is tied to the heading.
            Dim IdSanad As Decimal = CDec(Scalar("SELECT MAX(IdSanad) FROM tblSanadDetails WHERE IdKol = 103 AND IdHazine = @h", "@h", Heading.Id))
            Assert.Equal(New List(Of String) From {"100:0:320000", "103:320000:0"}, SanadRows(IdSanad))
            ' The report view must show the 320,000 as the heading's debit.
            Assert.Equal(320000D, CDec(Scalar("SELECT SUM(Bedehkar) FROM VIEW_Gozaresh_Hazine WHERE IdHazine = @h", "@h", Heading.Id)))
            Dim Itm As ListViewItem = RowOf(List, IdSanad)
            Assert.NotNull(Itm)

            SelectOnly(Lv(List), Itm)
            Dim EditOpened As Boolean = False
            ' The edit opens from menu item 3 as a FrmNewMakharej. The menu click must not return
            ' before the edit form is done, so a second timer fills and accepts the form. It stops
            ' itself first so it acts only once, while Answering's timer answers any boxes.
            Answering(Sub()
                          Dim T As New Timer With {.Interval = 100}
                          AddHandler T.Tick, Sub()
                                                 For Each F As Form In Application.OpenForms
                                                     If TypeOf F Is FrmNewMakharej AndAlso F.Visible Then
                                                         T.Stop()
                                                         EditOpened = True
                                                         SetText(F, "UltraMskPrice", "330000")
                                                         Raise(F, "BtnAccept_Click")
                                                         Exit For
                                                     End If
                                                 Next
                                             End Sub
                          T.Start()
                          CType(Lv(List).ContextMenuStrip.Items("ToolStripMenuItem3"), ToolStripMenuItem).PerformClick()
                          T.Dispose()
                      End Sub)
            Assert.True(EditOpened)
            Assert.Equal(New List(Of String) From {"100:0:330000", "103:330000:0"}, SanadRows(IdSanad))
            ' After the edit the voucher's UserEditor column is left NULL.
            Assert.True(IsDBNull(Scalar("SELECT UserEditor FROM tblSanad WHERE Id = @s", "@s", IdSanad)))

            SelectOnly(Lv(List), RowOf(List, IdSanad))
            ClickMenu(List, "ToolStripMenuItem4")
            NoErrors()
            Assert.Equal(0, SanadRows(IdSanad).Count)
            Assert.Null(RowOf(List, IdSanad))
        Finally
            List.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FinalDateClosesEarlierVouchers()
        ' The current final date is kept so the Finally block can put it back.
        Dim Before As Object = Scalar("SELECT DateGhati FROM tblDateGhati WHERE Id = 1")
        Dim Frm As New FrmNewDateGhati With {.GetSetUserName = "admin", .GetSetNewSalId = SalId,
                                             .GetSetProperties = CType(New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr).Obj, PublicDateGhatiSaveItem)}
        Try
            Open(Frm)
            SetText(Frm, "txtDate", "1405/01/10")
            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            Assert.Equal("1405/01/10", CStr(New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr).Obj.DateGhati))
            ' A voucher dated on or before it is refused; one after it is taken.
            Dim Pay As New FrmNewPardakhtKarshenas With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}
            Open(Pay)
            ' The pickers are set directly with placeholder texts. A remaining share of 1,000,000
            ' leaves the 1,000 amount within range, so only the date can cause the refusal.
            SetPicked(Pay, "txtKarshenas", "x", NewKarshenas())
            SetPicked(Pay, "txtCashier", "y", NewCashier())
            SetPicked(Pay, "txtMoameleh", "z", New PublicSanad_PardakhtKarshenasSaveItem With {.Mandeh = 1000000D})
            SetText(Pay, "UltraMskPrice", "1000")
            SetText(Pay, "txtDate", "1405/01/10")
            ' Counting every voucher before and after shows that nothing was saved.
            Dim Count0 As Integer = CInt(Scalar("SELECT COUNT(*) FROM tblSanad"))
            Raise(Pay, "BtnAccept_Click")
            Assert.Contains(Messages, Function(M) M.Contains("1405/01/10"))
            Assert.Equal(Count0, CInt(Scalar("SELECT COUNT(*) FROM tblSanad")))
            Pay.Close()
        Finally
            Frm.Close()
            ' Restores the earlier final date and clears UserEditor, even when an assertion
            ' failed.
            Scalar("UPDATE tblDateGhati SET DateGhati = @d, UserEditor = NULL WHERE Id = 1", "@d", Before)
        End Try
    End Sub

End Class

Public Class CommissionReceivedTests

    ' MenuItem0341: the commission a party owes for a deal is received into a cashier
    ' (FrmNewDaryaftKomisiyoun): the deal is picked from the party's open deals (frmSanad_Moameleh),
    ' the cashier is debited and the party credited, and the deal's remaining debt drops.
    <Fact>
    Public Sub CommissionOfALoanSaleIsReceivedIntoACashier()
        ' The Loan item is passed to SaveDeal and read back afterwards for its Persons, the deal's
        ' seller.
        Dim Loan As New PublicVamSaveItem
        Dim Deal As DataRow = OtherDealTests.SaveDeal(New FrmAddEditSabteForooshVam With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}, "tblVam", Loan, "tblSabteVam", "IdVam")
        Dim Seller As PublicPersonsSaveItem = Loan.Persons
        Dim Cashier As PublicCashierSaveItem = NewCashier()
        Dim List As FrmDaryaftKomisiyoun = Open(New FrmDaryaftKomisiyoun With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Frm As New FrmNewDaryaftKomisiyoun With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(List)}
        Try
            Open(Frm)
            PickById(Frm, "BtnIdCash_Click", "FrmCashier", Cashier.Id)
            SetPicked(Frm, "txtPerson", Seller.FN_LN, Seller)
            Dim M As Reflection.MethodInfo = GetType(FrmNewDaryaftKomisiyoun).GetMethod("BtnSanad_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' Rows with no Tag are skipped. The deal is matched by IdSabteVam, compared as
            ' strings.
            Picking(Sub() M.Invoke(Frm, New Object() {Frm, EventArgs.Empty}), "frmSanad_Moameleh",
                    Function(Itm) Itm.Tag IsNot Nothing AndAlso CStr(CType(Itm.Tag, PublicSanad_MoameleSaveItem).IdSabteVam) = CStr(Deal("Id")))
            ' The picked open deal sits in txtSanad's Tag, and its Mandeh of 600,000 is the
            ' seller's remaining commission.
            Dim Sv As PublicSanad_MoameleSaveItem = Find(Frm, "txtSanad").Tag
            Assert.NotNull(Sv)
            Assert.Equal(600000D, CDec(Sv.Mandeh))
            SetText(Frm, "UltraMskPriceKol", "600000")
            SetText(Frm, "txtDesc", "دريافت كميسيون فروشنده")
            ' The form's validation for this group box is called directly and must pass before the
            ' accept.
            Assert.True(CBool(CallMember(Frm, "DataValidationUltraGroupBox4")))
            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            ' Operation 7 together with the fresh cashier finds the received commission voucher.
            Dim IdSanad As Decimal = CDec(Scalar("SELECT MAX(d.IdSanad) FROM tblSanadDetails d JOIN tblSanad s ON s.Id = d.IdSanad WHERE s.IdOperation = 7 AND d.IdCashier = @c", "@c", Cashier.Id))
            Assert.Equal(New List(Of String) From {"100:600000:0", "101:0:600000"}, SanadRows(IdSanad))
            Assert.Equal(CDec(Deal("Id")), CDec(Scalar("SELECT IdSabteVam FROM tblSanadDetails WHERE IdSanad = @s AND IdKol = 101", "@s", IdSanad)))
            ' The seller owes nothing more on this deal.
            Assert.Equal(0D, CDec(Scalar("SELECT SUM(Bedehkar) - SUM(Bestankar) FROM tblSanadDetails WHERE IdKol = 101 AND IdPersons = @p AND IdSabteVam = @v", "@p", Seller.Id, "@v", Deal("Id"))))
        Finally
            Frm.Close()
            List.Close()
        End Try
    End Sub

End Class
