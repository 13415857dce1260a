' Builds the byte frames a server sends to a terminal identified by a hex ID string. Each public
' Shared builder turns its arguments into a payload and hands it, with a code from
' EnumGTVTGPRSCommand, to getServerToTerminalCommand. A payload is made of single enum bytes,
' big-endian integers, ASCII text or zero-padded fields. getServerToTerminalCommand lays out "@@",
' a two-byte length, the packed ID, the two-byte code, the data, a checksum from Crc16Ccitt and CR
' LF. bytesAdd, PadBytes and HexStringToBytes are the shared byte helpers, and no state is kept
' between calls.
Imports System.Text

Public Class ClsGTVTGPRSTransCommand

#Region "Appendix 3 Command Code"
    ''' <summary>
    ''' Each name shared by the three command enums has the same value in all of them. Only
    ''' EnumGTVTGPRSCommand reaches getServerToTerminalCommand, which writes the value as two bytes,
    ''' high byte first.
    ''' </summary>
    Public Enum EnumVehicleGPRSCommand
        Authorization = &H4103
        ChangeIPPortAPN = &H4155
        Distance_Interval = &H4303
        Extended_Settings = &H4108
        Format = &H5503
        GeoFence_Circle = &H4302
        Get_SN_IMEI = &H9001
        GPS_Antenna_Cut = &H4150
        Heartbeat = &H5199
        Initialization = &H4110
        Listen = &H4130
        Location_Info = &H9955
        Log_by_Interval = &H4131
        Movement_Alarm = &H4106
        Output_Control_Limited_Below10kmh_VTOnly = &H4114
        Output_Control_Limited_Below20kmh_VTOnly = &H5114
        Output_Control_Unlimited_VTOnly = &H4115
        Overspeed = &H4105
        Power_Down = &H4126
        Read_Authorization = &H9003
        Read_Interval = &H9002
        Read_Logged_Data = &H9016
        Reboot_GPS = &H4902
        Shock_Sensor = &H4135
        Sleep_Mode = &H4113
        Time_Zone = &H4132
        Track_by_Interval = &H4102
        Track_on_Demand = &H4101
        Triggered_Alarms = &H4116
        Veer_Report = &H4136
    End Enum

    ''' <summary>
    ''' Holds every name from the other two command enums plus extra codes such as Login and
    ''' NotSupportThisCommand. Every value fits in 16 bits, as the two-byte code field of the frame
    ''' requires.
    ''' </summary>
    Public Enum EnumGTVTGPRSCommand
        Alarms = &H9999
        Authorization = &H4103
        Call_for_SMS = &H4137
        ChangeIPPortAPN = &H4155
        Clear_Distance = &H10FF
        Distance_Interval = &H4303
        Extended_Settings = &H4108
        Format = &H5503
        GeoFence_Circle = &H4302
        GeoFence_In_Alarm = &H4207
        GeoFence_Out_Alarm = &H4107
        Get_SN_IMEI = &H9001
        GPS_Antenna_Cut = &H4150
        Heartbeat = &H5199
        Initialization = &H4110
        Listen = &H4130
        Location_Info = &H9955
        Log_by_Interval = &H4131
        Login = &H5000
        Login_Confirmation = &H4000
        Movement_Alarm = &H4106
        NotSupportThisCommand = &HFFFF
        Output_Control_Limited_Below10kmh_VTOnly = &H4114
        Output_Control_Limited_Below20kmh_VTOnly = &H5114
        Output_Control_Unlimited_VTOnly = &H4115
        Overspeed = &H4105
        Power_Down = &H4126
        Read_Authorization = &H9003
        Read_Interval = &H9002
        Read_Logged_Data = &H9016
        Reboot_GPS = &H4902
        Sec_Test = &H9933
        Shock_Sensor = &H4135
        Sleep_Mode = &H4113
        Time_Zone = &H4132
        Track_by_Interval = &H4102
        Track_by_Interval_Response = &H5100
        Track_on_Demand = &H4101
        Triggered_Alarms = &H4116
        Veer_Report = &H4136
    End Enum

    Public Enum EnumPersonalGPRSCommand
        Authorization = &H4103
        ChangeIPPortAPN = &H4155
        Distance_Interval = &H4303
        Extended_Settings = &H4108
        Format = &H5503
        GeoFence_Circle = &H4302
        Get_SN_IMEI = &H9001
        Heartbeat = &H5199
        Initialization = &H4110
        Listen = &H4130
        Location_Info = &H9955
        Log_by_Interval = &H4131
        Movement_Alarm = &H4106
        Overspeed = &H4105
        Power_Down = &H4126
        Read_Authorization = &H9003
        Read_Interval = &H9002
        Read_Logged_Data = &H9016
        Reboot_GPS = &H4902
        Shock_Sensor = &H4135
        Sleep_Mode = &H4113
        Time_Zone = &H4132
        Track_by_Interval = &H4102
        Track_on_Demand = &H4101
        Triggered_Alarms = &H4116
        Veer_Report = &H4136

    End Enum

