Imports System.Data.SQLite
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports PublicGP

''' <summary>
''' The tracker server and the device commands. The test plays the tracker unit: it sends the
''' unit's datagrams over loopback to the program's listening port (LocalPort 21001) and reads what
''' the program answers, and it plays the gateway at the admin's ServerIP and ServerPort
''' (127.0.0.1:21000) where the client mode sends commands.
''' </summary>
Public Class TrackerServerTests
    Implements IDisposable

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private ReadOnly Program As New IPEndPoint(IPAddress.Loopback, 21001)
    Private ReadOnly Unit As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))

    ''' <summary>A vehicle's report (8 fields), at a fixed GPS time: 2024-05-06 07:08:09 UTC.</summary>
    Private Const VehicleReport As String = "070809.000,A,4037.6800,N,02256.7000,E,10.00,145.00,060524|0.9|10.5|0110|03FC,012A,0203,0000,0000,0000,0000,0000|202-01-1A2B|1F|002A"
    Private Const PersonalReport As String = "070809.000,A,4037.6800,N,02256.7000,E,10.00,145.00,060524|1.5|20.0|0011"

    Public Sub New()
        Db.Seed()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm In Application.OpenForms.OfType(Of PublicGP.PublicGP).ToArray()
            frm.Close()
        Next
        ' The saved "receive" setting goes back to off, and the listener lets go of the port.
        Dim settings As New clsSettings
        settings.AutomaticReceiving = False
        Pump(Function() Not Listening())
        Unit.Close()
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Whether a socket listens on the program's port: the listener thread binds it a moment after
    ''' "receive" is ticked, and lets it go a moment after it is unticked.
    ''' </summary>
    Private Shared Function Listening() As Boolean
        Return NetworkInformation.IPGlobalProperties.GetIPGlobalProperties().GetActiveUdpListeners().Any(Function(l) l.Port = 21001)
    End Function

    ''' <summary>A datagram of a unit: "$$", the length, the ID, the command, the data, the CRC, CR LF.</summary>
    Private Shared Function Datagram(ByVal id As String, ByVal command As ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand, ByVal data As Byte()) As Byte()
        Dim bytes As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("$$"))
        Dim length = 17 + data.Length
        bytes.AddRange({CByte(length \ 256), CByte(length Mod 256)})
        Dim hexID = id.PadRight(14, "F"c)
        For i = 0 To 12 Step 2
            bytes.Add(Convert.ToByte(hexID.Substring(i, 2), 16))
        Next
        bytes.AddRange({CByte(command \ 256), CByte(command Mod 256)})
        bytes.AddRange(data)
        bytes.AddRange(New Crc16Ccitt().ComputeChecksumBytes(bytes.ToArray()))
        bytes.AddRange({CByte(13), CByte(10)})
        Return bytes.ToArray()
    End Function

    Private Shared Function Ascii(ByVal s As String) As Byte()
        Return Text.Encoding.ASCII.GetBytes(s)
    End Function

    ''' <summary>
    ''' Sends the unit's datagram to the listening port and waits until the command log shows a new
    ''' line holding the text.
    ''' </summary>
    Private Function FromUnit(ByVal frm As PublicGP.PublicGP, ByVal packet As Byte(), ByVal logged As String) As String
        Dim before = frm.lstCommandLog.Items.Count
        Unit.Send(packet, packet.Length, Program)
        Dim line As String = Nothing
        Pump(Function()
                 line = frm.lstCommandLog.Items.Cast(Of String).Take(frm.lstCommandLog.Items.Count - before).FirstOrDefault(Function(l) l.Contains(logged))
                 Return line IsNot Nothing
             End Function)
        Assert.True(line IsNot Nothing, "no log line with " & logged)
        Return line
    End Function

    ''' <summary>The next datagram that reaches the socket, or Nothing.</summary>
    Private Shared Function Received(ByVal socket As UdpClient, Optional ByVal ms As Integer = 3000) As Byte()
        If Not Pump(Function() socket.Available > 0, ms) Then Return Nothing
        Dim ep As IPEndPoint = Nothing
        Return socket.Receive(ep)
    End Function

    ''' <summary>
    ''' Checks a packet to a unit against the format ("@@", its whole length, the ID padded with F,
    ''' the command, the data, the CRC16 of Crc16Ccitt over all before it, CR LF) and returns its data.
    ''' </summary>
    Private Shared Function DataOf(ByVal packet As Byte(), ByVal id As String, ByVal command As ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand) As Byte()
        Assert.NotNull(packet)
        Assert.Equal("@@", Text.Encoding.ASCII.GetString(packet, 0, 2))
        Assert.Equal(packet.Length, packet(2) * 256 + packet(3))
        Assert.Equal(id & "FFFFFF", BitConverter.ToString(packet, 4, 7).Replace("-", ""))
        Assert.Equal(command, CType(packet(11) * 256 + packet(12), ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand))
        Assert.Equal(New Crc16Ccitt().ComputeChecksumBytes(packet.Take(packet.Length - 4).ToArray()), packet.Skip(packet.Length - 4).Take(2).ToArray())
        Assert.Equal(New Byte() {13, 10}, packet.Skip(packet.Length - 2).ToArray())
        Return packet.Skip(13).Take(packet.Length - 17).ToArray()
    End Function

    ''' <summary>Unfolds the menu panel and its command panel, as the user's clicks on their captions do.</summary>
    Private Shared Sub OpenCommandPanel(ByVal frm As PublicGP.PublicGP)
        CObj(frm.Controls.Find("panelMenu", True)(0)).Expand = True
        frm.XPanderPanelCMD.Expand = True
        Application.DoEvents()
    End Sub

    Private Shared Sub ChooseContact(ByVal frm As PublicGP.PublicGP, ByVal id As Integer)
        frm.cboCmdContacts.SelectedItem = frm.cboCmdContacts.Items.Cast(Of MyComboItem).First(Function(c) c.ID = id)
    End Sub

    Private Shared Function Queued(ByVal frm As PublicGP.PublicGP) As List(Of clsTrackerCommand)
        Return CType(GetType(PublicGP.PublicGP).GetField("alTrackerCommands", Hidden).GetValue(frm), List(Of clsTrackerCommand))
    End Function

    Private Shared Function SQLite(ByVal sql As String) As Object
        Using c As New SQLiteConnection(modServerSQLite.conn)
            c.Open()
            Return New SQLiteCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Server mode for the admin, with an empty SQLite log.</summary>
    Private Shared Sub ServerMode()
        Db.Scalar("UPDATE GPSusers SET WorkingType=1 WHERE ID=1")
        SQLite("DELETE FROM GPSlog; DELETE FROM GPSalarms")
    End Sub

