' Edits one PublicNamaSaveItem record: the caller sets the user name, Radif, the record and its
' ListViewItem before showing the form. On load the form reads the connection string and copies
' the record's name into the text box. Accept validates the name, asks for confirmation, and saves
' through the UpdateNama stored procedure. On success it writes the new name back to the record
' and its list row, then closes. Cancel restores the row's default colours.
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Imports RequireClass
Imports System.Data.SqlClient
Imports WinAppXml.ProjectSecurity
Imports DialogDescription

Public Class FrmEditNama

    ''' <summary>
    ''' Filled only in the Load handler, so EditData depends on the form having loaded first.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' Must be set before the form is shown: Load passes it to LoadData and Accept reads its Id.
    ''' </summary>
    Private InfoOfficer As PublicNamaSaveItem = Nothing
    Private Radif As String
    Private UserName As String = ""
    Private MyItem As ListViewItem

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' The setter recolours the row with the update highlight at assignment time, so the value must
    ''' not be Nothing; Cancel resets those colours.
    ''' </summary>
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)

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

    Public Property GetSetInfo() As PublicNamaSaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal value As PublicNamaSaveItem)
            InfoOfficer = value
        End Set
    End Property

    ''' <summary>
    ''' Each step exits early on failure, so the form stays open unless validation, confirmation and
    ''' the database update all succeed.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click

        'Begin Data Validation
        If DataValidation() = False Then Exit Sub

        'Message before edit
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> Windows.Forms.DialogResult.OK Then Exit Sub

        'Begin Edit
        If EditData(GetSetInfo.Id) = True Then

            'Our Message
            DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")

            'Update Item
            UpdateDirectItem(GetSetItem, txtname.Text)

            'Then close form
            Me.Close()

        End If

    End Sub

#Region "Direct Item"

    ''' <summary>
    ''' Reads the row's Tag as the saved record, sets its Name, then shows the name in the row's
    ''' second column (SubItems index 1).
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            Dim Info As PublicNamaSaveItem = DirectCast(Item.Tag, PublicNamaSaveItem)
            Info.Name = Name

            'Edit The Item 
            Item.SubItems(1).Text = Info.Name
            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function

#End Region

#Region "Load Section"

    ''' <summary>
    ''' The Finally block assigns the return value, so the caller gets Result True or, after the
    ''' error dialog, Result False.
    ''' </summary>
    Public Function LoadData(ByVal LdI As PublicNamaSaveItem) As PublicResultBack
        Dim Back As New PublicResultBack
        Try
            txtname.Text = LdI.Name
            Back.Result = True
        Catch ex As Exception
            Back.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            LoadData = Back
        End Try
    End Function

#End Region

#Region "EditE Data"

    ''' <summary>
    ''' Returns True only after ExecuteNonQuery completes; any exception shows an error dialog and
    ''' returns False.
    ''' </summary>
    Public Function EditData(ByVal Id As String) As Boolean
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try

            Conn.ConnectionString = ConnStr

            Cmd.CommandType = CommandType.StoredProcedure

            Cmd.Connection = Conn

            Cmd.CommandText = "UpdateNama"

            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            ' Id arrives as text for a Decimal parameter, so a non-numeric Id fails at execution
            ' and is caught below.
            Cmd.Parameters("@Id").Value = Trim(Id)
            Cmd.Parameters("@Name").Value = Trim(txtname.Text)
            ' ToShortDateString drops the time, so @MDate carries only the current day.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' @SDate is derived from the same value just stored in @MDate, so both parameters
            ' describe the same day.
            Cmd.Parameters("@SDate").Value = (New ClassDateTime).GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName


            Conn.Open()

            Cmd.ExecuteNonQuery()

            Conn.Close()

            Return True

        Catch ex As Exception

            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")

            Return False
        Finally
            ' Closes the connection when an exception happens after Open; on success it was
            ' already closed above.
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try
    End Function

#End Region

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ويرايش اطلاعات نما مربوط به رديف " & Radif

        ' Read on every load, before LoadData, so each edit uses the current configured
        ' connection.
        ConnStr = (New ConfigConnection).GetSettings.AppSettings.ConnectionString.Value

        LoadData(GetSetInfo)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' Errors are swallowed, e.g. when no item was set, so Cancel always closes the form.
        Try
            GetSetItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = DesignClass.DefaultBackColorForListViewItem
        Catch
        End Try
        Me.Close()
    End Sub

#Region "Data Validation"

    ''' <summary>
    ''' Only rule: the trimmed name must not be empty; focus returns to the box for correction.
    ''' </summary>
    Public Function DataValidation() As Boolean

        Dim Valid As Boolean = True

        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            Valid = False
        Else

        End If

        Return Valid

    End Function

#End Region

#Region "Selected Event"

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus forward in tab order, wrapping past the last control.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

#End Region

End Class
