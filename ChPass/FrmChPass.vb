' Lets a user change their own password: the update handler checks the old password, then that the
' new password matches its confirmation, asks for confirmation, and writes the encrypted new
' password. FindPass loads the stored password into SetPass, and CheckPassMain compares against
' it. UpdatePass encrypts with the same routine, so the stored value stays comparable. Both
' database methods share one connection whose string is set on Load, so SetUserName must be
' assigned before the form is shown.
Imports System.Data.SqlClient
Imports DialogDescription.Show
Imports FormLibrary
Imports RequireClass
Imports WinAppXml.ProjectSecurity

Public Class FrmChPass
    Private UserName As String = ""
    Private myPass As String = ""
    ''' <summary>
    ''' The value is trimmed when set, and the lookup and the update match rows on this trimmed
    ''' name.
    ''' </summary>
    Public Property SetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Holds the stored encrypted password and is filled only when FindPass returns Result True.
    ''' </summary>
    Private Property SetPass() As String
        Get
            Return myPass
        End Get
        Set(ByVal Value As String)
            myPass = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' FindPass and UpdatePass share this connection. Each opens and closes it around one command,
    ''' and its Finally block closes it if an exception left it open.
    ''' </summary>
    Dim conn As New SqlConnection

    Private Sub FrmChPass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        conn.ConnectionString = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        Me.Text = "تغيير رمز عبور مربوط به كاربر " + SetUserName.Trim
    End Sub

    Private Function FindPass(ByVal user As String) As ResultBack.PublicErrorResultBack
        Dim ReturnValue As New ResultBack.PublicErrorResultBack
        Dim cmd As New SqlCommand
        Dim Tbl As New DataTable
        Dim DataSet As New DataSet
        Dim DtAp As New SqlDataAdapter
        Try
            cmd.CommandText = "select Password,canChangePass From tblUsers Where UserName=@UserName"
            cmd.Parameters.AddWithValue("@UserName", user.Trim)
            cmd.Connection = conn
            ' Tbl is added before Fill. Fill with no table name writes to a new table named
            ' "Table", so the query rows end up at index 1, which is why the checks below read
            ' Tables(1).
            Tbl.Columns.Add("Password")
            Tbl.Columns.Add("canChangePass")
            DataSet.Tables.Add(Tbl)
            DtAp.SelectCommand = cmd
            conn.Open()
            DtAp.Fill(DataSet)
            conn.Close()
            ' OrElse skips reading Rows(0) when the row count isn't 1. One row with canChangePass
            ' true gives Result True. Zero or several rows give Result False with no error, which
            ' CheckPassMain reports as a wrong old password. One row with the flag false gives
            ' ResultError True.
            If DataSet.Tables(1).Rows.Count <> 1 OrElse CType(DataSet.Tables(1).Rows(0).Item(1), Boolean) = True Then
                If DataSet.Tables(1).Rows.Count = 1 Then
                    SetPass = DataSet.Tables(1).Rows(0).Item(0)
                    ReturnValue.Result = True
                    ReturnValue.ResultError = False
                Else
                    ReturnValue.Result = False
                    ReturnValue.ResultError = False
                End If
            Else
                ReturnValue.Result = False
                ReturnValue.ResultError = True
                InfoMsgBox("مجوز تغيير رمز عبور براي شما تعريف نشده است. از اين رو با مدير سيستم خود تماس حاصل فرماييد.")
            End If
        Catch ex As Exception
            ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات.")
            ReturnValue.Result = False
            ReturnValue.ResultError = True
        Finally
            ' This is assigned in Finally so that a result is returned on both the normal path and
            ' the exception path.
            FindPass = ReturnValue
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Function

    Private Function CheckPassMain(ByVal Pass As String) As Boolean
        Try
            Dim GP As ResultBack.PublicErrorResultBack = FindPass(Trim(SetUserName))
            If GP.ResultError = False Then
                If GP.Result Then
                    ' The typed old password is run through PassportCrypt and compared with the
                    ' stored encrypted value.
                    If New Encrypt().PassportCrypt(Pass.Trim) = SetPass Then
                        Return True
                    Else
                        ErrorMsgBox("", False, "رمز عبور قديمي اشتباه مي باشد.")
                        Return False
                    End If
                Else
                    ErrorMsgBox("", False, "رمز عبور قديمي اشتباه مي باشد.")
                    Return False
                End If
            Else
                ' ResultError means FindPass has already shown its own message.
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function CheckPassConfirm(ByVal Pass1 As String, ByVal Pass2 As String) As Boolean
        Try
            ' Both entries must be non-blank after trimming and must be equal: " abc" and "abc "
            ' pass, while two blank entries fail.
            If Pass1.Trim <> "" And Pass2.Trim <> "" Then
                If Pass1.Trim = Pass2.Trim Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function UpdatePass(ByVal Pass As String, ByVal User As String) As Boolean
        Dim cmd As New SqlCommand

        Try
            cmd.CommandText = "Update tblUsers Set Password=@Password Where UserName=@UserName"
            cmd.Parameters.AddWithValue("@Password", New Encrypt().PassportCrypt(Pass.Trim))
            cmd.Parameters.AddWithValue("@UserName", User.Trim)
            cmd.Connection = conn
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            ' Returns True once the command runs, even if no row matched the user name.
            Return True
        Catch ex As Exception
            ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا درهنگام ثبت اطلاعات.")
            Return False
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Function

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        ' Each failed check stops the chain. A wrong old password clears only that box, while a
        ' mismatch clears both new-password boxes.
        If CheckPassMain(txtMainPass.Text.Trim) Then
            If CheckPassConfirm(txtChangePass.Text.Trim, TxtChangePassConfirm.Text.Trim) Then
                If QuestionMsgBox("آيا مطمئن هستيد؟") = System.Windows.Forms.DialogResult.OK Then
                    If UpdatePass(txtChangePass.Text.Trim, SetUserName) Then
                        InfoMsgBox("رمز عبور جايگزين با موفقيت جايگزين شد.")
                        Me.Close()
                    Else
                        txtMainPass.Focus()
                    End If
                End If
            Else
                InfoMsgBox("رمز عبور جايگزين و تاييد كلمه عبور معتبر نمي باشند.")
                txtChangePass.Text = ""
                TxtChangePassConfirm.Text = ""
                txtChangePass.Focus()
            End If
        Else
            txtMainPass.Text = ""
            txtMainPass.Focus()
        End If
    End Sub
End Class
