' Stand-in for the BSE.Windows.Forms panel library (not served by any registry): the captioned base of Panel and XPanderPanel.
Imports System.Drawing.Drawing2D

Namespace BSE.Windows.Forms

    ''' <summary>
    ''' A panel with a caption bar across its top that shows Text. Child controls are laid out
    ''' below the caption, inside a one-pixel border.
    ''' </summary>
    Public MustInherit Class BasePanel
        Inherits System.Windows.Forms.Panel

        Private m_captionFont As Font
        Private m_captionHeight As Integer = 25
        Private m_image As Image

        Protected Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            m_captionFont = New Font(Control.DefaultFont, FontStyle.Bold)
            CustomColors = New PanelColors()
        End Sub

        ''' <summary>The panel's colours; the designer sets them one by one.</summary>
        Public ReadOnly Property CustomColors As PanelColors

        Public Property PanelStyle As PanelStyle
        Public Property ToolTipTextCloseIcon As String
        Public Property ToolTipTextExpandIconPanelCollapsed As String
        Public Property ToolTipTextExpandIconPanelExpanded As String

        Public Property CaptionFont As Font
            Get
                Return m_captionFont
            End Get
            Set(value As Font)
                m_captionFont = If(value, New Font(Control.DefaultFont, FontStyle.Bold))
                Invalidate()
            End Set
        End Property

        Public Property CaptionHeight As Integer
            Get
                Return m_captionHeight
            End Get
            Set(value As Integer)
                m_captionHeight = Math.Max(0, value)
                PerformLayout()
                Invalidate()
            End Set
        End Property

        ''' <summary>A picture drawn at the left end of the caption (Nothing for none).</summary>
        Public Property Image As Image
            Get
                Return m_image
            End Get
            Set(value As Image)
                m_image = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The area below the caption, inside the border, where child controls are laid out.</summary>
        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim r = MyBase.DisplayRectangle
                Dim top = Math.Min(m_captionHeight, r.Height)
                Return New Rectangle(r.X + 1, r.Y + top, Math.Max(0, r.Width - 2), Math.Max(0, r.Height - top - 1))
            End Get
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        ''' <summary>Fills the caption bar and writes the image and Text into textBounds.</summary>
        Protected Sub PaintCaption(g As Graphics, bounds As Rectangle, textBounds As Rectangle,
                                   gradientBegin As Color, gradientEnd As Color, textColor As Color, vertical As Boolean)
            If bounds.Width <= 0 OrElse bounds.Height <= 0 Then Return
            Dim colorBegin = ColorOr(gradientBegin, SystemColors.ControlLightLight)
            Dim colorEnd = ColorOr(gradientEnd, SystemColors.Control)
            Using brush As New LinearGradientBrush(bounds, colorBegin, colorEnd,
                                                   If(vertical, LinearGradientMode.Horizontal, LinearGradientMode.Vertical))
                g.FillRectangle(brush, bounds)
            End Using
            Using pen As New Pen(ColorOr(CustomColors.BorderColor, SystemColors.ControlDark))
                g.DrawRectangle(pen, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1)
            End Using

            Dim textArea = textBounds
            If m_image IsNot Nothing AndAlso Not vertical Then
                Dim side = Math.Min(m_image.Height, Math.Max(0, bounds.Height - 4))
                g.DrawImage(m_image, textArea.X, bounds.Y + (bounds.Height - side) \ 2, side, side)
                textArea = New Rectangle(textArea.X + side + 4, textArea.Y, textArea.Width - side - 4, textArea.Height)
            End If
            If String.IsNullOrEmpty(Text) OrElse textArea.Width <= 0 OrElse textArea.Height <= 0 Then Return
            Using format As New StringFormat(StringFormatFlags.NoWrap),
                  brush As New SolidBrush(ColorOr(textColor, ForeColor))
                format.Trimming = StringTrimming.EllipsisCharacter
                format.LineAlignment = StringAlignment.Center
                If vertical Then
                    ' Written top to bottom: turn the drawing a quarter right around the area's top right corner.
                    Dim state = g.Save()
                    g.TranslateTransform(textArea.Right, textArea.Top)
                    g.RotateTransform(90)
                    g.DrawString(Text, m_captionFont, brush, New RectangleF(0, 0, textArea.Height, textArea.Width), format)
                    g.Restore(state)
                Else
                    g.DrawString(Text, m_captionFont, brush, textArea, format)
                End If
            End Using
        End Sub

        ''' <summary>Draws the expand icon as a plain triangle pointing in the given direction.</summary>
        Protected Shared Sub DrawArrowGlyph(g As Graphics, r As Rectangle, color As Color, direction As ArrowDirection)
            Dim midX = r.Left + r.Width \ 2
            Dim midY = r.Top + r.Height \ 2
            Dim points As Point()
            Select Case direction
                Case ArrowDirection.Up
                    points = {New Point(r.Left, r.Bottom - 2), New Point(r.Right, r.Bottom - 2), New Point(midX, r.Top + 2)}
                Case ArrowDirection.Down
                    points = {New Point(r.Left, r.Top + 2), New Point(r.Right, r.Top + 2), New Point(midX, r.Bottom - 2)}
                Case ArrowDirection.Left
                    points = {New Point(r.Right - 2, r.Top), New Point(r.Right - 2, r.Bottom), New Point(r.Left + 2, midY)}
                Case Else
                    points = {New Point(r.Left + 2, r.Top), New Point(r.Left + 2, r.Bottom), New Point(r.Right - 2, midY)}
            End Select
            Using brush As New SolidBrush(ColorOr(color, SystemColors.ControlText))
                g.FillPolygon(brush, points)
            End Using
        End Sub

        ''' <summary>Returns value, or fallback when value is Color.Empty.</summary>
        Protected Shared Function ColorOr(value As Color, fallback As Color) As Color
            Return If(value.IsEmpty, fallback, value)
        End Function

    End Class

End Namespace
