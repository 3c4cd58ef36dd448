' Updates an existing record by running the UpdateSabteVam stored procedure with values read from
' the form's controls and from the items passed in. EditData builds every parameter first. It adds
' one numbered group of parameters for each item in the expert collection and adds up their
' amounts. Only then does it open the connection, run the procedure once and close it. It also
' reads the previously loaded Foroshande and Kharidar through GetSetProperties, so the form must
' be filled before the call. Any exception while building or running the command is shown in an
' error dialog and returned as False.
Imports RequireClass.CssEnum.ShareCssEnum

Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form

#Region "Declare"

#End Region


#Region "Edit"

    Public Function EditData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal sv1 As RequireClass.SaveItem.PublicVamSaveItem, ByVal sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, ByVal ArrOfSVKarshenasCalc2 As Collections.ObjectModel.Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc), ByVal IdAmlakOperation As AmlakOperation) As Boolean
        Dim Nerkh As RequireClass.SaveItem.PublicNerkhSaveItem = DirectCast(txtNerkhForoshande.Tag, RequireClass.SaveItem.PublicNerkhSaveItem)
        Dim Nerkh2 As RequireClass.SaveItem.PublicNerkhSaveItem = DirectCast(txtNerkhKharidar.Tag, RequireClass.SaveItem.PublicNerkhSaveItem)

        Dim SaveResultBack As New RequireClass.ResultBack.PublicResultBackProfessional

        ' The command and connection are plain locals. The Finally block closes the connection,
        ' but neither object is disposed here.
        Dim sqlcomand As New SqlClient.SqlCommand
        Dim conn As New SqlClient.SqlConnection

        Try
            conn.ConnectionString = ConnStr

            sqlcomand.CommandType = CommandType.StoredProcedure
            sqlcomand.Connection = conn
            sqlcomand.CommandText = "UpdateSabteVam"
            sqlcomand.Parameters.Add("@Id", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@IdSanad", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@IdVamOld", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@IdVam", SqlDbType.Decimal)

            sqlcomand.Parameters.Add("@IdPersonsOld", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@IdPersons", SqlDbType.Decimal)

            sqlcomand.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)

            sqlcomand.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            sqlcomand.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            sqlcomand.Parameters.Add("@PriceSabt", SqlDbType.Decimal)

            sqlcomand.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)

            sqlcomand.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)

            sqlcomand.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            sqlcomand.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)

            sqlcomand.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            sqlcomand.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            sqlcomand.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            sqlcomand.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            sqlcomand.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            sqlcomand.Parameters.Add("@Description5", SqlDbType.VarChar, 200)

            sqlcomand.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            sqlcomand.Parameters.Add("@MDate", SqlDbType.DateTime)
            sqlcomand.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            sqlcomand.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            sqlcomand.Parameters.Add("@IdOperation", SqlDbType.Decimal)
            ' The enum argument is stored directly in a Decimal parameter, so the procedure
            ' receives its underlying numeric value.
            sqlcomand.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation
            ' Index starts at 2 because the first expert uses the unnumbered @IdKarshenas and
            ' @PriceNerkhKarshenas parameters. Collection items get the suffixes 2, 3 and so on.
            ' For example, two items produce @IdKarshenas2 and @IdKarshenas3. An empty collection
            ' adds no numbered parameters.
            Dim Index As Integer = 2
            ' The totals start from the first expert's text boxes when its checkboxes are ticked,
            ' and from 0 otherwise. Text that is not a number, including empty text, throws here
            ' for a ticked box and ends in the Catch.
            Dim PriceNerkhKarshenas As Decimal = If(Me.CheckKarshenasNerkh.Checked, CType(UltraMskPriceNerkhKarshenas.Text, Decimal), 0D)
            Dim PriceNerkhSabetKarshenas As Decimal = If(Me.CheckKarshenasSabet.Checked, CType(UltraMskSabetKarshenas.Text, Decimal), 0D)
            For Each vr As RequireClass.SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2


                sqlcomand.Parameters.Add("@IdKarshenas" & Index, SqlDbType.Decimal).Value = vr.IdKarshenas
                sqlcomand.Parameters.Add("@IdNerkhKarshenas" & Index, SqlDbType.Decimal).Value = vr.IdNerkhKarshenas
                sqlcomand.Parameters.Add("@PriceNerkhKarshenas" & Index, SqlDbType.Decimal).Value = vr.PriceNerkhKarshenas
                sqlcomand.Parameters.Add("@PriceNerkhSabetKarshenas" & Index, SqlDbType.Decimal).Value = vr.PriceNerkhSabetKarshenas

                ' The debit and credit descriptions for each extra expert are the same text. It is
                ' built from the contract number, the date text, the sv2 and sv1.Persons names and
                ' that expert's name. With long names it can exceed the 200-character size of the
                ' parameter.
                sqlcomand.Parameters.Add("@DescriptionKarBed" & Index, SqlDbType.VarChar, 200).Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & vr.KarshenasName
                sqlcomand.Parameters.Add("@DescriptionKarBes" & Index, SqlDbType.VarChar, 200).Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & vr.KarshenasName

                ' Decimal.Add is shared, so calling it through the variable just returns the sum
                ' of its two arguments. For example, a ticked text box of 100 and items of 50 and
                ' 30 give 180.
                PriceNerkhKarshenas = PriceNerkhKarshenas.Add(PriceNerkhKarshenas, vr.PriceNerkhKarshenas)
                PriceNerkhSabetKarshenas = PriceNerkhSabetKarshenas.Add(PriceNerkhSabetKarshenas, vr.PriceNerkhSabetKarshenas)
                Index += 1
            Next

            ' Only these two totals combine the first expert with the extras. The unnumbered
            ' @PriceNerkhKarshenas parameters set below carry the text-box values alone.
            sqlcomand.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = PriceNerkhKarshenas
            sqlcomand.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = PriceNerkhSabetKarshenas


            ' The ids are passed as trimmed strings into Decimal parameters and are converted when
            ' the command runs. A value that cannot convert throws at ExecuteNonQuery and ends in
            ' the Catch.
            sqlcomand.Parameters("@Id").Value = Trim(CStr(Id))
            sqlcomand.Parameters("@IdSanad").Value = Trim(CStr(IdSanad))
            ' The Old parameters carry the ids loaded into the form before editing, next to the
            ' newly chosen ids, so the procedure receives both the old and the new value.
            sqlcomand.Parameters("@IdVamOld").Value = Trim(CStr(Me.GetSetProperties.Foroshande.Id))
            sqlcomand.Parameters("@IdVam").Value = Trim(CStr(sv1.Id))
            sqlcomand.Parameters("@IdPersonsOld").Value = Trim(CStr(Me.GetSetProperties.Kharidar.Id))
            sqlcomand.Parameters("@IdPersons").Value = Trim(CStr(sv2.Id))
            sqlcomand.Parameters("@IdPersonsForoshande").Value = Trim(CStr(sv1.Persons.Id))
            sqlcomand.Parameters("@IdPersonsKharidar").Value = Trim(CStr(sv2.Id))
            ' Tag is an Object, so .Id is resolved late at run time. An empty Tag, or one without
            ' an Id member, throws here.
            sqlcomand.Parameters("@IdKarshenas").Value = Trim(CStr(Me.txtKarshenas.Tag.Id))
            sqlcomand.Parameters("@DateSabt").Value = New RequireClass.ClassDateTime().miladi(Me.txtDate.Text)
            sqlcomand.Parameters("@ShomareSabt").Value = Trim(Me.TxtShomare.Text)
            sqlcomand.Parameters("@PriceSabt").Value = Trim(Me.UltraMskPriceKol.Text)

            ' Each Checked pair follows the same rule. A ticked box sends the rate id from the
            ' text box Tag and the typed amount. An unticked box sends DBNull for the id and 0 for
            ' the amount.
            If Me.CheckForoshandeNerkh.Checked = True Then
                sqlcomand.Parameters("@IdNerkhForoshande").Value = Trim(CStr(Me.txtNerkhForoshande.Tag.Id))
                sqlcomand.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(Me.UltraMskPriceNerkhForoshande.Text))
            Else
                sqlcomand.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                sqlcomand.Parameters("@PriceNerkhForoshande").Value = 0
            End If

            If Me.CheckForoshandeSabet.Checked = True Then
                sqlcomand.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(Me.UltraMskSabetForooshande.Text))
            Else
                sqlcomand.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If

            If Me.CheckKharidarNerkh.Checked = True Then
                sqlcomand.Parameters("@IdNerkhKharidar").Value = Trim(CStr(Me.txtNerkhKharidar.Tag.Id))
                ' Unlike the Foroshande side, the Kharidar amounts are passed as trimmed text.
                ' Their conversion to Decimal is deferred until execution.
                sqlcomand.Parameters("@PriceNerkhKharidar").Value = Trim(Me.UltraMskPriceNerkhKharidar.Text)
            Else
                sqlcomand.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                sqlcomand.Parameters("@PriceNerkhKharidar").Value = 0
            End If

            If Me.CheckKharidarSabet.Checked = True Then
                sqlcomand.Parameters("@PriceNerkhSabetKharidar").Value = Trim(Me.UltraMskSabetKharidar.Text)
            Else
                sqlcomand.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If

            If Me.CheckKarshenasNerkh.Checked = True Then
                sqlcomand.Parameters("@IdNerkhKarshenas").Value = Convert.ToDecimal(Trim(CStr(Me.txtNerkhKarshenas.Tag.Id)))
                sqlcomand.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(Me.UltraMskPriceNerkhKarshenas.Text))
            Else
                sqlcomand.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                sqlcomand.Parameters("@PriceNerkhKarshenas").Value = 0
            End If

            If Me.CheckKarshenasSabet.Checked = True Then
                sqlcomand.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(Me.UltraMskSabetKarshenas.Text))
            Else
                sqlcomand.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If

            sqlcomand.Parameters("@Description").Value = Trim(Me.txtDesc.Text)
            sqlcomand.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text
            sqlcomand.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text
            ' Description3 and Description4 are the same text. Description5 leaves out the expert
            ' name.
            sqlcomand.Parameters("@Description3").Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & Me.txtKarshenas.Text
            sqlcomand.Parameters("@Description4").Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & Me.txtKarshenas.Text
            sqlcomand.Parameters("@Description5").Value = "قرارداد " & Me.TxtShomare.Text & " مورخه " & Me.txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN
            ' GetSetNewSalId is sent as text, matching the VarChar(50) parameter.
            sqlcomand.Parameters("@IdSal").Value = Me.GetSetNewSalId
            ' MDate is today's date as a short date string, so its format follows the current
            ' culture. SDate is derived from that stored value, so both parameters describe the
            ' same day.
            sqlcomand.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            sqlcomand.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(sqlcomand.Parameters("@MDate").Value)
            sqlcomand.Parameters("@UserName").Value = Me.GetSetUserName
            ' The operation id is always taken from position 2 of ArrOfOperationSoftWare. Changing
            ' the order of that array changes which operation is recorded.
            sqlcomand.Parameters("@IdOperation").Value = RequireClass.OperationSoftWare.ArrOfOperationSoftWare(2).Id
            ' The connection is opened only after all parameters are built. Any failure while
            ' building them therefore never leaves a connection open.
            conn.Open()
            sqlcomand.ExecuteNonQuery()

            EditData = True
            conn.Close()

        Catch ex As Exception
            EditData = False
            ' Only ex.Message reaches the user, next to a fixed failure title. The exception is
            ' not rethrown, so callers learn of the failure only through the False result.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ويرايش ثبت فروش وام با شكست روبه رو گرديد.")
        Finally
            ' This covers exceptions thrown after Open, such as a failed ExecuteNonQuery. After a
            ' successful run the explicit Close has already moved the state away from Open.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
        Return EditData
    End Function


#End Region


End Class