#End Region

#Region "Receiving"

    <Fact>
    Public Sub ReceivingStoresReportsWithAFixInMySQLUntilStopped()
        Dim frm = Db.OpenMainWindow()
        frm.chkCommandReceive.Checked = True
        Assert.True(Pump(AddressOf Listening))
        Assert.Equal("Delivery van", FromUnit(frm, Datagram("00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Location_Info, Ascii(VehicleReport)), "Location Info").Split("'"c)(1))
        Assert.Equal("2024-05-06 07:08:09 1001 127.0.0.1 40.62800000 22.94500000 10.50 18.52 145.00 0.90 0 1 1 0 12.60 44 515 0 202-01-1A2B 31 42",
                     Db.Scalar("SELECT CONCAT_WS(' ', DateAndTime, UserID, IPaddress, Position_Latitude, Position_Longitude, Position_Altitude, Speed, Direction, HDOP, StateOut1, StateOut2, StateIn1, StateIn2, External_Battery, Fuel_Level, AD3, AD4, BaseID, CSQ, Journey) FROM GPSlog ORDER BY ID DESC LIMIT 1"))
        Dim count = CInt(Db.Scalar("SELECT COUNT(*) FROM GPSlog"))
        ' No fix (status V): not stored. A bad datagram: logged, and receiving goes on.
        FromUnit(frm, Datagram("00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Location_Info, Ascii(VehicleReport.Replace(",A,", ",V,"))), "Location Info")
        FromUnit(frm, {1, 2, 3}, "Error: ")
        FromUnit(frm, Datagram("00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Location_Info, Ascii(PersonalReport)), "Pocket tracker")
        Assert.Equal(count + 1, CInt(Db.Scalar("SELECT COUNT(*) FROM GPSlog")))
        Assert.Equal("1002 0 1 -1 -1 1 1.50", Db.Scalar("SELECT CONCAT_WS(' ', UserID, StateOut1, StateOut2, StateIn1, StateIn2, AD3, HDOP) FROM GPSlog ORDER BY ID DESC LIMIT 1"))
        ' Unticked, the port is let go and nothing more is stored.
        frm.chkCommandReceive.Checked = False
        Assert.True(Pump(Function() Not Listening()))
        Dim packet = Datagram("00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Location_Info, Ascii(PersonalReport))
        Unit.Send(packet, packet.Length, Program)
        Pump(Function() False, 500)
        Assert.Equal(count + 1, CInt(Db.Scalar("SELECT COUNT(*) FROM GPSlog")))
        Assert.EndsWith(": Receiving stopped.", frm.lstCommandLog.Items(0).ToString)
    End Sub

    <Fact>
    Public Sub AnAlarmIsStoredAndLightsTheSensorOfTheActiveUnitOnly()
        Dim frm = Db.OpenMainWindow()
        frm.chkCommandReceive.Checked = True
        Assert.True(Pump(AddressOf Listening))
        ' The unit whose gauges are shown (issue 5 sets it when a unit is picked).
        GetType(PublicGP.PublicGP).GetField("iActiveConnectionID", Hidden).SetValue(frm, CShort(1001))
        Assert.Contains("'Alarm: OverSpeed'", FromUnit(frm, Datagram("00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Alarms, {&H11}), "Alarms"))
        FromUnit(frm, Datagram("00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Alarms, {&H1}), "Alarms")
        ' AlarmID holds the EnumAlarm value: &H11 = 17 OverSpeed, &H1 = 1 SOS.
        Assert.Equal("1001:17,1002:1", Db.Scalar("SELECT GROUP_CONCAT(UserID, ':', AlarmID ORDER BY ID) FROM GPSalarms WHERE ID > 2"))
        Assert.Equal(1S, frm.Sensors1.Speeding)
        Assert.NotEqual(1S, frm.Sensors1.SOS)
    End Sub

    <Fact>
    Public Sub ALoginIsAnsweredWithTheConfirmationToTheUnit()
        Dim frm = Db.OpenMainWindow()
        frm.chkCommandReceive.Checked = True
        Assert.True(Pump(AddressOf Listening))
        Assert.Contains("'Login confirmed!'", FromUnit(frm, Datagram("00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Login, {}), "command: 'Login'"))
        Assert.Equal(New Byte() {ClsGTVTGPRSTransCommand.EnumLoginFlag.Successed}, DataOf(Received(Unit), "00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Login_Confirmation))
    End Sub

    <Fact>
    Public Sub LoggedDataAreStoredOnceAndTheNextBlockIsAsked()
        Dim frm = Db.OpenMainWindow()
        frm.chkCommandReceive.Checked = True
        Assert.True(Pump(AddressOf Listening))
        ' Byte 13 counts the blocks left; the logged report starts at byte 19.
        Dim packet = Datagram("00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Logged_Data, New Byte() {3, 0, 0, 0, 0, 0}.Concat(Ascii(VehicleReport)).ToArray())
        For i = 1 To 2
            FromUnit(frm, packet, "Read Logged Data")
            Dim data = DataOf(Received(Unit), "00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Logged_Data)
            Assert.Equal(New Byte() {3, 0, 1}, {data(0), data(2), data(3)})
        Next
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM GPSlog WHERE DateAndTime = '2024-05-06 07:08:09' AND UserID = 1001")))
    End Sub

    <Fact>
    Public Sub OtherAnswersAreLoggedWithTheUnitsName()
        Dim frm = Db.OpenMainWindow()
        frm.chkCommandReceive.Checked = True
        Assert.True(Pump(AddressOf Listening))
        Assert.EndsWith("Received from: 'Delivery van' command: 'Get SN IMEI' data: 'Serial:SN77 IMEI:356789012345678 Firmware:V1.2'",
                        FromUnit(frm, Datagram("00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Get_SN_IMEI, Ascii("SN77,356789012345678,V1.2")), "Get SN IMEI"))
        ' The interval comes as two bytes (units of 10 s): &H012C = 300.
        Assert.EndsWith("Received from: 'Pocket tracker' command: 'Read Interval' data: 'Interval is: 3000s'",
                        FromUnit(frm, Datagram("00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Interval, {&H1, &H2C}), "Read Interval"))
        Assert.EndsWith("data: 'Success! New interval:300'",
                        FromUnit(frm, Datagram("00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_by_Interval_Response, {&H1, &H1, &H2C}), "Track by Interval Response"))
    End Sub

    <Fact>
    Public Sub InServerModeAReportIsStoredInSQLiteAndGetsTheQueuedCommand()
        ServerMode()
        ' The saved setting ticks "receive" at load.
        Dim settings As New clsSettings
        settings.AutomaticReceiving = True
        Dim frm = Db.OpenMainWindow()
        Assert.True(frm.chkCommandReceive.Checked)
        Assert.True(Pump(AddressOf Listening))
        OpenCommandPanel(frm)
        ChooseContact(frm, 1001)
        frm.cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumVehicleGPRSCommand.Track_on_Demand
        frm.btnCommandSend.PerformClick()
        Assert.Equal(1, Queued(frm).Count)
        Dim report = Datagram("00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Location_Info, Ascii(VehicleReport))
        FromUnit(frm, report, "Location Info")
        Assert.Empty(DataOf(Received(Unit), "00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_on_Demand))
        Assert.Equal("2024-05-06 07:08:09 1001 40.628 18.52 12.6 44 31", SQLite("SELECT DateAndTime || ' ' || UserID || ' ' || Position_Latitude || ' ' || Speed || ' ' || External_Battery || ' ' || Fuel_Level || ' ' || CSQ FROM GPSlog"))
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM GPSlog WHERE DateAndTime = '2024-05-06 07:08:09'")))
        ' Sent once only.
        FromUnit(frm, report, "Location Info")
        Assert.Null(Received(Unit, 300))
    End Sub

    <Fact>
    Public Sub TheOldCommandsCheckRemovesThoseLeftTooLong()
        ServerMode()
        Dim frm = Db.OpenMainWindow()
        frm.chkCommandReceive.Checked = True
        Assert.True(Pump(AddressOf Listening))
        OpenCommandPanel(frm)
        frm.cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumVehicleGPRSCommand.Get_SN_IMEI
        ChooseContact(frm, 1001)
        frm.btnCommandSend.PerformClick()
        ChooseContact(frm, 1002)
        frm.btnCommandSend.PerformClick()
        FromUnit(frm, Datagram("00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Location_Info, Ascii(VehicleReport)), "Location Info")
        Assert.NotNull(Received(Unit))
        ' A sent command goes after 10 minutes, one not yet sent after 60. The check runs every
        ' minute; here it is made to run at once.
        For Each pending In Queued(frm)
            pending.dtDate = Date.Now.AddMinutes(-30)
        Next
        CType(GetType(PublicGP.PublicGP).GetField("_tCheckOldCommands", Hidden).GetValue(frm), Timers.Timer).Interval = 50
        Assert.True(Pump(Function() Queued(frm).Count = 1))
        Assert.Equal("00001002", Queued(frm).Single.sUnitID)
        Queued(frm).Single.dtDate = Date.Now.AddMinutes(-61)
        Assert.True(Pump(Function() Queued(frm).Count = 0))
    End Sub

#End Region

#Region "Sending"

    <Fact>
    Public Sub SendSendsTheCommandToTheChosenContactOrEverySelectedOne()
        ' A gateway port above the range of a Short.
        Db.Scalar("UPDATE GPSusers SET ServerPort=41000 WHERE ID=1")
        Using gateway As New UdpClient(New IPEndPoint(IPAddress.Loopback, 41000))
            Dim frm = Db.OpenMainWindow()
            OpenCommandPanel(frm)
            frm.cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumVehicleGPRSCommand.Track_by_Interval
            frm.cboCommandParameter.Text = "300"
            ChooseContact(frm, 1001)
            frm.btnCommandSend.PerformClick()
            ' The interval goes as two bytes, high first.
            Assert.Equal(New Byte() {1, 44}, DataOf(Received(gateway), "00001001", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_by_Interval))
            Assert.EndsWith("Sent to: 'Delivery van' command: 'Track by Interval' data: '300||'", frm.lstCommandLog.Items(0).ToString)
            ' "* All selected *": both seeded units are selected.
            frm.cboCmdContacts.SelectedIndex = 0
            frm.btnCommandSend.PerformClick()
            Dim ids = {Received(gateway), Received(gateway)}.Select(Function(p) BitConverter.ToString(p, 4, 4).Replace("-", "")).OrderBy(Function(s) s)
            Assert.Equal({"00001001", "00001002"}, ids)
        End Using
    End Sub

    <Fact>
    Public Sub TheDeviceTypeAndTheParameterControlsMakeTheData()
        Using gateway As New UdpClient(New IPEndPoint(IPAddress.Loopback, 21000))
            Dim frm = Db.OpenMainWindow()
            OpenCommandPanel(frm)
            frm.cboDeviceType.SelectedItem = PublicGP.PublicGP.TrackerType.Personal
            Assert.Equal([Enum].GetValues(GetType(ClsGTVTGPRSTransCommand.EnumPersonalGPRSCommand)).Cast(Of Object), frm.cboCommandList.Items.Cast(Of Object))
            ChooseContact(frm, 1002)
            ' A personal unit has three inputs; the second is set to alarm on press and release.
            frm.cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumPersonalGPRSCommand.Triggered_Alarms
            Assert.Equal({"Input1", "Input2", "Input3"}, frm.cboCommandParameter.Items.Cast(Of String))
            frm.cboCommandParameter.SelectedIndex = 1
            frm.cboCmdParValue.SelectedItem = ClsGTVTGPRSTransCommand.EnumButtonAlarms.AlarmWhenButtonPressAndRelease
            Assert.Equal("020", frm.txtCmdParValue2.Text)
            frm.btnCommandSend.PerformClick()
            Assert.Equal(New Byte() {&H31, &H33, &H31}, DataOf(Received(gateway), "00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Triggered_Alarms))
            ' "Delete/Read" sets the last byte of a logged data request.
            frm.cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumPersonalGPRSCommand.Read_Logged_Data
            frm.cboCommandParameter.SelectedIndex = 1
            frm.btnCommandSend.PerformClick()
            Assert.Equal(1, CInt(DataOf(Received(gateway), "00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Logged_Data)(3)))
            ' The first mode in the list goes as 0.
            frm.cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumPersonalGPRSCommand.ChangeIPPortAPN
            frm.cboCommandParameter.SelectedIndex = 0
            frm.txtCmdParValue.Text = "127.0.0.1:21001"
            frm.txtCmdParValue2.Text = "apn"
            frm.btnCommandSend.PerformClick()
            Assert.Equal("0,127.0.0.1,21001,apn", Text.Encoding.ASCII.GetString(DataOf(Received(gateway), "00001002", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.ChangeIPPortAPN)))
        End Using
    End Sub

    <Fact>
    Public Sub AParameterOutOfRangeIsRefusedAndNothingSent()
        Using gateway As New UdpClient(New IPEndPoint(IPAddress.Loopback, 21000)), dlg As New Dialogs
            Dim frm = Db.OpenMainWindow()
            OpenCommandPanel(frm)
            frm.cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumVehicleGPRSCommand.Track_by_Interval
            frm.cboCommandParameter.Text = "70000"
            ChooseContact(frm, 1001)
            frm.btnCommandSend.PerformClick()
            Assert.Equal({"Parameter not correct!"}, dlg.Texts)
            Assert.Null(Received(gateway, 500))
        End Using
    End Sub

#End Region

#Region "A tracker on TCP"

    ''' <summary>The next whole packet on the stream; its third and fourth bytes give its length.</summary>
    Private Shared Function Packet(ByVal stream As NetworkStream) As Byte()
        Dim bytes(3) As Byte
        Dim count = 0
        While count < bytes.Length
            Dim read = stream.Read(bytes, count, bytes.Length - count)
            Assert.NotEqual(0, read)
            count += read
            If count = 4 Then Array.Resize(bytes, bytes(2) * 256 + bytes(3))
        End While
        Return bytes
    End Function

    <Fact>
    Public Sub ATcpTrackerIsAnsweredForEachPacketPassesTheSecurityCheckAndGetsRetries()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using tracker As New TcpClient
            tracker.Connect(CType(listener.LocalEndpoint, IPEndPoint))
            Dim server As New ClsSocketGTVT(listener.AcceptSocket(), "en-US")
            Dim stream = tracker.GetStream()
            stream.ReadTimeout = 5000
            Try
                ' Two logins in one write, then one cut in two: each gets its confirmation.
                Dim login = Function(id As String) Datagram(id, ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Login, {})
                Dim confirmed = Function(id As String) ClsGTVTGPRSTransCommand.LoginConfirmed(id, ClsGTVTGPRSTransCommand.EnumLoginFlag.Successed)
                stream.Write(login("00001001").Concat(login("00001002")).ToArray(), 0, 34)
                Assert.Equal(confirmed("00001001"), Packet(stream))
                Assert.Equal(confirmed("00001002"), Packet(stream))
                stream.Write(login("00001003"), 0, 9)
                Threading.Thread.Sleep(300)
                stream.Write(login("00001003"), 9, 8)
                Assert.Equal(confirmed("00001003"), Packet(stream))

                ' The tracker answers the security challenge with its check code. A wrong answer
                ' would get the "format" command.
                server.sendSecurityCommand()
                Dim challenge = DataOf(Packet(stream), "00001003", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Sec_Test)
                Dim answer(7) As Byte
                ClsSocketGTVT.CalcCheckCode(answer, challenge, 8, &H53A6)
                stream.Write(Datagram("00001003", ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Sec_Test, answer), 0, 25)
                Assert.False(tracker.Client.Poll(1500000, SelectMode.SelectRead))

                ' A batch command goes, then again on each of its three retries.
                Dim command = Text.Encoding.ASCII.GetString(ClsGTVTGPRSTransCommand.GetSNIMEI("00001003"))
                server.m_timRetryCommand.Interval = 100
                server.addBatchCommand(command, "")
                server.sendBatchCommand()
                For i = 1 To 4
                    Assert.Equal(Ascii(command), Packet(stream))
                Next
            Finally
                server.Close()
                listener.Stop()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AnMT88FrameHoldsItsLengthAndTheTwoHexDigitsOfItsByteSum()
        ' "@@", the flag, the length of ",123,A10*", the sum and CR LF, and those.
        Dim frame = ClsMT88GPRSTransCommand.getServerToTerminalCommand("123", "A10", New Byte() {})
        Assert.Equal("13,123,A10*", Text.Encoding.ASCII.GetString(frame, 3, 11))
        Dim sum = frame.Take(14).Sum(Function(b) CInt(b)) Mod 256
        Assert.Equal(sum.ToString("X2") & vbCrLf, Text.Encoding.ASCII.GetString(frame, 14, frame.Length - 14))
        ' The text form writes each separator as its two hex digits.
        Dim textFrame = ClsMT88GPRSTransCommand.getServerToTerminalCommand("F", "123", "A10", "5")
        Assert.Equal("4040F182C1232CA102C52A", textFrame.Substring(0, 22))
        Assert.Equal(ClsMT88GPRSTransCommand.getCheckSum(textFrame.Substring(0, 22)) & "0D0A", textFrame.Substring(22))
        Assert.Equal("83", ClsMT88GPRSTransCommand.getCheckSum("AB"))
    End Sub

#End Region

End Class
