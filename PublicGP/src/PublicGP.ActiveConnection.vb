Imports MySql.Data.MySqlClient
Imports System.Data.SQLite
Imports GMap.NET
Imports GMap.NET.WindowsForms

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

#Region "Tracking menu"
    Private Sub mnuServerStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServerStart.Click
        ' One update runs at once, so the map is filled without waiting for the first timer tick;
        ' the timer then repeats it.
        GPSupdate()
        tGPSupdate.Start()
    End Sub

    Private Sub mnuServerStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServerStop.Click
        ' Only the timer stops; whatever the last update drew stays on the map.
        tGPSupdate.Stop()
    End Sub

    Private Sub mnuLocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLocate.Click
        GPSupdate()
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        LoadSettingsWeb(False)
        LoadConnections(cboGroups.Text)
    End Sub
#End Region

#Region "Active connection"
    Private Sub GMapControl1_OnMarkerClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs) Handles GMapControl1.OnMarkerClick
        ' Only the units' markers carry a unit ID in Tag.
        If item.Overlay Is markers Then SetActiveConnection(item.Tag)
    End Sub

    ''' <summary>
    ''' The picked unit becomes the active one: its details, and for the chosen period its alarms,
    ''' gauges, player and graph. All but the details and the graph need the unit drawn on the map.
    ''' </summary>
    Private Sub SetActiveConnection(ByVal id As Integer)
        ' The ID is stored and the old fields, indicators and alarms are cleared first, so a unit
        ' with no rows shows empty fields rather than the previous unit's data.
        iActiveConnectionID = id
        ClearAllStatsField()
        ResetIndicators()
        lvwAlarms.Items.Clear()

        Dim cmd As New MySqlCommand("SELECT DisplayName, FirstName, LastName, Company, Address, City, Country, Phone, Email, DeviceType, DeviceIP, DeviceSIM FROM GPSusers WHERE ID=@ID", connMySQL)
        cmd.Parameters.AddWithValue("@ID", id)
        Dim sql As String = "SELECT DateAndTime, IPaddress FROM GPSlog WHERE UserID=@ID ORDER BY DateAndTime DESC LIMIT 1"
        ' The log is read from SQLite in server mode and from MySQL otherwise; the CType gives
        ' both branches of If the common DbCommand type, and CreateParameter builds a parameter
        ' that suits either provider.
        Dim cmdLog As Common.DbCommand = If(eWorkingType = WorkingType.Server, New SQLiteCommand(sql, connSQLite), CType(New MySqlCommand(sql, connMySQL), Common.DbCommand))
        Dim parID As Common.DbParameter = cmdLog.CreateParameter
        parID.ParameterName = "@ID"
        parID.Value = id
        cmdLog.Parameters.Add(parID)
        Try
            connMySQL.Open()
            Dim rdr As MySqlDataReader = cmd.ExecuteReader
            If rdr.Read Then
                ' The label order must match the SELECT column order, because each label takes the
                ' column at its own index.
                Dim lbls() As Label = {lblDisplayName, lblFirstName, lblLastName, lblCompany, lblAddress, lblCity, lblCountry, lblPhone, lblEmail, lblDeviceType, lblDeviceIP, lblDeviceSIM}
                For i As Integer = 0 To lbls.Length - 1
                    lbls(i).Text = rdr.GetValue(i).ToString
                Next
                lblDeviceType.Text = CType(rdr.GetValue(9), Connection.eDeviceType).ToString
            End If
            rdr.Close()
            ' In the non-server mode cmdLog uses this same connection, and opening a connection
            ' that is already open throws, so it is closed here first.
            connMySQL.Close()

            cmdLog.Connection.Open()
            Dim rdrLog As Common.DbDataReader = cmdLog.ExecuteReader
            If rdrLog.Read Then
                lblLastTimeActive.Text = CDate(rdrLog.GetValue(0)).ToLocalTime
                ' The button shows only when the last logged IP differs from the stored DeviceIP,
                ' so the comparison must run before the label is overwritten.
                btnIPrefresh.Visible = (rdrLog.GetValue(1).ToString <> lblDeviceIP.Text)
                lblDeviceIP.Text = rdrLog.GetValue(1).ToString
            End If
            rdrLog.Close()
        Catch ex As Exception
            ExLogger("PublicGP_SetActiveConnection", Err, ex)
        Finally
            ' Both are closed here too, in case an exception skipped the closes above.
            connMySQL.Close()
            cmdLog.Connection.Close()
        End Try

        For Each conn As Connection In panConnections.Controls
            ' Every connection control is marked or unmarked, but the work below runs only for the
            ' picked unit.
            conn.Marked = (conn.cID = id)
            If conn.cID <> id Then Continue For

            ' The alarms and the latest position from the start of the period, as a tick reads them.
            Dim par As New sGPSupdateP With {._conn = conn, ._marpolchoice = 1, ._per = True}
            ' The chosen date and time are joined as local time, converted to UTC and written as
            ' yyyy-MM-dd HH:mm:ss text.
            par._perFrom = (CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString()).ToUniversalTime()).ToString("yyyy-MM-dd HH:mm:ss")
            par._marker = markers.Markers.FirstOrDefault(Function(m) Equals(m.Tag, id))
            ' With no marker the unit is not drawn, so the alarms, gauges and player are skipped,
            ' but the graph below still runs.
            If par._marker Is Nothing Then Continue For
            UpdateGPSData(par)
            Try
                ' A geocoder failure is caught and logged on its own, so the tooltip and player
                ' steps still run.
                lblStatsCurrLocation.Text = GMaps.Instance.GetPlacemarkFromGeocoder(par._marker.Position).Address
            Catch ex As Exception
                ExLogger("PublicGP_SetActiveConnection2", Err, ex)
            End Try
            txtInfo.Text = par._marker.ToolTipText

            Dim mRoute As GMapRoute = routes.Routes.FirstOrDefault(Function(r) Equals(r.Tag, id))
            ' The player is filled and stepped only when a route for this unit exists.
            If mRoute IsNot Nothing Then
                PopulatePlayer(par._marker, mRoute)
                PlayerPerformStep()
            End If
        Next
        PopulateGraph(id, lblDisplayName.Text)
    End Sub
#End Region

End Class
