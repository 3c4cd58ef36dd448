Imports System.Data.SqlClient
Imports RequireClass
Imports RequireClass.CssEnum
Imports RequireClass.ResultBack
Imports RequireClass.OtherClass
Imports RequireClass.DesignClass
Imports RequireClass.LoadClass
Imports DialogDescription.Show
Imports WinSearchCreator
Imports WinSearchCreator.FrmQuickSearchByName
Imports WinSearchCreator.FrmQuickSearchByName.SearchOnColumn


''' <summary>
''' Lists the rows of VIEW_KharidPhone in LVData, filtered by two Where fragments, and lets the user
''' pick, add, edit, copy, delete, search and report on them. Load reads the connection string,
''' builds the columns and calls RefreshData. RefreshData runs FillDs to query the view, then
''' FillLst to turn each row into a PublicKharidPhoneSaveItem kept in the list item's Tag. Edit,
''' copy and delete first call ActiveUserEditor, which rereads the row and allows the action only
''' when its UserEditor is empty or matches the current user. When GetSetShow is set, Load writes
''' the current user into UserEditor for GetSetSV and FormClosing clears it. Callers read the chosen
''' items from Me.Tag after the form closes.
''' </summary>
Public Class FrmKharidPhone

    ''' <summary>
    ''' Filled in Load; every database call in this form depends on Load having run first.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' User-chosen Where fragment, set from the search creator and cleared by the show-all item.
    ''' </summary>
    Private StrSearch As String = ""
    ''' <summary>
    ''' Base Where fragment, joined with StrSearch by "And" on every refresh, so by default only
    ''' rows with IdSaleStatus 7 are listed; copies are inserted with that same status.
    ''' </summary>
    Private StrSearch2 As String = "IdSaleStatus = 7"
    ''' <summary>
    ''' When True, Load marks GetSetSV's record as being edited by this user and FormClosing clears
    ''' that mark again.
    ''' </summary>
    Private Sho As Boolean = False
    ''' <summary>
    ''' Scratch text that FillLst rebuilds for each row's location path.
    ''' </summary>
    Private Str As String = ""
    ''' <summary>
    ''' Overwritten for every row in FillLst, so after a refresh it holds the list of the last row
    ''' only.
    ''' </summary>
    Public ArrayOfMantaghe As New ArrayList
    ''' <summary>
    ''' Filled by ActiveUserEditor with the rechecked row's Id and UserEditor; the lock-conflict
    ''' messages read UserEditor from here, so they are only meaningful right after that call.
    ''' </summary>
    Private Svitem As New RequireClass.SaveItem.PublicKharidPhoneSaveItem
    ''' <summary>
    ''' Record to preselect in FillLst and, together with GetSetShow, to mark as in use while the
    ''' form is open.
    ''' </summary>
    Private SVPhone As New RequireClass.SaveItem.PublicKharidPhoneSaveItem

    ''' <summary>
    ''' When True, Enter or a double click on the list returns the selection and closes the form.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False

    Private UserName As String = ""
    ''' <summary>
    ''' Menu key handed to the permission code and the report form.
    ''' </summary>
    Private MenuName As String = "MenuItem0243"

#Region "Variable Security"
    Dim NewSalId As String = "1386"
    ''' <summary>
    ''' Backing field of ReadOnlyForm.
    ''' </summary>
    Private RDOF As Boolean = False
#End Region

