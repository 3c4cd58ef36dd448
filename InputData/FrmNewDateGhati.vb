Imports RequireClass

''' <summary>
''' The final (ghati) date: every voucher up to this date is closed and may no longer be added,
''' edited or deleted. One editor at a time: FrmMain marks tblDateGhati.UserEditor before opening
''' the form, and the form clears the mark when it closes.
''' </summary>
Public Class FrmNewDateGhati
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private NewSalId As String = ""
    ''' <summary>
    ''' The tblDateGhati row handed in by the opener. If it stays Nothing, Load shows today's date
    ''' and EditData writes the row with Id 1.
    ''' </summary>
    Private MyRs As SaveItem.PublicDateGhatiSaveItem = Nothing

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = value
        End Set
    End Property

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = value
        End Set
    End Property

    ''' <summary>The row of tblDateGhati as FindUserEditorForDateGhati read it (DateGhati in Shamsi).</summary>
    Public Property GetSetProperties() As SaveItem.PublicDateGhatiSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As SaveItem.PublicDateGhatiSaveItem)
            MyRs = value
        End Set
    End Property

    Private Sub FrmNewDateGhati_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        ' A stored final date is shown as it is. When there is none, or no row was handed in, the
        ' box starts at today's Shamsi date.
        If MyRs IsNot Nothing AndAlso CStr(MyRs.DateGhati) <> "" Then
            txtDate.Text = CStr(MyRs.DateGhati)
        Else
            txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
        End If
    End Sub

    ''' <summary>Stores the final date (Shamsi text of txtDate) in tblDateGhati.</summary>
    Public Function EditData() As Boolean
        ' Converts the Shamsi text back to a Gregorian DateTime and updates a single row. Example:
        ' with MyRs Nothing or MyRs.Id Nothing, row 1 is updated; with MyRs.Id = 3, row 3 is. Any
        ' failure shows the error and returns False, which leaves the form open.
        Try
            Using Cn As New SqlClient.SqlConnection(ConnStr)
                Dim Cmd As New SqlClient.SqlCommand("UPDATE tblDateGhati SET DateGhati = @DateGhati WHERE Id = @Id", Cn)
                Cmd.Parameters.Add("@DateGhati", SqlDbType.DateTime).Value = New ClassDateTime().miladi(Trim(txtDate.Text))
                Cmd.Parameters.Add("@Id", SqlDbType.Int).Value = If(MyRs Is Nothing OrElse MyRs.Id Is Nothing, 1, MyRs.Id)
                Cn.Open()
                Cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت تاريخ قطعي با شكست روبه رو گرديد.")
            Return False
        End Try
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        Dim ClsValid As New ValidationData
        ' The date is checked first against ValidationData's year range. Its limits, MinYearMD and
        ' MaxYearMD, are quoted in the message.
        If Not ClsValid.ValidData(Trim(txtDate.Text)) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به شكل صحيح وارد نماييد. محدوده تاريخ بين " & ClsValid.MinYearMD & " و " & ClsValid.MaxYearMD & " ميباشد.")
            txtDate.Focus()
            Exit Sub
        End If
        ' Saving needs an explicit OK, because every operation up to the entered date becomes
        ' final.
        If DialogDescription.Show.QuestionMsgBox("با ثبت اين تاريخ، كليه عملياتها تا تاريخ " & Trim(txtDate.Text) & " قطعي مي شوند. آيا ادامه مي دهيد؟", False) <> Windows.Forms.DialogResult.OK Then Exit Sub
        If EditData() Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            ' Closing here also fires FormClosed, which releases the editor mark.
            Me.Close()
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close, whether by Accept, Cancel or the window's own button. It clears
    ''' UserEditor on every row of tblDateGhati so another user can open the form. A failure is
    ''' ignored so the form still closes, but the mark then stays set.
    ''' </summary>
    Private Sub FrmNewDateGhati_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Using Cn As New SqlClient.SqlConnection(ConnStr)
                Dim Cmd As New SqlClient.SqlCommand("UPDATE tblDateGhati SET UserEditor = NULL", Cn)
                Cn.Open()
                Cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

End Class
