Imports System.Data.SqlClient
Imports RequireClass
''' <summary>
''' Shows the records of the view VIEWAllFacility_FacilityDetails_KharidHome_WithDetail in LVData,
''' one row per record with fixed columns plus one column per facility, and offers new, edit,
''' delete, copy, search, print and report actions on the selected rows. Edit, delete and copy first
''' call ActiveUserEditor, which treats a record's UserEditor column as a lock held by one user
''' name.
''' </summary>
Public Class FrmKharid
    Dim ConnStr As String = ""
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Fixed filter that every refresh joins with StrSearch and that the quick search receives as
    ''' its extra filter; AddDataStatic_Copy writes the same status value 7, so copied records stay
    ''' visible under this default.
    ''' </summary>
    Dim StrSearch2 As String = "IdSaleStatus = 7"
    ''' <summary>
    ''' When True, the form marks GetSetSV's record as being edited by GetSetUserName on load and
    ''' clears that mark on close.
    ''' </summary>
    Dim Sho As Boolean = False
    ''' <summary>
    ''' Class-level scratch text that FillLst reuses for both the area string and the property-type
    ''' string, so it is reset before each build.
    ''' </summary>
    Dim Str As String = ""
    Public ArrayOfDynamic As New ArrayList
    Public ArrayOfMantaghe As New ArrayList
    Public ArrayOfMelkType As New ArrayList
    ''' <summary>
    ''' Filled by ActiveUserEditor on every lock check; its UserEditor is the name shown in the
    ''' "being edited" messages after a failed check.
    ''' </summary>
    Private Svitem As New RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem
    ''' <summary>
    ''' The record the caller cares about: FillLst reselects the row with this Id after each
    ''' refresh, and when Sho is True this is the record marked as being edited for the form's
    ''' lifetime.
    ''' </summary>
    Private SVFacilityHomeStatic As New RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem
    ''' <summary>
    ''' When True, Enter or a double-click on the list returns the selection through Me.Tag and
    ''' closes the form, so the form works as a picker.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Private UserName As String = ""
    ''' <summary>
    ''' Default menu key sent to the permission loader and the report selection form; the setter
    ''' trims any new value.
    ''' </summary>
    Private MenuName As String = "MenuItem0241"
    ''' <summary>
    ''' Passed on unchanged to the new and edit forms.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' Backing field for ReadOnlyForm, checked each time the context menu opens.
    ''' </summary>
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Created on first use and kept, so later calls reuse the same quick search window.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
#Region "Properties"
#Region " GetSetSV "
    Public Property GetSetSV() As RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem
        Get
            Return SVFacilityHomeStatic
        End Get
        Set(ByVal Value As RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem)
            SVFacilityHomeStatic = Value
        End Set
    End Property
#End Region
#Region " GetSetStrSearch "
    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal Value As String)
            StrSearch = Value
        End Set
    End Property
#End Region
#Region " GetSetStrSearch2 "
    Public Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal Value As String)
            StrSearch2 = Value
        End Set
    End Property
#End Region
#Region " GetSetShow "
    Public Property GetSetShow() As Boolean
        Get
            Return Sho
        End Get
        Set(ByVal Value As Boolean)
            Sho = Value
        End Set
    End Property
#End Region
#Region " Property Double Click Or Enter "
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
    ''' <summary>
    ''' Acts only in picker mode; Tag receives the live SelectedItems collection, or Nothing when no
    ''' row is selected, just before closing, so the caller reads it after the form has closed.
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
    ''' Same result as Enter in LVData_KeyDown, for a mouse double-click.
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
#End Region
#Region " GetSetMenuName "
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
#End Region
#Region " GetSetUserName "
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
#End Region
#Region " GetSetNewSalId "
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
#End Region
#End Region
#Region " Load Form "
    ''' <summary>
    ''' Order matters: the connection string must be read before CreateColumn, because
    ''' CreateDynamicColumn queries the database for the facility columns, and the columns must
    ''' exist before LoadState and RefreshData use them; the editor mark is written last, and only
    ''' when Sho is True.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OtherClass.CallHelp(sender, Me, "مديريت متقاضيان خريد ملك")
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
        If Sho = True Then
            ' Writes the current user name as the record's editor, so later ActiveUserEditor
            ' checks by any other user name fail until FormClosing writes DBNull back.
            UpdateUserEditorForKharidFacilityHome(GetSetSV.Id, GetSetUserName)
        End If
    End Sub
