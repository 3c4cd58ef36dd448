''' <summary>
''' Edits the name of one record shown as a row in a ListView. The caller sets GetSetUserName,
''' GetSetItem, GetSetRadif and GetSetInfo before showing the form, and Load reads the connection
''' string and copies GetSetInfo's name into txtname. Accept checks that the name is not blank and
''' asks for confirmation. It then runs the UpdateOstan stored procedure and writes the new name
''' back into the row's Tag object and second column. The Accepted flag decides whether FormClosed
''' restores the row's default colours: they are restored only on cancel or on a failed save.
''' </summary>
Public Class FrmEditOstan
    Dim ConnStr As String = ""
    Private InfoOfficer As RequireClass.SaveItem.PublicOstanSaveItem = Nothing
    Private Radif As String
    Private UserName As String = ""
    Private MyItem As ListViewItem
    ''' <summary>
    ''' Set only after a successful save, so an accepted row keeps its edit colours after the form
    ''' closes.
    ''' </summary>
    Private Accepted As Boolean = False

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Assigning the item recolours it at once, so the row is highlighted for as long as the form
    ''' is open.
    ''' </summary>
    Public Property GetSetItem() As ListViewItem
        Set(ByVal Value As ListViewItem)
            ' Marks the row as being edited; closing the form unsaved restores the default colours.
            Value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            Value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = Value
        End Set
        Get
            Return MyItem
        End Get
    End Property
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal Value As String)
            Radif = Trim(Value)
        End Set
    End Property

    Public Property GetSetInfo() As RequireClass.SaveItem.PublicOstanSaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicOstanSaveItem)
            InfoOfficer = value
        End Set
    End Property

    ''' <summary>
    ''' Validation, confirmation, database update, then list update, in that order, so the row
    ''' changes only after the stored procedure succeeds.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' EditData needs ConnStr, which is filled in Load, and the Id comes from
                ' GetSetInfo, so both must be set before the button works.
                If EditData(GetSetInfo.Id) Then
                    DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
                    UpdateDirectItem(GetSetItem, Trim(txtname.Text))
                    Accepted = True
                    Close()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False on any exception, for example a Tag that is Nothing or not a
    ''' PublicOstanSaveItem, or a row with fewer than two sub-items.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            Dim MyInfo As RequireClass.SaveItem.PublicOstanSaveItem = DirectCast(Item.Tag, RequireClass.SaveItem.PublicOstanSaveItem)
            MyInfo.Name = Name
            Item.SubItems(1).Text = MyInfo.Name
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A Nothing argument throws on LdI.Name, which shows an error box and returns Result = False.
    ''' </summary>
    Public Function LoadData(ByVal LdI As RequireClass.SaveItem.PublicOstanSaveItem) As RequireClass.ResultBack.PublicResultBack
        Dim ResultBackValue As New RequireClass.ResultBack.PublicResultBack
        Try
            txtname.Text = LdI.Name
            ResultBackValue.Result = True
        Catch ex As Exception
            ResultBackValue.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            LoadData = ResultBackValue
        End Try
    End Function
    Public Function EditData(ByVal Id As String) As Boolean
        Dim SqlCom As New SqlClient.SqlCommand
        Dim MyConnection As New SqlClient.SqlConnection
        Try
            With MyConnection
                .ConnectionString = ConnStr
            End With
            SqlCom.CommandType = CommandType.StoredProcedure
            SqlCom.Connection = MyConnection
            SqlCom.CommandText = "UpdateOstan"
            SqlCom.Parameters.Add("@Id", SqlDbType.Decimal)
            SqlCom.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            SqlCom.Parameters.Add("@MDate", SqlDbType.DateTime)
            SqlCom.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            SqlCom.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            ' Id is passed as text and converted to Decimal when the command runs, so a
            ' non-numeric Id fails there and is reported by the Catch.
            SqlCom.Parameters("@Id").Value = Trim(Id)
            SqlCom.Parameters("@Name").Value = Trim(txtname.Text)
            ' MDate takes today's date as a short-date string, and SDate is then derived from that
            ' same value, so both describe the moment of the edit.
            SqlCom.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            SqlCom.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(SqlCom.Parameters("@MDate").Value)
            SqlCom.Parameters("@UserName").Value = GetSetUserName
            MyConnection.Open()
            SqlCom.ExecuteNonQuery()
            MyConnection.Close()
            EditData = True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            EditData = False
        Finally
            ' Closes the connection if an exception happened after Open, so a failed update does
            ' not leave it open.
            If MyConnection.State = ConnectionState.Open Then
                MyConnection.Close()
            End If
        End Try
    End Function
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "ويرايش اطلاعات استان مربوط به رديف " & Radif
        ' The connection string is read only here, so EditData called before Load runs with an
        ' empty ConnStr.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value()
        LoadData(GetSetInfo)
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Close()
    End Sub
    Private Sub FrmEditOstan_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Accepted Then Return
        ' The empty Catch ignores a missing item, so closing a form that was never given a row
        ' does not throw.
        Try
            GetSetItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Only blank or whitespace-only names are rejected, and focus is returned to txtname.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim MyBack As Boolean = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            MyBack = False
        Else

        End If
        Return MyBack
    End Function
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus forward to the next tab stop, wrapping around after the last control,
        ' instead of typing into txtname.
        If e.KeyChar = Chr(Keys.Enter) Then
            Me.SelectNextControl(sender, True, True, True, True)
        Else
        End If
    End Sub


End Class
