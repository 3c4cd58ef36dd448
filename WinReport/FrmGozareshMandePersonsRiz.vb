' Lets the user choose a period and, optionally, a set of persons, then shows the matching rows of
' VIEW_Gozaresh_MandePersons in a DormeliaReportGridEX grid. On load, CmbSal is filled and the
' date and month inputs get defaults from the year in GetSetNewSalId, so a caller must set that
' property before the form is shown. The radio handlers enable only the inputs each mode needs.
' BtnPreview_Click validates the inputs, joins the period filter, the person filter and a fixed
' IdKol condition into one WHERE text, and passes it to ShowReportPersons. ShowReportPersons loads
' the rows through FillDt, fills in a Shamsi date for each row and opens the grid. txtPersons.Tag
' carries the chosen persons from ShowPersons to the person filter.
Imports System.Windows.Forms
Imports RequireClass
Public Class FrmGozareshMandePersonsRiz

#Region "Declare Variable"
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Used once, in the Load handler, to fill CmbSal with the available years.
    ''' </summary>
    Dim cs As New LoadClass.LoadComboSal
    ''' <summary>
    ''' Set by CreatePublicSearch to the name of the radio button that produced the period filter.
    ''' </summary>
    Dim FlagString As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' Default menu key passed to the report grid; a caller can replace it through GetSetMenuName.
    ''' </summary>
    Dim MenuName As String = "MenuItem0442"
#End Region

#Region "Property"
    ''' <summary>
    ''' The year used for the default dates and the initial CmbSal text. It is read only in the Load
    ''' handler, so it has to be set before the form loads. The setter trims surrounding spaces.
    ''' </summary>
    Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property

    Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
#End Region

#Region "FillDsMain"
    ''' <summary>
    ''' Backing field for GetSetNewSalId; it stays empty unless a caller sets the property.
    ''' </summary>
    Private NewSalId As String = ""
    '-------------------------------------------------------------------------------- FrmTypeL_Load()
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        RequireClass.OtherClass.CallHelp(sender, Me, "ريزحساب اشخاص")
        ' ConnStr is read once here and reused by every later query and by the report grid.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value

        cs.LoadComboForSal(CmbSal, New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)
        ' Runs after CmbSal is filled, so the CmbSal.Text assignment inside CreateDefaultItem can
        ' find the matching year.
        CreateDefaultItem(ConnStr, Me.GetSetNewSalId)
    End Sub
#End Region

#Region "Event (CheckChange)"
    '-------------------------------------------------------------------------------- RDSal_CheckedChanged()
    Private Sub RDSal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdSal.CheckedChanged
        ' Year mode needs only CmbSal, so every date and month input is disabled. The values
        ' already typed in them are kept, but CreatePublicSearch ignores them in this mode.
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
    '-------------------------------------------------------------------------------- RDDate_CheckedChanged()
    Private Sub RDDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDDate.CheckedChanged
        ' Single-date mode enables only txtDate and moves focus there, so the user can type the
        ' date at once.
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
    '-------------------------------------------------------------------------------- RdDateBetween_CheckedChanged()
    Private Sub RdDateBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdDateBetween.CheckedChanged
        ' Date-range mode enables both ends of the range and focuses the first one.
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
    '-------------------------------------------------------------------------------- RdAllMah_CheckedChanged()
    Private Sub RdAllMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdAllMah.CheckedChanged
        ' All-months mode disables every input, because its filter uses only the year chosen in
        ' CmbSal.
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
    '-------------------------------------------------------------------------------- RdMah_CheckedChanged()
    Private Sub RdMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdMah.CheckedChanged
        ' One-month mode enables only CmbMah. The month bounds are worked out from that combo's
        ' index together with the selected year.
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
    '-------------------------------------------------------------------------------- RdMahBetween_CheckedChanged()
    Private Sub RdMahBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdMahBetween.CheckedChanged
        ' Month-range mode enables CmbMah1 and CmbMah2, the first and last month of the range.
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
#End Region

