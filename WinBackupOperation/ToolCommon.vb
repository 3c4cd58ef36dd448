Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' What the two tools that the program starts share (WinBackupOperation and RestoreProject, which
''' compiles this file too): the quoted arguments the program passes, one T-SQL batch sent with the
''' program's own connection string, and starting the program again.
''' </summary>
Friend Module ToolCommon

    ''' <summary>
    ''' True when this tool runs from its own folder. The program names the tool as StartupPath &amp;
    ''' "\Tool.exe"; where "\" is no folder separator (Mono), the run time then takes the folder above
    ''' for the tool's and finds neither the libraries nor the settings beside it. Then the tool starts
    ''' itself again by its real path with the same arguments (a closing "\" doubled, so that it does not
    ''' escape the quote), and this run ends. Sub Main touches no library's type itself, so that
    ''' this runs before any is needed.
    ''' </summary>
    Function RunsFromOwnFolder() As Boolean
        Dim Own As String = GetType(ToolCommon).Assembly.Location.Replace("\"c, Path.DirectorySeparatorChar)
        If String.Equals(Path.GetDirectoryName(Own).TrimEnd(Path.DirectorySeparatorChar),
                         AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar), StringComparison.OrdinalIgnoreCase) Then Return True
        Process.Start(Own, String.Join(" ", Environment.GetCommandLineArgs().Skip(1).Select(Function(A) """" & A & New String("\"c, A.Length - A.TrimEnd("\"c).Length) & """")))
        Return False
    End Function

    ''' <summary>
    ''' The Count arguments the program passed, or Nothing when there are not that many. The program
    ''' quotes each one and ends a folder with "\", so the usual split can read that quote as escaped;
    ''' then the arguments are taken from between the quotes of the raw command line.
    ''' </summary>
    Function ReadArguments(ByVal Count As Integer) As String()
        Dim Args As String() = Environment.GetCommandLineArgs().Skip(1).ToArray()
        If Args.Length = Count Then Return Args
        Dim Parts As String() = Environment.CommandLine.Split(""""c).Select(Function(P) P.Trim()).Where(Function(P) P <> "").ToArray()
        If Parts.Length > Count Then Return Parts.Skip(Parts.Length - Count).ToArray()
        Return Nothing
    End Function

    ''' <summary>The backup folder the program passed; none (its settings name no folder) is the program's own Backup folder.</summary>
    Function BackupFolder(ByVal Folder As String) As String
        If Folder.Trim() <> "" Then Return Folder
        Return Path.Combine(Application.StartupPath, "Backup") & Path.DirectorySeparatorChar
    End Function

    ''' <summary>The backup file's full name as the server will read it: Folder (as the program wrote it) and FileName.</summary>
    Function InFolder(ByVal Folder As String, ByVal FileName As String) As String
        If Folder = "" OrElse Folder.EndsWith("\") OrElse Folder.EndsWith("/") Then Return Folder & FileName
        Return Folder & "\" & FileName
    End Function

    ''' <summary>Runs each statement, in order, through SqlClient with the connection string of the program's settings file.</summary>
    Sub Execute(ByVal ParamArray Statements() As String)
        Using Cn As New SqlConnection(New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)
            Cn.Open()
            For Each Sql As String In Statements
                Using Cmd As New SqlCommand(Sql, Cn)
                    Cmd.CommandTimeout = 0
                    Cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>[Name] as T-SQL writes a database name.</summary>
    Function QuoteName(ByVal Name As String) As String
        Return "[" & Name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>N'Text' as T-SQL writes a string literal (BACKUP/RESTORE take the disk as a literal).</summary>
    Function QuoteText(ByVal Text As String) As String
        Return "N'" & Text.Replace("'", "''") & "'"
    End Function

    ''' <summary>Starts the program (its file name as passed) from this tool's own folder.</summary>
    Sub StartProgram(ByVal ProgramFile As String)
        Try
            Dim Info As New ProcessStartInfo(Path.Combine(Application.StartupPath, ProgramFile))
            Info.UseShellExecute = False
            Info.WorkingDirectory = Application.StartupPath
            Process.Start(Info)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام اجراي مجدد نرم افزار")
        End Try
    End Sub

End Module
