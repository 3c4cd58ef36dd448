Imports RequireClass
Imports RequireClass.SaveItem

''' <summary>
''' Edits a facility detail (FrmFacilityDetails' edit item): its name and the facility it belongs to,
''' saved through UpdateFacilityDetails; the row of the caller's list (GetSetItem) shows the new values.
''' </summary>
Public Class FrmEditFacilityDetails
    ''' <summary>
    ''' Read from the application configuration in Load. EditData uses it, so the form must be
    ''' loaded before EditData runs.
    ''' </summary>
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private Radif As String = ""
    ''' <summary>
    ''' The detail being edited. Load copies it into the fields, and BtnAccept takes its Id as the
    ''' key of the update, so it must be set before the form is shown.
    ''' </summary>
    Private Properties As PublicFacilityDetailsSaveItem
    ''' <summary>
    ''' The caller's row. UpdateDirectItem rewrites it after a successful save, and FormClosed
    ''' resets its colours.
    ''' </summary>
    Private MyItem As ListViewItem
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = Trim(value)
        End Set
    End Property
    Public Property GetSetProperties() As PublicFacilityDetailsSaveItem
        Get
            Return Properties
        End Get
        Set(ByVal value As PublicFacilityDetailsSaveItem)
            Properties = value
        End Set
    End Property
    ''' <summary>The row being edited: it is highlighted until the form closes.</summary>
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' The value must not be Nothing, because its colours are set before it is stored.
            value.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property

    Private Sub FrmEditFacilityDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This is filled before the fields, so EditData has a connection string whenever Load has
        ' run.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        ' Without GetSetProperties the fields and title stay as designed, and DataValidation then
        ' stops on the empty name.
        If GetSetProperties IsNot Nothing Then
            Me.Text = Me.Text & " - رديف " & GetSetRadif
            txtname.Text = GetSetProperties.Name
            txtFacility.Text = GetSetProperties.Facility.Name
            ' DataValidation checks the facility object in Tag, not the text, and EditData sends
            ' that object's Id. So txtFacility.Tag must hold a PublicFacilitySaveItem.
            txtFacility.Tag = GetSetProperties.Facility
        End If
    End Sub

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' EditData shows its own error message and returns False. The form then stays open
                ' with the entered values.
                If EditData(GetSetProperties.Id) Then
                    DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
                    ' This runs only after the database update succeeded, so the row never shows
                    ' values that were not saved.
                    UpdateDirectItem(GetSetItem)
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub FrmEditFacilityDetails_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' This runs on every close, saved or cancelled, so the row loses its edit highlight
            ' either way. When no row was assigned, the failing access is swallowed.
            GetSetItem.BackColor = DesignClass.DefaultBackColorForListViewItem
            GetSetItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
        Catch ex As Exception
        End Try
    End Sub

    Public Function DataValidation() As Boolean
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام جزئيات را وارد نماييد.")
            txtname.Focus()
            Return False
        ElseIf txtFacility.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام امكانات را وارد نماييد.")
            BtnFacility.Focus()
            Return False
        End If
        Return True
    End Function

    Public Function EditData(ByVal Id As Object) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Conn As New SqlClient.SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            Cmd.Connection = Conn
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "UpdateFacilityDetails"
            ' Id arrives as Object and goes into a Decimal parameter. Its value comes from
            ' GetSetProperties.Id in BtnAccept_Click.
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = Id
            Cmd.Parameters.Add("@IdFacility", SqlDbType.Decimal).Value = CType(txtFacility.Tag, PublicFacilitySaveItem).Id
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100).Value = Trim(txtname.Text)
            ' ToShortDateString drops the time of day. The text is converted to the DateTime
            ' parameter when the command runs.
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime).Value = Date.Now.ToShortDateString
            ' This is computed from the value already placed in @MDate, so @MDate must be added
            ' first. The resulting text must fit the VarChar(10) parameter.
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10).Value = New ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50).Value = GetSetUserName
            Conn.Open()
            Cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            ' This closes the connection on both the success path and the exception path. A
            ' connection that never opened is left alone.
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function

    ''' <summary>Writes the new values into the row's Tag and its facility and name columns.</summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem) As Boolean
        Try
            ' This throws, and so returns False, when Tag is not a PublicFacilityDetailsSaveItem
            ' or the row has fewer than three cells.
            Dim Sv As PublicFacilityDetailsSaveItem = CType(Item.Tag, PublicFacilityDetailsSaveItem)
            Sv.Name = Trim(txtname.Text)
            Sv.Facility = txtFacility.Tag
            ' Column 1 shows the facility name and column 2 the detail name. Column 0 keeps the
            ' caller's row number.
            Item.SubItems(1).Text = Sv.Facility.Name
            Item.SubItems(2).Text = Sv.Name
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub BtnFacility_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFacility.Click
        Dim FrmS As New FrmFacility
        FrmS.ISDoubleClickOrEnter = True
        FrmS.GetSetUserName = GetSetUserName
        FrmS.GetSetOnlyList = True
        ' The picker's list is restricted with this fixed filter text, passed as is.
        FrmS.GetSetStrSerach = " TypeFacility=2"
        ' The current facility, if any, is handed to the picker, so a cancelled pick can still
        ' leave it in place.
        FrmS.GetSetSV = CType(txtFacility.Tag, PublicFacilitySaveItem)
        FrmS.ShowDialog()
        If FrmS.Tag IsNot Nothing Then
            ' The picker leaves its selected rows in Tag, and only the first row is taken. Nothing
            ' or an empty collection keeps the current facility unchanged.
            Dim Lst As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
            If Lst.Count > 0 Then
                txtFacility.Text = CType(Lst(0).Tag, PublicFacilitySaveItem).Name
                txtFacility.Tag = Lst(0).Tag
            End If
        End If
    End Sub

    Private Sub txtname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Chr(13) is Enter. Focus moves on in tab order and wraps past the last control.
        If e.KeyChar = Chr(13) Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
End Class
