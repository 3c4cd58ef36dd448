' Handles the accept button and the picker dialogs of a multi-step form that records a sale entry
' linking a seller record (a PublicVamSaveItem), a buyer and an expert. Each picker opens a modal
' list form and reads the chosen row back through that form's Tag. It fills the display boxes and
' stores the chosen object in the matching text box's Tag, and BtnAccept_Click later passes those
' Tags to AddData or EditData. The rate pickers turn the contract price in UltraMskPriceKol into
' seller and buyer fees from tiered rates, and the expert fee is a percentage of the two party
' totals. Saving goes ahead only when the entered date sorts after the lock date read from the
' database.
Imports RequireClass
Imports RequireClass.SaveItem
Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form


    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' The expert calculation rows in UltraGroupBoxKarshenas are checked against the chosen
        ' expert's Id, and on success Obj carries them back as a collection. Nothing else runs
        ' when this check fails, and txtKarshenas.Tag must already be set.
        Dim PublicResultBackProfessional As ResultBack.PublicResultBackProfessional = UcKarshenasCalc.ReValidateArrOfSVKarshenasCalcMustBeUnique(UltraGroupBoxKarshenas, txtKarshenas.Tag.Id, True)
        If PublicResultBackProfessional.Result = True And PublicResultBackProfessional.ResultError = False Then
            Dim arrOfUcKarshenasCalcOfItem As System.Collections.ObjectModel.Collection(Of PublicSVKarshenasCalc) = PublicResultBackProfessional.Obj
            ' No lookup or save happens unless the user confirms the question with OK.
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim DateGHati As String = ""
                ' Reads the lock date. When the lookup fails, DateGHati keeps its initial value
                ' and the check below uses that value.
                PublicResultBackProfessional = New FindItem().FindUserEditorForDateGhati(ConnStr)
                If PublicResultBackProfessional.Result = True And PublicResultBackProfessional.ResultError = False Then
                    DateGHati = PublicResultBackProfessional.Obj.DateGhati
                End If
                If GetSetFormMode = FormMode.NewMode Then
                    ' This compares text, not dates, so the entered date passes only when its
                    ' string sorts after DateGHati.
                    If DateGHati < txtDate.Text Then
                        ' The new record goes in with the seller, buyer and expert objects held in
                        ' the Tags. The returned Obj is what AddDirectItem then takes.
                        PublicResultBackProfessional = AddData(txtIdForosh.Tag, txtKharidar.Tag, arrOfUcKarshenasCalcOfItem, GetSetAmlakOperation)
                        If PublicResultBackProfessional.Result = True And PublicResultBackProfessional.ResultError = False Then
                            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                            AddDirectItem(PublicResultBackProfessional.Obj, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)
                            ClearTag()
                            ClearData()
                            ' After a successful add, the form goes back to its first step. Only
                            ' UGroupBox1 is shown and the navigation buttons are off, so the next
                            ' entry starts from the seller picker.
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
                        DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGHati & "قطعي شده اند.")
                    End If
                Else
                    ' Edit mode applies the same lock-date rule before anything is changed.
                    If DateGHati < txtDate.Text Then
                        ' EditData returns a Boolean rather than a result object. It updates the
                        ' existing record by its Id and IdSanad.
                        If EditData(GetSetProperties.Id, GetSetProperties.IdSanad, txtIdForosh.Tag, txtKharidar.Tag, arrOfUcKarshenasCalcOfItem, GetSetAmlakOperation) = True Then
                            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                            UpdateDirectItem(GetSetItem, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)
                            ClearTag()
                            ClearData()
                            ' After an edit is saved, the form closes instead of resetting for
                            ' another entry.
                            Me.Close()
                        End If
                    Else
                        DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGHati & "قطعي شده اند.")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub BtnIdForosh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIdForosh.Click
        ClickBtnForoshande()
        If txtIdForosh.Tag IsNot Nothing Then
            ' This moves forward to the next tab stop, including nested controls and wrapping at
            ' the end, but only once a seller has actually been chosen.
            SelectNextControl(DirectCast(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    Private Sub BtnKharidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKharidar.Click
        ClickBtnKharidar()
        If txtKharidar.Tag IsNot Nothing Then
            SelectNextControl(DirectCast(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens the seller list as a modal dialog and passes in the current Tag so the list can show
    ''' the previous choice. The dialog's Tag carries the selected ListView items, and the first
    ''' item's Tag holds the data object.
    ''' </summary>
    Private Sub ClickBtnForoshande()
        Dim FrmForoshVam As New FrmForoshVam
        FrmForoshVam.ISDoubleClickOrEnter = True
        FrmForoshVam.GetSetUserName = GetSetUserName
        FrmForoshVam.GetSetNewSalId = GetSetNewSalId
        ' When a seller is already chosen, the dialog also gets an Id filter built from that
        ' record's Id.
        If txtIdForosh.Tag IsNot Nothing Then FrmForoshVam.GetSetStrSearchId = ("Id=" & txtIdForosh.Tag.Id & "")
        FrmForoshVam.GetSetSV = txtIdForosh.Tag
        FrmForoshVam.ShowDialog()
        If FrmForoshVam.Tag IsNot Nothing Then
            ' Next is enabled whenever the dialog returned a Tag, even if no row ends up being
            ' read below.
            BtnNext.Enabled = True
            Dim Items As Windows.Forms.ListView.SelectedListViewItemCollection = FrmForoshVam.Tag
            If Items.Count > 0 Then
                Dim PublicVamSaveItem As PublicVamSaveItem = Items.Item(0).Tag
                txtIdForosh.Text = PublicVamSaveItem.Id
                txtForoshande.Text = PublicVamSaveItem.Persons.FN_LN
                txtForoshandeMobil.Text = PublicVamSaveItem.Persons.Mobil
                txtForoshandeFax.Text = PublicVamSaveItem.Persons.FaxNumber
                ' Both phone fields are shown when both are filled. For example, "111" and "222"
                ' display as "111 , 222", and when only one field is filled it is shown alone.
                If PublicVamSaveItem.Persons.TelNumber1 = "" Then
                    TxtForoshandePhone.Text = PublicVamSaveItem.Persons.TelNumber2
                ElseIf PublicVamSaveItem.Persons.TelNumber2 = "" Then
                    TxtForoshandePhone.Text = PublicVamSaveItem.Persons.TelNumber1
                ElseIf PublicVamSaveItem.Persons.TelNumber1 <> "" And PublicVamSaveItem.Persons.TelNumber2 <> "" Then
                    TxtForoshandePhone.Text = PublicVamSaveItem.Persons.TelNumber1 & " , " & PublicVamSaveItem.Persons.TelNumber2
                End If

                TxtAddressForoshande.Text = PublicVamSaveItem.Persons.Address
                UltraMskPriceVam.Text = PublicVamSaveItem.PriceVam
                ' The Tag is replaced last. It is the seller object that saving and the Id filter
                ' above depend on.
                txtIdForosh.Tag = PublicVamSaveItem
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same picker pattern as the seller picker, but it uses the person list and stores a
    ''' PublicPersonsSaveItem in txtKharidar.Tag.
    ''' </summary>
    Private Sub ClickBtnKharidar()
        Dim FrmPersons As New BasicData.FrmPersons
        FrmPersons.ISDoubleClickOrEnter = True
        FrmPersons.GetSetUserName = GetSetUserName
        FrmPersons.GetSetNewSalId = GetSetNewSalId
        FrmPersons.GetSetSV = txtKharidar.Tag
        FrmPersons.ShowDialog()
        If FrmPersons.Tag IsNot Nothing Then
            BtnNext.Enabled = True
            Dim Items As Windows.Forms.ListView.SelectedListViewItemCollection = FrmPersons.Tag
            If Items.Count > 0 Then
                Dim PublicPersonsSaveItem As PublicPersonsSaveItem = Items.Item(0).Tag
                txtKharidar.Text = PublicPersonsSaveItem.FN_LN
                txtKharidarMobil.Text = PublicPersonsSaveItem.Mobil
                txtKharidarFax.Text = PublicPersonsSaveItem.FaxNumber
                If PublicPersonsSaveItem.TelNumber1 = "" Then
                    TxtKharidarPhone.Text = PublicPersonsSaveItem.TelNumber2
                ElseIf PublicPersonsSaveItem.TelNumber2 = "" Then
                    TxtKharidarPhone.Text = PublicPersonsSaveItem.TelNumber1
                ElseIf PublicPersonsSaveItem.TelNumber1 <> "" And PublicPersonsSaveItem.TelNumber2 <> "" Then
                    TxtKharidarPhone.Text = PublicPersonsSaveItem.TelNumber1 & " , " & PublicPersonsSaveItem.TelNumber2
                End If
                TxtAddressKharidar.Text = PublicPersonsSaveItem.Address
                txtKharidar.Tag = PublicPersonsSaveItem
            End If
        End If
    End Sub

    Private Sub BtnNerkhForoshande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhForoshande.Click
        ClickBtnNerkhForoshande()
        ' The seller total is recomputed after the picker even when the dialog was cancelled or
        ' returned early, so it always equals the current fee plus the fixed seller amount.
        UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
        If txtNerkhForoshande.Tag IsNot Nothing Then
            SelectNextControl(DirectCast(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' The rate dialog is opened read-only and starts on the group of the rate chosen earlier, or
    ''' on no group the first time.
    ''' </summary>
    Private Sub ClickBtnNerkhForoshande()
        Dim FrmNerkh1 As New BasicData.FrmNerkh1
        FrmNerkh1.ISDoubleClickOrEnter = True
        FrmNerkh1.GetSetUserName = GetSetUserName
        FrmNerkh1.GetSetNewSalId = GetSetNewSalId
        FrmNerkh1.GetSetSV = txtNerkhForoshande.Tag
        If txtNerkhForoshande.Tag IsNot Nothing Then
            FrmNerkh1.GetSetIdGroupNerkh = txtNerkhForoshande.Tag.NerkhGroup.Id
        Else
            FrmNerkh1.GetSetIdGroupNerkh = Nothing
        End If
        FrmNerkh1.ReadOnlyForm = True
        FrmNerkh1.ShowDialog()
        If FrmNerkh1.Tag IsNot Nothing Then
            Dim PublicNerkhGroupSaveItem As New PublicNerkhGroupSaveItem
            ' The dialog can return either a whole rate group or selected rate rows. In the second
            ' case, the group of the first selected rate is used; with any other Tag type, the new
            ' empty group object stays in place.
            If TypeOf (FrmNerkh1.Tag) Is PublicNerkhGroupSaveItem Then
                PublicNerkhGroupSaveItem = FrmNerkh1.Tag
            ElseIf TypeOf (FrmNerkh1.Tag) Is Windows.Forms.ListView.SelectedListViewItemCollection Then
                Dim Items As Windows.Forms.ListView.SelectedListViewItemCollection = FrmNerkh1.Tag
                Dim SelectedNerkhSaveItem As PublicNerkhSaveItem = Items.Item(0).Tag
                PublicNerkhGroupSaveItem = SelectedNerkhSaveItem.NerkhGroup
            End If
            ArrayOfListViewForoshande.Clear()
            ' Loads every tier of that group into the shared seller tier collection, which the fee
            ' loop below walks in order.
            ArrayOfListViewForoshande = New FindItem().FindNerkh(ConnStr, PublicNerkhGroupSaveItem.Id)
            Dim PriceKol As Decimal = UltraMskPriceKol.Text
            Dim PriceNerkh As Decimal = 0
            Dim PriceSabet As Decimal = 0
            Dim IsEnter As Boolean = False
            Dim PublicNerkhSaveItem As New PublicNerkhSaveItem
            ' This loop leaves PublicNerkhSaveItem on the last tier returned, and that tier's
            ' PriceTa is used as the upper limit of the whole table.
            For xi = 0 To ArrayOfListViewForoshande.Count - 1
                PublicNerkhSaveItem = ArrayOfListViewForoshande(xi)
            Next
            ' A contract price above the last tier's PriceTa stops here. In that case the fee,
            ' rate text and Tag are left as they were.
            If PriceKol > PublicNerkhSaveItem.PriceTa Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                Return
            End If
            ' Tiered fee. Each tier whose PriceAz the price reaches adds to the fee. The tier
            ' holding the price adds its partial share, and each tier below it adds its PriceNerkh.
            ' Example: tier 0–1000 with PriceNerkh 20, then tier 1000–5000 at rate 1, and
            ' price 3000. That gives 20 + (3000−1000)×1/100 = 20 + 20 = 40.
            For xi = 0 To ArrayOfListViewForoshande.Count - 1
                PublicNerkhSaveItem = ArrayOfListViewForoshande(xi)
                If PriceKol >= PublicNerkhSaveItem.PriceAz Then
                    If PriceKol <= PublicNerkhSaveItem.PriceTa Then
                        PriceNerkh += (((PriceKol - PublicNerkhSaveItem.PriceAz) * Convert.ToDecimal(PublicNerkhSaveItem.Name)) / 100)
                        IsEnter = True
                        Exit For
                    Else
                        PriceNerkh += PublicNerkhSaveItem.PriceNerkh
                        IsEnter = True
                    End If
                End If
            Next
            ' After the loop this is the tier the price fell in (the last tier when none holds
            ' it). The rate text and the Tag shown are that tier's.
            txtNerkhForoshande.Text = PublicNerkhSaveItem.Name
            UltraMskPriceNerkhForoshande.Text = PriceNerkh
            txtNerkhForoshande.Tag = PublicNerkhSaveItem
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            ' The expert fee depends on both parties' totals, so it is recomputed whenever a
            ' party's rate changes, from the seller total just refreshed above.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            ' IsEnter stays False when the price is below every tier's PriceAz. For example, with
            ' tiers starting at 1000 and a price of 500, nothing is added, the fee shows 0 and
            ' this message follows, even though the fields above were already updated.
            If IsEnter = False Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the seller rate calculation for the buyer. It uses ArrayOfListViewKharidar,
    ''' txtNerkhKharidar and the buyer fee and total boxes.
    ''' </summary>
    Private Sub ClickBtnNerkhKharidar()
        Dim FrmNerkh1 As New BasicData.FrmNerkh1
        FrmNerkh1.ISDoubleClickOrEnter = True
        FrmNerkh1.GetSetUserName = GetSetUserName
        FrmNerkh1.GetSetNewSalId = GetSetNewSalId
        FrmNerkh1.GetSetSV = txtNerkhKharidar.Tag
        If txtNerkhKharidar.Tag IsNot Nothing Then
            FrmNerkh1.GetSetIdGroupNerkh = txtNerkhKharidar.Tag.NerkhGroup.Id
        Else
            FrmNerkh1.GetSetIdGroupNerkh = Nothing
        End If
        FrmNerkh1.ReadOnlyForm = True
        FrmNerkh1.ShowDialog()
        If FrmNerkh1.Tag IsNot Nothing Then
            Dim PublicNerkhGroupSaveItem As New PublicNerkhGroupSaveItem
            If TypeOf (FrmNerkh1.Tag) Is PublicNerkhGroupSaveItem Then
                PublicNerkhGroupSaveItem = FrmNerkh1.Tag
            ElseIf TypeOf (FrmNerkh1.Tag) Is Windows.Forms.ListView.SelectedListViewItemCollection Then
                Dim Items As Windows.Forms.ListView.SelectedListViewItemCollection = FrmNerkh1.Tag
                Dim SelectedNerkhSaveItem As PublicNerkhSaveItem = Items.Item(0).Tag
                PublicNerkhGroupSaveItem = SelectedNerkhSaveItem.NerkhGroup
            End If
            ArrayOfListViewKharidar.Clear()
            ArrayOfListViewKharidar = New FindItem().FindNerkh(ConnStr, PublicNerkhGroupSaveItem.Id)
            Dim PriceKol As Decimal = UltraMskPriceKol.Text
            Dim PriceNerkh As Decimal = 0
            Dim PriceSabet As Decimal = 0
            Dim IsEnter As Boolean = False
            Dim PublicNerkhSaveItem As New PublicNerkhSaveItem
            For xi = 0 To ArrayOfListViewKharidar.Count - 1
                PublicNerkhSaveItem = ArrayOfListViewKharidar(xi)
            Next
            ' As on the seller side, a price above the last tier's PriceTa returns before any
            ' buyer field changes.
            If PriceKol > PublicNerkhSaveItem.PriceTa Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                Return
            End If
            For xi = 0 To ArrayOfListViewKharidar.Count - 1
                PublicNerkhSaveItem = ArrayOfListViewKharidar(xi)
                If PriceKol >= PublicNerkhSaveItem.PriceAz Then
                    If PriceKol <= PublicNerkhSaveItem.PriceTa Then
                        PriceNerkh += (((PriceKol - PublicNerkhSaveItem.PriceAz) * Convert.ToDecimal(PublicNerkhSaveItem.Name)) / 100)
                        IsEnter = True
                        Exit For
                    Else
                        PriceNerkh += PublicNerkhSaveItem.PriceNerkh
                        IsEnter = True
                    End If
                End If
            Next
            txtNerkhKharidar.Text = PublicNerkhSaveItem.Name
            UltraMskPriceNerkhKharidar.Text = PriceNerkh
            txtNerkhKharidar.Tag = PublicNerkhSaveItem
            ' The buyer total is the tiered fee plus the fixed buyer amount typed in
            ' UltraMskSabetKharidar.
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            ' This recomputes the expert fee from the refreshed buyer total so it stays consistent
            ' with both party totals.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            If IsEnter = False Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
            End If
        End If
    End Sub

    Private Sub BtnNerkhKharidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhKharidar.Click
        ClickBtnNerkhKharidar()
        UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
        If txtNerkhKharidar.Tag IsNot Nothing Then
            SelectNextControl(DirectCast(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    Private Sub BtnKarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKarshenas.Click
        ClickBtnKarshenas()
        If txtKarshenas.Tag IsNot Nothing Then
            SelectNextControl(DirectCast(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Expert picker. Because BtnAccept_Click reads txtKarshenas.Tag.Id, an expert has to be chosen
    ''' here before saving.
    ''' </summary>
    Private Sub ClickBtnKarshenas()
        Dim FrmKarshenas As New BasicData.FrmKarshenas
        FrmKarshenas.ISDoubleClickOrEnter = True
        FrmKarshenas.GetSetUserName = GetSetUserName
        FrmKarshenas.GetSetNewSalId = GetSetNewSalId
        FrmKarshenas.GetSetSV = txtKarshenas.Tag
        FrmKarshenas.ShowDialog()
        If FrmKarshenas.Tag IsNot Nothing Then
            BtnNext.Enabled = True
            Dim Items As Windows.Forms.ListView.SelectedListViewItemCollection = FrmKarshenas.Tag
            If Items.Count > 0 Then
                Dim PublicKarshenasSaveItem As PublicKarshenasSaveItem = Items.Item(0).Tag
                txtKarshenas.Text = PublicKarshenasSaveItem.FN_LN
                txtKarshenas.Tag = PublicKarshenasSaveItem
            End If
        End If
    End Sub

    Private Sub BtnNerkhkarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhkarshenas.Click
        ClickBtnNerkhKarshenas()
        UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        If txtNerkhKarshenas.Tag IsNot Nothing Then
            SelectNextControl(DirectCast(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Sets only the expert fee. The expert total is refreshed by the callers afterwards, in
    ''' BtnNerkhkarshenas_Click and txtNerkhKarshenas_KeyPress.
    ''' </summary>
    Private Sub ClickBtnNerkhKarshenas()
        Dim FrmNerkhKarshenas As New BasicData.FrmNerkhKarshenas
        FrmNerkhKarshenas.ISDoubleClickOrEnter = True
        FrmNerkhKarshenas.GetSetUserName = GetSetUserName
        FrmNerkhKarshenas.GetSetNewSalId = GetSetNewSalId
        FrmNerkhKarshenas.GetSetSV = txtNerkhKarshenas.Tag
        FrmNerkhKarshenas.ShowDialog()
        If FrmNerkhKarshenas.Tag IsNot Nothing Then
            Dim Price As Decimal = UltraMskPriceKolKarshenas.Text
            Dim Items As Windows.Forms.ListView.SelectedListViewItemCollection = FrmNerkhKarshenas.Tag
            If Items.Count > 0 Then
                Dim PublicNerkhKarshenasSaveItem As PublicNerkhKarshenasSaveItem = Items.Item(0).Tag
                txtNerkhKarshenas.Text = PublicNerkhKarshenasSaveItem.Name
                ' The fee is the rate percent of the seller and buyer totals combined. For
                ' example, rate "2" with totals 40 and 60 gives 2 × 100 / 100 = 2.
                UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(PublicNerkhKarshenasSaveItem.Name) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100)
                txtNerkhKarshenas.Tag = PublicNerkhKarshenasSaveItem
            End If
        End If
    End Sub

    ''' <summary>
    ''' In these boxes, Enter acts like Tab and moves focus to the next control.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, UltraMskPriceKol.KeyPress, TxtShomare.KeyPress, UltraMskSabetKharidar.KeyPress, UltraMskSabetForooshande.KeyPress
        If e.KeyChar = Chr(13) Then
            SelectNextControl(DirectCast(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the seller picker, and focus jumps straight to the buyer box once a seller is
    ''' set.
    ''' </summary>
    Private Sub txtIdForosh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdForosh.KeyPress
        If e.KeyChar = Chr(13) Then
            ClickBtnForoshande()
            If txtIdForosh.Tag IsNot Nothing Then
                txtKharidar.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the buyer picker, and focus moves to the date box once a buyer is set.
    ''' </summary>
    Private Sub txtKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKharidar.KeyPress
        If e.KeyChar = Chr(13) Then
            ClickBtnKharidar()
            If txtKharidar.Tag IsNot Nothing Then
                txtDate.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Enter-only handlers above, this opens the rate picker on any key press in the
    ''' box.
    ''' </summary>
    Private Sub txtNerkhForoshande_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhForoshande.KeyPress
        ClickBtnNerkhForoshande()

    End Sub

    Private Sub txtNerkhKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKharidar.KeyPress
        ClickBtnNerkhKharidar()
    End Sub

    ''' <summary>
    ''' Any key press in the expert box opens the expert picker.
    ''' </summary>
    Private Sub txtKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKarshenas.KeyPress
        ClickBtnKarshenas()
    End Sub

    ''' <summary>
    ''' Any key press reopens the expert rate picker and then refreshes the expert total from the
    ''' resulting fee and the fixed expert amount.
    ''' </summary>
    Private Sub txtNerkhKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKarshenas.KeyPress
        ClickBtnNerkhKarshenas()
        UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
    End Sub

    ''' <summary>
    ''' Enter moves on to the next control instead of staying in the description box, and the typed
    ''' key character is changed before focus moves.
    ''' </summary>
    Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        If e.KeyChar = Chr(13) Then
            e.KeyChar = ""
            SelectNextControl(DirectCast(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

End Class
