''' <summary>
''' Edit form for one record's name. The caller sets the user name, row number, record info and list
''' row before showing it. On load, the form reads the connection string from configuration and puts
''' the record's name in the text box. Accept validates the name, asks for confirmation and runs the
''' UpdateJahat stored procedure. It then writes the new name into the row's Tag object and second
''' column, and sets Accepted so the close handler keeps the row's highlight colors. Closing any
''' other way restores the default row colors.
''' </summary>
Public Class FrmEditJahat
    Dim ConnStr As String = ""
    Private InfoOfficer As RequireClass.SaveItem.PublicJahatSaveItem = Nothing
    Dim Radif As String
    Dim UserName As String = ""
    Dim MyItem As ListViewItem
    ''' <summary>
    ''' Set only after a successful save; FormClosed reads it to decide whether to restore the row
    ''' colors.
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
    Public Property GetSetItem() As ListViewItem

        Get
            Return MyItem
        End Get

        Set(ByVal value As ListViewItem)
            ' The value must not be Nothing. It is recolored with the update highlight before
            ' being stored, and closing unsaved restores the default colors.
            value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set

    End Property
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            ' Trimmed because the value is shown in the window title on load.
            Radif = Trim(value)
        End Set
    End Property
    Public Property GetSetInfo() As RequireClass.SaveItem.PublicJahatSaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicJahatSaveItem)
            InfoOfficer = value
        End Set
    End Property

    Private Sub BtnAccept_Click(sender As System.Object, e As System.EventArgs) Handles BtnAccept.Click
        If Me.DataValidation = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = DialogResult.OK Then
                ' EditData shows its own error message, so a failed save just leaves the form open
                ' with the typed name for another try.
                If EditData(Me.GetSetInfo.Id) = True Then
                    DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
                    ' The list row is updated in place rather than reloaded from the database.
                    Me.UpdateDirectItem(Me.GetSetItem, Trim(Me.txtname.Text))
                    Accepted = True
                    Me.Close()
                End If
            End If
        End If
    End Sub
    Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            ' Item.Tag is expected to hold a PublicJahatSaveItem. Any other Tag content, an empty
            ' Tag, or a row with fewer than two columns raises an exception that ends in False.
            Dim MyI As RequireClass.SaveItem.PublicJahatSaveItem = Item.Tag
            MyI.Name = Name
            Item.SubItems(1).Text = MyI.Name

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Function LoadData(ByVal LdI As RequireClass.SaveItem.PublicJahatSaveItem) As RequireClass.ResultBack.PublicResultBack
        Dim RBack As New RequireClass.ResultBack.PublicResultBack
        Try
            Me.txtname.Text = LdI.Name
            RBack.Result = True
        Catch ex As Exception
            RBack.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' Assigning to LoadData inside Finally returns RBack both on success and after the
            ' error message.
            LoadData = RBack
        End Try
    End Function
    Public Function EditData(ByVal Id As String) As Boolean
        Dim cmdToExecute As New SqlClient.SqlCommand
        Dim MySqlConnection As New SqlClient.SqlConnection
        Try
            ' ConnStr is filled in the Load handler, so EditData only works once the form has
            ' loaded.
            MySqlConnection.ConnectionString = ConnStr
            cmdToExecute.CommandType = CommandType.StoredProcedure
            cmdToExecute.Connection = MySqlConnection
            cmdToExecute.CommandText = "UpdateJahat"
            cmdToExecute.Parameters.Add("@Id", SqlDbType.Decimal)
            cmdToExecute.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            cmdToExecute.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmdToExecute.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cmdToExecute.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            cmdToExecute.Parameters("@Id").Value = Trim(Id)
            cmdToExecute.Parameters("@Name").Value = Trim(txtname.Text)
            ' MDate gets today's date as short-date text, and SDate is derived from that same
            ' parameter value, so both columns describe the same day.
            cmdToExecute.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            cmdToExecute.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(cmdToExecute.Parameters("@MDate").Value)
            cmdToExecute.Parameters("@UserName").Value = GetSetUserName
            MySqlConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            MySqlConnection.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            ' When Open or ExecuteNonQuery throws, the Close inside Try is skipped, so Finally
            ' closes the connection if it is still open.
            If MySqlConnection.State = ConnectionState.Open Then
                MySqlConnection.Close()
            End If
        End Try
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            .Text = "ويرايش اطلاعات جهت جغرافيايي مربوط به رديف " & Radif
            Dim m As New WinAppXml.ProjectSecurity.ConfigConnection()
            Dim ConS As String
            ConS = m.GetSettings().AppSettings.ConnectionString.Value()
            ConnStr = ConS
            ' GetSetInfo must be set before the form is shown. If it is Nothing, LoadData reports
            ' the error and the text box stays empty.
            Me.LoadData(GetSetInfo)
        End With
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Function DataValidation() As Boolean
        Dim AccessToSave As Boolean = True
        ' Whitespace-only names count as empty because the text is trimmed, matching the trimmed
        ' value EditData sends.
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            AccessToSave = False
        Else

        End If
        Return (AccessToSave)
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Chr(13) is Enter. Pressing it moves focus to the next control in tab order, wrapping
        ' around at the end.
        If e.KeyChar = Microsoft.VisualBasic.Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub FrmEditJahat_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' After a save the row keeps the update highlight. Otherwise the empty Catch ignores a
        ' missing row, so closing does not raise an error.
        If Accepted Then Return
        Try
            GetSetItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
        Catch : End Try
    End Sub
End Class
