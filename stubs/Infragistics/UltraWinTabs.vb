' Stands in for the Infragistics controls' tab enums of namespace Infragistics.Win.UltraWinTabs
' (tab orientation, style, layout, sizing, scroll buttons and close button placement), which can't
' be had here.
Namespace Infragistics.Win.UltraWinTabs

    Public Enum TabOrientation
        [Default] = 0
        TopRight = 2
        RightTop = 6
        VerticalRight = 7
    End Enum

    Public Enum TabStyle
        [Default] = 0
        Office2003 = 1
        Office2007 = 2
        VisualStudio2005 = 3
    End Enum

    Public Enum TabLayoutStyle
        [Default] = 0
    End Enum

    Public Enum TabSizing
        [Default] = 0
    End Enum

    Public Enum TextOrientation
        [Default] = 0
    End Enum

    Public Enum ScrollArrowStyle
        [Default] = 0
    End Enum

    Public Enum DefaultableTabScrollButtons
        [Default] = 0
    End Enum

    ''' <summary>Flags: which scroll buttons show; 1 is the default set.</summary>
    <Flags()> _
    Public Enum ScrollButtonTypes
        None = 0
        [Default] = 1
    End Enum

    Public Enum TabCloseButtonLocation
        [Default] = 0
    End Enum

End Namespace
