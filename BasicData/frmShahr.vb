''' <summary>
''' Shows a list of cities, each paired with its province, and lets the user browse, search, add,
''' edit, delete and report on them, or use the form as a picker. On load the form reads the
''' connection string from configuration, builds the columns and their metadata, restores the saved
''' layout and fills the list through RefreshData and FillLst. Each row keeps a PublicShahrSaveItem
''' in its Tag, and the edit, delete and selection-return paths read data back from there. When used
''' as a picker, the caller sets ISDoubleClickOrEnter and GetSetSV before showing the form, then
''' reads the selected items from the form's Tag after it closes. Context-menu items are enabled
''' according to ReadOnlyForm, the current selection and the user's permissions under
''' GetSetMenuName.
''' </summary>
Public Class FrmShahr
    Private ConnStr As String = ""
    Private StrSearch As String = ""
    ''' <summary>
    ''' When True, Enter or a double-click in the list closes the form and returns the selection in
    ''' Tag; when False, those gestures do nothing here.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    ''' <summary>
    ''' Item to preselect: FillLst selects the first row whose Id equals this item's Id.
    ''' </summary>
    Private SVShahr As New RequireClass.SaveItem.PublicShahrSaveItem
    Private UserName As String = ""
    ''' <summary>
    ''' Key passed to the permission and report components to identify this menu entry; the setter
    ''' trims it.
    ''' </summary>
    Private MenuName As String = "MenuItem0132"
    Private NewSalId As String = "1386"
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Created lazily by ShowFrmQuickSearch and reused on later calls.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName

    Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' The form's Tag gets the live SelectedItems collection, so the caller can
                    ' read each ListViewItem's Tag to get its PublicShahrSaveItem.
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

    Property GetSetSV() As RequireClass.SaveItem.PublicShahrSaveItem
        Get
            Return SVShahr
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicShahrSaveItem)
            SVShahr = value
        End Set
    End Property

    Property GetSetStrSerach() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal Value As String)

            StrSearch = Value

        End Set
    End Property

    Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property

    Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property

    Private Sub FrmShahr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Stores the column widths under the form's name, which CreateColumn reads back through
        ' LoadWidthOFColumn the next time the form opens.
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)

    End Sub

    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "معرفي شهر")
        Dim config As New WinAppXml.ProjectSecurity.ConfigConnection
        ' The connection string is read only here, so every later query, delete and quick search
        ' uses this value.
        ConnStr = config.GetSettings.AppSettings.ConnectionString.Value
        ' Columns must exist before the saved layout is applied and before rows with sub-items are
        ' added.
        CreateColumn()
        RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, Me.GetSetStrSerach)
    End Sub

    ''' <summary>
    ''' Reloads the list from the data layer with the given search text and returns False if filling
    ''' failed.
    ''' </summary>
    Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsShahr(ConnStr, StrSearch, False))
    End Function

    Private Function FillLst(ByVal ds As DataSet) As Boolean

        Try

            LVData.Items.Clear()
            Dim Finded As Boolean = False
            ' Only the second table of the returned DataSet is read; its rows must supply the Id,
            ' IdOstan, Name and Ostan columns.
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim tmp As New RequireClass.SaveItem.PublicShahrSaveItem
                tmp.Id = ds.Tables(1).Rows(i)("Id")
                tmp.Ostan.Id = ds.Tables(1).Rows(i)("IdOstan")
                tmp.Name = ds.Tables(1).Rows(i)("Name")
                tmp.Ostan.Name = ds.Tables(1).Rows(i)("Ostan")

                Dim lvitem As New ListViewItem
                ' Row numbers are zero-padded to the width of the row count. For example, with 120
                ' rows the format becomes {0:D3}, so the seventh row shows 007 and numbers sort
                ' correctly as text.
                lvitem.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)
                lvitem.SubItems.Add(tmp.Ostan.Name)
                lvitem.SubItems.Add(tmp.Name)
                lvitem.StateImageIndex = 0
                ' The tag keeps the full record, so edit, delete and the caller that receives the
                ' selection can use the ids and not just the displayed text.
                lvitem.Tag = tmp
                lvitem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                lvitem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(lvitem)
                ' Only the first match is selected; Finded stops any later rows with the same Id
                ' from being selected too.
                If GetSetSV IsNot Nothing And Finded = False Then
                    If tmp.Id = GetSetSV.Id Then
                        lvitem.Selected = True
                        Finded = True
                    End If
                End If
            Next

            If Finded = False Then
                ' If GetSetSV has no match, the first row is selected as a fallback. An empty
                ' result leaves nothing selected.
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            ' Any failure while reading rows, such as a missing column or a missing second table,
            ' is shown to the user, and the list keeps only the rows added before the error.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
            Return False
        End Try

    End Function

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the filter field directly; the property read on the next line returns it, so the
        ' full list is reloaded.
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Opens one modal edit dialog for each selected row, one after another. Each dialog gets
        ' the row number, the stored record and the ListViewItem itself, so it can update that row
        ' in place.
        For i As Integer = 0 To LVData.SelectedItems.Count - 1

            Dim FrmEditShahr As New FrmEditShahr
            FrmEditShahr.GetSetUserName = GetSetUserName
            FrmEditShahr.GetSetRadif = LVData.SelectedItems(i).Text
            FrmEditShahr.GetSetProperties = LVData.SelectedItems(i).Tag
            FrmEditShahr.GetSetItem = LVData.SelectedItems(i)
            FrmEditShahr.ShowDialog()
            FrmEditShahr.Dispose()

        Next

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        Dim NewShahrForm As New FrmNewShahr
        NewShahrForm.GetSetUserName = GetSetUserName
        ' The new-city dialog gets the list control itself, presumably to add the created row.
        NewShahrForm.GetSetLst = LVData
        NewShahrForm.ShowDialog()
        NewShahrForm.Dispose()
    End Sub

    ''' <summary>
    ''' Also wired to BtnCancle, so that button returns the current selection in Tag and closes the
    ''' form, just like the menu item.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        ' The list is reloaded even when the user declines, so it always matches the database
        ' after this command.
        RefreshData(ConnStr, Me.GetSetStrSerach)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSearchShahr As New FrmSearchShahr
        FrmSearchShahr.ShowDialog()
        If FrmSearchShahr.Tag IsNot Nothing Then
            ' The search dialog returns its criteria in Tag; when Tag is Nothing, the filter is
            ' cleared and all cities are shown.
            Me.GetSetStrSerach = FrmSearchShahr.Tag
        Else
            Me.GetSetStrSerach = ""
        End If
        FrmSearchShahr.Dispose()
        RefreshData(ConnStr, Me.GetSetStrSerach)
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FrmReportSelectData As New DynamicReport.FrmReportSelectData
        FrmReportSelectData.GetSetUserName = GetSetUserName
        FrmReportSelectData.GetSetMenuName = GetSetMenuName
        ' The report selector gets the list control itself, so it works from the rows and columns
        ' currently shown.
        FrmReportSelectData.SetGetDataListStyle = LVData
        FrmReportSelectData.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub

#Region "DelData"

    ''' <summary>
    ''' Tries to delete every selected row, even after a failure. Failed rows are collected into two
    ''' texts, one naming the rows and one with each database error, and shown together in a single
    ''' message.
    ''' </summary>
    Sub DelData()
        Dim ErrorStr As String = ""
        Dim ErrorStrForMsg As String = ""

        For i As Integer = 0 To LVData.SelectedItems.Count - 1

            ' The row's Tag is read late-bound to get the record Id, which is passed as a string
            ' to the delete call.
            Dim Res As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
            If Res.Result = False Then
                ErrorStr = ErrorStr & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                ErrorStrForMsg = ErrorStrForMsg & "رديف " & LVData.SelectedItems(i).Text & " :" & Res.Description & vbCrLf

                Continue For
            End If
        Next

        If ErrorStr <> "" Then
            DialogDescription.Show.ErrorMsgBox(ErrorStrForMsg, True, ErrorStr)

        End If

    End Sub

    ''' <summary>
    ''' Runs the DeleteShahr stored procedure for one Id. It returns Result True on success, or
    ''' Result False with the exception message in Description, so one failure never stops the
    ''' caller's loop.
    ''' </summary>
    Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim Res As New RequireClass.ResultBack.PublicResultBack
        Dim cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Cn
            cmd.CommandText = "DeleteShahr"

            cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            ' The string Id is converted to the decimal parameter type when the command runs; a
            ' value that is not numeric fails there and is reported through Res.
            cmd.Parameters("@Id").Value = Id

            Cn.Open()
            cmd.ExecuteNonQuery()
            Cn.Close()

            Res.Result = True
        Catch ex As Exception
            Res.Description = ex.Message
            Res.Result = False
        Finally
            ' The result is assigned in Finally, so it is returned on both paths, and the
            ' connection is closed if the exception happened after Open.
            ExcuteDelData = Res
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function

    Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' In read-only mode the new, delete and edit items are disabled, and the permission lookup
        ' is skipped entirely.
        If ReadOnlyForm = True Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
            Exit Sub
        End If
        Dim MainFormPermissions As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
        If LVData.SelectedItems.Count > 0 Then
            ' Delete and edit are enabled first so that the permission loader can then switch off
            ' any of the three items the user may not use.
            Me.ToolStripMenuItem4.Enabled = True
            Me.ToolStripMenuItem3.Enabled = True
            MainFormPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, _
                                                                          Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4)
            Exit Sub
        End If
        ' With nothing selected, only the new item is checked against permissions, and the items
        ' that need a selection are disabled.
        MainFormPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, _
                                                                      Me.ToolStripMenuItem2)
        Me.ToolStripMenuItem4.Enabled = False
        Me.ToolStripMenuItem3.Enabled = False

    End Sub

