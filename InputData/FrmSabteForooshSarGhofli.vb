Imports RequireClass.FindItem
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports RequireClass.CssEnum
Imports RequireClass.ClassDateTime
Imports RequireClass.DesignClass
Imports RequireClass.LoadClass
Imports RequireClass.ShowClass
Imports WinSearchCreator
Imports WinAppXml
Imports WinAppXml.ProjectSecurity
Imports WinAppXml.ProjectSecurity.UserPermissions.Business
Imports System.Data.SqlClient
Imports DialogDescription
Imports System.Data
Imports RequireClass
''' <summary>
''' Lists the VIEW_SabteSarGhofli records whose DateSabt falls inside one year in the LVData list
''' view, and lets the user add, edit, delete, search and report on them. FillDs runs the query for
''' the year's date range plus an optional filter string. FillLst turns each row into a
''' PublicSabteSarGhofliSaveItem, which it keeps in the ListViewItem Tag, and the edit and delete
''' paths read those Tags back. Before changing a record, edit and delete compare its date with a
''' cutoff date, then look for linked commission or payment documents, then check the UserEditor
''' lock through ActiveUserEditor. In picker mode the form closes on Enter or double-click and hands
''' the selection back through its Tag. GetSetNewSalId must be set before the form loads, because
''' every FillDs call first looks up that year.
''' </summary>
Public Class FrmSabteForooshSarGhofli

#Region "Variables"
    ''' <summary>
    ''' Filled by the Load handler from the application configuration. FillDs, ExcuteDelData, the
    ''' lookups and the quick-search window all read this field.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' Raw SQL condition that FillDs places inside the WHERE clause. Empty means no filter beyond
    ''' the year range.
    ''' </summary>
    Private StrSearch As String = ""
    Public ArrayOfDynamic As New ArrayList
    ''' <summary>
    ''' Scratch item that ActiveUserEditor overwrites with the Id and UserEditor of the last record
    ''' it checked. The edit handler reads its UserEditor to name who holds the lock.
    ''' </summary>
    Private Svitem As New PublicSabteSarGhofliSaveItem
    Public GetSetAmlakOperation As ShareCssEnum.AmlakOperation = ShareCssEnum.AmlakOperation.SabteForooshSarGhofli
    ''' <summary>
    ''' Backing store for GetSetSV. After every refresh FillLst selects the first row whose Id
    ''' equals this item's Id.
    ''' </summary>
    Private SVSabteSarGhofli As New PublicSabteSarGhofliSaveItem
    Private NewSalId As String = ""
    ''' <summary>
    ''' True turns the form into a picker. Enter or a double-click on LVData then returns the
    ''' selection through Me.Tag and closes the form.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Private UserName As String = ""
    ''' <summary>
    ''' Key for the context-menu permission lookup and the dynamic report form. Callers can replace
    ''' it through GetSetMenuName.
    ''' </summary>
    Private MenuName As String = "MenuItem0315"
    ''' <summary>
    ''' When True, the context menu disables add, edit and delete before any permission lookup.
    ''' </summary>
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Kept between calls so that repeated quick searches reuse one non-modal window instead of
    ''' opening a new one each time.
    ''' </summary>
    Private FrmQuickSearch As FrmQuickSearchByName
#End Region


#Region "Properties"
    ''' <summary>
    ''' Year id that FillDs uses to fetch the start and end days. It is trimmed on set and copied
    ''' into every add/edit form this list opens.
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
        Get
            Return NewSalId
        End Get
    End Property
    ''' <summary>
    ''' Item whose Id FillLst reselects after a reload. Nothing disables that reselection, and the
    ''' first row is selected instead.
    ''' </summary>
    Public Property GetSetSV() As PublicSabteSarGhofliSaveItem
        Get
            Return SVSabteSarGhofli
        End Get
        Set(ByVal value As PublicSabteSarGhofliSaveItem)
            SVSabteSarGhofli = value
        End Set
    End Property
    ''' <summary>
    ''' Current filter, stored trimmed of nothing. Menu handlers reset it, replace it from the
    ''' search builder, or pass it on to the quick-search window.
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
    ''' Exposes the picker-mode flag to the caller that opens this form.
    ''' </summary>
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
#End Region

#Region "EvenetInForm"
    ''' <summary>
    ''' Enter in picker mode. Me.Tag becomes the SelectedListViewItemCollection, or Nothing if no
    ''' row is selected, and the caller reads it after the form closes. Outside picker mode the key
    ''' does nothing here.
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
    ''' Same hand-back as the Enter key. It fires on a double-click anywhere in the list, so an
    ''' empty selection returns Nothing.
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
    ''' Trimmed on set. The value is passed to the permission lookup and the report form.
    ''' </summary>
    Public Property GetSetMenuName() As String
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
        Get
            Return MenuName
        End Get
    End Property
    ''' <summary>
    ''' Trimmed on set. ActiveUserEditor compares it with a record's UserEditor, and it is also sent
    ''' to the permission lookup and to the child forms.
    ''' </summary>
    Public Property GetSetUserName() As String
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
        Get
            Return UserName
        End Get
    End Property
    ''' <summary>
    ''' The order matters. ConnStr must be loaded before RefreshData, because FillDs reads the
    ''' field. The columns must exist before LoadState runs and before FillLst adds subitems in
    ''' column order.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        OtherClass.CallHelp(sender, Me, "ثبت فروش سرقفلي")
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        LoadDesign.LoadState(LVData)
        Me.RefreshData(ConnStr, GetSetStrSearch)
    End Sub
    Private Sub FrmSabteForooshSarGhofli_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the column widths under the form name. CreateColumn's LoadWidthOFColumn restores
        ' them on the next open.
        DesignClass.SaveWidthOFColumn(Me.LVData, Me.Name)
    End Sub
#End Region