#End Region
#Region "Close Form "
    ''' <summary>
    ''' Runs the stored procedure UpdateUserEditorForKharidFacilityHome for the record held in
    ''' GetSetSV with the given editor value: a user name claims the record and DBNull.Value
    ''' releases it. Errors are shown in a message box and not passed on, and the function returns
    ''' Nothing in every case.
    ''' </summary>
    Private Function UpdateUserEditorForKharidFacilityHome(ByVal Id As String, ByVal UserEditor As Object) As Object
        Dim CmdTyp As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            CmdTyp.CommandType = CommandType.StoredProcedure
            CmdTyp.Connection = Conn
            ' The connection is opened before the parameters are built; the Finally block closes
            ' it if the command throws.
            Conn.Open()
            CmdTyp.CommandText = "UpdateUserEditorForKharidFacilityHome"
            CmdTyp.Parameters.Add("@Id", SqlDbType.Decimal)
            CmdTyp.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            CmdTyp.Parameters("@Id").Value = Trim(GetSetSV.Id)
            CmdTyp.Parameters("@UserEditor").Value = UserEditor
            CmdTyp.ExecuteNonQuery()
            Conn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Releases the edit mark first, then saves the column widths under the form name so
    ''' CreateColumn can restore them the next time the form opens.
    ''' </summary>
    Private Sub FrmKharid_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Sho = True Then
            UpdateUserEditorForKharidFacilityHome(GetSetSV.Id, DBNull.Value)
        End If
        DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub
#End Region
#Region "Fill Lst"
    ''' <summary>
    ''' Reloads the list from the two filters; returns False when filling fails, including when
    ''' FillDs has returned Nothing after a database error.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst(FillDs(StrSearch, StrSearch2))
    End Function
    ''' <summary>
    ''' Builds and runs the SELECT on the view; after a failure it shows an error box and returns
    ''' Nothing, which FillLst turns into a False result.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String) As DataSet
        Dim Ds As New DataSet
        Dim DtT As New DataTable
        Dim Da As New SqlDataAdapter
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            Dim Str As String
            ' Joins the user filter and the fixed filter with And; when the joined text is empty
            ' the query runs without a WHERE clause and returns every row of the view.
            Str = OtherClass.JoinStrQueryToghether(StrSe, StrSe2, "And")
            If Str <> "" Then
                Str = " Where  " & Str & ""
            End If
            Cmd.CommandText = "SELECT DISTINCT Id, IdPersons, NPersons, FPersons, Tel1Persons, Tel2Persons, FaxPersons, MobilPersons, AddressPersons, InfrastructureMin, InfrastructureMax, BedRooms, PriceMin, PriceMax, DateKharid, Description, MDate, SDate, UserName, UserEditor, IdSaleStatus, KharidStatus FROM VIEWAllFacility_FacilityDetails_KharidHome_WithDetail " & Str & ""
            ' The empty DataTable added first takes index 0 with a generated name, so Fill, which
            ' writes to a table named "Table", creates a second table; every reader of this
            ' DataSet therefore uses Tables(1).
            Ds.Tables.Add(DtT)
            Da.SelectCommand = Cmd
            Cmd.Connection = Conn
            Conn.Open()
            Da.Fill(Ds)
            Conn.Close()
            Return Ds
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            Return Nothing
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' For each result row, builds a save item, resolves its areas, property types and facility
    ''' details with extra queries, and adds a list row whose Tag is that item. Any exception,
    ''' including one from a Nothing dataset, stops the fill, returns False and leaves whatever rows
    ''' were already added.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            ' Cleared before the dataset is touched, so a failed load leaves an empty or partly
            ' filled list rather than the old rows.
            LVData.Items.Clear()
            Dim flag As Boolean = False
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim FacilityHome1 As New RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem
                FacilityHome1.Id = ds.Tables(1).Rows(i).Item("Id")
                FacilityHome1.Persons.Id = ds.Tables(1).Rows(i).Item("IdPersons")
                FacilityHome1.Persons.Name = ds.Tables(1).Rows(i).Item("NPersons")
                FacilityHome1.Persons.Family = ds.Tables(1).Rows(i).Item("FPersons")
                FacilityHome1.Persons.TelNumber1 = ds.Tables(1).Rows(i).Item("Tel1Persons")
                FacilityHome1.Persons.TelNumber2 = ds.Tables(1).Rows(i).Item("Tel2Persons")
                FacilityHome1.Persons.FaxNumber = ds.Tables(1).Rows(i).Item("FaxPersons")
                FacilityHome1.Persons.Mobil = ds.Tables(1).Rows(i).Item("MobilPersons")
                FacilityHome1.Persons.Address = ds.Tables(1).Rows(i).Item("AddressPersons")
                FacilityHome1.Persons.FN_LN = FacilityHome1.Persons.Name + " " + FacilityHome1.Persons.Family
                FacilityHome1.BedRooms = ds.Tables(1).Rows(i).Item("BedRooms")
                FacilityHome1.InfrastructureMin = ds.Tables(1).Rows(i).Item("InfrastructureMin")
                FacilityHome1.InfrastructureMax = ds.Tables(1).Rows(i).Item("InfrastructureMax")
                FacilityHome1.Desc = ds.Tables(1).Rows(i).Item("Description")
                FacilityHome1.DateKharid = ds.Tables(1).Rows(i).Item("DateKharid")
                FacilityHome1.PriceMin = ds.Tables(1).Rows(i).Item("PriceMin")
                FacilityHome1.PriceMax = ds.Tables(1).Rows(i).Item("PriceMax")
                FacilityHome1.KharidStatus.Id = ds.Tables(1).Rows(i).Item("IdSaleStatus")
                FacilityHome1.KharidStatus.Name = ds.Tables(1).Rows(i).Item("KharidStatus")
                ' DBNull is kept as is so the IsNot DBNull.Value test below can choose between the
                ' name and an empty cell.
                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) = True Then
                    FacilityHome1.UserEditor = DBNull.Value
                Else
                    FacilityHome1.UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If
                ' Picks one phone text: Tel1 "" and Tel2 "222" gives "222"; Tel1 "111" and Tel2 ""
                ' gives "111"; "111" and "222" gives "111,222"; both empty gives an empty string
                ' through the first branch.
                If FacilityHome1.Persons.TelNumber1 = "" Then
                    FacilityHome1.Tel = FacilityHome1.Persons.TelNumber2
                ElseIf FacilityHome1.Persons.TelNumber2 = "" Then
                    FacilityHome1.Tel = FacilityHome1.Persons.TelNumber1
                ElseIf FacilityHome1.Persons.TelNumber1 <> "" And FacilityHome1.Persons.TelNumber2 <> "" Then
                    FacilityHome1.Tel = FacilityHome1.Persons.TelNumber1 + "," + FacilityHome1.Persons.TelNumber2
                End If
                Str = ""
                ' Each area item is written as Ostan/Shahr/Mantaghe/Bolvar/Name. The loop joins
                ' all but the last item with SeperatorForFormatMoney and the last one is appended
                ' afterward, so no separator trails; with one item the loop body never runs, and
                ' with none the text stays empty.
                ArrayOfMantaghe = New FindItem().FindMantagheForKharid(ConnStr, FacilityHome1.Id)
                If ArrayOfMantaghe.Count > 0 Then
                    For j = 0 To ArrayOfMantaghe.Count - 2
                        Str = Str & ArrayOfMantaghe(j).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(j).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(j).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(j).Bolvar.Name + "/" + ArrayOfMantaghe(j).Name & RequireClass.Seperator.SeperatorForFormatMoney
                    Next
                    Str = Str & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Name
                End If
                FacilityHome1.Mantaghe = Str
                Str = ""
                ' Same joining rule as the areas, using only each property type's Name.
                ArrayOfMelkType = New FindItem().FindMelkTypeForKharid(ConnStr, FacilityHome1.Id)
                If ArrayOfMelkType.Count > 0 Then
                    For j = 0 To ArrayOfMelkType.Count - 2
                        Str = Str & ArrayOfMelkType(j).Name & RequireClass.Seperator.SeperatorForFormatMoney
                    Next
                    Str = Str & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Name
                End If
                FacilityHome1.MelkType = Str
                Dim LstItem As New ListViewItem
                ' Row number zero-padded to the digit count of the total: with 150 rows the format
                ' is "{0:D3}" and the seventh row shows "007", so every number has the same width
                ' and also sorts correctly as text.
                LstItem.Text = String.Format("{0:D" & ds.Tables(1).Rows.Count.ToString.Length & "}", i + 1)
                ' DateKharid goes through GetshamsiHistory before display; the item itself keeps
                ' the raw value.
                LstItem.SubItems.Add(New ClassDateTime().GetshamsiHistory(FacilityHome1.DateKharid))
                ' Sub-items must follow CreateColumn's column order exactly: date, first name,
                ' last name, area, type, prices, areas, bedrooms, description, phones, mobile,
                ' fax, address, status, editor, which makes 19 cells with the row number.
                LstItem.SubItems.Add(FacilityHome1.Persons.Name)
                LstItem.SubItems.Add(FacilityHome1.Persons.Family)
                LstItem.SubItems.Add(FacilityHome1.Mantaghe)
                LstItem.SubItems.Add(FacilityHome1.MelkType)
                LstItem.SubItems.Add(FacilityHome1.PriceMin)
                LstItem.SubItems.Add(FacilityHome1.PriceMax)
                LstItem.SubItems.Add(FacilityHome1.InfrastructureMin)
                LstItem.SubItems.Add(FacilityHome1.InfrastructureMax)
                LstItem.SubItems.Add(FacilityHome1.BedRooms)
                LstItem.SubItems.Add(FacilityHome1.Desc)
                LstItem.SubItems.Add(FacilityHome1.Persons.TelNumber1)
                LstItem.SubItems.Add(FacilityHome1.Persons.TelNumber2)
                LstItem.SubItems.Add(FacilityHome1.Persons.Mobil)
                LstItem.SubItems.Add(FacilityHome1.Persons.FaxNumber)
                LstItem.SubItems.Add(FacilityHome1.Persons.Address)
                LstItem.SubItems.Add(FacilityHome1.KharidStatus.Name)
                If FacilityHome1.UserEditor IsNot DBNull.Value Then
                    LstItem.SubItems.Add(FacilityHome1.UserEditor)
                Else
                    LstItem.SubItems.Add("")
                End If
                ' Index 19 is the first dynamic column, since CreateColumn adds 19 fixed columns
                ' at indices 0 to 18; each dynamic column's Tag holds a facility Id, and one query
                ' per column and per record fetches the cell text.
                For L = 19 To LVData.Columns.Count - 1
                    LstItem.SubItems.Add(New FindItem().FindFacilityDetailsForKharid(ConnStr, LVData.Columns(L).Tag, FacilityHome1.Id))
                Next
                LstItem.StateImageIndex = 0
                ' Edit, copy, delete and the lock check all read the record's Id through this Tag.
                LstItem.Tag = FacilityHome1
                LstItem.BackColor = DesignClass.DefaultBackColorForListViewItem
                LstItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(LstItem)
                ' Only the first row whose Id equals GetSetSV.Id is selected; flag stops any later
                ' match from also being selected.
                If GetSetSV IsNot Nothing And Not flag Then
                    If GetSetSV.Id = FacilityHome1.Id Then
                        LstItem.Selected = True
                        flag = True
                    End If
                End If
            Next
            ' With no match, or no GetSetSV, the first row is selected so the list always has a
            ' selection when it has rows.
            If Not flag Then
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region " Save Shift "
    ''' <summary>
    ''' Clears only the user filter; StrSearch2 still applies to the reload.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub
#End Region
#Region " Edit Shift "
    ''' <summary>
    ''' Each selected row opens its own modal edit dialog in turn, given the list, the row, its item
    ''' and freshly read area and type lists. The lock check runs just before showing, so a row held
    ''' by another user name is skipped with a message naming Svitem.UserEditor.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1

            Dim FrmEditF As New FrmEditKharid
            FrmEditF.GetSetLst = LVData
            FrmEditF.GetSetUserName = GetSetUserName
            FrmEditF.GetSetNewSalId = GetSetNewSalId
            FrmEditF.GetSetRadif = LVData.SelectedItems(i).Text
            FrmEditF.GetSetProperties = LVData.SelectedItems(i).Tag
            FrmEditF.GetSetItem = LVData.SelectedItems(i)
            FrmEditF.GetSetMantaghe = New FindItem().FindMantagheForKharid(ConnStr, LVData.SelectedItems(i).Tag.Id)
            FrmEditF.GetSetMelkType = New FindItem().FindMelkTypeForKharid(ConnStr, LVData.SelectedItems(i).Tag.Id)

            If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) = True Then
                FrmEditF.ShowDialog()
            Else
                DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
            End If
            ' The dialog is disposed whether it was shown or skipped.
            FrmEditF.Dispose()
        Next
    End Sub
#End Region
#Region " New Data "
    ''' <summary>
    ''' The new-record dialog receives the list itself; this handler does not refresh the list
    ''' afterward.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FrmNewF As New FrmNewKharid
        FrmNewF.GetSetUserName = GetSetUserName
        FrmNewF.GetSetNewSalId = GetSetNewSalId
        FrmNewF.GetSetLst = LVData
        FrmNewF.ShowDialog()
    End Sub
