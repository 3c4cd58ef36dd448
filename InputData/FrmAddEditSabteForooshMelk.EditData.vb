' Saves an edited property sale record by calling the stored procedure UpdateSabteMelk once,
' passing record, seller, buyer and appraiser fee data. The method declares fixed parameters up
' front and fills them by name later. In between, it appends a numbered group of parameters for
' each extra appraiser and keeps running fee totals for them. Values come from form controls, the
' two passed save items and form-level members such as GetSetProperties, GetSetNewSalId,
' GetSetUserName and IdOperation. It returns True only after the procedure runs; any exception
' along the way shows an error dialog and returns False.
#Region "Imports"

Imports System.Data.SqlClient
Imports WinCreatorComponent
Imports RequireClass.ResultBack
Imports System.Collections.ObjectModel
Imports RequireClass.CssEnum
Imports RequireClass.ClassDateTime
Imports InputData.FrmSabteMelk
Imports RequireClass.SaveItem
#End Region

Partial Public Class FrmAddEditSabteForooshMelk
    Inherits WinCreatorComponent.FrmWithOperation

#Region "DECLARE"

#End Region

#Region "EditData"

    Function EditData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal sv1 As PublicFacilityHomeStaticSaveItem, ByVal sv2 As PublicPersonsSaveItem, _
                      ByVal ArrOfSVKarshenasCalc2 As Collection(Of PublicSVKarshenasCalc), ByVal IdAmlakOperation As ShareCssEnum.AmlakOperation) As Boolean

        Dim rs As New PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim cn As New SqlConnection
        Dim ii As Integer
        Dim PriceKarNerkh As Decimal
        Dim PriceKarNerkhSabet As Decimal
        Try
            cn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = cn
            ' Every parameter name added below must match a parameter of this stored procedure,
            ' including the numbered names built in the loop.
            Cmd.CommandText = "UpdateSabteMelk"

            ' These are declared without values; each one is assigned by name further down, after
            ' the loop has added the numbered appraiser parameters.
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdSanad", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacilityHomeOld", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersonsOld", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdRahgiri", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)
            Cmd.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            Cmd.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@PriceSabt", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceVamSabt", SqlDbType.Decimal)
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
            ' The enum value is stored straight into the Decimal parameter, so the procedure
            ' receives its underlying number.
            Cmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation

            ' The unsuffixed appraiser parameters belong to the first appraiser, so extra
            ' appraisers are numbered from 2; two extras get the suffixes 2 and 3.
            ii = 2
            ' The totals start from the first appraiser's boxes and then add every extra
            ' appraiser. For example, 1,000 plus extras of 500 and 250 sends 1,750. An unchecked
            ' box counts as zero. CDec throws on empty or non-numeric text in a checked box, and
            ' the Catch turns that into False.
            If CheckKarshenasNerkh.Checked Then PriceKarNerkh = CDec(UltraMskPriceNerkhKarshenas.Text)
            If CheckKarshenasSabet.Checked Then PriceKarNerkhSabet = CDec(UltraMskSabetKarshenas.Text)

            ' With an empty collection no numbered parameters are added, and the totals hold only
            ' the first appraiser's checked boxes.
            For Each vv In ArrOfSVKarshenasCalc2
                Cmd.Parameters.Add("@IdKarshenas" & ii, SqlDbType.Decimal).Value = vv.IdKarshenas
                Cmd.Parameters.Add("@IdNerkhKarshenas" & ii, SqlDbType.Decimal).Value = vv.IdNerkhKarshenas
                Cmd.Parameters.Add("@PriceNerkhKarshenas" & ii, SqlDbType.Decimal).Value = vv.PriceNerkhKarshenas
                Cmd.Parameters.Add("@PriceNerkhSabetKarshenas" & ii, SqlDbType.Decimal).Value = vv.PriceNerkhSabetKarshenas
                ' Both description parameters get identical text built from the contract number,
                ' date, tracking code, buyer, seller and this appraiser's name; the VarChar size
                ' of 200 cuts longer text when it is sent.
                Cmd.Parameters.Add("@DescriptionKarBed" & ii, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & vv.KarshenasName
                Cmd.Parameters.Add("@DescriptionKarBes" & ii, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & vv.KarshenasName

                PriceKarNerkh += vv.PriceNerkhKarshenas
                PriceKarNerkhSabet += vv.PriceNerkhSabetKarshenas
                ii += 1
            Next

            ' These totals are the first appraiser's values read above plus each extra appraiser's
            ' values added in the loop.
            Cmd.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = PriceKarNerkh
            Cmd.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = PriceKarNerkhSabet


            ' Trim turns the Decimal into a string, and the Decimal parameter type converts it
            ' back when the command runs.
            Cmd.Parameters("@Id").Value = Trim(Id)
            Cmd.Parameters("@IdSanad").Value = Trim(IdSanad)
            ' The old ids come from the loaded GetSetProperties values and are sent next to the
            ' new ids taken from sv1 and sv2.
            Cmd.Parameters("@IdFacilityHomeOld").Value = Trim(GetSetProperties.Foroshande.Id)
            Cmd.Parameters("@IdFacilityHome").Value = Trim(sv1.Id)
            Cmd.Parameters("@IdPersonsOld").Value = Trim(GetSetProperties.Kharidar.Id)
            Cmd.Parameters("@IdPersons").Value = Trim(sv2.Id)
            Cmd.Parameters("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            Cmd.Parameters("@IdPersonsKharidar").Value = Trim(sv2.Id)
            Cmd.Parameters("@IdRahgiri").Value = Trim(TxtIdRahgiri.Text)
            ' Tag is read late-bound, so a Tag without an Id member throws here and the method
            ' returns False.
            Cmd.Parameters("@IdKarshenas").Value = Trim(txtKarshenas.Tag.Id)
            Cmd.Parameters("@DateSabt").Value = (New RequireClass.ClassDateTime).miladi(txtDate.Text)
            Cmd.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)
            Cmd.Parameters("@PriceSabt").Value = Trim(UltraMskPriceKol.Text)
            Cmd.Parameters("@PriceVamSabt").Value = Trim(UltraMskPriceVam.Text)

            ' Each checked fee box sends its Tag id and amount; an unchecked one sends a null id
            ' and a zero amount.
            If CheckForoshandeNerkh.Checked Then
                Cmd.Parameters("@IdNerkhForoshande").Value = Trim(txtNerkhForoshande.Tag.Id)
                Cmd.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                Cmd.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                Cmd.Parameters("@PriceNerkhForoshande").Value = 0
            End If

            If CheckForoshandeSabet.Checked Then
                Cmd.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text))
            Else
                Cmd.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If

            If CheckKharidarNerkh.Checked Then
                Cmd.Parameters("@IdNerkhKharidar").Value = Trim(txtNerkhKharidar.Tag.Id)
                ' The buyer amounts are passed as trimmed text rather than through
                ' Convert.ToDecimal, so bad text fails only at ExecuteNonQuery, which the Catch
                ' still handles.
                Cmd.Parameters("@PriceNerkhKharidar").Value = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                Cmd.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                Cmd.Parameters("@PriceNerkhKharidar").Value = 0
            End If

            If CheckKharidarSabet.Checked Then
                Cmd.Parameters("@PriceNerkhSabetKharidar").Value = Trim(UltraMskSabetKharidar.Text)
            Else
                Cmd.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If

            ' The same first-appraiser boxes already fed the totals, so both places agree on the
            ' amount sent.
            If CheckKarshenasNerkh.Checked Then
                Cmd.Parameters("@IdNerkhKarshenas").Value = Convert.ToDecimal(Trim(txtNerkhKarshenas.Tag.Id))
                Cmd.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                Cmd.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                Cmd.Parameters("@PriceNerkhKarshenas").Value = 0
            End If

            If CheckKarshenasSabet.Checked Then
                Cmd.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text))
            Else
                Cmd.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If


            ' Only Description comes from the user; Description1 to Description5 are generated.
            ' Description3 and Description4 carry the same text, and Description5 leaves out the
            ' appraiser.
            Cmd.Parameters("@Description").Value = Trim(txtDesc.Text)
            Cmd.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text
            Cmd.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text
            Cmd.Parameters("@Description3").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            Cmd.Parameters("@Description4").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            Cmd.Parameters("@Description5").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN



            Cmd.Parameters("@IdSal").Value = GetSetNewSalId
            ' MDate holds today's short date as text, and SDate is derived from that parameter's
            ' value, so this assignment has to come first.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Cmd.Parameters("@SDate").Value = (New RequireClass.ClassDateTime).GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName
            Cmd.Parameters("@IdOperation").Value = IdOperation


            ' The connection opens only after every value has been built, so an earlier conversion
            ' error throws before any connection is made.
            cn.Open()
            Cmd.ExecuteNonQuery()
            ' Set only after ExecuteNonQuery returns, so a failure inside the procedure leaves the
            ' result False.
            EditData = True
            cn.Close()

        Catch ex As Exception
            EditData = False
            ' The exception message is shown under a fixed Persian caption that reports the failed
            ' sale edit.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ويرايش ثبت فروش ملك با شكست روبه رو گرديد.")
        Finally
            ' Closes the connection when an exception left it open; on success it was already
            ' closed above.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Function

#End Region

End Class
