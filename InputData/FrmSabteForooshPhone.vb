Imports RequireClass.CssEnum.ShareCssEnum
Imports System.Data.SqlClient
Imports WinSearchCreator
Imports DialogDescription
Imports RequireClass
''' <summary>
''' Window that lists the phone sale records of one fiscal year in LVData and opens add, edit,
''' delete, search and report dialogs from its context menu. Each list row keeps its full
''' PublicSabtePhoneSaveItem in its Tag, and the edit and delete paths read the record back from
''' there. The form can also work as a picker that returns the selected rows through its own Tag
''' when it closes.
''' </summary>
Public Class FrmSabteForooshPhone
#Region "Declaration"
    ''' <summary>
    ''' Read from the application configuration in the Load handler. Every query and every child
    ''' dialog that takes a connection string uses this value, so it stays empty until Load has run.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' Extra SQL WHERE fragment that FillDs ANDs with the fiscal-year date range; an empty value
    ''' means only the date range filters the rows. The search builder and the clear-search menu
    ''' item overwrite it.
    ''' </summary>
    Private StrSearch As String = ""
    Public ArrayOfDynamic As ArrayList = New ArrayList
    ''' <summary>
    ''' Scratch record that ActiveUserEditor fills with the Id and UserEditor of the record it last
    ''' checked. The edit menu reads its UserEditor afterwards to name the user who holds the
    ''' record.
    ''' </summary>
    Private Svitem As New RequireClass.SaveItem.PublicSabtePhoneSaveItem
    Public GetSetAmlakOperation As AmlakOperation = AmlakOperation.SabtForooshPhone
#End Region
#Region "New Sal"
    ''' <summary>
    ''' Record to reselect after a reload: FillLst selects the first row whose Id equals this item's
    ''' Id and otherwise falls back to the first row.
    ''' </summary>
    Private SVSabtePhone As New RequireClass.SaveItem.PublicSabtePhoneSaveItem
    ''' <summary>
    ''' Fiscal-year id. FillDs loads that year's start and end days and only returns records dated
    ''' inside them; the setter trims the value.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' When True the list acts as a picker, so Enter or a double click hands the selection back
    ''' through Tag and closes the form. When False those gestures do nothing here.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
#End Region
#Region " New Sal "
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Public Property GetSetSV() As RequireClass.SaveItem.PublicSabtePhoneSaveItem
        Get
            Return SVSabtePhone
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicSabtePhoneSaveItem)
            SVSabtePhone = value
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

#End Region

