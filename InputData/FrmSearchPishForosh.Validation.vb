' Checks the search form's range criteria before a search runs, and handles keyboard navigation
' and a background file task for the form. For each min/max pair, StaticDataValidation acts only
' when one of the two fields is filled, then requires both to be valid. It swaps a reversed pair
' in place, so later code reads the smaller value from the first field. The first failure shows an
' error, selects the tab holding the field, focuses it and returns False. The BackgroundWorker
' runs FileWorker.CountWords off the UI thread, and its completion handler re-enables the form in
' every branch it reaches.
Imports WinSearchCreator.SearchDataHelper
Imports RequireClass.ComboClass
Imports Infragistics.Win.UltraWinGrid
Imports StarterGrid.clsGlobalGrid
Imports RequireClass.StringCls
Imports System.Math
Imports CodingClass.Shared
Imports System.IO

Partial Public Class FrmSearchPishForosh
    Inherits System.Windows.Forms.Form

#Region "Functions"

    ''' <summary>
    ''' Starts as True and only ever turns False. The first failed check exits at once, so the
    ''' checks and swaps after it do not run. Swaps done by earlier blocks stay in the fields even
    ''' when a later block fails. Example: Area1 "200" and Area2 "150" pass both numeric tests and
    ''' leave as Area1 "150" and Area2 "200".
    ''' </summary>
    Public Function StaticDataValidation() As Boolean
        StaticDataValidation = True
        ' Shared scratch value for every min/max swap below.
        Dim Tmp_Str As String = ""
        Try
            ' A pair with only one side filled still fails, because IsNumeric on an empty string
            ' is False. Example: Area1 "100" and Area2 "" produce the maximum-area error and focus
            ' Area2.
            If (Trim(UltraMskArea1.Text) <> "") Or (Trim(UltraMskArea2.Text) <> "") Then
                If Not IsNumeric(Trim(UltraMskArea1.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل مساحت زمين را به طور صحيح انتخاب كنيد.")
                    ' Selecting the first tab and then performing NextTab leaves the tab after it
                    ' active, so the field focused next is on screen. Every error branch below
                    ' repeats this pair of steps before Focus.
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskArea1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Not IsNumeric(Trim(UltraMskArea2.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر مساحت زمين را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskArea2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                ' Both sides are converted to Decimal, so "90" versus "100" is ordered by value
                ' and not by text. After this step the first field never holds the larger number.
                If (Convert.ToDecimal(UltraMskArea2.Text) < Convert.ToDecimal(UltraMskArea1.Text)) Then
                    Tmp_Str = UltraMskArea1.Text
                    UltraMskArea1.Text = UltraMskArea2.Text
                    UltraMskArea2.Text = Tmp_Str
                End If
            End If

            ' Unlike the area pair, these texts are not trimmed here. A field holding only spaces
            ' counts as filled and then fails IsNumeric.
            If (UltraMskEstates1.Text <> "") Or (UltraMskEstates2.Text <> "") Then
                If Not IsNumeric(UltraMskEstates1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل تعداد طبقات را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskEstates1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Not IsNumeric(UltraMskEstates2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر تعداد طبقات را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskEstates2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                ' Same numeric swap as for area. It runs only after both sides have passed
                ' IsNumeric.
                If (Convert.ToDecimal(UltraMskEstates2.Text) < Convert.ToDecimal(UltraMskEstates1.Text)) Then
                    Tmp_Str = UltraMskEstates1.Text
                    UltraMskEstates1.Text = UltraMskEstates2.Text
                    UltraMskEstates2.Text = Tmp_Str
                End If
            End If

            ' Same filled-then-numeric-then-swap pattern for the second floor-related pair.
            If (UltraMskOfStates1.Text <> "") Or (UltraMskOfStates2.Text <> "") Then
                If Not IsNumeric(UltraMskOfStates1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل طبقه را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskOfStates1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Not IsNumeric(UltraMskOfStates2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر طبقه را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskOfStates2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If (Convert.ToDecimal(UltraMskOfStates2.Text) < Convert.ToDecimal(UltraMskOfStates1.Text)) Then
                    Tmp_Str = UltraMskOfStates1.Text
                    UltraMskOfStates1.Text = UltraMskOfStates2.Text
                    UltraMskOfStates2.Text = Tmp_Str
                End If
            End If

            ' Same pattern for the bedroom pair, again without trimming before the emptiness test
            ' or IsNumeric.
            If (UltraMskBedRoom1.Text <> "") Or (UltraMskBedRoom2.Text <> "") Then
                If Not IsNumeric(UltraMskBedRoom1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل تعداد خواب را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskBedRoom1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Not IsNumeric(UltraMskBedRoom2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر تعداد خواب را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskBedRoom2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If (Convert.ToDecimal(UltraMskBedRoom2.Text) < Convert.ToDecimal(UltraMskBedRoom1.Text)) Then
                    Tmp_Str = UltraMskBedRoom1.Text
                    UltraMskBedRoom1.Text = UltraMskBedRoom2.Text
                    UltraMskBedRoom2.Text = Tmp_Str
                End If
            End If

            ' The emptiness test uses the raw text, while the numeric tests below trim it first.
            If (UltraMskInfrastructure1.Text <> "") Or (UltraMskInfrastructure2.Text <> "") Then
                If Not IsNumeric(Trim(UltraMskInfrastructure1.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل زيربنا را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskInfrastructure1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Not IsNumeric(Trim(UltraMskInfrastructure2.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر زيربنا را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskInfrastructure2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If (Convert.ToDecimal(UltraMskInfrastructure2.Text) < Convert.ToDecimal(UltraMskInfrastructure1.Text)) Then
                    Tmp_Str = UltraMskInfrastructure1.Text
                    UltraMskInfrastructure1.Text = UltraMskInfrastructure2.Text
                    UltraMskInfrastructure2.Text = Tmp_Str
                End If
            End If

            ' The date fields are masked, and an untouched field trims to "/  /". Any other text
            ' in either field means a date was started, so both ends must pass ValidData.
            If (Trim(DateRahnEjare1.Text) <> "/  /") Or (Trim(DateRahnEjare2.Text) <> "/  /") Then
                ' A fresh ValidationData is built per block. The error text appends its MinYearMD
                ' and MaxYearMD to show the allowed range.
                Dim MyDateRequereClass As New RequireClass.ValidationData

                If Not MyDateRequereClass.ValidData(DateRahnEjare1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ ابتدا را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " + MyDateRequereClass.MinYearMD + " و " + MyDateRequereClass.MaxYearMD + " ميباشد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    DateRahnEjare1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                If Not MyDateRequereClass.ValidData(DateRahnEjare2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ انتها را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " + MyDateRequereClass.MinYearMD + " و " + MyDateRequereClass.MaxYearMD + " ميباشد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    DateRahnEjare2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                ' The comparison is between strings, not dates, so the order is decided character
                ' by character from the left. It matches date order only when both texts share the
                ' same fixed-width layout.
                If (DateRahnEjare2.Text < DateRahnEjare1.Text) Then
                    Tmp_Str = DateRahnEjare1.Text
                    DateRahnEjare1.Text = DateRahnEjare2.Text
                    DateRahnEjare2.Text = Tmp_Str
                End If
            End If

            ' Second date pair, handled the same way as the first: filled check against the empty
            ' mask, ValidData on both ends, then a textual swap.
            If (Trim(DateTahvil1.Text) <> "/  /") Or (Trim(DateTahvil2.Text) <> "/  /") Then
                Dim MyDateRequereClass As New RequireClass.ValidationData

                If Not MyDateRequereClass.ValidData(DateTahvil1.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ ابتدا براي تحويل را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " + MyDateRequereClass.MinYearMD + " و " + MyDateRequereClass.MaxYearMD + " ميباشد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    DateTahvil1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                If Not MyDateRequereClass.ValidData(DateTahvil2.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ انتها براي تحويل را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " + MyDateRequereClass.MinYearMD + " و " + MyDateRequereClass.MaxYearMD + " ميباشد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    DateTahvil2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                If (DateTahvil2.Text < DateTahvil1.Text) Then
                    Tmp_Str = DateTahvil1.Text
                    DateTahvil1.Text = DateTahvil2.Text
                    DateTahvil2.Text = Tmp_Str
                End If
            End If

            ' Rent range pair, with the same numeric checks and Decimal-based swap as the other
            ' numeric pairs.
            If (UltraMskPriceEjareMin.Text <> "") Or (UltraMskPriceEjareMax.Text <> "") Then
                If Not IsNumeric(UltraMskPriceEjareMin.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل اجاره را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskPriceEjareMin.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If Not IsNumeric(UltraMskPriceEjareMax.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر اجاره را به طور صحيح انتخاب كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraMskPriceEjareMax.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
                If (Convert.ToDecimal(UltraMskPriceEjareMax.Text) < Convert.ToDecimal(UltraMskPriceEjareMin.Text)) Then
                    Tmp_Str = UltraMskPriceEjareMin.Text
                    UltraMskPriceEjareMin.Text = UltraMskPriceEjareMax.Text
                    UltraMskPriceEjareMax.Text = Tmp_Str
                End If
            End If

            ' For the first two CmbVam entries only UltraVam1 is required, non-empty and numeric.
            ' UltraVam2 is neither checked nor swapped in this case. If the combo has fewer items
            ' than indexed here, the lookup throws and the Catch below reports a failure.
            If (CmbVam.SelectedItem = Me.CmbVam.Items(0)) Or (CmbVam.SelectedItem = Me.CmbVam.Items(1)) Then
                If (UltraVam1.Text = "") Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraVam1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                ' Reached only when the text is non-empty, so this error is for text that is
                ' present but not a number.
                If (Not IsNumeric(UltraVam1.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraVam1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If
            End If

            ' For the third CmbVam entry both loan fields are required. Both emptiness checks run
            ' before either numeric check, so an empty UltraVam2 is reported before a non-numeric
            ' UltraVam1.
            If (CmbVam.SelectedItem = Me.CmbVam.Items(2)) Then
                If (UltraVam1.Text = "") Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraVam1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                If (UltraVam2.Text = "") Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraVam2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                If (Not IsNumeric(UltraVam1.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraVam1.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                If (Not IsNumeric(UltraVam2.Text)) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر مبلغ وام را به طور صحيح وارد كنيد.")
                    UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.NextTab)
                    UltraVam2.Focus()
                    StaticDataValidation = False
                    Exit Function
                End If

                ' Runs only after both loan texts passed IsNumeric. The Decimal comparison puts
                ' the smaller amount in UltraVam1.
                If (Convert.ToDecimal(UltraVam2.Text) < Convert.ToDecimal(UltraVam1.Text)) Then
                    Tmp_Str = UltraVam1.Text
                    UltraVam1.Text = UltraVam2.Text
                    UltraVam2.Text = Tmp_Str
                End If
            End If

        Catch ex As Exception
            ' Any exception in the checks ends here with an error message and a False result. This
            ' includes text that IsNumeric accepts but Convert.ToDecimal cannot parse, and any
            ' swaps already done stay in place.
            DialogDescription.Show.ErrorMsgBox("Error: " + ex.Message, True, "بروز خطا در هنگام تكميل عمليات.")
            StaticDataValidation = False
        End Try
        ' Returns the function-name variable, which still holds True unless a branch set it to
        ' False.
        Return StaticDataValidation
    End Function

#End Region

#Region "Events"

#Region "Button Events"

    ''' <summary>
    ''' Shared handler for every range field. Enter moves focus to the next tab-stop control in tab
    ''' order, searching nested containers and wrapping past the last control. The key press is not
    ''' marked handled, so the control still receives it.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateRahnEjare1.KeyPress, DateRahnEjare2.KeyPress, DateTahvil1.KeyPress, DateTahvil2.KeyPress, UltraMskArea1.KeyPress, UltraMskArea2.KeyPress, UltraMskBedRoom1.KeyPress, UltraMskBedRoom2.KeyPress, UltraMskEstates1.KeyPress, UltraMskEstates2.KeyPress, UltraMskInfrastructure1.KeyPress, UltraMskInfrastructure2.KeyPress, UltraMskOfStates1.KeyPress, UltraMskOfStates2.KeyPress, UltraMskPriceEjareMin.KeyPress, UltraMskPriceEjareMax.KeyPress, UltraVam1.KeyPress, UltraVam2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

#Region "Browse Pressed"

    ''' <summary>
    ''' Any key in this box opens the person picker through ClickBtnPerson. A non-Nothing Tag
    ''' afterwards is taken as a completed selection, and focus then jumps to the first area field.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ClickBtnPerson()
        If (txtPersons.Tag IsNot Nothing) Then
            UltraMskArea1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any key opens the picker through ClickBtnMantaghe. With a Tag set, focus moves to
    ''' txtMelkType, which with the next two handlers chains this box, txtMelkType, txtPersons, then
    ''' UltraMskArea1.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If (txtMantaghe.Tag IsNot Nothing) Then
            txtMelkType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any key opens the picker through ClickBtnMelkType. With a Tag set, focus moves on to
    ''' txtPersons.
    ''' </summary>
    Private Sub txtMelkType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMelkType.KeyPress
        ClickBtnMelkType()
        If (txtMelkType.Tag IsNot Nothing) Then
            txtPersons.Focus()
        End If
    End Sub

#End Region

#End Region

#End Region

#Region "Functions"

    ''' <summary>
    ''' Runs on the UI thread when DoWork finishes. An error is shown and a cancellation is ignored.
    ''' Only a normal finish deletes SharedPathFile. Every branch sets Me.Enabled back to True
    ''' before the form is refocused.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If Not (e.Error Is Nothing) Then
                DialogDescription.Show.ErrorMsgBox("Error: " + e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled = True Then
                Me.Enabled = True
            Else
                Try
                    ' A failure to delete the shared file is swallowed, so the form is re-enabled
                    ' even when the file cannot be removed.
                    If File.Exists(SharedPathFile) Then
                        File.Delete(SharedPathFile)
                    End If
                Catch ex As Exception

                End Try
                Me.Enabled = True
            End If
        Catch ex As Exception
            ' The outer handler covers failures raised while handling the result, and it still
            ' re-enables the form.
            DialogDescription.Show.ErrorMsgBox("Error: " + e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
            Me.Enabled = True
        End Try
        ' Focus is taken only after the form has been re-enabled.
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Progress reports from the worker are not acted on.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so it must not touch form controls. e.Argument must be a
    ''' PicPreview.FileWorker. Otherwise CType throws, and the exception reaches RunWorkerCompleted
    ''' as e.Error.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim FileWork As PicPreview.FileWorker = CType(e.Argument, PicPreview.FileWorker)
        ' The worker and the event arguments are handed on unchanged, leaving any progress,
        ' cancellation or result to CountWords.
        FileWork.CountWords(worker, e)
    End Sub

#End Region

End Class
