Public Class FrmGozareshMandeKarshenasRiz
    ''' <summary>
    ''' Filled from the configured connection settings when the form loads and passed to every query
    ''' and report call, so it is empty until Load has run.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Used on Load to fill CmbSal with the selectable years.
    ''' </summary>
    Dim cs As New RequireClass.LoadClass.LoadComboSal
    ''' <summary>
    ''' Set by CreatePublicSearch to the name of the radio button whose branch built the period
    ''' filter.
    ''' </summary>
    Dim FlagString As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' Passed to the report through GetSetMenuName; a caller can replace this default before the
    ''' report runs.
    ''' </summary>
    Dim MenuName As String = "MenuItem0442"
    ''' <summary>
    ''' Year id read on Load by CreateDefaultItem, so a caller has to set GetSetNewSalId before the
    ''' form is shown.
    ''' </summary>
    Dim NewSalId As String = ""

    ''' <summary>
    ''' Each setter on this form trims its value, so " 12 " is stored as "12" and later string
    ''' comparisons and SQL text see no padding.
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property

    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Handed to the FrmKarshenas picker and to the report object as the current user.
    ''' </summary>
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

#Region "Form"
    ''' <summary>
    ''' Order matters: ConnStr is read before anything uses it, and CmbSal is filled before
    ''' CreateDefaultItem sets CmbSal.Text to the preset year, which needs the combo to already hold
    ''' its items.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "ريز حساب كارشناسان")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        cs.LoadComboForSal(CmbSal, (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub
#End Region

#Region "Visibled"
    ''' <summary>
    ''' Each period handler acts only when its button becomes checked and then enables just the
    ''' inputs that its branch in CreatePublicSearch and GetDateForReport reads. The button losing
    ''' its check does nothing, because the newly checked one resets every input.
    ''' </summary>
    Private Sub RDSal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdSal.CheckedChanged
        If RdSal.Checked = True Then
            CmbSal.enabled = True
            CmbMah.enabled = False
            CmbMah1.enabled = False
            CmbMah2.enabled = False
            txtDate.enabled = False
            txtDate1.enabled = False
            txtDate2.enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Besides enabling the single date box, focus moves into it so the user can type at once.
    ''' </summary>
    Private Sub RDDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDDate.CheckedChanged
        If RDDate.Checked = True Then
            txtDate.enabled = True
            txtDate.Focus()
            CmbSal.enabled = False
            CmbMah.enabled = False
            CmbMah1.enabled = False
            CmbMah2.enabled = False
            txtDate1.enabled = False
            txtDate2.enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Both range boxes are enabled and focus goes to the start date; txtDate2 stays reachable by
    ''' tabbing.
    ''' </summary>
    Private Sub RdDateBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdDateBetween.CheckedChanged
        If RdDateBetween.Checked = True Then
            txtDate1.enabled = True
            txtDate2.enabled = True
            txtDate1.Focus()
            CmbSal.enabled = False
            CmbMah.enabled = False
            CmbMah1.enabled = False
            CmbMah2.enabled = False
            txtDate.enabled = False
        End If
    End Sub

    ''' <summary>
    ''' All inputs are disabled here, yet the filter for this mode still takes the year from
    ''' CmbSal's current selection.
    ''' </summary>
    Private Sub RdAllMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdAllMah.CheckedChanged
        If RdAllMah.Checked = True Then
            CmbSal.enabled = False
            CmbMah.enabled = False
            CmbMah1.enabled = False
            CmbMah2.enabled = False
            txtDate.enabled = False
            txtDate1.enabled = False
            txtDate2.enabled = False
        End If
    End Sub

    Private Sub RdMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdMah.CheckedChanged
        If RdMah.Checked = True Then
            CmbMah.enabled = True
            CmbSal.enabled = False
            CmbMah1.enabled = False
            CmbMah2.enabled = False
            txtDate.enabled = False
            txtDate1.enabled = False
            txtDate2.enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The two month combos are enabled together; ValidationPublicData later swaps them if the
    ''' start index is after the end index.
    ''' </summary>
    Private Sub RdMahBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdMahBetween.CheckedChanged
        If RdMahBetween.Checked = True Then
            CmbMah1.enabled = True
            CmbMah2.enabled = True
            CmbMah.enabled = False
            CmbSal.enabled = False
            txtDate.enabled = False
            txtDate1.enabled = False
            txtDate2.enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The person radios form a separate choice from the period radios. This one only disables the
    ''' picker; txtPersons.Tag keeps any earlier selection, but CreateSerachForPersons ignores it
    ''' unless RDPersonsSelect is checked.
    ''' </summary>
    Private Sub RDPersons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersons.CheckedChanged
        If RDPersons.Checked = True Then
            txtPersons.enabled = False
            BtnPersons.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Re-enables the text box and the button that open the person picker.
    ''' </summary>
    Private Sub RDPersonsSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersonsSelect.CheckedChanged
        If RDPersonsSelect.Checked = True Then
            txtPersons.enabled = True
            BtnPersons.Enabled = True
        End If
    End Sub
#End Region

#Region "Button"
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the picker; ShowPersons handles the replace-or-keep decision.
    ''' </summary>
    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersons.Click
        ShowPersons(txtPersons)
    End Sub

    ''' <summary>
    ''' Preview flow: validate the period inputs (which can swap reversed ranges in place), validate
    ''' the person choice, build the period filter, AND it with the person filter if any, then query
    ''' and show. CmbSal needs a selected item here, since its Id is read before anything else.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Me.Cursor = Cursors.WaitCursor
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) = True Then
            If ValidationPersons(CmbSal.SelectedItem.Id, ConnStr) = True Then
                Dim StrSearchPublic As String = CreatePublicSearch(CmbSal.SelectedItem.Id)
                Dim StrSerachForPersons As String = ""

                ' Example: a period filter of "( IdSal = 5  And  IdKol='102' )" plus a person
                ' filter "(X)" gives "(( IdSal = 5  And  IdKol='102' )) And ((X)) ".
                StrSerachForPersons = CreateSerachForPersons(txtPersons)
                If StrSerachForPersons <> "" Then
                    StrSearchPublic = "(" + StrSearchPublic + ") And (" + StrSerachForPersons + ") "
                Else
                    StrSearchPublic = "(" + StrSearchPublic + ")  "
                End If
                ShowReportPersons(StrSearchPublic, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)
            End If
        End If
        ' Runs on every path, including failed validation, so the progress bar and cursor are
        ' always reset.
        ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Function"
    ''' <summary>
    ''' Builds the report's column layout. Every column except the row number carries a
    ''' PublicDataTypeForColumn tag whose ColumnName matches a column selected by FillDt, whose Tag3
    ''' repeats the header text and whose DataType sets the formatting class. IntI is a String, so
    ''' "-1" + 1 becomes the number 0, which is stored back as "0". Columns.Add(key, text, width)
    ''' and Columns(IntI) then work through the string-key overloads.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim Lst As New ListView
        Dim PDTC As RequireClass.SaveItem.PublicDataTypeForColumn
        Dim IntI As String = "-1"
        IntI = IntI + 1
        Lst.Columns.Add(IntI, "رديف", 60)
        ' The row-number column has no tag, so it binds to no DataTable column.
        Lst.Columns(IntI).Tag = Nothing
        IntI = IntI + 1
        Lst.Columns.Add(IntI, "بدهكار", 100)

        PDTC = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTC.ColumnName = "Bedehkar"
        PDTC.Tag3 = Lst.Columns(IntI).Text
        PDTC.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.CurrencyDataType2
        Lst.Columns(IntI).Tag = PDTC
        IntI = IntI + 1
        Lst.Columns.Add(IntI, "بستانكار", 100)
        PDTC = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTC.ColumnName = "Bestankar"
        PDTC.Tag3 = Lst.Columns(IntI).Text
        PDTC.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.CurrencyDataType2
        Lst.Columns(IntI).Tag = PDTC
        IntI = IntI + 1
        Lst.Columns.Add(IntI, "شماره سند", 100)
        PDTC = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTC.ColumnName = "Id"
        PDTC.Tag3 = Lst.Columns(IntI).Text
        PDTC.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.CurrencyDataType2
        Lst.Columns(IntI).Tag = PDTC
        IntI = IntI + 1
        ' Binds to SanadDate2, the converted date that ShowReportPersons writes, not to the raw
        ' SanadDate, which gets no column.
        Lst.Columns.Add(IntI, "تاريخ سند", 100)
        PDTC = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTC.ColumnName = "SanadDate2"
        PDTC.Tag3 = Lst.Columns(IntI).Text
        PDTC.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.TextDataType
        Lst.Columns(IntI).Tag = PDTC
        IntI = IntI + 1
        Lst.Columns.Add(IntI, "كد كارشناس", 100)
        PDTC = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTC.ColumnName = "IdKarshenas"
        PDTC.Tag3 = Lst.Columns(IntI).Text
        PDTC.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.TextDataType
        Lst.Columns(IntI).Tag = PDTC
        IntI = IntI + 1
        Lst.Columns.Add(IntI, "كارشناس", 100)
        PDTC = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTC.ColumnName = "Karshenas"
        PDTC.Tag3 = Lst.Columns(IntI).Text
        PDTC.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.TextDataType
        Lst.Columns(IntI).Tag = PDTC
        IntI = IntI + 1
        Lst.Columns.Add(IntI, "كد كل", 100)
        PDTC = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTC.ColumnName = "IdKol"
        PDTC.Tag3 = Lst.Columns(IntI).Text
        PDTC.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.TextDataType
        Lst.Columns(IntI).Tag = PDTC
        IntI = IntI + 1
        Lst.Columns.Add(IntI, "كل", 100)
        PDTC = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTC.ColumnName = "Kol"
        PDTC.Tag3 = Lst.Columns(IntI).Text
        PDTC.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.TextDataType
        Lst.Columns(IntI).Tag = PDTC
        IntI = IntI + 1
        Lst.Columns.Add(IntI, "توضيحات", 100)
        PDTC = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTC.ColumnName = "Description"
        PDTC.Tag3 = Lst.Columns(IntI).Text
        PDTC.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.TextDataType
        Lst.Columns(IntI).Tag = PDTC
        Return Lst
    End Function

    ''' <summary>
    ''' The form caption becomes the first description line of the report.
    ''' </summary>
    Private Function RetReportDesc1() As String
        Return Me.Text
    End Function

    Private Function RetReportDesc2() As String
        ' The heading uses the year picked in CmbSal, the same year the filter uses.
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function

    ''' <summary>
    ''' Fetches the rows sorted by IdKarshenas, writes each row's converted SanadDate into the blank
    ''' SanadDate2 column, advances the progress bar per row, then opens the report with the columns
    ''' from CreateColumn and the two description lines.
    ''' </summary>
    Private Sub ShowReportPersons(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try

            Dim RCD As New RequireClass.ClassDateTime
            Dim Result As RequireClass.ResultBack.PublicResultBackProfessional
            Result = FillDt(StrSearch, ConnStr, " ORDER BY IdKarshenas")
            ' FillDt catches its own exceptions, so a query failure arrives here as ResultError
            ' and its message is shown as an error. An empty but successful result still opens the
            ' report.
            If Result.Result = True And Result.ResultError = False Then
                Dim Dt As DataTable
                Dt = Result.Obj
                ' A successful result with a Nothing table opens no report and shows no message.
                If Not Dt Is Nothing Then
                    For I As Integer = 0 To Dt.Rows.Count - 1
                        Dt.Rows(I).Item("SanadDate2") = RCD.GetshamsiHistory(Dt.Rows(I).Item("SanadDate"))

                        ' Commits each row's edit as soon as it is made, so the table reaches the
                        ' report with no pending changes.
                        Dt.AcceptChanges()
                        ' Example: with 4 rows the bar reads 25, 50, 75 and 100; the division is
                        ' by Rows.Count, which is at least 1 inside the loop.
                        Progress.Value = CInt(((I + 1) * 100) / Dt.Rows.Count)
                    Next
                    ShowReport(ConnStr, IdSal, Dt, CreateColumn, RetReportDesc1, RetReportDesc2)
                End If
            ElseIf Result.ResultError = True Then
                DialogDescription.Show.ErrorMsgBox(CStr(Result.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                DialogDescription.Show.InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        ' Reset once the report call has returned, or after an error was shown.
        Progress.Value = 0
    End Sub

    ''' <summary>
    ''' Wraps the data in a DormeliaReportGridEX named after this form with "_Report" appended,
    ''' along with the caption, year, user, menu name, columns and descriptions, and runs it. Any
    ''' exception is shown in an error dialog instead of being passed on.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            Dim RP As New DormeliaReportGridEX(ConnStr, Dt, Me.Name & "_Report", Me.Text, IdSal, GetSetUserName, GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            RP.Run()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function

    ''' <summary>
    ''' Queries VIEW_Gozaresh_Karshenas with StrSearch pasted verbatim after WHERE and OrderBy after
    ''' it. The constant '' AS SanadDate2 creates the empty string column that ShowReportPersons
    ''' fills. When StrSearch is empty the command text is never set, so Fill throws and the Catch
    ''' returns the message as an error result.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Result As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim DS As New DataSet
        Dim Dt As New DataTable
        Dim SDA As New SqlClient.SqlDataAdapter
        Dim CMD As New SqlClient.SqlCommand
        Dim CQ As New SqlClient.SqlConnection

        Try
            CQ.ConnectionString = ConnStr
            If StrSearch <> "" Then CMD.CommandText = "SELECT Bedehkar,Bestankar,Id,SanadDate,IdKarshenas,Karshenas,IdKol,Kol,Description,'' AS SanadDate2  FROM dbo.VIEW_Gozaresh_Karshenas " & _
                                        " Where " + StrSearch + "  " + OrderBy
            ' The table is named after the view and placed in a DataSet before it is filled.
            Dt.TableName = "VIEW_Gozaresh_Karshenas"
            DS.Tables.Add(Dt)
            SDA.SelectCommand = CMD
            CMD.Connection = CQ
            ' The connection is opened explicitly; if Fill fails, the Finally block closes it.
            CQ.Open()
            SDA.Fill(Dt)
            CQ.Close()
            Result.Result = True
            Result.ResultError = False
            ' Obj holds the DataTable on success and the exception message string on failure, so
            ' callers must check the flags before casting it.
            Result.Obj = Dt
        Catch ex As Exception
            Result.Result = False
            Result.ResultError = True
            Result.Obj = ex.Message
        Finally
            If CQ.State = ConnectionState.Open Then CQ.Close()
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Loads the company record through ManageData for the id in GetSetIdCoPro and returns its
    ''' CName, or "" when no record comes back.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        Dim MD As New RequireClass.CompanyManagement.ManageData(RequireClass.DesignClass.GetSetIdCoPro, ConnStr)
        Dim Item As RequireClass.SaveItem.PublicSaveCoPro = MD.LoadSaveItem(MD.FillDSMain)
        If Not Item Is Nothing Then
            Return Item.CName
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Builds the period phrase for the report heading, one branch per radio button in the same
    ''' order as CreatePublicSearch. RdSal and RdAllMah produce the same text, typed dates go
    ''' through MakoseTarikheShamsi, month modes use the combos' display text, and "" is returned
    ''' when no period button is checked.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim RCD As New RequireClass.ClassDateTime
        If RdSal.Checked = True Then
            Return "در سال مالي " + IdSal
        ElseIf RDDate.Checked = True Then
            Return "در تاريخ " + RCD.MakoseTarikheShamsi(txtDate.Text)
        ElseIf RdDateBetween.Checked = True Then
            Return "از تاريخ " + RCD.MakoseTarikheShamsi(txtDate1.Text) + " تا تاريخ " + RCD.MakoseTarikheShamsi(txtDate2.Text)
        ElseIf RdAllMah.Checked = True Then
            Return "در سال مالي " + IdSal
        ElseIf RdMah.Checked = True Then
            Return "در " + CmbMah.Text + " ماه"
        ElseIf RdMahBetween.Checked = True Then
            Return "از " + CmbMah1.Text + " ماه تا " + CmbMah2.Text + " ماه"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Has no Handles clause, so it runs only for controls attached to it with AddHandler. Enter
    ''' moves focus forward through tab stops, including nested controls, and wraps at the end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Enter in the persons box opens the picker first, then moves focus on.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ShowPersons(txtPersons)
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnPersons.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ShowPersons(txtPersons)
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Shows FrmKarshenas modally as a read-only picker where a double click or Enter selects. The
    ''' chosen items come back in FC.Tag; Nothing there leaves the current selection untouched. When
    ''' a selection already exists, it is replaced only if the user answers OK to the question.
    ''' </summary>
    Private Sub ShowPersons(ByVal txtPreview As TextBox)
        Dim FC As New BasicData.FrmKarshenas
        FC.ReadOnlyForm = True
        FC.GetSetUserName = GetSetUserName
        FC.ISDoubleClickOrEnter = True
        FC.ShowDialog()

        If Not FC.Tag Is Nothing Then
            If txtPreview.Tag Is Nothing Then
                FillTextPersons(txtPreview, FC.Tag)
            Else
                If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = DialogResult.OK Then
                    FillTextPersons(txtPreview, FC.Tag)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the selection collection itself on Txt.Tag, where ValidationPersons and
    ''' CreateSerachForPersons read it, and lists one "Id : Fn_LN" line per item. Example: items
    ''' with Id 7 and 9 give two lines starting "7 : " and "9 : ". Txt and each item's Tag are used
    ''' late-bound.
    ''' </summary>
    Private Sub FillTextPersons(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Dim I As Integer
        Dim Item As Object
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        For I = 0 To AllSelectedItems.Count - 1
            Item = AllSelectedItems(I).Tag
            Txt.Text = Txt.Text & Item.Id & " : " & Item.Fn_LN & vbNewLine
        Next
    End Sub

    ''' <summary>
    ''' Presets the inputs for year IdSal: on a successful load the single date and range start get
    ''' the year's StartDay and the range end its EndDay. Otherwise the date boxes keep their text.
    ''' Month combos are set either way, with the single and start months at the first entry and the
    ''' end month at index 11, so CmbMah2 needs at least 12 items.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim ManageLoadCombo As New RequireClass.LoadClass.LoadComboSal
        Dim Result As RequireClass.ResultBack.PublicResultBackProfessional = ManageLoadCombo.LoadOneSal(IdSal, ConnStr)

        If Result.Result = True And Result.ResultError = False Then
            Dim Item As RequireClass.SaveItem.PublicSalSaveItem = Result.Obj
            txtDate.Text = Item.StartDay
            txtDate1.Text = Item.StartDay
            txtDate2.Text = Item.EndDay
        End If
        CmbMah.SelectedIndex = 0
        CmbMah1.SelectedIndex = 0
        CmbMah2.SelectedIndex = 11
        CmbSal.Text = IdSal
    End Function

    ''' <summary>
    ''' The first block handles the year and typed-date modes. The second block then replaces the
    ''' filter for RdAllMah or for either month mode, with month bounds from
    ''' CreateDateByMonthMinimum/Maximum for year IdSal and the combo index, converted with miladi.
    ''' RdSal puts IdSal into the SQL unquoted while RdAllMah quotes it. Example: IdSal "5" with
    ''' RdSal gives "( IdSal = 5  And  IdKol='102' )".
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim StrSearch As String = ""
        If RdSal.Checked = True Then
            StrSearch = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf RDDate.Checked = True Then
            StrSearch = "( SanadDate = '" & New RequireClass.ClassDateTime().miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked = True Then
            StrSearch = "( SanadDate >= '" & New RequireClass.ClassDateTime().miladi(txtDate1.Text) & "' And SanadDate <= '" & New RequireClass.ClassDateTime().miladi(txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"
        End If

        If RdAllMah.Checked = True Then
            StrSearch = "IdSal = '" + IdSal + "'"
            FlagString = "RdAllMah"
        Else
            Dim RCD As New RequireClass.ClassDateTime
            If RdMah.Checked = True Then
                StrSearch = "( SanadDate >= '" & RCD.miladi(RCD.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex)) & "' And  SanadDate <= '" & RCD.miladi(RCD.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"
            ElseIf RdMahBetween.Checked = True Then
                StrSearch = "( SanadDate >= '" & RCD.miladi(RCD.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex)) & "' And  SanadDate <= '" & RCD.miladi(RCD.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex)) & "' )"
                FlagString = "RdMahBetween"
            End If
        End If


        ' Every non-empty period filter is also limited to IdKol '102'; with no mode checked the
        ' result stays "" and nothing is added.
        If StrSearch <> "" Then StrSearch = "( " & StrSearch & " And  IdKol='102' )"

        Return StrSearch
    End Function

    ''' <summary>
    ''' Returns "" unless RDPersonsSelect is checked, which makes BtnPreview use the period filter
    ''' alone. Otherwise it builds an IdKarshenas condition from the selection stored in
    ''' txtPreview.Tag and wraps it in parentheses.
    ''' </summary>
    Private Function CreateSerachForPersons(ByVal txtPreview As TextBox)
        Dim StrSearch As Object = ""
        If RDPersonsSelect.Checked = True Then
            StrSearch = "(" & New RequireClass.CreateSearch().CreateSearchBySelectedItemByPublicSaveItemIdString("IdKarshenas", txtPreview.Tag) & ")"
        End If
        Return StrSearch
    End Function

    ''' <summary>
    ''' Checks only the inputs of the checked period mode. A date box whose trimmed text is "/  /"
    ''' is rejected, then the date must pass ValidData, then it must lie within
    ''' MinYearMD..MaxYearMD. Each failure focuses the box, shows a message and returns False at
    ''' once, so later checks are skipped.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim Result As Boolean = True
        If RDDate.Checked = True Then
            If Trim(txtDate.Text) <> "/  /" Then
                Dim FirstDay As RequireClass.ValidationData = New RequireClass.ValidationData
                If FirstDay.ValidData(txtDate.Text) = True Then

                    ' The range check compares strings character by character, which orders dates
                    ' correctly only when they share the same fixed-width format as the bounds.
                    If txtDate.Text < FirstDay.MinYearMD Or txtDate.Text > FirstDay.MaxYearMD Then
                        txtDate.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " + FirstDay.MinYearMD + " تا " + FirstDay.MaxYearMD + " باشد.")
                        Result = False
                        Exit Function
                    End If

                Else
                    txtDate.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Result = False
                    Exit Function
                End If
            Else
                txtDate.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Result = False
                Exit Function
            End If

        End If


        If RdDateBetween.Checked = True Then
            If Trim(txtDate1.Text) <> "/  /" Then
                Dim FirstDay As RequireClass.ValidationData = New RequireClass.ValidationData
                If FirstDay.ValidData(txtDate1.Text) = True Then

                    If txtDate1.Text < FirstDay.MinYearMD Or txtDate1.Text > FirstDay.MaxYearMD Then
                        txtDate1.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " + FirstDay.MinYearMD + " تا " + FirstDay.MaxYearMD + " باشد.")
                        Result = False
                        Exit Function
                    End If

                Else
                    txtDate1.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Result = False
                    Exit Function
                End If
            Else
                txtDate1.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Result = False
                Exit Function
            End If
            If Trim(txtDate2.Text) <> "/  /" Then
                Dim EndDay As RequireClass.ValidationData = New RequireClass.ValidationData
                If EndDay.ValidData(txtDate2.Text) = True Then

                    If txtDate2.Text < EndDay.MinYearMD Or txtDate2.Text > EndDay.MaxYearMD Then
                        txtDate2.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " + EndDay.MinYearMD + " تا " + EndDay.MaxYearMD + " باشد.")
                        Result = False
                        Exit Function
                    End If

                Else
                    txtDate2.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Result = False
                    Exit Function
                End If
            Else
                txtDate2.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Result = False
                Exit Function
            End If
            ' A reversed range is swapped in the text boxes themselves, so CreatePublicSearch and
            ' GetDateForReport read the corrected order afterwards.
            If txtDate1.Text > txtDate2.Text Then
                Dim Tmp As String = txtDate1.Text
                txtDate1.Text = txtDate2.Text : txtDate2.Text = Tmp
            End If
        End If


        ' Example: start index 8 and end index 2 become 2 and 8, giving the same span in the
        ' forward direction.
        If RdMahBetween.Checked = True Then
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                Dim I As Integer
                I = CmbMah2.SelectedIndex
                CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                CmbMah1.SelectedIndex = I
            End If
        End If
        Return Result
    End Function

    ''' <summary>
    ''' In select mode a selection must already be stored in txtPersons.Tag by FillTextPersons;
    ''' otherwise the user is asked to pick persons and the preview stops.
    ''' </summary>
    Public Function ValidationPersons(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim Result As Boolean = True
        If RDPersonsSelect.Checked = True Then
            If (txtPersons.Tag Is Nothing) Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفااشخاص مورد نظر خود را انتخاب نماييد.")
                txtPersons.Focus()
                Result = False
            End If
        End If
        Return Result
    End Function
#End Region


End Class
