''' <summary>
''' Lists the property types from tblMelkType in a ListView and lets the user add, edit, delete,
''' filter, quick-search and report on them. It can also serve as a picker that hands the selected
''' rows back in Tag. Load reads the connection string, builds the columns and calls RefreshData.
''' RefreshData runs FillDs and passes its DataSet to FillLst, which rebuilds the rows and
''' preselects the item matching GetSetSV. When the context menu opens, ReadOnlyForm, SetDefineUser,
''' the user's permissions and the current selection decide which of the new, edit and delete items
''' are enabled. Deletes go row by row through a stored procedure, and the list is reloaded after
''' each delete or search.
''' </summary>
Public Class FrmMelkType

#Region "Define Variuable "
    '*****************************************************************************************************************************
    '************************************************ Define Variuable  **********************************************************
    '*****************************************************************************************************************************
    Dim ConnStr As String = ""
    ''' <summary>
    ''' FillDs appends this text verbatim after "Where", so it must be a complete SQL condition. An
    ''' empty string selects every row ordered by Id.
    ''' </summary>
    Dim StrSearch As String = ""
    Dim LenS, LenV As Integer
    ''' <summary>
    ''' Picker mode is off by default, so Enter and double-click do nothing until the caller turns
    ''' it on.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim FilterData As Boolean = True
    Dim UserName As String = ""
    ''' <summary>
    ''' This menu key is passed with UserName to the permission check and to the report form.
    ''' </summary>
    Dim MenuName As String = "MenuItem014"
    ''' <summary>
    ''' When True, the context menu skips both ReadOnlyForm and the permission check, and only the
    ''' selection decides whether edit and delete are enabled.
    ''' </summary>
    Dim MSetDefineUser As Boolean = False
    Dim NewSalId As String = ""
    ''' <summary>
    ''' Starts as a new item rather than Nothing, so FillLst's Id comparison runs even when the
    ''' caller never sets GetSetSV.
    ''' </summary>
    Dim SVMelkType As New RequireClass.SaveItem.PublicMelkTypeSaveItem

#End Region
  
#Region "Property"
    '*****************************************************************************************************************************
    '************************************************ Property ******************************************************************
    '*****************************************************************************************************************************

    Public Property ISDoubleClickOrEnter() As Boolean
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
        Get
            Return DoubleClickOrEnter
        End Get
    End Property
    '**************************************************************************************
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        ' Only in picker mode does Enter return the selection: the selected items go into Tag
        ' (Nothing when none are selected) and the form closes.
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
        ' In picker mode, double-click behaves like Enter: the selection goes into Tag and the
        ' form closes.
        If DoubleClickOrEnter = True Then
            If LVData.SelectedItems.Count > 0 Then
                Me.Tag = LVData.SelectedItems
            Else
                Me.Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub
    '**************************************************************************************
    Public Property GetSetFilterData() As Boolean
        Set(ByVal value As Boolean)
            FilterData = value
        End Set
        Get
            Return FilterData
        End Get
    End Property
    '**************************************************************************************
    Public Property GetSetNewSalId() As String
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
        Get
            Return NewSalId
        End Get
    End Property
    '**************************************************************************************
    Public Property SetDefineUser() As Boolean
        Set(ByVal value As Boolean)
            MSetDefineUser = value
        End Set
        Get
            Return MSetDefineUser
        End Get
    End Property
    '**************************************************************************************
    Public Property GetSetMenuName() As String
        Set(ByVal value As String)
            ' Stored trimmed, like the user name, before it reaches the permission check.
            MenuName = Trim(value)
        End Set
        Get
            Return MenuName
        End Get
    End Property
    '**************************************************************************************
    Public Property GetSetUserName() As String
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
        Get
            Return UserName
        End Get
    End Property
    '**************************************************************************************
    Public Property GetSetSV() As RequireClass.SaveItem.PublicMelkTypeSaveItem
        Set(ByVal value As RequireClass.SaveItem.PublicMelkTypeSaveItem)
            ' The caller sets this before showing the form so that FillLst preselects the row with
            ' the same Id.
            SVMelkType = value
        End Set
        Get
            Return SVMelkType
        End Get
    End Property
    '**************************************************************************************
    Public Property GetSetStrSerach() As String
        Set(ByVal value As String)
            ' Setting this before the form loads makes the first fill already filtered.
            StrSearch = value
        End Set
        Get
            Return StrSearch
        End Get
    End Property
    '**************************************************************************************
    Private Sub FrmMelkType_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Widths are saved under the form's Name. CreateColumn restores them on the next open.
        Call RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub
#End Region

