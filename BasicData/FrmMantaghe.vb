' A Windows form that lists regions (each shown with its province and city) in a ListView and lets
' the user search, add, edit, delete and report on them, or pick rows and return them to the
' caller. On load it reads the connection string, builds the columns, restores the saved layout
' and fills the list through RefreshData. RefreshData fetches a DataSet and FillLst turns each row
' into a ListViewItem whose Tag holds a PublicMantagheSaveItem. The delete, search and
' clear-search actions call RefreshData again. In picker mode, or through the close button, the
' selected items are handed back in Me.Tag before closing.
Imports RequireClass
Imports RequireClass.CssEnum
Imports RequireClass.DesignClass
Imports RequireClass.OtherClass
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports DialogDescription.Show


Public Class FrmMantaghe
    
    ''' <summary>
    ''' Set in the load handler before the first RefreshData call; the delete, search and
    ''' quick-search code all read it, so none of them can run correctly before Load has finished.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' Current filter text passed to the data loader; an empty string clears the filter, and the
    ''' search, clear and quick-search paths reset or read it.
    ''' </summary>
    Dim StrSearch As String = ""

    ''' <summary>
    ''' When True, the form acts as a picker: Enter or a double-click on the list returns the
    ''' selection in Me.Tag and closes the form.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    ''' <summary>
    ''' Sent with the user name to the permission loader when the context menu opens and to the
    ''' report form, so it must match the key those use.
    ''' </summary>
    Dim MenuName As String = "MenuItem0133"
    Dim NewSalId As String = "1386"

    ''' <summary>
    ''' Region whose row FillLst preselects; if it is Nothing or no row has its Id, the first row is
    ''' selected instead.
    ''' </summary>
    Dim SVMantaghe As New SaveItem.PublicMantagheSaveItem
    Dim RDOF As Boolean = False 'ReadOnlyForm
    Public Property ISDoubleClickOrEnter() As Boolean
        Set(ByVal Value As Boolean)
            DoubleClickOrEnter = Value
        End Set
        Get
            Return DoubleClickOrEnter
        End Get
    End Property

    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' The caller reads the whole SelectedItems collection from Tag after the form
                    ' closes; Nothing means no row was chosen.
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

    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
    End Property

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property

    Public Property GetSetSV() As SaveItem.PublicMantagheSaveItem
        Get
            Return SVMantaghe
        End Get
        Set(ByVal Value As SaveItem.PublicMantagheSaveItem)
            SVMantaghe = Value
        End Set
    End Property

    Private Sub FrmMantaghe_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Column widths are stored under the form's Name, and CreateColumn reads them back under
        ' the same key, so renaming the form loses the saved widths.
        SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "معرفي منطقه")
        ' The connection string must be read before RefreshData and before any later action that
        ' uses ConnStr.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        ' Columns are built before the saved state is loaded and before FillLst adds four cells
        ' per row, so this order has to stay.
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        Call RefreshData(ConnStr, Me.GetSetStrSerach)
    End Sub

    Public Property GetSetStrSerach() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal Value As String)
            StrSearch = Value
        End Set
    End Property

    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        ' Returns FillLst's result: True when the list was filled, False when an error was shown.
        Return FillLst((New LoadClass.LoadDSTable.FillDs).FillDsMantaghe(ConnStr, StrSearch, False))
    End Function

    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            Dim YearHasChacked As Boolean = False
            ' The list is cleared before the loop, so an exception partway through leaves only the
            ' rows added so far.
            LVData.Items.Clear()
            Dim i As Integer
            ' Rows come from the DataSet's second table (index 1), not the first; the loop expects
            ' the columns Id, IdShahr, Name, Shahr, IdOstan and Ostan in it.
            For i = 0 To ds.Tables(1).Rows.Count - 1
                Dim mShahr As New SaveItem.PublicMantagheSaveItem
                mShahr.Id = ds.Tables(1).Rows(i)("Id")
                mShahr.Shahr.Id = ds.Tables(1).Rows(i)("IdShahr")
                mShahr.Name = ds.Tables(1).Rows(i)("Name")
                mShahr.Shahr.Name = ds.Tables(1).Rows(i)("Shahr")
                mShahr.Shahr.Ostan.Id = ds.Tables(1).Rows(i)("IdOstan")
                mShahr.Shahr.Ostan.Name = ds.Tables(1).Rows(i)("Ostan")

                Dim DataListItem As New ListViewItem
                ' Row numbers are zero-padded to the digit count of the total: with 120 rows the
                ' format is "{0:D3}", so the first row shows "001" and the 120th "120".
                DataListItem.Text = String.Format("{0:D" & (ds.Tables(1).Rows.Count).ToString.Length & "}", i + 1)
                DataListItem.SubItems.Add(mShahr.Shahr.Ostan.Name)
                DataListItem.SubItems.Add(mShahr.Shahr.Name)
                DataListItem.SubItems.Add(mShahr.Name)

                DataListItem.StateImageIndex = 0
                ' The Tag object is what the edit, delete and picker paths read back, so every
                ' item must carry a PublicMantagheSaveItem here.
                DataListItem.Tag = mShahr
                DataListItem.BackColor = DefaultBackColorForListViewItem
                DataListItem.ForeColor = DefaultForeColorForListViewItem
                LVData.Items.Add(DataListItem)
                ' Only the first row whose Id matches the preset item is selected; the flag stops
                ' any later duplicate from also being selected.
                If GetSetSV IsNot Nothing And YearHasChacked = False Then
                    If mShahr.Id = GetSetSV.Id Then
                        DataListItem.Selected = True
                        YearHasChacked = True
                    End If
                End If
            Next
            ' With no match, the first row is selected so the list never opens without a selection
            ' unless it is empty.
            If YearHasChacked = False Then
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
            Return False
        End Try
    End Function
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        StrSearch = ""
        Call RefreshData(ConnStr, Me.GetSetStrSerach)
    End Sub
    ''' <summary>
    ''' Opens one modal edit form per selected item, one after another, passing the row number text,
    ''' the stored item and the ListViewItem itself; the list is not reloaded afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim i As Integer
        For i = 0 To LVData.SelectedItems.Count - 1
            Dim EditMantaghe As New FrmEditMantaghe
            EditMantaghe.GetSetUserName = Me.GetSetUserName
            EditMantaghe.GetSetRadif = LVData.SelectedItems(i).Text
            EditMantaghe.GetSetProperties = DirectCast(LVData.SelectedItems(i).Tag, SaveItem.PublicMantagheSaveItem)
            EditMantaghe.GetSetItem = LVData.SelectedItems(i)
            EditMantaghe.ShowDialog()
            EditMantaghe.Dispose()
        Next
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim NewMantaghe As New FrmNewMantaghe
        NewMantaghe.GetSetUserName = Me.GetSetUserName
        ' The new-region form receives the ListView itself rather than a copy.
        NewMantaghe.GetSetLst = LVData
        NewMantaghe.ShowDialog()
        NewMantaghe.Dispose()
    End Sub
    ''' <summary>
    ''' The menu item and the cancel button share this handler, so both return the current selection
    ''' in Me.Tag, just as picker mode does.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            Me.DelData()
        End If
        ' The list is reloaded whether or not the user confirmed the delete.
        Call RefreshData(ConnStr, Me.GetSetStrSerach)
    End Sub
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim frmSearch As New FrmSearchMantaghe
        frmSearch.ShowDialog()
        If frmSearch.Tag IsNot Nothing Then
            ' The search form returns its filter text through its Tag; Nothing clears the filter.
            Me.GetSetStrSerach = CStr(frmSearch.Tag)
        Else
            Me.GetSetStrSerach = ""
        End If
        frmSearch.Dispose()
        Call RefreshData(ConnStr, Me.GetSetStrSerach)
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim RepoTypeL As New DynamicReport.FrmReportSelectData
        RepoTypeL.GetSetUserName = Me.GetSetUserName
        RepoTypeL.GetSetMenuName = Me.GetSetMenuName
        RepoTypeL.SetGetDataListStyle = LVData
        RepoTypeL.ShowDialog()
    End Sub

    ''' <summary>
    ''' Kept between clicks so the quick-search window is reused instead of opening a new one each
    ''' time.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub
    ''' <summary>
    ''' Deletes every selected row one at a time and collects failures, so a failed row does not
    ''' stop the others; a single message lists all failed row numbers for the user, with the
    ''' database error texts as detail.
    ''' </summary>
    Public Sub DelData()
        Dim UserString As String = ""
        Dim DevString As String = ""

        Dim i As Integer
        For i = 0 To LVData.SelectedItems.Count - 1
            ' The Id is read late-bound from the row's Tag, which FillLst sets to a
            ' PublicMantagheSaveItem.
            Dim ResultBack As PublicResultBack = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
            If ResultBack.Result = False Then
                UserString = UserString & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbNewLine
                DevString = DevString & "رديف " & LVData.SelectedItems(i).Text & " :" & ResultBack.Description & vbNewLine
            End If
        Next
        If UserString <> "" Then
            ErrorMsgBox(DevString, True, UserString)
        End If
    End Sub

    ''' <summary>
    ''' Runs the DeleteMantaghe stored procedure for one Id and reports the outcome in a
    ''' PublicResultBack instead of throwing: Result is True on success, otherwise False with the
    ''' exception message in Description.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As PublicResultBack
        Dim ResultBack As New PublicResultBack
        Dim Cmd As New SqlClient.SqlCommand
        Dim CnSql As New SqlClient.SqlConnection
        Try
            CnSql.ConnectionString = ConnStr
            With Cmd
                .CommandType = CommandType.StoredProcedure
                .Connection = CnSql
                .CommandText = "DeleteMantaghe"

                ' The string Id is sent as a Decimal parameter; any exception while opening or
                ' executing ends up in the Catch below.
                .Parameters.Add("@Id", SqlDbType.Decimal)
                .Parameters("@Id").Value = Id
            End With
            CnSql.Open()
            Cmd.ExecuteNonQuery()
            CnSql.Close()
            ResultBack.Result = True
        Catch ex As Exception
            ResultBack.Description = ex.Message
            ResultBack.Result = False
        Finally
            ' Closes the connection when ExecuteNonQuery threw after Open, since the Close inside
            ' the Try is then skipped.
            If CnSql.State = ConnectionState.Open Then CnSql.Close()
        End Try
        Return ResultBack
    End Function

    ''' <summary>
    ''' Builds the four columns with keys "0" to "3" in the same order FillLst adds cells: row
    ''' number, province, city, region name.
    ''' </summary>
    Private Sub CreateColumn()
        LVData.Columns.Clear()

        LVData.Columns.Add("0", "رديف", 60) 'RADIF
        LVData.Columns("0").Tag = Nothing

        LVData.Columns.Add("1", "استان", 100)
        ' The column's Tag describes its data type and, for combo columns, the table and the id
        ' and display fields; the whole Columns collection goes to quick search and the list to
        ' the report designer.
        Dim tblOstan As New PublicDataTypeForColumn
        tblOstan.ColumnName = "Ostan"
        tblOstan.DataType = ShareCssEnum.DataType.Bint
        tblOstan.IsCombo = True
        tblOstan.IdName = "Id"
        tblOstan.IdType = ShareCssEnum.DataType.Int
        tblOstan.tblNameOrViewName = "tblOstan"
        tblOstan.ShowCombo = "Name"
        LVData.Columns("1").Tag = tblOstan

        LVData.Columns.Add("2", "شهر", 150)
        Dim tblShahr As New PublicDataTypeForColumn
        tblShahr.ColumnName = "Shahr"
        tblShahr.DataType = ShareCssEnum.DataType.Bint
        tblShahr.IsCombo = True
        tblShahr.IdName = "Id"
        tblShahr.IdType = ShareCssEnum.DataType.Int
        tblShahr.tblNameOrViewName = "tblShahr"
        tblShahr.ShowCombo = "Name"
        LVData.Columns("2").Tag = tblShahr

        LVData.Columns.Add("3", "نام منطقه", 170) 'Name
        Dim tblName As New PublicDataTypeForColumn
        tblName.ColumnName = "Name"
        tblName.DataType = ShareCssEnum.DataType.Bint
        LVData.Columns("3").Tag = tblName

        ' Saved widths are applied last, after all columns exist, so they override the default
        ' widths given above.
        DesignClass.LoadWidthOFColumn(LVData, Me.Name)
    End Sub

    Private Sub ShowFrmQuickSearch()
        ' On first use a new quick-search window is set up with the current filter, the connection
        ' string, the columns and this form as parent.
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.Normal
            FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSerach
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.UseAllColumn
            FrmQuickSearch.SetConnStr = ConnStr

            FrmQuickSearch.SetMyParentForm = Me 'Called By FunctionName() in My Parent Form

            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text

            FrmQuickSearch.Show()
        Else
            ' If showing the kept instance throws, a new one is built with the same settings and
            ' shown instead.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr

                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.Normal
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.UseAllColumn
                FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSerach
                FrmQuickSearch.SetMyParentForm = Me 'Called By FunctionName() in My Parent Form

                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text

                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then FrmQuickSearch.Dispose()
    End Sub
    Private Sub TSMReportDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try

            Dim NewFrmManageDesignReport As New FrmManageDesignReport
            NewFrmManageDesignReport.GetSetParentObject = Me
            NewFrmManageDesignReport.TopMost = Me.TopMost
            ' The form's caption is passed as the report's first description; the second is left
            ' empty.
            NewFrmManageDesignReport.GozareshDesc1 = Me.Text
            NewFrmManageDesignReport.GozareshDesc2 = ""
            NewFrmManageDesignReport.GetSetUserName = Me.GetSetUserName
            NewFrmManageDesignReport.GetSetParentObject = Me
            NewFrmManageDesignReport.GetSetLst = Me.LVData
            NewFrmManageDesignReport.CreateSumOfValue = False
            NewFrmManageDesignReport.FormModel = FrmManageDesignReport.Model.ListView
            NewFrmManageDesignReport.ParentName = Me.Name
            NewFrmManageDesignReport.ShowDialog()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' The cursor is reset whether or not the designer raised an error.
        Me.Cursor = Cursors.Default
    End Sub
#Region "ProjectSecurity ReadOnlyForm"
    ''' <summary>
    ''' Set by the caller; when True the context menu disables the add, edit and delete items
    ''' whatever the user's permissions.
    ''' </summary>
    Public Property ReadOnlyForm() As Boolean
        Set(ByVal Value As Boolean)
            RDOF = Value
        End Set
        Get
            Return RDOF
        End Get
    End Property
    ''' <summary>
    ''' The handlers are crossed relative to the names: ToolStripMenuItem2 adds, ToolStripMenuItem3
    ''' opens the edit form and ToolStripMenuItem4 deletes.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            Exit Sub
        End If
        Dim mMainFormPermissions As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
        If LVData.SelectedItems.Count > 0 Then
            ' Edit and delete are enabled first and then passed to the permission loader with the
            ' user and menu name, which has the final say on their state.
            ToolStripMenuItem4.Enabled = True
            ToolStripMenuItem3.Enabled = True
            mMainFormPermissions.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
        Else
            ' With nothing selected, only the add item goes to the permission loader, and edit and
            ' delete are disabled after it.
            mMainFormPermissions.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        End If
    End Sub
#End Region
End Class
