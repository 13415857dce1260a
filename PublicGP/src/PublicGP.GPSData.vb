' Refreshes one tracked unit on the map and dashboard from the GPS log database: MySQL in Client
' mode, SQLite in Server mode, with otherwise matching steps. UpdateGPSData takes a sGPSupdateP
' carrying the unit's connection record, its existing route and marker if any, a period filter and
' _marpolchoice. It runs up to three steps in a fixed order: route points, then the newest
' position row, then the alarm list. One connection object is opened and closed around each query
' in turn, so every step must close it before the next one opens it. Results go to the form's
' shared routes and markers overlays, its gauge controls, and the alarm list through
' AddToGPRSalarms.
Imports PublicGP.modGlobals
Imports PublicGP.GPSDataBase

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes one unit. A _marpolchoice of 1 skips the route step, 2 skips the position and
    ''' alarm steps, and any other value, such as 0, runs all of them. Failures inside each step's
    ''' Try are caught and logged through ExLogger, so one step failing does not stop the steps
    ''' after it.
    ''' </summary>
    Private Sub UpdateGPSData(par As sGPSupdateP)
        ' eWorkingType picks the backend. Client reads the MySQL database named by
        ' modServerMySQL.conn, and Server reads the SQLite database named by modServerSQLite.conn.
        ' Any other value does nothing at all.
        Select Case eWorkingType
            Case WorkingType.Client
                ' This single connection object serves every query below. Each step opens it and
                ' closes it in a Finally, because opening a connection that is already open
                ' throws.
                Dim oConn As MySql.Data.MySqlClient.MySqlConnection = New MySql.Data.MySqlClient.MySqlConnection(modServerMySQL.conn)
                'GPS routes
                If par._marpolchoice <> 1 Then
                    Dim oCommand As New MySql.Data.MySqlClient.MySqlCommand
                    oCommand.Connection = oConn
                    ' With the period filter on, only rows strictly after _perFrom are fetched, so
                    ' a row stamped exactly at _perFrom is left out.
                    If par._per = True Then
                        ' Descending order makes the first row read the newest one, and the loop
                        ' relies on that when it takes the route name from the first row only.
                        oCommand.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude " & _
                                            "FROM GPSlog " & _
                                            "WHERE (UserID=@uid) " & _
                                            "AND (DateAndTime > @from) " & _
                                            "ORDER BY DateAndTime DESC"
                        ' @from is bound only in this branch because only this SQL text refers to
                        ' it.
                        oCommand.Parameters.AddWithValue("@from", par._perFrom)
                    Else
                        oCommand.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude " & _
                                            "FROM GPSlog " & _
                                            "WHERE (UserID=@uid) " & _
                                            "ORDER BY DateAndTime DESC"
                    End If
                    ' @uid is the unit's cID, the same value later written to the Tag of a newly
                    ' built route or marker.
                    oCommand.Parameters.AddWithValue("@uid", par._conn.cID)
                    Try
                        oConn.Open()
                        Dim rsData As MySql.Data.MySqlClient.MySqlDataReader = oCommand.ExecuteReader
                        ' The command is disposed while its reader is still open. The reader is
                        ' then read to the end and closed before the Finally closes the
                        ' connection.
                        oCommand.Dispose()
                        Dim _points As List(Of GMap.NET.PointLatLng) = New List(Of GMap.NET.PointLatLng)
                        If rsData.HasRows = True Then
                            Dim sName As String = ""
                            Dim _sLat As String
                            Dim _sLng As String
                            Dim lat As Double
                            Dim lng As Double
                            Do While rsData.Read()
                                ' Once sName holds the first row's DateAndTime as text, the length
                                ' check stays false, so later rows never overwrite it. The text
                                ' form follows the current culture.
                                If sName.Length = 0 Then sName = rsData.GetValue(0).ToString
                                _sLat = CStr(rsData.GetValue(1))
                                _sLng = CStr(rsData.GetValue(2))
                                ' CDbl parses coordinate text with the current culture. A value
                                ' that will not parse throws out of the loop, and because points
                                ' are applied only after the loop, the route is left exactly as it
                                ' was.
                                lat = CDbl(_sLat)
                                lng = CDbl(_sLng)
                                _points.Add(New GMap.NET.PointLatLng(lat, lng)) 'new route
                            Loop
                            If _points.Count > 0 Then
                                ' The fetched points, newest first, go in front of the unit's
                                ' route, and the route's name becomes the newest timestamp. A new
                                ' route is added to the routes overlay only when there is none yet.
                                If par._route Is Nothing Then
                                    ' A new route gets the unit's colour in a 3-pixel solid pen
                                    ' and is tagged with cID. It has an arrow cap at its start and
                                    ' a square cap at its end, and since the points run newest
                                    ' first, the arrow marks the newest position.
                                    Dim r As New GMap.NET.WindowsForms.GMapRoute(_points, sName)
                                    r.Stroke = New Pen(par._conn.Color)
                                    r.Stroke.Width = 3
                                    r.Stroke.DashStyle = Drawing2D.DashStyle.Solid
                                    r.Stroke.StartCap = Drawing2D.LineCap.ArrowAnchor
                                    r.Stroke.EndCap = Drawing2D.LineCap.SquareAnchor
                                    r.Stroke.LineJoin = Drawing2D.LineJoin.Round
                                    r.Tag = par._conn.cID
                                    routes.Routes.Add(r)
                                Else
                                    par._route.Points.InsertRange(0, _points)
                                    par._route.Name = sName
                                End If
                            End If
                        End If
                        _points = Nothing
                        rsData.Close()
                        rsData = Nothing
                    Catch ex As Exception
                        ' Any failure in the route step, such as an unparsable coordinate, is
                        ' logged under PublicGP_UpdateGPSData. The method then goes on to the
                        ' position step.
                        ExLogger("PublicGP_UpdateGPSData", Err(), ex)
                    Finally
                        oConn.Close()
                    End Try
                End If

                'APO SIXRONISMOU

                If par._marpolchoice <> 2 Then
                    ' stmp ends up holding the newest timestamp as text, or stays empty if the
                    ' lookup failed. An empty stmp skips both the position step and the alarm
                    ' step.
                    Dim stmp As String = ""
                    Try
                        Dim oCommand As New MySql.Data.MySqlClient.MySqlCommand
                        oCommand.Connection = oConn
                        ' The period choice here comes from the form's chkPeriod checkbox rather
                        ' than par._per. The route and alarm steps use par._per instead.
                        If chkPeriod.Checked = True Then
                            oCommand.CommandText = "SELECT MAX(DateAndTime) AS Expr1 " & _
                                                   "FROM GPSlog " & _
                                                   "WHERE (UserID=@uid) " & _
                                                   "AND (DateAndTime > @from)"
                            oCommand.Parameters.AddWithValue("@from", par._perFrom)
                        Else
                            oCommand.CommandText = "SELECT MAX(DateAndTime) AS Expr1 " & _
                                                        "FROM GPSlog " & _
                                                        "WHERE UserID=@uid"
                        End If
                        oCommand.Parameters.AddWithValue("@uid", par._conn.cID)
                        oConn.Open()
                        ' When the unit has no matching rows, MAX returns NULL. Converting that
                        ' DBNull to Date throws, and this Catch quietly leaves stmp empty without
                        ' logging anything.
                        Dim _timeData As Date = oCommand.ExecuteScalar()
                        ' The time is formatted to whole seconds as yyyy-MM-dd HH:mm:ss. The next
                        ' query compares DateAndTime for equality with this text, so the row it
                        ' finds is the one stored at that second.
                        stmp = _timeData.ToString("yyyy-MM-dd HH:mm:ss")
                        oCommand.Dispose()
                    Catch ex As Exception
                        stmp = ""
                    Finally
                        oConn.Close()
                    End Try
                    If stmp.Length > 0 Then
                        Dim oC As New MySql.Data.MySqlClient.MySqlCommand
                        oC.Connection = oConn
                        ' The columns are read by position below: 0 is the time, 1–2 latitude and
                        ' longitude, 3 altitude, 4 speed, 5 direction, and 6–19 the gauge and
                        ' sensor values. Changing the order of this select list means changing
                        ' every index below.
                        oC.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude,Position_Altitude,Speed,Direction, External_Battery, Fuel_Level, HDOP, CSQ, StateOut1, StateOut2, StateIn1, StateIn2, AD3, AD4, AD5, AD6, AD7, AD8 " & _
                                         "FROM GPSlog " & _
                                         "WHERE (UserID=@uid) " & _
                                         "AND (DateAndTime=@time)"
                        oC.Parameters.AddWithValue("@uid", par._conn.cID)
                        oC.Parameters.AddWithValue("@time", stmp)
                        Try
                            oConn.Open()
                            Dim rsData As MySql.Data.MySqlClient.MySqlDataReader = oC.ExecuteReader
                            oC.Dispose()
                            If rsData.HasRows = True Then
                                ' Only the first matching row is read. If several rows share the
                                ' same timestamp, the rest are ignored.
                                rsData.Read()
                                Dim vTime As String
                                Dim vLat As String
                                Dim vLon As String
                                Dim heading As String
                                Dim lat As Double
                                Dim lng As Double
                                Dim Altitude As String
                                Dim Speed As String
                                Dim Direction As Short
                                Dim stime As Date
                                Dim _Vin As String
                                Dim _Fuel As Integer
                                Dim _Gps As Decimal
                                Dim _CSQ As Short
                                Dim _SOS As Short
                                Dim _Engine As Short
                                Dim _IN1 As Short
                                Dim _IN2 As Short
                                Dim _AD3 As Short
                                Dim _AD4 As Short
                                Dim _AD5 As Short
                                Dim _AD6 As Short
                                Dim _AD7 As Short
                                Dim _AD8 As Short
                                stime = rsData.GetValue(0)
                                ' ToLocalTime treats a value of unspecified kind as UTC. The
                                ' result is then turned into text by the current culture for the
                                ' tooltip.
                                vTime = stime.ToLocalTime
                                vLat = CStr(rsData.GetValue(1))
                                vLon = CStr(rsData.GetValue(2))
                                Altitude = CStr(rsData.GetValue(3))
                                Speed = CStr(rsData.GetValue(4))
                                ' Direction is narrowed to Short. It feeds both the compass gauge
                                ' and the compass-point label chosen below.
                                Direction = rsData.GetValue(5)

                                ' The gauges show one unit at a time, so they are written only
                                ' when this unit's cID equals iActiveConnectionID. Any other unit
                                ' gets only its marker refreshed.
                                If par._conn.cID = iActiveConnectionID Then
                                    ' Battery text may use a comma as the decimal separator.
                                    ' Swapping commas for dots and parsing with the invariant
                                    ' culture turns "12,6" into 12.6 under any culture.
                                    _Vin = rsData.GetValue(6).ToString.Replace(",", ".")
                                    _Fuel = rsData.GetValue(7)
                                    ' HDOP goes through the same comma-to-dot swap and invariant
                                    ' parse as the battery value before it reaches the GPS signal
                                    ' gauge.
                                    _Gps = Decimal.Parse(rsData.GetValue(8).ToString.Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
                                    _CSQ = rsData.GetValue(9)
                                    _SOS = rsData.GetValue(10)
                                    _Engine = rsData.GetValue(11)
                                    _IN1 = rsData.GetValue(12)
                                    _IN2 = rsData.GetValue(13)
                                    _AD3 = rsData.GetValue(14)
                                    _AD4 = rsData.GetValue(15)
                                    _AD5 = rsData.GetValue(16)
                                    _AD6 = rsData.GetValue(17)
                                    _AD7 = rsData.GetValue(18)
                                    _AD8 = rsData.GetValue(19)
                                    ' CInt converts the speed text using the current culture and
                                    ' rounds any fraction to the nearest integer, with halves
                                    ' going to the even number.
                                    SpeedoMeter1.Value = CInt(Speed)
                                    Compas1.Heading = Direction
                                    BatteryLevel1.Level = Decimal.Parse(_Vin, Globalization.CultureInfo.InvariantCulture)
                                    FuelLevel1.Level = _Fuel
                                    GpSsignal1.Level = _Gps
                                    GsMsignal1.Level = _CSQ
                                    ' Sensors1 takes SOS, Engine and AD3–AD8 from columns 10, 11
                                    ' and 14–19.
                                    With Sensors1
                                        .SOS = _SOS
                                        .Engine = _Engine
                                        .AD3 = _AD3
                                        .AD4 = _AD4
                                        .AD5 = _AD5
                                        .AD6 = _AD6
                                        .AD7 = _AD7
                                        .AD8 = _AD8
                                    End With


                                End If

                                ' Select Case takes the first Case that matches, so a shared bound
                                ' goes to the earlier sector. For example, 22 gives N, 45 gives
                                ' NE, 68 gives NE and 350 gives N. Any value below 0 or above 360
                                ' gives "?".
                                Select Case Direction
                                    Case 0 To 22 : heading = "N"
                                    Case 22 To 68 : heading = "NE"
                                    Case 68 To 112 : heading = "E"
                                    Case 112 To 158 : heading = "SE"
                                    Case 158 To 202 : heading = "S"
                                    Case 202 To 248 : heading = "SW"
                                    Case 248 To 292 : heading = "W"
                                    Case 292 To 338 : heading = "NW"
                                    Case 338 To 360 : heading = "N"
                                    Case Else : heading = "?"
                                End Select
                                ' The coordinates are parsed with the current culture, as in the
                                ' route step. A failure here goes to the outer Catch, which leaves
                                ' the marker as it was, and the alarm step still runs.
                                lat = CDbl(vLat)
                                lng = CDbl(vLon)
                                Try
                                    ' With no existing marker, a new GMapMarker_Central is built
                                    ' at the position with the unit's image and tagged with cID.
                                    ' Otherwise the existing marker is moved and its tooltip text
                                    ' replaced.
                                    If par._marker Is Nothing Then
                                        Dim p As New GMap.NET.PointLatLng(lat, lng)
                                        Dim m As New GMapMarker_Central(p, par._conn.Image)
                                        With m
                                            .Tag = par._conn.cID
                                            ' The tooltip lists the user name, a blank line, then
                                            ' latitude, longitude, altitude in m, heading label,
                                            ' speed in km/h and local time. The N: and E: prefixes
                                            ' are fixed text and do not change with the sign of
                                            ' the coordinates.
                                            .ToolTipText = par._conn.UserName & vbNewLine & vbNewLine & "N:" & vLat & vbNewLine & "E:" & vLon & vbNewLine & "A:" & Altitude & "m" & vbNewLine & "Heading:" & heading & vbNewLine & "Speed:" & Speed & " km/h" & vbNewLine & "Time:" & vTime
                                        End With
                                        markers.Markers.Add(m)
                                        m = Nothing
                                    Else
                                        With par._marker
                                            .Position = New GMap.NET.PointLatLng(lat, lng)
                                            .ToolTipText = par._conn.UserName & vbNewLine & vbNewLine & "N:" & vLat & vbNewLine & "E:" & vLon & vbNewLine & "A:" & Altitude & "m" & vbNewLine & "Heading:" & heading & vbNewLine & "Speed:" & Speed & " km/h" & vbNewLine & "Time:" & vTime
                                        End With
                                    End If
                                Catch ex As Exception
                                    ' Marker errors are logged under their own tag. The reader is
                                    ' still closed afterwards.
                                    ExLogger("PublicGP_UpdateGPSData2", Err(), ex)
                                End Try
                                rsData.Close()
                                rsData = Nothing
                            End If

                        Catch ex As Exception
                            ' Errors from the query, the field reads or the gauge updates land
                            ' here. The alarm step below still runs after this.
                            ExLogger("PublicGP_UpdateGPSData3", Err(), ex)
                        Finally
                            oConn.Close()
                        End Try

                        ' Alarm if on
                        Dim rsdata1 As MySql.Data.MySqlClient.MySqlDataReader
                        ' The alarm step sits inside the stmp check. A unit with no log rows, or a
                        ' failed timestamp lookup, therefore shows no alarms either.
                        Dim oc1 As New MySql.Data.MySqlClient.MySqlCommand
                        oc1.Connection = oConn
                        If par._per = True Then
                            ' In Client mode alarms come newest first. The Server query orders
                            ' them oldest first, so AddToGPRSalarms receives them in opposite
                            ' orders in the two modes.
                            oc1.CommandText = "SELECT DateAndTime,UserID,AlarmID FROM GPSalarms WHERE (UserID=@uid) AND (DateAndTime > @from) ORDER BY DateAndTime DESC"
                            oc1.Parameters.AddWithValue("@from", par._perFrom)
                        Else
                            oc1.CommandText = "SELECT DateAndTime,UserID,AlarmID FROM GPSalarms WHERE (UserID=@uid) ORDER BY DateAndTime DESC"
                        End If
                        oc1.Parameters.AddWithValue("@uid", par._conn.cID)
                        Try
                            oConn.Open()
                            rsdata1 = oc1.ExecuteReader
                            oc1.Dispose()
                            If rsdata1.HasRows = True Then
                                Dim stime As String = ""
                                Dim uid As String
                                Dim vcaption As String
                                Dim timd As Date
                                Do While rsdata1.Read()
                                    timd = rsdata1.GetValue(0)
                                    stime = timd.ToLocalTime
                                    uid = CStr(rsdata1.GetValue(1))
                                    ' The AlarmID is cast to EnumAlarm, and the member name is
                                    ' shown with underscores turned into spaces, so a member A_B
                                    ' reads "A B". For an ID with no member, GetName returns
                                    ' Nothing and Replace throws. The Catch then logs the error
                                    ' and the remaining rows are skipped.
                                    vcaption = [Enum].GetName(GetType(ClsGTVTGPRSTransCommand.EnumAlarm), CType(rsdata1.GetValue(2), ClsGTVTGPRSTransCommand.EnumAlarm)).Replace("_", " ")
                                    ' Each alarm is passed with its local-time text and the name
                                    ' that GetNameFromID returns for the row's UserID column.
                                    AddToGPRSalarms(stime, GetNameFromID(uid), vcaption)
                                Loop
                            End If
                        Catch ex As Exception
                            ExLogger("PublicGP_UpdateGPSDataAlarm", Err(), ex)
                        Finally
                            oConn.Close()
                        End Try
                    End If
                End If

                ' Both references are dropped once all steps have run. The connection has already
                ' been closed by the last Finally that ran.
                par._conn = Nothing
                oConn = Nothing

            ' Server mode repeats the Client steps against SQLite. Only the provider types and the
            ' alarm ordering differ.
            Case WorkingType.Server

                ' As in Client mode, this one connection object is reopened and closed around each
                ' step.
                Dim oConn As System.Data.SQLite.SQLiteConnection = New System.Data.SQLite.SQLiteConnection(modServerSQLite.conn)
                'GPS routes
                If par._marpolchoice <> 1 Then
                    Dim oCommand As New System.Data.SQLite.SQLiteCommand
                    oCommand.Connection = oConn
                    If par._per = True Then
                        ' The rows again come newest first, so the first row read names the route
                        ' and its points are stored newest first.
                        oCommand.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude " & _
                                            "FROM GPSlog " & _
                                            "WHERE (UserID=@uid) " & _
                                            "AND (DateAndTime > @from) " & _
                                            "ORDER BY DateAndTime DESC"
                        oCommand.Parameters.AddWithValue("@from", par._perFrom)
                    Else
                        oCommand.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude " & _
                                            "FROM GPSlog " & _
                                            "WHERE (UserID=@uid) " & _
                                            "ORDER BY DateAndTime DESC"
                    End If
                    oCommand.Parameters.AddWithValue("@uid", par._conn.cID)
                    Try
                        oConn.Open()
                        Dim rsData As System.Data.SQLite.SQLiteDataReader = oCommand.ExecuteReader
                        oCommand.Dispose()
                        Dim _points As List(Of GMap.NET.PointLatLng) = New List(Of GMap.NET.PointLatLng)
                        If rsData.HasRows = True Then
                            Dim sName As String = ""
                            Dim _sLat As String
                            Dim _sLng As String
                            Dim lat As Double
                            Dim lng As Double
                            Do While rsData.Read()
                                ' As in Client mode, only the first, newest row's time becomes the
                                ' route name.
                                If sName.Length = 0 Then sName = rsData.GetValue(0).ToString
                                _sLat = CStr(rsData.GetValue(1))
                                _sLng = CStr(rsData.GetValue(2))
                                ' A coordinate that fails to parse throws before any point is
                                ' applied, so the existing route stays unchanged.
                                lat = CDbl(_sLat)
                                lng = CDbl(_sLng)
                                _points.Add(New GMap.NET.PointLatLng(lat, lng)) 'new route
                            Loop
                            If _points.Count > 0 Then
                                ' An existing route gets the new points prepended.
                                If par._route Is Nothing Then
                                    ' A new route gets the same pen and cID tag as in Client mode,
                                    ' so both modes draw a unit's track alike.
                                    Dim r As New GMap.NET.WindowsForms.GMapRoute(_points, sName)
                                    r.Stroke = New Pen(par._conn.Color)
                                    r.Stroke.Width = 3
                                    r.Stroke.DashStyle = Drawing2D.DashStyle.Solid
                                    r.Stroke.StartCap = Drawing2D.LineCap.ArrowAnchor
                                    r.Stroke.EndCap = Drawing2D.LineCap.SquareAnchor
                                    r.Stroke.LineJoin = Drawing2D.LineJoin.Round
                                    r.Tag = par._conn.cID
                                    routes.Routes.Add(r)
                                Else
                                    par._route.Points.InsertRange(0, _points)
                                    par._route.Name = sName
                                End If
                            End If
                        End If
                        _points = Nothing
                        rsData.Close()
                        rsData = Nothing
                    Catch ex As Exception
                        ' Route errors use the same log tag in both modes, so the tag alone does
                        ' not show which backend failed.
                        ExLogger("PublicGP_UpdateGPSData", Err(), ex)
                    Finally
                        oConn.Close()
                    End Try
                End If

                'APO SIXRONISMOU

                If par._marpolchoice <> 2 Then
                    Dim stmp As String = ""
                    Try
                        Dim oCommand As New System.Data.SQLite.SQLiteCommand
                        oCommand.Connection = oConn
                        ' The period choice again comes from chkPeriod here, not par._per.
                        If chkPeriod.Checked = True Then
                            oCommand.CommandText = "SELECT MAX(DateAndTime) AS Expr1 " & _
                                                   "FROM GPSlog " & _
                                                   "WHERE (UserID=@uid) " & _
                                                   "AND (DateAndTime > @from)"
                            oCommand.Parameters.AddWithValue("@from", par._perFrom)
                        Else
                            oCommand.CommandText = "SELECT MAX(DateAndTime) AS Expr1 " & _
                                                        "FROM GPSlog " & _
                                                        "WHERE UserID=@uid"
                        End If
                        oCommand.Parameters.AddWithValue("@uid", par._conn.cID)
                        oConn.Open()
                        ' For a unit with no rows, MAX returns NULL and the Date conversion
                        ' throws. The Catch leaves stmp empty, which skips the position and alarm
                        ' steps.
                        Dim _timeData As Date = oCommand.ExecuteScalar()
                        stmp = _timeData.ToString("yyyy-MM-dd HH:mm:ss")
                        oCommand.Dispose()
                    Catch ex As Exception
                        stmp = ""
                    Finally
                        oConn.Close()
                    End Try
                    If stmp.Length > 0 Then
                        Dim oC As New System.Data.SQLite.SQLiteCommand
                        oC.Connection = oConn
                        ' This uses the same column order as the Client query, and the positional
                        ' reads below depend on it.
                        oC.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude,Position_Altitude,Speed,Direction, External_Battery, Fuel_Level, HDOP, CSQ, StateOut1, StateOut2, StateIn1, StateIn2, AD3, AD4, AD5, AD6, AD7, AD8 " & _
                                         "FROM GPSlog " & _
                                         "WHERE (UserID=@uid) " & _
                                         "AND (DateAndTime=@time)"
                        oC.Parameters.AddWithValue("@uid", par._conn.cID)
                        ' @time is bound as the formatted text from above, not as a Date value.
                        oC.Parameters.AddWithValue("@time", stmp)
                        Try
                            oConn.Open()
                            Dim rsData As System.Data.SQLite.SQLiteDataReader = oC.ExecuteReader
                            oC.Dispose()
                            If rsData.HasRows = True Then
                                rsData.Read()
                                Dim vTime As String
                                Dim vLat As String
                                Dim vLon As String
                                Dim heading As String
                                Dim lat As Double
                                Dim lng As Double
                                Dim Altitude As String
                                Dim Speed As String
                                Dim Direction As Short
                                Dim stime As Date
                                Dim _Vin As String
                                Dim _Fuel As Integer
                                Dim _Gps As Decimal
                                Dim _CSQ As Short
                                Dim _SOS As Short
                                Dim _Engine As Short
                                Dim _IN1 As Short
                                Dim _IN2 As Short
                                Dim _AD3 As Short
                                Dim _AD4 As Short
                                Dim _AD5 As Short
                                Dim _AD6 As Short
                                Dim _AD7 As Short
                                Dim _AD8 As Short
                                stime = rsData.GetValue(0)
                                vTime = stime.ToLocalTime
                                vLat = CStr(rsData.GetValue(1))
                                vLon = CStr(rsData.GetValue(2))
                                Altitude = CStr(rsData.GetValue(3))
                                Speed = CStr(rsData.GetValue(4))
                                Direction = rsData.GetValue(5)

                                ' The gauges are again written only for the active unit, using the
                                ' same column positions and comma-to-dot parsing.
                                If par._conn.cID = iActiveConnectionID Then
                                    _Vin = rsData.GetValue(6).ToString.Replace(",", ".")
                                    _Fuel = rsData.GetValue(7)
                                    _Gps = Decimal.Parse(rsData.GetValue(8).ToString.Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
                                    _CSQ = rsData.GetValue(9)
                                    _SOS = rsData.GetValue(10)
                                    _Engine = rsData.GetValue(11)
                                    _IN1 = rsData.GetValue(12)
                                    _IN2 = rsData.GetValue(13)
                                    _AD3 = rsData.GetValue(14)
                                    _AD4 = rsData.GetValue(15)
                                    _AD5 = rsData.GetValue(16)
                                    _AD6 = rsData.GetValue(17)
                                    _AD7 = rsData.GetValue(18)
                                    _AD8 = rsData.GetValue(19)
                                    SpeedoMeter1.Value = CInt(Speed)
                                    Compas1.Heading = Direction
                                    BatteryLevel1.Level = Decimal.Parse(_Vin, Globalization.CultureInfo.InvariantCulture)
                                    FuelLevel1.Level = _Fuel
                                    GpSsignal1.Level = _Gps
                                    GsMsignal1.Level = _CSQ
                                    With Sensors1
                                        .SOS = _SOS
                                        .Engine = _Engine
                                        .AD3 = _AD3
                                        .AD4 = _AD4
                                        .AD5 = _AD5
                                        .AD6 = _AD6
                                        .AD7 = _AD7
                                        .AD8 = _AD8
                                    End With


                                End If

                                ' This is the same sector table as in Client mode: the first
                                ' matching Case wins at a shared bound, and out-of-range values
                                ' give "?".
                                Select Case Direction
                                    Case 0 To 22 : heading = "N"
                                    Case 22 To 68 : heading = "NE"
                                    Case 68 To 112 : heading = "E"
                                    Case 112 To 158 : heading = "SE"
                                    Case 158 To 202 : heading = "S"
                                    Case 202 To 248 : heading = "SW"
                                    Case 248 To 292 : heading = "W"
                                    Case 292 To 338 : heading = "NW"
                                    Case 338 To 360 : heading = "N"
                                    Case Else : heading = "?"
                                End Select
                                lat = CDbl(vLat)
                                lng = CDbl(vLon)
                                Try
                                    ' The marker is created, or moved and re-labelled, exactly as
                                    ' in Client mode.
                                    If par._marker Is Nothing Then
                                        Dim p As New GMap.NET.PointLatLng(lat, lng)
                                        Dim m As New GMapMarker_Central(p, par._conn.Image)
                                        With m
                                            .Tag = par._conn.cID
                                            .ToolTipText = par._conn.UserName & vbNewLine & vbNewLine & "N:" & vLat & vbNewLine & "E:" & vLon & vbNewLine & "A:" & Altitude & "m" & vbNewLine & "Heading:" & heading & vbNewLine & "Speed:" & Speed & " km/h" & vbNewLine & "Time:" & vTime
                                        End With
                                        markers.Markers.Add(m)
                                        m = Nothing
                                    Else
                                        With par._marker
                                            .Position = New GMap.NET.PointLatLng(lat, lng)
                                            .ToolTipText = par._conn.UserName & vbNewLine & vbNewLine & "N:" & vLat & vbNewLine & "E:" & vLon & vbNewLine & "A:" & Altitude & "m" & vbNewLine & "Heading:" & heading & vbNewLine & "Speed:" & Speed & " km/h" & vbNewLine & "Time:" & vTime
                                        End With
                                    End If
                                Catch ex As Exception
                                    ExLogger("PublicGP_UpdateGPSData2", Err(), ex)
                                End Try
                                rsData.Close()
                                rsData = Nothing
                            End If

                        Catch ex As Exception
                            ' Query, field-read and gauge errors are logged here, and the alarm
                            ' step still follows.
                            ExLogger("PublicGP_UpdateGPSData3", Err(), ex)
                        Finally
                            oConn.Close()
                        End Try

                        ' Alarm if on
                        Dim rsdata1 As System.Data.SQLite.SQLiteDataReader
                        Dim oc1 As New System.Data.SQLite.SQLiteCommand
                        oc1.Connection = oConn
                        If par._per = True Then
                            ' Ascending order here means alarms reach AddToGPRSalarms oldest
                            ' first, unlike in Client mode.
                            oc1.CommandText = "SELECT DateAndTime,UserID,AlarmID FROM GPSalarms WHERE (UserID=@uid) AND (DateAndTime > @from) ORDER BY DateAndTime"
                            oc1.Parameters.AddWithValue("@from", par._perFrom)
                        Else
                            oc1.CommandText = "SELECT DateAndTime,UserID,AlarmID FROM GPSalarms WHERE (UserID=@uid) ORDER BY DateAndTime"
                        End If
                        oc1.Parameters.AddWithValue("@uid", par._conn.cID)
                        Try
                            oConn.Open()
                            rsdata1 = oc1.ExecuteReader
                            oc1.Dispose()
                            If rsdata1.HasRows = True Then
                                Dim stime As String = ""
                                Dim uid As String
                                Dim vcaption As String
                                Dim timd As Date
                                Do While rsdata1.Read()
                                    timd = rsdata1.GetValue(0)
                                    stime = timd.ToLocalTime
                                    uid = CStr(rsdata1.GetValue(1))
                                    ' The caption is the same enum name with underscores as
                                    ' spaces. An unknown ID ends the loop through the Catch below.
                                    vcaption = [Enum].GetName(GetType(ClsGTVTGPRSTransCommand.EnumAlarm), CType(rsdata1.GetValue(2), ClsGTVTGPRSTransCommand.EnumAlarm)).Replace("_", " ")
                                    AddToGPRSalarms(stime, GetNameFromID(uid), vcaption)
                                Loop
                            End If
                        Catch ex As Exception
                            ExLogger("PublicGP_UpdateGPSDataAlarm", Err(), ex)
                        Finally
                            oConn.Close()
                        End Try
                    End If
                End If

                ' This drops the references after the last step, with the connection already
                ' closed.
                par._conn = Nothing
                oConn = Nothing

        End Select
    End Sub

End Class
