' Lists the per-transaction balances of ledger entries for one IdKarshenas in LVData, limited to
' the year chosen through GetSetNewSalId. The id comes from GetSetIdPersons. On load the form
' reads the connection string and builds the columns with their saved widths. RefreshData then
' runs FillDs to query the grouped sums and FillLst to turn each result row into a list item whose
' Tag holds a PublicSanad_PardakhtKarshenasSaveItem. Both setters must be used before the form
' loads, because Load is the only place the query runs. When ISDoubleClickOrEnter is true the form
' works as a picker: Enter or a double click puts the selection in the form's Tag and closes it.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports WinAppXml
Imports DialogDescription.Show
Imports RequireClass.DesignClass
Imports RequireClass.LoadClass
Imports RequireClass.ResultBack
Imports RequireClass.ClassDateTime

Public Class FrmSanad_PardakhtKarshenas
    Dim ConnStr As String = ""
    Dim IdSearch As Decimal = Nothing
    Dim Svitem As New RequireClass.SaveItem.PublicSanad_PardakhtKarshenasSaveItem
    Dim SV As New RequireClass.SaveItem.PublicSanad_PardakhtKarshenasSaveItem
    ''' <summary>
    ''' Year id handed to LoadOneSal; the StartDay and EndDay of the loaded year bound the SanadDate
    ''' filter.
    ''' </summary>
    Dim NewSalId As String = ""
