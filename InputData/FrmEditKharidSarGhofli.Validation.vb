' Validates and drives data entry on a form for records with a person, a region, a date, and
' minimum and maximum area and price, and handles a background file job. StaticDataValidation
' checks the fields one at a time and stops at the first failure: it shows a message, switches to
' the tab holding that field and focuses it. Active and InActive switch the editing controls
' together. The key handlers move focus between fields and refill emptied numeric boxes. The
' BackgroundWorker handlers run a PicPreview.FileWorker job, then re-enable the form and delete
' SharedPathFile once the job succeeds.
Imports WinCreatorComponent
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win

Partial Public Class FrmEditKharidSarGhofli
    Inherits System.Windows.Forms.Form

#Region "Variable"

#End Region

#Region "Function"

    ''' <summary>
    ''' Returns True only when every check passes. Each failing branch leaves through Exit Function
    ''' without assigning the function's own return value, so the caller gets Boolean's default,
    ''' False. The person is checked first, on tab 0, and everything else is on tab 1.
    ''' </summary>
    Public Function StaticDataValidation() As Boolean
        Dim value As Boolean = True

        ' The Tag is filled by the person lookup and not by typing, so text alone in the box does
        ' not satisfy this check.
        If txtPersons.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شخص را به طور كامل وارد كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
            UltraTabControl1.PerformAction(UltraTabControlAction.EnsureTabVisible)
            BtnPersonsProperties.Focus()
            value = False
            Exit Function
        End If

        If txtMantaghe.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام منطقه را به طور كامل وارد كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.EnsureTabVisible)
            txtMantaghe.Focus()
            value = False
            Exit Function
        End If

        ' "/  /" is the masked date box's text when no digits have been entered.
        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را وارد كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.EnsureTabVisible)
            txtDate.Focus()
            value = False
            Exit Function
        End If

        ' Only a date with digits reaches this point. ValidData also enforces a year range, and
        ' the message reports that range from MinYearMD and MaxYearMD.
        Dim VaData As New RequireClass.ValidationData

        If Not VaData.ValidData(txtDate.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & VaData.MinYearMD & " و " & VaData.MaxYearMD & " ميباشد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.EnsureTabVisible)
            txtDate.Focus()
            value = False
            Exit Function
        End If

        ' OrElse keeps the comparison with 0 from running on non-numeric text. That comparison
        ' converts the text to a number, so "0.00" counts as zero and is rejected.
        If Not IsNumeric(UltraMskAreaMin.Text) OrElse UltraMskAreaMin.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل مساحت را به طور صحيح وارد كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.EnsureTabVisible)
            UltraMskAreaMin.Focus()
            value = False
            Exit Function
        End If
        If Not IsNumeric(UltraMskAreaMax.Text) OrElse UltraMskAreaMax.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداكثر مساحت را به طور صحيح وارد كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.EnsureTabVisible)
            UltraMskAreaMax.Focus()
            value = False
            Exit Function
        End If
        ' Both values are known to be numeric and non-zero here. For example, min 50 and max 40
        ' fails, while equal values pass. The active tab is not changed because both boxes sit on
        ' tab 1, which the earlier checks have already left in place.
        If Convert.ToDecimal(UltraMskAreaMax.Text) < Convert.ToDecimal(UltraMskAreaMin.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "حداكثر مساحت از حداقل مساحت كمتر مي باشد.لطفا بررسي شود.")
            UltraMskAreaMax.Focus()
            value = False
            Exit Function
        End If

        If Not IsNumeric(UltraMskPriceMin.Text) OrElse UltraMskPriceMin.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل مبلغ سرقفلي را به طور صحيح انتخاب كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.EnsureTabVisible)
            UltraMskPriceMin.Focus()
            value = False
            Exit Function
        End If
        If Not IsNumeric(UltraMskPriceMax.Text) OrElse UltraMskPriceMax.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداكثر مبلغ سرقفلي را به طور صحيح انتخاب كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.EnsureTabVisible)
            UltraMskPriceMax.Focus()
            value = False
            Exit Function
        End If
        ' The same ordering rule applies to price: max 1000 with min 1500 is rejected, and max
        ' 1500 with min 1000 passes.
        If Convert.ToDecimal(UltraMskPriceMax.Text) < Convert.ToDecimal(UltraMskPriceMin.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "حداكثر مبلغ سرقفلي از حداقل مبلغ سرقفلي كمتر مي باشد.لطفا بررسي شود.")
            UltraMskPriceMax.Focus()
            value = False
            Exit Function
        End If


        Return value
    End Function

    ''' <summary>
    ''' Locks every editable field and the accept and clear buttons together. The person box and its
    ''' button are not included, so a person can still be chosen while the rest is locked.
    ''' </summary>
    Private Sub InActive()
        UltraMskPriceMax.Enabled = False
        UltraMskPriceMin.Enabled = False
        UltraMskAreaMax.Enabled = False
        UltraMskAreaMin.Enabled = False
        txtMantaghe.Enabled = False
        BtnMantaghe.Enabled = False
        txtDesc.Enabled = False
        txtDate.Enabled = False
        BtnAccept.Enabled = False
        BtnClear.Enabled = False
    End Sub
    ''' <summary>
    ''' Undoes InActive control for control.
    ''' </summary>
    Private Sub Active()
        UltraMskPriceMin.Enabled = True
        UltraMskPriceMax.Enabled = True
        UltraMskAreaMax.Enabled = True
        UltraMskAreaMin.Enabled = True
        txtMantaghe.Enabled = True
        BtnMantaghe.Enabled = True
        txtDesc.Enabled = True
        txtDate.Enabled = True
        BtnAccept.Enabled = True
        BtnClear.Enabled = True
    End Sub

