Public Class FrmNewMelkType
    Private lblname As String = "نام"

    Private ConnStr As String = ""
    Private IdLast As String
    Private LenS As Integer
    Private LenV As Integer
    Private UserName As String = ""
    Private MenuName As String = "MenuItem1"
    Private Lst As ListView
    Private NewSalId As String = ""
#Region "get set"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    Public Property GetSetIdStartCounterLenV() As Integer
        Get
            Return LenV
        End Get
        Set(ByVal value As Integer)
            LenV = value
        End Set
    End Property
    Public Property GetSetIdStartCounterLenS() As Integer
        Get
            Return LenS
        End Get
        Set(ByVal value As Integer)
            LenS = value
        End Set
    End Property
    Public Property GetSetIdLast() As String
        Get
            Return IdLast
        End Get
        Set(ByVal value As String)
            IdLast = value
        End Set
    End Property
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Public Property GetSetLableName() As String
        Get
            Return lblname
        End Get
        Set(ByVal value As String)
            lblname = Trim(value)
            ' Setting the label name also updates Label1 at once, so the caller can set it before
            ' or after the form is shown.
            Label1.Text = lblname
        End Set
    End Property
#End Region
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim MyResult As RequireClass.ResultBack.PublicResultBackProfessional = AddData()
                ' AddData sets Result True and ResultError False only after ExecuteScalar returns,
                ' and the reverse on any exception, so this branch runs only for a completed
                ' insert; the Boolean from AddDirectItem is ignored.
                If MyResult.Result = True And MyResult.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' MyResult.Obj is the scalar the procedure returned, used as the new row's Id.
                    AddDirectItem(MyResult.Obj, Trim(txtname.Text))
                    txtname.Text = ""
                    txtname.Focus()
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub
    Function DataValidation() As Boolean
        ' Starts True; only a name that is empty after trimming makes it False and puts focus back
        ' in the textbox for retyping.
        DataValidation = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را وارد نماييد.")
            DataValidation = False
            txtname.Focus()
            Exit Function
        End If
    End Function
    Function AddData() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Back As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Con As New SqlClient.SqlConnection
        Try
            With Con
                .ConnectionString = ConnStr
            End With
            With Cmd
                .CommandType = CommandType.StoredProcedure
                .Connection = Con
                .CommandText = "InsertMelkType"
                .Parameters.Add("@Name", SqlDbType.VarChar, 100)
                .Parameters.Add("@MDate", SqlDbType.DateTime)
                .Parameters.Add("@SDate", SqlDbType.VarChar, 10)
                .Parameters.Add("@UserName", SqlDbType.VarChar, 50)
                .Parameters("@Name").Value = Trim(txtname.Text)
                ' The parameter is typed DateTime but receives today's short-date string, so the
                ' time part is dropped and parsing depends on the current culture; the same value
                ' then feeds GetshamsiHistory to produce the @SDate string of up to 10 characters.
                .Parameters("@MDate").Value = Date.Now.ToShortDateString
                .Parameters("@SDate").Value = (New RequireClass.ClassDateTime).GetshamsiHistory(.Parameters("@MDate").Value)
                .Parameters("@UserName").Value = GetSetUserName
            End With
            With Con
                .Open()
                ' ExecuteScalar yields the first column of the first row the procedure returns, or
                ' Nothing if it returns no rows.
                Back.Obj = Cmd.ExecuteScalar
                Back.Result = True
                Back.ResultError = False
                .Close()
            End With
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Back.Obj = Nothing
            Back.Result = False
            Back.ResultError = True
        Finally
            ' Closes the connection when an exception is thrown after Open but before the Close in
            ' the Try.
            If Con.State = ConnectionState.Open Then
                Con.Close()
            End If
        End Try
        Return Back
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs outside the Try, so a failure reading the configuration escapes the Load handler.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        Try

        Catch ex As Exception

        End Try
        txtname.Text = ""
        txtname.Focus()

    End Sub

    Public Function AddDirectItem(ByVal Id As Object, ByVal Name As String) As Boolean
        Try
            Dim MyLst As New ListViewItem
            Dim Salsvi As New RequireClass.SaveItem.PublicMelkTypeSaveItem
            Salsvi.Id = Id
            Salsvi.Name = Name
            ' The save item is kept in Tag so code reading the list can recover the Id and Name of
            ' each row.
            MyLst.Tag = Salsvi
            ' The pad width is the digit count of the row number itself, so no zeros are ever
            ' added; with 9 existing rows the number is 10, the format is "{0:D2}" and the text is
            ' "10".
            MyLst.Text = String.Format("{0:D" & CStr((Lst.Items.Count + 1)).Length & "}", (Lst.Items.Count + 1))
            MyLst.SubItems.Add(Salsvi.Name)
            MyLst.StateImageIndex = 0
            Lst.Items.Add(MyLst)
            MyLst.Focused = True
            MyLst.EnsureVisible()
            ' Highlights the freshly inserted row with the colors defined for insertions.
            MyLst.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            MyLst.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next control in tab order; e.Handled is not set, so the key
        ' press still reaches the textbox.
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

End Class
