''' <summary>
''' Turns the name box into a SQL filter on Name and, on Accept, stores it in the form's Tag for the
''' caller; the checkbox picks an exact match or a substring Like match.
''' </summary>
Public Class FrmSearchMelkType
    Dim ConnStr As String = ""

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' An empty Tag means no name was entered.
        Me.Tag = StrSearch
    End Sub

    Sub Cleardata()
        txtname.Text = ""
        txtname.focus()
    End Sub

    Function StrSearch() As String
        Dim str As String = ""
        If txtname.Text <> "" Then
            If Not ChkLikeName.Checked Then
                ' Quotes are doubled, so O'Neil becomes O''Neil inside the literal.
                str &= " ( Name = '" & Replace(txtname.Text, "'", "''") & "')"
            Else
                str &= " ( Name Like '%" & Replace(txtname.Text, "'", "''") & "%' )"
            End If
        End If
        Return str
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, ChkLikeName.KeyPress
        ' Enter acts as Tab, wrapping past the last control.
        If e.KeyChar = ChrW(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
End Class
