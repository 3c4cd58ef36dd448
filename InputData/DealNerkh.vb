''' <summary>
''' What the contract price boxes of the sale, the exchange and the rent deal share: a side's
''' commission by rate worked out again for a new price, as the other deal forms' price KeyUp does.
''' </summary>
Friend Module DealNerkh

    ''' <summary>
    ''' Puts into PriceNerkh the commission that a side's rate table gives for Price, worked out as
    ''' the rate buttons do: the band holding the price adds (price - PriceAz) x rate / 100, with the
    ''' rate in Name, and each band wholly below the price adds its own commission, PriceNerkh. The
    ''' first band holding the price goes into the side's rate box and its Tag. When none does, the
    ''' side's rate check is unticked, and the form's CheckedChanged clears the box, the Tag, the
    ''' bands and the amount. False when no band holds the price.
    ''' </summary>
    Public Function SetNerkhForPrice(ByVal ArrayOfNerkh As ArrayList, ByVal Price As Decimal, ByVal PriceNerkh As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit, ByVal txtNerkh As WinCreatorComponent.BravotroTextBox, ByVal CheckNerkh As WinCreatorComponent.BravotroCheckBox) As Boolean
        Dim Total As Decimal = 0
        Dim Band As RequireClass.SaveItem.PublicNerkhSaveItem = Nothing
        For Each Nerkh As RequireClass.SaveItem.PublicNerkhSaveItem In ArrayOfNerkh
            If Price >= Nerkh.PriceAz Then
                If Price <= Nerkh.PriceTa Then
                    Total += ((Price - Nerkh.PriceAz) * Convert.ToDecimal(Nerkh.Name)) / 100
                    If Band Is Nothing Then Band = Nerkh
                Else
                    Total += Nerkh.PriceNerkh
                End If
            End If
        Next
        PriceNerkh.Text = Total
        If Band Is Nothing Then
            CheckNerkh.Checked = False
        Else
            txtNerkh.Text = Band.Name
            txtNerkh.Tag = Band
        End If
        Return Band IsNot Nothing
    End Function
End Module
