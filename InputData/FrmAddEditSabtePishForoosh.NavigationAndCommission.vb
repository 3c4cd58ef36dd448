' Runs a six-step entry wizard and keeps its commission fields in step with one another. The
' Navigation value records which step is showing; Next checks the current step before showing the
' next group box, and Back returns one step without any check. The check boxes turn the rate and
' fixed-amount inputs on or off; turning one off zeroes those inputs and recomputes the totals.
' Each key release in the total price field looks up the seller and buyer rate bands and
' recomputes their commissions. The seller and buyer totals then feed the percentage-based
' karshenas commission.
#Region " Option & imports "
Option Strict Off
Imports RequireClass.SaveItem
Imports RequireClass.Seperator
Imports RequireClass.ResultBack
Imports WinSearchCreator.SearchReclamation
Imports DialogDescription.Show
Imports System.Math
Imports BasicData.ClassBasicData
Imports WinCreatorComponent.ClassComponent
Imports RequireClass.Melk
Imports System.Collections.ObjectModel

#End Region
Partial Public Class FrmAddEditSabtePishForoosh
    Inherits System.Windows.Forms.Form
#Region "OpenControleragm"
    ''' <summary>
    ''' Moves forward one step. The validating steps leave Navigation unchanged on failure, so the
    ''' same group box stays visible and the user can correct it and press Next again.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnNext.Click
        Dim ValidController As Boolean
        Select Case Navigation
            Case NumberingGroup.One
                UGroupBox1.Visible = False
                UltraGroupBox2.Visible = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two
                ' Next stays disabled on the buyer step until a buyer object is held in
                ' txtKharidar.Tag. The comparison reads as (Tag Is Nothing) = False, so it is true
                ' when a buyer is attached.
                If txtKharidar.Tag Is Nothing = False Then
                    BtnNext.Enabled = True
                Else
                    BtnNext.Enabled = False
                End If

                BtnKharidar.Focus()
            Case NumberingGroup.Two
                UltraGroupBox2.Visible = False
                UltraGroupBox3.Visible = True
                Navigation = NumberingGroup.Three
                txtDate.Focus()
            Case NumberingGroup.Three
                ' Step Three needs two checks. The group-box check must pass before
                ' ValidationMainData is called; if either returns False, the form stays on step
                ' Three.
                If DataValidationUltraGroupBox3() = True Then
                    ValidController = ValidationMainData()
                    If ValidController = True Then
                        UltraGroupBox3.Visible = False
                        UltraGroupBox4.Visible = True
                        Navigation = NumberingGroup.Four
                        CheckForoshandeNerkh.Focus()
                    Else
                        Exit Sub
                    End If
                End If
            Case NumberingGroup.Four
                ' Step Four is gated by its own group-box check. On success Next starts disabled
                ' and is enabled only when a karshenas object is held in txtKarshenas.Tag, the
                ' same rule the buyer step uses.
                ValidController = DataValidationUltraGroupBox4()
                If ValidController = True Then
                    UltraGroupBox4.Visible = False
                    UltraGroupBoxKarshenas.Visible = True
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.Five
                    If txtKarshenas.Tag Is Nothing = False Then
                        BtnNext.Enabled = True
                    Else
                        BtnNext.Enabled = False
                    End If
                    BtnKarshenas.Focus()
                Else
                    Exit Sub
                End If
            Case NumberingGroup.Five
                ' The result's Result flag must be True and its ResultError flag False before the
                ' wizard advances to the final step. Obj is read as the collection of karshenas
                ' calculations.
                Dim rslt = DataValidationUltraGroupBox8()
                If rslt.Result = True And rslt.ResultError = False Then
                    Dim ArrAddPublicKarshenasKalc As Collection(Of PublicSVKarshenasCalc) = rslt.Obj

                    Dim ChildFrmToFrmSepratorKarshnasData = New RequireClass.Seperator
                    UltraGroupBoxKarshenas.Visible = False
                    UltraGroupBox7.Visible = True
                    BtnAccept.Enabled = True
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.six
                    ' Builds the read-only summary for the final step. SeperatorForTafsilyGroup
                    ' separates fields within a group, and blank lines separate the seller, buyer,
                    ' contract and commission groups. Because this is an assignment and not an
                    ' append, leaving with Back and coming through Next again rebuilds the text
                    ' instead of duplicating it.
                    TxtDesAll.Text = "كد تقاضاي فروش:" & txtIdForosh.Text & SeperatorForTafsilyGroup & _
                                     "آدرس ملك:" & txtAddressMelk.Text & SeperatorForTafsilyGroup & _
                                     "نام مالك:" & txtForoshande.Text & SeperatorForTafsilyGroup & _
                                     "آدرس مالك:" & TxtAddressForoshande.Text & SeperatorForTafsilyGroup & _
                                     "تلفن:" & TxtForoshandePhone.Text & SeperatorForTafsilyGroup & _
                                     "موبايل:" & txtForoshandeMobil.Text & SeperatorForTafsilyGroup & _
                                     "فاكس:" & txtForoshandeFax.Text & vbNewLine & vbNewLine & _
                                     "نام خريدار:" & txtKharidar.Text & SeperatorForTafsilyGroup & _
                                     "آدرس خريدار:" & TxtAddressKharidar.Text & SeperatorForTafsilyGroup & _
                                     "تلفن:" & TxtKharidarPhone.Text & SeperatorForTafsilyGroup & _
                                     "موبايل:" & txtKharidarMobil.Text & SeperatorForTafsilyGroup & _
                                     "فاكس:" & txtKharidarFax.Text & vbNewLine & vbNewLine & _
                                     "تاريخ قرارداد:" & txtDate.Text & SeperatorForTafsilyGroup & _
                                     "شماره قرارداد:" & TxtShomare.Text & SeperatorForTafsilyGroup & _
                                     "مبلغ قرارداد:" & UltraMskPriceKol.Text & SeperatorForTafsilyGroup & _
                                     "مبلغ وام:" & UltraMskPriceVam.Text & SeperatorForTafsilyGroup & _
                                     "توضيحات:" & txtDesc.Text & vbNewLine & vbNewLine & _
                                     "نرخ كميسيون فروشنده:" & txtNerkhForoshande.Text & SeperatorForTafsilyGroup & _
                                     "مبلغ كميسيون:" & UltraMskPriceNerkhForoshande.Text & SeperatorForTafsilyGroup & _
                                     "كميسيون ثابت:" & UltraMskSabetForooshande.Text & SeperatorForTafsilyGroup & _
                                     "كل كميسيون فروشنده:" & UltraMskPriceKolForoshande.Text & vbNewLine & _
                                     "نرخ كميسيون خريدار:" & txtNerkhKharidar.Text & SeperatorForTafsilyGroup & _
                                     "مبلغ كميسيون:" & UltraMskPriceNerkhKharidar.Text & SeperatorForTafsilyGroup & _
                                     "كميسيون ثابت:" & UltraMskSabetKharidar.Text & SeperatorForTafsilyGroup & _
                                     "كل كميسيون خريدار:" & UltraMskPriceKolKharidar.Text & vbNewLine & _
                                     "نرخ كميسيون كارشناس:" & txtNerkhKarshenas.Text & SeperatorForTafsilyGroup & _
                                     "مبلغ كميسيون:" & UltraMskPriceNerkhKarshenas.Text & SeperatorForTafsilyGroup & _
                                     "كميسيون ثابت:" & UltraMskSabetKarshenas.Text & SeperatorForTafsilyGroup & _
                                     "كل كميسيون كارشناس:" & UltraMskPriceKolKarshenas.Text & vbNewLine

                    ' Appends one line per extra karshenas calculation control, only for controls
                    ' whose AllowUC is True. They follow the main karshenas line in the order of
                    ' ArrOfUcKarshenasCalc.
                    For Each KarshenasCalc As UcKarshenasCalc In ArrOfUcKarshenasCalc
                        If KarshenasCalc.AllowUC = True Then
                            TxtDesAll.Text = TxtDesAll.Text & "نرخ كميسيون كارشناس:" & KarshenasCalc.txtNerkhKarshenas.Text & SeperatorForTafsilyGroup & _
                                "مبلغ كميسيون:" & KarshenasCalc.UltraMskPriceNerkhKarshenas.Text & SeperatorForTafsilyGroup & _
                                "كميسيون ثابت:" & KarshenasCalc.UltraMskSabetKarshenas.Text & SeperatorForTafsilyGroup & _
                                "كل كميسيون كارشناس:" & KarshenasCalc.UltraMskPriceKolKarshenas.Text & vbNewLine
                        End If
                    Next

                End If
                BtnAccept.Focus()
            Case NumberingGroup.six


        End Select

    End Sub
    ''' <summary>
    ''' Steps back one group box without validating anything and keeps whatever was entered. On step
    ''' One there is nowhere to go back to, so nothing happens.
    ''' </summary>
    Private Sub BtnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnBack.Click
        Select Case Navigation
            Case NumberingGroup.One


            Case NumberingGroup.Two
                UGroupBox1.Visible = True
                UltraGroupBox2.Visible = False
                ' Going back to the first step turns Back off and Next on, because step One has no
                ' earlier step.
                BtnNext.Enabled = True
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
                ' Leaving the final step disables Accept again, so saving is possible only while
                ' the summary step is showing.
                BtnAccept.Enabled = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Five


        End Select
    End Sub
#End Region
#Region "UltraGroupBox2"

    ''' <summary>
    ''' Pressing Enter moves focus to the next tab stop, searching forward through nested controls
    ''' and wrapping at the end. The same pattern repeats for each check box and button below.
    ''' </summary>
    Private Sub CheckKarshenasSabet_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CheckKarshenasSabet.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CheckKarshenasNerkh_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CheckKarshenasNerkh.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CheckKharidarNerkh_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CheckKharidarNerkh.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CheckKharidarSabet_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CheckKharidarSabet.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub


    Private Sub BtnNerkhKharidar_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles BtnNerkhKharidar.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
    Private Sub CheckForoshandeSabet_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CheckForoshandeSabet.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CheckForoshandeNerkh_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CheckForoshandeNerkh.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Checking only enables the fixed-amount input; totals are not recomputed until a value
    ''' changes elsewhere. Unchecking zeroes the fixed amount, then recomputes the seller total and,
    ''' through it, the karshenas commission.
    ''' </summary>
    Private Sub CheckForoshandeSabet_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckForoshandeSabet.CheckedChanged
        Dim Cheking = CheckForoshandeSabet.Checked
        If Cheking = True Then
            UltraMskSabetForooshande.Enabled = True
        Else
            UltraMskSabetForooshande.Enabled = False
            ' Option Strict is Off, so the numeric 0 is written into the field as the text "0".
            ' Convert.ToDecimal on the next line can then read it back.
            UltraMskSabetForooshande.Text = 0
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            ' The karshenas commission is recomputed only while a karshenas rate object is
            ' attached to txtNerkhKarshenas.Tag. Without one, its amount is left as it was.
            If txtNerkhKarshenas.Tag Is Nothing = False Then
                ' The karshenas percentage applies to the sum of the seller and buyer totals. For
                ' example, rate 10 with a seller total of 400 and a buyer total of 600 gives 10 *
                ' 1000 / 100 = 100, and the karshenas total becomes 100 plus its fixed amount.
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the seller rate clears its rate text, the band object in Tag and the band list.
    ''' After the list is cleared, the price key handler skips the seller band lookup until the list
    ''' has entries again.
    ''' </summary>
    Private Sub CheckForoshandeNerkh_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckForoshandeNerkh.CheckedChanged
        Dim Cheking = CheckForoshandeNerkh.Checked
        If Cheking = True Then
            Me.BtnNerkhForoshande.Enabled = True
            Me.txtNerkhForoshande.Enabled = True
        Else
            Me.BtnNerkhForoshande.Enabled = False
            Me.txtNerkhForoshande.Enabled = False
            Me.UltraMskPriceNerkhForoshande.Text = 0
            Me.txtNerkhForoshande.Text = ""
            Me.txtNerkhForoshande.Tag = Nothing
            ArrayOfListViewForoshande.Clear()
            ' The rate amount was just set to 0, so the seller total falls back to the fixed
            ' amount alone.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            If txtNerkhKarshenas.Tag Is Nothing = False Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the seller-rate handler for the buyer side. Unchecking clears the buyer band list
    ''' and Tag, zeroes the rate amount and recomputes the buyer total and the karshenas commission.
    ''' </summary>
    Private Sub CheckKharidarNerkh_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckKharidarNerkh.CheckedChanged
        Dim Cheking = CheckKharidarNerkh.Checked
        If Cheking = True Then
            Me.BtnNerkhKharidar.Enabled = True
            Me.txtNerkhKharidar.Enabled = True
        Else
            Me.BtnNerkhKharidar.Enabled = False
            Me.txtNerkhKharidar.Enabled = False
            Me.UltraMskPriceNerkhKharidar.Text = 0
            Me.txtNerkhKharidar.Text = ""
            Me.txtNerkhKharidar.Tag = Nothing
            ArrayOfListViewKharidar.Clear()
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag Is Nothing = False Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Buyer counterpart of the seller fixed-amount handler. Unchecking zeroes the fixed amount and
    ''' updates the buyer total and, if a rate is attached, the karshenas commission.
    ''' </summary>
    Private Sub CheckKharidarSabet_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckKharidarSabet.CheckedChanged
        Dim Cheking = CheckKharidarSabet.Checked
        If Cheking = True Then
            UltraMskSabetKharidar.Enabled = True
        Else
            UltraMskSabetKharidar.Enabled = False
            UltraMskSabetKharidar.Text = 0
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag Is Nothing = False Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the karshenas rate clears its Tag. Every later recomputation that tests that Tag
    ''' then leaves the karshenas percentage amount alone, so the karshenas total rests on the fixed
    ''' amount only.
    ''' </summary>
    Private Sub CheckKarshenasNerkh_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckKarshenasNerkh.CheckedChanged
        Dim Cheking = CheckKarshenasNerkh.Checked
        If Cheking = True Then
            Me.BtnNerkhkarshenas.Enabled = True
            Me.txtNerkhKarshenas.Enabled = True
        Else
            Me.BtnNerkhkarshenas.Enabled = False
            Me.txtNerkhKarshenas.Enabled = False
            Me.UltraMskPriceNerkhKarshenas.Text = 0
            Me.txtNerkhKarshenas.Text = ""
            Me.txtNerkhKarshenas.Tag = Nothing
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        End If
    End Sub

    ''' <summary>
    ''' Unchecking zeroes the karshenas fixed amount and recomputes the karshenas total from the
    ''' existing percentage amount.
    ''' </summary>
    Private Sub CheckKarshenasSabet_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckKarshenasSabet.CheckedChanged
        Dim Cheking = CheckKarshenasSabet.Checked
        If Cheking = True Then
            UltraMskSabetKarshenas.Enabled = True
        Else
            UltraMskSabetKarshenas.Enabled = False
            UltraMskSabetKarshenas.Text = 0
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        End If
    End Sub

    ''' <summary>
    ''' Reacts to every key release in the total price field. For each side with a non-empty band
    ''' list, it finds the band that contains the price and derives that side's commission. It then
    ''' recomputes all totals and reports any side whose list had no band for the price.
    ''' </summary>
    Private Sub UltraMskPriceKol_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UltraMskPriceKol.KeyUp
        Dim AmadeSazi As Boolean = False
        Dim AmadeSaziOrKhaali As Boolean = False
        Dim VojodNerkhForoshande As Boolean = False
        Dim VojodNerkhKharidar As Boolean = False
        Try
            ' An emptied field is reset to "0", so the decimal conversions below work on a number
            ' instead of an empty string.
            If UltraMskPriceKol.Text = "" Then
                UltraMskPriceKol.Text = 0
            End If
            ' The lookup runs only when seller bands exist. With an empty list, the seller rate
            ' fields keep their values, and the totals further down are still refreshed.
            If ArrayOfListViewForoshande.Count > 0 Then
                Dim Price As Decimal = CType(UltraMskPriceKol.Text, Decimal)
                Dim z As Integer
                For z = 0 To ArrayOfListViewForoshande.Count - 1
                    Dim objtag As PublicNerkhSaveItem = ArrayOfListViewForoshande(z)
                    ' Both band limits are inclusive, and the first matching band wins because of
                    ' Exit For. A price that sits exactly on a shared limit of two adjacent bands
                    ' therefore takes the earlier band in the list.
                    If Price >= objtag.PriceAz And Price <= objtag.PriceTa Then
                        txtNerkhForoshande.Text = objtag.Name
                        ' The commission is the excess over the band start times the band rate
                        ' held in Name / 100, plus PriceTajamo minus PriceNerkh. For example, price
                        ' 150, PriceAz 100, Name "2", PriceTajamo 5 and PriceNerkh 2 give 50 * 2 /
                        ' 100 + 3 = 4.
                        UltraMskPriceNerkhForoshande.Text = CDec(((Price - objtag.PriceAz) * Convert.ToDecimal(objtag.Name) / 100 + (objtag.PriceTajamo - objtag.PriceNerkh)))
                        txtNerkhForoshande.Tag = objtag
                        UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
                        VojodNerkhForoshande = True
                        Exit For
                    End If
                Next
                ' No band covers the price, so the seller rate is cleared and AmadeSaziOrKhaali
                ' records the seller side for the message at the end.
                If VojodNerkhForoshande = False Then
                    txtNerkhForoshande.Text = ""
                    txtNerkhForoshande.Tag = Nothing
                    UltraMskPriceNerkhForoshande.Text = 0
                    ' Setting Checked to False raises CheckedChanged when the box was checked.
                    ' That handler also clears ArrayOfListViewForoshande, so later key presses no
                    ' longer search seller bands.
                    CheckForoshandeNerkh.Checked = False
                    AmadeSaziOrKhaali = True
                End If
            End If


            ' The same band search for the buyer side. A miss is recorded in AmadeSazi, and
            ' unchecking CheckKharidarNerkh clears the buyer band list in the same way.
            If ArrayOfListViewKharidar.Count > 0 Then
                Dim Price As Decimal = CType(UltraMskPriceKol.Text, Decimal)
                Dim z As Integer
                For z = 0 To ArrayOfListViewKharidar.Count - 1
                    Dim objtag As PublicNerkhSaveItem = ArrayOfListViewKharidar(z)
                    If Price >= objtag.PriceAz And Price <= objtag.PriceTa Then
                        txtNerkhKharidar.Text = objtag.Name
                        ' Uses the same banded formula as the seller side, with the buyer's band
                        ' object.
                        UltraMskPriceNerkhKharidar.Text = CDec(((Price - objtag.PriceAz) * Convert.ToDecimal(objtag.Name) / 100 + (objtag.PriceTajamo - objtag.PriceNerkh)))
                        txtNerkhKharidar.Tag = objtag
                        UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
                        VojodNerkhKharidar = True
                        Exit For
                    End If
                Next
                If VojodNerkhKharidar = False Then
                    txtNerkhKharidar.Text = ""
                    txtNerkhKharidar.Tag = Nothing
                    UltraMskPriceNerkhKharidar.Text = 0
                    CheckKharidarNerkh.Checked = False
                    AmadeSazi = True
                End If
            End If

            ' Both totals are recomputed unconditionally, so they are correct even when a band
            ' list was empty and no lookup ran.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            ' Runs after both side totals are final, because the karshenas percentage is taken
            ' from their sum.
            If txtNerkhKarshenas.Tag Is Nothing = False Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If


            ' Shows one message naming the seller side, the buyer side or both, depending on which
            ' band search found nothing. When both searches matched, or were skipped, nothing is
            ' shown.
            If AmadeSaziOrKhaali = True And AmadeSazi = True Then
                InfoMsgBox("نرخي براي  كميسيون خريدار و فروشنده تعريف نشده است.")
            ElseIf AmadeSaziOrKhaali = True And AmadeSazi = False Then
                InfoMsgBox("نرخي براي  كميسيون فروشنده تعريف نشده است.")
            ElseIf AmadeSaziOrKhaali = False And AmadeSazi = True Then
                InfoMsgBox("نرخي براي  كميسيون خريدار تعريف نشده است.")
            ElseIf AmadeSaziOrKhaali = False And AmadeSazi = False Then
            End If
        Catch ex As Exception
            ' Any conversion failure, such as a non-numeric band Name, is reported as a message.
            ' Fields already updated before the failure keep their new values.
            InfoMsgBox(ex.Message)
        End Try
    End Sub
#End Region

End Class
