''' <summary>
''' Saves a new bank name through a stored procedure and appends it to a list view supplied by the
''' caller. The caller sets GetSetLst and GetSetUserName before the user accepts, and the Load
''' handler reads the connection string into form state. On accept, the name is validated and
''' confirmed by the user, then saved by AddData. Only when the result reports success without error
''' is the name added to the list and the text box cleared for the next entry.
''' </summary>
Public Class FrmNewBank
    Dim ConnStr As String = ""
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
            ' Stored trimmed, so leading or trailing spaces never reach the @UserName parameter.
            UserName = Trim(value)
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim result As RequireClass.ResultBack.PublicResultBackProfessional = AddData()
                ' AddData sets both flags together, so this holds only when the insert finished
                ' without an exception.
                If result.Result = True And result.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' The scalar returned by the procedure becomes the item's Id, paired with the
                    ' same trimmed name that was saved.
                    AddDirectItem(result.Obj, Trim(txtname.Text))
                    Cleardata()
                End If
            End If
        End If
    End Sub

    Public Sub Cleardata()
        txtname.Clear()
        txtname.Focus()
    End Sub

    Public Function DataValidation() As Boolean
        Dim ret As Boolean = True
        ' A name made only of spaces counts as empty.
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            ret = False
        Else

        End If
        Return ret
    End Function

    Public Function AddData() As RequireClass.ResultBack.PublicResultBackProfessional

        Dim Dresurt As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cn
            Cmd.CommandText = "InsertBank"
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters("@Name").Value = Trim(txtname.Text)
            ' The date goes in as a short date string, and that same value is passed to
            ' GetshamsiHistory to fill @SDate, so both parameters come from one reading of the
            ' clock.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Cmd.Parameters("@SDate").Value = (New RequireClass.ClassDateTime).GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName

            Cn.Open()
            ' ExecuteScalar returns the first column of the first row the procedure yields, or
            ' Nothing when it yields no rows.
            Dresurt.Obj = Cmd.ExecuteScalar
            Dresurt.Result = True
            Dresurt.ResultError = False
            Cn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Dresurt.Obj = Nothing
            Dresurt.Result = False
            Dresurt.ResultError = True
        Finally
            ' Reached when Open succeeded but a later step threw, so the connection is not left
            ' open.
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
        Return Dresurt
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value

    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Function AddDirectItem(ByVal Id As Object, ByVal Name As String) As Boolean
        Try
            Dim Lvitem As New ListViewItem
            Dim DB As New RequireClass.SaveItem.PublicBankSaveItem
            DB.Id = Id
            DB.Name = Name
            Lvitem.Tag = DB
            ' The pad width is the digit count of the new row number itself, so no zeros are
            ' added: with 9 items the number is 10, the format is D2 and the text is "10".
            Lvitem.Text = String.Format("{0:D" & CStr(CStr(Lst.Items.Count + 1).Length) & "}", Lst.Items.Count + 1)
            Lvitem.SubItems.Add(DB.Name)
            Lvitem.StateImageIndex = 0
            Lst.Items.Add(Lvitem)
            Lvitem.Focused = True
            Lvitem.EnsureVisible()
            Lvitem.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lvitem.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            ' Any failure here, including a list that was never set, returns False while the
            ' record stays saved.
            Return False
        End Try
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next control instead of going into the text box.
        If e.KeyChar = Chr(Windows.Forms.Keys.Return) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
