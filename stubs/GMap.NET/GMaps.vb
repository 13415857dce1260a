' Stand-in for the GMap.NET map library (not served by any registry): GMaps, the shared geocoder,
' router and cache. Nothing goes to a network: the geocoder reads "lat,lng" text, the router
' draws the straight segment, and the cache is an in-memory list of text entries.
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace GMap.NET

    Public Class GMaps
        Private Const KindGeocoder As String = "geocoder"
        Private Const KindPlacemark As String = "placemark"
        Private Const KindRoute As String = "route"
        Private Const KindTile As String = "tile"
        Private Const EarthRadiusKm As Double = 6371.0

        ''' <summary>
        ''' Cache entries keyed by kind, a tab and the escaped key; the value is kept as it is.
        ''' </summary>
        Private ReadOnly m_cache As New Dictionary(Of String, String)

        Public Property GoogleMapsAPIKey As String = ""
        Public Property UseRouteCache As Boolean = True
        Public Property UseGeocoderCache As Boolean = True
        Public Property Mode As AccessMode = AccessMode.ServerAndCache

        ''' <summary>
        ''' The same object as Singleton(Of GMaps).Instance.
        ''' </summary>
        Public Shared ReadOnly Property Instance As GMaps
            Get
                Return Singleton(Of GMaps).Instance
            End Get
        End Property

        ''' <summary>
        ''' Degrees to radians, as the compass needs for its letters.
        ''' </summary>
        Public Shared Function ToRadian(ByVal degrees As Double) As Double
            Return degrees * Math.PI / 180
        End Function

#Region "Geocoder"

        ''' <summary>
        ''' Reads keywords as "lat,lng" in invariant culture (e.g. "48.15, 17.11"). Anything else is
        ''' G_GEO_UNKNOWN_ADDRESS with an empty point.
        ''' </summary>
        Public Function GetLatLngFromGeocoder(ByVal keywords As String, ByRef status As GeoCoderStatusCode) As PointLatLng
            Dim key As String = If(keywords, "").Trim()
            Dim useCache As Boolean = UseGeocoderCache AndAlso Mode <> AccessMode.ServerOnly
            Dim cached As String = Nothing
            Dim p As PointLatLng

            If useCache AndAlso CacheTryGet(KindGeocoder, key, cached) AndAlso TryParseLatLng(cached, p) Then
                status = GeoCoderStatusCode.G_GEO_SUCCESS
                Return p
            End If
            If Mode <> AccessMode.CacheOnly AndAlso TryParseLatLng(key, p) Then
                If useCache Then CacheSet(KindGeocoder, key, FormatLatLng(p))
                status = GeoCoderStatusCode.G_GEO_SUCCESS
                Return p
            End If
            status = GeoCoderStatusCode.G_GEO_UNKNOWN_ADDRESS
            Return PointLatLng.Empty
        End Function

        ''' <summary>
        ''' The address of a point is its coordinates as "lat,lng" text. In CacheOnly mode a point
        ''' not in the cache gives Nothing.
        ''' </summary>
        Public Function GetPlacemarkFromGeocoder(ByVal point As PointLatLng) As Placemark
            Dim key As String = FormatLatLng(point)
            Dim useCache As Boolean = UseGeocoderCache AndAlso Mode <> AccessMode.ServerOnly
            Dim cached As String = Nothing

            If useCache AndAlso CacheTryGet(KindPlacemark, key, cached) Then Return New Placemark(cached)
            If Mode = AccessMode.CacheOnly Then Return Nothing
            If useCache Then CacheSet(KindPlacemark, key, key)
            Return New Placemark(key)
        End Function

#End Region

#Region "Router"

        ''' <summary>
        ''' The straight segment from start to end, named after its great-circle length.
        ''' </summary>
        Public Function GetRouteBetweenPoints(ByVal start As PointLatLng, ByVal [end] As PointLatLng, ByVal avoidHighways As Boolean, ByVal zoom As Integer) As MapRoute
            Return GetRoute(If(avoidHighways, "drive-nohighways", "drive") & "|" & FormatLatLng(start) & "|" & FormatLatLng([end]), start, [end])
        End Function

        Public Function GetWalkingRouteBetweenPoints(ByVal start As PointLatLng, ByVal [end] As PointLatLng, ByVal zoom As Integer) As MapRoute
            Return GetRoute("walk|" & FormatLatLng(start) & "|" & FormatLatLng([end]), start, [end])
        End Function

        Private Function GetRoute(ByVal key As String, ByVal start As PointLatLng, ByVal [end] As PointLatLng) As MapRoute
            Dim useCache As Boolean = UseRouteCache AndAlso Mode <> AccessMode.ServerOnly
            Dim cached As String = Nothing
            Dim route As MapRoute = Nothing

            If useCache AndAlso CacheTryGet(KindRoute, key, cached) AndAlso TryParseRoute(cached, route) Then Return route
            If Mode = AccessMode.CacheOnly Then Return Nothing

            Dim km As Double = DistanceKm(start, [end])
            route = New MapRoute(New List(Of PointLatLng) From {start, [end]}, km.ToString("0.00", CultureInfo.InvariantCulture) & " km")
            If useCache Then CacheSet(KindRoute, key, FormatRoute(route))
            Return route
        End Function

        ''' <summary>
        ''' Haversine distance on a sphere of radius 6371 km.
        ''' </summary>
        Private Shared Function DistanceKm(ByVal a As PointLatLng, ByVal b As PointLatLng) As Double
            Dim dLat As Double = ToRadian(b.Lat - a.Lat)
            Dim dLng As Double = ToRadian(b.Lng - a.Lng)
            Dim h As Double = Math.Sin(dLat / 2) ^ 2 + Math.Cos(ToRadian(a.Lat)) * Math.Cos(ToRadian(b.Lat)) * Math.Sin(dLng / 2) ^ 2
            Return 2 * EarthRadiusKm * Math.Asin(Math.Min(1, Math.Sqrt(h)))
        End Function

#End Region

#Region "Cache"

        ''' <summary>
        ''' Empties the cache and returns how many entries it held.
        ''' </summary>
        Public Function CacheClear() As Integer
            Dim n As Integer = m_cache.Count
            m_cache.Clear()
            Return n
        End Function

        ''' <summary>
        ''' Writes every entry to a text file, one "kind TAB key TAB value" line each.
        ''' </summary>
        Public Function ExportToGMDB(ByVal file As String) As Boolean
            Try
                Dim lines As New List(Of String)
                For Each entry As KeyValuePair(Of String, String) In m_cache
                    lines.Add(entry.Key & vbTab & Escape(entry.Value))
                Next
                IO.File.WriteAllLines(file, lines, Encoding.UTF8)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Merges a file written by ExportToGMDB; malformed lines are skipped. False if the file is
        ''' missing or unreadable.
        ''' </summary>
        Public Function ImportFromGMDB(ByVal file As String) As Boolean
            Dim lines As String() = ReadLines(file)
            If lines Is Nothing Then Return False
            Dim kind As String = Nothing, key As String = Nothing, value As String = Nothing
            For Each line As String In lines
                If ParseLine(line, kind, key, value) Then CacheSet(kind, key, value)
            Next
            Return True
        End Function

        ''' <summary>
        ''' Rewrites a cache file without malformed lines and without repeated keys (the last value
        ''' of a key wins, in the place the key first appeared).
        ''' </summary>
        Public Function OptimizeMapDb(ByVal file As String) As Boolean
            Dim lines As String() = ReadLines(file)
            If lines Is Nothing Then Return False
            Dim kept As New Dictionary(Of String, String)
            Dim kind As String = Nothing, key As String = Nothing, value As String = Nothing
            For Each line As String In lines
                If ParseLine(line, kind, key, value) Then kept(kind & vbTab & Escape(key)) = Escape(value)
            Next
            Try
                Dim output As New List(Of String)
                For Each entry As KeyValuePair(Of String, String) In kept
                    output.Add(entry.Key & vbTab & entry.Value)
                Next
                IO.File.WriteAllLines(file, output, Encoding.UTF8)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Adds a blank tile entry for every Web-Mercator tile x,y at this zoom that covers the
        ''' area, and returns how many were new.
        ''' </summary>
        Public Function Prefetch(ByVal area As RectLatLng, ByVal zoom As Integer, ByVal type As MapType) As Integer
            zoom = Math.Max(0, Math.Min(30, zoom))
            Dim size As Double = Mercator.MapSize(zoom)
            Dim last As Integer = CInt(Math.Pow(2, zoom)) - 1
            Dim x1, y1, x2, y2 As Double
            Mercator.ToPixel(New PointLatLng(Math.Max(area.Top, area.Bottom), Math.Min(area.Left, area.Right)), size, x1, y1)
            Mercator.ToPixel(New PointLatLng(Math.Min(area.Top, area.Bottom), Math.Max(area.Left, area.Right)), size, x2, y2)
            Dim tx1 As Integer = TileIndex(x1, last), ty1 As Integer = TileIndex(y1, last)
            Dim tx2 As Integer = TileIndex(x2, last), ty2 As Integer = TileIndex(y2, last)

            Dim added As Integer = 0
            For x As Integer = tx1 To tx2
                For y As Integer = ty1 To ty2
                    Dim key As String = type.ToString() & "/" & zoom & "/" & x & "/" & y
                    If Not m_cache.ContainsKey(CacheKey(KindTile, key)) Then
                        CacheSet(KindTile, key, "")
                        added += 1
                    End If
                Next
            Next
            Return added
        End Function

        Private Shared Function TileIndex(ByVal pixel As Double, ByVal last As Integer) As Integer
            Return CInt(Math.Max(0, Math.Min(last, Math.Floor(pixel / Mercator.TileSize))))
        End Function

        Private Shared Function CacheKey(ByVal kind As String, ByVal key As String) As String
            Return kind & vbTab & Escape(key)
        End Function

        Private Function CacheTryGet(ByVal kind As String, ByVal key As String, ByRef value As String) As Boolean
            Return m_cache.TryGetValue(CacheKey(kind, key), value)
        End Function

        Private Sub CacheSet(ByVal kind As String, ByVal key As String, ByVal value As String)
            m_cache(CacheKey(kind, key)) = value
        End Sub

        Private Shared Function ReadLines(ByVal file As String) As String()
            Try
                If String.IsNullOrEmpty(file) OrElse Not IO.File.Exists(file) Then Return Nothing
                Return IO.File.ReadAllLines(file, Encoding.UTF8)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' A line is "kind TAB key TAB value" with a known kind, a non-empty key, valid escapes,
        ''' and for geocoder and route entries a value that parses back.
        ''' </summary>
        Private Shared Function ParseLine(ByVal line As String, ByRef kind As String, ByRef key As String, ByRef value As String) As Boolean
            If line Is Nothing Then Return False
            Dim parts As String() = line.Split(ControlChars.Tab)
            If parts.Length <> 3 Then Return False
            kind = parts(0)
            If Not Unescape(parts(1), key) OrElse Not Unescape(parts(2), value) Then Return False
            If key.Length = 0 Then Return False
            Dim p As PointLatLng
            Dim r As MapRoute = Nothing
            Select Case kind
                Case KindGeocoder
                    Return TryParseLatLng(value, p)
                Case KindRoute
                    Return TryParseRoute(value, r)
                Case KindPlacemark, KindTile
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Backslash, tab, carriage return and line feed are written as \\, \t, \r and \n.
        ''' </summary>
        Private Shared Function Escape(ByVal text As String) As String
            Return If(text, "").Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        Private Shared Function Unescape(ByVal text As String, ByRef result As String) As Boolean
            Dim sb As New StringBuilder()
            Dim i As Integer = 0
            While i < text.Length
                Dim c As Char = text(i)
                If c = "\"c Then
                    If i + 1 >= text.Length Then Return False
                    Select Case text(i + 1)
                        Case "\"c : sb.Append("\"c)
                        Case "t"c : sb.Append(ControlChars.Tab)
                        Case "r"c : sb.Append(ControlChars.Cr)
                        Case "n"c : sb.Append(ControlChars.Lf)
                        Case Else : Return False
                    End Select
                    i += 2
                Else
                    sb.Append(c)
                    i += 1
                End If
            End While
            result = sb.ToString()
            Return True
        End Function

