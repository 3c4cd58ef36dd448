' Edits the name of one facility row picked in a list view. Before showing the form, the caller
' sets the user name, row number, list item and record through the properties. Load reads the
' connection string and fills the name box from the record. Accept checks the name, asks for
' confirmation, runs the UpdateFacility stored procedure with the record's Id, then writes the new
' name into the list item and closes. Cancel puts the item's default colors back.
Imports System.Data.SqlClient
Imports DialogDescription
Imports WinCreatorComponent
Imports RequireClass
Public Class FrmEditFacility
#Region "Variables And Properties"
    Dim ConnStr As String = ""
    ''' <summary>
    ''' The record being edited. Load fills the name box from it and Accept sends its Id, so it must
    ''' be set before the form is shown.
    ''' </summary>
    Dim InfoOfficer As SaveItem.PublicFacilitySaveItem = Nothing
    Dim Radif As String
    Dim UserName As String = ""
    Dim MyItem As ListViewItem


    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' منظور همان آيتمي است که در لیست ویو قرار دارد
    ''' </summary>
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' Assigning an item paints it with the update highlight colors at once.
            ' BtnCancel_Click resets them to the defaults.
            value.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property
    ''' <summary>
    ''' شماره رديف آيتم - شماره رديف آيتمي که در ليست ويو انتخاب گرديده
    ''' </summary>
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' اطلاعات آيتم انتخاب شده در ليست ويو که بايد اصلاح شود
    ''' </summary>
    Public Property GetSetInfo() As SaveItem.PublicFacilitySaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal value As SaveItem.PublicFacilitySaveItem)
            InfoOfficer = value
        End Set
    End Property
#End Region
#Region "Procedures"
    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                If EditData(GetSetInfo.Id) Then
                    DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
                    ' The list item is changed only after EditData reports success, so a failed
                    ' save leaves the list unchanged and the form open.
                    UpdateDirectItem(GetSetItem, txtname.Text)
                    Close()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' تنها نام را بروز رسانی میکند
    ''' </summary>
    ''' <param name="Item">منظور همان آیتمی است که در لیست ویو قرار دارد</param>
    ''' <param name="Name">نام</param>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            ' Tag is expected to hold a PublicFacilitySaveItem, and column 1 shows the name. Any
            ' exception, such as a Tag of another type or an item with a single column, is caught,
            ' and True is still returned.
            Dim Gi As SaveItem.PublicFacilitySaveItem = Item.Tag
            Gi.Name = Name
            Item.SubItems(1).Text = Gi.Name
            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function
    Public Function LoadData(ByVal LdI As SaveItem.PublicFacilitySaveItem) As ResultBack.PublicResultBack
        Dim Result As New ResultBack.PublicResultBack
        Try
            txtname.Text = LdI.Name
            Result.Result = True
        Catch ex As Exception
            Result.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' Setting the function name inside Finally returns Result on both the success and the
            ' error paths.
            LoadData = Result
        End Try
    End Function
    ''' <summary>
    ''' ویرایش اطلاعات  مربوط به تجهيزات را با توجه به اطلاعات نمونه و شماره شناسايي آن انجام ميدهد
    ''' </summary>
    ''' <param name="Id">شماره شناسایی تجهيزات</param>
    Public Function EditData(ByVal Id As String) As Boolean
        Dim MyCmd As New SqlCommand
        Dim MyConnection As New SqlConnection
        Try
            MyConnection.ConnectionString = ConnStr
            MyCmd.CommandType = CommandType.StoredProcedure
            MyCmd.Connection = MyConnection
            MyCmd.CommandText = "UpdateFacility"
            MyCmd.Parameters.Add("@Id", SqlDbType.Decimal)
            MyCmd.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            MyCmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            MyCmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            MyCmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)


            ' Id arrives as text and is trimmed here. The Decimal parameter converts it when the
            ' command runs.
            MyCmd.Parameters("@Id").Value = Trim(Id)
            MyCmd.Parameters("@Name").Value = Trim(txtname.Text)
            ' Only today's short date string is sent, so MDate has no time part. SDate, at most
            ' ten characters, is computed by ClassDateTime.GetshamsiHistory from that same value,
            ' so both parameters describe one day.
            MyCmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            MyCmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(MyCmd.Parameters("@MDate").Value)
            MyCmd.Parameters("@UserName").Value = GetSetUserName
            MyConnection.Open()
            MyCmd.ExecuteNonQuery()
            MyConnection.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            ' This closes a connection left open when Open succeeded but ExecuteNonQuery threw.
            ' The success path has already closed it.
            If MyConnection.State = ConnectionState.Open Then
                MyConnection.Close()
            End If
        End Try
    End Function
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = "ويرايش اطلاعات امكانات مربوط به رديف " & Radif
        ' ConnStr is empty until Load runs, so EditData works only after the form has loaded.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        LoadData(GetSetInfo)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Try
            ' Errors here, such as no item having been assigned, are ignored so that Cancel always
            ' closes the form.
            GetSetItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = DesignClass.DefaultBackColorForListViewItem
        Catch ex As Exception
        End Try
        Close()
    End Sub
    Public Function DataValidation() As Boolean
        Dim Result As Boolean = True
        ' Empty or whitespace-only names are rejected. EditData trims the name again and sends at
        ' most 50 characters to the procedure.
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            Result = False
        End If
        Return Result
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next tab stop, wrapping to the first control, instead of being
        ' typed into the box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
#End Region

End Class
