Imports System.Data.SqlClient
Imports RequireClass
Imports WinAppXml.ProjectSecurity

''' <summary>
''' The agencies (companies) of the program: one row each in tblCoPro of the database the settings
''' file names (the first agency, Id 1, works in that database itself); agency N (N &gt; 1) works in
''' its own database DBManagement.DBName &amp; N, as the main window's CreateCompany names it.
''' </summary>
Public Class CompanyStore

    ''' <summary>The settings file's own database, also while the session works in another agency's.</summary>
    Public Shared Function MainConnStr() As String
        Return New ConfigConnection().GetSettings().AppSettings(WinAppXml.AppSettings.ConnectionStringKey).Value
    End Function

    ''' <summary>The database of agency Id.</summary>
    Public Shared Function DatabaseName(ByVal Id As Decimal) As String
        If Id = 1 Then Return DBManagement.DBName
        Return DBManagement.DBName & Id
    End Function

    ''' <summary>ConnStr pointed at another database of the same server.</summary>
    Public Shared Function ConnStrFor(ByVal ConnStr As String, ByVal Database As String) As String
        Return WinAppXml.AppSettings.WithDatabase(ConnStr, Database)
    End Function

    ''' <summary>Id, CName of every agency, by Id.</summary>
    Public Shared Function LoadCompanies() As DataTable
        Dim Dt As New DataTable
        Using Cnn As New SqlConnection(MainConnStr())
            Using Da As New SqlDataAdapter("SELECT Id, CName FROM tblCoPro ORDER BY Id", Cnn)
                Da.Fill(Dt)
            End Using
        End Using
        Return Dt
    End Function

    Public Shared Function NextId() As Decimal
        Using Cnn As New SqlConnection(MainConnStr())
            Using Cmd As New SqlCommand("SELECT MAX(Id) FROM tblCoPro", Cnn)
                Cnn.Open()
                Dim V As Object = Cmd.ExecuteScalar()
                If V Is Nothing OrElse IsDBNull(V) Then Return 1
                Return CDec(V) + 1
            End Using
        End Using
    End Function

    ''' <summary>Adds agency Id's row to tblCoPro of ConnStr's database.</summary>
    Public Shared Sub InsertRow(ByVal ConnStr As String, ByVal Id As Decimal, ByVal CName As String)
        Using Cnn As New SqlConnection(ConnStr)
            Using Cmd As New SqlCommand("INSERT INTO tblCoPro (Id, CName, IsDate, IsPCount, RDownCenter, RDownLeft, RDownRight) " &
                                        "VALUES (@Id, @CName, 1, 1, '', '', '')", Cnn)
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = Id
                Cmd.Parameters.Add("@CName", SqlDbType.NVarChar, 200).Value = CName
                Cnn.Open()
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Renames agency Id in ConnStr's database.</summary>
    Public Shared Sub Rename(ByVal ConnStr As String, ByVal Id As Decimal, ByVal CName As String)
        Using Cnn As New SqlConnection(ConnStr)
            Using Cmd As New SqlCommand("UPDATE tblCoPro SET CName = @CName WHERE Id = @Id", Cnn)
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = Id
                Cmd.Parameters.Add("@CName", SqlDbType.NVarChar, 200).Value = CName
                Cnn.Open()
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Makes a new agency: its database (CREATE DATABASE, then the Database scripts), its row there
    ''' and its row in the list of agencies. Returns the new agency's Id.
    ''' </summary>
    Public Shared Function CreateCompany(ByVal CName As String) As Decimal
        Dim Main As String = MainConnStr()
        Dim Id As Decimal = Math.Max(NextId(), 2D)
        Dim DbName As String = DatabaseName(Id)
        Using Cnn As New SqlConnection(Main)
            Using Cmd As New SqlCommand("CREATE DATABASE [" & DbName.Replace("]", "]]") & "]", Cnn)
                Cnn.Open()
                Cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim CompanyConn As String = ConnStrFor(Main, DbName)
        Try
            SchemaLoader.LoadScripts(CompanyConn, SchemaLoader.ScriptFolder())
            InsertRow(CompanyConn, Id, CName)
        Catch
            ' A half-made database is removed, so the agency can be made again.
            Try
                SqlConnection.ClearAllPools()
                Using Cnn As New SqlConnection(Main)
                    Using Cmd As New SqlCommand("DROP DATABASE [" & DbName.Replace("]", "]]") & "]", Cnn)
                        Cnn.Open()
                        Cmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch
            End Try
            Throw
        End Try
        InsertRow(Main, Id, CName)
        Return Id
    End Function
End Class
