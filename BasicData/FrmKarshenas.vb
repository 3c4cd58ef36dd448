Imports RequireClass.ResultBack
Imports WinCreatorComponent
Imports RequireClass.CssEnum
Imports RequireClass.SaveItem
Imports WinSearchCreator.FrmQuickSearchByName
''' <summary>
''' Shows the records of tblKarshenas in the list view LVData and lets the user pick, add, edit,
''' delete, search and report on them. Load reads the connection string, builds the columns with
''' their saved widths, then calls RefreshData, which runs FillDs (query) and then FillLst (list
''' rows). Every search or delete sets the shared StrSearch filter or changes data and then calls
''' RefreshData again. When the form closes, the caller gets the selected ListViewItems, or Nothing,
''' in Me.Tag. The context menu's enabled items depend on ReadOnlyForm, the selection and the
''' permissions loaded for GetSetUserName and GetSetMenuName.
''' </summary>
Public Class FrmKarshenas

    Dim ConnStr As String = ""
    ''' <summary>
    ''' Holds the SQL condition appended after "Where" in FillDs. An empty string means no filter,
    ''' and the search menus and the quick search form read and replace it.
    ''' </summary>
    Dim StrSearch As String = ""
    Public Property GetSetSV() As RequireClass.SaveItem.PublicKarshenasSaveItem
        Get
            Return SVPersons
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicKarshenasSaveItem)
            SVPersons = value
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
    ''' <summary>
    ''' Holds the record to reselect after a reload. FillLst selects the first row whose Id matches
    ''' it and falls back to the first row.
    ''' </summary>
    Private SVPersons As New RequireClass.SaveItem.PublicKarshenasSaveItem
    ''' <summary>
    ''' When True, pressing Enter or double-clicking the list confirms the selection and closes the
    ''' form. When False, those gestures do nothing here.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        ' Me.Tag receives the live SelectedItems collection of LVData, not a copy, so the caller
        ' reads it after Close.
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Return Then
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
    Private UserName As String = ""
    Private MenuName As String = "MenuItem0114"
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

    Private NewSalId As String = "1386"
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Private Sub FrmKarshenas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the current column widths under this form's name, and CreateColumn reads them
        ' back on the next load.
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "كارشناسان")
        ' FillDs and ExcuteDelData read this field and not any argument, so no query can run
        ' before Load has set it.
        Me.ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection()).GetSettings.AppSettings.ConnectionString.Value
        ' The columns must exist before LoadState and before FillLst adds subitems in the same
        ' column order.
        CreateColumn()
        Call RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    ''' <summary>
    ''' The ConnStr argument is not used. Only StrSearch is passed on, and the form's ConnStr field
    ''' decides the database.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function
    ''' <summary>
    ''' Returns the DataSet even when the query fails, because Finally assigns it. In that case it
    ''' holds only the empty predefined table, and FillLst's read of Tables(1) throws inside its own
    ''' Try, which makes RefreshData return False.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim Ds As New DataSet
        Dim dt As New DataTable
        Dim Sdp As New SqlClient.SqlDataAdapter
        Dim Scm As New SqlClient.SqlCommand
        Dim Scn As New SqlClient.SqlConnection
        Try
            Scn.ConnectionString = ConnStr
            ' An empty filter selects every row. Otherwise StrSe is inserted verbatim as the Where
            ' condition, so it must already be valid SQL.
            If StrSe = "" Then
                Scm.CommandText = "Select * from tblKarshenas"
            Else
                Scm.CommandText = "Select * from tblKarshenas Where " & StrSe

            End If
            dt.Columns.Add("Id")
            dt.Columns.Add("Name")
            dt.Columns.Add("Family")
            dt.Columns.Add("TelNumber1")
            dt.Columns.Add("TelNumber2")
            dt.Columns.Add("FaxNumber")
            dt.Columns.Add("Mobil")
            dt.Columns.Add("Address")
            dt.Columns.Add("Description")
            dt.Columns.Add("MDate")
            dt.Columns.Add("SDate")
            dt.Columns.Add("UserName")
            ' This unnamed table takes index 0. Fill(Ds) puts the query rows into a new table
            ' named "Table" at index 1, which is why FillLst reads Tables(1).
            Ds.Tables.Add(dt)
            Sdp.SelectCommand = Scm
            Scm.Connection = Scn
            Scn.Open()
            Sdp.Fill(Ds)
            Scn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
        Finally
            FillDs = Ds
            If Scn.State = ConnectionState.Open Then
                Scn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Clears and rebuilds LVData from the query table and returns True, or False if anything
    ''' throws along the way. Each row's Tag carries its save item, which edit, delete and the
    ''' caller use.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            Dim flg As Boolean = False
            LVData.Items.Clear()
            Dim i As Integer
            For i = 0 To ds.Tables(1).Rows.Count - 1
                Dim SVPer As New RequireClass.SaveItem.PublicKarshenasSaveItem
                SVPer = PublicKarshenasSaveItem.FillSV(ds.Tables(1).Rows(i), SVPer)

                Dim listitem As New ListViewItem
                ' The row number is zero-padded to the digit count of the total. For 125 rows the
                ' format becomes "{0:D3}", so the first row shows "001".
                listitem.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", i + 1)
                listitem.SubItems.Add(SVPer.Name)
                listitem.SubItems.Add(SVPer.Family)
                listitem.SubItems.Add(SVPer.TelNumber1)
                listitem.SubItems.Add(SVPer.TelNumber2)
                listitem.SubItems.Add(SVPer.Mobil)
                ' Fax follows Mobil here so that the values match the column order that
                ' CreateColumn builds, where "5" is Mobil and "6" is FaxNumber.
                listitem.SubItems.Add(SVPer.FaxNumber)
                listitem.SubItems.Add(SVPer.Address)
                listitem.SubItems.Add(SVPer.Description)
                listitem.StateImageIndex = 0
                listitem.Tag = SVPer
                listitem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                listitem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(listitem)
                ' flg stops the search after the first match, so duplicate Ids select only one
                ' row.
                If GetSetSV IsNot Nothing And flg = False Then
                    If (GetSetSV.Id = SVPer.Id) Then
                        listitem.Selected = True
                        flg = True
                    End If
                End If
            Next
            ' With no match, or with an empty stored item, the first row is selected if the list
            ' has any rows.
            If flg = False Then
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True

            End If
            FillLst = True
        Catch ex As Exception
            FillLst = False
        End Try
    End Function
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the filter so that the reload shows every record.
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

    ''' <summary>
    ''' Although its name says 4, this handler is wired to ToolStripMenuItem3. It opens one modal
    ''' edit dialog per selected row in turn, passing the row itself, its number text and its save
    ''' item. The list is not reloaded afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim EditFrm As New FrmEditKarshenas
            EditFrm.GetSetUserName = GetSetUserName()
            EditFrm.GetSetRadif = LVData.SelectedItems(i).Text
            EditFrm.GetSetInfo = CType(LVData.SelectedItems(i).Tag, RequireClass.SaveItem.PublicKarshenasSaveItem)
            EditFrm.GetSetItem = LVData.SelectedItems(i)
            EditFrm.ShowDialog()
            EditFrm.Dispose()
        Next
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim NewFrmCo As New FrmNewKarshenas
        ' The new-record form receives LVData itself rather than a copy, and this handler does not
        ' reload the list.
        NewFrmCo.GetSetLst = LVData
        NewFrmCo.GetSetUserName = Me.GetSetUserName
        NewFrmCo.ShowDialog()
        NewFrmCo.Dispose()
    End Sub

    ''' <summary>
    ''' Unlike Enter or double-click, these ignore DoubleClickOrEnter. They always return the
    ''' selection, or Nothing, in Me.Tag and close the form.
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
    ''' Although its name says 3, this handler is wired to ToolStripMenuItem4. The list reloads
    ''' whether or not the user confirms, so the view reflects whichever deletes succeeded.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim dResult As DialogResult = DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False)
        If dResult = System.Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSC As New FrmSearchPersons
        FrmSC.ShowDialog()
        ' The search form returns its condition in its Tag. Nothing, for example after a cancel,
        ' clears the filter instead of keeping the old one.
        If FrmSC.Tag IsNot Nothing Then
            GetSetStrSerach = CStr(FrmSC.Tag)
        Else
            GetSetStrSerach = ""
        End If
        FrmSC.Dispose()
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim frmReportSelectData As New DynamicReport.FrmReportSelectData
        frmReportSelectData.GetSetUserName = GetSetUserName
        frmReportSelectData.GetSetMenuName = GetSetMenuName
        frmReportSelectData.SetGetDataListStyle = LVData
        frmReportSelectData.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub
    ''' <summary>
    ''' Deletes each selected row by the Id in its save item, continuing past failures. Every failed
    ''' row adds one line to a summary and one line to a detail text, and one error box shows them
    ''' once the loop ends.
    ''' </summary>
    Public Sub DelData()
        Dim StrFarmullsDel As String = ""
        Dim Detail As String = ""
        Dim i As Integer
        For i = 0 To LVData.SelectedItems.Count - 1
            ' Tag is typed Object, so .Id is resolved late-bound at run time on the save item that
            ' FillLst stored.
            Dim Res As PublicResultBack = ExcuteDelData(CStr(LVData.SelectedItems(i).Tag.Id))

            If Res.Result = False Then
                StrFarmullsDel &= "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                Detail = Detail & "رديف " & LVData.SelectedItems(i).Text & " :" & Res.Description & vbCrLf
            End If
        Next
        If Not StrFarmullsDel = "" Then
            DialogDescription.Show.ErrorMsgBox(Detail, True, StrFarmullsDel)

        End If


    End Sub
    Public Function ExcuteDelData(ByVal Id As String) As PublicResultBack
        Dim MRes As New PublicResultBack
        Dim Scm As New SqlClient.SqlCommand
        Dim Scn As New SqlClient.SqlConnection
        Try
            Scn.ConnectionString = ConnStr
            Scm.CommandType = CommandType.StoredProcedure
            Scm.Connection = Scn
            Scm.CommandText = "DeleteKarshenas"
            Scm.Parameters.Add("@Id", SqlDbType.Decimal)
            Scm.Parameters("@Id").Value = Id
            Scn.Open()
            Scm.ExecuteNonQuery()
            Scn.Close()
            MRes.Result = True
        Catch ex As Exception
            MRes.Description = ex.Message
            MRes.Result = False
        Finally
            ' Assigning the result in Finally returns MRes on both paths, and the connection is
            ' closed even when ExecuteNonQuery throws.
            ExcuteDelData = MRes
            If Scn.State = ConnectionState.Open Then Scn.Close()
        End Try
    End Function
    Private RDOF As Boolean = False
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' In read-only mode, new, edit and delete are disabled, and no permissions are loaded.
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        Else
            Dim objLoadPer As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions

            If LVData.SelectedItems.Count > 0 Then
                ' Edit and delete are enabled first and then handed to the permission loader, so
                ' whatever it sets last stands. Without a selection, only the new item is passed,
                ' and edit and delete stay disabled.
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                objLoadPer.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                objLoadPer.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If
        End If
    End Sub
    Private Sub CreateColumn()
        LVData.Columns.Clear()
        ' Column "0" holds the row number and has a Nothing Tag. Every other column's Tag names
        ' its table field and data type for the search and report forms that receive
        ' LVData.Columns.
        LVData.Columns.Add("0", "رديف", 60)
        LVData.Columns("0").Tag = Nothing
        LVData.Columns.Add("1", "نام", 90)
        Dim tmpPublicDataTypeForColumn As New PublicDataTypeForColumn
        tmpPublicDataTypeForColumn.ColumnName = "Name"
        tmpPublicDataTypeForColumn.DataType = ShareCssEnum.DataType.TextBox
        LVData.Columns("1").Tag = tmpPublicDataTypeForColumn
        LVData.Columns.Add("2", "نام خانوادگي", 139)
        Dim tmpPublicDataTypeForColumn2 As New PublicDataTypeForColumn
        tmpPublicDataTypeForColumn2.ColumnName = "Family"
        tmpPublicDataTypeForColumn2.DataType = ShareCssEnum.DataType.TextBox
        LVData.Columns("2").Tag = tmpPublicDataTypeForColumn2
        LVData.Columns.Add("3", "تلفن1", 100)
        Dim tmpPublicDataTypeForColumn3 As New PublicDataTypeForColumn
        tmpPublicDataTypeForColumn3.ColumnName = "TelNumber1"
        tmpPublicDataTypeForColumn3.DataType = ShareCssEnum.DataType.TextBox
        LVData.Columns("3").Tag = tmpPublicDataTypeForColumn3
        LVData.Columns.Add("4", "تلفن2", 100)
        Dim tmpPublicDataTypeForColumn4 As New PublicDataTypeForColumn
        tmpPublicDataTypeForColumn4.ColumnName = "TelNumber2"
        tmpPublicDataTypeForColumn4.DataType = ShareCssEnum.DataType.TextBox
        LVData.Columns("4").Tag = tmpPublicDataTypeForColumn4
        LVData.Columns.Add("5", "همراه", 100)
        Dim tmpPublicDataTypeForColumn5 As New PublicDataTypeForColumn
        tmpPublicDataTypeForColumn5.ColumnName = "Mobil"
        tmpPublicDataTypeForColumn5.DataType = ShareCssEnum.DataType.TextBox
        LVData.Columns("5").Tag = tmpPublicDataTypeForColumn5
        LVData.Columns.Add("6", "فاكس", 100)
        Dim tmpPublicDataTypeForColumn6 As New PublicDataTypeForColumn
        tmpPublicDataTypeForColumn6.ColumnName = "FaxNumber"
        tmpPublicDataTypeForColumn6.DataType = ShareCssEnum.DataType.TextBox
        LVData.Columns("6").Tag = tmpPublicDataTypeForColumn6
        LVData.Columns.Add("7", "آدرس", 100)
        Dim tmpPublicDataTypeForColumn7 As New PublicDataTypeForColumn
        tmpPublicDataTypeForColumn7.ColumnName = "Address"
        tmpPublicDataTypeForColumn7.DataType = ShareCssEnum.DataType.TextBox
        LVData.Columns("7").Tag = tmpPublicDataTypeForColumn7
        LVData.Columns.Add("8", "شرح", 245)
        Dim tmpPublicDataTypeForColumn8 As New PublicDataTypeForColumn
        tmpPublicDataTypeForColumn8.ColumnName = "Description"
        tmpPublicDataTypeForColumn8.DataType = ShareCssEnum.DataType.TextBox
        LVData.Columns("8").Tag = tmpPublicDataTypeForColumn8
        ' Widths saved on a previous close replace the defaults given above.
        RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
    End Sub
    ''' <summary>
    ''' Keeps a single quick search window for the form's lifetime, so repeated clicks bring back
    ''' the same instance instead of opening new ones.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SimpleSearch
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.DefaultGrid
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' Show on a window that has been closed and disposed throws, and the Catch then builds
            ' a fresh instance with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SimpleSearch
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.DefaultGrid
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try

            Dim FrmManageDesignReport_ As New FrmManageDesignReport
            FrmManageDesignReport_.GetSetParentObject = Me
            ' The designer inherits this form's TopMost so that it is not hidden behind it, and it
            ' gets the form's caption and list for the report.
            FrmManageDesignReport_.TopMost = TopMost
            FrmManageDesignReport_.GozareshDesc1 = Text
            FrmManageDesignReport_.GozareshDesc2 = ""
            FrmManageDesignReport_.GetSetUserName = GetSetUserName
            FrmManageDesignReport_.GetSetParentObject = Me
            FrmManageDesignReport_.GetSetLst = LVData
            FrmManageDesignReport_.CreateSumOfValue = False
            FrmManageDesignReport_.FormModel = FrmManageDesignReport.Model.ReportWithOutDatail
            FrmManageDesignReport_.ParentName = Me.Name
            FrmManageDesignReport_.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' Runs after both the success path and the error path, leaving the default cursor in
        ' place.
        Me.Cursor = Cursors.Default
    End Sub
End Class
