' Stand-in for Xceed Software's Xceed.Grid.GridPrintDocument: a PrintDocument that prints the rows of a
' GridControl (the header row and the rows, in the visible columns shrunk to the page width), so a
' PrintPreviewControl shows them.
Imports System.Drawing.Printing

Namespace Xceed.Grid

    Public Class GridPrintDocument
        Inherits PrintDocument

        Private mGrid As GridControl
        Private mPageNumber As Integer = 0
        Private mNextRow As Integer = 0

        Public Sub New(ByVal Grid As GridControl)
            MyBase.New()
            mGrid = Grid
        End Sub

        ''' <summary>The page being printed (1 for the first).</summary>
        Public ReadOnly Property CurrentPageNumber() As Integer
            Get
                Return mPageNumber
            End Get
        End Property

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            mPageNumber = 0
            mNextRow = 0
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            mPageNumber += 1
            If mGrid Is Nothing Then
                e.HasMorePages = False
                Return
            End If
            Dim Area As Rectangle = e.MarginBounds
            Dim F As Font = mGrid.Font
            Dim HF As New Font(F, FontStyle.Bold)
            Dim RTL As Boolean = mGrid.RightToLeft = RightToLeft.Yes

            Dim Cols As New List(Of DataGridViewColumn)
            For Each C As DataGridViewColumn In mGrid.Columns
                If C.Visible Then Cols.Add(C)
            Next
            Cols.Sort(Function(A As DataGridViewColumn, B As DataGridViewColumn) A.DisplayIndex.CompareTo(B.DisplayIndex))
            Dim Total As Single = 0
            For Each C As DataGridViewColumn In Cols
                Total += C.Width
            Next
            ' Screen pixels to hundredths of an inch, shrunk when the columns are wider than the page.
            Dim Scale As Single = 100.0F / 96.0F
            If Total * Scale > Area.Width AndAlso Total > 0 Then Scale = Area.Width / Total

            Dim Xs As New List(Of Single)
            Dim X As Single = If(RTL, Area.Right, Area.Left)
            For Each C As DataGridViewColumn In Cols
                If RTL Then
                    X -= C.Width * Scale
                    Xs.Add(X)
                Else
                    Xs.Add(X)
                    X += C.Width * Scale
                End If
            Next

            Dim RowH As Single = F.GetHeight(100) + 8
            Dim Y As Single = Area.Top
            For k As Integer = 0 To Cols.Count - 1
                Dim R As New RectangleF(Xs(k), Y, Cols(k).Width * Scale, RowH + 4)
                e.Graphics.FillRectangle(Brushes.Gainsboro, R)
                e.Graphics.DrawRectangle(Pens.Black, R.X, R.Y, R.Width, R.Height)
                DrawText(e.Graphics, Cols(k).HeaderText, HF, R, StringAlignment.Center, RTL)
            Next
            Y += RowH + 4

            Dim Rows As Integer = mGrid.Rows.Count
            If mGrid.AllowUserToAddRows AndAlso Rows > 0 Then Rows -= 1
            While mNextRow < Rows AndAlso Y + RowH <= Area.Bottom
                Dim Row As DataGridViewRow = mGrid.Rows(mNextRow)
                For k As Integer = 0 To Cols.Count - 1
                    Dim R As New RectangleF(Xs(k), Y, Cols(k).Width * Scale, RowH)
                    e.Graphics.DrawRectangle(Pens.Black, R.X, R.Y, R.Width, R.Height)
                    Dim Cell As DataGridViewCell = Row.Cells(Cols(k).Index)
                    Dim Text As String = ""
                    Try
                        Text = Convert.ToString(Cell.FormattedValue)
                    Catch ex As Exception
                    End Try
                    DrawText(e.Graphics, Text, F, R, StringAlignment.Near, RTL)
                Next
                Y += RowH
                mNextRow += 1
            End While
            HF.Dispose()
            e.HasMorePages = mNextRow < Rows
        End Sub

        Private Shared Sub DrawText(ByVal G As Graphics, ByVal Text As String, ByVal F As Font, ByVal R As RectangleF, ByVal Align As StringAlignment, ByVal RTL As Boolean)
            Using SF As New StringFormat
                SF.Alignment = Align
                SF.LineAlignment = StringAlignment.Center
                SF.Trimming = StringTrimming.EllipsisCharacter
                SF.FormatFlags = StringFormatFlags.NoWrap
                If RTL Then SF.FormatFlags = SF.FormatFlags Or StringFormatFlags.DirectionRightToLeft
                G.DrawString(Text, F, Brushes.Black, RectangleF.Inflate(R, -3, -1), SF)
            End Using
        End Sub

    End Class

End Namespace