#Region "DoubleClickORENterForOneItem"
    ''' <summary>
    ''' Picker gesture: on Enter the selected items collection becomes the form's Tag (Nothing when
    ''' nothing is selected), so the caller can read it after the form closes. Other keys are
    ''' ignored.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter Then
            If e.KeyCode = Keys.Enter Then
                If Me.LVData.SelectedItems.Count > 0 Then
                    Tag = LVData.SelectedItems
                Else
                    Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same hand-back as the Enter key, triggered by a double click while picker mode is on.
    ''' </summary>
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVData.MouseDoubleClick
        If DoubleClickOrEnter Then
            If Me.LVData.SelectedItems.Count > 0 Then
                Tag = LVData.SelectedItems
            Else
                Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub
#End Region
#Region "Get And Set Special Fields"
    ''' <summary>
    ''' Menu key used to load this user's context-menu permissions; it is also passed to the dynamic
    ''' report form.
    ''' </summary>
    Private MenuName As String = "MenuItem0314"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Current user's name, compared with a record's UserEditor to decide whether this user may
    ''' edit or delete the record, and passed on to child dialogs. The setter trims the value.
    ''' </summary>
    Private UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
#End Region
#Region "Frm Level"
    ''' <summary>
    ''' Saves the current column widths under the form's Name, so CreateColumn can restore them the
    ''' next time the form opens.
    ''' </summary>
    Private Sub FrmSabteForooshPhone_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Name)
    End Sub
    ''' <summary>
    ''' Order matters here. The connection string must be read before RefreshData queries, and the
    ''' columns must exist before FillLst adds subitems by position. LoadState restores the saved
    ''' list state only after the columns are built.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "ثبت فروش تلفن")
        Dim mConfig As New WinAppXml.ProjectSecurity.ConfigConnection
        ConnStr = mConfig.GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        ' Uses GetSetStrSearch, so a search fragment set by the caller before the form is shown
        ' applies to the first load.
        RefreshData(ConnStr, GetSetStrSearch)

    End Sub
#End Region
#Region "Fill Data And Ds "
    ''' <summary>
    ''' Chains the query and the display: FillDs builds the dataset and FillLst rebuilds LVData from
    ''' it. Returns FillLst's result, which is False when the dataset is Nothing or a row cannot be
    ''' converted.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function
    ''' <summary>
    ''' Queries VIEW_SabtePhone for records whose DateSabt lies inside the fiscal year NewSalId,
    ''' optionally narrowed by StrSe. Shows a message and returns Nothing when the year cannot be
    ''' loaded or the query throws.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim Ds As New DataSet
        Dim Dt As New DataTable
        Dim DA As New SqlDataAdapter
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            Dim StrDate As String = ""
            Dim GetItem As New RequireClass.SaveItem.PublicSalSaveItem
            ' Loads the fiscal-year row. Its StartDay and EndDay bound the query after being
            ' converted with miladi and quoted into the SQL text.
            Dim SalResult = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(NewSalId, ConnStr)
            If SalResult.Result And Not SalResult.ResultError Then
                GetItem = SalResult.Obj
                ' Uses >= and <=, so records dated on the first or the last day of the year are
                ' both included.
                StrDate = " DateSabt >= '" & New RequireClass.ClassDateTime().miladi(GetItem.StartDay) & "' And DateSabt <='" & New RequireClass.ClassDateTime().miladi(GetItem.EndDay) & "'"
                ' With an empty search the WHERE clause holds only the date range. Otherwise the
                ' caller's fragment is wrapped in parentheses and ANDed, so an OR inside it cannot
                ' widen the result beyond the date range.
                If StrSe = "" Then
                    Cmd.CommandText = "Select * from VIEW_SabtePhone Where (" & StrDate & ") "
                Else
                    Cmd.CommandText = "Select * from VIEW_SabtePhone Where (" & StrSe & ") And (" & StrDate & ") "
                End If
                ' The empty Dt becomes Tables(0), and Fill then writes the result into a new table
                ' after it. That is why FillLst and ActiveUserEditor read Tables(1).
                Ds.Tables.Add(Dt)
                DA.SelectCommand = Cmd
                Cmd.Connection = Conn
                Conn.Open()
                DA.Fill(Ds)
                Conn.Close()
                Return Ds
            Else
                ' A failed or erroneous year lookup returns Nothing, which FillLst turns into a
                ' False result.
                DialogDescription.Show.ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.") : Return Nothing
            End If

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            ' Closes the connection when an exception skipped the explicit Close above.
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds LVData from Tables(1). Each row becomes a PublicSabtePhoneSaveItem stored in the
    ''' item's Tag, with subitems added in the same order as the columns made by CreateColumn. If ds
    ''' is Nothing the first access throws, and the catch shows a message and returns False with the
    ''' list already cleared.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            Me.LVData.Items.Clear()
            ' Set once a row matching GetSetSV is selected, so only the first match gets selected.
            Dim FindItemTel As Boolean = False
            Dim Li As ListViewItem
            ' Rows are read by view column name. Every field passed to CDec, CStr or CDate must be
            ' present and non-null, because one failing conversion ends the whole fill through the
            ' catch.
            For I As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim svitem = New RequireClass.SaveItem.PublicSabtePhoneSaveItem
                svitem.IdSanad = CDec(ds.Tables(1).Rows(I)("IdSanad"))
                svitem.Id = CDec(ds.Tables(1).Rows(I)("Id"))
                svitem.Foroshande.Id = CDec(ds.Tables(1).Rows(I)("IdPhone"))
                svitem.Foroshande.Persons.Id = CDec(ds.Tables(1).Rows(I)("IdPersonsForoshande"))
                svitem.Foroshande.Persons.Name = CStr(ds.Tables(1).Rows(I)("NameForoshande"))
                svitem.Foroshande.Persons.Family = CStr(ds.Tables(1).Rows(I)("FamilyForoshande"))
                svitem.Foroshande.Persons.TelNumber1 = CStr(ds.Tables(1).Rows(I)("TelNumber1Foroshande"))
                svitem.Foroshande.Persons.TelNumber2 = CStr(ds.Tables(1).Rows(I)("TelNumber2Foroshande"))
                svitem.Foroshande.Persons.FaxNumber = CStr(ds.Tables(1).Rows(I)("FaxForoshande"))
                svitem.Foroshande.Persons.Mobil = CStr(ds.Tables(1).Rows(I)("MobilForoshande"))
                svitem.Foroshande.Persons.Address = CStr(ds.Tables(1).Rows(I)("AddressForoshande"))
                ' Builds the full name from name and family with one space between them. The
                ' expert's (Karshenas) full name instead comes ready-made from the view's
                ' Karshenas column.
                svitem.Foroshande.Persons.FN_LN = svitem.Foroshande.Persons.Name & " " & svitem.Foroshande.Persons.Family
                svitem.Kharidar.Id = CDec(ds.Tables(1).Rows(I)("IdPersonsKharidar"))
                svitem.Kharidar.Name = CStr(ds.Tables(1).Rows(I)("NameKharidar"))
                svitem.Kharidar.Family = CStr(ds.Tables(1).Rows(I)("FamilyKharidar"))
                svitem.Kharidar.TelNumber1 = CStr(ds.Tables(1).Rows(I)("TelNumber1Kharidar"))
                svitem.Kharidar.TelNumber2 = CStr(ds.Tables(1).Rows(I)("TelNumber2Kharidar"))
                svitem.Kharidar.FaxNumber = CStr(ds.Tables(1).Rows(I)("FaxKharidar"))
                svitem.Kharidar.Mobil = CStr(ds.Tables(1).Rows(I)("MobilKharidar"))
                svitem.Kharidar.Address = CStr(ds.Tables(1).Rows(I)("AddressKharidar"))
                svitem.Kharidar.FN_LN = svitem.Kharidar.Name & " " & svitem.Kharidar.Family
                svitem.Karshenas.Id = CDec(ds.Tables(1).Rows(I)("IdKarshenas"))
                svitem.Karshenas.Name = CStr(ds.Tables(1).Rows(I)("NameKarshenas"))
                svitem.Karshenas.Family = CStr(ds.Tables(1).Rows(I)("FamilyKarshenas"))
                svitem.Karshenas.FN_LN = CStr(ds.Tables(1).Rows(I)("Karshenas"))
                svitem.PriceSabt = CDec(ds.Tables(1).Rows(I)("PriceSabt"))
                svitem.Foroshande.TelNumber = CStr(ds.Tables(1).Rows(I)("TelNumber"))

                ' A record without a seller rate (null IdNerkhForoshande) gets a zero Id, empty
                ' names and zero prices, so later code never meets DBNull in these fields. The
                ' seller amounts on the following lines are read from the row in both cases.
                If ds.Tables(1).Rows(I)("IdNerkhForoshande") Is DBNull.Value Then
                    svitem.NerkhForoshande.Id = 0
                    svitem.NerkhForoshande.Name = ""
                    svitem.NerkhForoshande.NerkhGroup.Id = 0
                    svitem.NerkhForoshande.NerkhGroup.Name = ""
                    svitem.NerkhForoshande.PriceAz = 0
                    svitem.NerkhForoshande.PriceTa = 0
                    svitem.NerkhForoshande.PriceTajamo = 0
                    svitem.NerkhForoshande.PriceNerkh = 0
                Else
                    svitem.NerkhForoshande.Id = CDec(ds.Tables(1).Rows(I)("IdNerkhForoshande"))
                    svitem.NerkhForoshande.Name = ds.Tables(1).Rows(I)("NerkhForoshande")
                    svitem.NerkhForoshande.NerkhGroup.Id = CDec(ds.Tables(1).Rows(I)("IdNerkhGroupForoshande"))
                    svitem.NerkhForoshande.NerkhGroup.Name = CStr(ds.Tables(1).Rows(I)("NameNerkhGroupForoshande"))
                    svitem.NerkhForoshande.PriceAz = CDec(ds.Tables(1).Rows(I)("PriceAzNerkhForoshande"))
                    svitem.NerkhForoshande.PriceTa = CDec(ds.Tables(1).Rows(I)("PriceTaNerkhForoshande"))
                    svitem.NerkhForoshande.PriceTajamo = CDec(ds.Tables(1).Rows(I)("PriceTajamoForoshande"))
                    svitem.NerkhForoshande.PriceNerkh = CDec(ds.Tables(1).Rows(I)("PriceNerkhPelekaniForoshande"))
                End If
                svitem.PriceNerkhForoshande = CDec(ds.Tables(1).Rows(I)("PriceNerkhForoshande"))
                svitem.PriceNerkhSabetForoshande = CDec(ds.Tables(1).Rows(I)("PriceNerkhSabetForoshande"))

                ' Same null-rate fallback for the buyer's rate.
                If ds.Tables(1).Rows(I)("IdNerkhKharidar") Is DBNull.Value Then
                    svitem.NerkhKharidar.Id = 0
                    svitem.NerkhKharidar.Name = ""
                    svitem.NerkhKharidar.NerkhGroup.Id = 0
                    svitem.NerkhKharidar.NerkhGroup.Name = ""
                    svitem.NerkhKharidar.PriceAz = 0
                    svitem.NerkhKharidar.PriceTa = 0
                    svitem.NerkhKharidar.PriceTajamo = 0
                    svitem.NerkhKharidar.PriceNerkh = 0
                Else
                    svitem.NerkhKharidar.Id = CDec(ds.Tables(1).Rows(I)("IdNerkhKharidar"))
                    svitem.NerkhKharidar.Name = ds.Tables(1).Rows(I)("NerkhKharidar")
                    svitem.NerkhKharidar.NerkhGroup.Id = CDec(ds.Tables(1).Rows(I)("IdNerkhGroupKharidar"))
                    svitem.NerkhKharidar.NerkhGroup.Name = CStr(ds.Tables(1).Rows(I)("NameNerkhGroupKharidar"))
                    svitem.NerkhKharidar.PriceAz = CDec(ds.Tables(1).Rows(I)("PriceAzNerkhKharidar"))
                    svitem.NerkhKharidar.PriceTa = CDec(ds.Tables(1).Rows(I)("PriceTaNerkhKharidar"))
                    svitem.NerkhKharidar.PriceTajamo = CDec(ds.Tables(1).Rows(I)("PriceTajamoKharidar"))
                    svitem.NerkhKharidar.PriceNerkh = CDec(ds.Tables(1).Rows(I)("PriceNerkhPelekaniKharidar"))
                End If
                svitem.PriceNerkhKharidar = CDec(ds.Tables(1).Rows(I)("PriceNerkhKharidar"))
                svitem.PriceNerkhSabetKharidar = CDec(ds.Tables(1).Rows(I)("PriceNerkhSabetKharidar"))

                ' The expert-rate fallback only resets Id and Name; the expert price columns below
                ' are read either way.
                If ds.Tables(1).Rows(I)("IdNerkhKarshenas") Is DBNull.Value Then
                    svitem.NerkhKarshenas.Id = 0
                    svitem.NerkhKarshenas.Name = ""
                Else
                    svitem.NerkhKarshenas.Id = CDec(ds.Tables(1).Rows(I)("IdNerkhKarshenas"))
                    svitem.NerkhKarshenas.Name = ds.Tables(1).Rows(I)("NerkhKarshenas")
                End If

                svitem.PriceNerkhKarshenas = CDec(ds.Tables(1).Rows(I)("PriceNerkhKarshenas"))
                svitem.PriceNerkhSabetKarshenas = CDec(ds.Tables(1).Rows(I)("PriceNerkhSabetKarshenas"))
                svitem.DateSabt = CDate(ds.Tables(1).Rows(I)("DateSabt"))
                svitem.ShomareSabt = CStr(ds.Tables(1).Rows(I)("ShomareSabt"))
                svitem.Description = CStr(ds.Tables(1).Rows(I)("Description"))
                ' UserEditor stays DBNull when no user holds the record; the list display and
                ' ActiveUserEditor both test for that value.
                If IsDBNull(ds.Tables(1).Rows(I)("UserEditor")) Then
                    svitem.UserEditor = DBNull.Value
                Else
                    svitem.UserEditor = ds.Tables(1).Rows(I)("UserEditor")
                End If
                ' Combines the buyer's two phone numbers. With only one filled, that number is
                ' used; with both filled they are joined by a comma, so "111" and "222" give
                ' "111,222". With neither filled the result is TelNumber2, which is empty.
                If svitem.Kharidar.TelNumber1 = "" Then
                    svitem.TelKharidar = svitem.Kharidar.TelNumber2
                ElseIf svitem.Kharidar.TelNumber2 = "" Then
                    svitem.TelKharidar = svitem.Kharidar.TelNumber1
                ElseIf svitem.Kharidar.TelNumber1 <> "" And svitem.Kharidar.TelNumber2 <> "" Then
                    svitem.TelKharidar = svitem.Kharidar.TelNumber1 & "," & svitem.Kharidar.TelNumber2
                End If

                ' Same combination for the seller person's phone numbers.
                If svitem.Foroshande.Persons.TelNumber1 = "" Then
                    svitem.TelForoshande = svitem.Foroshande.Persons.TelNumber2
                ElseIf svitem.Foroshande.Persons.TelNumber2 = "" Then
                    svitem.TelForoshande = svitem.Foroshande.Persons.TelNumber1
                ElseIf svitem.Foroshande.Persons.TelNumber1 <> "" And svitem.Foroshande.Persons.TelNumber2 <> "" Then
                    svitem.TelForoshande = svitem.Foroshande.Persons.TelNumber1 & "," & svitem.Foroshande.Persons.TelNumber2
                End If

                Li = New ListViewItem
                ' Pads the row number to the digit count of the row total. With 150 rows the
                ' format is "{0:D3}", so the seventh row shows "007". The edit and delete messages
                ' quote this text to identify a row.
                Li.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", I + 1)
                Li.SubItems.Add(CStr(svitem.IdSanad))
                ' Shows DateSabt as a Shamsi date string. The edit and delete gates compare this
                ' same conversion with the closing date.
                Li.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(svitem.DateSabt))
                Li.SubItems.Add(CStr(svitem.Foroshande.Id))
                Li.SubItems.Add(svitem.Foroshande.Persons.Name)
                Li.SubItems.Add(svitem.Foroshande.Persons.Family)
                Li.SubItems.Add(svitem.Foroshande.TelNumber)
                Li.SubItems.Add(svitem.Kharidar.Name)
                Li.SubItems.Add(svitem.Kharidar.Family)
                Li.SubItems.Add(svitem.ShomareSabt)
                Li.SubItems.Add(CStr(svitem.PriceSabt))
                Li.SubItems.Add(svitem.Karshenas.FN_LN)
                ' Rate names fall back to an empty cell when they hold DBNull.
                If svitem.NerkhForoshande.Name IsNot DBNull.Value Then
                    Li.SubItems.Add(svitem.NerkhForoshande.Name)
                Else
                    Li.SubItems.Add("")
                End If
                Li.SubItems.Add(CStr(svitem.PriceNerkhForoshande))
                Li.SubItems.Add(CStr(svitem.PriceNerkhSabetForoshande))
                If svitem.NerkhKharidar.Name IsNot DBNull.Value Then
                    Li.SubItems.Add(svitem.NerkhKharidar.Name)
                Else
                    Li.SubItems.Add("")
                End If
                Li.SubItems.Add(CStr(svitem.PriceNerkhKharidar))
                Li.SubItems.Add(CStr(svitem.PriceNerkhSabetKharidar))
                If svitem.NerkhKarshenas.Name IsNot DBNull.Value Then
                    Li.SubItems.Add(svitem.NerkhKarshenas.Name)
                Else
                    Li.SubItems.Add("")
                End If
                Li.SubItems.Add(CStr(svitem.PriceNerkhKarshenas))
                Li.SubItems.Add(CStr(svitem.PriceNerkhSabetKarshenas))
                Li.SubItems.Add(svitem.Description)
                Li.SubItems.Add(svitem.Foroshande.Persons.TelNumber1)
                Li.SubItems.Add(svitem.Foroshande.Persons.TelNumber2)
                Li.SubItems.Add(svitem.Foroshande.Persons.Mobil)
                Li.SubItems.Add(svitem.Foroshande.Persons.FaxNumber)
                Li.SubItems.Add(svitem.Foroshande.Persons.Address)
                Li.SubItems.Add(svitem.Kharidar.TelNumber1)
                Li.SubItems.Add(svitem.Kharidar.TelNumber2)
                Li.SubItems.Add(svitem.Kharidar.Mobil)
                Li.SubItems.Add(svitem.Kharidar.FaxNumber)
                Li.SubItems.Add(svitem.Kharidar.Address)
                ' A free record shows an empty editor cell.
                If svitem.UserEditor IsNot DBNull.Value Then
                    Li.SubItems.Add(svitem.UserEditor)
                Else
                    Li.SubItems.Add("")
                End If
                Li.StateImageIndex = 0
                ' The edit dialog and the delete path read the record back from this Tag, so it
                ' must stay a PublicSabtePhoneSaveItem.
                Li.Tag = svitem
                Li.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                Li.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(Li)
                ' GetSetSV is only dereferenced after the null test, and once a match is found
                ' later rows are not compared.
                If GetSetSV IsNot Nothing And FindItemTel = False Then
                    If GetSetSV.Id = svitem.Id Then
                        Li.Selected = True
                        FindItemTel = True
                    End If
                End If
            Next
            ' Without a match the first row is selected, so a non-empty list always ends with a
            ' selection.
            If FindItemTel = False Then
                If Me.LVData.Items.Count > 0 Then Me.LVData.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try
    End Function