#End Region
#Region "Appendix 4 Alarm Protocol And Operate Table"
    Public Enum EnumAlarm
        Antenna_Thefted = &H76
        ButtonB_Pressed_Input2_Active = &H2
        ButtonB_Released_Input2_InActive = &H50
        ButtonC_Pressed_Input3_Active = &H3
        ButtonC_Released_Input3_InActive = &H33
        Crashed = &H77
        DemondReport = &H7A
        DistanceReport = &H79
        DistanceReport_GTVT = &H63
        EnterGPSBlindAlarm = &H15
        EnterSleep = &H74
        ExitGPSBlindAlarm = &H16
        ExitSleep = &H75
        External_power_cut_alarm = &H80
        External_Power_Off = &H73
        External_Power_On = &H72
        FallDown = &H7E
        GeoFenceAlarm = &H13
        GeoFenceInAlarm = &H70
        GeoFenceOutAlarm = &H71
        GPS_Antenna_Cut = &H53
        HeartBeat = &H120
        Input4_Active = &H4
        Input4_InActive = &H34
        Input5_Active = &H5
        Input5_InActive = &H35
        Input6_Active = &H6
        Input6_InActive = &H36
        Input7_Active = &H7
        Input7_InActive = &H37
        IntervalReport = &H7B
        Low_External_Power = &H69
        LowBattery = &H10
        MovementAlarm = &H12
        NoAlarm = 0
        OverSpeed = &H11
        PictureTaken = &H7F
        RFID = &H7D
        SOSButton_Pressed_Input1_Active = &H1
        SOSButton_Released_Input1_InActive = &H31
        Tow = &H7C
        TurnOnAlarm = &H20
        Veer_report = &H52

    End Enum
#End Region
#Region "Button Alarms"
    ''' <summary>
    ''' The TriggeredAlarms builders send one byte per button or input, in parameter order.
    ''' </summary>
    Public Enum EnumButtonAlarms
        AlarmWhenButtonPressAndRelease = &H33
        AlarmWhenButtonPress = &H31
        AlarmWhenButtonRelease = &H32
    End Enum
#End Region

#Region "SMS ON OFF"
    ''' <summary>
    ''' Becomes the first byte of the Authorization payload and the only byte of the
    ''' ReadAuthorization payload.
    ''' </summary>
    Public Enum EnumButtonNo
        AllButton = &HFF
        ButtonB = &H2
        ButtonC = &H3
        SOSButton = &H1
    End Enum
#End Region
#Region "Tun on Off SMS"
    ''' <summary>
    ''' ExtendedSettings sends one byte per setting, with 0 for off and 1 for on.
    ''' </summary>
    Public Enum EnumOffOnFlag
        [Off] = &H0
        [On] = &H1
    End Enum
#End Region
#Region "Indicates Authorization Successfully or failed"
    Public Enum EnumLoginFlag
        Failed = &H0
        Successed = &H1
    End Enum
#End Region
#Region "GPRMC Easy Reading Flag"
    ''' <summary>
    ''' Unlike EnumOffOnFlag, the enabling choice here is 0: EasyReading sends 0 and NoEasyReading
    ''' sends 1 in the second ExtendedSettings byte.
    ''' </summary>
    Public Enum EnumGPRMCEasyReadingFlag
        EasyReading = &H0
        NoEasyReading = &H1
    End Enum
