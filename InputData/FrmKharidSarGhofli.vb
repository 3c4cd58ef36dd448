Imports WinCreatorComponent
Imports RequireClass

Imports System.Data.SqlClient
Imports DialogDescription.Show
Imports RequireClass.OtherClass
Imports RequireClass.LoadClass
Imports RequireClass.LoadClass.LoadDesign
Imports RequireClass.DesignClass
Imports WinSearchCreator
Imports RequireClass.LoadClass.FillClass
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports RequireClass.FindItem

''' <summary>
''' Shows purchase-request records from VIEW_KharidSarGhofli in the LVData list view and lets the
''' user add, edit, copy, delete, search, print and design reports on them, or pick rows and return
''' them through the form's Tag. On load, FillDs builds a Select from the two filter strings, and
''' FillLst turns each row into a PublicKharidSarGhofliSaveItem stored in its ListViewItem's Tag;
''' the edit, copy, delete and return-selection paths read those Tags back. Editing, copying and
''' deleting first call ActiveUserEditor, which rereads the record's UserEditor column and lets the
''' action go on only when it is empty or equals the current user. When GetSetShow is set, the form
''' writes the user into UserEditor for GetSetSV's record on load and clears it with DBNull on
''' closing. Callers set the user, filter and SV properties before the form loads, since Load reads
''' them.
''' </summary>
Public Class FrmKharidSarGhofli
    ''' <summary>
    ''' Filled from configuration in Load; every query and stored-procedure call in the form uses
    ''' it, so no database work succeeds before Load has run.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' Free filter set by the search forms; the Refresh menu clears it, while StrSearch2 stays.
    ''' </summary>
    Dim StrSearch As String = ""

    ''' <summary>
    ''' Fixed filter joined to StrSearch on every refresh; copies are inserted with IdSaleStatus 5,
    ''' so under this default they appear in the list after the refresh.
    ''' </summary>
    Dim StrSearch2 As String = "IdSaleStatus = 5"
    ''' <summary>
    ''' When True, Load marks GetSetSV's record as being edited by GetSetUserName and FormClosing
    ''' clears that mark.
    ''' </summary>
    Dim Sho As Boolean = False
    ''' <summary>
    ''' Scratch text rebuilt for each row in FillLst to hold that row's joined area paths.
    ''' </summary>
    Dim Str As String = ""
    ''' <summary>
    ''' Replaced for every row in FillLst, so after a refresh it holds the areas of the last row
    ''' only.
    ''' </summary>
    Public ArrayOfMantaghe As New ArrayList
    ''ويرايش اطلاعات در زمان مراجعه
#Region "Variable Edit"

    ''' <summary>
    ''' Filled by ActiveUserEditor with the Id and UserEditor read back from the database; the lock
    ''' messages in Edit and Copy read its UserEditor right after that call.
    ''' </summary>
    Dim Svitem As New RequireClass.SaveItem.PublicKharidSarGhofliSaveItem
    ''ذخيره روي كدام ركورد در حال ويرايش است
    Dim SVSarGhofli As New RequireClass.SaveItem.PublicKharidSarGhofliSaveItem

#End Region

#Region " Properties  "

    ''' <summary>
    ''' Record the caller wants selected after each refresh and, with GetSetShow, the one whose
    ''' UserEditor is set on load and cleared on close.
    ''' </summary>
    Public Property GetSetSV() As RequireClass.SaveItem.PublicKharidSarGhofliSaveItem
        Get
            Return SVSarGhofli
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicKharidSarGhofliSaveItem)
            SVSarGhofli = value
        End Set
    End Property

    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal Value As String)
            StrSearch = Value
        End Set
    End Property

    Public Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal Value As String)
            StrSearch2 = Value
        End Set
    End Property


    Public Property GetSetShow() As Boolean
        Get
            Return Sho
        End Get
        Set(ByVal Value As Boolean)
            Sho = Value
        End Set
    End Property


    ''Setting for Selected Item
    Dim DoubleClickOrEnter As Boolean = False
    ''' <summary>
    ''' When True, Enter or a double-click on the list closes the form with the selection in Tag, so
    ''' a caller can use the form as a picker.
    ''' </summary>
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal Value As Boolean)
            DoubleClickOrEnter = Value
        End Set
    End Property

#End Region

#Region " LVData_KeyDown "

    ''' <summary>
    ''' Enter with nothing selected still closes, leaving Tag as Nothing so the caller can tell that
    ''' no row was chosen.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' Tag gets the live SelectedItems collection, whose item Tags are the
                    ' PublicKharidSarGhofliSaveItem objects built in FillLst.
                    Me.Tag = LVData.SelectedItems
                Else
                    Me.Tag = Nothing
                End If
                Close()
            End If
        End If

    End Sub

