' Event handlers that no other piece of FrmAddEditSabteForooshMelk holds:
' the wizard's Back button, the commission check boxes and amount boxes, and the form's enums.
Partial Public Class FrmAddEditSabteForooshMelk
    Inherits WinCreatorComponent.FrmWithOperation

    ''' <summary>
    ''' Whether the form adds a new deal or edits the one in GetSetProperties; the list form sets
    ''' GetSetFormMode before showing it.
    ''' </summary>
    Enum FormMode
        NewMode = 1
        EditMode = 2
    End Enum

    ''' <summary>
    ''' The wizard's steps in the order BtnNext and BtnBack walk them.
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
    ''' Moves the wizard one step back, showing the group box that BtnNext_Click left. Next is
    ''' enabled again on every backward step; Accept only belongs to the last step.
    ''' </summary>
    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        ' Navigation holds the current step. Each case below shows the previous step's group box,
        ' hides the current one, lowers Navigation by one and focuses that step's first control,
        ' so the next click steps back again from there.
        Select Case Navigation
            ' The first step has no earlier step, so Back changes nothing here.
            Case NumberingGroup.One

            Case NumberingGroup.Two
                UGroupBox1.Visible = True
                UltraGroupBox2.Visible = False
                BtnNext.Enabled = True
                ' Back is turned off because step One is now showing and has nothing before it.
                ' Every other backward move leaves Back on.
                BtnBack.Enabled = False
                Navigation = NumberingGroup.One
                ' Focus goes to a control on the group box just shown. The same holds for each
                ' Focus call in this Select.
                BtnIdForosh.Focus()
            Case NumberingGroup.Three
                UltraGroupBox2.Visible = True
                UltraGroupBox3.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two
                BtnKharidar.Focus()
            Case NumberingGroup.Four
                UltraGroupBox3.Visible = True
                UltraGroupBox4.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Three
                txtDate.Focus()
            Case NumberingGroup.Five
                UltraGroupBox4.Visible = True
                UltraGroupBoxKarshenas.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Four
                CheckForoshandeNerkh.Focus()
            ' Leaving the last step is the only case that touches BtnAccept. It turns Accept off
            ' again, since the earlier steps reach the last step only through Next.
            Case NumberingGroup.six
                UltraGroupBoxKarshenas.Visible = True
                UltraGroupBox7.Visible = False
                BtnAccept.Enabled = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Five
                BtnKarshenas.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checking the box only unlocks the rate picker and its text box. Unchecking it clears the
    ''' seller's rate amount, text, Tag and loaded rate list, then rebuilds the seller total and,
    ''' when needed, the expert amount.
    ''' </summary>
    Private Sub CheckForoshandeNerkh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForoshandeNerkh.CheckedChanged
        If CheckForoshandeNerkh.Checked = True Then
            BtnNerkhForoshande.Enabled = True
            txtNerkhForoshande.Enabled = True
        Else
            BtnNerkhForoshande.Enabled = False
            txtNerkhForoshande.Enabled = False
            ' The integer 0 becomes the text "0", so the Convert.ToDecimal in the total below
            ' reads zero.
            UltraMskPriceNerkhForoshande.Text = 0
            txtNerkhForoshande.Text = ""
            txtNerkhForoshande.Tag = Nothing
            ' With the list empty, UltraMskPriceKol_KeyUp skips the seller at its Count > 0 test,
            ' so a new contract price no longer fills in a seller rate.
            ArrayOfListViewForoshande.Clear()
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            ' The expert amount is rebuilt only while an expert rate is chosen, that is, while
            ' txtNerkhKarshenas.Tag holds something.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                ' txtNerkhKarshenas.Text is read as a percentage of the seller and buyer totals
                ' combined. For example, rate 2 with a seller total of 500 and a buyer total of
                ' 1,000 gives 2 × 1,500 / 100 = 30. These check handlers have no Try, so
                ' non-numeric text in any box read here throws out of the handler.
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                ' The expert total is the newly computed rate amount plus the fixed expert amount.
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecking zeroes the fixed seller amount. The seller total then becomes the rate amount
    ''' alone, and the expert amount follows it. Checking only enables the box.
    ''' </summary>
    Private Sub CheckForoshandeSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForoshandeSabet.CheckedChanged
        If CheckForoshandeSabet.Checked = True Then
            UltraMskSabetForooshande.Enabled = True
        Else
            UltraMskSabetForooshande.Enabled = False
            UltraMskSabetForooshande.Text = 0
            ' For example, a rate amount of 400 with the fixed amount now 0 gives a seller total
            ' of 400.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the buyer's counterpart of CheckForoshandeNerkh_CheckedChanged. It clears the
    ''' buyer's rate, Tag and rate list, then rebuilds the buyer total and the expert amount.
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
            ' Once this list is empty, UltraMskPriceKol_KeyUp stops setting a buyer rate from the
            ' contract price.
            ArrayOfListViewKharidar.Clear()
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the buyer's counterpart of CheckForoshandeSabet_CheckedChanged.
    ''' </summary>
    Private Sub CheckKharidarSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKharidarSabet.CheckedChanged
        If CheckKharidarSabet.Checked = True Then
            UltraMskSabetKharidar.Enabled = True
        Else
            UltraMskSabetKharidar.Enabled = False
            UltraMskSabetKharidar.Text = 0
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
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
        ' Unchecking clears the expert rate amount and percentage.
        If CheckKarshenasNerkh.Checked = True Then
            BtnNerkhkarshenas.Enabled = True
            txtNerkhKarshenas.Enabled = True
        Else
            BtnNerkhkarshenas.Enabled = False
            txtNerkhKarshenas.Enabled = False
            UltraMskPriceNerkhKarshenas.Text = 0
            txtNerkhKarshenas.Text = ""
            ' A Nothing Tag makes every other handler skip its expert-amount step until a rate is
            ' chosen again.
            txtNerkhKarshenas.Tag = Nothing
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        End If
    End Sub

    ''' <summary>
    ''' Unchecking zeroes the fixed expert amount, so the expert total equals the expert rate
    ''' amount.
    ''' </summary>
    Private Sub CheckKarshenasSabet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckKarshenasSabet.CheckedChanged
        If CheckKarshenasSabet.Checked = True Then
            UltraMskSabetKarshenas.Enabled = True
        Else
            UltraMskSabetKarshenas.Enabled = False
            UltraMskSabetKarshenas.Text = 0
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        End If
    End Sub

    ''' <summary>
    ''' Each key released in the contract price works the seller and buyer rate amounts out again
    ''' from the rate tables chosen for them, then the totals and the expert amount.
    ''' </summary>
    Private Sub UltraMskPriceKol_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceKol.KeyUp
        ' These flags record which party found no rate for the price, so that a single message at
        ' the end can cover both parties.
        Dim NoNerkhForoshande As Boolean = False
        Dim NoNerkhKharidar As Boolean = False
        Try
            ' An emptied price box is written back as 0, so the conversion below reads zero
            ' instead of throwing.
            If UltraMskPriceKol.Text = "" Then
                UltraMskPriceKol.Text = 0
            End If
            Dim PriceKol As Decimal = Convert.ToDecimal(UltraMskPriceKol.Text)
            ' A party is handled only when its rate list has rows. A False result from
            ' SetNerkhForPrice sets that party's flag. The flag stays False when the list is
            ' empty, so an unloaded list shows no message.
            If ArrayOfListViewForoshande.Count > 0 Then
                NoNerkhForoshande = Not SetNerkhForPrice(ArrayOfListViewForoshande, PriceKol, UltraMskPriceNerkhForoshande, txtNerkhForoshande, CheckForoshandeNerkh)
            End If
            If ArrayOfListViewKharidar.Count > 0 Then
                NoNerkhKharidar = Not SetNerkhForPrice(ArrayOfListViewKharidar, PriceKol, UltraMskPriceNerkhKharidar, txtNerkhKharidar, CheckKharidarNerkh)
            End If
            ' The totals are rebuilt after both rate amounts may have changed, so each total uses
            ' the new rate amount plus the unchanged fixed amount.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            ' The expert amount is computed last because it depends on both totals just rebuilt.
            ' For example, rate 2 with totals of 1,500 and 1,000 gives 50.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            ' The combined test comes first. If both flags are set, only the joint message
            ' appears, not two single ones.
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
    ''' A fixed seller commission typed by hand goes into the seller total (rate amount plus fixed
    ''' amount) at once, and the expert amount, a percentage of both totals, follows it.
    ''' </summary>
    Private Sub UltraMskSabetForooshande_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskSabetForooshande.KeyUp
        Try
            ' An emptied box counts as 0 so the sums below do not fail.
            If UltraMskSabetForooshande.Text = "" Then
                ' The integer 0 is stored as the text "0".
                UltraMskSabetForooshande.Text = 0
            End If
            ' For example, a rate amount of 300 plus a typed fixed amount of 200 gives a seller
            ' total of 500.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                ' This uses the buyer total as it currently stands. Only the seller side changed
                ' here.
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
        ' An empty box counts as 0, and any conversion error is ignored by the empty Catch.
        Try
            If UltraMskSabetKharidar.Text = "" Then
                UltraMskSabetKharidar.Text = 0
            End If
            ' The buyer total is the buyer rate amount plus the fixed amount just typed.
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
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
        ' Only the expert total changes here. The expert rate amount and the party totals are left
        ' as they are.
        Try
            If UltraMskSabetKarshenas.Text = "" Then
                UltraMskSabetKarshenas.Text = 0
            End If
            ' For example, a rate amount of 50 plus a typed 20 gives an expert total of 70.
            ' Non-numeric text is dropped by the empty Catch, and the total keeps its old value.
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        Catch ex As Exception

        End Try
    End Sub
End Class
