Imports Xunit
Imports InputData
Imports RequireClass.SaveItem

' The commission by rate is worked out from the band's own rate (tblNerkh.Name), not
' from its group's name; the exchange form takes a second exchange after a save; saving an edited
' deal ends its edit mark (UserEditor), so another user can edit it next. The amount by
' rate agrees with the rate table as FrmNewNerkh stores it, for each side from its own group.
Public Class DealFaultTests

    ''' <summary>
    ''' A rate group as FrmNewNerkh stores it (PriceNerkh the band's commission, width x rate / 100;
    ''' PriceTajamo the running total), under a name that is not a number: 1% up to 1,000,000, 2% up
    ''' to 5,000,000, 3% up to 10,000,000.
    ''' </summary>
    Private Shared Function ThreeBands() As Decimal
        Dim IdGroup As Decimal = Insert("INSERT INTO tblNerkhGroup (Name, ActiveDeActive) VALUES (@n, 1)", "@n", UniqueName("G"))
        Insert("INSERT INTO tblNerkh (IdNerkhGroup, PriceAz, PriceTa, Name, PriceNerkh, PriceTajamo) VALUES (@g, 0, 1000000, 1, 10000, 10000)", "@g", IdGroup)
        Insert("INSERT INTO tblNerkh (IdNerkhGroup, PriceAz, PriceTa, Name, PriceNerkh, PriceTajamo) VALUES (@g, 1000000, 5000000, 2, 80000, 90000)", "@g", IdGroup)
        Insert("INSERT INTO tblNerkh (IdNerkhGroup, PriceAz, PriceTa, Name, PriceNerkh, PriceTajamo) VALUES (@g, 5000000, 10000000, 3, 150000, 240000)", "@g", IdGroup)
        Return IdGroup
    End Function

    ''' <summary>Clicks a rate button of the deal form; the group is double-clicked in the tree of the rate list (FrmNerkh1) it opens.</summary>
    Private Shared Sub PickGroup(ByVal Frm As Form, ByVal Button As String, ByVal IdGroup As Decimal)
        Dim Picked As Boolean = False
        Ticking(Sub() CallMember(Frm, Button, Frm, EventArgs.Empty),
                Sub()
                    If AnswerBox(DialogResult.OK) Then Exit Sub
                    For Each F As Form In Application.OpenForms
                        If Not Picked AndAlso TypeOf F Is BasicData.FrmNerkh1 AndAlso F.Visible AndAlso F.Modal Then
                            Dim Tv As TreeView = CType(F.Controls.Find("TVNerkh", True)(0), TreeView)
                            For Each Node As TreeNode In Tv.Nodes(0).Nodes
                                If CDec(Node.Tag.Id) = IdGroup Then Tv.SelectedNode = Node
                            Next
                            Picked = True
                            F.GetType().GetMethod("TVNerkh_MouseDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(F, New Object() {Tv, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
                            Exit For
                        End If
                    Next
                End Sub)
        Assert.True(Picked)
    End Sub

    ' Each band the price wholly passes adds its own commission (PriceNerkh), and the
    ' buyer's rate button loads the buyer's bands, which the price box works out again.
    <Fact>
    Public Sub SellerAndBuyerCommissionByRateComeFromTheirOwnGroupsBands()
        Dim SellerGroup As Decimal = ThreeBands()
        Dim BuyerGroup As Decimal = Insert("INSERT INTO tblNerkhGroup (Name, ActiveDeActive) VALUES (@n, 1)", "@n", UniqueName("G"))
        Insert("INSERT INTO tblNerkh (IdNerkhGroup, PriceAz, PriceTa, Name, PriceNerkh, PriceTajamo) VALUES (@g, 0, 10000000, 1, 100000, 100000)", "@g", BuyerGroup)
        Dim Listing As PublicFacilityHomeStaticSaveItem = NewListing()
        Dim Buyer As PublicPersonsSaveItem = NewPerson("خريدار")
        Dim Expert As PublicKarshenasSaveItem = NewKarshenas()
        Dim Frm As New FrmAddEditSabteForooshMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId,
                                                          .GetSetAmlakOperation = RequireClass.CssEnum.ShareCssEnum.AmlakOperation.Forush}
        Try
            Open(Frm)
            SetPicked(Frm, "txtIdForosh", CStr(Listing.Id), Listing)
            SetPicked(Frm, "txtKharidar", Buyer.FN_LN, Buyer)
            SetPicked(Frm, "txtKarshenas", Expert.FN_LN, Expert)
            SetText(Frm, "TxtShomare", UniqueName("ق"))
            SetText(Frm, "UltraMskPriceKol", "7000000")
            Check(Frm, "CheckForoshandeNerkh", True)
            Check(Frm, "CheckKharidarNerkh", True)
            PickGroup(Frm, "BtnNerkhForoshande_Click", SellerGroup)
            PickGroup(Frm, "BtnNerkhKharidar_Click", BuyerGroup)
            ' Seller: 10,000 + 80,000 for the bands passed, 2,000,000 x 3 / 100 in the band holding the price.
            Assert.Equal(150000D, CDec(Find(Frm, "UltraMskPriceNerkhForoshande").Text))
            Assert.Equal(70000D, CDec(Find(Frm, "UltraMskPriceNerkhKharidar").Text))
            ' The price retyped: each side from its own group again (seller 10,000 + 2,000,000 x 2 / 100).
            SetText(Frm, "UltraMskPriceKol", "3000000")
            Raise(Frm, "UltraMskPriceKol_KeyUp", KeyArgs())
            Assert.Equal(50000D, CDec(Find(Frm, "UltraMskPriceNerkhForoshande").Text))
            Assert.Equal(30000D, CDec(Find(Frm, "UltraMskPriceNerkhKharidar").Text))
            ' The rate box takes the band that holds the price, and the deal keeps its Id.
            Assert.Equal(2D, CDec(Find(Frm, "txtNerkhForoshande").Text))

            Raise(Frm, "BtnAccept_Click")
            NoErrors()
            Dim Deal As DataTable = Table("SELECT IdSanad, PriceNerkhForoshande, PriceNerkhKharidar, IdNerkhForoshande FROM tblSabteMelk WHERE IdFacilityHome = @l", "@l", Listing.Id)
            Assert.Equal(1, Deal.Rows.Count)
            Assert.Equal(CDec(Scalar("SELECT Id FROM tblNerkh WHERE IdNerkhGroup = @g AND PriceAz = 1000000", "@g", SellerGroup)), CDec(Deal.Rows(0)("IdNerkhForoshande")))
            Assert.Equal(50000D, CDec(Deal.Rows(0)("PriceNerkhForoshande")))
            Assert.Equal(30000D, CDec(Deal.Rows(0)("PriceNerkhKharidar")))
            Assert.Equal(New List(Of String) From {"101:30000:0", "101:50000:0", "105:0:30000", "105:0:50000"}, SanadRows(Deal.Rows(0)("IdSanad")))
        Finally
            Frm.Close()
        End Try
    End Sub

    ' A price that no band holds unticks each side's rate, leaving 0 and the form's message.
    <Fact>
    Public Sub APriceAboveTheRateTableUnticksTheRate()
        Dim IdGroup As Decimal = ThreeBands()
        Dim Frm As FrmAddEditSabteForooshMelk = Open(New FrmAddEditSabteForooshMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId,
                                                                                          .GetSetAmlakOperation = RequireClass.CssEnum.ShareCssEnum.AmlakOperation.Forush})
        Try
            SetText(Frm, "UltraMskPriceKol", "7000000")
            Check(Frm, "CheckForoshandeNerkh", True)
            Check(Frm, "CheckKharidarNerkh", True)
            PickGroup(Frm, "BtnNerkhForoshande_Click", IdGroup)
            PickGroup(Frm, "BtnNerkhKharidar_Click", IdGroup)
            SetText(Frm, "UltraMskPriceKol", "20000000")
            Raise(Frm, "UltraMskPriceKol_KeyUp", KeyArgs())
            Assert.Contains(Messages, Function(M) M.EndsWith("نرخي براي  كميسيون خريدار و فروشنده تعريف نشده است."))
            For Each Side In {"Foroshande", "Kharidar"}
                Assert.False(CType(Find(Frm, "Check" & Side & "Nerkh"), CheckBox).Checked, Side)
                Assert.Equal(0D, CDec(Find(Frm, "UltraMskPriceNerkh" & Side).Text))
                Assert.Equal("", Find(Frm, "txtNerkh" & Side).Text)
            Next
        Finally
            Frm.Close()
        End Try
    End Sub

    ' The goodwill sale's price box takes a band's rate as a percent, as its rate buttons do.
    <Fact>
    Public Sub GoodwillSaleCommissionByRateFollowsTheRetypedPrice()
        Dim IdGroup As Decimal = ThreeBands()
        Dim Frm As FrmAddEditSabteForooshSarGhofli = Open(New FrmAddEditSabteForooshSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Try
            SetText(Frm, "UltraMskPriceKol", "7000000")
            Check(Frm, "CheckForoshandeNerkh", True)
            Check(Frm, "CheckKharidarNerkh", True)
            PickGroup(Frm, "BtnNerkhForoshande_Click", IdGroup)
            PickGroup(Frm, "BtnNerkhKharidar_Click", IdGroup)
            Assert.Equal(150000D, CDec(Find(Frm, "UltraMskPriceNerkhForoshande").Text))
            Assert.Equal(150000D, CDec(Find(Frm, "UltraMskPriceNerkhKharidar").Text))
            SetText(Frm, "UltraMskPriceKol", "3000000")
            Raise(Frm, "UltraMskPriceKol_KeyUp", KeyArgs())
            Assert.Equal(50000D, CDec(Find(Frm, "UltraMskPriceNerkhForoshande").Text))
            Assert.Equal(50000D, CDec(Find(Frm, "UltraMskPriceNerkhKharidar").Text))
        Finally
            Frm.Close()
        End Try
    End Sub

    ' A rate button of the other deals takes the band that holds the price, not the
    ' table's last band, and an expert rate chosen before works its share out from the new total.
    <Theory>
    <InlineData("FrmAddEditSabteForooshVam")>
    <InlineData("FrmAddEditSabteForooshPhone")>
    <InlineData("FrmAddEditSabteForooshSarGhofli")>
    <InlineData("FrmAddEditSabtePishForoosh")>
    Public Sub ARateButtonTakesThePricesBandAndTheExpertShareFollows(ByVal Name As String)
        Dim IdGroup As Decimal = ThreeBands()
        Dim Frm As Form = CType(Activator.CreateInstance(GetType(UcKarshenasCalc).Assembly.GetType("InputData." & Name)), Form)
        CallByName(Frm, "GetSetUserName", CallType.Let, "admin")
        CallByName(Frm, "GetSetNewSalId", CallType.Let, SalId)
        Try
            Open(Frm)
            Check(Frm, "CheckKarshenasNerkh", True)
            SetPicked(Frm, "txtNerkhKarshenas", "10", New PublicNerkhKarshenasSaveItem With {.Id = 1, .Name = 10})
            SetText(Frm, "UltraMskPriceKol", "3000000")
            Check(Frm, "CheckForoshandeNerkh", True)
            PickGroup(Frm, "BtnNerkhForoshande_Click", IdGroup)
            ' 10,000 for the band passed, 2,000,000 x 2 / 100 in the band holding the price; the expert 10% of it.
            Assert.Equal(2D, CDec(Find(Frm, "txtNerkhForoshande").Text))
            Assert.Equal(50000D, CDec(Find(Frm, "UltraMskPriceKolForoshande").Text))
            Assert.Equal(5000D, CDec(Find(Frm, "UltraMskPriceNerkhKarshenas").Text))
        Finally
            Frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExchangeFormTakesASecondExchangeAfterASave()
        Dim Rate As PublicNerkhKarshenasSaveItem = NewNerkhKarshenas(10)
        Dim List As FrmSabteChangeMelk = Open(New FrmSabteChangeMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Frm As New FrmAddEditSabteChangeMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetLst = Lv(List)}
        Try
            Open(Frm)
            ' Seller fixed, expert by rate (10% of the commissions), twice on the same form.
            For Each Fixed As Decimal In {700000D, 900000D}
                Dim Listing1 As PublicFacilityHomeStaticSaveItem = FillExchange(Frm)
                Check(Frm, "CheckKarshenasNerkh", True)
                SetPicked(Frm, "txtNerkhKarshenas", "10", Rate)
                Check(Frm, "CheckForoshandeSabet", True)
                SetText(Frm, "UltraMskSabetForooshande", CStr(Fixed))
                Raise(Frm, "UltraMskSabetForooshande_KeyUp", KeyArgs())
                Raise(Frm, "BtnAccept_Click")
                NoErrors()
                Dim IdSanad As Object = Scalar("SELECT IdSanad FROM tblSabteChangeMelk WHERE IdFacilityHome1 = @l", "@l", Listing1.Id)
                Dim Share As String = (Fixed / 10).ToString("0")
                Assert.Equal(New List(Of String) From {"101:" & Fixed & ":0", "102:0:" & Share, "103:" & Share & ":0", "105:0:" & Fixed}, SanadRows(IdSanad))
            Next
        Finally
            Frm.Close()
            List.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DealEditedByOneUserCanThenBeEditedByAnother()
        Dim Deal As DataRow = OtherDealTests.SaveDeal(New FrmAddEditSabteForooshRahnEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId},
                                                      "tblRahnEjareFacilityHome", New PublicRahnEjareFacilityHomeStaticSaveItem, "tblSabteRahnEjare", "IdRahnEjareFacilityHome")
        ' admin edits the deal and saves it.
        Dim List As FrmSabteForooshRahnEjare = Open(New FrmSabteForooshRahnEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Itm As ListViewItem = Nothing
        For Each R As ListViewItem In Lv(List).Items
            If CDec(R.Tag.Id) = CDec(Deal("Id")) Then Itm = R
        Next
        Assert.NotNull(Itm)
        Dim Edit As New FrmAddEditSabteForooshRahnEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId, .GetSetProperties = Itm.Tag,
                                                                .GetSetItem = Itm, .GetSetFormMode = FrmAddEditSabteForooshRahnEjare.FormMode.EditMode}
        Try
            Open(Edit)
            Assert.Equal("admin", CStr(Scalar("SELECT UserEditor FROM tblSabteRahnEjare WHERE Id = @i", "@i", Deal("Id"))))
            Raise(Edit, "BtnAccept_Click")
            NoErrors()
            List.Close()
            ' Another user opens it for edit from the list: the edit form opens, no "being edited" refusal.
            List = Open(New FrmSabteForooshRahnEjare With {.GetSetUserName = "user2", .GetSetNewSalId = SalId})
            For Each R As ListViewItem In Lv(List).Items
                If CDec(R.Tag.Id) = CDec(Deal("Id")) Then SelectOnly(Lv(List), R)
            Next
            Dim Opened As Boolean = False
            Ticking(Sub() Lv(List).ContextMenuStrip.Items("ToolStripMenuItem3").PerformClick(),
                    Sub()
                        If AnswerBox(DialogResult.OK) Then Exit Sub
                        For Each F As Form In Application.OpenForms
                            If TypeOf F Is FrmAddEditSabteForooshRahnEjare AndAlso F.Visible AndAlso F.Modal Then
                                Opened = True
                                F.Close()
                                Exit For
                            End If
                        Next
                    End Sub)
            Assert.Empty(Messages)
            Assert.True(Opened)
        Finally
            Edit.Close()
            List.Close()
        End Try
    End Sub

    ' An emptied amount box gets its form's own message, where the checks used to convert
    ' the empty text as well and end in an exception.
    <Fact>
    Public Sub AnEmptyAmountGetsTheFormsMessage()
        Dim Commission As FrmNewDaryaftKomisiyoun = Open(New FrmNewDaryaftKomisiyoun With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Exchange As FrmAddEditSabteChangeMelk = Open(New FrmAddEditSabteChangeMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Dim Condition As FrmEditSabteChangeMelkConditions = Open(New FrmEditSabteChangeMelkConditions With {.GetSetProperties = New PublicSabteChangeMelkConditionsSaveItem})
        Dim Rent As FrmAddEditSabteForooshRahnEjare = Open(New FrmAddEditSabteForooshRahnEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Try
            SetText(Commission, "txtDate", "1405/01/10")
            SetPicked(Exchange, "txtIdForosh1", "1", NewListing())
            SetPicked(Exchange, "txtIdForosh2", "2", NewListing())
            SetText(Condition, "txtDate", "1405/01/10")
            SetText(Rent, "txtDate", "1405/01/10")
            SetText(Rent, "TxtShomare", UniqueName("ق"))
            For Each Refused In {Tuple.Create(CType(Commission, Form), "UltraMskPriceKol", "DataValidationUltraGroupBox4", "لطفا مبلغ دريافتي را به طور صحيح انتخاب كنيد."),
                                 Tuple.Create(CType(Exchange, Form), "UltraMskPriceKol1", "DataValidationUltraGroupBox1_2", "لطفا مبلغ فروش را به طور صحيح انتخاب كنيد."),
                                 Tuple.Create(CType(Condition, Form), "UltraMskPrice", "DataValidation", "لطفا  مبلغ را به طور صحيح انتخاب كنيد."),
                                 Tuple.Create(CType(Rent, Form), "UltraMskPriceKol", "DataValidationUltraGroupBox3", "لطفا مبلغ رهن را به طور صحيح انتخاب كنيد.")}
                SetText(Refused.Item1, Refused.Item2, "")
                Assert.False(CBool(CallMember(Refused.Item1, Refused.Item3)), Refused.Item3)
                Assert.Contains(Messages, Function(M) M.EndsWith(Refused.Item4))
            Next
        Finally
            For Each F As Form In {Commission, Exchange, Condition, Rent}
                F.Close()
            Next
        End Try
    End Sub

    ' The tenant's mortgage rate picked after the rent commission takes the band that
    ' holds the price, and the tenant's total keeps the rent commission.
    <Fact>
    Public Sub TenantRatePickedAfterTheRentKeepsTheRentInTheTotal()
        Dim IdGroup As Decimal = ThreeBands()
        Dim Rent As FrmAddEditSabteForooshRahnEjare = Open(New FrmAddEditSabteForooshRahnEjare With {.GetSetUserName = "admin", .GetSetNewSalId = SalId})
        Try
            SetText(Rent, "UltraMskPriceKol", "3000000")
            SetText(Rent, "UltraMskPriceNerkhKharidarEjare", "40000")
            Check(Rent, "CheckKharidarNerkh", True)
            PickGroup(Rent, "BtnNerkhKharidar_Click", IdGroup)
            ' 10,000 for the band passed, 2,000,000 x 2 / 100 in the band holding the price.
            Assert.Equal(50000D, CDec(Find(Rent, "UltraMskPriceNerkhKharidar").Text))
            Assert.Equal(90000D, CDec(Find(Rent, "UltraMskPriceKolKharidar").Text))
            Assert.Equal(2D, CDec(Find(Rent, "txtNerkhKharidar").Text))
        Finally
            Rent.Close()
        End Try
    End Sub

End Class
