' Builds a filtered listing of rows from VIEW_Gozaresh_Daramad and hands it to a grid report. Load
' reads the connection string, fills CmbSal and seeds the date and month inputs from the period
' named by GetSetNewSalId, so callers set that property, GetSetUserName and GetSetMenuName before
' the form loads. The radio-button handlers enable only the inputs the chosen filter mode reads.
' BtnPreview runs ValidationPublicData, which may reorder reversed ranges in the controls, then
' ValidationHazine, then joins the clauses from CreatePublicSearch and CreateSerachForDaramad.
' ShowReportDaramad then calls FillDt, fills SanadDate2 with converted date text and passes the
' table, with CreateColumn's layout, to CssReportGridEX.
Imports RequireClass
Imports DialogDescription
Imports System.Data.SqlClient

Public Class FrmGozareshDaramadRiz
    ''' <summary>
    ''' Empty until Load fills it from the application settings; every query and the report use it
    ''' afterwards.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Used only in Load to fill CmbSal's items.
    ''' </summary>
    Dim cs As New RequireClass.LoadClass.LoadComboSal
    ''' <summary>
    ''' Set by CreatePublicSearch to the name of the radio button whose clause it built last.
    ''' </summary>
    Dim FlagString As String = ""
    Private UserName As String = ""
    ''' <summary>
    ''' Passed with the user name to CssReportGridEX when a report is shown.
    ''' </summary>
    Private MenuName As String = "MenuItem0422"
    ''' <summary>
    ''' Read during Load by CreateDefaultItem, so it must be set before the form is shown for the
    ''' default dates and CmbSal text to apply.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' Each setter trims its value, so the values later passed to LoadOneSal and the report carry
    ''' no surrounding whitespace.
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
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
#Region "Load"
    ''' <summary>
    ''' ConnStr must be assigned before CreateDefaultItem, which queries with it, and CmbSal must be
    ''' filled before CreateDefaultItem writes its Text.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OtherClass.CallHelp(sender, Me, "گزارش ريزحساب درآمدها")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        ' Fills CmbSal from the same connection setting that was just read into ConnStr.
        cs.LoadComboForSal(CmbSal, (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub
#End Region

    ''' <summary>
    ''' Each filter-mode handler enables only the inputs its mode reads and disables the rest. Each
    ''' acts only when its button becomes checked, because the button being unchecked also raises
    ''' CheckedChanged.
    ''' </summary>
    Private Sub RDSal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdSal.CheckedChanged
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
    Private Sub RDDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDDate.CheckedChanged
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
    Private Sub RdDateBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdDateBetween.CheckedChanged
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
    ''' This mode reads no input of its own. Its clause still uses CmbSal's current selection, even
    ''' though the box is disabled here.
    ''' </summary>
    Private Sub RdAllMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdAllMah.CheckedChanged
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
    Private Sub RdMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdMah.CheckedChanged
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
    Private Sub RdMahBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdMahBetween.CheckedChanged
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
    ''' Disabling the picker keeps txtDaramad.Tag. CreateSerachForDaramad ignores the stored
    ''' selection unless RDDaramadSelect is checked.
    ''' </summary>
    Private Sub RDDaramad_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDDaramad.CheckedChanged
        If RDDaramad.Checked = True Then
            txtDaramad.Enabled = False
            BtnDaramad.Enabled = False
        End If
    End Sub
    Private Sub RDDaramadSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDDaramadSelect.CheckedChanged
        If RDDaramadSelect.Checked = True Then
            txtDaramad.Enabled = True
            BtnDaramad.Enabled = True
        End If
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub BtnDaramad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDaramad.Click
        ShowDaramad(txtDaramad)
    End Sub
    ''' <summary>
    ''' Both validations must pass before any SQL is built. ValidationPublicData may swap reversed
    ''' ranges in the controls, so it has to run before CreatePublicSearch and GetDateForReport read
    ''' them. Whatever the outcome, the cursor and progress bar are reset at the end.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Me.Cursor = Cursors.WaitCursor


        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) = True Then
            If ValidationHazine(CmbSal.SelectedItem.Id, ConnStr) = True Then

                Dim StrSearcdResaultH As String = CreatePublicSearch(CmbSal.SelectedItem.Id)

                Dim ss As String = ""
                Dim ss1 As String = ""

                ' ss1 is "" when RDDaramadSelect is not checked, otherwise a parenthesised
                ' IdMoeinDaramad clause.
                ss1 = CreateSerachForDaramad(txtDaramad)

                ' The mode clause is always wrapped in parentheses. For example, RdSal with id
                ' 1395 plus a selection gives "(IdSal = 1395 ) And ((...)) ".
                If ss1 <> "" Then
                    StrSearcdResaultH = "(" & StrSearcdResaultH & ") And (" & ss1 & ") "
                Else
                    StrSearcdResaultH = "(" & StrSearcdResaultH & ") "
                End If


                ShowReportDaramad(StrSearcdResaultH, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)

            End If
        End If

        ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds a ListView that serves only as a column layout for the report. Column 0 has a Nothing
    ''' tag and so is bound to no data field. Each other column's Tag maps it to a field selected by
    ''' FillDt, with its header text in Tag3 and a DataType.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim Lst As New ListView
        Dim Str As String = "-1"

        ' Str counts up from "-1" to give keys "0" to "6". The same string is used both as the key
        ' passed to Add and to look the column up again in Columns(Str).
        Str = (CInt(Str) + 1).ToString
        Lst.Columns.Add(Str, "رديف", 60)
        Lst.Columns(Str).Tag = Nothing

        Str = (CInt(Str) + 1).ToString
        Lst.Columns.Add(Str, "شماره سند", 100)
        Dim Item2 As New SaveItem.PublicDataTypeForColumn
        Item2.ColumnName = "IdSanad"
        Item2.Tag3 = Lst.Columns(Str).Text
        Item2.DataType = CssEnum.ShareCssEnum.DataType.Int
        Lst.Columns(Str).Tag = Item2

        Str = (CInt(Str) + 1).ToString
        ' Bound to SanadDate2, not SanadDate, so this column shows the text that ShowReportDaramad
        ' writes into each row.
        Lst.Columns.Add(Str, "تاريخ سند", 100)
        Dim Item1 As New SaveItem.PublicDataTypeForColumn
        Item1.ColumnName = "SanadDate2"
        Item1.Tag3 = Lst.Columns(Str).Text
        Item1.DataType = CssEnum.ShareCssEnum.DataType.String
        Lst.Columns(Str).Tag = Item1

        Str = (CInt(Str) + 1).ToString
        Lst.Columns.Add(Str, "كد معين", 100)
        Dim Item8 As New SaveItem.PublicDataTypeForColumn
        Item8.ColumnName = "IdMoeinDaramad"
        Item8.Tag3 = Lst.Columns(Str).Text
        Item8.DataType = CssEnum.ShareCssEnum.DataType.String
        Lst.Columns(Str).Tag = Item8

        Str = (CInt(Str) + 1).ToString
        Lst.Columns.Add(Str, "معين", 100)
        Dim Item6 As New SaveItem.PublicDataTypeForColumn
        Item6.ColumnName = "MoeinDaramad"
        Item6.Tag3 = Lst.Columns(Str).Text
        Item6.DataType = CssEnum.ShareCssEnum.DataType.String
        Lst.Columns(Str).Tag = Item6

        Str = (CInt(Str) + 1).ToString
        Lst.Columns.Add(Str, "توضيحات", 100)
        Dim Item7 As New SaveItem.PublicDataTypeForColumn
        Item7.ColumnName = "Description"
        Item7.Tag3 = Lst.Columns(Str).Text
        Item7.DataType = CssEnum.ShareCssEnum.DataType.String
        Lst.Columns(Str).Tag = Item7

        Str = (CInt(Str) + 1).ToString
        Lst.Columns.Add(Str, "بستانكار", 100)
        Dim Item5 As New SaveItem.PublicDataTypeForColumn
        Item5.ColumnName = "Bestankar"
        Item5.Tag3 = Lst.Columns(Str).Text
        Item5.DataType = CssEnum.ShareCssEnum.DataType.Int
        Lst.Columns(Str).Tag = Item5

        Return Lst
    End Function
    ''' <summary>
    ''' The report title is the form's caption.
    ''' </summary>
    Private Function RetReportDesc1() As String
        Return Me.Text
    End Function
    Private Function RetReportDesc2() As String
        ' The subtitle uses the year chosen in CmbSal, the same year the query uses.
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function
    ''' <summary>
    ''' Fetches the rows sorted by SanadDate and then IdMoeinDaramad, and converts each row's date
    ''' into SanadDate2 before showing the report. A failure result or an exception is shown in a
    ''' message box instead, and the bar is reset to 0 either way.
    ''' </summary>
    Private Sub ShowReportDaramad(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try

            Dim PersianDate As New ClassDateTime
            Dim Dt As DataTable


            Dim ResualtBack As ResultBack.PublicResultBackProfessional
            ResualtBack = FillDt(StrSearch, ConnStr, " ORDER BY SanadDate,IdMoeinDaramad")
            ' On failure FillDt puts the error message in Obj, hence the CStr.
            If ResualtBack.Result = True And ResualtBack.ResultError = False Then

                Dt = ResualtBack.Obj
                Dim StrResult8 As String
                If Not Dt Is Nothing Then
                    For i As Integer = 0 To Dt.Rows.Count - 1
                        ' GetshamsiHistory turns the stored SanadDate into display text.
                        ' SanadDate2 can take it because FillDt selects it as a writable string
                        ' column.
                        StrResult8 = PersianDate.GetshamsiHistory(Dt.Rows(i)("SanadDate"))

                        Dt.Rows(i).Item("SanadDate2") = StrResult8
                        ' Accepting changes after each row leaves the table with no pending edits
                        ' when it reaches the report.
                        Dt.AcceptChanges()
                        ' The "/" operator divides as floating point, and the result is rounded
                        ' into the integer Value. With 3 rows this gives 33, 67, then 100.
                        Progress.Value = ((i + 1) * 100) / Dt.Rows.Count

                    Next
                    ' CreateColumn, RetReportDesc1 and RetReportDesc2 are evaluated here, so the
                    ' subtitle reflects the controls after any swaps made by validation.
                    ShowReport(ConnStr, IdSal, Dt, CreateColumn, RetReportDesc1, RetReportDesc2)
                End If
            Else
                DialogDescription.Show.ErrorMsgBox(CStr(ResualtBack.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            End If


        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")

        End Try
        Progress.Value = 0

    End Sub
#Region "_____ Report _____"
    ''' <summary>
    ''' Constructs CssReportGridEX with the form name plus "_Report", the caption, the id, the user,
    ''' the menu, the column layout and the two description lines, then runs it. Any exception is
    ''' shown in a message box.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            Dim Report As New CssReportGridEX(ConnStr, Dt, Me.Name & "_Report", Me.Text, IdSal, GetSetUserName, GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            Report.Run()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function
    ''' <summary>
    ''' Fills a single DataTable named VIEW_Gozaresh_Daramad and wraps it in a result. On success,
    ''' Result is True, ResultError is False and Obj is the table, which may have no rows. On any
    ''' exception, Result is False, ResultError is True and Obj is the message. The Finally block
    ''' closes the connection if an exception left it open.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
        Dim ResualtBack As New ResultBack.PublicResultBackProfessional
        Dim ds As New DataSet
        Dim Dt As New DataTable
        Dim da As New SqlDataAdapter
        Dim cmd As New SqlCommand
        Dim Cn As New SqlConnection

        Try
            Cn.ConnectionString = ConnStr

            ' With an empty StrSearch no CommandText is set, so Fill throws and the caller
            ' receives the failure result. BtnPreview always passes a parenthesised clause.
            If StrSearch <> "" Then
                ' '' AS SanadDate2 adds an empty string column that ShowReportDaramad fills with
                ' the converted date.
                cmd.CommandText = "SELECT IdSanad,SanadDate,IdMoeinDaramad,MoeinDaramad,Description,Bestankar,'' AS SanadDate2 FROM VIEW_Gozaresh_Daramad Where " & StrSearch & " " & OrderBy


            End If
            Dt.TableName = "VIEW_Gozaresh_Daramad"
            ds.Tables.Add(Dt)
            da.SelectCommand = cmd
            cmd.Connection = Cn
            Cn.Open()

            da.Fill(Dt)

            Cn.Close()


            ResualtBack.Result = True
            ResualtBack.ResultError = False
            ResualtBack.Obj = Dt
        Catch ex As Exception
            ResualtBack.Result = False
            ResualtBack.ResultError = True
            ResualtBack.Obj = ex.Message()
        Finally
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
        Return ResualtBack

    End Function
    ''' <summary>
    ''' Loads the company record through ManageData for DesignClass.GetSetIdCoPro. It returns CName,
    ''' or "" when LoadSaveItem yields Nothing.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        Dim Manager As New CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, ConnStr)

        Dim SavedItem As SaveItem.PublicSaveCoPro = Manager.LoadSaveItem(Manager.FillDSMain)
        If Not SavedItem Is Nothing Then
            Return SavedItem.CName
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Picks the report subtitle from the first checked mode in this order. RdSal and RdAllMah give
    ''' the same phrase with the id. The date modes pass their text through MakoseTarikheShamsi, and
    ''' the month modes use the combo text. If no mode is checked the result is "".
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim PubDate As New RequireClass.ClassDateTime
        If RdSal.Checked = True Then
            Return "در سال مالي " & IdSal
        End If
        If RDDate.Checked = True Then
            Return "در تاريخ " & PubDate.MakoseTarikheShamsi(Me.txtDate.Text)
        End If
        If RdDateBetween.Checked = True Then
            Return "از تاريخ " & PubDate.MakoseTarikheShamsi(Me.txtDate1.Text) & " تا تاريخ " & PubDate.MakoseTarikheShamsi(Me.txtDate2.Text)
        End If
        If RdAllMah.Checked = True Then
            Return "در سال مالي " & IdSal
        End If
        If RdMah.Checked = True Then
            Return "در " & Me.CmbMah.Text & " ماه"
        End If
        If RdMahBetween.Checked = True Then
            Return "از " & Me.CmbMah1.Text & " ماه تا " & Me.CmbMah2.Text & " ماه"
        End If
        Return ""
    End Function

#End Region

#Region "Selected Moein & Codemoein in Keypress Event"
    ''' <summary>
    ''' Enter (character 13, the value of Keys.Enter) moves focus to the next tab stop, searching
    ''' forward and wrapping past the last control.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter here first opens the picker, then moves focus on.
    ''' </summary>
    Private Sub txtDaramad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDaramad.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ShowDaramad(txtDaramad)
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    Private Sub BtnDaramad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnDaramad.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ShowDaramad(txtDaramad)
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

#End Region

#Region "User Defined Function"
#Region "ShowDaramad"
    ''' <summary>
    ''' Opens FrmDaramad modally as a read-only selector. The chosen items come back in its Tag as a
    ''' SelectedListViewItemCollection. A Nothing Tag leaves the textbox unchanged. When a selection
    ''' already exists, only an OK answer to the question replaces it.
    ''' </summary>
    Private Sub ShowDaramad(ByVal txtPreview As TextBox)
        Dim FrmDaramad As New BasicData.FrmDaramad
        FrmDaramad.ReadOnlyForm = True
        FrmDaramad.GetSetUserName = GetSetUserName
        FrmDaramad.ISDoubleClickOrEnter = True
        FrmDaramad.ShowDialog()
        If Not FrmDaramad.Tag Is Nothing Then
            If Not txtPreview.Tag Is Nothing Then
                If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = System.Windows.Forms.DialogResult.OK Then
                    FillTextDaramad(txtPreview, FrmDaramad.Tag)
                End If
            Else
                FillTextDaramad(txtPreview, FrmDaramad.Tag)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the collection in Txt.Tag, which ValidationHazine and CreateSerachForDaramad read. It
    ''' also lists one "Id : Name" line per item, each ending in CRLF. The access is late-bound, so
    ''' every item's Tag must expose Id and Name.
    ''' </summary>
    Private Sub FillTextDaramad(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Dim Item As Object
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        For i As Integer = 0 To AllSelectedItems.Count - 1
            Item = AllSelectedItems(i).Tag
            Txt.Text = Txt.Text & Item.Id & " : " & Item.Name & vbCrLf
        Next
    End Sub
#End Region

#Region "CreateDefaultItem"
    ''' <summary>
    ''' On a successful LoadOneSal, txtDate and txtDate1 get StartDay and txtDate2 gets EndDay, so
    ''' the defaults cover the whole period. A failed load leaves the dates as they were. The month
    ''' combos are then set to indexes 0, 0 and 11 for a full range, which requires at least 12
    ''' items.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim Result As ResultBack.PublicResultBackProfessional
        '------------------------
        'Create Date From Sal
        '------------------------


        Dim Mysal As New LoadClass.LoadComboSal
        Result = Mysal.LoadOneSal(IdSal, ConnStr)
        If Result.Result = True And Result.ResultError = False Then
            Dim SavedItem As SaveItem.PublicSalSaveItem = Result.Obj
            txtDate.Text = SavedItem.StartDay
            txtDate1.Text = SavedItem.StartDay
            txtDate2.Text = SavedItem.EndDay
        End If


        '-------------------------
        'Create Date From Month
        '-------------------------
        CmbMah.SelectedIndex = 0
        ' Index 0 to 11 is the widest month range the combos offer.
        CmbMah1.SelectedIndex = 0

        CmbMah2.SelectedIndex = 11


        ' Shows IdSal in CmbSal as the default choice.
        CmbSal.Text = IdSal

    End Function
#End Region

#Region "CreatePublicSearch"
    ''' <summary>
    ''' Has two independent blocks: the first covers RdSal, RDDate and RdDateBetween, the second
    ''' RdAllMah, RdMah and RdMahBetween. A clause from the second block replaces one from the
    ''' first. Dates are converted with miladi and quoted. The result is "" when no mode is checked.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim strResult As String = ""
        If RdSal.Checked = True Then
            strResult = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf RDDate.Checked = True Then
            strResult = "( SanadDate = '" & (New ClassDateTime).miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked = True Then
            strResult = "( SanadDate >= '" & (New ClassDateTime).miladi(Me.txtDate1.Text) & "' And SanadDate <= '" & (New ClassDateTime).miladi(Me.txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"

        End If


        ' RdAllMah compares IdSal as a quoted value, while RdSal compares it unquoted.
        If RdAllMah.Checked = True Then
            strResult = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        Else

            Dim PubClass As New ClassDateTime

            If RdMah.Checked = True Then
                ' The bounds come from CreateDateByMonthMinimum and CreateDateByMonthMaximum for
                ' the combo index. For example, CmbMah1 index 2 and CmbMah2 index 4 span from
                ' index 2's minimum date to index 4's maximum date.
                strResult = "( SanadDate >= '" & PubClass.miladi(PubClass.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex)) & "' And  SanadDate <= '" & PubClass.miladi(PubClass.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"
            ElseIf RdMahBetween.Checked = True Then
                strResult = "( SanadDate >= '" & PubClass.miladi(PubClass.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex)) & "' And  SanadDate <= '" & PubClass.miladi(PubClass.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex)) & "' )"
                FlagString = "RdMahBetween"
            End If
        End If

        Return strResult
    End Function
#End Region

#Region "Create Serach For Moein"
    ''' <summary>
    ''' Returns "" unless RDDaramadSelect is checked. In that case it returns an IdMoeinDaramad
    ''' clause built from the items stored in the textbox's Tag.
    ''' </summary>
    Private Function CreateSerachForDaramad(ByVal txtPreview As TextBox)
        Dim StrSerach As Object = ""
        If RDDaramadSelect.Checked = True Then
            StrSerach = "(" & (New RequireClass.CreateSearch).CreateSearchBySelectedItemByPublicSaveItemIdString("IdMoeinDaramad", txtPreview.Tag) & ")"
        End If
        Return StrSerach
    End Function
#End Region


#Region "Validation Public Data"
    ''' <summary>
    ''' Checks only the date modes and the month range, and returns True for any other mode. Each
    ''' date must be non-empty, pass ValidData and lie between MinYearMD and MaxYearMD. The first
    ''' failure focuses the field, shows a message and returns False.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        ValidationPublicData = True


        If RDDate.Checked = True Then
            ' Trim of an empty "0000/00/00" mask leaves only the literals "/  /", so this test
            ' means "nothing typed". In single-date mode an empty field shows a message, takes
            ' focus and returns False.
            If Trim(txtDate.Text) <> "/  /" Then
                Dim VData As New ValidationData
                If VData.ValidData(txtDate.Text) Then
                    ' The bounds are compared as text, which orders dates correctly when they
                    ' share the mask's fixed width, for example 1395/02/10 < 1395/11/01.
                    If txtDate.Text < VData.MinYearMD Or txtDate.Text > VData.MaxYearMD Then
                        txtDate.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & VData.MinYearMD & " تا " & VData.MaxYearMD & " باشد.")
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

        ' Both ends are checked the same way as the single date, start first.
        If RdDateBetween.Checked = True Then
            If Trim(txtDate1.Text) <> "/  /" Then
                Dim VData1 As New ValidationData
                If VData1.ValidData(txtDate1.Text) Then
                    If txtDate1.Text < VData1.MinYearMD Or txtDate1.Text > VData1.MaxYearMD Then
                        txtDate1.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & VData1.MinYearMD & " تا " & VData1.MaxYearMD & " باشد.")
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
                Dim VData2 As New ValidationData
                If VData2.ValidData(txtDate2.Text) Then
                    If txtDate2.Text < VData2.MinYearMD Or txtDate2.Text > VData2.MaxYearMD Then
                        txtDate2.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & VData2.MinYearMD & " تا " & VData2.MaxYearMD & " باشد.")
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
            ' A reversed range is swapped in the controls rather than rejected. For example,
            ' 1396/01/05 to 1395/12/20 becomes 1395/12/20 to 1396/01/05, and the query and
            ' subtitle both see that order.
            If txtDate1.Text > txtDate2.Text Then
                Dim ss As String = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = ss
            End If
        End If


        ' RdMah needs no check. RdMahBetween swaps reversed indexes, so 5 and 2 become 2 and 5.
        If RdMah.Checked = True Then

        ElseIf RdMahBetween.Checked = True Then
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                Dim ss As Integer = CmbMah2.SelectedIndex
                CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                CmbMah1.SelectedIndex = ss
            End If
        End If


    End Function
    ''' <summary>
    ''' In selection mode a picker choice must already be stored in txtDaramad.Tag, otherwise it
    ''' shows a message, focuses the textbox and returns False. In other modes it returns True.
    ''' </summary>
    Public Function ValidationHazine(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        ValidationHazine = True
        If RDDaramadSelect.Checked = True Then
            If txtDaramad.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا حساب يا حساب هاي هزينه مورد نظر خود را انتخاب نماييد.")
                txtDaramad.Focus()
                Return False
            Else

            End If
        Else

        End If

    End Function
#End Region

#End Region

End Class
