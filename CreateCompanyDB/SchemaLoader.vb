Imports System.Data.SqlClient
Imports System.IO
Imports System.Text

''' <summary>
''' Makes a database from the scripts of the program's Database folder (MariaDB's dialect, run in file
''' name order), sending them statement by statement through the connection's server (the SQL Server
''' stand-in passes them on to MariaDB). The scripts' "DELIMITER x" lines change what ends a statement,
''' as in MariaDB's command-line client.
''' </summary>
Public Class SchemaLoader

    ''' <summary>The Database folder beside the program (or above it, when run from a build folder).</summary>
    Public Shared Function ScriptFolder() As String
        Dim Dir As String = AppDomain.CurrentDomain.BaseDirectory
        For i As Integer = 0 To 6
            If String.IsNullOrEmpty(Dir) Then Exit For
            Dim Candidate As String = Path.Combine(Dir, "Database")
            If Directory.Exists(Candidate) AndAlso Directory.GetFiles(Candidate, "*.sql").Length > 0 Then Return Candidate
            Dir = Path.GetDirectoryName(Dir.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar))
        Next
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database")
    End Function

    ''' <summary>The statements of one script, without the DELIMITER lines and without comments.</summary>
    Public Shared Function SplitStatements(ByVal Script As String) As List(Of String)
        Dim Result As New List(Of String)
        Dim Delimiter As String = ";"
        Dim Current As New StringBuilder
        Dim i As Integer = 0
        Dim n As Integer = Script.Length
        Dim AtLineStart As Boolean = True
        While i < n
            If AtLineStart Then
                ' A DELIMITER command takes its whole line.
                Dim LineEnd As Integer = Script.IndexOf(ChrW(10), i)
                If LineEnd < 0 Then LineEnd = n
                Dim Line As String = Script.Substring(i, LineEnd - i).Trim()
                If Line.StartsWith("DELIMITER ", StringComparison.OrdinalIgnoreCase) Then
                    Delimiter = Line.Substring(10).Trim()
                    i = LineEnd + 1
                    Continue While
                End If
                AtLineStart = False
            End If
            Dim c As Char = Script(i)
            If c = "'"c OrElse c = """"c OrElse c = "`"c Then
                ' A quoted text or name, with its doubled or escaped quotes.
                Dim j As Integer = i + 1
                While j < n
                    If Script(j) = "\"c AndAlso c <> "`"c Then
                        j += 2
                        Continue While
                    End If
                    If Script(j) = c Then
                        If j + 1 < n AndAlso Script(j + 1) = c Then
                            j += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    j += 1
                End While
                j = Math.Min(j, n - 1)
                Current.Append(Script, i, j - i + 1)
                i = j + 1
                Continue While
            End If
            If (c = "-"c AndAlso i + 1 < n AndAlso Script(i + 1) = "-"c) OrElse c = "#"c Then
                While i < n AndAlso Script(i) <> ChrW(10)
                    i += 1
                End While
                Continue While
            End If
            If c = "/"c AndAlso i + 1 < n AndAlso Script(i + 1) = "*"c Then
                Dim EndComment As Integer = Script.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(EndComment < 0, n, EndComment + 2)
                Current.Append(" "c)
                Continue While
            End If
            If String.CompareOrdinal(Script, i, Delimiter, 0, Delimiter.Length) = 0 Then
                AddStatement(Result, Current)
                i += Delimiter.Length
                Continue While
            End If
            Current.Append(c)
            If c = ChrW(10) Then AtLineStart = True
            i += 1
        End While
        AddStatement(Result, Current)
        Return Result
    End Function

    Private Shared Sub AddStatement(ByVal Result As List(Of String), ByVal Current As StringBuilder)
        Dim S As String = Current.ToString().Trim()
        If S <> "" Then Result.Add(S)
        Current.Length = 0
    End Sub

    ''' <summary>
    ''' Runs every script of Folder, in file name order, on ConnStr's database. Stops at the first
    ''' statement that fails and throws its error with the file's name.
    ''' </summary>
    Public Shared Sub LoadScripts(ByVal ConnStr As String, ByVal Folder As String)
        Dim Files() As String = Directory.GetFiles(Folder, "*.sql")
        Array.Sort(Files, StringComparer.Ordinal)
        If Files.Length = 0 Then Throw New FileNotFoundException("فايلهاي ساخت بانك اطلاعاتي يافت نشد.", Folder)
        Using Cnn As New SqlConnection(ConnStr)
            Cnn.Open()
            For Each FileName As String In Files
                For Each Statement As String In SplitStatements(File.ReadAllText(FileName, Encoding.UTF8))
                    Using Cmd As New SqlCommand(Statement, Cnn)
                        Cmd.CommandTimeout = 300
                        Try
                            Cmd.ExecuteNonQuery()
                        Catch ex As SqlException
                            Throw New InvalidOperationException(Path.GetFileName(FileName) & ": " & ex.Message, ex)
                        End Try
                    End Using
                Next
            Next
        End Using
    End Sub
End Class
