Imports RequireClass
Public Class frmSanad_Moameleh
    ''' <summary>
    ''' Connection string is filled in during Load, so FillDs can only run once the form has loaded.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' Person filter for the list. Zero means every person; any other value limits the rows to that
    ''' IdPersons. Load reads it once through GetSetIdPersons, so it must be set before the form is
    ''' shown.
    ''' </summary>
    Dim IdSearch As Decimal = Decimal.Zero
    Dim Svitem As New SaveItem.PublicSanad_MoameleSaveItem
    Dim SV As New SaveItem.PublicSanad_MoameleSaveItem

    Public Property GetSetSV() As SaveItem.PublicSanad_MoameleSaveItem
        Get
            Return SV
        End Get
        Set(ByVal value As SaveItem.PublicSanad_MoameleSaveItem)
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
    ''' When True, the form works as a picker: Enter or a double click stores the selection in Tag
    ''' and closes the form. When False, both handlers below do nothing.
    ''' </summary>
    Dim DoubleClickOrEnter As Boolean = False
#Region "Property"
    Public Property ISDoubleClickOrEnter() As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    ''' <summary>
    ''' Only Enter reacts and other keys are ignored. With no selected row, Tag becomes Nothing, so
    ''' after the form closes Tag shows whether anything was picked.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVData.KeyDown
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then
                If LVData.SelectedItems.Count > 0 Then
                    ' Tag holds the SelectedItems collection of LVData. Each item in it carries,
                    ' in its own Tag, the PublicSanad_MoameleSaveItem built in FillLst.
                    Me.Tag = LVData.SelectedItems
                Else
                    Me.Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the Enter path, so a mouse pick and a keyboard pick leave Tag in the same shape.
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

#End Region

    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem0341"

    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            ' The setters for the menu name and user name trim their input, so callers' leading or
            ' trailing spaces are never stored.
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

    Dim NewSalId As String = ""
    ''' <summary>
    ''' Fiscal-year id that FillDs passes to LoadOneSal to get the year's start and end dates. It is
    ''' read during Load, so it must be set before the form is shown.
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property

    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: the connection string must exist before RefreshData queries the database,
        ' and the columns must exist before the list state is loaded and rows are added.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        CreateColumn()
        Call LoadClass.LoadDesign.LoadState(LVData)

        ' The returned flag is not used. Failures are already reported by message boxes inside
        ' FillDs and FillLst.
        RefreshData(GetSetIdPersons)
    End Sub

    Private Sub FrmSanad_MandehSaveItem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Widths are saved under Me.Name, the same key CreateColumn uses to reload them, so column
        ' sizes carry over between openings.
        Call DesignClass.SaveWidthOFColumn(LVData, Me.Name)
    End Sub


    ''' <summary>
    ''' Has no As clause, so it returns Object. It passes on FillLst's Boolean, which is False when
    ''' FillDs gave back Nothing.
    ''' </summary>
    Private Function RefreshData(ByVal IdSearch As Decimal)

        Return FillLst(FillDs(IdSearch))
    End Function

    Private Function FillDs(ByVal StrSe As Decimal)
        Dim Ds As New DataSet
        Dim Dt As New DataTable
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cn As New SqlClient.SqlConnection(ConnStr)
        Dim Adp As New SqlClient.SqlDataAdapter
        Try
            Dim StrQty As String = ""
            Dim Svitem As New SaveItem.PublicSalSaveItem
            ' The query runs only when the year lookup reports Result True and ResultError False.
            ' Otherwise an error box is shown and the function ends without a Return, so the
            ' caller gets Nothing.
            Dim R = New LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
            If R.Result And R.ResultError = False Then
                Svitem = R.Obj
                ' Only parameter placeholders are put into the SQL text. The year's dates, after
                ' conversion by ClassDateTime.miladi, are bound as parameter values.
                StrQty = " SanadDate >= @StartDay " & _
                         "And SanadDate <= @EndDay"
                Cmd.Parameters.AddWithValue("@StartDay", New ClassDateTime().miladi(Svitem.StartDay))
                Cmd.Parameters.AddWithValue("@EndDay", New ClassDateTime().miladi(Svitem.EndDay))

                ' Zero lists the balances of all persons. Any other value adds the IdPersons
                ' condition. For example, 15 binds @IdPersons to 15.
                If StrSe = 0 Then
                    ' Grouping by all seven ids gives one row per transaction, and HAVING keeps
                    ' only rows with a nonzero balance. Example: bed 800 and bes 300 give BedBes
                    ' 500 and the row is kept. Bed 500 and bes 500 give 0 and the row is dropped.
                    Cmd.CommandText = "SELECT SUM(Bedehkar) AS bed, SUM(Bestankar) AS bes, IdSabteMelk, " & _
                                      "IdSabteChangeMelk, IdSabtePhone, IdSabteVam, IdSabteSarGhofli, " & _
                                      "IdSabtePishForoosh, IdSabteRahnEjare, SUM(Bedehkar) - SUM(Bestankar) AS BedBes " & _
                                      "FROM dbo.VIEW_Sanad_Moamele WHERE ((IdSabteMelk IS NOT NULL)" & _
                                      "OR (IdSabteChangeMelk IS NOT NULL) OR(IdSabtePhone IS NOT NULL)" & _
                                      " OR (IdSabteVam IS NOT NULL) OR(IdSabteSarGhofli IS NOT NULL)" & _
                                      " OR (IdSabtePishForoosh IS NOT NULL)" & _
                                      " OR (IdSabteRahnEjare IS NOT NULL) ) And (" & StrQty & ") " & _
                                      "GROUP BY IdSabteMelk, IdSabteChangeMelk, IdSabtePhone, IdSabteVam, " & _
                                      "IdSabteSarGhofli, IdSabtePishForoosh, IdSabteRahnEjare HAVING " & _
                                      "(SUM(Bedehkar) - SUM(Bestankar) <> 0)"
                Else

                    Cmd.CommandText = "SELECT SUM(Bedehkar)AS bed, SUM(Bestankar)AS bes," & _
                                      "IdSabteMelk,IdSabteChangeMelk,IdSabtePhone,IdSabteVam,IdSabteSarGhofli, " & _
                                      " IdSabtePishForoosh,IdSabteRahnEjare,SUM(Bedehkar) - SUM(Bestankar) AS BedBes " & _
                                      " FROM dbo.VIEW_Sanad_Moamele WHERE (IdPersons= @IdPersons) and " & _
                                      " ((IdSabteMelk Is Not NULL) Or (IdSabteChangeMelk Is Not NULL) " & _
                                      "Or (IdSabtePhone Is Not NULL) Or (IdSabteVam IS NOT NULL) " & _
                                      "OR(IdSabteSarGhofli IS NOT NULL) OR (IdSabtePishForoosh IS NOT NULL) " & _
                                      "OR (IdSabteRahnEjare IS NOT NULL)) " & _
                                       " And (" & StrQty & ") GROUP BY IdSabteMelk, IdSabteChangeMelk, IdSabtePhone, IdSabteVam, IdSabteSarGhofli, " & _
                                       "IdSabtePishForoosh, IdSabteRahnEjare HAVING " & _
                                       "     (SUM(Bedehkar) - SUM(Bestankar) <> 0)"
                    Cmd.Parameters.AddWithValue("@IdPersons", StrSe)
                End If

                ' The empty table takes index 0. Fill finds no table named Table and creates a new
                ' one for the results at index 1, which is why FillLst reads Tables(1). Without
                ' this line the results would sit at index 0.
                Ds.Tables.Add(Dt)
                Adp.SelectCommand = Cmd
                Cmd.Connection = Cn
                Cn.Open()
                Adp.Fill(Ds)
                Cn.Close()

                Return Ds
            Else
                DialogDescription.Show.ErrorMsgBox("", False, _
                                                "بروز خطادرهنگام گرد آوري اطلاعات مربوط به سال جاري.")
            End If
        Catch ex As Exception
            ' Any query error is reported to the user here, and the caller only sees Nothing.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, _
                                    "بارگذاري اطلاعات با شكست روبرو گرديد.")
            Return Nothing
        Finally
            ' Closes the connection if an exception was thrown between Open and Close.
            If Cn.State = ConnectionState.Open Then Cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' If ds is Nothing, the first Tables access throws. The catch then shows nothing because ds is
    ''' Nothing, and it returns False, so an error already reported by FillDs is not reported a
    ''' second time.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim Find As Boolean = False
            Dim IdSearch As String = 0

            For i = 0 To ds.Tables(1).Rows.Count - 1

                Dim Svitem As New SaveItem.PublicSanad_MoameleSaveItem
                ' The SQL aliases are lowercase bed and bes. DataRow column lookup ignores case,
                ' so Bed and Bes still match.
                Svitem.Bed = CType(ds.Tables(1).Rows(i)("Bed"), Decimal)
                Svitem.Bes = CType(ds.Tables(1).Rows(i)("Bes"), Decimal)
                ' A NULL id is stored as 0, so the type selection below can treat zero as an
                ' absent transaction.
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteMelk")) Then
                    Svitem.IdSabteMelk = 0
                Else
                    Svitem.IdSabteMelk = CType(ds.Tables(1).Rows(i)("IdSabteMelk"), String)
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteChangeMelk")) Then
                    Svitem.IdSabteChangeMelk = 0
                Else
                    Svitem.IdSabteChangeMelk = CType(ds.Tables(1).Rows(i)("IdSabteChangeMelk"), String)
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabtePhone")) Then
                    Svitem.IdSabtePhone = 0
                Else
                    Svitem.IdSabtePhone = CType(ds.Tables(1).Rows(i)("IdSabtePhone"), String)
                End If

                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteVam")) Then
                    Svitem.IdSabteVam = 0
                Else
                    Svitem.IdSabteVam = CType(ds.Tables(1).Rows(i)("IdSabteVam"), String)
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteSarGhofli")) Then
                    Svitem.IdSabteSarGhofli = 0
                Else
                    Svitem.IdSabteSarGhofli = CType(ds.Tables(1).Rows(i)("IdSabteSarGhofli"), String)
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabtePishForoosh")) Then
                    Svitem.IdSabtePishForoosh = 0
                Else
                    Svitem.IdSabtePishForoosh = CType(ds.Tables(1).Rows(i)("IdSabtePishForoosh"), String)
                End If
                If IsDBNull(ds.Tables(1).Rows(i)("IdSabteRahnEjare")) Then
                    Svitem.IdSabteRahnEjare = 0
                Else
                    Svitem.IdSabteRahnEjare = CType(ds.Tables(1).Rows(i)("IdSabteRahnEjare"), String)
                End If

                Svitem.Mandeh = CType(ds.Tables(1).Rows(i)("BedBes"), Decimal)
                ' The first nonzero id in this fixed order sets the type and id: Melk, ChangeMelk,
                ' Phone, Vam, SarGhofli, PishForoosh, RahnEjare. Example: with IdSabteMelk 0 and
                ' IdSabtePhone 42, the type is phone sale and MoameleId is 42.
                If Svitem.IdSabteMelk = 0 Then
                    If Svitem.IdSabteChangeMelk = 0 Then
                        If Svitem.IdSabtePhone = 0 Then
                            If Svitem.IdSabteVam = 0 Then
                                If Svitem.IdSabteSarGhofli = 0 Then
                                    If Svitem.IdSabtePishForoosh = 0 Then
                                        ' If all seven ids are zero, MoameleType and MoameleId
                                        ' keep whatever the new item started with.
                                        If Svitem.IdSabteRahnEjare = 0 Then

                                        Else
                                            Svitem.MoameleType = "رهن و اجاره"
                                            Svitem.MoameleId = Svitem.IdSabteRahnEjare
                                        End If
                                    Else
                                        Svitem.MoameleType = "پيش فروش"
                                        Svitem.MoameleId = Svitem.IdSabtePishForoosh
                                    End If
                                Else
                                    Svitem.MoameleType = "فروش سرقفلي"
                                    Svitem.MoameleId = Svitem.IdSabteSarGhofli
                                End If
                            Else
                                Svitem.MoameleType = "فروش وام"
                                Svitem.MoameleId = Svitem.IdSabteVam
                            End If
                        Else
                            Svitem.MoameleType = "فروش تلفن"
                            Svitem.MoameleId = Svitem.IdSabtePhone
                        End If
                    Else
                        Svitem.MoameleType = "تعويض ملك"
                        Svitem.MoameleId = Svitem.IdSabteChangeMelk
                    End If
                Else
                    Svitem.MoameleType = "فروش ملك"
                    Svitem.MoameleId = Svitem.IdSabteMelk
                End If

                Dim lvi As New ListViewItem

                ' Row numbers are zero-padded to the number of digits in the row count. Example:
                ' with 120 rows the format is {0:D3}, so the fifth row shows 005.
                lvi.Text = String.Format("{0:D" & CStr(ds.Tables(1).Rows.Count).Length & "}", i + 1)
                lvi.SubItems.Add(Svitem.MoameleId)
                lvi.SubItems.Add(Svitem.MoameleType)
                lvi.SubItems.Add(Svitem.Bed)
                lvi.SubItems.Add(Svitem.Bes)
                lvi.SubItems.Add(Svitem.Mandeh)
                ' Falls back to an empty subitem when UserEditor is Nothing or DBNull, so every
                ' row has the same number of subitems.
                If Svitem.UserEditor IsNot Nothing AndAlso Not Svitem.UserEditor Is System.DBNull.Value Then
                    lvi.SubItems.Add(Svitem.UserEditor)
                Else
                    lvi.SubItems.Add("")
                End If

                lvi.StateImageIndex = 0

                ' The full item travels in the row's Tag, and that is what the picker handlers
                ' return through SelectedItems.
                lvi.Tag = Svitem
                lvi.BackColor = DesignClass.DefaultBackColorForListViewItem
                lvi.ForeColor = DesignClass.DefaultForeColorForListViewItem

                LVData.Items.Add(lvi)

            Next
            ' Find is never set to True in this method, so the first row is selected whenever the
            ' list is not empty. This lets Enter pick it at once.
            If Find = False Then
                If LVData.Items.Count > 0 Then LVData.Items.Item(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            If ds IsNot Nothing Then DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش اطلاعات.")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Column keys "0" through "5" are the names used to reach each header. Every data column
    ''' carries a PublicDataTypeForColumn in its Tag, with a source column name and type. The
    ''' row-number column has no Tag.
    ''' </summary>
    Private Sub CreateColumn()
        Try
            LVData.Columns.Clear()
            LVData.Columns.Add("0", "رديف", 60)
            LVData.Columns("0").Tag = Nothing
            LVData.Columns.Add("1", "كد معامله", 150)
            Dim SaveItem01 As New SaveItem.PublicDataTypeForColumn
            SaveItem01.ColumnName = "Id"
            SaveItem01.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("1").Tag = SaveItem01
            LVData.Columns.Add("2", "نوع معامله", 150)
            Dim SaveItem02 As New SaveItem.PublicDataTypeForColumn
            SaveItem02.ColumnName = "NameMoeinDaramad"
            SaveItem02.DataType = CssEnum.ShareCssEnum.DataType.NVarchar
            LVData.Columns("2").Tag = SaveItem02
            LVData.Columns.Add("3", "مبلغ كميسيون", 200)
            Dim SaveItem03 As New SaveItem.PublicDataTypeForColumn
            SaveItem03.ColumnName = "Bedehkar"
            SaveItem03.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("3").Tag = SaveItem03
            LVData.Columns.Add("4", "دريافتي", 100)
            Dim SaveItem04 As New SaveItem.PublicDataTypeForColumn
            SaveItem04.ColumnName = "Bestankar"
            SaveItem04.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("4").Tag = SaveItem04
            LVData.Columns.Add("5", "مانده", 100)
            Dim SaveItem05 As New SaveItem.PublicDataTypeForColumn
            SaveItem05.ColumnName = "Mandeh"
            SaveItem05.DataType = CssEnum.ShareCssEnum.DataType.Int
            LVData.Columns("5").Tag = SaveItem05

            ' Saved widths are applied only after all columns exist, and they override the default
            ' widths given above.
            DesignClass.LoadWidthOFColumn(LVData, Me.Name)

        Catch ex As Exception

            ' An error while building the columns is shown to the user but does not stop Load,
            ' which goes on to fill the list.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, _
                                    "ساختن ستون ها با شكست روبرو گرديد.")
        End Try

    End Sub

End Class
