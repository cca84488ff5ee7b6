' Queries an NTP server over UDP on a background thread, measures the local clock offset and, when
' asked, sets the Windows system clock from it. SendNTPPacket starts SendDate, which builds a
' 48-byte client packet whose transmit timestamp comes from the multimedia tick counter, sends it
' and hands the socket to DataArrival. DataArrival checks that the reply echoes that timestamp,
' computes offset and delay from the four NTP timestamps, and calls CalLocalTime to apply the
' offset. Progress and results reach the caller only through the events, with EndEvent marking
' completion; BResult and LocalClockOffset hold the outcome, and the read-only properties read
' from the last reply.
Option Strict Off
Option Explicit On

Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Text

Public Class NTPData
    ''' <summary>
    ''' timeGetTime returns milliseconds since Windows started; added to MSTime it gives the current
    ''' millisecond of the local day without another GetSystemTime call.
    ''' </summary>
    Private Declare Function timeGetTime Lib "winmm.dll" () As Integer

    Private Declare Sub GetSystemTime Lib "kernel32" (ByRef lpSystemTime As SYSTEMTIME)
    Private Declare Sub GetLocalTime Lib "kernel32" (ByRef lpSystemTime As SYSTEMTIME)
    Private Declare Function SetSystemTime Lib "kernel32" (ByRef lpSystemTime As SYSTEMTIME) As Integer
    Private Declare Function QueryPerformanceCounter Lib "kernel32" (ByRef lpPerformanceCount As LARGE_INTEGER) As Integer
    Private Declare Function QueryPerformanceFrequency Lib "kernel32" (ByRef lpFrequency As LARGE_INTEGER) As Integer
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    'Delegate Design
    Public Event SetResultText(ByVal Result As String)
    Public Event SetHostName(ByVal HostName As String)
    Public Event SetLocalClockOffset(ByVal LocalClockOffset As String)
    ''' <summary>
    ''' Raised from the worker thread when a query ends, whether it succeeded or failed.
    ''' </summary>
    Public Event EndEvent()

    'The data structure of NTPData packet
    Private Structure _NTPData
        Dim LIVNNMode As Byte
        Dim Stratum As Byte
        Dim Poll As Byte
        Dim Precision As Byte
        Dim RootDelay As Integer
        Dim RootDispersion As Integer
        Dim ReferenceIdentufier As Integer
        Dim ReferenceTimestampI As Integer
        Dim ReferenceTimestampD As Integer
        Dim OriginateTimestampI As Integer
        Dim OriginateTimestampD As Integer
        Dim ReceiveTimestampI As Integer
        Dim ReceiveTimestampD As Integer
        Dim TransmitTimestampI As Integer
        Dim TransmitTimestampD As Integer
    End Structure

    'Define SYSTEMTIME structure 
    Private Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMilliseconds As Short
    End Structure

    'Define LARGE_INTEGER structure
    Private Structure LARGE_INTEGER
        Dim LowPart As Integer
        Dim HighPart As Integer
    End Structure

    Private Structure struc_Optimal
        Dim IP As String
        Dim Name As String
        Dim TimeOffset As Double
    End Structure

    Private Const MAXSEND As Short = 5
    Private SendNTPData As _NTPData
    Private RecvNTPData As _NTPData
    Private SendNTPData_Byte() As Byte
    Private RecvNTPData_Byte() As Byte
    Private SysTime As SYSTEMTIME
    Private mmTime As SYSTEMTIME
    ''' <summary>
    ''' MSTime is the constant that turns timeGetTime into local milliseconds of the day; TimestampI
    ''' and TimestampD are scratch words reused for every timestamp conversion.
    ''' </summary>
    Private MSTime, TimestampI, TimestampD As Integer
    Private TmpYMD, LoclSendTime, LoclRecvTime As Double
    ''' <summary>
    ''' With LoclSendTime and LoclRecvTime these are the four NTP timestamps, as unsigned seconds
    ''' since 1900 plus fraction, feeding DltTime (offset) and DelayTime (round trip).
    ''' </summary>
    Private HostSendTime, HostRecvTime, DltTime, DelayTime As Double
    Private TmpTime1, TmpTime2 As Double
    Private OpenNTTime, LastCalTime As Double
    Private ClickGetSTCommandFlag, SendNTPFlag, OnceFlag As Short 'The flags to indicate that the clock is passive or active to adjust the local time.
    ''' <summary>
    ''' Created by SendNTPPacket and reset to Nothing when SendDate ends.
    ''' </summary>
    Private t As Threading.Thread 'Use the multi-threading to send NTP packet to the time server
    Private JiaoShiCount As Integer = 1 'Define the Jiao Shi Count    
    Private IniJudge As Integer
    Private IniValue As String
    Private _UpdateLocalTime As Boolean = True
    Private TimerSeconds As Integer = 0
    ''' <summary>
    ''' Replaced in the constructor by the machine's current UTC offset in whole hours.
    ''' </summary>
    Private _TimeZone As Integer = 8
    Private _HostName As String = "time.nist.gov"
    ''' <summary>
    ''' In seconds, local minus server: positive means the local clock is ahead.
    ''' </summary>
    Public _LocalClockOffset As Double
    Public _BResult As Boolean = False
    Private ArrHostName As ArrayList

    ''' <summary>
    ''' Marshals the structure into an unmanaged buffer of its marshalled size and copies it out.
    ''' Any exception is swallowed, so the caller receives Nothing; the buffer is freed either way.
    ''' </summary>
    Public Function StructToBytes(ByVal strData As Object) As Byte()
        Dim size As Integer = Marshal.SizeOf(strData)
        Dim pData As IntPtr = Marshal.AllocHGlobal(size)
        Try
            Marshal.StructureToPtr(strData, pData, False)
            Dim bt(size - 1) As Byte
            Marshal.Copy(pData, bt, 0, size)
            Return bt
        Catch e As Exception
        Finally
            Marshal.FreeHGlobal(pData)
        End Try
    End Function

    ''' <summary>
    ''' Copies exactly the structure's size from the front of bytes, ignoring any extra bytes. A
    ''' shorter array makes Marshal.Copy throw, and the function then returns Nothing.
    ''' </summary>
    Public Function BytesToStruct(ByVal bytes As Byte(), ByVal strcutType As Type) As Object
        Dim size As Integer = Marshal.SizeOf(strcutType)
        Dim buffer As IntPtr = Marshal.AllocHGlobal(size)
        Try
            Marshal.Copy(bytes, 0, buffer, size)
            Return Marshal.PtrToStructure(buffer, strcutType)
        Catch e As Exception
        Finally
            Marshal.FreeHGlobal(buffer)
        End Try
    End Function

    Public Sub New(ByVal UpdateLocalTime As Boolean)
        Try

            _UpdateLocalTime = UpdateLocalTime
            ' Len of the structure is its 48-byte size, so both buffers start as 48 zero bytes;
            ' the receive buffer is later replaced by whatever Receive returns.
            ReDim SendNTPData_Byte(Len(SendNTPData) - 1)
            ReDim RecvNTPData_Byte(Len(SendNTPData) - 1)

            '获取时区
            GetLocalTime(SysTime)

            ' Hours drops minutes, so an offset of +5:30 gives 5; every timestamp calculation
            ' below shifts by whole hours only.
            _TimeZone = TimeZone.CurrentTimeZone.GetUtcOffset(Now).Hours
        Catch ex As Exception
            ' On failure the caller still gets EndEvent and BResult is False.
            RaiseEvent EndEvent()
            If _UpdateLocalTime Then
                RaiseEvent SetResultText("发送数据出错")
            End If

            _BResult = False
            PubModule.WriteDebugLog(ex)
        End Try

    End Sub

    '==================================================================
    '   Title  Send NTP Packet 
    '==================================================================
    Public Sub SendNTPPacket()

        ' Tick count in whole seconds at the moment of sending.
        LastCalTime = Int(timeGetTime / 1000)
        ' A thread is built only when none is held; SendDate clears t when it ends.
        If t Is Nothing Then
            t = New Threading.Thread(AddressOf SendDate)
        End If
        t.IsBackground = True
        ' The host name is the thread's start argument, but GetIPEndPoint resolves _HostName
        ' itself.
        t.Start(_HostName)

    End Sub
    Private Sub SendDate(ByVal HostName As String)
        Dim SendSocket As UdpClient = Nothing
        Dim IPEndPoint As Net.IPEndPoint
        Try
            SendNTPFlag = 1
            If _UpdateLocalTime Then
                RaiseEvent SetHostName(HostName)
                RaiseEvent SetResultText("发送信息包")
            End If


            'Initialize the NTPData packet for sending
            SendNTPData.LIVNNMode = 27

            'Set the current time as the TransmitTimestampI's value
            GetSystemTime(SysTime)

            ' UTC time of day plus the zone hours gives local milliseconds of day, which can
            ' exceed one day: 18:00 UTC at +8 gives 26 hours. Subtracting the tick count leaves a
            ' constant, so timeGetTime + MSTime reads this clock later.
            MSTime = SysTime.wSecond * 1000 + SysTime.wMilliseconds + SysTime.wMinute * 60000 + _
                (SysTime.wHour + _TimeZone) * 3600000
            MSTime = MSTime - timeGetTime()

            ' Seconds from 1900 to local midnight today. Subtracting 2^32 moves a count above
            ' 2,147,483,647 into the signed Integer range while keeping the low 32 bits, which are
            ' what the NTP seconds field carries.
            TimestampI = DateDiff(DateInterval.Second, CDate("1900-1-1"), Today) - (2 ^ 32)
            ' With zone 0 the local-day seconds are already UTC seconds.
            If _TimeZone = 0 Then
                TimestampI = TimestampI + (timeGetTime + MSTime) \ 1000
            Else
                If _TimeZone > 0 Then
                    ' Example at +8: local 02:00 on day D is 18:00 UTC on D-1. The day seconds are
                    ' 26 h = 93600 s, so D - 28800 + 93600 lands on D at 18:00. Timer = 7200 is
                    ' below 28800, which triggers the 86400 s step back to D-1.
                    If DateAndTime.Timer < 3600 * _TimeZone Then
                        TimestampI = TimestampI - 86400
                    End If
                Else
                    ' Example at -5: local 22:00 on day D is 03:00 UTC on D+1. The day seconds are
                    ' -2 h, so the sum lands on D at 03:00; Timer = 79200 exceeds 18000, which
                    ' adds the missing day.
                    If DateAndTime.Timer > 3600 * Math.Abs(_TimeZone) And Math.Abs(_TimeZone) <> 1 Then
                        TimestampI = TimestampI + 86400
                    End If
                End If
                TimestampI = TimestampI - 3600 * _TimeZone + (timeGetTime + MSTime) \ 1000
            End If
            ' Puts the seconds word into network byte order before it goes into the packet.
            Reverse(SendNTPData.TransmitTimestampI, TimestampI)

            'Initilaize TransmitTimestampD
            TmpYMD = ((timeGetTime + MSTime) Mod 1000) * (2 ^ 32 / 1000)
            If TmpYMD > (2 ^ 31) - 1 Then
                TmpYMD -= (2 ^ 32)
            End If
            TimestampD = CInt(TmpYMD)
            Reverse(SendNTPData.TransmitTimestampD, TimestampD)

            'Convert the NTPData packet to type Byte()
            SendNTPData_Byte = StructToBytes(SendNTPData)

            'Send the SendNTPData to server using UDP connection
            SendSocket = New UdpClient
            IPEndPoint = GetIPEndPoint()
            SendSocket.Client.SendTimeout = g_TimeOut
            ' A receive that outlasts g_TimeOut throws, which lands in DataArrival's Catch.
            SendSocket.Client.ReceiveTimeout = g_TimeOut
            SendSocket.Connect(IPEndPoint)
            SendSocket.Send(SendNTPData_Byte, SendNTPData_Byte.Length)
            If _UpdateLocalTime Then
                RaiseEvent SetResultText("等待返回信息包")

            End If
            ' DataArrival runs on this thread and blocks in Receive; the socket is closed in
            ' Finally only after it returns.
            DataArrival(SendSocket, IPEndPoint)
        Catch ex As Exception
            _BResult = False
            If _UpdateLocalTime Then
                RaiseEvent SetResultText("发送数据出错")
            End If
            RaiseEvent EndEvent()
        Finally
            If SendSocket IsNot Nothing Then SendSocket.Close()
            If Not t Is Nothing Then
                Try
                    t.Abort()
                Catch ex As Threading.ThreadAbortException
                    Threading.Thread.ResetAbort()
                End Try
                ' Clearing t lets the next SendNTPPacket create a fresh thread.
                t = Nothing
            End If
        End Try
    End Sub

    '==================================================================
    '   Title  Swap the Source to Destination
    '==================================================================
    Private Sub Reverse(ByRef Destination As Integer, ByRef Source As Integer)

        Dim ValueOut(3), ValueIn(3) As Byte, TmpByte As Byte

        ' Reverses the four bytes of Source, so &H01020304 becomes &H04030201. On a little-endian
        ' machine this converts between host order and the big-endian order NTP uses, and applying
        ' it twice restores the value.
        ValueIn = BitConverter.GetBytes(Source) 'Convert to byte
        Array.Copy(ValueIn, 0, ValueOut, 0, ValueIn.Length) 'Duplicate Source value to ValueOut
        TmpByte = ValueOut(3)
        ValueOut(3) = ValueOut(0) 'Swap the value
        ValueOut(0) = TmpByte
        TmpByte = ValueOut(2)
        ValueOut(2) = ValueOut(1)
        ValueOut(1) = TmpByte
        Destination = BitConverter.ToInt32(ValueOut, 0) 'Output the result to Destination parameter

    End Sub

    '==================================================================
    '   Title  The DataArrival Event of Socket Control
    '==================================================================
    Private Sub DataArrival(ByVal sender As UdpClient, ByVal IPEndPoint As System.Net.IPEndPoint)

        Try
            RecvNTPData_Byte = sender.Receive(IPEndPoint)

            'define LoclRecvTime
            LoclRecvTime = DateDiff(DateInterval.Second, CDate("1900-1-1"), Today) - 3600 * _TimeZone + (timeGetTime + MSTime) / 1000
            If _TimeZone > 0 Then
                If DateAndTime.Timer < 3600 * _TimeZone Then
                    LoclRecvTime = LoclRecvTime - 86400
                End If
            ElseIf _TimeZone < 0 Then
                If DateAndTime.Timer > 3600 * Math.Abs(_TimeZone) And _TimeZone <> 0 And Math.Abs(_TimeZone) <> 1 Then
                    LoclRecvTime = LoclRecvTime + 86400
                End If
            ElseIf _TimeZone = 0 Then

            End If

            If _UpdateLocalTime Then
                RaiseEvent SetResultText("收到返回信息包")
            End If

            'Convert the Byte() to NTPData packet
            RecvNTPData = BytesToStruct(RecvNTPData_Byte, RecvNTPData.GetType)

            'The reply must echo our transmit timestamp as its originate timestamp
            If RecvNTPData_Byte Is Nothing OrElse RecvNTPData_Byte.Length < Len(RecvNTPData) _
                OrElse RecvNTPData.OriginateTimestampI <> SendNTPData.TransmitTimestampI _
                OrElse RecvNTPData.OriginateTimestampD <> SendNTPData.TransmitTimestampD Then
                ' A short reply, or one that does not echo our timestamp, is rejected here; the
                ' Catch below reports it as a receive error.
                Throw New InvalidOperationException("NTP reply does not match the request")
            End If

            '-----------------------------------------
            'Calculate
            '-----------------------------------------
            Reverse(TimestampI, RecvNTPData.OriginateTimestampI)
            ' T1, our own send time as echoed by the server.
            Reverse(TimestampD, RecvNTPData.OriginateTimestampD)
            ' Each timestamp is read back in host order. A negative seconds word gets 2^32 added
            ' to restore the unsigned count, and the fraction word is scaled by 1/2^32, so
            ' fraction -2147483648 becomes 2^31, or 0.5 s.
            If TimestampI < 0 Then
                LoclSendTime = TimestampI + (2 ^ 32)
            Else
                LoclSendTime = TimestampI
            End If
            If TimestampD < 0 Then
                TmpYMD = TimestampD + (2 ^ 32)
            Else
                TmpYMD = TimestampD
            End If
            LoclSendTime = LoclSendTime + TmpYMD / 2 ^ 32

            ' T2, when the server received the request.
            Reverse(TimestampI, RecvNTPData.ReceiveTimestampI)
            Reverse(TimestampD, RecvNTPData.ReceiveTimestampD)
            If TimestampI < 0 Then
                HostRecvTime = TimestampI + (2 ^ 32)
            Else
                HostRecvTime = TimestampI
            End If
            If TimestampD < 0 Then
                TmpYMD = TimestampD + (2 ^ 32)
            Else
                TmpYMD = TimestampD
            End If
            HostRecvTime = HostRecvTime + TmpYMD / 2 ^ 32

            ' T3, when the server sent the reply.
            Reverse(TimestampI, RecvNTPData.TransmitTimestampI)
            Reverse(TimestampD, RecvNTPData.TransmitTimestampD)
            If TimestampI < 0 Then
                HostSendTime = TimestampI + (2 ^ 32)
            Else
                HostSendTime = TimestampI
            End If
            If TimestampD < 0 Then
                TmpYMD = TimestampD + (2 ^ 32)
            Else
                TmpYMD = TimestampD
            End If
            HostSendTime = HostSendTime + TmpYMD / 2 ^ 32
            '算法组合一
            DltTime = ((HostRecvTime - LoclSendTime) + (HostSendTime - LoclRecvTime)) / 2

            ' Round-trip delay (T4-T1)-(T3-T2), alongside the offset ((T2-T1)+(T3-T4))/2 above.
            ' Example: T1=100.000, T2=100.600, T3=100.601 and T4=100.201 give an offset of 0.5 s
            ' and a delay of 0.2 s.
            DelayTime = LoclRecvTime - LoclSendTime - HostSendTime + HostRecvTime

            '-----------------------
            'Correct for times "today" 'which are in 1st or last seconds of day
            'but as the hosts and the packets take time to emerge, the actual
            'times are no longer in the same year/month/day
            '----------------------
            TmpYMD = (LoclRecvTime + LoclSendTime) / 2
            TmpYMD = (HostRecvTime + HostSendTime) / 2

            ' The sign is flipped so the stored value is local minus server; the example above
            ' stores -0.5, and the event text reads "-500.0 ms".
            _LocalClockOffset = -DltTime
            Debug.WriteLine(_LocalClockOffset)
            RaiseEvent SetLocalClockOffset(Format(CType(_LocalClockOffset * 1000, Single), "###0.0") + " ms")
            If _UpdateLocalTime Then
                ' CalLocalTime consumes DltTime, so it must run after the calculation above.
                CalLocalTime()
            End If
            _BResult = True
            RaiseEvent EndEvent()
        Catch ex As Exception
            If _UpdateLocalTime Then
                RaiseEvent SetResultText("接收数据出错")
            End If
            _BResult = False
            RaiseEvent EndEvent()

            ' Only this label is logged, not the exception.
            PubModule.WriteDebugLog("Winsock1_DataArrival")
            Return
        End Try


    End Sub

    '=========================================================================
    '   Calculate the real time of current time zone according to the
    '   transmitting time and receiving time
    Private Sub CalLocalTime()
        Try


            ' GetSystemTime reads UTC and SetSystemTime below takes UTC, so the offset is added
            ' with no zone shift.
            GetSystemTime(SysTime)
     
            ' The fractional part is applied first. Int floors, so -0.3 s splits into -1 s plus
            ' +700 ms. In the other direction, 2.75 s on 400 ms gives 1150, which the carry turns
            ' into 150 ms and 3 s.
            SysTime.wMilliseconds = SysTime.wMilliseconds + (DltTime - Int(DltTime)) * 1000

            If SysTime.wMilliseconds >= 1000 Then
                DltTime = DltTime + 1
                SysTime.wMilliseconds = SysTime.wMilliseconds Mod 1000
            ElseIf SysTime.wMilliseconds < 0 Then
                DltTime = DltTime - 1
                SysTime.wMilliseconds = SysTime.wMilliseconds + 1000
            End If

        
            DltTime = Int(DltTime)

            ' VB Mod keeps the dividend's sign, so a negative offset lowers the seconds and the
            ' borrow branch fixes values under zero; \ truncates toward zero for the minutes still
            ' to add.
            SysTime.wSecond = SysTime.wSecond + (DltTime Mod 60)

            DltTime = CLng(DltTime) \ 60

        
            If SysTime.wSecond >= 60 Then
                DltTime = DltTime + 1
                SysTime.wSecond = SysTime.wSecond Mod 60
            ElseIf SysTime.wSecond < 0 Then
                DltTime = DltTime - 1
                SysTime.wSecond = SysTime.wSecond + 60
            End If

            SysTime.wMinute = SysTime.wMinute + (DltTime Mod 60)

            DltTime = CLng(DltTime) \ 60

            If SysTime.wMinute >= 60 Then
                DltTime = DltTime + 1
                SysTime.wMinute = SysTime.wMinute Mod 60
            ElseIf SysTime.wMinute < 0 Then
                DltTime = DltTime - 1
                SysTime.wMinute = SysTime.wMinute + 60
            End If

            ' Hours follow the same add, carry and borrow pattern; whole days left in DltTime are
            ' not applied.
            SysTime.wHour = SysTime.wHour + (DltTime Mod 24)

            DltTime = CLng(DltTime) \ 24
            If SysTime.wHour >= 24 Then
                DltTime = DltTime + 1
                SysTime.wHour = SysTime.wHour Mod 24
            ElseIf SysTime.wHour < 0 Then
                DltTime = DltTime - 1
                SysTime.wHour = SysTime.wHour + 24
            End If

            ' Day, month and year come from the server's transmit time. Dividing its seconds by
            ' 86400 and adding 2 converts it to an OLE Automation date, whose day zero lies two
            ' days before the NTP era.
            SysTime.wDay = DateAndTime.Day(DateTime.FromOADate(HostSendTime / 86400 + 2))
            SysTime.wMonth = DateAndTime.Month(DateTime.FromOADate(HostSendTime / 86400 + 2))
            SysTime.wYear = DateAndTime.Year(DateTime.FromOADate(HostSendTime / 86400 + 2))
     
            ' SetSystemTime returns zero on failure, for example when the process lacks the right
            ' to change the clock.
            If SetSystemTime(SysTime) = 0 Then  'Set the LocalClockOffset property
                MsgBox("设置本机时间出错")
            End If

        Catch ex As Exception
            _BResult = False
            RaiseEvent EndEvent()
            PubModule.WriteDebugLog(ex)
            Return
        End Try

        Return
    End Sub

    ''' <summary>
    ''' Each call counts one tick; from the fifth onward it reports a network failure and raises
    ''' EndEvent.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            TimerSeconds += 1
            If TimerSeconds >= 5 Then
                If _UpdateLocalTime Then
                    RaiseEvent SetResultText("网络通信出错")
                End If

                _BResult = False
                RaiseEvent EndEvent()
            End If
        Catch ex As Exception
            _BResult = False
            PubModule.WriteDebugLog(ex)
            RaiseEvent EndEvent()
        End Try

    End Sub

    '=========================================================================
    '   The property for judging the leap indicator.
    '=========================================================================
    Private ReadOnly Property LeapIndicatorValue() As Byte
        Get
            ' The leap indicator is the top two bits of the first header byte. The 27 sent (binary
            ' 00011011) has indicator 0, and a reply byte of &HC0 gives 3.
            Return (RecvNTPData.LIVNNMode And &HC0) >> 6
        End Get
    End Property

    '=========================================================================
    '   Title  GetIPEndPoint
    '   Purpose The Function of resolving the DN of Host to IP
    '=========================================================================
    Public Function GetIPEndPoint() As System.Net.IPEndPoint
        ' Only the first resolved address is used, and 123 is the NTP port; a failed lookup throws
        ' into SendDate's Catch.
        Dim IPEndPoint As New System.Net.IPEndPoint(Dns.GetHostAddresses(_HostName)(0), 123)

        Return IPEndPoint

    End Function

    '=========================================
    '   Public Property
    Public Property HostName() As String
        Get
            Return _HostName
        End Get
        Set(ByVal Value As String)
            _HostName = Value
        End Set
    End Property

    Public ReadOnly Property LocalClockOffset() As Double
        Get
            Return _LocalClockOffset
        End Get
    End Property

    Public ReadOnly Property BResult() As Boolean
        Get
            ' Set True at the end of DataArrival's successful path and False when sending or
            ' receiving fails.
            Return _BResult
        End Get
    End Property

    Public ReadOnly Property Stratum() As Byte
        Get
            ' Taken from the last parsed reply; before any reply it is 0.
            Return RecvNTPData.Stratum
        End Get
    End Property

    Public ReadOnly Property LeapIndicator() As LeapIndicator
        Get
            ' Option Strict Off lets the byte convert implicitly to LeapIndicator.
            Return LeapIndicatorValue
        End Get
    End Property

    Public ReadOnly Property ReferenceIdentufier() As Byte()
        Get
            Dim _ReferenceIdentufier(3) As Byte
            ' Offset 12 is the reference identifier in the header layout, returned in wire order;
            ' before any reply this reads the constructor's zeroed buffer.
            Array.Copy(RecvNTPData_Byte, 12, _ReferenceIdentufier, 0, 4)
            Return _ReferenceIdentufier
        End Get
    End Property

    Public ReadOnly Property TransmitTimestamp() As Byte()
        Get
            Dim _TransmitTimestamp(7) As Byte
            ' Bytes 40-47 hold the server's transmit timestamp, seconds then fraction, big-endian
            ' as received.
            Array.Copy(RecvNTPData_Byte, 40, _TransmitTimestamp, 0, 8)
            Return _TransmitTimestamp
        End Get
    End Property
End Class