#End Region
#Region "Context Menu"
#Region "ToolStripMenuItem"
    ''' <summary>
    ''' Drops the current search fragment and reloads the whole fiscal year.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub
    ''' <summary>
    ''' Edit: each selected row must pass three gates before its edit dialog opens. Its Shamsi date
    ''' must sort after the closing date (DateGhati), the FindInSanad lookup on its Id must return
    ''' False, and no other user may hold it as UserEditor. A row that fails a gate gets a message
    ''' and the loop moves on to the next selected row.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For I As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim FrmAddEdit As New FrmAddEditSabteForooshPhone
            FrmAddEdit.GetSetAmlakOperation = GetSetAmlakOperation
            FrmAddEdit.GetSetUserName = GetSetUserName
            FrmAddEdit.GetSetRadif = LVData.SelectedItems(I).Text
            FrmAddEdit.GetSetProperties = CType(LVData.SelectedItems(I).Tag, RequireClass.SaveItem.PublicSabtePhoneSaveItem)
            FrmAddEdit.GetSetItem = LVData.SelectedItems(I)
            FrmAddEdit.GetSetNewSalId = GetSetNewSalId
            FrmAddEdit.GetSetFormMode = FrmAddEditSabteForooshPhone.FormMode.EditMode
            Dim DateGhati As String = "" : Dim DateGhati2 As String = ""
            ' When the closing-date lookup fails, DateGhati stays empty. Since "" sorts before any
            ' non-empty string, every row then passes the date gate.
            Dim Res2 As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr)
            If Res2.Result = True And Res2.ResultError = False Then
                DateGhati = Res2.Obj.DateGhati
            End If
            ' Tag is read late-bound, so DateSabt and Id are resolved at run time on the
            ' PublicSabtePhoneSaveItem stored by FillLst.
            DateGhati2 = New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems(I).Tag.DateSabt)
            ' The dates are compared as strings, character by character, so this gate relies on
            ' both sides using the same Shamsi text format.
            If DateGhati < DateGhati2 Then
                Dim FandPardakhtButefor As Boolean = New RequireClass.FindItem().FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabtePhone(ConnStr, CDec(LVData.SelectedItems(I).Tag.Id))
                If FandPardakhtButefor = True Then
                    DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(I).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.") : Continue For
                End If
                ' ActiveUserEditor re-reads the record from the database, so a hold taken after
                ' the last refresh is still seen. It also leaves the holder's name in Svitem,
                ' which the message below shows.
                If ActiveUserEditor(CStr(LVData.SelectedItems(I).Tag.Id), GetSetUserName) Then
                    FrmAddEdit.ShowDialog()
                    FrmAddEdit.Dispose()
                Else
                    DialogDescription.Show.InfoMsgBox( _
                    " ركورد رديف " & LVData.SelectedItems(I).Text & _
                    " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ") : Continue For
                End If
            Else
                ' Shown when the row's date does not sort after the closing date.
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        Next
    End Sub
    ''' <summary>
    ''' New record: the add dialog receives LVData itself instead of a selected row, and no reload
    ''' follows here after the dialog closes.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FrmAddEdit As New FrmAddEditSabteForooshPhone
        FrmAddEdit.GetSetAmlakOperation = GetSetAmlakOperation
        FrmAddEdit.GetSetUserName = GetSetUserName
        FrmAddEdit.GetSetNewSalId = GetSetNewSalId
        FrmAddEdit.GetSetLst = LVData
        FrmAddEdit.GetSetFormMode = FrmAddEditSabteForooshPhone.FormMode.NewMode
        FrmAddEdit.ShowDialog()
    End Sub
    ''' <summary>
    ''' Shared by the menu item and the cancel button. Hands the current selection back through Tag
    ''' (Nothing when empty) and closes, whether or not picker mode is on.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Tag = LVData.SelectedItems
        Else
            Tag = Nothing
        End If
        Close()
    End Sub
    ''' <summary>
    ''' Deletion runs only after an OK answer, but the list is reloaded either way.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            Me.DelData()
        End If
        RefreshData(ConnStr, GetSetStrSearch)
    End Sub
    ''' <summary>
    ''' The search builder receives the column descriptors set up by CreateColumn. A non-Nothing Tag
    ''' on return is the new WHERE fragment, which FillDs ANDs with the date range; closing without
    ''' a result keeps the current search.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim f As New FrmSearchCreator
        f.GetSetListColumn_PublicDataTypeForColumn = (New RequireClass.LoadClass.FillClass).FillArrByLstColumn(LVData)

        f.ShowDialog()
        If f.Tag IsNot Nothing Then
            GetSetStrSearch = CStr(f.Tag)
            RefreshData(ConnStr, GetSetStrSearch)
        End If
    End Sub
    ''' <summary>
    ''' Dynamic report over the current contents and layout of LVData for this user and menu key.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim Fr As New DynamicReport.FrmReportSelectData
        Fr.GetSetUserName = GetSetUserName
        Fr.GetSetMenuName = GetSetMenuName
        Fr.SetGetDataListStyle = LVData
        Fr.ShowDialog()
    End Sub
    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ' Opens or re-focuses the kept quick-search window.
        ShowFrmQuickSearch()
    End Sub

#End Region 'End Region ToolStripMenuItem
#End Region  ' End Region Context Manu

#Region "Delet Recordi"
    ''' <summary>
    ''' Deletes every selected row that passes the same closing-date and FindInSanad gates as
    ''' editing. Gate failures get one message box per row, while ExcuteDelData failures are
    ''' collected and shown together in one error box at the end.
    ''' </summary>
    Public Sub DelData()
        Dim StrErr As String = ""
        Dim StrResult As String = ""
        For I As Integer = 0 To Me.LVData.SelectedItems.Count - 1
            Dim DateGhati As String = ""
            Dim Res2 As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr)
            If Res2.Result = True And Res2.ResultError = False Then
                DateGhati = Res2.Obj.DateGhati
            End If
            ' Converts the row's DateSabt to Shamsi text for the string comparison with the
            ' closing date.
            Dim DateGhati2 = New RequireClass.ClassDateTime().GetshamsiHistory(Me.LVData.SelectedItems(I).Tag.DateSabt)
            If DateGhati < DateGhati2 Then
                Dim FandPardakhtButefor As Boolean = New RequireClass.FindItem().FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabtePhone(ConnStr, CDec(Me.LVData.SelectedItems(I).Tag.Id))
                If FandPardakhtButefor = True Then
                    DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(I).Text & " دريافت كميسيون يا پرداخت به كارشناس صورت گرفته است.") : Continue For
                End If
                ' Passes the record Id, its IdSanad, the seller's Foroshande.Id as @IdPhone and
                ' the buyer's Kharidar.Id as @IdKharidPhone. A False result comes either from a
                ' hold by another user, which leaves Description empty, or from an exception,
                ' whose message becomes the Description.
                Dim Res As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(CDec(Me.LVData.SelectedItems(I).Tag.Id), CDec(Me.LVData.SelectedItems(I).Tag.IdSanad), CDec(Me.LVData.SelectedItems(I).Tag.Foroshande.Id), CDec(Me.LVData.SelectedItems(I).Tag.Kharidar.Id))
                If Res.Result = False Then
                    StrErr &= "امكان حذف اطلاعات موجود در رديف " & Me.LVData.SelectedItems(I).Text & " وجود ندارد." & vbCrLf
                    StrResult &= "رديف " & LVData.SelectedItems(I).Text & " :" & Res.Description & vbCrLf
                End If
            Else
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        Next
        ' Shows the error box only when at least one delete failed. StrErr names the rows and
        ' StrResult gives their reasons.
        If StrErr <> "" Then DialogDescription.Show.ErrorMsgBox(StrResult, True, StrErr)
    End Sub
    ''' <summary>
    ''' Runs stored procedure DeleteSabtePhone for one record after checking that no other user
    ''' holds it. Exceptions are caught into Res, and assigning the function name in Finally makes
    ''' Res the return value on every path.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As Decimal, ByVal IdSanad As Decimal, ByVal IdPhone As Decimal, ByVal IdKharidPhone As Decimal) As RequireClass.ResultBack.PublicResultBack
        Dim Res As New RequireClass.ResultBack.PublicResultBack
        Dim Cmd As New SqlCommand
        Dim Conn As New SqlConnection
        Try
            ' The hold check runs its own query through FillDs before this connection is opened,
            ' so the two never overlap.
            If ActiveUserEditor(CStr(Id), GetSetUserName) = True Then
                Conn.ConnectionString = ConnStr
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Connection = Conn
                Cmd.CommandText = "DeleteSabtePhone"
                ' The operation enum goes into a Decimal parameter; the record ids follow as
                ' separate Decimal parameters.
                Cmd.Parameters.Add("@IdAmlakOperation", SqlDbType.Decimal).Value = GetSetAmlakOperation
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                Cmd.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                Cmd.Parameters.Add("@IdPhone", SqlDbType.Decimal)
                Cmd.Parameters.Add("@IdKharidPhone", SqlDbType.Decimal)


                Cmd.Parameters("@Id").Value = Id
                Cmd.Parameters("@IdSanad").Value = IdSanad
                Cmd.Parameters("@IdPhone").Value = IdPhone
                Cmd.Parameters("@IdKharidPhone").Value = IdKharidPhone
                Conn.Open()
                Cmd.ExecuteNonQuery()
                Conn.Close()
                Res.Result = True
            Else
                Res.Result = False
            End If
        Catch ex As Exception
            Res.Description = ex.Message : Res.Result = False
        Finally
            ExcuteDelData = Res
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the record is free (UserEditor is null) or held by UserName, comparing
    ''' both after trimming; returns False when another user holds it or the lookup fails. The
    ''' record is read through FillDs, so it is only found while its DateSabt lies inside the
    ''' current fiscal year. With no row, Rows(0) throws and the catch returns False after a
    ''' message.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            ' The Id is quoted as text inside the filter, for example Id='42', and FillDs ANDs it
            ' with the year's date range.
            Dim Ds As New DataSet : Ds = FillDs(" Id='" & Id & "' ")
            ' Writes into the shared Svitem field, so callers can show who holds the record after
            ' a False result.
            Svitem.Id = CDec(Ds.Tables(1).Rows(0)("Id"))
            If IsDBNull(Ds.Tables(1).Rows(0)("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = Ds.Tables(1).Rows(0)("UserEditor")
            End If

            ' A null editor means nobody holds the record, so any user may proceed.
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            ElseIf Trim(CStr(Svitem.UserEditor)) = Trim(UserName) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بررسي ويرايش گر ركورد.")
            Return False
        End Try
    End Function
#End Region

#Region "Read Only Form"
    ''' <summary>
    ''' Backing field for ReadOnlyForm, checked each time the context menu opens.
    ''' </summary>
    Private RDOF As Boolean = False

    Public Property ReadOnlyForm() As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property


#End Region
#Region "Load Permision"
    ''' <summary>
    ''' Recomputes the menu state on every opening. Read-only mode disables new, edit and delete and
    ''' skips the permission lookup. Otherwise edit and delete are enabled only while rows are
    ''' selected, and they are set before the permission call, which receives those items and may
    ''' change them. Without a selection only the new item is passed to the permission call.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        If ReadOnlyForm Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            Exit Sub
        End If
        Dim MFP As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions

        If LVData.SelectedItems.Count > 0 Then
            ToolStripMenuItem4.Enabled = True
            ToolStripMenuItem3.Enabled = True
            MFP.LoadOneUserPermissionsForContextMenuStrip(UserName, MenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
        Else
            MFP.LoadOneUserPermissionsForContextMenuStrip(UserName, MenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Builds the list columns in the order FillLst adds subitems. Every column Tag except the
    ''' first carries a view column name and a data type, which the search builder and report tools
    ''' read to map list columns back to VIEW_SabtePhone. Saved widths are applied last, so they
    ''' override the default widths given here.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            ' Clearing first lets the method run again without duplicating columns.
            LVData.Columns.Clear()
            ' The row-number column has no Tag, so it maps to no view column.
            LVData.Columns.Add("0", "رديف", 60) : LVData.Columns("0").Tag = Nothing
            LVData.Columns.Add("0_1", "شماره سند", 100) : Dim IdSanad_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : IdSanad_PublicDataTypeForColumn.ColumnName = "IdSanad" : IdSanad_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("0_1").Tag = IdSanad_PublicDataTypeForColumn
            LVData.Columns.Add("7", "تاريخ قرارداد", 100) : Dim DtSabt_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : DtSabt_PublicDataTypeForColumn.ColumnName = "DateSabt" : DtSabt_PublicDataTypeForColumn.DataType = DataType.CDate : LVData.Columns("7").Tag = DtSabt_PublicDataTypeForColumn
            LVData.Columns.Add("1", "كد تقاضاي فروش", 100) : Dim IdForoshande_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : IdForoshande_PublicDataTypeForColumn.ColumnName = "IdPhone" : IdForoshande_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("1").Tag = IdForoshande_PublicDataTypeForColumn
            LVData.Columns.Add("2", "نام فروشنده", 150) : Dim NameForoshande_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : NameForoshande_PublicDataTypeForColumn.ColumnName = "NameForoshande" : NameForoshande_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("2").Tag = NameForoshande_PublicDataTypeForColumn
            LVData.Columns.Add("3", "نام خانوادگي فروشنده", 150) : Dim FamilyForoshande_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : FamilyForoshande_PublicDataTypeForColumn.ColumnName = "FamilyForoshande" : FamilyForoshande_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("3").Tag = FamilyForoshande_PublicDataTypeForColumn
            LVData.Columns.Add("4", "شماره تلفن", 250) : Dim ShenaseNameForoshande_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : ShenaseNameForoshande_PublicDataTypeForColumn.ColumnName = "TelNumber" : ShenaseNameForoshande_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("4").Tag = ShenaseNameForoshande_PublicDataTypeForColumn
            LVData.Columns.Add("5", "نام خريدار", 100) : Dim NameKharidar_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : NameKharidar_PublicDataTypeForColumn.ColumnName = "NameKharidar" : NameKharidar_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("5").Tag = NameKharidar_PublicDataTypeForColumn
            LVData.Columns.Add("6", "نام خانوادگي خريدار", 100) : Dim FamilyKharidar_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : FamilyKharidar_PublicDataTypeForColumn.ColumnName = "FamilyKharidar" : FamilyKharidar_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("6").Tag = FamilyKharidar_PublicDataTypeForColumn
            LVData.Columns.Add("8", "شماره قرارداد", 100) : Dim ShomareSabt_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : ShomareSabt_PublicDataTypeForColumn.ColumnName = "ShomareSabt" : ShomareSabt_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("8").Tag = ShomareSabt_PublicDataTypeForColumn
            LVData.Columns.Add("9", "مبلغ قرارداد", 150) : Dim PriceSabt_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : PriceSabt_PublicDataTypeForColumn.ColumnName = "PriceSabt" : PriceSabt_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("9").Tag = PriceSabt_PublicDataTypeForColumn
            LVData.Columns.Add("9_1", "كارشناس معامله", 100) : Dim Karshenas_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Karshenas_PublicDataTypeForColumn.ColumnName = "Karshenas" : Karshenas_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("9_1").Tag = Karshenas_PublicDataTypeForColumn
            LVData.Columns.Add("10", "نرخ كميسيون فروشنده", 120) : Dim NerkhForoshande_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : NerkhForoshande_PublicDataTypeForColumn.ColumnName = "NerkhForoshande" : NerkhForoshande_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("10").Tag = NerkhForoshande_PublicDataTypeForColumn
            LVData.Columns.Add("11", "مبلغ نرخ كميسيون فروشنده", 120) : Dim PriceNerkhForoshande_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : PriceNerkhForoshande_PublicDataTypeForColumn.ColumnName = "PriceNerkhForoshande" : PriceNerkhForoshande_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("11").Tag = PriceNerkhForoshande_PublicDataTypeForColumn
            LVData.Columns.Add("12", "مبلغ ثابت كميسيون فروشنده", 120) : Dim PriceNerkhSabetForoshande_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : PriceNerkhSabetForoshande_PublicDataTypeForColumn.ColumnName = "PriceNerkhSabetForoshande" : PriceNerkhSabetForoshande_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("12").Tag = PriceNerkhSabetForoshande_PublicDataTypeForColumn
            LVData.Columns.Add("13", "نرخ كميسيون خريدار", 120) : Dim NerkhKharidar_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : NerkhKharidar_PublicDataTypeForColumn.ColumnName = "NerkhKharidar" : NerkhKharidar_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("13").Tag = NerkhKharidar_PublicDataTypeForColumn
            LVData.Columns.Add("14", "مبلغ نرخ كميسيون خريدار", 120) : Dim PriceNerkhKharidar_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : PriceNerkhKharidar_PublicDataTypeForColumn.ColumnName = "PriceNerkhKharidar" : PriceNerkhKharidar_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("14").Tag = PriceNerkhKharidar_PublicDataTypeForColumn
            LVData.Columns.Add("15", "مبلغ ثابت كميسيون خريدار", 120) : Dim PriceNerkhSabetKharidar_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : PriceNerkhSabetKharidar_PublicDataTypeForColumn.ColumnName = "PriceNerkhSabetKharidar" : PriceNerkhSabetKharidar_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("15").Tag = PriceNerkhSabetKharidar_PublicDataTypeForColumn
            LVData.Columns.Add("15_1", "نرخ كميسيون كارشناس", 120) : Dim NerkhKarshenas_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : NerkhKarshenas_PublicDataTypeForColumn.ColumnName = "NerkhKarshenas" : NerkhKarshenas_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("15_1").Tag = NerkhKarshenas_PublicDataTypeForColumn
            LVData.Columns.Add("15_2", "مبلغ كميسيون كارشناس", 120) : Dim PriceNerkhKarshenas_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : PriceNerkhKarshenas_PublicDataTypeForColumn.ColumnName = "PriceNerkhKarshenas" : PriceNerkhKarshenas_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("15_2").Tag = PriceNerkhKarshenas_PublicDataTypeForColumn
            LVData.Columns.Add("15_3", "مبلغ ثابت كميسيون كارشناس", 120) : Dim PriceNerkhSabetKarshenas_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : PriceNerkhSabetKarshenas_PublicDataTypeForColumn.ColumnName = "PriceNerkhSabetKarshenas" : PriceNerkhSabetKarshenas_PublicDataTypeForColumn.DataType = DataType.CDecimal : LVData.Columns("15_3").Tag = PriceNerkhSabetKarshenas_PublicDataTypeForColumn
            LVData.Columns.Add("16", "توضيحات", 150) : Dim Description_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Description_PublicDataTypeForColumn.ColumnName = "Description" : Description_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("16").Tag = Description_PublicDataTypeForColumn
            LVData.Columns.Add("17", "تلفن1 فروشنده", 120) : Dim Foroshanbe_1TelNumber1_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Foroshanbe_1TelNumber1_PublicDataTypeForColumn.ColumnName = "TelNumber1Foroshande" : Foroshanbe_1TelNumber1_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("17").Tag = Foroshanbe_1TelNumber1_PublicDataTypeForColumn
            LVData.Columns.Add("18", "تلفن2 فروشنده", 120) : Dim Foroshanbe_1TelNumber2_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Foroshanbe_1TelNumber2_PublicDataTypeForColumn.ColumnName = "TelNumber2Foroshande" : Foroshanbe_1TelNumber2_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("18").Tag = Foroshanbe_1TelNumber2_PublicDataTypeForColumn
            LVData.Columns.Add("19", "موبايل فروشنده", 120) : Dim Foroshanbe_1Mobil_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Foroshanbe_1Mobil_PublicDataTypeForColumn.ColumnName = "MobilForoshande" : Foroshanbe_1Mobil_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("19").Tag = Foroshanbe_1Mobil_PublicDataTypeForColumn
            LVData.Columns.Add("20", "فاكس فروشنده", 100) : Dim Foroshanbe_1FaxNumber_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Foroshanbe_1FaxNumber_PublicDataTypeForColumn.ColumnName = "FaxForoshande" : Foroshanbe_1FaxNumber_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("20").Tag = Foroshanbe_1FaxNumber_PublicDataTypeForColumn
            LVData.Columns.Add("21", "آدرس فروشنده", 250) : Dim Foroshanbe_1Address_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Foroshanbe_1Address_PublicDataTypeForColumn.ColumnName = "AddressForoshande" : Foroshanbe_1Address_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("21").Tag = Foroshanbe_1Address_PublicDataTypeForColumn
            LVData.Columns.Add("22", "تلفن1 خريدار", 120) : Dim Kharidar_1TelNumber1_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Kharidar_1TelNumber1_PublicDataTypeForColumn.ColumnName = "TelNumber1Kharidar" : Kharidar_1TelNumber1_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("22").Tag = Kharidar_1TelNumber1_PublicDataTypeForColumn
            LVData.Columns.Add("23", "تلفن2 خريدار", 120) : Dim Kharidar_1TelNumber2_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Kharidar_1TelNumber2_PublicDataTypeForColumn.ColumnName = "TelNumber2Kharidar" : Kharidar_1TelNumber2_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("23").Tag = Kharidar_1TelNumber2_PublicDataTypeForColumn
            LVData.Columns.Add("24", "موبايل خريدار", 120) : Dim Kharidar_1Mobil_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Kharidar_1Mobil_PublicDataTypeForColumn.ColumnName = "MobilKharidar" : Kharidar_1Mobil_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("24").Tag = Kharidar_1Mobil_PublicDataTypeForColumn
            LVData.Columns.Add("25", "فاكس خريدار", 100) : Dim Kharidar_1FaxNumber_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Kharidar_1FaxNumber_PublicDataTypeForColumn.ColumnName = "FaxKharidar" : Kharidar_1FaxNumber_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("25").Tag = Kharidar_1FaxNumber_PublicDataTypeForColumn
            LVData.Columns.Add("26", "آدرس خريدار", 250) : Dim Kharidar_1Address_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : Kharidar_1Address_PublicDataTypeForColumn.ColumnName = "AddressKharidar" : Kharidar_1Address_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("26").Tag = Kharidar_1Address_PublicDataTypeForColumn
            LVData.Columns.Add("27", "ويرايش گر", 100) : Dim UserEditor_PublicDataTypeForColumn As New RequireClass.SaveItem.PublicDataTypeForColumn : UserEditor_PublicDataTypeForColumn.ColumnName = "UserEditor" : UserEditor_PublicDataTypeForColumn.DataType = DataType.CStr : LVData.Columns("27").Tag = UserEditor_PublicDataTypeForColumn
            RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
    ''' <summary>
    ''' Kept quick-search window, reused across menu clicks instead of creating a new window each
    ''' time.
    ''' </summary>
    Private FrmQuickSearch As FrmQuickSearchByName
    ''' <summary>
    ''' Creates and shows the quick-search window on first use, passing the current search fragment,
    ''' the connection string, this form as parent and the list columns. Later calls show and focus
    ''' the kept instance. If that throws, for example after the window was closed and disposed, a
    ''' new one is built with the same settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.FalseState
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.IndexOne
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
                FrmQuickSearch = New FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = FrmQuickSearchByName.StateRefreshSearch.FalseState
                FrmQuickSearch.MSearchKind = FrmQuickSearchByName.SearchOnColumn.IndexOne
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Disposes the kept quick-search window when one exists; the field keeps its reference
    ''' afterwards.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the report designer over LVData, with this form's title as the first description and
    ''' its Name as the parent key. Any failure is reported in a message box, and the cursor is
    ''' reset to the default on both paths.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim F As New FrmManageDesignReport
            F.GetSetParentObject = Me
            F.TopMost = Me.TopMost
            F.GozareshDesc1 = Me.Text
            F.GozareshDesc2 = ""
            F.GetSetUserName = Me.GetSetUserName
            F.GetSetParentObject = Me
            F.GetSetLst = LVData
            F.CreateSumOfValue = False
            F.FormModel = 1
            F.ParentName = Me.Name
            F.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub


End Class
