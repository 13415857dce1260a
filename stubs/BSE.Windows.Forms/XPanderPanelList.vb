' Stand-in for the BSE.Windows.Forms panel library (not served by any registry): the stack of XPanderPanels.

Namespace BSE.Windows.Forms

    ''' <summary>
    ''' Stacks its XPanderPanels top to bottom in the order of its Controls collection. Each shows
    ''' its caption; the one expanded panel also gets the remaining height. Expanding a panel folds
    ''' the others. Panels whose own Visible is False take no room.
    ''' </summary>
    Public Class XPanderPanelList
        Inherits System.Windows.Forms.Panel

        Private m_arranging As Boolean

        Public Property CaptionStyle As CaptionStyle
        Public Property GradientBackground As Color
        Public Property PanelColors As PanelColors
        Public Property PanelStyle As PanelStyle
        Public Property ShowCloseIcon As Boolean

        ''' <summary>Called by a panel of this list when its Expand changes.</summary>
        Friend Sub OnPanelExpandChanged(panel As XPanderPanel)
            If panel.Expand Then
                For Each child As Control In Controls
                    Dim other = TryCast(child, XPanderPanel)
                    If other IsNot Nothing AndAlso other IsNot panel Then other.Expand = False
                Next
            End If
            ArrangePanels()
        End Sub

        ''' <summary>Sets the bounds of every panel: captions stacked, the expanded one filling the rest.</summary>
        Friend Sub ArrangePanels()
            If m_arranging Then Return
            m_arranging = True
            Try
                Dim panels As New List(Of XPanderPanel)
                Dim captions = 0
                For Each child As Control In Controls
                    Dim panel = TryCast(child, XPanderPanel)
                    If panel IsNot Nothing AndAlso panel.OwnVisible Then
                        panels.Add(panel)
                        captions += panel.CaptionHeight
                    End If
                Next
                Dim area = ClientRectangle
                Dim y = area.Top
                For Each panel In panels
                    Dim panelHeight = panel.CaptionHeight
                    If panel.Expand Then panelHeight += Math.Max(0, area.Height - captions)
                    panel.SetBounds(area.Left, y, area.Width, panelHeight)
                    y += panelHeight
                Next
            Finally
                m_arranging = False
            End Try
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim panel = TryCast(e.Control, XPanderPanel)
            If panel IsNot Nothing AndAlso panel.Expand Then
                OnPanelExpandChanged(panel)
            Else
                ArrangePanels()
            End If
        End Sub

        Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            ArrangePanels()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            ArrangePanels()
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            ArrangePanels()
        End Sub

    End Class

End Namespace