#End Region

#Region "LVData_MouseDoubleClick"
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter Then
            If LVData.SelectedItems.Count > 0 Then
                Me.Tag = LVData.SelectedItems
            Else
                Me.Tag = Nothing
            End If
            Close()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Passed to the permission loader and the report form to identify this screen's menu entry.
    ''' </summary>
    Dim MenuName As String = "MenuItem0244"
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
    Dim NewSalId As String = ""
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property

#Region " Form Load "

    ''' <summary>
    ''' Order matters: ConnStr must be set before any query, columns must exist before their saved
    ''' state and widths are applied and before FillLst adds subitems, and the refresh runs before
    ''' the lock update.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''Load Help
        CallHelp(sender, Me, "مديريت متقاضيان خريد سرقفلي")

        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value

        CreateColumn()  ''Creates columns for listview
        LoadState(LVData) ''Loads previous state of listview
        RefreshData(GetSetStrSearch, GetSetStrSearch2) ''Refresh Data
        ''If Show else Return Result
        If Sho = True Then
            ' The Id here is the one preset by the caller; the stored procedure receives
            ' GetSetSV.Id.
            UpdateUserEditorForKharidSarGhofli(GetSetSV.Id, GetSetUserName)
        End If
    End Sub


#End Region

#Region " UpdateUserEditor "

    Private Function UpdateUserEditorForKharidSarGhofli(ByVal Id As String, ByVal UserEditor As Object)
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection

        Try
            Conn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Conn
            Conn.Open()
            Cmd.CommandText = "UpdateUserEditorForKharidSarGhofli"
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            Cmd.Parameters("@Id").Value = Trim(GetSetSV.Id)
            Cmd.Parameters("@UserEditor").Value = UserEditor

            Cmd.ExecuteNonQuery()
            Conn.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' The Finally close covers the path where ExecuteNonQuery throws after Open.
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function

    Private Sub FrmKharidSarGhofli_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears only the mark that Load set, so it runs under the same GetSetShow condition.
        If Sho = True Then
            UpdateUserEditorForKharidSarGhofli(Me.GetSetSV.Id, DBNull.Value)
        End If

        ' Saves column widths under the form name; CreateColumn loads them back with
        ' LoadWidthOFColumn.
        SaveWidthOFColumn(LVData, Me.Name)
    End Sub

#End Region

#Region "Ly Refresh Data "

    ''' <summary>
    ''' Returns False when loading or filling fails; FillDs shows its own error message, FillLst
    ''' shows none.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst(FillDs(StrSearch, StrSearch2))
    End Function

#End Region