#Region "Variable QuickSearch"
    ''' <summary>
    ''' One quick-search window, reused between clicks and rebuilt when showing it fails.
    ''' </summary>
    Private FrmQuickSearch As FrmQuickSearchByName
#End Region

#Region "Property of FrmKharidPhone"

    Public Property GetSetSV() As RequireClass.SaveItem.PublicKharidPhoneSaveItem
        Get
            Return SVPhone
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicKharidPhoneSaveItem)
            SVPhone = value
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


    Public Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal value As String)
            StrSearch2 = value
        End Set
    End Property
    Public Property GetSetShow() As Boolean
        Get
            Return Sho
        End Get
        Set(ByVal value As Boolean)
            Sho = value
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

#End Region

    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown

        ' Only in picker mode; otherwise Enter does nothing in this handler.
        If DoubleClickOrEnter Then
            If e.KeyCode = Keys.Enter Then

                If LVData.SelectedItems.Count > 0 Then
                    ' The caller reads the selected items from Tag after Close; Nothing means
                    ' nothing was selected.
                    Me.Tag = LVData.SelectedItems
                Else
                    Me.Tag = Nothing
                End If

                Me.Close()

            End If
        End If

    End Sub

    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick

        ' Same picker rule as the Enter key handler.
        If DoubleClickOrEnter Then

            If LVData.SelectedItems.Count > 0 Then
                Me.Tag = LVData.SelectedItems
            Else
                Me.Tag = Nothing
            End If

            Me.Close()

        End If

    End Sub

#Region "Load UserPermissions"

    Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            ' Stored trimmed; the value is passed on to the permission call and the report forms.
            MenuName = Trim(value)
        End Set
    End Property

    Property GetSetUserName() As String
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
            ' Passed on unchanged to the new and edit forms.
            NewSalId = Trim(value)
        End Set
    End Property

#End Region

    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call OtherClass.CallHelp(sender, Me, "مديريت متقاضيان خريد تلفن")

        ' Must come before RefreshData, since FillDs and FindMantagheForKharidPhone both use
        ' ConnStr.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value

        ' Columns must exist before LoadState and before rows are added, because FillLst adds
        ' subitems in the column order set up there.
        CreateColumn()

        LoadDesign.LoadState(LVData)

        ' Lists rows matching both filters and preselects GetSetSV if it is among them.
        RefreshData(GetSetStrSearch, GetSetStrSearch2)


        If Sho Then
            ' Marks the record as in use by this user, so ActiveUserEditor in other sessions
            ' refuses it until closing clears the mark.
            UpdateUserEditorForKharidPhone(GetSetSV.Id, GetSetUserName)
        End If


    End Sub

    Private Function UpdateUserEditorForKharidPhone(ByVal Id As String, ByVal UserEditor As Object) 'ok

        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection

        Try

            cn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = cn

            cn.Open()

            cmd.CommandText = "UpdateUserEditorForKharidPhone"        'نام استور پروسيجر

            cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            cmd.Parameters("@Id").Value = Trim(GetSetSV.Id)
            cmd.Parameters("@UserEditor").Value = UserEditor

            cmd.ExecuteNonQuery()

            cn.Close()

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Closes the connection when an exception left it open.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Function

    Private Sub FrmKharidPhone_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Sho = True Then
            ' Frees the record marked in Load so others can edit it.
            UpdateUserEditorForKharidPhone(GetSetSV.Id, DBNull.Value)
        End If

        ' Stores column widths under the form name, to be read back by LoadWidthOFColumn in
        ' CreateColumn.
        SaveWidthOFColumn(LVData, Me.Name)

    End Sub

    ''' <summary>
    ''' Returns False when FillDs fails, because FillLst then throws on the Nothing DataSet and
    ''' catches it.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst(FillDs(StrSearch, StrSearch2))
    End Function

    ''' <summary>
    ''' Reads VIEW_KharidPhone with the two fragments joined by "And" as the Where clause. Returns
    ''' the DataSet, or Nothing after showing an error.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String) As DataSet

        Dim ds As New DataSet
        Dim dm As New DataTable
        Dim da As New SqlDataAdapter
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection

        Try

            cn.ConnectionString = ConnStr

            Dim StrSearch As String = JoinStrQueryToghether(StrSe, StrSe2, "And")

            ' When the joined text is empty no Where clause is added and the whole view is read.
            If StrSearch <> "" Then
                StrSearch = " Where  " & StrSearch & ""
            End If

            cmd.CommandText = "Select * from VIEW_KharidPhone " & StrSearch & ""

            ' The unnamed table added first takes index 0, and Fill puts the query result into a
            ' new table at index 1, which is why every reader here uses Tables(1).
            ds.Tables.Add(dm)
            da.SelectCommand = cmd
            cmd.Connection = cn
            cn.Open()
            da.Fill(ds)
            cn.Close()

            Return ds

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            Return Nothing
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds LVData from Tables(1): one PublicKharidPhoneSaveItem per row, kept in the item's
    ''' Tag, with display text in the subitems. Any exception, for example a Nothing DataSet,
    ''' returns False without a message.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean 'ok

        Try

            LVData.Items.Clear()

            Dim isselect As Boolean = False

            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1

                Dim PriceObj As New RequireClass.SaveItem.PublicKharidPhoneSaveItem

                PriceObj.Id = ds.Tables(1).Rows(i)("Id")
                PriceObj.Persons.Id = ds.Tables(1).Rows(i)("IdPersons")
                PriceObj.Persons.Name = ds.Tables(1).Rows(i)("NPersons")
                PriceObj.Persons.Family = ds.Tables(1).Rows(i)("FPersons")
                PriceObj.Persons.TelNumber1 = ds.Tables(1).Rows(i)("Tel1Persons")
                PriceObj.Persons.TelNumber2 = ds.Tables(1).Rows(i)("Tel2Persons")
                PriceObj.Persons.FaxNumber = ds.Tables(1).Rows(i)("FaxPersons")
                PriceObj.Persons.Mobil = ds.Tables(1).Rows(i)("MobilPersons")
                PriceObj.Persons.Address = ds.Tables(1).Rows(i)("AddressPersons")

                ' Full name joined with one space, kept on the record for later use.
                PriceObj.Persons.FN_LN = PriceObj.Persons.Name & " " & PriceObj.Persons.Family

                PriceObj.Description = ds.Tables(1).Rows(i)("Description")
                PriceObj.DateOperation = ds.Tables(1).Rows(i)("DateOperation")
                PriceObj.PriceMin = ds.Tables(1).Rows(i)("PriceMin")
                PriceObj.PriceMax = ds.Tables(1).Rows(i)("PriceMax")
                PriceObj.SaleStatus.Id = ds.Tables(1).Rows(i)("IdSaleStatus")
                PriceObj.SaleStatus.Name = ds.Tables(1).Rows(i)("SaleStatus")

                ' DBNull here means nobody is editing the row, so it is kept as DBNull and not
                ' turned into text.
                If IsDBNull(ds.Tables(1).Rows(i)("UserEditor")) Then
                    PriceObj.UserEditor = DBNull.Value
                Else
                    PriceObj.UserEditor = ds.Tables(1).Rows(i)("UserEditor")
                End If

                '///////////////////////////////////////////

                If PriceObj.Persons.TelNumber1 = "" Then
                    ' Tel takes whichever number is present, or both joined by a comma: Tel1 ""
                    ' and Tel2 "222" gives "222"; "111" and "222" give "111,222"; both empty gives
                    ' "".
                    PriceObj.Tel = PriceObj.Persons.TelNumber2
                Else
                    If PriceObj.Persons.TelNumber2 = "" Then
                        PriceObj.Tel = PriceObj.Persons.TelNumber1
                    Else
                        If PriceObj.Persons.TelNumber1 <> "" And PriceObj.Persons.TelNumber2 <> "" Then
                            PriceObj.Tel = PriceObj.Persons.TelNumber1 & "," & PriceObj.Persons.TelNumber2
                        End If
                    End If
                End If

                '///////////////////////////////////////////

                Str = ""

                ' Reads the street entries linked to this record, one query for each listed row.
                ArrayOfMantaghe = New RequireClass.FindItem().FindMantagheForKharidPhone(ConnStr, PriceObj.Id)

                ' With no entries the text stays empty, which also avoids indexing Count - 1 = -1.
                If ArrayOfMantaghe.Count > 0 Then
                    ' Every entry but the last gets a trailing SeperatorForFormatMoney; the last
                    ' is appended alone below. With two entries the text is path1, separator,
                    ' path2, with no separator at the end; each path is
                    ' Ostan/Shahr/Mantaghe/Bolvar/street name.
                    For ll As Integer = 0 To ArrayOfMantaghe.Count - 2
                        Str = Str & ArrayOfMantaghe(ll).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ll).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ll).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ll).Bolvar.Name + "/" + ArrayOfMantaghe(ll).Name & RequireClass.Seperator.SeperatorForFormatMoney
                    Next

                    Str = Str & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Name
                End If

                PriceObj.Mantaghe = Str

                '///////////////////////////////////////////////

                Dim LVI1 As New ListViewItem
                ' Row number padded to the digit count of the total: with 120 rows the format is
                ' D3, so row 7 shows "007" and sorts correctly as text.
                LVI1.Text = String.Format("{0:D" & ds.Tables(1).Rows.Count.ToString.Length & "}", i + 1)
                ' Subitems are added in the column order built by CreateColumn; the date is shown
                ' through GetshamsiHistory.
                LVI1.SubItems.Add(New ClassDateTime().GetshamsiHistory(PriceObj.DateOperation))
                LVI1.SubItems.Add(PriceObj.Persons.Name)
                LVI1.SubItems.Add(PriceObj.Persons.Family)
                LVI1.SubItems.Add(PriceObj.Mantaghe)
                LVI1.SubItems.Add(PriceObj.PriceMin)
                LVI1.SubItems.Add(PriceObj.PriceMax)
                LVI1.SubItems.Add(PriceObj.Description)
                LVI1.SubItems.Add(PriceObj.Persons.TelNumber1)
                LVI1.SubItems.Add(PriceObj.Persons.TelNumber2)
                LVI1.SubItems.Add(PriceObj.Persons.Mobil)
                LVI1.SubItems.Add(PriceObj.Persons.FaxNumber)
                LVI1.SubItems.Add(PriceObj.Persons.Address)
                LVI1.SubItems.Add(PriceObj.SaleStatus.Name)

                ' Shows an empty cell when nobody is editing.
                If Not PriceObj.UserEditor Is DBNull.Value Then
                    LVI1.SubItems.Add(PriceObj.UserEditor)
                Else
                    LVI1.SubItems.Add("")
                End If

                LVI1.StateImageIndex = 0
                ' The Tag carries the full record that edit, copy, delete and picker callers read.
                LVI1.Tag = PriceObj

                LVI1.BackColor = DefaultBackColorForListViewItem
                LVI1.ForeColor = DefaultForeColorForListViewItem

                LVData.Items.Add(LVI1)

                ' Selects only the first row whose Id equals GetSetSV.Id.
                If Not GetSetSV Is Nothing And Not isselect Then
                    If GetSetSV.Id = PriceObj.Id Then
                        LVI1.Selected = True
                        isselect = True
                    End If
                End If

            Next

            ' Without a match the first row is selected, so a non-empty list leaves here with a
            ' selection.
            If isselect = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

#Region "Toolstrip Collaption"

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears only the user filter; StrSearch2 still applies.
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' Opens an edit form for each selected row in turn, passing the row number, the record, the
    ''' list item and its street entries.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click

        For i As Integer = 0 To LVData.SelectedItems.Count - 1

            Dim FrmEditKharidPhone1 As New FrmEditKharidPhone

            FrmEditKharidPhone1.GetSetUserName = GetSetUserName
            FrmEditKharidPhone1.GetSetNewSalId = GetSetNewSalId

            FrmEditKharidPhone1.GetSetRadif = LVData.SelectedItems(i).Text
            FrmEditKharidPhone1.GetSetProperties = LVData.SelectedItems(i).Tag
            FrmEditKharidPhone1.GetSetItem = LVData.SelectedItems(i)
            FrmEditKharidPhone1.GetSetMantaghe = New RequireClass.FindItem().FindMantagheForKharidPhone(ConnStr, LVData.SelectedItems(i).Tag.Id)

            ' The edit form is only shown when the row is free or already held by this user;
            ' otherwise the message names the holder that this check left in Svitem.
            If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) Then

                FrmEditKharidPhone1.ShowDialog()

            Else

                Dim Msg As String = " ركورد رديف " & LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است "
                InfoMsgBox(Msg)

            End If
            ' Disposed in both branches, since a form shown with ShowDialog is not disposed on
            ' closing.
            FrmEditKharidPhone1.Dispose()

        Next

    End Sub

    ''' <summary>
    ''' The new form gets a reference to LVData; this handler does not refresh after it closes.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        Dim frm As New FrmNewKharidPhone

        frm.GetSetUserName = GetSetUserName
        frm.GetSetNewSalId = GetSetNewSalId

        frm.GetSetLst = Me.LVData
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Also wired to the cancel button: returns the current selection through Tag even outside
    ''' picker mode, so callers must check Tag themselves.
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
        ' The refresh below runs whether or not the user confirmed.
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = DialogResult.OK Then
            DelData()
        End If
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click

        Dim frm As New WinSearchCreator.FrmSearchCreator

        ' The search creator is given a column list built from LVData; a non-Nothing Tag on return
        ' is taken as the new Where fragment.
        frm.GetSetListColumn_PublicDataTypeForColumn = New RequireClass.LoadClass.FillClass().FillArrByLstColumn(LVData)

        frm.ShowDialog()

        If frm.Tag IsNot Nothing Then
            GetSetStrSearch = frm.Tag
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
        End If

    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click

        Dim Frm As New DynamicReport.FrmReportSelectData

        ' The report form works from the list view itself, so it reports on the rows currently
        ' shown.
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetMenuName = GetSetMenuName
        Frm.SetGetDataListStyle = LVData
        Frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Copies each selected row as a new record, then copies its street links to it. The loop stops
    ''' at the first row held by another user or the first failed link insert, skipping the refresh
    ''' and the success message; a row whose main insert fails is passed over and the loop goes on.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click

        If QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = Windows.Forms.DialogResult.OK Then

            For i As Integer = 0 To LVData.SelectedItems.Count - 1

                If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) Then

                    Dim pr As RequireClass.SaveItem.PublicKharidPhoneSaveItem = LVData.SelectedItems(i).Tag
                    Dim rsl As RequireClass.ResultBack.PublicResultBackProfessional

                    ' The new record gets status 7 and no editor; rsl.Obj holds the value the
                    ' procedure returns, used below as the new record's Id.
                    rsl = AddDataStatic_Copy(pr, GetSetUserName)

                    If rsl.Result And rsl.ResultError = False Then


                        Dim arrMantaghe As ArrayList

                        ' Links are read from the source row and inserted again under the new Id.
                        arrMantaghe = New RequireClass.FindItem().FindMantagheForKharidPhone(ConnStr, LVData.SelectedItems(i).Tag.Id)


                        Dim rsl3 As RequireClass.ResultBack.PublicResultBackProfessional

                        rsl3 = AddDataMantaghe_Copy(rsl.Obj, arrMantaghe)

                        If rsl3.Result And rsl3.ResultError = False Then

                        Else
                            Exit Sub
                        End If

                    Else

                    End If

                Else

                    Dim Msg As String = " ركورد رديف " & LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است "
                    InfoMsgBox(Msg)

                    Exit Sub
                End If

            Next

            RefreshData(GetSetStrSearch, GetSetStrSearch2)

            InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If

    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ' Opens or reuses the quick-search window.
        ShowFrmQuickSearch()
    End Sub

#End Region

    ''' <summary>
    ''' Deletes each selected row through ExcuteDelData and gathers the row numbers and reasons of
    ''' failures into one error box after the loop. A row held by another user fails with an empty
    ''' reason.
    ''' </summary>
    Sub DelData()

        Dim AllMsg As String = ""
        Dim AllDesc As String = ""

        For i As Integer = 0 To LVData.SelectedItems.Count - 1


            Dim rsl As RequireClass.ResultBack.PublicResultBack

            rsl = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)

            If rsl.Result = False Then

                AllMsg = AllMsg & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                AllDesc = AllDesc & "رديف " & LVData.SelectedItems(i).Text & " :" & rsl.Description & vbCrLf

            End If

        Next

        If AllMsg <> "" Then
            ErrorMsgBox(AllDesc, True, AllMsg)
        End If

    End Sub

