' Shows a read-only report in the grid WinGridEX1, built from a ListView's column layout and a
' source DataTable. On load, StartOperation asks CreateDTColumn_OnListView for an empty table with
' a leading Radif column plus one typed column per tagged ListView header. FillLst then copies
' DTData's rows into that table, converting each value by its column's data type, and the grid is
' bound to it through a new DataSet. CreateWinGridExFormat then sets formats, totals and widths.
' Lst and DTData must be assigned before the form loads, and the toolbar handlers pass the bound
' grid to the print, filter, designer and static report forms.
Imports Janus.Windows.GridEX
Imports RequireClass.ResultBack
Imports WinCreatorComponent.GridEX.DynamicColumn
Imports RequireClass

Public Class FrmReportGridEX

    Public CurrentStaticIdSoftware As SoftwareCollection.SoftwareName = SoftwareCollection.SoftwareName.Pay
    ''' <summary>
    ''' Header texts for the report, passed to the print preview, the report designer and the static
    ''' report.
    ''' </summary>
    Public ReportDesc1 As String = ""
    Public ReportDesc2 As String = ""
    ''' <summary>
    ''' Connection string, used only by the static report call.
    ''' </summary>
    Public ConnStr As String = ""
    ''' <summary>
    ''' Source rows for the report. It must be set before Load, because StartOperation reads its
    ''' TableName and copies its rows.
    ''' </summary>
    Public DTData As DataTable = Nothing

    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem0307"
    ''' <summary>
    ''' ListView whose column headers and their Tag objects define the report's columns. It is set
    ''' through GetSetLst before Load.
    ''' </summary>
    Dim Lst As ListView

    Dim NewSalId As String
    ''' <summary>
    ''' Data member names that ValidationDataWhenOneCellEndEdit checks after DarsadeBazariab.
    ''' </summary>
    Dim ArrofDynumicColumn As ArrayList


    ''' <summary>
    ''' The setter trims surrounding spaces, so the stored menu name never starts or ends with a
    ''' space.
    ''' </summary>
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

    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = value
        End Set
    End Property

