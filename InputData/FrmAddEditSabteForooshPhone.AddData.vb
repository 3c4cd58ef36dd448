' AddData saves one phone sale by running the stored procedure InsertSabtePhone on a new
' SqlConnection. It builds the parameters from three sources: the phone item (sv1) and its
' Persons, the person item sv2, and the form's controls, which include check boxes, masked amount
' boxes and rate items held in text box Tags. Each entry in the extra appraiser collection adds
' its own numbered parameter set and adds to two totals. After execution it reads two output ids
' into class-level fields and reports success or failure in the returned result object; any
' exception raised inside the Try block is caught, shown and turned into a failure result.
Imports Infragistics.Win
Imports System.Data.SqlClient
Imports RequireClass
Imports System.Collections.ObjectModel
Imports WinCreatorComponent
Imports DialogDescription.Show

Partial Public Class FrmAddEditSabteForooshPhone
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The return value is always a PublicResultBackProfessional. On success Obj holds the new
    ''' IdSabtePhone and Result is True. On any caught exception Obj is Nothing and ResultError is
    ''' True, so callers must check the flags rather than catch exceptions.
    ''' </summary>
    Public Function AddData(ByVal sv1 As SaveItem.PublicPhoneSaveItem, ByVal sv2 As SaveItem.PublicPersonsSaveItem, ByVal ArrOfSVKarshenasCalc2 As Collection(Of SaveItem.PublicSVKarshenasCalc), ByVal IdAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation) As ResultBack.PublicResultBackProfessional
        ' These Tag casts run before the Try block, so they are outside its Catch. A Tag that is
        ' Nothing gives Nothing here and only matters when the matching check box is checked
        ' below.
        Dim svnerkhforoshande As SaveItem.PublicNerkhSaveItem = CType(txtNerkhForoshande.Tag, SaveItem.PublicNerkhSaveItem)
        Dim svnerkhKharidar As SaveItem.PublicNerkhSaveItem = CType(txtNerkhKharidar.Tag, SaveItem.PublicNerkhSaveItem)
        Dim svnerkhKarshenas As SaveItem.PublicNerkhKarshenasSaveItem = CType(txtNerkhKarshenas.Tag, SaveItem.PublicNerkhKarshenasSaveItem)

        ' One result object is filled in on either path and returned at the end.
        Dim ResultBack As New ResultBack.PublicResultBackProfessional
        Dim comand As New SqlCommand
        Dim cnn As New SqlConnection

        Try

            cnn.ConnectionString = ConnStr
            comand.CommandType = CommandType.StoredProcedure
            comand.Connection = cnn

            comand.CommandText = "InsertSabtePhone"
            ' The fixed parameters are added here without values, and their values are set later
            ' by name. Each name must match exactly, or the later lookup fails and the Catch block
            ' handles it.
            comand.Parameters.Add("@IdPhone", SqlDbType.Decimal)
            comand.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            comand.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            comand.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)

            comand.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            comand.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            comand.Parameters.Add("@PriceSabt", SqlDbType.Decimal)

            comand.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            comand.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            comand.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)
            comand.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            comand.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            comand.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)
            comand.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            comand.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            comand.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)

            comand.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            comand.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            comand.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            comand.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            comand.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            comand.Parameters.Add("@Description5", SqlDbType.VarChar, 200)


            comand.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            comand.Parameters.Add("@MDate", SqlDbType.DateTime)
            comand.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            comand.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            comand.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            comand.Parameters.Add("@IdOperation", SqlDbType.Decimal)

            '------------------ New 98-01-27------------------------------------
            comand.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation
            '---------------------------------------------------------------------

            Dim J As Integer = 2
            ' Both totals start from the form's own appraiser amounts, or from 0 when the matching
            ' appraiser check box is unchecked, and then add each extra appraiser. For example, 1,000 on the
            ' form plus extras of 200 and 300 gives 1,500. Empty or non-numeric text in a checked
            ' amount fails the Decimal conversion, and the Catch block handles it.
            Dim SumAllPriceNerkhKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text)), 0D)
            Dim SumAllPriceNerkhSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text)), 0D)
            ' The form's own appraiser uses the unnumbered names, so the extras are numbered from
            ' J = 2. For example, two extras produce @IdKarshenas2 and @IdKarshenas3, each with
            ' its own rate, amount and two descriptions. An empty collection adds no numbered
            ' parameters and leaves the totals at the form's amounts.
            For Each SvKarshenasCalc As SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                comand.Parameters.Add("@IdKarshenas" + J.ToString, SqlDbType.Decimal).Value = SvKarshenasCalc.IdKarshenas
                comand.Parameters.Add("@IdNerkhKarshenas" + J.ToString, SqlDbType.Decimal).Value = SvKarshenasCalc.IdNerkhKarshenas
                comand.Parameters.Add("@PriceNerkhKarshenas" + J.ToString, SqlDbType.Decimal).Value = SvKarshenasCalc.PriceNerkhKarshenas
                comand.Parameters.Add("@PriceNerkhSabetKarshenas" + J.ToString, SqlDbType.Decimal).Value = SvKarshenasCalc.PriceNerkhSabetKarshenas
                ' DescriptionKarBed and DescriptionKarBes get identical text, built from the
                ' contract number, the date, both persons' names and this appraiser's name.
                comand.Parameters.Add("@DescriptionKarBed" + J.ToString, SqlDbType.VarChar, 200).Value = "قرارداد " + TxtShomare.Text + " مورخه " + txtDate.Text + " خريدار " + sv2.FN_LN + " فروشنده " + sv1.Persons.FN_LN + " كارشناس " + SvKarshenasCalc.KarshenasName
                comand.Parameters.Add("@DescriptionKarBes" + J.ToString, SqlDbType.VarChar, 200).Value = "قرارداد " + TxtShomare.Text + " مورخه " + txtDate.Text + " خريدار " + sv2.FN_LN + " فروشنده " + sv1.Persons.FN_LN + " كارشناس " + SvKarshenasCalc.KarshenasName
                SumAllPriceNerkhKarshenas += SvKarshenasCalc.PriceNerkhKarshenas
                SumAllPriceNerkhSabetKarshenas += SvKarshenasCalc.PriceNerkhSabetKarshenas
                J += 1
            Next

            '----------------------------------------------------------------------------------------
            comand.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhKarshenas
            ' The totals are sent next to the per-appraiser values, so the form's share also
            ' appears on its own in @PriceNerkhKarshenas and @PriceNerkhSabetKarshenas.
            comand.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhSabetKarshenas
            '----------------------------------------------------------------------------------------

            Dim ParOut As New SqlParameter
            ' Both output parameters are read back after ExecuteNonQuery and copied into the
            ' IdSabtePhone and IdSanad fields.
            ParOut.Direction = ParameterDirection.Output
            ParOut.ParameterName = "@IdSabtePhoneOut"
            ParOut.DbType = DbType.Decimal
            comand.Parameters.Add(ParOut)

            Dim ParIdSanadOut As New SqlParameter
            ParIdSanadOut.Direction = ParameterDirection.Output
            ParIdSanadOut.ParameterName = "@IdSanadOut"
            ParIdSanadOut.DbType = DbType.Decimal
            comand.Parameters.Add(ParIdSanadOut)



            ' Trim turns these ids into strings. ADO.NET converts them to Decimal when the command
            ' runs, and a failed conversion lands in the Catch block.
            comand.Parameters("@IdPhone").Value = Trim(sv1.Id)
            comand.Parameters("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            comand.Parameters("@IdPersonsKharidar").Value = Trim(sv2.Id)
            ' Reading Id from the Tag is a late-bound call on an Object. A Tag of Nothing raises
            ' an exception here, which the Catch block handles.
            comand.Parameters("@IdKarshenas").Value = Trim(txtKarshenas.Tag.Id)

            ' The entered date text goes through ClassDateTime.miladi before it is stored as
            ' @DateSabt.
            comand.Parameters("@DateSabt").Value = New ClassDateTime().miladi(txtDate.Text)
            comand.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)
            comand.Parameters("@PriceSabt").Value = Trim(UltraMskPriceKol.Text)

            ' Each rate check box follows the same pattern. When it is checked, the rate item's Id
            ' and the converted amount are sent. When it is unchecked, the Id is DBNull and the
            ' amount is 0.
            If CheckForoshandeNerkh.Checked = True Then
                comand.Parameters("@IdNerkhForoshande").Value = Trim(svnerkhforoshande.Id)
                comand.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                comand.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                comand.Parameters("@PriceNerkhForoshande").Value = 0

            End If


            ' The fixed-amount boxes carry only an amount with no rate id, and send 0 when
            ' unchecked.
            If CheckForoshandeSabet.Checked = True Then

                comand.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text))
            Else
                comand.Parameters("@PriceNerkhSabetForoshande").Value = 0


            End If


            ' Unlike the other branches, the two Kharidar amounts are passed as trimmed text. They
            ' are converted to Decimal only at execution, and a bad value still reaches the Catch
            ' block.
            If CheckKharidarNerkh.Checked = True Then
                comand.Parameters("@IdNerkhKharidar").Value = Trim(svnerkhKharidar.Id)
                comand.Parameters("@PriceNerkhKharidar").Value = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                comand.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                comand.Parameters("@PriceNerkhKharidar").Value = 0

            End If


            If CheckKharidarSabet.Checked = True Then
                comand.Parameters("@PriceNerkhSabetKharidar").Value = Trim(UltraMskSabetKharidar.Text)
            Else
                comand.Parameters("@PriceNerkhSabetKharidar").Value = 0

            End If

            ' These read the same boxes used for the starting totals, so the values agree with the
            ' form's share of @SumAllPriceNerkhKarshenas and @SumAllPriceNerkhSabetKarshenas.
            If CheckKarshenasNerkh.Checked = True Then
                comand.Parameters("@IdNerkhKarshenas").Value = Trim(svnerkhKarshenas.Id)
                comand.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                comand.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                comand.Parameters("@PriceNerkhKarshenas").Value = 0
            End If

            If CheckKarshenasSabet.Checked = True Then
                comand.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text))
            Else
                comand.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If

            comand.Parameters("@Description").Value = Trim(txtDesc.Text)
            ' All description texts repeat the contract number and date text. Description3 and
            ' Description4 are identical, and Description5 leaves out the appraiser's name.
            comand.Parameters("@Description1").Value = "خريد از " + sv1.Persons.FN_LN + " طي قرارداد شماره " + TxtShomare.Text + " مورخه " + txtDate.Text
            comand.Parameters("@Description2").Value = "فروش به " + sv2.FN_LN + " طي قرارداد شماره " + TxtShomare.Text + " مورخه " + txtDate.Text
            comand.Parameters("@Description3").Value = "قرارداد " + TxtShomare.Text + " مورخه " + txtDate.Text + " خريدار " + sv2.FN_LN + " فروشنده " + sv1.Persons.FN_LN + " كارشناس " + txtKarshenas.Text
            comand.Parameters("@Description4").Value = "قرارداد " + TxtShomare.Text + " مورخه " + txtDate.Text + " خريدار " + sv2.FN_LN + " فروشنده " + sv1.Persons.FN_LN + " كارشناس " + txtKarshenas.Text
            comand.Parameters("@Description5").Value = "قرارداد " + TxtShomare.Text + " مورخه " + txtDate.Text + " خريدار " + sv2.FN_LN + " فروشنده " + sv1.Persons.FN_LN

            ' GetSetNewSalId and GetSetUserName are values shared outside this method and are read
            ' at save time.
            comand.Parameters("@IdSal").Value = GetSetNewSalId
            ' @SDate is derived from the value just stored in @MDate, so both describe the same
            ' day. That value is today's date as a short-date string, which is converted to
            ' DateTime when the command runs.
            comand.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString())
            comand.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(comand.Parameters("@MDate").Value)
            comand.Parameters("@UserName").Value = GetSetUserName
            comand.Parameters("@UserEditor").Value = DBNull.Value
            ' A fixed index of 3 requires ArrOfOperationSoftWare to hold at least four entries.
            ' Otherwise the exception is caught below.
            comand.Parameters("@IdOperation").Value = OperationSoftWare.ArrOfOperationSoftWare(3).Id

            comand.Parameters("@IdSabtePhoneOut").Value = 0
            comand.Parameters("@IdSanadOut").Value = 0

            ' The connection opens only after every parameter is built, so a failure during
            ' building never leaves a connection open.
            cnn.Open()
            comand.ExecuteNonQuery()


            ' The class-level fields are assigned only on success. After a failure they keep
            ' whatever values they held before.
            IdSabtePhone = comand.Parameters("@IdSabtePhoneOut").Value
            IdSanad = comand.Parameters("@IdSanadOut").Value '"کد سیستمی سند حسابداری"

            ResultBack.Obj = IdSabtePhone
            ResultBack.Result = True
            ResultBack.ResultError = False
            cnn.Close()
        Catch ex As Exception
            ' The exception message is shown to the user, and the method carries on to return a
            ' failure result instead of rethrowing.
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ثبت فروش تلفن با شكست روبه رو گرديد.")

            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            ' This covers an exception thrown after Open, such as one from ExecuteNonQuery, where
            ' the Close inside Try was never reached.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
        Return ResultBack
    End Function

End Class
