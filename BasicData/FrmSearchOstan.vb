' Builds a filter condition on Name from the text box, either an exact match or a substring match,
' and passes it back through the form's Tag when Accept is clicked.
Imports WinAppXml.ProjectSecurity
Public Class FrmSearchOstan
    Dim ConnStr As String = ""
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' Whoever opened the form reads the condition from Tag; an empty string there means no
        ' name was entered.
        Me.Tag = StrSearch()
    End Sub
    Public Sub Cleardata()
        Me.txtname.Text = ""
        Me.txtname.Focus()

    End Sub
    Public Function StrSearch() As String
        Dim qry As String = ""
        If Me.txtname.Text <> "" Then
            If Me.ChkLikeName.Checked = False Then
                ' Doubling single quotes keeps an apostrophe inside the quoted literal, so O'Neil
                ' becomes 'O''Neil'.
                qry = " ( Name = '" & Replace(Me.txtname.Text, "'", "''") & "')"
            Else
                ' The % wildcards on both sides match any name that contains the entered text.
                qry = " ( Name Like '%" & Replace(Me.txtname.Text, "'", "''") & "%' )"
            End If
        End If
        Return qry
    End Function
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Conn As New ConfigConnection
        ConnStr = Conn.GetSettings().AppSettings.ConnectionString.Value
    End Sub
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkLikeName.KeyPress, txtname.KeyPress
        ' Enter (character 13) moves focus to the next control in tab order, wrapping around at
        ' the end.
        If e.KeyChar = Chr(13) Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
End Class