#Region "FormMethod"

    ''' <summary>
    ''' Saves the current column widths under the form's name, so LoadWidthOFColumn can restore them
    ''' on the next open.
    ''' </summary>
    Private Sub FrmAll_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RequireClass.DesignClass.SaveWidthOFColumn(WinGridEX1, Me.Name)
    End Sub

    ''' <summary>
    ''' The whole grid is built here from Lst and DTData.
    ''' </summary>
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        StartOperation(GetSetLst, DTData)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    Private Sub BtnExit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit2.Click
        Me.Close()
    End Sub

#End Region

#Region "Validation Data"

    ''' <summary>
    ''' Accepts every new row without checks.
    ''' </summary>
    Public Function ValidationDataWhenRowWantToAdd(ByVal row As Janus.Windows.GridEX.GridEXRow) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Accepts every finished row edit, so no row is rejected here.
    ''' </summary>
    Public Function ValidationDataWhenRowEndChanging(ByVal row As Janus.Windows.GridEX.GridEXRow, Optional ByVal ShowErrorMessage As Boolean = True) As Boolean
        Try

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False for every cell, whatever the column.
    ''' </summary>
    Public Function ValidationDataWhenOneCellBeginEdit(ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) As Boolean
        Return False
    End Function

    Public Function ValidationDataWhenOneCellFormFocused(ByVal e As Janus.Windows.GridEX.CurrentCellChangingEventArgs) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' For DarsadeBazariab, or for a column named in ArrofDynumicColumn, writes the edited value
    ''' back into the current row and returns True. A cleared cell arrives as DBNull and is stored
    ''' as 0. Any other column falls through to the default False, and any exception also gives
    ''' False.
    ''' </summary>
    Public Function ValidationDataWhenOneCellEndEdit(ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) As Boolean
        Try
            If e.Column.DataMember = "DarsadeBazariab" Then
                ' BeginEdit and EndEdit bracket the write, so the new value is committed to the
                ' row at once.
                WinGridEX1.CurrentRow.BeginEdit()
                If e.Value Is DBNull.Value Then
                    WinGridEX1.CurrentRow.Cells.Item("DarsadeBazariab").Value = 0
                Else
                    WinGridEX1.CurrentRow.Cells.Item("DarsadeBazariab").Value = e.Value
                End If
                WinGridEX1.CurrentRow.EndEdit()
                Return True
            End If
            ' Compares by data member name; the first match writes the value and ends the method.
            For Count As Integer = 0 To ArrofDynumicColumn.Count - 1
                If e.Column.DataMember = ArrofDynumicColumn.Item(Count) Then
                    WinGridEX1.CurrentRow.BeginEdit()
                    If e.Value Is DBNull.Value Then
                        WinGridEX1.CurrentRow.Cells.Item(ArrofDynumicColumn.Item(Count)).Value = 0
                    Else
                        WinGridEX1.CurrentRow.Cells.Item(ArrofDynumicColumn.Item(Count)).Value = e.Value
                    End If
                    WinGridEX1.CurrentRow.EndEdit()
                    Return True
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Accepts every added row.
    ''' </summary>
    Public Function OperationWhenRowAdded(ByVal sender As System.Object, ByVal e As System.EventArgs) As Boolean
        Return True
    End Function

#Region "Manage Formula on Grid"

    Public Sub ManageRowFormulaCreator_Record(ByVal Row As Janus.Windows.GridEX.GridEXRow)
        Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reassigns DarsadeBazariab to its own value on the total row. Errors, such as a missing
    ''' column, are swallowed.
    ''' </summary>
    Public Sub ManageRowFormulaCreator_TotalRow(ByVal Row As Janus.Windows.GridEX.GridEXRow)
        Try
            Row.Cells.Item("DarsadeBazariab").Value = Row.Cells.Item("DarsadeBazariab").Value
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the grid settings dialog on WinGridEX1, then saves the widths and rebuilds the grid
    ''' columns from the data source. RetrieveStructure regenerates the columns, so
    ''' CreateWinGridExFormat has to run again to restore formats, totals and widths.
    ''' </summary>
    Private Sub TMGridPropertice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TMGridPropertice.Click
        Dim FrmGD As WinSetting.FrmGridDialog = New WinSetting.FrmGridDialog
        FrmGD.ParentFormName = Me.Name
        FrmGD.ShowColumnList = True
        FrmGD.ShowColumnSet = True
        FrmGD.Grid = WinGridEX1
        FrmGD.ShowDialog()
        ' The widths are saved before RetrieveStructure so that the LoadWidthOFColumn calls inside
        ' CreateWinGridExFormat can bring them back.
        RequireClass.DesignClass.SaveWidthOFColumn(WinGridEX1, Me.Name)
        WinGridEX1.RetrieveStructure()
        CreateWinGridExFormat(WinGridEX1)
    End Sub

    ''' <summary>
    ''' Builds the report schema: first an Int64 Radif column, then one column per ListView header
    ''' whose Tag is a PublicDataTypeForColumn, typed by the tag's DataType. Headers without a tag,
    ''' or with a type not in the Select, add no column. On success Res.Obj holds the DataTable; on
    ''' failure Result is False, ResultError is True and Obj holds the exception message. Example:
    ''' headers Name(String) and Salary(Money) give columns Radif Int64, Name String and Salary
    ''' Double.
    ''' </summary>
    Private Function CreateDTColumn_OnListView(ByVal LV As ListView, Optional ByVal Dt As DataTable = Nothing) As PublicResultBackProfessional
        If Dt Is Nothing Then
            Dt = New DataTable
        End If
        Dim Res As New PublicResultBackProfessional

        Try
            ' Radif must be column 0, because FillLst fills it by name and starts its per-column
            ' loop at index 1.
            Dt.Columns.Add(CreateOneDTColumnPlus("Radif", GetType(Int64), "رديف", Nothing))
            For i As Integer = 0 To LV.Columns.Count - 1
                Dim ItemLV As System.Windows.Forms.ColumnHeader = LV.Columns(i)
                Dim TagIteLV As SaveItem.PublicDataTypeForColumn = CType(ItemLV.Tag, SaveItem.PublicDataTypeForColumn)
                If TagIteLV Is Nothing = False Then
                    Select Case TagIteLV.DataType
                        Case CssEnum.ShareCssEnum.DataType.Boolean
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType(System.Boolean), ItemLV.Text, TagIteLV))
                        Case CssEnum.ShareCssEnum.DataType.[String]
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType(String), ItemLV.Text, TagIteLV))
                        ' Integer becomes Int64. Money and RealNumber below become Double, and the
                        ' Time, status and date kinds become String.
                        Case CssEnum.ShareCssEnum.DataType.Integer
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType(Int64), ItemLV.Text, TagIteLV))
                        Case CssEnum.ShareCssEnum.DataType.Time
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType([String]), ItemLV.Text, TagIteLV))
                        Case CssEnum.ShareCssEnum.DataType.Satus
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType([String]), ItemLV.Text, TagIteLV))
                        ' A NULL type still gets a String column but with no tag, so FillLst
                        ' leaves it empty and CreateWinGridExFormat treats it as an untagged
                        ' column.
                        Case CssEnum.ShareCssEnum.DataType.[NULL]
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType(String), ItemLV.Text, Nothing))
                        Case CssEnum.ShareCssEnum.DataType.ByteArray
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType(Byte()), ItemLV.Text, TagIteLV))
                        Case CssEnum.ShareCssEnum.DataType.Money
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType(Double), ItemLV.Text, TagIteLV))
                        Case CssEnum.ShareCssEnum.DataType.RealNumber
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType([Double]), ItemLV.Text, TagIteLV))
                        Case CssEnum.ShareCssEnum.DataType.ShamsiDate
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType([String]), ItemLV.Text, TagIteLV))
                        Case CssEnum.ShareCssEnum.DataType.DateTime
                            Dt.Columns.Add(CreateOneDTColumnPlus(TagIteLV.ColumnName, GetType([String]), ItemLV.Text, TagIteLV))
                    End Select
                End If
            Next
            Res.Result = True
            Res.ResultError = False
            Res.Obj = Dt
        Catch ex As Exception
            Res.Result = False
            Res.ResultError = True
            Res.Obj = ex.Message
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Creates a DataColumnPLus with the given name, caption and type. Its Tag carries the
    ''' PublicDataTypeForColumn that FillLst and CreateWinGridExFormat read later to pick the
    ''' conversion and format.
    ''' </summary>
    Public Function CreateOneDTColumnPlus(ByVal ColumnName As String, ByVal Type As Type, ByVal Caption As String, ByVal Tag As Object) As WinCreatorComponent.DataColumnPLus
        Dim Column As New WinCreatorComponent.DataColumnPLus
        Column.ColumnName = ColumnName
        Column.Caption = Caption
        Column.DataType = Type
        Column.Tag = Tag
        Return Column
    End Function

    ''' <summary>
    ''' Formats each grid column from the tag on its backing DataTable column. Visible columns get
    ''' centred headers, Integer and Money columns get "#,##0" with a Sum total, and ByteArray
    ''' columns get the picture size from PaySetting. Untagged Long columns other than Radif are
    ''' summed too. Columns captioned "-1" or already hidden stay hidden. Returns True on success;
    ''' an error shows a message and returns False.
    ''' </summary>
    Public Function CreateWinGridExFormat(ByVal GridEx As WinCreatorComponent.WinGridEX) As Boolean
        CreateWinGridExFormat = False
        Try

            ' Captions are saved and stored widths loaded before the loop changes any column.
            RequireClass.DesignClass.SaveAllColumnCaptionFromDtMain(GridEx, RequireClass.DesignClass.GetSetDBNameWithCompany, Me.Name)
            RequireClass.DesignClass.LoadWidthOFColumn(GridEx, Me.Name, True, True)

            For i As Integer = 0 To GridEx.CurrentTable.Columns.Count - 1
                Dim DS As DataSet = GridEx.DataSource
                Dim DT As DataTable = DS.Tables.Item(GridEx.DataMember)
                Dim GQT As GridEXColumn = GridEx.CurrentTable.Columns(i)
                ' The Tag is read late-bound through Object. A grid DataMember that is missing
                ' from the table throws and ends formatting in the Catch.
                Dim TagItem As SaveItem.PublicDataTypeForColumn = CObj(DT.Columns.Item(GQT.DataMember)).Tag
                If GQT.Caption <> "-1" And GQT.Visible = True Then
                    GQT.HeaderAlignment = TextAlignment.Center
                    If Not TagItem Is Nothing Then
                        Select Case TagItem.DataType
                            Case CssEnum.ShareCssEnum.DataType.Boolean
                            Case CssEnum.ShareCssEnum.DataType.String
                            Case CssEnum.ShareCssEnum.DataType.Integer
                                ' Example: 1234567 is shown as 1,234,567, and the total row shows
                                ' the column sum in the same format.
                                GQT.FormatString = "#,##0"
                                GQT.AggregateFunction = AggregateFunction.Sum
                                GQT.TotalFormatString = GQT.FormatString
                            Case CssEnum.ShareCssEnum.DataType.Time
                            Case CssEnum.ShareCssEnum.DataType.Satus
                            Case CssEnum.ShareCssEnum.DataType.NULL
                            Case CssEnum.ShareCssEnum.DataType.ByteArray
                                ' Bound images are sized from the picture width and height in
                                ' PaySetting.
                                GQT.BoundImageSize = New Size(RequireClass.WinPayOperation.PaySetting.PicWidth, RequireClass.WinPayOperation.PaySetting.PicHeight)
                            Case CssEnum.ShareCssEnum.DataType.Money
                                GQT.FormatString = "#,##0"
                                GQT.AggregateFunction = AggregateFunction.Sum
                                GQT.TotalFormatString = GQT.FormatString
                            Case CssEnum.ShareCssEnum.DataType.RealNumber
                            Case CssEnum.ShareCssEnum.DataType.ShamsiDate
                            Case CssEnum.ShareCssEnum.DataType.DateTime
                        End Select
                    Else
                        ' Radif is an untagged Int64, so without this exclusion the row numbers
                        ' would be summed.
                        If GQT.Type Is GetType(Long) Then
                            If GQT.DataMember <> "Radif" Then
                                GQT.FormatString = "#,##0"
                                GQT.AggregateFunction = AggregateFunction.Sum
                                GQT.TotalFormatString = GQT.FormatString
                            End If
                        End If
                    End If
                Else
                    GQT.Visible = False
                End If
            Next

            ' Loads the stored widths a second time, after formatting and hiding have changed the
            ' columns.
            RequireClass.DesignClass.LoadWidthOFColumn(GridEx, Me.Name, True, True)

            CreateWinGridExFormat = True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام ايجاد فرمتبندي ستون ها")
        End Try
    End Function

