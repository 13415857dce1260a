Imports GMap.NET

Partial Public Class GMapMarkerCircle

    ''' <summary>
    ''' Sizes the circle for the map's current zoom: its radius in pixels is the distance from the
    ''' centre to maxDistancePoint on the map.
    ''' </summary>
    Private Sub autoScaleToZoom()
        Dim centre As Point = MainMap.FromLatLngToLocal(Position)
        Dim edge As Point = MainMap.FromLatLngToLocal(maxDistancePoint)
        Dim radius As Integer = CInt(Math.Sqrt((edge.X - centre.X) ^ 2 + (edge.Y - centre.Y) ^ 2))
        drawingSize = New Size(radius * 2, radius * 2)
    End Sub

End Class