#Region "Load"
    '*****************************************************************************************************************************
    '******************************************************** Load ***************************************************************
    '*****************************************************************************************************************************
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '************************************
        Call RequireClass.OtherClass.CallHelp(sender, Me, "نوع ملك")
        '************************************
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        '*********************************
        'create column **********************************************
        Call CreateColumn()
        '*********************************
        Call RequireClass.LoadClass.LoadDesign.LoadState(LVData)

        ' Runs after CreateColumn, so each row's Name sub item has a column to go into.
        Call RefreshData(ConnStr, GetSetStrSerach)
    End Sub
#End Region

#Region "Data Function"
    '*****************************************************************************************************************************
    '************************************************ Data Function*********************************************************
    '*****************************************************************************************************************************
    Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean

        ' The ConnStr parameter is not passed on. FillDs reads the form's field, which Load sets.
        Return FillLst(FillDs(StrSearch))

    End Function
    '**************************************************************************************
    Private Function FillDs(ByVal StrSe As String) As DataSet
        '***************
        Dim ds As New DataSet
        ' This empty table is added first and takes index 0. Fill then puts the query rows into a
        ' second, new table, which is why FillLst reads Tables(1).
        Dim DtListV As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnctn As New SqlClient.SqlConnection
        '**************
        Try
            '***********
            Cnctn.ConnectionString = ConnStr
            If StrSe = "" Then
                ' The unfiltered query orders by Id. The filtered one has no ORDER BY, so its rows
                ' come back in whatever order the server returns them.
                Cmd.CommandText = "Select Id,Name,MDate,SDate,UserName from tblMelkType order by Id"
            Else
                Cmd.CommandText = "Select Id,Name,MDate,SDate,UserName from tblMelkType Where " & StrSe
            End If
            DtListV.Columns.Add("Id")
            DtListV.Columns.Add("Name")
            '****************
            ds.Tables.Add(DtListV)
            da.SelectCommand = Cmd
            Cmd.Connection = Cnctn
            Cnctn.Open()
            da.Fill(ds)
            Cnctn.Close()
            '**********
        Catch ex As Exception
            ' After an error the returned DataSet holds only the empty table. FillLst then fails
            ' on Tables(1) and returns False, leaving the list cleared.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
        Finally
            '*********
            FillDs = ds
            ' Closes the connection if an exception left it open. The DataSet is returned from the
            ' Finally block in either case.
            If Cnctn.State = ConnectionState.Open Then Cnctn.Close()
            '*************
        End Try
        '*****************
    End Function
    '*********************************************************************************************
    Private Function GetMelkTypeList(ByVal UserName As String) As String
        ' Builds a search string from the user's rows in tblUserPermissionsStore. It returns an
        ' empty string when there are no rows or anything throws.
        Dim ds As DataSet = FillDsMelkTypePermissions(UserName)
        Try
            If ds.Tables(1).Rows.Count > 0 Then
                ' The permission rows go to CreateSearchByDatasetTblForStrVal together with the
                ' column names "Id" and "IdStore".
                Return New RequireClass.CreateSearch().CreateSearchByDatasetTblForStrVal("Id", "IdStore", ds.Tables(1))
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    '*********************************************************************************************************************************************
    Private Function FillDsMelkTypePermissions(ByVal UserName As String) As DataSet
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnctn As New SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        Dim Ds As New DataSet
        Dim DtPermissions As New DataTable
        da = New SqlClient.SqlDataAdapter
        '*******************************
        Try
            '--------------------------
            Cnctn.ConnectionString = ConnStr
            Cmd.Connection = Cnctn
            Cmd.CommandText = "Select * from tblUserPermissionsStore Where UserName = @UserName"
            ' The user name is sent as a parameter, trimmed to match how GetSetUserName stores it.
            Cmd.Parameters.AddWithValue("@UserName", Trim(UserName))
            da.SelectCommand = Cmd

            ' Same arrangement as in FillDs: this empty table is index 0, so the permission rows
            ' land in Tables(1).
            Ds.Tables.Add(DtPermissions)
            Cnctn.Open()
            da.Fill(Ds)
            ' Errors here are swallowed. The DataSet then has only the empty table, and
            ' GetMelkTypeList's Try turns that into an empty string.
            Cnctn.Close()
            '--------------------------
        Catch ex As Exception
        Finally
            '---------------------------
            FillDsMelkTypePermissions = Ds
            If Cnctn.State = ConnectionState.Open Then Cnctn.Close()
            '---------------------------
        End Try
    End Function
    '*******************************************************************************************************
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        '**********************
        Try
            Dim b As Boolean = False
            ' The list is cleared first, so a failure part way leaves only the rows added so far.
            LVData.Items.Clear()
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1

                Dim LvIt As New ListViewItem
                Dim PbMelkTypeSv As New RequireClass.SaveItem.PublicMelkTypeSaveItem

                ' Id and Name are stored trimmed. A DBNull in either column cannot be converted to
                ' a string, so FillLst returns False.
                PbMelkTypeSv.Id = Trim(ds.Tables(1).Rows(i).Item("Id"))
                PbMelkTypeSv.Name = Trim(ds.Tables(1).Rows(i).Item("Name"))
                LvIt.Tag = PbMelkTypeSv

                ' The row number is padded to the digit count of the total. For example, 15 rows
                ' gives "{0:D2}", so row 3 shows "03", while 9 rows gives "{0:D1}" and shows "3".
                LvIt.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)
                LvIt.SubItems.Add(PbMelkTypeSv.Name)
                LvIt.StateImageIndex = 0
                LvIt.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                LvIt.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(LvIt)
                '-------------------------
                If Me.GetSetSV IsNot Nothing And b = False Then
                    If PbMelkTypeSv.Id = GetSetSV.Id Then
                        LvIt.Selected = True
                        b = True
                    End If
                End If
            Next

            ' With no match the first row is selected. An empty list selects nothing.
            If b = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If
            '-------------------------
            FillLst = True
        Catch ex As Exception
            ' The exception is swallowed and the caller only sees False.
            FillLst = False
        End Try
    End Function
