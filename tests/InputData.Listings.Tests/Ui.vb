' What only these tests use; the message boxes are answered by ../Shared/Ui.vb, the forms' controls
' and rows found by ../Shared/Forms.vb.
Public Module ListingsUi
    Public Function Count(ByVal Table As String, ByVal Column As String, ByVal Value As Object) As Integer
        Return CInt(Scalar("SELECT COUNT(*) FROM " & Table & " WHERE " & Column & " = @v", "@v", Value))
    End Function

    ''' <summary>A name no other row has: the tests share the database with the program.</summary>
    Public Function UniqueName(ByVal Prefix As String) As String
        Return Prefix & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>Clicks a button of the form, answering the boxes it opens.</summary>
    Public Sub ClickAnswering(ByVal Frm As Form, ByVal ButtonName As String, Optional ByVal Answer As DialogResult = DialogResult.OK)
        Answering(Sub() CType(Find(Frm, ButtonName), Button).PerformClick(), Answer)
    End Sub
End Module
