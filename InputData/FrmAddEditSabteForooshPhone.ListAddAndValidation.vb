' Builds a phone-sale record from the form's controls and appends it as a new row of the list view
' Lst, and checks the form's input groups before that happens. AddDirectItem copies chosen fields
' of the seller, buyer and expert items it is given, reads the price, date and commission options
' from the controls, and keeps the whole record in the row's Tag. Each validation function checks
' one group box, shows an error dialog, moves focus to the first bad control and reports failure.
' DataValidationUltraGroupBox3 ends by calling ValidationMainData, which checks the date against
' the working period loaded from the database. AddDirectItem checks nothing itself, so text the
' validations would reject makes a conversion throw and it returns False.
Imports System.Collections.ObjectModel
Imports DialogDescription
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Public Class FrmAddEditSabteForooshPhone
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once the row is in Lst and False if any step throws. Examples are CDec on empty
    ''' or non-numeric masked text, or a checked rate option whose text box Tag is Nothing. The
    ''' Boolean comes back typed as Object.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal IdSanad As Object, ByVal Sv1 As RequireClass.SaveItem.PublicPhoneSaveItem, ByVal Sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, ByVal Sv3 As RequireClass.SaveItem.PublicKarshenasSaveItem) As Object
        Try

            Dim Lvi As New ListViewItem
            ' Only the listed fields are copied into Sv's own sub-items, not the Sv1, Sv2 and Sv3
            ' objects themselves. Any other field of those items does not reach the record.
            Dim Sv As New RequireClass.SaveItem.PublicSabtePhoneSaveItem
            Sv.Id = CDec(Id)
            Sv.IdSanad = CDec(IdSanad)
            ' The seller is a phone item whose owner lives in its Persons member. For the seller,
            ' only the item's Id and TelNumber and the Persons contact fields are copied.
            Sv.Foroshande.Id = Sv1.Id
            Sv.Foroshande.TelNumber = Sv1.TelNumber
            Sv.Foroshande.Persons.Id = Sv1.Persons.Id
            Sv.Foroshande.Persons.Name = Sv1.Persons.Name
            Sv.Foroshande.Persons.Family = Sv1.Persons.Family
            Sv.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            Sv.Foroshande.Persons.Address = Sv1.Persons.Address
            Sv.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            Sv.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            Sv.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            Sv.Foroshande.Persons.Mobil = Sv1.Persons.Mobil

            Sv.Kharidar.Id = Sv2.Id
            Sv.Kharidar.Name = Sv2.Name
            Sv.Kharidar.Family = Sv2.Family
            Sv.Kharidar.FN_LN = Sv2.FN_LN
            Sv.Kharidar.Address = Sv2.Address
            Sv.Kharidar.TelNumber1 = Sv2.TelNumber1
            Sv.Kharidar.TelNumber2 = Sv2.TelNumber2
            Sv.Kharidar.FaxNumber = Sv2.FaxNumber
            Sv.Kharidar.Mobil = Sv2.Mobil

            ' For the expert, only Id and the name fields are taken. No address or phone numbers
            ' are copied.
            Sv.Karshenas.Id = Sv3.Id
            Sv.Karshenas.Name = Sv3.Name
            Sv.Karshenas.Family = Sv3.Family
            Sv.Karshenas.FN_LN = Sv3.FN_LN


            ' Precondition: the total price is numeric. DataValidationUltraGroupBox3 checks this;
            ' otherwise CDec throws and the function returns False.
            Sv.PriceSabt = CDec(Trim(UltraMskPriceKol.Text))

            ' Each party has two independent options: a rate picked into a text box, whose Tag
            ' holds the chosen rate object read late-bound for Id and Name, and a fixed amount. An
            ' unchecked option stores 0 and an empty name, so the record always has defined
            ' values.
            If CheckForoshandeNerkh.Checked = True Then
                Sv.NerkhForoshande.Id = CDec(txtNerkhForoshande.Tag.Id)
                Sv.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                Sv.PriceNerkhForoshande = CDec(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                Sv.NerkhForoshande.Id = 0
                Sv.NerkhForoshande.Name = ""
                Sv.PriceNerkhForoshande = 0
            End If

            ' The fixed seller amount is 0 when its option is off, whatever the masked edit still
            ' shows.
            If CheckForoshandeSabet.Checked = True Then
                Sv.PriceNerkhSabetForoshande = CDec(Trim(UltraMskSabetForooshande.Text))
            Else
                Sv.PriceNerkhSabetForoshande = 0
            End If

            If CheckKharidarNerkh.Checked = True Then
                Sv.NerkhKharidar.Id = CDec(txtNerkhKharidar.Tag.Id)
                Sv.NerkhKharidar.Name = txtNerkhKharidar.Tag.Name
                Sv.PriceNerkhKharidar = CDec(Trim(UltraMskPriceNerkhKharidar.Text))
            Else
                Sv.NerkhKharidar.Id = 0
                Sv.NerkhKharidar.Name = ""
                Sv.PriceNerkhKharidar = 0
            End If

            If CheckKharidarSabet.Checked = True Then
                Sv.PriceNerkhSabetKharidar = CDec(Trim(UltraMskSabetKharidar.Text))
            Else
                Sv.PriceNerkhSabetKharidar = 0
            End If


            ' The expert options are checked in DataValidationUltraGroupBox8, not
            ' DataValidationUltraGroupBox4 like the seller and buyer ones.
            If CheckKarshenasNerkh.Checked = True Then
                Sv.NerkhKarshenas.Id = CDec(txtNerkhKarshenas.Tag.Id)
                Sv.NerkhKarshenas.Name = txtNerkhKarshenas.Tag.Name
                Sv.PriceNerkhKarshenas = CDec(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                Sv.NerkhKarshenas.Id = 0
                Sv.NerkhKarshenas.Name = ""
                Sv.PriceNerkhKarshenas = 0
            End If

            If CheckKarshenasSabet.Checked = True Then
                Sv.PriceNerkhSabetKarshenas = CDec(Trim(UltraMskSabetKarshenas.Text))
            Else
                Sv.PriceNerkhSabetKarshenas = 0
            End If


            ' The date text is converted with miladi for storage. The list column shows it
            ' converted back with GetshamsiHistory.
            Sv.DateSabt = New RequireClass.ClassDateTime().miladi(Trim(txtDate.Text))
            Sv.ShomareSabt = Trim(TxtShomare.Text)
            Sv.Description = Trim(txtDesc.Text)
            ' A new row has no editor yet. The last column turns this DBNull into an empty cell.
            Sv.UserEditor = DBNull.Value
            ' The buyer's two phone numbers are joined into one field. "111" with "" gives "111",
            ' "" with "222" gives "222", both set give "111,222", and both empty give "".
            If Sv.Kharidar.TelNumber1 = "" Then
                Sv.TelKharidar = Sv.Kharidar.TelNumber2
            ElseIf Sv.Kharidar.TelNumber2 = "" Then
                Sv.TelKharidar = Sv.Kharidar.TelNumber1
            ElseIf Sv.Kharidar.TelNumber1 <> "" And Sv.Kharidar.TelNumber2 <> "" Then
                Sv.TelKharidar = Sv.Kharidar.TelNumber1 & "," & Sv.Kharidar.TelNumber2
            End If
            ' The seller phone field is built from the owner's two Persons numbers, not from the
            ' phone item's own TelNumber, by the same rule as the buyer.
            If Sv.Foroshande.Persons.TelNumber1 = "" Then
                Sv.TelForoshande = Sv.Foroshande.Persons.TelNumber2
            ElseIf Sv.Foroshande.Persons.TelNumber2 = "" Then
                Sv.TelForoshande = Sv.Foroshande.Persons.TelNumber1
            ElseIf Sv.Foroshande.Persons.TelNumber1 <> "" And Sv.Foroshande.Persons.TelNumber2 <> "" Then
                Sv.TelForoshande = Sv.Foroshande.Persons.TelNumber1 & "," & Sv.Foroshande.Persons.TelNumber2
            End If
            ' The Tag holds the complete record, including values such as ids of rates that no
            ' column shows. Code reading the row back should use the Tag rather than the cells.
            Lvi.Tag = Sv
            ' The row number is formatted with a width equal to its own digit count, so it is the
            ' plain 1-based position. For example, 4 existing rows give "5" and 9 give "10".
            Lvi.Text = String.Format("{0:D" & CStr(Lst.Items.Count + 1).Length & "}", Lst.Items.Count + 1)
            ' Cells follow the row number in this fixed order. Any code reading SubItems by index
            ' depends on it.
            Lvi.SubItems.Add(Sv.IdSanad)
            Lvi.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(Sv.DateSabt))
            Lvi.SubItems.Add(Sv.Foroshande.Id)
            Lvi.SubItems.Add(Sv.Foroshande.Persons.Name)
            Lvi.SubItems.Add(Sv.Foroshande.Persons.Family)
            Lvi.SubItems.Add(Sv.Foroshande.TelNumber)
            Lvi.SubItems.Add(Sv.Kharidar.Name)
            Lvi.SubItems.Add(Sv.Kharidar.Family)
            Lvi.SubItems.Add(Sv.ShomareSabt)
            Lvi.SubItems.Add(Sv.PriceSabt)
            Lvi.SubItems.Add(Sv.Karshenas.FN_LN)
            Lvi.SubItems.Add(Sv.NerkhForoshande.Name)
            Lvi.SubItems.Add(Sv.PriceNerkhForoshande)
            Lvi.SubItems.Add(Sv.PriceNerkhSabetForoshande)
            Lvi.SubItems.Add(Sv.NerkhKharidar.Name)
            Lvi.SubItems.Add(Sv.PriceNerkhKharidar)
            Lvi.SubItems.Add(Sv.PriceNerkhSabetKharidar)
            Lvi.SubItems.Add(Sv.NerkhKarshenas.Name)
            Lvi.SubItems.Add(Sv.PriceNerkhKarshenas)
            Lvi.SubItems.Add(Sv.PriceNerkhSabetKarshenas)
            Lvi.SubItems.Add(Sv.Description)
            Lvi.SubItems.Add(Sv.Foroshande.Persons.TelNumber1)
            Lvi.SubItems.Add(Sv.Foroshande.Persons.TelNumber2)
            Lvi.SubItems.Add(Sv.Foroshande.Persons.Mobil)
            Lvi.SubItems.Add(Sv.Foroshande.Persons.FaxNumber)
            Lvi.SubItems.Add(Sv.Foroshande.Persons.Address)
            Lvi.SubItems.Add(Sv.Kharidar.TelNumber1)
            Lvi.SubItems.Add(Sv.Kharidar.TelNumber2)
            Lvi.SubItems.Add(Sv.Kharidar.Mobil)
            Lvi.SubItems.Add(Sv.Kharidar.FaxNumber)
            Lvi.SubItems.Add(Sv.Kharidar.Address)
            ' An empty string keeps the column count the same whether or not an editor is set.
            If Sv.UserEditor IsNot DBNull.Value Then Lvi.SubItems.Add(Sv.UserEditor) Else Lvi.SubItems.Add("")
            ' Focus, EnsureVisible and the insert colours are applied after Items.Add because they
            ' act on the item's place in Lst. The new row is left highlighted with the DesignClass
            ' insert colours.
            Lvi.StateImageIndex = 0
            Lst.Items.Add(Lvi)
            Lvi.Focused = True
            Lvi.EnsureVisible()
            Lvi.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lvi.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the expert commission options, then hands the rest to UcKarshenasCalc. The result
    ''' starts as Result False and ResultError True, so every early return reports failure.
    ''' </summary>
    Public Function DataValidationUltraGroupBox8() As RequireClass.ResultBack.PublicResultBackProfessional
        DataValidationUltraGroupBox8 = New RequireClass.ResultBack.PublicResultBackProfessional
        DataValidationUltraGroupBox8.Result = False
        DataValidationUltraGroupBox8.ResultError = True
        If CheckKarshenasNerkh.Checked = True Then
            If txtNerkhKarshenas.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون " & "براي كارشناس" & " را به طور صحيح انتخاب كنيد.")
                txtNerkhKarshenas.Focus()
                Return DataValidationUltraGroupBox8
            End If
        End If
        If CheckKarshenasSabet.Checked = True Then
            ' OrElse stops at a non-numeric text, so CDbl only ever sees numeric input. An empty
            ' field and "0" are both rejected.
            If Not IsNumeric(Trim(UltraMskSabetKarshenas.Text)) OrElse CDbl(Trim(UltraMskSabetKarshenas.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت " & "براي كارشناس" & " را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKarshenas.Focus()
                Return DataValidationUltraGroupBox8
            End If
        End If
        ' The result object is replaced by the one from ReArrOfSVKarshenasCalc. On success its Obj
        ' is a collection of PublicSVKarshenasCalc items; on failure Obj is passed to the error
        ' dialog with the True flag.
        DataValidationUltraGroupBox8 = UcKarshenasCalc.ReArrOfSVKarshenasCalc(UltraGroupBoxFinally, True)
        If DataValidationUltraGroupBox8.ResultError = False Then
            Dim ListSetChkKarshenas As Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc) = DataValidationUltraGroupBox8.Obj
            ' Result and ResultError are set explicitly so the caller sees success in the same
            ' form as the early returns' failure.
            DataValidationUltraGroupBox8.Result = True
            DataValidationUltraGroupBox8.ResultError = False
        Else
            DialogDescription.Show.ErrorMsgBox(DataValidationUltraGroupBox8.Obj, True, "بروز خطا در هنگام ارزيابي اطلاعات كارشناس .")
        End If
        Return DataValidationUltraGroupBox8
    End Function
    ''' <summary>
    ''' Checks the seller and buyer commission options. It stays True unless a check fails, because
    ''' the function value is set first and the end is reached without another assignment.
    ''' </summary>
    Public Function DataValidationUltraGroupBox4() As Boolean
        DataValidationUltraGroupBox4 = True
        If CheckForoshandeNerkh.Checked = True Then
            If txtNerkhForoshande.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون " & "براي فروشنده" & " را به طور صحيح انتخاب كنيد.")
                txtNerkhForoshande.Focus()
                Return False
            End If
        End If

        If CheckForoshandeSabet.Checked = True Then
            ' The fixed amount must be numeric and nonzero. Trim is applied before both IsNumeric
            ' and CDbl so padding in the masked text does not matter.
            If Not IsNumeric(Trim(UltraMskSabetForooshande.Text)) OrElse CDbl(Trim(UltraMskSabetForooshande.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت " & "براي فروشنده" & " را به طور صحيح انتخاب كنيد.")
                UltraMskSabetForooshande.Focus()
                Return False
            End If
        End If

        If CheckKharidarNerkh.Checked = True Then
            If txtNerkhKharidar.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون " & "براي خريدار" & " را به طور صحيح انتخاب كنيد.")
                txtNerkhKharidar.Focus()
                Return False
            End If
        End If
        If CheckKharidarSabet.Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetKharidar.Text)) OrElse CDbl(Trim(UltraMskSabetKharidar.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت " & "براي خريدار" & " را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKharidar.Focus()
                Return False
            Else

            End If
        Else

        End If
    End Function

    ''' <summary>
    ''' Checks the date, then the contract number, then the total price, and finally
    ''' ValidationMainData, stopping at the first failure so only one message is shown.
    ''' </summary>
    Public Function DataValidationUltraGroupBox3() As Boolean
        DataValidationUltraGroupBox3 = True
        ' Trimmed text equal to "/  /" is treated as no date entered.
        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را وارد كنيد.")
            txtDate.Focus()
            Return False
        Else
            Dim Vd As New RequireClass.ValidationData()
            ' ValidData gets the untrimmed text here, while ValidationMainData passes trimmed
            ' text.
            If Vd.ValidData(txtDate.Text) = False Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد " & "را به شكل صحيح وارد نماييد كنيد. " & "محدوده تاريخ بين " & Vd.MinYearMD & " و " & Vd.MaxYearMD & " ميباشد.")
                txtDate.Focus()
                Return False
            Else
                If Trim(TxtShomare.Text) = "" Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا شماره قرارداد را به طور كامل وارد كنيد.")
                    TxtShomare.Focus()
                    Return False
                Else
                    ' A total price of 0 is rejected as well as non-numeric text, matching the
                    ' fixed-amount checks.
                    If Not IsNumeric(Trim(UltraMskPriceKol.Text)) OrElse CDbl(Trim(UltraMskPriceKol.Text)) = 0 Then
                        DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ فروش را به طور صحيح انتخاب كنيد.")
                        UltraMskPriceKol.Focus()
                        Return False
                    Else
                        ' ValidationMainData repeats the empty and ValidData date checks and adds
                        ' the working-period check.
                        If ValidationMainData() = True Then
                            Return True
                        Else
                            Return False
                        End If

                    End If
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' Each of the four failure cases shows its own message, sets False, focuses txtDate and exits.
    ''' Only a valid date inside an active loaded period returns True.
    ''' </summary>
    Public Function ValidationMainData() As Boolean

        ' The new item is replaced by the loaded one before its fields are read.
        Dim SalItem As New RequireClass.SaveItem.PublicSalSaveItem

        ValidationMainData = True
        If Trim(txtDate.Text) <> "/  /" Then
            Dim Vd As New RequireClass.ValidationData()
            If Vd.ValidData(Trim(txtDate.Text)) = True Then
                ' The period is loaded on every call through GetSetNewSalId and ConnStr, so this
                ' check needs the database.
                Dim ResultGetSal As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                ' Both flags must agree. Result True with ResultError also True still counts as a
                ' load failure.
                If ResultGetSal.Result = True And ResultGetSal.ResultError = False Then
                    SalItem = ResultGetSal.Obj
                    ' The bounds are inclusive: a date equal to StartDay or EndDay passes. The
                    ' comparison uses the trimmed date text as entered.
                    If Trim(txtDate.Text) >= SalItem.StartDay And Trim(txtDate.Text) <= SalItem.EndDay Then
                        ' A date inside the range is still refused when the period has been
                        ' deactivated.
                        If SalItem.IsActive = False Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            ValidationMainData = False
                            txtDate.Focus()
                            Exit Function
                        End If
                    Else
                        ' The message shows the period's own StartDay and EndDay so the user can
                        ' pick a date between them.
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & SalItem.StartDay & " تا " & SalItem.EndDay & " مي باشد.")
                        ValidationMainData = False
                        txtDate.Focus()
                        Exit Function
                    End If
                Else
                    ' Reached when the period could not be loaded or the load reported an error.
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    ValidationMainData = False
                    txtDate.Focus()
                    Exit Function
                End If
            Else
                ' The message shows the accepted year range from MinYearMD and MaxYearMD.
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & Vd.MinYearMD & " تا " & Vd.MaxYearMD & " مي باشد.")
                ValidationMainData = False
                txtDate.Focus()
                Exit Function
            End If
        Else
            ' Reached when the date field was left empty.
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            ValidationMainData = False
            txtDate.Focus()
            Exit Function
        End If
    End Function

End Class
