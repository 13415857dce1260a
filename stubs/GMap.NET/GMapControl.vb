' Stand-in for the GMap.NET map library (not served by any registry): the map control. It fetches
' no tiles: it paints a plain background with a faint tile grid and draws its overlays on it,
' using a plain Web-Mercator projection centred on Position at the current Zoom.
Imports System.Drawing.Drawing2D
Imports GMap.NET.ObjectModel

Namespace GMap.NET.WindowsForms

    Public Class GMapControl
        Inherits Control

        Private Shared ReadOnly BackgroundColor As Color = Color.FromArgb(242, 239, 233)
        Private Shared ReadOnly GridColor As Color = Color.FromArgb(226, 222, 214)
        Private Shared ReadOnly GridLineColor As Color = Color.FromArgb(150, 150, 150)
        ''' <summary>How far (in pixels) the mouse may be from a marker to show its tooltip.</summary>
        Private Const HoverMargin As Integer = 4

        Private m_position As PointLatLng
        Private m_zoom As Double = 2
        Private m_mapType As MapType = Global.GMap.NET.MapType.GoogleMap
        Private m_bearing As Single

        Private m_dragging As Boolean
        Private m_dragLast As Point
        Private m_mouse As Point
        Private m_mouseInside As Boolean
        Private m_hovered As GMapMarker

        Public Event OnCurrentPositionChanged(ByVal point As PointLatLng)
        Public Event OnMapZoomChanged()
        Public Event OnMapTypeChanged(ByVal type As MapType)
        Public Event OnMarkerClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            DoubleBuffered = True
            AddHandler Overlays.CollectionChanged, AddressOf Overlays_CollectionChanged
        End Sub

#Region "Properties"

        Public ReadOnly Property Overlays As New ObservableCollection(Of GMapOverlay)

        Public Property CanDragMap As Boolean = True
        Public Property DragButton As MouseButtons = MouseButtons.Right
        ''' <summary>
        ''' GrayScaleMode, NegativeMode, LevelsKeepInMemmory and RetryLoadTile are only stored here
        ''' and change nothing, while in GMap.NET they affect how tiles are coloured, how many zoom
        ''' levels stay in memory and how often a failed tile is fetched again.
        ''' </summary>
        Public Property GrayScaleMode As Boolean
        Public Property NegativeMode As Boolean
        Public Property LevelsKeepInMemmory As Integer = 5
        Public Property RetryLoadTile As Integer
        Public Property ShowTileGridLines As Boolean
        Public Property MarkersEnabled As Boolean = True
        Public Property PolygonsEnabled As Boolean = True
        Public Property RoutesEnabled As Boolean = True
        Public Property MouseWheelZoomType As MouseWheelZoomType = Global.GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        Public Property MinZoom As Integer = 1
        Public Property MaxZoom As Integer = 22

        ''' <summary>
        ''' The map centre. Setting a different point moves the map and raises
        ''' OnCurrentPositionChanged.
        ''' </summary>
        Public Property Position As PointLatLng
            Get
                Return m_position
            End Get
            Set(ByVal value As PointLatLng)
                If value = m_position Then Return
                m_position = value
                UpdateLocalPositions()
                Invalidate()
                RaiseEvent OnCurrentPositionChanged(value)
            End Set
        End Property

        ''' <summary>
        ''' The zoom level, kept within MinZoom..MaxZoom. A change raises OnMapZoomChanged.
        ''' </summary>
        Public Property Zoom As Double
            Get
                Return m_zoom
            End Get
            Set(ByVal value As Double)
                value = Math.Max(MinZoom, Math.Min(MaxZoom, value))
                If value = m_zoom Then Return
                m_zoom = value
                UpdateLocalPositions()
                Invalidate()
                RaiseEvent OnMapZoomChanged()
            End Set
        End Property

        ''' <summary>
        ''' The map kind; only kept, since no tiles are drawn. A change raises OnMapTypeChanged.
        ''' </summary>
        Public Property MapType As MapType
            Get
                Return m_mapType
            End Get
            Set(ByVal value As MapType)
                If value = m_mapType Then Return
                m_mapType = value
                Invalidate()
                RaiseEvent OnMapTypeChanged(value)
            End Set
        End Property

        ''' <summary>
        ''' The map rotation in degrees; kept only (the drawing is not rotated).
        ''' </summary>
        Public Property Bearing As Single
            Get
                Return m_bearing
            End Get
            Set(ByVal value As Single)
                m_bearing = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The latitude/longitude box the control's current size shows.
        ''' </summary>
        Public ReadOnly Property CurrentViewArea As RectLatLng
            Get
                Dim topLeft As PointLatLng = FromLocalToLatLng(0, 0)
                Dim bottomRight As PointLatLng = FromLocalToLatLng(Width, Height)
                ' The stub RectLatLng is built from its four edges, whereas the GMap.NET
                ' RectLatLng constructor takes the north-west corner followed by a width in
                ' longitude and a height in latitude.
                Return New RectLatLng(topLeft.Lat, topLeft.Lng, bottomRight.Lat, bottomRight.Lng)
            End Get
        End Property

