' Updates an existing rahn and ejare registration by running the stored procedure
' UpdateSabteRahnEjare with values from the form's controls, the two save items passed in and a
' list of extra appraisers. It declares the fixed parameters first. It then adds numbered
' parameters for each extra appraiser, and fills the fixed ones afterwards by name. Each optional
' rate is read from its text box when its check box is set, and sent as DBNull or 0 otherwise.
' Success returns True; any exception inside the Try shows an error box and returns False. The
' Finally closes the connection if it is still open.
Imports System.Data.SqlClient

Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form


    Public Function EditData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal sv1 As RequireClass.SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem, ByVal sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, ByVal ArrOfSVKarshenasCalc2 As ObjectModel.Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc), ByVal IdAmlakOperation As RequireClass.CssEnum.ShareCssEnum.AmlakOperation) As Boolean

        ' These Tag casts run before the Try, so a Tag holding an unrelated type throws to the
        ' caller rather than returning False. A Tag of Nothing gives Nothing here, and its Id is
        ' read only when the matching check box is set.
        Dim NerkhForoshande As RequireClass.SaveItem.PublicNerkhSaveItem = txtNerkhForoshande.Tag
        Dim NerkhKharidar As RequireClass.SaveItem.PublicNerkhSaveItem = txtNerkhKharidar.Tag

        Dim NerkhEjareForoshande As RequireClass.SaveItem.PublicNerkhEjareSaveItem = txtNerkhForoshandeEjare.Tag
        Dim NerkhEjareKharidar As RequireClass.SaveItem.PublicNerkhEjareSaveItem = txtNerkhKharidarEjare.Tag

        Dim MyResult As New RequireClass.ResultBack.PublicResultBackProfessional

        ' Both objects are created outside the Try so that the Finally block can still inspect
        ' MyConnection after any failure.
        Dim cmdInsert As New SqlCommand
        Dim MyConnection As New SqlConnection
        Try
            MyConnection.ConnectionString = ConnStr
            cmdInsert.CommandType = CommandType.StoredProcedure
            cmdInsert.Connection = MyConnection
            cmdInsert.CommandText = "UpdateSabteRahnEjare"

            ' Parameters are declared here with types only and given values later by name. Every
            ' name looked up below must have been added here, or the lookup throws inside the Try.
            cmdInsert.Parameters.Add("@Id", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@IdSanad", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@IdRahnEjareFacilityHomeOld", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@IdRahnEjareFacilityHome", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@IdPersonsOld", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            cmdInsert.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)

            cmdInsert.Parameters.Add("@PriceSabtRahn", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@PriceSabtEjare", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@IdNerkhEjareForoshande", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@PriceNerkhEjareForoshande", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@IdNerkhEjareKharidar", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@PriceNerkhEjareKharidar", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            cmdInsert.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)

            cmdInsert.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            cmdInsert.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            cmdInsert.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            cmdInsert.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            cmdInsert.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            cmdInsert.Parameters.Add("@Description5", SqlDbType.VarChar, 200)

            cmdInsert.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            cmdInsert.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmdInsert.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cmdInsert.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            cmdInsert.Parameters.Add("@IdOperation", SqlDbType.Decimal)

            ' The enum value is passed as it is and converted to Decimal by the parameter when the
            ' command executes.
            cmdInsert.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation

            '___سپس اطاعات کارشناسان گزارش قیمت قرارداد را در خروجی قرار داده سپس مجموع قیمت سرقفلی تعیین شده را ارائه میدهیم

            Dim i As Integer = 2

            ' The totals start from the first appraiser's field text when its check box is set,
            ' or from 0 otherwise, then add each extra appraiser. For example, 1,000,000 in the field
            ' plus items of 500,000 and 250,000 gives @SumAllPriceNerkhKarshenas 1,750,000. Empty
            ' text under a set check box fails the Decimal conversion and ends in the Catch.
            Dim PriceSabtKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, CDec(UltraMskPriceNerkhKarshenas.Text), 0D)
            Dim PriceSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, CDec(UltraMskSabetKarshenas.Text), 0D)

            ' Each extra appraiser gets its own parameter set with a numeric suffix starting at 2,
            ' since the unsuffixed names belong to the appraiser in txtKarshenas. For example,
            ' three items add @IdKarshenas2, @IdKarshenas3 and @IdKarshenas4. An empty collection
            ' adds none, so the two sums then hold only the first appraiser's values.
            For Each arr As RequireClass.SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                cmdInsert.Parameters.Add("@IdKarshenas" & i, SqlDbType.Decimal).Value = arr.IdKarshenas
                cmdInsert.Parameters.Add("@IdNerkhKarshenas" & i, SqlDbType.Decimal).Value = arr.IdNerkhKarshenas
                cmdInsert.Parameters.Add("@PriceNerkhKarshenas" & i, SqlDbType.Decimal).Value = arr.PriceNerkhKarshenas
                cmdInsert.Parameters.Add("@PriceNerkhSabetKarshenas" & i, SqlDbType.Decimal).Value = arr.PriceNerkhSabetKarshenas

                ' The @DescriptionKarBed and @DescriptionKarBes texts are built from the same
                ' pieces: contract number, date, buyer sv2, seller sv1.Persons and this
                ' appraiser's name, so both carry identical strings.
                cmdInsert.Parameters.Add("@DescriptionKarBed" & i, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & arr.KarshenasName

                cmdInsert.Parameters.Add("@DescriptionKarBes" & i, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & arr.KarshenasName

                ' The totals accumulate the per-item prices on top of the starting values taken
                ' from the check-box fields above.
                PriceSabtKarshenas += arr.PriceNerkhKarshenas
                PriceSabetKarshenas += arr.PriceNerkhSabetKarshenas

                i = i + 1
            Next

            ' The sums are added only after the loop, so they include every item in the
            ' collection.
            cmdInsert.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = PriceSabtKarshenas
            cmdInsert.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = PriceSabetKarshenas

            ' Trim turns these numbers into strings. SqlClient converts them back to Decimal when
            ' the command executes, so a value that cannot be read fails at ExecuteNonQuery and is
            ' handled by the Catch.
            cmdInsert.Parameters("@Id").Value = Trim(Id)
            cmdInsert.Parameters("@IdSanad").Value = Trim(IdSanad)

            ' Old links come from GetSetProperties.Foroshande and GetSetProperties.Kharidar, and
            ' new ones from sv1 and sv2, so the procedure receives both the prior and the newly
            ' chosen records.
            cmdInsert.Parameters("@IdRahnEjareFacilityHomeOld").Value = Trim(GetSetProperties.Foroshande.Id)
            cmdInsert.Parameters("@IdRahnEjareFacilityHome").Value = Trim(sv1.Id)
            cmdInsert.Parameters("@IdPersonsOld").Value = Trim(GetSetProperties.Kharidar.Id)
            cmdInsert.Parameters("@IdPersons").Value = Trim(sv2.Id)

            cmdInsert.Parameters("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            ' @IdPersons and @IdPersonsKharidar both receive sv2.Id.
            cmdInsert.Parameters("@IdPersonsKharidar").Value = Trim(sv2.Id)

            ' txtKarshenas.Tag is read late-bound. A Tag of Nothing, or one without an Id member,
            ' throws here and ends in the Catch.
            cmdInsert.Parameters("@IdKarshenas").Value = Trim(txtKarshenas.Tag.Id)

            ' The text of txtDate is converted by ClassDateTime.miladi; a date it cannot convert
            ' fails inside the Try.
            cmdInsert.Parameters("@DateSabt").Value = New RequireClass.ClassDateTime().miladi(txtDate.Text)
            cmdInsert.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)

            ' The total prices are passed as trimmed text and converted to Decimal only when the
            ' command executes, so empty text fails at that point.
            cmdInsert.Parameters("@PriceSabtRahn").Value = Trim(UltraMskPriceKol.Text)
            cmdInsert.Parameters("@PriceSabtEjare").Value = Trim(UltraMskPriceKolEjare.Text)

            ' Each optional seller value follows the same rule: when checked, send the rate's Id
            ' and price; otherwise send DBNull for the Id and 0 for the price. Here
            ' Convert.ToDecimal makes bad text fail at assignment, before the connection opens.
            If CheckForoshandeNerkh.Checked Then
                cmdInsert.Parameters("@IdNerkhForoshande").Value = Trim(NerkhForoshande.Id)
                cmdInsert.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                cmdInsert.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                cmdInsert.Parameters("@PriceNerkhForoshande").Value = 0
            End If

            If CheckForoshandeNerkhEjare.Checked Then
                cmdInsert.Parameters("@IdNerkhEjareForoshande").Value = Trim(NerkhEjareForoshande.Id)
                cmdInsert.Parameters("@PriceNerkhEjareForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshandeEjare.Text))
            Else
                cmdInsert.Parameters("@IdNerkhEjareForoshande").Value = DBNull.Value
                cmdInsert.Parameters("@PriceNerkhEjareForoshande").Value = 0
            End If

            ' A fixed amount has no rate Id, so only its price is set or zeroed.
            If CheckForoshandeSabet.Checked Then
                cmdInsert.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text))
            Else
                cmdInsert.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If

            ' The buyer's values pass trimmed text without conversion, so bad text fails only at
            ' ExecuteNonQuery rather than here. Either way the result is False through the Catch.
            If CheckKharidarNerkh.Checked Then
                cmdInsert.Parameters("@IdNerkhKharidar").Value = Trim(NerkhKharidar.Id)
                cmdInsert.Parameters("@PriceNerkhKharidar").Value = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                cmdInsert.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                cmdInsert.Parameters("@PriceNerkhKharidar").Value = 0
            End If

            If CheckKharidarNerkhEjare.Checked Then
                cmdInsert.Parameters("@IdNerkhEjareKharidar").Value = Trim(NerkhEjareKharidar.Id)
                cmdInsert.Parameters("@PriceNerkhEjareKharidar").Value = Trim(UltraMskPriceNerkhKharidarEjare.Text)
            Else
                cmdInsert.Parameters("@IdNerkhEjareKharidar").Value = DBNull.Value
                cmdInsert.Parameters("@PriceNerkhEjareKharidar").Value = 0
            End If

            If CheckKharidarSabet.Checked Then
                cmdInsert.Parameters("@PriceNerkhSabetKharidar").Value = Trim(UltraMskSabetKharidar.Text)
            Else
                cmdInsert.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If

            ' This price is the same text that seeded PriceSabtKarshenas, so the unsuffixed value
            ' and the starting point of the sum always agree. txtNerkhKarshenas.Tag is read
            ' late-bound, like txtKarshenas.Tag.
            If CheckKarshenasNerkh.Checked Then
                cmdInsert.Parameters("@IdNerkhKarshenas").Value = Convert.ToDecimal(Trim(txtNerkhKarshenas.Tag.Id))
                cmdInsert.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                cmdInsert.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                cmdInsert.Parameters("@PriceNerkhKarshenas").Value = 0
            End If

            If CheckKarshenasSabet.Checked Then
                cmdInsert.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text))
            Else
                cmdInsert.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If


            cmdInsert.Parameters("@Description").Value = Trim(txtDesc.Text)

            ' Description1 names the seller from sv1.Persons and Description2 names the buyer sv2.
            ' Description3 and Description4 are identical, and Description5 leaves out the
            ' appraiser.
            cmdInsert.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text
            cmdInsert.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text
            cmdInsert.Parameters("@Description3").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            cmdInsert.Parameters("@Description4").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            cmdInsert.Parameters("@Description5").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN

            cmdInsert.Parameters("@IdSal").Value = GetSetNewSalId
            ' @MDate holds today's date as a short date string. @SDate is derived from that same
            ' parameter value, so these two lines must stay in this order.
            cmdInsert.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            cmdInsert.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(cmdInsert.Parameters("@MDate").Value)

            cmdInsert.Parameters("@UserName").Value = GetSetUserName

            ' The operation Id is taken from the entry at index 6 of ArrOfOperationSoftWare; an
            ' array shorter than seven entries throws and is caught.
            cmdInsert.Parameters("@IdOperation").Value = RequireClass.OperationSoftWare.ArrOfOperationSoftWare(6).Id

            ' The connection opens only after every parameter is filled, so a conversion failure
            ' in the steps above never opens it.
            MyConnection.Open()

            cmdInsert.ExecuteNonQuery()
            ' True is set once ExecuteNonQuery returns without throwing. The affected row count is
            ' ignored, so an update that matches no rows still returns True.
            EditData = True
            MyConnection.Close()
        Catch ex As Exception
            ' The exception text is shown with a fixed title and the method returns False; nothing
            ' is rethrown to the caller.
            EditData = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ويرايش ثبت رهن و اجاره ملك با شكست روبه رو گرديد.")
        Finally
            ' On success the connection was already closed above. This check closes it when Open
            ' succeeded but ExecuteNonQuery threw.
            If MyConnection.State = ConnectionState.Open Then MyConnection.Close()
        End Try

    End Function

End Class
