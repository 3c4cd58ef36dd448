Public Class FrmSearchKarbari
    Dim ConnStr As String = ""

#Region "Defualt Search Form"
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' The filter built by StrSearch is stored in the form's Tag, and is an empty string when
        ' no name was typed.
        Me.Tag = StrSearch()
    End Sub
    Public Sub Cleardata()
        txtname.Text = ""
        txtname.Focus()
    End Sub

    Function StrSearch() As String
        Dim StrLike As String = ""

        If txtname.Text <> "" Then
            ' Doubling each single quote keeps the typed name inside the quoted SQL literal;
            ' O'Neil becomes O''Neil.
            Dim SafeName As String = txtname.Text.Replace("'", "''")
            If ChkLikeName.Checked = False Then
                StrLike = " ( Name = '" & SafeName & "')"
            Else
                ' With the checkbox on, the name can match anywhere in Name; "ali" matches
                ' "Khalid".
                StrLike = " ( Name Like '%" & SafeName & "%' )"
            End If
        End If
        Return StrLike

    End Function
#End Region


    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim conf1 As New WinAppXml.ProjectSecurity.ConfigConnection
        ' The connection string is read when the form loads.
        ConnStr = conf1.GetSettings.AppSettings.ConnectionString.Value
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, ChkLikeName.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ' Enter moves focus to the next tab-stop control, wrapping around after the last one.
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
End Class
