Imports Xunit
Imports InputData

' MenuItem023 (and 101) mortgage and rent listings, MenuItem025 mortgage and rent applicants.
Public Class RahnEjareTests
    ''' <summary>
    ''' Seed makes a person of this test's own, and Mine(B), the list's search string, is built from
    ''' it. UniqueName adds eight hex digits of a new Guid to the prefix, so RowWith finds only this
    ''' run's row by its description.
    ''' </summary>
    <Fact>
    Public Sub MortgageAndRentListing()
        Dim B As New Seed
        Dim Desc As String = UniqueName("رهن")
        Dim List As FrmRahn_Ejare = Open(New FrmRahn_Ejare With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        Run(List, "tblRahnEjareFacilityHome", Desc,
            New FrmNewRahn_Ejare With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                SetTag(F, "txtPersons", B.Person)
                SetTag(F, "txtStreet", B.Street)
                SetText(F, "txtAddress", "ونك")
                SetText(F, "txtArea", "90")
                SetText(F, "txtPriceRahn", "400000000")
                SetText(F, "txtPriceEjare", "15000000")
                SetText(F, "txtDescription", Desc)
                ' The seeded facility is ticked here. The checks after saving then expect one row
                ' in tblRahnEjareHome under this description, and the list shows the seeded
                ' detail.
                FacilityItem(F).Checked = True
            End Sub,
            Function()
                Assert.Equal(1, FacilityRows("tblRahnEjareFacilityHome", "tblRahnEjareHome", "IdRahnEjareFacilityHome", Desc))
                Assert.NotNull(RowWith(Lv(List), Seed.FacilityDetail))
                ' The search form is filtered by this seed's person.
                Return SearchByPerson(New FrmSearchRahn_Ejare, B)
            End Function,
            Function(Itm) New FrmEditRahn_Ejare With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm},
            "txtPriceRahn", "450000000", "PriceRahn", Nothing,
            Sub(Edit)
                ' The edit form must show the saved facility ticked. Unticking it is what lets the
                ' last check expect zero facility rows for the Id and no detail row in the list.
                Assert.True(FacilityItem(Edit).Checked)
                FacilityItem(Edit).Checked = False
            End Sub,
            Sub(Id)
                Assert.Equal(0, Count("tblRahnEjareHome", "IdRahnEjareFacilityHome", Id))
                Assert.Null(RowWith(Lv(List), Seed.FacilityDetail))
            End Sub)
    End Sub

    <Fact>
    Public Sub MortgageAndRentApplicant()
        Dim B As New Seed
        Dim Desc As String = UniqueName("rent-applicant")
        Dim List As FrmRahn_EjareOrder = Open(New FrmRahn_EjareOrder With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        Run(List, "tblRahnEjareForOrderFacilityHome", Desc,
            New FrmNewRahn_EjareOrder With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                ' N is the same form typed as FrmNewRahn_EjareOrder, so its ArrayOfMantaghe and
                ' ArrayOfMelkType lists can be reached.
                Dim N As FrmNewRahn_EjareOrder = F
                SetTag(F, "txtPersons", B.Person)
                Invoke(F, "Active")
                ' Each list object that gets an item is then set as the Tag of its text box.
                N.ArrayOfMantaghe.Add(B.Street)
                SetTag(F, "txtMantaghe", N.ArrayOfMantaghe)
                N.ArrayOfMelkType.Add(B.MelkType())
                SetTag(F, "txtMelkType", N.ArrayOfMelkType)
                ' The ranges are a deposit of 100,000,000 to 200,000,000 and a rent of 5,000,000
                ' to 9,000,000. The edit later raises the deposit maximum to 300,000,000.
                SetText(F, "UltraMskBedRooms", "2")
                SetText(F, "UltraMskInfrastructure", "100")
                SetText(F, "UltraMskPriceRahnMin", "100000000")
                SetText(F, "UltraMskPriceRahnMax", "200000000")
                SetText(F, "UltraMskPriceEjareMin", "5000000")
                SetText(F, "UltraMskPriceEjareMax", "9000000")
                SetText(F, "txtDesc", Desc)
            End Sub,
            Function() SearchByPerson(New FrmSearchRahn_EjareOrder, B),
            Function(Itm) New FrmEditRahn_EjareOrder With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List), .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm,
                                                           .GetSetMantaghe = New RequireClass.FindItem().FindMantagheForRahnEjareForOrder(ConnStr, Itm.Tag.Id),
                                                           .GetSetMelkType = New RequireClass.FindItem().FindMelkTypeForRahnEjareForOrder(ConnStr, Itm.Tag.Id)},
            "UltraMskPriceRahnMax", "300000000", "PriceRahnMax", Nothing,
            Sub(Edit)
                ' A save of the fixed fields that fails (an empty deposit) answers False, so Accept stops.
                Dim E As FrmEditRahn_EjareOrder = Edit
                ' EditDataStatic is called directly inside Answering, so the box it opens on the
                ' empty field is answered OK. The field is then set back to 300000000 so the real
                ' Accept saves.
                SetText(Edit, "UltraMskPriceRahnMax", "")
                Answering(Sub() Assert.False(E.EditDataStatic(E.GetSetProperties.Id)))
                SetText(Edit, "UltraMskPriceRahnMax", "300000000")
                ' The final check reads this date back from the second column (SubItems(1)) of the
                ' list row.
                SetText(Edit, "txtDate", "1405/09/20")
            End Sub,
            Sub(Id) Assert.Equal("1405/09/20", RowWith(Lv(List), Desc).SubItems(1).Text))
    End Sub
End Class
