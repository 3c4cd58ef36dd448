''' <summary>
''' Dialog that collects a date, a description and an amount, checks them, and hands the caller a
''' save item through the form's Tag. The caller sets GetSetMablagh, the highest allowed amount, and
''' GetSetNewSalId, the period id, before showing the form. Load clears Tag, so a caller that reads
''' Tag after the dialog closes finds Nothing unless Accept succeeded. Accept runs DataValidation,
''' converts the date with ClassDateTime.miladi, and builds the item with AddDirectItem.
''' ValidationMainData is a separate public check of the date against a period loaded from the
''' database; nothing in this form calls it.
''' </summary>
Public Class FrmNewSabteChangeMelkConditions
#Region "Variables"
    ''' <summary>
    ''' Read once from configuration when the form is constructed; only ValidationMainData uses it.
    ''' </summary>
    Dim ConnStr As String = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value

    Dim NewSalId As String = ""

    Dim Mablagh_T As Decimal = 0

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            ' Stored trimmed, so the value that reaches LoadOneSal has no surrounding spaces.
            NewSalId = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Upper bound for the amount. It defaults to 0, so if the caller never sets it, every positive
    ''' amount fails the check in DataValidation.
    ''' </summary>
    Public Property GetSetMablagh() As Decimal
        Get
            Return Mablagh_T
        End Get
        Set(ByVal value As Decimal)
            Mablagh_T = value
        End Set
    End Property


#End Region
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            ' Runs only after validation passes, so miladi receives a date that ValidData
            ' accepted. The description and the amount are passed on as raw trimmed text.
            Me.Tag = AddDirectItem(New RequireClass.ClassDateTime().miladi(Trim(txtDate.Text)), Trim(txtIncrease.Text), Trim(UltraMskPrice.Text))
            Me.Close()
        End If
    End Sub

    Public Function DataValidation() As Boolean
        Dim dataValid As Boolean = True
        ' An empty masked date field trims to "/  /", so this test means no date was typed.
        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را وارد كنيد.")
            txtDate.Focus()
            dataValid = False
        Else
            Dim ClassValidationData As New RequireClass.ValidationData()
            If ClassValidationData.ValidData(txtDate.Text) = False Then
                DialogDescription.Show.ErrorMsgBox("", False, _
                                                           "لطفا تاريخ پرداخت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " + ClassValidationData.MinYearMD + " و " + _
                                                           ClassValidationData.MaxYearMD + " ميباشد.")
                txtDate.Focus()
                dataValid = False
            ElseIf IsNumeric(UltraMskPrice.Text) = False OrElse UltraMskPrice.Text = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, _
                                                           "لطفا  مبلغ را به طور صحيح انتخاب كنيد.")
                UltraMskPrice.Focus()
                dataValid = False
            ElseIf UltraMskPrice.Text > Convert.ToDouble(GetSetMablagh) Then
                DialogDescription.Show.ErrorMsgBox("", False, _
                                                           "مبلغ پرداختي بايد كوچكتر يا مساوي مبلغ مابه تفاوت باشد.")
                UltraMskPrice.Focus()
                dataValid = False
            Else
                dataValid = True
            End If
        End If
        Return dataValid
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Guarantees Tag is Nothing when the form is cancelled or closed without Accept.
        Me.Tag = Nothing
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the three values into a new save item. Any exception makes it return Nothing, and
    ''' BtnAccept_Click then stores that Nothing in Tag.
    ''' </summary>
    Public Function AddDirectItem(ByVal DateStep As Date, ByVal Descriptions As String, ByVal PriceStep As String) As RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem
        Try
            Dim NewItem As New RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem()
            Dim ClassDateTime As New RequireClass.ClassDateTime()

            NewItem.DateStep = DateStep
            NewItem.PriceStep = PriceStep
            NewItem.Descriptions = Descriptions

            Return NewItem
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Checks, in order, that a date was entered, that ValidData accepts it, that the period loads,
    ''' that the date lies in the period's range, and that the period is active. The first failure
    ''' shows its message, focuses the date and returns False.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim LoadSuccess As RequireClass.ResultBack.PublicResultBackProfessional
        Dim obj As New RequireClass.SaveItem.PublicSalSaveItem()
        Dim dataValid As Boolean = True
        If Not Trim(txtDate.Text) = "/  /" Then
            Dim ClassValidationData As New RequireClass.ValidationData()
            If ClassValidationData.ValidData(Trim(txtDate.Text)) = True Then
                LoadSuccess = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                If LoadSuccess.Result = True And LoadSuccess.ResultError = False Then
                    obj = LoadSuccess.Obj
                    ' The bounds are compared as text, so the ordering holds only when both sides
                    ' share the same fixed-width date layout.
                    If Trim(txtDate.Text) >= obj.StartDay And Trim(txtDate.Text) <= obj.EndDay Then
                        ' A date inside the range still fails if the period is inactive. An active
                        ' period leaves dataValid True.
                        If obj.IsActive = False Then
                            DialogDescription.Show.ErrorMsgBox("", False, _
                                                       "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            dataValid = False
                            txtDate.Focus()
                        Else

                        End If
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, _
                                                           "محدوده تاريخ در دوره كاري جاري بين " + obj.StartDay + " تا " + obj.EndDay + " مي باشد.")
                        dataValid = False
                        txtDate.Focus()
                    End If
                Else
                    ' Reached when the load reports no result or an error, so an unavailable
                    ' database makes the check fail.
                    DialogDescription.Show.ErrorMsgBox("", False, _
                                                           "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    dataValid = False
                    txtDate.Focus()
                End If
            Else
                DialogDescription.Show.ErrorMsgBox("", False, _
                                                           "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " + ClassValidationData.MinYearMD + " تا " + ClassValidationData.MaxYearMD + " مي باشد.")
                dataValid = False
                txtDate.Focus()
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, _
                                                       "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            dataValid = False
            txtDate.Focus()
        End If
        Return dataValid
    End Function

    Private Sub UltraMskPrice_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPrice.KeyUp
        If UltraMskPrice.Text = "" Then
            ' Writes 0 back when the field is cleared, so the later numeric checks never see empty
            ' text.
            UltraMskPrice.Text = 0
        End If
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, txtIncrease.KeyPress, UltraMskPrice.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Enter moves focus to the next tab-stop control, wrapping after the last one, for all
            ' three inputs.
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub
End Class
