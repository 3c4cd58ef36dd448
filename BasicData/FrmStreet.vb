''' <summary>
''' Shows streets loaded from the VIEWAllStreet view in a ListView, tagging each row with a
''' PublicStreetSaveItem whose Bolvar, Mantaghe, Shahr and Ostan levels are nested, and lets the
''' user filter, add, edit, delete and report on them. Load reads the connection string, builds the
''' columns, restores the saved layout and calls RefreshData, which runs FillDs and then FillLst.
''' Menu actions that change the data or the filter call RefreshData again with the stored search
''' string. When the form is used as a picker, it closes with the selected items in Tag, or Nothing.
''' The context-menu items follow ReadOnlyForm, the selection and the user's permissions for
''' MenuName.
''' </summary>
Public Class FrmStreet
#Region "Vars"
    Dim ConnStr As String = ""
    ''' <summary>
    ''' Holds the WHERE-clause text that FillDs appends to its query. An empty value means no
    ''' filter.
    ''' </summary>
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Picker mode. When it is True, Enter or a double-click on the list closes the form and
    ''' returns the selection.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    ''' <summary>
    ''' This is the menu key used for the permission lookup and the report forms. Callers can
    ''' replace it through GetSetMenuName.
    ''' </summary>
    Dim MenuName As String = "MenuItem0135"
    Dim NewSalId As String = "1386"
    ''' <summary>
    ''' Identifies the row that FillLst preselects after each refresh, by matching Id. It starts as
    ''' a new, empty item.
    ''' </summary>
    Private SVStreet As New RequireClass.SaveItem.PublicStreetSaveItem
    ''' <summary>
    ''' Backs ReadOnlyForm. When it is True, the context menu disables the new, edit and delete
    ''' items.
    ''' </summary>
    Private RDOF As Boolean = False
    ''' <summary>
    ''' The quick-search window is kept across calls, so ShowFrmQuickSearch reuses it instead of
    ''' opening a new one each time.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
#End Region

#Region "DoubleClickORPressEnter"
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        ' Enter is ignored unless the form was opened in picker mode.
        If DoubleClickOrEnter Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' Stores the whole SelectedItems collection, not a single item, so the caller
                    ' can read several picked rows from Tag.
                    Me.Tag = LVData.SelectedItems()
                Else
                    Me.Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter Then
            If LVData.SelectedItems.Count > 0 Then
                Me.Tag = LVData.SelectedItems()
            Else
                Me.Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub
#End Region

#Region "ShareDate"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            ' Trims the value because it is compared as a key in the permission and report
            ' lookups.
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
    Public Property GetSetSV() As RequireClass.SaveItem.PublicStreetSaveItem
        Get
            Return SVStreet
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicStreetSaveItem)
            SVStreet = value
        End Set
    End Property
    Public Property GetSetStrSerach() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            ' Stored untrimmed, because the text is spliced straight into the SQL WHERE clause.
            StrSearch = value
        End Set
    End Property

#End Region
   Private Sub FrmStreet_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyClass.FormClosing
        ' Saves the current column widths under this form's name. CreateColumn reads them back
        ' through LoadWidthOFColumn on the next load.
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)

    End Sub
   Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "معرفي خيابان")
        ' ConnStr must be set before RefreshData runs, because FillDs builds its connection from
        ' this field and not from the RefreshData argument.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        ' The columns must exist before LoadState restores the layout and before FillLst adds five
        ' subitems to each row.
        CreateColumn()
        RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSerach)

    End Sub
