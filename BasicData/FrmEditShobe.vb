' Shows a modal edit form for one record that has a name and a linked bank, and saves the changes
' through the `UpdateShobe` stored procedure. The caller sets `GetSetProperties`, `GetSetItem`,
' `GetSetRadif` and `GetSetUserName` before showing the form. On load, `LoadData` copies the
' record into the text boxes. The bank is picked through `FrmBank` and held as an object in
' `txtOstan.Tag`. On accept, the form checks the input, asks for confirmation, runs the update and
' then writes the new values back into the caller's list row.
Imports System.Data.SqlClient
Imports DialogDescription
Imports WinCreatorComponent
Imports WinAppXml.ProjectSecurity
Imports RequireClass
Imports RequireClass.SaveItem
Imports WinSearchCreator

Public Class FrmEditShobe
    Dim lblname As String = "نام"
    Private MyName As String
    Dim MyRs As PublicShobeSaveItem
    ''' <summary>
    ''' Used only in the window title built on load.
    ''' </summary>
    Dim Radif As String = ""
    Dim Sp As String
    ''' <summary>
    ''' Filled only in the Load handler, so `EditData` needs the form to have loaded first.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem1"
    Dim MyItem As ListViewItem
    ''' <summary>
    ''' Becomes True only after both the database update and the row update have run, so
    ''' `FormClosed` keeps the edit colours only then.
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
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' Setting the row marks it as being edited; closing unsaved restores the default colours, so
            ' this setter must be given the calling list's row before the form is shown.
            value.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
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

    Public Property GetSetProperties() As PublicShobeSaveItem
        Get
            Return (MyRs)
        End Get
        Set(ByVal value As PublicShobeSaveItem)
            MyRs = value
        End Set
    End Property


    Public Property GetSetName() As String
        Get
            Return MyName
        End Get
        Set(ByVal value As String)
            MyName = Trim(value)
            ' Writes straight into the text box, but `LoadData` later replaces this text with
            ' `GetSetProperties.Name` whenever that record is set.
            txtname.Text = MyName
        End Set
    End Property
    Public Property GetSetLableName() As String
        Get
            Return lblname
        End Get
        Set(ByVal value As String)
            lblname = Trim(value)
            Label1.Text = lblname
        End Set
    End Property

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' Order is validate, confirm, save to the database, then refresh the list row; the row is
        ' touched only if the save returned True.
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' `DataValidation` has already rejected a Nothing tag, so this cast gets the bank
                ' last picked or the one loaded from the record.
                If EditData(DirectCast(txtOstan.Tag, PublicBankSaveItem)) Then
                    UpdateDirectItem(GetSetItem, Trim(txtname.Text))
                    Accepted = True
                End If
                txtname.Focus()
            End If
            ' The form closes once validation passes, whatever the confirmation answer or save
            ' result; only `Accepted` tells `FormClosed` whether it succeeded.
            Me.Close()

        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Changes the object held in the row's `Tag` in place, so the caller's data object also shows
    ''' the edit. Subitem 1 gets the bank name and subitem 2 the record name. A missing tag or too
    ''' few subitems throws, which returns False.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            Dim Rs As PublicShobeSaveItem = DirectCast(Item.Tag, PublicShobeSaveItem)
            Rs.Name = Name
            Rs.Bank.Name = txtOstan.Text
            ' `txtOstan.Tag` is typed Object, so `.Id` is resolved late at run time.
            Rs.Bank.Id = txtOstan.Tag.Id
            Item.SubItems(1).Text = Rs.Bank.Name
            Item.SubItems(2).Text = Rs.Name
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the name before the bank, so only the first failing field shows its message and gets
    ''' focus.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim IsValid As Boolean = True

        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شعبه را وارد نماييد.")
            IsValid = False
            txtname.Focus()
        ElseIf txtOstan.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام بانك را وارد نماييد.")
            IsValid = False
            Me.BtnOstan.Focus()
        Else

        End If
        Return IsValid
    End Function

    Public Function EditData(ByVal sv As PublicBankSaveItem) As Boolean

        Dim Cmd As New SqlClient.SqlCommand
        Dim cn As New SqlClient.SqlConnection

        Try
            cn.ConnectionString = ConnStr

            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = cn
            Cmd.CommandText = "UpdateShobe"
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdBank", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)


            Cmd.Parameters("@Id").Value = GetSetProperties.Id
            Cmd.Parameters("@IdBank").Value = sv.Id
            Cmd.Parameters("@Name").Value = Trim(txtname.Text)
            Cmd.Parameters("@MDate").Value = Date.Now.ToShortDateString
            ' `@SDate` is derived from the `@MDate` value just set, by
            ' `ClassDateTime.GetshamsiHistory`, so these two lines must stay in this order.
            Cmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = Me.GetSetUserName

            cn.Open()
            Cmd.ExecuteNonQuery() : cn.Close()

            Return True

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد؟")
            Return False

        Finally
            ' Closes the connection if an exception struck after `Open` and before the inline
            ' `Close`.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Function
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the connection string from `ConfigConnection` before `LoadData` runs.
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        Me.Text = "ويرايش اطلاعات مربوط به رديف شماره " & Radif

        LoadData()

    End Sub

    Public Function LoadData() As Boolean

        Try

            ' When no record was supplied, both text boxes and the bank tag stay empty; any
            ' exception while copying is swallowed.
            If GetSetProperties Is Nothing = False Then
                Me.txtname.Text = GetSetProperties.Name
                Me.txtOstan.Text = GetSetProperties.Bank.Name
                Me.txtOstan.Tag = GetSetProperties.Bank
            End If


        Catch ex As Exception
        End Try
    End Function

    Private Sub BtnOstan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOstan.Click
        ClickBtnBank()


    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next control in tab order, wrapping around at the end.
        If e.KeyChar = Chr(13) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub


    ''' <summary>
    ''' Opens `FrmBank` with the current bank as its starting value. `FrmBank` returns its selection
    ''' in its `Tag` as a `SelectedListViewItemCollection`, and the first item's `Tag` becomes the
    ''' new bank. With no selection, the text box keeps its old bank. The form is disposed
    ''' explicitly because `ShowDialog` does not dispose it on close.
    ''' </summary>
    Private Sub ClickBtnBank()

        Dim frm As New FrmBank
        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = Me.GetSetUserName
        frm.GetSetSV = txtOstan.Tag
        frm.ShowDialog()

        If frm.Tag Is Nothing = False Then
            Dim mycol As ListView.SelectedListViewItemCollection = DirectCast(frm.Tag, ListView.SelectedListViewItemCollection)

            If mycol.Count > 0 Then
                Dim sv As PublicBankSaveItem = DirectCast(mycol(0).Tag, PublicBankSaveItem)
                txtOstan.Text = sv.Name
                txtOstan.Tag = sv


            Else

            End If
        Else

        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Every key press in the bank box opens the picker instead of typing; once a bank is set,
    ''' focus moves to the accept button.
    ''' </summary>
    Private Sub txtShahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOstan.KeyPress
        ClickBtnBank()
        If txtOstan.Tag Is Nothing = False Then
            BtnAccept.Focus()
        End If
    End Sub

    Private Sub FrmEditShobe_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Accepted Then Return
        ' Restores the row's default colours after a cancelled or failed edit; the empty `Catch`
        ' covers a row that was never set.
        Try
            GetSetItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = DesignClass.DefaultBackColorForListViewItem
        Catch : End Try
    End Sub
End Class
