' Runs a small SNTP server on UDP port 123 that answers version 3 client requests with a 48-byte
' reply whose layout depends on the shared g_status. start creates the NTPData upstream client and
' hooks its completion to updateCompleted. It then sets the status to init, starts an upstream
' sync and opens the socket. Each datagram goes through ReceiveCallBack, which validates it with
' anlyseReceiveData, stamps receive and transmit times, builds the reply from serverdata and
' re-arms the receive. updateCompleted moves g_status to normal or fault and refreshes the shared
' reference identifier and time that normal replies carry, while CloseServerCommunication clears
' g_IsRunServer and closes the socket.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class SntpServer
    Private _sntpstart As NTPData
    Private _ClientSocket As UdpClient
    Private _IpEndPoint As IPEndPoint
    Private us As SocketAndBuffer
    ''' <summary>
    ''' Holds the client's transmit timestamp from its latest request, echoed as the originate
    ''' timestamp of the reply; it is sized to 8 bytes up front so Array.Copy can fill it in place.
    ''' </summary>
    Private _OriginateT(7) As Byte
    ''' <summary>
    ''' Receive and transmit timestamps are replaced by fresh 8-byte arrays on each accepted request
    ''' and stay Nothing until the first one.
    ''' </summary>
    Private _ReceiveT() As Byte
    Private _TransmitT() As Byte
    'NTP时间从1900-01-01 00:00:00开始
    Public ReadOnly Epoch As DateTime = New DateTime(1900, 1, 1)
    ''' <summary>
    ''' Ten million ticks per second; DateTimeToTimestamp divides by it to split whole seconds from
    ''' the fractional part.
    ''' </summary>
    Public Const TicksPerSecond As Long = TimeSpan.TicksPerSecond

    ''' <summary>
    ''' Builds a new 48-byte reply on every read. In init and fault the first byte 220 splits as 11
    ''' 011 100, giving leap indicator 3 (Alarm), version 3 and mode 4, and the reference ID at byte
    ''' 12 carries the ASCII text INIT or LOST while every timestamp stays zero.
    ''' </summary>
    Private ReadOnly Property serverdata() As Byte()
        Get
            Dim data(47) As Byte
            Select Case g_status
                Case status.init '初始化状态
                    data(0) = 220
                    Dim initData() As Byte = System.Text.Encoding.ASCII.GetBytes("INIT")
                    Array.Copy(initData, 0, data, 12, initData.Length)
                Case status.normal '正常工作状态
                    Dim rnd As New Random
                    ' 28 splits as 00 011 100: no leap warning, version 3, mode 4 (server).
                    data(0) = 28
                    ' Random.Next excludes its upper bound, so the stratum byte ranges from 2 to
                    ' 14 and the poll byte from 4 to 16; byte 3 is the fixed precision field.
                    data(1) = rnd.Next(2, 15)
                    data(2) = rnd.Next(4, 17)
                    data(3) = 227
                    ' The reference ID and time come from the last valid upstream sync, and the
                    ' originate, receive and transmit fields follow at offsets 24, 32 and 40. This
                    ' means _ReceiveT and _TransmitT must already be set for the current request.
                    Array.Copy(g_ReferenceI, 0, data, 12, 4)
                    Array.Copy(g_ReferenceT, 0, data, 16, 8)
                    Array.Copy(_OriginateT, 0, data, 24, 8)
                    Array.Copy(_ReceiveT, 0, data, 32, 8)
                    Array.Copy(_TransmitT, 0, data, 40, 8)
                Case status.fault '失步状态
                    data(0) = 220
                    Dim lostData() As Byte = System.Text.Encoding.ASCII.GetBytes("LOST")
                    Array.Copy(lostData, 0, data, 12, lostData.Length)
            End Select

            Return data
        End Get
    End Property

    ''' <summary>
    ''' The handler is attached before any sync is sent so that completion reaches updateCompleted.
    ''' The status is set to init so requests answered before the first sync get the INIT reply.
    ''' </summary>
    Public Sub start()
        If g_IsRunServer Then
            _sntpstart = New NTPData(True)
            AddHandler _sntpstart.EndEvent, AddressOf Me.updateCompleted
            g_status = status.init
            UpdateLocalServer()
            ReceiveData()
        End If
    End Sub

    Private Sub ReceiveData()
        Try
            If g_IsRunServer Then
                Dim sb As New SocketAndBuffer

                ' Binding port 123 needs the port to be free; otherwise the constructor throws,
                ' the exception is only logged, and the server does not listen.
                _ClientSocket = New UdpClient(123)
                _IpEndPoint = New IPEndPoint(IPAddress.Any, 123)
                sb.client = _ClientSocket
                sb.ipend = _IpEndPoint
                _ClientSocket.BeginReceive(New AsyncCallback(AddressOf Me.ReceiveCallBack), sb)
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles one datagram. EndReceive overwrites sb.ipend with the sender's address, and the
    ''' reply goes back to that address and port. An error while parsing or sending is logged
    ''' without ending the receive loop.
    ''' </summary>
    Private Sub ReceiveCallBack(ByVal ar As System.IAsyncResult)
        If g_IsRunServer Then
            Dim sb As SocketAndBuffer = CType(ar.AsyncState, SocketAndBuffer)
            If sb.client IsNot Nothing And sb.ipend IsNot Nothing Then
                Try
                    Dim receiveBytes() As Byte
                    receiveBytes = sb.client.EndReceive(ar, sb.ipend)
                    If receiveBytes.Length > 0 Then
                        Try
                            If receiveBytes.Length > 0 Then
                                If anlyseReceiveData(receiveBytes) Then
                                    ' The transmit time is taken just before the reply is built,
                                    ' so it is as late as possible, and serverdata copies it into
                                    ' bytes 40 to 47.
                                    _TransmitT = DateTimeToTimestamp(Date.Now.ToUniversalTime())
                                    Dim sendBytes() As Byte = serverdata
                                    sb.client.Client.SendTimeout = g_TimeOut
                                    sb.client.Client.ReceiveTimeout = g_TimeOut
                                    sb.client.Send(sendBytes, sendBytes.Length, New IPEndPoint(sb.ipend.Address, sb.ipend.Port))
                                End If
                            End If
                        Catch ex As Exception
                            WriteDebugLog(ex)
                        End Try
                    End If

                Catch ex As Exception
                    WriteDebugLog(ex)
                Finally
                    ' EndReceive replaced the endpoint, so the listening endpoint is restored
                    ' before waiting, once, for the next datagram. After CloseServerCommunication
                    ' there is no client and nothing to wait on.
                    sb.client = _ClientSocket
                    sb.ipend = _IpEndPoint

                    If g_IsRunServer And sb.client IsNot Nothing Then
                        sb.client.BeginReceive(New AsyncCallback(AddressOf Me.ReceiveCallBack), sb)
                    End If
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing g_IsRunServer first stops the callback from replying or re-arming, and closing the
    ''' socket ends the pending receive.
    ''' </summary>
    Public Sub CloseServerCommunication()
        Try
            g_IsRunServer = False
            If _ClientSocket IsNot Nothing Then
                _ClientSocket.Close()
                _ClientSocket = Nothing
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only requests whose first byte gives version 3 and mode 3 (client). For example, 27
    ''' pads to 00011011, where bits 2 to 4 give 3 and bits 5 to 7 give 3, so it is accepted, while
    ''' 35 gives version 4 and is rejected. A datagram shorter than 48 bytes makes Array.Copy throw,
    ''' which is logged and leaves the result False.
    ''' </summary>
    Private Function anlyseReceiveData(ByVal data() As Byte) As Boolean
        anlyseReceiveData = False
        Try
            Dim a As Byte = data(0)
            Dim b As String = Convert.ToString(a, 2)
            b = b.PadLeft(8, "0"c)
            Dim version As Integer = Convert.ToInt16(b.Substring(2, 3), 2)
            If version = 3 Then
                Dim mode As Integer = Convert.ToInt16(b.Substring(5, 3), 2)
                If mode = 3 Then
                    Array.Copy(data, 40, _OriginateT, 0, 8) '将ServerT填入，下次发包时作为Originate
                    ' The receive time is recorded only once the request has been accepted.
                    _ReceiveT = DateTimeToTimestamp(Date.Now.ToUniversalTime)
                    anlyseReceiveData = True
                End If
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Function

    ''' <summary>
    ''' Converts a UTC time into the 8-byte big-endian NTP format, with whole seconds since Epoch in
    ''' bytes 0 to 3 and the fraction scaled to 2^32 in bytes 4 to 7. For example, half a second
    ''' past a whole second leaves 5,000,000 ticks, and multiplying by 4294967296 then dividing by
    ''' 10,000,000 gives 2147483648, stored as 80 00 00 00.
    ''' </summary>
    Public Function DateTimeToTimestamp(ByVal dateTime As System.DateTime) As Byte()
        Dim nSeconds As UInt64
        Dim nSecondsD As UInt64
        Dim timestamp(7) As Byte


        nSecondsD = CULng((dateTime - Epoch).Ticks)
        nSeconds = nSecondsD \ TicksPerSecond

        nSecondsD = (nSecondsD Mod TicksPerSecond) * 4294967296D / TicksPerSecond


        ' Only the low 32 bits of the seconds count are kept, most significant byte first.
        For i As Integer = 3 To 0 Step -1
            timestamp(i) = nSeconds And &HFFUL
            nSeconds >>= 8
        Next

        For i As Integer = 7 To 4 Step -1
            timestamp(i) = nSecondsD And &HFFUL
            nSecondsD >>= 8
        Next

        Return timestamp
    End Function

    ''' <summary>
    ''' In optimal mode, server selection and the following sync run on one background thread,
    ''' created once and kept in tOptimalServer. Otherwise the configured default IP is used, or
    ''' NTPData's own HostName when none is set, and the sync is called directly on the caller's
    ''' thread.
    ''' </summary>
    Private Sub UpdateLocalServer()
        Try
            Dim serverip As String = ""

            If g_IsOptimal Then '选择时钟源选择优先选地理位置离本地最近的国家节点
                ' Once the selection has ended, the server syncs against the best server.
                If tOptimalServer Is Nothing Then
                    tOptimalServer = New Threading.Thread(Sub()
                                                              SelectOptimalServer()
                                                              SyncUpstream(g_OptimalIP)
                                                          End Sub)
                End If
                tOptimalServer.IsBackground = True
                tOptimalServer.Start()
            Else
                If g_DefaulServerIP = "" Then
                    serverip = _sntpstart.HostName
                Else
                    serverip = g_DefaulServerIP
                End If
                SyncUpstream(serverip)
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    Private Sub SyncUpstream(ByVal serverip As String)
        ' Skips loopback and this machine's own IP or name so the server never syncs from itself;
        ' in that case no request is sent from here.
        If serverip <> "127.0.0.1" And serverip <> g_LocalIP And serverip <> g_localName Then
            _sntpstart.HostName = serverip
            _sntpstart.SendNTPPacket()
        End If
    End Sub

    ''' <summary>
    ''' Runs when NTPData raises EndEvent. The status written by the second check is the one replies
    ''' see, and after a fault g_ReferenceI and g_ReferenceT keep their previous values.
    ''' </summary>
    Private Sub updateCompleted()
        Try
            If Not _sntpstart.BResult Then '断开连接停止更新
                g_status = status.fault
            Else '更新时间正确,分析结果
                g_status = status.normal
            End If
            ' A failed sync, leap indicator 3 or stratum 0 means the upstream source is
            ' unsynchronized. The reference ID and time are copied only from a valid source.
            If Not _sntpstart.BResult Or _sntpstart.LeapIndicator = LeapIndicator.Alarm Or _sntpstart.Stratum = Stratum.Unspecified Then '上层节点不可用
                g_status = status.fault
            Else
                g_status = status.normal
                g_ReferenceI = _sntpstart.ReferenceIdentufier
                g_ReferenceT = _sntpstart.TransmitTimestamp
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passed as the async state so the callback receives the socket and an endpoint for EndReceive
    ''' to fill.
    ''' </summary>
    Private Class SocketAndBuffer
        Public client As Sockets.UdpClient
        Public ipend As System.Net.IPEndPoint
    End Class
End Class
