' Stand-in for Janus Systems' Janus.Windows.GridEX.GridEXPrintDocument: a PrintDocument that prints the rows of
' a GridEX (its visible columns in the order shown, the header row, the record rows and the total row), so
' a PrintPreviewControl shows them. Columns wider than the page go on to further pages unless FitColumns
' shrinks them to the page width.
Imports System.Drawing.Printing

Namespace Janus.Windows.GridEX

    Public Class GridEXPrintDocument
        Inherits PrintDocument

        Private Class PageLayout
            Public FirstRow As Integer
            Public RowCount As Integer
            Public Band As Integer
            Public WithTotal As Boolean
        End Class

        Private mPages As New List(Of PageLayout)
        Private mBands As New List(Of List(Of Integer))
        Private mColumns As New List(Of GridEXColumn)
        Private mWidths As New List(Of Single)
        Private mRows As GridEXRow() = New GridEXRow() {}
        Private mTotal As GridEXRow
        Private mRowHeight As Single
        Private mHeaderHeight As Single
        Private mPage As Integer = 0
        Private mPrepared As Boolean = False

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>The grid whose rows are printed.</summary>
        Public Property GridEX() As GridEX

        ''' <summary>NoFit keeps the columns' widths (extra pages take the columns that don't fit);
        ''' SizingColumns and Zooming shrink them to the page width.</summary>
        Public Property FitColumns() As FitColumnsMode = FitColumnsMode.SizingColumns

        ''' <summary>True prints in black and white instead of the screen's system colours.</summary>
        Public Property TranslateSystemColors() As Boolean = True

        ''' <summary>The number of pages the last PrepareDocument (or print run) laid out.</summary>
        Public ReadOnly Property TotalPages() As Integer
            Get
                Return mPages.Count
            End Get
        End Property

        ''' <summary>The page being printed (1 for the first); after a run, the last page printed.</summary>
        Public ReadOnly Property Page() As Integer
            Get
                Return mPage
            End Get
        End Property

        ''' <summary>Lays the grid's rows out on pages of DefaultPageSettings.</summary>
        Public Sub PrepareDocument()
            Dim Area As Rectangle
            Try
                Dim S As PageSettings = DefaultPageSettings
                Dim W As Integer = If(S.Landscape, S.PaperSize.Height, S.PaperSize.Width)
                Dim H As Integer = If(S.Landscape, S.PaperSize.Width, S.PaperSize.Height)
                Area = New Rectangle(S.Margins.Left, S.Margins.Top, W - S.Margins.Left - S.Margins.Right, H - S.Margins.Top - S.Margins.Bottom)
            Catch ex As InvalidPrinterException
                ' No printer to ask: a Letter page with one-inch margins.
                Area = New Rectangle(100, 100, 650, 900)
            End Try
            Layout(Area)
            mPrepared = True
        End Sub

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            mPage = 0
            mPrepared = False
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            If Not mPrepared Then
                Layout(e.MarginBounds)
                mPrepared = True
            End If
            mPage += 1
            If mPage > mPages.Count Then
                e.HasMorePages = False
                Return
            End If
            DrawPage(e.Graphics, e.MarginBounds, mPages(mPage - 1))
            e.HasMorePages = mPage < mPages.Count
        End Sub

        Private Function PrintFont() As Font
            If GridEX IsNot Nothing Then Return GridEX.Font
            Return Control.DefaultFont
        End Function

        Private Sub Layout(ByVal Area As Rectangle)
            mPages.Clear()
            mBands.Clear()
            mColumns.Clear()
            mWidths.Clear()
            mRows = New GridEXRow() {}
            mTotal = Nothing
            If GridEX Is Nothing Then Return

            Dim Width As Single = Math.Max(50, Area.Width)
            Dim Height As Single = Math.Max(50, Area.Height)

            mColumns = GridEX.VisibleColumns()
            mRows = GridEX.GetRows()
            If GridEX.ShowsTotalRow Then mTotal = GridEX.GetTotalRow()

            ' Screen pixels (96 to the inch) to the printer's hundredths of an inch.
            Dim Total As Single = 0
            Dim ImageHeight As Single = 0
            For Each C As GridEXColumn In mColumns
                Dim W As Single = C.Width * 100.0F / 96.0F
                mWidths.Add(W)
                Total += W
                If C.IsImage AndAlso Not C.BoundImageSize.IsEmpty Then ImageHeight = Math.Max(ImageHeight, C.BoundImageSize.Height * 100.0F / 96.0F)
            Next
            ' Zooming takes the same branch as SizingColumns in this stub: only the column widths
            ' shrink and the font keeps its size, whereas the GridEX library's Zooming scales the
            ' whole printout down to the page width.
            If FitColumns <> FitColumnsMode.NoFit AndAlso Total > Width Then
                For i As Integer = 0 To mWidths.Count - 1
                    mWidths(i) = mWidths(i) * Width / Total
                Next
            End If
            Dim Band As New List(Of Integer)
            Dim Used As Single = 0
            For i As Integer = 0 To mWidths.Count - 1
                If mWidths(i) > Width Then mWidths(i) = Width
                If Band.Count > 0 AndAlso Used + mWidths(i) > Width + 0.5F Then
                    mBands.Add(Band)
                    Band = New List(Of Integer)
                    Used = 0
                End If
                Band.Add(i)
                Used += mWidths(i)
            Next
            If Band.Count > 0 Then mBands.Add(Band)
            If mBands.Count = 0 Then mBands.Add(New List(Of Integer))

            Dim F As Font = PrintFont()
            mRowHeight = Math.Max(F.GetHeight(100) + 8, ImageHeight + 4)
            mHeaderHeight = F.GetHeight(100) + 12
            Dim PerPage As Integer = Math.Max(1, CInt(Math.Floor((Height - mHeaderHeight) / mRowHeight)))
            Dim Lines As Integer = mRows.Length + If(mTotal Is Nothing, 0, 1)
            Dim First As Integer = 0
            Do
                Dim N As Integer = Math.Min(PerPage, Lines - First)
                For b As Integer = 0 To mBands.Count - 1
                    Dim P As New PageLayout
                    P.FirstRow = First
                    P.Band = b
                    P.WithTotal = mTotal IsNot Nothing AndAlso First + N = Lines
                    P.RowCount = If(P.WithTotal, N - 1, N)
                    mPages.Add(P)
                Next
                First += N
            Loop While First < Lines
        End Sub

        Private Sub DrawPage(ByVal G As Graphics, ByVal Area As Rectangle, ByVal P As PageLayout)
            Dim F As Font = PrintFont()
            Dim HF As New Font(F, FontStyle.Bold)
            Dim RTL As Boolean = GridEX IsNot Nothing AndAlso GridEX.RightToLeft = RightToLeft.Yes
            Dim Band As List(Of Integer) = mBands(P.Band)
            Dim HeaderBack As Brush = If(TranslateSystemColors, Brushes.Gainsboro, SystemBrushes.Control)
            Dim TextBrush As Brush = If(TranslateSystemColors, Brushes.Black, SystemBrushes.ControlText)

            ' The x of each column of the band: left to right, or from the right edge for a right-to-left grid.
            Dim Xs As New List(Of Single)
            Dim X As Single = If(RTL, Area.Right, Area.Left)
            For Each i As Integer In Band
                If RTL Then
                    X -= mWidths(i)
                    Xs.Add(X)
                Else
                    Xs.Add(X)
                    X += mWidths(i)
                End If
            Next

            Dim Y As Single = Area.Top
            For k As Integer = 0 To Band.Count - 1
                Dim R As New RectangleF(Xs(k), Y, mWidths(Band(k)), mHeaderHeight)
                G.FillRectangle(HeaderBack, R)
                G.DrawRectangle(Pens.Black, R.X, R.Y, R.Width, R.Height)
                DrawText(G, mColumns(Band(k)).Caption, HF, TextBrush, R, StringAlignment.Center, RTL)
            Next
            Y += mHeaderHeight

            For r As Integer = P.FirstRow To P.FirstRow + P.RowCount - 1
                Dim Row As GridEXRow = mRows(r)
                For k As Integer = 0 To Band.Count - 1
                    Dim C As GridEXColumn = mColumns(Band(k))
                    Dim Rc As New RectangleF(Xs(k), Y, mWidths(Band(k)), mRowHeight)
                    G.DrawRectangle(Pens.Black, Rc.X, Rc.Y, Rc.Width, Rc.Height)
                    Dim V As Object = Nothing
                    Try
                        V = Row.Cells(C).Value
                    Catch ex As Exception
                    End Try
                    If C.IsImage Then
                        DrawImage(G, V, Rc)
                    Else
                        DrawText(G, C.FormatValue(V, C.FormatString), F, TextBrush, Rc, AlignmentOf(C, V), RTL)
                    End If
                Next
                Y += mRowHeight
            Next

            If P.WithTotal Then
                For k As Integer = 0 To Band.Count - 1
                    Dim C As GridEXColumn = mColumns(Band(k))
                    Dim Rc As New RectangleF(Xs(k), Y, mWidths(Band(k)), mRowHeight)
                    G.FillRectangle(HeaderBack, Rc)
                    G.DrawRectangle(Pens.Black, Rc.X, Rc.Y, Rc.Width, Rc.Height)
                    If C.AggregateFunction <> AggregateFunction.None Then
                        DrawText(G, mTotal.Cells(C).Text, HF, TextBrush, Rc, StringAlignment.Center, RTL)
                    End If
                Next
            End If
            HF.Dispose()
        End Sub

        Private Shared Function AlignmentOf(ByVal C As GridEXColumn, ByVal V As Object) As StringAlignment
            If V IsNot Nothing AndAlso V IsNot DBNull.Value AndAlso (TypeOf V Is Decimal OrElse TypeOf V Is Double OrElse TypeOf V Is Single OrElse TypeOf V Is Long OrElse TypeOf V Is Integer OrElse TypeOf V Is Short) Then
                Return StringAlignment.Center
            End If
            Return StringAlignment.Near
        End Function

        Private Shared Sub DrawText(ByVal G As Graphics, ByVal Text As String, ByVal F As Font, ByVal B As Brush, ByVal R As RectangleF, ByVal Align As StringAlignment, ByVal RTL As Boolean)
            Using SF As New StringFormat
                SF.Alignment = Align
                SF.LineAlignment = StringAlignment.Center
                SF.Trimming = StringTrimming.EllipsisCharacter
                SF.FormatFlags = StringFormatFlags.NoWrap
                If RTL Then SF.FormatFlags = SF.FormatFlags Or StringFormatFlags.DirectionRightToLeft
                G.DrawString(Text, F, B, RectangleF.Inflate(R, -3, -1), SF)
            End Using
        End Sub

        Private Shared Sub DrawImage(ByVal G As Graphics, ByVal V As Object, ByVal R As RectangleF)
            Dim Img As Image = TryCast(V, Image)
            Dim Made As Boolean = False
            If Img Is Nothing AndAlso TypeOf V Is Byte() Then
                Try
                    Img = Image.FromStream(New IO.MemoryStream(CType(V, Byte())))
                    Made = True
                Catch ex As Exception
                    Return
                End Try
            End If
            If Img Is Nothing Then Return
            Dim Box As RectangleF = RectangleF.Inflate(R, -2, -2)
            Dim S As Single = Math.Min(Box.Width / Img.Width, Box.Height / Img.Height)
            Dim W As Single = Img.Width * S
            Dim H As Single = Img.Height * S
            G.DrawImage(Img, Box.X + (Box.Width - W) / 2, Box.Y + (Box.Height - H) / 2, W, H)
            If Made Then Img.Dispose()
        End Sub

    End Class

End Namespace
