#Region "Option , Import"
Option Explicit On
Imports RequireClass
Imports DialogDescription
Imports WinSearchCreator
#End Region
Public Class FrmOstan
#Region "Dclare"
    ''' <summary>
    ''' Filled in Load. RefreshData, ExcuteDelData and the quick search window all use it, so none
    ''' of them can work before the form has loaded.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' The filter handed to FillDsOstan. The search form sets it, the refresh item clears it, and
    ''' the quick search window receives it when first created.
    ''' </summary>
    Private StrSearch As String = ""
    ''' <summary>
    ''' Preselection: when the caller sets it before the form loads, FillLst selects the row whose
    ''' Id equals SV.Id.
    ''' </summary>
    Private SV As SaveItem.PublicOstanSaveItem = Nothing
    ''' <summary>
    ''' Off by default, so Enter and double-click do nothing unless the caller opens the form to
    ''' pick a row.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    ''' <summary>
    ''' The key passed to the permission loader and to the report form. This default applies unless
    ''' the caller sets GetSetMenuName.
    ''' </summary>
    Dim MenuName As String = "MenuItem0131"
    Private NewSalId As String = "1386"
#End Region
#Region " Property "
    Public Property GetSetSV() As SaveItem.PublicOstanSaveItem
        Get
            Return SV
        End Get
        Set(ByVal Value As SaveItem.PublicOstanSaveItem)
            SV = Value
        End Set
    End Property
    Public Property GetSetStrSerach() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal Value As String)
            StrSearch = Value
        End Set
    End Property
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
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal Value As Boolean)
            DoubleClickOrEnter = Value
        End Set
    End Property
