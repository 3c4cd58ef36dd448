' Saves one registration record through the InsertSabteRahnEjare stored procedure and reports the
' outcome to the caller. AddData reads rate items from the form's text box Tags and amounts from
' the masked boxes, with check boxes choosing which amounts apply. It then adds one numbered
' parameter set for each entry of the passed collection. After execution, the two output ids are
' copied into the form fields IdSabteRahnEjare and IdSanad, and the new record id is returned in
' the result object. A failure inside the Try is shown in an error box and returned as a failed
' result rather than thrown.
Imports RequireClass
Imports RequireClass.CssEnum
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form

#Region "Add Data"

    Public Function AddData(ByVal sv1 As PublicRahnEjareFacilityHomeStaticSaveItem, ByVal sv2 As PublicPersonsSaveItem, ByVal ArrOfSVKarshenasCalc2 As ObjectModel.Collection(Of PublicSVKarshenasCalc), ByVal IdAmlakOperation As ShareCssEnum.AmlakOperation) As PublicResultBackProfessional

        ' These casts run before the Try, so a Tag holding another type raises
        ' InvalidCastException to the caller instead of reaching the error box. An empty Tag gives
        ' Nothing, which only fails later, inside the Try, if the matching check box is ticked and
        ' its Id is read.
        Dim SVNerkh As PublicNerkhSaveItem = DirectCast(txtNerkhForoshande.Tag, PublicNerkhSaveItem)
        Dim SVNerkhKharidar As PublicNerkhSaveItem = DirectCast(txtNerkhKharidar.Tag, PublicNerkhSaveItem)
        Dim SVNerkhEjare As PublicNerkhEjareSaveItem = DirectCast(txtNerkhForoshandeEjare.Tag, PublicNerkhEjareSaveItem)
        Dim SVNerkhKharidarEjare As PublicNerkhEjareSaveItem = DirectCast(txtNerkhKharidarEjare.Tag, PublicNerkhEjareSaveItem)
        
        Dim SVNerkhKarshenas As PublicNerkhKarshenasSaveItem = DirectCast(txtNerkhKarshenas.Tag, PublicNerkhKarshenasSaveItem)

        ' The connection is opened only just before execution, and the Finally block closes it on
        ' every path.
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim SqlCnn As New SqlClient.SqlConnection
        Dim ResultBack As New PublicResultBackProfessional

        Try
            SqlCnn.ConnectionString = ConnStr
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Connection = SqlCnn
            SqlCmd.CommandText = "InsertSabteRahnEjare"

            ' Parameters are declared here and given values further down, after the numbered ones,
            ' and the lookups by name below depend on these exact names.
            SqlCmd.Parameters.Add("@IdRahnEjareFacilityHome", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            SqlCmd.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            SqlCmd.Parameters.Add("@PriceSabtRahn", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@PriceSabtEjare", SqlDbType.Decimal)

            SqlCmd.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)

            SqlCmd.Parameters.Add("@IdNerkhEjareForoshande", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@PriceNerkhEjareForoshande", SqlDbType.Decimal)

            SqlCmd.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)

            SqlCmd.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)

            SqlCmd.Parameters.Add("@IdNerkhEjareKharidar", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@PriceNerkhEjareKharidar", SqlDbType.Decimal)

            SqlCmd.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)

            SqlCmd.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            SqlCmd.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            SqlCmd.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            SqlCmd.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            SqlCmd.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            SqlCmd.Parameters.Add("@Description5", SqlDbType.VarChar, 200)
            SqlCmd.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            SqlCmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            SqlCmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            SqlCmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            SqlCmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            SqlCmd.Parameters.Add("@IdOperation", SqlDbType.Decimal)

            ' Unlike the parameters above, this one gets its value as it is added.
            SqlCmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation

            ' Numbering starts at 2 because the form's own entry uses the unsuffixed names; with
            ' three collection entries the procedure gets suffixes 2, 3 and 4. An empty collection
            ' adds no numbered sets and leaves both totals at the form's own amounts.
            Dim Cnt As Integer = 2
            ' The totals start from the form's own expert amounts when their check boxes are
            ' ticked, and from 0 otherwise, and each extra expert is added
            ' in the loop. For example, a form rate of 100 with extra experts at 50 and 30 sends
            ' 180 in @SumAllPriceNerkhKarshenas. Empty or non-numeric text in a ticked box fails
            ' this conversion inside the Try and ends in the error box.
            Dim PriceKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, CDec(UltraMskPriceNerkhKarshenas.Text), 0D)
            Dim PriceSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, CDec(UltraMskSabetKarshenas.Text), 0D)

            For Each Sv As PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                SqlCmd.Parameters.Add("@IdKarshenas" & Cnt, SqlDbType.Decimal).Value = Sv.IdKarshenas
                SqlCmd.Parameters.Add("@IdNerkhKarshenas" & Cnt, SqlDbType.Decimal).Value = Sv.IdNerkhKarshenas
                SqlCmd.Parameters.Add("@PriceNerkhKarshenas" & Cnt, SqlDbType.Decimal).Value = Sv.PriceNerkhKarshenas
                SqlCmd.Parameters.Add("@PriceNerkhSabetKarshenas" & Cnt, SqlDbType.Decimal).Value = Sv.PriceNerkhSabetKarshenas
                ' The Bed and Bes descriptions get identical text, built from the contract number
                ' and date, the two persons' names and this entry's KarshenasName.
                SqlCmd.Parameters.Add("@DescriptionKarBed" & Cnt, SqlDbType.VarChar, 200).Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & _
                        " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & Sv.KarshenasName
                SqlCmd.Parameters.Add("@DescriptionKarBes" & Cnt, SqlDbType.VarChar, 200).Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & _
                        " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & Sv.KarshenasName
                PriceKarshenas += Sv.PriceNerkhKarshenas
                PriceSabetKarshenas += Sv.PriceNerkhSabetKarshenas
                Cnt += 1
            Next
            SqlCmd.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = PriceKarshenas
            SqlCmd.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = PriceSabetKarshenas

            ' Output parameters are built separately so their Direction can be set; the procedure
            ' fills them and they are read back after ExecuteNonQuery.
            Dim IdSabteRahnEjareOut As New SqlClient.SqlParameter
            IdSabteRahnEjareOut.Direction = ParameterDirection.Output
            IdSabteRahnEjareOut.ParameterName = "@IdSabteRahnEjareOut"
            IdSabteRahnEjareOut.DbType = DbType.Decimal
            SqlCmd.Parameters.Add(IdSabteRahnEjareOut)

            Dim IdSanadOut As New SqlClient.SqlParameter
            IdSanadOut.Direction = ParameterDirection.Output
            IdSanadOut.ParameterName = "@IdSanadOut"
            IdSanadOut.DbType = DbType.Decimal
            SqlCmd.Parameters.Add(IdSanadOut)

            SqlCmd.Parameters("@IdRahnEjareFacilityHome").Value = Trim(sv1.Id)
            SqlCmd.Parameters("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            SqlCmd.Parameters("@IdPersonsKharidar").Value = Trim(sv2.Id)
            ' Tag is an Object, so .Id is resolved late at run time; a Tag of Nothing throws here
            ' inside the Try and ends in the error box.
            SqlCmd.Parameters("@IdKarshenas").Value = Trim(txtKarshenas.Tag.Id)
            ' The form's date text passes through ClassDateTime.miladi before it is sent as the
            ' DateTime value.
            SqlCmd.Parameters("@DateSabt").Value = New ClassDateTime().miladi(Me.txtDate.Text)
            SqlCmd.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)
            ' These totals go in as trimmed text and are converted to Decimal only when the
            ' command executes, so empty or non-numeric text fails at ExecuteNonQuery, still
            ' inside the Try.
            SqlCmd.Parameters("@PriceSabtRahn").Value = Trim(Me.UltraMskPriceKol.Text)
            SqlCmd.Parameters("@PriceSabtEjare").Value = Trim(Me.UltraMskPriceKolEjare.Text)

            ' A ticked box sends the chosen item's Id and the typed amount, while an unticked box
            ' sends DBNull for the Id and 0 for the amount, so no parameter is left without a
            ' value. Convert.ToDecimal fails right away on empty or non-numeric text.
            If CheckForoshandeNerkh.Checked = True Then
                SqlCmd.Parameters("@IdNerkhForoshande").Value = Trim(SVNerkh.Id)
                SqlCmd.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(Me.UltraMskPriceNerkhForoshande.Text))
            Else
                SqlCmd.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                SqlCmd.Parameters("@PriceNerkhForoshande").Value = 0
            End If

            If CheckForoshandeNerkhEjare.Checked = True Then
                SqlCmd.Parameters("@IdNerkhEjareForoshande").Value = Trim(SVNerkhEjare.Id)
                SqlCmd.Parameters("@PriceNerkhEjareForoshande").Value = Convert.ToDecimal(Trim(Me.UltraMskPriceNerkhForoshandeEjare.Text))
            Else
                SqlCmd.Parameters("@IdNerkhEjareForoshande").Value = DBNull.Value
                SqlCmd.Parameters("@PriceNerkhEjareForoshande").Value = 0
            End If

            If CheckForoshandeSabet.Checked = True Then
                SqlCmd.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(Me.UltraMskSabetForooshande.Text))
            Else
                SqlCmd.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If


            ' This side passes trimmed text instead of a converted Decimal, so bad text here fails
            ' at execution rather than at this line.
            If CheckKharidarNerkh.Checked = True Then
                SqlCmd.Parameters("@IdNerkhKharidar").Value = Trim(SVNerkhKharidar.Id)
                SqlCmd.Parameters("@PriceNerkhKharidar").Value = Trim(Me.UltraMskPriceNerkhKharidar.Text)
            Else
                SqlCmd.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                SqlCmd.Parameters("@PriceNerkhKharidar").Value = 0
            End If

            If CheckKharidarNerkhEjare.Checked = True Then
                SqlCmd.Parameters("@IdNerkhEjareKharidar").Value = Trim(SVNerkhKharidarEjare.Id)
                SqlCmd.Parameters("@PriceNerkhEjareKharidar").Value = Trim(Me.UltraMskPriceNerkhKharidarEjare.Text)
            Else
                SqlCmd.Parameters("@IdNerkhEjareKharidar").Value = DBNull.Value
                SqlCmd.Parameters("@PriceNerkhEjareKharidar").Value = 0
            End If

            If CheckKharidarSabet.Checked = True Then
                SqlCmd.Parameters("@PriceNerkhSabetKharidar").Value = Trim(Me.UltraMskSabetKharidar.Text)
            Else
                SqlCmd.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If

            ' These send the form's own amounts on their own; the same amounts are also already
            ' counted in the totals computed before the loop.
            If CheckKarshenasNerkh.Checked = True Then
                SqlCmd.Parameters("@IdNerkhKarshenas").Value = Trim(SVNerkhKarshenas.Id)
                SqlCmd.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(Me.UltraMskPriceNerkhKarshenas.Text))
            Else
                SqlCmd.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                SqlCmd.Parameters("@PriceNerkhKarshenas").Value = 0
            End If

            If CheckKarshenasSabet.Checked = True Then
                SqlCmd.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(Me.UltraMskSabetKarshenas.Text))
            Else
                SqlCmd.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If

            ' The descriptions reuse the contract number, date and names; Description5 leaves out
            ' the text of txtKarshenas that Description3 and Description4 end with.
            SqlCmd.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text
            SqlCmd.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text
            SqlCmd.Parameters("@Description3").Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & _
                sv1.Persons.FN_LN & " كارشناس " & Me.txtKarshenas.Text
            SqlCmd.Parameters("@Description4").Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & _
                sv1.Persons.FN_LN & " كارشناس " & Me.txtKarshenas.Text
            SqlCmd.Parameters("@Description5").Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & _
                sv1.Persons.FN_LN
            SqlCmd.Parameters("@Description").Value = Trim(txtDesc.Text)
            ' GetSetNewSalId and GetSetUserName are read as they stand at the moment of the call.
            SqlCmd.Parameters("@IdSal").Value = GetSetNewSalId
            ' @MDate must be set first because @SDate is derived from this parameter's value
            ' through ClassDateTime.GetshamsiHistory.
            SqlCmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            SqlCmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(SqlCmd.Parameters("@MDate").Value)

            SqlCmd.Parameters("@UserName").Value = GetSetUserName
            SqlCmd.Parameters("@UserEditor").Value = DBNull.Value
            ' The operation id is read from the entry at index 6 of the shared OperationSoftWare
            ' list, so that list must be filled before this call.
            SqlCmd.Parameters("@IdOperation").Value = OperationSoftWare.ArrOfOperationSoftWare(6).Id

            ' Both outputs start at 0 and change only if the procedure assigns them.
            SqlCmd.Parameters("@IdSabteRahnEjareOut").Value = 0
            SqlCmd.Parameters("@IdSanadOut").Value = 0

            SqlCnn.Open()
            SqlCmd.ExecuteNonQuery()

            ' Copied into form fields so other code of the form can use both new ids after this
            ' call, while the result object carries only the record id.
            IdSabteRahnEjare = SqlCmd.Parameters("@IdSabteRahnEjareOut").Value
            IdSanad = SqlCmd.Parameters("@IdSanadOut").Value
            ResultBack.Obj = IdSabteRahnEjare
            ResultBack.Result = True
            ResultBack.ResultError = False
            SqlCnn.Close()
        Catch ex As Exception
            ' The exception message is shown with a fixed failure text, and nothing is rethrown,
            ' so the caller learns of the failure only through the returned flags.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ثبت رهن و اجاره " & " با شكست روبه رو گرديد.")

            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            ' Closes the connection when an exception left it open, because on success it was
            ' already closed above.
            If SqlCnn.State = ConnectionState.Open Then
                SqlCnn.Close()
            End If
        End Try
        Return ResultBack
    End Function

#End Region
End Class
