' Stand-in for the GMap.NET map library (not served by any registry): overlays and what they hold
' (markers, routes, polygons), drawn by GMapControl.
Imports GMap.NET.ObjectModel

Namespace GMap.NET.WindowsForms

    ''' <summary>
    ''' A named layer of markers, routes and polygons on one control. Any change in its lists
    ''' repaints the control.
    ''' </summary>
    Public Class GMapOverlay
        Public ReadOnly Property Id As String
        Public ReadOnly Property Control As GMapControl
        Public ReadOnly Property Markers As New ObservableCollection(Of GMapMarker)
        Public ReadOnly Property Routes As New ObservableCollection(Of GMapRoute)
        Public ReadOnly Property Polygons As New ObservableCollection(Of GMapPolygon)

        Public Sub New(ByVal control As GMapControl, ByVal id As String)
            Me.Control = control
            Me.Id = id
            AddHandler Markers.CollectionChanged, AddressOf Items_CollectionChanged
            AddHandler Routes.CollectionChanged, AddressOf Items_CollectionChanged
            AddHandler Polygons.CollectionChanged, AddressOf Items_CollectionChanged
        End Sub

        ''' <summary>
        ''' A marker, route or polygon added to one of the lists belongs to this overlay; a removed
        ''' one no longer does.
        ''' </summary>
        Private Sub Items_CollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If e.OldItems IsNot Nothing Then
                For Each item As Object In e.OldItems
                    If item IsNot Nothing AndAlso item.Overlay Is Me Then item.Overlay = Nothing
                Next
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As Object In e.NewItems
                    If item IsNot Nothing Then item.Overlay = Me
                Next
            End If
            Repaint()
        End Sub

        Private Sub Repaint()
            If Control IsNot Nothing Then Control.Invalidate()
        End Sub
    End Class

    Public Enum MarkerTooltipMode
        OnMouseOver
        Always
    End Enum

    ''' <summary>
    ''' A point on the map drawn by OnRender. LocalPosition is the control pixel of Position plus
    ''' Offset, and the marker covers the rectangle (LocalPosition, Size).
    ''' </summary>
    Public Class GMapMarker
        Private m_position As PointLatLng
        Private m_overlay As GMapOverlay
        Private m_toolTipText As String
        Private m_toolTipMode As MarkerTooltipMode = MarkerTooltipMode.OnMouseOver

        Public Property LocalPosition As Point
        Public Property Offset As Point
        Public Property Size As Size
        Public Property Tag As Object

        Public Sub New(ByVal p As PointLatLng)
            m_position = p
        End Sub

        Public Property Position As PointLatLng
            Get
                Return m_position
            End Get
            Set(ByVal value As PointLatLng)
                m_position = value
                Repaint()
            End Set
        End Property

        ''' <summary>
        ''' The overlay the marker was last added to.
        ''' </summary>
        Public Property Overlay As GMapOverlay
            Get
                Return m_overlay
            End Get
            Set(ByVal value As GMapOverlay)
                m_overlay = value
                Repaint()
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return m_toolTipText
            End Get
            Set(ByVal value As String)
                m_toolTipText = value
                Repaint()
            End Set
        End Property

        Public Property ToolTipMode As MarkerTooltipMode
            Get
                Return m_toolTipMode
            End Get
            Set(ByVal value As MarkerTooltipMode)
                m_toolTipMode = value
                Repaint()
            End Set
        End Property

        ''' <summary>
        ''' Draws the marker at LocalPosition; the base marker draws nothing.
        ''' </summary>
        Public Overridable Sub OnRender(ByVal g As Graphics)
        End Sub

        Private Sub Repaint()
            If m_overlay IsNot Nothing AndAlso m_overlay.Control IsNot Nothing Then
                m_overlay.Control.UpdateMarkerLocalPosition(Me)
                m_overlay.Control.Invalidate()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A route drawn as a line with its own pen. LocalPoints follows Points: it is recomputed on
    ''' every read, so its Count is always the number of points.
    ''' </summary>
    Public Class GMapRoute
        Inherits MapRoute

        Private ReadOnly m_localPoints As New List(Of Point)

        Public Property Tag As Object
        Public Property Stroke As Pen = New Pen(Color.FromArgb(160, Color.MidnightBlue), 4)
        Public Property Overlay As GMapOverlay

        Public Sub New(ByVal points As List(Of PointLatLng), ByVal name As String)
            MyBase.New(points, name)
        End Sub

        Public ReadOnly Property LocalPoints As List(Of Point)
            Get
                GMapControl.FillLocalPoints(If(Overlay Is Nothing, Nothing, Overlay.Control), Points, m_localPoints)
                Return m_localPoints
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A closed area drawn with Fill and outlined with Stroke.
    ''' </summary>
    Public Class GMapPolygon
        Inherits GMapRoute

        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(40, Color.MidnightBlue))

        Public Sub New(ByVal points As List(Of PointLatLng), ByVal name As String)
            MyBase.New(points, name)
            Stroke = New Pen(Color.FromArgb(160, Color.MidnightBlue), 2)
        End Sub
    End Class

End Namespace
