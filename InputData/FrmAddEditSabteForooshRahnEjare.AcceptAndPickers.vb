' Checks the entry date against the current working period, and on BtnAccept saves or updates the
' record once it has checked the date lies after the closing date read from the database. The
' other handlers open picker dialogs, copy the chosen item into text boxes and keep the chosen
' object in each box's Tag, which later steps read back (AddData, EditData, AddDirectItem and the
' fee sums). The fee pickers fill the Foroshande and Kharidar fee boxes from tiered rate bands,
' and the Ejare fee box from a fraction, then recompute the totals. The Karshenas fee is a
' percentage of the Foroshande total plus the Kharidar total, so it is refreshed whenever either
' total changes. Each picker dialog hands back its selection through its own Tag, and Nothing
' there means nothing was chosen.
Imports RequireClass
Imports DialogDescription
Imports System.Data.SqlClient
Imports WinSearchCreator

Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form


#Region "ValidationMainData"
    ''' <summary>
    ''' Returns True only when txtDate holds a date that ValidationData accepts, the working period
    ''' for GetSetNewSalId loads without error, the date lies between that period's StartDay and
    ''' EndDay, and the period is active. Every failure shows its own message, puts focus back on
    ''' txtDate and returns False, so a caller can stop on the first bad result.
    ''' </summary>
    Function ValidationMainData() As Boolean
        '/ <Summary>
        '/   تابع مربوط به چک اطلاعات برای تاریخ
        '/ </Summary>
        Dim R As ResultBack.PublicResultBackProfessional
        Dim Msg As String = ""
        '/ <Summary>
        '/   تعریف مقدار یک آبجکت از تاریخ
        '/ </Summary>
        Dim ObjPublicSalSaveItem As New SaveItem.PublicSalSaveItem

        Dim Result As Boolean = True

        ' The masked box shows "/  /" when nothing has been typed, so after Trim that text is
        ' treated as an empty date.
        If Trim(txtDate.Text) <> "/  /" Then
            Dim ObjValidationData As New ValidationData
            If ObjValidationData.ValidData(Trim(txtDate.Text)) Then

                ' Both flags must be good. Result False without ResultError, such as a period that
                ' was not found, falls through to the same load-error message.
                R = New LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                If R.Result And R.ResultError = False Then
                    ObjPublicSalSaveItem = R.Obj
                    ' The bounds are compared as text, character by character, so the check relies
                    ' on the date and the period bounds being written in the same fixed layout.
                    If Trim(txtDate.Text) >= ObjPublicSalSaveItem.StartDay And Trim(txtDate.Text) <= ObjPublicSalSaveItem.EndDay Then
                        If ObjPublicSalSaveItem.IsActive = False Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Result = False
                            txtDate.Focus()
                        Else

                        End If
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " + ObjPublicSalSaveItem.StartDay + " تا " + ObjPublicSalSaveItem.EndDay + " مي باشد.")
                        Result = False
                        txtDate.Focus()
                    End If
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Result = False
                    txtDate.Focus()
                End If
            Else
                ' The message quotes the accepted year range from the same ValidationData object
                ' that rejected the date.
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " + ObjValidationData.MinYearMD + " تا " + ObjValidationData.MaxYearMD + " مي باشد.")
                Result = False
                txtDate.Focus()
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Result = False
            txtDate.Focus()
        End If

        Return Result
    End Function

#End Region


    ''' <summary>
    ''' Saves the form. It first revalidates the Karshenas rows and asks for confirmation, then
    ''' refuses to save any date that is not after the closing date. New mode resets the form to its
    ''' first step after saving, while edit mode closes the form.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' Revalidates the Karshenas rows inside UltraGroupBoxKarshenas against the Id of the
        ' Karshenas held in txtKarshenas.Tag. On success, Obj carries the collection of
        ' PublicSVKarshenasCalc rows that AddData and EditData save.
        Dim ObjReturnCollection As ResultBack.PublicResultBackProfessional = UcKarshenasCalc.ReValidateArrOfSVKarshenasCalcMustBeUnique(UltraGroupBoxKarshenas, txtKarshenas.Tag.Id, True)
        If ObjReturnCollection.Result = True And ObjReturnCollection.ResultError = False Then
            Dim Collection As ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc) = ObjReturnCollection.Obj
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' If the closing date cannot be read because of a database error, nothing is
                ' saved.
                Dim ObjResultFindUserEditor As ResultBack.PublicResultBackProfessional = New FindItem().FindUserEditorForDateGhati(ConnStr)
                ' When the lookup finds no closing date but reports no error, User stays "". Any
                ' non-empty txtDate then compares greater than it, so the save goes ahead.
                Dim User As String = ""
                If ObjResultFindUserEditor.Result = True And ObjResultFindUserEditor.ResultError = False Then
                    User = ObjResultFindUserEditor.Obj.DateGhati
                End If
                If ObjResultFindUserEditor.ResultError = True Then
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام دريافت تاريخ قطعي از بانك اطلاعاتي. مجددا تلاش نماييد.")
                    Exit Sub
                End If
                If GetSetFormMode = FormMode.NewMode Then 'حالت جدید
                    ' The closing date and txtDate are compared as strings. Equal dates count as
                    ' closed, so a date on the closing day itself is refused with the info
                    ' message.
                    If User < txtDate.Text Then
                        ObjReturnCollection = AddData(txtIdForosh.Tag, txtKharidar.Tag, Collection, GetSetAmlakOperation)
                        If ObjReturnCollection.Result = True And ObjReturnCollection.ResultError = False Then
                            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                            AddDirectItem(ObjReturnCollection.Obj, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)

                            ' After a new record is added, the form returns to its first step: the
                            ' tags and boxes are cleared, Navigation is set back to One, only
                            ' UGroupBox1 stays visible, and Back, Accept and Next are disabled
                            ' until a new pick enables Next again.
                            ClearTag()
                            ClearData()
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
                        DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" + User + "قطعي شده اند.")
                    End If
                Else 'حالت ادیت
                    If User < txtDate.Text Then
                        ' EditData receives the record's Id and IdSanad from GetSetProperties
                        ' together with the objects held in the Tags. Its Boolean result alone
                        ' decides whether the success message and the list update run.
                        If EditData(GetSetProperties.Id, GetSetProperties.IdSanad, txtIdForosh.Tag, txtKharidar.Tag, Collection, GetSetAmlakOperation) = True Then
                            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                            ' UpdateDirectItem refreshes the list entry GetSetItem from the new
                            ' Tags before ClearTag empties them, so this order must stay.
                            UpdateDirectItem(GetSetItem, txtIdForosh.Tag, txtKharidar.Tag, txtKarshenas.Tag)
                            ClearTag()
                            ClearData()
                            Me.Close()
                        End If
                    Else
                        DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" + User + "قطعي شده اند.")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub BtnIdForosh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIdForosh.Click
        ClickBtnForoshande()
        ' Focus moves on only when txtIdForosh.Tag holds an item, and that can be one left from an
        ' earlier pick if this dialog was cancelled.
        If txtIdForosh.Tag IsNot Nothing Then
            Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    Private Sub BtnKharidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKharidar.Click
        ClickBtnKharidar()
        If txtKharidar.Tag IsNot Nothing Then
            Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmRahn_Ejare as a picker. When an Id is already chosen, the dialog gets a search
    ''' filter such as "Id=12" and the current object. The first selected row's Tag, a
    ''' PublicRahnEjareFacilityHomeStaticSaveItem, fills the Foroshande boxes and the property
    ''' address, and it is kept in txtIdForosh.Tag.
    ''' </summary>
    Private Sub ClickBtnForoshande()
        Dim ObjFormPersons As New FrmRahn_Ejare
        ObjFormPersons.ISDoubleClickOrEnter = True
        ObjFormPersons.GetSetUserName = GetSetUserName 'این قسمت کاربر وارد شده به سیستم را به فرم بعدی ارسال میکند
        ObjFormPersons.GetSetNewSalId = GetSetNewSalId 'نمایش سال مالی جاری برای فرم بعدی ارسال میشود
        If Me.txtIdForosh.Tag IsNot Nothing Then
            ObjFormPersons.GetSetStrSearchId = "Id=" & Me.txtIdForosh.Tag.Id & ""
        End If
        ObjFormPersons.GetSetSV = Me.txtIdForosh.Tag
        ObjFormPersons.ShowDialog()
        ' BtnNext is enabled whenever the dialog returns a Tag, even if the selection in it is
        ' empty.
        If ObjFormPersons.Tag IsNot Nothing Then
            BtnNext.Enabled = True 'این دکمه بعدی را فعال میکند
            Dim LV As Windows.Forms.ListView.SelectedListViewItemCollection = ObjFormPersons.Tag
            If LV.Count > 0 Then
                Dim ObjRahnEjareSaveItem As SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem = LV(0).Tag
                Me.txtIdForosh.Text = ObjRahnEjareSaveItem.Id
                Me.txtForoshande.Text = ObjRahnEjareSaveItem.Persons.FN_LN
                Me.txtForoshandeMobil.Text = ObjRahnEjareSaveItem.Persons.Mobil
                Me.txtForoshandeFax.Text = ObjRahnEjareSaveItem.Persons.FaxNumber
                ' Phone text is built from two numbers. If TelNumber1 is empty, TelNumber2 is
                ' shown on its own (which may itself be empty). If only TelNumber2 is empty,
                ' TelNumber1 is shown. With "111" and "222" the box shows "111 , 222".
                If ObjRahnEjareSaveItem.Persons.TelNumber1 = "" Then
                    Me.TxtForoshandePhone.Text = ObjRahnEjareSaveItem.Persons.TelNumber2
                ElseIf ObjRahnEjareSaveItem.Persons.TelNumber2 = "" Then
                    Me.TxtForoshandePhone.Text = ObjRahnEjareSaveItem.Persons.TelNumber1
                ElseIf ObjRahnEjareSaveItem.Persons.TelNumber1 <> "" And ObjRahnEjareSaveItem.Persons.TelNumber2 <> "" Then
                    Me.TxtForoshandePhone.Text = ObjRahnEjareSaveItem.Persons.TelNumber1 & " , " & ObjRahnEjareSaveItem.Persons.TelNumber2
                End If
                Me.TxtAddressForoshande.Text = ObjRahnEjareSaveItem.Persons.Address
                Me.txtAddressMelk.Text = ObjRahnEjareSaveItem.AddressMelk
                Me.txtIdForosh.Tag = ObjRahnEjareSaveItem
            End If
        End If

    End Sub


    ''' <summary>
    ''' Opens FrmPersons as a picker, passing it the current Kharidar object. The first selected
    ''' row's PublicPersonsSaveItem fills the Kharidar boxes, using the same phone rule as the
    ''' Foroshande side, and is stored in txtKharidar.Tag for the save.
    ''' </summary>
    Private Sub ClickBtnKharidar()
        Dim ObjFormPersons As New BasicData.FrmPersons
        ObjFormPersons.ISDoubleClickOrEnter = True
        ObjFormPersons.GetSetUserName = GetSetUserName 'این قسمت کاربر وارد شده به سیستم را به فرم بعدی ارسال میکند
        ObjFormPersons.GetSetNewSalId = GetSetNewSalId 'نمایش سال مالی جاری برای فرم بعدی ارسال میشود
        ObjFormPersons.GetSetSV = Me.txtKharidar.Tag
        ObjFormPersons.ShowDialog()
        If ObjFormPersons.Tag IsNot Nothing Then
            BtnNext.Enabled = True 'این دکمه بعدی را فعال میکند
            Dim LV As Windows.Forms.ListView.SelectedListViewItemCollection = ObjFormPersons.Tag
            If LV.Count > 0 Then
                Dim ObjPersonsSaveItem As SaveItem.PublicPersonsSaveItem = LV(0).Tag
                Me.txtKharidar.Text = ObjPersonsSaveItem.FN_LN
                Me.txtKharidarMobil.Text = ObjPersonsSaveItem.Mobil
                Me.txtKharidarFax.Text = ObjPersonsSaveItem.FaxNumber
                If ObjPersonsSaveItem.TelNumber1 = "" Then
                    Me.TxtKharidarPhone.Text = ObjPersonsSaveItem.TelNumber2
                ElseIf ObjPersonsSaveItem.TelNumber2 = "" Then
                    Me.TxtKharidarPhone.Text = ObjPersonsSaveItem.TelNumber1
                ElseIf ObjPersonsSaveItem.TelNumber1 <> "" And ObjPersonsSaveItem.TelNumber2 <> "" Then
                    Me.TxtKharidarPhone.Text = ObjPersonsSaveItem.TelNumber1 & " , " & ObjPersonsSaveItem.TelNumber2
                End If
                Me.TxtAddressKharidar.Text = ObjPersonsSaveItem.Address
                Me.txtKharidar.Tag = ObjPersonsSaveItem
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the Foroshande rate picker and then recomputes the Foroshande total from the three fee
    ''' boxes. Convert.ToDecimal throws on text it cannot parse, so each of those boxes must hold a
    ''' number.
    ''' </summary>
    Private Sub BtnNerkhForoshande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhForoshande.Click
        ClickBtnNerkhForoshande()

        ' The seller total is the rate fee plus the fixed fee. As with the rent-fee button, this
        ' sum includes the rent fee. It runs even when the dialog was cancelled, using whatever
        ' the boxes already hold.
        UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)
        If txtNerkhForoshande.Tag IsNot Nothing Then
            Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmNerkh1 read-only, preselecting the rate group of the band already held in
    ''' txtNerkhForoshande.Tag. It then loads every band of the chosen group and computes a tiered
    ''' fee on the contract amount in UltraMskPriceKol.
    ''' </summary>
    Private Sub ClickBtnNerkhForoshande()
        Dim ObjFormNerkhEjare As New BasicData.FrmNerkh1
        ObjFormNerkhEjare.ISDoubleClickOrEnter = True
        ObjFormNerkhEjare.GetSetUserName = GetSetUserName 'این قسمت کاربر وارد شده به سیستم را به فرم بعدی ارسال میکند
        ObjFormNerkhEjare.GetSetNewSalId = GetSetNewSalId 'نمایش سال مالی جاری برای فرم بعدی ارسال میشود
        ObjFormNerkhEjare.GetSetSV = Me.txtNerkhForoshande.Tag
        If Me.txtNerkhForoshande.Tag IsNot Nothing Then
            ObjFormNerkhEjare.GetSetIdGroupNerkh = Me.txtNerkhForoshande.Tag.NerkhGroup.Id
        Else
            ObjFormNerkhEjare.GetSetIdGroupNerkh = Nothing
        End If
        ObjFormNerkhEjare.ReadOnlyForm = True 'باعث میشود که فرم فقط خواندی باشد
        ObjFormNerkhEjare.ShowDialog()
        If ObjFormNerkhEjare.Tag IsNot Nothing Then
            Dim NerkhGroup As New SaveItem.PublicNerkhGroupSaveItem
            ' The dialog may return either a whole rate group or the selected band rows. A row
            ' gives its group through NerkhGroup. Any other Tag leaves a new, empty group object,
            ' whose Id is then used for the lookup.
            If TypeOf ObjFormNerkhEjare.Tag Is SaveItem.PublicNerkhGroupSaveItem Then
                NerkhGroup = ObjFormNerkhEjare.Tag
            ElseIf TypeOf ObjFormNerkhEjare.Tag Is Windows.Forms.ListView.SelectedListViewItemCollection Then
                Dim LV As Windows.Forms.ListView.SelectedListViewItemCollection
                LV = ObjFormNerkhEjare.Tag
                Dim Obj As SaveItem.PublicNerkhSaveItem = LV(0).Tag
                NerkhGroup = Obj.NerkhGroup
            End If
            ' ArrayOfListViewForoshande is replaced by the bands of the chosen group, and both
            ' loops below walk it in the order FindNerkh returns.
            ArrayOfListViewForoshande.Clear()
            ArrayOfListViewForoshande = New FindItem().FindNerkh(ConnStr, NerkhGroup.Id)

            Dim Price As Decimal = UltraMskPriceKol.Text
            Dim PriceNerkh As Decimal = 0
            Dim TotalNerkh As Decimal = 0
            Dim Find As Boolean = False
            Dim NerkhSaveItem As New SaveItem.PublicNerkhSaveItem
            Dim NerkhMatch As SaveItem.PublicNerkhSaveItem = Nothing
            ' Walking the whole list leaves NerkhSaveItem on the last band. Its PriceTa acts as
            ' the upper limit, and an amount above it stops the pick with no box changed.
            For I As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                NerkhSaveItem = ArrayOfListViewForoshande.Item(I)
            Next
            If Price > NerkhSaveItem.PriceTa Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                Exit Sub
            End If
            ' Tiered sum. Take bands 0–100 (rate 10, PriceNerkh 10) and 100–500 (rate 5) with an
            ' amount of 300. The first band lies below the amount and adds 10. The second holds
            ' the amount and adds (300−100)×5/100 = 10, so the fee is 20.
            For J As Integer = 0 To ArrayOfListViewForoshande.Count - 1
                NerkhSaveItem = ArrayOfListViewForoshande.Item(J)
                If Price >= NerkhSaveItem.PriceAz Then
                    If Price <= NerkhSaveItem.PriceTa Then
                        ' A band's Name holds its percentage as text, so Convert.ToDecimal(Name)
                        ' is the rate. Only the part of the amount above PriceAz is charged at
                        ' that rate.
                        TotalNerkh = TotalNerkh + (((Price - NerkhSaveItem.PriceAz) * Convert.ToDecimal(NerkhSaveItem.Name)) / 100)
                        If NerkhMatch Is Nothing Then NerkhMatch = NerkhSaveItem
                        Find = True
                    Else
                        ' A band lying wholly below the price adds its own commission, PriceNerkh,
                        ' instead of a computed share. Every band whose PriceAz is at or below the
                        ' price adds something.
                        TotalNerkh = TotalNerkh + NerkhSaveItem.PriceNerkh
                        Find = True
                    End If
                End If
            Next
            ' The band the price fell in is what gets stored, or the last row of the table when
            ' none did.
            If NerkhMatch IsNot Nothing Then NerkhSaveItem = NerkhMatch
            ' The band's Name, which is its percentage, becomes the box text, and the band object
            ' is kept in the Tag for the save and for preselecting the group next time.
            Me.txtNerkhForoshande.Text = NerkhSaveItem.Name 'نام نرخ فروشنده ثبت میشود 
            Me.UltraMskPriceNerkhForoshande.Text = TotalNerkh 'کارمزد نرخ فروشنده ثبت میشود 
            Me.txtNerkhForoshande.Tag = NerkhSaveItem 'ابجکت نرخ شناسه فروشنده ثبت میشود
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)

            ' txtNerkhKarshenas.Text holds a percentage that applies to the Foroshande total plus
            ' the Kharidar total. With 10, 200 and 300, the Karshenas fee is 50, and the fixed
            ' Karshenas fee is then added to give its total.
            If Me.txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(Me.txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100
                ' UltraMskPriceKolForoshande is refreshed just above, so this uses the seller
                ' total from this pick.
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            ' Find stays False only when no band starts at or below the amount, such as an amount
            ' under the first band's PriceAz. The boxes have still been written, with a fee of 0.
            If Find = False Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same tiered calculation as the Foroshande picker, but for the Kharidar side. It uses
    ''' ArrayOfListViewKharidar and the Kharidar fee, fixed fee and Ejare fee boxes, and then
    ''' refreshes the Karshenas fee from the two totals.
    ''' </summary>
    Private Sub ClickBtnNerkhKharidar()
        Dim ObjFormNerkhSale As New BasicData.FrmNerkh1
        ObjFormNerkhSale.ISDoubleClickOrEnter = True
        ObjFormNerkhSale.GetSetUserName = GetSetUserName 'این قسمت کاربر وارد شده به سیستم را به فرم بعدی ارسال میکند
        ObjFormNerkhSale.GetSetNewSalId = GetSetNewSalId 'نمایش سال مالی جاری برای فرم بعدی ارسال میشود
        ObjFormNerkhSale.GetSetSV = Me.txtNerkhKharidar.Tag
        If Me.txtNerkhKharidar.Tag IsNot Nothing Then
            ObjFormNerkhSale.GetSetIdGroupNerkh = Me.txtNerkhKharidar.Tag.NerkhGroup.Id
        Else
            ObjFormNerkhSale.GetSetIdGroupNerkh = Nothing
        End If
        ObjFormNerkhSale.ReadOnlyForm = True 'باعث میشود که فرم فقط خواندی باشد
        ObjFormNerkhSale.ShowDialog()
        If ObjFormNerkhSale.Tag IsNot Nothing Then
            Dim NerkhGroup As New SaveItem.PublicNerkhGroupSaveItem
            If TypeOf ObjFormNerkhSale.Tag Is SaveItem.PublicNerkhGroupSaveItem Then
                NerkhGroup = ObjFormNerkhSale.Tag
            ElseIf TypeOf ObjFormNerkhSale.Tag Is Windows.Forms.ListView.SelectedListViewItemCollection Then
                Dim LV As Windows.Forms.ListView.SelectedListViewItemCollection
                LV = ObjFormNerkhSale.Tag
                Dim Obj As SaveItem.PublicNerkhSaveItem = LV(0).Tag
                NerkhGroup = Obj.NerkhGroup
            End If
            ArrayOfListViewKharidar.Clear()
            ArrayOfListViewKharidar = New FindItem().FindNerkh(ConnStr, NerkhGroup.Id)

            Dim Price As Decimal = UltraMskPriceKol.Text
            Dim PriceNerkh As Decimal = 0
            Dim TotalNerkh As Decimal = 0
            Dim Find As Boolean = False
            Dim NerkhSaveItem As New SaveItem.PublicNerkhSaveItem
            Dim NerkhMatch As SaveItem.PublicNerkhSaveItem = Nothing
            For I As Integer = 0 To ArrayOfListViewKharidar.Count - 1
                NerkhSaveItem = ArrayOfListViewKharidar.Item(I)
            Next
            If Price > NerkhSaveItem.PriceTa Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
                Exit Sub
            End If
            For J As Integer = 0 To ArrayOfListViewKharidar.Count - 1
                NerkhSaveItem = ArrayOfListViewKharidar.Item(J)
                If Price >= NerkhSaveItem.PriceAz Then
                    If Price <= NerkhSaveItem.PriceTa Then
                        TotalNerkh = TotalNerkh + (((Price - NerkhSaveItem.PriceAz) * Convert.ToDecimal(NerkhSaveItem.Name)) / 100)
                        If NerkhMatch Is Nothing Then NerkhMatch = NerkhSaveItem
                        Find = True
                    Else
                        TotalNerkh = TotalNerkh + NerkhSaveItem.PriceNerkh
                        Find = True
                    End If
                End If
            Next
            If NerkhMatch IsNot Nothing Then NerkhSaveItem = NerkhMatch
            Me.txtNerkhKharidar.Text = NerkhSaveItem.Name 'نام نرخ خریدار ثبت میشود 
            Me.UltraMskPriceNerkhKharidar.Text = TotalNerkh 'کارمزد نرخ خریدار ثبت میشود 
            Me.txtNerkhKharidar.Tag = NerkhSaveItem 'ابجکت نرخ شناسه خریدار ثبت میشود
            ' The Kharidar total sums its rate fee, its fixed fee and its Ejare fee. The Karshenas
            ' update below reads this new value.
            UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text) + Convert.ToDecimal(UltraMskPriceNerkhKharidarEjare.Text)

            If Me.txtNerkhKarshenas.Tag IsNot Nothing Then
                UltraMskPriceNerkhKarshenas.Text = (Convert.ToDecimal(Me.txtNerkhKarshenas.Text) * (Convert.ToDecimal(UltraMskPriceKolForoshande.Text) + Convert.ToDecimal(UltraMskPriceKolKharidar.Text))) / 100
                UltraMskPriceKolKarshenas.Text = Convert.ToDecimal(UltraMskPriceNerkhKarshenas.Text) + Convert.ToDecimal(UltraMskSabetKarshenas.Text)
            End If
            If Find = False Then
                DialogDescription.Show.InfoMsgBox("نرخي براي  مبلغ قرارداد تعريف نشده است.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the Kharidar rate picker, then recomputes the Kharidar total from whatever the boxes
    ''' hold, even if the dialog was cancelled.
    ''' </summary>
    Private Sub BtnNerkhKharidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhKharidar.Click
        ClickBtnNerkhKharidar()

        ' Unlike the picker, this recompute does not refresh the Karshenas fee, so that fee stays
        ' as the picker last set it.
        UltraMskPriceKolKharidar.Text = Convert.ToDecimal(UltraMskPriceNerkhKharidar.Text) + Convert.ToDecimal(UltraMskSabetKharidar.Text) + Convert.ToDecimal(UltraMskPriceNerkhKharidarEjare.Text)
        If txtNerkhKharidar.Tag IsNot Nothing Then
            Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub


    ''' <summary>
    ''' Runs the Foroshande Ejare fee picker, then recomputes the Foroshande total so it includes
    ''' the new Ejare fee.
    ''' </summary>
    Private Sub BtnNerkhForoshandeEjare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNerkhForoshandeEjare.Click
        ClickBtnNerkhForoshandeEjare()
        UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)
        If txtNerkhForoshandeEjare.Tag IsNot Nothing Then
            Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' The Enter key (character 13) runs the same steps as a click on BtnNerkhForoshandeEjare.
    ''' </summary>
    Private Sub BtnNerkhForoshandeEjare_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnNerkhForoshandeEjare.KeyPress
        If e.KeyChar = ChrW(13) Then
            ClickBtnNerkhForoshandeEjare()
            UltraMskPriceKolForoshande.Text = Convert.ToDecimal(UltraMskPriceNerkhForoshande.Text) + Convert.ToDecimal(UltraMskSabetForooshande.Text) + Convert.ToDecimal(UltraMskPriceNerkhForoshandeEjare.Text)
            If txtNerkhForoshandeEjare.Tag IsNot Nothing Then
                Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmNerkhEjare and applies the chosen fraction to the amount in UltraMskPriceKolEjare.
    ''' The fraction text and the rounded fee go into the boxes, and the band is kept in
    ''' txtNerkhForoshandeEjare.Tag.
    ''' </summary>
    Private Sub ClickBtnNerkhForoshandeEjare()
        Dim ObjFormNerkhEjare As New BasicData.FrmNerkhEjare
        ObjFormNerkhEjare.ISDoubleClickOrEnter = True
        ObjFormNerkhEjare.GetSetUserName = GetSetUserName 'این قسمت کاربر وارد شده به سیستم را به فرم بعدی ارسال میکند
        ObjFormNerkhEjare.GetSetNewSalId = GetSetNewSalId 'نمایش سال مالی جاری برای فرم بعدی ارسال میشود
        ObjFormNerkhEjare.GetSetSV = Me.txtNerkhForoshandeEjare.Tag
        ObjFormNerkhEjare.ShowDialog()
        If ObjFormNerkhEjare.Tag IsNot Nothing Then
            Dim Price As Decimal = UltraMskPriceKolEjare.Text
            Dim LV As Windows.Forms.ListView.SelectedListViewItemCollection = ObjFormNerkhEjare.Tag
            If LV.Count > 0 Then
                Dim ObjNerkhSaveItem As SaveItem.PublicNerkhEjareSaveItem = LV(0).Tag
                ' Kasr is written back onto the object taken from the dialog's row, so that row's
                ' object now carries text such as "1/2".
                ObjNerkhSaveItem.Kasr = ObjNerkhSaveItem.SoratKasr & "/" & ObjNerkhSaveItem.MakhrajKasr
                Me.txtNerkhForoshandeEjare.Text = ObjNerkhSaveItem.Kasr
                ' The fee is Price × SoratKasr / MakhrajKasr, rounded to a whole number. With
                ' 1,000,000 and 1/2 it is 500,000. Decimal Math.Round rounds halves to the even
                ' neighbour, so 2.5 becomes 2, and a MakhrajKasr of zero makes the division throw.
                Me.UltraMskPriceNerkhForoshandeEjare.Text = Math.Round((Price * ObjNerkhSaveItem.SoratKasr) / ObjNerkhSaveItem.MakhrajKasr)

                Me.txtNerkhForoshandeEjare.Tag = ObjNerkhSaveItem
            End If
        End If
    End Sub

End Class
