Option Explicit On
Public Class FrmDaryaftEjare
    ''' <summary>
    ''' Trimmed identifier for the Sal record. FillDs loads that record through LoadOneSal and uses
    ''' its StartDay and EndDay to bound SanadDate. The same value is handed on to the edit and new
    ''' forms.
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property
    ''' <summary>
    ''' Item whose Id FillLst tries to reselect after every reload. If no loaded row has that Id,
    ''' FillLst selects the first row instead.
    ''' </summary>
    Public Property GetSetSV() As RequireClass.SaveItem.PublicDaryaftEjareSaveItem
        Get
            Return SVDaryaftEjare
        End Get
        Set(ByVal Value As RequireClass.SaveItem.PublicDaryaftEjareSaveItem)
            SVDaryaftEjare = Value
        End Set
    End Property
    ''' <summary>
    ''' User-built filter that FillDs places first in the WHERE clause, in its own parentheses. It
    ''' is set by the search creator and cleared by ToolStripMenuItem1.
    ''' </summary>
    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal Value As String)
            StrSearch = Value
        End Set
    End Property
    ''' <summary>
    ''' Second filter that FillDs ANDs with StrSearch and the date range. It is also passed to the
    ''' quick search form as its extra predicate.
    ''' </summary>
    Public Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal Value As String)
            StrSearch2 = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, pressing Enter or double-clicking the list closes the form and hands back the
    ''' selection in Tag, so the form can act as a picker.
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
    ''' Only Enter reacts, and only in picker mode. Tag receives the live SelectedItems collection,
    ''' or Nothing when no row is selected, for the caller to read after the form closes.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter = True Then
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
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
    ''' Same picker behaviour as the Enter key: the selection, or Nothing, goes into Tag before
    ''' closing.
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


#Region "Define Variable"
    Private ConnStr As String = ""
    Private StrSearch As String = ""
    ''' <summary>
    ''' Default predicate text built from one entry of ArrOfOperationSoftWare. FillDs inserts it
    ''' verbatim inside parentheses, so it must stay a complete SQL condition.
    ''' </summary>
    Private StrSearch2 As String = "IdOperation= '" & RequireClass.OperationSoftWare.ArrOfOperationSoftWare(8).Id & "' "
    ''' <summary>
    ''' Scratch item filled by ActiveUserEditor. The edit handler reads its UserEditor to name
    ''' whoever currently holds the record.
    ''' </summary>
    Private Svitem As New RequireClass.SaveItem.PublicDaryaftEjareSaveItem
    Private SVDaryaftEjare As New RequireClass.SaveItem.PublicDaryaftEjareSaveItem
    Private NewSalId As String = ""
    Private DoubleClickOrEnter As Boolean = False
    Private UserName As String = ""
    Private MenuName As String = "MenuItem0342"
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Kept between calls so ShowFrmQuickSearch can reuse one quick search window instead of
    ''' opening a new one each time.
    ''' </summary>
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
#End Region

#Region "Properties"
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
#End Region

    ''' <summary>
    ''' Saves the list's column widths under the form's Name. CreateColumn restores them through
    ''' LoadWidthOFColumn on the next load.
    ''' </summary>
    Private Sub FrmSabteForooshMelk_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub

    ''' <summary>
    ''' The connection string must be read before RefreshData, since FillDs uses the ConnStr field.
    ''' Columns are created before LoadState and before FillLst adds sub-items that depend on the
    ''' column order.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequireClass.OtherClass.CallHelp(sender, Me, "دريافت اجاره از مستاجر")
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        Call RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        Call Me.RefreshData(ConnStr, Me.GetSetStrSearch, Me.GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' Chains FillDs into FillLst. When FillDs returns Nothing, FillLst fails on ds.Tables, returns
    ''' False and shows no second message, because FillDs has already reported the problem.
    ''' </summary>
    Public Function RefreshData(ByVal ConnStr As String, ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst(FillDs(StrSearch, StrSearch2))
    End Function
    ''' <summary>
    ''' Loads the Sal record first. If that fails, it reports and returns Nothing without querying.
    ''' Otherwise it ANDs up to three parenthesised conditions: StrSe, then StrSe2, then the
    ''' SanadDate range. For example, StrSe empty and StrSe2 "IdOperation='x'" gives "where
    ''' (IdOperation='x') And ( SanadDate &gt;= ... )".
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String) As DataSet
        Dim ds As New DataSet
        Dim Dt As New DataTable
        Dim Da As New SqlClient.SqlDataAdapter
        Dim Sqlcom As New SqlClient.SqlCommand
        Dim Con As New SqlClient.SqlConnection
        Try
            Con.ConnectionString = ConnStr
            Dim StrSearh As String = ""
            Dim SVSal As New RequireClass.SaveItem.PublicSalSaveItem
            Dim rsltSal As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(Me.GetSetNewSalId, ConnStr)
            If rsltSal.Result = True And rsltSal.ResultError = False Then
                SVSal = CType(rsltSal.Obj, RequireClass.SaveItem.PublicSalSaveItem)
                ' StartDay and EndDay are converted with miladi, and both bounds are inclusive, so
                ' rows dated on either boundary day are kept.
                StrSearh = " SanadDate >= '" & New RequireClass.ClassDateTime().miladi(SVSal.StartDay) & "' And SanadDate <='" & New RequireClass.ClassDateTime().miladi(SVSal.EndDay) & "'"
                If StrSe = "" Then
                    If StrSe2 = "" Then
                        Sqlcom.CommandText = "Select * from VIEW_DaryaftEjare Where (" & StrSearh & ") "
                    Else
                        Sqlcom.CommandText = "Select * from VIEW_DaryaftEjare where (" & StrSe2 & ") And (" & StrSearh & ") "
                    End If
                Else
                    If StrSe2 = "" Then
                        Sqlcom.CommandText = "Select * from VIEW_DaryaftEjare Where (" & StrSe & ") And (" & StrSearh & ") "
                    Else
                        Sqlcom.CommandText = "Select * from VIEW_DaryaftEjare Where( " & StrSe & ") And (" & StrSe2 & ") And (" & StrSearh & ") "
                    End If
                End If
                ' The empty Dt is added first, and Fill puts the query rows into a new table after
                ' it. That is why FillLst and ActiveUserEditor read Tables(1), not Tables(0).
                ds.Tables.Add(Dt)
                Da.SelectCommand = Sqlcom
                Sqlcom.Connection = Con
                Con.Open()
                Da.Fill(ds)
                ' The connection is closed here on success. The Finally block closes it only if an
                ' exception left it open.
                Con.Close()
                Return ds
            Else
                Call DialogDescription.Show.ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
                Return Nothing
            End If
        Catch ex As Exception
            Call DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            If Con.State = ConnectionState.Open Then
                Con.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the whole list from Tables(1). Each row becomes a PublicDaryaftEjareSaveItem kept
    ''' in the item's Tag, so the edit and delete handlers can read Id and DateSabt later. Any
    ''' exception during conversion stops the fill and returns False, leaving only the items added
    ''' so far.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim rowSelected As Boolean = False
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim Sv As New RequireClass.SaveItem.PublicDaryaftEjareSaveItem
                Sv.Id = CDec(ds.Tables(1).Rows(i)("Id"))
                Sv.Cashier.Id = CDec(ds.Tables(1).Rows(i)("IdCashier"))
                Sv.Cashier.FN_LN = CStr(ds.Tables(1).Rows(i)("Cashier"))
                Sv.Mostajer.Id = CDec(ds.Tables(1).Rows(i)("IdPersonKharidarMoein"))
                Sv.Mostajer.FN_LN = CStr(ds.Tables(1).Rows(i)("Mostajer"))
                Sv.Mostajer.TelNumber1 = CStr(ds.Tables(1).Rows(i)("TelNumber1Mostajer"))
                Sv.Mostajer.TelNumber2 = CStr(ds.Tables(1).Rows(i)("TelNumber2Mostajer"))
                Sv.Mostajer.FaxNumber = CStr(ds.Tables(1).Rows(i)("FaxNumberMostajer"))
                Sv.Mostajer.Mobil = CStr(ds.Tables(1).Rows(i)("MobilMostajer"))
                Sv.Mostajer.Address = CStr(ds.Tables(1).Rows(i)("AddressMostajer"))
                ' Builds the combined phone text. If TelNumber1 is empty, TelNumber2 is used, even
                ' when it is empty too. If only TelNumber2 is empty, TelNumber1 is used. With both
                ' filled, "111" and "222" become "111,222". TelMostajer is stored on the item but
                ' not shown as a column.
                If Sv.Mostajer.TelNumber1 = "" Then
                    Sv.TelMostajer = Sv.Mostajer.TelNumber2
                ElseIf Sv.Mostajer.TelNumber2 = "" Then
                    Sv.TelMostajer = Sv.Mostajer.TelNumber1
                ElseIf Sv.Mostajer.TelNumber1 <> "" And Sv.Mostajer.TelNumber2 <> "" Then
                    Sv.TelMostajer = Sv.Mostajer.TelNumber1 & "," & Sv.Mostajer.TelNumber2
                End If
                Sv.Malek.Id = CDec(ds.Tables(1).Rows(i)("IdPersonForoshandeMoein"))
                Sv.Malek.FN_LN = CStr(ds.Tables(1).Rows(i)("Malek"))
                Sv.Malek.TelNumber1 = CStr(ds.Tables(1).Rows(i)("TelNumber1Malek"))
                Sv.Malek.TelNumber2 = CStr(ds.Tables(1).Rows(i)("TelNumber2Malek"))
                Sv.Malek.FaxNumber = CStr(ds.Tables(1).Rows(i)("FaxNumberMalek"))
                Sv.Malek.Mobil = CStr(ds.Tables(1).Rows(i)("MobilMalek"))
                Sv.Malek.Address = CStr(ds.Tables(1).Rows(i)("AddressMalek"))
                ' Same phone rule for the Malek side, producing TelMalek.
                If Sv.Malek.TelNumber1 = "" Then
                    Sv.TelMalek = Sv.Malek.TelNumber2
                ElseIf Sv.Malek.TelNumber2 = "" Then
                    Sv.TelMalek = Sv.Malek.TelNumber1
                ElseIf Sv.Malek.TelNumber1 <> "" And Sv.Malek.TelNumber2 <> "" Then
                    Sv.TelMalek = Sv.Malek.TelNumber1 & "," & Sv.Malek.TelNumber2
                End If
                Sv.PriceDaryafti = CDec(ds.Tables(1).Rows(i)("Bedehkar"))
                Sv.DateSabt = CDate(ds.Tables(1).Rows(i)("SanadDate"))
                Sv.Description = CStr(ds.Tables(1).Rows(i)("Description"))
                ' DBNull is kept as DBNull, not turned into text, so the IsNot DBNull.Value test
                ' below can show an empty cell for records nobody is editing.
                If IsDBNull(ds.Tables(1).Rows(i)("UserEditor")) Then
                    Sv.UserEditor = DBNull.Value
                Else
                    Sv.UserEditor = ds.Tables(1).Rows(i)("UserEditor")
                End If
                Dim Lvi As New ListViewItem
                ' The row number is zero-padded to the digit count of the total. With 120 rows the
                ' format is "{0:D3}", so the first row reads "001".
                Lvi.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", i + 1)
                ' Sub-items are added in the same order as the columns made in CreateColumn.
                ' Changing one order without the other shifts every later column.
                Lvi.SubItems.Add(CStr(Sv.Id))
                Lvi.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(Sv.DateSabt))
                Lvi.SubItems.Add(Sv.Cashier.FN_LN)
                Lvi.SubItems.Add(Sv.Mostajer.FN_LN)
                Lvi.SubItems.Add(Sv.Malek.FN_LN)
                Lvi.SubItems.Add(CStr(Sv.PriceDaryafti))
                Lvi.SubItems.Add(Sv.Description)
                Lvi.SubItems.Add(Sv.Mostajer.TelNumber1)
                Lvi.SubItems.Add(Sv.Mostajer.TelNumber2)
                Lvi.SubItems.Add(Sv.Mostajer.Mobil)
                Lvi.SubItems.Add(Sv.Mostajer.FaxNumber)
                Lvi.SubItems.Add(Sv.Mostajer.Address)
                Lvi.SubItems.Add(Sv.Malek.TelNumber1)
                Lvi.SubItems.Add(Sv.Malek.TelNumber2)
                Lvi.SubItems.Add(Sv.Malek.Mobil)
                Lvi.SubItems.Add(Sv.Malek.FaxNumber)
                Lvi.SubItems.Add(Sv.Malek.Address)
                If Sv.UserEditor IsNot DBNull.Value Then
                    Lvi.SubItems.Add(Sv.UserEditor)
                Else
                    Lvi.SubItems.Add("")
                End If
                Lvi.StateImageIndex = 0
                Lvi.Tag = Sv
                Lvi.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                Lvi.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(Lvi)
                ' Selects only the first row whose Id matches GetSetSV. rowSelected stops further
                ' matches from being selected too.
                If Me.GetSetSV IsNot Nothing And rowSelected = False Then
                    If Me.GetSetSV.Id = Sv.Id Then
                        Lvi.Selected = True
                        rowSelected = True
                    End If
                End If
            Next
            ' When no row matched GetSetSV, the first row is selected so the list is never left
            ' without a selection while it has items.
            If rowSelected = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            ' When ds is Nothing, FillDs has already shown its own error, so the message is
            ' skipped to avoid reporting the same failure twice.
            If ds IsNot Nothing Then DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Drops only the user filter. StrSearch2 and the Sal date range still restrict the reload.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Me.GetSetStrSearch = ""
        Call RefreshData(ConnStr, Me.GetSetStrSearch, Me.GetSetStrSearch2)
    End Sub
    ''' <summary>
    ''' Handles each selected row in turn. The row's shamsi DateSabt must be greater, as text, than
    ''' the DateGhati returned by FindUserEditorForDateGhati. The record must also have no entry
    ''' found by FindInSanadForDaryaft_PardakhtEjare, and ActiveUserEditor must allow the current
    ''' user. Only then does the edit dialog open.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            ' A fresh edit form is made per row. It receives the row's ListViewItem and its Tag
            ' item, along with the user name and Sal id.
            Dim FrmEdit As New FrmEditDaryaftEjare
            FrmEdit.GetSetUserName = Me.GetSetUserName
            FrmEdit.GetSetRadif = LVData.SelectedItems(i).Text
            FrmEdit.GetSetProperties = CType(LVData.SelectedItems(i).Tag, RequireClass.SaveItem.PublicDaryaftEjareSaveItem)
            FrmEdit.GetSetNewSalId = Me.GetSetNewSalId
            FrmEdit.GetSetItem = LVData.SelectedItems(i)
            Dim DateGhati As String
            Dim rsltGhati As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr)
            If rsltGhati.Result = True And rsltGhati.ResultError = False Then
                DateGhati = rsltGhati.Obj.DateGhati
            End If
            ' Tag is typed as Object, so DateSabt and Id are reached through late binding. The two
            ' dates are compared as strings, which relies on both having the same shamsi text
            ' format.
            If DateGhati < New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems(i).Tag.DateSabt) Then
                Dim findSanad As Boolean = New RequireClass.FindItem().FindInSanadForDaryaft_PardakhtEjare(ConnStr, CDec(LVData.SelectedItems(i).Tag.Id))
                If findSanad = True Then
                    Call DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(i).Text & "پرداخت اجاره صورت گرفته است و امكان ويرايش اطلاعات وجود ندارد.")
                Else
                    Try
                        ' ActiveUserEditor reloads the record and fills Svitem. When it returns
                        ' False, the message below names Svitem.UserEditor, the user who holds the
                        ' record.
                        If ActiveUserEditor(CStr(LVData.SelectedItems(i).Tag.Id), Me.GetSetUserName) = True Then
                            FrmEdit.ShowDialog()
                            FrmEdit.Dispose()
                        Else
                            Call DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems(i).Text & " توسط كاربر " & Svitem.UserEditor & " درحال ويرايش است ")
                        End If
                    Catch ex As Exception
                        Call DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام گرد آوري اطلاعات.")
                    End Try
                End If
            Else
                Call DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        Next
    End Sub
    ''' <summary>
    ''' The new-record form receives LVData itself, along with the user name and Sal id.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim Fnd As New FrmNewDaryaftEjare
        Fnd.GetSetUserName = Me.GetSetUserName
        Fnd.GetSetNewSalId = Me.GetSetNewSalId
        Fnd.GetSetLst = LVData
        Fnd.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared by the menu item and BtnCancle. Unlike the Enter and double-click handlers, it
    ''' returns the selection in Tag whether or not picker mode is on.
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
    ''' The list is reloaded whether or not the user confirmed, so it always reflects the database
    ''' after the dialog.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = System.Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        Call RefreshData(ConnStr, Me.GetSetStrSearch, Me.GetSetStrSearch2)
    End Sub

    ''' <summary>
    ''' The search creator builds its choices from the PublicDataTypeForColumn objects in the column
    ''' Tags. A non-Nothing Tag on return becomes StrSearch and triggers a reload.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim Fsc As New WinSearchCreator.FrmSearchCreator
        Fsc.GetSetListColumn_PublicDataTypeForColumn = New RequireClass.LoadClass.FillClass().FillArrByLstColumn(LVData)
        Fsc.ShowDialog()
        If Fsc.Tag IsNot Nothing Then
            Me.GetSetStrSearch = Fsc.Tag
            Call RefreshData(ConnStr, Me.GetSetStrSearch, Me.GetSetStrSearch2)
        End If
    End Sub

    ''' <summary>
    ''' The report form receives the list itself, with the user and menu names.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim myfrmReportSelectData As New DynamicReport.FrmReportSelectData
        myfrmReportSelectData.GetSetUserName = Me.GetSetUserName
        myfrmReportSelectData.GetSetMenuName = Me.GetSetMenuName
        myfrmReportSelectData.SetGetDataListStyle = Me.LVData
        myfrmReportSelectData.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ShowFrmQuickSearch()
    End Sub
    ''' <summary>
    ''' Applies the same DateGhati and FindInSanadForDaryaft_PardakhtEjare checks as editing, then
    ''' deletes each remaining row through ExcuteDelData. Failures are collected per row number and
    ''' shown together in one message after the loop. Blocked rows get their own info box straight
    ''' away.
    ''' </summary>
    Public Sub DelData()
        Dim ErrDescription As String = ""
        Dim myErr As String = ""
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim DateGhati As String
            Dim rsltGhati As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr)
            If rsltGhati.Result = True And rsltGhati.ResultError = False Then
                DateGhati = rsltGhati.Obj.DateGhati
            End If
            If DateGhati < New RequireClass.ClassDateTime().GetshamsiHistory(LVData.SelectedItems(i).Tag.DateSabt) Then
                Dim findSanad As Boolean = New RequireClass.FindItem().FindInSanadForDaryaft_PardakhtEjare(ConnStr, CDec(LVData.SelectedItems(i).Tag.Id))
                If findSanad = True Then
                    Call DialogDescription.Show.InfoMsgBox(" براي ركورد رديف " & LVData.SelectedItems(i).Text & "پرداخت اجاره صورت گرفته است و امكان حذف اطلاعات وجود ندارد.")
                Else
                    Dim rslt As RequireClass.ResultBack.PublicResultBack = Me.ExcuteDelData(CDec(LVData.SelectedItems(i).Tag.Id))
                    If rslt.Result = False Then
                        myErr = myErr & "امكان حذف اطلاعات موجود در رديف " & LVData.SelectedItems(i).Text & " وجود ندارد." & vbCrLf
                        ' A row refused because another user holds it comes back with Result False
                        ' and no Description, so its line here ends after the colon.
                        ErrDescription &= "رديف " & LVData.SelectedItems(i).Text & " :" & rslt.Description & vbCrLf
                    End If
                End If
            Else
                Call DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            End If
        Next
        If myErr <> "" Then
            Call DialogDescription.Show.ErrorMsgBox(ErrDescription, True, myErr)
        End If
    End Sub
    Public Function ExcuteDelData(ByVal IdSanad As Decimal) As RequireClass.ResultBack.PublicResultBack
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBack
        Dim mycom As New SqlClient.SqlCommand
        Dim myCon As New SqlClient.SqlConnection
        Try
            If ActiveUserEditor(CStr(IdSanad), Me.GetSetUserName) = True Then
                myCon.ConnectionString = ConnStr
                mycom.CommandType = CommandType.StoredProcedure
                mycom.Connection = myCon
                mycom.CommandText = "DeleteDaryaftEjare"
                mycom.Parameters.Add("@IdSanad", SqlDbType.Decimal)
                mycom.Parameters("@IdSanad").Value = IdSanad
                myCon.Open()
                mycom.ExecuteNonQuery()
                myCon.Close()
                ResultBack.Result = True
            Else
                ResultBack.Result = False
            End If
        Catch ex As Exception
            ResultBack.Description = ex.Message
            ResultBack.Result = False
        Finally
            ExcuteDelData = ResultBack
            If myCon.State = ConnectionState.Open Then
                myCon.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reloads the single record by Id through FillDs, passing an empty second filter. The Sal date
    ''' range therefore still applies. Returns True when UserEditor is DBNull or equals UserName
    ''' after trimming both. If no row comes back, Rows(0) throws and the exception is rethrown to
    ''' the caller.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Try
            Dim ds As New DataSet
            ds = FillDs(" Id='" & Id & "' ", "")
            Svitem.Id = CDec(ds.Tables(1).Rows(0)("Id"))
            If IsDBNull(ds.Tables(1).Rows(0)("UserEditor")) = True Then
                Svitem.UserEditor = DBNull.Value
            Else
                Svitem.UserEditor = ds.Tables(1).Rows(0)("UserEditor")
            End If
            If IsDBNull(Svitem.UserEditor) = True Then
                Return True
            ElseIf Trim(Svitem.UserEditor) = Trim(UserName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "Permission For Form"

    ''' <summary>
    ''' When True, the context menu keeps the add, edit and delete items disabled, whatever the
    ''' permissions.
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
    ''' Runs each time the menu opens. Read-only mode disables the three items. Otherwise, edit and
    ''' delete are enabled only with a selection and then passed to the permission loader with the
    ''' add item. Without a selection only the add item goes to the loader, and edit and delete are
    ''' disabled.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If Me.ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
        Else
            Dim mfrmPermission As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
            If LVData.SelectedItems.Count > 0 Then
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem3.Enabled = True
                mfrmPermission.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, Nothing, ToolStripMenuItem2, ToolStripMenuItem3, ToolStripMenuItem4)
            Else
                mfrmPermission.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, Nothing, ToolStripMenuItem2, Nothing, Nothing)
                ToolStripMenuItem4.Enabled = False
                ToolStripMenuItem3.Enabled = False
            End If
        End If
    End Sub
