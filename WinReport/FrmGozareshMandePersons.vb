' Windows form that lets the user choose a period and, optionally, a set of persons. It queries
' summed Bedehkar and Bestankar per person from VIEW_Gozaresh_MandePersons and shows the result in
' a CssReportGridEX report. The radio-button handlers enable only the inputs for the chosen period
' or person mode. BtnPreview_Click drives each run: it validates, builds a WHERE fragment with
' CreatePublicSearch and CreateSerachForPersons, and ShowReportPersons fills a table through
' FillDt, works out MandeBed and MandeBes and hands it to ShowReport. GetSetNewSalId must be set
' before the form loads, because Load uses it to fill the default dates and the year combo.
Imports RequireClass.LoadClass
Imports RequireClass.ResultBack
Imports RequireClass.CompanyManagement
Imports RequireClass.SaveItem
Imports DialogDescription
Imports WinCreatorComponent.CssComponent
Imports RequireClass
Imports WinCreatorComponent
Imports BasicData

Public Class FrmGozareshMandePersons
    ''' <summary>
    ''' ConnStr is read from the application config at load and passed to every query and to the
    ''' report.
    ''' </summary>
    Dim ConnStr As String = "", StrSearch As String = ""
    Dim cs As New LoadClass.LoadComboSal
    ''' <summary>
    ''' Records which period mode CreatePublicSearch used, and is set again each time a search is
    ''' built.
    ''' </summary>
    Dim FlagString As String = ""
    Private UserName As String = ""
    ''' <summary>
    ''' The value is trimmed on set. Load reads it to pick the year whose StartDay and EndDay seed
    ''' the date boxes, so it has to be assigned before the form is shown.
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
        Get
            Return NewSalId
        End Get
    End Property
    ''' <summary>
    ''' Passed with the user name to CssReportGridEX; the default can be replaced through
    ''' GetSetMenuName before a report runs.
    ''' </summary>
    Private MenuName As String = "MenuItem0441"
    Private NewSalId As String = ""
    Public Property GetSetMenuName() As String
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
        Get
            Return MenuName

        End Get
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
    ''' <summary>
    ''' Order matters here: ConnStr must be read and the year combo filled before CreateDefaultItem
    ''' uses them and sets the combo text to GetSetNewSalId.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "مانده حساب اشخاص")
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        cs.LoadComboForSal(CmbSal, New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub
    ''' <summary>
    ''' Each period radio handler enables only the inputs its mode reads in CreatePublicSearch and
    ''' GetDateForReport and disables the rest. Nothing runs when a button is being unchecked.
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
    Private Sub RdDateBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdDateBetween.CheckedChanged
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
    Private Sub RdAllMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdAllMah.CheckedChanged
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
    Private Sub RdMah_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdMah.CheckedChanged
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
    Private Sub RdMahBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdMahBetween.CheckedChanged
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
    ''' Disables the picker but leaves txtPersons.Tag as it was. The old selection is then ignored,
    ''' because CreateSerachForPersons and ValidationPersons only read it when RDPersonsSelect is
    ''' checked.
    ''' </summary>
    Private Sub RDPersons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersons.CheckedChanged
        If RDPersons.Checked = True Then
            txtPersons.Enabled = False
            BtnPersons.Enabled = False

        End If
    End Sub

    Private Sub RDPersonsSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersonsSelect.CheckedChanged
        If RDPersonsSelect.Checked Then
            txtPersons.Enabled = True
            BtnPersons.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Closes the form without running a report.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
#Region "Person"
    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersons.Click
        ShowPersons(txtPersons)
    End Sub
    ''' <summary>
    ''' Validation runs before the search is built because ValidationPublicData may swap
    ''' txtDate1/txtDate2 and CmbMah1/CmbMah2 into ascending order, which CreatePublicSearch relies
    ''' on. A False from either check skips the report, but the cursor and progress bar are still
    ''' reset.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Me.Cursor = Cursors.WaitCursor
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) Then
            If ValidationPersons(CmbSal.SelectedItem.Id, ConnStr) Then
                Dim where As String = CreatePublicSearch(CmbSal.SelectedItem.Id), StrP As String = ""
                StrP = CreateSerachForPersons(txtPersons)

                ' Example: a period part "IdSal = 7 " and a person part "(X)" give "(IdSal = 7 )
                ' And ((X)) ". With no person filter, only the parenthesised period part is used.
                If StrP <> "" Then
                    where = "(" & where & ") And" & " (" & StrP & ") "
                Else
                    where = "(" & where & ") "
                End If

                ShowReportPersons(where, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)

            End If
        End If
        ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Builds nine columns keyed "0" to "8" by incrementing a string counter. The row-number column
    ''' has no tag. Every other column carries a PublicDataTypeForColumn naming its field in
    ''' FillDt's query, its header text in Tag3, and whether it is integer or string.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim Lst As New ListView, PDTR As New RequireClass.SaveItem.PublicDataTypeForColumn, I As String = "-1"
        I = CStr(CInt(I) + 1)
        Lst.Columns.Add(I, "رديف", 60)
        Lst.Columns(I).Tag = Nothing

        I = CStr(CInt(I) + 1)
        Lst.Columns.Add(I, "بدهكار", 100)
        PDTR = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTR.ColumnName = "Bedehkar"
        PDTR.Tag3 = Lst.Columns(I).Text
        PDTR.DataType = CssEnum.ShareCssEnum.DataType.tpInteger
        Lst.Columns(I).Tag = PDTR

        I = CStr(CInt(I) + 1)
        Lst.Columns.Add(I, "بستانكار", 100)
        PDTR = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTR.ColumnName = "Bestankar"
        PDTR.Tag3 = Lst.Columns(I).Text
        PDTR.DataType = CssEnum.ShareCssEnum.DataType.tpInteger
        Lst.Columns(I).Tag = PDTR

        I = CStr(CInt(I) + 1)
        Lst.Columns.Add(I, "كد شخص", 100)
        PDTR = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTR.ColumnName = "IdPersons"
        PDTR.Tag3 = Lst.Columns(I).Text
        PDTR.DataType = CssEnum.ShareCssEnum.DataType.tpString
        Lst.Columns(I).Tag = PDTR

        I = CStr(CInt(I) + 1)
        Lst.Columns.Add(I, "شخص", 100)
        PDTR = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTR.ColumnName = "Persons"
        PDTR.Tag3 = Lst.Columns(I).Text
        PDTR.DataType = CssEnum.ShareCssEnum.DataType.tpString
        Lst.Columns(I).Tag = PDTR

        I = CStr(CInt(I) + 1)
        Lst.Columns.Add(I, "كد كل", 100)
        PDTR = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTR.ColumnName = "IdKol"
        PDTR.Tag3 = Lst.Columns(I).Text
        PDTR.DataType = CssEnum.ShareCssEnum.DataType.tpString
        Lst.Columns(I).Tag = PDTR

        I = CStr(CInt(I) + 1)
        Lst.Columns.Add(I, "كل", 100)
        PDTR = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTR.ColumnName = "Kol"
        PDTR.Tag3 = Lst.Columns(I).Text
        PDTR.DataType = CssEnum.ShareCssEnum.DataType.tpString
        Lst.Columns(I).Tag = PDTR

        I = CStr(CInt(I) + 1)
        Lst.Columns.Add(I, "مانده بدهكار", 100)
        PDTR = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTR.ColumnName = "MandeBed"
        PDTR.Tag3 = Lst.Columns(I).Text
        PDTR.DataType = CssEnum.ShareCssEnum.DataType.tpInteger
        Lst.Columns(I).Tag = PDTR

        I = CStr(CInt(I) + 1)
        Lst.Columns.Add(I, "مانده بستانكار", 100)
        PDTR = New RequireClass.SaveItem.PublicDataTypeForColumn
        PDTR.ColumnName = "MandeBes"
        PDTR.Tag3 = Lst.Columns(I).Text
        PDTR.DataType = CssEnum.ShareCssEnum.DataType.tpInteger
        Lst.Columns(I).Tag = PDTR
        Return Lst
    End Function
    Private Function RetReportDesc1() As String
        Return Me.Text

    End Function
    ''' <summary>
    ''' Second header line, describing the chosen period; the year id comes from the selected CmbSal
    ''' item.
    ''' </summary>
    Private Function RetReportDesc2() As String
        Return GetDateForReport(CStr(CmbSal.SelectedItem.Id))

    End Function
    ''' <summary>
    ''' FillDt's flags decide the branch. Success with a table computes balances and shows the
    ''' report, ResultError shows the message held in Obj, and anything else reports that nothing
    ''' was found. The progress bar is zeroed at the start and at the end, including after an
    ''' exception.
    ''' </summary>
    Private Sub ShowReportPersons(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try
            Dim CDT As New RequireClass.ClassDateTime, Dt As DataTable, FillDtFunc As PublicResultBackProfessional = FillDt(StrSearch, ConnStr, " ORDER BY IdPersons")

            If FillDtFunc.Result = True And FillDtFunc.ResultError = False Then
                Dt = CType(FillDtFunc.Obj, DataTable)
                If Dt IsNot Nothing Then
                    Dim I As Integer
                    For I = 0 To Dt.Rows.Count - 1
                        ' Per row, at most one of MandeBed and MandeBes is non-zero. Bedehkar 500
                        ' and Bestankar 200 give MandeBed 300 and MandeBes 0; 200 and 500 give
                        ' MandeBes 300; equal sums give zero for both.
                        If Dt.Rows(I).Item("Bedehkar") > Dt.Rows(I).Item("Bestankar") Then
                            Dt.Rows(I).Item("MandeBed") = Dt.Rows(I).Item("Bedehkar") - Dt.Rows(I).Item("Bestankar")
                            Dt.Rows(I).Item("MandeBes") = 0
                        ElseIf Dt.Rows(I).Item("Bedehkar") < Dt.Rows(I).Item("Bestankar") Then
                            Dt.Rows(I).Item("MandeBes") = Dt.Rows(I).Item("Bestankar") - Dt.Rows(I).Item("Bedehkar")
                            Dt.Rows(I).Item("MandeBed") = 0
                        ElseIf Dt.Rows(I).Item("Bedehkar") = Dt.Rows(I).Item("Bestankar") Then
                            Dt.Rows(I).Item("MandeBes") = 0
                            Dt.Rows(I).Item("MandeBed") = 0
                        End If
                        ' Marks the edits made so far as accepted, so the table handed to the
                        ' report holds no pending row changes.
                        Dt.AcceptChanges()

                        ' Percentage of rows done; with 4 rows the bar shows 25, 50, 75 and 100.
                        Progress.Value = CInt(((I + 1) * 100) / Dt.Rows.Count)
                    Next

                    ShowReport(ConnStr, IdSal, Dt, CreateColumn, RetReportDesc1(), RetReportDesc2())
                End If

            ElseIf FillDtFunc.ResultError = True Then
                ErrorMsgBox(CStr(FillDtFunc.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        Progress.Value = 0

    End Sub
    ''' <summary>
    ''' Opens the report grid with the table, the column layout and two header lines, passing the
    ''' form name plus "_Report", the year id, and the user and menu names. Exceptions are shown in
    ''' a message box instead of being raised.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            Dim Rpt As New CssReportGridEX(ConnStr, Dt, Me.Name + "_Report", Me.Text, IdSal, Me.GetSetUserName, GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            Rpt.Run()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function
    ''' <summary>
    ''' On success, Result is True and Obj holds the filled DataTable. On any exception, Result is
    ''' False, ResultError is True and Obj holds the exception message, so callers must check the
    ''' flags before casting Obj.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As PublicResultBackProfessional
        Dim Res As New PublicResultBackProfessional
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim Sqlcn As New SqlClient.SqlConnection
        Try
            Sqlcn.ConnectionString = ConnStr

            ' Only a non-empty StrSearch sets the command text. With an empty one, Fill throws on
            ' the blank command and the catch returns the error result.
            If StrSearch <> "" Then

                ' Sums are grouped per person and IdKol, and HAVING keeps only groups whose IdKol
                ' is '101'. MandeBed and MandeBes come back as numeric zeros so ShowReportPersons
                ' can overwrite them. OrderBy is appended as given, so it must carry its own ORDER
                ' BY keyword.
                Sqlcmd.CommandText = "SELECT SUM(Bedehkar)AS Bedehkar,SUM(Bestankar)AS Bestankar,IdPersons,Persons,IdKol,Kol,Convert(numeric(18,0),0) As MandeBed, Convert(numeric(18,0),0) AS MandeBes  FROM dbo.VIEW_Gozaresh_MandePersons  Where " & StrSearch & " GROUP BY IdPersons,Persons,IdKol,Kol  HAVING (IdKol = '101') " & OrderBy
            End If
            dt.TableName = "VIEW_Gozaresh_MandePersons"
            ds.Tables.Add(dt)
            da.SelectCommand = Sqlcmd
            Sqlcmd.Connection = Sqlcn
            Sqlcn.Open()
            da.Fill(dt)
            Sqlcn.Close()
            Res.Result = True
            Res.ResultError = False
            Res.Obj = dt
        Catch ex As Exception
            Res.Result = False
            Res.ResultError = True
            Res.Obj = ex.Message
        Finally
            ' Closes the connection when an exception left it open.
            If Sqlcn.State = ConnectionState.Open Then
                Sqlcn.Close()
            End If
        End Try
        Return Res
    End Function
    ''' <summary>
    ''' Loads the company record through ManageData for DesignClass.GetSetIdCoPro and returns its
    ''' CName, or an empty string when nothing is loaded.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String

        Dim md As New ManageData(DesignClass.GetSetIdCoPro, ConnStr)
        Dim SC As PublicSaveCoPro = md.LoadSaveItem(md.FillDSMain)

        If SC IsNot Nothing Then
            Return SC.CName
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Follows the same radio order as CreatePublicSearch. Date text passes through
    ''' MakoseTarikheShamsi, the month modes use the combo text, and with no button checked the
    ''' result is empty.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim CDT As New RequireClass.ClassDateTime
        If RdSal.Checked Then
            Return "در سال مالي " & IdSal
        ElseIf RDDate.Checked Then
            Return "در تاريخ " & CDT.MakoseTarikheShamsi(txtDate.Text)
        ElseIf RdDateBetween.Checked Then
            Return "از تاريخ " & CDT.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & CDT.MakoseTarikheShamsi(txtDate2.Text)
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
    ''' <summary>
    ''' On Enter, moves focus to the next tab stop in forward order, including nested controls and
    ''' wrapping around at the end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then
            SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' On Enter, opens the person picker first and only then moves focus on.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ShowPersons(txtPersons)
            SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If

    End Sub
    Private Sub BtnPersons_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnPersons.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ShowPersons(txtPersons)
            SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmPersons modally as a read-only picker and treats a non-Nothing Tag on it as the
    ''' selected item collection. If a selection already exists, it is replaced only when the
    ''' question dialog returns OK; otherwise both the text and the Tag stay unchanged.
    ''' </summary>
    Private Sub ShowPersons(ByVal txtPreview As System.Windows.Forms.TextBox)
        Dim Frm As New FrmPersons

        Frm.ReadOnlyForm = True
        Frm.GetSetUserName = Me.GetSetUserName
        Frm.ISDoubleClickOrEnter = True
        Frm.ShowDialog()
        If Frm.Tag IsNot Nothing Then
            If txtPreview.Tag IsNot Nothing Then
                If QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                    FillTextPersons(txtPreview, CType(Frm.Tag, ListView.SelectedListViewItemCollection))
                End If
            Else
                FillTextPersons(txtPreview, CType(Frm.Tag, ListView.SelectedListViewItemCollection))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the box, keeps the collection in Tag for later search building, and writes one "Id :
    ''' Name" line per item. Txt and each item's Tag are late-bound, so at run time they must expose
    ''' Text/Tag and Id/Name.
    ''' </summary>
    Private Sub FillTextPersons(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        Dim I As Integer, rSerial As Object
        For I = 0 To AllSelectedItems.Count - 1
            rSerial = AllSelectedItems.Item(I).Tag

            Txt.Text = Txt.Text & rSerial.Id & " : " & rSerial.Name & vbCrLf
        Next
    End Sub
#End Region
    ''' <summary>
    ''' Looks up the year given by IdSal. On success, the single date box and the range start get
    ''' its StartDay and the range end gets its EndDay. The month combos default to indexes 0, 0 and
    ''' 11 either way, and CmbSal's text is set to IdSal.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim Res As PublicResultBackProfessional = New LoadComboSal().LoadOneSal(IdSal, ConnStr)

        If Res.Result = True And Res.ResultError = False Then

            Dim rSerial As PublicSalSaveItem = CType(Res.Obj, PublicSalSaveItem)

            txtDate.Text = rSerial.StartDay
            txtDate1.Text = rSerial.StartDay
            txtDate2.Text = rSerial.EndDay

        End If

        CmbMah.SelectedIndex = 0
        CmbMah1.SelectedIndex = 0
        CmbMah2.SelectedIndex = 11

        CmbSal.Text = IdSal
    End Function

    ''' <summary>
    ''' Two chains run in turn: the first handles RdSal, RDDate and RdDateBetween, the second
    ''' RdAllMah, RdMah and RdMahBetween, and only the second can overwrite Str. RdSal inserts IdSal
    ''' unquoted, while RdAllMah inserts it in quotes. Dates go through miladi before entering the
    ''' query. With no mode checked, the result is an empty string.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim Str As String = ""

        If RdSal.Checked = True Then
            Str = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf RDDate.Checked = True Then
            Str = "( SanadDate = '" & New ClassDateTime().miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked = True Then
            Str = "( SanadDate >= '" & New ClassDateTime().miladi(txtDate1.Text) & "' And SanadDate <= '" & New ClassDateTime().miladi(txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"
        End If
        If RdAllMah.Checked = True Then
            Str = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        Else
            Dim CDT As New ClassDateTime
            If RdMah.Checked = True Then
                ' The range runs from CreateDateByMonthMinimum to CreateDateByMonthMaximum for the
                ' combo's index in year IdSal.
                Str = "( SanadDate >= '" & CDT.miladi(CDT.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex)) & "' And  SanadDate <= '" & CDT.miladi(CDT.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"
            ElseIf RdMahBetween.Checked = True Then
                ' The start comes from CmbMah1 and the end from CmbMah2, so their indexes must
                ' already be in order; ValidationPublicData arranges that before this runs.
                Str = "( SanadDate >= '" & CDT.miladi(CDT.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex)) & "' And  SanadDate <= '" & CDT.miladi(CDT.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex)) & "' )"
                FlagString = "RdMahBetween"
            End If
        End If

        Return Str

    End Function

    ''' <summary>
    ''' Returns "" unless RDPersonsSelect is checked. In that case, the selection stored in
    ''' txtPreview.Tag becomes an IdPersons condition wrapped in brackets. From BtnPreview_Click,
    ''' ValidationPersons has already ensured the Tag is set.
    ''' </summary>
    Private Function CreateSerachForPersons(ByVal txtPreview As System.Windows.Forms.TextBox) As Object
        Dim Str As Object = ""


        If RDPersonsSelect.Checked Then
            Str = "(" & New RequireClass.CreateSearch().CreateSearchBySelectedItemByPublicSaveItemIdString("IdPersons", CType(txtPreview.Tag, ListView.SelectedListViewItemCollection)) & ")"
        End If
        Return Str
    End Function
    ''' <summary>
    ''' Starts as True, and only the single-date and date-range modes can fail it; each failing
    ''' check focuses the offending box, shows a message and exits. It also changes the controls: a
    ''' reversed date range or month range is swapped in place.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean

        ValidationPublicData = True
        Dim ValidationData As ValidationData
        Dim ValidationData1 As ValidationData
        Dim ValidationData2 As ValidationData
        If RDDate.Checked = True Then
            ' "/  /" is what an unfilled 0000/00/00 mask trims down to. For a single date, an
            ' empty box shows a message and returns False.
            If Trim(txtDate.Text) <> "/  /" Then
                ValidationData = New ValidationData
                If ValidationData.ValidData(txtDate.Text) = True Then
                    ' Dates are compared as text against MinYearMD and MaxYearMD. This orders
                    ' correctly because the mask gives fixed-width, zero-padded parts.
                    If txtDate.Text < ValidationData.MinYearMD Or txtDate.Text > ValidationData.MaxYearMD Then
                        txtDate.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidationData.MinYearMD & " تا " & ValidationData.MaxYearMD & " باشد.")
                        ValidationPublicData = False
                        Exit Function
                    End If
                Else
                    txtDate.Focus()
                    ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    ValidationPublicData = False
                    Exit Function
                End If
            Else
                txtDate.Focus()
                ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                ValidationPublicData = False
                Exit Function
            End If
        End If
        If RdDateBetween.Checked = True Then
            If Trim(txtDate1.Text) <> "/  /" Then
                ValidationData1 = New ValidationData
                If ValidationData1.ValidData(txtDate1.Text) = True Then
                    If txtDate1.Text < ValidationData1.MinYearMD Or txtDate1.Text > ValidationData1.MaxYearMD Then
                        txtDate1.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidationData1.MinYearMD & " تا " & ValidationData1.MaxYearMD & " باشد.")
                        ValidationPublicData = False
                        Exit Function
                    End If
                Else
                    txtDate1.Focus()
                    ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    ValidationPublicData = False
                    Exit Function
                End If
            Else
                txtDate1.Focus()
                ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                ValidationPublicData = False
                Exit Function
            End If
            If Trim(txtDate2.Text) <> "/  /" Then
                ValidationData2 = New ValidationData
                If ValidationData2.ValidData(txtDate2.Text) = True Then
                    If txtDate2.Text < ValidationData2.MinYearMD Or txtDate2.Text > ValidationData2.MaxYearMD Then
                        txtDate2.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidationData2.MinYearMD & " تا " & ValidationData2.MaxYearMD & " باشد.")
                        ValidationPublicData = False
                        Exit Function
                    End If
                Else
                    txtDate2.Focus()
                    ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    ValidationPublicData = False
                    Exit Function
                End If
            Else
                txtDate2.Focus()
                ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                ValidationPublicData = False
                Exit Function
            End If
            ' The same text ordering puts the range in ascending order, so CreatePublicSearch and
            ' GetDateForReport see the start before the end.
            If txtDate1.Text > txtDate2.Text Then
                Dim TmpV As String
                TmpV = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = TmpV

            End If
        End If
        If RdMahBetween.Checked = True Then
            ' Example: indexes 5 and 2 become 2 and 5, so the month range always runs forward.
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                Dim temp As Integer

                temp = CmbMah2.SelectedIndex
                CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                CmbMah1.SelectedIndex = temp
            End If
        End If
    End Function
    ''' <summary>
    ''' Fails only when the selected-persons mode is on and no picker selection is stored in
    ''' txtPersons.Tag; focus then moves to the box so the user can pick.
    ''' </summary>
    Public Function ValidationPersons(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        ValidationPersons = True
        If RDPersonsSelect.Checked Then
            If txtPersons.Tag Is Nothing Then
                ErrorMsgBox("", False, "لطفااشخاص مورد نظر خود را انتخاب نماييد.")
                txtPersons.Focus()
                Return False
            End If
        End If
    End Function
End Class
