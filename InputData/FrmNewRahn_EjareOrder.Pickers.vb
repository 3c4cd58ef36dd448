' Supports a property rent-and-deposit order form: it resets inputs, switches panel layouts, runs
' picker dialogs for a person, streets and property types, previews attached files and validates
' the entry date. Each picker opens a modal dialog and reads the dialog's Tag back as a collection
' of selected list items. It copies their values into text boxes and keeps the selection in the
' box's Tag. Streets and property types are also kept in ArrayOfMantaghe and ArrayOfMelkType,
' which the rest of the class shares. ClearData and a cancelled person pick both end with
' InActive, while a chosen person calls Active. ValidationMainData checks the date against the
' current work period loaded from the database.
Imports BasicData
Imports ScanData
Imports PicPreview
Imports WinCreatorComponent
Imports RequireClass
Imports DialogDescription
Partial Public Class FrmNewRahn_EjareOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the form to a blank entry: person and picker text, one bedroom, zero amounts, today's
    ''' date and empty description. It then unchecks every item in ListView1 and in each list view
    ''' held in ArryOfListView. Clear only empties Text, so the Tag of the picker boxes and the
    ''' ArrayOfMantaghe/ArrayOfMelkType lists keep their previous contents.
    ''' </summary>
    Private Sub ClearData()

        txtPersons.Clear()
        txtPersonsFax.Clear()
        txtPersonsMobil.Clear()
        TxtPersonsPhone.Clear()
        TxtAddressPersons.Clear()



        txtMantaghe.Clear()
        txtMelkType.Clear()
        UltraMskBedRooms.Text = 1
        UltraMskInfrastructure.Text = "0.00"
        ' Today's short-date string is converted by ClassDateTime into the Shamsi form that
        ' ValidationMainData later checks.
        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)



        UltraMskPriceEjareMax.Text = "0.00"
        UltraMskPriceEjareMin.Text = "0.00"
        UltraMskPriceRahnMax.Text = "0.00"
        UltraMskPriceRahnMin.Text = "0.00"
        txtDesc.Text = ""

        For i = 0 To ListView1.Items.Count - 1

            ListView1.Items(i).Checked = False
        Next

        ' Each element of ArryOfListView is cast to ListView, so every entry must be a list view.
        For Lv = 0 To ArryOfListView.Count - 1
            Dim List As ListView = ArryOfListView(Lv)
            For j = 0 To List.Items.Count - 1

                List.Items(j).Checked = False
            Next
        Next

        ' Called last, so the form ends in the same state as when no person is selected, matching
        ' the cancel branch of ClickBtnPerson.
        InActive()


    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Panel2 is emptied first so RefreshDataDynamicListViewFacility fills it again from an
        ' empty panel.
        Panel2.Controls.Clear()
        RefreshDataDynamicListViewFacility()
        '''''''' LOADFACLITY
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ''''''PictuerViewSize
        ToolStripMenuItem7.Enabled = True
        ' Shows Panel2 alone, filling the form, and enables ToolStripMenuItem7, whose handler
        ' brings back the combined layout.
        Panel3.Visible = False
        Panel4.Visible = False
        Panel6.Visible = False
        Panel2.Visible = True
        Panel2.Dock = DockStyle.Fill

    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        '''''' GUETS
        Panel3.Visible = False
        ' Hides the other panels and docks Panel4 to fill the form.
        Panel2.Visible = False
        Panel6.Visible = False
        Panel4.Dock = DockStyle.Fill

    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ' Disables itself while the combined layout is shown; ToolStripMenuItem5 enables it again
        ' when a single-panel view is chosen.
        ToolStripMenuItem7.Enabled = False

        ' Combined layout: all four panels visible, Panel2 filling, Panel6 and Panel4 docked at
        ' the bottom.
        Panel3.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel4.Dock = System.Windows.Forms.DockStyle.Bottom

    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'BaseInformation
        Panel3.Visible = True
        Panel2.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel4.Dock = System.Windows.Forms.DockStyle.Bottom

    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'FacilityDetails
        Panel3.Visible = False
        Panel4.Visible = False
        Panel2.Visible = False
        Panel6.Dock = System.Windows.Forms.DockStyle.Fill

    End Sub

    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'PictuerView
        Panel3.Visible = True
        Panel2.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel4.Dock = System.Windows.Forms.DockStyle.Bottom


    End Sub

    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Try
            ' sender is the menu item, its Owner is the context menu, and SourceControl is the
            ' list view that menu was opened on. One menu can therefore check all items of
            ' whichever list view was right-clicked. The late-bound access needs Option Strict
            ' Off, and any failure, such as a non-ListView source, goes to ErrorMsgBox.
            Dim LV As ListView = sender.Owner.SourceControl
            For i = 0 To LV.Items.Count - 1
                LV.Items(i).Checked = True
            Next


        Catch ex As Exception
            ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try

    End Sub
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Try
            ' Uses the same SourceControl lookup as ToolStripMenuItem15, but unchecks every item.
            Dim LV As ListView = sender.Owner.SourceControl
            For i = 0 To LV.Items.Count - 1
                LV.Items(i).Checked = False
            Next


        Catch ex As Exception
            ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try

    End Sub

    Private Sub ClickBtnPerson()
        ' FrmPersons is opened as a picker and receives the current person in txtPersons.Tag. It
        ' returns its choice through its own Tag as a selected-items collection whose first item
        ' carries a PublicPersonsSaveItem.
        Dim FrmSP As New FrmPersons
        FrmSP.ISDoubleClickOrEnter = True
        FrmSP.GetSetUserName = GetSetUserName
        FrmSP.GetSetSV = txtPersons.Tag

        FrmSP.ShowDialog()
        If Not FrmSP.Tag Is Nothing Then
            Active()
            Dim Lv As ListView.SelectedListViewItemCollection = FrmSP.Tag
            ' An empty collection still calls Active but leaves the existing fields unchanged.
            If Lv.Count > 0 Then

                Dim CurrntPerson As SaveItem.PublicPersonsSaveItem = Lv.Item(0).Tag
                txtPersons.Text = CurrntPerson.FN_LN
                txtPersonsMobil.Text = CurrntPerson.Mobil
                txtPersonsFax.Text = CurrntPerson.FaxNumber
                ' Picks the phone text: TelNumber2 when TelNumber1 is empty, which may itself be
                ' empty, and TelNumber1 when only TelNumber2 is empty. With both present they are
                ' joined, so "111" and "222" give "111 , 222".
                If CurrntPerson.TelNumber1 = "" Then
                    TxtPersonsPhone.Text = CurrntPerson.TelNumber2
                ElseIf CurrntPerson.TelNumber2 = "" Then
                    TxtPersonsPhone.Text = CurrntPerson.TelNumber1
                ElseIf CurrntPerson.TelNumber1 <> "" And CurrntPerson.TelNumber2 <> "" Then
                    TxtPersonsPhone.Text = CurrntPerson.TelNumber1 & " , " & CurrntPerson.TelNumber2
                End If


                TxtAddressPersons.Text = CurrntPerson.Address
                ' The stored person is passed back to FrmPersons as GetSetSV on the next pick.
                txtPersons.Tag = CurrntPerson

            Else

            End If
        Else

            ' A dialog closed without a result clears any earlier person and returns the form to
            ' its inactive state.
            InActive()

            txtPersons.Text = ""
            TxtAddressPersons.Text = ""
            txtPersonsMobil.Text = ""
            TxtPersonsPhone.Text = ""
            txtPersonsFax.Text = ""
            txtPersons.Tag = Nothing
        End If
    End Sub

    Private Sub ClickBtnMantaghe()
        ' Builds one "province/city/area/boulevard/street" line per selected street. Every line
        ' except the last ends in vbCrLf. For two streets the loop runs only for i = 0, and the
        ' second line is added after the loop without a break; for one street the loop (0 To -1)
        ' does not run.
        Dim FrmSV As New FrmStreet
        FrmSV.ISDoubleClickOrEnter = True
        FrmSV.GetSetUserName = GetSetUserName
        FrmSV.ShowDialog()
        If Not FrmSV.Tag Is Nothing Then
            ' Str is a class-level field shared with ClickBtnMelkType, so it is reset before each
            ' build.
            Str = ""
            ArrayOfMantaghe.Clear()
            Dim Lv As ListView.SelectedListViewItemCollection = FrmSV.Tag
            If Lv.Count > 0 Then
                For i = 0 To Lv.Count - 2
                    Dim CurrentStreet As SaveItem.PublicStreetSaveItem = Lv.Item(i).Tag

                    Str = Str & CurrentStreet.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & CurrentStreet.Bolvar.Mantaghe.Shahr.Name & "/" & CurrentStreet.Bolvar.Mantaghe.Name & "/" & CurrentStreet.Bolvar.Name & "/" & CurrentStreet.Name & vbCrLf
                    ArrayOfMantaghe.Add(CurrentStreet)

                Next
                ' The last item is reached through its late-bound Tag, so no cast to
                ' PublicStreetSaveItem is made.
                Str = Str & Lv.Item(Lv.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + Lv.Item(Lv.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Name + "/" + Lv.Item(Lv.Count - 1).Tag.Bolvar.Mantaghe.Name + "/" + Lv.Item(Lv.Count - 1).Tag.Bolvar.Name + "/" + Lv.Item(Lv.Count - 1).Tag.Name
                ArrayOfMantaghe.Add(Lv.Item(Lv.Count - 1).Tag)
            End If
            txtMantaghe.Text = Str
            ' The whole selection collection goes into Tag, while ArrayOfMantaghe holds the street
            ' items in selection order.
            txtMantaghe.Tag = Lv
        Else
            ' Cancelling clears only the text and Tag, so ArrayOfMantaghe keeps the earlier
            ' streets.
            txtMantaghe.Text = ""
            txtMantaghe.Tag = Nothing
        End If
    End Sub

    Private Sub ClickBtnMelkType()
        ' Uses the same pattern for property types, joining names with
        ' Seperator.SeperatorForFormatMoney. Names A and B give "A", the separator, then "B" with
        ' nothing after it.
        Dim FrmSV As New FrmMelkType
        FrmSV.ISDoubleClickOrEnter = True
        FrmSV.GetSetUserName = GetSetUserName
        FrmSV.ShowDialog()
        If Not FrmSV.Tag Is Nothing Then
            Str = ""
            ArrayOfMelkType.Clear()
            Dim Lv As ListView.SelectedListViewItemCollection = FrmSV.Tag
            If Lv.Count > 0 Then
                For i = 0 To Lv.Count - 2
                    Dim CurrentMelkType As SaveItem.PublicMelkTypeSaveItem = Lv.Item(i).Tag

                    Str = Str & CurrentMelkType.Name & Seperator.SeperatorForFormatMoney
                    ArrayOfMelkType.Add(CurrentMelkType)

                Next
                Str = Str & Lv.Item(Lv.Count - 1).Tag.Name
                ArrayOfMelkType.Add(Lv.Item(Lv.Count - 1).Tag)
            End If
            txtMelkType.Text = Str
            txtMelkType.Tag = Lv
        Else
            ' As with streets, a cancel leaves ArrayOfMelkType holding the previous selection.
            txtMelkType.Text = ""
            txtMelkType.Tag = Nothing
        End If
    End Sub

    Public Function ClickOnPerview(ByVal sender As Object) As Boolean

        ' Opens one modal preview per selected item, in turn, passing the item's file bytes, its
        ' text as the row and the trimmed user name. Each item's Tag must be a FileSaveItem.
        Dim Lv As ListView = sender

        For i = 0 To Lv.SelectedItems.Count - 1
            Dim CurrentFile As SaveItem.FileSaveItem = Lv.SelectedItems(i).Tag

            Dim FrmPerview As New frmPerviewOnlyImageOfCustomer
            FrmPerview.GetSetFile = CurrentFile.PIC
            FrmPerview.GetSetRow = Lv.SelectedItems(i).Text
            FrmPerview.GetSetUserName = Trim(GetSetUserName)
            FrmPerview.ShowDialog()
        Next

    End Function

    Private Sub LVDataMainPic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVDataMainPic.DoubleClick
        Try
            ' Shows the first selected file. It writes the file to Temp\ViewFile.<type> under the
            ' startup folder, defaulting the type to "jpg" and storing that back on the item. It
            ' then opens the file through ShellExecuted.RunOnForms with this form and the list
            ' view.
            Dim ListView As ListView = sender
            SharedPathFile = ""
            Dim FileName As String

            Try

                If ListView.SelectedItems.Count > 0 Then
                    Dim CurrntFile As SaveItem.FileSaveItem = ListView.SelectedItems(0).Tag
                    FileName = ""
                    If Not CurrntFile.FileType Is Nothing AndAlso Trim(CurrntFile.FileType) <> "" Then

                        ' The same name is reused for every view of a given type, so a "pdf" item
                        ' always overwrites <startup>\Temp\ViewFile.pdf.
                        FileName = Application.StartupPath & "\Temp\ViewFile." & CurrntFile.FileType

                    Else
                        FileName = Application.StartupPath & "\Temp\ViewFile.jpg"
                        CurrntFile.FileType = "jpg"
                    End If

                    ' SharedPathFile records the temp path, and it is reset to empty at the start
                    ' of each double-click.
                    SharedPathFile = FileName

                    Dim FullNameFile As String = ""

                    If Trim(CurrntFile.FileType) = "" Then
                        ClickOnPerview(sender)
                    Else
                        Dim ScanClass As CSSReg = New CSSReg
                        Dim FileOperation As New RequireClass.ClassFileOperation

                        ' The file is opened only when SaveFile reports success; otherwise nothing
                        ' is shown.
                        If FileOperation.SaveFile(FileName, CurrntFile.PIC) Then
                            FullNameFile = ScanClass.RetSof(CurrntFile.FileType)
                            Dim Result As RequireClass.ResultBack.PublicResultBackProfessional = RequireClass.ShellExecuted.RunOnForms(FileName, Me, sender)
                        End If
                    End If

                End If

            Catch ex As Exception
                ' Any failure in saving or opening falls back to the built-in preview dialog.
                ClickOnPerview(sender)
                Me.Enabled = True
            End Try

        Catch ex As Exception
            ' Re-enabling the form in both handlers means an error cannot leave it disabled.
            Me.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' Checks txtDate in order: that it was entered, that ValidData accepts it, that the period
    ''' GetSetNewSalId loads from ConnStr, that the date lies within StartDay to EndDay, and that
    ''' the period is active. Only the first failing check shows a message and focuses txtDate. The
    ''' function returns False on any failure and True when all checks pass.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim ErrMsg As String = ""

        Dim SalItem As New RequireClass.SaveItem.PublicSalSaveItem
        Dim Result As Boolean = True

        ' "/  /" is the masked date box's text when no digits have been typed.
        If Trim(txtDate.Text) <> "/  /" Then
            Dim ValData As New RequireClass.ValidationData
            If ValData.ValidData(Trim(txtDate.Text)) Then

                Dim CheckExistNewSal As RequireClass.ResultBack.PublicResultBackProfessional = (New RequireClass.LoadClass.LoadComboSal).LoadOneSal(GetSetNewSalId, ConnStr)

                ' The loaded period is used only when the load succeeded and no error was flagged.
                If CheckExistNewSal.Result And Not CheckExistNewSal.ResultError Then
                    SalItem = CheckExistNewSal.Obj

                    ' The trimmed date is a String, so when StartDay and EndDay are strings the
                    ' test is a text comparison. It matches date order only for one zero-padded
                    ' year/month/day layout, for example "1399/05/10" falling between "1399/01/01"
                    ' and "1399/12/29".
                    If Trim(txtDate.Text) >= SalItem.StartDay And Trim(txtDate.Text) <= SalItem.EndDay Then
                        If SalItem.IsActive = False Then
                            ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Result = False
                            txtDate.Focus()

                        Else

                        End If
                    Else
                        ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & SalItem.StartDay & " تا " & SalItem.EndDay & " مي باشد.")
                        Result = False
                        txtDate.Focus()

                    End If
                Else
                    ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Result = False
                    txtDate.Focus()

                End If
            Else
                ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & ValData.MinYearMD & " تا " & ValData.MaxYearMD & " مي باشد.")
                Result = False
                txtDate.Focus()


            End If

        Else
            ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Result = False
            txtDate.Focus()


        End If
        Return Result
    End Function

End Class
