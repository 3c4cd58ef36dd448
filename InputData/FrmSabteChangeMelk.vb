Imports System.Data.SqlClient
Imports RequireClass.DesignClass
Imports RequireClass.OtherClass
Imports RequireClass.LoadClass.LoadDesign
Imports DialogDescription.Show
''' <summary>
''' Form that lists the SabteChangeMelk records of one year and lets the user add, edit, delete,
''' search and report on them. Shared state links the methods: ConnStr is set in Load and used by
''' every query; LVData items carry a PublicSabteChangeMelkSaveItem in their Tag, which the edit and
''' delete paths read back; StrSearch holds the active filter for every reload. When
''' DoubleClickOrEnter is True the form also works as a picker, leaving the chosen items in its own
''' Tag when it closes.
''' </summary>
Public Class FrmSabteChangeMelk

    Private ConnStr As String = ""
    Private StrSearch As String = ""
    ''' <summary>
    ''' Public list that callers may fill.
    ''' </summary>
    Public ArrayOfDynamic As New ArrayList
    ''' <summary>
    ''' Scratch item written by ActiveUserEditor with the Id and UserEditor of the record it last
    ''' checked. The edit handler reads its UserEditor right after that check to name the user who
    ''' holds the record.
    ''' </summary>
    Dim Svitem As New RequireClass.SaveItem.PublicSabteChangeMelkSaveItem
    Public GetSetAmlakOperation As RequireClass.CssEnum.ShareCssEnum.AmlakOperation = RequireClass.CssEnum.ShareCssEnum.AmlakOperation.SabteChangeMelkForoshi
    ''' <summary>
    ''' Record to reselect after each reload. FillLst compares its Id with every loaded row. It
    ''' starts as a fresh item rather than Nothing, so the comparison runs unless a caller sets
    ''' GetSetSV to Nothing.
    ''' </summary>
    Dim SVSabteChangeMelk As New RequireClass.SaveItem.PublicSabteChangeMelkSaveItem
    ''' <summary>
    ''' Year key passed to LoadOneSal in FillDs. It bounds every query to that year's
    ''' StartDay..EndDay range and is handed on to the add and edit forms.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' Picker switch. When True, Enter or a double-click on LVData closes the form with the
    ''' selection in Me.Tag. When False, those gestures do nothing here.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    ''' <summary>
    ''' Current user. It is compared, trimmed, with a record's UserEditor to decide whether this
    ''' user may edit or delete it. It is also passed to the child forms and to the permission
    ''' loader.
    ''' </summary>
    Private UserName As String = ""
    ''' <summary>
    ''' Menu key for LoadOneUserPermissionsForContextMenuStrip and the dynamic report form. It
    ''' defaults to "MenuItem0312" unless a caller overrides it.
    ''' </summary>
    Private MenuName As String = "MenuItem0312"
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            ' Trimmed on store, so padded input still matches the year key the lookup expects.
            NewSalId = Trim(Value)

        End Set
    End Property

    Public Property GetSetSV() As RequireClass.SaveItem.PublicSabteChangeMelkSaveItem
        Set(ByVal Value As RequireClass.SaveItem.PublicSabteChangeMelkSaveItem)
            SVSabteChangeMelk = Value
        End Set
        Get
            Return SVSabteChangeMelk
        End Get
    End Property

    ''' <summary>
    ''' Extra WHERE condition for FillDs. An empty string means no filter beyond the year range. The
    ''' text is placed inside parentheses and joined to the date range with And.
    ''' </summary>
    Public Property GetSetStrSearch() As String
        Set(ByVal Value As String)
            StrSearch = Value
        End Set
        Get
            Return StrSearch
        End Get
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
    ''' In picker mode Enter returns the current selection. Me.Tag gets the ListView's SelectedItems
    ''' collection, or Nothing when no row is selected, and then the form closes. Other keys and
    ''' non-picker mode fall through untouched.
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
    ''' Mouse counterpart of the Enter handler with the same Tag rule. It stores SelectedItems or
    ''' Nothing, then closes, but only when DoubleClickOrEnter is True.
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
            MenuName = Trim(Value)
        End Set
    End Property

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            ' Trimmed so that the Trim-to-Trim comparison in ActiveUserEditor matches the stored
            ' UserEditor.
            UserName = Trim(Value)
        End Set
    End Property

    Private Sub FrmSabteChangeMelk_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the current column widths under this form's name. LoadWidthOFColumn at the end of
        ' CreateColumn reads them back on the next open.
        SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    ''' <summary>
    ''' Backing field for ReadOnlyForm. When True, the context menu disables new, edit and delete.
    ''' </summary>
    Private RDOF As Boolean = False

    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Registers the help topic for this form before any data work.
        CallHelp(sender, Me, "ثبت معاوضه ملك")
        Dim Config As New WinAppXml.ProjectSecurity.ConfigConnection
        ' Every query in the form reads this field: FillDs, ExcuteDelData, the FindItem lookups
        ' and the quick search form. Nothing may hit the database before Load has run.
        ConnStr = Config.GetSettings.AppSettings.ConnectionString.Value
        ' Columns are built before LoadState and RefreshData, so LVData already has all 42 columns
        ' when state is applied and when FillLst adds 42 cells per row.
        CreateColumn()
        LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSearch)

    End Sub

    ''' <summary>
    ''' Reloads LVData by chaining FillDs into FillLst and returns FillLst's success flag. FillDs
    ''' reads the form's ConnStr field, so the ConnStr argument is not passed on. StrSearch is used
    ''' as given, and it is Public so code holding the form can reload it with any filter.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))


    End Function

    ''' <summary>
    ''' Builds and runs the SELECT on VIEW_SabteChangeMelk for the year in GetSetNewSalId. It
    ''' returns the filled DataSet, or Nothing when an exception is caught. StrSe is pasted into the
    ''' SQL text verbatim, so it must already be a valid condition such as " Id='12' ", as
    ''' ActiveUserEditor passes.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim Ds As New DataSet
        Dim Dt As New DataTable
        Dim Da As New SqlDataAdapter
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Dim strContollerId As String = ""
            Dim obj As New RequireClass.SaveItem.PublicSalSaveItem
            ' Loads the year record. Its StartDay and EndDay supply the date window that every
            ' query is limited to.
            Dim ResultBack As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
            If ResultBack.Result = True And ResultBack.ResultError = False Then
                obj = ResultBack.Obj
                ' Inclusive range on DateSabt, with both ends converted by ClassDateTime.miladi
                ' before being quoted. Rows outside the selected year never reach the list, even
                ' when StrSe would match them.
                strContollerId = " DateSabt >= '" + New RequireClass.ClassDateTime().miladi(obj.StartDay) + "' And DateSabt <='" + New RequireClass.ClassDateTime().miladi(obj.EndDay) + "'"

                ' Two shapes of query. An empty filter gives Where (range). A filter F gives Where
                ' (F) And (range). For example, " Id='12' " becomes Where ( Id='12' ) And (
                ' DateSabt >= ... ).
                If StrSe = "" Then
                    Cmd.CommandText = "Select * from VIEW_SabteChangeMelk Where  (" & strContollerId & ") "
                Else
                    Cmd.CommandText = "Select * from VIEW_SabteChangeMelk Where (" & StrSe & ") And  (" & strContollerId & ") "

                End If
                ' The empty Dt is added first and sits at index 0. The readers of this DataSet,
                ' FillLst and ActiveUserEditor, take the query rows from Tables(1).
                Ds.Tables.Add(Dt)
                Da.SelectCommand = Cmd
                Cmd.Connection = Cnn
                ' The connection is opened and closed around Fill by hand. The Finally block below
                ' closes it again if Fill throws in between.
                Cnn.Open()
                Da.Fill(Ds)
                Cnn.Close()
                Return Ds
            Else
                ' On a failed year lookup the user sees this error, and the function ends without
                ' an explicit Return, so its result is Nothing. FillLst or ActiveUserEditor then
                ' end up in their own Catch blocks.
                ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing

        Finally
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds LVData from Tables(1) of ds. One PublicSabteChangeMelkSaveItem is built per row and
    ''' stored in the row's Tag; the edit and delete paths later read Id, IdSanad, DateSabt and the
    ''' two Foroshande Ids back from that Tag. Any exception, including ds being Nothing or a DBNull
    ''' reaching CDec or CDate, shows an error and returns False.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            ' The list is emptied before the loop. If a row throws, the rows added before it stay
            ' visible.
            LVData.Items.Clear()
            Dim Lvi As ListViewItem
            Dim SSC As New RequireClass.SaveItem.PublicSabteChangeMelkSaveItem

            ' Set once the row matching GetSetSV is selected, so only the first match is selected.
            Dim find As Boolean = False


            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                ' A new object per row. Each ListViewItem.Tag must own its item, since edit forms
                ' receive that Tag directly.
                SSC = New RequireClass.SaveItem.PublicSabteChangeMelkSaveItem


                SSC.IdSanad = CDec(ds.Tables(1).Rows(i)("IdSanad"))
                SSC.Id = CDec(ds.Tables(1).Rows(i)("Id"))

                SSC.Foroshande1.Id = CDec(ds.Tables(1).Rows(i)("IdFacilityHome1"))

                SSC.Foroshande1.Persons.Id = CDec(ds.Tables(1).Rows(i)("IdPersonsForoshande1"))
                SSC.Foroshande1.Persons.Name = ds.Tables(1).Rows(i)("NameForoshande1")
                SSC.Foroshande1.Persons.Family = ds.Tables(1).Rows(i)("FamilyForoshande1")
                SSC.Foroshande1.Persons.TelNumber1 = ds.Tables(1).Rows(i)("TelNumber1Foroshande1")
                SSC.Foroshande1.Persons.TelNumber2 = ds.Tables(1).Rows(i)("TelNumber2Foroshande1")
                SSC.Foroshande1.Persons.FaxNumber = ds.Tables(1).Rows(i)("FaxForoshande1")
                SSC.Foroshande1.Persons.Mobil = ds.Tables(1).Rows(i)("MobilForoshande1")
                SSC.Foroshande1.Persons.Address = ds.Tables(1).Rows(i)("AddressForoshande1")
                ' Display name built as Name, a space, then Family. For example, Name "A" and
                ' Family "B" give "A B".
                SSC.Foroshande1.Persons.FN_LN = SSC.Foroshande1.Persons.Name & " " & SSC.Foroshande1.Persons.Family
                SSC.Foroshande1.AddressMelk = ds.Tables(1).Rows(i)("AddressMelk1")

                SSC.Foroshande2.Id = CDec(ds.Tables(1).Rows(i)("IdFacilityHome2"))

                SSC.Foroshande2.Persons.Id = CDec(ds.Tables(1).Rows(i)("IdPersonsForoshande2"))
                SSC.Foroshande2.Persons.Name = ds.Tables(1).Rows(i)("NameForoshande2")
                SSC.Foroshande2.Persons.Family = ds.Tables(1).Rows(i)("FamilyForoshande2")
                SSC.Foroshande2.Persons.TelNumber1 = ds.Tables(1).Rows(i)("TelNumber1Foroshande2")
                SSC.Foroshande2.Persons.TelNumber2 = ds.Tables(1).Rows(i)("TelNumber2Foroshande2")
                SSC.Foroshande2.Persons.FaxNumber = ds.Tables(1).Rows(i)("FaxForoshande2")
                SSC.Foroshande2.Persons.Mobil = ds.Tables(1).Rows(i)("MobilForoshande2")
                SSC.Foroshande2.Persons.Address = ds.Tables(1).Rows(i)("AddressForoshande2")
                SSC.Foroshande2.Persons.FN_LN = SSC.Foroshande2.Persons.Name & " " & SSC.Foroshande2.Persons.Family
                SSC.Foroshande2.AddressMelk = ds.Tables(1).Rows(i)("AddressMelk2")

                SSC.PriceSabtForoshande1 = CDec(ds.Tables(1).Rows(i)("PriceSabtForoshande1"))
                SSC.PriceSabtForoshande2 = CDec(ds.Tables(1).Rows(i)("PriceSabtForoshande2"))
                SSC.PriceVamSabtForoshande1 = CDec(ds.Tables(1).Rows(i)("PriceVamSabtForoshande1"))
                SSC.PriceVamSabtForoshande2 = CDec(ds.Tables(1).Rows(i)("PriceVamSabtForoshande2"))

                SSC.Karshenas.Id = CDec(ds.Tables(1).Rows(i)("IdKarshenas"))
                SSC.Karshenas.Name = ds.Tables(1).Rows(i)("NameKarshenas")
                SSC.Karshenas.Family = ds.Tables(1).Rows(i)("FamilyKarshenas")
                ' For Karshenas the display name comes ready-made from the view's Karshenas column
                ' instead of being composed like the Foroshande names.
                SSC.Karshenas.FN_LN = ds.Tables(1).Rows(i)("Karshenas")

                SSC.PriceSub = CDec(ds.Tables(1).Rows(i)("PriceSub"))
                SSC.IdRahgiri = CStr(ds.Tables(1).Rows(i)("IdRahgiri"))
                SSC.PriceKhales1 = CDec(ds.Tables(1).Rows(i)("PriceKhales1"))
                SSC.PriceKhales2 = CDec(ds.Tables(1).Rows(i)("PriceKhales2"))

                ' A null IdNerkhForoshande means no rate is linked. All Nerkh fields are reset,
                ' with Name set to "" so the display step below shows an empty cell. When a rate
                ' exists, every Nerkh column is copied as is.
                If ds.Tables(1).Rows(i)("IdNerkhForoshande") Is (DBNull.Value) Then
                    SSC.NerkhForoshande.Id = Nothing
                    SSC.NerkhForoshande.Name = ""
                    SSC.NerkhForoshande.NerkhGroup.Id = Nothing
                    SSC.NerkhForoshande.NerkhGroup.Name = ""
                    SSC.NerkhForoshande.PriceAz = Nothing
                    SSC.NerkhForoshande.PriceTa = Nothing
                    SSC.NerkhForoshande.PriceTajamo = Nothing
                    SSC.NerkhForoshande.PriceNerkh = Nothing
                Else
                    SSC.NerkhForoshande.Id = ds.Tables(1).Rows(i)("IdNerkhForoshande")
                    SSC.NerkhForoshande.Name = ds.Tables(1).Rows(i)("NerkhForoshande")
                    SSC.NerkhForoshande.NerkhGroup.Id = ds.Tables(1).Rows(i)("IdNerkhGroupForoshande")
                    SSC.NerkhForoshande.NerkhGroup.Name = ds.Tables(1).Rows(i)("NameNerkhGroupForoshande")
                    SSC.NerkhForoshande.PriceAz = ds.Tables(1).Rows(i)("PriceAzNerkhForoshande")
                    SSC.NerkhForoshande.PriceTa = ds.Tables(1).Rows(i)("PriceTaNerkhForoshande")
                    SSC.NerkhForoshande.PriceTajamo = ds.Tables(1).Rows(i)("PriceTajamoForoshande")
                    SSC.NerkhForoshande.PriceNerkh = ds.Tables(1).Rows(i)("PriceNerkhPelekaniForoshande")
                End If

                ' These amounts are read with CDec whether or not a rate is linked, so the view
                ' must supply a non-null value here for every row.
                SSC.PriceNerkhForoshande = CDec(ds.Tables(1).Rows(i)("PriceNerkhForoshande"))
                SSC.PriceNerkhSabetForoshande = CDec(ds.Tables(1).Rows(i)("PriceNerkhSabetForoshande"))

                ' Same null-or-copy rule as the Foroshande rate, applied to the Kharidar rate.
                If ds.Tables(1).Rows(i)("IdNerkhKharidar") Is (DBNull.Value) Then
                    SSC.NerkhKharidar.Id = Nothing
                    SSC.NerkhKharidar.Name = ""
                    SSC.NerkhKharidar.NerkhGroup.Id = Nothing
                    SSC.NerkhKharidar.NerkhGroup.Name = ""
                    SSC.NerkhKharidar.PriceAz = Nothing
                    SSC.NerkhKharidar.PriceTa = Nothing
                    SSC.NerkhKharidar.PriceTajamo = Nothing
                    SSC.NerkhKharidar.PriceNerkh = Nothing
                Else
                    SSC.NerkhKharidar.Id = ds.Tables(1).Rows(i)("IdNerkhKharidar")
                    SSC.NerkhKharidar.Name = ds.Tables(1).Rows(i)("NerkhKharidar")
                    SSC.NerkhKharidar.NerkhGroup.Id = ds.Tables(1).Rows(i)("IdNerkhGroupKharidar")
                    SSC.NerkhKharidar.NerkhGroup.Name = ds.Tables(1).Rows(i)("NameNerkhGroupKharidar")
                    SSC.NerkhKharidar.PriceAz = ds.Tables(1).Rows(i)("PriceAzNerkhKharidar")
                    SSC.NerkhKharidar.PriceTa = ds.Tables(1).Rows(i)("PriceTaNerkhKharidar")
                    SSC.NerkhKharidar.PriceTajamo = ds.Tables(1).Rows(i)("PriceTajamoKharidar")
                    SSC.NerkhKharidar.PriceNerkh = ds.Tables(1).Rows(i)("PriceNerkhPelekaniKharidar")
                End If

                SSC.PriceNerkhKharidar = CDec(ds.Tables(1).Rows(i)("PriceNerkhKharidar"))
                SSC.PriceNerkhSabetKharidar = CDec(ds.Tables(1).Rows(i)("PriceNerkhSabetKharidar"))

                ' Only Id and Name are kept for the Karshenas rate. Its amounts come from the two
                ' Price columns read just below.
                If ds.Tables(1).Rows(i)("IdNerkhKarshenas") Is (DBNull.Value) Then
                    SSC.NerkhKarshenas.Id = Nothing
                    SSC.NerkhKarshenas.Name = ""
                Else
                    SSC.NerkhKarshenas.Id = ds.Tables(1).Rows(i)("IdNerkhKarshenas")
                    SSC.NerkhKarshenas.Name = ds.Tables(1).Rows(i)("NerkhKarshenas")
                End If
                SSC.PriceNerkhKarshenas = CDec(ds.Tables(1).Rows(i)("PriceNerkhKarshenas"))
                SSC.PriceNerkhSabetKarshenas = CDec(ds.Tables(1).Rows(i)("PriceNerkhSabetKarshenas"))


                ' CDate and CStr reject DBNull, so DateSabt, ShomareSabt and Description must be
                ' non-null in the view for the row to load.
                SSC.DateSabt = CDate(ds.Tables(1).Rows(i)("DateSabt"))
                SSC.ShomareSabt = CStr(ds.Tables(1).Rows(i)("ShomareSabt"))
                SSC.Description = CStr(ds.Tables(1).Rows(i)("Description"))
                ' UserEditor keeps DBNull to mean that no user holds the record. ActiveUserEditor
                ' reads the same column with the same convention.
                If IsDBNull(ds.Tables(1).Rows(i)("UserEditor")) Then
                    SSC.UserEditor = DBNull.Value
                Else

                    SSC.UserEditor = ds.Tables(1).Rows(i)("UserEditor")
                End If

                ' Merges the two phone numbers into one field. An empty TelNumber1 takes
                ' TelNumber2, which may itself be empty. An empty TelNumber2 takes TelNumber1.
                ' When both are set they are joined with a comma, for example "111" and "222" give
                ' "111,222".
                If SSC.Foroshande1.Persons.TelNumber1 = "" Then
                    SSC.TelForoshande1 = SSC.Foroshande1.Persons.TelNumber2
                ElseIf SSC.Foroshande1.Persons.TelNumber2 = "" Then
                    SSC.TelForoshande1 = SSC.Foroshande1.Persons.TelNumber1
                ElseIf SSC.Foroshande1.Persons.TelNumber1 <> "" And SSC.Foroshande1.Persons.TelNumber2 <> "" Then
                    SSC.TelForoshande1 = SSC.Foroshande1.Persons.TelNumber1 & "," & SSC.Foroshande1.Persons.TelNumber2

                End If

                ' Same merge rule for Foroshande2.
                If SSC.Foroshande2.Persons.TelNumber1 = "" Then
                    SSC.TelForoshande2 = SSC.Foroshande2.Persons.TelNumber2
                ElseIf SSC.Foroshande2.Persons.TelNumber2 = "" Then
                    SSC.TelForoshande2 = SSC.Foroshande2.Persons.TelNumber1
                ElseIf SSC.Foroshande2.Persons.TelNumber1 <> "" And SSC.Foroshande2.Persons.TelNumber2 <> "" Then
                    SSC.TelForoshande2 = SSC.Foroshande2.Persons.TelNumber1 & "," & SSC.Foroshande2.Persons.TelNumber2

                End If

                Lvi = New ListViewItem
                ' The row number is zero-padded to the width of the row count. With 120 rows the
                ' format is "{0:D3}", so the fifth row shows "005" and the numbers sort as text.
                Lvi.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", i + 1)
                Lvi.SubItems.Add(CStr(SSC.IdSanad))
                ' DateSabt is shown as the text returned by GetshamsiHistory. The edit and delete
                ' gates compare that same text with the DateGhati cutoff.
                Lvi.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(SSC.DateSabt))
                ' The cells below follow CreateColumn's column order one-to-one: 41 sub-items
                ' after the row number, 42 cells in all. Adding or moving a column means changing
                ' both places.
                Lvi.SubItems.Add(CStr(SSC.Foroshande1.Id))
                Lvi.SubItems.Add(SSC.Foroshande1.Persons.Name)
                Lvi.SubItems.Add(SSC.Foroshande1.Persons.Family)
                Lvi.SubItems.Add(SSC.Foroshande1.AddressMelk)
                Lvi.SubItems.Add(CStr(SSC.PriceSabtForoshande1))
                Lvi.SubItems.Add(CStr(SSC.PriceVamSabtForoshande1))
                Lvi.SubItems.Add(CStr(SSC.PriceKhales1))

                Lvi.SubItems.Add(CStr(SSC.Foroshande2.Id))
                Lvi.SubItems.Add(SSC.Foroshande2.Persons.Name)
                Lvi.SubItems.Add(SSC.Foroshande2.Persons.Family)
                Lvi.SubItems.Add(SSC.Foroshande2.AddressMelk)
                Lvi.SubItems.Add(CStr(SSC.PriceSabtForoshande2))
                Lvi.SubItems.Add(CStr(SSC.PriceVamSabtForoshande2))
                Lvi.SubItems.Add(CStr(SSC.PriceKhales2))

                Lvi.SubItems.Add(SSC.ShomareSabt)
                Lvi.SubItems.Add(SSC.IdRahgiri)
                Lvi.SubItems.Add(CStr(SSC.PriceSub))

                Lvi.SubItems.Add(SSC.Karshenas.FN_LN)


                ' Name is either "" from the null branch above or the view's value, and either is
                ' written as the cell text.
                If SSC.NerkhForoshande.Name IsNot (DBNull.Value) Then
                    Lvi.SubItems.Add(SSC.NerkhForoshande.Name)
                Else
                    Lvi.SubItems.Add("")
                End If
                Lvi.SubItems.Add(CStr(SSC.PriceNerkhForoshande))
                Lvi.SubItems.Add(CStr(SSC.PriceNerkhSabetForoshande))
                If SSC.NerkhKharidar.Name IsNot (DBNull.Value) Then

                    Lvi.SubItems.Add(SSC.NerkhKharidar.Name)
                Else
                    Lvi.SubItems.Add("")
                End If

                Lvi.SubItems.Add(CStr(SSC.PriceNerkhKharidar))
                Lvi.SubItems.Add(CStr(SSC.PriceNerkhSabetKharidar))

                If SSC.NerkhKarshenas.Name IsNot (DBNull.Value) Then

                    Lvi.SubItems.Add(SSC.NerkhKarshenas.Name)
                Else
                    Lvi.SubItems.Add("")
                End If

                Lvi.SubItems.Add(CStr(SSC.PriceNerkhKarshenas))
                Lvi.SubItems.Add(CStr(SSC.PriceNerkhSabetKarshenas))

                Lvi.SubItems.Add(SSC.Description)

                Lvi.SubItems.Add(SSC.Foroshande1.Persons.TelNumber1)
                Lvi.SubItems.Add(SSC.Foroshande1.Persons.TelNumber2)
                Lvi.SubItems.Add(SSC.Foroshande1.Persons.Mobil)
                Lvi.SubItems.Add(SSC.Foroshande1.Persons.FaxNumber)
                Lvi.SubItems.Add(SSC.Foroshande1.Persons.Address)

                Lvi.SubItems.Add(SSC.Foroshande2.Persons.TelNumber1)
                Lvi.SubItems.Add(SSC.Foroshande2.Persons.TelNumber2)
                Lvi.SubItems.Add(SSC.Foroshande2.Persons.Mobil)
                Lvi.SubItems.Add(SSC.Foroshande2.Persons.FaxNumber)
                Lvi.SubItems.Add(SSC.Foroshande2.Persons.Address)
                ' A locked record shows its editor's name; an unlocked one gets an empty cell.
                If SSC.UserEditor IsNot (DBNull.Value) Then

                    Lvi.SubItems.Add(SSC.UserEditor)
                Else
                    Lvi.SubItems.Add("")
                End If
                Lvi.StateImageIndex = 0
                ' The Tag is the only link from a row back to its full record.
                ' FrmAddEditSabteChangeMelk receives it as GetSetProperties.
                Lvi.Tag = SSC

                Lvi.BackColor = DefaultBackColorForListViewItem
                Lvi.ForeColor = DefaultForeColorForListViewItem
                LVData.Items.Add(Lvi)
                ' Reselects the record named by GetSetSV, typically after an edit, so the user
                ' stays on the same row across reloads.
                If GetSetSV Is Nothing = False And find = False Then
                    If GetSetSV.Id = SSC.Id Then
                        Lvi.Selected = True
                        find = True
                    End If
                End If

            Next
            ' With no match, the first row is selected so a selection exists whenever the list has
            ' rows. An empty list selects nothing.
            If find = False Then
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If

            Return True
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Drops the stored filter and reloads the whole year.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(ConnStr, GetSetStrSearch)

    End Sub

    ''' <summary>
    ''' Opens the edit form once per selected row. Each row passes three gates in order: its date
    ''' must sort after the DateGhati cutoff, no commission or Karshenas payment document may exist
    ''' for its Id, and it must be free or held by this user. A failed gate shows a message for that
    ''' row and moves on to the next.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Frm As New FrmAddEditSabteChangeMelk
            Frm.GetSetAmlakOperation = Me.GetSetAmlakOperation
            Frm.GetSetUserName = GetSetUserName
            Frm.GetSetRadif = LVData.SelectedItems(i).Text
            Frm.GetSetProperties = LVData.SelectedItems(i).Tag
            Frm.GetSetItem = LVData.SelectedItems(i)
            Frm.GetSetNewSalId = GetSetNewSalId
            Frm.GetSetFormMode = FrmAddEditSabteChangeMelk.FormMode.EditMode

            Dim DateGhati1 As String = ""
            ' Fetches the cutoff date for every selected row. When the lookup fails, DateGhati1
            ' stays "".
            Dim ResultBack2 As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr)
            If ResultBack2.Result = True And ResultBack2.ResultError = False Then
                DateGhati1 = ResultBack2.Obj.DateGhati

            End If
            ' This compares the cutoff string with the record's date text. An empty cutoff sorts
            ' before any non-empty date text, so a failed lookup lets the row through.
            If DateGhati1 < New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems(i).Tag.DateSabt) Then
                ' Looks for a commission or Karshenas payment document tied to this record's Id.
                ' If one exists, editing is refused.
                Dim findSanad As Boolean = New RequireClass.FindItem().FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteChangeMelk(ConnStr, LVData.SelectedItems(i).Tag.Id)
                If findSanad = True Then
                    InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(i).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' ActiveUserEditor re-queries the record and leaves its UserEditor in Svitem,
                    ' which the refusal message below reads. The edit form is disposed after its
                    ' modal dialog closes.
                    If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) Then
                        Frm.ShowDialog()
                        Frm.Dispose()
                    Else
                        InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    End If
                End If
            Else
                ' The row is dated on or before the cutoff, so the user is told that operations up
                ' to DateGhati1 are final.
                InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati1 & "قطعي شده اند.")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Opens the add form in NewMode and passes LVData to it through GetSetLst. This handler does
    ''' not reload the list after the dialog closes.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim Frm As New FrmAddEditSabteChangeMelk
        Frm.GetSetAmlakOperation = Me.GetSetAmlakOperation
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetLst = LVData
        Frm.GetSetFormMode = FrmAddEditSabteChangeMelk.FormMode.NewMode
        Frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Shared by the menu item and BtnCancle, and it works whether or not picker mode is on. Me.Tag
    ''' gets SelectedItems or Nothing, then the form closes.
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
        ' The list is reloaded whether or not the user confirmed, so it always reflects the
        ' database after this handler.
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' Builds the search form's column list from LVData. A non-Nothing Tag on return replaces the
    ''' stored filter entirely instead of adding to it, and the list is reloaded with it.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click

        Dim FSC As New WinSearchCreator.FrmSearchCreator
        FSC.GetSetListColumn_PublicDataTypeForColumn = New RequireClass.LoadClass.FillClass().FillArrByLstColumn(LVData)

        FSC.ShowDialog()
        If FSC.Tag IsNot (Nothing) Then
            GetSetStrSearch = FSC.Tag
            RefreshData(ConnStr, GetSetStrSearch)
        End If
    End Sub

    ''' <summary>
    ''' Hands LVData to the dynamic report form together with the user and menu names it needs.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim frm As New DynamicReport.FrmReportSelectData
        frm.GetSetUserName = Me.GetSetUserName
        frm.GetSetMenuName = Me.GetSetMenuName
        frm.SetGetDataListStyle = LVData
        frm.ShowDialog()
    End Sub


    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' Deletes every selected row that passes the same cutoff and document checks as editing.
    ''' Failures from ExcuteDelData are collected instead of being shown one by one. For example, if
    ''' rows 003 and 007 fail, HasError gets two lines and Descrip gets each row's reason, shown
    ''' together in one error box at the end.
    ''' </summary>
    Public Sub DelData()
        Dim HasError As String = ""
        Dim Descrip As String = ""

        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim DateGhati As String = ""
            Dim ResultBack2 As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr)
            If ResultBack2.Result = True And ResultBack2.ResultError = False Then
                DateGhati = ResultBack2.Obj.DateGhati

            End If
            ' The row date must sort after the cutoff, as in the edit handler. An empty cutoff
            ' from a failed lookup lets every row through.
            If DateGhati < New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems(i).Tag.DateSabt) Then
                Dim findSanad As Boolean = New RequireClass.FindItem().FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteChangeMelk(ConnStr, LVData.SelectedItems(i).Tag.Id)
                If findSanad = True Then
                    InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(i).Text & "دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است و امكان حذف اطلاعات وجود ندارد.")
                Else


                    Dim ResultBack As RequireClass.ResultBack.PublicResultBack
                    ' The row's Tag supplies all four keys the stored procedure needs.
                    ResultBack = ExcuteDelData(LVData.SelectedItems(i).Tag.Id, LVData.SelectedItems(i).Tag.IdSanad, LVData.SelectedItems(i).Tag.Foroshande1.Id, LVData.SelectedItems(i).Tag.Foroshande2.Id)
                    If ResultBack.Result = False Then
                        ' ResultBack.Description is empty when the refusal came from the editor
                        ' lock, and holds the exception text when the delete threw.
                        HasError = HasError & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbNewLine
                        Descrip = Descrip & "رديف " & LVData.SelectedItems(i).Text & " :" & ResultBack.Description & vbNewLine
                    End If
                End If
            Else
                InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        Next
        If HasError <> "" Then ErrorMsgBox(Descrip, True, HasError)

    End Sub

    ''' <summary>
    ''' Calls the DeleteSabteChangeMelk stored procedure for one record and reports through
    ''' ResultBack instead of throwing. Result is False either when another user holds the record or
    ''' when any step throws; in the throw case Description carries the message.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal IdFacilityHome1 As Decimal, ByVal IdFacilityHome2 As Decimal) As RequireClass.ResultBack.PublicResultBack
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBack
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection

        Try

            ' The lock is checked again at delete time. ActiveUserEditor can also show its own
            ' error box and return False, which ends up here as a plain refusal.
            If ActiveUserEditor(Id, GetSetUserName) = True Then
                Cnn.ConnectionString = ConnStr
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Connection = Cnn
                Cmd.CommandText = "DeleteSabteChangeMelk"

                ' The enum is sent as its numeric value in a Decimal parameter.
                Cmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = GetSetAmlakOperation
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                Cmd.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                Cmd.Parameters.Add("@IdFacilityHome1", SqlDbType.Decimal)
                Cmd.Parameters.Add("@IdFacilityHome2", SqlDbType.Decimal)


                Cmd.Parameters("@Id").Value = Id
                Cmd.Parameters("@IdSanad").Value = IdSanad
                Cmd.Parameters("@IdFacilityHome1").Value = IdFacilityHome1
                Cmd.Parameters("@IdFacilityHome2").Value = IdFacilityHome2

                Cnn.Open()
                ' Opened only for the one ExecuteNonQuery. The Finally block closes the connection
                ' if the call throws before the Close.
                Cmd.ExecuteNonQuery()
                Cnn.Close()
                ResultBack.Result = True
            Else
                ResultBack.Result = False
            End If

        Catch ex As Exception
            ResultBack.Description = ex.Message
            ResultBack.Result = False
        Finally
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
        Return ResultBack

    End Function

    ''' <summary>
    ''' Decides whether UserName may change record Id. It reloads the record through FillDs, so the
    ''' record must also fall inside the current year window. A null UserEditor or one equal to
    ''' UserName after trimming both gives True; any other editor gives False. Finding no row or any
    ''' exception shows an error and gives False.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim Ds As New DataSet
            ' The Id is quoted into the filter text, for example Id 12 gives " Id='12' ".
            Ds = FillDs(" Id='" & Id & "' ")

            ' Rows(0) is the only row expected for this Id. An empty result throws here and lands
            ' in the Catch block.
            Svitem.Id = CDec(Ds.Tables(1).Rows(0)("Id"))
            If IsDBNull(Ds.Tables(1).Rows(0)("UserEditor")) Then
                ' Svitem keeps DBNull or the editor's name, and the edit handler reads it back
                ' right after this call.
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = Ds.Tables(1).Rows(0)("UserEditor")

            End If
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            Else
                ' Both sides are trimmed, so trailing blanks in the stored editor name do not
                ' block its owner.
                If Trim(Svitem.UserEditor) = Trim(UserName) Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بررسي ويرايش گر ركورد.")
            Return False
        End Try

    End Function


    ''' <summary>
    ''' When True, the context menu keeps new, edit and delete disabled no matter what the user's
    ''' permissions are.
    ''' </summary>
    Public Property ReadOnlyForm() As Boolean
        Set(ByVal Value As Boolean)
            RDOF = Value
        End Set
        Get
            Return RDOF
        End Get


    End Property

    ''' <summary>
    ''' Sets the menu items each time the menu opens. In read-only mode the new, edit and delete
    ''' items are turned off. Otherwise edit and delete are enabled only when a row is selected, and
    ''' the permission loader receives them after that enabling, while the new item is always passed
    ''' to it.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False

        Else
            Dim permission As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                permission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else

                ' With no selection only the new item is passed to the permission loader. Edit and
                ' delete are forced off after the call, so no permission can re-enable them
                ' without a row.
                permission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If

        End If

    End Sub
    ''' <summary>
    ''' Rebuilds all 42 columns in the order FillLst writes its cells. Each column except the row
    ''' number has a PublicDataTypeForColumn Tag that pairs the header with a view column name and a
    ''' DataType. LVData, with these Tags, is handed to FillArrByLstColumn and to the quick search
    ''' form's ColumnNames. On any failure an error box is shown and the columns built so far
    ''' remain.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()

            ' The row-number column has no view column behind it, so its Tag is Nothing.
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing

            LVData.Columns.Add("0_1", "شماره سند", 100)
            Dim cl_0_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_0_1.ColumnName = "IdSanad"
            cl_0_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("0_1").Tag = cl_0_1


            ' Column keys are identifiers, not positions: key "15" is the third column. Lookups by
            ' key such as Columns("15") depend on these strings staying unique.
            LVData.Columns.Add("15", "تاريخ قرارداد", 100)
            Dim cl_15 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_15.ColumnName = "DateSabt"
            cl_15.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DateType
            LVData.Columns("15").Tag = cl_15


            LVData.Columns.Add("1", "كد تقاضاي فروش1", 100)
            Dim cl_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_1.ColumnName = "IdFacilityHome1"
            cl_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("1").Tag = cl_1


            LVData.Columns.Add("2", "1نام فروشنده", 150)
            Dim cl_2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_2.ColumnName = "NameForoshande1"
            cl_2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("2").Tag = cl_2


            LVData.Columns.Add("3", "1نام خانوادگي فروشنده", 150)
            Dim cl_3 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_3.ColumnName = "FamilyForoshande1"
            cl_3.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("3").Tag = cl_3

            LVData.Columns.Add("4", "آدرس ملك1", 250)
            Dim cl_4 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_4.ColumnName = "AddressMelk1"
            cl_4.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("4").Tag = cl_4

            LVData.Columns.Add("5", "مبلغ فروش1", 100)
            Dim cl_5 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_5.ColumnName = "PriceSabtForoshande1"
            cl_5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("5").Tag = cl_5

            LVData.Columns.Add("6", "مبلغ وام1", 100)
            Dim cl_6 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_6.ColumnName = "PriceVamSabtForoshande1"
            cl_6.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("6").Tag = cl_6

            LVData.Columns.Add("7", "خالص پرداختي1", 100)
            Dim cl_7 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_7.ColumnName = "PriceKhales1"
            cl_7.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("7").Tag = cl_7


            LVData.Columns.Add("8", "كد تقاضاي فروش2", 100)
            Dim cl_8 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_8.ColumnName = "IdFacilityHome2"
            cl_8.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("8").Tag = cl_8


            LVData.Columns.Add("9", "نام فروشنده2", 150)
            Dim cl_9 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_9.ColumnName = "NameForoshande2"
            cl_9.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("9").Tag = cl_9


            LVData.Columns.Add("10", "2نام خانوادگي فروشنده", 150)
            Dim cl_10 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_10.ColumnName = "FamilyForoshande2"
            cl_10.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("10").Tag = cl_10

            LVData.Columns.Add("11", "آدرس ملك2", 250)
            Dim cl_11 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_11.ColumnName = "AddressMelk2"
            cl_11.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("11").Tag = cl_11

            LVData.Columns.Add("12", "مبلغ فروش2", 100)
            Dim cl_12 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_12.ColumnName = "PriceSabteForoshande2"
            cl_12.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("12").Tag = cl_12

            LVData.Columns.Add("13", "مبلغ وام2", 100)
            Dim cl_13 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_13.ColumnName = "PriceVamSabtForoshande2"
            cl_13.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("13").Tag = cl_13

            LVData.Columns.Add("14", "خالص پرداختي2", 100)
            Dim cl_14 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_14.ColumnName = "PriceKhales2"
            cl_14.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("14").Tag = cl_14

            LVData.Columns.Add("16", "شماره قرارداد", 100)
            Dim cl_16 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_16.ColumnName = "ShomareSabt"
            cl_16.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("16").Tag = cl_16

            LVData.Columns.Add("17", "كد رهگيري", 100)
            Dim cl_17 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_17.ColumnName = "IdRahgiri"
            cl_17.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("17").Tag = cl_17


            LVData.Columns.Add("18", "مبلغ مابه تفاوت ", 100)
            Dim cl_18 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_18.ColumnName = "PriceSub"
            cl_18.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("18").Tag = cl_18

            LVData.Columns.Add("18_1", "كارشناس معامله", 100)
            Dim cl_18_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_18_1.ColumnName = "Karshenas"
            cl_18_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("18_1").Tag = cl_18_1

            'Nerkh 
            LVData.Columns.Add("19", "نرخ كميسيون فروشنده", 100)
            Dim cl_19 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_19.ColumnName = "NerkhForoshande"
            cl_19.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("19").Tag = cl_19

            LVData.Columns.Add("20", "مبلغ كميسيون فروشنده", 120)
            Dim cl_20 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_20.ColumnName = "PriceNerkhForoshande"
            cl_20.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("20").Tag = cl_20


            LVData.Columns.Add("21", "مبلغ ثابت كميسيون فروشنده", 120)
            Dim cl_21 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_21.ColumnName = "PriceNerkhSabetForoshande"
            cl_21.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("21").Tag = cl_21


            LVData.Columns.Add("22", "نرخ كميسيون خريدار", 120)
            Dim cl_22 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_22.ColumnName = "NerkhKharidar"
            cl_22.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("22").Tag = cl_22


            LVData.Columns.Add("23", "مبلغ كميسيون خريدار", 120)
            Dim cl_23 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_23.ColumnName = "PriceNerkhKharidar"
            cl_23.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("23").Tag = cl_23


            LVData.Columns.Add("24", "مبلغ ثابت كميسيون خريدار", 120)
            Dim cl_24 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_24.ColumnName = "PriceNerkhSabetKharidar"
            cl_24.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("24").Tag = cl_24

            LVData.Columns.Add("24_1", "نرخ كميسيون كارشناس", 120)
            Dim cl_24_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_24_1.ColumnName = "NerkhKarshenas"
            cl_24_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("24_1").Tag = cl_24_1

            LVData.Columns.Add("24_2", "مبلغ كميسيون كارشناس", 120)
            Dim cl_24_2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_24_2.ColumnName = "PriceNerkhKarshenas"
            cl_24_2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("24_2").Tag = cl_24_2

            LVData.Columns.Add("24_3", "مبلغ ثابت كميسيون كارشناس", 120)
            Dim cl_24_3 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_24_3.ColumnName = "PriceNerkhSabetKarshenas"
            cl_24_3.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DigitType
            LVData.Columns("24_3").Tag = cl_24_3

            LVData.Columns.Add("25", "توضيحات", 150)
            Dim cl_25 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_25.ColumnName = "Description"
            cl_25.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("25").Tag = cl_25

            LVData.Columns.Add("26", "تلفن1 فروشنده1", 120)
            Dim cl_26 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_26.ColumnName = "TelNumber1Foroshande1"
            cl_26.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("26").Tag = cl_26

            LVData.Columns.Add("27", "تلفن2 فروشنده1", 120)
            Dim cl_27 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_27.ColumnName = "TelNumber2Foroshande1"
            cl_27.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("27").Tag = cl_27

            LVData.Columns.Add("28", "موبايل فروشنده1", 120)
            Dim cl_28 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_28.ColumnName = "MobilForoshande1"
            cl_28.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("28").Tag = cl_28

            LVData.Columns.Add("29", "فاكس فروشنده1", 100)
            Dim cl_29 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_29.ColumnName = "FaxForoshande1"
            cl_29.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("29").Tag = cl_29

            LVData.Columns.Add("30", "آدرس فروشنده1", 250)
            Dim cl_30 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_30.ColumnName = "AddressForoshande1"
            cl_30.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("30").Tag = cl_30

            LVData.Columns.Add("31", "تلفن1 فروشنده2", 120)
            Dim cl_31 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_31.ColumnName = "TelNumber1Foroshande2"
            cl_31.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("31").Tag = cl_31

            LVData.Columns.Add("32", "تلفن2 فروشنده2", 120)
            Dim cl_32 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_32.ColumnName = "TelNumber2Foroshande2"
            cl_32.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("32").Tag = cl_32

            LVData.Columns.Add("33", "موبايل فروشنده2", 120)
            Dim cl_33 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_33.ColumnName = "MobilForoshande2"
            cl_33.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("33").Tag = cl_33

            LVData.Columns.Add("34", "فاكس خريدار", 100)
            Dim cl_34 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_34.ColumnName = "FaxForoshande2"
            cl_34.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("34").Tag = cl_34

            LVData.Columns.Add("35", "آدرس فروشنده2", 250)
            Dim cl_35 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_35.ColumnName = "AddressForoshande2"
            cl_35.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType

            LVData.Columns("35").Tag = cl_35
            LVData.Columns.Add("36", "ويرايش گر", 100)
            Dim cl_36 As New RequireClass.SaveItem.PublicDataTypeForColumn
            cl_36.ColumnName = "UserEditor"
            cl_36.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.NvarcharType
            LVData.Columns("36").Tag = cl_36

            ' Saved widths are applied only after every column exists. FormClosing writes them
            ' back under the same form name.
            LoadWidthOFColumn(LVData, Me.Name)


        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try


    End Sub
    ''' <summary>
    ''' Kept between calls so that repeated quick-search requests reuse one window instead of
    ''' opening many.
    ''' </summary>
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    ''' <summary>
    ''' Shows the quick search window, creating it on first use. Both creation paths set the same
    ''' options: automatic refresh through GetSetStrSearchPlus, the current filter, ConnStr, this
    ''' form as parent, and LVData's columns. A later change to StrSearch reaches an existing window
    ''' only when it is rebuilt.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            'Create Dynamic Form
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            ' Seeds the quick search with the active filter text, so searches from it start from
            ' what the list already shows.
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.AutomaticlyByGetSetStrSearchPlus
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.SearchByMcurrentControl
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            'Send List View
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            'Show form 
            FrmQuickSearch.Show()

        Else
            ' Reuses the existing window. If Show or Focus throws, for example on a window that
            ' has been disposed, the Catch block builds a new one with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.AutomaticlyByGetSetStrSearchPlus
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.SearchByMcurrentControl
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()

            End Try

        End If
    End Sub


    ''' <summary>
    ''' Disposes the quick search window if one was created. The field is not reset, so a later
    ''' ShowFrmQuickSearch goes to its Else branch, where Show on the disposed form throws and the
    ''' Catch block rebuilds it.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the report designer on LVData in view-only mode without column sums, matching this
    ''' form's TopMost setting so the dialog is not hidden behind it. Any exception shows an error
    ''' box instead of escaping the handler.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(sender As System.Object, e As System.EventArgs) Handles TSMReportDesigner.Click

        Try
            Dim FrmDesignReport As New FrmManageDesignReport
            FrmDesignReport.GetSetParentObject = Me
            FrmDesignReport.TopMost = Me.TopMost
            FrmDesignReport.GozareshDesc1 = Me.Text
            FrmDesignReport.GozareshDesc2 = ""
            FrmDesignReport.GetSetUserName = GetSetUserName
            FrmDesignReport.GetSetParentObject = Me
            FrmDesignReport.GetSetLst = LVData
            FrmDesignReport.CreateSumOfValue = False
            FrmDesignReport.FormModel = FrmManageDesignReport.Model.OnlyView
            FrmDesignReport.ParentName = Me.Name
            FrmDesignReport.ShowDialog()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")

        End Try


        ' The cursor is reset whether or not the designer opened without error.
        Me.Cursor = Cursors.Default

    End Sub


End Class
