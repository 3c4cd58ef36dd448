Imports RequireClass
Imports System.Data.SqlClient

' The members of FrmAddEditSabteChangeMelk that no other piece holds, written after their
' siblings in FrmAddEditSabteForooshMelk: loading an exchange for edit, clearing the form, the
' editor flag, the date check, the edit itself and the list row it changes.
Partial Public Class FrmAddEditSabteChangeMelk
    Inherits WinCreatorComponent.FrmWithOperation

    ''' <summary>Fills every field from a saved exchange; Result False (with an error box) on failure.</summary>
    Public Function LoadData(ByVal LdI As SaveItem.PublicSabteChangeMelkSaveItem) As ResultBack.PublicResultBack
        ' Result.Result is set on both paths below, so the caller gets True only after every field
        ' was filled and False after the first exception, with the fields filled up to that point
        ' left as they are.
        Dim Result As New ResultBack.PublicResultBack
        Try
            ' Both properties of the exchange go through the same helper, each with its own seven
            ' boxes, so the two sides are always filled in the same way.
            LoadForoshande(LdI.Foroshande1, txtIdForosh1, txtForoshande1, txtForoshandeMobil1, txtForoshandeFax1, TxtForoshandePhone1, TxtAddressForoshande1, txtAddressMelk1)
            LoadForoshande(LdI.Foroshande2, txtIdForosh2, txtForoshande2, txtForoshandeMobil2, txtForoshandeFax2, TxtForoshandePhone2, TxtAddressForoshande2, txtAddressMelk2)

            txtKarshenas.Text = LdI.Karshenas.FN_LN
            ' The Tag keeps the whole expert item, not only the name. EditData reads
            ' txtKarshenas.Tag.Id, and step five of the wizard enables Next only while this Tag is
            ' set.
            txtKarshenas.Tag = LdI.Karshenas

            ' The stored date is shown as the text that GetshamsiHistory makes. EditData turns the
            ' same text back with miladi before saving, and ValidationMainData checks this text
            ' against the year bounds.
            txtDate.Text = New ClassDateTime().GetshamsiHistory(LdI.DateSabt)
            TxtShomare.Text = Trim(LdI.ShomareSabt)
            TxtIdRahgiri.Text = Trim(LdI.IdRahgiri)
            ' Val reads the leading number of a text and gives 0 when there is none, so a blank or
            ' missing price counts as zero here rather than raising.
            UltraMskPriceKol1.Text = Trim(LdI.PriceSabtForoshande1)
            UltraMskPriceVam1.Text = Trim(LdI.PriceVamSabtForoshande1)
            UltraMskPriceKol2.Text = Trim(LdI.PriceSabtForoshande2)
            UltraMskPriceVam2.Text = Trim(LdI.PriceVamSabtForoshande2)
            ' The net prices and their difference, as CalcPrices shows them (the saved rate amounts stay).
            Dim Price1 As Decimal = Val(LdI.PriceSabtForoshande1) - Val(LdI.PriceVamSabtForoshande1)
            ' Worked example: Kol1 800 and Vam1 200 give Price1 600; Kol2 1000 and Vam2 100 give
            ' Price2 900.
            Dim Price2 As Decimal = Val(LdI.PriceSabtForoshande2) - Val(LdI.PriceVamSabtForoshande2)
            UltraMskPrice1.Text = Price1
            UltraMskPrice2.Text = Price2
            ' Only the lower net side gets the difference. With 600 and 900, Sub1 is 300 and Sub2
            ' is 0; with 900 and 600, Sub1 is 0 and Sub2 is 300; with equal nets both are 0.
            ' EditData sends the nonzero one as @PriceSub.
            UltraMskPriceSub1.Text = If(Price1 < Price2, Price2 - Price1, 0)
            UltraMskPriceSub2.Text = If(Price1 < Price2, 0, Price1 - Price2)

            ' A seller rate counts as absent when its Id is Nothing, DBNull or numerically 0.
            ' Unchecking runs CheckForoshandeNerkh_CheckedChanged when the state changes, which
            ' zeroes the rate amount, clears the choice list and recomputes the totals.
            If LdI.NerkhForoshande.Id Is Nothing OrElse LdI.NerkhForoshande.Id Is DBNull.Value OrElse Val(LdI.NerkhForoshande.Id) = 0 Then
                CheckForoshandeNerkh.Checked = False
                txtNerkhForoshande.Text = ""
                txtNerkhForoshande.Tag = Nothing
            Else
                ' Checking the box first lets its handler enable the rate button and box before
                ' the saved rate is written into them.
                CheckForoshandeNerkh.Checked = True
                txtNerkhForoshande.Text = LdI.NerkhForoshande.Name
                txtNerkhForoshande.Tag = LdI.NerkhForoshande
            End If
            ' The amounts are written after the check state on purpose. Unchecking above may have
            ' zeroed them through the handler, and writing them afterwards restores the saved
            ' values.
            UltraMskPriceNerkhForoshande.Text = Val(LdI.PriceNerkhForoshande)
            ' The fixed box is checked only for a nonzero saved fixed amount. A saved 0 leaves it
            ' unchecked, and EditData then sends 0 for it.
            CheckForoshandeSabet.Checked = Val(LdI.PriceNerkhSabetForoshande) <> 0
            UltraMskSabetForooshande.Text = Val(LdI.PriceNerkhSabetForoshande)
            ' The total is the rate amount plus the fixed amount; for example, 50,000 and 10,000
            ' give 60,000.
            UltraMskPriceKolForoshande.Text = Val(LdI.PriceNerkhForoshande) + Val(LdI.PriceNerkhSabetForoshande)
            ArrayOfListViewForoshande.Clear()
            ' The choice list is replaced by the rates of the saved seller rate's group, read
            ' through FindNerkh, so later picks offer the same group.
            ArrayOfListViewForoshande = New FindItem().FindNerkh(ConnStr, LdI.NerkhForoshande.NerkhGroup.Id)

            ' The buyer side follows the same steps as the seller side above: the absent test, the
            ' check state before the amounts, and its own choice list.
            If LdI.NerkhKharidar.Id Is Nothing OrElse LdI.NerkhKharidar.Id Is DBNull.Value OrElse Val(LdI.NerkhKharidar.Id) = 0 Then
                CheckKharidarNerkh.Checked = False
                txtNerkhKharidar.Text = ""
                txtNerkhKharidar.Tag = Nothing
            Else
                CheckKharidarNerkh.Checked = True
                txtNerkhKharidar.Text = LdI.NerkhKharidar.Name
                txtNerkhKharidar.Tag = LdI.NerkhKharidar
            End If
            UltraMskPriceNerkhKharidar.Text = Val(LdI.PriceNerkhKharidar)
            CheckKharidarSabet.Checked = Val(LdI.PriceNerkhSabetKharidar) <> 0
            UltraMskSabetKharidar.Text = Val(LdI.PriceNerkhSabetKharidar)
            UltraMskPriceKolKharidar.Text = Val(LdI.PriceNerkhKharidar) + Val(LdI.PriceNerkhSabetKharidar)
            ArrayOfListViewKharidar.Clear()
            ' When the buyer rate is absent, its Tag stays Nothing, but the group read here still
            ' comes from LdI.NerkhKharidar.
            ArrayOfListViewKharidar = New FindItem().FindNerkh(ConnStr, LdI.NerkhKharidar.NerkhGroup.Id)

            ' The expert rate follows the same pattern, but no choice list is reloaded for it
            ' here.
            If LdI.NerkhKarshenas.Id Is Nothing OrElse LdI.NerkhKarshenas.Id Is DBNull.Value OrElse Val(LdI.NerkhKarshenas.Id) = 0 Then
                CheckKarshenasNerkh.Checked = False
                txtNerkhKarshenas.Text = ""
                txtNerkhKarshenas.Tag = Nothing
            Else
                CheckKarshenasNerkh.Checked = True
                txtNerkhKarshenas.Text = LdI.NerkhKarshenas.Name
                txtNerkhKarshenas.Tag = LdI.NerkhKarshenas
            End If
            UltraMskPriceNerkhKarshenas.Text = Val(LdI.PriceNerkhKarshenas)
            CheckKarshenasSabet.Checked = Val(LdI.PriceNerkhSabetKarshenas) <> 0
            UltraMskSabetKarshenas.Text = Val(LdI.PriceNerkhSabetKarshenas)
            ' The expert total is the rate amount plus the fixed amount; the box handlers
            ' recompute it from the seller and buyer totals only when those change later.
            UltraMskPriceKolKarshenas.Text = Val(LdI.PriceNerkhKarshenas) + Val(LdI.PriceNerkhSabetKarshenas)

            txtDesc.Text = Trim(LdI.Description)
            Result.Result = True
        Catch ex As Exception
            Result.Result = False
            ' A single error box covers any failing step, including a missing sub-object such as
            ' NerkhGroup on a rate.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' The helper copies one property's data into the given boxes. The boxes are passed as Control,
    ''' so any control whose Text and Tag can be set works here.
    ''' </summary>
    Private Sub LoadForoshande(ByVal S As SaveItem.PublicFacilityHomeStaticSaveItem, ByVal TxtIdForosh As Control, ByVal TxtForoshande As Control, ByVal TxtForoshandeMobil As Control, ByVal TxtForoshandeFax As Control, ByVal TxtForoshandePhone As Control, ByVal TxtAddressForoshande As Control, ByVal TxtAddressMelk As Control)
        TxtIdForosh.Text = S.Id
        TxtForoshande.Text = S.Persons.FN_LN
        TxtForoshandeMobil.Text = S.Persons.Mobil
        TxtForoshandeFax.Text = S.Persons.FaxNumber
        ' The phone box shows one number when the other is empty. It joins both with " , " when
        ' both are present, so "111" and "222" give "111 , 222". When both are empty, the first
        ' branch writes the empty second number.
        If S.Persons.TelNumber1 = "" Then
            TxtForoshandePhone.Text = S.Persons.TelNumber2
        ElseIf S.Persons.TelNumber2 = "" Then
            TxtForoshandePhone.Text = S.Persons.TelNumber1
        Else
            TxtForoshandePhone.Text = S.Persons.TelNumber1 & " , " & S.Persons.TelNumber2
        End If
        TxtAddressForoshande.Text = S.Persons.Address
        TxtAddressMelk.Text = S.AddressMelk
        ' The Id box's Tag holds the whole property item, so later code can read the owner and
        ' address without querying again.
        TxtIdForosh.Tag = S
    End Sub

    ''' <summary>Lists the exchange's payment conditions (tblSabteChangeMelkConditions) in LvDataConditions.</summary>
    Public Function LoadDataConditions(ByVal LdI As SaveItem.PublicSabteChangeMelkSaveItem) As ResultBack.PublicResultBack
        Dim Result As New ResultBack.PublicResultBack
        Try
            ' The list is emptied first, so loading the same exchange twice never duplicates rows.
            LvDataConditions.Items.Clear()
            Dim Dt As New DataTable
            ' The query is parameterised by the exchange Id and ordered by the row Id. The adapter
            ' opens and closes its own connection during Fill, and Using disposes it.
            Using Da As New SqlDataAdapter("SELECT * FROM tblSabteChangeMelkConditions WHERE IdSabteChangeMelk = @Id ORDER BY Id", ConnStr)
                Da.SelectCommand.Parameters.Add("@Id", SqlDbType.Decimal).Value = LdI.Id
                Da.Fill(Dt)
            End Using
            For Each Row As DataRow In Dt.Rows
                Dim Condition As New SaveItem.PublicSabteChangeMelkConditionsSaveItem
                Condition.DateStep = Row("DateStep")
                Condition.PriceStep = Row("PriceStep")
                ' Only the description may be DBNull and becomes "". DateStep and PriceStep are
                ' assigned as read, so a DBNull in them throws into the Catch.
                Condition.Descriptions = If(Row("Descriptions") Is DBNull.Value, "", Row("Descriptions"))
                Dim Item As New ListViewItem
                FillConditionItem(Item, Condition)
                LvDataConditions.Items.Add(Item)
            Next
            ' Numbering runs once, after every row is in the list.
            RenumberConditions()
            Result.Result = True
        Catch ex As Exception
            Result.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري شرايط معاوضه.")
        End Try
        Return Result
    End Function

    ''' <summary>Empties the entry boxes and their Tags and sets the amounts to 0, as on a freshly opened form.</summary>
    Private Sub ClearData()
        ' Text and Tag are both emptied. Several handlers and EditData decide by whether a Tag is
        ' Nothing, so leaving an old Tag would carry a past choice into a new entry.
        For Each C As Control In New Control() {txtIdForosh1, txtForoshande1, txtForoshandeMobil1, txtForoshandeFax1, TxtForoshandePhone1, TxtAddressForoshande1, txtAddressMelk1, _
                                                txtIdForosh2, txtForoshande2, txtForoshandeMobil2, txtForoshandeFax2, TxtForoshandePhone2, TxtAddressForoshande2, txtAddressMelk2, _
                                                TxtIdRahgiri, TxtShomare, txtDesc, TxtDescAll, txtKarshenas, txtNerkhForoshande, txtNerkhKharidar, txtNerkhKarshenas}
            C.Text = ""
            C.Tag = Nothing
        Next
        For Each C As Control In New Control() {UltraMskPriceKol1, UltraMskPriceVam1, UltraMskPriceKol2, UltraMskPriceVam2, UltraMskPrice1, UltraMskPrice2, UltraMskPriceSub1, UltraMskPriceSub2, _
                                                UltraMskPriceNerkhForoshande, UltraMskSabetForooshande, UltraMskPriceKolForoshande, _
                                                UltraMskPriceNerkhKharidar, UltraMskSabetKharidar, UltraMskPriceKolKharidar, _
                                                UltraMskPriceNerkhKarshenas, UltraMskSabetKarshenas, UltraMskPriceKolKarshenas}
            ' The amounts get "0", not "", because the check handlers and EditData pass these
            ' texts to Convert.ToDecimal.
            C.Text = "0"
        Next
        ' The check boxes are cleared after the amounts are zeroed. Any handler this fires then
        ' recomputes its totals from zeros, and it skips the expert recalculation because
        ' txtNerkhKarshenas.Tag is already Nothing.
        CheckForoshandeNerkh.Checked = False
        CheckForoshandeSabet.Checked = False
        CheckKharidarNerkh.Checked = False
        CheckKharidarSabet.Checked = False
        CheckKarshenasNerkh.Checked = False
        CheckKarshenasSabet.Checked = False
        ' The seller and buyer rate choice lists are emptied so no earlier group is offered on the
        ' cleared form.
        ArrayOfListViewForoshande.Clear()
        ArrayOfListViewKharidar.Clear()
    End Sub

    ''' <summary>Marks the exchange as being edited by UserEditor (Nothing clears the mark).</summary>
    Private Function UpdateUserEditorForSabteChangeMelk(ByVal Id As Object, ByVal UserEditor As Object) As Object
        Dim Com As New SqlCommand
        Dim Con As New SqlConnection
        Try
            Con.ConnectionString = ConnStr
            Com.CommandType = CommandType.StoredProcedure
            Com.Connection = Con
            Con.Open()
            Com.CommandText = "UpdateUserEditorForSabteChangeMelk"
            ' Id is passed as trimmed text, and the Decimal parameter converts it when the command
            ' runs, so a non-numeric Id fails there and reaches the Catch.
            Com.Parameters.Add("@Id", SqlDbType.Decimal).Value = Trim(Id)
            ' Nothing becomes DBNull.Value, which stores a NULL editor and so clears the mark.
            Com.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50).Value = If(UserEditor, DBNull.Value)
            Com.ExecuteNonQuery()
            Con.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' The Finally closes a connection that is still open after a failure between Open and
            ' Close.
            If Con.State = ConnectionState.Open Then Con.Close()
        End Try
        ' The function always returns Nothing, so callers cannot tell success from failure; a
        ' failure shows only as the error box.
        Return Nothing
    End Function

    ''' <summary>
    ''' The contract date must be filled in, valid, inside the current working year, and that year
    ''' must be active; the first failure is shown and the date box gets the focus.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim Result As Boolean = True
        ' A date box that holds only its separators, "/  /", counts as empty.
        If Trim(txtDate.Text) <> "/  /" Then
            Dim ClsValid As New ValidationData
            If ClsValid.ValidData(Trim(txtDate.Text)) = True Then
                ' The year bounds come from the database for the form's current year id, so each
                ' validation queries again.
                Dim ResultBack As ResultBack.PublicResultBackProfessional = (New LoadClass.LoadComboSal).LoadOneSal(Me.GetSetNewSalId, ConnStr)
                ' Both flags must agree: Result True and ResultError False. Any other pair is
                ' treated as a failed read.
                If ResultBack.Result = True And ResultBack.ResultError = False Then
                    Dim Sal As SaveItem.PublicSalSaveItem = CType(ResultBack.Obj, SaveItem.PublicSalSaveItem)
                    ' The dates are compared as text, so the order is right only when the box and
                    ' the year bounds share one fixed-width form.
                    If Trim(txtDate.Text) >= Sal.StartDay And Trim(txtDate.Text) <= Sal.EndDay Then
                        ' A date inside the range still fails when the year is inactive, so every
                        ' failure path sets Result False and focuses the date box.
                        If Sal.IsActive = False Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Result = False
                            txtDate.Focus()
                        End If
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & Sal.StartDay & " تا " & Sal.EndDay & " مي باشد.")
                        Result = False
                        txtDate.Focus()
                    End If
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Result = False
                    txtDate.Focus()
                End If
            Else
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & ClsValid.MinYearMD & " تا " & ClsValid.MaxYearMD & " مي باشد.")
                Result = False
                txtDate.Focus()
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Result = False
            txtDate.Focus()
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Saves the edited exchange through UpdateSabteChangeMelk (which rebuilds its voucher rows and
    ''' drops its old payment conditions), then stores the listed conditions again. True on success.
    ''' </summary>
    Public Function EditData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal sv1 As SaveItem.PublicFacilityHomeStaticSaveItem, ByVal sv2 As SaveItem.PublicFacilityHomeStaticSaveItem, ByVal ArrOfSVKarshenasCalc2 As Collection(Of SaveItem.PublicSVKarshenasCalc), ByVal IdAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation) As Boolean
        Dim com As New SqlCommand
        Dim CN As New SqlConnection
        Try
            CN.ConnectionString = ConnStr
            com.CommandType = CommandType.StoredProcedure
            com.Connection = CN
            com.CommandText = "UpdateSabteChangeMelk"
            com.Parameters.Add("@Id", SqlDbType.Decimal).Value = Id
            com.Parameters.Add("@IdSanad", SqlDbType.Decimal).Value = IdSanad
            ' The old property ids come from GetSetProperties, the exchange as it was loaded. The
            ' procedure then gets both the previous and the new properties of each side.
            com.Parameters.Add("@IdFacilityHome1Old", SqlDbType.Decimal).Value = Trim(GetSetProperties.Foroshande1.Id)
            com.Parameters.Add("@IdFacilityHome2Old", SqlDbType.Decimal).Value = Trim(GetSetProperties.Foroshande2.Id)
            com.Parameters.Add("@IdFacilityHome1", SqlDbType.Decimal).Value = Trim(sv1.Id)
            com.Parameters.Add("@IdFacilityHome2", SqlDbType.Decimal).Value = Trim(sv2.Id)
            com.Parameters.Add("@IdPersonsForoshande1", SqlDbType.Decimal).Value = Trim(sv1.Persons.Id)
            com.Parameters.Add("@IdPersonsForoshande2", SqlDbType.Decimal).Value = Trim(sv2.Persons.Id)
            com.Parameters.Add("@IdRahgiri", SqlDbType.VarChar, 50).Value = Trim(TxtIdRahgiri.Text)
            ' txtKarshenas.Tag must hold an expert item. A Nothing Tag makes this line throw, and
            ' the edit ends in the Catch.
            com.Parameters.Add("@IdKarshenas", SqlDbType.Decimal).Value = Trim(txtKarshenas.Tag.Id)
            com.Parameters.Add("@DateSabt", SqlDbType.DateTime).Value = New ClassDateTime().miladi(txtDate.Text)
            com.Parameters.Add("@ShomareSabt", SqlDbType.VarChar, 50).Value = Trim(TxtShomare.Text)
            com.Parameters.Add("@PriceVamSabtForoshande1", SqlDbType.Decimal).Value = Trim(UltraMskPriceVam1.Text)
            com.Parameters.Add("@PriceVamSabtForoshande2", SqlDbType.Decimal).Value = Trim(UltraMskPriceVam2.Text)
            com.Parameters.Add("@PriceSabtForoshande1", SqlDbType.Decimal).Value = Trim(UltraMskPriceKol1.Text)
            com.Parameters.Add("@PriceSabtForoshande2", SqlDbType.Decimal).Value = Trim(UltraMskPriceKol2.Text)
            ' Whichever difference box is nonzero becomes @PriceSub. Sub1 0 with Sub2 300 sends
            ' 300, and two zeros send 0.
            If Convert.ToDecimal(UltraMskPriceSub1.Text) = 0 Then
                com.Parameters.Add("@PriceSub", SqlDbType.Decimal).Value = Trim(UltraMskPriceSub2.Text)
            Else
                com.Parameters.Add("@PriceSub", SqlDbType.Decimal).Value = Trim(UltraMskPriceSub1.Text)
            End If
            ' CObj gives both branches of If the type Object, so an unchecked rate can send
            ' DBNull.Value as its Id; its amounts then go as 0.
            com.Parameters.Add("@IdNerkhForoshande", SqlDbType.Decimal).Value = If(CheckForoshandeNerkh.Checked, CObj(Trim(txtNerkhForoshande.Tag.Id)), DBNull.Value)
            com.Parameters.Add("@PriceNerkhForoshande", SqlDbType.Decimal).Value = If(CheckForoshandeNerkh.Checked, Convert.ToDecimal(Trim(UltraMskPriceNerkhForoshande.Text)), 0D)
            com.Parameters.Add("@PriceNerkhSabetForoshande", SqlDbType.Decimal).Value = If(CheckForoshandeSabet.Checked, Convert.ToDecimal(Trim(UltraMskSabetForooshande.Text)), 0D)
            com.Parameters.Add("@IdNerkhKharidar", SqlDbType.Decimal).Value = If(CheckKharidarNerkh.Checked, CObj(Trim(txtNerkhKharidar.Tag.Id)), DBNull.Value)
            com.Parameters.Add("@PriceNerkhKharidar", SqlDbType.Decimal).Value = If(CheckKharidarNerkh.Checked, Convert.ToDecimal(Trim(UltraMskPriceNerkhKharidar.Text)), 0D)
            com.Parameters.Add("@PriceNerkhSabetKharidar", SqlDbType.Decimal).Value = If(CheckKharidarSabet.Checked, Convert.ToDecimal(Trim(UltraMskSabetKharidar.Text)), 0D)
            com.Parameters.Add("@IdNerkhKarshenas", SqlDbType.Decimal).Value = If(CheckKarshenasNerkh.Checked, CObj(Trim(txtNerkhKarshenas.Tag.Id)), DBNull.Value)
            com.Parameters.Add("@PriceNerkhKarshenas", SqlDbType.Decimal).Value = If(CheckKarshenasNerkh.Checked, Convert.ToDecimal(Trim(UltraMskPriceNerkhKarshenas.Text)), 0D)
            com.Parameters.Add("@PriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = If(CheckKarshenasSabet.Checked, Convert.ToDecimal(Trim(UltraMskSabetKarshenas.Text)), 0D)
            com.Parameters.Add("@Description", SqlDbType.VarChar, 200).Value = Trim(txtDesc.Text)
            ' The contract text built here starts Description3, Description4 and Description5 and
            ' each extra expert's texts. The expert texts add the expert's name to it.
            Dim Gharardad As String = "قرارداد " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text & " خريدار " & sv2.Persons.FN_LN & " فروشنده " & sv1.Persons.FN_LN
            com.Parameters.Add("@Description1", SqlDbType.VarChar, 200).Value = "خريد از " & sv1.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text
            com.Parameters.Add("@Description2", SqlDbType.VarChar, 200).Value = "فروش به " & sv2.Persons.FN_LN & " طي قرارداد شماره " & TxtShomare.Text & " مورخه " & txtDate.Text & " و كد رهگيري " & TxtIdRahgiri.Text
            com.Parameters.Add("@Description3", SqlDbType.VarChar, 200).Value = Gharardad & " كارشناس " & txtKarshenas.Text
            com.Parameters.Add("@Description4", SqlDbType.VarChar, 200).Value = Gharardad & " كارشناس " & txtKarshenas.Text
            com.Parameters.Add("@Description5", SqlDbType.VarChar, 200).Value = Gharardad
            com.Parameters.Add("@IdSal", SqlDbType.VarChar, 50).Value = Me.GetSetNewSalId
            ' @MDate is today's short date text, which the DateTime parameter converts. @SDate is
            ' then derived from that same parameter value, so both give the same day.
            com.Parameters.Add("@MDate", SqlDbType.DateTime).Value = Trim(Date.Now.ToShortDateString)
            com.Parameters.Add("@SDate", SqlDbType.VarChar, 10).Value = New ClassDateTime().GetshamsiHistory(com.Parameters.Item("@MDate").Value)
            com.Parameters.Add("@UserName", SqlDbType.VarChar, 50).Value = Me.GetSetUserName
            com.Parameters.Add("@IdOperation", SqlDbType.Decimal).Value = OperationSoftWare.ArrOfOperationSoftWare(CssEnum.Operation.Add_New).Id
            com.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = IdAmlakOperation

            ' Extra experts as in AddData: numbered from 2, their shares summed with the main expert's.
            Dim cnt As Integer = 2
            Dim sumPriceNerkhKarshenas As Decimal = If(CheckKarshenasNerkh.Checked, CDec(UltraMskPriceNerkhKarshenas.Text), 0D)
            Dim sumPriceNerkhSabetKarshenas As Decimal = If(CheckKarshenasSabet.Checked, CDec(UltraMskSabetKarshenas.Text), 0D)
            ' Each extra expert adds six parameters named with a running suffix. Two extras use
            ' suffixes 2 and 3, and the sums then cover the main expert plus both extras.
            For Each v As SaveItem.PublicSVKarshenasCalc In ArrOfSVKarshenasCalc2
                com.Parameters.Add("@IdKarshenas" & cnt, SqlDbType.Decimal).Value = v.IdKarshenas
                com.Parameters.Add("@IdNerkhKarshenas" & cnt, SqlDbType.Decimal).Value = v.IdNerkhKarshenas
                com.Parameters.Add("@PriceNerkhKarshenas" & cnt, SqlDbType.Decimal).Value = v.PriceNerkhKarshenas
                com.Parameters.Add("@PriceNerkhSabetKarshenas" & cnt, SqlDbType.Decimal).Value = v.PriceNerkhSabetKarshenas
                com.Parameters.Add("@DescriptionKarBed" & cnt, SqlDbType.VarChar, 200).Value = Gharardad & " كارشناس " & v.KarshenasName
                com.Parameters.Add("@DescriptionKarBes" & cnt, SqlDbType.VarChar, 200).Value = Gharardad & " كارشناس " & v.KarshenasName
                sumPriceNerkhKarshenas += v.PriceNerkhKarshenas
                sumPriceNerkhSabetKarshenas += v.PriceNerkhSabetKarshenas
                cnt += 1
            Next
            com.Parameters.Add("@SumAllPriceNerkhKarshenas", SqlDbType.Decimal).Value = sumPriceNerkhKarshenas
            com.Parameters.Add("@SumAllPriceNerkhSabetKarshenas", SqlDbType.Decimal).Value = sumPriceNerkhSabetKarshenas

            ' The connection is opened only after every parameter is built, so it stays open just
            ' for the single execute.
            CN.Open()
            com.ExecuteNonQuery()
            CN.Close()
            ' The procedure dropped the old conditions; the listed ones are stored again.
            AddDataConditions(Id)
            ' True is returned only after AddDataConditions has run; an exception from either step
            ' returns False through the Catch.
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ويرايش ثبت معاوضه ملك با شكست روبه رو گرديد.")
            Return False
        Finally
            If CN.State = ConnectionState.Open Then CN.Close()
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the list row of the edited exchange from the form (its Tag and its columns, in the
    ''' order AddDirectItem writes them); Id and IdSanad stay.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Sv1 As SaveItem.PublicFacilityHomeStaticSaveItem, ByVal Sv2 As SaveItem.PublicFacilityHomeStaticSaveItem, ByVal Sv3 As SaveItem.PublicKarshenasSaveItem) As Boolean
        Try
            If Item Is Nothing Then Return False
            ' The list form opens the edit without GetSetLst: the row's own list is the one.
            If Lst Is Nothing Then Lst = Item.ListView
            ' The row's Tag must be a PublicSabteChangeMelkSaveItem; any other type throws, and
            ' the Catch returns False.
            Dim Old As SaveItem.PublicSabteChangeMelkSaveItem = Item.Tag
            Dim KeepText As String = Item.Text
            Dim Index As Integer = Item.Index
            ' AddDirectItem builds the new row at the end of the list; it then takes the old row's place.
            IdSanad = Old.IdSanad
            ' The count is taken first. A call that does not add exactly one row returns False and
            ' leaves the old row untouched.
            Dim Count As Integer = Lst.Items.Count
            If Not AddDirectItem(Old.Id, Sv1, Sv2, Sv3) OrElse Lst.Items.Count <> Count + 1 Then Return False
            ' The new row is taken from the end of the list, where it was added.
            Dim NewItem As ListViewItem = Lst.Items(Lst.Items.Count - 1)
            Dim Sv As SaveItem.PublicSabteChangeMelkSaveItem = NewItem.Tag
            ' The temporary row is removed, so the list keeps one row per exchange and the edited
            ' row keeps its position, for example index 3 stays at index 3.
            Lst.Items.Remove(NewItem)
            ' Clearing the subitems also drops column 0, which is the item's own text, so the kept
            ' text is restored before columns 1 onward are copied.
            Item.SubItems.Clear()
            Item.Text = KeepText
            For i As Integer = 1 To NewItem.SubItems.Count - 1
                Item.SubItems.Add(NewItem.SubItems(i).Text)
            Next
            Item.Tag = Sv
            ' The colors mark the row as just changed, the same way a newly inserted row is
            ' marked.
            Item.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Item.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            ' Unlike the other methods, a failure here shows no error box and is reported only by
            ' False.
            Return False
        End Try
    End Function

End Class
