Imports RequireClass
Imports RequireClass.ResultBack
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports System.IO

''' <summary>
''' Shows a grid's data as a report (CssStimulManager_DaefaultQuery's ConvertLVToWinGrideEXAndShowRpt
''' and ConvertWinGrideEXAndShowRpt): the report file Str_ReportDefaultName in Str_RptPathDef is
''' loaded when it exists (a new report otherwise); the grid's table (tblData) and the header data
''' (DataDetail: company, report date, Desc1, Desc2) are registered and the report is shown.
''' On success Obj holds the StiReport.
''' </summary>
Public Class CssStimulManager

    Public Shared Function ShowReportByCreateDefaultRpt(ByVal ParentForm As Object, _
                                                        ByVal mWinGridEX As WinCreatorComponent.WinGridEX, _
                                                        ByVal ConnStr As String, _
                                                        ByVal Str_RptPathDef As String, _
                                                        ByVal Str_ReportDefaultName As String, _
                                                        ByVal DT_ReportDt As DataTable, _
                                                        ByVal Desc1 As String, _
                                                        ByVal Desc2 As String, _
                                                        ByVal CreateSumValue As Boolean, _
                                                        ByVal GetSetShowDownPageByAcc As Boolean, _
                                                        ByVal AsWordWrapOnString As Boolean, _
                                                        ByVal PgSettings As System.Drawing.Printing.PageSettings) As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Try
            Dim mReport As New StiReport
            ' Path.Combine joins folder and file name, but an absolute Str_ReportDefaultName
            ' replaces the folder entirely.
            Dim FileName As String = Path.Combine(Str_RptPathDef, Str_ReportDefaultName)
            If File.Exists(FileName) Then
                mReport.Load(FileName)
            Else
                ' For example, Report_3_FrmSales.mrt gives the report name Report_3_FrmSales.
                mReport.ReportName = Path.GetFileNameWithoutExtension(Str_ReportDefaultName)
            End If
            mReport.ReportAlias = Desc1

            ' The copy takes the sum row, the new table name and the captions, so the caller's
            ' table, which may still be bound to the grid, keeps its rows and name.
            Dim DT As DataTable = DT_ReportDt.Copy()
            DT.TableName = "tblData"
            ' With no rows there is nothing to sum, so no blank total row is added.
            If CreateSumValue AndAlso DT.Rows.Count > 0 Then
                ' A last row holding the sum of each number column.
                Dim SumRow As DataRow = DT.NewRow
                For Each C As DataColumn In DT.Columns
                    ' Only these four types are summed. Columns of any other type, such as Single
                    ' or Short, stay empty in the total row.
                    If C.DataType Is GetType(Decimal) OrElse C.DataType Is GetType(Double) OrElse C.DataType Is GetType(Long) OrElse C.DataType Is GetType(Integer) Then
                        ' The comparison ignores case, so RADIF and radif are skipped too.
                        If Not String.Equals(C.ColumnName, "Radif", StringComparison.OrdinalIgnoreCase) Then
                            ' SumRow is not yet in the table, so the total counts only the data
                            ' rows. For example, values 10 and 20.5 give 30.5. The brackets allow
                            ' column names with spaces.
                            SumRow(C) = DT.Compute("SUM([" & C.ColumnName & "])", "")
                        End If
                    End If
                Next
                DT.Rows.Add(SumRow)
            End If
            ' The grid's captions become the report's column captions.
            For Each GC As Janus.Windows.GridEX.GridEXColumn In mWinGridEX.CurrentTable.Columns
                ' Grid columns are matched by DataMember. A grid column with no table column of
                ' that name is skipped.
                If DT.Columns.Contains(GC.DataMember) Then DT.Columns(GC.DataMember).Caption = GC.Caption
            Next
            mReport.RegData("tblData", Desc1, DT)

            ' If the company data cannot be read, no error is raised and the report still opens,
            ' only without the header data.
            Dim ResMain As PublicResultBackProfessional = New CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, ConnStr).FillDtMain()
            If ResMain.Result And Not ResMain.ResultError Then
                Dim DTDetail As DataTable = ResMain.Obj
                DTDetail.TableName = "tblDetail"
                ' If FillDtMain already returns a column with any of these names, Add throws and
                ' the catch returns ResultError True.
                DTDetail.Columns.Add("SDate", GetType(String))
                DTDetail.Columns.Add("Desc1", GetType(String))
                DTDetail.Columns.Add("Desc2", GetType(String))
                If DTDetail.Rows.Count > 0 Then
                    Dim ND As DataRow = DTDetail.Rows(0)
                    ' The date here comes from the local clock, while CreateDefaultRpt takes it
                    ' from the server.
                    ND("SDate") = New ClassDateTime().GetshamsiHistory(Now.ToShortDateString)
                    ND("Desc1") = Desc1
                    ND("Desc2") = Desc2
                    If GetSetShowDownPageByAcc Then
                        Dim mEdtValue As RequireClass.SaveItem.PublicCustomizeSaveItem = New DesignClass().LoadEditableData(ConnStr)
                        If mEdtValue IsNot Nothing Then
                            For Each Name As String In New String() {"RDownCenter", "RDownLeft", "RDownRight"}
                                ' CallByName reads each property late-bound. A value is written
                                ' only where the detail table has that column, so missing columns
                                ' are skipped without error.
                                If DTDetail.Columns.Contains(Name) Then ND(Name) = CallByName(mEdtValue, Name, CallType.Get)
                            Next
                        End If
                    End If
                    ' The report sees this data under the name DateDetail and the alias
                    ' DataDetail, and its table is named tblDetail.
                    Dim mStiData As New StiData("DateDetail", DTDetail)
                    mStiData.Alias = "DataDetail"
                    mReport.DataStore.Add(mStiData)
                End If
            End If
            ' Synchronize rebuilds the report dictionary from the registered data, so a loaded
            ' report file can see tblData and DataDetail.
            mReport.Dictionary.Synchronize()

            ' ParentForm becomes the owner only if it is a window. Any other object gets an
            ' unowned preview.
            If TypeOf ParentForm Is System.Windows.Forms.IWin32Window Then
                mReport.Show(CType(ParentForm, System.Windows.Forms.IWin32Window))
            Else
                mReport.Show()
            End If
            ResultBack.Result = True
            ResultBack.ResultError = False
            ResultBack.Obj = mReport
        Catch ex As Exception
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
        End Try
        Return ResultBack
    End Function

End Class
