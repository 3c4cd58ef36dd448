' Loads one saved record into the form's fields and resets them again, for three parties: the
' Foroshande, the Kharidar and the Karshenas. LoadData copies names, addresses and phone numbers
' into text boxes and stores each party's object in the matching text box's Tag. For each party's
' rate it sets the checkboxes, the price masks and the rate list, then reports success or failure
' through a PublicResultBack. ClearData and ClearTag undo this in two separate steps: ClearData
' resets the visible values and ClearTag drops the stored objects.
Imports WinCreatorComponent
Imports DialogDescription
Imports RequireClass
Imports BasicData
Imports DynamicReport
Imports PicPreview
Imports ScanData

Partial Public Class FrmAddEditSabteForooshPhone
    Inherits System.Windows.Forms.Form

#Region " Frm Load Data "
    ''' <summary>
    ''' Fills the controls from LdI and returns Result True, or Result False after an error message,
    ''' so callers can check whether the form holds the record.
    ''' </summary>
    Public Function LoadData(ByVal LdI As SaveItem.PublicSabtePhoneSaveItem) As ResultBack.PublicResultBack
        Dim ItmRst As New ResultBack.PublicResultBack
        Try
            Me.txtIdForosh.Text = LdI.Foroshande.Id
            Me.txtForoshande.Text = LdI.Foroshande.Persons.FN_LN
            Me.txtTelForSale.Text = LdI.Foroshande.TelNumber
            Me.TxtAddressForoshande.Text = LdI.Foroshande.Persons.Address
            Me.txtForoshandeFax.Text = LdI.Foroshande.Persons.FaxNumber
            Me.txtForoshandeMobil.Text = LdI.Foroshande.Persons.Mobil
            ' Builds one phone string from two numbers. If TelNumber1 is empty, TelNumber2 is
            ' shown as it is, even if it is also empty. If only TelNumber2 is empty, TelNumber1 is
            ' shown. If both are set, they are joined, so "111" and "222" become "111 , 222".
            If LdI.Foroshande.Persons.TelNumber1 = "" Then
                Me.TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber2
            ElseIf LdI.Foroshande.Persons.TelNumber2 = "" Then
                Me.TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1
            ElseIf LdI.Foroshande.Persons.TelNumber1 <> "" And LdI.Foroshande.Persons.TelNumber2 <> "" Then
                Me.TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1 + " , " + LdI.Foroshande.Persons.TelNumber2
            End If
            ' The Foroshande object, not just its Id text, is kept in the Tag, so later code can
            ' reach the full object from the control.
            Me.txtIdForosh.Tag = LdI.Foroshande
            Me.txtKharidar.Text = LdI.Kharidar.FN_LN
            Me.TxtAddressKharidar.Text = LdI.Kharidar.Address
            Me.txtKharidarFax.Text = LdI.Kharidar.FaxNumber
            Me.txtKharidarMobil.Text = LdI.Kharidar.Mobil
            If LdI.Kharidar.TelNumber1 = "" Then
                Me.TxtKharidarPhone.Text = LdI.Kharidar.TelNumber2
            ElseIf LdI.Kharidar.TelNumber2 = "" Then
                Me.TxtKharidarPhone.Text = LdI.Kharidar.TelNumber1
            ElseIf LdI.Kharidar.TelNumber1 <> "" And LdI.Kharidar.TelNumber2 <> "" Then
                Me.TxtKharidarPhone.Text = LdI.Kharidar.TelNumber1 + " , " + LdI.Kharidar.TelNumber2
            End If
            Me.txtKharidar.Tag = LdI.Kharidar
            Me.txtKarshenas.Text = LdI.Karshenas.FN_LN
            Me.txtKarshenas.Tag = LdI.Karshenas
            ' The text box shows the string ClassDateTime.GetshamsiHistory returns for DateSabt,
            ' not DateSabt itself.
            Me.txtDate.Text = New ClassDateTime().GetshamsiHistory(LdI.DateSabt)
            Me.TxtShomare.Text = Trim(LdI.ShomareSabt)
            Me.UltraMskPriceKol.Text = Trim(LdI.PriceSabt)

            ' An Id of 0 means no rate is chosen. The checkbox is cleared and the text and Tag are
            ' emptied, so no rate object from an earlier record stays in the Tag.
            If LdI.NerkhForoshande.Id = 0 Then
                Me.CheckForoshandeNerkh.Checked = False
                Me.txtNerkhForoshande.Text = ""
                Me.txtNerkhForoshande.Tag = Nothing
            Else
                Me.CheckForoshandeNerkh.Checked = True
                Me.txtNerkhForoshande.Text = LdI.NerkhForoshande.Name
                Me.txtNerkhForoshande.Tag = LdI.NerkhForoshande
            End If
            Me.UltraMskPriceNerkhForoshande.Text = LdI.PriceNerkhForoshande
            ' The fixed-price checkbox reflects whether a fixed amount exists: it is ticked for
            ' any nonzero value and cleared for zero.
            If LdI.PriceNerkhSabetForoshande = 0 Then
                Me.CheckForoshandeSabet.Checked = False
            Else
                Me.CheckForoshandeSabet.Checked = True
            End If
            Me.UltraMskSabetForooshande.Text = LdI.PriceNerkhSabetForoshande
            ' The total field shows the rate price combined with the fixed price, both taken from
            ' LdI.
            Me.UltraMskPriceKolForoshande.Text = LdI.PriceNerkhForoshande + LdI.PriceNerkhSabetForoshande

            ' The current list is emptied and then replaced by the rates FindNerkh returns for
            ' this rate's group. The lookup runs even when the rate Id is 0, using whatever group
            ' Id that rate object carries.
            Me.ArrayOfListViewForoshande.Clear()
            Me.ArrayOfListViewForoshande = New FindItem().FindNerkh(Me.ConnStr, LdI.NerkhForoshande.NerkhGroup.Id)

            ' Same rule as for the Foroshande: Id 0 clears the Kharidar rate checkbox, text and
            ' Tag.
            If LdI.NerkhKharidar.Id = 0 Then
                Me.CheckKharidarNerkh.Checked = False
                Me.txtNerkhKharidar.Text = ""
                Me.txtNerkhKharidar.Tag = Nothing
            Else
                Me.CheckKharidarNerkh.Checked = True
                Me.txtNerkhKharidar.Text = LdI.NerkhKharidar.Name
                Me.txtNerkhKharidar.Tag = LdI.NerkhKharidar
            End If
            Me.UltraMskPriceNerkhKharidar.Text = LdI.PriceNerkhKharidar
            If LdI.PriceNerkhSabetKharidar = 0 Then
                Me.CheckKharidarSabet.Checked = False
            Else
                Me.CheckKharidarSabet.Checked = True
            End If
            Me.UltraMskSabetKharidar.Text = LdI.PriceNerkhSabetKharidar
            Me.UltraMskPriceKolKharidar.Text = LdI.PriceNerkhKharidar + LdI.PriceNerkhSabetKharidar

            Me.ArrayOfListViewKharidar.Clear()
            Me.ArrayOfListViewKharidar = New FindItem().FindNerkh(Me.ConnStr, LdI.NerkhKharidar.NerkhGroup.Id)

            ' Same rule for the Karshenas rate. No FindNerkh list is reloaded for this party.
            If LdI.NerkhKarshenas.Id = 0 Then
                Me.CheckKarshenasNerkh.Checked = False
                Me.txtNerkhKarshenas.Text = ""
                Me.txtNerkhKarshenas.Tag = Nothing
            Else
                Me.CheckKarshenasNerkh.Checked = True
                Me.txtNerkhKarshenas.Text = LdI.NerkhKarshenas.Name
                Me.txtNerkhKarshenas.Tag = LdI.NerkhKarshenas
            End If
            Me.UltraMskPriceNerkhKarshenas.Text = LdI.PriceNerkhKarshenas
            If LdI.PriceNerkhSabetKarshenas = 0 Then
                Me.CheckKarshenasSabet.Checked = False
            Else
                Me.CheckKarshenasSabet.Checked = True
            End If
            Me.UltraMskSabetKarshenas.Text = LdI.PriceNerkhSabetKarshenas
            Me.UltraMskPriceKolKarshenas.Text = LdI.PriceNerkhKarshenas + LdI.PriceNerkhSabetKarshenas

            Me.txtDesc.Text = Trim(LdI.Description)

            ItmRst.Result = True
        Catch ex As Exception
            ItmRst.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' Assigning the return value in Finally makes the caller receive ItmRst on both the
            ' success path and the error path.
            LoadData = ItmRst
        End Try
    End Function

    ''' <summary>
    ''' Resets visible values: text boxes become empty, price masks become 0, checkboxes are cleared
    ''' and the Foroshande and Kharidar rate lists are emptied. Tags and txtDate are left as they
    ''' are, so ClearTag must also be called to drop stored objects.
    ''' </summary>
    Private Sub ClearData()
        Me.txtTelForSale.Clear()
        Me.txtIdForosh.Clear()
        Me.TxtAddressForoshande.Clear()
        Me.TxtForoshandePhone.Clear()
        Me.txtForoshandeMobil.Clear()
        Me.txtForoshande.Clear()
        Me.txtForoshandeFax.Clear()
        Me.txtKharidar.Clear()
        Me.txtKharidarFax.Clear()
        Me.txtKharidarMobil.Clear()
        Me.TxtKharidarPhone.Clear()
        Me.TxtAddressKharidar.Clear()
        Me.txtDesc.Clear()
        Me.txtNerkhForoshande.Clear()
        Me.UltraMskPriceNerkhForoshande.Text = 0
        Me.UltraMskPriceKolForoshande.Text = 0
        Me.txtNerkhKharidar.Clear()
        Me.UltraMskPriceNerkhKharidar.Text = 0
        Me.UltraMskPriceKolKharidar.Text = 0
        Me.UltraMskPriceKol.Text = 0
        Me.UltraMskSabetForooshande.Text = 0
        Me.UltraMskSabetKharidar.Text = 0
        Me.TxtShomare.Clear()
        Me.TxtDesAll.Clear()
        Me.CheckForoshandeNerkh.Checked = False
        Me.CheckForoshandeSabet.Checked = False
        Me.ArrayOfListViewForoshande.Clear()
        Me.ArrayOfListViewKharidar.Clear()
        Me.txtKarshenas.Clear()

        Me.UltraMskPriceNerkhKarshenas.Text = 0
        Me.UltraMskPriceKolKarshenas.Text = 0
        Me.UltraMskSabetKarshenas.Text = 0
        Me.txtNerkhKarshenas.Clear()
        Me.CheckKharidarNerkh.Checked = False
        Me.CheckKharidarSabet.Checked = False
        Me.CheckKarshenasNerkh.Checked = False
        Me.CheckKarshenasSabet.Checked = False
    End Sub

    ''' <summary>
    ''' Sets to Nothing every Tag that LdI objects are stored in, so nothing from a previous record
    ''' can be read back from the controls.
    ''' </summary>
    Private Sub ClearTag()
        Me.txtIdForosh.Tag = Nothing
        Me.txtKharidar.Tag = Nothing
        Me.txtNerkhForoshande.Tag = Nothing
        Me.txtNerkhKharidar.Tag = Nothing
        Me.txtKarshenas.Tag = Nothing
        Me.txtNerkhKarshenas.Tag = Nothing
    End Sub
#End Region

End Class
