Imports System.Drawing.Printing

Namespace Xceed.Grid.Samples

    ''' <summary>
    ''' A line of text that MyGridPrintDocument prints on every page besides the grid: the header
    ''' above the top margin or the footer below the bottom margin (HeaderFooterEditor).
    ''' </summary>
    Public Class PrintableTextBox
        Implements IPrintable

        Public Property Text As String = ""
        Public Property Font As Font = New Font("Tahoma", 10.0!)
        ''' <summary>True prints above the page's top margin, False below its bottom margin.</summary>
        Public Property AtTop As Boolean = True

        Public Sub Print(ByVal gridPrintDocument As MyGridPrintDocument, ByVal e As PrintPageEventArgs) Implements IPrintable.Print
            If String.IsNullOrEmpty(Text) Then Return
            Dim Height As Single = e.Graphics.MeasureString(Text, Font, e.MarginBounds.Width).Height
            Dim Y As Single = If(AtTop, e.MarginBounds.Top - Height - 5, e.MarginBounds.Bottom + 5)
            Using Format As New StringFormat(StringFormatFlags.DirectionRightToLeft)
                Format.Alignment = StringAlignment.Center
                e.Graphics.DrawString(Text, Font, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Width, Height), Format)
            End Using
        End Sub

    End Class

End Namespace
