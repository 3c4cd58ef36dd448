' Handles the buyer-details part of the form: context-menu actions that check or uncheck every
' item of a ListView, picker dialogs that fill text boxes, a double-click viewer for attached
' files, and two validation functions run before saving. The pickers and the validators share
' state through control Tags. txtPersons.Tag holds the chosen PublicPersonsSaveItem, while
' txtMantaghe.Tag and txtMelkType.Tag hold the collection of items the dialog returned.
' StaticDataValidation treats a Nothing Tag as a missing field, so a picker must have filled its
' Tag before validation can pass.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports DynamicReport.Builder
Imports RequireClass
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Imports RequireClass.Seperator
Imports System.Drawing

Partial Public Class FrmNewKharid
    Inherits System.Windows.Forms.Form

#Region " property "

#Region "   "

    ''' <summary>
    ''' sender is the menu item, sender.Owner is its context menu, and SourceControl is the control
    ''' the menu was opened on. The member access is late-bound because sender is typed Object. If
    ''' that control is not a ListView, the cast throws and the Catch shows the error instead.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Try
            Dim ListView As ListView = CType(sender.Owner.SourceControl, ListView)
            For i As Int32 = 0 To ListView.Items.Count - 1
                ListView.Items(i).Checked = True
            Next
        Catch ex As Exception
            ' Inside a VB Catch block, Err.Number and Err.Description describe the exception that
            ' was just caught.
            DialogDescription.Show.ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the handler above, but it clears the check on every item.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Try
            Dim ListView As ListView = CType(sender.Owner.SourceControl, ListView)
            For i As Int32 = 0 To ListView.Items.Count - 1
                ListView.Items(i).Checked = False
            Next
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub

#End Region

#Region "   جدول مشخصات خريدار   "

