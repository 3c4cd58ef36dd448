' Validates the form's entries before they are accepted, turns the editable controls on and off,
' and handles keyboard navigation for the masked and lookup fields. StaticDataValidation checks
' the fields in a fixed order and stops at the first bad one. It then switches to that field's tab
' and focuses the field. The KeyUp handlers put "0.00" back into a cleared numeric mask, and the
' validator treats that value as missing. DoWork passes a FileWorker argument to CountWords on the
' worker thread, and RunWorkerCompleted re-enables the form on every outcome and deletes
' SharedPathFile after a successful run.
Imports System.IO
Imports System.Security.Cryptography
Imports DialogDescription
Imports Infragistics.Win.UltraWinTabControl
Imports PicPreview
Imports ScanData
Imports DynamicReport
Imports RequireClass
Imports System.ComponentModel


Partial Public Class FrmEditKharid
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only if every check passes. The checks form one ElseIf chain, so a call shows
    ''' at most one message and skips the fields after the first failure. Each failure switches to
    ''' tab 0 for the person or tab 1 for the other fields, restores the tab content and focuses the
    ''' field, so the user lands on the field to correct.
    ''' </summary>
    Public Function StaticDataValidation() As Boolean
        Dim BlnReturnValue As Boolean = True
        ' Only Tag is tested, so text typed into a lookup box while its Tag is unset still fails
        ' here.
        If txtPersons.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شخص را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
            Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
            BtnPersonsProperties.Focus()
            BlnReturnValue = False

        ElseIf txtMantaghe.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام منطقه را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
            txtMantaghe.Focus()
            BlnReturnValue = False

        ElseIf txtMelkType.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نوع ملك را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
            txtMelkType.Focus()
            BlnReturnValue = False

        ElseIf Not IsNumeric(UltraMskBedRooms.Text) = True Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تعداد خواب را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
            UltraMskBedRooms.Focus()
            BlnReturnValue = False

        ElseIf Not IsNumeric(Trim(UltraMskInfrastructureMin.Text)) = True Or Trim(UltraMskInfrastructureMin.Text) = "0.00" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا زيربنا را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
            UltraMskInfrastructureMin.Focus()
            BlnReturnValue = False

        ElseIf Not IsNumeric(Trim(UltraMskInfrastructureMax.Text)) = True Or Trim(UltraMskInfrastructureMax.Text) = "0.00" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا زيربنا را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
            UltraMskInfrastructureMax.Focus()
            BlnReturnValue = False

        ElseIf Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
            txtDate.Focus()
            BlnReturnValue = False
       
        Else
            Dim vd As New RequireClass.ValidationData
            If vd.ValidData(txtDate.Text) = False Then
                DialogDescription.Show.ErrorMsgBox("", False, _
"لطفا تاريخ پرداخت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & _
vd.MinYearMD & " و " & vd.MaxYearMD & " ميباشد.")
                Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
                txtDate.Focus()
                BlnReturnValue = False

            ElseIf Not IsNumeric(UltraMskPriceMin.Text) = True OrElse UltraMskPriceMin.Text = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل توان خريد را به طور صحيح انتخاب كنيد.")
                Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
                UltraMskPriceMin.Focus()
                BlnReturnValue = False

            ElseIf Not IsNumeric(UltraMskPriceMax.Text) = True OrElse UltraMskPriceMax.Text = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر توان خريد را به طور صحيح انتخاب كنيد.")
                Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(UltraTabControlAction.RestoreTabContent)
                UltraMskPriceMax.Focus()
                BlnReturnValue = False

            ElseIf Convert.ToDecimal(UltraMskPriceMax.Text) < Convert.ToDecimal(UltraMskPriceMin.Text) Then
                DialogDescription.Show.ErrorMsgBox("", False, "حداكثر مبلغ فروش از حداقل مبلغ فروش كمتر مي باشد.لطفا بررسي شود.")
                UltraMskPriceMax.Focus()
                BlnReturnValue = False

            Else

            End If
        End If

        Return BlnReturnValue
    End Function
    ''' <summary>
    ''' Disables exactly the controls that Active enables. A control added to one method should also
    ''' go into the other, so the two stay mirror images.
    ''' </summary>
    Private Sub InActive()
        UltraMskPriceMin.Enabled = False
        UltraMskPriceMax.Enabled = False
        txtDesc.Enabled = False
        txtDate.Enabled = False
        BtnMantaghe.Enabled = False
        BtnMelkType.Enabled = False
        UltraMskBedRooms.Enabled = False
        UltraMskInfrastructureMin.Enabled = False
        UltraMskInfrastructureMax.Enabled = False
        Panel4.Enabled = False
        Panel6.Enabled = False
        Panel2.Enabled = False
        BtnAccept.Enabled = False
        BtnClear.Enabled = False

    End Sub

    Private Sub Active()
        UltraMskPriceMin.Enabled = True
        UltraMskPriceMax.Enabled = True
        txtDesc.Enabled = True
        txtDate.Enabled = True
        BtnMantaghe.Enabled = True
        BtnMelkType.Enabled = True
        UltraMskBedRooms.Enabled = True
        UltraMskInfrastructureMin.Enabled = True
        UltraMskInfrastructureMax.Enabled = True
        Panel4.Enabled = True
        Panel6.Enabled = True
        Panel2.Enabled = True
        BtnAccept.Enabled = True
        BtnClear.Enabled = True
    End Sub

