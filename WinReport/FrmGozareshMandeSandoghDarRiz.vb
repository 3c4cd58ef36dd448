''' <summary>
''' Shows a grid report of debit and credit rows per cashier, read from the view
''' VIEW_Gozaresh_SandoghDaran. On load it reads the connection string, fills the year combo and
''' presets the date and month inputs from the year in GetSetNewSalId. The radio-button handlers
''' enable only the inputs the chosen period mode uses. On preview, both validators run first; then
''' CreatePublicSearch and CreateSerachForPersons build a WHERE filter from the same radio buttons
''' and from the cashier selection kept in txtPersons.Tag. ShowReportPersons passes that filter to
''' FillDt, adds a display date to each row and hands the table, with the CreateColumn layout, to
''' the grid report.
''' </summary>
Public Class FrmGozareshMandeSandoghDarRiz

    ''' <summary>
    ''' Connection string read from the application settings in the Load handler and passed to every
    ''' query, lookup and the report.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSearch As String = ""
    ''' <summary>
    ''' Loader used in the Load handler to fill CmbSal with fiscal years.
    ''' </summary>
    Private cs As New RequireClass.LoadClass.LoadComboSal
    ''' <summary>
    ''' Set by CreatePublicSearch to the name of the radio button that produced the current filter.
    ''' </summary>
    Private FlagString As String = ""
    Private UserName As String = ""
    ''' <summary>
    ''' Menu key passed to the report together with the user name; a caller may replace it through
    ''' GetSetMenuName before the report runs.
    ''' </summary>
    Private MenuName As String = "MenuItem0482"


#Region "GetSet"
    ''' <summary>
    ''' Fiscal year the form opens on. It must be set before the form loads, because the Load
    ''' handler passes it to CreateDefaultItem.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' The setter trims the value, so stray spaces never reach the year lookup or CmbSal.Text.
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
    ''' User name passed both to the cashier picker in ShowPersons and to the report.
    ''' </summary>
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Order matters here: the connection string and the year list must exist before
    ''' CreateDefaultItem looks up the year and sets CmbSal.Text.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        Call RequireClass.OtherClass.CallHelp(sender, Me, "ريزحساب صندوقداران")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        cs.LoadComboForSal(CmbSal, (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub

#Region "radioButton_CheckedChanged"

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being set. Each handler
    ''' therefore acts only when its own button becomes checked, and then enables just the inputs
    ''' its mode reads in CreatePublicSearch and GetDateForReport.
    ''' </summary>
    Private Sub RDSal_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RdSal.CheckedChanged
        If RdSal.Checked = True Then
            CmbSal.Enabled = True
            CmbMah.Enabled = False
            CmbMah1.Enabled = False
            CmbMah2.Enabled = False
            txtDate.Enabled = False
            txtDate1.Enabled = False
            txtDate2.Enabled = False
        End If
    End Sub
    Private Sub RDDate_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RDDate.CheckedChanged
        ' Focus moves to the single date box so typing can start at once.
        If RDDate.Checked = True Then
            txtDate.Enabled = True
            txtDate.Focus()
            CmbSal.Enabled = False
            CmbMah.Enabled = False
            CmbMah1.Enabled = False
            CmbMah2.Enabled = False
            txtDate1.Enabled = False
            txtDate2.Enabled = False
        End If

    End Sub
    Private Sub RdDateBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RdDateBetween.CheckedChanged
        If RdDateBetween.Checked = True Then
            txtDate1.Enabled = True
            txtDate2.Enabled = True
            txtDate1.Focus()
            CmbSal.Enabled = False
            CmbMah.Enabled = False
            CmbMah1.Enabled = False
            CmbMah2.Enabled = False
            txtDate.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' All-months mode filters by year alone, so every period input is disabled.
    ''' </summary>
    Private Sub RdAllMah_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RdAllMah.CheckedChanged
        If RdAllMah.Checked = True Then
            CmbSal.Enabled = False
            CmbMah.Enabled = False
            CmbMah1.Enabled = False
            CmbMah2.Enabled = False
            txtDate.Enabled = False
            txtDate1.Enabled = False
            txtDate2.Enabled = False
        End If
    End Sub
    Private Sub RdMah_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RdMah.CheckedChanged
        If RdMah.Checked = True Then
            CmbMah.Enabled = True
            CmbSal.Enabled = False
            CmbMah1.Enabled = False
            CmbMah2.Enabled = False
            txtDate.Enabled = False
            txtDate1.Enabled = False
            txtDate2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Both month combos are enabled; ValidationPublicData later puts them in order if they are
    ''' reversed.
    ''' </summary>
    Private Sub RdMahBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RdMahBetween.CheckedChanged
        If RdMahBetween.Checked = True Then
            CmbMah1.Enabled = True
            CmbMah2.Enabled = True
            CmbMah.Enabled = False
            CmbSal.Enabled = False
            txtDate.Enabled = False
            txtDate1.Enabled = False
            txtDate2.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Choosing all cashiers locks the selection box and its picker button. txtPersons.Tag is kept,
    ''' but it is ignored, because CreateSerachForPersons and ValidationPersons read it only when
    ''' RDPersonsSelect is checked.
    ''' </summary>
    Private Sub RDPersons_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RDPersons.CheckedChanged
        If RDPersons.Checked = True Then
            txtPersons.Enabled = False
            Me.BtnPersons.Enabled = False
        End If
    End Sub
    Private Sub RDPersonsSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RDPersonsSelect.CheckedChanged
        If RDPersonsSelect.Checked = True Then
            txtPersons.Enabled = True
            Me.BtnPersons.Enabled = True
        End If
    End Sub

