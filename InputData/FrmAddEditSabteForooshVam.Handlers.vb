' Event handlers that no other piece of FrmAddEditSabteForooshVam holds:
' the fixed-commission boxes.
Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form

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
