Imports System.Data.SqlClient
Imports WinAppXml.ClassXml
Imports RequireClass
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Imports RequireClass.OtherClass
Imports BasicData

''' <summary>
''' Lists payment records (document number, date, cashier, paying person, deal kind, amount, contact
''' details, editor) from VIEW_DaryaftKomisiyoun in LVData, limited to one fiscal year, and lets the
''' user add, delete, search, report on or pick them. On Load the connection string is read, the
''' columns are built, and RefreshData runs FillDs, which builds the SQL from the current filter
''' plus the year's date range, and then FillLst, which turns each row into a
''' PublicDaryaftKomisiyounSaveItem kept in its list item's Tag. The menu handlers change StrSearch
''' and refresh, open child forms with LVData, or delete through DelData, ExcuteDelData and
''' ActiveUserEditor. That last method runs FillDs again for the one record. Properties such as
''' GetSetNewSalId, GetSetStrSearch and GetSetSV only shape the first listing if they are set before
''' the form loads. In picker mode, Enter or a double-click hands the selected items back through
''' Tag and closes the form.
''' </summary>
Public Class FrmDaryaftKomisiyoun


    ''' <summary>
    ''' Read from the application configuration in the Load handler. Every query and the delete
    ''' procedure build their connection from it, so no database call works before Load has run.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' SQL condition from the search forms, reused by every refresh, including the one after a
    ''' delete. Empty means only the fiscal-year date range filters the list.
    ''' </summary>
    Private StrSearch As String = ""
    ''' <summary>
    ''' Scratch item that ActiveUserEditor fills with the Id and UserEditor of the record about to
    ''' be deleted.
    ''' </summary>
    Private Svitem As New PublicDaryaftKomisiyounSaveItem
    ''' <summary>
    ''' Record the caller wants highlighted. FillLst selects the first listed row whose Id equals
    ''' its Id.
    ''' </summary>
    Private SVDaryaftKomisiyoun As New PublicDaryaftKomisiyounSaveItem
    ''' <summary>
    ''' Id of the fiscal year whose start and end days bound every query built by FillDs.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' Picker mode: when True, Enter or a double-click on LVData returns the selection through Tag
    ''' and closes the form.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Private UserName As String = ""
    Private MenuName As String = "MenuItem0341"
    ''' <summary>
    ''' Backing field of ReadOnlyForm, which ContextMenuStrip1_Opening checks to disable the add and
    ''' delete items.
    ''' </summary>
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Single quick-search window, created on first use by ShowFrmQuickSearch and shown again on
    ''' later uses.
    ''' </summary>
    Private FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName


    ''' <summary>
    ''' Stored trimmed and passed to LoadOneSal on every FillDs call to get the year's date bounds.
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
    ''' Setting this before the form loads or before a refresh decides which row FillLst selects.
    ''' </summary>
    Property GetSetSV() As PublicDaryaftKomisiyounSaveItem
        Get
            Return SVDaryaftKomisiyoun
        End Get
        Set(ByVal value As PublicDaryaftKomisiyounSaveItem)
            SVDaryaftKomisiyoun = value
        End Set
    End Property

    ''' <summary>
    ''' Raw SQL condition that FillDs inserts unchanged inside parentheses. For example, Id='5'
    ''' yields Where ( Id='5' ) And ( date range ).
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
    ''' Turns picker mode on or off. Outside picker mode, Enter and double-click on the list do
    ''' nothing in this form.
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
    ''' Enter puts LVData.SelectedItems into Tag, or Nothing when nothing is selected, before
    ''' closing, so the caller reads the choice from the form's Tag.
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
    ''' Same hand-back as LVData_KeyDown, triggered by a mouse double-click.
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
    ''' Menu key used both for loading this user's context-menu permissions and by the report
    ''' selection form. Stored trimmed.
    ''' </summary>
    Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property


    ''' <summary>
    ''' Stored trimmed. Used for permission checks, passed to child forms, and compared with a
    ''' record's UserEditor before that record may be deleted.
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
    ''' Saves the current column widths under the form's Name. CreateColumn restores them through
    ''' LoadWidthOFColumn on the next load.
    ''' </summary>
    Private Sub FrmSabteForooshMelk_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallHelp(sender, Me, "دريافت كميسيون")
        ' Must run before RefreshData, because FillDs opens its connection with ConnStr.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        ' Columns are built first so that LoadState and the first query both work on the final
        ' column set. The first listing uses whatever filter the caller set in GetSetStrSearch.
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(GetSetStrSearch)
    End Sub

    ''' <summary>
    ''' Returns False when the list could not be filled. A failed query makes FillDs return Nothing,
    ''' and FillLst then fails quietly with False.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String) As Boolean
        Return FillLst(FillDs(StrSearch))
    End Function

    ''' <summary>
    ''' Loads the fiscal year, combines its date range with StrSe into a SELECT on the view, and
    ''' fills a DataSet. After showing an error it returns Nothing, whether the year lookup failed
    ''' or the query threw.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim DS As New DataSet
        Dim DT As New DataTable
        Dim AdapterData As New SqlDataAdapter
        Dim ComScript As New SqlCommand
        Dim ConnScript As New SqlConnection
        Try
            ConnScript.ConnectionString = ConnStr
            Dim SecondTalashiLimitCriteria As String = ""
            Dim SalSaveitem As New PublicSalSaveItem
            ' The year record supplies StartDay and EndDay. If the lookup reports no result or an
            ' error, no query is run.
            Dim ResultBack As PublicResultBackProfessional = New LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
            If ResultBack.Result = True And ResultBack.ResultError = False Then
                SalSaveitem = ResultBack.Obj
                ' Both bounds are converted by ClassDateTime.miladi and quoted as literals, giving
                ' SanadDate >= 'start' And SanadDate <= 'end', which is inclusive at both ends.
                SecondTalashiLimitCriteria = " SanadDate >= '" & New ClassDateTime().miladi(SalSaveitem.StartDay) & "' And SanadDate <='" & New ClassDateTime().miladi(SalSaveitem.EndDay) & "'"
                ' With no search condition, only the year range filters the view. Otherwise both
                ' conditions must hold.
                If StrSe = "" Then
                    ComScript.CommandText = "Select * from VIEW_DaryaftKomisiyoun Where (" & SecondTalashiLimitCriteria & ") "
                Else
                    ComScript.CommandText = "Select * from VIEW_DaryaftKomisiyoun Where (" & StrSe & ") And (" & SecondTalashiLimitCriteria & ") "
                End If
                ' The empty DT occupies index 0, so Fill puts the query result into a new table at
                ' index 1. This is why FillLst and ActiveUserEditor read Tables(1).
                DS.Tables.Add(DT)
                AdapterData.SelectCommand = ComScript
                ComScript.Connection = ConnScript
                ConnScript.Open()
                AdapterData.Fill(DS)
                ConnScript.Close()
                Return DS
            Else
                ' No return follows this branch, so the function ends returning Nothing after the
                ' message.
                DialogDescription.Show.ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            ' Closes the connection when an exception was thrown between Open and Close.
            If ConnScript.State = ConnectionState.Open Then
                ConnScript.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Rebuilds LVData from Tables(1): one list item per row, carrying its
    ''' PublicDaryaftKomisiyounSaveItem in Tag. It then restores the selection from GetSetSV,
    ''' falling back to the first row.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            ' Set once the row matching GetSetSV has been selected, so any later duplicate Id is
            ' not selected too.
            Dim DataSetFound As Boolean = False
            For contin As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim svitemFillLst As New PublicDaryaftKomisiyounSaveItem()
                svitemFillLst.Id = ds.Tables(1).Rows(contin)("Id")
                svitemFillLst.Cashier.Id = ds.Tables(1).Rows(contin)("IdCashier")
                svitemFillLst.Cashier.FN_LN = ds.Tables(1).Rows(contin)("Cashier")
                svitemFillLst.Persons.Id = ds.Tables(1).Rows(contin)("IdPersons")
                svitemFillLst.Persons.FN_LN = ds.Tables(1).Rows(contin)("Persons")
                svitemFillLst.Persons.TelNumber1 = ds.Tables(1).Rows(contin)("TelNumber1")
                svitemFillLst.Persons.TelNumber2 = ds.Tables(1).Rows(contin)("TelNumber2")
                svitemFillLst.Persons.FaxNumber = ds.Tables(1).Rows(contin)("FaxNumber")
                svitemFillLst.Persons.Mobil = ds.Tables(1).Rows(contin)("Mobil")
                svitemFillLst.Persons.Address = ds.Tables(1).Rows(contin)("Address")
                ' Combines the two phone numbers. "A","" gives "A"; "","B" gives "B"; "A","B"
                ' gives "A,B"; when both are empty the first branch yields "".
                If svitemFillLst.Persons.TelNumber1 = "" Then
                    svitemFillLst.TelPersons = svitemFillLst.Persons.TelNumber2
                ElseIf svitemFillLst.Persons.TelNumber2 = "" Then
                    svitemFillLst.TelPersons = svitemFillLst.Persons.TelNumber1
                ElseIf (svitemFillLst.Persons.TelNumber1 <> "") And (svitemFillLst.Persons.TelNumber2 <> "") Then
                    svitemFillLst.TelPersons = svitemFillLst.Persons.TelNumber1 & "," & svitemFillLst.Persons.TelNumber2
                End If
                svitemFillLst.PriceDaryafti = ds.Tables(1).Rows(contin)("Bestankar")
                svitemFillLst.DateSabt = ds.Tables(1).Rows(contin)("SanadDate")
                svitemFillLst.Description = ds.Tables(1).Rows(contin)("Description")
                ' DBNull is kept as is, so the later checks can tell a record with no editor apart
                ' from one whose editor is empty text.
                If IsDBNull(ds.Tables(1).Rows(contin)("UserEditor")) Then
                    svitemFillLst.UserEditor = DBNull.Value
                Else
                    svitemFillLst.UserEditor = ds.Tables(1).Rows(contin)("UserEditor")
                End If
                ' Each deal link that is null in the view becomes Nothing. The checks below rely
                ' on this to decide the deal kind.
                If IsDBNull(ds.Tables(1).Rows(contin)("IdSabteMelk")) Then
                    svitemFillLst.IdSabteMelk = Nothing
                Else
                    svitemFillLst.IdSabteMelk = ds.Tables(1).Rows(contin)("IdSabteMelk")
                End If
                If IsDBNull(ds.Tables(1).Rows(contin)("IdSabteChangeMelk")) Then
                    svitemFillLst.IdSabteChangeMelk = Nothing
                Else
                    svitemFillLst.IdSabteChangeMelk = ds.Tables(1).Rows(contin)("IdSabteChangeMelk")
                End If
                If IsDBNull(ds.Tables(1).Rows(contin)("IdSabtePhone")) Then
                    svitemFillLst.IdSabtePhone = Nothing
                Else
                    svitemFillLst.IdSabtePhone = ds.Tables(1).Rows(contin)("IdSabtePhone")
                End If
                If IsDBNull(ds.Tables(1).Rows(contin)("IdSabteVam")) Then
                    svitemFillLst.IdSabteVam = Nothing
                Else
                    svitemFillLst.IdSabteVam = ds.Tables(1).Rows(contin)("IdSabteVam")
                End If
                If IsDBNull(ds.Tables(1).Rows(contin)("IdSabteSarGhofli")) Then
                    svitemFillLst.IdSabteSarGhofli = Nothing
                Else
                    svitemFillLst.IdSabteSarGhofli = ds.Tables(1).Rows(contin)("IdSabteSarGhofli")
                End If
                If IsDBNull(ds.Tables(1).Rows(contin)("IdSabtePishForoosh")) Then
                    svitemFillLst.IdSabtePishForoosh = Nothing
                Else
                    svitemFillLst.IdSabtePishForoosh = ds.Tables(1).Rows(contin)("IdSabtePishForoosh")
                End If
                If IsDBNull(ds.Tables(1).Rows(contin)("IdSabteRahnEjare")) Then
                    svitemFillLst.IdSabteRahnEjare = Nothing
                Else
                    svitemFillLst.IdSabteRahnEjare = ds.Tables(1).Rows(contin)("IdSabteRahnEjare")
                End If
                ' These checks run independently, so when several links are set, the last matching
                ' one wins. For example, a row with both IdSabteMelk and IdSabteRahnEjare shows
                ' the rahn-ejare label and id. A row with no link keeps MoameleType unset.
                If svitemFillLst.IdSabteMelk <> Nothing Then
                    svitemFillLst.MoameleType = "فروش ملك"
                    svitemFillLst.MoameleId = svitemFillLst.IdSabteMelk
                End If
                If svitemFillLst.IdSabteChangeMelk <> Nothing Then
                    svitemFillLst.MoameleType = "تعويض ملك"
                    svitemFillLst.MoameleId = svitemFillLst.IdSabteChangeMelk
                End If
                If svitemFillLst.IdSabtePhone <> Nothing Then
                    svitemFillLst.MoameleType = "فروش تلفن"
                    svitemFillLst.MoameleId = svitemFillLst.IdSabtePhone
                End If
                If svitemFillLst.IdSabteVam <> Nothing Then
                    svitemFillLst.MoameleType = "فروش وام"
                    svitemFillLst.MoameleId = svitemFillLst.IdSabteVam
                End If
                If svitemFillLst.IdSabteSarGhofli <> Nothing Then
                    svitemFillLst.MoameleType = "فروش سرقفلي"
                    svitemFillLst.MoameleId = svitemFillLst.IdSabteSarGhofli
                End If
                If svitemFillLst.IdSabtePishForoosh <> Nothing Then
                    svitemFillLst.MoameleType = "پيش فروش"
                    svitemFillLst.MoameleId = svitemFillLst.IdSabtePishForoosh
                End If
                If svitemFillLst.IdSabteRahnEjare <> Nothing Then
                    svitemFillLst.MoameleType = "رهن و اجاره"
                    svitemFillLst.MoameleId = svitemFillLst.IdSabteRahnEjare
                End If

                ' The order of SubItems must match the order of columns added in CreateColumn, or
                ' values appear under the wrong headers.
                Dim LvItems As New ListViewItem
                ' The row number is zero-padded to the digit count of the row total. With 123
                ' rows, the format is D3 and the seventh row shows 007.
                LvItems.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", contin + 1)
                LvItems.SubItems.Add(CStr(svitemFillLst.Id))
                ' SanadDate is shown as converted by ClassDateTime.GetshamsiHistory. DelData
                ' compares that same form of the date.
                LvItems.SubItems.Add(New ClassDateTime().GetshamsiHistory(svitemFillLst.DateSabt))
                LvItems.SubItems.Add(svitemFillLst.Cashier.FN_LN)
                LvItems.SubItems.Add(svitemFillLst.Persons.FN_LN)
                LvItems.SubItems.Add(svitemFillLst.MoameleType)
                LvItems.SubItems.Add(CStr(svitemFillLst.PriceDaryafti))
                LvItems.SubItems.Add(svitemFillLst.Description)
                LvItems.SubItems.Add(svitemFillLst.Persons.TelNumber1)
                LvItems.SubItems.Add(svitemFillLst.Persons.TelNumber2)
                LvItems.SubItems.Add(svitemFillLst.Persons.Mobil)
                LvItems.SubItems.Add(svitemFillLst.Persons.FaxNumber)
                LvItems.SubItems.Add(svitemFillLst.Persons.Address)
                ' Editors stored as DBNull show as an empty cell.
                If svitemFillLst.UserEditor IsNot DBNull.Value Then
                    LvItems.SubItems.Add(svitemFillLst.UserEditor)
                Else
                    LvItems.SubItems.Add("")
                End If
                LvItems.StateImageIndex = 0 '''''''''''''''نوع عملكردهاي لازم با اين قسمت حذف و اضافه و ويرايش و غيره
                ' DelData later reads Id and DateSabt from this Tag through late binding, so the
                ' Tag must stay a PublicDaryaftKomisiyounSaveItem.
                LvItems.Tag = svitemFillLst
                LvItems.BackColor = DesignClass.DefaultBackColorForListViewItem
                LvItems.ForeColor = DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(LvItems)
                ' Only the first row whose Id equals GetSetSV.Id is selected.
                If Not GetSetSV Is Nothing And DataSetFound = False Then
                    If GetSetSV.Id = svitemFillLst.Id Then
                        LvItems.Selected = True
                        DataSetFound = True
                    End If
                End If
            Next
            ' When no row matched GetSetSV, the first row is selected so the list is never left
            ' without a selection while it has items.
            If DataSetFound = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            ' When ds is Nothing, FillDs has already shown its error, so the exception from
            ' reading ds.Tables stays silent.
            If ds IsNot Nothing Then DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the search condition and lists the whole fiscal year again.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch)
    End Sub


    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' The new-entry form receives the user, the fiscal year and LVData itself.
        Dim Frm As New FrmNewDaryaftKomisiyoun
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Also bound to BtnCancle, so that button returns the current selection through Tag too,
    ''' whether or not picker mode is on.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' The list is refreshed with the current filter even when the user declines, so it always
        ' reflects the database afterwards.
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(GetSetStrSearch)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim FrmS As New WinSearchCreator.FrmSearchCreator
        ' The search builder is given the column mappings stored in the column Tags by
        ' CreateColumn. It returns its condition as a string in its Tag.
        FrmS.GetSetListColumn_PublicDataTypeForColumn = New LoadClass.FillClass().FillArrByLstColumn(LVData)
        FrmS.ShowDialog()
        ' A Tag of Nothing means no condition was built, and the previous filter stays in effect.
        If FrmS.Tag IsNot Nothing Then
            GetSetStrSearch = CStr(FrmS.Tag)
            RefreshData(GetSetStrSearch)
        End If
    End Sub


    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim frm As New DynamicReport.FrmReportSelectData
        frm.GetSetUserName = GetSetUserName
        frm.GetSetMenuName = GetSetMenuName
        ' The report form takes the rows and layout from LVData as currently filled.
        frm.SetGetDataListStyle = LVData
        frm.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub


    ''' <summary>
    ''' Deletes every selected row whose date falls after the finalization date. Failures are
    ''' collected into a single error message; each row that is too old gets its own information
    ''' message.
    ''' </summary>
    Public Sub DelData()
        Dim CanDelete As String
        Dim msgResult As String = ""
        Dim msgDescription As String = ""
        For contin As Integer = 0 To LVData.SelectedItems.Count - 1
            ' The finalization date is fetched again for every selected row. If the lookup fails,
            ' CanDelete keeps its previous value.
            Dim ResultBack As PublicResultBackProfessional = New FindItem().FindUserEditorForDateGhati(ConnStr)
            If ResultBack.Result = True And ResultBack.ResultError = False Then
                CanDelete = ResultBack.Obj.DateGhati
            End If
            ' A string comparison. A row is deleted only if its GetshamsiHistory date sorts
            ' strictly after DateGhati, so both must be in the same fixed-width format for the
            ' ordering to be right.
            If CanDelete < New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems(contin).Tag.DateSabt) Then
                Dim RB As PublicResultBack = ExcuteDelData(LVData.SelectedItems(contin).Tag.Id)
                If RB.Result = False Then
                    ' Rows are named by their displayed row number, the zero-padded Text of the
                    ' item, not by the document Id.
                    msgResult = msgResult & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(contin).Text & " وجود ندارد." & Chr(13) & Chr(10)
                    msgDescription = msgDescription & "رديف " & LVData.SelectedItems(contin).Text & " :" & RB.Description & Chr(13) & Chr(10)
                End If
            Else
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & CanDelete & "قطعي شده اند.")
            End If
        Next
        ' All failures are reported in one dialog, with a summary line per row and the matching
        ' detail lines.
        If msgResult <> "" Then
            DialogDescription.Show.ErrorMsgBox(msgDescription, True, msgResult)
        End If
    End Sub

    ''' <summary>
    ''' Deletes one record through the DeleteDaryaftKomisiyoun procedure, but only when
    ''' ActiveUserEditor permits it. Failures come back as Result False instead of exceptions.
    ''' </summary>
    Public Function ExcuteDelData(ByVal IdSanad As Decimal) As PublicResultBack
        Dim ResultBack As New PublicResultBack
        Dim ComScript As New SqlCommand
        Dim ConnScript As New SqlConnection
        Try
            ' The editor check comes first, so records held by another user are never sent to the
            ' procedure.
            If ActiveUserEditor(IdSanad, GetSetUserName) Then
                ConnScript.ConnectionString = ConnStr
                ComScript.CommandType = CommandType.StoredProcedure
                ComScript.Connection = ConnScript
                ComScript.CommandText = "DeleteDaryaftKomisiyoun"
                ComScript.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                ComScript.Parameters("@IdSanad").Value = IdSanad
                ConnScript.Open()
                ComScript.ExecuteNonQuery()
                ConnScript.Close()
                ResultBack.Result = True
            Else
                ' A refusal by the editor check leaves Description empty, so DelData's detail line
                ' shows only the row number.
                ResultBack.Result = False
            End If
        Catch ex As Exception
            ' Also catches exceptions rethrown by ActiveUserEditor, such as a record that is no
            ' longer inside the year range.
            ResultBack.Description = ex.Message
            ResultBack.Result = False
        Finally
            If ConnScript.State = ConnectionState.Open Then
                ConnScript.Close()
            End If
        End Try
        Return ResultBack
    End Function

    ''' <summary>
    ''' Reloads the record by Id through FillDs, which also applies the fiscal-year range, and
    ''' allows the change when it has no editor or the editor equals UserName after trimming. A
    ''' missing row makes Rows(0) throw, and the exception is rethrown.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim ds As New DataSet
            ds = FillDs(" Id='" & Id & "' ")
            Svitem.Id = ds.Tables(1).Rows(0)("Id")
            If IsDBNull(ds.Tables(1).Rows(0)("UserEditor")) Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = ds.Tables(1).Rows(0)("UserEditor")
            End If
            ' A null UserEditor means anyone may delete the record. A set UserEditor must match
            ' the current user, ignoring surrounding spaces.
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When True, the context menu keeps the add and delete items disabled regardless of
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

    ''' <summary>
    ''' Enables the menu items each time the menu opens. In read-only mode, add and delete are
    ''' disabled. Otherwise the permission loader decides them for GetSetUserName and
    ''' GetSetMenuName, and delete is considered only while rows are selected.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
        Else
            Dim MainFrmPermissions As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ' Delete is enabled first, so the permission loader can still turn it off for this
                ' user.
                MainFrmPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem4, Nothing)
            Else
                MainFrmPermissions.LoadOneUserPermissionsForContextMenuStrip(GetSetUserName, GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                ToolStripMenuItem4.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recreates the columns in the order FillLst fills its SubItems. Each Tag maps a column to a
    ''' view column name and a data type for the search and report forms. Saved widths are applied
    ''' at the end.
    ''' </summary>
    Private Sub CreateColumn()
        Try

            LVData.Columns.Clear()
            ' The row-number column has no Tag because it does not come from the view.
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing

            LVData.Columns.Add("0_1", "شماره سند", 100)
            Dim c0_1 As New PublicDataTypeForColumn
            c0_1.ColumnName = "Id"
            c0_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.AdadType
            LVData.Columns("0_1").Tag = c0_1


            LVData.Columns.Add("4", "تاريخ دريافت", 170)
            Dim c4 As New PublicDataTypeForColumn
            c4.ColumnName = "SanadDate"
            c4.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.DateTime
            LVData.Columns("4").Tag = c4

            LVData.Columns.Add("1", "صندوقدار", 100)
            Dim c1 As New PublicDataTypeForColumn
            c1.ColumnName = "Cashier"
            c1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StrType
            LVData.Columns("1").Tag = c1

            LVData.Columns.Add("2", "شخص پرداخت كننده", 150)
            Dim c2 As New PublicDataTypeForColumn
            c2.ColumnName = "Persons"
            c2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StrType
            LVData.Columns("2").Tag = c2

            ' This column shows MoameleType, which FillLst derives in code, so it has no view
            ' column to map.
            LVData.Columns.Add("3", "نام معامله", 150)

            LVData.Columns.Add("5", "مبلغ دريافتي", 100)
            Dim c5 As New PublicDataTypeForColumn
            c5.ColumnName = "Bestankar"
            c5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.AdadType
            LVData.Columns("5").Tag = c5

            LVData.Columns.Add("6", "توضيحات", 100)
            Dim c6 As New PublicDataTypeForColumn
            c6.ColumnName = "Description"
            c6.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StrType
            LVData.Columns("6").Tag = c6

            LVData.Columns.Add("19", "تلفن1 پرداخت كننده", 120)
            Dim c19 As New PublicDataTypeForColumn
            c19.ColumnName = "TelNumber1"
            c19.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StrType
            LVData.Columns("19").Tag = c19

            LVData.Columns.Add("20", "تلفن2 پرداخت كننده", 120)
            Dim C20 As New PublicDataTypeForColumn
            C20.ColumnName = "TelNumber2"
            C20.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StrType
            LVData.Columns("20").Tag = C20

            LVData.Columns.Add("21", "موبايل پرداخت كننده", 120)
            Dim c21 As New PublicDataTypeForColumn
            c21.ColumnName = "Mobil"
            c21.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StrType
            LVData.Columns("21").Tag = c21

            LVData.Columns.Add("22", "فاكس پرداخت كننده", 100)
            Dim c22 As New PublicDataTypeForColumn
            c22.ColumnName = "FaxNumber"
            c22.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StrType
            LVData.Columns("22").Tag = c22

            LVData.Columns.Add("23", "آدرس پرداخت كننده", 250)
            Dim c23 As New PublicDataTypeForColumn
            c23.ColumnName = "Address"
            c23.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StrType
            LVData.Columns("23").Tag = c23

            LVData.Columns.Add("29", "ويرايش گر", 100)
            Dim c29 As New PublicDataTypeForColumn
            c29.ColumnName = "UserEditor"
            c29.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.StrType
            LVData.Columns("29").Tag = c29

            ' Applies widths saved by the FormClosing handler after all columns exist.
            DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the single quick-search window, built with the connection, the current filter and the
    ''' list columns. If showing the kept window throws, a new one is built with the same settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.GetSetSearchAndRefresh
            FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.SearchByColumn
            FrmQuickSearch.SetConnStr = ConnStr
            FrmQuickSearch.SetMyParentForm = Me
            FrmQuickSearch.ColumnNames = LVData.Columns
            FrmQuickSearch.DisplayText = Me.Text
            FrmQuickSearch.Show()
        Else
            ' A kept window that can no longer be shown lands in the catch and is replaced.
            Try
                FrmQuickSearch.Show()
                FrmQuickSearch.Focus()
            Catch ex As Exception
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.GetSetSearchAndRefresh
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.SearchByColumn
                FrmQuickSearch.GetSetStrSearchPlus = GetSetStrSearch
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Disposes the kept quick-search window if one was ever created.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If Not FrmQuickSearch Is Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

    Private Sub TSMReportDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            ' Opens the report designer on the rows in LVData. The window title becomes the report
            ' description, and no totals are added.
            Dim frm As New FrmManageDesignReport
            frm.GetSetParentObject = Me
            frm.TopMost = Me.TopMost
            frm.GozareshDesc1 = Me.Text
            frm.GozareshDesc2 = ""
            frm.GetSetUserName = GetSetUserName
            frm.GetSetParentObject = Me
            frm.GetSetLst = LVData
            frm.CreateSumOfValue = False
            frm.FormModel = FrmManageDesignReport.Model.DesignReport
            frm.ParentName = Me.Name
            frm.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try

        ' Runs whether or not the designer threw, so the cursor is always returned to default.
        Me.Cursor = Cursors.Default
    End Sub

End Class
