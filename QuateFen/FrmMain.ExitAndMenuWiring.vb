' Handles the main MDI window's menu actions: exit and user-switch choices, child-window layout, a
' dock pane toggle, and attaching or detaching click handlers for the menu bar, toolbar and
' notify-icon menu. The exit path runs from a menu click into FunctionExitModel, which shows a
' modal dialog, and then branches on the chosen exit model. The backup branch goes through
' BackupAndReturn, which records the user's disconnect, launches WinBackupOperation.exe without
' waiting, stops the timers, closes the child forms and then this form. RegisterMenuHandlers and
' UnregisterMenuHandlers are meant to be called as a pair, because each AddHandler adds one more
' subscription. CreateTabPage, clearacc and ReloadCurrentACC set up the Infragistics tabbed MDI
' manager and the explorer bar.
Imports WinAppXml
Imports SoftManagement
Imports RequireClass
Imports DialogDescription
Imports Microsoft.VisualBasic
Imports System.Reflection
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinExplorerBar
Imports ProjectActivation
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' فراخواني تغيير رنگ نوار بالاي فرمها
    ''' </summary>
    Private Sub MenuItem22_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' sender is late-bound, so it must expose CheckOnClick and CheckState, as a
        ' ToolStripMenuItem does; otherwise the call fails at run time. CheckOnClick doubles as
        ' the on/off flag: False means the pane is hidden now and this click shows it.
        If sender.CheckOnClick = False Then
            sender.CheckOnClick = True
            ' Showing the pane and setting the check mark together keeps the menu tick in step
            ' with the pane; the next click takes the Else branch.
            Me.mDockableControlPane2.Show()
            sender.CheckState = CheckState.Checked
        Else
            ' Resetting CheckOnClick to False marks the pane as hidden, so the following click
            ' shows it again.
            sender.CheckOnClick = False
            Me.mDockableControlPane2.Close()
            ' Besides closing mDockableControlPane2, this also closes the pane of the second dock
            ' area (index 1) so that no empty area is left docked.
            Me.UltraDockManager1.DockAreas(1).DockAreaPane.Close()
            sender.CheckState = CheckState.Unchecked
        End If
    End Sub
   
    ''' <summary>
    ''' فراخواني عمليات خروج نرم افزار
    ''' </summary>
    Private Sub MenuItem28_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Ex is a form-level value that keeps the dialog's choice, so code elsewhere can read it
        ' after this handler returns; some branches overwrite it below.
        Ex = Me.FunctionExitModel()
        Select Case Ex
            Case CssEnum.ExitModel.OnlyExit
                ' RahAndazieMojadad is cleared in every branch except Cancel, where it is set to
                ' True.
                LoginStateManagement.RahAndazieMojadad = False
                ' BackupAndReturn closes this form itself, but only if the user state update and
                ' the backup launch succeed; otherwise it shows an error and the form stays open.
                Me.BackupAndReturn(CssEnum.ExitModel.OnlyExit)
                Exit Select
            Case CssEnum.ExitModel.ExitChangeUser
                LoginStateManagement.RahAndazieMojadad = False
                ' This branch only records ExitAndContinue in Ex and closes nothing, so the rest
                ' of the change-user flow must act on Ex elsewhere.
                Ex = CssEnum.ExitModel.ExitAndContinue
                Exit Select
            Case CssEnum.ExitModel.ExitAndClose
                LoginStateManagement.RahAndazieMojadad = False
                ' Closing goes straight through with no backup and no disconnect update, unlike
                ' OnlyExit.
                Me.Close()
                Exit Select
            Case CssEnum.ExitModel.Cancel
                ' Close raises the closing events synchronously, so closing handlers run before
                ' the two flags below are assigned and see their earlier values.
                Me.Close()
                ExitByCancelLogin = False
                LoginStateManagement.RahAndazieMojadad = True
                Exit Select
            Case CssEnum.ExitModel.BackupAndChangeUser
                LoginStateManagement.RahAndazieMojadad = False
                Ex = CssEnum.ExitModel.ExitAndContinue
                ' PerformClick raises MenuItem17's Click event, which RegisterMenuHandlers wires
                ' to MenuItem17_Click, so that handler runs right away with Ex already set to
                ' ExitAndContinue. Any exit model not listed in this Select does nothing.
                MenuItem17.PerformClick()
                Exit Select
        End Select
    End Sub


#Region "Menu Window"

