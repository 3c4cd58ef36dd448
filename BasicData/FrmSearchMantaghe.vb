' Builds a SQL filter on the Name column from the text box, as an exact or a substring match
' chosen by the checkbox, and returns it through the form's Tag when Accept is clicked. An empty
' box gives an empty filter.
Imports WinCreatorComponent
Public Class FrmSearchMantaghe
    Private ConnStr As String = ""

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Me.Tag = StrSearch()
    End Sub
    Public Sub Cleardata()
        txtname.Text = ""
        txtname.Focus()
    End Sub
    Public Function StrSearch() As String
        Dim str As String = ""
        If Not txtname.Text = "" Then
            If Not ChkLikeName.Checked Then
                ' Doubling single quotes stops a quote in the name from ending the literal, so
                ' O'Neil becomes 'O''Neil'.
                str = " ( Name = '" & txtname.Text.Replace("'", "''") & "')"
            Else
                str = " ( Name Like '%" & txtname.Text.Replace("'", "''") & "%' )"
            End If

        End If
        Return str
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, ChkLikeName.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter moves focus to the next control, as Tab would.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
