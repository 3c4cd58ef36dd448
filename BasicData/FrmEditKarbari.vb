' A dialog that edits the name of one record, keyed by an Id, through the stored procedure
' UpdateTypeKarbari, then writes the new name back into the ListView row that opened it. Before
' showing the form, the caller sets the record object, the row item, the row number and the user
' name. Load reads the connection string from configuration and fills the text box. Accept runs
' validation, confirmation, the database update and the row refresh, in that order. Closing
' without a successful save restores the row's default colours.
Imports RequireClass
Imports WinSearchCreator
Imports DynamicReport
Imports StarterGrid
Public Class FrmEditKarbari

#Region "تعریف متغیرها"
    ''' <summary>
    ''' Empty until Load reads it from configuration, so EditData only reaches the database once the
    ''' form has loaded.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' The record being edited: its Id keys the update and its Name seeds the text box.
    ''' </summary>
    Dim InfoOfficer As SaveItem.PublicKarbariSaveItem = Nothing
    ''' <summary>
    ''' Used only in the window title.
    ''' </summary>
    Dim Radif As String
#End Region

#Region "ویژگی UserName"
    Dim UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Trimmed here, so a value such as "  admin " reaches @UserName as "admin".
            UserName = Trim(value)
        End Set
    End Property
#End Region

#Region "گرفتن کنترل لیست برای ویرایش برای اتصال"
    Dim MyItem As ListViewItem
    ''' <summary>
    ''' Becomes True only after a successful save; FormClosed checks it to decide whether to restore
    ''' the row's colours.
    ''' </summary>
    Private Accepted As Boolean = False
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' The row is coloured as being edited; closing unsaved restores the default
            ' colours.
            value.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            ' The setter dereferences value, so assigning Nothing throws instead of storing it.
            value.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property
#End Region

#Region "شماره رديف پرسنل مورد ويرايش از لاي ويو"
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = Trim(value)
        End Set
    End Property
#End Region

#Region "ویژگی ارسال و دریافت اطلاعات"
    Public Property GetSetInfo() As SaveItem.PublicKarbariSaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal value As SaveItem.PublicKarbariSaveItem)
            InfoOfficer = value
        End Set
    End Property
#End Region

#Region "دکمه پذیرش ذخیره اطلاعات"
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' Each step must pass before the next runs; a failure at any step leaves the form open for
        ' correction.
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                If EditData(GetSetInfo.Id) = True Then
                    DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
                    ' The row changes only after the database update succeeded, so the list never
                    ' shows an unsaved name.
                    UpdateDirectItem(GetSetItem, Trim(txtname.Text))
                    ' Set before Close, because Close raises FormClosed, which reads this flag.
                    Accepted = True
                    Me.Close()
                End If
            End If
        End If
    End Sub
#End Region

#Region "بروزرساني کنترل براي نمايش به روز شده داخل لاي ويو"
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, _
                            ByVal Name As String) As Boolean
        ' Renames the record in the row's Tag in place and shows the name in the second column. A
        ' missing Tag of that type or a row with fewer than two subitems gives False, which
        ' BtnAccept ignores.
        Try
            Dim TagInfo As SaveItem.PublicKarbariSaveItem
            TagInfo = Item.Tag
            TagInfo.Name = Name
            Item.SubItems(1).Text = TagInfo.Name
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "متد پر کردن فرم"
    Function LoadData(ByVal LdI As SaveItem.PublicKarbariSaveItem) As ResultBack.PublicResultBack
        Dim R As New ResultBack.PublicResultBack
        Try
            txtname.Text = LdI.Name
            R.Result = True
        Catch ex As Exception
            R.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' Assigned in Finally, so R is returned whether or not the assignment to the text box
            ' threw.
            LoadData = R
        End Try
    End Function
#End Region

#Region "متد ویرایش داده ها"
    Public Function EditData(ByVal Id As String) As Boolean
        Dim CmdToDb As New Data.SqlClient.SqlCommand
        Dim ConnToDb As New Data.SqlClient.SqlConnection
        Try
            ConnToDb.ConnectionString = ConnStr
            CmdToDb.CommandType = CommandType.StoredProcedure
            CmdToDb.Connection = ConnToDb
            CmdToDb.CommandText = "UpdateTypeKarbari"

            CmdToDb.Parameters.Add("@Id", SqlDbType.Decimal)
            CmdToDb.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            CmdToDb.Parameters.Add("@MDate", SqlDbType.DateTime)
            CmdToDb.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            CmdToDb.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            ' @Id is typed Decimal but receives a string, which is converted when the command
            ' runs; a non-numeric Id fails there and is reported by the Catch below.
            CmdToDb.Parameters("@Id").Value = Trim(Id)
            CmdToDb.Parameters("@Name").Value = Trim(txtname.Text)
            ' Today's short date string is converted to DateTime by the parameter. The same value
            ' is passed to GetshamsiHistory, whose result fills the 10-character @SDate.
            CmdToDb.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)

            CmdToDb.Parameters("@SDate").Value = (New RequireClass.ClassDateTime).GetshamsiHistory(CmdToDb.Parameters("@MDate").Value)
            CmdToDb.Parameters("@UserName").Value = GetSetUserName

            ConnToDb.Open()
            CmdToDb.ExecuteNonQuery()
            ConnToDb.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            ' Closes the connection when an exception was thrown after Open, before the explicit
            ' Close.
            If ConnToDb.State = ConnectionState.Open Then
                ConnToDb.Close()
            End If
        End Try
    End Function
#End Region

#Region "پس از باز شدن فرم"
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ويرايش اطلاعات نوع كاربري مربوط به رديف " & Radif
        ' Must run before any save, since EditData uses ConnStr.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        LoadData(GetSetInfo)
    End Sub
#End Region

#Region "دکمه عدم پذیرش و انصراف ذخیره اطلاعات"
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "صحت اطلاعات"
    Function DataValidation() As Boolean
        DataValidation = True
        ' Trimming first means a name of only spaces is rejected too.
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            DataValidation = False
        Else

        End If
    End Function
#End Region

#Region "Select Tab By Enter Key For BravotroTextBox Control"
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter (character 13) moves focus to the next control in tab order, wrapping at the end.
        If e.KeyChar = Chr(13) Then Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
    End Sub
#End Region

    Private Sub FrmEditKarbari_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' After a save the row keeps its edit colouring. The empty Catch covers a form closed
        ' without a row ever being assigned.
        If Accepted Then Return
        Try
            GetSetItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = DesignClass.DefaultBackColorForListViewItem
        Catch : End Try
    End Sub
End Class
