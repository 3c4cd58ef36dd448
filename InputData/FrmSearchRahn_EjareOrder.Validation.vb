' Checks the search-filter inputs on a rent and mortgage search form, moves focus between its
' input boxes, finishes a background file job and builds filter-expression text from checked list
' items. StaticDataValidation walks four numeric min/max pairs and one date pair in a fixed order.
' It stops at the first bad box, and it puts reversed bounds back in order.
' CreateDynamicSearchForOneList turns one list's checked items into an Or-joined clause.
' CreateAllDynamicSearchFormAllList joins the text found in each ListView's Tag with "or".
Imports System.IO
Imports System.Drawing.Imaging
Imports System.ComponentModel


Partial Public Class FrmSearchRahn_EjareOrder
    Inherits System.Windows.Forms.Form

    '------/// Validation Of Data
    Public Function StaticDataValidation() As Boolean

        ' The result starts as True; each failed check sets it to False and exits at once, so
        ' later pairs are never looked at after the first error.
        StaticDataValidation = True

        ' Holds one side of a pair while the two boxes swap their text.
        Dim TmpVar As String = ""


        ' Any exception is caught and ignored, so the function then returns the value set so far,
        ' which is True unless a check had already failed.
        Try
            'بررسي اينكه اگر حد اكثر خوابها وارد شده باشد
            If UltraMskBedRoom1.Text <> "" Or UltraMskBedRoom2.Text <> "" Then
                If IsNumeric(UltraMskBedRoom1.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, ("لطفا حداقل تعداد خواب را به طور صحيح انتخاب كنيد."))
                    ' Every error branch selects tab 0 and then performs NextPage before focusing
                    ' the bad control, so the page after the first is shown.
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    UltraMskBedRoom1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                ' Example: min "2" with max left empty fails here, because IsNumeric("") is False.
                If IsNumeric(UltraMskBedRoom2.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, ("لطفا حداكثر تعداد خواب را به طور صحيح انتخاب كنيد."))
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    UltraMskBedRoom2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                ' Reversed bounds are swapped, not rejected: min "5" and max "3" become min "3"
                ' and max "5". They are compared as Decimal, so "10" ranks above "9".
                If Convert.ToDecimal(UltraMskBedRoom2.Text) < Convert.ToDecimal(UltraMskBedRoom1.Text) Then
                    TmpVar = UltraMskBedRoom1.Text
                    UltraMskBedRoom1.Text = UltraMskBedRoom2.Text
                    UltraMskBedRoom2.Text = TmpVar
                End If
            End If


            'بررسي اينكه اگر حد اكثر زيربنا وارد شده باشد
            If UltraMskInfrastructure1.Text <> "" Or UltraMskInfrastructure2.Text <> "" Then
                ' Unlike the bedroom pair, the text is trimmed before IsNumeric here.
                If IsNumeric(Trim(UltraMskInfrastructure1.Text)) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, ("لطفا حداقل زيربنا را به طور صحيح انتخاب كنيد."))
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    UltraMskInfrastructure1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If IsNumeric(Trim(UltraMskInfrastructure2.Text)) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, ("لطفا حداكثر زيربنا را به طور صحيح انتخاب كنيد."))
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    UltraMskInfrastructure2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Convert.ToDecimal(UltraMskInfrastructure2.Text) < Convert.ToDecimal(UltraMskInfrastructure1.Text) Then
                    TmpVar = UltraMskInfrastructure1.Text
                    UltraMskInfrastructure1.Text = UltraMskInfrastructure2.Text
                    UltraMskInfrastructure2.Text = TmpVar
                End If
            End If


            'بررسي اينكه اگر تاريخ وارد شده باشد
            If Trim(DateRahnEjare1.Text) <> "/  /" Or Trim(DateRahnEjare2.Text) <> "/  /" Then
                ' ValidationData decides if each date is valid, and its MinYearMD and MaxYearMD
                ' values fill the allowed range shown in the message.
                Dim Dat As New RequireClass.ValidationData()
                If Dat.ValidData(DateRahnEjare1.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ ابتدا را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & Dat.MinYearMD & " و " & Dat.MaxYearMD & " ميباشد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    DateRahnEjare1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Dat.ValidData(DateRahnEjare2.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ انتها را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & Dat.MinYearMD & " و " & Dat.MaxYearMD & " ميباشد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    DateRahnEjare2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                ' The dates are compared as strings, character by character. With equal-width
                ' fields, "1399/12/30" sorts before "1400/01/01", and a reversed pair is swapped
                ' like the numeric ones.
                If DateRahnEjare2.Text < DateRahnEjare1.Text Then

                    TmpVar = DateRahnEjare1.Text
                    DateRahnEjare1.Text = DateRahnEjare2.Text
                    DateRahnEjare2.Text = TmpVar
                End If
            End If

            'بررسي اينكه اگر اجاره وارد شده باشد
            If UltraMskPriceEjareMin.Text <> "" Or UltraMskPriceEjareMax.Text <> "" Then
                If IsNumeric(UltraMskPriceEjareMin.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, ("لطفا  حداقل اجاره را به طور صحيح انتخاب كنيد."))
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    UltraMskPriceEjareMin.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                If IsNumeric(UltraMskPriceEjareMax.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, ("لطفا حداكثر اجاره را به طور صحيح انتخاب كنيد."))
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    UltraMskPriceEjareMax.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Convert.ToDecimal(UltraMskPriceEjareMax.Text) < Convert.ToDecimal(UltraMskPriceEjareMin.Text) Then
                    TmpVar = UltraMskPriceEjareMin.Text
                    UltraMskPriceEjareMin.Text = UltraMskPriceEjareMax.Text
                    UltraMskPriceEjareMax.Text = TmpVar
                End If
            End If

            'بررسي اينكه اگر رهن وارد شده باشد
            If UltraMskPriceRahnMin.Text <> "" Or UltraMskPriceRahnMax.Text <> "" Then
                If IsNumeric(UltraMskPriceRahnMin.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, ("لطفا  حداقل رهن را به طور صحيح انتخاب كنيد."))
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    UltraMskPriceRahnMin.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                If IsNumeric(UltraMskPriceRahnMax.Text) = False Then
                    DialogDescription.Show.ErrorMsgBox("", False, ("لطفا حداكثر رهن را به طور صحيح انتخاب كنيد."))
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextPage)
                    UltraMskPriceRahnMax.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Convert.ToDecimal(UltraMskPriceRahnMax.Text) < Convert.ToDecimal(UltraMskPriceRahnMin.Text) Then
                    TmpVar = UltraMskPriceRahnMin.Text
                    UltraMskPriceRahnMin.Text = UltraMskPriceRahnMax.Text
                    UltraMskPriceRahnMax.Text = TmpVar
                End If
            End If
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' Enter (character 13) in any range box moves focus forward in tab order. It stops only at tab
    ''' stops, goes into nested containers and wraps past the last control.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateRahnEjare1.KeyPress, DateRahnEjare2.KeyPress, UltraMskBedRoom1.KeyPress, UltraMskBedRoom2.KeyPress, UltraMskInfrastructure1.KeyPress, UltraMskInfrastructure2.KeyPress, UltraMskPriceEjareMin.KeyPress, UltraMskPriceEjareMax.KeyPress, UltraMskPriceRahnMin.KeyPress, UltraMskPriceRahnMax.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Each key press opens the person lookup through ClickBtnPerson. A non-Nothing Tag afterwards
    ''' marks a choice, and focus moves on to the first bedroom box.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPersons.KeyPress
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then
            UltraMskBedRoom1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This is the first step of the lookup chain, which runs area, then property type, then
    ''' persons, then bedrooms; focus moves on only after the Tag has been set.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then
            txtMelkType.Focus()
        End If
    End Sub

    Private Sub txtMelkType_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMelkType.KeyPress
        ClickBtnMelkType()
        If txtMelkType.Tag IsNot Nothing Then
            txtPersons.Focus()
        End If
    End Sub

#Region "****************************** Add File && BackgroundWorker1"


    ''' <summary>
    ''' Each branch ends with the form enabled again, whether the job failed, was cancelled or
    ''' succeeded.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, _
            ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        Try
            If e.Error IsNot Nothing Then
                ' The worker's own exception text is shown alongside the message.
                DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Enabled = True
            ElseIf e.Cancelled Then
                Enabled = True
            Else
                Try
                    ' After success the shared file is deleted; a failed delete is ignored so the
                    ' form still comes back.
                    If IO.File.Exists(SharedPathFile) = True Then
                        IO.File.Delete(SharedPathFile)
                    End If
                Catch ex As Exception

                End Try
                Enabled = True
            End If

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
            Enabled = True
        End Try
        ' The form takes focus back once the job has finished.
        Focus()

    End Sub 'BackgroundWorker1_RunWorkerCompleted

    ''' <summary>
    ''' No progress is shown while the job runs.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, _
        ByVal e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, _
                ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' This runs on the worker thread. The argument must be a PicPreview.FileWorker, and it
        ' receives both the worker and the event args.
        Dim MyBackgroundWorker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim MyWorkArgument As PicPreview.FileWorker = CType(e.Argument, PicPreview.FileWorker)
        MyWorkArgument.CountWords(MyBackgroundWorker, e)
    End Sub


