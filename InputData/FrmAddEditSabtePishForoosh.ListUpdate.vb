' Refreshes an edited pre-sale record and its row in the list view, and records the editor of a
' record in the database. UpdateDirectItem fills the record held in a ListViewItem's Tag from
' three passed save items and from the form's checkboxes, masked price editors and text boxes. It
' then builds combined phone strings and rewrites subitems 1 to 33 of the row from that record.
' UpdateUserEditorForSabtePishForoosh runs a stored procedure on its own connection, built from
' ConnStr, with the record id taken from GetSetProperties.Id.
Imports System.Data.SqlClient
Imports RequireClass
Imports RequireClass.SaveItem
Imports RequireClass.ClassSabtePishForoosh
Imports System.Linq.Expressions
Partial Public Class FrmAddEditSabtePishForoosh
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once every field and column is written. Any exception returns False instead of
    ''' propagating, for example a Tag of another type, a row with fewer than 34 subitems, a nested
    ''' object that is Nothing, or price text that cannot convert to the property's type.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Sv1 As PublicPishForooshStaticSaveItem, ByVal Sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, Sv3 As PublicKarshenasSaveItem) As Boolean
        Try
            Dim SabtePishForooshSave As PublicSabtePishForooshSaveItem
            ' The record comes from the row's Tag, so the row must have been built with a
            ' PublicSabtePishForooshSaveItem there; otherwise the cast throws and the method
            ' returns False.
            SabtePishForooshSave = CType(Item.Tag, PublicSabtePishForooshSaveItem)
            ' Seller data is copied field by field into the existing Foroshande and
            ' Foroshande.Persons objects, so both must already be non-Nothing on the tagged
            ' record.
            SabtePishForooshSave.Foroshande.Id = Sv1.Id
            SabtePishForooshSave.Foroshande.AddressMelk = Sv1.AddressMelk
            SabtePishForooshSave.Foroshande.Persons.Id = Sv1.Persons.Id
            SabtePishForooshSave.Foroshande.Persons.Name = Sv1.Persons.Name
            SabtePishForooshSave.Foroshande.Persons.Family = Sv1.Persons.Family
            SabtePishForooshSave.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            SabtePishForooshSave.Foroshande.Persons.Address = Sv1.Persons.Address
            SabtePishForooshSave.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            SabtePishForooshSave.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            SabtePishForooshSave.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            SabtePishForooshSave.Foroshande.Persons.Mobil = Sv1.Persons.Mobil
            ' Buyer fields come from Sv2 in the same way; Kharidar itself must already exist.
            SabtePishForooshSave.Kharidar.Id = Sv2.Id
            SabtePishForooshSave.Kharidar.Name = Sv2.Name
            SabtePishForooshSave.Kharidar.Family = Sv2.Family
            SabtePishForooshSave.Kharidar.FN_LN = Sv2.FN_LN
            SabtePishForooshSave.Kharidar.Address = Sv2.Address
            SabtePishForooshSave.Kharidar.TelNumber1 = Sv2.TelNumber1
            SabtePishForooshSave.Kharidar.TelNumber2 = Sv2.TelNumber2
            SabtePishForooshSave.Kharidar.FaxNumber = Sv2.FaxNumber
            SabtePishForooshSave.Kharidar.Mobil = Sv2.Mobil
            ' Only the id and the three name fields are taken for the expert.
            SabtePishForooshSave.Karshenas.Id = Sv3.Id
            SabtePishForooshSave.Karshenas.Name = Sv3.Name
            SabtePishForooshSave.Karshenas.Family = Sv3.Family
            SabtePishForooshSave.Karshenas.FN_LN = Sv3.FN_LN
            ' The trimmed masked text is assigned as is, so Visual Basic's implicit conversion to
            ' the property's type applies here; text that will not convert throws and lands in the
            ' Catch.
            SabtePishForooshSave.PriceSabt = Trim(UltraMskPriceKol.Text)
            SabtePishForooshSave.PriceVamSabt = Trim(UltraMskPriceVam.Text)
            ' Each party has an optional rate, with id and name from the lookup box's Tag plus a
            ' price, and an optional fixed amount. An unchecked box resets these to 0 and "", so
            ' values from an earlier edit do not stay in the record or the row.
            If CheckForoshandeNerkh.Checked = True Then
                ' Tag is read late-bound, so it must hold an object with Id and Name from an
                ' earlier selection; a Nothing Tag throws and the method returns False.
                SabtePishForooshSave.NerkhForoshande.Id = txtNerkhForoshande.Tag.Id
                SabtePishForooshSave.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                SabtePishForooshSave.PriceNerkhForoshande = Trim(UltraMskPriceNerkhForoshande.Text)
            Else
                SabtePishForooshSave.NerkhForoshande.Id = 0
                SabtePishForooshSave.NerkhForoshande.Name = ""
                SabtePishForooshSave.PriceNerkhForoshande = 0
            End If
            If CheckForoshandeSabet.Checked = True Then
                SabtePishForooshSave.PriceNerkhSabetForoshande = Trim(UltraMskSabetForooshande.Text)
            Else
                SabtePishForooshSave.PriceNerkhSabetForoshande = 0
            End If
            If CheckKharidarNerkh.Checked = True Then
                SabtePishForooshSave.NerkhKharidar.Id = txtNerkhKharidar.Tag.Id
                SabtePishForooshSave.NerkhKharidar.Name = txtNerkhKharidar.Tag.Name
                SabtePishForooshSave.PriceNerkhKharidar = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                SabtePishForooshSave.NerkhKharidar.Id = 0
                SabtePishForooshSave.NerkhKharidar.Name = ""
                SabtePishForooshSave.PriceNerkhKharidar = 0
            End If
            If CheckKharidarSabet.Checked = True Then
                SabtePishForooshSave.PriceNerkhSabetKharidar = Trim(UltraMskSabetKharidar.Text)
            Else
                SabtePishForooshSave.PriceNerkhSabetKharidar = 0
            End If
            If CheckKarshenasNerkh.Checked = True Then
                SabtePishForooshSave.NerkhKarshenas.Id = txtNerkhKarshenas.Tag.Id
                SabtePishForooshSave.NerkhKarshenas.Name = txtNerkhKarshenas.Tag.Name
                SabtePishForooshSave.PriceNerkhKarshenas = Trim(UltraMskPriceNerkhKarshenas.Text)
            Else
                SabtePishForooshSave.NerkhKarshenas.Id = 0
                SabtePishForooshSave.NerkhKarshenas.Name = ""
                SabtePishForooshSave.PriceNerkhKarshenas = 0
            End If
            If CheckKarshenasSabet.Checked = True Then
                SabtePishForooshSave.PriceNerkhSabetKarshenas = Trim(UltraMskSabetKarshenas.Text)
            Else
                SabtePishForooshSave.PriceNerkhSabetKarshenas = 0
            End If
            SabtePishForooshSave.DateSabt = New ClassDateTime().miladi(Trim(txtDate.Text))
            SabtePishForooshSave.ShomareSabt = Trim(TxtShomare.Text)
            SabtePishForooshSave.Description = Trim(txtDesc.Text)
            SabtePishForooshSave.UserEditor = DBNull.Value
            ' Builds one buyer phone string. If TelNumber1 is "", TelNumber2 is used even when it
            ' is empty too. "111" with "" gives "111". "111" with "222" gives "111,222". The last
            ' condition holds whenever it is reached.
            If SabtePishForooshSave.Kharidar.TelNumber1 = "" Then
                SabtePishForooshSave.TelKharidar = SabtePishForooshSave.Kharidar.TelNumber2

            ElseIf SabtePishForooshSave.Kharidar.TelNumber2 = "" Then
                SabtePishForooshSave.TelKharidar = SabtePishForooshSave.Kharidar.TelNumber1

            ElseIf SabtePishForooshSave.Kharidar.TelNumber1 <> "" And SabtePishForooshSave.Kharidar.TelNumber2 <> "" Then
                SabtePishForooshSave.TelKharidar = SabtePishForooshSave.Kharidar.TelNumber1 & "," & SabtePishForooshSave.Kharidar.TelNumber2


            End If

            ' Same rule for the seller's phones, taken from Foroshande.Persons.
            If SabtePishForooshSave.Foroshande.Persons.TelNumber1 = "" Then
                SabtePishForooshSave.TelForoshande = SabtePishForooshSave.Foroshande.Persons.TelNumber2

            ElseIf SabtePishForooshSave.Foroshande.Persons.TelNumber2 = "" Then
                SabtePishForooshSave.TelForoshande = SabtePishForooshSave.Foroshande.Persons.TelNumber1

            ElseIf SabtePishForooshSave.Foroshande.Persons.TelNumber1 <> "" And SabtePishForooshSave.Foroshande.Persons.TelNumber2 <> "" Then
                SabtePishForooshSave.TelForoshande = SabtePishForooshSave.Foroshande.Persons.TelNumber1 & "," & SabtePishForooshSave.Foroshande.Persons.TelNumber2

            End If

            ' Column positions are fixed from 1 to 33 and must match the list view's column order;
            ' subitem 0, the item text, is left unchanged. Numeric values become text through
            ' implicit conversion.
            Item.SubItems(1).Text = SabtePishForooshSave.IdSanad
            Item.SubItems(2).Text = New ClassDateTime().GetshamsiHistory(SabtePishForooshSave.DateSabt)
            Item.SubItems(3).Text = SabtePishForooshSave.Foroshande.Id
            Item.SubItems(4).Text = SabtePishForooshSave.Foroshande.Persons.Name
            Item.SubItems(5).Text = SabtePishForooshSave.Foroshande.Persons.Family
            Item.SubItems(6).Text = SabtePishForooshSave.Foroshande.AddressMelk
            Item.SubItems(7).Text = SabtePishForooshSave.Kharidar.Name
            Item.SubItems(8).Text = SabtePishForooshSave.Kharidar.Family
            Item.SubItems(9).Text = SabtePishForooshSave.ShomareSabt
            Item.SubItems(10).Text = SabtePishForooshSave.PriceSabt
            Item.SubItems(11).Text = SabtePishForooshSave.PriceVamSabt
            Item.SubItems(12).Text = SabtePishForooshSave.Karshenas.FN_LN
            Item.SubItems(13).Text = SabtePishForooshSave.NerkhForoshande.Name
            Item.SubItems(14).Text = SabtePishForooshSave.PriceNerkhForoshande
            Item.SubItems(15).Text = SabtePishForooshSave.PriceNerkhSabetForoshande
            Item.SubItems(16).Text = SabtePishForooshSave.NerkhKharidar.Name
            Item.SubItems(17).Text = SabtePishForooshSave.PriceNerkhKharidar
            Item.SubItems(18).Text = SabtePishForooshSave.PriceNerkhSabetKharidar
            Item.SubItems(19).Text = SabtePishForooshSave.NerkhKarshenas.Name
            Item.SubItems(20).Text = SabtePishForooshSave.PriceNerkhKarshenas
            Item.SubItems(21).Text = SabtePishForooshSave.PriceNerkhSabetKarshenas
            Item.SubItems(22).Text = SabtePishForooshSave.Description
            Item.SubItems(23).Text = SabtePishForooshSave.Foroshande.Persons.TelNumber1
            Item.SubItems(24).Text = SabtePishForooshSave.Foroshande.Persons.TelNumber2
            Item.SubItems(25).Text = SabtePishForooshSave.Foroshande.Persons.Mobil
            Item.SubItems(26).Text = SabtePishForooshSave.Foroshande.Persons.FaxNumber
            Item.SubItems(27).Text = SabtePishForooshSave.Foroshande.Persons.Address
            Item.SubItems(28).Text = SabtePishForooshSave.Kharidar.TelNumber1
            Item.SubItems(29).Text = SabtePishForooshSave.Kharidar.TelNumber2
            Item.SubItems(30).Text = SabtePishForooshSave.Kharidar.Mobil
            Item.SubItems(31).Text = SabtePishForooshSave.Kharidar.FaxNumber
            Item.SubItems(32).Text = SabtePishForooshSave.Kharidar.Address
            If Not SabtePishForooshSave.UserEditor Is DBNull.Value Then
                Item.SubItems(33).Text = SabtePishForooshSave.UserEditor
            Else
                Item.SubItems(33).Text = ""
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Opens a fresh connection for each call. A failure is shown through
    ''' DialogDescription.Show.ErrorMsgBox instead of being rethrown.
    ''' </summary>
    Private Function UpdateUserEditorForSabtePishForoosh(ByVal Id As String, ByVal UserEditor As Object) As Object
        Dim cmd As New SqlClient.SqlCommand
        Dim sqlcn As New SqlClient.SqlConnection
        Try
            sqlcn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = sqlcn
            sqlcn.Open()
            cmd.CommandText = "UpdateUserEditorForSabtePishForoosh"
            ' @Id is declared Decimal but is given a trimmed string; the provider converts it when
            ' the command executes, so non-numeric text fails there and reaches the message box.
            cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            cmd.Parameters("@Id").Value = Trim(GetSetProperties.Id)
            ' UserEditor is typed Object, so the caller can pass DBNull.Value to store NULL.
            cmd.Parameters("@UserEditor").Value = UserEditor
            cmd.ExecuteNonQuery()
            sqlcn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If sqlcn.State = ConnectionState.Open Then
                sqlcn.Close()
            End If
        End Try
    End Function
End Class
