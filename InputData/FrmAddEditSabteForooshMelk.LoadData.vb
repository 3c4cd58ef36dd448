' Fills the sale-record form from a PublicSabteMelkSaveItem and resets it again. LoadData copies
' the Foroshande, Kharidar and Karshenas details, the date, the record fields and the three Nerkh
' sections into controls. It keeps the related objects in the controls' Tag properties and reloads
' the Foroshande and Kharidar Nerkh lists through FindItem.FindNerkh using ConnStr. ClearData
' empties the visible contents and ClearTag drops the stored objects, so a full reset needs both
' calls.
Imports WinCreatorComponent
Imports RequireClass
Imports System.Data.SqlClient
Imports DialogDescription
Imports WinSearchCreator
Partial Public Class FrmAddEditSabteForooshMelk
    Inherits WinCreatorComponent.FrmWithOperation

    ''' <summary>
    ''' Result.Result becomes True only after every assignment finishes. Any exception, such as a
    ''' missing nested object, stops filling partway and leaves earlier controls already updated. It
    ''' then shows the message and returns False.
    ''' </summary>
    Public Function LoadData(ByVal LdI As RequireClass.SaveItem.PublicSabteMelkSaveItem) As RequireClass.ResultBack.PublicResultBack
        Dim Result As New RequireClass.ResultBack.PublicResultBack
        Try

            txtIdForosh.Text = LdI.Foroshande.Id
            txtForoshande.Text = LdI.Foroshande.Persons.FN_LN
            txtAddressMelk.Text = LdI.Foroshande.AddressMelk
            TxtAddressForoshande.Text = LdI.Foroshande.Persons.Address
            txtForoshandeFax.Text = LdI.Foroshande.Persons.FaxNumber
            txtForoshandeMobil.Text = LdI.Foroshande.Persons.Mobil

            ' If TelNumber1 is empty, TelNumber2 is shown, even if it is empty too. If only
            ' TelNumber2 is empty, TelNumber1 is shown. With both filled, "A" and "B" display as
            ' "A , B". The third test is always true when it is reached.
            If LdI.Foroshande.Persons.TelNumber1 = "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber2
            ElseIf LdI.Foroshande.Persons.TelNumber2 = "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1
            ElseIf LdI.Foroshande.Persons.TelNumber1 <> "" And LdI.Foroshande.Persons.TelNumber2 <> "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1 & " , " & LdI.Foroshande.Persons.TelNumber2
            End If
            ' The whole Foroshande object is kept on the control next to its displayed Id.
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

            ' DateSabt is converted by GetshamsiHistory before display rather than shown raw.
            txtDate.Text = New ClassDateTime().GetshamsiHistory(LdI.DateSabt)

            ' Leading and trailing spaces are trimmed from each stored text value before it is
            ' shown.
            TxtShomare.Text = Trim(LdI.ShomareSabt)
            TxtIdRahgiri.Text = Trim(LdI.IdRahgiri)
            UltraMskPriceKol.Text = Trim(LdI.PriceSabt)
            UltraMskPriceVam.Text = Trim(LdI.PriceVamSabt)

            ' An Id of 0 means no Nerkh is chosen, so the checkbox, text and Tag are cleared.
            ' Otherwise the name is shown and the object is kept in Tag. The Nerkh price is shown
            ' in either case.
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


            ' The Sabet checkbox is derived from the value itself: on exactly when the fixed price
            ' is nonzero.
            If LdI.PriceNerkhSabetForoshande = 0 Then
                CheckForoshandeSabet.Checked = False
            Else
                CheckForoshandeSabet.Checked = True
            End If
            UltraMskSabetForooshande.Text = LdI.PriceNerkhSabetForoshande
            ' The total is the Nerkh price plus the Sabet price, for example 1500 + 500 shows
            ' 2000.
            UltraMskPriceKolForoshande.Text = (LdI.PriceNerkhForoshande + LdI.PriceNerkhSabetForoshande)


            ' This line runs even when the Nerkh Id is 0, so NerkhGroup must still be present. The
            ' list is replaced with the rates of that group.
            ArrayOfListViewForoshande.Clear()
            ArrayOfListViewForoshande = New FindItem().FindNerkh(ConnStr, LdI.NerkhForoshande.NerkhGroup.Id)


            ' The Kharidar Nerkh follows the same Id-0 rule as the Foroshande one.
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
            UltraMskPriceKolKharidar.Text = (LdI.PriceNerkhKharidar + LdI.PriceNerkhSabetKharidar)


            ArrayOfListViewKharidar.Clear()
            ArrayOfListViewKharidar = New FindItem().FindNerkh(ConnStr, LdI.NerkhKharidar.NerkhGroup.Id)


            ' The Karshenas section follows the same rules, but no Nerkh list is reloaded for it.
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


            ' This is reached only if no step above threw.
            Result.Result = True

        Catch ex As Exception
            Result.Result = False
            ' The exception text is shown together with a fixed title string.
            ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Clears the six object references kept in Tag properties. ClearData leaves these untouched.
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
    ''' Empties the text boxes, sets every price mask to 0, unchecks all six checkboxes and empties
    ''' both Nerkh lists. TxtDesAll is cleared here, though LoadData never fills it.
    ''' </summary>
    Private Sub ClearData()
        txtAddressMelk.Clear()
        txtIdForosh.Clear()
        TxtIdRahgiri.Clear()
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
        TxtShomare.Clear()
        TxtDesAll.Clear()
        CheckForoshandeNerkh.Checked = False
        CheckForoshandeSabet.Checked = False
        ' Both lists are emptied in place; LoadData later replaces them with new instances.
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
