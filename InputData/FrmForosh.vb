Imports System.Windows.Forms.ListView
''' <summary>
''' Lists the records of ViewAllFacility_FacilityHome_WithDetail in LVData and lets the user search,
''' add, edit, copy and delete them. It has a fixed set of columns plus one column per facility row.
''' The UserEditor column of each record acts as an edit lock: a NULL value means the record is
''' free. A user name means that user holds the record, and edit, copy and delete go through
''' ActiveUserEditor before they touch it.
''' </summary>
Public Class FrmForosh
#Region "Variable"
    ''' <summary>
    ''' Filled from the application configuration in the Load handler. FillLst, the copy functions,
    ''' the delete function and the lock update all read this field, so no database work here
    ''' succeeds before Load has run.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' When True, Load writes the current user into the UserEditor of GetSetSV's record and
    ''' FormClosing writes DBNull back. The record therefore stays marked as held for exactly as
    ''' long as this form is open.
    ''' </summary>
    Private Sho As Boolean = False
    ''' <summary>
    ''' User filter text, normally set from the search form's Tag. FillDs passes it to
    ''' JoinStrQueryToghether together with StrSearch2 and the connector "And".
    ''' </summary>
    Private StrSearch As String = ""
    ''' <summary>
    ''' Third filter fragment given to FillDs. It is joined onto the combined StrSearch and
    ''' StrSearch2 condition with the connector "OR".
    ''' </summary>
    Private StrSearchId As String = ""
    ''' <summary>
    ''' Base condition that limits the list to sale statuses 1, 3 and 4. Clearing the search leaves
    ''' it in force, and it is also handed to the quick-search form as its extra condition.
    ''' </summary>
    Private StrSearch2 As String = "IdSaleStatus=1 or IdSaleStatus=3 or IdSaleStatus=4"
    Public ArrayOfDynamic As New ArrayList
    ''' <summary>
    ''' Scratch record that ActiveUserEditor overwrites with the Id and UserEditor of the record it
    ''' last checked. The "being edited by" messages read its UserEditor right after a failed check,
    ''' so the check must run first.
    ''' </summary>
    Private Svitem As New RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem
    ''' <summary>
    ''' Record supplied by the caller. Load and FormClosing lock and unlock it when Sho is True, and
    ''' FillLst preselects the list row whose Id equals its Id.
    ''' </summary>
    Private SVFacilityHomeStatic As New RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem
    ''' <summary>
    ''' When True the form acts as a picker: Enter or a double-click on the list stores the
    ''' selection in Tag and closes the form.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Private UserName As String = ""
    ''' <summary>
    ''' Menu key passed to the permission lookup in the context-menu handler and to the report form.
    ''' </summary>
    Private MenuName As String = "MenuItem0131"
    ''' <summary>
    ''' Passed unchanged to the new-record and edit forms.
    ''' </summary>
    Private NewSalId As String = "1386"
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Single quick-search window kept across clicks, so repeated opens reuse one instance instead
    ''' of stacking new ones; see ShowFrmQuickSearch.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
#End Region
#Region "Get Set"
    ''' <summary>
    ''' The same object drives the lock taken in Load, its release in FormClosing and the
    ''' preselection in FillLst, so the caller must set it before the form is shown.
    ''' </summary>
    Public Property GetSetSV() As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem
        Get
            Return SVFacilityHomeStatic
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem)
            SVFacilityHomeStatic = value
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
    Public Property GetSetStrSearchId() As String
        Get
            Return StrSearchId
        End Get
        Set(ByVal Value As String)
            StrSearchId = Value
        End Set
    End Property
    ''' <summary>
    ''' Read only by the Enter and double-click handlers; the Cancel button and its menu item close
    ''' with the selection whether this is set or not.
    ''' </summary>
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal Value As Boolean)
            DoubleClickOrEnter = Value
        End Set
    End Property
    ''' <summary>
    ''' Enter with nothing selected still closes the form, but Tag is Nothing, so the caller can
    ''' tell that no row was chosen.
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
    ''' Same result as pressing Enter in KeyDown: the selection, or Nothing, goes into Tag and the
    ''' form closes.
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
    ''' Unlike the search-string properties, the setters of this property, GetSetUserName and
    ''' GetSetNewSalId trim their value, so surrounding blanks never reach the permission lookup or
    ''' the database.
    ''' </summary>
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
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
#End Region
#Region "Form Event"
    ''' <summary>
    ''' Order matters here. The connection string comes first, then the columns, because FillLst
    ''' expects the facility columns to start at index 44. The saved layout and the data follow, and
    ''' the record lock is taken only after the list is loaded.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "مديريت فروش ملك")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        ' Runs after CreateColumn so that the saved state is applied to the complete column set,
        ' dynamic columns included.
        RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSearch, GetSetStrSearch2)
        If Sho = True Then
            UpdateUserEditorForFacilityHome(GetSetSV.Id, GetSetUserName)
        End If

    End Sub
    ''' <summary>
    ''' Writes UserEditor for GetSetSV's record through the UpdateUserEditorForFacilityHome
    ''' procedure. A user name takes the lock and DBNull releases it. A failure only shows an error
    ''' dialog, so opening or closing the form goes on even when the lock could not be written.
    ''' </summary>
    Private Function UpdateUserEditorForFacilityHome(ByVal Id As String, ByVal UserEditor As Object) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim cnn As New SqlClient.SqlConnection
        Try
            cnn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = cnn
            cnn.Open()

            cmd.CommandText = "UpdateUserEditorForFacilityHome"

            cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)


            ' The trimmed Id string is converted to the declared Decimal type when the command
            ' runs; an unconvertible value throws there and lands in the Catch.
            cmd.Parameters("@Id").Value = Trim(GetSetSV.Id)
            cmd.Parameters("@UserEditor").Value = UserEditor

            cmd.ExecuteNonQuery()

            cnn.Close()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Closes the connection only when an exception left it open after Open succeeded; the
            ' normal path has already closed it.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Releases the lock taken in Load before the form goes away, then stores the current column
    ''' widths under this form's Name for LoadWidthOFColumn to restore next time.
    ''' </summary>
    Private Sub FrmForosh_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Sho = True Then
            UpdateUserEditorForFacilityHome(GetSetSV.Id, DBNull.Value)
        End If
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub
#End Region
#Region "Fill"
    ''' <summary>
    ''' Loads the filtered rows and rebuilds the list. When FillDs fails it returns Nothing, FillLst
    ''' then throws inside its own Try, and the result is False.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Dim Dst As DataSet = FillDs(ConnStr, StrSearch, StrSearch2, GetSetStrSearchId)
        Return FillLst(Dst)
    End Function
    ''' <summary>
    ''' Builds a WHERE clause from three filter fragments and reads the matching rows into a
    ''' DataSet. Any error shows a dialog and yields Nothing instead of an exception.
    ''' </summary>
    Public Function FillDs(ByVal ConnStr As String, ByVal StrSe As String, ByVal StrSe2 As String, ByVal StrSeId As String) As DataSet
        Dim Ds As DataSet = New DataSet
        Dim dt As DataTable = New DataTable
        Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter
        Dim Com As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Try

            Cnn.ConnectionString = ConnStr
            ' StrSe and StrSe2 are joined with "And", and that result is joined with the id
            ' fragment using "OR". For example, a search text plus the default StrSearch2 both end
            ' up inside one condition.
            Dim StrSearch2 As String = RequireClass.OtherClass.JoinStrQueryToghether(StrSe, StrSe2, "And")
            Dim MyStrSearch As String = RequireClass.OtherClass.JoinStrQueryToghether(StrSearch2, StrSeId, "OR")
            ' With all three fragments empty, the query has no WHERE clause and returns every row
            ' of the view.
            If MyStrSearch <> "" Then
                MyStrSearch = " Where  " & MyStrSearch & ""
            End If

            ' Every column that FillLst or ActiveUserEditor reads by name must appear in this
            ' list, or the row lookup throws and the caller's Catch takes over.
            Dim CmdText As String = "Select Distinct " & _
                  " Id, " & _
                  "IdPersons, " & _
                  "NPersons, " & _
                  "FPersons, " & _
                  "Tel1Persons, " & _
                  "Tel2Persons, " & _
                  "FaxPersons, " & _
                  "MobilPersons, " & _
                  "AddressPersons, " & _
                  "Address, " & _
                  "IdMantaghe, " & _
                  "Mantaghe, " & _
                  "IdMelkType, " & _
                  "MelkType, " & _
                  "IdTypeKarbari, " & _
                  "TypeKarbari, " & _
                  "IdJahat, " & _
                  "Jahat, " & _
                  "IdNama, " & _
                  "Nama, " & _
                  "IdHomeStatus, " & _
                  "HomeStatus, " & _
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
                  "Okaziyon, " & _
                  "Vam, " & _
                  "Sanad, " & _
                    "Service, " & _
                  "Description, " & _
                  "DateForosh, " & _
                     "MetrPrice, " & _
                   "MetrMinPrice, " & _
                    "Price, " & _
                    "PriceMin, " & _
                  "MDate, " & _
                  "SDate, " & _
                  "UserName, " & _
                  "IdSaleStatus, " & _
                  "UserEditor, " & _
                  "SaleStatus,IdStreet,Street,IdBolvar,Bolvar,IdShahr,Shahr,IdOstan,Ostan " & _
                  "from ViewAllFacility_FacilityHome_WithDetail " & MyStrSearch & " "
            Com.CommandText = CmdText
            ' An unnamed empty table is added first, so Fill creates its result table as a second
            ' table. That is why FillLst, ActiveUserEditor and CreateDynamicColumn all read
            ' Tables(1) and never Tables(0).
            Ds.Tables.Add(dt)
            da.SelectCommand = Com
            Com.Connection = Cnn
            Cnn.Open()
            da.Fill(Ds)
            Cnn.Close()
            Return Ds
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            Return Nothing
        Finally
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds LVData from Tables(1). Each row becomes a PublicFacilityHomeStaticSaveItem stored
    ''' in the item's Tag and a ListViewItem whose sub-items follow the column order created in
    ''' CreateColumn. Any exception, including a Nothing dataset, returns False.
    ''' </summary>
    Public Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            Dim item As ListViewItem
            ' Clearing happens before the loop, so an error part-way leaves only the rows added so
            ' far.
            LVData.Items.Clear()

            Dim rowSelected As Boolean = False
            For I = 0 To ds.Tables(1).Rows.Count - 1
                Dim sv As New RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem
                sv.Id = ds.Tables(1).Rows(I)("Id")
                sv.Persons.Id = ds.Tables(1).Rows(I)("IdPersons")
                sv.Persons.Name = ds.Tables(1).Rows(I)("NPersons")
                sv.Persons.Family = ds.Tables(1).Rows(I)("FPersons")
                sv.Persons.TelNumber1 = ds.Tables(1).Rows(I)("Tel1Persons")
                sv.Persons.TelNumber2 = ds.Tables(1).Rows(I)("Tel2Persons")
                sv.Persons.FaxNumber = ds.Tables(1).Rows(I)("FaxPersons")
                sv.Persons.Mobil = ds.Tables(1).Rows(I)("MobilPersons")
                sv.Persons.Address = ds.Tables(1).Rows(I)("AddressPersons")
                ' Full owner name built as "Name Family", with one space between the two parts.
                sv.Persons.FN_LN = sv.Persons.Name & " " & sv.Persons.Family
                sv.AddressMelk = ds.Tables(1).Rows(I)("Address")
                sv.Street.Id = ds.Tables(1).Rows(I)("IdStreet")
                sv.Street.Name = ds.Tables(1).Rows(I)("Street")

                sv.Street.Bolvar.Id = ds.Tables(1).Rows(I)("IdBolvar")
                sv.Street.Bolvar.Name = ds.Tables(1).Rows(I)("Bolvar")

                sv.Street.Bolvar.Mantaghe.Id = ds.Tables(1).Rows(I)("IdMantaghe")
                sv.Street.Bolvar.Mantaghe.Name = ds.Tables(1).Rows(I)("Mantaghe")


                sv.Street.Bolvar.Mantaghe.Shahr.Id = ds.Tables(1).Rows(I)("IdShahr")
                sv.Street.Bolvar.Mantaghe.Shahr.Name = ds.Tables(1).Rows(I)("Shahr")

                sv.Street.Bolvar.Mantaghe.Shahr.Ostan.Name = ds.Tables(1).Rows(I)("Ostan")

                ' Location path shown in the Mantaghe column, from widest to narrowest: for
                ' example Ostan "A", Shahr "B", Mantaghe "C", Bolvar "D" and Street "E" give
                ' "A/B/C/D/E".
                sv.NameMantaghe = sv.Street.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & sv.Street.Bolvar.Mantaghe.Shahr.Name & "/" & sv.Street.Bolvar.Mantaghe.Name & "/" & sv.Street.Bolvar.Name & "/" & sv.Street.Name
                sv.MelkType.Id = ds.Tables(1).Rows(I)("IdMelkType")
                sv.MelkType.Name = ds.Tables(1).Rows(I)("MelkType")
                sv.Estates = ds.Tables(1).Rows(I)("Estates")
                sv.Units = ds.Tables(1).Rows(I)("Units")
                sv.OfUnits = ds.Tables(1).Rows(I)("OfUnits")
                sv.OfStates = ds.Tables(1).Rows(I)("OfStates")
                sv.BedRooms = ds.Tables(1).Rows(I)("BedRooms")
                sv.AgeMelk = ds.Tables(1).Rows(I)("AgeMelk")
                sv.Density = ds.Tables(1).Rows(I)("Density")
                sv.Area = ds.Tables(1).Rows(I)("Area")
                sv.Infrastructure = ds.Tables(1).Rows(I)("Infrastructure")
                sv.Length = ds.Tables(1).Rows(I)("Length")
                sv.Width = ds.Tables(1).Rows(I)("Width")
                sv.Basement = ds.Tables(1).Rows(I)("Basement")
                sv.Balcony = ds.Tables(1).Rows(I)("Balcony")
                sv.Eslahi = ds.Tables(1).Rows(I)("Eslahi")
                sv.Yard = ds.Tables(1).Rows(I)("Yard")
                sv.YardFree = ds.Tables(1).Rows(I)("YardFree")
                sv.Service = ds.Tables(1).Rows(I)("Service")
                sv.Sanad = ds.Tables(1).Rows(I)("Sanad")
                sv.Vam = ds.Tables(1).Rows(I)("Vam")
                sv.Desc = ds.Tables(1).Rows(I)("Description")
                sv.DateForosh = ds.Tables(1).Rows(I)("DateForosh")
                sv.MetrPrice = ds.Tables(1).Rows(I)("MetrPrice")
                sv.Price = ds.Tables(1).Rows(I)("Price")
                sv.MetrMinPrice = ds.Tables(1).Rows(I)("MetrMinPrice")
                sv.PriceMin = ds.Tables(1).Rows(I)("PriceMin")
                sv.Karbari.Id = ds.Tables(1).Rows(I)("IdTypeKarbari")
                sv.Karbari.Name = ds.Tables(1).Rows(I)("TypeKarbari")
                sv.Nama.Id = ds.Tables(1).Rows(I)("IdNama")
                sv.Nama.Name = ds.Tables(1).Rows(I)("Nama")
                sv.Jahat.Id = ds.Tables(1).Rows(I)("IdJahat")
                sv.Jahat.Name = ds.Tables(1).Rows(I)("Jahat")
                sv.HomeStatus.Id = ds.Tables(1).Rows(I)("IdHomeStatus")
                sv.HomeStatus.Name = ds.Tables(1).Rows(I)("HomeStatus")
                sv.Okaziyon = ds.Tables(1).Rows(I)("Okaziyon")
                sv.SaleStatus.Id = ds.Tables(1).Rows(I)("IdSaleStatus")
                sv.SaleStatus.Name = ds.Tables(1).Rows(I)("SaleStatus")


                ' A NULL UserEditor means no user holds the record; it is kept as DBNull so the
                ' later check can tell a free record from one held by a user.
                If IsDBNull(ds.Tables(1).Rows(I)("UserEditor")) Then
                    sv.UserEditor = DBNull.Value
                Else
                    sv.UserEditor = ds.Tables(1).Rows(I)("UserEditor")
                End If
                ' Combined phone text. Tel1 "111" with an empty Tel2 gives "111"; an empty Tel1
                ' with Tel2 "222" gives "222"; both filled give "111,222". Two empty numbers give
                ' an empty string through the first branch.
                If sv.Persons.TelNumber1 = "" Then
                    sv.Tel = sv.Persons.TelNumber2
                ElseIf sv.Persons.TelNumber2 = "" Then
                    sv.Tel = sv.Persons.TelNumber1
                ElseIf sv.Persons.TelNumber1 <> "" And sv.Persons.TelNumber2 <> "" Then
                    sv.Tel = sv.Persons.TelNumber1 & "," & sv.Persons.TelNumber2
                End If
                item = New ListViewItem
                ' Row number zero-padded to the number of digits in the row count. With 120 rows
                ' the format is "{0:D3}", so the seventh row shows "007"; with 9 rows it is "D1"
                ' and the same row shows "7".
                item.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", I + 1)
                ' The sale date is shown in the form returned by GetshamsiHistory rather than as
                ' the raw DateTime.
                item.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(sv.DateForosh))
                item.SubItems.Add(sv.Persons.Name)
                item.SubItems.Add(sv.Persons.Family)
                item.SubItems.Add(sv.AddressMelk)
                item.SubItems.Add(sv.NameMantaghe)
                item.SubItems.Add(sv.MelkType.Name)
                item.SubItems.Add(CStr(sv.MetrPrice))
                item.SubItems.Add(CStr(sv.Price))
                item.SubItems.Add(CStr(sv.MetrMinPrice))
                item.SubItems.Add(CStr(sv.PriceMin))
                item.SubItems.Add(CStr(sv.Estates))
                item.SubItems.Add(CStr(sv.Units))
                item.SubItems.Add(CStr(sv.OfUnits))
                item.SubItems.Add(CStr(sv.OfStates))
                item.SubItems.Add(CStr(sv.BedRooms))
                item.SubItems.Add(CStr(sv.AgeMelk))
                item.SubItems.Add(CStr(sv.Density))
                item.SubItems.Add(CStr(sv.Area))
                item.SubItems.Add(CStr(sv.Infrastructure))
                item.SubItems.Add(CStr(sv.Length))
                item.SubItems.Add(CStr(sv.Width))
                item.SubItems.Add(CStr(sv.Basement))
                item.SubItems.Add(CStr(sv.Balcony))
                item.SubItems.Add(CStr(sv.Eslahi))
                item.SubItems.Add(CStr(sv.Yard))
                item.SubItems.Add(CStr(sv.YardFree))
                item.SubItems.Add(sv.Karbari.Name)
                item.SubItems.Add(sv.Jahat.Name)
                item.SubItems.Add(CStr(sv.Service))
                item.SubItems.Add(sv.Nama.Name)
                item.SubItems.Add(sv.HomeStatus.Name)
                item.SubItems.Add(sv.Sanad)
                item.SubItems.Add(CStr(sv.Vam))
                ' The Okaziyon flag is shown as one of two fixed words instead of True or False.
                If sv.Okaziyon = True Then
                    item.SubItems.Add("هست")
                Else
                    item.SubItems.Add("نيست")
                End If
                item.SubItems.Add(sv.Desc)
                item.SubItems.Add(sv.Persons.TelNumber1)
                item.SubItems.Add(sv.Persons.TelNumber2)
                item.SubItems.Add(sv.Persons.Mobil)
                item.SubItems.Add(sv.Persons.FaxNumber)
                item.SubItems.Add(sv.Persons.Address)

                item.SubItems.Add(sv.SaleStatus.Name)
                ' Free records get an empty cell, so the editor column always has a sub-item and
                ' the columns after it stay aligned.
                If sv.UserEditor IsNot DBNull.Value Then
                    item.SubItems.Add(sv.UserEditor)
                Else
                    item.SubItems.Add("")
                End If

                ' Media column, index 43: one FindImageVideoForOneHome lookup per row, using the
                ' form's ConnStr field rather than the RefreshData argument.
                item.SubItems.Add(New RequireClass.FindItem().FindImageVideoForOneHome(ConnStr, sv.Id))
                ' Index 44 is the first column added by CreateDynamicColumn, and each such
                ' column's Tag holds a facility Id. The cost is one lookup per row per facility
                ' column: for example, 50 rows and 10 facility columns mean 500 lookups plus 50
                ' media lookups.
                For J = 44 To LVData.Columns.Count - 1
                    item.SubItems.Add(New RequireClass.FindItem().FindFacilityDetailsForOneHome(ConnStr, LVData.Columns(J).Tag, sv.Id))
                Next
                item.StateImageIndex = 0
                ' Edit, copy and delete read Tag.Id from here, so the Tag must stay the save item
                ' built above.
                item.Tag = sv
                item.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                item.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(item)
                ' Only the first row whose Id matches GetSetSV.Id is selected; rowSelected stops
                ' later matches from adding a second selection.
                If Not GetSetSV Is Nothing And rowSelected = False Then
                    If GetSetSV.Id = sv.Id Then
                        item.Selected = True
                        rowSelected = True
                    End If
                End If
            Next
            ' When the record from GetSetSV is not in the result, the first row is selected so the
            ' list never opens with an empty selection while it has rows.
            If rowSelected = False Then

                If LVData.Items.Count > 0 Then
                    LVData.Items.Item(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region "Create&Fill Lst"

    ''' <summary>
    ''' Clears only the user search; StrSearch2 and StrSearchId still apply to the reload.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(ConnStr, GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' Opens one modal edit form per selected row, in turn. Each row is checked with
    ''' ActiveUserEditor just before its form would show, so a row held by another user is skipped
    ''' with a message and the loop goes on.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For J = 0 To LVData.SelectedItems.Count - 1
            Dim frm As New FrmEditForosh
            frm.GetSetUserName = GetSetUserName
            frm.GetSetNewSalId = GetSetNewSalId
            frm.GetSetRadif = LVData.SelectedItems.Item(J).Text
            frm.GetSetProperties = LVData.SelectedItems.Item(J).Tag
            frm.GetSetItem = LVData.SelectedItems.Item(J)
            If ActiveUserEditor(ConnStr, LVData.SelectedItems.Item(J).Tag.Id, GetSetUserName) = True Then
                frm.ShowDialog()
            Else
                ' Svitem.UserEditor was filled by the ActiveUserEditor call just above, so the
                ' message names the user who currently holds the row.
                DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems.Item(J).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
            End If
            ' Disposed on both branches, including when the dialog never opened because the row
            ' was held.
            frm.Dispose()
        Next
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim F2 As New FrmNewForosh
        F2.GetSetUserName = GetSetUserName
        F2.GetSetNewSalId = GetSetNewSalId
        F2.GetSetNewSalId = GetSetNewSalId
        ' The new-record form receives the list view itself, and this handler does not reload the
        ' list after the dialog closes.
        F2.GetSetLst = LVData
        F2.ShowDialog()
    End Sub

    ''' <summary>
    ''' Also bound to BtnCancle. It returns the current selection in Tag and closes no matter what
    ''' DoubleClickOrEnter holds.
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
        ' The list is reloaded after the question whether or not the user confirmed, so the view
        ' always reflects the database afterwards.
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(ConnStr, GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' The search form returns its filter in Tag. Closing it without a result sets Tag to Nothing,
    ''' which clears the user filter rather than keeping the old one.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim frm As New FrmSearchForosh
        frm.ShowDialog()
        If frm.Tag IsNot Nothing Then
            GetSetStrSearch = CStr(frm.Tag)
        Else
            GetSetStrSearch = ""
        End If
        RefreshData(ConnStr, GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' The report form builds its data from LVData as currently shown, so the active filters and
    ''' column layout carry into the report.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FrmRep As New DynamicReport.FrmReportSelectData

        FrmRep.GetSetUserName = GetSetUserName
        FrmRep.GetSetMenuName = GetSetMenuName

        FrmRep.SetGetDataListStyle = LVData
        FrmRep.ShowDialog()
    End Sub
    ''' <summary>
    ''' Duplicates each selected record as a new record, then copies its facility rows and its image
    ''' or video rows under the new Id. Records are processed in selection order, and the first
    ''' failure ends the whole operation.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If DialogDescription.Show.QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = Windows.Forms.DialogResult.OK Then
            Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional
            For J = 0 To LVData.SelectedItems.Count - 1
                ' The lock is checked for every row; a row held by another user stops the whole
                ' copy at the Else branch below.
                If ActiveUserEditor(ConnStr, LVData.SelectedItems.Item(J).Tag.Id, GetSetUserName) = True Then
                    Dim Svi As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem = LVData.SelectedItems.Item(J).Tag
                    ' On success Rb.Obj holds the value returned by InsertFacilityHome, which is
                    ' used as the new record's Id for the copies below.
                    Rb = AddDataStatic_Copy(Svi, GetSetUserName)
                    If Rb.Result = True And Rb.ResultError = False Then
                        Dim ForoshHomeArray As ArrayList = New RequireClass.FindItem().FindForoshHome(ConnStr, Svi.Id)

                        For [iF] = 0 To ForoshHomeArray.Count - 1
                            Dim ResultDynamic As RequireClass.ResultBack.PublicResultBackProfessional = AddDataDynamic_Copy(ForoshHomeArray([iF]), Rb.Obj, GetSetUserName)
                            If ResultDynamic.Result = True And ResultDynamic.ResultError = False Then
                            Else
                                ' Leaving here skips the remaining rows, the reload and the
                                ' success message. Records and detail rows inserted before the
                                ' failure stay in the database.
                                Exit Sub
                            End If
                        Next
                        ' Image and video rows are copied only after every facility row of this
                        ' record has been inserted.
                        Dim PicArr As ArrayList = New RequireClass.FindItem().FindImageVideo(ConnStr, Svi.Id)

                        For IP = 0 To PicArr.Count - 1
                            Dim SVFp As RequireClass.ResultBack.PublicResultBackProfessional = AddDataPic_Copy(PicArr(IP), Rb.Obj, GetSetUserName)
                            If SVFp.Result = True And SVFp.ResultError = False Then
                            Else
                                Exit Sub
                            End If
                        Next
                    Else
                        Exit Sub
                    End If
                Else
                    ' Unlike the edit handler, a held row here ends the operation at once instead
                    ' of moving on to the next selected row.
                    DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems.Item(J).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    Exit Sub
                End If
            Next
            ' The reload shows the new copies, because AddDataStatic_Copy gives them sale status
            ' 1, which the default StrSearch2 filter includes.
            RefreshData(ConnStr, GetSetStrSearch, GetSetStrSearch2)
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If

    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub


    ''' <summary>
    ''' Deletes each selected record through ExcuteDelData and collects failures into two texts: S
    ''' lists the failed row numbers and Str adds each reason. Both are shown in one dialog at the
    ''' end instead of one per row.
    ''' </summary>
    Public Sub DelData()
        Dim S As String = ""
        Dim Str As String = ""
        For J = 0 To LVData.SelectedItems.Count - 1
            ' ExcuteDelData runs its own lock check, so a record held by another user is reported
            ' as a failure here.
            Dim Rb As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems.Item(J).Tag.Id)
            If Rb.Result = False Then
                S = S & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems.Item(J).Text & " وجود ندارد." & vbCrLf
                Str = Str & _
                    "رديف " & LVData.SelectedItems.Item(J).Text & " :" & Rb.Description & vbCrLf
            End If
        Next
        ' The dialog appears only when at least one row failed; success produces no message here.
        If S <> "" Then
            DialogDescription.Show.ErrorMsgBox(Str, True, S)
        End If
    End Sub

    ''' <summary>
    ''' Deletes one record through the DeleteFacilityHome procedure if ActiveUserEditor allows it. A
    ''' record held by another user gives Result False with no Description, while an exception gives
    ''' Result False with the exception message.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim Rb As RequireClass.ResultBack.PublicResultBack = New RequireClass.ResultBack.PublicResultBack
        Dim Cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Try
            If ActiveUserEditor(ConnStr, Id, GetSetUserName) = True Then
                Cnn.ConnectionString = ConnStr
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Connection = Cnn
                Cmd.CommandText = "DeleteFacilityHome"
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                Cmd.Parameters("@Id").Value = Id
                Cnn.Open()
                Cmd.ExecuteNonQuery()
                Cnn.Close()
                Rb.Result = True
            Else
                Rb.Result = False
            End If
        Catch ex As Exception
            Rb.Description = ex.Message
            Rb.Result = False
        Finally
            ' Assigning the return value in Finally makes the function return Rb on every path,
            ' whether the delete succeeded, was refused or threw.
            ExcuteDelData = Rb
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Re-reads one record and returns True when its UserEditor is NULL or equals UserName after
    ''' trimming both. It also leaves that record's Id and UserEditor in Svitem for the callers'
    ''' messages.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal ConnStr As String, ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim ds As New DataSet
            ' Only the id condition is passed, with StrSe2 and StrSeId empty, so the default
            ' sale-status filter does not apply and records in any status can be checked. Single
            ' quotes in the id are doubled so that it stays inside the quoted literal.
            ds = FillDs(ConnStr, " Id='" & Replace(Id, "'", "''") & "' ", "", "")
            ' When no row matches, for example because the record was deleted meanwhile, Rows(0)
            ' throws and the Catch returns False.
            Svitem.Id = ds.Tables(1).Rows(0)("Id")
            If IsDBNull(ds.Tables(1).Rows(0)("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = ds.Tables(1).Rows(0)("UserEditor")
            End If
            ' A free record may be taken by anyone, so the function returns True without comparing
            ' names.
            If IsDBNull(Svitem.UserEditor) Then
                ActiveUserEditor = True
                Exit Function
            End If
            ' Both sides are trimmed, so "ali " and "ali" count as the same user, while any other
            ' name means the record is held by someone else.
            If Trim(Svitem.UserEditor) = Trim(UserName) Then
                ActiveUserEditor = True
            Else
                ActiveUserEditor = False
            End If
        Catch ex As Exception
            ' On any error Svitem.UserEditor is cleared and the result is False. If FillDs itself
            ' failed, the user sees its dialog first and then this one.
            Svitem.UserEditor = DBNull.Value
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بررسي وضعيت ويرايش ركورد با شكست روبه رو گرديد.")
            ActiveUserEditor = False

        End Try
    End Function
    ''' <summary>
    ''' When True, the context menu disables new, delete, edit and copy every time it opens; the
    ''' other menu items keep working.
    ''' </summary>
    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal Value As Boolean)
            RDOF = Value
        End Set
    End Property
    ''' <summary>
    ''' Recomputed on every opening, so the item states follow the current selection and the current
    ''' ReadOnlyForm value.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
            Me.ToolStripMenuItem8.Enabled = False
        Else
            Dim obj As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions()
            If LVData.SelectedItems.Count > 0 Then
                Me.ToolStripMenuItem4.Enabled = True
                Me.ToolStripMenuItem3.Enabled = True
                Me.ToolStripMenuItem8.Enabled = True
                ' Edit, delete and copy are enabled first, and the permission call then sets the
                ' new, edit and delete items for this user and menu. Copy, item 8, is not passed
                ' to it, so with a selection it stays enabled.
                obj.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4)
            Else
                ' With no selection only the new item goes through the permission check. The three
                ' row actions are then switched off, whatever permission they would have.
                obj.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Nothing, Nothing)
                Me.ToolStripMenuItem4.Enabled = False
                Me.ToolStripMenuItem3.Enabled = False
                Me.ToolStripMenuItem8.Enabled = False
            End If
        End If
    End Sub
