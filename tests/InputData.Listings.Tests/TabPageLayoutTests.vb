Imports Xunit
Imports InputData

' The fields of an entry form's Infragistics tab pages stand where the designer put them: the group
' boxes of the "اطلاعات اوليه" page lie inside the page, where the user can see and type in them.
Public Class TabPageLayoutTests
    <Fact>
    Public Sub FirstDataPageShowsItsFieldsInsideThePage()
        Dim F As New FrmNewKharid With {.GetSetUserName = "admin", .GetSetNewSalId = "1405"}
        Answering(Sub() Open(F))
        Try
            NoErrors()
            Dim Box As Control = Find(F, "UltraGroupBox1")
            Dim Page As TabPage = CType(Box.Parent, TabPage)
            Assert.Equal("اطلاعات اوليه", Page.Text)
            Assert.True(Page.ClientRectangle.Contains(Box.Bounds), Box.Bounds.ToString() & " is not inside the page " & Page.ClientRectangle.ToString())
        Finally
            F.Close()
        End Try
    End Sub
End Class
