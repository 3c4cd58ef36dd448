Public Class FrmNewCashier

    Private ConnStr As String = ""
    Private Lst As ListView
    Public Property GetSetLst() As ListView
        Get
            Return Me.Lst
        End Get
        Set(ByVal value As ListView)
            Me.Lst = value
        End Set
    End Property
    Private UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return Me.UserName
        End Get
        Set(ByVal value As String)
            ' The value is stored trimmed, so leading and trailing spaces never reach the
            ' @UserName parameter.
            Me.UserName = Trim(value)
        End Set
    End Property

#Region "Button Event"


    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟") = Windows.Forms.DialogResult.OK Then
                'Code Add Data
                Dim Result As RequireClass.ResultBack.PublicResultBackProfessional = AddData()
                ' Only a successful insert updates the list and clears the inputs. On failure
                ' AddData has already shown an error, and the typed names stay in place for
                ' another try.
                If Result.Result = True And Result.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    AddDirectItem(Result.Obj, Trim(txtname.Text), Trim(txtFamily.Text))
                    Cleardata()
                End If
            End If
        End If
    End Sub

    Public Sub Cleardata()
        txtname.Clear()
        txtFamily.Clear()
        txtname.Focus()
    End Sub

    ''' <summary>
    ''' Checks the name first and then the family, stopping at the first empty box. A box holding
    ''' only spaces counts as empty. Only one error is shown and that box gets focus.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Success As Boolean = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", , "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            Success = False
        Else
            If Trim(txtFamily.Text) = "" Then
                DialogDescription.Show.ErrorMsgBox("", , "لطفا نام خانوادگي را به طور كامل وارد كنيد.")
                txtFamily.Focus()
                Success = False
            Else

            End If
        End If
        Return Success
    End Function

    Public Function AddData() As RequireClass.ResultBack.PublicResultBackProfessional

        Dim Result As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim AddCmd As New SqlClient.SqlCommand
        Dim AddConn As New SqlClient.SqlConnection

        Try
            AddConn.ConnectionString = ConnStr
            AddCmd.CommandType = CommandType.StoredProcedure
            AddCmd.Connection = AddConn
            AddCmd.CommandText = "InsertCashier"
            AddCmd.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            AddCmd.Parameters.Add("@Family", SqlDbType.VarChar, 50)
            AddCmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            AddCmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            AddCmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            AddCmd.Parameters("@Name").Value = Trim(txtname.Text)
            AddCmd.Parameters("@Family").Value = Trim(txtFamily.Text)
            AddCmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' @SDate is derived from the value just assigned to @MDate, so these two assignments
            ' must stay in this order.
            AddCmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(AddCmd.Parameters("@MDate").Value)
            AddCmd.Parameters("@UserName").Value = GetSetUserName


            AddConn.Open()

            ' ExecuteScalar returns the first column of the first row the procedure produces. That
            ' value comes back in Result.Obj and later becomes the list item's Id.
            Result.Obj = AddCmd.ExecuteScalar
            Result.Result = True
            Result.ResultError = False

            AddConn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            ' If an exception is thrown after Open, the Close inside the Try is skipped, so this
            ' line still releases the connection.
            If AddConn.State = ConnectionState.Open Then AddConn.Close()
        End Try

        Return Result
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ConnStr stays empty until this handler runs.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
    End Sub

#End Region

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Public Function AddDirectItem(ByVal Id As Object, ByVal Name As String, ByVal Family As String) As Boolean
        Try
            Dim ListViewItem As New ListViewItem
            Dim ItemData As New RequireClass.SaveItem.PublicCashierSaveItem
            ItemData.Id = Id
            ItemData.Name = Name
            ItemData.Family = Family
            ItemData.FN_LN = ItemData.Name + " " + ItemData.Family
            ListViewItem.Tag = ItemData
            ' The text is the new row's 1-based position, padded to its own digit count. For
            ' example, with 41 existing items the position is 42, the format is "{0:D2}" and the
            ' text is "42", so no leading zeros ever appear.
            ListViewItem.Text = String.Format("{0:D" & CStr(CStr(Lst.Items.Count + 1).Length) & "}", (Lst.Items.Count + 1))
            ListViewItem.SubItems.Add(ItemData.FN_LN)
            ListViewItem.StateImageIndex = 0
            Lst.Items.Add(ListViewItem)
            ListViewItem.Focused = True
            ListViewItem.EnsureVisible()
            ListViewItem.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            ListViewItem.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            ' Any failure is swallowed and reported only as False, including a Lst that was never
            ' set. BtnAccept ignores this return value.
            Return False
        End Try
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, txtFamily.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ' Enter moves focus to the next control in tab order, wrapping around, so both boxes
            ' can be filled without the mouse.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