#End Region
#Region "Select And Close"
    ' Enter and double-click hand the selected rows back in Tag and close the form, only when the
    ' caller has turned ISDoubleClickOrEnter on.
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter = False Then Exit Sub
        If e.KeyCode = Keys.Enter Then ReturnSelection()
    End Sub
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter = False Then Exit Sub
        ReturnSelection()
    End Sub
    ''' <summary>
    ''' The menu item and the cancel button share this handler, so both close the form and return
    ''' whatever rows are selected, exactly as Enter does.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        ReturnSelection()
    End Sub
    Private Sub ReturnSelection()
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            ' With no selection Tag is set to Nothing, which the caller can test to see that
            ' nothing was chosen.
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub
#End Region
#Region "Save And Load Design"
    Private Sub FrmOstan_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Column widths are stored under the form's Name and read back by LoadWidthOFColumn in
        ' CreateColumn on the next open. The quick search window is disposed so it does not
        ' outlive this list.
        DesignClass.SaveWidthOFColumn(LVData, Me.Name)
        DisposeFrmQuickSearch()
    End Sub
#End Region
#Region "Refresh In Load And toolStrip "
    Private Sub FrmOstan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OtherClass.CallHelp(sender, Me, "معرفي استان")
        ' The connection string is read before RefreshData needs it. The columns are built before
        ' the saved state is applied and before rows are added, so each subitem lands under a
        ' defined column.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        ' Uses any filter the caller set through GetSetStrSerach before showing the form.
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        ' Public so that other code holding this form can reload it; the Boolean returned is
        ' FillLst's success flag.
        Return FillLst((New LoadClass.LoadDSTable.FillDs).FillDsOstan(ConnStr, StrSearch, False))
    End Function
    ''' <summary>
    ''' The rows are in the second table of the DataSet. The row whose Id matches GetSetSV is selected,
    ''' otherwise the first row.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            ' Clearing first makes every call a full reload, and the previous selection is lost
            ' along with the rows.
            LVData.Items.Clear()
            Dim Search As Boolean = False
            For I As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim Row As DataRow = ds.Tables(1).Rows(I)
                Dim Svo As New SaveItem.PublicOstanSaveItem
                Svo.Id = Row.Item("Id")
                Svo.Name = CStr(Row.Item("Name"))
                Dim Lvi As New ListViewItem
                ' The padding width comes from the total row count, so every row is padded alike.
                ' With 120 rows, "120" has 3 digits, the format is "{0:D3}" and the first row
                ' reads "001".
                Lvi.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", I + 1)
                Lvi.SubItems.Add(CStr(Svo.Name))
                Lvi.StateImageIndex = 0
                Lvi.Tag = Svo
                Lvi.BackColor = DesignClass.DefaultBackColorForListViewItem
                Lvi.ForeColor = DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(Lvi)
                ' The Search flag stops matching after the first hit, so at most one row is
                ' selected even if Ids repeat.
                If GetSetSV IsNot Nothing And Search = False Then
                    If GetSetSV.Id = Svo.Id Then
                        Lvi.Selected = True
                        Search = True
                    End If
                End If
            Next I
            ' Falls back to the first row, so a list with rows always opens with a selection; an
            ' empty table leaves none.
            If Search = False Then
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            ' Any exception, such as a DataSet with fewer than two tables or a missing column,
            ' stops the fill. Rows added so far stay in the list and False is returned.
            Return False
        End Try
    End Function
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clearing the field clears GetSetStrSerach as well, so the reload runs without a filter.
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    ''' <summary>The edit item: one modal edit form per selected row, one after another.</summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For I As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Frm As New FrmEditOstan
            Frm.GetSetUserName = GetSetUserName
            ' Each edit form receives the user name, the row-number text, the saved item from Tag
            ' and the ListViewItem itself. ShowDialog blocks, so the next form opens only after
            ' the previous one closes.
            Frm.GetSetRadif = LVData.SelectedItems(I).Text
            Frm.GetSetInfo = CType(LVData.SelectedItems(I).Tag, SaveItem.PublicOstanSaveItem)
            Frm.GetSetItem = LVData.SelectedItems.Item(I)
            Frm.ShowDialog()
        Next
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim Frm As New FrmNewOstan
        Frm.GetSetUserName = GetSetUserName
        ' The new form gets LVData so it can append the saved row itself; this list is not
        ' reloaded after the form closes.
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
    End Sub
    ''' <summary>The delete item. The list is reloaded even when the user declines.</summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then DelData()
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim Frm As New FrmSearchOstan
        Frm.ShowDialog()
        ' The search form returns its filter in Tag; closing it without one clears the filter.
        If Frm.Tag IsNot Nothing Then
            GetSetStrSerach = CStr(Frm.Tag)
        Else
            GetSetStrSerach = ""
        End If
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim frm As New DynamicReport.FrmReportSelectData
        ' The report form is given the user, the menu key and LVData itself.
        frm.GetSetUserName = GetSetUserName
        frm.GetSetMenuName = GetSetMenuName
        frm.SetGetDataListStyle = LVData
        frm.ShowDialog()
    End Sub
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub
#End Region
#Region " Delete Data "
    ''' <summary>
    ''' Each selected row is deleted on its own; the failures are reported together by row number.
    ''' </summary>
    Public Sub DelData()
        Dim MsgDesc As String = ""
        Dim Str As String = ""
        For I As Integer = 0 To LVData.SelectedItems.Count - 1
            ' Tag is read late-bound through .Id, which works because FillLst puts a
            ' PublicOstanSaveItem in every Tag; the Id is turned into a string for ExcuteDelData.
            Dim Rb As ResultBack.PublicResultBack = ExcuteDelData(CStr(LVData.SelectedItems(I).Tag.Id))
            If Rb.Result = False Then
                MsgDesc = MsgDesc & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(I).Text & " وجود ندارد." & vbCrLf
                Str = Str & "رديف " & LVData.SelectedItems(I).Text & " :" & Rb.Description & vbCrLf
            End If
        Next
        ' Str carries each failed row's error text and MsgDesc one summary line per row; nothing
        ' is shown when every delete succeeds.
        If MsgDesc <> "" Then DialogDescription.Show.ErrorMsgBox(Str, True, MsgDesc)
    End Sub
    ''' <summary>Result is True only when the procedure ran; otherwise Description holds the error.</summary>
    Public Function ExcuteDelData(ByVal Id As String) As ResultBack.PublicResultBack
        Dim RB As New ResultBack.PublicResultBack
        Dim sqlcom As New SqlClient.SqlCommand
        Dim Sqlcn As New SqlClient.SqlConnection
        Try
            Sqlcn.ConnectionString = ConnStr
            sqlcom.CommandType = CommandType.StoredProcedure
            sqlcom.Connection = Sqlcn
            sqlcom.CommandText = "DeleteOstan"
            sqlcom.Parameters.Add("@Id", SqlDbType.Decimal)
            ' The Id string goes into a Decimal parameter. A value that cannot be converted makes
            ' the execute throw, and the Catch handles it.
            sqlcom.Parameters("@Id").Value = Id
            Sqlcn.Open()
            sqlcom.ExecuteNonQuery()
            ' Closes here on success; Finally covers the path where the execute throws after Open.
            Sqlcn.Close()
            RB.Result = True
        Catch ex As Exception
            RB.Description = ex.Message
            RB.Result = False
        Finally
            If Sqlcn.State = ConnectionState.Open Then Sqlcn.Close()
        End Try
        Return RB
    End Function
