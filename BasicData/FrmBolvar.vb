Imports WinCreatorComponent
Imports WinSearchCreator
Imports System.Data.SqlClient
Imports WinAppXml.ProjectSecurity
Imports WinAppXml.ProjectSecurity.UserPermissions.Business

Public Class FrmBolvar
    ''' <summary>
    ''' Empty until the Load handler reads it from the application's connection settings; every
    ''' query and delete on this form opens its connection with this value.
    ''' </summary>
    Dim ConnStr As String = ""

#Region "Property & Variables"
    ''' <summary>
    ''' Raw SQL condition that FillDs appends after "Where"; an empty value lists every row of the
    ''' view.
    ''' </summary>
    Dim StrSearch As String = ""
    ''' <summary>
    ''' When False, Enter and double-click in the list do nothing, so the list only serves for
    ''' browsing and editing.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem0134"
    Dim NewSalId As String = "1386"
    ''' <summary>
    ''' Record whose Id FillLst looks for on each refresh so that the matching row comes up
    ''' selected.
    ''' </summary>
    Dim SVBolvar As New RequireClass.SaveItem.PublicBolvarSaveItem

    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
    ''' <summary>
    ''' Picking mode: Enter hands the selected items back through Tag, or Nothing when no row is
    ''' selected, and closes the form.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If Not DoubleClickOrEnter Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            If Me.LVData.SelectedItems.Count > 0 Then
                Me.Tag = Me.LVData.SelectedItems
            Else
                Me.Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same hand-back as the Enter key, for a mouse double-click.
    ''' </summary>
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If Not DoubleClickOrEnter Then Exit Sub
        If Me.LVData.SelectedItems.Count > 0 Then
            Me.Tag = Me.LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            ' The setters trim, so surrounding spaces never reach the permission and report
            ' lookups that use these values.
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
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Public Property GetSetSV() As RequireClass.SaveItem.PublicBolvarSaveItem
        Get
            Return SVBolvar
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicBolvarSaveItem)
            SVBolvar = value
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

#End Region

#Region "Form"

    ''' <summary>
    ''' Saves the current column widths under the form's name; CreateColumn loads them again on the
    ''' next open.
    ''' </summary>
    Private Sub FrmBolvar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RequireClass.DesignClass.SaveWidthOFColumn(Me.LVData, Me.Name)
    End Sub
    ''' <summary>
    ''' Order matters: the connection string must be read before the first query, and the columns
    ''' must exist before their saved state is applied and the rows are added.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "معرفي بلوار")
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        RequireClass.LoadClass.LoadDesign.LoadState(Me.LVData)
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

#End Region

