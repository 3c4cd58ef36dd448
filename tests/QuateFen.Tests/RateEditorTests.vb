Imports Xunit

' MenuItem017 commission rates: while another user holds the editor (tblSetting.FlagForNerkh) the
' menu item refuses with a message and leaves no window behind; once the hold is released the same
' menu item opens the editor.
Public Class RateEditorTests
    <Fact>
    Public Sub RateEditorOpensOnceAnotherUsersHoldIsReleased()
        Scalar("UPDATE tblSetting SET FlagForNerkh = 1, UserEditorForNerkh = 'reza' WHERE Id = 1")
        Dim Main As QuateFen.FrmMain = OpenMain()
        Try
            Raise(Main, "MenuItem017_Click")
            Assert.Contains(Messages, Function(M) M.Contains("reza"))
            Assert.Empty(Main.MdiChildren)
            Assert.Equal("reza", Scalar("SELECT UserEditorForNerkh FROM tblSetting WHERE Id = 1"))

            Scalar("UPDATE tblSetting SET FlagForNerkh = 0, UserEditorForNerkh = NULL WHERE Id = 1")
            Raise(Main, "MenuItem017_Click")
            Dim Shown = Main.MdiChildren.Where(Function(C) C.Name = "FrmNerkh1" AndAlso C.Visible)
            Assert.Single(Shown)
        Finally
            For Each C As Form In Main.MdiChildren
                C.Close()
            Next
            Scalar("UPDATE tblSetting SET FlagForNerkh = 0, UserEditorForNerkh = NULL WHERE Id = 1")
            CloseMain(Main)
        End Try
    End Sub
End Class
