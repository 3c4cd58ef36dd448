Public Class FrmJabejaea_Sandogh
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Filled by ActiveUserEditor with the id and current editor of the last record it checked; the
    ''' edit handler reads its UserEditor to name who holds the record.
    ''' </summary>
    Dim Svitem As New RequireClass.SaveItem.PublicJabejaeaSandoghSaveItem
    ''' <summary>
    ''' Record to preselect: FillLst selects the first listed item whose Id equals this item's Id,
    ''' and falls back to the first item otherwise.
    ''' </summary>
    Dim SVJabejaeaSandogh As New RequireClass.SaveItem.PublicJabejaeaSandoghSaveItem
    ''' <summary>
    ''' Selects the year; FillDs uses it to limit rows to the year's SanadDate range, and the new
    ''' and edit forms receive the same value.
    ''' </summary>
    Dim NewSalId As String = ""
    ''' <summary>
    ''' When True the form acts as a picker: Enter or a double-click on the list hands the selection
    ''' back through Tag and closes the form.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem0346"
    ''' <summary>
    ''' Read-only flag behind ReadOnlyForm; when set, the context menu disables new, edit and
    ''' delete.
    ''' </summary>
    Dim RDOF As Boolean = False
    ''' <summary>
    ''' Kept between calls so ShowFrmQuickSearch can reuse one quick-search window instead of
    ''' opening a new one each time.
    ''' </summary>
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Public Property GetSetSV() As RequireClass.SaveItem.PublicJabejaeaSandoghSaveItem
        Get
            Return SVJabejaeaSandogh
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicJabejaeaSandoghSaveItem)
            SVJabejaeaSandogh = value
        End Set
    End Property
    Public Property GetSetStrSearch() As String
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
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        ' Ignored unless the form was opened as a picker, so Enter does nothing in normal
        ' browsing.
        If DoubleClickOrEnter Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' The caller reads Tag after the form closes; Nothing there means no row was
                    ' chosen.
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
    Private Sub FrmSabteForooshMelk_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stores the current column widths under the form's Name; CreateColumn reloads them with
        ' LoadWidthOFColumn on the next open.
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Name)
    End Sub
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "جابجايي وجه بين صندوقداران")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection()).GetSettings.AppSettings.ConnectionString.Value
        ' Columns must exist before the saved layout is applied and before FillLst adds one
        ' sub-item per column, so the order of these calls matters.
        CreateColumn()
        RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(GetSetStrSearch)
    End Sub
    Public Function RefreshData(ByVal StrSearch As String) As Boolean
        ' Two passes: the first query finds rows that match the search, their Ids become an "Id =
        ' a Or Id = b" filter, and the second query fetches every row with those Ids. A search
        ' that matches only the paying row of a transfer therefore still brings back its partner
        ' row. FillLst then needs the complete pair.
        Return FillLst(FillDs(CreateStrSearch_FromDs(FillDs(StrSearch))))
    End Function
    ''' <summary>
    ''' Builds an OR filter on Id from the first query's rows; duplicate Ids only repeat a term. For
    ''' Ids 5, 5 and 9 it returns "Id = 5 Or Id = 5 Or Id = 9".
    ''' </summary>
    Private Function CreateStrSearch_FromDs(ByVal Ds As DataSet) As String
        Dim StrMain As String = ""
        Try
            ' Results sit in Tables(1) because FillDs adds an empty table at index 0 before Fill
            ' creates its own. If Ds is Nothing, this line throws and the empty Catch leaves
            ' StrMain empty.
            For I As Integer = 0 To Ds.Tables(1).Rows.Count - 1
                If Not StrMain = "" Then
                    StrMain = StrMain & " Or Id = " & Ds.Tables(1).Rows(I)("Id")
                Else
                    StrMain = "Id = " & Ds.Tables(1).Rows(I)("Id")
                End If
            Next
        Catch ex As Exception

        End Try
        If StrMain = "" Then
            ' An always-false condition, so no matches or a failed first query make the second
            ' query return no rows instead of the whole year.
            StrMain = "1 = 0"
        End If
        Return StrMain
    End Function
    ''' <summary>
    ''' Runs the view query limited to the selected year, plus an optional caller condition. It
    ''' returns Nothing on an exception, and also when the year lookup fails: the function then
    ''' reaches its end without a Return, and VB supplies Nothing.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim DsMain As New DataSet
        Dim DtJabejaeaVajheSandogh As New DataTable
        Dim ConnMain As New SqlClient.SqlConnection
        Dim AdapterMain As New SqlClient.SqlDataAdapter
        Dim CmdMain As New SqlClient.SqlCommand
        Try
            ConnMain.ConnectionString = ConnStr

            Dim StrSalId = ""


            Dim SalItem As New RequireClass.SaveItem.PublicSalSaveItem
            Dim FindSal As RequireClass.ResultBack.PublicResultBackProfessional = (New RequireClass.LoadClass.LoadComboSal).LoadOneSal(GetSetNewSalId, ConnStr)
            ' Both flags are checked: Result must be True and ResultError False before the year's
            ' dates are used.
            If FindSal.Result And Not FindSal.ResultError Then
                SalItem = FindSal.Obj
                ' StartDay and EndDay are converted with miladi so the bounds match SanadDate in
                ' the view; both ends are inclusive.
                StrSalId = " SanadDate >= '" & New RequireClass.ClassDateTime().miladi(SalItem.StartDay) & "' And " & _
                                  "SanadDate <='" & New RequireClass.ClassDateTime().miladi(SalItem.EndDay) & "'"
                If StrSe = "" Then
                    ' Ordering by Id and then Bedehkar descending puts the two rows of one
                    ' transfer next to each other, the row with the larger Bedehkar first. FillLst
                    ' depends on that order to tell the receiving row from the paying row.
                    CmdMain.CommandText = "Select * from VIEW_JabejaeaVajheSandogh Where (" & StrSalId & ") Order By Id, Bedehkar Desc "
                Else
                    ' The caller's condition is pasted into the WHERE clause as is and ANDed with
                    ' the year range, so it must be valid SQL over the view's columns.
                    CmdMain.CommandText = "Select * from VIEW_JabejaeaVajheSandogh Where (" & StrSe & ") And (" & StrSalId & ") Order By Id, Bedehkar Desc "
                End If
                ' This empty table takes index 0; Fill then adds the result as a second table,
                ' which is why every reader uses Tables(1).
                DsMain.Tables.Add(DtJabejaeaVajheSandogh)
                AdapterMain.SelectCommand = CmdMain
                CmdMain.Connection = ConnMain
                ConnMain.Open()
                AdapterMain.Fill(DsMain)
                ConnMain.Close()
                Return DsMain
            Else
                DialogDescription.Show.ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            If ConnMain.State = ConnectionState.Open Then
                ConnMain.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Turns each Id group from the second query into one list item. The first row gives the
    ''' receiving cashier, amount, date, description and editor; a following row with the same Id
    ''' gives the paying cashier. Returns False on any error.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim GetSelect As Boolean = False
            Dim Counter As Integer = 0
            ' For ds = Nothing this line throws. The Catch below then returns False without a
            ' second message, since FillDs has already shown one.
            For CountRows As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim TmpJabejaeaSandoghSaveItem As New RequireClass.SaveItem.PublicJabejaeaSandoghSaveItem
                ' Kept as Decimal so it can be compared with the next row's Id to detect the
                ' second row of the same transfer.
                Dim IdUnice As Decimal = ds.Tables(1).Rows(CountRows)("Id")
                '---------------------------------------------------------------------------
                TmpJabejaeaSandoghSaveItem.Id = ds.Tables(1).Rows(CountRows)("Id")
                TmpJabejaeaSandoghSaveItem.CashierD.Id = ds.Tables(1).Rows(CountRows)("IdCashier")
                TmpJabejaeaSandoghSaveItem.CashierD.FN_LN = ds.Tables(1).Rows(CountRows)("Cashier")
                ' Bedehkar of the first row is the amount shown; the second row's Bedehkar is not
                ' read.
                TmpJabejaeaSandoghSaveItem.PriceDaryafti = ds.Tables(1).Rows(CountRows)("Bedehkar")
                TmpJabejaeaSandoghSaveItem.DateSabt = ds.Tables(1).Rows(CountRows)("SanadDate")
                TmpJabejaeaSandoghSaveItem.Description = ds.Tables(1).Rows(CountRows)("Description")
                If IsDBNull(ds.Tables(1).Rows(CountRows)("UserEditor")) Then
                    TmpJabejaeaSandoghSaveItem.UserEditor = DBNull.Value
                Else
                    TmpJabejaeaSandoghSaveItem.UserEditor = ds.Tables(1).Rows(CountRows)("UserEditor")
                End If

                ' A pair is joined only when the next row has the same Id. A lone row leaves
                ' CashierP unset, so that column shows whatever default the item holds.
                If CountRows + 1 < ds.Tables(1).Rows.Count AndAlso IdUnice = Convert.ToDecimal(ds.Tables(1).Rows(CountRows + 1)("Id")) Then
                    TmpJabejaeaSandoghSaveItem.CashierP.Id = ds.Tables(1).Rows(CountRows + 1)("IdCashier")
                    TmpJabejaeaSandoghSaveItem.CashierP.FN_LN = ds.Tables(1).Rows(CountRows + 1)("Cashier")
                    ' Moving the For variable forward skips the partner row, so the loop's own
                    ' step goes straight to the next transfer.
                    CountRows = CountRows + 1
                End If
                '---------------------------------------------------------------------------
                Dim LVItem As New ListViewItem
                ' Pads the row number to the digit count of the row total, not of the number of
                ' items. With 10 rows forming 5 pairs the format is D2, giving "01" to "05".
                LVItem.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", Counter + 1)
                ' Sub-items must follow CreateColumn's order: number, Id, date, paying cashier,
                ' receiving cashier, amount, description, editor.
                LVItem.SubItems.Add(TmpJabejaeaSandoghSaveItem.Id)
                LVItem.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(TmpJabejaeaSandoghSaveItem.DateSabt))
                LVItem.SubItems.Add(TmpJabejaeaSandoghSaveItem.CashierP.FN_LN)
                LVItem.SubItems.Add(TmpJabejaeaSandoghSaveItem.CashierD.FN_LN)
                LVItem.SubItems.Add(TmpJabejaeaSandoghSaveItem.PriceDaryafti)
                LVItem.SubItems.Add(TmpJabejaeaSandoghSaveItem.Description)
                If Not TmpJabejaeaSandoghSaveItem.UserEditor Is DBNull.Value Then
                    LVItem.SubItems.Add(TmpJabejaeaSandoghSaveItem.UserEditor)
                Else
                    LVItem.SubItems.Add("")
                End If
                LVItem.StateImageIndex = 0
                ' The whole item object is kept in Tag; edit, delete and the picker read Id and
                ' DateSabt from it later.
                LVItem.Tag = TmpJabejaeaSandoghSaveItem
                LVItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                LVItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(LVItem)
                ' Only the first match is selected, since GetSelect stops later items with the
                ' same Id from being selected too.
                If Not GetSetSV Is Nothing And GetSelect = False Then
                    If GetSetSV.Id = TmpJabejaeaSandoghSaveItem.Id Then
                        LVItem.Selected = True
                        GetSelect = True
                    End If
                End If
                Counter = Counter + 1
            Next
            If GetSelect = False Then
                If LVData.Items.Count > 0 Then
                    ' With no match, the first item is selected so the list never opens without a
                    ' selection when it has rows.
                    LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            If ds IsNot Nothing Then DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try
    End Function
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the saved search so later refreshes, for example after a delete, also show the
        ' whole year.
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch)
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Each selected row gets its own edit form, opened one after another.
        For indx As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim EditJabejaeaVajheSandogh As New FrmEditJabejaea_Sandogh
            EditJabejaeaVajheSandogh.GetSetUserName = GetSetUserName
            EditJabejaeaVajheSandogh.GetSetRadif = LVData.SelectedItems(indx).Text
            EditJabejaeaVajheSandogh.GetSetProperties = LVData.SelectedItems(indx).Tag
            EditJabejaeaVajheSandogh.GetSetNewSalId = GetSetNewSalId
            EditJabejaeaVajheSandogh.GetSetItem = LVData.SelectedItems(indx)
            Dim GhatiDate As String
            ' The finalization date is looked up again for every row. If the lookup fails,
            ' GhatiDate keeps its earlier value.
            Dim FindDate As RequireClass.ResultBack.PublicResultBackProfessional = (New RequireClass.FindItem).FindUserEditorForDateGhati(ConnStr)
            If FindDate.Result And Not FindDate.ResultError Then
                GhatiDate = FindDate.Obj.DateGhati
            End If
            ' Both sides are Shamsi date strings compared as text, so only rows dated after the
            ' finalization date may be edited.
            If GhatiDate < New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems(indx).Tag.DateSabt) Then
                ' Editing is allowed only if no one else is marked as the row's editor; this call
                ' also loads Svitem, which the message below uses to name the other user.
                If ActiveUserEditor(LVData.SelectedItems(indx).Tag.Id, GetSetUserName) Then
                    EditJabejaeaVajheSandogh.ShowDialog()
                    EditJabejaeaVajheSandogh.Dispose()
                Else
                    DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(indx).Text & " توسط كاربر " & Svitem.UserEditor & _
                                            " درحال ويرايش است ")
                End If
            Else
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & GhatiDate & "قطعي شده اند.")
            End If
        Next
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim NewJabejaeaVajheSandogh As New FrmNewJabejaea_Sandogh
        NewJabejaeaVajheSandogh.GetSetUserName = GetSetUserName
        NewJabejaeaVajheSandogh.GetSetNewSalId = GetSetNewSalId
        ' The new-entry form gets the list control itself; this handler does not refresh the list
        ' after the dialog.
        NewJabejaeaVajheSandogh.GetSetLst = LVData
        NewJabejaeaVajheSandogh.ShowDialog()
    End Sub

    ''' <summary>
    ''' Unlike Enter and double-click, these two controls close the form and return the selection
    ''' whatever DoubleClickOrEnter is.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = DialogResult.OK Then
            DelData()
        End If
        ' Runs whether or not the user confirmed, so the list is reloaded with the current search
        ' either way.
        RefreshData(GetSetStrSearch)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSearch As New WinSearchCreator.FrmSearchCreator
        ' The search form builds its columns from the list's columns; the Tag set in CreateColumn
        ' supplies the column name, type and fixed condition.
        FrmSearch.GetSetListColumn_PublicDataTypeForColumn = (New RequireClass.LoadClass.FillClass).FillArrByLstColumn(LVData)
        FrmSearch.ShowDialog()
        If Not FrmSearch.Tag Is Nothing Then
            ' The condition returned in Tag replaces the current search and is used for this and
            ' later refreshes.
            GetSetStrSearch = FrmSearch.Tag
            RefreshData(GetSetStrSearch)
        End If
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FrmReportDataSelect As New DynamicReport.FrmReportSelectData
        FrmReportDataSelect.GetSetUserName = GetSetUserName
        FrmReportDataSelect.GetSetMenuName = GetSetMenuName
        FrmReportDataSelect.SetGetDataListStyle = LVData
        FrmReportDataSelect.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' Deletes every selected row that is dated after the finalization date. Failures are gathered
    ''' by row number and shown together in one error at the end; each finalized row shows its own
    ''' info box.
    ''' </summary>
    Public Sub DelData()
        Dim DateGhati As String
        Dim StrShowError As String = ""
        Dim RowsResultError As String = ""
        For indx As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim FindDate As RequireClass.ResultBack.PublicResultBackProfessional = (New RequireClass.FindItem).FindUserEditorForDateGhati(ConnStr)
            If FindDate.Result And Not FindDate.ResultError Then
                DateGhati = FindDate.Obj.DateGhati
            End If
            ' Same rule as in editing: the Shamsi date strings are compared as text, and rows on
            ' or before the finalization date are left alone.
            If DateGhati < New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems(indx).Tag.DateSabt) Then
                ' Called with the Id from the item's Tag; the list itself is refreshed later by
                ' the menu handler, not here.
                Dim ResultDeleteTempTekrariItem As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems(indx).Tag.Id)
                If ResultDeleteTempTekrariItem.Result = False Then
                    StrShowError = StrShowError & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(indx).Text & " وجود ندارد." & vbCrLf
                    RowsResultError = RowsResultError & "رديف " & LVData.SelectedItems(indx).Text & " :" & ResultDeleteTempTekrariItem.Description & vbCrLf
                End If
            Else
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        Next
        If Not StrShowError = "" Then
            DialogDescription.Show.ErrorMsgBox(RowsResultError, True, StrShowError)
        End If
    End Sub
    ''' <summary>
    ''' Removes one record through the DeleteJabejaeaSandogh stored procedure. When another user
    ''' holds the record, Result is False and Description stays empty; when the call throws,
    ''' Description carries the exception message.
    ''' </summary>
    Public Function ExcuteDelData(ByVal IdSanad As Decimal) As RequireClass.ResultBack.PublicResultBack
        Dim ResultProcess As New RequireClass.ResultBack.PublicResultBack
        Dim CmdMain As New SqlClient.SqlCommand
        Dim ConnMain As New SqlClient.SqlConnection
        Try
            ' Checking the editor lock first means a record being edited elsewhere is never passed
            ' to the procedure.
            If ActiveUserEditor(IdSanad, GetSetUserName) Then
                ConnMain.ConnectionString = ConnStr
                CmdMain.CommandType = CommandType.StoredProcedure
                CmdMain.Connection = ConnMain
                CmdMain.CommandText = "DeleteJabejaeaSandogh"
                CmdMain.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                CmdMain.Parameters("@IdSanad").Value = IdSanad
                ConnMain.Open()
                CmdMain.ExecuteNonQuery()
                ConnMain.Close()
                ResultProcess.Result = True
            Else
                ResultProcess.Result = False
            End If
        Catch ex As Exception
            ResultProcess.Description = ex.Message
            ResultProcess.Result = False
        Finally
            If ConnMain.State = ConnectionState.Open Then
                ConnMain.Close()
            End If
        End Try
        Return ResultProcess
    End Function
    ''' <summary>
    ''' Returns True when the record has no editor or its editor equals UserName, with both sides
    ''' trimmed. The record is read through FillDs, so it must also fall inside the selected year:
    ''' if no row comes back, Rows(0) throws, an error is shown and False is returned.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try

            Dim DsCheckItem As New DataSet
            ' The Id is quoted as text in the filter and ANDed with the year range inside FillDs.
            DsCheckItem = FillDs(" Id='" & Id & "' ")
            Svitem.Id = DsCheckItem.Tables(1).Rows(0)("Id")
            If IsDBNull(DsCheckItem.Tables(1).Rows(0)("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = DsCheckItem.Tables(1).Rows(0)("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بررسي ويرايش گر ركورد.")
            Return False
        End Try
    End Function
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If Not ReadOnlyForm Then
            Dim MainUserPermissions As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                ' Edit and delete are switched on first so the permission loader, given these
                ' items, can turn them off again for this user and menu.
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                MainUserPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                ' With nothing selected only the new-entry item is passed for permissions; edit
                ' and delete stay off because they need a row.
                MainUserPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If
        Else
            ' Read-only mode turns off all three editing items without consulting permissions.
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        End If
    End Sub
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            ' The row-number column gets no Tag, unlike the columns below, which describe the view
            ' column behind them.
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns.Item("0").Tag = Nothing
            LVData.Columns.Add("0_1", "شماره سند", 100)
            Dim _0_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            _0_1.ColumnName = "Id"
            _0_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NumericType
            LVData.Columns.Item("0_1").Tag = _0_1

            LVData.Columns.Add("7", "تاريخ پرداخت", 100)
            Dim _7 As New RequireClass.SaveItem.PublicDataTypeForColumn
            _7.ColumnName = "SanadDate"
            _7.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.PersianDate
            LVData.Columns.Item("7").Tag = _7

            LVData.Columns.Add("1", "صندوق پرداخت كننده", 150)
            Dim _1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            _1.ColumnName = "Cashier"
            ' Both cashier columns map to the view's Cashier column. The fixed condition tells
            ' them apart: a nonzero Bestankar marks the paying row here, and a nonzero Bedehkar
            ' marks the receiving row in the next column.
            _1.FixedCondition = "Bestankar <> 0"
            _1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StringType
            LVData.Columns.Item("1").Tag = _1

            LVData.Columns.Add("2", "صندوق دريافت كننده", 150)
            Dim _2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            _2.ColumnName = "Cashier"
            _2.FixedCondition = "Bedehkar <> 0"
            _2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StringType
            LVData.Columns.Item("2").Tag = _2

            LVData.Columns.Add("10", "مبلغ پرداختي", 150)
            Dim _10 As New RequireClass.SaveItem.PublicDataTypeForColumn
            _10.ColumnName = "Bedehkar"
            _10.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NumericType
            LVData.Columns.Item("10").Tag = _10

            LVData.Columns.Add("18", "توضيحات", 150)
            Dim _18 As New RequireClass.SaveItem.PublicDataTypeForColumn
            _18.ColumnName = "Description"
            _18.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StringType
            LVData.Columns.Item("18").Tag = _18

            LVData.Columns.Add("29", "ويرايش گر", 100)
            Dim _29 As New RequireClass.SaveItem.PublicDataTypeForColumn
            _29.ColumnName = "UserEditor"
            _29.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StringType
            LVData.Columns.Item("29").Tag = _29
            ' Widths saved on closing are applied after every column exists, so saved values
            ' override the default widths given above.
            RequireClass.DesignClass.LoadWidthOFColumn(LVData, Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
    Private Sub ShowFrmQuickSearch()
        ' The first call builds the window with the current search, connection, parent and
        ' columns; later calls reuse it.
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.AddNewSearch
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Name
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Text
            FrmQuickSearch.Show()
        Else
            ' If the kept window can no longer be shown, for example after it was closed and
            ' disposed, Show throws and a new one is built with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.AddNewSearch
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Name
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim FrmManageDesignReport As New FrmManageDesignReport
            ' The report designer gets this form and its list control, so it works from the rows
            ' currently loaded.
            FrmManageDesignReport.GetSetParentObject = Me
            FrmManageDesignReport.TopMost = TopMost
            FrmManageDesignReport.GozareshDesc1 = Me.Text
            FrmManageDesignReport.GozareshDesc2 = ""
            FrmManageDesignReport.GetSetUserName = GetSetUserName
            FrmManageDesignReport.GetSetParentObject = Me
            FrmManageDesignReport.GetSetLst = LVData
            FrmManageDesignReport.CreateSumOfValue = False
            FrmManageDesignReport.FormModel = FrmManageDesignReport.Model.EditList
            FrmManageDesignReport.ParentName = Name
            FrmManageDesignReport.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' Runs after the dialog closes or fails, restoring the default cursor in both cases.
        Me.Cursor = Cursors.Default
    End Sub
End Class