#Region "FillDataInListview"
    ''' <summary>
    ''' Returns False when FillDs returned Nothing (it has already shown the error) or when building
    ''' the list failed. FillDs takes only the filter and reads the connection string from the
    ''' field.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function
    ''' <summary>
    ''' Builds one SELECT over VIEW_SabteSarGhofli limited to the selected year, with StrSe added as
    ''' an extra AND condition. Returns Nothing after showing an error if the year lookup or the
    ''' query fails.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim DsLocal As New DataSet
        Dim DtLocal As New DataTable
        Dim sqlDa As New SqlDataAdapter
        Dim sqlcm As New SqlCommand
        Dim sqlcn As New SqlConnection
        Try
            sqlcn.ConnectionString = ConnStr
            Dim StrDate As String = ""
            Dim ItemSal As New PublicSalSaveItem
            ' Loads the year record for GetSetNewSalId. Its StartDay and EndDay bound every query,
            ' so no rows can be loaded without a valid year.
            Dim ResultSal As ResultBack.PublicResultBackProfessional = New LoadClass.LoadComboSal().LoadOneSal(Me.GetSetNewSalId, ConnStr)
            If ResultSal.Result And ResultSal.ResultError = False Then
                ItemSal = CType(ResultSal.Obj, PublicSalSaveItem)
                ' Both bounds come from ClassDateTime.miladi and are quoted as text. The range is
                ' inclusive at both ends: DateSabt >= start And DateSabt <= end.
                StrDate = " DateSabt >= '" + New ClassDateTime().miladi(ItemSal.StartDay) + "' And DateSabt <='" + New ClassDateTime().miladi(ItemSal.EndDay) + "'"
                If StrSe = "" Then
                    sqlcm.CommandText = "Select * from VIEW_SabteSarGhofli Where  (" + StrDate + ") "
                Else
                    ' StrSe is inserted unchanged, so it must be a complete boolean expression
                    ' over view columns. ActiveUserEditor, for example, passes " Id='12' ", giving
                    ' Where ( Id='12' ) And (date range).
                    sqlcm.CommandText = "Select * from VIEW_SabteSarGhofli Where (" + StrSe + ") And (" + StrDate + ")"
                End If
                ' The empty table takes index 0. Fill then puts the query result in a new table
                ' named Table at index 1, which is why FillLst and ActiveUserEditor read
                ' Tables(1).
                DsLocal.Tables.Add(DtLocal)
                sqlDa.SelectCommand = sqlcm
                sqlcm.Connection = sqlcn
                sqlcn.Open()
                sqlDa.Fill(DsLocal)
                sqlcn.Close()
                Return DsLocal
            Else
                ' A failed year lookup shows the SalId and returns Nothing. FillLst then returns
                ' False without clearing the list.
                DialogDescription.Show.ErrorMsgBox("SalId: " & Me.GetSetNewSalId, False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
                Return Nothing
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            ' Covers the exception path, where the Close after Fill was never reached.
            If sqlcn.State = ConnectionState.Open Then
                sqlcn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds LVData from Tables(1), one ListViewItem per row, and restores the previous
    ''' selection. Any conversion error aborts the loop, shows a message and returns False, leaving
    ''' the rows already added in the list.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            ' This check comes before Clear, so a failed query leaves the rows from the last good
            ' refresh on screen.
            If ds Is Nothing Then Return False
            Dim ItemLst As ListViewItem
            Dim ItemSv As PublicSabteSarGhofliSaveItem
            Me.LVData.Items.Clear()
            ' Set once the row matching GetSetSV has been selected, so only the first matching row
            ' gets selected.
            Dim LastSelect As Boolean = False
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                ItemSv = New PublicSabteSarGhofliSaveItem
                ItemSv.IdSanad = CType(ds.Tables(1).Rows(i).Item("IdSanad"), Decimal)
                ItemSv.Id = CType(ds.Tables(1).Rows(i).Item("Id"), Decimal)
                ItemSv.Foroshande.Id = CType(ds.Tables(1).Rows(i).Item("IdSarGhofli"), Decimal)
                ItemSv.Foroshande.Persons.Id = CType(ds.Tables(1).Rows(i).Item("IdPersonsForoshande"), Decimal)
                ItemSv.Foroshande.Persons.Name = CType(ds.Tables(1).Rows(i).Item("NameForoshande"), String)
                ItemSv.Foroshande.Persons.Family = CType(ds.Tables(1).Rows(i).Item("FamilyForoshande"), String)
                ItemSv.Foroshande.Persons.TelNumber1 = CType(ds.Tables(1).Rows(i).Item("TelNumber1Foroshande"), String)
                ItemSv.Foroshande.Persons.TelNumber2 = CType(ds.Tables(1).Rows(i).Item("TelNumber2Foroshande"), String)
                ItemSv.Foroshande.Persons.FaxNumber = CType(ds.Tables(1).Rows(i).Item("FaxForoshande"), String)
                ItemSv.Foroshande.Persons.Mobil = CType(ds.Tables(1).Rows(i).Item("MobilForoshande"), String)
                ItemSv.Foroshande.Persons.Address = CType(ds.Tables(1).Rows(i).Item("AddressForoshande"), String)
                ' Built here by joining Name and Family with one space. Karshenas.FN_LN, by
                ' contrast, is taken directly from the Karshenas column.
                ItemSv.Foroshande.Persons.FN_LN = ItemSv.Foroshande.Persons.Name + " " + ItemSv.Foroshande.Persons.Family
                ItemSv.Foroshande.Address = CType(ds.Tables(1).Rows(i).Item("Address"), String)
                ItemSv.Kharidar.Id = CType(ds.Tables(1).Rows(i).Item("IdPersonsKharidar"), Decimal)
                ItemSv.Kharidar.Name = CType(ds.Tables(1).Rows(i).Item("NameKharidar"), String)
                ItemSv.Kharidar.Family = CType(ds.Tables(1).Rows(i).Item("FamilyKharidar"), String)
                ItemSv.Kharidar.TelNumber1 = CType(ds.Tables(1).Rows(i).Item("TelNumber1Kharidar"), String)
                ItemSv.Kharidar.TelNumber2 = CType(ds.Tables(1).Rows(i).Item("TelNumber2Kharidar"), String)
                ItemSv.Kharidar.FaxNumber = CType(ds.Tables(1).Rows(i).Item("FaxKharidar"), String)
                ItemSv.Kharidar.Mobil = CType(ds.Tables(1).Rows(i).Item("MobilKharidar"), String)
                ItemSv.Kharidar.Address = CType(ds.Tables(1).Rows(i).Item("AddressKharidar"), String)
                ItemSv.Kharidar.FN_LN = ItemSv.Kharidar.Name + " " + ItemSv.Kharidar.Family
                ItemSv.Karshenas.Id = CType(ds.Tables(1).Rows(i).Item("IdKarshenas"), Decimal)
                ItemSv.Karshenas.Name = CType(ds.Tables(1).Rows(i).Item("NameKarshenas"), String)
                ItemSv.Karshenas.Family = CType(ds.Tables(1).Rows(i).Item("FamilyKarshenas"), String)
                ItemSv.Karshenas.FN_LN = CType(ds.Tables(1).Rows(i).Item("Karshenas"), String)
                ItemSv.PriceSabt = CType(ds.Tables(1).Rows(i).Item("PriceSabt"), Decimal)
                ' A null IdNerkhForoshande means no rate is linked. All the nested rate fields are
                ' then set to zero or an empty string so later reads never meet DBNull. Only the
                ' Id is tested, so when it is present the other rate columns are cast directly.
                If ds.Tables(1).Rows(i).Item("IdNerkhForoshande") Is DBNull.Value Then
                    ItemSv.NerkhForoshande.Id = 0
                    ItemSv.NerkhForoshande.Name = ""
                    ItemSv.NerkhForoshande.NerkhGroup.Id = 0
                    ItemSv.NerkhForoshande.NerkhGroup.Name = ""
                    ItemSv.NerkhForoshande.PriceAz = 0
                    ItemSv.NerkhForoshande.PriceTa = 0
                    ItemSv.NerkhForoshande.PriceTajamo = 0
                    ItemSv.NerkhForoshande.PriceNerkh = 0
                Else
                    ItemSv.NerkhForoshande.Id = CType(ds.Tables(1).Rows(i).Item("IdNerkhForoshande"), Decimal)
                    ' Assigned without conversion, so a DBNull in NerkhForoshande reaches Name as
                    ' is. The subitem step at 288 shows it as empty text.
                    ItemSv.NerkhForoshande.Name = ds.Tables(1).Rows(i).Item("NerkhForoshande")
                    ItemSv.NerkhForoshande.NerkhGroup.Id = CType(ds.Tables(1).Rows(i).Item("IdNerkhGroupForoshande"), Decimal)
                    ItemSv.NerkhForoshande.NerkhGroup.Name = CType(ds.Tables(1).Rows(i).Item("NameNerkhGroupForoshande"), String)
                    ItemSv.NerkhForoshande.PriceAz = CType(ds.Tables(1).Rows(i).Item("PriceAzNerkhForoshande"), Decimal)
                    ItemSv.NerkhForoshande.PriceTa = CType(ds.Tables(1).Rows(i).Item("PriceTaNerkhForoshande"), Decimal)
                    ItemSv.NerkhForoshande.PriceTajamo = CType(ds.Tables(1).Rows(i).Item("PriceTajamoForoshande"), Decimal)
                    ItemSv.NerkhForoshande.PriceNerkh = CType(ds.Tables(1).Rows(i).Item("PriceNerkhPelekaniForoshande"), Decimal)
                End If
                ItemSv.PriceNerkhForoshande = CType(ds.Tables(1).Rows(i).Item("PriceNerkhForoshande"), Decimal)
                ItemSv.PriceNerkhSabetForoshande = CType(ds.Tables(1).Rows(i).Item("PriceNerkhSabetForoshande"), Decimal)
                ' Same null handling for the NerkhKharidar side, reading its own set of view
                ' columns.
                If ds.Tables(1).Rows(i).Item("IdNerkhKharidar") Is DBNull.Value Then
                    ItemSv.NerkhKharidar.Id = 0
                    ItemSv.NerkhKharidar.Name = ""
                    ItemSv.NerkhKharidar.NerkhGroup.Id = 0
                    ItemSv.NerkhKharidar.NerkhGroup.Name = ""
                    ItemSv.NerkhKharidar.PriceAz = 0
                    ItemSv.NerkhKharidar.PriceTa = 0
                    ItemSv.NerkhKharidar.PriceTajamo = 0
                    ItemSv.NerkhKharidar.PriceNerkh = 0
                Else
                    ItemSv.NerkhKharidar.Id = CType(ds.Tables(1).Rows(i).Item("IdNerkhKharidar"), Decimal)
                    ItemSv.NerkhKharidar.Name = ds.Tables(1).Rows(i).Item("NerkhKharidar")
                    ItemSv.NerkhKharidar.NerkhGroup.Id = CType(ds.Tables(1).Rows(i).Item("IdNerkhGroupKharidar"), Decimal)
                    ItemSv.NerkhKharidar.NerkhGroup.Name = CType(ds.Tables(1).Rows(i).Item("NameNerkhGroupKharidar"), String)
                    ItemSv.NerkhKharidar.PriceAz = CType(ds.Tables(1).Rows(i).Item("PriceAzNerkhKharidar"), Decimal)
                    ItemSv.NerkhKharidar.PriceTa = CType(ds.Tables(1).Rows(i).Item("PriceTaNerkhKharidar"), Decimal)
                    ItemSv.NerkhKharidar.PriceTajamo = CType(ds.Tables(1).Rows(i).Item("PriceTajamoKharidar"), Decimal)
                    ItemSv.NerkhKharidar.PriceNerkh = CType(ds.Tables(1).Rows(i).Item("PriceNerkhPelekaniKharidar"), Decimal)
                End If
                ItemSv.PriceNerkhKharidar = CType(ds.Tables(1).Rows(i).Item("PriceNerkhKharidar"), Decimal)
                ItemSv.PriceNerkhSabetKharidar = CType(ds.Tables(1).Rows(i).Item("PriceNerkhSabetKharidar"), Decimal)

                ' This block resets only Id and Name, unlike the two rate blocks above, which also
                ' clear the group and the prices.
                If ds.Tables(1).Rows(i).Item("IdNerkhKarshenas") Is DBNull.Value Then
                    ItemSv.NerkhKarshenas.Id = 0
                    ItemSv.NerkhKarshenas.Name = ""
                Else
                    ItemSv.NerkhKarshenas.Id = CType(ds.Tables(1).Rows(i).Item("IdNerkhKarshenas"), Decimal)
                    ItemSv.NerkhKarshenas.Name = ds.Tables(1).Rows(i).Item("NerkhKarshenas")
                End If
                ItemSv.PriceNerkhKarshenas = CType(ds.Tables(1).Rows(i).Item("PriceNerkhKarshenas"), Decimal)
                ItemSv.PriceNerkhSabetKarshenas = CType(ds.Tables(1).Rows(i).Item("PriceNerkhSabetKarshenas"), Decimal)
                ' Kept as the raw view string. It is converted with GetshamsiHistory both for the
                ' list column and for the cutoff comparisons in edit and delete.
                ItemSv.DateSabt = CType(ds.Tables(1).Rows(i).Item("DateSabt"), String)
                ItemSv.ShomareSabt = CType(ds.Tables(1).Rows(i).Item("ShomareSabt"), String)
                ItemSv.Description = CType(ds.Tables(1).Rows(i).Item("Description"), String)
                ' UserEditor keeps DBNull itself rather than an empty string. The lock check and
                ' the last list column both treat DBNull as no current editor.
                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) Then
                    ItemSv.UserEditor = DBNull.Value
                Else
                    ItemSv.UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If
                ' Combined phone text, for example: ("", "555") gives 555; ("111", "") gives 111;
                ' ("111", "222") gives 111,222; two empty numbers give an empty string from the
                ' first branch.
                If ItemSv.Kharidar.TelNumber1 = "" Then
                    ItemSv.TelKharidar = ItemSv.Kharidar.TelNumber2
                ElseIf ItemSv.Kharidar.TelNumber2 = "" Then
                    ItemSv.TelKharidar = ItemSv.Kharidar.TelNumber1
                ElseIf ItemSv.Kharidar.TelNumber1 <> "" And ItemSv.Kharidar.TelNumber2 <> "" Then
                    ItemSv.TelKharidar = ItemSv.Kharidar.TelNumber1 + "," + ItemSv.Kharidar.TelNumber2
                End If
                ' Same combination rule, applied to the Foroshande person's two numbers.
                If ItemSv.Foroshande.Persons.TelNumber1 = "" Then
                    ItemSv.TelForoshande = ItemSv.Foroshande.Persons.TelNumber2
                ElseIf ItemSv.Foroshande.Persons.TelNumber2 = "" Then
                    ItemSv.TelForoshande = ItemSv.Foroshande.Persons.TelNumber1
                ElseIf ItemSv.Foroshande.Persons.TelNumber1 <> "" And ItemSv.Foroshande.Persons.TelNumber2 <> "" Then
                    ItemSv.TelForoshande = ItemSv.Foroshande.Persons.TelNumber1 + "," + ItemSv.Foroshande.Persons.TelNumber2
                End If
                ItemLst = New ListViewItem
                ' The row number is zero-padded to the digit count of the total. With 120 rows the
                ' format is {0:D3}, so the seventh row reads 007 and text sorting keeps numeric
                ' order.
                ItemLst.Text = String.Format("{0:D" & ds.Tables(1).Rows.Count.ToString.Length & "}", i + 1)
                ' Subitems are added in the same order as the columns in CreateColumn. Adding or
                ' removing one here shifts every later column out of line with its header.
                ItemLst.SubItems.Add(CType(ItemSv.IdSanad, String))
                ItemLst.SubItems.Add(New ClassDateTime().GetshamsiHistory(ItemSv.DateSabt))
                ItemLst.SubItems.Add(CType(ItemSv.Foroshande.Id, String))
                ItemLst.SubItems.Add(ItemSv.Foroshande.Persons.Name)
                ItemLst.SubItems.Add(ItemSv.Foroshande.Persons.Family)
                ItemLst.SubItems.Add(ItemSv.Foroshande.Address)
                ItemLst.SubItems.Add(ItemSv.Kharidar.Name)
                ItemLst.SubItems.Add(ItemSv.Kharidar.Family)
                ItemLst.SubItems.Add(ItemSv.ShomareSabt)
                ItemLst.SubItems.Add(CType(ItemSv.PriceSabt, String))
                ItemLst.SubItems.Add(ItemSv.Karshenas.FN_LN)
                ' Covers a Name that still holds DBNull from the raw assignment above, showing it
                ' as empty text.
                If (Not ItemSv.NerkhForoshande.Name Is DBNull.Value) Then
                    ItemLst.SubItems.Add(ItemSv.NerkhForoshande.Name)
                Else
                    ItemLst.SubItems.Add("")
                End If
                ItemLst.SubItems.Add(CType(ItemSv.PriceNerkhForoshande, String))
                ItemLst.SubItems.Add(CType(ItemSv.PriceNerkhSabetForoshande, String))
                If (Not ItemSv.NerkhKharidar.Name Is DBNull.Value) Then
                    ItemLst.SubItems.Add(ItemSv.NerkhKharidar.Name)
                Else
                    ItemLst.SubItems.Add("")
                End If
                ItemLst.SubItems.Add(CType(ItemSv.PriceNerkhKharidar, String))
                ItemLst.SubItems.Add(CType(ItemSv.PriceNerkhSabetKharidar, String))

                If (Not ItemSv.NerkhKarshenas.Name Is DBNull.Value) Then
                    ItemLst.SubItems.Add(ItemSv.NerkhKarshenas.Name)
                Else
                    ItemLst.SubItems.Add("")
                End If

                ItemLst.SubItems.Add(CType(ItemSv.PriceNerkhKarshenas, String))
                ItemLst.SubItems.Add(CType(ItemSv.PriceNerkhSabetKarshenas, String))

                ItemLst.SubItems.Add(ItemSv.Description)
                ItemLst.SubItems.Add(ItemSv.Foroshande.Persons.TelNumber1)
                ItemLst.SubItems.Add(ItemSv.Foroshande.Persons.TelNumber2)
                ItemLst.SubItems.Add(ItemSv.Foroshande.Persons.Mobil)
                ItemLst.SubItems.Add(ItemSv.Foroshande.Persons.FaxNumber)
                ItemLst.SubItems.Add(ItemSv.Foroshande.Persons.Address)
                ItemLst.SubItems.Add(ItemSv.Kharidar.TelNumber1)
                ItemLst.SubItems.Add(ItemSv.Kharidar.TelNumber2)
                ItemLst.SubItems.Add(ItemSv.Kharidar.Mobil)
                ItemLst.SubItems.Add(ItemSv.Kharidar.FaxNumber)
                ItemLst.SubItems.Add(ItemSv.Kharidar.Address)

                ' A DBNull editor becomes an empty cell, so the editor column is blank for
                ' unlocked records.
                If (Not ItemSv.UserEditor Is DBNull.Value) Then
                    ItemLst.SubItems.Add(ItemSv.UserEditor)
                Else
                    ItemLst.SubItems.Add("")
                End If
                ItemLst.StateImageIndex = 0
                ' The whole item is stored in Tag. Edit, delete and picker callers read Id,
                ' IdSanad, DateSabt and the party Ids from here rather than from the visible text.
                ItemLst.Tag = ItemSv
                ItemLst.BackColor = DefaultBackColorForListViewItem
                ItemLst.ForeColor = DefaultForeColorForListViewItem
                Me.LVData.Items.Add(ItemLst)
                ' Compares ids only while no match has been found yet, and skips the comparison
                ' when no previous item was supplied.
                If (Not Me.GetSetSV Is Nothing) And LastSelect = False Then
                    If Me.GetSetSV.Id = ItemSv.Id Then
                        ItemLst.Selected = True
                        LastSelect = True
                    End If
                End If
            Next
            ' With no match, the first row is selected so that edit and delete still have a target
            ' after a reload.
            If LastSelect = False Then
                If Me.LVData.Items.Count > 0 Then
                    Me.LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try
    End Function
