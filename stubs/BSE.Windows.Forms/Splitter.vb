' Stand-in for the BSE.Windows.Forms panel library (not served by any registry): the splitter beside a panel.

Namespace BSE.Windows.Forms

    ''' <summary>An ordinary splitter that also accepts a transparent BackColor (the designer sets one).</summary>
    Public Class Splitter
        Inherits System.Windows.Forms.Splitter

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        End Sub
    End Class

End Namespace
