' Fills the form's controls from a PublicSabteSarGhofliSaveItem and returns a PublicResultBack
' whose Result tells the caller whether every field was filled. The same pattern repeats for the
' Foroshande, Kharidar and Karshenas parties. Each party's text fields are filled, its picked
' object is kept in a control's Tag, and its Nerkh checkbox is ticked only for a non-zero Nerkh
' Id. Its Sabet checkbox is ticked only for a non-zero fixed price, and the Kol total is the rate
' price plus the fixed price. ClearData and ClearTag reset the same controls, split into visible
' values and Tag objects.
Partial Public Class FrmAddEditSabteForooshSarGhofli
    Inherits System.Windows.Forms.Form

    Public Function LoadData(ByVal LdI As RequireClass.SaveItem.PublicSabteSarGhofliSaveItem) As RequireClass.ResultBack.PublicResultBack
        Dim Result As New RequireClass.ResultBack.PublicResultBack
        Try
            txtIdForosh.Text = LdI.Foroshande.Id
            txtForoshande.Text = LdI.Foroshande.Persons.FN_LN
            txtAddressMelk.Text = LdI.Foroshande.Address

            TxtAddressForoshande.Text = LdI.Foroshande.Persons.Address

            txtForoshandeFax.Text = LdI.Foroshande.Persons.FaxNumber
            txtForoshandeMobil.Text = LdI.Foroshande.Persons.Mobil
            ' Joins the two phone numbers so that an empty one adds no separator. For example, ""
            ' and "B" give "B", "A" and "" give "A", and "A" and "B" give "A , B". VB's = treats
            ' Nothing as equal to "", so a missing number takes the same path as an empty one.
            If LdI.Foroshande.Persons.TelNumber1 = "" Then
                Me.TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber2
            ElseIf LdI.Foroshande.Persons.TelNumber2 = "" Then
                Me.TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1
            ElseIf LdI.Foroshande.Persons.TelNumber1 <> "" And LdI.Foroshande.Persons.TelNumber2 <> "" Then
                Me.TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1 & " , " & LdI.Foroshande.Persons.TelNumber2
            End If
            ' The whole Foroshande object is kept in the Tag rather than just its Id, so later
            ' code can read it back without another lookup.
            txtIdForosh.Tag = LdI.Foroshande
            txtKharidar.Text = LdI.Kharidar.FN_LN
            TxtAddressKharidar.Text = LdI.Kharidar.Address
            txtKharidarFax.Text = LdI.Kharidar.FaxNumber
            txtKharidarMobil.Text = LdI.Kharidar.Mobil
            If LdI.Kharidar.TelNumber1 = "" Then
                Me.TxtKharidarPhone.Text = LdI.Kharidar.TelNumber2
            ElseIf LdI.Kharidar.TelNumber2 = "" Then
                Me.TxtKharidarPhone.Text = LdI.Kharidar.TelNumber1
            ElseIf LdI.Kharidar.TelNumber1 <> "" And LdI.Kharidar.TelNumber2 <> "" Then
                Me.TxtKharidarPhone.Text = LdI.Kharidar.TelNumber1 & " , " & LdI.Kharidar.TelNumber2
            End If
            txtKharidar.Tag = LdI.Kharidar
            txtKarshenas.Text = LdI.Karshenas.FN_LN
            txtKarshenas.Tag = LdI.Karshenas
            ' DateSabt is turned into its shamsi text form by ClassDateTime before it is shown.
            txtDate.Text = (New RequireClass.ClassDateTime).GetshamsiHistory(LdI.DateSabt)
            Me.TxtShomare.Text = Trim(LdI.ShomareSabt)
            UltraMskPriceKol.Text = Trim(LdI.PriceSabt)
            ' An Id of 0 means no Foroshande rate was picked, so the checkbox, text and Tag are
            ' all cleared to match that case.
            If LdI.NerkhForoshande.Id = 0 Then
                CheckForoshandeNerkh.Checked = False
                txtNerkhForoshande.Text = ""
                txtNerkhForoshande.Tag = Nothing
            Else
                CheckForoshandeNerkh.Checked = True
                txtNerkhForoshande.Text = LdI.NerkhForoshande.Name
                txtNerkhForoshande.Tag = LdI.NerkhForoshande
            End If
            UltraMskPriceNerkhForoshande.Text = LdI.PriceNerkhForoshande

            ' The Sabet checkbox state comes only from whether the fixed price is zero; there is
            ' no separate flag.
            If LdI.PriceNerkhSabetForoshande = 0 Then
                CheckForoshandeSabet.Checked = False
            Else
                CheckForoshandeSabet.Checked = True
            End If
            UltraMskSabetForooshande.Text = LdI.PriceNerkhSabetForoshande
            ' Both prices go through CDec so that + adds them as numbers rather than joining them
            ' as strings. For example, 150000 and 20000 give 170000, which is then written as text
            ' into the masked box.
            UltraMskPriceKolForoshande.Text = CDec(LdI.PriceNerkhForoshande) + CDec(LdI.PriceNerkhSabetForoshande)
            Me.ArrayOfListViewForoshande.Clear()
            ' Fills the Foroshande list with the rates from the same NerkhGroup as the loaded
            ' rate. The group Id is read even when the rate Id is 0.
            ArrayOfListViewForoshande = (New RequireClass.FindItem).FindNerkh(ConnStr, LdI.NerkhForoshande.NerkhGroup.Id)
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
            UltraMskPriceKolKharidar.Text = CDec(LdI.PriceNerkhKharidar) + CDec(LdI.PriceNerkhSabetKharidar)
            Me.ArrayOfListViewKharidar.Clear()
            ' Loads the Kharidar list from its own rate's group, in the same way as the Foroshande
            ' list. No list is loaded for Karshenas.
            Me.ArrayOfListViewKharidar = (New RequireClass.FindItem).FindNerkh(ConnStr, LdI.NerkhKharidar.NerkhGroup.Id)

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
            UltraMskPriceKolKarshenas.Text = CDec(LdI.PriceNerkhKarshenas) + CDec(LdI.PriceNerkhSabetKarshenas)
            txtDesc.Text = Trim(LdI.Description)
            ' Result is set to True only here, after every assignment above has succeeded.
            Result.Result = True
        Catch ex As Exception
            ' Any exception, such as a missing sub-object, stops the filling part-way. Controls
            ' set before the failure keep their new values.
            Result.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' The function value is set in Finally, so the caller always gets Result, on success
            ' and on failure alike.
            LoadData = Result
        End Try
    End Function
    ''' <summary>
    ''' Drops every object held in a Tag without touching the visible text. Code that relies on the
    ''' Tags for the picked parties and rates would see nothing selected after this call.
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
    ''' Resets the visible state: it clears the text boxes, sets the masked prices to 0, unticks all
    ''' Nerkh and Sabet checkboxes and empties both rate lists. It leaves the Tags alone, so a full
    ''' reset needs ClearTag as well.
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
        ' Masked price boxes are set to 0 rather than cleared, which matches the numeric text that
        ' LoadData writes into them.
        UltraMskPriceNerkhForoshande.Text = 0
        UltraMskPriceKolForoshande.Text = 0

        txtNerkhKharidar.Clear()
        UltraMskPriceNerkhKharidar.Text = 0
        UltraMskPriceKolKharidar.Text = 0

        UltraMskPriceKol.Text = 0
        UltraMskSabetForooshande.Text = 0
        UltraMskSabetKharidar.Text = 0

        TxtShomare.Clear()
        ' TxtDesAll is cleared here even though LoadData never fills it. txtDate is not reset by
        ' this method.
        TxtDesAll.Clear()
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
