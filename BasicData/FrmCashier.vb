Imports WinCreatorComponent
Imports RequireClass.DesignClass
Imports RequireClass.OtherClass
Imports RequireClass.LoadClass.LoadDesign
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Imports RequireClass.CssEnum
Imports DialogDescription
Imports DialogDescription.Show
Imports System.Data.SqlClient
''' <summary>
''' A list window of cashiers read from VIEWAllCashier. It loads on opening and offers add, edit,
''' delete, search and report commands through its context menu. It can also return the selected
''' ListViewItems in Tag when it closes.
''' </summary>
Public Class FrmCashier
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' The cashier to preselect: FillLst selects the first row whose Id equals this item's Id. It
    ''' starts as a new item rather than Nothing, so the match test runs unless a caller sets it to
    ''' Nothing.
    ''' </summary>
    Dim SVCashier As New PublicCashierSaveItem
    ''' <summary>
    ''' When True, Enter or a double-click in the list hands back the selection and closes the form;
    ''' when False, both do nothing.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Public Property GetSetSV() As PublicCashierSaveItem
        Get
            Return SVCashier
        End Get
        Set(ByVal value As PublicCashierSaveItem)
            SVCashier = value
        End Set
    End Property
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
    ''' <summary>
    ''' Enter closes the form only when ISDoubleClickOrEnter is on. Tag receives LVData's
    ''' SelectedItems, or Nothing when no row is selected, so callers test for Nothing before
    ''' reading it.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter Then
            If e.KeyCode = Keys.Enter Then
                If Not (LVData.SelectedItems.Count <= 0) Then
                    Me.Tag = LVData.SelectedItems
                Else
                    Me.Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter Then
            If Not (LVData.SelectedItems.Count <= 0) Then
                Me.Tag = LVData.SelectedItems
            Else
                Me.Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem0111"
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
    Public Property GetSetStrSerach() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property
    Dim NewSalId As String = "1386"
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Column widths are stored under the form's Name, the same key LoadWidthOFColumn reads in
    ''' CreateColumn, so the user's widths carry over to the next opening.
    ''' </summary>
    Private Sub FrmCashier_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        SaveWidthOFColumn(LVData, Me.Name)
    End Sub
    ''' <summary>
    ''' Order matters here. ConnStr must be read before RefreshData, because FillDs connects through
    ''' this field. The columns are built before LoadState restores the list and before rows with a
    ''' subitem are added.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "معرفي صندوقداران")
        Dim ConfigConnection As New WinAppXml.ProjectSecurity.ConfigConnection
        ConnStr = ConfigConnection.GetSettings().AppSettings.ConnectionString.Value
        CreateColumn()
        LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    ''' <summary>
    ''' Runs FillDs with the search text and shows the result; the returned value is FillLst's. A
    ''' failed query therefore comes back as False, because the DataSet then lacks its second table.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function

    ''' <summary>
    ''' Appends StrSe, when it is not empty, as the WHERE condition; for example, a search text of
    ''' Id = 5 gives Select * from VIEWAllCashier Where Id = 5. Errors are shown in a message box
    ''' and the DataSet is still returned.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim MyDs As New DataSet
        Dim MyDs1 As New DataTable
        Dim MyAdp As New SqlDataAdapter
        Dim MyCmd As New SqlCommand
        Dim MyCn As New SqlConnection
        Try
            MyCn.ConnectionString = ConnStr
            If StrSe = "" Then
                MyCmd.CommandText = "Select * from VIEWAllCashier"
            Else
                MyCmd.CommandText = "Select * from VIEWAllCashier Where " & StrSe
            End If

            ' The empty table added first sits at index 0, so the adapter's result becomes table
            ' 1, which is why FillLst reads Tables.Item(1).
            MyDs.Tables.Add(MyDs1)
            MyAdp.SelectCommand = MyCmd
            MyCmd.Connection = MyCn
            MyCn.Open()
            MyAdp.Fill(MyDs)
            MyCn.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
        Finally
            ' Assigned in Finally so the caller always gets a DataSet, even after an error; in
            ' that case it holds only the empty table.
            FillDs = MyDs
            If MyCn.State = ConnectionState.Open Then
                MyCn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the list from table 1. Each row becomes a ListViewItem whose text is its running
    ''' number, whose subitem is FN_LN and whose Tag is a PublicCashierSaveItem. Returns False,
    ''' after an error box, when the table is missing or a field cannot be converted, such as a null
    ''' Name.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim It As ListViewItem
            Dim MyFound As Boolean = False
            For i As Integer = 0 To ds.Tables.Item(1).Rows.Count - 1
                Dim SVC As New PublicCashierSaveItem
                SVC.Id = CDec(ds.Tables.Item(1).Rows(i).Item("Id"))
                SVC.Name = CStr(ds.Tables.Item(1).Rows(i).Item("Name"))
                SVC.Family = Trim(CStr(ds.Tables.Item(1).Rows(i).Item("Family")))
                SVC.FN_LN = Trim(CStr(ds.Tables.Item(1).Rows(i).Item("FN_LN")))

                It = New ListViewItem
                ' Pads the row number to the digit count of the row total: with 120 rows the
                ' format is {0:D3}, so the seventh row shows 007 and text sorting keeps numeric
                ' order.
                It.Text = String.Format("{0:D" & CStr(CStr(ds.Tables.Item(1).Rows.Count).Length) & "}", i + 1)
                It.SubItems.Add(SVC.FN_LN)
                It.StateImageIndex = 0
                It.Tag = SVC
                It.BackColor = DefaultBackColorForListViewItem
                It.ForeColor = DefaultForeColorForListViewItem

                Me.LVData.Items.Add(It)
                ' Only the first row matching GetSetSV's Id is selected; MyFound stops later rows
                ' with the same Id from being selected too.
                If GetSetSV IsNot Nothing And MyFound = False Then
                    If SVC.Id = GetSetSV.Id Then
                        It.Selected = True
                        MyFound = True
                    End If
                End If
            Next
            ' With no match, for example when the search filters out the preselected cashier, the
            ' first row is selected whenever the list has rows.
            If MyFound = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات .")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clearing the field also empties GetSetStrSerach, because that property reads StrSearch, so
    ''' the full list is reloaded.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    ''' <summary>
    ''' Wired to ToolStripMenuItem3 despite its name. Opens one modal FrmEditCashier per selected
    ''' row in turn, handing over the row's number, its PublicCashierSaveItem and the ListViewItem
    ''' itself. The list is not reloaded afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim ln As New FrmEditCashier
            ln.GetSetUserName = GetSetUserName
            ln.GetSetRadif = LVData.SelectedItems(i).Text
            ln.GetSetInfo = DirectCast(LVData.SelectedItems(i).Tag, PublicCashierSaveItem)
            ln.GetSetItem = LVData.SelectedItems(i)
            ln.ShowDialog()
            ln.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The new-cashier form receives LVData itself; this handler does not reload the list after the
    ''' form closes.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FrmNewCas As New FrmNewCashier
        FrmNewCas.GetSetLst = LVData
        FrmNewCas.GetSetUserName = GetSetUserName
        FrmNewCas.ShowDialog()
        FrmNewCas.Dispose()
    End Sub

    ''' <summary>
    ''' Shared by ToolStripMenuItem5 and BtnCancle. Both return the current selection in Tag, or
    ''' Nothing, and close the form, whatever ISDoubleClickOrEnter is set to.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If Not (LVData.SelectedItems.Count <= 0) Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Wired to ToolStripMenuItem4. Deletes only after the user answers OK, but reloads in either
    ''' case, so the list shows whatever rows the deletes left.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

    ''' <summary>
    ''' The search form's Tag, when set, becomes the WHERE text that FillDs appends. Closing that
    ''' form without a Tag clears the search and shows every cashier.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FSF As New FrmSearchCashier
        FSF.ShowDialog()
        If Not (FSF.Tag Is Nothing) Then
            GetSetStrSerach = CStr(FSF.Tag)
        Else
            GetSetStrSerach = ""
        End If
        FSF.Dispose()
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim MyFrmRep As New DynamicReport.FrmReportSelectData
        MyFrmRep.GetSetUserName = GetSetUserName
        MyFrmRep.GetSetMenuName = GetSetMenuName
        MyFrmRep.SetGetDataListStyle = LVData
        MyFrmRep.ShowDialog()
    End Sub
    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub
    ''' <summary>
    ''' Deletes the selected rows one by one; a failing row neither stops the rest nor undoes
    ''' earlier deletes. Failures are collected with their row numbers: if rows 003 and 007 fail,
    ''' one box lists both with each database message.
    ''' </summary>
    Public Sub DelData()
        Dim ErrorStr As String = ""
        Dim Emsg As String = ""
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            ' Tag is read late-bound for Id; it holds the PublicCashierSaveItem that FillLst
            ' stored.
            Dim Rb As PublicResultBack = ExcuteDelData(CStr(LVData.SelectedItems(i).Tag.Id))
            If Rb.Result = False Then
                ErrorStr = ErrorStr & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & Chr(13) & Chr(10)
                Emsg = Emsg & "رديف " & LVData.SelectedItems(i).Text & " :" & Rb.Description & Chr(13) & Chr(10)
            End If
        Next
        If ErrorStr <> "" Then
            ErrorMsgBox(Emsg, True, ErrorStr)
        End If
    End Sub
    Public Function ExcuteDelData(ByVal Id As String) As PublicResultBack
        Dim RB As New PublicResultBack

        Dim MyCroCmd As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr

            MyCroCmd.CommandType = CommandType.StoredProcedure

            MyCroCmd.Connection = cn
            MyCroCmd.CommandText = "DeleteCashier"

            ' The Id arrives as text while the parameter is declared Decimal, so the provider
            ' converts it. Text that is not a number fails at execution and is reported through
            ' Description.
            MyCroCmd.Parameters.Add("@Id", SqlDbType.Decimal)
            MyCroCmd.Parameters("@Id").Value = Id

            cn.Open()
            MyCroCmd.ExecuteNonQuery()
            cn.Close()

            RB.Result = True
        Catch ex As Exception
            RB.Description = ex.Message
            RB.Result = False
        Finally
            ExcuteDelData = RB
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function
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
    ''' Runs on every opening. In read-only mode, new, delete and edit are disabled outright.
    ''' Otherwise edit and delete are enabled only when a row is selected, and the user's
    ''' permissions for GetSetMenuName are then applied on top.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim FormPermissions As WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
        If ReadOnlyForm = True Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
        Else
            FormPermissions = New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions()

            If Me.LVData.SelectedItems.Count > 0 Then
                Me.ToolStripMenuItem4.Enabled = True
                Me.ToolStripMenuItem3.Enabled = True
                FormPermissions.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, , Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4)
            Else
                ' Without a selection, only the new item is checked against permissions; edit and
                ' delete stay off whatever the permissions say.
                FormPermissions.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, , Me.ToolStripMenuItem2, , )
                Me.ToolStripMenuItem4.Enabled = False
                Me.ToolStripMenuItem3.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Columns are looked up by the keys 0 and 1. Only column 1 carries a PublicDataTypeForColumn,
    ''' naming FN_LN as a string, so the row-number column has no data field behind it. Saved widths
    ''' are applied last, once the columns exist.
    ''' </summary>
    Private Sub CreateColumn()
        Me.LVData.Columns.Clear()

        Me.LVData.Columns.Add("0", "رديف", 60)
        Me.LVData.Columns("0").Tag = Nothing

        Me.LVData.Columns.Add("1", "صندوقدار", 300)
        Dim MyDC As New PublicDataTypeForColumn
        MyDC.ColumnName = "FN_LN"
        MyDC.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
        Me.LVData.Columns("1").Tag = MyDC

        LoadWidthOFColumn(LVData, Me.Name)
    End Sub
#Region "QuickSearch"
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    ''' <summary>
    ''' A single quick search window is kept: it is created on first use and shown and focused again
    ''' afterwards. If that throws, for example because the window was closed and disposed, a fresh
    ''' one is built with the same settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.LostFocus
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn._1Column

            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = Me.LVData.Columns
            FrmQuickSearch.DisplayText = Text
            FrmQuickSearch.Show()
        Else
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.LostFocus
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn._1Column
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = Me.LVData.Columns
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
#Region "Design Report"

    ''' <summary>
    ''' Opens the report designer modally over LVData, with the form's caption as the first
    ''' description. Any error is shown in a box, and the cursor is reset to the default in both
    ''' cases.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim MyFrm As New FrmManageDesignReport
            MyFrm.GetSetParentObject = Me
            MyFrm.TopMost = TopMost
            MyFrm.GozareshDesc1 = Text
            MyFrm.GozareshDesc2 = ""

            'Display Reports Formats
            MyFrm.GetSetUserName = GetSetUserName

            'Set properties to add reports formats
            MyFrm.GetSetParentObject = Me

            MyFrm.GetSetLst = LVData
            MyFrm.CreateSumOfValue = False

            MyFrm.FormModel = FrmManageDesignReport.Model.ClassPublick
            MyFrm.ParentName = Me.Name
            MyFrm.ShowDialog()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        'Change Mouse Cursor To Default
        Me.Cursor = Cursors.Default
    End Sub

#End Region
End Class