#End Region


    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BtnPersons.Click
        ShowPersons(Me.txtPersons)
    End Sub

    ''' <summary>
    ''' CmbSal.SelectedItem.Id is read in every mode, so a year must be selected even when filtering
    ''' by dates. ValidationPublicData may swap reversed date or month ranges, which is why it runs
    ''' before CreatePublicSearch builds any SQL.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BtnPreview.Click
        Me.Cursor = Cursors.WaitCursor
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) = True Then
            If ValidationPersons(CmbSal.SelectedItem.Id, ConnStr) = True Then
                Dim MainSearch As String = CreatePublicSearch(CmbSal.SelectedItem.Id)
                Dim PersonsSearch As String = ""
                PersonsSearch = CreateSerachForPersons(txtPersons)
                If PersonsSearch <> "" Then
                    ' Each part is wrapped in parentheses so the And joins whole conditions; with
                    ' no cashier filter, the period filter is only wrapped.
                    MainSearch = "(" & MainSearch & ") And (" & PersonsSearch & ") "
                Else
                    MainSearch = "(" & MainSearch & ")  "
                End If
                ShowReportPersons(MainSearch, ConnStr, CmbSal.SelectedItem.Id, Me.ProgressBar1)
            End If
        End If

        ' Reset after every preview, whether or not the report ran, so a failed validation leaves
        ' no stale progress.
        Me.ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Builds the report's column layout. _i is a String, and each "_i + 1" converts it to a number
    ''' and back, so the keys run "0", "1" and so on, and Columns(_i) looks columns up by that key.
    ''' Each Tag's ColumnName must match a column selected in FillDt.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim MainLst As New ListView
        Dim _i As String = "-1"
        Dim MainObj As RequireClass.SaveItem.PublicDataTypeForColumn
        _i = _i + 1
        ' The row-number column has no Tag, unlike every data column below.
        MainLst.Columns.Add(_i, "رديف", 60)
        MainLst.Columns(_i).Tag = Nothing

        _i = _i + 1
        MainLst.Columns.Add(_i, "بدهكار", 100)
        MainObj = New RequireClass.SaveItem.PublicDataTypeForColumn
        MainObj.ColumnName = "Bedehkar"
        ' Tag3 copies the header text shown for the column.
        MainObj.Tag3 = MainLst.Columns(_i).Text
        MainObj.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.Moneyql
        MainLst.Columns(_i).Tag = MainObj

        _i = _i + 1
        MainLst.Columns.Add(_i, "بستانكار", 100)
        MainObj = New RequireClass.SaveItem.PublicDataTypeForColumn
        MainObj.ColumnName = "Bestankar"
        MainObj.Tag3 = MainLst.Columns(_i).Text
        MainObj.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.Moneyql
        MainLst.Columns(_i).Tag = MainObj

        _i = _i + 1
        MainLst.Columns.Add(_i, "شماره سند", 100)
        MainObj = New RequireClass.SaveItem.PublicDataTypeForColumn
        MainObj.ColumnName = "IdSanad"
        MainObj.Tag3 = MainLst.Columns(_i).Text
        MainObj.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.Moneyql
        MainLst.Columns(_i).Tag = MainObj

        _i = _i + 1
        MainLst.Columns.Add(_i, "تاريخ سند", 100)
        MainObj = New RequireClass.SaveItem.PublicDataTypeForColumn
        MainObj.ColumnName = "SanadDate2"
        MainObj.Tag3 = MainLst.Columns(_i).Text
        MainObj.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.Str
        MainLst.Columns(_i).Tag = MainObj

        _i = _i + 1
        MainLst.Columns.Add(_i, "كد صندوقدار", 100)
        MainObj = New RequireClass.SaveItem.PublicDataTypeForColumn
        MainObj.ColumnName = "IdCashier"
        MainObj.Tag3 = MainLst.Columns(_i).Text
        MainObj.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.Str
        MainLst.Columns(_i).Tag = MainObj

        _i = _i + 1
        MainLst.Columns.Add(_i, "صندوقدار", 100)
        MainObj = New RequireClass.SaveItem.PublicDataTypeForColumn
        MainObj.ColumnName = "Cashier"
        MainObj.Tag3 = MainLst.Columns(_i).Text
        MainObj.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.Str
        MainLst.Columns(_i).Tag = MainObj

        _i = _i + 1
        MainLst.Columns.Add(_i, "كد كل", 100)
        MainObj = New RequireClass.SaveItem.PublicDataTypeForColumn
        MainObj.ColumnName = "IdKol"
        MainObj.Tag3 = MainLst.Columns(_i).Text
        MainObj.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.Str
        MainLst.Columns(_i).Tag = MainObj

        _i = _i + 1
        MainLst.Columns.Add(_i, "كل", 100)
        MainObj = New RequireClass.SaveItem.PublicDataTypeForColumn
        MainObj.ColumnName = "Kol"
        MainObj.Tag3 = MainLst.Columns(_i).Text
        MainObj.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.Str
        MainLst.Columns(_i).Tag = MainObj

        _i = _i + 1
        MainLst.Columns.Add(_i, "توضيحات", 100)
        MainObj = New RequireClass.SaveItem.PublicDataTypeForColumn
        MainObj.ColumnName = "Description"
        MainObj.Tag3 = MainLst.Columns(_i).Text
        MainObj.DataType = RequireClass.DormeliaEnum.ShareDormeliaEnum.DataType.Str
        MainLst.Columns(_i).Tag = MainObj
        Return MainLst
    End Function

    ''' <summary>
    ''' Header lines for the report: the first is the form caption, the second the period text from
    ''' GetDateForReport.
    ''' </summary>
    Private Function RetReportDesc1() As String
        Return Me.Text
    End Function
    Private Function RetReportDesc2() As String
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function

