' Provides a modal dialog for editing one boulevard record: the caller supplies the record through
' GetSetProperties and its ListView row through GetSetItem, and Load fills the name and district
' fields from the record. The district is picked through a FrmMantaghe dialog, which stores the
' chosen district object in txtMantaghe.Tag. Accept validates, asks for confirmation, saves
' through the UpdateBolvar stored procedure, and then rewrites the caller's row. The Accepted flag
' links the save to FormClosed, which restores the row's normal colours whenever no save
' succeeded.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports RequireClass.DesignClass
Imports DialogDescription.Show

Public Class FrmEditBolvar
    ''' <summary>
    ''' Default caption text for Label1, replaced through GetSetLableName.
    ''' </summary>
    Dim lblname As String = "نام"
    Private MyName As String
    Private MyRs As RequireClass.SaveItem.PublicBolvarSaveItem
    Dim Radif As String = ""
    Dim Sp As String
    Dim ConnStr As String = ""
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem1"
    Private MyItem As ListViewItem
    ''' <summary>
    ''' Set only after both the database update and the row update succeed; FormClosed reads it to
    ''' decide whether to reset the row colours.
    ''' </summary>
    Private Accepted As Boolean = False

    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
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

    ''' <summary>
    ''' The setter dereferences the value, so it must not be Nothing, and it should be assigned
    ''' before the form closes so that FormClosed has a row to reset.
    ''' </summary>
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' Assigning a row recolours it to mark it as being edited; closing it unsaved restores the
            ' default colours.
            value.BackColor = BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property

    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = value
        End Set
    End Property

    Public Property GetSetProperties() As RequireClass.SaveItem.PublicBolvarSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal Value As RequireClass.SaveItem.PublicBolvarSaveItem)
            MyRs = Value
        End Set
    End Property
    Public Property GetSetName() As String
        Get
            Return MyName
        End Get
        Set(ByVal Value As String)
            MyName = Trim(Value)
            ' Load later overwrites txtname with GetSetProperties.Name whenever a record is
            ' supplied.
            Me.txtname.Text = MyName
        End Set
    End Property
    Public Property GetSetLableName() As String
        Get
            Return lblname
        End Get
        Set(ByVal Value As String)
            lblname = Trim(Value)
            Me.Label1.Text = lblname
        End Set
    End Property

    ''' <summary>
    ''' If validation fails, the form stays open with focus on the bad field. Otherwise it closes
    ''' whether the user confirms, declines or the save fails; only a full success leaves the row
    ''' highlighted.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If Me.DataValidation Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' The district saved is the one currently held in txtMantaghe.Tag, which may
                ' differ from the record's original district.
                If Me.EditData(CType(Me.txtMantaghe.Tag, RequireClass.SaveItem.PublicMantagheSaveItem)) Then
                    UpdateDirectItem(GetSetItem, Trim(Me.txtname.Text))
                    Accepted = True
                End If
                Me.txtname.Focus()
            End If
            Me.Close()
        End If
    End Sub

    Private Sub BtnCance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            ' The row's Tag must be a PublicBolvarSaveItem; its district is replaced by the
            ' district item in txtMantaghe.Tag and its names are shown in sub-items 1 to 4 (province, city,
            ' district, boulevard).
            Dim xTmp As RequireClass.SaveItem.PublicBolvarSaveItem = Item.Tag
            xTmp.Name = Name
            xTmp.Mantaghe = CType(Me.txtMantaghe.Tag, RequireClass.SaveItem.PublicMantagheSaveItem)
            Item.SubItems(1).Text = xTmp.Mantaghe.Shahr.Ostan.Name
            Item.SubItems(2).Text = xTmp.Mantaghe.Shahr.Name
            Item.SubItems(3).Text = xTmp.Mantaghe.Name
            Item.SubItems(4).Text = xTmp.Name
            Return True
        Catch ex As Exception
            ' Any failure, such as a Tag of another type or a row with fewer than five sub-items,
            ' gives False with no message.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks run in order and only the first failure is reported and focused. A name of only
    ''' spaces counts as empty.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Flag As Boolean = True

        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام بلوار را وارد نماييد.")
            Flag = False
            txtname.Focus()
        ElseIf txtMantaghe.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام منطقه را وارد نماييد.")
            Flag = False
            BtnMantaghe.Focus()
        End If
        Return Flag
    End Function

    Public Function EditData(ByVal sv As RequireClass.SaveItem.PublicMantagheSaveItem) As Boolean
        Dim cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Try
                Conn.ConnectionString = ConnStr
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Connection = Conn
                cmd.CommandText = "UpdateBolvar"
                cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                cmd.Parameters.Add("@IdMantaghe", SqlDbType.Decimal)
                cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
                cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
                cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
                cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

                ' The record Id always comes from GetSetProperties; only the district and name can
                ' change.
                cmd.Parameters("@Id").Value = Me.GetSetProperties.Id
                cmd.Parameters("@IdMantaghe").Value = sv.Id
                cmd.Parameters("@Name").Value = Trim(Me.txtname.Text)
                ' Only the current date goes into the DateTime parameter; the time of day is
                ' dropped.
                cmd.Parameters("@MDate").Value = Date.Now.ToShortDateString
                ' The 10-character @SDate is derived from the @MDate value just set, so the two
                ' always describe the same day.
                cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(cmd.Parameters("@MDate").Value)
                cmd.Parameters("@UserName").Value = GetSetUserName

                ' Any failure from Open or ExecuteNonQuery is shown to the user and gives False;
                ' the Finally block closes a connection left open by an exception.
                Conn.Open()
                cmd.ExecuteNonQuery()
                Conn.Close()
                Return True
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد؟")
                Return False
            End Try
        Finally
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try
    End Function

    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection string is read here, so EditData works only after the form has loaded.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        Me.Text = "ويرايش اطلاعات مربوط به رديف شماره " & Radif
        Call LoadData()
    End Sub

    Public Function LoadData() As Boolean
        Try
            ' With no record supplied, the fields stay empty and validation will demand both
            ' values.
            If Me.GetSetProperties Is Nothing Then Exit Function
            Me.txtname.Text = Me.GetSetProperties.Name
            Me.txtMantaghe.Text = Me.GetSetProperties.Mantaghe.Name
            ' Keeping the district object in Tag lets validation and saving work even if the user
            ' never opens the picker.
            Me.txtMantaghe.Tag = Me.GetSetProperties.Mantaghe
        Catch ex As Exception
        End Try
    End Function

    Private Sub BtnMantaghe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next tab stop, wrapping past the last control, instead of being
        ' typed into the name box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    Private Sub ClickBtnMantaghe()
        ' The picker opens modally with the current district preselected. It returns its selection
        ' as a SelectedListViewItemCollection in its own Tag, and the first selected row's Tag
        ' becomes the new district. Closing it with nothing selected leaves the district
        ' unchanged.
        Using frm As New FrmMantaghe
        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = Me.GetSetUserName
        frm.GetSetSV = CType(Me.txtMantaghe.Tag, RequireClass.SaveItem.PublicMantagheSaveItem)
        frm.ShowDialog()
        Dim SelectedItem As ListView.SelectedListViewItemCollection
        Dim sv As RequireClass.SaveItem.PublicMantagheSaveItem
        If Not frm.Tag Is Nothing Then
            SelectedItem = CType(frm.Tag, ListView.SelectedListViewItemCollection)
            If SelectedItem.Count > 0 Then
                sv = CType(SelectedItem(0).Tag, RequireClass.SaveItem.PublicMantagheSaveItem)
                Me.txtMantaghe.Text = sv.Name
                Me.txtMantaghe.Tag = sv
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        End Using
    End Sub

    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ' Any key pressed in the district box opens the picker instead of typing. Focus then moves
        ' to Accept whenever a district is held, including one chosen earlier.
        ClickBtnMantaghe()
        If Me.txtMantaghe.Tag IsNot Nothing Then
            Me.BtnAccept.Focus()
        End If
    End Sub


    Private Sub FrmEditBolvar_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Accepted Then Return
        Try
            ' Errors are ignored, so closing without an assigned row does not throw.
            GetSetItem.ForeColor = DefaultForeColorForListViewItem
            GetSetItem.BackColor = DefaultBackColorForListViewItem
        Catch : End Try
    End Sub
End Class
