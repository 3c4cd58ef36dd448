' Builds a menu of default queries and default reports on top of Stimulsoft reports. The lookups
' read report-file rows for the current software id and a parent name, ordered by DefaultIndex.
' They either turn the top row into a save item or turn every row into a menu item whose Tag
' carries its save item. CreateDefaultRpt builds a report through a late-bound parent object and
' attaches company data with a filled header row. The grid methods turn a ListView, or the table
' bound to a WinGridEX, into a formatted grid and pass it to CssStimulManager or to a report
' window. Most methods report through PublicResultBackProfessional: Result True with ResultError
' False is success, Result False with ResultError False means no rows, and ResultError True
' carries an exception message in Obj.
Imports RequireClass
Imports RequireClass.ResultBack
Imports System.Collections.ObjectModel
Imports WinCreatorComponent
Imports System.IO
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports DialogDescription
Imports System.Data

Public Class CssStimulManager_DaefaultQuery

#Region " LoadMenuInToolStripItem"
    ''' <summary>
    ''' Returns the single highest-ranked default report entry for ParentName as a
    ''' PublicReportFilesSaveItem in Obj. A failed or empty lookup is returned unchanged, with Obj
    ''' still holding the lookup's message.
    ''' </summary>
    Public Shared Function LoadMaxOfDefaultQuery_SV(ByVal ConnSTr As String, _
                                              ByVal UserName As String, _
                                              ByVal IdSoftware As Decimal, _
                                              ByVal ParentName As String) As PublicResultBackProfessional
        Dim ResultBack As PublicResultBackProfessional = LoadDataOf_Top1_DefaultQuery(ConnSTr _
                                ,UserName,IdSoftware,ParentName)
        Try
            ' Obj is cast to a DataTable only on success, because the failure paths of
            ' LoadDataOf_Top1_DefaultQuery leave a message string in Obj.
            If ResultBack.Result And Not ResultBack.ResultError Then
                Dim mDataTable As DataTable = ResultBack.Obj
                If mDataTable.Rows.Count > 0 Then
                    Dim mPublicReportFilesSaveItem As New RequireClass.SaveItem.PublicReportFilesSaveItem
                    ' FillSV is called with True here, while CreateMnu calls it with False for
                    ' menu entries, so the two paths may fill the save item differently.
                    mPublicReportFilesSaveItem = RequireClass.SaveItem.PublicReportFilesSaveItem.FillSV _
                                                (mDataTable.Rows(0), mPublicReportFilesSaveItem, True)
                    ResultBack.Obj = mPublicReportFilesSaveItem
                Else
                    ' No rows is reported as Result False with ResultError False, which callers
                    ' can tell apart from an exception.
                    ResultBack.Obj = "اطلاعاتي يافت نگرديد."
                    ResultBack.Result = False
                    ResultBack.ResultError = False
                End If
            End If
        Catch ex As Exception
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
        End Try
        Return ResultBack
    End Function
#Region "LoadDefaultMenuProfessional"
    ''' <summary>
    ''' Rebuilds MenuParent from the default query rows. The menu is cleared, disabled and untagged
    ''' first, so on any failure or empty result it is left empty and disabled rather than showing
    ''' stale entries.
    ''' </summary>
    Public Shared Function LoadDefaultMenu(ByVal MenuParent As ToolStripMenuItem, _
                                            ByVal ConnSTr As String, _
                                            ByVal UserName As String, _
                                            ByVal IdSoftware As Decimal, _
                                            ByVal ParentName As String) As PublicResultBackProfessional
        Dim ResultBack As PublicResultBackProfessional = Nothing
        Try
            MenuParent.DropDownItems.Clear()
            MenuParent.Enabled = False
            MenuParent.Tag = Nothing
            ' When ResultBack is still Nothing because an exception was thrown before this call,
            ' the Catch block creates a fresh result object.
            ResultBack = LoadMnuOf_DefaultQuery(ConnSTr, UserName, IdSoftware, ParentName)
            If ResultBack.Result And Not ResultBack.ResultError Then
                Dim mColl As Collection(Of ToolStripMenuItem) = ResultBack.Obj
                If mColl.Count >= 1 Then
                    ' With exactly one entry no submenu is built: MenuParent takes that entry's
                    ' save item as its own Tag, and the returned collection is replaced by
                    ' MenuParent alone. A caller can therefore treat the result the same way in
                    ' both cases, as a collection of clickable items whose Tag is the save item.
                    If mColl.Count = 1 Then
                        MenuParent.Tag = mColl.Item(0).Tag
                        mColl.Clear()
                        mColl.Add(MenuParent)
                        ResultBack.Obj = mColl
                    Else
                        ' With two or more entries, each item becomes a dropdown child in the
                        ' DefaultIndex DESC, Id order that the query produced.
                        For Each BrCol As ToolStripMenuItem In mColl
                            MenuParent.DropDownItems.Add(BrCol)
                        Next
                    End If
                    MenuParent.Enabled = True
                End If
            End If
        Catch ex As Exception
            If ResultBack Is Nothing Then ResultBack = New PublicResultBackProfessional
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
        End Try
        Return ResultBack
    End Function
    ''' <summary>
    ''' Turns the default query rows into ToolStripMenuItems. Only Result is checked, because
    ''' LoadDataOf_DefaultQuery already sets Result False for both errors and empty tables.
    ''' </summary>
    Private Shared Function LoadMnuOf_DefaultQuery(ByVal ConnSTr As String, _
                                              ByVal UserName As String, _
                                              ByVal IdSoftware As Decimal, _
                                              ByVal ParentName As String) As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Try
            ResultBack = LoadDataOf_DefaultQuery(ConnSTr, UserName, IdSoftware, ParentName)
            If ResultBack.Result Then
                Dim mDataTable As DataTable = ResultBack.Obj
                ' LoadDataOf_DefaultQuery already filters out empty tables, so on this path the
                ' row check is only a second guard before CreateMnu.
                If mDataTable.Rows.Count > 0 Then
                    ResultBack.Obj = CreateMnu(mDataTable)
                Else
                    ResultBack.Result = False
                    ResultBack.ResultError = False
                    ResultBack.Obj = "اطلاعاتي يافت نگرديد ."
                End If
            End If
        Catch ex As Exception
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
        End Try
        Return ResultBack
    End Function
    ''' <summary>
    ''' Fetches only the top report-file row through FillDtReportFiles_Top1. It uses the same filter
    ''' and order as LoadDataOf_DefaultQuery, so it returns that method's first row.
    ''' </summary>
    Private Shared Function LoadDataOf_Top1_DefaultQuery(ByVal ConnSTr As String, _
                                                          ByVal UserName As String, _
                                                          ByVal IdSoftware As Decimal, _
                                                          ByVal ParentName As String) As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Try
            Dim mFillDs As New LoadClass.LoadDSTable.FillDs
            ' The filter uses DesignClass.StaticIdSoftware and doubles single quotes in
            ' ParentName. For example, ParentName O'Brien becomes IdS = 'O''Brien', which keeps
            ' the literal closed. Rows with DefaultIndex 0 are excluded, and the sort puts the
            ' largest DefaultIndex first, with ties broken by ascending Id.
            ResultBack = mFillDs.FillDtReportFiles_Top1(ConnSTr _
                        , "IdSoftware = " & DesignClass.StaticIdSoftware & " And IdS = '" & Replace(ParentName, "'", "''") & "' And DefaultIndex <> 0 " _
                        , "DefaultIndex DESC, Id", Nothing)
            If ResultBack.Result Then
                Dim mDataTable As DataTable = ResultBack.Obj
                If mDataTable.Rows.Count > 0 Then
                    ResultBack.Obj = mDataTable
                Else
                    ResultBack.Result = False
                    ResultBack.ResultError = False
                    ResultBack.Obj = "اطلاعاتي يافت نگرديد ."
                End If
            End If
        Catch ex As Exception
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
        End Try
        Return ResultBack
    End Function
    ''' <summary>
    ''' Fetches all matching report-file rows through FillDtReportFiles_Small, with the same filter
    ''' and order as the top-1 lookup. It passes the DataTable back in Obj only when it has at least
    ''' one row.
    ''' </summary>
    Private Shared Function LoadDataOf_DefaultQuery(ByVal ConnSTr As String, _
                                              ByVal UserName As String, _
                                              ByVal IdSoftware As Decimal, _
                                              ByVal ParentName As String) As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Try
            Dim mFillDs As New LoadClass.LoadDSTable.FillDs
            ResultBack = mFillDs.FillDtReportFiles_Small(ConnSTr, "IdSoftware = " & DesignClass.StaticIdSoftware & " And IdS = '" & Replace(ParentName, "'", "''") & "' And DefaultIndex <> 0 ", "DefaultIndex DESC, Id", Nothing)
            If ResultBack.Result Then
                Dim mDataTable As DataTable = ResultBack.Obj
                If mDataTable.Rows.Count > 0 Then
                    ResultBack.Obj = mDataTable
                Else
                    ResultBack.Result = False
                    ResultBack.ResultError = False
                    ResultBack.Obj = "اطلاعاتي يافت نگرديد ."
                End If
            End If
        Catch ex As Exception
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
        End Try
        Return ResultBack
    End Function
    ''' <summary>
    ''' Builds one menu item per row, in table order. Text is the save item's Desc, and Tag holds
    ''' the whole save item, which LoadDefaultMenu later copies onto MenuParent when there is a
    ''' single entry. An empty table yields an empty collection.
    ''' </summary>
    Private Shared Function CreateMnu(ByVal DT As DataTable) As Collection(Of ToolStripMenuItem)
        Dim ReturnColl As New Collection(Of ToolStripMenuItem)
        For m As Integer = 0 To DT.Rows.Count - 1
            Dim mPublicReportFilesSaveItem As New RequireClass.SaveItem.PublicReportFilesSaveItem
            mPublicReportFilesSaveItem = RequireClass.SaveItem.PublicReportFilesSaveItem.FillSV(DT.Rows(m), mPublicReportFilesSaveItem, False)

            Dim mToolStripMenuItem As New System.Windows.Forms.ToolStripMenuItem
            mToolStripMenuItem.Text = mPublicReportFilesSaveItem.Desc
            mToolStripMenuItem.Tag = mPublicReportFilesSaveItem
            ReturnColl.Add(mToolStripMenuItem)
        Next
        Return ReturnColl
    End Function