#End Region
#Region " Close "
    ''' <summary>
    ''' Returns the selection through Tag in the same way as picker mode, whatever
    ''' DoubleClickOrEnter holds.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancle.Click, ToolStripMenuItem5.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub
#End Region
#Region " Delete Data "
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        ' The list is reloaded whether or not the user confirmed the delete.
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub
#End Region
#Region " Search Data "
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSearchF As New FrmSearchKharid
        FrmSearchF.ShowDialog()
        ' A non-Nothing Tag from the search dialog becomes the new user filter and Nothing clears
        ' it; the fixed filter stays in both cases.
        If FrmSearchF.Tag IsNot Nothing Then
            GetSetStrSearch = CType(FrmSearchF.Tag, String)
        Else
            GetSetStrSearch = ""
        End If
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub
#End Region
#Region " Print "
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FrmSelectDataForReport As New DynamicReport.FrmReportSelectData
        FrmSelectDataForReport.GetSetUserName = GetSetUserName
        FrmSelectDataForReport.GetSetMenuName = GetSetMenuName
        FrmSelectDataForReport.SetGetDataListStyle = LVData
        FrmSelectDataForReport.ShowDialog()
    End Sub
#End Region
#Region " Copy "

    ''' <summary>
    ''' Copies each selected record: the main row first, whose new Id comes back in Obj, then its
    ''' areas, property types and facility-detail rows under that Id. A failed child insert or a
    ''' failed lock check ends the handler with Exit Sub, so rows already inserted stay and no
    ''' refresh or success message follows; a failed main insert only skips that record.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If DialogDescription.Show.QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = Windows.Forms.DialogResult.OK Then
            For i As Integer = 0 To LVData.SelectedItems.Count - 1
                If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) = True Then
                    Dim StatickKharidHome_Copy As RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem = LVData.SelectedItems(i).Tag
                    Dim ResultBackStatickKharidHome_Copy As RequireClass.ResultBack.PublicResultBackProfessional = AddDataStatic_Copy(StatickKharidHome_Copy, GetSetUserName)
                    If ResultBackStatickKharidHome_Copy.Result = True And ResultBackStatickKharidHome_Copy.ResultError = False Then
                        ' Child rows are read by the source record's Id and written under the new
                        ' Id held in Obj.
                        Dim _ArrayOfMantaghe As ArrayList = New FindItem().FindMantagheForKharid(ConnStr, LVData.SelectedItems(i).Tag.Id)
                        Dim ResultBackEzafekari_Item_Copy As RequireClass.ResultBack.PublicResultBackProfessional = AddDataMantaghe_Copy(ResultBackStatickKharidHome_Copy.Obj, _ArrayOfMantaghe)
                        If ResultBackEzafekari_Item_Copy.Result = True And ResultBackEzafekari_Item_Copy.ResultError = False Then
                        Else
                            Exit Sub
                        End If
                        Dim _ArrayOfMelkType As ArrayList = New FindItem().FindMelkTypeForKharid(ConnStr, LVData.SelectedItems(i).Tag.Id)
                        Dim ResultBackEzafekari_Item_Copy_1 As RequireClass.ResultBack.PublicResultBackProfessional = AddDataMelkType_Copy(ResultBackStatickKharidHome_Copy.Obj, _ArrayOfMelkType)
                        If ResultBackEzafekari_Item_Copy_1.Result = True And ResultBackEzafekari_Item_Copy_1.ResultError = False Then
                        Else
                            Exit Sub
                        End If
                        ' Facility details are looked up by the source Id; each one becomes a
                        ' separate AddDataDynamic_Copy call.
                        Dim _Facilitdec As ArrayList = New FindItem().FindKharidHome(ConnStr, StatickKharidHome_Copy.Id)
                        For j As Integer = 0 To _Facilitdec.Count - 1
                            Dim ResultBackdynmic_Copy As RequireClass.ResultBack.PublicResultBackProfessional = AddDataDynamic_Copy(DirectCast(_Facilitdec(j), RequireClass.SaveItem.PublicKharidHomeSaveItem), ResultBackStatickKharidHome_Copy.Obj)
                            If ResultBackdynmic_Copy.Result = True And ResultBackdynmic_Copy.ResultError = False Then
                            Else
                                Exit Sub
                            End If
                        Next
                    Else

                    End If
                Else
                    ' A record held by another user name stops the whole copy, including any
                    ' selected rows after it.
                    DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    Exit Sub
                End If
            Next
            ' Reached only when every selected row passed the lock check and all child inserts
            ' succeeded.
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If
    End Sub
