' Builds a report of summed Bedehkar and Bestankar values from a period filter and an optional set
' of accounts, then shows it in a CssReportGridEX grid. The radio buttons choose one of six period
' modes: financial year, single date, date range, all months, one month or month range. They also
' choose between all accounts and accounts picked in FrmHazine. On preview, ValidationPublicData
' and ValidationHazine check and normalise the inputs, then CreatePublicSearch and
' CreateSerachForHazine build WHERE fragments that are joined. ShowReportHazine runs FillDt's
' query and passes the table, with CreateColumn's layout, to the report. GetSetNewSalId must be
' set before Load, because Load seeds the default dates and months from that year.
Imports WinAppXml.ProjectSecurity
Imports WinCreatorComponent
Imports DialogDescription.Show
Imports RequireClass
Imports RequireClass.OtherClass
Imports RequireClass.ResultBack
Imports System.Data.SqlClient
Imports BasicData

Public Class FrmGozareshHazine
#Region "Feild"
    ''' <summary>
    ''' Filled once in Load and then reused by the preview, the validators and the report.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSearch As String = ""
    ''' <summary>
    ''' Used only in Load to fill CmbSal with the financial years.
    ''' </summary>
    Dim cs As New LoadClass.LoadComboSal
    ''' <summary>
    ''' Written by CreatePublicSearch with the name of the period mode that built the current
    ''' filter.
    ''' </summary>
    Dim FlagString As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' Passed to CssReportGridEX together with the user name; callers can replace it through
    ''' GetSetMenuName.
    ''' </summary>
    Dim MenuName As String = "MenuItem0411"
    ''' <summary>
    ''' Financial year id that CreateDefaultItem uses at load to seed the default dates and set
    ''' CmbSal's text.
    ''' </summary>
    Dim NewSalId As String = ""
#End Region

#Region "Property"
    ''' <summary>
    ''' Setters in this region trim their input. Load reads this value, so it must be assigned
    ''' before the form is shown.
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
    ''' The user name is handed both to the FrmHazine picker and to the report.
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

#Region "Private Event"
    ''' <summary>
    ''' Order matters here. ConnStr must be set before CreateDefaultItem runs, and CmbSal must be
    ''' filled before CreateDefaultItem assigns its Text, so the year can match a loaded item.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "گزارش مانده حساب درآمدها")
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        cs.LoadComboForSal(CmbSal, New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub
    ''' <summary>
    ''' Each period radio handler enables only the inputs of its own mode and disables the rest. It
    ''' acts only when its button becomes checked, because unchecking raises the same event and the
    ''' newly checked button's handler sets the state.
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
    ''' The all-months mode needs no input beyond the year, so every period control is disabled.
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
    ''' Choosing all accounts only disables the picker. txtHazine.Tag keeps any old selection, but
    ''' CreateSerachForHazine ignores it unless RDHazineSelect is checked.
    ''' </summary>
    Private Sub RDHazine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDHazine.CheckedChanged
        If RDHazine.Checked = True Then
            txtHazine.Enabled = False
            BtnHazine.Enabled = False
        End If

    End Sub
    Private Sub RDHazineSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDHazineSelect.CheckedChanged
        If RDHazineSelect.Checked = True Then
            txtHazine.Enabled = True
            BtnHazine.Enabled = True
        End If

    End Sub
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Close()

    End Sub
    Private Sub BtnHazine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnHazine.Click
        ShowHazine(txtHazine)
    End Sub
    ''' <summary>
    ''' Validation runs before the filter is built because ValidationPublicData may swap the range
    ''' inputs into ascending order. The filter text reads those inputs afterwards.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Dim StrWhere As String
        Dim StrWhereHazine As String
        Me.Cursor = Cursors.WaitCursor
        ' Each validator shows its own message and moves focus when it fails, so nothing more is
        ' reported here. The cursor and progress bar are still reset below.
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) Then
            If ValidationHazine(CmbSal.SelectedItem.Id, ConnStr) Then
                StrWhere = CreatePublicSearch(CmbSal.SelectedItem.Id)
                StrWhereHazine = ""
                StrWhereHazine = CreateSerachForHazine(txtHazine)
                If StrWhereHazine <> "" Then
                    ' With year mode and two picked accounts the result looks like "(IdSal = 5 )
                    ' And ((…IdHazine…))". Without an account filter only the period part is
                    ' wrapped in parentheses.
                    StrWhere = "(" & StrWhere & ") And (" & StrWhereHazine & ")"
                Else
                    StrWhere = "(" & StrWhere & ") "
                End If
                ShowReportHazine(StrWhere, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)
            End If
        End If
        ' Reached on every path, including failed validation, so the form always returns to idle.
        ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Function"
    ''' <summary>
    ''' Builds a ListView used only as a column descriptor for the report. Column 0 is a row-number
    ''' column with no Tag. Each later column carries a PublicDataTypeForColumn whose ColumnName
    ''' matches a field returned by FillDt, whose Tag3 is the header text, and whose DataType is
    ''' Money for the two sums and Text for ids and names.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim Obj As SaveItem.PublicDataTypeForColumn
        Dim Column As String
        Dim Result As New ListView

        Column = "-1"

        ' Column is a String, so CInt("-1") + 1 gives 0, which is stored back as "0". That same
        ' string is the column key, and Columns(Column) with a String argument looks the column up
        ' by that key.
        Column = CInt(Column) + 1
        Result.Columns.Add(Column, "رديف", 60)
        Result.Columns(Column).Tag = Nothing


        Column = CInt(Column) + 1
        Result.Columns.Add(Column, "بدهكار", 100)
        Obj = New SaveItem.PublicDataTypeForColumn
        Obj.ColumnName = "Bedehkar"
        Obj.Tag3 = Result.Columns(Column).Text
        Obj.DataType = CssEnum.ShareCssEnum.DataType.Money
        Result.Columns(Column).Tag = Obj


        Column = CInt(Column) + 1
        Result.Columns.Add(Column, "بستانكار", 100)
        Obj = New SaveItem.PublicDataTypeForColumn
        Obj.ColumnName = "Bestankar"
        Obj.Tag3 = Result.Columns(Column).Text
        Obj.DataType = CssEnum.ShareCssEnum.DataType.Money
        Result.Columns(Column).Tag = Obj


        Column = CInt(Column) + 1
        Result.Columns.Add(Column, "كد هزينه", 100)
        Obj = New SaveItem.PublicDataTypeForColumn
        Obj.ColumnName = "IdHazine"
        Obj.Tag3 = Result.Columns(Column).Text
        Obj.DataType = CssEnum.ShareCssEnum.DataType.Text
        Result.Columns(Column).Tag = Obj


        Column = CInt(Column) + 1
        Result.Columns.Add(Column, "هزينه", 100)
        Obj = New SaveItem.PublicDataTypeForColumn
        Obj.ColumnName = "Hazine"
        Obj.Tag3 = Result.Columns(Column).Text
        Obj.DataType = CssEnum.ShareCssEnum.DataType.Text
        Result.Columns(Column).Tag = Obj


        Column = CInt(Column) + 1
        Result.Columns.Add(Column, "كد كل", 100)
        Obj = New SaveItem.PublicDataTypeForColumn
        Obj.ColumnName = "IdKol"
        Obj.Tag3 = Result.Columns(Column).Text
        Obj.DataType = CssEnum.ShareCssEnum.DataType.Text
        Result.Columns(Column).Tag = Obj


        Column = CInt(Column) + 1
        Result.Columns.Add(Column, "كل", 100)
        Obj = New SaveItem.PublicDataTypeForColumn
        Obj.ColumnName = "Kol"
        Obj.Tag3 = Result.Columns(Column).Text
        Obj.DataType = CssEnum.ShareCssEnum.DataType.Text
        Result.Columns(Column).Tag = Obj

        Return Result

    End Function
    Private Function RetReportDesc1() As String
        Return Me.Text
    End Function
    ''' <summary>
    ''' Supplies the report's second description line, which is text describing the chosen period.
    ''' </summary>
    Private Function RetReportDesc2() As String
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function
    ''' <summary>
    ''' Loads the data, advances the progress bar and opens the report. Every failure ends in a
    ''' message box rather than an exception.
    ''' </summary>
    Private Sub ShowReportHazine(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Dim Result As PublicResultBackProfessional
        Dim i As Integer
        Dim Dt As DataTable
        Dim DateNow As ClassDateTime

        Progress.Value = 0
        Try
            DateNow = New ClassDateTime
            ' The ORDER BY is passed separately because FillDt appends it after the derived table
            ' that wraps both halves of the UNION.
            Result = FillDt(StrSearch, ConnStr, " ORDER BY IdHazine")
            If Result.Result And Not Result.ResultError Then
                Dt = CType(Result.Obj, DataTable)
                If Dt IsNot Nothing Then
                    ' The loop only moves the bar: with four rows it sets 25, 50, 75 and 100. An
                    ' empty table skips the loop, so there is no division by zero, and still opens
                    ' an empty report.
                    For i = 0 To Dt.Rows.Count - 1
                        Progress.Value = CInt(((i + 1) * 100) / Dt.Rows.Count)
                    Next
                    ShowReport(ConnStr, IdSal, Dt, CreateColumn, RetReportDesc1, RetReportDesc2)
                End If
            ElseIf Result.ResultError Then
                ' FillDt reports errors through ResultError instead of throwing, with the message
                ' in Obj.
                ErrorMsgBox(CStr(Result.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                ' Reached only when Result is False without an error flag.
                InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        Progress.Value = 0
    End Sub
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            ' The report key is the form's Name plus "_Report". Errors raised while building or
            ' running the report are caught below and shown in a message box.
            Dim Cr As New CssReportGridEX(ConnStr, Dt, Name & "_Report", Me.Text, IdSal, GetSetUserName, GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            Cr.Run()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function
    ''' <summary>
    ''' Returns a PublicResultBackProfessional. On success it carries the DataTable in Obj; on any
    ''' exception ResultError is True and Obj holds the exception message.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As PublicResultBackProfessional
        Dim Result As New PublicResultBackProfessional
        Dim Ds As New DataSet
        Dim Dt As New DataTable
        Dim Da As New SqlDataAdapter
        Dim cmd As New SqlCommand
        Dim Cn As New SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            ' The query is the UNION ALL of two grouped sums. The first groups
            ' VIEW_Gozaresh_Hazine per IdHazine for IdKol '103'. The second groups
            ' VIEW_Gozaresh_Hazine_Karshenas per IdKarshenas, renaming it to IdHazine and Name+'
            ' '+Family to Hazine, for IdKol '102'. Both halves keep only groups whose Bestankar
            ' sum is 0, and the same StrSearch goes into both WHERE clauses. Every column the
            ' filter names must therefore exist in both views.
            If StrSearch <> "" Then
                ' With an empty StrSearch the CommandText stays empty, so Fill throws and the
                ' caller receives ResultError.
                cmd.CommandText = "SELECT Bedehkar,Bestankar,IdHazine,Hazine,IdKol,Kol From(" & _
                "SELECT SUM(Bedehkar)AS Bedehkar,SUM(Bestankar)AS Bestankar,IdHazine,Hazine,IdKol,Kol FROM dbo.VIEW_Gozaresh_Hazine  Where " & StrSearch & " GROUP BY IdHazine,Hazine,IdKol,Kol HAVING (IdKol = '103')  AND (SUM(Bestankar) = 0) " & _
                "UNION ALL " & _
                "SELECT SUM(Bedehkar)AS Bedehkar,SUM(Bestankar)AS Bestankar,(IdKarshenas) AS IdHazine, (Name+' '+Family) AS Hazine,IdKol,Kol From VIEW_Gozaresh_Hazine_Karshenas Where " & StrSearch & " Group By IdKarshenas,Name+' '+Family,IdKol,Kol HAVING (IdKol = '102')  AND (SUM(Bestankar) = 0) )DRIVEDTBL  " & OrderBy & " "
            End If
            Dt.TableName = "VIEW_Gozaresh_Hazine"
            Ds.Tables.Add(Dt)
            Da.SelectCommand = cmd
            cmd.Connection = Cn
            ' The connection is opened explicitly before Fill and closed straight after. The
            ' Finally block closes it again if an exception left it open.
            Cn.Open()
            Da.Fill(Dt)
            Cn.Close()
            Result.Result = True
            Result.ResultError = False
            Result.Obj = Dt
        Catch ex As Exception
            Result.Result = False
            Result.ResultError = True
            Result.Obj = ex.Message
        Finally
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Returns the company name loaded for DesignClass.GetSetIdCoPro, or "" when LoadSaveItem gives
    ''' Nothing.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        Dim Ds As CompanyManagement.ManageData = New CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, ConnStr)
        Dim Obj As SaveItem.PublicSaveCoPro = Ds.LoadSaveItem(Ds.FillDSMain)
        If Obj IsNot Nothing Then
            Return Obj.CName
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Tests the period radios in a fixed order and returns text for the first checked one. Year
    ''' mode and all-months mode give the same text. Dates are shown through MakoseTarikheShamsi and
    ''' months by the combo text. If no radio is checked it returns "".
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim DateNow As New ClassDateTime
        Dim Str() As String

        If RdSal.Checked = True Then
            Return "در سال مالي " & IdSal
        End If

        If RDDate.Checked = True Then
            Return "در تاريخ " & DateNow.MakoseTarikheShamsi(txtDate.Text)
        End If


        If RdDateBetween.Checked = True Then
            Return "از تاريخ " & DateNow.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & DateNow.MakoseTarikheShamsi(txtDate2.Text)
        End If

        If RdAllMah.Checked = True Then
            Return "در سال مالي " & IdSal
        End If

        If RdMah.Checked = True Then
            Return "در " & CmbMah.Text & " ماه"
        End If


        If RdMahBetween.Checked = True Then
            ' ReDim Str(4) creates five slots, indices 0 to 4, which String.Concat joins in order.
            ReDim Str(4)
            Str(0) = "از "
            Str(1) = CmbMah1.Text
            Str(2) = " ماه تا "
            Str(3) = CmbMah2.Text
            Str(4) = " ماه"
            Return String.Concat(Str)
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Pressing Enter moves focus to the next tab stop, as Tab would.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Enter in the account box opens the picker first, then moves on, so keyboard users can pick
    ''' accounts without the button.
    ''' </summary>
    Private Sub txtHazine_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHazine.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ShowHazine(txtHazine)
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    Private Sub BtnHazine_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnHazine.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ShowHazine(txtHazine)
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmHazine as a read-only modal picker, which returns its selection in Frm.Tag as a
    ''' SelectedListViewItemCollection. A Tag of Nothing leaves the box unchanged. If the box
    ''' already holds a selection, the user must confirm before it is replaced; declining keeps the
    ''' old one.
    ''' </summary>
    Private Sub ShowHazine(ByVal txtPreview As TextBox)
        Dim Frm As New FrmHazine

        Frm.ReadOnlyForm = True
        Frm.GetSetUserName = GetSetUserName
        Frm.ISDoubleClickOrEnter = True
        Frm.ShowDialog()
        If Frm.Tag IsNot Nothing Then
            If txtPreview.Tag IsNot Nothing Then
                If QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                    FillTextHazine(txtPreview, CType(Frm.Tag, ListView.SelectedListViewItemCollection))
                End If
            Else
                FillTextHazine(txtPreview, CType(Frm.Tag, ListView.SelectedListViewItemCollection))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Txt and each item's Tag are late-bound Object values. The collection is stored in Txt.Tag,
    ''' where ValidationHazine and CreateSerachForHazine read it. The text lists one "Id : Name"
    ''' line per item; for two items it becomes "12 : A" and "15 : B", each ending in a line break.
    ''' </summary>
    Private Sub FillTextHazine(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Dim i As Integer
        Dim Obj As Object
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        For i = 0 To AllSelectedItems.Count - 1
            Obj = AllSelectedItems.Item(i).Tag
            Txt.Text = Txt.Text & Obj.Id & " : " & Obj.Name & vbCrLf
        Next
    End Sub
    ''' <summary>
    ''' When the year loads, all three date boxes are seeded from its StartDay and EndDay; on
    ''' failure they keep their current text. Months default to index 0 through index 11, a full
    ''' twelve-month range, and CmbSal's text is set to the year id.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim Ds As New LoadClass.LoadComboSal
        Dim Obj As SaveItem.PublicSalSaveItem
        Dim Result As PublicResultBackProfessional
        Result = Ds.LoadOneSal(IdSal, ConnStr)
        If Result.Result And Not Result.ResultError Then
            Obj = CType(Result.Obj, SaveItem.PublicSalSaveItem)
            txtDate.Text = Obj.StartDay
            txtDate1.Text = Obj.StartDay
            txtDate2.Text = Obj.EndDay
        End If
        CmbMah.SelectedIndex = 0
        CmbMah1.SelectedIndex = 0
        CmbMah2.SelectedIndex = 11
        CmbSal.Text = IdSal
    End Function
    ''' <summary>
    ''' Each checked radio overwrites Str. With one radio checked in the group, exactly one branch
    ''' applies; with none, the result is "". Date inputs are converted through miladi before being
    ''' placed in the SanadDate comparisons.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim DateNow As ClassDateTime
        Dim Str As String = ""
        Dim Ar() As String
        If RdSal.Checked = True Then
            Str = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        End If
        If RDDate.Checked = True Then
            Str = "( SanadDate = '" & New ClassDateTime().miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"
        End If
        If RdDateBetween.Checked = True Then
            ReDim Ar(4)
            Ar(0) = "( SanadDate >= '"
            Ar(1) = New ClassDateTime().miladi(txtDate1.Text)
            Ar(2) = "' And SanadDate <= '"
            Ar(3) = New ClassDateTime().miladi(txtDate2.Text)
            Ar(4) = "' )"
            Str = String.Concat(Ar)
            FlagString = "RdDateBetween"
        End If
        If RdAllMah.Checked = True Then
            Str = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        End If
        DateNow = New ClassDateTime()
        If RdMah.Checked = True Then
            ReDim Ar(4)
            Ar(0) = "( SanadDate >= '"
            ' The zero-based month index and the year give the first and last day of that month,
            ' so the filter covers the whole month.
            Ar(1) = DateNow.miladi(DateNow.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex))
            Ar(2) = "' And  SanadDate <= '"
            Ar(3) = DateNow.miladi(DateNow.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex))
            Ar(4) = "' )"
            Str = String.Concat(Ar)
            FlagString = "RdMah"
        End If
        ' The range runs from the start of CmbMah1's month to the end of CmbMah2's.
        ' ValidationPublicData has already swapped the indices, so for example 7 and 3 arrive as 3
        ' and 7.
        If RdMahBetween.Checked = True Then
            ReDim Ar(4)
            Ar(0) = "( SanadDate >= '"
            Ar(1) = DateNow.miladi(DateNow.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex))
            Ar(2) = "' And  SanadDate <= '"
            Ar(3) = DateNow.miladi(DateNow.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex))
            Ar(4) = "' )"
            Str = String.Concat(Ar)
            FlagString = "RdMahBetween"
        End If
        Return Str
    End Function
    ''' <summary>
    ''' Returns "" unless picked-accounts mode is on. Otherwise it wraps the IdHazine condition
    ''' built from txtHazine.Tag in parentheses.
    ''' </summary>
    Private Function CreateSerachForHazine(ByVal txtPreview As TextBox) As Object
        Dim Str As Object = ""
        If RDHazineSelect.Checked = True Then
            Str = "(" & New CreateSearch().CreateSearchBySelectedItemByPublicSaveItemIdString("IdHazine", txtPreview.Tag) & ")"
        End If
        Return Str
    End Function
    ''' <summary>
    ''' Checks only the single-date and date-range modes; all other modes pass. The dates are
    ''' compared as text against MinYearMD and MaxYearMD, so the check relies on the text format
    ''' sorting in date order. In range and month-range modes it also reorders the inputs, which
    ''' changes what the user sees.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim ValidForm As ValidationData
        Dim ValidForm1 As ValidationData
        Dim ValidForm2 As ValidationData
        Dim Str As String
        Dim i As Integer
        ' Ar(0) holds the shared message prefix; Ar(1) to Ar(4) are filled only when the single
        ' date is out of range.
        Dim Ar(4) As String
        Ar(0) = "محدوده تاريخ بايد مابين "
        If RDDate.Checked = True Then
            ' A trimmed "/  /" is treated as an empty date. An empty single date shows a message,
            ' takes focus and returns False.
            If Trim(txtDate.Text) <> "/  /" Then
                ValidForm = New ValidationData
                If ValidForm.ValidData(txtDate.Text) Then

                    If txtDate.Text < ValidForm.MinYearMD Or txtDate.Text > ValidForm.MaxYearMD Then
                        txtDate.Focus()
                        Ar(1) = ValidForm.MinYearMD
                        Ar(2) = " تا "
                        Ar(3) = ValidForm.MaxYearMD
                        Ar(4) = " باشد."
                        ErrorMsgBox("", False, String.Concat(Ar))
                        Return False
                    End If

                Else
                    txtDate.Focus()
                    ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                txtDate.Focus()
                ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
        End If

        If RdDateBetween.Checked = True Then
            If Trim(txtDate1.Text) <> "/  /" Then
                ValidForm1 = New ValidationData
                If ValidForm1.ValidData(txtDate1.Text) Then

                    If txtDate1.Text < ValidForm1.MinYearMD Or txtDate1.Text > ValidForm1.MaxYearMD Then
                        txtDate1.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidForm1.MinYearMD & " تا " & ValidForm1.MaxYearMD & " باشد.")
                        Return False
                    End If

                Else
                    txtDate1.Focus()
                    ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                txtDate1.Focus()
                ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
            If Trim(txtDate2.Text) <> "/  /" Then
                ValidForm2 = New ValidationData
                If ValidForm2.ValidData(txtDate2.Text) Then

                    If txtDate2.Text < ValidForm2.MinYearMD Or txtDate2.Text > ValidForm2.MaxYearMD Then
                        txtDate2.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidForm2.MinYearMD & " تا " & ValidForm2.MaxYearMD & " باشد.")
                        Return False
                    End If

                Else
                    txtDate2.Focus()
                    ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                txtDate2.Focus()
                ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
            ' A reversed range is swapped rather than rejected. If txtDate1 holds the later text,
            ' the two boxes exchange values so the SanadDate filter ascends.
            If txtDate1.Text > txtDate2.Text Then
                Str = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = Str
            End If
        End If

        If RdMahBetween.Checked = True Then
            ' Month indices are swapped the same way. For example, 7 and 3 become 3 and 7, so
            ' CreatePublicSearch always builds an ascending range.
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                i = CmbMah2.SelectedIndex
                CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                CmbMah1.SelectedIndex = i
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' In picked-accounts mode it requires txtHazine.Tag, which only FillTextHazine sets, to be
    ''' non-Nothing. It checks nothing about how many items that collection holds.
    ''' </summary>
    Public Function ValidationHazine(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        If RDHazineSelect.Checked = True Then
            If txtHazine.Tag Is Nothing Then
                ErrorMsgBox("", False, "لطفا حساب يا حساب هاي هزينه مورد نظر خود را انتخاب نماييد.")
                txtHazine.Focus()
                Return False
            End If
        End If
        Return True
    End Function
#End Region

End Class
