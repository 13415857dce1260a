''' <summary>
''' The main window's menus, panels and map tools, on the stand-in map.
''' </summary>
Public Class MenuTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this reseed gives every test the
    ''' same starting rows.
    ''' </summary>
    Public Sub New()
        Db.Seed()
    End Sub

    ''' <summary>
    ''' Single throws when no overlay or more than one overlay has this Id, so a missing or
    ''' duplicated layer fails the test here.
    ''' </summary>
    Private Shared Function Layer(ByVal frm As PublicGP.PublicGP, ByVal id As String) As GMap.NET.WindowsForms.GMapOverlay
        Return frm.GMapControl1.Overlays.Single(Function(o) o.Id = id)
    End Function

    ''' <summary>
    ''' A right mouse press on the map at this point, as the user makes before the map's menu opens.
    ''' </summary>
    Private Shared Sub RightClick(ByVal frm As PublicGP.PublicGP, ByVal point As GMap.NET.PointLatLng)
        ' The point is turned into control pixels using the map's current position and zoom, so it
        ' must be called after any move the test relies on.
        Dim p As Point = frm.GMapControl1.FromLatLngToLocal(point)
        ' OnMouseDown is protected, so it is called through reflection with a right button, one
        ' click, the pixel above and no wheel delta; the map's handlers record this point for the
        ' context menu items clicked next.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.GMapControl1, {New MouseEventArgs(MouseButtons.Right, 1, p.X, p.Y, 0)})
    End Sub

    <Fact>
    Public Sub ViewTogglesShowHideAndKeepTheChoice()
        Using frm = Db.OpenMainWindow()
            ' The item toggles: the first click removes the cross from the "objects" layer, and
            ' the second puts back exactly one.
            frm.mnuViewCentralMarker.PerformClick()
            Assert.Empty(Layer(frm, "objects").Markers.OfType(Of GMap.NET.WindowsForms.Markers.GMapMarkerCross))
            frm.mnuViewCentralMarker.PerformClick()
            Assert.Single(Layer(frm, "objects").Markers.OfType(Of GMap.NET.WindowsForms.Markers.GMapMarkerCross))
            frm.mnuStatsPanel.PerformClick()
            Assert.False(frm.TabControl1.Parent.Visible)
            frm.Close()
        End Using
        ' A fresh clsSettings read after the window has closed shows that the hidden panel was
        ' stored.
        Assert.False(New PublicGP.clsSettings().ViewStatsPanel)
        ' The next start keeps the choice; showing the panel again saves that.
        Using frm = Db.OpenMainWindow()
            Assert.False(frm.mnuStatsPanel.Checked)
            Assert.False(frm.TabControl1.Parent.Visible)
            frm.mnuStatsPanel.PerformClick()
            Assert.True(frm.TabControl1.Parent.Visible)
            frm.Close()
        End Using
        Assert.True(New PublicGP.clsSettings().ViewStatsPanel)
    End Sub

    <Fact>
    Public Sub MapTypeAndModeAreKeptForTheNextStart()
        ' Finally puts the map type and mode back even when an assert fails, so later tests open
        ' on the default map.
        Try
            Using frm = Db.OpenMainWindow()
                frm.cboMapType.SelectedItem = "OpenStreetMap"
                frm.cboMapMode.SelectedIndex = 2
                ' Index 2 is the "Cache only" entry checked below; the test then raises
                ' DropDownClosed through reflection, as closing the list by hand does.
                GetType(ComboBox).GetMethod("OnDropDownClosed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.cboMapMode, {EventArgs.Empty})
                frm.Close()
            End Using
            GMap.NET.GMaps.Instance.Mode = GMap.NET.AccessMode.ServerAndCache
            Using frm = Db.OpenMainWindow()
                Assert.Equal(GMap.NET.MapType.OpenStreetMap, frm.GMapControl1.MapType)
                Assert.Equal("Cache only", frm.cboMapMode.Text)
                Assert.Equal(GMap.NET.AccessMode.CacheOnly, GMap.NET.GMaps.Instance.Mode)
                frm.Close()
            End Using
        Finally
            With New PublicGP.clsSettings
                .MapType = PublicGP.clsSettings.eMapType.GoogleMap
                .MapMode = PublicGP.clsSettings.eMapMode.Server_Cache
            End With
            GMap.NET.GMaps.Instance.Mode = GMap.NET.AccessMode.ServerAndCache
        End Try
    End Sub

    <Fact>
    Public Sub ViewPanelItemOpensItsPanelInTheMenuPanel()
        Using frm = Db.OpenMainWindow()
            ' The first click hides the menu panel, which the next assert checks, so the POI item
            ' must be what shows it again.
            frm.mnuMainMenuPanel.PerformClick()
            Dim panelMenu = CType(frm.XPanderPanelList1.Parent, BSE.Windows.Forms.Panel)
            Assert.False(panelMenu.Visible)
            frm.mnuPOI.PerformClick()
            Assert.True(panelMenu.Visible AndAlso panelMenu.Expand)
            ' Single also fails when more than one XPanderPanel is expanded, so only the POI panel
            ' may be open.
            Assert.Same(frm.XPanderPanelPOI, frm.XPanderPanelList1.Controls.OfType(Of BSE.Windows.Forms.XPanderPanel).Single(Function(p) p.Expand))
            Assert.True(New PublicGP.clsSettings().ViewMenuPanel)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MapMenuItemChoosesTheRightClickMenu()
        Using frm = Db.OpenMainWindow()
            ' The map items act as one group: each click swaps the map's ContextMenuStrip and
            ' leaves only its own item checked.
            frm.mnuPolygons.PerformClick()
            Assert.Same(frm.ContextMenuStripPolygons, frm.GMapControl1.ContextMenuStrip)
            frm.mnuPOIs.PerformClick()
            Assert.Same(frm.ContextMenuStripPOI, frm.GMapControl1.ContextMenuStrip)
            ' The flags are in the order Markers, Polygons, Directions, POIs.
            Assert.Equal({False, False, False, True}, {frm.mnuMarkers.Checked, frm.mnuPolygons.Checked, frm.mnuDirections.Checked, frm.mnuPOIs.Checked})
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CacheIsExportedClearedAndImported()
        ' The old file is deleted so that the read below sees only this run's export.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "menutests.gmdb")
        IO.File.Delete(file)
        ' The answers go to the dialogs in the order they appear; once the queue is empty, a
        ' message box gets OK.
        Using frm = Db.OpenMainWindow(), dlg As New Dialogs(DialogResult.OK, file, DialogResult.OK, DialogResult.OK, file, DialogResult.OK)
            ' The cache starts empty, so the counts below count only places found in this test.
            frm.mnuCacheClear.PerformClick()
            frm.mnuMap.PerformClick()
            ' A place found with geocoding caching on is kept in the cache; with it off, not.
            frm.rbGotoPlace.Checked = True
            frm.txtGotoPlace.Text = "40.5,22.5"
            frm.btnGotoFind.PerformClick()
            ' Geocoding caching is turned off here, so the search for 40.6,22.6 is not kept; the
            ' next click turns it back on.
            frm.mnuCacheGeocoding.PerformClick()
            Assert.False(GMap.NET.GMaps.Instance.UseGeocoderCache)
            frm.txtGotoPlace.Text = "40.6,22.6"
            frm.btnGotoFind.PerformClick()
            frm.mnuCacheGeocoding.PerformClick()
            frm.mnuCacheExport.PerformClick()
            Dim exported = IO.File.ReadAllLines(file)
            ' Assert.Single also proves that the export holds exactly one line.
            Assert.Contains("40.5,22.5", Assert.Single(exported))
            frm.mnuCacheClear.PerformClick()
            ' One entry is cleared, then the import must put it back, because the second clear
            ' again reports 1.
            Assert.Equal("1 cache entries cleared.", dlg.Texts.Last)
            frm.mnuCacheImport.PerformClick()
            Assert.Equal("Complete!", dlg.Texts.Last)
            frm.mnuCacheClear.PerformClick()
            Assert.Equal("1 cache entries cleared.", dlg.Texts.Last)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SaveMapWritesThePictureOfTheMap()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "menutests.png")
        IO.File.Delete(file)
        Using frm = Db.OpenMainWindow(), dlg As New Dialogs(file)
            frm.mnuSaveMap.PerformClick()
            Using saved As Image = Image.FromFile(file)
                ' The picture has the control's size, and its RawFormat GUID, not the file name,
                ' proves it is PNG.
                Assert.Equal(frm.GMapControl1.Size, saved.Size)
                Assert.Equal(Imaging.ImageFormat.Png.Guid, saved.RawFormat.Guid)
            End Using
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ContactsSelectAllAndNone()
        Using frm = Db.OpenMainWindow()
            ' The list is taken before the clicks, so both asserts check the same contact
            ' controls.
            Dim contacts = frm.panConnections.Controls.OfType(Of PublicGP.Connection).ToList
            frm.mnuContactsSelectNone.PerformClick()
            Assert.All(contacts, Sub(c) Assert.False(c.Selected))
            frm.mnuContactsSelectAll.PerformClick()
            Assert.All(contacts, Sub(c) Assert.True(c.Selected))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PrintSendsThePictureOfTheMapToThePrinter()
        ' CUPS-PDF, the default printer of the README's set-up, writes each job to ~/PDF a moment
        ' after Print returns.
        Dim folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' CreateDirectory does nothing when the folder exists, and it lets the snapshot below run
        ' on a fresh machine.
        IO.Directory.CreateDirectory(folder)
        ' Each file's write time is kept, so a PDF that is new or rewritten by this print can be
        ' told from old ones.
        Dim before = IO.Directory.GetFiles(folder).ToDictionary(Function(f) f, Function(f) IO.File.GetLastWriteTimeUtc(f))
        Using frm = Db.OpenMainWindow(), dlg As New Dialogs
            frm.mnuPrint.PerformClick()
            frm.Close()
        End Using
        Dim pdf As String = Nothing
        ' The check polls for up to 30 s until such a PDF ends with %%EOF, that is, until it has
        ' been fully written.
        Assert.True(Pump(Function()
                             pdf = IO.Directory.GetFiles(folder, "*.pdf").FirstOrDefault(Function(f) Not before.ContainsKey(f) OrElse before(f) <> IO.File.GetLastWriteTimeUtc(f))
                             Return pdf IsNot Nothing AndAlso IO.File.ReadAllText(pdf).TrimEnd.EndsWith("%%EOF")
                         End Function, 30000))
        ' ghostscript renders the page: the map's plain background is on it, not a blank page.
        Dim png = IO.Path.Combine(IO.Path.GetTempPath(), "menutests-print.png")
        ' The page is rendered at 20 dpi, which keeps the pixel loop below small.
        Process.Start("gs", String.Format("-q -dBATCH -dNOPAUSE -sDEVICE=png16m -r20 -o ""{0}"" ""{1}""", png, pdf)).WaitForExit()
        Using page As New Bitmap(png)
            Dim background = 0
            For x = 0 To page.Width - 1
                For y = 0 To page.Height - 1
                    Dim c = page.GetPixel(x, y)
                    ' A pixel counts when the sum of its channel differences from the fixed colour
                    ' is under 8; for example, (240,240,230) gives 2+1+3 = 6 and counts.
                    If Math.Abs(c.R - 242) + Math.Abs(c.G - 239) + Math.Abs(c.B - 233) < 8 Then background += 1
                Next
            Next
            ' More than a tenth of the page must match; with integer division, a 170×220 page
            ' needs over 3740 pixels.
            Assert.True(background > page.Width * page.Height \ 10, background & " pixels of the map's background")
        End Using
    End Sub

    <Fact>
    Public Sub LogoutIsSignedAndReturnsToTheLogIn()
        ' A short UpdateTimer for user 1 gives any tracking tick that outlives the window time to
        ' run during the wait below.
        Db.Scalar("UPDATE GPSsettings SET UpdateTimer=1 WHERE UserID=1")
        Using frm = Db.OpenMainWindow()
            frm.mnuServerStart.PerformClick()
            frm.mnuLogout.PerformClick()
            ' Logout hides the main window; the Using block then disposes of it.
            Assert.False(frm.Visible)
        End Using
        ' Tracking ends with the window: no tick of it comes after the logout.
        Pump(Function() False, 1500)
        ' GROUP_CONCAT over all rows must be exactly "1:6": one signing row, for user 1. A stray
        ' tick or a second signing would add to the string.
        Assert.Equal("1:6", Db.Scalar("SELECT GROUP_CONCAT(UserID, ':', StatusID) FROM GPSsigning"))
        ' The log-in window must be the only one open and visible; it is closed so the next test
        ' starts without it.
        Dim login = Application.OpenForms.OfType(Of PublicGP.LoginForm1).Single
        Assert.True(login.Visible)
        login.Close()
    End Sub

    <Fact>
    Public Sub VisitWebOpensTheWebAddressInTheBrowser()
        ' The browser that xdg-open is told of writes down the address it is handed.
        Dim browser = IO.Path.Combine(IO.Path.GetTempPath(), "publicgp-browser.sh")
        Dim opened = browser & ".txt"
        IO.File.Delete(opened)
        ' The script writes its first argument, the address it was handed, to the .txt file.
        IO.File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        ' The script must be executable to be run as the browser.
        Process.Start("chmod", "+x " & browser).WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", browser)
        Try
            Using frm = Db.OpenMainWindow(), dlg As New Dialogs()
                frm.mnuVisitWeb.PerformClick()
                ' Opening the browser does not wait for it, so the check polls until the file has
                ' content.
                Assert.True(Pump(Function() IO.File.Exists(opened) AndAlso New IO.FileInfo(opened).Length > 0))
                frm.Close()
            End Using
        Finally
            ' BROWSER is cleared in Finally, so later tests and processes do not inherit the
            ' script.
            Environment.SetEnvironmentVariable("BROWSER", Nothing)
        End Try
        ' Trim drops the newline that echo adds.
        Assert.Equal(PublicGP.weburl, IO.File.ReadAllText(opened).Trim())
    End Sub

    <Fact>
    Public Sub GotoPointMovesTheMap()
        Using frm = Db.OpenMainWindow()
            frm.mnuMap.PerformClick()
            frm.rbGotoPoint.Checked = True
            ' The latitude uses a comma, yet the map moves to 40.5, and the current-latitude box
            ' shows "40.5".
            frm.txtGotoLat.Text = "40,5"
            frm.txtGotoLng.Text = "22.5"
            frm.btnGotoFind.PerformClick()
            Assert.Equal(New GMap.NET.PointLatLng(40.5, 22.5), frm.GMapControl1.Position)
            Assert.Equal("40.5", frm.txtCurrLat.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RouteIsPlannedFromStartToEnd()
        Using frm = Db.OpenMainWindow()
            frm.mnuDirections.PerformClick()
            ' Route start and end take the point of the last right press, so each press comes
            ' before its menu item.
            RightClick(frm, frm.GMapControl1.FromLocalToLatLng(100, 100))
            frm.cmnuRouteStart.PerformClick()
            RightClick(frm, frm.GMapControl1.FromLocalToLatLng(300, 200))
            frm.cmnuRouteEnd.PerformClick()
            frm.cmnuSetRoute.PerformClick()
            Dim route = Layer(frm, "currentRoute").Routes.Single
            ' Only two points, the start and the end, make up the route planned here.
            Assert.Equal(2, route.Points.Count)
            Assert.Equal("End: " & route.Name, Layer(frm, "currentRoute").Markers.Last.ToolTipText)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MarkerIsAddedNamedAndRemovedWhereClicked()
        Using frm = Db.OpenMainWindow(), dlg As New Dialogs
            ' The point is kept, so the later press lands on the same marker.
            Dim here = frm.GMapControl1.FromLocalToLatLng(100, 100)
            RightClick(frm, here)
            frm.cmnuMarkerName.Text = "Home"
            frm.cmnuMarkerAdd.PerformClick()
            Assert.Equal("Home", Layer(frm, "currentRoute").Markers.Single.ToolTipText)
            ' A click away from the marker removes nothing; a click on it removes it.
            RightClick(frm, frm.GMapControl1.FromLocalToLatLng(300, 200))
            frm.cmnuMarkerRemove.PerformClick()
            Assert.Single(Layer(frm, "currentRoute").Markers)
            RightClick(frm, here)
            frm.cmnuMarkerPosition.PerformClick()
            ' The position item shows the geocoder's address for the marker's point in a message
            ' box, the only dialog in this test.
            Assert.Equal(GMap.NET.GMaps.Instance.GetPlacemarkFromGeocoder(here).Address, dlg.Texts.Single)
            frm.cmnuMarkerRemove.PerformClick()
            Assert.Empty(Layer(frm, "currentRoute").Markers)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PolygonJoinsTheMarkers()
        Using frm = Db.OpenMainWindow()
            ' Three pixel corners are pressed and a marker is added at each, in order.
            For Each p In {New Point(100, 100), New Point(300, 100), New Point(200, 250)}
                RightClick(frm, frm.GMapControl1.FromLocalToLatLng(p.X, p.Y))
                frm.cmnuMarkerAdd.PerformClick()
            Next
            frm.mnuPolygons.PerformClick()
            frm.cmnuPolygonAdd.PerformClick()
            ' The polygon's first corners are the user's markers, in the order they were added.
            Assert.Equal(Layer(frm, "currentRoute").Markers.Select(Function(m) m.Position), Layer(frm, "polygons").Polygons.Single.Points.Take(3))
            frm.cmnuClearPolygons.PerformClick()
            Assert.Empty(Layer(frm, "polygons").Polygons)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PoiIsAddedAtTheCentreShownAndRemoved()
        Using frm = Db.OpenMainWindow(), dlg As New Dialogs
            Dim centre As New GMap.NET.PointLatLng(40.5, 22.5)
            ' The POI is added at the map's centre, so the map is first moved to a known point.
            frm.GMapControl1.Position = centre
            frm.mnuPOIs.PerformClick()
            frm.cmnuPoiName.Text = "Cafe"
            frm.cmnuPoiAdd.PerformClick()
            ' The seed holds two POIs, so ID > 2 picks the one just added; the coordinates are
            ' stored with eight decimals.
            Assert.Equal("Cafe 40.50000000 22.50000000", Db.Scalar("SELECT CONCAT(Name, ' ', Pos_Lat, ' ', Pos_Lng) FROM GPSpoi WHERE ID > 2"))
            ' Two seeded POIs plus this one make three controls in the panel.
            Assert.Equal(3, frm.panPOI.Controls.Count)
            Dim objects = Layer(frm, "objects")
            ' A tag marks a POI marker; untagged markers, such as the central cross at the same
            ' centre, are not counted.
            Assert.Single(objects.Markers.Where(Function(m) m.Position = centre AndAlso m.Tag IsNot Nothing))
            RightClick(frm, centre)
            frm.cmnuPoiPosition.PerformClick()
            ' The position item shows the POI's coordinates as "lat,lng".
            Assert.Equal("40.5,22.5", dlg.Texts.Single)
            frm.cmnuPoiRemove.PerformClick()
            Assert.Empty(objects.Markers.Where(Function(m) m.Position = centre AndAlso m.Tag IsNot Nothing))
            frm.Close()
        End Using
    End Sub

End Class
