' Stand-in for the GMap.NET map library (not served by any registry): the core value types and
' enums that PublicGP names, plus the plain Web-Mercator projection the control and the cache use.
Imports System.Globalization

Namespace GMap.NET

    ''' <summary>
    ''' A geographic point in degrees.
    ''' </summary>
    Public Structure PointLatLng
        Public Shared ReadOnly Empty As New PointLatLng()

        Private m_lat As Double
        Private m_lng As Double

        Public Sub New(ByVal lat As Double, ByVal lng As Double)
            m_lat = lat
            m_lng = lng
        End Sub

        Public Property Lat As Double
            Get
                Return m_lat
            End Get
            Set(ByVal value As Double)
                m_lat = value
            End Set
        End Property

        Public Property Lng As Double
            Get
                Return m_lng
            End Get
            Set(ByVal value As Double)
                m_lng = value
            End Set
        End Property

        Public Shared Operator =(ByVal a As PointLatLng, ByVal b As PointLatLng) As Boolean
            Return a.m_lat = b.m_lat AndAlso a.m_lng = b.m_lng
        End Operator

        Public Shared Operator <>(ByVal a As PointLatLng, ByVal b As PointLatLng) As Boolean
            Return Not (a = b)
        End Operator

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is PointLatLng Then Return Me = CType(obj, PointLatLng)
            Return False
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return m_lat.GetHashCode() Xor (m_lng.GetHashCode() << 1)
        End Function
    End Structure

    ''' <summary>
    ''' A latitude/longitude box: Top is the north edge, Left the west edge.
    ''' </summary>
    Public Structure RectLatLng
        Public Property Top As Double
        Public Property Left As Double
        Public Property Bottom As Double
        Public Property Right As Double

        Public Sub New(ByVal top As Double, ByVal left As Double, ByVal bottom As Double, ByVal right As Double)
            Me.Top = top
            Me.Left = left
            Me.Bottom = bottom
            Me.Right = right
        End Sub
    End Structure

    ''' <summary>
    ''' The map kinds the main window offers. No tiles are fetched, so the kind is only kept.
    ''' </summary>
    Public Enum MapType
        GoogleMap
        GoogleSatellite
        GoogleLabels
        GoogleTerrain
        GoogleHybrid
        BingMap
        BingMap_New
        BingSatellite
        BingHybrid
        YahooMap
        YahooSatellite
        YahooLabels
        YahooHybrid
        OpenStreetMap
        OpenStreetOsm
        OpenStreetMapSurfer
        OpenStreetMapSurferTerrain
        NearMap
        NearMapSatellite
        NearMapLabels
        NearMapHybrid
        OviMap
        OviMapSatellite
        OviMapTerrain
        OviMapHybrid
        ArcGIS_World_Street_Map
        ArcGIS_World_Physical_Map
    End Enum

    ''' <summary>
    ''' Where the geocoder and router take their answers from (the main window casts its combo
    ''' index 0..2 to this).
    ''' </summary>
    Public Enum AccessMode
        ServerOnly = 0
        ServerAndCache = 1
        CacheOnly = 2
    End Enum

    Public Enum GeoCoderStatusCode
        Unknown = -1
        G_GEO_SUCCESS = 200
        G_GEO_UNKNOWN_ADDRESS = 602
    End Enum

    Public Enum MouseWheelZoomType
        MousePositionAndCenter
    End Enum

    ''' <summary>
    ''' A named list of points, as the router returns it.
    ''' </summary>
    Public Class MapRoute
        Public ReadOnly Property Points As New List(Of PointLatLng)
        Public Property Name As String

        Public Sub New(ByVal points As List(Of PointLatLng), ByVal name As String)
            If points IsNot Nothing Then Me.Points.AddRange(points)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>
    ''' A reverse-geocoding answer.
    ''' </summary>
    Public Class Placemark
        Public Property Address As String

        Public Sub New(ByVal address As String)
            Me.Address = address
        End Sub
    End Class

    ''' <summary>
    ''' One shared instance of T per type.
    ''' </summary>
    Public Class Singleton(Of T As {Class, New})
        Private Shared ReadOnly m_instance As New T()

        Public Shared ReadOnly Property Instance As T
            Get
                Return m_instance
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Spherical Web-Mercator: a world of mapSize x mapSize pixels (256 * 2^zoom), x growing east
    ''' from longitude -180 and y growing south from latitude +85.05.
    ''' </summary>
    Friend Module Mercator
        Public Const TileSize As Integer = 256
        Public Const MaxLatitude As Double = 85.05112878

        Public Function MapSize(ByVal zoom As Double) As Double
            Return TileSize * Math.Pow(2, zoom)
        End Function

        Public Sub ToPixel(ByVal p As PointLatLng, ByVal size As Double, ByRef x As Double, ByRef y As Double)
            Dim lat As Double = Math.Max(-MaxLatitude, Math.Min(MaxLatitude, p.Lat))
            Dim sinLat As Double = Math.Sin(lat * Math.PI / 180)
            x = (p.Lng + 180) / 360 * size
            y = (0.5 - Math.Log((1 + sinLat) / (1 - sinLat)) / (4 * Math.PI)) * size
        End Sub

        Public Function FromPixel(ByVal x As Double, ByVal y As Double, ByVal size As Double) As PointLatLng
            y = Math.Max(0, Math.Min(size, y))
            Dim lng As Double = x / size * 360 - 180
            ' Panning across the date line keeps longitudes in -180..180.
            lng = ((lng + 180) Mod 360 + 360) Mod 360 - 180
            Dim lat As Double = 90 - 360 * Math.Atan(Math.Exp(-(0.5 - y / size) * 2 * Math.PI)) / Math.PI
            Return New PointLatLng(lat, lng)
        End Function
    End Module

End Namespace
