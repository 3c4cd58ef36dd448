' Lists, for one person, the grouped balances from VIEW_Sanad_Moamele whose balance is not zero,
' within the dates of one chosen year, and can act as a picker that hands the chosen rows back. On
' load the form reads the connection string, builds the columns and calls RefreshData, which runs
' FillDs and passes its DataSet to FillLst. FillDs reads the person id, the two operation ids and
' GetSetNewSalId, so the caller must set them before the form loads. FillLst makes one
' ListViewItem per row, and its Tag carries a filled PublicSanad_DaryaftPardakhtEjareSaveItem.
' When ISDoubleClickOrEnter is on, Enter or a double click stores the selection in the form's Tag
' and closes the form, so the caller reads its result from Tag.
Imports WinCreatorComponent
Imports DialogDescription.Show
Imports RequireClass.ClickBtnControl.ClickBtnControlClass
Imports WinAppXml.ProjectSecurity.ConfigConnection
Imports WinAppXml.AppSettings
Imports RequireClass.CssEnum.ShareCssEnum

Public Class FrmSanad_DaryaftPardakhtEjare
    Dim ConnStr As String = ""
    Dim IdSearch As Decimal = 0
    Dim IdOperationForm1 As Decimal = 0
    Dim IdOperationForm2 As Decimal = 0
    Dim Svitem As New RequireClass.SaveItem.PublicSanad_DaryaftPardakhtEjareSaveItem
    Public Property GetSetIdOperationForms1() As Decimal
        Get
            Return IdOperationForm1
        End Get
        Set(ByVal value As Decimal)
            IdOperationForm1 = value
        End Set
    End Property

    Public Property GetSetIdOperationForms2() As Decimal
        Get
            Return IdOperationForm2
        End Get
        Set(ByVal value As Decimal)
            IdOperationForm2 = value
        End Set
    End Property
    Dim SV As New RequireClass.SaveItem.PublicSanad_DaryaftPardakhtEjareSaveItem
    Public Property GetSetSV() As RequireClass.SaveItem.PublicSanad_DaryaftPardakhtEjareSaveItem
        Get
            Return SV
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicSanad_DaryaftPardakhtEjareSaveItem)
            SV = value
        End Set
    End Property

    Public Property GetSetIdPersons() As Decimal
        Get
            Return IdSearch
        End Get
        Set(ByVal value As Decimal)
            IdSearch = value
        End Set
    End Property
    ''' <summary>
    ''' While False, Enter and double click do nothing, and the form only displays the rows.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' Tag gets the ListView's SelectedItems collection object, whose items carry
                    ' the save items built in FillLst. With nothing selected the caller finds
                    ' Nothing in Tag.
                    Me.Tag = LVData.SelectedItems
                Else
                    Me.Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same result as pressing Enter in KeyDown, but a double click needs no key check.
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
    Dim MenuName As String = "MenuItem0131"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
    Dim UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return (UserName)
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
    ''' <summary>
    ''' Names the year record that LoadOneSal fetches. Its StartDay and EndDay set the inclusive
    ''' SanadDate range of the query.
    ''' </summary>
    Dim NewSalId As String = ""
    Public Property GetSetNewSalId() As String
        Get
            Return (NewSalId)
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must come first, because FillDs and LoadOneSal both use ConnStr.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        ' Columns are built before LoadState and before any rows are added, so both find the final
        ' column set.
        CreateColumn()
        RequireClass.LoadClass.LoadDesign.LoadState(LVData)
        ' The Boolean from RefreshData is discarded. A failed load just leaves the list empty or
        ' partly filled.
        RefreshData(GetSetIdPersons, GetSetIdOperationForms1, GetSetIdOperationForms2)
    End Sub
    Private Sub FrmSanad_DaryaftPardakhtEjare_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves the widths under the form's name, the same key that CreateColumn uses to load
        ' them.
        RequireClass.DesignClass.SaveWidthOFColumn(Me.LVData, Me.Name)
    End Sub
    ''' <summary>
    ''' Chains the two steps and returns True only if FillLst shows every row without error.
    ''' </summary>
    Private Function RefreshData(ByVal IdSearch As Decimal, ByVal IdOperationForm1 As Decimal, ByVal IdOperationForm2 As Decimal)
        Return FillLst(FillDs(IdSearch, IdOperationForm1, IdOperationForm2))
    End Function
    Private Function FillDs(ByVal IdPersons As Decimal, ByVal IdOperation1 As Decimal, ByVal IdOperation2 As Decimal)
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        Dim DA As New SqlClient.SqlDataAdapter
        Dim cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Dim SalStr As String = ""
            Dim sitem As New RequireClass.SaveItem.PublicSalSaveItem
            ' The year must load before the query is built, since its dates become the @StartDay
            ' and @EndDay parameters.
            Dim SalResult As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
            ' Both flags are checked. A result that reports success but also carries an error
            ' still goes to the Else branch.
            If SalResult.Result = True And SalResult.ResultError = False Then
                sitem = SalResult.Obj
                ' A fixed fragment with placeholders, spliced into the WHERE clause. Both date
                ' bounds are inclusive.
                SalStr = " SanadDate >= @StartDay And SanadDate <=@EndDay"
                cmd.Parameters.AddWithValue("@StartDay", New RequireClass.ClassDateTime().miladi(sitem.StartDay))
                cmd.Parameters.AddWithValue("@EndDay", New RequireClass.ClassDateTime().miladi(sitem.EndDay))
                ' Sums are grouped per document relation and its linked ids. BedBes is Bestankar
                ' minus Bedehkar, so credits of 500 and debits of 200 give 300, while 200 and 200
                ' give 0 and HAVING drops that group.
                cmd.CommandText = "SELECT SUM(Bedehkar)AS Bed, SUM(Bestankar)AS Bes,IdRelationIdSanad,IdSabteMelk,IdSabteChangeMelk,IdSabtePhone,IdSabteVam,IdSabteSarGhofli,  IdSabtePishForoosh,IdSabteRahnEjare,IdPersonForoshandeMoein,IdPersonKharidarMoein,SUM(Bestankar)" _
                    & "-SUM(Bedehkar) AS BedBes, NameKharidar, FamilyKharidar, TelNumber1Kharidar, TelNumber2Kharidar, FaxNumberKharidar, MobilKharidar, AddressKharidar FROM VIEW_Sanad_Moamele " _
                    & "WHERE (IdPersons= @IdPersons) and (IdOperation=@IdOperation1 or IdOperation=@IdOperation2) and ((IdSabteMelk Is NULL) Or (IdSabteChangeMelk Is NULL) Or " _
                    & "(IdSabtePhone Is NULL) Or (IdSabteVam IS NULL) OR(IdSabteSarGhofli IS NULL) OR (IdSabtePishForoosh IS NULL) OR (IdSabteRahnEjare IS NULL) OR (IdHazine is Null) OR (IdKarshenas is null) ) And (" + SalStr + ") " _
                    & " GROUP BY  IdRelationIdSanad,IdSabteMelk, IdSabteChangeMelk, IdSabtePhone, IdSabteVam, IdSabteSarGhofli, IdSabtePishForoosh, IdSabteRahnEjare," _
                    & "IdPersonForoshandeMoein,IdPersonKharidarMoein, NameKharidar, FamilyKharidar, TelNumber1Kharidar, TelNumber2Kharidar, FaxNumberKharidar, MobilKharidar, AddressKharidar HAVING (SUM(Bestankar)-SUM(Bedehkar) <> 0)"
                cmd.Parameters.AddWithValue("@IdPersons", IdPersons)
                cmd.Parameters.AddWithValue("@IdOperation1", IdOperation1)
                cmd.Parameters.AddWithValue("@IdOperation2", IdOperation2)
                ' The empty table takes index 0, so Fill puts the query result into a new table at
                ' index 1, which is the index FillLst reads.
                ds.Tables.Add(dt)
                DA.SelectCommand = cmd
                cmd.Connection = Cn
                ' The connection is opened here and closed right after Fill. Finally closes it
                ' again if Fill threw.
                Cn.Open()
                DA.Fill(ds)
                Cn.Close()
                Return ds
            Else
                ' After this message the function ends without a Return and yields Nothing, which
                ' FillLst then handles.
                ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If
        Catch ex As Exception
            ' Any query error shows a message and yields Nothing instead of a DataSet. The Finally
            ' block still closes the connection.
            ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبرو گرديد.")
            Return Nothing
        Finally
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Clears the list first, so a failed call never leaves rows from an earlier load.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim NextPrevious As Boolean = False
            Dim PosIDStr As String = 0
            ' If ds is Nothing, or a cell cannot be assigned (this one is shown), the exception ends
            ' the loop and the function returns False. Rows already added stay in the list.
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim FSItem As New RequireClass.SaveItem.PublicSanad_DaryaftPardakhtEjareSaveItem
                ' Bes, Bed and Mandeh come from the summed columns. Mandeh holds BedBes, the same
                ' value that HAVING tested.
                FSItem.Bes = ds.Tables(1).Rows(i)("Bes")
                FSItem.Bed = ds.Tables(1).Rows(i)("Bed")
                FSItem.Mandeh = ds.Tables(1).Rows(i)("BedBes")
                ' This type text and the MoameleId value are fixed for every row, not read from
                ' the query.
                FSItem.MoameleType = "دريافت اجاره"
                FSItem.MoameleId = 8
                FSItem.PersonForoshandeMoein.Id = ds.Tables(1).Rows(i)("IdPersonForoshandeMoein")
                FSItem.PersonKharidarMoein.Id = ds.Tables(1).Rows(i)("IdPersonKharidarMoein")
                ' The buyer's name and family are joined with a single space into FN_LN.
                FSItem.PersonKharidarMoein.FN_LN = ds.Tables(1).Rows(i)("NameKharidar") + " " + ds.Tables(1).Rows(i)("FamilyKharidar")
                FSItem.PersonKharidarMoein.TelNumber1 = ds.Tables(1).Rows(i)("TelNumber1Kharidar")
                FSItem.PersonKharidarMoein.TelNumber2 = ds.Tables(1).Rows(i)("TelNumber2Kharidar")
                FSItem.PersonKharidarMoein.FaxNumber = ds.Tables(1).Rows(i)("FaxNumberKharidar")
                FSItem.PersonKharidarMoein.Mobil = ds.Tables(1).Rows(i)("MobilKharidar")
                FSItem.PersonKharidarMoein.Address = ds.Tables(1).Rows(i)("AddressKharidar")
                FSItem.IdRelationIdSanad = ds.Tables(1).Rows(i)("IdRelationIdSanad")
                Dim lstItm As New ListViewItem
                ' Zero-pads the row number to the digit count of the total. With 12 rows the
                ' format is D2, so row 3 shows "03", and with 9 rows it shows "3".
                lstItm.Text = String.Format("{0:D" + CStr(CStr(ds.Tables(1).Rows.Count).Length) + "}", i + 1)
                ' Sub-items are added in the order of the columns built in CreateColumn: type,
                ' Bes, Bed, then Mandeh.
                lstItm.SubItems.Add(FSItem.MoameleType)
                lstItm.SubItems.Add(FSItem.Bes)
                lstItm.SubItems.Add(FSItem.Bed)
                lstItm.SubItems.Add(FSItem.Mandeh)
                ' UserEditor is not filled from the query in this loop. The check keeps Nothing or
                ' DBNull out of the sub-item and adds an empty string instead.
                If FSItem.UserEditor IsNot Nothing AndAlso Not FSItem.UserEditor Is System.DBNull.Value Then
                    lstItm.SubItems.Add(FSItem.UserEditor)
                Else
                    lstItm.SubItems.Add("")
                End If
                lstItm.StateImageIndex = 0
                ' A caller gets this save item back through the items it finds in the form's Tag.
                lstItm.Tag = FSItem
                lstItm.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
                lstItm.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(lstItm)
            Next
            If NextPrevious = False Then
                ' Selecting the first row lets Enter return it right after loading, without a
                ' click.
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            If ds IsNot Nothing Then ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Each column is added under a string key, and its Tag holds a PublicDataTypeForColumn with a
    ''' column name and a data type for code that reads the Tags. The row-number column's Tag is
    ''' Nothing.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            Me.LVData.Columns.Clear()
            Me.LVData.Columns.Add("0", "رديف", 60)
            Me.LVData.Columns.Item("0").Tag = Nothing
            Me.LVData.Columns.Add("2", "بابت", 150)
            Dim DataType_201 As New RequireClass.SaveItem.PublicDataTypeForColumn
            DataType_201.ColumnName = "NameMoeinDaramad"
            DataType_201.DataType = DataType.[String]
            Me.LVData.Columns.Item("2").Tag = DataType_201
            Me.LVData.Columns.Add("4", "مبلغ اجاره دريافتي", 100)
            Dim DataType_204 As New RequireClass.SaveItem.PublicDataTypeForColumn
            DataType_204.ColumnName = "Bestankar"
            DataType_204.DataType = DataType.[Decimal]
            Me.LVData.Columns.Item("4").Tag = DataType_204
            Me.LVData.Columns.Add("4_1", "پرداختي", 200)
            Dim DataType_205 As New RequireClass.SaveItem.PublicDataTypeForColumn
            DataType_205.ColumnName = "Bedehkar"
            DataType_205.DataType = DataType.[Decimal]
            Me.LVData.Columns.Item("4_1").Tag = DataType_205
            Me.LVData.Columns.Add("5", "مانده", 100)
            Dim DataType_206 As New RequireClass.SaveItem.PublicDataTypeForColumn
            DataType_206.ColumnName = "Mandeh"
            DataType_206.DataType = DataType.[Decimal]
            Me.LVData.Columns.Item("5").Tag = DataType_206
            ' Widths are restored only after every column exists, using the form name that
            ' FormClosing saves under.
            RequireClass.DesignClass.LoadWidthOFColumn(Me.LVData, Me.Name)
        Catch ex As Exception
            ' A failure here leaves whichever columns were already added, and the form still goes
            ' on to load its data.
            ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
        End Try
    End Sub

End Class
