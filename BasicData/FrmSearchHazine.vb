''' <summary>
''' Builds a SQL filter on the Name column from the entered text and stores it in the form's Tag
''' when Accept is clicked. The filter is an exact match, or a substring match when ChkLikeName is
''' checked. Pressing Enter moves focus forward through the controls.
''' </summary>
Public Class FrmSearchHazine
    Dim ConnStr As String = ""
    
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Me.Tag = StrSearch()
    End Sub
    Public Sub Cleardata()
        Me.txtname.Text = ""
        Me.txtname.Focus()
    End Sub
    Public Function StrSearch() As String
        ' Empty text returns an empty string, so Tag then holds no condition.
        StrSearch = ""
        If Me.txtname.Text <> "" Then

            If Me.ChkLikeName.Checked = False Then
                ' Single quotes are doubled so the text stays inside the SQL literal; O'Brien
                ' becomes ( Name = 'O''Brien').
                StrSearch = " ( Name = '" & Me.txtname.Text.Replace("'", "''") & "')"
            Else
                ' The surrounding % wildcards match any Name that contains the text anywhere.
                StrSearch = " ( Name Like '%" & Me.txtname.Text.Replace("'", "''") & "%' )"
            End If

        End If
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim appSettings As WinAppXml.ProjectSecurity.ConfigConnection = New WinAppXml.ProjectSecurity.ConfigConnection
        ConnStr = appSettings.GetSettings.AppSettings.ConnectionString.Value

    End Sub
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkLikeName.KeyPress, txtname.KeyPress
        ' Chr(13) is Enter; focus moves to the next tab-stop control and wraps around after the
        ' last one.
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
