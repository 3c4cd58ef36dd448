Imports InputData.FrmNewRahn_EjareOrder
Imports InputData.FrmEditRahn_EjareOrder
Imports InputData.FrmSearchRahn_EjareOrder
Imports WinSearchCreator.FrmQuickSearchByName

Public Class FrmRahn_EjareOrder

    ''' <summary>
    ''' Empty until the Load handler reads it from configuration. Every database method below uses
    ''' it, including column creation, so none of them can reach the database before Load has run.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' Holds the user's own filter fragment, set by the search form or cleared by the show-all
    ''' item. FillDs joins it with StrSearch2 using "And" to build the WHERE clause.
    ''' </summary>
    Private StrSearch As String = ""
    ''' <summary>
    ''' Holds the base filter, which stays in force when the user's filter is cleared. It is also
    ''' handed to the quick-search window as its extra condition, so every view of the list stays
    ''' limited to IdSaleStatus 9 unless a caller replaces it.
    ''' </summary>
    Private StrSearch2 As String = "IdSaleStatus = 9"
    ''' <summary>
    ''' When True, Load stamps the current user as editor of the record in GetSetSV and FormClosing
    ''' clears that stamp again, so the two handlers must stay paired.
    ''' </summary>
    Private Sho As Boolean = False
    ''' <summary>
    ''' Scratch buffer that FillLst reuses to build the region text and the property-type text for
    ''' each row. It is reset to "" before each use so one row's text never leaks into the next.
    ''' </summary>
    Private Str As String = ""

    Public ArrayOfDynamic As New ArrayList
    ''' <summary>
    ''' Replaced for every row in FillLst, so after a refresh it holds only the region list of the
    ''' last row loaded.
    ''' </summary>
    Public ArrayOfMantaghe As New ArrayList
    Public ArrayOfMelkType As New ArrayList
    ''' <summary>
    ''' Filled by ActiveUserEditor with the Id and UserEditor of the last record it checked. The
    ''' "being edited by" messages in the edit and copy handlers read UserEditor from here, so they
    ''' name the right user only because ActiveUserEditor runs just before them.
    ''' </summary>
    Private Svitem As New RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem

    ''' <summary>
    ''' The record exposed through GetSetSV. FillLst selects the list row whose Id matches it, and
    ''' when Sho is True its Id is the record locked on Load and released on closing.
    ''' </summary>
    Private SVFacilityHomeStatic As New RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem
    ''' <summary>
    ''' Switches the form into picker mode. Enter or a double-click then hands back the selection
    ''' and closes the form; when False, those gestures do nothing here.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False

    Public Property GetSetSV() As RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem
        Get
            Return SVFacilityHomeStatic
        End Get
        Set(ByVal Value As RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem)
            SVFacilityHomeStatic = Value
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
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
    ''' <summary>
    ''' In picker mode, Enter puts the selected items collection into Tag, or Nothing when no row is
    ''' selected, and closes the form. The caller reads Tag after the form is closed.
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
    ''' Same hand-back as the Enter key in picker mode: the selection or Nothing goes into Tag, then
    ''' the form closes.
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

    ''' <summary>
    ''' Key used by the permission loader in the context menu and by the dynamic report form. The
    ''' setter trims it, so stray spaces from callers cannot break the lookup.
    ''' </summary>
    Private MenuName As String = "MenuItem025"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property


    ''' <summary>
    ''' Current user. It is the owner stamped as editor, the value compared by ActiveUserEditor and
    ''' the creator written on copied records. The setter trims it, which keeps that comparison
    ''' consistent with the trimmed database value.
    ''' </summary>
    Private UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Only passed on to the new and edit forms; this form does not use it otherwise.
    ''' </summary>
    Private NewSalId As String = ""
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property


    ''' <summary>
    ''' Order matters here. The connection string must be loaded before CreateColumn, because the
    ''' dynamic columns come from the database. Columns must exist before LoadState and RefreshData,
    ''' because FillLst reads the column count and the column tags.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "مديريت متقاضيان رهن و اجاره")
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
        ' Locks the preselected record for this user so the other forms' ActiveUserEditor checks
        ' refuse it while this form is open.
        If Sho = True Then
            UpdateUserEditorForRahnEjareForOrderFacilityHome(GetSetSV.Id, GetSetUserName)
        End If


    End Sub
    Private Function UpdateUserEditorForRahnEjareForOrderFacilityHome(ByVal Id As String, ByVal UserEditor As Object) 
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cn
            Cn.Open()
            Cmd.CommandText = "UpdateUserEditorForRahnEjareForOrderFacilityHome"
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)


            Cmd.Parameters("@Id").Value = Trim(GetSetSV.Id)
            Cmd.Parameters("@UserEditor").Value = UserEditor
            Cmd.ExecuteNonQuery()
            Cn.Close()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Closes the connection on every path, including after an exception thrown between
            ' Open and the explicit Close.
            If (Cn.State = ConnectionState.Open) Then
                Cn.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Releases this user's editor stamp on the preselected record, then saves column widths under
    ''' the form name. CreateColumn reloads the widths with the same key.
    ''' </summary>
    Private Sub FrmRahn_EjareOrder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Sho = True Then
            UpdateUserEditorForRahnEjareForOrderFacilityHome(GetSetSV.Id, System.DBNull.Value)
        End If
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub
#Region " Refresh "
    ''' <summary>
    ''' Loads and displays in one step. If FillDs fails it returns Nothing; FillLst then clears the
    ''' list, throws on ds.Tables, catches the error and returns False, so the list is left empty
    ''' rather than stale.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst(FillDs(StrSearch, StrSearch2))
    End Function
#End Region

#Region " FillDs "
    ''' <summary>
    ''' Builds a SELECT DISTINCT over the view. The WHERE clause is the two fragments joined by
    ''' "And", and it is omitted entirely when the join yields "". Returns Nothing after showing an
    ''' error if the query fails.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String) As DataSet
        Dim Ds As New DataSet
        Dim Dt As New DataTable
        Dim Da As New SqlClient.SqlDataAdapter
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Dim s As String = RequireClass.OtherClass.JoinStrQueryToghether(StrSe, StrSe2, "And")
            If s <> "" Then
                s = " Where  " + s + ""
            End If
            Cmd.CommandText = "SELECT DISTINCT Id, NPersons, FPersons, Tel1Persons, Tel2Persons, FaxPersons, MobilPersons, AddressPersons, IdPersons, BedRooms, Infrastructure, Description,  DateRahnEjare, PriceEjareMin, PriceEjareMax, PriceRahnMin, PriceRahnMax, MDate, SDate, UserName, UserEditor, IdSaleStatus, RahnEjareForOrderStatus " & _
                              " FROM dbo.VIEWAllFacility_FacilityDetails_RahnEjareForOrder_WithDetail " & s + ""
            ' An empty table is added before filling. Fill then creates its result table next to
            ' it, at index 1, which is why FillLst, ActiveUserEditor and CreateDynamicColumn all
            ' read Tables(1).
            Ds.Tables.Add(Dt)
            Da.SelectCommand = Cmd
            Cmd.Connection = Cn
            Cn.Open()
            Da.Fill(Ds)
            Cn.Close()
            Return Ds
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            ' Nothing signals failure to callers. FillLst and ActiveUserEditor each end up in
            ' their own Catch when they touch the missing tables.
            Return Nothing
        Finally
            If (Cn.State = ConnectionState.Open) Then
                Cn.Close()
            End If
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Turns each result row into a save item and then a list row. The save item stays in the row's
    ''' Tag, where the edit, copy and delete handlers read its Id. It returns True after all rows
    ''' are added and False on any exception, keeping whatever rows were added before the failure.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean

        Try
            LVData.Items.Clear()

            Dim fd As Boolean = False
            Dim i As Integer
            ' Each row costs two lookups (regions and property types) plus one per dynamic column.
            ' For example, 50 rows and 10 facility columns make 50 × 12 = 600 separate database
            ' calls.
            For i = 0 To ds.Tables(1).Rows.Count - 1
                Dim sv As New RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem
                sv.Id = ds.Tables(1).Rows(i)("Id")
                sv.Persons.Id = ds.Tables(1).Rows(i)("IdPersons")
                sv.Persons.Name = ds.Tables(1).Rows(i)("NPersons")
                sv.Persons.Family = ds.Tables(1).Rows(i)("FPersons")
                sv.Persons.TelNumber1 = ds.Tables(1).Rows(i)("Tel1Persons")
                sv.Persons.TelNumber2 = ds.Tables(1).Rows(i)("Tel2Persons")
                sv.Persons.FaxNumber = ds.Tables(1).Rows(i)("FaxPersons")
                sv.Persons.Mobil = ds.Tables(1).Rows(i)("MobilPersons")
                sv.Persons.Address = ds.Tables(1).Rows(i)("AddressPersons")
                sv.Persons.FN_LN = sv.Persons.Name + " " + sv.Persons.Family

                sv.BedRooms = ds.Tables(1).Rows(i)("BedRooms")
                sv.Infrastructure = ds.Tables(1).Rows(i)("Infrastructure")
                sv.Description = ds.Tables(1).Rows(i)("Description")
                sv.DateRahnEjare = ds.Tables(1).Rows(i)("DateRahnEjare")
                sv.PriceEjareMin = ds.Tables(1).Rows(i)("PriceEjareMin")
                sv.PriceEjareMax = ds.Tables(1).Rows(i)("PriceEjareMax")
                sv.PriceRahnMin = ds.Tables(1).Rows(i)("PriceRahnMin")
                sv.PriceRahnMax = ds.Tables(1).Rows(i)("PriceRahnMax")
                sv.RahnEjareForOrderStatus.Id = ds.Tables(1).Rows(i)("IdSaleStatus")
                sv.RahnEjareForOrderStatus.Name = ds.Tables(1).Rows(i)("RahnEjareForOrderStatus")
                ' UserEditor is the one column checked for DBNull. The null is kept as DBNull so
                ' the list row and the lock logic can tell "no editor" apart from an empty name.
                If IsDBNull(ds.Tables(1).Rows(i)("UserEditor")) = True Then
                    sv.UserEditor = System.DBNull.Value
                Else
                    sv.UserEditor = ds.Tables(1).Rows(i)("UserEditor")
                End If

                ' Combines the two phone numbers. Tel1 "" and Tel2 "555" give "555"; "111" and ""
                ' give "111"; both set give "111,555"; both empty take the first branch and give
                ' "".
                If sv.Persons.TelNumber1 = "" Then
                    sv.Tel = sv.Persons.TelNumber2
                ElseIf sv.Persons.TelNumber2 = "" Then
                    sv.Tel = sv.Persons.TelNumber1
                ElseIf sv.Persons.TelNumber1 <> "" And sv.Persons.TelNumber2 <> "" Then
                    sv.Tel = sv.Persons.TelNumber1 + "," + sv.Persons.TelNumber2
                End If

                Str = ""
                ' The region list for this record is fetched separately, not read from the view
                ' row.
                ArrayOfMantaghe = New RequireClass.FindItem().FindMantagheForRahnEjareForOrder(ConnStr, sv.Id)

                If (ArrayOfMantaghe.Count > 0) Then
                    ' Every entry except the last is written as Ostan/Shahr/Mantaghe/Bolvar/street
                    ' and followed by the separator; the last is appended without one. Three
                    ' regions give "A sep B sep C", and an empty list leaves "".
                    For indexOfEstan As Integer = 0 To ArrayOfMantaghe.Count - 2
                        Str = Str & (ArrayOfMantaghe(indexOfEstan).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(indexOfEstan).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(indexOfEstan).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(indexOfEstan).Bolvar.Name + "/" + ArrayOfMantaghe(indexOfEstan).Name) & RequireClass.Seperator.SeperatorForFormatMoney
                    Next
                    Str = Str & (ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Name)
                End If

                sv.Mantaghe = Str

                Str = ""
                ArrayOfMelkType = New RequireClass.FindItem().FindMelkTypeForRahnEjareForOrder(ConnStr, sv.Id)
                ' Same join as the regions: the names are separated with no trailing separator,
                ' giving "" when the record has no property types.
                If (ArrayOfMelkType.Count > 0) Then
                    For indexOfMelkType As Integer = 0 To ArrayOfMelkType.Count - 2
                        Str = Str & ArrayOfMelkType(indexOfMelkType).Name & RequireClass.Seperator.SeperatorForFormatMoney
                    Next
                    Str = Str & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Name
                End If
                sv.MelkType = Str


                Dim g1 As New ListViewItem
                ' The row number is zero-padded to the digit count of the total. With 120 rows the
                ' format is "D3", so row 7 shows "007" and the text sorts in row order.
                g1.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", (i + 1))

                ' The stored date is shown through GetshamsiHistory, not as its raw DateTime.
                g1.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(sv.DateRahnEjare))
                g1.SubItems.Add(sv.Persons.Name)
                g1.SubItems.Add(sv.Persons.Family)
                g1.SubItems.Add(sv.Mantaghe)
                g1.SubItems.Add(sv.MelkType)

                ' The sub-items must follow the column order built in CreateColumn. The number
                ' text plus these 19 sub-items fill exactly the 20 fixed columns, indices 0 to 19.
                g1.SubItems.Add(sv.PriceEjareMin)
                g1.SubItems.Add(sv.PriceEjareMax)
                g1.SubItems.Add(sv.PriceRahnMin)
                g1.SubItems.Add(sv.PriceRahnMax)


                g1.SubItems.Add(sv.Infrastructure)
                g1.SubItems.Add(sv.BedRooms)
                g1.SubItems.Add(sv.Description)
                g1.SubItems.Add(sv.Persons.TelNumber1)
                g1.SubItems.Add(sv.Persons.TelNumber2)
                g1.SubItems.Add(sv.Persons.Mobil)
                g1.SubItems.Add(sv.Persons.FaxNumber)
                g1.SubItems.Add(sv.Persons.Address)
                g1.SubItems.Add(sv.RahnEjareForOrderStatus.Name)
                ' DBNull.Value is a single shared instance, so the reference test tells whether
                ' UserEditor was stored as null above.
                If sv.UserEditor IsNot System.DBNull.Value Then
                    g1.SubItems.Add(sv.UserEditor)
                Else
                    g1.SubItems.Add("")
                End If
                ' Dynamic columns start at index 20, right after the fixed ones. Each column's Tag
                ' holds the facility Id set in CreateDynamicColumn, and it is used to fetch this
                ' record's value for that facility.
                For j As Integer = 20 To LVData.Columns.Count - 1
                    g1.SubItems.Add(New RequireClass.FindItem().FindFacilityDetailsForRahnEjareForOrder(ConnStr, LVData.Columns(j).Tag, sv.Id))
                Next
                g1.StateImageIndex = 0
                ' The save item stays on the list row. Other handlers cast it back and read Id and
                ' the other fields from it.
                g1.Tag = sv

                g1.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                g1.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem

                LVData.Items.Add(g1)
                ' Selects the first row whose Id matches GetSetSV. After the first match, fd stops
                ' any further comparisons.
                If Not GetSetSV Is Nothing And fd = False Then
                    If GetSetSV.Id = sv.Id Then
                        g1.Selected = True
                        fd = True
                    End If
                End If

            Next
            ' With no match, the first row is selected instead, so the list always has a selection
            ' when it has rows.
            If fd = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Only the user's filter is cleared; the base filter in StrSearch2 still applies.
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch, GetSetStrSearch2)        
    End Sub

    ''' <summary>
    ''' Opens one modal edit form per selected row, each loaded with that row's save item, list
    ''' item, regions and property types. The edit form opens only when ActiveUserEditor reports the
    ''' record as free or held by this user. Otherwise the message names the holder taken from
    ''' Svitem, which that check has just refreshed.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Frm As New FrmEditRahn_EjareOrder
            Frm.GetSetUserName = GetSetUserName
            Frm.GetSetNewSalId = GetSetNewSalId

            Frm.GetSetRadif = LVData.SelectedItems(i).Text
            Frm.GetSetProperties = LVData.SelectedItems(i).Tag
            Frm.GetSetItem = LVData.SelectedItems(i)
            Frm.GetSetMantaghe = New RequireClass.FindItem().FindMantagheForRahnEjareForOrder(ConnStr, LVData.SelectedItems(i).Tag.Id)
            Frm.GetSetMelkType = New RequireClass.FindItem().FindMelkTypeForRahnEjareForOrder(ConnStr, LVData.SelectedItems(i).Tag.Id)
        
            If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) Then
                Frm.ShowDialog()
            Else
                DialogDescription.Show.InfoMsgBox(" ركورد رديف " + LVData.SelectedItems(i).Text + " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
            End If
            ' The form is disposed on both branches, including when it was never shown.
            Frm.Dispose()
        Next
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim Frm As New FrmNewRahn_EjareOrder
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        ' The new-record form receives the list view itself rather than a copy of its data.
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared by the menu item and the cancel button. Unlike the picker handlers, this runs whether
    ''' or not DoubleClickOrEnter is set, returning the selection through Tag or Nothing.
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
    ''' The list is refreshed even when the user declines the confirmation.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim Res = DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False)
        If Res = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim Frm As New FrmSearchRahn_EjareOrder
        Frm.ShowDialog()
        ' The search form returns its filter string in Tag; Nothing means the user left without a
        ' filter, so the user filter is cleared.
        If Not Frm.Tag Is Nothing Then
            GetSetStrSearch = CType(Frm.Tag, String)
        Else
            GetSetStrSearch = ""
        End If
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim Frm As New DynamicReport.FrmReportSelectData
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetMenuName = GetSetMenuName
        Frm.SetGetDataListStyle = LVData
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' For each selected record that passes the lock check, inserts a copy of the main row, takes
    ''' the new Id from r.Obj, then copies its regions, property types and facility details under
    ''' that Id. Any failed step or locked record leaves the whole handler at once, skipping later
    ''' records, the refresh and the success message. Each step runs on its own connection, so rows
    ''' already inserted stay in the database.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Dim Resul As Windows.Forms.DialogResult = DialogDescription.Show.QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False)
        If Resul = Windows.Forms.DialogResult.OK Then
            For i As Integer = 0 To LVData.SelectedItems.Count - 1
                If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) Then
                    Dim Sv As RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem = LVData.SelectedItems(i).Tag
                    Dim r As RequireClass.ResultBack.PublicResultBackProfessional = AddDataStatic_Copy(Sv, GetSetUserName)
                    If r.Result = True And r.ResultError = False Then
                        Dim Arra As ArrayList = New RequireClass.FindItem().FindMantagheForRahnEjareForOrder(ConnStr, LVData.SelectedItems(i).Tag.Id)
                        ' r.Obj holds the value returned by the insert procedure and is used as
                        ' the parent Id for every child insert of this copy.
                        Dim r1 As RequireClass.ResultBack.PublicResultBackProfessional = AddDataMantaghe_Copy(CType(r.Obj, Decimal), Arra)
                        If r1.Result = True And r1.ResultError = False Then
                        Else
                            Exit Sub
                        End If
                        Dim Arra2 As ArrayList = New RequireClass.FindItem().FindMelkTypeForRahnEjareForOrder(ConnStr, LVData.SelectedItems(i).Tag.Id)
                        Dim r2 As RequireClass.ResultBack.PublicResultBackProfessional = AddDataMelkType_Copy(CType(r.Obj, Decimal), Arra2)
                        If r2.Result = True And r2.ResultError = False Then
                        Else
                            Exit Sub
                        End If
                        ' The facility details are read by the original record's Id, then written
                        ' under the new Id.
                        Dim AraHome As ArrayList = New RequireClass.FindItem().FindRahnEjareForOrderHome(ConnStr, Sv.Id)
                        For indexArrHome As Integer = 0 To AraHome.Count - 1
                            Dim r3 As RequireClass.ResultBack.PublicResultBackProfessional = AddDataDynamic_Copy(CType(AraHome(indexArrHome), RequireClass.SaveItem.PublicRahnEjareForOrderHomeSaveItem), CType(r.Obj, Decimal))
                            If r3.Result = True And r3.ResultError = False Then
                            Else
                                Exit Sub
                            End If
                        Next
                         

                    Else
                        Exit Sub
                    End If
                Else
                    DialogDescription.Show.InfoMsgBox(" ركورد رديف " + LVData.SelectedItems(i).Text + " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    Exit Sub
                End If
            Next
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub
#Region " DelData "
    ''' <summary>
    ''' Deletes each selected record through ExcuteDelData and collects the failures. S gathers one
    ''' headline per failed row and Data gathers the row number with the error text, and both are
    ''' shown in a single message after the loop. A record refused by the lock check has no error
    ''' text, so its Data line ends after the colon.
    ''' </summary>
    Public Sub DelData()
        Dim S As String
        S = ""
        Dim Data As String
        Data = ""
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Res As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
            If Res.Result = False Then
                S += "امكان حذف اطلاعات موجود در رديف " + LVData.SelectedItems(i).Text + " وجود ندارد." & vbNewLine
                Data += "رديف " + LVData.SelectedItems(i).Text + " :" + Res.Description + vbNewLine
            End If
        Next
        If S <> "" Then
            DialogDescription.Show.ErrorMsgBox(Data, True, S)
        End If
    End Sub
#End Region

#Region " ExcuteDelData "
    ''' <summary>
    ''' Deletes only when ActiveUserEditor allows it; otherwise Result is False with no Description.
    ''' The string Id goes into a Decimal parameter, so it must be a valid number or the Catch
    ''' reports the conversion error.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim Re As New RequireClass.ResultBack.PublicResultBack
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            If ActiveUserEditor(Id, GetSetUserName) Then
                Cn.ConnectionString = ConnStr
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Connection = Cn
                Cmd.CommandText = "DeleteRahnEjareForOrderFacilityHome"
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                Cmd.Parameters("@Id").Value = Id
                Cn.Open()
                Cmd.ExecuteNonQuery()
                Cn.Close()
                Re.Result = True
            Else
                Re.Result = False
            End If
        Catch ex As Exception
            Re.Description = ex.Message
            Re.Result = False
        Finally
            ' Assigning the function name in Finally sets the return value on the success, refused
            ' and exception paths alike.
            ExcuteDelData = Re
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function
#End Region

#Region " ActiveUserEditor "
    ''' <summary>
    ''' Reloads the single record by Id and returns True when it has no editor or its editor equals
    ''' UserName after trimming, and False otherwise. The base filter is replaced by "", so the
    ''' record is found whatever its status.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim Ds As New DataSet
            ' CDec and the invariant culture write the Id with "." as the decimal mark whatever
            ' the machine's locale. Id "12" becomes the fragment " Id='12' ".
            Ds = FillDs(" Id='" + CDec(Id).ToString(System.Globalization.CultureInfo.InvariantCulture) + "' ", "")

            ' If no row matches, Rows(0) throws. The Catch then shows an error, blanks
            ' Svitem.UserEditor and returns False, which callers treat the same as "locked".
            Svitem.Id = Ds.Tables(1).Rows(0)("Id")
            If IsDBNull(Ds.Tables(1).Rows(0)("UserEditor")) = True Then
                Svitem.UserEditor = System.DBNull.Value
            Else
                Svitem.UserEditor = Ds.Tables(1).Rows(0)("UserEditor")
            End If

            If IsDBNull(Svitem.UserEditor) = True Then
                Return True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Svitem.UserEditor = ""
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بررسي وضعيت ويرايش ركورد با شكست روبه رو گرديد.")
            Return False
        End Try
    End Function
#End Region
    ''' <summary>
    ''' When True, the context menu disables new, edit, delete and copy every time it opens,
    ''' whatever the user's permissions.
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
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem8.Enabled = False
        Else

            ' With a selection, the three row actions are enabled first so the permission loader
            ' has the final say on new, edit and delete; copy is not passed to it and stays
            ' enabled. Without a selection, only the new item goes to the loader, and the row
            ' actions are disabled after the call so they stay off.
            Dim FormPermissions As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                ToolStripMenuItem8.Enabled = True
                FormPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                FormPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
                ToolStripMenuItem8.Enabled = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the fixed columns, then appends the dynamic ones. Most fixed columns carry a Tag
    ''' naming the view column and its data type. The row-number column has a Tag of Nothing, and
    ''' the region and property-type columns have no key or Tag because their text is composed in
    ''' FillLst.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns(("0")).Tag = Nothing

            LVData.Columns.Add("34", "تاريخ عمليات", 80)
            Dim Sv34 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv34.ColumnName = "DateRahnEjare"
            Sv34.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DateS
            LVData.Columns("34").Tag = Sv34

            LVData.Columns.Add("1", "نام متقاضي رهن و اجاره", 150)
            Dim Sv1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv1.ColumnName = "NPersons"
            Sv1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("1").Tag = Sv1

            LVData.Columns.Add("1_1", "نام خانوادگي متقاضي", 150)
            Dim Sv1_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv1_1.ColumnName = "FPersons"
            Sv1_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("1_1").Tag = Sv1_1

            LVData.Columns.Add("منطقه", 100)

            LVData.Columns.Add("نوع ملك", 100)

            LVData.Columns.Add("5", "حداقل مبلغ اجاره", 100)
            Dim Sv5 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv5.ColumnName = "PriceEjareMin"
            Sv5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NumberC
            LVData.Columns("5").Tag = Sv5

            LVData.Columns.Add("5_1", "حداكثر مبلغ اجاره", 100)
            Dim Sv5_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv5_1.ColumnName = "PriceEjareMax"
            Sv5_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NumberC
            LVData.Columns("5_1").Tag = Sv5_1

            LVData.Columns.Add("6", "حداقل مبلغ رهن", 100)
            Dim Sv6 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv6.ColumnName = "PriceRahnMin"
            Sv6.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NumberC
            LVData.Columns("6").Tag = Sv6

            LVData.Columns.Add("6_1", "حداكثر مبلغ رهن", 100)
            Dim Sv6_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv6_1.ColumnName = "PriceRahnMax"
            Sv6_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NumberC
            LVData.Columns("6_1").Tag = Sv6_1

            LVData.Columns.Add("16", "حداقل زير بنا", 80)
            Dim Sv16 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv16.ColumnName = "Infrastructure"
            Sv16.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NumberC
            LVData.Columns("16").Tag = Sv16

            LVData.Columns.Add("13", "تعدادخواب", 70)
            Dim Sv13 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv13.ColumnName = "BedRooms"
            Sv13.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NumberC
            LVData.Columns("13").Tag = Sv13

            LVData.Columns.Add("33", "شرح", 150)
            Dim Sv33 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv33.ColumnName = "Description"
            Sv33.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("33").Tag = Sv33

            LVData.Columns.Add("35", "تلفن1 متقاضي", 120)
            Dim Sv35 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv35.ColumnName = "Tel1Persons"
            Sv35.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("35").Tag = Sv35

            LVData.Columns.Add("35_1", "تلفن2 متقاضي", 120)
            Dim Sv35_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv35_1.ColumnName = "Tel2Persons"
            Sv35_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("35_1").Tag = Sv35_1

            LVData.Columns.Add("36", "موبايل متقاضي", 80)
            Dim Sv36 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv36.ColumnName = "MobilPersons"
            Sv36.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("36").Tag = Sv36

            LVData.Columns.Add("37", "فاكس متقاضي", 100)
            Dim Sv37 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv37.ColumnName = "FaxPersons"
            Sv37.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("37").Tag = Sv37

            LVData.Columns.Add("38", "آدرس متقاضي", 100)
            Dim Sv38 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv38.ColumnName = "AddressPersons"
            Sv38.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("38").Tag = Sv38

            LVData.Columns.Add("39", "وضعيت", 100)
            Dim Sv39 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv39.ColumnName = "IdRahnEjareForOrderStatus"
            Sv39.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("39").Tag = Sv39

            LVData.Columns.Add("40", "ويرايش گر", 100)
            Dim Sv40 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Sv40.ColumnName = "UserEditor"
            Sv40.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NVarChar
            LVData.Columns("40").Tag = Sv40

            ' Dynamic columns must come after the 20 fixed ones, because FillLst starts reading
            ' column Tags as facility Ids at index 20.
            CreateDynamicColumn(LVData)

            ' Saved widths are applied only after every column, dynamic ones included, exists.
            RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try


    End Sub
    ''' <summary>
    ''' Adds one column per facility row, titled with its name and tagged with its Id. Returns False
    ''' when the facility query yields Nothing or throws; CreateColumn ignores this result, so the
    ''' list then simply has no dynamic columns.
    ''' </summary>
    Private Function CreateDynamicColumn(ByVal LV As ListView) As Boolean
        Dim Res As New RequireClass.ResultBack.PublicResultBackProfessional
        Try
            Dim ds As DataSet = New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, "", True)

            If ds IsNot Nothing Then

                Dim i As Integer
                For i = 0 To ds.Tables(1).Rows.Count - 1

                    Dim dd As New System.Windows.Forms.ColumnHeader
                    dd.Tag = ds.Tables(1).Rows(i)("Id")

                    dd.Text = ds.Tables(1).Rows(i)("Name")
                    LV.Columns.Add(dd)

                Next
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Inserts a new main record from an existing save item through a stored procedure. The status
    ''' is fixed at 9, the same value as the default base filter, so the copy shows up after the
    ''' refresh. The editor is set to null so the copy starts unlocked. Obj receives the first value
    ''' the procedure returns.
    ''' </summary>
    Public Function AddDataStatic_Copy(ByVal Sv As RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem, ByVal UserName As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Resul As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cn
            Cmd.CommandText = "InsertRahnEjareForOrderFacilityHome"
            Cmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Infrastructure", SqlDbType.Real)
            Cmd.Parameters.Add("@BedRooms", SqlDbType.Decimal)

            Cmd.Parameters.Add("@PriceEjareMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceEjareMax", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceRahnMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceRahnMax", SqlDbType.Decimal)

            Cmd.Parameters.Add("@DateRahnEjare", SqlDbType.DateTime)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            Cmd.Parameters("@IdSaleStatus").Value = 9
            Cmd.Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
            Cmd.Parameters("@Infrastructure").Value = Trim(Sv.Infrastructure)
            Cmd.Parameters("@BedRooms").Value = Trim(Sv.BedRooms)

            Cmd.Parameters("@PriceEjareMin").Value = Trim(Sv.PriceEjareMin)
            Cmd.Parameters("@PriceEjareMax").Value = Trim(Sv.PriceEjareMax)
            Cmd.Parameters("@PriceRahnMin").Value = Trim(Sv.PriceRahnMin)
            Cmd.Parameters("@PriceRahnMax").Value = Trim(Sv.PriceRahnMax)

            Cmd.Parameters("@DateRahnEjare").Value = Sv.DateRahnEjare
            Cmd.Parameters("@Description").Value = Trim(Sv.Description)

            ' MDate is today's date as a short date string, which the parameter converts to
            ' DateTime. SDate is derived from that same value, so the two dates always agree.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString())
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            ' The creator written is the form's user from GetSetUserName.
            Cmd.Parameters("@UserName").Value = GetSetUserName
            Cmd.Parameters("@UserEditor").Value = System.DBNull.Value

            Cn.Open()
            Resul.Obj = Cmd.ExecuteScalar()
            Resul.Result = True
            Resul.ResultError = False
            Cn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به متقاضي رهن و اجاره با شكست روبه رو گرديد.")
            Resul.Obj = Nothing
            Resul.Result = False
            Resul.ResultError = True
        Finally
            AddDataStatic_Copy = Resul
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Links each region in the list to the new record, using one command and one open connection
    ''' with the parameter values reset on each pass. Items must be PublicStreetSaveItem. An empty
    ''' list inserts nothing and still reports success; a failure part-way keeps the links already
    ''' inserted.
    ''' </summary>
    Public Function AddDataMantaghe_Copy(ByVal IdRahnEjareForOrderFacilityHomeNew As Decimal, ByVal arrMantaghe As ArrayList) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Resul As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cn
            Cn.Open()
            Cmd.CommandText = "InsertMantagheForRahnEjareForOrder"
            Cmd.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            For indexofvar As Integer = 0 To arrMantaghe.Count - 1
                Dim ssv As New RequireClass.SaveItem.PublicStreetSaveItem
                ssv = CType(arrMantaghe(indexofvar), RequireClass.SaveItem.PublicStreetSaveItem)
                Cmd.Parameters("@IdRahnEjareForOrderFacilityHome").Value = Trim(IdRahnEjareForOrderFacilityHomeNew)
                Cmd.Parameters("@IdStreet").Value = ssv.Id
                Cmd.ExecuteNonQuery()
            Next
            Resul.Result = True
            Resul.ResultError = False
            Cn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي متقاضي رهن و اجاره با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            Resul.Obj = Nothing
            Resul.Result = False
            Resul.ResultError = True
        Finally
            AddDataMantaghe_Copy = Resul
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as the region copy, for property types: one insert per PublicMelkTypeSaveItem,
    ''' success on an empty list, and earlier inserts kept if a later one fails.
    ''' </summary>
    Public Function AddDataMelkType_Copy(ByVal IdRahnEjareForOrderFacilityHomeNew As Decimal, ByVal arrMelkType As ArrayList) As RequireClass.ResultBack.PublicResultBackProfessional

        Dim Resul As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try

            Cn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cn
            Cn.Open()
            Cmd.CommandText = "InsertMelkTypeForRahnEjareForOrder"
            Cmd.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdMelkType", SqlDbType.Decimal)
            For indexofvar As Integer = 0 To arrMelkType.Count - 1
                Dim ssv As New RequireClass.SaveItem.PublicMelkTypeSaveItem
                ssv = CType(arrMelkType(indexofvar), RequireClass.SaveItem.PublicMelkTypeSaveItem)
                Cmd.Parameters("@IdRahnEjareForOrderFacilityHome").Value = Trim(IdRahnEjareForOrderFacilityHomeNew)
                Cmd.Parameters("@IdMelkType").Value = ssv.Id
                Cmd.ExecuteNonQuery()
            Next
            Resul.Result = True
            Resul.ResultError = False
            Cn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به نوع ملك براي  متقاضي رهن و اجاره با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            Resul.Obj = Nothing
            Resul.Result = False
            Resul.ResultError = True
        Finally
            AddDataMelkType_Copy = Resul
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Inserts one facility-detail link for the new record. The copy handler calls it once per
    ''' detail and stops at the first failed result.
    ''' </summary>
    Public Function AddDataDynamic_Copy(ByVal sv As RequireClass.SaveItem.PublicRahnEjareForOrderHomeSaveItem, ByVal IdRahnEjareForOrderFacilityHomeNew As Decimal) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Resul As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmb As New ComboBox
        Dim cmc As New SqlClient.SqlCommand
        Dim cnc As New SqlClient.SqlConnection
        Try
            cnc.ConnectionString = ConnStr
            cmc.CommandType = CommandType.StoredProcedure
            cmc.Connection = cnc
            cnc.Open()
            cmc.CommandText = "InsertRahnEjareForOrderHome"
            cmc.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            cmc.Parameters.Add("@IdFacility", SqlDbType.Decimal)
            cmc.Parameters.Add("@IdFacilityDetails", SqlDbType.Decimal)
            cmc.Parameters("@IdRahnEjareForOrderFacilityHome").Value = IdRahnEjareForOrderFacilityHomeNew
            cmc.Parameters("@IdFacility").Value = sv.IdFacility
            cmc.Parameters("@IdFacilityDetails").Value = sv.IdFacilityDetails
            cmc.ExecuteNonQuery()
            cnc.Close()
            Resul.Obj = Nothing
            Resul.Result = True
            Resul.ResultError = False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به متقاضي رهن و اجاره با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ركورد را ويرايش كنيد.")
            Resul.Obj = Nothing
            Resul.Result = False
            Resul.ResultError = True
        Finally
            AddDataDynamic_Copy = Resul
            If cnc.State = ConnectionState.Open Then
                cnc.Close()
            End If
        End Try
    End Function
#Region "Quick Search"
    ''' <summary>
    ''' Kept in a field so repeated clicks reuse one quick-search window instead of opening a new
    ''' one each time.
    ''' </summary>
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
#Region " ShowFrmQuickSearch "
    ''' <summary>
    ''' Creates and configures the quick-search window on first use. Later calls just show and focus
    ''' it. If that throws, for example because the window was disposed when closed, a new one is
    ''' built with the same settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = StateRefreshSearch.SearchControlButtonAndStrSearchPlus
            ' The base filter goes in as the extra condition, so quick searches stay within the
            ' same subset as the main list.
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
            FrmQuickSearch.MSearchKind = SearchOnColumn.LikeByFirstLetterInMiddleLetter
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            ' The quick-search window receives the live column collection, including the dynamic
            ' columns and their Tags.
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
                FrmQuickSearch.GetSetStateSearch = StateRefreshSearch.SearchControlButtonAndStrSearchPlus
                FrmQuickSearch.MSearchKind = SearchOnColumn.LikeByFirstLetterInMiddleLetter
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
#End Region

#Region " DisposeFrmQuickSearch "
    ''' <summary>
    ''' Disposes the quick-search window if one was ever created; the field still refers to it
    ''' afterwards.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Opens the report designer over this form's list view, without column totals. TopMost is
    ''' copied so the designer is not hidden behind this form. Design errors are shown rather than
    ''' thrown, and the cursor is reset afterwards either way.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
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
            Frm.FormModel = FrmManageDesignReport.Model.ListView
            Frm.ParentName = Me.Name
            Frm.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
