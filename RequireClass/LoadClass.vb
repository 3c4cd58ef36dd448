Imports System.Data.SqlClient

' Loading lists, combo boxes and tables from the database for the forms.
Namespace LoadClass

    ''' <summary>The working years (tblSal: Id is the Shamsi year, StartDay and EndDay Gregorian dates).</summary>
    Public Class LoadComboSal

        ''' <summary>Fills the combo box with every working year (PublicSalSaveItem items, shown by year).</summary>
        Public Sub LoadComboForSal(ByVal Cmb As Object, ByVal ConnStr As String)
            ' Cmb is typed Object, so Items and SelectedIndex are resolved late-bound at run time,
            ' and any control with those members works. Any error is shown in a message box, and
            ' items added before the failure stay in the list.
            Try
                ' Clearing first means a repeated call replaces the list instead of appending to
                ' it.
                Cmb.Items.Clear()
                ' Ordering by Id makes the last item added the one with the greatest Id.
                Dim Dt As DataTable = GetTable(ConnStr, "SELECT Id, StartDay, EndDay, IsActive FROM tblSal ORDER BY Id")
                For Each Row As DataRow In Dt.Rows
                    Cmb.Items.Add(SalFromRow(Row))
                Next
                ' Because of the ascending order, this selects the greatest Id. For rows with Ids
                ' 1401, 1402 and 1403 it picks 1403, at index 2. An empty table leaves the combo
                ' with no selection.
                If Cmb.Items.Count > 0 Then Cmb.SelectedIndex = Cmb.Items.Count - 1
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگزاري دوره هاي كاري.")
            End Try
        End Sub

        ''' <summary>One working year in Obj (a PublicSalSaveItem with Shamsi StartDay and EndDay); Result False when there is none.</summary>
        Public Function LoadOneSal(ByVal IdSal As Object, ByVal ConnStr As String) As ResultBack.PublicResultBackProfessional
            ' R is returned on every path, and callers tell three outcomes apart. Found gives
            ' Result True. Not found gives Result False with ResultError False. Failure gives
            ' ResultError True with the message in Obj_Other.
            Dim R As New ResultBack.PublicResultBackProfessional
            Try
                ' The id is bound as the @Id parameter rather than written into the SQL text. It
                ' passes through NzStr before binding.
                Dim Dt As DataTable = GetTable(ConnStr, "SELECT Id, StartDay, EndDay, IsActive FROM tblSal WHERE Id = @Id", P("@Id", NzStr(IdSal)))
                ' Only the first row is used; any further matching rows are ignored.
                If Dt.Rows.Count > 0 Then
                    R.Obj = SalFromRow(Dt.Rows(0))
                    R.Result = True
                Else
                    R.Result = False
                End If
                ' This is set after both branches, so a missing year counts as a normal outcome,
                ' not an error.
                R.ResultError = False
            Catch ex As Exception
                R.Result = False
                R.ResultError = True
                ' Obj is left unset here. FillDt below does it the other way round, putting the
                ' message in Obj.
                R.Obj_Other = ex.Message
            End Try
            Return R
        End Function

        ''' <summary>
        ''' LoadComboForSal and LoadOneSal both build their items here, so they agree. A new
        ''' ClassDateTime is created for each row.
        ''' </summary>
        Private Function SalFromRow(ByVal Row As DataRow) As SaveItem.PublicSalSaveItem
            Dim Cd As New ClassDateTime
            Dim S As New SaveItem.PublicSalSaveItem
            S.Id = NzStr(Row("Id"))
            ' The raw column value goes to GetshamsiHistory unchanged, so a NULL date reaches that
            ' method as DBNull.
            S.StartDay = Cd.GetshamsiHistory(Row("StartDay"))
            S.EndDay = Cd.GetshamsiHistory(Row("EndDay"))
            ' A NULL IsActive counts as False. AndAlso stops before CBool, which would throw on
            ' DBNull.
            S.IsActive = Row("IsActive") IsNot DBNull.Value AndAlso CBool(Row("IsActive"))
            Return S
        End Function

    End Class

    ''' <summary>The look of the program's lists.</summary>
    Public Class LoadDesign
        ''' <summary>Gives a list the common look: details view, whole-row selection, grid lines, right to left.</summary>
        Public Shared Sub LoadState(ByVal Lst As ListView)
            ' Details view is the view that shows columns, and the settings below only matter with
            ' it.
            Lst.View = View.Details
            Lst.FullRowSelect = True
            Lst.GridLines = True
            ' With False, the chosen row stays highlighted when focus moves to another control,
            ' such as a button.
            Lst.HideSelection = False
            Lst.RightToLeft = RightToLeft.Yes
            ' Mirroring the layout takes effect only together with RightToLeft.Yes, set on the
            ' line before.
            Lst.RightToLeftLayout = True
        End Sub
    End Class

    ''' <summary>Search-form helpers: the columns of a list and the values of a combo column.</summary>
    Public Class FillClass

        ''' <summary>
        ''' The list's columns that carry a PublicDataTypeForColumn in their Tag (each column's caption
        ''' also in the item's Tag3): WinSearchCreator.FrmSearchCreator offers them as its fields.
        ''' </summary>
        Public Function FillArrByLstColumn(ByVal Lst As ListView) As ArrayList
            ' The ColumnHeader objects themselves are collected, in column order, not their Tag
            ' items. Columns whose Tag is not a PublicDataTypeForColumn are skipped.
            Dim Arr As New ArrayList
            For Each Col As ColumnHeader In Lst.Columns
                If TypeOf Col.Tag Is SaveItem.PublicDataTypeForColumn Then
                    Dim Item As SaveItem.PublicDataTypeForColumn = CType(Col.Tag, SaveItem.PublicDataTypeForColumn)
                    ' Tag3 is written only when it is empty, and it is written into the Tag
                    ' object, so it stays on the column after the call. A caption stored earlier
                    ' is kept even if the column text changes later.
                    If Item.Tag3 Is Nothing OrElse NzStr(Item.Tag3) = "" Then Item.Tag3 = Col.Text
                    Arr.Add(Col)
                End If
            Next
            ' When no column qualifies, the result is an empty ArrayList, not Nothing.
            Return Arr
        End Function

        ''' <summary>
        ''' Fills the combo box with the rows of the column's table: the text from its ShowCombo
        ''' column, the value (ListItem.Tag) from its IdName column, under its FixedCondition.
        ''' </summary>
        Public Sub FillCombo(ByVal Sv As SaveItem.PublicDataTypeForColumn, ByVal ConnStr As String, ByVal Cmb As Object)
            ' As in LoadComboForSal, any error goes to a message box, and the combo may be left
            ' partly filled.
            Try
                Cmb.Items.Clear()
                ' The aliases IdValue and ShowValue let the loop read any table the same way. With
                ' IdName "Id", ShowCombo "Name" and table tblBank, the query is "SELECT Id AS
                ' IdValue, Name AS ShowValue FROM tblBank".
                Dim Sql As String = "SELECT " & Sv.IdName & " AS IdValue, " & Sv.ShowCombo & " AS ShowValue FROM " & Sv.tblNameOrViewName
                ' The condition is added only when it is not blank after trimming. It is inserted
                ' as written, so it must already be valid SQL for that table.
                If NzStr(Sv.FixedCondition).Trim <> "" Then Sql &= " WHERE " & Sv.FixedCondition
                ' Sorting by the shown column means the first item selected below is the first in
                ' the server's sort order of the texts.
                Sql &= " ORDER BY " & Sv.ShowCombo
                For Each Row As DataRow In GetTable(ConnStr, Sql).Rows
                    Dim L As New ListItem
                    L.Text = NzStr(Row("ShowValue"))
                    ' Tag keeps the database value as read, DBNull included, while Text goes
                    ' through NzStr.
                    L.Tag = Row("IdValue")
                    Cmb.Items.Add(L)
                Next
                If Cmb.Items.Count > 0 Then Cmb.SelectedIndex = 0
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگزاري اطلاعات.")
            End Try
        End Sub

    End Class

    Namespace LoadDSTable

        ''' <summary>
        ''' The lists of the basic-data forms. Each FillDs... returns a DataSet whose Tables(1) holds
        ''' the rows (Tables(0) stays empty), filtered by the caller's search text, which names the
        ''' columns of the list (Name, Ostan, Shahr ...).
        ''' </summary>
        Public Class FillDs

            ''' <summary>
            ''' Every FillDs method runs through here. The two search texts are joined with And,
            ''' then handed to Wrap together with the base query and "Id", and the result goes to
            ''' GetListDataSet.
            ''' </summary>
            Private Function Run(ByVal ConnStr As String, ByVal Inner As String, ByVal Search As String, ByVal Search2 As String, ByVal ShowError As Boolean) As DataSet
                Try
                    ' JoinStrQueryToghether drops a blank part. "Name Like 'a%'" with "" gives
                    ' just the first text, and two texts A and B give "(A) And (B)".
                    Return GetListDataSet(ConnStr, Wrap(Inner, OtherClass.JoinStrQueryToghether(Search, Search2, "And"), "Id"))
                Catch ex As Exception
                    If ShowError Then
                        DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگزاري اطلاعات.")
                    End If
                    ' On failure a two-table DataSet is still returned, so callers reading
                    ' Tables(1) get an empty table named "Table" rather than an index error.
                    Dim Ds As New DataSet
                    Ds.Tables.Add(New DataTable)
                    Ds.Tables.Add(New DataTable("Table"))
                    Return Ds
                End Try
            End Function

            Public Function FillDsBank(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT Id, Name FROM tblBank", StrSearch, "", ShowError)
            End Function

            Public Function FillDsShobe(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                ' Because of the INNER JOIN, a branch whose IdBank has no row in tblBank is left
                ' out. The bank name is exposed as the column Bank.
                Return Run(ConnStr, "SELECT s.Id, s.Name, s.IdBank, b.Name AS Bank FROM tblShobe s INNER JOIN tblBank b ON b.Id = s.IdBank", StrSearch, "", ShowError)
            End Function

            Public Function FillDsShahr(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT s.Id, s.Name, s.IdOstan, o.Name AS Ostan FROM tblShahr s INNER JOIN tblOstan o ON o.Id = s.IdOstan", StrSearch, "", ShowError)
            End Function

            Public Function FillDsMantaghe(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                ' A region appears only when both its city and that city's province exist. Shahr
                ' and Ostan carry those names so search texts can refer to them.
                Return Run(ConnStr, "SELECT m.Id, m.Name, m.IdShahr, s.Name AS Shahr, s.IdOstan, o.Name AS Ostan FROM tblMantaghe m " &
                           "INNER JOIN tblShahr s ON s.Id = m.IdShahr INNER JOIN tblOstan o ON o.Id = s.IdOstan", StrSearch, "", ShowError)
            End Function

            Public Function FillDsFacility(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT Id, Name, TypeFacility FROM tblFacility", StrSearch, "", ShowError)
            End Function

            ''' <summary>
            ''' This is the only list that takes a second search text, and the two texts are joined
            ''' with And.
            ''' </summary>
            Public Function FillDsFacilityDetails(ByVal ConnStr As String, ByVal StrSearch As String, ByVal StrSearch2 As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT d.Id, d.Name, d.IdFacility, f.Name AS Facility, f.TypeFacility, d.ViewFacility FROM tblFacilityDetails d " &
                           "INNER JOIN tblFacility f ON f.Id = d.IdFacility", StrSearch, StrSearch2, ShowError)
            End Function

            ' The lists of BasicData's FrmSal, FrmOstan, FrmNama, FrmKarbari, FrmJahat, FrmHazine,
            ' FrmNerkhEjare, FrmNerkhKarshenas and FrmDaramad (the income headings, tblMoein under IdKol 105).
            Public Function FillDsSal(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                ' Unlike SalFromRow, the dates are not converted here and stay as stored.
                Return Run(ConnStr, "SELECT Id, StartDay, EndDay, IsActive FROM tblSal", StrSearch, "", ShowError)
            End Function

            Public Function FillDsOstan(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT Id, Name FROM tblOstan", StrSearch, "", ShowError)
            End Function

            Public Function FillDsNama(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT Id, Name FROM tblNama", StrSearch, "", ShowError)
            End Function

            Public Function FillDsKarbari(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT Id, Name FROM tblTypeKarbari", StrSearch, "", ShowError)
            End Function

            Public Function FillDsJahat(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT Id, Name FROM tblJahat", StrSearch, "", ShowError)
            End Function

            Public Function FillDsHazine(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT Id, Name FROM tblHazine", StrSearch, "", ShowError)
            End Function

            Public Function FillDsNerkhEjare(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                ' Kasr joins the two parts with a slash, so SoratKasr 3 and MakhrajKasr 4 give
                ' "3/4". SQL Server's CONCAT treats NULL as empty, so a NULL denominator gives
                ' "3/".
                Return Run(ConnStr, "SELECT Id, SoratKasr, MakhrajKasr, CONCAT(SoratKasr, '/', MakhrajKasr) AS Kasr FROM tblNerkhEjare", StrSearch, "", ShowError)
            End Function

            Public Function FillDsNerkhKarshenas(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT Id, Name FROM tblNerkhKarshenas", StrSearch, "", ShowError)
            End Function

            Public Function FillDsDaramad(ByVal ConnStr As String, ByVal StrSearch As String, ByVal ShowError As Boolean) As DataSet
                Return Run(ConnStr, "SELECT Id, Name FROM tblMoein WHERE IdKol = 105", StrSearch, "", ShowError)
            End Function

            ''' <summary>Rows of a view under a condition and order, as a DataTable in Obj.</summary>
            Private Function FillDt(ByVal ConnStr As String, ByVal Source As String, ByVal Where As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
                ' On success Obj holds the DataTable. On failure Obj holds the exception message
                ' and Obj_Other the user text, so callers must check ResultError before casting
                ' Obj.
                Dim R As New ResultBack.PublicResultBackProfessional
                Try
                    ' Every column of Source is returned. Source may be a table, a view, or a
                    ' parenthesised derived table with an alias, as FillDtReportFiles_Small
                    ' passes.
                    Dim Sql As String = "SELECT * FROM " & Source
                    ' Each clause is appended only when non-blank. For example, Where "Id = 5"
                    ' with a blank OrderBy on VIEW_SabteVam gives "SELECT * FROM VIEW_SabteVam
                    ' WHERE Id = 5".
                    If NzStr(Where).Trim <> "" Then Sql &= " WHERE " & Where
                    If NzStr(OrderBy).Trim <> "" Then Sql &= " ORDER BY " & OrderBy
                    R.Obj = GetTable(ConnStr, Sql)
                    R.Result = True
                    R.ResultError = False
                Catch ex As Exception
                    R.Obj = ex.Message
                    R.Obj_Other = "بروز خطا در هنگام بارگزاري اطلاعات ."
                    R.Result = False
                    R.ResultError = True
                End Try
                Return R
            End Function

            Public Function FillDtVIEW_SabteChangeMelk(ByVal ConnStr As String, ByVal Where As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
                ' These wrappers differ only in the fixed view name they pass to FillDt.
                Return FillDt(ConnStr, "VIEW_SabteChangeMelk", Where, OrderBy)
            End Function

            Public Function FillDtVIEW_SabteMelk(ByVal ConnStr As String, ByVal Where As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
                Return FillDt(ConnStr, "VIEW_SabteMelk", Where, OrderBy)
            End Function

            Public Function FillDtVIEW_SabtePhone(ByVal ConnStr As String, ByVal Where As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
                Return FillDt(ConnStr, "VIEW_SabtePhone", Where, OrderBy)
            End Function

            Public Function FillDtVIEW_SabtePishForoosh(ByVal ConnStr As String, ByVal Where As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
                Return FillDt(ConnStr, "VIEW_SabtePishForoosh", Where, OrderBy)
            End Function

            Public Function FillDtVIEW_SabteRahnEjare(ByVal ConnStr As String, ByVal Where As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
                Return FillDt(ConnStr, "VIEW_SabteRahnEjare", Where, OrderBy)
            End Function

            Public Function FillDtVIEW_SabteSarGhofli(ByVal ConnStr As String, ByVal Where As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
                Return FillDt(ConnStr, "VIEW_SabteSarGhofli", Where, OrderBy)
            End Function

            Public Function FillDtVIEW_SabteVam(ByVal ConnStr As String, ByVal Where As String, ByVal OrderBy As String) As ResultBack.PublicResultBackProfessional
                Return FillDt(ConnStr, "VIEW_SabteVam", Where, OrderBy)
            End Function

            ''' <summary>The first designed report (tblReportFiles) matching the condition, with its file.</summary>
            Public Function FillDtReportFiles_Top1(ByVal ConnStr As String, ByVal Where As String, ByVal OrderBy As String, ByVal Extra As Object) As ResultBack.PublicResultBackProfessional
                ' The whole matching set is read first and trimmed afterwards.
                Dim R As ResultBack.PublicResultBackProfessional = FillDt(ConnStr, "tblReportFiles", Where, OrderBy)
                ' Trimming happens only on success, because after a failure Obj holds a string and
                ' the cast would throw.
                If R.Result AndAlso Not R.ResultError Then
                    Dim Dt As DataTable = CType(R.Obj, DataTable)
                    ' Rows are removed from the end until one remains, so the kept row is the
                    ' first in OrderBy order. With four rows, rows 3, 2 and 1 are removed. An
                    ' empty result stays empty.
                    While Dt.Rows.Count > 1
                        Dt.Rows.RemoveAt(Dt.Rows.Count - 1)
                    End While
                End If
                Return R
            End Function

            ''' <summary>The designed reports (tblReportFiles) matching the condition, without their files.</summary>
            Public Function FillDtReportFiles_Small(ByVal ConnStr As String, ByVal Where As String, ByVal OrderBy As String, ByVal Extra As Object) As ResultBack.PublicResultBackProfessional
                ' The derived table T exposes only these six columns, so the file column is not
                ' read. Where and OrderBy may refer only to these columns.
                Return FillDt(ConnStr, "(SELECT Id, IdSoftware, IdS, DefaultIndex, [Desc], UserName FROM tblReportFiles) T", Where, OrderBy)
            End Function

        End Class

    End Namespace

End Namespace
