' Stand-in for the GMap.NET map library (not served by any registry): the ready-made markers
' PublicGP uses, drawn as plain shapes.
Namespace GMap.NET.WindowsForms.Markers

    ''' <summary>
    ''' A small red pin whose tip is on Position: it covers 20 x 34 pixels with LocalPosition at
    ''' its top left, so the point itself is LocalPosition + (10, 34).
    ''' </summary>
    Public Class GMapMarkerGoogleRed
        Inherits GMapMarker

        Public Sub New(ByVal p As PointLatLng)
            MyBase.New(p)
            Size = New Size(20, 34)
            Offset = New Point(-10, -34)
        End Sub

        Public Overrides Sub OnRender(ByVal g As Graphics)
            Pin.Draw(g, LocalPosition, Color.Red)
        End Sub
    End Class

    ''' <summary>
    ''' The same pin in green.
    ''' </summary>
    Public Class GMapMarkerGoogleGreen
        Inherits GMapMarkerGoogleRed

        Public Sub New(ByVal p As PointLatLng)
            MyBase.New(p)
        End Sub

        Public Overrides Sub OnRender(ByVal g As Graphics)
            Pin.Draw(g, LocalPosition, Color.LimeGreen)
        End Sub
    End Class

    ''' <summary>
    ''' A small red cross centred on Position.
    ''' </summary>
    Public Class GMapMarkerCross
        Inherits GMapMarker

        Public Sub New(ByVal p As PointLatLng)
            MyBase.New(p)
            Size = New Size(14, 14)
            Offset = New Point(-7, -7)
        End Sub

        Public Overrides Sub OnRender(ByVal g As Graphics)
            Dim x As Integer = LocalPosition.X, y As Integer = LocalPosition.Y
            Using pen As New Pen(Color.Red, 2)
                g.DrawLine(pen, x, y + 7, x + 14, y + 7)
                g.DrawLine(pen, x + 7, y, x + 7, y + 14)
            End Using
        End Sub
    End Class

    Friend Module Pin
        ''' <summary>
        ''' A round head over a tail that ends at (10, 34) from the top-left corner.
        ''' </summary>
        Public Sub Draw(ByVal g As Graphics, ByVal topLeft As Point, ByVal fill As Color)
            Dim x As Integer = topLeft.X, y As Integer = topLeft.Y
            Dim tail As Point() = {New Point(x + 4, y + 14), New Point(x + 16, y + 14), New Point(x + 10, y + 34)}
            Using brush As New SolidBrush(fill), outline As New Pen(Color.FromArgb(110, 0, 0, 0))
                g.FillPolygon(brush, tail)
                g.DrawPolygon(outline, tail)
                g.FillEllipse(brush, x + 2, y + 1, 16, 16)
                g.DrawEllipse(outline, x + 2, y + 1, 16, 16)
            End Using
            g.FillEllipse(Brushes.White, x + 7, y + 6, 6, 6)
        End Sub
    End Module

End Namespace
