' Stand-in for the BSE.Windows.Forms panel library (not served by any registry): the colour set behind CustomColors.

Namespace BSE.Windows.Forms

    ''' <summary>
    ''' The colours of a panel. Every value is a plain setting; Color.Empty means "use the default".
    ''' The stand-in paints with the caption, text, icon and border colours only.
    ''' </summary>
    Public Class PanelColors
        Public Property BackColor As Color
        Public Property BorderColor As Color
        Public Property CaptionCheckedGradientBegin As Color
        Public Property CaptionCheckedGradientEnd As Color
        Public Property CaptionCheckedGradientMiddle As Color
        Public Property CaptionCloseIcon As Color
        Public Property CaptionExpandIcon As Color
        Public Property CaptionGradientBegin As Color
        Public Property CaptionGradientEnd As Color
        Public Property CaptionGradientMiddle As Color
        Public Property CaptionPressedGradientBegin As Color
        Public Property CaptionPressedGradientEnd As Color
        Public Property CaptionPressedGradientMiddle As Color
        Public Property CaptionSelectedGradientBegin As Color
        Public Property CaptionSelectedGradientEnd As Color
        Public Property CaptionSelectedGradientMiddle As Color
        Public Property CaptionSelectedText As Color
        Public Property CaptionText As Color
        Public Property CollapsedCaptionText As Color
        Public Property ContentGradientBegin As Color
        Public Property ContentGradientEnd As Color
        Public Property FlatCaptionGradientBegin As Color
        Public Property FlatCaptionGradientEnd As Color
        Public Property InnerBorderColor As Color
    End Class

End Namespace
