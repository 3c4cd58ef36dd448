' Drives a six-step wizard on this form and keeps the commission totals consistent as options are
' switched off. The Navigation field holds the current NumberingGroup step; BtnNext_Click
' validates the visible panel, hides it, shows the next one and advances Navigation, and
' BtnBack_Click reverses each move without validating. Panels are swapped only by toggling
' Visible, so entered values persist when moving back and forth. At step Five the Next handler
' assembles a text summary of every panel into TxtDescAll and enables BtnAccept. The
' CheckedChanged handlers zero a disabled component, then recompute the totals derived from it,
' and the TextChanged handlers keep four price fields from ever staying empty.
Imports System.Collections.ObjectModel
Imports RequireClass.Seperator

Partial Public Class FrmAddEditSabteChangeMelk
    Inherits WinCreatorComponent.FrmWithOperation


    ''' <summary>
    ''' Distinguishes creating a record (1) from editing one (2); the explicit values start at 1, so
    ''' a default 0 matches neither member.
    ''' </summary>
    Enum FormMode
        NewMode = 1
        EditMode = 2
    End Enum

    ''' <summary>
    ''' Wizard step numbers stored in Navigation; each member maps to one visible panel: One to
    ''' Panel1, Two to UltraGroupBox8, Three to UltraGroupBox6, Four to UltraGroupBoxKarshenas, Five
    ''' to UltraGroupBox4, six to UltraGroupBox7.
    ''' </summary>
    Enum NumberingGroup
        One = 1
        Two = 2
        Three = 3
        Four = 4
        Five = 5
        six = 6

    End Enum


    ''' <summary>
    ''' Moves forward one step only when that step's validation passes; on failure nothing changes
    ''' and Navigation keeps its value, so the same panel stays shown.
    ''' </summary>
    Private Sub BtnNext_Click(sender As Object, e As EventArgs) Handles BtnNext.Click
        ' Joined lists of the condition rows' DateStep, PriceStep and Descriptions values; they
        ' stay empty when LvDataConditions has no rows.
        Dim strNewStep As String = ""
        Dim strNewPriceStep As String = ""
        Dim strNewDescriptionStep As String = ""
        Dim oResultBack As RequireClass.ResultBack.PublicResultBackProfessional
        Select Case Navigation
            Case NumberingGroup.One
                ' Leaving step One makes BtnBack usable, because BtnBack_Click disables it again
                ' when returning to One.
                If DataValidationUltraGroupBox1_2() = True Then
                    Panel1.Visible = False
                    UltraGroupBox8.Visible = True
                    BtnBack.Enabled = True
                    Navigation = NumberingGroup.Two
                    txtDate.Focus()
                End If
            Case NumberingGroup.Two
                If DataValidationUltraGroupBox3() = True Then


                    ' Step Two needs both DataValidationUltraGroupBox3 and ValidationMainData to
                    ' return True before the panel changes.
                    If ValidationMainData() Then

                        UltraGroupBox8.Visible = False

                        UltraGroupBox6.Visible = True

                        Navigation = NumberingGroup.Three
                        CheckForoshandeNerkh.Focus()
                    End If


                End If
            Case NumberingGroup.Three
                If DataValidationUltraGroupBox4() = True Then


                    UltraGroupBox6.Visible = False
                    UltraGroupBoxKarshenas.Visible = True
                    Navigation = NumberingGroup.Four
                    BtnKarshenas.Focus()
                End If
            Case NumberingGroup.Four
                ' Step Four runs the same DataValidationUltraGroupBox4 check as step Three before
                ' moving on.
                If DataValidationUltraGroupBox4() = True Then


                    UltraGroupBoxKarshenas.Visible = False
                    UltraGroupBox4.Visible = True
                    ' Next stays usable on step Five only when txtKarshenas.Tag holds a value;
                    ' otherwise the user cannot reach step six from here.
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.Five

                    If txtKarshenas.Tag IsNot Nothing Then
                        BtnNext.Enabled = True
                    Else
                        BtnNext.Enabled = False
                    End If

                End If
            Case NumberingGroup.Five
                ' The check returns a result object rather than a Boolean; the step advances only
                ' when Result is True and ResultError is False, and Obj is read as a collection of
                ' PublicSVKarshenasCalc items.
                oResultBack = DataValidationUltraGroupBox8()
                If oResultBack.Result = True And oResultBack.ResultError = False Then
                    Dim ArrOfKarshenas As Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc) = oResultBack.Obj
                    Dim Sp As New RequireClass.Seperator()
                    UltraGroupBox4.Visible = False
                    UltraGroupBox7.Visible = True
                    ' On the final step only BtnAccept can go on; Next is disabled and
                    ' BtnBack_Click turns Accept off again when leaving step six.
                    BtnAccept.Enabled = True
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.six
                    ' Rebuilds ArrayOfListViewConditions from the Tag of each LvDataConditions
                    ' item, in list order, so it reflects the list as it is now rather than any
                    ' earlier contents.
                    ArrayOfListViewConditions.Clear()
                    For i As Integer = 0 To LvDataConditions.Items.Count - 1
                        Dim CurItem As RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem = LvDataConditions.Items(i).Tag
                        ArrayOfListViewConditions.Add(CurItem)
                    Next
                    If ArrayOfListViewConditions.Count > 0 Then

                        ' Appends every value but the last followed by SeperatorForFormatMoney,
                        ' then the last one alone, so separators appear only between items; for
                        ' rows with DateStep A, B, C the result is A, separator, B, separator, C.
                        ' With a single row the loop runs zero times and only that row's value is
                        ' added.
                        For i As Integer = 0 To ArrayOfListViewConditions.Count - 2
                            strNewStep += ArrayOfListViewConditions(i).DateStep & SeperatorForFormatMoney
                            strNewPriceStep += ArrayOfListViewConditions(i).PriceStep & SeperatorForFormatMoney
                            strNewDescriptionStep += ArrayOfListViewConditions(i).Descriptions & SeperatorForFormatMoney
                        Next
                        strNewStep += ArrayOfListViewConditions(ArrayOfListViewConditions.Count - 1).DateStep
                        strNewPriceStep += ArrayOfListViewConditions(ArrayOfListViewConditions.Count - 1).PriceStep
                        strNewDescriptionStep += ArrayOfListViewConditions(ArrayOfListViewConditions.Count - 1).Descriptions
                    End If


                    ' Overwrites TxtDescAll with labelled sections for both property and party
                    ' panels, the contract fields, the joined payment-condition lists and the
                    ' three commission groups, using SeperatorForTafsilyGroup between fields and
                    ' vbCrLf between sections; the field values are taken as the controls'
                    ' displayed text.
                    TxtDescAll.Text = "انتخاب ملك و طرف معاوضه:" & vbCrLf & _
                        vbCrLf & _
                        "كد تقاضاي فروش:" & txtIdForosh1.Text & SeperatorForTafsilyGroup & _
                    "آدرس ملك:" & txtAddressMelk1.Text & SeperatorForTafsilyGroup & _
                    vbCrLf & _
                    "نام مالك:" & txtForoshande1.Text & SeperatorForTafsilyGroup & _
                       "آدرس مالك:" & TxtAddressForoshande1.Text & SeperatorForTafsilyGroup & _
                       "تلفن:" & TxtForoshandePhone1.Text & SeperatorForTafsilyGroup & _
                   "موبايل:" & txtForoshandeMobil1.Text & SeperatorForTafsilyGroup & _
                   "فاكس:" & txtForoshandeFax1.Text & _
                   vbCrLf & _
                   "مبلغ فروش:" & UltraMskPriceKol1.Text & SeperatorForTafsilyGroup & _
                   "مبلغ وام:" & UltraMskPriceVam1.Text & SeperatorForTafsilyGroup & _
                  "مبلغ خالص پرداختي:" & UltraMskPrice1.Text & SeperatorForTafsilyGroup & _
                  "مبلغ مابه تفاوت:" & UltraMskPriceSub1.Text & SeperatorForTafsilyGroup & _
                   vbCrLf & _
                   vbCrLf & _
                      "انتخاب ملك و طرف معاوضه:" & vbCrLf & _
                        "كد تقاضاي فروش:" & txtIdForosh2.Text & SeperatorForTafsilyGroup & _
                    "آدرس ملك:" & txtAddressMelk2.Text & SeperatorForTafsilyGroup & _
                    vbCrLf & _
                    "نام مالك:" & txtForoshande2.Text & SeperatorForTafsilyGroup & _
                       "آدرس مالك:" & TxtAddressForoshande2.Text & SeperatorForTafsilyGroup & _
                       "تلفن:" & TxtForoshandePhone2.Text & SeperatorForTafsilyGroup & _
                   "موبايل:" & txtForoshandeMobil2.Text & SeperatorForTafsilyGroup & _
                   "فاكس:" & txtForoshandeFax2.Text & _
                   vbCrLf & _
                   "مبلغ فروش:" & UltraMskPriceKol2.Text & SeperatorForTafsilyGroup & _
                   "مبلغ وام:" & UltraMskPriceVam2.Text & SeperatorForTafsilyGroup & _
                  "مبلغ خالص پرداختي:" & UltraMskPrice2.Text & SeperatorForTafsilyGroup & _
                  "مبلغ مابه تفاوت:" & UltraMskPriceSub2.Text & _
                    vbCrLf & _
                    vbCrLf & _
                    "شرايط قرارداد:" & vbCrLf & _
                    "تاريخ قرارداد:" & txtDate.Text & SeperatorForTafsilyGroup & _
                    "شماره قرارداد:" & TxtShomare.Text & SeperatorForTafsilyGroup & _
                    "كد رهگيري:" & TxtIdRahgiri.Text & SeperatorForTafsilyGroup & _
                    "توضيحات:" & txtDesc.Text & _
                    vbCrLf & _
                    vbCrLf & _
                    "شرايط پرداخت:" & vbCrLf & _
                    "تاريخ:" & strNewStep & vbCrLf & _
                    "مبلغ:" & strNewPriceStep & vbCrLf & _
                    "توضيحات:" & strNewDescriptionStep & vbCrLf & _
                    vbCrLf & _
                    vbCrLf & _
                    "نرخ كميسيون فروشنده:" & txtNerkhForoshande.Text & SeperatorForTafsilyGroup & _
                    "مبلغ نرخ كميسيون:" & UltraMskPriceNerkhForoshande.Text & SeperatorForTafsilyGroup & _
                    "كميسيون ثابت:" & UltraMskSabetForooshande.Text & SeperatorForTafsilyGroup & "كل كميسيون فروشنده:" & UltraMskPriceKolForoshande.Text & _
                    vbCrLf & _
                       "نرخ كميسيون خريدار:" & txtNerkhKharidar.Text & SeperatorForTafsilyGroup & _
                    "مبلغ نرخ كميسيون:" & UltraMskPriceNerkhKharidar.Text & SeperatorForTafsilyGroup & _
                    "كميسيون ثابت:" & UltraMskSabetKharidar.Text & SeperatorForTafsilyGroup & "كل كميسيون خريدار:" & UltraMskPriceKolKharidar.Text & _
                    vbCrLf & _
                     "نرخ كميسيون كارشناس:" & txtNerkhKarshenas.Text & SeperatorForTafsilyGroup & _
                    "مبلغ كميسيون:" & UltraMskPriceNerkhKarshenas.Text & SeperatorForTafsilyGroup & _
                    "كميسيون ثابت:" & UltraMskSabetKarshenas.Text & SeperatorForTafsilyGroup & "كل كميسيون كارشناس:" & UltraMskPriceKolKarshenas.Text & _
                    vbCrLf

                    ' Adds one commission line for each extra UcKarshenasCalc control whose
                    ' AllowUC is True, after the main Karshenas line; controls with AllowUC False
                    ' are left out of the summary.
                    For Each oU As UcKarshenasCalc In ArrOfUcKarshenasCalc
                        If oU.AllowUC Then
                            TxtDescAll.Text &= "نرخ كميسيون كارشناس:" & oU.txtNerkhKarshenas.Text & SeperatorForTafsilyGroup & _
                   "مبلغ كميسيون:" & oU.UltraMskPriceNerkhKarshenas.Text & SeperatorForTafsilyGroup & _
                   "كميسيون ثابت:" & oU.UltraMskSabetKarshenas.Text & SeperatorForTafsilyGroup & "كل كميسيون كارشناس:" & oU.UltraMskPriceKolKarshenas.Text & _
                   vbCrLf
                        End If

                    Next


                End If
            ' Next does nothing on the last step; completing the wizard goes through BtnAccept.
            Case NumberingGroup.six

        End Select
    End Sub
    ''' <summary>
    ''' Steps back one panel without any validation, restoring the buttons the target step expects;
    ''' Navigation always drops by exactly one.
    ''' </summary>
    Private Sub BtnBack_Click(sender As Object, e As EventArgs) Handles BtnBack.Click
        Select Case Navigation
            ' There is no earlier panel than step One, so Back has no effect there.
            Case NumberingGroup.One

            ' Returning to step One disables Back, matching the state the form has before the
            ' first Next.
            Case NumberingGroup.Two
                Panel1.Visible = True
                UltraGroupBox8.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = False
                Navigation = NumberingGroup.One
            Case NumberingGroup.Three
                UltraGroupBox8.Visible = True
                UltraGroupBox6.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two
            Case NumberingGroup.Four
                UltraGroupBox6.Visible = True
                UltraGroupBoxKarshenas.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Three
            Case NumberingGroup.Five
                UltraGroupBoxKarshenas.Visible = True
                UltraGroupBox4.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Four

            ' Leaving step six disables BtnAccept and re-enables Next, so the summary is rebuilt
            ' by passing step Five again before it can be accepted.
            Case NumberingGroup.six
                UltraGroupBox4.Visible = True
                UltraGroupBox7.Visible = False
                BtnAccept.Enabled = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Five

        End Select
    End Sub
#Region "function  "
    ''' <summary>
    ''' Turning off the fixed Foroshande amount zeroes it and recalculates
    ''' UltraMskPriceKolForoshande as rate amount plus fixed amount; turning it on only unlocks the
    ''' field.
    ''' </summary>
    Private Sub CheckForoshandeSabet_CheckedChanged(sender As Object, e As EventArgs) Handles CheckForoshandeSabet.CheckedChanged
        If CheckForoshandeSabet.Checked = True Then
            UltraMskSabetForooshande.Enabled = True

        Else
            UltraMskSabetForooshande.Enabled = False
            ' The zero is written before the total is recomputed, because the total reads this
            ' field's text back.
            UltraMskSabetForooshande.Text = Convert.ToDecimal(0)
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            ' The Karshenas rate amount is a percentage of both sides' totals, recomputed only
            ' when txtNerkhKarshenas.Tag is set. Example: rate 2, Foroshande total 500 and
            ' Kharidar total 1500 give 2 * (500 + 1500) / 100 = 40, and with a fixed 10 the
            ' Karshenas total becomes 50.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turning off the Foroshande rate clears the rate text, its Tag and ArrayOfListViewForoshande
    ''' and zeroes the rate amount, so the total falls back to the fixed amount alone.
    ''' </summary>
    Private Sub CheckForoshandeNerkh_CheckedChanged(sender As Object, e As EventArgs) Handles CheckForoshandeNerkh.CheckedChanged
        If CheckForoshandeNerkh.Checked = True Then
            BtnNerkhForoshande.Enabled = True
            txtNerkhForoshande.Enabled = True
        Else
            BtnNerkhForoshande.Enabled = False
            txtNerkhForoshande.Enabled = False
            UltraMskPriceNerkhForoshande.Text = Convert.ToDecimal(0)
            txtNerkhForoshande.Text = ""
            txtNerkhForoshande.Tag = Nothing
            ArrayOfListViewForoshande.Clear()
            ' The total and then the Karshenas amounts are recomputed in that order, because the
            ' Karshenas formula reads the Foroshande total just written.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the Foroshande rate handler for the Kharidar side: clears its rate, Tag and
    ''' ArrayOfListViewKharidar, then recomputes the Kharidar total and, when a Karshenas rate is
    ''' set, the Karshenas amounts.
    ''' </summary>
    Private Sub CheckKharidarNerkh_CheckedChanged(sender As Object, e As EventArgs) Handles CheckKharidarNerkh.CheckedChanged
        If CheckKharidarNerkh.Checked = True Then
            BtnNerkhKharidar.Enabled = True
            txtNerkhKharidar.Enabled = True
        Else
            BtnNerkhKharidar.Enabled = False
            txtNerkhKharidar.Enabled = False
            UltraMskPriceNerkhKharidar.Text = Convert.ToDecimal(0)
            txtNerkhKharidar.Text = ""
            txtNerkhKharidar.Tag = Nothing
            ArrayOfListViewKharidar.Clear()
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

            End If

        End If
    End Sub
    ''' <summary>
    ''' Mirror of the Foroshande fixed-amount handler for the Kharidar side; the Karshenas
    ''' recalculation uses the new Kharidar total.
    ''' </summary>
    Private Sub CheckKharidarSabet_CheckedChanged(sender As Object, e As EventArgs) Handles CheckKharidarSabet.CheckedChanged
        If CheckKharidarSabet.Checked = True Then
            UltraMskSabetKharidar.Enabled = True
        Else
            UltraMskSabetKharidar.Enabled = False
            UltraMskSabetKharidar.Text = Convert.ToDecimal(0)
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turning off the Karshenas rate clears its text and Tag, so the two side handlers above skip
    ''' their Karshenas recalculation until a rate is chosen again.
    ''' </summary>
    Private Sub CheckKarshenasNerkh_CheckedChanged(sender As Object, e As EventArgs) Handles CheckKarshenasNerkh.CheckedChanged
        If CheckKarshenasNerkh.Checked = True Then
            BtnNerkhkarshenas.Enabled = True
            txtNerkhKarshenas.Enabled = True
        Else
            BtnNerkhkarshenas.Enabled = False
            txtNerkhKarshenas.Enabled = False
            UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(0)
            txtNerkhKarshenas.Text = ""
            txtNerkhKarshenas.Tag = Nothing
            ' With the rate amount zeroed, the Karshenas total reduces to its fixed amount; no
            ' other totals depend on it here.
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

        End If
    End Sub
    ''' <summary>
    ''' Zeroes the fixed Karshenas amount when disabled and recomputes the Karshenas total from the
    ''' rate amount alone.
    ''' </summary>
    Private Sub CheckKarshenasSabet_CheckedChanged(sender As Object, e As EventArgs) Handles CheckKarshenasSabet.CheckedChanged
        If CheckKarshenasSabet.Checked = True Then
            UltraMskSabetKarshenas.Enabled = True
        Else
            UltraMskSabetKarshenas.Enabled = False
            UltraMskSabetKarshenas.Text = Convert.ToDecimal(0)
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        End If
    End Sub
    ''' <summary>
    ''' Replaces an emptied field with 0 so the Convert.ToDecimal calls that read these amounts get
    ''' a number; setting Text raises TextChanged again, but the text is no longer empty, so it
    ''' stops there.
    ''' </summary>
    Private Sub UltraMskPriceVam1_TextChanged(sender As Object, e As EventArgs) Handles UltraMskPriceVam1.TextChanged
        If UltraMskPriceVam1.Text = "" Then
            UltraMskPriceVam1.Text = Convert.ToDecimal(0)
        End If
    End Sub
    ''' <summary>
    ''' Same empty-to-zero rule for the second property's UltraMskPriceVam2.
    ''' </summary>
    Private Sub UltraMskPriceVam2_TextChanged(sender As Object, e As EventArgs) Handles UltraMskPriceVam2.TextChanged
        If UltraMskPriceVam2.Text = "" Then
            UltraMskPriceVam2.Text = Convert.ToDecimal(0)
        End If
    End Sub
    ''' <summary>
    ''' Same empty-to-zero rule for UltraMskPriceKol2.
    ''' </summary>
    Private Sub UltraMskPriceKol2_TextChanged(sender As Object, e As EventArgs) Handles UltraMskPriceKol2.TextChanged
        If UltraMskPriceKol2.Text = "" Then
            UltraMskPriceKol2.Text = Convert.ToDecimal(0)
        End If
    End Sub
    ''' <summary>
    ''' Same empty-to-zero rule for UltraMskPriceKol1.
    ''' </summary>
    Private Sub UltraMskPriceKol1_TextChanged(sender As Object, e As EventArgs) Handles UltraMskPriceKol1.TextChanged
        If UltraMskPriceKol1.Text = "" Then
            UltraMskPriceKol1.Text = Convert.ToDecimal(0)
        End If
    End Sub
#End Region
End Class
