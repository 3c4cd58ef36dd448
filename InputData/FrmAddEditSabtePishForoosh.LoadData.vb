' Fills this form's controls from a saved pre-sale record and resets them again. LoadData copies
' the seller, buyer and expert details and the three rate sections into text boxes, check boxes
' and masked price fields, keeping the source objects in control Tag properties. It also reloads
' the seller and buyer rate lists through FindNerkh and ConnStr. On any exception it shows an
' error dialog and returns a failed result, leaving the controls partly filled. ClearData resets
' the visible fields and both lists but not the Tags, which ClearTag empties, so a full reset
' needs both.
Imports RequireClass.CheckInputData
Imports DialogDescription

Partial Public Class FrmAddEditSabtePishForoosh
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads nested members such as LdI.Foroshande.Persons and each Nerkh's NerkhGroup, so a
    ''' Nothing at any level throws and is handled by the Catch block.
    ''' </summary>
    Public Function LoadData(ByVal LdI As RequireClass.SaveItem.PublicSabtePishForooshSaveItem) As RequireClass.ResultBack.PublicResultBack
        Dim msg As New RequireClass.ResultBack.PublicResultBack
        Try
            txtIdForosh.Text = LdI.Foroshande.Id
            txtForoshande.Text = LdI.Foroshande.Persons.FN_LN
            txtAddressMelk.Text = LdI.Foroshande.AddressMelk
            TxtAddressForoshande.Text = LdI.Foroshande.Persons.Address
            txtForoshandeFax.Text = LdI.Foroshande.Persons.FaxNumber
            txtForoshandeMobil.Text = LdI.Foroshande.Persons.Mobil
            ' Joins the two phone numbers. If TelNumber1 is "" the second is shown, which may also
            ' be "". If only TelNumber2 is "" the first is shown. "111" and "222" give "111 ,
            ' 222". In VB a Nothing string compares equal to "".
            If LdI.Foroshande.Persons.TelNumber1 = "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber2
            ElseIf LdI.Foroshande.Persons.TelNumber2 = "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1
            ElseIf LdI.Foroshande.Persons.TelNumber1 <> "" And LdI.Foroshande.Persons.TelNumber2 <> "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1 & " , " & LdI.Foroshande.Persons.TelNumber2
            End If
            ' The whole seller object is kept in the Tag, not just its Id shown in the text.
            ' ClearTag releases it.
            txtIdForosh.Tag = LdI.Foroshande

            txtKharidar.Text = LdI.Kharidar.FN_LN
            TxtAddressKharidar.Text = LdI.Kharidar.Address
            txtKharidarFax.Text = LdI.Kharidar.FaxNumber
            txtKharidarMobil.Text = LdI.Kharidar.Mobil
            If LdI.Kharidar.TelNumber1 = "" Then
                TxtKharidarPhone.Text = LdI.Kharidar.TelNumber2
            ElseIf LdI.Kharidar.TelNumber2 = "" Then
                TxtKharidarPhone.Text = LdI.Kharidar.TelNumber1
            ElseIf LdI.Kharidar.TelNumber1 <> "" And LdI.Kharidar.TelNumber2 <> "" Then
                TxtKharidarPhone.Text = LdI.Kharidar.TelNumber1 & " , " & LdI.Kharidar.TelNumber2
            End If
            txtKharidar.Tag = LdI.Kharidar

            txtKarshenas.Text = LdI.Karshenas.FN_LN
            txtKarshenas.Tag = LdI.Karshenas

            txtDate.Text = (New RequireClass.ClassDateTime).GetshamsiHistory(LdI.DateSabt)
            TxtShomare.Text = Trim(LdI.ShomareSabt)
            UltraMskPriceKol.Text = Trim(LdI.PriceSabt)
            UltraMskPriceVam.Text = Trim(LdI.PriceVamSabt)

            ' An Id of 0 means no seller rate is chosen, so the check box is cleared and the text
            ' and Tag are emptied. Otherwise the rate's name is shown and the object is kept in
            ' the Tag.
            If LdI.NerkhForoshande.Id = 0 Then
                CheckForoshandeNerkh.Checked = False
                txtNerkhForoshande.Text = ""
                txtNerkhForoshande.Tag = Nothing
            Else
                CheckForoshandeNerkh.Checked = True
                txtNerkhForoshande.Text = LdI.NerkhForoshande.Name
                txtNerkhForoshande.Tag = LdI.NerkhForoshande
            End If
            ' The rate price is shown even when no rate is chosen.
            UltraMskPriceNerkhForoshande.Text = LdI.PriceNerkhForoshande
            ' The fixed-amount check box is ticked only when the fixed amount is non-zero.
            If LdI.PriceNerkhSabetForoshande = 0 Then
                CheckForoshandeSabet.Checked = False
            Else
                CheckForoshandeSabet.Checked = True
            End If
            UltraMskSabetForooshande.Text = LdI.PriceNerkhSabetForoshande
            ' The total is the rate price plus the fixed amount. For numeric values, 1500 and 500
            ' show 2000.
            UltraMskPriceKolForoshande.Text = LdI.PriceNerkhForoshande + LdI.PriceNerkhSabetForoshande
            ' The old list is emptied before the variable is replaced by the FindNerkh result.
            ArrayOfListViewForoshande.Clear()

            ' Loads the rates in the seller rate's group. This runs even when the rate Id is 0,
            ' using that object's NerkhGroup.
            ArrayOfListViewForoshande = (New RequireClass.FindItem).FindNerkh(ConnStr, LdI.NerkhForoshande.NerkhGroup.Id)

            ' Follows the same rules as the seller section.
            If LdI.NerkhKharidar.Id = 0 Then
                CheckKharidarNerkh.Checked = False
                txtNerkhKharidar.Text = ""
                txtNerkhKharidar.Tag = Nothing
            Else
                CheckKharidarNerkh.Checked = True
                txtNerkhKharidar.Text = LdI.NerkhKharidar.Name
                txtNerkhKharidar.Tag = LdI.NerkhKharidar
            End If
            UltraMskPriceNerkhKharidar.Text = LdI.PriceNerkhKharidar
            If LdI.PriceNerkhSabetKharidar = 0 Then
                CheckKharidarSabet.Checked = False
            Else
                CheckKharidarSabet.Checked = True
            End If
            UltraMskSabetKharidar.Text = LdI.PriceNerkhSabetKharidar
            UltraMskPriceKolKharidar.Text = LdI.PriceNerkhKharidar + LdI.PriceNerkhSabetKharidar
            ArrayOfListViewKharidar.Clear()

            ArrayOfListViewKharidar = (New RequireClass.FindItem).FindNerkh(ConnStr, LdI.NerkhKharidar.NerkhGroup.Id)

            ' The expert section fills only its fields. Unlike the seller and buyer sections, no
            ' rate list is reloaded here.
            If LdI.NerkhKarshenas.Id = 0 Then
                CheckKarshenasNerkh.Checked = False
                txtNerkhKarshenas.Text = ""
                txtNerkhKarshenas.Tag = Nothing
            Else
                CheckKarshenasNerkh.Checked = True
                txtNerkhKarshenas.Text = LdI.NerkhKarshenas.Name
                txtNerkhKarshenas.Tag = LdI.NerkhKarshenas
            End If
            UltraMskPriceNerkhKarshenas.Text = LdI.PriceNerkhKarshenas
            If LdI.PriceNerkhSabetKarshenas = 0 Then
                CheckKarshenasSabet.Checked = False
            Else
                CheckKarshenasSabet.Checked = True
            End If
            UltraMskSabetKarshenas.Text = LdI.PriceNerkhSabetKarshenas
            UltraMskPriceKolKarshenas.Text = LdI.PriceNerkhKarshenas + LdI.PriceNerkhSabetKarshenas

            txtDesc.Text = Trim(LdI.Description)
            ' Result becomes True only if every assignment above finished without an exception.
            msg.Result = True
        Catch ex As Exception
            msg.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' Setting the return value in Finally means the same msg object is returned on both
            ' success and failure.
            LoadData = msg
        End Try
    End Function

    ''' <summary>
    ''' Drops the selected seller, buyer, expert and rate objects held in the Tags. ClearData does
    ''' not touch them.
    ''' </summary>
    Private Sub ClearTag()
        txtIdForosh.Tag = Nothing
        txtKharidar.Tag = Nothing
        txtNerkhForoshande.Tag = Nothing
        txtNerkhKharidar.Tag = Nothing
        txtKarshenas.Tag = Nothing
        txtNerkhKarshenas.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Masked price fields get the Integer 0, which becomes "0" when assigned to Text. Each check
    ''' box is cleared, and both rate lists are emptied in place rather than replaced.
    ''' </summary>
    Private Sub ClearData()
        txtAddressMelk.Clear()
        txtIdForosh.Clear()
        TxtAddressForoshande.Clear()
        TxtForoshandePhone.Clear()
        txtForoshandeMobil.Clear()
        txtForoshande.Clear()
        txtForoshandeFax.Clear()

        txtKharidar.Clear()
        txtKharidarFax.Clear()
        txtKharidarMobil.Clear()
        TxtKharidarPhone.Clear()
        TxtAddressKharidar.Clear()

        txtDesc.Clear()

        txtNerkhForoshande.Clear()
        UltraMskPriceNerkhForoshande.Text = 0
        UltraMskPriceKolForoshande.Text = 0

        txtNerkhKharidar.Clear()
        UltraMskPriceNerkhKharidar.Text = 0
        UltraMskPriceKolKharidar.Text = 0

        UltraMskPriceKol.Text = 0
        UltraMskPriceVam.Text = 0

        UltraMskSabetForooshande.Text = 0
        UltraMskSabetKharidar.Text = 0

        CheckForoshandeNerkh.Checked = False
        CheckForoshandeSabet.Checked = False
        ArrayOfListViewForoshande.Clear()
        ArrayOfListViewKharidar.Clear()

        txtKarshenas.Clear()
        UltraMskPriceNerkhKarshenas.Text = 0
        UltraMskPriceKolKarshenas.Text = 0
        UltraMskSabetKarshenas.Text = 0
        txtNerkhKarshenas.Clear()

        CheckKharidarNerkh.Checked = False
        CheckKharidarSabet.Checked = False
        CheckKarshenasNerkh.Checked = False
        CheckKarshenasSabet.Checked = False

    End Sub

End Class