#End Region
#Region "ReadOnly Form"
    ''' <summary>
    ''' Set by the caller; only the context menu handler reads it.
    ''' </summary>
    Private RDOF As Boolean = False
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal Value As Boolean)
            RDOF = Value
        End Set
    End Property
#End Region
#Region " ContextMenuStrip LvData "
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Read-only mode disables new, edit and delete whatever the user's permissions are.
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem4.Enabled = False
            Exit Sub
        End If
        Dim Apc As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
        ' Edit and delete are enabled first and then passed to the permission loader together with
        ' new, so the loader's settings are applied last.
        If LVData.SelectedItems.Count > 0 Then
            ToolStripMenuItem3.Enabled = True
            ToolStripMenuItem4.Enabled = True
            Apc.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
        Else
            ' With nothing selected, only the new item goes through the loader; edit and delete
            ' are forced off afterwards because there is no row to act on.
            Apc.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem4.Enabled = False
        End If
    End Sub
#End Region
#Region " Columns.Add ListView "
    Private Sub CreateColumn()
        LVData.Columns.Clear()
        ' The keys "0", "1" are also used to fetch the columns back. The row-number column's Tag
        ' is Nothing, while each data column's Tag names its database field and type.
        LVData.Columns.Add("0", "رديف", 60)
        LVData.Columns.Item("0").Tag = Nothing
        LVData.Columns.Add("1", "نام", 200)
        Dim PubDCol1 As New SaveItem.PublicDataTypeForColumn
        PubDCol1.ColumnName = "Name"
        PubDCol1.DataType = CssEnum.ShareCssEnum.DataType.str
        LVData.Columns.Item("1").Tag = PubDCol1
        ' Must follow Columns.Add, since it sets widths on columns that already exist.
        DesignClass.LoadWidthOFColumn(LVData, Me.Name)
    End Sub
#End Region
#Region " QuicklySearch "
    Private FrmQuickSearch As FrmQuickSearchByName
    ' One quick search window is kept per list form and shown again on later calls.
    Private Sub ShowFrmQuickSearch()
        ' The window is created only when none exists or the last one was disposed. Its settings
        ' are applied only then, so a later filter change does not reach a window that is already
        ' open.
        If FrmQuickSearch Is Nothing OrElse FrmQuickSearch.IsDisposed Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.OnVisibleStrSearchPlus
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.ColumnI
            FrmQuickSearch.SetConnStr = ConnStr
            ' The quick search gets this form, the connection string, the current filter and
            ' LVData's columns.
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
        End If
        FrmQuickSearch.Show()
        FrmQuickSearch.Focus()
    End Sub
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then FrmQuickSearch.Dispose()
    End Sub
#End Region
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim frmgo As New FrmManageDesignReport
            ' The designer inherits TopMost and receives this form and LVData.
            frmgo.TopMost = Me.TopMost
            frmgo.GozareshDesc1 = Me.Text
            frmgo.GozareshDesc2 = ""
            frmgo.GetSetUserName = Me.GetSetUserName
            frmgo.GetSetParentObject = Me
            frmgo.GetSetLst = LVData
            frmgo.CreateSumOfValue = False
            frmgo.FormModel = FrmManageDesignReport.Model.ModelSearch
            frmgo.ParentName = Me.Name
            frmgo.ShowDialog()
        Catch ex As Exception
            ' Errors from opening the designer are shown here instead of propagating.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' The cursor is reset after both success and failure.
        Me.Cursor = Cursors.Default
    End Sub
End Class
