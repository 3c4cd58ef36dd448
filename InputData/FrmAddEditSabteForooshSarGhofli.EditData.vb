' Saves edits to an existing SarGhofli sale record by running the stored procedure
' UpdateSabteSarGhofli once, with values taken from the form's controls, two save items and a
' collection of extra appraisers. EditData first declares the fixed parameters without values. It
' then adds a numbered group of parameters for each extra appraiser and the two appraiser totals,
' and after that fills the fixed parameters by name. The old seller and buyer ids come from
' GetSetProperties. The year, user name and connection string come from shared properties. Any
' exception, including failed text-to-number conversions, is caught, shown in a dialog and turned
' into a False result.
Imports RequireClass.CssEnum
Partial Public Class FrmAddEditSabteForooshSarGhofli
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when ExecuteNonQuery finishes without an exception. Id and IdSanad pick
    ''' the record to update. sv1 supplies the new SarGhofli id and the seller person, and sv2
    ''' supplies the buyer.
    ''' </summary>
    Public Function EditData(
                   ByVal Id As Decimal,
                   ByVal IdSanad As Decimal,
                   ByVal sv1 As RequireClass.SaveItem.PublicSarGhofliSaveItem,
                   ByVal sv2 As RequireClass.SaveItem.PublicPersonsSaveItem,
                   ByVal ArrOfSVKarshenasCalc2 As ObjectModel.Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc),
                   ByVal IdAmlakOperation As ShareCssEnum.AmlakOperation
                   ) As Boolean
        Dim opResult2 As New RequireClass.ResultBack.PublicResultBackProfessional
        ' Command and connection are created before the Try so that the Finally block can still
        ' check the connection's state after a failure.
        Dim Cmd As New SqlClient.SqlCommand
        Dim Con As New SqlClient.SqlConnection
        Try
            Con.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Con
            Cmd.CommandText = "UpdateSabteSarGhofli"
            ' These parameters get no value here; each is filled by name further down, so every
            ' name must match both the procedure and the later assignments.
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdSanad", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdSarGhofliOld", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdSarGhofli", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersonsOld", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)
            Cmd.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            Cmd.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@PriceSabt", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description5", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@IdOperation", SqlDbType.Decimal)
            ' The enum member is stored as its numeric value in the Decimal parameter.
            Cmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation

            ' The unnumbered parameters hold the main appraiser, so extra appraisers are numbered
            ' from 2: with two items the loop adds @IdKarshenas2 and @IdKarshenas3, and likewise
            ' for the other fields.
            Dim K As Integer = 2

            ' The totals start from the main appraiser's boxes when their check boxes are on, else
            ' from 0. The loop then adds each extra appraiser, so 100 + 20 + 30 gives 150. CDec
            ' throws on empty text.
            Dim SumAllPriceNerkhKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, CDec(UltraMskPriceNerkhKarshenas.Text), 0D)
            Dim SumAllPriceNerkhSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, CDec(UltraMskSabetKarshenas.Text), 0D)

            ' An empty collection adds no numbered parameters, and the totals then equal the main
            ' appraiser's values alone.
            For Each item As RequireClass.SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                Cmd.Parameters.Add("@IdKarshenas" & K, SqlDbType.Decimal).Value = item.IdKarshenas
                Cmd.Parameters.Add("@IdNerkhKarshenas" & K, SqlDbType.Decimal).Value = item.IdNerkhKarshenas
                Cmd.Parameters.Add("@PriceNerkhKarshenas" & K, SqlDbType.Decimal).Value = item.PriceNerkhKarshenas
                Cmd.Parameters.Add("@PriceNerkhSabetKarshenas" & K, SqlDbType.Decimal).Value = item.PriceNerkhSabetKarshenas
                ' The Bed and Bes texts are built identically from contract number, date, buyer,
                ' seller and this appraiser's name.
                Cmd.Parameters.Add("@DescriptionKarBed" & K, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & item.KarshenasName
                Cmd.Parameters.Add("@DescriptionKarBes" & K, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & item.KarshenasName
                SumAllPriceNerkhKarshenas += item.PriceNerkhKarshenas
                SumAllPriceNerkhSabetKarshenas += item.PriceNerkhSabetKarshenas
                K += 1
            Next

            ' The totals are added only after the loop, because they include every extra
            ' appraiser.
            Cmd.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhKarshenas
            Cmd.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhSabetKarshenas

            ' Most values are passed as trimmed strings; ADO.NET converts them to the declared
            ' Decimal type when the command runs, so non-numeric text fails at execution and lands
            ' in the Catch.
            Cmd.Parameters("@Id").Value = Trim(CStr(Id))
            Cmd.Parameters("@IdSanad").Value = Trim(IdSanad)
            ' Old ids from GetSetProperties are sent next to the new ids from sv1 and sv2; both
            ' @IdPersons and @IdPersonsKharidar receive sv2.Id.
            Cmd.Parameters("@IdSarGhofliOld").Value = Trim(GetSetProperties.Foroshande.Id)
            Cmd.Parameters("@IdSarGhofli").Value = Trim(sv1.Id)
            Cmd.Parameters("@IdPersonsOld").Value = Trim(GetSetProperties.Kharidar.Id)
            Cmd.Parameters("@IdPersons").Value = Trim(sv2.Id)
            Cmd.Parameters("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            Cmd.Parameters("@IdPersonsKharidar").Value = Trim(sv2.Id)
            ' Tag is read late-bound, so it must hold an object with an Id member; a Tag of
            ' Nothing throws and is caught below.
            Cmd.Parameters("@IdKarshenas").Value = Trim(txtKarshenas.Tag.Id)
            ' The text date is turned into a DateTime by miladi before it is stored.
            Cmd.Parameters("@DateSabt").Value = (New RequireClass.ClassDateTime).miladi(txtDate.Text)
            Cmd.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)
            Cmd.Parameters("@PriceSabt").Value = Trim(UltraMskPriceKol.Text)

            ' With the check box off, the rate id becomes DBNull and the price 0; with it on, the
            ' Tag must carry an Id and the box must hold a number.
            If CheckForoshandeNerkh.Checked = True Then
                Cmd.Parameters("@IdNerkhForoshande").Value = Trim(txtNerkhForoshande.Tag.Id)
                Cmd.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                Cmd.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                Cmd.Parameters("@PriceNerkhForoshande").Value = 0
            End If

            If CheckForoshandeSabet.Checked = True Then
                Cmd.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text))
            Else
                Cmd.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If

            ' Unlike the seller's price, the buyer's price is passed as text and converted only
            ' when the command runs.
            If CheckKharidarNerkh.Checked = True Then
                Cmd.Parameters("@IdNerkhKharidar").Value = Trim(txtNerkhKharidar.Tag.Id)
                Cmd.Parameters("@PriceNerkhKharidar").Value = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                Cmd.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                Cmd.Parameters("@PriceNerkhKharidar").Value = 0
            End If

            If CheckKharidarSabet.Checked = True Then
                Cmd.Parameters("@PriceNerkhSabetKharidar").Value = Trim(UltraMskSabetKharidar.Text)
            Else
                Cmd.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If

            ' These are the same check boxes that seed the totals, so a main appraiser left out
            ' here also adds nothing to the totals.
            If CheckKarshenasNerkh.Checked = True Then
                Cmd.Parameters("@IdNerkhKarshenas").Value = Convert.ToDecimal(Trim(txtNerkhKarshenas.Tag.Id))
                Cmd.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                Cmd.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                Cmd.Parameters("@PriceNerkhKarshenas").Value = 0
            End If

            If CheckKarshenasSabet.Checked = True Then
                Cmd.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal((Trim(UltraMskSabetKarshenas.Text)))
            Else
                Cmd.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If

            Cmd.Parameters("@Description").Value = Trim(txtDesc.Text)
            ' Description1 to Description5 repeat the contract number and date; only 3 and 4 name
            ' the main appraiser, and 5 names no appraiser.
            Cmd.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text
            Cmd.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text
            Cmd.Parameters("@Description3").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            Cmd.Parameters("@Description4").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            Cmd.Parameters("@Description5").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN

            Cmd.Parameters("@IdSal").Value = GetSetNewSalId
            ' MDate must be set first, because SDate below is computed from this parameter's
            ' value.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)

            Cmd.Parameters("@SDate").Value = (New RequireClass.ClassDateTime).GetshamsiHistory(Cmd.Parameters("@MDate").Value)

            Cmd.Parameters("@UserName").Value = GetSetUserName

            ' The operation id is taken from a fixed entry at index 4 of the operation list.
            Cmd.Parameters("@IdOperation").Value = RequireClass.OperationSoftWare.ArrOfOperationSoftWare(4).Id

            ' The connection opens only after every parameter is filled, so a conversion error
            ' above never leaves a connection open.
            Con.Open()

            Cmd.ExecuteNonQuery()

            EditData = True

            ' This close runs only on success; if ExecuteNonQuery throws, the Finally block closes
            ' the connection instead.
            Con.Close()
        Catch ex As Exception
            Dim error1 As Exception
            error1 = ex
            EditData = False
            ' The dialog shows the exception message under a fixed Persian caption; the caller
            ' sees only the False result.
            DialogDescription.Show.ErrorMsgBox(error1.Message, True, "ثبت اطلاعات مربوط به ويرايش ثبت فروش سرقفلي با شكست روبه رو گرديد.")
        Finally
            ' Closing is skipped when the connection never opened, for example when a conversion
            ' failed before Con.Open.
            If Con.State = ConnectionState.Open Then
                Con.Close()
            End If
        End Try
    End Function

End Class