#Region "Excute DataShare"

    ''' <summary>
    ''' Deletes one record with DeleteKharidPhone after the editor check. Result False means the row
    ''' is held by someone else (no Description) or an exception occurred (Description holds its
    ''' message).
    ''' </summary>
    Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack

        Dim rslt As New RequireClass.ResultBack.PublicResultBack

        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection

        Try

            If ActiveUserEditor(Id, GetSetUserName) Then

                cn.ConnectionString = ConnStr

                cmd.CommandType = CommandType.StoredProcedure
                cmd.Connection = cn

                cmd.CommandText = "DeleteKharidPhone"

                cmd.Parameters.Add("@Id", SqlDbType.Decimal)

                cmd.Parameters("@Id").Value = Id

                cn.Open()

                cmd.ExecuteNonQuery()

                cn.Close()

                rslt.Result = True
            Else
                rslt.Result = False
            End If

        Catch ex As Exception
            rslt.Description = ex.Message
            rslt.Result = False
        Finally
            ' Assigning the function name in Finally makes both the success and error paths return
            ' rslt.
            ExcuteDelData = rslt
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Rereads the row by Id through FillDs and decides whether UserName may change it: True when
    ''' UserEditor is DBNull or equals UserName, both trimmed. A missing row or failed query shows
    ''' an error and returns False. Svitem keeps the values read.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean

        Try


            Dim ds As New DataSet

            ' Single quotes in Id are doubled before it is placed in the fragment; StrSearch2 is
            ' not passed, so the lookup does not depend on the list's base filter.
            ds = FillDs(" Id='" & Replace(Id, "'", "''") & "' ", "")

            Svitem.Id = ds.Tables(1).Rows(0)("Id")

            If IsDBNull(ds.Tables(1).Rows(0)("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = ds.Tables(1).Rows(0)("UserEditor")
            End If


            If IsDBNull(Svitem.UserEditor) Then
                Return True
            Else
                If Trim(Svitem.UserEditor) = Trim(UserName) Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بررسي وضعيت ويرايش گر ركورد با شكست روبه رو گرديد.")
            Return False
        End Try

    End Function

#End Region

    ''' <summary>
    ''' When True, the context menu disables new, edit, delete and copy.
    ''' </summary>
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property

    ''' <summary>
    ''' Menu state is worked out again each time the menu opens, from ReadOnlyForm, the selection
    ''' and the user's permissions.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        If ReadOnlyForm Then

            ToolStripMenuItem2.Enabled = False '------New

            ToolStripMenuItem4.Enabled = False '------Remove
            ToolStripMenuItem3.Enabled = False '------Edit

            ToolStripMenuItem8.Enabled = False '------Copy

        Else

            ' Brackets are needed because Friend is a keyword in Visual Basic.
            Dim [friend] As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions

            ' Edit, delete and copy need a selection; the permission call then gets the new, edit
            ' and delete items, while copy is set only here.
            If LVData.SelectedItems.Count > 0 Then

                ToolStripMenuItem4.Enabled = True '------Remove
                ToolStripMenuItem3.Enabled = True '------Edit

                ToolStripMenuItem8.Enabled = True '------Copy

                [friend].LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                ' With no selection only the new item goes to the permission call, and edit,
                ' delete and copy are disabled.
                [friend].LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)

                ToolStripMenuItem4.Enabled = False '------Remove
                ToolStripMenuItem3.Enabled = False '------Edit

                ToolStripMenuItem8.Enabled = False '------Copy

            End If

        End If

    End Sub

#Region "CreateColumn"

    ''' <summary>
    ''' Rebuilds the columns in the same order in which FillLst adds subitems. Each filterable
    ''' column has a string key and a Tag holding the view column name and its data type.
    ''' </summary>
    Private Sub CreateColumn() 'Ok

        Try

            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing

            LVData.Columns.Add("9", "تاريخ عمليات", 80)

            Dim PriceonNewInfoDateOperation As New RequireClass.SaveItem.PublicDataTypeForColumn
            PriceonNewInfoDateOperation.ColumnName = "DateOperation"
            PriceonNewInfoDateOperation.DataType = ShareCssEnum.DataType.ShamsiDate
            LVData.Columns("9").Tag = PriceonNewInfoDateOperation

            LVData.Columns.Add("1", "نام متقاضي", 150)

            Dim ColumnPersonsName As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColumnPersonsName.ColumnName = "NPersons"
            ColumnPersonsName.DataType = ShareCssEnum.DataType.String
            LVData.Columns("1").Tag = ColumnPersonsName

            LVData.Columns.Add("2", "نام خانوادگي متقاضي", 150)

            Dim ColumnPersonsFamily As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColumnPersonsFamily.ColumnName = "FPersons"
            ColumnPersonsFamily.DataType = ShareCssEnum.DataType.String
            LVData.Columns("2").Tag = ColumnPersonsFamily

            ' The location column has no key and no Tag, since FillLst builds its text from the
            ' street entries and not from a column of the view.
            LVData.Columns.Add("منطقه", 200)

            LVData.Columns.Add("5", "حداقل مبلغ", 120)

            Dim PriceonNewInfoMinimumBuy As New RequireClass.SaveItem.PublicDataTypeForColumn
            PriceonNewInfoMinimumBuy.ColumnName = "PriceMin"
            PriceonNewInfoMinimumBuy.DataType = ShareCssEnum.DataType.Money
            LVData.Columns("5").Tag = PriceonNewInfoMinimumBuy

            LVData.Columns.Add("6", "حداكثر مبلغ", 120)

            Dim PriceonNewInfoMaximumBuy As New RequireClass.SaveItem.PublicDataTypeForColumn
            PriceonNewInfoMaximumBuy.ColumnName = "PriceMax"
            PriceonNewInfoMaximumBuy.DataType = ShareCssEnum.DataType.Money
            LVData.Columns("6").Tag = PriceonNewInfoMaximumBuy

            LVData.Columns.Add("8", "شرح", 150)

            Dim PriceonNewInfoDescription As New RequireClass.SaveItem.PublicDataTypeForColumn
            PriceonNewInfoDescription.ColumnName = "Description"
            PriceonNewInfoDescription.DataType = ShareCssEnum.DataType.String
            LVData.Columns("8").Tag = PriceonNewInfoDescription

            LVData.Columns.Add("10", "تلفن1 مالك", 120)

            Dim ColumnPersonsTelephone1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColumnPersonsTelephone1.ColumnName = "Tel1Persons"
            ColumnPersonsTelephone1.DataType = ShareCssEnum.DataType.String
            LVData.Columns("10").Tag = ColumnPersonsTelephone1

            LVData.Columns.Add("11", "تلفن2 مالك", 120)

            Dim ColumnPersonsTelephone2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColumnPersonsTelephone2.ColumnName = "Tel2Persons"
            ColumnPersonsTelephone2.DataType = ShareCssEnum.DataType.String
            LVData.Columns("11").Tag = ColumnPersonsTelephone2

            LVData.Columns.Add("12", "موبايل مالك", 80)

            Dim ColumnPersonsMobil As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColumnPersonsMobil.ColumnName = "MobilPersons"
            ColumnPersonsMobil.DataType = ShareCssEnum.DataType.String
            LVData.Columns("12").Tag = ColumnPersonsMobil

            LVData.Columns.Add("13", "فاكس مالك", 100)

            Dim ColumnPersonsFax As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColumnPersonsFax.ColumnName = "FaxPersons"
            ColumnPersonsFax.DataType = ShareCssEnum.DataType.String
            LVData.Columns("13").Tag = ColumnPersonsFax

            LVData.Columns.Add("14", "آدرس مالك", 100)

            Dim ColumnPersonsAddress As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColumnPersonsAddress.ColumnName = "AddressPersons"
            ColumnPersonsAddress.DataType = ShareCssEnum.DataType.String
            LVData.Columns("14").Tag = ColumnPersonsAddress

            LVData.Columns.Add("15", "وضعيت فروش", 100)

            Dim PriceonNewInfoSarGhofliStatus As New RequireClass.SaveItem.PublicDataTypeForColumn
            PriceonNewInfoSarGhofliStatus.ColumnName = "SarGhofliStatus"
            PriceonNewInfoSarGhofliStatus.DataType = ShareCssEnum.DataType.String
            LVData.Columns("15").Tag = PriceonNewInfoSarGhofliStatus

            LVData.Columns.Add("16", "ويرايش گر", 100)

            Dim ColumnUserEditor As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColumnUserEditor.ColumnName = "UserEditor"
            ColumnUserEditor.DataType = ShareCssEnum.DataType.String
            LVData.Columns("16").Tag = ColumnUserEditor

            ' Widths saved at closing are applied only after all columns exist.
            LoadWidthOFColumn(LVData, Me.Name)

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try

    End Sub

#End Region

#Region "Excute"

    ''' <summary>
    ''' Inserts a copy of Sv through InsertKharidPhone and returns the ExecuteScalar value in Obj.
    ''' Errors are shown and give Result False with ResultError True.
    ''' </summary>
    Public Function AddDataStatic_Copy(ByVal Sv As RequireClass.SaveItem.PublicKharidPhoneSaveItem, ByVal UserName As String) As PublicResultBackProfessional

        Dim rslt As New PublicResultBackProfessional

        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection

        Try

            cn.ConnectionString = ConnStr

            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = cn
            cmd.CommandText = "InsertKharidPhone"


            cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            cmd.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            cmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)


            cmd.Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
            cmd.Parameters("@DateOperation").Value = Sv.DateOperation
            cmd.Parameters("@Description").Value = Trim(Sv.Description)
            cmd.Parameters("@PriceMin").Value = Trim(Sv.PriceMin)
            cmd.Parameters("@PriceMax").Value = Trim(Sv.PriceMax)
            ' Status fixed at 7, the value in the default StrSearch2 filter, so the copy appears
            ' in the default list.
            cmd.Parameters("@IdSaleStatus").Value = 7
            ' MDate is today's date as short date text; SDate is that same value converted by
            ' GetshamsiHistory, sent as VarChar(10).
            cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            cmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(cmd.Parameters("@MDate").Value)
            cmd.Parameters("@UserName").Value = GetSetUserName()
            ' The copy starts with no editor, so any user may edit it.
            cmd.Parameters("@UserEditor").Value = DBNull.Value

            cn.Open()

            rslt.Obj = cmd.ExecuteScalar

            rslt.Result = True
            rslt.ResultError = False

            cn.Close()

        Catch ex As Exception

            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به خريد تلفن با شكست روبه رو گرديد.")

            rslt.Obj = Nothing
            rslt.Result = False
            rslt.ResultError = True

        Finally
            AddDataStatic_Copy = rslt
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Inserts one InsertMantagheForKharidPhone row per street entry over a single open connection,
    ''' reusing the command with new parameter values. An empty list inserts nothing and returns
    ''' success; a failure partway leaves the earlier links in place.
    ''' </summary>
    Public Function AddDataMantaghe_Copy(ByVal IdKharidPhoneNew As Decimal, ByVal arrMantaghe As ArrayList) As PublicResultBackProfessional

        Dim rslt As New PublicResultBackProfessional

        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection

        Try

            cn.ConnectionString = ConnStr

            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = cn

            cn.Open()

            cmd.CommandText = "InsertMantagheForKharidPhone"

            cmd.Parameters.Add("@IdKharidPhone", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)

            For i As Integer = 0 To arrMantaghe.Count - 1
                Dim pr As New RequireClass.SaveItem.PublicStreetSaveItem
                ' Each entry is read as a PublicStreetSaveItem, and only its Id is sent.
                pr = arrMantaghe.Item(i)

                cmd.Parameters("@IdKharidPhone").Value = Trim(IdKharidPhoneNew)
                cmd.Parameters("@IdStreet").Value = pr.Id

                cmd.ExecuteNonQuery()

            Next

            rslt.Result = True
            rslt.ResultError = False

            cn.Close()

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي خريد تلفن با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")

            rslt.Obj = Nothing
            rslt.Result = False
            rslt.ResultError = True

        Finally
            AddDataMantaghe_Copy = rslt
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Function