#End Region

    Private Sub CreateColumn()
        LVData.Columns.Clear()
        LVData.Columns.Add("0", "رديف", 60)
        ' Each column's Tag holds its metadata for searching and reporting; the row-number column
        ' has none.
        LVData.Columns("0").Tag = Nothing
        LVData.Columns.Add("1", "استان", 100)
        Dim tmpForColumn2 As New RequireClass.SaveItem.PublicDataTypeForColumn
        tmpForColumn2.ColumnName = "Ostan"
        tmpForColumn2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.VarChar
        ' The province column is marked as a lookup into tblOstan, keyed by the integer Id and
        ' displaying Name.
        tmpForColumn2.IsCombo = True
        tmpForColumn2.IdName = "Id"
        tmpForColumn2.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.Integer
        tmpForColumn2.tblNameOrViewName = "tblOstan"
        tmpForColumn2.ShowCombo = "Name"
        LVData.Columns("1").Tag = tmpForColumn2
        LVData.Columns.Add("2", "نام شهر", 90)
        Dim tmpForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn
        tmpForColumn.ColumnName = "Name"
        tmpForColumn.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.VarChar
        LVData.Columns("2").Tag = tmpForColumn

        RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)

    End Sub

    Private Sub ShowFrmQuickSearch()

        ' The quick-search window is non-modal. It is built once, and later calls bring the same
        ' instance back to the front.
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.WhitFirstSearch
            FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSerach
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Name
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = Me.LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                ' If showing the existing instance throws, such as when that window has been
                ' disposed, a new one is built with the same settings.
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.WhitFirstSearch
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Name
                FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSerach
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = Me.LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try

        End If
    End Sub

    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then FrmQuickSearch.Dispose()
    End Sub
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim FrmManageDesignReport As New FrmManageDesignReport
            FrmManageDesignReport.GetSetParentObject = Me
            ' The designer is shown with the same topmost setting as this form, so it is not
            ' hidden behind it.
            FrmManageDesignReport.TopMost = TopMost
            FrmManageDesignReport.GozareshDesc1 = Me.Text
            FrmManageDesignReport.GozareshDesc2 = ""
            FrmManageDesignReport.GetSetUserName = Me.GetSetUserName
            FrmManageDesignReport.GetSetParentObject = Me
            FrmManageDesignReport.GetSetLst = LVData
            FrmManageDesignReport.CreateSumOfValue = False
            FrmManageDesignReport.FormModel = FrmManageDesignReport.Model.PreviewList
            FrmManageDesignReport.ParentName = Me.Name
            FrmManageDesignReport.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' The cursor is reset after the designer closes or fails, so no wait cursor set during
        ' report design stays on this form.
        Cursor = Cursors.Default
    End Sub
End Class
