Imports System.ComponentModel
Imports DialogDescription
Imports WinCreatorComponent
Imports RequireClass
Imports WinSearchCreator
Imports DynamicReport
Imports WinAppXml

Public Class FrmPardakhtEjare
    ''' <summary>
    ''' Connection string, read once in the Load handler. FillDs, ExcuteDelData and the quick-search
    ''' form all use this field, so any data call made before Load runs gets an empty string.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' User filter text returned by FrmSearchCreator. FillDs inserts it verbatim as a SQL WHERE
    ''' fragment, so it must name columns of VIEW_PardakhtEjare. ToolStripMenuItem1 clears it.
    ''' </summary>
    Private StrSearch As String = ""
    ''' <summary>
    ''' Standing filter on IdOperation, taken from entry 9 of ArrOfOperationSoftWare. Every refresh
    ''' ANDs it with StrSearch, and the quick-search form receives it as its extra filter.
    ''' </summary>
    Private StrSearch2 As String = "IdOperation= '" & RequireClass.OperationSoftWare.ArrOfOperationSoftWare(9).Id & "' "
    ''' <summary>
    ''' Scratch item that only ActiveUserEditor fills, with the Id and UserEditor of the row about
    ''' to be deleted. It is separate from SVPardakhtEjare, so a delete check never changes the row
    ''' chosen for reselection.
    ''' </summary>
    Private Svitem As New SaveItem.PublicPardakhtEjareSaveItem
    ''' <summary>
    ''' Item a caller may set through GetSetSV before a refresh. FillLst selects the first listed
    ''' row whose Id equals its Id. FillLst's loop variable of the same name shadows this field and
    ''' does not overwrite it.
    ''' </summary>
    Private SVPardakhtEjare As New SaveItem.PublicPardakhtEjareSaveItem
    ''' <summary>
    ''' Id of the Sal whose StartDay and EndDay bound SanadDate in every query. It is also passed on
    ''' to FrmNewPardakhtEjare.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' When True, the form works as a picker: Enter or a double-click on the list closes it and
    ''' leaves the selection in Tag.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Private UserName As String = ""
    ''' <summary>
    ''' Menu key used both for the permission lookup in ContextMenuStrip1_Opening and for the
    ''' dynamic report form.
    ''' </summary>
    Private MenuName As String = "MenuItem0343"
    ''' <summary>
    ''' Read-only flag behind ReadOnlyForm. When set, the context menu disables the add and delete
    ''' items whatever the user's permissions are.
    ''' </summary>
    Private RDOF As Boolean = False

    ''' <summary>
    ''' Quick-search window, created on first use and then reused, so repeated clicks reopen one
    ''' window instead of stacking new ones.
    ''' </summary>
    Private FrmQuickSearch As FrmQuickSearchByName
    '*****************************************************************************************************
    '*****************************************************************************************************
    '*****************************************************************************************************
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    '*****************************************************************************************************
    Public Property GetSetSV() As SaveItem.PublicPardakhtEjareSaveItem
        Get
            Return SVPardakhtEjare
        End Get
        Set(ByVal value As SaveItem.PublicPardakhtEjareSaveItem)
            SVPardakhtEjare = value
        End Set
    End Property
    '*****************************************************************************************************
    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property
    '*****************************************************************************************************
    Public Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal value As String)
            StrSearch2 = value
        End Set
    End Property
    '*****************************************************************************************************
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
    '*****************************************************************************************************
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
                LVData.KeyDown
        ' Without picker mode these keys do nothing, and the caller's Tag stays as it was.
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' The caller reads Tag after the form closes. Each selected item's Tag holds
                    ' the PublicPardakhtEjareSaveItem that FillLst built for it.
                    Me.Tag = LVData.SelectedItems
                Else
                    ' Nothing tells the caller that the form closed without a selection.
                    Me.Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub
    '*****************************************************************************************************
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                LVData.MouseDoubleClick
        ' Same picker rule as the Enter key: only active when DoubleClickOrEnter is True.
        If DoubleClickOrEnter = True Then
            If LVData.SelectedItems.Count > 0 Then
                Me.Tag = LVData.SelectedItems
            Else
                Me.Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub
    '*****************************************************************************************************
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
    '*****************************************************************************************************
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
    '*****************************************************************************************************
    Private Sub FrmPardakhtEjare_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Column widths are saved under the form's Name. CreateColumn loads them back with the
        ' same key, so renaming the form loses the saved widths.
        DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub
    '*****************************************************************************************************
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' CallHelp runs first, before any data access.
        OtherClass.CallHelp(sender, Me, "پرداخت اجاره به مالك")
        ' The connection string must be set before RefreshData. FillDs reads this field, not a
        ' parameter.
        ConnStr = New ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        ' Columns must exist before LoadState and before FillLst adds sub-items, because each
        ' sub-item's position depends on the column order built here.
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSearch, GetSetStrSearch2)
    End Sub
    '*****************************************************************************************************
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean

        ' The ConnStr parameter is not passed on; FillDs uses the form's field. When FillDs
        ' returns Nothing, FillLst fails on ds.Tables(1), catches the error without showing a
        ' message, and this returns False.
        Return FillLst(FillDs(StrSearch, StrSearch2))

    End Function
    '*****************************************************************************************************
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String) As DataSet
        ' The empty DtTable is added first and becomes Tables(0). DataAdapter.Fill then puts the
        ' query result in a new table at index 1, which is why FillLst and ActiveUserEditor read
        ' Tables(1).
        Dim ds As New DataSet, DtTable As New DataTable
        Dim DatAdp As New SqlClient.SqlDataAdapter
        Dim CmdSql As New SqlClient.SqlCommand
        Dim ConnSql As New SqlClient.SqlConnection
        Try
            ConnSql.ConnectionString = ConnStr
            Dim StrSalDate As String = ""
            Dim SVS As New SaveItem.PublicSalSaveItem
            ' Loads the Sal record for NewSalId. The query is built only if that load succeeds
            ' without error.
            Dim RsCheck As ResultBack.PublicResultBackProfessional = _
                         New LoadClass.LoadComboSal().LoadOneSal( _
                                                  GetSetNewSalId, ConnStr)
            If RsCheck.Result = True And RsCheck.ResultError = False Then
                SVS = RsCheck.Obj
                ' Inclusive date range. Both ends of the Sal are converted with miladi before
                ' being quoted into the SQL text.
                StrSalDate = " SanadDate >= '" & _
                new ClassDateTime().miladi(SVS.StartDay) & "' And SanadDate <='" & _
                    new ClassDateTime().miladi(SVS.EndDay) & "'"
                ' Four cases: each non-empty filter is wrapped in parentheses and ANDed with the
                ' date range. For example, StrSe = "" and StrSe2 = "IdOperation= 'x' " give
                ' "Select * from VIEW_PardakhtEjare where (IdOperation= 'x' ) And ( SanadDate >=
                ' ...)".
                If StrSe = "" Then
                    If StrSe2 = "" Then
                        CmdSql.CommandText = "Select * from VIEW_PardakhtEjare" & " Where (" & StrSalDate & ") "
                    Else
                        CmdSql.CommandText = "Select * from VIEW_PardakhtEjare where (" & StrSe2 & ")" & " And (" & StrSalDate & ") "
                    End If
                Else
                    If StrSe2 = "" Then
                        CmdSql.CommandText = "Select * from VIEW_PardakhtEjare" & " Where (" & StrSe & ")" & " And (" & StrSalDate & ") "
                    Else
                        CmdSql.CommandText = "Select * from VIEW_PardakhtEjare" & " Where (" & StrSe & ")" & " And (" & StrSe2 & ")" & _
                        " And (" & StrSalDate & ") "
                    End If
                End If

                ' Adds the placeholder table at index 0. Fill then adds its result table after it,
                ' at index 1.
                ds.Tables.Add(DtTable)
                DatAdp.SelectCommand = CmdSql
                CmdSql.Connection = ConnSql
                ConnSql.Open()
                DatAdp.Fill(ds)
                ConnSql.Close()
                Return ds
            Else
                ' After this message the function reaches its end without a Return, so the caller
                ' receives Nothing, just as on an exception.
                Call DialogDescription.Show.ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If

        Catch ex As Exception
            Call DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            ' Closes the connection on every path, including an exception thrown after Open.
            If ConnSql.State = ConnectionState.Open Then
                ConnSql.Close()
            End If
        End Try
    End Function
    '*****************************************************************************************************
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Dim i As Integer
        Try
            ' The list is rebuilt from scratch. If a conversion fails partway, only the rows added
            ' before the failure remain.
            LVData.Items.Clear()
            ' Makes sure that at most one row, the first with a matching Id, is selected.
            Dim FindIt As Boolean = False

            ' A Nothing ds throws here, and the Catch below handles it.
            For i = 0 To ds.Tables(1).Rows.Count - 1
                Dim SVPardakhtEjare As New SaveItem.PublicPardakhtEjareSaveItem
                ' CDec, CStr and CDate throw on DBNull, so a null in any of these columns ends the
                ' whole fill with False. UserEditor is the only column checked for null.
                SVPardakhtEjare.Id = CDec(ds.Tables(1).Rows(i)("Id"))
                SVPardakhtEjare.Cashier.Id = CDec(ds.Tables(1).Rows(i)("IdCashier"))
                SVPardakhtEjare.Cashier.FN_LN = CStr(ds.Tables(1).Rows(i)("Cashier"))
                SVPardakhtEjare.Mostajer.Id = CDec(ds.Tables(1).Rows(i)("IdPersonKharidarMoein"))
                SVPardakhtEjare.Mostajer.FN_LN = CStr(ds.Tables(1).Rows(i)("Mostajer"))
                SVPardakhtEjare.Mostajer.TelNumber1 = CStr(ds.Tables(1).Rows(i)("TelNumber1Mostajer"))
                SVPardakhtEjare.Mostajer.TelNumber2 = CStr(ds.Tables(1).Rows(i)("TelNumber2Mostajer"))
                SVPardakhtEjare.Mostajer.FaxNumber = CStr(ds.Tables(1).Rows(i)("FaxNumberMostajer"))
                SVPardakhtEjare.Mostajer.Mobil = CStr(ds.Tables(1).Rows(i)("MobilMostajer"))
                SVPardakhtEjare.Mostajer.Address = CStr(ds.Tables(1).Rows(i)("AddressMostajer"))
                ' Builds one phone string from both numbers. For example, "" and "22" give "22",
                ' "11" and "" give "11", "11" and "22" give "11,22", and two empty numbers give
                ' "".
                If SVPardakhtEjare.Mostajer.TelNumber1 = "" Then
                    SVPardakhtEjare.TelMostajer = SVPardakhtEjare.Mostajer.TelNumber2
                ElseIf SVPardakhtEjare.Mostajer.TelNumber2 = "" Then
                    SVPardakhtEjare.TelMostajer = SVPardakhtEjare.Mostajer.TelNumber1
                ElseIf SVPardakhtEjare.Mostajer.TelNumber1 <> "" And SVPardakhtEjare.Mostajer.TelNumber2 <> "" Then
                    SVPardakhtEjare.TelMostajer = SVPardakhtEjare.Mostajer.TelNumber1 & "," & SVPardakhtEjare.Mostajer.TelNumber2
                End If
                SVPardakhtEjare.Malek.Id = CDec(ds.Tables(1).Rows(i)("IdPersonForoshandeMoein"))
                SVPardakhtEjare.Malek.FN_LN = CStr(ds.Tables(1).Rows(i)("Malek"))
                SVPardakhtEjare.Malek.TelNumber1 = CStr(ds.Tables(1).Rows(i)("TelNumber1Malek"))
                SVPardakhtEjare.Malek.TelNumber2 = CStr(ds.Tables(1).Rows(i)("TelNumber2Malek"))
                SVPardakhtEjare.Malek.FaxNumber = CStr(ds.Tables(1).Rows(i)("FaxNumberMalek"))
                SVPardakhtEjare.Malek.Mobil = CStr(ds.Tables(1).Rows(i)("MobilMalek"))
                SVPardakhtEjare.Malek.Address = CStr(ds.Tables(1).Rows(i)("AddressMalek"))
                ' Same merge rule as for Mostajer, applied to Malek's two numbers.
                If SVPardakhtEjare.Malek.TelNumber1 = "" Then
                    SVPardakhtEjare.TelMalek = SVPardakhtEjare.Malek.TelNumber2
                ElseIf SVPardakhtEjare.Malek.TelNumber2 = "" Then
                    SVPardakhtEjare.TelMalek = SVPardakhtEjare.Malek.TelNumber1
                ElseIf SVPardakhtEjare.Malek.TelNumber1 <> "" And SVPardakhtEjare.Malek.TelNumber2 <> "" Then
                    SVPardakhtEjare.TelMalek = SVPardakhtEjare.Malek.TelNumber1 & "," & SVPardakhtEjare.Malek.TelNumber2
                End If
                ' The view's Bestankar column is stored as PriceDaryafti and shown in the column
                ' that CreateColumn maps to Bestankar.
                SVPardakhtEjare.PriceDaryafti = CDec(ds.Tables(1).Rows(i)("Bestankar"))
                SVPardakhtEjare.DateSabt = CDate(ds.Tables(1).Rows(i)("SanadDate"))
                SVPardakhtEjare.Description = CStr(ds.Tables(1).Rows(i)("Description"))
                ' UserEditor is kept as DBNull when empty, so ActiveUserEditor-style checks and
                ' the display below can tell "no editor" apart from a name.
                If IsDBNull(ds.Tables(1).Rows(i)("UserEditor")) = True Then
                    SVPardakhtEjare.UserEditor = System.DBNull.Value
                Else
                    SVPardakhtEjare.UserEditor = ds.Tables(1).Rows(i)("UserEditor")
                End If
                Dim LstItem As New ListViewItem
                ' Zero-pads the row number to the digit count of the total. With 120 rows the
                ' format is D3, so the fifth row shows "005".
                LstItem.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)
                ' Sub-items must stay in the same order as the columns added in CreateColumn: Id,
                ' date, Cashier, Mostajer, Malek, amount, Description, Mostajer contacts, Malek
                ' contacts, then UserEditor.
                LstItem.SubItems.Add(CStr(SVPardakhtEjare.Id))
                ' The date cell uses GetshamsiHistory, the same string form that DelData compares
                ' against DateGhati.
                LstItem.SubItems.Add(New ClassDateTime().GetshamsiHistory(SVPardakhtEjare.DateSabt))
                LstItem.SubItems.Add(SVPardakhtEjare.Cashier.FN_LN)
                LstItem.SubItems.Add(SVPardakhtEjare.Mostajer.FN_LN)
                LstItem.SubItems.Add(SVPardakhtEjare.Malek.FN_LN)
                LstItem.SubItems.Add(CStr(SVPardakhtEjare.PriceDaryafti))
                LstItem.SubItems.Add(SVPardakhtEjare.Description)
                LstItem.SubItems.Add(SVPardakhtEjare.Mostajer.TelNumber1)
                LstItem.SubItems.Add(SVPardakhtEjare.Mostajer.TelNumber2)
                LstItem.SubItems.Add(SVPardakhtEjare.Mostajer.Mobil)
                LstItem.SubItems.Add(SVPardakhtEjare.Mostajer.FaxNumber)
                LstItem.SubItems.Add(SVPardakhtEjare.Mostajer.Address)
                LstItem.SubItems.Add(SVPardakhtEjare.Malek.TelNumber1)
                LstItem.SubItems.Add(SVPardakhtEjare.Malek.TelNumber2)
                LstItem.SubItems.Add(SVPardakhtEjare.Malek.Mobil)
                LstItem.SubItems.Add(SVPardakhtEjare.Malek.FaxNumber)
                LstItem.SubItems.Add(SVPardakhtEjare.Malek.Address)
                ' A row with no editor gets an empty cell, so every row keeps the same sub-item
                ' count.
                If SVPardakhtEjare.UserEditor IsNot System.DBNull.Value Then
                    LstItem.SubItems.Add(SVPardakhtEjare.UserEditor)
                Else
                    LstItem.SubItems.Add("")
                End If
                LstItem.StateImageIndex = 0
                ' DelData reads Tag.Id and Tag.DateSabt, and picker callers read the item from the
                ' returned selection.
                LstItem.Tag = SVPardakhtEjare
                LstItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                LstItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(LstItem)
                ' Reselects the row that matches GetSetSV, so after a refresh the caller's record
                ' stays highlighted.
                If Not Me.GetSetSV Is Nothing And FindIt = False Then
                    If Me.GetSetSV.Id = SVPardakhtEjare.Id Then
                        LstItem.Selected = True
                        FindIt = True
                    End If
                End If

            Next
            ' With no match, the first row is selected. An empty list is left with no selection.
            If FindIt = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            ' When ds is Nothing, FillDs has already shown its own message, so none is shown here.
            If ds IsNot Nothing Then DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try

    End Function
    '*****************************************************************************************************
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears only the user filter. The IdOperation filter in StrSearch2 and the Sal date range
        ' still apply.
        GetSetStrSearch = ""
        RefreshData(ConnStr, GetSetStrSearch, GetSetStrSearch2)
    End Sub
    '*****************************************************************************************************
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' Hands the add dialog the user, the Sal and LVData itself. Nothing here refreshes the
        ' list after the dialog closes.
        Dim Frm As New FrmNewPardakhtEjare
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
    End Sub
    '*****************************************************************************************************
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        ' BtnCancle also runs this handler, so closing by cancel still returns any current
        ' selection in Tag.
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub
    '*****************************************************************************************************
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Delete only runs on OK. The list is refreshed whichever answer is given.
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(ConnStr, GetSetStrSearch, GetSetStrSearch2)
    End Sub
    '*****************************************************************************************************
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' The search builder gets the column descriptors that CreateColumn stored in each column's
        ' Tag.
        Dim frmse As New FrmSearchCreator
        frmse.GetSetListColumn_PublicDataTypeForColumn = New LoadClass.FillClass().FillArrByLstColumn(LVData)
        frmse.ShowDialog()
        ' A Nothing Tag means the builder was left without a filter, so the current filter and
        ' list are kept. Otherwise its Tag replaces StrSearch.
        If frmse.Tag IsNot Nothing Then
            GetSetStrSearch = frmse.Tag
            RefreshData(ConnStr, GetSetStrSearch, GetSetStrSearch2)
        End If
    End Sub
    '*****************************************************************************************************
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ' Passes the list itself, the user and the menu key, so the report works from the rows as
        ' currently shown.
        Dim GF As New DynamicReport.FrmReportSelectData
        GF.GetSetUserName = GetSetUserName
        GF.GetSetMenuName = GetSetMenuName
        GF.SetGetDataListStyle = LVData
        GF.ShowDialog()
    End Sub
    '*****************************************************************************************************
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub
    '*****************************************************************************************************
    Public Sub DelData()
        Dim StrMessage As String = ""
        Dim StrMeesageLoG As String = ""
        ' Each selected row is handled on its own. A failure is collected in the message and the
        ' loop moves on to the next row.
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim DateGhati As String
            ' The DateGhati lookup is repeated for every row. If it fails, that row is reported
            ' and skipped without attempting a delete.
            Dim ResultBackProfessional As ResultBack.PublicResultBackProfessional = New FindItem().FindUserEditorForDateGhati(ConnStr)
            If ResultBackProfessional.Result = True And ResultBackProfessional.ResultError = False Then
                DateGhati = ResultBackProfessional.Obj.DateGhati
            Else
                StrMessage = StrMessage & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                Continue For
            End If
            ' Compares strings with strict less-than, so this ordering holds only while DateGhati
            ' and GetshamsiHistory share one fixed-width format. A row dated exactly on DateGhati
            ' is not deleted.
            If DateGhati < New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems(i).Tag.DateSabt) Then
                ' Tag is accessed late-bound here. ExcuteDelData checks the editor and runs the
                ' delete.
                Dim ResultBackTerminal As ResultBack.PublicResultBack = Me.ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
                If ResultBackTerminal.Result = False Then
                    StrMessage = StrMessage & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                    ' Failure details from ResultBackTerminal.Description go into a separate log
                    ' text that is shown with the combined error.
                    StrMeesageLoG = StrMeesageLoG & "رديف " & LVData.SelectedItems(i).Text & " :" & ResultBackTerminal.Description & vbCrLf
                End If
            Else
                ' This notice is shown right away, once for each blocked row, and is not part of
                ' the combined error at the end.
                Call DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        Next
        ' All collected failures are shown in one error box after the loop.
        If StrMessage <> "" Then
            Call DialogDescription.Show.ErrorMsgBox(StrMeesageLoG, True, StrMessage)

        End If

    End Sub
    '*****************************************************************************************************
    Public Function ExcuteDelData(ByVal IdSanad As Decimal) As ResultBack.PublicResultBack
        Dim RB As New ResultBack.PublicResultBack
        Dim CmdSql As New SqlClient.SqlCommand
        Dim ConnSql As New SqlClient.SqlConnection
        Try
            ' The stored procedure runs only if the row has no editor or its editor is the current
            ' user. A refusal returns Result False with an empty Description.
            If ActiveUserEditor(IdSanad, GetSetUserName) = True Then
                ConnSql.ConnectionString = ConnStr
                CmdSql.CommandType = CommandType.StoredProcedure
                CmdSql.Connection = ConnSql
                ' Deletion is done by the DeletePardakhtEjare stored procedure, with the document
                ' Id passed as a decimal parameter.
                CmdSql.CommandText = "DeletePardakhtEjare"
                CmdSql.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                CmdSql.Parameters("@IdSanad").Value = IdSanad
                ConnSql.Open()
                CmdSql.ExecuteNonQuery()
                ConnSql.Close()
                RB.Result = True
            Else
                RB.Result = False
            End If
        Catch ex As Exception
            RB.Description = ex.Message
            RB.Result = False
        Finally
            ' RB is assigned in Finally, so the success path and the exception path both return
            ' it.
            ExcuteDelData = RB
            If ConnSql.State = ConnectionState.Open Then
                ConnSql.Close()
            End If
        End Try

    End Function
    '*****************************************************************************************************
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        ' Receives the decimal Id converted to a string and quotes it into an Id filter.
        Try
            Dim ds As New DataSet
            ' StrSe2 is empty, so the IdOperation filter is not applied, but the Sal date range
            ' still is. A row outside the current Sal gives no Rows(0), and that exception is
            ' rethrown.
            ds = FillDs(" Id='" & Id & "' ", "")
            Svitem.Id = CDec(ds.Tables(1).Rows(0)("Id"))
            If IsDBNull(ds.Tables(1).Rows(0)("UserEditor")) = True Then
                Svitem.UserEditor = System.DBNull.Value
            Else
                Svitem.UserEditor = ds.Tables(1).Rows(0)("UserEditor")
            End If

            ' Access is allowed when no editor is recorded, or when the recorded editor equals
            ' UserName after trimming both.
            If IsDBNull(Svitem.UserEditor) = True Then
                Return True
            ElseIf Trim(CStr(Svitem.UserEditor)) = Trim(UserName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    '*****************************************************************************************************
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property
    '*****************************************************************************************************
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Read-only mode disables add (item 2) and delete (item 4) before any permission lookup
        ' can enable them.
        If ReadOnlyForm = True Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
        Else
            Dim SF As New ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If Me.LVData.SelectedItems.Count > 0 Then
                ' Delete is enabled first and then handed to the permission loader, which can only
                ' change it after this.
                Me.ToolStripMenuItem4.Enabled = True
                SF.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Me.ToolStripMenuItem4, Nothing)
            Else
                ' With no selection, delete is not passed to the loader and is disabled
                ' afterwards, so permissions can never enable it for an empty selection.
                SF.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Nothing, Nothing)
                Me.ToolStripMenuItem4.Enabled = False
            End If
        End If
    End Sub
    '*****************************************************************************************************
    Private Sub CreateColumn()
        Try
            ' Column keys are only lookup names. Display order comes from the order of Add calls,
            ' which must match the sub-item order in FillLst.
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            ' The row-number column has no descriptor, because it maps to no view column.
            LVData.Columns("0").Tag = Nothing

            LVData.Columns.Add("0_1", "شماره سند", 100)
            ' Each descriptor pairs a list column with its view column name and data type. The
            ' search builder and quick search use these to build filters on VIEW_PardakhtEjare.
            Dim DtForColumn1 As New SaveItem.PublicDataTypeForColumn
            DtForColumn1.ColumnName = "Id"
            DtForColumn1.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("0_1").Tag = DtForColumn1

            LVData.Columns.Add("7", "تاريخ پرداخت", 100)
            Dim DtForColumn8 As New SaveItem.PublicDataTypeForColumn
            DtForColumn8.ColumnName = "SanadDate"
            ' SanadDate is typed DateShamsi because the list shows it in the GetshamsiHistory
            ' form.
            DtForColumn8.DataType = CssEnum.ShareCssEnum.DataType.DateShamsi
            LVData.Columns("7").Tag = DtForColumn8

            LVData.Columns.Add("1", "صندوقدار", 150)
            Dim DtForColumn3 As New SaveItem.PublicDataTypeForColumn
            DtForColumn3.ColumnName = "Cashier"
            DtForColumn3.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("1").Tag = DtForColumn3

            LVData.Columns.Add("2", "مستاجر", 150)
            Dim DtForColumn4 As New SaveItem.PublicDataTypeForColumn
            DtForColumn4.ColumnName = "Mostajer"
            DtForColumn4.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("2").Tag = DtForColumn4

            LVData.Columns.Add("5", "مالك", 100)
            Dim DtForColumn7 As New SaveItem.PublicDataTypeForColumn
            DtForColumn7.ColumnName = "Malek"
            DtForColumn7.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("5").Tag = DtForColumn7
            'mablag daryafti
            LVData.Columns.Add("10", "مبلغ پرداختي", 150)
            Dim DtForColumn5 As New SaveItem.PublicDataTypeForColumn
            DtForColumn5.ColumnName = "Bestankar"
            DtForColumn5.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("10").Tag = DtForColumn5

            LVData.Columns.Add("18", "توضيحات", 150)
            Dim DtForColumn2 As New SaveItem.PublicDataTypeForColumn
            DtForColumn2.ColumnName = "Description"
            DtForColumn2.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("18").Tag = DtForColumn2

            LVData.Columns.Add("19", "تلفن1 مستاجر", 120)
            Dim DtForColumn21 As New SaveItem.PublicDataTypeForColumn
            DtForColumn21.ColumnName = "TelNumber1Mostajer"
            DtForColumn21.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("19").Tag = DtForColumn21

            LVData.Columns.Add("20", "تلفن2 مستاجر", 120)
            Dim DtForColumn22 As New SaveItem.PublicDataTypeForColumn
            DtForColumn22.ColumnName = "TelNumber2Mostajer"
            DtForColumn22.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("20").Tag = DtForColumn22

            LVData.Columns.Add("21", "موبايل مستاجر", 120)
            Dim DtForColumn23 As New SaveItem.PublicDataTypeForColumn
            DtForColumn23.ColumnName = "MobilMostajer"
            DtForColumn23.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("21").Tag = DtForColumn23

            LVData.Columns.Add("22", "فاكس مستاجر", 100)
            Dim DtForColumn24 As New SaveItem.PublicDataTypeForColumn
            DtForColumn24.ColumnName = "FaxNumberMostajer"
            DtForColumn24.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("22").Tag = DtForColumn24

            LVData.Columns.Add("23", "آدرس مستاجر", 250)
            Dim DtForColumn25 As New SaveItem.PublicDataTypeForColumn
            DtForColumn25.ColumnName = "AddressMostajer"
            DtForColumn25.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("23").Tag = DtForColumn25

            LVData.Columns.Add("24", "تلفن1 مالك", 120)
            Dim DtForColumn31 As New SaveItem.PublicDataTypeForColumn
            DtForColumn31.ColumnName = "TelNumber1Malek"
            DtForColumn31.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("24").Tag = DtForColumn31

            LVData.Columns.Add("25", "تلفن2 مالك", 120)
            Dim DtForColumn32 As New SaveItem.PublicDataTypeForColumn
            DtForColumn32.ColumnName = "TelNumber2Malek"
            DtForColumn32.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("25").Tag = DtForColumn32

            LVData.Columns.Add("26", "موبايل مالك", 120)
            Dim DtForColumn33 As New SaveItem.PublicDataTypeForColumn
            DtForColumn33.ColumnName = "MobilMalek"
            DtForColumn33.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("26").Tag = DtForColumn33

            LVData.Columns.Add("27", "فاكس مالك", 100)
            Dim DtForColumn34 As New SaveItem.PublicDataTypeForColumn
            DtForColumn34.ColumnName = "FaxNumberMalek"
            DtForColumn34.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("27").Tag = DtForColumn34

            LVData.Columns.Add("28", "آدرس مالك", 250)
            Dim DtForColumn35 As New SaveItem.PublicDataTypeForColumn
            DtForColumn35.ColumnName = "AddressMalek"
            DtForColumn35.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("28").Tag = DtForColumn35

            LVData.Columns.Add("29", "ويرايش گر", 100)
            Dim DtForColumn36 As New SaveItem.PublicDataTypeForColumn
            DtForColumn36.ColumnName = "UserEditor"
            DtForColumn36.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("29").Tag = DtForColumn36

            'end
            DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
    '*****************************************************************************************************
    Private Sub ShowFrmQuickSearch()
        ' The first call builds the window and gives it the connection, the IdOperation filter,
        ' this form and the list columns.
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.WithStandardSearch
            ' Passing StrSearch2 keeps quick searches inside the same IdOperation filter as the
            ' main list.
            FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.WithColumnName
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Text
            FrmQuickSearch.Show()
        Else
            Try
                ' Reuses the kept window. If Show throws, for example because the window was
                ' closed and disposed, the Catch builds a new one with the same settings.
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.WithStandardSearch
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.WithColumnName
                FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    '*****************************************************************************************************
    Private Sub DisposeFrmQuickSearch()
        ' Disposes the kept window if one was ever created. The field is not reset, so a later
        ' ShowFrmQuickSearch goes through its Catch and rebuilds the window.
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    Private Sub TSMReportDesigner_Click(sender As System.Object, e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim frmReportDesigner As New FrmManageDesignReport
            ' The designer works only from the list view as shown, with no sum row, and uses the
            ' form's Text as its first description.
            frmReportDesigner.GetSetParentObject = Me
            frmReportDesigner.TopMost = Me.TopMost
            frmReportDesigner.GozareshDesc1 = Me.Text
            frmReportDesigner.GozareshDesc2 = ""
            frmReportDesigner.GetSetUserName = Me.GetSetUserName
            frmReportDesigner.GetSetParentObject = Me
            frmReportDesigner.GetSetLst = LVData
            frmReportDesigner.CreateSumOfValue = False
            frmReportDesigner.FormModel = FrmManageDesignReport.Model.GetOnlyLIstView
            frmReportDesigner.ParentName = Me.Name
            frmReportDesigner.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' The cursor is reset after the dialog, on both the normal and the error path.
        Me.Cursor = Cursors.Default
    End Sub
End Class
