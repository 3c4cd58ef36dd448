Imports Xunit

' MenuItem291: frmChangeActiveYear picks the working year; it becomes the active one (tblSal) and
' the main window's session, year and title follow.
Public Class YearTests

    ''' <summary>
    ''' The year row is created directly in tblSal and removed again in the Finally block, so the
    ''' test leaves the table as it found it.
    ''' </summary>
    <Fact>
    Public Sub ChangingTheWorkingYearMovesTheMainWindowToIt()
        ' The active year is read before anything changes so that the Finally block can make it
        ' the only active year again, whether or not an assertion failed.
        Dim Previous As String = ActiveSal()
        Dim NewSal As String = "1498"
        ' A row left behind by an earlier failed run is deleted first, so the insert cannot clash
        ' with it.
        Exec("DELETE FROM tblSal WHERE Id = @id", "@id", NewSal)
        ' The year goes in inactive, so only the form's accept can make it active.
        Exec("INSERT INTO tblSal (Id, StartDay, EndDay, IsActive) VALUES (@id, '2019-03-21', '2020-03-19', 0)", "@id", NewSal)
        Dim Main As QuateFen.FrmMain = LoggedIn(Session("admin"))
        Try
            Dim Shown As New List(Of String)
            ' Every listed row is recorded as "id start", and only the NewSal row is left selected
            ' before BtnAccept.
            Driving(Sub() MenuOf(Main, "MenuItem291").PerformClick(), "frmChangeActiveYear",
                    Sub(F)
                        Dim L As ListView = CType(Find(F, "LVSal"), ListView)
                        For Each Itm As ListViewItem In L.Items
                            Shown.Add(Itm.Text & " " & Itm.SubItems(1).Text)
                            Itm.Selected = (Itm.Text = NewSal)
                        Next
                        CType(Find(F, "BtnAccept"), Button).PerformClick()
                    End Sub)
            NoErrors()
            ' The year's start is shown in the Shamsi calendar.
            Assert.Contains(NewSal & " 1398/01/01", Shown)
            Assert.Equal(NewSal, CStr(Main.Tag.IdSal))
            Assert.Equal(NewSal, Main.GetSetNewSalId)
            Assert.Contains(NewSal, Main.Text)
            Assert.Equal(NewSal, ActiveSal())
            ' Exactly one row may stay active, so the form must also clear the year that was
            ' active before.
            Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM tblSal WHERE IsActive = 1")))
        Finally
            ' A single CASE update sets IsActive to 1 on the Previous row and to 0 on every other
            ' row.
            Exec("UPDATE tblSal SET IsActive = CASE WHEN Id = @id THEN 1 ELSE 0 END", "@id", Previous)
            Exec("DELETE FROM tblSal WHERE Id = @id", "@id", NewSal)
            Main.Dispose()
        End Try
    End Sub
End Class