#End Region

#Region "Menu Strip"
    '*****************************************************************************************************************************
    '************************************************ Menu Strip *****************************************************************
    '*****************************************************************************************************************************
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' The filter is cleared, so FillDs runs the unfiltered query and every row comes back
        ' ordered by Id.
        StrSearch = ""
        Call RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    '**************************************************************************************
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            ' One modal edit form opens per selected row, in turn, and each is disposed after it
            ' closes. The list is not reloaded afterwards.
            Dim FBDC = New FrmEditMelkType()
            FBDC.GetSetUserName = GetSetUserName
            FBDC.GetSetProperties = LVData.SelectedItems(i).Tag
            FBDC.GetSetRadif = Trim(LVData.SelectedItems(i).Text)
            ' The ListViewItem itself is handed to the edit form along with its saved item and
            ' trimmed row number.
            FBDC.GetSetItem = LVData.SelectedItems(i)
            FBDC.ShowDialog()
            FBDC.Dispose()
        Next
    End Sub
    '**************************************************************************************
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FBNC = New FrmNewMelkType()
        FBNC.GetSetUserName = GetSetUserName
        ' The new-item form receives the ListView itself. No reload follows it here.
        FBNC.GetSetLst = LVData
        FBNC.ShowDialog()
        FBNC.Dispose()
    End Sub
    '**************************************************************************************
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub
    '**************************************************************************************
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            Call DelData()
        End If
        ' The list is reloaded even when the user declines the question, using the current filter.
        Call RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    '**************************************************************************************
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim Frd As New DynamicReport.FrmReportSelectData
        Frd.GetSetUserName = GetSetUserName
        Frd.GetSetMenuName = GetSetMenuName
        ' The report form receives the ListView itself as its data list.
        Frd.SetGetDataListStyle = LVData
        Frd.ShowDialog()
    End Sub
    '**************************************************************************************
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FSPC As New FrmSearchMelkType
        FSPC.ShowDialog()
        ' Closing the search form without a filter clears the filter. Otherwise its Tag is
        ' converted implicitly to the filter string.
        If FSPC.Tag Is Nothing Then
            GetSetStrSerach = ""
        Else
            GetSetStrSerach = FSPC.Tag
        End If
        FSPC.Dispose()
        ' Reloads with the new filter after the search form has been disposed.
        Call RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    '***************************************************************************************
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Call ShowFrmQuickSearch()
    End Sub
#End Region

#Region "Delet Data"
    '*****************************************************************************************************************************
    '************************************************ Delet Data ******************************************************************
    '*****************************************************************************************************************************
    Sub DelData()
        '*************
        Dim StrShow As String = ""
        ' StrShow names each failed row by its displayed number. ResultSTR pairs that number with
        ' the database message.
        Dim ResultSTR As String = ""
        '*************
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            '**************
            Dim Result As RequireClass.ResultBack.PublicResultBack
            ' Tag is read late-bound. Its Id goes to the delete procedure as a String, and a
            ' failure does not stop the remaining rows.
            Result = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
            '*******************
            If Result.Result = False Then
                StrShow = StrShow & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                ResultSTR = ResultSTR & "رديف " & LVData.SelectedItems(i).Text & " :" & Result.Description & vbCrLf
            End If
        Next
        '*******************
        If StrShow <> "" Then
            ' One error box covers every failed row, and it appears only when at least one row
            ' failed. Rows that succeeded are already deleted.
            DialogDescription.Show.ErrorMsgBox(ResultSTR, True, StrShow)
        End If
    End Sub
    '*********************************************************************************************************************
    Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        '***************
        Dim Result As New RequireClass.ResultBack.PublicResultBack
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnnctn As New SqlClient.SqlConnection
        '***************
        Try
            '*************
            Cnnctn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnnctn
            Cmd.CommandText = "DeleteMelkType"
            ' The Id string is sent as a Decimal parameter and converted at execution. A
            ' non-numeric Id fails inside the Try and its message ends up in Description.
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            '***************
            Cmd.Parameters("@Id").Value = Id
            Cnnctn.Open()
            Cmd.ExecuteNonQuery()
            Cnnctn.Close()
            Result.Result = True
        Catch ex As Exception
            Result.Description = ex.Message
            Result.Result = False
        Finally
            ' The result is assigned in Finally, so it is returned after both success and failure.
            ExcuteDelData = Result
            If Cnnctn.State = ConnectionState.Open Then Cnnctn.Close()
        End Try
        '****************
    End Function