#End Region
#End Region
#Region "CreateDefaultRpt"
    ''' <summary>
    ''' Creates a report and attaches company header data to it. GetSetParentObject is typed as
    ''' Object, so CreateNewRpt_Main and CreateNewRpt_Design are resolved by late binding at run
    ''' time, and any object passed in must expose them. On success Obj holds the StiReport. On
    ''' failure an error box is shown and the failing step's result is returned.
    ''' </summary>
    Public Shared Function CreateDefaultRpt(ByVal ConnStr As String, _
                                            ByVal ParentName As String, _
                                            ByVal GetSetParentObject As Object, _
                                            ByVal Desc1 As String, _
                                            ByVal Desc2 As String, _
                                            Optional ByVal RptDefault As Byte() = Nothing, _
                                            Optional ByVal GetSetShowDownPageByAcc As Boolean = False) As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Try
            ' Without RptDefault bytes the parent builds its main report. With bytes, a design
            ' report is built from them under a fixed file name.
            If RptDefault Is Nothing Then
                ResultBack = GetSetParentObject.CreateNewRpt_Main
            Else
                ' The file name is Report_{StaticIdSoftware}_{ParentName}. For example, software
                ' id 5 and parent FrmSales give Report_5_FrmSales.mrt under DefaultRptStaticPath.
                Dim Str_ReportDefaultName As String = "Report_" & DesignClass.StaticIdSoftware & "_" & ParentName
                ' Any existing .mrt with that name is deleted before the design report is created
                ' from the supplied bytes.
                If File.Exists(DesignClass.DefaultRptStaticPath + "\" + Str_ReportDefaultName + ".mrt") Then
                    File.Delete(DesignClass.DefaultRptStaticPath + "\" + Str_ReportDefaultName + ".mrt")
                End If
                ResultBack = GetSetParentObject.CreateNewRpt_Design(RptDefault, Str_ReportDefaultName)
            End If
            If ResultBack.Result And Not ResultBack.ResultError Then
                Dim mReport As StiReport = ResultBack.Obj
                Dim mDates As RequireClass.ClassDateTime
                ' ResultBack is replaced by the company data lookup, so the report reference must
                ' be kept in mReport until it is put back into Obj further down.
                ResultBack = New CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, ConnStr).FillDtMain()
                If ResultBack.Result And Not ResultBack.ResultError Then
                    Dim DT As DataTable = ResultBack.Obj
                    ' The data source is registered under the name DateDetail with the alias
                    ' DataDetail, and the table itself is renamed tblDetail. Report templates
                    ' bound to this data depend on these names.
                    Dim mStiData As New StiData("DateDetail", DT)
                    mStiData.Alias = "DataDetail"
                    DT.TableName = "tblDetail"
                    ' Three string columns are added for the header values. Only the first row is
                    ' filled, so every other row keeps these columns empty.
                    DT.Columns.Add("SDate", GetType(String))
                    DT.Columns.Add("Desc1", GetType(String))
                    DT.Columns.Add("Desc2", GetType(String))
                    mDates = New ClassDateTime
                    If DT.Rows.Count > 0 Then
                        Dim ND As DataRow = DT.Rows(0)
                        ' SDate is the server's current date converted by GetshamsiHistory, not
                        ' the local clock.
                        ND("SDate") = mDates.GetshamsiHistory(RequireClass.ClassDateTime.GetServerDate(ConnStr).Obj)
                        ND("Desc1") = Desc1
                        ND("Desc2") = Desc2
                        ' The data is added to the report's DataStore only when the company table
                        ' has at least one row, so an empty table leaves the report without this
                        ' source.
                        mReport.DataStore.Add(mStiData)
                    End If
                    ' The page-footer texts are written into the first row's RDownCenter,
                    ' RDownLeft and RDownRight columns, which must already come from FillDtMain. A
                    ' missing column throws, and the Catch block then reports the error.
                    If GetSetShowDownPageByAcc = True AndAlso DT.Rows.Count > 0 Then
                        Dim mEdtValue As RequireClass.SaveItem.PublicCustomizeSaveItem = New DesignClass().LoadEditableData(ConnStr)
                        Dim Main_DT As DataRow = DT.Rows(0)
                        Main_DT("RDownCenter") = mEdtValue.RDownCenter
                        Main_DT("RDownLeft") = mEdtValue.RDownLeft
                        Main_DT("RDownRight") = mEdtValue.RDownRight
                    End If
                    ' Obj is reset to the report, because ResultBack at this point still holds the
                    ' company data lookup.
                    ResultBack.Result = True
                    ResultBack.ResultError = False
                    ResultBack.Obj = mReport
                Else
                    ErrorMsgBox(ResultBack.Obj, True, "بروز خطا در هنگام بازيابي اطلاعات از بانك اطلاعاتي .")
                End If
            Else
                ErrorMsgBox(ResultBack.Obj, True, "بروز خطا در هنگام بازسازي گزارش .")
            End If
        Catch ex As Exception
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بازسازي گزارش .")
        End Try
        Return ResultBack
    End Function
#End Region
#Region "Transfer LVManager"
    ''' <summary>
    ''' Converts a ListView into a DataTable and then a formatted WinGridEX, and shows the default
    ''' report for it through CssStimulManager. Errors leave the underlying message in Obj and put a
    ''' fixed description in Obj_Other.
    ''' </summary>
    Public Shared Function ConvertLVToWinGrideEXAndShowRpt(ByVal LV As ListView, _
                                                  ByVal ParentForm As Object, _
                                                  ByVal ConnStr As String, _
                                                  ByVal Desc1 As String, _
                                                  ByVal Desc2 As String, _
                                                  Optional ByVal CreateSumValue As Boolean = False, _
                                                  Optional ByVal GetSetShowDownPageByAcc As Boolean = True, _
                                                  Optional ByVal LVModelBySelectedItem As Boolean = False, _
                                                  Optional ByVal AsWordWrapOnString As Boolean = True) As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Try
            Try
                Dim mCssSearchByGridOperation As New CssSearchByGridOperation
                ' ConvertLVToDT returns the table in Obj and two ArrayLists in Obj_Other and
                ' Obj_Other2. LVModelBySelectedItem is passed through to it.
                ResultBack = mCssSearchByGridOperation.ConvertLVToDT(LV, LVModelBySelectedItem)
                If ResultBack.Result And Not ResultBack.ResultError Then
                    Dim ColWidth As ArrayList = ResultBack.Obj_Other
                    Dim ColText As ArrayList = ResultBack.Obj_Other2
                    Dim DT_ReportDt As DataTable = ResultBack.Obj
                    Dim mWinGridEX As New WinGridEX
                    ' The grid binds through the table's DataSet and TableName, so the table
                    ' returned by ConvertLVToDT must belong to a DataSet. RetrieveStructure then
                    ' builds the grid columns from it.
                    mWinGridEX.DataSource = DT_ReportDt.DataSet
                    mWinGridEX.Font = LV.Font
                    mWinGridEX.DataMember = DT_ReportDt.TableName
                    mWinGridEX.RetrieveStructure()
                    ResultBack = mCssSearchByGridOperation.CreateWinGridExFormat_Shared(mWinGridEX, mCssSearchByGridOperation.KeyClmName)
                    If ResultBack.Result And Not ResultBack.ResultError Then
                        'Set Width By ListViewItem
                        For i As Integer = 0 To ColWidth.Count - 1
                            mWinGridEX.CurrentTable.Columns(ColWidth(i).ColumnName).Width = ColText(i)
                        Next
                        ResultBack.Obj = mWinGridEX
                        ResultBack.Obj_Other = DT_ReportDt
                        Dim Str_RptPathDef As String = Application.StartupPath & "\Files\ReportMrt"
                        ' The report file name is Report_{StaticIdSoftware}_{form name}.mrt under
                        ' StartupPath\Files\ReportMrt. ParentForm is late-bound, so it must expose
                        ' Name.
                        Dim Str_ReportDefaultName As String = "Report_" & DesignClass.StaticIdSoftware & "_" & ParentForm.Name & ".mrt"
                        ' ResultBack is replaced by the result of ShowReportByCreateDefaultRpt,
                        ' which is what the caller receives on this path. No PageSettings are
                        ' passed here.
                        ResultBack = CssStimulManager.ShowReportByCreateDefaultRpt(ParentForm, mWinGridEX, ConnStr, Str_RptPathDef, Str_ReportDefaultName, DT_ReportDt, Desc1, Desc2, CreateSumValue, GetSetShowDownPageByAcc, AsWordWrapOnString, Nothing)
                    Else
                        ResultBack.Obj_Other = "بروز خطا در هنگام بارگزاري ساختار اطلاعات ."
                    End If
                Else
                    ResultBack.Obj_Other = "بروز خطا در هنگام بارگزاري اطلاعات ."
                End If
            Catch ex As Exception
                ResultBack.Result = False
                ResultBack.ResultError = True
                ResultBack.Obj = ex.Message
                ResultBack.Obj_Other = "بروز خطا در هنگام بارگزاري اطلاعات ."
            End Try
        Finally

        End Try
        Return ResultBack
    End Function
    ''' <summary>
    ''' Formats an existing WinGridEX and opens it in a FrmShowReportByConfig window owned by
    ''' ParentForm, instead of generating an .mrt report. The grid must be bound either to a DataSet
    ''' with a DataMember or directly to a DataTable.
    ''' </summary>
    <System.CLSCompliant(False)> _
    Public Shared Function CreateWinGrideEXAndShowRptWithSIS(ByVal mWinGridEX As WinCreatorComponent.WinGridEX, _
                                                  ByVal ParentForm As Object, _
                                                  ByVal ConnStr As String, _
                                                  ByVal Desc1 As String, _
                                                  ByVal Desc2 As String, _
                                                  Optional ByVal CreateSumValue As Boolean = False, _
                                                  Optional ByVal GetSetShowDownPageByAcc As Boolean = False, _
                                                  Optional ByVal LVModelBySelectedItem As Boolean = False, _
                                                  Optional ByVal AsWordWrapOnString As Boolean = True) As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Try
            Dim mCssSearchByGridOperation As New CssSearchByGridOperation
            Dim mDataTable As DataTable
            Dim mIsOK As Boolean = True
            ' Any other DataSource type ends the method with ResultError True and a fixed message,
            ' before the grid is formatted.
            If TypeOf (mWinGridEX.DataSource) Is DataSet Then
                Dim mDataSource As DataSet = mWinGridEX.DataSource
                mDataTable = mDataSource.Tables(mWinGridEX.DataMember)
            ElseIf TypeOf (mWinGridEX.DataSource) Is DataTable Then
                mDataTable = mWinGridEX.DataSource
            Else
                mIsOK = False
                ResultBack.Result = False
                ResultBack.ResultError = True
                ResultBack.Obj = "نوع داده هاي گريد معتبر نمي باشد ."
            End If

            If mIsOK Then
                ResultBack = mCssSearchByGridOperation.CreateWinGridExFormat_Shared(mWinGridEX, mCssSearchByGridOperation.KeyClmName)
                If ResultBack.Result And Not ResultBack.ResultError Then
                    Dim mFormShow As New FrmShowReportByConfig
                    If Not mFormShow Is Nothing Then
                        If mFormShow.IsDisposed Then
                            mFormShow = Nothing
                        Else
                            mFormShow.Focus()
                        End If
                    End If
                    ' The window opens only when the grid has rows. Otherwise an information box
                    ' is shown, and ResultBack keeps the successful formatting result.
                    If mWinGridEX.GetRows.Length > 0 Then
                        ParentForm.Cursor = Cursors.WaitCursor
                        mFormShow = New FrmShowReportByConfig
                        mFormShow.CurrentStaticIdSoftware = DesignClass.StaticIdSoftware
                        mFormShow.DescHeader1 = Desc1
                        mFormShow.DescHeader2 = Desc2
                        mFormShow.GDEX = mWinGridEX
                        ' TopMost is copied from the parent so that the report window is not
                        ' hidden behind a top-most parent form. Show(ParentForm) opens it without
                        ' blocking and makes ParentForm its owner.
                        mFormShow.TopMost = ParentForm.TopMost
                        mFormShow.Show(ParentForm)
                        ParentForm.Cursor = Cursors.Default
                    Else
                        InfoMsgBox("اطلاعاتي جهت چاپ وجود ندارد .")
                    End If
                Else
                    ResultBack.Obj_Other = "بروز خطا در هنگام بارگزاري ساختار اطلاعات ."
                End If
            End If
        Catch ex As Exception
            ResultBack.Result = False
            ResultBack.ResultError = True
            ResultBack.Obj = ex.Message
            ResultBack.Obj_Other = "بروز خطا در هنگام بارگزاري اطلاعات ."
        Finally
            ' The Finally block restores the default cursor even when an exception is thrown after
            ' the wait cursor was set.
            If Not ParentForm Is Nothing Then ParentForm.Cursor = Cursors.Default
        End Try
        Return ResultBack
    End Function
    ''' <summary>
    ''' Works like ConvertLVToWinGrideEXAndShowRpt but starts from an already bound WinGridEX, and
    ''' passes PgSettings on to ShowReportByCreateDefaultRpt. The source table is resolved from
    ''' either a DataSet with a DataMember or a DataTable.
    ''' </summary>
    <System.CLSCompliant(False)> _
    Public Shared Function ConvertWinGrideEXAndShowRpt(ByVal mWinGridEX As WinCreatorComponent.WinGridEX, _
                                                  ByVal ParentForm As Object, _
                                                  ByVal ConnStr As String, _
                                                  ByVal Desc1 As String, _
                                                  ByVal Desc2 As String, _
                                                  Optional ByVal CreateSumValue As Boolean = False, _
                                                  Optional ByVal GetSetShowDownPageByAcc As Boolean = True, _
                                                  Optional ByVal LVModelBySelectedItem As Boolean = False, _
                                                  Optional ByVal AsWordWrapOnString As Boolean = True, _
                                                  Optional ByVal PgSettings As System.Drawing.Printing.PageSettings = Nothing) As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Try
            Try
                Dim mCssSearchByGridOperation As New CssSearchByGridOperation
                Dim DT_ReportDt As DataTable = Nothing
                Dim mIsOK As Boolean = True
                If TypeOf (mWinGridEX.DataSource) Is DataSet Then
                    Dim mDataSource As DataSet = mWinGridEX.DataSource
                    DT_ReportDt = mDataSource.Tables(mWinGridEX.DataMember)
                ElseIf TypeOf (mWinGridEX.DataSource) Is DataTable Then
                    DT_ReportDt = mWinGridEX.DataSource
                Else
                    mIsOK = False
                    ResultBack.Result = False
                    ResultBack.ResultError = True
                    ResultBack.Obj = "نوع داده هاي گريد معتبر نمي باشد ."
                End If

                If mIsOK Then
                    ' The grid is formatted by its key column before the report is built, and a
                    ' formatting failure stops the method before any report is produced.
                    ResultBack = mCssSearchByGridOperation.CreateWinGridExFormat_Shared(mWinGridEX, mCssSearchByGridOperation.KeyClmName)
                    If ResultBack.Result And Not ResultBack.ResultError Then
                        ResultBack.Obj = mWinGridEX
                        ResultBack.Obj_Other = DT_ReportDt
                        Dim Str_RptPathDef As String = Application.StartupPath & "\Files\ReportMrt"
                        Dim Str_ReportDefaultName As String = _
                        "Report_" & DesignClass.StaticIdSoftware & "_" & ParentForm.Name & ".mrt"
                        ResultBack = CssStimulManager.ShowReportByCreateDefaultRpt(ParentForm, mWinGridEX, ConnStr, _
                            Str_RptPathDef, Str_ReportDefaultName, DT_ReportDt, Desc1, Desc2, _
                            CreateSumValue, GetSetShowDownPageByAcc, AsWordWrapOnString, PgSettings)
                        ' After the report call, the table name is set back to the grid's
                        ' DataMember, so that the name the grid binds by still matches the table
                        ' in its DataSet.
                        DT_ReportDt.TableName = mWinGridEX.DataMember
                    Else
                        ResultBack.Obj_Other = "بروز خطا در هنگام بارگزاري ساختار اطلاعات ."
                    End If
                End If
            Catch ex As Exception
                ResultBack.Result = False
                ResultBack.ResultError = True
                ResultBack.Obj = ex.Message
                ResultBack.Obj_Other = "بروز خطا در هنگام بارگزاري اطلاعات ."
            End Try
        Finally

        End Try
        Return ResultBack
    End Function
#End Region
End Class