#Region " Function FillDs "

    ''' <summary>
    ''' Builds "Select * from VIEW_KharidSarGhofli" with the two filters joined by
    ''' JoinStrQueryToghether using "And", placed after Where only when the joined text is
    ''' non-empty; the filter texts go into the SQL as they are. Returns Nothing after showing an
    ''' error if the query fails.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String) As DataSet
        Dim DS As New DataSet
        Dim DT As New DataTable
        Dim Da As New SqlDataAdapter
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try

            Conn.ConnectionString = ConnStr
            Dim StrAll As String
            StrAll = JoinStrQueryToghether(StrSe, StrSe2, "And")
            If StrAll <> "" Then
                StrAll = " Where  " & StrAll & ""
            End If
            Cmd.CommandText = "Select * from VIEW_KharidSarGhofli " & StrAll & ""
            ' The empty table added here takes index 0 and the name Table1, so Fill, which writes
            ' to a table named Table, creates a second table at index 1; that is why FillLst and
            ' ActiveUserEditor read Tables(1).
            DS.Tables.Add(DT)

            Da.SelectCommand = Cmd
            Cmd.Connection = Conn
            Conn.Open()

            Da.Fill(DS)
            Conn.Close()
            Return DS
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            Return Nothing
        Finally
            ' Closes the connection if Fill threw while it was open.
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function

#End Region

#Region " Fill Listview "

    ''' <summary>
    ''' Rebuilds the list from Tables(1): each row becomes a PublicKharidSarGhofliSaveItem kept in
    ''' the ListViewItem's Tag, with subitems in the same order as the columns made by CreateColumn.
    ''' If ds is Nothing or a column read fails, the exception is swallowed and the function returns
    ''' False with the list partly filled.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            ' Cleared first so a refresh replaces rather than appends; the selection is lost here
            ' and set again below.
            LVData.Items.Clear()

            ' Becomes True once the row matching GetSetSV.Id has been selected, so only the first
            ' match is selected.
            Dim MySerch As Boolean = False
            Dim Item3 As PublicKharidSarGhofliSaveItem
            For i = 0 To ds.Tables(1).Rows.Count - 1
                Item3 = New PublicKharidSarGhofliSaveItem
                ' Only UserEditor is checked for DBNull below; the other columns are assigned as
                ' read.
                Item3.Id = ds.Tables(1).Rows(i).Item("Id") 'Id
                Item3.Persons.Id = ds.Tables(1).Rows(i).Item("IdPersons")
                Item3.Persons.Name = ds.Tables(1).Rows(i).Item("NPersons")
                Item3.Persons.Family = ds.Tables(1).Rows(i).Item("FPersons")
                Item3.Persons.TelNumber1 = ds.Tables(1).Rows(i).Item("Tel1Persons")
                Item3.Persons.TelNumber2 = ds.Tables(1).Rows(i).Item("Tel2Persons")
                Item3.Persons.FaxNumber = ds.Tables(1).Rows(i).Item("FaxPersons")
                Item3.Persons.Mobil = ds.Tables(1).Rows(i).Item("MobilPersons")
                Item3.Persons.Address = ds.Tables(1).Rows(i).Item("AddressPersons")

                ' FN_LN is Name and Family joined by one space, so Name X and Family Y give "X Y".
                Item3.Persons.FN_LN = Item3.Persons.Name & " " & Item3.Persons.Family

                Item3.AreaMin = ds.Tables(1).Rows(i).Item("AreaMin") '"مساحت حداقل مد نظر",
                Item3.AreaMax = ds.Tables(1).Rows(i).Item("AreaMax") ''"مساحت حداكنر مد نظر",
                Item3.Description = ds.Tables(1).Rows(i).Item("Description") '"شرح كلي",
                Item3.DateOperation = ds.Tables(1).Rows(i).Item("DateOperation") ''"تاريخ عمليات",
                Item3.PriceMin = ds.Tables(1).Rows(i).Item("PriceMin") ''"حداقل مبلغ خريد",
                Item3.PriceMax = ds.Tables(1).Rows(i).Item("PriceMax") ''"حداكثر مبلغ خريد",

                Item3.SarGhofliStatus.Id = ds.Tables(1).Rows(i).Item("IdSaleStatus") ''"وضعيت خريد سرقفلي",
                Item3.SarGhofliStatus.Name = ds.Tables(1).Rows(i).Item("SarGhofliStatus") ''"وضعيت خريد سرقفلي",

                ' UserEditor is kept as DBNull.Value when empty, which the IsNot DBNull.Value test
                ' before the last subitem relies on.
                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) Then
                    Item3.UserEditor = DBNull.Value
                Else
                    Item3.UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If

                ' Tel takes whichever phone is present, or both separated by a comma: "" and "555"
                ' give "555", "111" and "222" give "111,222", and two empty numbers give "". Tel
                ' is stored on the item but not shown as a column.
                If Item3.Persons.TelNumber1 = "" Then
                    Item3.Tel = Item3.Persons.TelNumber2
                ElseIf Item3.Persons.TelNumber2 = "" Then
                    Item3.Tel = Item3.Persons.TelNumber1
                ElseIf Item3.Persons.TelNumber1 <> "" And Item3.Persons.TelNumber2 <> "" Then
                    Item3.Tel = Item3.Persons.TelNumber1 & "," & Item3.Persons.TelNumber2
                End If

                Str = ""
                ' One lookup per row on ConnStr, so a refresh makes one extra database call for
                ' each record.
                ArrayOfMantaghe = New RequireClass.FindItem().FindMantagheForKharidSarGhofli(ConnStr, Item3.Id)
                If ArrayOfMantaghe.Count > 0 Then
                    ' All but the last area end with the separator and the last is added alone, so
                    ' the separator only goes between entries; each entry reads
                    ' Ostan/Shahr/Mantaghe/Bolvar/Name, and with no areas Str stays "".
                    For j = 0 To ArrayOfMantaghe.Count - 2
                        Str = Str & ArrayOfMantaghe(j).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(j).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(j).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(j).Bolvar.Name + "/" + ArrayOfMantaghe(j).Name & RequireClass.Seperator.SeperatorForFormatMoney
                    Next

                    Str = Str & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Name
                End If
                Item3.Mantaghe = Str
                Dim Item As New ListViewItem
                ' Row numbers are zero-padded to the digit count of the row total: with 120 rows
                ' the format is {0:D3} and the seventh row shows 007; with 9 rows it is {0:D1} and
                ' shows 7.
                Item.Text = String.Format("{0:D" & ds.Tables(1).Rows.Count.ToString.Length & "}", (i + 1))
                ' The date column shows DateOperation converted by
                ' ClassDateTime().GetshamsiHistory.
                Item.SubItems.Add(New ClassDateTime().GetshamsiHistory(Item3.DateOperation))
                Item.SubItems.Add(Item3.Persons.Name)
                Item.SubItems.Add(Item3.Persons.Family)
                Item.SubItems.Add(Item3.Mantaghe)
                Item.SubItems.Add(Item3.PriceMin)
                Item.SubItems.Add(Item3.PriceMax)
                Item.SubItems.Add(Item3.AreaMin)
                Item.SubItems.Add(Item3.AreaMax)
                Item.SubItems.Add(Item3.Description)

                Item.SubItems.Add(Item3.Persons.TelNumber1)
                Item.SubItems.Add(Item3.Persons.TelNumber2)
                Item.SubItems.Add(Item3.Persons.Mobil)
                Item.SubItems.Add(Item3.Persons.FaxNumber)
                Item.SubItems.Add(Item3.Persons.Address)
                Item.SubItems.Add(Item3.SarGhofliStatus.Name)

                ' An empty editor becomes an empty cell, so the subitem count still matches the
                ' column count.
                If Item3.UserEditor IsNot DBNull.Value Then
                    Item.SubItems.Add(Item3.UserEditor)
                Else
                    Item.SubItems.Add("")
                End If

                Item.StateImageIndex = 0
                ' Edit, Copy, Delete and the returned selection read this Tag; those handlers use
                ' Tag.Id late-bound.
                Item.Tag = Item3
                Item.BackColor = DesignClass.DefaultBackColorForListViewItem
                Item.ForeColor = DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(Item)
                ' Selects the row whose Id equals the preset GetSetSV.Id.
                If GetSetSV IsNot Nothing And MySerch = False Then
                    If GetSetSV.Id = Item3.Id Then
                        Item.Selected = True
                        MySerch = True
                    End If
                End If
            Next

            ' With no match, the first row is selected so keyboard actions have a target; an empty
            ' list leaves nothing selected.
            If MySerch = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region " ToolBar Items "

