' Validates the search form's range filters and wires keyboard navigation, background-work
' completion and SQL condition building for the same form. StaticDataValidation checks each
' min/max pair: once either bound has text, both must be numeric (or valid dates). If the bounds
' are reversed it swaps them in place, so later code can read the fields as an ordered range. On
' the first bad field it shows an error, switches tabs and focuses that field. The KeyPress
' handlers chain focus through the lookup boxes and range fields. CreateDynamicSearchForOneList
' turns a checked list into an OR'ed condition string.
Imports System.IO

Partial Public Class FrmSearchForosh
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False at the first invalid field, after showing an error, switching to the tab after
    ''' tab 0 and focusing that field. It returns True when every filled group passes. Any
    ''' exception, including one from CDec or from CmbVam having fewer than three items, is caught
    ''' and also yields False.
    ''' </summary>
    Function StaticDataValidation() As Boolean
        ' Only the Catch block sets this to False; validation failures leave through the early
        ' Return statements instead.
        Dim result As Boolean = True
        Dim temp As String = ""
        Try
            ' The Or means one filled bound pulls both into the check, so an empty partner fails
            ' IsNumeric and the user must supply both ends of the range.
            If Trim(UltraMskArea1.Text) <> "" Or Trim(UltraMskArea2.Text) <> "" Then
                If Not IsNumeric(Trim(UltraMskArea1.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل مساحت زمين را به طور صحيح انتخاب كنيد.")
                    ' Activating tab 0 and then showing the next visible tab always lands on the
                    ' first visible tab after tab 0, whichever tab was active before.
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskArea1.Focus()
                    Return False
                End If
                If Not IsNumeric(Trim(UltraMskArea2.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر مساحت زمين را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskArea2.Focus()
                    Return False
                End If
                ' The range is normalised rather than rejected: entering 120 as the minimum and 80
                ' as the maximum leaves 80 in the first field and 120 in the second.
                If CDec(UltraMskArea2.Text) < CDec(UltraMskArea1.Text) Then
                    temp = UltraMskArea1.Text
                    UltraMskArea1.Text = UltraMskArea2.Text
                    UltraMskArea2.Text = temp
                End If
            End If
            ' These tests and the following ones do not Trim the text, unlike the area check
            ' above, so the raw control text is what IsNumeric and CDec see.
            If UltraMskEstates1.Text <> "" Or UltraMskEstates2.Text <> "" Then
                If Not IsNumeric(UltraMskEstates1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل تعداد طبقات را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskEstates1.Focus()
                    Return False
                End If
                If Not IsNumeric(UltraMskEstates2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر تعداد طبقات را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskEstates2.Focus()
                    Return False
                End If
                ' The swap is decided on the Decimal values, so "9" and "10" order as numbers, not
                ' as text.
                If CDec(UltraMskEstates2.Text) < CDec(UltraMskEstates1.Text) Then
                    temp = UltraMskEstates1.Text
                    UltraMskEstates1.Text = UltraMskEstates2.Text
                    UltraMskEstates2.Text = temp
                End If
            End If
            ' Same pattern for the floor-number range: both numeric once either is filled, then
            ' swapped into ascending order.
            If UltraMskOfStates1.Text <> "" Or UltraMskOfStates2.Text <> "" Then
                If Not IsNumeric(UltraMskOfStates1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل طبقه را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskOfStates1.Focus()
                    Return False
                End If
                If Not IsNumeric(UltraMskOfStates2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر طبقه را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskOfStates2.Focus()
                    Return False
                End If
                If CDec(UltraMskOfStates2.Text) < CDec(UltraMskOfStates1.Text) Then
                    temp = UltraMskOfStates1.Text
                    UltraMskOfStates1.Text = UltraMskOfStates2.Text
                    UltraMskOfStates2.Text = temp
                End If
            End If
            ' Same pattern for the bedroom-count range.
            If UltraMskBedRoom1.Text <> "" Or UltraMskBedRoom2.Text <> "" Then
                If Not IsNumeric(UltraMskBedRoom1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل تعداد خواب را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskBedRoom1.Focus()
                    Return False
                End If
                If Not IsNumeric(UltraMskBedRoom2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر تعداد خواب را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskBedRoom2.Focus()
                    Return False
                End If
                If CDec(UltraMskBedRoom2.Text) < CDec(UltraMskBedRoom1.Text) Then
                    temp = UltraMskBedRoom1.Text
                    UltraMskBedRoom1.Text = UltraMskBedRoom2.Text
                    UltraMskBedRoom2.Text = temp
                End If
            End If
            ' Here the IsNumeric checks trim, but the CDec comparison below uses the untrimmed
            ' text.
            If UltraMskInfrastructure1.Text <> "" Or UltraMskInfrastructure2.Text <> "" Then
                If Not IsNumeric(Trim(UltraMskInfrastructure1.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل زيربنا را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskInfrastructure1.Focus()
                    Return False
                End If
                If Not IsNumeric(Trim(UltraMskInfrastructure2.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر زيربنا را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskInfrastructure2.Focus()
                    Return False
                End If
                If CDec(UltraMskInfrastructure2.Text) < CDec(UltraMskInfrastructure1.Text) Then
                    temp = UltraMskInfrastructure1.Text
                    UltraMskInfrastructure1.Text = UltraMskInfrastructure2.Text
                    UltraMskInfrastructure2.Text = temp
                End If
            End If
            ' An untouched date mask trims to its literals "/  /", so this test detects whether
            ' either date has been typed into.
            If Trim(DateRahnEjare1.Text) <> "/  /" Or Trim(DateRahnEjare2.Text) <> "/  /" Then
                ' ValidData decides validity, and MinYearMD and MaxYearMD give the allowed year
                ' bounds, which are quoted in both error messages below.
                Dim VD As New RequireClass.ValidationData
                If Not VD.ValidData(DateRahnEjare1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ ابتدا را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & VD.MinYearMD & " و " & VD.MaxYearMD & " ميباشد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    DateRahnEjare1.Focus()
                    Return False
                End If
                If Not VD.ValidData(DateRahnEjare2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ انتها را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & VD.MinYearMD & " و " & VD.MaxYearMD & " ميباشد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    DateRahnEjare2.Focus()
                    Return False
                End If
                ' The dates are compared as strings, character by character, not parsed. The swap
                ' therefore follows date order only because both values share the same fixed mask
                ' layout.
                If DateRahnEjare2.Text < DateRahnEjare1.Text Then
                    temp = DateRahnEjare1.Text
                    DateRahnEjare1.Text = DateRahnEjare2.Text
                    DateRahnEjare2.Text = temp
                End If
            End If

            ' Same pattern for the rent price range, with both bounds required once either is
            ' entered.
            If UltraMskPriceEjareMin.Text <> "" Or UltraMskPriceEjareMax.Text <> "" Then
                If Not IsNumeric(UltraMskPriceEjareMin.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل اجاره را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskPriceEjareMin.Focus()
                    Return False
                End If
                If Not IsNumeric(UltraMskPriceEjareMax.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر اجاره را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraMskPriceEjareMax.Focus()
                    Return False
                End If
                If CDec(UltraMskPriceEjareMax.Text) < CDec(UltraMskPriceEjareMin.Text) Then
                    temp = UltraMskPriceEjareMin.Text
                    UltraMskPriceEjareMin.Text = UltraMskPriceEjareMax.Text
                    UltraMskPriceEjareMax.Text = temp
                End If
            End If
            ' The loan amount is required depending on which CmbVam entry is selected. With items
            ' 0 or 1, only UltraVam1 is used and must be numeric.
            If CmbVam.SelectedItem = CmbVam.Items(0) Or CmbVam.SelectedItem = CmbVam.Items(1) Then
                ' The empty check comes before IsNumeric so that a blank field is reported on its
                ' own, before any format error.
                If UltraVam1.Text = "" Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraVam1.Focus()
                    Return False
                End If
                If Not IsNumeric(UltraVam1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraVam1.Focus()
                    Return False
                End If
            End If
            ' Item 2 selects a loan range, so both UltraVam fields are required and numeric, and
            ' then they are swapped into ascending order like the other ranges.
            If CmbVam.SelectedItem = CmbVam.Items(2) Then
                If UltraVam1.Text = "" Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraVam1.Focus()
                    Return False
                End If
                If UltraVam2.Text = "" Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraVam2.Focus()
                    Return False
                End If
                If Not IsNumeric(UltraVam1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraVam1.Focus()
                    Return False
                End If
                If Not IsNumeric(UltraVam2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextVisibleTab)
                    UltraVam2.Focus()
                    Return False
                End If
                If CDec(UltraVam2.Text) < CDec(UltraVam1.Text) Then
                    temp = UltraVam1.Text
                    UltraVam1.Text = UltraVam2.Text
                    UltraVam2.Text = temp
                End If
            End If
        Catch ex As Exception
            ' The True flag passes the exception text along with the generic message, so the error
            ' details reach the dialog.
            DialogDescription.Show.ErrorMsgBox("Error: " & ex.Message, True, "بروز خطا در هنگام تكميل عمليات.")
            result = False
        End Try

        Return result
    End Function
    ''' <summary>
    ''' Enter (character 13) in any listed range or date field moves focus to the next control in
    ''' tab order. The flags mean forward direction, tab-stop controls only, nested containers
    ''' included and wrap-around at the end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateRahnEjare1.KeyPress, DateRahnEjare2.KeyPress, UltraMskArea1.KeyPress, UltraMskArea2.KeyPress, UltraMskBedRoom1.KeyPress, UltraMskBedRoom2.KeyPress, UltraMskEstates1.KeyPress, UltraMskEstates2.KeyPress, UltraMskInfrastructure1.KeyPress, UltraMskInfrastructure2.KeyPress, UltraMskOfStates1.KeyPress, UltraMskOfStates2.KeyPress, UltraMskPriceEjareMin.KeyPress, UltraMskPriceEjareMax.KeyPress, UltraVam1.KeyPress, UltraVam2.KeyPress
        ' Other keys pass through untouched, so normal typing into the masks still works.
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Any key pressed in the box opens the person lookup through ClickBtnPerson. Focus moves to
    ''' the area field only if the lookup left a value in Tag.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ClickBtnPerson()
        ' Tag being set is the signal that a person was actually chosen; if the lookup is
        ' dismissed, focus stays here.
        If txtPersons.Tag IsNot Nothing Then
            UltraMskArea1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This is the first step of the lookup chain: region lookup, then property type, then persons,
    ''' then the area range. Each step advances only when its Tag has been filled.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then
            txtMelkType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern: a chosen property type moves focus on to the persons lookup.
    ''' </summary>
    Private Sub txtMelkType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMelkType.KeyPress
        ClickBtnMelkType()
        If txtMelkType.Tag IsNot Nothing Then
            txtPersons.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread once BackgroundWorker1 finishes. Every branch sets Enabled back to
    ''' True, so the form is usable again whether the work failed, was cancelled or succeeded.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            ' Any exception thrown inside DoWork, including a bad argument cast, arrives here as
            ' e.Error rather than being raised directly.
            If e.Error IsNot Nothing Then
                DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
                Me.Enabled = True
            Else
                ' The shared file at SharedPathFile is deleted only after a successful run. A
                ' failure to delete it is swallowed so that it cannot stop the form from being
                ' re-enabled.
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
        ' Focus is returned to the form after it has been re-enabled, since it was disabled while
        ' the work ran.
        Me.Focus()
    End Sub
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so it must not touch the form's controls directly. All work is
    ''' handed to the FileWorker passed in through RunWorkerAsync.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        'Backgroundworker instance
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        ' The argument must be a PicPreview.FileWorker; any other type throws here, and the
        ' exception reaches RunWorkerCompleted as e.Error.
        Dim ImageWorker As PicPreview.FileWorker = CType(e.Argument, PicPreview.FileWorker)
        ' The worker and event args are passed along so CountWords can report progress, check for
        ' cancellation or set e.Result on this same run.
        ImageWorker.CountWords(worker, e)
    End Sub

    ''' <summary>
    ''' Builds a condition matching any checked item for the list IdLst, with each item's Tag Id
    ''' paired with the fixed list id. It returns an empty string when nothing is checked. The Tag
    ''' values are read late-bound through .[Id], so each checked item must carry a Tag with an Id
    ''' member.
    ''' </summary>
    Private Function CreateDynamicSearchForOneList(ByVal IdLst As Decimal, ByVal ChItems As System.Windows.Forms.ListView.CheckedListViewItemCollection, ByVal IdName As String, ByVal IdDetailName As String) As Object
        Dim SearchWhere As String = ""
        Dim i As Integer
        If ChItems.Count > 0 Then
            ' Every item except the last is joined with a trailing Or. The last one is appended
            ' separately so the string never ends with a dangling Or.
            For i = 0 To ChItems.Count - 2
                SearchWhere &= " ( " & IdDetailName & " = " & ChItems(i).Tag.[Id] & " And " & IdName & " = " & IdLst & " ) Or"
            Next
            ' For example, with Ids 5 and 7, IdDetailName "B", IdName "A" and IdLst 3, the loop
            ' yields " ( B = 5 And A = 3 ) Or". This branch then wraps it into "( ( B = 5 And A =
            ' 3 ) Or ( B = 7 And A = 3 ))".
            If SearchWhere <> "" Then
                SearchWhere = "(" & SearchWhere & " ( " & IdDetailName & " = " & ChItems(ChItems.Count - 1).Tag.[Id] & " And " & IdName & " = " & IdLst & " ))"
            Else
                ' With exactly one checked item the loop runs zero times, so the result is just "(
                ' B = 7 And A = 3 )", without an outer pair of parentheses.
                SearchWhere = "( " & IdDetailName & " = " & ChItems(ChItems.Count - 1).Tag.[Id] & " And " & IdName & " = " & IdLst & " )"
            End If
        End If
        ' The returned string is raw condition text with values concatenated in, ready for the
        ' caller to join into a larger WHERE clause.
        Return SearchWhere
    End Function

End Class
