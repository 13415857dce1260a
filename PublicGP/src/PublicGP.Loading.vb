' Loads the form's state from a MySQL database and from local settings, builds the contact and
' point-of-interest panels, and keeps map-related controls in step with the GMap control. Each
' loader opens the shared connMySQL, reads through a data reader and closes the connection in its
' Finally block, so each call expects the connection closed on entry and the loaders run one after
' another. LoadSettingsWeb stores the working type that LoadConnections later uses to choose
' whether a contact's newest log time comes from MySQL or from a local SQLite log. The map event
' handlers mirror zoom and position into the zoom trackbar, the central marker and the coordinate
' text boxes.
Imports System.Globalization
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports GMap.NET.WindowsForms.Markers

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

    'Course of script
    ''' <summary>
    ''' Web settings load first, then local ones, so local map type and mode take the last word on
    ''' those controls.
    ''' </summary>
    Private Sub LoadSettings()
        AddToStatus("load settings...")
        LoadSettingsWeb()
        LoadSettingsLocal()
        ' The receive checkbox is taken from the settings object after both loaders have run,
        ' independent of what the database returned.
        chkCommandReceive.Checked = PGPsettings.AutomaticReceiving
        AddToStatus("settings load complete!")
    End Sub
    ''' <summary>
    ''' Runs two queries, each in its own Try, so a failure in the user query still lets the
    ''' settings query run. With boolFullRefresh False, the map position and zoom are left alone and
    ''' only the tracking choice, update timer and keep-position flag are refreshed.
    ''' </summary>
    Private Sub LoadSettingsWeb(Optional ByVal boolFullRefresh As Boolean = True)
        Try
            ' Built with empty arguments and used only to encrypt the entered password, so the
            ' WHERE clause compares it against the Password column in encrypted form.
            Dim licMainOld As New Licensing("", "")
            Dim cmdLoadUser As New MySqlCommand("SELECT ID,FirstName,LastName,AccountID,License,WorkingType,ServerIP,ServerPort,LocalPort FROM GPSusers WHERE UserName=@UserName AND Password=@Password AND Active=True", connMySQL)
            cmdLoadUser.Parameters.AddWithValue("@UserName", PGPsettings.UserName)
            cmdLoadUser.Parameters.AddWithValue("@Password", licMainOld.Encrypt(PGPsettings.Password))
            Dim readerLoadUser As MySqlDataReader
            connMySQL.Open()
            readerLoadUser = cmdLoadUser.ExecuteReader
            ' When no active user matches, the status labels, working type, endpoint and command
            ' panel are left as they were.
            If readerLoadUser.HasRows Then
                readerLoadUser.Read() 'get ID
                ToolStripStatusUser.Text = "User: " & readerLoadUser.GetValue(1).ToString & " " & readerLoadUser.GetValue(2).ToString
                ' eWorkingType is read later by LoadConnections to pick between the MySQL and
                ' SQLite sources for each contact's last update time.
                eWorkingType = CInt(readerLoadUser.GetValue(5)) 'working types of the application
                Try
                    ' A bad IP or port is reported in the GPRS info box and does not stop the
                    ' license read that follows; on failure both serverIPendpoint and iLocalPort
                    ' keep their previous values.
                    serverIPendpoint = New Net.IPEndPoint(Net.IPAddress.Parse(readerLoadUser.GetValue(6)), readerLoadUser.GetValue(7))
                    iLocalPort = readerLoadUser.GetValue(8)
                Catch ex As Exception
                    AddToGPRSinfo("Error: IP address and port is not correct!" & vbCrLf & "Check your settings.")
                End Try
                ' A second Licensing keyed by the user ID and AccountID decrypts the License
                ' column into a date for the status bar. If decryption or CDate fails, the outer
                ' Catch logs it and the AccountID check below is skipped.
                Dim licMainNew As New Licensing(CStr(readerLoadUser.GetValue(0)), CStr(readerLoadUser.GetValue(3)))
                ToolStripStatusLicense.Text = CStr(CDate(licMainNew.Decrypt(CStr(readerLoadUser.GetValue(4)))))
                licMainNew = Nothing
                ' Accounts whose AccountID is not 1 lose the command panel; LoadConnections tests
                ' the same value of 1 on each contact.
                If readerLoadUser.GetValue(3) <> 1 Then
                    XPanderPanelCMD.Visible = False
                End If
            End If
            licMainOld = Nothing
            cmdLoadUser.Dispose()
            readerLoadUser.Close()
        Catch ex As Exception
            ExLogger("PublicGP_LoadSettingsWeb", Err, ex)
        Finally
            connMySQL.Close()
        End Try
        Try
            ' Keyed by PGPsettings.ID, not by the ID column just read from GPSusers.
            Dim cmdLoadSettings As New MySqlCommand("SELECT MapView,TrackingType,MapStartAddress,MapStartZoom,MapHeight,UpdateTimer,KeepPositionZ FROM GPSsettings WHERE UserID=" & PGPsettings.ID, connMySQL)
            Dim readerLoadSettings As MySqlDataReader
            Dim point As GMap.NET.PointLatLng
            connMySQL.Open()
            readerLoadSettings = cmdLoadSettings.ExecuteReader
            If readerLoadSettings.HasRows Then
                readerLoadSettings.Read()
                ' Only a full refresh moves the map, so periodic reloads do not jump the view away
                ' from where the user has panned.
                If boolFullRefresh Then
                    ' The status starts at Unknown so a geocoder that never sets it is not read as
                    ' G_GEO_SUCCESS.
                    Dim status As GeoCoderStatusCode = GeoCoderStatusCode.Unknown
                    Try
                        ' MapStartAddress goes to the geocoder first. A non-success status leaves
                        ' the position unchanged with no fallback; only an exception falls through
                        ' to reading the text as "lat,lng".
                        point = GMap.NET.Singleton(Of GMaps).Instance.GetLatLngFromGeocoder(readerLoadSettings.GetValue(2).ToString, status)
                        If status = GeoCoderStatusCode.G_GEO_SUCCESS Then
                            GMapControl1.Position = point
                        End If
                    Catch ex As Exception
                        Try
                            ' Fallback parse with the invariant culture, e.g. "45.81,15.98" gives
                            ' Lat 45.81 and Lng 15.98. Fewer than two parts or unparsable numbers
                            ' are silently ignored and the position stays as it was.
                            Dim llArray As String() = readerLoadSettings.GetValue(2).ToString.Split(",")
                            point.Lat = Double.Parse(llArray(0), CultureInfo.InvariantCulture)
                            point.Lng = Double.Parse(llArray(1), CultureInfo.InvariantCulture)
                            GMapControl1.Position = point
                        Catch ex1 As Exception
                        End Try
                    End Try
                    ' The trackbar is set after the map zoom so both show the same level; its
                    ' range comes from GMapControl1_OnMapTypeChanged, and a value outside it
                    ' throws to the outer Catch, skipping the remaining settings.
                    GMapControl1.Zoom = CDbl(readerLoadSettings.GetValue(3))
                    TrackBarZoom.Value = GMapControl1.Zoom
                End If
                cboMarPolChoice.SelectedIndex = readerLoadSettings.GetValue(1)
                ' UpdateTimer is stored in seconds and the timer takes milliseconds, e.g. 30
                ' becomes 30000. A stored 0 makes the timer reject the interval, which lands in
                ' the Catch and leaves boolMapKeepPosZ unset.
                tGPSupdate.Interval = readerLoadSettings.GetValue(5) * 1000
                boolMapKeepPosZ = readerLoadSettings.GetValue(6)
            End If
            cmdLoadSettings.Dispose()
            readerLoadSettings.Close()
        Catch ex As Exception
            ExLogger("PublicGP_LoadSettingsWeb2", Err, ex)
        Finally
            connMySQL.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads only the local settings object, with no database access, so it cannot fail on a lost
    ''' connection.
    ''' </summary>
    Private Sub LoadSettingsLocal()
        cboMapType.SelectedIndex = PGPsettings.MapType
        cboMapMode.SelectedIndex = PGPsettings.MapMode
        ' The MapMode index is cast straight to AccessMode, so the order of cboMapMode's items
        ' must match that enum's order.
        GMap.NET.GMaps.Instance.Mode = CType(PGPsettings.MapMode, GMap.NET.AccessMode)
        mnuViewCentralMarker.Checked = PGPsettings.ViewCentralMarker
        mnuMainMenuPanel.Checked = PGPsettings.ViewMenuPanel
        mnuStatsPanel.Checked = PGPsettings.ViewStatsPanel
        ' Index 0 is treated as the no-cache mode; every other mode checks the cache menu item.
        If cboMapMode.SelectedIndex = 0 Then
            mnuCache.Checked = False
        Else
            mnuCache.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the group list with "Full list" at index 0, which LoadConnections reads as no group
    ''' filter. Group names are the only values kept; StatusID is read but unused here.
    ''' </summary>
    Private Sub LoadGroups()
        Dim cmdLoadGroups As New MySqlCommand("SELECT Name,StatusID FROM GPSgroups WHERE UserID=" & PGPsettings.ID, connMySQL)
        Dim readerLoadGroups As MySqlDataReader
        Try
            connMySQL.Open()
            readerLoadGroups = cmdLoadGroups.ExecuteReader
            cboGroups.Items.Clear()
            cboGroups.Items.Add("Full list")
            If readerLoadGroups.HasRows Then
                While readerLoadGroups.Read
                    cboGroups.Items.Add(readerLoadGroups.GetValue(0).ToString)
                End While
            End If
            cmdLoadGroups.Dispose()
            readerLoadGroups.Close()
        Catch ex As Exception
            ExLogger("PublicGP_LoadGroups", Err, ex)
        Finally
            connMySQL.Close()
        End Try
        cboGroups.SelectedIndex = 0
    End Sub
    Private Sub LoadConnections(ByVal groupName As String)
        Dim dtContactLastUpdate As DateTime
        AddToStatus("load connections...")
        Dim cmd As MySqlCommand
        Dim sql As String
        If cboGroups.SelectedIndex = 0 Then
            ' Lists every accepted, active connection of the current user. The LEFT OUTER JOIN
            ' keeps contacts that have no log rows, giving them a null MAX date.
            sql = "SELECT GPSusers.ID, GPSusers.DisplayName, GPSusers.StatusID, " _
                & "GPSusers.AccountID, MAX(GPSlog.DateAndTime) AS Expr1, GPSconnections.LineColor, GPSusers.FirstName, " _
                & "GPSusers.LastName, GPSusers.Phone, GPSusers.Email, GPSusers.DeviceType " _
                & "FROM GPSconnections INNER JOIN GPSusers ON GPSconnections.ConnectionID = GPSusers.ID " _
                & "LEFT OUTER JOIN GPSlog ON GPSconnections.ConnectionID = GPSlog.UserID " _
                & "WHERE (GPSconnections.UserID = " & PGPsettings.ID & ") AND (GPSconnections.StatusID = 1) AND (GPSconnections.Active = 1) AND (GPSusers.Active = 1) " _
                & "GROUP BY GPSusers.ID"
        Else
            ' Same columns as the full list, narrowed through GPSgroups to connections whose
            ' GroupID belongs to the named group of this user.
            sql = "SELECT GPSusers.ID, GPSusers.DisplayName, GPSusers.StatusID, " _
                & "GPSusers.AccountID, MAX(GPSlog.DateAndTime), GPSconnections.LineColor, GPSusers.FirstName, " _
                & "GPSusers.LastName, GPSusers.Phone, GPSusers.Email, GPSusers.DeviceType " _
                & "FROM GPSgroups INNER JOIN GPSconnections ON GPSgroups.UserID = GPSconnections.UserID AND GPSgroups.ID = GPSconnections.GroupID " _
                & "INNER JOIN GPSusers ON GPSconnections.ConnectionID = GPSusers.ID " _
                & "LEFT OUTER JOIN GPSlog ON GPSconnections.ConnectionID = GPSlog.UserID " _
                & "WHERE (GPSconnections.UserID = " & PGPsettings.ID & ") AND (GPSgroups.UserID = " & PGPsettings.ID & ") AND (GPSconnections.StatusID = 1) AND (GPSgroups.Name = @GroupName) AND (GPSconnections.Active = 1) AND (GPSusers.Active = 1) " _
                & "GROUP BY GPSusers.ID"
        End If
        cmd = New MySqlCommand(sql, connMySQL)
        cmd.Parameters.AddWithValue("@GroupName", groupName)
        Dim rdr As MySqlDataReader
        Try
            connMySQL.Open()
            rdr = cmd.ExecuteReader
            ' The panel is hidden while rows are rebuilt and shown again at the end. With no rows,
            ' the old panel content and combo items are left in place.
            If rdr.HasRows Then
                panConnections.Visible = False
                panConnections.Controls.Clear()
                cboCmdContacts.Items.Clear()
                ' Item 0 with ID 0 stands for all selected contacts and sits ahead of the
                ' per-contact items added in the loop.
                cboCmdContacts.Items.Add(New MyComboItem(0, "* All selected *"))
                While rdr.Read
                    Dim myCtrl As New Connection
                    AddHandler myCtrl.ConnectionDoubleClick, AddressOf myCtrl_ConnectionDoubleClick
                    AddHandler myCtrl.ConnectionSelectionChanged, AddressOf myCtrl_ConnectionSelectionChanged
                    With myCtrl
                        ' Rows are stacked 39 pixels apart by the count already in the panel, so
                        ' the third contact lands at y = 78.
                        .Location = New System.Drawing.Point(0, panConnections.Controls.Count * 39)
                        .cID = rdr.GetValue(0)
                        Try
                            .ImageLocation = weburl & "/icons/custom/" & .cID & ".png"
                        Catch ex As Exception
                            .ImageLocation = weburl & "/icons/red-dot.png"
                        End Try
                        .UserName = rdr.GetValue(1).ToString
                        .UserInfo = rdr.GetValue(6) & " " & rdr.GetValue(7) & vbCrLf & rdr.GetValue(8) & vbCrLf & rdr.GetValue(9)
                        ' LineColor is read as an HTML color string such as "#FF0000".
                        .Color = Drawing.ColorTranslator.FromHtml(rdr.GetValue(5))
                        .DeviceType = rdr.GetValue(10)
                        'get last date of the state
                        Select Case eWorkingType
                            Case WorkingType.Client
                                Try
                                    dtContactLastUpdate = CDate(rdr.GetValue(4))
                                Catch ex As Exception
                                    dtContactLastUpdate = Nothing
                                End Try
                            Case WorkingType.Server
                                Dim cmdLoadF As New SQLiteCommand("SELECT MAX(DateAndTime) AS Expr1 FROM GPSlog WHERE UserID=" & .cID, connSQLite)
                                Try
                                    connSQLite.Open()
                                    dtContactLastUpdate = CDate(cmdLoadF.ExecuteScalar)
                                Catch ex As Exception
                                    dtContactLastUpdate = Nothing
                                Finally
                                    connSQLite.Close()
                                End Try
                        End Select
                        ' Contacts with AccountID 1 honour their stored StatusID: OFFline disables
                        ' the row, ONline goes through the time check, and any other status leaves
                        ' Status and Enabled at the control's defaults.
                        If rdr.GetValue(3) = 1 Then
                            Dim eStatusNew As Connection.eStatus = rdr.GetValue(2)
                            If eStatusNew = Connection.eStatus.OFFline Then
                                .Status = Connection.eStatus.OFFline
                                .Enabled = False
                            ElseIf eStatusNew = Connection.eStatus.ONline Then
                                ' Comparing with Nothing tests for a time later than
                                ' DateTime.MinValue, i.e. that a log time was found. The time is
                                ' treated as UTC: a gap of 11 h 59 min gives online and selected,
                                ' 12 h gives offline.
                                If dtContactLastUpdate > Nothing Then
                                    Try
                                        Dim tsTimeSpan As TimeSpan = DateTime.UtcNow.Subtract(dtContactLastUpdate)
                                        If tsTimeSpan.Days = 0 And tsTimeSpan.Hours < 12 Then
                                            .Status = Connection.eStatus.ONline
                                            .Selected = True
                                        Else
                                            .Status = Connection.eStatus.OFFline
                                        End If
                                        .StatusInfo = dtContactLastUpdate.ToLocalTime.ToString
                                    Catch ex As Exception
                                        .Status = Connection.eStatus.OFFline
                                    End Try
                                Else
                                    .Status = Connection.eStatus.OFFline
                                End If
                                .Enabled = True
                            End If
                        Else
                            ' Contacts with other accounts skip the stored status and use only the
                            ' 12-hour rule; these rows are always enabled.
                            If dtContactLastUpdate > Nothing Then
                                Try
                                    Dim tsTimeSpan As TimeSpan = DateTime.UtcNow.Subtract(dtContactLastUpdate)
                                    If tsTimeSpan.Days = 0 And tsTimeSpan.Hours < 12 Then
                                        .Status = Connection.eStatus.ONline
                                        .Selected = True
                                    Else
                                        .Status = Connection.eStatus.OFFline
                                    End If
                                    .StatusInfo = dtContactLastUpdate.ToLocalTime.ToString
                                Catch ex As Exception
                                    .Status = Connection.eStatus.OFFline
                                End Try
                            Else
                                .Status = Connection.eStatus.OFFline
                            End If
                            .Enabled = True
                        End If
                    End With
                    Me.panConnections.Controls.Add(myCtrl)
                    ' Each contact gets a combo item carrying its ID, in the same order as the
                    ' panel rows.
                    cboCmdContacts.Items.Add(New MyComboItem(rdr.GetValue(0), rdr.GetValue(1).ToString))
                End While
            End If
            cmd.Dispose()
            rdr.Close()
        Catch ex As Exception
            ExLogger("PublicGP_LoadConnections", Err, ex)
        Finally
            connMySQL.Close()
        End Try
        ' Shown again even when the query failed, so the panel never stays hidden.
        panConnections.Visible = True
        If cboCmdContacts.Items.Count > 0 Then
            cboCmdContacts.SelectedIndex = 0
        End If
        AddToStatus("connections load complete!")
    End Sub
    ''' <summary>
    ''' Rebuilds the points-of-interest panel the same way as the contacts, with rows 39 pixels
    ''' apart. Active points start selected and inactive ones do not. With no rows, the old panel
    ''' content is kept.
    ''' </summary>
    Private Sub LoadPOI()
        AddToStatus("load poi...")
        Dim sqlStr As String = "SELECT ID,Name,Pos_Lat,Pos_Lng,Active FROM GPSpoi WHERE UserID = " & PGPsettings.ID
        Dim cmd As New MySqlCommand(sqlStr, connMySQL)
        Dim rdr As MySqlDataReader
        Try
            connMySQL.Open()
            rdr = cmd.ExecuteReader
            If rdr.HasRows Then
                panPOI.Visible = False
                panPOI.Controls.Clear()
                While rdr.Read
                    Dim myPOI As New PointOfInteres
                    AddHandler myPOI.PoiDoubleClick, AddressOf myPOI_PoiDoubleClick
                    With myPOI
                        .Location = New Drawing.Point(0, panPOI.Controls.Count * 39)
                        .cID = rdr.GetValue(0)
                        If rdr.GetValue(4) Then
                            .Active = True
                            .Selected = True
                        Else
                            .Active = False
                        End If
                        Try
                            .ImageLocation = weburl & "/poi/custom/" & .cID & ".png"
                        Catch ex As Exception
                            .ImageLocation = weburl & "/poi/poi.png"
                        End Try
                        .PoiName = rdr.GetValue(1).ToString
                        ' Latitude and longitude are copied from the row as stored, with no range
                        ' check.
                        .Latitude = rdr.GetValue(2)
                        .Longitude = rdr.GetValue(3)
                    End With
                    Me.panPOI.Controls.Add(myPOI)
                End While
            End If
            cmd.Dispose()
            rdr.Close()
        Catch ex As Exception
            ExLogger("PublicGP_LoadPOI", Err, ex)
        Finally
            connMySQL.Close()
        End Try
        panPOI.Visible = True
        AddToStatus("poi load complete!")
    End Sub
    ''' <summary>
    ''' Counts pending requests, which are rows naming the current user as ConnectionID with Active
    ''' 0. The RIGHT OUTER JOIN keeps connections whose requesting user row is missing, so they
    ''' still count.
    ''' </summary>
    Private Sub LoadConnectionRequests()
        Dim sqlStr As String = "SELECT COUNT(GPSconnections.UserID) AS NoOfInvs " _
                            & "FROM GPSusers RIGHT OUTER JOIN GPSconnections ON GPSusers.ID = GPSconnections.UserID " _
                            & "WHERE (GPSconnections.ConnectionID = " & PGPsettings.ID & ") AND (GPSconnections.Active = 0)"
        Dim cmd As New MySqlCommand(sqlStr, connMySQL)
        Dim iNoOfInvs As Integer
        Try
            connMySQL.Open()
            iNoOfInvs = cmd.ExecuteScalar
            ' A count of 3 shows the status icon with the tooltip "You have 3 new connection
            ' request(s)!"; zero hides it.
            If iNoOfInvs > 0 Then
                ToolStripStatusNewConnReq.Visible = True
                ToolStripStatusNewConnReq.ToolTipText = "You have " & iNoOfInvs & " new connection request(s)!"
            Else
                ToolStripStatusNewConnReq.Visible = False
            End If
            cmd.Dispose()
        Catch ex As Exception
            ExLogger("PublicGP_LoadConnectionRequests", Err, ex)
        Finally
            connMySQL.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the marker total across the markers, routes and currentRoute overlays; the integer sum
    ''' is converted to text on assignment.
    ''' </summary>
    Private Sub Markers_CollectionChanged(ByVal sender As Object, ByVal e As GMap.NET.ObjectModel.NotifyCollectionChangedEventArgs)
        ToolStripStatusMarkers.Text = markers.Markers.Count + routes.Markers.Count + currentRoute.Markers.Count
    End Sub
    Private Sub Routes_CollectionChanged(ByVal sender As Object, ByVal e As GMap.NET.ObjectModel.NotifyCollectionChangedEventArgs)
        ' Route total across the currentRoute and routes overlays, refreshed on each collection
        ' change.
        ToolStripStatusRoutes.Text = currentRoute.Routes.Count + routes.Routes.Count
    End Sub
    '-----------Map
    Private Sub GMapControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GMapControl1.MouseDown
        ' Only the right button acts, preparing the context menu; left-button dragging is left to
        ' the map control.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click moves the current marker to the clicked map point. Its Tag takes the
            ' position of the marker clicked on, if any (not the cross), which the right-click
            ' menu's remove and position items read.
            currentMarker.Position = GMapControl1.FromLocalToLatLng(e.X, e.Y)
            currentMarker.Tag = Nothing
            For Each overlay As GMapOverlay In GMapControl1.Overlays
                For Each mMark As GMapMarker In overlay.Markers
                    ' The hit box is the marker's rectangle grown 4 pixels on every side, so a
                    ' 16×16 marker is hit anywhere in 24×24. When markers overlap, the last one in
                    ' overlay order sets Tag.
                    Dim area As New Rectangle(mMark.LocalPosition, mMark.Size)
                    area.Inflate(4, 4)
                    If mMark IsNot centralMarker AndAlso area.Contains(e.Location) Then currentMarker.Tag = mMark.Position
                Next
            Next
        End If
    End Sub
    Private Sub GMapControl1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GMapControl1.MouseEnter
        ' Taking focus on mouse enter lets wheel events reach the map without a prior click.
        GMapControl1.Focus()
    End Sub
    Private Sub GMapControl1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GMapControl1.MouseWheel
        ' Keeps the trackbar in step after wheel zooming, rounding the zoom to an integer.
        TrackBarZoom.Value = CInt(GMapControl1.Zoom)
    End Sub
    Private Sub GMapControl1_OnCurrentPositionChanged(ByVal point As GMap.NET.PointLatLng) Handles GMapControl1.OnCurrentPositionChanged
        ' The central marker follows the map centre. The invariant culture writes a dot as the
        ' decimal separator whatever the system locale.
        centralMarker.Position = point
        txtCurrLat.Text = point.Lat.ToString(CultureInfo.InvariantCulture)
        txtCurrLon.Text = point.Lng.ToString(CultureInfo.InvariantCulture)
    End Sub
    Private Sub GMapControl1_OnMapTypeChanged(ByVal type As GMap.NET.MapType) Handles GMapControl1.OnMapTypeChanged
        ' Each map type has its own zoom limits, so the trackbar range is reset whenever the type
        ' changes.
        TrackBarZoom.Minimum = GMapControl1.MinZoom
        TrackBarZoom.Maximum = GMapControl1.MaxZoom
    End Sub
    Private Sub GMapControl1_OnMapZoomChanged() Handles GMapControl1.OnMapZoomChanged
        ' Zoom changes update the trackbar and put the central marker back on the map centre.
        TrackBarZoom.Value = CInt(GMapControl1.Zoom)
        centralMarker.Position = GMapControl1.Position
    End Sub
End Class
