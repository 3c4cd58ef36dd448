Imports System.Data.SqlClient
Imports RequireClass
Imports RequireClass.OtherClass
Imports RequireClass.DesignClass

''' <summary>
''' Shows records from the VIEWAllFacility_FacilityHome_PishForosh_WithDetail view in a ListView and
''' lets the user add, edit, copy, delete, search and report on them; the form can also act as a
''' picker that returns the selected rows through Tag. On load it reads the connection string and
''' builds 42 fixed columns plus one column per facility row. RefreshData then runs FillDs and
''' FillLst, which turn each row into a PublicPishForooshStaticSaveItem kept in that row's Tag. The
''' UserEditor column works as an edit lock: when Sho is set, the form writes the current user into
''' it for GetSetSV's record on load and clears it on closing. ActiveUserEditor checks that column
''' before any edit, copy or delete. The WHERE clause on each refresh comes from three strings:
''' StrSearch, StrSearch2 and StrSearchId.
''' </summary>
Public Class FrmPishForoosh
    ''' <summary>
    ''' Filled in the Load handler. Every database call below reads it, so no query can succeed
    ''' before Load has run.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' When True, Load takes the UserEditor lock on GetSetSV's record and FormClosing releases it.
    ''' </summary>
    Dim Sho As Boolean = False
    ''' <summary>
    ''' User filter, normally set from the search form's result, and joined with StrSearch2 using
    ''' And in FillDs.
    ''' </summary>
    Dim StrSearch As String = ""
    ''' <summary>
    ''' Extra condition that FillDs joins with OR onto the combination of the other two filters.
    ''' </summary>
    Dim StrSearchId As String = ""
    ''' <summary>
    ''' Fixed condition applied on every refresh and also handed to the quick search window.
    ''' Clearing the user search leaves it in place.
    ''' </summary>
    Dim StrSearch2 As String = "IdSaleStatus=1"
    Public ArrayOfDynamic As ArrayList = New ArrayList
    ''' <summary>
    ''' Scratch record that ActiveUserEditor fills with the Id and UserEditor it last read. The
    ''' "being edited by" messages print its UserEditor, so they are only meaningful right after an
    ''' ActiveUserEditor call.
    ''' </summary>
    Dim Svitem As RequireClass.SaveItem.PublicPishForooshStaticSaveItem = New RequireClass.SaveItem.PublicPishForooshStaticSaveItem
    ''' <summary>
    ''' The record to preselect in FillLst and whose lock Load and FormClosing set and clear. It is
    ''' reached through GetSetSV.
    ''' </summary>
    Dim SVStatic As RequireClass.SaveItem.PublicPishForooshStaticSaveItem = New RequireClass.SaveItem.PublicPishForooshStaticSaveItem
    ''' <summary>
    ''' Picker mode: when True, Enter or a double-click on the list closes the form with the
    ''' selection in Tag.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    ''' <summary>
    ''' Key for the permission loader and the report form. Its setter trims the value.
    ''' </summary>
    Dim MenuName As String = "MenuItem022"
    Dim NewSalId As String = ""
    ''' <summary>
    ''' When True, the context menu disables add, edit, delete and copy each time it opens.
    ''' </summary>
    Dim RDOF As Boolean = False
   ''' <summary>
   ''' Created on first use by ShowFrmQuickSearch and reused on later calls.
   ''' </summary>
   Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName

    ''' <summary>
    ''' Must be set before the form is shown when Sho is True, because Load reads its Id to take the
    ''' lock. FillLst also reads it to choose the row to select.
    ''' </summary>
    Public Property GetSetSV() As RequireClass.SaveItem.PublicPishForooshStaticSaveItem
        Get
            Return SVStatic
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicPishForooshStaticSaveItem)
            SVStatic = value
        End Set
    End Property



    ''' <summary>
    ''' The user filter, a WHERE fragment written against the view's columns.
    ''' </summary>
    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property

    ''' <summary>
    ''' The fixed filter. Replacing it changes which records every refresh and the quick search can
    ''' see.
    ''' </summary>
    Public Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal value As String)
            StrSearch2 = value
        End Set
    End Property

    ''' <summary>
    ''' Set before showing the form to make Load and FormClosing take and release the edit lock.
    ''' </summary>
    Public Property GetSetShow() As Boolean
        Get
            Return Sho
        End Get
        Set(ByVal value As Boolean)
            Sho = value
        End Set
    End Property

    ''' <summary>
    ''' Condition joined with OR in FillDs. It is read from the property on every refresh, so it is
    ''' not a parameter of RefreshData.
    ''' </summary>
    Public Property GetSetStrSearchId() As String
        Get
            Return StrSearchId
        End Get
        Set(ByVal value As String)
            StrSearchId = value
        End Set
    End Property

    ''' <summary>
    ''' Switches picker mode. Both list handlers below read it.
    ''' </summary>
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    ''' <summary>
    ''' In picker mode, Enter closes the form and leaves the selected items in Tag for the caller,
    ''' or Nothing when no row is selected. Other keys, and every key outside picker mode, do
    ''' nothing here.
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

    ''' <summary>
    ''' Follows the same rule as the Enter path: a double-click returns the selection only in picker
    ''' mode.
    ''' </summary>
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
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' The current user. It is trimmed on set, written into UserEditor locks, stamped on copies as
    ''' UserName, and compared (trimmed again) in ActiveUserEditor.
    ''' </summary>
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Passed unchanged to the new-record and edit forms.
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' The order of steps matters. ConnStr must be set before CreateColumn, whose dynamic columns
    ''' query the database. Columns must exist before LoadState and before RefreshData, because
    ''' FillLst fills dynamic cells by the column count. The lock is taken last, after the list
    ''' already shows the record.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "پيش فروش")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        ' The current property values are passed in, so a caller can preset StrSearch, StrSearch2
        ' or StrSearchId before showing the form.
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
        If Sho Then
            UpdateUserEditorForPishForoosh(GetSetSV.Id, GetSetUserName)
        End If
    End Sub

    ''' <summary>
    ''' Writes UserEditor for one record through the UpdateUserEditorForPishForoosh procedure: a
    ''' user name takes the lock and DBNull.Value releases it. Failures show an error box and are
    ''' not rethrown, so Load and closing carry on.
    ''' </summary>
    Private Function UpdateUserEditorForPishForoosh(ByVal Id As String, ByVal UserEditor As Object) As Object
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim Sqlcon As New SqlClient.SqlConnection
        Try
            Sqlcon.ConnectionString = ConnStr
            With Sqlcmd
                .CommandType = CommandType.StoredProcedure
                .Connection = Sqlcon
                Sqlcon.Open()
                .CommandText = "UpdateUserEditorForPishForoosh"
                .Parameters.Add("@Id", SqlDbType.Decimal)
                .Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

                ' The Id written is always GetSetSV's, which is also what both callers pass in.
                .Parameters("@Id").Value = Trim(GetSetSV.Id)
                ' UserEditor is typed Object so that DBNull.Value can be passed to clear the
                ' column.
                .Parameters("@UserEditor").Value = UserEditor

                .ExecuteNonQuery()
                Sqlcon.Close()

            End With
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Runs after both success and failure and closes the connection if an exception left
            ' it open.
            If Sqlcon.State = ConnectionState.Open Then Sqlcon.Close()
        End Try

    End Function

    ''' <summary>
    ''' Releases the lock taken in Load, but only when Sho is set. It then saves the column widths
    ''' under the form's Name so LoadWidthOFColumn can restore them next time.
    ''' </summary>
    Private Sub FrmPishForoosh_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Sho Then
            UpdateUserEditorForPishForoosh(GetSetSV.Id, DBNull.Value)
        End If
        SaveWidthOFColumn(LVData, Name)
    End Sub

    ''' <summary>
    ''' The parameters hide the fields of the same name, and callers pass those fields. Returns
    ''' False when FillLst fails, which includes the case where FillDs returned Nothing.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst(FillDs(StrSearch, StrSearch2, GetSetStrSearchId))
    End Function

    ''' <summary>
    ''' Builds and runs one SELECT DISTINCT over the view. Returns a DataSet with the result at
    ''' index 1, or Nothing after showing an error box.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String, ByVal StrSeId As String) As DataSet
        Dim Ds As New DataSet
        Dim Dt As New DataTable
        Dim Da As New SqlClient.SqlDataAdapter
        Dim Sqlcmd As New SqlCommand
        Dim Sqlcon As New SqlClient.SqlConnection
        Try
            Sqlcon.ConnectionString = ConnStr
            ' JoinStrQueryToghether joins StrSe and StrSe2 with And, then joins StrSeId onto that
            ' with OR.
            Dim StrUnite As String = JoinStrQueryToghether(StrSe, StrSe2, "And")
            Dim StrQuery As String = JoinStrQueryToghether(StrUnite, StrSeId, "OR")
            ' When all filters are empty no WHERE is added, and every row of the view is returned.
            If StrQuery <> "" Then
                StrQuery = " Where  " & StrQuery & ""
            End If
            ' The filter fragments are placed into the SQL text as they are, so each must be a
            ' valid condition on this view's columns.
            Dim StrDelTemp As String = "SELECT DISTINCT Id, IdPersons, NPersons, FPersons, Tel1Persons, Tel2Persons, FaxPersons, MobilPersons, AddressPersons, Address, IdMelkType, MelkType, IdTypeKarbari, TypeKarbari, IdJahat, Jahat, IdNama, IdHomeStatus, HomeStatus, Estates, Units, BedRooms, OfStates, OfUnits, Area, Infrastructure, Basement, Balcony, Eslahi, Density, AgeMelk, Yard, YardFree, Length, Width, Vam, Sanad, Service, Description, DateForosh, DateTahvil, MetrPrice, Price, MDate, SDate, UserName, UserEditor, Nama, IdSaleStatus, SaleStatus, IdStreet, Street, IdBolvar, Bolvar, IdMantaghe, Mantaghe, IdShahr, Shahr,IdOstan, Ostan FROM VIEWAllFacility_FacilityHome_PishForosh_WithDetail " & StrQuery & ""

            Sqlcmd.CommandText = StrDelTemp
            ' The empty Dt is added first at index 0, and Fill then adds its result as a second
            ' table. This is why every reader uses Tables(1); dropping this line would move the
            ' data to index 0 and break every caller.
            Ds.Tables.Add(Dt)
            Da.SelectCommand = Sqlcmd
            Sqlcmd.Connection = Sqlcon
            Sqlcon.Open()
            Da.Fill(Ds)
            Sqlcon.Close()
            Return Ds
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            ' A Nothing result makes FillLst and ActiveUserEditor fail inside their own Try
            ' blocks.
            Return Nothing
        Finally
            If Sqlcon.State = ConnectionState.Open Then
                Sqlcon.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the list from Tables(1): one PublicPishForooshStaticSaveItem and one ListViewItem
    ''' per row. It then selects the row matching GetSetSV.Id, or the first row if none matches. Any
    ''' exception, including a Nothing ds, shows an error box and returns False.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            ' The list is cleared before reading ds, so a failed load leaves an empty or partial
            ' list rather than stale rows.
            LVData.Items.Clear()
            Dim I As Integer
            Dim LVI As ListViewItem
            Dim find As Boolean = False
            For I = 0 To ds.Tables(1).Rows.Count - 1
                Dim Sv As New RequireClass.SaveItem.PublicPishForooshStaticSaveItem
                Sv.Id = ds.Tables(1).Rows(I).Item("Id")

                Sv.Persons.Id = ds.Tables(1).Rows(I).Item("IdPersons")
                Sv.Persons.Name = ds.Tables(1).Rows(I).Item("NPersons")
                Sv.Persons.Family = ds.Tables(1).Rows(I).Item("FPersons")
                Sv.Persons.TelNumber1 = ds.Tables(1).Rows(I).Item("Tel1Persons")
                Sv.Persons.TelNumber2 = ds.Tables(1).Rows(I).Item("Tel2Persons")
                Sv.Persons.FaxNumber = ds.Tables(1).Rows(I).Item("FaxPersons")
                Sv.Persons.Mobil = ds.Tables(1).Rows(I).Item("MobilPersons")
                Sv.Persons.Address = ds.Tables(1).Rows(I).Item("AddressPersons")
                ' FN_LN is Name and Family joined by one space; for example, "A" and "B" give "A
                ' B".
                Sv.Persons.FN_LN = Sv.Persons.Name & " " & Sv.Persons.Family

                Sv.AddressMelk = ds.Tables(1).Rows(I).Item("Address")
                Sv.Street.Id = ds.Tables(1).Rows(I).Item("IdStreet")
                Sv.Street.Name = ds.Tables(1).Rows(I).Item("Street")
                Sv.Street.Bolvar.Id = ds.Tables(1).Rows(I).Item("IdBolvar")
                Sv.Street.Bolvar.Name = ds.Tables(1).Rows(I).Item("Bolvar")
                Sv.Street.Bolvar.Mantaghe.Id = ds.Tables(1).Rows(I).Item("IdMantaghe")
                Sv.Street.Bolvar.Mantaghe.Name = ds.Tables(1).Rows(I).Item("Mantaghe")
                Sv.Street.Bolvar.Mantaghe.Shahr.Id = ds.Tables(1).Rows(I).Item("IdShahr")
                Sv.Street.Bolvar.Mantaghe.Shahr.Name = ds.Tables(1).Rows(I).Item("Shahr")
                Sv.Street.Bolvar.Mantaghe.Shahr.Ostan.Id = ds.Tables(1).Rows(I).Item("IdOstan")
                Sv.Street.Bolvar.Mantaghe.Shahr.Ostan.Name = ds.Tables(1).Rows(I).Item("Ostan")
                ' The location path runs from Ostan down to Street, joined with "/". For example,
                ' Ostan "O", Shahr "S", Mantaghe "M", Bolvar "B" and Street "T" give "O/S/M/B/T",
                ' and this is what the Mantaghe column shows.
                Sv.NameMantaghe = Sv.Street.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & Sv.Street.Bolvar.Mantaghe.Shahr.Name & "/" & Sv.Street.Bolvar.Mantaghe.Name & "/" & Sv.Street.Bolvar.Name & "/" & Sv.Street.Name

                Sv.MelkType.Id = ds.Tables(1).Rows(I).Item("IdMelkType")
                Sv.MelkType.Name = ds.Tables(1).Rows(I).Item("MelkType")
                Sv.SaleStatus.Id = ds.Tables(1).Rows(I).Item("IdSaleStatus")
                Sv.SaleStatus.Name = ds.Tables(1).Rows(I).Item("SaleStatus")
                Sv.Estates = ds.Tables(1).Rows(I).Item("Estates")
                Sv.Units = ds.Tables(1).Rows(I).Item("Units")
                Sv.OfUnits = ds.Tables(1).Rows(I).Item("OfUnits")
                Sv.OfStates = ds.Tables(1).Rows(I).Item("OfStates")
                Sv.BedRooms = ds.Tables(1).Rows(I).Item("BedRooms")
                Sv.AgeMelk = ds.Tables(1).Rows(I).Item("AgeMelk")
                Sv.Density = ds.Tables(1).Rows(I).Item("Density")
                Sv.Area = ds.Tables(1).Rows(I).Item("Area")
                Sv.Infrastructure = ds.Tables(1).Rows(I).Item("Infrastructure")
                Sv.Length = ds.Tables(1).Rows(I).Item("Length")
                Sv.Width = ds.Tables(1).Rows(I).Item("Width")
                Sv.Basement = ds.Tables(1).Rows(I).Item("Basement")
                Sv.Balcony = ds.Tables(1).Rows(I).Item("Balcony")
                Sv.Eslahi = ds.Tables(1).Rows(I).Item("Eslahi")
                Sv.Yard = ds.Tables(1).Rows(I).Item("Yard")
                Sv.YardFree = ds.Tables(1).Rows(I).Item("YardFree")
                Sv.Service = ds.Tables(1).Rows(I).Item("Service")
                Sv.Sanad = ds.Tables(1).Rows(I).Item("Sanad")
                Sv.Vam = ds.Tables(1).Rows(I).Item("Vam")
                Sv.Desc = ds.Tables(1).Rows(I).Item("Description")
                Sv.DateForosh = ds.Tables(1).Rows(I).Item("DateForosh")
                Sv.DateTahvil = ds.Tables(1).Rows(I).Item("DateTahvil")
                Sv.MetrPrice = ds.Tables(1).Rows(I).Item("MetrPrice")
                Sv.Price = ds.Tables(1).Rows(I).Item("Price")
                Sv.Karbari.Id = ds.Tables(1).Rows(I).Item("IdTypeKarbari")
                Sv.Karbari.Name = ds.Tables(1).Rows(I).Item("TypeKarbari")
                Sv.Nama.Id = ds.Tables(1).Rows(I).Item("IdNama")
                Sv.Nama.Name = ds.Tables(1).Rows(I).Item("Nama")
                Sv.Jahat.Id = ds.Tables(1).Rows(I).Item("IdJahat")
                Sv.Jahat.Name = ds.Tables(1).Rows(I).Item("Jahat")
                Sv.HomeStatus.Id = ds.Tables(1).Rows(I).Item("IdHomeStatus")
                Sv.HomeStatus.Name = ds.Tables(1).Rows(I).Item("HomeStatus")

                ' DBNull is kept as it is, not converted, so later code can tell "no editor" apart
                ' from a user name.
                If IsDBNull(ds.Tables(1).Rows(I).Item("UserEditor")) Then
                    Sv.UserEditor = DBNull.Value
                Else
                    Sv.UserEditor = ds.Tables(1).Rows(I).Item("UserEditor")
                End If

                ' Tel is the second number when the first is empty, the first when the second is
                ' empty, and both joined by a comma otherwise; for example, "111" and "222" give
                ' "111,222". When both are empty, the first branch gives an empty string.
                If Sv.Persons.TelNumber1 = "" Then
                    Sv.Tel = Sv.Persons.TelNumber2
                ElseIf Sv.Persons.TelNumber2 = "" Then
                    Sv.Tel = Sv.Persons.TelNumber1
                ElseIf Sv.Persons.TelNumber1 <> "" And Sv.Persons.TelNumber2 <> "" Then
                    Sv.Tel = Sv.Persons.TelNumber1 & "," & Sv.Persons.TelNumber2
                End If


                LVI = New ListViewItem
                ' Row numbers are zero-padded to the number of digits in the row count. With 120
                ' rows the format is "{0:D3}", so the seventh row shows "007"; with 9 rows it is
                ' "D1" and shows "7".
                LVI.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", I + 1)
                ' Dates are displayed through GetshamsiHistory, and AddDataStatic_Copy converts
                ' them back with miladi before inserting.
                LVI.SubItems.Add((New ClassDateTime).GetshamsiHistory(Sv.DateForosh))
                ' Sub-items must follow the column order of CreateColumn, which is the order of
                ' the Add calls and not the column keys. For example, the column with key "32" is
                ' second, so the date comes right after the row number.
                LVI.SubItems.Add(Sv.Persons.Name)
                LVI.SubItems.Add(Sv.Persons.Family)
                LVI.SubItems.Add(Sv.AddressMelk)
                LVI.SubItems.Add(Sv.NameMantaghe)
                LVI.SubItems.Add(Sv.MelkType.Name)
                LVI.SubItems.Add(Sv.MetrPrice)
                LVI.SubItems.Add(Sv.Price)
                LVI.SubItems.Add(Sv.Estates)
                LVI.SubItems.Add(Sv.Units)
                LVI.SubItems.Add(Sv.OfUnits)
                LVI.SubItems.Add(Sv.OfStates)
                LVI.SubItems.Add(Sv.BedRooms)
                LVI.SubItems.Add(Sv.AgeMelk)
                LVI.SubItems.Add(Sv.Density)
                LVI.SubItems.Add(Sv.Area)
                LVI.SubItems.Add(Sv.Infrastructure)
                LVI.SubItems.Add(Sv.Length)
                LVI.SubItems.Add(Sv.Width)
                LVI.SubItems.Add(Sv.Basement)
                LVI.SubItems.Add(Sv.Balcony)
                LVI.SubItems.Add(Sv.Eslahi)
                LVI.SubItems.Add(Sv.Yard)
                LVI.SubItems.Add(Sv.YardFree)
                LVI.SubItems.Add(Sv.Karbari.Name)
                LVI.SubItems.Add(Sv.Jahat.Name)
                LVI.SubItems.Add(Sv.Service)
                LVI.SubItems.Add(Sv.Nama.Name)
                LVI.SubItems.Add(Sv.HomeStatus.Name)
                LVI.SubItems.Add(Sv.Sanad)
                LVI.SubItems.Add(Sv.Vam)
                LVI.SubItems.Add(Sv.Desc)
                LVI.SubItems.Add((New ClassDateTime).GetshamsiHistory(Sv.DateTahvil))
                LVI.SubItems.Add(Sv.Persons.TelNumber1)
                LVI.SubItems.Add(Sv.Persons.TelNumber2)
                LVI.SubItems.Add(Sv.Persons.Mobil)
                LVI.SubItems.Add(Sv.Persons.FaxNumber)
                LVI.SubItems.Add(Sv.Persons.Address)
                LVI.SubItems.Add(Sv.SaleStatus.Name)

                ' A record with no editor shows an empty cell in the editor column.
                If Sv.UserEditor IsNot DBNull.Value Then
                    LVI.SubItems.Add(Sv.UserEditor)
                Else
                    LVI.SubItems.Add("")
                End If

                ' This media cell fills the unkeyed column at index 41. It and every dynamic cell
                ' each cost one FindItem call per row, so 50 rows with 10 facility columns mean
                ' 550 lookups.
                LVI.SubItems.Add((New FindItem).FindImageVideoForPishForoosh(ConnStr, Sv.Id))
                ' Index 42 is the first dynamic column. CreateColumn adds exactly 42 fixed
                ' columns: the row-number column, 40 keyed data columns and the unkeyed media
                ' column. Each dynamic column's Tag is the facility Id that the lookup needs.
                For J As Integer = 42 To LVData.Columns.Count - 1
                    LVI.SubItems.Add((New FindItem).FindFacilityDetailsForPishForoosh(ConnStr, LVData.Columns(J).Tag, Sv.Id))
                Next

                LVI.StateImageIndex = 0
                ' Edit, copy, delete and picker callers all read the record from this Tag; the
                ' lock checks use its Id.
                LVI.Tag = Sv
                LVI.BackColor = DefaultBackColorForListViewItem
                LVI.ForeColor = DefaultForeColorForListViewItem
                LVData.Items.Add(LVI)
                ' Only the first row with GetSetSV's Id is selected; setting find stops later
                ' matches from being selected too.
                If Not GetSetSV Is Nothing And find = False Then
                    If GetSetSV.Id = Sv.Id Then
                        LVI.Selected = True
                        find = True
                    End If
                End If
            Next
            ' With no match, the first row is selected, so some row is selected whenever the list
            ' has rows.
            If find = False Then
                If LVData.Items.Count > 0 Then LVData.Items.Item(0).Selected = True
            End If

            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "نمايش اطلاعات با شكست روبه رو گرديد.")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears only the user filter; StrSearch2 and StrSearchId still apply.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' Opens one modal edit form per selected row in turn. Each form gets the row-number text, the
    ''' row's record and the ListViewItem itself. A row whose lock another user holds is skipped
    ''' with a message naming that user, whom ActiveUserEditor has just stored in Svitem. Each form
    ''' is disposed before the next row, and no refresh happens here.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For I As Integer = 0 To LVData.SelectedItems.Count - 1

            Dim frmEditPishForoosh As New FrmEditPishForoosh
            frmEditPishForoosh.GetSetUserName = GetSetUserName
            frmEditPishForoosh.GetSetNewSalId = GetSetNewSalId
            frmEditPishForoosh.GetSetRadif = LVData.SelectedItems(I).Text
            frmEditPishForoosh.GetSetProperties = LVData.SelectedItems(I).Tag
            frmEditPishForoosh.GetSetItem = LVData.SelectedItems(I)
            ' Tag is typed Object, so its Id is resolved at run time.
            If ActiveUserEditor(LVData.SelectedItems(I).Tag.Id, GetSetUserName) Then
                frmEditPishForoosh.ShowDialog()
            Else
                DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(I).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
            End If
            frmEditPishForoosh.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Opens the new-record form modally, passing the user, NewSalId and LVData itself.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        Dim FrmAddPishForosh As New FrmNewPishForoosh
        FrmAddPishForosh.GetSetUserName = GetSetUserName
        FrmAddPishForosh.GetSetNewSalId = GetSetNewSalId
        FrmAddPishForosh.GetSetLst = LVData
        FrmAddPishForosh.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared by menu item 5 and the cancel button. Both close the form with the selection in Tag,
    ''' or Nothing when no row is selected, whether or not picker mode is on.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Close()
    End Sub

    ''' <summary>
    ''' Deletes the selected rows only when the question box returns OK. The list is refreshed
    ''' whether or not the user confirmed.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' The search form returns its filter in Tag. Closing it without a filter clears StrSearch, so
    ''' a cancelled search shows the list filtered only by StrSearch2 and StrSearchId.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSearch As New FrmSearchPishForosh
        FrmSearch.ShowDialog()
        If FrmSearch.Tag IsNot Nothing Then
            GetSetStrSearch = FrmSearch.Tag
        Else
            GetSetStrSearch = ""
        End If
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' The report form receives the user, the menu key and LVData as its data and layout source.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FrmReportPishForosh As New DynamicReport.FrmReportSelectData
        FrmReportPishForosh.GetSetUserName = GetSetUserName
        FrmReportPishForosh.GetSetMenuName = GetSetMenuName
        FrmReportPishForosh.SetGetDataListStyle = LVData
        FrmReportPishForosh.ShowDialog()

    End Sub

    ''' <summary>
    ''' Copies each selected record. It inserts a new main row, then re-inserts the record's
    ''' facility rows, media and conditions under the new Id returned in R.Obj. A locked record
    ''' stops the whole loop with a message. A failed child insert exits at once, skipping the
    ''' refresh and the success message, and rows already inserted stay in the database. A failed
    ''' main insert only skips that record, since its error box has already been shown.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If DialogDescription.Show.QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = Windows.Forms.DialogResult.OK Then
            For I As Integer = 0 To LVData.SelectedItems.Count - 1
                If ActiveUserEditor(LVData.SelectedItems(I).Tag.Id, GetSetUserName) Then
                    Dim Sv As RequireClass.SaveItem.PublicPishForooshStaticSaveItem

                    Sv = LVData.SelectedItems(I).Tag

                    Dim R As ResultBack.PublicResultBackProfessional = AddDataStatic_Copy(Sv, GetSetUserName)
                    If R.Result And Not R.ResultError Then
                        Dim Sta As RequireClass.SaveItem.PublicPishForooshStaticSaveItem = Sv
                        ' FindItem returns the source record's child rows, and each is inserted
                        ' again with the new parent Id.
                        Dim Ar As ArrayList = (New FindItem).FindPishForoosh(ConnStr, Sta.Id)
                        Dim R1 As RequireClass.ResultBack.PublicResultBackProfessional
                        For J As Integer = 0 To Ar.Count - 1
                            ' CDec converts the scalar returned by InsertPishForoosh into the
                            ' Decimal parent key that the child procedures expect.
                            R1 = AddDataDynamic_Copy(Ar.Item(J), CDec(R.Obj), GetSetUserName)
                            If R1.Result And Not R1.ResultError Then


                            Else
                                Exit Sub
                            End If
                        Next
                        Dim Ar2 As ArrayList = (New FindItem).FindImageVideoPishForoosh(ConnStr, Sta.Id)
                        Dim R2 As RequireClass.ResultBack.PublicResultBackProfessional
                        For J As Integer = 0 To Ar2.Count - 1
                            R2 = AddDataPic_Copy(Ar2.Item(J), CDec(R.Obj), GetSetUserName)
                            If R2.Result And Not R2.ResultError Then

                            Else
                                Exit Sub
                            End If
                        Next
                        Dim Ar3 As ArrayList = (New FindItem).FindConditionsPishForoosh(ConnStr, Sta.Id)
                        Dim R3 As RequireClass.ResultBack.PublicResultBackProfessional
                        For J As Integer = 0 To Ar3.Count - 1
                            R3 = AddDataConditions_Copy(Ar3.Item(J), CDec(R.Obj), GetSetUserName)
                            If R3.Result And Not R3.ResultError Then
                            Else
                                Exit Sub
                            End If
                        Next
                    End If
                Else
                    ' Svitem.UserEditor holds the lock owner that ActiveUserEditor has just read
                    ' for this row.
                    DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(I).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    Exit Sub
                End If

            Next
            ' Reached only when no lock refusal or child failure occurred; it refreshes the list
            ' and confirms success.
            RefreshData(GetSetStrSearch, GetSetStrSearch2)
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If
    End Sub

    ''' <summary>
    ''' Reuses one quick-search window rather than opening a new one on each click.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' Deletes each selected row through ExcuteDelData and collects the failures. A single error
    ''' box then lists one line per failed row. A row refused because another user holds its lock
    ''' has an empty Description, so its popup line shows only the row label.
    ''' </summary>
    Public Sub DelData()
        Dim StrMsg As String = ""
        Dim StrMsgPop As String = ""
        For I As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Rsb As ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems(I).Tag.Id)
            If Rsb.Result = False Then
                StrMsg = StrMsg & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(I).Text & " وجود ندارد." & vbNewLine
                StrMsgPop = StrMsgPop & "رديف " & LVData.SelectedItems(I).Text & " :" & Rsb.Description & vbNewLine
            End If
        Next
        If StrMsg <> "" Then
            DialogDescription.Show.ErrorMsgBox(StrMsgPop, True, StrMsg)
        End If
    End Sub
    ''' <summary>
    ''' Runs the DeletePishForoosh procedure for one Id when ActiveUserEditor allows it. Result is
    ''' True on success. It is False either when another user holds the lock, with Description left
    ''' empty, or after an exception, with Description holding the message. No message box is shown
    ''' here; DelData does the reporting.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As ResultBack.PublicResultBack
        Dim Result As New ResultBack.PublicResultBack
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim Sqlcon As New SqlClient.SqlConnection
        Try
            If ActiveUserEditor(Id, GetSetUserName) Then
                Sqlcon.ConnectionString = ConnStr
                With Sqlcmd
                    .CommandType = CommandType.StoredProcedure
                    .Connection = Sqlcon
                    .CommandText = "DeletePishForoosh"
                    .Parameters.Add("@Id", SqlDbType.Decimal)
                    .Parameters("@Id").Value = Id
                    Sqlcon.Open()
                    .ExecuteNonQuery()
                    Sqlcon.Close()
                End With
                Result.Result = True
            Else
                Result.Result = False
            End If
        Catch ex As Exception
            Result.Description = ex.Message
            Result.Result = False
        Finally
            If Sqlcon.State = ConnectionState.Open Then _
            Sqlcon.Close()
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Reads the record's UserEditor again from the database instead of relying on the list, so a
    ''' lock taken since the last refresh is seen. Returns True when nobody holds the lock or the
    ''' current user does, comparing trimmed names. It leaves the Id and UserEditor in Svitem for
    ''' the caller's messages.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim Ds As New DataSet
            ' Filters only by Id, passing the other two filters empty, so StrSearch2 cannot hide
            ' the record. Apostrophes in Id are doubled so the value stays inside the quoted
            ' literal.
            Ds = FillDs(" Id='" & Replace(Id, "'", "''") & "' ", "", "")
            ' When no row matches, Rows(0) throws, and the empty Catch lets the function end with
            ' Boolean's default False. A missing record is therefore treated like a locked one.
            Svitem.Id = Ds.Tables(1).Rows(0).Item("Id")
            If IsDBNull(Ds.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = Ds.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            End If
            ' Both sides are trimmed; for example, a stored "user1 " matches a current "user1".
            If Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            End If
            Return False
        Catch
        End Try
    End Function

    ''' <summary>
    ''' When True, the context menu disables the four editing items each time it opens.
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
    ''' Recomputes item states every time the menu opens, and read-only mode overrides everything.
    ''' With a selection, edit, delete and copy are enabled first and the permission loader runs
    ''' afterwards, so whatever it sets on items 2, 3 and 4 wins. Without a selection, the loader is
    ''' given only item 2, and the three row items are disabled after it runs. Item 8 (copy) is
    ''' never passed to the loader.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem8.Enabled = False
        Else
            Dim obj As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                ToolStripMenuItem8.Enabled = True
                obj.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                obj.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, , ToolStripMenuItem2, , )
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
                ToolStripMenuItem8.Enabled = False

            End If

        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the fixed columns. Each column's first argument is its key; its display position is
    ''' the order of the Add calls. Each Tag holds a PublicDataTypeForColumn naming the view column
    ''' and its data type. FillLst's sub-items must follow exactly this order. An exception shows
    ''' one message and skips everything after it, including dynamic columns and saved widths.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()

            ' The row-number column has no data-source Tag.
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns.Item("0").Tag = Nothing
            LVData.Columns.Add("32", "تاريخ عمليات", 80)
            Dim Data32 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data32.ColumnName = "DateForosh"
            Data32.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Date
            LVData.Columns.Item("32").Tag = Data32

            LVData.Columns.Add("1", "نام مالك", 150)
            Dim Data1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data1.ColumnName = "NPersons"
            Data1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("1").Tag = Data1

            LVData.Columns.Add("2", "نام خانوادگي مالك", 150)
            Dim Data2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data2.ColumnName = "FPersons"
            Data2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("2").Tag = Data2

            LVData.Columns.Add("3", "آدرس ملك", 200)
            Dim Data3 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data3.ColumnName = "Address"
            Data3.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("3").Tag = Data3

            LVData.Columns.Add("4", "منطقه", 100)
            Dim Data4 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data4.ColumnName = "Mantaghe"
            Data4.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("4").Tag = Data4

            LVData.Columns.Add("5", "نوع ملك", 100)
            Dim Data5 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data5.ColumnName = "MelkType"
            Data5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("5").Tag = Data5

            LVData.Columns.Add("6", "مبلغ فروش هر متر", 100)
            Dim Data6 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data6.ColumnName = "MetrPrice"
            Data6.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("6").Tag = Data6

            LVData.Columns.Add("7", "مبلغ كل فروش", 100)
            Dim Data7 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data7.ColumnName = "Price"
            Data7.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("7").Tag = Data7

            LVData.Columns.Add("8", "تعداد طبقات", 75)
            Dim Data8 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data8.ColumnName = "Estates"
            Data8.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("8").Tag = Data8

            LVData.Columns.Add("9", "تعدادكل واحدها", 95)
            Dim Data9 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data9.ColumnName = "Units"
            Data9.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("9").Tag = Data9

            LVData.Columns.Add("10", "واحد", 50)
            Dim Data10 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data10.ColumnName = "OfUnits"
            Data10.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("10").Tag = Data10

            LVData.Columns.Add("11", "طبقه", 50)
            Dim Data11 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data11.ColumnName = "OfStates"
            Data11.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("11").Tag = Data11

            LVData.Columns.Add("12", "تعدادخواب", 70)
            Dim Data12 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data12.ColumnName = "BedRooms"
            Data12.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("12").Tag = Data12

            LVData.Columns.Add("13", "سن بنا", 60)
            Dim Data13 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data13.ColumnName = "AgeMelk"
            Data13.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("13").Tag = Data13

            LVData.Columns.Add("14", "تراكم", 60)
            Dim Data14 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data14.ColumnName = "Density"
            Data14.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("14").Tag = Data14

            LVData.Columns.Add("15", "مساحت زمين", 80)
            Dim Data15 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data15.ColumnName = "Area"
            Data15.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("15").Tag = Data15

            LVData.Columns.Add("16", "زيربنا", 80)
            Dim Data16 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data16.ColumnName = "Infrastructure"
            Data16.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("16").Tag = Data16

            LVData.Columns.Add("17", "طول", 75)
            Dim Data17 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data17.ColumnName = "Length"
            Data17.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("17").Tag = Data17

            LVData.Columns.Add("18", "عرض", 75)
            Dim Data18 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data18.ColumnName = "Width"
            Data18.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("18").Tag = Data18

            LVData.Columns.Add("19", "زيرزمين", 75)
            Dim Data19 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data19.ColumnName = "Basement"
            Data19.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("19").Tag = Data19
            LVData.Columns.Add("20", "متراژبالكن", 75)
            Dim Data20 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data20.ColumnName = "Balcony"
            Data20.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("20").Tag = Data20
            LVData.Columns.Add("21", "اصلاحي", 75)
            Dim Data21 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data21.ColumnName = "Eslahi"
            Data21.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("21").Tag = Data21
            LVData.Columns.Add("22", "حياط", 75)
            Dim Data22 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data22.ColumnName = "Yard"
            Data22.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("22").Tag = Data22
            LVData.Columns.Add("23", "حيات خلوت", 75)
            Dim Data23 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data23.ColumnName = "YardFree"
            Data23.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("23").Tag = Data23
            ' TypeKarbari, Jahat, Nama and HomeStatus are also marked as combo columns: each names
            ' its lookup table, with Id as the key field and Name as the display field, and a
            ' Decimal IdType.
            LVData.Columns.Add("24", "نوع كاربري", 70)
            Dim Data24 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data24.ColumnName = "TypeKarbari"
            Data24.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            Data24.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            Data24.IsCombo = True
            Data24.IdName = "Id"
            Data24.ShowCombo = "Name"
            Data24.tblNameOrViewName = "tblTypeKarbari"
            LVData.Columns.Item("24").Tag = Data24
            LVData.Columns.Add("25", "جهت", 50)
            Dim Data25 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data25.ColumnName = "Jahat"
            Data25.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            Data25.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            Data25.IsCombo = True
            Data25.IdName = "Id"
            Data25.ShowCombo = "Name"
            Data25.tblNameOrViewName = "tblJahat"
            LVData.Columns.Item("25").Tag = Data25
            LVData.Columns.Add("26", "سرويس مستخدم", 100)
            Dim Data26 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data26.ColumnName = "Service"
            Data26.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("26").Tag = Data26
            LVData.Columns.Add("27", "نما", 80)
            Dim Data27 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data27.ColumnName = "Nama"
            Data27.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            Data27.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            Data27.IsCombo = True
            Data27.IdName = "Id"
            Data27.ShowCombo = "Name"
            Data27.tblNameOrViewName = "tblNama"
            LVData.Columns.Item("27").Tag = Data27
            LVData.Columns.Add("28", "وضعيت", 70)
            Dim Data28 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data28.ColumnName = "HomeStatus"
            Data28.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            Data28.IdType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            Data28.IsCombo = True
            Data28.IdName = "Id"
            Data28.ShowCombo = "Name"
            Data28.tblNameOrViewName = "tblHomeStatus"
            LVData.Columns.Item("28").Tag = Data28
            LVData.Columns.Add("29", "سند", 80)
            Dim Data29 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data29.ColumnName = "Sanad"
            Data29.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("29").Tag = Data29
            LVData.Columns.Add("30", "وام", 80)
            Dim Data30 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data30.ColumnName = "Vam"
            Data30.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns.Item("30").Tag = Data30
            LVData.Columns.Add("31", "شرح", 150)
            Dim Data31 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data31.ColumnName = "Description"
            Data31.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("31").Tag = Data31

            LVData.Columns.Add("33", "تاريخ تحويل", 80)
            Dim Data33 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data33.ColumnName = "DateTahvil"
            Data33.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Date
            LVData.Columns.Item("33").Tag = Data33

            LVData.Columns.Add("34", "تلفن1 مالك", 120)
            Dim Data34 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data34.ColumnName = "Tel1Persons"
            Data34.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("34").Tag = Data34

            LVData.Columns.Add("35", "تلفن2 مالك", 120)
            Dim Data35 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data35.ColumnName = "Tel2Persons"
            Data35.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("35").Tag = Data35

            LVData.Columns.Add("36", "موبايل مالك", 80)
            Dim Data36 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data36.ColumnName = "MobilPersons"
            Data36.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("36").Tag = Data36

            LVData.Columns.Add("37", "فاكس مالك", 100)
            Dim Data37 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data37.ColumnName = "FaxPersons"
            Data37.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("37").Tag = Data37

            LVData.Columns.Add("38", "آدرس مالك", 100)
            Dim Data38 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data38.ColumnName = "AddressPersons"
            Data38.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("38").Tag = Data38

            LVData.Columns.Add("39_1", "وضعيت فروش", 100)
            Dim Data39_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data39_1.ColumnName = "SaleStatus"
            Data39_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("39_1").Tag = Data39_1

            LVData.Columns.Add("39", "ويرايش گر", 100)
            Dim Data39 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Data39.ColumnName = "UserEditor"
            Data39.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("39").Tag = Data39


            ' The media column has neither a key nor a Tag. It sits at index 41, just before the
            ' dynamic columns.
            LVData.Columns.Add("فيلم يا تصوير", 100)

            ' Dynamic columns must come after every fixed column, because FillLst expects them to
            ' start at index 42. Widths are loaded last so that saved widths also cover the
            ' dynamic columns.
            CreateDynamicColumn(LVData)
            LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one column per row of Tables(1) returned by FillDsFacility, using the row's Name as the
    ''' header and its Id as the Tag. FillLst passes that Tag to FindFacilityDetailsForPishForoosh.
    ''' Returns False without a message when no DataSet comes back or anything throws, leaving only
    ''' the fixed columns.
    ''' </summary>
    Private Function CreateDynamicColumn(ByVal LV As ListView) As Boolean
        Dim R As New RequireClass.ResultBack.PublicResultBackProfessional
        Try
            Dim ds As DataSet = (New LoadClass.LoadDSTable.FillDs).FillDsFacility(ConnStr, "", True)
            If Not ds Is Nothing Then
                Dim Ch As ColumnHeader
                For I As Integer = 0 To ds.Tables(1).Rows.Count - 1
                    Ch = New ColumnHeader
                    Ch.Tag = ds.Tables(1).Rows(I).Item("Id")
                    Ch.Text = ds.Tables(1).Rows(I).Item("Name")
                    LV.Columns.Add(Ch)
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
    ''' Inserts a copy of Sv through InsertPishForoosh and returns in R.Obj the scalar the procedure
    ''' sends back, which the copy handler uses as the new parent Id. The copy keeps Sv's fields,
    ''' except that UserEditor starts as DBNull and MDate, SDate and UserName describe the copy
    ''' itself. On error it shows a message and returns Result False, ResultError True and Obj
    ''' Nothing.
    ''' </summary>
    Public Function AddDataStatic_Copy(ByVal Sv As RequireClass.SaveItem.PublicPishForooshStaticSaveItem, ByVal UserName As String) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim Sqlcon As New SqlClient.SqlConnection
        Try
            Sqlcon.ConnectionString = ConnStr
            With Sqlcmd
                .CommandType = CommandType.StoredProcedure
                .Connection = Sqlcon
                .CommandText = "InsertPishForoosh"

                .Parameters.Add("@Address", SqlDbType.VarChar, 200)
                .Parameters.Add("@IdPersons", SqlDbType.Decimal)
                .Parameters.Add("@IdStreet", SqlDbType.Decimal)
                .Parameters.Add("@IdMelkType", SqlDbType.Decimal)
                .Parameters.Add("@IdTypeKarbari", SqlDbType.Decimal)
                .Parameters.Add("@IdJahat", SqlDbType.Decimal)
                .Parameters.Add("@IdNama", SqlDbType.Decimal)
                .Parameters.Add("@IdHomeStatus", SqlDbType.Decimal)
                .Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
                .Parameters.Add("@Estates", SqlDbType.Decimal)
                .Parameters.Add("@Units", SqlDbType.Decimal)
                .Parameters.Add("@BedRooms", SqlDbType.Decimal)
                .Parameters.Add("@OfStates", SqlDbType.Decimal)
                .Parameters.Add("@OfUnits", SqlDbType.Decimal)
                .Parameters.Add("@Area", SqlDbType.Real)
                .Parameters.Add("@Infrastructure", SqlDbType.Real)
                .Parameters.Add("@Basement", SqlDbType.Real)
                .Parameters.Add("@Balcony", SqlDbType.Real)
                .Parameters.Add("@Eslahi", SqlDbType.Real)
                .Parameters.Add("@Density", SqlDbType.Real)
                .Parameters.Add("@AgeMelk", SqlDbType.Decimal)
                .Parameters.Add("@Yard", SqlDbType.Real)
                .Parameters.Add("@YardFree", SqlDbType.Real)
                .Parameters.Add("@Length", SqlDbType.Real)
                .Parameters.Add("@Width", SqlDbType.Real)
                .Parameters.Add("@Vam", SqlDbType.Decimal)
                .Parameters.Add("@Sanad", SqlDbType.VarChar, 100)
                .Parameters.Add("@Service", SqlDbType.Real)
                .Parameters.Add("@Description", SqlDbType.VarChar, 200)
                .Parameters.Add("@DateForosh", SqlDbType.DateTime)
                .Parameters.Add("@DateTahvil", SqlDbType.DateTime)
                .Parameters.Add("@MetrPrice", SqlDbType.Decimal)
                .Parameters.Add("@Price", SqlDbType.Decimal)
                .Parameters.Add("@MDate", SqlDbType.DateTime)
                .Parameters.Add("@SDate", SqlDbType.VarChar, 10)
                .Parameters.Add("@UserName", SqlDbType.VarChar, 50)
                .Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

                ' Values are passed as trimmed strings, and ADO converts each to its declared
                ' SqlDbType when the command runs. A string that does not convert, such as a
                ' non-numeric Area, therefore fails at ExecuteScalar and lands in the Catch.
                .Parameters("@Address").Value = Trim(Sv.AddressMelk)
                .Parameters("@IdPersons").Value = Trim(Sv.Persons.Id)
                .Parameters("@IdStreet").Value = Trim(Sv.Street.Id)
                .Parameters("@IdMelkType").Value = Trim(Sv.MelkType.Id)
                .Parameters("@IdTypeKarbari").Value = Trim(Sv.Karbari.Id)
                .Parameters("@IdJahat").Value = Trim(Sv.Jahat.Id)
                .Parameters("@IdNama").Value = Trim(Sv.Nama.Id)
                .Parameters("@IdHomeStatus").Value = Trim(Sv.HomeStatus.Id)
                .Parameters("@IdSaleStatus").Value = Trim(Sv.SaleStatus.Id)
                .Parameters("@Estates").Value = Trim(Sv.Estates)
                .Parameters("@Units").Value = Trim(Sv.Units)
                .Parameters("@BedRooms").Value = Trim(Sv.BedRooms)
                .Parameters("@OfStates").Value = Trim(Sv.OfStates)
                .Parameters("@OfUnits").Value = Trim(Sv.OfUnits)
                .Parameters("@Area").Value = Trim(Sv.Area)
                .Parameters("@Infrastructure").Value = Trim(Sv.Infrastructure)
                .Parameters("@Basement").Value = Trim(Sv.Basement)
                .Parameters("@Balcony").Value = Trim(Sv.Balcony)
                .Parameters("@Eslahi").Value = Trim(Sv.Eslahi)
                .Parameters("@Density").Value = Trim(Sv.Density)
                .Parameters("@AgeMelk").Value = Trim(Sv.AgeMelk)
                .Parameters("@Yard").Value = Trim(Sv.Yard)
                .Parameters("@YardFree").Value = Trim(Sv.YardFree)
                .Parameters("@Length").Value = Trim(Sv.Length)
                .Parameters("@Width").Value = Trim(Sv.Width)
                .Parameters("@Vam").Value = Trim(Sv.Vam)
                .Parameters("@Sanad").Value = Trim(Sv.Sanad)
                .Parameters("@Service").Value = Trim(Sv.Service)
                .Parameters("@Description").Value = Trim(Sv.Desc)
                ' Dates pass through ClassDateTime.miladi before being sent as DateTime, which
                ' reverses the display conversion used in FillLst.
                .Parameters("@DateForosh").Value = (New ClassDateTime).miladi(Sv.DateForosh)
                .Parameters("@DateTahvil").Value = (New ClassDateTime).miladi(Sv.DateTahvil)
                .Parameters("@MetrPrice").Value = Trim(Sv.MetrPrice)
                .Parameters("@Price").Value = Trim(Sv.Price)
                ' MDate is today's short date string, and SDate is computed from that same value,
                ' so both describe the same day.
                .Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
                .Parameters("@SDate").Value = (New ClassDateTime).GetshamsiHistory(.Parameters("@MDate").Value)
                .Parameters("@UserName").Value = GetSetUserName
                ' DBNull leaves the new record without an editor, so no one holds its lock.
                .Parameters("@UserEditor").Value = DBNull.Value

                Sqlcon.Open()
                ' ExecuteScalar returns the first column of the first row the procedure returns.
                R.Obj = .ExecuteScalar
                R.Result = True
                R.ResultError = False
                Sqlcon.Close()
            End With
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به پيش فروش ملك با شكست روبه رو گرديد.")
            R.Obj = Nothing
            R.Result = False
            R.ResultError = True
        Finally
            If Sqlcon.State = ConnectionState.Open Then Sqlcon.Close()
        End Try
        Return R
    End Function

    ''' <summary>
    ''' Inserts one facility link, IdFacility and IdFacilityDetails, under IdPishForooshNew through
    ''' InsertPishForooshFacility. Its result has the same shape as AddDataStatic_Copy, with Obj
    ''' always Nothing.
    ''' </summary>
    Public Function AddDataDynamic_Copy(ByVal sv As RequireClass.SaveItem.PublicPishForooshSaveItem, ByVal IdPishForooshNew As Decimal, ByVal UserName As String) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Dim Cob As New ComboBox
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim Sqlcon As New SqlClient.SqlConnection
        Try
            Sqlcon.ConnectionString = ConnStr
            With Sqlcmd
                .CommandType = CommandType.StoredProcedure
                .Connection = Sqlcon
                .CommandText = "InsertPishForooshFacility"
                .Parameters.Add("@IdPishForoosh", SqlDbType.Decimal)
                .Parameters.Add("@IdFacility", SqlDbType.Decimal)
                .Parameters.Add("@IdFacilityDetails", SqlDbType.Decimal)

                ' Parameters are set by position, matching the order of the Add calls above, so
                ' reordering one requires reordering the other.
                .Parameters(0).Value = IdPishForooshNew
                .Parameters(1).Value = sv.IdFacility
                .Parameters(2).Value = sv.IdFacilityDetails

                Sqlcon.Open()
                .ExecuteNonQuery()
                Sqlcon.Close()
                R.Obj = Nothing
                R.Result = True
                R.ResultError = False
            End With
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به پيش فروش ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            R.Obj = Nothing
            R.Result = False
            R.ResultError = True
        Finally
            If Sqlcon.State = ConnectionState.Open Then Sqlcon.Close()
        End Try
        Return R
    End Function

    ''' <summary>
    ''' Copies one stored file under the new parent, taking its content, size, type, MCDate,
    ''' description and name from sv. MDate, SDate and UserName are stamped fresh, as in
    ''' AddDataStatic_Copy.
    ''' </summary>
    Public Function AddDataPic_Copy(ByVal sv As RequireClass.SaveItem.FileSaveItem, ByVal IdPishForooshNew As Decimal, ByVal UserName As String) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim Sqlcon As New SqlClient.SqlConnection
        Try
            Sqlcon.ConnectionString = ConnStr
            With Sqlcmd
                .CommandType = CommandType.StoredProcedure
                .Connection = Sqlcon
                .CommandText = "InsertImageVideoPishForoosh"
                .Parameters.Add("@IdPishForoosh", SqlDbType.Decimal)
                .Parameters.Add("@Pic", SqlDbType.Image)
                .Parameters.Add("@FSize", SqlDbType.VarChar, 50)
                .Parameters.Add("@FileType", SqlDbType.VarChar, 10)
                .Parameters.Add("@MCDate", SqlDbType.DateTime)
                .Parameters.Add("@Description", SqlDbType.VarChar, 500)
                .Parameters.Add("@Name", SqlDbType.VarChar, 255)
                .Parameters.Add("@MDate", SqlDbType.DateTime)
                .Parameters.Add("@SDate", SqlDbType.VarChar, 10)
                .Parameters.Add("@UserName", SqlDbType.NVarChar, 50)

                .Parameters("@IdPishForoosh").Value = IdPishForooshNew
                .Parameters("@Pic").Value = sv.PIC
                .Parameters("@FSize").Value = sv.FSize
                .Parameters("@FileType").Value = sv.FileType
                .Parameters("@MCDate").Value = sv.MCDate
                .Parameters("@Description").Value = Trim(sv.Description)
                .Parameters("@Name").Value = Trim(sv.Name)
                .Parameters("@MDate").Value = Date.Now.ToShortDateString()
                ' SDate comes from the MDate value just set, so both describe the same day.
                .Parameters("@SDate").Value = (New ClassDateTime).GetshamsiHistory(.Parameters("@MDate").Value)
                .Parameters("@UserName").Value = GetSetUserName
                Sqlcon.Open()
                .ExecuteNonQuery()
                Sqlcon.Close()
                R.Obj = Nothing
                R.Result = True
                R.ResultError = False

            End With
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به پيش فروش ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            R.Obj = Nothing
            R.Result = False
            R.ResultError = True
        Finally
            If Sqlcon.State = ConnectionState.Open Then Sqlcon.Close()
        End Try
        Return R
    End Function

    ''' <summary>
    ''' Copies one condition row, DateStep, PriceStep and IncreaseStep, under the new parent through
    ''' InsertPishForooshConditions. On success Obj is left unset; on failure it is Nothing.
    ''' </summary>
    Public Function AddDataConditions_Copy(ByVal sv As RequireClass.SaveItem.PublicConditionsSaveItem, ByVal IdPishForooshNew As Decimal, ByVal UserName As String) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim Sqlcon As New SqlClient.SqlConnection
        Try
            Sqlcon.ConnectionString = ConnStr
            With Sqlcmd
                .CommandType = CommandType.StoredProcedure
                .Connection = Sqlcon
                .CommandText = "InsertPishForooshConditions"
                ' The connection opens before the parameters are added; this is fine because
                ' nothing runs until ExecuteNonQuery.
                Sqlcon.Open()
                .Parameters.Add("@IdPishForoosh", SqlDbType.Decimal)
                .Parameters.Add("@DateStep", SqlDbType.DateTime)
                .Parameters.Add("@PriceStep", SqlDbType.Decimal)
                .Parameters.Add("@IncreaseStep", SqlDbType.VarChar, 200)

                .Parameters("@IdPishForoosh").Value = IdPishForooshNew
                .Parameters("@DateStep").Value = sv.DateStep
                .Parameters("@PriceStep").Value = sv.PriceStep
                .Parameters("@IncreaseStep").Value = sv.IncreaseStep

                .ExecuteNonQuery()
                R.Result = True
                R.ResultError = False
                Sqlcon.Close()
            End With
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به پيش فروش ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به شرايط پيش فروش ملك با شكست روبه رو گرديد. به منظور ثبت شرايط ،اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            R.Obj = Nothing
            R.Result = False
            R.ResultError = True
        Finally
            If Sqlcon.State = ConnectionState.Open Then Sqlcon.Close()
        End Try
        Return R
    End Function

   ''' <summary>
   ''' Shows a single modeless quick-search window, creating and configuring it on the first call
   ''' and showing and focusing it again on later calls. If showing the kept instance throws, for
   ''' example after it was closed and disposed, a new one is built with the same settings. It
   ''' receives the connection string, StrSearch2 as a fixed extra condition, this form as its
   ''' parent and LVData's columns.
   ''' </summary>
   Private Sub ShowFrmQuickSearch()
      If FrmQuickSearch Is Nothing Then
         FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
         FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.Contains
         FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
         FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.OnOneColumn
         FrmQuickSearch.SetConnStr = ConnStr
         FrmQuickSearch.SetMyParentForm = Me
         ' The columns are passed with their Tags, which carry each column's view name and type.
         FrmQuickSearch.ColumnNames = LVData.Columns
         FrmQuickSearch.DisplayText = Text
         FrmQuickSearch.Show()
      Else
         Try
            FrmQuickSearch.Show()
            FrmQuickSearch.Focus()
         Catch ex As Exception
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.Contains
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.OnOneColumn
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch2
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Text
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


    ''' <summary>
    ''' Opens the report designer modally with this form as parent, its caption, the user and
    ''' LVData, and shows a message on error. The cursor is reset to the default afterwards in every
    ''' case.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim frmMDR As New FrmManageDesignReport
            frmMDR.GetSetParentObject = Me
            frmMDR.TopMost = Me.TopMost
            frmMDR.GozareshDesc1 = Me.Text
            frmMDR.GozareshDesc2 = ""
            frmMDR.GetSetUserName = GetSetUserName
            frmMDR.GetSetParentObject = Me
            frmMDR.GetSetLst = LVData
            frmMDR.CreateSumOfValue = False
            frmMDR.FormModel = FrmManageDesignReport.Model.Type02
            frmMDR.ParentName = Me.Name
            frmMDR.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
End Class
