' Builds one list row for a property-registration record and checks the form's field groups that
' such a row is built from. AddDirectItem takes two seller request items and an expert item, fills
' a new PublicSabteChangeMelkSaveItem from them and from the form's price, commission, date and
' number controls, and then appends a ListViewItem to Lst with that save item in its Tag. Each
' DataValidation function checks one group of controls in a fixed order. On the first bad value it
' shows an error, moves focus to that control and reports failure. Their checks on selected Tags
' and numeric, non-zero prices cover the controls that AddDirectItem later dereferences or
' converts without checking.
Imports WinCreatorComponent
Imports RequireClass
Imports DialogDescription
Imports BasicData
Imports DynamicReport
Imports System.Data.OleDb
Imports WinSearchCreator
Imports PicPreview
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports ScanData
Partial Public Class FrmAddEditSabteChangeMelk
    Inherits WinCreatorComponent.FrmWithOperation
    ''' <summary>
    ''' Returns True once the row is in Lst and False if any step throws, for example a missing rate
    ''' Tag or non-numeric price text. The function has no declared return type, so the result comes
    ''' back as an Object. The two seller items and the expert item are read field by field into the
    ''' nested members of the new save item.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal Sv1 As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem, ByVal Sv2 As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem, ByVal Sv3 As RequireClass.SaveItem.PublicKarshenasSaveItem)
        Try
            Dim Itm As New ListViewItem
            Dim Sv As New RequireClass.SaveItem.PublicSabteChangeMelkSaveItem
            Sv.Id = Id
            ' IdSanad comes from the form's own member, not from a parameter, so every row added
            ' through this method carries the same document id.
            Sv.IdSanad = IdSanad
            Sv.Foroshande1.Id = Sv1.Id
            Sv.Foroshande1.AddressMelk = Sv1.AddressMelk
            Sv.Foroshande1.Persons.Id = Sv1.Persons.Id
            Sv.Foroshande1.Persons.Name = Sv1.Persons.Name
            Sv.Foroshande1.Persons.Family = Sv1.Persons.Family
            Sv.Foroshande1.Persons.FN_LN = Sv1.Persons.FN_LN
            Sv.Foroshande1.Persons.Address = Sv1.Persons.Address
            Sv.Foroshande1.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            Sv.Foroshande1.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            Sv.Foroshande1.Persons.FaxNumber = Sv1.Persons.FaxNumber
            Sv.Foroshande1.Persons.Mobil = Sv1.Persons.Mobil

            Sv.Foroshande2.Id = Sv2.Id
            Sv.Foroshande2.AddressMelk = Sv2.AddressMelk
            Sv.Foroshande2.Persons.Id = Sv2.Persons.Id
            Sv.Foroshande2.Persons.Name = Sv2.Persons.Name
            Sv.Foroshande2.Persons.Family = Sv2.Persons.Family
            Sv.Foroshande2.Persons.FN_LN = Sv2.Persons.FN_LN
            Sv.Foroshande2.Persons.Address = Sv2.Persons.Address
            Sv.Foroshande2.Persons.TelNumber1 = Sv2.Persons.TelNumber1
            Sv.Foroshande2.Persons.TelNumber2 = Sv2.Persons.TelNumber2
            Sv.Foroshande2.Persons.FaxNumber = Sv2.Persons.FaxNumber
            Sv.Foroshande2.Persons.Mobil = Sv2.Persons.Mobil

            Sv.Karshenas.Id = Sv3.Id
            Sv.Karshenas.Name = Sv3.Name
            Sv.Karshenas.Family = Sv3.Family
            Sv.Karshenas.FN_LN = Sv3.FN_LN

            ' The trimmed text is assigned as is. Any conversion to a number depends on the
            ' property types of the save item.
            Sv.PriceSabtForoshande1 = Trim(UltraMskPriceKol1.Text)
            Sv.PriceSabtForoshande2 = Trim(UltraMskPriceKol2.Text)
            Sv.PriceVamSabtForoshande1 = Trim(UltraMskPriceVam1.Text)
            Sv.PriceVamSabtForoshande2 = Trim(UltraMskPriceVam2.Text)

            ' When a rate checkbox is ticked, the matching text box's Tag must hold an object with
            ' Id and Name. It is read late-bound, so a missing Tag throws and the method returns
            ' False. When the box is unticked, the rate is reset to Nothing, an empty name and a
            ' zero price, so nothing typed in the disabled fields reaches the record.
            If CheckForoshandeNerkh.Checked = True Then
                Sv.NerkhForoshande.Id = txtNerkhForoshande.Tag.Id
                Sv.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                Sv.PriceNerkhForoshande = Trim(UltraMskPriceNerkhForoshande.Text)
            Else
                Sv.NerkhForoshande.Id = Nothing
                Sv.NerkhForoshande.Name = ""
                Sv.PriceNerkhForoshande = 0
            End If
            ' A fixed commission amount is taken only when its checkbox is ticked. Otherwise it is
            ' zero, independent of the rate choice above.
            If CheckForoshandeSabet.Checked = True Then
                Sv.PriceNerkhSabetForoshande = Trim(UltraMskSabetForooshande.Text)
            Else
                Sv.PriceNerkhSabetForoshande = 0
            End If

            If CheckKharidarNerkh.Checked = True Then
                Sv.NerkhKharidar.Id = txtNerkhKharidar.Tag.Id
                Sv.NerkhKharidar.Name = txtNerkhKharidar.Tag.Name
                Sv.PriceNerkhKharidar = Trim(UltraMskPriceNerkhKharidar.Text)
            Else
                Sv.NerkhKharidar.Id = Nothing
                Sv.NerkhKharidar.Name = ""
                Sv.PriceNerkhKharidar = 0
            End If
            If CheckKharidarSabet.Checked = True Then
                Sv.PriceNerkhSabetKharidar = Trim(UltraMskSabetKharidar.Text)
            Else
                Sv.PriceNerkhSabetKharidar = 0
            End If

            If CheckKarshenasNerkh.Checked = True Then
                Sv.NerkhKarshenas.Id = txtNerkhKarshenas.Tag.Id
                Sv.NerkhKarshenas.Name = txtNerkhKarshenas.Tag.Name
                Sv.PriceNerkhKarshenas = Trim(UltraMskPriceNerkhKarshenas.Text)
            Else
                Sv.NerkhKarshenas.Id = Nothing
                Sv.NerkhKarshenas.Name = ""
                Sv.PriceNerkhKarshenas = 0
            End If
            If CheckKarshenasSabet.Checked = True Then
                Sv.PriceNerkhSabetKarshenas = Trim(UltraMskSabetKarshenas.Text)
            Else
                Sv.PriceNerkhSabetKarshenas = 0
            End If

            ' The net amount per seller is the total minus the loan. For example, 500000 and
            ' 200000 give 300000. Convert.ToDecimal throws on non-numeric text, which ends in the
            ' Catch and a False result.
            Sv.PriceKhales1 = Convert.ToDecimal(UltraMskPriceKol1.Text) - Convert.ToDecimal(UltraMskPriceVam1.Text)
            Sv.PriceKhales2 = Convert.ToDecimal(UltraMskPriceKol2.Text) - Convert.ToDecimal(UltraMskPriceVam2.Text)
            ' The second sub-price field is used only when the first is zero. A non-zero first
            ' field always wins, and the second is then ignored.
            If Convert.ToDecimal(UltraMskPriceSub1.Text) = 0 Then
                Sv.PriceSub = Convert.ToDecimal(UltraMskPriceSub2.Text)
            Else
                Sv.PriceSub = Convert.ToDecimal(UltraMskPriceSub1.Text)
            End If


            ' The date text is converted by ClassDateTime.miladi for storage and turned back into
            ' display text by GetshamsiHistory when the row is filled.
            Sv.DateSabt = (New RequireClass.ClassDateTime).miladi(Trim(txtDate.Text))
            Sv.ShomareSabt = Trim(TxtShomare.Text)
            Sv.IdRahgiri = Trim(TxtIdRahgiri.Text)
            Sv.Description = Trim(txtDesc.Text)
            ' New rows always get DBNull here, so the check further down always adds an empty
            ' string as the editor column for rows built by this method.
            Sv.UserEditor = System.DBNull.Value

            ' Both phones are combined into one value. If TelNumber1 is empty, TelNumber2 is used,
            ' even if it is empty too. If only TelNumber2 is empty, TelNumber1 is used. If both
            ' are present, they are joined with a comma, so "111" and "222" give "111,222".
            If (Sv.Foroshande2.Persons.TelNumber1 = "") Then
                Sv.TelForoshande2 = Sv.Foroshande2.Persons.TelNumber2
            ElseIf (Sv.Foroshande2.Persons.TelNumber2 = "") Then
                Sv.TelForoshande2 = Sv.Foroshande2.Persons.TelNumber1
            ElseIf (Sv.Foroshande2.Persons.TelNumber1 <> "") And (Sv.Foroshande2.Persons.TelNumber2 <> "") Then
                Sv.TelForoshande2 = Sv.Foroshande2.Persons.TelNumber1 + "," + Sv.Foroshande2.Persons.TelNumber2
            End If

            ' The same phone rule is applied to the first seller.
            If (Sv.Foroshande1.Persons.TelNumber1 = "") Then
                Sv.TelForoshande1 = Sv.Foroshande1.Persons.TelNumber2
            ElseIf (Sv.Foroshande1.Persons.TelNumber2 = "") Then
                Sv.TelForoshande1 = Sv.Foroshande1.Persons.TelNumber1
            ElseIf (Sv.Foroshande1.Persons.TelNumber1 <> "") And (Sv.Foroshande1.Persons.TelNumber2 <> "") Then
                Sv.TelForoshande1 = Sv.Foroshande1.Persons.TelNumber1 + "," + Sv.Foroshande1.Persons.TelNumber2
            End If

            Itm.Tag = Sv
            ' The width given to the format equals the digit count of the number itself, so no
            ' leading zeros appear. With 9 rows already present, the new number is 10, the format
            ' becomes "{0:D2}" and the text is "10".
            Itm.Text = String.Format("{0:D" + (Lst.Items.Count + 1).ToString.Length.ToString + "}", Lst.Items.Count + 1)
            ' The order of the sub-items fixes the column layout of the row. Inserting or moving
            ' one here shifts every later column relative to Lst's headers.
            Itm.SubItems.Add(Sv.IdSanad)
            Itm.SubItems.Add((New RequireClass.ClassDateTime).GetshamsiHistory(Sv.DateSabt))
            Itm.SubItems.Add(Sv.Foroshande1.Id)
            Itm.SubItems.Add(Sv.Foroshande1.Persons.Name)
            Itm.SubItems.Add(Sv.Foroshande1.Persons.Family)
            Itm.SubItems.Add(Sv.Foroshande1.AddressMelk)

            Itm.SubItems.Add(Sv.PriceSabtForoshande1)
            Itm.SubItems.Add(Sv.PriceVamSabtForoshande1)
            Itm.SubItems.Add(Sv.PriceKhales1)

            Itm.SubItems.Add(Sv.Foroshande2.Id)
            Itm.SubItems.Add(Sv.Foroshande2.Persons.Name)
            Itm.SubItems.Add(Sv.Foroshande2.Persons.Family)
            Itm.SubItems.Add(Sv.Foroshande2.AddressMelk)

            Itm.SubItems.Add(Sv.PriceSabtForoshande2)
            Itm.SubItems.Add(Sv.PriceVamSabtForoshande2)
            Itm.SubItems.Add(Sv.PriceKhales2)

            Itm.SubItems.Add(Sv.ShomareSabt)
            Itm.SubItems.Add(Sv.IdRahgiri)
            Itm.SubItems.Add(Sv.PriceSub)

            Itm.SubItems.Add(Sv.Karshenas.FN_LN)
            Itm.SubItems.Add(Sv.NerkhForoshande.Name)
            Itm.SubItems.Add(Sv.PriceNerkhForoshande)
            Itm.SubItems.Add(Sv.PriceNerkhSabetForoshande)
            Itm.SubItems.Add(Sv.NerkhKharidar.Name)
            Itm.SubItems.Add(Sv.PriceNerkhKharidar)
            Itm.SubItems.Add(Sv.PriceNerkhSabetKharidar)
            Itm.SubItems.Add(Sv.NerkhKarshenas.Name)
            Itm.SubItems.Add(Sv.PriceNerkhKarshenas)
            Itm.SubItems.Add(Sv.PriceNerkhSabetKarshenas)
            Itm.SubItems.Add(Sv.Description)
            Itm.SubItems.Add(Sv.Foroshande1.Persons.TelNumber1)
            Itm.SubItems.Add(Sv.Foroshande1.Persons.TelNumber2)
            Itm.SubItems.Add(Sv.Foroshande1.Persons.Mobil)
            Itm.SubItems.Add(Sv.Foroshande1.Persons.FaxNumber)
            Itm.SubItems.Add(Sv.Foroshande1.Persons.Address)
            Itm.SubItems.Add(Sv.Foroshande2.Persons.TelNumber1)
            Itm.SubItems.Add(Sv.Foroshande2.Persons.TelNumber2)
            Itm.SubItems.Add(Sv.Foroshande2.Persons.Mobil)
            Itm.SubItems.Add(Sv.Foroshande2.Persons.FaxNumber)
            Itm.SubItems.Add(Sv.Foroshande2.Persons.Address)
            ' DBNull is checked by reference, because adding it directly would not give a text
            ' column.
            If Sv.UserEditor Is System.DBNull.Value Then
                Itm.SubItems.Add("")
            Else
                Itm.SubItems.Add(Sv.UserEditor)
            End If

            ' The state image and the insert colours mark the row as newly added in this session.
            ' Focusing it and calling EnsureVisible scroll the list so the user sees the new row.
            Itm.StateImageIndex = 0
            Me.Lst.Items.Add(Itm)
            Itm.Focused = True
            Itm.EnsureVisible()

            Itm.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Itm.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The result starts as Result False and ResultError True, so each early Return reports failure
    ''' without further setup. After the two checkbox checks, Re is replaced by the result of the
    ''' expert calculation control. On success, its Obj holds a collection of PublicSVKarshenasCalc
    ''' and both flags are switched to success.
    ''' </summary>
    Public Function DataValidationUltraGroupBox8() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Re As New RequireClass.ResultBack.PublicResultBackProfessional

        Re.Result = False
        Re.ResultError = True

        If CheckKarshenasNerkh.Checked = True Then
            If txtNerkhKarshenas.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي كارشناس را به طور صحيح انتخاب كنيد.")
                txtNerkhKarshenas.Focus()
                Return Re
            End If
        End If

        If CheckKarshenasSabet.Checked = True Then
            ' OrElse makes the comparison with 0 run only after IsNumeric has passed, so text that
            ' is not a number never reaches that implicit string-to-number conversion.
            If Not IsNumeric(Trim(UltraMskSabetKarshenas.Text)) OrElse Trim(UltraMskSabetKarshenas.Text) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي كارشناس را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKarshenas.Focus()
                Return Re
            End If
        End If

        ' Passing True along with the expert group box asks the calculation control to evaluate
        ' that group. On failure, its Obj is handed to the message box as the error detail.
        Re = UcKarshenasCalc.ReArrOfSVKarshenasCalc(Me.UltraGroupBoxKarshenas, True)
        If Not Re.ResultError Then
            Dim KarshenasCalcList As System.Collections.ObjectModel.Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc) = Re.Obj
            Re.Result = True
            Re.ResultError = False
        Else
            DialogDescription.Show.ErrorMsgBox(Re.Obj, True, "بروز خطا در هنگام ارزيابي اطلاعات كارشناس .")
            Return Re
        End If
        Return Re
    End Function
    ''' <summary>
    ''' Only the first failing check is reported, because the branches form one ElseIf chain. Both
    ''' seller requests must be selected through their Tags, both totals must be numeric and
    ''' non-zero, and neither loan may exceed its total.
    ''' </summary>
    Public Function DataValidationUltraGroupBox1_2() As Boolean
        Dim Result As Boolean = True

        If txtIdForosh1.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا كد تقاضاي فروش را به طور كامل وارد كنيد.")
            txtIdForosh1.Focus()
            Result = False
        ElseIf txtIdForosh2.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا كد تقاضاي فروش را به طور كامل وارد كنيد.")
            txtIdForosh2.Focus()
            Result = False
        ElseIf Not IsNumeric(Trim(UltraMskPriceKol1.Text)) OrElse Trim(UltraMskPriceKol1.Text) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ فروش را به طور صحيح انتخاب كنيد.")
            UltraMskPriceKol1.Focus()
            Result = False
        ElseIf Not IsNumeric(Trim(UltraMskPriceKol2.Text)) OrElse Trim(UltraMskPriceKol2.Text) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ فروش را به طور صحيح انتخاب كنيد.")
            UltraMskPriceKol2.Focus()
            Result = False
        ElseIf CDbl(UltraMskPriceKol1.Text) < CDbl(UltraMskPriceVam1.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "مبلغ وام بايد كمتر از مبلغ فروش باشد.")
            UltraMskPriceVam1.Focus()
            Result = False
        ElseIf CDbl(UltraMskPriceKol2.Text) < CDbl(UltraMskPriceVam2.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "مبلغ وام بايد كمتر از مبلغ فروش باشد.")
            UltraMskPriceVam2.Focus()
            Result = False
        Else
            Result = True
        End If
        Return Result
    End Function


    ''' <summary>
    ''' Checks the seller and buyer commission choices in the same order that AddDirectItem reads
    ''' them. Each of the first three failures returns at once. The last one only sets Result and
    ''' falls through to the Return.
    ''' </summary>
    Public Function DataValidationUltraGroupBox4() As Boolean
        Dim Result As Boolean = True


        ' An unticked checkbox skips its check entirely, matching AddDirectItem, which clears the
        ' unticked values.
        If CheckForoshandeNerkh.Checked = True Then
            If txtNerkhForoshande.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي فروشنده را به طور صحيح انتخاب كنيد.")
                txtNerkhForoshande.Focus()
                Result = False
                Return Result
            End If
        End If

        If CheckForoshandeSabet.Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetForooshande.Text)) OrElse Trim(UltraMskSabetForooshande.Text) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي فروشنده را به طور صحيح انتخاب كنيد.")
                UltraMskSabetForooshande.Focus()
                Result = False
                Return Result
            End If
        End If

        If CheckKharidarNerkh.Checked = True Then
            If txtNerkhKharidar.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي خريدار را به طور صحيح انتخاب كنيد.")
                txtNerkhKharidar.Focus()
                Result = False
                Return Result
            End If
        End If
        If CheckKharidarSabet.Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetKharidar.Text)) OrElse Trim(UltraMskSabetKharidar.Text) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي خريدار را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKharidar.Focus()
                Result = False
            Else
            End If
        Else
        End If


        Return Result
    End Function


    ''' <summary>
    ''' Each check is nested inside the success branch of the one before it, so at most one message
    ''' is shown and focus goes to the first bad field.
    ''' </summary>
    Public Function DataValidationUltraGroupBox3() As Boolean
        Dim Result As Boolean = True

        ' "/  /" is the trimmed text of the empty date mask, which is treated as no date entered.
        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را وارد كنيد.")
            txtDate.Focus()
            Result = False

        Else
            ' ValidData also enforces the allowed year range, and the message quotes MinYearMD and
            ' MaxYearMD as its bounds.
            Dim CV As New RequireClass.ValidationData
            If Not CV.ValidData(txtDate.Text) Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " + CV.MinYearMD + " و " + CV.MaxYearMD + " ميباشد.")
                txtDate.Focus()
                Result = False
            Else
                If Trim(TxtShomare.Text) = "" Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا شماره قرارداد را به طور كامل وارد كنيد.")
                    TxtShomare.Focus()
                    Result = False
                Else
                    If Trim(TxtIdRahgiri.Text) = "" Then
                        DialogDescription.Show.ErrorMsgBox("", False, "لطفا كد رهگيري را به طور كامل وارد كنيد.")
                        TxtIdRahgiri.Focus()
                        Result = False
                    Else
                        ' Only when the date, contract number and tracking code all pass does
                        ' ValidationMainData decide the result, which is returned unchanged.
                        If ValidationMainData() = True Then
                            Result = True
                        Else
                            Result = False
                        End If
                    End If
                End If
            End If
        End If
        Return Result
    End Function
End Class
