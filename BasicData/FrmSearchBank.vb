' Builds a SQL filter fragment from the typed name, either an exact match or a contains match, and
' hands it back through the form's Tag when Accept is clicked.
Imports WinAppXml.ProjectSecurity

Public Class FrmSearchBank
    Dim ConnStr As String = ""

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' An empty name box leaves Tag as an empty string, meaning no name filter.
        Me.Tag = StrSearch()
    End Sub

    Public Sub Cleardata()
        txtname.Text = ""
        txtname.Focus()
    End Sub

    Public Function StrSearch() As String
        StrSearch = ""
        If txtname.Text <> "" Then
            If ChkLikeName.Checked = False Then
                ' Doubling single quotes keeps a name such as O'Neil inside the literal: ( Name =
                ' 'O''Neil').
                StrSearch = " ( Name = '" + Replace(txtname.Text, "'", "''") + "')"
            Else
                StrSearch = " ( Name Like '%" + Replace(txtname.Text, "'", "''") + "%' )"
            End If
        End If
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, ChkLikeName.KeyPress
        ' Keys.Enter is 13, the carriage-return character, so pressing Enter moves focus forward
        ' like Tab.
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