#Region " Refresh  "
    ''' <summary>
    ''' Drops the free search filter but keeps StrSearch2, so the list returns to the default
    ''' filtered view.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub
#End Region

#Region " Edit Click "

    ''' <summary>
    ''' Opens one modal edit form per selected row, in order; the lock check reads the record fresh,
    ''' and when another user holds it a message names that user from Svitem and the row is skipped.
    ''' No refresh happens here; the edit form gets the ListViewItem itself through GetSetItem.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i = 0 To LVData.SelectedItems.Count - 1
            Dim FrmE As New FrmEditKharidSarGhofli
            FrmE.GetSetUserName = GetSetUserName
            FrmE.GetSetNewSalId = GetSetNewSalId
            FrmE.GetSetRadif = LVData.SelectedItems(i).Text
            FrmE.GetSetProperties = DirectCast(LVData.SelectedItems(i).Tag, PublicKharidSarGhofliSaveItem)
            FrmE.GetSetItem = LVData.SelectedItems(i)
            ' The row's areas are read again from the database rather than taken from the list
            ' text.
            FrmE.GetSetMantaghe = New RequireClass.FindItem().FindMantagheForKharidSarGhofli(ConnStr, LVData.SelectedItems(i).Tag.Id)
            If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) Then
                FrmE.ShowDialog()
            Else
                InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
            End If
            ' Each edit form is disposed after its dialog closes or after the lock message.
            FrmE.Dispose()
        Next
    End Sub

#End Region

#Region " New  "

    ''' <summary>
    ''' The new-record form receives LVData itself through GetSetLst; this handler does no refresh
    ''' of its own.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FrmN As New FrmNewKharidSarGhofli
        FrmN.GetSetUserName = GetSetUserName
        FrmN.GetSetNewSalId = GetSetNewSalId
        FrmN.GetSetLst = LVData
        FrmN.ShowDialog()
    End Sub

