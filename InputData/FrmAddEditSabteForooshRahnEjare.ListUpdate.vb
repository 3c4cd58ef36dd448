' Refreshes one list row and its attached record from the form's current inputs, and writes an
' editor value to the database through a stored procedure. UpdateDirectItem takes the record from
' the row's Tag, copies seller, buyer and expert data from three passed save items, and reads
' prices and rate choices from the form controls. It then builds combined phone strings and
' rewrites sub-item columns 1 to 37 from the record. Any exception makes it return False, and
' fields set before the failure stay set. UpdateUserEditorForSabteRahnEjare opens its own
' connection on each call and reports errors in a message box rather than to its caller.
Imports DialogDescription
Imports WinCreatorComponent
Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Item.Tag must hold a PublicSabteRahnEjareSaveItem, and the row needs at least 38 sub-items.
    ''' Sv1, its Persons member, Sv2 and Sv3 must all be set. Otherwise the first access throws, and
    ''' the Catch turns that into False.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Sv1 As RequireClass.SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem, ByVal Sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, ByVal Sv3 As RequireClass.SaveItem.PublicKarshenasSaveItem) As Boolean
        Dim sh As RequireClass.SaveItem.PublicSabteRahnEjareSaveItem
        Try
            sh = Item.Tag

            ' The seller side takes the property's Id and address from Sv1 and the owner's details
            ' from Sv1.Persons, so the display columns below read seller data through
            ' Foroshande.Persons.
            sh.Foroshande.Id = Sv1.Id
            sh.Foroshande.AddressMelk = sv1.AddressMelk

            sh.Foroshande.Persons.Id = sv1.Persons.Id
            sh.Foroshande.Persons.Name = Sv1.Persons.Name
            sh.Foroshande.Persons.Family = Sv1.Persons.Family
            sh.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            sh.Foroshande.Persons.Address = Sv1.Persons.Address
            sh.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            sh.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            sh.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            sh.Foroshande.Persons.Mobil = Sv1.Persons.Mobil

            sh.Kharidar.Id = sv2.Id
            sh.Kharidar.Name = sv2.Name
            sh.Kharidar.Family = sv2.Family
            sh.Kharidar.FN_LN = sv2.FN_LN
            sh.Kharidar.Address = sv2.Address
            sh.Kharidar.TelNumber1 = sv2.TelNumber1
            sh.Kharidar.TelNumber2 = sv2.TelNumber2
            sh.Kharidar.FaxNumber = sv2.FaxNumber
            sh.Kharidar.Mobil = sv2.Mobil

            sh.Karshenas.Id = sv3.Id
            sh.Karshenas.Name = sv3.Name
            sh.Karshenas.Family = sv3.Family
            sh.Karshenas.FN_LN = sv3.FN_LN


            ' Mask texts are trimmed before assignment. If an empty or unparsable text fails to
            ' convert, the exception ends the method with False.
            sh.PriceSabtRahn = Trim(UltraMskPriceKol.Text)
            sh.PriceSabtEjare = Trim(UltraMskPriceKolEjare.Text)

            'قیمت نرخ های ثبت شده
            If CheckForoshandeNerkh.Checked = True Then
                ' The rate textbox's Tag holds the chosen rate object, read late-bound through Id
                ' and Name. When the box is unchecked, the id, name and price are zeroed so that a
                ' cleared rate keeps no earlier values.
                sh.NerkhForoshande.Id = txtNerkhForoshande.Tag.Id
                sh.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                sh.PriceNerkhForoshande = Trim(UltraMskPriceNerkhForoshande.Text)
            Else
                sh.NerkhForoshande.Id = Decimal.Zero
                sh.NerkhForoshande.Name = ""
                sh.PriceNerkhForoshande = Decimal.Zero
            End If
            If CheckForoshandeNerkhEjare.Checked = True Then
                ' The displayed text of the textbox becomes Kasr, while SoratKasr and MakhrajKasr
                ' come from the object in its Tag.
                sh.NerkhForoshandeEjare.Id = txtNerkhForoshandeEjare.Tag.Id
                sh.NerkhForoshandeEjare.SoratKasr = txtNerkhForoshandeEjare.Tag.SoratKasr
                sh.NerkhForoshandeEjare.MakhrajKasr = txtNerkhForoshandeEjare.Tag.MakhrajKasr
                sh.NerkhForoshandeEjare.Kasr = txtNerkhForoshandeEjare.Text
            Else
                ' When unchecked, SoratKasr and MakhrajKasr reset to one rather than zero, and
                ' Kasr is emptied.
                sh.NerkhForoshandeEjare.Id = Decimal.Zero
                sh.NerkhForoshandeEjare.SoratKasr = Decimal.One
                sh.NerkhForoshandeEjare.MakhrajKasr = Decimal.One
                sh.NerkhForoshandeEjare.Kasr = ""
            End If

            ' The price is copied whether or not the checkbox above is ticked, and unlike the
            ' other prices it is not trimmed.
            sh.PriceNerkhForoshandeEjare = UltraMskPriceNerkhForoshandeEjare.Text
            'قیمت های نرخ درست شده
            If CheckForoshandeSabet.Checked = True Then
                ' A fixed price is kept only when its checkbox is ticked. Otherwise it is stored
                ' as zero.
                sh.PriceNerkhSabetForoshande = Trim(UltraMskSabetForooshande.Text)
            Else
                sh.PriceNerkhSabetForoshande = Decimal.Zero
            End If

            'قیمت نرخ های ثبت شده
            If CheckKharidarNerkh.Checked = True Then
                sh.NerkhKharidar.Id = txtNerkhKharidar.Tag.Id
                sh.NerkhKharidar.Name = txtNerkhKharidar.Tag.Name
                sh.PriceNerkhKharidar = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                sh.NerkhKharidar.Id = decimal.Zero
                sh.NerkhKharidar.Name = ""
                sh.PriceNerkhKharidar = Decimal.Zero
            End If

            If CheckKharidarNerkhEjare.Checked = True Then
                sh.NerkhKharidarEjare.Id = txtNerkhKharidarEjare.Tag.Id
                sh.NerkhKharidarEjare.SoratKasr = txtNerkhKharidarEjare.Tag.SoratKasr
                sh.NerkhKharidarEjare.MakhrajKasr = txtNerkhKharidarEjare.Tag.MakhrajKasr
                sh.NerkhKharidarEjare.Kasr = txtNerkhKharidarEjare.Text
            Else
                sh.NerkhKharidarEjare.Id = decimal.Zero
                sh.NerkhKharidarEjare.SoratKasr = Decimal.One
                sh.NerkhKharidarEjare.MakhrajKasr = Decimal.One
                sh.NerkhKharidarEjare.Kasr = ""
            End If

            sh.PriceNerkhKharidarEjare = UltraMskPriceNerkhKharidarEjare.Text
            'قیمت های نرخ درست شده

            If CheckKharidarSabet.Checked = True Then
                sh.PriceNerkhSabetKharidar = Trim(UltraMskSabetKharidar.Text)
            Else
                sh.PriceNerkhSabetKharidar = Decimal.Zero
            End If

            'قیمت های نرخ ثبت شده
            If CheckKarshenasNerkh.Checked = True Then
                sh.NerkhKarshenas.Id = txtNerkhKarshenas.Tag.Id
                sh.NerkhKarshenas.Name = txtNerkhKarshenas.Tag.Name
                sh.PriceNerkhKarshenas = Trim(UltraMskPriceNerkhKarshenas.Text)
            Else
                sh.NerkhKarshenas.Id = Decimal.Zero
                sh.NerkhKarshenas.Name = ""
                sh.PriceNerkhKarshenas = Decimal.Zero
            End If
            If CheckKarshenasSabet.Checked = True Then
                sh.PriceNerkhSabetKarshenas = Trim(UltraMskSabetKarshenas.Text)
            Else
                sh.PriceNerkhSabetKarshenas = Decimal.Zero
            End If

            ' The typed date is converted with miladi for storage, and column 2 below converts it
            ' back with GetshamsiHistory for display.
            sh.DateSabt = New RequireClass.ClassDateTime().miladi(Trim(txtDate.Text))


            sh.ShomareSabt = Trim(TxtShomare.Text)

            sh.Description = Trim(txtDesc.Text)

            ' The editor is cleared to DBNull here, so the check before column 37 takes its
            ' empty-text branch.
            sh.UserEditor = System.DBNull.Value

            ' The first of these three branches that matches is used. If TelNumber1 is empty,
            ' TelNumber2 is used even when it is also empty, which gives "". If only TelNumber2 is
            ' empty, TelNumber1 is used. With both present, "111" and "222" become "111,222".
            If sh.Kharidar.TelNumber1 = "" Then
                sh.TelKharidar = sh.Kharidar.TelNumber2

            ElseIf sh.Kharidar.TelNumber2 = "" Then
                sh.TelKharidar = sh.Kharidar.TelNumber1

            ElseIf sh.Kharidar.TelNumber1 <> "" And sh.Kharidar.TelNumber2 <> "" Then
                sh.TelKharidar = sh.Kharidar.TelNumber1 & "," & sh.Kharidar.TelNumber2
            End If


            ' The same phone rule is applied to the seller's person record.
            If sh.Foroshande.Persons.TelNumber1 = "" Then
                sh.TelForoshande = sh.Foroshande.Persons.TelNumber2

            ElseIf sh.Foroshande.Persons.TelNumber2 = "" Then
                sh.TelForoshande = sh.Foroshande.Persons.TelNumber1

            ElseIf sh.Foroshande.Persons.TelNumber1 <> "" And sh.Foroshande.Persons.TelNumber2 <> "" Then
                sh.TelForoshande = sh.Foroshande.Persons.TelNumber1 & "," & sh.Foroshande.Persons.TelNumber2
            End If


            ' Each sub-item index must match the list view's column order. A row with fewer
            ' sub-items throws, and the method returns False.
            Item.SubItems(1).Text = sh.IdSanad
            Item.SubItems(2).Text = New RequireClass.ClassDateTime().GetshamsiHistory(sh.DateSabt)
            Item.SubItems(3).Text = sh.Foroshande.Id
            Item.SubItems(4).Text = sh.Foroshande.Persons.Name
            Item.SubItems(5).Text = sh.Foroshande.Persons.Family
            Item.SubItems(6).Text = sh.Foroshande.AddressMelk
            Item.SubItems(7).Text = sh.Kharidar.Name
            Item.SubItems(8).Text = sh.Kharidar.Family

            Item.SubItems(9).Text = sh.ShomareSabt
            Item.SubItems(10).Text = sh.PriceSabtRahn
            Item.SubItems(11).Text = sh.PriceSabtEjare
            Item.SubItems(12).Text = sh.Karshenas.FN_LN

            Item.SubItems(13).Text = sh.NerkhForoshande.Name
            Item.SubItems(14).Text = sh.PriceNerkhForoshande
            Item.SubItems(15).Text = sh.NerkhForoshandeEjare.Kasr
            Item.SubItems(16).Text = sh.PriceNerkhForoshandeEjare
            Item.SubItems(17).Text = sh.PriceNerkhSabetForoshande
            Item.SubItems(18).Text = sh.NerkhKharidar.Name
            Item.SubItems(19).Text = sh.PriceNerkhKharidar
            Item.SubItems(20).Text = sh.NerkhKharidarEjare.Kasr
            Item.SubItems(21).Text = sh.PriceNerkhKharidarEjare
            Item.SubItems(22).Text = sh.PriceNerkhSabetKharidar
            Item.SubItems(23).Text = sh.NerkhKarshenas.Name
            Item.SubItems(24).Text = sh.PriceNerkhKarshenas
            Item.SubItems(25).Text = sh.PriceNerkhSabetKarshenas

            Item.SubItems(26).Text = sh.Description
            Item.SubItems(27).Text = sh.Foroshande.Persons.TelNumber1
            Item.SubItems(28).Text = sh.Foroshande.Persons.TelNumber2
            Item.SubItems(29).Text = sh.Foroshande.Persons.Mobil
            Item.SubItems(30).Text = sh.Foroshande.Persons.FaxNumber
            Item.SubItems(31).Text = sh.Foroshande.Persons.Address

            Item.SubItems(32).Text = sh.Kharidar.TelNumber1
            Item.SubItems(33).Text = sh.Kharidar.TelNumber2
            Item.SubItems(34).Text = sh.Kharidar.Mobil
            Item.SubItems(35).Text = sh.Kharidar.FaxNumber
            Item.SubItems(36).Text = sh.Kharidar.Address
            If Not sh.UserEditor Is DBNull.Value Then

                Item.SubItems(37).Text = sh.UserEditor
            Else
                Item.SubItems(37).Text = ""
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function UpdateUserEditorForSabteRahnEjare(ByVal Id As String, ByVal UserEditor As [Object])

        Dim cmd As New SqlClient.SqlCommand
        Dim conn As New SqlClient.SqlConnection
        Try
            ' ConnStr must be set before the call. A new connection and command are created on
            ' each call and are not shared.
            conn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = conn
            conn.Open()

            cmd.CommandText = "UpdateUserEditorForSabteRahNEjare"
            ' @Id is declared as Decimal, so the trimmed text is converted when the command runs.
            ' @UserEditor is limited to 50 characters.
            cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            cmd.Parameters("@Id").Value = Trim(Me.GetSetProperties.Id)
            ' Passing DBNull.Value here stores SQL NULL in the editor field.
            cmd.Parameters("@UserEditor").Value = UserEditor

            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            ' Failures are shown to the user rather than rethrown, so the caller gets no sign that
            ' the update failed.
            ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' This close runs only when an exception skipped the close above, so the connection is
            ' never left open.
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Function


End Class
