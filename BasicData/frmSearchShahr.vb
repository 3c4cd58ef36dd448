''' <summary>
''' Turns the typed name into a SQL-style filter on the Name column, exact or substring match
''' depending on the check box, and returns it through the form's Tag when Accept is clicked.
''' </summary>
Public Class FrmSearchShahr
    Dim ConnStr As String = ""

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Me.Tag = StrSearch()
    End Sub

    Sub Cleardata()
        Me.txtname.Text = ""
        Me.txtname.Focus()
    End Sub

    Function StrSearch() As String
        Dim _str As String = ""

        ' An empty text box yields an empty string, meaning no filter.
        If Me.txtname.Text <> "" Then
            If Me.ChkLikeName.Checked = False Then
                ' Doubling single quotes keeps the text inside the literal, so O'Neil becomes
                ' 'O''Neil'.
                _str = " ( Name = '" & Me.txtname.Text.Replace("'", "''") & "')"
            Else
                _str = " ( Name Like '%" & Me.txtname.Text.Replace("'", "''") & "%' )"
            End If
        End If
        Return _str
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
  txtname.KeyPress, ChkLikeName.KeyPress
        ' Enter moves focus to the next control in tab order instead of accepting.
        If e.KeyChar = ChrW(13) Then SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
End Class