#End Region

#Region "Click_MenuStrip"
    ''' <summary>
    ''' Clears the filter, then reloads every record of the selected year.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Me.GetSetStrSearch = ""
        Me.RefreshData(ConnStr, Me.GetSetStrSearch)
    End Sub
    ''' <summary>
    ''' Processes the selected rows one at a time. A row's EditMode form opens only if three checks
    ''' pass, in this order: its date is later than the cutoff, it has no linked commission or
    ''' payment document, and no other user holds it.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim frm As New FrmAddEditSabteForooshSarGhofli
            frm.GetSetAmlakOperation = Me.GetSetAmlakOperation
            frm.GetSetUserName = GetSetUserName
            frm.GetSetRadif = Me.LVData.SelectedItems(i).Text
            frm.GetSetProperties = Me.LVData.SelectedItems(i).Tag
            frm.GetSetItem = Me.LVData.SelectedItems(i)
            frm.GetSetNewSalId = Me.GetSetNewSalId
            frm.GetSetFormMode = FrmAddEditSabteForooshSarGhofli.FormMode.EditMode
            Dim DateGhati As String = ""
            ' The cutoff is fetched again for every row. If the lookup fails, DateGhati stays
            ' empty, which sorts below any non-empty date string and lets the row through.
            Dim ResultDateGhati As PublicResultBackProfessional = New FindItem().FindUserEditorForDateGhati(ConnStr)
            If ResultDateGhati.Result And ResultDateGhati.ResultError = False Then
                DateGhati = ResultDateGhati.Obj.DateGhati
            End If
            ' This is a plain string comparison of Shamsi dates. It orders correctly when both
            ' sides share the same fixed-width year-month-day layout, and it blocks rows dated on
            ' or before the cutoff.
            If DateGhati < New ClassDateTime().GetshamsiHistory(Me.LVData.SelectedItems(i).Tag.DateSabt) Then
                Dim BolResult As Boolean = New FindItem().FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteSarGhofli(ConnStr, CType(Me.LVData.SelectedItems(i).Tag.Id, Decimal))
                If BolResult = True Then
                    DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & Me.LVData.SelectedItems(i).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' Besides answering, ActiveUserEditor refreshes Svitem. The message in the
                    ' Else branch therefore names the user currently holding this record.
                    If ActiveUserEditor(CType(Me.LVData.SelectedItems(i).Tag.Id, String), GetSetUserName) Then
                        frm.ShowDialog()
                        frm.Dispose()
                    Else
                        DialogDescription.Show.InfoMsgBox(" ركورد رديف " & Me.LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                    End If
                End If
            Else
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" + DateGhati + "قطعي شده اند.")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Opens the add form in NewMode and hands it the list itself instead of a row. This handler
    ''' does not reload afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim frm As New FrmAddEditSabteForooshSarGhofli
        frm.GetSetAmlakOperation = Me.GetSetAmlakOperation
        frm.GetSetUserName = GetSetUserName
        frm.GetSetNewSalId = Me.GetSetNewSalId
        frm.GetSetLst = LVData
        frm.GetSetFormMode = FrmAddEditSabteForooshSarGhofli.FormMode.NewMode
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Unlike the picker handlers, this returns the selection and closes even when
    ''' DoubleClickOrEnter is False.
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
    ''' The list is reloaded with the current filter whether or not the user confirmed the delete.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        Me.RefreshData(ConnStr, Me.GetSetStrSearch)
    End Sub
    ''' <summary>
    ''' The search builder gets column descriptors built from the Tags set in CreateColumn. A
    ''' non-Nothing Tag becomes the new filter string. Cancelling keeps the old filter and skips the
    ''' reload.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmSearch As New FrmSearchCreator
        FrmSearch.GetSetListColumn_PublicDataTypeForColumn = New FillClass().FillArrByLstColumn(CType(Me.LVData, ListView))
        FrmSearch.ShowDialog()
        If Not FrmSearch.Tag Is Nothing Then
            Me.GetSetStrSearch = CType(FrmSearch.Tag, String)
            Me.RefreshData(ConnStr, Me.GetSetStrSearch)
        End If
    End Sub
    ''' <summary>
    ''' Hands the list and the menu key to the dynamic report selector, which works on the rows
    ''' currently shown.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim frm As New DynamicReport.FrmReportSelectData
        frm.GetSetUserName = GetSetUserName
        frm.GetSetMenuName = GetSetMenuName
        frm.SetGetDataListStyle = Me.LVData
        frm.ShowDialog()
    End Sub
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub
#End Region

#Region "DelRequest"
    ''' <summary>
    ''' Applies the same cutoff and linked-document checks as editing, row by row. Rows blocked by
    ''' those checks get an info box at once. Rows that fail the delete itself are collected and
    ''' shown in one error dialog after the loop.
    ''' </summary>
    Public Sub DelData()
        Dim ErrDescription As String = ""
        Dim strGeneralErr As String = ""
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim FindDateGhati As String = ""
            Dim ResultDateGhati As PublicResultBackProfessional = New FindItem().FindUserEditorForDateGhati(ConnStr)
            If ResultDateGhati.Result And ResultDateGhati.ResultError = False Then
                FindDateGhati = ResultDateGhati.Obj.DateGhati
            End If
            If FindDateGhati < New ClassDateTime().GetshamsiHistory(Me.LVData.SelectedItems(i).Tag.DateSabt) Then
                Dim BolResult As Boolean = New FindItem().FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteSarGhofli(ConnStr, CType(Me.LVData.SelectedItems(i).Tag.Id, Decimal))
                If BolResult = True Then
                    DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & Me.LVData.SelectedItems(i).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.")
                Else
                    ' Tag is read late-bound here. Its Id, IdSanad, Foroshande.Id and Kharidar.Id
                    ' are converted to Decimal for the stored procedure.
                    Dim Result As PublicResultBack = ExcuteDelData(CType(Me.LVData.SelectedItems(i).Tag.Id, Decimal), CType(Me.LVData.SelectedItems(i).Tag.IdSanad, Decimal), CType(Me.LVData.SelectedItems(i).Tag.Foroshande.Id, Decimal), CType(Me.LVData.SelectedItems(i).Tag.Kharidar.Id, Decimal))
                    ' A record locked by another user returns False with an empty Description. It
                    ' is still listed in the summary, with no reason text.
                    If Result.Result = False Then
                        ErrDescription = ErrDescription + "امكان حذف اطلاعات موجود در رديف " + Me.LVData.SelectedItems(i).Text + " وجود ندارد." + vbCrLf
                        strGeneralErr = strGeneralErr + "رديف " + Me.LVData.SelectedItems(i).Text + " :" + Result.Description + vbCrLf
                    End If
                End If
            Else
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" + FindDateGhati + "قطعي شده اند.")
            End If
        Next

        If ErrDescription <> "" Then
            DialogDescription.Show.ErrorMsgBox(strGeneralErr, True, ErrDescription)
        End If
    End Sub

    ''' <summary>
    ''' Re-checks the editor lock, then runs DeleteSabteSarGhofli with the operation code and four
    ''' ids in a single call. Any exception becomes Result.Description with Result False. Finally
    ''' closes a connection that is still open.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal IdSarGhofli As Decimal, ByVal IdKharidSarGhofli As Decimal) As PublicResultBack
        Dim Result As New PublicResultBack
        Dim sqlcm As New SqlCommand
        Dim Sqlcn As New SqlConnection
        Try
            If ActiveUserEditor(CType(Id, String), GetSetUserName) Then
                Sqlcn.ConnectionString = ConnStr
                sqlcm.CommandType = CommandType.StoredProcedure
                sqlcm.Connection = Sqlcn
                sqlcm.CommandText = "DeleteSabteSarGhofli"
                ' The enum value is sent as a Decimal parameter.
                sqlcm.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = Me.GetSetAmlakOperation
                sqlcm.Parameters.Add("@Id", SqlDbType.Decimal)
                sqlcm.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                sqlcm.Parameters.Add("@IdSarGhofli", SqlDbType.Decimal)
                sqlcm.Parameters.Add("@IdKharidSarGhofli", SqlDbType.Decimal)
                sqlcm.Parameters("@Id").Value = Id
                sqlcm.Parameters("@IdSanad").Value = IdSanad
                sqlcm.Parameters("@IdSarGhofli").Value = IdSarGhofli
                sqlcm.Parameters("@IdKharidSarGhofli").Value = IdKharidSarGhofli
                Sqlcn.Open()
                sqlcm.ExecuteNonQuery()
                Sqlcn.Close()
                Result.Result = True
            Else
                Result.Result = False
            End If
        Catch ex As Exception
            Result.Description = ex.Message
            Result.Result = False
        Finally
            If Sqlcn.State = ConnectionState.Open Then
                Sqlcn.Close()
            End If
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Reloads the single record through FillDs, filtering on its Id as well as the year range. The
    ''' record counts as editable when its UserEditor is DBNull or equals UserName after both are
    ''' trimmed.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Dim ds As New DataSet
        Try
            ds = New DataSet
            ' A record outside the current year, or one already gone, makes Rows(0) or Tables(1)
            ' throw. The Catch then shows an error, and Exit Function returns the Boolean default,
            ' False.
            ds = FillDs(" Id='" & Id & "' ")
            Svitem.Id = CType(ds.Tables(1).Rows(0).Item("Id"), Decimal)
            If IsDBNull(ds.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = ds.Tables(1).Rows(0).Item("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بررسي ويرايش گر ركورد.")
            Exit Function
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Set by the caller before the menu opens. It is read only by ContextMenuStrip1_Opening.
    ''' </summary>
    Public Property ReadOnlyForm() As Boolean
        Get
            Return Me.RDOF
        End Get
        Set(ByVal RD As Boolean)
            Me.RDOF = RD
        End Set
    End Property
    ''' <summary>
    ''' Runs every time the menu opens, so the enabled items follow the current selection and the
    ''' user's permissions at that moment.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            Me.ToolStripMenuItem2.Enabled = False
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
        Else
            ' With a row selected, edit and delete are enabled first, and the permission call then
            ' receives them along with add. With no selection the call receives only add, and edit
            ' and delete stay disabled.
            Dim ItemPermission As New MainFormPermissions
            If Me.LVData.SelectedItems.Count > 0 Then
                Me.ToolStripMenuItem4.Enabled = True
                Me.ToolStripMenuItem3.Enabled = True
                ItemPermission.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4)
            Else
                ItemPermission.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Nothing, Nothing)
                Me.ToolStripMenuItem4.Enabled = False
                Me.ToolStripMenuItem3.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column keys are strings, not positions. FillLst depends on the order in which columns are
    ''' added. Each Tag gives the column's ColumnName and DataType for the search and report forms
    ''' that read LVData.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            Me.LVData.Columns.Clear()
            ' The row-number column has no descriptor, so it offers no column name to the search
            ' builder.
            Me.LVData.Columns.Add("0", "رديف", 60) '0
            Me.LVData.Columns("0").Tag = Nothing
            Me.LVData.Columns.Add("0_1", "شماره سند", 100) '0_1
            Dim EColumnSanadIdSanad As New PublicDataTypeForColumn
            EColumnSanadIdSanad.ColumnName = "IdSanad"
            EColumnSanadIdSanad.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("0_1").Tag = EColumnSanadIdSanad

            Me.LVData.Columns.Add("7", "تاريخ قرارداد", 100) '7
            Dim EColumnSanadDateSabt As New PublicDataTypeForColumn
            EColumnSanadDateSabt.ColumnName = "DateSabt"
            EColumnSanadDateSabt.DataType = CssEnum.ShareCssEnum.DataType.Date
            Me.LVData.Columns("7").Tag = EColumnSanadDateSabt

            Me.LVData.Columns.Add("1", "كد تقاضاي فروش", 100) '1
            Dim EColumnSanadIdFacilityHome As New PublicDataTypeForColumn
            EColumnSanadIdFacilityHome.ColumnName = "IdFacilityHome"
            EColumnSanadIdFacilityHome.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("1").Tag = EColumnSanadIdFacilityHome


            Me.LVData.Columns.Add("2", "نام فروشنده", 150) '2
            Dim EColumnNameForoshande As New PublicDataTypeForColumn
            EColumnNameForoshande.ColumnName = "NameForoshande"
            EColumnNameForoshande.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("2").Tag = EColumnNameForoshande

            Me.LVData.Columns.Add("3", "نام خانوادگي فروشنده", 150) '3
            Dim EColumnFamilyForoshande As New PublicDataTypeForColumn
            EColumnFamilyForoshande.ColumnName = "FamilyForoshande"
            EColumnFamilyForoshande.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("3").Tag = EColumnFamilyForoshande


            Me.LVData.Columns.Add("4", "آدرس ملك", 100) '4
            Dim EColumnAddressMelk As New PublicDataTypeForColumn
            EColumnAddressMelk.ColumnName = "AddressMelk"
            EColumnAddressMelk.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("4").Tag = EColumnAddressMelk

            Me.LVData.Columns.Add("5", "نام خريدار", 100) '5
            Dim EColumnNameKharidar As New PublicDataTypeForColumn
            EColumnNameKharidar.ColumnName = "NameKharidar"
            EColumnNameKharidar.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("5").Tag = EColumnNameKharidar


            Me.LVData.Columns.Add("6", "نام خانوادگي خريدار", 100) '6
            Dim EColumnFamilyKharidar As New PublicDataTypeForColumn
            EColumnFamilyKharidar.ColumnName = "FamilyKharidar"
            EColumnFamilyKharidar.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("6").Tag = EColumnFamilyKharidar


            Me.LVData.Columns.Add("8", "شماره قرارداد", 100) '8
            Dim EColumnShomareSabt As New PublicDataTypeForColumn
            EColumnShomareSabt.ColumnName = "ShomareSabt"
            EColumnShomareSabt.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("8").Tag = EColumnShomareSabt

            Me.LVData.Columns.Add("9", "مبلغ قرارداد", 150) '9
            Dim EColumnPriceSabt As New PublicDataTypeForColumn
            EColumnPriceSabt.ColumnName = "PriceSabt"
            EColumnPriceSabt.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("9").Tag = EColumnPriceSabt

            Me.LVData.Columns.Add("9_1", "كارشناس معامله", 100)
            Dim EColumnKarshenas As New PublicDataTypeForColumn
            EColumnKarshenas.ColumnName = "Karshenas"
            EColumnKarshenas.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("9_1").Tag = EColumnKarshenas

            Me.LVData.Columns.Add("10", "نرخ كميسيون فروشنده", 120) '10
            Dim EColumnNerkhForoshande As New PublicDataTypeForColumn
            EColumnNerkhForoshande.ColumnName = "NerkhForoshande"
            EColumnNerkhForoshande.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("10").Tag = EColumnNerkhForoshande

            Me.LVData.Columns.Add("11", "مبلغ نرخ كميسيون فروشنده", 120) '11
            Dim EColumnPriceNerkhForoshande As New PublicDataTypeForColumn
            EColumnPriceNerkhForoshande.ColumnName = "PriceNerkhForoshande"
            EColumnPriceNerkhForoshande.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("11").Tag = EColumnPriceNerkhForoshande

            Me.LVData.Columns.Add("12", "مبلغ ثابت كميسيون فروشنده", 120) '12
            Dim EColumnPriceNerkhSabetForoshande As New PublicDataTypeForColumn
            EColumnPriceNerkhSabetForoshande.ColumnName = "PriceNerkhSabetForoshande"
            EColumnPriceNerkhSabetForoshande.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("12").Tag = EColumnPriceNerkhSabetForoshande


            Me.LVData.Columns.Add("13", "نرخ كميسيون خريدار", 120) '13
            Dim EColumnNerkhKharidar As New PublicDataTypeForColumn
            EColumnNerkhKharidar.ColumnName = "NerkhKharidar"
            EColumnNerkhKharidar.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("13").Tag = EColumnNerkhKharidar

            Me.LVData.Columns.Add("14", "مبلغ نرخ كميسيون خريدار", 120) '14
            Dim EColumnPriceNerkhKharidar As New PublicDataTypeForColumn
            EColumnPriceNerkhKharidar.ColumnName = "PriceNerkhKharidar"
            EColumnPriceNerkhKharidar.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("14").Tag = EColumnPriceNerkhKharidar

            Me.LVData.Columns.Add("15", "مبلغ ثابت كميسيون خريدار", 120) '15
            Dim EColumnPriceNerkhSabetKharidar As New PublicDataTypeForColumn
            EColumnPriceNerkhSabetKharidar.ColumnName = "PriceNerkhSabetKharidar"
            EColumnPriceNerkhSabetKharidar.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("15").Tag = EColumnPriceNerkhSabetKharidar

            Me.LVData.Columns.Add("15_1", "نرخ كميسيون كارشناس", 120)
            Dim EColumnNerkhKarshenas As New PublicDataTypeForColumn
            EColumnNerkhKarshenas.ColumnName = "NerkhKarshenas"
            EColumnNerkhKarshenas.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("15_1").Tag = EColumnNerkhKarshenas

            Me.LVData.Columns.Add("15_2", "مبلغ كميسيون كارشناس", 120)
            Dim EColumnPriceNerkhKarshenas As New PublicDataTypeForColumn
            EColumnPriceNerkhKarshenas.ColumnName = "PriceNerkhKarshenas"
            EColumnPriceNerkhKarshenas.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("15_2").Tag = EColumnPriceNerkhKarshenas


            Me.LVData.Columns.Add("15_3", "مبلغ ثابت كميسيون كارشناس", 120)
            Dim EColumnPriceNerkhSabetKarshenas As New PublicDataTypeForColumn
            EColumnPriceNerkhSabetKarshenas.ColumnName = "PriceNerkhSabetKarshenas"
            EColumnPriceNerkhSabetKarshenas.DataType = CssEnum.ShareCssEnum.DataType.Decimal
            Me.LVData.Columns("15_3").Tag = EColumnPriceNerkhSabetKarshenas


            Me.LVData.Columns.Add("16", "توضيحات", 150)
            Dim EColumnDescription As New PublicDataTypeForColumn
            EColumnDescription.ColumnName = "Description"
            EColumnDescription.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("16").Tag = EColumnDescription

            Me.LVData.Columns.Add("17", "تلفن1 فروشنده", 120) '17
            Dim EColumnTelNumber1Foroshande As New PublicDataTypeForColumn
            EColumnTelNumber1Foroshande.ColumnName = "TelNumber1Foroshande"
            EColumnTelNumber1Foroshande.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("17").Tag = EColumnTelNumber1Foroshande

            Me.LVData.Columns.Add("18", "تلفن2 فروشنده", 120) '18
            Dim EColumnTelNumber2Foroshande As New PublicDataTypeForColumn
            EColumnTelNumber2Foroshande.ColumnName = "TelNumber2Foroshande"
            EColumnTelNumber2Foroshande.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("18").Tag = EColumnTelNumber2Foroshande

            Me.LVData.Columns.Add("19", "موبايل فروشنده", 120) '19
            Dim EColumnMobileForoshande As New PublicDataTypeForColumn
            EColumnMobileForoshande.ColumnName = "MobilForoshande"
            EColumnMobileForoshande.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("19").Tag = EColumnMobileForoshande

            Me.LVData.Columns.Add("20", "فاكس فروشنده", 100) '20
            Dim EColumnFaxForoshande As New PublicDataTypeForColumn
            EColumnFaxForoshande.ColumnName = "FaxForoshande"
            EColumnFaxForoshande.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("20").Tag = EColumnFaxForoshande


            Me.LVData.Columns.Add("21", "آدرس فروشنده", 250) '21
            Dim EColumnAddressForoshande As New PublicDataTypeForColumn
            EColumnAddressForoshande.ColumnName = "AddressForoshande"
            EColumnAddressForoshande.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("21").Tag = EColumnAddressForoshande


            Me.LVData.Columns.Add("22", "تلفن1 خريدار", 120) '22
            Dim EColumnTelNumber1Kharidar As New PublicDataTypeForColumn
            EColumnTelNumber1Kharidar.ColumnName = "TelNumber1Kharidar"
            EColumnTelNumber1Kharidar.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("22").Tag = EColumnTelNumber1Kharidar

            Me.LVData.Columns.Add("23", "تلفن2 خريدار", 120) '23
            Dim EColumnTelNumber2Kharidar As New PublicDataTypeForColumn
            EColumnTelNumber2Kharidar.ColumnName = "TelNumber2Kharidar"
            EColumnTelNumber2Kharidar.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("23").Tag = EColumnTelNumber2Kharidar

            Me.LVData.Columns.Add("24", "موبايل خريدار", 120) '24
            Dim EColumnMobileKharidar As New PublicDataTypeForColumn
            EColumnMobileKharidar.ColumnName = "MobilKharidar"
            EColumnMobileKharidar.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("24").Tag = EColumnMobileKharidar

            Me.LVData.Columns.Add("25", "فاكس خريدار", 100) '25
            Dim EColumnFaxKharidar As New PublicDataTypeForColumn
            EColumnFaxKharidar.ColumnName = "FaxKharidar"
            EColumnFaxKharidar.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("25").Tag = EColumnFaxKharidar


            Me.LVData.Columns.Add("26", "آدرس خريدار", 250) '26
            Dim EColumnAddressKharidar As New PublicDataTypeForColumn
            EColumnAddressKharidar.ColumnName = "AddressKharidar"
            EColumnAddressKharidar.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("26").Tag = EColumnAddressKharidar

            Me.LVData.Columns.Add("27", "ويرايش گر", 100) '27
            Dim EColumnUserEditor As New PublicDataTypeForColumn
            EColumnUserEditor.ColumnName = "UserEditor"
            EColumnUserEditor.DataType = CssEnum.ShareCssEnum.DataType.String
            Me.LVData.Columns("27").Tag = EColumnUserEditor


            ' Runs last, so widths saved at the last close override the default widths given
            ' above.
            DesignClass.LoadWidthOFColumn(Me.LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")

        End Try
    End Sub
#Region "Frm QuickSearch"
    ''' <summary>
    ''' Builds the quick-search window once, with the current filter, the connection, this form as
    ''' parent and the list columns. Later calls only show and focus it. If that throws, an
    ''' identical window is built and replaces the stored one.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.OriginalLstView
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.TextColumn
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = Me.LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                ' The replacement receives the same settings as the first build, so it searches
                ' the same columns with the current filter.
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.OriginalLstView
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.TextColumn
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = Me.LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Frees the kept window. The field still points to it afterwards, so the next
    ''' ShowFrmQuickSearch takes its catch path and builds a new one.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then

            FrmQuickSearch.Dispose()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Opens the report designer in Dynamic mode over LVData, without sums, using this form's title
    ''' and name. Any error is reported, and the cursor is reset afterwards either way.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim FrmGozaresh As New FrmManageDesignReport
            FrmGozaresh.GetSetParentObject = Me
            FrmGozaresh.TopMost = Me.TopMost
            FrmGozaresh.GozareshDesc1 = Me.Text
            FrmGozaresh.GozareshDesc2 = ""
            FrmGozaresh.GetSetUserName = GetSetUserName
            FrmGozaresh.GetSetParentObject = Me
            FrmGozaresh.GetSetLst = Me.LVData
            FrmGozaresh.CreateSumOfValue = False
            FrmGozaresh.FormModel = FrmManageDesignReport.Model.Dynamic
            FrmGozaresh.ParentName = Me.Name
            FrmGozaresh.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
