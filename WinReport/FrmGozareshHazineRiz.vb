' Produces a detailed report of expense debits for a chosen period and, optionally, for chosen
' expense accounts. Load reads the connection string and prefills dates and months from the year
' given through GetSetNewSalId, so that property must be set before the form loads. The preview
' button runs the checks, builds a WHERE fragment from the checked period option, ANDs in the
' expense filter and calls ShowReportHazine. That call runs FillDt, fills SanadDate2 row by row
' and hands the table, the CreateColumn layout and two header texts to the report grid. The radio
' handlers keep the enabled inputs in step with what CreatePublicSearch and GetDateForReport read.
Imports RequireClass
Imports WinAppXml.ProjectSecurity
Imports DialogDescription
Imports System.Windows.Forms
Public Class FrmGozareshHazineRiz

    ''' <summary>
    ''' Filled once in Load and passed to every query and lookup the form makes.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSearch As String = ""
    Private cs As New LoadClass.LoadComboSal
    ''' <summary>
    ''' Written by CreatePublicSearch with the name of the period option whose filter it returned.
    ''' </summary>
    Private FlagString As String = ""
    ''' <summary>
    ''' Year id, trimmed on set. Load passes it to CreateDefaultItem, so it has to be assigned
    ''' before the form is shown.
    ''' </summary>
    Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Trimmed on set and handed, together with the user name, to the report object in ShowReport.
    ''' </summary>
    Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Trimmed on set and passed on to the expense picker form and to the report object.
    ''' </summary>
    Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
    Private UserName As String = ""
    Private MenuName As String = "MenuItem0412"
    Private NewSalId As String = ""


    ''' <summary>
    ''' CreateDefaultItem needs ConnStr to look the year up, so ConnStr is read first. The year
    ''' combo is filled before CreateDefaultItem writes the year id into its text.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "گزارش ريزحساب درآمدها")
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        cs.LoadComboForSal(CmbSal, New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub

    ''' <summary>
    ''' Each period handler acts only when its own option becomes checked, since unchecking the old
    ''' option needs nothing. It enables the inputs that option reads and disables all the others.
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

    ''' <summary>
    ''' The whole-year option enables no input. CmbSal stays disabled, but BtnPreview still reads
    ''' CmbSal.SelectedItem.Id for the year in every period mode.
    ''' </summary>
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
    ''' Any selection left in txtHazine.Tag is kept, but CreateSerachForHazine ignores it while this
    ''' option is checked.
    ''' </summary>
    Private Sub RDHazine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDHazine.CheckedChanged
        If RDHazine.Checked Then
            txtHazine.Enabled = False
            BtnHazine.Enabled = False
        End If
    End Sub

    Private Sub RDHazineSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDHazineSelect.CheckedChanged
        If RDHazineSelect.Checked Then
            txtHazine.Enabled = True
            BtnHazine.Enabled = True
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub BtnHazine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHazine.Click
        ShowHazine(txtHazine)
    End Sub

    ''' <summary>
    ''' The order of steps is fixed: check the period (this may swap reversed ranges), check the
    ''' expense selection, build the period filter, add the expense filter, then run the report. The
    ''' progress bar is reset and the cursor restored whether or not the checks pass.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Cursor = Cursors.WaitCursor

        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) Then

            If ValidationHazine(CmbSal.SelectedItem.Id, ConnStr) Then


                ' This local shadows the form-level StrSearch field, so the field keeps its value.
                Dim StrSearch As String = CreatePublicSearch(CmbSal.SelectedItem.Id)


                Dim StrHazine As String = ""
                Dim StrKarshenas As String = ""


                StrHazine = CreateSerachForHazine(txtHazine)
                StrKarshenas = ""

                ' Each part is wrapped in parentheses so that an Or inside one fragment cannot
                ' bind across the And. Example: year option with year 1390 and two accounts picked
                ' gives "(IdSal = 1390 ) And ((...))".
                If StrHazine <> "" Then
                    If StrKarshenas <> "" Then
                        StrSearch = "(" & StrSearch & ") And (" & StrHazine & ") And (" & StrKarshenas & ") "
                    Else
                        StrSearch = "(" & StrSearch & ") And (" & StrHazine & ") "
                    End If

                Else
                    If StrKarshenas <> "" Then
                        StrSearch = "(" & StrSearch & ") And (" & StrKarshenas & ") "
                    Else
                        StrSearch = "(" & StrSearch & ")"
                    End If

                End If


                ' The year id is passed along for the report object and the header text.
                ShowReportHazine(StrSearch, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)
            End If
        End If
        ProgressBar1.Value = 0
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Builds the column layout for the report grid. The index is kept as a string; each step turns
    ''' "-1" into "0", then "1" and so on up to "6", giving seven columns. Each string is used both
    ''' as the column key and to look the column up again. Every column except the row-number column
    ''' carries a tag with the result column name, the header text and a data type. Each ColumnName
    ''' must match a column that FillDt returns.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim Lst As New ListView
        Dim indx As String = "-1"
        Dim PSD As SaveItem.PublicDataTypeForColumn

        indx = CInt(indx) + 1
        Lst.Columns.Add(indx, "رديف", 60)
        ' The row-number column has no tag, so it is not tied to any result column.
        Lst.Columns(indx).Tag = Nothing

        indx = CInt(indx) + 1
        Lst.Columns.Add(indx, "شماره سند", 100)
        PSD = New SaveItem.PublicDataTypeForColumn
        With PSD
            .ColumnName = "IdSanad"
            .Tag3 = Lst.Columns(indx).Text
            .DataType = DormeliaEnum.ShareDormeliaEnum.DataType.dtInteger
        End With
        Lst.Columns(indx).Tag = PSD

        indx = CInt(indx) + 1
        Lst.Columns.Add(indx, "تاريخ سند", 100)
        PSD = New SaveItem.PublicDataTypeForColumn
        With PSD
            ' Shows SanadDate2, the text that ShowReportHazine fills for each row, rather than the
            ' raw SanadDate.
            .ColumnName = "SanadDate2"
            .Tag3 = Lst.Columns(indx).Text
            .DataType = DormeliaEnum.ShareDormeliaEnum.DataType.dtString
        End With
        Lst.Columns(indx).Tag = PSD

        indx = CInt(indx) + 1
        Lst.Columns.Add(indx, "كد هزينه", 100)
        PSD = New SaveItem.PublicDataTypeForColumn
        With PSD
            ' For rows from the second branch of the union, this column holds IdKarshenas, because
            ' the query aliases it as IdHazine.
            .ColumnName = "IdHazine"
            .Tag3 = Lst.Columns(indx).Text
            .DataType = DormeliaEnum.ShareDormeliaEnum.DataType.dtString
        End With
        Lst.Columns(indx).Tag = PSD

        indx = CInt(indx) + 1
        Lst.Columns.Add(indx, "هزينه", 100)
        PSD = New SaveItem.PublicDataTypeForColumn
        With PSD
            ' For rows from the second branch, this holds the text built from Kol, Name and
            ' Family.
            .ColumnName = "Hazine"
            .Tag3 = Lst.Columns(indx).Text
            .DataType = DormeliaEnum.ShareDormeliaEnum.DataType.dtString
        End With
        Lst.Columns(indx).Tag = PSD

        indx = CInt(indx) + 1
        Lst.Columns.Add(indx, "توضيحات", 100)
        PSD = New SaveItem.PublicDataTypeForColumn
        With PSD
            .ColumnName = "Description"
            .Tag3 = Lst.Columns(indx).Text
            .DataType = DormeliaEnum.ShareDormeliaEnum.DataType.dtString
        End With
        Lst.Columns(indx).Tag = PSD

        indx = CInt(indx) + 1
        Lst.Columns.Add(indx, "بدهكار", 100)
        PSD = New SaveItem.PublicDataTypeForColumn
        With PSD
            .ColumnName = "Bedehkar"
            .Tag3 = Lst.Columns(indx).Text
            .DataType = DormeliaEnum.ShareDormeliaEnum.DataType.dtInteger
        End With
        Lst.Columns(indx).Tag = PSD

        Return Lst
    End Function
    Private Function RetReportDesc1() As String
        Return Me.Text
    End Function
    Private Function RetReportDesc2() As String
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function

    ''' <summary>
    ''' Fetches the rows ordered by date and then by expense id. For each row it writes
    ''' GetshamsiHistory's text for SanadDate into SanadDate2, then opens the report. Progress is
    ''' shown as a percentage: with 3 rows it goes 33, 67, 100, because the Double result is rounded
    ''' when assigned.
    ''' </summary>
    Private Sub ShowReportHazine(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try
            Dim cls As New RequireClass.ClassDateTime
            Dim Result As ResultBack.PublicResultBackProfessional = FillDt(StrSearch, ConnStr, " ORDER BY SanadDate,IdHazine")
            ' FillDt sets Result to True whenever the query runs, even when it returns no rows, so
            ' an empty table still reaches ShowReport here. On an error, Obj holds the error
            ' message instead of a table.
            If Result.Result And Not Result.ResultError Then
                Dim dt As DataTable = Result.Obj
                If dt IsNot Nothing Then
                    Dim i As Integer
                    Dim ShamsiDate As String
                    For i = 0 To dt.Rows.Count - 1
                        ShamsiDate = cls.GetshamsiHistory(dt.Rows(i)("SanadDate"))
                        dt.Rows(i)("SanadDate2") = ShamsiDate
                        ' Marks the edits as accepted, so each row is left Unchanged before the
                        ' table is handed on.
                        dt.AcceptChanges()
                        Progress.Value = ((i + 1) * 100) / dt.Rows.Count
                    Next
                    ShowReport(ConnStr, IdSal, dt, CreateColumn, RetReportDesc1(), RetReportDesc2())
                End If
            ElseIf Result.ResultError Then
                ErrorMsgBox(CStr(Result.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If
        Catch ex As Exception
            ' Any exception from the date conversion or from the report is shown as a message. The
            ' progress bar is still reset afterwards.
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        Progress.Value = 0
    End Sub

    ''' <summary>
    ''' Builds the report object with the form name plus "_Report", the caption, year, user and menu
    ''' name, the column layout and both header texts, then runs it. Any exception is shown as a
    ''' message.
    ''' </summary>
    Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try

            Dim Ob As New DormeliaReportGridEX(ConnStr, Dt, Me.Name & "_Report", Me.Text, IdSal, GetSetUserName, GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            Ob.Run()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function
    ''' <summary>
    ''' Runs the report query and wraps the outcome: Result True and the DataTable in Obj on
    ''' success, or ResultError True and the message in Obj on failure. If StrSearch is empty,
    ''' CommandText stays empty and Fill throws, so the caller gets an error result.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
        Dim Res As New ResultBack.PublicResultBackProfessional
        Dim Ds As New DataSet
        Dim Dt As New DataTable
        Dim Da As New SqlClient.SqlDataAdapter
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnn As New SqlClient.SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            If StrSearch <> "" Then
                ' Unions expense rows (IdKol = 103) with rows from the Karshenas view (IdKol =
                ' 102). Both branches keep only rows where Bestankar = 0. The same search fragment
                ' goes into both branches, so every column it names must exist in both views. The
                ' outer select adds an empty SanadDate2 column, and the ORDER BY applies to the
                ' combined rows.
                Cmd.CommandText = "Select IdSanad,SanadDate,IdHazine,Hazine,Description,Bedehkar,'' AS SanadDate2 From" & _
                                  "(SELECT IdSanad,SanadDate,IdHazine,Hazine,Description,Bedehkar " & _
                                  "FROM VIEW_Gozaresh_Hazine Where (" & StrSearch & " ) And (IdKol=103) And (Bestankar = 0) " & _
                                  "UNION ALL " & _
                                  "Select IdSanad,SanadDate,(IdKarshenas) AS IdHazine,(Kol + ' / ' + Name +' '+ Family) As Hazine,Description,Bedehkar " & _
                                  "From VIEW_Gozaresh_Hazine_Karshenas Where (" & StrSearch & " ) And (IdKol = 102) And (Bestankar = 0)) DRIVEDTBL " & OrderBy
            End If

            Dt.TableName = "VIEW_Gozaresh_Hazine"
            Ds.Tables.Add(Dt)
            Da.SelectCommand = Cmd
            Cmd.Connection = Cnn
            Cnn.Open()
            Da.Fill(Dt)
            ' The connection is closed here on success. The Finally block closes it too if an
            ' exception left it open.
            Cnn.Close()
            Res.Result = True
            Res.ResultError = False
            Res.Obj = Dt
        Catch ex As Exception
            Res.Result = False
            Res.ResultError = True
            Res.Obj = ex.Message
        Finally
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try
        Return Res
    End Function
    ''' <summary>
    ''' Loads the company record through ManageData and returns its CName, or an empty string if
    ''' nothing is loaded.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        Dim ManageData As New CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, ConnStr)
        Dim CoProSaveItem As SaveItem.PublicSaveCoPro = ManageData.LoadSaveItem(ManageData.FillDSMain)
        If CoProSaveItem IsNot Nothing Then
            Return CoProSaveItem.CName
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Builds the period text for the report header, checking the options in the same order as
    ''' CreatePublicSearch. The year and whole-year options give the same text, the month options
    ''' use the combo text, and an empty string is returned if no option is checked.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim cls As New RequireClass.ClassDateTime
        If RdSal.Checked Then
            Return "در سال مالي " & IdSal
        ElseIf RDDate.Checked Then
            Return "در تاريخ " & cls.MakoseTarikheShamsi(txtDate.Text)
        ElseIf RdDateBetween.Checked Then
            Return "از تاريخ " & cls.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & cls.MakoseTarikheShamsi(txtDate2.Text)
        ElseIf RdAllMah.Checked Then
            Return "در سال مالي " & IdSal
        ElseIf RdMah.Checked Then
            Return "در " & CmbMah.Text & " ماه"
        ElseIf RdMahBetween.Checked Then
            Return "از " & CmbMah1.Text & " ماه تا " & CmbMah2.Text & " ماه"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Enter (character 13) moves focus forward to the next tab stop, looking into nested controls
    ''' and wrapping at the end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Enter in the expense box opens the picker before focus moves on.
    ''' </summary>
    Private Sub txtHazine_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHazine.KeyPress
        If e.KeyChar = Chr(13) Then
            ShowHazine(txtHazine)
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub
    Private Sub BtnHazine_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnHazine.KeyPress
        If e.KeyChar = Chr(13) Then
            ShowHazine(txtHazine)
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Opens the expense list as a read-only modal dialog, which hands back the chosen items
    ''' through its Tag. If the box already holds a selection, the user is asked first, and only OK
    ''' replaces it. Otherwise the old selection stays.
    ''' </summary>
    Private Sub ShowHazine(ByVal txtPreview As TextBox)
        Dim Ob As New BasicData.FrmHazine
        Ob.ReadOnlyForm = True
        Ob.GetSetUserName = GetSetUserName
        Ob.ISDoubleClickOrEnter = True
        Ob.ShowDialog()
        If Ob.Tag IsNot Nothing Then
            If txtPreview.Tag IsNot Nothing Then
                If QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                    FillTextHazine(txtPreview, Ob.Tag)
                End If
            Else
                FillTextHazine(txtPreview, Ob.Tag)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the selected-items collection itself in Tag, which CreateSerachForHazine and
    ''' ValidationHazine later read. The text is rebuilt with one "Id : Name" line per item, e.g. "5
    ''' : A" and "9 : B" on two lines. The calls are late-bound, so each item's Tag must expose Id
    ''' and Name.
    ''' </summary>
    Private Sub FillTextHazine(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Dim i As Integer
        Dim objAny As Object
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        For i = 0 To AllSelectedItems.Count - 1
            objAny = AllSelectedItems(i).Tag
            Txt.Text = Txt.Text & objAny.Id & " : " & objAny.Name & vbNewLine
        Next
    End Sub
    ''' <summary>
    ''' Looks up the given year. If it is found, the single date and the range start get its
    ''' StartDay and the range end gets its EndDay; if not, the date boxes keep their text. The
    ''' months default to the first and twelfth entries (indexes 0 and 11), so CmbMah2 needs at
    ''' least twelve items. The combo text is set to the year id either way.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim Res As ResultBack.PublicResultBackProfessional = (New LoadClass.LoadComboSal).LoadOneSal(IdSal, ConnStr)
        If Res.Result And Not Res.ResultError Then
            Dim SaveItem As SaveItem.PublicSalSaveItem = Res.Obj
            txtDate.Text = SaveItem.StartDay
            txtDate1.Text = SaveItem.StartDay
            txtDate2.Text = SaveItem.EndDay
        End If
        CmbMah.SelectedIndex = 0
        CmbMah1.SelectedIndex = 0
        CmbMah2.SelectedIndex = 11

        CmbSal.Text = IdSal
    End Function
    ''' <summary>
    ''' Two separate checks build the filter: one for the year and date options, then one for the
    ''' whole-year and month options. Since only one radio is checked, at most one sets StrSearch,
    ''' and an empty string is returned if none does. Date texts go through miladi before being
    ''' quoted into the SQL.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String

        Dim StrSearch As String = ""

        If RdSal.Checked Then
            StrSearch = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf RDDate.Checked Then
            StrSearch = "( SanadDate = '" & (New RequireClass.ClassDateTime).miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked Then
            StrSearch = "( SanadDate >= '" & (New RequireClass.ClassDateTime).miladi(txtDate1.Text) & "' And SanadDate <= '" & (New RequireClass.ClassDateTime).miladi(txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"
        End If

        If RdAllMah.Checked Then
            StrSearch = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        Else
            Dim Cls As New ClassDateTime
            If RdMah.Checked Then
                ' A single month uses the lower bound and the upper bound that
                ' CreateDateByMonthMinimum and CreateDateByMonthMaximum give for the same month
                ' index.
                StrSearch = "( SanadDate >= '" & Cls.miladi(Cls.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex)) & "' And  SanadDate <= '" & Cls.miladi(Cls.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"
            ElseIf RdMahBetween.Checked Then
                ' The lower bound comes from CmbMah1 and the upper from CmbMah2.
                ' ValidationPublicData has already put them in order.
                StrSearch = "( SanadDate >= '" & Cls.miladi(Cls.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex)) & "' And  SanadDate <= '" & Cls.miladi(Cls.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex)) & "' )"
                FlagString = "RdMahBetween"
            End If
        End If

        Return StrSearch

    End Function

    ''' <summary>
    ''' Returns an empty string unless the pick option is checked. With it checked, it returns a
    ''' parenthesised IdHazine condition built from the collection stored in txtPreview.Tag.
    ''' </summary>
    Private Function CreateSerachForHazine(ByVal txtPreview As TextBox) As Object
        Dim StrSearch As Object = ""
        If RDHazineSelect.Checked Then
            StrSearch = "(" & (New CreateSearch).CreateSearchBySelectedItemByPublicSaveItemIdString("IdHazine", txtPreview.Tag) & ")"
        End If
        Return StrSearch
    End Function
    ''' <summary>
    ''' Checks only the date options. Each date box must be filled, pass ValidData and lie between
    ''' MinYearMD and MaxYearMD; a failure focuses the box, shows a message and returns False.
    ''' Reversed ranges are swapped in place, so the filter and the header both see ordered values.
    ''' </summary>
    Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim IsValid As Boolean = True

        If RDDate.Checked Then
            ' An empty masked box reads as "/  /" once trimmed. Here an empty single date shows a
            ' message, takes focus and returns False.
            If Trim(txtDate.Text) <> "/  /" Then
                Dim Valid As ValidationData
                Valid = New ValidationData
                If Valid.ValidData(txtDate.Text) Then
                    ' The bounds are compared as strings, which keeps date order only while the
                    ' masked text has a fixed width.
                    If txtDate.Text < Valid.MinYearMD Or txtDate.Text > Valid.MaxYearMD Then
                        txtDate.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & Valid.MinYearMD & " تا " & Valid.MaxYearMD & " باشد.")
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


        If RdDateBetween.Checked Then
            If Trim(txtDate1.Text) <> "/  /" Then
                Dim Valid As ValidationData
                Valid = New ValidationData
                If Valid.ValidData(txtDate1.Text) Then
                    If txtDate1.Text < Valid.MinYearMD Or txtDate1.Text > Valid.MaxYearMD Then
                        txtDate1.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & Valid.MinYearMD & " تا " & Valid.MaxYearMD & " باشد.")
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
                Dim Valid As ValidationData
                Valid = New ValidationData
                If Valid.ValidData(txtDate2.Text) Then
                    If txtDate2.Text < Valid.MinYearMD Or txtDate2.Text > Valid.MaxYearMD Then
                        txtDate2.Focus()
                        ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & Valid.MinYearMD & " تا " & Valid.MaxYearMD & " باشد.")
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
            ' Also a string comparison. For example, "1390/05/01" and "1390/02/10" are swapped, so
            ' txtDate1 becomes the earlier date.
            If txtDate1.Text > txtDate2.Text Then
                Dim Str As String = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = Str
            End If
        End If

        If RdMahBetween.Checked Then

            ' Compares month indexes. For example, index 7 in CmbMah1 and 3 in CmbMah2 become 3
            ' and 7.
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                Dim i As Integer
                i = CmbMah2.SelectedIndex
                CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                CmbMah1.SelectedIndex = i
            End If

        End If

        Return IsValid
    End Function

    ''' <summary>
    ''' With the pick option checked, txtHazine.Tag must have been set by FillTextHazine. Otherwise
    ''' the user is asked to choose accounts, the box gets focus and False stops the preview.
    ''' </summary>
    Function ValidationHazine(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim IsValid As Boolean = True
        If RDHazineSelect.Checked Then
            If txtHazine.Tag Is Nothing Then
                ErrorMsgBox("", False, "لطفا حساب يا حساب هاي هزينه مورد نظر خود را انتخاب نماييد.")
                txtHazine.Focus()
                Return False
            End If
        End If
        Return IsValid
    End Function

End Class
