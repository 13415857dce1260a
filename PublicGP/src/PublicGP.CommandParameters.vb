' The two handlers below drive the GPRS command editor of this form. Picking a command in
' cboCommandList first resets every parameter control to one baseline. It then lets that command
' fill cboCommandParameter and set labels, tooltips, text lengths and which value boxes are
' enabled or visible. For the commands that carry a per-item digit string, the first handler
' writes that string into txtCmdParValue2 before it sets cboCommandParameter.SelectedIndex. That
' order lets the second handler, which fires on the index change, read the digit for the selected
' item and show it in cboCmdParValue. The form controls themselves are the only shared state.
Imports System.IO.Ports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports MySql.Data.MySqlClient
Imports GTVT_Common
Imports GTVT_ClsMobile
Imports GTVT_ClsMobiles
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

#Region "GPRS Control"

    ''' <summary>
    ''' Runs on every command change. The baseline reset comes first so each Case only has to state
    ''' how its command differs. A command with no Case keeps the baseline: an editable, empty
    ''' parameter box and two enabled 16-character value boxes.
    ''' </summary>
    Private Sub cboCommandList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCommandList.SelectedIndexChanged
        Try
            ' Loop counter, used only by the Overspeed and Time_Zone lists.
            Dim I As Integer
            cboCommandParameter.Enabled = True
            ' DataSource is cleared before Items.Clear because a WinForms ComboBox does not allow
            ' its Items collection to be changed while a DataSource is bound, and several cases
            ' below bind an enum array.
            cboCommandParameter.DataSource = Nothing
            cboCommandParameter.Items.Clear()
            cboCommandParameter.Text = ""
            cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
            ' Labels, visibility and enabled states are restored here because the previous command
            ' may have renamed the labels, hidden txtCmdParValue or shown cboCmdParValue.
            lblCmdParValue.Text = "Value:"
            txtCmdParValue.Visible = True
            txtCmdParValue.Text = ""
            txtCmdParValue.Enabled = True
            cboCmdParValue.Visible = False
            lblCmdParValue2.Text = "Value:"
            txtCmdParValue2.Text = ""
            ' 16 characters is the default length for both value boxes. ChangeIPPortAPN raises
            ' these lengths, and the next command change brings them back to 16 here.
            txtCmdParValue.MaxLength = 16
            txtCmdParValue2.MaxLength = 16
            txtCmdParValue2.Enabled = True
            ' Tooltips of the value boxes are blanked so a tooltip set by the previous command
            ' does not linger on a box the new command does not use.
            ToolTip1.SetToolTip(cboCommandParameter, "Set parameter.")
            ToolTip1.SetToolTip(txtCmdParValue, "")
            ToolTip1.SetToolTip(txtCmdParValue2, "")

            ' SelectedValue is cast to the command enum, so the list must be bound to values of
            ' that enum for a Case to match.
            Select Case CType(cboCommandList.SelectedValue, ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Login_Confirmation
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    ' Binding the enum array lists the enum's members by name, and binding selects
                    ' the first member, so no explicit SelectedIndex is needed.
                    cboCommandParameter.DataSource = System.Enum.GetValues(GetType(ClsGTVTGPRSTransCommand.EnumLoginFlag))
                    ToolTip1.SetToolTip(cboCommandParameter, "Trackers login confirmation.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_on_Demand
                    ' Commands that take no argument disable the parameter box and both value
                    ' boxes, leaving nothing for the user to fill.
                    cboCommandParameter.Enabled = False
                    ToolTip1.SetToolTip(cboCommandParameter, "Get current location of tracker.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_by_Interval
                    ' DropDown keeps the box editable, so a value outside the suggested list can
                    ' be typed.
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    cboCommandParameter.Items.Add("1")
                    cboCommandParameter.Items.Add("3")
                    cboCommandParameter.Items.Add("6")
                    cboCommandParameter.Items.Add("12")
                    cboCommandParameter.Items.Add("30")
                    cboCommandParameter.Items.Add("60")
                    ' Index 1 selects "3". Under the 10-second unit stated in the tooltip, that is
                    ' a 30-second interval.
                    cboCommandParameter.SelectedIndex = 1
                    ToolTip1.SetToolTip(cboCommandParameter, "Set GPRS time interval for automatic tracking report." + ControlChars.NewLine + _
                                        "Units in 10 seconds  (0-65535).")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Authorization
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    ' The button numbers come from an enum. Both value boxes stay enabled, one for
                    ' the SMS number and one for the call number, both within the 16-character
                    ' baseline length.
                    cboCommandParameter.DataSource = System.Enum.GetValues(GetType(ClsGTVTGPRSTransCommand.EnumButtonNo))
                    ToolTip1.SetToolTip(cboCommandParameter, "Set autorized phone numbers for buttons (inputs).")
                    ToolTip1.SetToolTip(txtCmdParValue, "Set phone for SMS." + ControlChars.NewLine + _
                                            "Max 16 chars." + ControlChars.NewLine + _
                                            "Leading '+' sign is allowed.")
                    ToolTip1.SetToolTip(txtCmdParValue2, "Set phone for Call." + ControlChars.NewLine + _
                                            "Max 16 chars." + ControlChars.NewLine + _
                                            "Leading '+' sign is allowed.")
                    lblCmdParValue.Text = "Phone for SMS:"
                    lblCmdParValue2.Text = "Phone for CALL:"

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Overspeed
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.Items.Add("0")
                    ' Adds 20 entries from "10 km/h" to "200 km/h" after the "0" entry, 21 in all.
                    ' For example, I = 3 gives "30 km/h".
                    For I = 1 To 20
                        cboCommandParameter.Items.Add(I * 10 & " km/h")
                    Next
                    cboCommandParameter.SelectedIndex = 0
                    ToolTip1.SetToolTip(cboCommandParameter, "Set speeding alarm for tracker.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Movement_Alarm
                    ' DropDownList limits the choice to the nine listed distances. Index 0, the
                    ' "0" entry, is the default.
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.Items.Add("0")
                    cboCommandParameter.Items.Add("30m")
                    cboCommandParameter.Items.Add("50m")
                    cboCommandParameter.Items.Add("100m")
                    cboCommandParameter.Items.Add("200m")
                    cboCommandParameter.Items.Add("300m")
                    cboCommandParameter.Items.Add("500m")
                    cboCommandParameter.Items.Add("1000m")
                    cboCommandParameter.Items.Add("2000m")
                    cboCommandParameter.SelectedIndex = 0
                    ToolTip1.SetToolTip(cboCommandParameter, "Set movement alarm." + ControlChars.NewLine + _
                                        "Units are in meters.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                ' Extended settings are one eight-character string in txtCmdParValue2, one
                ' character per feature. Character positions follow the order of the eight items
                ' added below.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Extended_Settings
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.Items.Add("SMS after call")
                    cboCommandParameter.Items.Add("Easy reading")
                    cboCommandParameter.Items.Add("Auto hangup")
                    cboCommandParameter.Items.Add("Turn on alarm sms")
                    cboCommandParameter.Items.Add("GPS blind area sms")
                    cboCommandParameter.Items.Add("Stop LED flashing")
                    cboCommandParameter.Items.Add("Power cut alarm sms")
                    cboCommandParameter.Items.Add("Buzzer when calling")
                    ' This default string must be written before SelectedIndex is set below,
                    ' because the index change makes the second handler read a character from it
                    ' at the selected position.
                    txtCmdParValue2.Text = "10000001"
                    ' cboCmdParValue shows the on/off state of the selected feature. The second
                    ' handler chooses its index from the string.
                    cboCmdParValue.DataSource = System.Enum.GetValues(GetType(ClsGTVTGPRSTransCommand.EnumOffOnFlag))
                    ' Selecting item 0 raises cboCommandParameter_SelectedIndexChanged, which
                    ' reads character 0 of "10000001".
                    cboCommandParameter.SelectedIndex = 0
                    cboCmdParValue.Visible = True
                    ToolTip1.SetToolTip(cboCommandParameter, "Set extended settings.")
                    ToolTip1.SetToolTip(txtCmdParValue2, "Default/current settings. Direct change is not possible.")
                    lblCmdParValue.Text = "Select value:"
                    lblCmdParValue2.Text = "Final parameter:"
                    ' The final string cannot be typed by the user here. It holds the default for
                    ' the features.
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Initialization
                    cboCommandParameter.Enabled = False
                    ToolTip1.SetToolTip(cboCommandParameter, "Makes all settings back to factory." + ControlChars.NewLine + _
                                        "Exceptions are Password, IP address, Port, APN, ID, GPRS interval.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Sleep_Mode
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.DataSource = System.Enum.GetValues(GetType(ClsGTVTGPRSTransCommand.EnumSleepMode))
                    ToolTip1.SetToolTip(cboCommandParameter, "Set sleep mode." + ControlChars.NewLine + _
                                        "Level is in step of 64 seconds.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                ' Output commands use a five-character string in txtCmdParValue2, one character
                ' per output, in the same order as Output1 to Output5.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below10kmh_VTOnly
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.Items.Add("Output1")
                    cboCommandParameter.Items.Add("Output2")
                    cboCommandParameter.Items.Add("Output3")
                    cboCommandParameter.Items.Add("Output4")
                    cboCommandParameter.Items.Add("Output5")
                    ' Written before SelectedIndex is set so the second handler finds a character
                    ' for index 0. With "22222", that handler sets cboCmdParValue to its third
                    ' EnumOutput entry, index 2.
                    txtCmdParValue2.Text = "22222"
                    cboCmdParValue.DataSource = System.Enum.GetValues(GetType(ClsGTVTGPRSTransCommand.EnumOutput))
                    cboCommandParameter.SelectedIndex = 0
                    cboCmdParValue.Visible = True
                    ToolTip1.SetToolTip(cboCommandParameter, "Set outputs.")
                    ToolTip1.SetToolTip(txtCmdParValue2, "Default/current settings. Direct change is not possible.")
                    lblCmdParValue.Text = "Select value:"
                    lblCmdParValue2.Text = "Final parameter:"
                    ' txtCmdParValue is hidden so cboCmdParValue is the only editor for the
                    ' selected output's value.
                    txtCmdParValue.Visible = False
                    txtCmdParValue2.Enabled = False

                ' Same setup as the previous output command: five outputs, default string "22222",
                ' value chosen in cboCmdParValue.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below20kmh_VTOnly
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.Items.Add("Output1")
                    cboCommandParameter.Items.Add("Output2")
                    cboCommandParameter.Items.Add("Output3")
                    cboCommandParameter.Items.Add("Output4")
                    cboCommandParameter.Items.Add("Output5")
                    txtCmdParValue2.Text = "22222"
                    cboCmdParValue.DataSource = System.Enum.GetValues(GetType(ClsGTVTGPRSTransCommand.EnumOutput))
                    cboCommandParameter.SelectedIndex = 0
                    cboCmdParValue.Visible = True
                    ToolTip1.SetToolTip(cboCommandParameter, "Set outputs.")
                    ToolTip1.SetToolTip(txtCmdParValue2, "Default/current settings. Direct change is not possible.")
                    lblCmdParValue.Text = "Select value:"
                    lblCmdParValue2.Text = "Final parameter:"
                    txtCmdParValue.Visible = False
                    txtCmdParValue2.Enabled = False

                ' Same setup as the two output commands above.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Unlimited_VTOnly
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.Items.Add("Output1")
                    cboCommandParameter.Items.Add("Output2")
                    cboCommandParameter.Items.Add("Output3")
                    cboCommandParameter.Items.Add("Output4")
                    cboCommandParameter.Items.Add("Output5")
                    txtCmdParValue2.Text = "22222"
                    cboCmdParValue.DataSource = System.Enum.GetValues(GetType(ClsGTVTGPRSTransCommand.EnumOutput))
                    cboCommandParameter.SelectedIndex = 0
                    cboCmdParValue.Visible = True
                    ToolTip1.SetToolTip(cboCommandParameter, "Set outputs.")
                    ToolTip1.SetToolTip(txtCmdParValue2, "Default/current settings. Direct change is not possible.")
                    lblCmdParValue.Text = "Select value:"
                    lblCmdParValue2.Text = "Final parameter:"
                    txtCmdParValue.Visible = False
                    txtCmdParValue2.Enabled = False

                ' Alarm inputs use one digit per input in txtCmdParValue2. The number of inputs
                ' depends on the device type chosen in cboDeviceType.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Triggered_Alarms
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    ' A Personal tracker gets three inputs and the string "000". Vehicle or
                    ' Undefined gets five inputs and "00000". For any other value no items are
                    ' added, so the SelectedIndex assignment below raises an exception that the
                    ' Catch logs, and the rest of this case does not run.
                    Select Case CType(cboDeviceType.SelectedItem, Integer)
                        Case TrackerType.Personal
                            cboCommandParameter.Items.Add("Input1")
                            cboCommandParameter.Items.Add("Input2")
                            cboCommandParameter.Items.Add("Input3")
                            ' The string length equals the number of inputs, so every selectable
                            ' index has a character in the string.
                            txtCmdParValue2.Text = "000"
                        Case TrackerType.Vehicle, TrackerType.Undefined
                            cboCommandParameter.Items.Add("Input1")
                            cboCommandParameter.Items.Add("Input2")
                            cboCommandParameter.Items.Add("Input3")
                            cboCommandParameter.Items.Add("Input4")
                            cboCommandParameter.Items.Add("Input5")
                            txtCmdParValue2.Text = "00000"
                    End Select

                    cboCmdParValue.DataSource = System.Enum.GetValues(GetType(ClsGTVTGPRSTransCommand.EnumButtonAlarms))
                    ' Selecting Input1 makes the second handler read character 0, "0", and set
                    ' cboCmdParValue to index 0.
                    cboCommandParameter.SelectedIndex = 0
                    cboCmdParValue.Visible = True
                    ToolTip1.SetToolTip(cboCommandParameter, "Set alarms.")
                    ToolTip1.SetToolTip(txtCmdParValue2, "Default/current settings. Direct change is not possible.")
                    lblCmdParValue.Text = "Select value:"
                    lblCmdParValue2.Text = "Final parameter:"
                    txtCmdParValue.Visible = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Power_Down
                    ' Editable list of minute values. The tooltip allows 0 to 99, so values not in
                    ' the list can be typed.
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    cboCommandParameter.Items.Add("0")
                    cboCommandParameter.Items.Add("1")
                    cboCommandParameter.Items.Add("3")
                    cboCommandParameter.Items.Add("5")
                    cboCommandParameter.Items.Add("10")
                    cboCommandParameter.Items.Add("30")
                    cboCommandParameter.Items.Add("60")
                    cboCommandParameter.Items.Add("90")
                    cboCommandParameter.SelectedIndex = 0
                    ToolTip1.SetToolTip(cboCommandParameter, "Puts tracker into power down mode." + ControlChars.NewLine + _
                                        "Units are in minutes (0-99).")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Listen
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    ToolTip1.SetToolTip(cboCommandParameter, "Set phone number to make silent call to tracker." + ControlChars.NewLine + _
                                            "Max. 16 chars." + ControlChars.NewLine + _
                                            "Leading '+' sign is allowed.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Log_by_Interval
                    ' Logging interval suggestions in seconds. Index 0, the "0" entry, is the
                    ' default.
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    cboCommandParameter.Items.Add("0")
                    cboCommandParameter.Items.Add("3")
                    cboCommandParameter.Items.Add("5")
                    cboCommandParameter.Items.Add("10")
                    cboCommandParameter.Items.Add("30")
                    cboCommandParameter.Items.Add("60")
                    cboCommandParameter.Items.Add("90")
                    cboCommandParameter.Items.Add("120")
                    cboCommandParameter.Items.Add("240")
                    cboCommandParameter.Items.Add("300")
                    cboCommandParameter.Items.Add("600")
                    cboCommandParameter.SelectedIndex = 0
                    ToolTip1.SetToolTip(cboCommandParameter, "Set time interval for GPS logging." + ControlChars.NewLine + _
                                        "Units are in seconds (0-65535).")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Time_Zone
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    ' Adds 25 Integer entries, from -720 to 720 in steps of 60 minutes, that is
                    ' whole-hour offsets from -12 h to +12 h.
                    For I = -720 To 720 Step 60
                        cboCommandParameter.Items.Add(I)
                    Next
                    ' Index 12 is the zero offset: -720 + 12 × 60 = 0.
                    cboCommandParameter.SelectedIndex = 12
                    ToolTip1.SetToolTip(cboCommandParameter, "Set time zone." + ControlChars.NewLine + _
                                            "Units are in minutes (0-65535).")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Shock_Sensor
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    ' No list is offered. Text "30" is only a default that the user may overwrite.
                    cboCommandParameter.Text = "30"
                    ToolTip1.SetToolTip(cboCommandParameter, "Sensitivity of tremble sensor." + ControlChars.NewLine + _
                                        "Units are in range (1-255). Smaller is more sensitive.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Veer_Report
                    ' Heading-change suggestions in 45-degree steps. The last entry is 359 because
                    ' the stated range stops at 359.
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    cboCommandParameter.Items.Add("0")
                    cboCommandParameter.Items.Add("45")
                    cboCommandParameter.Items.Add("90")
                    cboCommandParameter.Items.Add("135")
                    cboCommandParameter.Items.Add("180")
                    cboCommandParameter.Items.Add("225")
                    cboCommandParameter.Items.Add("270")
                    cboCommandParameter.Items.Add("315")
                    cboCommandParameter.Items.Add("359")
                    cboCommandParameter.SelectedIndex = 0
                    ToolTip1.SetToolTip(cboCommandParameter, "Sends GPRS location on heading direction change." + ControlChars.NewLine + _
                                        "Units are in degrees (0-359).")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.GPS_Antenna_Cut
                    ' Index 0 is "Disable" and index 1 is "Enable", so the alarm starts disabled.
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.Items.Add("Disable")
                    cboCommandParameter.Items.Add("Enable")
                    cboCommandParameter.SelectedIndex = 0
                    ToolTip1.SetToolTip(cboCommandParameter, "Set GPS antenna cut alarm.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.ChangeIPPortAPN
                    ' Both value boxes stay enabled from the baseline, one for the IP address and
                    ' port and one for the APN details. Index 1 makes UDP the default mode.
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.Items.Add("TCP")
                    cboCommandParameter.Items.Add("UDP")
                    cboCommandParameter.SelectedIndex = 1
                    ToolTip1.SetToolTip(cboCommandParameter, "Set communication mode.")
                    ToolTip1.SetToolTip(txtCmdParValue, "Set IP & Port." + ControlChars.NewLine + _
                                            "Example: 111.222.33.4:1234")
                    ToolTip1.SetToolTip(txtCmdParValue2, "Set APN, UserName & Password." + ControlChars.NewLine + _
                                            "Example: gprswap,mts,064")
                    lblCmdParValue.Text = "IP/Port:"
                    lblCmdParValue2.Text = "APN:"
                    ' Longer limits than the 16-character baseline, so an address with port and an
                    ' APN with user name and password fit.
                    txtCmdParValue.MaxLength = 30
                    txtCmdParValue2.MaxLength = 100

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.GeoFence_Circle
                    ' Editable radius list in meters. Index 1 makes 100 the default.
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    cboCommandParameter.Items.Add("50")
                    cboCommandParameter.Items.Add("100")
                    cboCommandParameter.Items.Add("200")
                    cboCommandParameter.Items.Add("500")
                    cboCommandParameter.Items.Add("1000")
                    cboCommandParameter.Items.Add("2000")
                    cboCommandParameter.SelectedIndex = 1
                    ToolTip1.SetToolTip(cboCommandParameter, "Set Geo-Fence circle radius." + ControlChars.NewLine + _
                                        "Units are in meters.")
                    ToolTip1.SetToolTip(txtCmdParValue, "Set entering circle alarm." + ControlChars.NewLine + _
                                        "Available: 0-disable; 1-enable.")
                    ToolTip1.SetToolTip(txtCmdParValue2, "Set exiting circle alarm." + ControlChars.NewLine + _
                                        "Available: 0-disable; 1-enable.")
                    lblCmdParValue.Text = "Enable In alarm:"
                    lblCmdParValue2.Text = "Enable Out alarm:"
                    ' The two value boxes take 0 or 1 flags for the enter and exit alarms. Both
                    ' start at "0", disabled.
                    txtCmdParValue.Text = "0"
                    txtCmdParValue2.Text = "0"

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Distance_Interval
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    ' Only 0 and 300 are suggested. Any other distance in the stated range can be
                    ' typed.
                    cboCommandParameter.Items.Add("0")
                    cboCommandParameter.Items.Add("300")
                    cboCommandParameter.SelectedIndex = 0
                    ToolTip1.SetToolTip(cboCommandParameter, "Set distance report alarm." + ControlChars.NewLine + _
                                        "Units are in meters (0-4294967295).")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Reboot_GPS
                    cboCommandParameter.Enabled = False
                    ToolTip1.SetToolTip(cboCommandParameter, "Reboot GPS module of tracker.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Heartbeat
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDown
                    ' No list is offered. "300" is a default value that the user may change.
                    cboCommandParameter.Text = "300"
                    ToolTip1.SetToolTip(cboCommandParameter, "Time interval for heartbeat mode." + ControlChars.NewLine + _
                                        "Units in minutes (0-65535).")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Format
                    cboCommandParameter.Enabled = False
                    ToolTip1.SetToolTip(cboCommandParameter, "Clear all messages where there is not GPS coverage.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Get_SN_IMEI
                    cboCommandParameter.Enabled = False
                    ToolTip1.SetToolTip(cboCommandParameter, "Gets tracker S/N, IMEI and Firmware.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Interval
                    cboCommandParameter.Enabled = False
                    ToolTip1.SetToolTip(cboCommandParameter, "Reads GPRS sending report interval.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Authorization
                    ' Uses the same button enum as Authorization, but only to choose which numbers
                    ' to read, so both value boxes are disabled.
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    cboCommandParameter.DataSource = System.Enum.GetValues(GetType(ClsGTVTGPRSTransCommand.EnumButtonNo))
                    ToolTip1.SetToolTip(cboCommandParameter, "Get authorized phone numbers.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Logged_Data
                    cboCommandParameter.DropDownStyle = ComboBoxStyle.DropDownList
                    ' Index 0 is "Read" and index 1 is "Delete/Read". Plain reading is the
                    ' default.
                    cboCommandParameter.Items.Add("Read")
                    cboCommandParameter.Items.Add("Delete/Read")
                    cboCommandParameter.SelectedIndex = 0
                    ToolTip1.SetToolTip(cboCommandParameter, "Read logged data from device.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Alarms
                    ' No parameter applies to this command, so every input stays disabled.
                    cboCommandParameter.Enabled = False
                    ToolTip1.SetToolTip(cboCommandParameter, "No activity.")
                    txtCmdParValue.Enabled = False
                    txtCmdParValue2.Enabled = False

            End Select
        Catch ex As Exception
            ' Errors are shown in the GPRS info output and passed to ExLogger with the handler
            ' name and the Err object. The controls keep whatever state they had reached when the
            ' exception occurred.
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_cboCommandList_SelectedIndexChanged", Err, ex)
        End Try
    End Sub

    ''' <summary>
    ''' For the bit-string commands, this handler mirrors the character at the selected item's
    ''' position in txtCmdParValue2 into cboCmdParValue. For every other command it does nothing.
    ''' </summary>
    Private Sub cboCommandParameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCommandParameter.SelectedIndexChanged
        ' Any exception is discarded, including one from Substring when SelectedIndex is -1 while
        ' the first handler clears the list, or when the string is shorter than the selected
        ' index.
        Try
            Select Case CType(cboCommandList.SelectedValue, ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Extended_Settings
                    ' Item 1 of the extended settings is read inverted, while every other item
                    ' uses its digit directly as the index.
                    Select Case cboCommandParameter.SelectedIndex
                        Case 1
                            ' For item 1, character "1" selects index 0 and any other character
                            ' selects index 1. With "10000001", character 1 is "0", so index 1 is
                            ' chosen.
                            If txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex, 1) = "1" Then
                                cboCmdParValue.SelectedIndex = 0
                            Else
                                cboCmdParValue.SelectedIndex = 1
                            End If
                        Case Else
                            ' The one-character string is converted implicitly to an Integer
                            ' index. With "10000001" and item 0 selected, "1" becomes index 1. A
                            ' character that is not a digit makes the conversion throw, and the
                            ' empty Catch discards it.
                            cboCmdParValue.SelectedIndex = txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex, 1)
                    End Select

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Triggered_Alarms
                    ' With "00000" and any input selected, the character "0" selects index 0 of
                    ' the alarm enum.
                    cboCmdParValue.SelectedIndex = txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex, 1)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below10kmh_VTOnly
                    ' With "22222", selecting Output4 reads character 3, "2", and sets
                    ' cboCmdParValue to index 2.
                    cboCmdParValue.SelectedIndex = txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex, 1)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below20kmh_VTOnly
                    ' Same digit-to-index mapping as the previous output command.
                    cboCmdParValue.SelectedIndex = txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex, 1)

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Unlimited_VTOnly
                    ' Same digit-to-index mapping as the other output commands.
                    cboCmdParValue.SelectedIndex = txtCmdParValue2.Text.Substring(cboCommandParameter.SelectedIndex, 1)

            End Select

        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
