' Event handlers that no other piece of FrmAddEditSabteForooshRahnEjare holds:
' the rent and expert commission check boxes, the price and fixed-commission boxes, and the form's FormMode.
Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Whether the form adds a new deal or edits the one in GetSetProperties; the list form sets
    ''' GetSetFormMode before showing it.
    ''' </summary>
    Enum FormMode
        NewMode = 1
        EditMode = 2
    End Enum

    ''' <summary>
    ''' Unchecking a rent commission drops the chosen fraction and its amount from the party's total.
    ''' </summary>
    Private Sub CheckForoshandeNerkhEjare_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForoshandeNerkhEjare.CheckedChanged
        ' Checking only enables the rate button and box, and no amount changes until a rent rate
        ' is chosen. Unchecking resets in a fixed order: the amount goes to 0 before the seller
        ' total is summed below, so the dropped commission adds nothing to it.
        If CheckForoshandeNerkhEjare.Checked = True Then
            BtnNerkhForoshandeEjare.Enabled = True
            txtNerkhForoshandeEjare.Enabled = True
        Else
            BtnNerkhForoshandeEjare.Enabled = False
            txtNerkhForoshandeEjare.Enabled = False
            UltraMskPriceNerkhForoshandeEjare.Text = 0
            txtNerkhForoshandeEjare.Text = ""
            ' UltraMskPriceKolEjare_KeyUp recomputes the seller rent amount only while this Tag is
            ' set, so clearing it keeps the amount at 0 on later keys in the rent total.
            txtNerkhForoshandeEjare.Tag = Nothing
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)
            ' The expert amount is txtNerkhKarshenas.Text taken as a percentage of the seller and
            ' buyer totals together, and it is rebuilt only while an expert rate is chosen. For
            ' example, 2 with totals of 3,000,000 and 2,000,000 gives 2 × 5,000,000 / 100 =
            ' 100,000. The expert total then adds the fixed expert amount to that.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CheckForoshandeNerkhEjare_CheckedChanged for the buyer. Unchecking zeroes the buyer
    ''' rent amount and clears the chosen rate so the rent key handler stops recomputing it. It then
    ''' rebuilds the buyer total and, when an expert rate is chosen, the expert amount.
    ''' </summary>
    Private Sub CheckKharidarNerkhEjare_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKharidarNerkhEjare.CheckedChanged
        If CheckKharidarNerkhEjare.Checked = True Then
            BtnNerkhKharidarEjare.Enabled = True
            txtNerkhKharidarEjare.Enabled = True
        Else
            BtnNerkhKharidarEjare.Enabled = False
            txtNerkhKharidarEjare.Enabled = False
            UltraMskPriceNerkhKharidarEjare.Text = 0
            txtNerkhKharidarEjare.Text = ""
            txtNerkhKharidarEjare.Tag = Nothing
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text) + Convert.ToDecimal(UltraMskPriceNerkhKharidarEjare.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The expert total has no part in the seller or buyer totals, so only it is rebuilt.
    ''' </summary>
    Private Sub CheckKarshenasNerkh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKarshenasNerkh.CheckedChanged
        ' Checking enables choosing an expert rate but sets no amount.
        If CheckKarshenasNerkh.Checked = True Then
            BtnNerkhkarshenas.Enabled = True
            txtNerkhKarshenas.Enabled = True
        Else
            BtnNerkhkarshenas.Enabled = False
            txtNerkhKarshenas.Enabled = False
            UltraMskPriceNerkhKarshenas.Text = 0
            txtNerkhKarshenas.Text = ""
            ' Every KeyUp handler and both rent check box handlers test this Tag before touching
            ' the expert amount, so once it is cleared the amount stays 0 until a new expert rate
            ' is chosen.
            txtNerkhKarshenas.Tag = Nothing
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        End If
    End Sub

    ''' <summary>
    ''' This check box has no chooser to enable, so checking only lets the fixed expert amount be
    ''' typed.
    ''' </summary>
    Private Sub CheckKarshenasSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKarshenasSabet.CheckedChanged
        If CheckKarshenasSabet.Checked = True Then
            UltraMskSabetKarshenas.Enabled = True
        Else
            UltraMskSabetKarshenas.Enabled = False
            ' The fixed amount is reset before the expert total is rebuilt, so the total falls
            ' back to the expert rate amount alone. The seller and buyer totals do not change.
            UltraMskSabetKarshenas.Text = 0
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        End If
    End Sub

    ''' <summary>
    ''' Each key released in the contract price works the seller and buyer rate amounts out again
    ''' from the rate tables chosen for them, then the totals and the expert amount.
    ''' </summary>
    Private Sub UltraMskPriceKol_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceKol.KeyUp
        ' A flag stays False for a side whose rate list is empty, so no message is shown for that
        ' side. It turns True only when SetNerkhForPrice returns False for the typed price.
        Dim NoNerkhForoshande As Boolean = False
        Dim NoNerkhKharidar As Boolean = False
        ' Any exception in the steps below is caught and dropped without a message, so a failed
        ' conversion leaves the boxes updated only as far as the failing step.
        Try
            ' An emptied price box is rewritten as 0, so the rates are looked up for a price of
            ' zero instead of the conversion failing.
            If UltraMskPriceKol.Text = "" Then
                UltraMskPriceKol.Text = 0
            End If
            Dim PriceKol As Decimal = Convert.ToDecimal(UltraMskPriceKol.Text)
            If ArrayOfListViewForoshande.Count > 0 Then
                NoNerkhForoshande = Not SetNerkhForPrice(ArrayOfListViewForoshande, PriceKol, UltraMskPriceNerkhForoshande, txtNerkhForoshande, CheckForoshandeNerkh)
            End If
            If ArrayOfListViewKharidar.Count > 0 Then
                NoNerkhKharidar = Not SetNerkhForPrice(ArrayOfListViewKharidar, PriceKol, UltraMskPriceNerkhKharidar, txtNerkhKharidar, CheckKharidarNerkh)
            End If
            ' Both totals are rebuilt from whatever the rate amount boxes now hold, including any
            ' value SetNerkhForPrice wrote into the boxes passed to it.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text) + Convert.ToDecimal(UltraMskPriceNerkhKharidarEjare.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            ' The message comes only after all amounts are updated. Because this handler runs on
            ' every released key, the message repeats on each key while no rate is found.
            If NoNerkhForoshande And NoNerkhKharidar Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون خريدار و فروشنده تعريف نشده است.")
            ElseIf NoNerkhForoshande Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون فروشنده تعريف نشده است.")
            ElseIf NoNerkhKharidar Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  كميسيون خريدار تعريف نشده است.")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A new rent total works both rent commissions out again from the fractions chosen for them
    ''' (SoratKasr / MakhrajKasr of the rent), then the totals and the expert amount.
    ''' </summary>
    Private Sub UltraMskPriceKolEjare_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceKolEjare.KeyUp
        ' Exceptions are dropped here in the same way as in UltraMskPriceKol_KeyUp, and an emptied
        ' rent box is treated as 0.
        Try
            If UltraMskPriceKolEjare.Text = "" Then
                UltraMskPriceKolEjare.Text = 0
            End If
            Dim PriceEjare As Decimal = Convert.ToDecimal(UltraMskPriceKolEjare.Text)
            ' A side with no rent rate chosen keeps its current rent amount, which its check box
            ' handler sets to 0 when unchecked.
            If txtNerkhForoshandeEjare.Tag IsNot Nothing Then
                Dim SVForoshande As RequireClass.SaveItem.PublicNerkhEjareSaveItem = txtNerkhForoshandeEjare.Tag
                ' The seller rent amount is the rent total times SoratKasr over MakhrajKasr,
                ' rounded to a whole number. The buyer amount below keeps one decimal place, and
                ' midpoints round to the even neighbour. For example, a rent total of 1,000,000
                ' with a fraction of 1/12 gives 83,333.33, so the seller gets 83,333 and the buyer
                ' 83,333.3.
                UltraMskPriceNerkhForoshandeEjare.Text = Math.Round((PriceEjare * SVForoshande.SoratKasr) / SVForoshande.MakhrajKasr)
            End If
            If txtNerkhKharidarEjare.Tag IsNot Nothing Then
                Dim SVKharidar As RequireClass.SaveItem.PublicNerkhEjareSaveItem = txtNerkhKharidarEjare.Tag
                UltraMskPriceNerkhKharidarEjare.Text = Math.Round(PriceEjare * SVKharidar.SoratKasr / SVKharidar.MakhrajKasr, 1)
            End If
            ' Both totals are rebuilt after either rent amount may have changed, and the expert
            ' amount is then taken from the new sum of the two.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text) + Convert.ToDecimal(UltraMskPriceNerkhKharidarEjare.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A fixed seller commission typed by hand goes into the seller total (rate amount plus fixed
    ''' amount plus the rent commission) at once, and the expert amount, a percentage of both totals, follows it.
    ''' </summary>
    Private Sub UltraMskSabetForooshande_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskSabetForooshande.KeyUp
        Try
            ' An emptied box counts as 0 so the sums below do not fail.
            If UltraMskSabetForooshande.Text = "" Then
                UltraMskSabetForooshande.Text = 0
            End If
            ' For example, a rate amount of 150,000, a fixed amount of 50,000 and a rent
            ' commission of 83,333 give a seller total of 283,333. The buyer total is read as it
            ' stands for the expert percentage.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The buyer's counterpart of UltraMskSabetForooshande_KeyUp.
    ''' </summary>
    Private Sub UltraMskSabetKharidar_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskSabetKharidar.KeyUp
        Try
            If UltraMskSabetKharidar.Text = "" Then
                UltraMskSabetKharidar.Text = 0
            End If
            ' Only the buyer total is rebuilt here, and the seller total is read unchanged for the
            ' expert percentage.
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text) + Convert.ToDecimal(UltraMskPriceNerkhKharidarEjare.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The expert total is the expert rate amount plus the fixed expert amount typed here.
    ''' </summary>
    Private Sub UltraMskSabetKarshenas_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskSabetKarshenas.KeyUp
        Try
            ' Neither the expert rate amount nor the seller and buyer totals depend on this box,
            ' so only the expert total is rebuilt.
            If UltraMskSabetKarshenas.Text = "" Then
                UltraMskSabetKarshenas.Text = 0
            End If
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        Catch ex As Exception

        End Try
    End Sub
End Class
