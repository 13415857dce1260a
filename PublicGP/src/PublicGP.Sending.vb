' Turns operator commands for tracking units into protocol byte arrays and delivers them over UDP,
' with a TCP request that shows the reply in a message box and a UDP listening loop. SendUdp
' builds the bytes through ClsGTVTGPRSTransCommand, then uses eWorkingType to choose its path:
' client mode sends at once through SendMessageUDP, which waits on the messageSent field that
' SendCallback sets; server mode only adds a clsTrackerCommand to alTrackerCommands.
' AsyncReceiveDataUDP keeps a UdpClient bound to iLocalPort until boolDOservice becomes false.
' Several builders read form controls directly, so these methods depend on the current UI state as
' well as on their arguments.
Imports System.Threading
Imports System.Data.SqlClient
Imports BSE.Windows.Forms
Imports Dashboard
Imports System.Net.Sockets
Imports System.Text
Imports MySql.Data.MySqlClient

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the byte command for enumCommand, then sends it at once in client mode or queues it
    ''' for the unit in server mode. Every failure is caught and logged, so callers never see an
    ''' exception.
    ''' </summary>
    Private Function SendUdp(ByVal strIPaddress As String, ByVal iPort As Integer, ByVal strID As String, ByVal enumCommand As ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand, ByVal strDisplayName As String, Optional ByVal oParameter As Object = Nothing, Optional ByVal sValue1 As String = "", Optional ByVal sValue2 As String = "") As Boolean
        ' The function returns True only when it reaches the end of the Try; after a caught
        ' exception it falls through and returns the default False.
        Try

            Dim bGprsCmd As Byte()

            ' oParameter is read differently per command: as an enum, an integer, a byte or a
            ' string of digit characters.
            Select Case enumCommand

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Login_Confirmation
                    bGprsCmd = ClsGTVTGPRSTransCommand.LoginConfirmed(strID, CType(oParameter, ClsGTVTGPRSTransCommand.EnumLoginFlag))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_on_Demand
                    bGprsCmd = ClsGTVTGPRSTransCommand.TrackOnDemand(strID)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_by_Interval
                    bGprsCmd = ClsGTVTGPRSTransCommand.TrackByInterval(strID, CInt(oParameter))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Authorization
                    bGprsCmd = ClsGTVTGPRSTransCommand.Authorization(strID, CType(oParameter, ClsGTVTGPRSTransCommand.EnumButtonNo), sValue1, sValue2)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Overspeed
                    bGprsCmd = ClsGTVTGPRSTransCommand.Overspeed(strID, CType(oParameter, Byte))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Movement_Alarm
                    bGprsCmd = ClsGTVTGPRSTransCommand.MovementAlarm(strID, CType(oParameter, ClsGTVTGPRSTransCommand.EnumMovementAlarm))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Extended_Settings
                    ' oParameter must be a string of at least eight characters, one per flag in
                    ' order; each single character is converted as a number to its enum, and a
                    ' shorter string throws ArgumentOutOfRangeException, which the Catch logs.
                    bGprsCmd = ClsGTVTGPRSTransCommand.ExtendedSettings(strID, CType(oParameter.ToString().Substring(0, 1), ClsGTVTGPRSTransCommand.EnumOffOnFlag), CType(oParameter.ToString().Substring(1, 1), ClsGTVTGPRSTransCommand.EnumGPRMCEasyReadingFlag), CType(oParameter.ToString().Substring(2, 1), ClsGTVTGPRSTransCommand.EnumOffOnFlag), CType(oParameter.ToString().Substring(3, 1), ClsGTVTGPRSTransCommand.EnumOffOnFlag), CType(oParameter.ToString().Substring(4, 1), ClsGTVTGPRSTransCommand.EnumOffOnFlag), CType(oParameter.ToString().Substring(5, 1), ClsGTVTGPRSTransCommand.EnumOffOnFlag), CType(oParameter.ToString().Substring(6, 1), ClsGTVTGPRSTransCommand.EnumOffOnFlag), CType(oParameter.ToString().Substring(7, 1), ClsGTVTGPRSTransCommand.EnumOffOnFlag))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Initialization
                    bGprsCmd = ClsGTVTGPRSTransCommand.Initialization(strID)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Sleep_Mode
                    bGprsCmd = ClsGTVTGPRSTransCommand.SleepMode(strID, CType(oParameter, ClsGTVTGPRSTransCommand.EnumSleepMode))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below10kmh_VTOnly
                    ' The three output-control cases each take five characters from oParameter,
                    ' one per output in order, each converted as a number to EnumOutput.
                    bGprsCmd = ClsGTVTGPRSTransCommand.Output_Control_Limited_Below10kmh_VT310(strID, CType(oParameter.ToString.Substring(0, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(1, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(2, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(3, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(4, 1), ClsGTVTGPRSTransCommand.EnumOutput))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below20kmh_VTOnly
                    bGprsCmd = ClsGTVTGPRSTransCommand.Output_Control_Limited_Below20kmh_VT310(strID, CType(oParameter.ToString.Substring(0, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(1, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(2, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(3, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(4, 1), ClsGTVTGPRSTransCommand.EnumOutput))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Unlimited_VTOnly
                    bGprsCmd = ClsGTVTGPRSTransCommand.Output_Control_Unlimited_VT310(strID, CType(oParameter.ToString.Substring(0, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(1, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(2, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(3, 1), ClsGTVTGPRSTransCommand.EnumOutput), CType(oParameter.ToString.Substring(4, 1), ClsGTVTGPRSTransCommand.EnumOutput))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Triggered_Alarms
                    Dim eTrackerType As PublicGP.TrackerType
                    ' The flag count comes from the device type combo, not from oParameter:
                    ' Personal reads 3 digits, every other type reads 5. Each digit is the position
                    ' of the chosen entry in the value list, which runs from &H31 up.
                    eTrackerType = CType(cboDeviceType.SelectedItem, PublicGP.TrackerType)
                    ' Worked example: a Personal device with oParameter "102" gives the values
                    ' &H32, &H31 and &H33; any other type needs at least five digits, or Substring
                    ' throws.
                    If eTrackerType = PublicGP.TrackerType.Personal Then
                        bGprsCmd = ClsGTVTGPRSTransCommand.TriggeredAlarms_GT(strID, CType(&H31 + CInt(oParameter.ToString.Substring(0, 1)), ClsGTVTGPRSTransCommand.EnumButtonAlarms), CType(&H31 + CInt(oParameter.ToString.Substring(1, 1)), ClsGTVTGPRSTransCommand.EnumButtonAlarms), CType(&H31 + CInt(oParameter.ToString.Substring(2, 1)), ClsGTVTGPRSTransCommand.EnumButtonAlarms))
                    Else
                        bGprsCmd = ClsGTVTGPRSTransCommand.TriggeredAlarms_VT310(strID, CType(&H31 + CInt(oParameter.ToString.Substring(0, 1)), ClsGTVTGPRSTransCommand.EnumButtonAlarms), CType(&H31 + CInt(oParameter.ToString.Substring(1, 1)), ClsGTVTGPRSTransCommand.EnumButtonAlarms), CType(&H31 + CInt(oParameter.ToString.Substring(2, 1)), ClsGTVTGPRSTransCommand.EnumButtonAlarms), CType(&H31 + CInt(oParameter.ToString.Substring(3, 1)), ClsGTVTGPRSTransCommand.EnumButtonAlarms), CType(&H31 + CInt(oParameter.ToString.Substring(4, 1)), ClsGTVTGPRSTransCommand.EnumButtonAlarms))
                    End If

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Power_Down
                    ' The simple numeric commands below convert oParameter with CInt, so a
                    ' non-numeric value throws and is logged.
                    bGprsCmd = ClsGTVTGPRSTransCommand.PowerDown(strID, CInt(oParameter))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Listen
                    bGprsCmd = ClsGTVTGPRSTransCommand.Listen(strID, CType(oParameter, String))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Log_by_Interval
                    bGprsCmd = ClsGTVTGPRSTransCommand.LogByInterval(strID, CInt(oParameter))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Time_Zone
                    bGprsCmd = ClsGTVTGPRSTransCommand.TimeZone(strID, CInt(oParameter))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Shock_Sensor
                    bGprsCmd = ClsGTVTGPRSTransCommand.ShockSensor(strID, CInt(oParameter))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Veer_Report
                    bGprsCmd = ClsGTVTGPRSTransCommand.VeerReport(strID, CInt(oParameter))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.GPS_Antenna_Cut
                    bGprsCmd = ClsGTVTGPRSTransCommand.GpsAntennaCut(strID, CInt(oParameter))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.ChangeIPPortAPN
                    bGprsCmd = ClsGTVTGPRSTransCommand.ChangeIPPortAPN(strID, CInt(oParameter), sValue1, sValue2)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.GeoFence_Circle
                    ' The centre comes from the current latitude and longitude text boxes, not
                    ' from the arguments. Each value is rounded to five decimals and any comma is
                    ' replaced by a dot, so the command gets a dot decimal separator even under a
                    ' comma-decimal culture. oParameter is the radius, and sValue1 and sValue2
                    ' become booleans that are true when nonzero.
                    bGprsCmd = ClsGTVTGPRSTransCommand.GeoFenceCircle(strID, Math.Round(CDbl(txtCurrLat.Text & "000"), 5).ToString.Replace(",", "."), Math.Round(CDbl(txtCurrLon.Text & "000"), 5).ToString.Replace(",", "."), CLng(oParameter.ToString), CInt(sValue1) <> 0, CInt(sValue2) <> 0)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Distance_Interval
                    bGprsCmd = ClsGTVTGPRSTransCommand.TrackByDistance(strID, CInt(oParameter))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Reboot_GPS
                    bGprsCmd = ClsGTVTGPRSTransCommand.RebootGPS(strID)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Heartbeat
                    ' Heartbeat reads its interval from cboCommandParameter.Text and ignores
                    ' oParameter.
                    bGprsCmd = ClsGTVTGPRSTransCommand.Heartbeat(strID, CInt(cboCommandParameter.Text))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Format
                    bGprsCmd = ClsGTVTGPRSTransCommand.Format(strID)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Get_SN_IMEI
                    bGprsCmd = ClsGTVTGPRSTransCommand.GetSNIMEI(strID)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Interval
                    bGprsCmd = ClsGTVTGPRSTransCommand.ReadInterval(strID)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Authorization
                    bGprsCmd = ClsGTVTGPRSTransCommand.ReadAuthorization(strID, CType(oParameter, ClsGTVTGPRSTransCommand.EnumButtonNo))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Logged_Data
                    ' Logged data is always requested from a start value of 0, and oParameter
                    ' supplies the second value.
                    bGprsCmd = ClsGTVTGPRSTransCommand.ReadLoggedData(strID, 0, CInt(oParameter))

                Case Else
                    ' Unknown commands produce an empty array, which is still logged and then sent
                    ' or queued like any other command.
                    bGprsCmd = New Byte() {}

            End Select

            ' The log line shows the current texts of the three parameter controls, not the
            ' arguments this call received, so it can differ when the method is called with other
            ' values.
            AddToGPRSinfo("Sent to: '" & strDisplayName & "' command: '" & enumCommand.ToString.Replace("_", " ") & "' data: '" & cboCommandParameter.Text & "|" & txtCmdParValue.Text & "|" & txtCmdParValue2.Text & "'")

            Select Case eWorkingType
                Case WorkingType.Client
                    ' Any other eWorkingType value matches neither case, so nothing is sent, yet
                    ' the function still returns True.
                    SendMessageUDP(strIPaddress, iPort, bGprsCmd)
                Case WorkingType.Server
                    Dim clTC As New clsTrackerCommand
                    With clTC
                        .sUnitID = strID
                        ' IPAddress.Parse accepts only a literal address; a host name throws here
                        ' and the command is not queued.
                        .epClientAddress = New Net.IPEndPoint(Net.IPAddress.Parse(strIPaddress), iPort)
                        .bUnitCommand = bGprsCmd
                        .eCmd = enumCommand
                        ' bSent False and the timestamp mark the entry as a new pending command
                        ' for the queue that holds server-mode commands.
                        .bSent = False
                        .dtDate = Date.Now
                    End With
                    ' Contains uses clsTrackerCommand's equality, so the duplicate check depends
                    ' on how that class compares instances.
                    If Not alTrackerCommands.Contains(clTC) Then alTrackerCommands.Add(clTC)
            End Select
            Return True
        Catch ex As Exception
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_SendUdp", Err, ex)
        End Try
    End Function

    ''' <summary>
    ''' strCommand and strData are not used; the bytes sent are always a track-by-interval command
    ''' with the value 60.
    ''' </summary>
    Private Function SendTcp(ByVal strIPaddress As String, ByVal strID As String, ByVal strCommand As String, ByVal strData As String) As Boolean
        Dim bGprsCmd As Byte() = ClsGTVTGPRSTransCommand.TrackByInterval(strID, 60)
        Dim tcpClient As New System.Net.Sockets.TcpClient()

        Try
            ' The connection goes to iLocalPort, the same port number the UDP listener binds to.
            tcpClient.Connect(strIPaddress, iLocalPort)

            Dim networkStream As NetworkStream = tcpClient.GetStream()
            ' Both directions must be available, because the method writes the command and then
            ' reads a reply on the same stream.
            If networkStream.CanWrite And networkStream.CanRead Then

                ' Do a simple write.
                networkStream.Write(bGprsCmd, 0, bGprsCmd.Length)

                ' Wait until data is available, at most 10 s; the Read below throws after that.
                tcpClient.ReceiveTimeout = 10000

                ' Read the NetworkStream into a byte buffer.
                Dim bytesToRead(tcpClient.ReceiveBufferSize) As Byte
                ' A single Read returns whatever has arrived so far, which may be only part of the
                ' reply. The buffer has ReceiveBufferSize + 1 elements because a VB array bound is
                ' the highest index, and the Read fills at most ReceiveBufferSize bytes of it.
                Dim bytesRead As Integer = networkStream.Read(bytesToRead, 0, tcpClient.ReceiveBufferSize)

                MsgBox(System.Text.Encoding.ASCII.GetString(bytesToRead, 0, bytesRead))

                tcpClient.Close()

                ' Every path leaves without a Return statement, so the function always returns the
                ' default False.
                Exit Function

            Else
                ' Whichever direction is missing, the client is closed and nothing is sent.
                If Not networkStream.CanRead Then
                    tcpClient.Close()
                Else
                    If Not networkStream.CanWrite Then
                        tcpClient.Close()
                    End If
                End If
            End If
        Catch ex As Exception
            ExLogger("PublicGP_SendTcp", Err, ex)
            ' Closing after a failed Connect also releases the socket that the TcpClient
            ' constructor allocated.
            tcpClient.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs on a thread-pool thread when the asynchronous send completes; the only effect is to
    ''' release the wait loop in SendMessageUDP.
    ''' </summary>
    Public Sub SendCallback(ByVal ar As IAsyncResult)

        ' messageSent is a field shared by all sends, so overlapping sends could see each other's
        ' completion.
        messageSent = True

    End Sub

    ''' <summary>
    ''' Blocks the caller until the send completes, so on the UI thread the form does not respond
    ''' during that time.
    ''' </summary>
    Private Sub SendMessageUDP(ByVal server As String, ByVal port As Integer, ByVal sendBytes As Byte())
        ' UdpClient for sending data
        Dim client As New System.Net.Sockets.UdpClient()
        Try
            ' Send the message asynchronously and wait in a simple loop until the messageSent boolean is set.
            messageSent = False
            ' The client is passed as state but is not used in the callback; closing happens here
            ' after the wait.
            client.BeginSend(sendBytes, sendBytes.Length, server, port, New AsyncCallback(AddressOf Me.SendCallback), client)
            ' If BeginSend throws, the loop is skipped and the client is left open; if the
            ' callback never runs, this loop never ends.
            While Not messageSent
                Thread.Sleep(100)
            End While
            client.Close()
        Catch ex As Exception
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_SendMessageUDP", Err, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks the calling thread for as long as the service runs; received datagrams are handled by
    ''' the RecvUdp callback.
    ''' </summary>
    Private Sub AsyncReceiveDataUDP()
        Try
            ' Binding to iLocalPort throws if another socket already holds the port, and the error
            ' is only logged.
            Dim u As New System.Net.Sockets.UdpClient(iLocalPort)
            ' The UdpClient object is passed as state to the RecvUdp callback.
            u.BeginReceive(AddressOf Me.RecvUdp, u)
            ' The loop checks boolDOservice every 150 ms, so the listener closes up to about 150
            ' ms after the flag is cleared.
            While boolDOservice
                Thread.Sleep(150)
            End While
            ' Closing the client cancels the pending receive, which completes the RecvUdp
            ' callback, and releases the port.
            u.Close()
            u = Nothing

        Catch ex As Exception
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_AsyncReceiveDataUDP", Err, ex)
        End Try
    End Sub



End Class
