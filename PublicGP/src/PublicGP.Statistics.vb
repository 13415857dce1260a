' Drives the statistics side of the tracking form: it resets the dashboard gauges, switches map
' provider, access mode and zoom, fills the reporting period pickers, draws a speed-over-time
' chart for one user, prints the map and rebuilds a polygon from marker positions. The period
' pickers feed PopulateGraph, which joins each date picker with its time picker, converts the
' result to UTC and uses it as a text bound for queries on the GPSlog table. Client mode reads
' from MySQL through connMySQL and server mode from SQLite through connSQLite. Map choices are
' stored in PGPsettings as combo indices.
#Region " Imports "

Imports System.Net.Mail
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports BSE.Windows.Forms
Imports Dashboard
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite
Imports System.Drawing.Imaging
Imports ZedGraph

#End Region

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

#Region " Functions "
    ''' <summary>
    ''' Puts every gauge back to a rest value. The sensor inputs SOS, Engine and AD3–AD8 get -1,
    ''' while the alarm-style flags get 0. The GPS signal gauge starts at 25 rather than 0.
    ''' </summary>
    Private Sub ResetIndicators()
        SpeedoMeter1.Value = 0
        Compas1.Heading = 0
        Compas1.Altitude = 0
        BatteryLevel1.Level = Decimal.Zero
        FuelLevel1.Level = 0
        GpSsignal1.Level = 25
        GsMsignal1.Level = 0

        With Sensors1
            .SOS = -1
            .Engine = -1
            .AD3 = -1
            .AD4 = -1
            .AD5 = -1
            .AD6 = -1
            .AD7 = -1
            .AD8 = -1
            .Speeding = 0
            .Battery = 0
            .Movement = 0
            .Geofence = 0
            .PowerCut = 0
            .GpsAntennaCut = 0
            .Heading_Change = 0
        End With
    End Sub

    ''' <summary>
    ''' Picks the map provider by the combo's display text. Any text not listed leaves the current
    ''' map type unchanged, and an error while setting it is logged through ExLogger.
    ''' </summary>
    Private Sub cboMapType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMapType.SelectedIndexChanged
        Try
            Select Case cboMapType.Text
                Case "GoogleMap"
                    GMapControl1.MapType = GMap.NET.MapType.GoogleMap
                Case "GoogleSatellite"
                    GMapControl1.MapType = GMap.NET.MapType.GoogleSatellite
                Case "GoogleLabels"
                    GMapControl1.MapType = GMap.NET.MapType.GoogleLabels
                Case "GoogleHybrid"
                    GMapControl1.MapType = GMap.NET.MapType.GoogleHybrid
                Case "OpenStreetMap"
                    GMapControl1.MapType = GMap.NET.MapType.OpenStreetMap
                Case "OpenStreetOsm"
                    GMapControl1.MapType = GMap.NET.MapType.OpenStreetOsm
                Case "OpenStreetMapSurfer"
                    GMapControl1.MapType = GMap.NET.MapType.OpenStreetMapSurfer
                Case "OpenStreetMapSurferTerrain"
                    GMapControl1.MapType = GMap.NET.MapType.OpenStreetMapSurferTerrain
                Case "YahooMap"
                    GMapControl1.MapType = GMap.NET.MapType.YahooMap
                Case "YahooSatellite"
                    GMapControl1.MapType = GMap.NET.MapType.YahooSatellite
                Case "YahooLabels"
                    GMapControl1.MapType = GMap.NET.MapType.YahooLabels
                Case "YahooHybrid"
                    GMapControl1.MapType = GMap.NET.MapType.YahooHybrid
                Case "BingMap"
                    GMapControl1.MapType = GMap.NET.MapType.BingMap
                Case "BingSatellite"
                    GMapControl1.MapType = GMap.NET.MapType.BingSatellite
                Case "BingHybrid"
                    GMapControl1.MapType = GMap.NET.MapType.BingHybrid
                Case "ArcGISmap"
                    GMapControl1.MapType = GMap.NET.MapType.ArcGIS_World_Street_Map
                Case "ArcGISsatellite"
                    GMapControl1.MapType = GMap.NET.MapType.ArcGIS_World_Physical_Map
                Case "GoogleTerrain"
                    GMapControl1.MapType = GMap.NET.MapType.GoogleTerrain
                Case "BingMap_New"
                    GMapControl1.MapType = GMap.NET.MapType.BingMap_New
                Case "NearMap"
                    GMapControl1.MapType = GMap.NET.MapType.NearMap
                Case "NearMapSatellite"
                    GMapControl1.MapType = GMap.NET.MapType.NearMapSatellite
                Case "NearMapLabels"
                    GMapControl1.MapType = GMap.NET.MapType.NearMapLabels
                Case "NearMapHybrid"
                    GMapControl1.MapType = GMap.NET.MapType.NearMapHybrid
                Case "OviMap"
                    GMapControl1.MapType = GMap.NET.MapType.OviMap
                Case "OviMapSatellite"
                    GMapControl1.MapType = GMap.NET.MapType.OviMapSatellite
                Case "OviMapTerrain"
                    GMapControl1.MapType = GMap.NET.MapType.OviMapTerrain
                Case "OviMapHybrid"
                    GMapControl1.MapType = GMap.NET.MapType.OviMapHybrid
            End Select
        Catch ex As Exception
            ExLogger("PublicGP_cboMapType_SelectedIndexChanged", Err, ex)
        End Try

        ' Runs after the Try whether or not switching succeeded, so the zoom label is re-synced
        ' from the trackbar each time.
        lblMapZoom.Text = TrackBarZoom.Value
        ' Kept for the next start, which LoadSettingsLocal reads.
        PGPsettings.MapType = cboMapType.SelectedIndex
    End Sub

    ''' <summary>
    ''' Applies only when the dropdown closes. SelectedIndex is cast straight to
    ''' GMap.NET.AccessMode, so the combo items must stay in the same order as that enum.
    ''' </summary>
    Private Sub cboMapMode_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMapMode.DropDownClosed
        GMap.NET.GMaps.Instance.Mode = CType(cboMapMode.SelectedIndex, GMap.NET.AccessMode)
        PGPsettings.MapMode = cboMapMode.SelectedIndex

        ' Index 0 clears the cache menu tick and any other index sets it, so the menu mirrors
        ' whether the chosen mode is the first one.
        If cboMapMode.SelectedIndex = 0 Then
            mnuCache.Checked = False
        Else
            mnuCache.Checked = True
        End If

        ' Reload so tiles are fetched again under the new access mode.
        GMapControl1.ReloadMap()
    End Sub

    ''' <summary>
    ''' The trackbar is the zoom source. The map zoom and the label both follow its value.
    ''' </summary>
    Private Sub TrackBarZoom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarZoom.ValueChanged
        GMapControl1.Zoom = TrackBarZoom.Value
        lblMapZoom.Text = TrackBarZoom.Value
    End Sub

#End Region

#Region " Period "

    ''' <summary>
    ''' Each period radio button delegates to the matching PeriodSet routine below.
    ''' </summary>
    Private Sub rbPeriodToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPeriodToday.Click
        PeriodSetToday()
    End Sub

    Private Sub rbPeriodWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPeriodWeek.Click
        PeriodSetWeek()
    End Sub

    Private Sub rbPeriodMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPeriodMonth.Click
        PeriodSetMonth()
    End Sub

    Private Sub rbPeriodCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPeriodCustom.Click
        PeriodSetCustom()
    End Sub

    ''' <summary>
    ''' Covers today from 00:00:00 to 23:59:59 and locks the pickers, so the range can't be edited
    ''' until Custom is chosen.
    ''' </summary>
    Private Sub PeriodSetToday()
        dtpFromDate.Value = Date.Today
        dtpFromTime.Text = "00:00:00"
        dtpToDate.Value = Date.Today
        dtpToTime.Text = "23:59:59"

        dtpFromDate.Enabled = False
        dtpFromTime.Enabled = False
        dtpToDate.Enabled = False
        dtpToTime.Enabled = False
    End Sub

    ''' <summary>
    ''' The week starts on Monday. dayShift is how many days back the Monday is, and Sunday counts
    ''' as the last day of the week (-6). Example: on a Thursday the 14th, the shift is -3, so the
    ''' From date becomes Monday the 11th.
    ''' </summary>
    Private Sub PeriodSetWeek()
        Dim dayShift As Double = 0
        Select Case Today.DayOfWeek
            Case DayOfWeek.Monday : dayShift = 0
            Case DayOfWeek.Tuesday : dayShift = -1
            Case DayOfWeek.Wednesday : dayShift = -2
            Case DayOfWeek.Thursday : dayShift = -3
            Case DayOfWeek.Friday : dayShift = -4
            Case DayOfWeek.Saturday : dayShift = -5
            Case DayOfWeek.Sunday : dayShift = -6
        End Select
        ' DateAdd with a negative day count moves back from today; the To date stays today.
        dtpFromDate.Value = DateAdd(DateInterval.Day, dayShift, Today)
        dtpFromTime.Text = "00:00:00"
        dtpToDate.Value = Date.Today
        dtpToTime.Text = "23:59:59"

        dtpFromDate.Enabled = False
        dtpFromTime.Enabled = False
        dtpToDate.Enabled = False
        dtpToTime.Enabled = False
    End Sub

    ''' <summary>
    ''' Moves back to the first of the month by adding (1 - day of month) days. Example: on the
    ''' 17th, -17 + 1 = -16 days, which lands on the 1st.
    ''' </summary>
    Private Sub PeriodSetMonth()
        dtpFromDate.Value = DateAdd(DateInterval.Day, -1 * DatePart(DateInterval.Day, Today) + 1, Today)
        dtpFromTime.Text = "00:00:00"
        dtpToDate.Value = Date.Today
        dtpToTime.Text = "23:59:59"

        dtpFromDate.Enabled = False
        dtpFromTime.Enabled = False
        dtpToDate.Enabled = False
        dtpToTime.Enabled = False
    End Sub

    ''' <summary>
    ''' Only unlocks the pickers. Whatever range the last preset left in them stays as the starting
    ''' value.
    ''' </summary>
    Private Sub PeriodSetCustom()
        dtpFromDate.Enabled = True
        dtpFromTime.Enabled = True
        dtpToDate.Enabled = True
        dtpToTime.Enabled = True
    End Sub

#End Region

#Region " Graphic Statistics/Print "

    ''' <summary>
    ''' Each timer tick forwards to GPSupdateServer.
    ''' </summary>
    Private Sub tGPSupdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GPSupdateServer()
    End Sub

    ''' <summary>
    ''' PrintPage handler that prints a single page holding a snapshot of the map.
    ''' </summary>
    Private Sub GraphicPrint(ByVal sender As Object, _
                               ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Remembers the current panel visibility so it can be restored exactly, including panels
        ' that were already hidden.
        Dim showPanelMenu = panelMenu.Visible
        Dim showPanelStats = panelStats.Visible

        Try
            ' The panels are hidden and the map repainted before ToImage, so the overlays don't
            ' appear in the captured bitmap. Visibility is restored right after the capture,
            ' before drawing.
            panelMenu.Hide()
            panelStats.Hide()
            GMapControl1.Refresh()
            Dim image As System.Drawing.Image = GMapControl1.ToImage
            panelMenu.Visible = showPanelMenu
            panelStats.Visible = showPanelStats
            ' Turns the snapshot 270 degrees before drawing it.
            image.RotateFlip(RotateFlipType.Rotate270FlipNone)
            ' Draws the part of the image given by the page's visible clip bounds, in pixels, at
            ' offset 20,20 on the page.
            e.Graphics.DrawImage(image, 20.0!, 20.0!, e.Graphics.VisibleClipBounds, GraphicsUnit.Pixel)
            e.HasMorePages = False
            image.Dispose()
        Catch ex As Exception
            ExLogger("PublicGP_GraphicPrint", Err, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resets every statistics and player label: text fields show "...", numeric fields show "0",
    ''' and heading shows "?". Clearing TrackBarPlayer.Tag drops whatever the player had attached to
    ''' the trackbar.
    ''' </summary>
    Private Sub ClearAllStatsField()
        lblDisplayName.Text = "..."
        lblFirstName.Text = "..."
        lblLastName.Text = "..."
        lblCompany.Text = "..."
        lblAddress.Text = "..."
        lblCity.Text = "..."
        lblCountry.Text = "..."
        lblPhone.Text = "..."
        lblEmail.Text = "..."

        lblDeviceType.Text = "..."
        lblDeviceIP.Text = "..."
        lblDeviceSIM.Text = "..."
        txtInfo.Text = ""

        lblLastTimeActive.Text = "..."
        lblStatsCurrLocation.Text = "..."
        lblStatsAvgSpeed.Text = "0"
        lblStatsMaxSpeed.Text = "0"
        lblRouteDistance.Text = "0"

        lblPlayerDateTime.Text = "..."
        lblPlayerSpeed.Text = "0 km/h"
        lblPlayerLat.Text = "..."
        lblPlayerLng.Text = "..."
        lblPlayerAlt.Text = "..."
        lblPlayerHeading.Text = "?"
        TrackBarPlayer.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Builds the speed chart for user cID over the period in the pickers and fills the average and
    ''' maximum speed labels. cName is checked only for being empty.
    ''' </summary>
    Private Sub PopulateGraph(ByVal cID As Integer, ByVal cName As String)
        Dim list As PointPairList
        Dim curve As LineItem

        'Clear data
        zgStats.GraphPane.CurveList.Clear()

        ' The curves are cleared first, so an empty name still removes the old chart data before
        ' returning.
        If cName.Length = 0 Then Exit Sub

        Dim myPane As GraphPane = zgStats.GraphPane
        myPane.XAxis.Title.FontSpec.Size = 30.0F
        myPane.YAxis.Title.FontSpec.Size = 30.0F
        myPane.XAxis.Scale.FontSpec.Size = 26.0F
        myPane.YAxis.Scale.FontSpec.Size = 26.0F
        myPane.XAxis.Scale.MajorUnit = DateUnit.Hour
        myPane.Title.Text = ""
        myPane.XAxis.Title.Text = "Date/Time"
        myPane.YAxis.Title.Text = "Speed, km/h"

        list = New PointPairList()

        ' Date data 1
        Dim dat1 As Double
        Dim val1 As Double

        ' The two branches run the same two queries. Only the provider and the connection differ,
        ' chosen by eWorkingType.
        Select Case eWorkingType
            Case WorkingType.Client
                Dim SQLcommand As New MySqlCommand("SELECT Speed, DateAndTime FROM GPSlog WHERE " & _
                                                    "(DateAndTime >= @FromDate) AND " & _
                                                    "(DateAndTime <= @ToDate) AND " & _
                                                    "(UserID = @UserID)", connMySQL)
                ' The bound joins the picker's date with the time picker's short time string,
                ' parses it with CDate, shifts it from local time to UTC and formats it as
                ' "yyyy-MM-dd HH:mm:ss". Example: local midnight in a UTC+2 zone becomes 22:00:00
                ' of the previous day. ToShortTimeString is culture-formatted and usually carries
                ' no seconds.
                SQLcommand.Parameters.AddWithValue("@FromDate", CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                SQLcommand.Parameters.AddWithValue("@ToDate", CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                SQLcommand.Parameters.AddWithValue("@UserID", cID)
                Dim SQLreader As MySqlDataReader

                Try
                    ' The shared connection is opened only for this query and closed in Finally,
                    ' so it is left closed for other code whether or not the read fails.
                    connMySQL.Open()
                    SQLreader = SQLcommand.ExecuteReader
                    If SQLreader.HasRows Then
                        Do While SQLreader.Read
                            ' Column 1 holds the time, read as UTC and turned back to local time.
                            ' It is then stored as an OLE Automation double, the X value a
                            ' ZedGraph date axis uses. Column 0, the speed, is the Y value.
                            dat1 = CDate(SQLreader.GetValue(1)).ToLocalTime.ToOADate
                            val1 = CDbl(SQLreader.GetValue(0))
                            list.Add(dat1, val1)
                        Loop
                    End If
                    SQLcommand.Dispose()
                    SQLreader.Close()
                Catch ex As Exception
                    ExLogger("PublicGP_PopulateGraph", Err, ex)
                Finally
                    connMySQL.Close()
                End Try

                ' The aggregate skips rows with Speed = 0, so stops don't pull the average down.
                ' Example: samples 0, 30 and 50 give an average of 40, not 26.67.
                Dim SQLcommand1 As New MySqlCommand("SELECT AVG(Speed) AS Exp1" & _
                                                    ", MAX(Speed) AS Exp2 FROM GPSlog WHERE " & _
                                                    "(DateAndTime >= @FromDate) AND " & _
                                                    "(DateAndTime <= @ToDate) AND " & _
                                                    "(UserID = @UserID) AND (Speed > 0)", connMySQL)
                SQLcommand1.Parameters.AddWithValue("@FromDate", CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                SQLcommand1.Parameters.AddWithValue("@ToDate", CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                SQLcommand1.Parameters.AddWithValue("@UserID", cID)
                Dim SQLreader1 As MySqlDataReader

                Try
                    connMySQL.Open()
                    SQLreader1 = SQLcommand1.ExecuteReader
                    ' Any error in this block, including a NULL average when there are no moving
                    ' samples, is caught without logging, and the labels keep their earlier text.
                    If SQLreader1.HasRows Then
                        SQLreader1.Read()
                        lblStatsMaxSpeed.Text = SQLreader1.GetValue(1)
                        ' Rounds the average to two decimals, e.g. 47.3333 shows as 47.33.
                        lblStatsAvgSpeed.Text = Math.Round(SQLreader1.GetValue(0), 2)
                    End If
                    SQLcommand1.Dispose()
                    SQLreader1.Close()
                Catch ex As Exception
                Finally
                    connMySQL.Close()
                End Try

            ' Server mode runs the same queries against the local SQLite log.
            Case WorkingType.Server
                Dim SQLcommand As New SQLiteCommand("SELECT Speed, DateAndTime FROM GPSlog WHERE " & _
                                                    "(DateAndTime >= @FromDate) AND " & _
                                                    "(DateAndTime <= @ToDate) AND " & _
                                                    "(UserID = @UserID)", connSQLite)
                ' Same local-to-UTC bound conversion as in the client branch.
                SQLcommand.Parameters.AddWithValue("@FromDate", CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                SQLcommand.Parameters.AddWithValue("@ToDate", CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                SQLcommand.Parameters.AddWithValue("@UserID", cID)
                Dim SQLreader As SQLiteDataReader

                Try
                    connSQLite.Open()
                    SQLreader = SQLcommand.ExecuteReader
                    If SQLreader.HasRows Then
                        Do While SQLreader.Read
                            ' Same conversion as the client branch: UTC to local, then an OLE
                            ' Automation date for the X axis.
                            dat1 = CDate(SQLreader.GetValue(1)).ToLocalTime.ToOADate
                            val1 = CDbl(SQLreader.GetValue(0))
                            list.Add(dat1, val1)
                        Loop
                    End If
                    SQLcommand.Dispose()
                    SQLreader.Close()
                Catch ex As Exception
                    ExLogger("PublicGP_PopulateGraph", Err, ex)
                Finally
                    connSQLite.Close()
                End Try

                ' Same moving-only AVG/MAX query as the client branch.
                Dim SQLcommand1 As New SQLiteCommand("SELECT AVG(Speed) AS Exp1" & _
                                                    ", MAX(Speed) AS Exp2 FROM GPSlog WHERE " & _
                                                    "(DateAndTime >= @FromDate) AND " & _
                                                    "(DateAndTime <= @ToDate) AND " & _
                                                    "(UserID = @UserID) AND (Speed > 0)", connSQLite)
                SQLcommand1.Parameters.AddWithValue("@FromDate", CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                SQLcommand1.Parameters.AddWithValue("@ToDate", CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                SQLcommand1.Parameters.AddWithValue("@UserID", cID)
                Dim SQLreader1 As SQLiteDataReader

                Try
                    connSQLite.Open()
                    SQLreader1 = SQLcommand1.ExecuteReader
                    If SQLreader1.HasRows Then
                        SQLreader1.Read()
                        lblStatsMaxSpeed.Text = SQLreader1.GetValue(1)
                        lblStatsAvgSpeed.Text = Math.Round(SQLreader1.GetValue(0), 2)
                    End If
                    SQLcommand1.Dispose()
                    SQLreader1.Close()
                Catch ex As Exception

                Finally
                    connSQLite.Close()
                End Try

        End Select

        ' Reached for both branches. If the queries failed or matched nothing, the curve is still
        ' added, just with no points.
        myPane.Legend.FontSpec.Size = 26.0F
        ' Generate a red curve with circle
        curve = myPane.AddCurve("Speed", list, Color.Red, SymbolType.Circle)
        ' Fills the area under the line with a white-to-red gradient at 45 degrees.
        curve.Line.Fill = New Fill(Color.White, Color.Red, 45.0F)

        curve.Symbol.Fill = New Fill(Color.White)

        ' X is an absolute date axis
        myPane.XAxis.Type = AxisType.Date

        ' Hourly major ticks and minute minor ticks on the date axis.
        myPane.XAxis.Scale.MajorUnit = DateUnit.Hour
        myPane.XAxis.Scale.MinorUnit = DateUnit.Minute

        myPane.XAxis.MajorGrid.IsVisible = True

        myPane.YAxis.Scale.FontSpec.FontColor = Color.Red
        myPane.YAxis.Title.FontSpec.FontColor = Color.Red

        myPane.YAxis.MajorGrid.IsZeroLine = False
        myPane.YAxis.Scale.Align = AlignP.Inside
        ' The Y range is fixed at 0–250 km/h instead of auto-scaled, so any higher speed falls
        ' outside the visible chart.
        myPane.YAxis.Scale.Min = 0
        myPane.YAxis.Scale.Max = 250

        myPane.Chart.Fill = New Fill(Color.White, Color.LightGray, 45.0F)

        zgStats.IsAutoScrollRange = True
        zgStats.IsShowPointValues = True

        ' AxisChange recalculates the scales for the new data, and Invalidate makes the control
        ' repaint with it.
        zgStats.AxisChange()
        zgStats.Invalidate()
    End Sub
#End Region

    ''' <summary>
    ''' Builds one polygon from the marker positions of the currentRoute, markers and routes
    ''' overlays, in that order, so the vertices follow that sequence.
    ''' </summary>
    Private Sub RegeneratePolygon()
        Dim pointList As List(Of GMap.NET.PointLatLng)

        Try
            pointList = New List(Of GMap.NET.PointLatLng)

            Dim pM As GMap.NET.WindowsForms.GMapMarker
            For Each pM In currentRoute.Markers
                If TypeOf pM Is GMapMarker Then pointList.Add(pM.Position)
            Next
            For Each pM In markers.Markers
                If TypeOf pM Is GMapMarker Then pointList.Add(pM.Position)
            Next
            For Each pM In routes.Markers
                If TypeOf pM Is GMapMarker Then pointList.Add(pM.Position)
            Next

            ' The polygon object is created once and added to the polygons overlay. Later calls
            ' reuse it and replace its points.
            If currentPolygon Is Nothing Then
                currentPolygon = New GMap.NET.WindowsForms.GMapPolygon(pointList, "polygon test")
                polygons.Polygons.Add(currentPolygon)
            Else
                currentPolygon.Points.Clear()
                currentPolygon.Points.AddRange(pointList)

                ' If the polygons overlay was emptied, the existing polygon is added back.
                ' Otherwise its screen position is recomputed from the new points.
                If polygons.Polygons.Count = 0 Then
                    polygons.Polygons.Add(currentPolygon)
                Else
                    GMapControl1.UpdatePolygonLocalPosition(currentPolygon)
                End If
            End If
        Catch ex As Exception
            ExLogger("PublicGP_RegeneratePolygon", Err, ex)
        End Try
    End Sub
End Class
