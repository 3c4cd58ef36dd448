Option Strict Off
Option Explicit On 
Imports RequireClass
Imports RequireClass.ClassDateTime
Imports InputData.FrmEditForoshPhone
Imports WinSearchCreator
Imports InputData.FrmNewForoshPhone
Imports WinAppXml.ProjectSecurity
''' <summary>
''' Phone-sale list window: loads rows of VIEW_Phone into LVData, one PublicPhoneSaveItem per row in
''' each item's Tag, and uses the UserEditor column as a per-record edit lock that is checked before
''' edit, copy and delete. It can also act as a picker, handing the selected items back to the
''' caller through Me.Tag.
''' </summary>
Public Class FrmForoshPhone

#Region "Var"
    ''' <summary>
    ''' Filled in Load from the application config. Every query method reads it, so none of them can
    ''' run before Load.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' When True, Load writes the current user into GetSetSV's record as its editor, and
    ''' FormClosing writes DBNull back to release it.
    ''' </summary>
    Dim Sho As Boolean = False
    ''' <summary>
    ''' User filter from the search forms. FillDs joins it with StrSearch2 by AND, and the result
    ''' with StrSearchId by OR.
    ''' </summary>
    Dim StrSearch As String = ""
    Dim StrSearchId As String = ""
    ''' <summary>
    ''' Standing filter, kept when menu item 1 clears StrSearch. It is also handed to the
    ''' quick-search window as its extra condition.
    ''' </summary>
    Dim StrSearch2 As String = "IdSaleStatus=1"
    ''' <summary>
    ''' Scratch item that ActiveUserEditor overwrites with the Id and UserEditor of the record it
    ''' last checked. The edit and copy handlers read its UserEditor after a failed check to name
    ''' the user who holds the record.
    ''' </summary>
    Dim Svitem As New SaveItem.PublicPhoneSaveItem
    ''' <summary>
    ''' Record to preselect when the list fills, and the record that is locked and released when Sho
    ''' is True.
    ''' </summary>
    Dim SVPhone As New SaveItem.PublicPhoneSaveItem
    ''' <summary>
    ''' Turns on picker mode, in which Enter or a double-click on LVData closes the form with the
    ''' selection in Me.Tag.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem0213"
    Dim NewSalId As String = "1386"
    ''' <summary>
    ''' Backs ReadOnlyForm. When True, the context menu disables new, edit, delete and copy.
    ''' </summary>
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Kept between calls so that ShowFrmQuickSearch reuses one window instead of opening a new one
    ''' each time.
    ''' </summary>
    Private FrmQuickSearch As FrmQuickSearchByName
#End Region

