' Edits the name of one bank record and mirrors the change in a list view row. The caller sets the
' user name, the list item, the row label and the record through the properties before the form
' loads. On load the form reads the connection string and fills the name box from the record. On
' accept it validates the name, asks for confirmation, runs the UpdateBank stored procedure, then
' writes the new name into the list item and closes. Cancel restores the item's default colors.
Imports WinAppXml.ProjectSecurity
Imports DialogDescription
Imports WinCreatorComponent
Imports RequireClass
Imports System.Data
Imports System.Data.SqlClient
Public Class FrmEditBank
    Dim ConnStr As String = ""
    Dim InfoOfficer As SaveItem.PublicBankSaveItem = Nothing
    Dim Radif As String
    Dim UserName As String = ""
    Dim MyItem As ListViewItem
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' Assigning an item highlights it at once; BtnCancel_Click is the path that restores
            ' the default colors.
            value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal Value As String)
            Radif = Trim(Value)
        End Set
    End Property
    Public Property GetSetInfo() As SaveItem.PublicBankSaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal Value As SaveItem.PublicBankSaveItem)
            InfoOfficer = Value
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            ' Only an OK answer continues; any other result leaves the form open with nothing
            ' saved.
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = System.Windows.Forms.DialogResult.OK Then
                If EditData(Me.GetSetInfo.Id) = True Then
                    ' The list row is changed only after the database update reports success, so
                    ' the display follows what was stored.
                    UpdateDirectItem(GetSetItem, Me.txtname.Text)
                    DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
                    Me.Close()
                End If
            End If
        End If
    End Sub
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            Dim MyInfo As SaveItem.PublicBankSaveItem
            ' The item's Tag is expected to hold the bank record, and column 1 is the one that
            ' shows the name.
            MyInfo = Item.Tag
            MyInfo.Name = Name
            Item.SubItems(1).Text = MyInfo.Name

            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function
    Public Function LoadData(ByVal LdI As SaveItem.PublicBankSaveItem) As RequireClass.ResultBack.PublicResultBack
        Dim Res As RequireClass.ResultBack.PublicResultBack = New RequireClass.ResultBack.PublicResultBack
        Try
            ' If the record was never set, the resulting exception is caught below, an error box
            ' is shown and Result is False.
            Me.txtname.Text = LdI.Name
            Res.Result = True
        Catch ex As Exception
            Res.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' Assigning the result in Finally returns the same object from both the success and
            ' the failure path.
            LoadData = Res
        End Try
    End Function
    Public Function EditData(ByVal Id As String) As Boolean
        Dim Cmd As SqlCommand = New SqlCommand
        Dim Cn As SqlConnection = New SqlConnection
        Try
            ' ConnStr is filled only in the form's Load handler, so this method depends on the
            ' form having loaded.
            Cn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cn
            Cmd.CommandText = "UpdateBank"
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            ' The trimmed Id string is sent to a decimal parameter, so a non-numeric Id fails at
            ' execution and lands in the Catch.
            Cmd.Parameters.Item("@Id").Value = Trim(Id)
            Cmd.Parameters.Item("@Name").Value = Trim(Me.txtname.Text)
            ' Using the short date string drops the time part; the stored value is today's date at
            ' midnight.
            Cmd.Parameters.Item("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' SDate is computed from the same value sent as MDate, so both parameters describe the
            ' same day.
            Cmd.Parameters.Item("@SDate").Value = (New ClassDateTime).GetshamsiHistory(Cmd.Parameters.Item("@MDate").Value)
            Cmd.Parameters.Item("@UserName").Value = Me.GetSetUserName
            Cn.Open()
            Cmd.ExecuteNonQuery()
            Cn.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            ' Reached when an exception is thrown after Open, so the connection does not stay
            ' open.
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title includes Radif, so GetSetRadif has to be set before the form is shown.
        Me.Text = "ويرايش اطلاعات استان مربوط به رديف " & Radif
        Dim cnProject As ConfigConnection = New ConfigConnection
        ConnStr = cnProject.GetSettings.AppSettings.ConnectionString.Value
        LoadData(Me.GetSetInfo)
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Try
            ' The empty Catch lets Cancel close the form even when no list item was assigned.
            Me.GetSetItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
            Me.GetSetItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
        Catch

        End Try
        Me.Close()
    End Sub
    Public Function DataValidation() As Boolean
        Dim chk As Boolean = True
        ' Trimming first means a name made only of spaces is rejected like an empty one.
        If Trim(Me.txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            Me.txtname.Focus()
            chk = False
        Else
        End If
        Return chk
    End Function
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next control instead of submitting the form.
        If e.KeyChar() = Chr(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
End Class
