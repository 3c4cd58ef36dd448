Imports Xunit

' The session's other menu items open their forms (as dialogs or as children of the main window),
' and the window items arrange the children, switch tabbed mode and close them all.
Public Class MenuTests

    ''' <summary>
    ''' Each row pairs a Private click handler with the type name of the form it must show.
    ''' MenuItem052 and MenuItem133 both expect FrmSetting.
    ''' </summary>
    <Theory>
    <InlineData("MenuItem054_Click", "FrmChPass")>
    <InlineData("MenuItem055_Click", "FrmUserManager")>
    <InlineData("MenuItem059_Click", "FrmNewDateGhati")>
    <InlineData("MenuItem052_Click", "FrmSetting")>
    <InlineData("MenuItem133_Click", "FrmSetting")>
    <InlineData("MenuItem053_Click", "FrmPrintShape")>
    <InlineData("MenuItem060_Click", "frmCreateCompany")>
    <InlineData("MenuItem0137_Click", "FrmCompanyManage")>
    <InlineData("MenuItem071_Click", "frmAbout")>
    Public Sub MenuItemOpensItsForm(ByVal Handler As String, ByVal FormName As String)
        Dim Main As QuateFen.FrmMain = OpenMain()
        Try
            Dim Shown As New List(Of String)
            ' Raise runs the handler inside Answering. Each modal window it opens is recorded by
            ' type name and closed, so the handler can return.
            Raise(Main, Handler, Sub(F As Form)
                                     Shown.Add(F.GetType().Name)
                                     F.Close()
                                 End Sub)
            ' Forms opened as MDI children are not modal and never reach the answer callback, so
            ' they are collected here.
            For Each C As Form In Main.MdiChildren
                Shown.Add(C.GetType().Name)
            Next
            Assert.Contains(FormName, Shown)
            ' Answering clears Messages when it starts, so only boxes from this handler count.
            Assert.DoesNotContain(Messages, Function(M) M.StartsWith(DialogDescription.Resources.CaptionError))
        Finally
            For Each C As Form In Main.MdiChildren
                C.Close()
            Next
            ' Clears any tblDateGhati row still marked as edited by the test user, so no row stays
            ' held after the test.
            Scalar("UPDATE tblDateGhati SET UserEditor = NULL WHERE UserEditor = @u", "@u", TestUser)
            CloseMain(Main)
        End Try
    End Sub

    <Fact>
    Public Sub WindowsArrangeSwitchTabbedModeAndClose()
        Dim Main As QuateFen.FrmMain = OpenMain()
        Try
            ' Two handlers that open MDI children. The count of 2 proves both did.
            Raise(Main, "MenuItem0131_Click")
            Raise(Main, "MenuItem014_Click")
            Assert.Equal(2, Main.MdiChildren.Length)
            ' Tabbed mode is on at the start; off, the children can be arranged.
            Dim Tabbed As Object = Field(Main, "UltraTabbedMdiManager1")
            Assert.True(Tabbed.Enabled)
            ' MenuItem064 toggles tabbed mode. Off, it enables MenuItem061 and the arrangement
            ' items run. Toggled on again, MenuItem061 is disabled.
            Raise(Main, "MenuItem064_Click")
            Assert.False(Tabbed.Enabled)
            Assert.True(CType(Field(Main, "MenuItem061"), ToolStripItem).Enabled)
            Raise(Main, "MenuItem061_Click")
            Raise(Main, "MenuItem062_Click")
            Raise(Main, "MenuItem063_Click")
            Raise(Main, "MenuItem064_Click")
            Assert.True(Tabbed.Enabled)
            Assert.False(CType(Field(Main, "MenuItem061"), ToolStripItem).Enabled)
            ' MenuItem065 closes every child. Messages holds only this call's boxes, because Raise
            ' clears it.
            Raise(Main, "MenuItem065_Click")
            Assert.Empty(Main.MdiChildren)
            Assert.Empty(Messages)
        Finally
            CloseMain(Main)
        End Try
    End Sub

End Class
