Imports System.Data.SqlClient
Imports System.Net
Imports System.IO
Imports MySql.Data.MySqlClient
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports GMap.NET.WindowsForms.Markers

Imports System.Globalization

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

#Region "Go to"
    Private Sub btnGotoFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGotoFind.Click
        If rbGotoPoint.Checked = True Then
            Try
                Dim dLat As Double
                Dim dLng As Double
                ' A comma is turned into a dot before parsing with the invariant culture, so
                ' "48,85" and "48.85" both give 48.85; text with a thousands separator, such as
                ' "1,234.5", becomes "1.234.5" and fails to parse.
                dLat = Double.Parse(txtGotoLat.Text.Replace(",", "."), CultureInfo.InvariantCulture)
                dLng = Double.Parse(txtGotoLng.Text.Replace(",", "."), CultureInfo.InvariantCulture)
                ' Any parse failure skips this line, so the map stays where it was and the
                ' exception is only logged.
                GMapControl1.Position = New GMap.NET.PointLatLng(dLat, dLng) 'move map
            Catch ex As Exception
                ExLogger("PublicGP_btnGotoFind_Click", Err, ex)
            End Try

        Else
            Try
                ' The place branch asks the map control to geocode the free text and move the map;
                ' the returned status code, not an exception, reports a place that could not be
                ' found.
                Dim status As GeoCoderStatusCode = GMapControl1.SetCurrentPositionByKeywords(txtGotoPlace.Text)
                If status <> GeoCoderStatusCode.G_GEO_SUCCESS Then
                    MessageBox.Show("Can't find: '" + txtGotoPlace.Text + "', reason: " + status.ToString(), "Goto request", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Catch ex As Exception
                ExLogger("PublicGP_btnGotoFind_Click2", Err, ex)
            End Try

        End If
    End Sub

    Private Sub txtGotoPlace_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGotoPlace.KeyDown
        ' Enter runs the same geocoding as the place branch of btnGotoFind_Click, whatever the
        ' radio buttons show, and without that method's exception handling.
        If e.KeyCode = Keys.Enter Then

            Dim status As GeoCoderStatusCode = GMapControl1.SetCurrentPositionByKeywords(txtGotoPlace.Text)
            If status <> GeoCoderStatusCode.G_GEO_SUCCESS Then
                MessageBox.Show("Can't find: '" + txtGotoPlace.Text + "', reason: " + status.ToString(), "Goto request", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End If
    End Sub

    Private Sub rbGotoPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGotoPoint.Click
        ' Focus goes to the field that btnGotoFind_Click will read for the chosen mode.
        txtGotoLat.Focus()
    End Sub

    Private Sub rbGotoPlace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGotoPlace.Click
        txtGotoPlace.Focus()
    End Sub

    Private Sub txtGotoLat_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtGotoLat.MouseClick
        ' Clicking a coordinate box selects point mode, so btnGotoFind_Click reads the latitude
        ' and longitude fields.
        rbGotoPoint.Checked = True
    End Sub

    Private Sub txtGotoLng_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtGotoLng.MouseClick
        rbGotoPoint.Checked = True
    End Sub

    Private Sub txtGotoPlace_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtGotoPlace.MouseClick
        ' Clicking the place box selects place mode, so btnGotoFind_Click geocodes its text.
        rbGotoPlace.Checked = True
    End Sub

#End Region

#Region "Double click on status"
    ''' <summary>
    ''' The editor is modal, so the reloads below run only after it closes and show any groups or
    ''' requests changed in it.
    ''' </summary>
    Private Sub ToolStripStatusNewConnReq_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusNewConnReq.DoubleClick, mnuContactsEditor.Click
        Dim frmConn As New ContactsEditor
        frmConn.ShowDialog()
        LoadGroups()
        LoadConnectionRequests()
    End Sub
#End Region

#Region "Close pane, reset Menu"
    Private Sub panelMenu_CloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panelMenu.CloseClick
        panelMenu.Hide()
        mnuMainMenuPanel.Checked = False
    End Sub

    Private Sub panelMenu_ExpandClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panelMenu.ExpandClick
        ' The menu panel toggles between 260 pixels wide when expanded and 27 pixels, a strip just
        ' wide enough to expand it again.
        If panelMenu.Expand = True Then
            panelMenu.Width = 260
        Else
            panelMenu.Width = 27
        End If

    End Sub

    Private Sub panelStats_CloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panelStats.CloseClick
        panelStats.Hide()
        mnuStatsPanel.Checked = False
    End Sub
    Private Sub panelStats_ExpandClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panelStats.ExpandClick
        ' The stats panel toggles between 180 pixels high and a 20 pixel header strip.
        If panelStats.Expand = True Then
            panelStats.Height = 180
        Else
            panelStats.Height = 20
        End If
    End Sub

#End Region

#Region "Check for updates"
    Private Sub CheckForUpdates()
        Try
            Dim client As New WebClient()

            ' The whole response is read as one version text; the trimmed text must parse as a
            ' System.Version, or the constructor below throws and the catch logs it and posts a
            ' status message.
            Dim reader As StreamReader = New StreamReader(client.OpenRead("http://updates.example/updates/publicgp/version.dat"))
            Dim SWversion As String = reader.ReadToEnd
            reader.Close()
            If SWversion.Length > 0 Then
                ' The updater is fetched only when the remote version is strictly newer than the
                ' running assembly, so an equal version does nothing.
                If New Version(SWversion.Trim) > My.Application.Info.Version Then
                    ' The old updater is removed before the download writes a new file at the same
                    ' path.
                    File.Delete(Application.StartupPath + "\AutoUpdate.exe")
                    client.DownloadFile("http://updates.example/updates/publicgp/AutoUpdate.exe", Application.StartupPath + "\AutoUpdate.exe")
                    ' Shell starts the updater without waiting for it, so this method returns
                    ' while the updater runs.
                    Shell(Application.StartupPath + "\AutoUpdate.exe", AppWinStyle.NormalFocus)
                End If
            End If
        Catch ex As Exception
            ExLogger("PublicGP_CheckForUpdates", Err, ex)
            AddToStatus("Error in AutoUpdate.")
        End Try
    End Sub
#End Region

    Private Sub myCtrl_ConnectionDoubleClick(ByVal id As Integer)
        ' The connection becomes active first, then the map centres on the first marker tagged
        ' with its ID; with no such marker the map does not move.
        SetActiveConnection(id)
        For Each mMark As GMapMarker In markers.Markers
            If mMark.Tag = id Then
                GMapControl1.Position = mMark.Position
                Exit For
            End If
        Next
    End Sub

    Private Sub myCtrl_ConnectionSelectionChanged(ByVal id As Integer, ByVal bState As Boolean)
        ' Only deselection does anything; selecting a connection leaves the layers as they are.
        If bState = False Then
            'remove marker and route
            For Each mRoute As GMapRoute In routes.Routes
                If mRoute.Tag = id Then
                    ' Leaving the loop right after Remove avoids enumerating a collection that has
                    ' just been changed, and it also means only the first route tagged with this
                    ' ID is removed.
                    routes.Routes.Remove(mRoute)
                    Exit For
                End If
            Next
            For Each mMark As GMapMarker In markers.Markers
                If mMark.Tag = id Then
                    markers.Markers.Remove(mMark)
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub POIupdate()
        ' The objects layer is emptied and rebuilt from scratch, so POIs that were deselected
        ' disappear on each call.
        objects.Markers.Clear()

        'Add markers
        For Each mPoi As PointOfInteres In Me.panPOI.Controls
            If mPoi.Selected = True Then
                'Add POI marker
                Try
                    Dim mLatLong As PointLatLng = New PointLatLng(Convert.ToDouble(mPoi.Latitude), Convert.ToDouble(mPoi.Longitude))
                    Dim objMarker As New GMapMarker_Central(mLatLong, mPoi.pboImage.Image)
                    ' The POI ID goes in Tag, which myPOI_PoiDoubleClick matches on; the area
                    ' circle gets no Tag, so double-click lookups find only the point marker.
                    objMarker.Tag = mPoi.cID
                    objMarker.ToolTipText = mPoi.PoiName & vbNewLine & vbNewLine & "N:" & mPoi.Latitude.ToString & vbNewLine & "E:" & mPoi.Longitude.ToString

                    'Add POI Area
                    If mnuPoiMarkArea.Checked = True Then
                        ' A non-numeric radius is reset to 500 in the menu box itself, so the
                        ' corrected value is also used for later POIs and calls.
                        If Not IsNumeric(mnuPoiAreaDistance.Text) Then mnuPoiAreaDistance.Text = "500"
                        Dim gpPoint As PointLatLng = New PointLatLng(Convert.ToDouble(mPoi.Latitude), Convert.ToDouble(mPoi.Longitude))
                        ' The circle is added before its POI marker, so it comes before that
                        ' marker in the layer's list.
                        Dim objMarkerArea As New GMapMarkerCircle(gpPoint, mnuPoiAreaDistance.Text, GMapControl1, Brushes.Black, 1, mnuPoiFillArea.Checked)
                        objects.Markers.Add(objMarkerArea)
                        objMarkerArea = Nothing
                    End If

                    objects.Markers.Add(objMarker)
                    objMarker = Nothing
                Catch ex As Exception
                    ExLogger("PublicGP_POIupdate", Err, ex)
                Finally
                    'closing connection
                    connMySQL.Close()
                End Try
            End If
            mPoi = Nothing
        Next

        'Add Central marker
        If PGPsettings.ViewCentralMarker = True Then objects.Markers.Add(centralMarker)
    End Sub

    Private Sub myPOI_PoiDoubleClick(ByVal id As Integer)
        ' Only the objects layer is searched, so this moves the map to a POI and never to a
        ' connection marker.
        For Each mMark As GMapMarker In objects.Markers
            If mMark.Tag = id Then
                GMapControl1.Position = mMark.Position
                Exit For
            End If
        Next
    End Sub

#Region "Reports Menu"
    Private Sub dtpFromDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFromDate.ValueChanged
        SetSelectedPeriod()
    End Sub

    Private Sub dtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpToDate.ValueChanged
        SetSelectedPeriod()
    End Sub

    Private Sub SetSelectedPeriod()
        ' Bolded dates are cleared first; otherwise days from an earlier, wider range would stay
        ' bold.
        MonthCalendar1.RemoveAllBoldedDates()

        Dim mCurDate As Date = dtpFromDate.Value
        Dim mToDate As Date = dtpToDate.Value

        ' Each day from the start to the end, inclusive, is bolded; an end before the start bolds
        ' nothing.
        While mCurDate <= mToDate
            MonthCalendar1.AddBoldedDate(mCurDate)
            mCurDate = mCurDate.AddDays(1)
        End While
        MonthCalendar1.UpdateBoldedDates()
    End Sub

    Private Sub LinkLblSetPeriod_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLblSetPeriod.LinkClicked
        ' Custom mode is selected before the calendar selection is copied into the pickers.
        rbPeriodCustom.Checked = True
        PeriodSetCustom()
        ' Setting each picker value also raises its ValueChanged handler, which calls
        ' SetSelectedPeriod as well.
        dtpFromDate.Value = MonthCalendar1.SelectionStart
        dtpToDate.Value = MonthCalendar1.SelectionEnd
        SetSelectedPeriod()
    End Sub

#End Region


#Region "IP Refresh button"
    Private Sub btnIPrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIPrefresh.Click
        ' The row ID comes from the Tag of the marker belonging to the TrackPlayer stored in the
        ' track bar's Tag, so a player must already be attached there.
        Dim myMarkerID As String = CType(TrackBarPlayer.Tag, TrackPlayer).myMarker.Tag
        Dim rUpdate As New MySqlCommand("UPDATE GPSusers SET DeviceIP = @DeviceIP WHERE (ID=@ID)", connMySQL)
        rUpdate.Parameters.AddWithValue("@DeviceIP", lblDeviceIP.Text)
        rUpdate.Parameters.AddWithValue("@ID", myMarkerID)
        Try
            connMySQL.Open()

            Dim iUpdate As Integer = rUpdate.ExecuteNonQuery
            ' The button is hidden only when a row was actually updated; if no row matches the ID,
            ' it stays visible for another try.
            If iUpdate > 0 Then
                btnIPrefresh.Visible = False
            End If

            'Dispose resources
            rUpdate.Dispose()
        Catch ex As Exception
            ExLogger("PublicGP_btnIPrefresh_Click", Err, ex)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "PublicGP")
        Finally
            'closing connection
            connMySQL.Close()
        End Try
    End Sub
#End Region

#Region "Helpers"
    Private Function GetNameFromID(ByVal id As String) As String
        For Each conControl As Connection In panConnections.Controls
            ' The string ID is compared with each connection's cID; when nothing matches, the ID
            ' itself is returned, so the caller always gets some display text.
            If id = conControl.cID Then
                Return conControl.UserName
            End If
        Next
        Return id
    End Function

    Private Sub SetStatusToID(ByVal id As String, ByVal newStatus As Connection.eStatus, ByVal dtDate As Date)
        For Each conControl As Connection In panConnections.Controls
            ' There is no Exit For, so every connection with this ID gets the new status and the
            ' date text.
            If id = conControl.cID Then
                conControl.Status = newStatus
                conControl.StatusInfo = dtDate.ToString
            End If
        Next
    End Sub

#End Region

#Region "Status splitter"
    Private Sub Splitter2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Splitter2.MouseDown
        MouseIsDownLoc = e.Location
    End Sub

    Private Sub Splitter2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Splitter2.MouseMove
        Dim iyDif As Int16
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The offset is measured from the point recorded in Splitter2_MouseDown; dragging up
            ' gives a negative offset, which the subtraction below turns into more height, so a
            ' drag from Y=5 to Y=-15 adds 20 pixels.
            iyDif = e.Y - MouseIsDownLoc.Y
            If iyDif < 0 Then
                ' Growth stops once the splitter is within 10 pixels of the top of its container.
                If Splitter2.Location.Y > 10 Then
                    panelStats.Height -= (e.Y - MouseIsDownLoc.Y)
                    panelStats.Update()
                End If
            Else
                'Move down size
                panelStats.Height -= (e.Y - MouseIsDownLoc.Y)
                panelStats.Update()
            End If

            'Limit the size
            If panelStats.Height > panelMenu.Height Then
                panelStats.Height = panelMenu.Height
            End If

        End If
    End Sub

#End Region

#Region "Report Crystal"
    Private Sub mnuReportContactsList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReportContactsList.Click
        Try
            Dim myTLI As New CrystalDecisions.Shared.TableLogOnInfo
            Dim myConnectionInfo As New CrystalDecisions.Shared.ConnectionInfo()
            Dim myRpt As New Report

            Dim crContactsList As New crContactsList
            Dim reportSelection As String = ""
            crContactsList.Load()
            ' The connection string is split on semicolons and read by position: item 0 as the
            ' server, 1 as the user, 2 as the password and 4 as the database, each with a fixed
            ' number of leading characters removed, so reordering or renaming the keys in the
            ' string breaks the logon.
            Dim myArrDbProperties() As String = modServerMySQL.conn.Split(";")
            myConnectionInfo.ServerName = myArrDbProperties.GetValue(0).ToString.Substring(7)
            myConnectionInfo.DatabaseName = myArrDbProperties.GetValue(4).ToString.Substring(9)
            myConnectionInfo.UserID = myArrDbProperties.GetValue(1).ToString.Substring(8)
            myConnectionInfo.Password = myArrDbProperties.GetValue(2).ToString.Substring(9)

            Dim myTable As Object


            ' Every table in the report gets the same logon, so all of them read from the one
            ' database.
            For Each myTable In crContactsList.Database.Tables
                myTLI = myTable.LogOnInfo
                myTLI.ConnectionInfo = myConnectionInfo
                myTable.ApplyLogOnInfo(myTLI)
            Next

            ' Only the logged-in user's connections are included in the report.
            reportSelection = "{GPSconnections1.UserID} = " & PGPsettings.ID


            ' set the record selection formula
            Try

                crContactsList.DataDefinition.RecordSelectionFormula = reportSelection
                crContactsList.SetParameterValue("parTitle", "CONTACTS LIST")
                crContactsList.SetParameterValue("parSubtitle", "- " & ToolStripStatusUser.Text & " -")
                ' set the report source of the report viewer e.g. pass the report object to the report viewer.

                myRpt.CrystalReportViewer1.ReportSource = crContactsList
                myRpt.Text = myRpt.Text + " - " + Me.Text
                myRpt.Show()


            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "PublicGP")
            End Try


        Catch ex As Exception
            ' Any failure while loading the report or applying the logon, not only a missing
            ' runtime, ends up in this message.
            MsgBox("Crystal Reports not installed on this machine.")
        End Try
    End Sub

    Private Sub mnuReportTrackingLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReportTrackingLog.Click
        ' Zero means no contact is active, and the report filters by this ID.
        If iActiveConnectionID = 0 Then
            MsgBox("No contact selected!")
            Return
        End If
        Try
            Dim myTLI As New CrystalDecisions.Shared.TableLogOnInfo
            Dim myConnectionInfo As New CrystalDecisions.Shared.ConnectionInfo()
            Dim myRpt As New Report

            Dim crTrackingLog As New crTrackingLog
            Dim reportSelection As String = ""
            crTrackingLog.Load()

            'set database accordingly
            Select Case eWorkingType
                ' Client mode reads the MySQL string by position as in
                ' mnuReportContactsList_Click; server mode reads a SQLite string, where only the
                ' database item and the password item are used.
                Case WorkingType.Client
                    Dim myArrDbProperties() As String = modServerMySQL.conn.Split(";")
                    myConnectionInfo.ServerName = myArrDbProperties.GetValue(0).ToString.Substring(7)
                    myConnectionInfo.DatabaseName = myArrDbProperties.GetValue(4).ToString.Substring(9)
                    myConnectionInfo.UserID = myArrDbProperties.GetValue(1).ToString.Substring(8)
                    myConnectionInfo.Password = myArrDbProperties.GetValue(2).ToString.Substring(9)
                Case WorkingType.Server

                    Dim myArrDbProperties() As String = modServerSQLite.conn.Split(";")
                    myConnectionInfo.DatabaseName = myArrDbProperties.GetValue(0).ToString.Substring(12)
                    myConnectionInfo.Password = myArrDbProperties.GetValue(1).ToString.Substring(9)
            End Select
            Dim myTable As Object

            For Each myTable In crTrackingLog.Database.Tables
                myTLI = myTable.LogOnInfo
                myTLI.ConnectionInfo = myConnectionInfo
                myTable.ApplyLogOnInfo(myTLI)
            Next

            ' Each bound joins the date of a date picker with the short time of a time picker,
            ' converts the result to UTC and writes it as comma-separated fields for the report's
            ' DATETIME function, so a time of 14:05:09 ends in ",14,05,09"; the log is therefore
            ' compared in UTC.
            reportSelection = "{GPSlog1.UserID} = " & iActiveConnectionID & " AND {GPSlog1.DateAndTime} >= DATETIME(" & CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy,MM,dd,HH,mm,ss") & ") AND {GPSlog1.DateAndTime} <= DATETIME(" & CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy,MM,dd,HH,mm,ss") & ")"

            ' set the record selection formula
            Try

                crTrackingLog.DataDefinition.RecordSelectionFormula = reportSelection
                crTrackingLog.SetParameterValue("parReportTitle", "TRACKING LOG")
                crTrackingLog.SetParameterValue("parReportSubtitle", "For contact: " & lblDisplayName.Text)
                ' Both the parReport* and the par* title parameters are filled with the same text.
                crTrackingLog.SetParameterValue("parTitle", "TRACKING LOG")
                crTrackingLog.SetParameterValue("parSubtitle", "For contact: " & lblDisplayName.Text)
                ' set the report source of the report viewer e.g. pass the report object to the report viewer.

                myRpt.CrystalReportViewer1.ReportSource = crTrackingLog
                myRpt.Text = myRpt.Text + " - " + Me.Text
                myRpt.Show()


            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "PublicGP")
            End Try


        Catch ex As Exception
            MsgBox("Crystal Reports not installed on this machine.")
        End Try
    End Sub


#End Region


End Class
