Imports WinCreatorComponent.BravotroFunc_Control
Imports WinCreatorComponent.Mojtameh
Imports ComPreInsertRahnEjare.ReqClass
Imports PicPreview
Imports System.ComponentModel
Imports Design
Imports System.IO
Imports System.Windows.Forms
Imports WinCreatorComponent

Partial Public Class FrmSearchRahn_Ejare
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks each min/max pair on the form in a fixed order and stops at the first bad field with
    ''' a message and focus on it. Reversed bounds are swapped rather than rejected.
    ''' </summary>
    Public Function StaticDataValidation() As Boolean
        Dim Rslt As Boolean = True
        Dim strTemp As String = ""
        Try
            '***********Mosahat
            If Trim(UltraMskArea1.Text) <> "" Or Trim(UltraMskArea2.Text) <> "" Then
                ' A pair is checked only when at least one side has text, and once it is checked
                ' both sides must be numeric; IsNumeric fails on an empty string, so filling only
                ' the maximum stops on the minimum with its message.
                If Not IsNumeric(Trim(UltraMskArea1.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل مساحت زمين را به طور صحيح انتخاب كنيد.")
                    ' The first tab is shown before focusing, since a control on a hidden tab page
                    ' cannot take focus; every message here returns the user to that tab.
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    ' ActiveTab is set directly and the control's own ActivateInitialTab action is
                    ' then performed as well; both steps target the first tab before Focus is
                    ' called.
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskArea1.Focus()
                    Rslt = False
                    ' Exit Function hands back the function's own return value, which is still
                    ' False here, not Rslt.
                    Exit Function
                ElseIf Not IsNumeric(Trim(UltraMskArea2.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر مساحت زمين را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskArea2.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Convert.ToDecimal(UltraMskArea2.Text) < Convert.ToDecimal(UltraMskArea1.Text) Then
                    ' Example: minimum 500 and maximum 120 pass both numeric checks, 120 < 500, so
                    ' the texts are exchanged and the fields read 120 and 500. Checking then
                    ' continues with the next pair instead of reporting the reversal.
                    strTemp = Me.UltraMskArea1.Text
                    Me.UltraMskArea1.Text = Me.UltraMskArea2.Text
                    Me.UltraMskArea2.Text = strTemp
                End If
            End If
            '********************[Tabaqat]****************
            If UltraMskEstates1.Text <> "" Or UltraMskEstates2.Text <> "" Then
                ' The floor-count pair follows the same three steps as the area pair: minimum
                ' numeric, maximum numeric, then a swap if the pair is reversed.
                If Not IsNumeric(UltraMskEstates1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل تعداد طبقات را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskEstates1.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Not IsNumeric(UltraMskEstates2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر تعداد طبقات را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskEstates2.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Convert.ToDecimal(UltraMskEstates2.Text) < Convert.ToDecimal(UltraMskEstates1.Text) Then
                    ' The texts are exchanged exactly as typed, so any formatting the user entered
                    ' moves with its value.
                    strTemp = Me.UltraMskEstates1.Text
                    Me.UltraMskEstates1.Text = Me.UltraMskEstates2.Text
                    Me.UltraMskEstates2.Text = strTemp
                End If
            End If
            '********************[Tabaqe]****************
            If UltraMskOfStates1.Text <> "" Or UltraMskOfStates2.Text <> "" Then
                ' This block is reached only after the area and floor-count pairs have passed or
                ' been swapped. The order of the blocks decides which field gets the message and
                ' focus when several are bad.
                If Not IsNumeric(UltraMskOfStates1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل طبقه را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskOfStates1.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Not IsNumeric(UltraMskOfStates2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر طبقه را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskOfStates2.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Convert.ToDecimal(UltraMskOfStates2.Text) < Convert.ToDecimal(UltraMskOfStates1.Text) Then
                    strTemp = Me.UltraMskOfStates1.Text
                    Me.UltraMskOfStates1.Text = Me.UltraMskOfStates2.Text
                    Me.UltraMskOfStates2.Text = strTemp
                End If
            End If
            '********************[Khab]****************
            If UltraMskBedRoom1.Text <> "" Or UltraMskBedRoom2.Text <> "" Then
                ' Bedroom range, checked after both floor ranges, with the same numeric-then-swap
                ' steps.
                If Not IsNumeric(UltraMskBedRoom1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل تعداد خواب را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)

                    Me.UltraMskBedRoom1.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Not IsNumeric(UltraMskBedRoom2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر تعداد خواب را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)

                    Me.UltraMskBedRoom2.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Convert.ToDecimal(UltraMskBedRoom2.Text) < Convert.ToDecimal(UltraMskBedRoom1.Text) Then
                    strTemp = Me.UltraMskBedRoom1.Text
                    Me.UltraMskBedRoom1.Text = Me.UltraMskBedRoom2.Text
                    Me.UltraMskBedRoom2.Text = strTemp
                End If
            End If
            '***********Zirbana
            If UltraMskInfrastructure1.Text <> "" Or UltraMskInfrastructure2.Text <> "" Then
                ' Example: a minimum of 80 with an empty maximum is checked because one side has
                ' text. The minimum passes, the maximum fails IsNumeric, so the maximum's message
                ' shows and focus goes to the maximum field.
                If Not IsNumeric(Trim(UltraMskInfrastructure1.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل زيربنا را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskInfrastructure1.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Not IsNumeric(Trim(UltraMskInfrastructure2.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر زيربنا را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskInfrastructure2.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Convert.ToDecimal(UltraMskInfrastructure2.Text) < Convert.ToDecimal(UltraMskInfrastructure1.Text) Then
                    strTemp = Me.UltraMskInfrastructure1.Text
                    Me.UltraMskInfrastructure1.Text = Me.UltraMskInfrastructure2.Text
                    Me.UltraMskInfrastructure2.Text = strTemp
                End If
            End If
            '***********Tarikh
            If Trim(Me.DateRahnEjare1.Text) <> "/  /" Or Trim(Me.DateRahnEjare2.Text) <> "/  /" Then
                ' The date pair counts as filled when either trimmed text differs from the empty
                ' mask "/  /". A single ValidationData instance checks both dates and also
                ' supplies MinYearMD and MaxYearMD for the range shown in the message.
                Dim Req As New RequireClass.ValidationData
                ' ValidData gets the untrimmed text. When only the end date is filled, the start
                ' date is still validated, and the first date that fails ends the method.
                If Not Req.ValidData(Me.DateRahnEjare1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ ابتدا را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & Req.MinYearMD & " و " & Req.MaxYearMD & " ميباشد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.DateRahnEjare1.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Not Req.ValidData(Me.DateRahnEjare2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ انتها را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & Req.MinYearMD & " و " & Req.MaxYearMD & " ميباشد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.DateRahnEjare2.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Me.DateRahnEjare2.Text < Me.DateRahnEjare1.Text Then
                    ' The dates are compared as strings rather than parsed, so the swap follows
                    ' character order. Example: "1401/02/10" sorts before "1401/11/05" because '0'
                    ' < '1' at the first position where they differ.
                    strTemp = Me.DateRahnEjare1.Text
                    Me.DateRahnEjare1.Text = Me.DateRahnEjare2.Text
                    Me.DateRahnEjare2.Text = strTemp
                End If
            End If
            '***********Ejare
            If UltraMskPriceEjareMin.Text <> "" Or UltraMskPriceEjareMax.Text <> "" Then
                ' The rent range and then the deposit range close the sequence; neither is checked
                ' unless every earlier pair passed.
                If Not IsNumeric(UltraMskPriceEjareMin.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل اجاره را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskPriceEjareMin.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Not IsNumeric(UltraMskPriceEjareMax.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر اجاره را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskPriceEjareMax.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Convert.ToDecimal(UltraMskPriceEjareMax.Text) < Convert.ToDecimal(UltraMskPriceEjareMin.Text) Then
                    ' Only the texts move; the Min and Max controls keep their roles, so code that
                    ' reads them afterwards sees an ordered range.
                    strTemp = Me.UltraMskPriceEjareMin.Text
                    Me.UltraMskPriceEjareMin.Text = Me.UltraMskPriceEjareMax.Text
                    Me.UltraMskPriceEjareMax.Text = strTemp
                End If
            End If
            '***********Rahn
            If UltraMskPriceRahnMin.Text <> "" Or UltraMskPriceRahnMax.Text <> "" Then
                ' Deposit range is the last block; getting past it without an Exit Function leaves
                ' Rslt True.
                If Not IsNumeric(UltraMskPriceRahnMin.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل رهن را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskPriceRahnMin.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Not IsNumeric(UltraMskPriceRahnMax.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر رهن را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    Me.UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateInitialTab)
                    Me.UltraMskPriceRahnMax.Focus()
                    Rslt = False
                    Exit Function
                ElseIf Convert.ToDecimal(UltraMskPriceRahnMax.Text) < Convert.ToDecimal(UltraMskPriceRahnMin.Text) Then
                    strTemp = Me.UltraMskPriceRahnMin.Text
                    Me.UltraMskPriceRahnMin.Text = Me.UltraMskPriceRahnMax.Text
                    Me.UltraMskPriceRahnMax.Text = strTemp
                End If
            End If
        Catch ex As Exception
        End Try
        ' If an exception ended the checks early, Rslt is still True, so the remaining ranges go
        ' unchecked and the caller proceeds.
        Return Rslt
    End Function

    ''' <summary>
    ''' One handler serves all sixteen range fields, including both date fields.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateRahnEjare1.KeyPress, DateRahnEjare2.KeyPress, UltraMskArea1.KeyPress, UltraMskArea2.KeyPress, UltraMskBedRoom1.KeyPress, UltraMskBedRoom2.KeyPress, UltraMskEstates1.KeyPress, UltraMskEstates2.KeyPress, UltraMskInfrastructure1.KeyPress, UltraMskInfrastructure2.KeyPress, UltraMskOfStates1.KeyPress, UltraMskOfStates2.KeyPress, UltraMskPriceEjareMin.KeyPress, UltraMskPriceEjareMax.KeyPress, UltraMskPriceRahnMin.KeyPress, UltraMskPriceRahnMax.KeyPress
        ' Enter moves to the next tab stop, descending into containers and wrapping after the last
        ' control.
        If e.KeyChar.Equals(ChrW(13)) Then
            ' e.Handled is not set, so the Enter key press is not suppressed after focus has
            ' moved.
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub txtPersons_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ' Any key press opens the picker; focus moves on only when Tag is set afterwards. The
        ' chain runs region, property type, persons, then land area.
        ClickBtnPerson()
        ' A non-null Tag is the only sign read here that a person was chosen. If Tag still holds
        ' an earlier pick, focus moves on even when this pick makes no new choice.
        If Me.txtPersons.Tag IsNot Nothing Then
            Me.UltraMskArea1.Focus()

        End If

    End Sub


    ''' <summary>
    ''' Region picker: a non-null Tag after the call moves focus to the property type box, the next
    ''' link in the chain.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If Me.txtMantaghe.Tag IsNot Nothing Then
            Me.txtMelkType.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Property type picker: a non-null Tag moves focus to the persons box, whose own key press
    ''' opens the next picker.
    ''' </summary>
    Private Sub txtMelkType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMelkType.KeyPress
        ClickBtnMelkType()
        If Me.txtMelkType.Tag IsNot Nothing Then
            Me.txtPersons.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Every path sets Enabled back to True and then focuses the form.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            ' Error is tested before Cancelled, so a worker that threw is reported even if
            ' cancellation was also requested.
            If Not e.Error Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("Error: " + e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
                Me.Enabled = True
            Else
                ' The shared file is deleted only after a run that neither failed nor was
                ' cancelled; a failed delete is ignored.
                Try
                    ' Exists is checked first, so a file that is already gone is skipped without
                    ' relying on the Catch below.
                    If File.Exists(SharedPathFile) Then
                        File.Delete(SharedPathFile)
                    End If
                Catch ex As Exception

                End Try
                Me.Enabled = True
            End If

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("Error: " + e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
            Me.Enabled = True
        End Try
        ' Focus is taken after the Try, so it runs after the normal branches and after the outer
        ' handler alike.
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Progress reports are received but ignored; nothing on the form changes while the worker
    ''' runs.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The worker and e are handed to CountWords. Whatever it sets on e, such as Result or
        ' Cancel, is what RunWorkerCompleted later sees.
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        ' The argument given to RunWorkerAsync must be a FileWorker; otherwise the cast throws and
        ' the error reaches RunWorkerCompleted as e.Error.
        Dim temp_FileWorker As FileWorker = CType(e.Argument, FileWorker)
        temp_FileWorker.CountWords(worker, e)
    End Sub

    ''' <summary>
    ''' Builds an OR of (detail = item Id And list = IdLst) over the checked items; each item's Tag
    ''' must expose Id. Ids 3 and 7, IdLst 2 and names D and L give "( ( D = 3 And L = 2 ) Or ( D =
    ''' 7 And L = 2 ))". No checked items gives "".
    ''' </summary>
    Private Function CreateDynamicSearchForOneList(ByVal IdLst As Decimal, ByVal ChItems As ListView.CheckedListViewItemCollection, ByVal IdName As String, ByVal IdDetailName As String)
        ' No return type is declared, so the String built here comes back as Object. Tag.Id is
        ' resolved late-bound, so an item whose Tag has no Id throws at run time.
        Dim SerachWhere As String = ""
        If ChItems.Count > 0 Then
            ' Stops one short of the last item so the last term is added without a trailing Or.
            For i As Integer = 0 To ChItems.Count - 2

                SerachWhere = SerachWhere & " ( " & IdDetailName & " = " & ChItems.Item(i).Tag.Id & " And " & IdName & " = " & IdLst & " ) Or"
            Next
            ' SerachWhere is still empty here only when the loop ran zero times, which means
            ' exactly one item is checked.
            If SerachWhere <> "" Then
                SerachWhere = "(" & SerachWhere & " ( " & IdDetailName & " = " & ChItems.Item(ChItems.Count - 1).Tag.Id & " And " & IdName & " = " & IdLst & " ))"
            Else
                ' A single checked item gets no outer parentheses.
                SerachWhere = "( " & IdDetailName & " = " & ChItems.Item(ChItems.Count - 1).Tag.Id & " And " & IdName & " = " & IdLst & " )"
            End If
        End If

        Return SerachWhere
    End Function

    ''' <summary>
    ''' Joins the non-empty condition texts held in each ListView's Tag with " or " and wraps the
    ''' whole in parentheses; returns "" when none are set.
    ''' </summary>
    Private Function CreateAllDynamicSearchFormAllList(ByVal ArryOfListView As System.Collections.ArrayList) As String
        ' Each Tag's Text is joined as it stands, with no check of its content, so each must
        ' already be a complete condition.
        Dim SearchForAllList As String = ""
        Try
            Dim LstV As ListView
            ' An empty ArrayList skips the loop and returns "".
            For i As Integer = 0 To ArryOfListView.Count - 1
                ' Every entry must be a ListView whose Tag exposes Text, or the cast or the
                ' late-bound call throws.
                LstV = CType(ArryOfListView.Item(i), ListView)
                ' An empty Tag.Text adds nothing and needs no separator. Example: tags "A", "" and
                ' "B" give "(A or B)".
                If LstV.Tag.Text <> "" Then
                    If SearchForAllList = "" Then
                        SearchForAllList = LstV.Tag.Text
                    Else
                        SearchForAllList = SearchForAllList & " or " & LstV.Tag.Text
                    End If
                End If
            Next i
            If SearchForAllList <> "" Then
                SearchForAllList = "(" & SearchForAllList & ")"
            End If
        Catch ex As Exception

        End Try
        ' An exception ends the loop and returns what was built so far, without the outer
        ' parentheses.
        Return SearchForAllList
    End Function


End Class
