' Abstract base wrapping one socket for talking to a device over TCP or UDP. GetData runs a
' blocking receive loop on a connected socket, decodes each chunk as ASCII into m_strReceived and
' hands it to the overridable HandleData. m_inttimer counts seconds without incoming data:
' AddReceiveTime and NoneReceiveTime raise or set it, and every received chunk resets it to zero,
' all under rwlocktimer. A failed or empty receive closes the socket and ends the loop.
' SendCommand serializes sends by locking on the instance.
Imports System.Net.Sockets
Namespace SocketTransPackage
Public MustInherit Class ClsBaseSocket
    ''' <summary>
    ''' Set to True by Close; callers can also set it through Closed.
    ''' </summary>
    Protected m_bolClosed As Boolean = False
    Protected m_deviceProtocolType As ProtocolType = ProtocolType.Tcp
    Protected m_evnAddData As DeleAddDataToListView
    ''' <summary>
    ''' Seconds since data last arrived; this class reads and writes it only while holding
    ''' rwlocktimer.
    ''' </summary>
    Protected m_inttimer As Integer = 0
    Protected m_socket As Socket
    Protected m_strLeft As String = ""
    Protected m_strLocalEndPoint As String = ""
    Protected m_strReceived As String = ""
    Protected m_strRemoteEndPoint As String = ""
    ''' <summary>
    ''' Destination for SendCommand whenever the protocol is not Tcp.
    ''' </summary>
    Protected m_udpEndPoint As System.Net.EndPoint
    Protected m_uilanguage As String = "en-US"
    Protected rwlocktimer As New System.Threading.ReaderWriterLock
    Public Delegate Sub DeleAddDataToListView(ByVal FromTo As String, ByVal Data As String)
    Public Delegate Sub DeleCommandResponse(ByVal objSocket As ClsSocketGTVT, ByVal accept As Boolean, ByVal cmdid As String, ByVal cmd As Byte())
    Public Delegate Sub DeleCommandTimeout(ByVal objSocket As ClsSocketGTVT, ByVal cmd As Byte())
    Public Delegate Sub DeleOffline(ByVal objSocket As ClsSocketGTVT)
    Public Delegate Sub DeleOnline(ByVal objSocket As ClsSocketGTVT)
    Public Delegate Sub DeleReponseInterval(ByVal objSocket As ClsSocketGTVT, ByVal interval As String)
    Public Delegate Sub DeleTransferData(ByVal buffer As Byte())
    Public Delegate Sub DeleUploadProcess(ByVal objSocket As ClsSocketGTVT, ByVal totallen As Integer, ByVal currentindex As Integer)
    Public Delegate Sub DeleDeviceInfo(ByVal objSocket As ClsSocketGTVT, ByVal SN As String, ByVal IMEI As String, ByVal firmware As String)
    ''' <summary>
    ''' Adds to the idle counter, e.g. 5 plus AddReceiveTime(3) gives 8 until the next received
    ''' chunk resets it to 0; the writer lock waits up to 10 seconds and throws if not granted.
    ''' </summary>
    Public Sub AddReceiveTime(ByVal seconds As Integer)
        rwlocktimer.AcquireWriterLock(TimeSpan.FromSeconds(10))
        m_inttimer += seconds
        rwlocktimer.ReleaseWriterLock()
    End Sub

    Public Overridable Sub Close()
        m_bolClosed = True
        ' For a non-TCP protocol only the closed flag changes and the socket stays referenced.
        If m_deviceProtocolType = ProtocolType.Tcp AndAlso Not m_socket Is Nothing Then
            m_socket.Close()
            m_socket = Nothing
        End If
    End Sub

    Public Overridable Sub GetData()
        ' Needs m_socket to be non-null; an unconnected socket simply returns without reading.
        If Not m_socket.Connected Then Exit Sub
        m_strRemoteEndPoint = m_socket.RemoteEndPoint.ToString()
        m_strLocalEndPoint = m_socket.LocalEndPoint.ToString()
        While m_socket.Connected
            Try
                ' Each Receive reads at most 1024 bytes into a fresh buffer.
                Dim Buffer As Byte() = New Byte(1023) {}
                Dim received As Integer = m_socket.Receive(Buffer)
                ' Zero bytes means the remote side shut down, so the socket is closed.
                If received > 0 Then
                    rwlocktimer.AcquireWriterLock(TimeSpan.FromSeconds(10))
                    m_inttimer = 0
                    rwlocktimer.ReleaseWriterLock()
                    ' Trailing NUL characters are trimmed, and each chunk replaces m_strReceived
                    ' instead of appending, so HandleData sees only the latest chunk.
                    Dim data As String = System.Text.Encoding.ASCII.GetString(Buffer).TrimEnd(Chr(0))
                    m_strReceived = data
                    HandleData()
                Else
                    Close()
                    Exit While
                End If
            Catch ex As SocketException
                Close()
                Exit While
            Catch ex As Exception
                Close()
                Exit While
            End Try
        End While

    End Sub

    ''' <summary>
    ''' Empty in the base class; subclasses parse m_strReceived here.
    ''' </summary>
    Protected Overridable Sub HandleData()

    End Sub

    Public Overridable Function SendCommand(ByVal str As String) As Boolean
        ' Encoding.ASCII turns characters outside ASCII into '?'.
        Return SendCommand(System.Text.Encoding.ASCII.GetBytes(str))
    End Function

    Public Overridable Function SendCommand(ByVal bytes As Byte()) As Boolean
        Dim bln As Boolean = True
        Try

            ' Locking on the instance keeps sends from different threads from interleaving.
            SyncLock Me


                If m_deviceProtocolType = ProtocolType.Tcp Then

                    If m_socket IsNot Nothing AndAlso m_socket.Connected Then
                        m_socket.Send(bytes)
                        Return True

                    Else
                        ' A missing or disconnected TCP socket is closed and reported as a failed
                        ' send.
                        Close()
                        Return False
                    End If
                Else
                    ' Non-TCP sends go as a datagram to m_udpEndPoint.
                    m_socket.SendTo(bytes, m_udpEndPoint)
                    Return bln
                End If

            End SyncLock
        Catch ex As System.Net.Sockets.SocketException
            Close()
            bln = False
        End Try
        Return bln
    End Function

    Public Property Closed() As Boolean
        Get
            Return m_bolClosed
        End Get
        Set(ByVal Value As Boolean)
            m_bolClosed = Value
        End Set
    End Property

    Public Property ControlSocket() As Socket
        Get
            Return m_socket
        End Get
        Set(ByVal Value As Socket)
            m_socket = Value
        End Set
    End Property

    Public Property evnAddData() As DeleAddDataToListView
        Get
            Return m_evnAddData
        End Get
        Set(ByVal Value As DeleAddDataToListView)
            m_evnAddData = Value
        End Set
    End Property

    Public Property NoneReceiveTime() As Integer
        Get
            ' The read waits at most one second for the reader lock.
            rwlocktimer.AcquireReaderLock(TimeSpan.FromSeconds(1))
            Dim result As Integer = m_inttimer
            rwlocktimer.ReleaseReaderLock()
            Return result

        End Get
        Set(ByVal Value As Integer)
            rwlocktimer.AcquireWriterLock(TimeSpan.FromSeconds(10))
            m_inttimer = Value
            rwlocktimer.ReleaseWriterLock()
        End Set
    End Property

    ''' <summary>
    ''' Defaults to "en-US"; this class only stores the value.
    ''' </summary>
    Public Property UILanguage() As String
        Get
            Return m_uilanguage
        End Get
        Set(ByVal Value As String)
            m_uilanguage = Value
        End Set
    End Property

End Class
End Namespace
