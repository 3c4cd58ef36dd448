Imports System.Data.SqlClient
''' <summary>
''' Windows form for a per-expert balance report. The user picks one period option and, optionally,
''' specific experts. The preview button validates the choices, builds a SQL filter from them, loads
''' the grouped debit and credit sums, works out each row's balance and hands the table to
''' CssReportGridEX.
''' </summary>
Public Class FrmGozareshMandeKarshenas
    ''' <summary>
    ''' Filled once in the Load handler and then passed to validation, FillDt and the report, so
    ''' nothing here may query the database before Load has run.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Used only in the Load handler, to fill CmbSal with the financial years.
    ''' </summary>
    Dim cs As New RequireClass.LoadClass.LoadComboSal
    ''' <summary>
    ''' Set by CreatePublicSearch to the name of the period option whose filter it built last.
    ''' </summary>
    Dim FlagString As String = ""
    ''' <summary>
    ''' Trimmed on set. The Load handler reads it to prefill the dates and CmbSal, so the caller
    ''' must set it before the form is shown.
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Dim NewSalId As String = ""

    ''' <summary>
    ''' Trimmed on set and passed through to CssReportGridEX together with the user name.
    ''' </summary>
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Default menu key for this report; the caller may override it through GetSetMenuName before
    ''' showing the form.
    ''' </summary>
    Dim MenuName As String = "MenuItem0441"
    ''' <summary>
    ''' Passed both to the expert picker in ShowPersons and to CssReportGridEX in ShowReport.
    ''' </summary>
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
    Dim UserName As String = ""
    ''' <summary>
    ''' Order matters: ConnStr must be read before CreateDefaultItem uses it. CmbSal must be filled
    ''' before CreateDefaultItem sets its Text to the starting year.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "مانده حساب كارشناسان")
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        cs.LoadComboForSal(CmbSal, (New WinAppXml.ProjectSecurity.ConfigConnection()).GetSettings().AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub
    ''' <summary>
    ''' Each period handler acts only when its option becomes checked, because the option losing its
    ''' check raises the same event. It enables only the inputs its option uses and disables every
    ''' other period input, so stale values in disabled boxes are ignored by CreatePublicSearch.
    ''' </summary>
    Private Sub RDSal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdSal.CheckedChanged
        If RdSal.Checked Then
            CmbSal.Enabled = True
            CmbMah.Enabled = False
            CmbMah1.Enabled = False
            CmbMah2.Enabled = False
            txtDate.Enabled = False
            txtDate1.Enabled = False
            txtDate2.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' Gives focus to the single date box so the user can type at once.
    ''' </summary>
    Private Sub RDDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDDate.CheckedChanged
        If RDDate.Checked Then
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
    ''' <summary>
    ''' Enables both range boxes and focuses the first one; ValidationPublicData later checks both
    ''' boxes and swaps them if they are reversed.
    ''' </summary>
    Private Sub RdDateBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles RdDateBetween.CheckedChanged
        If RdDateBetween.Checked Then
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
    ''' Disables every period input, because CreatePublicSearch filters this option by the selected
    ''' year alone.
    ''' </summary>
    Private Sub RdAllMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles RdAllMah.CheckedChanged
        If RdAllMah.Checked Then
            CmbSal.Enabled = False
            CmbMah.Enabled = False
            CmbMah1.Enabled = False
            CmbMah2.Enabled = False
            txtDate.Enabled = False
            txtDate1.Enabled = False
            txtDate2.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Enables only the single month combo; CreatePublicSearch turns its SelectedIndex into that
    ''' month's first and last day of the selected year.
    ''' </summary>
    Private Sub RdMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles RdMah.CheckedChanged
        If RdMah.Checked Then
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
    ''' Enables both month combos; ValidationPublicData swaps their indexes if the first is after
    ''' the second.
    ''' </summary>
    Private Sub RdMahBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles RdMahBetween.CheckedChanged
        If RdMahBetween.Checked Then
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
    ''' Disables the picker but leaves txtPersons.Tag as it is; the earlier selection is ignored
    ''' because CreateSerachForPersons checks only RDPersonsSelect.
    ''' </summary>
    Private Sub RDPersons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersons.CheckedChanged
        If RDPersons.Checked Then
            txtPersons.Enabled = False
            BtnPersons.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Re-enables the picker; any earlier selection kept in txtPersons.Tag becomes active again.
    ''' </summary>
    Private Sub RDPersonsSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersonsSelect.CheckedChanged
        If RDPersonsSelect.Checked Then
            txtPersons.Enabled = True
            BtnPersons.Enabled = True
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the expert picker; the chosen experts end up in txtPersons.Tag for
    ''' CreateSerachForPersons.
    ''' </summary>
    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersons.Click
        ShowPersons(txtPersons)
    End Sub


    ''' <summary>
    ''' Preview flow: validate the period inputs, then the expert selection, build the period
    ''' filter, add the expert filter, and report. For example, with RdSal on year 1390 and no
    ''' expert filter, the final filter is "(( IdSal = 1390  And  IdKol='102' )) ".
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Me.Cursor = Cursors.WaitCursor
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) Then
            If ValidationPersons(CmbSal.SelectedItem.Id, ConnStr) Then
                Dim PublicSearch As String = CreatePublicSearch(CmbSal.SelectedItem.Id)
                Dim StrSearchForPersons As String = ""
                StrSearchForPersons = CreateSerachForPersons(txtPersons)
                ' An empty expert filter means all experts, so only the period filter is kept.
                If StrSearchForPersons <> "" Then
                    PublicSearch = "(" + PublicSearch + ") And (" + StrSearchForPersons + ") "
                Else
                    PublicSearch = "(" + PublicSearch + ") "
                End If

                ShowReportPersons(PublicSearch, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)

            End If
        End If
        ' Runs on every path, including failed validation, so the bar and cursor are always reset.
        ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds a ListView that only describes the report's columns. Each column's Tag carries the
    ''' DataTable column name that FillDt returns and whether it is numeric or string. The first
    ''' column is a row counter, so its Tag is Nothing and it has no data column behind it.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim lst As New ListView
        Dim KeyForHeadColumn As String = "-1"
        Dim ColumnClass As RequireClass.SaveItem.PublicDataTypeForColumn
        ' The key is kept as a string and round-tripped through CInt. It starts at "-1", so the
        ' first key is "0", and the nine columns get keys "0" to "8", which are used to look each
        ' column up again.
        KeyForHeadColumn = CInt(KeyForHeadColumn) + 1
        lst.Columns.Add(KeyForHeadColumn, "رديف", 60)
        lst.Columns(KeyForHeadColumn).Tag = Nothing

        KeyForHeadColumn = CInt(KeyForHeadColumn) + 1
        lst.Columns.Add(KeyForHeadColumn, "بدهكار", 100)
        ColumnClass = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnClass.ColumnName = "Bedehkar"
        ColumnClass.Tag3 = lst.Columns(KeyForHeadColumn).Text
        ColumnClass.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Numeric
        lst.Columns(KeyForHeadColumn).Tag = ColumnClass

        KeyForHeadColumn = CInt(KeyForHeadColumn) + 1
        lst.Columns.Add(KeyForHeadColumn, "بستانكار", 100)
        ColumnClass = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnClass.ColumnName = "Bestankar"
        ColumnClass.Tag3 = lst.Columns(KeyForHeadColumn).Text
        ColumnClass.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Numeric
        lst.Columns(KeyForHeadColumn).Tag = ColumnClass

        KeyForHeadColumn = CInt(KeyForHeadColumn) + 1
        lst.Columns.Add(KeyForHeadColumn, "كد كارشناس", 100)
        ColumnClass = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnClass.ColumnName = "IdKarshenas"
        ColumnClass.Tag3 = lst.Columns(KeyForHeadColumn).Text
        ColumnClass.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
        lst.Columns(KeyForHeadColumn).Tag = ColumnClass

        KeyForHeadColumn = CInt(KeyForHeadColumn) + 1
        lst.Columns.Add(KeyForHeadColumn, "كارشناس", 100)
        ColumnClass = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnClass.ColumnName = "Karshenas"
        ColumnClass.Tag3 = lst.Columns(KeyForHeadColumn).Text
        ColumnClass.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
        lst.Columns(KeyForHeadColumn).Tag = ColumnClass


        KeyForHeadColumn = CInt(KeyForHeadColumn) + 1
        lst.Columns.Add(KeyForHeadColumn, "كد كل", 100)
        ColumnClass = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnClass.ColumnName = "IdKol"
        ColumnClass.Tag3 = lst.Columns(KeyForHeadColumn).Text
        ColumnClass.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
        lst.Columns(KeyForHeadColumn).Tag = ColumnClass

        KeyForHeadColumn = CInt(KeyForHeadColumn) + 1
        lst.Columns.Add(KeyForHeadColumn, "كل", 100)
        ColumnClass = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnClass.ColumnName = "Kol"
        ColumnClass.Tag3 = lst.Columns(KeyForHeadColumn).Text
        ColumnClass.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
        lst.Columns(KeyForHeadColumn).Tag = ColumnClass


        KeyForHeadColumn = CInt(KeyForHeadColumn) + 1
        lst.Columns.Add(KeyForHeadColumn, "مانده بدهكار", 100)
        ColumnClass = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnClass.ColumnName = "MandeBed"
        ColumnClass.Tag3 = lst.Columns(KeyForHeadColumn).Text
        ColumnClass.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Numeric
        lst.Columns(KeyForHeadColumn).Tag = ColumnClass


        KeyForHeadColumn = CInt(KeyForHeadColumn) + 1
        lst.Columns.Add(KeyForHeadColumn, "مانده بستنكار", 100)
        ColumnClass = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnClass.ColumnName = "MandeBes"
        ColumnClass.Tag3 = lst.Columns(KeyForHeadColumn).Text
        ColumnClass.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Numeric
        lst.Columns(KeyForHeadColumn).Tag = ColumnClass
        Return lst
    End Function

    ''' <summary>
    ''' Returns the form caption, used as the first description line of the report.
    ''' </summary>
    Private Function RetReportDesc1() As String
        Return Text
    End Function
    ''' <summary>
    ''' Returns the period text from GetDateForReport for the year selected in CmbSal.
    ''' </summary>
    Private Function RetReportDesc2() As String
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function
    ''' <summary>
    ''' Loads the grouped rows, fills in the two balance columns row by row while advancing the
    ''' progress bar, and shows the report. Load errors, an empty result and exceptions each get
    ''' their own message box.
    ''' </summary>
    Private Sub ShowReportPersons(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try
            Dim Tm As New RequireClass.ClassDateTime
            ' Rows are sorted by expert code, so all of one expert's accounts appear together in
            ' the report.
            Dim ResultBackData As RequireClass.ResultBack.PublicResultBackProfessional = FillDt(StrSearch, ConnStr, " ORDER BY IdKarshenas")
            ' FillDt sets Result True only on success. Result False without an error falls through
            ' to the "nothing found" message.
            If ResultBackData.Result = True And ResultBackData.ResultError = False Then

                Dim Dt As DataTable = CType(ResultBackData.Obj, DataTable)
                If Not Dt Is Nothing Then
                    For i As Integer = 0 To Dt.Rows.Count - 1
                        ' Only one balance column gets the difference; the other is zeroed. For
                        ' example, Bedehkar 500 and Bestankar 300 give MandeBed 200 and MandeBes
                        ' 0. Equal sums zero both columns.
                        If Dt.Rows(i).Item("Bedehkar") > Dt.Rows(i).Item("Bestankar") Then
                            Dt.Rows(i).Item("MandeBed") = Dt.Rows(i).Item("Bedehkar") - Dt.Rows(i).Item("Bestankar")
                            Dt.Rows(i).Item("MandeBes") = 0
                        ElseIf Dt.Rows(i).Item("Bedehkar") < Dt.Rows(i).Item("Bestankar") Then
                            Dt.Rows(i).Item("MandeBes") = Dt.Rows(i).Item("Bestankar") - Dt.Rows(i).Item("Bedehkar")
                            Dt.Rows(i).Item("MandeBed") = 0
                        ElseIf Dt.Rows(i).Item("Bedehkar") = Dt.Rows(i).Item("Bestankar") Then
                            Dt.Rows(i).Item("MandeBes") = 0
                            Dt.Rows(i).Item("MandeBed") = 0
                        End If
                        ' Marks the row's edits as unchanged, so the table reaches the report with
                        ' no pending changes.
                        Dt.AcceptChanges()
                        ' Percentage of rows done. For example, with 4 rows, after the first row
                        ' it is (1*100)/4 = 25, and after the last it is 100.
                        Progress.Value = CInt(((i + 1) * 100) / Dt.Rows.Count)
                    Next
                    ' CreateColumn and the two description functions are called here, so the
                    ' period text reflects the radio options as they are at this moment.
                    ShowReport(ConnStr, IdSal, Dt, CreateColumn, RetReportDesc1, RetReportDesc2)
                End If
            ElseIf ResultBackData.ResultError = True Then
                DialogDescription.Show.ErrorMsgBox(CStr(ResultBackData.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                DialogDescription.Show.InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        Progress.Value = 0
    End Sub

    ''' <summary>
    ''' Builds a CssReportGridEX from the table, the column description, the user, the menu key and
    ''' the two description lines, and runs it. The report is named after the form name plus
    ''' "_Report". Any exception is shown in a message box.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            Dim Report As New CssReportGridEX(ConnStr, Dt, Name & "_Report", Text, IdSal, GetSetUserName, GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            Report.Run()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function

    ''' <summary>
    ''' Runs the grouped query and reports the outcome in a PublicResultBackProfessional. On
    ''' success, Obj is the filled DataTable. On failure, Result is False, ResultError is True and
    ''' Obj holds the exception message. An empty StrSearch leaves the command text empty, so Fill
    ''' fails and the error path is taken.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim result As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim MainDs As New DataSet()
        Dim MainDt As New DataTable()
        Dim MainDa As New SqlDataAdapter()
        Dim Cmd As New SqlCommand()
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr

            If StrSearch <> "" Then
                ' Sums are grouped per expert and account. MandeBed and MandeBes come back as
                ' numeric zeros, so the table already has columns that ShowReportPersons can write
                ' into. OrderBy is appended after GROUP BY, so it must start with a space and
                ' "ORDER BY".
                Cmd.CommandText = "SELECT SUM(Bedehkar)AS Bedehkar,SUM(Bestankar)AS Bestankar,IdKarshenas,Karshenas,IdKol,Kol,Convert(numeric(18,0),0) AS MandeBed,Convert(numeric(18,0),0) AS MandeBes  " & _
                    " FROM dbo.VIEW_Gozaresh_Karshenas " & _
                    " Where " & StrSearch & " GROUP BY IdKarshenas,Karshenas,IdKol,Kol " + OrderBy
            End If

            ' The table is put in a DataSet and given the view's name before it is filled.
            MainDt.TableName = "VIEW_Gozaresh_Karshenas"
            MainDs.Tables.Add(MainDt)
            MainDa.SelectCommand = Cmd
            Cmd.Connection = Cnn
            ' The connection is opened explicitly and closed right after Fill; the Finally block
            ' closes it if an exception left it open.
            Cnn.Open()
            MainDa.Fill(MainDt)
            Cnn.Close()
            result.Result = True
            result.ResultError = False
            result.Obj = MainDt
        Catch ex As Exception
            result.Result = False
            result.ResultError = True
            result.Obj = ex.Message
        Finally
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Loads the company record for RequireClass.DesignClass.GetSetIdCoPro and returns its CName,
    ''' or an empty string when no record is loaded.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        Dim RCo As New RequireClass.CompanyManagement.ManageData(RequireClass.DesignClass.GetSetIdCoPro, ConnStr)
        Dim PubSaveItem As RequireClass.SaveItem.PublicSaveCoPro = RCo.LoadSaveItem(RCo.FillDSMain())
        If Not PubSaveItem Is Nothing Then
            Return PubSaveItem.CName
        End If
        Return ""

    End Function

    ''' <summary>
    ''' Builds the period phrase for the report header. The first checked option, in the order
    ''' tested, decides the text, and an empty string is returned if none is checked. Both year
    ''' options give the same phrase.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim RDateTime As New RequireClass.ClassDateTime
        If RdSal.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf RDDate.Checked = True Then
            ' The typed date goes through MakoseTarikheShamsi before it is placed in the text.
            Return "در تاريخ " & RDateTime.MakoseTarikheShamsi(txtDate.Text) & ""
        ElseIf RdDateBetween.Checked = True Then
            Return "از تاريخ " & RDateTime.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & RDateTime.MakoseTarikheShamsi(txtDate2.Text) & ""
        ElseIf RdAllMah.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf RdMah.Checked = True Then
            ' Month options use the combos' display text, not their indexes as CreatePublicSearch
            ' does.
            Return "در " & CmbMah.Text & " ماه"
        ElseIf RdMahBetween.Checked = True Then
            Return "از " & CmbMah1.Text & " ماه تا " & CmbMah2.Text & " ماه"
        Else
            Return ""
        End If
    End Function


    ''' <summary>
    ''' On Enter, moves focus to the next tab-stop control, searching nested controls and wrapping
    ''' past the last one.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), _
                                  True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Enter in the expert box opens the picker first and then moves focus on.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        If e.KeyChar = Chr(13) Then
            ShowPersons(txtPersons)
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), _
                               True, True, True, True)
        End If
    End Sub

    Private Sub BtnPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnPersons.KeyPress
        If e.KeyChar = Chr(13) Then
            ShowPersons(txtPersons)
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), _
                               True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmKarshenas modally in read-only selection mode. The chosen items come back in its
    ''' Tag, and Nothing there means nothing was chosen. If a selection already exists, it is
    ''' replaced only if the user confirms; otherwise the old one stays.
    ''' </summary>
    Private Sub ShowPersons(ByVal txtPreview As TextBox)
        Dim Frm As New BasicData.FrmKarshenas
        Frm.ReadOnlyForm = True
        Frm.GetSetUserName = GetSetUserName
        Frm.ISDoubleClickOrEnter = True
        Frm.ShowDialog()
        If Not Frm.Tag Is Nothing Then
            If Not txtPreview.Tag Is Nothing Then
                If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                    FillTextPersons(txtPreview, CType(Frm.Tag, Windows.Forms.ListView.SelectedListViewItemCollection))
                End If
            Else
                FillTextPersons(txtPreview, CType(Frm.Tag, Windows.Forms.ListView.SelectedListViewItemCollection))
            End If
        End If
    End Sub
    ''' <summary>
    ''' The target is late-bound. Its Tag keeps the whole selected-items collection for
    ''' CreateSerachForPersons, and its text lists one "Id : FN_LN" line per item. Each item's own
    ''' Tag must expose Id and FN_LN.
    ''' </summary>
    Private Sub FillTextPersons(ByVal Txt As Object, ByVal AllSelectedItems As Windows.Forms.ListView.SelectedListViewItemCollection)
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        For i As Integer = 0 To AllSelectedItems.Count - 1
            Dim FirstNameAndLastName As Object = AllSelectedItems.Item(i).Tag
            Txt.Text = Txt.Text & FirstNameAndLastName.Id & " : " & FirstNameAndLastName.FN_LN & vbNewLine
        Next
    End Sub

    ''' <summary>
    ''' Prefills the three date boxes with the start and end days of the given year when that year
    ''' loads without error. The month combos are set to 0, 0 and 11 in any case, so they must hold
    ''' at least twelve items.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim ResultSal As RequireClass.ResultBack.PublicResultBackProfessional = (New RequireClass.LoadClass.LoadComboSal).LoadOneSal(IdSal, ConnStr)
        If ResultSal.Result And ResultSal.ResultError = False Then
            Dim SaveSal As RequireClass.SaveItem.PublicSalSaveItem = CType(ResultSal.Obj, RequireClass.SaveItem.PublicSalSaveItem)
            txtDate.Text = SaveSal.StartDay
            txtDate1.Text = SaveSal.StartDay
            txtDate2.Text = SaveSal.EndDay
        End If
        CmbMah.SelectedIndex = 0
        CmbMah1.SelectedIndex = 0
        CmbMah2.SelectedIndex = 11
        ' Sets the year combo by text, so it shows the starting year.
        CmbSal.Text = IdSal
    End Function
    ''' <summary>
    ''' Two separate If blocks run in turn. The first handles the year and date options. The second
    ''' overrides it when the all-months or a month option is checked. With none of these checked,
    ''' the result is empty. RdSal puts the year unquoted, while RdAllMah quotes it.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String

        Dim PublicSearch As String = ""


        If RdSal.Checked Then
            PublicSearch = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"

        ElseIf RDDate.Checked Then
            ' The typed date goes through miladi before it is compared with SanadDate.
            PublicSearch = "( SanadDate = '" + New RequireClass.ClassDateTime().miladi(txtDate.Text) + "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked Then
            PublicSearch = "( SanadDate >= '" + New RequireClass.ClassDateTime().miladi(txtDate1.Text) + "' And " + _
                "SanadDate <= '" + New RequireClass.ClassDateTime().miladi(txtDate2.Text) + "' )"
            FlagString = "RdDateBetween"
        End If


        If RdAllMah.Checked Then
            PublicSearch = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"

        Else
            Dim RD As New RequireClass.ClassDateTime
            If RdMah.Checked Then
                ' The month's bounds come from the combo index and the year. For example, index 0
                ' spans CreateDateByMonthMinimum(IdSal, 0) to CreateDateByMonthMaximum(IdSal, 0),
                ' both passed through miladi.
                PublicSearch = "( SanadDate >= '" + RD.miladi(RD.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex)) + "' And  " + _
                    "SanadDate <= '" + RD.miladi(RD.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex)) + "' )"
                FlagString = "RdMah"

            ElseIf RdMahBetween.Checked Then
                ' The range runs from the first month's minimum day to the second month's maximum
                ' day; ValidationPublicData has already put the indexes in order.
                PublicSearch = "( SanadDate >= '" + RD.miladi(RD.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex)) + "' And  " + _
                    "SanadDate <= '" + RD.miladi(RD.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex)) + "' )"
                FlagString = "RdMahBetween"
            End If
        End If
        If PublicSearch <> "" Then
            ' Every non-empty period filter is narrowed to IdKol '102'; an empty filter is
            ' returned unchanged.
            PublicSearch = "( " & PublicSearch & " And  IdKol='102' )"
        End If
        Return PublicSearch

    End Function


    ''' <summary>
    ''' Returns an empty string unless specific experts are selected. Otherwise CreateSearch builds
    ''' a condition on IdKarshenas from the collection kept in the text box's Tag, wrapped in
    ''' parentheses.
    ''' </summary>
    Private Function CreateSerachForPersons(ByVal txtPreview As TextBox)
        Dim SearchForSelectedPersons As Object = ""
        If RDPersonsSelect.Checked Then
            SearchForSelectedPersons = "(" & (New RequireClass.CreateSearch).CreateSearchBySelectedItemByPublicSaveItemIdString("IdKarshenas", txtPreview.Tag) & ")"
        End If
        Return SearchForSelectedPersons
    End Function

    ''' <summary>
    ''' Checks only the date boxes that belong to the checked option; "/  /" counts as a blank
    ''' entry. Dates are compared with MinYearMD and MaxYearMD as strings, so the ordering is
    ''' textual. The first failure focuses the box, shows a message and returns False.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim Validation As Boolean = True
        If RDDate.Checked Then
            If Trim(txtDate.Text) <> "/  /" Then
                Dim ValidationTextBox As New RequireClass.ValidationData
                If ValidationTextBox.ValidData(txtDate.Text) Then
                    If txtDate.Text < ValidationTextBox.MinYearMD Or txtDate.Text > ValidationTextBox.MaxYearMD Then
                        txtDate.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidationTextBox.MinYearMD & " تا " & ValidationTextBox.MaxYearMD & " باشد.")
                        Return False
                    End If
                Else
                    txtDate.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                txtDate.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
        End If
        If RdDateBetween.Checked Then
            If Trim(txtDate1.Text) <> "/  /" Then
                Dim ValidationTextBox As New RequireClass.ValidationData
                If ValidationTextBox.ValidData(txtDate1.Text) Then
                    If txtDate1.Text < ValidationTextBox.MinYearMD Or txtDate1.Text > ValidationTextBox.MaxYearMD Then
                        txtDate1.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidationTextBox.MinYearMD & " تا " & ValidationTextBox.MaxYearMD & " باشد.")
                        Return False
                    End If
                Else
                    txtDate1.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                txtDate1.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
            If Trim(txtDate2.Text) <> "/  /" Then
                Dim ValidationTextBox As New RequireClass.ValidationData
                If ValidationTextBox.ValidData(txtDate2.Text) Then
                    If txtDate2.Text < ValidationTextBox.MinYearMD Or txtDate2.Text > ValidationTextBox.MaxYearMD Then
                        txtDate2.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidationTextBox.MinYearMD & " تا " & ValidationTextBox.MaxYearMD & " باشد.")
                        Return False
                    End If
                Else
                    txtDate2.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                txtDate2.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
            ' A reversed range is silently swapped. For example, 1390/05/01 to 1390/02/01 becomes
            ' 1390/02/01 to 1390/05/01, compared as text.
            If txtDate1.Text > txtDate2.Text Then
                Dim TempDate As String = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = TempDate
            End If
        End If

        If RdMahBetween.Checked Then
            ' Reversed month indexes are swapped. For example, 5 and 2 become 2 and 5, so
            ' CreatePublicSearch always builds a forward range.
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                Dim TempIndex As Integer = CmbMah2.SelectedIndex
                CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                CmbMah1.SelectedIndex = TempIndex
            End If
        End If
        Return Validation
    End Function

    ''' <summary>
    ''' When specific experts are wanted, at least one selection must have been made through the
    ''' picker, shown by a non-Nothing Tag. Otherwise the user is told and focus returns to the box.
    ''' </summary>
    Public Function ValidationPersons(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim Validation As Boolean = True
        If RDPersonsSelect.Checked Then
            If txtPersons.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفااشخاص مورد نظر خود را انتخاب نماييد.")
                txtPersons.Focus()
                Return False
            End If
        End If
        Return Validation

    End Function


End Class