#Region "Properties"
    Public Property GetSetSV() As RequireClass.SaveItem.PublicSanad_PardakhtKarshenasSaveItem
        Get
            Return SV
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicSanad_PardakhtKarshenasSaveItem)
            SV = value
        End Set
    End Property
    ''' <summary>
    ''' Sets the filter id read once in FrmTypeL_Load; changing it after the form has loaded does
    ''' not refresh the list.
    ''' </summary>
    Public Property GetSetIdPersons() As Decimal
        Get
            Return (IdSearch)
        End Get
        Set(ByVal value As Decimal)
            IdSearch = value
        End Set
    End Property
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Turns on picker behaviour in LVData_KeyDown and LVData_MouseDoubleClick; while it is false,
    ''' Enter and double clicks on the list do nothing here.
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
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' The whole SelectedItems collection goes into Tag, so a caller reading Tag
                    ' after the form closes gets every selected ListViewItem, each with its save
                    ' item in its own Tag; with nothing selected Tag is Nothing.
                    Me.Tag = LVData.SelectedItems
                Else
                    Me.Tag = Nothing
                End If
                Me.Close()
            End If
        End If

    End Sub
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
    Dim MenuName As String = "MenuItem0348"
    Dim DoubleClickOrEnter As Boolean = False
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
#End Region
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ConnStr is set first because FillDs reads it for both the year lookup and the query.
        ConnStr = (New ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value

        ' Columns are built before LoadState and the fill, so both see the final column set.
        CreateColumn()
        LoadDesign.LoadState(LVData)
        RefreshData(GetSetIdPersons)
    End Sub
    Private Sub FrmSanad_MandehSaveItem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores widths under Me.Name, the same key CreateColumn passes to LoadWidthOFColumn, so
        ' widths the user resized carry over to the next opening.
        SaveWidthOFColumn(LVData, Me.Name)
    End Sub
    ''' <summary>
    ''' Returns FillLst's Boolean: True when the list was rebuilt, False when anything failed.
    ''' </summary>
    Private Function RefreshData(ByVal IdSearch As Decimal)
        Return FillLst(FillDs(IdSearch))
    End Function
    ''' <summary>
    ''' Returns the DataSet on success, and Nothing when the year could not be loaded or the query
    ''' threw.
    ''' </summary>
    Private Function FillDs(ByVal IdKarshenas As Decimal) As Object
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            Dim rb As New RequireClass.ResultBack.PublicResultBackProfessional
            Dim sl As New RequireClass.LoadClass.LoadComboSal
            Dim Sstr As String = ""
            Dim s1 As New RequireClass.SaveItem.PublicSalSaveItem
            ' The year must load with Result true and no error. Otherwise a message is shown and
            ' control reaches the end of the function without a DataSet, so Nothing is returned.
            rb = sl.LoadOneSal(GetSetNewSalId, ConnStr)
            If rb.Result = True And rb.ResultError = False Then
                s1 = rb.Obj
                Sstr = " SanadDate >= @StartDay And SanadDate <= @EndDay"
                ' Sums debit and credit for each combination of transaction ids of this
                ' IdKarshenas. It keeps only rows with no cashier, IdKol 102 and the listed
                ' operation codes, and drops groups whose balance is zero. BedBes is credit minus
                ' debit; for example, Bes 500 and Bed 200 give 300.
                cmd.CommandText = "SELECT SUM(Bedehkar) AS Bed,SUM(Bestankar)AS Bes,IdKarshenas,IdSabteMelk,IdSabteChangeMelk,IdSabtePhone,IdSabteVam,IdSabteSarGhofli, IdSabtePishForoosh,IdSabteRahnEjare,SUM(Bestankar) - SUM(Bedehkar) AS BedBes FROM VIEW_Sanad_Moamele WHERE(IdOperation = 0 OR IdOperation = 1 OR IdOperation = 2 OR IdOperation = 3 OR IdOperation = 4 OR IdOperation = 5 OR IdOperation = 6 OR IdOperation = 10) AND (IdKarshenas = @IdKarshenas) AND (IdCashier IS NULL) And (" & Sstr & ") And (IdKol=102) GROUP BY IdKarshenas, IdSabteMelk, IdSabteChangeMelk, IdSabtePhone, IdSabteVam, IdSabteSarGhofli, IdSabtePishForoosh, IdSabteRahnEjare HAVING (SUM(Bestankar)-SUM(Bedehkar) <> 0)"
                ' miladi converts the year's stored start and end days before they are bound as
                ' the date range.
                cmd.Parameters.AddWithValue("@StartDay", New RequireClass.ClassDateTime().miladi(s1.StartDay))
                cmd.Parameters.AddWithValue("@EndDay", New RequireClass.ClassDateTime().miladi(s1.EndDay))
                cmd.Parameters.AddWithValue("@IdKarshenas", CStr(IdKarshenas))
                ' This empty table takes index 0, so Fill puts the query result in a new table at
                ' index 1, which is why FillLst reads Tables(1).
                ds.Tables.Add(dt)
                da.SelectCommand = cmd
                cmd.Connection = cn
                cn.Open()
                da.Fill(ds)
                cn.Close()
                Return ds
            Else
                ErrorMsgBox("", False, "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "بروز خطا درهنگام گرد آوري اطلاعات.")
            Return Nothing
        Finally
            ' Closes the connection when an exception skipped the Close after Fill.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' When ds is Nothing, the first access to ds.Tables throws. The handler then shows no message,
    ''' since FillDs has already reported the problem, and returns False.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            ' Clearing first means a failed or empty result leaves an empty list rather than
            ' earlier rows.
            LVData.Items.Clear()
            Dim Item As ListViewItem
            Dim S1 As RequireClass.SaveItem.PublicSanad_PardakhtKarshenasSaveItem
            Dim NewId As Boolean = False
            Dim Shenase As String = 0
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                S1 = New RequireClass.SaveItem.PublicSanad_PardakhtKarshenasSaveItem
                S1.Bed = ds.Tables(1).Rows(i)("Bed")
                S1.Bes = ds.Tables(1).Rows(i)("Bes")
                ' A null transaction id becomes 0, which the type chain below treats as not being
                ' that type.
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteMelk")) = True Then
                    S1.IdSabteMelk = 0
                Else
                    S1.IdSabteMelk = ds.Tables(1).Rows(i)("IdSabteMelk")
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteChangeMelk")) = True Then
                    S1.IdSabteChangeMelk = 0
                Else
                    S1.IdSabteChangeMelk = ds.Tables(1).Rows(i)("IdSabteChangeMelk")
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabtePhone")) = True Then
                    S1.IdSabtePhone = 0
                Else
                    S1.IdSabtePhone = ds.Tables(1).Rows(i)("IdSabtePhone")
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteVam")) = True Then
                    S1.IdSabteVam = 0
                Else
                    S1.IdSabteVam = ds.Tables(1).Rows(i)("IdSabteVam")
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteSarGhofli")) = True Then
                    S1.IdSabteSarGhofli = 0
                Else
                    S1.IdSabteSarGhofli = ds.Tables(1).Rows(i)("IdSabteSarGhofli")
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabtePishForoosh")) = True Then
                    S1.IdSabtePishForoosh = 0
                Else
                    S1.IdSabtePishForoosh = ds.Tables(1).Rows(i)("IdSabtePishForoosh")
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteRahnEjare")) = True Then
                    S1.IdSabteRahnEjare = 0
                Else
                    S1.IdSabteRahnEjare = ds.Tables(1).Rows(i)("IdSabteRahnEjare")
                End If
                S1.Mandeh = ds.Tables(1).Rows(i)("BedBes")
                ' The first non-zero id in the order IdSabteMelk, IdSabteChangeMelk, IdSabtePhone,
                ' IdSabteVam, IdSabteSarGhofli, IdSabtePishForoosh, IdSabteRahnEjare sets
                ' MoameleType and MoameleId. For example, Melk 0, ChangeMelk 0 and Phone 42 yield
                ' the phone label with id 42. When all seven ids are zero, both fields keep the
                ' values the new save item starts with.
                If S1.IdSabteMelk = 0 Then
                    If S1.IdSabteChangeMelk = 0 Then
                        If S1.IdSabtePhone = 0 Then
                            If S1.IdSabteVam = 0 Then
                                If S1.IdSabteSarGhofli = 0 Then
                                    If S1.IdSabtePishForoosh = 0 Then
                                        If S1.IdSabteRahnEjare = 0 Then

                                        Else
                                            S1.MoameleType = "رهن و اجاره"
                                            S1.MoameleId = S1.IdSabteRahnEjare
                                        End If
                                    Else
                                        S1.MoameleType = "پيش فروش"
                                        S1.MoameleId = S1.IdSabtePishForoosh
                                    End If
                                Else
                                    S1.MoameleType = "فروش سرقفلي"
                                    S1.MoameleId = S1.IdSabteSarGhofli
                                End If
                            Else
                                S1.MoameleType = "فروش وام"
                                S1.MoameleId = S1.IdSabteVam
                            End If
                        Else
                            S1.MoameleType = "فروش تلفن"
                            S1.MoameleId = S1.IdSabtePhone
                        End If
                    Else
                        S1.MoameleType = "تعويض ملك"
                        S1.MoameleId = S1.IdSabteChangeMelk
                    End If
                Else
                    S1.MoameleType = "فروش ملك"
                    S1.MoameleId = S1.IdSabteMelk
                End If


                Item = New ListViewItem
                ' Row numbers are zero-padded to the digit count of the row total: with 125 rows
                ' the width is 3, so the seventh row shows 007.
                Item.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)
                ' Subitems fill the columns by position, so MoameleId, MoameleType, Bes, Bed and
                ' Mandeh go to columns 1 to 5 in that order.
                Item.SubItems.Add(S1.MoameleId)
                Item.SubItems.Add(S1.MoameleType)
                Item.SubItems.Add(S1.Bes)
                Item.SubItems.Add(S1.Bed)
                Item.SubItems.Add(S1.Mandeh)
                ' Nothing and DBNull are both shown as an empty cell.
                If S1.UserEditor Is Nothing OrElse S1.UserEditor Is System.DBNull.Value Then
                    Item.SubItems.Add("")
                Else
                    Item.SubItems.Add(S1.UserEditor)
                End If


                Item.StateImageIndex = 0
                ' The save item is kept in Tag, so a picker caller gets the whole record and not
                ' just the displayed text.
                Item.Tag = S1
                Item.BackColor = DefaultBackColorForListViewItem
                Item.ForeColor = DefaultForeColorForListViewItem
                LVData.Items.Add(Item)
            Next

            ' NewId is never set to true here, so the first row is selected whenever the list is
            ' not empty.
            If (NewId = False) Then
                If LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
            End If

            Return (True)
        Catch ex As Exception
            If ds IsNot Nothing Then ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return (False)
        End Try
    End Function
    ''' <summary>
    ''' Each data column's Tag holds a PublicDataTypeForColumn that names a field and its data type;
    ''' the row-number column gets Nothing. Columns are keyed "0" to "5" so they can be looked up by
    ''' key right after Add.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing
            LVData.Columns.Add("1", "كد معامله", 150)
            Dim dct1 As New RequireClass.SaveItem.PublicDataTypeForColumn
            dct1.ColumnName = "Id"
            dct1.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Long
            LVData.Columns("1").Tag = dct1
            LVData.Columns.Add("2", "نوع معامله", 150)
            Dim dct2 As New RequireClass.SaveItem.PublicDataTypeForColumn
            dct2.ColumnName = "NameMoeinDaramad"
            dct2.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.String
            LVData.Columns("2").Tag = dct2
            LVData.Columns.Add("3", "مبلغ كميسيون كارشناس", 200)
            Dim dct3 As New RequireClass.SaveItem.PublicDataTypeForColumn
            dct3.ColumnName = "Bedehkar"
            dct3.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Long
            LVData.Columns("3").Tag = dct3
            LVData.Columns.Add("4", "پرداختي", 100)
            Dim dct4 As New RequireClass.SaveItem.PublicDataTypeForColumn
            dct4.ColumnName = "Bestankar"
            dct4.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Long
            LVData.Columns("4").Tag = dct4
            LVData.Columns.Add("5", "مانده", 100)
            Dim dct5 As New RequireClass.SaveItem.PublicDataTypeForColumn
            dct5.ColumnName = "Mandeh"
            dct5.DataType = RequireClass.CssEnum.ShareCssEnum.DataType.Long
            LVData.Columns("5").Tag = dct5

            ' Saved widths are applied last, after all six columns exist, and they replace the
            ' default widths given to Add.
            LoadWidthOFColumn(LVData, Me.Name)

        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ساختن ستون ها با شكست روبرو گرديد.")
            Exit Sub
        End Try
    End Sub
End Class
