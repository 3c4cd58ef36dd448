Imports Xunit

' More of what the tests share: rows found by any cell, pickers' choices set as the pickers set them,
' the generic search dialog's filter and the one-editor mark.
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
    ''' The filter WinSearchCreator.FrmSearchCreator builds for "Column = Value" over the list's
    ''' columns, as the list's search item hands it the columns.
    ''' </summary>
    Public Function SearchCreatorFilter(ByVal List As ListView, ByVal Column As String, ByVal Value As String) As String
        Dim Frm As New WinSearchCreator.FrmSearchCreator
        Frm.GetSetListColumn_PublicDataTypeForColumn = (New RequireClass.LoadClass.FillClass).FillArrByLstColumn(List)
        Open(Frm)
        Try
            Dim Box As GroupBox = Nothing
            For Each C As Control In AllControls(Frm)
                If TypeOf C Is GroupBox AndAlso TypeOf C.Tag Is RequireClass.ListItem Then Box = C : Exit For
            Next
            Assert.NotNull(Box)
            Dim Field As ComboBox = Box.Tag.Tag2
            For Each It As Object In Field.Items
                If It.Tag.ColumnName = Column Then Field.SelectedItem = It
            Next
            Assert.NotNull(Field.SelectedItem)
            Dim Compare As ComboBox = Box.Tag.Tag4
            For Each It As Object In Compare.Items
                If CStr(It.Tag) = "=" Then Compare.SelectedItem = It
            Next
            Box.Tag.Tag6.Text = Value
            Return Frm.CreateSearch()
        Finally
            Frm.Close()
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

    ''' <summary>Who has the row open (its UserEditor), "" when no one.</summary>
    Public Function Editor(ByVal Table As String, ByVal Id As Object) As String
        Dim V As Object = Scalar("SELECT UserEditor FROM " & Table & " WHERE Id = @i", "@i", Id)
        If V Is Nothing OrElse IsDBNull(V) Then Return ""
        Return CStr(V)
    End Function
End Module
