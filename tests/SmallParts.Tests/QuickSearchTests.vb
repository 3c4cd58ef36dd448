Imports Xunit
Imports RequireClass
Imports WinSearchCreator

Public Class QuickSearchTests
    ' A list form as the 007 lists are: RefreshData(StrSearch, StrSearch2), the second being the list's own filter.
    Public Class ListForm
        Inherits Form
        ''' <summary>
        ''' Each RefreshData call appends "StrSearch|StrSearch2", so the test can read the last
        ''' filter the quick search sent.
        ''' </summary>
        Public Filters As New List(Of String)
        Public Function RefreshData(ByVal StrSearch As String, ByVal StrSearch2 As String) As Boolean
            Filters.Add(StrSearch & "|" & StrSearch2)
            Return True
        End Function
    End Class

    <Fact>
    Public Sub TypedTextBecomesTheListsFilterOverItsTaggedColumns()
        Dim Lv As New ListView
        Lv.Columns.Add("رديف")
        ' Only columns tagged with PublicDataTypeForColumn take part in the search. The untagged
        ' first column is left out of the filter.
        Lv.Columns.Add("نام").Tag = New SaveItem.PublicDataTypeForColumn With {.ColumnName = "Name", .DataType = CssEnum.ShareCssEnum.DataType.String}
        Lv.Columns.Add("مبلغ").Tag = New SaveItem.PublicDataTypeForColumn With {.ColumnName = "Price", .DataType = CssEnum.ShareCssEnum.DataType.Money}
        Dim Parent As New ListForm
        ' GetSetStrSearchPlus reaches RefreshData unchanged as its second argument, the list's own
        ' filter.
        Dim Quick As New FrmQuickSearchByName With {.GetSetStrSearchPlus = "IdSal = 1", .MSearchKind = FrmQuickSearchByName.SearchOnColumn.AllColumn}
        Quick.SetMyParentForm = Parent
        Quick.ColumnNames = Lv.Columns
        Quick.Show()
        Find(Quick, "TxtSearch").Text = "12"
        Quick.Close()
        ' After "12" is typed and the form is closed, the last filter joins the tagged columns
        ' with Or. The String column gets Like with % on both sides, and the Money column gets an
        ' equality. The plus filter follows after "|".
        Assert.Equal(" ( Name Like N'%12%' Or Price = 12 ) |IdSal = 1", Parent.Filters.Last())
    End Sub

    ' MenuItem0161 banks: the quick search of FrmBank's list (its menu item ToolStripMenuItem9) narrows the list as the user types.
    <Fact>
    Public Sub QuickSearchNarrowsTheBankList()
        ' The last 8 characters of A are its random suffix, so they match A alone and not B or any
        ' other bank.
        Dim A As String = UniqueName("بانك الف"), B As String = UniqueName("بانك ب")
        Scalar("INSERT INTO tblBank (Name) VALUES (@a), (@b)", "@a", A, "@b", B)
        Dim Bank As New BasicData.FrmBank With {.GetSetUserName = "admin"}
        Try
            Bank.Show()
            Application.DoEvents()
            Dim List As ListView = CType(Find(Bank, "LVData"), ListView)
            Assert.True(List.Items.Count >= 2)
            ' ToolStripMenuItem9 opens the quick search without blocking, so Shown finds it
            ' straight away.
            List.ContextMenuStrip.Items("ToolStripMenuItem9").PerformClick()
            Dim Quick As FrmQuickSearchByName = Shown(Of FrmQuickSearchByName)()
            Find(Quick, "TxtSearch").Text = A.Substring(A.Length - 8)
            ' Each change of the search text refills the list at once. Clearing the text brings
            ' the other rows back.
            Assert.Equal(1, List.Items.Count)
            Assert.Equal(A, List.Items(0).SubItems(1).Text)
            Find(Quick, "TxtSearch").Text = ""
            Assert.True(List.Items.Count >= 2)
            Quick.Close()
        Finally
            Bank.Close()
            Scalar("DELETE FROM tblBank WHERE Name IN (@a, @b)", "@a", A, "@b", B)
        End Try
    End Sub

    ' The advanced search of a list (FrmSearchCreator on the list's tagged columns, as the 007 lists open it): its filter narrows the list.
    <Fact>
    Public Sub SearchCreatorFilterNarrowsTheBankList()
        Dim A As String = UniqueName("بانك ج"), B As String = UniqueName("بانك د")
        Scalar("INSERT INTO tblBank (Name) VALUES (@a), (@b)", "@a", A, "@b", B)
        Dim Bank As New BasicData.FrmBank With {.GetSetUserName = "admin"}
        Try
            Bank.Show()
            Application.DoEvents()
            Dim List As ListView = CType(Find(Bank, "LVData"), ListView)
            ' FillArrByLstColumn builds the search form's column list from the bank list's own
            ' columns.
            Dim Search As New FrmSearchCreator With {.GetSetListColumn_PublicDataTypeForColumn = New LoadClass.FillClass().FillArrByLstColumn(List)}
            Dim Typed As Boolean = False
            Driving(Sub() Search.ShowDialog(), Sub()
                                                   If Typed OrElse Not Search.Visible Then Exit Sub
                                                   Typed = True
                                                   ' The first condition group's Tag holds its
                                                   ' controls: Tag4 is the comparison box and Tag6 is
                                                   ' the value box. These calls are late-bound. The
                                                   ' comparison whose item Tag is "%_%" is chosen, and
                                                   ' the value is A's random suffix.
                                                   Dim Condition As Object = Find(Search, "Panel1").Controls.OfType(Of GroupBox)().First().Tag
                                                   Dim Compare As ComboBox = Condition.Tag4
                                                   Compare.SelectedIndex = Compare.Items.Cast(Of Object)().ToList().FindIndex(Function(I) I.Tag = "%_%")
                                                   Condition.Tag6.Text = A.Substring(A.Length - 8)
                                                   ClickLater(Search, "BtnSearch")
                                               End Sub)
            NoErrors()
            ' The search form leaves its filter in its Tag. The test passes it to RefreshData as
            ' the second argument, after the connection string, and only A should then remain.
            Assert.True(Bank.RefreshData(ConnStr, CStr(Search.Tag)))
            Assert.Equal(1, List.Items.Count)
            Assert.Equal(A, List.Items(0).SubItems(1).Text)
        Finally
            Bank.Close()
            ' The inserted banks are removed even if an assertion fails.
            Scalar("DELETE FROM tblBank WHERE Name IN (@a, @b)", "@a", A, "@b", B)
        End Try
    End Sub
End Class