#End Region
#Region " ToolStripMenuItem9_Click "
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub
#End Region
#Region " Delete Data "
    ''' <summary>
    ''' Deletes each selected row through ExcuteDelData and collects the failures, then shows them
    ''' all in one error box. A row that fails the lock check gets a line with an empty reason,
    ''' because ExcuteDelData sets no Description in that case.
    ''' </summary>
    Public Sub DelData()
        Dim strErr As String = ""
        Dim str1 As String = ""
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim ResultBack1 As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems(i).Tag.Id)
            If ResultBack1.Result = False Then
                strErr = strErr + "امكان حذف اطلاعات موجود در رديف " + LVData.SelectedItems(i).Text + " وجود ندارد." + vbCrLf
                str1 = str1 & "رديف " & LVData.SelectedItems(i).Text & " :" & ResultBack1.Description & vbCrLf
            End If
        Next
        If Not (strErr = "") Then
            DialogDescription.Show.ErrorMsgBox(str1, True, strErr)
        End If
    End Sub
    ''' <summary>
    ''' Deletes through DeleteKharidFacilityHome only when ActiveUserEditor allows it. Result is
    ''' False when another user name holds the record or when the database call throws, and in the
    ''' second case Description carries the exception message. The assignment in Finally returns
    ''' ResultBack on every path.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBack
        Dim CmdType As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            If ActiveUserEditor(Id, GetSetUserName) = True Then
                Conn.ConnectionString = ConnStr
                CmdType.CommandType = CommandType.StoredProcedure
                CmdType.Connection = Conn
                CmdType.CommandText = "DeleteKharidFacilityHome"
                CmdType.Parameters.Add("@Id", SqlDbType.Decimal)
                CmdType.Parameters("@Id").Value = Id
                Conn.Open()
                CmdType.ExecuteNonQuery()
                Conn.Close()
                ResultBack.Result = True
            Else
                ResultBack.Result = False
            End If
        Catch ex As Exception
            ResultBack.Description = ex.Message
            ResultBack.Result = False
        Finally
            ExcuteDelData = ResultBack
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function
#End Region
#Region " Active User Editor "
    ''' <summary>
    ''' Lock check: re-reads the record by Id without the fixed filter, copies its editor into
    ''' Svitem, and allows access when nobody holds the record or the holder equals UserName after
    ''' trimming. If the query fails or finds no row, Rows(0) throws, an error box is shown and the
    ''' function reaches its end, returning False.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim ds As New DataSet
            ' For Id 5 the filter is " Id='5' "; the empty second filter keeps the status filter
            ' out, so a record with any status is found.
            ds = FillDs(" Id='" & Id & "' ", "")
            Svitem.Id = ds.Tables(1).Rows(0).Item("Id")
            If IsDBNull(ds.Tables(1).Rows(0).Item("UserEditor")) = True Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = ds.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) = True Then
                Return True
            ElseIf Trim(CStr(Svitem.UserEditor)) = Trim(UserName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بررسي وضعيت ويرايش ركورد با شكست روبه رو گرديد.")
        End Try
    End Function
#End Region
#Region " ReadOnly Form "
    ''' <summary>
    ''' When True, the context menu disables new, delete, edit and copy every time it opens,
    ''' whatever the selection.
    ''' </summary>
    Public Property ReadOnlyForm As Boolean
        Get
            Return RDOF
        End Get
        Set(value As Boolean)
            RDOF = value
        End Set
    End Property

    Private Sub ContextMenuStrip1_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
            Me.ToolStripMenuItem8.Enabled = False
        Else
            ' Copy (ToolStripMenuItem8) is never handed to the permission loader, so only the
            ' selection rule below decides whether it is enabled.
            Dim UserPermissions As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If Me.LVData.SelectedItems.Count > 0 Then
                Me.ToolStripMenuItem4.Enabled = True
                Me.ToolStripMenuItem3.Enabled = True
                Me.ToolStripMenuItem8.Enabled = True
                ' Delete, edit and copy are enabled first, and then new, edit and delete are
                ' handed to the permission loader for this user and menu name.
                UserPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4)
            Else
                ' Without a selection only New is handed to the permission loader; edit, delete
                ' and copy are disabled.
                UserPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Nothing, Nothing)
                Me.ToolStripMenuItem4.Enabled = False
                Me.ToolStripMenuItem3.Enabled = False
                Me.ToolStripMenuItem8.Enabled = False
            End If
        End If
    End Sub
#End Region
#Region " Create Column of Listview"
    ''' <summary>
    ''' Builds the 19 fixed columns in the order FillLst fills the cells. Keyed columns carry a
    ''' PublicDataTypeForColumn tag naming a source field and a data type; the area and
    ''' property-type columns have no key or tag, and the row-number column's tag is Nothing. The
    ''' Columns collection, tags included, is later handed to the quick search form.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing
            LVData.Columns.Add("34", "تاريخ عمليات", 80)
            Dim _actionKharid As New RequireClass.SaveItem.PublicDataTypeForColumn
            _actionKharid.ColumnName = "DateKharid"
            _actionKharid.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DateTime
            LVData.Columns("34").Tag = _actionKharid
            LVData.Columns.Add("1", "نام خريدار", 150)
            Dim _buyFirstName As New RequireClass.SaveItem.PublicDataTypeForColumn
            _buyFirstName.ColumnName = "NPersons"
            _buyFirstName.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("1").Tag = _buyFirstName
            LVData.Columns.Add("1_1", "نام خانوادگي خريدار", 150)
            Dim _buyLastName As New RequireClass.SaveItem.PublicDataTypeForColumn
            _buyLastName.ColumnName = "FPersons"
            _buyLastName.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("1_1").Tag = _buyLastName
            LVData.Columns.Add("منطقه", 100)
            LVData.Columns.Add("نوع ملك", 100)
            LVData.Columns.Add("5", "حداقل توان خريد", 100)
            Dim _minBuyPrice As New RequireClass.SaveItem.PublicDataTypeForColumn
            _minBuyPrice.ColumnName = "MetrPrice"
            _minBuyPrice.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Integer
            LVData.Columns("5").Tag = _minBuyPrice
            LVData.Columns.Add("6", "حداكثر توان خريد", 100)
            Dim _maxBuyPrice As New RequireClass.SaveItem.PublicDataTypeForColumn
            _maxBuyPrice.ColumnName = "Price"
            _maxBuyPrice.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Integer
            LVData.Columns("6").Tag = _maxBuyPrice
            LVData.Columns.Add("16", "حداقل زير بنا", 80)
            Dim _minBuyLotArea As New RequireClass.SaveItem.PublicDataTypeForColumn
            _minBuyLotArea.ColumnName = "Infrastructure1"
            _minBuyLotArea.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Integer
            LVData.Columns("16").Tag = _minBuyLotArea
            LVData.Columns.Add("17", "حداكثر زيربنا", 80)
            Dim _maxBuyLotArea As New RequireClass.SaveItem.PublicDataTypeForColumn
            _maxBuyLotArea.ColumnName = "Infrastructure2"
            _maxBuyLotArea.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Integer
            LVData.Columns("17").Tag = _maxBuyLotArea
            LVData.Columns.Add("13", "تعدادخواب", 70)
            Dim _numberOfRooms As New RequireClass.SaveItem.PublicDataTypeForColumn
            _numberOfRooms.ColumnName = "BedRooms"
            _numberOfRooms.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Integer
            LVData.Columns("13").Tag = _numberOfRooms
            LVData.Columns.Add("33", "شرح", 150)
            Dim _desc As New RequireClass.SaveItem.PublicDataTypeForColumn
            _desc.ColumnName = "Description"
            _desc.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("33").Tag = _desc
            LVData.Columns.Add("35", "تلفن1 خريدار", 120)
            Dim _tel1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            _tel1.ColumnName = "Tel1Persons"
            _tel1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("35").Tag = _tel1
            LVData.Columns.Add("35_1", "تلفن2 خريدار", 120)
            Dim _tel2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            _tel2.ColumnName = "Tel2Persons"
            _tel2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("35_1").Tag = _tel2
            LVData.Columns.Add("36", "موبايل خريدار", 80)
            Dim _mobile As New RequireClass.SaveItem.PublicDataTypeForColumn
            _mobile.ColumnName = "MobilPersons"
            _mobile.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("36").Tag = _mobile
            LVData.Columns.Add("37", "فاكس خريدار", 100)
            Dim _fax As New RequireClass.SaveItem.PublicDataTypeForColumn
            _fax.ColumnName = "FaxPersons"
            _fax.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("37").Tag = _fax
            LVData.Columns.Add("38", "آدرس خريدار", 100)
            Dim _address As New RequireClass.SaveItem.PublicDataTypeForColumn
            _address.ColumnName = "AddressPersons"
            _address.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("38").Tag = _address
            LVData.Columns.Add("39", "وضعيت", 100)
            Dim _searchState As New RequireClass.SaveItem.PublicDataTypeForColumn
            _searchState.ColumnName = "KharidStatus"
            _searchState.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("39").Tag = _searchState
            LVData.Columns.Add("40", "ويرايش گر", 100)
            Dim _userEdit As New RequireClass.SaveItem.PublicDataTypeForColumn
            _userEdit.ColumnName = "UserEditor"
            _userEdit.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("40").Tag = _userEdit
            ' Dynamic columns are appended after the fixed ones, which is why FillLst starts them
            ' at index 19; widths are loaded afterward so saved widths cover these columns too.
            CreateDynamicColumn(Me.LVData)
            RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
    ''' <summary>
    ''' Appends one column per row of the facility table, with Tag set to the facility Id and Text
    ''' to its name; FillLst reads the Tag for each cell. Returns False on a Nothing dataset or on
    ''' an error without showing a message, and CreateColumn does not check the result.
    ''' </summary>
    Private Function CreateDynamicColumn(ByVal LV As ListView) As Boolean
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBackProfessional
        Try
            Dim ds As DataSet = New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, "", True)
            If ds IsNot Nothing Then
                For index = 0 To ds.Tables(1).Rows.Count - 1
                    Dim col As New ColumnHeader
                    col.Tag = ds.Tables(1).Rows(index).Item("Id")
                    col.Text = ds.Tables(1).Rows(index).Item("Name")
                    LV.Columns.Add(col)
                Next
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Copy "

#Region " AddData Static "
    ''' <summary>
    ''' Inserts a new main record copied from Sv and returns ExecuteScalar's result in Obj, which
    ''' the copy handler passes as the new Id to the child inserts. Status is forced to 7,
    ''' UserEditor is null so the copy starts unlocked, the creator is GetSetUserName, MDate is
    ''' today and SDate is derived from it by GetshamsiHistory.
    ''' </summary>
    Public Function AddDataStatic_Copy(ByVal Sv As RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem, ByVal UserName As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim PRBP As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim CmdType As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            CmdType.CommandType = CommandType.StoredProcedure
            CmdType.Connection = Conn
            CmdType.CommandText = "InsertKharidFacilityHome"
            CmdType.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            CmdType.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            CmdType.Parameters.Add("@InfrastructureMin", SqlDbType.Real)
            CmdType.Parameters.Add("@InfrastructureMax", SqlDbType.Real)
            CmdType.Parameters.Add("@BedRooms", SqlDbType.Decimal)
            CmdType.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            CmdType.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            CmdType.Parameters.Add("@DateKharid", SqlDbType.DateTime)
            CmdType.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            CmdType.Parameters.Add("@MDate", SqlDbType.DateTime)
            CmdType.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            CmdType.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            CmdType.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            CmdType.Parameters("@IdSaleStatus").Value = 7
            CmdType.Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
            CmdType.Parameters("@InfrastructureMin").Value = Trim(Sv.InfrastructureMin)
            CmdType.Parameters("@InfrastructureMax").Value = Trim(Sv.InfrastructureMax)
            CmdType.Parameters("@BedRooms").Value = Trim(Sv.BedRooms)
            CmdType.Parameters("@PriceMin").Value = Trim(Sv.PriceMin)
            CmdType.Parameters("@PriceMax").Value = Trim(Sv.PriceMax)
            CmdType.Parameters("@DateKharid").Value = Sv.DateKharid
            CmdType.Parameters("@Description").Value = Trim(Sv.Desc)
            CmdType.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' SDate is computed from the value just placed in the @MDate parameter, so both
            ' describe the same day.
            CmdType.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(CmdType.Parameters("@MDate").Value)
            CmdType.Parameters("@UserName").Value = GetSetUserName
            CmdType.Parameters("@UserEditor").Value = DBNull.Value
            Conn.Open()
            PRBP.Obj = CmdType.ExecuteScalar
            PRBP.Result = True
            PRBP.ResultError = False
            Conn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به خريد ملك با شكست روبه رو گرديد.")
            PRBP.Obj = Nothing
            PRBP.Result = False
            PRBP.ResultError = True
        Finally
            ' Assigning the function name in Finally returns PRBP on both the success path and the
            ' error path.
            AddDataStatic_Copy = PRBP
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function
#End Region
#Region " AddData Mantaghe "
    Public Function AddDataMantaghe_Copy(ByVal IdKharidFacilityHomeNew As Decimal, ByVal arrMantaghe As ArrayList) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim PRBP As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim CmdType As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            CmdType.CommandType = CommandType.StoredProcedure
            CmdType.Connection = Conn
            Conn.Open()
            CmdType.CommandText = "InsertMantagheForKharid"
            CmdType.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            CmdType.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            For index = 0 To arrMantaghe.Count - 1
                Dim StreetSaveItem As New RequireClass.SaveItem.PublicStreetSaveItem
                StreetSaveItem = arrMantaghe(index)
                CmdType.Parameters("@IdKharidFacilityHome").Value = Trim(IdKharidFacilityHomeNew)
                CmdType.Parameters("@IdStreet").Value = StreetSaveItem.Id
                CmdType.ExecuteNonQuery()
            Next
            PRBP.Result = True
            PRBP.ResultError = False
            Conn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي خريد ملك با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            PRBP.Obj = Nothing
            PRBP.Result = False
            PRBP.ResultError = True
        Finally
            AddDataMantaghe_Copy = PRBP
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function
#End Region
#Region " AddData of MelkType "
    Public Function AddDataMelkType_Copy(ByVal IdKharidFacilityHome As Decimal, ByVal arrMelkType As ArrayList) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim PRBP As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim CmdType As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            CmdType.CommandType = CommandType.StoredProcedure
            CmdType.Connection = Conn
            Conn.Open()
            CmdType.CommandText = "InsertMelkTypeForKharid"
            CmdType.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            CmdType.Parameters.Add("@IdMelkType", SqlDbType.Decimal)
            For index = 0 To arrMelkType.Count - 1
                Dim MelkTypeSaveItem As New RequireClass.SaveItem.PublicMelkTypeSaveItem
                MelkTypeSaveItem = arrMelkType(index)
                CmdType.Parameters("@IdKharidFacilityHome").Value = Trim(IdKharidFacilityHome)
                CmdType.Parameters("@IdMelkType").Value = MelkTypeSaveItem.Id
                CmdType.ExecuteNonQuery()
            Next
            PRBP.Result = True
            PRBP.ResultError = False
            Conn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به نوع ملك براي خريد ملك با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            PRBP.Obj = Nothing
            PRBP.Result = False
            PRBP.ResultError = True
        Finally
            AddDataMelkType_Copy = PRBP
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function
#End Region
#Region " AddData "
    ''' <summary>
    ''' Inserts one facility-detail row for the new record through InsertKharidHome; the copy
    ''' handler calls it once per detail and stops at the first failure.
    ''' </summary>
    Public Function AddDataDynamic_Copy(ByVal sv As RequireClass.SaveItem.PublicKharidHomeSaveItem, ByVal IdKharidFacilityHomeNew As Decimal) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim PRBP As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim ComboBox As New ComboBox
        Dim CmdType As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            CmdType.CommandType = CommandType.StoredProcedure
            CmdType.Connection = Conn
            Conn.Open()
            CmdType.CommandText = "InsertKharidHome"
            CmdType.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            CmdType.Parameters.Add("@IdFacility", SqlDbType.Decimal)
            CmdType.Parameters.Add("@IdFacilityDetails", SqlDbType.Decimal)
            CmdType.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHomeNew
            CmdType.Parameters("@IdFacility").Value = sv.IdFacility
            CmdType.Parameters("@IdFacilityDetails").Value = sv.IdFacilityDetails
            CmdType.ExecuteNonQuery()
            Conn.Close()
            PRBP.Obj = Nothing
            PRBP.Result = True
            PRBP.ResultError = False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به خريد ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            PRBP.Obj = Nothing
            PRBP.Result = False
            PRBP.ResultError = True
        Finally
            AddDataDynamic_Copy = PRBP
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
    End Function
#End Region
#End Region
#Region " Show Quick Search By Name"
    ''' <summary>
    ''' Creates the quick search on the first call, passing the fixed filter as its extra filter,
    ''' the connection, this form as parent and the list columns. Later calls show and focus the
    ''' existing window, and if that throws, for instance after the window has been disposed, a new
    ''' one is built with the same settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SearchAll
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.UserDefine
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
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SearchAll
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.UserDefine
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Disposes the quick search window only when one has been created.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If Not (FrmQuickSearch Is Nothing) Then
            FrmQuickSearch.Dispose()
        End If
    End Sub
#End Region
#Region " Report Designer "
    ''' <summary>
    ''' Opens the report designer modally on LVData in Listview model with sums turned off; errors
    ''' are shown in a box, and the cursor is reset to the default afterward in either case.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(sender As System.Object, e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim frmDesignReport As New FrmManageDesignReport
            frmDesignReport.GetSetParentObject = Me
            frmDesignReport.TopMost = Me.TopMost
            frmDesignReport.GozareshDesc1 = Me.Text
            frmDesignReport.GozareshDesc2 = ""
            frmDesignReport.GetSetUserName = GetSetUserName
            frmDesignReport.GetSetParentObject = Me
            frmDesignReport.GetSetLst = Me.LVData
            frmDesignReport.CreateSumOfValue = False
            frmDesignReport.FormModel = FrmManageDesignReport.Model.Listview
            frmDesignReport.ParentName = Me.Name
            frmDesignReport.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
#End Region
End Class
