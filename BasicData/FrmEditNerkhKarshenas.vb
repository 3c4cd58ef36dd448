' Edits one record's numeric rate in a dialog: before showing it, the caller passes in the list
' item, list, row number, record object and user name through the properties. On load, the form
' reads the connection string, puts the row number in the title and fills the text box from the
' record's Name. Accept validates the value, asks for confirmation, runs the UpdateNerkhKarshenas
' stored procedure, then writes the value back into the item's Tag object and second column.
' Cancel restores the item's default colors.
Imports System.Data.SqlClient
Imports RequireClass.DesignClass
Imports DialogDescription.Show
Imports RequireClass.SaveItem
Imports RequireClass.ClassDateTime
Imports WinAppXml.ProjectSecurity

Public Class FrmEditNerkhKarshenas
    Dim ConnStr As String = ""
    Dim MyRs As PublicNerkhKarshenasSaveItem
    Dim Radif As String = ""
    Dim Lst As System.Windows.Forms.ListView
    Dim MyItem As ListViewItem
    Dim UserName As String = ""

    ''' <summary>
    ''' Setting this also repaints the item with the update highlight colors, so assign it before
    ''' the form is shown. BtnCancel_Click undoes those colors.
    ''' </summary>
    Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            value.BackColor = BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property

    Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property

    Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = value
        End Set
    End Property
    Property GetSetProperties() As PublicNerkhKarshenasSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As PublicNerkhKarshenasSaveItem)
            MyRs = value
        End Set
    End Property
    Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim$(value)
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        

        ' Validation runs first, so a bad value never reaches the confirmation or the database.
        ' The list item changes only after EditData reports success.
        If DataValidation() Then
            If QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                If EditData() Then
                    InfoMsgBox("ثبت ويرايش اطلاعات نرخ كميسيون كارشناس با موفقيت صورت گرفت.")
                    UpdateDirectItem(GetSetItem, txtname.Text)
                    Me.Close()
                End If
            End If
        End If
    End Sub
    Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            ' The Tag must hold a PublicNerkhKarshenasSaveItem. Changing that same object's Name
            ' lets later reads of the Tag see the new value, and SubItems(1) needs at least two
            ' columns.
            Dim PublicInfo As PublicNerkhKarshenasSaveItem = CType(Item.Tag, PublicNerkhKarshenasSaveItem)
            PublicInfo.Name = Name
            Item.SubItems(1).Text = PublicInfo.Name
            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function
    Sub Cleardata()
        txtname.Text = 0
    End Sub
    ''' <summary>
    ''' Example: "" or "   " fails the first check, "abc" fails the second, and " 12.5 " passes.
    ''' Focus returns to the text box on failure.
    ''' </summary>
    Function DataValidation() As Boolean
        Dim ReturnValue As Boolean = True
        '----------------------------------------------------------------
        If Trim$(txtname.Text) = "" Then
            ErrorMsgBox("", False, "لطفا نرخ كميسيون را به طور كامل وارد كنيد.")
            txtname.Focus()
            ReturnValue = False
            '----------------------------------------------------------------
        ElseIf IsNumeric(Trim$(txtname.Text)) = False Then
            ErrorMsgBox("", False, "لطفا نرخ كميسيون را به طور صحيح وارد كنيد.")
            txtname.Focus()
            ReturnValue = False
            '----------------------------------------------------------------
        Else
        End If
        Return ReturnValue
    End Function


    Function EditData() As Boolean
        Dim MainRs As New SqlCommand
        Dim MainConn As New SqlConnection
        Try
            MainConn.ConnectionString = ConnStr
            MainRs.CommandType = CommandType.StoredProcedure
            MainRs.Connection = MainConn
            MainRs.CommandText = "UpdateNerkhKarshenas"
            MainRs.Parameters.Add("@Id", SqlDbType.Decimal)
            ' @Name is declared Decimal and filled by parsing the text box, so "12.5" is sent as
            ' 12.5.
            MainRs.Parameters.Add("@Name", SqlDbType.Decimal)
            MainRs.Parameters.Add("@MDate", SqlDbType.DateTime)
            MainRs.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            MainRs.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            MainRs.Parameters("@Id").Value = GetSetProperties.Id
            MainRs.Parameters("@Name").Value = Convert.ToDecimal(txtname.Text)
            ' Only the date part is sent. @SDate is computed from this same value by ClassDateTime
            ' and must fit ten characters.
            MainRs.Parameters("@MDate").Value = Date.Now.ToShortDateString
            MainRs.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(MainRs.Parameters("@MDate").Value)
            MainRs.Parameters("@UserName").Value = GetSetUserName

            MainConn.Open()
            MainRs.ExecuteNonQuery()
            MainConn.Close()
            Return True
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد؟")
            Return False
        Finally
            ' This closes the connection when the exception came after Open, such as a failure
            ' inside ExecuteNonQuery.
            If MainConn.State = ConnectionState.Open Then MainConn.Close()
        End Try
    End Function
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ConnStr stays empty until Load runs, so EditData works only after the form has loaded.
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value

        Me.Text = "ويرايش اطلاعات نرخ كميسيون كارشناس مربوط به رديف شماره " & Radif

        LoadData()
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' The Try guards against no item having been assigned.
        Try
            GetSetItem.ForeColor = DefaultForeColorForListViewItem
            GetSetItem.BackColor = DefaultBackColorForListViewItem
        Catch ex As Exception

        End Try
        Me.Close()
    End Sub
    Function LoadData() As Boolean
        Try
            ' Without a record, the text box keeps its designer value.
            If Not GetSetProperties Is Nothing Then
                txtname.Text = GetSetProperties.Name
            End If
        Catch ex As Exception

        End Try
    End Function
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next tab stop, wrapping to the first.
        If e.KeyChar = Chr(Keys.Return) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
End Class
