' Builds and shows a report of rows from VIEW_Gozaresh_Ejare, filtered by a period the user picks
' (fiscal year, one date, a date range, the whole year, one month or a month range) and optionally
' by a set of chosen persons. Load reads the connection string, fills the year combo and presets
' the date and month inputs from the year in GetSetNewSalId. The radio handlers enable only the
' inputs that the chosen mode reads. BtnPreview first runs both validations, which may reorder
' range inputs, then builds the WHERE text, loads the rows through FillDt, converts each SanadDate
' into the SanadDate2 column and hands the table, a column layout and two header lines to
' CssReportGridEX. The chosen persons travel between methods as the selected-items collection
' stored in txtMalek.Tag.
Imports RequireClass
Imports RequireClass.OtherClass
Public Class FrmGozareshEjareRiz
    ''' <summary>
    ''' Filled once in Load from the application settings; BtnPreview passes it on to validation,
    ''' loading and the report.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Fills CmbSal; BtnPreview reads CmbSal.SelectedItem.Id late-bound, so every item it loads
    ''' must expose an Id member.
    ''' </summary>
    Dim cs As New RequireClass.LoadClass.LoadComboSal
    ''' <summary>
    ''' Set by CreatePublicSearch to the name of the mode radio whose filter it built.
    ''' </summary>
    Dim FlagString As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' Passed with the user name to the report form; callers can replace it through GetSetMenuName.
    ''' </summary>
    Dim MenuName As String = "MenuItem0442"
    ''' <summary>
    ''' Year id used only during Load to preset the inputs and select the year in CmbSal.
    ''' </summary>
    Private NewSalId As String = ""

    ''' <summary>
    ''' Must be set before the form is shown, because Load reads it once to build the defaults;
    ''' later changes do not refresh the inputs.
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

    ''' <summary>
    ''' The order matters: ConnStr and CmbSal must be ready before CreateDefaultItem, which queries
    ''' the year and then sets CmbSal.Text.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CallHelp(sender, Me, "ريز حساب مالكان")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        cs.LoadComboForSal(CmbSal, (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value)
        CreateDefaultItem(ConnStr, GetSetNewSalId)
    End Sub

   
    ''' <summary>
    ''' CheckedChanged also fires on the radio being unchecked, so each handler acts only when its
    ''' own radio becomes checked. CmbSal is disabled in the other modes, but its current item still
    ''' supplies IdSal to the month filters and the report header.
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
    ''' Only txtDate stays enabled and takes focus, matching the single-date filter in
    ''' CreatePublicSearch.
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
    ''' Both range boxes are enabled and the start box gets focus; ValidationPublicData later checks
    ''' both.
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
    ''' Whole-year mode reads no inputs besides the year already chosen in CmbSal, so everything is
    ''' disabled.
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
    ''' Both month combos are enabled; if the start month comes after the end month,
    ''' ValidationPublicData swaps them.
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
    ''' Disabling the picker leaves txtMalek.Tag untouched, but CreateSerachForMalek ignores it
    ''' unless RDMalekSelect is checked.
    ''' </summary>
    Private Sub RDMalek_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDMalek.CheckedChanged
        If RDMalek.Checked = True Then
            Me.txtMalek.Enabled = False
            Me.BtnMalek.Enabled = False
        End If
    End Sub

    Private Sub RDMalekSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDMalekSelect.CheckedChanged
        If RDMalekSelect.Checked = True Then
            Me.txtMalek.Enabled = True
            Me.BtnMalek.Enabled = True
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The result of the person picker lands in txtMalek's Text and Tag.
    ''' </summary>
    Private Sub BtnMalek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMalek.Click
        ShowMalek(txtMalek)
    End Sub

    ''' <summary>
    ''' Validation runs before the filter is built because it may swap the range inputs. The cursor
    ''' and progress bar are reset on every path, including failed validation. With RdSal, year id 5
    ''' and no persons, the final text is "(IdSal = 5 )  And ( IdKol = '101' and (Bedehkar &lt;&gt;0
    ''' Or BestanKar&lt;&gt;0))".
    ''' </summary>
    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Me.Cursor = Cursors.WaitCursor
        If ValidationPublicData(CmbSal.SelectedItem.Id, ConnStr) = True Then
            If ValidationMalek(CmbSal.SelectedItem.Id, ConnStr) = True Then
                Dim StrSearchPublic As String, StrSearchMalek As String, StrSearchMosbat As String
                StrSearchPublic = CreatePublicSearch(CmbSal.SelectedItem.Id)
                StrSearchMalek = ""
                ' Keeps only rows with IdKol '101' that have a nonzero debit or credit.
                StrSearchMosbat = " IdKol = '101' and (Bedehkar <>0 Or BestanKar<>0)"
                StrSearchMalek = CreateSerachForMalek(txtMalek)
                ' The person clause is added only when RDMalekSelect produced one; otherwise only
                ' the period and the fixed clause are combined.
                If StrSearchMalek <> "" Then
                    StrSearchPublic = "(" & StrSearchPublic & ") And (" & StrSearchMalek & ") And (" & StrSearchMosbat & ") "
                Else
                    StrSearchPublic = "(" & StrSearchPublic & ")  And (" & StrSearchMosbat & ")"
                End If

                ShowReportMalek(StrSearchPublic, ConnStr, CmbSal.SelectedItem.Id, ProgressBar1)
            End If
        End If
        ProgressBar1.Value = 0
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Describes the report grid as an unshown ListView with 12 columns keyed "0" to "11". Each
    ''' data column's Tag holds a PublicDataTypeForColumn whose ColumnName must match a column
    ''' selected by FillDt, with Tag3 copying the caption and DataType telling the report how to
    ''' format it.
    ''' </summary>
    Private Function CreateColumn() As ListView
        Dim Lst As New System.Windows.Forms.ListView
        Dim StrColumnIndex As String = "-1"
        Dim SavePubColumn As RequireClass.SaveItem.PublicDataTypeForColumn

        ' CInt("-1") + 1 gives 0, stored back as the string "0"; each later step yields the next
        ' key, which the Columns lookup then uses.
        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "رديف", 60)
        ' The row-number column has no Tag, so it maps to no table column.
        Lst.Columns(StrColumnIndex).Tag = Nothing

        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "بدهكار", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "Bedehkar"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.Currency
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn

        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "بستانكار", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "Bestankar"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.Currency
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn

        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "شماره سند", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "IdSanad"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.Currency
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn

        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "تاريخ سند", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        ' The report shows SanadDate2, which ShowReportMalek fills with the converted date, rather
        ' than the raw SanadDate.
        SavePubColumn.ColumnName = "SanadDate2"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.TextBox
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn


        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "كد معين فروشنده", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "IdPersonForoshandeMoein"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.TextBox
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn

        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "مالك", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "Malek"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.TextBox
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn


        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "كد معين خريدار", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "IdPersonKharidarMoein"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.TextBox
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn

        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "مستاجر", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "Mostajer"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.TextBox
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn


        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "كد كل", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "IdKol"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.TextBox
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn


        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "كل", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "Kol"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.TextBox
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn

        StrColumnIndex = CInt(StrColumnIndex) + 1
        Lst.Columns.Add(StrColumnIndex, "توضيحات", 100)
        SavePubColumn = New RequireClass.SaveItem.PublicDataTypeForColumn
        SavePubColumn.ColumnName = "Description"
        SavePubColumn.Tag3 = Lst.Columns(StrColumnIndex).Text
        SavePubColumn.DataType = CssEnum.ShareCssEnum.DataType.TextBox
        Lst.Columns(StrColumnIndex).Tag = SavePubColumn
        Return Lst

    End Function

    ''' <summary>
    ''' The first header line is the form's caption.
    ''' </summary>
    Private Function RetReportDesc1() As String
        Return Me.Text

    End Function

    ''' <summary>
    ''' The second header line describes the chosen period, using the year currently selected in
    ''' CmbSal.
    ''' </summary>
    Private Function RetReportDesc2() As String
        Return GetDateForReport(CmbSal.SelectedItem.Id)

    End Function

    ''' <summary>
    ''' Loads the rows sorted by IdPersonForoshandeMoein and rewrites SanadDate2 on each row while
    ''' advancing the progress bar. With 3 rows the bar goes to 33, 67 and then 100, since the
    ''' Double result is rounded when it is assigned to Value. An empty table skips the loop and
    ''' still opens the report.
    ''' </summary>
    Private Sub ShowReportMalek(ByVal StrSearch As String, ByVal ConnStr As String, ByVal IdSal As String, ByVal Progress As ProgressBar)
        Progress.Value = 0
        Try
            Dim ClassDateTime As New RequireClass.ClassDateTime
            Dim Dt As DataTable
            Dim SavePub As RequireClass.ResultBack.PublicResultBackProfessional

            SavePub = Me.FillDt(StrSearch, ConnStr, " ORDER BY IdPersonForoshandeMoein")


            ' A FillDt failure, such as a connection or SQL error, shows its error message.
            If SavePub.Result = True And Not SavePub.ResultError = True Then

                ' On success Obj holds the DataTable; on failure it holds the error message.
                Dt = CType(SavePub.Obj, DataTable)
                If Not Dt Is Nothing Then

                    Dim StrDate2 As String
                    For I As Integer = 0 To Dt.Rows.Count - 1
                        StrDate2 = ClassDateTime.GetshamsiHistory(Dt.Rows(I).Item("SanadDate"))
                        Dt.Rows(I).Item("SanadDate2") = StrDate2
                        ' Commits each edit so the table reaches the report with no pending row
                        ' changes.
                        Dt.AcceptChanges()
                        Progress.Value = ((I + 1) * 100) / Dt.Rows.Count
                    Next
                    ShowReport(ConnStr, IdSal, Dt, CreateColumn, RetReportDesc1(), RetReportDesc2())

                End If

            ElseIf SavePub.ResultError = True Then
                DialogDescription.Show.ErrorMsgBox(CStr(SavePub.Obj), True, "بروز خطا در هنگام دريافت اطلاعات.")
            Else

                DialogDescription.Show.InfoMsgBox("اطلاعاتي يافت نگرديد.")
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام دريافت اطلاعات.")
        End Try

        ' Runs after the Try as well as after the error paths, so the bar never stays filled.
        Progress.Value = 0

    End Sub

    ''' <summary>
    ''' Creates the report form, named after this form plus "_Report", with the data, the layout,
    ''' the user, the menu name and both header lines, and runs it. Any exception is shown as a
    ''' message box instead of being rethrown.
    ''' </summary>
    Public Function ShowReport(ByVal ConnStr As String, ByVal IdSal As String, ByVal Dt As DataTable, ByVal Lst As System.Windows.Forms.ListView, ByVal ReportDesc1 As String, ByVal ReportDesc2 As String) As Boolean

        Try
            Dim RptFrm As New CssReportGridEX(ConnStr, Dt, Me.Name & "_Report", Me.Text, IdSal, GetSetUserName, GetSetMenuName, Lst, ReportDesc1, ReportDesc2)

            RptFrm.Run()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try

    End Function

    ''' <summary>
    ''' Appends StrSearch after WHERE and OrderBy after that, so OrderBy must begin with a space and
    ''' carry its own ORDER BY. On success Result is True, ResultError is False and Obj holds the
    ''' table. On an exception Result is False, ResultError is True and Obj holds the message.
    ''' </summary>
    Function FillDt(ByVal StrSearch As String, ByVal ConnStr As String, ByVal OrderBy As String) As RequireClass.ResultBack.PublicResultBackProfessional

        Dim MyResult As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim ds As New DataSet
        Dim dataTableGroup1 As New DataTable
        Dim SqlDataAdaptergroup1 As New SqlClient.SqlDataAdapter
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim Sqlcn As New SqlClient.SqlConnection

        Try
            Sqlcn.ConnectionString = ConnStr
            If StrSearch <> "" Then
                ' SanadDate2 is selected as a blank text column so that ShowReportMalek has a
                ' writable place for the converted date.
                Sqlcmd.CommandText = "SELECT Bedehkar,Bestankar,IdSanad,SanadDate,IdPersonForoshandeMoein,Malek,IdPersonKharidarMoein,Mostajer,IdKol,Kol,Description,'' AS SanadDate2  FROM dbo.VIEW_Gozaresh_Ejare  Where " & StrSearch & " " & OrderBy
            End If

            dataTableGroup1.TableName = "VIEW_Gozaresh_Ejare"

            ds.Tables.Add(dataTableGroup1)

            SqlDataAdaptergroup1.SelectCommand = Sqlcmd
            Sqlcmd.Connection = Sqlcn
            Sqlcn.Open()

            ' Fill uses the connection that was opened just above it, and the connection is closed
            ' again right after.
            SqlDataAdaptergroup1.Fill(dataTableGroup1)

            Sqlcn.Close()
            MyResult.Result = True
            MyResult.ResultError = False
            MyResult.Obj = dataTableGroup1

        Catch ex As Exception
            MyResult.Result = False
            MyResult.ResultError = True
            MyResult.Obj = ex.Message

        Finally
            ' Assigning the result in Finally makes both outcomes return MyResult, and the
            ' open-state check closes a connection left open by an exception.
            FillDt = MyResult
            If Sqlcn.State = ConnectionState.Open Then
                Sqlcn.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Loads the company record for DesignClass.GetSetIdCoPro and returns its CName, or an empty
    ''' string when no record comes back.
    ''' </summary>
    Private Function GetNameForCompany(ByVal IdSal As String, ByVal ConnStr As String) As String

        Dim ManageData1 As New RequireClass.CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, ConnStr)
        Dim Save As RequireClass.SaveItem.PublicSaveCoPro
        Save = ManageData1.LoadSaveItem(ManageData1.FillDSMain)

        If Not Save Is Nothing Then
            Return Save.CName
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' RdSal and RdAllMah produce the same text. IdSal comes from the year selected in CmbSal,
    ''' as the query filter does.
    ''' </summary>
    Private Function GetDateForReport(ByVal IdSal As String) As String
        Dim ClassDateTime As New RequireClass.ClassDateTime
       
        ' The checks run in the same order as in CreatePublicSearch, so the header describes the
        ' same mode that the filter used.
        If RdSal.Checked = True Then
            Return "در سال مالي " & IdSal

        ElseIf RDDate.Checked = True Then
            ' The typed date text passes through MakoseTarikheShamsi before it goes into the
            ' header.
            Return "در تاريخ " & ClassDateTime.MakoseTarikheShamsi(txtDate.Text)

        ElseIf RdDateBetween.Checked = True Then
            Return "از تاريخ " & ClassDateTime.MakoseTarikheShamsi(txtDate1.Text) & " تا تاريخ " & ClassDateTime.MakoseTarikheShamsi(txtDate2.Text)
        ElseIf RdAllMah.Checked = True Then
            Return "در سال مالي " & IdSal
        ElseIf RdMah.Checked = True Then
            ' Month captions come from the combo text, not its index, so the header shows whatever
            ' item names the combo holds.
            Return "در " & CmbMah.Text & " ماه"
        ElseIf RdMahBetween.Checked = True Then
            Return "از " & CmbMah1.Text & " ماه تا " & CmbMah2.Text & " ماه"
        Else
            ' Returned only when no mode radio is checked.
            Return ""
        End If
    End Function


    ''' <summary>
    ''' Pressing Enter (Chr(13)) moves focus to the next tab stop, including nested controls, and
    ''' wraps to the first control after the last.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub


    ''' <summary>
    ''' Enter in the person box opens the picker before moving on.
    ''' </summary>
    Private Sub txtMalek_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMalek.KeyPress
        If e.KeyChar = Chr(13) Then
            ShowMalek(txtMalek)
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub BtnMalek_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnMalek.KeyPress
        If e.KeyChar = Chr(13) Then
            ShowMalek(txtMalek)
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmPersons as a read-only modal picker that returns its selection in Frm.Tag. If the
    ''' picker closes with no selection, the old selection stays. If the box already holds a
    ''' selection, it is replaced only when the user answers OK to the question.
    ''' </summary>
    Private Sub ShowMalek(ByVal txtPreview As System.Windows.Forms.TextBox)
        Dim Frm As New BasicData.FrmPersons
        Frm.ReadOnlyForm = True
        Frm.GetSetUserName = GetSetUserName
        Frm.ISDoubleClickOrEnter = True
        Frm.ShowDialog()
        If Not Frm.Tag Is Nothing Then

            If Not txtPreview.Tag Is Nothing Then
                If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات قديمي را با اطلاعات جديد جايگزين نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                    FillTextMalek(txtPreview, Frm.Tag)
                End If
            Else
                FillTextMalek(txtPreview, Frm.Tag)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Txt is late-bound. Its Tag keeps the whole selected-items collection, which ValidationMalek
    ''' and CreateSerachForMalek read. Its Text lists one "Id : Name" line per item, so items with
    ''' Id 7 and 9 give two lines starting "7 : " and "9 : ". Each item's Tag must expose Id and
    ''' Name.
    ''' </summary>
    Private Sub FillTextMalek(ByVal Txt As Object, ByVal AllSelectedItems As System.Windows.Forms.ListView.SelectedListViewItemCollection)
        Dim I As Integer
        Dim Save As Object

        Txt.Text = ""
        Txt.Tag = AllSelectedItems

        For I = 0 To AllSelectedItems.Count - 1
            Save = AllSelectedItems(I).Tag
            Txt.Text = Txt.Text & Save.Id & " : " & Save.Name & vbCrLf

        Next

    End Sub

    ''' <summary>
    ''' Presets the single date and the range start to the year's StartDay and the range end to its
    ''' EndDay. If the year cannot be loaded, the date boxes keep their current text. The month
    ''' presets and the year selection are applied in either case, with the range running from index
    ''' 0 to index 11.
    ''' </summary>
    Private Function CreateDefaultItem(ByVal ConnStr As String, ByVal IdSal As String) As Boolean
        Dim LoadClass As New RequireClass.LoadClass.LoadComboSal
        Dim SaveResult As RequireClass.ResultBack.PublicResultBackProfessional
        SaveResult = LoadClass.LoadOneSal(IdSal, ConnStr)

        If SaveResult.Result = True And Not SaveResult.ResultError = True Then
            Dim Save As RequireClass.SaveItem.PublicSalSaveItem
            Save = CType(SaveResult.Obj, RequireClass.SaveItem.PublicSalSaveItem)
            txtDate.Text = Save.StartDay

            txtDate1.Text = Save.StartDay
            txtDate2.Text = Save.EndDay
        End If
        CmbMah.SelectedIndex = 0
        CmbMah1.SelectedIndex = 0
        CmbMah2.SelectedIndex = 11
        CmbSal.Text = IdSal

    End Function

    ''' <summary>
    ''' Two separate If chains: the first covers RdSal and the two date modes, the second covers
    ''' whole-year and the two month modes. Only one radio in the group is checked, so only one
    ''' branch assigns StrSearch. The year filter differs between modes: year "5" gives "IdSal = 5 "
    ''' under RdSal but "IdSal = '5'" under RdAllMah.
    ''' </summary>
    Private Function CreatePublicSearch(ByVal IdSal As String) As String
        Dim StrSearch As String = ""

        Dim ClassDate As RequireClass.ClassDateTime

        If RdSal.Checked = True Then
            StrSearch = "IdSal = " & Trim(IdSal) & " "
            FlagString = "RdSal"

        ElseIf RDDate.Checked = True Then
            ' Dates typed in the boxes are converted with miladi before being compared with
            ' SanadDate.
            StrSearch = "( SanadDate = '" & New RequireClass.ClassDateTime().miladi(txtDate.Text) & "' )"
            FlagString = "RDDate"


        ElseIf RdDateBetween.Checked = True Then
            StrSearch = "( SanadDate >= '" & New RequireClass.ClassDateTime().miladi(txtDate1.Text) & "' And SanadDate <= '" & New RequireClass.ClassDateTime().miladi(txtDate2.Text) & "' )"
            FlagString = "RdDateBetween"

        End If

        If RdAllMah.Checked = True Then
            StrSearch = "IdSal = '" & IdSal & "'"
            FlagString = "RdAllMah"

        Else
            ClassDate = New RequireClass.ClassDateTime
            If RdMah.Checked = True Then
                ' A single month spans from the first to the last date that the helpers build for
                ' that month index in the selected year.
                StrSearch = "( SanadDate >= '" & ClassDate.miladi(ClassDate.CreateDateByMonthMinimum(IdSal, Me.CmbMah.SelectedIndex)) & "' And  SanadDate <= '" & ClassDate.miladi(ClassDate.CreateDateByMonthMaximum(IdSal, Me.CmbMah.SelectedIndex)) & "' )"
                FlagString = "RdMah"

            ElseIf RdMahBetween.Checked = True Then

                ' The range runs from the first date of the CmbMah1 month to the last date of the
                ' CmbMah2 month; validation has already put them in order.
                StrSearch = "( SanadDate >= '" & ClassDate.miladi(ClassDate.CreateDateByMonthMinimum(IdSal, Me.CmbMah1.SelectedIndex)) & "' And  SanadDate <= '" & ClassDate.miladi(ClassDate.CreateDateByMonthMaximum(IdSal, Me.CmbMah2.SelectedIndex)) & "' )"

                FlagString = "RdMahBetween"
            End If
        End If



        Return StrSearch

    End Function

    ''' <summary>
    ''' Returns an empty string unless RDMalekSelect is checked. Otherwise it wraps, in parentheses,
    ''' the clause that the helper builds over the IdPersons column from the collection in
    ''' txtPreview.Tag.
    ''' </summary>
    Private Function CreateSerachForMalek(ByVal txtPreview As System.Windows.Forms.TextBox) As Object
        Dim StrSearch As Object = ""

        If RDMalekSelect.Checked = True Then
            StrSearch = "(" & New RequireClass.CreateSearch().CreateSearchBySelectedItemByPublicSaveItemIdString("IdPersons", txtPreview.Tag) & ")"
        End If

        Return StrSearch
    End Function

    ''' <summary>
    ''' Checks only the inputs of the active mode. The first failing box gets focus and a message,
    ''' and the method returns False. Date bounds are compared as text against MinYearMD and
    ''' MaxYearMD, so the check follows the character order of the masked text.
    ''' </summary>
    Public Function ValidationPublicData(ByVal IdSal As String, ByVal ConnStr As String) As Boolean

        If RDDate.Checked = True Then
            ' An untouched mask trims to "/  /". In this mode an empty box shows a message, takes
            ' focus and returns False.
            If Trim(txtDate.Text) <> "/  /" Then
                Dim ValidData01 As New RequireClass.ValidationData
                If ValidData01.ValidData(Me.txtDate.Text) = True Then

                    If txtDate.Text < ValidData01.MinYearMD Or txtDate.Text > ValidData01.MaxYearMD Then
                        Me.txtDate.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidData01.MinYearMD & " تا " & ValidData01.MaxYearMD & " باشد.")
                        Return False
                    End If
                Else
                    Me.txtDate.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                Me.txtDate.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If
        End If

        If Me.RdDateBetween.Checked = True Then

            ' Each end of the range gets the same three checks as the single date, the start
            ' first, so a bad start stops before the end is looked at.
            If Trim(txtDate1.Text) <> "/  /" Then
                Dim ValidData01 As New RequireClass.ValidationData
                If ValidData01.ValidData(Me.txtDate1.Text) = True Then

                    If txtDate1.Text < ValidData01.MinYearMD Or txtDate1.Text > ValidData01.MaxYearMD Then
                        Me.txtDate1.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidData01.MinYearMD & " تا " & ValidData01.MaxYearMD & " باشد.")
                        Return False
                    End If
                Else
                    Me.txtDate1.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                Me.txtDate1.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If

            If Trim(txtDate2.Text) <> "/  /" Then
                Dim ValidData01 As New RequireClass.ValidationData
                If ValidData01.ValidData(Me.txtDate2.Text) = True Then

                    If txtDate2.Text < ValidData01.MinYearMD Or txtDate2.Text > ValidData01.MaxYearMD Then
                        Me.txtDate2.Focus()
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ بايد مابين " & ValidData01.MinYearMD & " تا " & ValidData01.MaxYearMD & " باشد.")
                        Return False
                    End If
                Else
                    Me.txtDate2.Focus()
                    DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد.")
                    Return False
                End If
            Else
                Me.txtDate2.Focus()
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به طور صحيح وارد نماييد.")
                Return False
            End If

            ' Once both ends are valid, a start later than the end (again by text order) is
            ' swapped, so the filter always runs from the smaller to the larger date.
            If txtDate1.Text > txtDate2.Text Then
                Dim Temp As String = txtDate1.Text
                txtDate1.Text = txtDate2.Text
                txtDate2.Text = Temp
            End If

        End If

        If Me.RdMahBetween.Checked = True Then
            ' Reversed months are swapped, so indexes 5 and 2 become 2 and 5.
            If Me.CmbMah1.SelectedIndex > Me.CmbMah2.SelectedIndex Then
                Dim I As Integer = Me.CmbMah2.SelectedIndex
                Me.CmbMah2.SelectedIndex = Me.CmbMah1.SelectedIndex
                Me.CmbMah1.SelectedIndex = I
            End If
        End If

        Return True

    End Function


    ''' <summary>
    ''' In selection mode the check fails, with a message and focus on txtMalek, only when nothing
    ''' has been picked yet. In all other cases it returns True.
    ''' </summary>
    Public Function ValidationMalek(ByVal IdSal As String, ByVal ConnStr As String) As Boolean
        If Me.RDMalekSelect.Checked = True Then

            If txtMalek.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مالك يا مالك هاي مورد نظر خود را انتخاب نماييد.")
                txtMalek.Focus()
                Return False
            End If

        End If
        Return True

    End Function

   
End Class
