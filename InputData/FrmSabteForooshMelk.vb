Imports DialogDescription
Imports RequireClass.DesignClass
Imports System
Imports RequireClass.DateClass.DateMe
Imports System.Data
Imports System.Data.SqlClient
Imports RequireClass.LoadClass.LoadDesign
Imports RequireClass
Imports System.ComponentModel

''' <summary>
''' Lists one fiscal year's property-sale registrations in a ListView and lets the user add, edit,
''' delete, search and report on them. On load the columns are built and their saved widths
''' restored. RefreshData then runs FillDs, which reads VIEW_SabteMelk inside the year's date window
''' plus an optional search condition. FillLst turns each row into a PublicSabteMelkSaveItem stored
''' in the row's Tag. Edit and delete read those Tags back and pass each selected record through the
''' same checks: a date after the closing date, no commission receipt or expert payment recorded,
''' and an editor lock that ActiveUserEditor finds free or held by the current user. In picker mode,
''' Enter or a double click puts the selection in Tag and closes the form.
''' </summary>
Public Class FrmSabteForooshMelk

    ''' <summary>
    ''' Connection string read from the application settings in the load handler. FillDs,
    ''' ExcuteDelData and the edit and delete checks all read this field, so nothing that queries
    ''' may run before the form has loaded.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' Extra WHERE condition from the search forms. FillDs wraps it in parentheses and ANDs it with
    ''' the year's date window; an empty value means no extra filter.
    ''' </summary>
    Dim StrSearch As String = ""

    Public ArrayOfDynamic As ArrayList = New ArrayList

    ''' <summary>
    ''' Scratch record that ActiveUserEditor overwrites with the Id and UserEditor of the record it
    ''' checks. The edit handler reads its UserEditor right after a failed check to name the user
    ''' holding the record.
    ''' </summary>
    Dim Svitem As New RequireClass.SaveItem.PublicSabteMelkSaveItem
    Public GetSetAmlakOperation As RequireClass.CssEnum.ShareCssEnum.AmlakOperation = RequireClass.CssEnum.ShareCssEnum.AmlakOperation.Forush

    ''' <summary>
    ''' Record the caller wants highlighted. FillLst selects the first list row whose Id equals this
    ''' record's Id.
    ''' </summary>
    Private SVSabteMelk As New RequireClass.SaveItem.PublicSabteMelkSaveItem

    ''' <summary>
    ''' Id of the fiscal year whose start and end days bound every query in FillDs.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' When True the form acts as a picker, and Enter or a double click on the list returns the
    ''' selection through Tag.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False

    Private UserName As String = ""
    ''' <summary>
    ''' Menu key handed to the permission loader and the report form, so it decides which user
    ''' rights apply to the context menu.
    ''' </summary>
    Private MenuName As String = "MenuItem0311"

    ''' <summary>
    ''' Backing flag for ReadOnlyForm. When it is set, the context menu disables add, edit and
    ''' delete.
    ''' </summary>
    Private RDOF As Boolean = False

    ''' <summary>
    ''' Quick-search window kept in a field so later calls reuse it instead of opening another one.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            ' Trimmed so the year id reaches LoadOneSal without stray spaces; for example " 12 "
            ' is stored as "12".
            NewSalId = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Lets the caller choose which record FillLst preselects when the list is filled.
    ''' </summary>
    Public Property GetSetSV() As RequireClass.SaveItem.PublicSabteMelkSaveItem
        Get
            Return SVSabteMelk
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicSabteMelkSaveItem)
            SVSabteMelk = value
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

    ''' <summary>
    ''' Turns picker mode on or off; the form itself never changes this flag.
    ''' </summary>
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        ' Only acts in picker mode; otherwise Enter does nothing here.
        If DoubleClickOrEnter Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' The caller reads the whole SelectedItems collection from Tag after the form
                    ' closes. Each item's Tag holds its PublicSabteMelkSaveItem.
                    Tag = LVData.SelectedItems
                Else
                    ' Nothing in Tag tells the caller that no record was picked.
                    Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        ' Same rule as the Enter key: a double click returns the selection only in picker mode.
        If DoubleClickOrEnter Then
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
            ' Trimmed because ActiveUserEditor compares it, trimmed again, with the record's
            ' UserEditor column.
            UserName = Trim(value)
        End Set
    End Property

    Private Sub FrmSabteForooshMelk_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the current column widths under the form name. CreateColumn restores them on the
        ' next load.
        SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "ثبت فروش ملك")
        ' Must be set before RefreshData, because FillDs reads this field rather than the
        ' parameter RefreshData is given.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        ' Columns must exist before LoadState runs and before FillLst adds subitems, since
        ' subitems are matched to columns by position.
        CreateColumn()
        LoadState(LVData)
        ' The first load uses whatever filter the caller set through GetSetStrSearch before
        ' showing the form.
        RefreshData(ConnStr, GetSetStrSearch)

    End Sub

    ''' <summary>
    ''' Returns False when loading or display fails. The query itself always runs against the form's
    ''' ConnStr field.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        'Fill Ds
        Return FillLst(FillDs(StrSearch))
    End Function

    ''' <summary>
    ''' Builds and runs the year-bounded query and returns the filled DataSet. It returns Nothing
    ''' when the year cannot be loaded or the query throws.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim MyDs As New DataSet
        Dim My_Tbl As DataTable = New DataTable
        Dim My_Da As SqlDataAdapter = New SqlDataAdapter
        Dim My_Cm As SqlCommand = New SqlCommand
        Dim My_Conn As SqlConnection = New SqlConnection
        Try
            My_Conn.ConnectionString = ConnStr
            Dim Str As String = ""
            Dim MyTmpSal As New RequireClass.SaveItem.PublicSalSaveItem
            ' Loads the fiscal year identified by GetSetNewSalId. Its StartDay and EndDay give the
            ' date window applied to every query.
            Dim MyTmpRsSal As RequireClass.ResultBack.PublicResultBackProfessional = _
                            New RequireClass.LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)

            ' Both flags are checked: Result must be True and ResultError False. Otherwise no
            ' query runs and the user is told the year could not be read.
            If MyTmpRsSal.Result And Not MyTmpRsSal.ResultError Then
                MyTmpSal = CType(MyTmpRsSal.Obj, RequireClass.SaveItem.PublicSalSaveItem)
                ' The year bounds are converted with miladi before being quoted into the SQL. Both
                ' ends are inclusive, so records dated on the first or last day of the year are
                ' listed.
                Str = " DateSabt >= '" + New RequireClass.ClassDateTime().miladi(MyTmpSal.StartDay) + "' " + _
                      "And DateSabt <='" + New RequireClass.ClassDateTime().miladi(MyTmpSal.EndDay) + "'"

                ' With no search text, only the year window applies.
                If StrSe = "" Then
                    My_Cm.CommandText = "Select * from  VIEW_SabteMelk Where (" & Str & ") "
                Else
                    ' The search text gets its own parentheses so an Or inside it cannot escape
                    ' the year window. For example, "Id='5' Or Id='6'" becomes "(Id='5' Or Id='6')
                    ' And (DateSabt ...)".
                    My_Cm.CommandText = "Select * from  VIEW_SabteMelk Where (" & StrSe & ") And (" & Str & ") "
                End If

                ' The empty table added first takes index 0, so Fill puts the query result in a
                ' new table at index 1. FillLst and ActiveUserEditor read Tables(1) for this
                ' reason; removing this line would move the rows to index 0.
                MyDs.Tables.Add(My_Tbl)
                My_Da.SelectCommand = My_Cm
                My_Cm.Connection = My_Conn

                ' The connection is opened just for the fill and closed right after it. The
                ' Finally block closes it again if Fill threw while it was open.
                My_Conn.Open()
                My_Da.Fill(MyDs)
                My_Conn.Close()
                Return MyDs
            Else
                ' This path has no Return, so the function yields Nothing to its caller.
                ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            ' Nothing signals the failure to RefreshData and ActiveUserEditor.
            Return Nothing
        Finally
            ' Runs on every path, so the connection is not left open after an exception in Fill.
            If My_Conn.State = ConnectionState.Open Then
                My_Conn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the list from Tables(1) of ds. It adds one ListViewItem per row with a
    ''' PublicSabteMelkSaveItem in its Tag, then selects the GetSetSV record or, failing that, the
    ''' first row. It returns False if anything throws, including a Nothing ds.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Dim Li As System.Windows.Forms.ListViewItem
        Try
            ' Cleared first, so a failed refresh leaves the list empty or partly filled rather
            ' than showing the previous rows.
            LVData.Items.Clear()

            ' Makes sure only the first row matching GetSetSV is selected, and tells the code
            ' after the loop whether to fall back to the first row.
            Dim rowSelected = False

            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1

                Li = New ListViewItem

                Dim MyTmpSV As New RequireClass.SaveItem.PublicSabteMelkSaveItem

                ' View columns are read by name. A renamed or missing column throws and ends the
                ' whole fill through the catch.
                MyTmpSV.IdSanad = ds.Tables(1).Rows(i).Item("IdSanad")
                MyTmpSV.Id = ds.Tables(1).Rows(i).Item("Id")
                MyTmpSV.Foroshande.Id = ds.Tables(1).Rows(i).Item("IdFacilityHome")
                MyTmpSV.Foroshande.Persons.Id = ds.Tables(1).Rows(i).Item("IdPersonsForoshande")
                MyTmpSV.IdRahgiri = ds.Tables(1).Rows(i).Item("IdRahgiri")
                MyTmpSV.Foroshande.Persons.Name = ds.Tables(1).Rows(i).Item("NameForoshande")
                MyTmpSV.Foroshande.Persons.Family = ds.Tables(1).Rows(i).Item("FamilyForoshande")
                MyTmpSV.Foroshande.Persons.TelNumber1 = ds.Tables(1).Rows(i).Item("TelNumber1Foroshande")
                MyTmpSV.Foroshande.Persons.TelNumber2 = ds.Tables(1).Rows(i).Item("TelNumber2Foroshande")
                MyTmpSV.Foroshande.Persons.FaxNumber = ds.Tables(1).Rows(i).Item("FaxForoshande")
                MyTmpSV.Foroshande.Persons.Mobil = ds.Tables(1).Rows(i).Item("MobilForoshande")
                MyTmpSV.Foroshande.Persons.Address = ds.Tables(1).Rows(i).Item("AddressForoshande")
                ' The seller's and buyer's full names are built here as "Name Family", whereas the
                ' expert's full name below comes ready-made from the view's Karshenas column.
                MyTmpSV.Foroshande.Persons.FN_LN = MyTmpSV.Foroshande.Persons.Name & " " & MyTmpSV.Foroshande.Persons.Family
                MyTmpSV.Foroshande.AddressMelk = ds.Tables(1).Rows(i).Item("AddressMelk")

                MyTmpSV.Kharidar.Id = ds.Tables(1).Rows(i).Item("IdPersonsKharidar")
                MyTmpSV.Kharidar.Name = ds.Tables(1).Rows(i).Item("NameKharidar")
                MyTmpSV.Kharidar.Family = ds.Tables(1).Rows(i).Item("FamilyKharidar")
                MyTmpSV.Kharidar.TelNumber1 = ds.Tables(1).Rows(i).Item("TelNumber1Kharidar")
                MyTmpSV.Kharidar.TelNumber2 = ds.Tables(1).Rows(i).Item("TelNumber2Kharidar")
                MyTmpSV.Kharidar.FaxNumber = ds.Tables(1).Rows(i).Item("FaxKharidar")
                MyTmpSV.Kharidar.Mobil = ds.Tables(1).Rows(i).Item("MobilKharidar")
                MyTmpSV.Kharidar.Address = ds.Tables(1).Rows(i).Item("AddressKharidar")
                MyTmpSV.Kharidar.FN_LN = MyTmpSV.Kharidar.Name & " " & MyTmpSV.Kharidar.Family
                'karshenas
                MyTmpSV.Karshenas.Id = ds.Tables(1).Rows(i).Item("IdKarshenas")
                MyTmpSV.Karshenas.Name = ds.Tables(1).Rows(i).Item("NameKarshenas")
                MyTmpSV.Karshenas.Family = ds.Tables(1).Rows(i).Item("FamilyKarshenas")
                MyTmpSV.Karshenas.FN_LN = ds.Tables(1).Rows(i).Item("Karshenas")

                MyTmpSV.PriceSabt = ds.Tables(1).Rows(i).Item("PriceSabt")
                MyTmpSV.PriceVamSabt = ds.Tables(1).Rows(i).Item("PriceVamSabt")
                ' A seller rate is optional. When IdNerkhForoshande is DBNull, the rate and its
                ' group are reset to 0 and empty strings instead of copying nulls into the item.
                If ds.Tables(1).Rows(i).Item("IdNerkhForoshande") Is DBNull.Value Then
                    MyTmpSV.NerkhForoshande.Id = 0
                    MyTmpSV.NerkhForoshande.Name = ""
                    MyTmpSV.NerkhForoshande.NerkhGroup.Id = 0
                    MyTmpSV.NerkhForoshande.NerkhGroup.Name = ""
                    MyTmpSV.NerkhForoshande.PriceAz = 0
                    MyTmpSV.NerkhForoshande.PriceTa = 0
                    MyTmpSV.NerkhForoshande.PriceTajamo = 0
                    MyTmpSV.NerkhForoshande.PriceNerkh = 0
                Else
                    MyTmpSV.NerkhForoshande.Id = ds.Tables(1).Rows(i).Item("IdNerkhForoshande")
                    MyTmpSV.NerkhForoshande.Name = (ds.Tables(1).Rows(i).Item("NerkhForoshande"))
                    MyTmpSV.NerkhForoshande.NerkhGroup.Id = ds.Tables(1).Rows(i).Item("IdNerkhGroupForoshande")
                    MyTmpSV.NerkhForoshande.NerkhGroup.Name = ds.Tables(1).Rows(i).Item("NameNerkhGroupForoshande")
                    MyTmpSV.NerkhForoshande.PriceAz = ds.Tables(1).Rows(i).Item("PriceAzNerkhForoshande")
                    MyTmpSV.NerkhForoshande.PriceTa = ds.Tables(1).Rows(i).Item("PriceTaNerkhForoshande")
                    MyTmpSV.NerkhForoshande.PriceTajamo = ds.Tables(1).Rows(i).Item("PriceTajamoForoshande")
                    MyTmpSV.NerkhForoshande.PriceNerkh = ds.Tables(1).Rows(i).Item("PriceNerkhPelekaniForoshande")
                End If
                ' These amount columns are read outside the null check, so they are copied exactly
                ' as the view returns them even when no rate is set.
                MyTmpSV.PriceNerkhForoshande = ds.Tables(1).Rows(i).Item("PriceNerkhForoshande")
                MyTmpSV.PriceNerkhSabetForoshande = ds.Tables(1).Rows(i).Item("PriceNerkhSabetForoshande")

                ' Same optional-rate handling for the buyer: without IdNerkhKharidar, every rate
                ' field gets 0 or "".
                If ds.Tables(1).Rows(i).Item("IdNerkhKharidar") Is DBNull.Value Then
                    MyTmpSV.NerkhKharidar.Id = 0
                    MyTmpSV.NerkhKharidar.Name = ""
                    MyTmpSV.NerkhKharidar.NerkhGroup.Id = 0
                    MyTmpSV.NerkhKharidar.NerkhGroup.Name = ""
                    MyTmpSV.NerkhKharidar.PriceAz = 0
                    MyTmpSV.NerkhKharidar.PriceTa = 0
                    MyTmpSV.NerkhKharidar.PriceTajamo = 0
                    MyTmpSV.NerkhKharidar.PriceNerkh = 0
                Else

                    MyTmpSV.NerkhKharidar.Id = ds.Tables(1).Rows(i).Item("IdNerkhKharidar")
                    MyTmpSV.NerkhKharidar.Name = (ds.Tables(1).Rows(i).Item("NerkhKharidar"))
                    MyTmpSV.NerkhKharidar.NerkhGroup.Id = ds.Tables(1).Rows(i).Item("IdNerkhGroupKharidar")
                    MyTmpSV.NerkhKharidar.NerkhGroup.Name = ds.Tables(1).Rows(i).Item("NameNerkhGroupKharidar")
                    MyTmpSV.NerkhKharidar.PriceAz = ds.Tables(1).Rows(i).Item("PriceAzNerkhKharidar")
                    MyTmpSV.NerkhKharidar.PriceTa = ds.Tables(1).Rows(i).Item("PriceTaNerkhKharidar")
                    MyTmpSV.NerkhKharidar.PriceTajamo = ds.Tables(1).Rows(i).Item("PriceTajamoKharidar")
                    MyTmpSV.NerkhKharidar.PriceNerkh = ds.Tables(1).Rows(i).Item("PriceNerkhPelekaniKharidar")
                End If
                MyTmpSV.PriceNerkhKharidar = ds.Tables(1).Rows(i).Item("PriceNerkhKharidar")
                MyTmpSV.PriceNerkhSabetKharidar = ds.Tables(1).Rows(i).Item("PriceNerkhSabetKharidar")

                ' The expert rate keeps only Id and Name, set to 0 and "" when no rate is present.
                If ds.Tables(1).Rows(i).Item("IdNerkhKarshenas") Is DBNull.Value Then
                    MyTmpSV.NerkhKarshenas.Id = 0
                    MyTmpSV.NerkhKarshenas.Name = ""
                Else
                    MyTmpSV.NerkhKarshenas.Id = ds.Tables(1).Rows(i).Item("IdNerkhKarshenas")
                    MyTmpSV.NerkhKarshenas.Name = (ds.Tables(1).Rows(i).Item("NerkhKarshenas"))
                End If
                MyTmpSV.PriceNerkhKarshenas = ds.Tables(1).Rows(i).Item("PriceNerkhKarshenas")
                MyTmpSV.PriceNerkhSabetKarshenas = ds.Tables(1).Rows(i).Item("PriceNerkhSabetKarshenas")

                MyTmpSV.DateSabt = (ds.Tables(1).Rows(i).Item("DateSabt"))
                MyTmpSV.ShomareSabt = ds.Tables(1).Rows(i).Item("ShomareSabt")

                MyTmpSV.Description = ds.Tables(1).Rows(i).Item("Description")

                ' UserEditor keeps DBNull when nobody holds the record, so the display step and
                ' ActiveUserEditor can tell an unlocked record from a named editor.
                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) Then
                    MyTmpSV.UserEditor = DBNull.Value
                Else
                    MyTmpSV.UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If

                ' Merges the two numbers into one phone string. If the first is empty the second
                ' is used; if the second is empty the first is used; otherwise both are joined
                ' with a comma. For example, "1234" and "5678" give "1234,5678", and two empty
                ' numbers give "".
                If MyTmpSV.Kharidar.TelNumber1 = "" Then
                    MyTmpSV.TelKharidar = MyTmpSV.Kharidar.TelNumber2
                ElseIf MyTmpSV.Kharidar.TelNumber2 = "" Then
                    MyTmpSV.TelKharidar = MyTmpSV.Kharidar.TelNumber1
                ElseIf MyTmpSV.Kharidar.TelNumber1 <> "" And MyTmpSV.Kharidar.TelNumber2 <> "" Then
                    MyTmpSV.TelKharidar = MyTmpSV.Kharidar.TelNumber1 & "," & MyTmpSV.Kharidar.TelNumber2
                End If

                ' Same merge for the seller's two numbers.
                If MyTmpSV.Foroshande.Persons.TelNumber1 = "" Then
                    MyTmpSV.TelForoshande = MyTmpSV.Foroshande.Persons.TelNumber2
                ElseIf MyTmpSV.Foroshande.Persons.TelNumber2 = "" Then
                    MyTmpSV.TelForoshande = MyTmpSV.Foroshande.Persons.TelNumber1
                ElseIf MyTmpSV.Foroshande.Persons.TelNumber1 <> "" And MyTmpSV.Foroshande.Persons.TelNumber2 <> "" Then
                    MyTmpSV.TelForoshande = MyTmpSV.Foroshande.Persons.TelNumber1 & "," & MyTmpSV.Foroshande.Persons.TelNumber2
                End If

                ' Row numbers are zero-padded to the width of the row count so they sort as text.
                ' With 120 rows the format is "{0:D3}" and the seventh row shows "007"; with 9
                ' rows it is "{0:D1}" and shows "7".
                Li.Text = String.Format("{0:D" + CStr(CStr(ds.Tables(1).Rows.Count).Length) + "}", i + 1)
                ' Subitems must follow the exact order of the columns added in CreateColumn,
                ' because the ListView matches them by position. A column added there needs a
                ' subitem at the same place here.
                Li.SubItems.Add(CStr(MyTmpSV.IdSanad))
                ' DateSabt is shown after GetshamsiHistory conversion, the same conversion the
                ' edit and delete handlers use when comparing with the closing date.
                Li.SubItems.Add(New ClassDateTime().GetshamsiHistory(MyTmpSV.DateSabt))
                Li.SubItems.Add(CStr(MyTmpSV.Foroshande.Id))
                Li.SubItems.Add(MyTmpSV.Foroshande.Persons.Name)
                Li.SubItems.Add(MyTmpSV.Foroshande.Persons.Family)
                Li.SubItems.Add(MyTmpSV.Foroshande.AddressMelk)
                Li.SubItems.Add(MyTmpSV.Kharidar.Name)
                Li.SubItems.Add(MyTmpSV.Kharidar.Family)
                Li.SubItems.Add(MyTmpSV.ShomareSabt)
                Li.SubItems.Add(MyTmpSV.IdRahgiri)
                Li.SubItems.Add(CStr(MyTmpSV.PriceSabt))
                Li.SubItems.Add(CStr(MyTmpSV.PriceVamSabt))
                Li.SubItems.Add(MyTmpSV.Karshenas.FN_LN)
                If MyTmpSV.NerkhForoshande.Name IsNot DBNull.Value Then
                    Li.SubItems.Add(MyTmpSV.NerkhForoshande.Name)
                Else
                    Li.SubItems.Add("")
                End If
                Li.SubItems.Add(CStr(MyTmpSV.PriceNerkhForoshande))
                Li.SubItems.Add(CStr(MyTmpSV.PriceNerkhSabetForoshande))
                If MyTmpSV.NerkhKharidar.Name IsNot DBNull.Value Then
                    Li.SubItems.Add(MyTmpSV.NerkhKharidar.Name)
                Else
                    Li.SubItems.Add("")
                End If
                Li.SubItems.Add(CStr(MyTmpSV.PriceNerkhKharidar))
                Li.SubItems.Add(CStr(MyTmpSV.PriceNerkhSabetKharidar))

                If MyTmpSV.NerkhKarshenas.Name IsNot DBNull.Value Then
                    Li.SubItems.Add(MyTmpSV.NerkhKarshenas.Name)
                Else
                    Li.SubItems.Add("")
                End If
                Li.SubItems.Add(CStr(MyTmpSV.PriceNerkhKarshenas))
                Li.SubItems.Add(CStr(MyTmpSV.PriceNerkhSabetKarshenas))

                Li.SubItems.Add(MyTmpSV.Description)
                Li.SubItems.Add(MyTmpSV.Foroshande.Persons.TelNumber1)
                Li.SubItems.Add(MyTmpSV.Foroshande.Persons.TelNumber2)
                Li.SubItems.Add(MyTmpSV.Foroshande.Persons.Mobil)
                Li.SubItems.Add(MyTmpSV.Foroshande.Persons.FaxNumber)
                Li.SubItems.Add(MyTmpSV.Foroshande.Persons.Address)
                Li.SubItems.Add(MyTmpSV.Kharidar.TelNumber1)
                Li.SubItems.Add(MyTmpSV.Kharidar.TelNumber2)
                Li.SubItems.Add(MyTmpSV.Kharidar.Mobil)
                Li.SubItems.Add(MyTmpSV.Kharidar.FaxNumber)
                Li.SubItems.Add(MyTmpSV.Kharidar.Address)

                ' An unlocked record shows an empty editor cell.
                If MyTmpSV.UserEditor IsNot DBNull.Value Then
                    Li.SubItems.Add(MyTmpSV.UserEditor)
                Else
                    Li.SubItems.Add("")
                End If

                Li.StateImageIndex = 0
                '--------------------------------------------
                'tag
                Li.Tag = MyTmpSV

                Li.BackColor = DefaultBackColorForListViewItem
                Li.ForeColor = DefaultForeColorForListViewItem
                LVData.Items.Add(Li)

                ' Only the first row whose Id equals GetSetSV.Id is selected; later matches are
                ' skipped because rowSelected is then True.
                If Not GetSetSV Is Nothing And rowSelected = False Then
                    If GetSetSV.Id = MyTmpSV.Id Then
                        Li.Selected = True
                        rowSelected = True
                    End If
                End If

            Next

            ' Without a match, the first row is selected so a non-empty list always opens with a
            ' selection.
            If rowSelected = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If

            Return True
        Catch ex As Exception
            ' With a Nothing ds, FillDs has already reported the failure, so no second message is
            ' shown.
            If ds IsNot Nothing Then ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try

    End Function

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears the stored filter, so this refresh and later ones show the whole year again.
        GetSetStrSearch = ""
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' Edits each selected record in turn, one modal form per record. A record is opened only if it
    ''' passes the closing-date, payment and editor-lock checks; otherwise a message names its row
    ''' number.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim i As Integer
        For i = 0 To LVData.SelectedItems.Count - 1
            Dim newForm As New FrmAddEditSabteForooshMelk
            newForm.GetSetUserName = GetSetUserName
            newForm.GetSetNewSalId = GetSetNewSalId
            newForm.GetSetAmlakOperation = GetSetAmlakOperation
            ' The row-number text, the record from Tag and the ListViewItem itself are all handed
            ' to the edit form.
            newForm.GetSetRadif = LVData.SelectedItems.Item(i).Text
            newForm.GetSetProperties = LVData.SelectedItems.Item(i).Tag
            newForm.GetSetItem = LVData.SelectedItems.Item(i)
            newForm.GetSetNewSalId = GetSetNewSalId
            newForm.GetSetFormMode = FrmAddEditSabteForooshMelk.FormMode.EditMode

            Dim StrGhati As String = ""
            ' The closing date is fetched again for every selected record. If the lookup fails,
            ' StrGhati stays empty.
            Dim MyDateGhati As RequireClass.ResultBack.PublicResultBackProfessional = _
                    (New RequireClass.FindItem).FindUserEditorForDateGhati(ConnStr)
            If MyDateGhati.Result And Not MyDateGhati.ResultError Then
                StrGhati = MyDateGhati.Obj.DateGhati
            End If

            ' This is a string comparison, so it orders dates correctly only when both texts use
            ' the same zero-padded layout. Records dated on or before the closing date are
            ' refused.
            If StrGhati < (New RequireClass.ClassDateTime).GetshamsiHistory(LVData.SelectedItems.Item(i).Tag.DateSabt) Then
                ' Records with a recorded commission receipt or expert payment cannot be edited.
                If New RequireClass.FindItem().FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas(ConnStr, CType(LVData.SelectedItems.Item(i).Tag, RequireClass.SaveItem.PublicSabteMelkSaveItem).Id) Then
                    InfoMsgBox(" براي ركورد " & "رديف " & LVData.SelectedItems.Item(i).Text & " " & "دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' ActiveUserEditor reruns FillDs for this Id and also fills Svitem, whose
                    ' UserEditor the message below shows when another user holds the record.
                    If ActiveUserEditor(CType(LVData.SelectedItems.Item(i).Tag, RequireClass.SaveItem.PublicSabteMelkSaveItem).Id, GetSetUserName) Then
                        newForm.ShowDialog()
                        ' The form is disposed right after its modal session closes.
                        newForm.Dispose()
                    Else
                        InfoMsgBox(" ركورد رديف" & " " & LVData.SelectedItems.Item(i).Text & " " & "توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    End If
                End If
            Else
                InfoMsgBox("كليه عملياتها تا تاريخ" & StrGhati & "قطعي شده اند.")
            End If

        Next
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' Opens the add form for the same year, operation and user, and gives it the ListView
        ' itself rather than a record. The list is not refreshed here after the dialog closes.
        Dim newForm As New FrmAddEditSabteForooshMelk
        newForm.GetSetAmlakOperation = GetSetAmlakOperation
        newForm.GetSetUserName = GetSetUserName
        newForm.GetSetNewSalId = GetSetNewSalId
        newForm.GetSetLst = LVData
        newForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Also handles the Cancel button. In any mode it returns the current selection, or Nothing,
    ''' through Tag before closing.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Tag = LVData.SelectedItems
        Else
            Tag = Nothing
        End If
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Deletion runs only on OK, but the list is refreshed either way.
        If QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        ' Keeps the current search filter, so deleted rows disappear while the rest of the
        ' filtered view stays.
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim MyFrmSearch As New WinSearchCreator.FrmSearchCreator
        ' The column Tags set in CreateColumn pair each visible column with a view column name and
        ' data type. This list is handed to the search builder, whose Tag after closing holds the
        ' new WHERE text.
        MyFrmSearch.GetSetListColumn_PublicDataTypeForColumn = New RequireClass.LoadClass.FillClass().FillArrByLstColumn(LVData)
        MyFrmSearch.ShowDialog()
        ' Nothing in Tag means the search was cancelled, and the list stays as it is.
        If Not MyFrmSearch.Tag Is Nothing Then
            GetSetStrSearch = MyFrmSearch.Tag
            RefreshData(ConnStr, GetSetStrSearch)
        End If
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ' The report form receives the user, the menu name and the ListView itself.
        Dim NewFrm As New DynamicReport.FrmReportSelectData
        NewFrm.GetSetUserName = GetSetUserName
        NewFrm.GetSetMenuName = GetSetMenuName
        NewFrm.SetGetDataListStyle = LVData
        NewFrm.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub

    ''' <summary>
    ''' Deletes every selected record that passes the same checks as editing. Refusals for the
    ''' closing date or recorded payments are shown one by one, while failures from ExcuteDelData
    ''' are collected and shown together at the end.
    ''' </summary>
    Public Sub DelData()

        Dim mystr As String = ""
        Dim MyErr As String = ""

        Dim i As Integer
        For i = 0 To LVData.SelectedItems.Count - 1

            ' The closing date is reloaded for each record, as in the edit handler.
            Dim StrGhati As String = ""
            Dim MyDateGhati As RequireClass.ResultBack.PublicResultBackProfessional = _
                    (New RequireClass.FindItem).FindUserEditorForDateGhati(ConnStr)
            If MyDateGhati.Result And Not MyDateGhati.ResultError Then
                StrGhati = MyDateGhati.Obj.DateGhati
            End If

            If StrGhati < (New RequireClass.ClassDateTime).GetshamsiHistory(LVData.SelectedItems.Item(i).Tag.DateSabt) Then
                If New RequireClass.FindItem().FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas(ConnStr, CType(LVData.SelectedItems.Item(i).Tag, RequireClass.SaveItem.PublicSabteMelkSaveItem).Id) Then
                    InfoMsgBox(" براي ركورد " & "رديف " & LVData.SelectedItems.Item(i).Text & "دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است و امكان حذف اطلاعات وجود ندارد.")

                Else

                    ' Id, IdSanad, the sale-request Id and the buyer Id all come from the item's
                    ' Tag, so they reflect the row as it was when the list was last filled.
                    Dim ResultValue As RequireClass.ResultBack.PublicResultBack = ExcuteDelData( _
                                            CType(LVData.SelectedItems.Item(i).Tag, RequireClass.SaveItem.PublicSabteMelkSaveItem).Id, _
                                            CType(LVData.SelectedItems.Item(i).Tag, RequireClass.SaveItem.PublicSabteMelkSaveItem).IdSanad, _
                                            CType(LVData.SelectedItems.Item(i).Tag, RequireClass.SaveItem.PublicSabteMelkSaveItem).Foroshande.Id, _
                                            CType(LVData.SelectedItems.Item(i).Tag, RequireClass.SaveItem.PublicSabteMelkSaveItem).Kharidar.Id)
                    ' Only failures are recorded. MyErr collects one line per failed row for the
                    ' message title, and mystr collects the row number with the reason from
                    ' ResultValue.Description, which is empty when another user holds the record.
                    If Not ResultValue.Result Then
                        MyErr &= "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems.Item(i).Text & " وجود ندارد." & vbCrLf
                        mystr = mystr & "رديف " & LVData.SelectedItems.Item(i).Text & " :" & ResultValue.Description & vbCrLf
                    End If
                End If

            Else
                InfoMsgBox("كليه عملياتها تا تاريخ" & StrGhati & "قطعي شده اند.")
            End If

        Next

        ' Shows one combined error box for all failed rows, and only if at least one row failed.
        If MyErr <> "" Then
            ErrorMsgBox(mystr, True, MyErr)
        End If

    End Sub
    ''' <summary>
    ''' Runs the DeleteSabteMelk stored procedure for one record after checking the editor lock. It
    ''' returns Result True on success, False with the exception text in Description on error, or
    ''' False with no description when another user holds the record.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As Decimal, _
                                  ByVal IdSanad As Decimal, _
                                  ByVal IdFacilityHome As Decimal, _
                                  ByVal IdKharidFacilityHome As Decimal) As RequireClass.ResultBack.PublicResultBack

        Dim AR As New RequireClass.ResultBack.PublicResultBack
        Dim My_Cm As SqlCommand = New SqlCommand
        Dim My_Conn As SqlConnection = New SqlConnection

        Try

            ' The lock is checked again right before the call, so a record another user has taken
            ' since the list was loaded is not deleted.
            If ActiveUserEditor(Id, GetSetUserName) Then

                My_Conn.ConnectionString = ConnStr
                My_Cm.CommandType = CommandType.StoredProcedure
                My_Cm.Connection = My_Conn
                '--------------------------------------------
                My_Cm.CommandText = "DeleteSabteMelk"
                ' The operation enum goes in as its numeric value.
                My_Cm.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = GetSetAmlakOperation
                My_Cm.Parameters.Add("@Id", SqlDbType.Decimal)
                My_Cm.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                My_Cm.Parameters.Add("@IdFacilityHome", SqlDbType.Decimal)
                My_Cm.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)

                '--------------------------------------------
                My_Cm.Parameters("@Id").Value = Id
                My_Cm.Parameters("@IdSanad").Value = IdSanad
                My_Cm.Parameters("@IdFacilityHome").Value = IdFacilityHome
                My_Cm.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHome


                My_Conn.Open()
                ' Result becomes True whenever ExecuteNonQuery returns without throwing; the
                ' affected-row count is not checked.
                My_Cm.ExecuteNonQuery()
                My_Conn.Close()
                AR.Result = True

            Else
                AR.Result = False
            End If

        Catch ex As Exception
            AR.Description = ex.Message
            AR.Result = False
        Finally
            ' Assigning the function name in Finally makes every path, including the catch, return
            ' AR.
            ExcuteDelData = AR

            If My_Conn.State = ConnectionState.Open Then
                My_Conn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Tells whether UserName may change record Id. It returns True when the record has no editor
    ''' or the same user holds it, and False when another user holds it. It re-queries through
    ''' FillDs, so the record must lie inside the current year's date window.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean

        Try
            Dim MyDs As New DataSet
            ' The filter goes through FillDs, so the year window is added too. A record outside it
            ' yields no rows, and Rows(0) then throws.
            MyDs = FillDs(" Id='" & Id & "' ")

            ' Svitem keeps these values after the call, and the edit handler reads them for its
            ' message.
            Svitem.Id = MyDs.Tables(1).Rows(0).Item("Id")

            If IsDBNull(MyDs.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = MyDs.Tables(1).Rows(0).Item("UserEditor")
            End If

            If IsDBNull(Svitem.UserEditor) Then
                Return True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' After the error box the function ends without a Return, so it yields False and the
            ' caller treats the record as held by someone else.
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بررسي ويرايش گر ركورد.")
        End Try
    End Function

    ''' <summary>
    ''' When True, add, edit and delete are disabled each time the context menu opens.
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
        ' Checked on every opening, so a change to ReadOnlyForm takes effect the next time the
        ' menu is shown.
        If ReadOnlyForm Then
            '*********** RO

            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False

        Else
            '*********** RW
            Dim clMainPermission As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions

            ' With a selection, edit and delete are enabled first and then passed, together with
            ' add, to the permission loader for this user and menu name.
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True

                clMainPermission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, _
                                                                             ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)

            Else
                ' Without a selection, only the add item goes to the permission loader. Edit and
                ' delete are disabled after the call, so they stay off whatever the loader does.
                clMainPermission.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, _
                                                                             ToolStripMenuItem2, Nothing, Nothing)

                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Builds the list columns. Each column's Tag holds the view column name and data type used by
    ''' the search and report tools, and the column order must match the subitem order in FillLst.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            ' The row-number column has no view column behind it, so its Tag is Nothing.
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing
            LVData.Columns.Add("0_1", "شماره سند", 100)
            Dim ID_IdSanad As New RequireClass.SaveItem.PublicDataTypeForColumn
            ID_IdSanad.ColumnName = "IdSanad"
            ID_IdSanad.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("0_1").Tag = ID_IdSanad

            ' Keys are lookup names, not positions: column "7" is the third column because it is
            ' added third.
            LVData.Columns.Add("7", "تاريخ قرارداد", 100)
            Dim Col7 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col7.ColumnName = "DateSabt"
            Col7.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Date
            LVData.Columns("7").Tag = Col7

            LVData.Columns.Add("1", "كد تقاضاي فروش", 100)
            Dim ID_IdFacilityHome As New RequireClass.SaveItem.PublicDataTypeForColumn
            ID_IdFacilityHome.ColumnName = "IdFacilityHome"
            ID_IdFacilityHome.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("1").Tag = ID_IdFacilityHome

            LVData.Columns.Add("2", "نام فروشنده", 150)
            Dim Col2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col2.ColumnName = "NameForoshande"
            Col2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("2").Tag = Col2

            LVData.Columns.Add("3", "نام خانوادگي فروشنده", 150)
            Dim Col3 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col3.ColumnName = "FamilyForoshande"
            Col3.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("3").Tag = Col3

            LVData.Columns.Add("4", "آدرس ملك", 170)
            Dim Col4 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col4.ColumnName = "AddressMelk"
            Col4.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("4").Tag = Col4

            LVData.Columns.Add("5", "نام خريدار", 100)
            Dim Col5 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col5.ColumnName = "NameKharidar"
            Col5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("5").Tag = Col5

            LVData.Columns.Add("6", "نام خانوادگي خريدار", 100)
            Dim Col6 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col6.ColumnName = "FamilyKharidar"
            Col6.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("6").Tag = Col6

            LVData.Columns.Add("8", "شماره قرارداد", 100)
            Dim Col8 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col8.ColumnName = "ShomareSabt"
            Col8.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("8").Tag = Col8

            LVData.Columns.Add("9", "كد رهگيري", 100)
            Dim Col9 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col9.ColumnName = "IdRahgiri"
            Col9.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("9").Tag = Col9

            LVData.Columns.Add("10", "مبلغ قرارداد", 150)
            Dim ColPriceSabt As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColPriceSabt.ColumnName = "PriceSabt"
            ColPriceSabt.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("10").Tag = ColPriceSabt

            LVData.Columns.Add("11", "مبلغ وام", 120)
            Dim ColPriceVamSabt As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColPriceVamSabt.ColumnName = "PriceVamSabt"
            ColPriceVamSabt.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("11").Tag = ColPriceVamSabt

            LVData.Columns.Add("11_1", "كارشناس معامله", 100)
            Dim Col11_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col11_1.ColumnName = "Karshenas"
            Col11_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("11_1").Tag = Col11_1

            LVData.Columns.Add("12", "نرخ كميسيون فروشنده", 120)
            Dim ColNerkhForoshande As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColNerkhForoshande.ColumnName = "NerkhForoshande"
            ColNerkhForoshande.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("12").Tag = ColNerkhForoshande


            LVData.Columns.Add("13", "مبلغ نرخ كميسيون فروشنده", 120)
            Dim ColPriceNerkhForoshande As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColPriceNerkhForoshande.ColumnName = "PriceNerkhForoshande"
            ColPriceNerkhForoshande.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("13").Tag = ColPriceNerkhForoshande

            LVData.Columns.Add("14", "مبلغ ثابت كميسيون فروشنده", 120)
            Dim ColPriceNerkhSabetForoshande As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColPriceNerkhSabetForoshande.ColumnName = "PriceNerkhSabetForoshande"
            ColPriceNerkhSabetForoshande.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("14").Tag = ColPriceNerkhSabetForoshande

            LVData.Columns.Add("15", "نرخ كميسيون خريدار", 120)
            Dim ColNerkhKharidar As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColNerkhKharidar.ColumnName = "NerkhKharidar"
            ColNerkhKharidar.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("15").Tag = ColNerkhKharidar

            LVData.Columns.Add("16", "مبلغ نرخ كميسيون خريدار", 120)
            Dim ColPriceNerkhKharidar As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColPriceNerkhKharidar.ColumnName = "PriceNerkhKharidar"
            ColPriceNerkhKharidar.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("16").Tag = ColPriceNerkhKharidar

            LVData.Columns.Add("17", "مبلغ ثابت كميسيون خريدار", 120)
            Dim ColPriceNerkhSabetKharidar As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColPriceNerkhSabetKharidar.ColumnName = "PriceNerkhSabetKharidar"
            ColPriceNerkhSabetKharidar.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("17").Tag = ColPriceNerkhSabetKharidar


            LVData.Columns.Add("17_1", "نرخ كميسيون كارشناس", 120)
            Dim ColNerkhKarshenas As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColNerkhKarshenas.ColumnName = "NerkhKarshenas"
            ColNerkhKarshenas.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("17_1").Tag = ColNerkhKarshenas

            LVData.Columns.Add("17_2", "مبلغ كميسيون كارشناس", 120)
            Dim ColPriceNerkhKarshenas As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColPriceNerkhKarshenas.ColumnName = "PriceNerkhKarshenas"
            ColPriceNerkhKarshenas.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("17_2").Tag = ColPriceNerkhKarshenas


            LVData.Columns.Add("17_3", "مبلغ ثابت كميسيون كارشناس", 120)
            Dim ColPriceNerkhSabetKarshenas As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColPriceNerkhSabetKarshenas.ColumnName = "PriceNerkhSabetKarshenas"
            ColPriceNerkhSabetKarshenas.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Decimal
            LVData.Columns("17_3").Tag = ColPriceNerkhSabetKarshenas


            LVData.Columns.Add("18", "توضيحات", 150)
            Dim Col12 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col12.ColumnName = "Description"
            Col12.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("18").Tag = Col12

            LVData.Columns.Add("19", "تلفن1 فروشنده", 120)
            Dim ColTelForoshande1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColTelForoshande1.ColumnName = "TelNumber1Foroshande"
            ColTelForoshande1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("19").Tag = ColTelForoshande1

            LVData.Columns.Add("20", "تلفن2 فروشنده", 120)
            Dim ColTelForoshande2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColTelForoshande2.ColumnName = "TelNumber2Foroshande"
            ColTelForoshande2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("20").Tag = ColTelForoshande2


            LVData.Columns.Add("21", "موبايل فروشنده", 120)
            Dim ColMobilForoshande As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColMobilForoshande.ColumnName = "MobilForoshande"
            ColMobilForoshande.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("21").Tag = ColMobilForoshande


            LVData.Columns.Add("22", "فاكس فروشنده", 100)
            Dim ColFaxForoshande As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColFaxForoshande.ColumnName = "FaxForoshande"
            ColFaxForoshande.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("22").Tag = ColFaxForoshande

            LVData.Columns.Add("23", "آدرس فروشنده", 250)
            Dim ColAddressForoshande As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColAddressForoshande.ColumnName = "AddressForoshande"
            ColAddressForoshande.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("23").Tag = ColAddressForoshande


            LVData.Columns.Add("24", "تلفن1 خريدار", 120)
            Dim ColTelKharidar1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColTelKharidar1.ColumnName = "TelNumber1Kharidar"
            ColTelKharidar1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("24").Tag = ColTelKharidar1

            LVData.Columns.Add("25", "تلفن2 خريدار", 120)
            Dim ColTelKharidar2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColTelKharidar2.ColumnName = "TelNumber2Kharidar"
            ColTelKharidar2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("25").Tag = ColTelKharidar2


            LVData.Columns.Add("26", "موبايل خريدار", 120)
            Dim ColMobilKharidar As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColMobilKharidar.ColumnName = "MobilKharidar"
            ColMobilKharidar.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("26").Tag = ColMobilKharidar

            LVData.Columns.Add("27", "فاكس خريدار", 100)
            Dim ColFaxKharidar As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColFaxKharidar.ColumnName = "FaxKharidar"
            ColFaxKharidar.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("27").Tag = ColFaxKharidar

            LVData.Columns.Add("28", "آدرس خريدار", 250)
            Dim ColAddressKharidar As New RequireClass.SaveItem.PublicDataTypeForColumn
            ColAddressKharidar.ColumnName = "AddressKharidar"
            ColAddressKharidar.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("28").Tag = ColAddressKharidar

            ' Shows who currently holds the record; the cell is empty when no one does.
            LVData.Columns.Add("29", "ويرايش گر", 100)
            Dim Col20 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Col20.ColumnName = "UserEditor"
            Col20.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("29").Tag = Col20

            ' Widths saved in FormClosing are restored only once every column exists.
            LoadWidthOFColumn(LVData, Me.Name)

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the quick search as a modeless window tied to this form, its columns, the connection
    ''' and the current filter. The same instance is reused on later calls.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.NotKeepLastSearch
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.TypeSearchOnColumn
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = Me.LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' Showing a window that was closed and disposed throws, so the catch builds a new one
            ' with the same settings.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.NotKeepLastSearch
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.TypeSearchOnColumn
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = Me.LVData.Columns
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

    ''' <summary>
    ''' Opens the report designer on the current list, with the form caption as the first
    ''' description and no column totals.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim frmMRD As New FrmManageDesignReport
            frmMRD.GetSetParentObject = Me
            frmMRD.TopMost = Me.TopMost
            frmMRD.GozareshDesc1 = Me.Text

            frmMRD.GozareshDesc2 = ""
            frmMRD.GetSetUserName = Me.GetSetUserName
            frmMRD.GetSetParentObject = Me
            frmMRD.GetSetLst = Me.LVData
            frmMRD.CreateSumOfValue = False
            frmMRD.FormModel = FrmManageDesignReport.Model.FromList
            frmMRD.ParentName = Me.Name
            frmMRD.ShowDialog()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try

        ' The cursor is reset whether the designer ran or the error box was shown.
        Me.Cursor = Cursors.Default
    End Sub

End Class
