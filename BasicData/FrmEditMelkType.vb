' Edits the name of one property-type record that the caller shows as a row in a list view. The
' caller sets GetSetItem, GetSetProperties, GetSetRadif and GetSetUserName before the form is
' shown, because Load reads them once to build the title and fill the text box. Accept validates
' the name, asks for confirmation, then calls the UpdateMelkType stored procedure. On success it
' writes the new name back into the row's Tag object and its column 1, then closes. Closing any
' other way restores the row's default colours.
Imports System.Data.SqlClient
Public Class FrmEditMelkType
    Dim lblname As String = "نام"
    Dim MyName As String
    ''' <summary>
    ''' The record being edited. Its Id is the key sent to the stored procedure, and LoadData fills
    ''' the text box from its Name.
    ''' </summary>
    Private MyRs As RequireClass.SaveItem.PublicMelkTypeSaveItem
    Dim Sp As String
    Private ConnStr As String = ""
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem1"
#Region "Define Properties"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal vNewValue As String)
            MenuName = Trim(vNewValue)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal vNewValue As String)
            UserName = Trim(vNewValue)
        End Set
    End Property
    Private MyItem As ListViewItem
    ''' <summary>
    ''' Becomes True only after a successful save and close, which tells FormClosed to leave the row
    ''' highlighted.
    ''' </summary>
    Private Accepted As Boolean = False
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal vNewValue As ListViewItem)
            ' Highlights the row being edited. Closing unsaved restores the default colours; a successful
            ' save leaves them as they are.
            vNewValue.BackColor = Global.RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            vNewValue.ForeColor = Global.RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = vNewValue
        End Set
    End Property
    ''' <summary>
    ''' Used only in the window title. It must be set before Load runs, because Load reads it once.
    ''' </summary>
    Dim Radif As String = ""
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal Value As String)
            Radif = Value
        End Set
    End Property
    Public Property GetSetProperties() As RequireClass.SaveItem.PublicMelkTypeSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal vNewValue As RequireClass.SaveItem.PublicMelkTypeSaveItem)
            MyRs = vNewValue
        End Set
    End Property
    Public Property GetSetName() As String
        Get
            Return MyName
        End Get
        Set(ByVal Value As String)
            MyName = Trim(Value)
            ' This writes straight to the text box, but Load then calls LoadData, which replaces
            ' the text with GetSetProperties.Name.
            txtname.Text = MyName
        End Set
    End Property
    Public Property GetSetLableName() As String
        Get
            Return lblname
        End Get
        Set(ByVal Value As String)
            lblname = Trim(Value)
            Label1.Text = lblname
        End Set
    End Property
#End Region
#Region "Define Events"
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If Global.DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' The key comes from the record object, while EditData reads the new name from the
                ' text box itself.
                If EditData(GetSetProperties.Id) = True Then
                    Global.DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
                    ' The Boolean result is not checked here, so the form still closes even if the
                    ' row could not be updated.
                    UpdateDirectItem(GetSetItem, Trim(txtname.Text))
                    Accepted = True
                    Close()
                End If
            End If
        End If
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Close()
    End Sub
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            Dim ItemResult As RequireClass.SaveItem.PublicMelkTypeSaveItem
            ' Item.Tag must hold a PublicMelkTypeSaveItem, and column 1 shows its name. Any
            ' exception is swallowed and False is returned.
            ItemResult = Item.Tag
            ItemResult.Name = Name
            Item.SubItems(1).Text = ItemResult.Name
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function DataValidation() As Boolean
        ' The function name serves as the result. It starts True, and only an empty or all-space
        ' name turns it False.
        DataValidation = True
        If Trim(txtname.Text) = "" Then
            Global.DialogDescription.Show.ErrorMsgBox("", False, "لطفا نوع ملك را وارد نماييد.")
            DataValidation = False
            txtname.Focus()
        Else
        End If
    End Function
    Public Function EditData(ByVal Id As Decimal) As Boolean
        ' Both objects are created outside the Try so that Finally can inspect the connection
        ' state.
        Dim MyComm As New SqlCommand()
        Dim MyConn As New SqlConnection()
        Try
            MyConn.ConnectionString = ConnStr
            MyComm.CommandType = CommandType.StoredProcedure
            MyComm.Connection = MyConn
            MyComm.CommandText = "UpdateMelkType"

            MyComm.Parameters.Add("@Id", SqlDbType.Decimal)
            MyComm.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            MyComm.Parameters.Add("@MDate", SqlDbType.DateTime)
            MyComm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            MyComm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            MyComm.Parameters("@Id").Value = Id
            MyComm.Parameters("@Name").Value = Trim(txtname.Text)
            ' Only the date is sent, as text in the current culture's short format, and the
            ' DateTime parameter converts it. A local time of 15:40 is therefore stored as
            ' midnight of that day.
            MyComm.Parameters("@MDate").Value = System.DateTime.Now.ToShortDateString
            ' The solar-calendar date is derived from the MDate value just set, so both columns
            ' describe the same day. The helper's text must fit in VarChar(10).
            MyComm.Parameters("@SDate").Value = (New Global.RequireClass.ClassDateTime).GetshamsiHistory(MyComm.Parameters("@MDate").Value)
            MyComm.Parameters("@UserName").Value = GetSetUserName
            MyConn.Open()
            MyComm.ExecuteNonQuery()
            ' The affected row count is ignored, so an Id that matches no row still returns True.
            EditData = True
            MyConn.Close()
        Catch ex As Exception
            Global.DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد؟")
            Return False
        Finally
            ' On success the connection is already closed. This branch covers an exception thrown
            ' after Open.
            If MyConn.State = ConnectionState.Open Then MyConn.Close()
        End Try
    End Function
#End Region
#Region "Form Events"
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The connection string is read only here, so calling EditData before the form loads would
        ' use an empty string.
        ConnStr = (New Global.WinAppXml.ProjectSecurity.ConfigConnection()).GetSettings().AppSettings.ConnectionString.Value
        Text = "ويرايش اطلاعات به نوع ملك مربوط به رديف شماره " & Radif
        LoadData(GetSetProperties)
    End Sub
    Private Sub FrmEditMelkType_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' After a successful save the row keeps its update colours.
        If Accepted Then Return
        Try
            GetSetItem.ForeColor = Global.RequireClass.DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = Global.RequireClass.DesignClass.DefaultBackColorForListViewItem
        Catch : End Try
    End Sub
    Public Function LoadData(ByVal LdI As RequireClass.SaveItem.PublicMelkTypeSaveItem) As RequireClass.ResultBack.PublicResultBack
        Dim Result As New RequireClass.ResultBack.PublicResultBack()
        Try
            txtname.Text = LdI.Name
            Result.Result = True
        Catch ex As Exception
            Result.Result = False
            Global.DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            LoadData = Result
        End Try
    End Function
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter (character 13) moves focus to the next tab stop, wrapping around at the end,
        ' instead of inserting anything.
        If e.KeyChar = Chr(13) Then SelectNextControl(sender, True, True, True, True)
    End Sub
#End Region
End Class
