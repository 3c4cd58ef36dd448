Imports System.Data.SqlClient
Imports DialogDescription.Show
Imports RequireClass
Imports WinAppXml.ProjectSecurity

''' <summary>
''' The log-in: user name and password checked against tblUsers (the password is kept as
''' WinAppXml's Encrypt.PassportCrypt of the trimmed text), the agency (tblCoPro) and the working
''' year (tblSal). On OK, Tag holds the session (UserSession: UserName, IdSal, IdCompany) that the
''' main window reads. With SetGetUserName given (the main window asking its user to come back
''' in), only the password is asked and the session's agency and year stay as they are.
''' </summary>
Public Class frmLogin

    Private UserName As String = ""
    Private ConnStr As String = ""

    Public Property SetGetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
            txtUserName.Text = UserName
            ' The user who is already in may only come back in as himself, to the same agency
            ' and year.
            OnlyPassword = (UserName <> "")
            txtUserName.ReadOnly = OnlyPassword
            cmbCompany.Enabled = Not OnlyPassword
            cmbSal.Enabled = Not OnlyPassword
        End Set
    End Property

    ''' <summary>True when SetGetUserName was given: the main window's user coming back in.</summary>
    Private OnlyPassword As Boolean = False

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Tag = Nothing
        ConnStr = New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        If Not OnlyPassword Then
            ' The agencies are listed in the settings file's own database.
            ConnStr = CreateCompanyDB.CompanyStore.MainConnStr()
            LoadCompanies()
            LoadSal()
        End If
    End Sub

    Private Sub frmLogin_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If txtUserName.ReadOnly Then txtPassword.Focus() Else txtUserName.Focus()
    End Sub

    ''' <summary>The agencies (tblCoPro: Id, CName) as ListItem (Tag = Id).</summary>
    Private Sub LoadCompanies()
        Dim Dt As New DataTable
        Try
            Using Cnn As New SqlConnection(ConnStr)
                Using Da As New SqlDataAdapter("SELECT Id, CName FROM tblCoPro ORDER BY Id", Cnn)
                    Da.Fill(Dt)
                End Using
            End Using
            cmbCompany.Items.Clear()
            For Each Row As DataRow In Dt.Rows
                Dim Itm As New ListItem
                Itm.Text = Trim(CStr(If(IsDBNull(Row("CName")), "", Row("CName"))))
                Itm.Tag = Row("Id")
                cmbCompany.Items.Add(Itm)
            Next
            If cmbCompany.Items.Count > 0 Then cmbCompany.SelectedIndex = 0
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگزاري آژانس ها.")
        End Try
    End Sub

    ''' <summary>The users and working years are those of the chosen agency's own database.</summary>
    Private Sub cmbCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCompany.SelectedIndexChanged
        ConnStr = CreateCompanyDB.CompanyStore.ConnStrFor(CreateCompanyDB.CompanyStore.MainConnStr(), CreateCompanyDB.CompanyStore.DatabaseName(CDec(CType(cmbCompany.SelectedItem, ListItem).Tag)))
        LoadSal()
    End Sub

    ''' <summary>The working years; the active one (tblSal.IsActive) is chosen.</summary>
    Private Sub LoadSal()
        Dim Loader As New LoadClass.LoadComboSal
        Loader.LoadComboForSal(cmbSal, ConnStr)
        For Each Sal As SaveItem.PublicSalSaveItem In cmbSal.Items
            If Sal.IsActive Then
                cmbSal.SelectedItem = Sal
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The user's name as kept in tblUsers when the password matches; "" when there is no such
    ''' user or the password is wrong.
    ''' </summary>
    Private Function CheckUser(ByVal User As String, ByVal Pass As String) As String
        Using Cnn As New SqlConnection(ConnStr)
            Using Cmd As New SqlCommand("SELECT UserName, Password FROM tblUsers WHERE UserName = @UserName", Cnn)
                Cmd.Parameters.Add("@UserName", SqlDbType.NVarChar, 50).Value = User
                Cnn.Open()
                Using Rd As SqlDataReader = Cmd.ExecuteReader()
                    If Rd.Read() Then
                        Dim Stored As String = If(IsDBNull(Rd("Password")), "", Trim(CStr(Rd("Password"))))
                        If New Encrypt().PassportCrypt(Pass.Trim) = Stored Then
                            Return Trim(CStr(Rd("UserName")))
                        End If
                    End If
                End Using
            End Using
        End Using
        Return ""
    End Function

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        If Trim(txtUserName.Text) = "" Then
            ErrorMsgBox("", False, "لطفا نام كاربري را وارد نماييد.")
            txtUserName.Focus()
            Exit Sub
        End If
        If cmbCompany.SelectedItem Is Nothing And Not OnlyPassword Then
            ErrorMsgBox("", False, "لطفا آژانس را انتخاب نماييد.")
            Exit Sub
        End If
        If cmbSal.SelectedItem Is Nothing And Not OnlyPassword Then
            ErrorMsgBox("", False, "لطفا سال مالي را انتخاب نماييد.")
            Exit Sub
        End If
        Dim FoundUser As String
        Try
            Me.Cursor = Cursors.WaitCursor
            FoundUser = CheckUser(Trim(txtUserName.Text), txtPassword.Text)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام ارتباط با بانك اطلاعاتي.")
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
        If FoundUser = "" Then
            ErrorMsgBox("", False, "نام كاربري يا رمز عبور اشتباه مي باشد.")
            txtPassword.Text = ""
            txtPassword.Focus()
            Exit Sub
        End If

        Dim Session As New UserSession
        Session.UserName = FoundUser
        UserName = FoundUser
        If Not OnlyPassword Then
            Session.IdSal = CType(cmbSal.SelectedItem, SaveItem.PublicSalSaveItem).Id
            Session.IdCompany = CType(cmbCompany.SelectedItem, ListItem).Tag
            DesignClass.GetSetIdCoPro = Session.IdCompany
            ' The session works in the agency's own database (the settings file keeps its own).
            DesignClass.GetSetDBNameWithCompany = CreateCompanyDB.CompanyStore.DatabaseName(CDec(Session.IdCompany))
            WinAppXml.AppSettings.SessionDatabase = DesignClass.GetSetDBNameWithCompany
            DesignClass.ConnStrLogin = ConnStr
        End If
        Tag = Session
        DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Tag = Nothing
        DialogResult = DialogResult.Cancel
    End Sub

End Class