#Region "Fill data on lst and DataTable"
    ''' <summary>
    ''' The query runs on the form's ConnStr field, so this is only usable after Load has set it.
    ''' Returns False when FillLst reports an error.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function
    ''' <summary>
    ''' On failure the error is shown and the DataSet still comes back from the Finally block,
    ''' holding only the empty preset table, so FillLst's read of Tables(1) fails and it reports a
    ''' display error too.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim Ds As New DataSet
        Dim Dt As New DataTable
        Dim Da As New SqlDataAdapter
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            If StrSe = "" Then
                Cmd.CommandText = "Select Id,IdOstan,IdShahr,Shahr,IdMAntaghe,Mantaghe,Name,Ostan,MDate,SDate,UserName from VIEWAllBolvar"
            Else
                ' The caller's condition text is appended as given, so it must be valid SQL over
                ' the view's columns.
                Cmd.CommandText = "Select Id,IdOstan,IdShahr,Shahr,IdMAntaghe,Mantaghe,Name,Ostan,MDate,SDate,UserName from VIEWAllBolvar Where " & StrSe
            End If

            Dt.Columns.Add("Id")
            Dt.Columns.Add("IdOstan")
            Dt.Columns.Add("IdShahr")
            Dt.Columns.Add("IdMantaghe")
            Dt.Columns.Add("Shahr")
            Dt.Columns.Add("Mantaghe")
            Dt.Columns.Add("Name")
            Dt.Columns.Add("Ostan")
            Dt.Columns.Add("MDate")
            Dt.Columns.Add("SDate")
            Dt.Columns.Add("UserName")

            ' This unnamed table is added first, and Fill writes the query result into a new table
            ' of its own. That is why FillLst reads Tables(1) rather than this one.
            Ds.Tables.Add(Dt)
            Da.SelectCommand = Cmd
            Cmd.Connection = Cnn
            Cnn.Open()
            Da.Fill(Ds)
            Cnn.Close()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
        Finally
            FillDs = Ds
            ' Closes the connection when an exception skipped the Close in the Try block.
            If Not Cnn.State = ConnectionState.Closed Then Cnn.Close()
        End Try
    End Function
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            Dim b As Boolean = False
            ' Rebuilds the list from scratch, so items added earlier by other forms are replaced
            ' by the database contents.
            LVData.Items.Clear()
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim Pro As New RequireClass.SaveItem.PublicBolvarSaveItem
                Pro.Id = ds.Tables(1).Rows(i).Item("Id")
                Pro.Mantaghe.Shahr.Ostan.Id = ds.Tables(1).Rows(i).Item("IdOstan")
                Pro.Mantaghe.Shahr.Id = ds.Tables(1).Rows(i).Item("IdShahr")
                Pro.Mantaghe.Id = ds.Tables(1).Rows(i).Item("IdMantaghe")
                Pro.Name = ds.Tables(1).Rows(i).Item("Name")
                Pro.Mantaghe.Shahr.Ostan.Name = ds.Tables(1).Rows(i).Item("Ostan")
                Pro.Mantaghe.Shahr.Name = ds.Tables(1).Rows(i).Item("Shahr")
                Pro.Mantaghe.Name = ds.Tables(1).Rows(i).Item("Mantaghe")

                Dim p As New ListViewItem
                ' Row numbers are zero-padded to the digit count of the row total, so that they
                ' sort as text. For example, 120 rows gives the format {0:D3}, and the first row
                ' shows 001.
                p.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)
                ' Subitems follow the column order set in CreateColumn: row number, province,
                ' city, district, name.
                p.SubItems.Add(Pro.Mantaghe.Shahr.Ostan.Name)
                p.SubItems.Add(Pro.Mantaghe.Shahr.Name)
                p.SubItems.Add(Pro.Mantaghe.Name)
                p.SubItems.Add(Pro.Name)
                p.StateImageIndex = 0
                ' The full record rides on the item, and the edit, delete and pick paths read it
                ' from there.
                p.Tag = Pro
                p.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                p.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                Me.LVData.Items.Add(p)
                ' Only the first row whose Id matches GetSetSV is selected. The flag b stops later
                ' matches.
                If Not Me.GetSetSV Is Nothing And b = False Then
                    If Pro.Id = Me.GetSetSV.Id Then
                        p.Selected = True
                        b = True
                    End If
                End If
            Next
            ' With no match, or no GetSetSV, the first row is selected, provided the list is not
            ' empty.
            If b = False Then
                If Me.LVData.Items.Count > 0 Then
                    Me.LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات .")
            Return False
        End Try

    End Function

#End Region

#Region "Menu"

#Region "Refresh"
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the filter field that GetSetStrSerach returns, so the refresh lists every row.
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

#End Region

#Region "Edit"

    ''' <summary>
    ''' Opens one modal edit dialog per selected row, one after the other. Each dialog gets the
    ''' row's number, its record and the ListViewItem itself.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To Me.LVData.SelectedItems.Count - 1
            Dim F As New FrmEditBolvar
            F.GetSetUserName = Me.GetSetUserName
            F.GetSetRadif = Me.LVData.SelectedItems(i).Text
            F.GetSetProperties = Me.LVData.SelectedItems(i).Tag
            F.GetSetItem = Me.LVData.SelectedItems(i)
            F.ShowDialog()
            F.Dispose()
        Next
    End Sub

#End Region

