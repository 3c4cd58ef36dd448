''' <summary>
''' Lists loan-sale rows read from the VIEW_Vam view in a ListView and runs add, edit, copy, delete,
''' search and report actions on them through other forms and stored procedures. Load reads the
''' connection string, builds the columns and fills the list; RefreshData always goes through FillDs
''' and then FillLst, and each item's Tag holds the PublicVamSaveItem built from its row. A per-row
''' edit lock lives in the UserEditor column: ActiveUserEditor re-reads a row and allows the action
''' only when the column is null or holds the current user, and when Sho is set, Load claims
''' GetSetSV's row and FormClosing releases it. In picking mode the selection goes back to the
''' caller through Me.Tag when the form closes. Callers must set the properties before showing the
''' form, because Load reads them.
''' </summary>
Public Class FrmForoshVam
#Region "Varible Declaration"
    ''' <summary>
    ''' Set only in Load, so every database method here depends on Load having run first.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' When True, Load writes the current user into UserEditor for GetSetSV.Id, and FormClosing
    ''' writes DBNull back.
    ''' </summary>
    Dim Sho As Boolean = False
    ''' <summary>
    ''' The user's own filter, taken from the search creator form. FillDs joins it with StrSearch2
    ''' using And.
    ''' </summary>
    Dim StrSearch As String = ""
    ''' <summary>
    ''' An extra condition that FillDs joins to the combined filter using OR.
    ''' </summary>
    Dim StrSearchId As String = ""
    ''' <summary>
    ''' A base filter that stays in force on refresh, even when the user's search is cleared.
    ''' </summary>
    Dim StrSearch2 As String = "IdSaleStatus=1"
    ''' <summary>
    ''' A scratch item that each ActiveUserEditor call overwrites. The "being edited by" messages
    ''' read its UserEditor right after a refused check.
    ''' </summary>
    Dim Svitem As New RequireClass.SaveItem.PublicVamSaveItem
    ''' <summary>
    ''' The record that FillLst selects after a refresh. UpdateUserEditorForVam locks and unlocks
    ''' this record's Id.
    ''' </summary>
    Dim SVVam As New RequireClass.SaveItem.PublicVamSaveItem
    ''' <summary>
    ''' Picking mode. When False, Enter and double-click on the list do nothing.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Dim UserName As String = ""
    ''' <summary>
    ''' The key used for the permission lookup in the context menu and for report selection.
    ''' </summary>
    Dim MenuName As String = "MenuItem0212"