#Region "Person"
    '-------------------------------------------------------------------------------- RDPersons_CheckedChanged()
    Private Sub RDPersons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersons.CheckedChanged
        ' With all persons chosen, the picker is disabled. Any selection kept in txtPersons.Tag
        ' stays in place, but CreateSerachForPersons adds no person filter in this mode.
        If Me.RDPersons.Checked = True Then
            txtPersons.Enabled = False
            Me.BtnPersons.Enabled = False
        End If
    End Sub
    '-------------------------------------------------------------------------------- RDPersonsSelect_CheckedChanged()
    Private Sub RDPersonsSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersonsSelect.CheckedChanged
        ' Re-enables the picker. ValidationPersons will then require that a selection exists in
        ' txtPersons.Tag.
        If Me.RDPersonsSelect.Checked = True Then
            txtPersons.Enabled = True
            Me.BtnPersons.Enabled = True
        End If
    End Sub
#End Region

    '-------------------------------------------------------------------------------- BtnCancel_Click()
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

#Region "BtnShowPersons"
    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersons.Click
        ' Opens the person picker and writes the chosen persons into txtPersons and its Tag.
        ShowPersons(txtPersons)
    End Sub
#End Region

#Region "Preview Report"
    '-------------------------------------------------------------------------------- BtnPreview_Click()
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        ' The wait cursor and the progress bar are reset at the end of this handler whether or not
        ' validation passed.
        Me.Cursor = Cursors.WaitCursor
        ' Validation comes first because ValidationPublicData may swap reversed date or month
        ' bounds, and CreatePublicSearch must read the corrected values.
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) = True Then
            If ValidationPersons(CmbSal.SelectedItem.Id, ConnStr) = True Then
                Dim StrSearchPublic As String = CreatePublicSearch(CmbSal.SelectedItem.Id)
                Dim StrSearchPersons As String = ""
                ' Applied to every report: it keeps only rows with IdKol '101' and drops rows
                ' where both amounts are zero.
                Dim StrSearchPublic1 As String = " IdKol = '101' and (Bedehkar <>0 Or BestanKar<>0)"
                StrSearchPersons = CreateSerachForPersons(txtPersons)
                If StrSearchPersons <> "" Then
                    ' Example with selected persons in year mode: "(IdSal = 5 ) And
                    ' ((...IdPersons...)) And ( IdKol = '101' and ...)". The person part carries
                    ' its own parentheses from CreateSerachForPersons.
                    StrSearchPublic = "(" & StrSearchPublic & ") And (" & StrSearchPersons & ") And (" & StrSearchPublic1 & ") "
                Else
                    StrSearchPublic = "(" & StrSearchPublic & ")  And (" & StrSearchPublic1 & ")"
                End If

                ShowReportPersons(StrSearchPublic, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)
            End If
        End If
        ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub
#Region "Create Column"
    ''' <summary>
    ''' Builds the report's column layout as a detached ListView that is never shown. Each column's
    ''' key is its position as a string, from "0" to "9". Each Tag holds a PublicDataTypeForColumn
    ''' naming the DataTable column to show and its data type.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim PublicDataType As SaveItem.PublicDataTypeForColumn
        Dim StrNumberColumn As String
        Dim Lst As New ListView
