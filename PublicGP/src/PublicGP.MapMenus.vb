' Handles the main form's menu and map context-menu commands: checking a remote version file,
' managing points of interest, exporting contacts' GPS logs from MySQL to text files and importing
' them back as routes, and placing markers, driving or walking routes and polygons on the GMap
' control. The handlers share the form's MySQL connection, opening it for each query and closing
' it in a Finally block so the next command finds it closed. Export writes one comma-separated
' line per logged fix, and import reads those lines back in the same field order, grouping
' consecutive lines by contact into one route each through ShowImportedRoute. The route commands
' depend on order: the start and end markers must exist before a route is requested.
#Region " Imports "

Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports System.IO
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Net

#End Region ' Imports

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Downloads a plain-text version string and compares it with the running assembly's version.
    ''' Only a Yes answer starts CheckForUpdates; No and Cancel do nothing.
    ''' </summary>
    Private Sub mnuCheckForUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCheckForUpdates.Click
        Try
            Dim oWC As New WebClient()
            Dim oSR As New StreamReader(oWC.OpenRead("http://www.cysanex.net/updates/publicgp/version.dat"))
            Dim sVersion As String
            sVersion = oSR.ReadToEnd()
            oSR.Close()
            ' An empty response shows no message at all, neither "new version" nor "latest
            ' version".
            If sVersion.Length > 0 Then
                If New Version(sVersion.Trim) > My.Application.Info.Version Then
                    Dim nAnswer As Microsoft.VisualBasic.MsgBoxResult
                    nAnswer = MsgBox("New version available!" & vbCrLf & "Your version: " & My.Application.Info.Version.ToString & vbCrLf & "Web version: " & sVersion & vbCrLf & vbCrLf & "Would you like to update?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "PublicGP update")
                    Select Case nAnswer
                        Case MsgBoxResult.Yes
                            CheckForUpdates()
                    End Select
                Else
                    MsgBox("You have latest version installed!", MsgBoxStyle.Information, "PublicGP update")
                End If

            End If
        Catch ex As Exception
            ' Any failure here, whether network, stream or version parsing, is logged and reported
            ' as a connection problem.
            ExLogger("PublicGP_mnuCheckForUpdates_Click", Err, ex)
            MsgBox("There was a problem checking for updates." & vbCrLf & "Check your internet connection, and try again.", MsgBoxStyle.Critical, "PublicGP update")
        End Try
    End Sub

    Private Sub mnuPOIEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPOIEditor.Click
        Dim newEditor As New PoiEditor
        ' ShowDialog blocks until the editor closes, so LoadPOI below picks up whatever the editor
        ' saved.
        newEditor.ShowDialog()
        Cursor = Cursors.WaitCursor
        LoadPOI()
        Cursor = Cursors.Default
    End Sub

    Private Sub mnuPoiSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPoiSelectAll.Click
        ' Only toggles each point-of-interest control's Selected flag; the map is not redrawn
        ' until Locate (POIupdate) runs.
        For Each ctl As PointOfInteres In panPOI.Controls()
            ctl.Selected = True
        Next
    End Sub

    Private Sub mnuPoiSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPoiSelectNone.Click
        For Each ctl As PointOfInteres In panPOI.Controls()
            ctl.Selected = False
        Next
    End Sub

    Private Sub mnuPoiLocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPoiLocate.Click
        ' POIupdate redraws the points of interest according to the current selection; the wait
        ' cursor covers its run time.
        Cursor = Cursors.WaitCursor
        POIupdate()
        Cursor = Cursors.Default
    End Sub

    Private Sub mnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClear.Click
        ' Empties every overlay, including the central-marker overlay, so the central marker has
        ' to be added back afterwards.
        For Each overlay As GMapOverlay In GMapControl1.Overlays
            With overlay
                .Markers.Clear()
                .Polygons.Clear()
                .Routes.Clear()
            End With
        Next
        ' Re-adds the central marker only when the setting asks for it to be visible.
        If PGPsettings.ViewCentralMarker Then objects.Markers.Add(centralMarker)
    End Sub

    Private Sub mnuContactsZoomByMarkers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContactsZoomByMarkers.Click
        ' Fits the view to the contact markers overlay, which holds the markers placed by the
        ' contact views and by imports.
        GMapControl1.ZoomAndCenterMarkers(markers.Id)
    End Sub


    Private Sub mnuContactsZoomByRoutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContactsZoomByRoutes.Click
        GMapControl1.ZoomAndCenterRoutes(routes.Id)
    End Sub

    Private Sub mnuMapZoomMarkers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMapZoomMarkers.Click
        ' Fits the view to the user's own start, end and named markers in currentRoute, not to
        ' contacts.
        GMapControl1.ZoomAndCenterMarkers(currentRoute.Id)
    End Sub

    Private Sub mnuMapZoomRoutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMapZoomRoutes.Click
        GMapControl1.ZoomAndCenterRoutes(currentRoute.Id)
    End Sub

    Private Sub mnuContactsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContactsRefresh.Click
        ' Reloads the contact list for the group currently shown in the groups combo.
        LoadConnections(cboGroups.Text)
    End Sub

    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        Dim sSelection As String
        ' InputBox returns an empty string on Cancel, which ends the export before anything is
        ' created.
        sSelection = InputBox("Type file name:", "Export data")
        If sSelection.Length = 0 Then Exit Sub
        Cursor = Cursors.WaitCursor
        Try
            ' CreateDirectory does nothing if the folder exists, so the writer below always has a
            ' target folder; an existing file with the same name is overwritten.
            IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\LansaVik Co\PublicGP\Data")
            Using sw As New IO.StreamWriter(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\LansaVik Co\PublicGP\Data\" & sSelection & ".txt")
                Dim oContact As Connection
                For Each oContact In panConnections.Controls
                    ' Only selected contacts are exported, and nothing at all is exported while
                    ' the choice combo has index 1 selected.
                    If oContact.Selected AndAlso cboMarPolChoice.SelectedIndex <> 1 Then
                        Dim cmd As New MySqlCommand
                        cmd.Connection = connMySQL
                        cmd.Parameters.AddWithValue("@UserID", oContact.cID)
                        If chkPeriod.Checked Then
                            cmd.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude FROM GPSlog WHERE (UserID=@UserID) AND (DateAndTime >= @FromTime) AND (DateAndTime <= @ToTime) ORDER BY DateAndTime DESC"
                            ' The picker date and time are joined, converted to UTC and formatted
                            ' as "yyyy-MM-dd HH:mm:ss", so the bounds are compared against GPSlog
                            ' times in UTC; import converts them back with ToLocalTime.
                            cmd.Parameters.AddWithValue("@FromTime", CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                            cmd.Parameters.AddWithValue("@ToTime", CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss"))
                        Else
                            cmd.CommandText = "SELECT DateAndTime,Position_Latitude,Position_Longitude FROM GPSlog WHERE (UserID=@UserID) ORDER BY DateAndTime DESC"
                        End If
                        ' Each contact has its own open/close and catch, so a failing query is
                        ' logged and the export moves on to the next contact.
                        Try
                            connMySQL.Open()
                            Dim dataReader As MySqlDataReader = cmd.ExecuteReader
                            cmd.Dispose()
                            Dim cLat, [cLng], cTime As String
                            If dataReader.HasRows Then
                                cTime = ""
                                While dataReader.Read
                                    cTime = dataReader.GetValue(0).ToString
                                    cLat = dataReader.GetValue(1)
                                    [cLng] = dataReader.GetValue(2)
                                    ' Line layout is "L,<contact id>,<time>,<lat>,<lng>", newest
                                    ' first because of the DESC order. Commas in the coordinates
                                    ' are replaced by dots so a culture that writes "59,91" cannot
                                    ' add extra fields and import can parse them with the
                                    ' invariant culture.
                                    sw.WriteLine("L," & oContact.cID & "," & cTime & "," & cLat.Replace(",", ".") & "," & [cLng].Replace(",", "."))
                                End While
                            End If
                            dataReader.Close()
                            dataReader = Nothing
                        Catch ex As System.Exception
                            ExLogger("PublicGP_mnuExport_Click", Err, ex)
                        Finally
                            ' Closing here keeps the shared connection closed for the next contact
                            ' and for other handlers.
                            connMySQL.Close()
                        End Try
                    End If
                    oContact = Nothing
                Next
            End Using
        Catch ex As Exception
            ExLogger("PublicGP_mnuExport_Click2", Err, ex)
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads one or more exported text files and draws one route and one marker per contact found
    ''' in them, then sets the custom period pickers to the span of the data.
    ''' </summary>
    Private Sub mnuImportFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportFromFile.Click
        Cursor = Cursors.WaitCursor
        Dim ofd As New OpenFileDialog
        With ofd
            .AddExtension = True
            .CheckFileExists = True
            .Filter = "Text Files (*.TXT)|*.txt"
            .FilterIndex = 0
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\LansaVik Co\PublicGP\Data"
            .Multiselect = True
            .Title = "Select file(s)"
        End With
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                Dim sDataLine As String
                Dim sDataElements() As String
                Dim nConnection, nLastConnection As Short
                Dim gLine As List(Of PointLatLng)
                Dim sFromTime, sToTime As String
                sToTime = ""
                sFromTime = ""
                ' sFromTime and the point list are reset for each file, so a contact's route never
                ' continues across files; sToTime is not reset and ends as the last line read
                ' overall.
                For Each sFileName As String In ofd.FileNames
                    Using sr As New StreamReader(sFileName)
                        sFromTime = ""
                        gLine = New List(Of PointLatLng)
                        nConnection = 0
                        nLastConnection = 0
                        Do
                            sDataLine = sr.ReadLine()
                            If sDataLine Is Nothing Then Exit Do
                            sDataElements = sDataLine.Split(",")
                            ' Field 1 is the contact id, converted to Short by implicit
                            ' conversion; a line with fewer than five fields throws and ends the
                            ' whole import in the catch below.
                            nConnection = sDataElements.GetValue(1)
                            If sFromTime.Length = 0 Then sFromTime = sDataElements.GetValue(2)
                            sToTime = sDataElements.GetValue(2)
                            ' nLastConnection is 0 only before the first line of a file, so that
                            ' line starts the first group without flushing anything.
                            If nLastConnection = 0 Then
                                gLine.Add(New PointLatLng(Double.Parse(sDataElements.GetValue(3), System.Globalization.CultureInfo.InvariantCulture), Double.Parse(sDataElements.GetValue(4), System.Globalization.CultureInfo.InvariantCulture)))
                                nLastConnection = nConnection
                            ElseIf nConnection <> nLastConnection Then
                                ShowImportedRoute(nLastConnection, gLine, sFromTime)
                                gLine.Clear()
                                gLine.Add(New PointLatLng(Double.Parse(sDataElements.GetValue(3), System.Globalization.CultureInfo.InvariantCulture), Double.Parse(sDataElements.GetValue(4), System.Globalization.CultureInfo.InvariantCulture)))
                                nLastConnection = nConnection
                                sFromTime = sDataElements.GetValue(2)
                            Else
                                gLine.Add(New PointLatLng(Double.Parse(sDataElements.GetValue(3), System.Globalization.CultureInfo.InvariantCulture), Double.Parse(sDataElements.GetValue(4), System.Globalization.CultureInfo.InvariantCulture)))
                            End If
                        Loop Until sDataLine Is Nothing
                        ' Flushes the final group of the file, which the loop never reaches
                        ' because it exits on end of file.
                        ShowImportedRoute(nConnection, gLine, sFromTime)
                    End Using
                Next
                rbPeriodCustom.Checked = True
                PeriodSetCustom()
                ' Because export writes newest first, sToTime (last line) is the oldest time and
                ' sFromTime (first line of the last group) the newest, so they go to the From and
                ' To pickers respectively.
                dtpFromDate.Value = CDate(sToTime).ToLocalTime
                dtpToDate.Value = CDate(sFromTime).ToLocalTime
                dtpFromTime.Value = CDate(sToTime).ToLocalTime
                dtpToTime.Value = CDate(sFromTime).ToLocalTime
                ' Fits the view to every imported route in the routes overlay.
                GMapControl1.ZoomAndCenterRoutes(routes.Id)
            Catch ex As Exception
                ExLogger("PublicGP_mnuImportFromFile_Click", Err, ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "PublicGP")
            End Try
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub mnuImportFromDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportFromDevice.Click
    End Sub

    ''' <summary>
    ''' Draws one imported route and its marker for the contact control whose cID matches. An empty
    ''' point list, or an id with no matching contact, draws nothing.
    ''' </summary>
    Private Sub ShowImportedRoute(ByVal connectionID As Short, ByVal gLine As List(Of PointLatLng), ByVal sTime As String)
        If gLine.Count > 0 Then
            For Each oContact As Connection In panConnections.Controls
                If oContact.cID = connectionID Then
                    Dim oRoute As GMapRoute
                    Try
                        ' The route is named after the newest time. The arrow cap sits at the
                        ' first point, which is the newest fix, and the square cap at the oldest.
                        oRoute = New GMapRoute(gLine, sTime)
                        oRoute.Stroke = New Pen(oContact.Color)
                        oRoute.Stroke.Width = 3
                        oRoute.Stroke.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                        oRoute.Stroke.StartCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
                        oRoute.Stroke.EndCap = System.Drawing.Drawing2D.LineCap.SquareAnchor
                        oRoute.Stroke.LineJoin = System.Drawing.Drawing2D.LineJoin.Round
                        ' Tags route and marker with the contact id so other code can find them by
                        ' contact.
                        oRoute.Tag = oContact.cID
                        routes.Routes.Add(oRoute)
                    Catch ex As Exception
                        ExLogger("PublicGP_ShowImportedRoute", Err, ex)
                    End Try
                    Dim oMarker As GMapMarker_Central
                    Try
                        ' The contact marker goes on the first (newest) point of the list, and its
                        ' tooltip shows sTime converted back to local time.
                        oMarker = New GMapMarker_Central(New PointLatLng(gLine.First.Lat, gLine.First.Lng), oContact.pboImage.Image)
                        With oMarker
                            .Tag = oContact.cID
                            .ToolTipText = oContact.UserName & vbCrLf & vbCrLf & "N:" & gLine.First.Lat & vbCrLf & "E:" & gLine.First.Lng & vbCrLf & "Time:" & CDate(sTime).ToLocalTime
                        End With
                        markers.Markers.Add(oMarker)
                        oMarker = Nothing
                    Catch ex As Exception
                        ExLogger("PublicGP_ShowImportedRoute2", Err, ex)
                    End Try
                    ' Marks the contact selected so the contact panel reflects what was imported,
                    ' and stops after the first match.
                    oContact.Selected = True
                    Exit For
                End If
            Next
        End If
        gLine = Nothing
    End Sub

    Private Sub mnuPoiAreaDistance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mnuPoiAreaDistance.KeyPress
        ' Lets only Enter (13), Backspace (8) and digits through; any other key is swallowed by
        ' setting Handled.
        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub


    Private Sub cmnuRouteStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuRouteStart.Click
        ' currentMarker holds the position under the context menu. Setting the start again adds a
        ' further marker rather than replacing the previous one.
        routeStart = New GMapMarkerGoogleRed(currentMarker.Position)
        routeStart.ToolTipText = "Start"
        routeStart.ToolTipMode = MarkerTooltipMode.Always
        currentRoute.Markers.Add(routeStart)
    End Sub

    Private Sub cmnuRouteEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuRouteEnd.Click
        routeEnd = New GMapMarkerGoogleGreen(currentMarker.Position)
        routeEnd.ToolTipText = "End"
        routeEnd.ToolTipMode = MarkerTooltipMode.Always
        currentRoute.Markers.Add(routeEnd)
    End Sub

    ''' <summary>
    ''' Needs routeStart and routeEnd already set; if either is still Nothing, the resulting
    ''' exception is caught and logged. The two toggle menu items below pick walking versus driving
    ''' and whether highways are avoided, and the current zoom is passed to the route query.
    ''' </summary>
    Private Sub cmnuSetRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSetRoute.Click
        Try
            Dim direction As MapRoute
            If cmnuWalking.Checked = False Then
                direction = GMaps.Instance.GetRouteBetweenPoints(routeStart.Position, routeEnd.Position, cmnuAvoidHighways.Checked, CInt(GMapControl1.Zoom))
            Else
                direction = GMaps.Instance.GetWalkingRouteBetweenPoints(routeStart.Position, routeEnd.Position, CInt(GMapControl1.Zoom))
            End If
            Dim r As New GMapRoute(direction.Points, direction.Name)
            currentRoute.Routes.Add(r)
            ' The route name returned by the service becomes part of the end marker's tooltip.
            routeEnd.ToolTipText = ("End: " & direction.Name)
            GMapControl1.ZoomAndCenterRoute(r)
        Catch ex As Exception
            ExLogger("PublicGP_cmnuSetRoute_Click", Err, ex)
        End Try
    End Sub

    Private Sub cmnuClearRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClearRoute.Click
        ' Clears both the user markers and any requested routes, so start and end must be set
        ' again before another route.
        currentRoute.Markers.Clear()
        currentRoute.Routes.Clear()
    End Sub

    Private Sub cmnuMarkerAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMarkerAdd.Click
        Dim oMarker As New GMapMarkerGoogleRed(currentMarker.Position)
        oMarker.ToolTipText = cmnuMarkerName.Text
        oMarker.ToolTipMode = MarkerTooltipMode.OnMouseOver
        currentRoute.Markers.Add(oMarker)
        ' The name box is cleared so the next marker does not reuse the same label.
        cmnuMarkerName.Text = ""
    End Sub

    Private Sub cmnuClearMarkers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClearMarkers.Click
        currentRoute.Markers.Clear()
    End Sub

    Private Sub cmnuMarkerRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMarkerRemove.Click
        ' currentMarker.Tag carries the position of the marker that was right-clicked; without it
        ' there is nothing to match.
        If currentMarker.Tag Is Nothing Then Exit Sub
        Dim i As Short
        For i = 0 To currentRoute.Markers.Count - 1
            ' Removes only the first marker whose position equals that position, so of two markers
            ' at the same spot only one goes.
            If currentRoute.Markers.Item(i).Position = currentMarker.Tag Then
                currentRoute.Markers.RemoveAt(i)
                Exit For
            End If
        Next
    End Sub

    Private Sub cmnuMarkerPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMarkerPosition.Click
        ' Also skips the lookup when the status bar marker count reads "0".
        If currentMarker.Tag Is Nothing Or ToolStripStatusMarkers.Text = "0" Then Exit Sub
        Try
            Dim aPlacemark As Placemark
            ' Reverse-geocodes the right-clicked position through the map library; lookup failures
            ' are logged without a message to the user.
            aPlacemark = GMap.NET.GMaps.Instance.GetPlacemarkFromGeocoder(currentMarker.Tag)
            MsgBox(aPlacemark.Address, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Contact position:")
        Catch ex As Exception
            ExLogger("PublicGP_cmnuMarkerPosition_Click", Err, ex)
        End Try
    End Sub

    Private Sub cmnuAvoidHighways_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAvoidHighways.Click
        ' The checked state is read by cmnuSetRoute, so toggling takes effect on the next route
        ' request.
        cmnuAvoidHighways.Checked = Not (cmnuAvoidHighways.Checked)
    End Sub

    Private Sub cmnuPolygonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuPolygonAdd.Click
        RegeneratePolygon()
    End Sub

    Private Sub cmnuClearPolygons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClearPolygons.Click
        ' Removes every polygon from the polygons overlay; RegeneratePolygon builds them.
        polygons.Polygons.Clear()
    End Sub

    Private Sub cmnuWalking_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuWalking.Click
        cmnuWalking.Checked = Not (cmnuWalking.Checked)
    End Sub

    Private Sub cmnuPoiAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuPoiAdd.Click
        ' Nothing is inserted while the central marker's latitude is exactly 0.
        If centralMarker.Position.Lat = 0 Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' Inserts an active point of interest at the central marker's position, owned by the
        ' current user's ID and named from the menu text box.
        Dim cmdQuery As New MySqlCommand("INSERT INTO GPSpoi (UserID, Name, Pos_Lat, Pos_Lng, Active) VALUES (@UserID, @Name, @PosLat, @PosLng, true)", connMySQL)
        cmdQuery.Parameters.AddWithValue("@UserID", PGPsettings.ID)
        cmdQuery.Parameters.AddWithValue("@Name", cmnuPoiName.Text)
        cmdQuery.Parameters.AddWithValue("@PosLat", centralMarker.Position.Lat)
        cmdQuery.Parameters.AddWithValue("@PosLng", centralMarker.Position.Lng)
        Try
            connMySQL.Open()
            cmdQuery.ExecuteNonQuery()
            cmdQuery.Dispose()
        Catch ex As Exception
            ExLogger("PublicGP_cmnuPoiAdd_Click", Err, ex)
        Finally
            connMySQL.Close()
        End Try
        cmnuPoiName.Text = ""
        ' Reload and redraw happen even when the insert failed, so the list always reflects the
        ' database.
        LoadPOI()
        POIupdate()
        Cursor = Cursors.Default
    End Sub

    Private Sub cmnuPoiRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuPoiRemove.Click
        ' Removes the first object marker at the right-clicked position from the map only; the
        ' database record is left as it is.
        If currentMarker.Tag Is Nothing Then Exit Sub
        Dim i As Short
        For i = 0 To objects.Markers.Count - 1
            If objects.Markers.Item(i).Position = currentMarker.Tag Then
                objects.Markers.RemoveAt(i)
                Exit For
            End If
        Next
    End Sub


End Class
