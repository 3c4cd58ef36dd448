' Writes edits from this form back into the list of phone-sale records and records the editing
' user in the database. UpdateDirectItem takes the save item held in a ListView row's Tag, copies
' the chosen seller, buyer and expert into it along with the form's price, rate, date, number and
' description fields, and then rewrites that row's columns 1 to 32 from it.
' UpdateUserEditorForSabtePhone opens its own SQL connection and runs one stored procedure. The
' first method reports failure by returning False; the second shows failures in a message box and
' closes its connection in a Finally block.
Imports RequireClass.Smemberfunction
Imports RequireClass.ClassSearching
Imports RequireClass.SthisOpration
Imports System.Data.SqlClient
Imports RequireClass


Partial Public Class FrmAddEditSabteForooshPhone
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values from Sv1, Sv2 and Sv3 are copied field by field into the nested objects of the row's
    ''' save item, so those objects are changed in place and the Sv objects themselves are never
    ''' stored. Any exception is caught and returns False, and fields written before the failure
    ''' keep their new values.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Sv1 As RequireClass.SaveItem.PublicPhoneSaveItem, ByVal Sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, ByVal Sv3 As RequireClass.SaveItem.PublicKarshenasSaveItem) As Boolean
        Try
            ' Item.Tag is an Object, so this assignment fails if the row holds some other type,
            ' and the catch then returns False.
            Dim SaveIteme As RequireClass.SaveItem.PublicSabtePhoneSaveItem = Item.Tag

            SaveIteme.Foroshande.Id = Sv1.Id
            SaveIteme.Foroshande.TelNumber = Sv1.TelNumber
            SaveIteme.Foroshande.Persons.Id = Sv1.Persons.Id
            SaveIteme.Foroshande.Persons.Name = Sv1.Persons.Name
            SaveIteme.Foroshande.Persons.Family = Sv1.Persons.Family
            SaveIteme.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            SaveIteme.Foroshande.Persons.Address = Sv1.Persons.Address
            SaveIteme.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            SaveIteme.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            SaveIteme.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            SaveIteme.Foroshande.Persons.Mobil = Sv1.Persons.Mobil

            SaveIteme.Kharidar.Id = Sv2.Id
            SaveIteme.Kharidar.Name = Sv2.Name
            SaveIteme.Kharidar.Family = Sv2.Family
            SaveIteme.Kharidar.FN_LN = Sv2.FN_LN
            SaveIteme.Kharidar.Address = Sv2.Address
            SaveIteme.Kharidar.TelNumber1 = Sv2.TelNumber1
            SaveIteme.Kharidar.TelNumber2 = Sv2.TelNumber2
            SaveIteme.Kharidar.FaxNumber = Sv2.FaxNumber
            SaveIteme.Kharidar.Mobil = Sv2.Mobil

            SaveIteme.Karshenas.Id = Sv3.Id
            SaveIteme.Karshenas.Name = Sv3.Name
            SaveIteme.Karshenas.Family = Sv3.Family
            SaveIteme.Karshenas.FN_LN = Sv3.FN_LN

            SaveIteme.PriceSabt = Trim(UltraMskPriceKol.Text)

            ' Each party has a rate and a fixed price, each behind its own checkbox. An unticked
            ' box resets the rate to Id 0 and Name "" and the price to 0, so unticking a box
            ' during an edit clears the old value. The rate's Id and Name are read from the object
            ' stored in the matching textbox's Tag.
            If CheckForoshandeNerkh.Checked = True Then
                SaveIteme.NerkhForoshande.Id = txtNerkhForoshande.Tag.Id
                SaveIteme.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                SaveIteme.PriceNerkhForoshande = Trim(UltraMskPriceNerkhForoshande.Text)
            Else
                SaveIteme.NerkhForoshande.Id = 0
                SaveIteme.NerkhForoshande.Name = ""
                SaveIteme.PriceNerkhForoshande = 0
            End If
            ' The fixed price is kept only while its box is ticked; otherwise it is 0.
            If CheckForoshandeSabet.Checked = True Then
                SaveIteme.PriceNerkhSabetForoshande = Trim(UltraMskSabetForooshande.Text)
            Else
                SaveIteme.PriceNerkhSabetForoshande = 0
            End If

            If CheckKharidarNerkh.Checked = True Then
                SaveIteme.NerkhKharidar.Id = txtNerkhKharidar.Tag.Id
                SaveIteme.NerkhKharidar.Name = txtNerkhKharidar.Tag.Name
                SaveIteme.PriceNerkhKharidar = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                SaveIteme.NerkhKharidar.Id = 0
                SaveIteme.NerkhKharidar.Name = ""
                SaveIteme.PriceNerkhKharidar = 0
            End If
            If CheckKharidarSabet.Checked = True Then
                SaveIteme.PriceNerkhSabetKharidar = Trim(UltraMskSabetKharidar.Text)
            Else
                SaveIteme.PriceNerkhSabetKharidar = 0
            End If

            If CheckKarshenasNerkh.Checked = True Then
                SaveIteme.NerkhKarshenas.Id = txtNerkhKarshenas.Tag.Id
                SaveIteme.NerkhKarshenas.Name = txtNerkhKarshenas.Tag.Name
                SaveIteme.PriceNerkhKarshenas = Trim(UltraMskPriceNerkhKarshenas.Text)
            Else
                SaveIteme.NerkhKarshenas.Id = 0
                SaveIteme.NerkhKarshenas.Name = ""
                SaveIteme.PriceNerkhKarshenas = 0
            End If
            If CheckKarshenasSabet.Checked = True Then
                SaveIteme.PriceNerkhSabetKarshenas = Trim(UltraMskSabetKarshenas.Text)
            Else
                SaveIteme.PriceNerkhSabetKarshenas = 0
            End If

            ' The date text is converted with ClassDateTime().miladi before storage, and column 2
            ' converts it back with GetshamsiHistory for display.
            SaveIteme.DateSabt = New ClassDateTime().miladi(Trim(txtDate.Text))

            SaveIteme.ShomareSabt = Trim(TxtShomare.Text)
            SaveIteme.Description = Trim(txtDesc.Text)
            ' UserEditor is reset to DBNull here, so the check before column 32 takes its Else
            ' branch in this method and leaves that column empty.
            SaveIteme.UserEditor = DBNull.Value


            ' Joins the buyer's two phone numbers. For example, "123" and "" gives "123", "" and
            ' "456" gives "456", both set gives "123,456", and both empty gives "". The last
            ' ElseIf is always true whenever it is reached.
            If SaveIteme.Kharidar.TelNumber1 = "" Then
                SaveIteme.TelKharidar = SaveIteme.Kharidar.TelNumber2
            ElseIf SaveIteme.Kharidar.TelNumber2 = "" Then
                SaveIteme.TelKharidar = SaveIteme.Kharidar.TelNumber1
            ElseIf SaveIteme.Kharidar.TelNumber1 <> "" And SaveIteme.Kharidar.TelNumber2 <> "" Then
                SaveIteme.TelKharidar = SaveIteme.Kharidar.TelNumber1 & "," & SaveIteme.Kharidar.TelNumber2
            End If
            ' Builds the seller's phone text from the person's two numbers, using the same rule as
            ' the buyer.
            If SaveIteme.Foroshande.Persons.TelNumber1 = "" Then
                SaveIteme.TelForoshande = SaveIteme.Foroshande.Persons.TelNumber2
            ElseIf SaveIteme.Foroshande.Persons.TelNumber2 = "" Then
                SaveIteme.TelForoshande = SaveIteme.Foroshande.Persons.TelNumber1
            ElseIf SaveIteme.Foroshande.Persons.TelNumber1 <> "" And SaveIteme.Foroshande.Persons.TelNumber2 <> "" Then
                SaveIteme.TelForoshande = SaveIteme.Foroshande.Persons.TelNumber1 & "," & SaveIteme.Foroshande.Persons.TelNumber2
            End If

            ' The column order here must match the ListView's columns. The row must already have
            ' subitems 0 to 32, or the index throws and the method returns False. The item's own
            ' text in column 0 is left unchanged.
            Item.SubItems(1).Text = SaveIteme.IdSanad
            Item.SubItems(2).Text = New ClassDateTime().GetshamsiHistory(SaveIteme.DateSabt)
            Item.SubItems(3).Text = SaveIteme.Foroshande.Id
            Item.SubItems(4).Text = SaveIteme.Foroshande.Persons.Name
            Item.SubItems(5).Text = SaveIteme.Foroshande.Persons.Family
            Item.SubItems(6).Text = SaveIteme.Foroshande.TelNumber
            Item.SubItems(7).Text = SaveIteme.Kharidar.Name
            Item.SubItems(8).Text = SaveIteme.Kharidar.Family
            Item.SubItems(9).Text = SaveIteme.ShomareSabt
            Item.SubItems(10).Text = SaveIteme.PriceSabt
            Item.SubItems(11).Text = SaveIteme.Karshenas.FN_LN
            Item.SubItems(12).Text = SaveIteme.NerkhForoshande.Name
            Item.SubItems(13).Text = SaveIteme.PriceNerkhForoshande
            Item.SubItems(14).Text = SaveIteme.PriceNerkhSabetForoshande
            Item.SubItems(15).Text = SaveIteme.NerkhKharidar.Name
            Item.SubItems(16).Text = SaveIteme.PriceNerkhKharidar
            Item.SubItems(17).Text = SaveIteme.PriceNerkhSabetKharidar
            Item.SubItems(18).Text = SaveIteme.NerkhKarshenas.Name
            Item.SubItems(19).Text = SaveIteme.PriceNerkhKarshenas
            Item.SubItems(20).Text = SaveIteme.PriceNerkhSabetKarshenas
            Item.SubItems(21).Text = SaveIteme.Description
            Item.SubItems(22).Text = SaveIteme.Foroshande.Persons.TelNumber1
            Item.SubItems(23).Text = SaveIteme.Foroshande.Persons.TelNumber2
            Item.SubItems(24).Text = SaveIteme.Foroshande.Persons.Mobil
            Item.SubItems(25).Text = SaveIteme.Foroshande.Persons.FaxNumber
            Item.SubItems(26).Text = SaveIteme.Foroshande.Persons.Address
            Item.SubItems(27).Text = SaveIteme.Kharidar.TelNumber1
            Item.SubItems(28).Text = SaveIteme.Kharidar.TelNumber2
            Item.SubItems(29).Text = SaveIteme.Kharidar.Mobil
            Item.SubItems(30).Text = SaveIteme.Kharidar.FaxNumber
            Item.SubItems(31).Text = SaveIteme.Kharidar.Address
            If SaveIteme.UserEditor IsNot DBNull.Value Then
                Item.SubItems(32).Text = (SaveIteme.UserEditor)
            Else
                Item.SubItems(32).Text = ""
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' The function is declared with no return type and no Return statement, so it returns Nothing.
    ''' Errors are shown to the user instead of being passed to the caller.
    ''' </summary>
    Private Function UpdateUserEditorForSabtePhone(ByVal Id As String, ByVal UserEditor As Object)
        Dim com As New SqlCommand

        Dim con As New SqlConnection
        Try
            ' A new connection is built and opened on every call, and it is closed on both the
            ' success path and the failure path.
            con.ConnectionString = ConnStr
            com.CommandType = CommandType.StoredProcedure
            com.Connection = con
            con.Open()
            With com
                .CommandText = "UpdateUserEditorForSabtePhone"
                ' @Id is typed Decimal but receives trimmed text, which ADO.NET converts when the
                ' command runs. Text that is not numeric therefore fails inside ExecuteNonQuery
                ' and ends in the catch.
                .Parameters.Add("@Id", SqlDbType.Decimal)
                .Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
                .Parameters("@Id").Value = Trim(GetSetProperties.Id)
                ' UserEditor is passed through as given, including DBNull.Value, into a
                ' VarChar(50) parameter.
                .Parameters("@UserEditor").Value = UserEditor
                .ExecuteNonQuery()
            End With
            con.Close()

        Catch ex As Exception
            ' Shows the exception message together with a fixed error text.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Closes the connection when an exception skipped the Close above, for example when
            ' Open succeeded but ExecuteNonQuery threw.
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        End Try
    End Function
End Class