#End Region

#Region "Text forms"

        Private Shared Function FormatLatLng(ByVal p As PointLatLng) As String
            Return p.Lat.ToString("R", CultureInfo.InvariantCulture) & "," & p.Lng.ToString("R", CultureInfo.InvariantCulture)
        End Function

        Private Shared Function TryParseLatLng(ByVal text As String, ByRef p As PointLatLng) As Boolean
            If text Is Nothing Then Return False
            Dim parts As String() = text.Split(","c)
            If parts.Length <> 2 Then Return False
            Dim lat, lng As Double
            If Not Double.TryParse(parts(0).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, lat) Then Return False
            If Not Double.TryParse(parts(1).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, lng) Then Return False
            If Math.Abs(lat) > 90 OrElse Math.Abs(lng) > 180 Then Return False
            p = New PointLatLng(lat, lng)
            Return True
        End Function

        ''' <summary>
        ''' A cached route is "name;lat,lng;lat,lng;...".
        ''' </summary>
        Private Shared Function FormatRoute(ByVal route As MapRoute) As String
            Dim sb As New StringBuilder(If(route.Name, "").Replace(";", ","))
            For Each p As PointLatLng In route.Points
                sb.Append(";").Append(FormatLatLng(p))
            Next
            Return sb.ToString()
        End Function

        Private Shared Function TryParseRoute(ByVal text As String, ByRef route As MapRoute) As Boolean
            If text Is Nothing Then Return False
            Dim parts As String() = text.Split(";"c)
            If parts.Length < 2 Then Return False
            Dim points As New List(Of PointLatLng)
            For i As Integer = 1 To parts.Length - 1
                Dim p As PointLatLng
                If Not TryParseLatLng(parts(i), p) Then Return False
                points.Add(p)
            Next
            route = New MapRoute(points, parts(0))
            Return True
        End Function

#End Region

    End Class

End Namespace
