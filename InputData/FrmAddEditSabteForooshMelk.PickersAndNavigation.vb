' Handles the lookup dialogs and the step-by-step navigation of a property sale entry form. Each
' picker opens a selection dialog modally, reads the choice back from the dialog's Tag, copies its
' fields into text boxes and keeps the chosen record in the matching text box's Tag. Later steps
' test that Tag to decide whether focus moves on or Next is enabled. The buyer rate picker turns
' the contract price into a tiered commission, and the appraiser amount is a percentage of the
' seller and buyer totals, so those totals must hold numbers before it is computed. BtnNext_Click
' walks the Navigation field from step One to step Five, showing one group box at a time and
' validating before some steps, and step Five builds the summary text shown before Accept.
Imports RequireClass
Imports WinCreatorComponent
Partial Public Class FrmAddEditSabteForooshMelk
    Inherits FrmWithOperation

    ''' <summary>
    ''' Lets the user pick a buyer commission rate group and prices the contract with it. Returns
    ''' True only when at least one bracket starts at or below the contract price. A cancelled
    ''' dialog or a price above the last bracket returns False through the function's default value,
    ''' and any exception returns False through the Catch.
    ''' </summary>
    Private Function ClickBtnNerkhKharidar() As Boolean
        Try
            Dim FrmS As New BasicData.FrmNerkh1
            FrmS.ISDoubleClickOrEnter = True
            FrmS.GetSetUserName = GetSetUserName
            FrmS.GetSetNewSalId = GetSetNewSalId
            FrmS.GetSetSV = CType(txtNerkhKharidar.Tag, SaveItem.PublicNerkhSaveItem)
            ' The current choice and its group id are passed in so the dialog can open on them;
            ' both are Nothing before the first pick.
            If txtNerkhKharidar.Tag IsNot Nothing Then
                FrmS.GetSetIdGroupNerkh = txtNerkhKharidar.Tag.NerkhGroup.Id
            Else
                FrmS.GetSetIdGroupNerkh = Nothing
            End If
            FrmS.ReadOnlyForm = True
            Dim ResalatKharidar As Boolean = False
            FrmS.ShowDialog()
            ' The dialog can hand back either a whole rate group or the selected list rows; in the
            ' second case the group is taken from the first selected rate. A Tag of any other type
            ' leaves the group as a freshly created item.
            If FrmS.Tag IsNot Nothing Then
                Dim SaveItemNerkhGroup As New SaveItem.PublicNerkhGroupSaveItem
                If TypeOf FrmS.Tag Is SaveItem.PublicNerkhGroupSaveItem Then
                    SaveItemNerkhGroup = DirectCast(FrmS.Tag, SaveItem.PublicNerkhGroupSaveItem)
                ElseIf TypeOf FrmS.Tag Is ListView.SelectedListViewItemCollection Then
                    Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
                    Dim SelectedNerkh As SaveItem.PublicNerkhSaveItem = CType(ItemC(0).Tag, SaveItem.PublicNerkhSaveItem)
                    SaveItemNerkhGroup = SelectedNerkh.NerkhGroup
                End If
                ' The brackets of the chosen group are reloaded through FindNerkh by group id,
                ' replacing the previous list.
                Me.ArrayOfListViewKharidar.Clear()
                Me.ArrayOfListViewKharidar = New FindItem().FindNerkh(Me.ConnStr, SaveItemNerkhGroup.Id)
                ' Contract price; text that cannot be converted throws and lands in the Catch,
                ' which returns False.
                Dim PriceKolKharidar As Decimal = CType(UltraMskPriceKol.Text, Decimal)
                Dim PriceTajamoKharidar As Decimal = 0
                Dim Price As Decimal = 0
                Dim SaveItemNerkhkharidar As New SaveItem.PublicNerkhSaveItem()
                Dim SaveItemNerkhMatch As SaveItem.PublicNerkhSaveItem = Nothing
                ' Only the last assignment survives, so after the loop this holds the last bracket
                ' in list order, whose upper bound is the ceiling checked next.
                For i As Integer = 0 To Me.ArrayOfListViewKharidar.Count - 1
                    SaveItemNerkhkharidar = CType(Me.ArrayOfListViewKharidar.Item(i), SaveItem.PublicNerkhSaveItem)
                Next
                ' A price above that ceiling leaves before any field is changed. With an empty
                ' list the loop does not run and the freshly created item is compared instead.
                If PriceKolKharidar > SaveItemNerkhkharidar.PriceTa Then
                    DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                    Exit Function
                End If
                ' Every bracket whose lower bound the price reaches contributes. The bracket that
                ' holds the price adds a partial share, and each bracket the price is above adds
                ' its full PriceNerkh. Brackets that start above the price add nothing.
                For i As Integer = 0 To Me.ArrayOfListViewKharidar.Count - 1
                    SaveItemNerkhkharidar = CType(Me.ArrayOfListViewKharidar.Item(i), SaveItem.PublicNerkhSaveItem)
                    If PriceKolKharidar >= SaveItemNerkhkharidar.PriceAz Then
                        If PriceKolKharidar <= SaveItemNerkhkharidar.PriceTa Then
                            ' Partial share: the part of the price above the bracket start, times
                            ' the rate held as text in Name, over 100. For example, with brackets
                            ' 0–1000 at rate 2 and 1000–3000 at rate 4, a price of 1500 adds (1500
                            ' − 1000) × 4 / 100 = 20 here.
                            PriceTajamoKharidar += ((PriceKolKharidar - SaveItemNerkhkharidar.PriceAz) * Convert.ToDecimal(SaveItemNerkhkharidar.Name)) / 100
                            ' A price exactly on a boundary, such as 1000, falls inside both
                            ' neighbouring brackets. The first one in list order is kept as the
                            ' match, and the second adds (1000 − 1000) × 4 / 100 = 0.
                            If SaveItemNerkhMatch Is Nothing Then SaveItemNerkhMatch = SaveItemNerkhkharidar
                            ResalatKharidar = True
                        Else
                            ' A bracket the price fully passes adds its own commission, PriceNerkh
                            ' (width x rate / 100). For example, 0–1000 at rate 2 adds 20, so
                            ' with the example above the buyer amount comes to 40.
                            PriceTajamoKharidar += SaveItemNerkhkharidar.PriceNerkh
                            ResalatKharidar = True
                        End If

                    End If
                Next
                ' This holds the bracket the price fell in, or the last bracket in the list when
                ' none did. Its rate is what gets shown, and it is kept as the Tag whose group is
                ' reused the next time the dialog opens.
                If SaveItemNerkhMatch IsNot Nothing Then SaveItemNerkhkharidar = SaveItemNerkhMatch
                txtNerkhKharidar.Text = CType(SaveItemNerkhkharidar.Name, String)
                UltraMskPriceNerkhKharidar.Text = CType(PriceTajamoKharidar, String)
                txtNerkhKharidar.Tag = SaveItemNerkhkharidar
                If txtNerkhKarshenas.Tag IsNot Nothing Then
                    ' The appraiser amount is its rate as a percent of the seller total plus the
                    ' buyer total. The buyer total is refreshed here first, so the new buyer
                    ' total is used.
                    UltraMskPriceKolKharidar.Text = (Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)).ToString
                    UltraMskPriceNerkhKarshenas.Text = ((Convert.ToDecimal(txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100).ToString
                    ' The appraiser total is its percentage amount plus its fixed amount, the same
                    ' rule that BtnNerkhkarshenas_Click applies.
                    UltraMskPriceKolKarshenas.Text = (Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)).ToString
                End If
                ' When the price lies below every bracket start, the fields above have already
                ' been written with a zero amount and the last bracket's rate before this message
                ' shows.
                If ResalatKharidar = False Then
                    DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                End If
                ' Reached only when the dialog returned a choice; otherwise execution falls
                ' through to the default False.
                Return ResalatKharidar
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Bound to both Click and KeyPress, so any key pressed while the button has focus also opens
    ''' the rate dialog. After a successful pricing, the buyer total becomes the tiered amount plus
    ''' the fixed buyer amount, e.g. 40 + 15 = 55, and focus moves to the next control in tab order.
    ''' </summary>
    Private Sub BtnNerkhKharidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhKharidar.KeyPress, BtnNerkhKharidar.Click
        Dim Seccess As Boolean = ClickBtnNerkhKharidar()
        If Seccess = True Then
            UltraMskPriceKolKharidar.Text = (Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text)).ToString
            If txtNerkhKharidar.Tag IsNot Nothing Then
                MyBase.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a sale request and fills the seller and property fields from it. Returns
    ''' True whenever the dialog hands back a Tag, even if no row is selected. Returns False when
    ''' the dialog closes without a Tag or when anything throws, such as a Tag of another type.
    ''' </summary>
    Private Function ClickBtnForoshande() As Boolean
        Try
            Dim FrmS As New FrmForosh
            FrmS.ISDoubleClickOrEnter = True
            FrmS.GetSetUserName = GetSetUserName
            FrmS.GetSetNewSalId = GetSetNewSalId
            ' With a previous choice, the dialog gets a search condition on that record's id.
            If txtIdForosh.Tag IsNot Nothing Then
                FrmS.GetSetStrSearchId = "Id" & "=" & txtIdForosh.Tag.Id & ""
            End If
            FrmS.GetSetSV = CType(txtIdForosh.Tag, SaveItem.PublicFacilityHomeStaticSaveItem)
            FrmS.ShowDialog()
            If FrmS.Tag IsNot Nothing Then
                ' Any returned choice unlocks Next on the current step.
                BtnNext.Enabled = True
                Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
                If ItemC.Count > 0 Then
                    ' Only the first selected row is used.
                    Dim S As SaveItem.PublicFacilityHomeStaticSaveItem = CType(ItemC(0).Tag, SaveItem.PublicFacilityHomeStaticSaveItem)
                    txtIdForosh.Text = S.Id

                    txtForoshande.Text = S.Persons.FN_LN
                    txtForoshandeMobil.Text = S.Persons.Mobil
                    txtForoshandeFax.Text = S.Persons.FaxNumber
                    ' The phone box shows whichever number is filled, or both joined by a comma.
                    ' When both are empty, the first branch copies the empty second number.
                    If S.Persons.TelNumber1 = "" Then
                        TxtForoshandePhone.Text = S.Persons.TelNumber2
                    ElseIf S.Persons.TelNumber2 = "" Then
                        TxtForoshandePhone.Text = S.Persons.TelNumber1
                    ElseIf S.Persons.TelNumber1 <> "" And S.Persons.TelNumber2 <> "" Then
                        TxtForoshandePhone.Text = S.Persons.TelNumber1 & " , " & S.Persons.TelNumber2
                    End If
                    TxtAddressForoshande.Text = S.Persons.Address
                    txtAddressMelk.Text = S.AddressMelk
                    ' The whole record stays in the Tag. txtIdForosh_KeyPress tests it, and the
                    ' next call passes it back to the dialog.
                    txtIdForosh.Tag = S
                End If
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as ClickBtnForoshande for the buyer, chosen from the persons list.
    ''' The record is kept in txtKharidar.Tag, which BtnNext_Click checks on entering step Two to
    ''' decide whether Next stays enabled.
    ''' </summary>
    Private Function ClickBtnKharidar() As Boolean
        Try
            Dim FrmS As New BasicData.FrmPersons
            FrmS.ISDoubleClickOrEnter = True
            FrmS.GetSetUserName = GetSetUserName
            FrmS.GetSetNewSalId = GetSetNewSalId
            FrmS.GetSetSV = CType(txtKharidar.Tag, SaveItem.PublicPersonsSaveItem)
            FrmS.ShowDialog()
            If FrmS.Tag IsNot Nothing Then
                BtnNext.Enabled = True
                Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
                If ItemC.Count > 0 Then
                    Dim S As SaveItem.PublicPersonsSaveItem = CType(ItemC(0).Tag, SaveItem.PublicPersonsSaveItem)
                    txtKharidar.Text = S.FN_LN
                    txtKharidarMobil.Text = S.Mobil
                    txtKharidarFax.Text = S.FaxNumber
                    If S.TelNumber1 = "" Then
                        TxtKharidarPhone.Text = S.TelNumber2
                    ElseIf S.TelNumber2 = "" Then
                        TxtKharidarPhone.Text = S.TelNumber1
                    ElseIf S.TelNumber1 <> "" And S.TelNumber2 <> "" Then
                        TxtKharidarPhone.Text = S.TelNumber1 & " , " & S.TelNumber2
                    End If
                    TxtAddressKharidar.Text = S.Address
                    txtKharidar.Tag = S
                End If
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ClickBtnKarshenas returns True even when the dialog is cancelled, so focus moves on only
    ''' once an appraiser has been stored in the Tag.
    ''' </summary>
    Private Sub BtnKarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKarshenas.Click
        Dim Seccess As Boolean = ClickBtnKarshenas()
        If Seccess = True Then
            If txtKarshenas.Tag IsNot Nothing Then
                MyBase.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Picks the appraiser. Unlike the other pickers, the Return True sits outside the Tag check,
    ''' so only an exception yields False.
    ''' </summary>
    Private Function ClickBtnKarshenas() As Boolean
        Try
            Dim FrmS As New BasicData.FrmKarshenas
            FrmS.ISDoubleClickOrEnter = True
            FrmS.GetSetUserName = GetSetUserName
            FrmS.GetSetNewSalId = GetSetNewSalId
            FrmS.GetSetSV = CType(txtKarshenas.Tag, SaveItem.PublicKarshenasSaveItem)
            FrmS.ShowDialog()
            If FrmS.Tag IsNot Nothing Then
                BtnNext.Enabled = True
                Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
                If ItemC.Count > 0 Then
                    Dim S As SaveItem.PublicKarshenasSaveItem = CType(ItemC(0).Tag, SaveItem.PublicKarshenasSaveItem)
                    txtKarshenas.Text = S.FN_LN
                    ' BtnNext_Click checks this Tag on entering step Five to decide whether Next
                    ' is enabled on the appraiser step.
                    txtKarshenas.Tag = S
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The appraiser total is recomputed from the text boxes even when the dialog was cancelled.
    ''' Conversion failures here pass to the caller, and txtNerkhKarshenas_KeyPress wraps this call
    ''' in its own Try.
    ''' </summary>
    Private Sub BtnNerkhkarshenas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhkarshenas.Click
        ClickBtnNerkhKarshenas()
        UltraMskPriceKolKarshenas.Text = (Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)).ToString
        If txtNerkhKarshenas.Tag IsNot Nothing Then
            MyBase.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Picks an appraiser rate and prices it against the seller and buyer totals, so both boxes
    ''' must already hold numbers.
    ''' </summary>
    Private Sub ClickBtnNerkhKarshenas()
        Dim FrmS As New BasicData.FrmNerkhKarshenas
        FrmS.ISDoubleClickOrEnter = True
        FrmS.GetSetUserName = GetSetUserName
        FrmS.GetSetNewSalId = GetSetNewSalId
        FrmS.GetSetSV = CType(txtNerkhKarshenas.Tag, SaveItem.PublicNerkhKarshenasSaveItem)
        FrmS.ShowDialog()
        If FrmS.Tag IsNot Nothing Then
            Dim PriceKolKarshenas As Decimal
            Decimal.TryParse(UltraMskPriceKolKarshenas.Text, PriceKolKarshenas)
            Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
            If ItemC.Count > 0 Then
                Dim S As SaveItem.PublicNerkhKarshenasSaveItem = CType(ItemC(0).Tag, SaveItem.PublicNerkhKarshenasSaveItem)
                txtNerkhKarshenas.Text = S.Name
                ' Example: rate 10 with a seller total of 500 and a buyer total of 300 gives (10 ×
                ' (500 + 300)) / 100 = 80.
                UltraMskPriceNerkhKarshenas.Text = ((Convert.ToDecimal(S.Name) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100).ToString
                ' Once this Tag is set, ClickBtnNerkhKharidar recomputes the appraiser amount
                ' whenever the buyer rate changes.
                txtNerkhKarshenas.Tag = S
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter on any of these inputs moves focus forward in tab order, counting tab stops only,
    ''' entering nested containers and wrapping at the end, so the form can be filled from the
    ''' keyboard.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, TxtIdRahgiri.KeyPress, TxtShomare.KeyPress, UltraMskPriceKol.KeyPress, UltraMskPriceVam.KeyPress, UltraMskSabetKharidar.KeyPress, UltraMskSabetForooshande.KeyPress, UltraMskSabetKarshenas.KeyPress, CheckForoshandeNerkh.KeyPress, CheckForoshandeSabet.KeyPress, CheckKharidarNerkh.KeyPress, CheckKharidarSabet.KeyPress, CheckKarshenasNerkh.KeyPress, CheckKarshenasSabet.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            MyBase.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub


    ''' <summary>
    ''' Enter reopens the seller picker, and focus moves on only when the picker succeeds and a
    ''' seller is stored.
    ''' </summary>
    Private Sub txtIdForosh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdForosh.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            If ClickBtnForoshande() = True Then
                If txtIdForosh.Tag IsNot Nothing Then
                    MyBase.SelectNextControl(CType(sender, Control), True, True, True, True)
                End If
            End If
        End If
    End Sub

    Private Sub txtKharidar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKharidar.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            If ClickBtnKharidar() = True Then
                If txtKharidar.Tag IsNot Nothing Then
                    MyBase.SelectNextControl(CType(sender, Control), True, True, True, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every key pressed here, not only Enter, calls ClickBtnNerkhForoshande.
    ''' </summary>
    Private Sub txtNerkhForoshande_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhForoshande.KeyPress
        ClickBtnNerkhForoshande()
    End Sub


    ''' <summary>
    ''' Any key opens the appraiser picker; unlike BtnKarshenas_Click, this handler leaves focus
    ''' where it is.
    ''' </summary>
    Private Sub txtKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKarshenas.KeyPress
        ClickBtnKarshenas()
    End Sub

    Private Sub txtNerkhKarshenas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNerkhKarshenas.KeyPress
        ' Marking the key handled keeps typed characters out of the rate box, so the rate can only
        ' come from the dialog. Any failure during picking or totalling is swallowed.
        e.Handled = True
        Try
            BtnNerkhkarshenas_Click(sender, System.EventArgs.Empty)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            ' Clearing the key character stops the description box from taking Enter as input
            ' before focus moves on.
            e.KeyChar = ControlChars.NullChar
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Advances the wizard one step per click, tracked in Navigation. Steps Three, Four and Five
    ''' move on only when their validation passes, and on step Six the button does nothing.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click
        Select Case Navigation
            Case NumberingGroup.One
                ' Each step shows only its own group box, and Back becomes available from the
                ' buyer step onward.
                UGroupBox1.Visible = False
                UltraGroupBox2.Visible = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two
                ' Next on the buyer step stays off until a buyer is picked; ClickBtnKharidar turns
                ' it back on.
                If txtKharidar.Tag IsNot Nothing Then
                    BtnNext.Enabled = True
                Else
                    BtnNext.Enabled = False
                End If
                BtnKharidar.Focus()
            Case NumberingGroup.Two
                UltraGroupBox2.Visible = False
                UltraGroupBox3.Visible = True
                Navigation = NumberingGroup.Three
                txtDate.Focus()
            Case NumberingGroup.Three
                ' Both the contract fields and the main data must pass before the commission step
                ' is shown.
                If DataValidationUltraGroupBox3() = True Then
                    If ValidationMainData() = True Then
                        UltraGroupBox3.Visible = False
                        UltraGroupBox4.Visible = True
                        Navigation = NumberingGroup.Four
                        CheckForoshandeNerkh.Focus()
                    End If
                End If
            Case NumberingGroup.Four
                If DataValidationUltraGroupBox4() = True Then
                    UltraGroupBox4.Visible = False
                    UltraGroupBoxKarshenas.Visible = True
                    ' Next is disabled first and then set by whether an appraiser was already
                    ' picked, e.g. on a return to this step.
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.Five
                    If txtKarshenas.Tag IsNot Nothing Then
                        BtnNext.Enabled = True
                    Else
                        BtnNext.Enabled = False
                    End If
                    BtnKarshenas.Focus()
                End If
            Case NumberingGroup.Five
                Dim ResultProfessional As ResultBack.PublicResultBackProfessional = DataValidationUltraGroupBox8()
                ' The step moves on only when validation reports success and no error flag.
                If ResultProfessional.Result = True And ResultProfessional.ResultError = False Then
                    Dim SaveItemCollection As System.Collections.ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc) = DirectCast(ResultProfessional.Obj, System.Collections.ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc))
                    Dim SEP As New Seperator

                    UltraGroupBoxKarshenas.Visible = False
                    UltraGroupBox7.Visible = True
                    BtnAccept.Enabled = True
                    BtnNext.Enabled = False
                    Navigation = NumberingGroup.six
                    TxtDesAll.Text = ""
                    ' Summary for the final step: label and value pairs joined by
                    ' SeperatorForTafsilyGroup, blank lines between the seller, buyer, contract
                    ' and commission blocks, and one line each for the seller, buyer and appraiser
                    ' commissions.
                    TxtDesAll.Text = _
                    "كد تقاضاي فروش:" & txtIdForosh.Text & Seperator.SeperatorForTafsilyGroup & _
                    "آدرس ملك:" & txtAddressMelk.Text & Seperator.SeperatorForTafsilyGroup & _
                    "نام مالك:" & txtForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                    "آدرس مالك:" & TxtAddressForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                    "تلفن:" & TxtForoshandePhone.Text & Seperator.SeperatorForTafsilyGroup & _
                    "موبايل:" & txtForoshandeMobil.Text & Seperator.SeperatorForTafsilyGroup & _
                    "فاكس:" & txtForoshandeFax.Text & Microsoft.VisualBasic.vbNewLine & Microsoft.VisualBasic.vbNewLine & _
                    "نام خريدار:" & txtKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                    "آدرس خريدار:" & TxtAddressKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                    "تلفن:" & TxtKharidarPhone.Text & Seperator.SeperatorForTafsilyGroup & _
                    "موبايل:" & txtKharidarMobil.Text & Seperator.SeperatorForTafsilyGroup & _
                    "فاكس:" & txtKharidarFax.Text & Microsoft.VisualBasic.vbNewLine & Microsoft.VisualBasic.vbNewLine & _
                    "تاريخ قرارداد:" & txtDate.Text & Seperator.SeperatorForTafsilyGroup & _
                    "شماره قرارداد:" & TxtShomare.Text & Seperator.SeperatorForTafsilyGroup & _
                    "كد رهگيري:" & TxtIdRahgiri.Text & Seperator.SeperatorForTafsilyGroup & _
                    "مبلغ قرارداد:" & UltraMskPriceKol.Text & Seperator.SeperatorForTafsilyGroup & _
                    "مبلغ وام:" & UltraMskPriceVam.Text & Seperator.SeperatorForTafsilyGroup & _
                    "توضيحات:" & txtDesc.Text & Microsoft.VisualBasic.vbNewLine & Microsoft.VisualBasic.vbNewLine & _
                    "نرخ كميسيون فروشنده:" & txtNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                    "مبلغ كميسيون:" & UltraMskPriceNerkhForoshande.Text & Seperator.SeperatorForTafsilyGroup & _
                    "كميسيون ثابت:" & UltraMskSabetForooshande.Text & Seperator.SeperatorForTafsilyGroup & _
                    "كل كميسيون فروشنده:" & UltraMskPriceKolForoshande.Text & Microsoft.VisualBasic.vbNewLine & _
                    "نرخ كميسيون خريدار:" & txtNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                    "مبلغ كميسيون:" & UltraMskPriceNerkhKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                    "كميسيون ثابت:" & UltraMskSabetKharidar.Text & Seperator.SeperatorForTafsilyGroup & _
                    "كل كميسيون خريدار:" & UltraMskPriceKolKharidar.Text & Microsoft.VisualBasic.vbNewLine & _
                    "نرخ كميسيون كارشناس:" & txtNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                    "مبلغ كميسيون:" & UltraMskPriceNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                    "كميسيون ثابت:" & UltraMskSabetKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                    "كل كميسيون كارشناس:" & UltraMskPriceKolKarshenas.Text & Microsoft.VisualBasic.vbNewLine

                    ' Each extra appraiser control with AllowUC set appends its own commission
                    ' line in the same format; the others are skipped.
                    For Each ITem As UcKarshenasCalc In ArrOfUcKarshenasCalc
                        If ITem.AllowUC = True Then
                            TxtDesAll.Text = TxtDesAll.Text & _
                            "نرخ كميسيون كارشناس:" & ITem.txtNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                       "مبلغ كميسيون:" & ITem.UltraMskPriceNerkhKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                       "كميسيون ثابت:" & ITem.UltraMskSabetKarshenas.Text & Seperator.SeperatorForTafsilyGroup & _
                       "كل كميسيون كارشناس:" & ITem.UltraMskPriceKolKarshenas.Text & Microsoft.VisualBasic.vbNewLine

                        End If
                    Next
                End If
                ' Runs whether or not validation passed; Accept is enabled only on success.
                BtnAccept.Focus()
            Case NumberingGroup.six
        End Select
    End Sub
End Class
