Imports System.Data.SqlClient
Imports WinAppXml.ProjectSecurity
Imports RequireClass
Imports WinCreatorComponent
Imports System.Windows.Forms
Imports WinSearchCreator

Public Class FrmSabteForooshVam
    ''' <summary>
    ''' Connection string read from the application settings in the Load handler. FillDs,
    ''' ExcuteDelData, the lookups and the child forms all use it, so nothing may query the database
    ''' before Load has set it.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' SQL condition text that FillDs places in the WHERE clause. An empty string means no extra
    ''' filter. It is set by the search dialog and cleared by the show-all menu item.
    ''' </summary>
    Dim StrSearch As String = ""
    Public ArrayOfDynamic As New ArrayList
    ''' <summary>
    ''' Scratch record filled by ActiveUserEditor. The edit handler reads its UserEditor afterwards
    ''' to name the user who holds the row, so that message is only correct right after an
    ''' ActiveUserEditor call for the same row.
    ''' </summary>
    Dim Svitem As New SaveItem.PublicSabteVamSaveItem
    Public GetSetAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation = CssEnum.ShareCssEnum.AmlakOperation.Estelam
    ''' <summary>
    ''' Year id that FillDs passes to LoadOneSal to get the date range of the year. It is also
    ''' handed on to the add/edit form. Values are trimmed when set.
    ''' </summary>
    Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Record to reselect after each refresh. FillLst selects the first row whose Id equals this
    ''' item's Id.
    ''' </summary>
    Dim SVSabteVam As New SaveItem.PublicSabteVamSaveItem
    Property GetSetSV() As SaveItem.PublicSabteVamSaveItem
        Get
            Return SVSabteVam
        End Get
        Set(ByVal value As SaveItem.PublicSabteVamSaveItem)
            SVSabteVam = value
        End Set
    End Property

    Dim NewSalId As String = ""
    ''' <summary>
    ''' The quick-search form receives this value as its base filter, and the search dialog replaces
    ''' it.
    ''' </summary>
    Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property

    ''' <summary>
    ''' Picker mode switch. When True, Enter or a double-click returns the selection through Me.Tag
    ''' and closes the form. When False, those gestures do nothing here.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    ''' <summary>
    ''' In picker mode, Enter stores the ListView's SelectedItems collection in Tag, or Nothing when
    ''' no row is selected, and then closes. The caller reads the Tag after the form is closed.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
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
    ''' Same hand-back as the Enter key. A double-click with no row selected still closes the form,
    ''' leaving Tag as Nothing.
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

    ''' <summary>
    ''' Menu key used by the permission loader in the context menu and by the report form.
    ''' </summary>
    Dim MenuName As String = "MenuItem0313"
    Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property


    ''' <summary>
    ''' Current user name, trimmed on set. ActiveUserEditor compares it, also trimmed, with a
    ''' record's UserEditor to decide whether this user may edit or delete the record.
    ''' </summary>
    Dim UserName As String = ""
    Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' The order matters here. The help hook is attached first, then the connection string is
    ''' loaded, then the columns are built, then the saved list state is applied, and the rows are
    ''' filled last. The columns must exist before FillLst adds subitems, and ConnStr must be set
    ''' before FillDs runs.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "ثبت فروش وام")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' Saves the column widths under the form name. CreateColumn reads them back with
    ''' LoadWidthOFColumn on the next load.
    ''' </summary>
    Private Sub FrmSabteForooshVam_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    ''' <summary>
    ''' Chains FillDs into FillLst and returns FillLst's result. True means the list was rebuilt.
    ''' False means an error was already shown to the user.
    ''' </summary>
    Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function

    ''' <summary>
    ''' Single quick-search window kept for this form's lifetime. ShowFrmQuickSearch creates it the
    ''' first time and reuses it after that.
    ''' </summary>
    Dim FrmQuickSearch As FrmQuickSearchByName
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Builds and runs the select on VIEW_SabteVam. The rows are limited to the DateSabt range of
    ''' the chosen year and, when StrSe is not empty, to that extra condition too.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim Ds As New DataSet
        Dim Sqlstr As String
        Dim Dt As New DataTable
        Dim Da As New SqlClient.SqlDataAdapter
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Dim StrListSalInDate As String = ""
            Dim SalItem As New SaveItem.PublicSalSaveItem
            ' Loads the year record for GetSetNewSalId. Only a result with Result set and
            ' ResultError clear lets the query run.
            Dim ResultBackOfFindActiveSal As ResultBack.PublicResultBackProfessional = (New LoadClass.LoadComboSal).LoadOneSal(GetSetNewSalId, ConnStr)

            If ResultBackOfFindActiveSal.Result And Not ResultBackOfFindActiveSal.ResultError Then
                SalItem = ResultBackOfFindActiveSal.Obj
                ' StartDay and EndDay are converted with miladi and quoted into a closed range, so
                ' records dated on either end day are included.
                StrListSalInDate = " DateSabt >= '" & (New ClassDateTime).miladi(SalItem.StartDay) & "' And DateSabt <='" & (New ClassDateTime).miladi(SalItem.EndDay) & "'"
                ' With a filter the text becomes "Where (StrSe) And (range)". The parentheses keep
                ' an OR inside StrSe from escaping the date limit, so " Id='5' " gives "Where (
                ' Id='5' ) And ( DateSabt >= ... )".
                If StrSe = "" Then
                    Cmd.CommandText = "Select * from VIEW_SabteVam Where (" & StrListSalInDate & ") "
                Else
                    Cmd.CommandText = "Select * from VIEW_SabteVam Where (" & StrSe & ") And (" & StrListSalInDate & ") "
                End If

                ' This empty table takes index 0. Fill then writes its rows into a new table named
                ' "Table" at index 1, which is why FillLst and ActiveUserEditor read Tables(1).
                Ds.Tables.Add(Dt)
                Da.SelectCommand = Cmd
                Cmd.Connection = Cn
                Cn.Open()
                Da.Fill(Ds)
                Cn.Close()
                Return Ds
            Else
                ' When the year cannot be loaded, this shows an error and leaves the function
                ' without a Return, so the result is Nothing. FillLst then fails on ds.Tables,
                ' shows its own message and returns False.
                DialogDescription.Show.ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            ' Closes the connection when an exception was thrown between Open and Close.
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds every ListView row from Tables(1). Each row gets a PublicSabteVamSaveItem in its
    ''' Tag, and the edit, delete and lock checks later read that Tag. The subitems are added in
    ''' exactly the order of the columns made by CreateColumn, so both places must change together.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            ' The old rows are removed first, so a failure partway through leaves only the rows
            ' built so far.
            LVData.Items.Clear()
            Dim VarSetSele As Boolean = False
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim SaveItem As New SaveItem.PublicSabteVamSaveItem

                SaveItem.IdSanad = ds.Tables(1).Rows(i).Item("IdSanad")
                SaveItem.Id = ds.Tables(1).Rows(i).Item("Id")
                SaveItem.Foroshande.Id = ds.Tables(1).Rows(i).Item("IdVam")
                SaveItem.Foroshande.Persons.Id = ds.Tables(1).Rows(i).Item("IdPersonsForoshande")
                SaveItem.Foroshande.Persons.Name = ds.Tables(1).Rows(i).Item("NameForoshande")
                SaveItem.Foroshande.Persons.Family = ds.Tables(1).Rows(i).Item("FamilyForoshande")
                SaveItem.Foroshande.Persons.TelNumber1 = ds.Tables(1).Rows(i).Item("TelNumber1Foroshande")
                SaveItem.Foroshande.Persons.TelNumber2 = ds.Tables(1).Rows(i).Item("TelNumber2Foroshande")
                SaveItem.Foroshande.Persons.FaxNumber = ds.Tables(1).Rows(i).Item("FaxForoshande")
                SaveItem.Foroshande.Persons.Mobil = ds.Tables(1).Rows(i).Item("MobilForoshande")
                SaveItem.Foroshande.Persons.Address = ds.Tables(1).Rows(i).Item("AddressForoshande")
                ' Display name is Name, a space, then Family. For example, Name "Ali" and Family
                ' "Rezaei" give "Ali Rezaei".
                SaveItem.Foroshande.Persons.FN_LN = SaveItem.Foroshande.Persons.Name & " " & SaveItem.Foroshande.Persons.Family
                SaveItem.Foroshande.PriceVam = NzText(ds.Tables(1).Rows(i).Item("PriceVam"))
                SaveItem.Kharidar.Id = ds.Tables(1).Rows(i).Item("IdPersonsKharidar")
                SaveItem.Kharidar.Name = ds.Tables(1).Rows(i).Item("NameKharidar")
                SaveItem.Kharidar.Family = ds.Tables(1).Rows(i).Item("FamilyKharidar")
                SaveItem.Kharidar.TelNumber1 = ds.Tables(1).Rows(i).Item("TelNumber1Kharidar")
                SaveItem.Kharidar.TelNumber2 = ds.Tables(1).Rows(i).Item("TelNumber2Kharidar")
                SaveItem.Kharidar.FaxNumber = ds.Tables(1).Rows(i).Item("FaxKharidar")
                SaveItem.Kharidar.Mobil = ds.Tables(1).Rows(i).Item("MobilKharidar")
                SaveItem.Kharidar.Address = ds.Tables(1).Rows(i).Item("AddressKharidar")
                SaveItem.Kharidar.FN_LN = SaveItem.Kharidar.Name & " " & SaveItem.Kharidar.Family
                SaveItem.Karshenas.Id = ds.Tables(1).Rows(i).Item("IdKarshenas")
                SaveItem.Karshenas.Name = ds.Tables(1).Rows(i).Item("NameKarshenas")
                SaveItem.Karshenas.Family = ds.Tables(1).Rows(i).Item("FamilyKarshenas")
                ' Unlike Foroshande and Kharidar, the Karshenas full name comes ready-made from
                ' the view's Karshenas column rather than being joined here.
                SaveItem.Karshenas.FN_LN = ds.Tables(1).Rows(i).Item("Karshenas")

                SaveItem.PriceSabt = ds.Tables(1).Rows(i).Item("PriceSabt")

                ' A null rate id means no Foroshande rate is linked. The nested rate object is
                ' reset to Nothing and empty names so the list shows blank cells. The price
                ' columns below are read the same way in both cases.
                If ds.Tables(1).Rows(i).Item("IdNerkhForoshande") Is DBNull.Value Then
                    SaveItem.NerkhForoshande.Id = Nothing
                    SaveItem.NerkhForoshande.Name = ""
                    SaveItem.NerkhForoshande.NerkhGroup.Id = Nothing
                    SaveItem.NerkhForoshande.NerkhGroup.Name = ""
                    SaveItem.NerkhForoshande.PriceAz = Nothing
                    SaveItem.NerkhForoshande.PriceTa = Nothing
                    SaveItem.NerkhForoshande.PriceTajamo = Nothing
                    SaveItem.NerkhForoshande.PriceNerkh = Nothing
                Else
                    SaveItem.NerkhForoshande.Id = ds.Tables(1).Rows(i).Item("IdNerkhForoshande")
                    SaveItem.NerkhForoshande.Name = ds.Tables(1).Rows(i).Item("NerkhForoshande")
                    SaveItem.NerkhForoshande.NerkhGroup.Id = ds.Tables(1).Rows(i).Item("IdNerkhGroupForoshande")
                    SaveItem.NerkhForoshande.NerkhGroup.Name = ds.Tables(1).Rows(i).Item("NameNerkhGroupForoshande")
                    SaveItem.NerkhForoshande.PriceAz = ds.Tables(1).Rows(i).Item("PriceAzNerkhForoshande")
                    SaveItem.NerkhForoshande.PriceTa = ds.Tables(1).Rows(i).Item("PriceTaNerkhForoshande")
                    SaveItem.NerkhForoshande.PriceTajamo = ds.Tables(1).Rows(i).Item("PriceTajamoForoshande")
                    SaveItem.NerkhForoshande.PriceNerkh = ds.Tables(1).Rows(i).Item("PriceNerkhPelekaniForoshande")
                End If

                SaveItem.PriceNerkhForoshande = ds.Tables(1).Rows(i).Item("PriceNerkhForoshande")
                SaveItem.PriceNerkhSabetForoshande = ds.Tables(1).Rows(i).Item("PriceNerkhSabetForoshande")

                ' Same null handling as the Foroshande rate, applied to the Kharidar rate.
                If ds.Tables(1).Rows(i).Item("IdNerkhKharidar") Is DBNull.Value Then
                    SaveItem.NerkhKharidar.Id = Nothing
                    SaveItem.NerkhKharidar.Name = ""
                    SaveItem.NerkhKharidar.NerkhGroup.Id = Nothing
                    SaveItem.NerkhKharidar.NerkhGroup.Name = ""
                    SaveItem.NerkhKharidar.PriceAz = Nothing
                    SaveItem.NerkhKharidar.PriceTa = Nothing
                    SaveItem.NerkhKharidar.PriceTajamo = Nothing
                    SaveItem.NerkhKharidar.PriceNerkh = Nothing
                Else
                    SaveItem.NerkhKharidar.Id = ds.Tables(1).Rows(i).Item("IdNerkhKharidar")
                    SaveItem.NerkhKharidar.Name = ds.Tables(1).Rows(i).Item("NerkhKharidar")
                    SaveItem.NerkhKharidar.NerkhGroup.Id = ds.Tables(1).Rows(i).Item("IdNerkhGroupKharidar")
                    SaveItem.NerkhKharidar.NerkhGroup.Name = ds.Tables(1).Rows(i).Item("NameNerkhGroupKharidar")
                    SaveItem.NerkhKharidar.PriceAz = ds.Tables(1).Rows(i).Item("PriceAzNerkhKharidar")
                    SaveItem.NerkhKharidar.PriceTa = ds.Tables(1).Rows(i).Item("PriceTaNerkhKharidar")
                    SaveItem.NerkhKharidar.PriceTajamo = ds.Tables(1).Rows(i).Item("PriceTajamoKharidar")
                    SaveItem.NerkhKharidar.PriceNerkh = ds.Tables(1).Rows(i).Item("PriceNerkhPelekaniKharidar")
                End If

                SaveItem.PriceNerkhKharidar = ds.Tables(1).Rows(i).Item("PriceNerkhKharidar")
                SaveItem.PriceNerkhSabetKharidar = ds.Tables(1).Rows(i).Item("PriceNerkhSabetKharidar")

                ' The Karshenas rate keeps only an id and a name. A null id blanks both.
                If ds.Tables(1).Rows(i).Item("IdNerkhKarshenas") Is DBNull.Value Then
                    SaveItem.NerkhKarshenas.Id = Nothing
                    SaveItem.NerkhKarshenas.Name = ""
                Else
                    SaveItem.NerkhKarshenas.Id = ds.Tables(1).Rows(i).Item("IdNerkhKarshenas")
                    SaveItem.NerkhKarshenas.Name = ds.Tables(1).Rows(i).Item("NerkhKarshenas")
                End If

                SaveItem.PriceNerkhKarshenas = ds.Tables(1).Rows(i).Item("PriceNerkhKarshenas")
                SaveItem.PriceNerkhSabetKarshenas = ds.Tables(1).Rows(i).Item("PriceNerkhSabetKarshenas")

                SaveItem.DateSabt = ds.Tables(1).Rows(i).Item("DateSabt")
                SaveItem.ShomareSabt = ds.Tables(1).Rows(i).Item("ShomareSabt")
                SaveItem.Description = ds.Tables(1).Rows(i).Item("Description")

                ' A null editor is kept as DBNull.Value and not converted. A null here is what
                ' ActiveUserEditor treats as an unlocked record, and the subitem code below shows
                ' it as an empty cell.
                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) Then
                    SaveItem.UserEditor = DBNull.Value
                Else
                    SaveItem.UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If

                ' Combined Kharidar phone stored in the Tag only. If one number is empty the other
                ' is used alone; if both are present they are joined, so "111" and "222" give
                ' "111,222". If both are empty the result is "".
                If SaveItem.Kharidar.TelNumber1 = "" Then
                    SaveItem.TelKharidar = SaveItem.Kharidar.TelNumber2
                ElseIf SaveItem.Kharidar.TelNumber2 = "" Then
                    SaveItem.TelKharidar = SaveItem.Kharidar.TelNumber1
                ElseIf Not SaveItem.Kharidar.TelNumber1 = "" And Not SaveItem.Kharidar.TelNumber2 = "" Then
                    SaveItem.TelKharidar = SaveItem.Kharidar.TelNumber1 & "," & SaveItem.Kharidar.TelNumber2
                End If

                ' Same rule for the Foroshande phone numbers.
                If SaveItem.Foroshande.Persons.TelNumber1 = "" Then
                    SaveItem.TelForoshande = SaveItem.Foroshande.Persons.TelNumber2
                ElseIf SaveItem.Foroshande.Persons.TelNumber2 = "" Then
                    SaveItem.TelForoshande = SaveItem.Foroshande.Persons.TelNumber1
                ElseIf Not SaveItem.Foroshande.Persons.TelNumber1 = "" And Not SaveItem.Foroshande.Persons.TelNumber2 = "" Then
                    SaveItem.TelForoshande = SaveItem.Foroshande.Persons.TelNumber1 & "," & SaveItem.Foroshande.Persons.TelNumber2
                End If

                Dim Lvi As New ListViewItem

                ' Row numbers are zero-padded to the digit count of the row total. With 120 rows
                ' the format is "{0:D3}", so the seventh row shows "007", which keeps text sorting
                ' in numeric order.
                Lvi.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", (i + 1))
                Lvi.SubItems.Add(SaveItem.IdSanad)
                ' DateSabt is shown through GetshamsiHistory. The edit and delete checks convert
                ' the Tag's DateSabt the same way before comparing it with the cutoff date.
                Lvi.SubItems.Add((New ClassDateTime).GetshamsiHistory(SaveItem.DateSabt))
                Lvi.SubItems.Add(SaveItem.Foroshande.Id)
                Lvi.SubItems.Add(SaveItem.Foroshande.Persons.Name)
                Lvi.SubItems.Add(SaveItem.Foroshande.Persons.Family)

                Lvi.SubItems.Add(SaveItem.Foroshande.PriceVam)

                Lvi.SubItems.Add(SaveItem.Kharidar.Name)
                Lvi.SubItems.Add(SaveItem.Kharidar.Family)

                Lvi.SubItems.Add(SaveItem.ShomareSabt)
                Lvi.SubItems.Add(SaveItem.PriceSabt)

                Lvi.SubItems.Add(SaveItem.Karshenas.FN_LN)

                ' The name cell is blank when the stored name is DBNull. It also shows "" when the
                ' null branch above cleared the rate.
                If Not SaveItem.NerkhForoshande.Name Is DBNull.Value Then
                    Lvi.SubItems.Add(SaveItem.NerkhForoshande.Name)
                Else
                    Lvi.SubItems.Add("")
                End If

                Lvi.SubItems.Add(SaveItem.PriceNerkhForoshande)
                Lvi.SubItems.Add(SaveItem.PriceNerkhSabetForoshande)

                If Not SaveItem.NerkhKharidar.Name Is DBNull.Value Then
                    Lvi.SubItems.Add(SaveItem.NerkhKharidar.Name)
                Else
                    Lvi.SubItems.Add("")
                End If

                Lvi.SubItems.Add(SaveItem.PriceNerkhKharidar)
                Lvi.SubItems.Add(SaveItem.PriceNerkhSabetKharidar)

                If Not SaveItem.NerkhKarshenas.Name Is DBNull.Value Then
                    Lvi.SubItems.Add(SaveItem.NerkhKarshenas.Name)
                Else
                    Lvi.SubItems.Add("")
                End If

                Lvi.SubItems.Add(SaveItem.PriceNerkhKarshenas)
                Lvi.SubItems.Add(SaveItem.PriceNerkhSabetKarshenas)

                Lvi.SubItems.Add(SaveItem.Description)
                Lvi.SubItems.Add(SaveItem.Foroshande.Persons.TelNumber1)
                Lvi.SubItems.Add(SaveItem.Foroshande.Persons.TelNumber2)
                Lvi.SubItems.Add(SaveItem.Foroshande.Persons.Mobil)
                Lvi.SubItems.Add(SaveItem.Foroshande.Persons.FaxNumber)
                Lvi.SubItems.Add(SaveItem.Foroshande.Persons.Address)
                Lvi.SubItems.Add(SaveItem.Kharidar.TelNumber1)
                Lvi.SubItems.Add(SaveItem.Kharidar.TelNumber2)
                Lvi.SubItems.Add(SaveItem.Kharidar.Mobil)
                Lvi.SubItems.Add(SaveItem.Kharidar.FaxNumber)
                Lvi.SubItems.Add(SaveItem.Kharidar.Address)

                ' Shows the editor's user name, or a blank cell when the record is not held by
                ' anyone.
                If Not SaveItem.UserEditor Is DBNull.Value Then
                    Lvi.SubItems.Add(SaveItem.UserEditor)
                Else
                    Lvi.SubItems.Add("")
                End If

                Lvi.StateImageIndex = 0
                ' The full record travels with the row. The edit form receives it, and the delete
                ' and lock code reads Id, IdSanad, DateSabt, Foroshande.Id and Kharidar.Id from
                ' it.
                Lvi.Tag = SaveItem

                Lvi.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                Lvi.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(Lvi)
                ' Selects only the first row whose Id matches GetSetSV. VarSetSele stops later
                ' matches from also being selected.
                If Not GetSetSV Is Nothing And VarSetSele = False Then
                    If GetSetSV.Id = SaveItem.Id Then
                        Lvi.Selected = True
                        VarSetSele = True
                    End If
                End If
            Next
            ' With no match, the first row is selected so a selection exists whenever the list has
            ' rows. An empty result leaves nothing selected.
            If VarSetSele = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items.Item(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Drops any active filter and reloads every record of the current year.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' Opens one edit dialog for each selected row, one after another. Each row must pass three
    ''' checks: its date must come after the cutoff date, no commission or Karshenas payment may be
    ''' recorded for it, and the editor lock must be free or held by this user. The list is not
    ''' refreshed here.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i = 0 To LVData.SelectedItems.Count - 1
            Dim FrmA As New FrmAddEditSabteForooshVam
            FrmA.GetSetUserName = GetSetUserName
            FrmA.GetSetAmlakOperation = GetSetAmlakOperation
            FrmA.GetSetRadif = Me.LVData.SelectedItems(i).Text
            FrmA.GetSetProperties = Me.LVData.SelectedItems(i).Tag
            FrmA.GetSetItem = Me.LVData.SelectedItems.Item(i)
            FrmA.GetSetNewSalId = GetSetNewSalId
            FrmA.GetSetFormMode = FrmAddEditSabteForooshVam.FormMode.EditeMode
            Dim DateGhatiNo As String = ""
            ' Reads the cutoff date. When the lookup fails, DateGhatiNo stays "", and "" compares
            ' lower than any non-empty date text, so the row counts as open.
            Dim ResultBackOfFindUserEditorForDateGhati As ResultBack.PublicResultBackProfessional = (New RequireClass.FindItem).FindUserEditorForDateGhati(ConnStr)
            If ResultBackOfFindUserEditorForDateGhati.Result And Not ResultBackOfFindUserEditorForDateGhati.ResultError Then
                DateGhatiNo = ResultBackOfFindUserEditorForDateGhati.Obj.DateGhati
            End If
            Dim DateGhati_Shamsi As String = DateGhatiNo
            Dim Date_Shamsi As String = (New ClassDateTime).GetshamsiHistory(Me.LVData.SelectedItems.Item(i).Tag.DateSabt)

            ' Both dates are compared as text. The comparison follows calendar order only when
            ' both strings have the same fixed-width layout.
            If DateGhati_Shamsi < Date_Shamsi Then
                ' True when a commission-receipt or Karshenas-payment document refers to this
                ' record's Id. Such records are reported by row number instead of being edited.
                Dim Havaleh As Boolean = (New FindItem).FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteVam(ConnStr, Me.LVData.SelectedItems.Item(i).Tag.Id)
                If Havaleh Then
                    DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & Me.LVData.SelectedItems.Item(i).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' ActiveUserEditor also refills Svitem, so the message in the Else branch can
                    ' name the user who holds the record.
                    If ActiveUserEditor(Me.LVData.SelectedItems.Item(i).Tag.Id, GetSetUserName) Then
                        FrmA.ShowDialog()
                    Else
                        DialogDescription.Show.InfoMsgBox(" ركورد رديف " & Me.LVData.SelectedItems.Item(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    End If
                End If
            Else
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhatiNo & "قطعي شده اند.")
            End If
            ' The dialog is disposed on every pass, whether or not it was shown.
            FrmA.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Opens the add form in new mode. It receives the ListView through GetSetLst instead of this
    ''' form refreshing afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FrmA As New FrmAddEditSabteForooshVam
        FrmA.GetSetAmlakOperation = GetSetAmlakOperation
        FrmA.GetSetUserName = GetSetUserName
        FrmA.GetSetNewSalId = GetSetNewSalId
        FrmA.GetSetLst = LVData
        FrmA.GetSetFormMode = FrmAddEditSabteForooshVam.FormMode.NewMode
        FrmA.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared by the close menu item and the button. Both hand back the current selection through
    ''' Tag exactly as picker mode does, and then close.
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
    ''' Deletes only after the user confirms with OK. The list is reloaded with the current filter
    ''' in either case, so a cancelled delete still refreshes the rows.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' The search dialog builds its field list from the column Tags set in CreateColumn. A
    ''' non-Nothing Tag on return becomes the new WHERE fragment, and a cancelled search keeps the
    ''' old filter.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSearch As New FrmSearchCreator
        FrmSearch.GetSetListColumn_PublicDataTypeForColumn = (New LoadClass.FillClass).FillArrByLstColumn(LVData)
        FrmSearch.ShowDialog()
        If FrmSearch.Tag IsNot Nothing Then
            GetSetStrSearch = FrmSearch.Tag
            RefreshData(ConnStr, GetSetStrSearch)
        End If
    End Sub

    ''' <summary>
    ''' The report form receives the ListView itself as its data source, together with the user and
    ''' menu keys.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim FrmRep As New DynamicReport.FrmReportSelectData
        FrmRep.GetSetUserName = GetSetUserName
        FrmRep.GetSetMenuName = GetSetMenuName
        FrmRep.SetGetDataListStyle = LVData
        FrmRep.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' حذف اطلاعات از بانگ اطلاعاتی را برعهده دارد.
    ''' و پيام حذف شود را به كاربر نمايش مي دهد.
    ''' </summary>
    Sub DelData()
        ' Errors are collected across all selected rows and shown once after the loop.
        ' ErrorMessage holds one line per failed row, and ErrorDescription holds the matching
        ' database messages. The list is not refreshed inside the loop, so the selected indexes
        ' stay valid while rows are deleted.
        Dim ErrorMessage As String = ""
        Dim ErrorDescription As String = ""
        For i = 0 To LVData.SelectedItems.Count - 1
            Dim DateGhatiNo As String = ""
            Dim ResultBackOfFindUserEditorForDateGhati As ResultBack.PublicResultBackProfessional = (New RequireClass.FindItem).FindUserEditorForDateGhati(ConnStr)
            If ResultBackOfFindUserEditorForDateGhati.Result And Not ResultBackOfFindUserEditorForDateGhati.ResultError Then
                DateGhatiNo = ResultBackOfFindUserEditorForDateGhati.Obj.DateGhati
            End If
            Dim DateGhati_Shamsi As String = DateGhatiNo
            Dim Date_Shamsi As String = (New ClassDateTime).GetshamsiHistory(Me.LVData.SelectedItems.Item(i).Tag.DateSabt)

            ' Uses the same cutoff and document checks as the edit handler. Rows that fail them
            ' get an information box and are not added to the error summary.
            If DateGhati_Shamsi < Date_Shamsi Then
                Dim Havaleh As Boolean = (New FindItem).FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteVam(ConnStr, Me.LVData.SelectedItems.Item(i).Tag.Id)
                If Havaleh Then
                    DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & Me.LVData.SelectedItems.Item(i).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' Passes the record Id, IdSanad, Foroshande.Id as IdVam and Kharidar.Id as
                    ' IdKharidVam, all read from the row's Tag.
                    Dim Result As ResultBack.PublicResultBack = ExcuteDelData(LVData.SelectedItems.Item(i).Tag.Id, _
                                                                                 LVData.SelectedItems.Item(i).Tag.IdSanad, _
                                                                                 LVData.SelectedItems.Item(i).Tag.Foroshande.Id, _
                                                                                 LVData.SelectedItems.Item(i).Tag.Kharidar.Id)
                    ' A row refused because another user holds it also lands here, but with an
                    ' empty Description.
                    If Result.Result = False Then
                        ErrorMessage = ErrorMessage & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems.Item(i).Text & " وجود ندارد." & vbCrLf
                        ErrorDescription = ErrorDescription & "رديف " & LVData.SelectedItems.Item(i).Text & " :" & Result.Description & vbCrLf
                    End If
                End If
            Else
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhatiNo & "قطعي شده اند.")
            End If
        Next
        If ErrorMessage <> "" Then
            DialogDescription.Show.ErrorMsgBox(ErrorDescription, True, ErrorMessage)

        End If

    End Sub

    ''' <summary>
    ''' دستور اجرايي حذف اطلاعات را شامل شوند.
    ''' و يك متغير برگشتي شامل ايجاد خطا يا عدم ايجاد خطادر
    ''' بانگ اطلاعات مي باشد.
    ''' </summary>
    Function ExcuteDelData(ByVal Id As Decimal, ByVal IdSanad As Decimal, _
                           ByVal IdVam As Decimal, ByVal IdKharidVam As Decimal) As ResultBack.PublicResultBack
        ' Calls the DeleteSabteVam stored procedure with typed decimal parameters. The result is
        ' always returned through FunctionResult: True on success, False with the exception text
        ' on a database error, and False with no text when the editor lock is held by another
        ' user.
        Dim FunctionResult As New ResultBack.PublicResultBack
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            ' The lock is checked again right before deleting, because another user may have
            ' opened the record since the list was loaded.
            If ActiveUserEditor(Id, GetSetUserName) Then
                Cn.ConnectionString = ConnStr
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Connection = Cn
                Cmd.CommandText = "DeleteSabteVam"
                ' The enum value is sent as a decimal operation code, the same one given to the
                ' add/edit form.
                Cmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = GetSetAmlakOperation
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                Cmd.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                Cmd.Parameters.Add("@IdVam", SqlDbType.Decimal)
                Cmd.Parameters.Add("@IdKharidVam", SqlDbType.Decimal)
                Cmd.Parameters("@Id").Value = Id
                Cmd.Parameters("@IdSanad").Value = IdSanad
                Cmd.Parameters("@IdVam").Value = IdVam
                Cmd.Parameters("@IdKharidVam").Value = IdKharidVam
                Cn.Open()
                Cmd.ExecuteNonQuery()
                Cn.Close()
                FunctionResult.Result = True
            Else
                FunctionResult.Result = False
            End If
        Catch ex As Exception
            FunctionResult.Description = ex.Message
            FunctionResult.Result = False
        Finally
            ' The result is assigned in Finally, so every path, including the Catch, returns
            ' FunctionResult.
            ExcuteDelData = FunctionResult
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' اين تابع وظيفه دارد كه كاربر را با ركورد انتخاب كرده
    ''' وشناسايي كند.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        ' Reloads the single record through FillDs, which keeps the year date range, so the row
        ' must still exist within the current year. A missing row makes Rows(0) throw, an error is
        ' shown, and the function returns False. A null UserEditor, or one equal to UserName after
        ' trimming, returns True.
        Try
            Dim ds As New DataSet
            ' Single quotes in Id are doubled before it is quoted into the filter, so "7" becomes
            ' " Id='7' ".
            ds = FillDs(" Id='" & Replace(Id, "'", "''") & "' ")
            ' The loaded Id and UserEditor are stored in the shared Svitem so the edit handler can
            ' report who holds the record.
            Svitem.Id = ds.Tables(1).Rows(0).Item("Id")
            If IsDBNull(ds.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = ds.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بررسي ويرايش گر ركورد.")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' When True, the context menu disables add, edit and delete whatever the user's permissions
    ''' are.
    ''' </summary>
    Dim RDOF As Boolean = False
    Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property

    ''' <summary>
    ''' Recomputes the menu state on every opening. Read-only mode wins over everything else.
    ''' Otherwise the permission loader decides for the current user and menu key.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        Else
            Dim Mperm As New UserPermissions.Business.MainFormPermissions
            ' Edit and delete are enabled first, and the permission loader may then switch them
            ' off. Without a selection, only the add item is passed to it and the other two are
            ' forced off.
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                Mperm.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                Mperm.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recreates all 33 columns in the order FillLst adds subitems. Each column Tag holds the view
    ''' column name and data type that the search dialogs use to build filters. The saved widths are
    ''' applied at the end.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()

            ' The row-number column has a Nothing Tag, so it is not offered as a search field.
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing


            LVData.Columns.Add("0_1", "شماره سند", 100)
            Dim DtCl0_1 As New SaveItem.PublicDataTypeForColumn
            DtCl0_1.ColumnName = "IdSanad"
            DtCl0_1.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("0_1").Tag = DtCl0_1

            LVData.Columns.Add("7", "تاريخ قرارداد", 100)
            Dim DtCl7 As New SaveItem.PublicDataTypeForColumn
            DtCl7.ColumnName = "DateSabt"
            DtCl7.DataType = CssEnum.ShareCssEnum.DataType.Date
            LVData.Columns("7").Tag = DtCl7


            ' This column shows Foroshande.Id, but searches on it use the IdFacilityHome field
            ' named here.
            LVData.Columns.Add("1", "كد تقاضاي فروش", 100)
            Dim DtCl1 As New SaveItem.PublicDataTypeForColumn
            DtCl1.ColumnName = "IdFacilityHome"
            DtCl1.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("1").Tag = DtCl1

            LVData.Columns.Add("2", "نام فروشنده", 150)
            Dim DtCl2 As New SaveItem.PublicDataTypeForColumn
            DtCl2.ColumnName = "NameForoshande"
            DtCl2.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("2").Tag = DtCl2

            LVData.Columns.Add("3", "نام خانوادگي فروشنده", 150)
            Dim DtCl3 As New SaveItem.PublicDataTypeForColumn
            DtCl3.ColumnName = "FamilyForoshande"
            DtCl3.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("3").Tag = DtCl3

            LVData.Columns.Add("4", "مبلغ وام", 100)
            Dim DtCl4 As New SaveItem.PublicDataTypeForColumn
            DtCl4.ColumnName = "PriceVam"
            DtCl4.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("4").Tag = DtCl4

            LVData.Columns.Add("5", "نام خريدار", 100)
            Dim DtCl5 As New SaveItem.PublicDataTypeForColumn
            DtCl5.ColumnName = "NameKharidar"
            DtCl5.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("5").Tag = DtCl5

            LVData.Columns.Add("6", "نام خانوادگي خريدار", 100)
            Dim DtCl6 As New SaveItem.PublicDataTypeForColumn
            DtCl6.ColumnName = "FamilyKharidar"
            DtCl6.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("6").Tag = DtCl6

            LVData.Columns.Add("8", "شماره قرارداد", 100)
            Dim DtCl8 As New SaveItem.PublicDataTypeForColumn
            DtCl8.ColumnName = "ShomareSabt"
            DtCl8.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("8").Tag = DtCl8

            LVData.Columns.Add("9", "مبلغ قرارداد", 150)
            Dim DtCl9 As New SaveItem.PublicDataTypeForColumn
            DtCl9.ColumnName = "PriceSabt"
            DtCl9.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("9").Tag = DtCl9

            LVData.Columns.Add("9_1", "كارشناس معامله", 100)
            Dim DtCl9_1 As New SaveItem.PublicDataTypeForColumn
            DtCl9_1.ColumnName = "Karshenas"
            DtCl9_1.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("9_1").Tag = DtCl9_1

            LVData.Columns.Add("10", "نرخ كميسيون فروشنده", 120)
            Dim DtCl10 As New SaveItem.PublicDataTypeForColumn
            DtCl10.ColumnName = "NerkhForoshande"
            DtCl10.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("10").Tag = DtCl10

            LVData.Columns.Add("11", "مبلغ نرخ كميسيون فروشنده", 120)
            Dim DtCl11 As New SaveItem.PublicDataTypeForColumn
            DtCl11.ColumnName = "PriceNerkhForoshande"
            DtCl11.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("11").Tag = DtCl11

            LVData.Columns.Add("12", "مبلغ ثابت كميسيون فروشنده", 120)
            Dim DtCl12 As New SaveItem.PublicDataTypeForColumn
            DtCl12.ColumnName = "PriceNerkhSabetForoshande"
            DtCl12.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("12").Tag = DtCl12

            LVData.Columns.Add("13", "نرخ كميسيون خريدار", 120)
            Dim DtCl13 As New SaveItem.PublicDataTypeForColumn
            DtCl13.ColumnName = "NerkhKharidar"
            DtCl13.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("13").Tag = DtCl13

            LVData.Columns.Add("14", "مبلغ نرخ كميسيون خريدار", 120)
            Dim DtCl14 As New SaveItem.PublicDataTypeForColumn
            DtCl14.ColumnName = "PriceNerkhKharidar"
            DtCl14.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("14").Tag = DtCl14

            LVData.Columns.Add("15", "مبلغ ثابت كميسيون خريدار", 120)
            Dim DtCl15 As New SaveItem.PublicDataTypeForColumn
            DtCl15.ColumnName = "PriceNerkhSabetKharidar"
            DtCl15.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("15").Tag = DtCl15

            LVData.Columns.Add("15_1", "نرخ كميسيون كارشناس", 120)
            Dim DtCl15_1 As New SaveItem.PublicDataTypeForColumn
            DtCl15_1.ColumnName = "NerkhKarshenas"
            DtCl15_1.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("15_1").Tag = DtCl15_1

            LVData.Columns.Add("15_2", "مبلغ كميسيون كارشناس", 120)
            Dim DtCl15_2 As New SaveItem.PublicDataTypeForColumn
            DtCl15_2.ColumnName = "PriceNerkhKarshenas"
            DtCl15_2.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("15_2").Tag = DtCl15_2

            LVData.Columns.Add("15_3", "مبلغ ثابت كميسيون كارشناس", 120)
            Dim DtCl15_3 As New SaveItem.PublicDataTypeForColumn
            DtCl15_3.ColumnName = "PriceNerkhSabetKarshenas"
            DtCl15_3.DataType = CssEnum.ShareCssEnum.DataType.Number
            LVData.Columns("15_3").Tag = DtCl15_3

            LVData.Columns.Add("16", "توضيحات", 150)
            Dim DtCl16 As New SaveItem.PublicDataTypeForColumn
            DtCl16.ColumnName = "Description"
            DtCl16.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("16").Tag = DtCl16

            LVData.Columns.Add("17", "تلفن1 فروشنده", 120)
            Dim DtCl17 As New SaveItem.PublicDataTypeForColumn
            DtCl17.ColumnName = "TelNumber1Foroshande"
            DtCl17.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("17").Tag = DtCl17

            LVData.Columns.Add("18", "تلفن2 فروشنده", 120)
            Dim DtCl18 As New SaveItem.PublicDataTypeForColumn
            DtCl18.ColumnName = "TelNumber2Foroshande"
            DtCl18.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("18").Tag = DtCl18

            LVData.Columns.Add("19", "موبايل فروشنده", 120)
            Dim DtCl19 As New SaveItem.PublicDataTypeForColumn
            DtCl19.ColumnName = "MobilForoshande"
            DtCl19.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("19").Tag = DtCl19

            LVData.Columns.Add("20", "فاكس فروشنده", 100)
            Dim DtCl20 As New SaveItem.PublicDataTypeForColumn
            DtCl20.ColumnName = "FaxForoshande"
            DtCl20.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("20").Tag = DtCl20

            LVData.Columns.Add("21", "آدرس فروشنده", 250)
            Dim DtCl21 As New SaveItem.PublicDataTypeForColumn
            DtCl21.ColumnName = "AddressForoshande"
            DtCl21.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("21").Tag = DtCl21

            LVData.Columns.Add("22", "تلفن1 خريدار", 120)
            Dim DtCl22 As New SaveItem.PublicDataTypeForColumn
            DtCl22.ColumnName = "TelNumber1Kharidar"
            DtCl22.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("22").Tag = DtCl22

            LVData.Columns.Add("23", "تلفن2 خريدار", 120)
            Dim DtCl23 As New SaveItem.PublicDataTypeForColumn
            DtCl23.ColumnName = "TelNumber2Kharidar"
            DtCl23.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("23").Tag = DtCl23

            LVData.Columns.Add("24", "موبايل خريدار", 120)
            Dim DtCl24 As New SaveItem.PublicDataTypeForColumn
            DtCl24.ColumnName = "MobilKharidar"
            DtCl24.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("24").Tag = DtCl24

            LVData.Columns.Add("25", "فاكس خريدار", 100)
            Dim DtCl25 As New SaveItem.PublicDataTypeForColumn
            DtCl25.ColumnName = "FaxKharidar"
            DtCl25.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("25").Tag = DtCl25

            LVData.Columns.Add("26", "آدرس خريدار", 250)
            Dim DtCl26 As New SaveItem.PublicDataTypeForColumn
            DtCl26.ColumnName = "AddressKharidar"
            DtCl26.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("26").Tag = DtCl26

            LVData.Columns.Add("27", "ويرايش گر", 100)
            Dim DtCl27 As New SaveItem.PublicDataTypeForColumn
            DtCl27.ColumnName = "UserEditor"
            DtCl27.DataType = CssEnum.ShareCssEnum.DataType.TextBox
            LVData.Columns("27").Tag = DtCl27

            ' Applies the widths saved by the FormClosing handler under the same form name.
            RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps one quick-search window per form. It is given the connection, the current filter as
    ''' its base, the columns and this form as its parent.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName()
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.UpdateTimeSearch
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.Text
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' When the kept window can no longer be shown, for example after it has been disposed,
            ' the exception path below builds a new one with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New FrmQuickSearchByName()
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.UpdateTimeSearch
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.Text
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the report designer over this ListView with sums turned off. Errors are reported in a
    ''' message box instead of being thrown.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim fmr As New FrmManageDesignReport
            fmr.GetSetParentObject = Me
            fmr.TopMost = Me.TopMost
            fmr.GozareshDesc1 = Me.Text
            fmr.GozareshDesc2 = ""
            fmr.GetSetUserName = GetSetUserName
            fmr.GetSetParentObject = Me
            fmr.GetSetLst = LVData
            fmr.CreateSumOfValue = False
            fmr.FormModel = FrmManageDesignReport.Model.Main
            fmr.ParentName = Me.Name
            fmr.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try


        ' The cursor is reset after the designer closes or fails.
        Me.Cursor = Cursors.Default
    End Sub
End Class
