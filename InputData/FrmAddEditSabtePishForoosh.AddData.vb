' AddData saves one record by running the stored procedure InsertSabtePishForoosh. It builds the
' parameters from the form's controls and their Tag objects, the two SaveItem arguments, and each
' entry of ArrOfSVKarshenasCalc2. Each entry adds its own set of numbered parameters, and the
' entries' amounts are added into two totals. After the call, the two output ids are copied into
' the form members IdSabtePishForosh and IdSanad, and the new id is returned in the result. Any
' failure inside the Try shows an error dialog and returns a failed result instead of throwing.
Imports System.Data.SqlClient
Imports RequireClass
Partial Public Class FrmAddEditSabtePishForoosh
    Inherits System.Windows.Forms.Form

#Region "Property ..."

#End Region

    ''' <summary>
    ''' Callers should check Result. On success Result is True, ResultError is False and Obj holds
    ''' the new id. On any exception caught below, Obj is Nothing, Result is False and ResultError
    ''' is True.
    ''' </summary>
    Function AddData(ByVal sv1 As SaveItem.PublicPishForooshStaticSaveItem, ByVal sv2 As SaveItem.PublicPersonsSaveItem, ByVal ArrOfSVKarshenasCalc2 As ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc), ByVal IdAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation) As ResultBack.PublicResultBackProfessional
        ' These Tag reads happen before the Try, so a Tag holding some other type throws here and
        ' reaches the caller, not the error dialog. A Tag of Nothing is fine as long as its check
        ' box stays unticked.
        Dim SVNerkhForoshande As SaveItem.PublicNerkhSaveItem = txtNerkhForoshande.Tag
        Dim SVNerkhKharidar As SaveItem.PublicNerkhSaveItem = txtNerkhKharidar.Tag
        Dim SVNerkhKarshenas As SaveItem.PublicNerkhKarshenasSaveItem = txtNerkhKarshenas.Tag
        Dim ResultBack As New ResultBack.PublicResultBackProfessional
        ' Both objects are created outside the Try so that Finally can test Conn.State on every
        ' path.
        Dim cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try

            Conn.ConnectionString = ConnStr

            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn
            cmd.CommandText = "InsertSabtePishForoosh"

            ' Only names and types are set here. The values are filled in later by name lookup, so
            ' each name must match both those lookups and the procedure's own parameter list.
            cmd.Parameters.Add("@IdPishForoosh", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)

            cmd.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            cmd.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            cmd.Parameters.Add("@PriceSabt", SqlDbType.Decimal)
            cmd.Parameters.Add("@PriceVamSabt", SqlDbType.Decimal)

            cmd.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            cmd.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            cmd.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            cmd.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            cmd.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            cmd.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            cmd.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)

            cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)

            cmd.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            cmd.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            cmd.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            cmd.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            cmd.Parameters.Add("@Description5", SqlDbType.VarChar, 200)

            cmd.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            'sal 89/06/03 
            cmd.Parameters.Add("@IdOperation", SqlDbType.Decimal)
            'sal 92/09/27
            cmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation


            ' The suffix starts at 2, so a list of two entries adds @IdKarshenas2 and
            ' @IdKarshenas3. The unsuffixed names carry the form's own Karshenas, so the procedure
            ' must declare every suffix this loop can produce.
            Dim count As Integer = 2
            ' The totals start from the main appraiser's boxes when their check boxes are ticked,
            ' and from 0 otherwise. Boxes of 1,000,000 plus extras of 500,000 and 250,000 give
            ' 1,750,000. CDec fails on empty or non-numeric text in a ticked box, which ends in the Catch.
            Dim SumPriceNerkhKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, CDec(UltraMskPriceNerkhKarshenas.Text), 0D)
            Dim SumPriceNerkhSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, CDec(UltraMskSabetKarshenas.Text), 0D)
            ' An empty list adds no numbered parameters and leaves both totals at their starting
            ' values.
            For Each SvKarshenas As SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                cmd.Parameters.Add("@IdKarshenas" & count, SqlDbType.Decimal).Value = SvKarshenas.IdKarshenas
                cmd.Parameters.Add("@IdNerkhKarshenas" & count, SqlDbType.Decimal).Value = SvKarshenas.IdNerkhKarshenas
                cmd.Parameters.Add("@PriceNerkhKarshenas" & count, SqlDbType.Decimal).Value = SvKarshenas.PriceNerkhKarshenas
                cmd.Parameters.Add("@PriceNerkhSabetKarshenas" & count, SqlDbType.Decimal).Value = SvKarshenas.PriceNerkhSabetKarshenas


                ' DescriptionKarBed and DescriptionKarBes get identical text. It joins the
                ' contract number, the date text, the FN_LN of sv2 and sv1.Persons, and this
                ' entry's KarshenasName, and goes to a VarChar of 200.
                cmd.Parameters.Add("@DescriptionKarBed" & count, SqlDbType.VarChar, 200).Value = _
                "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & SvKarshenas.KarshenasName


                cmd.Parameters.Add("@DescriptionKarBes" & count, SqlDbType.VarChar, 200).Value = _
                "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & SvKarshenas.KarshenasName

                SumPriceNerkhKarshenas += SvKarshenas.PriceNerkhKarshenas
                SumPriceNerkhSabetKarshenas += SvKarshenas.PriceNerkhSabetKarshenas

                count += 1
            Next
            ' Passing the totals means the procedure does not have to add up the numbered
            ' parameters itself.
            cmd.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = SumPriceNerkhKarshenas
            cmd.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = SumPriceNerkhSabetKarshenas

            ' Create parameter with Direction as Output (and without a size).
            Dim IdSabtePishForoshOut As New SqlParameter
            ' The 0 values set before execution are replaced by the procedure's outputs once
            ' ExecuteNonQuery returns.
            IdSabtePishForoshOut.Direction = ParameterDirection.Output
            IdSabtePishForoshOut.ParameterName = "@IdSabtePishForoshOut"
            IdSabtePishForoshOut.DbType = DbType.Decimal
            cmd.Parameters.Add(IdSabtePishForoshOut)

            Dim IdSanadOut As New SqlParameter
            IdSanadOut.Direction = ParameterDirection.Output
            IdSanadOut.ParameterName = "@IdSanadOut"
            IdSanadOut.DbType = DbType.Decimal
            cmd.Parameters.Add(IdSanadOut)

            'Trim all
            cmd.Parameters("@IdPishForoosh").Value = Trim(sv1.Id)
            ' Trim turns each id into a string. The Decimal parameter converts it when the command
            ' runs, so a non-numeric id fails at ExecuteNonQuery and ends in the Catch.
            cmd.Parameters("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            cmd.Parameters("@IdPersonsKharidar").Value = Trim(sv2.Id)
            ' Tag is used late-bound here, so a Tag of Nothing or one with no Id member throws
            ' inside the Try.
            cmd.Parameters("@IdKarshenas").Value = Trim(txtKarshenas.Tag.Id)


            cmd.Parameters("@DateSabt").Value = New ClassDateTime().miladi(txtDate.Text)
            cmd.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)
            ' Both prices go in as trimmed text and are converted to Decimal only at execution.
            cmd.Parameters("@PriceSabt").Value = Trim(Me.UltraMskPriceKol.Text)
            cmd.Parameters("@PriceVamSabt").Value = Trim(UltraMskPriceVam.Text)

            ' In each rate block, an unticked box sends DBNull for the Nerkh id and 0 for the
            ' price. A ticked box takes the Tag's Id and the masked text.
            If CheckForoshandeNerkh.Checked = True Then
                cmd.Parameters("@IdNerkhForoshande").Value = Trim(SVNerkhForoshande.Id)
                cmd.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                cmd.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                cmd.Parameters("@PriceNerkhForoshande").Value = 0
            End If
            If CheckForoshandeSabet.Checked = True Then
                cmd.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(Me.UltraMskSabetForooshande.Text))
            Else
                cmd.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If


            ' Unlike the Foroshande block, these prices go in as strings. A bad value therefore
            ' fails at ExecuteNonQuery rather than here, and both paths end in the Catch.
            If CheckKharidarNerkh.Checked = True Then
                cmd.Parameters("@IdNerkhKharidar").Value = Trim(SVNerkhKharidar.Id)
                cmd.Parameters("@PriceNerkhKharidar").Value = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                cmd.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                cmd.Parameters("@PriceNerkhKharidar").Value = 0
            End If
            If CheckKharidarSabet.Checked = True Then
                cmd.Parameters("@PriceNerkhSabetKharidar").Value = Trim(UltraMskSabetKharidar.Text)
            Else
                cmd.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If

            ' When ticked, the box amount is sent here and is also part of
            ' SumAllPriceNerkhKarshenas, because that total started from the same box.
            If CheckKarshenasNerkh.Checked = True Then
                cmd.Parameters("@IdNerkhKarshenas").Value = Trim(SVNerkhKarshenas.Id)
                cmd.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                cmd.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                cmd.Parameters("@PriceNerkhKarshenas").Value = 0
            End If
            If CheckKarshenasSabet.Checked = True Then
                cmd.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text))
            Else
                cmd.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If

            cmd.Parameters("@Description").Value = Trim(txtDesc.Text)

            'for desc
            cmd.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text

            ' Description1 to Description5 are built from the same contract number, date and
            ' names. Description3 and Description4 are identical, and Description5 leaves out the
            ' Karshenas.
            cmd.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text

            ' This uses the form's txtKarshenas.Text, while the per-entry descriptions use each
            ' entry's KarshenasName.
            cmd.Parameters("@Description3").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text

            cmd.Parameters("@Description4").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text

            cmd.Parameters("@Description5").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN

            cmd.Parameters("@IdSal").Value = GetSetNewSalId

            ' MDate is today's date with the time dropped, written in the current culture's short
            ' format. SDate is derived from that same value, so both always describe the same day.
            cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString())
            cmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(cmd.Parameters("@MDate").Value)

            cmd.Parameters("@UserName").Value = GetSetUserName
            cmd.Parameters("@UserEditor").Value = DBNull.Value
            'sal 89/06/03 
            cmd.Parameters("@IdOperation").Value = OperationSoftWare.ArrOfOperationSoftWare(CssEnum.ShareCssEnum.OperationEnum.OperationInputEdit).Id


            ' These values are overwritten by the procedure. They only give the output parameters
            ' a starting value.
            cmd.Parameters("@IdSabtePishForoshOut").Value = 0
            cmd.Parameters("@IdSanadOut").Value = 0

            ' The connection opens only after every parameter is built, so a conversion error
            ' above never touches the database.
            Conn.Open()
            cmd.ExecuteNonQuery()


            ' These form members are set only on success. After a failure they keep whatever
            ' values they held before.
            IdSabtePishForosh = cmd.Parameters("@IdSabtePishForoshOut").Value
            IdSanad = cmd.Parameters("@IdSanadOut").Value
            ResultBack.Obj = IdSabtePishForosh
            ResultBack.Result = True
            ResultBack.ResultError = False
            ' This closes the connection on success. Finally closes it again only if a failure
            ' after Open left it open.
            Conn.Close()
        Catch ex As Exception
            ' The dialog shows the exception message with a fixed caption.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ثبت فروش  پيش فروش با شكست روبه رو گرديد.")
            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            ' Assigning to the function name inside Finally sets the return value on both the
            ' success path and the failure path.
            AddData = ResultBack
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function

End Class
