' Lists bank records in a ListView, lets the user add, edit, delete, filter and report on them,
' and can act as a picker that hands the chosen rows back to its caller. On load it reads the
' connection string, builds the columns, restores their layout and fills the list through
' RefreshData. The data-changing and filter actions call RefreshData again with the stored search
' string. FillLst turns the second table of the returned DataSet into rows whose Tag holds a
' PublicBankSaveItem, and later handlers read Id and Name back from that Tag. A caller picks rows
' by reading Me.Tag after the form closes: it holds the selected items, or Nothing when none were
' selected.
#Region "Option , Import"
Option Explicit On
Imports RequireClass
Imports DialogDescription
Imports BasicData.FrmEditBank
Imports WinSearchCreator
#End Region
Public Class FrmBank
#Region "Dclare"
    ''' <summary>
    ''' Read in the Load handler; the delete path and the reloads after menu actions use it, so they
    ''' depend on Load having run first.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' Current filter passed to every reload; an empty string gives the unfiltered list, which is
    ''' how the clear-search item resets it.
    ''' </summary>
    Private StrSearch As String = ""
    ''' <summary>
    ''' Row to preselect on reload: FillLst selects the first list row whose Id equals this item's
    ''' Id, and falls back to the first row when none matches.
    ''' </summary>
    Private SVOstan As SaveItem.PublicBankSaveItem = New SaveItem.PublicBankSaveItem
    ''' <summary>
    ''' When True, Enter or a double-click on the list closes the form as a selection; when False
    ''' those gestures do nothing.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    ''' <summary>
    ''' Handed with the user name to the context menu's permission check and to the report selector.
    ''' </summary>
    Dim MenuName As String = "MenuItem0161"
    Private NewSalId As String = "1386"
#End Region
#Region " Property "
    Public Property GetSetSV() As SaveItem.PublicBankSaveItem
        Get
            Return SVOstan
        End Get
        Set(ByVal Value As SaveItem.PublicBankSaveItem)
            SVOstan = Value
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
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal Value As Boolean)
            DoubleClickOrEnter = Value
        End Set
    End Property
    ''' <summary>
    ''' Enter hands the selection back: Me.Tag gets SelectedItems, or Nothing when nothing is
    ''' selected, before the form closes, so the caller reads Tag after the form returns.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter = False Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            If LVData.SelectedItems.Count > 0 Then
                Me.Tag = LVData.SelectedItems
            Else
                Me.Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same hand-back as the Enter key, triggered by a double-click.
    ''' </summary>
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter = False Then Exit Sub
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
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
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
#End Region
#Region "Save And Load Design"
    ''' <summary>
    ''' Saves the current column widths under the form's Name so that CreateColumn can restore them
    ''' through LoadWidthOFColumn on the next load.
    ''' </summary>
    Private Sub FrmBank_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub
#End Region
#Region "Refresh In Load And Pageer And toolStrip "

    ''' <summary>
    ''' Order matters: ConnStr must be read before RefreshData, and the columns must exist before
    ''' saved state is applied and rows are added.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OtherClass.CallHelp(sender, Me, "معرفي بانك")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    ''' <summary>
    ''' Public so other code can reload with its own connection string and filter; returns False
    ''' when filling failed and an error was shown.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst((New LoadClass.LoadDSTable.FillDs).FillDsBank(ConnStr, StrSearch, False))
    End Function
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim Search As Boolean = False
            Dim I As Integer
            ' Rows come from the second table (index 1) of the DataSet; a DataSet with fewer
            ' tables throws and ends in the catch below.
            For I = 0 To ds.Tables(1).Rows.Count - 1
                Dim Svo As New SaveItem.PublicBankSaveItem
                Svo.Id = CDec(ds.Tables(1).Rows(I).Item("Id"))
                Svo.Name = CStr(ds.Tables(1).Rows(I).Item("Name"))
                Dim Lvi As New ListViewItem
                ' Row numbers are zero-padded to the digit count of the total: with 120 rows the
                ' format is {0:D3}, so the first row shows 001.
                Lvi.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", I + 1)
                Lvi.SubItems.Add(Svo.Name)
                Lvi.StateImageIndex = 0
                ' The record lives in the Tag; edit, delete and callers reading Me.Tag get Id and
                ' Name from here.
                Lvi.Tag = Svo
                Lvi.BackColor = DesignClass.DefaultBackColorForListViewItem
                Lvi.ForeColor = DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(Lvi)
                ' Only the first matching row is selected; once Search is True, no further Ids are
                ' compared.
                If GetSetSV IsNot Nothing And Search = False Then
                    If GetSetSV.Id = Svo.Id Then
                        Lvi.Selected = True
                        Search = True
                    End If
                End If
            Next I
            ' With no match, or no GetSetSV, the first row is selected, so a non-empty list starts
            ' with a selection.
            If Search = False Then
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            ' A failure such as a missing column or a null Name that CStr cannot convert shows a
            ' message and returns False; rows added before the failure stay in the list.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
            Return False
        End Try
    End Function
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the filter and reloads the full list.
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    ''' <summary>
    ''' Handles ToolStripMenuItem3, the edit item: each selected row opens its own modal edit form
    ''' in turn, receiving the row number, the record and the ListViewItem itself.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For I As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Frm As New FrmEditBank
            Frm.GetSetUserName = GetSetUserName
            Frm.GetSetRadif = LVData.SelectedItems(I).Text
            Frm.GetSetInfo = CType(LVData.SelectedItems(I).Tag, SaveItem.PublicBankSaveItem)
            Frm.GetSetItem = LVData.SelectedItems.Item(I)
            Frm.ShowDialog()
            Frm.Dispose()
        Next
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' No reload follows this dialog; the form is given the ListView itself.
        Dim Frm As New FrmNewBank
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub
    ''' <summary>
    ''' Closes as a selection regardless of DoubleClickOrEnter; BtnCancle also runs this, so
    ''' cancelling returns the current selection too.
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
    ''' Handles ToolStripMenuItem4, the delete item; the list is reloaded whether or not the user
    ''' confirmed.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then DelData()
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
    ''' <summary>
    ''' The search form returns its filter in Tag; closing it without one clears the filter before
    ''' the reload.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim Frm As New FrmSearchBank
        Frm.ShowDialog()
        If Frm.Tag IsNot Nothing Then
            GetSetStrSerach = CStr(Frm.Tag)
        Else
            GetSetStrSerach = ""
        End If
        Frm.Dispose()
        RefreshData(ConnStr, GetSetStrSerach)

    End Sub
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim frm As New DynamicReport.FrmReportSelectData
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
    ''' Deletes each selected row through ExcuteDelData, collecting failures instead of stopping,
    ''' and shows one combined error at the end. The list itself is left unchanged; the caller
    ''' reloads it.
    ''' </summary>
    Public Sub DelData()
        Dim MsgDesc As String = ""
        Dim Str As String = ""
        For I As Integer = 0 To LVData.SelectedItems.Count - 1
            ' Tag.Id is read late-bound from the PublicBankSaveItem stored by FillLst, then passed
            ' as a string that ExcuteDelData assigns to a Decimal parameter.
            Dim Rb As ResultBack.PublicResultBack = ExcuteDelData(CStr(LVData.SelectedItems(I).Tag.Id))
            If Rb.Result = False Then
                MsgDesc = MsgDesc & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(I).Text & " وجود ندارد." & vbCrLf
                Str = Str & "رديف " & LVData.SelectedItems(I).Text & " :" & Rb.Description & vbCrLf
            End If
        Next
        ' MsgDesc only grows on failure, so an empty string means every delete succeeded and no
        ' message appears.
        If MsgDesc <> "" Then DialogDescription.Show.ErrorMsgBox(Str, True, MsgDesc)
    End Sub
    ''' <summary>
    ''' Runs the DeleteBank stored procedure for one Id and reports the outcome in a
    ''' PublicResultBack instead of throwing: Result True on success, or False with the exception
    ''' message in Description.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As ResultBack.PublicResultBack
        Dim RB As New ResultBack.PublicResultBack
        Dim sqlcom As New SqlClient.SqlCommand
        Dim Sqlcn As New SqlClient.SqlConnection
        Try
            Sqlcn.ConnectionString = ConnStr
            sqlcom.CommandType = CommandType.StoredProcedure
            sqlcom.Connection = Sqlcn
            sqlcom.CommandText = "DeleteBank"
            sqlcom.Parameters.Add("@Id", SqlDbType.Decimal)

            ' The string is converted to Decimal when the command executes; a non-numeric Id fails
            ' there and lands in the catch.
            sqlcom.Parameters("@Id").Value = Id

            Sqlcn.Open()
            sqlcom.ExecuteNonQuery()
            Sqlcn.Close()
            RB.Result = True
        Catch ex As Exception
            RB.Description = ex.Message
            RB.Result = False
        Finally
            ' Covers an exception raised after Open, so a failed delete does not leave the
            ' connection open.
            If Sqlcn.State = ConnectionState.Open Then
                Sqlcn.Close()
            End If
        End Try
        Return RB
    End Function
