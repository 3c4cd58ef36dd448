Imports Xunit
Imports InputData
Public Class ZzProbe
    <Fact>
    Public Sub Probe()
        Dim Sql As String = "SELECT SUM(Bedehkar)AS bed, SUM(Bestankar)AS bes," & _
                                      "IdSabteMelk,IdSabteChangeMelk,IdSabtePhone,IdSabteVam,IdSabteSarGhofli, " & _
                                      " IdSabtePishForoosh,IdSabteRahnEjare,SUM(Bedehkar) - SUM(Bestankar) AS BedBes " & _
                                      " FROM dbo.VIEW_Sanad_Moamele WHERE (IdPersons= @IdPersons) and " & _
                                      " ((IdSabteMelk Is Not NULL) Or (IdSabteChangeMelk Is Not NULL) " & _
                                      "Or (IdSabtePhone Is Not NULL) Or (IdSabteVam IS NOT NULL) " & _
                                      "OR(IdSabteSarGhofli IS NOT NULL) OR (IdSabtePishForoosh IS NOT NULL) " & _
                                      "OR (IdSabteRahnEjare IS NOT NULL)) " & _
                                       " And ( SanadDate >= @StartDay And SanadDate <= @EndDay) GROUP BY IdSabteMelk, IdSabteChangeMelk, IdSabtePhone, IdSabteVam, IdSabteSarGhofli, " & _
                                       "IdSabtePishForoosh, IdSabteRahnEjare HAVING " & _
                                       "     (SUM(Bedehkar) - SUM(Bestankar) <> 0)"
        Try
            Dim Cmd As New SqlClient.SqlCommand(Sql, New SqlClient.SqlConnection(ConnStr))
            Cmd.Parameters.AddWithValue("@StartDay", New RequireClass.ClassDateTime().miladi("1405/01/01"))
            Cmd.Parameters.AddWithValue("@EndDay", New RequireClass.ClassDateTime().miladi("1405/12/29"))
            Cmd.Parameters.AddWithValue("@IdPersons", 1D)
            Dim Ds As New DataSet
            Ds.Tables.Add(New DataTable)
            Dim Adp As New SqlClient.SqlDataAdapter(Cmd)
            Adp.Fill(Ds)
            Assert.True(False, "rows=" & Ds.Tables(1).Rows.Count & " start=" & CStr(New RequireClass.ClassDateTime().miladi("1405/01/01")))
        Catch ex As Exception
            Assert.True(False, ex.ToString())
        End Try
    End Sub
End Class
