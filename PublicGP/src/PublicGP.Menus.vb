Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

#Region "View"
    ' A click toggles the check; CheckedChanged shows or hides the cross or the panel and keeps
    ' the choice in the settings. The designer checks these items before Load has made the
    ' overlays and read the settings, so that first change is passed over.
    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewCentralMarker.Click, mnuMainMenuPanel.Click, mnuStatsPanel.Click
        ' Three menu items share this handler, and each is a ToolStripMenuItem. Flipping Checked
        ' here raises that item's own CheckedChanged handler below, which does the actual work.
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        item.Checked = Not item.Checked
    End Sub

    Private Sub mnuViewCentralMarker_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewCentralMarker.CheckedChanged
        ' A Nothing objects field shows that Load has not yet run. All three CheckedChanged
        ' handlers use this same test.
        If objects Is Nothing Then Exit Sub
        PGPsettings.ViewCentralMarker = mnuViewCentralMarker.Checked
        ' The marker is always removed first and added back only when checked. A repeated check
        ' therefore never puts it in the list twice, and removing a marker that is not there does
        ' nothing.
        objects.Markers.Remove(centralMarker)
        If mnuViewCentralMarker.Checked Then objects.Markers.Add(centralMarker)
    End Sub

    Private Sub mnuMainMenuPanel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMainMenuPanel.CheckedChanged
        If objects Is Nothing Then Exit Sub
        PGPsettings.ViewMenuPanel = mnuMainMenuPanel.Checked
        ' The panel's visibility follows the same check state that was just stored in the
        ' settings.
        panelMenu.Visible = mnuMainMenuPanel.Checked
    End Sub

    Private Sub mnuStatsPanel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStatsPanel.CheckedChanged
        If objects Is Nothing Then Exit Sub
        PGPsettings.ViewStatsPanel = mnuStatsPanel.Checked
        panelStats.Visible = mnuStatsPanel.Checked
    End Sub

    Private Sub mnuMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMap.Click
        ShowMenuPanel(XPanderPanelMap)
    End Sub

    Private Sub mnuPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPeriod.Click
        ShowMenuPanel(XPanderPanelPeriod)
    End Sub

    Private Sub mnuConnections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConnections.Click
        ShowMenuPanel(XPanderPanelConnections)
    End Sub

    Private Sub mnuPOI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPOI.Click
        ShowMenuPanel(XPanderPanelPOI)
    End Sub

    ''' <summary>
    ''' Shows the menu panel, unfolded, with this panel open in it.
    ''' </summary>
    Private Sub ShowMenuPanel(ByVal panel As BSE.Windows.Forms.XPanderPanel)
        ' Setting Checked raises mnuMainMenuPanel_CheckedChanged, which shows panelMenu and saves
        ' the setting. If the item was already checked, no event follows and the panel keeps its
        ' current visibility.
        mnuMainMenuPanel.Checked = True
        ' The outer menu panel is unfolded first, and then the chosen XPanderPanel inside it is
        ' opened.
        panelMenu.Expand = True
        panel.Expand = True
    End Sub
#End Region

#Region "Map"
    Private Sub mnuMarkers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarkers.Click
        ShowMapMenu(mnuMarkers, ContextMenuStripMarker)
    End Sub

    Private Sub mnuPolygons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPolygons.Click
        ShowMapMenu(mnuPolygons, ContextMenuStripPolygons)
    End Sub

    Private Sub mnuDirections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDirections.Click
        ShowMapMenu(mnuDirections, ContextMenuStripRoute)
    End Sub

    Private Sub mnuPOIs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPOIs.Click
        ShowMapMenu(mnuPOIs, ContextMenuStripPOI)
    End Sub

    ''' <summary>
    ''' The map's right-click menu becomes this one, and only its item stays checked.
    ''' </summary>
    Private Sub ShowMapMenu(ByVal item As ToolStripMenuItem, ByVal menu As ContextMenuStrip)
        ' All four map-menu items are cleared and then only the caller's item is set, so they act
        ' as one radio group.
        mnuMarkers.Checked = False
        mnuPolygons.Checked = False
        mnuDirections.Checked = False
        mnuPOIs.Checked = False
        item.Checked = True
        ' Right-clicking the map shows whichever strip was assigned last. The other strips stay
        ' built and are swapped back in by their own menu items.
        GMapControl1.ContextMenuStrip = menu
    End Sub

    Private Sub mnuCacheRouting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCacheRouting.Click
        ' The item is toggled first, and its new state is then passed to the GMaps singleton.
        ' Route lookups use the cache only while the item is checked.
        mnuCacheRouting.Checked = Not mnuCacheRouting.Checked
        GMap.NET.GMaps.Instance.UseRouteCache = mnuCacheRouting.Checked
    End Sub

    Private Sub mnuCacheGeocoding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCacheGeocoding.Click
        mnuCacheGeocoding.Checked = Not mnuCacheGeocoding.Checked
        ' This follows the same order as the routing item, applied to the geocoder cache.
        GMap.NET.GMaps.Instance.UseGeocoderCache = mnuCacheGeocoding.Checked
    End Sub

    Private Sub mnuCacheClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCacheClear.Click
        ' CacheClear returns the number of removed entries, which goes into the message. For
        ' example, 120 gives "120 cache entries cleared."
        MsgBox(GMap.NET.GMaps.Instance.CacheClear() & " cache entries cleared.", MsgBoxStyle.Information, "Cache")
    End Sub

    Private Sub mnuCacheExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCacheExport.Click
        Dim sfd As New SaveFileDialog
        sfd.Filter = "Cache files (*.gmdb)|*.gmdb"
        ' If the dialog is cancelled, nothing happens. Otherwise the Boolean result of the export
        ' is reported by CacheDone.
        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then CacheDone(GMap.NET.GMaps.Instance.ExportToGMDB(sfd.FileName))
    End Sub

    Private Sub mnuCacheImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCacheImport.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Cache files (*.gmdb)|*.gmdb"
        ' Import reports its Boolean result through CacheDone in the same way.
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then CacheDone(GMap.NET.GMaps.Instance.ImportFromGMDB(ofd.FileName))
    End Sub

    Private Sub mnuCacheOptimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCacheOptimize.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Cache files (*.gmdb)|*.gmdb"
        ' Optimize works on whichever existing cache file the user picks, not on the one currently
        ' in use.
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then CacheDone(GMap.NET.GMaps.Instance.OptimizeMapDb(ofd.FileName))
    End Sub

    Private Sub mnuCachePrefetch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCachePrefetch.Click
        ' The tiles of the area in view, at the current zoom.
        Cursor = Cursors.WaitCursor
        ' The call blocks the UI thread until every tile is fetched, which is why the wait cursor
        ' is set. CInt rounds the zoom to the nearest even integer on halves, so 12.5 gives 12 and
        ' 13.5 gives 14.
        Dim iTiles As Integer = GMap.NET.GMaps.Instance.Prefetch(GMapControl1.CurrentViewArea, CInt(GMapControl1.Zoom), GMapControl1.MapType)
        Cursor = Cursors.Default
        MsgBox(iTiles & " new tiles cached.", MsgBoxStyle.Information, "Cache")
    End Sub

    ''' <summary>
    ''' This is the shared result message for export, import and optimize.
    ''' </summary>
    Private Sub CacheDone(ByVal ok As Boolean)
        If ok Then
            MsgBox("Complete!", MsgBoxStyle.Information, "Cache")
        Else
            MsgBox("Failed!", MsgBoxStyle.Exclamation, "Cache")
        End If
    End Sub

    Private Sub mnuSaveMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveMap.Click
        Dim sfd As New SaveFileDialog
        sfd.Filter = "PNG image (*.png)|*.png"
        ' ToImage renders the map as currently shown, at the control's size, and the result is
        ' written as PNG.
        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then GMapControl1.ToImage.Save(sfd.FileName, Imaging.ImageFormat.Png)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        Dim pd As New PrintDialog
        ' The dialog writes the chosen printer and its settings into this document, which is
        ' printed at the end.
        pd.Document = New Printing.PrintDocument
        If pd.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Mono's printer page has no visible bounds, so GraphicPrint draws a preview page and its picture is printed.
        Dim preview As New Printing.PrintDocument
        ' This controller keeps each printed page as an image instead of sending it to a printer.
        Dim controller As New Printing.PreviewPrintController
        preview.PrintController = controller
        AddHandler preview.PrintPage, AddressOf GraphicPrint
        ' This runs GraphicPrint to completion, and only the first preview page is then used.
        preview.Print()
        Dim page As Image = controller.GetPreviewPageInfo(0).Image
        ' The captured page image is stretched over PageBounds, which covers the whole sheet
        ' rather than only the margin area.
        AddHandler pd.Document.PrintPage, Sub(s As Object, pe As Printing.PrintPageEventArgs) pe.Graphics.DrawImage(page, pe.PageBounds)
        pd.Document.Print()
    End Sub
#End Region

#Region "Contacts and groups"
    Private Sub mnuContactsSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContactsSelectAll.Click
        ' Each child control is cast to Connection, so panConnections must hold nothing else.
        For Each ctl As Connection In panConnections.Controls()
            ctl.Selected = True
        Next
    End Sub

    Private Sub mnuContactsSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContactsSelectNone.Click
        For Each ctl As Connection In panConnections.Controls()
            ' This is the same loop as Select all, clearing the flag on each Connection.
            ctl.Selected = False
        Next
    End Sub

    Private Sub mnuGroupsEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGroupsEditor.Click
        Dim frmGroups As New GroupsEditor
        ' ShowDialog blocks until the editor closes, so groups are reloaded only after the user's
        ' edits.
        frmGroups.ShowDialog()
        ' LoadGroups selects "Full list" again, which reloads the contacts.
        Cursor = Cursors.WaitCursor
        LoadGroups()
        Cursor = Cursors.Default
    End Sub
#End Region

#Region "User and help"
    Private Sub mnuUserNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserNew.Click
        Dim dlgData As New Register
        dlgData.chkConnect.Enabled = True
        ' Show is modeless, so the main window stays usable while the registration window is open.
        dlgData.Show()
    End Sub

    ''' <summary>
    ''' Signs the logout as the log-in signs its tries, and goes back to the log-in window. The
    ''' program goes on while that window is open.
    ''' </summary>
    Private Sub mnuLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogout.Click
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("INSERT INTO GPSsigning (DateAndTime,UserID,IPaddress,StatusID) VALUES (@DateAndTime,@UserID,@IPaddress,@StatusID)", connMySQL)
        ' The time is stored as UTC text in the same "yyyy-MM-dd HH:mm:ss" form that the GPSlog
        ' queries use.
        cmd.Parameters.AddWithValue("@DateAndTime", DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss"))
        cmd.Parameters.AddWithValue("@UserID", PGPsettings.ID)
        cmd.Parameters.AddWithValue("@IPaddress", "127.0.0.1")
        ' The status is stored as the integer value of the LoginStatus member.
        cmd.Parameters.AddWithValue("@StatusID", CInt(LoginForm1.LoginStatus.LogoutOK))
        Try
            ' connMySQL is a shared field. It is opened only for this insert, and the Finally
            ' block closes it so that later readers can open it again.
            connMySQL.Open()
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
            ' A failed insert is only logged, and the logout still goes on to the login window.
            ExLogger("PublicGP_mnuLogout_Click", Err, ex)
        Finally
            connMySQL.Close()
        End Try
        Dim frmLogin As New LoginForm1
        frmLogin.Show()
        Me.Close()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' Application.Exit closes every open form of the program, including any login window.
        Application.Exit()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        ' The product name and version come from the assembly's attributes.
        MsgBox(My.Application.Info.ProductName & vbCrLf & "Version " & My.Application.Info.Version.ToString, MsgBoxStyle.Information, "About")
    End Sub

    ''' <summary>
    ''' The program's web site, which also keeps the user's options (GPSsettings, read by
    ''' LoadSettingsWeb).
    ''' </summary>
    Private Sub mnuVisitWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVisitWeb.Click, mnuSubscribe.Click, mnuOptions.Click
        Try
            ' Mono's shell execute never runs its xdg-open handler for a web address: run it here.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", weburl) Else Process.Start(weburl)
        Catch ex As Exception
            ' If no browser or xdg-open can be started, the error is logged and the user sees the
            ' address that failed.
            ExLogger("PublicGP_mnuVisitWeb_Click", Err, ex)
            MsgBox("Can't open " & weburl & " in the browser.", MsgBoxStyle.Exclamation, "PublicGP")
        End Try
    End Sub
#End Region

End Class