#End Region

#Region "Quick Search"

    Private Sub ShowFrmQuickSearch()
        ' The window is built once and then reused on later clicks.
        If FrmQuickSearch Is Nothing Then

            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName

            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.Named

            ' StrSearch2 goes along so the quick search keeps the base filter.
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2

            FrmQuickSearch.MSearchKind = SearchOnColumn.FarsiName

            FrmQuickSearch.SetConnStr = ConnStr
            ' The parent form is given to the quick search, together with LVData's columns for its
            ' column list.
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text

            FrmQuickSearch.Show()
        Else
            ' Showing a window that was closed and disposed throws, so the catch builds a new one
            ' with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName

                FrmQuickSearch.SetConnStr = ConnStr

                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.Named
                FrmQuickSearch.MSearchKind = SearchOnColumn.FarsiName

                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2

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

#End Region

    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click

        Try

            ' Opens the report designer on LVData, with this form as parent and the form text as
            ' the first report description.
            Dim Frm As New FrmManageDesignReport

            '--------------------------- Set Parameter ----------------------------------------'
            Frm.GetSetParentObject = Me
            Frm.TopMost = Me.TopMost
            '---------------------------------------------------------------'

            Frm.GozareshDesc1 = Me.Text
            Frm.GozareshDesc2 = ""
            Frm.GetSetUserName = Me.GetSetUserName
            Frm.GetSetParentObject = Me
            Frm.GetSetLst = LVData
            Frm.CreateSumOfValue = False
            Frm.FormModel = FrmManageDesignReport.Model.NormalShow
            Frm.ParentName = Me.Name

            Frm.ShowDialog()

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try

        ' The cursor is reset after the designer closes or fails.
        Cursor = Cursors.Default

    End Sub

End Class