#End Region

#Region "Projection"

        Public Function FromLatLngToLocal(ByVal point As PointLatLng) As Point
            Dim size As Double = Mercator.MapSize(m_zoom)
            Dim px, py, cx, cy As Double
            Mercator.ToPixel(point, size, px, py)
            Mercator.ToPixel(m_position, size, cx, cy)
            Return New Point(ToInt(px - cx + Width / 2.0), ToInt(py - cy + Height / 2.0))
        End Function

        Public Function FromLocalToLatLng(ByVal x As Integer, ByVal y As Integer) As PointLatLng
            Dim size As Double = Mercator.MapSize(m_zoom)
            Dim cx, cy As Double
            Mercator.ToPixel(m_position, size, cx, cy)
            Return Mercator.FromPixel(cx + x - Width / 2.0, cy + y - Height / 2.0, size)
        End Function

        ''' <summary>
        ''' Pans the map content by x, y pixels (positive x shows more of the west).
        ''' </summary>
        Public Sub Offset(ByVal x As Integer, ByVal y As Integer)
            If x = 0 AndAlso y = 0 Then Return
            Dim size As Double = Mercator.MapSize(m_zoom)
            Dim cx, cy As Double
            Mercator.ToPixel(m_position, size, cx, cy)
            Position = Mercator.FromPixel(cx - x, cy - y, size)
        End Sub

        Public Sub UpdateMarkerLocalPosition(ByVal marker As GMapMarker)
            Dim p As Point = FromLatLngToLocal(marker.Position)
            marker.LocalPosition = New Point(p.X + marker.Offset.X, p.Y + marker.Offset.Y)
        End Sub

        Public Sub UpdatePolygonLocalPosition(ByVal polygon As GMapPolygon)
            If polygon Is Nothing Then Return
            ' LocalPoints recomputes itself from Points on every read.
            Dim unused As Integer = polygon.LocalPoints.Count
            Invalidate()
        End Sub

        Friend Shared Sub FillLocalPoints(ByVal control As GMapControl, ByVal points As List(Of PointLatLng), ByVal target As List(Of Point))
            target.Clear()
            For Each p As PointLatLng In points
                target.Add(If(control Is Nothing, Point.Empty, control.FromLatLngToLocal(p)))
            Next
        End Sub

        Private Sub UpdateLocalPositions()
            For Each o As GMapOverlay In Overlays
                If o Is Nothing Then Continue For
                For Each m As GMapMarker In o.Markers
                    If m IsNot Nothing Then UpdateMarkerLocalPosition(m)
                Next
            Next
        End Sub

        Private Shared Function ToInt(ByVal value As Double) As Integer
            Return CInt(Math.Max(-1000000000.0, Math.Min(1000000000.0, Math.Round(value))))
        End Function

#End Region

#Region "Zoom and centre"

        ''' <summary>
        ''' Fits the markers of the overlay with this Id into the view.
        ''' </summary>
        Public Function ZoomAndCenterMarkers(ByVal overlayId As String) As Boolean
            Dim o As GMapOverlay = FindOverlay(overlayId)
            If o Is Nothing Then Return False
            Dim points As New List(Of PointLatLng)
            For Each m As GMapMarker In o.Markers
                If m IsNot Nothing Then points.Add(m.Position)
            Next
            Return FitPoints(points)
        End Function

        ''' <summary>
        ''' Fits every point of the routes of the overlay with this Id into the view.
        ''' </summary>
        Public Function ZoomAndCenterRoutes(ByVal overlayId As String) As Boolean
            Dim o As GMapOverlay = FindOverlay(overlayId)
            If o Is Nothing Then Return False
            Dim points As New List(Of PointLatLng)
            For Each r As GMapRoute In o.Routes
                If r IsNot Nothing Then points.AddRange(r.Points)
            Next
            Return FitPoints(points)
        End Function

        Public Function ZoomAndCenterRoute(ByVal route As GMapRoute) As Boolean
            If route Is Nothing Then Return False
            Return FitPoints(route.Points)
        End Function

        Private Function FindOverlay(ByVal overlayId As String) As GMapOverlay
            For Each o As GMapOverlay In Overlays
                If o IsNot Nothing AndAlso o.Id = overlayId Then Return o
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Centres on the bounds of the points and picks the largest whole zoom in
        ''' MinZoom..MaxZoom at which they fit the control's current size.
        ''' </summary>
        Private Function FitPoints(ByVal points As List(Of PointLatLng)) As Boolean
            If points.Count = 0 Then Return False
            Dim north As Double = Double.MinValue, south As Double = Double.MaxValue
            Dim west As Double = Double.MaxValue, east As Double = Double.MinValue
            For Each p As PointLatLng In points
                north = Math.Max(north, p.Lat) : south = Math.Min(south, p.Lat)
                west = Math.Min(west, p.Lng) : east = Math.Max(east, p.Lng)
            Next

            ' Pixel bounds at zoom 0 (a 256-pixel world).
            Dim size0 As Double = Mercator.MapSize(0)
            Dim x1, y1, x2, y2 As Double
            Mercator.ToPixel(New PointLatLng(north, west), size0, x1, y1)
            Mercator.ToPixel(New PointLatLng(south, east), size0, x2, y2)

            Dim z As Integer = MinZoom
            For candidate As Integer = MaxZoom To MinZoom Step -1
                Dim scale As Double = Math.Pow(2, candidate)
                If (x2 - x1) * scale <= Math.Max(1, Width) AndAlso (y2 - y1) * scale <= Math.Max(1, Height) Then
                    z = candidate
                    Exit For
                End If
            Next

            Position = Mercator.FromPixel((x1 + x2) / 2, (y1 + y2) / 2, size0)
            Zoom = z
            Return True
        End Function

#End Region

#Region "Geocoding"

        ''' <summary>
        ''' Moves the map to what GMaps' geocoder finds for the keywords.
        ''' </summary>
        Public Function SetCurrentPositionByKeywords(ByVal keys As String) As GeoCoderStatusCode
            Dim status As GeoCoderStatusCode = GeoCoderStatusCode.Unknown
            Dim p As PointLatLng = GMaps.Instance.GetLatLngFromGeocoder(keys, status)
            If status = GeoCoderStatusCode.G_GEO_SUCCESS Then Position = p
            Return status
        End Function

