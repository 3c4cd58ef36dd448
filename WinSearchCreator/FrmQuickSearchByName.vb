Imports System.Reflection
Imports RequireClass

' The quick search of a list form: the text typed here filters the parent list through its RefreshData.
Public Class FrmQuickSearchByName

    ' When the list is refreshed: on each change of the text, or (LostFocus) only when the box is left or Enter is pressed.
    Public Enum StateRefreshSearch
        ''' <summary>
        ''' Every value except LostFocus refreshes the list on each keystroke, through
        ''' TxtSearch_TextChanged. Enter refreshes in every mode.
        ''' </summary>
        Normal
        LostFocus
        OnVisibleStrSearchPlus
        AddNewSearch
        AutomaticlyByGetSetStrSearchPlus
        Both
        ChengeOfStrSearch
        CombinationFill
        Contains
        DefaultMode
        FalseState
        GetSelectStringsearch
        GetSetSearchAndRefresh
        Named
        None
        NormalSearch
        NotKeepLastSearch
        OnColumn
        OriginalLstView
        ReplaceFilterStr
        SearchAll
        SearchAndDeactivateSearchAndShowShowTextBox
        SearchByFilteringSarGhofli
        SearchControlButtonAndStrSearchPlus
        SearchOnOneColumn
        SearchQuickVam
        SimpleSearch
        StrSearch
        StringSearch
        UpdateTimeSearch
        WhitFirstSearch
        WithStandardSearch
        ctRahnEjareFacilityQuick
        sr_KharidSarGhofli
    End Enum

    ' Which columns the text is looked for in: all searchable columns, or the one the user picks.
    Public Enum SearchOnColumn
        ''' <summary>
        ''' Load reads this. UseAllColumn, AllColumn, AllItem and EntireColumn preselect the
        ''' all-columns item. Any other value preselects the first searchable column, if there is
        ''' one.
        ''' </summary>
        UseAllColumn
        _1Column
        Active
        AllColumn
        AllItem
        BaseOnOneColumn
        ColumnI
        DefaultGrid
        Description
        EntireColumn
        EqualSearch
        FamilyPerson
        FarsiName
        IndexOne
        LikeByFirstLetterInMiddleLetter
        Name
        OnOneColumn
        OrOperation
        SearchByColumn
        SearchByMcurrentControl
        SearchONColumnWorking
        Specific
        StringS
        Text
        TextColumn
        TypeSearchOnColumn
        UserDefine
        WithColumnName
        Word
        contain
        ctRahnEjare
        sk_Food
        tblPerson
    End Enum

    ''' <summary>
    ''' Passed to RefreshData only when that method's first parameter is named ConnStr.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' The form whose public RefreshData is found by reflection. While it is Nothing, searching
    ''' does nothing.
    ''' </summary>
    Private ParentList As Form
    ''' <summary>
    ''' Only the headers whose Tag is a SaveItem.PublicDataTypeForColumn are offered and searched.
    ''' </summary>
    Private Columns As ListView.ColumnHeaderCollection
    ''' <summary>
    ''' Maps each CmbColumn item index to an index in Columns, and item 0 maps to -1 for all
    ''' columns. Example: with columns 0 and 2 tagged, the items are [all, col0, col2] and this list
    ''' is [-1, 0, 2].
    ''' </summary>
    Private ColumnOfItem As New List(Of Integer)
    Public GetSetStateSearch As StateRefreshSearch = StateRefreshSearch.Normal
    ''' <summary>
    ''' The list's own filter. It goes to RefreshData as the second filter, or is joined with the
    ''' typed filter when RefreshData takes only one.
    ''' </summary>
    Public GetSetStrSearchPlus As String = ""
    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown.
    ''' </summary>
    Public MSearchKind As SearchOnColumn = SearchOnColumn.UseAllColumn

    Public WriteOnly Property SetConnStr() As String
        Set(ByVal value As String)
            ConnStr = value
        End Set
    End Property

    Public WriteOnly Property SetMyParentForm() As Form
        Set(ByVal value As Form)
            ParentList = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before Load, which builds CmbColumn and ColumnOfItem from it. CreateFilter reads
    ''' it on every search.
    ''' </summary>
    Public WriteOnly Property ColumnNames() As ListView.ColumnHeaderCollection
        Set(ByVal value As ListView.ColumnHeaderCollection)
            Columns = value
        End Set
    End Property

    Public WriteOnly Property DisplayText() As String
        Set(ByVal value As String)
            Me.Text = "جستجوی سریع " & value
        End Set
    End Property

    Private Sub FrmQuickSearchByName_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Clearing both lists keeps each combo item and its ColumnOfItem entry at the same index.
        CmbColumn.Items.Clear()
        ColumnOfItem.Clear()
        CmbColumn.Items.Add("همه ستون ها")
        ColumnOfItem.Add(-1)
        If Columns IsNot Nothing Then
            For i As Integer = 0 To Columns.Count - 1
                If TypeOf Columns(i).Tag Is SaveItem.PublicDataTypeForColumn Then
                    CmbColumn.Items.Add(Columns(i).Text)
                    ColumnOfItem.Add(i)
                End If
            Next
        End If
        Dim AllColumns As Boolean = Array.IndexOf(New SearchOnColumn() {SearchOnColumn.UseAllColumn, SearchOnColumn.AllColumn, SearchOnColumn.AllItem, SearchOnColumn.EntireColumn}, MSearchKind) >= 0
        ' With no searchable column, only the all-columns item exists, so index 0 is used. Setting
        ' the index raises SelectedIndexChanged, which refreshes only when text is already typed.
        CmbColumn.SelectedIndex = If(AllColumns OrElse CmbColumn.Items.Count = 1, 0, 1)
    End Sub

    ' The WHERE clause of the typed text over the chosen columns, joined to the list's own filter.
    Public Function CreateFilter(ByVal Typed As String) As String
        Dim Parts As New List(Of String)
        ' Doubling single quotes keeps the text inside the SQL literal. For example, O'Neil
        ' becomes O''Neil.
        Typed = Replace(Trim(Typed), "'", "''")
        ' Empty text adds no part, so the function returns "" and the list is not narrowed.
        If Typed <> "" And Columns IsNot Nothing Then
            Dim Chosen As Integer = If(CmbColumn.SelectedIndex > 0, ColumnOfItem(CmbColumn.SelectedIndex), -1)
            For i As Integer = 0 To Columns.Count - 1
                Dim Col As SaveItem.PublicDataTypeForColumn = TryCast(Columns(i).Tag, SaveItem.PublicDataTypeForColumn)
                ' With Chosen = -1, every tagged column is searched. Otherwise only the column at
                ' that index is.
                If Col Is Nothing OrElse (Chosen >= 0 And Chosen <> i) Then Continue For
                Dim Cond As String = ""
                ' String, ShamsiDate and combo columns match as a Unicode substring. The N prefix
                ' makes the literal nvarchar.
                If IsText(Col.DataType) Or Col.IsCombo Then
                    Cond = Col.ColumnName & " Like N'%" & Typed & "%'"
                ElseIf IsNumeric(Typed) Then
                    ' Str puts a leading space before a non-negative number, which Trim removes:
                    ' "12" gives " 12" and then "12". Non-numeric text gives no condition for a
                    ' numeric column.
                    Cond = Col.ColumnName & " = " & Str(Val(Typed)).Trim
                End If
                ' A column that shows only some rows (FixedCondition, e.g. "Bestankar <> 0") searches only those.
                If Cond <> "" And Trim(Col.FixedCondition & "") <> "" Then Cond = "(" & Cond & " And " & Col.FixedCondition & ")"
                If Cond <> "" Then Parts.Add(Cond)
            Next
            ' When no column could take the text (letters typed while only numeric columns are
            ' chosen), "1 = 0" makes the list show no rows instead of all of them.
            If Parts.Count = 0 Then Parts.Add("1 = 0")
        End If
        ' The parts are joined with Or and wrapped, for example " ( Name Like N'%ali%' Or Code =
        ' 12 ) ", so the whole filter can be joined with And as one term.
        Return If(Parts.Count > 0, " ( " & String.Join(" Or ", Parts) & " ) ", "")
    End Function

    ''' <summary>
    ''' Only these two types are matched with Like. Every other non-combo type is matched only by
    ''' numeric equality.
    ''' </summary>
    Private Shared Function IsText(ByVal DataType As CssEnum.ShareCssEnum.DataType) As Boolean
        Return DataType = CssEnum.ShareCssEnum.DataType.String Or DataType = CssEnum.ShareCssEnum.DataType.ShamsiDate
    End Function

    ' Refreshes the parent list: a RefreshData with one filter gets the list's own filter joined with And;
    ' one that takes a second filter gets its own filter there.
    Private Sub RefreshParent()
        If ParentList Is Nothing Then Exit Sub
        Dim Filter As String = CreateFilter(TxtSearch.Text)
        ' Only a public instance method named RefreshData is found. If there is none, nothing is
        ' refreshed.
        Dim Refresh As MethodInfo = ParentList.GetType().GetMethod("RefreshData")
        If Refresh Is Nothing Then Exit Sub
        ' The lists' RefreshData are (ConnStr, StrSearch[, StrSearch2]) or (StrSearch[, StrSearch2]).
        Dim Params() As ParameterInfo = Refresh.GetParameters()
        Dim Args As New List(Of Object)
        ' The first argument is matched by parameter name, not by type.
        If Params.Length > 0 AndAlso Params(0).Name = "ConnStr" Then Args.Add(ConnStr)
        ' Counts the parameters left after ConnStr. Example: (ConnStr, StrSearch, StrSearch2)
        ' leaves 3 - 1 = 2, so both filters go separately. (StrSearch) leaves 1, so they are
        ' joined.
        If Params.Length - Args.Count >= 2 Then
            Args.Add(Filter) : Args.Add(GetSetStrSearchPlus)
        Else
            Args.Add(OtherClass.JoinStrQueryToghether(GetSetStrSearchPlus, Filter, "And"))
        End If
        ' The arguments are built in parameter order. An exception thrown inside RefreshData comes
        ' back wrapped in a TargetInvocationException.
        Refresh.Invoke(ParentList, Args.ToArray())
    End Sub

    Private Sub TxtSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtSearch.TextChanged
        If GetSetStateSearch <> StateRefreshSearch.LostFocus Then RefreshParent()
    End Sub

    Private Sub TxtSearch_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TxtSearch.Leave
        If GetSetStateSearch = StateRefreshSearch.LostFocus Then RefreshParent()
    End Sub

    Private Sub TxtSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then RefreshParent()
        ' Escape closes the form without refreshing.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub CmbColumn_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbColumn.SelectedIndexChanged
        ' With empty text the filter would be "", so changing the column alone changes nothing.
        If TxtSearch.Text <> "" Then RefreshParent()
    End Sub

End Class
