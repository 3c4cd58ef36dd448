Imports Xunit
Imports WinAppXml.ProjectSecurity

Public Class ChPassTests
    ' MenuItem054: FrmChPass changes the user's own password; the log-in compares PassportCrypt of the typed text with tblUsers.Password.
    <Fact>
    Public Sub ChangedPasswordIsTheOneThatMatchesAtTheNextLogIn()
        ' UniqueName gives a user name no other row has, because the tests share tblUsers with the
        ' program. The row stores PassportCrypt of the old password, since the log-in compares
        ' hashed text, and canChangePass is set.
        Dim User As String = UniqueName("chpass")
        Scalar("INSERT INTO tblUsers (UserName, Password, canChangePass) VALUES (@u, @p, 1)", "@u", User, "@p", New Encrypt().PassportCrypt("old1"))
        Try
            Dim Frm As New ChPass.FrmChPass With {.SetUserName = User}
            Dim Typed As Boolean = False
            ' Driving runs the modal dialog and calls this on each timer tick. Typed makes the
            ' boxes get filled and the button clicked only once, and only after the form is
            ' visible. ClickLater defers the click so that any box it raises runs its own modal
            ' loop.
            Driving(Sub() Frm.ShowDialog(), Sub()
                                                If Typed OrElse Not Frm.Visible Then Exit Sub
                                                Typed = True
                                                Find(Frm, "txtMainPass").Text = "old1"
                                                Find(Frm, "txtChangePass").Text = "new2"
                                                Find(Frm, "TxtChangePassConfirm").Text = "new2"
                                                ClickLater(Frm, "BtnUpdate")
                                            End Sub)
            ' Fails if any answered box carried the error caption.
            NoErrors()
            Dim Stored As String = CStr(Scalar("SELECT Password FROM tblUsers WHERE UserName = @u", "@u", User))
            Assert.Equal(New Encrypt().PassportCrypt("new2"), Stored)
            Assert.NotEqual(New Encrypt().PassportCrypt("old1"), Stored)
        Finally
            ' The user row is removed even when an assertion fails.
            Scalar("DELETE FROM tblUsers WHERE UserName = @u", "@u", User)
        End Try
    End Sub
End Class