#Region "ColumnCounter"
        ' The counter is kept as a string because it serves as the column key. CInt("-1") + 1
        ' gives 0, which is stored back as "0", so the first column's key is "0" and the last is
        ' "9".
        StrNumberColumn = "-1"
        '======================================================= AddedId
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "رديف", 60)
        ' The row-number column has no Tag, so it maps to no DataTable column.
        Lst.Columns.Item(StrNumberColumn).Tag = Nothing
        '======================================================= Bedehkar
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "بدهكار", 100)
        PublicDataType = New SaveItem.PublicDataTypeForColumn
        PublicDataType.ColumnName = "Bedehkar"
        ' Lst.Columns(StrNumberColumn) looks up the column by its string key, so Tag3 receives the
        ' header text just added.
        PublicDataType.Tag3 = Lst.Columns(StrNumberColumn).Text
        PublicDataType.DataType = DormeliaEnum.ShareDormeliaEnum.DataType.ctNumberic
        Lst.Columns.Item(StrNumberColumn).Tag = PublicDataType
        '======================================================= Bestankar
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "بستانكار", 100)
        PublicDataType = New SaveItem.PublicDataTypeForColumn
        PublicDataType.ColumnName = "Bestankar"
        PublicDataType.Tag3 = Lst.Columns(StrNumberColumn).Text
        PublicDataType.DataType = DormeliaEnum.ShareDormeliaEnum.DataType.ctNumberic
        Lst.Columns.Item(StrNumberColumn).Tag = PublicDataType
        '======================================================= IdSanad
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "شماره سند", 100)
        PublicDataType = New SaveItem.PublicDataTypeForColumn
        PublicDataType.ColumnName = "IdSanad"
        PublicDataType.Tag3 = Lst.Columns(StrNumberColumn).Text
        PublicDataType.DataType = DormeliaEnum.ShareDormeliaEnum.DataType.ctNumberic
        Lst.Columns.Item(StrNumberColumn).Tag = PublicDataType
        '======================================================= SanadDate
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "تاريخ سند", 100)
        PublicDataType = New SaveItem.PublicDataTypeForColumn
        ' Points at SanadDate2, the empty alias column that ShowReportPersons fills with the
        ' Shamsi form of SanadDate. It does not point at the raw SanadDate.
        PublicDataType.ColumnName = "SanadDate2"
        PublicDataType.Tag3 = Lst.Columns(StrNumberColumn).Text
        PublicDataType.DataType = DormeliaEnum.ShareDormeliaEnum.DataType.ctString
        Lst.Columns.Item(StrNumberColumn).Tag = PublicDataType
        '======================================================= IdPersons
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "كد شخص", 100)
        PublicDataType = New SaveItem.PublicDataTypeForColumn
        PublicDataType.ColumnName = "IdPersons"
        PublicDataType.Tag3 = Lst.Columns(StrNumberColumn).Text
        PublicDataType.DataType = DormeliaEnum.ShareDormeliaEnum.DataType.ctString
        Lst.Columns.Item(StrNumberColumn).Tag = PublicDataType
        '======================================================= Persons
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "شخص", 100)
        PublicDataType = New SaveItem.PublicDataTypeForColumn
        PublicDataType.ColumnName = "Persons"
        PublicDataType.Tag3 = Lst.Columns(StrNumberColumn).Text
        PublicDataType.DataType = DormeliaEnum.ShareDormeliaEnum.DataType.ctString
        Lst.Columns.Item(StrNumberColumn).Tag = PublicDataType
        '======================================================= IdKol
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "كد كل", 100)
        PublicDataType = New SaveItem.PublicDataTypeForColumn
        PublicDataType.ColumnName = "IdKol"
        PublicDataType.Tag3 = Lst.Columns(StrNumberColumn).Text
        PublicDataType.DataType = DormeliaEnum.ShareDormeliaEnum.DataType.ctString
        Lst.Columns.Item(StrNumberColumn).Tag = PublicDataType
        '======================================================= Kol
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "كل", 100)
        PublicDataType = New SaveItem.PublicDataTypeForColumn
        PublicDataType.ColumnName = "Kol"
        PublicDataType.Tag3 = Lst.Columns(StrNumberColumn).Text
        PublicDataType.DataType = DormeliaEnum.ShareDormeliaEnum.DataType.ctString
        Lst.Columns.Item(StrNumberColumn).Tag = PublicDataType
        '======================================================= Description
        StrNumberColumn = CInt(StrNumberColumn) + 1
        Lst.Columns.Add(StrNumberColumn, "توضيحات", 100)
        PublicDataType = New SaveItem.PublicDataTypeForColumn
        PublicDataType.ColumnName = "Description"
        PublicDataType.Tag3 = Lst.Columns(StrNumberColumn).Text
        PublicDataType.DataType = DormeliaEnum.ShareDormeliaEnum.DataType.ctString
        Lst.Columns.Item(StrNumberColumn).Tag = PublicDataType
#End Region
        Return Lst
    End Function
