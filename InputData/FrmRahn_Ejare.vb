Imports System.Data.SqlClient
Imports DialogDescription
Imports RequireClass
Imports WinSearchCreator

''' <summary>
''' Lists rent-and-mortgage property records from a database view in LVData and lets the user add,
''' edit, copy, delete, search and report on them. Load reads the connection string and builds the
''' fixed and per-facility columns. RefreshData then runs FillDs to query the view and FillLst to
''' turn each row into a PublicRahnEjareFacilityHomeStaticSaveItem stored in that list item's Tag.
''' Edit, delete and copy first call ActiveUserEditor, which rereads the row's UserEditor column and
''' allows the action only when it is null or names the current user. When GetSetShow is true, the
''' form writes the current user into that column on load and clears it on closing. The filters
''' StrSearch, StrSearch2 and StrSearchId persist between refreshes, and in picker mode the form
''' hands the selected items back through its own Tag.
''' </summary>
Public Class FrmRahn_Ejare
    ''' <summary>
    ''' Filled in the Load handler. Every query method reads it, so nothing that touches the
    ''' database may run before Load.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' When true, Load writes the current user into the UserEditor column of the record held in
    ''' GetSetSV, and FormClosing sets that column back to null.
    ''' </summary>
    Private Sho As Boolean = False
    ''' <summary>
    ''' Filter text from the search dialog. The refresh-all menu item clears it, and so does a
    ''' search dialog closed with a Nothing Tag.
    ''' </summary>
    Private StrSearch As String = ""
    Private StrSearchId As String = ""
    ''' <summary>
    ''' Fixed filter joined with StrSearch on every refresh. AddDataStatic_Copy inserts copies with
    ''' IdSaleStatus 9, so under this default a copied record appears in the refreshed list.
    ''' </summary>
    Private StrSearch2 As String = "IdSaleStatus=9"
    Public ArrayOfDynamic As New ArrayList
    ''' <summary>
    ''' Scratch record filled by ActiveUserEditor. The "being edited" messages read its UserEditor
    ''' right after that call, so it reflects only the most recently checked row.
    ''' </summary>
    Private Svitem As New SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem
    ''' <summary>
    ''' Record the form is focused on. FillLst selects the list item with the same Id, and Load and
    ''' FormClosing use its Id for the editor mark.
    ''' </summary>
    Private SVFacilityHomeStatic As New SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem
    ''' <summary>
    ''' Picker mode. When true, Enter or a double-click on the list hands the selection to the
    ''' caller and closes the form.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Private UserName As String = ""
    ''' <summary>
    ''' Permission key passed to the report form and to the context-menu permission loader.
    ''' </summary>
    Private MenuName As String = "MenuItem023"
    ''' <summary>
    ''' Only passed on to the new-record and edit forms.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' Backing field of ReadOnlyForm, read each time the context menu opens.
    ''' </summary>
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Single quick-search window that ShowFrmQuickSearch creates once and then reuses.
    ''' </summary>
    Private FrmQuickSearch As FrmQuickSearchByName

    'Property Data
    Public Property GetSetSV() As SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem
        Get
            Return SVFacilityHomeStatic
        End Get
        Set(ByVal Value As SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem)
            SVFacilityHomeStatic = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting this does not refresh the list. Callers pass the value to RefreshData afterwards.
    ''' </summary>
    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal Value As String)
            StrSearch = Value
        End Set
    End Property
    ''' <summary>
    ''' Changing this widens or narrows every later refresh. It also changes the quick search, which
    ''' receives it as its extra filter when the quick-search window is created.
    ''' </summary>
    Public Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal Value As String)
            StrSearch2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Load reads this once, so it must be set before the form is shown to have any effect on the
    ''' editor mark.
    ''' </summary>
    Public Property GetSetShow() As Boolean
        Get
            Return Sho
        End Get
        Set(ByVal Value As Boolean)
            Sho = Value
        End Set
    End Property
    ''' <summary>
    ''' FillDs joins this fragment to the combined StrSearch/StrSearch2 text using "OR" rather than
    ''' "And". ActiveUserEditor bypasses it by calling FillDs directly with an empty Id fragment.
    ''' </summary>
    Public Property GetSetStrSearchId() As String
        Get
            Return StrSearchId
        End Get
        Set(ByVal Value As String)
            StrSearchId = Value
        End Set
    End Property
    ''' <summary>
    ''' Set before showing the form to use it as a picker. Its getter and setter reach the same
    ''' field as DoubleClickOrEnter, because Visual Basic names are case-insensitive.
    ''' </summary>
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return doubleClickOrEnter
        End Get
        Set(ByVal Value As Boolean)
            doubleClickOrEnter = Value
        End Set
    End Property
    ''' <summary>
    ''' Only Enter acts, and only in picker mode. Tag receives the SelectedListViewItemCollection,
    ''' or Nothing when nothing is selected, and the caller reads it after the form closes.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, _
