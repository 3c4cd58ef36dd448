''' <summary>Checks of what the logged-in user may do beyond opening a menu.</summary>
Public Class CssOperation

    ''' <summary>
    ''' True when the user may change the page layout of a report shown from the menu: the edit
    ''' right of that menu in tblUserPermissionsStore (no row for the menu means allowed).
    ''' </summary>
    Public Shared Function CheckAccessToDesign(ByVal MenuName As String, ByVal UserName As String) As Boolean
        Try
            Dim ConnStr As String = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
            Dim Dt As DataTable = GetTable(ConnStr, "SELECT CanEdit FROM tblUserPermissionsStore WHERE UserName = @UserName AND MenuName = @MenuName",
                                           P("@UserName", NzStr(UserName)), P("@MenuName", NzStr(MenuName)))
            If Dt.Rows.Count = 0 Then Return True
            Return Dt.Rows(0)("CanEdit") IsNot DBNull.Value AndAlso CBool(Dt.Rows(0)("CanEdit"))
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
