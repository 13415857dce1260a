' Builds a tracker command from the command and parameter controls and sends it over UDP to the
' server endpoint held in serverIPendpoint. The send handler reads the chosen command, gathers up
' to three parameter values (one Object and two strings) and range-checks the numeric ones. It
' then calls SendUdp once for each selected connection or once for the single chosen contact, with
' the device ID left-padded to eight characters. The device-type handler rebinds the command list
' to the enum for that tracker type, so the values the send handler reads depend on which enum is
' bound.
Imports System.Data.SQLite

Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Net.Sockets
Imports System.Net

Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any invalid parameter shows a message box and returns before anything is sent. Exceptions
    ''' thrown here are reported to the GPRS info box and logged instead of escaping the click
    ''' event.
    ''' </summary>
    Private Sub btnCommandSend_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btnCommandSend.Click
        Try
            Dim selectedCommand As ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand
            ' SelectedValue is whichever enum cboDeviceType bound (personal, vehicle or general).
            ' Its integer value is reinterpreted as EnumGTVTGPRSCommand for the Select Case below.
            selectedCommand = CType(CInt(cboCommandList.SelectedValue), ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand)

            ' paraValue holds the main argument in a form that depends on the command: an enum, an
            ' Integer, a Byte, a string or Nothing. The two strings stay empty unless a command
            ' uses them.
            Dim paraValue As Object = Nothing
            Dim paraValue1 As String = ""
            Dim paraValue2 As String = ""

            Select Case selectedCommand
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Login_Confirmation
                    ' The combo is bound so that SelectedValue is the integer of an EnumLoginFlag
                    ' member.
                    paraValue = CType(CInt(cboCommandParameter.SelectedValue), ClsGTVTGPRSTransCommand.EnumLoginFlag)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_on_Demand
                    paraValue = Nothing
                ' Because AndAlso short-circuits, CInt is only reached after IsNumeric passes, and
                ' the value must fall in 1..65535. IsNumeric also accepts decimals, so "12.7"
                ' passes and CInt rounds it to 13.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Track_by_Interval
                    '[1,65535]
                    If (Not String.IsNullOrEmpty(cboCommandParameter.Text)) AndAlso IsNumeric(cboCommandParameter.Text) AndAlso CInt(cboCommandParameter.Text) <= 65535 AndAlso CInt(cboCommandParameter.Text) > 0 Then
                        paraValue = CInt(cboCommandParameter.Text)
                    Else
                        MsgBox("Parameter not correct!", MsgBoxStyle.Critical, "GPRS command checking")
                        Exit Sub
                    End If
                ' Authorization is the one command here that fills all three values: a button
                ' number plus the two text boxes as given.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Authorization
                    paraValue = CType(CInt(cboCommandParameter.SelectedValue), ClsGTVTGPRSTransCommand.EnumButtonNo)
                    paraValue1 = txtCmdParValue.Text
                    paraValue2 = txtCmdParValue2.Text
                ' The combo position itself is the level, so the first entry sends 0. With nothing
                ' selected the index is -1, and CByte throws, which the outer Catch reports.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Overspeed
                    ' [0,7]. Default setting: no overspeed alarm represented by 0 
                    paraValue = CByte(cboCommandParameter.SelectedIndex)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Movement_Alarm
                    ' ([0,9]). Default setting: no movement alarm 
                    paraValue = CByte(cboCommandParameter.SelectedIndex)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Extended_Settings
                    paraValue = txtCmdParValue2.Text
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Initialization
                    paraValue = Nothing
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Sleep_Mode
                    paraValue = CType(CInt(cboCommandParameter.SelectedValue), ClsGTVTGPRSTransCommand.EnumSleepMode)

                ' These output-control variants and Triggered_Alarms pass the second text box
                ' through as a string with no checking here.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below10kmh_VTOnly
                    paraValue = txtCmdParValue2.Text
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Limited_Below20kmh_VTOnly
                    paraValue = txtCmdParValue2.Text
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Output_Control_Unlimited_VTOnly
                    paraValue = txtCmdParValue2.Text
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Triggered_Alarms
                    paraValue = txtCmdParValue2.Text

                ' Accepts 0 through 99, because the upper test is strict (< 100).
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Power_Down
                    '[0,99]
                    If (Not String.IsNullOrEmpty(cboCommandParameter.Text)) AndAlso IsNumeric(cboCommandParameter.Text) AndAlso CInt(cboCommandParameter.Text) < 100 AndAlso CInt(cboCommandParameter.Text) >= 0 Then
                        paraValue = CInt(cboCommandParameter.Text)
                    Else
                        MsgBox("Parameter not correct!", MsgBoxStyle.Critical, "GPRS command checking")
                        Exit Sub
                    End If
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Listen
                    ' The text is sent unchanged; per the inline note, "0" stops listening.
                    paraValue = cboCommandParameter.Text ' 0 #: Stop listen
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Log_by_Interval
                    '[0,65535]
                    If (Not String.IsNullOrEmpty(cboCommandParameter.Text)) AndAlso IsNumeric(cboCommandParameter.Text) AndAlso CInt(cboCommandParameter.Text) <= 65535 AndAlso CInt(cboCommandParameter.Text) >= 0 Then
                        paraValue = CInt(cboCommandParameter.Text)
                    Else
                        MsgBox("Parameter not correct!", MsgBoxStyle.Critical, "GPRS command checking")
                        Exit Sub
                    End If
                ' The strict bounds give -32767..32767. A numeric string too large for Integer
                ' makes CInt throw, and the outer Catch handles that.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Time_Zone
                    '[-3276732767]. Default: 800 
                    If (Not String.IsNullOrEmpty(cboCommandParameter.Text)) AndAlso IsNumeric(cboCommandParameter.Text) AndAlso CInt(cboCommandParameter.Text) < 32768 AndAlso CInt(cboCommandParameter.Text) > -32768 Then
                        paraValue = CInt(cboCommandParameter.Text)
                    Else
                        MsgBox("Parameter not correct!", MsgBoxStyle.Critical, "GPRS command checking")
                        Exit Sub
                    End If
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Shock_Sensor
                    '[1,255]. Default: 30 
                    If (Not String.IsNullOrEmpty(cboCommandParameter.Text)) AndAlso IsNumeric(cboCommandParameter.Text) AndAlso CInt(cboCommandParameter.Text) < 256 AndAlso CInt(cboCommandParameter.Text) > 0 Then
                        paraValue = CInt(cboCommandParameter.Text)
                    Else
                        MsgBox("Parameter not correct!", MsgBoxStyle.Critical, "GPRS command checking")
                        Exit Sub
                    End If
                ' The strict < 360 caps the angle at 359, so a full turn is never sent as 360.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Veer_Report
                    '[0,359]. Default: 60. Note: the max. value of degree is 359 
                    If (Not String.IsNullOrEmpty(cboCommandParameter.Text)) AndAlso IsNumeric(cboCommandParameter.Text) AndAlso CInt(cboCommandParameter.Text) < 360 AndAlso CInt(cboCommandParameter.Text) >= 0 Then
                        paraValue = CInt(cboCommandParameter.Text)
                    Else
                        MsgBox("Parameter not correct!", MsgBoxStyle.Critical, "GPRS command checking")
                        Exit Sub
                    End If

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.GPS_Antenna_Cut
                    paraValue = cboCommandParameter.SelectedIndex
                ' The selected index picks the main server (0) or the secondary server (1).
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.ChangeIPPortAPN
                    paraValue = cboCommandParameter.SelectedIndex ' 0 : main server ; 1 : secondary server 
                    ' A host:port entry is reformatted with a comma, e.g. "example.org:5000"
                    ' becomes "example.org,5000".
                    paraValue1 = txtCmdParValue.Text.Replace(":", ",") ' IP/Doamin Name: Port 
                    paraValue2 = txtCmdParValue2.Text
                ' The main value must be an integer in 1..39999999, and each text box must be
                ' exactly "0" or "1". CStr(CInt(...)) then turns the validated flag back into "0"
                ' or "1".
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.GeoFence_Circle
                    '<latitude>(7 or 8 digits) ,<longitude>(7 or 8 digits), <radius>(5 digits ) ,<0/1>(1 digit)*HHHH,<0/1> 
                    If (Not String.IsNullOrEmpty(cboCommandParameter.Text)) AndAlso IsNumeric(cboCommandParameter.Text) AndAlso CInt(cboCommandParameter.Text) < 40000000 AndAlso CInt(cboCommandParameter.Text) > 0 _
                        AndAlso ((txtCmdParValue.Text = "0" Or txtCmdParValue.Text = "1")) AndAlso ((txtCmdParValue2.Text = "0" Or txtCmdParValue2.Text = "1")) Then

                        paraValue = CInt(cboCommandParameter.Text)
                        paraValue1 = CStr(CInt(txtCmdParValue.Text)) '//0 overspeed, 1 Init alarm, (2 enter/exit)
                        paraValue2 = CStr(CInt(txtCmdParValue2.Text)) ' //9(0-9 miles/hour) 0-disable, 1-10 kph-110kph, 1-60 miles/H(impreial)
                    Else
                        MsgBox("Parameter not correct!", MsgBoxStyle.Critical, "GPRS command checking")
                        Exit Sub
                    End If
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Distance_Interval
                    '[1,39999999]. Default setting: 500 (meters) 
                    If (Not String.IsNullOrEmpty(cboCommandParameter.Text)) AndAlso IsNumeric(cboCommandParameter.Text) AndAlso CInt(cboCommandParameter.Text) < 40000000 AndAlso CInt(cboCommandParameter.Text) > 0 Then
                        paraValue = CInt(cboCommandParameter.Text)
                    Else
                        MsgBox("Parameter not correct!", MsgBoxStyle.Critical, "GPRS command checking")
                        Exit Sub
                    End If

                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Reboot_GPS
                    paraValue = Nothing
                ' Zero passes the lower bound here, so the accepted range is 0..65535.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Heartbeat
                    '[1,65535]
                    If (Not String.IsNullOrEmpty(cboCommandParameter.Text)) AndAlso IsNumeric(cboCommandParameter.Text) AndAlso CInt(cboCommandParameter.Text) <= 65535 AndAlso CInt(cboCommandParameter.Text) >= 0 Then
                        paraValue = CInt(cboCommandParameter.Text)
                    Else
                        MsgBox("Parameter not correct!", MsgBoxStyle.Critical, "GPRS command checking")
                        Exit Sub
                    End If
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Format
                    paraValue = Nothing
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Get_SN_IMEI
                    paraValue = Nothing
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Interval
                    paraValue = Nothing
                ' Like Authorization, it reads the button number from SelectedValue but sends no
                ' extra strings.
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Authorization
                    paraValue = CType(CInt(cboCommandParameter.SelectedValue), ClsGTVTGPRSTransCommand.EnumButtonNo)
                Case ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Logged_Data
                    ' The combo position itself is sent as the Integer argument.
                    paraValue = cboCommandParameter.SelectedIndex
                ' Reached when the integer maps to a command with no case above; nothing is sent.
                Case Else
                    AddToGPRSinfo("Command not supported!")
                    Exit Sub
            End Select

            ' Index 0 of the contact combo means "all selected connections". Each Connection
            ' control in panConnections with Selected set gets its own packet with the same
            ' parameters.
            If cboCmdContacts.SelectedIndex = 0 Then
                'all contects in connection panel
                For Each conn As Connection In panConnections.Controls
                    If conn.Selected Then
                        Dim identify As String
                        ' This left-pads the ID to eight characters. For cID 123, "00000000123"
                        ' loses its first three characters and becomes "00000123".
                        identify = "00000000" + conn.cID.ToString
                        identify = identify.Remove(0, conn.cID.ToString.Length)
                        SendUdp(serverIPendpoint.Address.ToString, serverIPendpoint.Port, identify, selectedCommand, conn.UserName, paraValue, paraValue1, paraValue2)
                    End If
                Next
            Else
                'only the selected one
                Dim identify As String
                ' The same eight-character padding is applied to the chosen contact's ID, and the
                ' item's Text goes where the loop above passes the connection's UserName.
                identify = "00000000" + CType(cboCmdContacts.SelectedItem, MyComboItem).ID.ToString
                identify = identify.Remove(0, CType(cboCmdContacts.SelectedItem, MyComboItem).ID.ToString.Length)
                SendUdp(serverIPendpoint.Address.ToString, serverIPendpoint.Port, identify, selectedCommand, CType(cboCmdContacts.SelectedItem, MyComboItem).Text, paraValue, paraValue1, paraValue2)
            End If

        Catch ex As Exception
            ' The same message and log pattern serves every failure in the handler, including cast
            ' and conversion errors from the parameter controls.
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_btnCommandSend_Click", Err, ex)
        End Try
    End Sub

    Private Sub cboDeviceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDeviceType.SelectedIndexChanged
        Try

            ' Clearing the DataSource first drops the old binding before a different enum's values
            ' are bound.
            cboCommandList.DataSource = Nothing

            ' SelectedItem is converted to Integer so that it can be matched against the
            ' TrackerType values.
            Select Case CInt(cboDeviceType.SelectedItem)
                Case TrackerType.Personal
                    cboCommandList.DataSource = [Enum].GetValues(GetType(ClsGTVTGPRSTransCommand.EnumPersonalGPRSCommand))
                    ' Get_SN_IMEI is preselected as the default command after each rebinding.
                    cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumPersonalGPRSCommand.Get_SN_IMEI
                Case TrackerType.Vehicle
                    cboCommandList.DataSource = [Enum].GetValues(GetType(ClsGTVTGPRSTransCommand.EnumVehicleGPRSCommand))
                    cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumVehicleGPRSCommand.Get_SN_IMEI
                ' No list is bound for Smartphone, so after the clearing above the command list
                ' stays empty.
                Case TrackerType.Smartphone
                Case TrackerType.Undefined
                    ' Undefined falls back to the full general command enum.
                    cboCommandList.DataSource = [Enum].GetValues(GetType(ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand))
                    cboCommandList.SelectedItem = ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Get_SN_IMEI
            End Select
        Catch ex As Exception
            ' Errors from binding are shown and logged the same way as in the send handler.
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_cboDeviceType_SelectedIndexChanged", Err, ex)
        End Try
    End Sub
End Class