#End Region
#Region "Reportdesc1"
    ''' <summary>
    ''' First description line of the report: the form's caption.
    ''' </summary>
    Private Function RetReportDesc1() As String
        Return Me.Text
    End Function
#End Region
#Region "Reportdesc2"
    Private Function RetReportDesc2() As String
        ' The description text is built from the year chosen in CmbSal.
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function
#End Region


    ''' <summary>
    ''' Loads the rows for StrSearch, adds a Shamsi date to each row and opens the report grid.
    ''' Progress is set to 0 both before and after the work.
    ''' </summary>
    Private Sub ShowReportPersons(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try
            Dim ClsDateTime As New ClassDateTime
            Dim dt As DataTable
            Dim Result As ResultBack.PublicResultBackProfessional
            ' Sorting by IdPersons and then SanadDate keeps each person's rows together and in
            ' date order.
            Result = FillDt(StrSearch, ConnStr, " ORDER BY IdPersons,SanadDate")
            ' A failure in FillDt shows its error message. An empty table still goes on to
            ' open the report.
            If Result.Result = True And Result.ResultError = False Then
                dt = CType(Result.Obj, DataTable)
                If dt IsNot Nothing Then
                    Dim ShamsiDate As String
                    For i As Integer = 0 To dt.Rows.Count - 1
                        ' The converted date goes into SanadDate2, the column CreateColumn shows.
                        ' The original SanadDate stays unchanged.
                        ShamsiDate = ClsDateTime.GetshamsiHistory(dt.Rows(i).Item("SanadDate"))
                        dt.Rows(i).Item("SanadDate2") = ShamsiDate
                        dt.AcceptChanges()
                        ' Percent done. For 3 rows the steps are 100/3 = 33.33, then 66.67, then
                        ' 100. These Double values go into the Integer Value property and come out
                        ' as 33, 67 and 100.
                        Progress.Value = ((i + 1) * 100) / dt.Rows.Count
                    Next

                    ' CreateColumn, RetReportDesc1 and RetReportDesc2 are evaluated here, after
                    ' the rows are ready, so the descriptions reflect the radio buttons at the
                    ' moment Preview was pressed.
                    ShowReport(ConnStr, IdSal, dt, CreateColumn, RetReportDesc1, RetReportDesc2)
                End If

            ElseIf Result.ResultError = True Then
                ' On failure FillDt puts the exception message in Result.Obj, which is why it is
                ' converted to a string for the dialog.
                DialogDescription.Show.ErrorMsgBox(Convert.ToString(Result.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                DialogDescription.Show.InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        Progress.Value = 0
    End Sub

    ''' <summary>
    ''' Opens the report grid with the rows and the column layout. The grid is given a name made
    ''' from the form's Name plus "_Report", together with the user and menu names from the
    ''' properties. Any exception from the grid is shown in an error dialog instead of being thrown.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            Dim Clss As New DormeliaReportGridEX(ConnStr, Dt, Me.Name & "_Report", Me.Text, IdSal, Me.GetSetUserName, Me.GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            Clss.Run()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function
    ''' <summary>
    ''' Runs one SELECT on VIEW_Gozaresh_MandePersons. The WHERE part is StrSearch and OrderBy is
    ''' appended to the end. On success it returns Result True, ResultError False and the filled
    ''' DataTable in Obj. On any exception it returns Result False, ResultError True and the message
    ''' text in Obj.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
        Dim ResultBack As New ResultBack.PublicResultBackProfessional
        Dim ds As New DataSet
        Dim Dt As New DataTable
        Dim Da As New SqlClient.SqlDataAdapter
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnn As New SqlClient.SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            If Not StrSearch = "" Then
                ' The constant '' AS SanadDate2 gives each row an empty text column, which
                ' ShowReportPersons later fills with the Shamsi date.
                Cmd.CommandText = "SELECT Bedehkar,Bestankar,IdSanad,SanadDate,IdPersons,Persons,IdKol,Kol,Description,'' AS SanadDate2 " & _
                                " FROM dbo.VIEW_Gozaresh_MandePersons " & _
                                " Where " & StrSearch & " " + OrderBy
            End If
            Dt.TableName = "VIEW_Gozaresh_MandePersons"
            ' The table is added to a DataSet before filling; the table itself is what is
            ' returned.
            ds.Tables.Add(Dt)
            Da.SelectCommand = Cmd
            Cmd.Connection = Cnn
            Cnn.Open()
            Da.Fill(Dt)
            Cnn.Close()
            ResultBack.Result = True
            ResultBack.ResultError = False
            ResultBack.Obj = Dt

        Catch ex As Exception
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
        Finally
            ' Closes the connection if Fill threw after Open. On success it is already closed.
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
        Return ResultBack
    End Function
    ''' <summary>
    ''' Loads the company record for DesignClass.GetSetIdCoPro and returns its CName, or an empty
    ''' string when no record is returned.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        Dim ClsManageData As New CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, ConnStr)
        Dim ShowSaveItem As SaveItem.PublicSaveCoPro
        ShowSaveItem = ClsManageData.LoadSaveItem(ClsManageData.FillDSMain)
        If (ShowSaveItem IsNot Nothing) Then
            Return ShowSaveItem.CName
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Builds the second description line from whichever period radio is checked. Year and
    ''' all-months modes both name the year; the date modes pass the typed text through
    ''' ClassDateTime.MakoseTarikheShamsi. It returns an empty string when no period radio is
    ''' checked.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim ClsDate As New ClassDateTime
        If Me.RdSal.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf Me.RDDate.Checked = True Then
            Return "در تاريخ " & ClsDate.MakoseTarikheShamsi(txtDate.Text)
        ElseIf Me.RdDateBetween.Checked = True Then
            Return "از تاريخ " & ClsDate.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & ClsDate.MakoseTarikheShamsi(txtDate2.Text)
        ElseIf Me.RdAllMah.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf Me.RdMah.Checked = True Then
            ' The month modes use the combo's display text, not the index that the search filter
            ' uses.
            Return "در " & Me.CmbMah.Text & " ماه"
        ElseIf Me.RdMahBetween.Checked = True Then
            Return "از " & Me.CmbMah1.Text & " ماه تا " & Me.CmbMah2.Text & " ماه"
        End If
        Return ""
    End Function
