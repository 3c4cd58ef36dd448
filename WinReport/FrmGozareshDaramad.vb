Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports DialogDescription.Show
Imports RequireClass
Imports BasicData
Imports WinAppXml
Imports WinCreatorComponent
Imports System.Windows.Forms

''' <summary>
''' Form that collects the report filter (a Sal choice, a single date, a date range, one month, a
''' month range, or all months, plus an optional set of selected Daramad accounts), checks it, turns
''' it into a SQL WHERE clause and shows the grouped result in a CssReportGridEX grid. The Load
''' handler must run first because it fills ConnStr and CmbSal. Preview then runs
''' ValidationPublicData, ValidationDaramad, CreatePublicSearch, CreateSerachForDaramad,
''' ShowReportDaramad, FillDt and ShowReport, in that order.
''' </summary>
Public Class FrmGozareshDaramad

    ''' <summary>
    ''' Stays empty until the Load handler reads it from the configuration, and is then passed to
    ''' every query and to the report grid.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Used only by the Load handler to fill CmbSal with the available Sal entries.
    ''' </summary>
    Dim cs As New LoadClass.LoadComboSal
    ''' <summary>
    ''' CreatePublicSearch sets this to the name of the radio button whose clause it built last.
    ''' </summary>
    Dim FlagString As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' Passed unchanged to the report grid in ShowReport together with the user name.
    ''' </summary>
    Dim MenuName As String = "MenuItem0421"
    ''' <summary>
    ''' The Load handler reads this to pick the default Sal and the default dates, so a caller sets
    ''' it before the form is shown.
    ''' </summary>
    Dim NewSalId As String = ""
    Public Property GetSetNewSalId() As String
        Get
            Return Me.NewSalId
        End Get
        Set(ByVal Value As String)
            ' The setter trims, so a value such as " 12 " is stored as "12" and matches the CmbSal
            ' text set in CreateDefaultItem.
            Me.NewSalId = Trim(Value)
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
    ''' <summary>
    ''' Registers help, reads the connection string, fills CmbSal and then applies defaults;
    ''' CreateDefaultItem comes last because it sets CmbSal.Text, which only matches once the combo
    ''' has been filled.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call OtherClass.CallHelp(sender, Me, "گزارش مانده حساب درآمدها")

        'fill connection string
        ConnStr = New ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value

        'fill combo 
        cs.LoadComboForSal(CmbSal, New ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)

        '''' create default item 
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub
    '////////////////////////////////////////////////////////////////////////////////////////////
    '////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub RDSal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdSal.CheckedChanged
        ' Each mode handler acts only when its button becomes checked, so the event raised by the
        ' button being unchecked changes nothing; it enables just the inputs its mode reads and
        ' disables all others.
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
            ' Only the single-date box is read in this mode, so focus goes straight to it.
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
            ' Both range boxes are enabled and focus starts on the lower bound.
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
    ''' In this mode the search uses only the Sal id passed in, so no input stays enabled.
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
            ' Only CmbMah is read in this mode, through its SelectedIndex.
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
            ' The two month combos give the start month and end month; ValidationPublicData swaps
            ' them if they are reversed.
            CmbMah1.Enabled = True
            CmbMah2.Enabled = True
            CmbMah.Enabled = False
            CmbSal.Enabled = False
            txtDate.Enabled = False
            txtDate1.Enabled = False
            txtDate2.Enabled = False
        End If
    End Sub

    Private Sub RDDaramad_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDDaramad.CheckedChanged
        ' Disables the picker, but any earlier selection stays in txtDaramad.Tag;
        ' CreateSerachForDaramad ignores it unless RDDaramadSelect is checked.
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
    '////////////////////////////////////////////////////////////////////////////////////////////
    '////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub BtnDaramad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDaramad.Click
        ' Opens the Daramad picker, which writes its selection into txtDaramad.
        ShowDaramad(txtDaramad)
    End Sub

    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        '''' show report 
        Me.Cursor = Cursors.WaitCursor
        ' Validation has to run before the search is built, because it may swap reversed date
        ' boxes or month combos in place, and CreatePublicSearch reads those controls afterwards.
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) = True Then
            If ValidationDaramad(CmbSal.SelectedItem.Id, ConnStr) = True Then

                '---------------------------------------------
                Dim Str As String = CreatePublicSearch(CmbSal.SelectedItem.Id)
                Dim StrDaramad As String = ""

                StrDaramad = CreateSerachForDaramad(txtDaramad)
                ' For example "IdSal = 5 " and "(X)" become "(IdSal = 5 ) And ((X))"; with no
                ' account filter only the period clause is wrapped.
                If StrDaramad <> "" Then
                    Str = "(" & Str & ") And (" & StrDaramad & ")"
                Else
                    Str = "(" & Str & ") "
                End If
                ''''''''''
                Call ShowReportDaramad(Str, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)
            End If
        End If
        ' Reached on every path, including a failed validation, so the progress bar and cursor are
        ' always reset.
        ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub

    '''''''''''''''شكيل كردن ستونها جهت ذخيره سازي در دي بي
    Private Function CreateColumn() As ListView
        Dim Lst As New ListView
        Dim Str As String
        Dim SaveItemForColumn As SaveItem.PublicDataTypeForColumn

        Str = "-1"
        ' Str starts as "-1"; the integer conversion plus one gives 0, which is stored back as
        ' "0", and each later step advances the key by one.
        Str = CType(Str, Integer) + 1
        Lst.Columns.Add(Str, "رديف", 60)
        ' The row-number column maps to no data column, so its Tag is Nothing.
        Lst.Columns(Str).Tag = Nothing

        Str = CType(Str, Integer) + 1
        Lst.Columns.Add(Str, "بدهكار", 100)
        SaveItemForColumn = New SaveItem.PublicDataTypeForColumn
        SaveItemForColumn.ColumnName = "Bedehkar"
        SaveItemForColumn.Tag3 = Lst.Columns(Str).Text
        ' The two summed amount columns are typed Tedad, while the code and name columns below are
        ' typed String.
        SaveItemForColumn.DataType = CssEnum.ShareCssEnum.DataType.Tedad
        Lst.Columns(Str).Tag = SaveItemForColumn

        Str = CType(Str, Integer) + 1
        Lst.Columns.Add(Str, "بستانكار", 100)
        SaveItemForColumn = New SaveItem.PublicDataTypeForColumn
        SaveItemForColumn.ColumnName = "Bestankar"
        SaveItemForColumn.Tag3 = Lst.Columns(Str).Text
        SaveItemForColumn.DataType = CssEnum.ShareCssEnum.DataType.Tedad
        Lst.Columns(Str).Tag = SaveItemForColumn

        Str = CType(Str, Integer) + 1
        Lst.Columns.Add(Str, "كد معين", 100)
        SaveItemForColumn = New SaveItem.PublicDataTypeForColumn
        SaveItemForColumn.ColumnName = "IdMoeinDaramad"
        SaveItemForColumn.Tag3 = Lst.Columns(Str).Text
        SaveItemForColumn.DataType = CssEnum.ShareCssEnum.DataType.String
        Lst.Columns(Str).Tag = SaveItemForColumn

        Str = CType(Str, Integer) + 1
        Lst.Columns.Add(Str, "معين", 100)
        SaveItemForColumn = New SaveItem.PublicDataTypeForColumn
        SaveItemForColumn.ColumnName = "MoeinDaramad"
        SaveItemForColumn.Tag3 = Lst.Columns(Str).Text
        SaveItemForColumn.DataType = CssEnum.ShareCssEnum.DataType.String
        Lst.Columns(Str).Tag = SaveItemForColumn

        Str = CType(Str, Integer) + 1
        Lst.Columns.Add(Str, "كد كل", 100)
        SaveItemForColumn = New SaveItem.PublicDataTypeForColumn
        SaveItemForColumn.ColumnName = "IdKol"
        SaveItemForColumn.Tag3 = Lst.Columns(Str).Text
        SaveItemForColumn.DataType = CssEnum.ShareCssEnum.DataType.String
        Lst.Columns(Str).Tag = SaveItemForColumn

        Str = CType(Str, Integer) + 1
        Lst.Columns.Add(Str, "كل", 100)
        SaveItemForColumn = New SaveItem.PublicDataTypeForColumn
        SaveItemForColumn.ColumnName = "Kol"
        SaveItemForColumn.Tag3 = Lst.Columns(Str).Text
        SaveItemForColumn.DataType = CssEnum.ShareCssEnum.DataType.String
        Lst.Columns(Str).Tag = SaveItemForColumn

        Return Lst
    End Function


    Private Function RetReportDesc1() As String
        Return Me.Text
    End Function

    Private Function RetReportDesc2() As String
        ' Passes the currently selected Sal id, so the period text matches the one used to build
        ' the search.
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function

    ''' <summary>
    ''' Fetches the grouped rows ordered by IdMoeinDaramad and hands them to ShowReport with the
    ''' column layout and both description lines. A successful query with zero rows still reaches
    ''' ShowReport; a failed query shows the error text carried in PRB.Obj.
    ''' </summary>
    Private Sub ShowReportDaramad(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Dim Dt As DataTable
        Dim PRB As ResultBack.PublicResultBackProfessional
        Dim Rowindex As Integer

        Progress.Value = 0
        Try
            Dim A As New ClassDateTime
            PRB = FillDt(StrSearch, ConnStr, " ORDER BY IdMoeinDaramad")
            If PRB.Result = True And PRB.ResultError = False Then
                Dt = DirectCast(PRB.Obj, DataTable)
                If Dt IsNot Nothing Then
                    For Rowindex = 0 To Dt.Rows.Count - 1
                        ' Moves the bar in proportion to the row count; for 4 rows it shows 25,
                        ' 50, 75 and 100. With zero rows the loop body never runs, so there is no
                        ' division by zero.
                        Progress.Value = CInt(((Rowindex + 1) * 100) / Dt.Rows.Count)
                    Next
                    ShowReport(ConnStr, IdSal, Dt, CreateColumn(), RetReportDesc1(), RetReportDesc2())
                End If
            ElseIf PRB.ResultError = True Then
                ErrorMsgBox(CStr(PRB.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        Progress.Value = 0
    End Sub
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            ' The grid is keyed by the form name plus "_Report" and also receives the user and
            ' menu names set through the public properties; any failure during construction or Run
            ' is shown in a message box.
            Dim CReportGrid As New CssReportGridEX(ConnStr, Dt, Me.Name & "_Report", Me.Text, IdSal, GetSetUserName, GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            CReportGrid.Run()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function
    ''' <summary>
    ''' Runs the grouped query and returns a result object. On success Result is True, ResultError
    ''' is False and Obj is the filled DataTable; on any exception Result is False, ResultError is
    ''' True and Obj is the exception message.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
        Dim result As New ResultBack.PublicResultBackProfessional
        Dim MyDs As New DataSet
        Dim MyDt As New DataTable
        Dim MyDataAdapter As New SqlDataAdapter
        Dim MyCommand As New SqlCommand
        Dim MyConnection As New SqlConnection
        '''''''''
        Try
            MyConnection.ConnectionString = ConnStr
            ' With an empty filter CommandText stays empty, so Fill throws and the method returns
            ' the error result instead of reading rows.
            If StrSearch <> "" Then
                ' Sums Bedehkar and Bestankar for each IdMoeinDaramad, MoeinDaramad, IdKol and Kol
                ' group. HAVING keeps only groups whose IdKol equals the literal '105' and whose
                ' Bedehkar sum is zero, and OrderBy is appended after HAVING, so the caller's text
                ' has to start with its own leading space and ORDER BY.
                MyCommand.CommandText = "SELECT SUM(Bedehkar)AS Bedehkar,SUM(Bestankar)AS Bestankar,IdMoeinDaramad,MoeinDaramad,IdKol,Kol  FROM dbo.VIEW_Gozaresh_Daramad  Where " & StrSearch & " GROUP BY IdMoeinDaramad,MoeinDaramad,IdKol,Kol  HAVING (IdKol = '105') AND (SUM(Bedehkar) = 0)  " & OrderBy
            End If
            MyDt.TableName = "VIEW_Gozaresh_Daramad"

            MyDs.Tables.Add(MyDt)

            MyDataAdapter.SelectCommand = MyCommand
            MyCommand.Connection = MyConnection
            MyConnection.Open()
            MyDataAdapter.Fill(MyDt)
            MyConnection.Close()
            result.Result = True
            result.ResultError = False
            result.Obj = MyDt
        Catch ex As Exception
            result.Result = False
            result.ResultError = True
            result.Obj = ex.Message
        Finally
            ' Covers the case where Open succeeded but Fill threw, so the connection is never left
            ' open.
            If MyConnection.State = ConnectionState.Open Then MyConnection.Close()
        End Try
        Return result
    End Function
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        ' Loads the company record for DesignClass.GetSetIdCoPro and returns its CName, or an
        ' empty string when no record comes back.
        Dim Manage As New CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, ConnStr)
        Dim spm As SaveItem.PublicSaveCoPro

        spm = Manage.LoadSaveItem(Manage.FillDSMain)
        If spm IsNot Nothing Then
            Return spm.CName
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Produces the period line of the report heading for whichever mode is checked, and an empty
    ''' string if none is. The RdSal and RdAllMah modes produce the same text, and the month modes
    ''' use the combo texts rather than their indexes.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim Classdate As New ClassDateTime
        If RdSal.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf RDDate.Checked = True Then
            Return "در تاريخ " & Classdate.MakoseTarikheShamsi(txtDate.Text)
        ElseIf RdDateBetween.Checked = True Then
            Return "از تاريخ " & Classdate.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & Classdate.MakoseTarikheShamsi(txtDate2.Text)
        ElseIf RdAllMah.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf RdMah.Checked = True Then
            Return "در " & CmbMah.Text & " ماه"
        ElseIf RdMahBetween.Checked = True Then
            Return "از " & CmbMah1.Text & " ماه تا " & CmbMah2.Text & " ماه"
        End If
        Return ""
    End Function
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter (character 13) moves focus to the next control in tab order, including nested
        ' controls, and wraps at the end.
        If e.KeyChar = ChrW(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub txtDaramad_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDaramad.KeyPress
        ' Enter in the account box opens the picker first and then moves focus on, so keyboard
        ' users never need the button.
        If e.KeyChar = ChrW(13) Then
            ShowDaramad(txtDaramad)
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub


    Private Sub BtnDaramad_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnDaramad.KeyPress
        If e.KeyChar = ChrW(13) Then
            ShowDaramad(txtDaramad)
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmDaramad as a read-only modal picker. When it closes with a selection in its Tag, an
    ''' empty box is filled directly; if the box already holds a selection, it is replaced only when
    ''' the user confirms with OK.
    ''' </summary>
    Private Sub ShowDaramad(ByVal txtPreview As TextBox)
        '''' show daramad 
        With New FrmDaramad
            .ReadOnlyForm = True
            .GetSetUserName = GetSetUserName
            .ISDoubleClickOrEnter = True
            .ShowDialog()
            If .Tag IsNot Nothing Then
                If txtPreview.Tag IsNot Nothing Then
                    If QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                        FillTextDaramad(txtPreview, .Tag)
                    End If
                Else
                    FillTextDaramad(txtPreview, .Tag)
                End If
            End If
        End With
    End Sub

    Private Sub FillTextDaramad(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Dim i As Integer
        Dim Selected2 As Object

        ' Both the text and the Tag are replaced rather than merged, so the box always shows
        ' exactly the latest selection.
        Txt.Text = ""
        ' The stored collection is what ValidationDaramad checks and what CreateSerachForDaramad
        ' turns into the IdMoeinDaramad filter.
        Txt.Tag = AllSelectedItems
        For i = 0 To AllSelectedItems.Count - 1
            Selected2 = AllSelectedItems(i).Tag
            ' Each item's Tag is read late-bound for Id and Name, one line per item; two items
            ' give "Id1 : Name1" and "Id2 : Name2" on separate lines.
            Txt.Text = Txt.Text & Selected2.Id & " : " & Selected2.Name & ControlChars.NewLine
        Next
    End Sub


    ''' <summary>
    ''' Prefills the date boxes with the start and end day of the given Sal when LoadOneSal
    ''' succeeds. Whether or not it does, it selects the first month, the month at index 11 and the
    ''' Sal text.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim PR As New LoadClass.LoadComboSal
        Dim result As ResultBack.PublicResultBackProfessional
        Dim SalItem As SaveItem.PublicSalSaveItem

        result = PR.LoadOneSal(IdSal, ConnStr)
        If result.Result = True And result.ResultError = False Then
            SalItem = DirectCast(result.Obj, SaveItem.PublicSalSaveItem)
            txtDate.Text = SalItem.StartDay
            txtDate1.Text = SalItem.StartDay
            txtDate2.Text = SalItem.EndDay
        End If

        CmbMah.SelectedIndex = 0
        CmbMah1.SelectedIndex = 0
        ' Index 11 requires CmbMah2 to hold at least 12 items; with fewer, setting SelectedIndex
        ' throws ArgumentOutOfRangeException.
        CmbMah2.SelectedIndex = 11
        CmbSal.Text = IdSal
    End Function
    ''' <summary>
    ''' Returns the period clause for the checked mode, or an empty string if no mode is checked.
    ''' Date text is converted with miladi before being quoted for the SanadDate comparisons.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim result As String = ""
        If RdSal.Checked = True Then
            ' This mode inserts the Sal id without quotes, while RdAllMah below quotes it.
            result = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf RDDate.Checked = True Then
            result = "( SanadDate = '" & New ClassDateTime().miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked = True Then
            result = "( SanadDate >= '" & New ClassDateTime().miladi(txtDate1.Text) & "' And SanadDate <= '" & New ClassDateTime().miladi(txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"
        End If

        ' This second If block is evaluated on its own after the first, so when one of the month
        ' modes or RdAllMah is checked, its clause replaces any clause built above.
        If RdAllMah.Checked = True Then
            result = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        Else
            Dim a As New ClassDateTime
            If RdMah.Checked = True Then
                ' Both bounds come from the same combo index, so the range runs from the minimum
                ' date of that month to its maximum date within the given Sal.
                result = "( SanadDate >= '" & a.miladi(a.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex)) & "' And  SanadDate <= '" & a.miladi(a.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"
            ElseIf RdMahBetween.Checked = True Then
                ' The lower bound comes from CmbMah1 and the upper bound from CmbMah2; validation
                ' has already put them in ascending order.
                result = "( SanadDate >= '" & a.miladi(a.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex)) & "' And  SanadDate <= '" & a.miladi(a.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex)) & "' )"
                FlagString = "RdMahBetween"
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns an empty string unless RDDaramadSelect is checked. Otherwise it returns a
    ''' parenthesised clause on IdMoeinDaramad built by CreateSearch from the items stored in
    ''' txtPreview.Tag.
    ''' </summary>
    Private Function CreateSerachForDaramad(ByVal txtPreview As TextBox) As Object
        Dim ResultSearch As Object = ""

        '''''''''
        If RDDaramadSelect.Checked = True Then
            Dim Cs As New CreateSearch
            ResultSearch = "(" & Cs.CreateSearchBySelectedItemByPublicSaveItemIdString("IdMoeinDaramad", txtPreview.Tag) & ")"
        End If
        Return ResultSearch
    End Function
    ''' <summary>
    ''' In the date modes each box must be non-empty, pass ValidData and fall between MinYearMD and
    ''' MaxYearMD by string comparison. The first failure focuses that box, shows its message and
    ''' returns False. After the checks it reorders reversed date boxes or month combos in place.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim Flg As Boolean = True
        Dim Temp As String
        Dim VD As ValidationData
        Dim VD1 As ValidationData
        Dim VD2 As ValidationData
        Dim StartMonth As Integer

        If RDDate.Checked = True Then
            ' An empty masked box trims to "/  /", which is treated as no date entered.
            If Trim(txtDate.Text) <> "/  /" Then
                VD = New ValidationData
                If VD.ValidData(txtDate.Text) = True Then
                    If txtDate.Text < VD.MinYearMD Or txtDate.Text > VD.MaxYearMD Then
                        txtDate.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & VD.MinYearMD & " تا " & VD.MaxYearMD & " باشد.")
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
                VD1 = New ValidationData
                If VD1.ValidData(txtDate1.Text) = True Then
                    If txtDate1.Text < VD1.MinYearMD Or txtDate1.Text > VD1.MaxYearMD Then
                        txtDate1.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & VD1.MinYearMD & " تا " & VD1.MaxYearMD & " باشد.")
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
                VD2 = New ValidationData
                If VD2.ValidData(txtDate2.Text) = True Then
                    If txtDate2.Text < VD2.MinYearMD Or txtDate2.Text > VD2.MaxYearMD Then
                        txtDate2.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & VD2.MinYearMD & " تا " & VD2.MaxYearMD & " باشد.")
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
            ' The comparison is on text, so when the lower box's text sorts after the upper box's
            ' text, the two are exchanged before the search reads them.
            If txtDate1.Text > txtDate2.Text Then
                Temp = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = Temp
            End If
        End If

        If RdMah.Checked = True Then
        Else
            If RdMahBetween.Checked = True Then
                ' For example start index 8 and end index 2 become 2 and 8, so the range built in
                ' CreatePublicSearch is ascending.
                If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                    StartMonth = CmbMah2.SelectedIndex
                    CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                    CmbMah1.SelectedIndex = StartMonth
                End If
            End If
        End If

        Return Flg
    End Function
    Public Function ValidationDaramad(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim Flg As Boolean = True

        '''' check for daramad
        If RDDaramadSelect.Checked = True Then
            ' A Tag of Nothing means ShowDaramad has never stored a selection, so a
            ' selected-accounts report would have no account filter to build.
            If txtDaramad.Tag Is Nothing Then
                ErrorMsgBox("", False, "لطفا حساب يا حساب هاي درآمد مورد نظر خود را انتخاب نماييد.")
                txtDaramad.Focus()
                Return False
            End If
        End If
        Return Flg
    End Function

End Class