#End Region
#Region "Sleep Mode Setting"
    ''' <summary>
    ''' SleepMode sends the level as a single payload byte, where 0 closes sleep.
    ''' </summary>
    Public Enum EnumSleepMode
        CloseSleep = &H0
        SleepLevel1 = &H1
        SleepLevel2 = &H2
        SleepLevel3 = &H3
    End Enum
#End Region

    ''' <summary>
    ''' MovementAlarm sends this as the single payload byte, and 0 cancels the alarm.
    ''' </summary>
    Public Enum EnumMovementAlarm
        CancelMovementAlarm = &H0
        CurrentLocation_Side_2_100 = &H3
        CurrentLocation_Side_2_1000 = &H7
        CurrentLocation_Side_2_200 = &H4
        CurrentLocation_Side_2_2000 = &H8
        CurrentLocation_Side_2_30 = &H1
        CurrentLocation_Side_2_300 = &H5
        CurrentLocation_Side_2_50 = &H2
        CurrentLocation_Side_2_500 = &H6
    End Enum

#Region "Output"
    ''' <summary>
    ''' The output-control builders send one byte per output, with 2 keeping the output's previous
    ''' state.
    ''' </summary>
    Public Enum EnumOutput
        CloseOutput = &H0
        OpenOutput = &H1
        RemainPreviousState = 2
    End Enum
#End Region

#Region "Call For SMS"
    Public Enum EnumCallForSMS
        SMSInGoogleMap = &H2
        SMSInNormal = &H1
        TurnOff = &H0
    End Enum
