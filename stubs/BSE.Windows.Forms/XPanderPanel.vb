' Stand-in for the BSE.Windows.Forms panel library (not served by any registry): one captioned panel of an XPanderPanelList.

Namespace BSE.Windows.Forms

    ''' <summary>
    ''' A captioned panel meant to sit in an XPanderPanelList. Clicking its caption expands it;
    ''' the list then folds the others and gives this one the remaining height.
    ''' </summary>
    Public Class XPanderPanel
        Inherits BasePanel

        Private m_expand As Boolean
        Private m_ownVisible As Boolean = True

        Public Property IsClosable As Boolean = True

        ''' <summary>True shows this panel's contents (and folds the other panels of its list).</summary>
        Public Property Expand As Boolean
            Get
                Return m_expand
            End Get
            Set(value As Boolean)
                If value = m_expand Then Return
                m_expand = value
                Invalidate()
                Dim list = TryCast(Parent, XPanderPanelList)
                If list IsNot Nothing Then list.OnPanelExpandChanged(Me)
            End Set
        End Property

        ''' <summary>The panel's own Visible setting, whether or not its form is shown yet.</summary>
        Friend ReadOnly Property OwnVisible As Boolean
            Get
                Return m_ownVisible
            End Get
        End Property

        Protected Overrides Sub SetVisibleCore(value As Boolean)
            m_ownVisible = value
            MyBase.SetVisibleCore(value)
            Dim list = TryCast(Parent, XPanderPanelList)
            If list IsNot Nothing Then list.ArrangePanels()
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button = MouseButtons.Left AndAlso e.Y < CaptionHeight Then Expand = True
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim colors = CustomColors
            Dim caption As New Rectangle(0, 0, ClientSize.Width, Math.Min(CaptionHeight, ClientSize.Height))
            Dim side = Math.Max(6, Math.Min(10, CaptionHeight - 10))
            Dim arrow As New Rectangle(caption.Width - side - 6, (caption.Height - side) \ 2, side, side)
            If m_expand Then
                PaintCaption(e.Graphics, caption, New Rectangle(4, 0, arrow.Left - 8, caption.Height),
                             colors.CaptionSelectedGradientBegin, colors.CaptionSelectedGradientEnd,
                             ColorOr(colors.CaptionSelectedText, colors.CaptionText), False)
            Else
                PaintCaption(e.Graphics, caption, New Rectangle(4, 0, arrow.Left - 8, caption.Height),
                             colors.CaptionGradientBegin, colors.CaptionGradientEnd, colors.CaptionText, False)
            End If
            DrawArrowGlyph(e.Graphics, arrow, colors.CaptionExpandIcon, If(m_expand, ArrowDirection.Up, ArrowDirection.Down))
        End Sub

    End Class

End Namespace
