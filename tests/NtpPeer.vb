''' <summary>
''' A small NTP peer on port 123 of a loopback address whose clock runs Offset seconds ahead of
''' this machine's and that holds each reply Delay seconds. Its reference id is PEER.
''' </summary>
Public Class NtpPeer
    Implements IDisposable
    Private ReadOnly _socket As Net.Sockets.UdpClient
    Public Offset As Double
    Public Delay As Double
    Public Requests As Integer

    Public Sub New(ByVal offset As Double, Optional ByVal address As String = "127.0.0.1")
        Me.Offset = offset
        _socket = New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse(address), 123))
        Dim serve As New Threading.Thread(AddressOf Answer)
        serve.IsBackground = True
        serve.Start()
    End Sub

    Private Sub Answer()
        Try
            ' The loop runs until Dispose closes the socket; Receive then throws and the Catch
            ' ends the thread.
            Do
                Dim client As New Net.IPEndPoint(Net.IPAddress.Any, 0)
                Dim request As Byte() = _socket.Receive(client)
                Dim reply(47) As Byte
                ' In the NTP header, 28 means leap indicator 0, version 3, mode 4 (server); byte 1
                ' is stratum 2.
                reply(0) = 28
                reply(1) = 2
                Text.Encoding.ASCII.GetBytes("PEER").CopyTo(reply, 12)
                ' The client's transmit stamp, bytes 40 to 47, becomes the originate stamp so the
                ' client can pair the reply.
                Array.Copy(request, 40, reply, 24, 8)
                Timestamp(Date.UtcNow.AddSeconds(Offset)).CopyTo(reply, 32)
                Threading.Thread.Sleep(TimeSpan.FromSeconds(Delay))
                Timestamp(Date.UtcNow.AddSeconds(Offset)).CopyTo(reply, 40)
                _socket.Send(reply, reply.Length, client)
                Threading.Interlocked.Increment(Requests)
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Function Timestamp(ByVal utc As Date) As Byte()
        Dim ticks As Long = (utc - New Date(1900, 1, 1)).Ticks
        ' Seconds since 1900 fill the high 32 bits and the fraction the low: half a second,
        ' 5,000,000 ticks, gives 2^31.
        Dim value As ULong = (CULng(ticks \ 10000000) << 32) Or CULng((ticks Mod 10000000) * 4294967296D / 10000000)
        Dim bytes As Byte() = BitConverter.GetBytes(value)
        ' Reversed for NTP's big-endian order, as BitConverter gives little-endian bytes on the
        ' usual platforms.
        Array.Reverse(bytes)
        Return bytes
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _socket.Close()
    End Sub
End Class
