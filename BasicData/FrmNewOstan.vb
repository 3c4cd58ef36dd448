' Form that inserts a new named record through the stored procedure InsertOstan and appends it to
' a ListView supplied by the caller. Load reads the connection string into ConnStr. Accept runs
' DataValidation, asks for confirmation, then calls AddData. On success, AddDirectItem adds the
' returned id and trimmed name to the list, and the textbox is cleared for the next entry. The
' caller sets GetSetLst before inserting and GetSetUserName to the user recorded with the row.
Imports WinAppXml.ProjectSecurity
Imports RequireClass
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports DialogDescription
Public Class FrmNewOstan
    Private ConnStr As String = ""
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
            ' The value is trimmed on set, so the user name passed to the procedure never carries
            ' surrounding spaces.
            UserName = Trim(value)
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = System.Windows.Forms.DialogResult.OK Then
                Dim PR As PublicResultBackProfessional = AddData()
                ' Both flags must agree. On failure AddData has already shown the error, so
                ' nothing more is done here.
                If PR.Result = True And PR.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    AddDirectItem(PR.Obj, Trim(txtname.Text))
                    Cleardata()
                End If
            End If
        End If
    End Sub
    Sub Cleardata()
        Me.txtname.Clear()
        Me.txtname.Focus()
    End Sub
    ''' <summary>
    ''' The only rule is a name that is not blank after trimming. On failure focus returns to the
    ''' textbox so the user can retype.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim b As Boolean = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            Me.txtname.Focus()
            b = False
        Else

        End If
        Return b
    End Function
    Public Function AddData() As PublicResultBackProfessional
        Dim PRM As New PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim CN As New SqlClient.SqlConnection
        Try
            CN.ConnectionString = Me.ConnStr
            With Cmd
                .CommandType = CommandType.StoredProcedure
                .Connection = CN
                .CommandText = "InsertOstan"
                .Parameters.Add("@Name", SqlDbType.VarChar, 50)
                .Parameters.Add("@MDate", SqlDbType.DateTime)
                .Parameters.Add("@SDate", SqlDbType.VarChar, 10)
                .Parameters.Add("@UserName", SqlDbType.VarChar, 50)
                .Parameters("@Name").Value = Trim(txtname.Text)
                ' MDate is taken from today's short date string, so the time of day is dropped.
                ' SDate is derived from this same value, so both refer to the same day.
                .Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
                .Parameters("@SDate").Value = (New ClassDateTime).GetshamsiHistory(.Parameters("@MDate").Value)
                .Parameters("@UserName").Value = GetSetUserName
                CN.Open()
                ' ExecuteScalar returns the first column of the first row, which becomes the new
                ' list item's Id.
                PRM.Obj = (.ExecuteScalar)
                PRM.Result = True
                PRM.ResultError = False
                CN.Close()
            End With
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            PRM.Obj = Nothing
            PRM.Result = False
            PRM.ResultError = True
        Finally
            ' Closes the connection if an exception occurred after Open.
            If CN.State = ConnectionState.Open Then
                CN.Close()
            End If
        End Try
        Return PRM
    End Function
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ConnStr = (New ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    Public Function AddDirectItem(ByVal Id As Object, ByVal Name As String) As Boolean
        Try
            Dim lv As New ListViewItem
            Dim psit As New PublicOstanSaveItem
            psit.Id = Id
            psit.Name = Name
            lv.Tag = psit
            ' The width passed to D equals the digit count of the row number itself. For example,
            ' with 9 items the next number is 10, giving "{0:D2}" and the text "10".
            lv.Text = String.Format("{0:D" & CStr(CStr(Lst.Items.Count + 1).Length) & "}", Lst.Items.Count + 1)
            lv.SubItems.Add(psit.Name)
            lv.StateImageIndex = 0
            Lst.Items.Add(lv)
            lv.Focused = True
            lv.EnsureVisible()
            ' Colors mark the newly inserted row.
            lv.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            lv.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            ' Any failure, such as Lst not being set, returns False. The caller at 33 ignores the
            ' result.
            Return False
        End Try
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter (character 13) moves focus to the next control in tab order.
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
