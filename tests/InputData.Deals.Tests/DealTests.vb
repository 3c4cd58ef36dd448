Imports Xunit
Imports InputData
Imports RequireClass.SaveItem

' Deals (MenuItem0311 ...): the FrmAddEdit... form of a deal saves the deal and its accounting
' voucher (tblSanad / tblSanadDetails: each party owes its commission on Kol 101 against income on
' Kol 105, each expert's share is an expense on Kol 103 owed to him on Kol 102); the list form
' finds it and deletes it with its voucher.
Public Class DealTests

    ''' <summary>
    ''' Each person, expert and listing is created fresh with a unique name, so this test's rows can
    ''' be told apart from the program's own data in the shared database.
    ''' </summary>
    <Fact>
    Public Sub PropertySaleIsSavedWithItsVoucherAndDeleted()
        Dim Listing As PublicFacilityHomeStaticSaveItem = NewListing()
        Dim Buyer As PublicPersonsSaveItem = NewPerson("خريدار")
        Dim Expert As PublicKarshenasSaveItem = NewKarshenas()
        Dim Expert2 As PublicKarshenasSaveItem = NewKarshenas()
        ' A rate row whose name is the percent, 10, picked below as the expert's rate.
        Dim Rate As PublicNerkhKarshenasSaveItem = NewNerkhKarshenas(10)
        Dim List As FrmSabteForooshMelk = Open(New FrmSabteForooshMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        ' GetSetLst hands the list form's ListView to the add form, which is why the new deal can
        ' be found in the list below without a refresh.
        Dim Frm As New FrmAddEditSabteForooshMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(List),
                                                          .GetSetAmlakOperation = RequireClass.CssEnum.ShareCssEnum.AmlakOperation.Forush}
        Try
            Open(Frm)
            ' SetPicked sets both the Text and the Tag, standing in for the picker dialog that
            ' would normally fill the box and its object.
            SetPicked(Frm, "txtIdForosh", CStr(Listing.Id), Listing)
            SetPicked(Frm, "txtKharidar", Buyer.FN_LN, Buyer)
            SetPicked(Frm, "txtKarshenas", Expert.FN_LN, Expert)
            SetText(Frm, "TxtShomare", UniqueName("ق"))
            SetText(Frm, "TxtIdRahgiri", "R-" & Listing.Id)
            SetText(Frm, "UltraMskPriceKol", "5000000000")
            ' Fixed commission for seller and buyer; the expert by rate: 10% of both.
            Check(Frm, "CheckForoshandeSabet", True)
            SetText(Frm, "UltraMskSabetForooshande", "1000000")
            Check(Frm, "CheckKharidarSabet", True)
            SetText(Frm, "UltraMskSabetKharidar", "2000000")
            Check(Frm, "CheckKarshenasNerkh", True)
            SetPicked(Frm, "txtNerkhKarshenas", "10", Rate)
            ' Setting Text from code does not raise KeyUp, so the handlers are raised by hand
            ' after the rate is picked; only then do the derived totals below hold their values.
            Raise(Frm, "UltraMskSabetForooshande_KeyUp", KeyArgs())
            Raise(Frm, "UltraMskSabetKharidar_KeyUp", KeyArgs())
            ' Seller's 1,000,000 plus buyer's 2,000,000 must add up to 3,000,000 across the two
            ' total boxes.
            Assert.Equal(3000000D, CDec(Find(Frm, "UltraMskPriceKolForoshande").Text) + CDec(Find(Frm, "UltraMskPriceKolKharidar").Text))
            ' The expert's rate share is 10% of the 3,000,000 total commission, which is 300,000.
            Assert.Equal(300000D, CDec(Find(Frm, "UltraMskPriceNerkhKarshenas").Text))
            ' A second expert with a fixed share, in the first extra-expert panel.
            Dim Uc As UcKarshenasCalc = CType(Find(Frm, "UcKarshenasCalc2"), UcKarshenasCalc)
            Uc.AllowUC = True
            SetPicked(Uc, "txtKarshenas", Expert2.FN_LN, Expert2)
            Check(Uc, "CheckKarshenasSabet", True)
            SetText(Uc, "UltraMskSabetKarshenas", "50000")

            ' Accept is called through reflection, and any message boxes it opens are answered.
            Raise(Frm, "BtnAccept_Click")
            NoErrors()

            ' Each listing is new, so filtering by its Id finds only this deal.
            Dim Deal As DataTable = Table("SELECT Id, IdSanad, PriceNerkhSabetForoshande, PriceNerkhKarshenas FROM tblSabteMelk WHERE IdFacilityHome = @l", "@l", Listing.Id)
            Assert.Equal(1, Deal.Rows.Count)
            Dim IdSanad As Object = Deal.Rows(0)("IdSanad")
            ' The rows are sorted "Kol:debit:credit" strings. Commissions of 1,000,000 and
            ' 2,000,000 are debited on 101 and credited on 105. The expert shares of 300,000 and
            ' 50,000 are debited on 103 and credited on 102.
            Assert.Equal(New List(Of String) From {"101:1000000:0", "101:2000000:0", "102:0:300000", "102:0:50000", "103:300000:0", "103:50000:0", "105:0:1000000", "105:0:2000000"}, SanadRows(IdSanad))
            ' Each side totals 3,350,000 (1,000,000 + 2,000,000 + 300,000 + 50,000).
            Assert.True(Balanced(IdSanad))
            ' NewListing inserted the listing with IdSaleStatus 1; saving the sale must set it to
            ' 2.
            Assert.Equal(2, CInt(Scalar("SELECT IdSaleStatus FROM tblFacilityHome WHERE Id = @l", "@l", Listing.Id)))
            ' The list shows the new deal at once; found again after a refresh, then deleted with
            ' its voucher; the listing is for sale again.
            Dim Itm As ListViewItem = Nothing
            ' This first search runs before any refresh, so it can only succeed if the form added
            ' the row straight into the list it was given.
            For Each R As ListViewItem In Lv(List).Items
                If CDec(CType(R.Tag, PublicSabteMelkSaveItem).Id) = CDec(Deal.Rows(0)("Id")) Then Itm = R
            Next
            Assert.NotNull(Itm)
            Assert.True(List.RefreshData(ConnStr, ""))
            ' Itm is cleared so the second search can pass only on a row the reload produced.
            Itm = Nothing
            For Each R As ListViewItem In Lv(List).Items
                If CType(R.Tag, PublicSabteMelkSaveItem).Id = CDec(Deal.Rows(0)("Id")) Then Itm = R
            Next
            Assert.NotNull(Itm)
            ' The delete acts on the selected rows, so every other row is deselected first.
            SelectOnly(Lv(List), Itm)
            ' ToolStripMenuItem4 is the list's delete item.
            ClickMenu(List, "ToolStripMenuItem4")
            NoErrors()
            Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblSabteMelk WHERE IdFacilityHome = @l", "@l", Listing.Id)))
            ' The voucher's detail rows must go along with the deal.
            Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblSanadDetails WHERE IdSanad = @s", "@s", IdSanad)))
            ' Deleting the deal puts the listing's status back to 1, for sale.
            Assert.Equal(1, CInt(Scalar("SELECT IdSaleStatus FROM tblFacilityHome WHERE Id = @l", "@l", Listing.Id)))
        Finally
            ' Both forms are closed in Finally, so a failed assertion does not leave them open.
            Frm.Close()
            List.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PropertyExchangeIsSavedEditedWithItsVoucher()
        Dim List As FrmSabteChangeMelk = Open(New FrmSabteChangeMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Frm As New FrmAddEditSabteChangeMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(List)}
        Try
            Open(Frm)
            Dim Listing1 As PublicFacilityHomeStaticSaveItem = FillExchange(Frm)
            ' FillExchange stored the second listing in this box's Tag.
            Dim Listing2 As PublicFacilityHomeStaticSaveItem = Find(Frm, "txtIdForosh2").Tag
            SetText(Frm, "TxtIdRahgiri", "X-" & Listing1.Id)
            ' FillExchange's prices of 3,000,000,000 and 2,000,000,000 give this difference of
            ' 1,000,000,000.
            Assert.Equal(1000000000D, CDec(Find(Frm, "UltraMskPriceSub2").Text))
            Check(Frm, "CheckForoshandeSabet", True)
            SetText(Frm, "UltraMskSabetForooshande", "700000")
            Check(Frm, "CheckKharidarSabet", True)
            SetText(Frm, "UltraMskSabetKharidar", "800000")
            Check(Frm, "CheckKarshenasSabet", True)
            SetText(Frm, "UltraMskSabetKarshenas", "100000")
            Raise(Frm, "BtnAccept_Click")
            NoErrors()

            Dim Deal As DataTable = Table("SELECT * FROM tblSabteChangeMelk WHERE IdFacilityHome1 = @l", "@l", Listing1.Id)
            Assert.Equal(1, Deal.Rows.Count)
            Dim IdSanad As Object = Deal.Rows(0)("IdSanad")
            ' The same layout as a sale: the 700,000 and 800,000 commissions sit on 101/105, and
            ' the expert's fixed 100,000 sits on 103/102.
            Assert.Equal(New List(Of String) From {"101:700000:0", "101:800000:0", "102:0:100000", "103:100000:0", "105:0:700000", "105:0:800000"}, SanadRows(IdSanad))
            ' The voucher's texts name the first owner ("خريد از") as seller and the second as buyer, on the save and on the edit.
            Dim Parties As String = " خريدار " & Listing2.Persons.FN_LN & " فروشنده " & Listing1.Persons.FN_LN
            ' The check is kept as a lambda so it can be repeated after the edit; only the 103 and
            ' 105 rows are checked.
            Dim TextsNameTheParties As Action = Sub()
                                                    For Each R As DataRow In Table("SELECT Description FROM tblSanadDetails WHERE IdSanad = @s AND IdKol IN (103, 105)", "@s", IdSanad).Rows
                                                        Assert.Contains(Parties, CStr(R("Description")))
                                                    Next
                                                End Sub
            TextsNameTheParties()
            Assert.Equal(1000000000D, CDec(Deal.Rows(0)("PriceSub")))
            ' The list shows the new exchange at once.
            Dim Shown As Boolean = False
            For Each R As ListViewItem In Lv(List).Items
                If CDec(CType(R.Tag, PublicSabteChangeMelkSaveItem).Id) = CDec(Deal.Rows(0)("Id")) Then Shown = True
            Next
            Assert.True(Shown)

            ' Edit (FrmAddEditSabteChangeMelk in edit mode, its EditData): the seller's fixed commission changes.
            Assert.True(List.RefreshData(ConnStr, ""))
            Dim Itm As ListViewItem = Nothing
            For Each R As ListViewItem In Lv(List).Items
                If CDec(CType(R.Tag, PublicSabteChangeMelkSaveItem).Id) = CDec(Deal.Rows(0)("Id")) Then Itm = R
            Next
            Assert.NotNull(Itm)
            ' The edit form gets the list row's Tag as its data and the row itself, so it can
            ' update that row in place; it is given no list.
            Dim Edit As New FrmAddEditSabteChangeMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId,
                                                              .GetSetProperties = Itm.Tag, .GetSetItem = Itm, .GetSetFormMode = FrmAddEditSabteChangeMelk.FormMode.EditMode}
            Open(Edit)
            NoErrors()
            ' The edit form must load the stored deal: its first listing and the seller's 700,000.
            Assert.Equal(CStr(Listing1.Id), Find(Edit, "txtIdForosh1").Text)
            Assert.Equal("700000", Find(Edit, "UltraMskSabetForooshande").Text)
            SetText(Edit, "UltraMskSabetForooshande", "900000")
            Raise(Edit, "BtnAccept_Click")
            NoErrors()
            ' The voucher keeps the same IdSanad while its rows are rewritten: 700,000 becomes
            ' 900,000 on both 101 and 105, and the other rows are unchanged.
            Assert.Equal(New List(Of String) From {"101:800000:0", "101:900000:0", "102:0:100000", "103:100000:0", "105:0:800000", "105:0:900000"}, SanadRows(IdSanad))
            TextsNameTheParties()
            Assert.Equal(900000D, CDec(Scalar("SELECT PriceNerkhSabetForoshande FROM tblSabteChangeMelk WHERE Id = @i", "@i", Deal.Rows(0)("Id"))))
            ' The list row shows the edit (UpdateDirectItem) and keeps its voucher number.
            Assert.Equal("900000", Itm.SubItems(23).Text)
            Assert.Equal(CStr(IdSanad), Itm.SubItems(1).Text)
            Assert.Equal(900000D, CDec(CType(Itm.Tag, PublicSabteChangeMelkSaveItem).PriceNerkhSabetForoshande))
            Edit.Close()
        Finally
            Frm.Close()
            List.Close()
        End Try
    End Sub

    ' A payment condition edited in the exchange's list (its menu's edit, FrmEditSabteChangeMelkConditions)
    ' keeps its row number and is stored with the Gregorian date of the Shamsi date typed.
    <Fact>
    Public Sub ExchangeConditionEditedInItsListIsStored()
        ' The add form is opened without a list form, because only its conditions list is used.
        Dim Frm As FrmAddEditSabteChangeMelk = Open(New FrmAddEditSabteChangeMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Conditions As ListView = CType(Find(Frm, "LvDataConditions"), ListView)
        ' Clicks the condition list's menu item and fills in the dialog it opens.
        Dim Condition = Sub(MenuItem As String, DateText As String, Price As String)
                            ' Filled makes sure the dialog is filled only once, even if the
                            ' callback runs again before the dialog has closed.
                            Dim Filled As Boolean = False
                            Ticking(Sub() Conditions.ContextMenuStrip.Items(MenuItem).PerformClick(),
                                    Sub()
                                        If AnswerBox(DialogResult.OK) Then Exit Sub
                                        For Each F As Form In Application.OpenForms
                                            If Not Filled AndAlso F.Name.EndsWith("SabteChangeMelkConditions") AndAlso F.Visible AndAlso F.Modal Then
                                                Filled = True
                                                SetText(F, "txtDate", DateText)
                                                SetText(F, "UltraMskPrice", Price)
                                                ' BtnAccept_Click is non-public, so it is invoked
                                                ' through reflection, with the dialog as sender.
                                                F.GetType().GetMethod("BtnAccept_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(F, New Object() {F, EventArgs.Empty})
                                                Exit For
                                            End If
                                        Next
                                    End Sub)
                            ' The test fails here if the menu item never opened the dialog.
                            Assert.True(Filled)
                        End Sub
        Try
            Dim Listing1 As PublicFacilityHomeStaticSaveItem = FillExchange(Frm)
            Check(Frm, "CheckForoshandeSabet", True)
            SetText(Frm, "UltraMskSabetForooshande", "700000")
            ' The wizard's conditions step shows the list (a row is selected only in a shown list).
            Find(Frm, "UltraGroupBox4").Visible = True
            ' ToolStripMenuItem20 adds a condition, so two rows are added here, numbered 1 and 2.
            Condition("ToolStripMenuItem20", "1405/10/01", "150000000")
            Condition("ToolStripMenuItem20", "1405/11/15", "200000000")
            SelectOnly(Conditions, Conditions.Items(0))
            ' With row 1 selected, ToolStripMenuItem21 edits it to 1405/10/20 and 120,000,000.
            Condition("ToolStripMenuItem21", "1405/10/20", "120000000")
            ' The edited row keeps its number 1 and shows the new date and price.
            Assert.Equal({"1", "1405/10/20", "120000000"}, {Conditions.Items(0).Text, Conditions.Items(0).SubItems(1).Text, Conditions.Items(0).SubItems(2).Text})
            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            Dim Stored As New List(Of String)
            ' The rows are ordered by Id, so the edited first condition comes first.
            For Each R As DataRow In Table("SELECT C.DateStep, C.PriceStep FROM tblSabteChangeMelkConditions C JOIN tblSabteChangeMelk M ON M.Id = C.IdSabteChangeMelk WHERE M.IdFacilityHome1 = @l ORDER BY C.Id", "@l", Listing1.Id).Rows
                Stored.Add(CDate(R(0)).ToString("yyyy-MM-dd") & " " & CDec(R(1)).ToString("0"))
            Next
            ' 1405/10/20 is stored as 2027-01-10 and 1405/11/15 as 2027-02-04. The first entry,
            ' 150,000,000, must be gone because it was replaced, not added to.
            Assert.Equal(New List(Of String) From {"2027-01-10 120000000", "2027-02-04 200000000"}, Stored)
        Finally
            Frm.Close()
        End Try
    End Sub

End Class
