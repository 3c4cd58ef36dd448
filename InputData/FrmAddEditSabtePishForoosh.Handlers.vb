' Event handlers that no other piece of FrmAddEditSabtePishForoosh holds:
' the fixed-commission boxes, and the form's FormMode and NumberingGroup.
Partial Public Class FrmAddEditSabtePishForoosh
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
    ''' A fixed seller commission typed by hand goes into the seller total (rate amount plus fixed
    ''' amount) at once, and the expert amount, a percentage of both totals, follows it.
    ''' </summary>
    Private Sub UltraMskSabetForooshande_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskSabetForooshande.KeyUp
        Try
            ' An emptied box counts as 0 so the sums below do not fail.
            If UltraMskSabetForooshande.Text = "" Then
                UltraMskSabetForooshande.Text = 0
            End If
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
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
        Try
            If UltraMskSabetKarshenas.Text = "" Then
                UltraMskSabetKarshenas.Text = 0
            End If
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        Catch ex As Exception

        End Try
    End Sub
End Class
