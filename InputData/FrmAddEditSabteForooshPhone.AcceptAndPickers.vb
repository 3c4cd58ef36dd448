' Runs the accept step and the pickers of a form that records a sale, with its seller, buyer,
' expert and their rates. Each picker opens a modal list form, takes the first selected row from
' that form's Tag, copies its fields into text boxes and keeps the item itself in the matching
' text box's Tag, which later steps and the save read. The seller and buyer rate pickers load
' tiered rates for the chosen group and work out a commission from the contract price. Both then
' refresh the expert commission, a percentage of the seller and buyer totals combined. Accept
' validates the expert rows, asks for confirmation and checks the entry date against a closing
' date, then adds or edits depending on the form mode.
Imports System.Data.SqlClient
Imports DialogDescription
Imports RequireClass
Imports BasicData

Partial Public Class FrmAddEditSabteForooshPhone
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves only after three gates pass in order: the expert rows validate, the user confirms, and
    ''' the entry date lies after the closing date.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Dim Rbk As ResultBack.PublicResultBackProfessional
        ' Validates the expert calculation rows in the expert group box for the chosen expert. On
        ' success Rbk.Obj holds the rows that AddData or EditData store.
        Rbk = UcKarshenasCalc.ReValidateArrOfSVKarshenasCalcMustBeUnique(UltraGroupBoxKarshenas, txtKarshenas.Tag.Id, True)

        If Rbk.Result = True And Rbk.ResultError = False Then
            Dim ArrOfSVKarshenasCalc As Collection(Of SaveItem.PublicSVKarshenasCalc)
            ArrOfSVKarshenasCalc = Rbk.Obj

            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim DateGhati As String = ""
                ' If the closing-date lookup fails, DateGhati stays empty, and an empty string
                ' sorts before any entered date, so the check below then passes.
                Rbk = New FindItem().FindUserEditorForDateGhati(ConnStr)
                If Rbk.Result = True And Rbk.ResultError = False Then
                    DateGhati = Rbk.Obj.DateGhati
                End If
                If GetSetFormMode = FormMode.NewMode Then
                    ' This compares strings, not dates, so it orders correctly only when both
                    ' dates are written in the same fixed-width format.
                    If DateGhati < txtDate.Text Then
                        Rbk = AddData(txtIdForosh.Tag, txtKharidar.Tag, ArrOfSVKarshenasCalc, GetSetAmlakOperation)
                        If Rbk.Result = True And Rbk.ResultError = False Then
                            InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                            ' Whatever AddData returned in Rbk.Obj is passed on with the picked
                            ' seller, buyer and expert items.
                            AddDirectItem(Rbk.Obj, IdSanad, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)

                            ' New mode resets the form for another entry. Tags and fields are
                            ' cleared, the wizard returns to its first group with only that group
                            ' visible, and all three navigation buttons stay off until a picker
                            ' enables Next.
                            ClearTag()
                            ClearData()
                            Navigation = NumberingGroup.One
                            UltraGroupBoxTaghaza.Visible = True
                            UltraGroupBox2.Visible = False
                            UltraGroupBox3.Visible = False
                            UltraGroupBox4.Visible = False
                            UltraGroupBoxFinally.Visible = False
                            UltraGroupBoxKarshenas.Visible = False


                            BtnBack.Enabled = False
                            BtnAccept.Enabled = False
                            BtnNext.Enabled = False

                        End If
                    Else
                        ' Shows the closing date in the message and saves nothing, so the user can
                        ' change the date and accept again.
                        InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")

                    End If
                Else
                    If DateGhati < txtDate.Text Then
                        ' Edit mode saves under the existing Id and IdSanad and closes the form on
                        ' success. On failure the form stays open with its data.
                        If EditData(GetSetProperties.Id, GetSetProperties.IdSanad, txtIdForosh.Tag, txtKharidar.Tag, ArrOfSVKarshenasCalc, GetSetAmlakOperation) = True Then
                            InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                            UpdateDirectItem(GetSetItem, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)
                            ClearTag()
                            ClearData()


                            Close()
                        End If
                    Else
                        InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")

                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' The picker returns True even when nothing was chosen, so the Tag check decides whether focus
    ''' moves on.
    ''' </summary>
    Private Sub BtnIdForosh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIdForosh.Click
        ClickBtnForoshande()
        If txtIdForosh.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub


    Private Sub BtnKharidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKharidar.Click
        If ClickBtnKharidar() = True Then
            If txtKharidar.Tag IsNot Nothing Then
                Me.SelectNextControl(sender, True, True, True, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the seller list, pre-loaded with the current seller, and copies the chosen seller and
    ''' that seller's contact details into the form.
    ''' </summary>
    Private Function ClickBtnForoshande() As Boolean
        Try
            Dim F As New FrmForoshPhone
            F.ISDoubleClickOrEnter = True
            F.GetSetUserName = GetSetUserName
            F.GetSetSV = txtIdForosh.Tag
            F.GetSetNewSalId = GetSetNewSalId

            If txtIdForosh.Tag IsNot Nothing Then
                ' When a seller is already chosen, the list form gets a search string that targets
                ' that record's Id.
                F.GetSetStrSearchId = "Id=" & txtIdForosh.Tag.Id & ""
            End If
            F.GetSetSV = txtIdForosh.Tag
            F.ShowDialog()
            ' If the dialog leaves its Tag empty, nothing changes and any earlier seller stays in
            ' place.
            If Not F.Tag Is Nothing Then
                Me.BtnNext.Enabled = True
                Dim Item As ListView.SelectedListViewItemCollection = F.Tag
                If Item.Count > 0 Then
                    ' Only the first selected row is used, and its Tag must hold a phone sale
                    ' item.
                    Dim Item1 As SaveItem.PublicPhoneSaveItem = Item(0).Tag

                    txtIdForosh.Text = Item1.Id
                    txtForoshande.Text = Item1.Persons.FN_LN
                    txtForoshandeMobil.Text = Item1.Persons.Mobil
                    txtForoshandeFax.Text = Item1.Persons.FaxNumber

                    ' Shows whichever number is present, or both joined. For example, "111" and
                    ' "222" give "111 , 222". When both are empty the box ends up empty.
                    If Item1.Persons.TelNumber1 = "" Then
                        TxtForoshandePhone.Text = Item1.Persons.TelNumber2
                    ElseIf Item1.Persons.TelNumber2 = "" Then
                        TxtForoshandePhone.Text = Item1.Persons.TelNumber1
                    ElseIf Item1.Persons.TelNumber1 <> "" And Item1.Persons.TelNumber2 <> "" Then
                        TxtForoshandePhone.Text = Item1.Persons.TelNumber1 & " , " & Item1.Persons.TelNumber2

                    End If

                    TxtAddressForoshande.Text = Item1.Persons.Address

                    txtTelForSale.Text = Item1.TelNumber

                    ' The whole item is kept in the Tag, and the Tag, not the text boxes, is what
                    ' Accept passes to the save and the direct-item calls.
                    txtIdForosh.Tag = Item1
                End If
            End If
            ' True means no exception was raised, not that a seller was picked.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like the seller picker, but uses the persons list, and the chosen person goes into
    ''' txtKharidar.Tag.
    ''' </summary>
    Private Function ClickBtnKharidar() As Boolean
        Try
            Dim F As New FrmPersons
            F.ISDoubleClickOrEnter = True
            F.GetSetUserName = GetSetUserName
            F.GetSetSV = txtKharidar.Tag
            F.ShowDialog()
            If Not F.Tag Is Nothing Then
                Me.BtnNext.Enabled = True
                Dim Item As ListView.SelectedListViewItemCollection = F.Tag
                If Item.Count > 0 Then
                    Dim Item1 As SaveItem.PublicPersonsSaveItem = Item(0).Tag

                    txtKharidar.Text = Item1.FN_LN
                    txtKharidarMobil.Text = Item1.Mobil
                    txtKharidarFax.Text = Item1.FaxNumber


                    If Item1.TelNumber1 = "" Then
                        TxtKharidarPhone.Text = Item1.TelNumber2
                    ElseIf Item1.TelNumber2 = "" Then
                        TxtKharidarPhone.Text = Item1.TelNumber1
                    ElseIf Item1.TelNumber1 <> "" And Item1.TelNumber2 <> "" Then
                        TxtKharidarPhone.Text = Item1.TelNumber1 & " , " & Item1.TelNumber2

                    End If

                    TxtAddressKharidar.Text = Item1.Address

                    txtKharidar.Tag = Item1
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The seller total is recomputed here only on success, although the picker already sets it.
    ''' </summary>
    Private Sub BtnNerkhForoshande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhForoshande.Click
        Dim Rbk As Boolean = ClickBtnNerkhForoshande()

        If Rbk = True Then
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)


            If txtNerkhForoshande.Tag IsNot Nothing Then
                Me.SelectNextControl(sender, True, True, True, True)
            End If


        End If

    End Sub
    ''' <summary>
    ''' Picks a seller rate group, loads its tiers and turns the contract price into the seller
    ''' commission. It returns True only when at least one tier was applied.
    ''' </summary>
    Private Function ClickBtnNerkhForoshande() As Boolean
        Try
            Dim Ok As Boolean
            Dim F As New FrmNerkh1
            F.ISDoubleClickOrEnter = True
            F.GetSetUserName = GetSetUserName
            F.GetSetNewSalId = GetSetNewSalId
            F.GetSetSV = txtNerkhForoshande.Tag
            If Not txtNerkhForoshande.Tag Is Nothing Then
                ' Passes the group of the currently chosen tier so the dialog can open on it. With
                ' no tier chosen yet, no group is passed.
                F.GetSetIdGroupNerkh = txtNerkhForoshande.Tag.NerkhGroup.Id
            Else
                F.GetSetIdGroupNerkh = Nothing
            End If
            Ok = False

            F.ReadOnlyForm = True
            F.ShowDialog()
            If Not F.Tag Is Nothing Then

                Dim NerkhGroup As New SaveItem.PublicNerkhGroupSaveItem
                ' The dialog's Tag may hold either a whole rate group or a selection of tier rows.
                ' In the second case the group is taken from the first row.
                If TypeOf F.Tag Is SaveItem.PublicNerkhGroupSaveItem Then
                    NerkhGroup = F.Tag
                ElseIf TypeOf F.Tag Is ListView.SelectedListViewItemCollection Then
                    Dim Item As ListView.SelectedListViewItemCollection = F.Tag
                    Dim Item1 As SaveItem.PublicNerkhSaveItem = Item(0).Tag
                    NerkhGroup = Item1.NerkhGroup
                End If

                ArrayOfListViewForoshande.Clear()
                ' The tier list is cleared and then replaced with the tiers of the chosen group
                ' read from the database.
                ArrayOfListViewForoshande = New FindItem().FindNerkh(ConnStr, NerkhGroup.Id)

                ' Reads the contract price from its text. Non-numeric text raises an exception,
                ' which the Catch turns into False.
                Dim PriceKol As Decimal = UltraMskPriceKol.Text

                Dim ToalTakhfif As Decimal = 0

                Dim Tajamo As Decimal = 0
                Dim SaveItem As New SaveItem.PublicNerkhSaveItem
                ' Leaves SaveItem on the last tier, which is treated as the top of the range, so
                ' the tiers must come in ascending order.
                For i As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                    SaveItem = ArrayOfListViewForoshande(i)
                Next

                If PriceKol > SaveItem.PriceTa Then
                    InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                    ' A price above the last tier's upper bound leaves the function with its
                    ' default False, and no field is changed.
                    Exit Function
                End If

                ' Every tier whose lower bound the price reaches contributes. The tier containing
                ' the price adds (price - PriceAz) × rate / 100, and each tier wholly below it
                ' adds its PriceNerkh. Example: price 3000, with tier 0–1000 having PriceNerkh
                ' 20 and tier 1000–5000 at rate 1, gives 20 + 20 = 40.
                For i As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                    SaveItem = ArrayOfListViewForoshande(i)

                    ' A price exactly on a boundary counts in full in the lower tier, where the
                    ' loop stops.
                    If PriceKol >= SaveItem.PriceAz Then
                        If PriceKol <= SaveItem.PriceTa Then
                            Tajamo = Tajamo + ((PriceKol - SaveItem.PriceAz) * Convert.ToDecimal(SaveItem.Name)) / 100
                            Ok = True
                            Exit For
                        Else
                            Tajamo = Tajamo + SaveItem.PriceNerkh
                            Ok = True
                        End If
                    End If
                Next

                ' After the loop SaveItem is the tier containing the price, or the last tier when
                ' none contains it. Its Name and the item itself are what get shown and
                ' stored.
                txtNerkhForoshande.Text = SaveItem.Name
                UltraMskPriceNerkhForoshande.Text = Tajamo
                txtNerkhForoshande.Tag = SaveItem
                ' Seller total = tiered commission + the fixed seller amount.
                UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text)

                ' With an expert rate chosen, the expert commission is rate% of seller total +
                ' buyer total. For example, rate 2 with totals 40 and 60 gives 2 × 100 / 100 = 2.
                ' The expert total then adds the fixed expert amount.
                If txtNerkhKarshenas.Tag IsNot Nothing Then
                    UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100
                    UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

                End If

                ' Ok stays False only when the price is below every tier's lower bound. The fields
                ' have still been set, to the last tier's name and a commission of 0.
                If Ok = False Then
                    InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                End If

            End If
            Return Ok
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Mirrors the seller rate picker for the buyer. It uses its own tier list and fields, follows
    ''' the same tier and boundary rules and has the same early exit, and it refreshes the expert
    ''' commission the same way.
    ''' </summary>
    Private Function ClickBtnNerkhKharidar() As Boolean
        Try
            Dim Ok As Boolean
            Dim F As New FrmNerkh1
            F.ISDoubleClickOrEnter = True
            F.GetSetUserName = GetSetUserName
            F.GetSetNewSalId = GetSetNewSalId
            F.GetSetSV = txtNerkhKharidar.Tag
            If Not txtNerkhKharidar.Tag Is Nothing Then
                F.GetSetIdGroupNerkh = txtNerkhKharidar.Tag.NerkhGroup.Id
            Else
                F.GetSetIdGroupNerkh = Nothing
            End If
            Ok = False

            F.ReadOnlyForm = True
            F.ShowDialog()
            If Not F.Tag Is Nothing Then

                Dim NerkhGroup As New SaveItem.PublicNerkhGroupSaveItem
                If TypeOf F.Tag Is SaveItem.PublicNerkhGroupSaveItem Then
                    NerkhGroup = F.Tag
                ElseIf TypeOf F.Tag Is ListView.SelectedListViewItemCollection Then
                    Dim Item As ListView.SelectedListViewItemCollection = F.Tag
                    Dim Item1 As SaveItem.PublicNerkhSaveItem = Item(0).Tag
                    NerkhGroup = Item1.NerkhGroup
                End If

                ArrayOfListViewKharidar.Clear()
                ArrayOfListViewKharidar = New FindItem().FindNerkh(ConnStr, NerkhGroup.Id)

                Dim PriceKol As Decimal = UltraMskPriceKol.Text

                Dim ToalTakhfif As Decimal = 0

                Dim Tajamo As Decimal = 0
                Dim SaveItem As New SaveItem.PublicNerkhSaveItem
                For i As Integer = 0 To ArrayOfListViewKharidar.Count - 1
                    SaveItem = ArrayOfListViewKharidar(i)
                Next

                If PriceKol > SaveItem.PriceTa Then
                    InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                    Exit Function
                End If

                For i As Integer = 0 To ArrayOfListViewKharidar.Count - 1
                    SaveItem = ArrayOfListViewKharidar(i)

                    If PriceKol >= SaveItem.PriceAz Then
                        If PriceKol <= SaveItem.PriceTa Then
                            Tajamo = Tajamo + ((PriceKol - SaveItem.PriceAz) * Convert.ToDecimal(SaveItem.Name)) / 100
                            Ok = True
                            Exit For
                        Else
                            Tajamo = Tajamo + SaveItem.PriceNerkh
                            Ok = True
                        End If
                    End If
                Next

                txtNerkhKharidar.Text = SaveItem.Name
                UltraMskPriceNerkhKharidar.Text = Tajamo
                txtNerkhKharidar.Tag = SaveItem
                UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)

                If txtNerkhKarshenas.Tag IsNot Nothing Then
                    UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100
                    UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

                End If

                If Ok = False Then
                    InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                End If

            End If
            Return Ok
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub BtnNerkhKharidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhKharidar.Click
        If ClickBtnNerkhKharidar() = True Then
            ' Buyer total is only refreshed when a rate was actually applied.
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)
        End If

        ' Focus moves on whenever a buyer tier is held, even one left over from an earlier pick
        ' when this attempt failed.
        If txtNerkhKharidar.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub

    Private Sub BtnKarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKarshenas.Click
        ClickBtnKarshenas()
        If txtKarshenas.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Picks the expert and stores the item in txtKarshenas.Tag, which Accept uses to validate the
    ''' expert rows. Unlike the other pickers it has no Try, so an exception reaches the caller.
    ''' </summary>
    Private Sub ClickBtnKarshenas()

        Dim F As New FrmKarshenas
        F.ISDoubleClickOrEnter = True
        F.GetSetUserName = GetSetUserName
        F.GetSetNewSalId = GetSetNewSalId
        F.GetSetSV = txtKarshenas.Tag
        F.ShowDialog()
        If Not F.Tag Is Nothing Then
            Me.BtnNext.Enabled = True
            Dim Item As ListView.SelectedListViewItemCollection = F.Tag
            If Item.Count > 0 Then
                Dim Item1 As SaveItem.PublicKarshenasSaveItem = Item(0).Tag
                txtKarshenas.Text = Item1.FN_LN
                txtKarshenas.Tag = Item1
            End If
        End If
    End Sub

    ''' <summary>
    ''' The expert total is recomputed even when the dialog was closed without a choice, from
    ''' whatever commission the form currently shows.
    ''' </summary>
    Private Sub BtnNerkhkarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhkarshenas.Click

        ClickBtnNerkhKarshenas()
        UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)

        If txtNerkhKarshenas.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Picks an expert rate and sets the expert commission from it. The fixed expert amount is
    ''' added by the callers.
    ''' </summary>
    Private Sub ClickBtnNerkhKarshenas()

        Dim F As New FrmNerkhKarshenas
        F.ISDoubleClickOrEnter = True
        F.GetSetUserName = GetSetUserName
        F.GetSetNewSalId = GetSetNewSalId
        F.GetSetSV = txtNerkhKarshenas.Tag
        F.ShowDialog()
        If Not F.Tag Is Nothing Then
            Dim PriceKol As Decimal = Val(UltraMskPriceKolKarshenas.Text)
            Dim Item As ListView.SelectedListViewItemCollection = F.Tag
            If Item.Count > 0 Then
                Dim Item1 As SaveItem.PublicNerkhKarshenasSaveItem = Item(0).Tag


                txtNerkhKarshenas.Text = Item1.Name
                ' The rate item's Name is used as a percentage of seller total + buyer total. For
                ' example, Name "5" with totals 200 and 300 gives 5 × 500 / 100 = 25.
                UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(Item1.Name) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100
                txtNerkhKarshenas.Tag = Item1

            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter in any of these fields moves focus forward through tab stops, including nested
    ''' controls and wrapping past the last one.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UltraMskSabetForooshande.KeyPress, UltraMskSabetKharidar.KeyPress, TxtShomare.KeyPress, UltraMskPriceKol.KeyPress, txtDate.KeyPress, UltraMskSabetKarshenas.KeyPress
        If e.KeyChar = ChrW(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the seller picker, and focus jumps to the buyer field once a seller is held.
    ''' </summary>
    Private Sub txtIdForosh_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdForosh.KeyPress
        If e.KeyChar = ChrW(13) Then
            Dim Ok As Boolean = ClickBtnForoshande()
            If Ok = True Then
                If txtIdForosh.Tag IsNot Nothing Then
                    txtKharidar.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the buyer picker, and focus jumps to the date field once a buyer is held.
    ''' </summary>
    Private Sub txtKharidar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKharidar.KeyPress
        If e.KeyChar = ChrW(13) Then
            Dim Ok As Boolean = ClickBtnKharidar()
            If Ok = True Then
                If txtKharidar.Tag IsNot Nothing Then
                    txtDate.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every key press, not only Enter, opens the seller rate dialog, and focus is not moved
    ''' afterwards.
    ''' </summary>
    Private Sub txtNerkhForoshande_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhForoshande.KeyPress
        ClickBtnNerkhForoshande()

    End Sub

    ''' <summary>
    ''' Every key press opens the expert picker.
    ''' </summary>
    Private Sub txtKarshenas_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKarshenas.KeyPress
        ClickBtnKarshenas()
    End Sub

    ''' <summary>
    ''' Every key press opens the expert rate picker, then the expert total is refreshed as in the
    ''' button handler.
    ''' </summary>
    Private Sub txtNerkhKarshenas_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKarshenas.KeyPress
        ClickBtnNerkhKarshenas()
        UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
    End Sub
End Class
