' Builds a per-cashier balance report for one year, date, date range, month or month range,
' optionally limited to chosen cashiers. On load the form reads the connection string, fills the
' year combo and seeds the date and month controls from the year in GetSetNewSalId, so that
' property must be set before the form is shown. Preview validates the inputs, builds a WHERE
' fragment from the checked period radio plus the cashier list kept in txtPersons.Tag, and runs a
' grouped query through FillDt. ShowReportPersons then fills MandeBed/MandeBes on each row and
' passes the table, the column layout from CreateColumn and two caption strings to
' DormeliaReportGridEX.
#Region "Imports"
Imports RequireClass
Imports RequireClass.OtherClass
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports RequireClass.DormeliaEnum.ShareDormeliaEnum
Imports WinCreatorComponent.GetDataFromCntrol
Imports WinCreatorComponent.SetDataOnControl
Imports ShowMsg = DialogDescription.Show

#End Region

Public Class FrmGozareshMandeSandoghDar

#Region "Declare"
    ''' <summary>
    ''' Empty until Load reads the configured connection string; every query and validation call
    ''' after that uses this value.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSearch As String = ""
    ''' <summary>
    ''' Used only in Load to fill CmbSal; CreateDefaultItem builds its own loader instead.
    ''' </summary>
    Dim cs As New RequireClass.LoadClass.LoadComboSal
    ''' <summary>
    ''' Holds the name of the period radio that produced the most recent search text;
    ''' CreatePublicSearch sets it on each preview.
    ''' </summary>
    Dim FlagString As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' Passed to the report viewer along with the user name; the setter trims it the same way as
    ''' the other properties.
    ''' </summary>
    Dim MenuName As String = "MenuItem0481"
    ''' <summary>
    ''' Year id that Load passes to CreateDefaultItem, which uses it for the default dates and the
    ''' initial CmbSal text.
    ''' </summary>
    Dim NewSalId As String = ""
    ''' <summary>
    ''' The setter trims, so a value of " 5 " is stored and later looked up as "5".
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
    End Property
    ''' <summary>
    ''' Forwarded both to the cashier picker in ShowPersons and to the report viewer.
    ''' </summary>
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
#End Region

#Region "Events"

    ''' <summary>
    ''' Order matters: ConnStr must be set before CreateDefaultItem runs, and CmbSal must be filled
    ''' first so that setting CmbSal.Text there can match a loaded item.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "مانده حساب صندوقداران")
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        cs.LoadComboForSal(CmbSal, New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being checked, so each
    ''' handler acts only when its own button becomes checked. It enables just the inputs for its
    ''' mode and disables all the other period inputs.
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

    ''' <summary>
    ''' Single-date mode also moves focus to its only input, so the user can type at once.
    ''' </summary>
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

    ''' <summary>
    ''' Range mode enables both range boxes and puts focus on the start box.
    ''' </summary>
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
    ''' Whole-year mode disables every period input; preview still reads the year from
    ''' CmbSal.SelectedItem even though the combo is disabled.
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

    ''' <summary>
    ''' Month-range mode enables both month combos; ValidationPublicData swaps them if the start
    ''' comes after the end.
    ''' </summary>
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
    ''' Turning off cashier selection leaves txtPersons.Tag as it was; CreateSerachForPersons
    ''' ignores that Tag unless RDPersonsSelect is checked.
    ''' </summary>
    Private Sub RDPersons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersons.CheckedChanged
        If RDPersons.Checked = True Then
            txtPersons.Enabled = False
            BtnPersons.Enabled = False
        End If
    End Sub

    Private Sub RDPersonsSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDPersonsSelect.CheckedChanged
        If RDPersonsSelect.Checked = True Then
            txtPersons.Enabled = True
            BtnPersons.Enabled = True
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersons.Click
        ShowPersons(txtPersons)
    End Sub

    ''' <summary>
    ''' Shows the wait cursor, validates, combines the period filter with the optional cashier
    ''' filter and runs the report. The cursor and progress bar are reset whether or not validation
    ''' passed.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Cursor = Cursors.WaitCursor
        ' ValidationPublicData can also swap reversed date or month bounds on the form, so it has
        ' to run before CreatePublicSearch reads those controls.
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) Then
            If ValidationPersons(CmbSal.SelectedItem.Id, ConnStr) Then
                Dim StrSearch1, StrSearch2 As String
                StrSearch1 = CreatePublicSearch(CmbSal.SelectedItem.Id)
                StrSearch2 = ""
                StrSearch2 = CreateSerachForPersons(txtPersons)
                ' Each part is wrapped in parentheses so an OR inside the cashier fragment cannot
                ' bind across the AND. With only year mode and year 5, the result is "(IdSal = 5 )
                ' ".
                If StrSearch2 <> "" Then
                    StrSearch1 = "(" & StrSearch1 & ") And (" & StrSearch2 & ") "
                Else
                    StrSearch1 = "(" & StrSearch1 & ") "
                End If

                ShowReportPersons(StrSearch1, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)

            End If
        End If
        ProgressBar1.Value = 0
        Cursor = Cursors.Default
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Builds the column layout for the grid. Keys run "0" to "8". Column 0 is a row number with no
    ''' Tag. Every other column carries a PublicDataTypeForColumn whose ColumnName must match an
    ''' alias in FillDt's SELECT, with the header text copied into Tag3 and the value type set.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim Name As String
        Dim Lst As ListView
        Dim DC As PublicDataTypeForColumn
        Lst = New ListView
        ' Starts at "-1" so the first increment gives key "0". CInt(Name) + 1 is converted back
        ' into the String variable, giving "1", "2" and so on.
        Name = "-1"

        Name = CInt(Name) + 1
        Lst.Columns.Add(Name, "رديف", 60)
        Lst.Columns(Name).Tag = Nothing
        Name = CInt(Name) + 1
        Lst.Columns.Add(Name, "بدهكار", 100)
        DC = New PublicDataTypeForColumn
        DC.ColumnName = "Bedehkar"
        DC.Tag3 = Lst.Columns(Name).Text
        DC.DataType = DataType.Number
        Lst.Columns(Name).Tag = DC
        Name = CInt(Name) + 1

        Lst.Columns.Add(Name, "بستانكار", 100)
        DC = New PublicDataTypeForColumn
        DC.ColumnName = "Bestankar"
        DC.Tag3 = Lst.Columns(Name).Text
        DC.DataType = DataType.Number
        Lst.Columns(Name).Tag = DC
        Name = CInt(Name) + 1

        Lst.Columns.Add(Name, "كد صندوقدار", 100)
        DC = New PublicDataTypeForColumn
        DC.ColumnName = "IdCashier"
        DC.Tag3 = Lst.Columns(Name).Text
        DC.DataType = DataType.String
        Lst.Columns(Name).Tag = DC
        Name = CInt(Name) + 1


        Lst.Columns.Add(Name, "صندوقدار", 100)
        DC = New PublicDataTypeForColumn
        DC.ColumnName = "Cashier"
        DC.Tag3 = Lst.Columns(Name).Text
        DC.DataType = DataType.String
        Lst.Columns(Name).Tag = DC
        Name = CInt(Name) + 1

        Lst.Columns.Add(Name, "كد كل", 100)
        DC = New PublicDataTypeForColumn
        DC.ColumnName = "IdKol"
        DC.Tag3 = Lst.Columns(Name).Text
        DC.DataType = DataType.String
        Lst.Columns(Name).Tag = DC
        Name = CInt(Name) + 1

        Lst.Columns.Add(Name, "كل", 100)
        DC = New PublicDataTypeForColumn
        DC.ColumnName = "Kol"
        DC.Tag3 = Lst.Columns(Name).Text
        DC.DataType = DataType.String
        Lst.Columns(Name).Tag = DC
        Name = CInt(Name) + 1

        Lst.Columns.Add(Name, "مانده بدهكار", 100)
        DC = New PublicDataTypeForColumn
        DC.ColumnName = "MandeBed"
        DC.Tag3 = Lst.Columns(Name).Text
        DC.DataType = DataType.Number
        Lst.Columns(Name).Tag = DC
        Name = CInt(Name) + 1

        Lst.Columns.Add(Name, "مانده بستانكار", 100)
        DC = New PublicDataTypeForColumn
        DC.ColumnName = "MandeBes"
        DC.Tag3 = Lst.Columns(Name).Text
        DC.DataType = DataType.Number
        Lst.Columns(Name).Tag = DC

        Return Lst
    End Function

    ''' <summary>
    ''' The first caption line for the report is the form's own title.
    ''' </summary>
    Private Function RetReportDesc1() As String
        Return Me.Text
    End Function
    ''' <summary>
    ''' The second caption line describes the chosen period through GetDateForReport.
    ''' </summary>
    Private Function RetReportDesc2() As String
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function

    ''' <summary>
    ''' Runs the query ordered by IdCashier. It fills the two balance columns on every row,
    ''' reporting progress as it goes, then opens the report. Query errors and exceptions are shown
    ''' as messages.
    ''' </summary>
    Private Sub ShowReportPersons(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try
            Dim CD As New ClassDateTime
            Dim Dt As DataTable
            Dim Records As PublicResultBackProfessional
            Records = FillDt(StrSearch, ConnStr, " ORDER BY IdCashier")
            If Records.Result And Not Records.ResultError Then
                Dt = CType(Records.Obj, DataTable)
                If Not Dt Is Nothing Then
                    ' For each row the larger of Bedehkar and Bestankar decides which balance
                    ' column gets the difference; the other is set to 0. For example, Bedehkar 700
                    ' and Bestankar 250 give MandeBed 450 and MandeBes 0. Equal sums set both to
                    ' 0. An empty table skips the loop and still opens the report.
                    For i As Integer = 0 To Dt.Rows.Count - 1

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
                        ' Marks the edited rows as unchanged, so the grid receives a table with no
                        ' pending modifications.
                        Dt.AcceptChanges()
                        ' The percentage is computed as a Double and stored in the integer Value.
                        ' With 3 rows the steps are 33, 67 and 100, and the last row always
                        ' reaches 100.
                        Progress.Value = ((i + 1) * 100) / (Dt.Rows.Count)
                    Next

                    ' CreateColumn, RetReportDesc1 and RetReportDesc2 are called here without
                    ' parentheses, so the layout and both captions are built at this point.
                    ShowReport(ConnStr, IdSal, Dt, CreateColumn, RetReportDesc1, RetReportDesc2)
                End If
            ElseIf Records.ResultError Then
                ShowMsg.ErrorMsgBox(CStr(Records.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else
                ShowMsg.InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If

        Catch ex As Exception
            ShowMsg.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        ' Resets the bar after the report window returns or after an error.
        Progress.Value = 0
    End Sub

    ''' <summary>
    ''' Builds the report viewer with a key formed from the form name plus "_Report", the form
    ''' title, the year, the user name, the menu name, the column layout and both captions. It then
    ''' runs the viewer; any exception is shown as a message.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try

            Dim RRV As New DormeliaReportGridEX(ConnStr, Dt, Me.Name & "_Report", Me.Text, IdSal, Me.GetSetUserName, Me.GetSetMenuName, Lst, ReportDesc1, ReportDesc2)
            RRV.Run()


        Catch ex As Exception
            ShowMsg.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function

    ''' <summary>
    ''' Returns a result wrapper: on success Result is True and Obj is the filled DataTable; on any
    ''' exception ResultError is True and Obj is the message string.
    ''' </summary>
    Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As PublicResultBackProfessional
        Dim Ret As New PublicResultBackProfessional
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim adp As New SqlClient.SqlDataAdapter
        Dim sqlcom As New SqlClient.SqlCommand
        Dim con As New SqlClient.SqlConnection
        Try
            con.ConnectionString = ConnStr
            ' The SELECT text is built only when a filter was supplied.
            If Not StrSearch = "" Then

                ' Sums are grouped per cashier and per IdKol/Kol, so one cashier can produce
                ' several rows. MandeBed and MandeBes come back as numeric zero columns only so
                ' that ShowReportPersons has typed columns to write into. OrderBy is appended
                ' after GROUP BY and must begin with a space, as in " ORDER BY IdCashier".
                sqlcom.CommandText = "SELECT SUM(Bedehkar)AS Bedehkar,SUM(Bestankar)AS Bestankar,IdCashier,Cashier,IdKol,Kol," _
                                            & "Convert(numeric(18,0),0) As MandeBed,Convert(numeric(18,0),0) As MandeBes " _
                                            & " FROM dbo.VIEW_Gozaresh_SandoghDaran " _
                                            & " Where " & StrSearch & " GROUP BY IdCashier,Cashier,IdKol,Kol " & OrderBy
            End If
            dt.TableName = "VIEW_Gozaresh_SandoghDaran"
            ds.Tables.Add(dt)

            adp.SelectCommand = sqlcom
            sqlcom.Connection = con
            con.Open()
            adp.Fill(dt)
            con.Close()

            Ret.Result = True
            Ret.ResultError = False
            Ret.Obj = dt

        Catch ex As Exception
            Ret.Result = False
            Ret.ResultError = True
            Ret.Obj = ex.Message
        Finally
            ' Assigning the return value in Finally makes both the success and the error wrapper
            ' reach the caller. The connection is closed here if an exception left it open.
            FillDt = Ret
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads the company record through ManageData for the current company id and returns its
    ''' CName, or an empty string when no record is loaded.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String
        Dim sq As New RequireClass.CompanyManagement.ManageData(RequireClass.DesignClass.GetSetIdCoPro, ConnStr)
        Dim cop As PublicSaveCoPro = sq.LoadSaveItem(sq.FillDSMain)
        If Not cop Is Nothing Then
            Return cop.CName
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The year shown here comes from IdSal, which the caller takes from the CmbSal
    ''' selection. RdAllMah and RdSal give the same text.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim CD As New RequireClass.ClassDateTime
        ' The checks run in order and the first checked radio wins; if none is checked the caption
        ' is empty.
        If RdSal.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf RDDate.Checked = True Then
            ' Date captions show the typed text after passing it through MakoseTarikheShamsi, not
            ' the converted value used in the query.
            Return "در تاريخ " & CD.MakoseTarikheShamsi(txtDate.Text)
        ElseIf RdDateBetween.Checked = True Then
            Return "از تاريخ " & CD.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & CD.MakoseTarikheShamsi(txtDate2.Text)
        ElseIf RdAllMah.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf RdMah.Checked = True Then
            ' Month captions use the combo's display text, while the query uses its SelectedIndex.
            Return "در " & CmbMah.Text & " ماه"
        ElseIf RdMahBetween.Checked Then
            Return "از " & CmbMah1.Text & " ماه تا " & CmbMah2.Text & " ماه"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' On Enter, moves focus to the next tab-stop control, searching nested controls and wrapping
    ''' past the last control.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the cashier box opens the picker first, then moves focus on just as
    ''' SelectedEvent_KeyPress does.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ShowPersons(txtPersons)
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub BtnPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnPersons.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ShowPersons(txtPersons)
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens the cashier list modally in read-only pick mode. The picked items come back in
    ''' FrmPeople.Tag as a SelectedListViewItemCollection. A Nothing Tag leaves the box untouched.
    ''' If a selection already exists, it is replaced only when the user answers OK.
    ''' </summary>
    Private Sub ShowPersons(ByVal txtPreview As TextBox)
        Dim FrmPeople As New BasicData.FrmCashier
        FrmPeople.ReadOnlyForm = True
        FrmPeople.GetSetUserName = GetSetUserName
        FrmPeople.ISDoubleClickOrEnter = True
        FrmPeople.ShowDialog()
        If Not FrmPeople.Tag Is Nothing Then
            If Not txtPreview.Tag Is Nothing Then
                Dim Result As DialogResult
                Result = ShowMsg.QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False)
                If Result = Windows.Forms.DialogResult.OK Then
                    FillTextPersons(txtPreview, CType(FrmPeople.Tag, ListView.SelectedListViewItemCollection))
                End If
            Else
                FillTextPersons(txtPreview, CType(FrmPeople.Tag, ListView.SelectedListViewItemCollection))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Txt is typed as Object, so Text and Tag are resolved at run time. The collection is stored
    ''' in Tag for CreateSerachForPersons and ValidationPersons. Each item's Tag must expose Id and
    ''' FN_LN, and the box gets one "Id : FN_LN" line per person. An empty collection gives empty
    ''' text but a non-Nothing Tag.
    ''' </summary>
    Private Sub FillTextPersons(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Dim Person As Object
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        For i As Integer = 0 To AllSelectedItems.Count - 1
            Person = AllSelectedItems(i).Tag
            Txt.Text = Txt.Text & Person.Id & " : " & Person.FN_LN & vbCrLf
        Next
    End Sub

    ''' <summary>
    ''' When the year loads, both start boxes get its StartDay and the range end box gets its
    ''' EndDay. Whether or not it loads, the month combos default to the first item and the twelfth
    ''' item (index 11), and CmbSal shows the year id. The month combos therefore need at least 12
    ''' items.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim cs As New RequireClass.LoadClass.LoadComboSal
        Dim RB As PublicResultBackProfessional
        RB = cs.LoadOneSal(IdSal, ConnStr)
        Dim PS As PublicSalSaveItem
        If RB.Result And Not RB.ResultError Then
            PS = CType(RB.Obj, PublicSalSaveItem)
            txtDate.Text = PS.StartDay
            txtDate1.Text = PS.StartDay
            txtDate2.Text = PS.EndDay
        End If
        CmbMah.SelectedIndex = 0
        CmbMah1.SelectedIndex = 0
        CmbMah2.SelectedIndex = 11
        CmbSal.Text = IdSal
    End Function

    ''' <summary>
    ''' Builds the period part of the WHERE clause; date inputs are converted through miladi before
    ''' being compared with SanadDate.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim Search As String = ""
        If RdSal.Checked Then
            Search = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf RDDate.Checked Then
            Search = "( SanadDate = '" & New ClassDateTime().miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked Then
            Search = "( SanadDate >= '" & New ClassDateTime().miladi(txtDate1.Text) & "' And SanadDate <= '" & New ClassDateTime().miladi(txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"
        End If
        ' This second If runs after the first block, so in whole-year, month or month-range mode
        ' its text replaces whatever came before. If no period radio is checked the result is "".
        If RdAllMah.Checked = True Then
            Search = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        Else
            Dim CD As New ClassDateTime
            If RdMah.Checked = True Then
                ' A single month runs from CreateDateByMonthMinimum to CreateDateByMonthMaximum
                ' for the same index. Month range takes the minimum of CmbMah1's month and the
                ' maximum of CmbMah2's month.
                Search = "( SanadDate >= '" & CD.miladi(CD.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex)) & "' And " & _
                         " SanadDate <= '" & CD.miladi(CD.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"
            ElseIf RdMahBetween.Checked = True Then
                Search = "( SanadDate >= '" & CD.miladi(CD.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex)) & "' And " & _
                             " SanadDate <= '" & CD.miladi(CD.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex)) & "' )"
                FlagString = "RdMahBetween"
            End If

        End If
        Return Search
    End Function

    ''' <summary>
    ''' Returns "" unless cashier selection is on. Otherwise it wraps, in parentheses, the IdCashier
    ''' condition that CreateSearch builds from the stored items. ValidationPersons has already
    ''' rejected a Nothing Tag by this point.
    ''' </summary>
    Private Function CreateSerachForPersons(ByVal txtPreview As TextBox) As Object
        Dim Search As Object = ""
        If RDPersonsSelect.Checked = True Then
            Search = "(" & New CreateSearch().CreateSearchBySelectedItemByPublicSaveItemIdString("IdCashier", CType(txtPreview.Tag, ListView.SelectedListViewItemCollection)) & ")"
        End If
        Return Search
    End Function

    ''' <summary>
    ''' Returns True unless a date mode is checked and one of its boxes is empty, fails ValidData,
    ''' or lies outside MinYearMD to MaxYearMD. The first box that fails gets focus and a message.
    ''' It also swaps reversed range bounds on the form, so the later search and caption see them in
    ''' order.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        ValidationPublicData = True
        If RDDate.Checked Then
            ' An empty box under the 0000/00/00 mask trims to "/  /". In that case single-date
            ' mode shows a message and returns False.
            If Trim(txtDate.Text) <> "/  /" Then
                Dim VD As New ValidationData
                If VD.ValidData(txtDate.Text) Then
                    ' The bounds are compared as strings; with the fixed-width masked format, text
                    ' order follows date order.
                    If txtDate.Text < VD.MinYearMD Or txtDate.Text > VD.MaxYearMD Then
                        txtDate.Focus()
                        ShowMsg.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & VD.MinYearMD & " تا " & VD.MaxYearMD & " باشد.")
                        Return False
                    End If
                Else
                    txtDate.Focus()
                    ShowMsg.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                txtDate.Focus()
                ShowMsg.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
        End If
        If RdDateBetween.Checked Then
            If Trim(txtDate1.Text) <> "/  /" Then
                Dim VD As New ValidationData
                If VD.ValidData(txtDate1.Text) Then
                    If txtDate1.Text < VD.MinYearMD Or txtDate1.Text > VD.MaxYearMD Then
                        txtDate1.Focus()
                        ShowMsg.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & VD.MinYearMD & " تا " & VD.MaxYearMD & " باشد.")
                        Return False
                    End If
                Else
                    txtDate1.Focus()
                    ShowMsg.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                txtDate1.Focus()
                ShowMsg.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
            If Trim(txtDate2.Text) <> "/  /" Then
                Dim VD As New ValidationData
                If VD.ValidData(txtDate2.Text) Then
                    If txtDate2.Text < VD.MinYearMD Or txtDate2.Text > VD.MaxYearMD Then
                        txtDate2.Focus()
                        ShowMsg.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & VD.MinYearMD & " تا " & VD.MaxYearMD & " باشد.")
                        Return False
                    End If
                Else
                    txtDate2.Focus()
                    ShowMsg.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                txtDate2.Focus()
                ShowMsg.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
            ' A reversed range is swapped instead of rejected, so the query always runs from the
            ' earlier date to the later one.
            If txtDate1.Text > txtDate2.Text Then
                Dim DD As String = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = DD
            End If
        End If

        ' Month indexes 7 and 2 become 2 and 7, so CreateDateByMonthMinimum always gets the
        ' earlier month.
        If RdMahBetween.Checked Then
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                Dim i As Integer
                i = CmbMah2.SelectedIndex
                CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                CmbMah1.SelectedIndex = i
            End If
        End If

    End Function

    ''' <summary>
    ''' Fails only when cashier selection is on and the picker has never filled txtPersons.Tag; an
    ''' empty pick still passes.
    ''' </summary>
    Public Function ValidationPersons(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        ValidationPersons = True
        If RDPersonsSelect.Checked Then
            If txtPersons.Tag Is Nothing Then
                ShowMsg.ErrorMsgBox("", False, "لطفااشخاص مورد نظر خود را انتخاب نماييد.")
                txtPersons.Focus()
                Return False
            End If
        End If

    End Function


#End Region


End Class
