' Drives a six-step entry wizard for a sale record and keeps its seller, buyer and expert
' commission fields in step with each other. BtnNext_Click and BtnBack_Click move between steps by
' showing one group box at a time and updating the shared Navigation value, and validation
' functions gate the forward moves out of steps three, four and five. The check box handlers zero
' a commission part when it is switched off. UltraMskPriceKol_KeyUp looks the contract price up in
' the seller and buyer rate brackets on every key release. After these changes the handlers
' rebuild the affected totals as percent amount plus fixed amount, and once an expert rate is
' chosen they recompute the expert commission from the seller and buyer totals.
Imports DialogDescription
Imports System.Data.OleDb
Imports RequireClass
Imports BasicData
Imports StarterGrid
Imports System.Collections.ObjectModel

Partial Public Class FrmAddEditSabteForooshSarGhofli
    Inherits System.Windows.Forms.Form


#Region "Btn's "


    ''' <summary>
    ''' Moves the wizard one step forward, or leaves it in place when that step's validation fails.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click

        ' Navigation holds the current step; each case hides the current group box, shows the next
        ' one and advances Navigation to match.
        Select Case Navigation

            Case NumberingGroup.One
                UGroupBox1.Visible = False
                UltraGroupBox2.Visible = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two
                ' On step two Next stays disabled until a buyer has been picked, which is marked
                ' by txtKharidar.Tag being set.
                If Not txtKharidar.Tag Is Nothing Then
                    BtnNext.Enabled = True
                Else
                    BtnNext.Enabled = False
                End If
                BtnKharidar.Focus()

            ' Step two advances without any validation.
            Case NumberingGroup.Two
                UltraGroupBox2.Visible = False
                UltraGroupBox3.Visible = True
                Navigation = NumberingGroup.Three
                txtDate.Focus()

            Case NumberingGroup.Three
                ' DataValidationUltraGroupBox3 runs first, and ValidationMainData runs only if it
                ' passes; if either fails the form stays on step three unchanged.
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
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.Five
                    ' Next depends on an expert having been chosen (txtKarshenas.Tag set), which
                    ' is the same rule the buyer step uses; this overrides the assignment just
                    ' above.
                    If Not txtKarshenas.Tag Is Nothing Then
                        BtnNext.Enabled = True
                    Else
                        BtnNext.Enabled = False
                    End If
                    BtnKarshenas.Focus()
                End If

            Case NumberingGroup.Five
                ' The result carries Result, ResultError and Obj, and the step advances only when
                ' Result is True and ResultError is False.
                Dim ValidationResult = DataValidationUltraGroupBox8()
                If ValidationResult.Result And ValidationResult.ResultError = False Then
                    Dim Obj As Collection(Of SaveItem.PublicSVKarshenasCalc) = ValidationResult.Obj
                    Dim sprator As New Seperator
                    UltraGroupBoxKarshenas.Visible = False
                    UltraGroupBox7.Visible = True
                    ' Accept is usable only on the summary step, and Next is disabled because six
                    ' is the last step.
                    BtnAccept.Enabled = True
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.six
                    ' Builds the read-only summary in groups: sale request and owner details,
                    ' buyer details, contract details, then commissions. Groups are split by blank
                    ' lines and fields by SeperatorForTafsilyGroup, and each commission line ends
                    ' with a single newline.
                    TxtDesAll.Text = "كد تقاضاي فروش:" & txtIdForosh.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "آدرس ملك:" & txtAddressMelk.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "نام مالك:" & txtForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "آدرس مالك:" & TxtAddressForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "تلفن:" & TxtForoshandePhone.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "موبايل:" & txtForoshandeMobil.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "فاكس:" & txtForoshandeFax.Text & vbNewLine & vbNewLine & _
                                    "نام خريدار:" & txtKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "آدرس خريدار:" & TxtAddressKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "تلفن:" & TxtKharidarPhone.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "موبايل:" & txtKharidarMobil.Text & Seperator.SeperatorForTafsilyGroup & _
                                    "فاكس:" & txtKharidarFax.Text & vbNewLine & vbNewLine & _
                                     "تاريخ قرارداد:" & txtDate.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "شماره قرارداد:" & TxtShomare.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "مبلغ قرارداد:" & UltraMskPriceKol.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "توضيحات:" & txtDesc.Text & vbNewLine & vbNewLine & _
                                     "نرخ كميسيون فروشنده:" & txtNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "مبلغ كميسيون:" & UltraMskPriceNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "كميسيون ثابت:" & UltraMskSabetForooshande.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "كل كميسيون فروشنده:" & UltraMskPriceKolForoshande.Text & vbNewLine & _
                                     "نرخ كميسيون خريدار:" & txtNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "مبلغ كميسيون:" & UltraMskPriceNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "كميسيون ثابت:" & UltraMskSabetKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "كل كميسيون خريدار:" & UltraMskPriceKolKharidar.Text & vbNewLine & _
                                      "نرخ كميسيون كارشناس:" & txtNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "مبلغ كميسيون:" & UltraMskPriceNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "كميسيون ثابت:" & UltraMskSabetKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                                     "كل كميسيون كارشناس:" & UltraMskPriceKolKarshenas.Text & vbNewLine

                    ' Each extra expert control with AllowUC True adds its own commission line in
                    ' the same layout as the main expert line; controls with AllowUC False are
                    ' left out of the summary.
                    For Each itm As UcKarshenasCalc In ArrOfUcKarshenasCalc
                        If itm.AllowUC Then
                            TxtDesAll.Text &= "نرخ كميسيون كارشناس:" & itm.txtNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                               "مبلغ كميسيون:" & itm.UltraMskPriceNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                               "كميسيون ثابت:" & itm.UltraMskSabetKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                               "كل كميسيون كارشناس:" & itm.UltraMskPriceKolKarshenas.Text & vbNewLine
                        End If

                    Next
                End If
                ' Runs whether or not validation let the step advance.
                BtnAccept.Focus()

            ' Nothing happens on the final step, since Next is already disabled there.
            Case NumberingGroup.six

        End Select

    End Sub

    ''' <summary>
    ''' Moves one step back without validation, and the values already entered in the hidden boxes
    ''' are kept.
    ''' </summary>
    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click

        Select Case Navigation

            ' The first step has no earlier step, and Back is disabled there anyway.
            Case NumberingGroup.One


            Case NumberingGroup.Two
                UGroupBox1.Visible = True
                UltraGroupBox2.Visible = False
                ' Going back enables Next directly, because the Tag checks in BtnNext_Click apply
                ' only when moving forward.
                BtnNext.Enabled = True
                BtnBack.Enabled = False
                Navigation = NumberingGroup.One

            Case NumberingGroup.Three
                UltraGroupBox2.Visible = True
                UltraGroupBox3.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two

            Case NumberingGroup.four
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
                Navigation = NumberingGroup.four


            Case NumberingGroup.six
                UltraGroupBoxKarshenas.Visible = True
                UltraGroupBox7.Visible = False
                ' Leaving the summary step disables Accept again, so a record can only be accepted
                ' from step six.
                BtnAccept.Enabled = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Five

        End Select

    End Sub

