Imports System.Data.SqlClient
Imports Xunit

' MenuItem060 (CreateCompanyDB.frmCreateCompany) makes a new agency: its own database Amlak<N> made
' from the program's Database scripts through the server, its row there and in the list of
' agencies; MenuItem0137 (CompanyManage.FrmCompanyManage) lists it.
Public Class CompanyTests

    <Fact>
    Public Sub NewAgencyGetsItsOwnDatabaseAndIsListed()
        Dim Name As String = UniqueName("آژانس ")
        Dim Id As Decimal = 0
        Dim Main As QuateFen.FrmMain = LoggedIn(Session("admin"))
        Try
            Driving(Sub() MenuOf(Main, "MenuItem060").PerformClick(), "frmCreateCompany",
                    Sub(F)
                        SetText(F, "txtName", Name)
                        CType(Find(F, "BtnAccept"), Button).PerformClick()
                        ' Id stays 0 when the form sets no Tag; the assert below then fails and
                        ' shows the collected messages.
                        If F.Tag IsNot Nothing Then Id = CDec(F.Tag)
                    End Sub)
            NoErrors()
            Assert.True(Id > 1, "no agency was made: " & String.Join(" | ", Messages))
            Dim Db As String = "Amlak" & Id
            ' Its own database holds the program's tables with their first rows and its own row.
            Dim B As New SqlConnectionStringBuilder(ConnStr) With {.InitialCatalog = Db}
            Using Cn As New SqlConnection(B.ConnectionString)
                Cn.Open()
                Using Cmd As New SqlCommand("SELECT CName FROM tblCoPro WHERE Id = @id", Cn)
                    Cmd.Parameters.AddWithValue("@id", Id)
                    Assert.Equal(Name, CStr(Cmd.ExecuteScalar()))
                End Using
                ' Exactly one admin user: the new database got its first rows, with no duplicate.
                Using Cmd As New SqlCommand("SELECT COUNT(*) FROM tblUsers WHERE UserName = 'admin'", Cn)
                    Assert.Equal(1, CInt(Cmd.ExecuteScalar()))
                End Using
            End Using
            ' The agency also has a row in the database ConnStr names, which is where the agency
            ' list is read.
            Assert.Equal(Name, CStr(Scalar("SELECT CName FROM tblCoPro WHERE Id = @id", "@id", Id)))

            Dim Rows As New List(Of String)
            Driving(Sub() MenuOf(Main, "MenuItem0137").PerformClick(), "FrmCompanyManage",
                    Sub(F)
                        For Each Itm As ListViewItem In CType(Find(F, "LVData"), ListView).Items
                            ' Columns 1 to 3 are joined with single spaces. For Id 5 and a name
                            ' "آژانس 1a2b3c4d", the expected entry is "5 آژانس 1a2b3c4d Amlak5";
                            ' the space inside the name comes from UniqueName's prefix.
                            Rows.Add(Itm.SubItems(1).Text & " " & Itm.SubItems(2).Text & " " & Itm.SubItems(3).Text)
                        Next
                        F.Close()
                    End Sub)
            NoErrors()
            Assert.Contains(Id & " " & Name & " " & Db, Rows)
        Finally
            ' As in the agency tests: pooled connections are cleared before the drop, then the row
            ' is removed from the list.
            If Id > 1 Then
                SqlConnection.ClearAllPools()
                Exec("DROP DATABASE IF EXISTS [Amlak" & Id & "]")
                Exec("DELETE FROM tblCoPro WHERE Id = @id", "@id", Id)
            End If
            Main.Dispose()
        End Try
    End Sub
End Class
