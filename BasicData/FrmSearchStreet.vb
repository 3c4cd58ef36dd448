' Builds a filter on the Name column from the typed text and returns it through the form's Tag
' when Accept is clicked. Load reads a connection string into ConnStr.
Imports System.Windows.Forms
Public Class FrmSearchStreet

    Dim ConnStr As String = ""
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' Tag holds an empty string when no name was typed.
        Me.Tag = StrSearch()
    End Sub

    Public Sub Cleardata()
        Me.txtname.Text = ""
        Me.txtname.Focus()
    End Sub

    Public Function StrSearch() As String
        StrSearch = ""

        If Me.txtname.Text <> "" Then
            If Me.ChkLikeName.Checked = False Then
                ' Single quotes are doubled so the name stays inside its literal, e.g. O'Neil
                ' becomes 'O''Neil'.
                StrSearch = " ( Name = '" & Me.txtname.Text.Replace("'", "''") & "')"
            Else
                ' Checked box wraps the name in % wildcards for a contains match.
                StrSearch = " ( Name Like '%" & Me.txtname.Text.Replace("'", "''") & "%' )"
            End If
        End If


    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, ChkLikeName.KeyPress
        ' Enter moves focus to the next control rather than accepting.
        If Keys.Enter = Asc(e.KeyChar) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub


End Class
