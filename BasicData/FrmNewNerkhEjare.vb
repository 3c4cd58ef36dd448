' Collects two nonzero numbers on a form, saves them through the InsertNerkhEjare stored procedure
' and appends the result as a new row in a ListView supplied by the caller. Accept runs
' DataValidation, asks for confirmation, then AddData. On success it runs AddDirectItem with the
' id the procedure returned, then resets the inputs for the next entry. The connection string is
' read when the form loads, and the target list and user name must be set through the public
' properties before a save.
Imports System.Data.SqlClient
Imports DialogDescription
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports RequireClass.DesignClass
Imports WinAppXml.ProjectSecurity
Public Class FrmNewNerkhEjare
    Dim ConnStr As String = ""
    ''' <summary>
    ''' Never created here. If it is not assigned through GetSetLst, AddDirectItem fails inside its
    ''' own Try and returns False after the record is already saved.
    ''' </summary>
    Dim Lst As ListView
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property

    Dim UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' The trimmed value is what AddData sends as @UserName.
            UserName = Trim(value)
        End Set
    End Property

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim ResultBack As PublicResultBackProfessional = AddData()
                ' Both flags are set this way only when ExecuteScalar completes. AddData has
                ' already shown the failure message, so the failure branch only moves focus back.
                If ResultBack.Result And Not ResultBack.ResultError Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    AddDirectItem(ResultBack.Obj)
                    Me.Cleardata()
                Else
                    txtSorat.Focus()
                End If
            End If
        Else


        End If
    End Sub
    Public Sub Cleardata()
        ' Resets both boxes to 1, a value that passes every check in DataValidation.
        txtSorat.Text = 1
        txtMakhraj.Text = 1
        txtSorat.Focus()
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, focusing the offending box. The
    ''' function returns True only if all checks pass.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Errorring As Boolean = True

        If txtSorat.Text = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا صورت كسر را به طور صحيح وارد كنيد.")
            txtSorat.Focus()
            Errorring = False
            Return Errorring
        End If
        If txtMakhraj.Text = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مخرج كسر را به طور صحيح وارد كنيد.")
            txtMakhraj.Focus()
            Errorring = False
            Return Errorring
        End If
        ' IsNumeric is tested before Convert.ToDecimal, so the conversion cannot throw on text
        ' such as "abc". Input "0.0" passes this check and is rejected by the zero test that
        ' follows.
        If Not IsNumeric(Trim(txtSorat.Text)) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا صورت كسر را عدد ،البته به جز صفر وارد كنيد.")
            txtSorat.Focus()
            Errorring = False
            Return Errorring
        End If
        If Convert.ToDecimal(Trim(txtSorat.Text)) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا صورت كسر را عدد ،البته به جز صفر وارد كنيد.")
            txtSorat.Focus()
            Errorring = False
            Return Errorring
        End If
        If Not IsNumeric(Trim(txtMakhraj.Text)) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مخرج كسر را عدد ،البته به جز صفر وارد كنيد.")
            txtMakhraj.Focus()
            Errorring = False
            Return Errorring
        End If
        If Convert.ToDecimal(Trim(txtMakhraj.Text)) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مخرج كسر را عدد ،البته به جز صفر وارد كنيد.")
            txtMakhraj.Focus()
            Errorring = False
            Return Errorring
        End If
        Return Errorring
    End Function

    Public Function AddData() As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Dim CMD As New SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            CMD.CommandType = CommandType.StoredProcedure
            CMD.Connection = Cnn
            CMD.CommandText = "InsertNerkhEjare"

            CMD.Parameters.Add("@SoratKasr", SqlDbType.VarChar, 50)
            CMD.Parameters.Add("@MakhrajKasr", SqlDbType.VarChar, 50)
            CMD.Parameters.Add("@MDate", SqlDbType.DateTime)
            CMD.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            CMD.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            CMD.Parameters("@SoratKasr").Value = Trim(txtSorat.Text)
            CMD.Parameters("@MakhrajKasr").Value = Trim(txtMakhraj.Text)

            ' Only the short date string is sent, so the time of day is dropped. SQL Server then
            ' parses that string back into a DateTime.
            CMD.Parameters("@MDate").Value = Trim(DateTime.Now.ToShortDateString)
            ' Derived from the same @MDate value, so both date parameters describe the same day.
            CMD.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(CMD.Parameters("@MDate").Value)

            CMD.Parameters("@UserName").Value = GetSetUserName

            Cnn.Open()
            ' The scalar the procedure returns becomes the id stored in the new list row's tag.
            ResultBack.Obj = CMD.ExecuteScalar
            ResultBack.Result = True
            ResultBack.ResultError = False
            Cnn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            ' Assigning the result in Finally makes both the success path and the Catch path
            ' return ResultBack.
            AddData = ResultBack
            ' Closes the connection when an exception is thrown after Open, because the Try
            ' block's own Close is skipped then.
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' AddData uses ConnStr, so it works only after this Load handler has run.
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value

    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub


    Public Function AddDirectItem(ByVal Id As Object) As Boolean
        Try
            Dim LV As New ListViewItem
            Dim PublicNerkhEjareSaveItem As New PublicNerkhEjareSaveItem
            PublicNerkhEjareSaveItem.Id = Id
            PublicNerkhEjareSaveItem.SoratKasr = txtSorat.Text
            PublicNerkhEjareSaveItem.MakhrajKasr = txtMakhraj.Text
            ' Joins the two raw texts with "/" to build the text of the list's second column.
            PublicNerkhEjareSaveItem.Kasr = PublicNerkhEjareSaveItem.SoratKasr & "/" & PublicNerkhEjareSaveItem.MakhrajKasr

            LV.Tag = PublicNerkhEjareSaveItem
            ' The row label is the new item count, and the format width equals its digit count.
            ' For example, 9 existing rows give format {0:D2} and text "10".
            LV.Text = String.Format("{0:D" & CStr(Lst.Items.Count + 1).Length & "}", Lst.Items.Count + 1)
            LV.SubItems.Add(PublicNerkhEjareSaveItem.Kasr)
            LV.StateImageIndex = 0

            Lst.Items.Add(LV)
            LV.Focused = True
            LV.EnsureVisible()
            ' The highlight colours are applied after the item is added, marking the newly
            ' inserted row.
            LV.BackColor = BackColorForSelectItemOnListViewWhenInsert
            LV.ForeColor = ForeColorForSelectItemOnListViewWhenInsert

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMakhraj.KeyPress, txtSorat.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Enter acts like Tab, moving to the next control in tab order and wrapping at the
            ' end.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
