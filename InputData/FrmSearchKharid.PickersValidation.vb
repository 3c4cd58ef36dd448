' Lets the user pick people, streets and property types through modal list dialogs, and validates
' the search criteria on the first tab. Each picker opens a BasicData form, reads the selected
' ListView items from its Tag, refills the matching Array list and text box, and keeps the
' selection in the text box Tag. The KeyPress handlers test that Tag to move focus along the chain
' street, property type, person, minimum bedrooms. Double-clicking a picture row writes the file
' under Temp\ViewFile, and its path is kept in SharedPathFile. When BackgroundWorker1 completes,
' that file is deleted and the form is enabled again.
Imports RequireClass.SaveItem

Partial Public Class FrmSearchKharid
    Inherits System.Windows.Forms.Form

#Region " Variables And Consts.... "


#End Region


#Region " Click On Events Button Form..... "

#Region " MenuToolStrip Click's in ListView "

    ''' <summary>
    ''' Checks every item of the ListView that opened the context menu. Owner.SourceControl is read
    ''' through late binding, so the handler only works when the menu is attached to a ListView.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Try
            Dim LV As System.Windows.Forms.ListView = sender.Owner.SourceControl
            For i As Integer = 0 To LV.Items.Count - 1
                LV.Items(i).Checked = True
            Next
        Catch ex As Exception
            ' Any failure is shown with the legacy Err number and description, not the caught
            ' exception object.
            DialogDescription.Show.ErrorMsgBox(CStr(Err.Number) & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks every item of the ListView that opened the context menu, using the same late-bound
    ''' lookup as the check-all handler.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Try
            Dim LV As System.Windows.Forms.ListView = sender.Owner.SourceControl
            For i As Integer = 0 To LV.Items.Count - 1
                LV.Items(i).Checked = False
            Next
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(CStr(Err.Number) & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the persons dialog modally, and the dialog hands back its selection as a
    ''' SelectedListViewItemCollection in frm.Tag. A Tag of Nothing, as when the dialog is closed
    ''' without choosing, clears the text box and its Tag. ArrayOfPersons is left as it was in that
    ''' case, because it is only cleared when there is a selection.
    ''' </summary>
    Private Sub ClickBtnPerson()
        Dim frm As New BasicData.FrmPersons
        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = GetSetUserName
        frm.ShowDialog()
        If frm.Tag IsNot Nothing Then
            Dim StrPersons As String = ""
            ' Cleared before filling so a new selection replaces the old one instead of adding to
            ' it.
            ArrayOfPersons.Clear()
            Dim LVIC As System.Windows.Forms.ListView.SelectedListViewItemCollection = CType(frm.Tag, System.Windows.Forms.ListView.SelectedListViewItemCollection)
            If LVIC.Count > 0 Then
                ' The loop stops one short of the end so that only the last name goes without a
                ' trailing line break. With A, B and C selected the text becomes "A" CRLF "B" CRLF
                ' "C".
                For i As Integer = 0 To LVIC.Count - 2
                    Dim Item As RequireClass.SaveItem.PublicPersonsSaveItem = LVIC(i).Tag
                    StrPersons &= Item.FN_LN & vbCrLf
                    ArrayOfPersons.Add(Item)
                Next
                ' Tag is late bound here, so the last item must also expose FN_LN at run time.
                StrPersons &= LVIC(LVIC.Count - 1).Tag.FN_LN
                ArrayOfPersons.Add(LVIC(LVIC.Count - 1).Tag)
            End If
            txtPersons.Text = StrPersons
            ' The text box Tag keeps the whole collection, and txtPersons_KeyPress tests it to
            ' decide whether to move focus.
            txtPersons.Tag = LVIC
        Else
            txtPersons.Text = ""
            txtPersons.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Works like ClickBtnPerson for streets, but writes into the Str field of the form, not a
    ''' local variable. Each street becomes one line holding its full path from province to street,
    ''' joined with "/".
    ''' </summary>
    Private Sub ClickBtnMantaghe()
        Dim frm As New BasicData.FrmStreet
        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = GetSetUserName
        frm.ShowDialog()
        If frm.Tag IsNot Nothing Then
            Str = ""
            ArrayOfMantaghe.Clear()
            Dim LVIC As System.Windows.Forms.ListView.SelectedListViewItemCollection = CType(frm.Tag, System.Windows.Forms.ListView.SelectedListViewItemCollection)
            If LVIC.Count > 0 Then
                For i As Integer = 0 To LVIC.Count - 2
                    Dim Item As RequireClass.SaveItem.PublicStreetSaveItem = LVIC(i).Tag
                    ' The value is built by walking Bolvar, Mantaghe, Shahr and Ostan, so any of
                    ' those links being Nothing raises an exception, and that exception is not
                    ' caught in this method.
                    Str &= Item.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & Item.Bolvar.Mantaghe.Shahr.Name & "/" & Item.Bolvar.Mantaghe.Name & "/" & Item.Bolvar.Name & "/" & Item.Name & vbCrLf
                    ArrayOfMantaghe.Add(Item)
                Next
                Str &= LVIC(LVIC.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + LVIC(LVIC.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Name + "/" + LVIC(LVIC.Count - 1).Tag.Bolvar.Mantaghe.Name + "/" + LVIC(LVIC.Count - 1).Tag.Bolvar.Name + "/" + LVIC(LVIC.Count - 1).Tag.Name
                ArrayOfMantaghe.Add(LVIC(LVIC.Count - 1).Tag)
            End If
            txtMantaghe.Text = Str
            txtMantaghe.Tag = LVIC
        Else
            txtMantaghe.Text = ""
            txtMantaghe.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for property types. Names are joined with
    ''' RequireClass.Seperator.SeperatorForFormatMoney instead of line breaks, so they all stay on
    ''' one line.
    ''' </summary>
    Private Sub ClickBtnMelkType()
        Dim frm As New BasicData.FrmMelkType
        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = GetSetUserName
        frm.ShowDialog()
        If frm.Tag IsNot Nothing Then
            Str = ""
            ArrayOfMelkType.Clear()
            Dim LVIC As System.Windows.Forms.ListView.SelectedListViewItemCollection = CType(frm.Tag, System.Windows.Forms.ListView.SelectedListViewItemCollection)
            If LVIC.Count > 0 Then
                For i As Integer = 0 To LVIC.Count - 2
                    Dim Item As RequireClass.SaveItem.PublicMelkTypeSaveItem = LVIC(i).Tag
                    Str &= Item.Name & RequireClass.Seperator.SeperatorForFormatMoney
                    ArrayOfMelkType.Add(Item)
                Next
                Str &= LVIC(LVIC.Count - 1).Tag.Name
                ArrayOfMelkType.Add(LVIC(LVIC.Count - 1).Tag)
            End If
            txtMelkType.Text = Str
            txtMelkType.Tag = LVIC
        Else
            txtMelkType.Text = ""
            txtMelkType.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens one modal image preview for each selected row, one after another. Each preview gets
    ''' the row's FileSaveItem.PIC data, the row text and the trimmed user name.
    ''' </summary>
    Public Function ClickOnPerview(ByVal sender As Object) As Boolean

        Dim mylv As System.Windows.Forms.ListView = CType(sender, System.Windows.Forms.ListView)
        For i As Integer = 0 To mylv.SelectedItems.Count - 1
            Dim FS As RequireClass.SaveItem.FileSaveItem = mylv.SelectedItems(i).Tag
            Dim mynewfrm As New PicPreview.frmPerviewOnlyImageOfCustomer
            mynewfrm.GetSetFile = FS.PIC
            mynewfrm.GetSetRow = mylv.SelectedItems(i).Text
            mynewfrm.GetSetUserName = Trim(GetSetUserName)
            mynewfrm.ShowDialog()

        Next
    End Function

    ''' <summary>
    ''' Opens the first selected row's file in an outside program. It writes the file's bytes to a
    ''' fixed temp name under the startup folder and passes that path to RunOnForms. Any error
    ''' inside falls back to the built-in image preview.
    ''' </summary>
    Private Sub LVDataMainPic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVDataMainPic.DoubleClick
        Try
            Dim LV As System.Windows.Forms.ListView = CType(sender, System.Windows.Forms.ListView)
            ' Cleared first so that when nothing is selected, the File.Exists check in
            ' RunWorkerCompleted fails and no earlier file is deleted.
            SharedPathFile = ""

            Try
                If LV.SelectedItems.Count > 0 Then


                    Dim Item As FileSaveItem = LV.SelectedItems(0).Tag
                    Dim FilePath As String = ""
                    If Item.FileType IsNot Nothing AndAlso Trim(Item.FileType) <> "" Then
                        ' With FileType "pdf" the path is StartupPath\Temp\ViewFile.pdf. The name
                        ' never changes, so each view overwrites the last temp file of the same
                        ' extension.
                        FilePath = Application.StartupPath & "\Temp\ViewFile." & Item.FileType
                    Else
                        FilePath = Application.StartupPath & "\Temp\ViewFile.jpg"
                        ' A missing or blank type is treated as a JPEG, and the item's FileType is
                        ' changed to "jpg" as well.
                        Item.FileType = "jpg"
                    End If
                    ' Kept at form level because RunWorkerCompleted deletes this file after the
                    ' viewer finishes.
                    SharedPathFile = FilePath
                    Dim Sofrware As String = ""
                    If Trim(Item.FileType) = "" Then
                        ClickOnPerview(sender)
                    Else
                        Dim sofres As New ScanData.CSSReg
                        Dim FileOperation As New RequireClass.ClassFileOperation
                        ' The viewer only starts when SaveFile reports that the bytes were written
                        ' to FilePath.
                        If FileOperation.SaveFile(FilePath, Item.PIC) = True Then
                            Sofrware = sofres.RetSof(Item.FileType)
                            Dim Result As RequireClass.ResultBack.PublicResultBackProfessional = RequireClass.ShellExecuted.RunOnForms(FilePath, Me, sender)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The form is enabled again here, so the preview fallback still leaves the form
                ' usable after an error.
                ClickOnPerview(sender)
                Me.Enabled = True
            End Try
        Catch ex As Exception
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless a check fails. It checks four min/max pairs in order: bedrooms, built
    ''' area, rental date and rent price. A pair is checked only when at least one of its fields has
    ''' text, and then both fields must be valid. A reversed pair is swapped rather than rejected.
    ''' On the first failure it shows a message, switches to the first tab, focuses the bad field
    ''' and returns False. An exception is caught and ignored, so the result stays True.
    ''' </summary>
    Public Function StaticDataValidation() As Boolean
        StaticDataValidation = True
        Dim BadVal As String = ""
        Try

            '--------------------------------------------------
            If UltraMskBedRoom1.Text <> "" Or UltraMskBedRoom2.Text <> "" Then
                If IsNumeric(UltraMskBedRoom1.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل تعداد خواب را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.FirstTab)
                    Me.UltraMskBedRoom1.Focus()
                    Return False
                End If
                If IsNumeric(UltraMskBedRoom2.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر تعداد خواب را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.FirstTab)
                    Me.UltraMskBedRoom2.Focus()
                    Return False
                End If
                ' Comparing as Decimal swaps by value, so minimum 5 and maximum 2 become 2 and 5.
                If Convert.ToDecimal(UltraMskBedRoom2.Text) < Convert.ToDecimal(UltraMskBedRoom1.Text) Then
                    BadVal = UltraMskBedRoom1.Text
                    UltraMskBedRoom1.Text = UltraMskBedRoom2.Text
                    UltraMskBedRoom2.Text = BadVal
                End If
            End If
            '--------------------------------------------------
            If UltraMskInfrastructure1.Text <> "" Or UltraMskInfrastructure2.Text <> "" Then
                ' Unlike the bedroom fields, these values are trimmed before IsNumeric.
                If IsNumeric(Trim(UltraMskInfrastructure1.Text)) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل زيربنا را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.FirstTab)
                    Me.UltraMskInfrastructure1.Focus()
                    Return False
                End If
                If IsNumeric(Trim(UltraMskInfrastructure2.Text)) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر زيربنا را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.FirstTab)
                    Me.UltraMskInfrastructure2.Focus()
                    Return False
                End If
                If Convert.ToDecimal(UltraMskInfrastructure2.Text) < Convert.ToDecimal(UltraMskInfrastructure1.Text) Then
                    BadVal = UltraMskInfrastructure1.Text
                    UltraMskInfrastructure1.Text = UltraMskInfrastructure2.Text
                    UltraMskInfrastructure2.Text = BadVal
                End If
            End If
            '--------------------------------------------------
            If Trim(DateRahnEjare1.Text) <> "/  /" Or Trim(DateRahnEjare2.Text) <> "/  /" Then
                Dim ValidDate As New RequireClass.ValidationData
                If ValidDate.ValidData(DateRahnEjare1.Text) = False Then
                    ' The message includes the allowed range from the MinYearMD and MaxYearMD
                    ' values of ValidationData.
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ ابتدا را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & ValidDate.MinYearMD & " و " & ValidDate.MaxYearMD & " ميباشد.")
                    Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.FirstTab)
                    Me.DateRahnEjare1.Focus()
                    Return False
                End If
                If ValidDate.ValidData(DateRahnEjare2.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ انتها را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & ValidDate.MinYearMD & " و " & ValidDate.MaxYearMD & " ميباشد.")
                    Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.FirstTab)
                    Me.DateRahnEjare2.Focus()
                    Return False
                End If
                ' This compares the date texts as strings, so the swap follows date order only
                ' when both texts use the same zero-padded, year-first layout.
                If DateRahnEjare2.Text < DateRahnEjare1.Text Then
                    BadVal = DateRahnEjare1.Text
                    DateRahnEjare1.Text = DateRahnEjare2.Text
                    DateRahnEjare2.Text = BadVal
                End If
            End If
            '--------------------------------------------------
            If UltraMskPriceEjareMin.Text <> "" Or UltraMskPriceEjareMax.Text <> "" Then
                If IsNumeric(UltraMskPriceEjareMin.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل اجاره را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.FirstTab)
                    Me.UltraMskPriceEjareMin.Focus()
                    Return False
                End If
                If IsNumeric(UltraMskPriceEjareMax.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر اجاره را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.FirstTab)
                    Me.UltraMskPriceEjareMax.Focus()
                    Return False
                End If
                ' The rent bounds are compared and swapped as Decimal, like the bedroom and
                ' built-area pairs.
                If Convert.ToDecimal(UltraMskPriceEjareMax.Text) < Convert.ToDecimal(UltraMskPriceEjareMin.Text) Then
                    BadVal = UltraMskPriceEjareMin.Text
                    UltraMskPriceEjareMin.Text = UltraMskPriceEjareMax.Text
                    UltraMskPriceEjareMax.Text = BadVal
                End If
            End If

        Catch ex As Exception

        End Try
    End Function

