' Fills and resets the controls of FrmAddEditSabteForooshVam for one PublicSabteVamSaveItem.
' LoadData copies the Foroshande, Kharidar and Karshenas details into text boxes and keeps each
' source object in the matching control's Tag. For each party it sets the Nerkh and Sabet check
' boxes from whether the Id or the amount is zero, and it shows a combined total. It also refills
' ArrayOfListViewForoshande and ArrayOfListViewKharidar through FindItem.FindNerkh with ConnStr.
' ClearTag and ClearData reverse this separately: one drops the Tag objects, the other resets
' text, amounts and check boxes.
Imports RequireClass
Imports DialogDescription
Imports BasicData

Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form

#Region "LoadData"

    ''' <summary>
    ''' Result is True only when every assignment finishes. An exception, for example from a missing
    ''' nested object, stops filling part way, so controls set before it keep the new values.
    ''' </summary>
    Public Function LoadData(ByVal LdI As SaveItem.PublicSabteVamSaveItem) As ResultBack.PublicResultBack
        Dim ResultBack As New ResultBack.PublicResultBack
        Try
            txtIdForosh.Text = LdI.Foroshande.Id
            txtForoshande.Text = LdI.Foroshande.Persons.FN_LN
            UltraMskPriceVam.Text = LdI.Foroshande.PriceVam
            TxtAddressForoshande.Text = LdI.Foroshande.Persons.Address
            txtForoshandeFax.Text = LdI.Foroshande.Persons.FaxNumber
            txtForoshandeMobil.Text = LdI.Foroshande.Persons.Mobil
            ' Phone display rule: an empty TelNumber1 shows TelNumber2 alone, which may also be
            ' empty. An empty TelNumber2 shows TelNumber1 alone. Otherwise both are joined, so
            ' "111" and "222" give "111 , 222".
            If LdI.Foroshande.Persons.TelNumber1 = "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber2
            ElseIf LdI.Foroshande.Persons.TelNumber2 = "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1
            ElseIf LdI.Foroshande.Persons.TelNumber1 <> "" And LdI.Foroshande.Persons.TelNumber2 <> "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1 & " , " & LdI.Foroshande.Persons.TelNumber2
            End If

            ' The Tag holds the whole Foroshande object, not only the Id shown in the text.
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

            ' DateSabt is shown after conversion by GetshamsiHistory, not as its raw value.
            txtDate.Text = New ClassDateTime().GetshamsiHistory(LdI.DateSabt)
            TxtShomare.Text = Trim(LdI.ShomareSabt)
            UltraMskPriceKol.Text = Trim(LdI.PriceSabt)

            ' An Id of 0 means no Nerkh is chosen. The check box is cleared and the text and Tag
            ' are emptied, so nothing from an earlier load remains.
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
            ' The check box only reflects whether the fixed amount is nonzero. The amount itself
            ' is still written on the next line, even when it is 0.
            If LdI.PriceNerkhSabetForoshande = 0 Then
                CheckForoshandeSabet.Checked = False
            Else
                CheckForoshandeSabet.Checked = True
            End If
            UltraMskSabetForooshande.Text = LdI.PriceNerkhSabetForoshande
            ' The displayed total is the rate price plus the fixed price for this party.
            UltraMskPriceKolForoshande.Text = LdI.PriceNerkhForoshande + LdI.PriceNerkhSabetForoshande
            ' The list is emptied and then replaced by a new lookup on NerkhGroup.Id. This lookup
            ' runs even when the Nerkh Id is 0.
            ArrayOfListViewForoshande.Clear()
            ArrayOfListViewForoshande = New FindItem().FindNerkh(Me.ConnStr, LdI.NerkhForoshande.NerkhGroup.Id)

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
            ArrayOfListViewKharidar = New FindItem().FindNerkh(Me.ConnStr, LdI.NerkhKharidar.NerkhGroup.Id)

            ' Karshenas follows the same Id-0 and zero-amount rules, but no list is refreshed for
            ' it.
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

            ResultBack.Result = True
        Catch ex As Exception
            ResultBack.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' The value is assigned in Finally, so the caller gets the ResultBack on both the
            ' success path and the error path.
            LoadData = ResultBack
        End Try
    End Function

#End Region

#Region "SettingPanel"
    ''' <summary>
    ''' Drops every party and Nerkh object held in a Tag. ClearData does not touch Tags, so both
    ''' calls are needed for a full reset.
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
    ''' UltraMskPriceVam is first set to "" and later to 0, so it ends at 0. Amount boxes end at 0
    ''' and check boxes end unchecked. txtDate is not reset here.
    ''' </summary>
    Private Sub ClearData()
        UltraMskPriceVam.Text = ""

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
        TxtDesAll.Clear()
        TxtShomare.Clear()
        CheckForoshandeNerkh.Checked = False
        CheckForoshandeSabet.Checked = False
        ' Both lists are cleared in place; LoadData later replaces them with new lookups.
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

#End Region

End Class
