' Updates a recorded phone sale by calling the UpdateSabtePhone stored procedure with values taken
' from the form's controls and from the phone, buyer and extra-appraiser items passed in. EditData
' declares the fixed parameters and adds a numbered parameter group for each extra appraiser while
' totalling appraiser fees. It then fills the remaining values, builds the description texts and
' runs the command once. The old phone and buyer ids come from GetSetProperties, so that must hold
' the record being edited before the call. It returns True when the command runs, and on any
' exception it shows an error box and returns False.
Imports System.Data.SqlClient
Imports DialogDescription.Show
Imports RequireClass
Partial Public Class FrmAddEditSabteForooshPhone
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' sv1 supplies the new phone, and its Persons member is sent as the seller; sv2 is the buyer.
    ''' ArrOfSVKarshenasCalc2 holds the appraisers beyond the main one chosen on the form.
    ''' </summary>
    Public Function EditData(Id As Decimal, IdSanad As Decimal, sv1 As SaveItem.PublicPhoneSaveItem, sv2 As SaveItem.PublicPersonsSaveItem, ArrOfSVKarshenasCalc2 As ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc), IdAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation) As Boolean
        Dim result As New ResultBack.PublicResultBackProfessional
        Dim cm As New SqlCommand
        Dim cn As New SqlClient.SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn
            cm.CommandText = "UpdateSabtePhone"
            ' These parameters are declared without values and filled further down by name, so
            ' each name must match one the procedure accepts, or execution fails.
            cm.Parameters.Add("@Id", SqlDbType.Decimal)
            cm.Parameters.Add("@IdSanad", SqlDbType.Decimal)

            cm.Parameters.Add("@IdPhoneOld", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPhone", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPersonsOld", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            cm.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)
            cm.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            cm.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            cm.Parameters.Add("@PriceSabt", SqlDbType.Decimal)

            cm.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)
            cm.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)
            cm.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)

            cm.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description5", SqlDbType.VarChar, 200)

            cm.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            cm.Parameters.Add("@MDate", SqlDbType.DateTime)
            cm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            cm.Parameters.Add("@IdOperation", SqlDbType.Decimal)

            cm.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation

            'Karshenas
            Dim i As Integer = 2
            ' The totals start from the main appraiser's checked rate and fixed fee, then add each extra
            ' appraiser's fees. For example, a main rate of 1000 with extras of 200 and 300 gives
            ' @SumAllPriceNerkhKarshenas = 1500. CDec throws on non-numeric text, which ends in
            ' the Catch.
            Dim SumAllPriceNerkhKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, CDec(UltraMskPriceNerkhKarshenas.Text), 0D), SumAllPriceNerkhSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, CDec(UltraMskSabetKarshenas.Text), 0D)
            For Each itm1 As SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                cm.Parameters.Add("@IdKarshenas" & i, SqlDbType.Decimal).Value = itm1.IdKarshenas
                cm.Parameters.Add("@IdNerkhKarshenas" & i, SqlDbType.Decimal).Value = itm1.IdNerkhKarshenas
                cm.Parameters.Add("@PriceNerkhKarshenas" & i, SqlDbType.Decimal).Value = itm1.PriceNerkhKarshenas
                cm.Parameters.Add("@PriceNerkhSabetKarshenas" & i, SqlDbType.Decimal).Value = itm1.PriceNerkhSabetKarshenas
                ' Both numbered description texts are built identically per appraiser, and text
                ' longer than the 200-character parameter size is cut when sent.
                cm.Parameters.Add("@DescriptionKarBed" & i, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & itm1.KarshenasName
                cm.Parameters.Add("@DescriptionKarBes" & i, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & itm1.KarshenasName
                SumAllPriceNerkhKarshenas += itm1.PriceNerkhKarshenas
                SumAllPriceNerkhSabetKarshenas += itm1.PriceNerkhSabetKarshenas
                i += 1
            Next
            ' The totals are added only after the loop so that they include every extra appraiser.
            cm.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhKarshenas
            cm.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhSabetKarshenas

            ' Trim turns the numeric ids into strings, and the Decimal parameter type converts
            ' them back when the command runs.
            cm.Parameters("@Id").Value = Trim(Id)
            cm.Parameters("@IdSanad").Value = Trim(IdSanad)

            ' The old ids are read from GetSetProperties rather than from the arguments, so the
            ' procedure receives both the previous phone and buyer and the new ones.
            cm.Parameters("@IdPhoneOld").Value = Trim(GetSetProperties.Foroshande.Id)
            cm.Parameters("@IdPhone").Value = Trim(sv1.Id)
            cm.Parameters("@IdPersonsOld").Value = Trim(GetSetProperties.Kharidar.Id)
            cm.Parameters("@IdPersons").Value = Trim(sv2.Id)
            cm.Parameters("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            ' The buyer id is sent twice, as @IdPersons and as @IdPersonsKharidar.
            cm.Parameters("@IdPersonsKharidar").Value = Trim(sv2.Id)
            ' Tag is read late-bound, so a text box with no Tag throws here and the method returns
            ' False through the Catch.
            cm.Parameters("@IdKarshenas").Value = Trim(txtKarshenas.Tag.Id)
            cm.Parameters("@DateSabt").Value = New ClassDateTime().miladi(txtDate.Text)
            cm.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)
            cm.Parameters("@PriceSabt").Value = Trim(UltraMskPriceKol.Text)

            ' Each checkbox decides whether a rate applies. Unchecked sends a null rate id and a
            ' price of 0, and checked reads the rate id from the text box Tag and the price from
            ' the masked box.
            If CheckForoshandeNerkh.Checked = True Then
                cm.Parameters("@IdNerkhForoshande").Value = Trim(txtNerkhForoshande.Tag.Id)
                cm.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                cm.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                cm.Parameters("@PriceNerkhForoshande").Value = 0
            End If
            If CheckForoshandeSabet.Checked = True Then
                cm.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text))
            Else
                cm.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If
            If CheckKharidarNerkh.Checked = True Then
                cm.Parameters("@IdNerkhKharidar").Value = Trim(txtNerkhKharidar.Tag.Id)
                ' The buyer's prices go in as trimmed text and are converted to Decimal only at
                ' execution, unlike the seller's prices, which are converted here.
                cm.Parameters("@PriceNerkhKharidar").Value = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                cm.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                cm.Parameters("@PriceNerkhKharidar").Value = 0
            End If
            If CheckKharidarSabet.Checked = True Then
                cm.Parameters("@PriceNerkhSabetKharidar").Value = Trim(UltraMskSabetKharidar.Text)
            Else
                cm.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If
            ' The main appraiser's price text was already parsed for the running total above, so a
            ' bad value would have failed there first.
            If CheckKarshenasNerkh.Checked = True Then
                cm.Parameters("@IdNerkhKarshenas").Value = Convert.ToDecimal(Trim(txtNerkhKarshenas.Tag.Id))
                cm.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                cm.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                cm.Parameters("@PriceNerkhKarshenas").Value = 0
            End If

            If CheckKarshenasSabet.Checked = True Then
                cm.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text))
            Else
                cm.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If

            cm.Parameters("@Description").Value = Trim(txtDesc.Text)

            ' Description1 and Description2 record the purchase from the seller and the sale to
            ' the buyer. Description3 and Description4 carry the same contract text with the main
            ' appraiser's name, and Description5 omits the appraiser.
            cm.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text
            cm.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text
            cm.Parameters("@Description3").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            cm.Parameters("@Description4").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            cm.Parameters("@Description5").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN

            cm.Parameters("@IdSal").Value = GetSetNewSalId
            ' MDate is today's short date as text in the current culture. SDate is derived from
            ' that stored value, so MDate must be assigned first.
            cm.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            cm.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(cm.Parameters("@MDate").Value)
            cm.Parameters("@UserName").Value = GetSetUserName

            ' The operation id is the entry at index 3 of ArrOfOperationSoftWare, and a shorter
            ' list throws here.
            cm.Parameters("@IdOperation").Value = OperationSoftWare.ArrOfOperationSoftWare(3).Id

            ' The connection is opened only after every value is set, so conversion errors in the
            ' steps above never leave it open.
            cn.Open()
            cm.ExecuteNonQuery()
            EditData = True

            ' The success path closes the connection here, and the Finally block covers the paths
            ' where an exception skipped this line.
            cn.Close()
        Catch ex As Exception
            ' The caller sees only False, while the exception text is shown to the user with a
            ' fixed failure heading.
            EditData = False
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ويرايش ثبت فروش تلفن با شكست روبه رو گرديد.")
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

End Class
