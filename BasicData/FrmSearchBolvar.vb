' Builds a SQL filter on the Name column from the typed text and stores it in the form's Tag when
' Accept is clicked; matching is exact unless the like box is checked.
Imports WinAppXml.ProjectSecurity
Public Class FrmSearchBolvar
    Dim ConnStr As String = ""

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Tag = StrSearch()
    End Sub

    Public Sub Cleardata()
        txtname.Text = ""
        txtname.Focus()
    End Sub
    Public Function StrSearch() As String
        ' Empty text yields an empty filter, meaning no condition.
        StrSearch = ""
        If txtname.Text <> "" Then
            If ChkLikeName.Checked = False Then
                ' Doubling quotes keeps a name like O'Neil inside the literal.
                StrSearch = " ( Name = '" & txtname.Text.Replace("'", "''") & "')"
            Else
                StrSearch = " ( Name Like '%" & txtname.Text.Replace("'", "''") & "%' )"
            End If
        End If
    End Function

    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = (New ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkLikeName.KeyPress, txtname.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
End Class
