' Mirrors the main MenuStrip into an Infragistics explorer bar, sends bar clicks back to the
' matching menu item, and runs the timers and background worker that keep checking the database
' connection, the lock device and the active user, closing the form when a check fails.
' SetEventHandlers builds one group per visible top-level item, and SetMenuItemHandlers adds a
' button for each qualifying leaf, storing the leaf's Name in the button's Tag. On an item click,
' the Tag is searched for through GetEventHandlers and GetMenuItemHandlers, the match lands in
' GetMenu, and it is clicked. selectedBar, selectedItem, ShareMenu and ShareCounter are shared
' across these handlers.
Imports System.Data.SqlClient
Imports DialogDescription.Show
Imports Infragistics.Win.UltraWinExplorerBar
Imports RequireClass
Imports WinConnectOperation

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Declare"


#End Region

    ''' <summary>
    ''' Recursive: a menu item with drop-down children passes each ToolStripMenuItem child down with
    ''' the key extended by "." and a 1-based counter, and a leaf becomes a button in mybar. For
    ''' example, in group "2", the third menu-item child gets key "2.3" and its first child gets
    ''' "2.3.1". Input that is not a ToolStripMenuItem adds nothing.
    ''' </summary>
    Private Sub SetMenuItemHandlers(ByVal mymnuItem As Object, ByVal mybar As UltraExplorerBarGroup, ByVal Key As String)

        If TypeOf mymnuItem Is ToolStripMenuItem Then
            Dim nextmenu As Object
            Dim subitmcount As Integer
            Dim objBarItm As UltraExplorerBarItem
            ' mymnuItem is typed Object, so DropDownItems, Text, Enabled and OwnerItem are
            ' resolved late-bound at run time.
            If mymnuItem.DropDownItems.Count > 0 Then

                subitmcount = 0

                For Each nextmenu In mymnuItem.DropDownItems
                    If (TypeOf nextmenu Is ToolStripMenuItem) Then
                        ' Only ToolStripMenuItem children advance the counter, so separators and
                        ' other strip items do not use up a number in the key.
                        subitmcount += 1
                        SetMenuItemHandlers(nextmenu, mybar, Key & "." & subitmcount)
                    End If
                Next
            Else
                ' A leaf becomes a button only if its text is not Nothing or "-", it is enabled
                ' and it has an OwnerItem. A top-level item with no drop-down therefore never
                ' produces a button.
                If mymnuItem.Text IsNot Nothing AndAlso (mymnuItem.Text <> "-") And mymnuItem.Enabled = True And (Not (mymnuItem.OwnerItem Is Nothing)) Then
                    objBarItm = New UltraExplorerBarItem
                    objBarItm.Text = mymnuItem.Text.Trim()
                    ' The Tag is the only link back to the menu: AcclExpBar_ItemClick searches the
                    ' menu for an item whose trimmed Name equals this value.
                    objBarItm.Tag = mymnuItem.Name.ToString.Trim
                    objBarItm.Key = Key
                    objBarItm.ToolTipText = mymnuItem.Text.Trim
                    objBarItm.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
                    objBarItm.Settings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.Dynamic
                    mybar.Items.Add(objBarItm)
                Else
                End If
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Clicking a group header selects that group and clears any selected item.
    ''' </summary>
    Private Sub AcclExpBar_BarClick(ByVal sender As Object, ByVal args As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles InfraExplorerBar.GroupClick
        selectedBar = args.Group
        selectedItem = Nothing
    End Sub

    Private Sub AcclExpBar_ItemClick(ByVal sender As Object, ByVal args As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles InfraExplorerBar.ItemClick

        selectedBar = args.Item.Group
        selectedItem = args.Item
        ' GetMenuItemHandlers increments ShareCounter for each enabled non-separator leaf it
        ' passes without a match, so it is reset before every search.
        ShareCounter = 0
        If Not (selectedItem Is Nothing) Then
            ' The search skips remaining children once GetMenu is set. A value left from an
            ' earlier click would stop the search and click the old item again.
            GetMenu = Nothing
            GetEventHandlers(Me.mnuMain, CType(selectedItem.Tag, String))
            If Not (GetMenu Is Nothing) Then
                ' PerformClick raises the menu item's own Click, so the bar reuses the menu's
                ' handlers instead of duplicating them.
                GetMenu.PerformClick()
                InfraExplorerBar.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Walks the visible top-level items and hands each to GetMenuItemHandlers. The result is left
    ''' in GetMenu, not returned. Any exception is swallowed, which leaves GetMenu as Nothing so the
    ''' caller clicks nothing.
    ''' </summary>
    Private Sub GetEventHandlers(ByVal menu As MenuStrip, ByVal MenuItemName As String)

        Try

            For Each mnuItem As ToolStripMenuItem In menu.Items
                If TypeOf mnuItem Is ToolStripMenuItem Then
                    If mnuItem.Visible = True Then
                        If (GetMenuItemHandlers(mnuItem, MenuItemName)) Then
                            Dim mnuItem2 As New MenuItem
                            mnuItem2.CloneMenu()
                        End If
                    End If
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search that stores a matching enabled leaf in GetMenu and returns True. A branch
    ''' returns False by default and ignores its recursive calls' results, so callers detect success
    ''' only through GetMenu.
    ''' </summary>
    Private Function GetMenuItemHandlers(ByVal mymnuItem As ToolStripMenuItem, ByVal MenuItemName As String) As Boolean

        Try
            If TypeOf mymnuItem Is ToolStripMenuItem Then
                Dim submnu As Object
                If mymnuItem.DropDownItems.Count > 0 Then

                    For Each submnu In mymnuItem.DropDownItems
                        ' Once a match has been stored, the remaining siblings are skipped.
                        If GetMenu Is Nothing Then
                            If (TypeOf submnu Is ToolStripMenuItem) Then
                                GetMenuItemHandlers(submnu, MenuItemName)
                            End If
                        End If
                    Next
                Else
                    If TypeOf mymnuItem Is ToolStripMenuItem Then
                        If (mymnuItem.Text <> "-") And mymnuItem.Enabled = True Then
                            ' Both sides are trimmed names, because SetMenuItemHandlers stored the
                            ' trimmed Name in the Tag.
                            If mymnuItem.Name.Trim() = MenuItemName Then
                                GetMenu = mymnuItem
                                Return True
                            Else
                                GetMenuItemHandlers = False
                            End If
                            ' Reached only when there is no match, since a match returns first.
                            ' ShareCounter ends as the number of enabled leaves examined before
                            ' the match.
                            ShareCounter += 1
                        End If
                    End If
                End If
            End If
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Shared result slot for the menu search, backed by the ShareMenu field.
    ''' </summary>
    Public Property GetMenu() As ToolStripMenuItem
        Get
            Return ShareMenu
        End Get
        Set(ByVal Value As ToolStripMenuItem)
            ShareMenu = Value
        End Set
    End Property

    ''' <summary>
    ''' The bar is hidden during population so groups are not drawn one by one, and it is shown
    ''' again only if it was visible before.
    ''' </summary>
    Private Sub SetEventHandlers(ByVal menu As MenuStrip)
        Dim visblae_Expbar As Boolean
        Dim mnuIndex As Integer
        Try
            visblae_Expbar = False
            If InfraExplorerBar.Visible = True Then
                InfraExplorerBar.Visible = False
                visblae_Expbar = True
            End If

            mnuIndex = 0
            For Each mnuItem As ToolStripMenuItem In menu.Items
                Dim objMenuHdr As New UltraExplorerBarGroup
                If TypeOf mnuItem Is ToolStripMenuItem Then
                    If mnuItem.Visible = True Then
                        objMenuHdr.Text = mnuItem.Text.Trim()
                        ' Only visible items are numbered: the third visible top-level item gets
                        ' key "3", and its leaves get "3.1", "3.2" and so on.
                        mnuIndex += 1
                        objMenuHdr.Key = CType(mnuIndex, String)
                        ' After the loop, selectedBar holds the last group added.
                        selectedBar = objMenuHdr
                        SetMenuItemHandlers(mnuItem, objMenuHdr, objMenuHdr.Key)
                        InfraExplorerBar.Groups.Add(objMenuHdr)

                    End If
                End If
            Next
            If visblae_Expbar = True Then
                InfraExplorerBar.Visible = True
            End If

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا درهنگام بارگزاري اطلاعات مربوط به ليست كشويي.")
        End Try
    End Sub
    ''' <summary>
    ''' Activates the first MDI child whose Name matches and returns True. Returns False if none
    ''' matches.
    ''' </summary>
    Public Function CheckAvailableForm(ByVal frmname As String) As Boolean
        Dim Frm As Form
        For Each Frm In MdiChildren
            If Frm.Name = frmname Then
                Frm.Activate()
                Return True
            End If
        Next Frm
        Return False
    End Function

    ''' <summary>
    ''' Like CheckAvailableForm, but also brings the form to the front and returns it, or Nothing if
    ''' no child has that Name.
    ''' </summary>
    Public Function CheckAvailableFormTabForm(ByVal frmname As String) As Form
        Dim Frm As Form
        For Each Frm In MdiChildren
            If Frm.Name = frmname Then
                Frm.Activate()
                Frm.BringToFront()
                Return Frm
            End If
        Next Frm
        CheckAvailableFormTabForm = Nothing
    End Function

