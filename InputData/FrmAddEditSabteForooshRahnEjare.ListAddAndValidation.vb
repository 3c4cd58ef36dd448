' Builds and checks list rows for a rahn/ejare registration on this form. AddDirectItem copies
' three chosen records (Foroshande, Kharidar, Karshenas) into a new PublicSabteRahnEjareSaveItem.
' It then reads the totals, commission options and date from the form's controls, stores the item
' in a ListViewItem's Tag and appends that row to Lst. The three DataValidation functions each
' check one group box of those same controls, in a fixed order, showing one error message and
' focusing the offending control at the first failure. AddDirectItem converts the same text fields
' with CDec and CDate, so text the validators would reject as non-numeric makes it throw and
' return False without adding a row.
Imports System.Collections.ObjectModel

Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True (boxed as Object) once the row is in Lst. Any exception (a failed CDec/CDate,
    ''' or a Tag without the expected members in a late-bound read) is caught and returns False.
    ''' Every conversion happens before Lst.Items.Add, so a False result from those leaves the list
    ''' unchanged.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal Sv1 As RequireClass.SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem, ByVal Sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, ByVal Sv3 As RequireClass.SaveItem.PublicKarshenasSaveItem) As Object
        Try
            Dim Lv As New ListViewItem
            Dim Dsv As New RequireClass.SaveItem.PublicSabteRahnEjareSaveItem
            '*****************************************
            Dsv.Id = Id
            ' Id comes from the caller, but IdSanad is read from the form itself, so it takes
            ' whatever value the form holds at the time of the call.
            Dsv.IdSanad = IdSanad
            '*******************************************
            Dsv.Foroshande.Id = Sv1.Id
            Dsv.Foroshande.AddressMelk = Sv1.AddressMelk

            Dsv.Foroshande.Persons.Id = Sv1.Persons.Id
            Dsv.Foroshande.Persons.Name = Sv1.Persons.Name
            Dsv.Foroshande.Persons.Family = Sv1.Persons.Family
            Dsv.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            Dsv.Foroshande.Persons.Address = Sv1.Persons.Address
            Dsv.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            Dsv.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            Dsv.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            '*******************************************
            Dsv.Kharidar.Id = Sv2.Id
            Dsv.Kharidar.Name = Sv2.Name
            Dsv.Kharidar.Family = Sv2.Family
            Dsv.Kharidar.FN_LN = Sv2.FN_LN
            Dsv.Kharidar.Address = Sv2.Address
            Dsv.Kharidar.TelNumber1 = Sv2.TelNumber1
            Dsv.Kharidar.TelNumber2 = Sv2.TelNumber2
            Dsv.Kharidar.FaxNumber = Sv2.FaxNumber
            '*******************************************
            Dsv.Karshenas.Id = Sv3.Id
            Dsv.Karshenas.Name = Sv3.Name
            Dsv.Karshenas.Family = Sv3.Family
            Dsv.Karshenas.FN_LN = Sv3.FN_LN
            '*******************************************
            '*******price
            Dsv.PriceSabtRahn = CDec(Trim(Me.UltraMskPriceKol.Text))
            ' Both totals are trimmed and converted with CDec; non-numeric text throws here and
            ' ends in the catch.
            Dsv.PriceSabtEjare = CDec(Trim(Me.UltraMskPriceKolEjare.Text))

            ' Each rate option follows one pattern. When the box is checked, Id and Name come
            ' late-bound from the text box's Tag and the amount comes from its mask box. When it
            ' is unchecked, a zero Id, an empty name and a zero amount are stored, so every
            ' display column still gets a value.
            If Me.CheckForoshandeNerkh.Checked = True Then
                Dsv.NerkhForoshande.Id = Me.txtNerkhForoshande.Tag.Id
                Dsv.NerkhForoshande.Name = Me.txtNerkhForoshande.Tag.Name
                Dsv.PriceNerkhForoshande = CDec(Trim(Me.UltraMskPriceNerkhForoshande.Text))
            Else
                Dsv.NerkhForoshande.Id = CDec(0)
                Dsv.NerkhForoshande.Name = ""
                Dsv.PriceNerkhForoshande = CDec(0)
            End If

            ' For the Ejare rate the unchecked defaults are 1 and 1 for SoratKasr and MakhrajKasr
            ' rather than zero. Kasr takes the text box's displayed Text, not a Tag member.
            If Me.CheckForoshandeNerkhEjare.Checked = True Then
                Dsv.NerkhForoshandeEjare.Id = Me.txtNerkhForoshandeEjare.Tag.Id
                Dsv.NerkhForoshandeEjare.SoratKasr = Me.txtNerkhForoshandeEjare.Tag.SoratKasr
                Dsv.NerkhForoshandeEjare.MakhrajKasr = Me.txtNerkhForoshandeEjare.Tag.MakhrajKasr
                Dsv.NerkhForoshandeEjare.Kasr = Me.txtNerkhForoshandeEjare.Text
            Else
                Dsv.NerkhForoshandeEjare.Id = CDec(0)
                Dsv.NerkhForoshandeEjare.SoratKasr = CDec(1)
                Dsv.NerkhForoshandeEjare.MakhrajKasr = CDec(1)
                Dsv.NerkhForoshandeEjare.Kasr = ""
            End If
            ' Assigned from the mask box whatever the checkbox state, unlike the rahn amount
            ' above, which is zeroed when unchecked.
            Dsv.PriceNerkhForoshandeEjare = Me.UltraMskPriceNerkhForoshandeEjare.Text

            ' A fixed commission amount is read only when its checkbox is ticked, otherwise zero
            ' is stored.
            If Me.CheckForoshandeSabet.Checked = True Then
                Dsv.PriceNerkhSabetForoshande = CDec(Trim(Me.UltraMskSabetForooshande.Text))
            Else
                Dsv.PriceNerkhSabetForoshande = CDec(0)
            End If

            '**********
            If Me.CheckKharidarNerkh.Checked = True Then
                Dsv.NerkhKharidar.Id = Me.txtNerkhKharidar.Tag.Id
                Dsv.NerkhKharidar.Name = Me.txtNerkhKharidar.Tag.Name
                Dsv.PriceNerkhKharidar = CDec(Trim(Me.UltraMskPriceNerkhKharidar.Text))
            Else
                Dsv.NerkhKharidar.Id = CDec(0)
                Dsv.NerkhKharidar.Name = ""
                Dsv.PriceNerkhKharidar = CDec(0)
            End If

            ' Same rule as the Foroshande Ejare rate: unchecked means 1 and 1 for SoratKasr and
            ' MakhrajKasr and an empty Kasr.
            If Me.CheckKharidarNerkhEjare.Checked = True Then
                Dsv.NerkhKharidarEjare.Id = Me.txtNerkhKharidarEjare.Tag.Id
                Dsv.NerkhKharidarEjare.SoratKasr = Me.txtNerkhKharidarEjare.Tag.SoratKasr
                Dsv.NerkhKharidarEjare.MakhrajKasr = Me.txtNerkhKharidarEjare.Tag.MakhrajKasr
                Dsv.NerkhKharidarEjare.Kasr = Me.txtNerkhKharidarEjare.Text
            Else
                Dsv.NerkhKharidarEjare.Id = CDec(0)
                Dsv.NerkhKharidarEjare.SoratKasr = CDec(1)
                Dsv.NerkhKharidarEjare.MakhrajKasr = CDec(1)
                Dsv.NerkhKharidarEjare.Kasr = ""
            End If

            Dsv.PriceNerkhKharidarEjare = Me.UltraMskPriceNerkhKharidarEjare.Text

            If Me.CheckKharidarSabet.Checked = True Then
                Dsv.PriceNerkhSabetKharidar = CDec(Trim(Me.UltraMskSabetKharidar.Text))
            Else
                Dsv.PriceNerkhSabetKharidar = CDec(0)
            End If

            '********
            If Me.CheckKarshenasNerkh.Checked = True Then
                Dsv.NerkhKarshenas.Id = Me.txtNerkhKarshenas.Tag.Id
                Dsv.NerkhKarshenas.Name = Me.txtNerkhKarshenas.Tag.Name
                Dsv.PriceNerkhKarshenas = CDec(Trim(Me.UltraMskPriceNerkhKarshenas.Text))
            Else
                Dsv.NerkhKarshenas.Id = CDec(0)
                Dsv.NerkhKarshenas.Name = ""
                Dsv.PriceNerkhKarshenas = CDec(0)
            End If

            If Me.CheckKarshenasSabet.Checked = True Then
                Dsv.PriceNerkhSabetKarshenas = CDec(Trim(Me.UltraMskSabetKarshenas.Text))
            Else
                Dsv.PriceNerkhSabetKarshenas = CDec(0)
            End If
            '**********************************
            Dsv.DateSabt = CDate(New RequireClass.ClassDateTime().miladi(Trim(txtDate.Text)))
            Dsv.ShomareSabt = Trim(TxtShomare.Text)
            Dsv.Description = Trim(txtDesc.Text)
            ' A new item has no editor yet, which makes the last column below an empty string.
            Dsv.UserEditor = DBNull.Value
            ' Builds one phone string from the two numbers. TelNumber1 "" with TelNumber2 "222"
            ' gives "222". "111" with "" gives "111". "111" with "222" gives "111,222". Two empty
            ' numbers give "".
            If Dsv.Kharidar.TelNumber1 = "" Then
                Dsv.TelKharidar = Dsv.Kharidar.TelNumber2
            Else
                If Dsv.Kharidar.TelNumber2 = "" Then
                    Dsv.TelKharidar = Dsv.Kharidar.TelNumber1
                Else
                    If Dsv.Kharidar.TelNumber1 <> "" And Dsv.Kharidar.TelNumber2 <> "" Then
                        Dsv.TelKharidar = Dsv.Kharidar.TelNumber1 & "," & Dsv.Kharidar.TelNumber2
                    End If
                End If
            End If

            ' The same combination rule, applied to the Foroshande person's two numbers.
            If Dsv.Foroshande.Persons.TelNumber1 = "" Then
                Dsv.TelForoshande = Dsv.Foroshande.Persons.TelNumber2
            Else
                If Dsv.Foroshande.Persons.TelNumber2 = "" Then
                    Dsv.TelForoshande = Dsv.Foroshande.Persons.TelNumber1
                Else
                    If Dsv.Foroshande.Persons.TelNumber1 <> "" And Dsv.Foroshande.Persons.TelNumber2 <> "" Then
                        Dsv.TelForoshande = Dsv.Foroshande.Persons.TelNumber1 & "," & Dsv.Foroshande.Persons.TelNumber2
                    End If
                End If
            End If

            ' The whole save item travels with the row in Tag, while the subitems carry only its
            ' display values.
            Lv.Tag = Dsv

            ' The format width is the digit count of the number itself. With 9 rows the new number
            ' is 10, so the format is "{0:D2}" and the text is "10"; the text therefore equals the
            ' plain 1-based position.
            Lv.Text = String.Format("{0:D" & CStr(Lst.Items.Count + 1).Length & "}", (Lst.Items.Count + 1))
            ' Subitems are added in a fixed order and ListView columns match them by index, so
            ' adding, removing or reordering one here shifts every later column.
            Lv.SubItems.Add(Dsv.IdSanad)
            Lv.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(Dsv.DateSabt))
            Lv.SubItems.Add(Dsv.Foroshande.Id)
            Lv.SubItems.Add(Dsv.Foroshande.Persons.Name)
            Lv.SubItems.Add(Dsv.Foroshande.Persons.Family)
            Lv.SubItems.Add(Dsv.Foroshande.AddressMelk)

            Lv.SubItems.Add(Dsv.Kharidar.Name)
            Lv.SubItems.Add(Dsv.Kharidar.Family)
            Lv.SubItems.Add(Dsv.ShomareSabt)
            Lv.SubItems.Add(Dsv.PriceSabtRahn)
            Lv.SubItems.Add(Dsv.PriceSabtEjare)
            Lv.SubItems.Add(Dsv.Karshenas.FN_LN)
            '****************
            Lv.SubItems.Add(Dsv.NerkhForoshande.Name)
            Lv.SubItems.Add(Dsv.PriceNerkhForoshande)
            Lv.SubItems.Add(Dsv.NerkhForoshandeEjare.Kasr)
            Lv.SubItems.Add(Dsv.PriceNerkhForoshandeEjare)
            Lv.SubItems.Add(Dsv.PriceNerkhSabetForoshande)
            '***********
            Lv.SubItems.Add(Dsv.NerkhKharidar.Name)
            Lv.SubItems.Add(Dsv.PriceNerkhKharidar)
            Lv.SubItems.Add(Dsv.NerkhKharidarEjare.Kasr)
            Lv.SubItems.Add(Dsv.PriceNerkhKharidarEjare)
            Lv.SubItems.Add(Dsv.PriceNerkhSabetKharidar)
            '*************
            Lv.SubItems.Add(Dsv.NerkhKarshenas.Name)
            Lv.SubItems.Add(Dsv.PriceNerkhKarshenas)
            Lv.SubItems.Add(Dsv.PriceNerkhSabetKarshenas)
            '*********************************************
            Lv.SubItems.Add(Dsv.Description)

            Lv.SubItems.Add(Dsv.Foroshande.Persons.TelNumber1)
            Lv.SubItems.Add(Dsv.Foroshande.Persons.TelNumber2)
            Lv.SubItems.Add(Dsv.Foroshande.Persons.Mobil)
            Lv.SubItems.Add(Dsv.Foroshande.Persons.FaxNumber)
            Lv.SubItems.Add(Dsv.Foroshande.Persons.Address)

            Lv.SubItems.Add(Dsv.Kharidar.TelNumber1)
            Lv.SubItems.Add(Dsv.Kharidar.TelNumber2)
            Lv.SubItems.Add(Dsv.Kharidar.Mobil)
            Lv.SubItems.Add(Dsv.Kharidar.FaxNumber)
            Lv.SubItems.Add(Dsv.Kharidar.Address)

            ' UserEditor is DBNull for new items, so an empty string is shown instead of passing
            ' DBNull to SubItems.Add.
            If Dsv.UserEditor Is DBNull.Value Then
                Lv.SubItems.Add("")
            Else
                Lv.SubItems.Add(Dsv.UserEditor)
            End If

            '*******************************************
            Lv.StateImageIndex = 0
            Lst.Items.Add(Lv)
            Lv.Focused = True
            Lv.EnsureVisible()

            Lv.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lv.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' r starts as a failure (Result False, ResultError True), so each early return below reports
    ''' failure. On success r is replaced by the calculator's result with its flags set to success.
    ''' </summary>
    Public Function DataValidationUltraGroupBox8() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim r As New RequireClass.ResultBack.PublicResultBackProfessional
        r.Result = False
        r.ResultError = True
        Dim coll As Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc)
        '*******************************************
        If CheckKarshenasNerkh.Checked = True Then
            If txtNerkhKarshenas.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي كارشناس را به طور صحيح انتخاب كنيد.")
                txtNerkhKarshenas.Focus()
                Return r
            End If
        End If
        '***************
        If CheckKarshenasSabet.Checked = True Then
            ' OrElse short-circuits, so CDbl runs only on text IsNumeric accepts. An empty string
            ' fails IsNumeric, and "0" passes it but is rejected as zero.
            If Not IsNumeric(Trim(UltraMskSabetKarshenas.Text)) OrElse CDbl(Trim(UltraMskSabetKarshenas.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي كارشناس را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKarshenas.Focus()
                Return r
            End If
        End If
        ' The Karshenas calculator's result replaces r entirely. On error its Obj is passed to the
        ' message box. On success Obj is read as the collection and returned to the caller
        ' unchanged.
        r = UcKarshenasCalc.ReArrOfSVKarshenasCalc(UltraGroupBoxKarshenas, True)
        If r.ResultError Then
            DialogDescription.Show.ErrorMsgBox(r.Obj, True, "بروز خطا در هنگام ارزيابي اطلاعات كارشناس .")
            Return r
        Else
            coll = r.Obj
            r.Result = True
            r.ResultError = False
        End If
        Return r
    End Function

    ''' <summary>
    ''' Checks run in this order: Foroshande rahn rate, Foroshande ejare rate, Foroshande fixed
    ''' amount, then the same three for Kharidar. The first failure sets False and jumps to Err, so
    ''' only one message is shown. Rate checks test only that a Tag has been set, not its contents.
    ''' </summary>
    Public Function DataValidationUltraGroupBox4() As Boolean
        DataValidationUltraGroupBox4 = True
        '**********************
        If CheckForoshandeNerkh.Checked = True Then
            If txtNerkhForoshande.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون رهن ،براي مالك را به طور صحيح انتخاب كنيد.")
                txtNerkhForoshande.Focus()
                DataValidationUltraGroupBox4 = False
                GoTo Err
            End If
        End If
        '*********************
        If Me.CheckForoshandeNerkhEjare.Checked = True Then
            If Me.txtNerkhForoshandeEjare.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون اجاره ،براي مالك را به طور صحيح انتخاب كنيد.")
                Me.txtNerkhForoshandeEjare.Focus()
                DataValidationUltraGroupBox4 = False
                GoTo Err
            End If
        End If
        '**************
        If CheckForoshandeSabet.Checked = True Then
            ' Same numeric-and-nonzero rule as the other fixed amounts: IsNumeric first, so CDbl
            ' never sees non-numeric text.
            If Not IsNumeric(Trim(UltraMskSabetForooshande.Text)) OrElse CDbl(Trim(UltraMskSabetForooshande.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي مالك را به طور صحيح انتخاب كنيد.")
                UltraMskSabetForooshande.Focus()
                DataValidationUltraGroupBox4 = False
                GoTo Err
            End If
        End If
        '*********************
        If Me.CheckKharidarNerkh.Checked = True Then
            If Me.txtNerkhKharidar.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون رهن، براي مستاجر را به طور صحيح انتخاب كنيد.")
                Me.txtNerkhKharidar.Focus()
                DataValidationUltraGroupBox4 = False
                GoTo Err
            End If
        End If
        '*********************
        If Me.CheckKharidarNerkhEjare.Checked = True Then
            If Me.txtNerkhKharidarEjare.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون اجاره، براي مستاجر را به طور صحيح انتخاب كنيد.")
                Me.txtNerkhKharidarEjare.Focus()
                DataValidationUltraGroupBox4 = False
                GoTo Err
            End If
        End If
        '***************
        If CheckKharidarSabet.Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetKharidar.Text)) OrElse CDbl(Trim(UltraMskSabetKharidar.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي مستاجر را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKharidar.Focus()
                DataValidationUltraGroupBox4 = False
                GoTo Err
            Else

            End If
        Else

        End If
' The label only ends the function, which returns the last value assigned to its name.
Err:
    End Function

    ''' <summary>
    ''' A nested If chain checks the date, then the registration number, the rahn total, the ejare
    ''' total, and finally ValidationMainData. Each branch runs only when all earlier checks pass,
    ''' so at most one message appears.
    ''' </summary>
    Public Function DataValidationUltraGroupBox3() As Boolean
        DataValidationUltraGroupBox3 = True
        '******************
        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را وارد كنيد.")
            txtDate.Focus()
            DataValidationUltraGroupBox3 = False
        Else
            Dim vd As New RequireClass.ValidationData
            ' ValidData checks the raw text. The error message quotes vd.MinYearMD and
            ' vd.MaxYearMD as the accepted range.
            If Not vd.ValidData(txtDate.Text) Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & vd.MinYearMD & " و " & vd.MaxYearMD & " ميباشد.")
                txtDate.Focus()
                DataValidationUltraGroupBox3 = False
            Else
                If Trim(TxtShomare.Text) = "" Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا شماره قرارداد را به طور كامل وارد كنيد.")
                    TxtShomare.Focus()
                    DataValidationUltraGroupBox3 = False
                Else
                    ' Both totals must be numeric and nonzero, the same rule the fixed amounts
                    ' use. These are the fields AddDirectItem later converts with CDec.
                    If Not IsNumeric(Trim(UltraMskPriceKol.Text)) OrElse CDbl(Trim(UltraMskPriceKol.Text)) = 0 Then
                        DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ رهن را به طور صحيح انتخاب كنيد.")
                        UltraMskPriceKol.Focus()
                        DataValidationUltraGroupBox3 = False
                    Else
                        If Not IsNumeric(Trim(UltraMskPriceKolEjare.Text)) OrElse CDbl(Trim(UltraMskPriceKolEjare.Text)) = 0 Then
                            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ اجاره را به طور صحيح انتخاب كنيد.")
                            UltraMskPriceKolEjare.Focus()
                            DataValidationUltraGroupBox3 = False
                        Else
                            ' ValidationMainData is consulted only after every field check here
                            ' has passed, and its result becomes this function's result.
                            If ValidationMainData() = True Then
                                DataValidationUltraGroupBox3 = True
                            Else
                                DataValidationUltraGroupBox3 = False
                                GoTo Err
                            End If
                        End If
                    End If
                End If
            End If
        End If
Err:
    End Function

End Class
