Imports System.ComponentModel
Imports RequireClass
Imports RequireClass.OtherClass
Imports RequireClass.LoadClass
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports DialogDescription
Imports DialogDescription.Show
Imports System.Data.SqlClient
Imports WinAppXml
Imports WinAppXml.ProjectSecurity.UserPermissions.Business
Imports WinSearchCreator.FrmQuickSearchByName
Imports DynamicReport

Public Class FrmKharidhVam
    ''' <summary>
    ''' Filled from the application settings in the Load handler; every query, stored-procedure call
    ''' and the quick search form opened here use it, so nothing that touches the database can run
    ''' before Load.
    ''' </summary>
    Private ConnStr As String = "" 'This variable hold the current Connection String
    ''' <summary>
    ''' User-chosen filter, set by the search form and cleared by ToolStripMenuItem1; FillDs joins
    ''' it with StrSearch2 using "And".
    ''' </summary>
    Private StrSearch As String = "" 'This variable hold the current Where String
    ''' <summary>
    ''' Fixed filter that is applied on every refresh and handed to the quick search form; its
    ''' default status 7 is the same status AddDataStatic_Copy writes for copied records, so copies
    ''' stay visible in the default list.
    ''' </summary>
    Private StrSearch2 As String = "IdSaleStatus = 7" 'This variable hold the current Where String
    ''' <summary>
    ''' When True, Load marks the GetSetSV record as being edited by GetSetUserName and FormClosing
    ''' clears that mark again.
    ''' </summary>
    Private Sho As Boolean = False
    ''' <summary>
    ''' Scratch record overwritten by every ActiveUserEditor call; the edit and copy handlers read
    ''' its UserEditor to name the user who currently holds a record.
    ''' </summary>
    Private Svitem As New PublicKharidVamSaveItem
    ''' <summary>
    ''' Record to preselect in the list after each refresh, and the record whose editor mark is set
    ''' and cleared when GetSetShow is True.
    ''' </summary>
    Private SVVam As New PublicKharidVamSaveItem
    ''' <summary>
    ''' When True, Enter or a double-click on the list returns the selected items through Me.Tag and
    ''' closes the form.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Private UserName As String = ""
    ''' <summary>
    ''' Passed to the permission loader and the report form, so it must match the menu entry
    ''' permissions are stored under.
    ''' </summary>
    Private MenuName As String = "MenuItem0242"
    ''' <summary>
    ''' Not used here except to be passed unchanged to the add and edit forms.
    ''' </summary>
    Private NewSalId As String = ""
    Public Property GetSetSV() As PublicKharidVamSaveItem
        Get
            Return SVVam
        End Get
        Set(ByVal Value As PublicKharidVamSaveItem)
            SVVam = Value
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
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal Value As Boolean)
            DoubleClickOrEnter = Value
        End Set
    End Property
    ''' <summary>
    ''' Picker mode only: Tag receives the whole SelectedItems collection, or Nothing when no row is
    ''' selected, and the caller reads it after the form closes.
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
    ''' Same result as pressing Enter in picker mode; without the DoubleClickOrEnter flag a
    ''' double-click does nothing.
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
        Set(ByVal Value As String)
            ' Trimmed on set so comparisons and permission lookups do not depend on stray spaces.
            MenuName = Trim(Value)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            ' Trimmed here; ActiveUserEditor trims both sides again before comparing it with the
            ' stored editor name.
            UserName = Trim(Value)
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
    ''' <summary>
    ''' The order matters: the connection string must exist before RefreshData, and the columns must
    ''' be created before LoadState and before FillLst adds sub-items matched to them by position.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "مديريت متقاضيان خريد وام")
        ConnStr = (New ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        LoadDesign.LoadState(LVData)
        RefreshData(Me.GetSetStrSearch, Me.GetSetStrSearch2)
        ' Claims the record passed in through GetSetSV for this user; FrmEditKharidVam_FormClosing
        ' releases it with DBNull when the form closes.
        If GetSetShow = True Then
            UpdateUserEditorForKharidVam(Me.GetSetSV.Id, GetSetUserName)
        End If
    End Sub
    Private Function UpdateUserEditorForKharidVam(ByVal Id As String, ByVal UserEditor As Object) As Object
        Dim SqlComm As New SqlCommand
        Dim SqlConn As New SqlConnection
        Try
            SqlConn.ConnectionString = ConnStr
            SqlComm.CommandType = CommandType.StoredProcedure
            SqlComm.Connection = SqlConn
            SqlConn.Open()
            SqlComm.CommandText = "UpdateUserEditorForKharidVam"
            SqlComm.Parameters.Add("@Id", SqlDbType.Decimal)
            SqlComm.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            SqlComm.Parameters("@Id").Value = Trim(GetSetSV.Id)
            SqlComm.Parameters("@UserEditor").Value = UserEditor
            SqlComm.ExecuteNonQuery()
            SqlConn.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Closes the connection if an exception was thrown after Open, so no connection is
            ' left open on failure.
            If SqlConn.State = ConnectionState.Open Then SqlConn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Releases the editor mark set in Load before the form goes away, then stores the current
    ''' column widths under the form name so LoadWidthOFColumn can restore them next time.
    ''' </summary>
    Private Sub FrmEditKharidVam_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If GetSetShow = True Then
            UpdateUserEditorForKharidVam(Me.GetSetSV.Id, DBNull.Value)
        End If
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub
    ''' <summary>
    ''' Returns False when loading or filling fails; a failed FillDs yields Nothing, which makes
    ''' FillLst throw inside its own Try and return False.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst(FillDs(StrSearch, StrSearch2))
    End Function
    ''' <summary>
    ''' Builds the query by appending the joined filters to a select on VIEW_KharidVam; when both
    ''' filters join to an empty string no Where clause is added and the whole view is read. On
    ''' error it shows a message and returns Nothing.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String) As DataSet 'Return a DataSet that fill by Stored Procedure According To Parameters on near database
        Dim Ds_Temp As New DataSet
        Dim Dt_Temp As New DataTable
        Dim SQLDA As New SqlDataAdapter
        Dim SqlComm As New SqlCommand
        Dim SqlConn As New SqlConnection
        Try
            SqlConn.ConnectionString = ConnStr
            Dim Str As String = JoinStrQueryToghether(StrSe, StrSe2, "And")
            If Not Str = "" Then
                Str = " Where  " & Str & ""
            End If
            SqlComm.CommandText = "Select * from VIEW_KharidVam " & Str & ""
            ' The empty table added first sits at index 0, so Fill creates its own table for the
            ' results at index 1; this is why every reader in this form uses Tables(1).
            Ds_Temp.Tables.Add(Dt_Temp)
            SQLDA.SelectCommand = SqlComm
            SqlComm.Connection = SqlConn
            SqlConn.Open()
            SQLDA.Fill(Ds_Temp)
            SqlConn.Close()
            Return Ds_Temp
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            Return Nothing
        Finally
            If SqlConn.State = ConnectionState.Open Then SqlConn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads a single record by Id with a parameter; unlike FillDs it returns Nothing silently on
    ''' error, and ActiveUserEditor turns that into its own error message.
    ''' </summary>
    Private Function FillDsById(ByVal Id As String) As DataSet
        Dim Ds_Temp As New DataSet
        Dim Dt_Temp As New DataTable
        Dim SQLDA As New SqlDataAdapter
        Dim SqlComm As New SqlCommand
        Dim SqlConn As New SqlConnection
        Try
            SqlConn.ConnectionString = ConnStr
            SqlComm.CommandText = "Select * from VIEW_KharidVam Where Id = @Id"
            SqlComm.Parameters.Add("@Id", SqlDbType.Decimal)
            SqlComm.Parameters("@Id").Value = Trim(Id)
            Ds_Temp.Tables.Add(Dt_Temp)
            SQLDA.SelectCommand = SqlComm
            SqlComm.Connection = SqlConn
            SqlConn.Open()
            SQLDA.Fill(Ds_Temp)
            SqlConn.Close()
            Return Ds_Temp
        Catch ex As Exception
            Return Nothing
        Finally
            If SqlConn.State = ConnectionState.Open Then SqlConn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the list from Tables(1): each row becomes a PublicKharidVamSaveItem kept in the
    ''' item's Tag, plus one sub-item per column in the order CreateColumn defines. It then selects
    ''' the row whose Id equals GetSetSV.Id, or the first row when there is none. Any exception,
    ''' including a Nothing DataSet, makes it return False and leaves the list as filled so far.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            ' Set once a row matching GetSetSV has been selected, so later rows with the same Id
            ' are not also selected.
            Dim Id As Boolean = False
            For Row As Integer = 0 To ds.Tables(1).Rows.Count - 1 Step +1
                Dim Sv As New PublicKharidVamSaveItem
                With Sv
                    .Id = ds.Tables(1).Rows(Row).Item("Id")
                    .Persons.Id = ds.Tables(1).Rows(Row).Item("IdPersons")
                    .Persons.Name = ds.Tables(1).Rows(Row).Item("NPersons")
                    .Persons.Family = ds.Tables(1).Rows(Row).Item("FPersons")
                    .Persons.TelNumber1 = ds.Tables(1).Rows(Row).Item("Tel1Persons")
                    .Persons.TelNumber2 = ds.Tables(1).Rows(Row).Item("Tel2Persons")
                    .Persons.FaxNumber = ds.Tables(1).Rows(Row).Item("FaxPersons")
                    .Persons.Mobil = ds.Tables(1).Rows(Row).Item("MobilPersons")
                    .Persons.Address = ds.Tables(1).Rows(Row).Item("AddressPersons")
                    .Persons.FN_LN = .Persons.Name & " " & .Persons.Family
                    .PriceMin = ds.Tables(1).Rows(Row).Item("PriceMin")
                    .PriceMax = ds.Tables(1).Rows(Row).Item("PriceMax")
                    .PriceVamMin = ds.Tables(1).Rows(Row).Item("PriceVamMin")
                    .PriceVamMax = ds.Tables(1).Rows(Row).Item("PriceVamMax")
                    .Description = ds.Tables(1).Rows(Row).Item("Description")
                    .DateOperation = ds.Tables(1).Rows(Row).Item("DateOperation")
                    .SaleStatus.Id = ds.Tables(1).Rows(Row).Item("IdSaleStatus")
                    .SaleStatus.Name = ds.Tables(1).Rows(Row).Item("SaleStatus")
                    ' UserEditor stays DBNull rather than becoming an empty string, so the lock
                    ' checks and the display can tell a free record from one held by a user.
                    If IsDBNull(ds.Tables(1).Rows(Row).Item("UserEditor")) Then
                        .UserEditor = DBNull.Value
                    Else
                        .UserEditor = ds.Tables(1).Rows(Row).Item("UserEditor")
                    End If
                    ' Builds the combined Tel value: when Tel1 is empty it is Tel2 alone, when
                    ' only Tel2 is empty it is Tel1, and when both are set it is "Tel1,Tel2". For
                    ' example, 111 and 222 give "111,222".
                    If .Persons.TelNumber1 = "" Then
                        .Tel = .Persons.TelNumber2
                    ElseIf .Persons.TelNumber2 = "" Then
                        .Tel = .Persons.TelNumber1
                    ElseIf .Persons.TelNumber1 <> "" And .Persons.TelNumber2 <> "" Then
                        .Tel = .Persons.TelNumber1 & "," & .Persons.TelNumber2
                    End If

                End With
                Dim Item As New ListViewItem
                ' Zero-pads the row number to the digit count of the row total. For 150 rows the
                ' format is "{0:D3}", so the first row shows "001"; for 9 rows it is "D1" and
                ' shows "1".
                Item.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", Row + 1)
                ' The stored date is shown converted by GetshamsiHistory, while the raw
                ' DateOperation stays in the Tag object for editing and copying.
                Item.SubItems.Add(New ClassDateTime().GetshamsiHistory(Sv.DateOperation))
                Item.SubItems.Add(Sv.Persons.Name)
                Item.SubItems.Add(Sv.Persons.Family)
                Item.SubItems.Add(Sv.PriceMin)
                Item.SubItems.Add(Sv.PriceMax)
                Item.SubItems.Add(Sv.PriceVamMin)
                Item.SubItems.Add(Sv.PriceVamMax)
                Item.SubItems.Add(Sv.Description)
                Item.SubItems.Add(Sv.Persons.TelNumber1)
                Item.SubItems.Add(Sv.Persons.TelNumber2)
                Item.SubItems.Add(Sv.Persons.Mobil)
                Item.SubItems.Add(Sv.Persons.FaxNumber)
                Item.SubItems.Add(Sv.Persons.Address)
                Item.SubItems.Add(Sv.SaleStatus.Name)
                ' A DBNull editor is shown as an empty cell so the sub-item count always matches
                ' the 16 columns.
                If Not Sv.UserEditor Is DBNull.Value Then
                    Item.SubItems.Add(Sv.UserEditor)
                Else
                    Item.SubItems.Add("")
                End If
                Item.StateImageIndex = 0
                ' The Tag object is what the edit, copy and delete handlers read back, so those
                ' actions work on the values loaded here and not on the cell text.
                Item.Tag = Sv
                Item.BackColor = DesignClass.DefaultBackColorForListViewItem
                Item.ForeColor = DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(Item)
                If Not Me.GetSetSV Is Nothing And Not Id = True Then
                    If (Me.GetSetSV.Id = Sv.Id) Then
                        Item.Selected = True
                        Id = True
                    End If
                End If
            Next
            ' When no row matched GetSetSV, the first row is selected so context menu actions have
            ' a target.
            If Not Id = True Then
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
    ''' Drops only the user filter; StrSearch2 is still applied.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch, Me.GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' Opens one modal edit form per selected row, but only when ActiveUserEditor reports the
    ''' record free or already held by this user; otherwise the message names the holder that
    ''' ActiveUserEditor left in Svitem. Each edit form is disposed after it closes.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For X As Integer = 0 To LVData.SelectedItems.Count - 1 Step +1
            Dim FrmEditKharid As New FrmEditKharidVam
            FrmEditKharid.GetSetUserName = GetSetUserName
            FrmEditKharid.GetSetNewSalId = GetSetNewSalId
            FrmEditKharid.GetSetRadif = LVData.SelectedItems(X).Text
            FrmEditKharid.GetSetProperties = LVData.SelectedItems(X).Tag
            FrmEditKharid.GetSetItem = LVData.SelectedItems(X)
            If ActiveUserEditor(LVData.SelectedItems(X).Tag.Id, GetSetUserName) Then
                FrmEditKharid.ShowDialog()
            Else
                InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(X).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
            End If
            FrmEditKharid.Dispose()
        Next
    End Sub
    ''' <summary>
    ''' The add form receives the list control itself instead of this form refreshing the list
    ''' afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FrmAddK As New FrmNewKharidVam
        FrmAddK.GetSetUserName = GetSetUserName
        FrmAddK.GetSetNewSalId = GetSetNewSalId
        FrmAddK.GetSetLst = LVData
        FrmAddK.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared by the menu item and BtnCancle; it returns the selection through Tag like picker
    ''' mode, but without checking DoubleClickOrEnter.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' The list is refreshed even when the user cancels, so it also reloads the latest data.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If (QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK) Then
            DelData()
        End If
        RefreshData(GetSetStrSearch, Me.GetSetStrSearch2)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSearch As New WinSearchCreator.FrmSearchCreator
        ' The search form gets the column list built from the PublicDataTypeForColumn tags set in
        ' CreateColumn; its Tag, when not Nothing, becomes the new user filter, and StrSearch2 is
        ' kept.
        FrmSearch.GetSetListColumn_PublicDataTypeForColumn = New RequireClass.LoadClass.FillClass().FillArrByLstColumn(LVData)
        FrmSearch.ShowDialog()
        If Not FrmSearch.Tag Is Nothing Then
            GetSetStrSearch = CStr(FrmSearch.Tag)
            RefreshData(GetSetStrSearch, Me.GetSetStrSearch2)
        End If
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim Freport As New FrmReportSelectData
        Freport.GetSetUserName = GetSetUserName
        Freport.GetSetMenuName = GetSetMenuName
        Freport.SetGetDataListStyle = Me.LVData
        Freport.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies each selected record as a new row after confirmation. The loop stops at the first
    ''' record held by another user, showing who holds it, or at the first failed insert, after
    ''' refreshing the list. Records copied before the stop remain inserted. The success message
    ''' appears only when every selected row was copied.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = Windows.Forms.DialogResult.OK Then
            For Radif As Integer = 0 To LVData.SelectedItems.Count - 1 Step +1
                If ActiveUserEditor(LVData.SelectedItems(Radif).Tag.Id, GetSetUserName) Then
                    Dim SV As PublicKharidVamSaveItem = LVData.SelectedItems(Radif).Tag
                    Dim Rs As PublicResultBackProfessional = AddDataStatic_Copy(SV, GetSetUserName)
                    If Rs.Result = False Then
                        RefreshData(GetSetStrSearch, Me.GetSetStrSearch2)
                        Exit Sub
                    End If
                Else
                    InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(Radif).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    Exit Sub
                End If
            Next
            RefreshData(GetSetStrSearch, Me.GetSetStrSearch2)
            InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub
    ''' <summary>
    ''' Deletes every selected row, collecting one line per failure into two texts: a heading text
    ''' and a detail text with each row number and its reason. A record locked by another user fails
    ''' with an empty reason, since ExcuteDelData sets no Description in that case. For example,
    ''' rows 2 and 5 failing give two lines in each text, shown together in a single error box.
    ''' </summary>
    Public Sub DelData()
        Dim ErrorDescription As String = ""
        Dim SummryErrorDescription As String = ""
        For Radif As Integer = 0 To LVData.SelectedItems.Count - 1 Step +1
            Dim Result As PublicResultBack = ExcuteDelData(LVData.SelectedItems(Radif).Tag.Id)
            If Result.Result = False Then
                ErrorDescription &= "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(Radif).Text & " وجود ندارد." & vbNewLine
                SummryErrorDescription &= "رديف " & LVData.SelectedItems(Radif).Text & " :" & Result.Description & vbNewLine
            End If
        Next
        If Not ErrorDescription = "" Then
            ErrorMsgBox(SummryErrorDescription, True, ErrorDescription)
        End If
    End Sub
    ''' <summary>
    ''' Deletes one record through the stored procedure only after ActiveUserEditor allows it. It
    ''' returns Result False with an empty Description when the record is held by another user, and
    ''' with the exception text when the delete itself fails.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As PublicResultBack
        Dim Result As New PublicResultBack
        Dim SqlComm As New SqlCommand
        Dim SqlConn As New SqlConnection
        Try
            If ActiveUserEditor(Id, GetSetUserName) Then
                SqlConn.ConnectionString = ConnStr
                SqlComm.CommandType = CommandType.StoredProcedure
                SqlComm.Connection = SqlConn
                SqlComm.CommandText = "DeleteKharidVam"
                SqlComm.Parameters.Add("@Id", SqlDbType.Decimal)
                SqlComm.Parameters("@Id").Value = Id
                SqlConn.Open()
                SqlComm.ExecuteNonQuery()
                SqlConn.Close()
                Result.Result = True
            Else
                Result.Result = False
            End If
        Catch ex As Exception
            Result.Description = ex.Message
            Result.Result = False
        Finally
            If SqlConn.State = ConnectionState.Open Then SqlConn.Close()
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Reloads the record from the database instead of trusting the list, so a lock taken after the
    ''' last refresh is seen. It returns True when UserEditor is DBNull or equals UserName after
    ''' trimming, and False otherwise. It also copies the stored Id and UserEditor into Svitem for
    ''' callers' messages.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim Ds As New DataSet
            Ds = FillDsById(Id)
            ' Throws when the record no longer exists or FillDsById returned Nothing; the Catch
            ' below then reports the error and answers False.
            Svitem.Id = Ds.Tables(1).Rows(0).Item("Id")
            If IsDBNull(Ds.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = Ds.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) Then
                ActiveUserEditor = True
                Exit Function
            End If
            If Trim(CStr(Svitem.UserEditor)) = Trim(UserName) Then
                ActiveUserEditor = True
                Exit Function
            Else
                ActiveUserEditor = False
            End If
        Catch ex As Exception
            ' Clears the holder so a later message does not show the name left by an earlier
            ' check.
            Svitem.UserEditor = DBNull.Value
            ErrorMsgBox(ex.Message, True, "بررسي وضعيت ويرايش ركورد با شكست روبه رو گرديد.")
            ActiveUserEditor = False
        End Try
    End Function
    Private RDOF As Boolean = False
    ''' <summary>
    ''' When True, the context menu disables add, delete, edit and copy every time it opens,
    ''' regardless of selection or permissions.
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
    ''' Recomputes the menu state on every opening. Edit, delete and copy are enabled only when rows
    ''' are selected, and then the permission loader receives the add, edit and delete items for
    ''' this user and menu. With nothing selected it receives only the add item, and the other three
    ''' stay disabled.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
            Me.ToolStripMenuItem8.Enabled = False
        Else
            Dim LM As New MainFormPermissions
            If Me.LVData.SelectedItems.Count > 0 Then
                Me.ToolStripMenuItem4.Enabled = True
                Me.ToolStripMenuItem3.Enabled = True
                Me.ToolStripMenuItem8.Enabled = True
                LM.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                LM.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                Me.ToolStripMenuItem4.Enabled = False
                Me.ToolStripMenuItem3.Enabled = False
                Me.ToolStripMenuItem8.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the 16 columns in the same order FillLst adds sub-items, so a column added or moved
    ''' here needs the matching change there. Each column's key is only its name, not its position.
    ''' Each Tag carries the view column name and data type used by the search forms. Saved widths
    ''' are applied once all columns exist.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            ' The row-number column has no Tag because it has no column in the view to filter on.
            LVData.Columns.Item("0").Tag = Nothing
            LVData.Columns.Add("9", "تاريخ عمليات", 80)
            Dim Publick_Tag_DateOperation As New PublicDataTypeForColumn
            Publick_Tag_DateOperation.ColumnName = "DateOperation"
            Publick_Tag_DateOperation.DataType = CssEnum.ShareCssEnum.DataType.DateTime
            LVData.Columns.Item("9").Tag = Publick_Tag_DateOperation
            LVData.Columns.Add("1", "نام متقاضي", 150)
            Dim Publick_Tag_NPersons As New PublicDataTypeForColumn
            Publick_Tag_NPersons.ColumnName = "NPersons"
            Publick_Tag_NPersons.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("1").Tag = Publick_Tag_NPersons
            LVData.Columns.Add("2", "نام خانوادگي متقاضي", 150)
            Dim Publick_Tag_FPersons As New PublicDataTypeForColumn
            Publick_Tag_FPersons.ColumnName = "FPersons"
            Publick_Tag_FPersons.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("2").Tag = Publick_Tag_FPersons
            LVData.Columns.Add("5", "حداقل توان خريد وام", 120)
            Dim Publick_Tag_PriceMin As New PublicDataTypeForColumn
            Publick_Tag_PriceMin.ColumnName = "PriceMin"
            Publick_Tag_PriceMin.DataType = CssEnum.ShareCssEnum.DataType.Currency
            LVData.Columns.Item("5").Tag = Publick_Tag_PriceMin
            LVData.Columns.Add("6", "حداكثر توان خريد وام", 120)
            Dim Publick_Tag_PriceMax As New PublicDataTypeForColumn
            Publick_Tag_PriceMax.ColumnName = "PriceMax"
            Publick_Tag_PriceMax.DataType = CssEnum.ShareCssEnum.DataType.Currency
            LVData.Columns.Item("6").Tag = Publick_Tag_PriceMax
            LVData.Columns.Add("6_1", "حداقل مبلغ وام", 120)
            Dim Publick_Tag_PriceVamMin As New PublicDataTypeForColumn
            Publick_Tag_PriceVamMin.ColumnName = "PriceVamMin"
            Publick_Tag_PriceVamMin.DataType = CssEnum.ShareCssEnum.DataType.Currency
            LVData.Columns.Item("6_1").Tag = Publick_Tag_PriceVamMin
            LVData.Columns.Add("7", "حداكثر مبلغ وام", 120)
            Dim Publick_Tag_PriceVamMax As New PublicDataTypeForColumn
            Publick_Tag_PriceVamMax.ColumnName = "PriceVamMax"
            Publick_Tag_PriceVamMax.DataType = CssEnum.ShareCssEnum.DataType.Currency
            LVData.Columns.Item("7").Tag = Publick_Tag_PriceVamMax
            LVData.Columns.Add("8", "شرح", 150)
            Dim Publick_Tag_Description As New PublicDataTypeForColumn
            Publick_Tag_Description.ColumnName = "Description"
            Publick_Tag_Description.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("8").Tag = Publick_Tag_Description
            LVData.Columns.Add("10", "تلفن1 متقاضي", 120)
            Dim Publick_Tag_Tel1Persons As New PublicDataTypeForColumn
            Publick_Tag_Tel1Persons.ColumnName = "Tel1Persons"
            Publick_Tag_Tel1Persons.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("10").Tag = Publick_Tag_Tel1Persons
            LVData.Columns.Add("11", "تلفن2 متقاضي", 120)
            Dim Publick_Tag_Tel2Persons As New PublicDataTypeForColumn
            Publick_Tag_Tel2Persons.ColumnName = "Tel2Persons"
            Publick_Tag_Tel2Persons.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("11").Tag = Publick_Tag_Tel2Persons
            LVData.Columns.Add("12", "موبايل متقاضي", 110)
            Dim Publick_Tag_MobilPersons As New PublicDataTypeForColumn
            Publick_Tag_MobilPersons.ColumnName = "MobilPersons"
            Publick_Tag_MobilPersons.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("12").Tag = Publick_Tag_MobilPersons
            LVData.Columns.Add("13", "فاكس متقاضي", 100)
            Dim Publick_Tag_FaxPersons As New PublicDataTypeForColumn
            Publick_Tag_FaxPersons.ColumnName = "FaxPersons"
            Publick_Tag_FaxPersons.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("13").Tag = Publick_Tag_FaxPersons
            LVData.Columns.Add("14", "آدرس متقاضي", 100)
            Dim Publick_Tag_AddressPersons As New PublicDataTypeForColumn
            Publick_Tag_AddressPersons.ColumnName = "AddressPersons"
            Publick_Tag_AddressPersons.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("14").Tag = Publick_Tag_AddressPersons
            LVData.Columns.Add("15", "وضعيت فروش", 100)
            Dim Publick_Tag_SaleStatus As New PublicDataTypeForColumn
            Publick_Tag_SaleStatus.ColumnName = "SaleStatus"
            Publick_Tag_SaleStatus.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("15").Tag = Publick_Tag_SaleStatus
            LVData.Columns.Add("16", "ويرايش گر", 100)
            Dim Publick_Tag_UserEditor As New PublicDataTypeForColumn
            Publick_Tag_UserEditor.ColumnName = "UserEditor"
            Publick_Tag_UserEditor.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("16").Tag = Publick_Tag_UserEditor
            DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
    Public Function AddDataStatic_Copy(ByVal Sv As PublicKharidVamSaveItem, ByVal UserName As String) As PublicResultBackProfessional
        Dim Result As New PublicResultBackProfessional
        Dim SqlComm As New SqlCommand
        Dim SqlConn As New SqlConnection
        Try
            SqlConn.ConnectionString = ConnStr
            SqlComm.CommandType = CommandType.StoredProcedure
            SqlComm.Connection = SqlConn
            SqlComm.CommandText = "InsertKharidVam"
            SqlComm.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            SqlComm.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            SqlComm.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            SqlComm.Parameters.Add("@PriceVamMin", SqlDbType.Decimal)
            SqlComm.Parameters.Add("@PriceVamMax", SqlDbType.Decimal)
            SqlComm.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            SqlComm.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            SqlComm.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            SqlComm.Parameters.Add("@MDate", SqlDbType.DateTime)
            SqlComm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            SqlComm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            SqlComm.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            SqlComm.Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
            SqlComm.Parameters("@PriceMin").Value = Trim(Sv.PriceMin)
            SqlComm.Parameters("@PriceMax").Value = Trim(Sv.PriceMax)
            SqlComm.Parameters("@PriceVamMin").Value = Trim(Sv.PriceVamMin)
            SqlComm.Parameters("@PriceVamMax").Value = Trim(Sv.PriceVamMax)
            SqlComm.Parameters("@DateOperation").Value = Sv.DateOperation
            SqlComm.Parameters("@Description").Value = Trim(Sv.Description)
            SqlComm.Parameters("@IdSaleStatus").Value = 7
            ' The insert date is today's date as a short date string; the next line converts that
            ' same value with GetshamsiHistory, so the two dates always describe the same day.
            SqlComm.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            SqlComm.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(SqlComm.Parameters("@MDate").Value)
            SqlComm.Parameters("@UserName").Value = GetSetUserName
            SqlComm.Parameters("@UserEditor").Value = DBNull.Value
            SqlConn.Open()
            Result.Obj = SqlComm.ExecuteScalar()
            Result.Result = True
            Result.ResultError = False
            SqlConn.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به خريد وام با شكست روبه رو گرديد.")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            If SqlConn.State = ConnectionState.Open Then SqlConn.Close()
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Kept between calls so one quick search window is reused instead of a new one opening each
    ''' time.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    ''' <summary>
    ''' Creates and configures the quick search window on first use; later calls just show and focus
    ''' it. If that throws, for example because the window was closed and disposed, a new one is
    ''' built with the same settings: connection string, StrSearch2 as the extra filter, this form
    ''' as parent and the list columns.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.StringSearch
            FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Description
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
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.StringSearch
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.Description
                FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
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
    ''' <summary>
    ''' Opens the report designer on the current list contents in search mode without totals; any
    ''' error is shown, and the cursor is reset to default afterwards in either case.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim Fm As New WinAppXml.ProjectSecurity.UserPermissions.Business.FrmManageDesignReport
            Fm.GetSetParentObject = Me
            Fm.TopMost = Me.TopMost
            Fm.GozareshDesc1 = Me.Text
            Fm.GozareshDesc2 = ""
            Fm.GetSetUserName = Me.GetSetUserName
            Fm.GetSetParentObject = Me
            Fm.GetSetLst = Me.LVData
            Fm.CreateSumOfValue = False
            Fm.FormModel = WinAppXml.ProjectSecurity.UserPermissions.Business.FrmManageDesignReport.Model.Search
            Fm.ParentName = Me.Name
            Fm.ShowDialog()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
