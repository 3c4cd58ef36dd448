' Handles the main window's menu clicks for data entry, reports, company and fiscal-year
' switching, user management, tray hiding and layout loading. Most handlers share one shape: set a
' wait cursor, return early when CheckAvailableForm returns True for the form's name, otherwise
' create the form, pass it the user name from Me.Tag and the year id from GetSetNewSalId, and show
' it. Entry forms open as maximized MDI children with Show, and report forms open modally with
' ShowDialog. Me.Tag, GetSetNewSalId and GetSetNewUser hold the session state that these handlers
' share. The year-change and user-manager paths write new values back into that state, and later
' handlers read them.
Imports RequireClass
Imports WinAppXml.ProjectSecurity
Imports InputData
Imports WinReport
Imports BasicData
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Win.UltraWinDock
Partial Public Class FrmMain
    Inherits Form

#Region "Variables and Declares"

    ''' <summary>
    ''' Hidden FrmMain created only to lend its menu items to the user manager. It is kept here so
    ''' UserManager_FormClosed can dispose it. It is Nothing when no user manager opened by
    ''' MenuItem055_Click is pending.
    ''' </summary>
    Private UserManagerMenuFrmMain As FrmMain
    ''' <summary>
    ''' Second hidden FrmMain, passed to the user manager constructor as its owner. It has the same
    ''' lifetime as UserManagerMenuFrmMain and is disposed in the same place.
    ''' </summary>
    Private UserManagerOwnerFrmMain As FrmMain

#End Region

#Region "Declare Public variable"


#End Region


#Region "سطر دوم ابزار"

#Region "Inputdata"

    ''' <summary>
    ''' Opens the entry form as a maximized MDI child. Show returns at once, so the cursor is reset
    ''' while the child is still open. The early-return branch must also reset the cursor, because
    ''' WaitCursor is set before the check.
    ''' </summary>
    Private Sub MenuItem0314_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        ' When CheckAvailableForm returns True for this name, the handler resets the cursor and
        ' returns without creating a form.
        If CheckAvailableForm("FrmSabteForooshPhone") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim objfrmNewsabtefoorooshpelephone As New FrmSabteForooshPhone
        ' Me.Tag is typed Object, so UserName is resolved late-bound at run time. If Tag holds an
        ' object without that member, the call fails with MissingMemberException.
        objfrmNewsabtefoorooshpelephone.GetSetUserName = Me.Tag.UserName
        objfrmNewsabtefoorooshpelephone.GetSetNewSalId = Me.GetSetNewSalId
        ' MdiParent is set before Show so the form opens inside this window instead of as a
        ' separate top-level window.
        objfrmNewsabtefoorooshpelephone.MdiParent = Me
        objfrmNewsabtefoorooshpelephone.WindowState = FormWindowState.Maximized
        objfrmNewsabtefoorooshpelephone.Show()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0315_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmSabteForooshSarGhofli") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim oFrmSabteForooshSarGhofli As New FrmSabteForooshSarGhofli
        oFrmSabteForooshSarGhofli.GetSetUserName = Me.Tag.UserName
        oFrmSabteForooshSarGhofli.GetSetNewSalId = Me.GetSetNewSalId
        oFrmSabteForooshSarGhofli.MdiParent = Me
        oFrmSabteForooshSarGhofli.WindowState = FormWindowState.Maximized
        oFrmSabteForooshSarGhofli.Show()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0341_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmDaryaftKomisiyoun") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim oFrmDaryaftKomisiyoun As New FrmDaryaftKomisiyoun
        oFrmDaryaftKomisiyoun.GetSetUserName = Me.Tag.UserName
        oFrmDaryaftKomisiyoun.GetSetNewSalId = Me.GetSetNewSalId
        oFrmDaryaftKomisiyoun.MdiParent = Me
        oFrmDaryaftKomisiyoun.WindowState = FormWindowState.Maximized
        oFrmDaryaftKomisiyoun.Show()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Unlike the other handlers in this file, this one is attached to its menu item by a Handles
    ''' clause.
    ''' </summary>
    Private Sub MenuItem0342_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem0342.Click
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmDaryaftEjare") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim oFrmDaryaftEjare As New FrmDaryaftEjare
        oFrmDaryaftEjare.GetSetUserName = Me.Tag.UserName
        oFrmDaryaftEjare.GetSetNewSalId = Me.GetSetNewSalId
        oFrmDaryaftEjare.MdiParent = Me
        oFrmDaryaftEjare.WindowState = FormWindowState.Maximized
        oFrmDaryaftEjare.Show()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0343_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmPardakhtEjare") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmPardakhtEjare As New FrmPardakhtEjare
        FrmPardakhtEjare.GetSetUserName = Me.Tag.UserName
        FrmPardakhtEjare.GetSetNewSalId = Me.GetSetNewSalId
        FrmPardakhtEjare.MdiParent = Me
        FrmPardakhtEjare.WindowState = FormWindowState.Maximized
        FrmPardakhtEjare.Show()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0344_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmSabteMakharej") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmSabteMakharej As New FrmSabteMakharej
        FrmSabteMakharej.GetSetUserName = Me.Tag.UserName
        FrmSabteMakharej.GetSetNewSalId = Me.GetSetNewSalId
        FrmSabteMakharej.MdiParent = Me
        FrmSabteMakharej.WindowState = FormWindowState.Maximized
        FrmSabteMakharej.Show()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub MenuItem0346_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmJabejaea_Sandogh") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim oFrmJabejaea_Sandogh As New FrmJabejaea_Sandogh
        oFrmJabejaea_Sandogh.GetSetUserName = Me.Tag.UserName
        oFrmJabejaea_Sandogh.GetSetNewSalId = Me.GetSetNewSalId
        oFrmJabejaea_Sandogh.MdiParent = Me
        oFrmJabejaea_Sandogh.WindowState = FormWindowState.Maximized
        oFrmJabejaea_Sandogh.Show()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0348_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmPardakhtKarshenas") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmPardakhtKarshenas As New FrmPardakhtKarshenas
        FrmPardakhtKarshenas.GetSetUserName = Me.Tag.UserName
        FrmPardakhtKarshenas.GetSetNewSalId = Me.GetSetNewSalId
        FrmPardakhtKarshenas.MdiParent = Me
        FrmPardakhtKarshenas.WindowState = FormWindowState.Maximized
        FrmPardakhtKarshenas.Show()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Report"

    'گزارشات
    Private Sub MenuItem0411_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Report forms are shown with ShowDialog and get no MdiParent, because WinForms does not
        ' allow an MDI child to be shown modally. The lines after ShowDialog run only once the
        ' report closes, so the main window keeps the wait cursor while the report is open.
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshHazine") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshHazine As New FrmGozareshHazine
        FrmGozareshHazine.GetSetUserName = Me.Tag.UserName
        FrmGozareshHazine.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshHazine.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0412_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshHazineRiz") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshHazineRiz As New FrmGozareshHazineRiz
        FrmGozareshHazineRiz.GetSetUserName = Me.Tag.UserName
        FrmGozareshHazineRiz.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshHazineRiz.ShowDialog()
        mnuMain.Refresh()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0421_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshDaramad") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim FrmGozareshDaramad As New FrmGozareshDaramad
        FrmGozareshDaramad.GetSetUserName = Me.Tag.UserName
        FrmGozareshDaramad.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshDaramad.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0422_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshDaramadRiz") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim FrmGozareshDaramadRiz As New FrmGozareshDaramadRiz
        FrmGozareshDaramadRiz.GetSetUserName = Me.Tag.UserName
        FrmGozareshDaramadRiz.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshDaramadRiz.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem043_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshSoudZiyan") Then

            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshSoudZiyan As New FrmGozareshSoudZiyan
        FrmGozareshSoudZiyan.GetSetUserName = Me.Tag.UserName
        FrmGozareshSoudZiyan.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshSoudZiyan.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0441_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshMandePersons") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim oFrmGozareshMartabeZir As New FrmGozareshMandePersons
        oFrmGozareshMartabeZir.GetSetUserName = Me.Tag.UserName
        oFrmGozareshMartabeZir.GetSetNewSalId = Me.GetSetNewSalId
        oFrmGozareshMartabeZir.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0442_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshMandePersonsRiz") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshMandePersonsRiz As New FrmGozareshMandePersonsRiz
        FrmGozareshMandePersonsRiz.GetSetUserName = Me.Tag.UserName
        FrmGozareshMandePersonsRiz.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshMandePersonsRiz.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0461_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshEjare") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshEjare As New FrmGozareshEjare
        FrmGozareshEjare.GetSetUserName = Me.Tag.UserName
        FrmGozareshEjare.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshEjare.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0462_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshEjareRiz") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshEjareRiz As New FrmGozareshEjareRiz
        FrmGozareshEjareRiz.GetSetUserName = Me.Tag.UserName
        FrmGozareshEjareRiz.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshEjareRiz.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0471_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshMandeKarshenas") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshMandeKarshenas As New FrmGozareshMandeKarshenas
        FrmGozareshMandeKarshenas.GetSetUserName = Me.Tag.UserName
        FrmGozareshMandeKarshenas.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshMandeKarshenas.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0472_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshMandeKarshenasRiz") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshMandeKarshenasRiz As New FrmGozareshMandeKarshenasRiz
        FrmGozareshMandeKarshenasRiz.GetSetUserName = Me.Tag.UserName
        FrmGozareshMandeKarshenasRiz.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshMandeKarshenasRiz.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0481_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshMandeSandoghDar") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshMandeSandoghDar As New FrmGozareshMandeSandoghDar
        FrmGozareshMandeSandoghDar.GetSetUserName = Me.Tag.UserName
        FrmGozareshMandeSandoghDar.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshMandeSandoghDar.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0482_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        If CheckAvailableForm("FrmGozareshMandeSandoghDarRiz") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmGozareshMandeSandoghDarRiz As New FrmGozareshMandeSandoghDarRiz
        FrmGozareshMandeSandoghDarRiz.GetSetUserName = Me.Tag.UserName
        FrmGozareshMandeSandoghDarRiz.GetSetNewSalId = Me.GetSetNewSalId
        FrmGozareshMandeSandoghDarRiz.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Opens the company dialog modally and passes the current company id from Me.Tag as
    ''' IdCompanyLast. Nothing is read back after the dialog closes.
    ''' </summary>
    Private Sub MenuItem060_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oFrmDefCompany As New CreateCompanyDB.frmCreateCompany
        oFrmDefCompany.IdCompanyLast = Me.Tag.IdCompany
        oFrmDefCompany.ShowDialog()
    End Sub

    Private Sub MenuItem291_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' All forms are closed before the year dialog opens, so no child keeps working with the
        ' old GetSetNewSalId.
        CloseAllForm()
        Dim oFrm As New SoftManagement.frmChangeActiveYear
        oFrm.GetSetUserName = Me.GetSetNewUser
        oFrm.LatestUserAndSal = Me.Tag
        oFrm.ShowDialog()
        ' The session is switched only on OK. On Cancel, the forms already closed stay closed and
        ' the year is unchanged.
        If oFrm.DialogResult = Windows.Forms.DialogResult.OK Then
            ' ConnStr is reread from configuration before it is used to rebuild the window title
            ' below.
            ConnStr = (New ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
            ' Tag.IdSal is updated first and GetSetNewSalId is copied from it, so both hold the
            ' year chosen in the dialog. Later handlers pass GetSetNewSalId to each new form.
            Me.Tag.IdSal = oFrm.Tag.IdSal
            Me.GetSetNewSalId = Me.Tag.IdSal
            Me.Text = OtherClass.RetStrTopOfUserWhenComeIn(ConnStr, Me.GetSetNewUser, Me.GetSetNewSalId, Me.Tag.IdCompany)
        End If
    End Sub

    ''' <summary>
    ''' Toggles tabbed MDI, using CheckOnClick as the on/off flag. When it is True, tabbed mode is
    ''' turned off and MenuItem061 to MenuItem063 are enabled. Otherwise tabbed mode is turned on
    ''' and those three items are disabled. Each branch flips CheckOnClick, so successive clicks
    ''' alternate.
    ''' </summary>
    Private Sub MenuItem064_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.MenuItem064.CheckOnClick Then
            Me.MenuItem064.CheckState = CheckState.Unchecked
            Me.MenuItem064.Checked = False
            Me.MenuItem064.CheckOnClick = False
            Me.UltraTabbedMdiManager1.Enabled = False
            Me.MenuItem061.Enabled = True
            Me.MenuItem062.Enabled = True
            Me.MenuItem063.Enabled = True
        Else
            Me.MenuItem064.CheckOnClick = True
            Me.MenuItem064.CheckState = CheckState.Checked
            Me.MenuItem064.Checked = True
            Me.UltraTabbedMdiManager1.Enabled = True
            Me.MenuItem061.Enabled = False
            Me.MenuItem062.Enabled = False
            Me.MenuItem063.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the password form for the current session user from GetSetNewUser.
    ''' </summary>
    Private Sub MenuItem054_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ofrm As New ChPass.FrmChPass
        ofrm.SetUserName = Me.GetSetNewUser
        ofrm.ShowDialog()
    End Sub

    Private Sub MenuItem053_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oFrm As New WinPrintShape.FrmPrintShape
        oFrm.ShowDialog()
        ' The title is rebuilt from ConnStr, user, year and company after the print-shape dialog
        ' closes.
        Me.Text = OtherClass.RetStrTopOfUserWhenComeIn(ConnStr, Me.GetSetNewUser, Me.GetSetNewSalId, Me.Tag.IdCompany)
    End Sub

#Region "Basic Data"

    ''' <summary>
    ''' Unlike the other entry handlers, this one sets no wait cursor first and passes only the user
    ''' name. FrmSal receives no year id.
    ''' </summary>
    Private Sub MenuItem011_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckAvailableForm("FrmSal") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmSal As New FrmSal
        FrmSal.WindowState = FormWindowState.Maximized
        FrmSal.GetSetUserName = Me.Tag.UserName
        FrmSal.MdiParent = Me
        FrmSal.Show()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "Input Data Menu"

    ''' <summary>
    ''' Opens the search form modally with the session user and year, so the lines after ShowDialog
    ''' wait for it to close.
    ''' </summary>
    Private Sub MenuItem101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckAvailableForm("FrmSearchRahn_Ejare") Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim FrmSearchRahn_Ejare As New FrmSearchRahn_Ejare
        FrmSearchRahn_Ejare.GetSetUserName = Me.Tag.UserName
        FrmSearchRahn_Ejare.GetSetNewSalId = Me.GetSetNewSalId
        FrmSearchRahn_Ejare.ShowDialog()
        mnuMain.Refresh()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub MenuItem102_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region

#Region "User Manager"

    ''' <summary>
    ''' Opens the user manager as an MDI child, or reactivates the existing one. The search of
    ''' MdiChildren by Name stops a second open from overwriting the two helper-form fields while
    ''' one is pending, as long as the open form's Name is FrmUserManager.
    ''' </summary>
    Private Sub MenuItem055_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        For Each ofrm As Form In Me.MdiChildren
            If ofrm.Name = "FrmUserManager" Then
                Dim Frm As UserManager.FrmUserManager = ofrm
                ' IdSoftware is set again on the existing instance before it is activated.
                Frm.IdSoftware = DesignClass.StaticIdSoftware
                Frm.Activate()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        ' Menu handlers are unregistered before the helper FrmMain instances are built. They are
        ' registered again after the user manager is shown.
        UnregisterMenuHandlers()
        ' Two FrmMain instances are created but never shown. NewFrmMain only lends its menu items,
        ' and OwnerFrmMain is the owner given to the user manager. Both are stored in fields so
        ' they can be disposed when the user manager closes.
        Dim NewFrmMain As New FrmMain
        Dim OwnerFrmMain As New FrmMain
        Dim oFrmUserManager As New UserManager.FrmUserManager(OwnerFrmMain, Me.Tag.UserName)
        UserManagerMenuFrmMain = NewFrmMain
        UserManagerOwnerFrmMain = OwnerFrmMain
        ' The handler is attached before Show, so the closing of this instance reaches
        ' UserManager_FormClosed and the user name is read back.
        AddHandler oFrmUserManager.FormClosed, AddressOf UserManager_FormClosed
        ' The list holds ten menu items taken from the hidden NewFrmMain, not from this window, in
        ' the order added. The user manager receives them through ShareArrOfMenu.
        Dim ArrOfMenu As New ArrayList
        ArrOfMenu.Add(NewFrmMain.MenuItem021)
        ArrOfMenu.Add(NewFrmMain.MenuItem024)
        ArrOfMenu.Add(NewFrmMain.MenuItem031)
        ArrOfMenu.Add(NewFrmMain.MenuItem034)
        ArrOfMenu.Add(NewFrmMain.MenuItem041)
        ArrOfMenu.Add(NewFrmMain.MenuItem042)
        ArrOfMenu.Add(NewFrmMain.MenuItem044)
        ArrOfMenu.Add(NewFrmMain.MenuItem046)
        ArrOfMenu.Add(NewFrmMain.MenuItem047)
        ArrOfMenu.Add(NewFrmMain.MenuItem048)
        oFrmUserManager.ShareArrOfMenu = ArrOfMenu

        oFrmUserManager.IdSoftware = DesignClass.StaticIdSoftware

        ' MdiParent is set before Show so the user manager opens inside this window.
        oFrmUserManager.MdiParent = Me
        oFrmUserManager.WindowState = FormWindowState.Maximized
        oFrmUserManager.Show()
        mnuMain.Refresh()

        ' Show does not wait for the user manager to close, so MyUserName is read back in
        ' UserManager_FormClosed.
        RegisterMenuHandlers()
        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Runs when the user manager closes. It copies MyUserName into Me.Tag.UserName and then into
    ''' GetSetNewUser, so later forms get the user name the manager ended with. It then disposes the
    ''' two helper FrmMain instances and clears the fields. The IsNot Nothing checks let it run
    ''' safely when a field is already Nothing.
    ''' </summary>
    Private Sub UserManager_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' The sender is the FrmUserManager that this handler was attached to in MenuItem055_Click,
        ' so the cast holds.
        Dim oFrmUserManager As UserManager.FrmUserManager = CType(sender, UserManager.FrmUserManager)
        Me.Tag.UserName = oFrmUserManager.MyUserName
        Me.GetSetNewUser = Me.Tag.UserName
        If UserManagerMenuFrmMain IsNot Nothing Then UserManagerMenuFrmMain.Dispose()
        If UserManagerOwnerFrmMain IsNot Nothing Then UserManagerOwnerFrmMain.Dispose()
        UserManagerMenuFrmMain = Nothing
        UserManagerOwnerFrmMain = Nothing
    End Sub

#End Region

#Region "نگهداری داده ها (Backup)"
#End Region

    ''' <summary>
    ''' ShowDialog blocks until the settings form closes, so ReloadCurrentACC runs only after that.
    ''' </summary>
    Private Sub MenuItem133_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oFrmSetting As New WinSetting.FrmSetting
        oFrmSetting.ShowDialog()
        ReloadCurrentACC()
    End Sub


    Private Sub MenuItem056_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Passes the cancel exit model to BackupAndReturn.
        BackupAndReturn(CssEnum.ExitModel.cancel)
    End Sub

    ''' <summary>
    ''' Restores the hidden main window from the tray only when the login dialog returns OK for the
    ''' trimmed current user name. On any other result, the window stays hidden and the tray icon
    ''' stays visible.
    ''' </summary>
    Private Sub MenuNotifyExit_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim oFrmLogin As New frmLogin
        oFrmLogin.SetGetUserName = Trim(Me.GetSetNewUser)
        If oFrmLogin.ShowDialog = DialogResult.OK Then
            Me.Show()
            NotifyIconMain.Visible = False
        Else

        End If
    End Sub


    ''' <summary>
    ''' Hides the main window to the tray. The context menu's first two items are enabled by index,
    ''' so the menu needs at least two items, or Items(1) throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Me.Hide()
        ContextMenuStripNotifyIcon.Enabled = True
        ContextMenuStripNotifyIcon.Items(0).Enabled = True
        ContextMenuStripNotifyIcon.Items(1).Enabled = True
        NotifyIconMain.Visible = True
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub MenuNotifyOutMemory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim oFrmLogin As New frmLogin
        oFrmLogin.SetGetUserName = Trim(Me.GetSetNewUser)
        ' Performs the same login as the double-click handler, and also refreshes mnuMain after
        ' the window is shown again.
        If oFrmLogin.ShowDialog = DialogResult.OK Then
            Me.Show()
            mnuMain.Refresh()
            NotifyIconMain.Visible = False
        Else

        End If
    End Sub
    Private Sub MenuNotifyExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The program exits only when the confirmation dialog returns OK.
        If DialogDescription.Show.InfoMsgBox("آيا مطمئنيد كه  قصد خروج از برنامه را داريد؟") = DialogResult.OK Then
            ' ExitByCancelLogin is set before Close so it is already True when the closing events
            ' raised by Close run.
            Me.ExitByCancelLogin = True
            Me.Close()
        End If
    End Sub

#Region "Setting Format and Context Environment"

    ''' <summary>
    ''' Loads the dock layout from Format\DefaultStatusEnvironment.St under the startup folder; the
    ''' two string parts join to that name. For example, a startup path of C:\App gives
    ''' C:\App\Format\DefaultStatusEnvironment.St. Any exception, such as a missing file, is caught
    ''' and the handler returns without further action.
    ''' </summary>
    Private Sub MenuItem058_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim AppPath As String = Application.StartupPath() & "\Format\DefaultStatusEnvironment." & "St"

            UltraDockManager1.LoadFromBinary(AppPath)
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
