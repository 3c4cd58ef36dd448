''' <summary>
''' The search of FrmFacility: returns in Tag the condition on the facility's name (whole name, or
''' a part of it with ChkLikeName), or "" for all rows.
''' </summary>
Public Class FrmSearchFacility

    Private Sub BtnAccept_Click(sender As System.Object, e As System.EventArgs) Handles BtnAccept.Click
        Me.Tag = StrSearch()
    End Sub

    Public Sub Cleardata()
        txtname.Text = ""
        txtname.Focus()
    End Sub

    Public Function StrSearch() As String
        Dim str As String = ""
        If Trim(txtname.Text) <> "" Then
            Dim nameValue As String = Trim(txtname.Text).Replace("'", "''")
            If Not ChkLikeName.Checked Then
                str = " ( Name = '" & nameValue & "')"
            Else
                str = " ( Name Like '%" & nameValue & "%' )"
            End If
        End If
        Return str
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, ChkLikeName.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