#End Region

#Region "Drawing"

        Public Sub ReloadMap()
            ' Only repaints the control; GMap.NET's ReloadMap also clears the loaded tiles and
            ' fetches them again.
            Invalidate()
        End Sub

        ''' <summary>
        ''' Renders the current view to a new bitmap of the control's size; the control need not
        ''' be shown.
        ''' </summary>
        Public Function ToImage() As Image
            Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            Using g As Graphics = Graphics.FromImage(bmp)
                DrawMap(g)
            End Using
            Return bmp
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            DrawMap(e.Graphics)
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawMap(ByVal g As Graphics)
            g.Clear(BackgroundColor)
            DrawGrid(g)
            g.SmoothingMode = SmoothingMode.AntiAlias

            For Each o As GMapOverlay In Overlays
                If o Is Nothing Then Continue For
                If PolygonsEnabled Then
                    For Each polygon As GMapPolygon In o.Polygons
                        If polygon IsNot Nothing Then DrawPolygon(g, polygon)
                    Next
                End If
                If RoutesEnabled Then
                    For Each route As GMapRoute In o.Routes
                        If route IsNot Nothing Then DrawRoute(g, route)
                    Next
                End If
                If MarkersEnabled Then
                    For Each m As GMapMarker In o.Markers
                        If m Is Nothing Then Continue For
                        UpdateMarkerLocalPosition(m)
                        ' A marker that fails to draw must not stop the rest of the map.
                        Try
                            m.OnRender(g)
                        Catch ex As Exception
                        End Try
                    Next
                End If
            Next

            ' Tooltips go last so that they lie on top of every marker.
            If MarkersEnabled Then
                For Each o As GMapOverlay In Overlays
                    If o Is Nothing Then Continue For
                    For Each m As GMapMarker In o.Markers
                        If m Is Nothing OrElse String.IsNullOrEmpty(m.ToolTipText) Then Continue For
                        If m.ToolTipMode = MarkerTooltipMode.Always OrElse (m.ToolTipMode = MarkerTooltipMode.OnMouseOver AndAlso IsUnderMouse(m)) Then
                            DrawToolTip(g, m)
                        End If
                    Next
                Next
            End If
        End Sub

        ''' <summary>
        ''' Thin lines on the tile borders; darker when ShowTileGridLines is set.
        ''' </summary>
        Private Sub DrawGrid(ByVal g As Graphics)
            Dim tile As Double = Mercator.TileSize * Math.Pow(2, m_zoom - Math.Floor(m_zoom))
            Dim cx, cy As Double
            Mercator.ToPixel(m_position, Mercator.MapSize(m_zoom), cx, cy)
            Dim left As Double = cx - Width / 2.0
            Dim top As Double = cy - Height / 2.0
            ' A faint grid is drawn even when ShowTileGridLines is off, whereas GMap.NET draws
            ' tile borders only when that property is set.
            Using pen As New Pen(If(ShowTileGridLines, GridLineColor, GridColor))
                Dim x As Double = Math.Floor(left / tile) * tile - left
                While x < Width
                    g.DrawLine(pen, CSng(x), 0, CSng(x), Height)
                    x += tile
                End While
                Dim y As Double = Math.Floor(top / tile) * tile - top
                While y < Height
                    g.DrawLine(pen, 0, CSng(y), Width, CSng(y))
                    y += tile
                End While
            End Using
        End Sub

        Private Shared Sub DrawRoute(ByVal g As Graphics, ByVal route As GMapRoute)
            Dim points As List(Of Point) = route.LocalPoints
            If points.Count < 2 OrElse route.Stroke Is Nothing Then Return
            Try
                g.DrawLines(route.Stroke, points.ToArray())
            Catch ex As Exception
            End Try
        End Sub

        Private Shared Sub DrawPolygon(ByVal g As Graphics, ByVal polygon As GMapPolygon)
            Dim points As Point() = polygon.LocalPoints.ToArray()
            Try
                If points.Length >= 3 Then
                    If polygon.Fill IsNot Nothing Then g.FillPolygon(polygon.Fill, points)
                    If polygon.Stroke IsNot Nothing Then g.DrawPolygon(polygon.Stroke, points)
                ElseIf points.Length = 2 AndAlso polygon.Stroke IsNot Nothing Then
                    g.DrawLines(polygon.Stroke, points)
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' The text in a pale box just right of the marker's area.
        ''' </summary>
        Private Sub DrawToolTip(ByVal g As Graphics, ByVal m As GMapMarker)
            Dim text As String = m.ToolTipText
            Dim textSize As SizeF = g.MeasureString(text, Font)
            Dim box As New RectangleF(m.LocalPosition.X + m.Size.Width + HoverMargin, m.LocalPosition.Y, textSize.Width + 6, textSize.Height + 4)
            Using back As New SolidBrush(Color.FromArgb(235, 255, 255, 225))
                g.FillRectangle(back, box)
            End Using
            g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height)
            g.DrawString(text, Font, Brushes.Black, box.X + 3, box.Y + 2)
        End Sub

        Private Function IsUnderMouse(ByVal m As GMapMarker) As Boolean
            If Not m_mouseInside Then Return False
            Dim area As New Rectangle(m.LocalPosition, m.Size)
            area.Inflate(HoverMargin, HoverMargin)
            Return area.Contains(m_mouse)
        End Function

        Private Function FindHoveredMarker() As GMapMarker
            If Not m_mouseInside OrElse Not MarkersEnabled Then Return Nothing
            For Each o As GMapOverlay In Overlays
                If o Is Nothing Then Continue For
                For Each m As GMapMarker In o.Markers
                    If m IsNot Nothing AndAlso m.ToolTipMode = MarkerTooltipMode.OnMouseOver AndAlso Not String.IsNullOrEmpty(m.ToolTipText) AndAlso IsUnderMouse(m) Then Return m
                Next
            Next
            Return Nothing
        End Function

        Private Sub Overlays_CollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            UpdateLocalPositions()
            Invalidate()
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            UpdateLocalPositions()
            Invalidate()
            MyBase.OnSizeChanged(e)
        End Sub

