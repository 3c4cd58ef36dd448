Imports Xunit
Imports InputData
Imports RequireClass.SaveItem

' The commission rules the deals rest on: each of seller, buyer and expert is paid a fixed amount,
' an amount by rate, or both; the seller's and buyer's rate is taken from the banded rate table
' over the contract price, the expert's rate is a percent of the seller's and buyer's commission
' together; extra experts (UcKarshenasCalc) follow the same rule and no expert may stand twice.
Public Class CommissionTests

    ''' <summary>A band as FrmNewNerkh stores it: its commission in PriceNerkh, the running total (after Before) in PriceTajamo.</summary>
    Private Shared Function Band(ByVal Az As Decimal, ByVal Ta As Decimal, ByVal Percent As Decimal, Optional ByVal Before As Decimal = 0) As PublicNerkhSaveItem
        Dim N As New PublicNerkhSaveItem
        N.Id = 1
        N.PriceAz = Az
        N.PriceTa = Ta
        N.Name = Percent
        N.PriceNerkh = (Ta - Az) * Percent / 100
        N.PriceTajamo = Before + N.PriceNerkh
        Return N
    End Function

    <Fact>
    Public Sub SellerAndBuyerByRateOrFixedAndExpertByRateOfBoth()
        Dim Frm As New FrmAddEditSabteForooshMelk With {.GetSetUserName = "admin", .GetSetNewSalId = SalId}
        Try
            Open(Frm)
            ' Seller by rate: 1% up to 1,000,000,000 and 0.5% above it; buyer by rate: 1% flat.
            Check(Frm, "CheckForoshandeNerkh", True)
            Check(Frm, "CheckKharidarNerkh", True)
            Dim F As Reflection.FieldInfo = GetType(FrmAddEditSabteForooshMelk).GetField("ArrayOfListViewForoshande", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            F.SetValue(Frm, New ArrayList From {Band(0, 1000000000, 1), Band(1000000000, 100000000000, 0.5D, 10000000)})
            Dim K As Reflection.FieldInfo = GetType(FrmAddEditSabteForooshMelk).GetField("ArrayOfListViewKharidar", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            K.SetValue(Frm, New ArrayList From {Band(0, 100000000000, 1)})
            ' The expert's rate: 10 percent.
            Check(Frm, "CheckKarshenasNerkh", True)
            SetPicked(Frm, "txtNerkhKarshenas", "10", New PublicNerkhKarshenasSaveItem With {.Id = 1, .Name = 10})
            SetText(Frm, "UltraMskPriceKol", "3000000000")
            Raise(Frm, "UltraMskPriceKol_KeyUp", KeyArgs())
            ' Seller: 1% of the first 1,000,000,000 (10,000,000) + 0.5% of the 2,000,000,000 above (10,000,000).
            Assert.Equal(20000000D, CDec(Find(Frm, "UltraMskPriceNerkhForoshande").Text))
            Assert.Equal(30000000D, CDec(Find(Frm, "UltraMskPriceNerkhKharidar").Text))
            Assert.Equal(20000000D, CDec(Find(Frm, "UltraMskPriceKolForoshande").Text))
            Assert.Equal(30000000D, CDec(Find(Frm, "UltraMskPriceKolKharidar").Text))
            Assert.Equal(5000000D, CDec(Find(Frm, "UltraMskPriceNerkhKarshenas").Text))

            ' A fixed amount adds to the rate for the seller, and the expert's share follows.
            Check(Frm, "CheckForoshandeSabet", True)
            SetText(Frm, "UltraMskSabetForooshande", "4000000")
            Raise(Frm, "UltraMskSabetForooshande_KeyUp", KeyArgs())
            Assert.Equal(24000000D, CDec(Find(Frm, "UltraMskPriceKolForoshande").Text))
            Assert.Equal(5400000D, CDec(Find(Frm, "UltraMskPriceNerkhKarshenas").Text))
            ' The expert's fixed amount adds to his rate share.
            Check(Frm, "CheckKarshenasSabet", True)
            SetText(Frm, "UltraMskSabetKarshenas", "600000")
            Raise(Frm, "UltraMskSabetKarshenas_KeyUp", KeyArgs())
            Assert.Equal(6000000D, CDec(Find(Frm, "UltraMskPriceKolKarshenas").Text))

            ' The buyer without rate: only his fixed amount is left (0 here), the expert's share drops.
            Check(Frm, "CheckKharidarNerkh", False)
            Assert.Equal(0D, CDec(Find(Frm, "UltraMskPriceKolKharidar").Text))
            Assert.Equal(2400000D, CDec(Find(Frm, "UltraMskPriceNerkhKarshenas").Text))
        Finally
            Frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExtraExpertIsPaidByRateOfBothCommissionsOrFixedAndMustBeUnique()
        Dim Group As New Panel
        Dim Seller As New TextBox With {.Text = "2000000"}
        Dim Buyer As New TextBox With {.Text = "3000000"}
        Dim Uc1 As New UcKarshenasCalc With {.TabIndex = 1}
        Dim Uc2 As New UcKarshenasCalc With {.TabIndex = 2}
        Group.Controls.Add(Uc2)
        Group.Controls.Add(Uc1)
        Dim Rs As RequireClass.ResultBack.PublicResultBackProfessional = UcKarshenasCalc.ExecAllUc(Group, "admin", SalId, Seller, Buyer, Nothing, ConnStr)
        Assert.True(Rs.Result)
        Dim Arr As ObjectModel.Collection(Of UcKarshenasCalc) = Rs.Obj
        Assert.Same(Uc1, Arr(0))
        Assert.Same(Uc2, Arr(1))

        ' No panel in use: no extra expert.
        Rs = UcKarshenasCalc.ReArrOfSVKarshenasCalc(Group, True)
        Assert.False(Rs.ResultError)
        Assert.Equal(0, CType(Rs.Obj, ObjectModel.Collection(Of PublicSVKarshenasCalc)).Count)

        ' A panel in use without its expert is refused.
        Uc1.AllowUC = True
        Rs = UcKarshenasCalc.ReArrOfSVKarshenasCalc(Group, True)
        Assert.True(Rs.ResultError)

        ' By rate: 10% of (2,000,000 + 3,000,000); fixed 250,000 on top.
        SetPicked(Uc1, "txtKarshenas", "كارشناس يك", New PublicKarshenasSaveItem With {.Id = 11, .FN_LN = "كارشناس يك"})
        SetPicked(Uc1, "txtNerkhKarshenas", "10", New PublicNerkhKarshenasSaveItem With {.Id = 5, .Name = 10})
        Check(Uc1, "CheckKarshenasNerkh", True)
        Assert.Equal(500000D, CDec(Find(Uc1, "UltraMskPriceNerkhKarshenas").Text))
        Check(Uc1, "CheckKarshenasSabet", True)
        Find(Uc1, "UltraMskSabetKarshenas").Text = "250000"
        CallMember(Uc1, "UltraMskSabetKarshenas_KeyUp", Uc1, New KeyEventArgs(Keys.D0))
        Assert.Equal(750000D, CDec(Find(Uc1, "UltraMskPriceKolKarshenas").Text))
        ' The commissions change: the rate share follows.
        Buyer.Text = "8000000"
        Assert.Equal(1000000D, CDec(Find(Uc1, "UltraMskPriceNerkhKarshenas").Text))

        ' Second panel: fixed only.
        Uc2.AllowUC = True
        SetPicked(Uc2, "txtKarshenas", "كارشناس دو", New PublicKarshenasSaveItem With {.Id = 12, .FN_LN = "كارشناس دو"})
        Check(Uc2, "CheckKarshenasSabet", True)
        Find(Uc2, "UltraMskSabetKarshenas").Text = "40000"
        Rs = UcKarshenasCalc.ReValidateArrOfSVKarshenasCalcMustBeUnique(Group, 10, False)
        Assert.True(Rs.Result)
        Dim Sv As ObjectModel.Collection(Of PublicSVKarshenasCalc) = Rs.Obj
        Assert.Equal(2, Sv.Count)
        Assert.Equal(11D, Sv(0).IdKarshenas)
        Assert.Equal(5D, Sv(0).IdNerkhKarshenas)
        Assert.Equal(1000000D, Sv(0).PriceNerkhKarshenas)
        Assert.Equal(250000D, Sv(0).PriceNerkhSabetKarshenas)
        Assert.Equal(0D, Sv(1).PriceNerkhKarshenas)
        Assert.Equal(40000D, Sv(1).PriceNerkhSabetKarshenas)

        ' The main expert (12) again in a panel: refused.
        Rs = UcKarshenasCalc.ReValidateArrOfSVKarshenasCalcMustBeUnique(Group, 12, False)
        Assert.False(Rs.Result)

        ' Saved experts are shown again in the panels (edit mode).
        Dim Saved As New ObjectModel.Collection(Of PublicSVKarshenasCalc)
        Saved.Add(New PublicSVKarshenasCalc With {.IdKarshenas = 21, .KarshenasName = "ذخيره", .PriceNerkhSabetKarshenas = 70000})
        Rs = UcKarshenasCalc.ExecAllUc(Group, "admin", SalId, Seller, Buyer, Saved, ConnStr)
        Assert.True(Uc1.AllowUC)
        Assert.False(Uc2.AllowUC)
        Assert.Equal(70000D, CDec(Find(Uc1, "UltraMskPriceKolKarshenas").Text))
    End Sub

End Class
