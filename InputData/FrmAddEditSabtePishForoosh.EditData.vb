' Updates a saved pre-sale registration by running the stored procedure UpdateSabtePishForoosh
' with values read from the form's controls and from the save items passed in. EditData first
' declares the fixed parameters, then adds a numbered group of parameters for each extra appraiser
' while summing their amounts. It then fills the fixed parameters by name, opens the connection
' and executes once. It returns True when no exception occurs; otherwise it shows an error box and
' returns False, and Finally closes the connection if it is still open.
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports RequireClass
Imports RequireClass.PublicSharedCode
Imports RequireClass.NewClassPerson
Imports DialogDescription.Show
Imports WinCreatorComponent.DateBravotro
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports RequireClass.ClassDateTime
Imports RequireClass.CssEnum.ShareCssEnum
Imports RequireClass.CssEnum.RegisterCssEnum
Partial Public Class FrmAddEditSabtePishForoosh
    Inherits System.Windows.Forms.Form

#Region "TanzimatFromAnother"
#End Region

#Region "EditData"

    Public Function EditData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal sv1 As RequireClass.SaveItem.PublicPishForooshStaticSaveItem, ByVal sv2 As PublicPersonsSaveItem, ByVal ArrOfSVKarshenasCalc2 As Collection(Of PublicSVKarshenasCalc), ByVal IdAmlakOperation As AmlakOperation) As Boolean
        Dim Res As New PublicResultBackProfessional
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try


            cn.ConnectionString = Me.ConnStr

            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn

            cm.CommandText = "UpdateSabtePishForoosh"

            ' Parameters are declared here with their types and sizes, and their values are set
            ' further down by name. Any name read later through cm.Parameters("...") must be
            ' declared here, or that lookup throws and the Catch returns False.
            cm.Parameters.Add("@Id", SqlDbType.Decimal)
            cm.Parameters.Add("@IdSanad", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPishForooshOld", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPishForoosh", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPersonsOld", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPersonsForoshande", SqlDbType.Decimal)
            cm.Parameters.Add("@IdPersonsKharidar", SqlDbType.Decimal)
            cm.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)
            cm.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            cm.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50)
            cm.Parameters.Add("@PriceSabt", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceVamSabt", SqlDbType.Decimal)

            cm.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal)
            cm.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal)

            cm.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal)
            cm.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal)

            cm.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description1", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description2", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description3", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description4", SqlDbType.VarChar, 200)
            cm.Parameters.Add("@Description5", SqlDbType.VarChar, 200)

            cm.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            cm.Parameters.Add("@MDate", SqlDbType.DateTime)
            cm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            cm.Parameters.Add("@IdOperation", SqlDbType.Decimal)
            ' The enum is sent as its underlying numeric value.
            cm.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation
            ' The numbering starts at 2 because the unsuffixed parameters hold the main appraiser.
            ' Three items in the collection produce suffixes 2, 3 and 4 (@IdKarshenas2 through
            ' @IdKarshenas4). An empty collection adds no numbered parameters, and the totals then
            ' equal the main appraiser's amounts.
            Dim I As Integer = 2
            ' The totals start from the main appraiser's fields when their check boxes are
            ' ticked, and from zero otherwise. For example, main rate 1000 plus extra appraisers
            ' at 200 and 300 gives 1500. CDec throws on empty or non-numeric text in a ticked
            ' field, and the Catch then reports the failure and returns False.
            Dim SumAllPriceNerkhKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, CDec(UltraMskPriceNerkhKarshenas.Text), 0D)
            Dim SumAllPriceNerkhSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, CDec(UltraMskSabetKarshenas.Text), 0D)
            For Each ThisItem In ArrOfSVKarshenasCalc2
                cm.Parameters.Add("@IdKarshenas" & I, SqlDbType.Decimal).Value = ThisItem.IdKarshenas
                cm.Parameters.Add("@IdNerkhKarshenas" & I, SqlDbType.Decimal).Value = ThisItem.IdNerkhKarshenas
                cm.Parameters.Add("@PriceNerkhKarshenas" & I, SqlDbType.Decimal).Value = ThisItem.PriceNerkhKarshenas
                cm.Parameters.Add("@PriceNerkhSabetKarshenas" & I, SqlDbType.Decimal).Value = ThisItem.PriceNerkhSabetKarshenas
                ' The Bed and Bes descriptions get the same text, built from the contract number,
                ' the date, the buyer, the seller and this appraiser's name. The 200 size on a
                ' VarChar input parameter cuts longer text to 200 characters.
                cm.Parameters.Add("@DescriptionKarBed" & I, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & ThisItem.KarshenasName
                cm.Parameters.Add("@DescriptionKarBes" & I, SqlDbType.VarChar, 200).Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & ThisItem.KarshenasName
                ' Every extra appraiser's amounts are added whether or not the main appraiser's
                ' check boxes are ticked.
                SumAllPriceNerkhKarshenas += ThisItem.PriceNerkhKarshenas
                SumAllPriceNerkhSabetKarshenas += ThisItem.PriceNerkhSabetKarshenas
                I += 1
            Next

            cm.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhKarshenas
            cm.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = SumAllPriceNerkhSabetKarshenas

            ' Trim turns the Decimal into a string. The value is converted back to the declared
            ' Decimal type when the command executes.
            cm.Parameters("@Id").Value = Trim(Id)
            cm.Parameters("@IdSanad").Value = Trim(IdSanad)
            ' The Old parameters take their ids from GetSetProperties, while the new ones come
            ' from sv1 and sv2, so the procedure receives both.
            cm.Parameters("@IdPishForooshOld").Value = Trim(GetSetProperties.Foroshande.Id)
            cm.Parameters("@IdPishForoosh").Value = Trim(sv1.Id)
            cm.Parameters("@IdPersonsOld").Value = Trim(GetSetProperties.Kharidar.Id)
            cm.Parameters("@IdPersons").Value = Trim(sv2.Id)
            cm.Parameters("@IdPersonsForoshande").Value = Trim(sv1.Persons.Id)
            cm.Parameters("@IdPersonsKharidar").Value = Trim(sv2.Id)
            ' Tag is an Object, so Id is resolved at run time. If no appraiser object is stored
            ' there, this line throws and the Catch returns False.
            cm.Parameters("@IdKarshenas").Value = Trim(txtKarshenas.Tag.Id)
            ' The date text is converted by ClassDateTime.miladi before it is sent as a DateTime.
            cm.Parameters("@DateSabt").Value = New ClassDateTime().miladi(txtDate.Text)
            cm.Parameters("@ShomareSabt").Value = Trim(TxtShomare.Text)
            cm.Parameters("@PriceSabt").Value = Trim(UltraMskPriceKol.Text)
            cm.Parameters("@PriceVamSabt").Value = Trim(UltraMskPriceVam.Text)
            ' Each check box chooses between the entered rate and a null id with a zero amount.
            ' The fields of an unticked box are never read, so whatever text they hold cannot
            ' cause a failure.
            If CheckForoshandeNerkh.Checked = True Then

                cm.Parameters("@IdNerkhForoshande").Value = Trim(txtNerkhForoshande.Tag.Id)
                cm.Parameters("@PriceNerkhForoshande").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                cm.Parameters("@IdNerkhForoshande").Value = DBNull.Value
                cm.Parameters("@PriceNerkhForoshande").Value = 0
            End If
            If CheckForoshandeSabet.Checked = True Then

                cm.Parameters("@PriceNerkhSabetForoshande").Value = Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text))
            Else
                cm.Parameters("@PriceNerkhSabetForoshande").Value = 0
            End If
            If CheckKharidarNerkh.Checked = True Then

                cm.Parameters("@IdNerkhKharidar").Value = Trim(txtNerkhKharidar.Tag.Id)
                ' The buyer amounts are passed as trimmed text rather than through
                ' Convert.ToDecimal. Non-numeric text therefore fails only at ExecuteNonQuery,
                ' where the Catch still handles it.
                cm.Parameters("@PriceNerkhKharidar").Value = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                cm.Parameters("@IdNerkhKharidar").Value = DBNull.Value
                cm.Parameters("@PriceNerkhKharidar").Value = 0
            End If
            If CheckKharidarSabet.Checked = True Then

                cm.Parameters("@PriceNerkhSabetKharidar").Value = Trim(UltraMskSabetKharidar.Text)
            Else
                cm.Parameters("@PriceNerkhSabetKharidar").Value = 0
            End If
            ' These single values use the same check boxes and fields as the starting totals
            ' computed above, so the totals always include them when they are sent.
            If CheckKarshenasNerkh.Checked = True Then

                cm.Parameters("@IdNerkhKarshenas").Value = Convert.ToDecimal(Trim(txtNerkhKarshenas.Tag.Id))
                cm.Parameters("@PriceNerkhKarshenas").Value = Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                cm.Parameters("@IdNerkhKarshenas").Value = DBNull.Value
                cm.Parameters("@PriceNerkhKarshenas").Value = 0
            End If
            If CheckKarshenasSabet.Checked = True Then
                cm.Parameters("@PriceNerkhSabetKarshenas").Value = Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text))
            Else
                cm.Parameters("@PriceNerkhSabetKarshenas").Value = 0
            End If
            cm.Parameters("@Description").Value = Trim(txtDesc.Text)

            ' Description1 to Description5 are fixed templates built from the contract number, the
            ' date and the party names. Description3 and Description4 are identical, and
            ' Description5 leaves out the appraiser.
            cm.Parameters("@Description1").Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text

            cm.Parameters("@Description2").Value = "فروش به " & sv2.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text

            cm.Parameters("@Description3").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text

            cm.Parameters("@Description4").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN & " كارشناس " & txtKarshenas.Text

            cm.Parameters("@Description5").Value = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " خريدار " & sv2.FN_LN & " فروشنده " & sv1.Persons.FN_LN

            cm.Parameters("@IdSal").Value = Me.GetSetNewSalId

            ' MDate holds today's date as a short date string, and the same value is then passed
            ' to GetshamsiHistory to produce SDate. Because both come from one reading of the
            ' clock, the two dates agree.
            cm.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            cm.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(cm.Parameters("@MDate").Value)
            cm.Parameters("@UserName").Value = Me.GetSetUserName
            ' The operation id is looked up from the OperationInputEdit entry of the software
            ' operation list.
            cm.Parameters("@IdOperation").Value = OperationSoftWare.ArrOfOperationSoftWare(OperationEnum.OperationInputEdit).Id

            cn.Open()
            ' The number of affected rows is ignored. A True result means only that no exception
            ' was thrown.
            cm.ExecuteNonQuery()

            EditData = True

            ' Finally repeats this close for the paths where an exception skips this line.
            cn.Close()
        Catch ex As Exception
            EditData = False
            ' The exception text is shown together with a fixed failure message for this edit.
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ويرايش ثبت پيش فروش ملك با شكست روبه رو گرديد.")
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

#End Region

End Class