#End Region

#Region "Exit "

    ''' <summary>
    ''' Also handles BtnCancle, so cancel returns the current selection in Tag just as Enter does.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Close()
    End Sub

#End Region

#Region "Delet"

    ''' <summary>
    ''' The list is refreshed whether or not the user confirmed, so the view reloads even on cancel.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

#End Region

#Region "Search"

    ''' <summary>
    ''' The search form gets a column list built from LVData's columns; its Tag, when set, replaces
    ''' StrSearch and is joined to StrSearch2 in FillDs.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSearch As New WinSearchCreator.FrmSearchCreator
        FrmSearch.GetSetListColumn_PublicDataTypeForColumn = New RequireClass.LoadClass.FillClass().FillArrByLstColumn(LVData)
        FrmSearch.ShowDialog()

        If FrmSearch.Tag IsNot Nothing Then
            GetSetStrSearch = FrmSearch.Tag
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
        End If
    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' Passes the list itself, the user and the menu name to the report form.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FrmRp As New DynamicReport.FrmReportSelectData
        FrmRp.GetSetUserName = GetSetUserName
        FrmRp.GetSetMenuName = GetSetMenuName
        FrmRp.SetGetDataListStyle = LVData
        FrmRp.ShowDialog()
    End Sub

#End Region

#Region " Copy Click "

    ''' <summary>
    ''' For each selected row in order: lock check, insert a copy with InsertKharidSarGhofli, take
    ''' the new Id it returns, then copy the row's areas to it. Any failure exits at once without
    ''' the refresh or success message, and copies already made for earlier rows stay in the
    ''' database.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = Windows.Forms.DialogResult.OK Then

            For i = 0 To LVData.SelectedItems.Count - 1
                If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) Then
                    Dim item3 As PublicKharidSarGhofliSaveItem = DirectCast(LVData.SelectedItems(i).Tag, PublicKharidSarGhofliSaveItem)
                    Dim ResultAdd As RequireClass.ResultBack.PublicResultBackProfessional = AddDataStatic_Copy(item3, GetSetUserName)
                    If ResultAdd.Result = True AndAlso ResultAdd.ResultError = False Then
                        Dim arrx As ArrayList = New RequireClass.FindItem().FindMantagheForKharidSarGhofli(ConnStr, LVData.SelectedItems(i).Tag.Id)
                        ' ResultAdd.Obj is the ExecuteScalar value from the insert, converted to
                        ' Decimal as the new record's Id.
                        Dim Resul As RequireClass.ResultBack.PublicResultBackProfessional = AddDataMantaghe_Copy(CDec(ResultAdd.Obj), arrx)
                        If Resul.Result = True AndAlso Resul.ResultError = False Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    Exit Sub
                End If
            Next
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
            InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")

        End If
    End Sub

#End Region

#Region " QuickSearch Click  "
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub
#End Region

#End Region