#Region "Command And Buttons and toolStrip and event of program"

    ''' <summary>
    ''' Gets the schema from LVTemp, names it after DTData, fills it with FillLst, binds it to
    ''' WinGridEX1 through a new DataSet, then formats it. Returns False with a message when
    ''' building the schema or filling it fails, or when an exception occurs.
    ''' </summary>
    Private Function StartOperation(ByVal LVTemp As ListView, ByVal DTData As DataTable) As Boolean
        Try
            Dim AddQQRead As String = ""
            Dim AddPHH As String = ""
            Dim AddPP As String = ""

            Dim ResRead As PublicResultBackProfessional = CreateDTColumn_OnListView(LVTemp)
            If ResRead.Result Then

                Dim DTT As DataTable = ResRead.Obj
                Dim DS As New DataSet
                ' The copied table name is what DataMember is set to below, and what
                ' CreateWinGridExFormat uses to find the table in the DataSet.
                DTT.TableName = DTData.TableName
                DS.Tables.Add(DTT)

                If Not FillLst(DTData, DTT) Then
                    DialogDescription.Show.ErrorMsgBox("بروز خطا در هنگام بازيابي اطلاعات از بانك اطلاعاتي .", True, "بروز خطا در هنگام انجام عمليات .")
                    Return False
                End If
                WinGridEX1.DataSource = DS
                WinGridEX1.DataMember = DTT.TableName
                WinGridEX1.ParentObject = Me
                ' RetrieveStructure creates the grid columns from DTT; this must happen before
                ' CreateWinGridExFormat formats them.
                WinGridEX1.RetrieveStructure()

                CreateWinGridExFormat(WinGridEX1)
                Return True
            Else
                StartOperation = False
                ' This path shows the error text from Res.Obj and returns False through the
                ' function name.
                DialogDescription.Show.ErrorMsgBox(ResRead.Obj, True, "بروز خطا در هنگام بازيابي اطلاعات از بانك اطلاعاتي .")
            End If

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Copies each row of dt into LVData, a DataTable reached late-bound through Object. Each
    ''' tagged column is read from dt by the tag's ColumnName and converted by the tag's DataType;
    ''' untagged columns stay empty. Returns False when LVData is Nothing or when any conversion or
    ''' lookup throws. An optional progress bar advances once per row and is reset to 0 in Finally.
    ''' </summary>
    Private Function FillLst(ByVal dt As DataTable, ByVal LVData As Object, Optional ByVal HourMinuteInEachDay As Decimal = 0, Optional ByVal PrgValue As Infragistics.Win.UltraWinProgressBar.UltraProgressBar = Nothing) As Boolean
        Try
            If LVData Is Nothing = False Then
                Dim SaveDesign As RequireClass.DesignClass = New RequireClass.DesignClass
                Dim Value As Object = Nothing
                For i As Integer = 0 To dt.Rows.Count - 1
                    Dim CurrentRow As DataRow = dt.Rows(i)
                    Dim NewRow As DataRow = LVData.NewRow
                    ' Radif numbering starts at 1, so the third source row gets 3.
                    NewRow.Item("Radif") = i + 1

                    ' Starts at 1 to skip Radif, which is already filled.
                    For j As Integer = 1 To LVData.Columns.Count - 1
                        Dim TagItem As SaveItem.PublicDataTypeForColumn = LVData.Columns(j).Tag
                        If TagItem Is Nothing = False Then
                            Value = CurrentRow.Item(TagItem.ColumnName)
                            Select Case TagItem.DataType
                                Case CssEnum.ShareCssEnum.DataType.Integer
                                    ' DBNull becomes 0 before formatting, so the comparison and
                                    ' the money formatter get a number.
                                    If Value Is DBNull.Value Then
                                        Value = 0
                                    End If
                                    If Value >= 0 Then
                                        ' The formatted result goes through CDec, so it must parse
                                        ' as a number; if it does not, the Catch ends the fill
                                        ' with False.
                                        NewRow.Item(j) = CDec(RequireClass.OtherClass.ConvertDecimalToFormatMoney(RequireClass.Seperator.SeperatorForFormatMoney, Value))
                                    Else
                                        NewRow.Item(j) = CDec(RequireClass.OtherClass.ConvertDecimalToFormatMoney(RequireClass.Seperator.SeperatorForFormatMoney, Value))
                                    End If
                                Case CssEnum.ShareCssEnum.DataType.Time
                                    If Value Is DBNull.Value Then
                                        Value = 0
                                    End If
                                    NewRow.Item(j) = RequireClass.OtherClass.ConvertDecimalToFormatHour(RequireClass.Seperator.SeperatorForFormatHour, Value, 3, True)
                                Case CssEnum.ShareCssEnum.DataType.Satus
                                    If Value Is DBNull.Value Then
                                        Value = 0
                                    End If
                                    ' StartOperation passes no HourMinuteInEachDay, so status
                                    ' values are formatted with the default 0.
                                    NewRow.Item(j) = RequireClass.WinPayOperation.PaySetting.RetFormatOfMonly_To_DayHourMinut(RequireClass.Seperator.SeperatorForFormatHour, Value, HourMinuteInEachDay, False)
                                Case CssEnum.ShareCssEnum.DataType.ShamsiDate
                                    If Value Is DBNull.Value Then
                                        ' A missing Shamsi date is stored as an empty string.
                                        Value = ""
                                    End If
                                    NewRow.Item(j) = Value
                                Case CssEnum.ShareCssEnum.DataType.ByteArray
                                    If Value Is DBNull.Value Then
                                        Value = Nothing
                                    End If
                                    NewRow.Item(j) = Value
                                Case Else
                                    If Value Is DBNull.Value Then
                                        Value = Nothing
                                    End If
                                    NewRow.Item(j) = Value
                            End Select
                        End If
                    Next
                    ' The row is added only after every column is set, so a failure partway
                    ' through adds no partial row.
                    LVData.Rows.Add(NewRow)
                    If PrgValue Is Nothing = False Then
                        ' Integer division gives a whole percent. With 8 rows, after the third row
                        ' the bar shows 3*100\8 = 37.
                        PrgValue.Value = ((i + 1) * 100) \ dt.Rows.Count
                    End If
                Next
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            If PrgValue Is Nothing = False Then
                ' Runs on success and on failure alike, so the bar always ends at 0.
                PrgValue.Value = 0
            End If
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Puts the table's current row count plus one into column 0, which is Radif, of a new row. For
    ''' example, a table with 5 rows numbers the new row 6. It has no Handles clause, so it runs
    ''' only where it is attached with AddHandler.
    ''' </summary>
    Private Sub tblDataDataTable_TableNewRow(ByVal sender As Object, ByVal e As System.Data.DataTableNewRowEventArgs)
        e.Row(0) = sender.Rows.Count + 1
    End Sub

    ''' <summary>
    ''' Opens the print preview on WinGridEX1 with the two header texts, the current user and a
    ''' fixed menu name.
    ''' </summary>
    Private Sub TSMPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMPrintPreview.Click
        Try
            Dim FPPG As New FrmPrintPreviewGrid
            FPPG.GetSetStrReportHeaderPropertice = New RequireClass.SaveItem.PublicReportHeaderProperticeSaveItem(Me.ReportDesc1, Me.ReportDesc2)
            FPPG.GetSetUserName = Me.GetSetUserName
            FPPG.GetSetMenuName = "MenuItem31"
            FPPG.ParentPrintForm = Me
            FPPG.WinGrideEx = WinGridEX1
            FPPG.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the search/filter dialog on WinGridEX1; any error is ignored.
    ''' </summary>
    Private Sub TSMFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMFilter.Click
        Try
            Dim FilterGridEx As WinSearchCreator.FrmSearchCreatorGridEx
            FilterGridEx = New WinSearchCreator.FrmSearchCreatorGridEx
            FilterGridEx.ShowDialog(WinGridEX1, Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the report designer with the form as parent, the header texts, the user, the grid and
    ''' the form name. The cursor is reset afterwards, even after an error.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim DesignReport As New FrmManageDesignReport
            DesignReport.GetSetParentObject = Me
            DesignReport.TopMost = Me.TopMost
            DesignReport.GozareshDesc1 = Me.ReportDesc1
            DesignReport.GozareshDesc2 = Me.ReportDesc2
            DesignReport.GetSetUserName = Me.GetSetUserName
            DesignReport.GetSetParentObject = Me
            DesignReport.GetSetWinGridEx = WinGridEX1
            DesignReport.ParentName = Me.Name
            DesignReport.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds and shows the static report from the grid with ConnStr and the header texts, under a
    ''' wait cursor. When Result is False, Res.Obj is shown as the error text whether or not
    ''' ResultError is set; a True result needs no action.
    ''' </summary>
    Private Sub TSMReportStatic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMReportStatic.Click
        Me.Cursor = Cursors.WaitCursor
        Dim Res As New PublicResultBackProfessional
        Res = CssStimulManager_DaefaultQuery.CreateWinGrideEXAndShowRptWithSIS(WinGridEX1, Me, Me.ConnStr, ReportDesc1, ReportDesc2, False, False, False, True)
        If Res.Result = True And Res.ResultError = False Then
        ElseIf Res.Result = False And Res.ResultError = False Then
            DialogDescription.Show.ErrorMsgBox(Res.Obj, True, "بروز خطا در هنگام طراحي گزارش")
        ElseIf Res.Result = False And Res.ResultError = True Then
            DialogDescription.Show.ErrorMsgBox(Res.Obj, True, "بروز خطا در هنگام طراحي گزارش")
        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class
