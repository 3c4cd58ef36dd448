' Builds and checks pre-sale registration rows on this form. AddDirectItem copies the seller,
' buyer and expert save items passed in into a new PublicSabtePishForooshSaveItem, together with
' the form's price, commission, date and number fields. It stores that item in a ListViewItem's
' Tag and appends the row to Lst. Each validation function checks one group of inputs; on the
' first failure it shows an error, focuses the offending control and returns early.
' DataValidationUltraGroupBox3 ends by calling ValidationMainData, which checks that the date lies
' inside the working period loaded from the database and that the period is active. AddDirectItem
' converts the same fields the validators check, so an input that would fail validation makes a
' conversion throw and the function returns False.
Imports System.Collections.ObjectModel
Imports RequireClass.GeneralProject
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Imports DialogDescription
Imports RequireClass
Partial Public Class FrmAddEditSabtePishForoosh
    Inherits System.Windows.Forms.Form

#Region "Var"
#End Region

#Region "Controls"
#End Region

    ''' <summary>
    ''' Returns a boxed True when the row is added and False when any step throws, for example CDec
    ''' on blank price text or reading Id from a Tag that is Nothing. All conversions run before
    ''' Lst.Items.Add, so a conversion failure adds no row.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, _
                              ByVal Sv1 As PublicPishForooshStaticSaveItem, _
                              ByVal Sv2 As PublicPersonsSaveItem, _
                              ByVal Sv3 As PublicKarshenasSaveItem) As Object

        Try

            Dim LI As New ListViewItem
            Dim Sv As New PublicSabtePishForooshSaveItem

            '----------------------------------
            Sv.Id = CDec(Id)
            ' The document id comes from the form's current IdSanad value rather than from the
            ' arguments.
            Sv.IdSanad = CDec(IdSanad)


            ' The seller data is copied field by field into Sv's own sub-objects instead of
            ' assigning Sv1 itself.
            Sv.Foroshande.Id = Sv1.Id
            Sv.Foroshande.AddressMelk = Sv1.AddressMelk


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

            ' Only the expert's id and name fields are copied, because the list shows no phone or
            ' address columns for the expert.
            Sv.Karshenas.Id = Sv3.Id
            Sv.Karshenas.Name = Sv3.Name
            Sv.Karshenas.Family = Sv3.Family
            Sv.Karshenas.FN_LN = Sv3.FN_LN

            '-----------------------Add Personal ----------------
            Sv.PriceSabt = CDec(Trim(UltraMskPriceKol.Text))
            ' Both prices are converted unconditionally, so non-numeric text in either field
            ' throws and falls through to the Catch.
            Sv.PriceVamSabt = CDec(Trim(UltraMskPriceVam.Text))

            '------------------------------------------------------

            If CheckForoshandeNerkh.Checked = True Then
                ' Tag is late-bound, and Id and Name are read from whatever object was stored
                ' there when the rate was chosen. When the box is unchecked, the row instead
                ' carries Id 0, an empty name and price 0, meaning no rate.
                Sv.NerkhForoshande.Id = CDec(txtNerkhForoshande.Tag.Id)
                Sv.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                Sv.PriceNerkhForoshande = CDec(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                Sv.NerkhForoshande.Id = 0
                Sv.NerkhForoshande.Name = ""
                Sv.PriceNerkhForoshande = 0
            End If

            If CheckForoshandeSabet.Checked = True Then
                ' The fixed commission amount is stored only when its box is checked; otherwise it
                ' is stored as 0.
                Sv.PriceNerkhSabetForoshande = CDec(Trim(UltraMskSabetForooshande.Text))
            Else
                Sv.PriceNerkhSabetForoshande = 0
            End If

            '-------------------------------------------------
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

            '-----------------------------------------------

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

            '----------------------------------------------------------------------
            Sv.DateSabt = New ClassDateTime().miladi(Trim(txtDate.Text))
            Sv.ShomareSabt = Trim(TxtShomare.Text)
            Sv.Description = Trim(txtDesc.Text)
            ' A new row has no editor, so the branch further down always adds an empty string for
            ' this column.
            Sv.UserEditor = DBNull.Value

            ' Merges the buyer's two phones. If one is empty, the other is used alone; if both are
            ' set they are joined, so "111" and "222" give "111,222"; if both are empty the result
            ' is the empty TelNumber2.
            If Sv.Kharidar.TelNumber1 = "" Then
                Sv.TelKharidar = Sv.Kharidar.TelNumber2
            Else
                If Sv.Kharidar.TelNumber2 = "" Then
                    Sv.TelKharidar = Sv.Kharidar.TelNumber1
                Else
                    If Sv.Kharidar.TelNumber1 <> "" And Sv.Kharidar.TelNumber2 <> "" Then

                        Sv.TelKharidar = Sv.Kharidar.TelNumber1 + "," + Sv.Kharidar.TelNumber2

                    End If
                End If
            End If

            ' Applies the same merge rule to the seller's phones.
            If Sv.Foroshande.Persons.TelNumber1 = "" Then
                Sv.TelForoshande = Sv.Foroshande.Persons.TelNumber2
            Else
                If Sv.Foroshande.Persons.TelNumber2 = "" Then
                    Sv.TelForoshande = Sv.Foroshande.Persons.TelNumber1
                Else
                    If Sv.Foroshande.Persons.TelNumber1 <> "" And Sv.Foroshande.Persons.TelNumber2 <> "" Then

                        Sv.TelForoshande = Sv.Foroshande.Persons.TelNumber1 + "," + Sv.Foroshande.Persons.TelNumber2

                    End If
                End If
            End If

            ' The full save item travels in Tag, and the sub-items are only a display copy. The
            ' order of the SubItems.Add calls must match the column order of Lst.
            LI.Tag = Sv
            ' The row number is the item count plus one, padded to a width equal to its own digit
            ' count. With 9 items the format is "{0:D2}" and the text is "10", so no leading zeros
            ' ever appear.
            LI.Text = String.Format("{0:D" & CStr(Lst.Items.Count + 1).Length & "}", Lst.Items.Count + 1)
            LI.SubItems.Add(CStr(Sv.IdSanad))
            LI.SubItems.Add(New ClassDateTime().GetshamsiHistory(Sv.DateSabt))
            LI.SubItems.Add(CStr(Sv.Foroshande.Id))
            LI.SubItems.Add(Sv.Foroshande.Persons.Name)
            LI.SubItems.Add(Sv.Foroshande.Persons.Family)
            LI.SubItems.Add(Sv.Foroshande.AddressMelk)
            LI.SubItems.Add(Sv.Kharidar.Name)
            LI.SubItems.Add(Sv.Kharidar.Family)
            LI.SubItems.Add(Sv.ShomareSabt)
            LI.SubItems.Add(CStr(Sv.PriceSabt))
            LI.SubItems.Add(CStr(Sv.PriceVamSabt))
            LI.SubItems.Add(Sv.Karshenas.FN_LN)
            LI.SubItems.Add(Sv.NerkhForoshande.Name)
            LI.SubItems.Add(CStr(Sv.PriceNerkhForoshande))
            LI.SubItems.Add(CStr(Sv.PriceNerkhSabetForoshande))
            LI.SubItems.Add(Sv.NerkhKharidar.Name)
            LI.SubItems.Add(CStr(Sv.PriceNerkhKharidar))
            LI.SubItems.Add(CStr(Sv.PriceNerkhSabetKharidar))
            LI.SubItems.Add(Sv.NerkhKarshenas.Name)
            LI.SubItems.Add(CStr(Sv.PriceNerkhKarshenas))
            LI.SubItems.Add(CStr(Sv.PriceNerkhSabetKarshenas))
            LI.SubItems.Add(Sv.Description)

            '---------------------------------
            LI.SubItems.Add(Sv.Foroshande.Persons.TelNumber1)
            LI.SubItems.Add(Sv.Foroshande.Persons.TelNumber2)

            LI.SubItems.Add(Sv.Foroshande.Persons.Mobil)
            LI.SubItems.Add(Sv.Foroshande.Persons.FaxNumber)
            LI.SubItems.Add(Sv.Foroshande.Persons.Address)
            '---------------------------------
            LI.SubItems.Add(Sv.Kharidar.TelNumber1)
            LI.SubItems.Add(Sv.Kharidar.TelNumber2)
            LI.SubItems.Add(Sv.Kharidar.Mobil)
            LI.SubItems.Add(Sv.Kharidar.FaxNumber)
            LI.SubItems.Add(Sv.Kharidar.Address)
            '------------------------------
            If Sv.UserEditor IsNot DBNull.Value Then
                LI.SubItems.Add(Sv.UserEditor)
            Else
                LI.SubItems.Add("")
            End If

            '------------------------------------------------
            LI.StateImageIndex = 0
            Lst.Items.Add(LI)
            LI.Focused = True
            LI.EnsureVisible()
            LI.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            LI.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Validation"

    ''' <summary>
    ''' Returns a result object rather than a Boolean. On a local failure it carries Result False
    ''' and ResultError True; otherwise it is whatever UcKarshenasCalc returns, with Result set to
    ''' True when that has no error.
    ''' </summary>
    Public Function DataValidationUltraGroupBox8() As PublicResultBackProfessional

        Dim Res As New PublicResultBackProfessional
        Res.Result = False
        Res.ResultError = True

        ' Checks run in order, and the first failure returns the initial failing Res.
        If CheckKarshenasNerkh.Checked = True Then
            If txtNerkhKarshenas.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي كارشناس را به طور صحيح انتخاب كنيد.")
                txtNerkhKarshenas.Focus()
                Return Res
            End If
        End If

        '-------------------

        If CheckKarshenasSabet.Checked = True Then
            ' OrElse short-circuits, so CDbl runs only on text that IsNumeric accepts. Zero is
            ' rejected as well as non-numeric text.
            If IsNumeric(Trim(UltraMskSabetKarshenas.Text)) = False OrElse CDbl(Trim(UltraMskSabetKarshenas.Text)) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي كارشناس را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKarshenas.Focus()
                Return Res
            End If
        End If

        '------------------------------------

        Res = UcKarshenasCalc.ReArrOfSVKarshenasCalc(UltraGroupBoxKarshenas, True)

        If Res.ResultError = False Then
            Dim SvArrKar As Collection(Of PublicSVKarshenasCalc) = Res.Obj
            Res.Result = True
            Res.ResultError = False
        Else
            DialogDescription.Show.ErrorMsgBox(Res.Obj, True, "بروز خطا در هنگام ارزيابي اطلاعات كارشناس .")
        End If

        Return Res

    End Function


    ''' <summary>
    ''' Checks the seller and buyer commission inputs, first the rate Tag and then the fixed amount
    ''' for each party, stopping at the first failure. Passing these checks keeps AddDirectItem's
    ''' Tag.Id reads and CDec calls from throwing when the boxes are checked.
    ''' </summary>
    Public Function DataValidationUltraGroupBox4() As Boolean

        Dim Res As Boolean = True


        '----------------------------


        If CheckForoshandeNerkh.Checked = True Then
            If txtNerkhForoshande.Tag Is Nothing Then

                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي فروشنده را به طور صحيح انتخاب كنيد.")
                txtNerkhForoshande.Focus()
                Res = False
                Return Res
            End If
        End If

        '-------------------

        If CheckForoshandeSabet.Checked = True Then
            ' As with the expert's fixed amount, OrElse keeps CDbl from running on non-numeric
            ' text, and zero counts as invalid.
            If IsNumeric(Trim(UltraMskSabetForooshande.Text)) = False OrElse CDbl(Trim(UltraMskSabetForooshande.Text)) = 0 Then

                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي فروشنده را به طور صحيح انتخاب كنيد.")
                UltraMskSabetForooshande.Focus()
                Res = False
                Return Res
            End If
        End If
        '------------------------------------

        If CheckKharidarNerkh.Checked = True Then
            If txtNerkhKharidar.Tag Is Nothing Then

                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي خريدار را به طور صحيح انتخاب كنيد.")
                txtNerkhKharidar.Focus()
                Res = False
                Return Res

            End If
        End If
        '-------------------

        If CheckKharidarSabet.Checked = True Then
            If IsNumeric(Trim(UltraMskSabetKharidar.Text)) = False OrElse CDbl(Trim(UltraMskSabetKharidar.Text)) = 0 Then

                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي خريدار را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKharidar.Focus()
                Res = False

                Return Res
            End If
        Else

        End If


        '----------------------------------------------------

        Return Res

    End Function


    ''' <summary>
    ''' Validates, in order, the contract date, the contract number and the total price, and then
    ''' defers the working-period check to ValidationMainData.
    ''' </summary>
    Public Function DataValidationUltraGroupBox3() As Boolean

        Dim Res As Boolean = True


        ' Text made of only the mask separators is treated as no date entered.
        If Trim(txtDate.Text) = "/  /" Then

            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را وارد كنيد.")
            txtDate.Focus()
            Res = False
            Return Res

        Else
            '---------------------------
            Dim Val As New ValidationData()
            ' ValidData also enforces the year range MinYearMD to MaxYearMD, and both limits are
            ' quoted in the message.
            If Val.ValidData(txtDate.Text) = False Then

                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & Val.MinYearMD & " و " & Val.MaxYearMD & " ميباشد.")
                txtDate.Focus()
                Res = False
                Return Res

            End If

            If Trim(TxtShomare.Text) = "" Then

                DialogDescription.Show.ErrorMsgBox("", False, "لطفا شماره قرارداد را به طور كامل وارد كنيد.")
                TxtShomare.Focus()
                Res = False
                Return Res

            ElseIf IsNumeric(Trim(UltraMskPriceKol.Text)) = False OrElse CDbl(Trim(UltraMskPriceKol.Text)) = 0 Then

                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ فروش را به طور صحيح انتخاب كنيد.")
                UltraMskPriceKol.Focus()
                Res = False
                Return Res

            End If


            '-------------------Date Validation-------------------------
            If ValidationMainData() = True Then
                Res = True
            Else
                Res = False
            End If
            '------------------------------------------------------------
        End If
        Return Res

    End Function

    ''' <summary>
    ''' Loads the period identified by GetSetNewSalId through LoadOneSal and ConnStr. It fails with
    ''' a message if the load fails, the date is outside StartDay to EndDay, or the period is
    ''' inactive, and every failure path focuses txtDate.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim ResultBack As PublicResultBackProfessional
        Dim Mesage As String = ""
        Dim Sv As New PublicSalSaveItem
        Dim res As Boolean = True
        If Trim(txtDate.Text) <> "/  /" Then
            Dim val As New ValidationData  ''' Class Validation
            If val.ValidData((Trim(txtDate.Text))) = True Then
                ResultBack = New LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                ' The load counts as usable only when Result is True and ResultError is False
                ' together.
                If ResultBack.Result = True And ResultBack.ResultError = False Then
                    Sv = ResultBack.Obj

                    ' The bounds are compared as strings, so the ordering is correct only when the
                    ' date text and CStr of StartDay and EndDay share the same fixed-width year,
                    ' month and day layout.
                    If Trim(txtDate.Text) >= CStr(Sv.StartDay) And Trim(txtDate.Text) <= CStr(Sv.EndDay) Then

                        ''----------------
                        If Sv.IsActive = False Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            res = False
                            txtDate.Focus()

                        Else

                        End If
                        '-----------
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & CStr(Sv.StartDay) & " تا " & CStr(Sv.EndDay) & " مي باشد.")
                        res = False
                        txtDate.Focus()
                    End If
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    res = False
                    txtDate.Focus()
                End If

            Else
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & CStr(val.MinYearMD) & " تا " & CStr(val.MaxYearMD) & " مي باشد.")
                res = False
                txtDate.Focus()
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            res = False
            txtDate.Focus()
        End If

        ' The result is True only when every nested check above passed, since each failure path
        ' sets res to False.
        Return res
    End Function

#End Region

End Class