ByVal e As System.Windows.Forms.KeyEventArgs) _
Handles LVData.KeyDown
        If doubleClickOrEnter = True Then
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                If Me.LVData.SelectedItems.Count > 0 Then
                    Me.Tag = Me.LVData.SelectedItems
                Else
                    Me.Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same handoff as the Enter key, triggered by a mouse double-click and likewise ignored
    ''' outside picker mode.
    ''' </summary>
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, _
ByVal e As System.Windows.Forms.MouseEventArgs) _
Handles LVData.MouseDoubleClick
        If doubleClickOrEnter = True Then
            If Me.LVData.SelectedItems.Count > 0 Then
                Me.Tag = Me.LVData.SelectedItems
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
            ' Trimmed on set, so the permission loader and the report form get the key without
            ' surrounding spaces.
            MenuName = Trim(Value)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            ' Trimmed on set. ActiveUserEditor trims both the stored editor and this name again
            ' before comparing them.
            UserName = Trim(Value)
        End Set
    End Property
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            ' Trimmed on set; the value is only forwarded to child forms.
            NewSalId = Trim(Value)
        End Set
    End Property


    'Load Form
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        OtherClass.CallHelp(sender, Me, "مديريت اطلاعات رهن و اجاره")
        ' Must come before CreateColumn and RefreshData, because CreateDynamicColumn, FillDs and
        ' the per-row lookups in FillLst all open connections with this string.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        ' Every column, including the per-facility ones, must exist before LoadState applies the
        ' saved layout and before FillLst runs, since FillLst relies on the column count and the
        ' dynamic columns' Tags.
        Me.CreateColumn()
        LoadClass.LoadDesign.LoadState(Me.LVData)
        ' First fill uses the filters set by the caller. FillLst also preselects the item whose Id
        ' equals GetSetSV.Id, or else the first item.
        Me.RefreshData(Me.GetSetStrSearch, Me.GetSetStrSearch2)
        ' Marks the record as being edited by this user. ActiveUserEditor then returns False for
        ' any other user name until FormClosing clears the mark.
        If Sho = True Then
            Me.UpdateUserEditorForRahnEjare(GetSetSV.Id, Me.GetSetUserName)
        End If
    End Sub

    Private Function UpdateUserEditorForRahnEjare(ByVal Id As String, _
    ByVal UserEditor As Object)
        Dim Sq As New SqlCommand
        Dim Sc As New SqlConnection

        Try
            Sc.ConnectionString = ConnStr
            Sq.CommandType = CommandType.StoredProcedure
            Sq.Connection = Sc

            ' The connection is opened before CommandText and parameters are set. That is allowed
            ' because nothing runs until ExecuteNonQuery.
            Sc.Open()
            Sq.CommandText = "UpdateUserEditorForRahnEjare"
            Sq.Parameters.Add("@Id", SqlDbType.Decimal)
            Sq.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            Sq.Parameters("@Id").Value = Trim(GetSetSV.Id)
            Sq.Parameters("@UserEditor").Value = UserEditor
            Sq.ExecuteNonQuery()
            Sc.Close()
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Needed when an exception struck after Open but before the Close inside Try;
            ' otherwise the connection would stay open.
            If Sc.State = ConnectionState.Open Then
                Sc.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Clears the editor mark written on Load so other users can edit the record again. It then
    ''' stores the list's column widths under the form name, which LoadWidthOFColumn in CreateColumn
    ''' restores next time.
    ''' </summary>
    Private Sub FrmEditForoshVam_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Sho = True Then
            Me.UpdateUserEditorForRahnEjare(GetSetSV.Id, DBNull.Value)
        End If
        DesignClass.SaveWidthOFColumn(Me.LVData, Me.Name)
    End Sub

    ''' <summary>
    ''' Queries with the two given filters plus the stored StrSearchId, then rebuilds the list. It
    ''' returns FillLst's result, which is False when the query failed, because FillDs then yields
    ''' Nothing and FillLst throws on it.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        RefreshData = FillLst(FillDs(StrSearch, StrSearch2, Me.StrSearchId))
    End Function
    ''' <summary>
    ''' Builds a SELECT DISTINCT over the detail view with the filter fragments inserted verbatim
    ''' into the SQL text. It returns a DataSet whose query rows sit in Tables(1). On error it shows
    ''' a message and returns Nothing.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String, ByVal StrSeId As String) As DataSet
        Dim Ds As New DataSet
        Dim DT As New DataTable
        Dim Da As New SqlDataAdapter
        Dim Sq As New SqlCommand
        Dim Sc As New SqlConnection
        Dim StrQuery As String = ""
        Dim StrSearch As String = ""
        Dim Str As String = ""
        Try
            Sc.ConnectionString = ConnStr
            ' The first two fragments are joined with "And", then the Id fragment is joined to
            ' that result with "OR". Only a non-empty outcome gets the Where keyword, so empty
            ' joined text reads the view unfiltered.
            StrSearch = OtherClass.JoinStrQueryToghether(StrSe, StrSe2, "And")
            Str = OtherClass.JoinStrQueryToghether(StrSearch, StrSeId, "OR")
            If Str <> "" Then
                Str = " Where  " & Str & ""
            End If
            ' FillLst and ActiveUserEditor read these column names, and CreateColumn's Tag
            ' metadata refers to them. Renaming one means changing all three places.
            StrQuery = "Select DISTINCT " & _
            "Id, " & _
            "IdMelkType, " & _
            "IdTypeKarbari, " & _
            "IdJahat, " & _
            "IdNama, " & _
            "IdHomeStatus, " & _
            "NPersons, " & _
            "FPersons," & _
            "Tel1Persons, " & _
            "Tel2Persons, " & _
            "FaxPersons, " & _
            "MobilPersons, " & _
            " AddressPersons, " & _
            "MelkType, " & _
            "TypeKarbari, " & _
            "Jahat, " & _
            "Nama, " & _
            "HomeStatus, " & _
            "IdPersons, " & _
            "Address, " & _
            "Estates, " & _
            "Units, " & _
            "BedRooms, " & _
            "OfStates, " & _
            "OfUnits, " & _
            "Area, " & _
             "Infrastructure, " & _
            "Basement, " & _
            "Balcony, " & _
            "Eslahi, " & _
            "Density, " & _
            "AgeMelk, " & _
            "Yard, " & _
            "YardFree, " & _
            "Length, " & _
            "Width, " & _
            "Okaziyon," & _
            "Sanad, " & _
            "Service, " & _
            "Description, " & _
            "DateForosh, " & _
            "PriceEjare, " & _
            "PriceMinEjare, " & _
            "PriceRahn, " & _
            "PriceMinRahn, " & _
            "MDate, " & _
            "SDate, " & _
            "UserName, " & _
            "UserEditor, " & _
            "IdSaleStatus, " & _
            "RahnEjareStatus, " & _
            "IdStreet, " & _
            "Street, " & _
            "IdBolvar, " & _
            "Bolvar, " & _
            "IdMantaghe, " & _
            "Mantaghe, " & _
            "IdShahr, " & _
            "Shahr, " & _
            "IdOstan, " & _
            "Ostan " & _
            "FROM ViewAllFacility_FacilityHome_RahnEjare_WithDetail " & Str & ""

            Sq.CommandText = StrQuery
            ' The empty table added first takes index 0, so Fill puts the query result into a
            ' second table. That is why FillLst and ActiveUserEditor read Tables(1).
            Ds.Tables.Add(DT)
            Da.SelectCommand = Sq
            Sq.Connection = Sc
            Sc.Open()
            Da.Fill(Ds)
            Sc.Close()
            FillDs = Ds
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "دريافت اطلاعات با شكست روبه رو گرديد.")
            ' Nothing tells the callers the query failed; FillLst then throws on it and returns
            ' False, and ActiveUserEditor shows a second error message.
            FillDs = Nothing
        Finally
            If Sc.State = ConnectionState.Open Then
                Sc.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Clears LVData and repopulates it from Tables(1), one item per row, with a SaveItem record in
    ''' each item's Tag for the edit, copy and delete actions. Any exception, such as a Nothing
    ''' DataSet, stops the fill and returns False without a message, keeping the items already
    ''' added.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            Dim lstr As ListViewItem
            Me.LVData.Items.Clear()
            ' Ensures that only the first item whose Id equals GetSetSV.Id gets selected, even if
            ' the view returns that Id more than once.
            Dim ExistItemEqualToViewItem As Boolean = False
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim Sf As New SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem()
                Sf.Id = ds.Tables(1).Rows(i).Item("Id")
                Sf.Persons.Id = ds.Tables(1).Rows(i).Item("IdPersons")
                Sf.Persons.Name = ds.Tables(1).Rows(i).Item("NPersons")
                Sf.Persons.Family = ds.Tables(1).Rows(i).Item("FPersons")
                Sf.Persons.TelNumber1 = ds.Tables(1).Rows(i).Item("Tel1Persons")
                Sf.Persons.TelNumber2 = ds.Tables(1).Rows(i).Item("Tel2Persons")
                Sf.Persons.FaxNumber = ds.Tables(1).Rows(i).Item("FaxPersons")
                Sf.Persons.Mobil = ds.Tables(1).Rows(i).Item("MobilPersons")
                Sf.Persons.Address = ds.Tables(1).Rows(i).Item("AddressPersons")
                ' Full name of the person, with first and last name joined by one space.
                Sf.Persons.FN_LN = Sf.Persons.Name & " " & Sf.Persons.Family
                Sf.AddressMelk = ds.Tables(1).Rows(i).Item("Address")
                Sf.Street.Id = ds.Tables(1).Rows(i).Item("IdStreet")
                Sf.Street.Name = ds.Tables(1).Rows(i).Item("Street")
                Sf.Street.Bolvar.Id = ds.Tables(1).Rows(i).Item("IdBolvar")
                Sf.Street.Bolvar.Name = ds.Tables(1).Rows(i).Item("Bolvar")
                Sf.Street.Bolvar.Mantaghe.Id = ds.Tables(1).Rows(i).Item("IdMantaghe")
                Sf.Street.Bolvar.Mantaghe.Name = ds.Tables(1).Rows(i).Item("Mantaghe")
                Sf.Street.Bolvar.Mantaghe.Shahr.Id = ds.Tables(1).Rows(i).Item("IdShahr")
                Sf.Street.Bolvar.Mantaghe.Shahr.Name = ds.Tables(1).Rows(i).Item("Shahr")
                Sf.Street.Bolvar.Mantaghe.Shahr.Ostan.Name = ds.Tables(1).Rows(i).Item("Ostan")
                ' Joins the Ostan, Shahr, Mantaghe, Bolvar and Street names with slashes,
                ' outermost first. This path, not the bare Mantaghe value, fills the column that
                ' CreateColumn labels with ColumnName Mantaghe.
                Sf.NameMantaghe = Sf.Street.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & Sf.Street.Bolvar.Mantaghe.Shahr.Name & _
                "/" & Sf.Street.Bolvar.Mantaghe.Name & "/" & Sf.Street.Bolvar.Name & "/" & _
                Sf.Street.Name
                Sf.MelkType.Id = ds.Tables(1).Rows(i).Item("IdMelkType")
                Sf.MelkType.Name = ds.Tables(1).Rows(i).Item("MelkType")
                Sf.Estates = ds.Tables(1).Rows(i).Item("Estates")
                Sf.Units = ds.Tables(1).Rows(i).Item("Units")
                Sf.OfUnits = ds.Tables(1).Rows(i).Item("OfUnits")
                Sf.OfStates = ds.Tables(1).Rows(i).Item("OfStates")
                Sf.BedRooms = ds.Tables(1).Rows(i).Item("BedRooms")
                Sf.AgeMelk = ds.Tables(1).Rows(i).Item("AgeMelk")
                Sf.Density = ds.Tables(1).Rows(i).Item("Density")
                Sf.Area = ds.Tables(1).Rows(i).Item("Area")
                Sf.Infrastructure = ds.Tables(1).Rows(i).Item("Infrastructure")
                Sf.Length = ds.Tables(1).Rows(i).Item("Length")
                Sf.Width = ds.Tables(1).Rows(i).Item("Width")
                Sf.Basement = ds.Tables(1).Rows(i).Item("Basement")
                Sf.Balcony = ds.Tables(1).Rows(i).Item("Balcony")
                Sf.Eslahi = ds.Tables(1).Rows(i).Item("Eslahi")
                Sf.Yard = ds.Tables(1).Rows(i).Item("Yard")
                Sf.YardFree = ds.Tables(1).Rows(i).Item("YardFree")
                Sf.Service = ds.Tables(1).Rows(i).Item("Service")
                Sf.Sanad = ds.Tables(1).Rows(i).Item("Sanad")
                Sf.Desc = ds.Tables(1).Rows(i).Item("Description")
                Sf.DateForosh = ds.Tables(1).Rows(i).Item("DateForosh")
                Sf.PriceEjare = ds.Tables(1).Rows(i).Item("PriceEjare")
                Sf.PriceMinEjare = ds.Tables(1).Rows(i).Item("PriceMinEjare")
                Sf.PriceRahn = ds.Tables(1).Rows(i).Item("PriceRahn")
                Sf.PriceMinRahn = ds.Tables(1).Rows(i).Item("PriceMinRahn")
                Sf.Karbari.Id = ds.Tables(1).Rows(i).Item("IdTypeKarbari")
                Sf.Karbari.Name = ds.Tables(1).Rows(i).Item("TypeKarbari")
                Sf.Nama.Id = ds.Tables(1).Rows(i).Item("IdNama")
                Sf.Nama.Name = ds.Tables(1).Rows(i).Item("Nama")
                Sf.Jahat.Id = ds.Tables(1).Rows(i).Item("IdJahat")
                Sf.Jahat.Name = ds.Tables(1).Rows(i).Item("Jahat")
                Sf.HomeStatus.Id = ds.Tables(1).Rows(i).Item("IdHomeStatus")
                Sf.HomeStatus.Name = ds.Tables(1).Rows(i).Item("HomeStatus")
                Sf.Okaziyon = ds.Tables(1).Rows(i).Item("Okaziyon")
                Sf.RahnEjareStatus.Id = ds.Tables(1).Rows(i).Item("IdSaleStatus")
                Sf.RahnEjareStatus.Name = ds.Tables(1).Rows(i).Item("RahnEjareStatus")
                ' UserEditor is null while nobody holds the record. It is kept as DBNull.Value so
                ' the editor cell below can test for it and show an empty string.
                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) Then
                    Sf.UserEditor = DBNull.Value
                Else
                    Sf.UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If
                ' Builds the combined phone text. Tel1 "" with Tel2 "555" gives "555"; "111" with
                ' "" gives "111"; both filled gives "111,555". When both are empty the first
                ' branch runs and Tel becomes "".
                If Sf.Persons.TelNumber1 = "" Then
                    Sf.Tel = Sf.Persons.TelNumber2
                ElseIf Sf.Persons.TelNumber2 = "" Then
                    Sf.Tel = Sf.Persons.TelNumber1
                ElseIf Sf.Persons.TelNumber1 <> "" And Sf.Persons.TelNumber2 <> "" Then
                    Sf.Tel = Sf.Persons.TelNumber1 & "," & Sf.Persons.TelNumber2
                End If
                ' Subitems must be added in exactly the order CreateColumn adds columns. The row
                ' number plus 42 subitems fill columns 0 to 42, and the per-facility values after
                ' them start at index 43.
                lstr = New ListViewItem
                ' Zero-pads the row number to the digit count of the total row count. With 125
                ' rows the format is D3, so the seventh row shows "007"; with 9 rows it shows "7".
                lstr.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", i + 1)
                ' The stored date is converted by GetshamsiHistory before display, so the cell
                ' shows that converted form, not the raw DateTime.
                lstr.SubItems.Add(New ClassDateTime().GetshamsiHistory(Sf.DateForosh))
                lstr.SubItems.Add(Sf.Persons.Name)
                lstr.SubItems.Add(Sf.Persons.Family)
                lstr.SubItems.Add(Sf.AddressMelk)
                lstr.SubItems.Add(Sf.NameMantaghe)
                lstr.SubItems.Add(Sf.MelkType.Name)
                lstr.SubItems.Add(Sf.PriceEjare)
                lstr.SubItems.Add(Sf.PriceMinEjare)
                lstr.SubItems.Add(Sf.PriceRahn)
                lstr.SubItems.Add(Sf.PriceMinRahn)
                lstr.SubItems.Add(Sf.Estates)
                lstr.SubItems.Add(Sf.Units)
                lstr.SubItems.Add(Sf.OfUnits)
                lstr.SubItems.Add(Sf.OfStates)
                lstr.SubItems.Add(Sf.BedRooms)
                lstr.SubItems.Add(Sf.AgeMelk)
                lstr.SubItems.Add(Sf.Density)
                lstr.SubItems.Add(Sf.Area)
                lstr.SubItems.Add(Sf.Infrastructure)
                lstr.SubItems.Add(Sf.Length)
                lstr.SubItems.Add(Sf.Width)
                lstr.SubItems.Add(Sf.Basement)
                lstr.SubItems.Add(Sf.Balcony)
                lstr.SubItems.Add(Sf.Eslahi)
                lstr.SubItems.Add(Sf.Yard)
                lstr.SubItems.Add(Sf.YardFree)
                lstr.SubItems.Add(Sf.Karbari.Name)
                lstr.SubItems.Add(Sf.Jahat.Name)
                lstr.SubItems.Add(Sf.Service)
                lstr.SubItems.Add(Sf.Nama.Name)
                lstr.SubItems.Add(Sf.HomeStatus.Name)
                lstr.SubItems.Add(Sf.Sanad)
                ' The Okaziyon flag is shown as one of two fixed words rather than True or False.
                If Sf.Okaziyon Then
                    lstr.SubItems.Add("هست")
                Else
                    lstr.SubItems.Add("نيست")
                End If
                lstr.SubItems.Add(Sf.Desc)
                lstr.SubItems.Add(Sf.Persons.TelNumber1)
                lstr.SubItems.Add(Sf.Persons.TelNumber2)
                lstr.SubItems.Add(Sf.Persons.Mobil)
                lstr.SubItems.Add(Sf.Persons.FaxNumber)
                lstr.SubItems.Add(Sf.Persons.Address)
                lstr.SubItems.Add(Sf.RahnEjareStatus.Name)
                ' Matches the DBNull.Value stored above. An empty cell means no user currently has
                ' the record open.
                If Not Sf.UserEditor Is DBNull.Value Then
                    lstr.SubItems.Add(Sf.UserEditor)
                Else
                    lstr.SubItems.Add("")
                End If
                ' A media lookup per record fills the last fixed column, the one CreateColumn adds
                ' without a key.
                lstr.SubItems.Add(New FindItem().FindImageVideoForRahnEjare(ConnStr, Sf.Id))
                Dim j As Integer = 0
                ' Index 43 is the first column added by CreateDynamicColumn. Each such column's
                ' Tag holds a facility Id, and one lookup call per column per record fills its
                ' cell, so the number of calls grows with rows times facilities.
                For j = 43 To Me.LVData.Columns.Count - 1
                    lstr.SubItems.Add(New FindItem().FindFacilityDetailsForRahnEjare(ConnStr, Me.LVData.Columns(j).Tag, Sf.Id))
                Next
                lstr.StateImageIndex = 0
                ' Edit, copy and delete read this record back from the selected item's Tag, using
                ' its Id for the lock check and the stored procedures.
                lstr.Tag = Sf
                lstr.BackColor = DesignClass.DefaultBackColorForListViewItem
                lstr.ForeColor = DesignClass.DefaultForeColorForListViewItem
                Me.LVData.Items.Add(lstr)
                ' GetSetSV is set by the caller or left at the record created with the form. A
                ' matching Id selects that row so the focused record stays highlighted after a
                ' refresh.
                If Not Me.GetSetSV Is Nothing And ExistItemEqualToViewItem = False Then
                    If Me.GetSetSV.Id = Sf.Id Then
                        lstr.Selected = True
                        ExistItemEqualToViewItem = True
                    End If
                End If
            Next
            ' When no row matched GetSetSV, the first row is selected so the edit, delete and copy
            ' menu items have something to act on.
            If ExistItemEqualToViewItem = False Then
                If Me.LVData.Items.Count > 0 Then
                    Me.LVData.Items(0).Selected = True
                End If
            End If
            FillLst = True
        Catch ex As Exception
            ' The failure is silent here; RefreshData's caller sees only the False return.
            FillLst = False
        End Try
    End Function
    ''' <summary>
    ''' Clears only the search-dialog filter; StrSearch2 and StrSearchId stay in force.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Me.GetSetStrSearch = ""
        Me.RefreshData(Me.GetSetStrSearch, Me.GetSetStrSearch2)

    End Sub
    ''' <summary>
    ''' Opens a modal edit form for each selected item in turn, after the lock check. An item held
    ''' by another user is skipped with a message naming that user from Svitem, which the
    ''' ActiveUserEditor call just filled. No refresh follows here.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To Me.LVData.SelectedItems.Count - 1
            Dim F As New FrmEditRahn_Ejare
            F.GetSetUserName = Me.GetSetUserName
            F.GetSetNewSalId = Me.GetSetNewSalId
            ' The row text, the zero-padded number built in FillLst, is passed as the row label,
            ' along with the record in Tag and the list item itself.
            F.GetSetRadif = Me.LVData.SelectedItems(i).Text
            F.GetSetProperties = Me.LVData.SelectedItems(i).Tag
            F.GetSetItem = Me.LVData.SelectedItems(i)
            If Me.ActiveUserEditor(Me.LVData.SelectedItems(i).Tag.Id, Me.GetSetUserName) = True Then
                F.ShowDialog()
            Else
                Call InfoMsgBox(" ركورد رديف " & Me.LVData.SelectedItems(i).Text & " توسط كاربر " & _
                Svitem.UserEditor & " درحال ويرايش است ")
            End If
            ' Disposed whether or not the dialog was shown, so a skipped item does not leave a
            ' form behind.
            F.Dispose()
        Next
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' Opens the new-record form modally with the user, NewSalId and the list control itself.
        ' No refresh follows in this handler.
        Dim F As New FrmNewRahn_Ejare
        F.GetSetUserName = Me.GetSetUserName
        F.GetSetNewSalId = Me.GetSetNewSalId
        F.GetSetLst = Me.LVData
        F.ShowDialog()
    End Sub
    ''' <summary>
    ''' Shared by the menu item and BtnCancle. It closes the form in every case, handing back the
    ''' current selection through Tag (Nothing when empty) regardless of picker mode.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If Me.LVData.SelectedItems.Count > 0 Then
            Me.Tag = Me.LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Deletes only after an OK answer, but the refresh on the next lines runs either way.
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        Me.RefreshData(GetSetStrSearch, Me.GetSetStrSearch2)
    End Sub
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim t As New FrmSearchRahn_Ejare
        ' The search form's Tag becomes the new StrSearch. A Nothing Tag, such as a dialog closed
        ' without searching, clears the filter rather than keeping the previous one.
        t.ShowDialog()
        If t.Tag Is Nothing = False Then
            GetSetStrSearch = t.Tag
        Else
            GetSetStrSearch = ""
        End If
        Me.RefreshData(Me.GetSetStrSearch, Me.GetSetStrSearch2)
    End Sub
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ' Hands the list control to the dynamic report form, together with the user and menu key
        ' it uses for permissions.
        Dim Fr As New DynamicReport.FrmReportSelectData
        Fr.GetSetUserName = Me.GetSetUserName
        Fr.GetSetMenuName = GetSetMenuName
        Fr.SetGetDataListStyle = Me.LVData
        Fr.ShowDialog()
    End Sub
    ''' <summary>
    ''' Copies each selected record after the lock check. It inserts a new main record, then copies
    ''' that record's facility rows and media rows under the new key. Any failure or lock conflict
    ''' ends the whole handler at once, leaving the rows already copied in the database, and skips
    ''' the refresh and the success message.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = Windows.Forms.DialogResult.OK Then
            For i As Integer = 0 To Me.LVData.SelectedItems.Count - 1
                If Me.ActiveUserEditor(Me.LVData.SelectedItems(i).Tag.Id, Me.GetSetUserName) = True Then
                    Dim sv As SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem = Me.LVData.SelectedItems(i).Tag
                    ' r.Obj carries the new record's key returned by the insert procedure. It is
                    ' the parent key for the facility and media copies below.
                    Dim r As ResultBack.PublicResultBackProfessional = Me.AddDataStatic_Copy(sv, Me.GetSetUserName)
                    If r.Result = True And r.ResultError = False Then
                        ' Facility rows are read from the database by the source Id, not from the
                        ' list cells, and each is inserted under the new key.
                        Dim ALRahnEjareHome As ArrayList = New FindItem().FindRahnEjareHome(Me.ConnStr, sv.Id)
                        For k As Integer = 0 To ALRahnEjareHome.Count - 1
                            Dim rDynamic As ResultBack.PublicResultBackProfessional = Me.AddDataDynamic_Copy(ALRahnEjareHome(k), r.Obj)
                            If rDynamic.Result = True And rDynamic.ResultError = False Then

                            Else
                                ' One failed facility insert stops everything. The new main record
                                ' and earlier copied rows remain, and AddDataDynamic_Copy has
                                ' already shown its error.
                                Exit Sub
                            End If
                        Next
                        ' Media rows are copied only after every facility row succeeded, again
                        ' reading the source record's rows by its Id.
                        Dim ALRahnEjare_ImageVideo As ArrayList = New FindItem().FindImageVideoRahnEjare(Me.ConnStr, sv.Id)
                        For l As Integer = 0 To ALRahnEjare_ImageVideo.Count - 1
                            Dim rPic As ResultBack.PublicResultBackProfessional = Me.AddDataPic_Copy(ALRahnEjare_ImageVideo(l), r.Obj)
                            If rPic.Result = True And rPic.ResultError = False Then

                            Else
                                Exit Sub
                            End If
                        Next
                    End If
                Else
                    ' A lock conflict also aborts the remaining selection. Records earlier in the
                    ' selection have already been copied, but the list is not refreshed.
                    Call InfoMsgBox(" ركورد رديف " & Me.LVData.SelectedItems(i).Text & " توسط كاربر " & _
                                Svitem.UserEditor & " درحال ويرايش است ")
                    Exit Sub
                End If
            Next
            ' Reached only when every selected record and all of its child rows were copied, or
            ' when a main insert failed and the loop simply moved on.
            Me.RefreshData(Me.GetSetStrSearch, Me.GetSetStrSearch2)
            Call InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If
    End Sub
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ' Opens the modeless quick-search window, or brings back the existing one.
        ShowFrmQuickSearch()
    End Sub
    ''' <summary>
    ''' Tries to delete each selected record and collects one line per failure, labelled with the
    ''' row text, into a summary and a detail message shown together at the end. Successful
    ''' deletions report nothing. The list is not refreshed here; the delete menu handler does that
    ''' afterwards.
    ''' </summary>
    Public Sub DelData()
        Dim StrMessage As String = ""
        Dim StrMessageDescription As String = ""
        For i As Integer = 0 To Me.LVData.SelectedItems.Count - 1
            Dim r As ResultBack.PublicResultBack = ExcuteDelData(Me.LVData.SelectedItems(i).Tag.Id)
            If r.Result = False Then
                StrMessage &= "امكان حذف اطلاعات موجود در رديف " & Me.LVData.SelectedItems(i).Text & " وجود ندارد." & vbNewLine
                ' Description is set only when the delete raised an exception. A lock refusal
                ' leaves it unset.
                StrMessageDescription &= "رديف " & Me.LVData.SelectedItems(i).Text & " :" & r.Description & vbNewLine
            End If
        Next
        If StrMessage <> "" Then
            Call ErrorMsgBox(StrMessageDescription, True, StrMessage)
        End If
    End Sub

    ''' <summary>
    ''' Runs DeleteRahnEjareFacilityHome for one Id, but only when ActiveUserEditor allows it.
    ''' Result is False both for a lock refusal and for a database error, with the exception text in
    ''' Description for the error. The result is assigned in Finally, so every path returns r.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As ResultBack.PublicResultBack
        Dim r As New ResultBack.PublicResultBack
        Dim Sq As New SqlCommand
        Dim Sc As New SqlConnection
        Try
            If Me.ActiveUserEditor(Id, Me.GetSetUserName) = True Then
                Sc.ConnectionString = ConnStr
                Sq.CommandType = CommandType.StoredProcedure
                Sq.Connection = Sc

                Sq.CommandText = "DeleteRahnEjareFacilityHome"
                Sq.Parameters.Add("@Id", SqlDbType.Decimal)
                Sq.Parameters("@Id").Value = Id
                Sc.Open()
                Sq.ExecuteNonQuery()
                Sc.Close()
                r.Result = True
            Else
                r.Result = False
            End If
        Catch ex As Exception
            r.Description = ex.Message
            r.Result = False
        Finally
            ExcuteDelData = r
            If Sc.State = ConnectionState.Open Then
                Sc.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rereads the row from the database rather than using the list's copy, so a mark written since
    ''' the last refresh is seen. It returns True when UserEditor is null or equals UserName after
    ''' trimming both. Any failure, including an Id with no row so that Rows(0) throws, shows a
    ''' message and returns the Boolean default False.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Dim Ds As DataSet
        Try
            Ds = New DataSet
            ' Passes an Id condition as the first filter with the other two empty. StrSearch2
            ' therefore does not apply, and the check finds the record whatever its IdSaleStatus.
            Ds = Me.FillDs(" Id='" & Id & "' ", "", "")
            ' Side effect: Svitem keeps this row's Id and editor, which the callers' "being
            ' edited" messages read.
            Svitem.Id = Ds.Tables(1).Rows(0).Item("Id")
            If IsDBNull(Ds.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = Ds.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) = True Then
                ActiveUserEditor = True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                ActiveUserEditor = True
            Else
                ActiveUserEditor = False
            End If
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "دريافت اطلاعات ويرايش گر با شكست روبه رو گرديد.")

        End Try
    End Function

    ''' <summary>
    ''' Read only when the context menu opens. True disables add, delete, edit and copy there.
    ''' </summary>
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Read-only mode turns off the four changing actions and skips the permission lookup
        ' entirely.
        If ReadOnlyForm Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem8.Enabled = False
        Else
            '''''''''''''''''''Fill Permissions For User'''''''''''''''''
            Dim Um As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions

            ' Edit, delete and copy need a selected item, since they act on the selection's Tag
            ' records.
            If Me.LVData.SelectedItems.Count > 0 Then

                Me.ToolStripMenuItem4.Enabled = True
                Me.ToolStripMenuItem3.Enabled = True
                Me.ToolStripMenuItem8.Enabled = True

                ' The three actions are enabled first, then the permission loader may adjust add,
                ' edit and delete for this user and menu key. Copy is not passed to the loader, so
                ' it stays enabled whenever something is selected.
                Um.LoadOneUserPermissionsForContextMenuStrip( _
                   Me.GetSetUserName, _
                    Me.GetSetMenuName, _
                    Nothing, _
                    Me.ToolStripMenuItem2, _
                     Me.ToolStripMenuItem3, _
                    Me.ToolStripMenuItem4)
            Else
                ' Without a selection only add is passed to the permission loader, and edit,
                ' delete and copy are switched off afterwards.
                Um.LoadOneUserPermissionsForContextMenuStrip( _
                   Me.GetSetUserName, _
                    Me.GetSetMenuName, _
                    Nothing, _
                    Me.ToolStripMenuItem2, _
                     Nothing, _
                    Nothing)
                Me.ToolStripMenuItem4.Enabled = False
                Me.ToolStripMenuItem3.Enabled = False
                Me.ToolStripMenuItem8.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds all columns. Each fixed column gets a string key and a Tag describing the view
    ''' column behind it, then the per-facility columns are appended and the saved widths are
    ''' applied. Errors show a message and leave whatever columns were already added.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            Me.LVData.Columns.Clear()
            Me.LVData.Columns.Add("0", "رديف", 60)
            Me.LVData.Columns("0").Tag = Nothing
            ' Keys are labels, not positions: "34" is the second column. FillLst fills cells by
            ' position, so the Add order here is what must match it.
            Me.LVData.Columns.Add("34", "تاريخ عمليات", 80)
            Dim d As SaveItem.PublicDataTypeForColumn
            d = New SaveItem.PublicDataTypeForColumn
            ' ColumnName must equal a column selected in FillDs, and DataType tells users of the
            ' Tag, such as the search and report forms, how to treat the values.
            d.ColumnName = "DateForosh"
            d.DataType = CssEnum.ShareCssEnum.DataType.tDate
            Me.LVData.Columns("34").Tag = d
            Me.LVData.Columns.Add("1", "نام مالك", 150)
            Dim t As SaveItem.PublicDataTypeForColumn
            t = New SaveItem.PublicDataTypeForColumn
            t.ColumnName = "NPersons"
            t.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("1").Tag = t
            Me.LVData.Columns.Add("1_1", "نام خانوادگي مالك", 150)
            Dim ff As SaveItem.PublicDataTypeForColumn
            ff = New SaveItem.PublicDataTypeForColumn
            ff.ColumnName = "FPersons"
            ff.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("1_1").Tag = ff
            Me.LVData.Columns.Add("2", "آدرس ملك", 200)
            Dim x As SaveItem.PublicDataTypeForColumn
            x = New SaveItem.PublicDataTypeForColumn
            x.ColumnName = "Address"
            x.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("2").Tag = x
            Me.LVData.Columns.Add("3", "منطقه", 100)
            Dim a As SaveItem.PublicDataTypeForColumn
            a = New SaveItem.PublicDataTypeForColumn
            a.ColumnName = "Mantaghe"
            a.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("3").Tag = a
            Me.LVData.Columns.Add("4", "نوع ملك", 100)
            Dim b As SaveItem.PublicDataTypeForColumn
            b = New SaveItem.PublicDataTypeForColumn
            b.ColumnName = "MelkType"
            b.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("4").Tag = b
            Me.LVData.Columns.Add("5", "مبلغ اجاره", 100)
            Dim c As SaveItem.PublicDataTypeForColumn
            c = New SaveItem.PublicDataTypeForColumn
            c.ColumnName = "PriceEjare"
            c.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("5").Tag = c
            Me.LVData.Columns.Add("6", "حداقل اجاره", 100)
            Dim cm As SaveItem.PublicDataTypeForColumn
            cm = New SaveItem.PublicDataTypeForColumn
            cm.ColumnName = "PriceMinEjare"
            cm.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("6").Tag = cm
            Me.LVData.Columns.Add("7", "مبلغ رهن", 150)
            Dim ce As SaveItem.PublicDataTypeForColumn
            ce = New SaveItem.PublicDataTypeForColumn
            ce.ColumnName = "PriceRahn"
            ce.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("7").Tag = ce
            Me.LVData.Columns.Add("8", "حداقل رهن", 120)
            Dim ck As SaveItem.PublicDataTypeForColumn
            ck = New SaveItem.PublicDataTypeForColumn
            ck.ColumnName = "PriceMinRahn"
            ck.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("8").Tag = ck
            Me.LVData.Columns.Add("9", "تعداد طبقات", 75)
            Dim ch As SaveItem.PublicDataTypeForColumn
            ch = New SaveItem.PublicDataTypeForColumn
            ch.ColumnName = "Estates"
            ch.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("9").Tag = ch
            Me.LVData.Columns.Add("10", "تعدادكل واحدها", 95)
            Dim cr As SaveItem.PublicDataTypeForColumn
            cr = New SaveItem.PublicDataTypeForColumn
            cr.ColumnName = "Units"
            cr.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("10").Tag = cr
            Me.LVData.Columns.Add("11", "واحد", 50)
            Dim ccrr As SaveItem.PublicDataTypeForColumn
            ccrr = New SaveItem.PublicDataTypeForColumn
            ccrr.ColumnName = "OfUnits"
            ccrr.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("11").Tag = ccrr
            Me.LVData.Columns.Add("12", "طبقه", 50)
            Dim f As SaveItem.PublicDataTypeForColumn
            f = New SaveItem.PublicDataTypeForColumn
            f.ColumnName = "OfStates"
            f.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("12").Tag = f
            Me.LVData.Columns.Add("13", "تعدادخواب", 70)
            Dim g As SaveItem.PublicDataTypeForColumn
            g = New SaveItem.PublicDataTypeForColumn
            g.ColumnName = "BedRooms"
            g.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("13").Tag = g
            Me.LVData.Columns.Add("14", "سن بنا", 60)
            Dim h As SaveItem.PublicDataTypeForColumn
            h = New SaveItem.PublicDataTypeForColumn
            h.ColumnName = "AgeMelk"
            h.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("14").Tag = h
            Me.LVData.Columns.Add("15", "تراكم", 60)
            Dim i As SaveItem.PublicDataTypeForColumn
            i = New SaveItem.PublicDataTypeForColumn
            i.ColumnName = "Density"
            i.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("15").Tag = i
            Me.LVData.Columns.Add("16", "مساحت زمين", 80)
            Dim j As SaveItem.PublicDataTypeForColumn
            j = New SaveItem.PublicDataTypeForColumn
            j.ColumnName = "Area"
            j.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("16").Tag = j
            Me.LVData.Columns.Add("17", "زيربنا", 80)
            Dim k As SaveItem.PublicDataTypeForColumn
            k = New SaveItem.PublicDataTypeForColumn
            k.ColumnName = "Infrastructure"
            k.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("17").Tag = k
            Me.LVData.Columns.Add("18", "طول", 75)
            Dim dr As SaveItem.PublicDataTypeForColumn
            dr = New SaveItem.PublicDataTypeForColumn
            dr.ColumnName = "Length"
            dr.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("18").Tag = dr
            Me.LVData.Columns.Add("19", "عرض", 75)
            Dim l As SaveItem.PublicDataTypeForColumn
            l = New SaveItem.PublicDataTypeForColumn
            l.ColumnName = "Width"
            l.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("19").Tag = l
            Me.LVData.Columns.Add("20", "زيرزمين", 75)
            Dim m As SaveItem.PublicDataTypeForColumn
            m = New SaveItem.PublicDataTypeForColumn
            m.ColumnName = "Basement"
            m.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("20").Tag = m
            Me.LVData.Columns.Add("21", "متراژبالكن", 75)
            Dim n As SaveItem.PublicDataTypeForColumn
            n = New SaveItem.PublicDataTypeForColumn
            n.ColumnName = "Balcony"
            n.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("21").Tag = n
            Me.LVData.Columns.Add("22", "اصلاحي", 75)
            Dim o As SaveItem.PublicDataTypeForColumn
            o = New SaveItem.PublicDataTypeForColumn
            o.ColumnName = "Eslahi"
            o.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("22").Tag = o
            Me.LVData.Columns.Add("23", "حياط", 75)
            Dim p As SaveItem.PublicDataTypeForColumn
            p = New SaveItem.PublicDataTypeForColumn
            p.ColumnName = "Yard"
            p.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("23").Tag = p
            Me.LVData.Columns.Add("24", "حيات خلوت", 75)
            Dim q As SaveItem.PublicDataTypeForColumn
            q = New SaveItem.PublicDataTypeForColumn
            q.ColumnName = "YardFree"
            q.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("24").Tag = q
            ' Combo columns also name a lookup table with its key field and display field, here
            ' tblTypeKarbari with Id and Name. The Jahat, Nama and HomeStatus columns follow the
            ' same pattern with their own tables.
            Me.LVData.Columns.Add("25", "نوع كاربري", 70)
            Dim r As SaveItem.PublicDataTypeForColumn
            r = New SaveItem.PublicDataTypeForColumn
            r.ColumnName = "TypeKarbari"
            r.DataType = CssEnum.ShareCssEnum.DataType.tChar
            r.IdType = CssEnum.ShareCssEnum.DataType.tNumeric
            r.IsCombo = True
            r.IdName = "Id"
            r.ShowCombo = "Name"
            r.tblNameOrViewName = "tblTypeKarbari"
            Me.LVData.Columns("25").Tag = r
            Me.LVData.Columns.Add("26", "جهت", 50)
            Dim s As SaveItem.PublicDataTypeForColumn
            s = New SaveItem.PublicDataTypeForColumn
            s.ColumnName = "Jahat"
            s.DataType = CssEnum.ShareCssEnum.DataType.tChar
            s.IdType = CssEnum.ShareCssEnum.DataType.tNumeric
            s.IsCombo = True
            s.IdName = "Id"
            s.ShowCombo = "Name"
            s.tblNameOrViewName = "tblJahat"
            Me.LVData.Columns("26").Tag = s
            Me.LVData.Columns.Add("27", "سرويس مستخدم", 100)
            Dim t1 As SaveItem.PublicDataTypeForColumn
            t1 = New SaveItem.PublicDataTypeForColumn
            t1.ColumnName = "Service"
            t1.DataType = CssEnum.ShareCssEnum.DataType.tNumeric
            Me.LVData.Columns("27").Tag = t1
            Me.LVData.Columns.Add("28", "نما", 80)
            Dim t2 As SaveItem.PublicDataTypeForColumn
            t2 = New SaveItem.PublicDataTypeForColumn
            t2.ColumnName = "Nama"
            t2.DataType = CssEnum.ShareCssEnum.DataType.tChar
            t2.IdType = CssEnum.ShareCssEnum.DataType.tNumeric
            t2.IsCombo = True
            t2.IdName = "Id"
            t2.ShowCombo = "Name"
            t2.tblNameOrViewName = "tblNama"
            Me.LVData.Columns("28").Tag = t2
            Me.LVData.Columns.Add("29", "وضعيت", 70)
            Dim t3 As SaveItem.PublicDataTypeForColumn
            t3 = New SaveItem.PublicDataTypeForColumn
            t3.ColumnName = "HomeStatus"
            t3.DataType = CssEnum.ShareCssEnum.DataType.tChar
            t3.IdType = CssEnum.ShareCssEnum.DataType.tNumeric
            t3.IsCombo = True
            t3.IdName = "Id"
            t3.ShowCombo = "Name"
            t3.tblNameOrViewName = "tblHomeStatus"
            Me.LVData.Columns("29").Tag = t3
            Me.LVData.Columns.Add("30", "سند", 80)
            Dim t4 As SaveItem.PublicDataTypeForColumn
            t4 = New SaveItem.PublicDataTypeForColumn
            t4.ColumnName = "Sanad"
            t4.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("30").Tag = t4
            Me.LVData.Columns.Add("32", "مورد مناسب براي رهن و اجاره", 90)
            Dim t5 As SaveItem.PublicDataTypeForColumn
            t5 = New SaveItem.PublicDataTypeForColumn
            t5.ColumnName = "Okaziyon"
            t5.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("32").Tag = t5
            Me.LVData.Columns.Add("33", "شرح", 150)
            Dim t6 As SaveItem.PublicDataTypeForColumn
            t6 = New SaveItem.PublicDataTypeForColumn
            t6.ColumnName = "Description"
            t6.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("33").Tag = t6
            Me.LVData.Columns.Add("35", "تلفن1 مالك", 120)
            Dim rr As SaveItem.PublicDataTypeForColumn
            rr = New SaveItem.PublicDataTypeForColumn
            rr.ColumnName = "Tel1Persons"
            rr.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("35").Tag = rr
            Me.LVData.Columns.Add("35_1", "تلفن2 مالك", 120)
            Dim r1 As SaveItem.PublicDataTypeForColumn
            r1 = New SaveItem.PublicDataTypeForColumn
            r1.ColumnName = "Tel2Persons"
            r1.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("35_1").Tag = r1
            Me.LVData.Columns.Add("36", "موبايل مالك", 80)
            Dim r2 As SaveItem.PublicDataTypeForColumn
            r2 = New SaveItem.PublicDataTypeForColumn
            r2.ColumnName = "MobilPersons"
            r2.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("36").Tag = r2
            Me.LVData.Columns.Add("37", "فاكس مالك", 100)
            Dim r3 As SaveItem.PublicDataTypeForColumn
            r3 = New SaveItem.PublicDataTypeForColumn
            r3.ColumnName = "FaxPersons"
            r3.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("37").Tag = r3
            Me.LVData.Columns.Add("38", "آدرس مالك", 100)
            Dim r4 As SaveItem.PublicDataTypeForColumn
            r4 = New SaveItem.PublicDataTypeForColumn
            r4.ColumnName = "AddressPersons"
            r4.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("38").Tag = r4
            Me.LVData.Columns.Add("39", "وضعيت", 100)
            Dim r5 As SaveItem.PublicDataTypeForColumn
            r5 = New SaveItem.PublicDataTypeForColumn
            r5.ColumnName = "RahnEjareStatus"
            r5.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("39").Tag = r5
            Me.LVData.Columns.Add("40", "ويرايش گر", 100)
            Dim r6 As SaveItem.PublicDataTypeForColumn
            r6 = New SaveItem.PublicDataTypeForColumn
            r6.ColumnName = "UserEditor"
            r6.DataType = CssEnum.ShareCssEnum.DataType.tChar
            Me.LVData.Columns("40").Tag = r6
            ' The media column has no key and no Tag. It is the last fixed column (index 42), and
            ' the media lookup in FillLst fills it.
            Me.LVData.Columns.Add("فيلم يا تصوير", 100)
            ' Its return value is ignored. A failure simply leaves the list without facility
            ' columns, and FillLst's loop from 43 then adds no extra cells.
            CreateDynamicColumn(Me.LVData)
            ' Runs after all columns exist, so saved widths can apply to the facility columns as
            ' well.
            DesignClass.LoadWidthOFColumn(Me.LVData, Me.Name)
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
    ''' <summary>
    ''' Adds one column per row of FillDsFacility's Tables(1), with the Id as Tag and the Name as
    ''' header. FillLst passes that Tag to the facility detail lookup. It returns False on a Nothing
    ''' DataSet or any error, and columns added before an error stay.
    ''' </summary>
    Private Function CreateDynamicColumn(ByVal LV As ListView) As Boolean
        Dim prof As New ResultBack.PublicResultBackProfessional
        Try
            Dim Ds As DataSet = New LoadClass.LoadDSTable.FillDs().FillDsFacility(Me.ConnStr, "", True)
            If Ds IsNot Nothing Then
                For i As Integer = 0 To Ds.Tables(1).Rows.Count - 1
                    Dim clholder As New ColumnHeader
                    clholder.Tag = Ds.Tables(1).Rows(i).Item("Id")
                    clholder.Text = Ds.Tables(1).Rows(i).Item("Name")
                    LV.Columns.Add(clholder)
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
    ''' Inserts a new main record through InsertRahnEjareFacilityHome with every stored field copied
    ''' from Sv. The copy gets today's dates, status 9 and no editor. On success r.Obj holds the new
    ''' key; on error a message is shown and Result is False with ResultError True.
    ''' </summary>
    Public Function AddDataStatic_Copy(ByVal Sv As SaveItem.PublicRahnEjareFacilityHomeStaticSaveItem, ByVal UserName As String) As ResultBack.PublicResultBackProfessional
        Dim r As New ResultBack.PublicResultBackProfessional
        Dim Sq As New SqlCommand
        Dim Sc As New SqlConnection
        Try
            Sc.ConnectionString = ConnStr
            Sq.CommandType = CommandType.StoredProcedure
            Sq.Connection = Sc
            Sq.CommandText = "InsertRahnEjareFacilityHome"

            Sq.Parameters.Add("@Address", SqlDbType.VarChar, 200)
            Sq.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Sq.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            Sq.Parameters.Add("@IdMelkType", SqlDbType.Decimal)
            Sq.Parameters.Add("@IdTypeKarbari", SqlDbType.Decimal)
            Sq.Parameters.Add("@IdJahat", SqlDbType.Decimal)
            Sq.Parameters.Add("@IdNama", SqlDbType.Decimal)
            Sq.Parameters.Add("@IdHomeStatus", SqlDbType.Decimal)
            Sq.Parameters.Add("@Estates", SqlDbType.Decimal)
            Sq.Parameters.Add("@Units", SqlDbType.Decimal)
            Sq.Parameters.Add("@BedRooms", SqlDbType.Decimal)
            Sq.Parameters.Add("@OfStates", SqlDbType.Decimal)
            Sq.Parameters.Add("@OfUnits", SqlDbType.Decimal)
            Sq.Parameters.Add("@Area", SqlDbType.Real)
            Sq.Parameters.Add("@Infrastructure", SqlDbType.Real)
            Sq.Parameters.Add("@Basement", SqlDbType.Real)
            Sq.Parameters.Add("@Balcony", SqlDbType.Real)
            Sq.Parameters.Add("@Eslahi", SqlDbType.Real)
            Sq.Parameters.Add("@Density", SqlDbType.Real)
            Sq.Parameters.Add("@AgeMelk", SqlDbType.Decimal)
            Sq.Parameters.Add("@Yard", SqlDbType.Real)
            Sq.Parameters.Add("@YardFree", SqlDbType.Real)
            Sq.Parameters.Add("@Length", SqlDbType.Real)
            Sq.Parameters.Add("@Width", SqlDbType.Real)
            Sq.Parameters.Add("@Okaziyon", SqlDbType.Bit)
            Sq.Parameters.Add("@Sanad", SqlDbType.VarChar, 100)
            Sq.Parameters.Add("@Service", SqlDbType.Real)
            Sq.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Sq.Parameters.Add("@DateForosh", SqlDbType.DateTime)
            Sq.Parameters.Add("@PriceEjare", SqlDbType.Decimal)
            Sq.Parameters.Add("@PriceMinEjare", SqlDbType.Decimal)
            Sq.Parameters.Add("@PriceRahn", SqlDbType.Decimal)
            Sq.Parameters.Add("@PriceMinRahn", SqlDbType.Decimal)
            Sq.Parameters.Add("@MDate", SqlDbType.DateTime)
            Sq.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Sq.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Sq.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            Sq.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)


            ' Trim turns the numeric and flag values into strings before assignment. Each
            ' parameter's declared SqlDbType governs how the provider sends them.
            Sq.Parameters("@Address").Value = Trim(Sv.AddressMelk)
            Sq.Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
            Sq.Parameters("@IdStreet").Value = Trim(Sv.Street.Id)
            Sq.Parameters("@IdMelkType").Value = Trim(Sv.MelkType.Id)
            Sq.Parameters("@IdTypeKarbari").Value = Trim(Sv.Karbari.Id)
            Sq.Parameters("@IdJahat").Value = Trim(Sv.Jahat.Id)
            Sq.Parameters("@IdNama").Value = Trim(Sv.Nama.Id)
            Sq.Parameters("@IdHomeStatus").Value = Trim(Sv.HomeStatus.Id)
            Sq.Parameters("@Estates").Value = Trim(Sv.Estates)
            Sq.Parameters("@Units").Value = Trim(Sv.Units)
            Sq.Parameters("@BedRooms").Value = Trim(Sv.BedRooms)
            Sq.Parameters("@OfStates").Value = Trim(Sv.OfStates)
            Sq.Parameters("@OfUnits").Value = Trim(Sv.OfUnits)
            Sq.Parameters("@Area").Value = Trim(Sv.Area)
            Sq.Parameters("@Infrastructure").Value = Trim(Sv.Infrastructure)
            Sq.Parameters("@Basement").Value = Trim(Sv.Basement)
            Sq.Parameters("@Balcony").Value = Trim(Sv.Balcony)
            Sq.Parameters("@Eslahi").Value = Trim(Sv.Eslahi)
            Sq.Parameters("@Density").Value = Trim(Sv.Density)
            Sq.Parameters("@AgeMelk").Value = Trim(Sv.AgeMelk)
            Sq.Parameters("@Yard").Value = Trim(Sv.Yard)
            Sq.Parameters("@YardFree").Value = Trim(Sv.YardFree)
            Sq.Parameters("@Length").Value = Trim(Sv.Length)
            Sq.Parameters("@Width").Value = Trim(Sv.Width)
            Sq.Parameters("@Okaziyon").Value = Trim(Sv.Okaziyon)
            Sq.Parameters("@Sanad").Value = Trim(Sv.Sanad)
            Sq.Parameters("@Service").Value = Trim(Sv.Service)
            Sq.Parameters("@Description").Value = Trim(Sv.Desc)
            ' The operation date is copied unchanged from the source record, unlike MDate and
            ' SDate below.
            Sq.Parameters("@DateForosh").Value = Sv.DateForosh
            Sq.Parameters("@PriceEjare").Value = Trim(Sv.PriceEjare)
            Sq.Parameters("@PriceMinEjare").Value = Trim(Sv.PriceMinEjare)
            Sq.Parameters("@PriceRahn").Value = Trim(Sv.PriceRahn)
            Sq.Parameters("@PriceMinRahn").Value = Trim(Sv.PriceMinRahn)
            ' MDate is today's date without a time part, taken from its short date string. SDate
            ' is GetshamsiHistory of that same value, so both describe when the copy was made, not
            ' the original.
            Sq.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString())
            Sq.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(Sq.Parameters("@MDate").Value)
            Sq.Parameters("@UserName").Value = Me.GetSetUserName
            ' Status 9 matches the default StrSearch2 filter. A null UserEditor leaves the copy
            ' unlocked for any user.
            Sq.Parameters("@IdSaleStatus").Value = 9
            Sq.Parameters("@UserEditor").Value = DBNull.Value

            Sc.Open()
            ' The first column of the first row the procedure returns is taken as the new key.
            ' ExecuteScalar gives Nothing when no row comes back.
            r.Obj = Sq.ExecuteScalar
            r.Result = True
            r.ResultError = False
            Sc.Close()
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به رهن و اجاره ملك با شكست روبه رو گرديد.")
            r.Obj = Nothing
            r.Result = False
            r.ResultError = True
        Finally
            ' Assigned in Finally so the caller always receives r, whether the insert succeeded or
            ' failed.
            AddDataStatic_Copy = r
            If Sc.State = ConnectionState.Open Then
                Sc.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Inserts one facility link, pairing the facility and its detail value from sv with the new
    ''' record's key. The caller converts r.Obj from the static insert into the Decimal parameter.
    ''' </summary>
    Public Function AddDataDynamic_Copy(ByVal sv As SaveItem.PublicRahnEjareHomeSaveItem, ByVal IdRahnEjareFacilityHomeNew As Decimal) As ResultBack.PublicResultBackProfessional
        Dim r As New ResultBack.PublicResultBackProfessional
        Dim cmbb As New ComboBox
        Dim Sq As New SqlCommand
        Dim Sc As New SqlConnection
        Try
            Sc.ConnectionString = ConnStr
            Sq.CommandType = CommandType.StoredProcedure
            Sq.Connection = Sc

            Sq.CommandText = "InsertRahnEjareHome"
            Sq.Parameters.Add("@IdRahnEjareFacilityHome", SqlDbType.Decimal)
            Sq.Parameters.Add("@IdFacility", SqlDbType.Decimal)
            Sq.Parameters.Add("@IdFacilityDetails", SqlDbType.Decimal)
            ' Parameters are set by index, so these lines depend on the Add order just above: key,
            ' facility, then detail.
            Sq.Parameters(0).Value = IdRahnEjareFacilityHomeNew
            Sq.Parameters(1).Value = sv.IdFacility
            Sq.Parameters(2).Value = sv.IdFacilityDetails
            Sc.Open()
            Sq.ExecuteNonQuery()
            Sc.Close()
            r.Obj = Nothing
            r.Result = True
            r.ResultError = False
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به رهن و اجاره ملك با موفقيت صورت پذيرفت" & _
            " اما ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به" & _
             " اين ملك را ويرايش كنيد.")
            ' On failure the caller stops the whole copy operation after this message.
            r.Obj = Nothing
            r.Result = False
            r.ResultError = True
        Finally
            AddDataDynamic_Copy = r
            If Sc.State = ConnectionState.Open Then
                Sc.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Inserts one image or video row for the new record through InsertImageVideoRahnEjare. On
    ''' failure it shows a message and returns Result False, and the copy handler then stops.
    ''' </summary>
    Public Function AddDataPic_Copy(ByVal sv As SaveItem.FileSaveItem, ByVal IdRahnEjareFacilityHomeNew As Decimal) As ResultBack.PublicResultBackProfessional
        Dim r As New ResultBack.PublicResultBackProfessional
        Dim Sq As New SqlCommand
        Dim Sc As New SqlConnection
        Try
            Sc.ConnectionString = ConnStr
            Sq.CommandType = CommandType.StoredProcedure
            Sq.Connection = Sc
            Sq.CommandText = "InsertImageVideoRahnEjare"

            Sq.Parameters.Add("@IdRahnEjareFacilityHome", SqlDbType.Decimal)
            Sq.Parameters.Add("@Pic", SqlDbType.Image)
            Sq.Parameters.Add("@FSize", SqlDbType.VarChar, 50)
            Sq.Parameters.Add("@FileType", SqlDbType.VarChar, 10)
            Sq.Parameters.Add("@MCDate", SqlDbType.DateTime)
            Sq.Parameters.Add("@Description", SqlDbType.VarChar, 500)
            Sq.Parameters.Add("@Name", SqlDbType.VarChar, 255)
            Sq.Parameters.Add("@MDate", SqlDbType.DateTime)
            Sq.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Sq.Parameters.Add("@UserName", SqlDbType.NVarChar, 50)

            Sq.Parameters("@IdRahnEjareFacilityHome").Value = IdRahnEjareFacilityHomeNew
            ' The stored bytes, size, type, MCDate, description and name are copied from the
            ' source; only MDate, SDate and UserName are new for the copy.
            Sq.Parameters("@Pic").Value = sv.PIC
            Sq.Parameters("@FSize").Value = sv.FSize
            Sq.Parameters("@FileType").Value = sv.FileType
            Sq.Parameters("@MCDate").Value = sv.MCDate
            Sq.Parameters("@Description").Value = Trim(sv.Description)
            Sq.Parameters("@Name").Value = Trim(sv.Name)
            ' Same date handling as AddDataStatic_Copy: today's short date, then the converted
            ' form of it in SDate.
            Sq.Parameters("@MDate").Value = Date.Now.ToShortDateString()
            Sq.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(Sq.Parameters("@MDate").Value)
            Sq.Parameters("@UserName").Value = Me.GetSetUserName
            Sc.Open()
            Sq.ExecuteNonQuery()
            Sc.Close()
            r.Obj = Nothing
            r.Result = True
            r.ResultError = False
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به امكانات" & _
            " ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            r.Obj = Nothing
            r.Result = False
            r.ResultError = True
        Finally
            AddDataPic_Copy = r
            If Sc.State = ConnectionState.Open Then
                Sc.Close()
            End If
        End Try
    End Function

