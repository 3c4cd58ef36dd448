' Builds a filter condition on the Name column from the text box and stores it in the form's Tag
' when Accept is clicked. An empty box yields an empty string, which adds no condition.
Imports WinAppXml
Imports RequireClass
Imports System.Windows.Forms
Imports WinCreatorComponent
Public Class FrmSearchJahat
    Dim ConnStr As String = ""
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Me.Tag = StrSearch()
    End Sub
    Public Sub Cleardata()
        txtname.Text = ""
        txtname.Focus()
    End Sub
    Public Function StrSearch() As String
        Dim Result As String = ""
        If txtname.Text <> "" Then
            ' Doubling single quotes keeps a name such as O'Brien from closing the quoted literal
            ' early.
            Dim SafeName As String = txtname.Text.Replace("'", "''")
            If ChkLikeName.Checked = False Then
                Result = " ( Name = '" & SafeName & "')"
            Else
                ' With the check box ticked, the match becomes a substring match, so "an" gives
                ' Name Like '%an%'.
                Result = " ( Name Like '%" & SafeName & "%' )"
            End If
        End If

        Return Result
    End Function

    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
    End Sub
    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkLikeName.KeyPress, txtname.KeyPress
        ' Pressing Enter moves focus to the next control in tab order.
        If AscW(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

End Class
