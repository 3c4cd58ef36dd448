' Builds an SQL condition on the Name column from the text box and stores it in the form's Tag
' when Accept is clicked. The check box chooses an exact or a substring match.
Imports WinAppXml.ProjectSecurity

Public Class FrmSearchShobe


    Dim ConnStr As String = ""

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Me.Tag = StrSearch()
    End Sub
    Sub Cleardata()
        txtname.Text = ""
        txtname.Focus()
    End Sub
    Function StrSearch() As String
        Dim Str As String = ""
        If Not txtname.Text = "" Then
            If Not ChkLikeName.Checked Then
                ' Doubling single quotes keeps the input inside the literal; O'Neil becomes ( Name
                ' = 'O''Neil').
                Str = " ( Name = '" & txtname.Text.Replace("'", "''") & "')"
            Else
                Str = " ( Name Like '%" & txtname.Text.Replace("'", "''") & "%' )"
            End If

        End If

        ' Empty text returns an empty string, meaning no condition.
        Return Str
    End Function
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value

    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkLikeName.KeyPress, txtname.KeyPress
        ' Enter (Chr(13)) moves focus forward, wrapping past the last control.
        If e.KeyChar = Chr(13) Then SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub


End Class