#End Region
#Region "ReadOnly Form"
    ''' <summary>
    ''' Backs ReadOnlyForm; when True the context menu disables new, edit and delete.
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
        ' Read-only mode skips the permission check entirely, leaving new, edit and delete
        ' disabled.
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False

            Exit Sub
        End If
        Dim Apc As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
        ' With a selection, edit and delete are enabled first and then handed to the permission
        ' loader together with the new item.
        If LVData.SelectedItems.Count > 0 Then
            ToolStripMenuItem4.Enabled = True
            ToolStripMenuItem3.Enabled = True
            Apc.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)

        Else
            ' Without a selection only the new item goes to the permission loader, and edit and
            ' delete end disabled.
            Apc.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False

        End If


    End Sub
#End Region
#Region " Columns.Add ListView "
    ''' <summary>
    ''' Column 1 carries a PublicDataTypeForColumn naming the Name field as a string, while column
    ''' 0, the row number, carries none. Saved widths are applied last so they override the defaults
    ''' of 60 and 200.
    ''' </summary>
    Private Sub CreateColumn()
        LVData.Columns.Clear()
        LVData.Columns.Add("0", "رديف", 60)
        LVData.Columns.Item("0").Tag = Nothing
        LVData.Columns.Add("1", "نام", 200)
        Dim PubDCol As New SaveItem.PublicDataTypeForColumn
        PubDCol.ColumnName = "Name"
        PubDCol.DataType = CssEnum.ShareCssEnum.DataType.str
        LVData.Columns.Item("1").Tag = PubDCol
        DesignClass.LoadWidthOFColumn(LVData, Me.Name)
    End Sub
#End Region
#Region " QuicklySearch "
    Private FrmQuickSearch As FrmQuickSearchByName
    ''' <summary>
    ''' Keeps a single quick-search window: the first call builds and configures it, and later calls
    ''' show and focus the existing one. If showing it throws, a fresh window is built with the same
    ''' settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.OnVisibleStrSearchPlus
            ' The current filter is handed over only when the window is built; later filter
            ' changes here do not reach an existing window.
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.ColumnI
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
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.OnVisibleStrSearchPlus
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.ColumnI
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then FrmQuickSearch.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' Passes the list and this form to the report designer; any exception while building or
    ''' showing it is reported instead of propagated, and the cursor is reset either way.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim frmgo As New FrmManageDesignReport
            frmgo.GetSetParentObject = Me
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
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
