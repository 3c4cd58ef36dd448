Imports Xunit

' More of what the tests share: rows found by any cell, pickers' choices set as the pickers set them,
' the lists' quick search, the owner filter and the one-editor mark.
Public Module Helpers
    ''' <summary>The list's row that shows Text in any column, or Nothing.</summary>
    Public Function RowWith(ByVal List As ListView, ByVal Text As String) As ListViewItem
        For Each Itm As ListViewItem In List.Items
            For Each Cell As ListViewItem.ListViewSubItem In Itm.SubItems
                If Cell.Text = Text Then Return Itm
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>Sets a control's Tag, as a picker of the form does.</summary>
    Public Sub SetTag(ByVal Frm As Form, ByVal Name As String, ByVal Value As Object)
        Find(Frm, Name).Tag = Value
    End Sub

    ''' <summary>
    ''' The list's quick search: its menu item 9 opens WinSearchCreator.FrmQuickSearchByName, where the
    ''' column captioned Column is picked and Value typed; the typing refreshes the list. Gives the
    ''' filter the box made.
    ''' </summary>
    Public Function QuickSearch(ByVal List As Form, ByVal Column As String, ByVal Value As String) As String
        ClickMenu(List, "ToolStripMenuItem9")
        NoErrors()
        Dim Q As WinSearchCreator.FrmQuickSearchByName = Nothing
        For Each F As Form In Application.OpenForms
            If TypeOf F Is WinSearchCreator.FrmQuickSearchByName Then Q = F
        Next
        Assert.NotNull(Q)
        Try
            CType(Find(Q, "CmbColumn"), ComboBox).SelectedItem = Column
            Answering(Sub() SetText(Q, "TxtSearch", Value))
            NoErrors()
            Assert.NotEqual(0, Lv(List).Items.Count)
            For Each Itm As ListViewItem In Lv(List).Items
                Assert.Same(Itm, RowWith(Lv(List), Value))
            Next
            Return Q.CreateFilter(Value)
        Finally
            Q.Close()
        End Try
    End Function

    Public Function AllControls(ByVal Parent As Control) As List(Of Control)
        Dim All As New List(Of Control)
        For Each C As Control In Parent.Controls
            All.Add(C)
            All.AddRange(AllControls(C))
        Next
        Return All
    End Function

    ''' <summary>
    ''' The filter that keeps a list to this test's owner: the database is shared with the other
    ''' parts' tests, whose rows need not carry everything a list shows.
    ''' </summary>
    Public Function Mine(ByVal B As Seed) As String
        Return "IdPersons = " & B.Person.Id
    End Function

    ''' <summary>Who has the row open (its UserEditor), "" when no one.</summary>
    Public Function Editor(ByVal Table As String, ByVal Id As Object) As String
        Dim V As Object = Scalar("SELECT UserEditor FROM " & Table & " WHERE Id = @i", "@i", Id)
        If V Is Nothing OrElse IsDBNull(V) Then Return ""
        Return CStr(V)
    End Function
End Module