#End Region

#Region "Mouse"

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If CanDragMap AndAlso e.Button = DragButton Then
                m_dragging = True
                m_dragLast = e.Location
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            m_mouse = e.Location
            m_mouseInside = True
            If m_dragging Then
                Offset(e.X - m_dragLast.X, e.Y - m_dragLast.Y)
                m_dragLast = e.Location
            End If
            Dim hovered As GMapMarker = FindHoveredMarker()
            If hovered IsNot m_hovered Then
                m_hovered = hovered
                Invalidate()
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If e.Button = DragButton Then m_dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        ''' <summary>
        ''' A click on the marker under the mouse raises OnMarkerClick.
        ''' </summary>
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            Dim item As GMapMarker = FindHoveredMarker()
            If item IsNot Nothing Then RaiseEvent OnMarkerClick(item, e)
            MyBase.OnMouseClick(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            m_mouseInside = False
            If m_hovered IsNot Nothing Then
                m_hovered = Nothing
                Invalidate()
            End If
            MyBase.OnMouseLeave(e)
        End Sub

        ''' <summary>
        ''' One zoom level per wheel notch (MousePositionAndCenter): the map first centres on the
        ''' point under the mouse.
        ''' </summary>
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            ' MouseWheelZoomType is never read: every notch centres on the point under the mouse
            ' and changes the zoom by one, which matches only GMap.NET's MousePositionAndCenter
            ' mode.
            If e.Delta <> 0 Then
                Position = FromLocalToLatLng(e.X, e.Y)
                Zoom = Zoom + If(e.Delta > 0, 1, -1)
            End If
            MyBase.OnMouseWheel(e)
        End Sub

#End Region

    End Class

End Namespace
