' Saves one property exchange entry to SQL Server through stored procedures, using values from the
' form's text boxes, check boxes and tagged objects. AddData sends the main record in a single
' call to InsertSabteChangeMelk. That call carries a variable number of numbered parameters for
' extra appraisers, plus fee totals and composed description texts. It reads two output ids back
' into the form's IdSabteChangeMelk and IdSanad fields. AddDataConditions takes a record id, the
' value AddData returns in Result.Obj, and inserts one condition row per item in LvDataConditions.
' Both methods return a result object instead of throwing for failures inside their Try blocks,
' and they show an error box themselves.
Imports WinCreatorComponent
Imports RequireClass
Imports RequireClass.CssEnum

Partial Public Class FrmAddEditSabteChangeMelk
    Inherits WinCreatorComponent.FrmWithOperation

#Region "Insert"
    ''' <summary>
    ''' Returns Result with Obj set to the new record id and Result True, or Obj Nothing, Result
    ''' False and ResultError True when anything inside the Try throws. Lines before the Try are not
    ''' covered, so their exceptions reach the caller.
    ''' </summary>
    Public Function AddData(ByVal sv1 As SaveItem.PublicFacilityHomeStaticSaveItem, ByVal sv2 As SaveItem.PublicFacilityHomeStaticSaveItem, ByVal ArrOfSVKarshenasCalc2 As Collections.ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc), ByVal IdAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation) As ResultBack.PublicResultBackProfessional
        ' These Tag casts run outside the Try, so a Tag of another type throws
        ' InvalidCastException to the caller. A Nothing Tag passes here but throws later, inside
        ' the Try, only if its check box is ticked.
        Dim SVNerkhForoshande As SaveItem.PublicNerkhSaveItem = CType(Me.txtNerkhForoshande.Tag, SaveItem.PublicNerkhSaveItem)
        Dim SVNerkhKharidar As SaveItem.PublicNerkhSaveItem = CType(Me.txtNerkhKharidar.Tag, SaveItem.PublicNerkhSaveItem)
        Dim SVNerkhKarshenas As SaveItem.PublicNerkhKarshenasSaveItem = CType(Me.txtNerkhKarshenas.Tag, SaveItem.PublicNerkhKarshenasSaveItem)
        Dim Result As New ResultBack.PublicResultBackProfessional
        ' The command and connection are created before the Try so the Finally block can test the
        ' connection state on every path.
        Dim com As New SqlClient.SqlCommand
        Dim CN As New SqlClient.SqlConnection
        Try
            CN.ConnectionString = ConnStr
            com.CommandType = CommandType.StoredProcedure
            com.Connection = CN
            com.CommandText = "InsertSabteChangeMelk"
            ' Parameters are declared with types first and filled by name further down. Values
            ' given as trimmed strings are converted to Decimal or DateTime only when the command
            ' executes, so bad text fails at ExecuteNonQuery and lands in the Catch.
            com.Parameters.Add("@IdFacilityHome1", SqlDbType.Decimal)
            com.Parameters.Add("@IdFacilityHome2", SqlDbType.Decimal)
            com.Parameters.Add("@IdPersonsForoshande1", SqlDbType.Decimal)
            com.Parameters.Add("@IdPersonsForoshande2", SqlDbType.Decimal)
            com.Parameters.Add("@IdRahgiri", SqlDbType.VarChar, 50)
            com.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)
            com.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            com.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            com.Parameters.Add("@PriceVamSabtForoshande1", SqlDbType.Decimal)
            com.Parameters.Add("@PriceVamSabtForoshande2", SqlDbType.Decimal)
            com.Parameters.Add("@PriceSabtForoshande1", SqlDbType.Decimal)
            com.Parameters.Add("@PriceSabtForoshande2", SqlDbType.Decimal)
            com.Parameters.Add("@PriceSub", SqlDbType.Decimal)
            com.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            com.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            com.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)
            com.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            com.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            com.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)
            com.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            com.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            com.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)
            com.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            com.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            com.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            com.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            com.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            com.Parameters.Add("@Description5", SqlDbType.VarChar, 200)

            com.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            com.Parameters.Add("@MDate", SqlDbType.DateTime)
            com.Parameters.Add("@SDate", SqlDbType.VarChar, 10)


            com.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            com.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            com.Parameters.Add("@IdOperation", SqlDbType.Decimal)

            ' The enum value is sent as its underlying number.
            com.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation


            ' Suffixes start at 2 because the unsuffixed appraiser parameters hold the form's own
            ' appraiser. With three list items the names run @IdKarshenas2 through @IdKarshenas4,
            ' and an empty list adds none.
            Dim cnt As Integer = 2
            ' The totals start from the form's appraiser amounts (0 for an unticked box) and add
            ' each extra appraiser. For example, 100 on the form plus 50 and 30 gives 180. Empty
            ' text in a ticked box makes CDec throw, which ends in the Catch.
            Dim sumPriceNerkhKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, CDec(Me.UltraMskPriceNerkhKarshenas.Text), 0D)
            Dim sumPriceNerkhSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, CDec(Me.UltraMskSabetKarshenas.Text), 0D)
            For Each v As SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                ' Each list item adds six parameters, so the parameter count grows with the list.
                com.Parameters.Add("@IdKarshenas" & cnt, SqlDbType.Decimal).Value = v.IdKarshenas
                com.Parameters.Add("@IdNerkhKarshenas" & cnt, SqlDbType.Decimal).Value = v.IdNerkhKarshenas
                com.Parameters.Add("@PriceNerkhKarshenas" & cnt, SqlDbType.Decimal).Value = v.PriceNerkhKarshenas
                com.Parameters.Add("@PriceNerkhSabetKarshenas" & cnt, SqlDbType.Decimal).Value = v.PriceNerkhSabetKarshenas
                ' The Bed and Bes texts are built identically and differ only by the appraiser
                ' name taken from each item.
                com.Parameters.Add("@DescriptionKarBed" & cnt, SqlDbType.VarChar, 200).Value = _
                "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & _
                TxtIdRahgiri.Text & " خريدار " & sv2.Persons.FN_LN & " فروشنده " & sv1.Persons.FN_LN & _
                " كارشناس " & v.KarshenasName
                com.Parameters.Add("@DescriptionKarBes" & cnt, SqlDbType.VarChar, 200).Value = _
                "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & _
                TxtIdRahgiri.Text & " خريدار " & sv2.Persons.FN_LN & " فروشنده " & sv1.Persons.FN_LN & _
                " كارشناس " & v.KarshenasName
                ' The sums keep adding each item's amounts, so they cover the form's appraiser
                ' plus every list entry.
                sumPriceNerkhKarshenas += v.PriceNerkhKarshenas
                sumPriceNerkhSabetKarshenas += v.PriceNerkhSabetKarshenas
                cnt += 1
            Next
            com.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = sumPriceNerkhKarshenas
            com.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = sumPriceNerkhSabetKarshenas

            ' The output ids are typed through DbType rather than SqlDbType; they are read back
            ' after the call.
            Dim outParam1 As New SqlClient.SqlParameter
            outParam1.Direction = ParameterDirection.Output
            outParam1.ParameterName = "@IdSabteChangeMelkOut"
            outParam1.DbType = DbType.Decimal
            com.Parameters.Add(outParam1)

            Dim outParam2 As New SqlClient.SqlParameter
            outParam2.Direction = ParameterDirection.Output
            outParam2.ParameterName = "@IdSanadOut"
            outParam2.DbType = DbType.Decimal
            com.Parameters.Add(outParam2)

            ' Trim turns these ids into strings, which are converted back to Decimal at execution.
            com.Parameters.Item("@IdFacilityHome1").Value = Trim(sv1.Id)
            com.Parameters.Item("@IdFacilityHome2").Value = Trim(sv2.Id)
            com.Parameters.Item("@IdPersonsForoshande1").Value = Trim(sv1.Persons.Id)
            com.Parameters.Item("@IdPersonsForoshande2").Value = Trim(sv2.Persons.Id)
            com.Parameters.Item("@IdRahgiri").Value = Trim(TxtIdRahgiri.Text)
            ' Tag is read late-bound here, so a Nothing or id-less Tag throws at run time and is
            ' caught below.
            com.Parameters.Item("@IdKarshenas").Value = Trim(Me.txtKarshenas.Tag.Id)
            ' The date text goes through ClassDateTime.miladi before it is sent as DateTime.
            com.Parameters.Item("@DateSabt").Value = New ClassDateTime().miladi(txtDate.Text)
            com.Parameters.Item("@ShomareSabt").Value = Trim(Me.TxtShomare.Text)

            com.Parameters.Item("@PriceVamSabtForoshande1").Value = Trim(UltraMskPriceVam1.Text)
            com.Parameters.Item("@PriceVamSabtForoshande2").Value = Trim(UltraMskPriceVam2.Text)
            com.Parameters.Item("@PriceSabtForoshande1").Value = Trim(UltraMskPriceKol1.Text)
            com.Parameters.Item("@PriceSabtForoshande2").Value = Trim(UltraMskPriceKol2.Text)

            ' The first box wins unless it holds zero. For example, 0 and 5000 sends 5000, while
            ' 1200 and 5000 sends 1200. Empty text in the first box makes Convert.ToDecimal throw.
            If Convert.ToDecimal(UltraMskPriceSub1.Text) = 0 Then
                com.Parameters.Item("@PriceSub").Value = Trim(UltraMskPriceSub2.Text)
            Else
                com.Parameters.Item("@PriceSub").Value = Trim(UltraMskPriceSub1.Text)
            End If
            ' Each rate box follows one pattern. Ticked sends the rate id from the tagged item
            ' plus the typed amount; unticked sends a null id and 0.
            If CheckForoshandeNerkh.Checked = True Then
                com.Parameters.Item("@IdNerkhForoshande").Value = Trim(SVNerkhForoshande.Id)
                com.Parameters.Item("@PriceNerkhForoshande").Value = _
                    Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                com.Parameters.Item("@IdNerkhForoshande").Value = DBNull.Value
                com.Parameters.Item("@PriceNerkhForoshande").Value = 0
            End If
            ' The fixed-amount boxes carry only an amount, with no rate id.
            If CheckForoshandeSabet.Checked = True Then
                com.Parameters.Item("@PriceNerkhSabetForoshande").Value = _
                    Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text))
            Else
                com.Parameters.Item("@PriceNerkhSabetForoshande").Value = 0
            End If
            ' The buyer amounts are passed as trimmed text, unlike the seller and appraiser
            ' amounts, which are converted to Decimal here. Both end as Decimal parameters.
            If CheckKharidarNerkh.Checked = True Then
                com.Parameters.Item("@IdNerkhKharidar").Value = Trim(SVNerkhKharidar.Id)
                com.Parameters.Item("@PriceNerkhKharidar").Value = _
                    Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                com.Parameters.Item("@IdNerkhKharidar").Value = DBNull.Value
                com.Parameters.Item("@PriceNerkhKharidar").Value = 0
            End If
            If CheckKharidarSabet.Checked = True Then
                com.Parameters.Item("@PriceNerkhSabetKharidar").Value = _
                    Trim(UltraMskSabetKharidar.Text)
            Else
                com.Parameters.Item("@PriceNerkhSabetKharidar").Value = 0
            End If
            ' These two check boxes also decided the starting values of the sums above, so the
            ' unsuffixed amounts and the sum totals agree.
            If CheckKarshenasNerkh.Checked = True Then
                com.Parameters.Item("@IdNerkhKarshenas").Value = Trim(SVNerkhKarshenas.Id)
                com.Parameters.Item("@PriceNerkhKarshenas").Value = _
                    Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                com.Parameters.Item("@IdNerkhKarshenas").Value = DBNull.Value
                com.Parameters.Item("@PriceNerkhKarshenas").Value = 0
            End If
            If CheckKarshenasSabet.Checked = True Then
                com.Parameters.Item("@PriceNerkhSabetKarshenas").Value = _
                    Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text))
            Else
                com.Parameters.Item("@PriceNerkhSabetKarshenas").Value = 0
            End If
            com.Parameters.Item("@Description").Value = Trim(Me.txtDesc.Text)
            ' Description1 and Description2 mention one party each. Description3 through
            ' Description5 combine contract number, date, tracking code and both parties' names; 3
            ' and 4 are identical and add the form's appraiser, and 5 omits the appraiser.
            com.Parameters.Item("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & _
                " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text & _
                " و كد رهگيري " & TxtIdRahgiri.Text
            com.Parameters.Item("@Description2").Value = "فروش به " & sv2.Persons.FN_LN & _
                " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text & _
               " و كد رهگيري " & TxtIdRahgiri.Text
            com.Parameters.Item("@Description3").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & _
                 " و كد رهگيري " & TxtIdRahgiri.Text & " خريدار " & sv2.Persons.FN_LN & " فروشنده " & sv1.Persons.FN_LN & _
                 " كارشناس " & txtKarshenas.Text
            com.Parameters.Item("@Description4").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & _
                 " و كد رهگيري " & TxtIdRahgiri.Text & " خريدار " & sv2.Persons.FN_LN & " فروشنده " & sv1.Persons.FN_LN & _
                 " كارشناس " & txtKarshenas.Text
            com.Parameters.Item("@Description5").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & _
                 " و كد رهگيري " & TxtIdRahgiri.Text & " خريدار " & sv2.Persons.FN_LN & _
                 " فروشنده " & sv1.Persons.FN_LN
            ' The year id comes from a form property.
            com.Parameters.Item("@IdSal").Value = Me.GetSetNewSalId
            ' Today's short date string depends on the current culture. @SDate is computed from
            ' that same parameter value, so both date fields describe the same day.
            com.Parameters.Item("@MDate").Value = Trim(System.DateTime.Now.ToShortDateString)
            com.Parameters.Item("@SDate").Value = New ClassDateTime().GetshamsiHistory(com.Parameters.Item("@MDate").Value)
            com.Parameters.Item("@UserName").Value = Me.GetSetUserName
            ' A new record has no editor, so the column gets a database null.
            com.Parameters.Item("@UserEditor").Value = DBNull.Value
            ' The operation id is looked up in a shared array, indexed by the Add_New enum value.
            com.Parameters.Item("@IdOperation").Value = OperationSoftWare.ArrOfOperationSoftWare(Operation.Add_New).Id

            ' Output parameters ignore these input values; the zeros only give them a starting
            ' value.
            com.Parameters.Item("@IdSabteChangeMelkOut").Value = 0
            com.Parameters.Item("@IdSanadOut").Value = 0

            ' The connection opens only after every parameter is built, so a failure while
            ' building leaves it closed.
            CN.Open()
            com.ExecuteNonQuery()

            ' The output ids are kept in form fields as well as being returned, so other form code
            ' can read them after the insert.
            IdSabteChangeMelk = com.Parameters.Item("@IdSabteChangeMelkOut").Value
            IdSanad = com.Parameters.Item("@IdSanadOut").Value


            Result.Obj = IdSabteChangeMelk
            Result.Result = True
            Result.ResultError = False
            ' Closing here and again in Finally is harmless because Finally checks the state
            ' first.
            CN.Close()
        Catch ex As Exception
            ' The exception message is shown with a fixed caption, and the result is marked as
            ' failed.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ثبت معاوضه ملك با شكست روبه رو گرديد.")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            If CN.State = ConnectionState.Open Then CN.Close()
        End Try
        ' The result is assigned after Finally, so both the success and failure paths return it.
        AddData = Result
    End Function

    ''' <summary>
    ''' Inserts each condition row under the given record id over one connection and one command.
    ''' Each row is a separate call with no transaction, so a failure at row k leaves the earlier
    ''' rows already written.
    ''' </summary>
    Public Function AddDataConditions(ByVal IdSabteChangeMelk As Decimal) As ResultBack.PublicResultBackProfessional
        Dim Result As New ResultBack.PublicResultBackProfessional
        Dim com As New SqlClient.SqlCommand
        Dim CN As New SqlClient.SqlConnection
        Try
            ' The inner Try reports and flags errors. The outer Finally assigns the return value
            ' and closes the connection on every path.
            Try
                CN.ConnectionString = ConnStr
                com.CommandType = CommandType.StoredProcedure
                com.Connection = CN
                com.CommandText = "InsertSabteChangeMelkConditions"
                ' The connection opens before the loop so every row reuses it.
                CN.Open()

                ' The parameters are created once; the loop only overwrites their values before
                ' each execute.
                com.Parameters.Add("@IdSabteChangeMelk", SqlDbType.Decimal)
                com.Parameters.Add("@DateStep", SqlDbType.DateTime)
                com.Parameters.Add("@PriceStep", SqlDbType.Decimal)
                com.Parameters.Add("@Descriptions", SqlDbType.VarChar, 200)

                ' An empty list runs no calls and still reports success. A row whose Tag is
                ' Nothing throws when its fields are read, which stops the loop at that row.
                For i As Integer = 0 To LvDataConditions.Items.Count - 1
                    Dim Inf As SaveItem.PublicSabteChangeMelkConditionsSaveItem = _
                                CType(LvDataConditions.Items(i).Tag, SaveItem.PublicSabteChangeMelkConditionsSaveItem)


                    com.Parameters.Item("@IdSabteChangeMelk").Value = IdSabteChangeMelk
                    com.Parameters.Item("@DateStep").Value = Inf.DateStep
                    com.Parameters.Item("@PriceStep").Value = Inf.PriceStep
                    com.Parameters.Item("@Descriptions").Value = Inf.Descriptions
                    com.ExecuteNonQuery()
                Next
                Result.Result = True
                Result.ResultError = False
                CN.Close()
            Catch ex As Exception
                ' This caption differs from AddData's.
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به معاوضه ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به شرايط معاوضه ملك با شكست روبه رو گرديد. به منظور ثبت شرايط ،اطلاعات مربوط به معاوضه اين ملك را ويرايش كنيد.")
                Result.Obj = Nothing
                Result.Result = False
                Result.ResultError = True
            End Try
        Finally
            ' The return value is assigned inside Finally, so it is set whether the inner Catch
            ' ran or not.
            AddDataConditions = Result
            If CN.State = ConnectionState.Open Then CN.Close()
        End Try
    End Function
#End Region

End Class
