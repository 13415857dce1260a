' Drives the map form's track player. PopulatePlayer stores the chosen marker and route in the
' slider's Tag and loads the matching GPS log rows into playerTable, from MySQL in client mode or
' from SQLite in server mode. Moving the slider, by hand, with the step buttons or on the tPlayer
' timer, raises ValueChanged. That handler puts the marker on the route point for that position
' and calls PlayerPerformStep, which copies the matching row into the labels, gauges and marker
' tooltip. The heading found there is kept in lblPlayerHeading.Tag so that the optional
' auto-bearing can turn the map, and two context-menu handlers reverse-geocode or clear the POI
' markers.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports GMap.NET.MapProviders
Imports System.Environment
Imports System.Threading
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports MySql.Data.MySqlClient
Imports System.Net.Sockets
Imports System.Data.SQLite
Imports BSE.Windows.Forms
Imports Dashboard
Imports ZedGraph
Imports System.Math

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

    Private Sub cmnuPoiPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuPoiPosition.Click
        ' Or does not short-circuit, so both tests are always evaluated; with no tag or no markers
        ' there is nothing to look up.
        If currentMarker.Tag Is Nothing Or objects.Markers.Count = 0 Then Exit Sub

        Try
            ' The marker's Tag must hold a PointLatLng or CType throws; that failure and any
            ' geocoder failure are logged rather than shown to the user.
            Dim myPOI As Placemark = GMaps.Instance.GetPlacemarkFromGeocoder(CType(currentMarker.Tag, PointLatLng))
            MsgBox(myPOI.Address, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "POI position:")
        Catch ex As Exception
            ExLogger("PublicGP_cmnuPoiPosition_Click", Err, ex)
        End Try
    End Sub

    Private Sub cmnuClearPOIs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClearPOIs.Click
        ' This removes every marker in the objects overlay, so the central marker is added back
        ' afterwards when the settings ask for it to be shown.
        objects.Markers.Clear()
        If PGPsettings.ViewCentralMarker Then objects.Markers.Add(centralMarker)
    End Sub

    Private Sub PopulatePlayer(ByVal myMarker As GMapMarker, ByVal myRoute As GMapRoute)
        ' Its fields are assigned without New, so TrackPlayer must be a value type; the copy
        ' stored in the slider's Tag is what every other player handler reads back.
        Dim myTrack As TrackPlayer
        myTrack.myMarker = myMarker
        myTrack.myRoute = myRoute

        TrackBarPlayer.Tag = myTrack
        ' There is one slider stop per route point, and the slider starts at Maximum, which
        ' ValueChanged maps to route point 0.
        TrackBarPlayer.Maximum = myRoute.LocalPoints.Count
        TrackBarPlayer.Value = TrackBarPlayer.Maximum

        Select Case eWorkingType
            ' Both branches build the same query. Each pair of date and time pickers is joined
            ' into one local time, converted to UTC and written as yyyy-MM-dd HH:mm:ss. The user
            ' id comes from the marker's Tag as a parameter.
            Case WorkingType.Client
                'SQL query for mySQL devices table
                Dim SQLquery As String = "SELECT DateAndTime, Speed, Position_Altitude, Direction, External_Battery, Fuel_Level, HDOP, CSQ, StateOut1, StateOut2, StateIn1, StateIn2, AD3, AD4, AD5, AD6, AD7, AD8" & _
                    " FROM GPSlog" & _
                    " WHERE (DateAndTime >= '" & CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "')" & _
                    " AND (DateAndTime <= '" & CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "')" & _
                    " AND (UserID = @UserID)"

                Dim command = New MySqlCommand(SQLquery, connMySQL)
                command.Parameters.AddWithValue("@UserID", myTrack.myMarker.Tag)
                Try
                    ' The table is cleared before opening, so a query that fails leaves it empty
                    ' instead of still holding the previous track.
                    playerTable.Clear()
                    connMySQL.Open()
                    Dim dataAdapter As New MySqlDataAdapter
                    dataAdapter.SelectCommand = command
                    ' Columns arrive in SELECT order, and PlayerPerformStep reads them by
                    ' position: 0 time, 1 speed, 2 altitude, 3 direction, 4 battery, 5 fuel, 6
                    ' HDOP, 7 CSQ, 8 to 11 states, and 12 to 17 AD3 to AD8.
                    dataAdapter.Fill(playerTable)
                    dataAdapter.Dispose()
                    command.Dispose()
                Catch ex As Exception
                    ExLogger("PublicGP_PopulatePlayer", Err, ex)
                Finally
                    ' The shared connection is closed in Finally, so a failed query does not leave
                    ' it open for the next call.
                    connMySQL.Close()
                End Try

            Case WorkingType.Server
                'SQL query for SQLite devices table
                Dim SQLquery As String = "SELECT DateAndTime, Speed, Position_Altitude, Direction, External_Battery, Fuel_Level, HDOP, CSQ, StateOut1, StateOut2, StateIn1, StateIn2, AD3, AD4, AD5, AD6, AD7, AD8" & _
                    " FROM GPSlog" & _
                    " WHERE (DateAndTime >= '" & CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "')" & _
                    " AND (DateAndTime <= '" & CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "')" & _
                    " AND (UserID = @UserID)"

                ' Server mode runs the identical query against the SQLite log through the same
                ' fill steps.
                Dim command = New SQLiteCommand(SQLquery, connSQLite)
                command.Parameters.AddWithValue("@UserID", myTrack.myMarker.Tag)
                Try
                    playerTable.Clear()
                    connSQLite.Open()
                    Dim dataAdapter As New SQLiteDataAdapter
                    dataAdapter.SelectCommand = command
                    dataAdapter.Fill(playerTable)
                    dataAdapter.Dispose()
                    command.Dispose()
                Catch ex As Exception
                    ExLogger("PublicGP_PopulatePlayer_server", Err, ex)
                Finally
                    connSQLite.Close()
                End Try
        End Select

    End Sub
    Private Sub PlayerPerformStep()
        ' Update Time, Altitude, and Speed
        Dim myTrack As TrackPlayer = TrackBarPlayer.Tag
        ' A default TrackPlayer, as before any track is loaded, has no marker, so playback is
        ' stopped instead of failing on every tick.
        If myTrack.myMarker Is Nothing Then
            tPlayer.Stop()
            Exit Sub
        End If

        Try
            ' With no rows, the labels and gauges keep whatever they last showed.
            If playerTable.Rows.Count > 0 Then
                ' Rows are read at Value - 1 while ValueChanged uses route point Count - Value, so
                ' the two walk in opposite orders. With 10 points, Value 10 gives row 9 and point
                ' 0, and Value 1 gives row 0 and point 9. A value outside 1 to the row count
                ' throws and is only logged.
                Dim course As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(3)
                Dim Altitude As String = playerTable.Rows(TrackBarPlayer.Value - 1).Item(2)
                Dim speed As String = playerTable.Rows(TrackBarPlayer.Value - 1).Item(1)
                ' The stored time is treated as UTC and displayed in local time.
                Dim gpstime As String = CDate(playerTable.Rows(TrackBarPlayer.Value - 1).Item(0)).ToLocalTime
                Dim External_Battery As Decimal = playerTable.Rows(TrackBarPlayer.Value - 1).Item(4)
                Dim Fuel_Level As Integer = playerTable.Rows(TrackBarPlayer.Value - 1).Item(5)
                Dim nHDOP As Decimal = playerTable.Rows(TrackBarPlayer.Value - 1).Item(6)
                Dim CSQ As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(7)
                Dim StateOut1 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(8)
                Dim StateOut2 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(9)
                Dim StateIn1 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(10)
                Dim StateIn2 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(11)
                Dim AD3 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(12)
                Dim AD4 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(13)
                Dim AD5 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(14)
                Dim AD6 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(15)
                Dim AD7 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(16)
                Dim AD8 As Short = playerTable.Rows(TrackBarPlayer.Value - 1).Item(17)

                lblPlayerDateTime.Text = gpstime
                lblPlayerSpeed.Text = Math.Round(playerTable.Rows(TrackBarPlayer.Value - 1).Item(1), 2) & " km/h"

                lblPlayerLat.Text = myTrack.myMarker.Position.Lat
                lblPlayerLng.Text = myTrack.myMarker.Position.Lng
                lblPlayerAlt.Text = playerTable.Rows(TrackBarPlayer.Value - 1).Item(2) & " m"

                SpeedoMeter1.Value = playerTable.Rows(TrackBarPlayer.Value - 1).Item(1)
                Compas1.Heading = course
                ' Int rounds the altitude down to a whole number, so 123.9 shows as 123 on the
                ' compass.
                Compas1.Altitude = Int(Altitude)

                BatteryLevel1.Level = External_Battery
                FuelLevel1.Level = Fuel_Level
                GpSsignal1.Level = nHDOP
                GsMsignal1.Level = CSQ
                With Sensors1
                    .SOS = StateOut1
                    .Engine = StateOut2
                    .AD3 = AD3
                    .AD4 = AD4
                    .AD5 = AD5
                    .AD6 = AD6
                    .AD7 = AD7
                    .AD8 = AD8
                End With

                Dim heading As String
                ' The ranges share their end values and Select Case takes the first match. So 22
                ' gives N, 68 gives NE and 338 gives NW, a course of 45 gives NE, and anything
                ' below 0 or above 360 gives ?.
                Select Case course
                    Case 0 To 22
                        heading = "N"
                    Case 22 To 68
                        heading = "NE"
                    Case 68 To 112
                        heading = "E"
                    Case 112 To 158
                        heading = "SE"
                    Case 158 To 202
                        heading = "S"
                    Case 202 To 248
                        heading = "SW"
                    Case 248 To 292
                        heading = "W"
                    Case 292 To 338
                        heading = "NW"
                    Case 338 To 360
                        heading = "N"
                    Case Else
                        heading = "?"
                End Select
                lblPlayerHeading.Text = heading
                ' The raw course is kept here for the auto-bearing check in ValueChanged.
                lblPlayerHeading.Tag = course

                With myTrack.myMarker
                    ' The tooltip takes speed and altitude from the row but its position from the
                    ' marker, which ValueChanged has already moved.
                    .ToolTipText = lblDisplayName.Text & vbCrLf & vbCrLf & _
                        "N:" & .Position.Lat & vbCrLf & _
                        "E:" & .Position.Lng & vbCrLf & _
                        "A:" & Altitude & "m" & vbCrLf & _
                        "Heading:" & heading & vbCrLf & _
                        "Speed:" & speed & " km/h" & vbCrLf & _
                        "Time:" & gpstime
                End With
            End If
        Catch ex As Exception
            ExLogger("PublicGP_PlayerPerformStep", Err, ex)
        End Try

    End Sub
    Private Sub TrackBarPlayer_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarPlayer.ValueChanged
        Dim myTrack As TrackPlayer
        Try
            myTrack = TrackBarPlayer.Tag
            ' The marker is moved before PlayerPerformStep runs, so the labels and tooltip read
            ' the new position.
            myTrack.myMarker.Position = myTrack.myRoute.Points(myTrack.myRoute.LocalPoints.Count - TrackBarPlayer.Value)

            'Time, Altitude, and Speed
            PlayerPerformStep()

            'auto bearing
            If chkPlayerBearing.Checked Then
                ' IsNumeric skips a Tag that has never been set, so the bearing follows the course
                ' only after a step has stored one.
                If IsNumeric(lblPlayerHeading.Tag) Then GMapControl1.Bearing = lblPlayerHeading.Tag
            End If
        Catch ex As Exception
            ExLogger("PublicGP_TrackBarPlayer_ValueChanged", Err, ex)
        End Try

        'mapRecenter
        ' Mono raises ValueChanged while the designer sets the range, before Load has made the
        ' overlays.
        If Not boolMapKeepPosZ AndAlso routes IsNot Nothing Then
            ' Unless the user keeps the view fixed, every slider move refits the map to the whole
            ' routes overlay or the whole markers overlay, depending on the setting.
            If PGPsettings.MapAutoupdateType = clsSettings.eMapAutoupdateType.byRoute Then
                GMapControl1.ZoomAndCenterRoutes(routes.Id)
            Else
                GMapControl1.ZoomAndCenterMarkers(markers.Id)
            End If
        End If
    End Sub

    Private Sub btnPlayerStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayerStart.Click
        ' Setting Value raises ValueChanged only when it changes, so this call still refreshes the
        ' display when the slider is already at this end.
        TrackBarPlayer.Value = TrackBarPlayer.Minimum
        PlayerPerformStep()
    End Sub

    Private Sub btnPlayerPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayerPlay.Click
        ' Each speed step adds 200 ms between ticks, so higher settings play back more slowly.
        tPlayer.Interval = TrackBarPlaySpeed.Value * 200
        tPlayer.Start()
        btnPlayerStop.Visible = True
        btnPlayerPlay.Visible = False
    End Sub

    Private Sub btnPlayerStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayerStop.Click
        tPlayer.Stop()
        btnPlayerPlay.Visible = True
        btnPlayerStop.Visible = False
    End Sub

    Private Sub btnPlayerEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayerEnd.Click
        ' Same as the start button, for the other end of the slider.
        TrackBarPlayer.Value = TrackBarPlayer.Maximum
        PlayerPerformStep()
    End Sub

    Private Sub btnPlayerPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayerPrevious.Click
        ' The bounds check keeps Value inside the range, since the TrackBar throws on an
        ' out-of-range value.
        If TrackBarPlayer.Value > TrackBarPlayer.Minimum Then
            TrackBarPlayer.Value -= 1
            PlayerPerformStep()
        End If
    End Sub

    Private Sub btnPlayerNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayerNext.Click
        If TrackBarPlayer.Value < TrackBarPlayer.Maximum Then
            TrackBarPlayer.Value += 1
            PlayerPerformStep()
        End If
    End Sub

    Private Sub tPlayer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tPlayer.Tick
        ' Playback advances one stop per tick and stops the timer once Maximum is reached.
        If TrackBarPlayer.Value < TrackBarPlayer.Maximum Then
            TrackBarPlayer.Value += 1
            PlayerPerformStep()
        Else
            tPlayer.Stop()
        End If
    End Sub
    Private Sub TrackBarPlaySpeed_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarPlaySpeed.Scroll
        ' The same step as btnPlayerPlay: speed 5 gives a 1000 ms tick while playing.
        tPlayer.Interval = TrackBarPlaySpeed.Value * 200
    End Sub
    Private Sub chkPlayerBearing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPlayerBearing.CheckedChanged
        ' Unchecking returns the map to north-up; checking changes nothing until the next step
        ' sets the bearing.
        If Not chkPlayerBearing.Checked Then GMapControl1.Bearing = 0
    End Sub
End Class