#End Region

#Region "Key press events..."

    ''' <summary>
    ''' Enter moves focus to the next tab stop, including nested controls, and wraps past the last
    ''' control. This makes the range fields work like a keyboard form.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateRahnEjare1.KeyPress, UltraMskInfrastructure1.KeyPress, UltraMskPriceEjareMax.KeyPress, UltraMskInfrastructure2.KeyPress, DateRahnEjare2.KeyPress, UltraMskPriceEjareMin.KeyPress, UltraMskBedRoom2.KeyPress, UltraMskBedRoom1.KeyPress
        ' Only carriage return is handled here, and every other key reaches the control as usual.
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Any key typed in the box opens the person picker instead of editing the text. When a
    ''' selection comes back, focus moves on to the minimum bedrooms field.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then
            Me.UltraMskBedRoom1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any key opens the street picker, and a selection moves focus to the property type box.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then
            Me.txtMelkType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any key opens the property type picker, and a selection moves focus to the persons box.
    ''' </summary>
    Private Sub txtMelkType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMelkType.KeyPress
        ClickBtnMelkType()
        If txtMelkType.Tag IsNot Nothing Then
            Me.txtPersons.Focus()
        End If
    End Sub

#End Region

#Region " BackgroundWorker1 Event Handlers. "

    ''' <summary>
    ''' Runs on the UI thread when the worker finishes. An error shows a message, and a cancel does
    ''' nothing more. A normal finish deletes the temp file named in SharedPathFile. Every path
    ''' enables the form again and returns focus to it.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing Then
                DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
                Me.Enabled = True
            Else
                Try
                    ' Errors while deleting, such as the file still being open elsewhere, are
                    ' ignored so the form is still enabled.
                    If System.IO.File.Exists(SharedPathFile) Then
                        System.IO.File.Delete(SharedPathFile)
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

    ''' <summary>
    ''' Progress reports are received but do nothing.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The argument must be a PicPreview.FileWorker, otherwise CType
    ''' throws, and that error reaches RunWorkerCompleted through e.Error. CountWords gets the
    ''' worker and the event args.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim PA As PicPreview.FileWorker = CType(e.Argument, PicPreview.FileWorker)
        PA.CountWords(worker, e)
    End Sub

#End Region

End Class
