' Handles saving and the lookup pickers of this form. Each picker opens a modal list form and
' reads the chosen record from that form's Tag. That Tag is either a ListView selection whose
' first item's Tag is a save item or, for the rate pickers, possibly a group item. The record's
' fields are copied into text boxes, and the record itself is kept in the matching text box's Tag.
' The seller and buyer rate pickers work out a tiered commission from the contract amount in
' UltraMskPriceKol, and the expert amount is a percentage of the seller and buyer totals. The
' accept handler reads those Tags, checks the finalization date, then adds a record and resets the
' wizard, or edits one and closes the form.
Imports DialogDescription
Imports RequireClass
Imports StarterGrid
Imports System.Drawing
Imports System.Collections.ObjectModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Windows.Forms

Partial Public Class FrmAddEditSabteForooshSarGhofli
    Inherits System.Windows.Forms.Form


#Region " FEATURES "


#Region " Events "
    ''' <summary>
    ''' Saving goes through three gates in order: the expert calculation rows must validate, the
    ''' user must confirm, and the form date must come after the finalization date. Add mode keeps
    ''' the form open for the next entry, while edit mode closes it on success.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click


        ' Validates the expert calculation rows in UltraGroupBoxKarshenas against the selected
        ' expert's Id. txtKarshenas.Tag must already hold the expert record chosen in
        ' ClickBtnKarshenas.
        Dim RBKarshenas = UcKarshenasCalc.ReValidateArrOfSVKarshenasCalcMustBeUnique(UltraGroupBoxKarshenas, txtKarshenas.Tag.Id, True)
        ' Or evaluates both flags. A failed check or a reported error stops the save before the
        ' confirmation dialog appears.
        If RBKarshenas.Result = False Or RBKarshenas.ResultError = True Then
            Return
        End If
        ' The validated rows come back in Obj and are passed to AddData or EditData below.
        Dim DtCalcKarshenas = CType(RBKarshenas.Obj, Collection(Of SaveItem.PublicSVKarshenasCalc))

        ' Only an OK answer continues. Any other dialog result cancels without saving.
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> Windows.Forms.DialogResult.OK Then
            Return
        End If

        '***************************************************************************************************************
        Dim RBDateGhati = (New Finditem).FindUserEditorForDateGhati(ConnStr)
        ' DateGhati keeps its initial value when the lookup fails or reports an error.
        Dim DateGhati As String = ""
        ' And evaluates both flags, so the value is only taken when the lookup succeeded without
        ' error.
        If RBDateGhati.Result = True And RBDateGhati.ResultError = False Then
            DateGhati = RBDateGhati.Obj.DateGhati
        End If

        ' Add and edit differ in the data call, in how the list item is updated and in what
        ' happens to the form afterwards.
        If Me.GetSetFormMode = FormMode.NewMode Then '********************NewMode******************************************
            ' The dates are compared as strings. The record is saved only when the form's date
            ' text sorts after the finalization date text.
            If DateGhati < txtDate.Text Then

                ' RBDataSource is declared inside this If, and the success check and the Else
                ' below belong to the same date check despite their indentation.
                Dim RBDataSource = AddData(txtIdForosh.Tag, txtKharidar.Tag, DtCalcKarshenas, GetSetAmlakOperation)


            ' AddData's result object is passed on to AddDirectItem, together with the three
            ' selected records.
            If RBDataSource.Result = True And RBDataSource.ResultError = False Then
                DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                ' AddDirectItem receives the record returned by AddData along with the seller,
                ' buyer and expert records.
                AddDirectItem(RBDataSource.Obj, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)
                ClearTag()
                ClearData()

                ' Resets the wizard to its first step: only the first group box stays visible, and
                ' Back, Accept and Next are disabled until a new seller is picked.
                Navigation = NumberingGroup.One
                UGroupBox1.Visible = True
                UltraGroupBox2.Visible = False
                UltraGroupBox3.Visible = False
                UltraGroupBox4.Visible = False
                UltraGroupBox7.Visible = False

                UltraGroupBoxKarshenas.Visible = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
                BtnNext.Enabled = False

            End If

            Else
                ' Shown when the form date does not sort after the finalization date. Nothing is
                ' saved in that case.
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        Else
            If DateGhati < txtDate.Text Then


                ' EditData returns a Boolean rather than a result object. The record and document
                ' ids come from GetSetProperties, which must have been filled before the form
                ' opened in edit mode.
                If EditData(Me.GetSetProperties.Id, Me.GetSetProperties.IdSanad, txtIdForosh.Tag, txtKharidar.Tag, DtCalcKarshenas, GetSetAmlakOperation) = True Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' UpdateDirectItem refreshes the item in GetSetItem with the newly chosen
                    ' seller, buyer and expert records.
                    UpdateDirectItem(Me.GetSetItem, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)
                    ClearTag()
                    ClearData()

                    Me.Close()


                End If

            Else
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Focus moves on only when a seller record is held after the picker closes. Otherwise it stays
    ''' on the button.
    ''' </summary>
    Private Sub BtnIdForosh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnIdForosh.Click
        ClickBtnForoshande()
        If txtIdForosh.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Private Sub BtnKharidar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnKharidar.Click
        ClickBtnKharidar()
        If txtKharidar.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmForoshSarGhofli as a modal picker with the current selection passed in. When a
    ''' record was already chosen, a search filter on its Id is also supplied so the list opens on
    ''' it.
    ''' </summary>
    Private Sub ClickBtnForoshande()

        Dim FrmIdForosh As New FrmForoshSarGhofli
        FrmIdForosh.ISDoubleClickOrEnter = True
        FrmIdForosh.GetSetUserName = Me.GetSetUserName
        FrmIdForosh.GetSetNewSalId = Me.GetSetNewSalId
        If txtIdForosh.Tag IsNot Nothing Then
            FrmIdForosh.GetSetStrSearchId = "Id=" & txtIdForosh.Tag.Id & ""
        End If
        FrmIdForosh.GetSetSV = txtIdForosh.Tag
        FrmIdForosh.ShowDialog()

        ' A Nothing Tag after the dialog leaves every field and the previous selection unchanged.
        ' BtnNext is enabled as soon as the Tag is set, even before the item count is checked.
        If FrmIdForosh.Tag IsNot Nothing Then
            BtnNext.Enabled = True
            Dim SelectedItems = CType(FrmIdForosh.Tag, System.Windows.Forms.ListView.SelectedListViewItemCollection)
            If SelectedItems.Count > 0 Then

                ' The first selected item's Tag carries the record. Seller contact details come
                ' from its Persons object, while txtAddressMelk takes the record's own Address.
                Dim SV = CType(SelectedItems(0).Tag, SaveItem.PublicSarGhofliSaveItem)
                txtIdForosh.Text = SV.Id
                txtForoshande.Text = SV.Persons.FN_LN
                txtForoshandeMobil.Text = SV.Persons.Mobil
                txtForoshandeFax.Text = SV.Persons.FaxNumber

                ' Joins the two phone numbers. For example "111" and "" gives "111", "" and "222"
                ' gives "222", and both together give "111 , 222".
                If SV.Persons.TelNumber1 = "" Then
                    TxtForoshandePhone.Text = SV.Persons.TelNumber2
                ElseIf SV.Persons.TelNumber2 = "" Then
                    TxtForoshandePhone.Text = SV.Persons.TelNumber1
                ElseIf SV.Persons.TelNumber1 <> "" And SV.Persons.TelNumber2 <> "" Then
                    TxtForoshandePhone.Text = SV.Persons.TelNumber1 & " , " & SV.Persons.TelNumber2
                End If
                TxtAddressForoshande.Text = SV.Persons.Address
                txtAddressMelk.Text = SV.Address
                ' The record is stored in the Tag so that Accept and a reopened picker can use it.
                txtIdForosh.Tag = SV
            End If
        End If

    End Sub
    ''' <summary>
    ''' Buyer picker built on FrmPersons. Unlike the other pickers it does not pass GetSetNewSalId.
    ''' </summary>
    Private Sub ClickBtnKharidar()

        Dim FrmKharidar As New BasicData.FrmPersons
        FrmKharidar.ISDoubleClickOrEnter = True
        FrmKharidar.GetSetUserName = Me.GetSetUserName
        FrmKharidar.GetSetSV = txtKharidar.Tag
        FrmKharidar.ShowDialog()

        If FrmKharidar.Tag IsNot Nothing Then
            BtnNext.Enabled = True
            Dim SelectedItems = CType(FrmKharidar.Tag, System.Windows.Forms.ListView.SelectedListViewItemCollection)
            If SelectedItems.Count > 0 Then

                Dim SV = CType(SelectedItems(0).Tag, SaveItem.PublicPersonsSaveItem)
                txtKharidar.Text = SV.FN_LN
                txtKharidarMobil.Text = SV.Mobil
                txtKharidarFax.Text = SV.FaxNumber

                ' Joins the phone numbers by the same rule as the seller fields.
                If SV.TelNumber1 = "" Then
                    TxtKharidarPhone.Text = SV.TelNumber2
                ElseIf SV.TelNumber2 = "" Then
                    TxtKharidarPhone.Text = SV.TelNumber1
                ElseIf SV.TelNumber1 <> "" And SV.TelNumber2 <> "" Then
                    TxtKharidarPhone.Text = SV.TelNumber1 & " , " & SV.TelNumber2
                End If
                TxtAddressKharidar.Text = SV.Address
                ' txtKharidar.Tag is what AddData and EditData receive as the buyer.
                txtKharidar.Tag = SV
            End If
        End If
    End Sub

    ''' <summary>
    ''' The seller total is the rate amount plus the fixed seller amount. Both masked texts must
    ''' parse as decimals or Convert.ToDecimal throws.
    ''' </summary>
    Private Sub BtnNerkhForoshande_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNerkhForoshande.Click
        ClickBtnNerkhForoshande()

        UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)

        If txtNerkhForoshande.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub
    ''' <summary>
    ''' Picks a rate group in read-only mode, loads all tiers of that group and works out the seller
    ''' commission on the contract amount.
    ''' </summary>
    Private Sub ClickBtnNerkhForoshande()
        Dim FrmNerkhForoshande As New BasicData.FrmNerkh1
        FrmNerkhForoshande.ISDoubleClickOrEnter = True
        FrmNerkhForoshande.GetSetUserName = Me.GetSetUserName
        FrmNerkhForoshande.GetSetNewSalId = Me.GetSetNewSalId
        FrmNerkhForoshande.GetSetSV = txtNerkhForoshande.Tag
        If txtNerkhForoshande.Tag IsNot Nothing Then
            ' Passes the group of the tier currently held, so the picker opens on that group.
            FrmNerkhForoshande.GetSetIdGroupNerkh = txtNerkhForoshande.Tag.NerkhGroup.Id
        Else
            FrmNerkhForoshande.GetSetIdGroupNerkh = Nothing
        End If
        FrmNerkhForoshande.ReadOnlyForm = True
        FrmNerkhForoshande.ShowDialog()
        If FrmNerkhForoshande.Tag IsNot Nothing Then
            Dim NerkhGroupS As New SaveItem.PublicNerkhGroupSaveItem
            ' The picker's Tag may be a group item or a ListView selection. Either way only the
            ' group is kept, and its tiers are loaded again from the database.
            If TypeOf FrmNerkhForoshande.Tag Is SaveItem.PublicNerkhGroupSaveItem Then
                NerkhGroupS = FrmNerkhForoshande.Tag
            ElseIf TypeOf FrmNerkhForoshande.Tag Is ListView.SelectedListViewItemCollection Then
                Dim SelectedItems = CType(FrmNerkhForoshande.Tag, System.Windows.Forms.ListView.SelectedListViewItemCollection)

                Dim SV = CType(SelectedItems(0).Tag, SaveItem.PublicNerkhSaveItem)
                NerkhGroupS = SV.NerkhGroup
            End If


            ArrayOfListViewForoshande.Clear()
            ' FindNerkh loads the group's tiers. The range check and the tier loop below depend on
            ' them coming in ascending order of PriceAz and PriceTa.
            ArrayOfListViewForoshande = (New Finditem).FindNerkh(ConnStr, NerkhGroupS.Id)
            ' The contract amount is read from UltraMskPriceKol, so it must be filled in before a
            ' rate is picked.
            Dim Mablagh As Decimal = CDec(UltraMskPriceKol.Text)

            Dim MablaghHastPasAzAnjamKole As Decimal = 0
            Dim Exists As Boolean = False
            Dim ValueSV As New SaveItem.PublicNerkhSaveItem
            ' This loop only leaves ValueSV on the last tier, whose PriceTa serves as the top of
            ' the schedule.
            For I As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                ValueSV = CType(ArrayOfListViewForoshande(I), SaveItem.PublicNerkhSaveItem)
            Next
            ' An amount above the last tier ends here, and the earlier rate, amount and Tag stay
            ' as they were.
            If Mablagh > ValueSV.PriceTa Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                Exit Sub
            End If

            ' Tiered commission. Each tier at or below the amount either adds its part up to the
            ' amount, or adds its PriceNerkh when the amount passes it. For example, take tiers
            ' 0–100 at rate 2 with PriceNerkh 2, then 100–500 at rate 1. An amount of 300 gives
            ' 2 + (300-100)*1/100 = 4. An amount that sits on a shared boundary counts in the
            ' lower tier, where the loop stops.
            For I As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                ValueSV = CType(ArrayOfListViewForoshande(I), SaveItem.PublicNerkhSaveItem)
                If Mablagh >= ValueSV.PriceAz Then
                    If Mablagh <= ValueSV.PriceTa Then
                        MablaghHastPasAzAnjamKole += ((Mablagh - ValueSV.PriceAz) * Convert.ToDecimal(ValueSV.Name)) / 100
                        Exists = True
                        Exit For
                    Else
                        MablaghHastPasAzAnjamKole += ValueSV.PriceNerkh
                        Exists = True

                    End If

                End If
            Next
            ' After the loop ValueSV is the tier holding the amount (the last tier when none does),
            ' so that tier's rate is shown and its record is kept in the tag.
            txtNerkhForoshande.Text = CStr(ValueSV.Name)
            ' The computed commission is written even when it is zero.
            UltraMskPriceNerkhForoshande.Text = MablaghHastPasAzAnjamKole
            txtNerkhForoshande.Tag = ValueSV
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            ' When an expert rate is already chosen, the expert figure is recomputed from the new
            ' seller total. For example, rate 10 with a seller total of 400 and a buyer total of
            ' 600 gives 10 * 1000 / 100 = 100, and the fixed expert amount is then added.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

            End If
            ' Exists stays False only when the amount is below every tier's PriceAz. By then the
            ' fields already hold a zero amount and the last tier.
            If Exists = False Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
            End If

        End If
    End Sub
    ''' <summary>
    ''' Mirrors ClickBtnNerkhForoshande on the buyer fields and ArrayOfListViewKharidar. A change to
    ''' the tier rules has to be made in both methods.
    ''' </summary>
    Private Sub ClickBtnNerkhKharidar()
        Dim FrmNerkhKharidar As New BasicData.FrmNerkh1
        FrmNerkhKharidar.ISDoubleClickOrEnter = True
        FrmNerkhKharidar.GetSetUserName = Me.GetSetUserName
        FrmNerkhKharidar.GetSetNewSalId = Me.GetSetNewSalId
        FrmNerkhKharidar.GetSetSV = txtNerkhKharidar.Tag
        If txtNerkhKharidar.Tag IsNot Nothing Then
            FrmNerkhKharidar.GetSetIdGroupNerkh = txtNerkhKharidar.Tag.NerkhGroup.Id
        Else
            FrmNerkhKharidar.GetSetIdGroupNerkh = Nothing
        End If

        FrmNerkhKharidar.ReadOnlyForm = True
        FrmNerkhKharidar.ShowDialog()
        If FrmNerkhKharidar.Tag IsNot Nothing Then
            Dim NerkhGroupS As New SaveItem.PublicNerkhGroupSaveItem
            If TypeOf FrmNerkhKharidar.Tag Is SaveItem.PublicNerkhGroupSaveItem Then
                NerkhGroupS = FrmNerkhKharidar.Tag
            ElseIf TypeOf FrmNerkhKharidar.Tag Is ListView.SelectedListViewItemCollection Then
                Dim SelectedItems = CType(FrmNerkhKharidar.Tag, System.Windows.Forms.ListView.SelectedListViewItemCollection)

                Dim SV = CType(SelectedItems(0).Tag, SaveItem.PublicNerkhSaveItem)
                NerkhGroupS = SV.NerkhGroup
            End If


            ArrayOfListViewKharidar.Clear()
            ArrayOfListViewKharidar = (New Finditem).FindNerkh(ConnStr, NerkhGroupS.Id)
            Dim Mablagh As Decimal = CDec(UltraMskPriceKol.Text)

            Dim MablaghHastPasAzAnjamKole As Decimal = 0
            Dim Exists As Boolean = False
            Dim ValueSV As New SaveItem.PublicNerkhSaveItem
            For I As Integer = 0 To ArrayOfListViewKharidar.Count - 1
                ValueSV = CType(ArrayOfListViewKharidar(I), SaveItem.PublicNerkhSaveItem)
            Next
            If Mablagh > ValueSV.PriceTa Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                Exit Sub
            End If

            ' Walks the tiers the same way as the seller calculation and gives the same results
            ' for the same amount.
            For I As Integer = 0 To ArrayOfListViewKharidar.Count - 1
                ValueSV = CType(ArrayOfListViewKharidar(I), SaveItem.PublicNerkhSaveItem)
                If Mablagh >= ValueSV.PriceAz Then
                    If Mablagh <= ValueSV.PriceTa Then
                        MablaghHastPasAzAnjamKole += ((Mablagh - ValueSV.PriceAz) * Convert.ToDecimal(ValueSV.Name)) / 100
                        Exists = True
                        Exit For
                    Else
                        MablaghHastPasAzAnjamKole += ValueSV.PriceNerkh
                        Exists = True

                    End If

                End If
            Next
            txtNerkhKharidar.Text = CStr(ValueSV.Name)
            UltraMskPriceNerkhKharidar.Text = MablaghHastPasAzAnjamKole
            txtNerkhKharidar.Tag = ValueSV
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            ' Keeps the expert figure in step with the new buyer total, using the same formula as
            ' the seller side.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

            End If
            If Exists = False Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the buyer total after the picker, then moves focus on if a rate tier is held.
    ''' </summary>
    Private Sub BtnNerkhKharidar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNerkhKharidar.Click
        ClickBtnNerkhKharidar()
        UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)

        If txtNerkhKharidar.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub
    Private Sub BtnKarshenas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnKarshenas.Click
        ClickBtnKarshenas()
        If txtKarshenas.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Expert picker. Only the name is shown, and the record in txtKarshenas.Tag later supplies the
    ''' Id checked on Accept.
    ''' </summary>
    Private Sub ClickBtnKarshenas()

        Dim FrmKarshenas As New BasicData.FrmKarshenas
        FrmKarshenas.ISDoubleClickOrEnter = True
        FrmKarshenas.GetSetUserName = Me.GetSetUserName
        FrmKarshenas.GetSetNewSalId = Me.GetSetNewSalId
        FrmKarshenas.GetSetSV = txtKarshenas.Tag
        FrmKarshenas.ShowDialog()

        If FrmKarshenas.Tag IsNot Nothing Then
            BtnNext.Enabled = True
            Dim SelectedItems = CType(FrmKarshenas.Tag, System.Windows.Forms.ListView.SelectedListViewItemCollection)
            If SelectedItems.Count > 0 Then

                Dim SV = CType(SelectedItems(0).Tag, SaveItem.PublicKarshenasSaveItem)

                txtKarshenas.Text = SV.FN_LN


                txtKarshenas.Tag = SV
            End If
        End If

    End Sub
    ''' <summary>
    ''' ClickBtnNerkhKarshenas leaves the expert total alone, so this handler adds the fixed expert
    ''' amount afterwards.
    ''' </summary>
    Private Sub BtnNerkhkarshenas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNerkhkarshenas.Click
        ClickBtnNerkhKarshenas()
        UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

        If txtNerkhKarshenas.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub
    ''' <summary>
    ''' Expert rate picker. The rate in SV.Name is applied as a percentage of the seller and buyer
    ''' totals, not the contract amount.
    ''' </summary>
    Private Sub ClickBtnNerkhKarshenas()

        Dim FrmNerkhKarshenas As New BasicData.FrmNerkhKarshenas
        FrmNerkhKarshenas.ISDoubleClickOrEnter = True
        FrmNerkhKarshenas.GetSetUserName = Me.GetSetUserName
        FrmNerkhKarshenas.GetSetNewSalId = Me.GetSetNewSalId
        FrmNerkhKarshenas.GetSetSV = txtNerkhKarshenas.Tag
        FrmNerkhKarshenas.ShowDialog()

        If FrmNerkhKarshenas.Tag IsNot Nothing Then
            Dim Mablagh As Decimal = CDec(UltraMskPriceKolKarshenas.Text)

            Dim SelectedItems = CType(FrmNerkhKarshenas.Tag, System.Windows.Forms.ListView.SelectedListViewItemCollection)
            If SelectedItems.Count > 0 Then
                Dim SV = CType(SelectedItems(0).Tag, SaveItem.PublicNerkhKarshenasSaveItem)
                txtNerkhKarshenas.Text = SV.Name


                ' For example, a rate of 5 with totals of 200 and 300 gives 5 * 500 / 100 = 25.
                ' Both totals must hold decimal text.
                UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(SV.Name) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100


                txtNerkhKarshenas.Tag = SV

            End If
        End If

    End Sub


    ''' <summary>
    ''' On these plain fields Enter moves to the next tab stop, wrapping at the end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShomare.KeyPress, txtDate.KeyPress, UltraMskPriceKol.KeyPress, UltraMskSabetKarshenas.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Enter opens the seller picker. On selection focus jumps straight to the buyer field rather
    ''' than following tab order.
    ''' </summary>
    Private Sub txtIdForosh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdForosh.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Then
            ClickBtnForoshande()
            If txtIdForosh.Tag IsNot Nothing Then
                txtKharidar.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' After a buyer is chosen with Enter, focus goes to the date field.
    ''' </summary>
    Private Sub txtKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKharidar.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ClickBtnKharidar()
            If txtKharidar.Tag IsNot Nothing Then
                txtDate.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This handler does not test the key, so any key press opens the rate picker, and the seller
    ''' total is then recomputed.
    ''' </summary>
    Private Sub txtNerkhForoshande_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhForoshande.KeyPress
        ClickBtnNerkhForoshande()
        UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
    End Sub
    ''' <summary>
    ''' Any key opens the buyer rate picker, as with the seller rate field.
    ''' </summary>
    Private Sub txtNerkhKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKharidar.KeyPress
        ClickBtnNerkhKharidar()
        UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
    End Sub
    ''' <summary>
    ''' Any key press in the expert field opens the expert picker.
    ''' </summary>
    Private Sub txtKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKarshenas.KeyPress
        ClickBtnKarshenas()
    End Sub
    ''' <summary>
    ''' Any key opens the expert rate picker, after which the expert total is recomputed with the
    ''' fixed expert amount.
    ''' </summary>
    Private Sub txtNerkhKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKarshenas.KeyPress
        ClickBtnNerkhKarshenas()
        UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
    End Sub

    ''' <summary>
    ''' The Enter character is overwritten before the control handles it, so no line break goes into
    ''' the description. Focus then moves to the next control.
    ''' </summary>
    Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.KeyChar = ""
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
#End Region


#End Region


End Class
