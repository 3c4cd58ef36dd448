Imports System.Drawing.Printing

Namespace GridEx.Grid.Samples

    ''' <summary>
    ''' A line of text that MyGridPrintDocument_Grid prints under the grid's last row space, just
    ''' below the page's bottom margin; empty text prints nothing.
    ''' </summary>
    Public Class PrintableTextBox
        Implements IPrintable

        Public Property Text As String = ""
        Public Property Font As Font = New Font("Tahoma", 8.25!)

        Public Sub Print(ByVal gridPrintDocument As MyGridPrintDocument_Grid, ByVal e As PrintPageEventArgs) Implements IPrintable.Print
            If String.IsNullOrEmpty(Text) Then Return
            Dim Height As Single = e.Graphics.MeasureString(Text, Font, e.MarginBounds.Width).Height
            Using Format As New StringFormat(StringFormatFlags.DirectionRightToLeft)
                Format.Alignment = StringAlignment.Center
                e.Graphics.DrawString(Text, Font, Brushes.Black, New RectangleF(e.MarginBounds.Left, e.MarginBounds.Bottom + 5, e.MarginBounds.Width, Height), Format)
            End Using
        End Sub

    End Class

End Namespace
