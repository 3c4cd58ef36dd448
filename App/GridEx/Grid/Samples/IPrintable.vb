' Two same-named interfaces in separate namespaces let an object draw itself onto a printed page,
' each bound to a different print document type.
Namespace GridEx.Grid.Samples

    Public Interface IPrintable

        Sub Print(ByVal gridPrintDocument As MyGridPrintDocument_Grid, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

    End Interface

End Namespace

Namespace Xceed.Grid.Samples

    Public Interface IPrintable

        ''' <summary>
        ''' Same contract as the GridEx version, but it is called with a MyGridPrintDocument.
        ''' </summary>
        Sub Print(ByVal gridPrintDocument As MyGridPrintDocument, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

    End Interface

End Namespace
