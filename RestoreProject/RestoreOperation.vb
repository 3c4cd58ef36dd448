Imports System.IO
Imports System.Runtime.CompilerServices

''' <summary>
''' Restores the agency's database from a backup. FrmMain's MenuItem057 starts it with four quoted
''' arguments: a fixed token, the database name, the backup folder and the program's file name. The
''' user picks a backup file in that folder, the server restores the database from it, and the
''' program starts again.
''' </summary>
Public Module RestoreOperation

    Sub Main()
        If RunsFromOwnFolder() Then Restore()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub Restore()
        Application.EnableVisualStyles()
        Dim Args As String() = ReadArguments(4)
        If Args Is Nothing Then
            DialogDescription.Show.InfoMsgBox("اين برنامه از داخل نرم افزار اجرا مي شود.")
            Exit Sub
        End If
        Dim DBName As String = Args(1), Folder As String = BackupFolder(Args(2)), ProgramFile As String = Args(3)

        Using Dlg As New OpenFileDialog
            Dlg.Title = "انتخاب فايل پشتيبان"
            Dlg.Filter = "فايل پشتيبان (*.bak)|*.bak|همه فايلها (*.*)|*.*"
            If Directory.Exists(Folder) Then Dlg.InitialDirectory = Folder
            If Dlg.ShowDialog() = DialogResult.OK AndAlso _
               DialogDescription.Show.QuestionMsgBox("اطلاعات فعلي " & DBName & " با اطلاعات فايل پشتيبان جايگزين مي شود. آيا ادامه مي دهيد؟") = DialogResult.OK Then
                Try
                    RestoreDatabase(DBName, Dlg.FileName)
                    DialogDescription.Show.InfoMsgBox("بازيابي اطلاعات با موفقيت انجام شد.")
                Catch ex As Exception
                    DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بازيابي اطلاعات")
                End Try
            End If
        End Using
        StartProgram(ProgramFile)
    End Sub

    ''' <summary>Has the server restore DBName from the backup file FileName, in place of what it holds.</summary>
    Public Sub RestoreDatabase(ByVal DBName As String, ByVal FileName As String)
        ' The database being restored must not be this connection's own.
        Execute("USE master", "RESTORE DATABASE " & QuoteName(DBName) & " FROM DISK = " & QuoteText(FileName) & " WITH REPLACE")
    End Sub

End Module
