' Copies edited loan-registration data from the form into the record stored on a ListView row, and
' refreshes that row's columns. UpdateDirectItem takes its seller, buyer and expert details from
' three passed-in records. Its prices, optional rates, date, registration number and description
' come from the form's controls. It rebuilds the joined phone strings and rewrites every display
' column from the updated record. UpdateUserEditorForSabteVam is separate: it runs a stored
' procedure that sets the editor user for the registration whose id is held in GetSetProperties.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form

#Region "Variable"
#End Region

#Region "Controls"
#End Region

#Region "Function"
    ''' <summary>
    ''' Returns True when the row was fully refreshed and False on any exception. A failure can come
    ''' from a Tag of the wrong type, a rate textbox whose Tag lacks Id or Name, or a ListView row
    ''' with fewer than 33 subitems.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Sv1 As RequireClass.SaveItem.PublicVamSaveItem, ByVal Sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, ByVal Sv3 As RequireClass.SaveItem.PublicKarshenasSaveItem) As Boolean
        Try
            ' The row's Tag must hold a PublicSabteVamSaveItem; every later step reads and writes
            ' through this record.
            Dim SaveItem As RequireClass.SaveItem.PublicSabteVamSaveItem = Item.Tag
            SaveItem.Foroshande.Id = Sv1.Id
            SaveItem.Foroshande.PriceVam = Sv1.PriceVam
            SaveItem.Foroshande.Persons.Id = Sv1.Persons.Id
            SaveItem.Foroshande.Persons.Name = Sv1.Persons.Name
            SaveItem.Foroshande.Persons.Family = Sv1.Persons.Family
            SaveItem.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            SaveItem.Foroshande.Persons.Address = Sv1.Persons.Address
            SaveItem.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            SaveItem.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            SaveItem.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            SaveItem.Foroshande.Persons.Mobil = Sv1.Persons.Mobil
            SaveItem.Foroshande.PriceVam = Sv1.PriceVam

            SaveItem.Kharidar.Id = Sv2.Id
            SaveItem.Kharidar.Name = Sv2.Name
            SaveItem.Kharidar.Family = Sv2.Family
            SaveItem.Kharidar.FN_LN = Sv2.FN_LN
            SaveItem.Kharidar.Address = Sv2.Address
            SaveItem.Kharidar.TelNumber1 = Sv2.TelNumber1
            SaveItem.Kharidar.TelNumber2 = Sv2.TelNumber2
            SaveItem.Kharidar.FaxNumber = Sv2.FaxNumber
            SaveItem.Kharidar.Mobil = Sv2.Mobil

            SaveItem.Karshenas.Id = Sv3.Id
            SaveItem.Karshenas.Name = Sv3.Name
            SaveItem.Karshenas.Family = Sv3.Family
            SaveItem.Karshenas.FN_LN = Sv3.FN_LN

            ' Prices are stored as the trimmed text of the masked controls, so any mask formatting
            ' left in the text is kept.
            SaveItem.PriceSabt = Trim(UltraMskPriceKol.Text)
            ' Each checkbox decides whether its rate is recorded. When checked, the rate's Id and
            ' Name are read late-bound from the textbox Tag, so that Tag must already hold the
            ' chosen rate object. When unchecked, the Id and price become Nothing and the name
            ' becomes empty, which shows as blank columns below.
            If CheckForoshandeNerkh.Checked = True Then
                SaveItem.NerkhForoshande.Id = txtNerkhForoshande.Tag.Id
                SaveItem.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                SaveItem.PriceNerkhForoshande = Trim(UltraMskPriceNerkhForoshande.Text)
            Else
                SaveItem.NerkhForoshande.Id = Nothing
                SaveItem.NerkhForoshande.Name = ""
                SaveItem.PriceNerkhForoshande = Nothing
            End If
            ' The fixed-rate price follows the same checked-or-Nothing rule, independently of the
            ' percentage rate above it.
            If CheckForoshandeSabet.Checked = True Then
                SaveItem.PriceNerkhSabetForoshande = Trim(UltraMskSabetForooshande.Text)
            Else
                SaveItem.PriceNerkhSabetForoshande = Nothing
            End If
            If CheckKharidarNerkh.Checked = True Then
                SaveItem.NerkhKharidar.Id = txtNerkhKharidar.Tag.Id
                SaveItem.NerkhKharidar.Name = txtNerkhKharidar.Tag.Name
                SaveItem.PriceNerkhKharidar = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                SaveItem.NerkhKharidar.Id = Nothing
                SaveItem.NerkhKharidar.Name = ""
                SaveItem.PriceNerkhKharidar = Nothing
            End If
            If CheckKharidarSabet.Checked = True Then
                SaveItem.PriceNerkhSabetKharidar = Trim(UltraMskSabetKharidar.Text)
            Else
                SaveItem.PriceNerkhSabetKharidar = Nothing
            End If

            If CheckKarshenasNerkh.Checked = True Then
                SaveItem.NerkhKarshenas.Id = txtNerkhKarshenas.Tag.Id
                SaveItem.NerkhKarshenas.Name = txtNerkhKarshenas.Tag.Name
                SaveItem.PriceNerkhKarshenas = Trim(UltraMskPriceNerkhKarshenas.Text)
            Else
                SaveItem.NerkhKarshenas.Id = Nothing
                SaveItem.NerkhKarshenas.Name = ""
                SaveItem.PriceNerkhKarshenas = Nothing
            End If
            If CheckKarshenasSabet.Checked = True Then
                SaveItem.PriceNerkhSabetKarshenas = Trim(UltraMskSabetKarshenas.Text)
            Else
                SaveItem.PriceNerkhSabetKarshenas = Nothing
            End If

            ' The typed date is converted by ClassDateTime.miladi before storing; it is converted
            ' back with GetshamsiHistory for column 2.
            SaveItem.DateSabt = (New RequireClass.ClassDateTime).miladi(Trim(txtDate.Text))
            SaveItem.ShomareSabt = Trim(TxtShomare.Text)
            SaveItem.Description = Trim(txtDesc.Text)
            ' The editor is cleared here; UpdateUserEditorForSabteVam is the method that sends an
            ' editor value to the database.
            SaveItem.UserEditor = DBNull.Value

            ' Builds one display phone string for the buyer. For example, TelNumber1 "" and
            ' TelNumber2 "222" give "222", and "111" with "" gives "111". "111" with "222" gives
            ' "111,222". Both empty gives "".
            If SaveItem.Kharidar.TelNumber1 = "" Then
                SaveItem.TelKharidar = SaveItem.Kharidar.TelNumber2
            ElseIf SaveItem.Kharidar.TelNumber2 = "" Then
                SaveItem.TelKharidar = SaveItem.Kharidar.TelNumber1
            ElseIf SaveItem.Kharidar.TelNumber1 <> "" And SaveItem.Kharidar.TelNumber2 <> "" Then
                SaveItem.TelKharidar = SaveItem.Kharidar.TelNumber1 & "," & SaveItem.Kharidar.TelNumber2
            End If


            ' The same joining rule applied to the seller's two numbers.
            If SaveItem.Foroshande.Persons.TelNumber1 = "" Then
                SaveItem.TelForoshande = SaveItem.Foroshande.Persons.TelNumber2
            ElseIf SaveItem.Foroshande.Persons.TelNumber2 = "" Then
                SaveItem.TelForoshande = SaveItem.Foroshande.Persons.TelNumber1
            ElseIf SaveItem.Foroshande.Persons.TelNumber1 <> "" And SaveItem.Foroshande.Persons.TelNumber2 <> "" Then
                SaveItem.TelForoshande = SaveItem.Foroshande.Persons.TelNumber1 & "," & SaveItem.Foroshande.Persons.TelNumber2
            End If

            ' The column order here must match the ListView's column layout. Subitem 0 is not
            ' touched, and subitems 1 to 32 are overwritten in full from the record.
            Item.SubItems(1).Text = SaveItem.IdSanad
            ' The stored converted date is turned back into display text, so the column shows the
            ' value after the round trip rather than the raw textbox text.
            Item.SubItems(2).Text = (New RequireClass.ClassDateTime).GetshamsiHistory(SaveItem.DateSabt)
            Item.SubItems(3).Text = SaveItem.Foroshande.Id
            Item.SubItems(4).Text = SaveItem.Foroshande.Persons.Name
            Item.SubItems(5).Text = SaveItem.Foroshande.Persons.Family
            Item.SubItems(6).Text = SaveItem.Foroshande.PriceVam
            Item.SubItems(7).Text = SaveItem.Kharidar.Name
            Item.SubItems(8).Text = SaveItem.Kharidar.Family
            Item.SubItems(9).Text = SaveItem.ShomareSabt
            Item.SubItems(10).Text = SaveItem.PriceSabt
            Item.SubItems(11).Text = SaveItem.Karshenas.FN_LN
            Item.SubItems(12).Text = SaveItem.NerkhForoshande.Name
            Item.SubItems(13).Text = SaveItem.PriceNerkhForoshande
            Item.SubItems(14).Text = SaveItem.PriceNerkhSabetForoshande
            Item.SubItems(15).Text = SaveItem.NerkhKharidar.Name
            Item.SubItems(16).Text = SaveItem.PriceNerkhKharidar
            Item.SubItems(17).Text = SaveItem.PriceNerkhSabetKharidar
            Item.SubItems(18).Text = SaveItem.NerkhKarshenas.Name
            Item.SubItems(19).Text = SaveItem.PriceNerkhKarshenas
            Item.SubItems(20).Text = SaveItem.PriceNerkhSabetKarshenas
            Item.SubItems(21).Text = SaveItem.Description
            Item.SubItems(22).Text = SaveItem.Foroshande.Persons.TelNumber1
            Item.SubItems(23).Text = SaveItem.Foroshande.Persons.TelNumber2
            Item.SubItems(24).Text = SaveItem.Foroshande.Persons.Mobil
            Item.SubItems(25).Text = SaveItem.Foroshande.Persons.FaxNumber
            Item.SubItems(26).Text = SaveItem.Foroshande.Persons.Address
            Item.SubItems(27).Text = SaveItem.Kharidar.TelNumber1
            Item.SubItems(28).Text = SaveItem.Kharidar.TelNumber2
            Item.SubItems(29).Text = SaveItem.Kharidar.Mobil
            Item.SubItems(30).Text = SaveItem.Kharidar.FaxNumber
            Item.SubItems(31).Text = SaveItem.Kharidar.Address
            ' Because UserEditor was set to DBNull.Value above, this check writes an empty string
            ' into column 32.
            If SaveItem.UserEditor IsNot DBNull.Value Then
                Item.SubItems(32).Text = SaveItem.UserEditor
            Else
                Item.SubItems(32).Text = ""
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Executes the UpdateUserEditorForSabteVam stored procedure on a connection built from
    ''' ConnStr. Errors are reported to the user through DialogDescription rather than thrown to the
    ''' caller.
    ''' </summary>
    Private Function UpdateUserEditorForSabteVam(ByVal Id As String, ByVal UserEditor As Object)
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Conn
            ' The connection is opened before the command text and parameters are set; nothing is
            ' sent until ExecuteNonQuery.
            Conn.Open()
            Cmd.CommandText = "UpdateUserEditorForSabteVam"
            ' @Id is typed Decimal, so the trimmed text assigned below must convert to a number
            ' when the command runs, or the Catch block shows the error.
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            ' The id is taken from GetSetProperties.Id, not from the Id argument.
            Cmd.Parameters("@Id").Value = Trim(GetSetProperties.Id)
            ' UserEditor is passed through as an Object, so DBNull.Value can be sent to store a
            ' database null.
            Cmd.Parameters("@UserEditor").Value = UserEditor

            Cmd.ExecuteNonQuery()
            Conn.Close()
        Catch ex As Exception
            ' Shows the exception message together with a fixed caption text; the error is not
            ' rethrown.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' The Finally block closes the connection if an exception was raised while it was
            ' open.
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try
    End Function
#End Region
End Class
