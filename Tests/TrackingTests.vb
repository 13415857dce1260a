Imports System.Reflection
Imports System.Data.SQLite
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports PublicGP

''' <summary>
''' Automatic tracking on the seeded log of units 1001 and 1002: Start, Stop, Locate, Refresh,
''' picking a unit, its player and graph, and the period.
''' </summary>
Public Class TrackingTests

    ''' <summary>
    ''' Both protected On… event raisers and the non-public panelStats property are reached through
    ''' reflection with these flags, so the tests can act as the user does without widening the
    ''' form's members.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New()
        ' xUnit creates a new instance of the class for every test, so the seed runs before each
        ' test and a test's inserts, updates and deletes do not carry over to the next.
        Db.Seed()
    End Sub

    Private Shared Function Overlay(ByVal frm As PublicGP.PublicGP, ByVal id As String) As GMapOverlay
        ' First throws when no overlay has the id, so a test fails at once if the window never
        ' created its "routes" or "markers" overlay.
        Return frm.GMapControl1.Overlays.First(Function(o) o.Id = id)
    End Function

    ''' <summary>
    ''' Each drawn unit as "ID:points of its route@latitude of its marker".
    ''' </summary>
    Private Shared Function Drawn(ByVal frm As PublicGP.PublicGP) As String
        Return String.Join(" ", Overlay(frm, "routes").Routes.Select(Function(r) r.Tag & ":" & r.Points.Count & "@" & Overlay(frm, "markers").Markers.Single(Function(m) Equals(m.Tag, r.Tag)).Position.Lat).OrderBy(Function(s) s))
    End Function

    Private Shared Function Tile(ByVal frm As PublicGP.PublicGP, ByVal id As Integer) As Connection
        ' Single also fails if the panel holds two tiles for the same unit.
        Return frm.panConnections.Controls.OfType(Of Connection).Single(Function(c) c.cID = id)
    End Function

    ''' <summary>
    ''' The user's double click on the picture of a contact tile.
    ''' </summary>
    Private Shared Sub DoubleClick(ByVal tile As Connection)
        ' Control.OnMouseDoubleClick is protected. Invoking it on the tile's picture box raises
        ' that box's MouseDoubleClick handlers, with a click count of 2 at (5,5), as a real double
        ' click would.
        GetType(Control).GetMethod("OnMouseDoubleClick", Hidden).Invoke(tile.pboImage, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
    End Sub

    ''' <summary>
    ''' Unfolds the stats panel and shows its page, as the user does to reach what is on it.
    ''' </summary>
    Private Shared Sub ShowStats(ByVal frm As PublicGP.PublicGP, ByVal page As TabPage)
        ' The stats panel is collapsed until expanded, so its page must be shown before its labels
        ' and player are used.
        CType(GetType(PublicGP.PublicGP).GetProperty("panelStats", Hidden).GetValue(frm), BSE.Windows.Forms.Panel).Expand = True
        frm.TabControl1.SelectedTab = page
    End Sub

    Private Shared Function Gauges(ByVal frm As PublicGP.PublicGP) As String
        With frm.Sensors1
            ' Values are joined in a fixed order: speed, heading, battery, fuel, GPS, GSM, then
            ' the SOS, engine, AD3 and AD4 inputs. The expected strings below follow this order.
            Return String.Join(" ", frm.SpeedoMeter1.Value, frm.Compas1.Heading, frm.BatteryLevel1.Level, frm.FuelLevel1.Level, frm.GpSsignal1.Level, frm.GsMsignal1.Level, .SOS, .Engine, .AD3, .AD4)
        End With
    End Function

    Private Shared Function LogTime(ByVal sql As String) As String
        ' ToLocalTime treats a stored time of unspecified kind as UTC. ToString then uses the
        ' current culture, so the result can be compared with the form's label text.
        Return CDate(Db.Scalar(sql)).ToLocalTime.ToString
    End Function

    <Fact>
    Public Sub StartDrawsTheSelectedUnitsEachTickAddsTheirNewRowsOnceAndStopStops()
        ' A short refresh setting lets the timer's ticks fall inside the waits below.
        Db.Scalar("UPDATE GPSsettings SET UpdateTimer=1 WHERE UserID=1")
        Using frm = Db.OpenMainWindow()
            frm.mnuServerStart.PerformClick()
            ' Today's points; the route starts at the latest and the marker stands on it.
            Assert.Equal("1001:5@40.6045 1002:4@40.627", Drawn(frm))

            ' The new row is stamped with the database's current UTC time, so it counts as today's
            ' latest report for unit 1001.
            Db.Scalar("INSERT INTO GPSlog (DateAndTime, UserID, Position_Latitude, Position_Longitude, Raw) VALUES (UTC_TIMESTAMP(), 1001, 40.6, 22.98, 'new')")
            ' After a tick, the 1001 route grows from 5 to 6 points and its marker moves to the
            ' new latitude 40.6. Unit 1002 is left unchanged.
            Assert.True(Pump(Function() Drawn(frm) = "1001:6@40.6 1002:4@40.627", 10000), Drawn(frm))
            ' Waiting with a condition that never holds lets further ticks pass. The unchanged
            ' count afterwards shows that the same row is not added twice.
            Pump(Function() False, 2500)
            Assert.Equal("1001:6@40.6 1002:4@40.627", Drawn(frm))

            frm.mnuServerStop.PerformClick()
            ' This row is inserted after Stop, so no tick should draw it.
            Db.Scalar("INSERT INTO GPSlog (DateAndTime, UserID, Position_Latitude, Position_Longitude, Raw) VALUES (UTC_TIMESTAMP(), 1002, 40.7, 22.9, 'new')")
            Pump(Function() False, 2500)
            Assert.Equal("1001:6@40.6 1002:4@40.627", Drawn(frm))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub WithRoutesOnlyEachTickAddsTheNewRowsToTheUnitsRouteOnce()
        ' With this tracking type only routes are drawn. The test also checks that the markers
        ' overlay stays empty.
        Db.Scalar("UPDATE GPSsettings SET UpdateTimer=1, TrackingType=2 WHERE UserID=1")
        Using frm = Db.OpenMainWindow()
            frm.mnuServerStart.PerformClick()
            ' The route collection is taken once. Later counts then read the same live collection
            ' that the ticks update.
            Dim routes = Overlay(frm, "routes").Routes
            Db.Scalar("INSERT INTO GPSlog (DateAndTime, UserID, Position_Latitude, Position_Longitude, Raw) VALUES (UTC_TIMESTAMP(), 1001, 40.6, 22.98, 'new')")
            ' The seeded total is 5 + 4 = 9, so any larger total means a tick has added the new
            ' row.
            Assert.True(Pump(Function() routes.Sum(Function(r) r.Points.Count) > 9, 10000))
            Pump(Function() False, 2500)
            Assert.Equal({"1001:6", "1002:4"}, routes.Select(Function(r) r.Tag & ":" & r.Points.Count).OrderBy(Function(t) t))
            Assert.Empty(Overlay(frm, "markers").Markers)
            frm.mnuServerStop.PerformClick()
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub InServerModeStartAndItsTicksReadTheSQLiteLog()
        Db.Scalar("UPDATE GPSsettings SET UpdateTimer=1 WHERE UserID=1")
        ' This working type switches the window to reading the log from the SQLite file at
        ' modServerSQLite.conn instead of the main database.
        Db.Scalar("UPDATE GPSusers SET WorkingType=1 WHERE ID=1")
        Using c As New SQLiteConnection(modServerSQLite.conn)
            c.Open()
            ' Late today, so that these are the unit's latest rows in the shared file.
            Dim add = Sub(minute As Integer, lat As Double)
                          ' The Raw marker "TrackingTests" tags these rows so the Finally block
                          ' removes only them from the shared file.
                          Dim cmd As New SQLiteCommand("INSERT INTO GPSlog (DateAndTime, UserID, Position_Latitude, Position_Longitude, Raw) VALUES (@t, 1001, @lat, 22.9, 'TrackingTests')", c)
                          ' The time is written as text at 23:50, 23:51 and 23:52 UTC today. This
                          ' keeps these rows after any others stored for the day.
                          cmd.Parameters.AddWithValue("@t", Date.UtcNow.Date.AddHours(23).AddMinutes(minute).ToString("yyyy-MM-dd HH:mm:ss"))
                          cmd.Parameters.AddWithValue("@lat", lat)
                          cmd.ExecuteNonQuery()
                      End Sub
            ' The rows are deleted even if an assertion fails, so later runs do not find stray
            ' points in the shared file.
            Try
                add(50, 40.61)
                add(51, 40.62)
                Using frm = Db.OpenMainWindow()
                    frm.mnuServerStart.PerformClick()
                    ' Equals compares the boxed tag with an Integer 1001, so the window must tag
                    ' routes and markers with Integer IDs.
                    Dim route As GMapRoute = Overlay(frm, "routes").Routes.Single(Function(r) Equals(r.Tag, 1001))
                    Dim marker As GMapMarker = Overlay(frm, "markers").Markers.Single(Function(m) Equals(m.Tag, 1001))
                    Dim count As Integer = route.Points.Count
                    ' The marker stands on the latest inserted row (40.62), not on the earlier
                    ' one.
                    Assert.Equal(40.62, marker.Position.Lat)
                    add(52, 40.63)
                    ' One tick after the third insert should add exactly one point and move the
                    ' marker to 40.63.
                    Assert.True(Pump(Function() route.Points.Count = count + 1 AndAlso marker.Position.Lat = 40.63, 10000))
                    frm.mnuServerStop.PerformClick()
                    frm.Close()
                End Using
            Finally
                Call New SQLiteCommand("DELETE FROM GPSlog WHERE Raw='TrackingTests'", c).ExecuteNonQuery()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LocateDrawsOnlyTheSelectedContacts()
        Using frm = Db.OpenMainWindow()
            ' Clearing the tile's selection leaves only 1001 for Locate to draw.
            Tile(frm, 1002).Selected = False
            frm.mnuLocate.PerformClick()
            Assert.Equal("1001:5@40.6045", Drawn(frm))
            ' The map shows the route.
            Dim p As Point = frm.GMapControl1.FromLatLngToLocal(New PointLatLng(40.6045, 22.9746))
            Assert.True(frm.GMapControl1.ClientRectangle.Contains(p))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RefreshReloadsTheContactsAndTheMapSettings()
        Using frm = Db.OpenMainWindow()
            ' These changes are made after the window has loaded, so only Refresh can bring them
            ' in.
            Db.Scalar("UPDATE GPSusers SET DisplayName='Night van' WHERE ID=1001")
            Db.Scalar("UPDATE GPSsettings SET TrackingType=1 WHERE UserID=1")
            ' Units that have sent nothing yet are listed too.
            Db.Scalar("DELETE FROM GPSlog")
            frm.mnuRefresh.PerformClick()
            ' Both units must still get tiles even though the log is now empty.
            Assert.Equal({1001, 1002}, frm.panConnections.Controls.OfType(Of Connection).Select(Function(c) c.cID).OrderBy(Function(id) id))
            Assert.Equal("Night van", Tile(frm, 1001).UserName)
            Assert.Equal(1, frm.cboMarPolChoice.SelectedIndex)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PickingAUnitOnItsTileOrMarkerFillsItsDetailsGaugesAlarmsAndPlayer()
        ' Unit 1002 now has a stored address that differs from the one in its log rows. Unit 1001
        ' keeps the address that matches.
        Db.Scalar("UPDATE GPSusers SET DeviceIP='127.0.0.2' WHERE ID=1002")
        Using frm = Db.OpenMainWindow()
            ShowStats(frm, frm.TabPage3)
            frm.mnuServerStart.PerformClick()

            DoubleClick(Tile(frm, 1001))
            ' The map is centred on it.
            Assert.Equal(Overlay(frm, "markers").Markers.Single(Function(m) Equals(m.Tag, 1001)).Position, frm.GMapControl1.Position)
            ' The email field is empty for this unit, which is why two separators follow the phone
            ' number.
            Assert.Equal("Delivery van|Van|1001|Northwind Deliveries|12 Egnatia Street|Thessaloniki|Greece|+30 690 0001001||Vehicle|127.0.0.1|+30 690 0001001",
                         String.Join("|", frm.lblDisplayName.Text, frm.lblFirstName.Text, frm.lblLastName.Text, frm.lblCompany.Text, frm.lblAddress.Text, frm.lblCity.Text, frm.lblCountry.Text, frm.lblPhone.Text, frm.lblEmail.Text, frm.lblDeviceType.Text, frm.lblDeviceIP.Text, frm.lblDeviceSIM.Text))
            ' The stored and logged addresses of 1001 match, so the store button stays hidden.
            Assert.False(frm.btnIPrefresh.Visible)
            Assert.Equal(LogTime("SELECT MAX(DateAndTime) FROM GPSlog WHERE UserID=1001"), frm.lblLastTimeActive.Text)
            Assert.Equal("40.6045,22.9746", frm.lblStatsCurrLocation.Text)
            Assert.True(Tile(frm, 1001).Marked)
            ' Its latest point today: 27.78 km/h heading 130, 12.58 V, 41 % fuel, HDOP 1, CSQ 21,
            ' SOS off and engine on.
            Assert.Equal("28 130 12.58 41 1.00 21 0 1 503 0", Gauges(frm))
            ' Column 1 holds the unit's display name and column 2 the alarm text. Only 1001's
            ' OverSpeed report is listed.
            Assert.Equal({"Delivery van OverSpeed"}, frm.lvwAlarms.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text & " " & i.SubItems(2).Text))
            ' The player has one position for each of today's five points. Positions start at 1,
            ' as the Previous and Play steps in the player test show.
            Assert.Equal(5, frm.TrackBarPlayer.Maximum)
            Assert.Equal("27.78 km/h", frm.lblPlayerSpeed.Text)

            ' The marker of the other unit: the user points at it and clicks.
            Dim marker As GMapMarker = Overlay(frm, "markers").Markers.Single(Function(m) Equals(m.Tag, 1002))
            ' The point lies 2 pixels right of and below the marker's local position, so it falls
            ' on the marker. The mouse move comes first so the map knows which marker is under the
            ' cursor when the click arrives.
            Dim at As New MouseEventArgs(MouseButtons.Left, 1, marker.LocalPosition.X + 2, marker.LocalPosition.Y + 2, 0)
            GetType(Control).GetMethod("OnMouseMove", Hidden).Invoke(frm.GMapControl1, {at})
            GetType(Control).GetMethod("OnMouseClick", Hidden).Invoke(frm.GMapControl1, {at})
            Assert.Equal("Pocket tracker|Personal|127.0.0.1", String.Join("|", frm.lblDisplayName.Text, frm.lblDeviceType.Text, frm.lblDeviceIP.Text))
            ' The log's address differs from the stored one, so the button that stores it shows.
            Assert.True(frm.btnIPrefresh.Visible)
            Assert.False(Tile(frm, 1001).Marked)
            ' Picking 1002 replaces every gauge value, and the tile of 1001 loses its mark.
            Assert.Equal("4 185 0.00 0 1.10 0 0 0 1 -1", Gauges(frm))
            Assert.Equal({"Pocket tracker SOSButton Pressed Input1 Active"}, frm.lvwAlarms.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text & " " & i.SubItems(2).Text))
            Assert.Equal(4, frm.TrackBarPlayer.Maximum)
            frm.mnuServerStop.PerformClick()
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UnderACommaCultureTheGaugesShowTheStoredDecimals()
        Dim german As New Globalization.CultureInfo("de-DE")
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Both the current thread and any new threads use the German culture, so code run by the
        ' timer formats and parses with a decimal comma.
        Threading.Thread.CurrentThread.CurrentCulture = german
        Globalization.CultureInfo.DefaultThreadCurrentCulture = german
        Db.Scalar("UPDATE GPSsettings SET UpdateTimer=1 WHERE UserID=1")
        Try
            Using frm = Db.OpenMainWindow()
                frm.mnuServerStart.PerformClick()
                DoubleClick(Tile(frm, 1001))
                ' A tick shows the picked unit's newest report.
                Db.Scalar("INSERT INTO GPSlog (DateAndTime, UserID, Position_Latitude, Position_Longitude, HDOP, External_Battery, Raw) VALUES (UTC_TIMESTAMP(), 1001, 40.6, 22.98, 1.5, 11.25, 'new')")
                ' The seeded HDOP of 1 changes only when a tick has read the new row.
                Assert.True(Pump(Function() frm.GpSsignal1.Level <> 1D, 10000))
                ' If 11.25 were parsed as text under the German culture, it would come out as a
                ' different number. An equal value shows the stored decimals were kept.
                Assert.Equal(11.25D, frm.BatteryLevel1.Level)
                Assert.Equal(1.5D, frm.GpSsignal1.Level)
                frm.mnuServerStop.PerformClick()
                frm.Close()
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            ' Nothing restores the default culture for new threads, so later tests are not
            ' affected.
            Globalization.CultureInfo.DefaultThreadCurrentCulture = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub TheRefreshButtonStoresTheAddressOfThePickedUnitsLatestReport()
        Db.Scalar("UPDATE GPSusers SET DeviceIP='127.0.0.2' WHERE ID=1002")
        Using frm = Db.OpenMainWindow()
            ShowStats(frm, frm.TabPage3)
            ' Locate draws the units without starting the timer, so no tick can change the picked
            ' unit while the button is used.
            frm.mnuLocate.PerformClick()
            DoubleClick(Tile(frm, 1002))
            ' The button copies the address from the unit's latest report into GPSusers and then
            ' hides itself.
            frm.btnIPrefresh.PerformClick()
            Assert.Equal("127.0.0.1", Db.Scalar("SELECT DeviceIP FROM GPSusers WHERE ID=1002"))
            Assert.False(frm.btnIPrefresh.Visible)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ThePlayerStepsThroughThePeriodAndDrivesTheGauges()
        Using frm = Db.OpenMainWindow()
            frm.mnuServerStart.PerformClick()
            ' Start draws the markers and Stop halts the ticks, so only the player moves the
            ' marker afterwards.
            frm.mnuServerStop.PerformClick()
            DoubleClick(Tile(frm, 1001))
            Dim marker As GMapMarker = Overlay(frm, "markers").Markers.Single(Function(m) Equals(m.Tag, 1001))
            ShowStats(frm, frm.TabPage4)
            ' With bearing on, the map turns to each played point's heading.
            frm.chkPlayerBearing.Checked = True

            ' The first point of the day: standing, then off at 37.04 km/h heading 95.
            frm.btnPlayerStart.PerformClick()
            ' At the first point the unit stands still, so speed, heading and map bearing are all
            ' 0.
            Assert.Equal("0 0 12.65 0", String.Join(" ", frm.SpeedoMeter1.Value, frm.Compas1.Heading, frm.BatteryLevel1.Level, frm.GMapControl1.Bearing))
            Assert.Equal(40.6264, marker.Position.Lat)
            frm.btnPlayerNext.PerformClick()
            Assert.Equal("37.04 km/h 37 95 95", String.Join(" ", frm.lblPlayerSpeed.Text, frm.SpeedoMeter1.Value, frm.Compas1.Heading, frm.GMapControl1.Bearing))
            Assert.Equal(40.6235, marker.Position.Lat)
            frm.btnPlayerPrevious.PerformClick()
            ' Previous returns from position 2 to the first position, 1.
            Assert.Equal(1, frm.TrackBarPlayer.Value)

            ' Played, and sped up on the way, it runs to the end and stops there.
            frm.btnPlayerPlay.PerformClick()
            ' Play starts the timer at 600 ms.
            Assert.Equal(600, frm.tPlayer.Interval)
            frm.TrackBarPlaySpeed.Value = 1
            ' Setting Value in code does not raise the Scroll event, so OnScroll is invoked to
            ' apply the new speed. Speed step 1 gives a 200 ms interval.
            GetType(TrackBar).GetMethod("OnScroll", Hidden).Invoke(frm.TrackBarPlaySpeed, {EventArgs.Empty})
            Assert.Equal(200, frm.tPlayer.Interval)
            ' At 200 ms a step, the last of the five positions is reached well within 5 s.
            Assert.True(Pump(Function() frm.TrackBarPlayer.Value = 5, 5000))
            ' At the end, the date label shows the time of the unit's latest log row.
            Assert.Equal(LogTime("SELECT MAX(DateAndTime) FROM GPSlog WHERE UserID=1001"), frm.lblPlayerDateTime.Text)
            frm.btnPlayerStop.PerformClick()
            Assert.False(frm.tPlayer.Enabled)
            Assert.True(frm.btnPlayerPlay.Visible)

            frm.chkPlayerBearing.Checked = False
            ' Clearing the option returns the map to bearing 0.
            Assert.Equal(0, frm.GMapControl1.Bearing)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheGraphShowsThePickedUnitsSpeedsForThePeriod()
        Using frm = Db.OpenMainWindow()
            DoubleClick(Tile(frm, 1001))
            Dim curve = frm.zgStats.GraphPane.CurveList.Single()
            ' There is one Y value per point of today, in log order.
            Assert.Equal({0, 37.04, 55.56, 46.3, 27.78}, Enumerable.Range(0, curve.Points.Count).Select(Function(i) curve.Points(i).Y))
            ' Moving samples only.
            Assert.Equal("55.56", frm.lblStatsMaxSpeed.Text)
            ' Only the four moving samples count: (37.04 + 55.56 + 46.3 + 27.78) / 4 = 166.68 / 4
            ' = 41.67. The standing first point is left out.
            Assert.Equal("41.67", frm.lblStatsAvgSpeed.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub APeriodChoiceSetsThePickersTheQueriesRead()
        Using frm = Db.OpenMainWindow()
            frm.rbPeriodWeek.PerformClick()
            ' This gives the days back to Monday. Sunday (0) gives (0 + 6) Mod 7 = 6, Wednesday
            ' (3) gives 2, and Monday (1) gives 0.
            Dim monday As Date = Date.Today.AddDays(-((Date.Today.DayOfWeek + 6) Mod 7))
            Assert.Equal(monday, frm.dtpFromDate.Value.Date)
            Assert.Equal(TimeSpan.Zero, frm.dtpFromTime.Value.TimeOfDay)
            Assert.Equal(Date.Today, frm.dtpToDate.Value.Date)
            Assert.False(frm.dtpFromDate.Enabled)

            ' Yesterday, chosen on the calendar.
            frm.MonthCalendar1.SetDate(Date.Today.AddDays(-1))
            ' OnLinkClicked with the label's first link raises LinkClicked, as a user's click
            ' would. The period is then taken from the calendar's date.
            GetType(LinkLabel).GetMethod("OnLinkClicked", Hidden).Invoke(frm.LinkLblSetPeriod, {New LinkLabelLinkClickedEventArgs(frm.LinkLblSetPeriod.Links(0))})
            Assert.True(frm.rbPeriodCustom.Checked)
            Assert.Equal(Date.Today.AddDays(-1), frm.dtpFromDate.Value.Date)
            Assert.Equal(Date.Today.AddDays(-1), frm.dtpToDate.Value.Date)
            frm.mnuLocate.PerformClick()
            ' Yesterday's log holds four points for 1001 and three for 1002.
            Assert.Equal("1001:4@40.6264 1002:3@40.6341", Drawn(frm))
            frm.Close()
        End Using
    End Sub

End Class
