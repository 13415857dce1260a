' Stand-in for the BSE.Windows.Forms panel library (not served by any registry): the collapsible captioned panel.
Imports System.Drawing.Drawing2D

Namespace BSE.Windows.Forms

    ''' <summary>
    ''' A captioned panel with an optional expand icon at the right of its caption.
    ''' Folding (Expand = False) hides the child controls and shrinks the panel to its caption:
    ''' its height, or its width when docked Left or Right. Unfolding restores the size it had.
    ''' </summary>
    Public Class Panel
        Inherits BasePanel

        Private Const IconMargin As Integer = 6

        Private m_expand As Boolean = True
        Private m_expandedExtent As Integer
        Private m_foldedSideways As Boolean
        Private m_showExpandIcon As Boolean

        ''' <summary>The program handles it; this panel shows no close icon, so nothing raises it.</summary>
        Public Event CloseClick(sender As Object, e As EventArgs)

        ''' <summary>Raised when the expand icon is clicked, after Expand has been toggled and the panel folded or unfolded.</summary>
        Public Event ExpandClick(sender As Object, e As EventArgs)

        Public Property AssociatedSplitter As System.Windows.Forms.Splitter
        Public Property LinearGradientMode As LinearGradientMode = LinearGradientMode.Vertical

        Public Property ShowExpandIcon As Boolean
            Get
                Return m_showExpandIcon
            End Get
            Set(value As Boolean)
                m_showExpandIcon = value
                Invalidate()
            End Set
        End Property

        ''' <summary>True shows the whole panel; False folds it to its caption.</summary>
        Public Property Expand As Boolean
            Get
                Return m_expand
            End Get
            Set(value As Boolean)
                If value = m_expand Then Return
                m_expand = value
                If value Then
                    Unfold()
                Else
                    Fold()
                End If
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property IsFoldedSideways As Boolean
            Get
                Return Not m_expand AndAlso m_foldedSideways
            End Get
        End Property

        Private Sub Fold()
            m_foldedSideways = (Dock = DockStyle.Left OrElse Dock = DockStyle.Right)
            For Each child As Control In Controls
                child.Visible = False
            Next
            If m_foldedSideways Then
                m_expandedExtent = Width
                Width = CaptionHeight
            Else
                m_expandedExtent = Height
                Height = CaptionHeight
            End If
        End Sub

        Private Sub Unfold()
            For Each child As Control In Controls
                child.Visible = True
            Next
            If m_foldedSideways Then
                Width = m_expandedExtent
            Else
                Height = m_expandedExtent
            End If
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If Not m_expand Then e.Control.Visible = False
        End Sub

        Private Function IconSize() As Integer
            Return Math.Max(6, Math.Min(12, CaptionHeight - 8))
        End Function

        Private Function ExpandIconBounds() As Rectangle
            If Not m_showExpandIcon Then Return Rectangle.Empty
            Dim side = IconSize()
            If IsFoldedSideways Then
                Return New Rectangle((ClientSize.Width - side) \ 2, (CaptionHeight - side) \ 2, side, side)
            End If
            Return New Rectangle(ClientSize.Width - IconMargin - side, (CaptionHeight - side) \ 2, side, side)
        End Function

        ''' <summary>The way the expand triangle points: towards where the panel goes when the icon is clicked.</summary>
        Private Function ExpandDirection() As ArrowDirection
            Select Case Dock
                Case DockStyle.Left
                    Return If(m_expand, ArrowDirection.Left, ArrowDirection.Right)
                Case DockStyle.Right
                    Return If(m_expand, ArrowDirection.Right, ArrowDirection.Left)
                Case DockStyle.Bottom
                    Return If(m_expand, ArrowDirection.Down, ArrowDirection.Up)
                Case Else
                    Return If(m_expand, ArrowDirection.Up, ArrowDirection.Down)
            End Select
        End Function

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button <> MouseButtons.Left Then Return
            If ExpandIconBounds().Contains(e.Location) Then
                Expand = Not m_expand
                RaiseEvent ExpandClick(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim colors = CustomColors
            Dim textColor = If(m_expand, colors.CaptionText, ColorOr(colors.CollapsedCaptionText, colors.CaptionText))
            Dim expandIcon = ExpandIconBounds()

            If IsFoldedSideways Then
                Dim textTop = CaptionHeight
                PaintCaption(e.Graphics, ClientRectangle, New Rectangle(0, textTop, ClientSize.Width, ClientSize.Height - textTop - 4),
                             colors.CaptionGradientBegin, colors.CaptionGradientEnd, textColor, True)
            Else
                Dim textRight = ClientSize.Width - IconMargin
                If Not expandIcon.IsEmpty Then textRight = expandIcon.Left - IconMargin
                PaintCaption(e.Graphics, New Rectangle(0, 0, ClientSize.Width, CaptionHeight),
                             New Rectangle(4, 0, textRight - 4, CaptionHeight),
                             colors.CaptionGradientBegin, colors.CaptionGradientEnd, textColor, False)
                Using pen As New Pen(ColorOr(colors.BorderColor, SystemColors.ControlDark))
                    e.Graphics.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                End Using
            End If

            If Not expandIcon.IsEmpty Then DrawArrowGlyph(e.Graphics, expandIcon, colors.CaptionExpandIcon, ExpandDirection())
        End Sub

    End Class

End Namespace