#Region "Report"
    ''' <summary>
    ''' Loads the rows, fills SanadDate2 with the Persian form of SanadDate, then opens the grid
    ''' report. An empty result still opens the report, and a failed query shows its error.
    ''' </summary>
    Private Sub ShowReportPersons(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try
            Dim Cd As New RequireClass.ClassDateTime
            Dim Dt1 As DataTable
            Dim ResualtBack As RequireClass.ResultBack.PublicResultBackProfessional
            ' Rows come back ordered by IdCashier, so each cashier's entries sit together.
            ResualtBack = FillDt(StrSearch, ConnStr, " ORDER BY IdCashier")
            If ResualtBack.Result = True And ResualtBack.ResultError = False Then
                Dt1 = ResualtBack.Obj
                If Not Dt1 Is Nothing Then
                    Dim _i As Integer
                    For _i = 0 To Dt1.Rows.Count - 1
                        ' The SanadDate2 column exists only because FillDt selects it as an empty
                        ' string.
                        Dt1.Rows(_i).Item("SanadDate2") = Cd.GetshamsiHistory(Dt1.Rows(_i)("SanadDate"))
                        ' AcceptChanges clears the row's modified state after each edit, so the
                        ' table reaches the report with no pending changes.
                        Dt1.AcceptChanges()
                        ' Progress is the share of rows done: with 4 rows it steps through 25, 50,
                        ' 75 and 100.
                        Progress.Value = CInt(((_i + 1) * 100) / Dt1.Rows.Count)
                    Next
                    ShowReport(ConnStr, IdSal, Dt1, CreateColumn(), RetReportDesc1(), RetReportDesc2())
                End If
            ElseIf ResualtBack.ResultError = True Then
                ' Obj holds the exception message that FillDt stored.
                Call DialogDescription.Show.ErrorMsgBox(CStr(ResualtBack.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                Call DialogDescription.Show.InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If
        Catch ex As Exception
            Call DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        Progress.Value = 0
    End Sub

    ''' <summary>
    ''' Opens the grid report for Dt with the given columns and header lines. The report is named
    ''' after the form plus "_Report" and gets the user and menu name. Any exception from building
    ''' or running it is shown as an error message.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            Dim Report As New DormeliaReportGridEX(ConnStr, Dt, Me.Name & "_Report", Me.Text, IdSal, GetSetUserName, GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            Report.Run()

        Catch ex As Exception
            Call DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function
    ''' <summary>
    ''' Runs a SELECT against VIEW_Gozaresh_SandoghDaran with StrSearch as the WHERE clause and
    ''' OrderBy appended. On success, Result is True and Obj holds the filled DataTable. On any
    ''' exception, Result is False, ResultError is True and Obj holds the message text, which
    ''' ShowReportPersons shows.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim DS As New DataSet
        Dim Dt As New DataTable
        Dim DA As New SqlClient.SqlDataAdapter
        Dim Cm As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            ' The command text is set only for a non-empty filter; BtnPreview always passes a
            ' filter wrapped in parentheses, so that path always has one.
            If StrSearch <> "" Then
                Cm.CommandText = "SELECT Bedehkar,Bestankar,IdSanad,SanadDate,IdCashier,Cashier,IdKol,Kol,Description,'' As SanadDate2  FROM dbo.VIEW_Gozaresh_SandoghDaran  Where " & StrSearch & "  " & OrderBy
            End If

            Dt.TableName = "VIEW_Gozaresh_SandoghDaran"
            DS.Tables.Add(Dt)
            DA.SelectCommand = Cm : Cm.Connection = Cn
            Cn.Open()
            DA.Fill(Dt)
            Cn.Close()
            ResultBack.Result = True
            ResultBack.ResultError = False
            ResultBack.Obj = Dt
        Catch ex As Exception
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
        Finally
            ' Closes the connection when the exception came after Open, so a failed fill does not
            ' leave it open.
            If Cn.State = ConnectionState.Open Then Cn.Close()
        End Try
        Return ResultBack
    End Function

    ''' <summary>
    ''' Loads the company record for RequireClass.DesignClass.GetSetIdCoPro and returns its CName,
    ''' or "" when no record is loaded.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        Dim Ma As New RequireClass.CompanyManagement.ManageData(RequireClass.DesignClass.GetSetIdCoPro, ConnStr)
        Dim Mas As RequireClass.SaveItem.PublicSaveCoPro = Ma.LoadSaveItem(Ma.FillDSMain)
        If Not Mas Is Nothing Then
            Return Mas.CName
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Builds the period text for the report's second header line from the same radio buttons as
    ''' CreatePublicSearch. Year mode and all-months mode give the same text. Typed dates pass
    ''' through ClassDateTime.MakoseTarikheShamsi before display.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim Cd As New RequireClass.ClassDateTime
        If RdSal.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf RDDate.Checked = True Then
            Return "در تاريخ " & Cd.MakoseTarikheShamsi(txtDate.Text)
        ElseIf RdDateBetween.Checked = True Then
            Return "از تاريخ " & Cd.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & Cd.MakoseTarikheShamsi(txtDate2.Text)
        ElseIf RdAllMah.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf RdMah.Checked = True Then
            Return "در " & CmbMah.Text & " ماه"
        ElseIf RdMahBetween.Checked = True Then
            Return "از " & CmbMah1.Text & " ماه تا " & CmbMah2.Text & " ماه"
        Else
            Return ""
        End If
    End Function

#End Region

#Region "KeyPress"
    ''' <summary>
    ''' Enter moves focus to the next tab stop, searching nested controls and wrapping around at the
    ''' end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the cashier box opens the picker first and then moves focus on; the button handler
    ''' below does the same.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ShowPersons(Me.txtPersons)
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
    Private Sub BtnPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnPersons.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ShowPersons(Me.txtPersons)
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
#End Region

#Region "ShowPersons"
    ''' <summary>
    ''' Opens the cashier list read-only as a modal picker, which returns its selection in its own
    ''' Tag; nothing changes if that Tag is empty. If a selection is already stored in
    ''' txtPreview.Tag, only an OK answer to the replace question overwrites it.
    ''' </summary>
    Private Sub ShowPersons(ByVal txtPreview As System.Windows.Forms.TextBox)
        Dim Frm As New BasicData.FrmCashier
        Frm.ReadOnlyForm = True
        Frm.GetSetUserName = GetSetUserName
        Frm.ISDoubleClickOrEnter = True
        Frm.ShowDialog()
        If Not Frm.Tag Is Nothing Then
            If Not txtPreview.Tag Is Nothing Then
                Dim Msg As DialogResult
                Msg = DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False)
                If Msg = Windows.Forms.DialogResult.OK Then FillTextPersons(txtPreview, Frm.Tag)
            Else
                FillTextPersons(txtPreview, Frm.Tag)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the selection in Tag for CreateSerachForPersons and lists it in the box as one "Id :
    ''' Fn_LN" line per item, separated by CR LF. Obj is late-bound, so each item's Tag must expose
    ''' Id and Fn_LN at run time.
    ''' </summary>
    Private Sub FillTextPersons(ByVal Txt As Object, ByVal AllSelectedItems As System.Windows.Forms.ListView.SelectedListViewItemCollection)
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        Dim _i As Integer
        Dim Obj As Object
        For _i = 0 To AllSelectedItems.Count - 1
            Obj = AllSelectedItems.Item(_i).Tag
            Txt.Text = Txt.Text & Obj.Id & " : " & Obj.Fn_LN & Chr(13) & Chr(10)
        Next
    End Sub
#End Region

#Region "Function"
    ''' <summary>
    ''' Presets the inputs from fiscal year IdSal. When LoadOneSal succeeds, the single date and the
    ''' range start take the year's StartDay and the range end takes its EndDay; otherwise the date
    ''' boxes keep their text. The month combos are set to their first and twelfth entries either
    ''' way, so each must hold at least twelve items.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim ResualtBack As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(IdSal, ConnStr)
        If ResualtBack.Result = True And ResualtBack.ResultError = False Then
            Dim SalItem As RequireClass.SaveItem.PublicSalSaveItem = ResualtBack.Obj
            Me.txtDate.Text = SalItem.StartDay
            Me.txtDate1.Text = SalItem.StartDay
            Me.txtDate2.Text = SalItem.EndDay
        End If
        Me.CmbMah.SelectedIndex = 0
        Me.CmbMah1.SelectedIndex = 0
        Me.CmbMah2.SelectedIndex = 11
        ' Selects the year in CmbSal by its text.
        Me.CmbSal.Text = IdSal
    End Function

    ''' <summary>
    ''' Builds the period part of the WHERE clause. The first chain handles year and date modes; the
    ''' second If then handles all-months, single-month and month-range modes. When none of those
    ''' three is checked, str keeps the value from the first chain. Typed dates are converted with
    ''' ClassDateTime.miladi before being quoted.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim str As String = ""
        If RdSal.Checked = True Then
            str = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf RDDate.Checked = True Then
            str = "( SanadDate = '" & ((New RequireClass.ClassDateTime).miladi(txtDate.Text)) & "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked = True Then
            str = "( SanadDate >= '" & ((New RequireClass.ClassDateTime).miladi(txtDate1.Text)) & "' And SanadDate <= '" & ((New RequireClass.ClassDateTime).miladi(txtDate2.Text)) & "' )"
            FlagString = "RdDateBetween"
        End If
        If RdAllMah.Checked = True Then
            str = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        Else
            Dim CreateByMah As New RequireClass.ClassDateTime
            If RdMah.Checked = True Then
                ' A single month runs from CreateDateByMonthMinimum to CreateDateByMonthMaximum
                ' for that month index of year IdSal. The range mode takes the minimum from
                ' CmbMah1's month and the maximum from CmbMah2's.
                str = "( SanadDate >= '" & CreateByMah.miladi(CreateByMah.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex)) & "' And  SanadDate <= '" & CreateByMah.miladi(CreateByMah.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"
            ElseIf RdMahBetween.Checked = True Then
                str = "( SanadDate >= '" & CreateByMah.miladi(CreateByMah.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex)) & "' And  SanadDate <= '" & CreateByMah.miladi(CreateByMah.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex)) & "' )"
                FlagString = "RdMahBetween"
            End If
        End If

        ' Every non-empty filter is narrowed to rows with IdKol='100'; when no mode is checked,
        ' the result stays "".
        If str <> "" Then str = " ( " & str & " And IdKol='100' ) "
        Return str
    End Function
    ''' <summary>
    ''' Returns "" unless specific cashiers are chosen. In that case CreateSearch builds an
    ''' IdCashier condition from the selection that FillTextPersons stored in txtPreview.Tag, and
    ''' the result is wrapped in parentheses.
    ''' </summary>
    Private Function CreateSerachForPersons(ByVal txtPreview As System.Windows.Forms.TextBox) As Object
        Dim Str = ""
        If RDPersonsSelect.Checked = True Then
            Str = "(" & (New RequireClass.CreateSearch).CreateSearchBySelectedItemByPublicSaveItemIdString("IdCashier", txtPreview.Tag) & ")"
        End If
        Return Str
    End Function
#End Region

#Region "Validation"
    ''' <summary>
    ''' Checks the date inputs of the active mode in turn, focusing the first bad box and showing
    ''' the reason. Each Exit Function returns the function's implicit result, which is False
    ''' because it is never assigned. Only the final Return passes ReturnValue, which is True on
    ''' that path.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim ReturnValue As Boolean = True
        If RDDate.Checked = True Then
            ' An empty masked box trims to "/  /". In the single-date case this shows a message
            ' and returns False.
            If Trim(txtDate.Text) <> "/  /" Then
                Dim Obj As New RequireClass.ValidationData
                If Obj.ValidData(txtDate.Text) = True Then
                    ' The entered text is compared with MinYearMD and MaxYearMD as strings, so the
                    ' order is by character rather than by parsed date.
                    If txtDate.Text < Obj.MinYearMD Or txtDate.Text > Obj.MaxYearMD Then
                        txtDate.Focus()
                        Call DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & Obj.MinYearMD & " تا " & Obj.MaxYearMD & " باشد.")
                        ReturnValue = False
                        Exit Function
                    End If
                Else
                    txtDate.Focus()
                    Call DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    ReturnValue = False
                    Exit Function
                End If
            Else
                txtDate.Focus()
                Call DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                ReturnValue = False
                Exit Function
            End If
        End If
        If RdDateBetween.Checked = True Then
            If Trim(txtDate1.Text) <> "/  /" Then
                Dim Obj As New RequireClass.ValidationData()
                If Obj.ValidData(txtDate1.Text) = True Then
                    If txtDate1.Text < Obj.MinYearMD Or txtDate1.Text > Obj.MaxYearMD Then
                        txtDate1.Focus()
                        Call DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & Obj.MinYearMD & " تا " & Obj.MaxYearMD & " باشد.")
                        ReturnValue = False
                        Exit Function
                    End If
                Else
                    txtDate1.Focus()
                    Call DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    ReturnValue = False
                    Exit Function
                End If
            Else
                txtDate1.Focus()
                Call DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                ReturnValue = False
                Exit Function
            End If

            If Trim(txtDate2.Text) <> "/  /" Then
                Dim Obj As New RequireClass.ValidationData()
                If Obj.ValidData(txtDate2.Text) = True Then
                    If txtDate2.Text < Obj.MinYearMD Or txtDate2.Text > Obj.MaxYearMD Then
                        txtDate2.Focus()
                        Call DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & Obj.MinYearMD & " تا " & Obj.MaxYearMD & " باشد.")
                        ReturnValue = False
                        Exit Function
                    End If
                Else
                    txtDate2.Focus()
                    Call DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    ReturnValue = False
                    Exit Function
                End If
            Else
                txtDate2.Focus()
                Call DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                ReturnValue = False
                Exit Function
            End If
            ' A reversed range is swapped in the boxes themselves, so CreatePublicSearch and the
            ' report header both see the earlier date first.
            If txtDate1.Text > txtDate2.Text Then
                Dim TempDate As String = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = TempDate
            End If
        End If
        ' The single-month mode needs no check.
        If RdMah.Checked = True Then
        ElseIf RdMahBetween.Checked = True Then
            ' For example, start index 7 and end index 2 become 2 and 7, so the range runs from
            ' the earlier month to the later one.
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                Dim temp As Integer = Me.CmbMah2.SelectedIndex
                Me.CmbMah2.SelectedIndex = Me.CmbMah1.SelectedIndex
                Me.CmbMah1.SelectedIndex = temp
            End If
        End If
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Only the specific-cashier mode is checked. It fails, with a message and focus on txtPersons,
    ''' when no selection has been stored in txtPersons.Tag; every other case returns True.
    ''' </summary>
    Public Function ValidationPersons(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim ReturnValue As Boolean = True
        If RDPersonsSelect.Checked = True Then
            If txtPersons.Tag Is Nothing Then
                Call DialogDescription.Show.ErrorMsgBox("", False, "لطفااشخاص مورد نظر خود را انتخاب نماييد.")
                txtPersons.Focus()
                ReturnValue = False
            Else

            End If
        Else

        End If
        Return ReturnValue
    End Function
#End Region
End Class
