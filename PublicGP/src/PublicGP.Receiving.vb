Imports System.Net.Sockets
Imports System.Net

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

#Region "GPRS"
    ''' <summary>
    ''' Handles one UDP datagram from a tracker and then re-arms the receive, so each completed
    ''' receive starts the next one. Fixed offsets are used throughout: unit ID in bytes 4–7,
    ''' command in bytes 11–12, payload from byte 13. The last 4 bytes are never part of the
    ''' payload.
    ''' </summary>
    Private Sub RecvUdp(ByVal ar As IAsyncResult)
        Dim client As UdpClient = CType(ar.AsyncState, UdpClient)
        Try
            Dim ep As New IPEndPoint(Net.IPAddress.Any, iLocalPort)
            ' EndReceive overwrites ep with the sender's address and port. Replies and queued
            ' commands below go back to that endpoint rather than to iLocalPort.
            Dim receiveBytes() As Byte = client.EndReceive(ar, ep)
            ' The four ID bytes become their hex digits without dashes. For example, bytes 20 00
            ' 45 01 give "20004501".
            Dim sUnitID As String = BitConverter.ToString(receiveBytes, 4, 4).Replace("-", "")
            ' The "&H" prefix makes CInt read the two command bytes as hex. For example, bytes 12
            ' 34 give "&H1234", which is 4660, and that number is then cast to the command enum.
            Dim sCommandtype As String = "&H" & BitConverter.ToString(receiveBytes, 11, 2).Replace("-", "")
            Dim eCommand As ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand = CInt(sCommandtype)
            Dim sEnDeDataStream As String = ""
            Select Case eCommand
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Location_Info
                    Dim iUnitID As Integer = CInt(sUnitID)
                    ' The payload length is the packet length minus 17, so 13 header bytes and 4
                    ' trailing bytes are dropped. A 30-byte packet yields 13 characters from bytes
                    ' 13–25.
                    Dim sData As String = System.Text.Encoding.ASCII.GetString(receiveBytes, 13, receiveBytes.Length - 17)

                    sEnDeDataStream = sData


                    Dim sIP As String = ep.Address.ToString

                    AddToGPRSlog(iUnitID, sData, sIP)
                    ' In server mode a location report is the moment to deliver queued commands.
                    ' They go to the endpoint this report came from, because that is where the
                    ' unit is reachable now.
                    If eWorkingType = WorkingType.Server Then
                        Try
                            Dim alSentIndexes As ArrayList = New ArrayList
                            For Each trackerCommand As clsTrackerCommand In alTrackerCommands
                                If trackerCommand.sUnitID = sUnitID AndAlso Not trackerCommand.bSent Then
                                    client.BeginSend(trackerCommand.bUnitCommand, trackerCommand.bUnitCommand.Length, ep, AddressOf SendCallback, client)
                                    ' Indexes are collected and the entries updated in a second
                                    ' pass. IndexOf returns the first entry equal to
                                    ' trackerCommand.
                                    alSentIndexes.Add(alTrackerCommands.IndexOf(trackerCommand))
                                End If
                            Next
                            For Each iCommandIndex As Integer In alSentIndexes
                                ' Marking entries as sent stops them being resent on the next
                                ' report. It also switches them to the 10-minute expiry in
                                ' tCheckOldCommands_Elapsed.
                                alTrackerCommands(iCommandIndex).bSent = True
                                If alTrackerCommands(iCommandIndex).eCmd = ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_by_Interval Then
                                    ' A sent Track_by_Interval entry is relabelled as
                                    ' Track_by_Interval_Response, the command the unit's
                                    ' acknowledgement carries.
                                    alTrackerCommands(iCommandIndex).eCmd = ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_by_Interval_Response
                                End If
                            Next
                        Catch ex As Exception

                        End Try
                    End If
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Get_SN_IMEI
                    Dim sData As String = System.Text.Encoding.ASCII.GetString(receiveBytes, 13, receiveBytes.Length - 17)
                    ' The payload must hold at least three comma-separated fields; fewer throws,
                    ' and the outer catch logs it.
                    sEnDeDataStream = "Serial:" & sData.Split(",")(0) & " IMEI:" & sData.Split(",")(1) & " Firmware:" & sData.Split(",")(2)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Interval
                    Dim sData As String = BitConverter.ToString(receiveBytes, 13, receiveBytes.Length - 17).Replace("-", "")
                    ' The payload bytes are read as one hex number in units of 10 s. For example,
                    ' bytes 00 06 give "0006", which is 6, shown as "Interval is: 60s".
                    sEnDeDataStream = "Interval is: " & CInt("&H" & sData) * 10 & "s"
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Authorization
                    Dim sData As String = System.Text.Encoding.ASCII.GetString(receiveBytes, 13, receiveBytes.Length - 17)
                    ' The first 16 characters are the SMS number and the rest are the call number.
                    ' Both are padded with NUL characters, which the Trim calls remove.
                    Dim sSMSPhoneNmb As String = sData.Substring(0, 16)
                    Dim sCallPhoneNmb As String = sData.Substring(16)
                    sEnDeDataStream = "Phone numbers: SMS:" & sSMSPhoneNmb.Trim(Chr(0)) & " Call:" & sCallPhoneNmb.Trim(Chr(0))

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Logged_Data
                    Dim iUnitID As Integer = CInt(sUnitID)
                    ' Logged records start at byte 19. Byte 13 holds the count of logs left, and 4
                    ' trailing bytes are dropped, hence the length minus 23.
                    Dim sData As String = System.Text.Encoding.ASCII.GetString(receiveBytes, 19, receiveBytes.Length - 23)
                    sEnDeDataStream = sData
                    Dim sIP As String = ep.Address.ToString
                    ' A record already stored is not added again, so a resent log entry creates no
                    ' duplicate.
                    If Not CheckDataLogExist(sData) Then
                        AddToGPRSlog(iUnitID, sData, sIP)
                    End If
                    'send reply
                    Dim sOrigID As String = "00000000" & sUnitID
                    ' This left-pads the ID to 8 characters. For example, "1234" becomes
                    ' "000000001234", and removing 4 characters leaves "00001234".
                    sOrigID = sOrigID.Remove(0, sUnitID.Length)
                    Dim bLogsLeft As Byte = receiveBytes(13)
                    ' While the unit reports logs left, each reply asks for the next one, so the
                    ' download continues one packet at a time until the count reaches 0.
                    If bLogsLeft <> 0 Then
                        Dim bReadNextCommand As Byte() = ClsGTVTGPRSTransCommand.ReadLoggedData(sOrigID, bLogsLeft, 1)
                        client.Send(bReadNextCommand, bReadNextCommand.Length, ep)
                    End If

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Alarms

                    Dim iUnitID As Integer = CInt(sUnitID)


                    ' The raw alarm byte is stored for every unit, whether or not it is the one
                    ' shown.
                    Dim iAlarm As Int16 = receiveBytes(13)
                    AddToAlarms(iUnitID, iAlarm)

                    Dim sAlarmCode As String = "&H" & BitConverter.ToString(receiveBytes, 13, 1)
                    ' The same byte is read as hex and cast to EnumAlarm. An undefined code
                    ' matches no Case below and shows as a number in the log text.
                    Dim eAlarm As ClsGTVTGPRSTransCommand.EnumAlarm = CInt(sAlarmCode)
                    ' Sensor indicators reflect only the currently active connection; alarms from
                    ' other units change nothing here.
                    If iUnitID = iActiveConnectionID Then
                        Select Case eAlarm
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.SOSButton_Pressed_Input1_Active
                                Sensors1.SOS = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.SOSButton_Released_Input1_InActive
                                Sensors1.SOS = 0
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.ButtonB_Pressed_Input2_Active
                                ' Button B sets Engine to 2 rather than 1.
                                Sensors1.Engine = 2
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.ButtonB_Released_Input2_InActive
                                Sensors1.Engine = 0
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.ButtonC_Pressed_Input3_Active
                                Sensors1.AD3 = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.ButtonC_Released_Input3_InActive
                                Sensors1.AD3 = 0
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.Input4_Active
                                Sensors1.AD4 = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.Input4_InActive
                                Sensors1.AD4 = 0
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.Input5_Active
                                Sensors1.AD5 = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.Input5_InActive
                                Sensors1.AD5 = 0
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.Input6_Active
                                Sensors1.AD6 = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.Input6_InActive
                                Sensors1.AD6 = 0
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.Input7_Active
                                Sensors1.AD7 = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.Input7_InActive
                                Sensors1.AD7 = 0
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.OverSpeed
                                Sensors1.Speeding = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.LowBattery
                                Sensors1.Battery = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.MovementAlarm
                                Sensors1.Movement = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.GeoFenceAlarm
                                Sensors1.Geofence = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.External_power_cut_alarm
                                Sensors1.PowerCut = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.GPS_Antenna_Cut
                                Sensors1.GpsAntennaCut = 1
                            Case ClsGTVTGPRSTransCommand.EnumAlarm.Veer_report
                                Sensors1.Heading_Change = 1
                        End Select
                    End If

                    sEnDeDataStream = "Alarm: " & eAlarm.ToString.Replace("_", " ")
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_by_Interval_Response
                    Dim sData As String = BitConverter.ToString(receiveBytes, 13, receiveBytes.Length - 17).Replace("-", "")
                    ' CBool of the first hex byte gives False for "00" (Failure) and True for a
                    ' nonzero value such as "01".
                    If Not CBool(sData.Substring(0, 2)) Then
                        sEnDeDataStream = "Failure!"
                    Else
                        ' The remaining hex digits are read as the new interval. For example,
                        ' "01003C" gives success with 60.
                        sEnDeDataStream = "Success! New interval:" & CInt("&H" & sData.Remove(0, 2))
                    End If
                    'received ACK for setting new interval
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Login
                    Dim sOrigID As String = "00000000" & sUnitID
                    sOrigID = sOrigID.Remove(0, sUnitID.Length)
                    ' A login is always answered with a success flag, and the unit is then marked
                    ' online.
                    Dim bLoginConfirmed As Byte() = ClsGTVTGPRSTransCommand.LoginConfirmed(sOrigID, ClsGTVTGPRSTransCommand.EnumLoginFlag.Successed)


                    client.Send(bLoginConfirmed, bLoginConfirmed.Length, ep)
                    SetStatusToID(CInt(sUnitID), Connection.eStatus.ONline, Date.Now.ToLocalTime())

                    sEnDeDataStream = "Login confirmed!"
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.NotSupportThisCommand
                    sEnDeDataStream = "Command not supported!"
                Case Else
                    ' The dashes are kept here, so the first two characters are exactly the first
                    ' payload byte.
                    Dim sData As String = BitConverter.ToString(receiveBytes, 13, receiveBytes.Length - 17)
                    If Not CBool(sData.Substring(0, 2)) Then
                        sEnDeDataStream = "Failure!"
                    Else
                        sEnDeDataStream = "Success!"
                    End If

            End Select
            ' A summary line is logged for every packet that reaches this point.
            AddToGPRSinfo("Received from: '" & GetNameFromID(sUnitID) & "' command: '" & eCommand.ToString.Replace("_", " ") & "' data: '" & sEnDeDataStream & "'")
            ' Re-arming must come last. Any exception before it skips this call and falls to the
            ' catch blocks.
            client.BeginReceive(AddressOf RecvUdp, client)

        Catch ex As System.ObjectDisposedException
        Catch ex As Exception
            ' ObjectDisposedException, raised once AsyncReceiveDataUDP closes the socket, is
            ' swallowed without re-arming, which ends the loop. Any other error is logged and the
            ' receive is re-armed so one bad packet does not stop reception.
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_RecvUdp", Err, ex)
            If client IsNot Nothing Then
                AddToGPRSinfo("Error: " & ex.Message)
                Try
                    client.BeginReceive(AddressOf RecvUdp, client)
                Catch ex1 As Exception

                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Expires queued commands: sent entries after more than 10 minutes, unsent ones after more
    ''' than 60. DateDiff counts minute boundaries crossed, not elapsed seconds.
    ''' </summary>
    Private Sub tCheckOldCommands_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tCheckOldCommands.Elapsed
        Try
            ' Iterating a ToArray copy lets Remove change alTrackerCommands during the loop
            ' without breaking the enumeration.
            For Each CurrentCommand As clsTrackerCommand In alTrackerCommands.ToArray()
                If CurrentCommand.bSent Then
                    If DateDiff(DateInterval.Minute, CurrentCommand.dtDate, Date.Now) > 10 Then
                        alTrackerCommands.Remove(CurrentCommand)
                    End If
                Else
                    If DateDiff(DateInterval.Minute, CurrentCommand.dtDate, Date.Now) > 60 Then
                        alTrackerCommands.Remove(CurrentCommand)
                    End If
                End If
            Next
        Catch ex As Exception
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_tCheckOldCommands_Elapsed", Err, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called from socket callback threads. When off the UI thread, it re-invokes itself through
    ''' Invoke so the list is touched only on the UI thread.
    ''' </summary>
    Private Sub AddToGPRSinfo(ByVal message As String)
        If lstCommandLog.InvokeRequired Then
            Dim d As New AddToGPRSinfoCallback(AddressOf AddToGPRSinfo)
            lstCommandLog.Invoke(d, New Object() {message})
        Else
            ' Inserting at index 0 keeps the newest message at the top.
            lstCommandLog.Items.Insert(0, Date.Now.ToString & ": " & message)
        End If
    End Sub

    ''' <summary>
    ''' Marshals to the UI thread the same way as AddToGPRSinfo and puts the newest alarm first,
    ''' with connection and alarm text as subitems.
    ''' </summary>
    Private Sub AddToGPRSalarms(ByVal dateandtime As String, ByVal connection As String, ByVal alarm As String)
        If lvwAlarms.InvokeRequired Then
            Dim d As New AddToGPRSalarmsCallback(AddressOf AddToGPRSalarms)
            lvwAlarms.Invoke(d, New Object() {dateandtime, connection, alarm})
        Else
            With lvwAlarms.Items.Insert(0, dateandtime)
                .SubItems.Add(connection)
                .SubItems.Add(alarm)
            End With
        End If
    End Sub

#End Region

End Class
