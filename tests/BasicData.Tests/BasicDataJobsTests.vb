Imports Xunit
Imports BasicData

' One test per basic-data job of FrmMain (its Basic data menu): each list form adds,
' finds (quick search and its search form), edits and deletes a row, seen so in its list and in the
' database. Parents that a row needs (a province for a city ...) are put in the tables first and
' picked in their own list forms, as the new forms do.
Public Class BasicDataJobsTests

    Private Shared Function AddRow(ByVal Table As String, ByVal Columns As String, ByVal ParamArray Values() As Object) As Long
        Dim Names As New List(Of String)
        Dim Args As New List(Of Object)
        For I As Integer = 0 To Values.Length - 1
            Names.Add("@p" & I)
            Args.Add("@p" & I)
            Args.Add(Values(I))
        Next
        ' SCOPE_IDENTITY returns the identity made by this INSERT; CLng turns it into the Id that
        ' the tests later pass to DeleteRow.
        Return CLng(Scalar("INSERT INTO " & Table & " (" & Columns & ") VALUES (" & String.Join(", ", Names) & "); SELECT SCOPE_IDENTITY()", Args.ToArray()))
    End Function

    ''' <summary>Removes a parent put in for a test, with whatever a failed test left under it.</summary>
    Private Shared Sub DeleteRow(ByVal Table As String, ByVal Id As Long, Optional ByVal ChildTable As String = Nothing, Optional ByVal ChildColumn As String = Nothing)
        ' The child rows go first, so no row is left pointing at the parent that the next
        ' statement deletes.
        If ChildTable IsNot Nothing Then Scalar("DELETE FROM " & ChildTable & " WHERE " & ChildColumn & " = @id", "@id", Id)
        Scalar("DELETE FROM " & Table & " WHERE Id = @id", "@id", Id)
    End Sub

    ''' <summary>
    ''' The form names come from Kind: Kind "Ostan" gives FrmNewOstan and FrmEditOstan. Every other
    ''' Job field keeps its default, and several lists pass ToolStripMenuItem9 in place of the
    ''' default quick-search item.
    ''' </summary>
    Private Shared Function Simple(ByVal List As Form, ByVal Table As String, ByVal Kind As String, Optional ByVal SearchForm As String = Nothing,
                                   Optional ByVal QuickItem As String = "ToolStripMenuItem8") As Job
        Return New Job With {.List = List, .Table = Table, .NewForm = "FrmNew" & Kind, .EditForm = "FrmEdit" & Kind,
                             .SearchForm = SearchForm, .QuickItem = QuickItem}
    End Function

    ' MenuItem011 working years: FrmSal, FrmNewSal (the year after the last), FrmEditSal (closes it).
    <Fact>
    Public Sub WorkingYears()
        Dim List As FrmSal = Open(New FrmSal With {.GetSetUserName = "admin"})
        Try
            ' The list must start with exactly as many rows as tblSal, before anything is added.
            Assert.Equal(CInt(Scalar("SELECT COUNT(*) FROM tblSal")), Lv(List).Items.Count)
            ' Ids are cast to numbers before MAX, so the text ids "999" and "1000" give 1000, and
            ' Year becomes "1001".
            Dim Year As String = CStr(CInt(Scalar("SELECT MAX(CAST(Id AS SIGNED)) FROM tblSal")) + 1)
            ' Nothing is typed into FrmNewSal; the next two assertions show that accepting it
            ' added Year.
            ClickMenu(List, "ToolStripMenuItem2", OnForm("FrmNewSal", Sub(F) Press(F, "BtnAccept")))
            NoErrors()
            Assert.Equal(1, Count("tblSal", "Id", Year))
            Assert.NotNull(Row(Lv(List), 1, Year))

            ClickMenu(List, "ToolStripMenuItem9")
            ' The quick search form is looked up by type name, taking the last one open, since the
            ' menu click does not return it.
            Dim Quick As Form = Application.OpenForms.Cast(Of Form).Last(Function(F) F.GetType().Name = "FrmQuickSearchByName")
            Enter(Quick, "TxtSearch", Year)
            Assert.Equal(1, Lv(List).Items.Count)
            Quick.Close()

            ' Only the new year is selected, so the edit and the delete below cannot act on
            ' another row.
            SelectOnly(Lv(List), Row(Lv(List), 1, Year))
            ClickMenu(List, "ToolStripMenuItem3", OnForm("FrmEditSal", Sub(F)
                                                                          ' Unticking ChActive closes the year; it is checked
                                                                          ' in IsActive and in the list's third column.
                                                                          CType(Find(F, "ChActive"), CheckBox).Checked = False
                                                                          Press(F, "BtnAccept")
                                                                      End Sub))
            NoErrors()
            Assert.False(CBool(Scalar("SELECT IsActive FROM tblSal WHERE Id = @id", "@id", Year)))
            Assert.Equal("بسته", Row(Lv(List), 1, Year).SubItems(2).Text)

            SelectOnly(Lv(List), Row(Lv(List), 1, Year))
            ' The delete gets no form handler and its result is checked only through the table and
            ' the list.
            ClickMenu(List, "ToolStripMenuItem4")
            NoErrors()
            Assert.Equal(0, Count("tblSal", "Id", Year))
            Assert.Null(Row(Lv(List), 1, Year))
        Finally
            List.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only the name varies; family, phone and address are fixed, so Run's Count by Name finds
    ''' exactly the row added.
    ''' </summary>
    Private Shared Sub FillPerson(ByVal F As Form, ByVal Name As String)
        SetText(F, "txtname", Name)
        SetText(F, "txtFamily", "آزموني")
        SetText(F, "txtPhon1", "02112345678")
        SetText(F, "txtAddress", "تهران")
    End Sub

    ' MenuItem012 persons: FrmPersons, FrmNewPersons, FrmSearchPersons, FrmEditPersons.
    <Fact>
    Public Sub Persons()
        ' Persons keep the default quick-search item, ToolStripMenuItem8.
        Dim J As Job = Simple(New FrmPersons With {.GetSetUserName = "admin"}, "tblPersons", "Persons", "FrmSearchPersons")
        J.FillNew = AddressOf FillPerson
        J.Run(UniqueName("شخص"), UniqueName("شخص"))
    End Sub

    ' MenuItem0114 experts: FrmKarshenas, FrmNewKarshenas, its search (FrmSearchPersons), FrmEditKarshenas.
    <Fact>
    Public Sub Experts()
        ' Experts reuse the persons' search form and the same fill routine, but their own table
        ' and list.
        Dim J As Job = Simple(New FrmKarshenas With {.GetSetUserName = "admin"}, "tblKarshenas", "Karshenas", "FrmSearchPersons")
        J.FillNew = AddressOf FillPerson
        J.Run(UniqueName("كارشناس"), UniqueName("كارشناس"))
    End Sub

    ' MenuItem0131 provinces.
    <Fact>
    Public Sub Provinces()
        ' Provinces need no parent, so Run gets only the two names.
        Simple(New FrmOstan With {.GetSetUserName = "admin"}, "tblOstan", "Ostan", "FrmSearchOstan", "ToolStripMenuItem9").Run(UniqueName("استان"), UniqueName("استان"))
    End Sub

    ' MenuItem0132 cities: the province is picked in FrmOstan.
    <Fact>
    Public Sub Cities()
        Dim Ostan As String = UniqueName("استان")
        ' The province goes into the table before the city list opens, so the FrmOstan picker can
        ' list it.
        Dim IdOstan As Long = AddRow("tblOstan", "Name", Ostan)
        Try
            Dim J As Job = Simple(New FrmShahr With {.GetSetUserName = "admin"}, "tblShahr", "Shahr", "FrmSearchShahr")
            ' The city's name is in the list's second column.
            J.Col = 2
            J.FillNew = Sub(F, V)
                            SetText(F, "txtname", V)
                            ' BtnOstan opens FrmOstan as a picker; the Pick handler below selects
                            ' the province row and closes it.
                            Press(F, "BtnOstan")
                        End Sub
            ' Pickers is a function, so Run builds fresh handlers each time it clicks.
            J.Pickers = Function() {Job.Pick("FrmOstan", 1, Ostan)}
            J.Run(UniqueName("شهر"), UniqueName("شهر"))
        Finally
            ' The province is removed with any cities a failed run left under it.
            DeleteRow("tblOstan", IdOstan, "tblShahr", "IdOstan")
        End Try
    End Sub

    ' MenuItem0133 regions: the city is picked in FrmShahr.
    <Fact>
    Public Sub Regions()
        Dim Shahr As String = UniqueName("شهر")
        Dim IdOstan As Long = AddRow("tblOstan", "Name", UniqueName("استان"))
        ' The city hangs under its own new province, so the region picker shows only rows made by
        ' this test.
        Dim IdShahr As Long = AddRow("tblShahr", "IdOstan, Name", IdOstan, Shahr)
        Try
            Dim J As Job = Simple(New FrmMantaghe With {.GetSetUserName = "admin"}, "tblMantaghe", "Mantaghe", "FrmSearchMantaghe")
            ' The region's name is in the list's fourth column.
            J.Col = 3
            J.FillNew = Sub(F, V)
                            SetText(F, "txtname", V)
                            Press(F, "BtnShahr")
                        End Sub
            J.Pickers = Function() {Job.Pick("FrmShahr", 2, Shahr)}
            ' The list's quick search looks in the province and city columns, not in the region's name.
            J.QuickText = Function(V) Shahr
            J.Run(UniqueName("منطقه"), UniqueName("منطقه"))
        Finally
            ' The city goes with its regions, then the province that is left empty.
            DeleteRow("tblShahr", IdShahr, "tblMantaghe", "IdShahr")
            DeleteRow("tblOstan", IdOstan)
        End Try
    End Sub

    ' MenuItem0134 boulevards: the region is picked in FrmMantaghe.
    <Fact>
    Public Sub Boulevards()
        Dim Mantaghe As String = UniqueName("منطقه")
        Dim IdOstan As Long = AddRow("tblOstan", "Name", UniqueName("استان"))
        Dim IdShahr As Long = AddRow("tblShahr", "IdOstan, Name", IdOstan, UniqueName("شهر"))
        ' The whole chain province → city → region is built, because a boulevard needs a region
        ' and each level needs its parent.
        Dim IdMantaghe As Long = AddRow("tblMantaghe", "IdShahr, Name", IdShahr, Mantaghe)
        Try
            Dim J As Job = Simple(New FrmBolvar With {.GetSetUserName = "admin"}, "tblBolvar", "Bolvar", "FrmSearchBolvar")
            ' The boulevard's name is in the fifth list column.
            J.Col = 4
            J.FillNew = Sub(F, V)
                            SetText(F, "txtname", V)
                            Press(F, "BtnMantaghe")
                        End Sub
            J.Pickers = Function() {Job.Pick("FrmMantaghe", 3, Mantaghe)}
            J.Run(UniqueName("بلوار"), UniqueName("بلوار"))
        Finally
            ' Cleanup runs bottom up: the region with its boulevards, then the city, then the
            ' province.
            DeleteRow("tblMantaghe", IdMantaghe, "tblBolvar", "IdMantaghe")
            DeleteRow("tblShahr", IdShahr)
            DeleteRow("tblOstan", IdOstan)
        End Try
    End Sub

    ' A boulevard moved to another region and then renamed stays in the region it was moved to.
    <Fact>
    Public Sub BoulevardMovedThenRenamedKeepsItsNewRegion()
        Dim Mantaghe2 As String = UniqueName("منطقه")
        Dim Name As String = UniqueName("بلوار")
        Dim IdOstan As Long = AddRow("tblOstan", "Name", UniqueName("استان"))
        Dim IdShahr As Long = AddRow("tblShahr", "IdOstan, Name", IdOstan, UniqueName("شهر"))
        Dim IdMantaghe1 As Long = AddRow("tblMantaghe", "IdShahr, Name", IdShahr, UniqueName("منطقه"))
        Dim IdMantaghe2 As Long = AddRow("tblMantaghe", "IdShahr, Name", IdShahr, Mantaghe2)
        ' The boulevard starts under the first region and is moved to the second one through the
        ' form.
        Dim IdBolvar As Long = AddRow("tblBolvar", "IdMantaghe, Name", IdMantaghe1, Name)
        Dim List As FrmBolvar = Open(New FrmBolvar With {.GetSetUserName = "admin"})
        Try
            ' The row is found by its name in column 4, as Run does for boulevards.
            SelectOnly(Lv(List), Row(Lv(List), 4, Name))
            ClickMenu(List, "ToolStripMenuItem3", OnForm("FrmEditBolvar", Sub(F)
                                                                             Press(F, "BtnMantaghe")
                                                                             Press(F, "BtnAccept")
                                                                         End Sub), Job.Pick("FrmMantaghe", 3, Mantaghe2))
            SelectOnly(Lv(List), Row(Lv(List), 4, Name))
            ' The second edit changes only the name and picks no region, so saving it must keep
            ' IdMantaghe2.
            ClickMenu(List, "ToolStripMenuItem3", OnForm("FrmEditBolvar", Sub(F)
                                                                             SetText(F, "txtname", UniqueName("بلوار"))
                                                                             Press(F, "BtnAccept")
                                                                         End Sub))
            NoErrors()
            Assert.Equal(IdMantaghe2, CLng(Scalar("SELECT IdMantaghe FROM tblBolvar WHERE Id = @id", "@id", IdBolvar)))
        Finally
            ' The list is closed before its rows are deleted, and the rows go child first.
            List.Close()
            DeleteRow("tblBolvar", IdBolvar)
            DeleteRow("tblMantaghe", IdMantaghe1)
            DeleteRow("tblMantaghe", IdMantaghe2)
            DeleteRow("tblShahr", IdShahr)
            DeleteRow("tblOstan", IdOstan)
        End Try
    End Sub

    ' MenuItem0135 streets: the boulevard is picked in FrmBolvar.
    <Fact>
    Public Sub Streets()
        Dim Bolvar As String = UniqueName("بلوار")
        Dim IdOstan As Long = AddRow("tblOstan", "Name", UniqueName("استان"))
        Dim IdShahr As Long = AddRow("tblShahr", "IdOstan, Name", IdOstan, UniqueName("شهر"))
        Dim IdMantaghe As Long = AddRow("tblMantaghe", "IdShahr, Name", IdShahr, UniqueName("منطقه"))
        ' Streets need the full chain down to a boulevard, built directly in the tables.
        Dim IdBolvar As Long = AddRow("tblBolvar", "IdMantaghe, Name", IdMantaghe, Bolvar)
        Try
            Dim J As Job = Simple(New FrmStreet With {.GetSetUserName = "admin"}, "tblStreet", "Street", "FrmSearchStreet")
            ' The street's name is in the sixth list column.
            J.Col = 5
            J.FillNew = Sub(F, V)
                            SetText(F, "txtname", V)
                            Press(F, "BtnBolvar")
                        End Sub
            ' The boulevard is picked in FrmBolvar by its name in column 4.
            J.Pickers = Function() {Job.Pick("FrmBolvar", 4, Bolvar)}
            J.Run(UniqueName("خيابان"), UniqueName("خيابان"))
        Finally
            ' The boulevard goes with its streets, then each parent above it in turn.
            DeleteRow("tblBolvar", IdBolvar, "tblStreet", "IdBolvar")
            DeleteRow("tblMantaghe", IdMantaghe)
            DeleteRow("tblShahr", IdShahr)
            DeleteRow("tblOstan", IdOstan)
        End Try
    End Sub

    ' MenuItem014 property types.
    <Fact>
    Public Sub PropertyTypes()
        Dim J As Job = Simple(New FrmMelkType With {.GetSetUserName = "admin"}, "tblMelkType", "MelkType", "FrmSearchMelkType")
        ' Property types open their search form from ToolStripMenuItem7 and not from the default
        ' ToolStripMenuItem6.
        J.SearchItem = "ToolStripMenuItem7"
        J.Run(UniqueName("نوع"), UniqueName("نوع"))
    End Sub

    ' MenuItem015 facades (no search form: the quick search finds).
    <Fact>
    Public Sub Facades()
        ' With SearchForm Nothing, Run skips the search-form step and checks only the quick
        ' search.
        Simple(New FrmNama With {.GetSetUserName = "admin"}, "tblNama", "Nama", Nothing, "ToolStripMenuItem9").Run(UniqueName("نما"), UniqueName("نما"))
    End Sub

    ' MenuItem019 usage types.
    <Fact>
    Public Sub UsageTypes()
        Dim J As Job = Simple(New FrmKarbari With {.GetSetUserName = "admin"}, "tblTypeKarbari", "Karbari", "FrmSearchKarbari", "ToolStripMenuItem9")
        ' The new form's name has a lowercase k, so it cannot come from Kind and is set here.
        J.NewForm = "FrmNewkarbari"
        J.Run(UniqueName("كاربري"), UniqueName("كاربري"))
    End Sub

    ' MenuItem0110 directions.
    <Fact>
    Public Sub Directions()
        ' Directions follow the plain pattern, with ToolStripMenuItem9 as the quick search.
        Simple(New FrmJahat With {.GetSetUserName = "admin"}, "tblJahat", "Jahat", "FrmSearchJahat", "ToolStripMenuItem9").Run(UniqueName("جهت"), UniqueName("جهت"))
    End Sub

    ' MenuItem0112 expense headings.
    <Fact>
    Public Sub ExpenseHeadings()
        ' Expense headings follow the same plain pattern.
        Simple(New FrmHazine With {.GetSetUserName = "admin"}, "tblHazine", "Hazine", "FrmSearchHazine", "ToolStripMenuItem9").Run(UniqueName("هزينه"), UniqueName("هزينه"))
    End Sub

    ' MenuItem0115 expert commission rates: a percentage.
    <Fact>
    Public Sub ExpertCommissionRates()
        Dim Rnd As New Random()
        Dim J As Job = Simple(New FrmNerkhKarshenas With {.GetSetUserName = "admin"}, "tblNerkhKarshenas", "NerkhKarshenas", Nothing, "ToolStripMenuItem9")
        ' Count compares the column with a Decimal, so "4321.25" matches the stored number
        ' 4321.25.
        J.Stored = Function(V) CDec(V)
        ' Next excludes its upper bound, so each value runs from 100.x to 9998.x, with different
        ' decimals for the add and the edit.
        J.Run(CStr(Rnd.Next(100, 9999)) & ".25", CStr(Rnd.Next(100, 9999)) & ".5")
    End Sub

    ' MenuItem0113 rent commission rates: a fraction SoratKasr/MakhrajKasr.
    <Fact>
    Public Sub RentCommissionRates()
        Dim Rnd As New Random()
        Dim J As Job = Simple(New FrmNerkhEjare With {.GetSetUserName = "admin"}, "tblNerkhEjare", "NerkhEjare", Nothing, "ToolStripMenuItem9")
        ' The fraction is checked as one text built from both columns, so "7/250000" matches
        ' SoratKasr 7 and MakhrajKasr 250000.
        J.DbColumn = "CONCAT(SoratKasr, '/', MakhrajKasr)"
        J.FillNew = Sub(F, V)
                        ' The value is split at the slash: "7/250000" puts 7 in txtSorat and
                        ' 250000 in txtMakhraj.
                        SetText(F, "txtSorat", V.Split("/"c)(0))
                        SetText(F, "txtMakhraj", V.Split("/"c)(1))
                    End Sub
        ' The edit form has the same two boxes, so it reuses the same fill routine.
        J.FillEdit = J.FillNew
        ' The numerators run from 1 to 98 and the denominators from 100000 to 999998.
        J.Run(Rnd.Next(1, 99) & "/" & Rnd.Next(100000, 999999), Rnd.Next(1, 99) & "/" & Rnd.Next(100000, 999999))
    End Sub

    ' MenuItem0181 facilities.
    <Fact>
    Public Sub Facilities()
        Simple(New FrmFacility With {.GetSetUserName = "admin"}, "tblFacility", "Facility", "FrmSearchFacility").Run(UniqueName("امكانات"), UniqueName("امكانات"))
    End Sub

    ' MenuItem0182 facility details: the facility (of the list kind) is picked in FrmFacility.
    <Fact>
    Public Sub FacilityDetails()
        Dim Facility As String = UniqueName("امكانات")
        ' The facility is inserted with TypeFacility 2, which the file's comment calls the list
        ' kind.
        Dim IdFacility As Long = AddRow("tblFacility", "Name, TypeFacility", Facility, 2)
        Try
            Dim J As Job = Simple(New FrmFacilityDetails With {.GetSetUserName = "admin"}, "tblFacilityDetails", "FacilityDetails", "FrmSearchFacilityDetails")
            J.Col = 2
            J.FillNew = Sub(F, V)
                            SetText(F, "txtname", V)
                            Press(F, "BtnFacility")
                        End Sub
            J.Pickers = Function() {Job.Pick("FrmFacility", 1, Facility)}
            ' This list's RefreshData takes three arguments, unlike Job's default two-argument
            ' reload; the call is late-bound through CObj.
            J.Reload = Sub(F) CObj(F).RefreshData(ConnStr, "", "")
            J.Run(UniqueName("جزئيات"), UniqueName("جزئيات"))
        Finally
            DeleteRow("tblFacility", IdFacility, "tblFacilityDetails", "IdFacility")
        End Try
    End Sub

    ' MenuItem0111 cashiers: the list shows name and family together.
    <Fact>
    Public Sub Cashiers()
        Dim J As Job = Simple(New FrmCashier With {.GetSetUserName = "admin"}, "tblCashier", "Cashier", "FrmSearchCashier")
        J.FillNew = Sub(F, V)
                        SetText(F, "txtname", V)
                        ' The family is fixed, so the name alone still identifies the row in the
                        ' table.
                        SetText(F, "txtFamily", "صندوق")
                    End Sub
        ' The list shows name and family in one cell, so rows are looked up by the name followed
        ' by the fixed family; Count still checks the Name column alone.
        J.Shown = Function(V) V & " صندوق"
        J.Run(UniqueName("صندوقدار"), UniqueName("صندوقدار"))
    End Sub

    ' MenuItem0161 banks.
    <Fact>
    Public Sub Banks()
        Simple(New FrmBank With {.GetSetUserName = "admin"}, "tblBank", "Bank", "FrmSearchBank", "ToolStripMenuItem9").Run(UniqueName("بانك"), UniqueName("بانك"))
    End Sub

    ' MenuItem0162 branches: the bank is picked in FrmBank.
    <Fact>
    Public Sub Branches()
        Dim Bank As String = UniqueName("بانك")
        Dim IdBank As Long = AddRow("tblBank", "Name", Bank)
        Try
            Dim J As Job = Simple(New FrmShobe With {.GetSetUserName = "admin"}, "tblShobe", "Shobe", "FrmSearchShobe")
            J.Col = 2
            J.FillNew = Sub(F, V)
                            SetText(F, "txtname", V)
                            ' On the branch form, the button named BtnOstan is what opens the
                            ' FrmBank picker.
                            Press(F, "BtnOstan")
                        End Sub
            J.Pickers = Function() {Job.Pick("FrmBank", 1, Bank)}
            J.Run(UniqueName("شعبه"), UniqueName("شعبه"))
        Finally
            ' The bank is removed with any branches a failed run left under it.
            DeleteRow("tblBank", IdBank, "tblShobe", "IdBank")
        End Try
    End Sub

    ' FrmServis opens and lists without a message.
    <Fact>
    Public Sub ServiceListOpens()
        ' Frm is declared outside the lambda so the form that Open returns is still there for the
        ' checks and the Close below.
        Dim Frm As FrmServis = Nothing
        ' Open runs inside Answering, and NoErrors then checks that opening the list raised no
        ' message.
        Answering(Sub() Frm = Open(New FrmServis With {.GetSetUserName = "admin"}))
        Try
            NoErrors()
            Assert.NotNull(Lv(Frm))
        Finally
            Frm.Close()
        End Try
    End Sub

    ' The income headings that WinReport picks in FrmDaramad: the headings under IdKol 105; the
    ' picked rows come back in Tag with their Id and Name.
    <Fact>
    Public Sub IncomeHeadingsArePicked()
        ' The form is opened read-only as a picker, with double-click or Enter picking a row.
        Dim Frm As New FrmDaramad With {.ReadOnlyForm = True, .GetSetUserName = "admin", .ISDoubleClickOrEnter = True}
        ' ShowDialog blocks, so the checks run in the handler on the open dialog, and BtnCancle
        ' closes it.
        Answering(Sub() Frm.ShowDialog(), OnForm("FrmDaramad", Sub(F)
                                                                   ' The list must hold exactly the tblMoein rows under
                                                                   ' IdKol 105.
                                                                   Assert.Equal(CInt(Scalar("SELECT COUNT(*) FROM tblMoein WHERE IdKol = 105")), Lv(F).Items.Count)
                                                                   SelectOnly(Lv(F), Lv(F).Items(0))
                                                                   Press(F, "BtnCancle")
                                                               End Sub))
        ' After the dialog closes, its Tag holds the collection of rows selected in it.
        Dim Picked As ListView.SelectedListViewItemCollection = Frm.Tag
        Assert.Equal(1, Picked.Count)
        ' Each picked row's Tag is read late-bound for Id and Name, and Name must match the
        ' table's name for that Id.
        Dim Id As Object = Picked(0).Tag.Id
        Assert.Equal(CStr(Scalar("SELECT Name FROM tblMoein WHERE Id = @id", "@id", Id)), Picked(0).Tag.Name)
    End Sub

    ' A delete the user declines deletes nothing; the list is reloaded and still shows the row.
    <Fact>
    Public Sub DeclinedDeleteKeepsTheRow()
        Dim Name As String = UniqueName("بانك")
        Dim IdBank As Long = AddRow("tblBank", "Name", Name)
        Dim List As FrmBank = Open(New FrmBank With {.GetSetUserName = "admin"})
        Try
            SelectOnly(Lv(List), Row(Lv(List), 1, Name))
            ' The confirmation box gets No, so the delete must stop after asking.
            Answer = DialogResult.No
            ClickMenu(List, "ToolStripMenuItem4")
            ' Exactly one message must come up: the confirmation itself.
            Assert.Single(Messages)
            Assert.Equal(1, Count("tblBank", "Id", IdBank))
            Assert.NotNull(Row(Lv(List), 1, Name))
        Finally
            ' Answer goes back to OK so later tests do not find their confirmations declined.
            Answer = DialogResult.OK
            List.Close()
            DeleteRow("tblBank", IdBank)
        End Try
    End Sub
End Class
