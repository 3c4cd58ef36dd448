' A form for entering one new name and saving it. Accept checks that the text box is not blank and
' asks for confirmation. AddData then runs the InsertNama stored procedure with the connection
' string read at Load. On success, AddDirectItem appends a row for the new record to the ListView
' the caller supplied, and the text box is cleared for the next entry. The caller must set
' GetSetLst and GetSetUserName before the user presses Accept.
Imports RequireClass
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Public Class FrmNewNama
    Private ConnStr As String = ""
    ''' <summary>
    ''' The form only adds rows to this list and never creates it. If it is unset, AddDirectItem
    ''' fails inside its Try and returns False.
    ''' </summary>
    Private Lst As ListView
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal Value As ListView)
            Lst = Value
        End Set
    End Property

    Private UserName As String = ""

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get

        Set(ByVal Value As String)
            ' The name is stored trimmed, so the value passed as @UserName has no surrounding
            ' spaces.
            UserName = Trim(Value)
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If Not DataValidation() Then Exit Sub
        Dim ResultBack As PublicResultBackProfessional
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
            ResultBack = Me.AddData()
            ' Both flags must agree. AddData's catch sets Result False and ResultError True, so
            ' neither the list nor the text box changes after a failed insert.
            If ResultBack.Result And Not ResultBack.ResultError Then

                DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                ' ResultBack.Obj is the scalar returned by the stored procedure, and it becomes
                ' the new item's Id.
                Me.AddDirectItem(ResultBack.Obj, Trim(txtname.Text))


                Me.Cleardata()

            End If
        End If
    End Sub

    Sub Cleardata()
        txtname.Clear()
        txtname.Focus()
    End Sub

    Function DataValidation() As Boolean
        Dim ResultBack As Boolean = True


        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            ResultBack = False

        End If


        Return ResultBack
    End Function

    Function AddData() As PublicResultBackProfessional
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Conn As New SqlClient.SqlConnection
        Try
            Conn.ConnectionString = ConnStr

            Cmd.CommandType = CommandType.StoredProcedure

            Cmd.Connection = Conn



            ' Parameters are bound by name, so the order they are added in does not matter to the
            ' procedure.
            Cmd.CommandText = "InsertNama"

            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            Cmd.Parameters("@Name").Value = Trim(txtname.Text)

            ' MDate receives the current date as a short date string, so the time of day is
            ' dropped.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' SDate is computed from the MDate value set just above, so these two assignments must
            ' stay in this order.
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)

            Cmd.Parameters("@UserName").Value = GetSetUserName



            Conn.Open()

            ResultBack.Obj = Cmd.ExecuteScalar
            ResultBack.Result = True
            ResultBack.ResultError = False
            Conn.Close()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")

            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            ' Assigning the function name inside Finally sets the return value on both the success
            ' path and the error path.
            AddData = ResultBack
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim A As New WinAppXml.ProjectSecurity.ConfigConnection()
        ' AddData depends on ConnStr, which stays empty until this Load handler has run.
        ConnStr = A.GetSettings().AppSettings.ConnectionString.Value
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Public Function AddDirectItem(ByVal Id As Object, ByVal Name As String) As Boolean
        Try
            Dim L1 As New ListViewItem
            Dim Sv As New SaveItem.PublicNamaSaveItem
            ' If the returned Id is Nothing or not numeric, CDec throws, the error is shown, and
            ' the method returns False.
            Sv.Id = CDec(Id)
            Sv.Name = Name
            L1.Tag = Sv
            ' The pad width equals the digit count of the new row number, so no zeros are added.
            ' For example, with 9 items the format is D2 and the text is "10".
            L1.Text = String.Format("{0:D" & CStr(CStr(Lst.Items.Count + 1).Length) & "}", Lst.Items.Count + 1)

            L1.SubItems.Add(Sv.Name)


            L1.StateImageIndex = 0

            Me.Lst.Items.Add(L1)
            L1.Focused = True
            L1.EnsureVisible()
            L1.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            L1.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert


            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "افزودن به فهرست با شكست روبه رو گرديد.")
            Return False
        End Try
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Pressing Enter in the name box moves focus to the next control in tab order.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)

        End If
    End Sub

End Class