#End Region

#Region "Create Column"
    ''' <summary>
    ''' Column keys are fixed strings, not positions. Each Tag except the row-number column's holds
    ''' the view column name and data type, which the search creator and quick search read to build
    ''' conditions. Saved widths are applied last, after every column exists.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            ' The row-number column has no view column behind it, so its Tag is Nothing.
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing
            LVData.Columns.Add("0_1", "شماره سند", 100)
            Dim Dc0_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc0_1.ColumnName = "Id"
            Dc0_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("0_1").Tag = Dc0_1
            LVData.Columns.Add("7", "تاريخ دريافت", 100)
            Dim Dc7 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc7.ColumnName = "SanadDate"
            Dc7.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Date
            LVData.Columns("7").Tag = Dc7
            LVData.Columns.Add("1", "صندوقدار", 150)
            Dim Dc1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc1.ColumnName = "Cashier"
            Dc1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("1").Tag = Dc1
            LVData.Columns.Add("2", "مستاجر", 150)
            Dim Dc2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc2.ColumnName = "Mostajer"
            Dc2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("2").Tag = Dc2
            LVData.Columns.Add("5", "مالك", 100)
            Dim Dc5 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc5.ColumnName = "Malek"
            Dc5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("5").Tag = Dc5
            LVData.Columns.Add("10", "مبلغ دريافتي", 150)
            Dim Dc10 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc10.ColumnName = "Bedehkar"
            Dc10.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("10").Tag = Dc10
            LVData.Columns.Add("18", "توضيحات", 150)
            Dim Dc18 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc18.ColumnName = "Description"
            Dc18.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("18").Tag = Dc18
            LVData.Columns.Add("19", "تلفن1 مستاجر", 120)
            Dim Dc19 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc19.ColumnName = "TelNumber1Mostajer"
            Dc19.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("19").Tag = Dc19
            LVData.Columns.Add("20", "تلفن2 مستاجر", 120)
            Dim Dc20 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc20.ColumnName = "TelNumber2Mostajer"
            Dc20.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("20").Tag = Dc20
            LVData.Columns.Add("21", "موبايل مستاجر", 120)
            Dim Dc21 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc21.ColumnName = "MobilMostajer"
            Dc21.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("21").Tag = Dc21
            LVData.Columns.Add("22", "فاكس مستاجر", 100)
            Dim Dc22 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc22.ColumnName = "FaxNumberMostajer"
            Dc22.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("22").Tag = Dc22
            LVData.Columns.Add("23", "آدرس مستاجر", 250)
            Dim Dc23 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc23.ColumnName = "AddressMostajer"
            Dc23.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("23").Tag = Dc23
            LVData.Columns.Add("24", "تلفن1 مالك", 120)
            Dim Dc24 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc24.ColumnName = "TelNumber1Malek"
            Dc24.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("24").Tag = Dc24
            LVData.Columns.Add("25", "تلفن2 مالك", 120)
            Dim Dc25 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc25.ColumnName = "TelNumber2Malek"
            Dc25.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("25").Tag = Dc25
            LVData.Columns.Add("26", "موبايل مالك", 120)
            Dim Dc26 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc26.ColumnName = "MobilMalek"
            Dc26.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("26").Tag = Dc26
            LVData.Columns.Add("27", "فاكس مالك", 100)
            Dim Dc27 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc27.ColumnName = "FaxNumberMalek"
            Dc27.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("27").Tag = Dc27
            LVData.Columns.Add("28", "آدرس مالك", 250)
            Dim Dc28 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc28.ColumnName = "AddressMalek"
            Dc28.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("28").Tag = Dc28
            ' The last column shows UserEditor. FillLst fills it with an empty string when no one
            ' is editing the record.
            LVData.Columns.Add("29", "ويرايش گر", 100)
            Dim Dc29 As New RequireClass.SaveItem.PublicDataTypeForColumn
            Dc29.ColumnName = "UserEditor"
            Dc29.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Str
            LVData.Columns("29").Tag = Dc29
            Call RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            Call DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