#Region "Refresh"
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        ' Returns False only when FillLst fails. A query error inside FillDs is reported there,
        ' and FillLst then fails on the missing result table.
        Return FillLst(FillDs(StrSearch))
    End Function

    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim Ds As New DataSet
        Dim dt As New DataTable
        Dim SqlDa As New SqlClient.SqlDataAdapter
        Dim SqlCm As New SqlClient.SqlCommand
        Dim SqlCn As New SqlClient.SqlConnection
        Try

            SqlCn.ConnectionString = ConnStr
            ' An empty filter selects every street. Any other text is appended as the WHERE
            ' condition, for example "Ostan = 'X'".
            If StrSe = "" Then

                SqlCm.CommandText = "Select Id,Name,IdOstan,Ostan,IdShahr,Shahr,IdMantaghe,Mantaghe,IdBolvar,Bolvar,MDate,SDate,UserName from VIEWAllStreet"
            Else

                SqlCm.CommandText = "Select Id,Name,IdOstan,Ostan,IdShahr,Shahr,IdMantaghe,Mantaghe,IdBolvar,Bolvar,MDate,SDate,UserName from VIEWAllStreet Where " & StrSe
            End If
            ' These columns go into a table that the DataSet names Table1. Fill then writes the
            ' query result into a new table named Table at index 1, which FillLst reads, so this
            ' prebuilt table stays empty.
            dt.Columns.Add("Id")
            dt.Columns.Add("Name")
            dt.Columns.Add("IdOstan")
            dt.Columns.Add("Ostan")
            dt.Columns.Add("IdShahr")
            dt.Columns.Add("Shahr")
            dt.Columns.Add("IdMantaghe")
            dt.Columns.Add("Mantaghe")
            dt.Columns.Add("IdBolvar")
            dt.Columns.Add("Bolvar")
            dt.Columns.Add("MDate")
            dt.Columns.Add("SDate")
            dt.Columns.Add("UserName")
            Ds.Tables.Add(dt)
            SqlDa.SelectCommand = SqlCm
            SqlCm.Connection = SqlCn
            SqlCn.Open()
            SqlDa.Fill(Ds)
            ' The Finally block closes the connection again if an exception skipped this line.
            SqlCn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
        Finally
            If SqlCn.State = ConnectionState.Open Then
                SqlCn.Close()
            End If
        End Try
        ' On failure the DataSet still holds only the empty prebuilt table.
        Return Ds
    End Function
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            Dim Ext As Boolean = False
            Dim i As Integer
            LVData.Items.Clear()
            ' Reads Tables(1) because that is where Fill placed the query rows. If the query
            ' failed, this index is missing, and the exception is reported by the Catch block
            ' below.
            For i = 0 To ds.Tables(1).Rows.Count - 1
                ' Builds the full hierarchy from one view row, so the edit and delete actions can
                ' later get every Id from the item's Tag without querying again.
                Dim SaveItem As New RequireClass.SaveItem.PublicStreetSaveItem
                SaveItem.Id = ds.Tables(1).Rows(i)("Id")
                SaveItem.Name = ds.Tables(1).Rows(i)("Name")
                SaveItem.Bolvar.Id = ds.Tables(1).Rows(i)("IdBolvar")
                SaveItem.Bolvar.Name = ds.Tables(1).Rows(i)("Bolvar")
                SaveItem.Bolvar.Mantaghe.Id = ds.Tables(1).Rows(i)("IdMantaghe")
                SaveItem.Bolvar.Mantaghe.Name = ds.Tables(1).Rows(i)("Mantaghe")
                SaveItem.Bolvar.Mantaghe.Shahr.Id = ds.Tables(1).Rows(i)("IdShahr")
                SaveItem.Bolvar.Mantaghe.Shahr.Name = ds.Tables(1).Rows(i)("Shahr")
                SaveItem.Bolvar.Mantaghe.Shahr.Ostan.Id = ds.Tables(1).Rows(i)("IdOstan")
                SaveItem.Bolvar.Mantaghe.Shahr.Ostan.Name = ds.Tables(1).Rows(i)("Ostan")

                Dim Item As New System.Windows.Forms.ListViewItem()
                ' Zero-pads the row number to the digit count of the total. With 120 rows the
                ' format is D3, so the fifth row shows 005.
                Item.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", i + 1)
                Item.SubItems.Add(SaveItem.Bolvar.Mantaghe.Shahr.Ostan.Name)
                Item.SubItems.Add(SaveItem.Bolvar.Mantaghe.Shahr.Name)
                Item.SubItems.Add(SaveItem.Bolvar.Mantaghe.Name)
                Item.SubItems.Add(SaveItem.Bolvar.Name)
                ' The subitems are added in the same order as the columns from CreateColumn:
                ' province, city, region, boulevard, then street name.
                Item.SubItems.Add(SaveItem.Name)
                Item.StateImageIndex = 0
                Item.Tag = SaveItem
                Item.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                Item.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(Item)
                ' Only the first row whose Id matches GetSetSV is selected. Ext stops further
                ' matches.
                If Not GetSetSV Is Nothing And Ext = False Then
                    If GetSetSV.Id = SaveItem.Id Then
                        Item.Selected = True
                        Ext = True
                    End If

                End If
            Next
            ' If no row matched the remembered item, the first row is selected so the list always
            ' has a selection when it is not empty.
            If Ext = False Then
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If

            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات .")
            Return False
        End Try

    End Function
#End Region


