''' <summary>
''' Turns the text in a name box into a SQL condition on FN_LN and, when Accept is clicked, stores
''' it in the form's Tag for the calling code to read. The check box chooses an exact match or a
''' partial match, and Enter moves focus between the inputs.
''' </summary>
Public Class FrmSearchCashier
    Dim ConnStr As String = ""
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Tag = StrSearch()
    End Sub

    Public Sub Cleardata()
        txtname.Text = ""
        txtname.Focus()
    End Sub

    ''' <summary>
    ''' An empty name gives an empty string, so no filter applies. Doubled single quotes keep the
    ''' name inside the literal, and a partial match wraps it in %, so "Ann" becomes FN_LN Like
    ''' '%Ann%'.
    ''' </summary>
    Public Function StrSearch() As String
        Dim str As String = ""
        If txtname.Text <> "" Then
            If ChkLikeName.Checked = False Then
                str = " ( FN_LN = '" & txtname.Text.Replace("'", "''") & "')"
            Else
                str = " ( FN_LN Like '%" & txtname.Text.Replace("'", "''") & "%' )"
            End If
        End If
        Return str
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, ChkLikeName.KeyPress
        ' Character 13 is Enter. It moves focus to the next tab-stop control and wraps after the
        ' last one.
        If (e.KeyChar = Chr(13)) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub

End Class