#End Region

#Region "checked"

    ''' <summary>
    ''' Enter moves focus to the next control in tab order, including nested controls and wrapping
    ''' at the end, so the keyboard acts like Tab; the handlers below repeat this for the other
    ''' check boxes.
    ''' </summary>
    Private Sub CheckKarshenasSabet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKarshenasSabet.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim s As Control
            s = sender
            Me.SelectNextControl(s, True, True, True, True)
        End If
    End Sub

    Private Sub CheckKarshenasNerkh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKarshenasNerkh.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim s As Control
            s = sender
            Me.SelectNextControl(s, True, True, True, True)
        End If
    End Sub

    Private Sub CheckKharidarNerkh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKharidarNerkh.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim s As Control
            s = sender
            Me.SelectNextControl(s, True, True, True, True)
        End If
    End Sub

    Private Sub CheckKharidarSabet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKharidarSabet.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim s As Control
            s = sender
            Me.SelectNextControl(s, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' This is a button rather than a check box, but it gets the same Enter-to-next behaviour.
    ''' </summary>
    Private Sub BtnNerkhKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnNerkhKharidar.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim s As Control
            s = sender
            Me.SelectNextControl(s, True, True, True, True)
        End If
    End Sub

    Private Sub CheckForoshandeSabet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckForoshandeSabet.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim s As Control
            s = sender
            Me.SelectNextControl(s, True, True, True, True)
        End If
    End Sub

    Private Sub CheckForoshandeNerkh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckForoshandeNerkh.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim s As Control
            s = sender
            Me.SelectNextControl(s, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Checking the box only enables the fixed-amount field. Unchecking it sets the seller fixed
    ''' amount to 0 and rebuilds the seller total from the percent amount alone, so a percent amount
    ''' of 4 leaves a total of 4.
    ''' </summary>
    Private Sub CheckForoshandeSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForoshandeSabet.CheckedChanged
        If CheckForoshandeSabet.Checked = True Then
            UltraMskSabetForooshande.Enabled = True
        Else
            UltraMskSabetForooshande.Enabled = False
            UltraMskSabetForooshande.Text = 0
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            ' The expert percent is applied to the combined seller and buyer totals, not to the
            ' contract price. For example, rate 10 with totals 40 and 60 gives 10, and a fixed
            ' expert amount of 5 makes the expert total 15. This runs only while an expert rate is
            ' selected.
            If Not txtNerkhKarshenas.Tag Is Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecking clears the seller rate, its Tag and the seller bracket list, so
    ''' UltraMskPriceKol_KeyUp stops matching seller brackets until the list is loaded again.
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
            ArrayOfListViewForoshande.Clear()
            ' With the percent amount now 0, the seller total equals the fixed seller amount.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            If Not txtNerkhKarshenas.Tag Is Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Buyer counterpart of the seller rate handler: unchecking clears the buyer rate, its Tag and
    ''' ArrayOfListViewKharidar, then rebuilds the buyer total and, if needed, the expert amount.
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
            ArrayOfListViewKharidar.Clear()
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            If Not txtNerkhKarshenas.Tag Is Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Buyer counterpart of the seller fixed-amount handler; only the buyer total and the expert
    ''' figures change.
    ''' </summary>
    Private Sub CheckKharidarSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKharidarSabet.CheckedChanged
        If CheckKharidarSabet.Checked Then
            UltraMskSabetKharidar.Enabled = True
        Else
            UltraMskSabetKharidar.Enabled = False
            UltraMskSabetKharidar.Text = 0
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            If Not txtNerkhKarshenas.Tag Is Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing txtNerkhKarshenas.Tag turns off the expert recalculation in every other handler of
    ''' this form, and the expert total falls back to the fixed expert amount.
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
    ''' Changes only the expert total; seller and buyer figures are left as they are.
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

#End Region

    ''' <summary>
    ''' Recomputes the commissions on every key release, so all dependent fields follow the contract
    ''' price while it is being typed.
    ''' </summary>
    Private Sub UltraMskPriceKol_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceKol.KeyUp
        Dim NerkhEnd As Boolean = False
        Dim NerkhEnd2 As Boolean = False
        Dim NerkhForoshande As Boolean = False
        Dim NerkhKharidar As Boolean = False
        Try

            ' An empty price is treated as 0, so the decimal conversions below have a number to
            ' work with.
            If UltraMskPriceKol.Text = "" Then
                UltraMskPriceKol.Text = 0
            End If

            ' Seller brackets are looked up only when a list is loaded; with an empty list the
            ' seller rate is left as it is and no message is shown.
            If ArrayOfListViewForoshande.Count > 0 Then
                Dim TempTxtPriceKol As Decimal = UltraMskPriceKol.Text
                For i As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                    Dim TempPublicNerkhSaveItem As SaveItem.PublicNerkhSaveItem = ArrayOfListViewForoshande(i)
                    ' Both bounds are inclusive and the first match wins, so a price lying on a
                    ' boundary shared by two brackets uses the one that comes earlier in the list.
                    If TempTxtPriceKol >= TempPublicNerkhSaveItem.PriceAz And TempTxtPriceKol <= TempPublicNerkhSaveItem.PriceTa Then
                        txtNerkhForoshande.Text = TempPublicNerkhSaveItem.Name
                        ' Bracket formula: amount above the bracket start times the percent in Name
                        ' / 100, plus PriceTajamo minus PriceNerkh. For example, price 150, PriceAz
                        ' 100, Name "2", PriceTajamo 5 and PriceNerkh 2 give 50 * 2 / 100 + 3 = 4.
                        ' Name must parse as a decimal, or the Catch below ends the handler and
                        ' the remaining fields are not updated.
                        UltraMskPriceNerkhForoshande.Text = (TempTxtPriceKol - TempPublicNerkhSaveItem.PriceAz) * Convert.ToDecimal(TempPublicNerkhSaveItem.Name) / 100 + (TempPublicNerkhSaveItem.PriceTajamo - TempPublicNerkhSaveItem.PriceNerkh)
                        ' The matched bracket is kept in the Tag; a non-Nothing Tag is how the
                        ' rest of the form tells that a rate is selected.
                        txtNerkhForoshande.Tag = TempPublicNerkhSaveItem

                        UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
                        NerkhForoshande = True
                        Exit For
                    End If
                Next
                ' When no bracket contains the price, the seller rate is cleared and its box
                ' unchecked. If the box was checked, CheckForoshandeNerkh_CheckedChanged also
                ' empties the seller list. NerkhEnd records the miss for the message at the end.
                If NerkhForoshande = True Then
                Else
                    txtNerkhForoshande.Text = ""
                    txtNerkhForoshande.Tag = Nothing
                    UltraMskPriceNerkhForoshande.Text = 0
                    CheckForoshandeNerkh.Checked = False
                    NerkhEnd = True
                End If
            End If

            ' Same bracket lookup for the buyer, using ArrayOfListViewKharidar and recording a
            ' miss in NerkhEnd2.
            If ArrayOfListViewKharidar.Count > 0 Then
                Dim TempTxtPriceKol As Decimal = UltraMskPriceKol.Text
                For k As Integer = 0 To ArrayOfListViewKharidar.Count - 1
                    Dim TempPublicNerkhSaveItem As SaveItem.PublicNerkhSaveItem = ArrayOfListViewKharidar(k)
                    If TempTxtPriceKol >= TempPublicNerkhSaveItem.PriceAz And TempTxtPriceKol <= TempPublicNerkhSaveItem.PriceTa Then
                        txtNerkhKharidar.Text = TempPublicNerkhSaveItem.Name
                        UltraMskPriceNerkhKharidar.Text = (TempTxtPriceKol - TempPublicNerkhSaveItem.PriceAz) * Convert.ToDecimal(TempPublicNerkhSaveItem.Name) / 100 + (TempPublicNerkhSaveItem.PriceTajamo - TempPublicNerkhSaveItem.PriceNerkh)
                        txtNerkhKharidar.Tag = TempPublicNerkhSaveItem

                        UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
                        NerkhKharidar = True
                        Exit For
                    End If
                Next
                If NerkhKharidar = True Then
                Else
                    txtNerkhKharidar.Text = ""
                    txtNerkhKharidar.Tag = Nothing
                    UltraMskPriceNerkhKharidar.Text = 0
                    CheckKharidarNerkh.Checked = False
                    NerkhEnd2 = True
                End If
            End If

            ' The totals are rebuilt even when neither list is loaded, so cleared rates and the
            ' current fixed amounts are always shown.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            ' The expert amount is recomputed from the new seller and buyer totals, but only when
            ' an expert rate is selected.
            If Not txtNerkhKarshenas.Tag Is Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            ' The flags are set only when a list was loaded but had no bracket for the price. The
            ' message names the side or sides that missed, and every branch ends the handler.
            If NerkhEnd = True And NerkhEnd2 = True Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون خريدار و فروشنده تعريف نشده است.")
                Exit Sub
            Else
                If NerkhEnd = True And NerkhEnd2 = False Then
                    DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون فروشنده تعريف نشده است.")
                    Exit Sub
                Else
                    If NerkhEnd = False And NerkhEnd2 = True Then
                        DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون خريدار تعريف نشده است.")
                        Exit Sub
                    ElseIf NerkhEnd = False And NerkhEnd2 = False Then
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failed conversion, such as non-numeric price or rate text, stops the handler
            ' here. Fields written before the failure keep their new values, and the later ones
            ' keep their old values.
            DialogDescription.Show.InfoMsgBox(ex.Message)
        End Try
    End Sub


End Class
