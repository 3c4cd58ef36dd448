' Provides an edit dialog for one PublicHazineSaveItem record. Before the form is shown, the
' caller sets the user name, the row number, the record and the ListViewItem through the GetSet
' properties. On load, the form reads the connection string and puts the record's name into the
' textbox. On accept, it validates the name, asks for confirmation and runs the UpdateHazine
' stored procedure, and only then copies the new name back into the list item.
Imports System.Data.SqlClient
Imports WinAppXml.ProjectSecurity
Imports WinAppXml
Imports DialogDescription
Imports System.Windows.Forms
Imports RequireClass.SaveItem
Imports DynamicReport
Imports RequireClass.DesignClass
Imports RequireClass
Imports RequireClass.ResultBack
Imports WinCreatorComponent

Public Class FrmEditHazine
    ''' <summary>
    ''' Stays empty until the Load handler fills it from configuration, so EditData depends on Load
    ''' having run first.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim InfoOfficer As PublicHazineSaveItem = Nothing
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
            ' Highlights the item while it is being edited; BtnCancel_Click restores the default
            ' colors. Assigning Nothing throws here.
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
            Radif = Trim(value)
        End Set
    End Property

    Public Property GetSetInfo() As PublicHazineSaveItem
        Get
            Return InfoOfficer
        End Get
        Set(ByVal value As PublicHazineSaveItem)
            InfoOfficer = value
        End Set
    End Property

    ''' <summary>
    ''' Validation, then confirmation, then the database update: the list item is changed only after
    ''' EditData reports success, so a failed save leaves the old name showing.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = False Then
            Exit Sub
        End If
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
            If EditData(GetSetInfo.Id) = True Then
                DialogDescription.Show.InfoMsgBox("اطلاعات با موفقيت به روز در آوري گرديد.")
                UpdateDirectItem(GetSetItem, txtname.Text)
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the name both into the Tag object and into column index 1 of the row; the success
    ''' path and the exception path both return True.
    ''' </summary>
    Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            Dim p As PublicHazineSaveItem = CType(Item.Tag, PublicHazineSaveItem)
            p.Name = Name
            Item.SubItems(1).Text = p.Name
            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function
    ''' <summary>
    ''' The Finally block assigns the result on both paths; on failure the error is also shown to
    ''' the user.
    ''' </summary>
    Function LoadData(ByVal LdI As PublicHazineSaveItem) As PublicResultBack
        Dim ObjR As New PublicResultBack()
        Try
            txtname.Text = LdI.Name
            ObjR.Result = True
        Catch ex As Exception
            ObjR.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            LoadData = ObjR
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the stored procedure ran without an exception; any failure, including
    ''' an Id that cannot convert to Decimal, is reported in a message box and yields False.
    ''' </summary>
    Function EditData(ByVal Id As String) As Boolean
        Dim Cmd As New SqlCommand
        Dim ConnSql As New SqlConnection
        Try
            ConnSql.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = ConnSql
            Cmd.CommandText = "UpdateHazine"

            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            Cmd.Parameters("@Id").Value = Trim(Id)
            Cmd.Parameters("@Name").Value = Trim(txtname.Text)
            ' Today's date is sent as a short date string, so no time of day is stored; SDate is
            ' computed from that same value by ClassDateTime.GetshamsiHistory into a 10-character
            ' parameter.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Cmd.Parameters("@SDate").Value = (New ClassDateTime).GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName
            ConnSql.Open()
            Cmd.ExecuteNonQuery()
            ConnSql.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            ' Closes the connection when an exception was thrown after Open succeeded.
            If ConnSql.State = ConnectionState.Open Then
                ConnSql.Close()
            End If
        End Try
    End Function

    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ويرايش اطلاعات هزينه مربوط به رديف " & Radif
        ' Must run before any save, because EditData uses ConnStr.
        ConnStr = (New ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        ' If GetSetInfo was never set, reading LdI.Name throws, and LoadData catches the error and
        ' reports it.
        LoadData(GetSetInfo)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Try
            ' The empty Catch lets Cancel still close the form when no item was assigned.
            GetSetItem.ForeColor = DefaultForeColorForListViewItem
            GetSetItem.BackColor = DefaultBackColorForListViewItem
        Catch

        End Try
        Me.Close()
    End Sub

    Function DataValidation() As Boolean
        Dim ObjR As Boolean = True

        ' The text is trimmed first, so a name made only of spaces is rejected too.
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            ObjR = False
        End If
        Return ObjR
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter (character 13) moves focus to the next tab stop, wrapping around after the last
        ' one.
        If e.KeyChar = ChrW(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

End Class