#End Region


#Region "KeyPress"
    ''' <summary>
    ''' On Enter (character 13), moves focus to the next tab stop, going into nested controls and
    ''' wrapping around at the end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' On Enter, opens the person picker first and then moves focus on, so keyboard users can pick
    ''' persons without the mouse.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            ShowPersons(txtPersons)
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Private Sub BtnPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            ShowPersons(txtPersons)
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
#End Region

#Region "Show Persons In Tree"
    ''' <summary>
    ''' Opens the persons form modally as a read-only picker. The chosen items come back in frm.Tag
    ''' as a SelectedListViewItemCollection. If nothing is returned, txtPreview is left as it was.
    ''' If txtPreview already holds a selection, it is replaced only when the user confirms with OK.
    ''' </summary>
    Private Sub ShowPersons(ByVal txtPreview As TextBox)
        Dim frm As New BasicData.FrmPersons
        frm.ReadOnlyForm = True
        frm.GetSetUserName = Me.GetSetUserName
        frm.ISDoubleClickOrEnter = True
        frm.ShowDialog()
        If Not frm.Tag Is Nothing Then
            If Not txtPreview.Tag Is Nothing Then
                If (DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟") = DialogResult.OK) Then
                    FillTextPersons(txtPreview, CType(frm.Tag, ListView.SelectedListViewItemCollection))
                End If
            Else
                FillTextPersons(txtPreview, CType(frm.Tag, ListView.SelectedListViewItemCollection))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Txt is late-bound as Object. The collection is stored in Txt.Tag for CreateSerachForPersons,
    ''' and each item's Tag adds one line of the form "Id : Name". For two items the text is "Id1 :
    ''' Name1" and "Id2 : Name2", each followed by a line break.
    ''' </summary>
    Private Sub FillTextPersons(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Dim i As Integer
        Dim tg1 As Object
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        For i = 0 To AllSelectedItems.Count - 1
            tg1 = AllSelectedItems.Item(i).Tag
            Txt.Text = Txt.Text & tg1.Id & " : " & tg1.Name & vbCrLf
        Next
    End Sub
#End Region

#Region "Other Method"
    ''' <summary>
    ''' Fills the default inputs. When the year IdSal loads, txtDate and txtDate1 get its StartDay
    ''' and txtDate2 gets its EndDay. Whether or not it loads, the month range is set to indexes 0
    ''' through 11, so each month combo must hold at least 12 items, and CmbSal shows IdSal.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim Result As ResultBack.PublicResultBackProfessional = New LoadClass.LoadComboSal().LoadOneSal(IdSal, ConnStr)
        If Result.Result = True And Result.ResultError = False Then
            '---------------------------------------------------------------------------------يافتن تاريخ اول وآخر سال مالي
            Dim SalSaveItem As SaveItem.PublicSalSaveItem = CType(Result.Obj, SaveItem.PublicSalSaveItem)
            Me.txtDate.Text = SalSaveItem.StartDay
            Me.txtDate1.Text = SalSaveItem.StartDay
            Me.txtDate2.Text = SalSaveItem.EndDay
        End If
        Me.CmbMah.SelectedIndex = 0
        Me.CmbMah1.SelectedIndex = 0
        Me.CmbMah2.SelectedIndex = 11
        Me.CmbSal.Text = IdSal
    End Function
#End Region

#Region "Create Search"
    ''' <summary>
    ''' Returns the period part of the WHERE text for the checked radio, or an empty string when
    ''' none is checked. Typed dates are converted to Gregorian text with ClassDateTime.miladi
    ''' before they are compared with SanadDate.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim STR As String = ""
        If Me.RdSal.Checked = True Then
            ' Year mode writes the year unquoted, for example "IdSal = 5 ". All-months mode below
            ' writes it quoted, for example "IdSal = '5'".
            STR = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf Me.RDDate.Checked = True Then
            STR = "( SanadDate = '" & New ClassDateTime().miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"
        ElseIf Me.RdDateBetween.Checked = True Then
            STR = "( SanadDate >= '" & New ClassDateTime().miladi(txtDate1.Text) & "' And SanadDate <= '" & New ClassDateTime().miladi(txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"
        End If
        ' This second If is evaluated on its own after the first chain. In all-months mode it sets
        ' STR; in the other modes its Else branch sets STR only for the two month modes.
        If Me.RdAllMah.Checked = True Then
            STR = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        Else
            Dim ClsDate As New ClassDateTime
            If Me.RdMah.Checked = True Then
                ' One-month mode runs from the first to the last day of the month at CmbMah's
                ' index in year IdSal. Both ends are inclusive.
                STR = "( SanadDate >= '" & ClsDate.miladi(ClsDate.CreateDateByMonthMinimum(IdSal, Me.CmbMah.SelectedIndex)) & "' And  SanadDate <= '" & ClsDate.miladi(ClsDate.CreateDateByMonthMaximum(IdSal, Me.CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"
            ElseIf Me.RdMahBetween.Checked = True Then
                ' The range starts at the first day of CmbMah1's month and ends at the last day of
                ' CmbMah2's month. ValidationPublicData has already ordered these indexes, so for
                ' a request from index 5 to 2 the filter covers months 2 through 5.
                STR = "( SanadDate >= '" & ClsDate.miladi(ClsDate.CreateDateByMonthMinimum(IdSal, Me.CmbMah1.SelectedIndex)) & "' And  SanadDate <= '" & ClsDate.miladi(ClsDate.CreateDateByMonthMaximum(IdSal, Me.CmbMah2.SelectedIndex)) & "' )"
                FlagString = "RdMahBetween"
            End If
        End If
        Return STR
    End Function

    ''' <summary>
    ''' Returns an empty string unless RDPersonsSelect is checked. In that case it returns an
    ''' IdPersons condition built from the collection in txtPreview.Tag, wrapped in parentheses.
    ''' BtnPreview_Click checks for the empty string to decide whether to add this part.
    ''' </summary>
    Private Function CreateSerachForPersons(ByVal txtPreview As TextBox)
        Dim Str As Object = ""
        If Me.RDPersonsSelect.Checked = True Then
            Str = "(" & New CreateSearch().CreateSearchBySelectedItemByPublicSaveItemIdString("IdPersons", CType(txtPreview.Tag, ListView.SelectedListViewItemCollection)) & ")"
        End If
        Return Str
    End Function
    ''' <summary>
    ''' Checks the date inputs of the checked date mode and puts reversed range bounds in order. On
    ''' the first bad input it focuses that box, shows a message and leaves. Exit Function returns
    ''' the function's own default value, False, so assigning b is not what carries the failure
    ''' result. Modes other than the two date modes always pass.
    ''' </summary>
    Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim b As Boolean = True
        If Me.RDDate.Checked = True Then
            ' With the mask 0000/00/00 an untouched box reads as spaces around the slashes, so
            ' after Trim it equals "/  /". An empty single date fails here with a message, as the
            ' range fields below do.
            If Trim(txtDate.Text) <> "/  /" Then
                Dim ValidData As New ValidationData
                If ValidData.ValidData(txtDate.Text) = True Then
                    ' The dates are compared as strings. Because the masked text has a fixed
                    ' width, character order matches date order here.
                    If txtDate.Text < ValidData.MinYearMD Or txtDate.Text > ValidData.MaxYearMD Then
                        txtDate.Focus()
                        DialogDescription.Show.ErrorMsgBox(, , "محدوده تاريخ بايد مابين " & ValidData.MinYearMD & " تا " & ValidData.MaxYearMD & " باشد.")
                        b = False
                        Exit Function
                    End If
                Else
                    txtDate.Focus()
                    DialogDescription.Show.ErrorMsgBox(, , "تاريخ وارد شده معتبر نمي باشد.")
                    b = False
                    Exit Function
                End If
            Else
                txtDate.Focus()
                DialogDescription.Show.ErrorMsgBox(, , "لطفا تاريخ را به طور صحيح وارد نماييد.")
                b = False
                Exit Function
            End If
        End If
        If Me.RdDateBetween.Checked = True Then
            Dim ValidData1 As New ValidationData
            Dim ValidData2 As New ValidationData
            Dim TextBinding As String
            If Trim(txtDate1.Text) <> "/  /" Then
                If ValidData1.ValidData(txtDate1.Text) = True Then
                    If txtDate1.Text < ValidData1.MinYearMD Or txtDate1.Text > ValidData1.MaxYearMD Then
                        txtDate1.Focus()
                        DialogDescription.Show.ErrorMsgBox(, , "محدوده تاريخ بايد مابين " & ValidData1.MinYearMD & " تا " & ValidData1.MaxYearMD & " باشد.")
                        b = False
                        Exit Function
                    End If
                Else
                    txtDate1.Focus()
                    DialogDescription.Show.ErrorMsgBox(, , "تاريخ وارد شده معتبر نمي باشد.")
                    b = False
                    Exit Function
                End If
            Else
                b = False
                txtDate1.Focus()
                DialogDescription.Show.ErrorMsgBox(, , "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Exit Function
            End If

            If Trim(txtDate2.Text) <> "/  /" Then
                If ValidData2.ValidData(txtDate2.Text) = True Then
                    If txtDate2.Text < ValidData2.MinYearMD Or txtDate2.Text > ValidData2.MaxYearMD Then
                        txtDate2.Focus()
                        DialogDescription.Show.ErrorMsgBox(, , "محدوده تاريخ بايد مابين " & ValidData2.MinYearMD & " تا " & ValidData2.MaxYearMD & " باشد.")
                        b = False
                        Exit Function
                    End If
                Else
                    txtDate2.Focus()
                    DialogDescription.Show.ErrorMsgBox(, , "تاريخ وارد شده معتبر نمي باشد.")
                    b = False
                    Exit Function
                End If
            Else
                txtDate2.Focus()
                DialogDescription.Show.ErrorMsgBox(, , "لطفا تاريخ را به طور صحيح وارد نماييد.")
                b = False
                Exit Function
            End If

            ' Swaps reversed bounds so the SanadDate >= and <= filter in CreatePublicSearch does
            ' not come out empty. The corrected values also appear in the report description.
            If txtDate1.Text > txtDate2.Text Then
                TextBinding = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = TextBinding
            End If

        End If

        If Me.RdMahBetween.Checked = True Then
            ' Same ordering for month indexes. Example: index 7 to index 3 becomes 3 to 7 before
            ' CreatePublicSearch reads them.
            If Me.CmbMah1.SelectedIndex > Me.CmbMah2.SelectedIndex Then
                Dim ITmp As Int32
                ITmp = Me.CmbMah2.SelectedIndex
                Me.CmbMah2.SelectedIndex = Me.CmbMah1.SelectedIndex
                Me.CmbMah1.SelectedIndex = ITmp
            End If
        End If
        Return b
    End Function
    ''' <summary>
    ''' Fails only when specific persons are requested but none have been picked yet, meaning
    ''' txtPersons.Tag is still Nothing.
    ''' </summary>
    Function ValidationPersons(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim b As Boolean = True
        '----------------------------------------------------------------------------  اشخاص
        If Me.RDPersonsSelect.Checked = True Then
            If txtPersons.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox(, , "لطفااشخاص مورد نظر خود را انتخاب نماييد.")
                txtPersons.Focus()
                b = False
            End If
        End If
        Return b
    End Function
#End Region

End Class
