' Drives a six-step wizard and keeps the commission fields of the Foroshande, Kharidar and
' Karshenas parties consistent. BtnNext_Click and BtnBack_Click use the shared Navigation value to
' choose which group box is visible, and forward moves from step three onward run validation
' first. Each party's Kol total is its Nerkh amount plus its Sabet amount, and the Karshenas Nerkh
' amount is a percentage of the Foroshande and Kharidar totals combined. UltraMskPriceKol_KeyUp
' picks rate bands for the entered price, and the check box handlers zero fields and repeat that
' cascade. Enter-key handlers move focus forward, and step five builds the summary text in
' TxtDesAll.
Imports BasicData
Imports DialogDescription
Imports PicPreview
Imports RequireClass
Imports CyroraLand.BasicDataLand
Imports WinSearchCreator
Imports DynamicReport
Imports System.Data.SqlClient
Imports System.Collections.ObjectModel

Partial Public Class FrmAddEditSabteForooshPhone
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter is replaced with Chr(0) so the text box does not act on the key itself, and focus then
    ''' moves on as if Tab were pressed.
    ''' </summary>
    Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        If e.KeyChar = Chr(13) Then
            e.KeyChar = Chr(0)
            ' The arguments mean: move forward, only to tab stops, include nested controls, and
            ' wrap around at the end.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Advances exactly one step per click, with Navigation as the only record of the current step.
    ''' Steps one and two advance without checks. Steps three, four and five advance only when their
    ''' validation passes, and otherwise the user stays on the same box.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click
        Select Case Navigation
            Case NumberingGroup.one
                UltraGroupBoxTaghaza.Visible = False
                UltraGroupBox2.Visible = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two
                ' Next is enabled on step two only if txtKharidar.Tag already holds a value when
                ' the step is entered. Otherwise the user cannot go on until something else
                ' enables the button.
                If txtKharidar.Tag IsNot Nothing Then
                    Me.BtnNext.Enabled = True
                Else
                    Me.BtnNext.Enabled = False
                End If
                Me.BtnKharidar.Focus()
            Case NumberingGroup.Two
                UltraGroupBox2.Visible = False
                UltraGroupBox3.Visible = True
                Navigation = NumberingGroup.Three
                Me.txtDate.Focus()
            Case NumberingGroup.Three
                ' ValidationMainData runs only after DataValidationUltraGroupBox3 returns True,
                ' and both must pass to reach step four.
                If DataValidationUltraGroupBox3() Then
                    Dim RetResultNow As Boolean = ValidationMainData()
                    If RetResultNow Then
                        UltraGroupBox3.Visible = False
                        UltraGroupBox4.Visible = True
                        Navigation = NumberingGroup.Four
                        CheckForoshandeNerkh.Focus()

                    End If
                End If
            Case NumberingGroup.Four
                Dim RetResultNow As Boolean = DataValidationUltraGroupBox4()
                If RetResultNow Then
                    UltraGroupBox4.Visible = False
                    UltraGroupBoxKarshenas.Visible = True
                    Me.BtnNext.Enabled = False
                    Navigation = NumberingGroup.Five
                    ' As on step two, the Next state on step five depends on whether
                    ' txtKarshenas.Tag is set.
                    If txtKarshenas.Tag IsNot Nothing Then
                        Me.BtnNext.Enabled = True
                    Else
                        Me.BtnNext.Enabled = False
                    End If

                    Me.BtnKarshenas.Focus()
                End If
            Case NumberingGroup.Five
                Dim RetResultNow As ResultBack.PublicResultBackProfessional = DataValidationUltraGroupBox8()
                ' The step succeeds only when Result is True and ResultError is False. Either
                ' other combination keeps the user on the Karshenas box.
                If RetResultNow.Result And Not RetResultNow.ResultError Then
                    Dim RetObj As Collection(Of SaveItem.PublicSVKarshenasCalc) = RetResultNow.Obj
                    ' The Seperator instance supplies SeperatorForTafsilyGroup, which is placed
                    ' between the labelled fields of each summary line.
                    Dim Seperator As New Seperator
                    UltraGroupBoxKarshenas.Visible = False
                    UltraGroupBoxFinally.Visible = True
                    ' BtnAccept is enabled only on this final step. BtnBack_Click disables it
                    ' again when leaving step six.
                    BtnAccept.Enabled = True
                    Me.BtnNext.Enabled = False
                    Navigation = NumberingGroup.six
                    ' The summary is assigned rather than appended, so going back and forward
                    ' again rebuilds it from the current field texts instead of doubling it. Blank
                    ' lines separate the Foroshande, Kharidar, contract and commission groups, and
                    ' single line breaks separate the three commission lines.
                    TxtDesAll.Text = "كد تقاضاي فروش:" & Me.txtIdForosh.Text & Seperator.SeperatorForTafsilyGroup & _
                        "شماره تلفن فروشي:" & Me.txtTelForSale.Text & Seperator.SeperatorForTafsilyGroup & _
                        "نام مالك:" & Me.txtForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                        "آدرس مالك:" & Me.TxtAddressForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                        "تلفن:" & Me.TxtForoshandePhone.Text & Seperator.SeperatorForTafsilyGroup & _
                        "موبايل:" & Me.txtForoshandeMobil.Text & Seperator.SeperatorForTafsilyGroup & _
                        "فاكس:" & Me.txtForoshandeFax.Text & vbCrLf & vbCrLf & "نام خريدار:" & Me.txtKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                        "آدرس خريدار:" & Me.TxtAddressKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                        "تلفن:" & Me.TxtKharidarPhone.Text & Seperator.SeperatorForTafsilyGroup & _
                        "موبايل:" & Me.txtKharidarMobil.Text & Seperator.SeperatorForTafsilyGroup & _
                        "فاكس:" & Me.txtKharidarFax.Text & vbCrLf & vbCrLf & "تاريخ قرارداد:" & Me.txtDate.Text & Seperator.SeperatorForTafsilyGroup & _
                        "شماره قرارداد:" & Me.TxtShomare.Text & Seperator.SeperatorForTafsilyGroup & _
                        "مبلغ قرارداد:" & Me.UltraMskPriceKol.Text & Seperator.SeperatorForTafsilyGroup & _
                        "توضيحات:" & Me.txtDesc.Text & vbCrLf & vbCrLf & "نرخ كميسيون فروشنده:" & Me.txtNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                        "مبلغ كميسيون:" & Me.UltraMskPriceNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                        "كميسيون ثابت:" & Me.UltraMskSabetForooshande.Text & Seperator.SeperatorForTafsilyGroup & "كل كميسيون فروشنده:" & Me.UltraMskPriceKolForoshande.Text & _
                        vbCrLf & "نرخ كميسيون خريدار:" & Me.txtNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                        "مبلغ كميسيون:" & Me.UltraMskPriceNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                        "كميسيون ثابت:" & Me.UltraMskSabetKharidar.Text & Seperator.SeperatorForTafsilyGroup & "كل كميسيون خريدار:" & Me.UltraMskPriceKolKharidar.Text & _
                        vbCrLf & "نرخ كميسيون كارشناس:" & Me.txtNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                        "مبلغ كميسيون:" & Me.UltraMskPriceNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                        "كميسيون ثابت:" & Me.UltraMskSabetKarshenas.Text & Seperator.SeperatorForTafsilyGroup & "كل كميسيون كارشناس:" & Me.UltraMskPriceKolKarshenas.Text & vbCrLf

                    ' The loop must run after the assignment above. It appends one extra Karshenas
                    ' commission line, in the same format, for each control in
                    ' ArrOfUcKarshenasCalc whose AllowUC is True, in list order.
                    For Each UcKarshenasCalcNow As UcKarshenasCalc In Me.ArrOfUcKarshenasCalc
                        If UcKarshenasCalcNow.AllowUC Then
                            TxtDesAll.Text += "نرخ كميسيون كارشناس:" & UcKarshenasCalcNow.txtNerkhKarshenas.Text & _
                                        Seperator.SeperatorForTafsilyGroup & "مبلغ كميسيون:" & UcKarshenasCalcNow.UltraMskPriceNerkhKarshenas.Text & _
                                        Seperator.SeperatorForTafsilyGroup & "كميسيون ثابت:" & UcKarshenasCalcNow.UltraMskSabetKarshenas.Text & _
                                        Seperator.SeperatorForTafsilyGroup & "كل كميسيون كارشناس:" & UcKarshenasCalcNow.UltraMskPriceKolKarshenas.Text & _
                                        vbCrLf

                        End If

                    Next

                End If
                ' This call sits outside the validation check, so it runs whether or not step five
                ' passed.
                Me.BtnAccept.Focus()

            ' Nothing happens on step six, because Next is disabled there.
            Case NumberingGroup.six
        End Select

    End Sub
    ''' <summary>
    ''' Moves back one step with no validation, and nothing happens on step one. Unlike moving
    ''' forward, going back always re-enables Next without checking any Tag. Back is disabled only
    ''' on returning to step one.
    ''' </summary>
    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        Select Case Navigation
            Case NumberingGroup.one

            Case NumberingGroup.Two
                UltraGroupBoxTaghaza.Visible = True
                UltraGroupBox2.Visible = False
                Me.BtnNext.Enabled = True
                Me.BtnBack.Enabled = False
                Navigation = NumberingGroup.one

            Case NumberingGroup.Three
                UltraGroupBox2.Visible = True
                UltraGroupBox3.Visible = False
                Me.BtnNext.Enabled = True
                Me.BtnBack.Enabled = True
                Navigation = NumberingGroup.Two
            Case NumberingGroup.Four
                UltraGroupBox3.Visible = True
                UltraGroupBox4.Visible = False
                Me.BtnNext.Enabled = True
                Me.BtnBack.Enabled = True
                Navigation = NumberingGroup.Three
            Case NumberingGroup.Five
                UltraGroupBox4.Visible = True
                UltraGroupBoxKarshenas.Visible = False
                Me.BtnNext.Enabled = True
                Me.BtnBack.Enabled = True
                Navigation = NumberingGroup.Four
            Case NumberingGroup.six
                UltraGroupBoxKarshenas.Visible = True
                UltraGroupBoxFinally.Visible = False
                Me.BtnAccept.Enabled = False
                Me.BtnNext.Enabled = True
                Me.BtnBack.Enabled = True
                Navigation = NumberingGroup.Five
        End Select

    End Sub

    ''' <summary>
    ''' Enter moves focus forward. Unlike txtDesc_KeyPress, the key character is not suppressed, so
    ''' the check box still receives it.
    ''' </summary>
    Private Sub CheckKarshenasSabet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKarshenasSabet.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub CheckKarshenasNerkh_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKarshenasNerkh.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub CheckKharidarNerkh_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKharidarNerkh.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub CheckKharidarSabet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckKharidarSabet.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' The same Enter-to-next-control behaviour applies to the BtnNerkhKharidar button.
    ''' </summary>
    Private Sub BtnNerkhKharidar_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles BtnNerkhKharidar.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub CheckForoshandeSabet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckForoshandeSabet.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    Private Sub CheckForoshandeNerkh_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckForoshandeNerkh.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Checking only enables the Sabet field, and no totals are recomputed. Unchecking sets Sabet
    ''' to 0 and recomputes the Foroshande total. If a Karshenas rate is selected, it also
    ''' recomputes the Karshenas amounts, because they depend on the Foroshande total. For example,
    ''' Nerkh amount 60 gives a total of 60. With a Kharidar total of 40 and a Karshenas rate of 10,
    ''' the Karshenas Nerkh amount becomes 10*(60+40)/100 = 10.
    ''' </summary>
    Private Sub CheckForoshandeSabet_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckForoshandeSabet.CheckedChanged
        Dim IsOk As Boolean = Me.CheckForoshandeSabet.Checked

        If IsOk Then
            Me.UltraMskSabetForooshande.Enabled = True
        Else
            Me.UltraMskSabetForooshande.Enabled = False
            ' The integer 0 is stored as the text "0" by implicit conversion. Convert.ToDecimal on
            ' the next line requires that both masked texts parse as numbers.
            Me.UltraMskSabetForooshande.Text = 0
            Me.UltraMskPriceKolForoshande.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(Me.UltraMskSabetForooshande.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                Me.UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(Me.UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(Me.UltraMskPriceKolKharidar.Text))) / 100
                Me.UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(Me.UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecking clears the rate text, the selected band in Tag and the amount. It also empties
    ''' ArrayOfListViewForoshande, then recomputes the Foroshande total and, if a Karshenas rate is
    ''' selected, the Karshenas amounts.
    ''' </summary>
    Private Sub CheckForoshandeNerkh_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckForoshandeNerkh.CheckedChanged
        Dim IsOk As Boolean = Me.CheckForoshandeNerkh.Checked

        If IsOk Then
            Me.BtnNerkhForoshande.Enabled = True
            Me.txtNerkhForoshande.Enabled = True

        Else
            Me.BtnNerkhForoshande.Enabled = False
            Me.txtNerkhForoshande.Enabled = False
            Me.UltraMskPriceNerkhForoshande.Text = 0
            Me.txtNerkhForoshande.Text = ""
            Me.txtNerkhForoshande.Tag = Nothing
            ' With the band list empty, UltraMskPriceKol_KeyUp skips the Foroshande lookup, so the
            ' amount stays 0 until the list is filled again.
            Me.ArrayOfListViewForoshande.Clear()
            Me.UltraMskPriceKolForoshande.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(Me.UltraMskSabetForooshande.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                Me.UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(Me.UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(Me.UltraMskPriceKolKharidar.Text))) / 100
                Me.UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(Me.UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CheckForoshandeNerkh_CheckedChanged for the Kharidar side. Unchecking clears the
    ''' rate, Tag, amount and ArrayOfListViewKharidar, then recomputes the Kharidar total and any
    ''' dependent Karshenas amounts.
    ''' </summary>
    Private Sub CheckKharidarNerkh_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckKharidarNerkh.CheckedChanged
        Dim IsOk As Boolean = Me.CheckKharidarNerkh.Checked

        If IsOk Then
            Me.BtnNerkhKharidar.Enabled = True
            Me.txtNerkhKharidar.Enabled = True
        Else
            Me.BtnNerkhKharidar.Enabled = False
            Me.txtNerkhKharidar.Enabled = False
            Me.UltraMskPriceNerkhKharidar.Text = 0
            Me.txtNerkhKharidar.Text = ""
            Me.txtNerkhKharidar.Tag = Nothing
            Me.ArrayOfListViewKharidar.Clear()
            Me.UltraMskPriceKolKharidar.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(Me.UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                Me.UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(Me.UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(Me.UltraMskPriceKolKharidar.Text))) / 100
                Me.UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(Me.UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CheckForoshandeSabet_CheckedChanged for the Kharidar side. Unchecking sets Sabet to
    ''' 0, then recomputes the Kharidar total and the Karshenas amounts when a Karshenas rate is
    ''' selected.
    ''' </summary>
    Private Sub CheckKharidarSabet_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckKharidarSabet.CheckedChanged
        Dim IsOk As Boolean = Me.CheckKharidarSabet.Checked
        If IsOk Then
            Me.UltraMskSabetKharidar.Enabled = True
        Else
            Me.UltraMskSabetKharidar.Enabled = False
            Me.UltraMskSabetKharidar.Text = 0
            Me.UltraMskPriceKolKharidar.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(Me.UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                Me.UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(Me.UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(Me.UltraMskPriceKolKharidar.Text))) / 100
                Me.UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(Me.UltraMskSabetKarshenas.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clearing txtNerkhKarshenas.Tag stops every other handler here from recomputing the Karshenas
    ''' percentage amount. After unchecking, the Karshenas total equals its Sabet amount alone.
    ''' </summary>
    Private Sub CheckKarshenasNerkh_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckKarshenasNerkh.CheckedChanged
        Dim IsOk As Boolean = Me.CheckKarshenasNerkh.Checked
        If IsOk Then
            Me.BtnNerkhkarshenas.Enabled = True
            Me.txtNerkhKarshenas.Enabled = True
        Else
            Me.BtnNerkhkarshenas.Enabled = False
            Me.txtNerkhKarshenas.Enabled = False

            Me.UltraMskPriceNerkhKarshenas.Text = 0

            Me.txtNerkhKarshenas.Text = ""
            Me.txtNerkhKarshenas.Tag = Nothing
            Me.UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(Me.UltraMskSabetKarshenas.Text)
        End If
    End Sub

    ''' <summary>
    ''' Unchecking sets the Karshenas Sabet amount to 0, so the Karshenas total equals its Nerkh
    ''' amount. The Foroshande and Kharidar totals are not affected.
    ''' </summary>
    Private Sub CheckKarshenasSabet_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckKarshenasSabet.CheckedChanged
        Dim IsOk As Boolean = Me.CheckKarshenasSabet.Checked
        If IsOk Then
            Me.UltraMskSabetKarshenas.Enabled = True
        Else
            Me.UltraMskSabetKarshenas.Enabled = False
            Me.UltraMskSabetKarshenas.Text = 0
            Me.UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(Me.UltraMskSabetKarshenas.Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs on every key release in the total price. An empty text is first set to 0. The first
    ''' band that contains the price is then chosen for each non-empty band list. If no band
    ''' matches, the rate is cleared and the message flag for that side is set.
    ''' </summary>
    Private Sub UltraMskPriceKol_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceKol.KeyUp
        Dim IsExitForoshandeMessage As Boolean = False
        Dim IsExitKharidarMessage As Boolean = False
        Dim IsSelectedForoshande As Boolean = False
        Dim IsSelectedKharidar As Boolean = False
        Try

            If UltraMskPriceKol.Text = "" Then
                UltraMskPriceKol.Text = 0
            End If
            If Me.ArrayOfListViewForoshande.Count > 0 Then

                ' The text is converted to Decimal implicitly. Text that is not numeric throws,
                ' and the Catch block shows the error.
                Dim PriceKol As Decimal = UltraMskPriceKol.Text

                For i As Integer = 0 To Me.ArrayOfListViewForoshande.Count - 1

                    Dim Item As SaveItem.PublicNerkhSaveItem = ArrayOfListViewForoshande(i)
                    ' Both bounds are inclusive. If a price equals PriceTa of one band and PriceAz
                    ' of the next, the band earlier in the list wins because of Exit For.
                    If (PriceKol >= Item.PriceAz) And (PriceKol <= Item.PriceTa) Then
                        Me.txtNerkhForoshande.Text = Item.Name
                        ' Tiered amount: the part of the price above the band start, times the
                        ' band's percent in Item.Name / 100, plus PriceTajamo minus PriceNerkh. For
                        ' example, with PriceAz 1000, rate 2, PriceTajamo 30, PriceNerkh 10 and
                        ' a price of 3000, the result is 2000*2/100 + 20 = 60. Item.Name must parse
                        ' as a decimal.
                        Me.UltraMskPriceNerkhForoshande.Text = ((PriceKol - Item.PriceAz) * Convert.ToDecimal((Item.Name)) / 100) + (Item.PriceTajamo - Item.PriceNerkh)
                        Me.txtNerkhForoshande.Tag = Item
                        Me.UltraMskPriceKolForoshande.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(Me.UltraMskSabetForooshande.Text)
                        IsSelectedForoshande = True
                        Exit For
                    End If

                Next
                If Not IsSelectedForoshande Then
                    Me.txtNerkhForoshande.Text = ""
                    Me.txtNerkhForoshande.Tag = Nothing
                    Me.UltraMskPriceNerkhForoshande.Text = 0
                    ' Unchecking raises CheckForoshandeNerkh_CheckedChanged when the box was
                    ' checked. That handler disables the rate field and empties
                    ' ArrayOfListViewForoshande, so later key presses skip this lookup entirely.
                    Me.CheckForoshandeNerkh.Checked = False
                    IsExitForoshandeMessage = True
                End If

            End If

            ' Same band lookup for the Kharidar side. For example, a band with PriceAz 1000, rate
            ' 1, PriceTajamo 50, PriceNerkh 30 and a price of 2000 gives 1000*1/100 + 20 = 30.
            If Me.ArrayOfListViewKharidar.Count > 0 Then

                Dim PriceKol As Decimal = UltraMskPriceKol.Text

                For i As Integer = 0 To Me.ArrayOfListViewKharidar.Count - 1

                    Dim Item As SaveItem.PublicNerkhSaveItem = ArrayOfListViewKharidar(i)
                    If (PriceKol >= Item.PriceAz) And (PriceKol <= Item.PriceTa) Then
                        Me.txtNerkhKharidar.Text = Item.Name
                        Me.UltraMskPriceNerkhKharidar.Text = ((PriceKol - Item.PriceAz) * Convert.ToDecimal((Item.Name)) / 100) + (Item.PriceTajamo - Item.PriceNerkh)
                        Me.txtNerkhKharidar.Tag = Item
                        Me.UltraMskPriceKolKharidar.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(Me.UltraMskSabetKharidar.Text)
                        IsSelectedKharidar = True
                        Exit For
                    End If

                Next
                If Not IsSelectedKharidar Then
                    Me.txtNerkhKharidar.Text = ""
                    Me.txtNerkhKharidar.Tag = Nothing
                    Me.UltraMskPriceNerkhKharidar.Text = 0
                    ' As on the Foroshande side, this can raise CheckKharidarNerkh_CheckedChanged,
                    ' which empties ArrayOfListViewKharidar.
                    Me.CheckKharidarNerkh.Checked = False
                    IsExitKharidarMessage = True
                End If

            End If
            ' Both totals are recomputed even when a band list was empty. In that case the
            ' previous Nerkh amount is kept and only combined again with the current Sabet amount.
            Me.UltraMskPriceKolForoshande.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(Me.UltraMskSabetForooshande.Text)
            Me.UltraMskPriceKolKharidar.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(Me.UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                ' The expert rate is a percentage of seller total plus buyer total. For example,
                ' rate 10 with totals 60 and 40 gives 10*100/100 = 10.
                Me.UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(Me.UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(Me.UltraMskPriceKolKharidar.Text))) / 100
                Me.UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(Me.UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(Me.UltraMskSabetKarshenas.Text)
            End If
            ' The message depends on which lookups found no band. A side whose band list was empty
            ' never sets its flag and gets no message, and when neither flag is set nothing is
            ' shown.
            If IsExitForoshandeMessage And IsExitKharidarMessage Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون خريدار و فروشنده تعريف نشده است.")
            ElseIf IsExitForoshandeMessage And Not IsExitKharidarMessage Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون فروشنده تعريف نشده است.")
            ElseIf Not IsExitForoshandeMessage And IsExitKharidarMessage Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون خريدار تعريف نشده است.")
            ElseIf Not IsExitForoshandeMessage And Not IsExitKharidarMessage Then

            End If
        Catch ex As Exception
            ' Any failure, such as a text that does not convert, is shown as a message. Fields
            ' already updated before the failure keep their new values.
            DialogDescription.Show.InfoMsgBox(ex.Message)
        End Try

    End Sub

End Class
