Imports WinCreatorComponent.ListView
Imports RequireClass
Imports RequireClass.CssEnum.ShareCssEnum
Imports DynamicReport
Public Class FrmPersons
    'for Transfer to other Form 
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Person whose Id the list tries to preselect after each fill. FillLst compares each loaded
    ''' row's Id with this item and selects the first match. If it is set to Nothing, no match is
    ''' attempted and the first row is selected instead.
    ''' </summary>
    Dim SVPersons As New RequireClass.SaveItem.PublicPersonsSaveItem

    Public Property GetSetSV() As RequireClass.SaveItem.PublicPersonsSaveItem
        Get
            Return SVPersons
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicPersonsSaveItem)
            SVPersons = value
        End Set
    End Property
    ''' <summary>
    ''' Holds a bare condition that FillDs appends after "Where", or "" for every row. The filter
    ''' persists across refreshes, so deleting rows or reloading keeps the same filter until the
    ''' clear-filter handler empties it or a new search replaces it.
    ''' </summary>
    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property
    'Set true when this Form wants retun a result for other Form ,Vise Versa 
    Dim DoubleClickOrEnter As Boolean = False

    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    ''' <summary>
    ''' Only Enter is acted on in picker mode. Me.Tag receives the list view's SelectedItems
    ''' collection, or Nothing when no row is selected, so the caller can read Tag after the form
    ''' closes.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter Then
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
    ''' Mouse counterpart of the Enter handler, with the same Tag contract and the same close.
    ''' </summary>
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter Then
            If LVData.SelectedItems.Count > 0 Then
                Me.Tag = LVData.SelectedItems
            Else
                Me.Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Menu key passed to the permission loader in the context menu and to the report selection
    ''' form. The setter trims it.
    ''' </summary>
    Dim MenuName As String = "MenuItem012"

    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
    Dim UserName As String = ""

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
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
    ''' Pairs with LoadWidthOFColumn in CreateColumn. Widths are stored under the form's Name, so
    ''' both calls must keep using the same key.
    ''' </summary>
    Private Sub FrmPersons_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OtherClass.CallHelp(sender, Me, "معرفي اشخاص")
        ' The connection string is read before anything else because FillDs, ExcuteDelData and the
        ' quick-search form all read the ConnStr field rather than a parameter.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value

        ' Columns must exist before the saved list state is applied and before rows are added,
        ' since FillLst adds subitems by position. GetSetStrSearch and GetSetSV may have been set
        ' by the caller before Show, so the first fill is already filtered and preselected.
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSearch)

    End Sub

    ''' <summary>
    ''' Loads the rows that match StrSearch and rebuilds the list. It returns FillLst's success
    ''' flag; the ConnStr argument is not read, because FillDs uses the field.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function

    ''' <summary>
    ''' Builds and runs the person query, returning a DataSet even when something fails. On error
    ''' the message is shown and the DataSet handed back may lack the query result.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim Sqladapter As New SqlClient.SqlDataAdapter
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim SqlConn As New SqlClient.SqlConnection
        Try
            SqlConn.ConnectionString = ConnStr
            If StrSe = "" Then
                Sqlcmd.CommandText = "Select * from tblPersons"
            Else
                Sqlcmd.CommandText = "Select * from tblPersons Where " & StrSe
            End If

            ' This unnamed table is added as Tables(0), and the collection names it Table1. Fill
            ' then puts the query result in its own table named Table at index 1, which is why
            ' FillLst reads Tables(1).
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
            ds.Tables.Add(dt)
            Sqladapter.SelectCommand = Sqlcmd
            Sqlcmd.Connection = SqlConn
            SqlConn.Open()
            Sqladapter.Fill(ds)
            SqlConn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام خواندن اطلاعات .")
        Finally
            If SqlConn.State = ConnectionState.Open Then SqlConn.Close()
            ' Assigned in Finally so the caller always receives the DataSet. After a failed query
            ' it holds only the pre-added empty table, so FillLst's Tables(1) access throws and it
            ' returns False with an empty list.
            FillDs = ds
        End Try
    End Function
    ''' <summary>
    ''' Clears the list and adds one row per record. Each row carries a PublicPersonsSaveItem in its
    ''' Tag, which the edit, delete and picker paths read back. Any exception, such as a missing
    ''' table, makes it return False.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Dim itmx As ListViewItem
        Dim SaveItem As New SaveItem.PublicPersonsSaveItem
        Dim ChkSet As Boolean

        Try
            ChkSet = False
            LVData.Items.Clear()
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                SaveItem = New SaveItem.PublicPersonsSaveItem
                SaveItem.Id = ds.Tables(1).Rows(i).Item("Id")
                SaveItem.Name = ds.Tables(1).Rows(i).Item("Name")
                SaveItem.Family = Trim(ds.Tables(1).Rows(i).Item("Family"))
                SaveItem.TelNumber1 = ds.Tables(1).Rows(i).Item("TelNumber1")
                SaveItem.TelNumber2 = Trim(ds.Tables(1).Rows(i).Item("TelNumber2"))
                SaveItem.Mobil = Trim(ds.Tables(1).Rows(i).Item("Mobil"))
                SaveItem.FaxNumber = Trim(ds.Tables(1).Rows(i).Item("FaxNumber"))
                SaveItem.Address = ds.Tables(1).Rows(i).Item("Address")
                SaveItem.Description = Trim(ds.Tables(1).Rows(i).Item("Description"))
                ' FN_LN is filled only here. It is kept on the Tag object but is not shown as a
                ' column.
                SaveItem.FN_LN = SaveItem.Name + " " + SaveItem.Family

                itmx = New ListViewItem

                ' The row number is zero-padded to the digit count of the total. For example, with
                ' 125 rows the format becomes "{0:D3}", so the seventh row shows "007". The edit
                ' form receives this text as its row label.
                itmx.Text = String.Format("{0:D" & ((ds.Tables(1).Rows.Count.ToString).Length) & "}", i + 1)
                itmx.SubItems.Add(SaveItem.Name)
                itmx.SubItems.Add(SaveItem.Family)
                itmx.SubItems.Add(SaveItem.TelNumber1)
                itmx.SubItems.Add(SaveItem.TelNumber2)
                itmx.SubItems.Add(SaveItem.Mobil)
                itmx.SubItems.Add(SaveItem.FaxNumber)
                itmx.SubItems.Add(SaveItem.Address)
                itmx.SubItems.Add(SaveItem.Description)
                itmx.StateImageIndex = 0

                itmx.Tag = SaveItem

                itmx.BackColor = DesignClass.DefaultBackColorForListViewItem
                itmx.ForeColor = DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(itmx)

                ' ChkSet ensures only the first row whose Id matches GetSetSV is selected, even if
                ' several rows share that Id.
                If (GetSetSV IsNot Nothing) And (ChkSet = False) Then
                    If GetSetSV.Id = SaveItem.Id Then
                        itmx.Selected = True
                        ChkSet = True
                    End If
                End If
            Next
            ' When nothing matched the remembered person, the first row is selected so a picker
            ' caller still gets a selection. An empty list leaves nothing selected.
            If ChkSet = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Drops the current filter and reloads every person.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        StrSearch = ""
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' Opens a modal edit form for each selected row in turn. Each form gets the ListViewItem
    ''' itself plus its Tag data, and it is disposed before the next one opens. The list is not
    ''' reloaded afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Edt As New FrmEditPersons
            Edt.GetSetUserName = Me.GetSetUserName
            Edt.GetSetRadif = LVData.SelectedItems(i).Text
            Edt.GetSetInfo = DirectCast(LVData.SelectedItems(i).Tag, SaveItem.PublicPersonsSaveItem)

            Edt.GetSetItem = LVData.SelectedItems(i)
            Edt.ShowDialog()
            Edt.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The new-person form receives the list view itself rather than a copy. The list is not
    ''' refreshed here after the form closes.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim newPersonsForm As New FrmNewPersons
        newPersonsForm.GetSetLst = LVData
        newPersonsForm.GetSetUserName = Me.GetSetUserName
        newPersonsForm.ShowDialog()
        newPersonsForm.Dispose()
    End Sub

    ''' <summary>
    ''' Also wired to BtnCancle. Unlike the Enter and double-click handlers, it returns the
    ''' selection in Tag whether or not picker mode is on.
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
    ''' The delete command only deletes when the user answers OK. The list is refreshed either way,
    ''' so rows removed by the stored procedure disappear and failed rows stay.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = System.Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim Fs As New FrmSearchPersons
        Fs.ShowDialog()

        ' A Nothing Tag from the search form means no search was chosen, and the current filter is
        ' kept. Otherwise the returned text becomes the new WHERE condition for this and later
        ' refreshes.
        If Fs.Tag IsNot Nothing Then
            GetSetStrSearch = CStr(Fs.Tag)
            RefreshData(ConnStr, GetSetStrSearch)
        End If
        Fs.Dispose()
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click

        ' The report form receives the list view, so its rows and column Tags define the report
        ' data. The dialog is not disposed after closing.
        Dim frmReportData As New FrmReportSelectData
        frmReportData.GetSetUserName = Me.GetSetUserName
        frmReportData.GetSetMenuName = Me.GetSetMenuName
        frmReportData.SetGetDataListStyle = LVData

        frmReportData.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' Tries to delete every selected row, one stored-procedure call each, and keeps going past
    ''' failures. Failed rows are gathered into two texts and shown in one error box after the loop.
    ''' Tag.Id is read late-bound from the PublicPersonsSaveItem placed by FillLst.
    ''' </summary>
    Public Sub DelData()
        Dim ResultBack As RequireClass.ResultBack.PublicResultBack
        Dim StrResult As String = ""
        Dim StrHead As String = ""

        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            ResultBack = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
            If ResultBack.Result = False Then
                StrResult &= "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                StrHead &= "رديف " & LVData.SelectedItems(i).Text & " :" & ResultBack.Description & vbCrLf
            End If
        Next
        If StrResult <> "" Then
            DialogDescription.Show.ErrorMsgBox(StrHead, True, StrResult)
        End If
    End Sub
    ''' <summary>
    ''' Runs the DeletePersons stored procedure for one Id. Instead of throwing, it returns a
    ''' PublicResultBack: Result is True on success, or False with the exception message in
    ''' Description.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBack
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim SqlConn As New SqlClient.SqlConnection
        Try

            SqlConn.ConnectionString = ConnStr
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Connection = SqlConn
            SqlCmd.CommandText = "DeletePersons"

            ' The Id comes in as a string and is sent as a Decimal parameter. The provider
            ' converts it when the command runs, so a non-numeric Id surfaces as a failure result.
            SqlCmd.Parameters.Add("@Id", SqlDbType.Decimal)
            SqlCmd.Parameters("@Id").Value = Id

            SqlConn.Open()

            SqlCmd.ExecuteNonQuery()
            SqlConn.Close()

            ResultBack.Result = True
        Catch ex As Exception
            ResultBack.Description = ex.Message
            ResultBack.Result = False
        Finally
            ' The return value is set in Finally so both the success and the catch path hand back
            ' the same object.
            ExcuteDelData = ResultBack
            If SqlConn.State = ConnectionState.Open Then SqlConn.Close()
        End Try
    End Function
    ''' <summary>
    ''' When True, the context menu disables the new, edit and delete commands no matter what the
    ''' user's permissions are.
    ''' </summary>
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
    ''' Recomputes the command states each time the menu opens. With a selection, edit and delete
    ''' are enabled first, so the permission loader can turn them off again. Without one, they are
    ''' disabled after the loader runs, so a permission cannot re-enable them on an empty selection.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        Else
            Dim MFP As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                MFP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                MFP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , ToolStripMenuItem2)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Column keys "0" to "8" match the order in which FillLst adds text and subitems. Each data
    ''' column's Tag is a PublicDataTypeForColumn naming its tblPersons field. The quick-search and
    ''' report forms receive these columns. Column 0 holds only the row number, so its Tag stays
    ''' Nothing.
    ''' </summary>
    Private Sub CreateColumn()
        LVData.Columns.Clear()
        LVData.Columns.Add("0", "رديف", 60)
        LVData.Columns("0").Tag = Nothing
        LVData.Columns.Add("1", "نام", 90)
        Dim datatype1 As New SaveItem.PublicDataTypeForColumn
        datatype1.ColumnName = "Name"
        datatype1.DataType = DataType.Text
        LVData.Columns("1").Tag = datatype1

        LVData.Columns.Add("2", "نام خانوادگي", 139)
        Dim datatype2 As New SaveItem.PublicDataTypeForColumn
        datatype2.ColumnName = "Family"
        datatype2.DataType = DataType.Text
        LVData.Columns("2").Tag = datatype2

        LVData.Columns.Add("3", "تلفن1", 100)
        Dim datatype3 As New SaveItem.PublicDataTypeForColumn
        datatype3.ColumnName = "TelNumber1"
        datatype3.DataType = DataType.Text
        LVData.Columns("3").Tag = datatype3

        LVData.Columns.Add("4", "تلفن2", 100)

        Dim datatype4 As New SaveItem.PublicDataTypeForColumn
        datatype4.ColumnName = "TelNumber2"
        datatype4.DataType = DataType.Text
        LVData.Columns("4").Tag = datatype4

        LVData.Columns.Add("5", "همراه", 100)
        Dim datatype5 As New SaveItem.PublicDataTypeForColumn
        datatype5.ColumnName = "Mobil"
        datatype5.DataType = DataType.Text
        LVData.Columns("5").Tag = datatype5


        LVData.Columns.Add("6", "فاكس", 100)
        Dim datatype6 As New SaveItem.PublicDataTypeForColumn
        datatype6.ColumnName = "FaxNumber"
        datatype6.DataType = DataType.Text
        LVData.Columns("6").Tag = datatype6

        LVData.Columns.Add("7", "آدرس", 100)
        Dim datatype7 As New SaveItem.PublicDataTypeForColumn
        datatype7.ColumnName = "Address"
        datatype7.DataType = DataType.Text
        LVData.Columns("7").Tag = datatype7

        LVData.Columns.Add("8", "شرح", 245)
        Dim datatype8 As New SaveItem.PublicDataTypeForColumn
        datatype8.ColumnName = "Description"
        datatype8.DataType = DataType.Text
        LVData.Columns("8").Tag = datatype8

        ' Saved widths are applied only after all columns exist, overriding the default widths
        ' above.
        DesignClass.LoadWidthOFColumn(LVData, Me.Name)

    End Sub

    ''' <summary>
    ''' A single quick-search window is kept per list form and shown without blocking the form. It
    ''' gets the current filter, the connection string, the columns and this form as parent.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = Nothing
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Active
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' Showing the kept instance can throw, for example after the user closed it and it was
            ' disposed. In that case a fresh window is built with the same settings and kept in
            ' its place.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = Nothing
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Active
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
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

    ''' <summary>
    ''' Opens the report designer for the rows currently in the list. Any error is shown in a
    ''' message box. The cursor is reset afterwards on both paths.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim FrmReportDesigner As New FrmManageDesignReport
            FrmReportDesigner.GetSetParentObject = Me
            FrmReportDesigner.TopMost = Me.TopMost
            FrmReportDesigner.GozareshDesc1 = Me.Text
            FrmReportDesigner.GozareshDesc2 = ""
            FrmReportDesigner.GetSetUserName = Me.GetSetUserName
            FrmReportDesigner.GetSetParentObject = Me
            FrmReportDesigner.GetSetLst = Me.LVData
            FrmReportDesigner.CreateSumOfValue = False
            FrmReportDesigner.FormModel = FrmManageDesignReport.Model.MyListView
            FrmReportDesigner.ParentName = Me.Name
            FrmReportDesigner.ShowDialog()


        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
