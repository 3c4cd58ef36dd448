''' <summary>
''' A dialog that edits one existing record and writes it back through the UpdateMantaghe stored
''' procedure. The caller sets GetSetProperties, GetSetItem and GetSetRadif before showing the form,
''' because Load builds the caption from Radif and fills the text boxes from the record.
''' txtShahr.Tag carries the PublicShahrSaveItem that is currently chosen. LoadData sets it from the
''' record, the FrmShahr picker replaces it, and both validation and saving read it from there. On a
''' successful save the database row and the ListViewItem passed in are both updated. Otherwise
''' closing the form restores the item's default colours.
''' </summary>
Public Class FrmEditMantaghe
    Dim lblname As String = "نام"
    Private MyName As String
    ''' <summary>
    ''' Holds the record being edited. EditData reads its Id, and LoadData reads its Name and Shahr.
    ''' </summary>
    Private MyRs As RequireClass.SaveItem.PublicMantagheSaveItem
    Private Radif As String = ""
    Private Sp As String
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private MenuName As String = "MenuItem1"
    Private MyItem As ListViewItem
    ''' <summary>
    ''' Set only when both the database update and the list update have run. FormClosed then leaves
    ''' the edit colours on the row instead of resetting them.
    ''' </summary>
    Private Accepted As Boolean = False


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
            ' The row is highlighted while it is being edited, and closing unsaved restores the default
            ' colours. A Nothing value throws here.
            Value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            Value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate

            MyItem = Value
        End Set
    End Property
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal Value As String)
            Radif = Value
        End Set
    End Property
    Public Property GetSetProperties() As RequireClass.SaveItem.PublicMantagheSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal Value As RequireClass.SaveItem.PublicMantagheSaveItem)
            MyRs = Value
        End Set
    End Property
    Public Property GetSetName() As String
        Get
            Return MyName
        End Get
        Set(ByVal Value As String)
            MyName = Trim(Value)
            ' Both this setter and GetSetLableName write straight to their control, so they work
            ' before or after Load.
            txtname.Text = MyName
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
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' The database update runs first, so the list row changes only when the stored
                ' procedure call did not throw. Accepted is set even if UpdateDirectItem returns
                ' False.
                If EditData(Me.txtShahr.Tag) Then
                    UpdateDirectItem(GetSetItem, Trim(Me.txtname.Text))
                    Accepted = True
                End If
                Me.txtname.Focus()
            End If
            ' The form closes whether the question was confirmed or declined. It stays open only
            ' when validation fails.
            Me.Close()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Mutates the PublicMantagheSaveItem stored in the row's Tag, copying the selected Shahr data
    ''' from txtShahr.Tag and the new name into it. It then refreshes columns 1 to 3 from that
    ''' object. Any exception, for example a Tag of another type or too few sub-items, is swallowed
    ''' and returns False.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try

            Dim PublicItem As RequireClass.SaveItem.PublicMantagheSaveItem = CType(Item.Tag, RequireClass.SaveItem.PublicMantagheSaveItem)

            PublicItem.Shahr.Name = Me.txtShahr.Text
            PublicItem.Shahr.Id = Me.txtShahr.Tag.Id
            PublicItem.Shahr.Ostan.Name = Me.txtShahr.Tag.Ostan.Name
            PublicItem.Shahr.Ostan.Id = Me.txtShahr.Tag.Ostan.Id
            PublicItem.Name = Name

            Item.SubItems(1).Text = PublicItem.Shahr.Ostan.Name
            Item.SubItems(2).Text = PublicItem.Shahr.Name
            Item.SubItems(3).Text = PublicItem.Name

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks the name first, then the Shahr selection, and reports only the first problem. Focus
    ''' moves to the control that needs fixing.
    ''' </summary>
    Public Function DataValidation() As Boolean
        DataValidation = True
        If Trim(Me.txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام منطقه را وارد نماييد.")
            DataValidation = False
            Me.txtname.Focus()
        ElseIf Me.txtShahr.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شهرستان را وارد نماييد.")
            DataValidation = False
            BtnShahr.Focus()
        Else
            ' Leaves with the True assigned at the top.
            Exit Function
        End If
    End Function
    Public Function EditData(ByVal sv As RequireClass.SaveItem.PublicShahrSaveItem) As Boolean
        Dim CmdTemp As New SqlClient.SqlCommand
        Dim ConnTemp As New SqlClient.SqlConnection
        Try
            ConnTemp.ConnectionString = ConnStr
            CmdTemp.CommandType = CommandType.StoredProcedure
            CmdTemp.Connection = ConnTemp
            CmdTemp.CommandText = "UpdateMantaghe"

            CmdTemp.Parameters.Add("@Id", SqlDbType.Decimal)
            CmdTemp.Parameters.Add("@IdShahr", SqlDbType.Decimal)
            CmdTemp.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            CmdTemp.Parameters.Add("@MDate", SqlDbType.DateTime)
            CmdTemp.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            CmdTemp.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            CmdTemp.Parameters("@Id").Value = GetSetProperties.Id
            CmdTemp.Parameters("@IdShahr").Value = sv.Id
            CmdTemp.Parameters("@Name").Value = Trim(Me.txtname.Text)
            CmdTemp.Parameters("@MDate").Value = Date.Now.ToShortDateString
            ' Converts the value just stored in @MDate with GetshamsiHistory, so the two date
            ' parameters always describe the same day.
            CmdTemp.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(CmdTemp.Parameters("@MDate").Value)
            CmdTemp.Parameters("@UserName").Value = GetSetUserName
            ConnTemp.Open()
            CmdTemp.ExecuteNonQuery()
            ConnTemp.Close()
            Return True
        Catch ex As Exception
            ' The error is shown and False is returned, so the caller leaves the list row and
            ' Accepted unchanged. Finally still closes a connection left open.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد؟")
            Return False
        Finally
            If ConnTemp.State = ConnectionState.Open Then
                ConnTemp.Close()
            End If
        End Try
    End Function
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        Me.Text = "ويرايش اطلاعات مربوط به رديف شماره " & Radif
        LoadData()
    End Sub
    Public Function LoadData() As Boolean

        Try
            ' With no record set, the text boxes stay empty and txtShahr.Tag stays Nothing.
            ' Validation then blocks saving until a Shahr is picked.
            If Not GetSetProperties Is Nothing Then
                With GetSetProperties
                    Me.txtname.Text = .Name
                    Me.txtShahr.Text = .Shahr.Name
                    Me.txtShahr.Tag = .Shahr
                End With
            End If
        Catch ex As Exception
        End Try
    End Function
    Private Sub BtnShahr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnShahr.Click
        ClickBtnShahr()
    End Sub
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter moves to the next control in tab order, wrapping at the end.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Private Sub ClickBtnShahr()
        Dim Frm As New FrmShahr
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        ' Passes the current selection to the picker. FrmShahr returns its choice through its own
        ' Tag as a SelectedListViewItemCollection. When that is Nothing or empty, the previous
        ' selection is kept.
        Frm.GetSetSV = Me.txtShahr.Tag
        Frm.ShowDialog()
        If Not Frm.Tag Is Nothing Then
            Dim Selected As ListView.SelectedListViewItemCollection = Frm.Tag
            If Selected.Count > 0 Then
                Dim sv As RequireClass.SaveItem.PublicShahrSaveItem = CType(Selected(0).Tag, RequireClass.SaveItem.PublicShahrSaveItem)
                Me.txtShahr.Text = sv.Name
                Me.txtShahr.Tag = sv
            Else
            End If
        Else
        End If
        ' Needed because a form shown with ShowDialog is not disposed when it closes.
        Frm.Dispose()
    End Sub
    Private Sub txtShahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtShahr.KeyPress
        ' Every key press in this box opens the picker rather than allowing free text. Focus jumps
        ' to Accept once a Shahr is held.
        ClickBtnShahr()
        If Not Me.txtShahr.Tag Is Nothing Then
            BtnAccept.Focus()
        End If
    End Sub
    Private Sub FrmEditMantaghe_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Accepted Then Return
        Try
            ' Any exception is ignored, including one from GetSetItem never having been set.
            GetSetItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
        Catch : End Try
    End Sub
End Class
