' A Windows Forms dialog edits a cashier's first and last name. Before showing it, the caller sets
' the record, the row label, the user name and the list view item through the public properties.
' On Load, the form reads the connection string and fills the text boxes from the record. Accept
' validates, asks for confirmation and runs the UpdateCashier stored procedure, then rewrites the
' item's Tag record and its name column so the list shows the change without a reload. Cancel
' resets the item's colors.
Imports WinAppXml.ProjectSecurity
Imports System.Data.SqlClient
Imports DialogDescription
Imports RequireClass

Public Class FrmEditCashier

    ''' <summary>
    ''' This stays empty until FrmNew_Load fills it, so EditData only reaches the database after the
    ''' form has loaded.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim InfoOfficer As SaveItem.PublicCashierSaveItem = Nothing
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
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' Assigning an item recolors it to mark it as the row under edit, and BtnCance_Click
            ' restores the default colors.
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
            Radif = Trim(value)
        End Set
    End Property
    Public Property GetSetInfo() As SaveItem.PublicCashierSaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal value As SaveItem.PublicCashierSaveItem)
            InfoOfficer = value
        End Set
    End Property
    ''' <summary>
    ''' A Nothing record makes the field reads throw. The Catch shows the error and returns a result
    ''' with Result False, which leaves the text boxes unchanged.
    ''' </summary>
    Public Function LoadData(ByVal LdI As SaveItem.PublicCashierSaveItem) As ResultBack.PublicResultBack
        Dim MyResult As New ResultBack.PublicResultBack
        Try

            txtname.Text = LdI.Name
            txtFamily.Text = LdI.Family
            MyResult.Result = True
        Catch ex As Exception
            MyResult.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            LoadData = MyResult
        End Try
    End Function
    ''' <summary>
    ''' Every failure, from opening the connection to executing the procedure, shows a message and
    ''' returns False. Finally closes a connection that an exception left open.
    ''' </summary>
    Public Function EditData(ByVal Id As String) As Boolean
        Dim SqlCom As New SqlClient.SqlCommand
        Dim Sqlcon As New SqlClient.SqlConnection
        Try
            Sqlcon.ConnectionString = ConnStr
            SqlCom.CommandType = CommandType.StoredProcedure
            SqlCom.Connection = Sqlcon
            SqlCom.CommandText = "UpdateCashier"

            SqlCom.Parameters.Add("@Id", SqlDbType.Decimal)
            SqlCom.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            SqlCom.Parameters.Add("@Family", SqlDbType.VarChar, 50)
            SqlCom.Parameters.Add("@MDate", SqlDbType.DateTime)
            SqlCom.Parameters.Add("@SDate", SqlDbType.VarChar, 10)

            SqlCom.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            SqlCom.Parameters("@Id").Value = Trim(Id)
            SqlCom.Parameters("@Name").Value = Trim(txtname.Text)
            SqlCom.Parameters("@Family").Value = Trim(txtFamily.Text)
            SqlCom.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' SDate is derived from the same short-date text that was just stored in @MDate, so
            ' both values describe the same day.
            SqlCom.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(SqlCom.Parameters("@MDate").Value)

            ' The setter has already trimmed this value.
            SqlCom.Parameters("@UserName").Value = GetSetUserName
            Sqlcon.Open()
            SqlCom.ExecuteNonQuery()
            Sqlcon.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            If Sqlcon.State = ConnectionState.Open Then
                Sqlcon.Close()
            End If
        End Try
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ويرايش اطلاعات صندوقدار مربوط به رديف " & Radif
        ConnStr = New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        LoadData(GetSetInfo)
    End Sub
    Private Sub BtnCance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Try

            ' If no item was assigned, the empty Catch swallows the resulting error, so Cancel
            ' still closes the form.
            GetSetItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = DesignClass.DefaultBackColorForListViewItem
        Catch
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' The name is checked before the family name, so only the first empty field is reported and
    ''' focused. Text made only of spaces counts as empty because of Trim.
    ''' </summary>
    Public Function DataValidation() As Boolean
        DataValidation = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            Me.txtname.Focus()
            DataValidation = False
        ElseIf Trim(txtFamily.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام خانوادگي را به طور كامل وارد كنيد.")
            Me.txtFamily.Focus()
            DataValidation = False
        End If
    End Function
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = DialogResult.OK Then
                ' If EditData returns False, the form stays open with the user's input, so the
                ' user can retry.
                If EditData(GetSetInfo.Id) = True Then
                    DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
                    UpdateDirectItem(GetSetItem, txtname.Text)
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Public Function UpdateDirectItem(ByVal Item As System.Windows.Forms.ListViewItem, ByVal Name As String) As Boolean
        Try

            ' The item's Tag must hold a PublicCashierSaveItem. Otherwise the cast throws and the
            ' Catch handles it.
            Dim Item0 As SaveItem.PublicCashierSaveItem = Item.Tag

            Item0.Name = txtname.Text
            Item0.Family = txtFamily.Text
            ' The full name is the untrimmed name, then one space, then the family name; for
            ' example, "X" and "Y" become "X Y". The database received trimmed values, so stray
            ' spaces can differ between the two.
            Item0.FN_LN = Item0.Name & " " & Item0.Family

            ' This assumes the full name sits in the item's second column, so the item needs at
            ' least two subitems.
            Item.SubItems(1).Text = Item0.FN_LN


            UpdateDirectItem = True
        Catch ex As Exception
            UpdateDirectItem = True
        End Try
    End Function

    ''' <summary>
    ''' Pressing Enter in either text box moves focus to the next tab stop, wrapping past the last
    ''' control, instead of typing a newline.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFamily.KeyPress, txtname.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(DirectCast(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
End Class
