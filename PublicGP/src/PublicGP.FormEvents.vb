' Implements the main form's event handlers for the map window: startup, shutdown, keyboard map
' control, tray-icon minimise and restore, and editing of device command parameters. Load builds
' the database connections, map overlays, markers and the 30-second timer that the other handlers
' and Closing later rely on. Closing releases them in the reverse direction. The key handlers act
' only while the map control has focus, and each pan is followed by UpdateMAP.
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

    Private Sub cboCmdParValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCmdParValue.SelectedIndexChanged
        Try
            ' txtCmdParValue2 is a string of one character per parameter; the character at the
            ' position given by cboCommandParameter.SelectedIndex is replaced with the chosen
            ' value, e.g. text "0000", parameter 2, value index 1 gives "0010". If the position
            ' lies past the end of the text, Substring throws and the empty Catch leaves the text
            ' unchanged.
            Select Case CType(cboCommandList.SelectedValue, ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Extended_Settings
                    ' For this command, parameter position 1 is stored inverted: selecting item 0
                    ' writes "1" and any other item writes "0".
                    Select Case cboCommandParameter.SelectedIndex
                        Case 1
                            If cboCmdParValue.SelectedIndex = 0 Then
                                txtCmdParValue2.Text = txtCmdParValue2.Text.Substring(0, cboCommandParameter.SelectedIndex) + "1" + txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex + 1, txtCmdParValue2.Text.Length - cboCommandParameter.SelectedIndex - 1)
                            Else
                                txtCmdParValue2.Text = txtCmdParValue2.Text.Substring(0, cboCommandParameter.SelectedIndex) + "0" + txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex + 1, txtCmdParValue2.Text.Length - cboCommandParameter.SelectedIndex - 1)
                            End If
                        Case Else
                            ' The selected index is concatenated as its decimal text, so an index
                            ' of 10 or more would insert two characters in place of one.
                            txtCmdParValue2.Text = txtCmdParValue2.Text.Substring(0, cboCommandParameter.SelectedIndex) & cboCmdParValue.SelectedIndex & txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex + 1, txtCmdParValue2.Text.Length - cboCommandParameter.SelectedIndex - 1)
                    End Select
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Triggered_Alarms
                    txtCmdParValue2.Text = txtCmdParValue2.Text.Substring(0, cboCommandParameter.SelectedIndex) & cboCmdParValue.SelectedIndex & txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex + 1, txtCmdParValue2.Text.Length - cboCommandParameter.SelectedIndex - 1)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below10kmh_VTOnly
                    txtCmdParValue2.Text = txtCmdParValue2.Text.Substring(0, cboCommandParameter.SelectedIndex) & cboCmdParValue.SelectedIndex & txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex + 1, txtCmdParValue2.Text.Length - cboCommandParameter.SelectedIndex - 1)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below20kmh_VTOnly
                    txtCmdParValue2.Text = txtCmdParValue2.Text.Substring(0, cboCommandParameter.SelectedIndex) & cboCmdParValue.SelectedIndex & txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex + 1, txtCmdParValue2.Text.Length - cboCommandParameter.SelectedIndex - 1)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Unlimited_VTOnly
                    txtCmdParValue2.Text = txtCmdParValue2.Text.Substring(0, cboCommandParameter.SelectedIndex) & cboCmdParValue.SelectedIndex & txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex + 1, txtCmdParValue2.Text.Length - cboCommandParameter.SelectedIndex - 1)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PublicGP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Resume Next lets each later release run even if an earlier one throws, for example
        ' when playerTable was never assigned.
        On Error Resume Next

        ' Shutdown order: the service flag and timer are stopped before the connections are
        ' released, so no tick runs against disposed objects.
        Me.Cursor = Cursors.AppStarting
        'force stop DOservice
        boolDOservice = False
        ' Automatic tracking ends with the window.
        tGPSupdate.Stop()
        ' Hiding the tray icon before exit keeps it from lingering in the notification area.
        NotifyIcon1.Visible = False

        'close any public datatable
        playerTable.Dispose()

        'connection
        connMySQL.Dispose() : connMySQL = Nothing
        ' Setting the fields to Nothing after Dispose makes any later use fail on a null reference
        ' rather than on a disposed connection.
        connSQLite.Dispose() : connSQLite = Nothing

        'application settings
        PGPsettings = Nothing

        GMapControl1.Dispose()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PublicGP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If GMapControl1.Focused = True Then
            ' Because the step is negative, NumPad4 passes +22 and NumPad6 passes -22 to Offset;
            ' the vertical keys follow the same inversion.
            Dim moveStep As Short = -22
            Select Case e.KeyCode
                Case Keys.NumPad4
                    GMapControl1.Offset(-moveStep, 0)
                    UpdateMAP()
                Case Keys.NumPad6
                    GMapControl1.Offset(moveStep, 0)
                    UpdateMAP()

                Case Keys.NumPad8
                    GMapControl1.Offset(0, -moveStep)
                    UpdateMAP()

                Case Keys.NumPad2
                    GMapControl1.Offset(0, moveStep)
                    UpdateMAP()
                Case Keys.NumPad7
                    ' Diagonal keys combine one horizontal and one vertical 22-unit offset, e.g.
                    ' NumPad7 applies Offset(22, 0) then Offset(0, 22) before a single redraw.
                    GMapControl1.Offset(-moveStep, 0)
                    GMapControl1.Offset(0, -moveStep)
                    UpdateMAP()
                Case Keys.NumPad9
                    GMapControl1.Offset(moveStep, 0)
                    GMapControl1.Offset(0, -moveStep)
                    UpdateMAP()

                Case Keys.NumPad1
                    GMapControl1.Offset(-moveStep, 0)
                    GMapControl1.Offset(0, moveStep)
                    UpdateMAP()
                Case Keys.NumPad3
                    GMapControl1.Offset(moveStep, 0)
                    GMapControl1.Offset(0, moveStep)
                    UpdateMAP()
            End Select
        End If
    End Sub

    Private Sub PublicGP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If GMapControl1.Focused = True Then
            Select Case e.KeyChar
                Case "+"c
                    ' Both bounds are checked first because setting a TrackBar's Value outside
                    ' Minimum..Maximum throws.
                    If TrackBarZoom.Maximum > TrackBarZoom.Value Then
                        TrackBarZoom.Value += 1
                    End If
                Case "-"c
                    If TrackBarZoom.Minimum < TrackBarZoom.Value Then
                        TrackBarZoom.Value -= 1
                    End If

                Case "*"c
                    ' The asterisk and slash keys rotate the map bearing one unit at a time, and 5
                    ' resets the rotation to zero.
                    GMapControl1.Bearing -= 1

                Case "/"c
                    GMapControl1.Bearing += 1

                Case "5"c
                    GMapControl1.Bearing = 0

            End Select
        End If
    End Sub

    Private Sub PublicGP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.AppStarting
        ' The form stays hidden while the splash screen's progress bar steps through 20, 40, 60,
        ' 80 and 100 as each stage completes.
        Me.Visible = False

        Dim frmSplash As New SplashScreen1
        frmSplash.Show()
        frmSplash.pbMain.Value = 20
        AddToStatus("loading...")

        ' Initialize sql connection
        connMySQL = New MySqlConnection(modServerMySQL.conn)
        connSQLite = New SQLiteConnection(modServerSQLite.conn)

        GMaps.Instance.GoogleMapsAPIKey = modServerMySQL.key

        routes = New GMapOverlay(GMapControl1, "routes")
        GMapControl1.Overlays.Add(routes)

        markers = New GMapOverlay(GMapControl1, "markers")
        GMapControl1.Overlays.Add(markers)

        objects = New GMapOverlay(GMapControl1, "objects")
        GMapControl1.Overlays.Add(objects)

        currentRoute = New GMapOverlay(GMapControl1, "currentRoute")
        GMapControl1.Overlays.Add(currentRoute)

        polygons = New GMapOverlay(GMapControl1, "polygons")
        GMapControl1.Overlays.Add(polygons)

        ' events
        AddHandler routes.Markers.CollectionChanged, AddressOf Markers_CollectionChanged
        AddHandler markers.Markers.CollectionChanged, AddressOf Markers_CollectionChanged
        AddHandler currentRoute.Markers.CollectionChanged, AddressOf Markers_CollectionChanged
        AddHandler routes.Routes.CollectionChanged, AddressOf Routes_CollectionChanged
        AddHandler currentRoute.Routes.CollectionChanged, AddressOf Routes_CollectionChanged

        frmSplash.pbMain.Value = 40

        ' Both markers start at the map's current position.
        currentMarker = New GMapMarkerGoogleRed(GMapControl1.Position)
        centralMarker = New GMapMarkerCross(GMapControl1.Position)

        GMapControl1.DragButton = System.Windows.Forms.MouseButtons.Left
        panelMenu.Expand = False
        panelStats.Expand = False

        mnuCacheRouting.Checked = GMaps.Instance.UseRouteCache
        mnuCacheGeocoding.Checked = GMaps.Instance.UseGeocoderCache

        tGPSupdate = New System.Windows.Forms.Timer
        ' 30000 ms is a 30-second interval; the timer is created stopped and is not started here.
        tGPSupdate.Interval = 30000
        AddHandler tGPSupdate.Tick, AddressOf tGPSupdate_Tick

        cboDeviceType.DataSource = [Enum].GetValues(GetType(TrackerType))
        ' The device type list is filled and set to Vehicle before LoadSettings runs.
        cboDeviceType.SelectedItem = TrackerType.Vehicle
        LoadSettings()
        PeriodSetToday()
        frmSplash.pbMain.Value = 60
        LoadGroups()
        frmSplash.pbMain.Value = 80

        LoadPOI()

        POIupdate()

        frmSplash.pbMain.Value = 100
        LoadConnectionRequests()

        AddToStatus("ready!")

        frmSplash.Close()
        Me.Visible = True
        Activate()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AddToStatus(ByVal status As String)
        ToolStripStatus.Text = status
        ' Update forces the status strip to repaint at once, because Load runs on the UI thread
        ' and would otherwise not redraw until it returns.
        StatusStrip1.Update()
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ' Undoes the SizeChanged handling: the window is put back in the taskbar and restored from
        ' minimised.
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub

    Private Sub PublicGP_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' A minimised window leaves the taskbar, so the tray icon's double-click is the way back;
        ' a maximised window keeps its current taskbar setting.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.ShowInTaskbar = False
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Me.ShowInTaskbar = True
        End If
    End Sub

    Private Sub cboGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroups.SelectedIndexChanged
        ' The connection list is reloaded from the group's displayed text each time the selection
        ' changes.
        LoadConnections(cboGroups.Text)
    End Sub
End Class
