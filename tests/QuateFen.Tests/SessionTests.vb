Imports Xunit

' The session jobs of the main window that run without another program: the exit dialog's choices,
' keeping the program in memory, changing the working year, and the timers (a lost connection, a
' user disconnected elsewhere, the lock).
Public Class SessionTests

    Private Shared Function Choosing(ByVal Button As String) As Action(Of Form)
        Return Sub(F As Form)
                   If F.GetType().Name = "FrmExitWithBackup" Then Click(F, Button) Else F.Close()
               End Sub
    End Function

    <Fact>
    Public Sub ExitDialogChoices()
        Dim Main As QuateFen.FrmMain = OpenMain()
        Try
            ' Cancel: the window stays.
            Raise(Main, "MenuItem28_Click", Choosing("BtnCancel"))
            Assert.True(Main.Visible AndAlso Not Main.IsDisposed)
            ' Change user: the window closes (after its exit question) and the log-in comes again.
            Raise(Main, "MenuItem28_Click", Choosing("BtnChangeUser"))
            Assert.True(Main.IsDisposed OrElse Not Main.Visible)
            Assert.True(RequireClass.LoginStateManagement.RahAndazieMojadad)
            Assert.Contains(Messages, Function(M) M.Contains("قصد خروج"))
            Assert.False(CBool(Connected(TestUser)))
        Finally
            RequireClass.LoginStateManagement.RahAndazieMojadad = False
            CloseMain(Main)
        End Try
        ' Exit: the window closes and no new log-in is asked for.
        Main = OpenMain()
        Try
            Assert.True(CBool(Connected(TestUser)))
            Raise(Main, "MenuItem28_Click", Choosing("BtnExit"))
            Assert.True(Main.IsDisposed OrElse Not Main.Visible)
            Assert.False(RequireClass.LoginStateManagement.RahAndazieMojadad)
            Assert.False(CBool(Connected(TestUser)))
        Finally
            CloseMain(Main)
        End Try
    End Sub

    <Fact>
    Public Sub KeepInMemoryAndLogInAgain()
        Dim Main As QuateFen.FrmMain = OpenMain()
        Try
            Raise(Main, "MenuItem17_Click")
            Assert.False(Main.Visible)
            Dim Notify As NotifyIcon = CType(Field(Main, "NotifyIconMain"), NotifyIcon)
            Assert.True(Notify.Visible)
            ' The tray item asks the user's password again (the user name is given).
            Dim Asked As String = Nothing
            Raise(Main, "MenuNotifyOutMemory_Click", Sub(F As Form)
                                                         Asked = Find(F, "txtUserName").Text
                                                         Find(F, "txtPassword").Text = TestUser
                                                         Click(F, "BtnOk")
                                                     End Sub)
            Assert.Equal(TestUser, Asked)
            Assert.True(Main.Visible)
            Assert.False(Notify.Visible)
        Finally
            CloseMain(Main)
        End Try
    End Sub

    <Fact>
    Public Sub ChangeWorkingYear()
        ' The session starts in another year; the dialog offers the years and the active one is taken.
        Dim Main As QuateFen.FrmMain = OpenMain("1404")
        Try
            Assert.Equal("1404", Main.GetSetNewSalId)
            Raise(Main, "MenuItem291_Click", Sub(F As Form)
                                                 Dim Lv As ListView = CType(Find(F, "LVSal"), ListView)
                                                 For Each Itm As ListViewItem In Lv.Items
                                                     Itm.Selected = (Itm.Text = SalId)
                                                 Next
                                                 Click(F, "BtnAccept")
                                             End Sub)
            Assert.Equal(SalId, Main.GetSetNewSalId)
            Assert.Equal(SalId, CStr(CType(Main.Tag, QuateFen.UserSession).IdSal))
            Assert.Contains(SalId, Main.Text)
        Finally
            CloseMain(Main)
        End Try
    End Sub

    <Fact>
    Public Sub LostConnectionOpensConnectDialog()
        Dim Main As QuateFen.FrmMain = OpenMain()
        Try
            Dim F As Reflection.FieldInfo = GetType(QuateFen.FrmMain).GetField("ConnStr", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            F.SetValue(Main, "Data Source=127.0.0.1,1;Initial Catalog=Amlak;User ID=sa;Password=sa;Connect Timeout=2")
            Dim Opened As Boolean = False
            ' The dialog offers the settings' connection, which opens: it becomes the window's.
            Raise(Main, "TimerConnect_Tick", Sub(D As Form)
                                                 Opened = D.GetType().Name = "FrmConnectDialog"
                                                 Click(D, "BtnConnect")
                                             End Sub)
            Assert.True(Opened)
            Assert.Equal(ConnStr, CStr(F.GetValue(Main)))
            Assert.True(CType(Field(Main, "TimerConnect"), Timer).Enabled)
            Assert.True(Main.Visible)
        Finally
            CloseMain(Main)
        End Try
    End Sub

    <Fact>
    Public Sub UserDisconnectedElsewhereIsLoggedOut()
        Dim Main As QuateFen.FrmMain = OpenMain()
        Try
            ' The start left the user's connected state in place.
            Assert.True(CBool(Connected(TestUser)))
            Raise(Main, "TimerCheckActiveUser_Tick")
            Assert.True(Main.Visible)
            Scalar("UPDATE tblUserState SET IsConnected = 0 WHERE UserName = @u", "@u", TestUser)
            Raise(Main, "TimerCheckActiveUser_Tick")
            Assert.Contains(Messages, Function(M) M.Contains("قطع شده"))
            Assert.True(Main.IsDisposed OrElse Not Main.Visible)
        Finally
            CloseMain(Main)
        End Try
    End Sub

    <Fact>
    Public Sub LockIsNotFoundAndTheWindowCloses()
        ' The lock's stand-in reports no lock, here or on the network.
        Assert.False(LockData.UsbLock.Find())
        Dim Lock As New LockData.FrmLock
        Assert.False(Lock.CheckConnect())
        Assert.False(Lock.CheckConnectByNet(Environment.MachineName))
        Lock.Dispose()
        Dim State As Reflection.FieldInfo = GetType(QuateFen.FrmMain).Assembly.GetType("QuateFen.StartUp").GetField("reg_State")
        Dim Main As QuateFen.FrmMain = OpenMain()
        Try
            ' While reg_State asks for no check, the tick leaves the window alone.
            Raise(Main, "TimerLD_Tick")
            Assert.True(Main.Visible)
            State.SetValue(Nothing, 2)
            Raise(Main, "TimerLD_Tick")
            Assert.Contains(Messages, Function(M) M.Contains("قفل"))
            Assert.True(Main.IsDisposed OrElse Not Main.Visible)
        Finally
            State.SetValue(Nothing, 0)
            CloseMain(Main)
        End Try
    End Sub

End Class
