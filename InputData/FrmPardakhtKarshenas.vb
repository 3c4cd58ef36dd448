Imports RequireClass
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Imports RequireClass.LoadClass
Imports RequireClass.OtherClass
Imports RequireClass.DesignClass
Imports DialogDescription.Show
Imports WinSearchCreator

''' <summary>
''' Shows the payment records from VIEW_PardakhtKarshenas that fall inside one fiscal year in the
''' LVData list, and lets the user filter, add, delete, report on and, in picker mode, choose them.
''' On load it reads the connection string, builds the columns and restores their layout, then calls
''' RefreshData, which runs FillDs (a query limited to the year's date range plus the current
''' filter) and passes the result to FillLst to build the rows. Every filter change, deletion and
''' search goes back through RefreshData with GetSetStrSearch, so that property holds the shared
''' filter state. Callers should set the year id, the user name and optionally the record to
''' reselect before the form loads, because loading queries at once.
''' </summary>
Public Class FrmPardakhtKarshenas

    Dim ConnStr As String = ""
    ''' <summary>
    ''' Default WHERE fragment that limits the view to one operation kind; the first menu item
    ''' restores exactly this text, and any filter from the search builder replaces it entirely.
    ''' </summary>
    Dim StrSearch As String = "IdOperation= '" & RequireClass.ArrOfOperationSoftWare(10).Id & "' "
    ''' <summary>
    ''' Scratch record filled by ActiveUserEditor while checking who last edited a row; it is shared
    ''' across calls, so it holds the last checked row.
    ''' </summary>
    Dim Svitem As New RequireClass.SaveItem.PublicPardakhtKarshenasSaveItem
    ''' <summary>
    ''' Record a caller can hand in so that FillLst reselects the row with the same Id after each
    ''' refresh.
    ''' </summary>
    Dim SVPardakhtKarshenas As New RequireClass.SaveItem.PublicPardakhtKarshenasSaveItem
    ''' <summary>
    ''' Fiscal-year id used by FillDs to load the year's start and end days; with no valid year the
    ''' query is never run.
    ''' </summary>
    Dim NewSalId As String = ""
    ''' <summary>
    ''' Picker mode: when true, Enter or a double click returns the selection through Me.Tag and
    ''' closes the form.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    ''' <summary>
    ''' Menu key passed to the permission loader and to the dynamic report form.
    ''' </summary>
    Dim MenuName As String = "MenuItem0348"
    ''' <summary>
    ''' When true, the context menu keeps the add and delete items disabled regardless of user
    ''' permissions.
    ''' </summary>
    Dim RDOF As Boolean = False

    ''' <summary>
    ''' The setters for year id, menu name and user name trim their input, so stray spaces cannot
    ''' break the later id lookup or the editor-name comparison; the search filter is stored as
    ''' given.
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
        Get
            Return NewSalId
        End Get
    End Property

    Public Property GetSetSV() As RequireClass.SaveItem.PublicPardakhtKarshenasSaveItem
        Set(ByVal value As RequireClass.SaveItem.PublicPardakhtKarshenasSaveItem)
            SVPardakhtKarshenas = value
        End Set
        Get
            Return SVPardakhtKarshenas
        End Get
    End Property

    Public Property GetSetStrSearch() As String
        Set(ByVal value As String)
            StrSearch = value
        End Set
        Get
            Return StrSearch
        End Get
    End Property

    Public Property ISDoubleClickOrEnter() As Boolean
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
        Get
            Return DoubleClickOrEnter
        End Get
    End Property

    ''' <summary>
    ''' In picker mode the caller reads Me.Tag after the form closes: it holds the selected items,
    ''' or Nothing if Enter was pressed with no selection.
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

    Public Property GetSetMenuName() As String
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
        Get
            Return MenuName
        End Get
    End Property

    Public Property GetSetUserName() As String
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
        Get
            Return UserName
        End Get
    End Property

    ''' <summary>
    ''' Column widths are saved under the form name here and read back at the end of CreateColumn,
    ''' so the two keys must stay the same.
    ''' </summary>
    Private Sub FrmPardakhtKarshenas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    ''' <summary>
    ''' Order matters: the connection string must be set before any query, and the columns must
    ''' exist before their layout is restored and rows are added.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "پرداخت به كارشناس")
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        LoadDesign.LoadState(LVData)
        RefreshData(GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' Returns False when the query or the list fill fails; when FillDs yields Nothing, FillLst
    ''' fails quietly without a second message.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function

    ''' <summary>
    ''' The query result is read from Tables(1) elsewhere, because an empty table is added to the
    ''' DataSet first and the adapter fills a new table after it.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As Data.DataSet
        Dim Ds As New Data.DataSet
        Dim Dt As New DataTable
        Dim command As New SqlClient.SqlCommand
        Dim Connection As New SqlClient.SqlConnection
        Dim Da As New SqlClient.SqlDataAdapter
        Try
            Connection.ConnectionString = ConnStr
            Dim Condition As String = ""
            Dim R As PublicResultBackProfessional
            Dim SV As New PublicSalSaveItem
            ' The year is looked up on every call, so a wrong or empty year id stops every refresh
            ' and also every delete check that goes through this method.
            R = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
            If R.Result = True AndAlso R.ResultError = False Then
                SV = R.Obj
                ' Both year bounds are converted with miladi before being compared with SanadDate,
                ' so the view's column is compared in that calendar rather than the shamsi form
                ' shown in the list.
                Condition = " SanadDate >= '" & New RequireClass.ClassDateTime().miladi(SV.StartDay) & "' And SanadDate <='" & New RequireClass.ClassDateTime().miladi(SV.EndDay) & "'"
                ' An empty filter gives just the year range; otherwise the caller's fragment is
                ' ANDed with it inside separate parentheses, so an OR in the fragment cannot
                ' escape the year limit.
                If StrSe = "" Then
                    command.CommandText = "Select * from VIEW_PardakhtKarshenas Where (" & Condition & ") "
                Else
                    command.CommandText = "Select * from VIEW_PardakhtKarshenas Where (" & StrSe & ") And (" & Condition & ") "
                End If
                Ds.Tables.Add(Dt)
                Da.SelectCommand = command
                command.Connection = Connection
                Connection.Open()
                Da.Fill(Ds)
                Connection.Close()
                Return Ds
            Else
                ' When the year cannot be loaded, a message is shown and the function ends without
                ' an explicit return, so the caller receives Nothing.
                ErrorMsgBox(CStr(Err.Number) & ":" & Err.Description, False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            ' Closes the connection if an exception left it open; the normal path has already
            ' closed it.
            If Connection.State = ConnectionState.Open Then
                Connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the whole list from the second table of the DataSet, storing each row's record in
    ''' the item's Tag so that delete and the other forms can read it back.
    ''' </summary>
    Private Function FillLst(ByVal ds As Data.DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim ExistSelected As Boolean = False
            ' With ds Nothing this line throws; the catch below then shows no message because ds
            ' is Nothing, and the function returns False.
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim SV As New RequireClass.SaveItem.PublicPardakhtKarshenasSaveItem
                SV.Id = ds.Tables(1).Rows(i).Item("Id")
                SV.Cashier.Id = ds.Tables(1).Rows(i).Item("IdCashier")
                SV.Cashier.FN_LN = ds.Tables(1).Rows(i).Item("Cashier")
                SV.PriceDaryafti = ds.Tables(1).Rows(i).Item("Bestankar")
                SV.DateSabt = ds.Tables(1).Rows(i).Item("SanadDate")
                SV.Description = ds.Tables(1).Rows(i).Item("Description")
                ' The editor column may be NULL, which is kept as DBNull so the display and
                ' ActiveUserEditor can tell "never edited" from a name.
                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) Then
                    SV.UserEditor = System.DBNull.Value
                Else
                    SV.UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If

                ' Each link to a source transaction is nullable; NULL becomes Nothing so the
                ' checks below can tell which kind of transaction the payment belongs to.
                If IsDBNull(ds.Tables(1).Rows(i).Item("IdSabteMelk")) Then
                    SV.IdSabteMelk = Nothing
                Else
                    SV.IdSabteMelk = ds.Tables(1).Rows(i).Item("IdSabteMelk")
                End If

                If IsDBNull(ds.Tables(1).Rows(i).Item("IdSabteChangeMelk")) Then
                    SV.IdSabteChangeMelk = Nothing
                Else
                    SV.IdSabteChangeMelk = ds.Tables(1).Rows(i).Item("IdSabteChangeMelk")
                End If

                If IsDBNull(ds.Tables(1).Rows(i).Item("IdSabtePhone")) Then
                    SV.IdSabtePhone = Nothing
                Else
                    SV.IdSabtePhone = ds.Tables(1).Rows(i).Item("IdSabtePhone")
                End If

                If IsDBNull(ds.Tables(1).Rows(i).Item("IdSabteVam")) Then
                    SV.IdSabteVam = Nothing
                Else
                    SV.IdSabteVam = ds.Tables(1).Rows(i).Item("IdSabteVam")
                End If

                If IsDBNull(ds.Tables(1).Rows(i).Item("IdSabteSarGhofli")) Then
                    SV.IdSabteSarGhofli = Nothing
                Else
                    SV.IdSabteSarGhofli = ds.Tables(1).Rows(i).Item("IdSabteSarGhofli")
                End If

                If IsDBNull(ds.Tables(1).Rows(i).Item("IdSabtePishForoosh")) Then
                    SV.IdSabtePishForoosh = Nothing
                Else
                    SV.IdSabtePishForoosh = ds.Tables(1).Rows(i).Item("IdSabtePishForoosh")
                End If

                If IsDBNull(ds.Tables(1).Rows(i).Item("IdSabteRahnEjare")) Then
                    SV.IdSabteRahnEjare = Nothing
                Else
                    SV.IdSabteRahnEjare = ds.Tables(1).Rows(i).Item("IdSabteRahnEjare")
                End If

                ' The checks run in a fixed order and each overwrites the last, so if a row links
                ' to more than one transaction the last match (rahn and ejare) sets the type and
                ' id; a row with none leaves both unset.
                If SV.IdSabteMelk <> Nothing Then
                    SV.MoameleType = "فروش ملك"
                    SV.MoameleId = SV.IdSabteMelk
                End If

                If SV.IdSabteChangeMelk <> Nothing Then
                    SV.MoameleType = "تعويض ملك"
                    SV.MoameleId = SV.IdSabteChangeMelk
                End If

                If SV.IdSabtePhone <> Nothing Then
                    SV.MoameleType = "فروش تلفن"
                    SV.MoameleId = SV.IdSabtePhone
                End If

                If SV.IdSabteVam <> Nothing Then
                    SV.MoameleType = "فروش وام"
                    SV.MoameleId = SV.IdSabteVam
                End If

                If SV.IdSabteSarGhofli <> Nothing Then
                    SV.MoameleType = "فروش سرقفلي"
                    SV.MoameleId = SV.IdSabteSarGhofli
                End If

                If SV.IdSabtePishForoosh <> Nothing Then
                    SV.MoameleType = "پيش فروش"
                    SV.MoameleId = SV.IdSabtePishForoosh
                End If

                If SV.IdSabteRahnEjare <> Nothing Then
                    SV.MoameleType = "رهن و اجاره"
                    SV.MoameleId = SV.IdSabteRahnEjare
                End If

                Dim lvi As New ListViewItem
                ' Row numbers are zero-padded to the digit count of the total: with 125 rows the
                ' format is "{0:D3}", so the seventh row shows "007" and the text sorts in numeric
                ' order.
                lvi.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)
                lvi.SubItems.Add(SV.Id)
                lvi.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(SV.DateSabt))
                lvi.SubItems.Add(SV.Cashier.FN_LN)
                lvi.SubItems.Add(SV.MoameleType)
                lvi.SubItems.Add(SV.PriceDaryafti)
                lvi.SubItems.Add(SV.Description)
                ' A NULL editor is shown as an empty cell, since a DBNull value cannot be added as
                ' sub-item text.
                If SV.UserEditor IsNot System.DBNull.Value Then
                    lvi.SubItems.Add(SV.UserEditor)
                Else
                    lvi.SubItems.Add("")
                End If
                lvi.StateImageIndex = 0
                lvi.Tag = SV
                lvi.BackColor = DefaultBackColorForListViewItem
                lvi.ForeColor = DefaultForeColorForListViewItem
                LVData.Items.Add(lvi)

                ' Only the first row whose Id matches the record handed in is selected; later
                ' matches are ignored.
                If GetSetSV IsNot Nothing And ExistSelected = False Then
                    If GetSetSV.Id = SV.Id Then
                        lvi.Selected = True
                        ExistSelected = True
                    End If
                End If
            Next

            ' If nothing matched, the first row is selected so there is always a current row when
            ' the list is not empty.
            If ExistSelected = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items.Item(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            If ds IsNot Nothing Then
                ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            End If
            Return False
        End Try
    End Function

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Resets the filter to the default operation clause and reloads, dropping any search
        ' applied earlier.
        GetSetStrSearch = "IdOperation= '" & RequireClass.ArrOfOperationSoftWare(10).Id & "' "
        RefreshData(GetSetStrSearch)
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' The add dialog receives LVData itself, so any list update after adding is up to that
        ' form; nothing is refreshed here.
        Dim Frm As New FrmNewPardakhtKarshenas
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared by the menu item and the button: both hand the selection back through Me.Tag the same
    ''' way picker mode does, then close.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' The list is reloaded even when the user declines, so it also picks up changes made
        ' elsewhere.
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(GetSetStrSearch)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' The search builder receives the column list with the tags set in CreateColumn; if it
        ' returns a fragment in its Tag, that fragment replaces the whole current filter.
        Dim Frm As New FrmSearchCreator
        Frm.GetSetListColumn_PublicDataTypeForColumn = New LoadClass.FillClass().FillArrByLstColumn(LVData)
        Frm.ShowDialog()
        If Not Frm.Tag Is Nothing Then
            GetSetStrSearch = CStr(Frm.Tag)
            RefreshData(GetSetStrSearch)
        End If
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ' The report form takes the list itself as its data and style source, plus the user and
        ' menu name.
        Dim Frm As New DynamicReport.FrmReportSelectData
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetMenuName = GetSetMenuName
        Frm.SetGetDataListStyle = LVData
        Frm.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' Processes each selected row on its own and collects failures instead of stopping, so one
    ''' locked row does not block the rest.
    ''' </summary>
    Sub DelData()
        Dim ErrMsg As String = ""
        Dim DateGhati As String
        Dim str As String = ""
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim R As PublicResultBackProfessional

            ' The finalized date is fetched again for every selected row.
            R = New FindItem().FindUserEditorForDateGhati(ConnStr)
            If R.Result = True And R.ResultError = False Then
                DateGhati = CStr(R.Obj.DateGhati)
            End If

            ' Only rows whose shamsi date sorts after the finalized date are deleted; the two are
            ' compared as strings, so both must use the same fixed-width date format for this to
            ' hold. Older rows only trigger an information message.
            If DateGhati < New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems.Item(i).Tag.DateSabt) = True Then
                Dim Res1 As PublicResultBack
                Res1 = Me.ExcuteDelData(LVData.SelectedItems.Item(i).Tag.Id)
                If Res1.Result = False Then
                    ' ErrMsg collects one headline per failed row and str collects the matching
                    ' reasons; they are shown together once, after the loop.
                    ErrMsg = ErrMsg & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems.Item(i).Text & " وجود ندارد." & vbCrLf
                    str = str & "رديف " & LVData.SelectedItems.Item(i).Text & " :" & Res1.Description & vbCrLf
                End If
            Else
                InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        Next
        If ErrMsg <> "" Then
            ErrorMsgBox(str, True, ErrMsg)
        End If
    End Sub

    ''' <summary>
    ''' Deletes one record through the DeletePardakhtKarshenas stored procedure, keyed by its Id as
    ''' a decimal parameter.
    ''' </summary>
    Function ExcuteDelData(ByVal IdSanad As Decimal) As PublicResultBack
        Dim Result As New PublicResultBack
        Dim command As New SqlClient.SqlCommand
        Dim Connection As New SqlClient.SqlConnection
        Try
            ' Deletion goes ahead only if the record has no editor or the editor matches the
            ' current user; otherwise the result is False with no description.
            If ActiveUserEditor(IdSanad, GetSetUserName) = True Then
                Connection.ConnectionString = ConnStr
                command.CommandType = CommandType.StoredProcedure
                command.Connection = Connection
                command.CommandText = "DeletePardakhtKarshenas"
                command.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                command.Parameters("@IdSanad").Value = IdSanad
                Connection.Open()
                command.ExecuteNonQuery()
                Connection.Close()
                Result.Result = True
            Else
                Result.Result = False
            End If

        Catch ex As Exception
            Result.Description = ex.Message
            Result.Result = False
        Finally
            If Connection.State = ConnectionState.Open Then
                Connection.Close()
            End If
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Runs the list query filtered to this Id, which means the current year range also applies; if
    ''' the row is not found, Rows(0) throws and the rethrow sends the error to ExcuteDelData's
    ''' handler.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim Ds As New Data.DataSet
            Ds = FillDs(" Id='" & Id & "' ")
            Svitem.Id = Ds.Tables(1).Rows(0).Item("Id")
            If IsDBNull(Ds.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = System.DBNull.Value
            Else
                Svitem.UserEditor = Ds.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            Else
                ' Both names are trimmed before comparing, so only surrounding spaces are ignored;
                ' case still has to match as the string comparison does.
                If Trim(Svitem.UserEditor) = Trim(UserName) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Property ReadOnlyForm() As Boolean
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
        Get
            Return RDOF
        End Get
    End Property

    ''' <summary>
    ''' Runs each time the menu opens, so the item states always follow the current selection and
    ''' the user's permissions.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            Exit Sub
        End If

        ' With a selection, delete is first enabled and then passed with add to the permission
        ' loader; with none, only add is passed, and delete is disabled after the call so it stays
        ' off.
        Dim MFP As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions()
        If LVData.SelectedItems.Count > 0 Then
            ToolStripMenuItem4.Enabled = True
            MFP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem4, Nothing)
        Else
            MFP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
            ToolStripMenuItem4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each column tag holds the view column name and data type for the search builder; the
    ''' row-number and transaction-type columns carry none, since they are computed in FillLst and
    ''' not stored in the view.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()

            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing

            LVData.Columns.Add("0_1", "شماره سند", 100)
            Dim OBCSId As New PublicDataTypeForColumn
            OBCSId.ColumnName = "Id"
            OBCSId.DataType = CssEnum.ShareCssEnum.DataType.NumberGreaterThanZero
            LVData.Columns("0_1").Tag = OBCSId

            LVData.Columns.Add("7", "تاريخ پرداخت", 100)
            Dim OBCSSanadDate As New PublicDataTypeForColumn
            OBCSSanadDate.ColumnName = "SanadDate"
            OBCSSanadDate.DataType = CssEnum.ShareCssEnum.DataType.MiladiDate
            LVData.Columns("7").Tag = OBCSSanadDate

            LVData.Columns.Add("1", "صندوقدار", 150)
            Dim OBcashier As New PublicDataTypeForColumn
            OBcashier.ColumnName = "Cashier"
            OBcashier.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("1").Tag = OBcashier
            LVData.Columns.Add("1_1", "معامله", 150)

            LVData.Columns.Add("10", "مبلغ پرداختي", 150)
            Dim OBCreditor As New PublicDataTypeForColumn
            OBCreditor.ColumnName = "Bestankar"
            OBCreditor.DataType = CssEnum.ShareCssEnum.DataType.NumberGreaterThanZero
            LVData.Columns("10").Tag = OBCreditor

            LVData.Columns.Add("18", "توضيحات", 150)
            Dim IDesc As New PublicDataTypeForColumn
            IDesc.ColumnName = "Description"
            IDesc.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("18").Tag = IDesc

            LVData.Columns.Add("29", "ويرايش گر", 100)
            Dim UserEditor As New PublicDataTypeForColumn
            UserEditor.ColumnName = "UserEditor"
            UserEditor.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("29").Tag = UserEditor

            ' Saved widths are applied last so they override the default widths given above.
            DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub

    ''' <summary>
    ''' Kept open as a single non-modal quick-search window per list form, so repeated calls reuse
    ''' it instead of opening new ones.
    ''' </summary>
    Private FrmQuickSearch As FrmQuickSearchByName
    ''' <summary>
    ''' The quick search gets the current filter as extra text, the connection string and this form
    ''' as parent, so its results depend on the filter in force when it was built.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.StrSearch
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.SearchONColumnWorking
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' If showing the kept instance throws, for example after it was closed and disposed, a
            ' new one is built with the same settings and shown.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.StrSearch
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.SearchONColumnWorking
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub

    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the report designer in list-view mode over LVData with no totals row; errors are
    ''' reported and the cursor is reset to the default either way.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMReportDesigner.Click

        Try
            Dim Frm = New FrmManageDesignReport()
            Frm.GetSetParentObject = Me
            Frm.TopMost = Me.TopMost
            Frm.GozareshDesc1 = Me.Text
            Frm.GozareshDesc2 = ""
            Frm.GetSetUserName = GetSetUserName
            Frm.GetSetParentObject = Me
            Frm.GetSetLst = LVData
            Frm.CreateSumOfValue = False
            Frm.FormModel = FrmManageDesignReport.Model.ListviewModel
            Frm.ParentName = Me.Name()
            Frm.ShowDialog()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
