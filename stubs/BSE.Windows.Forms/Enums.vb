' Stand-in for the BSE.Windows.Forms panel library (not served by any registry): the appearance enums the designer sets.

Namespace BSE.Windows.Forms

    ''' <summary>The look of a panel. Kept as a value only; the stand-in draws every style the same plain way.</summary>
    Public Enum PanelStyle
        [Default]
        Office2007
    End Enum

    ''' <summary>The look of the captions in an XPanderPanelList. Kept as a value only.</summary>
    Public Enum CaptionStyle
        Normal
        Flat
    End Enum

End Namespace
