Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Timers
Imports System.Globalization
Imports System.Security.Cryptography

Public Class ClsSocketGTVT
    Inherits SocketTransPackage.ClsBaseSocket

    Public Class CommandObject
        ''' <summary>
        ''' Pairs a command text with a parameter for the batch queue; sendBatchCommand passes on
        ''' only the command text.
        ''' </summary>
        Public command As String = ""
        Public param As String = ""

        Public Sub New(ByVal cmd As String, ByVal pp As String)
            command = cmd
            param = pp
        End Sub
    End Class

    ''' <summary>
    ''' Carries the socket and a 1024-byte buffer through each BeginReceive/EndReceive round, so
    ''' every callback refills the same buffer.
    ''' </summary>
    Public Class StateObject
        ' Client  socket.
        Public workSocket As System.Net.Sockets.Socket = Nothing
        ' Size of receive buffer.
        Public Const BufferSize As Integer = 1024
        ' Receive buffer.
        Public buffer(BufferSize - 1) As Byte
        ' Received data string.
        Public sb As New System.Text.StringBuilder
    End Class 'StateObject

    ''' <summary>
    ''' One generator shared by all instances; it supplies the 8 random challenge bytes in
    ''' genSecurityByte.
    ''' </summary>
    Private Shared ReadOnly m_challengeRng As RandomNumberGenerator = RandomNumberGenerator.Create()

    ''' <summary>
    ''' Queue of CommandObject items; each sendBatchCommand call sends the head entry and removes
    ''' it.
    ''' </summary>
    Private m_BatchCommandList As New ArrayList '批量下命令列表
    ''' <summary>
    ''' 60-second command timer. Every SendCommand call that asks for a timeout restarts it, and a
    ''' matching reply stops it; its tick closes the connection only while a 9933 check is pending.
    ''' </summary>
    Public m_timCommandTimeout As System.Timers.Timer
    ''' <summary>
    ''' One-shot delay (15 s on TCP, 16 s on UDP), started on first contact and after a wrong 9933
    ''' reply; its tick sends a fresh challenge unless security has already passed.
    ''' </summary>
    Public m_timAfterOnlineSend9933 As System.Timers.Timer
    ''' <summary>
    ''' 10-second resend timer driven by m_intCmdRetryTimes; each tick resends m_cmd.
    ''' </summary>
    Public m_timRetryCommand As System.Timers.Timer

    ''' <summary>
    ''' Serialises socket sends coming from callers and from timer threads.
    ''' </summary>
    Private m_sendlockobj As New Object '不能交叉发送命令

    Private m_bolOnLine As Boolean = False
    ''' <summary>
    ''' Last command sent with remebercommand set; the retry timer resends it, EvnCommandResponse
    ''' receives it, and a 9955 packet empties it.
    ''' </summary>
    Private m_cmd As Byte()
    Private m_strTrackerName As String = ""  '设置追踪器别名
    Private m_strVehicleID As String = ""
    ''' <summary>
    ''' Resends left; the retry tick decrements it and stops its timer at zero.
    ''' </summary>
    Private m_intCmdRetryTimes As Integer = 0
    ''' <summary>
    ''' Expected answer to the last generated challenge, as 16 uppercase hex characters (8 bytes),
    ''' compared against the 9933 reply data.
    ''' </summary>
    Private m_strSecurity9933 As String = ""
    ''' <summary>
    ''' When not empty, genSecurityByte sends these hex bytes as the challenge and leaves
    ''' m_strSecurity9933 as it was.
    ''' </summary>
    Private m_strBase9933 As String = ""
    ''' <summary>
    ''' True from sending a challenge until a matching 9933 reply; while it is true, a command
    ''' timeout closes the socket.
    ''' </summary>
    Private m_bolCheck9933Now As Boolean = False ' 通联服务器在校验9933的过程中， 
    Private m_bolSecurityOK As Boolean = False  '安全校验是否通过
    ''' <summary>
    ''' Number of challenges sent so far; once it exceeds m_securityCheckTimes, a wrong reply closes
    ''' the socket instead of retrying.
    ''' </summary>
    Private m_intSend9933Times As Integer = 0  '安全指令发送次数
    Private m_pcrandom As Byte
    Private m_devicerandom As Byte
    ''' <summary>
    ''' Arrival time of the previous 9955 packet; because it starts at MinValue, the first 9955
    ''' never counts as a quick repeat.
    ''' </summary>
    Private m_datLastGetTime As Date = Date.MinValue  '发送时间
    ''' <summary>
    ''' Count of 9955 packets that arrived within 10 s of the one before.
    ''' </summary>
    Private m_intReadBufferCount As Integer = 0
    Private m_bolalreadyClearMemory As Boolean = False  '已发送清除缓存指令
    Private m_uiCulture As String = "en-US"
    ''' <summary>
    ''' Limit for m_intSend9933Times: 2 on TCP, 99 on UDP. With 2, a device that keeps answering
    ''' wrongly gets three challenges: counts 1 and 2 pass the limit check and trigger a resend, and
    ''' count 3 closes.
    ''' </summary>
    Private m_securityCheckTimes As Integer = 1  '9933校验总次数，默认为最初一次为1
    Private m_protocoltype As ProtocolType = ProtocolType.Udp
    Private m_strDeleteImageNames() As String = {}

#Region "Event"
    Private EvnCommandResponse As SocketTransPackage.ClsBaseSocket.DeleCommandResponse
#End Region

#Region "属性"

    Public Property BatchCommandList() As ArrayList
        Set(ByVal value As ArrayList)
            m_BatchCommandList = value
        End Set
        Get
            Return m_BatchCommandList
        End Get
    End Property
    Public Property DeleteImageNames() As String()
        Set(ByVal value As String())
            m_strDeleteImageNames = value
        End Set
        Get
            Return m_strDeleteImageNames
        End Get
    End Property

    '只读属性，供socket传输数据调用
    Public ReadOnly Property EndPoint() As System.Net.EndPoint
        Get
            Return m_udpEndPoint
        End Get
    End Property
    Public ReadOnly Property TrackerID() As String
        Get
            Return m_strVehicleID
        End Get
    End Property

    '可设置追踪器别名
    Public Property TrackerName() As String
        Set(ByVal value As String)
            m_strTrackerName = value
        End Set
        Get
            Return m_strTrackerName
        End Get
    End Property
#End Region

#Region "方法"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Wraps an accepted TCP socket: security must be proven through the 9933 exchange, and
    ''' reception starts here at once.
    ''' </summary>
    Public Sub New(ByVal socket As System.Net.Sockets.Socket, ByVal uiCulture As String)
        MyBase.New()
        m_deviceProtocolType = ProtocolType.Tcp
        m_securityCheckTimes = 2

        m_uiCulture = uiCulture
        m_timCommandTimeout = New System.Timers.Timer
        AddHandler m_timCommandTimeout.Elapsed, AddressOf timerout_tick
        m_timCommandTimeout.Interval = 60000

        m_timAfterOnlineSend9933 = New System.Timers.Timer
        AddHandler m_timAfterOnlineSend9933.Elapsed, AddressOf timerafteronlinesend9933_tick
        m_timAfterOnlineSend9933.Interval = 15000

        '默认重发时间
        m_timRetryCommand = New System.Timers.Timer
        AddHandler m_timRetryCommand.Elapsed, AddressOf timretry_tick
        m_timRetryCommand.Interval = 10000


        m_socket = socket

        ' The first receive is armed here and SocketReceivedCallback re-arms it after each read,
        ' so this one StateObject serves the whole connection.
        Dim asyncCb As AsyncCallback = AddressOf SocketReceivedCallback
        Dim asyStateO As ClsSocketGTVT.StateObject = New ClsSocketGTVT.StateObject
        asyStateO.workSocket = socket
        Try

            socket.BeginReceive(asyStateO.buffer, 0, asyStateO.buffer.Length, SocketFlags.None, asyncCb, asyStateO)
        Catch socketEx As System.Net.Sockets.SocketException
            '断开连接
            CloseSocket(asyStateO.workSocket)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Wraps a UDP peer: security is marked as passed up front, the endpoint is kept for SendTo,
    ''' and this constructor starts no receive.
    ''' </summary>
    Public Sub New(ByVal uiCulture As String, ByVal sk As System.Net.Sockets.Socket, ByRef remoteEP As System.Net.EndPoint)
        MyBase.New()
        m_deviceProtocolType = ProtocolType.Udp
        m_securityCheckTimes = 99
        m_bolSecurityOK = True

        m_socket = sk
        m_udpEndPoint = remoteEP
        m_uiCulture = uiCulture
        m_timCommandTimeout = New System.Timers.Timer
        AddHandler m_timCommandTimeout.Elapsed, AddressOf timerout_tick
        m_timCommandTimeout.Interval = 60000

        m_timAfterOnlineSend9933 = New System.Timers.Timer
        AddHandler m_timAfterOnlineSend9933.Elapsed, AddressOf timerafteronlinesend9933_tick
        m_timAfterOnlineSend9933.Interval = 16000

        '默认重发时间
        m_timRetryCommand = New System.Timers.Timer
        AddHandler m_timRetryCommand.Elapsed, AddressOf timretry_tick
        m_timRetryCommand.Interval = 10000

    End Sub



    Public Overloads Overrides Sub Close()
        CloseSocket()
    End Sub
    Public Sub CloseSocket()
        CloseSocket(m_socket)
    End Sub
    ''' <summary>
    ''' Stops and disposes the timeout and 9933 timers so their ticks end, marks the tracker
    ''' offline, then shuts down and closes the socket, ignoring any error during close.
    ''' </summary>
    Private Sub CloseSocket(ByVal socket As System.Net.Sockets.Socket)
        If Not m_timCommandTimeout Is Nothing Then
            m_timCommandTimeout.Stop()
            m_timCommandTimeout.Dispose()
        End If
        If Not m_timAfterOnlineSend9933 Is Nothing Then
            m_timAfterOnlineSend9933.Stop()
            m_timAfterOnlineSend9933.Dispose()
        End If
        If m_bolOnLine Then
            m_bolOnLine = False
        End If
        If Not socket Is Nothing Then
            Try
                ' Shutdown is called only on a connected socket; one that is not connected goes
                ' straight to Close.
                If socket.Connected Then
                    socket.Shutdown(SocketShutdown.Both)
                End If
                socket.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Splits m_strReceived, the hex text of all unparsed bytes, into packets. Each packet starts
    ''' with "2424", and its bytes 2-3 give the whole packet length in bytes, so it spans length*2
    ''' hex characters. Example: "24240013..." declares 0x13 = 19 bytes, which is 38 characters from
    ''' the marker. Text before the first marker is dropped, and an incomplete tail is kept in
    ''' m_strLeft for the next read.
    ''' </summary>
    Private Sub AnalyseData()
        ' Eight characters cover only the marker and the length field, so nothing can be parsed
        ' yet.
        If m_strReceived.Length <= 8 Then
            m_strLeft = m_strReceived
            Exit Sub
        End If
        Dim intPackageStart As Integer = m_strReceived.IndexOf("2424")
        If intPackageStart = -1 Then
            m_strLeft = m_strReceived
            Exit Sub
        End If
        Dim bolKeepLoop As Boolean = True
        ' A packet cut off by the end of this read waits in m_strLeft for the rest.
        If m_strReceived.Length < intPackageStart + 8 OrElse m_strReceived.Length < intPackageStart + Integer.Parse(m_strReceived.Substring(intPackageStart + 4, 4), Globalization.NumberStyles.HexNumber) * 2 Then
            m_strLeft = m_strReceived.Substring(intPackageStart)
            Exit Sub
        End If
        Dim intLimit As Integer = Integer.Parse(m_strReceived.Substring(intPackageStart + 4, 4), Globalization.NumberStyles.HexNumber)
        Dim packagestring As String = m_strReceived.Substring(intPackageStart, intLimit * 2)
        AnalyseOnePackage(packagestring)
        ' The next marker is searched only after the end of the packet just handled.
        intPackageStart = m_strReceived.IndexOf("2424", intPackageStart + intLimit * 2)
        Do While intPackageStart <> -1 AndAlso m_strReceived.Length > intPackageStart AndAlso bolKeepLoop ' the further packets of this read
            ' A later packet is handled only once "0D0A" appears somewhere after its marker; until
            ' then the rest waits in m_strLeft.
            Dim intend As Integer = m_strReceived.IndexOf("0D0A", intPackageStart)
            If intend = -1 Then  '数据不全，直接分析完成，将剩余数据保留
                m_strLeft = m_strReceived.Substring(intPackageStart, m_strReceived.Length - intPackageStart)
                bolKeepLoop = False
            Else '包完整
                If (m_protocoltype = ProtocolType.Udp) Then
                    Dim totallen As Integer = Integer.Parse(m_strReceived.Substring(intPackageStart + 4, 4), Globalization.NumberStyles.HexNumber)
                    If (m_strReceived.Length >= (intPackageStart + (totallen * 2))) Then '分析完此数据包
                        Dim data = m_strReceived.Substring(intPackageStart, totallen * 2)
                        AnalyseOnePackage(data)
                        intPackageStart = m_strReceived.IndexOf("2424", intPackageStart + (totallen * 2))
                    Else '数据包不完整
                        m_strLeft = m_strReceived.Substring(intPackageStart, m_strReceived.Length - intPackageStart)
                        bolKeepLoop = False
                    End If
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Characters 8-21 hold the 7-byte tracker ID, 22-25 the command code and 26 onward the data;
    ''' the last 8 characters (4 bytes) are left out of the data. A 17-byte packet (34 characters)
    ''' therefore has no data. Every packet marks the tracker online, and the first one starts the
    ''' 9933 timer.
    ''' </summary>
    Private Sub AnalyseOnePackage(ByVal package As String)
        Dim vehicleid As String = package.Substring(8, 14).ToUpper
        ' Trailing F padding is removed, so "12345678FFFFFF" becomes "12345678"; the result is
        ' what TrackerID returns.
        Dim trackerid As String = vehicleid.TrimEnd("F"c)
        m_strVehicleID = (trackerid)
        OnLine()
        Dim datacommand As String = package.Substring(22, 4)
        Dim data As String = ""
        If package.Length > 34 Then
            data = package.Substring(26, package.Length - 34)
        End If
        Select Case datacommand
            Case "5000" '登录
                SendCommand(ClsGTVTGPRSTransCommand.LoginConfirmed(trackerid, ClsGTVTGPRSTransCommand.EnumLoginFlag.Successed), False, False)
            ' For these replies, a first data byte other than "00" raises EvnCommandResponse with
            ' the last remembered command, while "00" only stops the timeout. With no subscriber
            ' and a non-zero result, or with empty data, the timeout keeps running.
            Case "4102", "4103", "4105", "4106", "4107", "4127", "4108", "4110", "4113", "4114", "4115", "4116", "4126", "4130", "4131", "4132", "4135", "4136", "4137", "4150", "4155", "4207", "4302", "4303", "4902", "5114", "5199", "5100", "5503"
                If data.Length > 0 Then
                    If data.Substring(0, 2) <> "00" Then
                        If EvnCommandResponse IsNot Nothing Then
                            m_timCommandTimeout.Stop()
                            EvnCommandResponse.Invoke(Me, True, datacommand, m_cmd)
                        End If
                    Else
                        m_timCommandTimeout.Stop()
                    End If
                End If
            Case "9001"  '9001自定义指令
                m_timCommandTimeout.Stop()
            Case "9002"  '关机
                m_timCommandTimeout.Stop()
            Case "9003"  '设置sim卡号和IMEI卡串号
                m_timCommandTimeout.Stop()

            Case "9016"  '返回离线：用于普通追踪器
                ' Data byte 0 is the device's random byte, and characters 4-11 hold a 32-bit hex
                ' count. HexNumber parsing makes counts of 0x80000000 and above negative, so they
                ' also take the no-data branch.
                m_devicerandom = Convert.ToByte(data.Substring(0, 2), 16)
                m_pcrandom = 0
                Dim intlength As Integer = Integer.Parse(data.Substring(4, 8), Globalization.NumberStyles.HexNumber)


                If intlength <= 0 Then '没有数据
                    m_timCommandTimeout.Stop()
                    Exit Select

                End If
                ' 4-byte request payload: the device random byte, the PC random byte (zero), byte
                ' 2 left at zero and 1 in byte 3. It is sent with a timeout and remembered for
                ' retries.
                Dim senddata(3) As Byte
                senddata(0) = m_devicerandom
                senddata(1) = m_pcrandom
                senddata(3) = 1
                SendCommand(ClsGTVTGPRSTransCommand.getServerToTerminalCommand(m_strVehicleID, ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Read_Logged_Data, senddata))

            Case "9933"  '安全指令返回
                ' 16 characters is an 8-byte answer compared whole with the expected answer. 80
                ' characters carry the answer in their first 16 characters, followed by other
                ' data. Any other length counts as a wrong answer.
                If data.Length <> 16 Then
                    '解析GPS数据包
                    If data.Length = 80 Then
                        Dim trackerrandomid As String = data.Substring(0, 16)
                        If trackerrandomid <> m_strSecurity9933 Then
                            If m_intSend9933Times > m_securityCheckTimes Then
                                '超过一定次数，关闭
                                CloseSocket()
                            Else
                                ' A wrong answer gets a Format command now and a fresh challenge
                                ' when the 9933 timer fires, since m_bolSecurityOK is still false.
                                sendClearMemoryCommand()  '发送清除缓存指令
                                m_timAfterOnlineSend9933.Start()
                            End If

                        Else
                            ' A match here clears the pending check and the timeout but, unlike
                            ' the 16-character branch, leaves m_bolSecurityOK unchanged.
                            m_bolCheck9933Now = False
                            m_timCommandTimeout.Stop()
                        End If

                    Else
                        If m_intSend9933Times > m_securityCheckTimes Then
                            '关闭
                            CloseSocket()
                        Else
                            sendClearMemoryCommand()
                            m_timAfterOnlineSend9933.Start()
                        End If

                    End If

                Else
                    If data = (m_strSecurity9933) Then
                        '校验通过 
                        m_bolCheck9933Now = False
                        m_bolSecurityOK = True
                        m_timCommandTimeout.Stop()

                    Else
                        If m_intSend9933Times <= m_securityCheckTimes Then
                            sendClearMemoryCommand()
                            m_timAfterOnlineSend9933.Start()
                        Else
                            CloseSocket()
                        End If
                    End If
                End If


            Case "9955" '已全部传输完毕的应答包/发送回放缓存的事故包信息
                '直接以此指令作为数据中心已经发送清除缓存的指令
                '若出现传输上来的9955数据包满足一定的间隔要求，则认为清除缓存成功

                If Not m_bolalreadyClearMemory Then
                    ' Only 9955 packets arriving within 10 s of the previous one count, and each
                    ' of them postpones the 9933 timer by restarting it. On the sixth quick repeat
                    ' a Format command is sent once, and the flag then stops this counting for the
                    ' life of the instance.
                    Dim curTime As Date = Date.Now
                    If Date.Compare(m_datLastGetTime.AddSeconds(10), curTime) > 0 Then '10秒内大于5个
                        m_timAfterOnlineSend9933.Stop()  '不属于教研连接后命令
                        m_intReadBufferCount += 1
                        If (m_intReadBufferCount > 5) Then
                            sendClearMemoryCommand()
                            m_bolalreadyClearMemory = True
                            m_intReadBufferCount = 0
                            m_timAfterOnlineSend9933.Start()
                        Else
                            m_timAfterOnlineSend9933.Start()
                        End If

                    End If
                    ' The time is updated for every 9955 while counting is active, so gaps are
                    ' measured from packet to packet.
                    m_datLastGetTime = (curTime)

                End If
                If m_cmd Is Nothing OrElse m_cmd.Length <= 0 Then

                Else

                    ' The remembered command is searched as hex text, and a match on "4101" stops
                    ' the pending timeout. m_cmd is then emptied, so later 9955 packets skip this
                    ' check until another command is remembered.
                    If (BitConverter.ToString(m_cmd).Replace("-", "").IndexOf("4101") <> -1) Then
                        m_timCommandTimeout.Stop() '开始回放，且连续发送，（收到9666返回9011），直接退出
                    End If
                    m_cmd = (New Byte() {})
                End If

            Case "9999"

        End Select
    End Sub

    ''' <summary>
    ''' Runs on a pool thread for each completed read, so both thread cultures are set on every call
    ''' before any parsing or messages.
    ''' </summary>
    Private Sub SocketReceivedCallback(ByVal ar As IAsyncResult)

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(m_uilanguage)
        Dim state As StateObject = CType(ar.AsyncState, StateObject)
        Dim socket As System.Net.Sockets.Socket = state.workSocket
        Dim read As Integer = 0
        Try
            ' A SocketException closes the socket and ends the receive loop; any other error
            ' leaves read at 0, which also closes below.
            read = socket.EndReceive(ar)
        Catch socketEx As System.Net.Sockets.SocketException
            '断开连接
            CloseSocket(state.workSocket)
            Exit Sub
        Catch ex As Exception
        End Try
        If read > 0 Then
            ' Every non-empty read resets m_inttimer to 0 under the writer lock.
            rwlocktimer.AcquireWriterLock(TimeSpan.FromSeconds(10))
            m_inttimer = 0
            rwlocktimer.ReleaseWriterLock()
            Dim package(read - 1) As Byte
            Buffer.BlockCopy(state.buffer, 0, package, 0, read)
            ' BitConverter gives uppercase hex, which matches the uppercase codes compared in
            ' AnalyseOnePackage; bytes 24 24 00 13 become "24240013".
            Dim str As String = BitConverter.ToString(package).Replace("-", "")

            ' Any tail left from the previous read goes in front, so a packet split across reads
            ' is rejoined.
            If m_strLeft Is Nothing Then
                m_strReceived = (str)
            Else
                m_strReceived = (m_strLeft + str)
                m_strLeft = Nothing
            End If

            ' Parse errors are swallowed, and the next receive is armed in Finally so that one bad
            ' packet does not stop reception.
            Try
                AnalyseData()
            Catch ex As Exception

            Finally

                Try
                    socket.BeginReceive(state.buffer, 0, state.buffer.Length, SocketFlags.None, AddressOf SocketReceivedCallback, state)
                Catch socketEx As System.Net.Sockets.SocketException
                    '断开连接
                    CloseSocket(state.workSocket)
                Catch ex As Exception
                End Try
            End Try

        Else

            ' Zero bytes means the peer has closed the connection.
            CloseSocket(state.workSocket)

        End If
    End Sub


    ''' <summary>
    ''' One CRC-style byte step with polynomial 4129 (0x1021). The top byte of val XOR data8 goes
    ''' through eight shift-and-XOR rounds into k, then val shifted left 8 bits is XORed with k.
    ''' Shifts on Short drop overflowing bits rather than throwing.
    ''' </summary>
    Private Shared Function CalVal(ByVal val As Short, ByVal data8 As Byte) As Short
        Dim counter As Byte
        Dim newdata8 As Byte = (((val >> 8) Xor data8) And 255)
        Dim k As Short = 0
        counter = 8
        While counter > 0
            If Convert.ToBoolean(32768 And k) Then
                k <<= 1
                k = k Xor 4129
            Else
                k <<= 1
            End If
            If Convert.ToBoolean(newdata8 And 128) Then   ''最高位为1？
                k = (k Xor 4129) ''多项式4129对此位进行计算
            End If
            newdata8 <<= 1
            counter -= 1
        End While
        val = val << 8
        val = val Xor k
        Return val
    End Function

    ''' <summary>
    ''' Writes up to eight check bytes for tb_Len source bytes into tb_ObjBuf and returns how many
    ''' it wrote, stopping as soon as that count reaches tb_Len; it returns 0 only when tb_Len is
    ''' over 8. Bytes 1-2 come from an additive mix, and bytes 3-8 from three CalVal passes seeded
    ''' with tw_EncryptCode.
    ''' </summary>
    Public Shared Function CalcCheckCode(ByVal tb_ObjBuf() As Byte, ByVal tb_SouBuf() As Byte, ByVal tb_Len As Byte, ByVal tw_EncryptCode As Short) As Byte
        Dim count As Byte
        Dim counter As Byte
        Dim k As Short
        Dim num As Integer
        Dim index As Byte

        ' With &H53A6, Key1 is &H53 and Key2 is &HA6.
        Dim Key1 As Byte = CType((tw_EncryptCode >> 8), Byte)
        Dim Key2 As Byte = CType((tw_EncryptCode And 255), Byte)

        count = 0

        num = 0
        index = 0
        While index < tb_Len
            ' Even positions add Key1 XOR the byte. Odd positions shift the sum left 4 bits, then
            ' add (Key2 + byte) mod 256. The sum is kept within 16 bits.
            If (index And 1) = 0 Then
                num = (num + (Key1 Xor tb_SouBuf(index))) And &HFFFF
            Else
                num = (num << 4) And &HFFFF
                num = (num + CType((Key2 + CInt(tb_SouBuf(index))) And 255, Byte)) And &HFFFF
            End If
            index += 1
        End While

        count += 1
        tb_ObjBuf(count - 1) = CType((num >> 8), Byte)
        If count >= tb_Len Then
            Return count
        End If
        count += 1
        tb_ObjBuf(count - 1) = CType((num And 255), Byte)
        If count >= tb_Len Then
            Return count
        End If

        k = tw_EncryptCode
        counter = 0
        ' Second pair: the first half of the source, then every even-indexed byte, continuing the
        ' same k. tb_Len / 2 is a floating division, so both 8 and 7 give indexes 0-3.
        While counter < tb_Len / 2
            k = CalVal(k, tb_SouBuf(counter))
            counter += 1
        End While

        counter = 0
        While counter < tb_Len
            If (counter And 1) = 0 Then
                k = CalVal(k, tb_SouBuf(counter))
            End If
            counter += 1
        End While

        count += 1
        tb_ObjBuf(count - 1) = CType((k >> 8) And 255, Byte)
        If count >= tb_Len Then
            Return count
        End If
        count += 1
        tb_ObjBuf(count - 1) = CType((k And 255), Byte)
        If count >= tb_Len Then
            Return count
        End If

        ' Third pair restarts from the key and covers even, then odd indexes; the fourth pair
        ' continues that k over all bytes in reverse order.
        k = tw_EncryptCode

        counter = 0
        While counter < tb_Len
            If (counter And 1) = 0 Then
                k = CalVal(k, tb_SouBuf(counter))
            End If
            counter += 1
        End While

        counter = 0
        While counter < tb_Len
            If Convert.ToBoolean(counter And 1) Then
                k = CalVal(k, tb_SouBuf(counter))
            End If
            counter += 1
        End While

        count += 1
        tb_ObjBuf(count - 1) = CType((k >> 8) And 255, Byte)
        If count >= tb_Len Then
            Return count
        End If
        count += 1
        tb_ObjBuf(count - 1) = CType((k And 255), Byte)
        If count >= tb_Len Then
            Return count
        End If

        counter = tb_Len
        While counter > 0
            k = CalVal(k, tb_SouBuf(counter - 1))
            counter -= 1
        End While

        count += 1
        tb_ObjBuf(count - 1) = CType((k >> 8) And 255, Byte)
        If count >= tb_Len Then
            Return count
        End If
        count += 1
        tb_ObjBuf(count - 1) = CType((k And 255), Byte)
        If count >= tb_Len Then
            Return count
        End If

        Return 0

    End Function
    Private Shared Function HexStringToBytes(ByVal HexString As String) As Byte()
        ' Odd-length input gets a leading "0", so "ABC" becomes the bytes 0A BC.
        If HexString.Length Mod 2 = 1 Then
            HexString = ("0" + HexString)
        End If
        Dim intReturn As Integer = HexString.Length / 2
        Dim bytReturn(intReturn - 1) As Byte
        For i As Integer = 0 To intReturn - 1
            bytReturn(i) = Convert.ToByte(HexString.Substring((i * 2), 2), 16)
        Next

        Return bytReturn

    End Function

    Private Sub OnLine()
        OnLine(True)
    End Sub



    Private Sub OnLine(ByVal sendSecurityCommand As Boolean)
        ' Acts only while offline, so the 9933 timer is started once per connection, on the first
        ' packet.
        If (Not m_bolOnLine) Then
            m_bolOnLine = True


            If (sendSecurityCommand) Then
                m_timAfterOnlineSend9933.Start()
            Else
                m_bolSecurityOK = True
            End If

        End If
    End Sub

    '发送批量命令
    Public Sub addBatchCommand(ByVal command As String, ByVal param As String)
        Dim cmd As New CommandObject(command, param)
        m_BatchCommandList.Add(cmd)
    End Sub

    '批量下命令操作
    Public Sub sendBatchCommand()
        ' Sends the head entry with three retries; the caller must call again for the next entry.
        ' A later remembered send replaces what the retry timer resends.
        If (m_BatchCommandList.Count > 0) Then

            Dim cmd As CommandObject = TryCast(m_BatchCommandList(0), CommandObject)

            SendCommand(cmd.command, 3)
            m_BatchCommandList.RemoveAt(0)

        End If
    End Sub

    '清除缓存指令的发送，9933不爱正确以及准备上报时调用
    Private Sub sendClearMemoryCommand()
        ' Format command with an empty payload, sent without a timeout and not remembered, so
        ' m_cmd and the retries stay untouched.
        Dim command As Byte() = ClsGTVTGPRSTransCommand.getServerToTerminalCommand(m_strVehicleID, ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Format, New Byte() {})
        SendCommand(command, False, False)
    End Sub



    Public Overrides Function SendCommand(ByVal str As String) As Boolean
        ' ASCII encoding turns characters above 127 into '?'.
        Return SendCommand(Encoding.ASCII.GetBytes(str))
    End Function
    Public Overrides Function SendCommand(ByVal bytes() As Byte) As Boolean
        Return SendCommand(bytes, True)
    End Function
    Public Overloads Function SendCommand(ByVal bytes() As Byte, ByVal hastimeout As Boolean) As Boolean
        Return SendCommand(bytes, hastimeout, True)
    End Function

    '可设置重发命令：
    Public Overloads Function SendCommand(ByVal str As String, ByVal retrytimes As Integer) As Boolean

        Dim bytes As Byte() = Encoding.ASCII.GetBytes(str)
        Return SendCommand(bytes, retrytimes)
    End Function

    '可设置重发命令
    Public Overloads Function SendCommand(ByVal bytes() As Byte, ByVal retrytimes As Integer) As Boolean
        ' The count is set and the timer started before the first send, so the first resend comes
        ' after 10 s if the count is positive.
        m_intCmdRetryTimes = retrytimes
        m_timRetryCommand.Start()
        Return SendCommand(bytes, True, True)
    End Function

    ''' <summary>
    ''' Under the lock, it optionally restarts the 60 s timeout (Stop then Start resets the
    ''' interval) and remembers the bytes. It then sends with Send over TCP, or with SendTo to the
    ''' stored endpoint. A SocketException closes the connection and returns False; other exceptions
    ''' reach the caller.
    ''' </summary>
    Public Overloads Function SendCommand(ByVal bytes() As Byte, ByVal hastimeout As Boolean, ByVal remebercommand As Boolean) As Boolean
        Dim bolReturn As Boolean = True
        Try
            SyncLock m_sendlockobj
                '发送命令
                If hastimeout AndAlso Not m_timCommandTimeout Is Nothing Then
                    '超时定时器，定时器开始运行
                    m_timCommandTimeout.Stop()
                    m_timCommandTimeout.Start()
                End If
                If remebercommand Then m_cmd = bytes
                If m_deviceProtocolType = ProtocolType.Tcp Then
                    m_socket.Send(bytes)
                Else
                    m_socket.SendTo(bytes, m_udpEndPoint)
                End If
                Return True

            End SyncLock
        Catch socketEx As System.Net.Sockets.SocketException
            '断开连接
            CloseSocket(m_socket)
            bolReturn = False
        End Try
        Return bolReturn
    End Function


    Public Sub stopPictureCommand()

        clearBatchCommand()
    End Sub

    '定时器时间已到，表示命令超时
    Private Sub timerout_tick(ByVal sender As Object, ByVal e As ElapsedEventArgs)
        ' Timer ticks run on pool threads, so the UI culture is set for each tick.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(m_uiCulture)
        m_timCommandTimeout.Stop()

        If (m_bolCheck9933Now) Then
            '在连接后发送9933过程中出现超时情况，即终端未正确响应9933指令
            CloseSocket()
        End If


    End Sub
    '定时器，时间到进行重发。触发
    Private Sub timretry_tick(ByVal sender As Object, ByVal e As ElapsedEventArgs)
        ' Each tick resends whatever m_cmd holds at that moment, which can differ from the command
        ' that started the retries.
        If m_intCmdRetryTimes > 0 Then
            SendCommand(m_cmd)
            m_intCmdRetryTimes -= 1
        Else
            m_intCmdRetryTimes = 0
            m_timRetryCommand.Stop()
        End If
    End Sub

    Public Sub clearBatchCommand()
        m_BatchCommandList.Clear()
    End Sub

    Private Sub timerafteronlinesend9933_tick(ByVal sender As Object, ByVal e As ElapsedEventArgs)
        ' The timer stops itself first, so it fires once per Start.
        m_timAfterOnlineSend9933.Stop()
        If Not m_bolSecurityOK Then '9933还没校验通过，重新发送
            sendSecurityCommand()
        End If
    End Sub

    ''' <summary>
    ''' Draws 8 random bytes, computes their 8-byte check code with key &amp;H53A6, and draws again
    ''' until the code has no 1B or 1A byte. The code is stored without dashes as the expected
    ''' answer, and the random bytes are returned as the challenge.
    ''' </summary>
    Private Function genSecurityByte() As Byte()
        Dim challengeBytes(7) As Byte
        If m_strBase9933 <> "" Then
            Return HexStringToBytes(m_strBase9933)
        End If
        m_challengeRng.GetBytes(challengeBytes)
        Dim checkbytemedium(7) As Byte
        CalcCheckCode(checkbytemedium, challengeBytes, 8, &H53A6I)
        ' In the dashed "XX-XX-..." form, a search can match only whole bytes, never two halves
        ' across a boundary.
        Dim es As String = BitConverter.ToString(checkbytemedium)
        Dim int1B As Integer
        Dim int1A As Integer
        int1B = es.IndexOf("1B") '不包含1B字符
        int1A = es.IndexOf("1A") '不包含1A字符
        While int1B <> -1 OrElse int1A <> -1 '不包含则退出循环
            m_challengeRng.GetBytes(challengeBytes)
            ReDim checkbytemedium(7)
            CalcCheckCode(checkbytemedium, challengeBytes, 8, &H53A6I)
            es = BitConverter.ToString(checkbytemedium)
            int1B = es.IndexOf("1B") '不包含1B字符
            int1A = es.IndexOf("1A") '不包含1A字符
        End While
        m_strSecurity9933 = es.Replace("-", "")

        Return challengeBytes
    End Function

    '发送安全命令
    Public Sub sendSecurityCommand()
        Dim sendresultbyte As Byte()
        ' Sent with the timeout but not remembered, so retries still target the last ordinary
        ' command. Without a matching reply within 60 s, the timeout tick closes the socket
        ' because m_bolCheck9933Now is set.
        Dim challengeBytes As Byte() = genSecurityByte()
        sendresultbyte = ClsGTVTGPRSTransCommand.getServerToTerminalCommand(m_strVehicleID, ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand.Sec_Test, challengeBytes)
        SendCommand(sendresultbyte, True, False)
        m_intSend9933Times += 1
        m_bolCheck9933Now = True
    End Sub


    Public Sub sendMT88SecurityCommand()
        Dim sendresultbyte As Byte()
        ' Same exchange as sendSecurityCommand, but the packet is built by
        ' ClsMT88GPRSTransCommand.
        Dim challengeBytes As Byte() = genSecurityByte()
        sendresultbyte = ClsMT88GPRSTransCommand.getServerToTerminalCommand(m_strVehicleID, "FF0", challengeBytes)
        SendCommand(sendresultbyte, True, False)
        m_intSend9933Times += 1
        m_bolCheck9933Now = True
    End Sub
#End Region

End Class
