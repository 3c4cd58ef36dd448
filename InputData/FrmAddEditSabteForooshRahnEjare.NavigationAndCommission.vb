' Drives a six-step data-entry wizard and keeps its commission figures consistent. BtnNext and
' BtnBack read and write the Navigation field as a NumberingGroup and show one group box at a
' time; steps Three, Four and Five only advance after their validation functions pass. Lookup
' buttons open modal picker forms and read the chosen record back from the picker's Tag as a
' ListView selection, storing it in the matching text box's Tag. Amounts live as text in the
' UltraMsk editors and are summed with Convert.ToDecimal, and the two party totals feed the
' UltraMskPriceNerkhKarshenas amount, so totals must be rebuilt before that amount. Enter moves
' focus forward through most fields.
Imports System.Collections.ObjectModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports RequireClass
Imports WinCreatorComponent
Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The picker runs first so that UltraMskPriceNerkhKharidarEjare already holds the new amount
    ''' when the total is summed. For example, 100 + 50 + 25 gives 175 in UltraMskPriceKolKharidar.
    ''' Focus only moves on once a selection has been stored in txtNerkhKharidarEjare.Tag.
    ''' </summary>
    Private Sub BtnNerkhKharidarEjare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhKharidarEjare.Click
        ClickBtnNerkhKharidarEjare()

        UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text) + Convert.ToDecimal(UltraMskPriceNerkhKharidarEjare.Text)

        If txtNerkhKharidarEjare.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)

        End If


    End Sub
    ''' <summary>
    ''' Opens the FrmNerkhEjare picker, passing the current selection from txtNerkhKharidarEjare.Tag
    ''' as GetSetSV. When the picker's Tag comes back non-Nothing, it holds the ListView selection,
    ''' and the first item's Tag is the chosen save item.
    ''' </summary>
    Private Sub ClickBtnNerkhKharidarEjare()

        Dim Frm As New BasicData.FrmNerkhEjare
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetSV = txtNerkhKharidarEjare.Tag
        Frm.ShowDialog()

        If Frm.Tag IsNot Nothing Then

            ' The base for the fraction is read before the selection is examined, so an unparsable
            ' UltraMskPriceKolEjare makes CDec throw even when nothing was chosen.
            Dim tl As Decimal = CDec(UltraMskPriceKolEjare.Text)
            Dim Lst As Windows.Forms.ListView.SelectedListViewItemCollection = Frm.Tag
            If Lst.Count > 0 Then
                Dim SV = CType(Lst(0).Tag, RequireClass.SaveItem.PublicNerkhEjareSaveItem)
                ' Kasr is rebuilt as "numerator/denominator" text for display. Numerator 1 and
                ' denominator 12 give "1/12".
                SV.Kasr = SV.SoratKasr & "/" & SV.MakhrajKasr
                txtNerkhKharidarEjare.Text = SV.Kasr
                ' Amount = base × SoratKasr / MakhrajKasr, rounded to one decimal. For example, a
                ' base of 12,000,000 with 1/12 gives 1,000,000.0. Math.Round on a Decimal rounds
                ' midpoints to the even digit.
                UltraMskPriceNerkhKharidarEjare.Text = Math.Round(tl * SV.SoratKasr / SV.MakhrajKasr, 1)

                txtNerkhKharidarEjare.Tag = SV
            End If

        End If
    End Sub

    ''' <summary>
    ''' Advances focus only if the picker left a selection in txtKarshenas.Tag.
    ''' </summary>
    Private Sub BtnKarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKarshenas.Click
        ClickBtnKarshenas()
        If Me.txtKarshenas.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)

        End If
    End Sub
    ''' <summary>
    ''' Uses the same picker handshake as the rate lookups: current Tag in, ListView selection out
    ''' through the form's Tag.
    ''' </summary>
    Private Sub ClickBtnKarshenas()
        Dim Frm As New BasicData.FrmKarshenas
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetSV = txtKarshenas.Tag
        Frm.ShowDialog()

        If Frm.Tag IsNot Nothing Then
            ' BtnNext is enabled as soon as the picker returns any Tag, before the selection count
            ' is checked, which lets step Five proceed.
            Me.BtnNext.Enabled = True
            Dim Lst As Windows.Forms.ListView.SelectedListViewItemCollection = Frm.Tag
            If Lst.Count > 0 Then
                Dim SV = CType(Lst(0).Tag, RequireClass.SaveItem.PublicKarshenasSaveItem)
                txtKarshenas.Text = SV.FN_LN
                txtKarshenas.Tag = SV
            End If

        End If
    End Sub
    ''' <summary>
    ''' After the rate picker updates UltraMskPriceNerkhKarshenas, the total is that amount plus the
    ''' fixed amount in UltraMskSabetKarshenas.
    ''' </summary>
    Private Sub BtnNerkhkarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhkarshenas.Click
        ClickBtnNerkhKarshenas()
        UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

        If txtNerkhKarshenas.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If


    End Sub
    ''' <summary>
    ''' Picker for the percentage rate. The chosen item's Name is both shown and used as the numeric
    ''' percent.
    ''' </summary>
    Private Sub ClickBtnNerkhKarshenas()

        Dim Frm As New BasicData.FrmNerkhKarshenas
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetSV = txtNerkhKarshenas.Tag
        Frm.ShowDialog()

        If Frm.Tag IsNot Nothing Then

            Dim tl As Decimal
            Decimal.TryParse(UltraMskPriceKolKarshenas.Text, tl)
            Dim Lst As Windows.Forms.ListView.SelectedListViewItemCollection = Frm.Tag
            If Lst.Count > 0 Then
                Dim SV = CType(Lst(0).Tag, RequireClass.SaveItem.PublicNerkhKarshenasSaveItem)
                txtNerkhKarshenas.Text = SV.Name
                ' The percent applies to the sum of the two party totals. For example, Name "2"
                ' with totals 500 and 300 gives 2 × 800 / 100 = 16. Convert.ToDecimal throws if
                ' Name or either total isn't numeric.
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(SV.Name) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                txtNerkhKarshenas.Tag = SV

            End If

        End If
    End Sub
    ''' <summary>
    ''' Steps of the wizard, held in Navigation. One to Five and six map to UGroupBox1,
    ''' UltraGroupBox2, UltraGroupBox3, UltraGroupBox4, UltraGroupBoxKarshenas and UltraGroupBox7.
    ''' </summary>
    Private Enum NumberingGroup
        None
        One
        Two
        Three
        Four
        Five
        six
    End Enum
    ''' <summary>
    ''' Shared Enter handler. Chr(13) moves to the next tab-stop control, forward, including nested
    ''' containers and wrapping at the end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShomare.KeyPress, txtDate.KeyPress, UltraMskPriceKol.KeyPress, UltraMskSabetForooshande.KeyPress, UltraMskSabetKharidar.KeyPress, UltraMskSabetKarshenas.KeyPress, CheckForoshandeNerkhEjare.KeyPress, UltraMskPriceNerkhKharidarEjare.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)

        End If
    End Sub
    ''' <summary>
    ''' Enter in txtIdForosh opens the lookup instead of moving in tab order. It jumps straight to
    ''' txtKharidar only when the lookup stored a Tag.
    ''' </summary>
    Private Sub txtIdForosh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdForosh.KeyPress
        If e.KeyChar = Chr(13) Then
            ClickBtnForoshande()
            If txtIdForosh.Tag IsNot Nothing Then
                txtKharidar.Focus()

            End If
        End If

    End Sub
    ''' <summary>
    ''' Enter opens the second lookup and then skips to txtDate, but only if a selection was stored.
    ''' </summary>
    Private Sub txtKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKharidar.KeyPress
        If e.KeyChar = Chr(13) Then
            ClickBtnKharidar()
            If txtKharidar.Tag IsNot Nothing Then
                txtDate.Focus()

            End If
        End If

    End Sub
    ''' <summary>
    ''' Any key, not only Enter, opens the picker from these text boxes. Typed text therefore never
    ''' reaches the lookup field directly.
    ''' </summary>
    Private Sub txtNerkhForoshande_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhForoshande.KeyPress
        ClickBtnNerkhForoshande()
    End Sub
    Private Sub txtNerkhKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKharidar.KeyPress
        ClickBtnNerkhKharidar()

    End Sub
    Private Sub txtNerkhForoshandeEjare_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhForoshandeEjare.KeyPress
        ClickBtnNerkhForoshandeEjare()
    End Sub
    Private Sub txtNerkhKharidarEjare_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKharidarEjare.KeyPress
        ClickBtnNerkhKharidarEjare()
    End Sub
    Private Sub txtKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKarshenas.KeyPress
        ClickBtnKarshenas()
    End Sub
    ''' <summary>
    ''' Handled = True keeps the key out of the text box. The button handler also recomputes totals,
    ''' and any conversion exception it raises is swallowed by the empty Catch.
    ''' </summary>
    Private Sub txtNerkhKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKarshenas.KeyPress
        e.Handled = True
        Try
            BtnNerkhkarshenas_Click(sender, System.EventArgs.Empty)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Enter leaves the description field by moving focus instead of staying in the text.
    ''' </summary>
    Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        If e.KeyChar = Chr(13) Then
            e.KeyChar = ""
            Me.SelectNextControl(sender, True, True, True, True)

        End If
    End Sub

    ''' <summary>
    ''' Each case advances one step, hiding the current panel and showing the next. Steps Three,
    ''' Four and Five stay put while their validation fails, and BtnNext is re-enabled only when the
    ''' next step's required lookup Tag is already filled.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click
        Select Case Navigation
            Case NumberingGroup.One
                UGroupBox1.Visible = False
                UltraGroupBox2.Visible = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two

                ' On step Two, Next stays disabled until a buyer-side record is picked; returning
                ' to this step keeps an earlier pick.
                If txtKharidar.Tag IsNot Nothing Then
                    BtnNext.Enabled = True
                Else : BtnNext.Enabled = False
                End If
                BtnKharidar.Focus()
            Case NumberingGroup.Two
                UltraGroupBox2.Visible = False
                UltraGroupBox3.Visible = True

                Navigation = NumberingGroup.Three
                txtDate.Focus()

            Case NumberingGroup.Three
                ' Two checks must both pass: the panel's own fields, then ValidationMainData.
                ' Either failing leaves Navigation at Three.
                If DataValidationUltraGroupBox3() Then

                    If ValidationMainData() Then
                        UltraGroupBox3.Visible = False
                        UltraGroupBox4.Visible = True
                        Navigation = NumberingGroup.Four
                        CheckForoshandeNerkh.Focus()

                    End If
                End If
            Case NumberingGroup.Four

                If DataValidationUltraGroupBox4() Then
                    UltraGroupBox4.Visible = False
                    UltraGroupBoxKarshenas.Visible = True
                    ' Disabled first, then re-enabled only if an appraiser was already chosen on
                    ' an earlier pass.
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.Five


                    If txtKarshenas.Tag IsNot Nothing Then
                        BtnNext.Enabled = True
                    Else : BtnNext.Enabled = False
                    End If
                    BtnKarshenas.Focus()

                End If
            Case NumberingGroup.Five

                ' DataValidationUltraGroupBox8 reports success only when Result is True and
                ' ResultError is False. The summary panel is shown only in that case.
                Dim MR As RequireClass.ResultBack.PublicResultBackProfessional = DataValidationUltraGroupBox8()
                If MR.Result = True And MR.ResultError = False Then
                    Dim Col As Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc) = MR.Obj
                    Dim Sep As New RequireClass.Seperator

                    UltraGroupBoxKarshenas.Visible = False
                    UltraGroupBox7.Visible = True
                    BtnAccept.Enabled = True
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.six


                    ' Rebuilds the summary from scratch with assignment, so going back and forward
                    ' again does not duplicate it. Fields are joined by
                    ' Seperator.SeperatorForTafsilyGroup, and blank lines split the owner, buyer,
                    ' contract and commission blocks.
                    TxtDesAll.Text = "كد تقاضاي فروش:" & txtIdForosh.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "آدرس ملك:" & txtAddressMelk.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "نام مالك:" & txtForoshande.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "آدرس مالك:" & TxtAddressForoshande.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "تلفن:" & TxtForoshandePhone.Text & Seperator.SeperatorForTafsilyGroup _
                                    & "موبايل:" & txtForoshandeMobil.Text & Seperator.SeperatorForTafsilyGroup _
                                    & "فاكس:" & vbCrLf & vbCrLf & "نام خريدار:" & txtKharidar.Text & Seperator.SeperatorForTafsilyGroup _
                                   & "آدرس خريدار:" & TxtAddressKharidar.Text & Seperator.SeperatorForTafsilyGroup _
                                   & "تلفن:" & TxtKharidarPhone.Text & Seperator.SeperatorForTafsilyGroup _
                                   & "موبايل:" & txtKharidarMobil.Text & Seperator.SeperatorForTafsilyGroup _
                                   & "فاكس:" & txtKharidarFax.Text & vbCrLf & vbCrLf & "تاريخ قرارداد:" & txtDate.Text & Seperator.SeperatorForTafsilyGroup _
                                   & "شماره قرارداد:" & TxtShomare.Text & Seperator.SeperatorForTafsilyGroup _
                                   & "مبلغ رهن:" & UltraMskPriceKol.Text & Seperator.SeperatorForTafsilyGroup _
                                  & "مبلغ اجاره" & UltraMskPriceKolEjare.Text & Seperator.SeperatorForTafsilyGroup _
                                  & "توضيحات:" & txtDesc.Text & vbCrLf & vbCrLf & "نرخ كميسيون رهن مالك:" & txtNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup _
                                  & "مبلغ كميسيون رهن:" & UltraMskPriceNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup _
                                  & "نرخ كميسيون اجاره:" & txtNerkhForoshandeEjare.Text & Seperator.SeperatorForTafsilyGroup _
                                  & "مبلغ كميسيون اجاره:" & UltraMskPriceNerkhForoshandeEjare.Text & Seperator.SeperatorForTafsilyGroup _
                                  & "كميسيون ثابت:" & UltraMskSabetForooshande.Text & Seperator.SeperatorForTafsilyGroup & "كل كميسيون مالك:" & UltraMskPriceKolForoshande.Text & vbCrLf _
                                  & "نرخ كميسيون رهن مستاجر:" & txtNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup _
                                  & "مبلغ كميسيون رهن:" & UltraMskPriceNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup _
                                  & "نرخ كميسيون اجاره:" & txtNerkhKharidarEjare.Text & Seperator.SeperatorForTafsilyGroup _
                                & "مبلغ كميسيون اجاره:" & UltraMskPriceNerkhKharidarEjare.Text & Seperator.SeperatorForTafsilyGroup _
                                & "كميسيون ثابت:" & UltraMskSabetKharidar.Text & Seperator.SeperatorForTafsilyGroup & "كل كميسيون خريدار:" & UltraMskPriceKolKharidar.Text & vbCrLf _
                                & "نرخ كميسيون كارشناس:" & txtNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                & "مبلغ كميسيون:" & UltraMskPriceNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                & "كميسيون ثابت:" & UltraMskSabetKarshenas.Text & Seperator.SeperatorForTafsilyGroup & "كل كميسيون كارشناس:" & UltraMskPriceKolKarshenas.Text & vbCrLf

                    ' Adds one commission block for each extra UcKarshenasCalc control whose
                    ' AllowUC is set, after the main appraiser block.
                    For Each Tmpc As UcKarshenasCalc In ArrOfUcKarshenasCalc
                        If Tmpc.AllowUC Then
                            With TxtDesAll

                                .Text &= "نرخ كميسيون كارشناس:" & Tmpc.txtNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                                      & "مبلغ كميسيون:" & Tmpc.UltraMskPriceNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                                      & "كميسيون ثابت:" & Tmpc.UltraMskSabetKarshenas.Text & Seperator.SeperatorForTafsilyGroup & "كل كميسيون كارشناس:" & Tmpc.UltraMskPriceKolKarshenas.Text & vbCrLf

                            End With
                        End If
                    Next

                End If
                ' Runs whether or not step Five validation passed, so focus goes to BtnAccept even
                ' when the wizard stays on step Five.
                BtnAccept.Focus()
            ' The last step has no Next action; BtnNext is already disabled when this step is
            ' entered.
            Case NumberingGroup.six

        End Select
    End Sub
    ''' <summary>
    ''' Back reverses one step without re-running validation. BtnNext is always re-enabled, skipping
    ''' the Tag checks made when moving forward. From step One nothing happens.
    ''' </summary>
    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        Select Case Navigation
            Case NumberingGroup.One
            Case NumberingGroup.Two
                UGroupBox1.Visible = True
                UltraGroupBox2.Visible = False
                BtnNext.Enabled = True
                ' Only step One has no previous step, so Back is disabled again here.
                BtnBack.Enabled = False
                Navigation = NumberingGroup.One

            Case NumberingGroup.Three
                UltraGroupBox2.Visible = True
                UltraGroupBox3.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two


            Case NumberingGroup.Four

                UltraGroupBox3.Visible = True
                UltraGroupBox4.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Three

            Case NumberingGroup.Five

                UltraGroupBox4.Visible = True
                UltraGroupBoxKarshenas.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Four

            Case NumberingGroup.six

                UltraGroupBoxKarshenas.Visible = True
                UltraGroupBox7.Visible = False
                ' Leaving the summary step disables BtnAccept, so acceptance is possible only from
                ' step six.
                BtnAccept.Enabled = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Five

        End Select
    End Sub
    ''' <summary>
    ''' These Enter handlers move focus instead of letting Enter act on the check box or button.
    ''' </summary>
    Private Sub CheckKarshenasSabet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKarshenasSabet.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub

    Private Sub CheckKarshenasNerkh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKarshenasNerkh.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub
    Private Sub CheckKharidarNerkh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKharidarNerkh.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub CheckKharidarSabet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKharidarSabet.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnNerkhKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnNerkhKharidar.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub CheckForoshandeSabet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckForoshandeSabet.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub

    Private Sub CheckForoshandeNerkh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckForoshandeNerkh.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Checking only enables the fixed-amount editor. Unchecking zeroes it and propagates the
    ''' change through the owner total to the appraiser figures.
    ''' </summary>
    Private Sub CheckForoshandeSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForoshandeSabet.CheckedChanged
        If CheckForoshandeSabet.Checked = True Then
            UltraMskSabetForooshande.Enabled = True
        Else
            UltraMskSabetForooshande.Enabled = False
            UltraMskSabetForooshande.Text = 0
            ' Owner total here is the rate amount plus the fixed amount plus the rent rate amount.
            ' It has to be updated before the appraiser amount, which is computed from it.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)

            ' The appraiser amount is recomputed only when an appraiser rate has been chosen,
            ' since txtNerkhKarshenas.Text is otherwise not a number.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecking discards the rate choice entirely: amount, displayed rate, Tag and
    ''' ArrayOfListViewForoshande are all cleared, so re-checking needs a new pick.
    ''' </summary>
    Private Sub CheckForoshandeNerkh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForoshandeNerkh.CheckedChanged
        If CheckForoshandeNerkh.Checked = True Then
            BtnNerkhForoshande.Enabled = True
            txtNerkhForoshande.Enabled = True
        Else
            BtnNerkhForoshande.Enabled = False
            txtNerkhForoshande.Enabled = False
            UltraMskPriceNerkhForoshande.Text = 0
            txtNerkhForoshande.Text = ""
            txtNerkhForoshande.Tag = Nothing
            ArrayOfListViewForoshande.Clear()
            ' Rebuilt after the rate amount is zeroed. For example, 0 + 50 + 25 gives 75.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)
            ' Recomputed after the owner total because the appraiser percent applies to both party
            ' totals.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the owner-side rate check box for the buyer side, clearing ArrayOfListViewKharidar
    ''' along with the selection.
    ''' </summary>
    Private Sub CheckKharidarNerkh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKharidarNerkh.CheckedChanged
        If CheckKharidarNerkh.Checked = True Then
            BtnNerkhKharidar.Enabled = True
            txtNerkhKharidar.Enabled = True

        Else
            BtnNerkhKharidar.Enabled = False
            txtNerkhKharidar.Enabled = False
            UltraMskPriceNerkhKharidar.Text = 0
            txtNerkhKharidar.Text = ""
            txtNerkhKharidar.Tag = Nothing
            ArrayOfListViewKharidar.Clear()
            ' Tenant total here is rebuilt from the mortgage rate amount, the fixed amount and the
            ' rent rate amount.
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text) + Convert.ToDecimal(UltraMskPriceNerkhKharidarEjare.Text)

            ' Must follow the tenant total update. Otherwise the percent would use the old
            ' UltraMskPriceKolKharidar.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Unchecking zeroes the buyer fixed amount so that the total and the appraiser figures exclude
    ''' it.
    ''' </summary>
    Private Sub CheckKharidarSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKharidarSabet.CheckedChanged
        If CheckKharidarSabet.Checked = True Then
            UltraMskSabetKharidar.Enabled = True
        Else
            UltraMskSabetKharidar.Enabled = False
            UltraMskSabetKharidar.Text = 0
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text) + Convert.ToDecimal(UltraMskPriceNerkhKharidarEjare.Text)

            ' Refreshes both the appraiser rate amount and its total (rate amount plus fixed) from
            ' the new party totals.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If

    End Sub


End Class
