' Shows facility detail records from the database in a ListView and lets the user add, edit,
' delete, filter, quick-search and report on them. The form can also act as a picker that hands
' back the selected items through its Tag. On load it reads the connection string, builds the
' columns, restores saved layout, then calls RefreshData. RefreshData fills a DataSet and FillLst
' turns its second table into ListViewItems, each tagged with a PublicFacilityDetailsSaveItem.
' Every refresh passes the user filter StrSearch together with the fixed filter StrSearch2, and
' column widths are saved on closing.
Imports RequireClass.SaveItem
Imports WinCreatorComponent
Imports System.Data.SqlClient
Imports WinSearchCreator
Imports WinAppXml.ProjectSecurity.UserPermissions
Imports RequireClass.ResultBack
Imports RequireClass.LoadClass
Imports RequireClass.DesignClass
Imports RequireClass
Imports RequireClass.CssEnum.ShareCssEnum

Public Class FrmFacilityDetails
    ''' <summary>
    ''' Stays empty until the Load handler fills it, so RefreshData and ExcuteDelData only reach the
    ''' database after Load has run.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' User filter set from the search dialog and cleared by ToolStripMenuItem1; it is passed with
    ''' StrSearch2 on every refresh.
    ''' </summary>
    Dim StrSearch As String = ""
    'by condition default value where=and (StrSearch2)
    Dim StrSearch2 As String = " TypeFacility=2 and ViewFacility=1"
    ''' <summary>
    ''' Picker mode flag. When True, Enter or a double-click on the list closes the form and leaves
    ''' the selection in Tag; when False those gestures do nothing.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False

    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    ''' <summary>
    ''' Reacts only to Enter and only in picker mode. Tag receives the ListView's SelectedItems
    ''' collection itself, or Nothing when no row is selected.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    Me.Tag = LVData.SelectedItems
                Else
                    Me.Tag = Nothing
                End If
                Me.Close()
            End If
        End If

    End Sub

    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter = True Then
            If LVData.SelectedItems.Count > 0 Then
                Me.Tag = LVData.SelectedItems
            Else
                Me.Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Record to reselect after each refresh; FillLst matches rows against its Id.
    ''' </summary>
    Dim SVFacilityDetails As New PublicFacilityDetailsSaveItem
    Public Property GetSetSV() As PublicFacilityDetailsSaveItem
        Get
            Return SVFacilityDetails
        End Get
        Set(ByVal value As PublicFacilityDetailsSaveItem)
            SVFacilityDetails = value
        End Set
    End Property

    Public Property GetSetStrSerach() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property
    Public Property GetSetStrSerach2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal value As String)
            StrSearch2 = value
        End Set
    End Property
    ''' <summary>
    ''' Key passed to the permission loader and the report form; the setter trims it.
    ''' </summary>
    Dim MenuName As String = "MenuItem0182"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
    End Property
    Dim UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
    Dim NewSalId As String = "1386"
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property

    ''' <summary>
    ''' Saves column widths under the form name, the counterpart of LoadWidthOFColumn in
    ''' CreateColumn.
    ''' </summary>
    Private Sub FrmFacilityDetails_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    ''' <summary>
    ''' Order matters: the connection string must be read before RefreshData, and the columns must
    ''' exist before LoadDesign.LoadState and the first fill apply to them.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call OtherClass.CallHelp(sender, Me, "جزئيات امكانات")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value

        CreateColumn()

        Call LoadDesign.LoadState(Me.LVData)
        Call RefreshData(ConnStr, GetSetStrSerach, GetSetStrSerach2)

    End Sub

    ''' <summary>
    ''' Returns FillLst's result: True when the list was filled, False when an error was shown. The
    ''' DataSet comes from FillDsFacilityDetails with both filters.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst((New RequireClass.LoadClass.LoadDSTable.FillDs).FillDsFacilityDetails(ConnStr, StrSearch, StrSearch2, False))
    End Function

    ''' <summary>
    ''' Clears and refills the list from the DataSet, keeping each row's data object in the item
    ''' Tag. It then selects either the row matching GetSetSV or, failing that, the first row.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            Me.LVData.Items.Clear()
            Dim CheckShow As Boolean = False
            ' Only Tables(1) is read. Each column value is converted implicitly, so a DBNull in
            ' any field throws. The Catch then shows the error and returns False, leaving the rows
            ' added so far in the list.
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim iTypeL As New RequireClass.SaveItem.PublicFacilityDetailsSaveItem
                iTypeL.Id = ds.Tables(1).Rows(i)("Id")
                iTypeL.Facility.Id = ds.Tables(1).Rows(i)("IdFacility")
                iTypeL.Facility.Name = ds.Tables(1).Rows(i)("Facility")
                iTypeL.Facility.TypeFacility = ds.Tables(1).Rows(i)("TypeFacility")
                iTypeL.Name = ds.Tables(1).Rows(i)("Name")
                iTypeL.ViewFacility = ds.Tables(1).Rows(i)("ViewFacility")

                Dim iLvi As New ListViewItem
                ' Row numbers are zero-padded to the digit count of the row total. For example,
                ' with 120 rows the format is {0:D3} and the fifth row shows 005.
                iLvi.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)
                iLvi.SubItems.Add(iTypeL.Facility.Name)
                iLvi.SubItems.Add(iTypeL.Name)

                iLvi.StateImageIndex = 0
                iLvi.Tag = iTypeL
                iLvi.BackColor = DesignClass.DefaultBackColorForListViewItem
                iLvi.ForeColor = DesignClass.DefaultForeColorForListViewItem
                Me.LVData.Items.Add(iLvi)
                ' CheckShow stops the search after the first Id match, so only one row is
                ' preselected by this step.
                If GetSetSV IsNot Nothing And CheckShow = False Then
                    If iTypeL.Id = GetSetSV.Id Then
                        iLvi.Selected = True
                        CheckShow = True
                    End If
                End If
            Next
            ' No row matched GetSetSV, so the first row is selected if the list is not empty.
            If CheckShow = False Then
                If Me.LVData.Items.Count > 0 Then
                    Me.LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
            Return False
        End Try
    End Function
  
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the field behind GetSetStrSerach directly, so the refresh below runs with only
        ' the StrSearch2 filter.
        StrSearch = ""
        Call RefreshData(ConnStr, GetSetStrSerach, GetSetStrSerach2)
    End Sub

    ''' <summary>
    ''' Wired to ToolStripMenuItem3. It opens a modal edit dialog for each selected row in turn,
    ''' passing the row number, the data object and the ListViewItem itself. No refresh follows
    ''' here.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For CountLvi As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim EditForm As New FrmEditFacilityDetails
            EditForm.GetSetUserName = GetSetUserName
            EditForm.GetSetRadif = LVData.SelectedItems(CountLvi).Text
            EditForm.GetSetProperties = LVData.SelectedItems(CountLvi).Tag
            EditForm.GetSetItem = LVData.SelectedItems(CountLvi)
            EditForm.ShowDialog()
            EditForm.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The new-record dialog receives the ListView itself, and this handler does not refresh the
    ''' list afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim New2Form As New FrmNewFacilityDetails
        New2Form.GetSetUserName = GetSetUserName
        New2Form.GetSetLst = LVData
        New2Form.ShowDialog()
        New2Form.Dispose()
    End Sub

    ''' <summary>
    ''' Shared by ToolStripMenuItem5 and BtnCancle. It returns the current selection in Tag whether
    ''' or not picker mode is on, then closes.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Wired to ToolStripMenuItem4. The refresh runs even when the user declines the deletion.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            Call DelData()
        End If
        Call RefreshData(ConnStr, GetSetStrSerach, GetSetStrSerach2)
    End Sub