#End Region

#Region "ContBoxMenu"
    '*****************************************************************************************************************************
    '************************************************ ContBoxMenu ******************************************************************
    '*****************************************************************************************************************************
    Dim RDOF As Boolean = False
    ''' <summary>
    ''' When True, and SetDefineUser is False, the context menu disables new, edit and delete.
    ''' </summary>
    Public Property ReadOnlyForm() As Boolean
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
        Get
            Return RDOF
        End Get
    End Property
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' When SetDefineUser is True, neither ReadOnlyForm nor the permission check applies.
        If SetDefineUser = False Then
            '************
            'Load Permission For User 
            If ReadOnlyForm = True Then
                'تغييرات در فرم
                ToolStripMenuItem2.Enabled = False
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            Else
                '*********
                Dim MFP As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
                If LVData.SelectedItems.Count > 0 Then
                    ToolStripMenuItem4.Enabled = True
                    ' Edit and delete are enabled first and then handed to the permission call, so
                    ' whatever that call leaves is final.
                    ToolStripMenuItem3.Enabled = True
                    MFP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
                Else
                    ' With nothing selected, only the new item goes through the permission check.
                    ' Edit and delete are forced off.
                    MFP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                    ToolStripMenuItem4.Enabled = False
                    ToolStripMenuItem3.Enabled = False
                End If
            End If
        Else
            ' Selection alone decides edit and delete here. The new item keeps whatever state it
            ' already had.
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
            Else
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If
        End If

    End Sub
#End Region

#Region "Create Column "
    '*****************************************************************************************************************************
    '************************************************ Create Column *************************************************************
    '*****************************************************************************************************************************

    Private Sub CreateColumn()
        LVData.Columns.Clear()
        LVData.Columns.Add("0", "رديف", 60)
        LVData.Columns("0").Tag = Nothing
        ' The Name column uses the key "4", so every later lookup of it, such as the Tag
        ' assignment below, must use "4".
        LVData.Columns.Add("4", "نوع ملك", 265)
        Dim RCSDT As New RequireClass.SaveItem.PublicDataTypeForColumn
        RCSDT.ColumnName = "Name"
        RCSDT.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.str
        ' The Tag links the column to the Name field as a string, for the quick search and report
        ' forms that receive LVData.Columns.
        LVData.Columns("4").Tag = RCSDT
        ' Runs after both columns exist, so saved widths replace the 60 and 265 defaults.
        Call RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
    End Sub

#End Region

#Region "ShowFrmQui SearchParam"
    '******************************************************************************************************************************
    '******************************** ShowFrmQui S earchParam *********************************************************************
    '******************************************************************************************************************************
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    Private Sub ShowFrmQuickSearch()
        ' On the first call the window is built, given the current filter, connection string, this
        ' form as parent and the list's columns, then shown.
        If FrmQuickSearch Is Nothing Then
            '--------------------
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.ChengeOfStrSearch
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.tblPerson
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
            '--------------------
        Else
            '------------------------------------------------------------------
            Try
                FrmQuickSearch.Show()
                ' Focus is only called here, for a window that already existed.
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.ChengeOfStrSearch
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.tblPerson
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
            '------------------------------------------------------------------
        End If
    End Sub
    '**************************************************************************************
    Private Sub DisposeFrmQuickSearch()
        ' Disposes the quick search window if one was ever created.
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub
#End Region

    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim FrmR As New FrmManageDesignReport
            FrmR.GetSetParentObject = Me
            FrmR.TopMost = TopMost
            FrmR.GozareshDesc1 = Text
            FrmR.GozareshDesc2 = ""
            FrmR.GetSetUserName = GetSetUserName
            FrmR.GetSetParentObject = Me
            FrmR.GetSetLst = LVData
            FrmR.CreateSumOfValue = False
            ' Opens the designer in the ManageDesignReport model, with this form as parent and the
            ' ListView as its list.
            FrmR.FormModel = FrmManageDesignReport.Model.ManageDesignReport
            FrmR.ParentName = Me.Name
            FrmR.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' The cursor is reset whether the designer opened or failed.
        Me.Cursor = Cursors.Default
    End Sub
End Class