#End Region
#Region "CreateColumn"
    ''' <summary>
    ''' Rebuilds the LVData columns. The order in which they are added must match the order of the
    ''' sub-items in FillLst, because the two are paired only by position. Keys are labels, not
    ''' positions: key "34" is the second column.
    ''' </summary>
    Private Sub CreateColumn()

        Try
            With Me.LVData
                .Columns.Clear()


                ' Row-number column; its Tag is Nothing because it has no matching field in the
                ' view.
                .Columns.Add("0", "رديف", 60)
                .Columns("0").Tag = Nothing
                .Columns.Add("34", "تاريخ عمليات", 80)
                ' Each Tag pairs a column with a view column name and a data type. Components that
                ' receive LVData or its Columns, such as the quick search and the report forms,
                ' get these Tags together with the columns.
                Dim PersonsIdForosh As New RequireClass.SaveItem.PublicDataTypeForColumn
                PersonsIdForosh.ColumnName = "DateForosh"
                PersonsIdForosh.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Date
                .Columns("34").Tag = PersonsIdForosh

                Dim PersonsFName As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("1", "نام مالك", 150)
                PersonsFName.ColumnName = "NPersons"
                PersonsFName.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("1").Tag = PersonsFName


                Dim PersonsLName As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("1_1", "نام خانوادگي مالك", 150)
                PersonsLName.ColumnName = "FPersons"
                PersonsLName.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("1_1").Tag = PersonsLName


                Dim FacilityHomeAddress As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("2", "آدرس ملك", 200)
                FacilityHomeAddress.ColumnName = "Address"
                FacilityHomeAddress.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("2").Tag = FacilityHomeAddress


                Dim Mantaghe As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("3", "منطقه", 100)
                Mantaghe.ColumnName = "Mantaghe"
                Mantaghe.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("3").Tag = Mantaghe


                Dim MelkType As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("4", "نوع ملك", 100)
                MelkType.ColumnName = "MelkType"
                MelkType.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("4").Tag = MelkType

                Dim MetrPrice As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("5", "مبلغ فروش هر متر", 100)
                MetrPrice.ColumnName = "MetrPrice"
                ' The Money type is also used for counts and sizes below, such as floors, rooms
                ' and area, not only for prices.
                MetrPrice.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("5").Tag = MetrPrice

                Dim Price As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("6", "مبلغ كل فروش", 100)
                Price.ColumnName = "Price"
                Price.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("6").Tag = Price

                Dim MetrMinPrice As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("7", "حداقل مبلغ فروش هر متر", 150)
                MetrMinPrice.ColumnName = "MetrMinPrice"
                MetrMinPrice.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("7").Tag = MetrMinPrice

                Dim MinPrice As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("8", "حداقل مبلغ كل فروش", 120)
                MinPrice.ColumnName = "PriceMin"
                MinPrice.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("8").Tag = MinPrice


                Dim Estates As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("9", "تعداد طبقات", 75)
                Estates.ColumnName = "Estates"
                Estates.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("9").Tag = Estates


                Dim Units As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("10", "تعدادكل واحدها", 95)
                Units.ColumnName = "Units"
                Units.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("10").Tag = Units

                Dim OfUnits As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("11", "واحد", 50)
                OfUnits.ColumnName = "OfUnits"
                OfUnits.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("11").Tag = OfUnits

                Dim OfStates As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("12", "طبقه", 50)
                OfStates.ColumnName = "OfStates"
                OfStates.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("12").Tag = OfStates


                Dim BedRooms As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("13", "تعدادخواب", 70)
                BedRooms.ColumnName = "BedRooms"
                BedRooms.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("13").Tag = BedRooms


                Dim AgeMelk As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("14", "سن بنا", 60)
                AgeMelk.ColumnName = "AgeMelk"
                AgeMelk.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("14").Tag = AgeMelk


                Dim Density As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("15", "تراكم", 60)
                Density.ColumnName = "Density"
                Density.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("15").Tag = Density


                Dim Area As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("16", "مساحت زمين", 80)
                Area.ColumnName = "Area"
                Area.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("16").Tag = Area


                Dim Infrastructure As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("17", "زيربنا", 80)
                Infrastructure.ColumnName = "Infrastructure"
                Infrastructure.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("17").Tag = Infrastructure

                Dim Length As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("18", "طول", 75)
                Length.ColumnName = "Length"
                Length.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("18").Tag = Length

                Dim Width As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("19", "عرض", 75)
                Width.ColumnName = "Width"
                Width.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("19").Tag = Width


                Dim Basement As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("20", "زيرزمين", 75)
                Basement.ColumnName = "Basement"
                Basement.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("20").Tag = Basement


                Dim Balcony As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("21", "متراژبالكن", 75)
                Balcony.ColumnName = "Balcony"
                Balcony.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("21").Tag = Balcony


                Dim Eslahi As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("22", "اصلاحي", 75)
                Eslahi.ColumnName = "Eslahi"
                Eslahi.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("22").Tag = Eslahi


                Dim Yard As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("23", "حياط", 75)
                Yard.ColumnName = "Yard"
                Yard.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("23").Tag = Yard


                Dim YardFree As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("24", "حيات خلوت", 75)
                YardFree.ColumnName = "YardFree"
                YardFree.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("24").Tag = YardFree


                ' Combo columns also name a lookup table, its Id field (IdName) and its display
                ' field (ShowCombo), each with an Id type of Money.
                Dim TypeKarbari As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("25", "نوع كاربري", 70)
                TypeKarbari.ColumnName = "TypeKarbari"
                TypeKarbari.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                TypeKarbari.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                TypeKarbari.IsCombo = True
                TypeKarbari.IdName = "Id"
                TypeKarbari.ShowCombo = "Name"
                TypeKarbari.tblNameOrViewName = "tblTypeKarbari"
                .Columns("25").Tag = TypeKarbari

                Dim Jahat As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("26", "جهت", 50)
                Jahat.ColumnName = "Jahat"
                Jahat.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                Jahat.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                Jahat.IsCombo = True
                Jahat.IdName = "Id"
                Jahat.ShowCombo = "Name"
                Jahat.tblNameOrViewName = "tblJahat"
                .Columns("26").Tag = Jahat


                Dim Service As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("27", "سرويس مستخدم", 100)
                Service.ColumnName = "Service"
                Service.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("27").Tag = Service


                Dim Nama As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("28", "نما", 80)
                Nama.ColumnName = "Nama"
                Nama.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                Nama.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                Nama.IsCombo = True
                Nama.IdName = "Id"
                Nama.ShowCombo = "Name"
                Nama.tblNameOrViewName = "tblNama"
                .Columns("28").Tag = Nama


                Dim HomeStatus As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("29", "وضعيت", 70)
                HomeStatus.ColumnName = "HomeStatus"
                HomeStatus.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                HomeStatus.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                HomeStatus.IsCombo = True
                HomeStatus.IdName = "Id"
                HomeStatus.ShowCombo = "Name"
                HomeStatus.tblNameOrViewName = "tblHomeStatus"
                .Columns("29").Tag = HomeStatus


                Dim Sanad As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("30", "سند", 80)
                Sanad.ColumnName = "Sanad"
                Sanad.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("30").Tag = Sanad


                Dim Vam As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("31", "وام", 80)
                Vam.ColumnName = "Vam"
                Vam.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Money
                .Columns("31").Tag = Vam


                Dim Okaziyon As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("32", "مورد مناسب براي فروش", 90)
                Okaziyon.ColumnName = "Okaziyon"
                Okaziyon.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("32").Tag = Okaziyon

                Dim Desc As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("33", "شرح", 150)
                Desc.ColumnName = "Description"
                Desc.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("33").Tag = Desc

                Dim PersonsTel1 As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("35", "تلفن1 مالك", 120)
                PersonsTel1.ColumnName = "Tel1Persons"
                PersonsTel1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("35").Tag = PersonsTel1

                Dim PersonsTel2 As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("35_1", "تلفن2 مالك", 120)
                PersonsTel2.ColumnName = "Tel2Persons"
                PersonsTel2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("35_1").Tag = PersonsTel2

                Dim PersonsMob As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("36", "موبايل مالك", 80)
                PersonsMob.ColumnName = "MobilPersons"
                PersonsMob.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("36").Tag = PersonsMob

                Dim PersonsFax As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("37", "فاكس مالك", 100)
                PersonsFax.ColumnName = "FaxPersons"
                PersonsFax.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("37").Tag = PersonsFax

                Dim PersonsAddress As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("38", "آدرس مالك", 100)
                PersonsAddress.ColumnName = "AddressPersons"
                PersonsAddress.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("38").Tag = PersonsAddress

                Dim StatusSaleRow As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("39", "وضعيت فروش", 100)
                StatusSaleRow.ColumnName = "Salestatus"
                StatusSaleRow.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("39").Tag = StatusSaleRow

                Dim UserEditor As New RequireClass.SaveItem.PublicDataTypeForColumn
                .Columns.Add("40", "ويرايش گر", 100)
                UserEditor.ColumnName = "UserEditor"
                UserEditor.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
                .Columns("40").Tag = UserEditor

                ' Media column, added without a key or Tag. It is the 44th fixed column, index 43,
                ' which FillLst fills with the image and video lookup.
                .Columns.Add("فيلم يا تصوير", 100)

                ' Facility columns are added after all 44 fixed columns, so they start at index
                ' 44, where FillLst's detail loop begins.
                CreateDynamicColumn(Me.LVData)
                ' Saved widths are applied last so that they also cover the dynamic columns.
                RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)

            End With

        Catch ex As Exception
            ' On failure the list keeps whatever columns were added before the error.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
#End Region
#Region "Create Dynamic Column"
    ''' <summary>
    ''' Adds one column per row of the facility dataset, with the row's Name as header text and its
    ''' Id as Tag; FillLst later passes that Tag to FindFacilityDetailsForOneHome. It returns False
    ''' when the dataset is Nothing or any step throws, and the error is not shown.
    ''' </summary>
    Private Function CreateDynamicColumn(ByVal LV As ListView) As Boolean

        Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.ResultBack.PublicResultBackProfessional
        Try
            ' The dataset is read from Tables(1), the same layout that FillDs in this form
            ' produces.
            Dim FacilityId As DataSet = New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, "", True)
            If Not FacilityId Is Nothing Then
                For I = 0 To FacilityId.Tables(1).Rows.Count - 1
                    Dim ch As New ColumnHeader()
                    ch.Tag = FacilityId.Tables(1).Rows(I)("Id")
                    ch.Text = FacilityId.Tables(1).Rows(I)("Name")
                    LV.Columns.Add(ch)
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
#Region "AddData as selected another written"
    ''' <summary>
    ''' Inserts a copy of one record through InsertFacilityHome and returns the procedure's scalar
    ''' result in Rb.Obj. Failures show a dialog and return Result False with ResultError True.
    ''' </summary>
    Public Function AddDataStatic_Copy(ByVal Sv As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem, ByVal UserName As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Try

            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "InsertFacilityHome"
            Cmd.Parameters.Add("@Address", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdMelkType", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdTypeKarbari", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdJahat", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdNama", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdHomeStatus", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Estates", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Units", SqlDbType.Decimal)
            Cmd.Parameters.Add("@BedRooms", SqlDbType.Decimal)
            Cmd.Parameters.Add("@OfStates", SqlDbType.Decimal)
            Cmd.Parameters.Add("@OfUnits", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Area", SqlDbType.Real)
            Cmd.Parameters.Add("@Infrastructure", SqlDbType.Real)
            Cmd.Parameters.Add("@Basement", SqlDbType.Real)
            Cmd.Parameters.Add("@Balcony", SqlDbType.Real)
            Cmd.Parameters.Add("@Eslahi", SqlDbType.Real)
            Cmd.Parameters.Add("@Density", SqlDbType.Real)
            Cmd.Parameters.Add("@AgeMelk", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Yard", SqlDbType.Real)
            Cmd.Parameters.Add("@YardFree", SqlDbType.Real)
            Cmd.Parameters.Add("@Length", SqlDbType.Real)
            Cmd.Parameters.Add("@Width", SqlDbType.Real)
            Cmd.Parameters.Add("@Okaziyon", SqlDbType.Bit)
            Cmd.Parameters.Add("@Vam", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Sanad", SqlDbType.VarChar, 100)
            Cmd.Parameters.Add("@Service", SqlDbType.Real)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@DateForosh", SqlDbType.DateTime)
            Cmd.Parameters.Add("@MetrPrice", SqlDbType.Decimal)
            Cmd.Parameters.Add("@MetrMinPrice", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Price", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)


            ' Trim turns numeric fields into strings, which are converted to each parameter's
            ' declared SqlDbType when the command runs. A value that cannot be converted makes
            ' ExecuteScalar throw and takes the Catch path.
            Cmd.Parameters("@Address").Value = Trim(Sv.AddressMelk)
            Cmd.Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
            Cmd.Parameters("@IdStreet").Value = Trim(Sv.Street.Id)
            Cmd.Parameters("@IdMelkType").Value = Trim(Sv.MelkType.Id)
            Cmd.Parameters("@IdTypeKarbari").Value = Trim(Sv.Karbari.Id)
            Cmd.Parameters("@IdJahat").Value = Trim(Sv.Jahat.Id)
            Cmd.Parameters("@IdNama").Value = Trim(Sv.Nama.Id)
            Cmd.Parameters("@IdHomeStatus").Value = Trim(Sv.HomeStatus.Id)
            Cmd.Parameters("@Estates").Value = Trim(Sv.Estates)
            Cmd.Parameters("@Units").Value = Trim(Sv.Units)
            Cmd.Parameters("@BedRooms").Value = Trim(Sv.BedRooms)
            Cmd.Parameters("@OfStates").Value = Trim(Sv.OfStates)
            Cmd.Parameters("@OfUnits").Value = Trim(Sv.OfUnits)
            Cmd.Parameters("@Area").Value = Trim(Sv.Area)
            Cmd.Parameters("@Infrastructure").Value = Trim(Sv.Infrastructure)
            Cmd.Parameters("@Basement").Value = Trim(Sv.Basement)
            Cmd.Parameters("@Balcony").Value = Trim(Sv.Balcony)
            Cmd.Parameters("@Eslahi").Value = Trim(Sv.Eslahi)
            Cmd.Parameters("@Density").Value = Trim(Sv.Density)
            Cmd.Parameters("@AgeMelk").Value = Trim(Sv.AgeMelk)
            Cmd.Parameters("@Yard").Value = Trim(Sv.Yard)
            Cmd.Parameters("@YardFree").Value = Trim(Sv.YardFree)
            Cmd.Parameters("@Length").Value = Trim(Sv.Length)
            Cmd.Parameters("@Width").Value = Trim(Sv.Width)
            Cmd.Parameters("@Okaziyon").Value = Trim(Sv.Okaziyon)
            Cmd.Parameters("@Vam").Value = Trim(Sv.Vam)
            Cmd.Parameters("@Sanad").Value = Trim(Sv.Sanad)
            Cmd.Parameters("@Service").Value = Trim(Sv.Service)
            Cmd.Parameters("@Description").Value = Trim(Sv.Desc)
            ' DateForosh is passed as it is, without Trim, so the copy keeps the original sale
            ' date.
            Cmd.Parameters("@DateForosh").Value = Sv.DateForosh
            Cmd.Parameters("@MetrPrice").Value = Trim(Sv.MetrPrice)
            Cmd.Parameters("@MetrMinPrice").Value = Trim(Sv.MetrMinPrice)
            Cmd.Parameters("@Price").Value = Trim(Sv.Price)
            Cmd.Parameters("@PriceMin").Value = Trim(Sv.PriceMin)
            ' MDate is today's short date string rather than the source record's value, and SDate
            ' is derived from that same value by GetshamsiHistory, so the two always describe the
            ' same day.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            ' The copy is stamped with GetSetUserName, the user of this form.
            Cmd.Parameters("@UserName").Value = GetSetUserName
            ' Sale status 1 is one of the statuses in the default StrSearch2, so the copy is
            ' visible after the reload.
            Cmd.Parameters("@IdSaleStatus").Value = 1
            ' The copy starts with no editor, so it is free for anyone to open.
            Cmd.Parameters("@UserEditor").Value = DBNull.Value

            Cnn.Open()
            ' ExecuteScalar returns the first column of the first row the procedure yields; the
            ' copy handler passes this value on as the new record's Id.
            Rb.Obj = Cmd.ExecuteScalar()
            Rb.Result = True
            Rb.ResultError = False

            Cnn.Close()


        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش ملك با شكست روبه رو گرديد.")
            Rb.Obj = Nothing
            Rb.Result = False
            Rb.ResultError = True
        Finally
            AddDataStatic_Copy = Rb
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Adds one facility row, made of IdFacility and IdFacilityDetails from sv, to the new record
    ''' given by IdFacilityHomeNew through InsertForoshHome. Failure shows a dialog saying the main
    ''' record was saved but its facilities were not.
    ''' </summary>
    Public Function AddDataDynamic_Copy(ByVal sv As RequireClass.SaveItem.PublicForoshHomeSaveItem, ByVal IdFacilityHomeNew As Decimal, ByVal UserName As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.ResultBack.PublicResultBackProfessional
        Dim cmb As New ComboBox
        Dim Cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Try

            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "InsertForoshHome"
            Cmd.Parameters.Add("@IdFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacility", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacilityDetails", SqlDbType.Decimal)

            ' Parameters are set by position, so the order of the Add calls above decides which
            ' value each named parameter receives.
            Cmd.Parameters(0).Value = IdFacilityHomeNew

            Cmd.Parameters(1).Value = sv.IdFacility
            Cmd.Parameters(2).Value = sv.IdFacilityDetails
            Cnn.Open()
            Cmd.ExecuteNonQuery()
            Cnn.Close()
            Rb.Obj = Nothing
            Rb.Result = True
            Rb.ResultError = False

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            Rb.Obj = Nothing
            Rb.Result = False
            Rb.ResultError = True
        Finally
            AddDataDynamic_Copy = Rb
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Copies one stored file (bytes, size, type, MCDate, description and name) to the new record
    ''' through InsertImageVideo. MCDate comes from the source row, while MDate and SDate are set
    ''' fresh from today's date.
    ''' </summary>
    Public Function AddDataPic_Copy(ByVal sv As RequireClass.SaveItem.FileSaveItem, ByVal IdFacilityHomeNew As Decimal, ByVal UserName As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Try

            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "InsertImageVideo"
            Cmd.Parameters.Add("@IdFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Pic", SqlDbType.Image)
            Cmd.Parameters.Add("@FSize", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@FileType", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@MCDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 500)
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 255)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.NVarChar, 50)

            Cmd.Parameters("@IdFacilityHome").Value = IdFacilityHomeNew
            ' The file bytes go into an Image-typed parameter unchanged.
            Cmd.Parameters("@Pic").Value = sv.PIC
            Cmd.Parameters("@FSize").Value = sv.FSize
            Cmd.Parameters("@FileType").Value = sv.FileType
            Cmd.Parameters("@MCDate").Value = sv.MCDate
            Cmd.Parameters("@Description").Value = Trim(sv.Description)
            Cmd.Parameters("@Name").Value = Trim(sv.Name)
            Cmd.Parameters("@MDate").Value = Date.Now.ToShortDateString
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName
            Cnn.Open()
            Cmd.ExecuteNonQuery()
            Cnn.Close()
            Rb.Obj = Nothing
            Rb.Result = True
            Rb.ResultError = False

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            Rb.Obj = Nothing
            Rb.Result = False
            Rb.ResultError = True
        Finally
            AddDataPic_Copy = Rb
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try

    End Function
#End Region
    ''' <summary>
    ''' Opens the quick-search window, building it once with the combined search mode, equal-match
    ''' search, StrSearch2 as the extra condition, this form as parent and LVData's columns. Later
    ''' calls show and focus the same instance.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.CombinationFill
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.EqualSearch
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()

        Else
            ' If the stored instance can no longer be shown, for example because it was closed and
            ' disposed, Show throws and the Catch builds a fresh instance with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.CombinationFill
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.EqualSearch
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try

        End If
    End Sub
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Opens the report designer in list mode on LVData, with this form's title, TopMost setting
    ''' and Name. Errors show a dialog, and the cursor is reset to the default afterwards either
    ''' way.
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
            ' No sum row is created for the designed report.
            Frm.CreateSumOfValue = False
            Frm.FormModel = FrmManageDesignReport.Model.List

            Frm.ParentName = Me.Name
            Frm.ShowDialog()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