#Region "   شخصيت   "
    
    ''' <summary>
    ''' Opens the persons picker modally and passes the current Tag as its starting selection. The
    ''' dialog returns its choice in its own Tag as a SelectedListViewItemCollection, and Nothing
    ''' there means no choice. With no choice, the form is locked through InActive and all person
    ''' fields and the Tag are cleared, so StaticDataValidation will then stop at the person check.
    ''' </summary>
    Private Sub ClickBtnPerson()
        Dim FrmPersons As New BasicData.FrmPersons
        FrmPersons.ISDoubleClickOrEnter = True
        FrmPersons.GetSetUserName = Me.GetSetUserName
        ' On the first pick txtPersons.Tag is still Nothing, and DirectCast simply passes Nothing
        ' through.
        FrmPersons.GetSetSV = DirectCast(txtPersons.Tag, PublicPersonsSaveItem)
        FrmPersons.ShowDialog()
        If FrmPersons.Tag IsNot Nothing Then
            Active()
            Dim LV As ListView.SelectedListViewItemCollection
            Dim SV As PublicPersonsSaveItem
            '''' All Person
            LV = CType(FrmPersons.Tag, ListView.SelectedListViewItemCollection)
            ' Only the first selected item is used. An empty collection leaves the previous text
            ' and Tag unchanged, although Active() has already run.
            If LV.Count > 0 Then
                SV = DirectCast(LV.Item(0).Tag, PublicPersonsSaveItem)
                txtPersons.Text = SV.FN_LN
                txtPersonsMobil.Text = SV.Mobil
                '''''' Fax
                txtPersonsFax.Text = SV.FaxNumber
                '''''tel
                If SV.TelNumber1 = "" Then
                    TxtPersonsPhone.Text = SV.TelNumber2
                ElseIf SV.TelNumber2 = "" Then
                    TxtPersonsPhone.Text = SV.TelNumber1
                ElseIf SV.TelNumber1 <> "" And SV.TelNumber2 <> "" Then
                    TxtPersonsPhone.Text = SV.TelNumber1 & " , " & SV.TelNumber2
                End If
                TxtAddressPersons.Text = SV.Address
                ' Storing the item here is what marks the person as chosen for
                ' StaticDataValidation.
                txtPersons.Tag = SV

            Else

            End If
            ''''''''''''''''''''''''''''''''''''''''' 
        Else
            InActive()
            txtPersons.Text = ""
            ''''''''''''''''''''''''
            TxtAddressPersons.Text = ""
            txtPersonsMobil.Text = ""
            TxtPersonsPhone.Text = ""
            txtPersonsFax.Text = ""
            txtPersons.Tag = Nothing
            ''''''''''''''''
        End If
    End Sub

    ''' <summary>
    ''' Multi-select picker. Each chosen item becomes one line of the form
    ''' Ostan/Shahr/Mantaghe/Bolvar/Name, and the same items are collected in ArrayOfMantaghe.
    ''' Unlike the person picker, it sends no previous selection and does not call Active or
    ''' InActive.
    ''' </summary>
    Private Sub ClickBtnMantaghe()
        Dim FrmStreet As New BasicData.FrmStreet
        FrmStreet.ISDoubleClickOrEnter = True
        FrmStreet.GetSetUserName = Me.GetSetUserName
        FrmStreet.ShowDialog()
        If FrmStreet.Tag IsNot Nothing Then
            Dim LV As ListView.SelectedListViewItemCollection
            Dim SV As PublicStreetSaveItem
            '''' All street
            Str = ""
            ArrayOfMantaghe.Clear()
            LV = CType(FrmStreet.Tag, ListView.SelectedListViewItemCollection)
            If LV.Count > 0 Then

                ' The loop stops one short so that vbCrLf goes only between entries. Example: with
                ' 3 items, j = 0 and 1 are appended with a line break, and item 2 is appended
                ' after the loop without one.
                For j As Int32 = 0 To LV.Count - 2
                    SV = DirectCast(LV.Item(j).Tag, PublicStreetSaveItem)
                    Str &= SV.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & SV.Bolvar.Mantaghe.Shahr.Name & "/" & SV.Bolvar.Mantaghe.Name & "/" & SV.Bolvar.Name & "/" & SV.Name & vbCrLf
                    ArrayOfMantaghe.Add(SV)
                Next
                ' The last item is reached late-bound through Tag (Object), so a Tag without these
                ' members fails only at run time.
                Str &= LV.Item(LV.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + LV.Item(LV.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Name + "/" + LV.Item(LV.Count - 1).Tag.Bolvar.Mantaghe.Name + "/" + LV.Item(LV.Count - 1).Tag.Bolvar.Name + "/" + LV.Item(LV.Count - 1).Tag.Name
                ArrayOfMantaghe.Add(LV.Item(LV.Count - 1).Tag)
            End If
            ''''''''''
            txtMantaghe.Text = Str
            ' The whole collection is kept, not ArrayOfMantaghe. An empty but non-Nothing
            ' collection still passes StaticDataValidation, because only Nothing is rejected.
            txtMantaghe.Tag = LV
            ''''''''''''''''''''''''''''''''''''''''' 
        Else
            ''''''''''''''''''''''''
            txtMantaghe.Text = ""
            txtMantaghe.Tag = Nothing
            ''''''''''''''''
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as ClickBtnMantaghe, but only the names are joined, with
    ''' SeperatorForFormatMoney between them and none after the last; the items are collected in
    ''' ArrayOfMelkType.
    ''' </summary>
    Private Sub ClickBtnMelkType()
        Dim FrmMelkType As New BasicData.FrmMelkType
        FrmMelkType.ISDoubleClickOrEnter = True
        FrmMelkType.GetSetUserName = Me.GetSetUserName
        FrmMelkType.ShowDialog()
        If FrmMelkType.Tag IsNot Nothing Then
            Dim LV As ListView.SelectedListViewItemCollection
            Dim SV As PublicMelkTypeSaveItem
            Str = ""
            ArrayOfMelkType.Clear()
            LV = CType(FrmMelkType.Tag, ListView.SelectedListViewItemCollection)
            If LV.Count > 0 Then

                For j As Int32 = 0 To LV.Count - 2
                    SV = DirectCast(LV.Item(j).Tag, PublicMelkTypeSaveItem)
                    Str &= SV.Name & SeperatorForFormatMoney
                    ArrayOfMelkType.Add(SV)
                Next
                Str &= LV.Item(LV.Count - 1).Tag.Name
                ArrayOfMelkType.Add(LV.Item(LV.Count - 1).Tag)
            End If
            txtMelkType.Text = Str
            txtMelkType.Tag = LV
        Else
            txtMelkType.Text = ""
            txtMelkType.Tag = Nothing
        End If
    End Sub

    ''''''' Perview

    Public Function ClickOnPerview(ByVal sender As Object) As Boolean
        ' Opens one modal preview per selected item, in selection order, each showing that item's
        ' PIC bytes and its row text; the next one opens only after the previous one closes.
        Dim lv As ListView = CType(sender, ListView)
        For j As Int32 = 0 To lv.SelectedItems.Count - 1
            ''''''''''''''
            '''''''''''''''
            Dim FileSaveItem As FileSaveItem = DirectCast(lv.SelectedItems(j).Tag, FileSaveItem)
            Dim FrmPerviewOnlyImageOfcustomer As New PicPreview.frmPerviewOnlyImageOfCustomer
            FrmPerviewOnlyImageOfcustomer.GetSetFile = FileSaveItem.PIC
            FrmPerviewOnlyImageOfcustomer.GetSetRow = lv.SelectedItems(j).Text
            FrmPerviewOnlyImageOfcustomer.GetSetUserName = Trim(Me.GetSetUserName)
            FrmPerviewOnlyImageOfcustomer.ShowDialog()
        Next
    End Function

    ''' <summary>
    ''' Writes the first selected file to Temp\ViewFile.&lt;FileType&gt; under the application
    ''' folder and opens it through ShellExecuted.RunOnForms. Each double-click reuses the same temp
    ''' name for a given type. Any exception in the inner block falls back to ClickOnPerview, which
    ''' previews every selected item instead.
    ''' </summary>
    Private Sub LVDataMainPic_DoubleClick(sender As System.Object, e As System.EventArgs) Handles LVDataMainPic.DoubleClick
        Try
            Dim LV As ListView = CType(sender, ListView)
            SharedPathFile = ""
            Try
                If LV.SelectedItems.Count > 0 Then
                    Dim FileSaveItem As FileSaveItem = DirectCast(LV.SelectedItems(0).Tag, FileSaveItem)
                    Dim PathFile As String = ""
                    If FileSaveItem.FileType IsNot Nothing AndAlso Trim(FileSaveItem.FileType) <> "" Then
                        PathFile = Application.StartupPath & "\Temp\ViewFile." & FileSaveItem.FileType
                    Else
                        PathFile = Application.StartupPath & "\Temp\ViewFile.jpg"
                        ' This writes "jpg" back into the item stored in the ListView's Tag, so
                        ' later opens of the same item also use jpg.
                        FileSaveItem.FileType = "jpg"
                    End If
                    SharedPathFile = PathFile
                    Dim Soft As String = ""
                    If Trim(FileSaveItem.FileType) = "" Then
                        ClickOnPerview(sender)
                    Else
                        Dim CSSReg As New ScanData.CSSReg
                        Dim ClassFileOperation As New ClassFileOperation
                        ' The file is opened only when SaveFile reports success; a failed save
                        ' ends the handler without a message.
                        If ClassFileOperation.SaveFile(PathFile, FileSaveItem.PIC) Then
                            Soft = CSSReg.RetSof(FileSaveItem.FileType)
                            Dim Result As PublicResultBackProfessional = ShellExecuted.RunOnForms(PathFile, Me, sender)
                        End If
                    End If
                End If
            Catch ex As Exception
                ClickOnPerview(sender)
                ' Makes sure the form is usable again after the fallback preview.
                Me.Enabled = True
            End Try
        Catch ex As Exception
            Me.Enabled = True
        End Try
    End Sub

