' Refreshes one row of a list view in this sale-registration form from the picked seller, buyer
' and expert records and from the form's price, date, number and description controls.
' UpdateDirectItem takes the row's Tag as the record to edit and copies the three picked records
' into it field by field. It then fills the price and rate fields according to the form's check
' boxes, builds combined phone strings, and rewrites subitems 1 to 32 of the row from the record.
' It returns True when every step succeeds and False as soon as any step throws.
Imports RequireClass
Imports RequireClass.SaveItem
Partial Public Class FrmAddEditSabteForooshSarGhofli
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sv1 supplies the seller and its nested person, Sv2 the buyer and Sv3 the expert. Each is
    ''' copied field by field into MyItem's existing nested objects rather than replacing those
    ''' objects.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Sv1 As PublicSarGhofliSaveItem, ByVal Sv2 As PublicPersonsSaveItem, ByVal Sv3 As PublicKarshenasSaveItem) As Boolean
        Try
            ' Item.Tag must already hold a PublicSabteSarGhofliSaveItem whose nested Foroshande,
            ' Kharidar, Karshenas and rate objects exist; otherwise the member accesses below
            ' throw and the function returns False.
            Dim MyItem As PublicSabteSarGhofliSaveItem = Item.Tag

            MyItem.Foroshande.Id = Sv1.Id
            MyItem.Foroshande.Persons.Id = Sv1.Persons.Id
            MyItem.Foroshande.Persons.Name = Sv1.Persons.Name
            MyItem.Foroshande.Persons.Family = Sv1.Persons.Family
            MyItem.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            MyItem.Foroshande.Persons.Address = Sv1.Persons.Address
            MyItem.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            MyItem.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            MyItem.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            MyItem.Foroshande.Persons.Mobil = Sv1.Persons.Mobil
            MyItem.Foroshande.Address = Sv1.Address


            MyItem.Kharidar.Id = Sv2.Id
            MyItem.Kharidar.Name = Sv2.Name
            MyItem.Kharidar.Family = Sv2.Family
            MyItem.Kharidar.FN_LN = Sv2.FN_LN
            MyItem.Kharidar.Address = Sv2.Address
            MyItem.Kharidar.TelNumber1 = Sv2.TelNumber1
            MyItem.Kharidar.TelNumber2 = Sv2.TelNumber2
            MyItem.Kharidar.FaxNumber = Sv2.FaxNumber
            MyItem.Kharidar.Mobil = Sv2.Mobil

            MyItem.Karshenas.Id = Sv3.Id
            MyItem.Karshenas.Name = Sv3.Name
            MyItem.Karshenas.Family = Sv3.Family
            MyItem.Karshenas.FN_LN = Sv3.FN_LN

            MyItem.PriceSabt = Trim(UltraMskPriceKol.Text)

            ' Each party has a rate check box and a fixed-price check box. When the rate box is
            ' checked, the rate id and name are read late-bound from the text box's Tag and the
            ' price from its masked field. When it is unchecked, the id and price become 0 and the
            ' name empty, so clearing the box wipes any earlier rate.
            If CheckForoshandeNerkh.Checked = True Then
                MyItem.NerkhForoshande.Id = txtNerkhForoshande.Tag.Id
                MyItem.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                MyItem.PriceNerkhForoshande = Trim(UltraMskPriceNerkhForoshande.Text)
            Else
                MyItem.NerkhForoshande.Id = 0
                MyItem.NerkhForoshande.Name = ""
                MyItem.PriceNerkhForoshande = 0
            End If
            ' The fixed price is gated separately from the rate, so either, both or neither can be
            ' set.
            If CheckForoshandeSabet.Checked = True Then
                MyItem.PriceNerkhSabetForoshande = Trim(UltraMskSabetForooshande.Text)
            Else
                MyItem.PriceNerkhSabetForoshande = 0
            End If

            If CheckKharidarNerkh.Checked = True Then
                MyItem.NerkhKharidar.Id = txtNerkhKharidar.Tag.Id
                MyItem.NerkhKharidar.Name = txtNerkhKharidar.Tag.Name
                MyItem.PriceNerkhKharidar = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                MyItem.NerkhKharidar.Id = 0
                MyItem.NerkhKharidar.Name = ""
                MyItem.PriceNerkhKharidar = 0
            End If
            If CheckKharidarSabet.Checked = True Then
                MyItem.PriceNerkhSabetKharidar = Trim(UltraMskSabetKharidar.Text)
            Else
                MyItem.PriceNerkhSabetKharidar = 0
            End If


            If CheckKarshenasNerkh.Checked = True Then
                MyItem.NerkhKarshenas.Id = txtNerkhKarshenas.Tag.Id
                MyItem.NerkhKarshenas.Name = txtNerkhKarshenas.Tag.Name
                MyItem.PriceNerkhKarshenas = Trim(UltraMskPriceNerkhKarshenas.Text)
            Else
                MyItem.NerkhKarshenas.Id = 0
                MyItem.NerkhKarshenas.Name = ""
                MyItem.PriceNerkhKarshenas = 0
            End If
            If CheckKarshenasSabet.Checked = True Then
                MyItem.PriceNerkhSabetKarshenas = Trim(UltraMskSabetKarshenas.Text)
            Else
                MyItem.PriceNerkhSabetKarshenas = 0
            End If

            ' The date text is converted with ClassDateTime.miladi before storing; subitem 2 later
            ' converts it back with GetshamsiHistory for display.
            MyItem.DateSabt = New ClassDateTime().miladi(Trim(txtDate.Text))
            MyItem.ShomareSabt = Trim(TxtShomare.Text)
            MyItem.Description = Trim(txtDesc.Text)

            ' UserEditor is cleared here, so the check at the end always writes an empty string
            ' into subitem 32.
            MyItem.UserEditor = DBNull.Value

            ' An empty first number yields the second, so two empty numbers give an empty string,
            ' and an empty second number yields the first. Two filled numbers are joined with a
            ' comma, so 111 and 222 give 111,222. The last condition is always true once it is
            ' reached.
            If MyItem.Kharidar.TelNumber1 = "" Then
                MyItem.TelKharidar = MyItem.Kharidar.TelNumber2
            ElseIf MyItem.Kharidar.TelNumber2 = "" Then
                MyItem.TelKharidar = MyItem.Kharidar.TelNumber1
            ElseIf MyItem.Kharidar.TelNumber1 <> "" And MyItem.Kharidar.TelNumber2 <> "" Then
                MyItem.TelKharidar = MyItem.Kharidar.TelNumber1 + "," + MyItem.Kharidar.TelNumber2
            End If

            ' The seller's person record gets the same combination as the buyer's.
            If MyItem.Foroshande.Persons.TelNumber1 = "" Then
                MyItem.TelForoshande = MyItem.Foroshande.Persons.TelNumber2
            ElseIf MyItem.Foroshande.Persons.TelNumber2 = "" Then
                MyItem.TelForoshande = MyItem.Foroshande.Persons.TelNumber1
            ElseIf MyItem.Foroshande.Persons.TelNumber1 <> "" And MyItem.Foroshande.Persons.TelNumber2 <> "" Then
                MyItem.TelForoshande = MyItem.Foroshande.Persons.TelNumber1 + "," + MyItem.Foroshande.Persons.TelNumber2
            End If

            ' The row must have at least 33 subitems, indexes 0 to 32. A shorter row throws here
            ' and the function returns False after MyItem has already been changed.
            Item.SubItems(1).Text = MyItem.IdSanad
            Item.SubItems(2).Text = New ClassDateTime().GetshamsiHistory(MyItem.DateSabt)
            Item.SubItems(3).Text = MyItem.Foroshande.Id

            Item.SubItems(4).Text = MyItem.Foroshande.Persons.Name
            Item.SubItems(5).Text = MyItem.Foroshande.Persons.Family
            Item.SubItems(6).Text = MyItem.Foroshande.Address

            Item.SubItems(7).Text = MyItem.Kharidar.Name
            Item.SubItems(8).Text = MyItem.Kharidar.Family

            Item.SubItems(9).Text = MyItem.ShomareSabt
            Item.SubItems(10).Text = MyItem.PriceSabt

            Item.SubItems(11).Text = MyItem.Karshenas.FN_LN
            Item.SubItems(12).Text = MyItem.NerkhForoshande.Name
            Item.SubItems(13).Text = MyItem.PriceNerkhForoshande
            Item.SubItems(14).Text = MyItem.PriceNerkhSabetForoshande
            Item.SubItems(15).Text = MyItem.NerkhKharidar.Name
            Item.SubItems(16).Text = MyItem.PriceNerkhKharidar
            Item.SubItems(17).Text = MyItem.PriceNerkhSabetKharidar
            Item.SubItems(18).Text = MyItem.NerkhKarshenas.Name
            Item.SubItems(19).Text = MyItem.PriceNerkhKarshenas
            Item.SubItems(20).Text = MyItem.PriceNerkhSabetKarshenas
            Item.SubItems(21).Text = MyItem.Description

            Item.SubItems(22).Text = MyItem.Foroshande.Persons.TelNumber1
            Item.SubItems(23).Text = MyItem.Foroshande.Persons.TelNumber2
            Item.SubItems(24).Text = MyItem.Foroshande.Persons.Mobil
            Item.SubItems(25).Text = MyItem.Foroshande.Persons.FaxNumber
            Item.SubItems(26).Text = MyItem.Foroshande.Persons.Address
            Item.SubItems(27).Text = MyItem.Kharidar.TelNumber1
            Item.SubItems(28).Text = MyItem.Kharidar.TelNumber2
            Item.SubItems(29).Text = MyItem.Kharidar.Mobil
            Item.SubItems(30).Text = MyItem.Kharidar.FaxNumber
            Item.SubItems(31).Text = MyItem.Kharidar.Address
            If Not MyItem.UserEditor Is DBNull.Value Then
                Item.SubItems(32).Text = MyItem.UserEditor
            Else
                Item.SubItems(32).Text = ""
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