#Region " Function DelData "

    ''' <summary>
    ''' Tries every selected row and gathers failures instead of stopping; a row locked by another
    ''' user fails without a Description, so its detail line ends after the colon. Nothing is shown
    ''' when all deletions succeed.
    ''' </summary>
    Sub DelData()
        Dim Str As String = ""
        Dim ErrDescription As String = ""
        Dim obj As RequireClass.ResultBack.PublicResultBack
        For i = 0 To LVData.SelectedItems.Count - 1
            obj = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
            If obj.Result = False Then
                Str = Str & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbNewLine
                ErrDescription = ErrDescription & "رديف " & LVData.SelectedItems(i).Text & " :" & obj.Description & vbNewLine
            End If
        Next
        If Str <> "" Then
            ErrorMsgBox(ErrDescription, True, Str)
        End If
    End Sub

#End Region

#Region " ExcuteDelete "

    ''' <summary>
    ''' Returns Result True only after DeleteKharidSarGhofli ran; a row locked by another user gives
    ''' False with no Description, and an exception gives False with its message. The result is
    ''' assigned in Finally so both paths return it.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim rp As New RequireClass.ResultBack.PublicResultBack
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            If ActiveUserEditor(Id, GetSetUserName) Then
                Conn.ConnectionString = ConnStr
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Connection = Conn
                Cmd.CommandText = "DeleteKharidSarGhofli"
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                Cmd.Parameters("@Id").Value = Id
                Conn.Open()
                Cmd.ExecuteNonQuery()
                Conn.Close()
                rp.Result = True
            Else
                rp.Result = False
            End If
        Catch ex As Exception
            rp.Description = ex.Message
            rp.Result = False
        Finally
            ExcuteDelData = rp
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function

#End Region

#Region "Active User Editor"

    ''' <summary>
    ''' Reads the record again through FillDs with only an Id filter, so the default status filter
    ''' cannot hide it, and copies Id and UserEditor into Svitem. Returns True when UserEditor is
    ''' DBNull or equals UserName after trimming both. If anything throws, including no matching row
    ''' or FillDs returning Nothing, the Catch falls through with no Return and the function yields
    ''' False.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim DZ As New DataSet()
            ' The Id is placed between single quotes inside the filter text.
            DZ = FillDs(" Id='" & Id & "' ", "")
            Svitem.Id = DZ.Tables(1).Rows(0).Item("Id")

            If IsDBNull(DZ.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = DZ.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            End If
            If Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            End If
            Return False
        Catch ex As Exception
        End Try
    End Function
#End Region

#Region " Other Properties  "

    ''' <summary>
    ''' Set by the caller; when True the context menu disables new, edit, delete and copy.
    ''' </summary>
    Dim RDOF As Boolean = False

    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal Value As Boolean)
            RDOF = Value
        End Set
    End Property

#End Region

#Region " ContextMenuStrip1_Opening  "

    ''' <summary>
    ''' Recomputed on every opening: edit, delete and copy need a selection, then the permission
    ''' loader is given new, edit and delete, or only new when nothing is selected; copy is not
    ''' passed to it, so its state depends only on the selection and ReadOnlyForm.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
            Me.ToolStripMenuItem8.Enabled = False
        Else
            Dim Per As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                Me.ToolStripMenuItem4.Enabled = True
                Me.ToolStripMenuItem3.Enabled = True
                Me.ToolStripMenuItem8.Enabled = True
                Per.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4)
            Else
                Per.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , Me.ToolStripMenuItem2)
                Me.ToolStripMenuItem4.Enabled = False
                Me.ToolStripMenuItem3.Enabled = False
                Me.ToolStripMenuItem8.Enabled = False
            End If
        End If
    End Sub

#End Region