#Region "Search"
    
    ''' <summary>
    ''' The search dialog's Tag becomes the new StrSearch; if it returns Nothing, the user filter is
    ''' reset to empty before refreshing.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim SearchForm As New FrmSearchFacilityDetails
        SearchForm.ShowDialog()
        If SearchForm.Tag IsNot Nothing Then
            GetSetStrSerach = SearchForm.Tag
        Else
            GetSetStrSerach = ""
        End If
        SearchForm.Dispose()
        Call RefreshData(ConnStr, GetSetStrSerach, GetSetStrSerach2)
    End Sub
#End Region

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim Report As New DynamicReport.FrmReportSelectData
        Report.GetSetUserName = GetSetUserName
        Report.GetSetMenuName = GetSetMenuName
        Report.SetGetDataListStyle = LVData
        Report.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub

#Region "DelData"
    ''' <summary>
    ''' Calls the delete procedure once per selected row, each on its own connection, so rows that
    ''' succeed stay deleted while failed ones remain. All failures are gathered into one error box
    ''' listing row numbers and messages.
    ''' </summary>
    Public Sub DelData()
        Dim StrError As String = ""
        Dim StrErrorTitle As String = ""
        For CountLvi As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim PResultBack As New PublicResultBack
            ' Tag is read late-bound as the item's data object to get its Id.
            PResultBack = ExcuteDelData(LVData.SelectedItems(CountLvi).Tag.Id)
            If PResultBack.Result = False Then
                StrError &= "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(CountLvi).Text & " وجود ندارد." & vbCrLf
                StrErrorTitle &= "رديف " & LVData.SelectedItems(CountLvi).Text & " :" & PResultBack.Description & vbCrLf
            End If
        Next
        If StrError <> "" Then
            DialogDescription.Show.ErrorMsgBox(StrErrorTitle, True, StrError)
        End If
    End Sub

    ''' <summary>
    ''' Runs the DeleteFacilityDetails stored procedure with Id as a decimal parameter. The string
    ''' Id is converted when the command executes, so a non-numeric value fails there. Any exception
    ''' is turned into Result False with the exception message instead of propagating.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim mPublicResultBack As New PublicResultBack
        Dim Dscom As New SqlCommand
        Dim Dscon As New SqlConnection
        Try
            Dscon.ConnectionString = ConnStr
            Dscom.CommandType = CommandType.StoredProcedure
            Dscom.Connection = Dscon
            Dscom.CommandText = "DeleteFacilityDetails"
            Dscom.Parameters.Add("@Id", SqlDbType.Decimal)
            Dscom.Parameters("@Id").Value = Id
            Dscon.Open()
            Dscom.ExecuteNonQuery()
            Dscon.Close()
            mPublicResultBack.Result = True
        Catch ex As Exception
            mPublicResultBack.Description = ex.Message
            mPublicResultBack.Result = False
        Finally
            ' Assigning the function name in Finally sets the return value for both the success
            ' and the failure path, and the connection is closed if it is still open.
            ExcuteDelData = mPublicResultBack
            If Dscon.State = ConnectionState.Open Then
                Dscon.Close()
            End If
        End Try

    End Function
