' Partial form code that turns one record into a row of the Lst list view, or rewrites an existing
' row. AddDirectItem builds a new PublicSabteMelkSaveItem from the three passed records (Sv1, Sv2,
' Sv3) and the form's current control values, stores it as the row's Tag, and appends a row with
' 34 subitems. UpdateDirectItem takes that Tag back from a row and overwrites its fields in place
' from the same sources, then rewrites subitems 1 to 34 in the same order. The two methods must
' keep that column order identical. Both report failure only through their return value: any
' exception is caught and turned into False.
Imports WinCreatorComponent
Imports RequireClass.SaveItem
Imports ScanData

Partial Public Class FrmAddEditSabteForooshMelk
    Inherits FrmWithOperation
    ''' <summary>
    ''' Id and IdSanad go through CDec, so a value that cannot convert throws inside the Try and the
    ''' method returns False before any row is added. The declared return type is Object, but only
    ''' the Booleans True and False are returned.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal IdSanad As Object, ByVal Sv1 As PublicFacilityHomeStaticSaveItem, _
                                  ByVal Sv2 As PublicPersonsSaveItem, ByVal Sv3 As PublicKarshenasSaveItem) As Object
        Try
            Dim LstVI As New System.Windows.Forms.ListViewItem
            ' Each call gets its own tag object, which becomes the row's Tag and is the object
            ' UpdateDirectItem later edits in place.
            Dim SViTag As New PublicSabteMelkSaveItem

            SViTag.Id = CDec(Id)
            SViTag.IdSanad = CDec(IdSanad)

            ' Sv1 is read field by field into the tag's nested Foroshande and Persons members
            ' rather than replacing those members. Sv1 and its Persons must be non-null, or the
            ' call fails and returns False.
            SViTag.Foroshande.Id = Sv1.Id
            SViTag.Foroshande.AddressMelk = Sv1.AddressMelk
            SViTag.Foroshande.Persons.Id = Sv1.Persons.Id
            SViTag.Foroshande.Persons.Name = Sv1.Persons.Name
            SViTag.Foroshande.Persons.Family = Sv1.Persons.Family
            SViTag.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            SViTag.Foroshande.Persons.Address = Sv1.Persons.Address
            SViTag.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            SViTag.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            SViTag.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            SViTag.Foroshande.Persons.Mobil = Sv1.Persons.Mobil

            ' Sv2's contact fields are read one by one into Kharidar. Only Id, Name, Family and
            ' FN_LN are taken from Sv3 for Karshenas.
            SViTag.Kharidar.Id = Sv2.Id
            SViTag.Kharidar.Name = Sv2.Name
            SViTag.Kharidar.Family = Sv2.Family
            SViTag.Kharidar.FN_LN = Sv2.FN_LN
            SViTag.Kharidar.Address = Sv2.Address
            SViTag.Kharidar.TelNumber1 = Sv2.TelNumber1
            SViTag.Kharidar.TelNumber2 = Sv2.TelNumber2
            SViTag.Kharidar.FaxNumber = Sv2.FaxNumber
            SViTag.Kharidar.Mobil = Sv2.Mobil

            SViTag.Karshenas.Id = Sv3.Id
            SViTag.Karshenas.Name = Sv3.Name
            SViTag.Karshenas.Family = Sv3.Family
            SViTag.Karshenas.FN_LN = Sv3.FN_LN


            ' Trimmed control text is assigned directly to the tag properties. If a target
            ' property is numeric, text that cannot convert raises an exception and the method
            ' returns False.
            SViTag.PriceSabt = Trim(UltraMskPriceKol.Text)
            SViTag.PriceVamSabt = Trim(UltraMskPriceVam.Text)
            SViTag.IdRahgiri = Trim(TxtIdRahgiri.Text)

            ' Each Nerkh block follows the same rule. When its checkbox is checked, Id and Name
            ' are read late-bound from the matching text box's Tag, so that Tag must already hold
            ' an object with those members; a Nothing Tag makes the call return False. When
            ' unchecked, the block writes Id 0, Name "" and price 0, so the row shows an empty
            ' name and 0.
            If CheckForoshandeNerkh.Checked = True Then
                SViTag.NerkhForoshande.Id = Me.txtNerkhForoshande.Tag.Id
                SViTag.NerkhForoshande.Name = Me.txtNerkhForoshande.Tag.Name
                SViTag.PriceNerkhForoshande = Trim(UltraMskPriceNerkhForoshande.Text)
            Else
                SViTag.NerkhForoshande.Id = 0
                SViTag.NerkhForoshande.Name = ""
                SViTag.PriceNerkhForoshande = 0
            End If
            ' The Sabet amounts have their own checkboxes, independent of the Nerkh ones. Both can
            ' be on at once, and an unchecked one stores 0.
            If CheckForoshandeSabet.Checked = True Then
                SViTag.PriceNerkhSabetForoshande = Trim(UltraMskSabetForooshande.Text)
            Else
                SViTag.PriceNerkhSabetForoshande = 0
            End If
            If CheckKharidarNerkh.Checked = True Then
                SViTag.NerkhKharidar.Id = Me.txtNerkhKharidar.Tag.Id
                SViTag.NerkhKharidar.Name = Me.txtNerkhKharidar.Tag.Name
                SViTag.PriceNerkhKharidar = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                SViTag.NerkhKharidar.Id = 0
                SViTag.NerkhKharidar.Name = ""
                SViTag.PriceNerkhKharidar = 0
            End If
            If CheckKharidarSabet.Checked = True Then
                SViTag.PriceNerkhSabetKharidar = Trim(UltraMskSabetKharidar.Text)
            Else
                SViTag.PriceNerkhSabetKharidar = 0
            End If
            If CheckKarshenasNerkh.Checked = True Then
                SViTag.NerkhKarshenas.Id = Me.txtNerkhKarshenas.Tag.Id
                SViTag.NerkhKarshenas.Name = Me.txtNerkhKarshenas.Tag.Name
                SViTag.PriceNerkhKarshenas = Trim(UltraMskPriceNerkhKarshenas.Text)
            Else
                SViTag.NerkhKarshenas.Id = 0
                SViTag.NerkhKarshenas.Name = ""
                SViTag.PriceNerkhKarshenas = 0
            End If
            If CheckKarshenasSabet.Checked = True Then
                SViTag.PriceNerkhSabetKarshenas = Trim(UltraMskSabetKarshenas.Text)
            Else
                SViTag.PriceNerkhSabetKarshenas = 0
            End If

            ' DateSabt holds the result of miladi on the trimmed txtDate text. Column 2 shows it
            ' converted back through GetshamsiHistory, so the displayed date depends on both
            ' conversions.
            SViTag.DateSabt = New RequireClass.ClassDateTime().miladi(Trim(Me.txtDate.Text))

            SViTag.ShomareSabt = Trim(TxtShomare.Text)
            SViTag.Description = Trim(txtDesc.Text)

            ' UserEditor is set to DBNull.Value here, so the test at the end of the method takes
            ' its Else branch and the last column is an empty string.
            SViTag.UserEditor = DBNull.Value


            ' TelKharidar joins the two Kharidar numbers. If only one is filled, that one is used:
            ' "" and "456" gives "456". If both are filled they are joined with a comma: "123" and
            ' "456" gives "123,456". If both are empty, the result is "". VB string comparison
            ' treats Nothing as equal to "", so a Nothing number behaves as empty. TelKharidar is
            ' kept only on the tag and not shown as a column.
            If SViTag.Kharidar.TelNumber1 = "" Then
                SViTag.TelKharidar = SViTag.Kharidar.TelNumber2
            ElseIf SViTag.Kharidar.TelNumber2 = "" Then
                SViTag.TelKharidar = SViTag.Kharidar.TelNumber1
            ElseIf Not SViTag.Kharidar.TelNumber1 = "" And Not SViTag.Kharidar.TelNumber2 = "" Then
                SViTag.TelKharidar = SViTag.Kharidar.TelNumber1 & "," & SViTag.Kharidar.TelNumber2
            End If

            ' Same combination rule for the Foroshande person's numbers into TelForoshande.
            If SViTag.Foroshande.Persons.TelNumber1 = "" Then
                SViTag.TelForoshande = SViTag.Foroshande.Persons.TelNumber2
            ElseIf SViTag.Foroshande.Persons.TelNumber2 = "" Then
                SViTag.TelForoshande = SViTag.Foroshande.Persons.TelNumber1
            ElseIf Not SViTag.Foroshande.Persons.TelNumber1 = "" And Not SViTag.Foroshande.Persons.TelNumber2 = "" Then
                SViTag.TelForoshande = SViTag.Foroshande.Persons.TelNumber1 & "," & SViTag.Foroshande.Persons.TelNumber2
            End If

            ' The Tag is the row's full record. UpdateDirectItem reads it back from Item.Tag.
            LstVI.Tag = SViTag

            ' The row number is formatted with a width equal to its own digit count, so no zeros
            ' are actually added. With 4 rows the new row reads "5" via {0:D1`}`, and with 99 rows
            ' it reads "100" via {0:D3}. The number is fixed at insert time; UpdateDirectItem does
            ' not renumber.
            LstVI.Text = String.Format("{0:D" & CStr(Lst.Items.Count + 1).Length & "}", Lst.Items.Count + 1)
            ' The order of these Add calls defines subitem indexes 1 to 34, which UpdateDirectItem
            ' writes by position. A column added, removed or moved here must change the same way
            ' there.
            LstVI.SubItems.Add(SViTag.IdSanad)
            LstVI.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(SViTag.DateSabt))
            LstVI.SubItems.Add(SViTag.Foroshande.Id)
            LstVI.SubItems.Add(SViTag.Foroshande.Persons.Name)
            LstVI.SubItems.Add(SViTag.Foroshande.Persons.Family)
            LstVI.SubItems.Add(SViTag.Foroshande.AddressMelk)
            LstVI.SubItems.Add(SViTag.Kharidar.Name)
            LstVI.SubItems.Add(SViTag.Kharidar.Family)
            LstVI.SubItems.Add(SViTag.ShomareSabt)
            LstVI.SubItems.Add(SViTag.IdRahgiri)
            LstVI.SubItems.Add(SViTag.PriceSabt)
            LstVI.SubItems.Add(SViTag.PriceVamSabt)
            LstVI.SubItems.Add(SViTag.Karshenas.FN_LN)
            LstVI.SubItems.Add(SViTag.NerkhForoshande.Name)
            LstVI.SubItems.Add(SViTag.PriceNerkhForoshande)
            LstVI.SubItems.Add(SViTag.PriceNerkhSabetForoshande)
            LstVI.SubItems.Add(SViTag.NerkhKharidar.Name)
            LstVI.SubItems.Add(SViTag.PriceNerkhKharidar)
            LstVI.SubItems.Add(SViTag.PriceNerkhSabetKharidar)
            LstVI.SubItems.Add(SViTag.NerkhKarshenas.Name)
            LstVI.SubItems.Add(SViTag.PriceNerkhKarshenas)
            LstVI.SubItems.Add(SViTag.PriceNerkhSabetKarshenas)
            LstVI.SubItems.Add(SViTag.Description)
            LstVI.SubItems.Add(SViTag.Foroshande.Persons.TelNumber1)
            LstVI.SubItems.Add(SViTag.Foroshande.Persons.TelNumber2)
            LstVI.SubItems.Add(SViTag.Foroshande.Persons.Mobil)
            LstVI.SubItems.Add(SViTag.Foroshande.Persons.FaxNumber)
            LstVI.SubItems.Add(SViTag.Foroshande.Persons.Address)
            LstVI.SubItems.Add(SViTag.Kharidar.TelNumber1)
            LstVI.SubItems.Add(SViTag.Kharidar.TelNumber2)
            LstVI.SubItems.Add(SViTag.Kharidar.Mobil)
            LstVI.SubItems.Add(SViTag.Kharidar.FaxNumber)
            LstVI.SubItems.Add(SViTag.Kharidar.Address)

            If Not SViTag.UserEditor Is DBNull.Value Then
                LstVI.SubItems.Add(SViTag.UserEditor)
            Else
                LstVI.SubItems.Add("")
            End If
            ' The row is added to Lst first and only then focused, scrolled into view with
            ' EnsureVisible, and coloured with the insert colours from DesignClass.
            LstVI.StateImageIndex = 0
            Lst.Items.Add(LstVI)
            LstVI.Focused = True
            LstVI.EnsureVisible()
            LstVI.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            LstVI.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert

            Return True
        Catch ex As Exception
            ' An exception thrown after Lst.Items.Add, while focusing or colouring, still leaves
            ' the new row in the list even though False is returned.
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Edits an existing row in place. Id, IdSanad and the row number in Item.Text are not touched
    ''' and keep the values set when the row was added. Colours and focus are also left unchanged.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As System.Windows.Forms.ListViewItem, ByVal Sv1 As PublicFacilityHomeStaticSaveItem, _
                                ByVal Sv2 As PublicPersonsSaveItem, ByVal Sv3 As PublicKarshenasSaveItem) As Boolean
        Try
            ' Item.Tag is converted implicitly to PublicSabteMelkSaveItem. A Tag of another type
            ' throws here; a Nothing Tag fails at the next line. Either way the method returns
            ' False without changing anything.
            Dim SViTag As PublicSabteMelkSaveItem = Item.Tag

            ' These assignments change the same object that the row's Tag holds. Any other code
            ' holding that tag sees the new values as soon as each line runs.
            SViTag.Foroshande.Id = Sv1.Id
            SViTag.Foroshande.AddressMelk = Sv1.AddressMelk
            SViTag.Foroshande.Persons.Id = Sv1.Persons.Id
            SViTag.Foroshande.Persons.Name = Sv1.Persons.Name
            SViTag.Foroshande.Persons.Family = Sv1.Persons.Family
            SViTag.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            SViTag.Foroshande.Persons.Address = Sv1.Persons.Address
            SViTag.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            SViTag.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            SViTag.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            SViTag.Foroshande.Persons.Mobil = Sv1.Persons.Mobil

            SViTag.Kharidar.Id = Sv2.Id
            SViTag.Kharidar.Name = Sv2.Name
            SViTag.Kharidar.Family = Sv2.Family
            SViTag.Kharidar.FN_LN = Sv2.FN_LN
            SViTag.Kharidar.Address = Sv2.Address
            SViTag.Kharidar.TelNumber1 = Sv2.TelNumber1
            SViTag.Kharidar.TelNumber2 = Sv2.TelNumber2
            SViTag.Kharidar.FaxNumber = Sv2.FaxNumber
            SViTag.Kharidar.Mobil = Sv2.Mobil

            SViTag.Karshenas.Id = Sv3.Id
            SViTag.Karshenas.Name = Sv3.Name
            SViTag.Karshenas.Family = Sv3.Family
            SViTag.Karshenas.FN_LN = Sv3.FN_LN


            SViTag.PriceSabt = Trim(UltraMskPriceKol.Text)
            SViTag.PriceVamSabt = Trim(UltraMskPriceVam.Text)
            SViTag.IdRahgiri = Trim(TxtIdRahgiri.Text)


            ' Same checked and unchecked rules as in AddDirectItem. Unchecking a box here resets a
            ' previously stored rate Id, Name and price to 0, "" and 0.
            If CheckForoshandeNerkh.Checked = True Then
                SViTag.NerkhForoshande.Id = Me.txtNerkhForoshande.Tag.Id
                SViTag.NerkhForoshande.Name = Me.txtNerkhForoshande.Tag.Name
                SViTag.PriceNerkhForoshande = Trim(UltraMskPriceNerkhForoshande.Text)
            Else
                SViTag.NerkhForoshande.Id = 0
                SViTag.NerkhForoshande.Name = ""
                SViTag.PriceNerkhForoshande = 0
            End If
            If CheckForoshandeSabet.Checked = True Then
                SViTag.PriceNerkhSabetForoshande = Trim(UltraMskSabetForooshande.Text)
            Else
                SViTag.PriceNerkhSabetForoshande = 0
            End If
            If CheckKharidarNerkh.Checked = True Then
                SViTag.NerkhKharidar.Id = Me.txtNerkhKharidar.Tag.Id
                SViTag.NerkhKharidar.Name = Me.txtNerkhKharidar.Tag.Name
                SViTag.PriceNerkhKharidar = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                SViTag.NerkhKharidar.Id = 0
                SViTag.NerkhKharidar.Name = ""
                SViTag.PriceNerkhKharidar = 0
            End If
            If CheckKharidarSabet.Checked = True Then
                SViTag.PriceNerkhSabetKharidar = Trim(UltraMskSabetKharidar.Text)
            Else
                SViTag.PriceNerkhSabetKharidar = 0
            End If
            If CheckKarshenasNerkh.Checked = True Then
                SViTag.NerkhKarshenas.Id = Me.txtNerkhKarshenas.Tag.Id
                SViTag.NerkhKarshenas.Name = Me.txtNerkhKarshenas.Tag.Name
                SViTag.PriceNerkhKarshenas = Trim(UltraMskPriceNerkhKarshenas.Text)
            Else
                SViTag.NerkhKarshenas.Id = 0
                SViTag.NerkhKarshenas.Name = ""
                SViTag.PriceNerkhKarshenas = 0
            End If
            If CheckKarshenasSabet.Checked = True Then
                SViTag.PriceNerkhSabetKarshenas = Trim(UltraMskSabetKarshenas.Text)
            Else
                SViTag.PriceNerkhSabetKarshenas = 0
            End If

            ' An exception from this point on leaves the fields already assigned above changed on
            ' the tag while the subitem texts still show the old values, so the two can disagree
            ' after a False return.
            SViTag.DateSabt = New RequireClass.ClassDateTime().miladi(Trim(Me.txtDate.Text))

            SViTag.ShomareSabt = Trim(TxtShomare.Text)
            SViTag.Description = Trim(txtDesc.Text)

            SViTag.UserEditor = DBNull.Value

            ' Same telephone joining rule as in AddDirectItem, applied to the updated Kharidar and
            ' Foroshande numbers.
            If SViTag.Kharidar.TelNumber1 = "" Then
                SViTag.TelKharidar = SViTag.Kharidar.TelNumber2
            ElseIf SViTag.Kharidar.TelNumber2 = "" Then
                SViTag.TelKharidar = SViTag.Kharidar.TelNumber1
            ElseIf Not SViTag.Kharidar.TelNumber1 = "" And Not SViTag.Kharidar.TelNumber2 = "" Then
                SViTag.TelKharidar = SViTag.Kharidar.TelNumber1 & "," & SViTag.Kharidar.TelNumber2
            End If

            If SViTag.Foroshande.Persons.TelNumber1 = "" Then
                SViTag.TelForoshande = SViTag.Foroshande.Persons.TelNumber2
            ElseIf SViTag.Foroshande.Persons.TelNumber2 = "" Then
                SViTag.TelForoshande = SViTag.Foroshande.Persons.TelNumber1
            ElseIf Not SViTag.Foroshande.Persons.TelNumber1 = "" And Not SViTag.Foroshande.Persons.TelNumber2 = "" Then
                SViTag.TelForoshande = SViTag.Foroshande.Persons.TelNumber1 & "," & SViTag.Foroshande.Persons.TelNumber2
            End If

            ' The indexes follow the Add order in AddDirectItem, and index 0 is the row number,
            ' which is left alone. The row must have at least 35 subitems; a shorter row throws on
            ' the first missing index and returns False with only the earlier columns rewritten.
            Item.SubItems(1).Text = SViTag.IdSanad
            Item.SubItems(2).Text = New RequireClass.ClassDateTime().GetshamsiHistory(SViTag.DateSabt)
            Item.SubItems(3).Text = SViTag.Foroshande.Id
            Item.SubItems(4).Text = SViTag.Foroshande.Persons.Name
            Item.SubItems(5).Text = SViTag.Foroshande.Persons.Family
            Item.SubItems(6).Text = SViTag.Foroshande.AddressMelk
            Item.SubItems(7).Text = SViTag.Kharidar.Name
            Item.SubItems(8).Text = SViTag.Kharidar.Family
            Item.SubItems(9).Text = SViTag.ShomareSabt
            Item.SubItems(10).Text = SViTag.IdRahgiri
            Item.SubItems(11).Text = SViTag.PriceSabt
            Item.SubItems(12).Text = SViTag.PriceVamSabt
            Item.SubItems(13).Text = SViTag.Karshenas.FN_LN
            Item.SubItems(14).Text = SViTag.NerkhForoshande.Name
            Item.SubItems(15).Text = SViTag.PriceNerkhForoshande
            Item.SubItems(16).Text = SViTag.PriceNerkhSabetForoshande
            Item.SubItems(17).Text = SViTag.NerkhKharidar.Name
            Item.SubItems(18).Text = SViTag.PriceNerkhKharidar
            Item.SubItems(19).Text = SViTag.PriceNerkhSabetKharidar
            Item.SubItems(20).Text = SViTag.NerkhKarshenas.Name
            Item.SubItems(21).Text = SViTag.PriceNerkhKarshenas
            Item.SubItems(22).Text = SViTag.PriceNerkhSabetKarshenas
            Item.SubItems(23).Text = SViTag.Description
            Item.SubItems(24).Text = SViTag.Foroshande.Persons.TelNumber1
            Item.SubItems(25).Text = SViTag.Foroshande.Persons.TelNumber2
            Item.SubItems(26).Text = SViTag.Foroshande.Persons.Mobil
            Item.SubItems(27).Text = SViTag.Foroshande.Persons.FaxNumber
            Item.SubItems(28).Text = SViTag.Foroshande.Persons.Address
            Item.SubItems(29).Text = SViTag.Kharidar.TelNumber1
            Item.SubItems(30).Text = SViTag.Kharidar.TelNumber2
            Item.SubItems(31).Text = SViTag.Kharidar.Mobil
            Item.SubItems(32).Text = SViTag.Kharidar.FaxNumber
            Item.SubItems(33).Text = SViTag.Kharidar.Address
            ' UserEditor was just set to DBNull.Value, so column 34 is cleared to "" in the same
            ' way as on insert.
            If Not SViTag.UserEditor Is DBNull.Value Then
                Item.SubItems(34).Text = SViTag.UserEditor
            Else
                Item.SubItems(34).Text = ""
            End If
            Return True
        Catch ex As Exception
            ' False is the only sign of failure. The exception itself is discarded, and the tag
            ' may already be partly updated, as described above.
            Return False
        End Try
    End Function
End Class