#Region " Add Data To Listview Columns "

    ''' <summary>
    ''' Column order must match the SubItems order in FillLst, since subitems pair with columns by
    ''' position. Each column's Tag holds the view column name and data type that the search form is
    ''' given through LVData; the row-number column has a Nothing Tag.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns.Item("0").Tag = Nothing

            LVData.Columns.Add("9", "تاريخ عمليات", 80)
            Dim itm9 As New PublicDataTypeForColumn
            itm9.ColumnName = "DateOperation"
            itm9.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Date
            LVData.Columns.Item("9").Tag = itm9

            LVData.Columns.Add("1", "نام متقاضي", 150)
            Dim itm1 As New PublicDataTypeForColumn
            itm1.ColumnName = "NPersons"
            itm1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("1").Tag = itm1

            LVData.Columns.Add("2", "نام خانوادگي متقاضي", 150)
            Dim itm2 As New PublicDataTypeForColumn
            itm2.ColumnName = "FPersons"
            itm2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("2").Tag = itm2

            ' This overload gives the area column no key and no Tag, so it carries no column name
            ' or type for the search form.
            LVData.Columns.Add("منطقه", 200)

            LVData.Columns.Add("5", "حداقل مبلغ سرقفلي", 120)
            Dim itm5 As New PublicDataTypeForColumn
            itm5.ColumnName = "PriceMin"
            itm5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Decimal
            LVData.Columns.Item("5").Tag = itm5

            LVData.Columns.Add("6", "حداكثر مبلغ سرقفلي", 120)
            Dim itm6 As New PublicDataTypeForColumn
            itm6.ColumnName = "PriceMax"
            itm6.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Decimal
            LVData.Columns.Item("6").Tag = itm6

            LVData.Columns.Add("7", "حداقل مساحت", 100)
            Dim itm7 As New PublicDataTypeForColumn
            itm7.ColumnName = "Area"
            itm7.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Decimal
            LVData.Columns.Item("7").Tag = itm7

            LVData.Columns.Add("7_1", "حداكثر مساحت", 100)
            Dim itm7_1 As New PublicDataTypeForColumn
            itm7_1.ColumnName = "Area"
            itm7_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Decimal
            LVData.Columns.Item("7_1").Tag = itm7_1

            LVData.Columns.Add("8", "شرح", 150)
            Dim itm8 As New PublicDataTypeForColumn
            itm8.ColumnName = "Description"
            itm8.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("8").Tag = itm8

            LVData.Columns.Add("10", "تلفن1 مالك", 120)
            Dim itm10 As New PublicDataTypeForColumn
            itm10.ColumnName = "Tel1Persons"
            itm10.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("10").Tag = itm10

            LVData.Columns.Add("11", "تلفن2 مالك", 120)
            Dim itm11 As New PublicDataTypeForColumn
            itm11.ColumnName = "Tel2Persons"
            itm11.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("11").Tag = itm11

            LVData.Columns.Add("12", "موبايل مالك", 80)
            Dim itm12 As New PublicDataTypeForColumn
            itm12.ColumnName = "MobilPersons"
            itm12.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("12").Tag = itm12

            LVData.Columns.Add("13", "فاكس مالك", 100)
            Dim itm13 As New PublicDataTypeForColumn
            itm13.ColumnName = "FaxPersons"
            itm13.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("13").Tag = itm13

            LVData.Columns.Add("14", "آدرس مالك", 100)
            Dim itm14 As New PublicDataTypeForColumn
            itm14.ColumnName = "AddressPersons"
            itm14.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("14").Tag = itm14

            LVData.Columns.Add("15", "وضعيت فروش", 100)
            Dim itm15 As New PublicDataTypeForColumn
            itm15.ColumnName = "SarGhofliStatus"
            itm15.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("15").Tag = itm15

            LVData.Columns.Add("16", "ويرايش گر", 100)
            Dim itm16 As New PublicDataTypeForColumn
            itm16.ColumnName = "UserEditor"
            itm16.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.sh_Nvarchar
            LVData.Columns.Item("16").Tag = itm16
            ' Saved widths are loaded only after every column exists.
            LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub

#End Region

    ''Copy
