' Edits one person record that a caller's ListView row shows, then saves it through the
' UpdatePersons stored procedure. Before showing the form, the caller sets the row, the record
' object, the row number and the user name. The Load handler reads the connection string, caps the
' text box lengths and fills the boxes from the record. Accept validates the input, asks for
' confirmation, updates the database and then copies the edited values into the row's Tag object
' and its sub-items. Accepted tells FormClosed whether to keep the row's highlight or to restore
' its default colours.
Imports System.Data.SqlClient
Imports RequireClass.DesignClass
Imports DialogDescription
Imports RequireClass
Imports WinAppXml.ProjectSecurity
Public Class FrmEditPersons
    ''' <summary>
    ''' Filled in the Load handler and read only by EditData, so a save can only happen after Load
    ''' has run.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' The record being edited: LoadData fills the boxes from it, and its Id is the key EditData
    ''' sends to the database.
    ''' </summary>
    Private InfoOfficer As SaveItem.PublicPersonsSaveItem = Nothing
    ''' <summary>
    ''' Used only in the window title.
    ''' </summary>
    Private Radif As String
    Private UserName As String = ""
    Private Lst As ListView
    Private MyItem As ListViewItem
    ''' <summary>
    ''' Becomes True only after a successful save. FormClosed reads it to decide whether to restore
    ''' the row's colours.
    ''' </summary>
    Private Accepted As Boolean = False
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
    ''' <summary>
    ''' The row's Tag must hold a PublicPersonsSaveItem, because UpdateDirectItem casts it to that
    ''' type.
    ''' </summary>
    Public Property GetSetItem() As System.Windows.Forms.ListViewItem
        Get
            Return (MyItem)
        End Get
        Set(ByVal Value As System.Windows.Forms.ListViewItem)
            ' Highlights the row while the dialog is open. Closing unsaved restores the
            ' default colours.
            Value.BackColor = BackColorForSelectItemOnListViewWhenUpdate
            Value.ForeColor = ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = Value
        End Set
    End Property
    Public Property GetSetLst() As System.Windows.Forms.ListView
        Get
            Return (Lst)
        End Get
        Set(ByVal Value As System.Windows.Forms.ListView)
            Lst = Value
        End Set
    End Property
    Public Property GetSetRadif() As String
        Get
            Return (Radif)
        End Get
        Set(ByVal Value As String)
            Radif = Trim(Value)
        End Set
    End Property


    Public Property GetSetInfo() As SaveItem.PublicPersonsSaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal Value As SaveItem.PublicPersonsSaveItem)
            InfoOfficer = Value
        End Set
    End Property
    ''' <summary>
    ''' Each step can stop the flow: invalid input, a declined confirmation or a failed save all
    ''' leave the form open. EditData has already shown its own error message when it fails.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If (Not DataValidation()) Then
            Exit Sub
        End If
        If (DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> DialogResult.OK) Then
            Exit Sub
        End If
        If (EditData(CStr(GetSetInfo.Id))) Then
            DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
            ' Only the name is passed in trimmed. UpdateDirectItem copies the other fields from
            ' the boxes as typed.
            UpdateDirectItem(GetSetItem, Trim(txtname.Text))
            Accepted = True
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Writes the form's values into the Tag object first and then into sub-items 1 to 8. A Tag of
    ''' another type, or a row with fewer than nine sub-items, raises an exception that the Catch
    ''' turns into False. Fields already assigned before the failure keep their new values.
    ''' </summary>
    Function UpdateDirectItem(ByVal Item As System.Windows.Forms.ListViewItem, ByVal Name As String) As Boolean
        Try
            Dim FilledSaveItem As SaveItem.PublicPersonsSaveItem = CType(Item.Tag, SaveItem.PublicPersonsSaveItem)
            With FilledSaveItem
                .Name = Name
                .Family = Me.txtFamily.Text
                .TelNumber1 = Me.txtPhon1.Text
                .TelNumber2 = Me.txtPhon2.Text
                .Mobil = Me.txtMobil.Text
                .FaxNumber = Me.TxtFax.Text
                .Address = Me.txtAddress.Text
                .Description = Me.txtDescription.Text
            End With
            With Item
                .SubItems(1).Text = FilledSaveItem.Name
                .SubItems(2).Text = FilledSaveItem.Family
                .SubItems(3).Text = FilledSaveItem.TelNumber1
                .SubItems(4).Text = FilledSaveItem.TelNumber2
                .SubItems(5).Text = FilledSaveItem.Mobil
                .SubItems(6).Text = FilledSaveItem.FaxNumber
                .SubItems(7).Text = FilledSaveItem.Address
                .SubItems(8).Text = FilledSaveItem.Description
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Any exception, including a Nothing record, is reported in a message box and returned as
    ''' Result False. The Load handler ignores this result.
    ''' </summary>
    Function LoadData(ByVal LdI As SaveItem.PublicPersonsSaveItem) As ResultBack.PublicResultBack
        Dim Result As New ResultBack.PublicResultBack
        Try
            With LdI
                txtname.Text = .Name
                txtFamily.Text = .Family
                txtPhon1.Text = .TelNumber1
                txtPhon2.Text = .TelNumber2
                TxtFax.Text = .FaxNumber
                txtMobil.Text = .Mobil
                txtAddress.Text = .Address
                txtDescription.Text = .Description
            End With
            Result.Result = True
        Catch ex As Exception
            Result.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Returns True only when ExecuteNonQuery finished without an exception. Any exception from the
    ''' connection or the procedure is shown to the user and returned as False.
    ''' </summary>
    Function EditData(ByVal Id As String) As Boolean
        Dim Cmd As New SqlClient.SqlCommand()
        Dim Cnn As New SqlClient.SqlConnection
        Try
            With Cnn
                .ConnectionString = ConnStr
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Connection = Cnn
                Cmd.CommandText = "UpdatePersons"
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 50)
                Cmd.Parameters.Add("@Family", SqlDbType.VarChar, 50)
                ' The Load handler limits the text boxes to these sizes, because SqlClient
                ' truncates input values to the parameter Size, here 20, 200 or 300.
                Cmd.Parameters.Add("@TelNumber1", SqlDbType.VarChar, 20)
                Cmd.Parameters.Add("@TelNumber2", SqlDbType.VarChar, 20)
                Cmd.Parameters.Add("@FaxNumber", SqlDbType.VarChar, 20)
                Cmd.Parameters.Add("@Mobil", SqlDbType.VarChar, 20)
                Cmd.Parameters.Add("@Address", SqlDbType.VarChar, 200)
                Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 300)
                Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
                Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
                Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
                ' @Id is declared Decimal but given a string. SqlClient converts it when the
                ' command runs, so a non-numeric Id fails at execution and lands in the Catch.
                Cmd.Parameters("@Id").Value = Trim(Id)
                Cmd.Parameters("@Name").Value = Trim(txtname.Text)
                Cmd.Parameters("@Family").Value = Trim(txtFamily.Text)
                Cmd.Parameters("@TelNumber1").Value = Trim(txtPhon1.Text)
                Cmd.Parameters("@TelNumber2").Value = Trim(txtPhon2.Text)
                Cmd.Parameters("@FaxNumber").Value = Trim(TxtFax.Text)
                Cmd.Parameters("@Mobil").Value = Trim(txtMobil.Text)
                Cmd.Parameters("@Address").Value = Trim(txtAddress.Text)
                Cmd.Parameters("@Description").Value = Trim(txtDescription.Text)
                ' ToShortDateString removes the time part. @SDate is then computed from the value
                ' just stored in @MDate, so both parameters refer to the same day.
                Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
                Cmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
                Cmd.Parameters("@UserName").Value = GetSetUserName
                ' The connection stays open only around the single ExecuteNonQuery.
                .Open()
                Cmd.ExecuteNonQuery()
                .Close()
            End With
            Return True
        Catch exp As Exception
            DialogDescription.Show.ErrorMsgBox(exp.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            ' Closes the connection only when an exception came after Open. On success it was
            ' already closed inside the Try.
            If (Cnn.State = ConnectionState.Open) Then Cnn.Close()
        End Try
    End Function


    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ويرايش اطلاعات شخص مربوط به رديف " & Me.Radif
        ' This must run before the user can press Accept, because EditData reads ConnStr.
        ConnStr = New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        ' MaxLength limits only typing. A longer value that LoadData assigns in code stays in full
        ' until the user edits it.
        txtPhon1.MaxLength = 20
        txtPhon2.MaxLength = 20
        TxtFax.MaxLength = 20
        txtMobil.MaxLength = 20
        txtAddress.MaxLength = 200
        txtDescription.MaxLength = 300
        LoadData(Me.GetSetInfo)
    End Sub

    ''' <summary>
    ''' Esc also comes here, because this button is the form's CancelButton. FormClosed puts the
    ''' row's colours back.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first one that fails, which receives the
    ''' focus. For the phone rule, any one of the four numbers is enough: a record with only a fax
    ''' number passes. The description is optional.
    ''' </summary>
    Function DataValidation() As Boolean
        Dim ReturnParam As Boolean = True
        If (Trim(txtname.Text) = "") Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            ReturnParam = False
        ElseIf (Trim(txtFamily.Text) = "") Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام خانوادگي را به طور كامل وارد كنيد.")
            txtFamily.Focus()
            ReturnParam = False
        ElseIf (Trim(txtPhon1.Text) = "" And Trim(txtPhon2.Text) = "" And Trim(TxtFax.Text) = "" And Trim(txtMobil.Text) = "") Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تلفن تماس را وارد كنيد.")
            txtPhon1.Focus()
            ReturnParam = False
        ElseIf (Trim(txtAddress.Text) = "") Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا آدرس را به طور كامل وارد كنيد.")
            txtAddress.Focus()
            ReturnParam = False
        End If
        Return ReturnParam
    End Function

    ''' <summary>
    ''' Enter moves the focus to the next control in tab order. The last argument makes it wrap from
    ''' the last control back to the first.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, txtFamily.KeyPress, txtPhon1.KeyPress, txtPhon2.KeyPress, TxtFax.KeyPress, txtMobil.KeyPress, txtAddress.KeyPress, txtDescription.KeyPress
        If (e.KeyChar = Chr(13)) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    Private Sub FrmEditPersons_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' After a successful save the row keeps the update highlight colours.
        If Accepted Then Return
        ' The empty Catch covers a dialog closed without a row ever being set.
        Try
            GetSetItem.ForeColor = DefaultForeColorForListViewItem
            GetSetItem.BackColor = DefaultBackColorForListViewItem
        Catch : End Try
    End Sub
End Class
