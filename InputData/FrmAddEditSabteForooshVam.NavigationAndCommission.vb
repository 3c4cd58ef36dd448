' Drives a multi-step wizard on the form and keeps its commission amounts current. The shared
' Navigation value records the current step. BtnNext and BtnBack read it to choose which group box
' to show, which buttons to enable and where focus goes. Steps three to five must pass validation
' before the form moves forward, and step five also builds a summary text for the last page. The
' check-box handlers and the UltraMskPriceKol key-up handler recompute seller, buyer and karshenas
' commission totals whenever a rate, a fixed amount or the base price changes.
Imports DialogDescription
Imports RequireClass
Imports System.Data.SqlClient
Imports SearchCreator.SearchUc
Imports WinCreatorComponent
Imports CPbasicComponent
Imports System.Linq

Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each case hides the current group box, shows the next one and moves Navigation forward by
    ''' one step. Case six has an empty body, so pressing Next on the last step changes nothing.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNext.Click
        Select Case Navigation
            Case NumberingGroup.One

                UGroupBox1.Visible = False
                UltraGroupBox2.Visible = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two
                ' On step two, Next is enabled only when txtKharidar.Tag already holds a value.
                ' Otherwise the user stays on this step until something fills that Tag, and focus
                ' moves to BtnKharidar for that purpose.
                If txtKharidar.Tag IsNot Nothing Then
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
                ' ValidationMainData runs only after DataValidationUltraGroupBox3 succeeds. If
                ' either check fails, the handler exits with Navigation still at Three and the
                ' step-three box still visible.
                If Not DataValidationUltraGroupBox3() Then Exit Sub
                If Not ValidationMainData() Then Exit Sub
                UltraGroupBox3.Visible = False
                UltraGroupBox4.Visible = True
                Navigation = NumberingGroup.Four
                CheckForoshandeNerkh.Focus()

            Case NumberingGroup.Four
                If Not DataValidationUltraGroupBox4() Then Exit Sub
                UltraGroupBox4.Visible = False
                UltraGroupBoxKarshenas.Visible = True
                ' Next is disabled first and then re-enabled only if txtKarshenas.Tag is set,
                ' which gates step five the same way step two is gated on txtKharidar.Tag.
                BtnNext.Enabled = False
                Navigation = NumberingGroup.Five
                If txtKarshenas.Tag IsNot Nothing Then
                    BtnNext.Enabled = True
                Else
                    BtnNext.Enabled = False
                End If
                BtnKarshenas.Focus()

            Case NumberingGroup.Five
                ' The result object carries Result, ResultError and Obj. The form moves to step
                ' six only when Result is True and ResultError is False; in any other case the
                ' step-five box stays visible and Navigation is unchanged.
                Dim ress = DataValidationUltraGroupBox8()
                If ress.Result And Not ress.ResultError Then
                    Dim c = DirectCast(ress.Obj, System.Collections.ObjectModel.Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc))
                    Dim Sep As New Seperator()
                    UltraGroupBoxKarshenas.Visible = False
                    UltraGroupBox7.Visible = True
                    BtnAccept.Enabled = True
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.six
                    ' The summary is rebuilt from scratch from the displayed Text of each field.
                    ' Returning from step six and passing step five again therefore replaces the
                    ' earlier summary instead of appending to it. Values inside a group are joined
                    ' by Seperator.SeperatorForTafsilyGroup, and a blank line separates the
                    ' contract-party groups.
                    TxtDesAll.Text = "كد تقاضاي فروش:" & txtIdForosh.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "مبلغ وام" & UltraMskPriceVam.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "نام مالك:" & txtForoshande.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "آدرس مالك:" & TxtAddressForoshande.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "تلفن:" & TxtForoshandePhone.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "موبايل:" & txtForoshandeMobil.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "فاكس:" & txtForoshandeFax.Text & vbNewLine & vbNewLine _
                                     & "نام خريدار:" & txtKharidar.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "آدرس خريدار:" & TxtAddressKharidar.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "تلفن:" & TxtKharidarPhone.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "موبايل:" & txtKharidarMobil.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "فاكس:" & txtKharidarFax.Text & vbNewLine & vbNewLine _
                                     & "تاريخ قرارداد:" & txtDate.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "شماره قرارداد:" & TxtShomare.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "مبلغ قرارداد:" & UltraMskPriceKol.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "توضيحات:" & txtDesc.Text & vbNewLine & vbNewLine _
                                     & "نرخ كميسيون فروشنده:" & txtNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "مبلغ نرخ كميسيون:" & UltraMskPriceNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "كميسيون ثابت:" & UltraMskSabetForooshande.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "كل كميسيون فروشنده:" & UltraMskPriceKolForoshande.Text & vbNewLine _
                                     & "نرخ كميسيون خريدار:" & txtNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "مبلغ نرخ كميسيون:" & UltraMskPriceNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "كميسيون ثابت:" & UltraMskSabetKharidar.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "كل كميسيون خريدار:" & UltraMskPriceKolKharidar.Text & vbNewLine _
                                     & "نرخ كميسيون كارشناس:" & txtNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "مبلغ كميسيون:" & UltraMskPriceNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "كميسيون ثابت:" & UltraMskSabetKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                     & "كل كميسيون كارشناس:" & UltraMskPriceKolKarshenas.Text & vbNewLine
                    ' After the main karshenas line, one extra line is appended for each entry of
                    ' ArrOfUcKarshenasCalc whose AllowUC is True, in collection order. Entries
                    ' with AllowUC False leave no trace in the summary.
                    For Each VARIABLE In ArrOfUcKarshenasCalc
                        If VARIABLE.AllowUC Then
                            TxtDesAll.Text = TxtDesAll.Text & "نرخ كميسيون كارشناس:" & VARIABLE.txtNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                         & "مبلغ كميسيون:" & VARIABLE.UltraMskPriceNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                         & "كميسيون ثابت:" & VARIABLE.UltraMskSabetKarshenas.Text & Seperator.SeperatorForTafsilyGroup _
                                         & "كل كميسيون كارشناس:" & VARIABLE.UltraMskPriceKolKarshenas.Text & vbNewLine
                        End If
                    Next
                End If
                ' This line sits outside the validation If, so focus moves to BtnAccept even when
                ' step-five validation failed. BtnAccept stays disabled in that case unless it was
                ' already enabled.
                BtnAccept.Focus()
            Case NumberingGroup.six

        End Select
    End Sub

    ''' <summary>
    ''' Back mirrors Next one step at a time but performs no validation. From step one it does
    ''' nothing. Stepping back into step one disables Back again, so Back is usable only from step
    ''' two onward.
    ''' </summary>
    Private Sub BtnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        Select Case Navigation
            Case NumberingGroup.One

            Case NumberingGroup.two
                UGroupBox1.Visible = True
                UltraGroupBox2.Visible = False
                ' Unlike the forward path, the backward path enables Next without looking at
                ' txtKharidar.Tag or txtKarshenas.Tag.
                BtnNext.Enabled = True
                BtnBack.Enabled = False
                Navigation = NumberingGroup.One


            Case NumberingGroup.Three
                UltraGroupBox2.Visible = True
                UltraGroupBox3.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.two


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
                ' Leaving step six disables BtnAccept, so Accept is enabled only while the summary
                ' page is showing.
                BtnAccept.Enabled = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Five
        End Select
    End Sub


    ''' <summary>
    ''' Pressing Enter moves focus forward to the next tab stop, including nested controls and
    ''' wrapping at the end. The other Enter handlers below do the same for their own controls.
    ''' </summary>
    Private Sub CheckKarshenasSabet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKarshenasSabet.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub


    Private Sub CheckKarshenasNerkh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKarshenasNerkh.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub CheckKharidarNerkh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKharidarNerkh.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub CheckKharidarSabet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKharidarSabet.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnNerkhKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnNerkhKharidar.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Checking the box only unlocks the fixed-amount field. Unchecking it zeroes the fixed amount,
    ''' recomputes the seller total as rate amount plus fixed amount, and then refreshes the
    ''' karshenas amounts, which depend on that total.
    ''' </summary>
    Private Sub CheckForoshandeSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForoshandeSabet.CheckedChanged
        If CheckForoshandeSabet.Checked Then
            UltraMskSabetForooshande.Enabled = True
        Else
            UltraMskSabetForooshande.Enabled = False
            UltraMskSabetForooshande.Text = 0
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                ' When a karshenas rate has been chosen (its Tag is set), the karshenas rate
                ' amount is that percentage of the seller total plus the buyer total. For example,
                ' a rate of 2 with totals of 60,000 and 40,000 gives 2 × 100,000 / 100 = 2,000,
                ' and a fixed amount of 500 makes the karshenas total 2,500.
                UltraMskPriceNerkhKarshenas.Text = ((Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100)
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unchecking the seller rate clears the rate text, its Tag and the ArrayOfListViewForoshande
    ''' tier list. With the list empty, later key-ups on UltraMskPriceKol skip the seller tier
    ''' lookup entirely until the list is filled again.
    ''' </summary>
    Private Sub CheckForoshandeNerkh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForoshandeNerkh.CheckedChanged
        If CheckForoshandeNerkh.Checked Then
            BtnNerkhForoshande.Enabled = True
            txtNerkhForoshande.Enabled = True
        Else
            BtnNerkhForoshande.Enabled = False
            txtNerkhForoshande.Enabled = False
            UltraMskPriceNerkhForoshande.Text = 0
            txtNerkhForoshande.Text = ""

            txtNerkhForoshande.Tag = Nothing
            Me.ArrayOfListViewForoshande.Clear()
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)

            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = ((Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100)
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handler is the buyer counterpart of the seller-rate handler. Unchecking it empties
    ''' ArrayOfListViewKharidar, which switches off the buyer tier lookup in UltraMskPriceKol_KeyUp.
    ''' </summary>
    Private Sub CheckKharidarNerkh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKharidarNerkh.CheckedChanged
        If CheckKharidarNerkh.Checked Then
            BtnNerkhKharidar.Enabled = True
            txtNerkhKharidar.Enabled = True

        Else
            BtnNerkhKharidar.Enabled = False
            txtNerkhKharidar.Enabled = False

            UltraMskPriceNerkhKharidar.Text = 0
            txtNerkhKharidar.Text = ""
            txtNerkhKharidar.Tag = Nothing
            Me.ArrayOfListViewKharidar.Clear()
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)

            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = ((Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100)
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the buyer fixed-amount box zeroes that amount, recomputes the buyer total and,
    ''' when a karshenas rate is set, refreshes the karshenas amounts derived from it.
    ''' </summary>
    Private Sub CheckKharidarSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKharidarSabet.CheckedChanged
        If CheckKharidarSabet.Checked Then
            UltraMskSabetKharidar.Enabled = True
        Else
            UltraMskSabetKharidar.Enabled = False
            UltraMskSabetKharidar.Text = 0
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = ((Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100)
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The karshenas rate feeds no other total. Unchecking its box therefore only zeroes the rate
    ''' amount, clears the text and Tag, and leaves the karshenas total equal to its fixed amount.
    ''' </summary>
    Private Sub CheckKarshenasNerkh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKarshenasNerkh.CheckedChanged
        If CheckKarshenasNerkh.Checked Then
            BtnNerkhkarshenas.Enabled = True
            txtNerkhKarshenas.Enabled = True
        Else
            BtnNerkhkarshenas.Enabled = False
            txtNerkhKarshenas.Enabled = False
            UltraMskPriceNerkhKarshenas.Text = 0
            txtNerkhKarshenas.Text = ""
            txtNerkhKarshenas.Tag = Nothing
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the karshenas fixed-amount box leaves the karshenas total equal to the karshenas
    ''' rate amount alone.
    ''' </summary>
    Private Sub CheckKarshenasSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKarshenasSabet.CheckedChanged
        If CheckKarshenasSabet.Checked Then
            UltraMskSabetKarshenas.Enabled = True
        Else
            UltraMskSabetKarshenas.Enabled = False
            UltraMskSabetKarshenas.Text = 0
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        End If
    End Sub

    Private Sub UltraMskSabetKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UltraMskSabetKarshenas.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Each key-up re-derives both commission sides from the current price. The "found" flags
    ''' record which side matched a tier. The "not" flags are set only when a side's tier list was
    ''' non-empty and no tier matched, and only those sides are reported in the message at the end.
    ''' </summary>
    Private Sub UltraMskPriceKol_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceKol.KeyUp
        Dim notVojodNerkhForoshande As Boolean = False
        Dim notVojodNerkhKharidar As Boolean = False
        Dim VojodNerkhForoshande As Boolean = False
        Dim VojodNerkhKharidar As Boolean = False
        Try

            ' CDec and Convert.ToDecimal throw on an empty string, so a cleared field is turned
            ' into 0 before any conversion. With a price of 0, only a tier whose PriceAz is 0 or
            ' less can match.
            If UltraMskPriceKol.Text = "" Then UltraMskPriceKol.Text = 0

            If ArrayOfListViewForoshande.Count > 0 Then
                Dim ListPriceVam As Decimal = CDec(UltraMskPriceKol.Text)

                ' Tiers are scanned in list order, and the first match wins because of Exit For.
                ' Both bounds are inclusive, so a price equal to one tier's PriceTa and the next
                ' tier's PriceAz falls into whichever tier comes first in the list.
                For i = 0 To ArrayOfListViewForoshande.Count - 1
                    Dim arraynPrice As RequireClass.SaveItem.PublicNerkhSaveItem = DirectCast(ArrayOfListViewForoshande.Item(i), RequireClass.SaveItem.PublicNerkhSaveItem)
                    If ListPriceVam >= arraynPrice.PriceAz And ListPriceVam <= arraynPrice.PriceTa Then

                        txtNerkhForoshande.Text = CType(arraynPrice.Name, String)

                        ' The tier's Name holds the rate as a percent. The amount is the excess
                        ' over PriceAz times that rate / 100, plus PriceTajamo minus PriceNerkh. For
                        ' example, PriceAz 1,000,000, rate 1, PriceTajamo 50,000, PriceNerkh 10,000
                        ' and an amount of 3,000,000 give 2,000,000 × 1 / 100 + 40,000 = 60,000.
                        UltraMskPriceNerkhForoshande.Text = ((ListPriceVam - arraynPrice.PriceAz) * Convert.ToDecimal(arraynPrice.Name) / 100) + (arraynPrice.PriceTajamo - arraynPrice.PriceNerkh)
                        ' The matched tier object is stored in the Tag, and the other handlers
                        ' treat a non-empty Tag as "a seller rate is selected".
                        txtNerkhForoshande.Tag = arraynPrice
                        UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
                        VojodNerkhForoshande = True
                        Exit For

                    End If


                Next
                ' When no tier matches, the seller rate is cleared and its box unchecked. If the
                ' box was checked, that raises CheckForoshandeNerkh_CheckedChanged, which also
                ' empties ArrayOfListViewForoshande. After a miss, later key-ups therefore no
                ' longer try the seller lookup.
                If VojodNerkhForoshande = False Then
                    txtNerkhForoshande.Text = ""

                    txtNerkhForoshande.Tag = Nothing
                    UltraMskPriceNerkhForoshande.Text = 0

                    CheckForoshandeNerkh.Checked = False
                    notVojodNerkhForoshande = True

                End If
            End If


            If ArrayOfListViewKharidar.Count > 0 Then
                Dim ListPriceVam As Decimal = CDec(UltraMskPriceKol.Text)

                For i = 0 To ArrayOfListViewKharidar.Count - 1
                    Dim arraynPrice As RequireClass.SaveItem.PublicNerkhSaveItem = DirectCast(ArrayOfListViewKharidar.Item(i), RequireClass.SaveItem.PublicNerkhSaveItem)
                    If ListPriceVam >= arraynPrice.PriceAz And ListPriceVam <= arraynPrice.PriceTa Then

                        txtNerkhKharidar.Text = CType(arraynPrice.Name, String)

                        ' The buyer amount uses the same tier formula as the seller amount,
                        ' applied to the buyer tier that matched.
                        UltraMskPriceNerkhKharidar.Text = ((ListPriceVam - arraynPrice.PriceAz) * Convert.ToDecimal(arraynPrice.Name) / 100) + (arraynPrice.PriceTajamo - arraynPrice.PriceNerkh)
                        txtNerkhKharidar.Tag = arraynPrice
                        UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
                        VojodNerkhKharidar = True
                        Exit For

                    End If


                Next
                If VojodNerkhKharidar = False Then
                    txtNerkhKharidar.Text = ""
                    txtNerkhKharidar.Tag = Nothing
                    UltraMskPriceNerkhKharidar.Text = 0
                    ' As on the seller side, unchecking the box can raise
                    ' CheckKharidarNerkh_CheckedChanged, which empties ArrayOfListViewKharidar and
                    ' stops further buyer lookups.
                    CheckKharidarNerkh.Checked = False
                    notVojodNerkhKharidar = True

                End If
            End If

            ' Both totals are recomputed whether or not a lookup ran, so they always match the
            ' current rate amounts and fixed amounts.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)

            ' The karshenas amounts are refreshed last because they depend on the two totals
            ' computed just above.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = ((Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100)
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If


            ' Exactly one message is shown, naming the side or sides whose tier lists were
            ' non-empty but had no matching tier. When neither flag is set, no message appears.
            If notVojodNerkhForoshande And notVojodNerkhKharidar Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون خريدار و فروشنده تعريف نشده است.")
            ElseIf notVojodNerkhForoshande And Not notVojodNerkhKharidar Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون فروشنده تعريف نشده است.")
            ElseIf Not notVojodNerkhForoshande And notVojodNerkhKharidar Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون خريدار تعريف نشده است.")
            ElseIf Not notVojodNerkhForoshande And Not notVojodNerkhKharidar Then

            End If
        Catch ex As Exception
            ' Any exception, for example from non-numeric text in a field passed to
            ' Convert.ToDecimal, is shown as a message box. Fields updated before the failing line
            ' keep their new values.
            DialogDescription.Show.InfoMsgBox(ex.Message)
        End Try

    End Sub

  
End Class
