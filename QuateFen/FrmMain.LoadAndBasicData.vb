#Region "Imports"
Imports CompanyManage
Imports System.Threading
Imports System.IO
Imports System.data
Imports BasicData
Imports System.Data.SqlClient
Imports WinSetting
Imports DialogDescription
Imports InputData
Imports WinConnectOperation
Imports UserManager
Imports RequireClass
Imports RequireClass.ResultBack
Imports ProjectActivation
Imports SoftManagement
#End Region
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Public Sub CloseAllForm()
        For Each frm As Object In MdiChildren
            ' Only children whose full type name is exactly the UltraWinDock MdiChildForm are left
            ' open; every other MDI child is disposed.
            If frm.GetType.FullName <> "Infragistics.Win.UltraWinDock.MdiChildForm" Then
                frm.Dispose()
            End If

        Next
    End Sub

#Region "Form Operations"
    Private Sub LoadUserProfile()
        Dim ob As WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
        ' Menu handlers are removed before permissions are applied and added back afterwards, so
        ' the permission pass runs with no menu click handlers attached.
        UnregisterMenuHandlers()
        ob = New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions(Tag.UserName, Me)
        ob.ApplyUserPermissions(Me.ToolStrip1)
        '---------------------------------------------------------------------
        RegisterMenuHandlers()
    End Sub

    ''' <summary>
    ''' Values are trimmed on set; VB Trim turns Nothing into an empty string, so the getter never
    ''' returns Nothing after a set.
    ''' </summary>
    Public Property GetSetNewUser() As String
        Set(ByVal value As String)
            NewUser = Trim(value)
        End Set
        Get
            Return NewUser
        End Get
    End Property
    Public Property GetSetNewSalId() As String
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
        Get
            Return NewSalId
        End Get
    End Property
    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Three paths: a cancelled login only saves the layout, a LineParallel exit is turned into
        ' a MenuItem28 click, and any other close asks the user first.
        If ExitByCancelLogin = False Then

            If Ex <> CssEnum.ExitModel.LineParallel Then


                If DialogDescription.Show.QuestionMsgBox("آيا قصد خروج از نرم افزار را داريد؟", False) = Windows.Forms.DialogResult.OK Then

                    DeleteStateOfUser()
                    Dim Res As PublicResultBackProfessional
                    ' The connection string is read again from settings here rather than taken
                    ' from ConnStr.
                    Res = UserOperation.UserOperation.UpdateUserPropertyStateDisConnect(GetSetNewUser, New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)
                    ' The warning appears only when the update both failed and reported an error;
                    ' a plain False result closes without a message.
                    If Res.Result = False And Res.ResultError = True Then
                        DialogDescription.Show.ErrorMsgBox(Res.Obj, True, "به دليل بروز خطا در هنگام بروز رساني وضعيت كاربر . با وقوع اين خطا كاربر در وضعيت فعال باقي ميماند. جهت غير فعال سازي آن با مدير سيستم تماس حاصل فرماييد.")

                    End If
                    ' The close is allowed here even if the disconnect update failed, so the user
                    ' may stay marked active.
                    e.Cancel = False

                    Try


                        ' Layout save errors are swallowed, so a missing Format folder never
                        ' blocks the exit.
                        Me.UltraDockManager1.SaveAsBinary(Application.StartupPath & "\Format\CurrentStatusEnvironment.St")



                    Catch exc As Exception
                    End Try

                Else
                    ' If the user declines, the close is cancelled and Ex becomes LineParallel, so
                    ' the next close attempt takes the MenuItem28 path without asking again.
                    LoginStateManagement.RahAndazieMojadad = False
                    e.Cancel = True
                    Ex = CssEnum.ExitModel.LineParallel
                    Exit Sub

                End If
            Else
                ' On this path the form never closes from this event; MenuItem28's click runs
                ' instead.
                e.Cancel = True
                LoginStateManagement.RahAndazieMojadad = False
                MenuItem28.PerformClick()
                If Ex = CssEnum.ExitModel.Exit_Click Then
                    Ex = CssEnum.ExitModel.LineParallel
                End If
            End If


        Else

            ' After a cancelled login the layout is saved without any prompt and without touching
            ' the user's state.
            Try
                Me.UltraDockManager1.SaveAsBinary(Application.StartupPath & "\Format\CurrentStatusEnvironment.St")


            Catch exc As Exception
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Relies on ConnStr, which is assigned in FrmMain_Load.
    ''' </summary>
    Public Sub DeleteStateOfUser()
        UserOperation.UserOperation.DeleteOneUserForSelectOtherOperation(GetSetNewUser, ConnStr)
    End Sub
    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Cursor = Cursors.WaitCursor
        OperationSoftWare.FillArrListOfSoftWareOperation()
        DesignClass.StaticIdSoftware = RequireClass.SoftwareCollection.SoftwareName.amlak
        DesignClass.LoadBackGroundOfMainForm(Me, StatusStrip1)


        FrmSetting.LoadXml()
        HelpProvider.HelpNamespace = Application.StartupPath + "\Help.chm"
        HelpProvider.SetHelpNavigator(Me, HelpNavigator.TableOfContents)

        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        Dim MMM As New ToolStripMenuItem
        ' A ToolStripItem has one owner, so each Add moves MMM out of the previous menu instead of
        ' copying it; MMM ends up under MenuItem048 alone and is then disposed.
        MenuItem013.DropDownItems.Add(MMM)
        MenuItem021.DropDownItems.Add(MMM)
        MenuItem024.DropDownItems.Add(MMM)
        MenuItem031.DropDownItems.Add(MMM)
        MenuItem034.DropDownItems.Add(MMM)
        MenuItem018.DropDownItems.Add(MMM)
        MenuItem016.DropDownItems.Add(MMM)
        MenuItem041.DropDownItems.Add(MMM)
        MenuItem042.DropDownItems.Add(MMM)
        MenuItem044.DropDownItems.Add(MMM)
        MenuItem046.DropDownItems.Add(MMM)
        MenuItem047.DropDownItems.Add(MMM)
        MenuItem048.DropDownItems.Add(MMM)



        MMM.Dispose()
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value

        ' The doubled quotes produce literal quote marks, so a description Amlak is shown as
        ' "Amlak".
        ToolStripStatusLabel1.Text = """" & StrSoftDescription & """"
        ToolStripStatusLabel3.Text = StrCompanyDescription


        ' The year id and user name must be set before the calls below, which read them through
        ' GetSetNewSalId and GetSetNewUser.
        GetSetNewSalId = Tag.IdSal
        GetSetNewUser = Tag.UserName
        PublicSharedSaveSoftware = OtherClass.ReturnStrOneSoftware(DesignClass.StaticIdSoftware, ConnStr)
        Me.Text = RequireClass.OtherClass.RetStrTopOfUserWhenComeIn(ConnStr, GetSetNewUser, GetSetNewSalId, Tag.IdCompany)
        UserOperation.CheckUserState.FirstIntialaize(GetSetNewUser, ConnStr)
        LoadUserProfile()
        TimerDateAndTime.Enabled = True 'برای اولین بار سریعتر شروع بهکار کند
        clearacc()
        CreateTabPage()
        memoryStream = New System.IO.MemoryStream()

        ' Any leftover state row for this user is removed before the timers start.
        DeleteStateOfUser()
        TimerLD.Enabled = True
        TimerCheckActiveUser.Enabled = True
        TimerConnect.Enabled = True
        Me.Cursor = Cursors.Hand
        ' This snapshot holds the designer layout as it is before the saved file is applied.
        Me.UltraDockManager1.SaveAsBinary(memoryStream)
        Try

            ' If the saved layout file is missing or unreadable, the error is ignored and the
            ' designer layout stays.
            Me.UltraDockManager1.LoadFromBinary(Application.StartupPath & "\Format\CurrentStatusEnvironment.St")
        Catch exc As Exception
        End Try
        TimerLD.Enabled = True
        Me.Cursor = Cursors.Hand
        ' memoryStream is replaced here, so from now on it holds the layout as it stands after the
        ' saved file was loaded.
        memoryStream = New System.IO.MemoryStream()
        Me.UltraDockManager1.SaveAsBinary(memoryStream)


        ' MenuItem28 is enabled only once loading has finished.
        MenuItem28.Enabled = True
        TMenuItem28.Enabled = True

        MemoryMangement.GC_Collect(Me)

    End Sub

    '---------------------------------------------------------------------------------
#Region "Ticker Tick Area "

    Private Sub TimerDateAndTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDateAndTime.Tick
        TSSLTime.Text = Date.Now.ToShortTimeString
        ' The date is passed to GetshamsiHistory as text in the current culture's short date
        ' format, not as a Date value.
        TSSLDate.Text = Trim(New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString))


    End Sub
#End Region
    ''' <summary>
    ''' Each of these handlers opens at most one instance: a new MDI child is created only when
    ''' CheckAvailableForm finds no open form by that name. Apart from MenuItem0115_Click, they have
    ''' no Handles clause, so they run only when attached with AddHandler.
    ''' </summary>
    Private Sub MenuItem0110_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmJahat") = False Then

            Dim frm As New BasicData.FrmJahat()
            ' Child forms get the raw Tag.UserName, while FrmCompanyManage below gets the trimmed
            ' GetSetNewUser.
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub



    Private Sub MenuItem0111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmCashier") = False Then

            Dim frm As New BasicData.FrmCashier()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0112_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmHazine") = False Then

            Dim frm As New BasicData.FrmHazine()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmNerkhEjare") = False Then

            Dim frm As New BasicData.FrmNerkhEjare()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0114_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmKarshenas") = False Then

            Dim frm As New BasicData.FrmKarshenas()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0115_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem0115.Click
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmNerkhKarshenas") = False Then

            Dim frm As New BasicData.FrmNerkhKarshenas()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0161_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor


        If CheckAvailableForm("FrmBank") = False Then

            Dim frm As New BasicData.FrmBank()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0162_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmShobe") = False Then

            Dim frm As New BasicData.FrmShobe()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem012_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmPersons") = False Then

            Dim frm As New BasicData.FrmPersons()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0131_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmOstan") = False Then

            Dim frm As New BasicData.FrmOstan()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0132_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmShahr") = False Then

            Dim frm As New BasicData.FrmShahr()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0133_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmMantaghe") = False Then

            Dim frm As New BasicData.FrmMantaghe()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم

            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem052_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' ReloadCurrentACC runs after the dialog closes, whatever result the dialog returned.
        Dim F As New FrmSetting()
        F.ShowDialog()
        ReloadCurrentACC()
    End Sub
    Private Sub MenuItem0134_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmBolvar") = False Then

            Dim frm As New BasicData.FrmBolvar()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم

            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0135_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmStreet") = False Then

            Dim frm As New BasicData.FrmStreet()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub MenuItem0137_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The company screen is modal and not an MDI child, so it has no single-instance check.
        Dim frm As New CompanyManage.FrmCompanyManage()
        frm.GetSetUserName = GetSetNewUser
        frm.ShowDialog()
    End Sub



    Private Sub MenuItem014_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.WaitCursor

        If CheckAvailableForm("FrmMelkType") = False Then

            Dim frm As New BasicData.FrmMelkType()
            frm.GetSetUserName = Tag.UserName
            frm.MdiParent = Me   'فرم به صورت Mdi Child تعیین می شود
            frm.WindowState = FormWindowState.Maximized  'حالت اولیه فرم از ابتدا Maximize می شود
            frm.GetSetNewSalId = GetSetNewSalId
            frm.Show() 'نمایش فرم
            mnuMain.Refresh() 'ریفرش فرم اصلی
        End If
        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
