Imports System.Drawing.Printing

' The dynamic report: the user picks the columns and rows of a list and gets them as a printed report.
Public Class FrmReportSelectData

    Private LVSource As ListView
    Private UserName As String = ""
    Private MenuName As String = ""
    Private Columns As New List(Of Integer)
    Private Rows As New List(Of ListViewItem)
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
            ChkColumns.Items.Add(Col.Text, Col.Width > 0)
        Next
        RdbSelected.Enabled = LVSource.SelectedItems.Count > 0
    End Sub

    Private Sub BtnShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnShow.Click
        Columns.Clear()
        For Each i As Integer In ChkColumns.CheckedIndices
            Columns.Add(i)
        Next
        If Columns.Count = 0 OrElse LVSource Is Nothing Then Exit Sub
        Rows.Clear()
        Dim Source As IEnumerable = If(RdbSelected.Checked, CType(LVSource.SelectedItems, IEnumerable), LVSource.Items)
        For Each Item As ListViewItem In Source
            Rows.Add(Item)
        Next
        Using Doc As New PrintDocument
            AddHandler Doc.BeginPrint, Sub() NextRow = 0
            AddHandler Doc.PrintPage, AddressOf PrintReportPage
            Using Preview As New PrintPreviewDialog
                Preview.Document = Doc
                Preview.ShowDialog(Me)
            End Using
        End Using
    End Sub

    ' Draws the report's title and the chosen columns of the chosen rows, right to left, one page at a time.
    Private Sub PrintReportPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim Area As Rectangle = e.MarginBounds
        Dim RowHeight As Integer = CInt(Me.Font.GetHeight(e.Graphics)) + 6
        Dim ColWidth As Integer = Area.Width \ Columns.Count
        Dim Format As New StringFormat(StringFormatFlags.DirectionRightToLeft)
        Dim Y As Integer = Area.Top
        e.Graphics.DrawString(Me.Text & "  -  " & UserName, Me.Font, Brushes.Black, New RectangleF(Area.Left, Y, Area.Width, RowHeight), Format)
        Y += RowHeight * 2
        For c As Integer = 0 To Columns.Count - 1
            e.Graphics.DrawString(LVSource.Columns(Columns(c)).Text, Me.Font, Brushes.Black, New RectangleF(Area.Right - (c + 1) * ColWidth, Y, ColWidth, RowHeight), Format)
        Next
        Y += RowHeight
        e.Graphics.DrawLine(Pens.Black, Area.Left, Y, Area.Right, Y)
        While NextRow < Rows.Count AndAlso Y + RowHeight <= Area.Bottom
            For c As Integer = 0 To Columns.Count - 1
                Dim Index As Integer = Columns(c)
                Dim Cell As String = If(Index < Rows(NextRow).SubItems.Count, Rows(NextRow).SubItems(Index).Text, "")
                e.Graphics.DrawString(Cell, Me.Font, Brushes.Black, New RectangleF(Area.Right - (c + 1) * ColWidth, Y, ColWidth, RowHeight), Format)
            Next
            Y += RowHeight
            NextRow += 1
        End While
        e.HasMorePages = NextRow < Rows.Count
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
