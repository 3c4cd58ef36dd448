Imports Xunit
Imports InputData

' MenuItem0241 to 0244: buyers of property, loans, phone lines and goodwill.
Public Class KharidTests
    <Fact>
    Public Sub PropertyBuyer()
        ' A fresh seed gives this buyer its own person, street and property type.
        Dim B As New Seed
        Dim Desc As String = UniqueName("buyer")
        Dim List As FrmKharid = Open(New FrmKharid With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        ' The edit form gets the buyer's regions and property types through GetSetMantaghe and
        ' GetSetMelkType, read by RequireClass.FindItem for the row's Id; the edit raises the
        ' maximum price from 3000000000, set by FillPropertyBuyer, to 4000000000, read back from
        ' PriceMax.
        Run(List, "tblKharidFacilityHome", Desc,
            New FrmNewKharid With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                FillPropertyBuyer(F, B)
                ' Buyer entry forms use txtDesc for the description; Run still counts the row
                ' through the table's Description column.
                SetText(F, "txtDesc", Desc)
            End Sub,
            Function() SearchByPerson(New FrmSearchKharid, B),
            Function(Itm) New FrmEditKharid With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List), .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm,
                                                  .GetSetMantaghe = New RequireClass.FindItem().FindMantagheForKharid(ConnStr, Itm.Tag.Id),
                                                  .GetSetMelkType = New RequireClass.FindItem().FindMelkTypeForKharid(ConnStr, Itm.Tag.Id)},
            "UltraMskPriceMax", "4000000000", "PriceMax")
    End Sub

    <Fact>
    Public Sub LoanBuyer()
        Dim B As New Seed
        Dim Desc As String = UniqueName("loan-buyer")
        Dim List As FrmKharidhVam = Open(New FrmKharidhVam With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        ' The entry form fills UltraMskPriceVamMax, but the edit form's box is txtPriceVamMax; the
        ' edit raises 200000000 to 250000000, checked in PriceVamMax.
        Run(List, "tblKharidVam", Desc,
            New FrmNewKharidVam With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                FillLoanBuyer(F, B)
                SetText(F, "txtDesc", Desc)
            End Sub,
            Function() QuickSearch(List, "شرح", Desc),
            Function(Itm) New FrmEditKharidVam With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm},
            "txtPriceVamMax", "250000000", "PriceVamMax")
    End Sub

    <Fact>
    Public Sub PhoneLineBuyer()
        Dim B As New Seed
        Dim Desc As String = UniqueName("خريدار تلفن")
        Dim List As FrmKharidPhone = Open(New FrmKharidPhone With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        Run(List, "tblKharidPhone", Desc,
            New FrmNewKharidPhone With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                SetTag(F, "txtPersons", B.Person)
                ' The phone buyer's regions go into the Tag as a list, here holding one street, so
                ' the save should write one region row.
                SetTag(F, "txtMantaghe", New ArrayList From {B.Street})
                SetText(F, "txtPriceMax", "20000000")
                SetText(F, "txtDescription", Desc)
            End Sub,
            Function()
                ' The Id is found by the unique description here, because Run hands the row's Id
                ' only to its later steps.
                Dim Id As Object = Scalar("SELECT Id FROM tblKharidPhone WHERE Description = @d", "@d", Desc)
                ' Exactly one tblMantagheForKharidPhone row for this Id means the one region was
                ' stored once.
                Assert.Equal(1, Count("tblMantagheForKharidPhone", "IdKharidPhone", Id))
                Return QuickSearch(List, "شرح", Desc)
            End Function,
            Function(Itm) New FrmEditKharidPhone With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm,
                                                       .GetSetMantaghe = New RequireClass.FindItem().FindMantagheForKharidPhone(ConnStr, Itm.Tag.Id)},
            "txtPriceMax", "25000000", "PriceMax")
    End Sub

    <Fact>
    Public Sub GoodwillBuyer()
        Dim B As New Seed
        Dim Desc As String = UniqueName("goodwill-buyer")
        Dim List As FrmKharidSarGhofli = Open(New FrmKharidSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        ' The goodwill buyer's edit form gets only its regions, and the maximum price goes from
        ' 900000000 to 950000000.
        Run(List, "tblKharidSarGhofli", Desc,
            New FrmNewKharidSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                FillGoodwillBuyer(F, B)
                SetText(F, "txtDesc", Desc)
            End Sub,
            Function() QuickSearch(List, "شرح", Desc),
            Function(Itm) New FrmEditKharidSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List), .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm,
                                                           .GetSetMantaghe = New RequireClass.FindItem().FindMantagheForKharidSarGhofli(ConnStr, Itm.Tag.Id)},
            "UltraMskPriceMax", "950000000", "PriceMax")
    End Sub

    ''' <summary>Fills FrmNewKharid for the seed's person (its own fields, no description).</summary>
    Friend Shared Sub FillPropertyBuyer(ByVal F As Form, ByVal B As Seed)
        ' The cast gives access to the form's own ArrayOfMantaghe and ArrayOfMelkType;
        ' ListColumnTests reuses this fill to save a buyer without a description.
        Dim N As FrmNewKharid = F
        SetTag(F, "txtPersons", B.Person)
        ' Active runs only after the person's Tag is set, in the same order the form's person
        ' picker follows.
        Invoke(F, "Active")
        N.ArrayOfMantaghe.Add(B.Street)
        ' The form's own list becomes the box's Tag, so the array and the Tag are one object, as
        ' they are after picking.
        SetTag(F, "txtMantaghe", N.ArrayOfMantaghe)
        N.ArrayOfMelkType.Add(B.MelkType())
        SetTag(F, "txtMelkType", N.ArrayOfMelkType)
        ' Each minimum stays below its maximum: 80 to 150 for infrastructure, and 1000000000 to
        ' 3000000000 for price.
        SetText(F, "UltraMskBedRooms", "2")
        SetText(F, "UltraMskInfrastructureMin", "80")
        SetText(F, "UltraMskInfrastructureMax", "150")
        SetText(F, "UltraMskPriceMin", "1000000000")
        SetText(F, "UltraMskPriceMax", "3000000000")
    End Sub

    ''' <summary>Fills FrmNewKharidVam for the seed's person (its own fields, no description).</summary>
    Friend Shared Sub FillLoanBuyer(ByVal F As Form, ByVal B As Seed)
        SetTag(F, "txtPersons", B.Person)
        ' Active follows the person's Tag here as well, before the price and loan ranges are
        ' typed.
        Invoke(F, "Active")
        SetText(F, "UltraMskPriceMin", "10000000")
        SetText(F, "UltraMskPriceMax", "20000000")
        ' The loan range 100000000 to 200000000 sits apart from the price range above; the loan
        ' test edits only the loan maximum.
        SetText(F, "UltraMskPriceVamMin", "100000000")
        SetText(F, "UltraMskPriceVamMax", "200000000")
    End Sub

    ''' <summary>Fills FrmNewKharidSarGhofli for the seed's person (its own fields, no description).</summary>
    Friend Shared Sub FillGoodwillBuyer(ByVal F As Form, ByVal B As Seed)
        Dim N As FrmNewKharidSarGhofli = F
        SetTag(F, "txtPersons", B.Person)
        ' The person is picked first, then Active runs, as in the property buyer fill.
        Invoke(F, "Active")
        N.ArrayOfMantaghe.Add(B.Street)
        ' Regions are set as the form's own list, with no property types for goodwill.
        SetTag(F, "txtMantaghe", N.ArrayOfMantaghe)
        SetText(F, "UltraMskAreaMin", "20")
        SetText(F, "UltraMskAreaMax", "60")
        SetText(F, "UltraMskPriceMin", "500000000")
        ' The maximum of 900000000 is the value the goodwill test raises to 950000000.
        SetText(F, "UltraMskPriceMax", "900000000")
    End Sub
End Class
