' Validates the order form's entries, switches the editing controls on or off, moves focus between
' fields from the keyboard, and runs a background file job. StaticDataValidation checks fields one
' at a time in a fixed order and stops at the first failure: it shows an error, brings the right
' tab forward, focuses the offending control and returns False. The KeyUp handlers refill emptied
' numeric boxes with zero so they are never blank. The worker's DoWork hands its argument to
' FileWorker.CountWords, and RunWorkerCompleted re-enables the form and, on success, deletes
' SharedPathFile.
Imports WinCreatorComponent
Imports BasicData
Imports System.ComponentModel
Imports System.IO
Imports PicPreview
Imports RequireClass
Partial Public Class FrmNewRahn_EjareOrder
    Inherits System.Windows.Forms.Form

#Region "Valiedate"
    ''' <summary>
    ''' Returns True only when every check passes. Checks run top to bottom, so only the first
    ''' failing field is reported. The applicant is expected on tab 0 and every other checked field
    ''' on tab 1. Each failure activates the tab with PerformAction before calling Focus, because a
    ''' control on a hidden tab cannot take focus.
    ''' </summary>
    Public Function StaticDataValidation() As Boolean
        StaticDataValidation = True

        ' A picker field counts as filled only when its Tag has been set. Typed text alone, with a
        ' null Tag, fails here.
        If txtPersons.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام متقاضي را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
            Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
            BtnPersonsProperties.Focus()
            StaticDataValidation = False
        ElseIf txtMantaghe.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام منطقه را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
            txtMantaghe.Focus()
            StaticDataValidation = False
        ElseIf Not IsNumeric(Me.UltraMskBedRooms.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تعداد خواب را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
            Me.UltraMskBedRooms.Focus()
            StaticDataValidation = False
        ElseIf txtMelkType.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نوع ملك را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
            txtMelkType.Focus()
            StaticDataValidation = False
        ElseIf Not IsNumeric(Trim(Me.UltraMskInfrastructure.Text)) Or Trim(Me.UltraMskInfrastructure.Text) = "0.00" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل زيربنا را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
            Me.UltraMskInfrastructure.Focus()
            StaticDataValidation = False
        ElseIf Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
            txtDate.Focus()
            StaticDataValidation = False
        Else
            ' The range check runs only after the date is known to be non-empty. On failure, the
            ' message quotes the allowed years from MinYearMD and MaxYearMD.
            Dim v As New ValidationData
            If Not v.ValidData(Me.txtDate.Text) Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & v.MinYearMD & " و " & v.MaxYearMD & " ميباشد.")
                Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
                txtDate.Focus()
                StaticDataValidation = False
            ElseIf (Not IsNumeric(UltraMskPriceEjareMin.Text)) OrElse UltraMskPriceEjareMin.Text = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل اجاره را به طور صحيح انتخاب كنيد.")
                Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
                UltraMskPriceEjareMin.Focus()
                StaticDataValidation = False
            ElseIf (Not IsNumeric(UltraMskPriceEjareMax.Text)) OrElse UltraMskPriceEjareMax.Text = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر اجاره را به طور صحيح انتخاب كنيد.")
                Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
                UltraMskPriceEjareMax.Focus()
                StaticDataValidation = False
            ElseIf Convert.ToDecimal(UltraMskPriceEjareMax.Text) < Convert.ToDecimal(UltraMskPriceEjareMin.Text) Then
                DialogDescription.Show.ErrorMsgBox("", False, "حداكثر مبلغ اجاره از حداقل مبلغ اجاره كمتر مي باشد.لطفا بررسي شود.")
                Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
                UltraMskPriceEjareMax.Focus()
                StaticDataValidation = False
            ElseIf (Not IsNumeric(UltraMskPriceRahnMin.Text)) OrElse UltraMskPriceRahnMin.Text = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل رهن را به طور صحيح انتخاب كنيد.")
                Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
                UltraMskPriceRahnMin.Focus()
                StaticDataValidation = False
            ElseIf (Not IsNumeric(UltraMskPriceRahnMax.Text)) OrElse UltraMskPriceRahnMax.Text = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر رهن را به طور صحيح انتخاب كنيد.")
                Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
                UltraMskPriceRahnMax.Focus()
                StaticDataValidation = False
            ElseIf Convert.ToDecimal(UltraMskPriceRahnMax.Text) < Convert.ToDecimal(UltraMskPriceRahnMin.Text) Then
                DialogDescription.Show.ErrorMsgBox("", False, "حداكثر مبلغ رهن از حداقل مبلغ رهن كمتر مي باشد.لطفا بررسي شود.")
                Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateActiveTab)
                UltraMskPriceRahnMax.Focus()
                StaticDataValidation = False
            End If
        End If

    End Function

#End Region

