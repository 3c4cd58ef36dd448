Imports Xunit
Imports InputData

' The buyers' lists (MenuItem0241, 0242, 0244) show each value of a row under its own heading, in the
' row that the entry form adds and in the rows that the list fills.
Public Class ListColumnTests
    <Fact>
    Public Sub BuyersRowsShowEachValueUnderItsHeading()
        Dim B As New Seed
        Dim Kharid As FrmKharid = Open(New FrmKharid With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        Dim Vam As FrmKharidhVam = Open(New FrmKharidhVam With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        Dim SarGhofli As FrmKharidSarGhofli = Open(New FrmKharidSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = Mine(B)})
        Try
            Dim Day As String = Add(New FrmNewKharid With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(Kharid)},
                Sub(F) KharidTests.FillPropertyBuyer(F, B))
            Check(Kharid, "نام خريدار", B, Day)
            Assert.True(Kharid.RefreshData(Kharid.GetSetStrSearch, Kharid.GetSetStrSearch2))
            Check(Kharid, "نام خريدار", B, Day)

            Day = Add(New FrmNewKharidVam With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(Vam)},
                Sub(F) KharidTests.FillLoanBuyer(F, B))
            Check(Vam, "نام متقاضي", B, Day)

            Day = Add(New FrmNewKharidSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(SarGhofli)},
                Sub(F) KharidTests.FillGoodwillBuyer(F, B))
            Check(SarGhofli, "نام متقاضي", B, Day)
        Finally
            Kharid.Close()
            Vam.Close()
            SarGhofli.Close()
        End Try
    End Sub

    ''' <summary>Saves the entry form (filled by Fill) and gives the date it showed.</summary>
    Private Function Add(ByVal NewFrm As Form, ByVal Fill As Action(Of Form)) As String
        Open(NewFrm)
        Fill(NewFrm)
        Dim Day As String = Find(NewFrm, "txtDate").Text
        ClickAnswering(NewFrm, "BtnAccept")
        NewFrm.Close()
        NoErrors()
        Return Day
    End Function

    ''' <summary>The buyer's row shows the date and the name under their headings.</summary>
    Private Sub Check(ByVal List As Form, ByVal NameHeading As String, ByVal B As Seed, ByVal Day As String)
        Dim Itm As ListViewItem = RowWith(Lv(List), B.Person.Family)
        Assert.NotNull(Itm)
        Assert.Equal(Day, Cell(Itm, "تاريخ عمليات"))
        Assert.Equal(B.Person.Name, Cell(Itm, NameHeading))
    End Sub
End Class
