Imports Xunit
Imports InputData

' MenuItem0211 to 0214 and 022: property, loans, phone lines and goodwill for sale, and pre-sale.
Public Class ForoshTests
    <Fact>
    Public Sub PropertyForSale()
        ' Each test makes its own Seed, whose person and street take the place of what the entry
        ' form's pickers would set, and whose person also limits the list through Mine.
        Dim B As New Seed
        ' The description is unique, so Run finds exactly one row by it in the shared table and in
        ' the list.
        Dim Desc As String = UniqueName("فروش")
        Dim List As FrmForosh = Open(New FrmForosh With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        ' GetSetLst gives the entry form this list's ListView, which is where Run expects the
        ' saved row to appear; the later arguments add a facility check, a custom refresh and an
        ' untick during the edit.
        Run(List, "tblFacilityHome", Desc,
            New FrmNewForosh With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                SetTag(F, "txtPersons", B.Person)
                SetTag(F, "txtStreet", B.Street)
                SetText(F, "txtAddress", "خيابان بهار پلاك 1")
                SetText(F, "txtArea", "120")
                SetText(F, "txtPrice", "5000000000")
                SetText(F, "txtDescription", Desc)
                ' Ticking the test facility makes the save write one link row, which the search
                ' step then counts.
                FacilityItem(F).Checked = True
            End Sub,
            Function()
                ' FacilityRows finds the listing's Id by its unique description and counts its
                ' tblForoshHome rows; 1 means the single ticked facility was stored once.
                Assert.Equal(1, FacilityRows("tblFacilityHome", "tblForoshHome", "IdFacilityHome", Desc))
                Assert.NotNull(RowWith(Lv(List), Seed.FacilityDetail))
                ' The search form gets the person and also the facility tick; the filter must name
                ' IdFacility, so the tick reached the filter and did not stay on the form.
                Dim Filter As String = SearchByPerson(New FrmSearchForosh, B, True)
                Assert.Contains("IdFacility", Filter)
                Return Filter
            End Function,
            Function(Itm) New FrmEditForosh With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm},
            "txtPrice", "6000000000", "Price",
            Sub(Filter)
                ' FrmForosh's RefreshData takes the connection string first, so Run's default
                ' two-argument call would not fit it; the filter is stored on the list first, as
                ' the default path does.
                List.GetSetStrSearch = Filter
                Assert.True(List.RefreshData(ConnStr, Filter, List.GetSetStrSearch2))
            End Sub,
            Sub(Edit)
                ' The edit form must load the stored tick, and clearing it before the save lets
                ' AfterEdit check that the link row is gone.
                Assert.True(FacilityItem(Edit).Checked)
                FacilityItem(Edit).Checked = False
            End Sub,
            Sub(Id)
                ' After the edit's save, no tblForoshHome row points at the listing's Id, and the
                ' list row no longer shows the facility detail.
                Assert.Equal(0, Count("tblForoshHome", "IdFacilityHome", Id))
                Assert.Null(RowWith(Lv(List), Seed.FacilityDetail))
            End Sub)
    End Sub

    <Fact>
    Public Sub LoanForSale()
        Dim B As New Seed
        Dim Desc As String = UniqueName("وام")
        Dim List As FrmForoshVam = Open(New FrmForoshVam With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        ' With no refresh override, Run calls the list's two-argument RefreshData; the edit raises
        ' the loan from 300000000 to 350000000, which Run reads back from PriceVam as a decimal.
        Run(List, "tblVam", Desc,
            New FrmNewForoshVam With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                SetTag(F, "txtPersons", B.Person)
                SetText(F, "txtPriceVam", "300000000")
                SetText(F, "txtKolMahGhest", "60")
                SetText(F, "txtDescription", Desc)
            End Sub,
            Function() QuickSearch(List, "شرح", Desc),
            Function(Itm) New FrmEditForoshVam With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm},
            "txtPriceVam", "350000000", "PriceVam")
    End Sub

    <Fact>
    Public Sub PhoneLineForSale()
        Dim B As New Seed
        Dim Desc As String = UniqueName("تلفن")
        Dim List As FrmForoshPhone = Open(New FrmForoshPhone With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        ' The edit raises txtPriceMax from 20000000 to 25000000; Run's Shows strips commas from
        ' each cell, so a cell showing 25,000,000 still matches.
        Run(List, "tblPhone", Desc,
            New FrmNewForoshPhone With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                SetTag(F, "txtPersons", B.Person)
                SetTag(F, "txtStreet", B.Street)
                SetText(F, "txtTelNumber", "22223333")
                SetText(F, "txtPriceMax", "20000000")
                SetText(F, "txtDescription", Desc)
            End Sub,
            Function() QuickSearch(List, "شرح", Desc),
            Function(Itm) New FrmEditForoshPhone With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm},
            "txtPriceMax", "25000000", "PriceMax")
    End Sub

    <Fact>
    Public Sub GoodwillForSale()
        Dim B As New Seed
        Dim Desc As String = UniqueName("سرقفلي")
        Dim List As FrmForoshSarGhofli = Open(New FrmForoshSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        ' The quick search picks the column captioned with the description heading and types Desc,
        ' and every remaining row must show that text.
        Run(List, "tblSarGhofli", Desc,
            New FrmNewForoshSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                SetTag(F, "txtPersons", B.Person)
                SetTag(F, "txtStreet", B.Street)
                SetText(F, "txtAddress", "بازار")
                SetText(F, "txtArea", "40")
                SetText(F, "txtPriceMax", "900000000")
                SetText(F, "txtDescription", Desc)
            End Sub,
            Function() QuickSearch(List, "شرح", Desc),
            Function(Itm) New FrmEditForoshSarGhofli With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm},
            "txtPriceMax", "950000000", "PriceMax")
    End Sub

    <Fact>
    Public Sub PreSale()
        Dim B As New Seed
        Dim Desc As String = UniqueName("پيش فروش")
        Dim List As FrmPishForoosh = Open(New FrmPishForoosh With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        ' Nothing keeps Run's default refresh for this list, while the edit and after-edit steps
        ' that follow it are still passed by position.
        Run(List, "tblPishForoosh", Desc,
            New FrmNewPishForoosh With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)},
            Sub(F)
                SetTag(F, "txtPersons", B.Person)
                SetTag(F, "txtStreet", B.Street)
                SetText(F, "txtAddress", "شهرك غرب")
                SetText(F, "txtArea", "200")
                SetText(F, "txtPrice", "7000000000")
                SetText(F, "txtDescription", Desc)
                FacilityItem(F).Checked = True
            End Sub,
            Function()
                ' Pre-sale listings keep their facility links in tblPishForooshFacility, keyed by
                ' IdPishForoosh.
                Assert.Equal(1, FacilityRows("tblPishForoosh", "tblPishForooshFacility", "IdPishForoosh", Desc))
                Assert.NotNull(RowWith(Lv(List), Seed.FacilityDetail))
                ' This search goes by person only, and Run then requires the filter to leave
                ' exactly one row in the list.
                Return SearchByPerson(New FrmSearchPishForosh, B)
            End Function,
            Function(Itm) New FrmEditPishForoosh With {.GetSetUserName = "admin", .GetSetRadif = Itm.Text, .GetSetProperties = Itm.Tag, .GetSetItem = Itm},
            "txtPrice", "7500000000", "Price", Nothing,
            Sub(Edit)
                Assert.True(FacilityItem(Edit).Checked)
                FacilityItem(Edit).Checked = False
            End Sub,
            Sub(Id)
                ' Unticking in the edit form must remove the listing's link row from
                ' tblPishForooshFacility.
                Assert.Equal(0, Count("tblPishForooshFacility", "IdPishForoosh", Id))
                Assert.Null(RowWith(Lv(List), Seed.FacilityDetail))
            End Sub)
    End Sub

    ''' <summary>Copying a listing loaded from the database keeps its sale date (it is a Gregorian date already).</summary>
    <Fact>
    Public Sub CopyOfPropertyForSale()
        Dim B As New Seed
        Dim Desc As String = UniqueName("كپي")
        Dim List As FrmForosh = Open(New FrmForosh With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        Try
            ' The steps are written out here instead of going through Run, because the copy has to
            ' start from a row read back from the table, not the row the entry form added.
            Dim NewFrm As Form = Open(New FrmNewForosh With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(List)})
            SetTag(NewFrm, "txtPersons", B.Person)
            SetTag(NewFrm, "txtStreet", B.Street)
            SetText(NewFrm, "txtAddress", "خيابان بهار پلاك 2")
            SetText(NewFrm, "txtArea", "90")
            SetText(NewFrm, "txtPrice", "4000000000")
            SetText(NewFrm, "txtDescription", Desc)
            ClickAnswering(NewFrm, "BtnAccept")
            NewFrm.Close()
            NoErrors()
            ' Reloading with the list's own filter replaces the added row with one loaded from
            ' tblFacilityHome.
            Assert.True(List.RefreshData(ConnStr, List.GetSetStrSearch, List.GetSetStrSearch2))
            SelectOnly(Lv(List), RowWith(Lv(List), Desc))
            ' The copy command acts on the one selected row.
            ClickMenu(List, "ToolStripMenuItem8")
            NoErrors()
            ' The original and its copy share the description, so two rows carry it.
            Assert.Equal(2, Count("tblFacilityHome", "Description", Desc))
            ' One distinct DateForosh across both rows means the copy kept the original's sale
            ' date.
            Assert.Equal(1, CInt(Scalar("SELECT COUNT(DISTINCT DateForosh) FROM tblFacilityHome WHERE Description = @d", "@d", Desc)))
        Finally
            ' The list is closed even when an assertion fails.
            List.Close()
        End Try
    End Sub
End Class
