' A Windows Forms report screen: the user picks a period and, optionally, a set of persons, and
' the form turns those choices into a SQL WHERE text. It runs a grouped SUM query over
' dbo.VIEW_Gozaresh_Ejare, fills in a per-row balance, and passes the table to CssReportGridEX for
' display. Load reads the connection string and sets the defaults, and the radio handlers switch
' which inputs are enabled. BtnPreview_Click then runs the validation, filter building, FillDt,
' the balance loop and ShowReport, in that order. The checked radio buttons are shared state that
' CreatePublicSearch, GetDateForReport and the validators all read. txtMalek.Tag holds the chosen
' persons between the picker and the query.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports WinCreatorComponent
Imports BasicData
Imports WinAppXml.ProjectSecurity

Public Class FrmGozareshEjare
    ''' <summary>
    ''' Filled from configuration in Load. Every query and lookup in the form uses it, so it must be
    ''' set before Preview runs.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Loader that fills CmbSal with the available years during Load.
    ''' </summary>
    Dim cs As New RequireClass.LoadClass.LoadComboSal
    ''' <summary>
    ''' Set by CreatePublicSearch to the name of the period option that produced the last filter
    ''' text.
    ''' </summary>
    Dim FlagString As String = ""

    ''' <summary>
    ''' Passed on to the person picker in ShowMalek and to the report viewer in ShowReport.
    ''' </summary>
    Private UserName As String = ""
    ''' <summary>
    ''' Sent to CssReportGridEX with each report; callers may replace it through GetSetMenuName.
    ''' </summary>
    Private MenuName As String = "MenuItem0461"


#Region "Declare New Variable"

    ''' <summary>
    ''' Set this through GetSetNewSalId before the form loads. Load uses it for the defaults.
    ''' </summary>
    Private NewSalId As String = "" 'سال كاري

#End Region


#Region "Property"

    ''' <summary>
    ''' Setting trims the value, so stray spaces never reach the defaults built in
    ''' CreateDefaultItem.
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


#End Region

#Region "Form Control Code"

    ''' <summary>
    ''' The help title, connection string, year list and defaults are set here, in that order.
    ''' CreateDefaultItem needs ConnStr already set, and it reads GetSetNewSalId, so the caller must
    ''' set that property before showing the form.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "مانده حساب مالكان")
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        ' Reads the same configured connection string again to fill the year combo.
        cs.LoadComboForSal(CmbSal, New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub


    ''' <summary>
    ''' Each period radio handler enables only the inputs its mode reads and disables all the rest,
    ''' so the enabled controls always match the last mode checked. No handler reacts to a button
    ''' becoming unchecked.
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
    ''' Whole-year mode disables every input, including CmbSal. The report still takes its year from
    ''' CmbSal's current selection, which the user set before choosing this mode.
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

    ''' <summary>
    ''' Choosing all persons only disables the picker. A selection left in txtMalek.Tag stays there
    ''' but is ignored, because CreateSerachForMalek reads it only in selective mode.
    ''' </summary>
    Private Sub RDMalek_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDMalek.CheckedChanged
        If RDMalek.Checked Then
            txtMalek.Enabled = False
            BtnMalek.Enabled = False
        End If
    End Sub

    Private Sub RDMalekSelect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDMalekSelect.CheckedChanged
        If RDMalekSelect.Checked Then
            txtMalek.Enabled = True
            BtnMalek.Enabled = True
        End If
    End Sub


    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub BtnMalek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMalek.Click
        ShowMalek(txtMalek)
    End Sub

    ''' <summary>
    ''' The year comes from CmbSal's selected item, not from NewSalId. Date validation runs before
    ''' the person check, and it may swap the range boxes, so the filter built next always sees
    ''' start &lt;= end.
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Me.Cursor = Cursors.WaitCursor
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) Then
            If ValidationMalek(CmbSal.SelectedItem.Id, ConnStr) Then

                Dim StrSearch As String = CreatePublicSearch(CmbSal.SelectedItem.Id)

                Dim StrSearchForMalek As String = ""
                ' CreateSerachForMalek returns Object, so the result is converted before being
                ' compared with "".
                StrSearchForMalek = CType(CreateSerachForMalek(txtMalek), String)
                If StrSearchForMalek <> "" Then
                    ' Both parts are wrapped in parentheses so that OR terms inside the person
                    ' filter cannot bind to the period test. For example, "IdSal = 5 " becomes
                    ' "(IdSal = 5 ) And ((...))".
                    StrSearch = "(" & StrSearch & ") And (" & StrSearchForMalek & ")"
                Else
                    StrSearch = "(" & StrSearch & ") "
                End If
                ShowReportMalek(StrSearch, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)

            End If
        End If
        ' The progress bar and cursor are reset whether or not a report was shown.
        ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub


#End Region

#Region "Show Report"

    ''' <summary>
    ''' Builds a ListView that only describes the report's columns for CssReportGridEX. Keys run "0"
    ''' to "8" because ColumnKey starts at "-1" and is increased before each column. The first (row
    ''' number) column has no Tag. Every other Tag carries a ColumnName that must equal a column
    ''' alias selected in FillDt, plus its header text in Tag3 and a Numeric or Text type.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim ColumnItem As RequireClass.SaveItem.PublicDataTypeForColumn
        Dim ColumnKey As String
        Dim Lst As New ListView
        ColumnKey = "-1"

        ColumnKey = CStr(CInt(ColumnKey) + 1)
        Lst.Columns.Add(ColumnKey, "رديف", 60)
        Lst.Columns(ColumnKey).Tag = Nothing

        ColumnKey = CStr(CInt(ColumnKey) + 1)
        Lst.Columns.Add(ColumnKey, "بدهكار", 100)
        ColumnItem = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnItem.ColumnName = "Bedehkar"
        ColumnItem.Tag3 = Lst.Columns(ColumnKey).Text
        ColumnItem.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Numeric
        Lst.Columns(ColumnKey).Tag = ColumnItem

        ColumnKey = CStr(CInt(ColumnKey) + 1)
        Lst.Columns.Add(ColumnKey, "بستانكار", 100)
        ColumnItem = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnItem.ColumnName = "Bestankar"
        ColumnItem.Tag3 = Lst.Columns(ColumnKey).Text
        ColumnItem.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Numeric
        Lst.Columns(ColumnKey).Tag = ColumnItem

        ColumnKey = CStr(CInt(ColumnKey) + 1)
        Lst.Columns.Add(ColumnKey, "كد معين فروشنده", 100)
        ColumnItem = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnItem.ColumnName = "IdPersonForoshandeMoein"
        ColumnItem.Tag3 = Lst.Columns(ColumnKey).Text
        ColumnItem.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Text
        Lst.Columns(ColumnKey).Tag = ColumnItem

        ColumnKey = CStr(CInt(ColumnKey) + 1)
        Lst.Columns.Add(ColumnKey, "مالك", 100)
        ColumnItem = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnItem.ColumnName = "Malek"
        ColumnItem.Tag3 = Lst.Columns(ColumnKey).Text
        ColumnItem.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Text
        Lst.Columns(ColumnKey).Tag = ColumnItem

        ColumnKey = CStr(CInt(ColumnKey) + 1)
        Lst.Columns.Add(ColumnKey, "كد معين خريدار", 100)
        ColumnItem = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnItem.ColumnName = "IdPersonKharidarMoein"
        ColumnItem.Tag3 = Lst.Columns(ColumnKey).Text
        ColumnItem.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Text
        Lst.Columns(ColumnKey).Tag = ColumnItem

        ColumnKey = CStr(CInt(ColumnKey) + 1)
        Lst.Columns.Add(ColumnKey, "مستاجر", 100)
        ColumnItem = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnItem.ColumnName = "Mostajer"
        ColumnItem.Tag3 = Lst.Columns(ColumnKey).Text
        ColumnItem.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Text
        Lst.Columns(ColumnKey).Tag = ColumnItem

        ColumnKey = CStr(CInt(ColumnKey) + 1)
        Lst.Columns.Add(ColumnKey, "مانده بدهكار", 100)
        ColumnItem = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnItem.ColumnName = "MandeBed"
        ColumnItem.Tag3 = Lst.Columns(ColumnKey).Text
        ColumnItem.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Numeric
        Lst.Columns(ColumnKey).Tag = ColumnItem

        ColumnKey = CStr(CInt(ColumnKey) + 1)
        Lst.Columns.Add(ColumnKey, "مانده بستانكار", 100)
        ColumnItem = New RequireClass.SaveItem.PublicDataTypeForColumn
        ColumnItem.ColumnName = "MandeBes"
        ColumnItem.Tag3 = Lst.Columns(ColumnKey).Text
        ColumnItem.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Numeric
        Lst.Columns(ColumnKey).Tag = ColumnItem

        Return Lst
    End Function

    ''' <summary>
    ''' The form's caption becomes the first description line of the report.
    ''' </summary>
    Private Function RetReportDesc1() As String
        Return Text
    End Function

    ''' <summary>
    ''' The second description line is the period text, built from the year in CmbSal.
    ''' </summary>
    Private Function RetReportDesc2() As String
        Return GetDateForReport(CmbSal.SelectedItem.Id)
    End Function

    ''' <summary>
    ''' Runs the query, replaces the zero placeholders MandeBed and MandeBes with each row's
    ''' balance, and opens the report. Any exception thrown during the query, the loop or the viewer
    ''' call is shown through the same error box.
    ''' </summary>
    Private Sub ShowReportMalek(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try
            Dim cr As New RequireClass.ClassDateTime
            Dim Dt As DataTable

            ' The ORDER BY text is appended after the GROUP BY inside FillDt.
            Dim FillDt As RequireClass.ResultBack.PublicResultBackProfessional = Me.FillDt(StrSearch, ConnStr, " ORDER BY IdPersonForoshandeMoein")
            ' A query that runs but finds no rows still opens an empty report. A failed query
            ' shows its error text.
            If FillDt.Result And Not FillDt.ResultError Then
                Dt = CType(FillDt.Obj, DataTable)
                If Not Dt Is Nothing Then
                    For i As Integer = 0 To Dt.Rows.Count - 1
                        ' Only one side of the balance can be non-zero. With Bedehkar 500 and
                        ' Bestankar 200, MandeBed becomes 300 and MandeBes 0. Reversed, MandeBes
                        ' becomes 300, and equal sums give 0 on both.
                        If Dt.Rows(i)("Bedehkar") > Dt.Rows(i)("Bestankar") Then
                            Dt.Rows(i)("MandeBed") = Dt.Rows(i)("Bedehkar") - Dt.Rows(i)("Bestankar")
                            Dt.Rows(i)("MandeBes") = 0
                        ElseIf Dt.Rows(i)("Bedehkar") < Dt.Rows(i)("Bestankar") Then
                            Dt.Rows(i)("MandeBes") = Dt.Rows(i)("Bestankar") - Dt.Rows(i)("Bedehkar")
                            Dt.Rows(i)("MandeBed") = 0
                        ElseIf Dt.Rows(i)("Bedehkar") = Dt.Rows(i)("Bestankar") Then
                            Dt.Rows(i)("MandeBes") = 0
                            Dt.Rows(i)("MandeBed") = 0
                        End If

                        Dt.AcceptChanges()
                        ' The percentage is stored in an Integer property, so VB rounds it. With 3
                        ' rows the bar shows 33, 67 and 100.
                        Progress.Value = ((i + 1) * 100) / Dt.Rows.Count
                    Next
                    Me.ShowReport(ConnStr, IdSal, Dt, Me.CreateColumn(), RetReportDesc1(), RetReportDesc2())
                End If
            Else
                ' On failure FillDt puts the error message in Obj instead of a table, so Obj is
                ' read as text here.
                DialogDescription.Show.ErrorMsgBox(CStr(FillDt.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try
        Progress.Value = 0
    End Sub

    ''' <summary>
    ''' CssReportGridEX receives the form name plus "_Report", the caption, the year, user, menu,
    ''' the column descriptor and both description lines. Run displays the report, and errors from
    ''' either step go to a message box.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, _
                               ByVal Dt As DataTable, ByVal Lst As ListView, _
                               ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean
        Try
            Dim cr As New CssReportGridEX(ConnStr, Dt, Me.Name & "_Report", Me.Text, _
                                            IdSal, GetSetUserName, GetSetMenuName, _
                                            Lst, ReportDesc1, ReportDesc2)
            cr.Run()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function

    ''' <summary>
    ''' Returns a result object instead of throwing. On success Result is True and Obj is the filled
    ''' DataTable. On any failure ResultError is True and Obj is the exception message.
    ''' </summary>
    Public Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, _
                           ByVal OrderBy As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim ResultPub As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter()
        Dim oraCmd As New SqlCommand()
        Dim cn As New SqlConnection()
        Try
            cn.ConnectionString = ConnStr
            ' When StrSearch is empty no command text is set, so the Fill below fails and the
            ' failure path returns the error text.
            If StrSearch <> "" Then
                ' The two balance columns come back as numeric(18,0) zeros only so the DataTable
                ' already has them for ShowReportMalek to overwrite. Rows are grouped per seller,
                ' owner, buyer and tenant combination, with the two amounts summed.
                oraCmd.CommandText = _
              "SELECT SUM(Bedehkar)AS Bedehkar,SUM(Bestankar)AS Bestankar,IdPersonForoshandeMoein,Malek" & _
              ",IdPersonKharidarMoein,Mostajer,Convert(numeric(18,0),0) AS MandeBed,Convert(numeric(18,0),0) " & _
              "AS MandeBes  FROM dbo.VIEW_Gozaresh_Ejare  Where " & StrSearch & " GROUP BY IdPersonForoshandeMoein,Malek" & _
              ",IdPersonKharidarMoein,Mostajer " & OrderBy
            End If
            dt.TableName = "VIEW_Gozaresh_MandeEjare"
            ds.Tables.Add(dt)
            da.SelectCommand = oraCmd
            oraCmd.Connection = cn
            cn.Open()
            da.Fill(dt)
            cn.Close()
            ResultPub.Result = True
            ResultPub.ResultError = False
            ResultPub.Obj = dt

        Catch ex As Exception

            ' Reached for connection, SQL or fill errors. The connection may still be open here,
            ' which the Finally block handles.
            ResultPub.Result = False
            ResultPub.ResultError = True
            ResultPub.Obj = ex.Message

        Finally
            ' The result is assigned in Finally so both paths return it, and the connection is
            ' closed only if an error left it open.
            FillDt = ResultPub
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads the company record for RequireClass.DesignClass.GetSetIdCoPro and returns its CName,
    ''' or an empty string when no record comes back.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String

        Dim MD1 As New RequireClass.CompanyManagement.ManageData(RequireClass.DesignClass.GetSetIdCoPro, ConnStr)
        Dim Saveitem As RequireClass.SaveItem.PublicSaveCoPro = MD1.LoadSaveItem(MD1.FillDSMain())
        If Not Saveitem Is Nothing Then
            Return Saveitem.CName
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Builds the period line of the report header, and must follow the same branches as
    ''' CreatePublicSearch. It uses the year chosen in CmbSal. RdSal and RdAllMah
    ''' produce the same text.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim cr As New RequireClass.ClassDateTime
        If RdSal.Checked Then
            Return "در سال مالي " & IdSal
        ElseIf RDDate.Checked Then
            ' Uses the text typed in the date box, converted by MakoseTarikheShamsi. The month
            ' modes below use the combo text instead of the index.
            Return "در تاريخ " & cr.MakoseTarikheShamsi(txtDate.Text)
        ElseIf RdDateBetween.Checked Then
            Return "از تاريخ " & cr.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & cr.MakoseTarikheShamsi(txtDate2.Text)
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

#Region "Public Function"

    ''' <summary>
    ''' The Enter character (code 13) moves focus forward through the tab order, wrapping around.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the person box opens the picker first and then moves focus on.
    ''' </summary>
    Private Sub txtMalek_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMalek.KeyPress
        If e.KeyChar = Chr(13) Then
            ShowMalek(txtMalek)
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnMalek_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnMalek.KeyPress
        If e.KeyChar = Chr(13) Then
            ShowMalek(txtMalek)
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Shows FrmPersons as a read-only modal picker. Its Tag returns the chosen rows as a
    ''' SelectedListViewItemCollection, and if the picker leaves Tag empty the text box is not
    ''' changed. If the box already holds a selection, the new one replaces it only when the user
    ''' answers OK.
    ''' </summary>
    Private Sub ShowMalek(ByVal txtPreview As TextBox)
        Dim Ofrm As New FrmPersons
        Ofrm.ReadOnlyForm = True
        Ofrm.GetSetUserName = GetSetUserName
        Ofrm.ISDoubleClickOrEnter = True
        Ofrm.ShowDialog()
        If Not Ofrm.Tag Is Nothing Then
            If Not txtPreview.Tag Is Nothing Then
                If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = DialogResult.OK Then
                    FillTextMalek(txtPreview, CType(Ofrm.Tag, ListView.SelectedListViewItemCollection))
                End If
            Else
                FillTextMalek(txtPreview, CType(Ofrm.Tag, ListView.SelectedListViewItemCollection))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the collection itself in Tag, where ValidationMalek and CreateSerachForMalek read it
    ''' later. The visible text is rebuilt as one "Id : FN_LN" line per item. Txt is late-bound, and
    ''' every item's Tag must expose Id and FN_LN.
    ''' </summary>
    Private Sub FillTextMalek(ByVal Txt As Object, ByVal AllSelectedItems As ListView.SelectedListViewItemCollection)
        Txt.Text = ""
        Txt.Tag = AllSelectedItems
        Dim Dr As System.Object
        For i As Integer = 0 To AllSelectedItems.Count - 1
            Dr = AllSelectedItems.Item(i).Tag
            Txt.Text = Txt.Text & Dr.Id & " : " & Dr.FN_LN & vbCrLf
        Next
    End Sub

    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        ' Looks up the start and end days of the given year. If the lookup fails, the date boxes
        ' keep their current text, but the month and year defaults below are still applied.
        Dim ResultPub As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(IdSal, ConnStr)
        If ResultPub.Result And Not ResultPub.ResultError Then
            Dim SaveItem As RequireClass.SaveItem.PublicSalSaveItem = CType(ResultPub.Obj, RequireClass.SaveItem.PublicSalSaveItem)
            txtDate.Text = SaveItem.StartDay
            txtDate1.Text = SaveItem.StartDay
            txtDate2.Text = SaveItem.EndDay
        End If
        CmbMah.SelectedIndex = 0
        CmbMah1.SelectedIndex = 0
        ' Index 0 to 11 makes the default month range cover the first to the twelfth entry of the
        ' month combos.
        CmbMah2.SelectedIndex = 11
        CmbSal.Text = IdSal
    End Function

    ''' <summary>
    ''' Returns the period part of the WHERE text for the checked mode, or "" when no period mode is
    ''' checked. The second If block runs after the first, so a month-based mode overrides a year or
    ''' date mode if both were checked.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim StrSearch As String = ""
        If RdSal.Checked Then
            ' The year is compared unquoted here, while whole-year mode below quotes it, as in
            ' "IdSal = 5 " versus "IdSal = '5'".
            StrSearch = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"
        ElseIf RDDate.Checked Then
            ' Dates typed in the boxes are converted with miladi before they go into the SQL text.
            StrSearch = "( SanadDate = '" & _
                        New RequireClass.ClassDateTime().miladi(txtDate.Text) & _
                  "' )"
            FlagString = "RDDate"
        ElseIf RdDateBetween.Checked Then
            StrSearch = "( SanadDate >= '" & _
                        New RequireClass.ClassDateTime().miladi(txtDate1.Text) & _
                        "' And SanadDate <= '" & _
                        New RequireClass.ClassDateTime().miladi(txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"
        End If
        If RdAllMah.Checked Then
            StrSearch = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"
        Else
            Dim cd As New RequireClass.ClassDateTime
            If RdMah.Checked Then
                ' A single month becomes a closed range from CreateDateByMonthMinimum to
                ' CreateDateByMonthMaximum for that month index and year. Index 0, for example,
                ' gives the first month's bounds.
                StrSearch = "( SanadDate >= '" & _
                                cd.miladi(cd.CreateDateByMonthMinimum(IdSal, CmbMah.SelectedIndex)) & _
                                "' And  SanadDate <= '" & _
                                cd.miladi(cd.CreateDateByMonthMaximum(IdSal, CmbMah.SelectedIndex)) & _
                                "' )"
                FlagString = "RdMah"
            ElseIf RdMahBetween.Checked Then
                ' The start comes from CmbMah1 and the end from CmbMah2. ValidationPublicData has
                ' already swapped them if needed, so the start month is never after the end month.
                StrSearch = "( SanadDate >= '" & _
                            cd.miladi(cd.CreateDateByMonthMinimum(IdSal, CmbMah1.SelectedIndex)) & _
                            "' And  SanadDate <= '" & _
                            cd.miladi(cd.CreateDateByMonthMaximum(IdSal, CmbMah2.SelectedIndex)) & _
                            "' )"

                FlagString = "RdMahBetween"
            End If
        End If
        Return StrSearch
    End Function


    ''' <summary>
    ''' Returns "" unless selective mode is checked. ValidationMalek has already made sure
    ''' txtMalek.Tag holds a selection by then, so the conversion below receives a collection.
    ''' </summary>
    Private Function CreateSerachForMalek(ByVal txtPreview As TextBox) As Object
        Dim StrSearchForMalek As Object = ""
        If RDMalekSelect.Checked Then
            StrSearchForMalek = "(" & New RequireClass.CreateSearch().CreateSearchBySelectedItemByPublicSaveItemIdString("IdPersons", _
                                            CType(txtPreview.Tag, ListView.SelectedListViewItemCollection)) & ")"
        End If
        Return StrSearchForMalek
    End Function

    ''' <summary>
    ''' Returns False only for a bad date in the single-date or range modes, after moving focus to
    ''' the bad box and showing a message. Month modes never fail here.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim flag As Boolean = True
        If RDDate.Checked Then
            ' An untouched mask "0000/00/00" trims to "/  /", so this test means "nothing typed".
            ' For a single date, an empty box shows a message, takes focus and returns False.
            If Trim(txtDate.Text) <> "/  /" Then
                Dim MD As New RequireClass.ValidationData
                If MD.ValidData(txtDate.Text) Then
                    ' A date that passes ValidData is still rejected when it lies outside
                    ' MinYearMD to MaxYearMD, and the message shows both limits.
                    If (txtDate.Text < MD.MinYearMD) Or (txtDate.Text > MD.MaxYearMD) Then
                        txtDate.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & MD.MinYearMD & _
                                         " تا " & MD.MaxYearMD & " باشد.")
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
        ' Each end of the range goes through the same three checks as the single date: filled in,
        ' valid, then within limits.
        If RdDateBetween.Checked Then
            If Trim(txtDate1.Text) <> "/  /" Then
                Dim MD As New RequireClass.ValidationData
                If MD.ValidData(txtDate1.Text) Then
                    If (txtDate1.Text < MD.MinYearMD) Or (txtDate1.Text > MD.MaxYearMD) Then
                        txtDate1.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & MD.MinYearMD & _
                                         " تا " & MD.MaxYearMD & " باشد.")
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
                Dim MD As New RequireClass.ValidationData
                If MD.ValidData(txtDate2.Text) Then
                    If (txtDate2.Text < MD.MinYearMD) Or (txtDate2.Text > MD.MaxYearMD) Then
                        txtDate2.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & MD.MinYearMD & _
                                         " تا " & MD.MaxYearMD & " باشد.")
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

            ' Reversed range ends are swapped in the boxes instead of rejected. For fixed-width
            ' year/month/day text, text order matches date order, so "1391/02/01" and "1390/12/29"
            ' trade places.
            If txtDate1.Text > txtDate2.Text Then
                Dim txt As String = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = txt
            End If
        End If

        If RdMahBetween.Checked Then
            ' Reversed month indexes are swapped as well, so 7 and 2 become 2 and 7.
            If CmbMah1.SelectedIndex > CmbMah2.SelectedIndex Then
                Dim index As Integer = CmbMah2.SelectedIndex
                CmbMah2.SelectedIndex = CmbMah1.SelectedIndex
                CmbMah1.SelectedIndex = index
            End If
        End If
        Return flag
    End Function

    ''' <summary>
    ''' Fails only when selective mode is on and no picker result has been stored in txtMalek.Tag.
    ''' </summary>
    Public Function ValidationMalek(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        Dim flag As Boolean = True
        If RDMalekSelect.Checked Then
            If txtMalek.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مالك يا مالك هاي مورد نظر خود را انتخاب نماييد.")
                txtMalek.Focus()
                flag = False
            Else

            End If
        Else
        End If
        Return flag
    End Function


#End Region

End Class
