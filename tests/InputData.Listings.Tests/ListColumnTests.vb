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
                Sub(F)
                    Dim N As FrmNewKharid = F
                    SetTag(F, "txtPersons", B.Person)
                    Invoke(F, "Active")
                    N.ArrayOfMantaghe.Add(B.Street)
                    SetTag(F, "txtMantaghe", N.ArrayOfMantaghe)
                    N.ArrayOfMelkType.Add(B.MelkType())
                    SetTag(F, "txtMelkType", N.ArrayOfMelkType)
                    SetText(F, "UltraMskBedRooms", "2")
                    SetText(F, "UltraMskInfrastructureMin", "80")
                    SetText(F, "UltraMskInfrastructureMax", "150")
                    SetText(F, "UltraMskPriceMin", "1000000000")
                    SetText(F, "UltraMskPriceMax", "3000000000")
                End Sub)
            Check(Kharid, "نام خريدار", B, Day)
            Assert.True(Kharid.RefreshData(Kharid.GetSetStrSearch, Kharid.GetSetStrSearch2))
            Check(Kharid, "نام خريدار", B, Day)

            Day = Add(New FrmNewKharidVam With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(Vam)},
                Sub(F)
                    SetTag(F, "txtPersons", B.Person)
                    Invoke(F, "Active")
                    SetText(F, "UltraMskPriceMin", "10000000")
                    SetText(F, "UltraMskPriceMax", "20000000")
                    SetText(F, "UltraMskPriceVamMin", "100000000")
                    SetText(F, "UltraMskPriceVamMax", "200000000")
                End Sub)
            Check(Vam, "نام متقاضي", B, Day)

            Day = Add(New FrmNewKharidSarGhofli With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetLst = Lv(SarGhofli)},
                Sub(F)
                    Dim N As FrmNewKharidSarGhofli = F
                    SetTag(F, "txtPersons", B.Person)
                    Invoke(F, "Active")
                    N.ArrayOfMantaghe.Add(B.Street)
                    SetTag(F, "txtMantaghe", N.ArrayOfMantaghe)
                    SetText(F, "UltraMskAreaMin", "20")
                    SetText(F, "UltraMskAreaMax", "60")
                    SetText(F, "UltraMskPriceMin", "500000000")
                    SetText(F, "UltraMskPriceMax", "900000000")
                End Sub)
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
