' Builds one loan-sale record from the selected seller, buyer and expert and from the form's
' fields, then adds it as a row to the list view Lst; other methods here check groups of form
' fields before that happens. AddDirectItem reads the rate selections from the Tag of
' txtNerkhForoshande, txtNerkhKharidar and txtNerkhKarshenas and the amounts from the masked text
' boxes without checking them. The DataValidationUltraGroupBox3, 4 and 8 checks confirm those
' inputs for each ticked option. DataValidationUltraGroupBox3 ends by calling ValidationMainData,
' which checks the date against the working period loaded from the database. Each check shows a
' message through ErrorMsgBox and moves focus to the first field that fails.
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DialogDescription

Imports RequireClass
Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True once the row is added, or False if any step throws; the exception is swallowed,
    ''' so the caller only learns of failure from the return value. Sv1 supplies the seller and its
    ''' loan price, Sv2 the buyer and Sv3 the expert.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal Sv1 As SaveItem.PublicVamSaveItem, ByVal Sv2 As SaveItem.PublicPersonsSaveItem, ByVal Sv3 As SaveItem.PublicKarshenasSaveItem) As Object
        Try

            Dim Lv As New ListViewItem

            Dim SaveItem As New SaveItem.PublicSabteVamSaveItem
            SaveItem.Id = Id
            ' IdSanad comes from the form, not from the parameters, so every row added in one
            ' session shares the form's current value.
            SaveItem.IdSanad = IdSanad

            ' Each field is copied one by one into the new PublicSabteVamSaveItem rather than
            ' assigning Sv1, Sv2 or Sv3 directly.
            SaveItem.Foroshande.Id = Sv1.Id
            SaveItem.Foroshande.PriceVam = Sv1.PriceVam

            SaveItem.Foroshande.Persons.Id = Sv1.Persons.Id
            SaveItem.Foroshande.Persons.Name = Sv1.Persons.Name
            SaveItem.Foroshande.Persons.Family = Sv1.Persons.Family
            SaveItem.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN


            SaveItem.Foroshande.Persons.Address = Sv1.Persons.Address
            SaveItem.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            SaveItem.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            SaveItem.Foroshande.Persons.Mobil = Sv1.Persons.Mobil
            SaveItem.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber

            SaveItem.Foroshande.PriceVam = Sv1.PriceVam

            SaveItem.Kharidar.Id = Sv2.Id
            SaveItem.Kharidar.Name = Sv2.Name
            SaveItem.Kharidar.Family = Sv2.Family
            SaveItem.Kharidar.FN_LN = Sv2.FN_LN

            SaveItem.Kharidar.Address = Sv2.Address
            SaveItem.Kharidar.TelNumber1 = Sv2.TelNumber1
            SaveItem.Kharidar.TelNumber2 = Sv2.TelNumber2
            SaveItem.Kharidar.Mobil = Sv2.Mobil
            SaveItem.Kharidar.FaxNumber = Sv2.FaxNumber


            SaveItem.Karshenas.Id = Sv3.Id
            SaveItem.Karshenas.Name = Sv3.Name
            SaveItem.Karshenas.Family = Sv3.Family
            SaveItem.Karshenas.FN_LN = Sv3.FN_LN


            ' The trimmed masked text is assigned as is; DataValidationUltraGroupBox3 is what
            ' ensures it is numeric and nonzero.
            SaveItem.PriceSabt = Trim(UltraMskPriceKol.Text)

            ' A ticked rate option needs an object in the text box's Tag with Id and Name members,
            ' read late-bound; a Nothing Tag throws here and the method returns False. An unticked
            ' option stores Id 0, an empty name and price 0.
            If CType(Me.CheckForoshandeNerkh, CheckBox).Checked = True Then
                SaveItem.NerkhForoshande.Id = txtNerkhForoshande.Tag.Id
                SaveItem.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                SaveItem.PriceNerkhForoshande = Trim(UltraMskPriceNerkhForoshande.Text)
            Else
                SaveItem.NerkhForoshande.Id = 0
                SaveItem.NerkhForoshande.Name = ""
                SaveItem.PriceNerkhForoshande = 0
            End If

            ' A fixed amount is taken from its masked box only when its option is ticked;
            ' otherwise 0 is stored.
            If CType(Me.CheckForoshandeSabet, CheckBox).Checked = True Then
                SaveItem.PriceNerkhSabetForoshande = Trim(UltraMskSabetForooshande.Text)
            Else
                SaveItem.PriceNerkhSabetForoshande = 0
            End If
            If CType(Me.CheckKharidarNerkh, CheckBox).Checked = True Then
                SaveItem.NerkhKharidar.Id = txtNerkhKharidar.Tag.Id
                SaveItem.NerkhKharidar.Name = txtNerkhKharidar.Tag.Name

                SaveItem.PriceNerkhKharidar = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                SaveItem.NerkhKharidar.Id = 0
                SaveItem.NerkhKharidar.Name = ""
                SaveItem.PriceNerkhKharidar = 0
            End If
            If CType(Me.CheckKharidarSabet, CheckBox).Checked = True Then
                SaveItem.PriceNerkhSabetKharidar = Trim(UltraMskSabetKharidar.Text)
            Else
                SaveItem.PriceNerkhSabetKharidar = 0
            End If
            If CType(Me.CheckKarshenasNerkh, CheckBox).Checked = True Then
                SaveItem.NerkhKarshenas.Id = txtNerkhKarshenas.Tag.Id
                SaveItem.NerkhKarshenas.Name = txtNerkhKarshenas.Tag.Name
                SaveItem.PriceNerkhKarshenas = Trim(UltraMskPriceNerkhKarshenas.Text)
            Else
                SaveItem.NerkhKarshenas.Id = 0
                SaveItem.NerkhKarshenas.Name = ""
                SaveItem.PriceNerkhKarshenas = 0
            End If
            If CType(Me.CheckKarshenasSabet, CheckBox).Checked = True Then

                SaveItem.PriceNerkhSabetKarshenas = Trim(UltraMskSabetKarshenas.Text)
            Else
                SaveItem.PriceNerkhSabetKarshenas = 0
            End If


            SaveItem.DateSabt = New RequireClass.ClassDateTime().miladi(Trim(txtDate.Text))
            SaveItem.ShomareSabt = Trim(TxtShomare.Text)
            SaveItem.Description = Trim(txtDesc.Text)
            SaveItem.UserEditor = System.DBNull.Value

            ' Builds one phone string for the buyer from two fields. With "" and "222" it is
            ' "222"; with "111" and "" it is "111"; with "111" and "222" it is "111,222". If both
            ' are empty the result is an empty string.
            If SaveItem.Kharidar.TelNumber1 = "" Then
                SaveItem.TelKharidar = SaveItem.Kharidar.TelNumber2
            ElseIf SaveItem.Kharidar.TelNumber2 = "" Then
                SaveItem.TelKharidar = SaveItem.Kharidar.TelNumber1
            ElseIf SaveItem.Kharidar.TelNumber1 <> "" And SaveItem.Kharidar.TelNumber2 <> "" Then
                SaveItem.TelKharidar = SaveItem.Kharidar.TelNumber1 & "," & SaveItem.Kharidar.TelNumber2
            End If

            ' The seller's phone string is built with the same three cases as the buyer's.
            If SaveItem.Foroshande.Persons.TelNumber1 = "" Then
                SaveItem.TelForoshande = SaveItem.Foroshande.Persons.TelNumber2
            ElseIf SaveItem.Foroshande.Persons.TelNumber2 = "" Then
                SaveItem.TelForoshande = SaveItem.Foroshande.Persons.TelNumber1
            ElseIf SaveItem.Foroshande.Persons.TelNumber1 <> "" And SaveItem.Foroshande.Persons.TelNumber2 <> "" Then
                SaveItem.TelForoshande = SaveItem.Foroshande.Persons.TelNumber1 & "," & SaveItem.Foroshande.Persons.TelNumber2
            End If

            ' The whole record is kept on the row, and the subitems below only show copies of its
            ' fields.
            Lv.Tag = SaveItem
            ' The row number is the list count plus one, formatted with a width equal to its own
            ' digit count. With 9 rows already present the new number is 10, the format is
            ' "{0:D2}" and the text is "10". No leading zeros are ever added.
            Lv.Text = String.Format("{0:D" & (Lst.Items.Count + 1).ToString.Length & "}", Lst.Items.Count + 1)



            ' The order of these Add calls sets the column each value lands in, so inserting or
            ' moving one shifts every later column in the list view.
            Lv.SubItems.Add(SaveItem.IdSanad)
            Lv.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(SaveItem.DateSabt))

            Lv.SubItems.Add(SaveItem.Foroshande.Id)
            Lv.SubItems.Add(SaveItem.Foroshande.Persons.Name)
            Lv.SubItems.Add(SaveItem.Foroshande.Persons.Family)
            Lv.SubItems.Add(SaveItem.Foroshande.PriceVam)
            Lv.SubItems.Add(SaveItem.Kharidar.Name)
            Lv.SubItems.Add(SaveItem.Kharidar.Family)
            Lv.SubItems.Add(SaveItem.ShomareSabt)
            Lv.SubItems.Add(SaveItem.PriceSabt)
            Lv.SubItems.Add(SaveItem.Karshenas.FN_LN)
            Lv.SubItems.Add(SaveItem.NerkhForoshande.Name)
            Lv.SubItems.Add(SaveItem.PriceNerkhForoshande)
            Lv.SubItems.Add(SaveItem.PriceNerkhSabetForoshande)
            Lv.SubItems.Add(SaveItem.NerkhKharidar.Name)
            Lv.SubItems.Add(SaveItem.PriceNerkhKharidar)
            Lv.SubItems.Add(SaveItem.PriceNerkhSabetKharidar)
            Lv.SubItems.Add(SaveItem.NerkhKarshenas.Name)
            Lv.SubItems.Add(SaveItem.PriceNerkhKarshenas)
            Lv.SubItems.Add(SaveItem.PriceNerkhSabetKarshenas)
            Lv.SubItems.Add(SaveItem.Description)
            Lv.SubItems.Add(SaveItem.Foroshande.Persons.TelNumber1)
            Lv.SubItems.Add(SaveItem.Foroshande.Persons.TelNumber2)
            Lv.SubItems.Add(SaveItem.Foroshande.Persons.Mobil)
            Lv.SubItems.Add(SaveItem.Foroshande.Persons.FaxNumber)
            Lv.SubItems.Add(SaveItem.Foroshande.Persons.Address)
            Lv.SubItems.Add(SaveItem.Kharidar.TelNumber1)
            Lv.SubItems.Add(SaveItem.Kharidar.TelNumber2)
            Lv.SubItems.Add(SaveItem.Kharidar.Mobil)
            Lv.SubItems.Add(SaveItem.Kharidar.FaxNumber)
            Lv.SubItems.Add(SaveItem.Kharidar.Address)

            If SaveItem.UserEditor IsNot System.DBNull.Value Then
                Lv.SubItems.Add(SaveItem.UserEditor)
            Else
                Lv.SubItems.Add("")
            End If


            ' The state image is set before the row joins Lst.
            Lv.StateImageIndex = 0
            Lst.Items.Add(Lv)

            ' Focusing and scrolling to the new row only works after it has been added to Lst, so
            ' these calls must stay below Items.Add.
            Lv.Focused = True
            Lv.EnsureVisible()
            ' The colors come from DesignClass and mark the row as newly inserted.
            Lv.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lv.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert


            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the expert's commission options, then collects the expert calculation data from
    ''' UltraGroupBoxKarshenas. Returns a result whose Result and ResultError show success.
    ''' </summary>
    Public Function DataValidationUltraGroupBox8() As ResultBack.PublicResultBackProfessional

        Dim rt As New ResultBack.PublicResultBackProfessional
        ' The result starts as a failure, so every early return below reports failure without
        ' setting the flags again.
        rt.Result = False
        rt.ResultError = True
        'هوم کارشناس
        Dim CollectionCalcKarshenas As Collection(Of SaveItem.PublicSVKarshenasCalc)
        ' A ticked rate option is valid only if a rate object has been placed in the text box's
        ' Tag.
        If CType(Me.CheckKarshenasNerkh, CheckBox).Checked = True Then
            If txtNerkhKarshenas.Tag Is Nothing Then
                ErrorMsgBox("", False, "لطفا نرخ كميسيون براي كارشناس را به طور صحيح انتخاب كنيد.")
                txtNerkhKarshenas.Focus()
                Return rt
            End If
        End If
        If CType(Me.CheckKarshenasSabet, CheckBox).Checked = True Then
            ' OrElse skips the comparison with 0 when the text is not numeric; otherwise the
            ' string would be converted to a number and could throw.
            If Not IsNumeric(Trim(UltraMskSabetKarshenas.Text)) OrElse Trim(UltraMskSabetKarshenas.Text) = 0 Then
                ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي كارشناس را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKarshenas.Focus()
                Return rt
            End If
        End If
        ' The result object is replaced by the one returned from UcKarshenasCalc, and on success
        ' its Obj holds the collection of calculation items.
        rt = UcKarshenasCalc.ReArrOfSVKarshenasCalc(UltraGroupBoxKarshenas, True)


        ' On success both flags are set again, so Result is True even if the returned object left
        ' it False.
        If rt.ResultError = False Then
            CollectionCalcKarshenas = rt.Obj
            rt.Result = True
            rt.ResultError = False


        Else
            ' On error the returned object's Obj is passed to ErrorMsgBox, and the failed result
            ' is returned unchanged.
            ErrorMsgBox(rt.Obj, True, "بروز خطا در هنگام ارزيابي اطلاعات كارشناس .")
        End If


        Return rt
    End Function

    ''' <summary>
    ''' Applies to the seller and the buyer the same rules that DataValidationUltraGroupBox8 applies
    ''' to the expert, in the order seller rate, seller fixed, buyer rate, buyer fixed. It stops at
    ''' the first failure.
    ''' </summary>
    Public Function DataValidationUltraGroupBox4() As Boolean
        Dim Result As Boolean = True

        If CType(Me.CheckForoshandeNerkh, CheckBox).Checked = True Then
            If txtNerkhForoshande.Tag Is Nothing Then
                ErrorMsgBox("", False, "لطفا نرخ كميسيون براي فروشنده را به طور صحيح انتخاب كنيد.")
                txtNerkhForoshande.Focus()
                Result = False
                ' Jumping to the exit label stops the later checks, so only one message is shown
                ' and focus stays on the first bad field.
                GoTo ExitProsedure
            End If
        End If
        If CType(Me.CheckForoshandeSabet, CheckBox).Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetForooshande.Text)) OrElse Trim(UltraMskSabetForooshande.Text) = 0 Then
                ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي فروشنده را به طور صحيح انتخاب كنيد.")
                UltraMskSabetForooshande.Focus()
                Result = False
                GoTo ExitProsedure
            End If
        End If


        If CType(Me.CheckKharidarNerkh, CheckBox).Checked = True Then
            If txtNerkhKharidar.Tag Is Nothing Then
                ErrorMsgBox("", False, "لطفا نرخ كميسيون براي خريدار را به طور صحيح انتخاب كنيد.")
                txtNerkhKharidar.Focus()
                Result = False
                GoTo ExitProsedure
            End If
        End If
        If CType(Me.CheckKharidarSabet, CheckBox).Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetKharidar.Text)) OrElse Trim(UltraMskSabetKharidar.Text) = 0 Then
                ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي خريدار را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKharidar.Focus()
                Result = False
                GoTo ExitProsedure
            Else

            End If
        Else

        End If
ExitProsedure:
        Return Result

    End Function
    ''' <summary>
    ''' Checks fields in a fixed order: date present, date valid, contract number, sale price, then
    ''' ValidationMainData. Each step runs only when the earlier ones pass, so the user sees one
    ''' message at a time.
    ''' </summary>
    Public Function DataValidationUltraGroupBox3() As Boolean
        Dim Result As Boolean = True
        ' A trimmed text equal to the bare mask separators counts as no date entered.
        If Trim(txtDate.Text) = "/  /" Then
            ErrorMsgBox("", False, "لطفا تاريخ قرارداد را وارد كنيد.")
            txtDate.Focus()
            Result = False
        Else

            Dim vd As New RequireClass.ValidationData
            If vd.ValidData(txtDate.Text) = False Then
                ' The message includes the allowed year range reported by ValidationData's
                ' MinYearMD and MaxYearMD.
                ErrorMsgBox("", False, "لطفا تاريخ قرارداد را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & vd.MinYearMD & " و " & vd.MaxYearMD & " ميباشد.")
                txtDate.Focus()
                Result = False
            Else

                If Trim(TxtShomare.Text) = "" Then
                    ErrorMsgBox("", False, "لطفا شماره قرارداد را به طور كامل وارد كنيد.")
                    TxtShomare.Focus()
                    Result = False
                ElseIf Not IsNumeric(Trim(UltraMskPriceKol.Text)) OrElse Trim(UltraMskPriceKol.Text) = 0 Then
                    ErrorMsgBox("", False, "لطفا مبلغ فروش را به طور صحيح انتخاب كنيد.")
                    UltraMskPriceKol.Focus()
                    Result = False
                Else
                    ' Runs only after all the field checks above pass, and its result decides the
                    ' final outcome.
                    If ValidationMainData() = True Then

                        Result = True
                    Else
                        Result = False
                    End If
                End If


            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Checks that the entered date falls inside the working period loaded for GetSetNewSalId and
    ''' that this period is active. The empty and invalid date checks are repeated first, so the
    ''' method can also be called on its own.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim Rs As ResultBack.PublicResultBackProfessional

        Dim Msg As String = ""

        Dim SalItem As New SaveItem.PublicSalSaveItem

        Dim Result As Boolean = True
        If Trim(txtDate.Text) <> "/  /" Then
            Dim vd As New RequireClass.ValidationData
            If vd.ValidData(Trim(txtDate.Text)) = True Then


                Rs = (New RequireClass.LoadClass.LoadComboSal).LoadOneSal(GetSetNewSalId, ConnStr)
                If Rs.Result = True And Rs.ResultError = False Then
                    SalItem = Rs.Obj
                    ' The trimmed date text is compared directly with the period's StartDay and
                    ' EndDay, and both ends are included.
                    If Trim(txtDate.Text) >= SalItem.StartDay And Trim(txtDate.Text) <= SalItem.EndDay Then

                        ' A date inside the period is still refused when the period has been made
                        ' inactive.
                        If SalItem.IsActive = False Then
                            ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Result = False
                            txtDate.Focus()
                            GoTo ExitProsedure
                        Else

                        End If

                    Else
                        ' The message shows the period's start and end so the user can pick a date
                        ' inside it.
                        ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & SalItem.StartDay & " تا " & SalItem.EndDay & " مي باشد.")
                        Result = False
                        txtDate.Focus()


                        GoTo ExitProsedure
                    End If
                Else

                    ' This branch shows a database loading error rather than a date error, but
                    ' still moves focus to the date field.
                    ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Result = False
                    txtDate.Focus()
                    GoTo ExitProsedure

                End If
            Else
                ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & vd.MinYearMD & " تا " & vd.MaxYearMD & " مي باشد.")
                Result = False
                txtDate.Focus()
                GoTo ExitProsedure
            End If
        Else
            ' When no date was entered, control falls through to the exit label without a GoTo,
            ' since it is the last branch.
            ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Result = False
            txtDate.Focus()
        End If

ExitProsedure:
        Return Result

    End Function

End Class
