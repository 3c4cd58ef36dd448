' Shows facility records in the LVData list and lets the user add, edit, delete, filter, print and
' design reports for them. On load it reads the connection string, builds three columns, restores
' the saved layout, and fills the list through RefreshData and FillLst. Each row's Tag holds a
' PublicFacilitySaveItem, and the row whose Id matches GetSetSV is preselected. When
' ISDoubleClickOrEnter is set, the form works as a picker: Enter, double-click, Cancel or menu
' item 5 put the selected items in Me.Tag and close the form, and the caller reads Tag.
' ReadOnlyForm and the user's permissions decide which context-menu items are enabled each time
' the menu opens.
Imports WinAppXml.ProjectSecurity.UserPermissions.Business
Imports DialogDescription
Imports WinAppXml
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports WinSearchCreator

Public Class FrmFacility
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Item to preselect after each fill; it is matched by Id. It starts as a new instance, so it
    ''' is Nothing only if a caller assigns Nothing.
    ''' </summary>
    Dim SVFacility As RequireClass.SaveItem.PublicFacilitySaveItem = New RequireClass.SaveItem.PublicFacilitySaveItem
    ''' <summary>
    ''' Passed unchanged to FrmNewFacility when adding.
    ''' </summary>
    Dim OnlyList As Boolean = False
    ''' <summary>
    ''' Picker mode switch: when False, Enter and double-click on the list do nothing.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    ''' <summary>
    ''' Menu key used for permission lookups in the context menu and handed to the print form.
    ''' </summary>
    Dim MenuName As String = "MenuItem0181"
    Dim NewSalId As String = "1386"
    Dim RDOF As Boolean = False '("ReadOnlyForm")
    ''' <summary>
    ''' Kept between calls so a repeated quick search reuses the same window instead of opening a
    ''' new one each time.
    ''' </summary>
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName

    Public Property GetSetSV() As RequireClass.SaveItem.PublicFacilitySaveItem
        Get
            Return SVFacility
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicFacilitySaveItem)
            SVFacility = value
        End Set
    End Property

    Public Property GetSetOnlyList() As Boolean
        Get
            Return OnlyList
        End Get
        Set(ByVal value As Boolean)
            ' Trim turns the Boolean into its text and the assignment converts it back, so the
            ' stored value equals the one passed.
            OnlyList = Trim(value)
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

    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Tag to Nothing when nothing is selected tells the caller that no choice was made;
    ''' the form closes either way.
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

    ''' <summary>
    ''' Same picker behaviour as the Enter key handler.
    ''' </summary>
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

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property

    Private Sub FrmFacility_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores column widths under the form's name; CreateColumn reads them back through
        ' LoadWidthOFColumn on the next load.
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    ''' <summary>
    ''' Order matters: ConnStr must be set before RefreshData, and the columns must exist before
    ''' LoadState and before rows add their subitems.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "امكانات")
        ConnStr = (New ProjectSecurity.ConfigConnection()).GetSettings.AppSettings.ConnectionString.Value()
        CreateColumn()
        RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

    ''' <summary>
    ''' Both parameters have no type, so they are Object and are passed on late-bound. The result is
    ''' FillLst's success flag.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr, ByVal StrSearch) As Boolean
        Return FillLst((New RequireClass.LoadClass.LoadDSTable.FillDs).FillDsFacility(ConnStr, StrSearch, False))
    End Function

    ''' <summary>
    ''' Reads rows from table index 1 of the dataset; each row needs Id, Name and TypeFacility
    ''' columns.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Dim i As Integer

        Try

            LVData.Items.Clear()
            Dim Call_Select As Boolean = False

            ' A Nothing dataset, a missing second table or a bad column value raises an exception
            ' here. The Catch shows an error box and returns False, leaving the list cleared.
            For i = 0 To ds.Tables(1).Rows.Count - 1

                Dim SV As RequireClass.SaveItem.PublicFacilitySaveItem = New RequireClass.SaveItem.PublicFacilitySaveItem

                SV.Id = ds.Tables(1).Rows(i).Item("Id")
                SV.Name = CStr(ds.Tables(1).Rows(i).Item("Name"))

                SV.TypeFacility = ds.Tables(1).Rows(i).Item("TypeFacility")

                Dim lvi As ListViewItem = New ListViewItem

                ' Pads the row number to the digit count of the total. For example, 120 rows gives
                ' format D3, so the first row shows 001 and the last shows 120.
                lvi.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)

                lvi.SubItems.Add(SV.Name)
                ' Type 1 and type 2 get their own labels. Any other value adds no third subitem,
                ' so that cell stays blank.
                If SV.TypeFacility = 1 Then
                    lvi.SubItems.Add("انتخابي")
                ElseIf SV.TypeFacility = 2 Then
                    lvi.SubItems.Add("ليستي")
                End If

                lvi.StateImageIndex = 0
                lvi.Tag = SV
                lvi.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                lvi.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem

                LVData.Items.Add(lvi)

                ' Call_Select ensures only the first row with a matching Id is selected. The Id
                ' comparison sits in a nested If, so it runs only when GetSetSV is not Nothing.
                If Not GetSetSV Is Nothing And Call_Select = False Then
                    If GetSetSV.Id = SV.Id Then
                        lvi.Selected = True
                        Call_Select = True
                    End If
                End If

            Next

            ' Falls back to the first row when no Id matched, so a non-empty list always starts
            ' with a selection.
            If Call_Select = False Then
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If

            Return True

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
            Return False
        End Try

    End Function

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the filter and reloads every record.
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

    ''' <summary>
    ''' Opens one modal edit dialog per selected row, in selection order. Each dialog gets the row
    ''' number text, the Tag item and the ListViewItem itself. No reload follows here.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click

        Dim i As Integer
        For i = 0 To LVData.SelectedItems.Count - 1
            Dim FormEdit As FrmEditFacility = New FrmEditFacility
            FormEdit.GetSetUserName = Me.GetSetUserName
            FormEdit.GetSetRadif = LVData.SelectedItems(i).Text
            FormEdit.GetSetInfo = LVData.SelectedItems(i).Tag
            FormEdit.GetSetItem = LVData.SelectedItems(i)
            FormEdit.ShowDialog()
            FormEdit.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The add form receives LVData itself; this handler does not reload the list afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FrmNew_Q As FrmNewFacility = New FrmNewFacility
        FrmNew_Q.GetSetUserName = Me.GetSetUserName
        FrmNew_Q.GetSetOnlyList = OnlyList
        FrmNew_Q.GetSetLst = LVData
        FrmNew_Q.ShowDialog()
        FrmNew_Q.Dispose()
    End Sub

    ''' <summary>
    ''' Cancel also returns the current selection rather than clearing Tag, so the caller gets
    ''' whatever rows are selected.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(
ByVal sender As System.Object,
ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' The list is reloaded even when the user declines the deletion.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim result As DialogResult = DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False)
        If result = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

    ''' <summary>
    ''' The search dialog returns its filter text in Tag. A Nothing Tag clears the filter, so
    ''' closing the dialog without a choice shows all records.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmS_held As FrmSearchFacility = New FrmSearchFacility
        FrmS_held.ShowDialog()
        If Not FrmS_held.Tag Is Nothing Then
            GetSetStrSerach = CStr(FrmS_held.Tag)
        Else
            GetSetStrSerach = ""
        End If
        FrmS_held.Dispose()
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

    ''' <summary>
    ''' The print form builds its data from LVData's current rows and columns, including any active
    ''' filter.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FrmPrint As New DynamicReport.FrmReportSelectData
        FrmPrint.GetSetUserName = GetSetUserName
        FrmPrint.GetSetMenuName = GetSetMenuName
        FrmPrint.SetGetDataListStyle = LVData
        FrmPrint.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' Deletes each selected row by the Id in its Tag and collects failures as it goes. Successes
    ''' are silent, and one error box lists all failed rows at the end. Rows disappear from the list
    ''' only when the caller reloads it.
    ''' </summary>
    Public Sub DelData()
        Dim ms As String = ""
        Dim msA As String = ""
        Dim i As Integer
        For i = 0 To LVData.SelectedItems.Count - 1
            ' Tag is Object, so .Id is resolved late-bound at run time.
            Dim ResultBack As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
            If ResultBack.Result = False Then
                ms &= "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                msA &= "رديف " & LVData.SelectedItems(i).Text & " :" & ResultBack.Description & vbCrLf
            End If
        Next
        If ms <> "" Then
            DialogDescription.Show.ErrorMsgBox(msA, True, ms)
        End If
    End Sub

    ''' <summary>
    ''' Runs the DeleteFacility stored procedure for one Id. It returns Result True on success, or
    ''' Result False with the exception message on any failure. A non-numeric Id fails when the
    ''' string is converted for the Decimal parameter and ends up in the Catch.
    ''' </summary>
    Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim BackMessage As RequireClass.ResultBack.PublicResultBack = New RequireClass.ResultBack.PublicResultBack
        'On Local Machin
        Dim MySqlCommand As SqlCommand = New SqlCommand
        Dim Conn As SqlConnection = New SqlConnection
        'Open connection
        Try

            Conn.ConnectionString = ConnStr
            MySqlCommand.CommandType = CommandType.StoredProcedure
            MySqlCommand.Connection = Conn

            'Set Command text
            MySqlCommand.CommandText = "DeleteFacility"
            MySqlCommand.Parameters.Add("@Id", SqlDbType.Decimal)
            MySqlCommand.Parameters("@Id").Value = Id

            'Open Connection
            Conn.Open()
            'Execute Storeprocedure
            MySqlCommand.ExecuteNonQuery()
            'Close Connection
            Conn.Close()

            BackMessage.Result = True

        Catch myError As System.Exception
            BackMessage.Description = myError.Message
            BackMessage.Result = False
        Finally
            ' Closes the connection when an exception occurred after Open, because the Close
            ' inside Try was skipped.
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try
        Return BackMessage
    End Function

    'Notic:this value is effected by out side form
    'sometimes,Permission of the form in CONTEXT menu 
    'is read/only. we get value from out side form for it
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal Value As Boolean)
            RDOF = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs each time the menu opens, so enabled states follow the current selection. Item 2 adds,
    ''' item 3 edits and item 4 deletes.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        Else
            Dim readWrite As New MainFormPermissions

            ' Edit and delete are first enabled for a selection, then the permission call may
            ' switch them off. Without a selection only the add item is checked against
            ' permissions.
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                readWrite.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else

                readWrite.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , ToolStripMenuItem2)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False

            End If
        End If

    End Sub

    ''' <summary>
    ''' Columns are keyed 0, 1 and 2. The Tag of each data column carries its database column name
    ''' and data type. The row-number column's Tag is Nothing.
    ''' </summary>
    Private Sub CreateColumn()
        LVData.Columns.Clear()
        LVData.Columns.Add("0", "رديف", 60)
        LVData.Columns("0").Tag = Nothing
        LVData.Columns.Add("1", "نام", 200)
        LVData.Columns("1").Tag = New RequireClass.SaveItem.PublicDataTypeForColumn With {.ColumnName = "Name", .DataType = RequireClass.CssEnum.ShareCssEnum.DataType.string}
        LVData.Columns.Add("2", "ماهيت نمايشي", 100)
        LVData.Columns("2").Tag = New RequireClass.SaveItem.PublicDataTypeForColumn With {.ColumnName = "TypeFacility", .DataType = RequireClass.CssEnum.ShareCssEnum.DataType.number}

        ' Widths can only be applied after the columns exist.
        RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
    End Sub

    ''' <summary>
    ''' The first call creates and configures the quick-search window. Later calls show and focus
    ''' the existing window. If that throws, for example because the window was closed and disposed,
    ''' a new one is built with the same settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName

            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.Both
            ' The current filter is copied only when the window is created; later filter changes
            ' do not reach an existing window.
            FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSerach
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Specific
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
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.Both
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Specific
                FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSerach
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

    ''' <summary>
    ''' The report designer gets the list and the form's title. Errors are reported in a message
    ''' box, and the cursor is reset to the default afterwards in either case.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim frmDesignReport As New FrmManageDesignReport
            frmDesignReport.GetSetParentObject() = Me
            frmDesignReport.TopMost = Me.TopMost
            frmDesignReport.GozareshDesc1 = Me.Text
            frmDesignReport.GozareshDesc2 = ""
            frmDesignReport.GetSetUserName() = Me.GetSetUserName
            frmDesignReport.GetSetParentObject = Me
            frmDesignReport.GetSetLst = Me.LVData
            frmDesignReport.CreateSumOfValue = False
            frmDesignReport.FormModel = FrmManageDesignReport.Model.FormGrid
            frmDesignReport.ParentName = Me.Name
            frmDesignReport.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
