Imports Xunit
Imports WinReport
Imports V = WinReport.Tests.Vouchers

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' One short test per report of the Reports menu: vouchers entered with known amounts for parties of
' the test's own, the report run from its form as FrmMain opens it, and the sums that reach the
' report grid (CssReportGridEX / FrmReportGridEX) checked.
Public Class ReportTests

    ''' <summary>
    ''' The two voucher dates used by every scenario below. Each scenario enters one voucher on each
    ''' date, so a detail report shows two rows per party where a balance report shows one.
    ''' </summary>
    Private Shared ReadOnly Day1 As New Date(2026, 5, 10)
    Private Shared ReadOnly Day2 As New Date(2026, 8, 20)

    ''' <summary>
    ''' Reads a money cell as Decimal and takes DBNull as 0. A check for 0 therefore passes whether
    ''' the report leaves the cell empty or writes a zero.
    ''' </summary>
    Private Shared Function Num(ByVal R As DataRow, ByVal Column As String) As Decimal
        Return If(R(Column) Is DBNull.Value, 0D, Convert.ToDecimal(R(Column)))
    End Function

    ''' <summary>
    ''' Fails if any message was collected while the report ran, and puts the collected texts,
    ''' joined by " / ", into the failure text. It then requires that a grid table was produced.
    ''' Every test calls it before looking at any rows.
    ''' </summary>
    Private Shared Sub NoMessages(ByVal Run As ReportRun)
        Assert.True(Run.Messages.Count = 0, "Messages: " & String.Join(" / ", Run.Messages))
        Assert.NotNull(Run.Table)
    End Sub

    ' ---------------------------------------------------------------- 0411 / 0412 expenses

    Private Shared Function EnterExpenses(ByVal D As V, ByRef Name As String) As Long
        ' The heading's name is the per-instance Tag plus a fixed suffix, so the rows matched by
        ' Name belong to this test even when the database holds other data. The name also goes
        ' back to the caller through ByRef for the row lookup.
        Name = D.Tag & " هزينه"
        Dim IdHazine As Long = D.NewHazine(Name)
        Dim IdCashier As Long = D.NewCashier(D.Tag, "صندوق")
        ' Each voucher balances: the expense line is debited and the cashier line credited with
        ' the same amount. The two amounts add up to 1500 + 2500 = 4000 in the balance report and
        ' stay as two separate rows in the detail report.
        D.NewSanad(Day1, "اجاره دفتر", V.Hazine(IdHazine, 1500), V.Cashier(IdCashier, 0, 1500))
        D.NewSanad(Day2, "قبض برق", V.Hazine(IdHazine, 2500), V.Cashier(IdCashier, 0, 2500))
        Return IdHazine
    End Function

    ''' <summary>
    ''' The balance report gives one row per expense heading, with Bedehkar 1500 + 2500 = 4000 and
    ''' no credit.
    ''' </summary>
    <Fact>
    Public Sub Report0411_ExpenseBalances()
        Using D As New V
            Dim Name As String = Nothing
            EnterExpenses(D, Name)
            Dim Run = ReportRun.Open(Function() New FrmGozareshHazine)
            NoMessages(Run)
            Dim R = Run.Rows("Hazine", Name)
            Assert.Single(R)
            Assert.Equal(4000D, Num(R(0), "Bedehkar"))
            Assert.Equal(0D, Num(R(0), "Bestankar"))
        End Using
    End Sub

    ''' <summary>
    ''' The detail report keeps one row per voucher line. The debits are sorted before the check, so
    ''' the order in which the report lists them does not matter.
    ''' </summary>
    <Fact>
    Public Sub Report0412_ExpenseDetail()
        Using D As New V
            Dim Name As String = Nothing
            EnterExpenses(D, Name)
            Dim Run = ReportRun.Open(Function() New FrmGozareshHazineRiz)
            NoMessages(Run)
            Dim R = Run.Rows("Hazine", Name)
            Assert.Equal(2, R.Length)
            Assert.Equal(New Decimal() {1500D, 2500D}, R.Select(Function(X) Num(X, "Bedehkar")).OrderBy(Function(X) X).ToArray())
        End Using
    End Sub

    ' ---------------------------------------------------------------- 0421 / 0422 income

    Private Shared Sub EnterIncome(ByVal D As V, ByRef Name As String)
        ' The income heading is named like the expense heading, Tag plus a suffix, so the rows
        ' matched by Name come from this test only.
        Name = D.Tag & " درآمد"
        Dim IdMoein As Long = D.NewMoeinDaramad(Name)
        Dim IdCashier As Long = D.NewCashier(D.Tag, "صندوق")
        ' Income mirrors expenses: the cashier is debited and the income heading credited. The
        ' credits of 3000 and 4000 give 7000 on the credit side.
        D.NewSanad(Day1, "كميسيون", V.Cashier(IdCashier, 3000, 0), V.Daramad(IdMoein, 3000))
        D.NewSanad(Day2, "كميسيون", V.Cashier(IdCashier, 4000, 0), V.Daramad(IdMoein, 4000))
    End Sub

    <Fact>
    Public Sub Report0421_IncomeBalances()
        Using D As New V
            Dim Name As String = Nothing
            EnterIncome(D, Name)
            Dim Run = ReportRun.Open(Function() New FrmGozareshDaramad)
            NoMessages(Run)
            Dim R = Run.Rows("MoeinDaramad", Name)
            Assert.Single(R)
            Assert.Equal(7000D, Num(R(0), "Bestankar"))
            Assert.Equal(0D, Num(R(0), "Bedehkar"))
        End Using
    End Sub

    ''' <summary>
    ''' Sorted credits of 3000 and 4000 show that each voucher appears as its own row.
    ''' </summary>
    <Fact>
    Public Sub Report0422_IncomeDetail()
        Using D As New V
            Dim Name As String = Nothing
            EnterIncome(D, Name)
            Dim Run = ReportRun.Open(Function() New FrmGozareshDaramadRiz)
            NoMessages(Run)
            Dim R = Run.Rows("MoeinDaramad", Name)
            Assert.Equal(New Decimal() {3000D, 4000D}, R.Select(Function(X) Num(X, "Bestankar")).OrderBy(Function(X) X).ToArray())
        End Using
    End Sub

    ' ---------------------------------------------------------------- 043 profit and loss

    <Fact>
    Public Sub Report043_ProfitAndLoss()
        ' Both scenarios are entered together, so the profit and loss report lists the expense
        ' heading with 4000 and the income heading with 7000 in PriceHesab, each matched by its
        ' name in NameHesab.
        Using D As New V
            Dim Expense As String = Nothing, Income As String = Nothing
            EnterExpenses(D, Expense)
            EnterIncome(D, Income)
            Dim Run = ReportRun.Open(Function() New FrmGozareshSoudZiyan)
            NoMessages(Run)
            Dim E = Run.Rows("NameHesab", Expense)
            Dim I = Run.Rows("NameHesab", Income)
            Assert.Single(E)
            Assert.Single(I)
            Assert.Equal(4000D, Num(E(0), "PriceHesab"))
            Assert.Equal(7000D, Num(I(0), "PriceHesab"))
        End Using
    End Sub

    ' ---------------------------------------------------------------- 0441 / 0442 persons

    Private Shared Function EnterPerson(ByVal D As V) As String
        ' Person and cashier both get Tag as their name plus a fixed family. The returned string
        ' joins name and family with a space, which is the form the report is expected to show.
        Dim IdPerson As Long = D.NewPerson(D.Tag, "شخص")
        Dim IdCashier As Long = D.NewCashier(D.Tag, "صندوق")
        ' The first voucher debits the person 5000 and the second credits 2000 when cash comes
        ' back, leaving 5000 − 2000 = 3000 on the debit side.
        D.NewSanad(Day1, "بدهي", V.Person(IdPerson, 5000, 0), V.Cashier(IdCashier, 0, 5000))
        D.NewSanad(Day2, "دريافت", V.Cashier(IdCashier, 2000, 0), V.Person(IdPerson, 0, 2000))
        Return D.Tag & " شخص"
    End Function

    ''' <summary>
    ''' MandeBed holds a debit remainder and MandeBes a credit remainder: 5000 debit against 2000
    ''' credit gives MandeBed 3000 and MandeBes 0.
    ''' </summary>
    <Fact>
    Public Sub Report0441_PersonBalances()
        Using D As New V
            Dim Name As String = EnterPerson(D)
            Dim Run = ReportRun.Open(Function() New FrmGozareshMandePersons)
            NoMessages(Run)
            Dim R = Run.Rows("Persons", Name)
            Assert.Single(R)
            Assert.Equal(5000D, Num(R(0), "Bedehkar"))
            Assert.Equal(2000D, Num(R(0), "Bestankar"))
            Assert.Equal(3000D, Num(R(0), "MandeBed"))
            Assert.Equal(0D, Num(R(0), "MandeBes"))
        End Using
    End Sub

    ''' <summary>
    ''' The two detail rows sum back to the balance report's totals of 5000 debit and 2000 credit.
    ''' </summary>
    <Fact>
    Public Sub Report0442_PersonDetail()
        Using D As New V
            Dim Name As String = EnterPerson(D)
            Dim Run = ReportRun.Open(Function() New FrmGozareshMandePersonsRiz)
            NoMessages(Run)
            Dim R = Run.Rows("Persons", Name)
            Assert.Equal(2, R.Length)
            Assert.Equal(5000D, R.Sum(Function(X) Num(X, "Bedehkar")))
            Assert.Equal(2000D, R.Sum(Function(X) Num(X, "Bestankar")))
        End Using
    End Sub

    ' ---------------------------------------------------------------- 0461 / 0462 owners (rent)

    Private Shared Function EnterRent(ByVal D As V) As String
        ' Owner and tenant are both rows of tblPersons. The rent line carries the owner as the
        ' person as well as in the owner and tenant columns.
        Dim IdMalek As Long = D.NewPerson(D.Tag, "مالك")
        Dim IdMostajer As Long = D.NewPerson(D.Tag, "مستاجر")
        Dim IdCashier As Long = D.NewCashier(D.Tag, "صندوق")
        ' Rent received is credited to the owner (6000) and the 1000 paid out to the owner is
        ' debited, leaving 6000 − 1000 = 5000 as a credit remainder.
        D.NewSanad(Day1, "دريافت اجاره", V.Cashier(IdCashier, 6000, 0), V.Rent(IdMalek, IdMostajer, 0, 6000))
        D.NewSanad(Day2, "پرداخت اجاره", V.Rent(IdMalek, IdMostajer, 1000, 0), V.Cashier(IdCashier, 0, 1000))
        Return D.Tag & " مالك"
    End Function

    <Fact>
    Public Sub Report0461_OwnerBalances()
        Using D As New V
            Dim Name As String = EnterRent(D)
            Dim Run = ReportRun.Open(Function() New FrmGozareshEjare)
            NoMessages(Run)
            Dim R = Run.Rows("Malek", Name)
            Assert.Single(R)
            ' The owner's row must also name the tenant. The cell is compared after Trim.
            Assert.Equal(D.Tag & " مستاجر", Convert.ToString(R(0)("Mostajer")).Trim())
            Assert.Equal(1000D, Num(R(0), "Bedehkar"))
            Assert.Equal(6000D, Num(R(0), "Bestankar"))
            Assert.Equal(5000D, Num(R(0), "MandeBes"))
        End Using
    End Sub

    ''' <summary>
    ''' The detail rows' sums give back the 1000 debit and 6000 credit of the balance report.
    ''' </summary>
    <Fact>
    Public Sub Report0462_OwnerDetail()
        Using D As New V
            Dim Name As String = EnterRent(D)
            Dim Run = ReportRun.Open(Function() New FrmGozareshEjareRiz)
            NoMessages(Run)
            Dim R = Run.Rows("Malek", Name)
            Assert.Equal(2, R.Length)
            Assert.Equal(1000D, R.Sum(Function(X) Num(X, "Bedehkar")))
            Assert.Equal(6000D, R.Sum(Function(X) Num(X, "Bestankar")))
        End Using
    End Sub

    ' ---------------------------------------------------------------- 0471 / 0472 experts

    Private Shared Function EnterExpert(ByVal D As V) As String
        Dim IdKarshenas As Long = D.NewKarshenas(D.Tag, "كارشناس")
        Dim IdCashier As Long = D.NewCashier(D.Tag, "صندوق")
        ' The expert is credited 800 as a share and debited 300 when paid, so the balance report
        ' shows MandeBes 800 − 300 = 500.
        D.NewSanad(Day1, "سهم كارشناس", V.Cashier(IdCashier, 800, 0), V.Karshenas(IdKarshenas, 0, 800))
        D.NewSanad(Day2, "پرداخت به كارشناس", V.Karshenas(IdKarshenas, 300, 0), V.Cashier(IdCashier, 0, 300))
        Return D.Tag & " كارشناس"
    End Function

    <Fact>
    Public Sub Report0471_ExpertBalances()
        Using D As New V
            Dim Name As String = EnterExpert(D)
            Dim Run = ReportRun.Open(Function() New FrmGozareshMandeKarshenas)
            NoMessages(Run)
            Dim R = Run.Rows("Karshenas", Name)
            Assert.Single(R)
            Assert.Equal(300D, Num(R(0), "Bedehkar"))
            Assert.Equal(800D, Num(R(0), "Bestankar"))
            Assert.Equal(500D, Num(R(0), "MandeBes"))
        End Using
    End Sub

    <Fact>
    Public Sub Report0472_ExpertDetail()
        Using D As New V
            Dim Name As String = EnterExpert(D)
            Dim Run = ReportRun.Open(Function() New FrmGozareshMandeKarshenasRiz)
            NoMessages(Run)
            Dim R = Run.Rows("Karshenas", Name)
            Assert.Equal(2, R.Length)
            Assert.Equal(300D, R.Sum(Function(X) Num(X, "Bedehkar")))
            Assert.Equal(800D, R.Sum(Function(X) Num(X, "Bestankar")))
        End Using
    End Sub

    ' ---------------------------------------------------------------- 0481 / 0482 cashiers

    Private Shared Function EnterCashier(ByVal D As V) As String
        ' Here the cashier is the party under test. It is debited 9000 when cash comes in from a
        ' person and credited 2500 when paying out, so MandeBed is 9000 − 2500 = 6500.
        Dim IdCashier As Long = D.NewCashier(D.Tag, "صندوقدار")
        Dim IdPerson As Long = D.NewPerson(D.Tag, "شخص")
        D.NewSanad(Day1, "دريافت", V.Cashier(IdCashier, 9000, 0), V.Person(IdPerson, 0, 9000))
        D.NewSanad(Day2, "پرداخت", V.Person(IdPerson, 2500, 0), V.Cashier(IdCashier, 0, 2500))
        Return D.Tag & " صندوقدار"
    End Function

    <Fact>
    Public Sub Report0481_CashierBalances()
        Using D As New V
            Dim Name As String = EnterCashier(D)
            Dim Run = ReportRun.Open(Function() New FrmGozareshMandeSandoghDar)
            NoMessages(Run)
            Dim R = Run.Rows("Cashier", Name)
            Assert.Single(R)
            Assert.Equal(9000D, Num(R(0), "Bedehkar"))
            Assert.Equal(2500D, Num(R(0), "Bestankar"))
            Assert.Equal(6500D, Num(R(0), "MandeBed"))
        End Using
    End Sub

    ''' <summary>
    ''' The detail rows' sums give back the 9000 debit and 2500 credit of the balance report.
    ''' </summary>
    <Fact>
    Public Sub Report0482_CashierDetail()
        Using D As New V
            Dim Name As String = EnterCashier(D)
            Dim Run = ReportRun.Open(Function() New FrmGozareshMandeSandoghDarRiz)
            NoMessages(Run)
            Dim R = Run.Rows("Cashier", Name)
            Assert.Equal(2, R.Length)
            Assert.Equal(9000D, R.Sum(Function(X) Num(X, "Bedehkar")))
            Assert.Equal(2500D, R.Sum(Function(X) Num(X, "Bestankar")))
        End Using
    End Sub

    ' ---------------------------------------------------------------- another working year

    ' The user opens the report in the working year and picks a past year in its year box: the
    ' report's header names the year whose rows it shows.
    <Theory>
    <InlineData("FrmGozareshSoudZiyan")>
    <InlineData("FrmGozareshMandePersonsRiz")>
    <InlineData("FrmGozareshMandeSandoghDar")>
    <InlineData("FrmGozareshMandeSandoghDarRiz")>
    Public Sub HeaderNamesTheYearPickedInTheForm(ByVal FormName As String)
        Using D As New V
            ' The added year is inactive and no vouchers are entered for it, so only the header is
            ' checked.
            D.NewSal(1390, New Date(2011, 3, 21), New Date(2012, 3, 19))
            ' The form is created from its type name in the assembly that holds FrmGozareshHazine,
            ' and the past year is passed as the choice in the form's year box.
            Dim Run = ReportRun.Open(Function() CType(Activator.CreateInstance(GetType(FrmGozareshHazine).Assembly.GetType("WinReport." & FormName)), Form), Year:="1390")
            NoMessages(Run)
            ' ReportDesc2 must carry the picked year, not the year the vouchers helper writes into
            ' its vouchers.
            Assert.Equal("در سال مالي 1390", Run.ReportDesc2)
        End Using
    End Sub

    ' ---------------------------------------------------------------- print preview

    <Fact>
    Public Sub PrintPreviewDrawsTheReportRows()
        Using D As New V
            Dim Name As String = Nothing
            EnterExpenses(D, Name)
            ' WithPrintPreview makes the run print the grid to a preview as well as showing it.
            Dim Run = ReportRun.Open(Function() New FrmGozareshHazineRiz, WithPrintPreview:=True)
            NoMessages(Run)
            ' Every grid row must reach the printout. The printed Bedehkar total must equal the
            ' grid's sum formatted as "#,##0" under the current culture, for example 4000 shown
            ' with a group separator and no decimals.
            Assert.Equal(Run.Table.Rows.Count, Run.PrintedRows)
            Assert.Equal(Run.Table.AsEnumerable().Sum(Function(X) Num(X, "Bedehkar")).ToString("#,##0"), Run.PrintedTotals("Bedehkar"))
            Assert.NotNull(Run.PreviewPages)
            Assert.True(Run.PreviewPages.Length >= 1)
            ' The first page image is copied into a Bitmap so that its pixels can be read.
            Dim Page As New Bitmap(Run.PreviewPages(0).Image)
            Dim Ink As Integer = 0
            ' Every second pixel in both directions is sampled, a quarter of the page. A sample
            ' with brightness under 0.5 counts as ink, and more than 100 ink samples mean the page
            ' is not blank.
            For Y As Integer = 0 To Page.Height - 1 Step 2
                For X As Integer = 0 To Page.Width - 1 Step 2
                    If Page.GetPixel(X, Y).GetBrightness() < 0.5F Then Ink += 1
                Next
            Next
            Assert.True(Ink > 100, "The preview page is blank.")
        End Using
    End Sub

    ' ---------------------------------------------------------------- designed report (FrmShowReportByConfig)

    <Fact>
    Public Sub DesignedReportShowsTheGridRows()
        Using D As New V
            Dim Name As String = Nothing
            EnterExpenses(D, Name)
            ' WithDesignedReport also runs the form's designed report and returns the tables that
            ' were handed to it.
            Dim Run = ReportRun.Open(Function() New FrmGozareshHazine, WithDesignedReport:=True)
            NoMessages(Run)
            ' The tblData table must hold exactly the grid's rows, and the row for Name, matched
            ' by trimmed Hazine, must carry the 4000 total. A tblDetail table must also be
            ' present.
            Dim Data As DataTable = Run.DesignedReportTables.FirstOrDefault(Function(T) T.TableName = "tblData")
            Assert.NotNull(Data)
            Assert.Equal(Run.Table.Rows.Count, Data.Rows.Count)
            Dim R = Data.AsEnumerable().Where(Function(X) Convert.ToString(X("Hazine")).Trim() = Name).ToArray()
            Assert.Single(R)
            Assert.Equal(4000D, Num(R(0), "Bedehkar"))
            Assert.Contains(Run.DesignedReportTables, Function(T) T.TableName = "tblDetail")
        End Using
    End Sub

End Class
