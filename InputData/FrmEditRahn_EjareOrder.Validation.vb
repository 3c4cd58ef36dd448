' Validates the Rahn/Ejare order form before it is saved, switches its input controls on and off,
' moves focus from field to field from the keyboard, and finishes the form's background file work.
' ValidationMainData checks txtDate against the current Sal period loaded from the database.
' StaticDataValidation checks the remaining fields in a fixed order, one at a time. The KeyUp
' handlers put a zero back into any amount box the user empties, so the numeric checks always have
' text to test. The background worker runs FileWorker.CountWords, and its completion handler
' deletes SharedPathFile and enables the form again.
Imports System.ComponentModel
Imports PicPreview.FileWorker
Imports System.IO
Imports WinSearchCreator
Imports WinAppXml
Imports DynamicReport.PublicReportType
Imports BasicData.BasicEnums
Imports BasicData.BasicDataStructures
Imports BasicData.PublicComponentType
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinMaskedEdit
Imports StarterGrid.GridEvents
Imports DialogDescription
Imports RequireClass
Imports ScanData
Imports System.Data.SqlClient
Imports System.Convert
Imports WinCreatorComponent

Partial Public Class FrmEditRahn_EjareOrder
    Inherits System.Windows.Forms.Form


#Region "Set New Edit Order"
    ''' <summary>
    ''' Valid starts True and is only ever set to False; every failure shows one message and puts
    ''' focus back on txtDate, so the caller only needs the returned flag.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim SalId As String = ""
        Dim SalData As New SaveItem.PublicSalSaveItem
        Dim SalLoader As ResultBack.PublicResultBackProfessional
        Dim Valid As Boolean = True

        'Start ValidationMainData
        'txtDate
        If Trim(txtDate.Text) <> "/  /" Then
            Dim ValidationData As New ValidationData()
            If ValidationData.ValidData(Trim(txtDate.Text)) = True Then
                'Check Sal Active 
                SalLoader = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)

                If SalLoader.Result = True And SalLoader.ResultError = False Then
                    SalData = SalLoader.Obj
                    ' Both bounds are inclusive, so dates equal to StartDay or EndDay pass. Only
                    ' then is IsActive checked, so an out-of-range date on an inactive period
                    ' reports the range message.
                    If Trim(txtDate.Text) >= SalData.StartDay And Trim(txtDate.Text) <= SalData.EndDay Then
                        If SalData.IsActive = False Then
                            ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Valid = False
                            txtDate.Focus()
                        End If
                    Else
                        ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & SalData.StartDay & " تا " & SalData.EndDay & " مي باشد.")
                        Valid = False
                        txtDate.Focus()
                    End If
                Else
                    ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Valid = False
                    txtDate.Focus()
                End If
            Else
                ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & ValidationData.MinYearMD & " تا " & ValidationData.MaxYearMD & " مي باشد.")
                Valid = False
                txtDate.Focus()
            End If
        Else
            ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Valid = False
            txtDate.Focus()
        End If
        Return Valid
        'Finish ValidationMainData
    End Function

    ''' <summary>
    ''' The checks form one If/ElseIf chain, so only the first failing field shows a message and
    ''' gets focus. The order is txtPersons, txtMantaghe, bedrooms, txtMelkType, infrastructure,
    ''' empty date, date validity, the Ejare min/max pair, then the Rahn min/max pair. A Nothing Tag
    ''' on a lookup text box counts as not chosen.
    ''' </summary>
    Public Function StaticDataValidation() As Boolean
        Dim Res As Boolean = True

        'Start StaticDataValidation
        If txtPersons.Tag Is Nothing Then
            ErrorMsgBox("", False, "لطفا نام متقاضي را به طور كامل وارد كنيد.")
            ' Each failing branch first sets an explicit ActiveTab and then calls SelectNextTab to
            ' bring up the tab that holds the field, before focus is set.
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
            UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

            BtnPersonsProperties.Focus()
            Res = False
        ElseIf txtMantaghe.Tag Is Nothing Then
            ErrorMsgBox("", False, "لطفا نام منطقه را به طور كامل وارد كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

            txtMantaghe.Focus()
            Res = False
        ElseIf Not IsNumeric(UltraMskBedRooms.Text) Then
            ErrorMsgBox("", False, "لطفا تعداد خواب را به طور صحيح انتخاب كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

            UltraMskBedRooms.Focus()
            Res = False
        ElseIf IsNothing(txtMelkType.Tag) Then
            ErrorMsgBox("", False, "لطفا نوع ملك را به طور كامل وارد كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

            txtMelkType.Focus()
            Res = False
        ElseIf Not IsNumeric(Trim(UltraMskInfrastructure.Text)) Or Trim(UltraMskInfrastructure.Text) = "0.00" Then
            ErrorMsgBox("", False, "لطفا حداقل زيربنا را به طور صحيح انتخاب كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

            UltraMskInfrastructure.Focus()
            Res = False
        ElseIf Trim(txtDate.Text) = "/  /" Then
            ErrorMsgBox("", False, "لطفا تاريخ را وارد كنيد.")
            UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

            txtDate.Focus()
            Res = False
        Else
            ' This second date check runs only when the chain reaches it. It uses the untrimmed
            ' text, unlike ValidationMainData.
            Dim ValidationData As New ValidationData()

            If ValidationData.ValidData(txtDate.Text) = False Then
                ErrorMsgBox("", False, "لطفا تاريخ را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & ValidationData.MinYearMD & " و " & ValidationData.MaxYearMD & " ميباشد.")
                UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

                txtDate.Focus()
                Res = False
            ElseIf IsNumeric(UltraMskPriceEjareMin.Text) = False OrElse UltraMskPriceEjareMin.Text = 0 Then
                ErrorMsgBox("", False, "لطفا  حداقل اجاره را به طور صحيح انتخاب كنيد.")
                UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

                UltraMskPriceEjareMin.Focus()
                Res = False
            ElseIf IsNumeric(UltraMskPriceEjareMax.Text) = False OrElse UltraMskPriceEjareMax.Text = 0 Then
                ErrorMsgBox("", False, "لطفا حداكثر اجاره را به طور صحيح انتخاب كنيد.")
                UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

                UltraMskPriceEjareMax.Focus()
                Res = False
            ElseIf Convert.ToDecimal(UltraMskPriceEjareMax.Text) < Convert.ToDecimal(UltraMskPriceEjareMin.Text) Then
                ErrorMsgBox("", False, "حداكثر مبلغ اجاره از حداقل مبلغ اجاره كمتر مي باشد.لطفا بررسي شود.")
                UltraMskPriceEjareMax.Focus()
                Res = False
            ElseIf IsNumeric(UltraMskPriceRahnMin.Text) = False OrElse UltraMskPriceRahnMin.Text = 0 Then
                ErrorMsgBox("", False, "لطفا  حداقل رهن را به طور صحيح انتخاب كنيد.")
                UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

                UltraMskPriceRahnMin.Focus()
                Res = False
            ElseIf IsNumeric(UltraMskPriceRahnMax.Text) = False OrElse UltraMskPriceRahnMax.Text = 0 Then
                ErrorMsgBox("", False, "لطفا حداكثر رهن را به طور صحيح انتخاب كنيد.")
                UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                UltraTabControl1.PerformAction(UltraTabControlAction.SelectNextTab)

                UltraMskPriceRahnMax.Focus()
                Res = False
            ElseIf Convert.ToDecimal(UltraMskPriceRahnMax.Text) < Convert.ToDecimal(UltraMskPriceRahnMin.Text) Then
                ErrorMsgBox("", False, "حداكثر مبلغ رهن از حداقل مبلغ رهن كمتر مي باشد.لطفا بررسي شود.")
                UltraMskPriceRahnMax.Focus()
                Res = False
            End If
        End If
        Return Res
        'Finish StaticDataValidation
    End Function

    ''' <summary>
    ''' This turns off the same controls that Active turns back on. Keep both lists in step.
    ''' Disabling BtnAccept and BtnClear stops submitting or clearing while the form is inactive.
    ''' </summary>
    Private Sub InActive()
        UltraMskPriceRahnMin.Enabled = False
        UltraMskPriceRahnMax.Enabled = False
        UltraMskPriceEjareMin.Enabled = False
        UltraMskPriceEjareMax.Enabled = False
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

    Private Sub Active()
        UltraMskPriceRahnMin.Enabled = True
        UltraMskPriceRahnMax.Enabled = True
        UltraMskPriceEjareMin.Enabled = True
        UltraMskPriceEjareMax.Enabled = True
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



    ''' <summary>
    ''' When the box is emptied, it is refilled with "0.00". StaticDataValidation rejects that exact
    ''' text as a missing infrastructure value.
    ''' </summary>
    Private Sub UltraMskInfrastructure_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskInfrastructure.KeyUp
        If UltraMskInfrastructure.Text = "" Then
            UltraMskInfrastructure.Text = "0.00"
        End If
    End Sub

    ''' <summary>
    ''' Integer 0 is assigned and converted to the text "0", which StaticDataValidation's Text = 0
    ''' test rejects. The other three amount handlers work the same way.
    ''' </summary>
    Private Sub UltraMskPriceEjareMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceEjareMin.KeyUp
        If UltraMskPriceEjareMin.Text = "" Then
            UltraMskPriceEjareMin.Text = 0
        End If
    End Sub

    Private Sub UltraMskPriceRahnMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceRahnMin.KeyUp
        If UltraMskPriceRahnMin.Text = "" Then
            UltraMskPriceRahnMin.Text = 0
        End If
    End Sub

    Private Sub UltraMskPriceEjareMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceEjareMax.KeyUp
        If UltraMskPriceEjareMax.Text = "" Then
            UltraMskPriceEjareMax.Text = 0
        End If

    End Sub

    Private Sub UltraMskPriceRahnMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceRahnMax.KeyUp
        If UltraMskPriceRahnMax.Text = "" Then
            UltraMskPriceRahnMax.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Chr(13) is Enter. SelectNextControl moves forward among controls with TabStop set, including
    ''' nested ones, and wraps past the last control.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, txtDesc.KeyPress, UltraMskInfrastructure.KeyPress, UltraMskBedRooms.KeyPress, UltraMskPriceRahnMax.KeyPress, UltraMskPriceEjareMax.KeyPress, UltraMskPriceRahnMin.KeyPress, UltraMskPriceEjareMin.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)

        End If
    End Sub

    ''' <summary>
    ''' Any key press, not only Enter, runs ClickBtnPerson. Focus is not moved afterwards.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ClickBtnPerson()
    End Sub

    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ' Focus moves on to txtMelkType only when the lookup left a Tag, which follows the order
        ' StaticDataValidation checks. Otherwise focus stays here.
        ClickBtnMantaghe()
        If Not txtMantaghe.Tag Is Nothing Then
            txtMelkType.Focus()
        End If
    End Sub

    Private Sub txtMelkType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMelkType.KeyPress
        ClickBtnMelkType()
        If Not txtMelkType.Tag Is Nothing Then
            UltraMskBedRooms.Focus()
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Every path sets Me.Enabled back to True, because the form is expected to be disabled while
    ''' the worker runs. Only a run with no error and no cancel deletes SharedPathFile.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If Not (e.Error Is Nothing) Then
                ErrorMsgBox("Error: " + e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
                Me.Enabled = True
            Else
                Try
                    ' A failure while deleting is caught and ignored, so the form is still enabled
                    ' again.
                    If File.Exists(SharedPathFile) Then
                        File.Delete(SharedPathFile)
                    End If
                Catch ex As Exception

                End Try
                Me.Enabled = True
            End If
        Catch ex As Exception
            ErrorMsgBox("Error: " + e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
            Me.Enabled = True
        End Try
        Me.Focus()

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

    End Sub

    ''' <summary>
    ''' e.Argument must be the PicPreview.FileWorker passed when the worker was started; any other
    ''' type makes the CType throw inside the worker. The worker and e are handed on to CountWords.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim FileWorker As PicPreview.FileWorker = CType(e.Argument, PicPreview.FileWorker)
        FileWorker.CountWords(worker, e)
    End Sub
End Class