#End Region

#Region "Quick Search"
    ''' <summary>
    ''' Creates the quick search window on first use and configures it with StrSearch2, the
    ''' connection, this form and the list columns. Later calls reuse it. If showing the kept
    ''' instance throws, for example after it was disposed, a new one is built with the same
    ''' settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SearchOnOneColumn
            FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.OnOneColumn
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
                FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
                FrmQuickSearch.SetConnStr = ConnStr
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SearchOnOneColumn
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.OnOneColumn
                FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
                FrmQuickSearch.SetMyParentForm = Me
                FrmQuickSearch.ColumnNames = LVData.Columns
                FrmQuickSearch.DisplayText = Me.Text
                FrmQuickSearch.Show()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Disposes the window but leaves the field set. A later ShowFrmQuickSearch then reaches its
    ''' catch path and rebuilds the window.
    ''' </summary>
    Private Sub DisposeFrmQuickSearch()
        If FrmQuickSearch IsNot Nothing Then
            FrmQuickSearch.Dispose()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Opens the report designer on this list, with no sum row, tagged with this form's Name and
    ''' Text. Errors are shown rather than thrown.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim frm As New FrmManageDesignReport
            frm.GetSetParentObject = Me
            frm.TopMost = Me.TopMost
            frm.GozareshDesc1 = Me.Text
            frm.GozareshDesc2 = ""
            frm.GetSetUserName = Me.GetSetUserName
            frm.GetSetParentObject = Me
            frm.GetSetLst = Me.LVData
            frm.CreateSumOfValue = False
            frm.FormModel = FrmManageDesignReport.Model.InputData
            frm.ParentName = Me.Name
            frm.ShowDialog()
        Catch ex As Exception
            Call DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' Reset after the dialog closes or fails, so the cursor returns to the default either way.
        Me.Cursor = Cursors.Default
    End Sub

End Class