#Region "Work By QuickSearch Form2"
    ''' <summary>
    ''' Creates the quick-search window once with the rent-and-mortgage search modes, StrSearch2 as
    ''' extra filter, the connection string, this form as parent and the list's columns with their
    ''' Tags. Later calls reuse that instance.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.ctRahnEjareFacilityQuick
            FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.ctRahnEjare
            FrmQuickSearch.SetConnStr = Me.ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = Me.LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' Showing a form that was closed and disposed throws. In that case a fresh window is
            ' built with the same settings and shown instead.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = Me.ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.ctRahnEjareFacilityQuick
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.ctRahnEjare
                FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = Me.LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Disposes the window if one was created. The field still refers to it afterwards, so a later
    ''' ShowFrmQuickSearch goes through its catch path and builds a new one.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Opens the report designer modally with this form as parent, the form title as first
    ''' description, the current user and the list control. It uses free-design mode without sums.
    ''' Errors show a message.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(sender As System.Object, e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim f As New FrmManageDesignReport
            f.GetSetParentObject = Me
            f.TopMost = Me.TopMost
            f.GozareshDesc1 = Me.Text
            f.GozareshDesc2 = ""
            f.GetSetUserName = Me.GetSetUserName
            f.GetSetParentObject = Me
            f.GetSetLst = Me.LVData
            f.CreateSumOfValue = False
            f.FormModel = FrmManageDesignReport.Model.FreeDesign
            f.ParentName = Me.Name
            f.ShowDialog()
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' Resets the cursor after the designer closes or fails, whatever the designer changed it
        ' to.
        Me.Cursor = Cursors.Default
    End Sub
End Class