#End Region

#End Region

#End Region

#Region "   ValidationMainData   "

    ''' <summary>
    ''' Checks txtDate in a fixed order: the masked field is not empty (its empty text is "/  /"),
    ''' ValidationData accepts the date, the period for GetSetNewSalId loads through ConnStr, the
    ''' date lies within that period's StartDay..EndDay, and the period IsActive. The first failure
    ''' shows a message, focuses txtDate and returns False.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim Result As PublicResultBackProfessional
        Dim Str As String = "", Obj As New PublicSalSaveItem
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim Flag As Boolean = True
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''''''' 
        If Trim(txtDate.Text) <> "/  /" Then
            Dim ValidationData As New ValidationData
            If ValidationData.ValidData(Trim(txtDate.Text)) = True Then
                Result = New LoadClass.LoadComboSal().LoadOneSal(Me.GetSetNewSalId, ConnStr)
                ' The load counts as usable only when Result is True and ResultError is False; any
                ' other combination is reported as a database problem.
                If Result.Result = True And Result.ResultError = False Then
                    Obj = DirectCast(Result.Obj, PublicSalSaveItem)
                    ' The bounds are compared as strings, so the order follows characters. This
                    ' matches date order only when all three values use the same zero-padded
                    ' width.
                    If Trim(txtDate.Text) >= Obj.StartDay And Trim(txtDate.Text) <= Obj.EndDay Then
                        If Obj.IsActive = True Then

                        Else
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Flag = False
                            txtDate.Focus()
                        End If
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & Obj.StartDay & " تا " & Obj.EndDay & " مي باشد.")
                        Flag = False
                        txtDate.Focus()
                    End If
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Flag = False
                    txtDate.Focus()
                End If
            Else
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & ValidationData.MinYearMD & " تا " & ValidationData.MaxYearMD & " مي باشد.")
                Flag = False
                txtDate.Focus()
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Flag = False
            txtDate.Focus()

        End If

        Return Flag
    End Function

#End Region

#Region " Validation of Static Function "

    ''' <summary>
    ''' Checks run as one ElseIf chain, so only the first failure is reported. Each failure switches
    ''' to the tab holding that field (tab 0 for the person, tab 1 for the others), focuses the
    ''' field and returns False. The order is: person, Mantaghe, MelkType, bedrooms, both
    ''' infrastructure values, date, then the prices.
    ''' </summary>
    Public Function StaticDataValidation() As Boolean
        
        Dim Flag As Boolean = True

        If txtPersons.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شخص را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(0)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            Me.BtnPersonsProperties.Focus()
            Flag = False
        ElseIf txtMantaghe.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام منطقه را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            txtMantaghe.Focus()
            Flag = False
        ElseIf txtMelkType.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نوع ملك را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            txtMelkType.Focus()
            Flag = False
        ElseIf IsNumeric(UltraMskBedRooms.Text) = False Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تعداد خواب را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            UltraMskBedRooms.Focus()
            Flag = False
        ElseIf IsNumeric(Trim(UltraMskInfrastructureMin.Text)) = False Or Trim(UltraMskInfrastructureMin.Text) = "0.00" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا زيربنا را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            UltraMskInfrastructureMin.Focus()
            Flag = False
        ElseIf IsNumeric(Trim(UltraMskInfrastructureMax.Text)) = False Or Trim(UltraMskInfrastructureMax.Text) = "0.00" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا زيربنا را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            UltraMskInfrastructureMax.Focus()
            Flag = False
        ElseIf Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            txtDate.Focus()
            Flag = False
        Else
            ' Unlike ValidationMainData, the date is not trimmed here and is not checked against
            ' the working period.
            Dim ValidationData As New ValidationData
            If ValidationData.ValidData(txtDate.Text) = False Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & ValidationData.MinYearMD & " و " & ValidationData.MaxYearMD & " ميباشد.")
                Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
                txtDate.Focus()
                Flag = False
            Else
                ' OrElse skips the comparison with 0 when the text is not numeric. If it is
                ' numeric, the text is converted to a number for the comparison. Example: "0" is
                ' rejected, while "1500" moves on to the maximum check.
                If IsNumeric(UltraMskPriceMin.Text) = False OrElse UltraMskPriceMin.Text = 0 Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل توان خريد را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                    Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
                    UltraMskPriceMin.Focus()
                    Flag = False

                ElseIf IsNumeric(UltraMskPriceMax.Text) = False OrElse UltraMskPriceMax.Text = 0 Then
                    DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداكثر توان خريد را به طور صحيح انتخاب كنيد.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                    Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
                    UltraMskPriceMax.Focus()
                    Flag = False
                ElseIf Convert.ToDecimal(UltraMskPriceMax.Text) < Convert.ToDecimal(UltraMskPriceMin.Text) Then
                    DialogDescription.Show.ErrorMsgBox("", False, "حداكثر مبلغ خريد از حداقل مبلغ خريد كمتر مي باشد.لطفا بررسي شود.")
                    Me.UltraTabControl1.ActiveTab = UltraTabControl1.Tabs(1)
                    Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
                    UltraMskPriceMax.Focus()
                    Flag = False
                Else

                End If
            End If

        End If
        Return Flag
    End Function

#End Region

#Region " InActive"

    ''' <summary>
    ''' Disables the price, description, date, picker buttons, specification fields, three panels,
    ''' and the accept and clear buttons. ClickBtnPerson calls it when no person is chosen. The
    ''' person picker button is not in this list.
    ''' </summary>
    Private Sub InActive()
        ''''''' mali
        UltraMskPriceMin.Enabled = False
        UltraMskPriceMax.Enabled = False
        ''''''''' takmil
        txtDesc.Enabled = False
        txtDate.Enabled = False
        BtnMantaghe.Enabled = False
        BtnMelkType.Enabled = False

        ''''''''mashakhasat
        ''''''''''''''''''''
        UltraMskBedRooms.Enabled = False
        UltraMskInfrastructureMin.Enabled = False
        UltraMskInfrastructureMax.Enabled = False
        Panel4.Enabled = False
        Panel6.Enabled = False
        Panel2.Enabled = False
        BtnAccept.Enabled = False
        BtnClear.Enabled = False

    End Sub

#End Region


End Class
