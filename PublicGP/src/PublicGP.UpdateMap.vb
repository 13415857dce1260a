' Shifts the map's center by a tiny offset and straight back, so Position is assigned twice but
' ends at its starting coordinates, up to floating-point rounding.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

    Private Sub UpdateMAP()
        ' Adds 1e-10 degrees to latitude and longitude; the next assignment reads this shifted
        ' position and subtracts the same amount.
        GMapControl1.Position = New PointLatLng(GMapControl1.Position.Lat + 0.0000000001, GMapControl1.Position.Lng + 0.0000000001)
        GMapControl1.Position = New PointLatLng(GMapControl1.Position.Lat - 0.0000000001, GMapControl1.Position.Lng - 0.0000000001)
    End Sub

End Class
