' Saves one goodwill sale record by calling the InsertSabteSarGhofli stored procedure with values
' taken from the form's controls and from the seller and buyer items passed in. AddData fills a
' fixed set of parameters. It then adds a numbered group of parameters for each extra appraiser
' item and passes the summed appraiser amounts. After the call it stores the two output
' identifiers in IdSabteSarGhofli and IdSanad and returns the first one in the result object. Any
' exception inside the Try is shown in an error box and the result is marked as failed.
Imports DialogDescription.Show
Imports RequireClass
Imports System.Data.SqlClient
Partial Public Class FrmAddEditSabteForooshSarGhofli
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' sv1 supplies the record id and, through Persons, the seller; sv2 is the buyer. On success
    ''' Obj holds the new record id, Result is True and ResultError is False. On failure Obj is
    ''' Nothing, Result is False and ResultError is True.
    ''' </summary>
    Public Function AddData(ByVal sv1 As RequireClass.SaveItem.PublicSarGhofliSaveItem, _
                            ByVal sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, _
                            ByVal ArrOfSVKarshenasCalc2 As ObjectModel.Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc), _
                            ByVal IdAmlakOperation As RequireClass.CssEnum.ShareCssEnum.AmlakOperation) As RequireClass.ResultBack.PublicResultBackProfessional

        ' These casts run before the Try, so a Tag of another type throws to the caller and not
        ' into the error box below. A Nothing Tag only fails later, when its check box is ticked
        ' and its Id is read.
        Dim SVNerkhForoshande As SaveItem.PublicNerkhSaveItem = DirectCast(txtNerkhForoshande.Tag, SaveItem.PublicNerkhSaveItem)
        Dim SVNerkhKharidar As SaveItem.PublicNerkhSaveItem = DirectCast(txtNerkhKharidar.Tag, SaveItem.PublicNerkhSaveItem)
        Dim SVNerkhKarshenas As SaveItem.PublicNerkhKarshenasSaveItem = DirectCast(txtNerkhKarshenas.Tag, SaveItem.PublicNerkhKarshenasSaveItem)
        Dim ResultBack1 As New ResultBack.PublicResultBackProfessional
        ' The connection is declared outside the Try so that Finally can check its state and close
        ' it.
        Dim CmdAddEdit As New SqlCommand
        Dim cnn_TakProv_Add As New SqlConnection
        Try
            cnn_TakProv_Add.ConnectionString = ConnStr
            CmdAddEdit.CommandType = CommandType.StoredProcedure
            CmdAddEdit.Connection = cnn_TakProv_Add
            CmdAddEdit.CommandText = "InsertSabteSarGhofli"
            ' Each parameter is added here with its type only. Its value is set later by name, so
            ' a name used below must match one added here exactly or the lookup throws.
            CmdAddEdit.Parameters.Add("@IdSarGhofli", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            CmdAddEdit.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            CmdAddEdit.Parameters.Add("@PriceSabt", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            CmdAddEdit.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            CmdAddEdit.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            CmdAddEdit.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            CmdAddEdit.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            CmdAddEdit.Parameters.Add("@Description5", SqlDbType.VarChar, 200)
            CmdAddEdit.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            CmdAddEdit.Parameters.Add("@MDate", SqlDbType.DateTime)
            CmdAddEdit.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            CmdAddEdit.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            CmdAddEdit.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            CmdAddEdit.Parameters.Add("@IdOperation", SqlDbType.Decimal)
            CmdAddEdit.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation

            ' The unsuffixed appraiser parameters hold the appraiser chosen on the form, so extra
            ' items are numbered from 2. Three items give @IdKarshenas2, @IdKarshenas3 and
            ' @IdKarshenas4. An empty collection adds no numbered parameters.
            Dim indexNob As Integer = 2
            ' The totals start from the first appraiser's amounts in the masked boxes whose check
            ' boxes are ticked (0 otherwise), then add each item's amounts. For example, 100 plus
            ' items of 50 and 30 gives 180. Text in a ticked box that is not a number throws here,
            ' and the Catch below reports it.
            Dim SumAllPriceNerkhKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, CDec(UltraMskPriceNerkhKarshenas.Text), 0D)
            Dim SumAllPriceNerkhSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, CDec(UltraMskSabetKarshenas.Text), 0D)

            For Each item As SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                CmdAddEdit.Parameters.Add("@IdKarshenas" & indexNob, SqlDbType.Decimal).Value = item.IdKarshenas
                CmdAddEdit.Parameters.Add("@IdNerkhKarshenas" & indexNob, SqlDbType.Decimal).Value = item.IdNerkhKarshenas
                CmdAddEdit.Parameters.Add("@PriceNerkhKarshenas" & indexNob, SqlDbType.Decimal).Value = item.PriceNerkhKarshenas
                CmdAddEdit.Parameters.Add("@PriceNerkhSabetKarshenas" & indexNob, SqlDbType.Decimal).Value = item.PriceNerkhSabetKarshenas
                ' Both numbered description parameters get the same text, built from the contract
                ' number, the date text, the buyer and seller names and this item's appraiser
                ' name.
                CmdAddEdit.Parameters.Add("@DescriptionKarBed" & indexNob, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & item.KarshenasName
                CmdAddEdit.Parameters.Add("@DescriptionKarBes" & indexNob, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & item.KarshenasName
                SumAllPriceNerkhKarshenas += item.PriceNerkhKarshenas
                SumAllPriceNerkhSabetKarshenas += item.PriceNerkhSabetKarshenas
                indexNob += 1
            Next

            ' The totals are added only after the loop because they need every item's amounts.
            CmdAddEdit.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhKarshenas
            CmdAddEdit.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhSabetKarshenas

            ' The two output parameters carry the ids the procedure creates back to the caller;
            ' their values are set to 0 further down, before execution.
            Dim parOut As New SqlParameter
            parOut.Direction = ParameterDirection.Output
            parOut.ParameterName = "@IdSabteSarGhofliOut"
            parOut.DbType = DbType.Decimal
            CmdAddEdit.Parameters.Add(parOut)

            Dim parOut1 As New SqlParameter
            parOut1.Direction = ParameterDirection.Output
            parOut1.ParameterName = "@IdSanadOut"
            parOut1.DbType = DbType.Decimal
            CmdAddEdit.Parameters.Add(parOut1)

            ' Trim turns these ids into strings, and the Decimal parameters convert them when the
            ' command runs. Text that is not a number fails at ExecuteNonQuery and is reported by
            ' the Catch.
            CmdAddEdit.Parameters("@IdSarGhofli").Value = Trim(sv1.Id)
            CmdAddEdit.Parameters("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            CmdAddEdit.Parameters("@IdPersonsKharidar").Value = Trim(sv2.Id)
            ' Tag is read late bound here, so a Tag whose object has no Id member fails only at
            ' run time.
            CmdAddEdit.Parameters("@IdKarshenas").Value = Trim(txtKarshenas.Tag.Id)
            CmdAddEdit.Parameters("@DateSabt").Value = New ClassDateTime().miladi(txtDate.Text)
            CmdAddEdit.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)
            CmdAddEdit.Parameters("@PriceSabt").Value = Trim(UltraMskPriceKol.Text)

            ' Each rate block follows one rule: when ticked, it sends the Tag item's id and the
            ' masked box amount. When not ticked, it sends a database null id and a price of 0.
            If CheckForoshandeNerkh.Checked = True Then
                CmdAddEdit.Parameters("@IdNerkhForoshande").Value = Trim(SVNerkhForoshande.Id)
                CmdAddEdit.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                CmdAddEdit.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                CmdAddEdit.Parameters("@PriceNerkhForoshande").Value = 0
            End If

            If CheckForoshandeSabet.Checked = True Then
                CmdAddEdit.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text))
            Else
                CmdAddEdit.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If

            If CheckKharidarNerkh.Checked = True Then
                CmdAddEdit.Parameters("@IdNerkhKharidar").Value = Trim(SVNerkhKharidar.Id)
                ' This price, unlike the seller's, is passed as text, so its conversion to decimal
                ' happens when the command executes.
                CmdAddEdit.Parameters("@PriceNerkhKharidar").Value = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                CmdAddEdit.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                CmdAddEdit.Parameters("@PriceNerkhKharidar").Value = 0
            End If

            If CheckKharidarSabet.Checked = True Then
                CmdAddEdit.Parameters("@PriceNerkhSabetKharidar").Value = Trim(UltraMskSabetKharidar.Text)
            Else
                CmdAddEdit.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If

            ' The same check boxes and masked boxes set the starting totals above, so the sums
            ' include exactly the amounts sent here.
            If CheckKarshenasNerkh.Checked = True Then
                CmdAddEdit.Parameters("@IdNerkhKarshenas").Value = Trim(SVNerkhKarshenas.Id)
                CmdAddEdit.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                CmdAddEdit.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                CmdAddEdit.Parameters("@PriceNerkhKarshenas").Value = 0
            End If

            If CheckKarshenasSabet.Checked = True Then
                CmdAddEdit.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text))
            Else
                CmdAddEdit.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If

            CmdAddEdit.Parameters("@Description").Value = Trim(txtDesc.Text)

            ' Description1 names the seller and Description2 names the buyer. Descriptions 3 and 4
            ' are identical and use the appraiser text box; Description5 leaves the appraiser out.
            CmdAddEdit.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text
            CmdAddEdit.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text
            CmdAddEdit.Parameters("@Description3").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            CmdAddEdit.Parameters("@Description4").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text
            CmdAddEdit.Parameters("@Description5").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN

            CmdAddEdit.Parameters("@IdSal").Value = GetSetNewSalId
            ' @SDate is computed from @MDate's value, so @MDate must be set first.
            CmdAddEdit.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString())
            CmdAddEdit.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(CmdAddEdit.Parameters("@MDate").Value)
            CmdAddEdit.Parameters("@UserName").Value = GetSetUserName
            CmdAddEdit.Parameters("@UserEditor").Value = DBNull.Value
            ' The operation id comes from the entry at index 4 of ArrOfOperationSoftWare.
            CmdAddEdit.Parameters("@IdOperation").Value = OperationSoftWare.ArrOfOperationSoftWare(4).Id
            CmdAddEdit.Parameters("@IdSabteSarGhofliOut").Value = 0
            CmdAddEdit.Parameters("@IdSanadOut").Value = 0

            ' The connection opens only after every parameter is built, so a failure while reading
            ' the form never leaves it open.
            cnn_TakProv_Add.Open()
            CmdAddEdit.ExecuteNonQuery()

            ' Output values can be read only after ExecuteNonQuery has returned. They are stored
            ' in shared members so other code in the form can use the new record and voucher ids.
            IdSabteSarGhofli = CmdAddEdit.Parameters("@IdSabteSarGhofliOut").Value
            IdSanad = CmdAddEdit.Parameters("@IdSanadOut").Value

            ResultBack1.Obj = IdSabteSarGhofli
            ResultBack1.Result = True
            ResultBack1.ResultError = False
            cnn_TakProv_Add.Close()
        Catch ex As Exception
            ' The exception message is shown together with a fixed failure text, and the result is
            ' reset so the caller can test Result or ResultError.
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ثبت فروش سرقفلي با شكست روبه رو گرديد.")
            ResultBack1.Obj = Nothing
            ResultBack1.Result = False
            ResultBack1.ResultError = True
        Finally
            ' This closes the connection when an exception was thrown after Open; on success it is
            ' already closed.
            If cnn_TakProv_Add.State = ConnectionState.Open Then
                cnn_TakProv_Add.Close()
            End If
        End Try
        ' One result object is returned on both paths, so callers must check its flags rather than
        ' catch exceptions.
        Return ResultBack1
    End Function
End Class
