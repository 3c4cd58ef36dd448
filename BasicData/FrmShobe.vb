''' <summary>
''' Lists the Shobe records with their bank and lets the user pick, add, edit, delete, search and
''' report on them. On Load the connection string is read, the columns are built and the saved
''' layout is restored, and then RefreshData fills LVData from the second table of the FillDsShobe
''' DataSet. Each row's PublicShobeSaveItem is kept in the item's Tag, so the edit, delete and
''' selection paths all read record data from there. A caller can preset GetSetSV to have that
''' record selected and GetSetStrSerach to filter the list, then read the picked items from Me.Tag
''' after the form closes. ISDoubleClickOrEnter controls whether Enter or a double-click ends the
''' form.
''' </summary>
Public Class FrmShobe
  ''' <summary>
  ''' Stays empty until the Load handler reads it from the application settings, so RefreshData and
  ''' ExcuteDelData need Load to have run first.
  ''' </summary>
  Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' False by default, so Enter and double-click do nothing until a caller turns picking mode on.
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
  Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
    ' Sets Me.Tag to the selected items, or Nothing when none are selected, and closes the form,
    ' so the caller learns the result through Tag.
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
  ''' Starts as a new, non-Nothing instance, so FillLst always runs its Id comparison; a caller sets
  ''' it to a saved record to have that row selected again.
  ''' </summary>
  Dim SVShobe As New RequireClass.SaveItem.PublicShobeSaveItem
  Public Property GetSetSV() As RequireClass.SaveItem.PublicShobeSaveItem
    Get
      Return SVShobe
    End Get
    Set(ByVal value As RequireClass.SaveItem.PublicShobeSaveItem)
      SVShobe = value
    End Set
  End Property
  Public Property GetSetStrSerach() As [String]
    Get
      Return StrSearch
    End Get
    Set(ByVal value As [String])
      StrSearch = value
    End Set
  End Property
  Dim UserName As String = ""
  Dim MenuName As String = "MenuItem0162"
  Dim NewSalId As String = "1386"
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
    Set(ByVal value As String)
      UserName = Trim(value)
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
  Private Sub FrmShobe_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)
  End Sub
  Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    RequireClass.OtherClass.CallHelp(sender, Me, "معرفي شعبه")

    ' The connection must be known before RefreshData runs below, and before any later delete or
    ' quick search.
    ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
    ' Columns are created before LoadState and before the data fill, because the restored layout
    ' and the added sub items depend on these three columns existing.
    CreateColumn()
    RequireClass.LoadClass.LoadDesign.LoadState(LVData)
    RefreshData(ConnStr, GetSetStrSerach)
  End Sub
  Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean

    ' FillDsShobe receives the search text as given, so an empty string returns the list without a
    ' filter.
    Return FillLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsShobe(ConnStr, StrSearch, False))
  End Function
  ''' <summary>
  ''' Rebuilds LVData from ds.Tables(1) and returns False if any exception occurs, for example a
  ''' null Tables collection or a field that cannot be assigned. Rows added before the failure stay
  ''' in the list.
  ''' </summary>
  Private Function FillLst(ByVal ds As DataSet) As Boolean
    Try

      Dim EachItem As System.Windows.Forms.ListViewItem
      Dim EachSV As RequireClass.SaveItem.PublicShobeSaveItem
      LVData.Items.Clear()

      Dim FinedItem As Boolean = False
      For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
        EachSV = New RequireClass.SaveItem.PublicShobeSaveItem
        EachSV.Id = ds.Tables(1).Rows(i).Item("Id")
        EachSV.Bank.Id = ds.Tables(1).Rows(i).Item("IdBank")
        EachSV.Name = ds.Tables(1).Rows(i).Item("Name")
        EachSV.Bank.Name = ds.Tables(1).Rows(i).Item("Bank")
        EachItem = New System.Windows.Forms.ListViewItem
        ' Zero-pads the row number to the digit count of the row total, so with 120 rows the fifth
        ' row shows "005", and with 9 rows it shows "5".
        EachItem.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", i + 1)
        EachItem.SubItems.Add(EachSV.Bank.Name)
        EachItem.SubItems.Add(EachSV.Name)
        EachItem.StateImageIndex = 0



        ' The edit, delete and report paths read the record back from this Tag, for example Tag.Id
        ' in DelData.
        EachItem.Tag = EachSV
        EachItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
        EachItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
        LVData.Items.Add(EachItem)
        ' Only the first row whose Id matches GetSetSV is selected. FinedItem stops later
        ' duplicates of the same Id from also being selected.
        If (Not GetSetSV Is Nothing) And (FinedItem = False) Then
          If EachSV.Id = GetSetSV.Id Then
            EachItem.Selected = True
            FinedItem = True
          End If
        End If
      Next
      ' When no row matches, the first row is selected so that a selection exists whenever the
      ' list has any rows.
      If FinedItem = False Then
        If LVData.Items.Count > 0 Then
          LVData.Items(0).Selected = True
        End If
      End If

      Return True
    Catch ex As System.Exception
      Return False
    End Try
  End Function
  Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the backing field directly. GetSetStrSerach returns that field, so the refresh
        ' shows the unfiltered list.
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub
  Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
    Dim ItemIndex As Integer

    ' Opens one modal edit form for each selected item in turn, and hands over the ListViewItem
    ' itself as well as its row text and record.
    For ItemIndex = 0 To LVData.SelectedItems.Count - 1
      Dim Frm As New FrmEditShobe
      Frm.GetSetUserName = GetSetUserName
      Frm.GetSetRadif = LVData.SelectedItems.Item(ItemIndex).Text
      Frm.GetSetProperties = LVData.SelectedItems.Item(ItemIndex).Tag
      Frm.GetSetItem = LVData.SelectedItems.Item(ItemIndex)
      Frm.ShowDialog()
    Next
  End Sub

  Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
    Dim Frm As New FrmNewShobe
    Frm.GetSetUserName = GetSetUserName
    ' The new-record form gets LVData itself rather than a copy of its data.
    Frm.GetSetLst = LVData
    Frm.ShowDialog()
  End Sub

  ''' <summary>
  ''' Unlike Enter and double-click, this menu item and BtnCancle return the selection whether or
  ''' not ISDoubleClickOrEnter is set.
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
    ' The list is refreshed even when the user declines the confirmation question.
    RefreshData(ConnStr, GetSetStrSerach)
  End Sub

  Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
    Dim FrmSearchShobe As New FrmSearchShobe
    FrmSearchShobe.ShowDialog()
    ' A search form that closes without setting Tag clears the filter, so the full list is
    ' reloaded.
    If Not FrmSearchShobe.Tag Is Nothing Then
      GetSetStrSerach = CType(FrmSearchShobe.Tag, String)
    Else
      GetSetStrSerach = ""
    End If
    RefreshData(ConnStr, GetSetStrSerach)
  End Sub

  Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
    Dim Frm As New DynamicReport.FrmReportSelectData()
    Frm.GetSetUserName = GetSetUserName
    Frm.GetSetMenuName = GetSetMenuName
    Frm.SetGetDataListStyle = LVData
    Frm.ShowDialog()
  End Sub


  Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
    ShowFrmQuickSearch()
  End Sub
  ''' <summary>
  ''' Tries every selected row, keeps going after a failed delete, and gathers the failures into one
  ''' error box. ErrStr holds the per-row summary and ErrDesc holds the row text with the exception
  ''' message. Nothing is shown when every delete succeeds.
  ''' </summary>
  Public Sub DelData()
    Dim ErrStr As String = ""
    Dim ErrDesc As String = ""
    For IndexDG As Integer = 0 To LVData.SelectedItems.Count - 1
      ' Tag.Id is resolved late-bound on the PublicShobeSaveItem that FillLst stored in the Tag.
      Dim ValueItem As Object = LVData.SelectedItems(IndexDG).Tag.Id
      Dim thisDelResult As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(ValueItem)
      If thisDelResult.Result = False Then
        ErrStr &= "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(IndexDG).Text & " وجود ندارد." & Chr(13) & Chr(10)
        ErrDesc &= "رديف " & LVData.SelectedItems(IndexDG).Text & " :" & thisDelResult.Description & Chr(13) & Chr(10)
      End If
    Next
    If ErrStr <> "" Then
      DialogDescription.Show.ErrorMsgBox(ErrDesc, True, ErrStr)
    End If
  End Sub
  ''' <summary>
  ''' Runs the DeleteShobe stored procedure for one Id. Any exception, including one from an Id that
  ''' cannot be converted to Decimal, is returned as Result False with the message in Description
  ''' instead of being thrown.
  ''' </summary>
  Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
    Dim ThisResult As New RequireClass.ResultBack.PublicResultBack
    Dim Scomm As New SqlClient.SqlCommand
    Dim Sconn As New SqlClient.SqlConnection
    Try
      Sconn.ConnectionString = ConnStr
      Scomm.CommandType = Data.CommandType.StoredProcedure
      Scomm.Connection = Sconn
      Scomm.CommandText = "DeleteShobe"
      Scomm.Parameters.Add("@Id", SqlDbType.Decimal)
      ' The string is converted to the Decimal parameter type only when the command runs, so a
      ' non-numeric Id fails inside the Try.
      Scomm.Parameters("@Id").Value = Id
      Sconn.Open()
      Scomm.ExecuteNonQuery()
      Sconn.Close()
      ThisResult.Result = True
    Catch ex As System.Exception
      ThisResult.Description = ex.Message
      ThisResult.Result = False
    Finally
      ' Closes the connection when an exception was thrown after Open succeeded, because the Close
      ' inside the Try is skipped in that case.
      If Sconn.State = ConnectionState.Open Then
        Sconn.Close()
      End If
    End Try
    Return ThisResult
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
  ''' Menu states are recalculated each time the context menu opens. In read-only mode,
  ''' ToolStripMenuItem2, ToolStripMenuItem3 and ToolStripMenuItem4 are all disabled and no
  ''' permissions are checked.
  ''' </summary>
  Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False

        Else

            Dim FormPermissions As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            ' With a selection, ToolStripMenuItem3 and ToolStripMenuItem4 are enabled first and
            ' the permission loader may then turn them off. With no selection, only
            ' ToolStripMenuItem2 is checked and the other two stay disabled.
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                FormPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                FormPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If
        End If
    End Sub
    Private Sub CreateColumn()

        LVData.Columns.Clear()
        LVData.Columns.Add("0", "رديف", 60)
        ' The row-number column gets no type descriptor, while the other two columns do, and those
        ' descriptors are what LVData.Columns hands to the quick search and report forms.
        LVData.Columns.Item("0").Tag = Nothing
        LVData.Columns.Add("1", "بانك", 100)
        Dim ColidType1 As New RequireClass.SaveItem.PublicDataTypeForColumn
        ColidType1.ColumnName = "Bank"
        ColidType1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.[String]
        ' Describes the bank column as a combo over tblBank, keyed by the Decimal Id and showing
        ' the Name field.
        ColidType1.IsCombo = True
        ColidType1.IdName = "Id"
        ColidType1.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.[Decimal]
        ColidType1.tblNameOrViewName = "tblBank"
        ColidType1.ShowCombo = "Name"
        LVData.Columns.Item("1").Tag = ColidType1

        LVData.Columns.Add("2", "نام شعبه", 90)
        Dim ColidType As New RequireClass.SaveItem.PublicDataTypeForColumn
        ColidType.ColumnName = "Name"
        ColidType.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.[String]
        LVData.Columns.Item("2").Tag = ColidType

        ' Restores the widths saved under Me.Name by the FormClosing handler.
        RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
    End Sub
    ''' <summary>
    ''' Kept between calls so that repeated quick-search requests reuse one modeless window.
    ''' </summary>
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    Private Sub ShowFrmQuickSearch()
        ' A new window gets the connection, the column descriptors, the current filter text and
        ' this form as its parent.
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.OnColumn
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.contain
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' Show throws on a window that has already been disposed, for example after the user
            ' closed it. In that case the catch block builds a fresh one with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As System.Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.OnColumn
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.contain
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSerach
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    Private Sub DisposeFrmQuickSearch()
        If (Not FrmQuickSearch Is Nothing) Then
            FrmQuickSearch.Dispose()
        End If
    End Sub
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim FrmManageDesignReport As New FrmManageDesignReport
            FrmManageDesignReport.GetSetParentObject = Me  'و پس از انتخاب گزارش, از طريق پدر شی, نام فرم و نام کنترل مورد نظر به آن فرم جهت بازگشت به کنترل مورد نظر پس فرستاده خواهد شد
            FrmManageDesignReport.TopMost = Me.TopMost
            FrmManageDesignReport.GozareshDesc1 = Me.Text
            FrmManageDesignReport.GozareshDesc2 = ""
            FrmManageDesignReport.GetSetUserName = Me.GetSetUserName
            FrmManageDesignReport.GetSetParentObject = Me
            FrmManageDesignReport.GetSetLst = LVData
            FrmManageDesignReport.CreateSumOfValue = False
            FrmManageDesignReport.FormModel = FrmManageDesignReport.Model.ListForm
            FrmManageDesignReport.ParentName = Me.Name
            FrmManageDesignReport.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' Runs after both success and error, so the cursor is reset whatever ShowDialog or the
        ' setup did.
        Me.Cursor = Cursors.Default
    End Sub

End Class