#Region "Property"
    Property GetSetSV() As SaveItem.PublicPhoneSaveItem
        Get
            Return SVPhone
        End Get
        Set(ByVal value As SaveItem.PublicPhoneSaveItem)
            SVPhone = value
        End Set
    End Property

    Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property

    Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal value As String)
            StrSearch2 = value
        End Set
    End Property

    Property GetSetShow() As Boolean
        Get
            Return Sho
        End Get
        Set(ByVal value As Boolean)
            Sho = value
        End Set
    End Property

    Property GetSetStrSearchId() As String
        Get
            Return StrSearchId
        End Get
        Set(ByVal value As String)
            StrSearchId = value
        End Set
    End Property

    Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    ''' <summary>
    ''' In picker mode, Enter stores the selected items (or Nothing) in Me.Tag before closing, so a
    ''' caller can read Tag after ShowDialog returns. Closing also runs FormClosing, which releases
    ''' the lock and saves the column widths.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    Me.Tag = LVData.SelectedItems
                Else : Me.Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mouse version of the Enter handler above. It returns the selection the same way, and only in
    ''' picker mode.
    ''' </summary>
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter Then
            If LVData.SelectedItems.Count > 0 Then
                Me.Tag = LVData.SelectedItems
            Else : Me.Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub

    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            ' Trimmed on set because the value is passed to the permission and report forms as a
            ' lookup key.
            MenuName = Trim(value)
        End Set
    End Property

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Trimmed on set. ActiveUserEditor compares it trimmed against the stored UserEditor,
            ' and it is written as the lock owner.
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
#End Region

    ''' <summary>
    ''' The order matters here. ConnStr must be set before RefreshData queries. CreateColumn must
    ''' build the columns before LoadState and before FillLst adds subitems, which are matched to
    ''' columns by position.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "مديريت فروش تلفن")
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
        ' The lock is taken only after the list is filled, using the Id of the item passed in
        ' through GetSetSV.
        If Sho Then UpdateUserEditorForPhone(GetSetSV.Id, GetSetUserName)
    End Sub

    Private Function UpdateUserEditorForPhone(ByVal Id As String, ByVal UserEditor As Object) As Object
        Dim Com As New SqlClient.SqlCommand
        Dim Con As New SqlClient.SqlConnection
        Try
            Con.ConnectionString = ConnStr
            Com.CommandType = CommandType.StoredProcedure
            Com.Connection = Con
            Con.Open()
            Com.CommandText = "UpdateUserEditorForPhone"

            Com.Parameters.Add("@Id", SqlDbType.Decimal)
            Com.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            Com.Parameters("@Id").Value = Trim(GetSetSV.Id)
            Com.Parameters("@UserEditor").Value = UserEditor

            Com.ExecuteNonQuery()
            Con.Close()
        Catch Ex As Exception
            DialogDescription.Show.ErrorMsgBox(Ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Closes the connection if an exception was thrown after Open and before the Close
            ' inside the Try.
            If Con.State = ConnectionState.Open Then Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' The lock is released before the form goes away. Column widths are saved under the form name,
    ''' and CreateColumn reads them back through LoadWidthOFColumn.
    ''' </summary>
    Private Sub FrmForoshPhone_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Sho Then UpdateUserEditorForPhone(GetSetSV.Id, System.DBNull.Value)
        DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub

#Region "RefreshData"
    ''' <summary>
    ''' Returns FillLst's result. If FillDs fails, it returns Nothing, FillLst throws on ds.Tables
    ''' inside its own Try, and RefreshData returns False.
    ''' </summary>
    Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        RefreshData = FillLst(FillDs(StrSearch, StrSearch2, GetSetStrSearchId))
    End Function
#End Region

#Region "FillDs"
    ''' <summary>
    ''' Builds "Select * from VIEW_Phone" with a WHERE clause of the form (StrSe AND StrSe2) OR
    ''' StrSeId. OtherClass.JoinStrQueryToghether decides how empty pieces are joined. The Where
    ''' keyword is added only when the combined text is not empty. The filter text is placed into
    ''' the SQL as given.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String, ByVal StrSeId As String) As DataSet
        Dim Ds As New DataSet
        Dim TblView As New DataTable
        Dim Adp As New SqlClient.SqlDataAdapter
        Dim Com As New SqlClient.SqlCommand
        Dim Con As New SqlClient.SqlConnection

        Try
            Con.ConnectionString = ConnStr
            Dim StrSe3 As String = OtherClass.JoinStrQueryToghether(StrSe, StrSe2, "And")
            Dim StrSe4 As String = OtherClass.JoinStrQueryToghether(StrSe3, StrSeId, "OR")
            If StrSe4 <> "" Then StrSe4 = " Where  " & StrSe4 & ""
            Dim StrElect As String = "Select * from VIEW_Phone " & StrSe4 & ""
            Com.CommandText = StrElect
            ' The unnamed empty table becomes Tables(0). Fill then creates its own table for the
            ' result at index 1, which is why every reader of this DataSet uses Tables(1).
            Ds.Tables.Add(TblView)
            Adp.SelectCommand = Com
            Com.Connection = Con

            Con.Open()
            Adp.Fill(Ds)
            Con.Close()
            Return Ds
        Catch Ex As Exception
            DialogDescription.Show.ErrorMsgBox(Ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            ' Returns Nothing after showing the error, so callers fail when they touch Tables.
            Return Nothing
        Finally
            If Con.State = ConnectionState.Open Then Con.Close()
        End Try
    End Function
#End Region

#Region "FillLstBorokerage"
    ''' <summary>
    ''' Rebuilds LVData from Tables(1): one ListViewItem per row, with the full record kept in Tag
    ''' for the edit, copy and delete handlers. It then selects the GetSetSV record, or the first
    ''' row if that record is absent. It returns False on any exception.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            Me.LVData.Items.Clear()
            ' Set once the GetSetSV record is found. Later rows skip the Id comparison, and the
            ' first-row fallback is skipped.
            Dim Besearsad As Boolean = False
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim [Structure] As New SaveItem.PublicPhoneSaveItem
                ' Only UserEditor is checked for DBNull. A DBNull in any other column makes CDec,
                ' CStr or CDate throw, which ends the loop. The Catch then returns False, leaving
                ' the rows added so far in the list.
                [Structure].Id = CDec(ds.Tables(1).Rows(i).Item("Id"))
                [Structure].Persons.Id = CDec(ds.Tables(1).Rows(i).Item("IdPersons"))
                [Structure].Persons.Name = CStr(ds.Tables(1).Rows(i).Item("NPersons"))
                [Structure].Persons.Family = CStr(ds.Tables(1).Rows(i).Item("FPersons"))
                [Structure].Persons.TelNumber1 = CStr(ds.Tables(1).Rows(i).Item("Tel1Persons"))
                [Structure].Persons.TelNumber2 = CStr(ds.Tables(1).Rows(i).Item("Tel2Persons"))
                [Structure].Persons.FaxNumber = CStr(ds.Tables(1).Rows(i).Item("FaxPersons"))
                [Structure].Persons.Mobil = CStr(ds.Tables(1).Rows(i).Item("MobilPersons"))
                [Structure].Persons.Address = CStr(ds.Tables(1).Rows(i).Item("AddressPersons"))
                ' Full name is Name and Family joined by one space.
                [Structure].Persons.FN_LN = [Structure].Persons.Name + " " + [Structure].Persons.Family

                [Structure].TelNumber = CStr(ds.Tables(1).Rows(i).Item("TelNumber"))

                [Structure].Street.Id = CDec(ds.Tables(1).Rows(i).Item("IdStreet"))
                [Structure].Street.Name = CStr(ds.Tables(1).Rows(i).Item("Street"))
                [Structure].Street.Bolvar.Id = CDec(ds.Tables(1).Rows(i).Item("IdBolvar"))
                [Structure].Street.Bolvar.Name = CStr(ds.Tables(1).Rows(i).Item("Bolvar"))
                [Structure].Street.Bolvar.Mantaghe.Id = CDec(ds.Tables(1).Rows(i).Item("IdMantaghe"))
                [Structure].Street.Bolvar.Mantaghe.Name = CStr(ds.Tables(1).Rows(i).Item("Mantaghe"))
                [Structure].Street.Bolvar.Mantaghe.Shahr.Id = CDec(ds.Tables(1).Rows(i).Item("IdShahr"))
                [Structure].Street.Bolvar.Mantaghe.Shahr.Name = CStr(ds.Tables(1).Rows(i).Item("Shahr"))
                [Structure].Street.Bolvar.Mantaghe.Shahr.Ostan.Id = CDec(ds.Tables(1).Rows(i).Item("IdOstan"))
                [Structure].Street.Bolvar.Mantaghe.Shahr.Ostan.Name = CStr(ds.Tables(1).Rows(i).Item("Ostan"))

                ' Builds the location path from province down to street, e.g. Ostan "A", Shahr
                ' "B", Mantaghe "C", Bolvar "D", Street "E" gives "A/B/C/D/E".
                [Structure].NameMantaghe = [Structure].Street.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + [Structure].Street.Bolvar.Mantaghe.Shahr.Name + "/" + [Structure].Street.Bolvar.Mantaghe.Name + "/" + [Structure].Street.Bolvar.Name + "/" + [Structure].Street.Name

                [Structure].Description = CStr(ds.Tables(1).Rows(i).Item("Description"))
                [Structure].DateOperation = CDate(ds.Tables(1).Rows(i).Item("DateOperation"))
                [Structure].PriceMin = CDec(ds.Tables(1).Rows(i).Item("PriceMin"))
                [Structure].PriceMax = CDec(ds.Tables(1).Rows(i).Item("PriceMax"))

                [Structure].SaleStatus.Id = CDec(ds.Tables(1).Rows(i).Item("IdSaleStatus"))
                [Structure].SaleStatus.Name = CStr(ds.Tables(1).Rows(i).Item("SaleStatus"))

                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) Then
                    [Structure].UserEditor = System.DBNull.Value
                Else : [Structure].UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If

                ' Combines the two person phone numbers. Tel1 "" with Tel2 "22" gives "22"; Tel1
                ' "11" with Tel2 "" gives "11"; both set gives "11,22"; both empty gives "". The
                ' third test is always true when reached.
                If [Structure].Persons.TelNumber1 = "" Then
                    [Structure].Tel = [Structure].Persons.TelNumber2
                Else
                    If [Structure].Persons.TelNumber2 = "" Then
                        [Structure].Tel = [Structure].Persons.TelNumber1
                    Else
                        If [Structure].Persons.TelNumber1 <> "" And [Structure].Persons.TelNumber2 <> "" Then
                            [Structure].Tel = [Structure].Persons.TelNumber1 + "," + [Structure].Persons.TelNumber2
                        End If
                    End If
                End If


                Dim LV As New ListViewItem
                ' Row number is zero-padded to the digit count of the row total, so text sorting
                ' follows numeric order. With 120 rows the format is "{0:D3}", and the fifth row
                ' shows "005".
                LV.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)
                ' The shown date is the Solar Hijri form of DateOperation, produced by
                ' ClassDateTime.
                LV.SubItems.Add((New ClassDateTime).GetshamsiHistory([Structure].DateOperation))
                ' These subitems must follow CreateColumn's column order: date, name, family,
                ' phone for sale, location, min price, max price, description, tel1, tel2, mobile,
                ' fax, address, sale status, editor. That is fifteen after the row-number text.
                LV.SubItems.Add([Structure].Persons.Name)
                LV.SubItems.Add([Structure].Persons.Family)
                LV.SubItems.Add([Structure].TelNumber)
                LV.SubItems.Add([Structure].NameMantaghe)
                ' The prices are Decimal values passed where text is expected. Option Strict Off
                ' converts them to strings.
                LV.SubItems.Add([Structure].PriceMin)
                LV.SubItems.Add([Structure].PriceMax)
                LV.SubItems.Add([Structure].Description)

                LV.SubItems.Add([Structure].Persons.TelNumber1)
                LV.SubItems.Add([Structure].Persons.TelNumber2)
                LV.SubItems.Add([Structure].Persons.Mobil)
                LV.SubItems.Add([Structure].Persons.FaxNumber)
                LV.SubItems.Add([Structure].Persons.Address)
                LV.SubItems.Add([Structure].SaleStatus.Name)
                ' A record without an editor shows an empty cell in the last column.
                If [Structure].UserEditor IsNot System.DBNull.Value Then
                    LV.SubItems.Add([Structure].UserEditor)
                Else : LV.SubItems.Add("")
                End If
                LV.StateImageIndex = 0
                ' Tag holds the whole record object. Other handlers cast it back or read Tag.Id
                ' late-bound.
                LV.Tag = [Structure]
                LV.BackColor = DesignClass.DefaultBackColorForListViewItem
                LV.ForeColor = DesignClass.DefaultForeColorForListViewItem
                Me.LVData.Items.Add(LV)
                If GetSetSV IsNot Nothing And Besearsad = False Then
                    If GetSetSV.Id = [Structure].Id Then
                        LV.Selected = True
                        Besearsad = True
                    End If
                End If
            Next
            ' If GetSetSV was not in the result, the first row is selected so the list always
            ' opens with a selection when it has rows.
            If Besearsad = False Then
                If Me.LVData.Items.Count > 0 Then Me.LVData.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears only the user filter. StrSearch2 and StrSearchId still apply on the refresh.
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' Opens the edit form once per selected item, passing the row number, the record and the
    ''' ListViewItem itself. Before each dialog, the record is re-read to check its lock, and a
    ''' locked record gets a message naming its holder instead.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim i As Integer
        For i = 0 To LVData.SelectedItems.Count - 1
            Dim FEditPhone As New FrmEditForoshPhone
            FEditPhone.GetSetUserName = GetSetUserName
            FEditPhone.GetSetNewSalId = GetSetNewSalId
            FEditPhone.GetSetRadif = LVData.SelectedItems(i).Text
            FEditPhone.GetSetProperties = CType(LVData.SelectedItems(i).Tag, SaveItem.PublicPhoneSaveItem)
            FEditPhone.GetSetItem = LVData.SelectedItems(i)
            ' ActiveUserEditor also refreshes Svitem, so the message in the Else branch names the
            ' editor of this record, not an earlier one.
            If ActiveUserEditor(CStr(LVData.SelectedItems(i).Tag.Id), GetSetUserName) Then
                FEditPhone.ShowDialog()
            Else : DialogDescription.Show.InfoMsgBox(" ركورد رديف " + LVData.SelectedItems(i).Text + " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
            End If
            FEditPhone.Dispose()
        Next
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' The new-record form is given LVData so it can work on the list directly; this form does
        ' not refresh after the dialog.
        Dim Frm As New FrmNewForoshPhone
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared by menu item 5 and BtnCancle. It hands back the selection through Me.Tag whether or
    ''' not picker mode is on.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else : Me.Tag = Nothing
        End If
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' The list is refreshed even when the user answers no, so it also reloads the data.
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then DelData()
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' The search form builds its filter from the column Tags set in CreateColumn. A Nothing Tag
    ''' after the dialog means no filter was produced, and the current filter and list stay
    ''' unchanged.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSearch As New WinSearchCreator.FrmSearchCreator
        FrmSearch.GetSetListColumn_PublicDataTypeForColumn = (New LoadClass.FillClass).FillArrByLstColumn(Me.LVData)
        FrmSearch.ShowDialog()
        If FrmSearch.Tag IsNot Nothing Then
            GetSetStrSearch = FrmSearch.Tag
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
        End If
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FReport As New DynamicReport.FrmReportSelectData
        FReport.GetSetUserName = Me.GetSetUserName
        FReport.GetSetMenuName = Me.GetSetMenuName
        ' The report form is given LVData as its data source, so it works from the rows as
        ' currently listed.
        FReport.SetGetDataListStyle = LVData
        FReport.ShowDialog()
    End Sub

    ''' <summary>
    ''' Inserts a new row for each selected record through AddDataStatic_Copy, checking each
    ''' record's lock first. At the first locked record the loop stops with Exit Sub. Copies already
    ''' made stay in the database, but there is no refresh and no success message.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If DialogDescription.Show.QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = DialogResult.OK Then
            Dim i As Integer
            Dim ResultBac As ResultBack.PublicResultBackProfessional
            Dim S As SaveItem.PublicPhoneSaveItem
            Dim CopyFailed As Boolean = False
            For i = 0 To LVData.SelectedItems.Count - 1
                If ActiveUserEditor(CStr(LVData.SelectedItems(i).Tag.Id), GetSetUserName) Then
                    S = CType(LVData.SelectedItems(i).Tag, SaveItem.PublicPhoneSaveItem)
                    ResultBac = AddDataStatic_Copy(S, GetSetUserName)
                    ' Success needs Result True and ResultError False. Any other combination marks
                    ' the whole batch as failed.
                    If ResultBac.Result = True And ResultBac.ResultError = False Then
                    Else
                        CopyFailed = True
                    End If
                Else : DialogDescription.Show.InfoMsgBox(" ركورد رديف " + LVData.SelectedItems(i).Text + " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ") : Exit Sub
                End If
            Next
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
            ' Failures were already reported inside AddDataStatic_Copy, so only the all-success
            ' case shows a message here.
            If Not CopyFailed Then DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub


    ''' <summary>
    ''' Deletes each selected record through ExcuteDelData. Failures are collected into one summary
    ''' and one detail text, shown together after the loop. A locked record fails with an empty
    ''' Description, so its detail line holds only the row label.
    ''' </summary>
    Sub DelData()
        Dim Description As String = ""
        Dim strDescriptionRadif As String = ""
        Dim i As Integer
        For i = 0 To LVData.SelectedItems.Count - 1
            Dim ResultBack As ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
            If ResultBack.Result = False Then
                Description = Description + "امكان حذف اطلاعات موجود در رديف " + LVData.SelectedItems(i).Text + " وجود ندارد." + Chr(13) + Chr(10)
                strDescriptionRadif = strDescriptionRadif + "رديف " + LVData.SelectedItems(i).Text + " :" + ResultBack.Description + Chr(13) + Chr(10)
            End If
        Next
        If Description <> "" Then DialogDescription.Show.ErrorMsgBox(strDescriptionRadif, True, Description)
    End Sub

    ''' <summary>
    ''' Deletes one record with the stored procedure DeletePhone, but only if ActiveUserEditor
    ''' allows it. The result is assigned in Finally, so it is returned on success, on a lock
    ''' refusal and on an exception, with ex.Message as Description.
    ''' </summary>
    Function ExcuteDelData(ByVal Id As String) As ResultBack.PublicResultBack
        Dim ResultBack As New ResultBack.PublicResultBack
        Dim Com As SqlClient.SqlCommand
        Dim Con As SqlClient.SqlConnection
        Com = New SqlClient.SqlCommand
        Con = New SqlClient.SqlConnection

        Try
            If ActiveUserEditor(Id, GetSetUserName) = True Then
                Con.ConnectionString = ConnStr
                Com.CommandType = CommandType.StoredProcedure
                Com.Connection = Con
                Com.CommandText = "DeletePhone"
                Com.Parameters.Add("@Id", SqlDbType.Decimal)
                Com.Parameters("@Id").Value = Id
                Con.Open()
                Com.ExecuteNonQuery()
                Con.Close()
                ResultBack.Result = True
            Else : ResultBack.Result = False
            End If
        Catch ex As Exception
            ResultBack.Description = ex.Message
            ResultBack.Result = False
        Finally
            ExcuteDelData = ResultBack
            If Con.State = ConnectionState.Open Then Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Re-reads one record by Id with no other filter and returns True when its UserEditor is
    ''' DBNull or matches UserName after trimming both. It only checks the lock and never sets it. A
    ''' missing row or a failed query throws at Rows(0) or Tables, shows an error and returns False.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim dstemp As New DataSet
            ' Id is wrapped in single quotes inside the filter text that FillDs places into the
            ' WHERE clause.
            dstemp = FillDs(" Id='" & Id & "' ", "", "")
            Svitem.Id = dstemp.Tables(1).Rows(0).Item("Id")
            If IsDBNull(dstemp.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = System.DBNull.Value
            Else : Svitem.UserEditor = dstemp.Tables(1).Rows(0).Item("UserEditor")
            End If

            If IsDBNull(Svitem.UserEditor) Then
                Return True
            ElseIf Trim(CType(Svitem.UserEditor, String)) = Trim(UserName) Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بررسي وضعيت ويرايش ركورد با شكست روبه رو گرديد.")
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

    ''' <summary>
    ''' Sets the context menu state on each opening. Read-only mode disables new, delete, edit and
    ''' copy. Otherwise edit, delete and copy follow whether anything is selected.
    ''' MainFormPermissions is then given the new item, plus edit and delete when there is a
    ''' selection, for this user and menu name. Copy is never passed to it.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem8.Enabled = False
        Else
            Dim FPermission As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If Me.LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                ToolStripMenuItem8.Enabled = True
                FPermission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else : FPermission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
                ToolStripMenuItem8.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the columns. Their keys are labels, not positions; key "9" is the second column.
    ''' Each Tag holds the database column name and data type that the search forms use, and the
    ''' row-number column's Tag is Nothing. Saved widths are applied only after every column exists.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            Me.LVData.Columns.Clear()
            Me.LVData.Columns.Add("0", "رديف", 60)
            Me.LVData.Columns("0").Tag = Nothing
            Me.LVData.Columns.Add("9", "تاريخ عمليات", 80)
            Dim DateOperation As New SaveItem.PublicDataTypeForColumn
            DateOperation.ColumnName = "DateOperation"
            DateOperation.DataType = CssEnum _
           .ShareCssEnum.DataType.ShamsiType
            Me.LVData.Columns("9").Tag = DateOperation
            Me.LVData.Columns.Add("1", "نام متقاضي", 150)
            Dim NPersons As New SaveItem.PublicDataTypeForColumn
            NPersons.ColumnName = "NPersons"
            NPersons.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("1").Tag = NPersons
            Me.LVData.Columns.Add("2", "نام خانوادگي متقاضي", 150)
            Dim FPersons As New SaveItem.PublicDataTypeForColumn
            FPersons.ColumnName = "FPersons"
            FPersons.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("2").Tag = FPersons
            Me.LVData.Columns.Add("3", "شماره تلفن براي فروش", 150)
            Dim TelNumber As New SaveItem.PublicDataTypeForColumn
            TelNumber.ColumnName = "TelNumber"
            TelNumber.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("3").Tag = TelNumber
            Me.LVData.Columns.Add("4", "منطقه", 100)
            Dim Mantaghe As New SaveItem.PublicDataTypeForColumn
            Mantaghe.ColumnName = "Mantaghe"
            Mantaghe.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("4").Tag = Mantaghe
            Me.LVData.Columns.Add("5", "حداقل مبلغ", 120)
            Dim PriceMin As New SaveItem.PublicDataTypeForColumn
            PriceMin.ColumnName = "PriceMin"
            PriceMin.DataType = CssEnum _
           .ShareCssEnum.DataType.decimalType
            Me.LVData.Columns("5").Tag = PriceMin

            Me.LVData.Columns.Add("6", "حداكثر مبلغ", 120)
            Dim PriceMax As New SaveItem.PublicDataTypeForColumn
            PriceMax.ColumnName = "PriceMax"
            PriceMax.DataType = CssEnum _
           .ShareCssEnum.DataType.decimalType
            Me.LVData.Columns("6").Tag = PriceMax

            Me.LVData.Columns.Add("8", "شرح", 150)
            Dim Description As New SaveItem.PublicDataTypeForColumn
            Description.ColumnName = "Description"
            Description.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("8").Tag = Description

            Me.LVData.Columns.Add("10", "تلفن1 مالك", 120)
            Dim Tel1Persons As New SaveItem.PublicDataTypeForColumn
            Tel1Persons.ColumnName = "Tel1Persons"
            Tel1Persons.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("10").Tag = Tel1Persons

            Me.LVData.Columns.Add("11", "تلفن2 مالك", 120)
            Dim Tel2Persons As New SaveItem.PublicDataTypeForColumn
            Tel2Persons.ColumnName = "Tel2Persons"
            Tel2Persons.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("11").Tag = Tel2Persons

            Me.LVData.Columns.Add("12", "موبايل مالك", 80)
            Dim MobilPersons As New SaveItem.PublicDataTypeForColumn
            MobilPersons.ColumnName = "MobilPersons"
            MobilPersons.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("12").Tag = MobilPersons

            Me.LVData.Columns.Add("13", "فاكس مالك", 100)
            Dim FaxPersons As New SaveItem.PublicDataTypeForColumn
            FaxPersons.ColumnName = "FaxPersons"
            FaxPersons.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("13").Tag = FaxPersons

            Me.LVData.Columns.Add("14", "آدرس مالك", 100)
            Dim AddressPersons As New SaveItem.PublicDataTypeForColumn
            AddressPersons.ColumnName = "AddressPersons"
            AddressPersons.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("14").Tag = AddressPersons

            Me.LVData.Columns.Add("15", "وضعيت فروش", 100)
            Dim SarGhofliStatus As New SaveItem.PublicDataTypeForColumn
            SarGhofliStatus.ColumnName = "SarGhofliStatus"
            SarGhofliStatus.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("15").Tag = SarGhofliStatus

            Me.LVData.Columns.Add("16", "ويرايش گر", 100)
            Dim UserEditor As New SaveItem.PublicDataTypeForColumn
            UserEditor.ColumnName = "UserEditor"
            UserEditor.DataType = CssEnum _
           .ShareCssEnum.DataType.StringType
            Me.LVData.Columns("16").Tag = UserEditor
            ' Widths saved by FormClosing under Me.Name override the defaults given above.
            DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub

    Public Function AddDataStatic_Copy(ByVal Sv As SaveItem.PublicPhoneSaveItem, ByVal UserName As String) As ResultBack.PublicResultBackProfessional
        Dim ResultBack As New ResultBack.PublicResultBackProfessional
        Dim Com As New SqlClient.SqlCommand
        Dim Con As New SqlClient.SqlConnection
        Try
            Con.ConnectionString = ConnStr
            Com.CommandType = CommandType.StoredProcedure
            Com.Connection = Con
            Com.CommandText = "InsertPhone"

            Com.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Com.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            Com.Parameters.Add("@TelNumber", SqlDbType.VarChar, 20)
            Com.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Com.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            Com.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Com.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            Com.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)

            Com.Parameters.Add("@MDate", SqlDbType.DateTime)
            Com.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Com.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Com.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            Com.Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
            Com.Parameters("@IdStreet").Value = Trim(Sv.Street.Id)
            Com.Parameters("@TelNumber").Value = Trim(Sv.TelNumber)
            Com.Parameters("@DateOperation").Value = Sv.DateOperation
            Com.Parameters("@Description").Value = Trim(Sv.Description)
            Com.Parameters("@PriceMin").Value = Trim(Sv.PriceMin)
            Com.Parameters("@PriceMax").Value = Trim(Sv.PriceMax)
            Com.Parameters("@IdSaleStatus").Value = 1

            ' MDate is today's short date string, converted by the DateTime parameter. SDate is
            ' the Solar Hijri text of that same value, so the two always describe one day.
            Com.Parameters("@MDate").Value = Trim(System.DateTime.Now.ToShortDateString)
            Com.Parameters("@SDate").Value = (New ClassDateTime).GetshamsiHistory(Com.Parameters("@MDate").Value)
            Com.Parameters("@UserName").Value = GetSetUserName
            Com.Parameters("@UserEditor").Value = System.DBNull.Value

            Con.Open()
            ResultBack.Obj = Com.ExecuteScalar
            ResultBack.Result = True
            ResultBack.ResultError = False
            Con.Close()
        Catch Ex As Exception
            DialogDescription.Show.ErrorMsgBox(Ex.Message, True, "ثبت اطلاعات مربوط به فروش تلفن با شكست روبه رو گرديد.")
            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            AddDataStatic_Copy = ResultBack
            If Con.State = ConnectionState.Open Then Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Creates the quick-search window once and later just shows and focuses it. If Show fails, for
    ''' example on a window already closed and disposed, a fresh window is built with the same
    ''' settings. The new window is linked back through SetMyParentForm and searches all columns,
    ''' with StrSearch2 as its extra filter.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.SearchAndDeactivateSearchAndShowShowTextBox
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.AllColumn
            FrmQuickSearch.SetConnStr() = ConnStr
            FrmQuickSearch.SetMyParentForm() = Me
            FrmQuickSearch.ColumnNames = Me.LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr() = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.SearchAndDeactivateSearchAndShowShowTextBox
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.AllColumn
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
                FrmQuickSearch.SetMyParentForm() = Me
                FrmQuickSearch.ColumnNames = Me.LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Disposes the kept quick-search window if one was ever created. The field still refers to it
    ''' afterwards.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the report designer over LVData's rows without sums, using the form text as the title.
    ''' The cursor is reset afterwards even when the designer fails.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim Frm As New FrmManageDesignReport()
            Frm.GetSetParentObject() = Me
            Frm.TopMost() = Me.TopMost
            Frm.GozareshDesc1 = Me.Text
            Frm.GozareshDesc2 = ""
            Frm.GetSetUserName = GetSetUserName
            Frm.GetSetParentObject() = Me
            Frm.GetSetLst = Me.LVData
            Frm.CreateSumOfValue = False
            Frm.FormModel = FrmManageDesignReport.Model.FrmMainEntity
            Frm.ParentName = Me.Name
            Frm.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
