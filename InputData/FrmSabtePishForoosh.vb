Imports System.Data.SqlClient
Imports RequireClass
Imports DialogDescription
Imports WinAppXml
Imports WinSearchCreator
Imports DynamicReport
''' <summary>
''' Shows the VIEW_SabtePishForoosh records of the year picked by GetSetNewSalId in LVData. Its
''' context menu adds and edits records through FrmAddEditSabtePishForoosh, deletes them through a
''' stored procedure, filters, and opens reports. In picker mode it returns the selected
''' ListViewItems through the form's Tag when it closes.
''' </summary>
Public Class FrmSabtePishForoosh
    ''' <summary>
    ''' Set in the Load handler from the configured settings. FillDs, ExcuteDelData, the edit and
    ''' delete date checks and the quick-search window all read this field.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' Current filter without the year range. It is kept between refreshes, so reloading after a
    ''' delete or a search re-runs the same filter. ToolStripMenuItem1 clears it.
    ''' </summary>
    Private StrSearch As String = ""
    Public ArrayOfDynamic As New ArrayList
    ''' <summary>
    ''' Scratch record filled by ActiveUserEditor. The edit handler reads its UserEditor to name the
    ''' user who holds a locked record, so it is only meaningful right after that check.
    ''' </summary>
    Private Svitem As New SaveItem.PublicSabtePishForooshSaveItem
    Public GetSetAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation = 6 'Manage Amlak For Kharid Foroush
    ''' <summary>
    ''' After every fill, FillLst selects the first row whose Id equals this object's Id. If no row
    ''' matches, it selects the first row instead.
    ''' </summary>
    Private SVSabtePishForoosh As New SaveItem.PublicSabtePishForooshSaveItem
    ''' <summary>
    ''' Picks the year whose StartDay and EndDay bound every query in FillDs. The setter trims it,
    ''' and it is passed on to both child forms.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' When True, Enter or a double-click on the list closes the form and hands the selection back
    ''' in Tag. When False, both gestures do nothing here.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Private UserName As String = ""
    ''' <summary>
    ''' Key used by the permission loader for the context menu and by the report form.
    ''' </summary>
    Private MenuName As String = "MenuItem032"
    ''' <summary>
    ''' Backing field of ReadOnlyForm. When it is True, ContextMenuStrip1_Opening disables add, edit
    ''' and delete.
    ''' </summary>
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Created on first use and then kept, so repeated quick-search requests bring back the same
    ''' window instead of opening new ones.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Public Property GetSetSV() As SaveItem.PublicSabtePishForooshSaveItem
        Get
            Return SVSabtePishForoosh
        End Get
        Set(ByVal value As SaveItem.PublicSabtePishForooshSaveItem)
            SVSabtePishForoosh = value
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
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
    ''' <summary>
    ''' In picker mode, Enter stores the SelectedItems collection in the form's Tag, or Nothing when
    ''' no row is selected, and then closes. The caller reads Tag after the form returns.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    Tag = LVData.SelectedItems
                Else
                    Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same return path as the Enter key: the selection goes into Tag (Nothing when no row is
    ''' selected) and the form closes, but only in picker mode.
    ''' </summary>
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter = True Then
            If LVData.SelectedItems.Count > 0 Then
                Tag = LVData.SelectedItems
            Else
                Tag = Nothing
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
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' The order of these steps matters. ConnStr must be set before RefreshData queries. Columns
    ''' must exist before LoadState restores the list layout, and before FillLst adds subitems that
    ''' line up with them.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "ثبت پيش فروش")
        Dim ConfConnectionInstance As New ProjectSecurity.ConfigConnection
        ConnStr = ConfConnectionInstance.GetSettings().AppSettings.ConnectionString.Value
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub
    ''' <summary>
    ''' Widths are saved under the form name, the same key LoadWidthOFColumn reads at the end of
    ''' CreateColumn.
    ''' </summary>
    Private Sub FrmSabtePishForoosh_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveWidthOFColumn(LVData, Me.Name)
    End Sub
    ''' <summary>
    ''' Fetches the filtered rows and rebuilds the list. It returns False whenever FillLst fails,
    ''' including when FillDs handed back Nothing after one of its own errors.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function
    ''' <summary>
    ''' Wraps the optional filter StrSe inside the selected year's date range and fills a DataSet
    ''' from the view. It returns Nothing after showing an error, both when the year record can't be
    ''' loaded (the function ends without a Return) and when the query throws.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dta As New SqlDataAdapter
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            Dim StrSearchDate As String = ""
            Dim Sal As New SaveItem.PublicSalSaveItem
            Dim OB As New ResultBack.PublicResultBackProfessional
            ' Loads the year record for GetSetNewSalId. Its StartDay and EndDay, converted with
            ' miladi, become an inclusive range on DateSabt.
            OB = (New LoadClass.LoadComboSal).LoadOneSal(GetSetNewSalId, ConnStr)
            If OB.Result = True And OB.ResultError = False Then
                Sal = OB.Obj
                StrSearchDate = " DateSabt >= '" & New classDateTime().miladi(Sal.StartDay) & "' And DateSabt <='" & New classDateTime().miladi(Sal.EndDay) & "'"
                ' Example: with StrSe = " Id='5' " the text becomes "Select * from
                ' VIEW_SabtePishForoosh Where ( Id='5'  ) And (DateSabt >= '…' And DateSabt <='…')
                ' ". The parentheses keep an Or inside the filter from escaping the year range.
                If StrSe = "" Then
                    cmd.CommandText = "Select * from VIEW_SabtePishForoosh Where (" & StrSearchDate & ") "
                Else
                    cmd.CommandText = "Select * from VIEW_SabtePishForoosh Where (" & StrSe & " ) And (" & StrSearchDate & ") "
                End If
                ' The unnamed dt joins the DataSet as Tables(0) with the automatic name "Table1".
                ' Fill writes to its default source table "Table", which creates a second table,
                ' so the result rows land in Tables(1). FillLst and ActiveUserEditor both read
                ' that index.
                ds.Tables.Add(dt)
                dta.SelectCommand = cmd
                cmd.Connection = cn
                cn.Open()
                dta.Fill(ds)
                cn.Close()
                Return ds
            Else
                ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            ' Closes the connection when an exception left it open; the normal path has already
            ' closed it.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Clears LVData and adds one item per row of Tables(1), each item carrying a full record
    ''' object in its Tag. Any exception stops the loop, shows an error and returns False, leaving
    ''' the items added so far. Examples are ds being Nothing, a missing view column, or DBNull in a
    ''' CDec field.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim itmx As System.Windows.Forms.ListViewItem
            ' Makes sure that at most one row, the first match, is selected from GetSetSV.
            Dim rowSelected As Boolean = False
            For I As Integer = 0 To ds.Tables(1).Rows.Count - 1

                Dim mSV As New SaveItem.PublicSabtePishForooshSaveItem

                ' These CDec conversions need non-null columns. A DBNull here throws and ends the
                ' whole fill through the Catch block.
                mSV.IdSanad = CDec(ds.Tables(1).Rows(I).Item("IdSanad"))
                mSV.Id = CDec(ds.Tables(1).Rows(I).Item("Id"))
                mSV.Foroshande.Id = CDec(ds.Tables(1).Rows(I).Item("IdPishForoosh"))
                mSV.Foroshande.Persons.Id = CDec(ds.Tables(1).Rows(I).Item("IdPersonsForoshande"))
                mSV.Foroshande.Persons.Name = ds.Tables(1).Rows(I).Item("NameForoshande")
                mSV.Foroshande.Persons.Family = ds.Tables(1).Rows(I).Item("FamilyForoshande")
                mSV.Foroshande.Persons.TelNumber1 = ds.Tables(1).Rows(I).Item("TelNumber1Foroshande")
                mSV.Foroshande.Persons.TelNumber2 = ds.Tables(1).Rows(I).Item("TelNumber2Foroshande")
                mSV.Foroshande.Persons.FaxNumber = ds.Tables(1).Rows(I).Item("FaxForoshande")
                mSV.Foroshande.Persons.Mobil = ds.Tables(1).Rows(I).Item("MobilForoshande")
                mSV.Foroshande.Persons.Address = ds.Tables(1).Rows(I).Item("AddressForoshande")
                mSV.Foroshande.Persons.FN_LN = mSV.Foroshande.Persons.Name & " " & mSV.Foroshande.Persons.Family
                mSV.Foroshande.AddressMelk = ds.Tables(1).Rows(I).Item("AddressMelk")
                mSV.Kharidar.Id = CDec(ds.Tables(1).Rows(I).Item("IdPersonsKharidar"))
                mSV.Kharidar.Name = ds.Tables(1).Rows(I).Item("NameKharidar")
                mSV.Kharidar.Family = ds.Tables(1).Rows(I).Item("FamilyKharidar")
                mSV.Kharidar.TelNumber1 = ds.Tables(1).Rows(I).Item("TelNumber1Kharidar")
                mSV.Kharidar.TelNumber2 = ds.Tables(1).Rows(I).Item("TelNumber2Kharidar")
                mSV.Kharidar.FaxNumber = ds.Tables(1).Rows(I).Item("FaxKharidar")
                mSV.Kharidar.Mobil = ds.Tables(1).Rows(I).Item("MobilKharidar")
                mSV.Kharidar.Address = ds.Tables(1).Rows(I).Item("AddressKharidar")
                mSV.Kharidar.FN_LN = mSV.Kharidar.Name & " " & mSV.Kharidar.Family
                mSV.Karshenas.Id = CDec(ds.Tables(1).Rows(I).Item("IdKarshenas"))
                mSV.Karshenas.Name = ds.Tables(1).Rows(I).Item("NameKarshenas")
                mSV.Karshenas.Family = ds.Tables(1).Rows(I).Item("FamilyKarshenas")
                mSV.Karshenas.FN_LN = ds.Tables(1).Rows(I).Item("Karshenas")

                mSV.PriceSabt = CDec(ds.Tables(1).Rows(I).Item("PriceSabt"))
                mSV.PriceVamSabt = CDec(ds.Tables(1).Rows(I).Item("PriceVamSabt"))

                'For mSV.NerkhForoshande
                If ds.Tables(1).Rows(I).Item("IdNerkhForoshande") Is System.DBNull.Value Then
                    mSV.NerkhForoshande.Id = 0
                    mSV.NerkhForoshande.Name = ""
                    mSV.NerkhForoshande.NerkhGroup.Id = 0
                    mSV.NerkhForoshande.NerkhGroup.Name = ""
                    mSV.NerkhForoshande.PriceAz = 0
                    mSV.NerkhForoshande.PriceTa = 0
                    mSV.NerkhForoshande.PriceTajamo = 0
                    mSV.NerkhForoshande.PriceNerkh = 0
                Else
                    mSV.NerkhForoshande.Id = CDec(ds.Tables(1).Rows(I).Item("IdNerkhForoshande"))
                    mSV.NerkhForoshande.Name = ds.Tables(1).Rows(I).Item("NerkhForoshande")
                    mSV.NerkhForoshande.NerkhGroup.Id = CDec(ds.Tables(1).Rows(I).Item("IdNerkhGroupForoshande"))
                    mSV.NerkhForoshande.NerkhGroup.Name = ds.Tables(1).Rows(I).Item("NameNerkhGroupForoshande")
                    mSV.NerkhForoshande.PriceAz = ds.Tables(1).Rows(I).Item("PriceAzNerkhForoshande")
                    mSV.NerkhForoshande.PriceTa = ds.Tables(1).Rows(I).Item("PriceTaNerkhForoshande")
                    mSV.NerkhForoshande.PriceTajamo = ds.Tables(1).Rows(I).Item("PriceTajamoForoshande")
                    mSV.NerkhForoshande.PriceNerkh = ds.Tables(1).Rows(I).Item("PriceNerkhPelekaniForoshande")
                End If
                mSV.PriceNerkhForoshande = ds.Tables(1).Rows(I).Item("PriceNerkhForoshande")
                mSV.PriceNerkhSabetForoshande = ds.Tables(1).Rows(I).Item("PriceNerkhSabetForoshande")

                'For mSV.NerkhKharidar
                If ds.Tables(1).Rows(I).Item("IdNerkhKharidar") Is System.DBNull.Value Then
                    mSV.NerkhKharidar.Id = 0
                    mSV.NerkhKharidar.Name = ""
                    mSV.NerkhKharidar.NerkhGroup.Id = 0
                    mSV.NerkhKharidar.NerkhGroup.Name = ""
                    mSV.NerkhKharidar.PriceAz = 0
                    mSV.NerkhKharidar.PriceTa = 0
                    mSV.NerkhKharidar.PriceTajamo = 0
                    mSV.NerkhKharidar.PriceNerkh = 0
                Else
                    mSV.NerkhKharidar.Id = CDec(ds.Tables(1).Rows(I).Item("IdNerkhKharidar"))
                    mSV.NerkhKharidar.Name = ds.Tables(1).Rows(I).Item("NerkhKharidar")
                    mSV.NerkhKharidar.NerkhGroup.Id = CDec(ds.Tables(1).Rows(I).Item("IdNerkhGroupKharidar"))
                    mSV.NerkhKharidar.NerkhGroup.Name = ds.Tables(1).Rows(I).Item("NameNerkhGroupKharidar")
                    mSV.NerkhKharidar.PriceAz = ds.Tables(1).Rows(I).Item("PriceAzNerkhKharidar")
                    mSV.NerkhKharidar.PriceTa = ds.Tables(1).Rows(I).Item("PriceTaNerkhKharidar")
                    mSV.NerkhKharidar.PriceTajamo = ds.Tables(1).Rows(I).Item("PriceTajamoKharidar")
                    mSV.NerkhKharidar.PriceNerkh = ds.Tables(1).Rows(I).Item("PriceNerkhPelekaniKharidar")
                End If
                mSV.PriceNerkhKharidar = ds.Tables(1).Rows(I).Item("PriceNerkhKharidar")
                mSV.PriceNerkhSabetKharidar = ds.Tables(1).Rows(I).Item("PriceNerkhSabetKharidar")

                'For mSV.NerkhKarshenas
                If ds.Tables(1).Rows(I).Item("IdNerkhKarshenas") Is System.DBNull.Value Then
                    mSV.NerkhKarshenas.Id = 0
                    mSV.NerkhKarshenas.Name = ""
                Else
                    mSV.NerkhKarshenas.Id = CDec(ds.Tables(1).Rows(I).Item("IdNerkhKarshenas"))
                    mSV.NerkhKarshenas.Name = ds.Tables(1).Rows(I).Item("NerkhKarshenas")
                End If
                mSV.PriceNerkhKarshenas = ds.Tables(1).Rows(I).Item("PriceNerkhKarshenas")
                mSV.PriceNerkhSabetKarshenas = ds.Tables(1).Rows(I).Item("PriceNerkhSabetKarshenas")

                mSV.DateSabt = ds.Tables(1).Rows(I).Item("DateSabt")
                mSV.ShomareSabt = ds.Tables(1).Rows(I).Item("ShomareSabt")
                mSV.Description = ds.Tables(1).Rows(I).Item("Description")

                ' UserEditor keeps DBNull rather than an empty string, so the display at the end
                ' of the row can still tell "no one editing" apart from a user name.
                If IsDBNull(ds.Tables(1).Rows(I).Item("UserEditor")) = True Then
                    mSV.UserEditor = System.DBNull.Value
                Else
                    mSV.UserEditor = ds.Tables(1).Rows(I).Item("UserEditor")
                End If

                ' Combined phone text. For example, "" and "222" give "222"; "111" and "" give
                ' "111"; "111" and "222" give "111,222"; two empties give "". It is stored only on
                ' the Tag object, and no list column shows it.
                If mSV.Kharidar.TelNumber1 = "" Then
                    mSV.TelKharidar = mSV.Kharidar.TelNumber2
                ElseIf mSV.Kharidar.TelNumber2 = "" Then
                    mSV.TelKharidar = mSV.Kharidar.TelNumber1
                ElseIf mSV.Kharidar.TelNumber1 <> "" And mSV.Kharidar.TelNumber2 <> "" Then
                    mSV.TelKharidar = mSV.Kharidar.TelNumber1 & ","c & mSV.Kharidar.TelNumber2
                End If
                ' Same combining rule for the Foroshande phones, producing TelForoshande on the
                ' Tag object.
                If mSV.Foroshande.Persons.TelNumber1 = "" Then
                    mSV.TelForoshande = mSV.Foroshande.Persons.TelNumber2
                ElseIf mSV.Foroshande.Persons.TelNumber2 = "" Then
                    mSV.TelForoshande = mSV.Foroshande.Persons.TelNumber1
                ElseIf mSV.Foroshande.Persons.TelNumber1 <> "" And mSV.Foroshande.Persons.TelNumber2 <> "" Then
                    mSV.TelForoshande = mSV.Foroshande.Persons.TelNumber1 & ","c & mSV.Foroshande.Persons.TelNumber2
                End If

                ' SubItems must be added in exactly the order CreateColumn adds the columns.
                ' Adding or moving a column means moving its SubItems.Add line here as well.
                itmx = New ListViewItem
                ' Zero-padded row number whose width is the digit count of the row count. With 120
                ' rows the format is "{0:D3}", so row 7 shows "007".
                itmx.Text = String.Format("{0:D" & ds.Tables(1).Rows.Count.ToString.Length & "}", I + 1)
                itmx.SubItems.Add(mSV.IdSanad)
                ' The date is shown after GetshamsiHistory conversion. The edit and delete
                ' handlers apply the same conversion to Tag.DateSabt before comparing it with the
                ' cutoff date.
                itmx.SubItems.Add((New classDateTime).GetshamsiHistory(mSV.DateSabt))
                itmx.SubItems.Add(mSV.Foroshande.Id)
                itmx.SubItems.Add(mSV.Foroshande.Persons.Name)
                itmx.SubItems.Add(mSV.Foroshande.Persons.Family)
                itmx.SubItems.Add(mSV.Foroshande.AddressMelk)
                itmx.SubItems.Add(mSV.Kharidar.Name)
                itmx.SubItems.Add(mSV.Kharidar.Family)
                itmx.SubItems.Add(mSV.ShomareSabt)
                itmx.SubItems.Add(mSV.PriceSabt)
                itmx.SubItems.Add(mSV.PriceVamSabt)
                itmx.SubItems.Add(mSV.Karshenas.FN_LN)

                ' A name that is DBNull shows as an empty cell, so the column count stays aligned.
                If mSV.NerkhForoshande.Name IsNot System.DBNull.Value Then
                    itmx.SubItems.Add(mSV.NerkhForoshande.Name)
                Else
                    itmx.SubItems.Add("")
                End If
                itmx.SubItems.Add(mSV.PriceNerkhForoshande)
                itmx.SubItems.Add(mSV.PriceNerkhSabetForoshande)
                If mSV.NerkhKharidar.Name IsNot System.DBNull.Value Then
                    itmx.SubItems.Add(mSV.NerkhKharidar.Name)
                Else
                    itmx.SubItems.Add("")
                End If
                itmx.SubItems.Add(mSV.PriceNerkhKharidar)
                itmx.SubItems.Add(mSV.PriceNerkhSabetKharidar)

                If mSV.NerkhKarshenas.Name IsNot System.DBNull.Value Then
                    itmx.SubItems.Add(mSV.NerkhKarshenas.Name)
                Else
                    itmx.SubItems.Add("")
                End If
                itmx.SubItems.Add(mSV.PriceNerkhKarshenas)
                itmx.SubItems.Add(mSV.PriceNerkhSabetKarshenas)


                itmx.SubItems.Add(mSV.Description)

                itmx.SubItems.Add(mSV.Foroshande.Persons.TelNumber1)
                itmx.SubItems.Add(mSV.Foroshande.Persons.TelNumber2)
                itmx.SubItems.Add(mSV.Foroshande.Persons.Mobil)
                itmx.SubItems.Add(mSV.Foroshande.Persons.FaxNumber)
                itmx.SubItems.Add(mSV.Foroshande.Persons.Address)

                itmx.SubItems.Add(mSV.Kharidar.TelNumber1)
                itmx.SubItems.Add(mSV.Kharidar.TelNumber2)
                itmx.SubItems.Add(mSV.Kharidar.Mobil)
                itmx.SubItems.Add(mSV.Kharidar.FaxNumber)
                itmx.SubItems.Add(mSV.Kharidar.Address)

                ' A DBNull editor shows as an empty cell; otherwise the cell shows the name of the
                ' user holding the record.
                If mSV.UserEditor IsNot System.DBNull.Value Then
                    itmx.SubItems.Add(mSV.UserEditor)
                Else
                    itmx.SubItems.Add("")
                End If
                itmx.StateImageIndex = 0
                ' Edit and delete later read this object late-bound through Tag: Id, IdSanad,
                ' DateSabt, Foroshande.Id and Kharidar.Id.
                itmx.Tag = mSV

                itmx.BackColor = DefaultBackColorForListViewItem
                itmx.ForeColor = DefaultForeColorForListViewItem

                LVData.Items.Add(itmx)
                ' VB's And evaluates both operands, but GetSetSV.Id is only read in the inner If,
                ' after the Nothing test has passed.
                If GetSetSV IsNot Nothing And rowSelected = False Then
                    If GetSetSV.Id = mSV.Id Then
                        itmx.Selected = True
                        rowSelected = True
                    End If
                End If
            Next
            ' When no row matched GetSetSV, the first row gets the selection so the list always
            ' has one selected item when it is not empty.
            If rowSelected = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items.Item(0).Selected = True
                End If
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
    ''' Each selected row opens its own modal edit dialog, one after another. A row must pass three
    ''' gates first: its date lies after the cutoff date, no commission or Karshenas payment
    ''' document refers to it, and nobody else holds its editor lock.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim r As Integer = 0
        For r = 0 To LVData.SelectedItems.Count - 1
            Dim FP As New FrmAddEditSabtePishForoosh
            FP.GetSetAmlakOperation = GetSetAmlakOperation
            FP.GetSetUserName = GetSetUserName
            FP.GetSetRadif = LVData.SelectedItems(r).Text
            FP.GetSetProperties = LVData.SelectedItems(r).Tag
            FP.GetSetItem = LVData.SelectedItems(r)
            FP.GetSetNewSalId = GetSetNewSalId
            FP.GetSetFormMode = FrmAddEditSabtePishForoosh.FormMode.EditMode

            Dim ComparedDate As String = ""
            Dim dat As New FindItem
            Dim RBFDateG As New ResultBack.PublicResultBackProfessional
            ' Fetches the cutoff date. If the lookup fails, ComparedDate stays "", which sorts
            ' below any non-empty string, so the date gate then lets every row through.
            RBFDateG = dat.FindUserEditorForDateGhati(ConnStr)
            If RBFDateG.Result = True And RBFDateG.ResultError = False Then
                ComparedDate = RBFDateG.Obj.DateGhati
            End If

            Dim CheckDate As String = (New classDateTime).GetshamsiHistory(LVData.SelectedItems(r).Tag.DateSabt)

            Dim ResultPayKarshenas_DaryKomisyoun_ForExistenceThisSabteForoosh As Boolean = False

            ' This is a string comparison, so it follows date order only when both strings share
            ' the same fixed-width layout. For example, "1390/05/01" < "1390/06/01" holds.
            If ComparedDate < CheckDate Then
                ' True when a commission-receipt or Karshenas-payment document already references
                ' this record's Id. Such a record is reported and skipped.
                ResultPayKarshenas_DaryKomisyoun_ForExistenceThisSabteForoosh = (New FindItem).FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabtePishForoosh(ConnStr, LVData.SelectedItems(r).Tag.Id)
                If ResultPayKarshenas_DaryKomisyoun_ForExistenceThisSabteForoosh = True Then
                    InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(r).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' Passes when the record has no UserEditor or it equals the current user. This
                    ' call also fills Svitem, which the message in the Else branch reads.
                    If ActiveUserEditor(LVData.SelectedItems(r).Tag.Id, GetSetUserName) = True Then
                        ' Modal, so the next selected row is processed only after this dialog
                        ' closes. The form is disposed right after.
                        FP.ShowDialog()
                        FP.Dispose()
                    Else
                        InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(r).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    End If
                End If
            Else
                InfoMsgBox("كليه عملياتها تا تاريخ" & ComparedDate & "قطعي شده اند.")
            End If

        Next
    End Sub
    ''' <summary>
    ''' New mode hands the whole LVData to the child form rather than one item. This handler does
    ''' not reload the list after the dialog closes.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FP As New FrmAddEditSabtePishForoosh
        FP.GetSetAmlakOperation = GetSetAmlakOperation
        FP.GetSetUserName = GetSetUserName
        FP.GetSetNewSalId = GetSetNewSalId
        FP.GetSetLst = LVData
        FP.GetSetFormMode = FrmAddEditSabtePishForoosh.FormMode.NewMode
        FP.ShowDialog()
    End Sub
    ''' <summary>
    ''' The cancel button and this menu item share the picker return path, so Tag holds the current
    ''' selection even when the form is closed through Cancel.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancle.Click, ToolStripMenuItem5.Click
        If LVData.SelectedItems.Count > 0 Then
            Tag = LVData.SelectedItems
        Else
            Tag = Nothing
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' The reload runs whether or not the user confirms, and it keeps the current filter in
    ''' GetSetStrSearch.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub
    ''' <summary>
    ''' The search builder receives column descriptions built from the Tag objects set in
    ''' CreateColumn. A non-Nothing Tag string becomes the new filter; Nothing keeps the previous
    ''' filter and skips the reload.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim S As New WinSearchCreator.FrmSearchCreator
        S.GetSetListColumn_PublicDataTypeForColumn = (New LoadClass.FillClass).FillArrByLstColumn(LVData)
        S.ShowDialog()
        If S.Tag IsNot Nothing Then
            GetSetStrSearch = S.Tag
            RefreshData(ConnStr, GetSetStrSearch)
        End If
    End Sub
    ''' <summary>
    ''' The report form gets LVData itself as its data and style source, along with the user and
    ''' menu keys.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim F As New FrmReportSelectData
        F.GetSetUserName = GetSetUserName
        F.GetSetMenuName = GetSetMenuName
        F.SetGetDataListStyle = LVData
        F.ShowDialog()
    End Sub
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub
    ''' <summary>
    ''' Applies the same date and document gates as editing, then calls ExcuteDelData for each
    ''' remaining row. Gate refusals show an info box at once. Delete failures are collected as one
    ''' line per row and shown together in a single error box after the loop, so one bad row does
    ''' not stop the others.
    ''' </summary>
    Public Sub DelData()
        Dim mMessage As String = ""
        Dim mDescriptionInfo As String = ""
        Dim r As Integer = 0
        For r = 0 To LVData.SelectedItems.Count - 1

            Dim ComparedDate As String = ""
            Dim dat As New FindItem
            Dim RBFDateG As New ResultBack.PublicResultBackProfessional
            RBFDateG = dat.FindUserEditorForDateGhati(ConnStr)
            If RBFDateG.Result = True And RBFDateG.ResultError = False Then
                ComparedDate = RBFDateG.Obj.DateGhati
            End If

            Dim CheckDate As String = (New classDateTime).GetshamsiHistory(LVData.SelectedItems.Item(r).Tag.DateSabt)

            Dim ResultPayKarshenas_DaryKomisyoun_ForExistenceThisSabteForoosh As Boolean = False

            If ComparedDate < CheckDate Then
                ResultPayKarshenas_DaryKomisyoun_ForExistenceThisSabteForoosh = (New FindItem).FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabtePishForoosh(ConnStr, LVData.SelectedItems(r).Tag.Id)
                If ResultPayKarshenas_DaryKomisyoun_ForExistenceThisSabteForoosh = True Then
                    InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(r).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' Argument mapping: Tag.Id and Tag.IdSanad pass straight through,
                    ' Foroshande.Id goes to IdPishForoosh, and Kharidar.Id goes to
                    ' IdKharidFacilityHome.
                    Dim ResultFSV As ResultBack.PublicResultBack = ExcuteDelData(CDec(LVData.SelectedItems.Item(r).Tag.Id), CDec(LVData.SelectedItems.Item(r).Tag.IdSanad), CDec(LVData.SelectedItems.Item(r).Tag.Foroshande.Id), CDec(LVData.SelectedItems.Item(r).Tag.Kharidar.Id))
                    If ResultFSV.Result = False Then
                        mMessage = mMessage & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems.Item(r).Text & " وجود ندارد." & vbCrLf
                        mDescriptionInfo = mDescriptionInfo & "رديف " & LVData.SelectedItems.Item(r).Text & " :" & ResultFSV.Description & vbCrLf
                    End If
                End If
            Else
                InfoMsgBox("كليه عملياتها تا تاريخ" & ComparedDate & "قطعي شده اند.")
            End If
        Next
        If mMessage <> "" Then
            ErrorMsgBox(mDescriptionInfo, True, mMessage)
        End If
    End Sub
    ''' <summary>
    ''' Runs DeleteSabtePishForoosh only after ActiveUserEditor approves the lock. A record held by
    ''' another user returns Result False with no Description. An exception returns False with its
    ''' message in Description.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal IdPishForoosh As Decimal, ByVal IdKharidFacilityHome As Decimal) As ResultBack.PublicResultBack
        Dim Back As New ResultBack.PublicResultBack
        Dim cmd As New SqlCommand
        Dim cnstr As New SqlConnection
        Try
            If ActiveUserEditor(Id, GetSetUserName) = True Then
                cnstr.ConnectionString = ConnStr
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Connection = cnstr
                cmd.CommandText = "DeleteSabtePishForoosh"
                ' The operation code from GetSetAmlakOperation goes with every delete, next to the
                ' four record keys set below.
                cmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = GetSetAmlakOperation
                cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                cmd.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                cmd.Parameters.Add("@IdPishForoosh", SqlDbType.Decimal)
                cmd.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)

                cmd.Parameters("@Id").Value = Id
                cmd.Parameters("@IdSanad").Value = IdSanad
                cmd.Parameters("@IdPishForoosh").Value = IdPishForoosh
                cmd.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHome

                cnstr.Open()
                cmd.ExecuteNonQuery()
                cnstr.Close()
                Back.Result = True
            Else
                Back.Result = False
            End If
        Catch ex As Exception
            Back.Description = ex.Message
            Back.Result = False
        Finally
            ' Assigning to the function name inside Finally sets the return value for the success,
            ' lock-refused and exception paths alike.
            ExcuteDelData = Back
            If cnstr.State = ConnectionState.Open Then
                cnstr.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reloads this one record through FillDs, so the selected year's range still applies. If the
    ''' record falls outside that year, Rows(0) throws, an error is shown and the result is False.
    ''' Otherwise it returns True when UserEditor is DBNull or matches UserName after both sides are
    ''' trimmed; for example, "user1 " and "user1" match.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim ds As New DataSet
            ' The Id is passed as a string and wrapped in quotes inside the filter text.
            ds = FillDs(" Id='" & Id & "' ")
            Svitem.Id = ds.Tables(1).Rows(0).Item("Id")
            If IsDBNull(ds.Tables(1).Rows(0).Item("UserEditor")) = True Then
                Svitem.UserEditor = System.DBNull.Value
            Else
                Svitem.UserEditor = ds.Tables(1).Rows(0).Item("UserEditor")
            End If

            If IsDBNull(Svitem.UserEditor) = True Then
                Return True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بررسي ويرايش گر ركورد.")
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
    ''' When the form is read-only, add, edit and delete are disabled. Otherwise the selection first
    ''' decides edit and delete, then the permission loader receives the items it may adjust. With
    ''' no selection, only ToolStripMenuItem2 is passed, and edit and delete are forced off
    ''' afterwards.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        Else

            Dim MP As New ProjectSecurity.UserPermissions.Business.MainFormPermissions

            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True

                MP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                MP.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)

                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Each column's Tag names a view column and its data type. The search builder and quick search
    ''' turn these into filter text against VIEW_SabtePishForoosh, so ColumnName must match a view
    ''' column. The string keys only identify columns; display order follows Add order, which
    ''' FillLst must follow exactly.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            ' The row-number column carries no mapping, because it is computed in FillLst and has
            ' no view column behind it.
            LVData.Columns("0").Tag = Nothing

            LVData.Columns.Add("0_1", "شماره سند", 100)
            Dim CName0_1 As New SaveItem.PublicDataTypeForColumn
            CName0_1.ColumnName = "IdSanad"
            CName0_1.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("0_1").Tag = CName0_1

            LVData.Columns.Add("7", "تاريخ قرارداد", 100)
            Dim CName7 As New SaveItem.PublicDataTypeForColumn
            CName7.ColumnName = "DateSabt"
            CName7.DataType = CssEnum.ShareCssEnum.DataType.DBDateTime
            LVData.Columns("7").Tag = CName7

            LVData.Columns.Add("1", "كد تقاضاي پيش فروش", 150)
            Dim CName As New SaveItem.PublicDataTypeForColumn
            CName.ColumnName = "IdPishForoosh"
            CName.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("1").Tag = CName

            LVData.Columns.Add("2", "نام فروشنده", 150)
            Dim CName17 As New SaveItem.PublicDataTypeForColumn
            CName17.ColumnName = "NameForoshande"
            CName17.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("2").Tag = CName17

            LVData.Columns.Add("3", "نام خانوادگي فروشنده", 150)
            Dim CName18 As New SaveItem.PublicDataTypeForColumn
            CName18.ColumnName = "FamilyForoshande"
            CName18.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("3").Tag = CName18

            LVData.Columns.Add("4", "آدرس ملك", 250)
            Dim CName40 As New SaveItem.PublicDataTypeForColumn
            CName40.ColumnName = "AddressMelk"
            CName40.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("4").Tag = CName40

            LVData.Columns.Add("5", "نام خريدار", 100)
            Dim CName19 As New SaveItem.PublicDataTypeForColumn
            CName19.ColumnName = "NameKharidar"
            CName19.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("5").Tag = CName19

            LVData.Columns.Add("6", "نام خانوادگي خريدار", 100)
            Dim CName20 As New SaveItem.PublicDataTypeForColumn
            CName20.ColumnName = "FamilyKharidar"
            CName20.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("6").Tag = CName20

            LVData.Columns.Add("8", "شماره قرارداد", 100)
            Dim CName21 As New SaveItem.PublicDataTypeForColumn
            CName21.ColumnName = "ShomareSabt"
            CName21.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("8").Tag = CName21

            LVData.Columns.Add("9", "مبلغ قرارداد", 150)
            Dim CName22 As New SaveItem.PublicDataTypeForColumn
            CName22.ColumnName = "PriceSabt"
            CName22.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("9").Tag = CName22

            LVData.Columns.Add("10", "مبلغ وام", 120)
            Dim CName23 As New SaveItem.PublicDataTypeForColumn
            CName23.ColumnName = "PriceVamSabt"
            CName23.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("10").Tag = CName23


            LVData.Columns.Add("10_1", "كارشناس معامله", 100)
            Dim CName16 As New SaveItem.PublicDataTypeForColumn
            CName16.ColumnName = "Karshenas"
            CName16.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("10_1").Tag = CName16


            LVData.Columns.Add("11", "نرخ كميسيون فروشنده", 120)
            Dim CName24 As New SaveItem.PublicDataTypeForColumn
            CName24.ColumnName = "NerkhForoshande"
            CName24.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("11").Tag = CName24

            LVData.Columns.Add("12", "مبلغ كميسيون فروشنده", 120)
            Dim CName25 As New SaveItem.PublicDataTypeForColumn
            CName25.ColumnName = "PriceNerkhForoshande"
            CName25.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("12").Tag = CName25

            LVData.Columns.Add("13", "مبلغ ثابت كميسيون فروشنده", 120)
            Dim CName38 As New SaveItem.PublicDataTypeForColumn
            CName38.ColumnName = "PriceNerkhSabetForoshande"
            CName38.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("13").Tag = CName38


            LVData.Columns.Add("14", "نرخ كميسيون خريدار", 120)
            Dim CName26 As New SaveItem.PublicDataTypeForColumn
            CName26.ColumnName = "NerkhKharidar"
            CName26.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("14").Tag = CName26

            LVData.Columns.Add("15", "مبلغ كميسيون خريدار", 120)
            Dim CName27 As New SaveItem.PublicDataTypeForColumn
            CName27.ColumnName = "PriceNerkhKharidar"
            CName27.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("15").Tag = CName27

            LVData.Columns.Add("16", "مبلغ ثابت كميسيون خريدار", 120)
            Dim CName39 As New SaveItem.PublicDataTypeForColumn
            CName39.ColumnName = "PriceNerkhSabetKharidar"
            CName39.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("16").Tag = CName39

            LVData.Columns.Add("16_1", "نرخ كميسيون كارشناس", 120)
            Dim CName29 As New SaveItem.PublicDataTypeForColumn
            CName29.ColumnName = "NerkhKarshenas"
            CName29.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("16_1").Tag = CName29

            LVData.Columns.Add("16_2", "مبلغ كميسيون كارشناس", 120)
            Dim CName30 As New SaveItem.PublicDataTypeForColumn
            CName30.ColumnName = "PriceNerkhKarshenas"
            CName30.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("16_2").Tag = CName30

            LVData.Columns.Add("16_3", "مبلغ ثابت كميسيون كارشناس", 120)
            Dim CName31 As New SaveItem.PublicDataTypeForColumn
            CName31.ColumnName = "PriceNerkhSabetKarshenas"
            CName31.DataType = CssEnum.ShareCssEnum.DataType.DBBigInt
            LVData.Columns("16_3").Tag = CName31

            LVData.Columns.Add("17", "توضيحات", 150)
            Dim CName28 As New SaveItem.PublicDataTypeForColumn
            CName28.ColumnName = "Description"
            CName28.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("17").Tag = CName28

            LVData.Columns.Add("18", "تلفن1 فروشنده", 120)
            Dim CName32 As New SaveItem.PublicDataTypeForColumn
            CName32.ColumnName = "TelNumber1Foroshande"
            CName32.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("18").Tag = CName32

            LVData.Columns.Add("19", "تلفن2 فروشنده", 120)
            Dim CName33 As New SaveItem.PublicDataTypeForColumn
            CName33.ColumnName = "TelNumber2Foroshande"
            CName33.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("19").Tag = CName33

            LVData.Columns.Add("20", "موبايل فروشنده", 120)
            Dim CName34 As New SaveItem.PublicDataTypeForColumn
            CName34.ColumnName = "MobilForoshande"
            CName34.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("20").Tag = CName34

            LVData.Columns.Add("21", "فاكس فروشنده", 100)
            Dim CName35 As New SaveItem.PublicDataTypeForColumn
            CName35.ColumnName = "FaxForoshande"
            CName35.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("21").Tag = CName35

            LVData.Columns.Add("22", "آدرس فروشنده", 250)
            Dim CName36 As New SaveItem.PublicDataTypeForColumn
            CName36.ColumnName = "AddressForoshande"
            CName36.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("22").Tag = CName36

            LVData.Columns.Add("23", "تلفن1 خريدار", 120)
            Dim CName37 As New SaveItem.PublicDataTypeForColumn
            CName37.ColumnName = "TelNumber1Kharidar"
            CName37.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("23").Tag = CName37

            LVData.Columns.Add("24", "تلفن2 خريدار", 120)
            Dim CName47 As New SaveItem.PublicDataTypeForColumn
            CName47.ColumnName = "TelNumber2Kharidar"
            CName47.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("24").Tag = CName47

            LVData.Columns.Add("25", "موبايل خريدار", 120)
            Dim CName48 As New SaveItem.PublicDataTypeForColumn
            CName48.ColumnName = "MobilKharidar"
            CName48.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("25").Tag = CName48

            LVData.Columns.Add("26", "فاكس خريدار", 100)
            Dim CName49 As New SaveItem.PublicDataTypeForColumn
            CName49.ColumnName = "FaxKharidar"
            CName49.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("26").Tag = CName49

            LVData.Columns.Add("27", "آدرس خريدار", 250)
            Dim CName50 As New SaveItem.PublicDataTypeForColumn
            CName50.ColumnName = "AddressKharidar"
            CName50.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("27").Tag = CName50

            LVData.Columns.Add("28", "ويرايش گر", 100)
            Dim CName41 As New SaveItem.PublicDataTypeForColumn
            CName41.ColumnName = "UserEditor"
            CName41.DataType = CssEnum.ShareCssEnum.DataType.DBVarChar
            LVData.Columns("28").Tag = CName41

            ' Restores saved widths, keyed by the form name, only after every column exists. The
            ' closing handler saves them under the same key.
            LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
#Region "Functioning of quick search"
    ''' <summary>
    ''' First use creates and configures the quick-search window with the connection, the current
    ''' filter, the list's columns and this form as parent. Later uses show and focus the same
    ''' instance.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.NormalSearch
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.EntireColumn
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' Showing a form that was closed and therefore disposed throws an
            ' ObjectDisposedException. The Catch block rebuilds the window with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.NormalSearch
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.EntireColumn
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Disposes the quick-search window only if one was ever created.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Opens the report designer modally over LVData with the form title as its description. The
    ''' cursor is reset afterwards whether the designer returned normally or threw.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim F As New FrmManageDesignReport
            F.GetSetParentObject = Me
            F.TopMost = Me.TopMost
            F.GozareshDesc1 = Me.Text
            F.GozareshDesc2 = ""

            F.GetSetUserName = GetSetUserName
            F.GetSetParentObject = Me
            F.GetSetLst = LVData
            F.CreateSumOfValue = False
            F.FormModel = FrmManageDesignReport.Model.InputData
            F.ParentName = Me.Name
            F.ShowDialog()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
