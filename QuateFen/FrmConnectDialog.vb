Imports System.Data.SqlClient
Imports DialogDescription.Show
Imports WinAppXml.ProjectSecurity

''' <summary>
''' Shown by the main window when the database can no longer be reached. The user tries again,
''' with the connection as it is or with a new server, database, user or password; a connection
''' that opens is kept in the settings file and its text is left in Tag. Tag stays Nothing when the
''' user gives up.
''' </summary>
Public Class FrmConnectDialog

    Private Sub FrmConnectDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Tag = Nothing
        Try
            Dim B As New SqlConnectionStringBuilder(New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)
            txtServer.Text = B.DataSource
            txtDatabase.Text = B.InitialCatalog
            txtUser.Text = B.UserID
            txtPassword.Text = B.Password
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در خواندن تنظيمات ارتباط با بانك اطلاعاتي.")
        End Try
    End Sub

    Private Function ConnectionText() As String
        Dim B As New SqlConnectionStringBuilder
        Try
            B.ConnectionString = New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        Catch ex As Exception
        End Try
        B.DataSource = Trim(txtServer.Text)
        B.InitialCatalog = Trim(txtDatabase.Text)
        B.UserID = Trim(txtUser.Text)
        B.Password = txtPassword.Text
        Return B.ConnectionString
    End Function

    Private Sub BtnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConnect.Click
        Dim ConnStr As String = ConnectionText()
        Me.Cursor = Cursors.WaitCursor
        Try
            Using Cnn As New SqlConnection(ConnStr)
                Cnn.Open()
                Cnn.Close()
            End Using
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ErrorMsgBox(ex.Message, True, "ارتباط با بانك اطلاعاتي برقرار نشد. تنظيمات را بررسي كرده و دوباره سعي نماييد.")
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
        Try
            Dim Config As New ConfigConnection
            Dim Settings As ConfigConnection.SetConfig = Config.GetSettings()
            If Settings.AppSettings.ConnectionString.Value <> ConnStr Then
                Settings.AppSettings.ConnectionString.Value = ConnStr
                Config.SaveSettings(Settings)
            End If
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ثبت تنظيمات ارتباط با بانك اطلاعاتي با شكست روبه رو گرديد.")
            Exit Sub
        End Try
        Tag = ConnStr
        DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Tag = Nothing
        DialogResult = DialogResult.Cancel
    End Sub

End Class
