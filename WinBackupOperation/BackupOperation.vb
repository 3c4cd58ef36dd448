Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports RequireClass

''' <summary>
''' Backs up the agency's database. FrmMain.BackupAndReturn starts it with five quoted arguments: a
''' fixed token, the database name, the folder, the exit model (numeric CssEnum.ExitModel) and the
''' program's file name. The server writes the backup into that folder (name and Shamsi date); then,
''' unless the user chose to leave the program, the program starts again.
''' </summary>
Public Module BackupOperation

    Sub Main()
        If RunsFromOwnFolder() Then Backup()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub Backup()
        Application.EnableVisualStyles()
        Dim Args As String() = ReadArguments(5)
        If Args Is Nothing Then
            DialogDescription.Show.InfoMsgBox("اين برنامه از داخل نرم افزار اجرا مي شود.")
            Exit Sub
        End If
        Dim DBName As String = Args(1), Folder As String = BackupFolder(Args(2)), ProgramFile As String = Args(4)
        Dim Model As CssEnum.ExitModel = CType(CInt(Args(3)), CssEnum.ExitModel)

        Try
            Dim FileName As String = BackupDatabase(DBName, Folder)
            DialogDescription.Show.InfoMsgBox("پشتيبان گيري از اطلاعات با موفقيت انجام شد." & vbCrLf & FileName)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام پشتيبان گيري از اطلاعات")
        End Try

        ' "Exit and back up" (OnlyExit) and a plain exit leave the program closed; the back-up menu
        ' (Cancel) and the change-user choices return to it.
        Select Case Model
            Case CssEnum.ExitModel.OnlyExit, CssEnum.ExitModel.ExitAndClose
            Case Else
                StartProgram(ProgramFile)
        End Select
    End Sub

    ''' <summary>Has the server back DBName up into Folder, named with the Shamsi date and time; returns the file's name.</summary>
    Public Function BackupDatabase(ByVal DBName As String, ByVal Folder As String) As String
        Dim PC As New PersianCalendar, Now_ As DateTime = DateTime.Now
        Dim FileName As String = InFolder(Folder, String.Format("{0}_{1:0000}-{2:00}-{3:00}_{4:HHmmss}.bak",
                                          DBName, PC.GetYear(Now_), PC.GetMonth(Now_), PC.GetDayOfMonth(Now_), Now_))
        If Folder <> "" Then IO.Directory.CreateDirectory(Folder)
        Execute("BACKUP DATABASE " & QuoteName(DBName) & " TO DISK = " & QuoteText(FileName))
        Return FileName
    End Function

End Module