#Region " Function "
    ''' <summary>
    ''' Disables the same fifteen controls that Active enables, including the accept and clear
    ''' buttons. A control added to one list must be added to the other, or it will stay stuck in
    ''' one state.
    ''' </summary>
    Private Sub InActive()
        Me.UltraMskPriceEjareMin.Enabled = False
        UltraMskPriceEjareMax.Enabled = False
        UltraMskPriceRahnMin.Enabled = False
        UltraMskPriceRahnMax.Enabled = False
        txtDesc.Enabled = False
        txtDate.Enabled = False
        BtnMantaghe.Enabled = False
        BtnMelkType.Enabled = False
        UltraMskBedRooms.Enabled = False
        UltraMskInfrastructure.Enabled = False
        Panel4.Enabled = False
        Panel6.Enabled = False
        Panel2.Enabled = False
        BtnAccept.Enabled = False
        BtnClear.Enabled = False
    End Sub

    ''' <summary>
    ''' Exact inverse of InActive, restoring each of those controls to enabled.
    ''' </summary>
    Private Sub Active()
        Me.UltraMskPriceEjareMin.Enabled = True
        UltraMskPriceEjareMax.Enabled = True
        UltraMskPriceRahnMin.Enabled = True
        UltraMskPriceRahnMax.Enabled = True
        txtDesc.Enabled = True
        txtDate.Enabled = True
        BtnMantaghe.Enabled = True
        BtnMelkType.Enabled = True
        UltraMskBedRooms.Enabled = True
        UltraMskInfrastructure.Enabled = True
        Panel4.Enabled = True
        Panel6.Enabled = True
        Panel2.Enabled = True
        BtnAccept.Enabled = True
        BtnClear.Enabled = True
    End Sub
#End Region

#Region "Validate"
    ''' <summary>
    ''' When the box is emptied, it is refilled with "0.00" instead of being left blank.
    ''' StaticDataValidation then rejects that value.
    ''' </summary>
    Private Sub UltraMskInfrastructure_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskInfrastructure.KeyUp
        If UltraMskInfrastructure.Text = "" Then
            UltraMskInfrastructure.Text = "0.00"
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Writes 0 back into a cleared box. Under validation, zero fails just as non-numeric text
    ''' would, so the field still has to be filled in properly.
    ''' </summary>
    Private Sub UltraMskPriceEjareMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceEjareMin.KeyUp
        If UltraMskPriceEjareMin.Text = "" Then
            UltraMskPriceEjareMin.Text = 0
            Exit Sub
        End If
    End Sub

    Private Sub UltraMskPriceRahnMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceRahnMin.KeyUp
        If UltraMskPriceRahnMin.Text = "" Then
            UltraMskPriceRahnMin.Text = 0
            Exit Sub
        End If
    End Sub
    Private Sub UltraMskPriceEjareMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceEjareMax.KeyUp
        If UltraMskPriceEjareMax.Text = "" Then
            UltraMskPriceEjareMax.Text = 0
            Exit Sub
        End If
    End Sub

    Private Sub UltraMskPriceRahnMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceRahnMax.KeyUp
        If UltraMskPriceRahnMax.Text = "" Then
            UltraMskPriceRahnMax.Text = 0
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next tab stop, wrapping to the first control after the last one.
    ''' e.Handled is not set, so the key press still reaches the control.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    txtDate.KeyPress, txtDesc.KeyPress, UltraMskInfrastructure.KeyPress, UltraMskBedRooms.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Any key press calls ClickBtnPerson. The Tag set by that call is what StaticDataValidation
    ''' uses to decide that an applicant has been chosen.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then
        End If
    End Sub

    ''' <summary>
    ''' Any key press calls ClickBtnMantaghe. Focus moves on to the property type box only if that
    ''' call left a Tag set. Otherwise focus stays put so the choice can be retried.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then
            txtMelkType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Continues the keyboard chain from the area box: once a property type is chosen, focus goes
    ''' to the bedroom count. From there, Enter moves on through SelectedEvent_KeyPress.
    ''' </summary>
    Private Sub txtMelkType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMelkType.KeyPress
        ClickBtnMelkType()
        If txtMelkType.Tag IsNot Nothing Then
            UltraMskBedRooms.Focus()
        End If
    End Sub

#End Region

#Region "BackgroundWorker"
    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. Every branch sets Me.Enabled = True before the
    ''' final Focus, whether the work failed, was cancelled or succeeded.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            ' An exception thrown in DoWork, including a failed cast of e.Argument, arrives here
            ' as e.Error and is shown with its message.
            If Not (e.Error Is Nothing) Then
                DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
                Me.Enabled = True
            Else
                ' SharedPathFile is removed only after a successful run. Any failure to delete it
                ' is swallowed, so the form is still re-enabled.
                Try
                    If IO.File.Exists(SharedPathFile) Then
                        IO.File.Delete(SharedPathFile)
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
    ''' Runs on a worker thread, so it must not touch form controls. e.Argument must be a
    ''' FileWorker; the worker and the event args are both passed on so CountWords can act on them
    ''' directly.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim R_BackgroundWorker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim Filward As FileWorker = CType(e.Argument, FileWorker)
        Filward.CountWords(R_BackgroundWorker, e)
    End Sub
#End Region
End Class