#End Region
   
#Region "Permission"
    ''' <summary>
    ''' When True, the context menu disables new, edit and delete regardless of user permissions.
    ''' </summary>
    Dim RDOF As Boolean = False
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property
    ''' <summary>
    ''' With a selection, edit and delete are enabled first and the permission loader may then
    ''' change all three items. Without one, only the new item goes to the loader, and edit and
    ''' delete are disabled afterwards.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        Else
            Dim mMainFormPermissions As New Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                mMainFormPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                mMainFormPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If
        End If
    End Sub
#End Region

#Region "CreateColumn"
    ''' <summary>
    ''' Each column's Tag carries PublicDataTypeForColumn metadata, and the column collection is
    ''' handed to the quick-search form. Column 0 has no metadata.
    ''' </summary>
    Private Sub CreateColumn()

        Me.LVData.Columns.Clear()
        LVData.Columns.Add("0", "رديف", 60)
        LVData.Columns("0").Tag = Nothing
        LVData.Columns.Add("1", "امكانات", 100)

        ' The facility column is described as a combo backed by tblFacility: its Id is stored and
        ' its Name is shown.
        Dim PDataTypeForColumn As New PublicDataTypeForColumn
        PDataTypeForColumn.ColumnName = "Facility"
        PDataTypeForColumn.DataType = DataType.BinaryString
        PDataTypeForColumn.IsCombo = True
        PDataTypeForColumn.IdName = "Id"
        PDataTypeForColumn.IdType = DataType.BigInt
        PDataTypeForColumn.tblNameOrViewName = "tblFacility"
        PDataTypeForColumn.ShowCombo = "Name"
        LVData.Columns("1").Tag = PDataTypeForColumn

      
        LVData.Columns.Add("2", "نام جزئيات", 150)
        PDataTypeForColumn = New PublicDataTypeForColumn
        PDataTypeForColumn.ColumnName = "Name"
        PDataTypeForColumn.DataType = DataType.BinaryString
        LVData.Columns("2").Tag = PDataTypeForColumn

        ' Saved widths are applied after all columns are recreated, so the stored layout overrides
        ' the default widths given above.
        LoadWidthOFColumn(LVData, Me.Name)
    End Sub
#End Region

#Region "QuickSearch"
    ''' <summary>
    ''' Kept between calls so the same quick-search window is reused while it is still usable.
    ''' </summary>
    Dim FrmQuickSearch As FrmQuickSearchByName
    ''' <summary>
    ''' Creates and configures the quick-search form on first use. Later calls show and focus the
    ''' existing one. If that throws, for example because the window was closed and disposed, the
    ''' Catch builds a fresh one with the same settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.ReplaceFilterStr
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach2
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.BaseOnOneColumn
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Text
            FrmQuickSearch.Show()
        Else
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.ReplaceFilterStr
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.BaseOnOneColumn
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach2
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub

    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Opens the report designer modally over this list. Any error goes to an error box, and the
    ''' cursor is reset afterwards either way.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim FrmManageDesignReport = New FrmManageDesignReport
            FrmManageDesignReport.GetSetParentObject = Me
            FrmManageDesignReport.TopMost = Me.TopMost
            FrmManageDesignReport.GozareshDesc1 = Text
            FrmManageDesignReport.GozareshDesc2 = ""
            FrmManageDesignReport.GetSetUserName = GetSetUserName
            FrmManageDesignReport.GetSetParentObject = Me
            FrmManageDesignReport.GetSetLst = LVData
            FrmManageDesignReport.CreateSumOfValue = False
            FrmManageDesignReport.FormModel = FrmManageDesignReport.Model.OneTable
            FrmManageDesignReport.ParentName = Me.Name
            FrmManageDesignReport.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