#Region "New"
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim frm As New FrmNewBolvar
        frm.GetSetUserName = Me.GetSetUserName
        ' The new-record form gets the list control itself rather than a copy of its data.
        frm.GetSetLst = LVData
        frm.ShowDialog()
        frm.Dispose()
    End Sub

#End Region

#Region "Exit"
    ''' <summary>
    ''' Exit and the cancel button return the selection through Tag like a pick, but without
    ''' checking DoubleClickOrEnter.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If Me.LVData.SelectedItems.Count > 0 Then
            Me.Tag = Me.LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub

#End Region

#Region "Delete"
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' The list is refreshed whether or not the user confirmed, so deleted rows disappear and
        ' failed ones stay.
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then DelData()
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

#End Region

#Region "Search"
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim Frm As New FrmSearchBolvar
        Frm.ShowDialog()
        ' The search form returns its SQL condition in Tag. Nothing clears the filter, so the list
        ' falls back to all rows.
        If Not Frm.Tag Is Nothing Then
            GetSetStrSerach = Frm.Tag
        Else
            GetSetStrSerach = ""
        End If
        Frm.Dispose()
        RefreshData(ConnStr, GetSetStrSerach)
    End Sub

#End Region

#Region "Print"

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim F As New DynamicReport.FrmReportSelectData
        F.GetSetUserName = Me.GetSetUserName
        F.GetSetMenuName = Me.GetSetMenuName
        F.SetGetDataListStyle = Me.LVData
        F.ShowDialog()
    End Sub


#End Region

#Region "Developed Search And Find AllPatern"

#Region "Quick Search By Name"
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Call ShowFrmQuickSearch()
    End Sub

#End Region

#End Region

#End Region

#Region "Delete Function"

    ''' <summary>
    ''' Deletes each selected row on its own call, so one failure does not stop the rest. Failures
    ''' are collected, and a single message listing each failed row number with its error is shown
    ''' at the end.
    ''' </summary>
    Sub DelData()
        Dim Des As String = ""
        Dim StrDes As String = ""
        For i As Integer = 0 To Me.LVData.SelectedItems.Count - 1
            ' The Id is read late-bound from the record in the item's Tag, which FillLst sets.
            Dim Res As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(Me.LVData.SelectedItems(i).Tag.Id)
            If Res.Result = False Then
                Des &= "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & ControlChars.NewLine
                StrDes &= "رديف " & LVData.SelectedItems(i).Text & " :" & Res.Description & ControlChars.NewLine
            End If
        Next
        If Not Des = "" Then
            DialogDescription.Show.ErrorMsgBox(StrDes, True, Des)
        End If
    End Sub
    ''' <summary>
    ''' Never throws: any error, including an Id that cannot be converted to the decimal parameter,
    ''' comes back as Result False with the exception text in Description.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim Rs As New RequireClass.ResultBack.PublicResultBack
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "DeleteBolvar"
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters("@Id").Value = Id
            Cnn.Open()
            Cmd.ExecuteNonQuery()
            Cnn.Close()
            Rs.Result = True
        Catch ex As Exception
            Rs.Description = ex.Message
            Rs.Result = False
        Finally
            ExcuteDelData = Rs
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
    End Function


#End Region

#Region "Others Fucntions"
    ''' <summary>
    ''' When set, the context menu disables new, edit and delete, whatever the user's permissions.
    ''' </summary>
    Private RDOF As Boolean = False
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property

    ''' <summary>
    ''' ToolStripMenuItem2 is New, ToolStripMenuItem3 is Edit and ToolStripMenuItem4 is Delete,
    ''' going by the click handlers above.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
            Exit Sub
        End If
        Dim MfP As New MainFormPermissions

        If LVData.SelectedItems.Count > 0 Then
            ' With a selection, Edit and Delete are enabled first, and the permission call then
            ' receives them together with New.
            Me.ToolStripMenuItem4.Enabled = True
            Me.ToolStripMenuItem3.Enabled = True
            MfP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4)
        Else
            MfP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , Me.ToolStripMenuItem2)
            ' Without a selection, these are disabled after the permission call, so they stay off
            ' whatever that call does.
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
        End If
    End Sub

    Private Sub CreateColumn()
        ' Column keys "0" to "4" are used as names. Each Tag describes the matching view column:
        ' the three place columns are combo lookups showing Name by an int Id from their tables.
        ' Column 0, the row number, has no Tag.
        Me.LVData.Columns.Clear()
        Me.LVData.Columns.Add("0", "رديف", 60)
        Me.LVData.Columns("0").Tag = Nothing
        Me.LVData.Columns.Add("1", "استان", 100)
        Dim cou1 As New RequireClass.SaveItem.PublicDataTypeForColumn
        cou1.ColumnName = "Ostan"
        cou1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.varchar
        cou1.IsCombo = True
        cou1.IdName = "Id"
        cou1.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.int
        cou1.tblNameOrViewName = "tblOstan"
        cou1.ShowCombo = "Name"
        Me.LVData.Columns("1").Tag = cou1

        Me.LVData.Columns.Add("2", "شهر", 150)
        Dim cou4 As New RequireClass.SaveItem.PublicDataTypeForColumn
        cou4.ColumnName = "Shahr"
        cou4.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.varchar
        cou4.IsCombo = True
        cou4.IdName = "Id"
        cou4.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.int
        cou4.tblNameOrViewName = "tblShahr"
        cou4.ShowCombo = "Name"
        Me.LVData.Columns("2").Tag = cou4

        Me.LVData.Columns.Add("3", "منطقه", 150)
        Dim cou5 As New RequireClass.SaveItem.PublicDataTypeForColumn
        cou5.ColumnName = "Mantaghe"
        cou5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.varchar
        cou5.IsCombo = True
        cou5.IdName = "Id"
        cou5.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.int
        cou5.tblNameOrViewName = "tblMantaghe"
        cou5.ShowCombo = "Name"
        Me.LVData.Columns("3").Tag = cou5


        Me.LVData.Columns.Add("4", "نام بلوار", 150)
        Dim Cou2 As New RequireClass.SaveItem.PublicDataTypeForColumn
        Cou2.ColumnName = "Name"
        Cou2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.varchar
        Me.LVData.Columns("4").Tag = Cou2

        ''design Setting
        RequireClass.DesignClass.LoadWidthOFColumn(Me.LVData, Me.Name)
    End Sub
#Region "Searching "

#Region "Quick Searching"
#Region "Variables"
    ''' <summary>
    ''' A single quick-search window is kept per form and reused by ShowFrmQuickSearch rather than
    ''' created on every click.
    ''' </summary>
    Dim FrmQuickSearch As FrmQuickSearchByName
#End Region
#Region "Form"
    ''' <summary>
    ''' The search window gets the current filter, the connection string, this form as parent and
    ''' the list's columns, so it can search within the same data.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.DefaultMode
            FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSerach
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.AllItem
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' If the kept instance can no longer be shown, for example after it was closed and
            ' disposed, Show throws, and a fresh window is built with the same settings.
            Try
                FrmQuickSearch.Show() : FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.DefaultMode
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.AllItem
                FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSerach
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then FrmQuickSearch.Dispose()
    End Sub

#End Region

#End Region

#End Region

    ''' <summary>
    ''' Opens the report designer over the list's current rows with no grouping and no totals.
    ''' Errors are shown rather than raised.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim F As New FrmManageDesignReport
            F.GetSetParentObject = Me
            F.TopMost = Me.TopMost
            F.GozareshDesc1 = Me.Text
            F.GozareshDesc2 = ""
            F.GetSetUserName = GetSetUserName
            F.GetSetParentObject = Me
            F.GetSetLst = Me.LVData
            F.CreateSumOfValue = False
            F.FormModel = FrmManageDesignReport.Model.NoGroup_NextHeader
            F.ParentName = Me.Name
            F.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' Runs after both success and failure, so the cursor is always put back.
        Me.Cursor = Cursors.Default
    End Sub
#End Region
End Class
