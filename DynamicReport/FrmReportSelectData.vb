Imports System.Drawing.Printing

' The dynamic report: the user picks the columns and rows of a list and gets them as a printed report.
Public Class FrmReportSelectData

    ''' <summary>
    ''' The list whose columns and rows are reported. Without it, Load leaves the column choice
    ''' empty and BtnShow does nothing.
    ''' </summary>
    Private LVSource As ListView
    Private UserName As String = ""
    Private MenuName As String = ""
    ''' <summary>
    ''' Indices of the checked columns in ChkColumns order, rebuilt on each show. Cells and
    ''' PrintReportPage both read it.
    ''' </summary>
    Private Columns As New List(Of Integer)
    ''' <summary>
    ''' The index in Lines of the next data row to draw, carried from one page to the next.
    ''' </summary>
    Private NextRow As Integer

    Public WriteOnly Property SetGetDataListStyle() As ListView
        Set(ByVal value As ListView)
            LVSource = value
        End Set
    End Property

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = value
        End Set
    End Property

    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = value
        End Set
    End Property

    Private Sub FrmReportSelectData_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = "گزارش " & MenuName
        ChkColumns.Items.Clear()
        If LVSource Is Nothing Then Exit Sub
        For Each Col As ColumnHeader In LVSource.Columns
            ' Columns of zero width start unchecked.
            ChkColumns.Items.Add(Col.Text, Col.Width > 0)
        Next
        ' The selected-rows choice is only offered when the list has a selection.
        RdbSelected.Enabled = LVSource.SelectedItems.Count > 0
    End Sub

    ' The printed report: its title, then the titles of the chosen columns, then the chosen rows' cells of those columns.
    Public Class ReportDocument
        Inherits PrintDocument
        Public Title As String = ""
        Public ReadOnly Lines As New List(Of String())
    End Class

    Private Sub BtnShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnShow.Click
        Columns.Clear()
        For Each i As Integer In ChkColumns.CheckedIndices
            Columns.Add(i)
        Next
        ' Stopping when no column is checked also keeps the width division in PrintReportPage from
        ' dividing by zero.
        If Columns.Count = 0 OrElse LVSource Is Nothing Then Exit Sub
        Using Doc As New ReportDocument
            Doc.DocumentName = Me.Text
            Doc.Title = Me.Text & "  -  " & UserName
            ' Lines(0) is always the column-title line, and data rows start at index 1.
            Doc.Lines.Add(Cells(Nothing))
            Dim Source As IEnumerable = If(RdbSelected.Checked, CType(LVSource.SelectedItems, IEnumerable), LVSource.Items)
            For Each Item As ListViewItem In Source
                Doc.Lines.Add(Cells(Item))
            Next
            ' The preview can render the document more than once, so each run starts again from
            ' row 1.
            AddHandler Doc.BeginPrint, Sub() NextRow = 1
            AddHandler Doc.PrintPage, AddressOf PrintReportPage
            Using Preview As New PrintPreviewDialog
                Preview.Document = Doc
                Preview.ShowDialog(Me)
            End Using
        End Using
    End Sub

    ' The chosen columns' texts of a row (Nothing: the column titles).
    Private Function Cells(ByVal Item As ListViewItem) As String()
        Dim Line(Columns.Count - 1) As String
        For c As Integer = 0 To Columns.Count - 1
            If Item Is Nothing Then
                Line(c) = LVSource.Columns(Columns(c)).Text
            Else
                ' A row with fewer sub-items than the column index gets an empty cell.
                Line(c) = If(Columns(c) < Item.SubItems.Count, Item.SubItems(Columns(c)).Text, "")
            End If
        Next
        Return Line
    End Function

    ' Draws the title, the column titles and the rows that fit, right to left, one page at a time.
    Private Sub PrintReportPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim Doc As ReportDocument = CType(sender, ReportDocument)
        Dim Area As Rectangle = e.MarginBounds
        Dim RowHeight As Integer = CInt(Me.Font.GetHeight(e.Graphics)) + 6
        ' This is integer division: a 650-wide area with 3 columns gives 216 each, and the 2 left
        ' over stay blank on the left.
        Dim ColWidth As Integer = Area.Width \ Columns.Count
        Dim Format As New StringFormat(StringFormatFlags.DirectionRightToLeft)
        Dim Y As Integer = Area.Top
        e.Graphics.DrawString(Doc.Title, Me.Font, Brushes.Black, New RectangleF(Area.Left, Y, Area.Width, RowHeight), Format)
        ' Leaves an empty row between the title and the column titles.
        Y += RowHeight * 2
        ' The title and the column titles are drawn again on every page.
        DrawLine(e.Graphics, Doc.Lines(0), Area, Y, ColWidth, RowHeight, Format)
        Y += RowHeight
        e.Graphics.DrawLine(Pens.Black, Area.Left, Y, Area.Right, Y)
        ' Rows are drawn while a whole row still fits above the bottom margin. HasMorePages then
        ' asks for another page if rows remain.
        While NextRow < Doc.Lines.Count AndAlso Y + RowHeight <= Area.Bottom
            DrawLine(e.Graphics, Doc.Lines(NextRow), Area, Y, ColWidth, RowHeight, Format)
            Y += RowHeight
            NextRow += 1
        End While
        e.HasMorePages = NextRow < Doc.Lines.Count
    End Sub

    Private Sub DrawLine(ByVal G As Graphics, ByVal Line() As String, ByVal Area As Rectangle, ByVal Y As Integer, ByVal ColWidth As Integer, ByVal RowHeight As Integer, ByVal Format As StringFormat)
        For c As Integer = 0 To Line.Length - 1
            ' Column 0 takes the rightmost strip. With Area.Right 800 and ColWidth 216, column 0
            ' starts at 584 and column 1 at 368.
            G.DrawString(Line(c), Me.Font, Brushes.Black, New RectangleF(Area.Right - (c + 1) * ColWidth, Y, ColWidth, RowHeight), Format)
        Next
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
