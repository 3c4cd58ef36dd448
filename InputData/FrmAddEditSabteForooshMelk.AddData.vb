' Saves one property sale by running the InsertSabteMelk stored procedure through a single command
' built from the form's controls, the facility and buyer save items, and a collection of extra
' appraiser calculations. The steps run in a fixed order. Fixed parameters are declared first
' without values. Numbered parameters are then added for each extra appraiser, followed by the fee
' totals and two output parameters. Values are filled in by name, and the command runs on a
' freshly opened connection. The two ids it returns are stored in the IdSabteMelk and IdSanad
' fields and passed back in the result object. Any exception inside the Try is shown in an error
' dialog and turned into a failed result, and Finally hands back the result and closes the
' connection.
Imports WinCreatorComponent
Imports RequireClass
Imports System.Collections.ObjectModel

Partial Public Class FrmAddEditSabteForooshMelk
    Inherits WinCreatorComponent.FrmWithOperation

    ''' <summary>
    ''' sv1 supplies the facility id and the seller (through sv1.Persons), and sv2 supplies the
    ''' buyer. On success the result's Obj holds the new record id; on a caught exception Obj is
    ''' Nothing and Result is False.
    ''' </summary>
    Public Overloads Function AddData(ByVal sv1 As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem, _
                                      ByVal sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, _
                                      ByVal ArrOfSVKarshenasCalc2 As Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc), _
                                      ByVal IdAmlakOperation As RequireClass.CssEnum.ShareCssEnum.AmlakOperation) As RequireClass.ResultBack.PublicResultBackProfessional

        '///بازخواني اطلاعات وارد شده
        Dim SvNerkhForoshande As SaveItem.PublicNerkhSaveItem = CType(Me.txtNerkhForoshande.Tag, SaveItem.PublicNerkhSaveItem)
        ' These casts run before the Try, so a Tag holding another type raises
        ' InvalidCastException out of the method. An empty Tag yields Nothing, which fails only
        ' later, inside the Try, when its Id is read under a ticked check box.
        Dim SvNerkhKharidar As SaveItem.PublicNerkhSaveItem = CType(Me.txtNerkhKharidar.Tag, SaveItem.PublicNerkhSaveItem)
        Dim SvNerkhKarshenas As SaveItem.PublicNerkhKarshenasSaveItem = CType(Me.txtNerkhKarshenas.Tag, SaveItem.PublicNerkhKarshenasSaveItem)

        '///تعريف پارامتر هاي برگشتي
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBackProfessional
        '///تنظيمات پاسخ دهي به رخدادهاي نرم افزار
        Dim Cmd As New SqlClient.SqlCommand
        ' The connection is created here but opened only just before execution, so a failure while
        ' building parameters never leaves a connection open.
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cn
            ' Every parameter name added below must match a parameter of this procedure. The
            ' values are assigned later by name through Parameters.Item, so a name mismatch raises
            ' at that lookup.
            Cmd.CommandText = "InsertSabteMelk"
            Cmd.Parameters.Add("@IdFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdRahgiri", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)
            Cmd.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            Cmd.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@PriceSabt", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceVamSabt", SqlDbType.Decimal)
            '*********************************
            Cmd.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)
            '*********************************
            Cmd.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)
            '*********************************
            Cmd.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)
            '*********************************
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Description5", SqlDbType.VarChar, 200)
            '*********************************
            Cmd.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@IdOperation", SqlDbType.Decimal)
            ' The enum value is stored directly and converted to decimal when the command
            ' executes.
            Cmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation
            '///بررسي رخدادهاي فرم
            Dim i As Integer = 2

            ' The totals start from the main appraiser's boxes only when their check boxes are
            ' ticked; an unticked box counts as zero. Empty or non-numeric text in a ticked box
            ' fails the whole save through the Catch.
            Dim SumPriceNerkhKarshenas As Decimal = If(Me.CheckKarshenasNerkh.Checked, Convert.ToDecimal(Trim(Me.UltraMskPriceNerkhKarshenas.Text)), 0D)
            Dim SumPriceNerkhSabetKarshenas As Decimal = If(Me.CheckKarshenasSabet.Checked, Convert.ToDecimal(Trim(Me.UltraMskSabetKarshenas.Text)), 0D)

            ' Each extra appraiser gets its own set of parameters, suffixed with i starting at 2,
            ' while the main appraiser uses the unsuffixed names. For example, three items produce
            ' suffixes 2, 3 and 4, so the procedure must accept that many numbered parameters. An
            ' empty collection adds none and leaves the totals at the main appraiser's values.
            For Each sv As Global.RequireClass.SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                Cmd.Parameters.Add("@IdKarshenas" + i.ToString, SqlDbType.Decimal).Value = sv.IdKarshenas
                Cmd.Parameters.Add("@IdNerkhKarshenas" + i.ToString, SqlDbType.Decimal).Value = sv.IdNerkhKarshenas
                Cmd.Parameters.Add("@PriceNerkhKarshenas" + i.ToString, SqlDbType.Decimal).Value = sv.PriceNerkhKarshenas
                Cmd.Parameters.Add("@PriceNerkhSabetKarshenas" + i.ToString, SqlDbType.Decimal).Value = sv.PriceNerkhSabetKarshenas
                '*********************************
                Cmd.Parameters.Add("@DescriptionKarBed" + i.ToString, SqlDbType.VarChar, 200).Value = "قرارداد " + Me.TxtShomare.Text + _
                                                                                                     " مورخه " + Me.txtDate.Text + _
                                                                                                     " و كد رهگيري " + Me.TxtIdRahgiri.Text + _
                                                                                                     " خريدار " + sv2.FN_LN + _
                                                                                                     " فروشنده " + sv1.Persons.FN_LN + _
                                                                                                     " كارشناس " + sv.KarshenasName
                ' Both numbered description parameters receive the same text. It is built from the
                ' contract number, date, tracking code, buyer, seller and this appraiser's name. A
                ' Size of 200 means longer text is cut to 200 characters when sent.
                Cmd.Parameters.Add("@DescriptionKarBes" + i.ToString, SqlDbType.VarChar, 200).Value = "قرارداد " + Me.TxtShomare.Text + _
                                                                                                     " مورخه " + Me.txtDate.Text + _
                                                                                                     " و كد رهگيري " + Me.TxtIdRahgiri.Text + _
                                                                                                     " خريدار " + sv2.FN_LN + _
                                                                                                     " فروشنده " + sv1.Persons.FN_LN + _
                                                                                                     " كارشناس " + sv.KarshenasName
                ' Example: main appraiser ticked with 100 and extras of 50 and 30 gives a rate
                ' total of 180.
                SumPriceNerkhKarshenas += sv.PriceNerkhKarshenas
                SumPriceNerkhSabetKarshenas += sv.PriceNerkhSabetKarshenas
                i += 1
            Next

            ' The totals are added only after the loop, so they include every appraiser in the
            ' collection.
            Cmd.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = SumPriceNerkhKarshenas
            Cmd.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = SumPriceNerkhSabetKarshenas

            ' Both outputs start at zero and are read back only after ExecuteNonQuery.
            Dim Param11 As New SqlClient.SqlParameter
            Param11.Direction = ParameterDirection.Output
            Param11.ParameterName = "@IdSabtemelkOut"
            Param11.DbType = DbType.Decimal
            Cmd.Parameters.Add(Param11)
            Dim Param111 As New SqlClient.SqlParameter
            Param111.Direction = ParameterDirection.Output
            Param111.ParameterName = "@IdSanadOut"
            Param111.DbType = DbType.Decimal
            Cmd.Parameters.Add(Param111)
            ' Trim turns the ids into strings, and ADO.NET converts them to decimal when the
            ' command executes. Non-numeric text therefore fails at execution and is reported
            ' through the Catch.
            Cmd.Parameters.Item("@IdFacilityHome").Value = Trim(sv1.Id)
            Cmd.Parameters.Item("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            Cmd.Parameters.Item("@IdPersonsKharidar").Value = Trim(sv2.Id)
            Cmd.Parameters.Item("@IdRahgiri").Value = Trim(Me.TxtIdRahgiri.Text)
            ' Tag is read late-bound here, so an empty or wrong Tag on the appraiser box raises
            ' inside the Try and fails the save.
            Cmd.Parameters.Item("@IdKarshenas").Value = Trim(Me.txtKarshenas.Tag.Id)
            ' The date text from the form goes through ClassDateTime.miladi before it is sent as a
            ' DateTime.
            Cmd.Parameters.Item("@DateSabt").Value = New ClassDateTime().miladi(Me.txtDate.Text)
            Cmd.Parameters.Item("@ShomareSabt").Value = Trim(Me.TxtShomare.Text)
            Cmd.Parameters.Item("@PriceSabt").Value = Trim(Me.UltraMskPriceKol.Text)
            Cmd.Parameters.Item("@PriceVamSabt").Value = Trim(Me.UltraMskPriceVam.Text)

            '*******************************

            If Me.CheckForoshandeNerkh.Checked = True Then
                ' A ticked rate box sends the rate id taken from the text box's Tag together with
                ' the typed price.
                Cmd.Parameters.Item("@IdNerkhForoshande").Value = Trim(SvNerkhForoshande.Id)
                Cmd.Parameters.Item("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(Me.UltraMskPriceNerkhForoshande.Text))
            Else
                ' Unticked sends no rate id (DBNull) and a zero price.
                Cmd.Parameters.Item("@IdNerkhForoshande").Value = DBNull.Value
                Cmd.Parameters.Item("@PriceNerkhForoshande").Value = 0
            End If

            If Me.CheckForoshandeSabet.Checked = True Then
                ' The fixed amount depends only on its own check box, independent of the rate
                ' check box above it.
                Cmd.Parameters.Item("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(Me.UltraMskSabetForooshande.Text))
            Else
                Cmd.Parameters.Item("@PriceNerkhSabetForoshande").Value = 0
            End If

            '*******************************
            If Me.CheckKharidarNerkh.Checked = True Then
                Cmd.Parameters.Item("@IdNerkhKharidar").Value = Trim(SvNerkhKharidar.Id)
                ' The buyer's amounts go in as trimmed text and are converted to decimal only when
                ' the command executes.
                Cmd.Parameters.Item("@PriceNerkhKharidar").Value = Trim(Me.UltraMskPriceNerkhKharidar.Text)
            Else
                Cmd.Parameters.Item("@IdNerkhKharidar").Value = DBNull.Value
                Cmd.Parameters.Item("@PriceNerkhKharidar").Value = 0
            End If

            If Me.CheckKharidarSabet.Checked = True Then
                Cmd.Parameters.Item("@PriceNerkhSabetKharidar").Value = Trim(Me.UltraMskSabetKharidar.Text)
            Else
                Cmd.Parameters.Item("@PriceNerkhSabetKharidar").Value = 0
            End If
            '*******************************
            If Me.CheckKarshenasNerkh.Checked = True Then
                Cmd.Parameters.Item("@IdNerkhKarshenas").Value = Trim(SvNerkhKarshenas.Id)
                ' This is the same conversion of the same box that seeded SumPriceNerkhKarshenas,
                ' so the single value and the total agree.
                Cmd.Parameters.Item("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(Me.UltraMskPriceNerkhKarshenas.Text))
            Else
                Cmd.Parameters.Item("@IdNerkhKarshenas").Value = DBNull.Value
                Cmd.Parameters.Item("@PriceNerkhKarshenas").Value = 0
            End If

            If Me.CheckKarshenasSabet.Checked = True Then
                Cmd.Parameters.Item("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(Me.UltraMskSabetKarshenas.Text))
            Else
                Cmd.Parameters.Item("@PriceNerkhSabetKarshenas").Value = 0
            End If
            '*******************************
            Cmd.Parameters.Item("@Description").Value = Trim(Me.txtDesc.Text)
            ' Description1 through Description5 are generated texts rather than user input.
            ' Description1 names the seller and Description2 names the buyer, each with the
            ' contract number, date and tracking code.
            Cmd.Parameters.Item("@Description1").Value = "خريد از " + sv1.Persons.FN_LN + _
                                                         " طي قرارداد شماره " + Me.TxtShomare.Text + _
                                                         " مورخه " + Me.txtDate.Text + _
                                                         " و كد رهگيري " + Me.TxtIdRahgiri.Text
            Cmd.Parameters.Item("@Description2").Value = "فروش به " + sv2.FN_LN + _
                                                       " طي قرارداد شماره " + Me.TxtShomare.Text + _
                                                       " مورخه " + Me.txtDate.Text + _
                                                       " و كد رهگيري " + Me.TxtIdRahgiri.Text
            ' Description3 and Description4 carry identical text and include the main appraiser's
            ' name as shown in txtKarshenas. Description5 leaves the appraiser out.
            Cmd.Parameters.Item("@Description3").Value = "قرارداد " + Me.TxtShomare.Text + _
                                                        " مورخه " + Me.txtDate.Text + _
                                                        " و كد رهگيري " + Me.TxtIdRahgiri.Text + _
                                                        " خريدار " + sv2.FN_LN + _
                                                        " فروشنده " + sv1.Persons.FN_LN + _
                                                        " كارشناس " + Me.txtKarshenas.Text
            Cmd.Parameters.Item("@Description4").Value = "قرارداد " + Me.TxtShomare.Text + _
                                                         " مورخه " + Me.txtDate.Text + _
                                                         " و كد رهگيري " + Me.TxtIdRahgiri.Text + _
                                                         " خريدار " + sv2.FN_LN + _
                                                         " فروشنده " + sv1.Persons.FN_LN + _
                                                         " كارشناس " + Me.txtKarshenas.Text
            Cmd.Parameters.Item("@Description5").Value = "قرارداد " + Me.TxtShomare.Text + _
                                                       " مورخه " + Me.txtDate.Text + _
                                                       " و كد رهگيري " + Me.TxtIdRahgiri.Text + _
                                                       " خريدار " + sv2.FN_LN + _
                                                       " فروشنده " + sv1.Persons.FN_LN

            ' The value comes from the form's GetSetNewSalId member.
            Cmd.Parameters.Item("@IdSal").Value = Me.GetSetNewSalId
            ' Today's date is sent as a short date string for the DateTime parameter. SDate is
            ' derived from that same stored value, so both parameters describe the same day.
            Cmd.Parameters.Item("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Cmd.Parameters.Item("@SDate").Value = New ClassDateTime().GetshamsiHistory(Cmd.Parameters.Item("@MDate").Value)
            Cmd.Parameters.Item("@UserName").Value = GetSetUserName
            Cmd.Parameters.Item("@UserEditor").Value = DBNull.Value
            Cmd.Parameters.Item("@IdOperation").Value = Me.IdOperation
            ' Output parameters get a starting value of zero before execution.
            Cmd.Parameters.Item("@IdSabtemelkOut").Value = 0
            Cmd.Parameters.Item("@IdSanadOut").Value = 0
            Cn.Open()
            Cmd.ExecuteNonQuery()

            ' The returned ids are kept in the form's fields, so other code on the form can use
            ' them after a successful save.
            Me.IdSabteMelk = Cmd.Parameters.Item("@IdSabtemelkOut").Value
            Me.IdSanad = Cmd.Parameters.Item("@IdSanadOut").Value

            ' Result and ResultError are set only after the command has executed and both output
            ' ids were read.
            ResultBack.Obj = IdSabteMelk
            ResultBack.Result = True
            ResultBack.ResultError = False
            ' On success the connection is closed here; the check in Finally covers the paths that
            ' fail after Open.
            Cn.Close()
            '///////////////////////////نتيجه اجرا
        Catch ex As Exception
            '///اعلام پيغام خطا
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ثبت فروش ملك با شكست روبه رو گرديد.")
            '///برگرداندن نتيجه
            ResultBack.Obj = Nothing
            ' The Catch covers every step inside the Try, from number conversions to the database
            ' call, and the caller sees only this failed result.
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            '///برگرداندن نتيجه
            AddData = ResultBack
            '///بررسي بسته شدن اتصال
            If Cn.State = ConnectionState.Open Then
                ' The connection is still open only when an exception occurred between Open and
                ' the Close on the success path.
                Cn.Close()
            End If
        End Try
    End Function

End Class