#End Region
    '----- Create Search Method
    Private Function CreateDynamicSearchForOneList(ByVal IdLst As Decimal, ByVal ChItems As ListView.CheckedListViewItemCollection _
                                                       , ByVal IdName As String, ByVal IdDetailName As String)
        ' The function has no declared return type, so it returns Object. With no checked items it
        ' returns an empty string.
        Dim Txt As String = ""
        If ChItems.Count > 0 Then

            ' The loop stops at Count - 2, so each earlier item ends with "Or" and the last item
            ' is added after it with no trailing "Or".
            For I As Integer = 0 To ChItems.Count - 2
                Txt = Txt & (" ( " & IdDetailName & " = " & ChItems(I).Tag.Id & " And " & IdName & " = " & IdLst & " ) Or")
            Next
            If Txt <> "" Then
                ' Example: names D and L, IdLst 4, item Ids 7 and 9 give "( ( D = 7 And L = 4 ) Or
                ' ( D = 9 And L = 4 ))".
                Txt = "(" & Txt & " ( " & IdDetailName & " = " & ChItems(ChItems.Count - 1).Tag.Id & " And " & IdName & " = " & IdLst & " )" & ")"
            Else
                ' Example: a single checked item with Id 9 gives "( D = 9 And L = 4 )", with no
                ' extra outer parentheses.
                Txt = "( " & IdDetailName & " = " & ChItems(ChItems.Count - 1).Tag.Id & " And " & IdName & " = " & IdLst & " " & ")"
            End If
        End If
        Return Txt
    End Function
    ''' <summary>
    ''' Example: Tag texts "A", "" and "B" give "(A or B)"; if every text is empty the result is an
    ''' empty string.
    ''' </summary>
    Private Function CreateAllDynamicSearchFormAllList(ByVal ArryOfListView As ArrayList) As String
        Dim Txt As String = ""
        Try
            Dim TmpLst As ListView
            For I As Integer = 0 To (ArryOfListView.Count - 1)
                ' Each entry is read as a ListView, and its Tag is reached late-bound through a
                ' Text member. If an exception occurs, it is swallowed and the text built so far
                ' is returned.
                TmpLst = ArryOfListView(I)
                If TmpLst.Tag.Text <> "" Then
                    If Txt = "" Then
                        Txt = TmpLst.Tag.Text
                    Else
                        Txt = Txt & " or " & TmpLst.Tag.Text
                    End If
                End If
            Next
            If Txt <> "" Then
                Txt = "(" & Txt & ")"
            End If
        Catch ex As Exception

        End Try
        Return Txt
    End Function

End Class
