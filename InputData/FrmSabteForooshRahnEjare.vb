Imports System.ComponentModel
Imports DynamicReport
Imports RequireClass
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Imports RequireClass.LoadClass
Imports RequireClass.LoadClass.LoadDesign
Imports RequireClass.OtherClass
Imports RequireClass.DesignClass
Imports DialogDescription.Show

''' <summary>
''' Lists the records of VIEW_SabteRahnEjare that fall inside one year's date range, and lets the
''' user add, edit, delete, search and report on them. Load reads the connection string and builds
''' the columns. RefreshData then chains FillDs, which runs the query, into FillLst, which keeps one
''' PublicSabteRahnEjareSaveItem per row in that list item's Tag. Edit and delete check each
''' selected row against the DateGhati cut-off, linked records and the UserEditor lock;
''' ActiveUserEditor reads the lock by rerunning FillDs and caches it in Svitem. When the form is
''' used as a picker, it hands the selection back through Me.Tag.
''' </summary>
Public Class FrmSabteForooshRahnEjare
    ''' <summary>
    ''' Load fills this from the application settings. FillDs and ExcuteDelData read this field
    ''' rather than any parameter, so both need Load to have run first.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' Holds a raw SQL condition that FillDs wraps in parentheses and ANDs with the year range. An
    ''' empty string means the whole year is listed. The search creator form sets it, and
    ''' ToolStripMenuItem1 clears it.
    ''' </summary>
    Dim StrSearch As String = ""

    Public ArrayOfDynamic As New ArrayList
    ''' <summary>
    ''' Scratch item that only ActiveUserEditor writes, holding the Id and UserEditor of the row it
    ''' last read. The edit menu reads its UserEditor afterwards to name whoever holds the lock.
    ''' </summary>
    Private Svitem As New PublicSabteRahnEjareSaveItem
    Public GetSetAmlakOperation As CssEnum.ShareCssEnum.AmlakOperation = 7

    ''' <summary>
    ''' Row to reselect after a refresh: FillLst selects the first list item whose Id equals this
    ''' item's Id.
    ''' </summary>
    Private SVSabteRahnEjare As New PublicSabteRahnEjareSaveItem 'new code 11/15
    ''' <summary>
    ''' Id of the year whose StartDay..EndDay range bounds every query in FillDs. It is also
    ''' forwarded to the add/edit form.
    ''' </summary>
    Private NewSalId As String = ""
    'new code 11/27
    Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            ' Stored trimmed, so "  12 " is looked up as "12".
            NewSalId = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Set this before RefreshData for the matching row to be selected. If it is Nothing or matches
    ''' no row, FillLst selects the first row instead.
    ''' </summary>
    Public Property GetSetSV() As PublicSabteRahnEjareSaveItem
        Get
            Return SVSabteRahnEjare
        End Get
        Set(ByVal value As PublicSabteRahnEjareSaveItem)
            SVSabteRahnEjare = value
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

    'new code
    Dim DoubleClickOrEnter As Boolean = False
    ''' <summary>
    ''' When True the form acts as a picker: Enter or a double-click on the list returns the
    ''' selection and closes the form. When False, both gestures do nothing.
    ''' </summary>
    Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    ''' <summary>
    ''' Only Enter counts, and only in picker mode. Me.Tag gets the list's SelectedItems collection,
    ''' or Nothing if no row is selected, so the caller must read Tag after the form closes.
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
    ''' Same hand-back as the Enter key, triggered by a double-click in picker mode.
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

    Dim UserName As String = ""
    ''' <summary>
    ''' Trimmed on set. ActiveUserEditor compares it with a row's UserEditor, and it is passed on to
    ''' child forms and the permission loader.
    ''' </summary>
    Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Key that the permission loader and the report form receive together with the user name.
    ''' </summary>
    Dim MenuName As String = "MenuItem033"
    Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Order matters here. ConnStr must be set before RefreshData because FillDs reads the field.
    ''' The columns must exist before LoadState and before FillLst adds subitems against them.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call CallHelp(sender, Me, "ثبت رهن و اجاره")

        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value

        ' Rebuilds every column and restores the saved widths before any data is loaded.
        Call CreateColumn()
        Call LoadState(LVData)

        Me.RefreshData(ConnStr, GetSetStrSearch)
    End Sub
    ''' <summary>
    ''' Saves the column widths under the form's Name, the same key CreateColumn uses to load them.
    ''' </summary>
    Private Sub FrmSabteForooshRahnEjare_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call SaveWidthOFColumn(LVData, Me.Name)
    End Sub
    ''' <summary>
    ''' The query runs against the ConnStr field set in Load; only StrSearch is forwarded. Returns
    ''' FillLst's result. If FillDs yields Nothing, FillLst fails on the missing tables, shows its
    ''' own error and returns False.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function
    ''' <summary>
    ''' Builds and runs the list query for the current year. Example: StrSe "Id='5'" gives Select *
    ''' from VIEW_SabteRahnEjare Where (Id='5') And ( DateSabt &gt;= 'start' And DateSabt
    ''' &lt;='end'). An empty StrSe keeps only the year part. The result is Nothing when the year
    ''' lookup fails or an exception occurs.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim Ds As New DataSet
        Dim Dt As New DataTable
        Dim Da As New SqlClient.SqlDataAdapter
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim Sqlconn As New SqlClient.SqlConnection
        Try

            Sqlconn.ConnectionString = ConnStr
            Dim StrSalSearch As String = ""
            Dim ResaultOfNewSal As PublicResultBackProfessional
            Dim NewSal As New PublicSalSaveItem
            ' The year must load with Result True and ResultError False; any other outcome skips
            ' the query.
            ResaultOfNewSal = (New LoadComboSal).LoadOneSal(GetSetNewSalId, ConnStr)
            If ResaultOfNewSal.Result = True And ResaultOfNewSal.ResultError = False Then
                NewSal = ResaultOfNewSal.Obj

                ' Both bounds pass through ClassDateTime.miladi and are quoted into the text. The
                ' range is inclusive at both ends, so records dated on the first and last day are
                ' listed.
                StrSalSearch = " DateSabt >= '" & (New ClassDateTime).miladi(NewSal.StartDay) & "' And DateSabt <='" & (New ClassDateTime).miladi(NewSal.EndDay) & "'"
                If StrSe = "" Then
                    Sqlcmd.CommandText = "Select * from VIEW_SabteRahnEjare Where  (" & StrSalSearch & ") "
                Else
                    Sqlcmd.CommandText = "Select * from VIEW_SabteRahnEjare Where (" & StrSe & ")" & " And (" & StrSalSearch & ")"
                End If
                ' The empty Dt is added before Fill, so the adapter's rows land in a second table.
                ' That is why FillLst and ActiveUserEditor read Tables(1), not Tables(0).
                Ds.Tables.Add(Dt)
                Da.SelectCommand = Sqlcmd
                Sqlcmd.Connection = Sqlconn
                Sqlconn.Open()
                ' Fill opens nothing itself here because the connection is already open. The
                ' Finally block closes it if Fill throws.
                Da.Fill(Ds)
                Sqlconn.Close()
                Return Ds
            Else
                ' The year could not be loaded, so the user is told and the function returns
                ' Nothing without querying.
                Call ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If

        Catch ex As Exception
            ' Any SQL or connection failure is reported, and Nothing is returned to the caller.
            Call ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            If Sqlconn.State = ConnectionState.Open Then
                Sqlconn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds LVData from Tables(1), one ListViewItem per row, each carrying a fully populated
    ''' PublicSabteRahnEjareSaveItem in its Tag for edit and delete to read. Sw records whether the
    ''' GetSetSV row has been selected yet. Returns True on success, and False after showing an
    ''' error.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()

            Dim Lvi As ListViewItem
            Dim DateTimeTemp As String = ""
            Dim ItemSR As PublicSabteRahnEjareSaveItem
            Dim Sw As Boolean = False
            ' Zero rows leave the list empty with nothing selected, and the function still returns
            ' True.
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                ItemSR = New PublicSabteRahnEjareSaveItem
                ItemSR.IdSanad = ds.Tables(1).Rows(i).Item("IdSanad")
                ItemSR.Id = ds.Tables(1).Rows(i).Item("Id")
                ItemSR.Foroshande.Id = ds.Tables(1).Rows(i).Item("IdRahnEjareFacilityHome")
                ItemSR.Foroshande.Persons.Id = ds.Tables(1).Rows(i).Item("IdPersonsForoshande")
                ItemSR.Foroshande.Persons.Name = ds.Tables(1).Rows(i).Item("NameForoshande")
                ItemSR.Foroshande.Persons.Family = ds.Tables(1).Rows(i).Item("FamilyForoshande")
                ItemSR.Foroshande.Persons.TelNumber1 = ds.Tables(1).Rows(i).Item("TelNumber1Foroshande")
                ItemSR.Foroshande.Persons.TelNumber2 = ds.Tables(1).Rows(i).Item("TelNumber2Foroshande")
                ItemSR.Foroshande.Persons.FaxNumber = ds.Tables(1).Rows(i).Item("FaxForoshande")
                ItemSR.Foroshande.Persons.Mobil = ds.Tables(1).Rows(i).Item("MobilForoshande")
                ItemSR.Foroshande.Persons.Address = ds.Tables(1).Rows(i).Item("AddressForoshande")
                ' Display name built as Name, space, Family; for example Name "N" and Family "F"
                ' give "N F".
                ItemSR.Foroshande.Persons.FN_LN = ItemSR.Foroshande.Persons.Name & " " & ItemSR.Foroshande.Persons.Family
                ItemSR.Foroshande.AddressMelk = ds.Tables(1).Rows(i).Item("AddressMelk")

                ItemSR.Kharidar.Id = ds.Tables(1).Rows(i).Item("IdPersonsKharidar")
                ItemSR.Kharidar.Name = ds.Tables(1).Rows(i).Item("NameKharidar")
                ItemSR.Kharidar.Family = ds.Tables(1).Rows(i).Item("FamilyKharidar")
                ItemSR.Kharidar.TelNumber1 = ds.Tables(1).Rows(i).Item("TelNumber1Kharidar")
                ItemSR.Kharidar.TelNumber2 = ds.Tables(1).Rows(i).Item("TelNumber2Kharidar")
                ItemSR.Kharidar.FaxNumber = ds.Tables(1).Rows(i).Item("FaxKharidar")
                ItemSR.Kharidar.Mobil = ds.Tables(1).Rows(i).Item("MobilKharidar")
                ItemSR.Kharidar.Address = ds.Tables(1).Rows(i).Item("AddressKharidar")
                ItemSR.Kharidar.FN_LN = ItemSR.Kharidar.Name & " " & ItemSR.Kharidar.Family

                ItemSR.Karshenas.Id = ds.Tables(1).Rows(i).Item("IdKarshenas")
                ItemSR.Karshenas.Name = ds.Tables(1).Rows(i).Item("NameKarshenas")
                ItemSR.Karshenas.Family = ds.Tables(1).Rows(i).Item("FamilyKarshenas")
                ' Unlike the owner and buyer names, this full name comes ready-made from the
                ' view's Karshenas column.
                ItemSR.Karshenas.FN_LN = ds.Tables(1).Rows(i).Item("Karshenas")

                ItemSR.PriceSabtRahn = ds.Tables(1).Rows(i).Item("PriceSabtRahn")
                ItemSR.PriceSabtEjare = ds.Tables(1).Rows(i).Item("PriceSabtEjare")

                ' A null IdNerkhForoshande means no rate is linked. All of that rate's fields are
                ' then set to 0 or "", so the list and the edit form see neutral values instead of
                ' DBNull.
                If ds.Tables(1).Rows(i).Item("IdNerkhForoshande") Is DBNull.Value Then
                    ItemSR.NerkhForoshande.Id = 0
                    ItemSR.NerkhForoshande.Name = ""
                    ItemSR.NerkhForoshande.NerkhGroup.Id = 0
                    ItemSR.NerkhForoshande.NerkhGroup.Name = ""
                    ItemSR.NerkhForoshande.PriceAz = 0
                    ItemSR.NerkhForoshande.PriceTa = 0
                    ItemSR.NerkhForoshande.PriceTajamo = 0
                    ItemSR.NerkhForoshande.PriceNerkh = 0
                Else
                    ItemSR.NerkhForoshande.Id = ds.Tables(1).Rows(i).Item("IdNerkhForoshande")
                    ItemSR.NerkhForoshande.Name = ds.Tables(1).Rows(i).Item("NerkhForoshande")
                    ItemSR.NerkhForoshande.NerkhGroup.Id = ds.Tables(1).Rows(i).Item("IdNerkhGroupForoshande")
                    ItemSR.NerkhForoshande.NerkhGroup.Name = ds.Tables(1).Rows(i).Item("NameNerkhGroupForoshande")
                    ItemSR.NerkhForoshande.PriceAz = ds.Tables(1).Rows(i).Item("PriceAzNerkhForoshande")
                    ItemSR.NerkhForoshande.PriceTa = ds.Tables(1).Rows(i).Item("PriceTaNerkhForoshande")
                    ItemSR.NerkhForoshande.PriceTajamo = ds.Tables(1).Rows(i).Item("PriceTajamoForoshande")
                    ItemSR.NerkhForoshande.PriceNerkh = ds.Tables(1).Rows(i).Item("PriceNerkhPelekaniForoshande")
                End If

                ItemSR.PriceNerkhForoshande = ds.Tables(1).Rows(i).Item("PriceNerkhForoshande")

                ' With no rent rate, the fraction defaults to 1/1 with an empty Kasr text.
                ' Otherwise Kasr is "SoratKasr/MakhrajKasr"; for example 1 and 12 give "1/12".
                If ds.Tables(1).Rows(i).Item("IdNerkhEjareForoshande") Is DBNull.Value Then
                    ItemSR.NerkhForoshandeEjare.Id = 0
                    ItemSR.NerkhForoshandeEjare.SoratKasr = 1
                    ItemSR.NerkhForoshandeEjare.MakhrajKasr = 1
                    ItemSR.NerkhForoshandeEjare.Kasr = ""
                Else
                    ItemSR.NerkhForoshandeEjare.Id = ds.Tables(1).Rows(i).Item("IdNerkhEjareForoshande")
                    ItemSR.NerkhForoshandeEjare.SoratKasr = ds.Tables(1).Rows(i).Item("SoratKasrForoshande")
                    ItemSR.NerkhForoshandeEjare.MakhrajKasr = ds.Tables(1).Rows(i).Item("MakhrajKasrForoshande")
                    ItemSR.NerkhForoshandeEjare.Kasr = ItemSR.NerkhForoshandeEjare.SoratKasr & "/" & ItemSR.NerkhForoshandeEjare.MakhrajKasr
                End If
                ItemSR.PriceNerkhForoshandeEjare = ds.Tables(1).Rows(i).Item("PriceNerkhEjareForoshande")

                ItemSR.PriceNerkhSabetForoshande = ds.Tables(1).Rows(i).Item("PriceNerkhSabetForoshande")

                ' Same neutral defaults as the owner's rate, applied to the buyer's rate.
                If ds.Tables(1).Rows(i).Item("IdNerkhKharidar") Is DBNull.Value Then
                    ItemSR.NerkhKharidar.Id = 0
                    ItemSR.NerkhKharidar.Name = ""
                    ItemSR.NerkhKharidar.NerkhGroup.Id = 0
                    ItemSR.NerkhKharidar.NerkhGroup.Name = ""
                    ItemSR.NerkhKharidar.PriceAz = 0
                    ItemSR.NerkhKharidar.PriceTa = 0
                    ItemSR.NerkhKharidar.PriceTajamo = 0
                    ItemSR.NerkhKharidar.PriceNerkh = 0
                Else
                    ItemSR.NerkhKharidar.Id = ds.Tables(1).Rows(i).Item("IdNerkhKharidar")
                    ItemSR.NerkhKharidar.Name = ds.Tables(1).Rows(i).Item("NerkhKharidar")
                    ItemSR.NerkhKharidar.NerkhGroup.Id = ds.Tables(1).Rows(i).Item("IdNerkhGroupKharidar")
                    ItemSR.NerkhKharidar.NerkhGroup.Name = ds.Tables(1).Rows(i).Item("NameNerkhGroupKharidar")
                    ItemSR.NerkhKharidar.PriceAz = ds.Tables(1).Rows(i).Item("PriceAzNerkhKharidar")
                    ItemSR.NerkhKharidar.PriceTa = ds.Tables(1).Rows(i).Item("PriceTaNerkhKharidar")
                    ItemSR.NerkhKharidar.PriceTajamo = ds.Tables(1).Rows(i).Item("PriceTajamoKharidar")
                    ItemSR.NerkhKharidar.PriceNerkh = ds.Tables(1).Rows(i).Item("PriceNerkhPelekaniKharidar")
                End If

                ItemSR.PriceNerkhKharidar = ds.Tables(1).Rows(i).Item("PriceNerkhKharidar")

                ' Buyer's rent fraction follows the same rules as the owner's: 1/1 and "" when
                ' absent.
                If ds.Tables(1).Rows(i).Item("IdNerkhEjareKharidar") Is DBNull.Value Then
                    ItemSR.NerkhKharidarEjare.Id = 0
                    ItemSR.NerkhKharidarEjare.SoratKasr = 1
                    ItemSR.NerkhKharidarEjare.MakhrajKasr = 1
                    ItemSR.NerkhKharidarEjare.Kasr = ""
                Else
                    ItemSR.NerkhKharidarEjare.Id = ds.Tables(1).Rows(i).Item("IdNerkhEjareKharidar")
                    ItemSR.NerkhKharidarEjare.SoratKasr = ds.Tables(1).Rows(i).Item("SoratKasrKharidar")
                    ItemSR.NerkhKharidarEjare.MakhrajKasr = ds.Tables(1).Rows(i).Item("MakhrajKasrKharidar")
                    ItemSR.NerkhKharidarEjare.Kasr = ItemSR.NerkhKharidarEjare.SoratKasr & "/" & ItemSR.NerkhKharidarEjare.MakhrajKasr
                End If
                ItemSR.PriceNerkhKharidarEjare = ds.Tables(1).Rows(i).Item("PriceNerkhEjareKharidar")

                ItemSR.PriceNerkhSabetKharidar = ds.Tables(1).Rows(i).Item("PriceNerkhSabetKharidar")

                ' An expert rate carries only an Id and Name, both neutral when absent.
                If ds.Tables(1).Rows(i).Item("IdNerkhKarshenas") Is DBNull.Value Then
                    ItemSR.NerkhKarshenas.Id = 0
                    ItemSR.NerkhKarshenas.Name = ""
                Else
                    ItemSR.NerkhKarshenas.Id = ds.Tables(1).Rows(i).Item("IdNerkhKarshenas")
                    ItemSR.NerkhKarshenas.Name = ds.Tables(1).Rows(i).Item("NerkhKarshenas")
                End If
                ItemSR.PriceNerkhKarshenas = ds.Tables(1).Rows(i).Item("PriceNerkhKarshenas")
                ItemSR.PriceNerkhSabetKarshenas = ds.Tables(1).Rows(i).Item("PriceNerkhSabetKarshenas")

                ItemSR.DateSabt = ds.Tables(1).Rows(i).Item("DateSabt")
                ItemSR.ShomareSabt = ds.Tables(1).Rows(i).Item("ShomareSabt")
                ItemSR.Description = ds.Tables(1).Rows(i).Item("Description")
                ' UserEditor stays DBNull.Value when nobody holds the record. ActiveUserEditor and
                ' the display below treat DBNull as unlocked.
                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) Then
                    ItemSR.UserEditor = DBNull.Value
                Else
                    ItemSR.UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If

                ' Joins the buyer's phones into TelKharidar. If the first phone is empty the
                ' second is used (it may also be empty); if only the second is empty the first is
                ' used; if both are present they are joined with a comma, for example "111" and
                ' "222" give "111,222".
                If ItemSR.Kharidar.TelNumber1 = "" Then
                    ItemSR.TelKharidar = ItemSR.Kharidar.TelNumber2
                ElseIf ItemSR.Kharidar.TelNumber2 = "" Then
                    ItemSR.TelKharidar = ItemSR.Kharidar.TelNumber1
                ElseIf ItemSR.Kharidar.TelNumber1 <> "" And ItemSR.Kharidar.TelNumber2 <> "" Then
                    ItemSR.TelKharidar = ItemSR.Kharidar.TelNumber1 & "," & ItemSR.Kharidar.TelNumber2
                End If

                ' Same phone joining for the owner into TelForoshande.
                If ItemSR.Foroshande.Persons.TelNumber1 = "" Then
                    ItemSR.TelForoshande = ItemSR.Foroshande.Persons.TelNumber2
                ElseIf ItemSR.Foroshande.Persons.TelNumber2 = "" Then
                    ItemSR.TelForoshande = ItemSR.Foroshande.Persons.TelNumber1
                ElseIf ItemSR.Foroshande.Persons.TelNumber1 <> "" And ItemSR.Foroshande.Persons.TelNumber2 <> "" Then
                    ItemSR.TelForoshande = ItemSR.Foroshande.Persons.TelNumber1 & "," & ItemSR.Foroshande.Persons.TelNumber2
                End If

                Lvi = New ListViewItem
                ' The row number is zero-padded to the digit count of the total. For example, with
                ' 120 rows the format is D3, so row 7 shows "007".
                Lvi.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", i + 1)
                ' Subitems are appended in exactly the order CreateColumn adds the columns. Adding
                ' or moving a column means changing both places together.
                Lvi.SubItems.Add(ItemSR.IdSanad)
                ' The date is shown through GetshamsiHistory, the same conversion the edit and
                ' delete gates compare against DateGhati.
                Lvi.SubItems.Add((New ClassDateTime).GetshamsiHistory(ItemSR.DateSabt))
                Lvi.SubItems.Add(ItemSR.Foroshande.Id)
                Lvi.SubItems.Add(ItemSR.Foroshande.Persons.Name)
                Lvi.SubItems.Add(ItemSR.Foroshande.Persons.Family)
                Lvi.SubItems.Add((ItemSR.Foroshande.AddressMelk))
                Lvi.SubItems.Add(ItemSR.Kharidar.Name)
                Lvi.SubItems.Add(ItemSR.Kharidar.Family)
                Lvi.SubItems.Add(ItemSR.ShomareSabt)
                Lvi.SubItems.Add(ItemSR.PriceSabtRahn)
                Lvi.SubItems.Add(ItemSR.PriceSabtEjare)
                Lvi.SubItems.Add(ItemSR.Karshenas.FN_LN)
                If Not ItemSR.NerkhForoshande.Name Is DBNull.Value Then
                    Lvi.SubItems.Add(ItemSR.NerkhForoshande.Name)
                Else
                    Lvi.SubItems.Add("")
                End If
                Lvi.SubItems.Add(ItemSR.PriceNerkhForoshande)
                If Not ItemSR.NerkhForoshandeEjare.Kasr Is DBNull.Value Then
                    Lvi.SubItems.Add(ItemSR.NerkhForoshandeEjare.Kasr)
                Else
                    Lvi.SubItems.Add("")
                End If
                Lvi.SubItems.Add(ItemSR.PriceNerkhForoshandeEjare)
                Lvi.SubItems.Add(ItemSR.PriceNerkhSabetForoshande)

                If Not ItemSR.NerkhKharidar.Name Is DBNull.Value Then
                    Lvi.SubItems.Add(ItemSR.NerkhKharidar.Name)
                Else
                    Lvi.SubItems.Add("")
                End If
                Lvi.SubItems.Add(ItemSR.PriceNerkhKharidar)
                If Not ItemSR.NerkhKharidarEjare.Kasr Is DBNull.Value Then
                    Lvi.SubItems.Add(ItemSR.NerkhKharidarEjare.Kasr)
                Else
                    Lvi.SubItems.Add("")
                End If
                Lvi.SubItems.Add(ItemSR.PriceNerkhKharidarEjare)
                Lvi.SubItems.Add(ItemSR.PriceNerkhSabetKharidar)

                If Not ItemSR.NerkhKarshenas.Name Is DBNull.Value Then
                    Lvi.SubItems.Add(ItemSR.NerkhKarshenas.Name)
                Else
                    Lvi.SubItems.Add("")
                End If
                Lvi.SubItems.Add(ItemSR.PriceNerkhKarshenas)
                Lvi.SubItems.Add(ItemSR.PriceNerkhSabetKarshenas)
                Lvi.SubItems.Add(ItemSR.Description)
                Lvi.SubItems.Add(ItemSR.Foroshande.Persons.TelNumber1)
                Lvi.SubItems.Add(ItemSR.Foroshande.Persons.TelNumber2)
                Lvi.SubItems.Add(ItemSR.Foroshande.Persons.Mobil)
                Lvi.SubItems.Add(ItemSR.Foroshande.Persons.FaxNumber)
                Lvi.SubItems.Add(ItemSR.Foroshande.Persons.Address)
                Lvi.SubItems.Add(ItemSR.Kharidar.TelNumber1)
                Lvi.SubItems.Add(ItemSR.Kharidar.TelNumber2)
                Lvi.SubItems.Add(ItemSR.Kharidar.Mobil)
                Lvi.SubItems.Add(ItemSR.Kharidar.FaxNumber)
                Lvi.SubItems.Add(ItemSR.Kharidar.Address)
                ' A record with no editor shows an empty cell in the editor column.
                If Not ItemSR.UserEditor Is DBNull.Value Then
                    Lvi.SubItems.Add(ItemSR.UserEditor)
                Else
                    Lvi.SubItems.Add("")
                End If

                Lvi.StateImageIndex = 0
                ' Edit, delete and ActiveUserEditor's callers all take the record from this Tag,
                ' not from the subitem text.
                Lvi.Tag = ItemSR

                Lvi.BackColor = DefaultBackColorForListViewItem
                Lvi.ForeColor = DefaultForeColorForListViewItem
                LVData.Items.Add(Lvi)


                ' Only the first list item whose Id matches GetSetSV is selected. Sw stops later
                ' matches, so duplicates in the data cannot select two rows.
                If GetSetSV IsNot Nothing And Sw = False Then
                    If GetSetSV.Id = ItemSR.Id Then
                        Lvi.Selected = True
                        Sw = True
                    End If
                End If

            Next
            ' With no match, the first row is selected so that edit and delete have a default
            ' target. An empty list stays unselected.
            If Sw = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Drops the search filter and reloads the whole year.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        Me.RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' Opens the edit form once per selected row, in turn. Each row must pass three gates: its date
    ''' must be after DateGhati, it must have no commission or expert payment records, and its lock
    ''' must be free or held by this user.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim FNewForm As New FrmAddEditSabteForooshRahnEjare
            FNewForm.GetSetAmlakOperation = GetSetAmlakOperation
            FNewForm.GetSetUserName = GetSetUserName

            FNewForm.GetSetRadif = LVData.SelectedItems(i).Text
            ' The edit form receives the row's own PublicSabteRahnEjareSaveItem and, below, the
            ' ListViewItem itself.
            FNewForm.GetSetProperties = DirectCast(LVData.SelectedItems(i).Tag, PublicSabteRahnEjareSaveItem)
            FNewForm.GetSetItem = LVData.SelectedItems(i)
            FNewForm.GetSetNewSalId = GetSetNewSalId 'new code 01/21
            FNewForm.GetSetFormMode = FrmAddEditSabteForooshRahnEjare.FormMode.EditMode

            'start 11/22
            Dim DateGhati As String = ""
            ' If the DateGhati lookup fails, DateGhati stays "". An empty string compares below
            ' any non-empty date text, so the row passes this gate.
            Dim ResultFindUserEditorForDateGhati As PublicResultBackProfessional = (New FindItem).FindUserEditorForDateGhati(ConnStr)
            If ResultFindUserEditorForDateGhati.Result = True And ResultFindUserEditorForDateGhati.ResultError = False Then
                DateGhati = ResultFindUserEditorForDateGhati.Obj.DateGhati
            End If
            ' The dates are compared as strings, so the ordering only holds while both sides use
            ' the same fixed text format.
            If DateGhati < (New ClassDateTime).GetshamsiHistory(LVData.SelectedItems(i).Tag.DateSabt) Then
                ' True means commission-received or expert-payment records exist for this row, and
                ' editing is refused with a message.
                Dim TedadRakord As Boolean = (New FindItem).FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteRahnEjare(ConnStr, LVData.SelectedItems(i).Tag.Id)
                If TedadRakord = True Then
                    InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(i).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' ActiveUserEditor also refills Svitem. If it failed with an exception, it set
                    ' Svitem.UserEditor to Nothing, so the "being edited by" message is skipped
                    ' after its error box.
                    If ActiveUserEditor(LVData.SelectedItems(i).Tag.Id, GetSetUserName) = True Then
                        FNewForm.ShowDialog()
                        FNewForm.Dispose()
                    ElseIf Svitem.UserEditor IsNot Nothing Then
                        InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    End If
                End If
            Else
                ' Rows on or before the DateGhati date are refused with a message naming that
                ' date.
                InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
            'end 11/22
        Next
    End Sub

    ''' <summary>
    ''' Opens the add form in NewMode and hands it LVData itself. No refresh follows here.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FNewForm As New FrmAddEditSabteForooshRahnEjare
        FNewForm.GetSetAmlakOperation = GetSetAmlakOperation
        FNewForm.GetSetUserName = GetSetUserName
        FNewForm.GetSetNewSalId = GetSetNewSalId 'new code 01/21
        FNewForm.GetSetLst = Me.LVData
        FNewForm.GetSetFormMode = FrmAddEditSabteForooshRahnEjare.FormMode.NewMode
        FNewForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Both the menu item and BtnCancle return the current selection in Me.Tag and close, whether
    ''' or not picker mode is on.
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
    ''' The list is refreshed whether or not the user confirmed the delete.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            Call DelData()
        End If
        Me.RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' The search creator is given descriptors built from LVData's columns. A Nothing Tag means it
    ''' was cancelled and the current filter is kept; otherwise its Tag becomes the new SQL
    ''' condition for FillDs.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim fsc As New WinSearchCreator.FrmSearchCreator
        fsc.GetSetListColumn_PublicDataTypeForColumn = (New FillClass).FillArrByLstColumn(LVData)
        fsc.ShowDialog()

        If fsc.Tag IsNot Nothing Then
            GetSetStrSearch = fsc.Tag
            Me.RefreshData(ConnStr, GetSetStrSearch)
        End If
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ' The report selection form gets the user, the menu key and the live list to report from.
        Dim frs As New FrmReportSelectData
        frs.GetSetUserName = GetSetUserName
        frs.GetSetMenuName = GetSetMenuName


        frs.SetGetDataListStyle = LVData
        frs.ShowDialog()

    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Call ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' Deletes each selected row that passes the same three gates as editing. Failures are gathered
    ''' so that a single error box lists them all at the end. For example, if rows 3 and 5 fail,
    ''' StrError gets two lines and StrErrorTitle two "row: reason" lines.
    ''' </summary>
    Public Sub DelData()
        Dim StrError As String = ""
        Dim StrErrorTitle As String = ""
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            'start 11/22
            Dim DateGhati As String = ""
            Dim ResultFindUserEditorForDateGhati As PublicResultBackProfessional = (New FindItem).FindUserEditorForDateGhati(ConnStr)
            If ResultFindUserEditorForDateGhati.Result = True And ResultFindUserEditorForDateGhati.ResultError = False Then
                DateGhati = ResultFindUserEditorForDateGhati.Obj.DateGhati
            End If
            If DateGhati < (New ClassDateTime).GetshamsiHistory(LVData.SelectedItems(i).Tag.DateSabt) Then
                Dim TedadRakord As Boolean = (New FindItem).FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteRahnEjare(ConnStr, LVData.SelectedItems(i).Tag.Id)
                If TedadRakord = True Then
                    InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(i).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' Passes the Tag's Id, IdSanad, Foroshande.Id and Kharidar.Id. Kharidar.Id
                    ' fills the fourth parameter, IdRahnEjareForOrderFacilityHome.
                    Dim R As PublicResultBack = ExcuteDelData(LVData.SelectedItems(i).Tag.Id, LVData.SelectedItems(i).Tag.IdSanad, LVData.SelectedItems(i).Tag.Foroshande.Id, LVData.SelectedItems(i).Tag.Kharidar.Id)
                    ' Result is False both when the procedure throws and when another user holds
                    ' the lock; in the lock case R.Description is empty.
                    If R.Result = False Then
                        StrError = StrError & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                        StrErrorTitle = StrErrorTitle & "رديف " & LVData.SelectedItems(i).Text & " :" & R.Description & vbCrLf
                    End If
                End If
            Else
                InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
            'end 11/22
        Next
        If StrError <> "" Then
            Call ErrorMsgBox(StrErrorTitle, True, StrError)
        End If
    End Sub
    ''' <summary>
    ''' Runs the stored procedure DeleteSabteRahnEjare with five decimal parameters, but only after
    ''' ActiveUserEditor confirms that the lock is free or belongs to this user. Returns Result
    ''' False with no Description when locked, and False with the exception text on failure.
    ''' </summary>
    Function ExcuteDelData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal IdRahnEjareFacilityHome As Decimal, ByVal IdRahnEjareForOrderFacilityHome As Decimal) As PublicResultBack
        Dim result As New PublicResultBack
        Dim sqlcmd As New SqlClient.SqlCommand
        Dim sqlconn As New SqlClient.SqlConnection
        Try
            ' This rechecks the lock just before deleting, which costs another FillDs round trip
            ' per row.
            If ActiveUserEditor(Id, GetSetUserName) = True Then
                sqlconn.ConnectionString = ConnStr
                sqlcmd.CommandType = CommandType.StoredProcedure
                sqlcmd.Connection = sqlconn
                sqlcmd.CommandText = "DeleteSabteRahnEjare"
                sqlcmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = GetSetAmlakOperation
                sqlcmd.Parameters.Add("@Id", SqlDbType.Decimal)
                sqlcmd.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                sqlcmd.Parameters.Add("@IdRahnEjareFacilityHome", SqlDbType.Decimal)
                sqlcmd.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
                sqlcmd.Parameters("@Id").Value = Id
                sqlcmd.Parameters("@IdSanad").Value = IdSanad
                sqlcmd.Parameters("@IdRahnEjareFacilityHome").Value = IdRahnEjareFacilityHome
                sqlcmd.Parameters("@IdRahnEjareForOrderFacilityHome").Value = IdRahnEjareForOrderFacilityHome

                sqlconn.Open()
                sqlcmd.ExecuteNonQuery()

                sqlconn.Close()
                result.Result = True
            Else
                result.Result = False
            End If
        Catch ex As Exception
            result.Description = ex.Message
            result.Result = False
        Finally
            ' Closes the connection if ExecuteNonQuery threw while it was open.
            If sqlconn.State = ConnectionState.Open Then
                sqlconn.Close()
            End If
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Reloads one record through FillDs with the filter Id='x'. The year range still applies, so a
    ''' record outside the current year yields no row. Rows(0) then throws, and the method shows an
    ''' error and returns False. Returns True when UserEditor is DBNull or matches UserName after
    ''' trimming.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim Ds As New DataSet
            Ds = FillDs(" Id='" & Id & "' ")
            ' Svitem keeps the Id and UserEditor read here so that callers can report who holds
            ' the lock.
            Svitem.Id = Ds.Tables(1).Rows(0).Item("Id")
            If IsDBNull(Ds.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = Ds.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            Else
                ' Both sides are trimmed, so " u1 " and "u1" count as the same user.
                If Trim(Svitem.UserEditor) = Trim(UserName) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Nothing, rather than DBNull, marks a failed read, which lets the edit menu tell an
            ' error apart from a lock held by someone else.
            Svitem.UserEditor = Nothing
            Call ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام خواندن اطلاعات ويرايش گر.")
            Return False
        End Try
    End Function

    'start readOnly 12/01
    Dim RDOF As Boolean = False
    ''' <summary>
    ''' When True, the context menu disables add, edit and delete, regardless of the user's
    ''' permissions.
    ''' </summary>
    Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property
    'end readOnly
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
        Else
            Dim up As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                Me.ToolStripMenuItem4.Enabled = True
                Me.ToolStripMenuItem3.Enabled = True
                up.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                up.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                Me.ToolStripMenuItem4.Enabled = False
                Me.ToolStripMenuItem3.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each column's Tag is a PublicDataTypeForColumn giving the view column name and data type
    ''' that the search and report forms receive. Keys are strings and not in display order; display
    ''' order is the order of Add, which FillLst's subitems must follow. Saved widths are applied
    ''' last, so they override the defaults given here.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            ' The row-number column has no view column behind it, so its Tag is Nothing.
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing
            LVData.Columns.Add("0_1", "شماره سند", 100)
            Dim pDT As New PublicDataTypeForColumn
            pDT.ColumnName = "IdSanad"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("0_1").Tag = pDT
            'new code
            LVData.Columns.Add("7", "تاريخ قرارداد", 100)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "DateSabt"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.tarikh
            LVData.Columns("7").Tag = pDT

            LVData.Columns.Add("1", "كد تقاضاي رهن واجاره", 100)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "IdRahnEjareFacilityHome"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("1").Tag = pDT
            LVData.Columns.Add("2", "نام مالك", 150)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "NameForoshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("2").Tag = pDT

            'new code
            LVData.Columns.Add("3", "نام خانوادگي مالك", 150)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "FamilyForoshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("3").Tag = pDT
            LVData.Columns.Add("4", "آدرس ملك", 250)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "AddressMelk"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("4").Tag = pDT

            LVData.Columns.Add("5", "نام مستاجر", 100)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "NameKharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("5").Tag = pDT
            'new code
            LVData.Columns.Add("6", "نام خانوادگي مستاجر", 100)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "FamilyKharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("6").Tag = pDT

            LVData.Columns.Add("8", "شماره قرارداد", 100)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "ShomareSabt"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("8").Tag = pDT
            LVData.Columns.Add("9", "مبلغ رهن", 150)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "PriceSabtRahn"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("9").Tag = pDT
            LVData.Columns.Add("10", "مبلغ اجاره", 150)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "PriceSabtEjare"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("10").Tag = pDT


            LVData.Columns.Add("10_1", "كارشناس معامله", 100)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "Karshenas"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("10_1").Tag = pDT

            LVData.Columns.Add("11", "نرخ كميسيون رهن مالك", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "NerkhForoshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("11").Tag = pDT
            LVData.Columns.Add("12", "مبلغ كميسيون رهن مالك", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "PriceNerkhForoshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("12").Tag = pDT

            LVData.Columns.Add("12_1", "نرخ كميسيون اجاره مالك", 120)
            pDT = New PublicDataTypeForColumn
            ' Both rent-fraction columns carry the name Kasr, the same field name used on the
            ' owner and buyer rate items.
            pDT.ColumnName = "Kasr"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("12_1").Tag = pDT
            LVData.Columns.Add("12_2", "مبلغ كميسيون اجاره مالك", 120)
            pDT = New PublicDataTypeForColumn()
            pDT.ColumnName = "PriceNerkhEjareForoshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("12_2").Tag = pDT
            LVData.Columns.Add("13", "مبلغ ثابت كميسيون مالك", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "PriceNerkhSabetForoshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("13").Tag = pDT

            LVData.Columns.Add("14", "نرخ كميسيون رهن مستاجر", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "NerkhKharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("14").Tag = pDT
            LVData.Columns.Add("15", "مبلغ كميسيون رهن مستاجر", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "PriceNerkhKharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("15").Tag = pDT

            LVData.Columns.Add("15_1", "نرخ كميسيون اجاره مستاجر", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "Kasr"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("15_1").Tag = pDT
            LVData.Columns.Add("15_2", "مبلغ كميسيون اجاره مستاجر", 120)
            pDT = New PublicDataTypeForColumn()
            pDT.ColumnName = "PriceNerkhEjareKharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("15_2").Tag = pDT
            LVData.Columns.Add("16", "مبلغ ثابت كميسيون مستاجر", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "PriceNerkhSabetKharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("16").Tag = pDT
            LVData.Columns.Add("16_1", "نرخ كميسيون كارشناس", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "NerkhKarshenas"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("16_1").Tag = pDT
            LVData.Columns.Add("16_2", "مبلغ كميسيون كارشناس", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "PriceNerkhKarshenas"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("16_2").Tag = pDT
            LVData.Columns.Add("16_3", "مبلغ ثابت كميسيون كارشناس", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "PriceNerkhSabetKarshenas"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("16_3").Tag = pDT
            LVData.Columns.Add("17", "توضيحات", 150)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "Description"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("17").Tag = pDT
            LVData.Columns.Add("18", "تلفن1 مالك", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "TelNumber1Foroshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("18").Tag = pDT
            LVData.Columns.Add("19", "تلفن2 مالك", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "TelNumber2Foroshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("19").Tag = pDT
            LVData.Columns.Add("20", "موبايل مالك", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "MobilForoshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("20").Tag = pDT
            LVData.Columns.Add("21", "فاكس مالك", 100)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "FaxForoshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("21").Tag = pDT
            LVData.Columns.Add("22", "آدرس مالك", 250)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "AddressForoshande"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("22").Tag = pDT

            LVData.Columns.Add("23", "تلفن1 مستاجر", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "TelNumber1Kharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("23").Tag = pDT
            LVData.Columns.Add("24", "تلفن2 مستاجر", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "TelNumber2Kharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("24").Tag = pDT
            LVData.Columns.Add("25", "موبايل مستاجر", 120)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "MobilKharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("25").Tag = pDT
            LVData.Columns.Add("26", "فاكس مستاجر", 100)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "FaxKharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("26").Tag = pDT
            LVData.Columns.Add("27", "آدرس مستاجر", 250)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "AddressKharidar"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("27").Tag = pDT
            LVData.Columns.Add("28", "ويرايش گر", 100)
            pDT = New PublicDataTypeForColumn
            pDT.ColumnName = "UserEditor"
            pDT.DataType = CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("28").Tag = pDT
            ' Loaded under Me.Name, the key FormClosing saves with.
            Call LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            Call ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")

        End Try
    End Sub

    'start creatorSearch 28/11
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    ''' <summary>
    ''' Keeps one quick-search window per form. The first call creates it with the current filter,
    ''' OR matching across columns, the connection string, this form as parent and LVData's columns.
    ''' Later calls only show and focus it.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.None
            ' The filter is copied only when the window is created, so a later change to StrSearch
            ' does not reach an existing window.
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch

            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.OrOperation
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me

            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' Show throws on a window that has been disposed, for example one the user closed. In
            ' that case a new window is built with the same settings and shown.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.None
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.OrOperation
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me

                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub

    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    'end creatorSearch
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            ' Opens the report designer over LVData, titled with this form's caption, without
            ' summed values, and with the same TopMost setting as this form.
            Dim FMRD As New FrmManageDesignReport
            FMRD.GetSetParentObject = Me
            FMRD.TopMost = Me.TopMost
            FMRD.GozareshDesc1 = Me.Text
            FMRD.GozareshDesc2 = ""
            FMRD.GetSetUserName = GetSetUserName
            FMRD.GetSetParentObject = Me
            FMRD.GetSetLst = LVData
            FMRD.CreateSumOfValue = False
            FMRD.FormModel = 1
            FMRD.ParentName = Me.Name
            FMRD.ShowDialog()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")

        End Try

        ' Restores the default cursor once the designer closes or fails to open.
        Me.Cursor = Cursors.Default
    End Sub


End Class
