' Turns pipe-delimited tracker reports into GPS log rows and records alarms, writing to MySQL when
' eWorkingType is Client and to SQLite when it is Server. AddToGPRSlog splits a report, picks the
' tracker type from the field count, converts coordinates with toDecimal and inserts one GPSlog
' row. CheckDataLogExist looks up a report by raw-text prefix, and AddToAlarms inserts a GPSalarms
' row. Every database method opens the shared connMySQL or connSQLite itself and closes it in
' Finally, so the connection must be closed between calls. The checkbox handler starts or stops
' receiving by setting boolDOservice and, on the server, starting or stopping tCheckOldCommands.
' Failures are shown through AddToGPRSinfo and logged with ExLogger rather than thrown.
Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

#Region "Receiving info"

    ''' <summary>
    ''' Field 0 of the report holds comma-separated values in this order: time hhmmss, status,
    ''' latitude, N/S, longitude, E/W, speed in knots, direction and date ddmmyy. A report with any
    ''' other status than "A" is dropped without a message. Any parse failure lands in the outer
    ''' Catch, so no row is written for that report.
    ''' </summary>
    Private Sub AddToGPRSlog(ByVal userID As Integer, ByVal logRAW As String, ByVal userIP As String)
        Try

            Dim TrackerType As TrackerType = PublicGP.TrackerType.Undefined
            Dim arrLogStr() As String
            arrLogStr = logRAW.Split("|")

            ' Four fields mean a personal tracker and eight a vehicle tracker. Any other count
            ' stays Undefined, and only the position part of field 0 is stored, with the defaults
            ' below.
            If arrLogStr.Length = 4 Then TrackerType = PublicGP.TrackerType.Personal
            If arrLogStr.Length = 8 Then TrackerType = PublicGP.TrackerType.Vehicle

            Dim RawData() As String
            RawData = arrLogStr.GetValue(0).Split(",")
            If RawData.GetValue(1) = "A" Then
                Dim GPSlat As String
                Dim GPSlong As String, GPSalt As String
                Dim Speed As String, Direction As String, HDOP As String
                Dim GPSDateStr As String, GPSTimeStr As String
                Dim StateOutput1 As Short, StateOutput2 As Short, StateInput1 As Short, StateInput2 As Short
                Dim ExternalBattery As String
                Dim BaseID As String, CSQ As Short
                Dim AD3 As Short, AD4 As Short, AD5 As Short, AD6 As Short, AD7 As Short, AD8 As Short
                Dim FuelLevel As Short, ADdata() As String, JourneyID As String
                ' The -1 values mark readings this tracker type did not send. HDOP, altitude,
                ' journey and battery default to "0" and BaseID defaults to empty.
                HDOP = "0" : GPSalt = "0"
                StateOutput1 = -1 : StateOutput2 = -1 : StateInput1 = -1 : StateInput2 = -1
                AD3 = -1 : AD4 = -1 : AD5 = -1 : AD6 = -1 : AD7 = -1 : AD8 = -1
                BaseID = "" : JourneyID = "0" : ExternalBattery = "0"


                ' A time value of "123456" becomes "12:34:56". A value shorter than six characters
                ' throws here.
                GPSTimeStr = RawData.GetValue(0).ToString.Substring(0, 2) & ":" & RawData.GetValue(0).ToString.Substring(2, 2) & ":" & RawData.GetValue(0).ToString.Substring(4, 2)
                ' ToString uses the current culture, so a decimal comma is turned into a dot. The
                ' value is spliced into the SQL text as a number literal and needs the dot.
                GPSlat = toDecimal(RawData.GetValue(2)).ToString
                GPSlat = GPSlat.Replace(",", ".")
                ' toDecimal returns an unsigned value, so the hemisphere letter supplies the sign:
                ' S makes the latitude negative and W makes the longitude negative.
                If RawData.GetValue(3).ToString = "S" Then GPSlat = "-" & GPSlat
                GPSlong = toDecimal(RawData.GetValue(4)).ToString
                GPSlong = GPSlong.Replace(",", ".")
                If RawData.GetValue(5).ToString = "W" Then GPSlong = "-" & GPSlong
                ' For example, 10 knots becomes 18.52. CStr uses the current culture, so the comma
                ' is replaced here as well.
                Speed = CStr(Double.Parse(CStr(RawData.GetValue(6)), Globalization.CultureInfo.InvariantCulture) * Double.Parse("1.852", Globalization.CultureInfo.InvariantCulture)).Replace(",", ".") ' knots to km per hour convert
                ' An empty direction field is stored as "0".
                If RawData.GetValue(7).ToString.Length = 0 Then Direction = "0" Else Direction = RawData.GetValue(7).ToString.Replace(",", ".")
                ' A date in ddmmyy form becomes "20yy-mm-dd". The result is joined to the time
                ' string and parsed by CDate at insert time.
                GPSDateStr = "20" & RawData.GetValue(8).ToString.Substring(4, 2) & "-" & RawData.GetValue(8).ToString.Substring(2, 2) & "-" & RawData.GetValue(8).ToString.Substring(0, 2)
                '---- Vehicle--------------------
                If TrackerType = PublicGP.TrackerType.Vehicle Then
                    HDOP = arrLogStr.GetValue(1).ToString.Replace(",", ".")
                    GPSalt = arrLogStr.GetValue(2).ToString.Replace(",", ".")
                    ' Field 3 holds four digit characters, read in order as output 1, output 2,
                    ' input 1 and input 2.
                    StateOutput1 = CInt(arrLogStr.GetValue(3).ToString.Substring(0, 1))
                    StateOutput2 = CInt(arrLogStr.GetValue(3).ToString.Substring(1, 1))
                    StateInput1 = CInt(arrLogStr.GetValue(3).ToString.Substring(2, 1))
                    StateInput2 = CInt(arrLogStr.GetValue(3).ToString.Substring(3, 1))
                    ' Field 4 is a comma-separated list of hexadecimal readings. Indexes 0 to 7
                    ' are read below.
                    ADdata = arrLogStr.GetValue(4).ToString.Split(",")
                    ' The hexadecimal reading is scaled by 4.6 × 11 / 4096 and rounded to two
                    ' places. For example, hex "400" is 1024, which gives 1024 × 50.6 / 4096 =
                    ' 12.65.
                    ExternalBattery = Math.Round(CDbl(Convert.ToString(Convert.ToInt32(ADdata.GetValue(0), 16), 10)) * 4.6 * 11 / 4096, 2)
                    If ExternalBattery.Length = 0 Then ExternalBattery = "0" Else ExternalBattery = ExternalBattery.Replace(",", ".")
                    ' With v = reading × 50.6, the level is v / (49152 − v) × 100. For example, a
                    ' reading of 100 gives v = 5060, then 5060 / 44092 × 100 ≈ 11.48, which CInt
                    ' rounds to 11.
                    FuelLevel = CInt(CDbl(Convert.ToString(Convert.ToInt32(ADdata.GetValue(1), 16), 10)) * 4.6 * 11 / (49152 - CDbl(Convert.ToString(Convert.ToInt32(ADdata.GetValue(1), 16), 10)) * 4.6 * 11) * 100)
                    ' AD3 to AD8 are the remaining hexadecimal readings, each converted to a plain
                    ' integer.
                    AD3 = CInt(Convert.ToString(Convert.ToInt32(ADdata.GetValue(2), 16), 10))
                    AD4 = CInt(Convert.ToString(Convert.ToInt32(ADdata.GetValue(3), 16), 10))
                    AD5 = CInt(Convert.ToString(Convert.ToInt32(ADdata.GetValue(4), 16), 10))
                    AD6 = CInt(Convert.ToString(Convert.ToInt32(ADdata.GetValue(5), 16), 10))
                    AD7 = CInt(Convert.ToString(Convert.ToInt32(ADdata.GetValue(6), 16), 10))
                    AD8 = CInt(Convert.ToString(Convert.ToInt32(ADdata.GetValue(7), 16), 10))
                    BaseID = arrLogStr.GetValue(5).ToString
                    ' Fields 5 to 7 are the base ID text, the signal quality in hexadecimal, and
                    ' the journey number in hexadecimal.
                    CSQ = CInt(Convert.ToString(Convert.ToInt32(arrLogStr.GetValue(6), 16), 10))
                    ' The journey number is parsed as Int64, so it may be wider than 32 bits. For
                    ' example, "1F" becomes "31".
                    JourneyID = Convert.ToString(Convert.ToInt64(arrLogStr.GetValue(7).ToString, 16), 10)  '(IO_CHG)
                    If JourneyID.Length = 0 Then JourneyID = "0"
                ElseIf TrackerType = PublicGP.TrackerType.Personal Then
                    HDOP = arrLogStr.GetValue(1).ToString.Replace(",", ".")
                    GPSalt = arrLogStr.GetValue(2).ToString.Replace(",", ".")
                    ' In a personal report, characters 1 to 3 of field 3 are output 1, output 2
                    ' and AD3. Character 0 is skipped, and both inputs stay at -1.
                    StateOutput1 = CInt(arrLogStr.GetValue(3).ToString.Substring(1, 1))
                    StateOutput2 = CInt(arrLogStr.GetValue(3).ToString.Substring(2, 1))
                    AD3 = CInt(arrLogStr.GetValue(3).ToString.Substring(3, 1))
                End If

                ' Adding to GPSlog records Latitude and Longitude in decimal form in next format: 40.40274 latitude, -79.961502 longitude.
                Select Case eWorkingType
                    Case WorkingType.Client
                        Dim comMySQL As New MySql.Data.MySqlClient.MySqlCommand
                        Try
                            ' The timestamp comes from the device date and time, not the receive
                            ' time. Numeric values are joined straight into the SQL text, which is
                            ' why the dot replacements above matter. Text values and the full raw
                            ' report go in as parameters.
                            comMySQL.CommandText = "INSERT INTO GPSlog (DateAndTime, UserID, IPaddress, Position_Latitude, Position_Longitude, Position_Altitude, Speed, Direction, HDOP, StateOut1, StateOut2, StateIn1, StateIn2, External_Battery, Fuel_Level, AD3, AD4, AD5, AD6, AD7, AD8, BaseID, CSQ, Journey, Raw) VALUES ('" & CDate(GPSDateStr & " " & GPSTimeStr).ToString("yyyy-MM-dd HH:mm:ss") & "'," & userID & ",@IPaddress," & GPSlat & "," & GPSlong & ",@Altitude," & Speed & ",@Direction,@HDOP," & StateOutput1 & "," & StateOutput2 & "," & StateInput1 & "," & StateInput2 & "," & ExternalBattery & "," & FuelLevel & "," & AD3 & "," & AD4 & "," & AD5 & "," & AD6 & "," & AD7 & "," & AD8 & ",@BaseID," & CSQ & "," & JourneyID & ",@Raw)"
                            comMySQL.Parameters.AddWithValue("@IPaddress", userIP)
                            comMySQL.Parameters.AddWithValue("@Altitude", GPSalt)
                            comMySQL.Parameters.AddWithValue("@Direction", Direction)
                            comMySQL.Parameters.AddWithValue("@HDOP", HDOP)
                            comMySQL.Parameters.AddWithValue("@BaseID", BaseID)
                            comMySQL.Parameters.AddWithValue("@Raw", logRAW)
                            comMySQL.Connection = connMySQL
                            ' The shared connection is opened for this one insert, and Finally
                            ' closes it even on failure. Open throws if the connection is already
                            ' open.
                            connMySQL.Open()
                            comMySQL.ExecuteNonQuery()
                            comMySQL.Dispose()
                        Catch ex As Exception
                            ' Insert errors are reported here and go no further, so the caller
                            ' cannot tell whether the row was written.
                            AddToGPRSinfo("Error:" & ex.Message)
                            ExLogger("PublicGP_AddToGPRSlog_client", Err, ex)
                        Finally
                            connMySQL.Close()
                        End Try
                    Case WorkingType.Server
                        Dim comSQLite As New System.Data.SQLite.SQLiteCommand
                        Try
                            ' This is the same statement and parameter set as the MySQL branch,
                            ' sent through the SQLite connection.
                            comSQLite.CommandText = "INSERT INTO GPSlog (DateAndTime, UserID, IPaddress, Position_Latitude, Position_Longitude, Position_Altitude, Speed, Direction, HDOP, StateOut1, StateOut2, StateIn1, StateIn2, External_Battery, Fuel_Level, AD3, AD4, AD5, AD6, AD7, AD8, BaseID, CSQ, Journey, Raw) VALUES ('" & CDate(GPSDateStr & " " & GPSTimeStr).ToString("yyyy-MM-dd HH:mm:ss") & "'," & userID & ",@IPaddress," & GPSlat & "," & GPSlong & ",@Altitude," & Speed & ",@Direction,@HDOP," & StateOutput1 & "," & StateOutput2 & "," & StateInput1 & "," & StateInput2 & "," & ExternalBattery & "," & FuelLevel & "," & AD3 & "," & AD4 & "," & AD5 & "," & AD6 & "," & AD7 & "," & AD8 & ",@BaseID," & CSQ & "," & JourneyID & ",@Raw)"
                            comSQLite.Parameters.AddWithValue("@IPaddress", userIP)
                            comSQLite.Parameters.AddWithValue("@Altitude", GPSalt)
                            comSQLite.Parameters.AddWithValue("@Direction", Direction)
                            comSQLite.Parameters.AddWithValue("@HDOP", HDOP)
                            comSQLite.Parameters.AddWithValue("@BaseID", BaseID)
                            comSQLite.Parameters.AddWithValue("@Raw", logRAW)
                            comSQLite.Connection = connSQLite
                            connSQLite.Open()
                            comSQLite.ExecuteNonQuery()
                            comSQLite.Dispose()
                        Catch ex As Exception
                            AddToGPRSinfo("Error:" & ex.Message)
                            modErrorCatcher.ExLogger("PublicGP_AddToGPRSlog_server", Err, ex)
                        Finally
                            connSQLite.Close()
                        End Try
                End Select
            End If
        Catch ex As Exception
            ' This catches parse errors from the steps above, such as a short Substring, bad hex
            ' or a failed CDate.
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_AddToGPRSlog", Err, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Converts a ddmm.mmmm coordinate to decimal degrees. For example, "4024.1644" gives 40
    ''' degrees plus 24.1644 / 60 = 0.40274, which is 40.40274. The result is rounded to 8 places.
    ''' Input that is not numeric makes Double.Parse throw to the caller.
    ''' </summary>
    Private Shared Function toDecimal(ByVal Pos As String) As Double
        'From Geometric Coordinates (per GPS) to decimal: 
        'degrees=floor(pos/100); 
        'setby60=(pos-degrees*100)/60; 
        'dec=degrees+setby60;
        Dim Pos2 As Double = Double.Parse(Pos, Globalization.CultureInfo.InvariantCulture)
        Dim degrees As Double
        degrees = Math.Floor(Pos2 / 100)
        Return Math.Round(degrees + ((Pos2 - (degrees * 100)) / 60), 8)
    End Function

    ''' <summary>
    ''' Returns True when any GPSlog row's Raw value begins with rawData, because "%" is appended
    ''' for the LIKE match. Any % or _ inside rawData also acts as a wildcard. If an error occurs,
    ''' or eWorkingType is neither mode, the function ends without a Return and yields False.
    ''' </summary>
    Private Function CheckDataLogExist(ByVal rawData As String) As Boolean
        Select Case eWorkingType
            Case WorkingType.Client
                Dim mySQLcomm As New MySql.Data.MySqlClient.MySqlCommand
                Try
                    mySQLcomm.CommandText = "SELECT COUNT(*) FROM GPSlog WHERE Raw LIKE @Raw"
                    mySQLcomm.Parameters.AddWithValue("@Raw", rawData & "%")
                    mySQLcomm.Connection = connMySQL
                    connMySQL.Open()
                    ' ExecuteScalar returns the count as an Object, and it is compared with zero
                    ' through late binding.
                    If mySQLcomm.ExecuteScalar > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    AddToGPRSinfo("Error:" & ex.Message)
                    ExLogger("PublicGP_CheckDataLogExistMySQL", Err, ex)
                Finally
                    connMySQL.Close()
                End Try
            Case WorkingType.Server
                Dim sqLiteComm As New System.Data.SQLite.SQLiteCommand
                Try
                    sqLiteComm.CommandText = "SELECT COUNT(*) FROM GPSlog WHERE Raw LIKE @Raw"
                    sqLiteComm.Parameters.AddWithValue("@Raw", rawData & "%")
                    sqLiteComm.Connection = connSQLite
                    connSQLite.Open()
                    If sqLiteComm.ExecuteScalar > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    AddToGPRSinfo("Error:" & ex.Message)
                    ExLogger("PublicGP_CheckDataLogExistSQLite", Err, ex)
                Finally
                    connSQLite.Close()
                End Try
        End Select
    End Function

    ''' <summary>
    ''' The row is stamped with the current UTC time at insert, unlike GPSlog, which uses the
    ''' device's time. Both IDs are numbers joined into the SQL text.
    ''' </summary>
    Private Sub AddToAlarms(ByVal userID As Integer, ByVal alarm As Short)
        Select Case eWorkingType
            Case WorkingType.Client
                Dim mySQLcomm As New MySql.Data.MySqlClient.MySqlCommand
                Try
                    ' The connection is opened here and closed in Finally, as in the other
                    ' database methods.
                    mySQLcomm.CommandText = "INSERT INTO GPSalarms (DateAndTime, UserID, AlarmID) VALUES ('" & Date.UtcNow.ToString("yyyy-MM-dd HH:mm:ss") & "'," & CStr(userID) & "," & CStr(alarm) & ")"
                    mySQLcomm.Connection = connMySQL
                    connMySQL.Open()
                    mySQLcomm.ExecuteNonQuery()
                    mySQLcomm.Dispose()
                Catch ex As Exception
                    AddToGPRSinfo("Error:" & ex.Message)
                    ExLogger("PublicGP_AddToAlarms_client", Err, ex)
                Finally
                    connMySQL.Close()
                End Try
            Case WorkingType.Server
                Dim sqLiteComm As New System.Data.SQLite.SQLiteCommand
                Try
                    sqLiteComm.CommandText = "INSERT INTO GPSalarms (DateAndTime, UserID, AlarmID) VALUES ('" & Date.UtcNow.ToString("yyyy-MM-dd HH:mm:ss") & "'," & CStr(userID) & "," & CStr(alarm) & ")"
                    sqLiteComm.Connection = connSQLite
                    connSQLite.Open()
                    sqLiteComm.ExecuteNonQuery()
                    sqLiteComm.Dispose()
                Catch ex As Exception
                    AddToGPRSinfo("Error:" & ex.Message)
                    ExLogger("PublicGP_AddToAlarms_server", Err, ex)
                Finally
                    connSQLite.Close()
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Starts or stops receiving to match the checkbox, then saves the state in
    ''' PGPsettings.AutomaticReceiving.
    ''' </summary>
    Private Sub chkCommandReceive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCommandReceive.CheckedChanged
        If chkCommandReceive.Checked Then
            CommandReceivingStart()
        Else
            CommandReceivingStop()
        End If
        PGPsettings.AutomaticReceiving = chkCommandReceive.Checked
    End Sub

    ''' <summary>
    ''' boolDOservice is set before the thread starts, so AsyncReceiveDataUDP sees it as True from
    ''' its first check. Each call starts a new thread.
    ''' </summary>
    Private Sub CommandReceivingStart()
        Try
            boolDOservice = True
            Dim tRecDataThread As New Threading.Thread(AddressOf AsyncReceiveDataUDP)
            tRecDataThread.Start()
            ' tCheckOldCommands is started only when working as server, and CommandReceivingStop
            ' stops it only in that same mode.
            If eWorkingType = WorkingType.Server Then tCheckOldCommands.Start()
            AddToGPRSinfo("Receiving started.")
        Catch ex As Exception
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_CommandReceivingStart", Err, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This only clears the flag and returns. It does not wait for the receiving thread to finish.
    ''' </summary>
    Private Sub CommandReceivingStop()
        Try
            boolDOservice = False 'close loop in reveiving thread
            If eWorkingType = WorkingType.Server Then tCheckOldCommands.Stop()
            AddToGPRSinfo("Receiving stopped.")
        Catch ex As Exception
            AddToGPRSinfo("Error:" & ex.Message)
            ExLogger("PublicGP_CommandReceivingStop", Err, ex)
        End Try
    End Sub

#End Region

End Class
