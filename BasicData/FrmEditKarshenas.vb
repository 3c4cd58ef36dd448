' Edit dialog for one existing record, shown in a list view. Before it opens, the caller sets the
' record (GetSetInfo), its list view row (GetSetItem), the row number (GetSetRadif) and the user
' name. Load reads the connection string and copies the record into the text boxes. Accept
' validates and confirms, then writes the trimmed box values through the UpdateKarshenas stored
' procedure. Only if that write succeeds does it copy the values into the row's Tag object and
' sub-items and close. Cancel resets the row's colours and closes.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Public Class FrmEditKarshenas

    Dim ConnStr As String = ""
    ''' <summary>
    ''' Record being edited; its Id is the key sent to the update, and Load passes it to LoadData,
    ''' so it must be set before the form is shown.
    ''' </summary>
    Dim InfoOfficer As RequireClass.SaveItem.PublicKarshenasSaveItem = Nothing


    Dim Radif As String
    Dim UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    Dim MyItem As ListViewItem

    ''' <summary>
    ''' The setter recolours the row to mark it as being edited, and Cancel later restores the
    ''' defaults; passing Nothing throws at the first colour assignment.
    ''' </summary>
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)


            value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate

            MyItem = value

        End Set
    End Property


    Dim Lst As ListView
    Public Property GetSetLst() As ListView
        Get
            Return Lst

        End Get
        Set(ByVal Value As ListView)
            Lst = Value
        End Set
    End Property

    ''' <summary>
    ''' Appended to the window title on Load, so it must be set before the form is shown.
    ''' </summary>
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal Value As String)
            Radif = Trim(Value)
        End Set
    End Property

    Public Property GetSetInfo() As RequireClass.SaveItem.PublicKarshenasSaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal SavItm As RequireClass.SaveItem.PublicKarshenasSaveItem)
            InfoOfficer = SavItm
        End Set
    End Property


    ''' <summary>
    ''' Order matters: validation, then confirmation, then the database write. The row is changed
    ''' only after EditData returns True, so the list never shows unsaved values. On failure
    ''' EditData has already shown the error and the form stays open for another try.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
       
        If DataValidation() = False Then Exit Sub

        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> Windows.Forms.DialogResult.OK Then Exit Sub

        If EditData(GetSetInfo.Id) = True Then
            DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
            ' The name comes from the parameter; every other field is read straight from the text
            ' boxes.
            UpdateDirectItem(GetSetItem, txtname.Text)

            Me.Close()

        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Item.Tag must hold a PublicKarshenasSaveItem. Sub-item indexes 1 to 8 follow the column
    ''' order Name, Family, Tel1, Tel2, Mobil, Fax, Address, Description. Sub-item 0 is left
    ''' unchanged.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            Dim NewItem As RequireClass.SaveItem.PublicKarshenasSaveItem = Item.Tag
            NewItem.Name = Name
            NewItem.Family = txtFamily.Text
            NewItem.TelNumber1 = txtPhon1.Text
            NewItem.TelNumber2 = txtPhon2.Text
            NewItem.Mobil = txtMobil.Text
            NewItem.FaxNumber = TxtFax.Text
            NewItem.Address = txtAddress.Text
            NewItem.Description = txtDescription.Text

            Item.SubItems(1).Text = NewItem.Name
            Item.SubItems(2).Text = NewItem.Family
            Item.SubItems(3).Text = NewItem.TelNumber1
            Item.SubItems(4).Text = NewItem.TelNumber2
            Item.SubItems(5).Text = NewItem.Mobil
            Item.SubItems(6).Text = NewItem.FaxNumber
            Item.SubItems(7).Text = NewItem.Address
            Item.SubItems(8).Text = NewItem.Description


            Return True

        Catch ex As Exception
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Any exception while filling the boxes is reported and turned into Result = False. The
    ''' Finally block assigns the result, so it is returned on both paths, although Load ignores it.
    ''' </summary>
    Public Function LoadData(ByVal LdI As RequireClass.SaveItem.PublicKarshenasSaveItem) As RequireClass.ResultBack.PublicResultBack


        Dim GetResult As New RequireClass.ResultBack.PublicResultBack 'class will save result

        Try

            txtname.Text = LdI.Name
            txtFamily.Text = LdI.Family
            txtPhon1.Text = LdI.TelNumber1
            txtPhon2.Text = LdI.TelNumber2
            TxtFax.Text = LdI.FaxNumber
            txtMobil.Text = LdI.Mobil
            txtAddress.Text = LdI.Address
            txtDescription.Text = LdI.Description

            GetResult.Result = True

        Catch ex As Exception

            GetResult.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")

        Finally

            LoadData = GetResult


        End Try
    End Function


    ''' <summary>
    ''' The Id arrives as a string but is bound to a Decimal parameter, so it is converted when the
    ''' command runs. A non-numeric Id therefore raises an error in the Catch block, which shows a
    ''' message and returns False.
    ''' </summary>
    Public Function EditData(ByVal Id As String) As Boolean
        Dim comm As New SqlCommand
        Dim Conn As New SqlConnection
        Try

            Conn.ConnectionString = ConnStr
            comm.CommandType = CommandType.StoredProcedure
            comm.Connection = Conn
            comm.CommandText = "UpdateKarshenas"


            ' The declared sizes cap each text value at the given length: 50 for names, 20 for
            ' numbers, 200 for the address and 300 for the description.
            comm.Parameters.Add("@Id", SqlDbType.Decimal)
            comm.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            comm.Parameters.Add("@Family", SqlDbType.VarChar, 50)
            comm.Parameters.Add("@TelNumber1", SqlDbType.VarChar, 20)
            comm.Parameters.Add("@TelNumber2", SqlDbType.VarChar, 20)
            comm.Parameters.Add("@FaxNumber", SqlDbType.VarChar, 20)
            comm.Parameters.Add("@Mobil", SqlDbType.VarChar, 20)
            comm.Parameters.Add("@Address", SqlDbType.VarChar, 200)
            comm.Parameters.Add("@Description", SqlDbType.VarChar, 300)
            comm.Parameters.Add("@MDate", SqlDbType.DateTime)
            comm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            comm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            comm.Parameters("@Id").Value = Trim(Id)
            comm.Parameters("@Name").Value = Trim(txtname.Text)
            comm.Parameters("@Family").Value = Trim(txtFamily.Text)
            comm.Parameters("@TelNumber1").Value = Trim(txtPhon1.Text)
            comm.Parameters("@TelNumber2").Value = Trim(txtPhon2.Text)
            comm.Parameters("@FaxNumber").Value = Trim(TxtFax.Text)
            comm.Parameters("@Mobil").Value = Trim(txtMobil.Text)
            comm.Parameters("@Address").Value = Trim(txtAddress.Text)
            comm.Parameters("@Description").Value = Trim(txtDescription.Text)
            ' A short date string is passed, so the time of day is dropped. @SDate is then derived
            ' from this same value through GetshamsiHistory, which keeps the two dates on the same
            ' day.
            comm.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            comm.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(comm.Parameters("@MDate").Value)
            comm.Parameters("@UserName").Value = GetSetUserName

            Conn.Open()
            comm.ExecuteNonQuery()

            Conn.Close()
            Return True

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Return False

        Finally
            ' Closes the connection if an exception came after Open; on success it was already
            ' closed above.
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If

        End Try
    End Function


    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "ويرايش اطلاعات شخص مربوط به رديف " & Radif
        ' ConnStr is filled here, before any update can run, because EditData depends on it.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value

        ' If GetSetInfo was never set, LoadData throws inside its own Try and shows the error
        ' instead of crashing Load.
        LoadData(GetSetInfo)

    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click

        ' Swallows the error when no row was assigned, so Cancel always closes the form.
        Try
            GetSetItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem

        Catch ex As Exception

        End Try

        Me.Close()
       
    End Sub

    Function DataValidation() As Boolean

        ' Starts as True and returns False at the first failed check, after focusing that box. The
        ' checks run in the order name, family, contact, address.
        DataValidation = True

        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            Return False
        End If

        If Trim(txtFamily.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام خانوادگي را به طور كامل وارد كنيد.")
            txtFamily.Focus()
            Return False
        End If


        ' At least one contact field must be filled. For example, only a mobile number entered
        ' gives True for the first three tests but False for the mobile test, so the whole And is
        ' False and the check passes.
        If Trim(txtPhon1.Text) = "" And Trim(txtPhon2.Text) = "" And Trim(TxtFax.Text) = "" And Trim(txtMobil.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تلفن تماس را وارد كنيد.")
            txtPhon1.Focus()
            Return False
        End If

        If Trim(txtAddress.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا آدرس را به طور كامل وارد كنيد.")
            txtAddress.Focus()
            Return False
        End If


    End Function

    ''' <summary>
    ''' Pressing Enter moves focus to the next control in tab order, wrapping at the end. The
    ''' address and description boxes are not hooked up, so Enter keeps its normal behaviour there.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, txtFamily.KeyPress, txtPhon1.KeyPress, txtPhon2.KeyPress, TxtFax.KeyPress, txtMobil.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.Chr(13) Then
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
End Class