#Region "Events"
    ''' <summary>
    ''' Enter (character 13) moves focus forward to the next tab stop. The search goes into nested
    ''' containers and wraps past the last control. Other keys are not affected.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, txtDesc.KeyPress, UltraMskInfrastructureMin.KeyPress, UltraMskInfrastructureMax.KeyPress, UltraMskBedRooms.KeyPress, UltraMskPriceMin.KeyPress, UltraMskPriceMax.KeyPress
        If e.KeyChar = Chr(13) Then
            SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Runs on any key, not only Enter, so every keystroke in the box calls ClickBtnPerson.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPersons.KeyPress

        ClickBtnPerson()
        If Not txtPersons.Tag Is Nothing Then

        End If
    End Sub

    ''' <summary>
    ''' Any key calls ClickBtnMantaghe. Focus moves on to txtMelkType only after Tag has been set,
    ''' so the caret stays here if no selection was made.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If Not txtMantaghe.Tag Is Nothing Then
            txtMelkType.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same pattern: focus moves to the bedrooms mask only after the lookup has set
    ''' Tag.
    ''' </summary>
    Private Sub txtMelkType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMelkType.KeyPress
        ClickBtnMelkType()
        If Not txtMelkType.Tag Is Nothing Then
            UltraMskBedRooms.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Putting "0.00" into an emptied mask keeps its text numeric, but StaticDataValidation still
    ''' rejects that value as not entered.
    ''' </summary>
    Private Sub UltraMskInfrastructureMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskInfrastructureMin.KeyUp
        If UltraMskInfrastructureMin.Text = "" Then
            UltraMskInfrastructureMin.Text = "0.00"
        End If
    End Sub
    Private Sub UltraMskInfrastructureMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskInfrastructureMax.KeyUp
        If UltraMskInfrastructureMax.Text = "" Then
            UltraMskInfrastructureMax.Text = "0.00"
        End If
    End Sub
    Private Sub UltraMskPriceMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceMin.KeyUp
        If UltraMskPriceMin.Text = "" Then
            UltraMskPriceMin.Text = "0.00"
        End If
    End Sub
    Private Sub UltraMskPriceMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceMax.KeyUp
        If UltraMskPriceMax.Text = "" Then
            UltraMskPriceMax.Text = "0.00"
        End If
    End Sub
    ''' <summary>
    ''' Each branch sets Me.Enabled = True, so the form becomes usable again after an error, a
    ''' cancellation or a success. A cancellation shows no message.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try

            If (Not (e.Error) Is Nothing) Then
                DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled = True Then
                Me.Enabled = True
            Else
                ' Errors while deleting SharedPathFile are swallowed, so a locked or vanished file
                ' cannot stop the form from being re-enabled.
                Try
                    If File.Exists(SharedPathFile) Then
                        File.Delete(SharedPathFile)
                    End If

                Catch ex As Exception
                End Try
                Me.Enabled = True
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
            Me.Enabled = True
        End Try
        Me.Focus()
    End Sub
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread, so it must not touch the form's controls. e.Argument must be a
    ''' FileWorker. An exception from the cast or from CountWords reaches RunWorkerCompleted as
    ''' e.Error. The worker and the event args are passed on so CountWords can use them directly.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim MyWorker As FileWorker = CType(e.Argument, FileWorker)
        MyWorker.CountWords(worker, e)
    End Sub

#End Region

End Class
