Imports System.Data.SqlClient
Imports RequireClass
Imports RequireClass.CompanyManagement
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem

''' <summary>
''' Lets the user choose a reporting period (fiscal year, one date, a date range, all months, one
''' month or a month range), checks it, and turns it into a SQL filter. That filter drives a grouped
''' query over two views. Each returned row then gets NameHesab and PriceHesab filled according to
''' its IdKol. The table and a set of column definitions are then handed to CssReportGridEX for
''' display.
''' </summary>
Public Class FrmGozareshSoudZiyan
    ''' <summary>
    ''' Filled in Load from the application configuration; it stays empty until Load has run, and
    ''' Preview passes it on to validation and the query.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    Dim cs As New RequireClass.LoadClass.LoadComboSal
    ''' <summary>
    ''' Records which period branch CreatePublicSearch last built a filter for; in this class it is
    ''' only ever written.
    ''' </summary>
    Private FlagString As String = ""

    ''' <summary>
    ''' The host sets this before the form loads; Load uses it to prefill the date boxes and the
    ''' year combo text.
    ''' </summary>
    Private NewSalId As String = "" 'SetValue In ControlConainer Form

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property

    ''' <summary>
    ''' Passed to CssReportGridEX along with the user name; the host can replace the default, and
    ''' the setter trims it.
    ''' </summary>
    Private MenuName As String = "MenuItem043"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
    End Property


    ''' <summary>
    ''' CssReportGridEX.Dll
    ''' </summary>
    Private UserName As String = "" 'SetValue In ControlConainer Form
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property

    ''' <summary>
    ''' The order matters: the year combo must be filled before CreateDefaultItem sets its text to
    ''' GetSetNewSalId, and ConnStr must be read before CreateDefaultItem queries the year record.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OtherClass.CallHelp(sender, Me, "گزارش سودوزيان")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        cs.LoadComboForSal(CmbSal, (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value)
        Me.CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the radio being cleared and for the one being set, so each
    ''' handler acts only when its own radio is checked. It enables just the inputs its period mode
    ''' reads and disables the rest.
    ''' </summary>
    Private Sub RDSal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdSal.CheckedChanged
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
    ''' Single-date mode: only txtDate is used, so it is enabled and given focus.
    ''' </summary>
    Private Sub RDDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDDate.CheckedChanged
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
    ''' Date-range mode enables both range boxes and puts the cursor in the start date.
    ''' </summary>
    Private Sub RdDateBetween_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdDateBetween.CheckedChanged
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
    ''' All-months mode needs no input here, so every input is disabled. BtnPreview still reads the
    ''' year from CmbSal's selected item, even while CmbSal is disabled.
    ''' </summary>
    Private Sub RdAllMah_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdAllMah.CheckedChanged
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

    Private Sub RdMah_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdMah.CheckedChanged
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
    ''' Month-range mode uses CmbMah1 as the first month and CmbMah2 as the last; validation swaps
    ''' them if they are reversed.
    ''' </summary>
    Private Sub RdMahBetween_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdMahBetween.CheckedChanged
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


    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Preview flow: validate the chosen period, build the WHERE fragment for the selected year,
    ''' then fetch and show. The wait cursor and the progress bar are reset whether validation
    ''' passes or fails.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Me.Cursor = Cursors.WaitCursor
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) Then
            Dim Str As String = Me.CreatePublicSearch(CmbSal.SelectedItem.Id)
            ' Wraps the fragment so it stays a single predicate once spliced into the query. For
            ' example, "IdSal = 1390 " becomes "(IdSal = 1390 ) ".
            Str = "(" & Str & ") "
            Me.ShowReport_(Str, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)
        End If
        Me.ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub


#Region "Create Column for List View (Columns Name,Column Index ,DataType to Call Show Report Dt => Dll)"
    ''' <summary>
    ''' Builds a ListView that is never shown and serves only as a column descriptor for the report
    ''' DLL. Every column after the first carries a PublicDataTypeForColumn holding the database
    ''' column name, the caption (Tag3) and the data type. Each ColumnName must match a column
    ''' selected in FillDt.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim Lst As New ListView
        Dim PublicDataTypeForColumn As PublicDataTypeForColumn
        ' The index is kept as a string and stepped through CInt. "-1" becomes 0 for the first
        ' column, then 1, 2 and so on. Each value also serves as the column's key in
        ' Columns.Add(key, text, width).
        Dim ColumnIndex As String = "-1"
        ColumnIndex = CInt(ColumnIndex) + 1
        ' The row-number column has no Tag, so it maps to no database column.
        Lst.Columns.Add(ColumnIndex, "رديف", 60)
        Lst.Columns(ColumnIndex).Tag = Nothing

        ColumnIndex = CInt(ColumnIndex) + 1
        Lst.Columns.Add(ColumnIndex, "بدهكار", 100)
        PublicDataTypeForColumn = New PublicDataTypeForColumn
        PublicDataTypeForColumn.ColumnName = "Bedehkar" 'Db
        PublicDataTypeForColumn.Tag3 = Lst.Columns(ColumnIndex).Text 'Show
        PublicDataTypeForColumn.DataType = CssEnum.ShareCssEnum.DataType.DataTypeNumeric
        Lst.Columns(ColumnIndex).Tag = PublicDataTypeForColumn

        ColumnIndex = CInt(ColumnIndex) + 1
        Lst.Columns.Add(ColumnIndex, "بستانكار", 100)
        PublicDataTypeForColumn = New PublicDataTypeForColumn
        PublicDataTypeForColumn.ColumnName = "Bestankar" 'Db
        PublicDataTypeForColumn.Tag3 = Lst.Columns(ColumnIndex).Text 'Show
        PublicDataTypeForColumn.DataType = CssEnum.ShareCssEnum.DataType.DataTypeNumeric
        Lst.Columns(ColumnIndex).Tag = PublicDataTypeForColumn

        ColumnIndex = CInt(ColumnIndex) + 1
        Lst.Columns.Add(ColumnIndex, "درآمد", 100)
        PublicDataTypeForColumn = New PublicDataTypeForColumn
        PublicDataTypeForColumn.ColumnName = "MoeinDaramad" 'Db
        PublicDataTypeForColumn.Tag3 = Lst.Columns(ColumnIndex).Text 'Show
        PublicDataTypeForColumn.DataType = CssEnum.ShareCssEnum.DataType.DataTypeString
        Lst.Columns(ColumnIndex).Tag = PublicDataTypeForColumn

        ColumnIndex = CInt(ColumnIndex) + 1
        Lst.Columns.Add(ColumnIndex, "هزينه", 100)
        PublicDataTypeForColumn = New PublicDataTypeForColumn
        PublicDataTypeForColumn.ColumnName = "Hazine" 'Db
        PublicDataTypeForColumn.Tag3 = Lst.Columns(ColumnIndex).Text 'Show
        PublicDataTypeForColumn.DataType = CssEnum.ShareCssEnum.DataType.DataTypeString
        Lst.Columns(ColumnIndex).Tag = PublicDataTypeForColumn

        ColumnIndex = CInt(ColumnIndex) + 1
        Lst.Columns.Add(ColumnIndex, "كد كل", 100)
        PublicDataTypeForColumn = New PublicDataTypeForColumn
        PublicDataTypeForColumn.ColumnName = "IdKol" 'Db
        PublicDataTypeForColumn.Tag3 = Lst.Columns(ColumnIndex).Text 'Show
        PublicDataTypeForColumn.DataType = CssEnum.ShareCssEnum.DataType.DataTypeString
        Lst.Columns(ColumnIndex).Tag = PublicDataTypeForColumn

        ColumnIndex = CInt(ColumnIndex) + 1
        Lst.Columns.Add(ColumnIndex, "كل", 100)
        PublicDataTypeForColumn = New PublicDataTypeForColumn
        PublicDataTypeForColumn.ColumnName = "Kol" 'Db
        PublicDataTypeForColumn.Tag3 = Lst.Columns(ColumnIndex).Text 'Show
        PublicDataTypeForColumn.DataType = CssEnum.ShareCssEnum.DataType.DataTypeString
        Lst.Columns(ColumnIndex).Tag = PublicDataTypeForColumn

        ColumnIndex = CInt(ColumnIndex) + 1
        Lst.Columns.Add(ColumnIndex, "نام حساب", 100)
        PublicDataTypeForColumn = New PublicDataTypeForColumn
        PublicDataTypeForColumn.ColumnName = "NameHesab" 'Db
        PublicDataTypeForColumn.Tag3 = Lst.Columns(ColumnIndex).Text 'Show
        PublicDataTypeForColumn.DataType = CssEnum.ShareCssEnum.DataType.DataTypeString
        Lst.Columns(ColumnIndex).Tag = PublicDataTypeForColumn

        ColumnIndex = CInt(ColumnIndex) + 1
        ' PriceHesab arrives from SQL as 0 and gets its real value in ShowReport_ before display.
        Lst.Columns.Add(ColumnIndex, "مبلغ", 100)
        PublicDataTypeForColumn = New PublicDataTypeForColumn
        PublicDataTypeForColumn.ColumnName = "PriceHesab" 'Db
        PublicDataTypeForColumn.Tag3 = Lst.Columns(ColumnIndex).Text 'Show
        PublicDataTypeForColumn.DataType = CssEnum.ShareCssEnum.DataType.DataTypeNumeric
        Lst.Columns(ColumnIndex).Tag = PublicDataTypeForColumn

        Return Lst
    End Function
#End Region

#Region "Fill Text Helper For Integra Text Controls ReportDesc1 ReportName "

    ''' <summary>
    ''' Supplies the first report heading from the form caption.
    ''' </summary>
    Private Function RetReportDesc1() As String
        Return Me.Text
    End Function

    ''' <summary>
    ''' Supplies the second report heading, a description of the chosen period for the selected
    ''' year.
    ''' </summary>
    Private Function RetReportDesc2() As String
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function

#End Region

#Region "Show Report"

#Region "ShowReport_"
    ''' <summary>
    ''' Runs FillDt, derives each row's display name and amount, and passes the table to ShowReport.
    ''' Any exception is shown in an error box, and the progress bar always ends at 0.
    ''' </summary>
    Private Sub ShowReport_(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Dim Result As ResultBack.PublicResultBackProfessional
        Dim Dt As DataTable
        Dim DR As DataRow
        Dim i As Integer

        Progress.Value = 0
        Try

            Dim CD As New ClassDateTime
            ' The ORDER BY is appended after the outer derived table, so it sorts the combined
            ' rows from both UNION branches.
            Result = Me.FillDt(StrSearch, ConnStr, " ORDER BY Bedehkar,Bestankar")


            ' There are three outcomes: a table, an error whose message is held in Result.Obj, or
            ' neither, which shows the no-data message.
            If Result.Result And Not Result.ResultError Then
                Dt = Result.Obj
                If Dt Is Nothing = False Then
                    For i = 0 To Dt.Rows.Count - 1
                        DR = Dt.Rows(i)
                        ' Rows with IdKol 105 take their name from MoeinDaramad and their amount
                        ' from Bestankar. Rows with IdKol 102 or 103 take the name from Hazine and
                        ' the amount from Bedehkar. Any other IdKol keeps the '' and 0
                        ' placeholders set by the query. The comparisons are late-bound on the
                        ' column's object value.
                        If DR("IdKol") = 105 Then
                            DR("NameHesab") = DR("MoeinDaramad")
                            DR("PriceHesab") = DR("Bestankar")
                        ElseIf DR("IdKol") = 102 Then
                            DR("NameHesab") = DR("Hazine")
                            DR("PriceHesab") = DR("Bedehkar")
                        ElseIf DR("IdKol") = 103 Then
                            DR("NameHesab") = DR("Hazine")
                            DR("PriceHesab") = DR("Bedehkar")
                        End If
                        ' Commits the edits so the table handed to the report holds no pending
                        ' changes; it is called on every pass, over the whole table.
                        Dt.AcceptChanges()

                        ' Percentage of rows processed. With 4 rows it goes 25, 50, 75, then 100;
                        ' CInt rounds the floating division.
                        Progress.Value = CInt((((i + 1) * 100) / Dt.Rows.Count))
                    Next
                    ' Also reached with an empty table: the loop is skipped and the report opens
                    ' with no rows.
                    Me.ShowReport(ConnStr, IdSal, Dt, CreateColumn, RetReportDesc1, RetReportDesc2)
                End If
            ElseIf Result.ResultError Then
                DialogDescription.Show.ErrorMsgBox(CStr(Result.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                DialogDescription.Show.InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        Progress.Value = 0
    End Sub
#End Region

#Region "Show Report"
    ''' <summary>
    ''' Builds the report viewer from the connection, the prepared table, a report name made from
    ''' the form name plus "_Report", the caption, the year, the user name, the menu name, the
    ''' column descriptors and both headings, then runs it. Failures are shown as an error box
    ''' instead of being raised.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            Dim obj As New CssReportGridEX(ConnStr, Dt, Me.Name & "_Report", Text, IdSal, Me.GetSetUserName, Me.GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            obj.Run()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function
#End Region

#Region "Fill DT"
    ''' <summary>
    ''' Runs the profit-and-loss query with the given filter and ordering. On success Result.Obj is
    ''' a DataTable; on failure it is the exception message as a string. Callers must check
    ''' ResultError before casting Obj.
    ''' </summary>
    Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
        Dim Result As New ResultBack.PublicResultBackProfessional
        Dim MyDs As New DataSet
        Dim MyDataTable As New DataTable
        Dim MyDa As New SqlDataAdapter
        Dim Cmd As New SqlCommand
        Dim Cn As New SqlConnection
        Try

            Cn.ConnectionString = ConnStr

            If StrSearch <> "" Then
                ' The first branch sums Bedehkar and Bestankar from VIEW_Gozaresh_SoudZiyan for
                ' matching rows other than IdKol 102. The second branch takes IdKol 102 rows from
                ' VIEW_Gozaresh_Hazine_Karshenas, using Kol as MoeinDaramad and Name plus Family
                ' as Hazine. Both branches group by MoeinDaramad, Hazine, IdKol and Kol. The
                ' filter is inserted into both, so any column it names (IdSal or SanadDate) must
                ' exist in both views. The outer select adds the NameHesab and PriceHesab
                ' placeholders.
                Cmd.CommandText = "SELECT Bedehkar,Bestankar,MoeinDaramad,Hazine,IdKol,Kol,'' AS NameHesab,Convert(numeric(18,0),0) AS PriceHesab From(SELECT SUM(Bedehkar)AS Bedehkar,SUM(Bestankar)AS Bestankar,MoeinDaramad,Hazine,IdKol,Kol FROM   VIEW_Gozaresh_SoudZiyan Where (" & StrSearch & ") And IdKol<>102 GROUP BY MoeinDaramad,Hazine,IdKol,Kol UNION ALL SELECT SUM(Bedehkar)AS Bedehkar,SUM(Bestankar)AS Bestankar,MoeinDaramad, Hazine,IdKol,Kol From(SELECT Bedehkar, Bestankar,(Kol) AS MoeinDaramad,(Name +' '+ Family) As Hazine,IdKol,Kol From VIEW_Gozaresh_Hazine_Karshenas Where (" & StrSearch & " And IdKol=102) ) DRIVEDTBL1  GROUP BY MoeinDaramad,Hazine,IdKol,Kol )DRIVEDTBL " & OrderBy
            End If
            MyDataTable.TableName = "VIEW_Gozaresh_SoudZiyan"
            MyDs.Tables.Add(MyDataTable)
            MyDa.SelectCommand = Cmd
            Cmd.Connection = Cn
            Cn.Open()
            MyDa.Fill(MyDataTable)
            Cn.Close()
            Result.Result = True
            Result.ResultError = False
            ' Obj carries the filled table only on this path; the catch block stores a string in
            ' its place.
            Result.Obj = MyDataTable
        Catch ex As Exception
            Result.Result = False
            Result.ResultError = True
            Result.Obj = ex.Message
        Finally
            ' Closes the connection when an exception was raised after Open, before the Close in
            ' the Try could run.
            If Cn.State = ConnectionState.Open Then Cn.Close()
        End Try
        Return Result
    End Function
#End Region

#End Region

#Region "Set Default Value"


    ''' <summary>
    ''' Loads the company record through ManageData for DesignClass.GetSetIdCoPro and returns its
    ''' CName, or an empty string when nothing loads.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        Dim MD As New ManageData(DesignClass.GetSetIdCoPro, ConnStr)
        Dim dsMain As PublicSaveCoPro = MD.LoadSaveItem(MD.FillDSMain)
        If dsMain Is Nothing = False Then
            Return dsMain.CName
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Builds the period heading from the checked radio. Fiscal-year and all-months modes give the
    ''' same text with the year id. Date modes pass the box text through MakoseTarikheShamsi, month
    ''' modes use the combo text, and no checked radio gives an empty string.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim CD As New ClassDateTime
        If RdSal.Checked Then
            Return "در سال مالي " & IdSal
        ElseIf RDDate.Checked Then
            Return "در تاريخ " & CD.MakoseTarikheShamsi(txtDate.Text)
        ElseIf RdDateBetween.Checked Then
            Return "از تاريخ " & CD.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & CD.MakoseTarikheShamsi(txtDate2.Text)
        ElseIf RdAllMah.Checked Then
            Return "در سال مالي " & IdSal
        ElseIf RdMah.Checked Then
            Return "در " & CmbMah.Text & " ماه"
        ElseIf RdMahBetween.Checked Then
            Return "از " & CmbMah1.Text & " ماه تا " & CmbMah2.Text & " ماه"
        Else
            Return ""
        End If
    End Function

#End Region

#Region "Create Sherkatayi"
    ''' <summary>
    ''' Pressing Enter moves focus to the next control in tab order: forward, tab stops only,
    ''' including nested controls, and wrapping at the end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Return) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
#End Region

#Region "Create Hazine"
    Private Sub txtHazine_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Return) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnHazine_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Return) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmHazine as a modal read-only picker, which returns its selection in Frm.Tag. If the
    ''' target box already holds a selection (its Tag is set), the user must confirm with OK before
    ''' it is replaced; cancelling the picker changes nothing.
    ''' </summary>
    Private Sub ShowHazine(ByVal txtPreview As System.Windows.Forms.TextBox)
        Dim Frm As New BasicData.FrmHazine
        Frm.ReadOnlyForm = True
        Frm.GetSetUserName = GetSetUserName
        Frm.ISDoubleClickOrEnter = True
        Frm.ShowDialog()
        If Frm.Tag Is Nothing = False Then
            If txtPreview.Tag Is Nothing Then
                Me.FillTextHazine(txtPreview, Frm.Tag)
            Else
                If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                    Me.FillTextHazine(txtPreview, Frm.Tag)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the selection in Txt.Tag, which is how ShowHazine later knows a previous choice
    ''' exists. It writes one "Id : Name" line per selected item, reading both through late binding
    ''' on each item's Tag.
    ''' </summary>
    Private Sub FillTextHazine(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Dim Name As Object
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        For i As Integer = 0 To AllSelectedItems.Count - 1
            Name = AllSelectedItems(i).Tag
            Txt.Text = Txt.Text & Name.Id & " : " & Name.Name & vbCrLf
        Next
    End Sub


#End Region

#Region "Create Default Date "
    ''' <summary>
    ''' Prefills the single date and the date range with the start and end days of the given year
    ''' when that year's record loads. The month controls default to the first month and to a
    ''' first-to-twelfth range, so CmbMah2 needs at least 12 items. The year combo text is set even
    ''' if the load fails.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim Result As ResultBack.PublicResultBackProfessional
        Dim SalLoader As New LoadClass.LoadComboSal
        Result = SalLoader.LoadOneSal(IdSal, ConnStr)
        If Result.Result And Not Result.ResultError Then
            Dim PublicSalSaveItem As PublicSalSaveItem = Result.Obj
            txtDate.Text = PublicSalSaveItem.StartDay
            txtDate1.Text = PublicSalSaveItem.StartDay
            txtDate2.Text = PublicSalSaveItem.EndDay
        End If
        Me.CmbMah.SelectedIndex = 0
        Me.CmbMah1.SelectedIndex = 0
        Me.CmbMah2.SelectedIndex = 11
        Me.CmbSal.Text = IdSal
    End Function
#End Region

#Region "Create PublicSearch"
    ''' <summary>
    ''' Builds the bare WHERE fragment for the checked period mode. The first chain handles year and
    ''' date modes and the second block handles month modes; because the radios are exclusive, only
    ''' one assignment takes effect, and with no radio checked the result is empty. Dates go through
    ''' miladi before being quoted. For a month range from index 2 to 4, the bounds are
    ''' CreateDateByMonthMinimum(IdSal, 2) and CreateDateByMonthMaximum(IdSal, 4).
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim str As String = ""
        Dim CD As ClassDateTime
        If RdSal.Checked Then
            str = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf RDDate.Checked Then
            str = "( SanadDate = '" & New ClassDateTime().miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked Then
            str = "( SanadDate >= '" & New ClassDateTime().miladi(txtDate1.Text) & "' And SanadDate <= '" & New ClassDateTime().miladi(txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"
        End If
        ' When a year or date mode is checked, the Else path still runs but matches neither month
        ' radio, so the str built above is kept.
        If RdAllMah.Checked Then
            ' Unlike the RdSal branch, this one quotes the year: year 1390 gives IdSal = '1390'
            ' here and IdSal = 1390 above.
            str = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        Else
            CD = New ClassDateTime
            If RdMah.Checked Then
                str = "( SanadDate >= '" & CD.miladi(CD.CreateDateByMonthMinimum(IdSal, Me.CmbMah.SelectedIndex)) & "' And  SanadDate <= '" & CD.miladi(CD.CreateDateByMonthMaximum(IdSal, Me.CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"
            ElseIf RdMahBetween.Checked Then
                str = "( SanadDate >= '" & CD.miladi(CD.CreateDateByMonthMinimum(IdSal, Me.CmbMah1.SelectedIndex)) & "' And  SanadDate <= '" & CD.miladi(CD.CreateDateByMonthMaximum(IdSal, Me.CmbMah2.SelectedIndex)) & "' )"
                FlagString = "RdMahBetween"
            End If
        End If
        Return str
    End Function
    Private Function CreateSerachForHazine(ByVal txtPreview As TextBox)
        Return ""
    End Function
#End Region

#Region "Validation Date"
    ''' <summary>
    ''' Checks only the single-date, date-range and month-range modes. It stops at the first bad
    ''' field, focuses it, shows a message and returns False. It also reorders a reversed range in
    ''' place, so later steps always see start before end.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim Result As Boolean = True

        Dim DateValidation As ValidationData
        If RDDate.Checked Then
            ' A box whose trimmed text equals "/  /" counts as an empty entry and is rejected.
            If Trim(txtDate.Text) <> "/  /" Then
                DateValidation = New ValidationData
                If DateValidation.ValidData(txtDate.Text) Then
                    ' These are string comparisons, so they order correctly only when the entered
                    ' date and the MinYearMD and MaxYearMD limits share the same zero-padded
                    ' layout.
                    If txtDate.Text < DateValidation.MinYearMD Or txtDate.Text > DateValidation.MaxYearMD Then
                        txtDate.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & DateValidation.MinYearMD & " تا " & DateValidation.MaxYearMD & " باشد.")
                        Result = False
                        Return Result
                    End If
                Else
                    txtDate.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Result = False
                    Return Result
                End If
            Else
                txtDate.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Result = False
                Return Result
            End If
        End If
        If RdDateBetween.Checked Then
            If Trim(txtDate1.Text) <> "/  /" Then
                DateValidation = New ValidationData
                If DateValidation.ValidData(txtDate1.Text) Then
                    If txtDate1.Text < DateValidation.MinYearMD Or txtDate1.Text > DateValidation.MaxYearMD Then
                        txtDate1.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & DateValidation.MinYearMD & " تا " & DateValidation.MaxYearMD & " باشد.")
                        Result = False
                        Return Result
                    End If
                Else
                    txtDate1.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Result = False
                    Return Result
                End If
            Else
                txtDate1.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Result = False
                Return Result
            End If
            If Trim(txtDate2.Text) <> "/  /" Then
                DateValidation = New ValidationData
                If DateValidation.ValidData(txtDate2.Text) Then
                    If txtDate2.Text < DateValidation.MinYearMD Or txtDate2.Text > DateValidation.MaxYearMD Then
                        txtDate2.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & DateValidation.MinYearMD & " تا " & DateValidation.MaxYearMD & " باشد.")
                        Result = False
                        Return Result
                    End If
                Else
                    txtDate2.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Result = False
                    Return Result
                End If
            Else
                txtDate2.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Result = False
                Return Result
            End If
            ' Swaps a reversed range, again by string order. Entering 1390/05/01 then 1390/02/10
            ' leaves txtDate1 holding 1390/02/10. CreatePublicSearch and GetDateForReport then
            ' read the swapped values.
            If txtDate1.Text > txtDate2.Text Then
                Dim x As String = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = x
            End If
        End If
        If RdMahBetween.Checked Then
            ' Months are compared by list position. Choosing index 8 as the start and 3 as the end
            ' swaps them, so the range runs from index 3 to 8.
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                Dim x As Integer
                x = CmbMah2.SelectedIndex
                CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                CmbMah1.SelectedIndex = x
            End If
        End If
        ' Every failure above has already returned, so this return is always True.
        Return Result
    End Function
#End Region

End Class
