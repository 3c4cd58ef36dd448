' Stand-in for Janus Systems' Janus.Windows.GridEX (GridEX grid control): the enumerations the project sets.
Namespace Janus.Windows.GridEX

    Public Enum EnterKeyBehavior
        None
        NextCell
        NextRow
    End Enum

    Public Enum TabKeyBehavior
        ControlNavigation
        CellNavigation
        ColumnNavigation
    End Enum

    Public Enum NewRowPosition
        TopRow
        BottomRow
    End Enum

    Public Enum VisualStyle
        Standard
        Office2003
        Office2007
        VS2005
    End Enum

    Public Enum TextAlignment
        Empty
        Near
        Center
        Far
    End Enum

    Public Enum AggregateFunction
        None
        Sum
        Count
        Average
        Max
        Min
    End Enum

    Public Enum FitColumnsMode
        NoFit
        SizingColumns
        Zooming
    End Enum

    ''' <summary>
    ''' Lacks GridEX's group header and footer row types; this stub makes no groups.
    ''' </summary>
    Public Enum RowType
        Record
        NewRecord
        TotalRow
    End Enum

End Namespace
