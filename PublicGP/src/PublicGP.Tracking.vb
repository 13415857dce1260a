' Draws the tracked units on the map. For each unit selected in the connection panel it reads that
' unit's GPS log, from MySQL when working as client or from the local SQLite connection when
' working as server, and turns it into a route line, a marker at the latest fix, or both. The
' marker/route combo, the period checkbox and the date and time pickers decide which rows are
' read; times are compared in UTC and shown in local time. Routes and markers carry the unit ID in
' Tag, and each route's name holds its newest timestamp. The incremental server refresh reads
' these back to find a unit's overlay items and the time to continue from, then hands each unit to
' a worker thread that marshals the work back onto the form's thread.
Imports System.Drawing.Drawing2D
Imports System.Threading

Imports MySql.Data.MySqlClient
Imports System.Data.SQLite

Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Full reload: both overlays are rebuilt from scratch on every call. The Client (MySQL) and
    ''' Server (SQLite) branches run the same steps and differ only in provider types and log tags.
    ''' Each query opens its branch's shared connection just before executing and closes it in
    ''' Finally, so the connection is closed again between units and between the route and marker
    ''' queries.
    ''' </summary>
    Private Sub GPSupdate()
        'get ALL GPS data for each ID in the panel
        markers.Markers.Clear()
        ' Clearing both overlays first drops units that are no longer selected. A unit whose
        ' queries fail or return nothing is left with no route or marker at all.
        routes.Routes.Clear()


        For Each cPanCon As Connection In panConnections.Controls

            ' Only ticked units are queried. Unticked ones get nothing back, because the clears
            ' above already removed their items.
            If cPanCon.Selected Then

                Select Case eWorkingType
                    ' cboMarPolChoice index 1 skips the route block and index 2 skips the marker
                    ' block, so any other index draws both.
                    Case WorkingType.Client
                        'GET POLYGONS
                        If cboMarPolChoice.SelectedIndex <> 1 Then 'not Marker ONLY
                            Dim cmd As New MySqlCommand
                            cmd.Connection = connMySQL

                            ' With the period ticked, the route is limited to rows between the
                            ' picked start and end, both ends inclusive. Otherwise the unit's
                            ' whole log is drawn.
                            If chkPeriod.Checked = True Then

                                ' Rows come newest first, so the first row read is the latest fix
                                ' and the polyline runs from the current position back in time.
                                cmd.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude FROM GPSlog WHERE (UserID=@UserID) AND (DateAndTime >= @FromDT) AND (DateAndTime <= @ToDT) ORDER BY DateAndTime DESC"
                                ' The picker's date and the time picker's short time are joined as
                                ' text and parsed by CDate as local time. The result is shifted to
                                ' UTC and formatted as yyyy-MM-dd HH:mm:ss for comparison with
                                ' DateAndTime. For example, 14:30 local in a UTC+2 zone becomes
                                ' 12:30 on the same day.
                                cmd.Parameters.AddWithValue("@FromDT", (CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString()).ToUniversalTime()).ToString("yyyy-MM-dd HH:mm:ss"))
                                cmd.Parameters.AddWithValue("@ToDT", (CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime).ToString("yyyy-MM-dd HH:mm:ss"))
                            Else
                                cmd.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude FROM GPSlog WHERE (UserID=@UserID) ORDER BY DateAndTime DESC"
                            End If
                            ' Parameters are matched by name, so @UserID can be added after the
                            ' period parameters.
                            cmd.Parameters.AddWithValue("@UserID", cPanCon.cID)

                            Try
                                connMySQL.Open()
                                '2 accuracy:Altitude,longitude / speed / heading always from last
                                Dim dreader As MySqlDataReader = cmd.ExecuteReader

                                cmd.Dispose()

                                Dim points As New List(Of PointLatLng)
                                If dreader.HasRows Then
                                    ' firstDT keeps only the first, newest DateAndTime as text. It
                                    ' becomes the route name, which GPSupdateServer later parses
                                    ' with CDate to know where this unit's log was last read up
                                    ' to.
                                    Dim firstDT As String = ""
                                    While dreader.Read()
                                        If firstDT.Length = 0 Then
                                            firstDT = dreader.GetValue(0).ToString
                                        End If
                                        ' Coordinates pass through String and then CDbl, which
                                        ' parses with the current culture. A value that cannot be
                                        ' parsed throws, and the Catch below abandons this unit's
                                        ' route.
                                        Dim varLatitude As String = dreader.GetValue(1)
                                        Dim varLongitude As String = dreader.GetValue(2)
                                        Dim dblLatitude As Double = CDbl(varLatitude)
                                        Dim dblLongitude As Double = CDbl(varLongitude)
                                        points.Add(New PointLatLng(dblLatitude, dblLongitude))
                                    End While
                                    If points.Count > 0 Then

                                        ' The route gets the point list in newest-first order and
                                        ' the newest timestamp as its name.
                                        Dim route As New GMapRoute(points, firstDT)

                                        With route
                                            .Stroke = New Pen(cPanCon.Color)
                                            .Stroke.Width = 3
                                            .Stroke.DashStyle = DashStyle.Solid
                                            ' Because the points are newest first, the arrow cap
                                            ' sits on the latest position and the square cap on
                                            ' the oldest fix in the range.
                                            .Stroke.StartCap = LineCap.ArrowAnchor
                                            .Stroke.EndCap = LineCap.SquareAnchor

                                            .Stroke.LineJoin = LineJoin.Round
                                            ' The unit ID in Tag is how GPSupdateServer finds this
                                            ' route again for the same unit.
                                            .Tag = cPanCon.cID
                                        End With
                                        routes.Routes.Add(route)


                                    End If

                                End If
                                points = Nothing
                                dreader.Close()
                                dreader = Nothing

                            Catch ex As Exception
                                ' Any failure while opening, reading or converting is logged and
                                ' the unit gets no route. Finally still closes the shared
                                ' connection, so the marker query below can open it again.
                                ExLogger("PublicGP_GPSupdate", Err, ex)
                            Finally
                                'close the connection
                                connMySQL.Close()
                            End Try
                        End If


                        'get Markers
                        If cboMarPolChoice.SelectedIndex <> 2 Then
                            'get MAX possible DateAndTime for the goven range--------------------------
                            Dim varMaxDateAndTime As String = ""
                            ' The marker needs the latest fix, found in two steps. The first query
                            ' takes MAX(DateAndTime) under the same user and period filter. The
                            ' second reads the row stored at exactly that time.
                            Try
                                Dim cmd0 As New MySqlCommand
                                cmd0.Connection = connMySQL
                                If chkPeriod.Checked = True Then
                                    cmd0.CommandText = "SELECT MAX(DateAndTime) AS Expr1 FROM GPSlog WHERE (UserID=@UserID) AND (DateAndTime >= @FromDT) AND (DateAndTime <= @ToDT)"
                                    cmd0.Parameters.AddWithValue("@FromDT", (CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString()).ToUniversalTime()).ToString("yyyy-MM-dd HH:mm:ss"))
                                    cmd0.Parameters.AddWithValue("@ToDT", (CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime).ToString("yyyy-MM-dd HH:mm:ss"))
                                Else
                                    cmd0.CommandText = "SELECT MAX(DateAndTime) AS Expr1 FROM GPSlog WHERE UserID=@UserID"
                                End If
                                cmd0.Parameters.AddWithValue("@UserID", cPanCon.cID)

                                connMySQL.Open()
                                ' When the unit has no rows in the range, MAX yields NULL and
                                ' CDate fails on it. The Catch turns that into an empty string, so
                                ' no marker is drawn for this unit.
                                Dim varDT As Date = CDate(cmd0.ExecuteScalar)

                                ' Reformatted to yyyy-MM-dd HH:mm:ss so the equality test in the
                                ' next query uses the same layout as the range parameters.
                                varMaxDateAndTime = varDT.ToString("yyyy-MM-dd HH:mm:ss")
                                cmd0.Dispose()
                            Catch ex As Exception
                                varMaxDateAndTime = ""
                            Finally
                                connMySQL.Close()
                            End Try

                            '---------------------------------------------------------------------------
                            If varMaxDateAndTime.Length > 0 Then

                                Dim cmd As New MySqlCommand
                                cmd.Connection = connMySQL
                                ' If several rows share the maximum timestamp, the marker uses
                                ' whichever one the reader returns first.
                                cmd.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude,Position_Altitude,Speed,Direction FROM GPSlog WHERE (UserID=@UserID) AND (DateAndTime=@MaxDT)"
                                cmd.Parameters.AddWithValue("@UserID", cPanCon.cID)
                                cmd.Parameters.AddWithValue("@MaxDT", varMaxDateAndTime)

                                Try
                                    connMySQL.Open()
                                    '2 accuracy:Altitude,longitude / speed / heading always from last
                                    Dim dreader As MySqlDataReader = cmd.ExecuteReader

                                    cmd.Dispose()


                                    If dreader.HasRows Then
                                        ' Only one Read is made, so the marker shows a single fix.
                                        dreader.Read()
                                        ' The stored UTC-compared time is converted to local time
                                        ' for display only, then implicitly turned into text with
                                        ' the current culture.
                                        Dim varDTcs As String = CDate(dreader.GetValue(0)).ToLocalTime
                                        Dim varLatitude As String = dreader.GetValue(1)
                                        Dim varLongitude As String = dreader.GetValue(2)
                                        Dim varAltitude As String = dreader.GetValue(3)
                                        Dim varSpeed As String = dreader.GetValue(4)
                                        ' Direction is taken as a Short degree value. A value that
                                        ' cannot convert throws and is caught by the outer Catch,
                                        ' so no marker is drawn.
                                        Dim varDirection As Short = dreader.GetValue(5)
                                        '
                                        Dim varHeading As String
                                        ' Maps degrees to eight compass points, each 45 degrees
                                        ' wide and centred on its point. Cases are tested in order
                                        ' and the first match wins, so a shared bound falls to the
                                        ' earlier case: 22 gives N, 23 gives NE, 338 gives NW, 339
                                        ' and 360 give N. Values below 0 or above 360 give "?".
                                        Select Case varDirection
                                            Case 0 To 22
                                                varHeading = "N"
                                            Case 22 To 68
                                                varHeading = "NE"
                                            Case 68 To 112
                                                varHeading = "E"
                                            Case 112 To 158
                                                varHeading = "SE"
                                            Case 158 To 202
                                                varHeading = "S"
                                            Case 202 To 248
                                                varHeading = "SW"
                                            Case 248 To 292
                                                varHeading = "W"
                                            Case 292 To 338
                                                varHeading = "NW"
                                            Case 338 To 360
                                                varHeading = "N"
                                            Case Else
                                                varHeading = "?"
                                        End Select

                                        Dim dblLatitude As Double = CDbl(varLatitude)
                                        Dim dblLongitude As Double = CDbl(varLongitude)
                                        '
                                        Try
                                            ' The marker uses the unit's picture from its panel
                                            ' control. Its own Try keeps a marker-building failure
                                            ' separate from the reading errors logged further
                                            ' down.
                                            Dim mkr As GMapMarker_Central = New GMapMarker_Central(New PointLatLng(dblLatitude, dblLongitude), cPanCon.pboImage.Image)
                                            With mkr
                                                ' The unit ID in Tag, like the route's, lets
                                                ' GPSupdateServer match this marker to its unit.
                                                .Tag = cPanCon.cID
                                                ' The tooltip shows latitude, longitude, altitude
                                                ' and speed as the text read from the row, plus the
                                                ' compass heading and the local time worked out
                                                ' above.
                                                .ToolTipText = cPanCon.UserName & vbCrLf & vbCrLf & "N:" & varLatitude & vbCrLf & "E:" & varLongitude & vbCrLf & "A:" & varAltitude & "m" & vbCrLf & "Heading:" & varHeading & vbCrLf & "Speed:" & varSpeed & " km/h" & vbCrLf & "Time:" & varDTcs
                                            End With
                                            markers.Markers.Add(mkr)
                                            mkr = Nothing
                                        Catch ex As Exception
                                            ExLogger("PublicGP_GPSupdate2", Err, ex)
                                        End Try

                                        dreader.Close()
                                        dreader = Nothing
                                    End If

                                Catch ex As Exception
                                    ' Reader and connection errors for the marker are logged here,
                                    ' and Finally frees the connection for the next selected unit.
                                    ExLogger("PublicGP_GPSupdate3", Err, ex)
                                Finally
                                    'close the connection
                                    connMySQL.Close()
                                End Try
                            End If
                        End If

                    ' Server mode repeats the client steps against the local SQLite connection,
                    ' with the same queries, filters and overlay styling.
                    Case WorkingType.Server
                        '------------------------------------------------
                        'GET POLYGONS
                        If cboMarPolChoice.SelectedIndex <> 1 Then 'not Marker ONLY
                            Dim cmd As New SQLiteCommand
                            cmd.Connection = connSQLite

                            If chkPeriod.Checked = True Then
                                cmd.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude FROM GPSlog WHERE (UserID=@UserID) AND (DateAndTime >= @FromDT) AND (DateAndTime <= @ToDT) ORDER BY DateAndTime DESC"
                                cmd.Parameters.AddWithValue("@FromDT", (CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString()).ToUniversalTime()).ToString("yyyy-MM-dd HH:mm:ss"))
                                cmd.Parameters.AddWithValue("@ToDT", (CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime).ToString("yyyy-MM-dd HH:mm:ss"))
                            Else
                                cmd.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude FROM GPSlog WHERE (UserID=@UserID) ORDER BY DateAndTime DESC"
                            End If
                            cmd.Parameters.AddWithValue("@UserID", cPanCon.cID)

                            Try
                                connSQLite.Open()
                                '2 accuracy:Altitude,longitude / speed / heading always from last

                                Dim dreader As SQLiteDataReader = cmd.ExecuteReader

                                cmd.Dispose()

                                Dim points As New List(Of PointLatLng)
                                If dreader.HasRows Then
                                    Dim firstDT As String = ""
                                    While dreader.Read()
                                        If firstDT.Length = 0 Then
                                            firstDT = dreader.GetValue(0).ToString
                                        End If

                                        Dim varLatitude As String = dreader.GetValue(1)
                                        Dim varLongitude As String = dreader.GetValue(2)
                                        Dim dblLatitude As Double = CDbl(varLatitude)
                                        Dim dblLongitude As Double = CDbl(varLongitude)
                                        points.Add(New PointLatLng(dblLatitude, dblLongitude))
                                    End While
                                    If points.Count > 0 Then

                                        Dim route As New GMapRoute(points, firstDT)

                                        With route
                                            .Stroke = New Pen(cPanCon.Color)
                                            .Stroke.Width = 3
                                            .Stroke.DashStyle = DashStyle.Solid
                                            .Stroke.StartCap = LineCap.ArrowAnchor
                                            .Stroke.EndCap = LineCap.SquareAnchor

                                            .Stroke.LineJoin = LineJoin.Round
                                            .Tag = cPanCon.cID
                                        End With
                                        routes.Routes.Add(route)


                                    End If

                                End If
                                points = Nothing
                                dreader.Close()
                                dreader = Nothing

                            Catch ex As Exception
                                ' Failures are logged under the _SQLite tags so they can be told
                                ' apart from the client branch.
                                ExLogger("PublicGP_GPSupdate_SQLite", Err, ex)
                            Finally
                                'close the connection
                                connSQLite.Close()
                            End Try
                        End If


                        'get Markers
                        If cboMarPolChoice.SelectedIndex <> 2 Then
                            'get MAX possible DateAndTime for the goven range--------------------------
                            Dim varMaxDateAndTime As String = ""
                            Try
                                Dim cmd0 As New SQLiteCommand
                                cmd0.Connection = connSQLite
                                If chkPeriod.Checked = True Then
                                    cmd0.CommandText = "SELECT MAX(DateAndTime) AS Expr1 FROM GPSlog WHERE (UserID=@UserID) AND (DateAndTime >= @FromDT) AND (DateAndTime <= @ToDT)"
                                    cmd0.Parameters.AddWithValue("@FromDT", (CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString()).ToUniversalTime()).ToString("yyyy-MM-dd HH:mm:ss"))
                                    cmd0.Parameters.AddWithValue("@ToDT", (CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime).ToString("yyyy-MM-dd HH:mm:ss"))
                                Else
                                    cmd0.CommandText = "SELECT MAX(DateAndTime) AS Expr1 FROM GPSlog WHERE UserID=@UserID"
                                End If
                                cmd0.Parameters.AddWithValue("@UserID", cPanCon.cID)

                                connSQLite.Open()
                                ' As in the client branch, a NULL MAX for a unit with no rows
                                ' makes CDate fail, and the Catch below leaves varMaxDateAndTime
                                ' empty.
                                Dim varDT As Date = CDate(cmd0.ExecuteScalar)

                                varMaxDateAndTime = varDT.ToString("yyyy-MM-dd HH:mm:ss")
                                cmd0.Dispose()
                            Catch ex As Exception
                                varMaxDateAndTime = ""
                            Finally
                                connSQLite.Close()
                            End Try
                            '---------------------------------------------------------------------------
                            If varMaxDateAndTime.Length > 0 Then

                                Dim cmd As New SQLiteCommand
                                cmd.Connection = connSQLite
                                cmd.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude,Position_Altitude,Speed,Direction FROM GPSlog WHERE (UserID=@UserID) AND (DateAndTime=@MaxDT)"
                                cmd.Parameters.AddWithValue("@UserID", cPanCon.cID)
                                cmd.Parameters.AddWithValue("@MaxDT", varMaxDateAndTime)

                                Try
                                    connSQLite.Open()
                                    '2 accuracy:Altitude,longitude / speed / heading always from last
                                    Dim dreader As SQLiteDataReader = cmd.ExecuteReader

                                    cmd.Dispose()


                                    If dreader.HasRows Then
                                        dreader.Read()
                                        Dim varDTcs As String = CDate(dreader.GetValue(0)).ToLocalTime
                                        Dim varLatitude As String = dreader.GetValue(1)
                                        Dim varLongitude As String = dreader.GetValue(2)
                                        Dim varAltitude As String = dreader.GetValue(3)
                                        Dim varSpeed As String = dreader.GetValue(4)
                                        Dim varDirection As Short = dreader.GetValue(5)
                                        '
                                        Dim varHeading As String
                                        Select Case varDirection
                                            Case 0 To 22
                                                varHeading = "N"
                                            Case 22 To 68
                                                varHeading = "NE"
                                            Case 68 To 112
                                                varHeading = "E"
                                            Case 112 To 158
                                                varHeading = "SE"
                                            Case 158 To 202
                                                varHeading = "S"
                                            Case 202 To 248
                                                varHeading = "SW"
                                            Case 248 To 292
                                                varHeading = "W"
                                            Case 292 To 338
                                                varHeading = "NW"
                                            Case 338 To 360
                                                varHeading = "N"
                                            Case Else
                                                varHeading = "?"
                                        End Select

                                        Dim dblLatitude As Double = CDbl(varLatitude)
                                        Dim dblLongitude As Double = CDbl(varLongitude)
                                        '
                                        Try
                                            Dim mkr As GMapMarker_Central = New GMapMarker_Central(New PointLatLng(dblLatitude, dblLongitude), cPanCon.pboImage.Image)
                                            With mkr
                                                .Tag = cPanCon.cID
                                                .ToolTipText = cPanCon.UserName & vbCrLf & vbCrLf & "N:" & varLatitude & vbCrLf & "E:" & varLongitude & vbCrLf & "A:" & varAltitude & "m" & vbCrLf & "Heading:" & varHeading & vbCrLf & "Speed:" & varSpeed & " km/h" & vbCrLf & "Time:" & varDTcs
                                            End With
                                            markers.Markers.Add(mkr)
                                            mkr = Nothing
                                        Catch ex As Exception
                                            ExLogger("PublicGP_GPSupdate2_SQLite", Err, ex)
                                        End Try
                                    End If
                                    ' Here the reader is closed whether or not a row was found.
                                    dreader.Close()
                                    dreader = Nothing

                                Catch ex As Exception
                                    ExLogger("PublicGP_GPSupdate3_SQLite", Err, ex)
                                Finally
                                    'close the connection
                                    connSQLite.Close()
                                End Try
                            End If
                        End If


                End Select
            End If
            cPanCon = Nothing
        Next


        ' Unless the user asked to keep the current position and zoom, the view is fitted to all
        ' routes or to all markers, depending on the autoupdate setting.
        If boolMapKeepPosZ = False Then
            If PGPsettings.MapAutoupdateType = clsSettings.eMapAutoupdateType.byRoute Then
                GMapControl1.ZoomAndCenterRoutes(routes.Id)
            Else
                GMapControl1.ZoomAndCenterMarkers(markers.Id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Incremental refresh. For each selected unit it gathers the existing route and marker and the
    ''' time to read from, then passes them to UpdateGPSData through a worker thread.
    ''' </summary>
    Private Sub GPSupdateServer()
        ' The timer is stopped while units are dispatched and started again at the end, so a tick
        ' cannot begin another round partway through this one. Worker threads may still be running
        ' when it restarts.
        tGPSupdate.Stop()
        ' The lock is on the panel's control collection and only excludes other code that locks
        ' the same object.
        SyncLock panConnections.Controls
            For Each cPanCon As Connection In panConnections.Controls
                If cPanCon.Selected Then
                    ' par carries everything UpdateGPSData needs, read from the form's controls
                    ' here: the unit, the marker/route choice, the period flag and the existing
                    ' overlay items.
                    Dim par As New sGPSupdateP
                    par._conn = cPanCon
                    par._marpolchoice = cboMarPolChoice.SelectedIndex
                    par._per = chkPeriod.Checked


                    ' Finds this unit's route by the ID stored in Tag. Only the first match is
                    ' used.
                    For Each _r As GMapRoute In routes.Routes
                        If _r.Tag = cPanCon.cID Then
                            par._route = _r
                            ' The route name is the newest timestamp from the last full read in
                            ' GPSupdate, reformatted so the update continues from there. For
                            ' example, a name that parses to 12:30:05 gives a _perFrom ending in
                            ' "12:30:05".
                            par._perFrom = CDate(_r.Name).ToString("yyyy-MM-dd HH:mm:ss")
                            Exit For
                        End If
                    Next
                    ' When the unit has no route yet, the start of the period pickers is used
                    ' instead, converted to UTC as in GPSupdate. This happens whether or not the
                    ' period box is ticked.
                    If par._perFrom Is Nothing Then
                        par._perFrom = (CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString()).ToUniversalTime()).ToString("yyyy-MM-dd HH:mm:ss")
                    End If

                    ' The marker is matched the same way. If none has the unit's ID, _marker is
                    ' left as it was.
                    For Each _m As GMapMarker In markers.Markers
                        If _m.Tag = cPanCon.cID Then
                            par._marker = _m
                            Exit For
                        End If
                    Next

                    ' UpdateGPSDataThread receives par as Object. The threads are not joined, so the
                    ' zoom and UpdateMAP below run without waiting for them.
                    Dim t As New Thread(AddressOf UpdateGPSDataThread)
                    t.Priority = ThreadPriority.Normal
                    ' Each selected unit gets its own thread. par is passed as Object and handed
                    ' to UpdateGPSData by UpdateGPSDataThread.
                    t.Start(par)

                End If
            Next
        End SyncLock
        ' This fit uses the overlays as they are at this moment, which may be before the worker
        ' threads have applied their updates.
        If boolMapKeepPosZ = False Then
            If PGPsettings.MapAutoupdateType = clsSettings.eMapAutoupdateType.byRoute Then
                GMapControl1.ZoomAndCenterRoutes(routes.Id)
            Else
                GMapControl1.ZoomAndCenterMarkers(markers.Id)
            End If
        End If
        ' UpdateMAP runs after dispatch and before the timer is re-armed, again without waiting
        ' for the workers.
        UpdateMAP()
        tGPSupdate.Start()
    End Sub

    ''' <summary>
    ''' The thread procedure that GPSupdateServer starts for one unit. UpdateGPSData changes the
    ''' overlays and the gauges, so it runs on the form's thread.
    ''' </summary>
    Private Sub UpdateGPSDataThread(ByVal par As Object)
        Try
            ' Invoke runs UpdateGPSData on the form's thread and blocks this worker until it
            ' returns; par is passed through as the delegate's sGPSupdateP argument. An exception
            ' inside UpdateGPSData comes back through Invoke and is logged here, so it does not
            ' end the worker thread unhandled.
            Me.Invoke(New Action(Of sGPSupdateP)(AddressOf UpdateGPSData), par)
        Catch ex As Exception
            ExLogger("PublicGP_UpdateGPSDataThread", Err, ex)
        End Try
    End Sub

End Class