#Region "AddDataStatic"

    ''' <summary>
    ''' Inserts a new record from Sv's person, date, areas, description and prices, with
    ''' IdSaleStatus forced to 5 and UserEditor DBNull so the copy starts unlocked. Obj holds the
    ''' first column of the first row the procedure returns, which the Copy handler treats as the
    ''' new Id. On error it shows a message and returns Result False with ResultError True.
    ''' </summary>
    Public Function AddDataStatic_Copy(ByVal Sv As PublicKharidSarGhofliSaveItem, ByVal UserName As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim resultBack_Saving As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Conn
            Cmd.CommandText = "InsertKharidSarGhofli"
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            Cmd.Parameters.Add("@AreaMin", SqlDbType.Real)
            Cmd.Parameters.Add("@AreaMax", SqlDbType.Real)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            Cmd.Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
            Cmd.Parameters("@DateOperation").Value = Sv.DateOperation
            Cmd.Parameters("@AreaMin").Value = Trim(Sv.AreaMin)
            Cmd.Parameters("@AreaMax").Value = Trim(Sv.AreaMax)
            Cmd.Parameters("@Description").Value = Trim(Sv.Description)
            Cmd.Parameters("@PriceMin").Value = Trim(Sv.PriceMin)
            Cmd.Parameters("@PriceMax").Value = Trim(Sv.PriceMax)
            Cmd.Parameters("@IdSaleStatus").Value = 5
            ' MDate is today's date given as short-date text; SDate is derived from that same
            ' value by GetshamsiHistory, so both columns describe the same day.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Cmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName
            Cmd.Parameters("@UserEditor").Value = DBNull.Value
            Conn.Open()

            resultBack_Saving.Obj = Cmd.ExecuteScalar()
            resultBack_Saving.Result = True
            resultBack_Saving.ResultError = False
            Conn.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به خريد سرقفلي با شكست روبه رو گرديد.")
            resultBack_Saving.Obj = Nothing
            resultBack_Saving.Result = False
            resultBack_Saving.ResultError = True
        Finally
            AddDataStatic_Copy = resultBack_Saving
            If Conn.State = ConnectionState.Open Then Conn.Close()

        End Try
    End Function

    ''' <summary>
    ''' Inserts one InsertMantagheForKharidSarGhofli row per item of arrMantaghe, each cast to
    ''' PublicStreetSaveItem, on a single open connection, reusing the two parameters and changing
    ''' their values each pass. An empty list inserts nothing and still reports success. A failure
    ''' stops the loop, leaving earlier rows inserted, and the message asks the user to edit the
    ''' record.
    ''' </summary>
    Public Function AddDataMantaghe_Copy(ByVal IdKharidSarGhofliNew As Decimal, ByVal arrMantaghe As ArrayList) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim resultBack_Saving As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection

        Try
            Conn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Conn
            Conn.Open()


            Cmd.CommandText = "InsertMantagheForKharidSarGhofli"
            Cmd.Parameters.Add("@IdKharidSarGhofli", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)

            For i = 0 To arrMantaghe.Count - 1
                Dim Item2 As New PublicStreetSaveItem
                Item2 = CType(arrMantaghe.Item(i), PublicStreetSaveItem)
                Cmd.Parameters("@IdKharidSarGhofli").Value = Trim(IdKharidSarGhofliNew)
                Cmd.Parameters("@Idstreet").Value = Item2.Id
                Cmd.ExecuteNonQuery()
            Next

            resultBack_Saving.Result = True
            resultBack_Saving.ResultError = False
            Conn.Close()

        Catch ex As Exception

            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي خريد سرقفلي با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            resultBack_Saving.Obj = Nothing
            resultBack_Saving.Result = False
            resultBack_Saving.ResultError = True
        Finally
            AddDataMantaghe_Copy = resultBack_Saving
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function
#End Region

#Region " Quick Search  "

    ''' <summary>
    ''' One quick-search window is kept per form, so repeated clicks show the same window instead of
    ''' opening more.
    ''' </summary>
    Dim FrmQuickSearch As FrmQuickSearchByName
    Private Sub ShowFrmQuickSearch()
        ' A new window gets this form as parent, the connection, the column list, the title and
        ' StrSearch2 as an extra filter.
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName()
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.sr_KharidSarGhofli
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.sk_Food
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Text
            FrmQuickSearch.Show()
        Else
            ' If showing the kept window throws, for example after it was closed and disposed, a
            ' new one is built with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New FrmQuickSearchByName()
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.sr_KharidSarGhofli
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.sk_Food
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Disposes the kept quick-search window if one was created.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then FrmQuickSearch.Dispose()
    End Sub

#End Region

#Region " ReporterControlTSM1_ItemClicked "


    ''' <summary>
    ''' Opens the report designer with the list and the form title; FormModel is 1 and
    ''' CreateSumOfValue is False. Errors show a message, and the cursor is reset to default
    ''' afterward in either case.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try

            Dim FrmR As New FrmManageDesignReport
            FrmR.GetSetParentObject = Me
            FrmR.TopMost = Me.TopMost
            FrmR.GozareshDesc1 = Me.Text
            FrmR.GozareshDesc2 = ""
            FrmR.GetSetUserName = GetSetUserName
            FrmR.GetSetParentObject = Me
            FrmR.GetSetLst = LVData
            FrmR.CreateSumOfValue = False

            FrmR.FormModel = 1

            FrmR.ParentName = Me.Name
            FrmR.ShowDialog()

        Catch ex As Exception

            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")

        End Try
        Me.Cursor = Cursors.Default
    End Sub

#End Region


End Class
