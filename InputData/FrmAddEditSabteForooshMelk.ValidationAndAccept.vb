' Checks this form's date, number, price and commission inputs, computes the tiered commission for
' the Foroshande rate, and saves or edits the record when BtnAccept is clicked. Each validation
' method shows a message, moves focus to the control at fault and reports failure. BtnAccept_Click
' first validates the Karshenas calculation rows in UltraGroupBoxKarshenas and asks for
' confirmation. It then saves only when the entered date sorts after the latest DateGhati read
' from the database. In new mode it adds the record and rewinds the form to its first group box;
' in edit mode it edits the record and closes the form.
Imports WinCreatorComponent
Imports System.Data.SqlClient
Imports RequireClass
Partial Public Class FrmAddEditSabteForooshMelk
    Inherits WinCreatorComponent.FrmWithOperation

#Region "Public Enumration "

#End Region

#Region "Public Property "


#End Region

#Region "Private Variable"
#End Region

#Region "Private Function"
    Private Function UpdateUserEditorForSabteMelk(ByVal Id As String, ByVal UserEditor As Object) As Object
        Dim Com As New SqlCommand
        Dim Con As New SqlConnection
        Try
            Con.ConnectionString = ConnStr
            Com.CommandType = CommandType.StoredProcedure
            Com.Connection = Con
            Con.Open()
            Com.CommandText = "UpdateUserEditorForSabteMelk"
            Com.Parameters.Add("@Id", SqlDbType.Decimal)
            Com.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            Com.Parameters("@Id").Value = Trim(GetSetProperties.Id)
            Com.Parameters("@UserEditor").Value = UserEditor
            Com.ExecuteNonQuery()
            Con.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If Con.State = ConnectionState.Open Then
                Con.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when txtDate holds a date that ValidationData accepts, that falls inside
    ''' the working period loaded for GetSetNewSalId, and whose period is active. Each failing
    ''' branch shows its own message and focuses txtDate.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim ResultBack As ResultBack.PublicResultBackProfessional
        Dim DateGhati As String = ""
        Dim Result As Boolean = True
        Dim SaveItem As New SaveItem.PublicSalSaveItem
        ' "/  /" is the text of the date box when only its mask separators are present, so this
        ' branch means no date was typed.
        If Trim(txtDate.Text) <> "/  /" Then

            Dim ClsValid As New ValidationData
            If ClsValid.ValidData(Trim(txtDate.Text)) = True Then

                ' Loads the period record for the form's current GetSetNewSalId. Result must be
                ' True and ResultError False before Obj is treated as a PublicSalSaveItem.
                ResultBack = (New LoadClass.LoadComboSal).LoadOneSal(Me.GetSetNewSalId, ConnStr)
                If ResultBack.Result = True And ResultBack.ResultError = False Then
                    SaveItem = CType(ResultBack.Obj, SaveItem.PublicSalSaveItem)

                    ' These are text comparisons of the trimmed box text against StartDay and
                    ' EndDay. They order dates correctly only when all three strings share the
                    ' same fixed-width year/month/day layout.
                    If Trim(txtDate.Text) >= SaveItem.StartDay And Trim(txtDate.Text) <= SaveItem.EndDay Then

                        ' A date inside the period is still rejected when the period has been
                        ' switched off. An active period falls through with Result left True.
                        If SaveItem.IsActive = False Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Result = False
                            txtDate.Focus()

                        Else


                        End If

                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & SaveItem.StartDay & " تا " & SaveItem.EndDay & " مي باشد.")
                        Result = False
                        txtDate.Focus()
                    End If
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Result = False
                    txtDate.Focus()
                End If

            Else
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & ClsValid.MinYearMD & " تا " & ClsValid.MaxYearMD & " مي باشد.")
                Result = False
                txtDate.Focus()
            End If

        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Result = False
            txtDate.Focus()
        End If

        Return Result
    End Function
    ''' <summary>
    ''' Starts from a failure result (Result False, ResultError True), so each early Return below
    ''' reports failure without any further work.
    ''' </summary>
    Public Function DataValidationUltraGroupBox8() As ResultBack.PublicResultBackProfessional
        Dim ReturnResult As New ResultBack.PublicResultBackProfessional
        ReturnResult.Result = False
        ReturnResult.ResultError = True
        Dim ArrOfSVKarshenasCalc As Collections.ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc)

        ' When rate-based commission is ticked, a rate must have been picked. The picker stores
        ' the chosen rate object in txtNerkhKarshenas.Tag, so a null Tag means nothing was chosen.
        If CheckKarshenasNerkh.Checked = True Then
            If txtNerkhKarshenas.Tag Is Nothing = True Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي كارشناس را به طور صحيح انتخاب كنيد.")
                txtNerkhKarshenas.Focus()
                Return ReturnResult

            End If
        End If

        If CheckKarshenasSabet.Checked = True Then
            ' OrElse keeps CDbl from running on non-numeric text. A fixed amount of zero is
            ' rejected the same way as missing text.
            If Not IsNumeric(Trim(UltraMskSabetKarshenas.Text)) OrElse CDbl(Trim(UltraMskSabetKarshenas.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي كارشناس را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKarshenas.Focus()
                Return ReturnResult

            End If
        End If

        ' The whole result, including Obj, comes from UcKarshenasCalc. On success only the flags
        ' are forced to success; on error, Obj carries the message text shown below.
        ReturnResult = UcKarshenasCalc.ReArrOfSVKarshenasCalc(UltraGroupBoxKarshenas, True)
        If ReturnResult.ResultError = False Then
            ArrOfSVKarshenasCalc = CType(ReturnResult.Obj, Collections.ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc))
            ReturnResult.Result = True
            ReturnResult.ResultError = False

        Else
            DialogDescription.Show.ErrorMsgBox(CStr(ReturnResult.Obj), True, "بروز خطا در هنگام ارزيابي اطلاعات كارشناس .")
        End If

        Return ReturnResult
    End Function
    ''' <summary>
    ''' Applies the same two checks, a picked rate in the Tag and a non-zero numeric fixed amount,
    ''' to the Foroshande and then the Kharidar controls. It stops at the first failure.
    ''' </summary>
    Public Function DataValidationUltraGroupBox4() As Boolean
        Dim Result As Boolean = True

        If CheckForoshandeNerkh.Checked = True Then
            If txtNerkhForoshande.Tag Is Nothing = True Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي فروشنده را به طور صحيح انتخاب كنيد.")
                txtNerkhForoshande.Focus()
                Result = False
                ' Exit Function returns the function's implicit return value rather than Result.
                ' That value is the Boolean default, False, so the failure is still reported.
                Exit Function

            End If
        End If

        If CheckForoshandeSabet.Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetForooshande.Text)) OrElse CDbl(Trim(UltraMskSabetForooshande.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي فروشنده را به طور صحيح انتخاب كنيد.")
                UltraMskSabetForooshande.Focus()
                Result = False
                Exit Function

            End If
        End If

        If CheckKharidarNerkh.Checked = True Then
            If txtNerkhKharidar.Tag Is Nothing = True Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي خريدار را به طور صحيح انتخاب كنيد.")
                ' Unlike the other rate checks, focus goes to the picker button BtnNerkhKharidar
                ' instead of the text box.
                BtnNerkhKharidar.Focus()
                Result = False
                Exit Function

            End If
        End If

        If CheckKharidarSabet.Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetKharidar.Text)) OrElse CDbl(Trim(UltraMskSabetKharidar.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي خريدار را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKharidar.Focus()
                Result = False
                Exit Function

            Else

            End If
        Else

        End If
        Return Result
    End Function
    ''' <summary>
    ''' Checks in order: date present, date valid for ValidationData, TxtShomare filled,
    ''' TxtIdRahgiri filled, and UltraMskPriceKol a non-zero number. The first four stop
    ''' immediately; the price check just sets Result to False.
    ''' </summary>
    Public Function DataValidationUltraGroupBox3() As Boolean
        Dim Result As Boolean = True
        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را وارد كنيد.")
            txtDate.Focus()
            Result = False
            Exit Function

        Else
            Dim Valid As New ValidationData
            ' The date is passed untrimmed here, while the emptiness test above and
            ' ValidationMainData use the trimmed text.
            If Valid.ValidData(txtDate.Text) = False Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & Valid.MinYearMD & " و " & Valid.MaxYearMD & " ميباشد.")
                txtDate.Focus()
                Result = False
                Exit Function

            End If
            If Trim(TxtShomare.Text) = "" Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا شماره قرارداد را به طور كامل وارد كنيد.")
                TxtShomare.Focus()
                Result = False
                Exit Function

            End If

            If Trim(TxtIdRahgiri.Text) = "" Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا كد رهگيري را به طور كامل وارد كنيد.")
                TxtIdRahgiri.Focus()
                Result = False
                Exit Function

            End If

            If Not IsNumeric(Trim(UltraMskPriceKol.Text)) OrElse CDbl(Trim(UltraMskPriceKol.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ فروش را به طور صحيح انتخاب كنيد.")
                UltraMskPriceKol.Focus()
                Result = False

            End If

        End If

        Return Result

    End Function
#End Region

#Region "Click Accept"
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Dim DataResultBack As ResultBack.PublicResultBackProfessional
        Dim ArrOfSVKarshenasCalc As Collections.ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc)
        ' Validates the Karshenas rows and requires them to be unique, passing the Id of the
        ' object held in txtKarshenas.Tag. This is a late-bound member access, so the Tag must
        ' already hold an object with an Id before Accept is clicked.
        DataResultBack = UcKarshenasCalc.ReValidateArrOfSVKarshenasCalcMustBeUnique(UltraGroupBoxKarshenas, CDec(txtKarshenas.Tag.Id), True)

        If DataResultBack.Result = True And DataResultBack.ResultError = False Then
            ArrOfSVKarshenasCalc = CType(DataResultBack.Obj, Collections.ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc))

            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' If this lookup fails because of a database error, nothing is saved.
                Dim ResultBackDate As ResultBack.PublicResultBackProfessional = (New FindItem).FindUserEditorForDateGhati(ConnStr)
                Dim MaxDateEslahiGhati As String = ""
                If ResultBackDate.Result = True And ResultBackDate.ResultError = False Then
                    ' DateGhati is read late-bound from Obj. It is used only when the lookup
                    ' reported success without error.
                    MaxDateEslahiGhati = CStr(ResultBackDate.Obj.DateGhati)
                End If
                If ResultBackDate.ResultError = True Then
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام دريافت تاريخ قطعي از بانك اطلاعاتي. مجددا تلاش نماييد.")
                    Exit Sub
                End If
                ' This is a text comparison, so the saved date must sort after the latest
                ' DateGhati. Otherwise the else branch reports that operations up to that date are
                ' final and nothing is saved.
                If MaxDateEslahiGhati < txtDate.Text Then
                    If Me.GetSetFormMode = FormMode.NewMode Then
                        ' Adds the record from the Foroshande and Kharidar objects held in the
                        ' Tags, the validated Karshenas rows and the form's GetSetAmlakOperation.
                        ' On failure the form is left as it is so the user can retry.
                        DataResultBack = Me.AddData(txtIdForosh.Tag, txtKharidar.Tag, ArrOfSVKarshenasCalc, Me.GetSetAmlakOperation)
                        If DataResultBack.Result = True And DataResultBack.ResultError = False Then
                            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                            ' The Obj returned by AddData is passed on with IdSanad and the three
                            ' Tag objects. The Tags are cleared only afterwards, because ClearTag
                            ' would empty them.
                            Me.AddDirectItem(DataResultBack.Obj, IdSanad, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)
                            Me.ClearTag()
                            Me.ClearData()
                            ' Rewinds the form to its first step: only UGroupBox1 stays visible
                            ' and Back, Accept and Next are disabled until the user navigates
                            ' again.
                            Navigation = NumberingGroup.One
                            Me.UGroupBox1.Visible = True
                            Me.UltraGroupBox2.Visible = False
                            Me.UltraGroupBox3.Visible = False
                            Me.UltraGroupBox4.Visible = False
                            Me.UltraGroupBox7.Visible = False
                            Me.UltraGroupBoxKarshenas.Visible = False
                            Me.BtnBack.Enabled = False
                            Me.BtnAccept.Enabled = False
                            Me.BtnNext.Enabled = False
                        End If
                    Else
                        ' In edit mode the record is first checked in the voucher data for a
                        ' commission receipt or Karshenas payment. If one exists, the edit is
                        ' refused and the form is closed without saving.
                        Dim ResultBool As Boolean = (New FindItem).FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas(ConnStr, GetSetProperties.Id)
                        If ResultBool = True Then
                            DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & Radif & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است و عمليات ويرايش با شكست روبرو گرديد.")
                            Me.ClearTag()
                            Me.ClearData()
                            Me.Close()
                        Else
                            ' Edits the record identified by GetSetProperties.Id and IdSanad. Only
                            ' when this succeeds is the item updated through UpdateDirectItem and
                            ' the form closed; on failure the form stays open.
                            ResultBool = EditData(GetSetProperties.Id, GetSetProperties.IdSanad, txtIdForosh.Tag, txtKharidar.Tag, ArrOfSVKarshenasCalc, Me.GetSetAmlakOperation)
                            If ResultBool = True Then
                                DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                                Me.UpdateDirectItem(Me.GetSetItem, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)
                                Me.ClearTag()
                                Me.ClearData()
                                Me.Close()
                            End If
                        End If
                    End If
                Else
                    DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & MaxDateEslahiGhati & "قطعي شده اند.")
                End If

            End If



        End If

    End Sub
#End Region
#Region "Click BtnForoshande"

    ''' <summary>
    ''' ClickBtnForoshande fills txtIdForosh.Tag when a choice is made. Focus only advances when
    ''' that Tag ends up set.
    ''' </summary>
    Private Sub BtnIdForosh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIdForosh.Click
        Me.ClickBtnForoshande()
        If txtIdForosh.Tag Is Nothing = False Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
#End Region
#Region "Click BtnKhardiar"

    ''' <summary>
    ''' Focus only advances when the picker reports success and also left a Kharidar object in the
    ''' Tag.
    ''' </summary>
    Private Sub BtnKharidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKharidar.Click
        If Me.ClickBtnKharidar() = True Then
            If txtKharidar.Tag Is Nothing = False Then
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If
    End Sub
#End Region
#Region "BtnNerkhForoshande"
    ''' <summary>
    ''' After a successful pick, the Foroshande total becomes the rate amount plus the fixed amount.
    ''' For example, a rate amount of 1,000,000 and a fixed amount of 200,000 give 1,200,000.
    ''' Convert.ToDecimal throws if either box holds non-numeric text.
    ''' </summary>
    Private Sub BtnNerkhForoshande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhForoshande.Click
        Dim Result As Boolean = Me.ClickBtnNerkhForoshande()
        If Result = True Then
            UltraMskPriceKolForoshande.Text = CStr(Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text))
            If txtNerkhForoshande.Tag Is Nothing = False Then
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmNerkh1 read-only, preselecting the current rate and its group. It loads every
    ''' bracket of the chosen group and fills the rate text, amount and Tag for Foroshande. It
    ''' returns True only when at least one bracket applied to UltraMskPriceKol.
    ''' </summary>
    Private Function ClickBtnNerkhForoshande() As Boolean
        Try
            Dim ClsFrmNerk As New BasicData.FrmNerkh1
            ClsFrmNerk.ISDoubleClickOrEnter = True
            ClsFrmNerk.GetSetUserName = Me.GetSetUserName
            ClsFrmNerk.GetSetNewSalId = (Me.GetSetNewSalId)
            ' Passes the currently held rate object, or Nothing, so the picker can show the
            ' previous choice. The group Id is read from it late-bound.
            ClsFrmNerk.GetSetSV = CType(txtNerkhForoshande.Tag, SaveItem.PublicNerkhSaveItem)
            If txtNerkhForoshande.Tag Is Nothing = False Then
                ClsFrmNerk.GetSetIdGroupNerkh = txtNerkhForoshande.Tag.NerkhGroup.Id
            Else
                ClsFrmNerk.GetSetIdGroupNerkh = Nothing
            End If
            ClsFrmNerk.ReadOnlyForm = True
            Dim OkState As Boolean = False
            ClsFrmNerk.ShowDialog()
            ' A null Tag on the dialog means no choice was made, so OkState stays False and the
            ' caller skips its recalculation.
            If ClsFrmNerk.Tag Is Nothing = False Then
                Dim PublicNerkhGroupSaveItem As New SaveItem.PublicNerkhGroupSaveItem
                If TypeOf ClsFrmNerk.Tag Is SaveItem.PublicNerkhGroupSaveItem Then
                    PublicNerkhGroupSaveItem = CType(ClsFrmNerk.Tag, SaveItem.PublicNerkhGroupSaveItem)
                ElseIf TypeOf ClsFrmNerk.Tag Is ListView.SelectedListViewItemCollection Then
                    Dim Arr As ListView.SelectedListViewItemCollection = CType(ClsFrmNerk.Tag, ListView.SelectedListViewItemCollection)
                    ' When rows are returned, only the first selected row is used, and its group
                    ' stands for the whole selection.
                    Dim PublicNerkhSaveItem As SaveItem.PublicNerkhSaveItem = CType(Arr.Item(0).Tag, SaveItem.PublicNerkhSaveItem)
                    PublicNerkhGroupSaveItem = PublicNerkhSaveItem.NerkhGroup
                End If


                ArrayOfListViewForoshande.Clear()
                ArrayOfListViewForoshande = (New FindItem).FindNerkh(ConnStr, PublicNerkhGroupSaveItem.Id)

                ' CDec throws on a non-numeric contract price. The Catch below turns that into an
                ' error message and a False result.
                Dim PriceKol As Decimal = CDec(UltraMskPriceKol.Text)

                Dim SumOfNerkh As Decimal = 0
                Dim SumOfNerkhDarSad As Decimal = 0
                Dim x As New SaveItem.PublicNerkhSaveItem
                Dim xMatch As SaveItem.PublicNerkhSaveItem = Nothing
                ' This loop only leaves x pointing at the group's last row. The check below treats
                ' that row's PriceTa as the top of the table.
                For I As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                    x = CType(ArrayOfListViewForoshande.Item(I), SaveItem.PublicNerkhSaveItem)
                Next
                If PriceKol > x.PriceTa Then
                    DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                    ' Returning here through Exit Function yields False, and none of the rate
                    ' boxes are changed.
                    Exit Function

                End If

                ' This is a tiered sum over every bracket whose PriceAz is at or below the price.
                ' The bracket containing the price adds (price - PriceAz) x rate / 100, with the
                ' rate parsed from Name. Each bracket below it adds its PriceNerkh. Example:
                ' price 150,000,000 in a bracket starting at 100,000,000 with Name "2" gives
                ' 50,000,000 x 2 / 100 = 1,000,000, plus the lower brackets' PriceNerkh.
                For j As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                    x = CType(ArrayOfListViewForoshande.Item(j), SaveItem.PublicNerkhSaveItem)
                    If PriceKol >= x.PriceAz Then
                        If PriceKol <= x.PriceTa Then
                            SumOfNerkhDarSad += ((PriceKol - x.PriceAz) * Convert.ToDecimal(x.Name)) / 100
                            If xMatch Is Nothing Then xMatch = x
                            OkState = True
                        Else
                            SumOfNerkhDarSad += x.PriceNerkh
                            OkState = True
                        End If

                    End If
                Next
                ' The box shows the rate of the row the price fell in, or of the group's last row
                ' when none did. The Tag still points into the group, which the picker reads back
                ' through NerkhGroup.
                If xMatch IsNot Nothing Then x = xMatch
                Me.txtNerkhForoshande.Text = CStr(x.Name)
                Me.UltraMskPriceNerkhForoshande.Text = CStr(SumOfNerkhDarSad)
                Me.txtNerkhForoshande.Tag = x
                ' When a Karshenas rate is already chosen, its amount is recomputed as that rate
                ' percent of the Foroshande total plus the Kharidar total. For example, rate 10
                ' with totals 1,200,000 and 300,000 gives 150,000. The fixed Karshenas amount is
                ' then added to get the Karshenas total.
                If txtNerkhKarshenas.Tag Is Nothing = False Then
                    Me.UltraMskPriceKolForoshande.Text = CStr(Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text))
                    Me.UltraMskPriceNerkhKarshenas.Text = CStr((Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100)
                    Me.UltraMskPriceKolKarshenas.Text = CStr(Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text))


                End If


                ' OkState is False here when no bracket's PriceAz was at or below the price, for
                ' example a price below the first bracket.
                If OkState = False Then
                    DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")

                End If
            End If
            Return OkState

        Catch ex As Exception
            ' Any exception, including a bad number in the rate or amount boxes, is shown as an
            ' error, and False is returned so the caller does not recompute the totals.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام محاسبه نرخ كميسيون فروشنده.")
            Return False
        End Try


    End Function
#End Region

End Class
