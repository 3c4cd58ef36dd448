' Menu handlers of the main MDI window. Most of them follow one path: show the wait cursor, and if
' CheckAvailableForm returns False for the child form's class name, create that form, give it the
' current user name from Tag and the shared GetSetNewSalId value, make it a maximized MDI child,
' show it, and repaint mnuMain. Two handlers, the commission-rate form and the definitive-date
' form, first read from the database which user holds that form's edit marker. They open the form
' only when the marker is free or already held by the current user, and they claim it before the
' form appears. One handler marks the user as disconnected, starts RestoreProject.exe, stops the
' timers, closes the child forms and closes this window. The remaining handlers show help and the
' about box.
Imports DialogDescription.Show
Imports RequireClass
Imports RequireClass.UserOperation.UserOperation
Imports RequireClass.ResultBack
Imports SoftManagement
Imports RequireClass.SaveItem
Imports RequireClass.DBManagement
Imports WinAppXml

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Property"
#End Region

#Region "Menu Item Click"
    ''' <summary>
    ''' Typical opener: when CheckAvailableForm returns True for "FrmNama", no instance is created
    ''' and only the cursor is reset.
    ''' </summary>
    Private Sub MenuItem015_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmNama") Then
            Dim Nama As New BasicData.FrmNama
            ' Every property is set before Show, so the child already has the user name, parent
            ' and year id when its Load event runs during the first Show.
            Nama.GetSetUserName = Tag.UserName
            ' MdiParent is assigned before Show so the form opens inside this window rather than
            ' as a separate top-level window.
            Nama.MdiParent = Me
            Nama.WindowState = FormWindowState.Maximized
            Nama.GetSetNewSalId = GetSetNewSalId
            Nama.Show()
            ' Repaints the main menu after the new child has been shown.
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem017_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        Dim Nerkh1 As BasicData.FrmNerkh1
        If Not CheckAvailableForm("FrmNerkh1") Then
            Nerkh1 = New BasicData.FrmNerkh1
            Nerkh1.GetSetUserName = Tag.UserName
            Nerkh1.MdiParent = Me
            Nerkh1.WindowState = FormWindowState.Maximized
            Nerkh1.GetSetNewSalId = GetSetNewSalId
            ' FindFlagForNerkh returns a result object whose Obj carries FlagForNerkh and
            ' UserEditorForNerkh. The form is handled further only when Result is True and
            ' ResultError is False; otherwise the handler falls through to the cursor reset
            ' without showing it.
            Dim Result = (New FindItem).FindFlagForNerkh(ConnStr)
            If Result.Result And Not Result.ResultError Then
                ' Three cases. If the flag is False, no one holds the form, so it is claimed and
                ' opened. If the flag is True and the holder equals Tag.UserName, the current user
                ' reopens it. If another user holds it, that user is named in a message. For
                ' example, when user B clicks while the flag is True with user A as editor, B gets
                ' the message and the form is disposed.
                If Result.Obj.FlagForNerkh = False Then
                    ' UpdateFlagForNerkh runs before Show, so the marker is already claimed in the
                    ' database while the form is open. It is also called when the current user
                    ' already holds the marker.
                    UpdateFlagForNerkh()
                    Nerkh1.Show()
                    mnuMain.Refresh()
                ElseIf Result.Obj.FlagForNerkh = True And _
                    Result.Obj.UserEditorForNerkh = Tag.UserName Then
                    UpdateFlagForNerkh()
                    Nerkh1.Show()
                    mnuMain.Refresh()
                Else
                    ' The cursor is reset here because Exit Sub below skips the reset at the end
                    ' of the method.
                    Cursor = Cursors.Default
                    ' The holder's name is concatenated directly between the two Persian text
                    ' parts, with no added spaces.
                    InfoMsgBox("فرم نرخ كميسيون توسط كاربر" & Result.Obj.UserEditorForNerkh & "فعال مي باشد.")
                    ' The instance was created but never shown, so it is disposed before leaving.
                    Nerkh1.Dispose()
                    Exit Sub
                End If
            End If
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0181_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmFacility") Then
            Dim Facility As New BasicData.FrmFacility
            Facility.GetSetUserName = Tag.UserName
            Facility.MdiParent = Me
            Facility.WindowState = FormWindowState.Maximized
            Facility.GetSetNewSalId = GetSetNewSalId
            Facility.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub MenuItem0182_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmFacilityDetails") Then
            Dim FacilityDetails As New BasicData.FrmFacilityDetails
            FacilityDetails.GetSetUserName = Tag.UserName
            FacilityDetails.MdiParent = Me
            FacilityDetails.WindowState = FormWindowState.Maximized
            FacilityDetails.GetSetNewSalId = GetSetNewSalId
            FacilityDetails.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem019_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmKarbari") Then
            Dim Karbari As New BasicData.FrmKarbari
            Karbari.GetSetUserName = Tag.UserName
            Karbari.MdiParent = Me
            Karbari.WindowState = FormWindowState.Maximized
            Karbari.GetSetNewSalId = GetSetNewSalId
            Karbari.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The sales entry forms (0211–0214) and the purchase forms (0241–0244) use the same open-once
    ''' pattern. Only the InputData form class and the name checked differ.
    ''' </summary>
    Private Sub MenuItem0211_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmForosh") Then
            Dim Foroosh As New InputData.FrmForosh
            Foroosh.GetSetUserName = Tag.UserName
            Foroosh.MdiParent = Me
            Foroosh.WindowState = FormWindowState.Maximized
            Foroosh.GetSetNewSalId = GetSetNewSalId
            Foroosh.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub MenuItem0212_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmForoshVam") Then
            Dim ForoshVam As New InputData.FrmForoshVam
            ForoshVam.GetSetUserName = Tag.UserName
            ForoshVam.MdiParent = Me
            ForoshVam.WindowState = FormWindowState.Maximized
            ForoshVam.GetSetNewSalId = GetSetNewSalId
            ForoshVam.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub MenuItem0213_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmForoshPhone") Then
            Dim ForoshPho As New InputData.FrmForoshPhone
            ForoshPho.GetSetUserName = Tag.UserName
            ForoshPho.MdiParent = Me
            ForoshPho.WindowState = FormWindowState.Maximized
            ForoshPho.GetSetNewSalId = GetSetNewSalId
            ForoshPho.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub MenuItem0214_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmForoshSarGhofli") Then
            Dim ForoshSar As New InputData.FrmForoshSarGhofli
            ForoshSar.GetSetUserName = Tag.UserName
            ForoshSar.MdiParent = Me
            ForoshSar.WindowState = FormWindowState.Maximized
            ForoshSar.GetSetNewSalId = GetSetNewSalId
            ForoshSar.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem0241_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmKharid") Then
            Dim Kharid As New InputData.FrmKharid
            Kharid.GetSetUserName = Tag.UserName
            Kharid.MdiParent = Me
            Kharid.WindowState = FormWindowState.Maximized
            Kharid.GetSetNewSalId = GetSetNewSalId
            Kharid.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub MenuItem0242_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        ' The string passed to CheckAvailableForm is spelled exactly like the class FrmKharidhVam;
        ' the two must stay identical for the check to match.
        If Not CheckAvailableForm("FrmKharidhVam") Then
            Dim KharidhVam As New InputData.FrmKharidhVam
            KharidhVam.GetSetUserName = Tag.UserName
            KharidhVam.MdiParent = Me
            KharidhVam.WindowState = FormWindowState.Maximized
            KharidhVam.GetSetNewSalId = GetSetNewSalId
            KharidhVam.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub MenuItem0243_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmKharidPhone") Then
            Dim KharidPhone As New InputData.FrmKharidPhone
            KharidPhone.GetSetUserName = Tag.UserName
            KharidPhone.MdiParent = Me
            KharidPhone.WindowState = FormWindowState.Maximized
            KharidPhone.GetSetNewSalId = GetSetNewSalId
            KharidPhone.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub MenuItem0244_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmKharidSarGhofli") Then
            Dim KharidSar As New InputData.FrmKharidSarGhofli
            KharidSar.GetSetUserName = Tag.UserName
            KharidSar.MdiParent = Me
            KharidSar.WindowState = FormWindowState.Maximized
            KharidSar.GetSetNewSalId = GetSetNewSalId
            KharidSar.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Pre-sale, lease and lease-order forms follow the same pattern as the other InputData
    ''' openers.
    ''' </summary>
    Private Sub MenuItem022_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmPishForoosh") Then
            Dim PishForoosh As New InputData.FrmPishForoosh
            PishForoosh.GetSetUserName = Tag.UserName
            PishForoosh.MdiParent = Me
            PishForoosh.WindowState = FormWindowState.Maximized
            PishForoosh.GetSetNewSalId = GetSetNewSalId
            PishForoosh.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub MenuItem023_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmRahn_Ejare") Then
            Dim Rahn_Ejare As New InputData.FrmRahn_Ejare
            Rahn_Ejare.GetSetUserName = Tag.UserName
            Rahn_Ejare.MdiParent = Me
            Rahn_Ejare.WindowState = FormWindowState.Maximized
            Rahn_Ejare.GetSetNewSalId = GetSetNewSalId
            Rahn_Ejare.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub MenuItem025_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmRahn_EjareOrder") Then
            Dim Rahn_EjareOrder As New InputData.FrmRahn_EjareOrder
            Rahn_EjareOrder.GetSetUserName = Tag.UserName
            Rahn_EjareOrder.MdiParent = Me
            Rahn_EjareOrder.WindowState = FormWindowState.Maximized
            Rahn_EjareOrder.GetSetNewSalId = GetSetNewSalId
            Rahn_EjareOrder.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The help navigator is switched to the table of contents, and then an F1 keystroke is
    ''' simulated. The HelpProvider's F1 handling therefore opens help on its contents page.
    ''' </summary>
    Private Sub MenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub
    Private Sub MenuItem071_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shown modally, so the main window is blocked until the about box closes.
        Dim frmAbout As New frmAbout
        frmAbout.ShowDialog()
    End Sub
    ''' <summary>
    ''' The user's disconnected state is written first. This call uses the connection string read
    ''' from the ProjectSecurity configuration, not ConnStr. Everything after it depends on that
    ''' update succeeding.
    ''' </summary>
    Private Sub MenuItem057_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim StateChange As PublicResultBackProfessional
        StateChange = UpdateUserPropertyStateDisConnect(GetSetNewUser, _
                (New ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value)
        If StateChange.Result And Not StateChange.ResultError Then
            Try
                Dim DC As New RequireClass.DesignClass

                ' LoadEditableData returns the saved design settings; only SharePathToDefault is
                ' used, and it becomes the path argument for RestoreProject.exe.
                Dim DCSave As PublicCustomizeSaveItem = DC.LoadEditableData(ConnStr)
                DefaultPathToSave = DCSave.SharePathToDefault
                ' Paths longer than four characters get a backslash appended before the closing
                ' quote, while shorter ones are passed unchanged. For example, a nine-character
                ' path such as D:\Backup is passed as D:\Backup\, but D:\ is passed as it is.
                If DefaultPathToSave.Length > 4 Then
                    ' RestoreProject.exe receives four quoted arguments: a fixed token, the
                    ' company database name from CreateCompany(DBName, IdCompany), the share path,
                    ' and this application's executable file name. Shell returns as soon as the
                    ' process starts, so the shutdown below runs while the restore tool is still
                    ' starting.
                    Shell("""" & Application.StartupPath & "\RestoreProject.exe"" " & """111111111111111111111111111111111111111111"" """ & _
                          CreateCompany(DBName, CDec(Tag.IdCompany)) & """ """ & DefaultPathToSave & "\" & """ """ & _
                          My.Application.Info.AssemblyName & ".exe""", AppWinStyle.NormalFocus)
                Else
                    Shell("""" & Application.StartupPath & "\RestoreProject.exe"" " & """111111111111111111111111111111111111111111"" """ & _
                          CreateCompany(DBName, CDec(Tag.IdCompany)) & """ """ & DefaultPathToSave & """ """ & _
                          My.Application.Info.AssemblyName & ".exe""", AppWinStyle.NormalFocus)
                End If

            Catch
                ' A failure to load the settings or start the tool is only reported. The shutdown
                ' steps after the Try block still run, so the user is logged out either way.
                ErrorMsgBox(Err.Description & ": " & Err.Number, True, _
                    "بروز خطا در هنگام بازيابي اطلاعات مربوط به نرم افزار بازنشاني")
            End Try

            ' All three timers are stopped before the forms are closed, so none of them fires
            ' during the shutdown.
            TimerConnect.Enabled = False
            TimerCheckActiveUser.Enabled = False
            TimerLD.Enabled = False
            CloseAllForm()
            DeleteStateOfUser()
            ' Set before Me.Close, so the flag is already True when this form's closing code runs.
            ExitByCancelLogin = True
            Me.Close()
        Else
            ' The user-state update failed. StateChange.Obj is shown as the error detail, and the
            ' application stays open with the user still logged in.
            ErrorMsgBox(StateChange.Obj, True, _
               "به دليل بروز خطا در هنگام بروز رساني وضعيت كاربر امكان ادامه عمليات وجود ندارد.")
        End If
    End Sub

    ''' <summary>
    ''' Unlike the MDI openers, this form is shown modally with ShowDialog and has no MdiParent. It
    ''' is guarded by the editor marker read through FindUserEditorForDateGhati.
    ''' </summary>
    Private Sub MenuItem059_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        Dim NewDateGhati As InputData.FrmNewDateGhati
        Dim ResultSearch As PublicResultBackProfessional
        If Not CheckAvailableForm("FrmNewDateGhati") Then
            NewDateGhati = New InputData.FrmNewDateGhati
            NewDateGhati.GetSetUserName = Tag.UserName
            ResultSearch = (New FindItem).FindUserEditorForDateGhati(ConnStr)
            If ResultSearch.Result And Not ResultSearch.ResultError Then
                ' DBNull is tested first, so the string comparison in the ElseIf only ever sees a
                ' non-null editor value. A null editor means the form is free.
                If ResultSearch.Obj.UserEditor Is DBNull.Value Then
                    UpdateUserEditorForDateGheti()
                    ' The record found by the lookup is cast to PublicDateGhatiSaveItem and handed
                    ' to the form as its initial data.
                    NewDateGhati.GetSetProperties = CType(ResultSearch.Obj, PublicDateGhatiSaveItem)
                    NewDateGhati.GetSetNewSalId = GetSetNewSalId
                    ' ShowDialog blocks until the dialog closes, so mnuMain.Refresh runs only
                    ' after the user has finished with it.
                    NewDateGhati.ShowDialog()
                    mnuMain.Refresh()
                ElseIf ResultSearch.Obj.UserEditor = Tag.UserName Then
                    UpdateUserEditorForDateGheti()
                    NewDateGhati.GetSetNewSalId = GetSetNewSalId
                    NewDateGhati.GetSetProperties = CType(ResultSearch.Obj, PublicDateGhatiSaveItem)
                    NewDateGhati.ShowDialog()
                    mnuMain.Refresh()
                Else
                    ' Another user holds the marker. The cursor is reset before the message
                    ' because Exit Sub skips the final reset.
                    Cursor = Cursors.Default
                    ' The holder's name comes from Obj.UserEditor and is placed between the two
                    ' text parts without spaces.
                    InfoMsgBox("فرم ثبت تاريخ قطعي توسط كاربر" & ResultSearch.Obj.UserEditor & "فعال مي باشد.")
                    Exit Sub
                End If
            End If
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' In these registration openers GetSetNewSalId is assigned before MdiParent. The order is
    ''' harmless as long as every assignment stays before Show.
    ''' </summary>
    Private Sub MenuItem032_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmSabtePishForoosh") Then
            Dim SabtePishForoosh As New InputData.FrmSabtePishForoosh
            SabtePishForoosh.GetSetUserName = Tag.UserName
            SabtePishForoosh.GetSetNewSalId = GetSetNewSalId
            SabtePishForoosh.MdiParent = Me
            SabtePishForoosh.WindowState = FormWindowState.Maximized
            SabtePishForoosh.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens FrmSabteForooshRahnEjare once. If the check reports it already open, nothing new is
    ''' created.
    ''' </summary>
    Private Sub MenuItem033_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmSabteForooshRahnEjare") Then
            Dim SabteForooshRahnEjare As New InputData.FrmSabteForooshRahnEjare
            SabteForooshRahnEjare.GetSetUserName = Tag.UserName
            SabteForooshRahnEjare.GetSetNewSalId = GetSetNewSalId
            SabteForooshRahnEjare.MdiParent = Me
            SabteForooshRahnEjare.WindowState = FormWindowState.Maximized
            SabteForooshRahnEjare.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The property sale registration form uses the same open-once pattern and the same order of
    ''' assignments.
    ''' </summary>
    Private Sub MenuItem0311_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmSabteForooshMelk") Then
            Dim SabteForooshMelk As New InputData.FrmSabteForooshMelk
            SabteForooshMelk.GetSetUserName = Tag.UserName
            SabteForooshMelk.GetSetNewSalId = GetSetNewSalId
            SabteForooshMelk.MdiParent = Me
            SabteForooshMelk.WindowState = FormWindowState.Maximized
            SabteForooshMelk.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The check string "FrmSabteChangeMelk" must keep matching the class name
    ''' InputData.FrmSabteChangeMelk for the open-once test to work.
    ''' </summary>
    Private Sub MenuItem0312_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmSabteChangeMelk") Then
            Dim SabteChangemelk As New InputData.FrmSabteChangeMelk
            SabteChangemelk.GetSetUserName = Tag.UserName
            SabteChangemelk.GetSetNewSalId = GetSetNewSalId
            SabteChangemelk.MdiParent = Me
            SabteChangemelk.WindowState = FormWindowState.Maximized
            SabteChangemelk.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' This is the last opener. As in the others, the wait cursor set at the start is always reset
    ''' at the end, because no branch exits early.
    ''' </summary>
    Private Sub MenuItem0313_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        If Not CheckAvailableForm("FrmSabteForooshVam") Then
            Dim SabteForooshVam As New InputData.FrmSabteForooshVam
            SabteForooshVam.GetSetUserName = Tag.UserName
            SabteForooshVam.GetSetNewSalId = GetSetNewSalId
            SabteForooshVam.MdiParent = Me
            SabteForooshVam.WindowState = FormWindowState.Maximized
            SabteForooshVam.Show()
            mnuMain.Refresh()
        End If
        Cursor = Cursors.Default
    End Sub

#End Region

End Class