#End Region

#Region "KeyPressed"

    ''' <summary>
    ''' Enter behaves like Tab here. The call moves forward among tab-stop controls, searches nested
    ''' containers and wraps from the last control back to the first.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress, UltraMskAreaMin.KeyPress, UltraMskAreaMax.KeyPress, UltraMskPriceMin.KeyPress, UltraMskPriceMax.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Any key press opens the region lookup rather than accepting typed text. Focus moves to the
    ''' description box only when the lookup has set the Tag that validation later requires.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If Not txtMantaghe.Tag Is Nothing Then
            txtDesc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any key press opens the person lookup. Focus moves on to the region box only when a person
    ''' was selected, which is shown by the Tag being set.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ClickBtnPerson()
        If Not txtPersons.Tag Is Nothing Then
            txtMantaghe.Focus()
        End If
    End Sub

    ''' <summary>
    ''' An emptied box is refilled with "0.00" so it always holds numeric text. Validation still
    ''' rejects this value as zero.
    ''' </summary>
    Private Sub UltraMskareaMin_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UltraMskAreaMin.KeyUp
        If UltraMskAreaMin.Text = "" Then
            UltraMskAreaMin.Text = "0.00"
        End If
    End Sub

    Private Sub UltraMskAreaMax_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UltraMskAreaMax.KeyUp
        If UltraMskAreaMax.Text = "" Then
            UltraMskAreaMax.Text = "0.00"
        End If
    End Sub

    Private Sub UltraMskPriceMin_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UltraMskPriceMin.KeyUp
        If UltraMskPriceMin.Text = "" Then
            UltraMskPriceMin.Text = "0.00"
        End If
    End Sub

    Private Sub UltraMskPriceMax_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UltraMskPriceMax.KeyUp
        If UltraMskPriceMax.Text = "" Then
            UltraMskPriceMax.Text = "0.00"
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Every branch re-enables the form, which is expected to have been disabled while the job ran.
    ''' SharedPathFile is deleted only after a run that neither failed nor was cancelled. Errors
    ''' from the delete are ignored, so a locked file does not stop the form from being re-enabled.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If Not (e.Error Is Nothing) Then
                DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
                Me.Enabled = True
            Else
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
    ''' The argument passed to RunWorkerAsync must be a PicPreview.FileWorker, or the cast throws.
    ''' CountWords receives both the worker and the event args, and RunWorkerCompleted then handles
    ''' the outcome.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim Worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        Dim FilesToRead As PicPreview.FileWorker = CType(e.Argument, PicPreview.FileWorker)

        FilesToRead.CountWords(Worker, e)
    End Sub


End Class
