Imports RequireClass

''' <summary>
''' Adds a facility (FrmFacility's new item) through InsertFacility: its name and its kind, a choice
''' (TypeFacility 1) or a list of details (TypeFacility 2). With GetSetOnlyList only the list kind
''' may be added. The new row goes to the end of the caller's list (GetSetLst).
''' </summary>
Public Class FrmNewFacility
    ''' <summary>
    ''' Filled in Load and used by AddData.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' If this was never set, AddDirectItem fails into its catch. The facility is still saved but
    ''' does not appear in the list.
    ''' </summary>
    Private Lst As ListView
    Private UserName As String = ""
    ''' <summary>
    ''' Read only in Load, so it has to be set before the form is shown.
    ''' </summary>
    Private OnlyList As Boolean = False
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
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
    Public Property GetSetOnlyList() As Boolean
        Get
            Return OnlyList
        End Get
        Set(ByVal value As Boolean)
            OnlyList = value
        End Set
    End Property

    Private Sub FrmNewFacility_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        If OnlyList Then
            ' With RdChoice disabled, TypeFacility always returns 2.
            RdList.Checked = True
            RdChoice.Enabled = False
        End If
    End Sub

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟") = Windows.Forms.DialogResult.OK Then
                Dim Result As ResultBack.PublicResultBackProfessional = AddData()
                ' On failure AddData has already shown the error, so nothing more is shown here
                ' and the typed name stays for another try.
                If Result.Result = True And Result.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' Passes the same trimmed name and kind that AddData stored.
                    AddDirectItem(Result.Obj, Trim(txtname.Text), TypeFacility())
                    ' The form stays open, so several facilities can be added in one session.
                    txtname.Clear()
                    txtname.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Function TypeFacility() As Integer
        ' A checked RdChoice gives 1 and anything else gives 2. The Object returned by IIf is
        ' converted to Integer on return.
        Return IIf(RdChoice.Checked, 1, 2)
    End Function

    Public Function DataValidation() As Boolean
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>Obj holds the new row's Id.</summary>
    Public Function AddData() As ResultBack.PublicResultBackProfessional
        Dim Result As New ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Conn As New SqlClient.SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            Cmd.Connection = Conn
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "InsertFacility"
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100).Value = Trim(txtname.Text)
            Cmd.Parameters.Add("@TypeFacility", SqlDbType.Int).Value = TypeFacility()
            ' Only today's date goes in, since the time of day is dropped by ToShortDateString.
            ' The parameter converts the string to DateTime when the command runs.
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime).Value = Date.Now.ToShortDateString
            ' Computed from the value just put in @MDate, so @MDate must be added before this
            ' line.
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10).Value = New ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50).Value = GetSetUserName
            Conn.Open()
            ' ExecuteScalar returns the first column of the procedure's first result row. That
            ' value is taken as the new Id, and it is Nothing when no row comes back.
            Result.Obj = Cmd.ExecuteScalar
            Result.Result = True
            Result.ResultError = False
        Catch ex As Exception
            ' The error is shown here, so BtnAccept_Click shows nothing more.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
        Return Result
    End Function

    ''' <summary>Adds the saved facility to the caller's list with the columns of FrmFacility.</summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal Name As String, ByVal Type As Integer) As Boolean
        Try
            Dim Sv As New SaveItem.PublicFacilitySaveItem
            Sv.Id = Id
            Sv.Name = Name
            Sv.TypeFacility = Type
            Dim Lvi As New ListViewItem
            Lvi.Tag = Sv
            ' The number is padded to the digits of the new count. A list with 9 items gets 10
            ' (D2), and one with 99 items gets 100 (D3); existing rows keep their widths.
            Lvi.Text = String.Format("{0:D" & CStr(CStr(Lst.Items.Count + 1).Length) & "}", Lst.Items.Count + 1)
            Lvi.SubItems.Add(Sv.Name)
            ' Kind 1 gets the choice label and every other kind gets the list label, matching
            ' TypeFacility.
            Lvi.SubItems.Add(IIf(Type = 1, "انتخابي", "ليستي"))
            Lvi.StateImageIndex = 0
            Lst.Items.Add(Lvi)
            Lvi.Focused = True
            Lvi.EnsureVisible()
            ' The insert colours set the new row apart from rows that were loaded.
            Lvi.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lvi.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub txtname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next control instead of being typed into the box.
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
End Class
