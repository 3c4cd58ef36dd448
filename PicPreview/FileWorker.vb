''' <summary>
''' Runs the stored command line through Shell and waits for the started program to exit. It then
''' pauses one second, reports progress 0 to the given BackgroundWorker and rethrows any exception.
''' </summary>
Public Class FileWorker
    Private MyFilePath As String
    Public Sub New(ByVal FilePath As String)
        MyFilePath = FilePath
    End Sub
    Public Sub CountWords(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim cmd As Integer = Shell(MyFilePath, AppWinStyle.MaximizedFocus, True) 'Opens the file
            Threading.Thread.Sleep(1000)

            worker.ReportProgress(0)
        Catch ex As Exception
            Throw
        End Try

    End Sub
End Class
