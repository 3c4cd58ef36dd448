' Runs the confirm step and the picker dialogs of the FrmAddEditSabtePishForoosh form. Each picker
' opens a dialog, reads the chosen object from the dialog's Tag, shows its fields in text boxes
' and keeps the object in a control's Tag. BtnAccept_Click reads those Tags for AddData or
' EditData. Two pickers compute a tiered fee on the contract amount in UltraMskPriceKol from a
' rate group's rows. The Karshenas fee is a percentage of the Foroshande and Kharidar totals added
' together, so it is recomputed whenever either of those totals changes.
Imports WinSearchCreator.FinderSearchCreator
Imports RequireClass.SaveItem
Imports WinCreatorComponent
Imports System.Text.RegularExpressions
Imports BasicData
Imports WinAppXml
Imports DialogDescription
Imports DynamicReport.PublicClass
Imports Infragistics.Win.UltraWinTabControl
Imports RequireClass.FindItem
Imports System.Collections.ObjectModel
Partial Public Class FrmAddEditSabtePishForoosh
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saving passes three checks in order. First, the rows in UltraGroupBoxKarshenas must pass
    ''' ReValidateArrOfSVKarshenasCalcMustBeUnique. Second, the user must answer OK. Third, txtDate
    ''' must come after the locked date from FindUserEditorForDateGhati. Only then does
    ''' GetSetFormMode choose between AddData and EditData. If any check fails, the handler does
    ''' nothing more.
    ''' </summary>
    Private Sub BtnAccept_Click(sender As Object, e As EventArgs) Handles BtnAccept.Click
        ' txtKarshenas.Tag.Id is read late-bound, so a Karshenas must already be picked; while
        ' that Tag is Nothing, this member access throws before validation runs.
        Dim _
            ResultKarshenas As RequireClass.ResultBack.PublicResultBackProfessional =
                UcKarshenasCalc.ReValidateArrOfSVKarshenasCalcMustBeUnique(UltraGroupBoxKarshenas,
                                                                           txtKarshenas.Tag.Id,
                                                                           True)

        If ResultKarshenas.Result = True And ResultKarshenas.ResultError = False Then
            ' The validated rows come back in ResultKarshenas.Obj, and the same collection is
            ' passed to AddData or EditData below.
            Dim ArrayOfSVKarshenasCalc As Collection(Of PublicSVKarshenasCalc) =
                        CType(ResultKarshenas.Obj, Collection(Of PublicSVKarshenasCalc))
            ' Only DialogResult.OK continues; any other answer leaves the form as it was.
            Dim SaveResult As DialogResult = DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False)
            If SaveResult = Windows.Forms.DialogResult.OK Then
                ' If the lookup fails, dateGhati stays "". In the string comparisons below, ""
                ' sorts before any non-empty txtDate.Text, so the save is then allowed.
                Dim dateGhati1 = New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr)
                Dim dateGhati As String = ""
                If dateGhati1.Result = True And dateGhati1.ResultError = False Then
                    dateGhati = dateGhati1.Obj.DateGhati
                End If

                If GetSetFormMode = FormMode.NewMode Then
                    ' The dates are compared as strings. The order follows the calendar only when
                    ' both strings share one fixed-width format. A txtDate equal to dateGhati
                    ' fails this test, so it is refused.
                    If dateGhati < txtDate.Text Then
                        ' ResultKarshenas is reused to hold the AddData result; the validated
                        ' collection was already taken out of it above.
                        ResultKarshenas = AddData(CType(txtIdForosh.Tag, PublicPishForooshStaticSaveItem),
                                                  CType(txtKharidar.Tag, PublicPersonsSaveItem),
                                                  ArrayOfSVKarshenasCalc,
                                                  GetSetAmlakOperation)

                        If ResultKarshenas.Result = True And ResultKarshenas.ResultError = False Then
                            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                            ' AddDirectItem gets the object returned by AddData together with the
                            ' three picked objects, each cast from its text box Tag.
                            AddDirectItem(ResultKarshenas.Obj, CType(txtIdForosh.Tag, PublicPishForooshStaticSaveItem),
                                          CType(txtKharidar.Tag, PublicPersonsSaveItem),
                                          CType(txtKarshenas.Tag, PublicKarshenasSaveItem))


                            ' In new mode the form stays open for the next entry, so the Tags and
                            ' fields are cleared before the view is reset.
                            ClearTag()
                            ClearData()

                            'فرجامي زير(فرود) مربوط به این است که وقتی میخواهد سند بعدی را ثبت کند به ابتداي سند بیاید
                            Navigation = NumberingGroup.One 'برای دکمه بازگشت
                            ' Only the first group stays visible, which matches Navigation being
                            ' set back to NumberingGroup.One.
                            UGroupBox1.Visible = True
                            UltraGroupBox2.Visible = False
                            UltraGroupBox3.Visible = False
                            UltraGroupBox4.Visible = False
                            UltraGroupBox7.Visible = False
                            UltraGroupBoxKarshenas.Visible = False

                            ' All three navigation buttons start disabled; picking a Foroshande,
                            ' Kharidar or Karshenas enables BtnNext again.
                            BtnBack.Enabled = False
                            BtnAccept.Enabled = False
                            BtnNext.Enabled = False
                        End If
                    Else
                        ' Shown when txtDate.Text does not sort after dateGhati; nothing is saved
                        ' and the entered data stays on the form.
                        DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & dateGhati & "قطعي شده اند.")
                    End If
                Else

                    If dateGhati < txtDate.Text Then
                        ' An edit uses the stored Id and IdSanad from GetSetProperties. Unlike
                        ' AddData, it returns only a Boolean.
                        Dim Result As Boolean = EditData(GetSetProperties.Id,
                                                         GetSetProperties.IdSanad,
                                                         CType(txtIdForosh.Tag, PublicPishForooshStaticSaveItem),
                                                         CType(txtKharidar.Tag, PublicPersonsSaveItem),
                                                         ArrayOfSVKarshenasCalc,
                                                         GetSetAmlakOperation)
                        If Result = True Then
                            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                            ' UpdateDirectItem receives GetSetItem, the item being edited,
                            ' together with the current picks. The form then closes, whereas new
                            ' mode stays open.
                            UpdateDirectItem(GetSetItem, CType(txtIdForosh.Tag, PublicPishForooshStaticSaveItem),
                                             CType(txtKharidar.Tag, PublicPersonsSaveItem),
                                             CType(txtKarshenas.Tag, PublicKarshenasSaveItem))


                            ClearTag()
                            ClearData()

                            Me.Close()


                        End If
                    Else

                        ' Same refusal as in new mode; the edit is not applied.
                        DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & dateGhati & "قطعي شده اند.")

                    End If
                End If
            End If
        End If

    End Sub

    '------------------------------------------------------------------------------------------------------

    Private Sub BtnIdForosh_Click(sender As Object, e As EventArgs) Handles BtnIdForosh.Click
        ' The Tag may still hold an earlier pick, so focus also moves on after a cancelled dialog
        ' once a selection exists.
        ClickBtnForoshande()
        If (txtIdForosh.Tag IsNot Nothing) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If

    End Sub

    Private Sub BtnKharidar_Click(sender As Object, e As EventArgs) Handles BtnKharidar.Click
        ClickBtnKharidar()
        ' Same rule as for BtnIdForosh: focus moves on whenever txtKharidar.Tag holds a person.
        If (txtKharidar.Tag IsNot Nothing) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If

    End Sub

    ''' <summary>
    ''' The current Tag is passed to FrmPishForoosh so the dialog can open on it. The dialog hands
    ''' its result back through its own Tag as a SelectedListViewItemCollection.
    ''' </summary>
    Private Sub ClickBtnForoshande()
        Dim Frm As New FrmPishForoosh()
        Dim LvwItems As ListView.SelectedListViewItemCollection
        Dim SaveItem As PublicPishForooshStaticSaveItem
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        If txtIdForosh.Tag IsNot Nothing Then
            ' For example, a Tag with Id 15 gives the filter "Id=15"; the trailing & "" adds
            ' nothing.
            Frm.GetSetStrSearchId = "Id=" & txtIdForosh.Tag.Id & ""
        End If

        Frm.GetSetSV = CType(txtIdForosh.Tag, PublicPishForooshStaticSaveItem)
        Frm.ShowDialog()

        ' A Frm.Tag of Nothing means nothing was chosen, so the current text boxes and Tag are
        ' kept.
        If Frm.Tag IsNot Nothing Then

            ' BtnNext is enabled as soon as the dialog returns a collection, even an empty one.
            BtnNext.Enabled = True


            LvwItems = CType(Frm.Tag, ListView.SelectedListViewItemCollection)

            If LvwItems.Count() > 0 Then
                ' Only the first selected row is used; any other selected rows are ignored.
                SaveItem = CType(LvwItems.Item(0).Tag, PublicPishForooshStaticSaveItem)

                txtIdForosh.Text = SaveItem.Id
                txtForoshande.Text = SaveItem.Persons.FN_LN
                txtForoshandeMobil.Text = SaveItem.Persons.Mobil
                txtForoshandeFax.Text = SaveItem.Persons.FaxNumber

                ' In VB, a Nothing string equals "". If one number is empty, the other is shown on
                ' its own; if both are set, they are joined. For example, "111" and "" give "111",
                ' while "111" and "222" give "111 , 222".
                If SaveItem.Persons.TelNumber1 = "" Then

                    TxtForoshandePhone.Text = SaveItem.Persons.TelNumber2

                ElseIf SaveItem.Persons.TelNumber2 = "" Then

                    TxtForoshandePhone.Text = SaveItem.Persons.TelNumber1

                ElseIf SaveItem.Persons.TelNumber1 <> "" And SaveItem.Persons.TelNumber2 <> "" Then

                    TxtForoshandePhone.Text = SaveItem.Persons.TelNumber1 & " , " & SaveItem.Persons.TelNumber2

                End If

                TxtAddressForoshande.Text = SaveItem.Persons.Address
                txtAddressMelk.Text = SaveItem.AddressMelk

                ' The Tag is set after the text boxes; BtnAccept_Click and the next opening of
                ' this picker read this object.
                txtIdForosh.Tag = SaveItem
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works like ClickBtnForoshande, but uses FrmPersons, passes no search filter, and keeps the
    ''' person itself in txtKharidar.Tag.
    ''' </summary>
    Private Sub ClickBtnKharidar()
        Dim Frm As New BasicData.FrmPersons()
        Dim LvwItems As ListView.SelectedListViewItemCollection
        Dim SaveItem As PublicPersonsSaveItem
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetSV = CType(txtKharidar.Tag, PublicPersonsSaveItem)
        Frm.ShowDialog()

        If Frm.Tag IsNot Nothing Then
            BtnNext.Enabled = True
            LvwItems = CType(Frm.Tag, ListView.SelectedListViewItemCollection)

            If LvwItems.Count() > 0 Then
                SaveItem = CType(LvwItems.Item(0).Tag, PublicPersonsSaveItem)

                txtKharidar.Text = SaveItem.FN_LN
                txtKharidarMobil.Text = SaveItem.Mobil
                txtKharidarFax.Text = SaveItem.FaxNumber

                ' Same phone merge as the Foroshande picker: one empty number gives the other, and
                ' two numbers are joined with " , ".
                If SaveItem.TelNumber1 = "" Then
                    TxtKharidarPhone.Text = SaveItem.TelNumber2
                ElseIf SaveItem.TelNumber2 = "" Then
                    TxtKharidarPhone.Text = SaveItem.TelNumber1
                ElseIf SaveItem.TelNumber1 <> "" And SaveItem.TelNumber2 <> "" Then
                    TxtKharidarPhone.Text = SaveItem.TelNumber1 & " , " & SaveItem.TelNumber2
                End If

                TxtAddressKharidar.Text = SaveItem.Address

                txtKharidar.Tag = SaveItem
            End If
        End If
    End Sub




    ''' <summary>
    ''' The total is recomputed even when the dialog was cancelled or the fee step stopped early.
    ''' Both masked boxes must hold text that Convert.ToDecimal can parse.
    ''' </summary>
    Private Sub BtnNerkhForoshande_Click(sender As Object, e As EventArgs) Handles BtnNerkhForoshande.Click
        ClickBtnNerkhForoshande()

        ' For example, a fee of 1500 and a fixed amount of 200 give a total of 1700.
        UltraMskPriceKolForoshande.Text =
            Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)


        If txtNerkhForoshande.Tag IsNot Nothing Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Opens FrmNerkh1 read-only to choose a rate group, loads that group's rows with FindNerkh,
    ''' and computes a tiered fee on UltraMskPriceKol. The fee, the rate text and the chosen row are
    ''' stored on the Foroshande fields.
    ''' </summary>
    Private Sub ClickBtnNerkhForoshande()
        Dim Frm As New BasicData.FrmNerkh1()
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId

        Frm.GetSetSV = CType(txtNerkhForoshande.Tag, PublicNerkhSaveItem)

        ' The dialog opens on the group of the row picked before;
        ' txtNerkhForoshande.Tag.NerkhGroup is read late-bound.
        If txtNerkhForoshande.Tag IsNot Nothing Then
            Frm.GetSetIdGroupNerkh = txtNerkhForoshande.Tag.NerkhGroup.Id
        Else
            Frm.GetSetIdGroupNerkh = Nothing
        End If

        Frm.ReadOnlyForm = True

        Frm.ShowDialog()

        If Frm.Tag IsNot Nothing Then

            Dim SaveItem As New PublicNerkhGroupSaveItem

            ' The dialog may return either a group directly or a list selection, and for a list
            ' the first row's NerkhGroup is used. For any other Tag type, SaveItem stays a new
            ' PublicNerkhGroupSaveItem.
            If TypeOf Frm.Tag Is PublicNerkhGroupSaveItem Then
                SaveItem = DirectCast(Frm.Tag, PublicNerkhGroupSaveItem)

            ElseIf TypeOf Frm.Tag Is ListView.SelectedListViewItemCollection Then

                Dim LvwItems As ListView.SelectedListViewItemCollection
                LvwItems = CType(Frm.Tag, ListView.SelectedListViewItemCollection)

                Dim LvwItem As PublicNerkhSaveItem
                LvwItem = CType(LvwItems.Item(0).Tag, PublicNerkhSaveItem)

                SaveItem = LvwItem.NerkhGroup

            End If

            ArrayOfListViewForoshande.Clear()
            ' The field is replaced by the chosen group's rows; both loops below read it by index
            ' in the order FindNerkh returns.
            ArrayOfListViewForoshande = New RequireClass.FindItem().FindNerkh(ConnStr, SaveItem.Id)

            Dim Price As Decimal

            Dim PriceKol As Decimal

            Dim TotalPriceAfterCalc As Decimal
            Dim Bool_if_Was_Applied_Any_Nerkh As Boolean


            Dim MySaveItem As PublicNerkhSaveItem

            ' Price is the contract amount; CType throws if UltraMskPriceKol does not hold numeric
            ' text.
            Price = CType(UltraMskPriceKol.Text, Decimal)
            PriceKol = 0
            TotalPriceAfterCalc = 0
            Bool_if_Was_Applied_Any_Nerkh = False
            MySaveItem = New PublicNerkhSaveItem
            ' This loop only leaves MySaveItem on the last row, so the check below compares Price
            ' with the PriceTa of the last row. With no rows, MySaveItem stays the new object
            ' created above.
            For i As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                MySaveItem = CType(ArrayOfListViewForoshande(i), PublicNerkhSaveItem)
            Next
            'if the amount contract is not available it shows MsgBox and stops.
            If Price > MySaveItem.PriceTa Then
                ' When Price is above that upper bound, the handler stops before changing the rate
                ' text, the fee, the total or the Tag.
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                Exit Sub
            End If

            ' Each tier whose range contains Price adds (Price - PriceAz) * rate / 100, and each
            ' tier wholly below Price adds its PriceNerkh. For example, Price 20000 with tiers
            ' 0-10000 at 5 (PriceNerkh 500) and 10000-50000 at 10 gives 500 + 1000 = 1500. A
            ' tier above Price adds nothing.
            For i As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                MySaveItem = CType(ArrayOfListViewForoshande(i), PublicNerkhSaveItem)
                ' At a shared boundary, Price equal to one tier's PriceTa and the next tier's
                ' PriceAz, the lower tier takes the inner branch and the loop stops there.
                If Price >= MySaveItem.PriceAz Then
                    ' Name holds the rate as text; Convert.ToDecimal(Name) throws if it is not
                    ' numeric.
                    If Price <= MySaveItem.PriceTa Then
                        ' check price from the begining until the end of the group.
                        'the groups must be ordered from low to high. otherwise the Price will  Calculat wrong.
                        'for example from 0 to 10000 all is nerkh 5 percent. from 10000 to 50000 all is Nerkh 10 percent.
                        'and it means that if the amount contract is 20000 the Nerkh is ((20000-10000)*0.1)+(10000*0.05).
                        TotalPriceAfterCalc = TotalPriceAfterCalc + (((Price - MySaveItem.PriceAz) * Convert.ToDecimal(MySaveItem.Name)) /
                                                                     100)
                        Bool_if_Was_Applied_Any_Nerkh = True
                        Exit For
                    Else
                        ' A row wholly below Price adds its stored PriceNerkh; that amount is not
                        ' recomputed from PriceAz, PriceTa and the rate here.
                        TotalPriceAfterCalc = TotalPriceAfterCalc + MySaveItem.PriceNerkh
                        Bool_if_Was_Applied_Any_Nerkh = True
                    End If
                End If
            Next
            ' MySaveItem is the tier Price fell in after the loop (the last row when none holds
            ' it), so the text shows that tier's rate and the Tag holds that row.
            txtNerkhForoshande.Text = MySaveItem.Name
            ' The Decimal total is converted implicitly into the Text of the masked box.
            UltraMskPriceNerkhForoshande.Text = TotalPriceAfterCalc
            UltraMskPriceKolForoshande.Text =
                Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            ' The row is stored after the fee; the next opening of the picker starts from this
            ' row's NerkhGroup.Id.
            txtNerkhForoshande.Tag = MySaveItem
            'here if exist any Nerkh of Karshenas will Reset or not apply new calc
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                ' The Karshenas fee is rate × (Foroshande total + Kharidar total) / 100. For
                ' example, rate 2 with totals 1700 and 800 gives 50, and the fixed amount is then
                ' added.
                UltraMskPriceNerkhKarshenas.Text =
                    (Convert.ToDecimal(txtNerkhKarshenas.Text)*
                     (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) +
                      Convert.ToDecimal(UltraMskPriceKolKharidar.Text)))/100
                UltraMskPriceKolKarshenas.Text =
                    Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            ' This is reached when no row has PriceAz ≤ Price, for example when Price is below the
            ' first row's start. The fields above were still overwritten, with a fee of 0.
            If Bool_if_Was_Applied_Any_Nerkh = False Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors ClickBtnNerkhForoshande with the Kharidar fields and ArrayOfListViewKharidar, using
    ''' the same tier rules, early exit and message.
    ''' </summary>
    Private Sub ClickBtnNerkhKharidar()
        Dim Frm As New BasicData.FrmNerkh1()
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId

        Frm.GetSetSV = CType(txtNerkhKharidar.Tag, PublicNerkhSaveItem)

        If txtNerkhKharidar.Tag IsNot Nothing Then
            Frm.GetSetIdGroupNerkh = txtNerkhKharidar.Tag.NerkhGroup.Id
        Else
            Frm.GetSetIdGroupNerkh = Nothing
        End If

        Frm.ReadOnlyForm = True

        Frm.ShowDialog()

        If Frm.Tag IsNot Nothing Then

            Dim SaveItem As New PublicNerkhGroupSaveItem

            If TypeOf Frm.Tag Is PublicNerkhGroupSaveItem Then
                SaveItem = DirectCast(Frm.Tag, PublicNerkhGroupSaveItem)

            ElseIf TypeOf Frm.Tag Is ListView.SelectedListViewItemCollection Then

                Dim LvwItems As ListView.SelectedListViewItemCollection
                LvwItems = CType(Frm.Tag, ListView.SelectedListViewItemCollection)

                Dim LvwItem As PublicNerkhSaveItem
                LvwItem = CType(LvwItems.Item(0).Tag, PublicNerkhSaveItem)

                SaveItem = LvwItem.NerkhGroup

            End If

            ArrayOfListViewKharidar.Clear()
            ArrayOfListViewKharidar = New RequireClass.FindItem().FindNerkh(ConnStr, SaveItem.Id)

            Dim Price As Decimal

            Dim PriceKol As Decimal

            Dim TotalPriceAfterCalc As Decimal
            Dim Bool_if_Was_Applied_Any_Nerkh As Boolean


            Dim MySaveItem As PublicNerkhSaveItem

            ' Both sides use the same contract amount, so the two fees come from one price.
            Price = CType(UltraMskPriceKol.Text, Decimal)
            PriceKol = 0
            TotalPriceAfterCalc = 0
            Bool_if_Was_Applied_Any_Nerkh = False
            MySaveItem = New PublicNerkhSaveItem
            For i As Integer = 0 To ArrayOfListViewKharidar.Count - 1
                MySaveItem = CType(ArrayOfListViewKharidar(i), PublicNerkhSaveItem)
            Next
            'if the amount contract is not available it shows MsgBox and stops.
            If Price > MySaveItem.PriceTa Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                Exit Sub
            End If

            ' Same walk as the Foroshande side: rows wholly below Price add PriceNerkh, and the
            ' row holding Price adds a prorated part and ends the loop.
            For i As Integer = 0 To ArrayOfListViewKharidar.Count - 1
                MySaveItem = CType(ArrayOfListViewKharidar(i), PublicNerkhSaveItem)
                If Price >= MySaveItem.PriceAz Then
                    If Price <= MySaveItem.PriceTa Then
                        ' check price from the begining until the end of the group.
                        'the groups must be ordered from low to high. otherwise the Price will  Calculat wrong.
                        'for example from 0 to 10000 all is nerkh 5 percent. from 10000 to 50000 all is Nerkh 10 percent.
                        'and it means that if the amount contract is 20000 the Nerkh is ((20000-10000)*0.1)+(10000*0.05).
                        TotalPriceAfterCalc = TotalPriceAfterCalc + (((Price - MySaveItem.PriceAz) * Convert.ToDecimal(MySaveItem.Name)) /
                                                                     100)
                        Bool_if_Was_Applied_Any_Nerkh = True
                        Exit For
                    Else
                        TotalPriceAfterCalc = TotalPriceAfterCalc + MySaveItem.PriceNerkh
                        Bool_if_Was_Applied_Any_Nerkh = True
                    End If
                End If
            Next
            txtNerkhKharidar.Text = MySaveItem.Name
            UltraMskPriceNerkhKharidar.Text = TotalPriceAfterCalc
            UltraMskPriceKolKharidar.Text =
                Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            ' The row is stored on txtNerkhKharidar.Tag so the next opening starts from its group.
            txtNerkhKharidar.Tag = MySaveItem
            'here if exist any Nerkh of Karshenas will Reset or not apply new calc
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                ' The Karshenas fee depends on the Kharidar total just changed above, so it is
                ' recomputed here with the same formula.
                UltraMskPriceNerkhKarshenas.Text =
                    (Convert.ToDecimal(txtNerkhKarshenas.Text)*
                     (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) +
                      Convert.ToDecimal(UltraMskPriceKolKharidar.Text)))/100
                UltraMskPriceKolKarshenas.Text =
                    Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            If Bool_if_Was_Applied_Any_Nerkh = False Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
            End If
        End If

    End Sub

    '------------------------------------------------------------------------------------------------------
    Private Sub BtnNerkhKharidar_Click(sender As Object, e As EventArgs) Handles BtnNerkhKharidar.Click
        ' As with the Foroshande button, the Kharidar total is recomputed after every click,
        ' including a cancelled one.
        ClickBtnNerkhKharidar()
        UltraMskPriceKolKharidar.Text =
            Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)

        If txtNerkhKharidar.Tag IsNot Nothing Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub

    '------------------------------------------------------------------------------------------------------
    Private Sub BtnKarshenas_Click(sender As Object, e As EventArgs) Handles BtnKarshenas.Click
        ClickBtnKarshenas()
        If (txtKarshenas.Tag IsNot Nothing) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same picker pattern with FrmKarshenas. Only the name is shown, and the Tag object
    ''' supplies the Id that BtnAccept_Click validates against.
    ''' </summary>
    Private Sub ClickBtnKarshenas()
        Dim Frm As New BasicData.FrmKarshenas()
        Dim LvwItems As ListView.SelectedListViewItemCollection
        Dim SaveItem As PublicKarshenasSaveItem
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetSV = CType(txtKarshenas.Tag, PublicKarshenasSaveItem)
        Frm.ShowDialog()

        If Frm.Tag IsNot Nothing Then

            ' Like the other person pickers, this enables BtnNext once the dialog returns a
            ' selection.
            BtnNext.Enabled = True
            LvwItems = CType(Frm.Tag, ListView.SelectedListViewItemCollection)

            If LvwItems.Count() > 0 Then
                SaveItem = CType(LvwItems.Item(0).Tag, PublicKarshenasSaveItem)

                txtKarshenas.Text = SaveItem.FN_LN
                txtKarshenas.Tag = SaveItem
            End If
        End If
    End Sub


    '------------------------------------------------------------------------------------------------------

    Private Sub BtnNerkhkarshenas_Click(sender As Object, e As EventArgs) Handles BtnNerkhkarshenas.Click
        ClickBtnNerkhKarshenas()
        ' Expert total = fee + fixed amount.
        UltraMskPriceKolKarshenas.Text =
            Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

        If txtNerkhKarshenas.Tag IsNot Nothing Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Picks a Karshenas rate with FrmNerkhKarshenas. Its Name is the percentage applied to the
    ''' Foroshande and Kharidar totals added together.
    ''' </summary>
    Private Sub ClickBtnNerkhKarshenas()
        Dim Frm As New BasicData.FrmNerkhKarshenas()
        Dim LvwItems As ListView.SelectedListViewItemCollection
        Dim SaveItem As PublicNerkhKarshenasSaveItem
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetSV = CType(txtNerkhKarshenas.Tag, PublicNerkhKarshenasSaveItem)
        Frm.ShowDialog()

        If Frm.Tag IsNot Nothing Then
            Dim PriceKol As Decimal
            PriceKol = UltraMskPriceKolKarshenas.Text
            LvwItems = CType(Frm.Tag, ListView.SelectedListViewItemCollection)

            If LvwItems.Count() > 0 Then
                SaveItem = CType(LvwItems.Item(0).Tag, PublicNerkhKarshenasSaveItem)
                ' The rate text is shown as it comes; the fee below converts the same Name to
                ' Decimal.
                txtNerkhKarshenas.Text = SaveItem.Name

                ' Only the fee is set here. UltraMskPriceKolKarshenas is recomputed by the
                ' callers, BtnNerkhkarshenas_Click and the key-press path.
                UltraMskPriceNerkhKarshenas.Text =
                    (Convert.ToDecimal(SaveItem.Name)*
                     (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) +
                      Convert.ToDecimal(UltraMskPriceKolKharidar.Text)))/100
                ' The Tag is set last; the Foroshande and Kharidar pickers check this Tag to
                ' decide whether to recompute the Karshenas fee.
                txtNerkhKarshenas.Tag = SaveItem

            End If
        End If
    End Sub

    '------------------------------------------------------------------------------------------------------

    Private Sub SelectedEvent_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles UltraMskPriceVam.KeyPress, UltraMskPriceKol.KeyPress, UltraMskSabetForooshande.KeyPress,
                  UltraMskSabetKharidar.KeyPress, TxtShomare.KeyPress, txtDate.KeyPress, UltraMskSabetKarshenas.KeyPress
        ' Enter moves focus to the next tab stop, wrapping at the end. The key itself is not
        ' changed here, unlike in txtDesc_KeyPress.
        If (e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return)) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the Foroshande picker. After a pick, focus jumps straight to txtKharidar rather
    ''' than to the next tab stop.
    ''' </summary>
    Private Sub txtIdForosh_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIdForosh.KeyPress
        If (e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return)) Then
            ClickBtnForoshande()
            If (txtIdForosh.Tag IsNot Nothing) Then
                txtKharidar.Focus()
            End If
        End If
    End Sub

    Private Sub txtKharidar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtKharidar.KeyPress
        If (e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return)) Then
            ClickBtnKharidar()
            If (txtKharidar.Tag IsNot Nothing) Then
                ' After a Kharidar pick, focus goes to txtDate.
                txtDate.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This runs on every key press, not only Enter, so typing any character in the box opens the
    ''' rate picker.
    ''' </summary>
    Private Sub txtNerkhForoshande_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles txtNerkhForoshande.KeyPress
        ClickBtnNerkhForoshande()
    End Sub

    Private Sub txtNerkhKharidar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNerkhKharidar.KeyPress
        ClickBtnNerkhKharidar()
    End Sub

    ''' <summary>
    ''' Any key opens the Karshenas picker; the text box is filled only from the dialog.
    ''' </summary>
    Private Sub txtKarshenas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtKarshenas.KeyPress
        ClickBtnKarshenas()
    End Sub

    Private Sub txtNerkhKarshenas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNerkhKarshenas.KeyPress
        ' ClickBtnNerkhKarshenas sets only the fee, so the total of fee plus fixed amount is
        ' rebuilt here, as the button handler also does.
        ClickBtnNerkhKarshenas()
        UltraMskPriceKolKarshenas.Text =
            Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
    End Sub

    Private Sub txtDesc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDesc.KeyPress
        If (e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return)) Then
            ' Enter is replaced with ChrW(0) before focus moves on, so the Enter character itself
            ' does not reach txtDesc.
            e.KeyChar = ChrW(0)
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub
End Class