#Region "MenuStrip1"
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the filter by resetting the field behind GetSetStrSerach, then reloads every
        ' street.
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Opens a modal edit dialog for each selected row in turn. Each dialog receives that row's
        ' ListViewItem object together with its save item.
        For j As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Frm As New FrmEditStreet
            Frm.GetSetUserName = GetSetUserName
            Frm.GetSetRadif = LVData.SelectedItems(j).Text
            Frm.GetSetProperties = CType(LVData.SelectedItems(j).Tag, RequireClass.SaveItem.PublicStreetSaveItem)
            Frm.GetSetItem = LVData.SelectedItems(j)
            Frm.ShowDialog()
            Frm.Dispose()
        Next
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim Frm As New FrmNewStreet
        Frm.GetSetUserName = GetSetUserName
        ' Passes the ListView itself to the new-street dialog.
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
        Frm.Dispose()

    End Sub
    ''' <summary>
    ''' Also handles BtnCancle. Unlike Enter and double-click, this returns the selection whether or
    ''' not picker mode is on.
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
        Select Case DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False)
            Case Windows.Forms.DialogResult.OK
                ' DelData runs only on OK, but the list is refreshed in every case.
                DelData()
        End Select
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim Fr As New FrmSearchStreet
        Fr.ShowDialog()
        ' The search form returns its WHERE text through Tag. If Tag is Nothing, the filter is
        ' cleared and all rows are shown.
        If Not Fr.Tag Is Nothing Then
            GetSetStrSerach = Fr.Tag
        Else
            GetSetStrSerach = ""
        End If
        Fr.Dispose()
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim Frm As New DynamicReport.FrmReportSelectData
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetMenuName = GetSetMenuName
        ' The report form receives the live ListView, so it works on the rows and columns
        ' currently shown.
        Frm.SetGetDataListStyle = Me.LVData
        Frm.ShowDialog()
    End Sub
    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub
    Public Sub DelData()
        Dim ErrStr As String = ""
        Dim InnerHtmlStr As String = ""
        ' Deletes each selected row on its own. Failures are collected so the user gets one error
        ' dialog at the end, not one per row.
        For ROWSAS As Integer = 0 To LVData.SelectedItems.Count - 1

            ' Tag is late-bound here. It holds the PublicStreetSaveItem that FillLst stored, and
            ' its Id is passed as the key.
            Dim Res As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems(ROWSAS).Tag.Id)
            If Res.Result = False Then
                ErrStr &= "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(ROWSAS).Text & " وجود ندارد." & vbNewLine
                InnerHtmlStr &= "رديف " & LVData.SelectedItems(ROWSAS).Text & " :" & Res.Description & vbNewLine
            End If
        Next
        If ErrStr <> "" Then
            DialogDescription.Show.ErrorMsgBox(InnerHtmlStr, True, ErrStr)
        End If
    End Sub
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim resultValue As New RequireClass.ResultBack.PublicResultBack
        Dim sqlCommand As New SqlClient.SqlCommand()
        Dim sqlConnection As New SqlClient.SqlConnection()
        Try

            sqlConnection.ConnectionString = ConnStr
            ' Calls the DeleteStreet stored procedure with a Decimal @Id. The string Id is
            ' converted when the command executes, so a non-numeric value fails into the Catch
            ' block.
            sqlCommand.CommandType = CommandType.StoredProcedure
            sqlCommand.Connection = sqlConnection
            sqlCommand.CommandText = "DeleteStreet"
            sqlCommand.Parameters.Add("@Id", SqlDbType.Decimal)
            sqlCommand.Parameters("@Id").Value = Id
            sqlConnection.Open()
            sqlCommand.ExecuteNonQuery()
            sqlConnection.Close()
            resultValue.Result = True
        Catch ex As Exception
            ' The exception text becomes the Description that DelData shows for the row.
            resultValue.Description = ex.Message
            resultValue.Result = False
        Finally
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
        Return resultValue
    End Function
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal Value As Boolean)
            RDOF = Value
        End Set
    End Property
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Read-only mode turns off new, delete and edit and skips the permission check, so these
        ' items stay disabled.
        If ReadOnlyForm Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            Exit Sub
        End If

        Dim objUserPermission As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
        If LVData.SelectedItems.Count > 0 Then
            ' Delete and edit are enabled first when a row is selected. The permission loader then
            ' receives them and can switch them off for this user and menu.
            ToolStripMenuItem4.Enabled = True
            ToolStripMenuItem3.Enabled = True
            objUserPermission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
        Else
            ' With no selection only the new item is checked against permissions. Edit and delete
            ' stay off.
            objUserPermission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        End If
    End Sub
#End Region

    Private Sub CreateColumn()
        LVData.Columns.Clear()
        ' The row-number column carries no metadata Tag. The other columns get a
        ' PublicDataTypeForColumn that the quick-search and report forms receive through
        ' LVData.Columns.
        LVData.Columns.Add("0", "رديف", 60)
        LVData.Columns("0").Tag = Nothing
        LVData.Columns.Add("1", "استان", 100)
        Dim MyPDTFC0 As New RequireClass.SaveItem.PublicDataTypeForColumn
        MyPDTFC0.ColumnName = "Ostan"
        MyPDTFC0.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DTString
        ' IsCombo, IdName, tblNameOrViewName and ShowCombo link this column to the Name and Id
        ' fields of tblOstan. The next three columns follow the same pattern with their own
        ' tables.
        MyPDTFC0.IsCombo = True
        MyPDTFC0.IdName = "Id"
        MyPDTFC0.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.DTDecimal
        MyPDTFC0.tblNameOrViewName = "tblOstan"
        MyPDTFC0.ShowCombo = "Name"
        LVData.Columns("1").Tag = MyPDTFC0
        LVData.Columns.Add("2", "شهر", 150)
        Dim MyPDTFC1 As New RequireClass.SaveItem.PublicDataTypeForColumn
        MyPDTFC1.ColumnName = "Shahr"
        MyPDTFC1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DTString
        MyPDTFC1.IsCombo = True
        MyPDTFC1.IdName = "Id"
        MyPDTFC1.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.DTDecimal
        MyPDTFC1.tblNameOrViewName = "tblShahr"
        MyPDTFC1.ShowCombo = "Name"
        LVData.Columns("2").Tag = MyPDTFC1
        LVData.Columns.Add("3", "منطقه", 150)
        Dim MyPDTFC2 As New RequireClass.SaveItem.PublicDataTypeForColumn
        MyPDTFC2.ColumnName = "Mantaghe"
        MyPDTFC2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DTString
        MyPDTFC2.IsCombo = True
        MyPDTFC2.IdName = "Id"
        MyPDTFC2.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.DTDecimal
        MyPDTFC2.tblNameOrViewName = "tblMantaghe"
        MyPDTFC2.ShowCombo = "Name"
        LVData.Columns("3").Tag = MyPDTFC2

        LVData.Columns.Add("4", "بلوار", 150)
        Dim MyPDTFC3 As New RequireClass.SaveItem.PublicDataTypeForColumn
        MyPDTFC3.ColumnName = "Bolvar"
        MyPDTFC3.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DTString
        MyPDTFC3.IsCombo = True
        MyPDTFC3.IdName = "Id"
        MyPDTFC3.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.DTDecimal
        MyPDTFC3.tblNameOrViewName = "tblBolvar"
        MyPDTFC3.ShowCombo = "Name"
        LVData.Columns("4").Tag = MyPDTFC3
        LVData.Columns.Add("5", "خيابان", 150)
        ' The street-name column is a plain string with no combo table.
        Dim MyPDTFC4 As New RequireClass.SaveItem.PublicDataTypeForColumn
        MyPDTFC4.ColumnName = "Name"
        MyPDTFC4.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DTString
        LVData.Columns("5").Tag = MyPDTFC4
        ' Widths saved at the last close override the defaults given above.
        RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
    End Sub
    Private Sub ShowFrmQuickSearch()
        ' The first call creates and configures the search window, passing in the current filter,
        ' the connection string, this form as its parent and the list columns.
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.GetSelectStringsearch
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.StringS
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.GetSelectStringsearch
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.StringS
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try

        End If
    End Sub
    Private Sub DisposeFrmQuickSearch()
        ' Disposes the window only if one was created.
        If Not FrmQuickSearch Is Nothing Then FrmQuickSearch.Dispose()
    End Sub

    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try

            Dim Fr As New FrmManageDesignReport
            ' The designer gets this form, its ListView and its name, and it is set to match this
            ' form's TopMost state.
            Fr.GetSetParentObject = Me
            Fr.TopMost = Me.TopMost
            Fr.GozareshDesc1 = Me.Text
            Fr.GozareshDesc2 = ""
            Fr.GetSetUserName = GetSetUserName
            Fr.GetSetParentObject = Me
            Fr.GetSetLst = Me.LVData
            Fr.CreateSumOfValue = False
            Fr.FormModel = FrmManageDesignReport.Model.Multi
            Fr.ParentName = Me.Name
            Fr.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' The cursor is reset to the default once the designer dialog has closed, whether or not
        ' it failed.
        Me.Cursor = Cursors.Default

    End Sub
End Class
