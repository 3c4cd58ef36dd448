''' <summary>The session the log-in gives the main window (its Tag).</summary>
Public Class UserSession
    Public Property UserName As String = ""
    Public Property IdSal As Object
    Public Property IdCompany As Object
End Class
