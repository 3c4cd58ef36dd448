' Edits one existing Shahr record in a dialog. Before showing the form, the caller sets
' GetSetProperties, GetSetItem, GetSetRadif and GetSetUserName. On load the form reads the
' connection string from configuration and copies the record's Name and Ostan into the text boxes,
' keeping the Ostan object in txtOstan.Tag, which the FrmOstan picker replaces. On accept,
' DataValidation checks both fields, EditData runs the UpdateShahr stored procedure, and
' UpdateDirectItem writes the same values into the tagged list item so the list shows the edit
' without reloading.
Imports RequireClass
Public Class FrmEditShahr
    Private lblname As String = "نام"
    Private MyName As String
    Private MyRs As SaveItem.PublicShahrSaveItem
    Private Radif As String = ""
    Private Sp As String
    ''' <summary>
    ''' Stays empty until FrmNew_Load fills it, so EditData only has a usable connection after the
    ''' form has loaded.
    ''' </summary>
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private MenuName As String = "MenuItem1"
    Private MyItem As ListViewItem

    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
    End Property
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
        Set(ByVal Value As ListViewItem)
            ' Highlights the item while it is being edited. Passing Nothing throws here because
            ' Value is used before it is stored.
            Value.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            Value.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = Value
        End Set
    End Property
#Region "Property"
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal Value As String)
            Radif = Value
        End Set
    End Property
    Public Property GetSetProperties() As SaveItem.PublicShahrSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal Value As SaveItem.PublicShahrSaveItem)
            MyRs = Value
        End Set
    End Property
    Public Property GetSetName() As String
        Get
            Return MyName
        End Get
        Set(ByVal Value As String)
            ' Also writes to txtname, but LoadData later overwrites txtname from GetSetProperties
            ' when that is set.
            MyName = Trim(Value)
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
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' DataValidation has already ensured txtOstan.Tag is not Nothing. The database
                ' update runs before the list item is changed.
                EditData(txtOstan.Tag)
                UpdateDirectItem(GetSetItem, txtname.Text)
                txtname.Focus()
            End If
            ' Once validation passes, the form closes whether or not the user confirmed the edit.
            Me.Close()
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' The Try covers the case where no item was assigned. Any error while restoring the
        ' default colors is ignored.
        Try
            GetSetItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = DesignClass.DefaultBackColorForListViewItem
        Catch
        End Try
        Me.Close()
    End Sub
#Region "Method"
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            ' Changes the same record object held in the item's Tag, so any other holder of that
            ' object sees the new Name and Ostan. SubItems(1) shows the Ostan name and SubItems(2)
            ' shows the Name. A missing Tag or fewer than three subitems ends in the Catch.
            Dim RS As SaveItem.PublicShahrSaveItem = Item.Tag
            RS.Name = Name
            RS.Ostan.Name = txtOstan.Text
            RS.Ostan.Id = txtOstan.Tag.Id
            Item.SubItems(1).Text = RS.Ostan.Name
            Item.SubItems(2).Text = RS.Name
            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Only the first missing field gets a message and focus: the name is checked first, then the
    ''' Ostan.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Result As Boolean = True
        ' Trim makes a name of only spaces count as empty.
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شهر را وارد نماييد.")
            Result = False
            txtname.Focus()
        ElseIf txtOstan.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام استان را وارد نماييد.")
            Result = False
            BtnOstan.Focus()
        Else
        End If
        Return Result
    End Function
    Public Function EditData(ByVal sv As SaveItem.PublicOstanSaveItem) As Boolean
        Dim Command As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Command.CommandType = CommandType.StoredProcedure
            Command.Connection = Cn
            Command.CommandText = "UpdateShahr"
            Command.Parameters.Add("@Id", SqlDbType.Decimal)
            Command.Parameters.Add("@IdOstan", SqlDbType.Decimal)
            Command.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            Command.Parameters.Add("@MDate", SqlDbType.DateTime)
            Command.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Command.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            ' The row key comes from the loaded record. @IdOstan comes from the Ostan object the
            ' caller passes, normally txtOstan.Tag.
            Command.Parameters("@Id").Value = GetSetProperties.Id
            Command.Parameters("@IdOstan").Value = sv.Id
            Command.Parameters("@Name").Value = Trim(txtname.Text)
            ' @MDate is the current date as a short date string. @SDate is derived from that same
            ' value by GetshamsiHistory and must fit in ten characters.
            Command.Parameters("@MDate").Value = DateTime.Now.ToShortDateString
            Command.Parameters("@SDate").Value = (New ClassDateTime).GetshamsiHistory(Command.Parameters("@MDate").Value)
            Command.Parameters("@UserName").Value = GetSetUserName

            ' The connection is open only for this call. The Finally block closes it if an
            ' exception occurs after it was opened.
            Cn.Open()
            Command.ExecuteNonQuery()
            Cn.Close()
            Return True
        Catch ex As Exception
            ' Shows the exception text and returns False, so the database row keeps its old
            ' values.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد؟")
            Return False
        Finally
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        Me.Text = "ويرايش اطلاعات مربوط به رديف شماره " & Me.Radif
        LoadData()
    End Sub
    Public Function LoadData() As Boolean
        Try
            ' With no record set, the fields stay blank and txtOstan.Tag stays Nothing, so
            ' validation will ask for an Ostan.
            If Not Me.GetSetProperties Is Nothing Then
                txtname.Text = Me.GetSetProperties.Name
                txtOstan.Text = Me.GetSetProperties.Ostan.Name
                txtOstan.Tag = Me.GetSetProperties.Ostan
            End If
        Catch ex As Exception
        End Try
    End Function
#End Region

    Private Sub BtnOstan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOstan.Click
        ClickBtnOstan()
    End Sub
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Character 13 is Enter, which moves focus to the next control instead of being typed.
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Private Sub ClickBtnOstan()
        Dim Frm As New FrmOstan
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = Me.GetSetUserName
        ' Passes the current Ostan so the picker can start from it.
        Frm.GetSetSV = txtOstan.Tag
        Frm.ShowDialog()
        ' The picker returns its selection through its Tag as a SelectedListViewItemCollection.
        ' Only the first item is used, and a cancelled or empty selection leaves txtOstan
        ' unchanged.
        If Not Frm.Tag Is Nothing Then
            Dim List As ListView.SelectedListViewItemCollection = Frm.Tag
            If List.Count > 0 Then
                Dim Sv As SaveItem.PublicOstanSaveItem = List.Item(0).Tag
                txtOstan.Text = Sv.Name
                txtOstan.Tag = Sv
            Else

            End If
        Else

        End If
    End Sub
    Private Sub txtShahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOstan.KeyPress
        ' Any key typed in txtOstan opens the picker instead of entering text. Once an Ostan is
        ' set, focus moves to the accept button.
        ClickBtnOstan()
        If Not txtOstan.Tag Is Nothing Then
            Me.BtnAccept.Focus()
        End If
    End Sub
End Class
