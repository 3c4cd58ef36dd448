' AddData saves one loan sale through the InsertSabteVam stored procedure and returns the new sale
' id inside a result object. It reads the chosen rate records from the Tag of three text boxes and
' the amounts from masked boxes, each amount gated by a check box. It adds one numbered parameter
' set for each extra appraiser in the passed collection. Both output ids are kept in the form
' fields. On any exception inside the Try it shows an error box and returns a failed result, and
' the Finally block closes the connection in every case.
Imports DialogDescription.Show
Imports WinCreatorComponent
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports RequireClass.CssEnum
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports RequireClass.SearchItem
Imports RequireClass
Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are set only after ExecuteNonQuery succeeds, so a failed call leaves them holding the
    ''' ids from the previous successful save.
    ''' </summary>
    Dim IdSabteVam, IdSanad As [Object]

    ''' <summary>
    ''' sv1 supplies the loan id and the seller, sv2 the buyer, and the collection the extra
    ''' appraisers. On success the result carries Obj equal to the new id, Result True and
    ''' ResultError False; on failure it carries Nothing, False and True.
    ''' </summary>
    Public Function AddData(ByVal sv1 As PublicVamSaveItem, ByVal sv2 As PublicPersonsSaveItem, ByVal ArrOfSVKarshenasCalc2 As Collection(Of PublicSVKarshenasCalc), ByVal IdAmlakOperation As ShareCssEnum.AmlakOperation) As PublicResultBackProfessional

        ' These casts run before the Try, so a Tag holding some other type throws to the caller
        ' rather than into the Catch. A Tag of Nothing casts to Nothing, and each Id is read only
        ' when its rate box is checked.
        Dim sv01 As PublicNerkhSaveItem = CType(txtNerkhForoshande.Tag, PublicNerkhSaveItem)
        Dim sv02 As PublicNerkhSaveItem = CType(txtNerkhKharidar.Tag, PublicNerkhSaveItem)
        Dim sv03 As PublicNerkhKarshenasSaveItem = CType(txtNerkhKarshenas.Tag, PublicNerkhKarshenasSaveItem)

        Dim ObjRes As New PublicResultBackProfessional
        Dim Comm As New SqlCommand
        Dim Conn As New SqlConnection

        Try
            Conn.ConnectionString = ConnStr
            Comm.CommandType = CommandType.StoredProcedure
            Comm.Connection = Conn
            Comm.CommandText = "InsertSabteVam"


            ' Fixed parameters are declared here with types only and filled by name further down.
            ' Each name must match both the later lookup and the procedure's own parameter.
            Comm.Parameters.Add("@IdVam", SqlDbType.Decimal)
            Comm.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            Comm.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            Comm.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)

            Comm.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            Comm.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            Comm.Parameters.Add("@PriceSabt", SqlDbType.Decimal)


            Comm.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            Comm.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            Comm.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)

            Comm.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            Comm.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            Comm.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)

            Comm.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            Comm.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            Comm.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)

            Comm.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Comm.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            Comm.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            Comm.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            Comm.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            Comm.Parameters.Add("@Description5", SqlDbType.VarChar, 200)

            Comm.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            Comm.Parameters.Add("@MDate", SqlDbType.DateTime)
            Comm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Comm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Comm.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            Comm.Parameters.Add("@IdOperation", SqlDbType.Decimal)
            Comm.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation

            ' The main appraiser uses the unnumbered names, so the first extra appraiser gets
            ' suffix 2, as in @IdKarshenas2, and the next @IdKarshenas3. An empty collection adds
            ' no numbered parameters, and the totals then hold only the main appraiser's amounts.
            Dim j As Integer = 2
            ' The totals start from the main appraiser's amounts as sent, 0 when the box is
            ' unchecked, and then add each extra appraiser. For example, 100 plus extras of 50
            ' and 30 gives 180. An empty field fails into the Catch only when its box is checked.
            Dim SUMAllPriceNerkhKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text)), 0D)
            Dim SUMAllPriceNerkhSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text)), 0D)

            For Each sv04 As PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2

                Comm.Parameters.Add("@IdKarshenas" & j, SqlDbType.Decimal).Value = sv04.IdKarshenas
                Comm.Parameters.Add("@IdNerkhKarshenas" & j, SqlDbType.Decimal).Value = sv04.IdNerkhKarshenas
                Comm.Parameters.Add("@PriceNerkhKarshenas" & j, SqlDbType.Decimal).Value = sv04.PriceNerkhKarshenas
                Comm.Parameters.Add("@PriceNerkhSabetKarshenas" & j, SqlDbType.Decimal).Value = sv04.PriceNerkhSabetKarshenas

                ' Both per-appraiser descriptions get the same text, built from the contract
                ' number, date, buyer, seller and that appraiser's name.
                Comm.Parameters.Add("@DescriptionKarBed" & j, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & sv04.KarshenasName

                Comm.Parameters.Add("@DescriptionKarBes" & j, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & sv04.KarshenasName


                SUMAllPriceNerkhKarshenas += sv04.PriceNerkhKarshenas
                SUMAllPriceNerkhSabetKarshenas += sv04.PriceNerkhSabetKarshenas
                j += 1

            Next

            Comm.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = SUMAllPriceNerkhKarshenas
            Comm.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = SUMAllPriceNerkhSabetKarshenas

            ' The output parameters are built as separate objects because they need Output
            ' direction. Their type is set through DbType rather than SqlDbType.
            Dim IdSabteVamOut As New SqlParameter
            IdSabteVamOut.Direction = ParameterDirection.Output
            IdSabteVamOut.ParameterName = "@IdSabteVamOut"
            IdSabteVamOut.DbType = DbType.Decimal
            Comm.Parameters.Add(IdSabteVamOut)

            Dim IdSanadOut As New SqlParameter
            IdSanadOut.Direction = ParameterDirection.Output
            IdSanadOut.ParameterName = "@IdSanadOut"
            IdSanadOut.DbType = DbType.Decimal
            Comm.Parameters.Add(IdSanadOut)

            ' These ids are passed as trimmed strings into Decimal parameters, so they are
            ' converted only when the command runs. Text that is not a number then fails at
            ' ExecuteNonQuery and lands in the Catch. txtKarshenas.Tag is read late-bound, so an
            ' empty Tag also throws into the Catch.
            Comm.Parameters("@IdVam").Value = Trim(CStr(sv1.Id))
            Comm.Parameters("@IdPersonsForoshande").Value = Trim(CStr(sv1.Persons.Id))
            Comm.Parameters("@IdPersonsKharidar").Value = Trim(CStr(sv2.Id))
            Comm.Parameters("@IdKarshenas").Value = Trim(CStr(txtKarshenas.Tag.Id))


            ' The entered date text goes through ClassDateTime.miladi before it is stored as the
            ' DateTime value.
            Comm.Parameters("@DateSabt").Value = New ClassDateTime().miladi(txtDate.Text)
            Comm.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)
            Comm.Parameters("@PriceSabt").Value = Trim(UltraMskPriceKol.Text)


            ' Each party follows the same pattern. A checked rate box sends the selected rate id
            ' and the typed price, while an unchecked one sends a DBNull id and price 0. The
            ' fixed-amount box is handled on its own. Seller and appraiser amounts are converted
            ' here, before the connection opens, whereas buyer amounts stay strings until
            ' execution.
            If CheckForoshandeNerkh.Checked = True Then
                Comm.Parameters("@IdNerkhForoshande").Value = Trim(CStr(sv01.Id))
                Comm.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                Comm.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                Comm.Parameters("@PriceNerkhForoshande").Value = 0
            End If

            If CheckForoshandeSabet.Checked = True Then
                Comm.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text))
            Else
                Comm.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If


            If CheckKharidarNerkh.Checked = True Then
                Comm.Parameters("@IdNerkhKharidar").Value = Trim(CStr(sv02.Id))
                Comm.Parameters("@PriceNerkhKharidar").Value = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                Comm.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                Comm.Parameters("@PriceNerkhKharidar").Value = 0
            End If

            If CheckKharidarSabet.Checked = True Then
                Comm.Parameters("@PriceNerkhSabetKharidar").Value = Trim(UltraMskSabetKharidar.Text)
            Else
                Comm.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If


            ' These are the same main-appraiser values that seeded the totals above, so the main
            ' appraiser is sent on its own and again inside the sums.
            If CheckKarshenasNerkh.Checked = True Then
                Comm.Parameters("@IdNerkhKarshenas").Value = Trim(CStr(sv03.Id))
                Comm.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                Comm.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                Comm.Parameters("@PriceNerkhKarshenas").Value = 0
            End If

            If CheckKarshenasSabet.Checked = True Then
                Comm.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text))
            Else
                Comm.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If


            ' Only Description comes from the user. Description1 and Description2 name the seller
            ' and the buyer. Description3 and Description4 are identical and use the main
            ' appraiser's displayed text. Description5 leaves the appraiser out.
            Comm.Parameters("@Description").Value = Trim(txtDesc.Text)
            Comm.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text
            Comm.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text

            Comm.Parameters("@Description3").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            Comm.Parameters("@Description4").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text

            Comm.Parameters("@Description5").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN

            Comm.Parameters("@IdSal").Value = GetSetNewSalId
            ' Today's date is sent as a short-date string, so its conversion to DateTime depends
            ' on the current culture. The value read back on the next line is still that string,
            ' and it is passed to GetshamsiHistory.
            Comm.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Comm.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(Comm.Parameters("@MDate").Value)
            Comm.Parameters("@UserName").Value = GetSetUserName
            Comm.Parameters("@UserEditor").Value = DBNull.Value
            ' The operation id always comes from the fixed entry at index 2 of
            ' ArrOfOperationSoftWare.
            Comm.Parameters("@IdOperation").Value = OperationSoftWare.ArrOfOperationSoftWare(2).Id


            ' The output parameters start at 0, and the procedure's values replace these after
            ' execution.
            Comm.Parameters("@IdSabteVamOut").Value = 0
            Comm.Parameters("@IdSanadOut").Value = 0

            ' The connection opens only after every parameter is built, so a failure while
            ' building parameters never leaves an open connection behind.
            Conn.Open()
            Comm.ExecuteNonQuery()

            IdSabteVam = Comm.Parameters("@IdSabteVamOut").Value 'Voroodi StoredProcedure
            IdSanad = Comm.Parameters("@IdSanadOut").Value 'Voroodi StoredProcedure

            ' Only the sale id goes back to the caller; the IdSanad value stays in the form field.
            ObjRes.Obj = IdSabteVam
            ObjRes.Result = True
            ObjRes.ResultError = False

            Conn.Close()

        Catch ex As Exception
            ' The box shows the exception text together with a fixed failure caption. No partial
            ' id is returned.
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ثبت فروش وام با شكست روبه رو گرديد.")
            ObjRes.Obj = Nothing
            ObjRes.Result = False
            ObjRes.ResultError = True
        Finally
            ' Assigning the function name here sets the return value on both paths. This close
            ' covers failures that occur after Open, such as ExecuteNonQuery throwing.
            AddData = ObjRes
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Function

End Class
