Imports System.Data.SqlClient
Imports System.ComponentModel

''' <summary>
''' Windows form that lists the rows of VIEW_SarGhofli in LVData and lets the user add, edit, copy,
''' delete, search and report on them. Each list item's Tag holds a PublicSarGhofliSaveItem built
''' from its row. The UserEditor column works as a per-record edit lock: edit, copy and delete first
''' check that it is empty or equals the current user.
''' </summary>
Public Class FrmForoshSarGhofli
    Dim ConnStr As String = ""
    ''' <summary>
    ''' When true, the form writes the current user into UserEditor of the record in GetSetSV on
    ''' load. It clears that value again on close.
    ''' </summary>
    Dim Sho As Boolean = False
    ''' <summary>
    ''' StrSearch is the user's filter from the search builder, combined with StrSearch2 using And.
    ''' StrSearchId is then joined to that result using OR.
    ''' </summary>
    Dim StrSearch As String = "", StrSearchId As String = ""
    ''' <summary>
    ''' Base filter that stays in place when the user filter is cleared. By default only rows with
    ''' IdSaleStatus 5 are listed.
    ''' </summary>
    Dim StrSearch2 As String = "IdSaleStatus=5"
    Public ArrayOfDynamic As New ArrayList
    ''' <summary>
    ''' Scratch item filled by ActiveUserEditor with the Id and UserEditor it last read. Callers
    ''' read Svitem.UserEditor right after a failed check to name the user holding the record.
    ''' </summary>
    Dim Svitem As New RequireClass.SaveItem.PublicSarGhofliSaveItem
    ''' <summary>
    ''' Record the caller wants preselected in the list. When Sho is set, it is also the record
    ''' locked on load and released on close.
    ''' </summary>
    Dim SVSarGhofli As New RequireClass.SaveItem.PublicSarGhofliSaveItem
    ''' <summary>
    ''' Picker mode: when true, Enter or a double click hands the selection back to the caller
    ''' through Me.Tag and closes the form.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem0214"
    Dim NewSalId As String = ""
    Private RDOF As Boolean = False
    ''' <summary>
    ''' One quick search window is kept per form so later clicks reuse it instead of opening
    ''' another.
    ''' </summary>
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    Public Property GetSetSV() As RequireClass.SaveItem.PublicSarGhofliSaveItem
        Get
            Return SVSarGhofli
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicSarGhofliSaveItem)
            SVSarGhofli = value
        End Set
    End Property

    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal S As String)
            StrSearch = S
        End Set
    End Property
    Public Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal S As String)
            StrSearch2 = S
        End Set
    End Property
    Public Property GetSetShow() As Boolean
        Get
            Return Sho
        End Get
        Set(ByVal sh As Boolean)
            Sho = sh
        End Set
    End Property
    Public Property GetSetStrSearchId() As String
        Get
            Return StrSearchId
        End Get
        Set(ByVal ID As String)
            StrSearchId = ID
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
    ''' Only Enter in picker mode does anything here. The caller reads Me.Tag after the form closes,
    ''' and Nothing there means no row was chosen.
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
        Get
            Return MenuName
        End Get
        Set(ByVal MName As String)
            ' Stored trimmed. The value is passed to the permission loader and the report forms as
            ' the menu key.
            MenuName = Trim(MName)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal UName As String)
            UserName = Trim(UName)
        End Set
    End Property
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal SId As String)
            NewSalId = Trim(SId)
        End Set
    End Property
    ''' <summary>
    ''' Order matters here. ConnStr must be read before RefreshData touches the database, and
    ''' columns must exist before LoadState and FillLst use them. The lock is taken after the list
    ''' is filled.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "مديريت فروش سرقفلي")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
        If Sho Then
            UpdateUserEditorForSarGhofli(GetSetSV.Id, GetSetUserName)
        End If
    End Sub

    ''' <summary>
    ''' Writes UserEditor for the record, either the user name on load or DBNull on close. Errors
    ''' are shown rather than thrown, and the connection is closed in Finally on either path.
    ''' </summary>
    Private Function UpdateUserEditorForSarGhofli(ByVal Id As String, ByVal UserEditor As Object)
        Dim CmdUp As New SqlCommand, ConnUp As New SqlConnection
        Try
            ConnUp.ConnectionString = ConnStr
            CmdUp.CommandType = CommandType.StoredProcedure
            CmdUp.Connection = ConnUp
            ConnUp.Open()
            CmdUp.CommandText = "UpdateUserEditorForSarGhofli"
            CmdUp.Parameters.Add("@Id", SqlDbType.Decimal)
            CmdUp.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            ' The key comes from GetSetSV.Id, trimmed, not from the Id argument.
            CmdUp.Parameters("@Id").Value = Trim(GetSetSV.Id)
            CmdUp.Parameters("@UserEditor").Value = UserEditor
            CmdUp.ExecuteNonQuery()
            ConnUp.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If ConnUp.State = ConnectionState.Open Then ConnUp.Close()
        End Try
    End Function
    Private Sub FrmForoshSarGhofli_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Sho Then
            ' Writing DBNull releases the record so ActiveUserEditor lets other users edit it
            ' again.
            UpdateUserEditorForSarGhofli(GetSetSV.Id, DBNull.Value)
        End If
        ' Column widths are saved under the form name, matching the LoadWidthOFColumn call in
        ' CreateColumn.
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, MyClass.Name)
    End Sub
    ''' <summary>
    ''' Reloads the list using the given filters plus the stored id filter. It returns False when
    ''' loading or filling failed, for example when FillDs returned Nothing.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst(FillDs(StrSearch, StrSearch2, GetSetStrSearchId))

    End Function

    ''' <summary>
    ''' Builds "Select * from VIEW_SarGhofli" plus an optional Where clause and loads the result. On
    ''' error it shows a message and returns Nothing.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String, ByVal StrSeId As String) As DataSet
        Dim DsFn As New DataSet, DtDs1Fn As New DataTable, DaFn As New SqlDataAdapter
        Dim CmdFn As New SqlCommand, ConnFn As New SqlConnection
        Try
            ConnFn.ConnectionString = ConnStr
            Dim StrCmd As String
            ' The first two filters are joined using And, and the id filter is then joined to that
            ' using OR. When every part is empty, no Where clause is added.
            Dim StrC As String = RequireClass.OtherClass.JoinStrQueryToghether(StrSe, StrSe2, "And")
            Dim StrCF As String = RequireClass.OtherClass.JoinStrQueryToghether(StrC, StrSeId, "OR")
            If StrCF <> "" Then StrCF = " Where  " & StrCF & ""
            StrCmd = "Select * from VIEW_SarGhofli " & StrCF & ""
            CmdFn.CommandText = StrCmd
            ' The empty table added first takes index 0. Fill then adds its result table at index
            ' 1, which is why FillLst and ActiveUserEditor read Tables(1).
            DsFn.Tables.Add(DtDs1Fn)
            DaFn.SelectCommand = CmdFn
            CmdFn.Connection = ConnFn
            ConnFn.Open()
            DaFn.Fill(DsFn)
            ConnFn.Close()
            Return DsFn
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            Return Nothing
        Finally
            If ConnFn.State = ConnectionState.Open Then ConnFn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds LVData from Tables(1), one item per row. If ds is Nothing or a column read fails,
    ''' the exception is caught and False is returned, possibly leaving a partly filled list.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim Blnselected As Boolean = False
            For I As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim SarGhofli As New RequireClass.SaveItem.PublicSarGhofliSaveItem
                SarGhofli.Id = ds.Tables(1).Rows(I).Item("Id")
                SarGhofli.Persons.Id = ds.Tables(1).Rows(I).Item("IdPersons")
                SarGhofli.Persons.Name = ds.Tables(1).Rows(I).Item("NPersons")
                SarGhofli.Persons.Family = ds.Tables(1).Rows(I).Item("FPersons")
                SarGhofli.Persons.TelNumber1 = ds.Tables(1).Rows(I).Item("Tel1Persons")
                SarGhofli.Persons.TelNumber2 = ds.Tables(1).Rows(I).Item("Tel2Persons")
                SarGhofli.Persons.FaxNumber = ds.Tables(1).Rows(I).Item("FaxPersons")
                SarGhofli.Persons.Mobil = ds.Tables(1).Rows(I).Item("MobilPersons")
                SarGhofli.Persons.Address = ds.Tables(1).Rows(I).Item("AddressPersons")
                ' FN_LN is the display name: first name, a space, then family name.
                SarGhofli.Persons.FN_LN = SarGhofli.Persons.Name & " " & SarGhofli.Persons.Family
                SarGhofli.Address = ds.Tables(1).Rows(I).Item("Address")
                SarGhofli.Street.Id = ds.Tables(1).Rows(I).Item("IdStreet")
                SarGhofli.Street.Name = ds.Tables(1).Rows(I).Item("Street")
                SarGhofli.Street.Bolvar.Id = ds.Tables(1).Rows(I).Item("IdBolvar")
                SarGhofli.Street.Bolvar.Name = ds.Tables(1).Rows(I).Item("Bolvar")
                SarGhofli.Street.Bolvar.Mantaghe.Id = ds.Tables(1).Rows(I).Item("IdMantaghe")
                SarGhofli.Street.Bolvar.Mantaghe.Name = ds.Tables(1).Rows(I).Item("Mantaghe")
                SarGhofli.Street.Bolvar.Mantaghe.Shahr.Id = ds.Tables(1).Rows(I).Item("IdShahr")
                SarGhofli.Street.Bolvar.Mantaghe.Shahr.Name = ds.Tables(1).Rows(I).Item("Shahr")
                SarGhofli.Street.Bolvar.Mantaghe.Shahr.Ostan.Id = ds.Tables(1).Rows(I).Item("IdOstan")
                SarGhofli.Street.Bolvar.Mantaghe.Shahr.Ostan.Name = ds.Tables(1).Rows(I).Item("Ostan")
                ' Location path from the widest level to the narrowest, separated by slashes:
                ' Ostan/Shahr/Mantaghe/Bolvar/Street.
                SarGhofli.NameMantaghe = SarGhofli.Street.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & SarGhofli.Street.Bolvar.Mantaghe.Shahr.Name & "/" & SarGhofli.Street.Bolvar.Mantaghe.Name & "/" & SarGhofli.Street.Bolvar.Name & "/" & SarGhofli.Street.Name
                SarGhofli.Area = ds.Tables(1).Rows(I).Item("Area")
                SarGhofli.Description = ds.Tables(1).Rows(I).Item("Description")
                SarGhofli.DateOperation = ds.Tables(1).Rows(I).Item("DateOperation")
                SarGhofli.PriceMin = ds.Tables(1).Rows(I).Item("PriceMin")
                SarGhofli.PriceMax = ds.Tables(1).Rows(I).Item("PriceMax")
                SarGhofli.SarGhofliStatus.Id = ds.Tables(1).Rows(I).Item("IdSaleStatus")
                SarGhofli.SarGhofliStatus.Name = ds.Tables(1).Rows(I).Item("SarGhofliStatus")
                ' A NULL UserEditor is kept as DBNull so later checks can tell an unlocked record
                ' from one held by a user.
                If IsDBNull(ds.Tables(1).Rows(I).Item("UserEditor")) Then
                    SarGhofli.UserEditor = DBNull.Value
                Else
                    SarGhofli.UserEditor = ds.Tables(1).Rows(I).Item("UserEditor")
                End If
                ' Tel merges the two phone numbers. If the first is empty, the second is used
                ' (possibly empty too). If only the second is empty, the first is used. Otherwise
                ' both are joined, so "111" and "222" give "111,222".
                If SarGhofli.Persons.TelNumber1 = "" Then
                    SarGhofli.Tel = SarGhofli.Persons.TelNumber2
                ElseIf SarGhofli.Persons.TelNumber2 = "" Then
                    SarGhofli.Tel = SarGhofli.Persons.TelNumber1
                ElseIf SarGhofli.Persons.TelNumber1 <> "" And SarGhofli.Persons.TelNumber2 <> "" Then
                    SarGhofli.Tel = SarGhofli.Persons.TelNumber1 & "," & SarGhofli.Persons.TelNumber2
                End If
                Dim item As New System.Windows.Forms.ListViewItem
                ' Row numbers are zero-padded to the digit count of the row total. With 120 rows
                ' the format is D3, so row 7 shows as "007".
                item.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", I + 1)
                ' Sub-items must follow the column order set in CreateColumn. The date goes second
                ' because column key "9" was added second.
                item.SubItems.Add((New RequireClass.ClassDateTime).GetshamsiHistory(SarGhofli.DateOperation))
                item.SubItems.Add(SarGhofli.Persons.Name)
                item.SubItems.Add(SarGhofli.Persons.Family)
                item.SubItems.Add(SarGhofli.Address)
                item.SubItems.Add(SarGhofli.NameMantaghe)
                item.SubItems.Add(SarGhofli.PriceMin)
                item.SubItems.Add(SarGhofli.PriceMax)
                item.SubItems.Add(SarGhofli.Area)
                item.SubItems.Add(SarGhofli.Description)
                item.SubItems.Add(SarGhofli.Persons.TelNumber1)
                item.SubItems.Add(SarGhofli.Persons.TelNumber2)
                item.SubItems.Add(SarGhofli.Persons.Mobil)
                item.SubItems.Add(SarGhofli.Persons.FaxNumber)
                item.SubItems.Add(SarGhofli.Persons.Address)
                item.SubItems.Add(SarGhofli.SarGhofliStatus.Name)
                ' A DBNull editor is shown as an empty cell.
                If SarGhofli.UserEditor IsNot DBNull.Value Then
                    item.SubItems.Add(SarGhofli.UserEditor)
                Else
                    item.SubItems.Add("")
                End If
                item.StateImageIndex = 0
                ' The Tag carries the full record. The edit, copy and delete handlers read Tag.Id
                ' and Tag from the selected items.
                item.Tag = SarGhofli
                item.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                item.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(item)
                ' Only the first item whose Id matches GetSetSV.Id is selected. If none matches,
                ' the first item is selected so the list never opens without a selection.
                If Not GetSetSV Is Nothing And Blnselected = False Then
                    If GetSetSV.Id = SarGhofli.Id Then
                        item.Selected = True
                        Blnselected = True
                    End If
                End If
            Next
            If Blnselected = False Then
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
    ''' Drops only the user filter. StrSearch2 and the id filter still apply on reload.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' Opens one modal edit form per selected item, in order. A record locked by another user gets
    ''' a message instead. That message uses the editor name just stored in Svitem by
    ''' ActiveUserEditor.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim EditForm As New FrmEditForoshSarGhofli
            EditForm.GetSetUserName = GetSetUserName
            EditForm.GetSetNewSalId = GetSetNewSalId
            EditForm.GetSetRadif = LVData.SelectedItems.Item(i).Text
            EditForm.GetSetProperties = LVData.SelectedItems.Item(i).Tag
            EditForm.GetSetItem = LVData.SelectedItems.Item(i)
            If ActiveUserEditor(LVData.SelectedItems.Item(i).Tag.Id, GetSetUserName) Then
                EditForm.ShowDialog()
            Else
                DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems.Item(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
            End If
            ' The edit form is disposed on both branches, since it is created before the lock
            ' check.
            EditForm.Dispose()
        Next
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim Frm As New FrmNewForoshSarGhofli
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        ' The new-record form gets the list control itself, not a copy of its rows.
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared by the menu item and BtnCancle. Unlike Enter and double click, it returns the
    ''' selection in Me.Tag even when picker mode is off.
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
    ''' The list is reloaded whether or not the user confirmed the delete.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim Frm As New WinSearchCreator.FrmSearchCreator
        Frm.GetSetListColumn_PublicDataTypeForColumn = (New RequireClass.LoadClass.FillClass).FillArrByLstColumn(LVData)
        Frm.ShowDialog()
        ' A Nothing Tag from the search builder means it was dismissed. In that case the current
        ' filter and list are kept.
        If Frm.Tag IsNot Nothing Then
            GetSetStrSearch = Frm.Tag
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
        End If
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim Frm As New DynamicReport.FrmReportSelectData
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetMenuName = GetSetMenuName
        Frm.SetGetDataListStyle = LVData
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Inserts a copy of each selected record. A locked record or a failed insert stops the loop,
    ''' and copies already inserted stay in the database. On the lock path the list is not
    ''' refreshed. The success message appears only after every selected row was copied.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If DialogDescription.Show.QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = Windows.Forms.DialogResult.OK Then

            For i As Integer = 0 To LVData.SelectedItems.Count - 1
                If ActiveUserEditor(LVData.SelectedItems.Item(i).Tag.Id, GetSetUserName) Then
                    Dim Svi As RequireClass.SaveItem.PublicSarGhofliSaveItem = LVData.SelectedItems.Item(i).Tag
                    Dim DataResult As RequireClass.ResultBack.PublicResultBackProfessional
                    DataResult = AddDataStatic_Copy(Svi, GetSetUserName)
                    If DataResult.Result = False Then
                        RefreshData(GetSetStrSearch, GetSetStrSearch2)
                        Exit Sub
                    End If
                Else
                    DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems.Item(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    Exit Sub
                End If
            Next
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' Deletes each selected record and collects failures. A single error box then lists every row
    ''' that could not be deleted, with each row's reason.
    ''' </summary>
    Public Sub DelData()
        Dim StrMessageSum As String = ""
        Dim StrDescriptionSum As String = ""
        For I As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim ResultDelPrs As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems.Item(I).Tag.Id)
            If ResultDelPrs.Result = False Then
                StrMessageSum = StrMessageSum & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems.Item(I).Text & " وجود ندارد." & vbCrLf
                StrDescriptionSum = StrDescriptionSum & "رديف " & LVData.SelectedItems.Item(I).Text & " :" & ResultDelPrs.Description & vbCrLf
            End If
        Next
        If StrMessageSum <> "" Then
            DialogDescription.Show.ErrorMsgBox(StrDescriptionSum, True, StrMessageSum)
        End If
    End Sub
    ''' <summary>
    ''' Runs DeleteSarGhofli only when ActiveUserEditor allows it. A locked record yields Result
    ''' False with an empty Description. A database error yields Result False with the exception
    ''' message.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim ResultDelDataProgramPriority As New RequireClass.ResultBack.PublicResultBack
        Dim CmdDl As New SqlCommand, ConnDl As New SqlConnection
        Try
            If ActiveUserEditor(Id, GetSetUserName) Then
                ConnDl.ConnectionString = ConnStr
                CmdDl.CommandType = CommandType.StoredProcedure
                CmdDl.Connection = ConnDl
                CmdDl.CommandText = "DeleteSarGhofli"
                CmdDl.Parameters.Add("@Id", SqlDbType.Decimal)
                CmdDl.Parameters("@Id").Value = Id
                ConnDl.Open()
                CmdDl.ExecuteNonQuery()
                ConnDl.Close()
                ResultDelDataProgramPriority.Result = True
            Else
                ResultDelDataProgramPriority.Result = False
            End If
        Catch ex As Exception
            ResultDelDataProgramPriority.Description = ex.Message
            ResultDelDataProgramPriority.Result = False
        Finally
            ' Set in Finally so the result object is returned on the success, locked and error
            ' paths alike.
            ExcuteDelData = ResultDelDataProgramPriority
            If ConnDl.State = ConnectionState.Open Then ConnDl.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads the record's current UserEditor from the database instead of the list, so a lock taken
    ''' after the list was loaded is still seen. It returns True when the value is NULL or equals
    ''' UserName after trimming.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Dim DsSp As DataSet
        Try
            DsSp = New DataSet
            ' The Id is placed into the filter text as a quoted literal, with no other filters.
            DsSp = FillDs(" Id='" & Id & "' ", "", "")
            Svitem.Id = DsSp.Tables(1).Rows(0).Item("Id")
            If IsDBNull(DsSp.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = DsSp.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            End If
            ' Reached when another user holds the record. If the row is missing or the query
            ' fails, the exception is swallowed and the function ends without Return, giving
            ' False, the Boolean default.
            Return False
        Catch ex As Exception

        End Try
    End Function

    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(value As Boolean)
            RDOF = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only mode disables new, edit, delete and copy and skips the permission check. Otherwise
    ''' edit, delete and copy depend on having a selection.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem8.Enabled = False
            Exit Sub
        End If

        Dim MainFormPermission As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions

        If LVData.SelectedItems.Count > 0 Then

            ToolStripMenuItem4.Enabled = True
            ToolStripMenuItem3.Enabled = True
            ToolStripMenuItem8.Enabled = True

            ' The enabled items are then passed to the permission loader for this user and menu
            ' name. Copy is not passed, so it stays enabled whenever rows are selected.
            MainFormPermission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
        Else
            MainFormPermission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2)
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem8.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Column keys are set and read as strings, and they do not follow display order. The
    ''' row-number column has a Nothing Tag because no database column backs it.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns.Item("0").Tag = Nothing
            LVData.Columns.Add("9", "تاريخ عمليات", 80)
            Dim DatiTypeDateOperation As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeDateOperation.ColumnName = "DateOperation"
            DatiTypeDateOperation.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.TarikhShamsi
            ' Each column's Tag pairs it with its VIEW_SarGhofli column name and data type.
            ' FillArrByLstColumn reads these when building the search builder's column list.
            LVData.Columns.Item("9").Tag = DatiTypeDateOperation
            LVData.Columns.Add("1", "نام متقاضي", 150)
            Dim DatiTypeNPersons As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeNPersons.ColumnName = "NPersons"
            DatiTypeNPersons.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("1").Tag = DatiTypeNPersons
            LVData.Columns.Add("2", "نام خانوادگي متقاضي", 150)
            Dim DatiTypeFPersons As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeFPersons.ColumnName = "FPersons"
            DatiTypeFPersons.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("2").Tag = DatiTypeFPersons
            LVData.Columns.Add("3", "آدرس ملك", 200)
            Dim DatiTypeAddress As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeAddress.ColumnName = "Address"
            DatiTypeAddress.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("3").Tag = DatiTypeAddress
            LVData.Columns.Add("4", "منطقه", 100)
            Dim DatiTypeMantaghe As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeMantaghe.ColumnName = "Mantaghe"
            DatiTypeMantaghe.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("4").Tag = DatiTypeMantaghe
            LVData.Columns.Add("5", "حداقل مبلغ سرقفلي", 120)
            Dim DatiTypePriceMin As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypePriceMin.ColumnName = "PriceMin"
            DatiTypePriceMin.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns.Item("5").Tag = DatiTypePriceMin
            LVData.Columns.Add("6", "حداكثر مبلغ سرقفلي", 120)
            Dim DatiTypePriceMax As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypePriceMax.ColumnName = "PriceMax"
            DatiTypePriceMax.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns.Item("6").Tag = DatiTypePriceMax
            LVData.Columns.Add("7", "مساحت", 100)
            Dim DatiTypeArea As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeArea.ColumnName = "Area"
            DatiTypeArea.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns.Item("7").Tag = DatiTypeArea
            LVData.Columns.Add("8", "شرح", 150)
            Dim DatiTypeDescription As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeDescription.ColumnName = "Description"
            DatiTypeDescription.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("8").Tag = DatiTypeDescription
            LVData.Columns.Add("10", "تلفن1 مالك", 120)
            Dim DatiTypeTel1Persons As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeTel1Persons.ColumnName = "Tel1Persons"
            DatiTypeTel1Persons.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("10").Tag = DatiTypeTel1Persons
            LVData.Columns.Add("11", "تلفن2 مالك", 120)
            Dim DatiTypeTel2Persons As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeTel2Persons.ColumnName = "Tel2Persons"
            DatiTypeTel2Persons.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("11").Tag = DatiTypeTel2Persons
            LVData.Columns.Add("12", "موبايل مالك", 80)
            Dim DatiTypeMobilPersons As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeMobilPersons.ColumnName = "MobilPersons"
            DatiTypeMobilPersons.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("12").Tag = DatiTypeMobilPersons
            LVData.Columns.Add("13", "فاكس مالك", 100)
            Dim DatiTypeFaxPersons As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeFaxPersons.ColumnName = "FaxPersons"
            DatiTypeFaxPersons.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("13").Tag = DatiTypeFaxPersons
            LVData.Columns.Add("14", "آدرس مالك", 100)
            Dim DatiTypeAddressPersons As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeAddressPersons.ColumnName = "AddressPersons"
            DatiTypeAddressPersons.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("14").Tag = DatiTypeAddressPersons
            LVData.Columns.Add("15", "وضعيت فروش", 100)
            Dim DatiTypeSarGhofliStatus As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeSarGhofliStatus.ColumnName = "SarGhofliStatus"
            DatiTypeSarGhofliStatus.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("15").Tag = DatiTypeSarGhofliStatus
            LVData.Columns.Add("16", "ويرايش گر", 100)
            Dim DatiTypeUserEditor As New RequireClass.SaveItem.PublicDataTypeForColumn
            DatiTypeUserEditor.ColumnName = "UserEditor"
            DatiTypeUserEditor.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("16").Tag = DatiTypeUserEditor
            ' Saved widths are applied only after all columns exist.
            RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a new record through InsertSarGhofli using the values of Sv. The scalar the
    ''' procedure returns is stored in Obj. On error it shows a message and returns Result False
    ''' with ResultError True.
    ''' </summary>
    Public Function AddDataStatic_Copy(ByVal Sv As RequireClass.SaveItem.PublicSarGhofliSaveItem, ByVal UserName As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlCommand, Conn As New SqlConnection
        Dim DataResult As New RequireClass.ResultBack.PublicResultBackProfessional
        Try
            Conn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Conn
            Cmd.CommandText = "InsertSarGhofli"
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Address", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@Area", SqlDbType.Real)

            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            Cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            Cmd.Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
            Cmd.Parameters("@IdStreet").Value = Trim(Sv.Street.Id)
            Cmd.Parameters("@DateOperation").Value = Sv.DateOperation
            Cmd.Parameters("@Address").Value = Trim(Sv.Address)
            ' Numeric values are passed as trimmed strings, and the parameter converts them to the
            ' declared SQL types.
            Cmd.Parameters("@Area").Value = Trim(Sv.Area)

            Cmd.Parameters("@Description").Value = Trim(Sv.Description)
            Cmd.Parameters("@PriceMin").Value = Trim(Sv.PriceMin)
            Cmd.Parameters("@PriceMax").Value = Trim(Sv.PriceMax)
            Cmd.Parameters("@IdSaleStatus").Value = 5 ' بايد مشخص گردد چون از اين فرم ادرسات تغيير نميكند
            ' MDate is today's date as a short date string. SDate is derived from that same value
            ' through GetshamsiHistory, so both describe the same day.
            Cmd.Parameters("@MDate").Value = Trim(Now.ToShortDateString)
            Cmd.Parameters("@SDate").Value = (New RequireClass.ClassDateTime).GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            ' The owner comes from the form's user name property, not from the UserName argument.
            Cmd.Parameters("@UserName").Value = GetSetUserName
            ' The copy is inserted with no editor, so it starts unlocked.
            Cmd.Parameters("@UserEditor").Value = DBNull.Value
            Conn.Open()
            DataResult.Obj = Cmd.ExecuteScalar
            DataResult.Result = True
            DataResult.ResultError = False
            Conn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش سرقفلي با شكست روبه رو گرديد.")
            DataResult.Obj = Nothing
            DataResult.Result = False
            DataResult.ResultError = True
        Finally
            AddDataStatic_Copy = DataResult
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' The first call builds the window with this form's connection, column list, base filter and
    ''' title. Later calls only show and focus it again.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SearchByFilteringSarGhofli
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Word
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' If showing the kept window throws, for instance because it was closed and disposed,
            ' a new window with the same settings replaces it.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SearchByFilteringSarGhofli
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Word
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Disposes the kept quick search window if one was ever created.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the report designer on the current list contents in dynamic mode, with no totals. Any
    ''' error is shown, and the cursor is reset afterwards either way.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(sender As Object, e As EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim Frm As New FrmManageDesignReport
            Frm.GetSetParentObject = Me
            Frm.TopMost = Me.TopMost
            Frm.GozareshDesc1 = Me.Text
            Frm.GozareshDesc2 = ""
            Frm.GetSetUserName = GetSetUserName
            Frm.GetSetParentObject = Me
            Frm.GetSetLst = LVData
            Frm.CreateSumOfValue = False
            Frm.FormModel = FrmManageDesignReport.Model.Dynamic
            Frm.ParentName = Me.Name
            Frm.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