#End Region
#Region "Public Properties"
    Public Property GetSetSV() As RequireClass.SaveItem.PublicVamSaveItem
        Get
            Return SVVam
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicVamSaveItem)
            SVVam = value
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
    Public Property GetSetStrSearch2() As String
        Get
            Return StrSearch2
        End Get
        Set(ByVal value As String)
            StrSearch2 = value
        End Set
    End Property

    Public Property GetSetShow() As Boolean
        Get
            Return Sho
        End Get
        Set(ByVal value As Boolean)
            Sho = value
        End Set
    End Property
    Public Property GetSetStrSearchId() As String
        Get
            Return StrSearchId
        End Get
        Set(ByVal value As String)
            StrSearchId = value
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
    ''' In picking mode, Enter stores the selected items in Tag, or Nothing when no row is selected,
    ''' and closes the form so the caller can read the choice.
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
    ''' Mouse counterpart of the Enter handler, with the same Tag and close behaviour.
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
        Set(ByVal value As String)
            ' Trimmed so the permission and report lookups get the name without surrounding
            ' spaces.
            MenuName = Trim(value)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Trimmed, which also matters for the lock check: ActiveUserEditor compares trimmed
            ' names.
            UserName = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Passed unchanged to the new and edit forms. It is not read anywhere else here.
    ''' </summary>
    Dim NewSalId As String = "1386"
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
#End Region
#Region "Form Behavior Events"
    ''' <summary>
    ''' The order matters. The connection string must exist before any query, and the columns must
    ''' exist before LoadState runs and before FillLst adds subitems in column order. The lock is
    ''' taken last, after the list is loaded.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers the help topic for this form, using the sender and a caption string.
        RequireClass.OtherClass.CallHelp(sender, Me, "مديريت فروش وام")
        Dim conf As New WinAppXml.ProjectSecurity.ConfigConnection
        ConnStr = conf.GetSettings().AppSettings.ConnectionString.Value
        CreateColumn()
        RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        RefreshData(Me.GetSetStrSearch, Me.GetSetStrSearch2)
        If Sho = True Then
            UpdateUserEditorForVam(GetSetSV.Id, GetSetUserName)
        End If
    End Sub
    Private Function UpdateUserEditorForVam(ByVal Id As String, ByVal UserEditor As Object) As Object
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnn As New SqlClient.SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cnn.Open()
            Cmd.CommandText = "UpdateUserEditorForVam"
            ' @Id is declared Decimal but receives a trimmed string. ADO.NET converts it when the
            ' command runs.
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            Cmd.Parameters("@Id").Value = Trim(CStr(GetSetSV.Id))
            ' Receives the user name to claim the row, or DBNull to release it.
            Cmd.Parameters("@UserEditor").Value = UserEditor
            Cmd.ExecuteNonQuery()
            Cnn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Closes the connection only when an exception left it open after Open.
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Releases the lock taken in Load, then saves the column widths under the form name, which is
    ''' the key LoadWidthOFColumn reads in CreateColumn.
    ''' </summary>
    Private Sub FrmForoshVam_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Sho = True Then
            UpdateUserEditorForVam(GetSetSV.Id, System.DBNull.Value)
        End If
        RequireClass.DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Returns False when FillDs fails. In that case FillDs returns Nothing, FillLst clears the
    ''' list, throws on ds.Tables and catches the error, so the list is left empty.
    ''' </summary>
    Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
        Return FillLst(FillDs(StrSearch, StrSearch2, Me.GetSetStrSearchId))
    End Function
    ''' <summary>
    ''' Builds the filter text and loads the matching rows of VIEW_Vam. The two filters are joined
    ''' with And, and that result is joined with the id filter using OR.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String, ByVal StrSe2 As String, ByVal StrSeId As String) As DataSet
        Dim Ds As New DataSet()
        Dim Dt As New DataTable()
        Dim Da As New SqlClient.SqlDataAdapter()
        Dim Cmd As New SqlClient.SqlCommand()
        Dim Cnn As New SqlClient.SqlConnection()
        Try
            Cnn.ConnectionString = ConnStr


            Dim temp As String = RequireClass.OtherClass.JoinStrQueryToghether(StrSe, StrSe2, "And")
            Dim tempWhere As String = RequireClass.OtherClass.JoinStrQueryToghether(temp, StrSeId, "OR")
            ' When the joined text is empty, no Where clause is added and every row of the view is
            ' loaded.
            If tempWhere <> "" Then
                tempWhere = " Where  " & tempWhere & ""
            End If

            Dim MyQ As String = "Select * from VIEW_Vam " & tempWhere & ""
            Cmd.CommandText = MyQ

            ' The empty table added here takes index 0. Fill then puts the query result in a new
            ' table after it, which is why every reader in this form uses Tables(1).
            Ds.Tables.Add(Dt)
            Da.SelectCommand = Cmd
            Cmd.Connection = Cnn
            Cnn.Open()
            Da.Fill(Ds)
            Cnn.Close()

            Return Ds
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            ' On failure the caller gets Nothing, and its own Try handles the exception that
            ' follows.
            Return Nothing
        Finally

            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the list from Tables(1): one PublicVamSaveItem and one ListViewItem per row.
    ''' Afterwards it selects the row matching GetSetSV.Id, or else the first row.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim BlnSelected As Boolean = False
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1

                Dim SV As New RequireClass.SaveItem.PublicVamSaveItem

                ' Except for UserEditor, no column is null-checked. A DBNull in any of them makes
                ' CType throw, which ends the loop, keeps the rows added so far and returns False.
                SV.Id = CType(ds.Tables(1).Rows(i).Item("Id"), Decimal)
                SV.Persons.Id = CType(ds.Tables(1).Rows(i).Item("IdPersons"), Decimal)
                SV.Persons.Name = CType(ds.Tables(1).Rows(i).Item("NPersons"), String)
                SV.Persons.Family = CType(ds.Tables(1).Rows(i).Item("FPersons"), String)
                SV.Persons.TelNumber1 = CType(ds.Tables(1).Rows(i).Item("Tel1Persons"), String)
                SV.Persons.TelNumber2 = CType(ds.Tables(1).Rows(i).Item("Tel2Persons"), String)
                SV.Persons.FaxNumber = CType(ds.Tables(1).Rows(i).Item("FaxPersons"), String)
                SV.Persons.Mobil = CType(ds.Tables(1).Rows(i).Item("MobilPersons"), String)
                SV.Persons.Address = CType(ds.Tables(1).Rows(i).Item("AddressPersons"), String)
                ' A full-name field built as Name, a space, then Family.
                SV.Persons.FN_LN = SV.Persons.Name & " " & SV.Persons.Family
                SV.PriceVam = CType(ds.Tables(1).Rows(i).Item("PriceVam"), Decimal)
                SV.PriceGhest = CType(ds.Tables(1).Rows(i).Item("PriceGhest"), Decimal)
                SV.NameTypeVam = CType(ds.Tables(1).Rows(i).Item("NameTypeVam"), String)
                SV.TypeVam = CType(ds.Tables(1).Rows(i).Item("TypeVam"), Decimal)
                SV.KolMahGhest = CType(ds.Tables(1).Rows(i).Item("KolMahGhest"), Decimal)
                SV.Shobe.Id = CType(ds.Tables(1).Rows(i).Item("IdShobe"), Decimal)
                SV.Shobe.Name = CType(ds.Tables(1).Rows(i).Item("Shobe"), String)
                SV.Description = CType(ds.Tables(1).Rows(i).Item("Description"), String)
                SV.DateOperation = CType(ds.Tables(1).Rows(i).Item("DateOperation"), Date)
                SV.PriceMin = CType(ds.Tables(1).Rows(i).Item("PriceMin"), Decimal)
                SV.PriceMax = CType(ds.Tables(1).Rows(i).Item("PriceMax"), Decimal)
                SV.SaleStatus.Id = CType(ds.Tables(1).Rows(i).Item("IdSaleStatus"), Decimal)
                SV.SaleStatus.Name = CType(ds.Tables(1).Rows(i).Item("SaleStatus"), String)

                If IsDBNull(ds.Tables(1).Rows(i).Item("UserEditor")) Then
                    SV.UserEditor = System.DBNull.Value
                Else
                    SV.UserEditor = ds.Tables(1).Rows(i).Item("UserEditor")
                End If
                ' The combined phone number, for example "111" and "" give "111", "" and "222"
                ' give "222", and both give "111,222". When both are empty, the first branch gives
                ' "". Tel is not shown in the list; the two numbers appear in their own columns.
                If SV.Persons.TelNumber1 = "" Then
                    SV.Tel = SV.Persons.TelNumber2
                ElseIf SV.Persons.TelNumber2 = "" Then
                    SV.Tel = SV.Persons.TelNumber1
                ElseIf SV.Persons.TelNumber1 <> "" And SV.Persons.TelNumber2 <> "" Then
                    SV.Tel = SV.Persons.TelNumber1 & "," & SV.Persons.TelNumber2
                End If
                Dim Lvitemp As New ListViewItem
                ' The row number is zero-padded to the digit count of the row total. With 120 rows
                ' the format is "D3", so row 7 shows as "007". This text is also the row label
                ' used in the edit, copy and delete messages.
                Lvitemp.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) & "}", i + 1)
                ' The operation date is shown in the form that ClassDateTime.GetshamsiHistory
                ' returns.
                Lvitemp.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(SV.DateOperation))
                ' The subitems must follow the CreateColumn order: date, name, family, PriceVam,
                ' PriceGhest, NameTypeVam, Shobe, KolMahGhest, PriceMin, PriceMax, Description,
                ' Tel1, Tel2, Mobil, Fax, Address, SaleStatus, UserEditor.
                Lvitemp.SubItems.Add(SV.Persons.Name)
                Lvitemp.SubItems.Add(SV.Persons.Family)
                Lvitemp.SubItems.Add(CStr(SV.PriceVam))
                Lvitemp.SubItems.Add(CStr(SV.PriceGhest))
                Lvitemp.SubItems.Add(SV.NameTypeVam)
                Lvitemp.SubItems.Add(SV.Shobe.Name)
                Lvitemp.SubItems.Add(CStr(SV.KolMahGhest))
                Lvitemp.SubItems.Add(CStr(SV.PriceMin))
                Lvitemp.SubItems.Add(CStr(SV.PriceMax))
                Lvitemp.SubItems.Add(SV.Description)
                Lvitemp.SubItems.Add(SV.Persons.TelNumber1)
                Lvitemp.SubItems.Add(SV.Persons.TelNumber2)
                Lvitemp.SubItems.Add(SV.Persons.Mobil)
                Lvitemp.SubItems.Add(SV.Persons.FaxNumber)
                Lvitemp.SubItems.Add(SV.Persons.Address)
                Lvitemp.SubItems.Add(SV.SaleStatus.Name)
                ' DBNull.Value is a single shared instance, so the reference test finds rows with
                ' no editor. Those rows show an empty cell.
                If Not SV.UserEditor Is System.DBNull.Value Then
                    Lvitemp.SubItems.Add(SV.UserEditor)
                Else
                    Lvitemp.SubItems.Add("")
                End If


                Lvitemp.StateImageIndex = 0
                ' Edit, copy and delete read the record, and its Id, back from this Tag.
                Lvitemp.Tag = SV
                Lvitemp.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                Lvitemp.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(Lvitemp)
                ' Only the first row whose Id matches is selected. BlnSelected stops any later
                ' matches.
                If GetSetSV Is Nothing = False And BlnSelected = False Then
                    If GetSetSV.Id = SV.Id Then
                        Lvitemp.Selected = True
                        BlnSelected = True
                    End If
                End If
            Next
            If BlnSelected = False Then
                If LVData.Items.Count > 0 Then
                    LVData.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Clears only the user's search. StrSearch2 still applies to the refresh.
        GetSetStrSearch = ""
        RefreshData(GetSetStrSearch, GetSetStrSearch2)
    End Sub
    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Opens one modal edit form per selected row, in turn. Each form gets the row label, the
        ' tagged record and the ListViewItem itself. A form is created for every row and then
        ' disposed, even when the lock check refuses the row and the form is never shown.
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Frm As New FrmEditForoshVam
            Frm.GetSetUserName = GetSetUserName
            Frm.GetSetNewSalId = GetSetNewSalId
            Frm.GetSetRadif = LVData.SelectedItems.Item(i).Text
            Frm.GetSetProperties = LVData.SelectedItems.Item(i).Tag
            Frm.GetSetItem = LVData.SelectedItems.Item(i)
            If ActiveUserEditor(LVData.SelectedItems.Item(i).Tag.Id, GetSetUserName) = True Then
                Frm.ShowDialog()
            Else

                ' Svitem.UserEditor was filled by the ActiveUserEditor call just above, so it
                ' names the user who holds the lock.
                DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems.Item(i).Text & " توسط كاربر " & Me.Svitem.UserEditor & " درحال ويرايش است ")

            End If
            Frm.Dispose()
        Next

    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim Frm As New FrmNewForoshVam
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetNewSalId = GetSetNewSalId
        ' The new-record form gets the ListView itself, not a copy of its data.
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Shared by this menu item and BtnCancle. It returns the selection through Tag just as
    ''' double-click does, but whether or not picking mode is on.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, BtnCancle.Click
        If LVData.SelectedItems.Count > 0 Then
            Me.Tag = LVData.SelectedItems
        Else
            Me.Tag = Nothing
        End If
        Me.Close()
    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' The delete runs only after an OK answer. The refresh below runs either way.
        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelData()
        End If
        RefreshData(Me.GetSetStrSearch, Me.GetSetStrSearch2)
    End Sub
    Private Sub ToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim frmSeCr As New WinSearchCreator.FrmSearchCreator
        ' The search form gets column descriptions built from LVData. The column Tags hold the
        ' view column names and data types set in CreateColumn.
        frmSeCr.GetSetListColumn_PublicDataTypeForColumn = (New RequireClass.LoadClass.FillClass).FillArrByLstColumn(LVData)
        frmSeCr.ShowDialog()
        ' A non-null Tag holds the new filter text. It replaces StrSearch, and StrSearch2 still
        ' applies on top of it.
        If frmSeCr.Tag Is Nothing = False Then
            GetSetStrSearch = CStr(frmSeCr.Tag)
            RefreshData(Me.GetSetStrSearch, Me.GetSetStrSearch2)
        End If
    End Sub
    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim Frm As New DynamicReport.FrmReportSelectData
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetMenuName = GetSetMenuName
        Frm.SetGetDataListStyle = LVData
        Frm.ShowDialog()
    End Sub
    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If DialogDescription.Show.QuestionMsgBox("آيا قصد كپي برداري از اطلاعات را داريد؟", False) = Windows.Forms.DialogResult.OK Then
            Dim BlnCopyError As Boolean = False
            ' Copies each selected row in turn. A copy failure is only recorded, because
            ' AddDataStatic_Copy already showed its own error. A locked row ends the whole
            ' handler: copies made before it are kept, but the list is not refreshed and no
            ' success message appears.
            For i As Integer = 0 To LVData.SelectedItems.Count - 1
                If ActiveUserEditor(LVData.SelectedItems.Item(i).Tag.Id, GetSetUserName) = True Then
                    Dim Sv As RequireClass.SaveItem.PublicVamSaveItem = LVData.SelectedItems.Item(i).Tag
                    Dim NewSave As RequireClass.ResultBack.PublicResultBackProfessional = AddDataStatic_Copy(Sv, GetSetUserName)
                    ' A copy counts as a success only when Result is True and ResultError is
                    ' False.
                    If NewSave.Result = True And NewSave.ResultError = False Then
                    Else
                        BlnCopyError = True
                    End If
                Else

                    DialogDescription.Show.InfoMsgBox(" ركورد رديف " & LVData.SelectedItems.Item(i).Text & " توسط كاربر " & Me.Svitem.UserEditor & " درحال ويرايش است ")
                    Exit Sub

                End If
            Next
            RefreshData(Me.GetSetStrSearch, Me.GetSetStrSearch2)
            If BlnCopyError = False Then
                DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            End If
        End If

    End Sub
    Private Sub ToolStripMenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ShowFrmQuickSearch()
    End Sub
#End Region
#Region "Exucte Main Data"
    ''' <summary>
    ''' Deletes every selected row, collecting one line per failure. A row refused by the lock check
    ''' fails with an empty Description, because ExcuteDelData sets no text in that case.
    ''' </summary>
    Public Sub DelData()
        Dim StrError As String = ""
        Dim Description As String = ""
        For i As Integer = 0 To LVData.SelectedItems.Count - 1
            Dim Rp As RequireClass.ResultBack.PublicResultBack = ExcuteDelData(CStr(LVData.SelectedItems.Item(i).Tag.Id))
            If Rp.Result = False Then
                StrError = StrError & "امكان حذف اطلاعات موجود در رديف " & Me.LVData.SelectedItems.Item(i).Text & " وجود ندارد." & vbNewLine
                Description = Description & "رديف " & Me.LVData.SelectedItems.Item(i).Text & " :" & Rp.Description & vbNewLine
            Else
            End If
        Next
        If StrError <> "" Then
            DialogDescription.Show.ErrorMsgBox(Description, True, StrError)
        End If

    End Sub
    ''' <summary>
    ''' Checks the lock, then runs the DeleteVam procedure. The result is assigned through the
    ''' function name in Finally, so Rp is returned on every path, including after an exception.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBack
        Dim Rp As New RequireClass.ResultBack.PublicResultBack
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnn As New SqlClient.SqlConnection
        Try
            If ActiveUserEditor(Id, GetSetUserName) = True Then
                Cnn.ConnectionString = ConnStr
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Connection = Cnn
                Cmd.CommandText = "DeleteVam"
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
                ' Id is a string converted to Decimal when the command runs. A value that cannot
                ' be converted ends up in the Catch block.
                Cmd.Parameters("@Id").Value = Id
                Cnn.Open()
                Cmd.ExecuteNonQuery()
                Cnn.Close()
                Rp.Result = True
            Else
                Rp.Result = False
            End If
        Catch ex As Exception
            Rp.Description = ex.Message
            Rp.Result = False
        Finally
            ExcuteDelData = Rp
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Re-reads the row straight from the database, passing no base or id filter, so rows outside
    ''' the current view are found too. It returns True when UserEditor is null or equals the given
    ''' user after trimming both. If no row comes back, Rows(0) throws, the error is shown and the
    ''' method returns False.
    ''' </summary>
    Private Function ActiveUserEditor(ByVal Id As String, ByVal UserName As String) As Boolean
        Dim Ds As DataSet
        ' The Catch clause below reuses this local as its exception variable.
        Dim ex As Exception
        Try
            Ds = New DataSet
            ' Single quotes in Id are doubled because the value is placed inside a quoted literal
            ' in the query text.
            Ds = FillDs(" Id='" & Replace(Id, "'", "''") & "' ", "", "")
            Svitem.Id = Ds.Tables(1).Rows(0).Item("Id")
            If IsDBNull(Ds.Tables(1).Rows(0).Item("UserEditor")) Then
                Svitem.UserEditor = System.DBNull.Value
            Else
                Svitem.UserEditor = Ds.Tables(1).Rows(0).Item("UserEditor")
            End If

            ' A null UserEditor means nobody holds the row, so any user may act on it.
            If IsDBNull(Svitem.UserEditor) Then
                Return True
            End If
            If Trim(CType(Svitem.UserEditor, String)) = Trim(UserName) Then
                Return True
            Else
                Return False
            End If
        Catch ex
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بررسي وضعيت ويرايش ركورد با شكست روبه رو گرديد.")
            Return False
        End Try
    End Function

    Dim RDOF As Boolean = False
    ''' <summary>
    ''' When True, the context menu disables new, edit, delete and copy, whatever the user's
    ''' permissions are.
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
    ''' Edit, delete and copy are enabled only when a row is selected, and the permission loader
    ''' runs after that, so it can change what the user sees. With no selection, only the new item
    ''' goes to the permission loader. The copy item never does.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ReadOnlyForm = True Then
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem4.Enabled = False
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem8.Enabled = False
            Exit Sub
        End If
        Dim MainPer As New WinAppXml.ProjectSecurity.UserPermissions.Business.MainFormPermissions
        If Me.LVData.SelectedItems.Count > 0 Then
            Me.ToolStripMenuItem4.Enabled = True
            Me.ToolStripMenuItem3.Enabled = True
            Me.ToolStripMenuItem8.Enabled = True
            MainPer.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4)
        Else
            MainPer.LoadOneUserPermissionsForContextMenuStrip(Me.GetSetUserName, Me.GetSetMenuName, Nothing, Me.ToolStripMenuItem2, Nothing, Nothing)
            Me.ToolStripMenuItem4.Enabled = False
            Me.ToolStripMenuItem3.Enabled = False
            Me.ToolStripMenuItem8.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' Column keys are strings that do not follow display order. Each Tag pairs a VIEW_Vam column
    ''' name with its data type for the search creator. The row-number column has a Nothing Tag
    ''' because it has no view column. Saved widths are loaded last and override the default widths
    ''' given here.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns.Item("0").Tag = Nothing
            LVData.Columns.Add("9", "تاريخ عمليات", 80)
            Dim ptf9 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf9.ColumnName = "DateOperation"
            ptf9.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Date
            LVData.Columns.Item("9").Tag = ptf9


            LVData.Columns.Add("1", "نام متقاضي", 150)
            Dim ptf1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf1.ColumnName = "NPersons"
            ptf1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("1").Tag = ptf1

            LVData.Columns.Add("2", "نام خانوادگي متقاضي", 150)
            Dim ptf2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf2.ColumnName = "FPersons"
            ptf2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("2").Tag = ptf2


            LVData.Columns.Add("3", "مبلغ وام", 100)
            Dim ptf3 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf3.ColumnName = "PriceVam"
            ptf3.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.decimal
            LVData.Columns.Item("3").Tag = ptf3

            LVData.Columns.Add("4", "مبلغ هر قسط", 100)
            Dim ptf4 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf4.ColumnName = "PriceGhest"
            ptf4.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.decimal
            LVData.Columns.Item("4").Tag = ptf4

            LVData.Columns.Add("4_1", "نوع اقساط", 100)
            Dim ptf4_1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf4_1.ColumnName = "NameTypeVam"
            ptf4_1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("4_1").Tag = ptf4_1

            LVData.Columns.Add("4_2", "نام شعبه", 100)
            Dim ptf4_2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf4_2.ColumnName = "Shobe"
            ptf4_2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("4_2").Tag = ptf4_2

            LVData.Columns.Add("4_3", "تعداد اقساط براساس ماه", 100)
            Dim ptf4_3 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf4_3.ColumnName = "KolMahGhest"
            ptf4_3.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.decimal
            LVData.Columns.Item("4_3").Tag = ptf4_3

            LVData.Columns.Add("5", "حداقل مبلغ فروش وام", 120)
            Dim ptf5 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf5.ColumnName = "PriceMin"
            ptf5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.decimal
            LVData.Columns.Item("5").Tag = ptf5

            LVData.Columns.Add("6", "حداكثر مبلغ فروش وام", 120)
            Dim ptf6 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf6.ColumnName = "PriceMax"
            ptf6.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.decimal
            LVData.Columns.Item("6").Tag = ptf6

            LVData.Columns.Add("8", "شرح", 150)
            Dim ptf8 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf8.ColumnName = "Description"
            ptf8.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("8").Tag = ptf8

            LVData.Columns.Add("10", "تلفن1 متقاضي", 120)
            Dim ptf10 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf10.ColumnName = "Tel1Persons"
            ptf10.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("10").Tag = ptf10

            LVData.Columns.Add("11", "تلفن2 متقاضي", 120)
            Dim ptf11 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf11.ColumnName = "Tel2Persons"
            ptf11.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("11").Tag = ptf11

            LVData.Columns.Add("12", "موبايل متقاضي", 110)
            Dim ptf12 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf12.ColumnName = "MobilPersons"
            ptf12.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("12").Tag = ptf12

            LVData.Columns.Add("13", "فاكس متقاضي", 100)
            Dim ptf13 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf13.ColumnName = "FaxPersons"
            ptf13.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("13").Tag = ptf13

            LVData.Columns.Add("14", "آدرس متقاضي", 100)
            Dim ptf14 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf14.ColumnName = "AddressPersons"
            ptf14.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("14").Tag = ptf14

            LVData.Columns.Add("15", "وضعيت فروش", 100)
            Dim ptf15 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf15.ColumnName = "SaleStatus"
            ptf15.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("15").Tag = ptf15

            LVData.Columns.Add("16", "ويرايش گر", 100)
            Dim ptf16 As New RequireClass.SaveItem.PublicDataTypeForColumn
            ptf16.ColumnName = "UserEditor"
            ptf16.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns.Item("16").Tag = ptf16




            RequireClass.DesignClass.LoadWidthOFColumn(LVData, Me.Name)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub
    Public Function AddDataStatic_Copy(ByVal Sv As RequireClass.SaveItem.PublicVamSaveItem, ByVal UserName As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Rp As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnn As New SqlClient.SqlConnection
        Try


            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "InsertVam"
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdShobe", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceVam", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceGhest", SqlDbType.Decimal)
            Cmd.Parameters.Add("@KolMahGhest", SqlDbType.Decimal)
            Cmd.Parameters.Add("@TypeVam", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            Cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            Cmd.Parameters("@IdPersons").Value = Trim(CStr(Sv.Persons.Id))
            Cmd.Parameters("@IdShobe").Value = Trim(CStr(Sv.Shobe.Id))
            Cmd.Parameters("@PriceVam").Value = Trim(CStr(Sv.PriceVam))
            Cmd.Parameters("@PriceGhest").Value = Trim(CStr(Sv.PriceGhest))
            Cmd.Parameters("@KolMahGhest").Value = Trim(CStr(Sv.KolMahGhest))
            Cmd.Parameters("@TypeVam").Value = Trim(CStr(Sv.TypeVam))
            Cmd.Parameters("@DateOperation").Value = Sv.DateOperation
            Cmd.Parameters("@Description").Value = Trim(Sv.Description)
            Cmd.Parameters("@PriceMin").Value = Trim(CStr(Sv.PriceMin))
            Cmd.Parameters("@PriceMax").Value = Trim(CStr(Sv.PriceMax))
            Cmd.Parameters("@IdSaleStatus").Value = 1
            ' MDate is today's date as a short-date string. It is converted to DateTime when the
            ' command runs, and the same value also feeds the @SDate conversion, which must fit in
            ' 10 characters.
            Cmd.Parameters("@MDate").Value = Trim(System.DateTime.Now.ToShortDateString)
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)

            Cmd.Parameters("@UserName").Value = GetSetUserName
            Cmd.Parameters("@UserEditor").Value = System.DBNull.Value
            Cnn.Open()
            Rp.Obj = Cmd.ExecuteScalar()
            Rp.Result = True
            Rp.ResultError = False
            Cnn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش وام با شكست روبه رو گرديد.")
            Rp.Obj = Nothing
            Rp.Result = False
            Rp.ResultError = True
        Finally
            AddDataStatic_Copy = Rp
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try
    End Function
#Region "Quick Search"
    ''' <summary>
    ''' Kept between calls so later menu clicks reuse the same quick-search window.
    ''' </summary>
    Dim FrmQuickSearch As WinSearchCreator.FrmQuickSearchByName
    ''' <summary>
    ''' The window is configured and shown on first use; later calls only show and focus it. If Show
    ''' fails, for example because the user closed the window and it was disposed, a new one is
    ''' built with the same settings.
    ''' </summary>
    Private Sub ShowFrmQuickSearch()
        If FrmQuickSearch Is Nothing Then
            FrmQuickSearch = New WinSearchCreator.FrmQuickSearchByName
            FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SearchQuickVam
            ' The base filter is handed on so quick searches keep the same restriction as the main
            ' list.
            FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
            FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.FamilyPerson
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
                FrmQuickSearch.GetSetStateSearch = WinSearchCreator.FrmQuickSearchByName.StateRefreshSearch.SearchQuickVam
                FrmQuickSearch.MSearchKind = WinSearchCreator.FrmQuickSearchByName.SearchOnColumn.FamilyPerson
                FrmQuickSearch.GetSetStrSearchPlus = Me.GetSetStrSearch2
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
        If (Not (FrmQuickSearch Is Nothing)) Then
            FrmQuickSearch.Dispose()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Opens the report designer in automatic mode for the list items, passing the ListView and the
    ''' form name. Any error is shown in a message box. The cursor is reset to Default afterwards,
    ''' whether or not the designer opened.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(sender As System.Object, e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim Frm As New FrmManageDesignReport
            Frm.GetSetParentObject = Me
            Frm.TopMost = TopMost
            Frm.GozareshDesc1 = Me.Text
            Frm.GozareshDesc2 = ""
            Frm.GetSetUserName = Me.GetSetUserName
            Frm.GetSetParentObject = Me
            Frm.GetSetLst = Me.LVData
            Frm.CreateSumOfValue = False
            Frm.FormModel = FrmManageDesignReport.Model.ForLvItemAndMakeAutomaticReport
            Frm.ParentName = Me.Name
            Frm.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

#End Region
End Class