#Region "Window"

    '''<summary>
    'نمايش پشت سرهم پنجره ها
    '''</summary>
    '''<param name="sender">اشياء</param>
    '''<param name="e">آرگومانها</param>
    Private Sub MenuItem061_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Cascade, like the tile layouts below, arranges only the MDI children of this form;
        ' CreateTabPage disables these three items once the tabbed MDI manager is active.
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    '''<summary>
    'نمايش افقي پنجره ها 
    '''</summary>
    '''<param name="sender">اشياء</param>
    '''<param name="e">آرگومانها</param>
    Private Sub MenuItem062_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    '''<summary>
    'نمايش عمودي پنجره ها
    '''</summary>
    '''<param name="sender">اشياء</param>
    '''<param name="e">آرگومانها</param>
    Private Sub MenuItem063_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

#End Region

#Region "Close All"

    '''<summary>
    'بستن تمامي پنجره ها
    '''</summary>
    '''<param name="sender">اشياء</param>
    '''<param name="e">آرگومانها</param>
    Private Sub MenuItem065_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' All three close-all entry points, the menu item and any code calling CloseAllForm, share
        ' the same routine; BackupAndReturn also calls it before closing.
        Me.CloseAllForm()
    End Sub

#End Region

#End Region

    Private Function FunctionExitModel() As CssEnum.ExitModel
        ' The Using block disposes the dialog after its result is read; the Return inside it still
        ' runs Dispose before the value leaves the function.
        Using FrmExit As New FrmExitWithBackup
            FrmExit.ShowDialog()
            ' The result is whatever the dialog stored in GetSetExitModel, even if the user closed
            ' it without choosing, so the caller's Select must handle every value it can hold.
            Return FrmExit.GetSetExitModel
        End Using
    End Function

    ''' <summary>
    ''' Each item gets one Click subscription per call, so calling this twice makes every handler
    ''' run twice per click. Several controls share a handler, such as MenuItem28, TMenuItem28 and
    ''' MenuNotifyExit, which all run MenuItem28_Click.
    ''' </summary>
    Private Sub RegisterMenuHandlers()
        '     ----------------------------سامانه بروز رساني نرم افزار---------------------------------------------
        AddHandler Me.MnuFindNewVersion.Click, AddressOf MnuFindNewVersion_Click
        'MNU همکاران  
        AddHandler Me.MenuItem0135.Click, AddressOf MenuItem0135_Click
        AddHandler Me.MenuItem0134.Click, AddressOf MenuItem0134_Click
        AddHandler Me.MenuItem0133.Click, AddressOf MenuItem0133_Click
        AddHandler Me.MenuItem0132.Click, AddressOf MenuItem0132_Click
        AddHandler Me.MenuItem0131.Click, AddressOf MenuItem0131_Click
        'MNU ابزار
        AddHandler Me.MenuItem0137.Click, AddressOf MenuItem0137_Click
        AddHandler Me.MenuItem012.Click, AddressOf MenuItem012_Click
        AddHandler Me.MenuItem014.Click, AddressOf MenuItem014_Click
        AddHandler Me.MenuItem015.Click, AddressOf MenuItem015_Click
        AddHandler Me.MenuItem017.Click, AddressOf MenuItem017_Click
        'MNU مسئولين
        AddHandler Me.MenuItem0181.Click, AddressOf MenuItem0181_Click
        AddHandler Me.MenuItem0182.Click, AddressOf MenuItem0182_Click
        'MNU تنظيمات
        AddHandler Me.MenuItem019.Click, AddressOf MenuItem019_Click
        'MNU صورتحساب
        AddHandler Me.MenuItem0211.Click, AddressOf MenuItem0211_Click
        AddHandler Me.MenuItem0212.Click, AddressOf MenuItem0212_Click
        AddHandler Me.MenuItem0213.Click, AddressOf MenuItem0213_Click
        AddHandler Me.MenuItem0214.Click, AddressOf MenuItem0214_Click
        AddHandler Me.MenuItem022.Click, AddressOf MenuItem022_Click
        'MNU درآمدهاي مالک
        AddHandler Me.MenuItem023.Click, AddressOf MenuItem023_Click
        AddHandler Me.MenuItem0241.Click, AddressOf MenuItem0241_Click
        AddHandler Me.MenuItem0242.Click, AddressOf MenuItem0242_Click
        AddHandler Me.MenuItem0243.Click, AddressOf MenuItem0243_Click
        AddHandler Me.MenuItem0244.Click, AddressOf MenuItem0244_Click
        'MNU کنترل اسناد
        AddHandler Me.MenuItem032.Click, AddressOf MenuItem032_Click
        'MNU مدارک دردست تهيه
        AddHandler Me.MenuItem033.Click, AddressOf MenuItem033_Click
        AddHandler Me.MenuItem0311.Click, AddressOf MenuItem0311_Click
        AddHandler Me.MenuItem0312.Click, AddressOf MenuItem0312_Click
        AddHandler Me.MenuItem0313.Click, AddressOf MenuItem0313_Click
        AddHandler Me.MenuItem0314.Click, AddressOf MenuItem0314_Click
        AddHandler Me.MenuItem0315.Click, AddressOf MenuItem0315_Click
        'MNU املاک و اجاره ها
        AddHandler Me.MenuItem0341.Click, AddressOf MenuItem0341_Click
        AddHandler Me.MenuItem0342.Click, AddressOf MenuItem0342_Click
        AddHandler Me.MenuItem0343.Click, AddressOf MenuItem0343_Click
        AddHandler Me.MenuItem0344.Click, AddressOf MenuItem0344_Click
        AddHandler Me.MenuItem0346.Click, AddressOf MenuItem0346_Click
        AddHandler Me.MenuItem0348.Click, AddressOf MenuItem0348_Click
        'MNU پشتيباني
        AddHandler Me.MenuItem0411.Click, AddressOf MenuItem0411_Click
        AddHandler Me.MenuItem0412.Click, AddressOf MenuItem0412_Click
        'Mnu تعمير
        AddHandler Me.MenuItem0421.Click, AddressOf MenuItem0421_Click
        AddHandler Me.MenuItem0422.Click, AddressOf MenuItem0422_Click
        'MNU حسابداري
        AddHandler Me.MenuItem043.Click, AddressOf MenuItem043_Click
        AddHandler Me.MenuItem0441.Click, AddressOf MenuItem0441_Click
        AddHandler Me.MenuItem0442.Click, AddressOf MenuItem0442_Click
        'MNU اشياء اجتماعي و فرهنگي
        AddHandler Me.MenuItem0461.Click, AddressOf MenuItem0461_Click
        AddHandler Me.MenuItem0462.Click, AddressOf MenuItem0462_Click
        'MNU ارزيابي
        AddHandler Me.MenuItem0471.Click, AddressOf MenuItem0471_Click
        AddHandler Me.MenuItem0472.Click, AddressOf MenuItem0472_Click
        'MNU امانات و اجاره بها 
        AddHandler Me.MenuItem0481.Click, AddressOf MenuItem0481_Click
        AddHandler Me.MenuItem0482.Click, AddressOf MenuItem0482_Click
        'MNU  جستجو 
        AddHandler Me.MenuItem025.Click, AddressOf MenuItem025_Click
        'MNU تنظیمات
        AddHandler Me.MenuItem0110.Click, AddressOf MenuItem0110_Click
        AddHandler Me.MenuItem0111.Click, AddressOf MenuItem0111_Click
        AddHandler Me.MenuItem0112.Click, AddressOf MenuItem0112_Click
        AddHandler Me.MenuItem0113.Click, AddressOf MenuItem0113_Click
        AddHandler Me.MenuItem0114.Click, AddressOf MenuItem0114_Click
        AddHandler Me.MenuItem0115.Click, AddressOf MenuItem0115_Click
        'MNU کارتابل مناقصات و مزايدات
        AddHandler Me.MenuItem0161.Click, AddressOf MenuItem0161_Click
        AddHandler Me.MenuItem0162.Click, AddressOf MenuItem0162_Click
        'MNU مرتب سازی
        AddHandler Me.MenuItem060.Click, AddressOf MenuItem060_Click
        'MNU پشتيباني
        AddHandler Me.MenuItem064.Click, AddressOf MenuItem064_Click

        'MNU بازیابی 
        AddHandler Me.MenuItem071.Click, AddressOf MenuItem071_Click
        'MNU ماشين حساب
        AddHandler Me.MenuItem057.Click, AddressOf MenuItem057_Click
        'MNU یاداشت های روزانه 
        AddHandler Me.MenuItem052.Click, AddressOf MenuItem052_Click

        'MNU پشتيباني
        AddHandler Me.MenuItem17.Click, AddressOf MenuItem17_Click
        AddHandler Me.MenuItem055.Click, AddressOf MenuItem055_Click
        AddHandler Me.MenuItem056.Click, AddressOf MenuItem056_Click
        AddHandler Me.MenuItem054.Click, AddressOf MenuItem054_Click
        'MNU توابع اقتصادي 
        AddHandler Me.MenuItem053.Click, AddressOf MenuItem053_Click

        'MNU شناسايي
        AddHandler Me.MenuItem058.Click, AddressOf MenuItem058_Click
        'ConnectionEntry
        AddHandler Me.MenuItem059.Click, AddressOf MenuItem059_Click

        'MNU پنجره
        AddHandler Me.MenuItem061.Click, AddressOf Me.MenuItem061_Click
        AddHandler Me.MenuItem062.Click, AddressOf Me.MenuItem062_Click
        AddHandler Me.MenuItem063.Click, AddressOf Me.MenuItem063_Click

        'MNU  بستن تمامي پنجره ها
        AddHandler Me.MenuItem065.Click, AddressOf Me.MenuItem065_Click
        'MNU خروج 
        AddHandler Me.MenuItem28.Click, AddressOf Me.MenuItem28_Click

        'ToolStrip
        '----------------------
        AddHandler Me.TMenuItem051.Click, AddressOf MenuItem17_Click
        ' The toolbar buttons reuse the menu handlers, so a toolbar click and the matching menu
        ' click run the same code; TMenuItem051 is routed to MenuItem17_Click.
        AddHandler Me.TMenuItem055.Click, AddressOf MenuItem055_Click
        AddHandler Me.TMenuItem056.Click, AddressOf MenuItem056_Click
        'MNU راهنما
        AddHandler Me.MenuItem011.Click, AddressOf MenuItem011_Click
        AddHandler Me.TMenuItem011.Click, AddressOf MenuItem011_Click
        AddHandler Me.TMenuItem054.Click, AddressOf MenuItem054_Click
        AddHandler Me.TMenuItem28.Click, AddressOf MenuItem28_Click

        AddHandler Me.MenuItem291.Click, AddressOf MenuItem291_Click
        'RunFromSupport
        AddHandler Me.MenuNotifyExit.Click, AddressOf MenuItem28_Click
        ' The notify-icon menu entries follow the same pattern: the exit entry runs the same exit
        ' dialog flow as the main menu exit.
        AddHandler Me.MenuNotifyOutMemory.Click, AddressOf MenuNotifyOutMemory_Click

    End Sub

    ''' <summary>
    ''' RemoveHandler takes off one subscription per call, so this must run once for each call of
    ''' RegisterMenuHandlers to leave the items with no handlers; removing a handler that was never
    ''' added does nothing.
    ''' </summary>
    Private Sub UnregisterMenuHandlers()
        '  ----------------------------سامانه بروز رساني نرم افزار---------------------------------------------
        RemoveHandler MnuFindNewVersion.Click, AddressOf MnuFindNewVersion_Click

        'MNU همکاران  
        RemoveHandler Me.MenuItem0135.Click, AddressOf MenuItem0135_Click
        RemoveHandler Me.MenuItem0134.Click, AddressOf MenuItem0134_Click
        RemoveHandler Me.MenuItem0133.Click, AddressOf MenuItem0133_Click
        RemoveHandler Me.MenuItem0132.Click, AddressOf MenuItem0132_Click
        RemoveHandler Me.MenuItem0131.Click, AddressOf MenuItem0131_Click

        'MNU ابزار
        RemoveHandler Me.MenuItem0137.Click, AddressOf MenuItem0137_Click
        RemoveHandler Me.MenuItem012.Click, AddressOf MenuItem012_Click
        RemoveHandler Me.MenuItem014.Click, AddressOf MenuItem014_Click
        RemoveHandler Me.MenuItem015.Click, AddressOf MenuItem015_Click
        RemoveHandler Me.MenuItem017.Click, AddressOf MenuItem017_Click

        'MNU مسئولين
        RemoveHandler Me.MenuItem0181.Click, AddressOf Me.MenuItem0181_Click
        RemoveHandler Me.MenuItem0182.Click, AddressOf Me.MenuItem0182_Click
        'MNU تنظیمات
        RemoveHandler Me.MenuItem019.Click, AddressOf Me.MenuItem019_Click
        'MNU صورتحساب
        RemoveHandler Me.MenuItem0211.Click, AddressOf Me.MenuItem0211_Click
        RemoveHandler Me.MenuItem0212.Click, AddressOf Me.MenuItem0212_Click
        RemoveHandler Me.MenuItem0213.Click, AddressOf Me.MenuItem0213_Click
        RemoveHandler Me.MenuItem0214.Click, AddressOf Me.MenuItem0214_Click
        RemoveHandler Me.MenuItem022.Click, AddressOf Me.MenuItem022_Click
        'MNU درآمد هاي مالک
        RemoveHandler Me.MenuItem023.Click, AddressOf Me.MenuItem023_Click
        RemoveHandler Me.MenuItem0241.Click, AddressOf MenuItem0241_Click
        RemoveHandler Me.MenuItem0242.Click, AddressOf MenuItem0242_Click
        RemoveHandler Me.MenuItem0243.Click, AddressOf MenuItem0243_Click
        RemoveHandler Me.MenuItem0244.Click, AddressOf MenuItem0244_Click
        'MNU جستجو 
        RemoveHandler Me.MenuItem025.Click, AddressOf Me.MenuItem025_Click
        'MNU کنترل اسناد
        RemoveHandler Me.MenuItem032.Click, AddressOf Me.MenuItem032_Click
        'MNU مدارک دردست تهيه
        RemoveHandler Me.MenuItem033.Click, AddressOf MenuItem033_Click
        RemoveHandler Me.MenuItem0311.Click, AddressOf MenuItem0311_Click
        RemoveHandler Me.MenuItem0312.Click, AddressOf MenuItem0312_Click
        RemoveHandler Me.MenuItem0313.Click, AddressOf MenuItem0313_Click
        RemoveHandler Me.MenuItem0314.Click, AddressOf MenuItem0314_Click
        RemoveHandler Me.MenuItem0315.Click, AddressOf MenuItem0315_Click
        'MNU املاک و اجاره ها
        RemoveHandler Me.MenuItem0341.Click, AddressOf MenuItem0341_Click
        RemoveHandler Me.MenuItem0342.Click, AddressOf MenuItem0342_Click
        RemoveHandler Me.MenuItem0343.Click, AddressOf MenuItem0343_Click
        RemoveHandler Me.MenuItem0344.Click, AddressOf MenuItem0344_Click
        RemoveHandler Me.MenuItem0346.Click, AddressOf MenuItem0346_Click
        RemoveHandler Me.MenuItem0348.Click, AddressOf MenuItem0348_Click
        'MNU پشتيباني
        RemoveHandler Me.MenuItem0411.Click, AddressOf MenuItem0411_Click
        RemoveHandler Me.MenuItem0412.Click, AddressOf MenuItem0412_Click
        'MNU تعمير
        RemoveHandler Me.MenuItem0421.Click, AddressOf MenuItem0421_Click
        RemoveHandler Me.MenuItem0422.Click, AddressOf MenuItem0422_Click
        'MNU حسابداري
        RemoveHandler Me.MenuItem043.Click, AddressOf MenuItem043_Click
        RemoveHandler Me.MenuItem0441.Click, AddressOf MenuItem0441_Click
        RemoveHandler Me.MenuItem0442.Click, AddressOf MenuItem0442_Click
        'MNU اشياء اجتماعي و فرهنگي
        RemoveHandler Me.MenuItem0461.Click, AddressOf MenuItem0461_Click
        RemoveHandler Me.MenuItem0462.Click, AddressOf MenuItem0462_Click
        'MNU ارزيابي 
        RemoveHandler Me.MenuItem0471.Click, AddressOf MenuItem0471_Click
        RemoveHandler Me.MenuItem0472.Click, AddressOf MenuItem0472_Click
        'MNU امانات و اجاره بها 
        RemoveHandler Me.MenuItem0481.Click, AddressOf MenuItem0481_Click
        RemoveHandler Me.MenuItem0482.Click, AddressOf MenuItem0482_Click
        'MNU تنظیمات
        RemoveHandler Me.MenuItem0110.Click, AddressOf MenuItem0110_Click
        RemoveHandler Me.MenuItem0111.Click, AddressOf MenuItem0111_Click
        RemoveHandler Me.MenuItem0112.Click, AddressOf MenuItem0112_Click
        RemoveHandler Me.MenuItem0113.Click, AddressOf MenuItem0113_Click
        RemoveHandler Me.MenuItem0114.Click, AddressOf MenuItem0114_Click
        RemoveHandler Me.MenuItem0115.Click, AddressOf MenuItem0115_Click

        'MNU کارتابل مناقصات و مزايدات
        RemoveHandler Me.MenuItem0161.Click, AddressOf MenuItem0161_Click
        RemoveHandler Me.MenuItem0162.Click, AddressOf MenuItem0162_Click
        'MNU مرتب سازي
        RemoveHandler Me.MenuItem060.Click, AddressOf MenuItem060_Click
        'MNU پشتيباني
        RemoveHandler Me.MenuItem064.Click, AddressOf MenuItem064_Click
        'MNU راهنما
        RemoveHandler Me.MenuItem011.Click, AddressOf MenuItem011_Click
        'MNU بازیابی 
        RemoveHandler Me.MenuItem071.Click, AddressOf MenuItem071_Click
        'MNU ماشين حساب
        RemoveHandler Me.MenuItem057.Click, AddressOf MenuItem057_Click
        'MNU یاداشت های روزانه 
        RemoveHandler Me.MenuItem052.Click, AddressOf MenuItem052_Click

        'MNU پشتيباني
        RemoveHandler Me.MenuItem17.Click, AddressOf MenuItem17_Click
        RemoveHandler Me.MenuItem055.Click, AddressOf MenuItem055_Click
        RemoveHandler Me.MenuItem056.Click, AddressOf MenuItem056_Click
        RemoveHandler Me.MenuItem054.Click, AddressOf MenuItem054_Click
        'MNU توابع اقتصادي 
        RemoveHandler Me.MenuItem053.Click, AddressOf MenuItem053_Click

        'MNU شناسايي
        RemoveHandler Me.MenuItem058.Click, AddressOf MenuItem058_Click
        'ConnectionEntry
        RemoveHandler Me.MenuItem059.Click, AddressOf MenuItem059_Click

        'MNU پنجره
        RemoveHandler Me.MenuItem061.Click, AddressOf Me.MenuItem061_Click
        RemoveHandler Me.MenuItem062.Click, AddressOf Me.MenuItem062_Click
        RemoveHandler Me.MenuItem063.Click, AddressOf Me.MenuItem063_Click

        'MNU  بستن تمامي پنجره ها
        RemoveHandler Me.MenuItem065.Click, AddressOf Me.MenuItem065_Click
        'MNU خروج 
        RemoveHandler Me.MenuItem28.Click, AddressOf Me.MenuItem28_Click

        'ToolStrip
        '----------------------
        RemoveHandler Me.TMenuItem051.Click, AddressOf MenuItem17_Click
        RemoveHandler Me.TMenuItem055.Click, AddressOf MenuItem055_Click
        RemoveHandler Me.TMenuItem056.Click, AddressOf MenuItem056_Click
        RemoveHandler Me.TMenuItem011.Click, AddressOf MenuItem011_Click
        RemoveHandler Me.TMenuItem054.Click, AddressOf MenuItem054_Click
        RemoveHandler Me.TMenuItem28.Click, AddressOf MenuItem28_Click
        RemoveHandler Me.MenuItem291.Click, AddressOf MenuItem291_Click
        'RunFromSupport
        RemoveHandler Me.MenuNotifyExit.Click, AddressOf MenuItem28_Click
        RemoveHandler Me.MenuNotifyOutMemory.Click, AddressOf MenuNotifyOutMemory_Click

    End Sub
    '''<summary>
    '''گرفتن اشياء به هنگام خروج بدون توقف در برنامه
    '''</summary>
    '''<param name="ExitModel">مدل خروج</param>
    '''<returns>بازگشت درست يا نادرست</returns>
    Function BackupAndReturn(ByVal ExitModel As CssEnum.ExitModel) As Boolean
        Dim ResultUpdate As ResultBack.PublicResultBackProfessional
        ' The user's state is set to disconnected first, using the connection string read from the
        ' application settings. The backup is launched only when this update reports success and
        ' no error.
        ResultUpdate = UserOperation.UserOperation.UpdateUserPropertyStateDisConnect(Me.GetSetNewUser, New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)
        ' Both flags are checked: Result must be True and ResultError False, so a successful call
        ' that carries an error flag still stops here.
        If ResultUpdate.Result And Not ResultUpdate.ResultError Then

            Try
                Dim ObjDesign As New RequireClass.DesignClass
                Dim FileDesign As SaveItem.PublicCustomizeSaveItem
                ' The saved design settings give the shared default save path. If the path is
                ' Nothing, the Length check below throws and the Catch shows the error, so no
                ' backup starts.
                FileDesign = ObjDesign.LoadEditableData(ConnStr)
                DBManagement.DefaultPathToSave = FileDesign.SharePathToDefault
                ' Paths longer than four characters get a backslash appended before the closing
                ' quote; for example "D:\Backup" (9 characters) is passed as "D:\Backup\", while
                ' "D:\" (3 characters) is passed unchanged.
                If DBManagement.DefaultPathToSave.Length > 4 Then
                    ' Each of the five arguments is wrapped in double quotes so that paths with
                    ' spaces stay one argument: the fixed literal, the CreateCompany result, the
                    ' save path, the exit model's value and this program's executable name. Wait
                    ' is False, so Shell returns at once and does not wait for the backup.
                    Shell("""" & Application.StartupPath & "\WinBackupOperation.exe"" " & """" & "111111111111111111111111111111111111111111" & """" & " " & """" & CreateCompany(DBManagement.DBName, Me.Tag.IdCompany) & """" & " " & """" & DBManagement.DefaultPathToSave & "\" & """" & " " & """" & ExitModel & """" & " " & """" & My.Application.Info.AssemblyName & ".exe" & """", AppWinStyle.NormalFocus, False)
                Else
                    Shell("""" & Application.StartupPath & "\WinBackupOperation.exe"" " & """" & "111111111111111111111111111111111111111111" & """" & " " & """" & CreateCompany(DBManagement.DBName, Me.Tag.IdCompany) & """" & " " & """" & DBManagement.DefaultPathToSave & """" & " " & """" & ExitModel & """" & " " & """" & My.Application.Info.AssemblyName & ".exe" & """", AppWinStyle.NormalFocus, False)
                End If

                ' The timers are stopped before the forms close so that their ticks do not run
                ' while child forms and the user state are being torn down.
                TimerConnect.Enabled = False
                TimerCheckActiveUser.Enabled = False
                TimerLD.Enabled = False
                ' Child forms close first, then the user's state is deleted, and only then is the
                ' flag set and this form closed; closing handlers therefore run with the state
                ' already deleted and ExitByCancelLogin True.
                Call CloseAllForm()
                Call DeleteStateOfUser()
                ExitByCancelLogin = True
                Me.Close()
                ' True is returned only on this path. On any exception, or when the state update
                ' fails, the function ends without an assignment and returns the default, False.
                BackupAndReturn = True
            Catch
                ' The catch-all reports through the Err object, so the message shows both the
                ' description and the error number from whichever step failed, Shell included.
                DialogDescription.Show.ErrorMsgBox(Err.Description & ": " & Err.Number, True, "بروز خطا در هنگام بازيابي اطلاعات مربوط به نرم افزار پشتيباني")
            End Try
        Else
            ' ResultUpdate.Obj carries the detail from the failed update; nothing is launched and
            ' the form stays open.
            DialogDescription.Show.ErrorMsgBox(ResultUpdate.Obj, True, "به دليل بروز خطا در هنگام بروز رساني وضعيت كاربر امكان ادامه عمليات وجود ندارد.")
        End If

    End Function
    Private Function GetFormMenuItems() As ArrayList
        Dim FormType As Type = Me.GetType()
        ' DeclaredOnly with Instance and NonPublic returns only the non-public instance fields
        ' declared on the form's runtime type itself, not those inherited from a base form.
        Dim fis As FieldInfo() = FormType.GetFields(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim items As New ArrayList()
        For Each fi As FieldInfo In fis

            ' The match is on the simple type name, so a class derived from ToolStripMenuItem is
            ' not picked up, and a field whose value is Nothing still adds a Nothing entry.
            If fi.FieldType.Name = "ToolStripMenuItem" Then
                ' The name comparison is exact and case-sensitive; only a field named exactly
                ' ShareMenu is skipped.
                If fi.Name <> "ShareMenu" Then
                    items.Add(fi.GetValue(Me))

                End If
            End If

        Next fi
        ' The list is built fresh on each call, and entries keep the order in which reflection
        ' returned the fields.
        Return items
    End Function
    Private Sub CreateTabPage()
        ' BeginInit and EndInit group the property changes so that the manager applies them
        ' together instead of after each assignment.
        UltraTabbedMdiManager1.BeginInit()
        UltraTabbedMdiManager1.UseMnemonics = True
        UltraTabbedMdiManager1.ViewStyle = Infragistics.Win.UltraWinTabbedMdi.ViewStyle.Office2007
        UltraTabbedMdiManager1.ShowToolTips = False
        UltraTabbedMdiManager1.Appearance.BackColor = Color.FromKnownColor(KnownColor.GradientInactiveCaption)
        UltraTabbedMdiManager1.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
        UltraTabbedMdiManager1.TabGroupSettings.TabStyle = Infragistics.Win.UltraWinTabs.TabStyle.Office2007
        UltraTabbedMdiManager1.TabGroupSettings.ShowTabListButton = Infragistics.Win.DefaultableBoolean.False
        UltraTabbedMdiManager1.Cursor = Cursors.Hand
        UltraTabbedMdiManager1.TabGroupSettings.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
        UltraTabbedMdiManager1.EndInit()
        UltraTabbedMdiManager1.Enabled = True
        ' While the tabbed MDI manager is enabled, the cascade and tile commands are turned off
        ' and only the tab layout is used.
        MenuItem061.Enabled = False
        MenuItem062.Enabled = False
        MenuItem063.Enabled = False
    End Sub

    Private Sub clearacc()
        ' Clearing the groups first means this routine rebuilds the explorer bar from scratch each
        ' time it runs, instead of adding to the groups already there.
        Me.InfraExplorerBar.Groups.Clear()
        Me.InfraExplorerBar.Dock = DockStyle.Right
        Me.InfraExplorerBar.BringToFront()
        InfraExplorerBar.Style = DesignClass.GetSetUltraExplorerBarStyle
        Me.InfraExplorerBar.Location = New System.Drawing.Point(0, 0)
        InfraExplorerBar.ViewStyle = DesignClass.GetSetUltraExplorerBarViewStyle
        Me.InfraExplorerBar.Name = "AcclExpBar"
        Me.InfraExplorerBar.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        ' The bar starts 250 pixels wide and can be narrowed only down to 150; the minimum height
        ' of 0 leaves its height unconstrained.
        Me.InfraExplorerBar.Size = New System.Drawing.Size(250, 204)
        Me.InfraExplorerBar.MinimumSize = New System.Drawing.Size(150, 0)
        Me.InfraExplorerBar.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.InfraExplorerBar.TabIndex = 1
        InfraExplorerBar.ImageListLarge = ilsTitleIcons
        InfraExplorerBar.ItemSettings.Indent = 0
        InfraExplorerBar.ItemSettings.HotTrackBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        InfraExplorerBar.ItemSettings.HotTracking = Infragistics.Win.DefaultableBoolean.True
        InfraExplorerBar.ItemSettings.HotTrackStyle = Infragistics.Win.UltraWinExplorerBar.ItemHotTrackStyle.InsideEdge

        ' A new Appearance object is assigned to the bar, right-aligning the image and text to
        ' match the right-to-left layout set above.
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        appearance1.ImageHAlign = Infragistics.Win.HAlign.Right
        appearance1.TextHAlign = Infragistics.Win.HAlign.Right
        appearance1.Image = Nothing
        appearance1.ForeColor = Color.Blue
        InfraExplorerBar.ItemSettings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
        InfraExplorerBar.ItemSettings.MaxLines = 10
        InfraExplorerBar.Appearance = appearance1
        ToolStrip1.Cursor = Cursors.Hand
        mnuMain.Cursor = Cursors.Hand
        GetFormMenuItems()
        ' SetEventHandlers receives the main menu strip; the bar's groups are collapsed only after
        ' it returns, so any groups it adds also start collapsed.
        SetEventHandlers(mnuMain)
        InfraExplorerBar.Groups.CollapseAll()
    End Sub

    Private Sub ReloadCurrentACC()
        ' The styles are re-read from DesignClass so the bar follows changed settings; any
        ' exception is swallowed and the bar keeps whatever style it had.
        Try
            InfraExplorerBar.Style = DesignClass.GetSetUltraExplorerBarStyle
            InfraExplorerBar.ViewStyle = DesignClass.GetSetUltraExplorerBarViewStyle
        Catch ex As Exception

        End Try
    End Sub


End Class