#End Region


    ''' <summary>
    ''' StillNotKnow is 0, so it is the value a field of this type holds until one is assigned.
    ''' </summary>
    Public Enum ProtocolType

        GTVTMT80 = 1
        MT88MVT = 2
        StillNotKnow = 0
    End Enum


    Public Shared Function ChangeIPPortAPN(ByVal id As String, ByVal mode As Integer, ByVal ip_port As String, ByVal apn_un_pass As String) As Byte()
        Dim data() As Byte
        ' The commas are inserted here, and mode is written as decimal text, so mode 1 makes the
        ' payload start with "1,".
        data = System.Text.Encoding.ASCII.GetBytes(mode & "," & ip_port & "," & apn_un_pass)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.ChangeIPPortAPN, data)
    End Function

    Public Shared Function GetSNIMEI(ByVal id As String) As Byte()
        ' Builders with no arguments pass an empty array, so with an ID of 14 hex digits or fewer
        ' the whole frame is 17 bytes.
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Get_SN_IMEI, New Byte() {})
    End Function


    Public Shared Function LoginConfirmed(ByVal id As String, ByVal flag As EnumLoginFlag) As Byte()
        ' The enum value becomes the single payload byte, 0 or 1.
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Login_Confirmation, New Byte() {flag})
    End Function

    Public Shared Function MovementAlarm(ByVal id As String, ByVal side As EnumMovementAlarm) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Movement_Alarm, New Byte() {side})
    End Function

    Public Shared Function Output_Control_Limited_Below10kmh_VT300(ByVal id As String, ByVal output As EnumOutput) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Output_Control_Limited_Below10kmh_VTOnly, New Byte() {output})
    End Function

    ''' <summary>
    ''' Sends five output states as five bytes in parameter order, under the same code the VT300
    ''' form uses with a single byte.
    ''' </summary>
    Public Shared Function Output_Control_Limited_Below10kmh_VT310(ByVal id As String, ByVal output1 As EnumOutput, ByVal output2 As EnumOutput, ByVal output3 As EnumOutput, ByVal output4 As EnumOutput, ByVal output5 As EnumOutput) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Output_Control_Limited_Below10kmh_VTOnly, New Byte() {output1, output2, output3, output4, output5})
    End Function

    Public Shared Function Output_Control_Limited_Below20kmh_VT300(ByVal id As String, ByVal output As EnumOutput) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Output_Control_Limited_Below20kmh_VTOnly, New Byte() {output})
    End Function

    Public Shared Function Output_Control_Limited_Below20kmh_VT310(ByVal id As String, ByVal output1 As EnumOutput, ByVal output2 As EnumOutput, ByVal output3 As EnumOutput, ByVal output4 As EnumOutput, ByVal output5 As EnumOutput) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Output_Control_Limited_Below20kmh_VTOnly, New Byte() {output1, output2, output3, output4, output5})
    End Function

    Public Shared Function Output_Control_Unlimited_VT300(ByVal id As String, ByVal output As EnumOutput) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Output_Control_Unlimited_VTOnly, New Byte() {output})
    End Function

    Public Shared Function Output_Control_Unlimited_VT310(ByVal id As String, ByVal output1 As EnumOutput, ByVal output2 As EnumOutput, ByVal output3 As EnumOutput, ByVal output4 As EnumOutput, ByVal output5 As EnumOutput) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Output_Control_Unlimited_VTOnly, New Byte() {output1, output2, output3, output4, output5})
    End Function

    ''' <summary>
    ''' Speed goes out as one raw byte, so only 0 to 255 can be expressed.
    ''' </summary>
    Public Shared Function Overspeed(ByVal id As String, ByVal speed As Byte) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Overspeed, New Byte() {speed})
    End Function

    Public Shared Function PowerDown(ByVal id As String, ByVal minutes As UInt16) As Byte()
        ' Values above 99 are rejected because the field is two ASCII digits.
        If minutes > 99 Then Throw New Exception("minutes only can from 1-99")
        ' Left-padding keeps the width at two digits: 5 becomes "05", bytes {&H30, &H35}.
        Dim convert_minutes As String = minutes.ToString.PadLeft(2, "0")
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(convert_minutes)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Power_Down, data)
    End Function

    Public Shared Function ReadAuthorization(ByVal id As String, ByVal but As EnumButtonNo) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Read_Authorization, New Byte() {but})
    End Function

    Public Shared Function ReadInterval(ByVal id As String) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Read_Interval, New Byte() {})
    End Function

    Public Shared Function ReadLoggedData(ByVal id As String, ByVal devicernd As Byte, ByVal flagDelete As Int16) As Byte()
        Dim rnd As New System.Random
        ' Random.Next excludes its upper bound, so this byte ranges from 0 to 254, and a fresh
        ' Random is made on each call.
        Dim mobilernd As Byte = rnd.Next(0, 255)
        ' The four payload bytes are in fixed order: devicernd, the random byte, a zero, then
        ' flagDelete. flagDelete must be within 0 to 255 to convert to a byte.
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Read_Logged_Data, New Byte() {devicernd, mobilernd, 0, flagDelete})
    End Function

    Public Shared Function RebootGPS(ByVal id As String) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Reboot_GPS, New Byte() {})
    End Function

    Public Shared Function ShockSensor(ByVal id As String, ByVal sensitivity As Integer) As Byte()
        ' The Integer is converted to its decimal string before encoding, so 3 is sent as the
        ' single character "3" rather than a raw byte 3.
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Shock_Sensor, System.Text.Encoding.ASCII.GetBytes(sensitivity))
    End Function

    Public Shared Function SleepMode(ByVal id As String, ByVal sleepmode1 As EnumSleepMode) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Sleep_Mode, New Byte() {sleepmode1})
    End Function

    Public Shared Function TimeZone(ByVal id As String, ByVal minutes As Integer) As Byte()
        ' Negative offsets keep their sign: -60 is sent as the three ASCII bytes "-", "6", "0".
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(minutes.ToString)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Time_Zone, data)
    End Function

    Public Shared Function TrackByInterval(ByVal id As String, ByVal interval As UInt16) As Byte()
        ' The interval is split big-endian into two raw bytes: 300 becomes {1, 44}, because 300 =
        ' 1×256 + 44.
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Track_by_Interval, New Byte() {interval \ 256, interval Mod 256})
    End Function

    Public Shared Function TrackByDistance(ByVal id As String, ByVal distance As UInt16) As Byte()
        ' Unlike TrackByInterval, the distance travels as decimal ASCII text, so 500 is sent as
        ' the three bytes "500".
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Distance_Interval, System.Text.Encoding.ASCII.GetBytes(distance))
    End Function

    Public Shared Function TrackOnDemand(ByVal id As String) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Track_on_Demand, New Byte() {})
    End Function
    Public Shared Function VeerReport(ByVal id As String, ByVal degree As UInt16) As Byte()
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(degree.ToString)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Veer_Report, data)
    End Function

    Public Shared Function GpsAntennaCut(ByVal id As String, ByVal alarm As Integer) As Byte()
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(alarm)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.GPS_Antenna_Cut, data)
    End Function

    Public Shared Function Heartbeat(ByVal id As String, ByVal interval As UInt16) As Byte()
        ' As in VeerReport and LogByInterval, the value becomes variable-length decimal text, so
        ' 60 takes two bytes and 600 takes three.
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(interval.ToString)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Heartbeat, data)
    End Function
    Public Shared Function Initialization(ByVal id As String) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Initialization, New Byte() {})
    End Function


    Public Shared Function Listen(ByVal id As String, ByVal listenNO As String) As Byte()
        Dim data() As Byte
        ' The number is ASCII, right-padded with zero bytes to 16. A longer number passes through
        ' untruncated and lengthens the payload.
        data = PadBytes(System.Text.Encoding.ASCII.GetBytes(listenNO), 16, 0)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Listen, data)
    End Function

    Public Shared Function LogByInterval(ByVal id As String, ByVal interval As UInt16) As Byte()
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(interval.ToString)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Log_by_Interval, data)
    End Function

    Public Shared Function TriggeredAlarms_GT(ByVal id As String, ByVal buttonSOS As EnumButtonAlarms, ByVal buttonB As EnumButtonAlarms, ByVal buttonC As EnumButtonAlarms) As Byte()
        ' GT form sends three bytes in the order SOS, B, C, under the same code as the VT300 and
        ' VT310 forms.
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Triggered_Alarms, New Byte() {buttonSOS, buttonB, buttonC})
    End Function

    Public Shared Function TriggeredAlarms_VT300(ByVal id As String, ByVal buttonSOS As EnumButtonAlarms) As Byte()
        ' VT300 form sends only the SOS setting, so its payload is one byte.
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Triggered_Alarms, New Byte() {buttonSOS})
    End Function

    Public Shared Function TriggeredAlarms_VT310(ByVal id As String, ByVal buttonSOS As EnumButtonAlarms, ByVal input2 As EnumButtonAlarms, ByVal input3 As EnumButtonAlarms, ByVal input4 As EnumButtonAlarms, ByVal input5 As EnumButtonAlarms) As Byte()
        ' VT310 form sends five bytes: SOS, then inputs 2 to 5.
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Triggered_Alarms, New Byte() {buttonSOS, input2, input3, input4, input5})
    End Function

    Public Shared Function Authorization(ByVal id As String, ByVal buttonno As EnumButtonNo, ByVal phoneforsms As String, ByVal phoneforcall As String) As Byte()
        Dim button As Byte() = New Byte() {buttonno}
        Dim phone1 As Byte() = PadBytes(System.Text.Encoding.ASCII.GetBytes(phoneforsms), 16, 0)
        Dim phone2 As Byte() = PadBytes(System.Text.Encoding.ASCII.GetBytes(phoneforcall), 16, 0)
        ' The layout is one button byte, the SMS number in 16 bytes, then the call number in 16
        ' bytes, giving 33 bytes. If the SMS number is longer than 16, the call number starts
        ' later.
        Dim data As Byte() = bytesAdd(bytesAdd(button, phone1), phone2)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Authorization, data)
    End Function
    ''' <summary>
    ''' Returns a new array holding bytes1 followed by bytes2, leaving both inputs unchanged. Two
    ''' empty inputs yield an empty array.
    ''' </summary>
    Private Shared Function bytesAdd(ByVal bytes1 As Byte(), ByVal bytes2 As Byte()) As Byte()
        Dim result As Byte() = New Byte(bytes1.Length + bytes2.Length - 1) {}
        Array.Copy(bytes1, result, bytes1.Length)
        Array.Copy(bytes2, 0, result, bytes1.Length, bytes2.Length)
        Return result
    End Function

    Public Shared Function CallForSMS(ByVal id As String, ByVal callforsms1 As EnumCallForSMS) As Byte()
        ' Convert.ToByte turns the enum's Integer value into the single payload byte.
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Call_for_SMS, New Byte() {System.Convert.ToByte(callforsms1)})
    End Function


    Public Shared Function ExtendedSettings(ByVal id As String, ByVal smsaftercall As EnumOffOnFlag, ByVal easyreading As EnumGPRMCEasyReadingFlag, ByVal autoHangup As EnumOffOnFlag, ByVal turnonalarmsms As EnumOffOnFlag, ByVal gpsblindarmsms As EnumOffOnFlag, ByVal stopLEDflashing As EnumOffOnFlag, ByVal powercutalarmsms As EnumOffOnFlag, ByVal buzzerwhencalling As EnumOffOnFlag) As Byte()
        Dim data() As Byte
        ' The ten slots are fixed by position. Parameters fill slots 0–3, 5, 6, 8 and 9 in
        ' declaration order, slot 4 is always 1 and slot 7 always 0. Inserting or reordering
        ' values would shift every later setting.
        data = New Byte() {smsaftercall, easyreading, autoHangup, turnonalarmsms, 1, gpsblindarmsms, stopLEDflashing, 0, powercutalarmsms, buzzerwhencalling}
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Extended_Settings, data)
    End Function

    Public Shared Function Format(ByVal id As String) As Byte()
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.Format, New Byte() {})
    End Function

    Public Shared Function GeoFenceCircle(ByVal id As String, ByVal latitude As String, ByVal longitude As String, ByVal radius As Int64, ByVal bIn As Boolean, ByVal bOut As Boolean) As Byte()
        ' Booleans joined with & become "True" or "False", and radius becomes decimal text. The
        ' latitude and longitude strings pass through as given, so the payload reads like
        ' lat,lon,100,True,False.
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(latitude & "," & longitude & "," & radius & "," & bIn & "," & bOut)
        Return getServerToTerminalCommand(id, EnumGTVTGPRSCommand.GeoFence_Circle, data)
    End Function

    ''' <summary>
    ''' Every builder in this class ends here. The result is a complete frame ready to send, with
    ''' the checksum covering all bytes from "@@" through the data.
    ''' </summary>
    Public Shared Function getServerToTerminalCommand(ByVal id As String, ByVal command As EnumGTVTGPRSCommand, ByVal data() As Byte) As Byte()

        Dim PRF As Byte() = System.Text.Encoding.ASCII.GetBytes("@@")
        Dim convertID As Byte() = StringIDToBytes(id)
        Dim cLF As Byte() = New Byte() {&HD, &HA}
        ' The code is written high byte first: Track_on_Demand (&H4101) becomes {&H41, &H01}.
        Dim convertCommand As Byte() = New Byte() {CInt(command) \ 256, CInt(command) Mod 256}
        ' The length counts the whole frame, including the checksum and CR LF: 2 + 2 + ID bytes +
        ' 2 + data + 2 + 2. With a 7-byte ID and no data, that is 17.
        Dim Len As Integer = PRF.Length + 2 + convertID.Length + convertCommand.Length + data.Length + 2 + cLF.Length
        ' Written big-endian like the code, so 17 becomes {0, 17}. The total must stay below 65536
        ' for the high byte to fit.
        Dim convertLen As Byte() = New Byte() {Len \ 256, Len Mod 256}
        Dim crc16 As New Crc16Ccitt
        ' The header, ID, code and data are joined first, because the checksum is computed over
        ' exactly these bytes.
        Dim all As Byte() = bytesAdd(bytesAdd(bytesAdd(bytesAdd(PRF, convertLen), convertID), convertCommand), data)
        Dim CRC16checksum As Byte() = crc16.ComputeChecksumBytes(all)

        ' Checksum then CR LF close the frame. Neither is part of the checksummed bytes.
        Return bytesAdd(bytesAdd(all, CRC16checksum), cLF)
    End Function
    Private Shared Function StringIDToBytes(ByVal id As String) As Byte()
        ' The ID is padded on the right with "F" to 14 hex digits, giving 7 bytes: "123456"
        ' becomes 12 34 56 FF FF FF FF. Longer IDs are not cut, and the frame length follows the
        ' real byte count. Non-hex characters make Convert.ToByte throw.
        Return HexStringToBytes(id.PadRight(14, "F"))
    End Function


    Private Shared Function HexStringToBytes(ByVal HexString As String) As Byte()
        ' An odd-length string gets a leading zero so the digits pair up: "ABC" becomes "0ABC",
        ' giving {&H0A, &HBC}.
        If HexString.Length Mod 2 = 1 Then HexString = "0" & HexString
        ' "/" yields a Double, but after the padding above the length is even, so the bound is
        ' exact.
        Dim ret((HexString.Length) / 2 - 1) As Byte
        For index As Integer = 0 To (HexString.Length) / 2 - 1
            ret(index) = Convert.ToByte(HexString.Substring(index * 2, 2), 16)
        Next
        Return ret
    End Function

    Private Shared Function PadBytes(ByVal origin As Byte(), ByVal padlen As Integer, ByVal padvalue As Byte) As Byte()
        ' Input already at or beyond padlen comes back as the same array, untruncated.
        If origin.Length >= padlen Then
            Return origin
        Else
            ' The new array is filled with padvalue first, then the original bytes are copied over
            ' its start.
            Dim padresult As Byte() = New Byte(padlen - 1) {}
            For i As Integer = 0 To padresult.Length - 1
                padresult(i) = padvalue

            Next
            Array.Copy(origin, padresult, origin.Length)
            Return padresult
        End If
    End Function

End Class
