Imports Xunit
Imports WinReport
Imports V = WinReport.Tests.Vouchers

' The persons' detail report (MenuItem0442) shows the voucher's date as a Shamsi date under "تاريخ سند".
Public Class DetailDateTests
    <Fact>
    Public Sub PersonDetailShowsShamsiDates()
        Using D As New V
            Dim IdPerson As Long = D.NewPerson(D.Tag, "شخص")
            Dim IdCashier As Long = D.NewCashier(D.Tag, "صندوق")
            ' One voucher puts 5000 on the person's line and 5000 on the cashier's line, in
            ' opposite columns, so the person gets a single detail row.
            D.NewSanad(New Date(2026, 5, 10), "بدهي", V.Person(IdPerson, 5000, 0), V.Cashier(IdCashier, 0, 5000))
            Dim Run = ReportRun.Open(Function() New FrmGozareshMandePersonsRiz)
            Assert.True(Run.Messages.Count = 0, "Messages: " & String.Join(" / ", Run.Messages))
            ' Rows compares the trimmed "Persons" value with the tag-prefixed name, so rows from
            ' other data in the shared database are not counted.
            Dim R = Run.Rows("Persons", D.Tag & " شخص")
            Assert.Single(R)
            Dim Col As DataColumn = Run.Table.Columns.Cast(Of DataColumn)().Single(Function(C) C.Caption = "تاريخ سند")
            ' The date column is found by its caption, and the voucher's Gregorian date must come
            ' back as Shamsi text.
            Assert.Equal("1405/02/20", Convert.ToString(R(0)(Col)))
        End Using
    End Sub
End Class
