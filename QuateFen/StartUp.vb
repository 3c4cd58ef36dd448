Imports RequireClass

''' <summary>
''' The program's start: the log-in form, then the main window with the session the log-in gave
''' (FrmMain reads Tag.UserName, Tag.IdSal and Tag.IdCompany). When the main window closes through
''' the exit dialog's change-user choice (LoginStateManagement.RahAndazieMojadad), the log-in form
''' comes back.
''' </summary>
Module StartUp

    ''' <summary>
    ''' The program's registration state. FrmMain's TimerLD checks the lock when it is 2 or 4; the
    ''' start sets nothing here.
    ''' </summary>
    Public reg_State As Integer

    <STAThread()> _
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Do
            LoginStateManagement.RahAndazieMojadad = False
            Dim Login As New frmLogin
            If Login.ShowDialog() <> DialogResult.OK Then Exit Do
            Dim MainWindow As New FrmMain
            MainWindow.Tag = Login.Tag
            Login.Dispose()
            Application.Run(MainWindow)
            If MainWindow.ExitByCancelLogin Then Exit Do
        Loop While LoginStateManagement.RahAndazieMojadad
    End Sub

End Module
