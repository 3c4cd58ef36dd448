Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

' Back up and restore: rows deleted after WinBackupOperation's backup come back after
' RestoreProject's restore from that file. Works on a scratch database through the server that the
' settings file (AppSettings.xml) names, the SQL Server stand-in.
Public Class BackupRestoreTests
    ''' <summary>
    ''' The SQL strings below write this name out in brackets, so renaming the scratch database
    ''' means changing them too.
    ''' </summary>
    Private Const DBName As String = "BakRestTest"

    ''' <summary>
    ''' Each call opens its own connection from the settings file's connection string and returns
    ''' the first column of the first row, or Nothing for statements that return no rows.
    ''' </summary>
    Private Shared Function Exec(ByVal Sql As String) As Object
        Using Cn As New SqlConnection(New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    <Fact>
    Public Sub RowsDeletedAfterABackupComeBackAfterARestore()
        ' Dropping first clears a database that a failed run may have left behind, so CREATE
        ' cannot fail on an existing name.
        Exec("DROP DATABASE IF EXISTS [BakRestTest]")
        Exec("CREATE DATABASE [BakRestTest]")
        ' FileName stays empty until a backup returns a path, which lets the Finally block skip
        ' the file cleanup.
        Dim FileName As String = ""
        Try
            Exec("CREATE TABLE [BakRestTest].dbo.[tblTest] (Id INT PRIMARY KEY, Name NVARCHAR(50))")
            ' The N prefix keeps the Unicode names intact, so the last assertion can compare the
            ' restored text exactly.
            Exec("INSERT INTO [BakRestTest].dbo.[tblTest] (Id, Name) VALUES (1, N'علي'), (2, N'رضا'), (3, N'مريم')")
            Dim Folder As String = Path.Combine(Path.GetTempPath(), "BakRestTest") & Path.DirectorySeparatorChar

            FileName = WinBackupOperation.BackupOperation.BackupDatabase(DBName, Folder)
            Assert.True(File.Exists(FileName))
            ' The backup path must be the folder, then the database name, then an underscore.
            Assert.StartsWith(Folder & DBName & "_", FileName)

            ' Only row 1 is kept, so a count of 3 after the restore can only come from the backup
            ' file.
            Exec("DELETE FROM [BakRestTest].dbo.[tblTest] WHERE Id > 1")
            Assert.Equal(1, CInt(Exec("SELECT COUNT(*) FROM [BakRestTest].dbo.[tblTest]")))

            RestoreProject.RestoreOperation.RestoreDatabase(DBName, FileName)
            Assert.Equal(3, CInt(Exec("SELECT COUNT(*) FROM [BakRestTest].dbo.[tblTest]")))
            Assert.Equal("مريم", CStr(Exec("SELECT Name FROM [BakRestTest].dbo.[tblTest] WHERE Id = 3")))
        Finally
            ' The database is dropped even when an assertion failed, so the next run starts from
            ' CREATE.
            Exec("DROP DATABASE IF EXISTS [BakRestTest]")
            If FileName <> "" AndAlso File.Exists(FileName) Then File.Delete(FileName)
        End Try
    End Sub

End Class
