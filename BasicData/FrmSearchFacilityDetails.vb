' Builds a SQL WHERE-clause fragment for facility searches and stores it in the form's Tag when
' Accept is clicked. Every fragment restricts to TypeFacility=2 and ViewFacility=1. A name, when
' given, is matched exactly or as a substring, depending on the checkbox.
Imports WinAppXml.ProjectSecurity

Public Class FrmSearchFacilityDetails
    Private ConnStr As String = ""

    Private Sub BtnAccept_Click(sender As System.Object, e As System.EventArgs) Handles BtnAccept.Click
        ' Tag carries the filter text to whichever code reads the form afterwards.
        Me.Tag = StrSearch()
    End Sub

    Public Sub Cleardata()
        txtname.Text = ""
        txtname.Focus()
    End Sub

    Public Function StrSearch() As String
        Dim str As String = ""
        If txtname.Text <> "" Then
            ' Doubling apostrophes keeps the SQL literal intact, so A'B becomes A''B.
            Dim nameValue As String = txtname.Text.Replace("'", "''")
            If Not ChkLikeName.Checked Then
                str = " ( Name = '" & nameValue & "') and (TypeFacility=2)and (ViewFacility=1)"
            Else
                ' The % wildcards on both sides match the text anywhere within Name.
                str = " ( Name Like '%" & nameValue & "%' ) and (TypeFacility=2)and (ViewFacility=1)"
            End If
        Else
            ' With no name, only the type and visibility conditions apply.
            str = " (TypeFacility=2) and (ViewFacility=1)"
        End If

        Return str
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, ChkLikeName.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ' Enter acts like Tab, moving to the next tab-stop control and wrapping after the
            ' last.
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
