Imports Xunit

' The start: the log-in form refuses a wrong password and lets the shipped administrator in; the
' main window, given the log-in's session in Tag, opens with its menus, its explorer bar and the
' Shamsi date in its status bar.
Public Class StartTests

    <Fact>
    Public Sub LoginThenMainWindow()
        ' The log-in form is shown with Show, not ShowDialog, so Answering's timer handles only
        ' the boxes it opens.
        Dim Login As New QuateFen.frmLogin
        Dim Main As QuateFen.FrmMain = Nothing
        Try
            Answering(Sub()
                          Login.Show()
                          Pump(200)
                      End Sub)
            Find(Login, "txtUserName").Text = "admin"
            Find(Login, "txtPassword").Text = "wrong"
            ' Messages was cleared by this Answering call, so Assert.Single sees exactly the
            ' wrong-password box, which the timer answered OK.
            Answering(Sub() Click(Login, "BtnOk"))
            Assert.Single(Messages)
            Assert.Contains("رمز عبور اشتباه", Messages(0))
            ' A refused log-in leaves Tag Nothing. A successful one puts a UserSession there.
            Assert.Null(Login.Tag)

            Find(Login, "txtPassword").Text = "admin"
            Answering(Sub() Click(Login, "BtnOk"))
            Assert.Empty(Messages)
            Assert.Equal(DialogResult.OK, Login.DialogResult)
            Dim Session As QuateFen.UserSession = CType(Login.Tag, QuateFen.UserSession)
            Assert.Equal("admin", Session.UserName)
            ' The year is compared after Trim, so padding in IdSal does not fail the check.
            Assert.Equal(SalId, Trim(CStr(Session.IdSal)))

            Main = New QuateFen.FrmMain
            ' The main window takes its session from Tag, the same way OpenMain gives it.
            Main.Tag = Login.Tag
            Answering(Sub()
                          Main.Show()
                          ' Pump keeps the message loop running for 1.5 s, while Load runs and any
                          ' box it opens is answered.
                          Pump(1500)
                      End Sub)
            Assert.Empty(Messages)
            Assert.Contains("admin", Main.Text)
            Dim Menu As MenuStrip = CType(Field(Main, "mnuMain"), MenuStrip)
            Assert.Equal(9, Menu.Items.Count)
            Assert.True(CType(Field(Main, "MenuItem28"), ToolStripItem).Enabled)
            Dim Groups As Integer = 0
            ' Every explorer group is walked and no item may have blank text. At least one group
            ' must exist.
            For Each G As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup In CType(Field(Main, "InfraExplorerBar"), Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar).Groups
                Groups += 1
                For Each Itm As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem In G.Items
                    Assert.False(String.IsNullOrEmpty(Itm.Text), "blank explorer item in " & G.Text)
                Next
            Next
            Assert.True(Groups > 0)
            Dim Pc As New Globalization.PersianCalendar
            ' Persian date with a four-digit year and two-digit month and day. Year 1405, month 9,
            ' day 5 gives "1405/09/05".
            Dim Today As String = Pc.GetYear(Date.Now).ToString("0000") & "/" & Pc.GetMonth(Date.Now).ToString("00") & "/" & Pc.GetDayOfMonth(Date.Now).ToString("00")
            Assert.Equal(Today, CType(Field(Main, "TSSLDate"), ToolStripItem).Text)
            ' The text must start with one or two hour digits, a colon and two minute digits.
            Assert.Matches("^\d{1,2}:\d{2}", CType(Field(Main, "TSSLTime"), ToolStripItem).Text)
        Finally
            ' Main stays Nothing if an assertion failed before it was created.
            If Main IsNot Nothing Then CloseMain(Main)
            Login.Dispose()
        End Try
    End Sub

End Class