#Region " Creator "
    ''' <summary>
    ''' With NU = 1 the name is returned unchanged. Otherwise the number is appended: "Acc" with NU
    ''' 3 gives "Acc3".
    ''' </summary>
    Private Function CreateCompany(ByVal DBName As String, ByVal NU As Decimal) As String
        If NU = 1 Then
            CreateCompany = DBName
        Else
            CreateCompany = DBName & NU
        End If
    End Function

#End Region

    ''' <summary>
    ''' Restarting the worker with WC whenever state is still True keeps the check running in a
    ''' loop. The first False shows a message, sets ExitByCancelLogin and closes the form.
    ''' Exceptions here are ignored.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If WC.state = False Then
                ExitByCancelLogin = True
                DialogDescription.Show.InfoMsgBox("به دليل عدم يافت قفل نرم افزار غير فعال ميگردد")
                Me.Close()
            Else
                BackgroundWorker1.RunWorkerAsync(WC)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the worker thread, and WC.CheckConnect receives the worker and the event args.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        WC.CheckConnect(worker, e)
    End Sub

    ''' <summary>
    ''' Calls the stored procedure with the flag set to True and the user name read late-bound from
    ''' Me.Tag.UserName. Finally closes the connection if an exception came after Open.
    ''' </summary>
    Private Sub UpdateFlagForNerkh()
        Dim SqlCmd As New SqlCommand()
        Dim conn As New SqlConnection
        Try
            conn.ConnectionString = ConnStr
            SqlCmd.CommandType = Data.CommandType.StoredProcedure
            SqlCmd.Connection = conn
            conn.Open()
            SqlCmd.CommandText = "UpdateUserEditorForNerkh"
            SqlCmd.Parameters.Add("@FlagForNerkh", SqlDbType.Bit)
            SqlCmd.Parameters.Add("@UserEditorForNerkh", SqlDbType.VarChar, 50)
            SqlCmd.Parameters("@FlagForNerkh").Value = True
            SqlCmd.Parameters("@UserEditorForNerkh").Value = Me.Tag.UserName
            SqlCmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as UpdateFlagForNerkh with only the user name parameter. As a Function with no
    ''' As clause, it returns Nothing as Object.
    ''' </summary>
    Private Function UpdateUserEditorForDateGheti()
        Dim SqlCmd As New SqlCommand()
        Dim conn As New SqlConnection
        Try
            conn.ConnectionString = ConnStr
            SqlCmd.CommandType = Data.CommandType.StoredProcedure
            SqlCmd.Connection = conn
            conn.Open()
            SqlCmd.CommandText = "UpdateUserEditorForDateGheti"
            SqlCmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            SqlCmd.Parameters("@UserEditor").Value = Me.Tag.UserName
            SqlCmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Function


    ''' <summary>
    ''' Acts only while reg_State is 2 or 4. Tag2 of the loaded ListItem chooses the check:
    ''' MalticonectByNet passes Tag to FrmLD.CheckConnectByNet, MonoConnect uses FrmLD.CheckConnect.
    ''' If the load fails or Tag2 holds another value, the tick does nothing.
    ''' </summary>
    Private Sub TimerLD_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLD.Tick
        Dim LList As ResultBack.PublicResultBackProfessional
        Dim lstItem As ListItem
        If reg_State = 2 Or reg_State = 4 Then
            LList = OtherClass.LoadConnectedState()
            If LList.Result = True And LList.ResultError = False Then
                lstItem = CType(LList.Obj, ListItem)
                If lstItem.Tag2 = DranoTo.AccessToLock.MalticonectByNet Then
                    If FrmLD.CheckConnectByNet(lstItem.Tag) Then
                    Else
                        ExitByCancelLogin = True
                        ' The timer is stopped before the modal message, because the message loop
                        ' would otherwise keep raising Tick while the box is open.
                        TimerLD.Enabled = False
                        ErrorMsgBox("", False, "به دليل عدم يافت قفل نرم افزار غير فعال ميگردد. به منظور استفاده از نرم افزار قفل را سر جاي خود بگذاريد و سپس نرم افزار را اجرا نماييد.")
                        Me.Close()
                    End If
                ElseIf lstItem.Tag2 = DranoTo.AccessToLock.MonoConnect Then
                    If FrmLD.CheckConnect Then
                    Else
                        ExitByCancelLogin = True
                        TimerLD.Enabled = False
                        ErrorMsgBox("", False, "به دليل عدم يافت قفل نرم افزار غير فعال ميگردد. به منظور استفاده از نرم افزار قفل را سر جاي خود بگذاريد و سپس نرم افزار را اجرا نماييد.")
                        Me.Close()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each tick probes ConnStr by opening and closing connShare, and an empty ConnStr skips the
    ''' probe. On failure both timers stop while FrmConnectDialog is shown. A Tag of Nothing closes
    ''' the form and ends the process with End. Otherwise the Tag becomes the new ConnStr and both
    ''' timers restart.
    ''' </summary>
    Private Sub TimerConnect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerConnect.Tick
        Dim fcd As FrmConnectDialog
        If Not (ConnStr = "") Then
            Try
                connShare.ConnectionString = ConnStr
                connShare.StatisticsEnabled = True
                connShare.Open()
                connShare.Close()
            Catch ex As Exception
                TimerConnect.Enabled = False
                TimerCheckActiveUser.Enabled = False
                fcd = New FrmConnectDialog
                fcd.ShowDialog()
                If fcd.Tag Is Nothing Then
                    ErrorMsgBox("", False, "به دليل بروز اشكال در ارتباط با بانك اطلاعاتي نرم افزار غير فعال گرديد.")
                    ExitByCancelLogin = True
                    Me.Close()
                    End
                Else
                    ConnStr = fcd.Tag
                    TimerCheckActiveUser.Enabled = True
                    TimerConnect.Enabled = True
                End If
            Finally
                If connShare.State = ConnectionState.Open Then connShare.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passes both timers and GetSetNewUser to CheckActiveUser and discards the returned result,
    ''' with a GC_Collect call before and after.
    ''' </summary>
    Private Sub TimerCheckActiveUser_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCheckActiveUser.Tick
        MemoryMangement.GC_Collect(Me)
        Dim ActiveState As ResultBack.PublicResultBackProfessional = UserOperation.CheckUserState.CheckActiveUser(Me, TimerCheckActiveUser, TimerConnect, GetSetNewUser)
        MemoryMangement.GC_Collect(Me)
    End Sub

    ''' <summary>
    ''' After a successful update run, it marks the user disconnected and stops all three timers
    ''' before closing child forms and deleting user state, so no tick fires during shutdown.
    ''' ExitByCancelLogin is set before Close. On failure, CSU.Obj is shown as the error text.
    ''' </summary>
    Private Sub MnuFindNewVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CSU As ResultBack.PublicResultBackProfessional
        Try
            CSU = CssUpdator.Run(Me, ConnStr, DesignClass.UpdatorVersion, "http://updates.example/Downloads/VersionList.txt")
            If (CSU.Result = True And CSU.ResultError = False) Then
                CSU = UserOperation.UserOperation.UpdateUserPropertyStateDisConnect(GetSetNewUser, ConnStr)
                TimerConnect.Enabled = False
                TimerCheckActiveUser.Enabled = False
                TimerLD.Enabled = False
                OtherClass.CloseAllChildFormOfMdiForm(Me)
                DeleteStateOfUser()
                ExitByCancelLogin = True
                Me.Close()
            Else
                ErrorMsgBox(CSU.Obj, True, "بروز خطا در هنگام انجام عمليات .")
            End If
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub


    ''' <summary>
    ''' This handler and the dock-manager handlers below it repaint the whole form after each
    ''' docking, flyout, splitter or toggle change.
    ''' </summary>
    Private Sub UltraDockManager1_AfterDockChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinDock.PaneEventArgs) Handles UltraDockManager1.AfterDockChange
        Me.Refresh()
    End Sub

    Private Sub UltraDockManager1_AfterHideFlyout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinDock.ControlPaneEventArgs) Handles UltraDockManager1.AfterHideFlyout
        Me.Refresh()
    End Sub

    Private Sub UltraDockManager1_AfterNavigatorClosed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinDock.AfterNavigatorClosedEventArgs) Handles UltraDockManager1.AfterNavigatorClosed
        Me.Refresh()
    End Sub

    Private Sub UltraDockManager1_AfterPaneButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinDock.PaneButtonEventArgs) Handles UltraDockManager1.AfterPaneButtonClick
        Me.Refresh()
    End Sub

    Private Sub UltraDockManager1_AfterSplitterDrag(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinDock.PanesEventArgs) Handles UltraDockManager1.AfterSplitterDrag
        Me.Refresh()
    End Sub

    Private Sub UltraDockManager1_AfterToggleDockState(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinDock.PaneEventArgs) Handles UltraDockManager1.AfterToggleDockState
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Resizing also repaints the whole form.
    ''' </summary>
    Private Sub FrmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

End Class
