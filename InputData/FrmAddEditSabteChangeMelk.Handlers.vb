Imports System.Collections.ObjectModel

' Event handlers that no other piece of FrmAddEditSabteChangeMelk holds:
' the accept, property, expert and rate buttons, the payment-condition menu (new, edit,
' delete), the price and loan boxes, the fixed-commission boxes and the Enter keys of the entry boxes.
Partial Public Class FrmAddEditSabteChangeMelk
    Inherits WinCreatorComponent.FrmWithOperation

    ''' <summary>
    ''' Saves the exchange: a new one through AddData and AddDataConditions, an edited one through
    ''' EditData, after the expert shares are checked to be unique and the contract date is checked
    ''' to lie after the last closed (ghati) date.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' The form's own expert id is passed with the group box of extra experts, so each extra
        ' expert share is checked against the main expert as well as the others. The collection
        ' that comes back in Obj is what AddData or EditData receives.
        Dim DataResultBack As RequireClass.ResultBack.PublicResultBackProfessional = UcKarshenasCalc.ReValidateArrOfSVKarshenasCalcMustBeUnique(UltraGroupBoxKarshenas, CDec(txtKarshenas.Tag.Id), True)
        ' Save stops silently unless the check reports a result with no error. Any message has to
        ' come from the check itself.
        If Not DataResultBack.Result OrElse DataResultBack.ResultError Then Exit Sub
        Dim ArrOfSVKarshenasCalc As Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc) = DataResultBack.Obj
        ' Only an OK answer goes on. Any other answer leaves the form and its data as they are.
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> Windows.Forms.DialogResult.OK Then Exit Sub

        Dim ResultBackDate As RequireClass.ResultBack.PublicResultBackProfessional = (New RequireClass.FindItem).FindUserEditorForDateGhati(ConnStr)
        Dim MaxDateEslahiGhati As String = ""
        ' When the lookup finds no closed date but reports no error, MaxDateEslahiGhati stays
        ' empty and the date test below lets any non-empty contract date through.
        If ResultBackDate.Result And Not ResultBackDate.ResultError Then
            MaxDateEslahiGhati = CStr(ResultBackDate.Obj.DateGhati)
        End If
        If ResultBackDate.ResultError Then
            DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام دريافت تاريخ قطعي از بانك اطلاعاتي. مجددا تلاش نماييد.")
            Exit Sub
        End If
        ' This compares text, not dates, so the order holds only when both dates are written in
        ' the same fixed-width form. For example, "1402/05/03" < "1402/06/01" passes. A contract
        ' date equal to the closed date is refused, because the test is strictly less than.
        If Not MaxDateEslahiGhati < txtDate.Text Then
            DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & MaxDateEslahiGhati & "قطعي شده اند.")
            Exit Sub
        End If

        ' New mode inserts the record and then its payment conditions. Any other mode edits the
        ' record loaded into GetSetProperties.
        If GetSetFormMode = FormMode.NewMode Then
            ' The first property's Tag becomes sv1, the party bought from. The second becomes sv2,
            ' the party sold to.
            DataResultBack = AddData(txtIdForosh1.Tag, txtIdForosh2.Tag, ArrOfSVKarshenasCalc, GetSetAmlakOperation)
            If DataResultBack.Result And Not DataResultBack.ResultError Then
                ' On success AddData's Obj holds the new record id. That id is what links each
                ' condition row to the swap.
                Dim ResultConditions As RequireClass.ResultBack.PublicResultBackProfessional = AddDataConditions(DataResultBack.Obj)
                ' Both outcomes go on to reset the form, because the swap row is already stored
                ' even when its conditions failed.
                If ResultConditions.Result And Not ResultConditions.ResultError Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                Else
                    DialogDescription.Show.InfoMsgBox("ثبت شرايط پرداخت با شكست روبرو گرديد، اين ركورد را ويرايش كنيد.")
                End If
                ' The new record is added through AddDirectItem whether or not the conditions were
                ' saved.
                AddDirectItem(DataResultBack.Obj, txtIdForosh1.Tag, txtIdForosh2.Tag, txtKarshenas.Tag)
                ' These steps put the wizard back at its first step. The data and the condition
                ' list are cleared, the later group boxes are hidden, only Next is enabled, and
                ' focus goes to the first property's pick button.
                ClearData()
                LvDataConditions.Items.Clear()
                Navigation = NumberingGroup.One
                Panel1.Visible = True
                UltraGroupBox8.Visible = False
                UltraGroupBox6.Visible = False
                UltraGroupBoxKarshenas.Visible = False
                UltraGroupBox4.Visible = False
                UltraGroupBox7.Visible = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
                BtnNext.Enabled = True
                BtnIdForosh1.Focus()
            End If
        Else
            ' A record that already has a commission received or an expert paid against it cannot
            ' be edited. The form closes without saving anything.
            If (New RequireClass.FindItem).FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas(ConnStr, GetSetProperties.Id) Then
                DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & Radif & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است و عمليات ويرايش با شكست روبرو گرديد.")
                Me.Close()
            ElseIf EditData(GetSetProperties.Id, GetSetProperties.IdSanad, txtIdForosh1.Tag, txtIdForosh2.Tag, ArrOfSVKarshenasCalc, GetSetAmlakOperation) Then
                DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                UpdateDirectItem(GetSetItem, txtIdForosh1.Tag, txtIdForosh2.Tag, txtKarshenas.Tag)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub BtnIdForosh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIdForosh1.Click
        ' Focus moves on only when the id box holds a property. After a cancelled pick, that may
        ' still be the earlier choice.
        ClickBtnForoshande(txtIdForosh1, txtForoshande1, txtForoshandeMobil1, txtForoshandeFax1, TxtForoshandePhone1, TxtAddressForoshande1, txtAddressMelk1)
        If txtIdForosh1.Tag IsNot Nothing Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub BtnIdForosh2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIdForosh2.Click
        ClickBtnForoshande(txtIdForosh2, txtForoshande2, txtForoshandeMobil2, txtForoshandeFax2, TxtForoshandePhone2, TxtAddressForoshande2, txtAddressMelk2)
        If txtIdForosh2.Tag IsNot Nothing Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub txtIdForosh1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdForosh1.KeyPress
        ' Enter in the id box acts like pressing its pick button.
        If e.KeyChar = ChrW(13) Then
            BtnIdForosh1_Click(BtnIdForosh1, EventArgs.Empty)
        End If
    End Sub

    Private Sub txtIdForosh2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdForosh2.KeyPress
        ' Enter here likewise presses the second property's pick button.
        If e.KeyChar = ChrW(13) Then
            BtnIdForosh2_Click(BtnIdForosh2, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Picks one of the two properties of the exchange from the sale list (FrmForosh) and shows its
    ''' owner in the given boxes; the chosen PublicFacilityHomeStaticSaveItem is kept in the id
    ''' box's Tag. Returns True when the picker closed with a choice.
    ''' </summary>
    Private Function ClickBtnForoshande(ByVal TxtIdForosh As Control, ByVal TxtForoshande As Control, ByVal TxtForoshandeMobil As Control, ByVal TxtForoshandeFax As Control, ByVal TxtForoshandePhone As Control, ByVal TxtAddressForoshande As Control, ByVal TxtAddressMelk As Control) As Boolean
        Try
            Dim FrmS As New FrmForosh
            FrmS.ISDoubleClickOrEnter = True
            FrmS.GetSetUserName = GetSetUserName
            FrmS.GetSetNewSalId = GetSetNewSalId
            ' An earlier pick is sent as the search text "Id=<id>", so the picker opens on that
            ' property.
            If TxtIdForosh.Tag IsNot Nothing Then
                FrmS.GetSetStrSearchId = "Id" & "=" & TxtIdForosh.Tag.Id & ""
            End If
            FrmS.GetSetSV = CType(TxtIdForosh.Tag, RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem)
            FrmS.ShowDialog()
            ' An empty Tag means the picker closed without a choice, and the boxes keep their old
            ' values.
            If FrmS.Tag Is Nothing Then Return False
            Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
            ' An empty selection still returns True, with every box left unchanged.
            If ItemC.Count > 0 Then
                Dim S As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem = CType(ItemC(0).Tag, RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem)
                TxtIdForosh.Text = S.Id
                TxtForoshande.Text = S.Persons.FN_LN
                TxtForoshandeMobil.Text = S.Persons.Mobil
                TxtForoshandeFax.Text = S.Persons.FaxNumber
                ' If one phone number is empty, the other is shown alone: TelNumber1 "" with
                ' TelNumber2 "123" shows "123". If both are filled they are joined with " , ". If
                ' both are empty the box becomes empty.
                If S.Persons.TelNumber1 = "" Then
                    TxtForoshandePhone.Text = S.Persons.TelNumber2
                ElseIf S.Persons.TelNumber2 = "" Then
                    TxtForoshandePhone.Text = S.Persons.TelNumber1
                Else
                    TxtForoshandePhone.Text = S.Persons.TelNumber1 & " , " & S.Persons.TelNumber2
                End If
                TxtAddressForoshande.Text = S.Persons.Address
                TxtAddressMelk.Text = S.AddressMelk
                ' The Tag is replaced only after every box is filled. BtnAccept_Click passes this
                ' Tag to AddData and EditData as the property and its owner.
                TxtIdForosh.Tag = S
            End If
            Return True
        Catch ex As Exception
            ' Any error in the picker or in the copying returns False without a message.
            Return False
        End Try
    End Function

    Private Sub BtnKarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKarshenas.Click
        ' ClickBtnKarshenas also returns True after a cancel, so the Tag test decides whether
        ' focus moves on.
        If ClickBtnKarshenas() AndAlso txtKarshenas.Tag IsNot Nothing Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub txtKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKarshenas.KeyPress
        If e.KeyChar = ChrW(13) Then
            BtnKarshenas_Click(BtnKarshenas, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Picks the expert from FrmKarshenas; Next is allowed on the expert step once one is chosen.
    ''' </summary>
    Private Function ClickBtnKarshenas() As Boolean
        Try
            Dim FrmS As New BasicData.FrmKarshenas
            FrmS.ISDoubleClickOrEnter = True
            FrmS.GetSetUserName = GetSetUserName
            FrmS.GetSetNewSalId = GetSetNewSalId
            FrmS.GetSetSV = CType(txtKarshenas.Tag, RequireClass.SaveItem.PublicKarshenasSaveItem)
            FrmS.ShowDialog()
            ' Only a non-empty selection replaces the expert and enables Next. A cancel keeps the
            ' earlier expert.
            If FrmS.Tag IsNot Nothing Then
                Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
                If ItemC.Count > 0 Then
                    Dim S As RequireClass.SaveItem.PublicKarshenasSaveItem = CType(ItemC(0).Tag, RequireClass.SaveItem.PublicKarshenasSaveItem)
                    txtKarshenas.Text = S.FN_LN
                    txtKarshenas.Tag = S
                    BtnNext.Enabled = True
                End If
            End If
            ' True is returned whether or not an expert was chosen. Only an exception gives False.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The first owner's commission is worked out on the first property's price.
    ''' </summary>
    Private Sub BtnNerkhForoshande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhForoshande.Click
        ' ClickBtnNerkh replaces ArrayOfListViewForoshande through ByRef. CalcPrices then swaps
        ' the group's last band for the band that holds the first property's price.
        If ClickBtnNerkh(txtNerkhForoshande, ArrayOfListViewForoshande) Then
            CalcPrices()
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' The second owner's commission is worked out on the second property's price.
    ''' </summary>
    Private Sub BtnNerkhKharidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhKharidar.Click
        ' Same flow for the second owner: the bands go into ArrayOfListViewKharidar and are
        ' matched against the second property's price.
        If ClickBtnNerkh(txtNerkhKharidar, ArrayOfListViewKharidar) Then
            CalcPrices()
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub txtNerkhForoshande_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhForoshande.KeyPress
        ' Enter in a rate box presses its rate button.
        If e.KeyChar = ChrW(13) Then
            BtnNerkhForoshande_Click(BtnNerkhForoshande, EventArgs.Empty)
        End If
    End Sub

    Private Sub txtNerkhKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKharidar.KeyPress
        If e.KeyChar = ChrW(13) Then
            BtnNerkhKharidar_Click(BtnNerkhKharidar, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Picks a commission rate group in FrmNerkh1 and loads all of its bands into ArrayOfNerkh;
    ''' the rate box shows the group's last band and keeps it in its Tag. Returns True when a group
    ''' was chosen.
    ''' </summary>
    Private Function ClickBtnNerkh(ByVal TxtNerkh As Control, ByRef ArrayOfNerkh As ArrayList) As Boolean
        Try
            Dim FrmS As New BasicData.FrmNerkh1
            FrmS.ISDoubleClickOrEnter = True
            FrmS.GetSetUserName = GetSetUserName
            FrmS.GetSetNewSalId = GetSetNewSalId
            FrmS.GetSetSV = CType(TxtNerkh.Tag, RequireClass.SaveItem.PublicNerkhSaveItem)
            ' An earlier band's group id is passed, so the picker opens on the group already in
            ' use.
            If TxtNerkh.Tag IsNot Nothing Then
                FrmS.GetSetIdGroupNerkh = TxtNerkh.Tag.NerkhGroup.Id
            Else
                FrmS.GetSetIdGroupNerkh = Nothing
            End If
            FrmS.ReadOnlyForm = True
            FrmS.ShowDialog()
            If FrmS.Tag Is Nothing Then Return False
            Dim NerkhGroup As New RequireClass.SaveItem.PublicNerkhGroupSaveItem
            ' The picker's Tag is either a group item or a selection of rates. For a selection,
            ' the first selected rate's group is used. Any other Tag leaves NerkhGroup as a new,
            ' empty item.
            If TypeOf FrmS.Tag Is RequireClass.SaveItem.PublicNerkhGroupSaveItem Then
                NerkhGroup = CType(FrmS.Tag, RequireClass.SaveItem.PublicNerkhGroupSaveItem)
            ElseIf TypeOf FrmS.Tag Is ListView.SelectedListViewItemCollection Then
                Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
                NerkhGroup = CType(ItemC(0).Tag, RequireClass.SaveItem.PublicNerkhSaveItem).NerkhGroup
            End If
            ' The caller's list is replaced even when it comes back empty. An empty list then
            ' returns False, and CalcPrices skips that side because its Count is 0.
            ArrayOfNerkh = (New RequireClass.FindItem).FindNerkh(ConnStr, NerkhGroup.Id)
            If ArrayOfNerkh.Count = 0 Then Return False
            ' The last band is only a placeholder. SetNerkhForPrice, called from CalcPrices,
            ' replaces it with the band that holds the price.
            Dim LastBand As RequireClass.SaveItem.PublicNerkhSaveItem = ArrayOfNerkh(ArrayOfNerkh.Count - 1)
            TxtNerkh.Text = CStr(LastBand.Name)
            TxtNerkh.Tag = LastBand
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub BtnNerkhkarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhkarshenas.Click
        ClickBtnNerkhKarshenas()
        ' The expert total is rebuilt after the picker closes, even when nothing was picked: rate
        ' amount plus fixed amount.
        UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        If txtNerkhKarshenas.Tag IsNot Nothing Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub txtNerkhKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKarshenas.KeyPress
        ' Enter in the expert rate box presses the expert rate button.
        If e.KeyChar = ChrW(13) Then
            BtnNerkhkarshenas_Click(BtnNerkhkarshenas, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Picks the expert's rate in FrmNerkhKarshenas: a percentage of both owners' commission
    ''' totals.
    ''' </summary>
    Private Sub ClickBtnNerkhKarshenas()
        Dim FrmS As New BasicData.FrmNerkhKarshenas
        FrmS.ISDoubleClickOrEnter = True
        FrmS.GetSetUserName = GetSetUserName
        FrmS.GetSetNewSalId = GetSetNewSalId
        FrmS.GetSetSV = CType(txtNerkhKarshenas.Tag, RequireClass.SaveItem.PublicNerkhKarshenasSaveItem)
        FrmS.ShowDialog()
        ' Only a non-empty selection changes the rate. A cancel keeps the earlier rate and amount.
        If FrmS.Tag IsNot Nothing Then
            Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
            If ItemC.Count > 0 Then
                Dim S As RequireClass.SaveItem.PublicNerkhKarshenasSaveItem = CType(ItemC(0).Tag, RequireClass.SaveItem.PublicNerkhKarshenasSaveItem)
                txtNerkhKarshenas.Text = S.Name
                ' For example, a rate of 10 with a seller total of 1,000 and a buyer total of 500
                ' gives 10 × 1,500 / 100 = 150.
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(S.Name) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                txtNerkhKarshenas.Tag = S
            End If
        End If
    End Sub

    ''' <summary>
    ''' New payment condition: the amount may not exceed what is left of the price difference after
    ''' the conditions already listed.
    ''' </summary>
    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        Dim Frm As New FrmNewSabteChangeMelkConditions
        Frm.GetSetNewSalId = GetSetNewSalId
        ' Nothing excludes no row, so the new condition's limit is the whole difference less every
        ' listed condition.
        Frm.GetSetMablagh = RemainingPriceSub(Nothing)
        Frm.ShowDialog()
        If Frm.Tag IsNot Nothing Then
            Dim Item As New ListViewItem
            ' The form's Tag holds the new condition item. It becomes the row's Tag, which
            ' AddDataConditions later reads.
            FillConditionItem(Item, Frm.Tag)
            LvDataConditions.Items.Add(Item)
            RenumberConditions()
        End If
    End Sub

    Private Sub ToolStripMenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        ' Each selected row opens its own edit dialog, one after another.
        For Each Item As ListViewItem In LvDataConditions.SelectedItems
            Dim Frm As New FrmEditSabteChangeMelkConditions
            Frm.GetSetNewSalId = GetSetNewSalId
            Frm.GetSetLst = LvDataConditions
            Frm.GetSetRadif = Item.Text
            Frm.GetSetProperties = Item.Tag
            ' The row being edited is left out of the sum, so its own amount counts as still
            ' available. For example, with 500 to pay and rows of 200 and 100, editing the 100 row
            ' offers 300.
            Frm.GetSetMablagh = RemainingPriceSub(Item)
            Frm.ShowDialog()
            If Frm.Tag IsNot Nothing Then
                ' A cancelled dialog leaves the row as it was.
                FillConditionItem(Item, Frm.Tag)
            End If
        Next
        RenumberConditions()
    End Sub

    Private Sub ToolStripMenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        ' With nothing selected the question is not even shown.
        If LvDataConditions.SelectedItems.Count = 0 Then Exit Sub
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات انتخاب شده را حذف نماييد؟", False) <> Windows.Forms.DialogResult.OK Then Exit Sub
        For Each Item As ListViewItem In LvDataConditions.SelectedItems
            LvDataConditions.Items.Remove(Item)
        Next
        ' Renumbering keeps the numbers consecutive: deleting row 2 of 3 makes the old row 3
        ' become row 2.
        RenumberConditions()
    End Sub

    ''' <summary>
    ''' Shows a payment condition as a row: number, Shamsi date, amount, description.
    ''' </summary>
    Private Sub FillConditionItem(ByVal Item As ListViewItem, ByVal Condition As RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem)
        ' The row-number column is not written here. RenumberConditions sets it through Item.Text,
        ' and each caller runs it afterwards.
        Item.SubItems.Clear()
        ' DateStep is kept in the Tag as stored and shown as a Shamsi date only in the list.
        Item.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(Condition.DateStep))
        Item.SubItems.Add(CStr(Condition.PriceStep))
        Item.SubItems.Add(Condition.Descriptions)
        Item.Tag = Condition
    End Sub

    Private Sub RenumberConditions()
        ' Numbers start at 1 and follow list order.
        For i As Integer = 0 To LvDataConditions.Items.Count - 1
            LvDataConditions.Items(i).Text = CStr(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' The price difference less the conditions already listed, leaving out Except (the row being
    ''' edited).
    ''' </summary>
    Private Function RemainingPriceSub(ByVal Except As ListViewItem) As Decimal
        ' CalcPrices always leaves one of Sub1 and Sub2 at 0, so their sum is the single
        ' difference. For example, Sub1 0 and Sub2 500 with conditions of 200 and 100 leaves 200.
        Dim Remaining As Decimal = Convert.ToDecimal(UltraMskPriceSub1.Text) + Convert.ToDecimal(UltraMskPriceSub2.Text)
        For Each Item As ListViewItem In LvDataConditions.Items
            If Item IsNot Except Then
                Remaining -= Convert.ToDecimal(CType(Item.Tag, RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem).PriceStep)
            End If
        Next
        Return Remaining
    End Function

    ''' <summary>
    ''' Enter in these boxes moves focus to the next control in tab order.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, TxtShomare.KeyPress, TxtIdRahgiri.KeyPress, UltraMskPriceKol1.KeyPress, UltraMskPriceVam1.KeyPress, UltraMskPriceKol2.KeyPress, UltraMskPriceVam2.KeyPress, UltraMskSabetKarshenas.KeyPress
        If e.KeyChar = ChrW(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        If e.KeyChar = ChrW(13) Then
            ' Enter is blanked, so it does not reach the description box as a character before
            ' focus moves on.
            e.KeyChar = ControlChars.NullChar
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Any change to a price or loan works out again each property's net amount (price less loan),
    ''' the difference that the owner of the cheaper one pays, and the commissions.
    ''' </summary>
    Private Sub UltraMskPrice_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceKol1.KeyUp, UltraMskPriceKol2.KeyUp, UltraMskPriceVam1.KeyUp, UltraMskPriceVam2.KeyUp
        ' An emptied price or loan box is set to 0 first, so the conversions in CalcPrices do not
        ' fail on empty text.
        If CType(sender, Control).Text = "" Then
            CType(sender, Control).Text = 0
        End If
        CalcPrices()
    End Sub

    Private Sub CalcPrices()
        Dim NoNerkhForoshande As Boolean = False
        Dim NoNerkhKharidar As Boolean = False
        Try
            ' Each net amount is price less loan. For example, a price of 1,000 with a loan of 200
            ' gives 800 for property 1, and 1,500 with 300 gives 1,200 for property 2. Property 1
            ' is cheaper, so Sub1 becomes 400 and Sub2 becomes 0. Equal net amounts make both 0.
            Dim Price1 As Decimal = Convert.ToDecimal(UltraMskPriceKol1.Text) - Convert.ToDecimal(UltraMskPriceVam1.Text)
            Dim Price2 As Decimal = Convert.ToDecimal(UltraMskPriceKol2.Text) - Convert.ToDecimal(UltraMskPriceVam2.Text)
            UltraMskPrice1.Text = Price1
            UltraMskPrice2.Text = Price2
            If Price1 < Price2 Then
                UltraMskPriceSub1.Text = Price2 - Price1
                UltraMskPriceSub2.Text = 0
            Else
                UltraMskPriceSub1.Text = 0
                UltraMskPriceSub2.Text = Price1 - Price2
            End If
            ' Commissions use each property's full price, not its net amount. They are worked out
            ' only for a side whose bands were loaded by ClickBtnNerkh.
            If ArrayOfListViewForoshande.Count > 0 Then
                NoNerkhForoshande = Not SetNerkhForPrice(ArrayOfListViewForoshande, Convert.ToDecimal(UltraMskPriceKol1.Text), UltraMskPriceNerkhForoshande, txtNerkhForoshande, CheckForoshandeNerkh)
            End If
            If ArrayOfListViewKharidar.Count > 0 Then
                NoNerkhKharidar = Not SetNerkhForPrice(ArrayOfListViewKharidar, Convert.ToDecimal(UltraMskPriceKol2.Text), UltraMskPriceNerkhKharidar, txtNerkhKharidar, CheckKharidarNerkh)
            End If
            ' Each owner's total is the rate amount plus the fixed amount. The expert amount below
            ' depends on both totals, so it must come after them.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            ' The expert amount is worked out again only once an expert rate has been picked.
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            ' One message covers either side whose price falls in none of its bands.
            If NoNerkhForoshande Or NoNerkhKharidar Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A fixed seller commission typed by hand goes into the seller total (rate amount plus fixed
    ''' amount) at once, and the expert amount, a percentage of both totals, follows it.
    ''' </summary>
    Private Sub UltraMskSabetForooshande_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskSabetForooshande.KeyUp
        Try
            ' An emptied box counts as 0 so the sums below do not fail.
            If UltraMskSabetForooshande.Text = "" Then
                UltraMskSabetForooshande.Text = 0
            End If
            ' The rate amount here is the one CalcPrices last wrote. Typing a fixed amount does
            ' not match the price against the bands again.
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The buyer's counterpart of UltraMskSabetForooshande_KeyUp.
    ''' </summary>
    Private Sub UltraMskSabetKharidar_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskSabetKharidar.KeyUp
        Try
            If UltraMskSabetKharidar.Text = "" Then
                UltraMskSabetKharidar.Text = 0
            End If
            ' The buyer total is rebuilt the same way, using the rate amount CalcPrices last wrote
            ' for the buyer.
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
            If txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text)) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The expert total is the expert rate amount plus the fixed expert amount typed here.
    ''' </summary>
    Private Sub UltraMskSabetKarshenas_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskSabetKarshenas.KeyUp
        Try
            ' An emptied fixed expert box counts as 0, so the sum below does not fail.
            If UltraMskSabetKarshenas.Text = "" Then
                UltraMskSabetKarshenas.Text = 0
            End If
            ' Only the expert total changes here. The expert rate amount depends on the owner
            ' totals, not on this fixed amount.
            UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
        Catch ex As Exception

        End Try
    End Sub
End Class
