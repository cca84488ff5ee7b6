Public Class SyncTests
    Implements IDisposable

    Public Sub New()
        Launch()
        g_IsAuto = False
        g_IsOptimal = False
        g_DefaulServerIP = "127.0.0.1"
        Ui(Sub()
               g_MainForm.pJiaoShi.SetBtnEnable = True
               g_MainForm.pJiaoShi.Result = ""
               g_MainForm.pJiaoShi.Hostname = ""
               g_MainForm.pJiaoShi.Timeoffset = ""
           End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        g_InitAuto = False
        g_IsAuto = False
        g_IsOptimal = False
        g_AutoHanderInteval = 60
        ' Detaching both handlers keeps an automatic sync started here from firing during later
        ' tests.
        RemoveHandler g_Timer.Elapsed, AddressOf timertick_Handle
        RemoveHandler g_Timer.Elapsed, AddressOf timertick_ByDay
        g_DefaulServerIP = "time.nist.gov"
        InitData()
    End Sub

    Private Function Shown(ByVal label As String) As String
        Return TextOf(g_MainForm.pJiaoShi, label)
    End Function

    Private Function SyncButtonEnabled() As Boolean
        Return Ui(Function() Find(g_MainForm.pJiaoShi, "picStartNtp").Enabled)
    End Function

    ''' <summary>
    ''' Presses the sync button and waits until it comes back.
    ''' </summary>
    Private Sub SyncByHand()
        Click(Find(g_MainForm.pJiaoShi, "picStartNtp"))
        ' The button stays disabled while a sync runs, so once it is enabled again the result
        ' labels are final; the wait allows up to 20 s.
        WaitFor(AddressOf SyncButtonEnabled, 20)
    End Sub

    Private Function Server(ByVal name As String, ByVal ip As String) As str_SntpData
        Return New str_SntpData With {.name = name, .IP = ip}
    End Function

    ' Runs a test against a peer, then syncs the program's clock back to a peer at no offset.
    Private Sub WithPeer(ByVal offset As Double, ByVal test As Action(Of NtpPeer))
        Using peer As New NtpPeer(offset)
            Try
                test(peer)
            Finally
                ' Resetting inside Finally puts the program's clock back even when an assertion in
                ' test fails.
                peer.Offset = 0
                peer.Delay = 0
                SyncByHand()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ManualSyncShowsTheOffsetAndMovesTheClock()
        WithPeer(5.25, Sub(peer)
                           SyncByHand()
                           Assert.Equal("127.0.0.1", Shown("lblSntpServer"))
                           Assert.Equal("收到返回信息包", Shown("lblResult"))
                           ' A peer 5.25 s ahead shows as a negative offset in milliseconds; the
                           ' pattern accepts -5240.0 ms to -5259.9 ms.
                           Assert.Matches("^-52[45]\d\.\d ms$", Shown("lblTimeOffset"))
                           Dim ahead As Double = (Date.Parse(TextOf(g_MainForm, "lblTime")) - Date.Now).TotalSeconds
                           ' The displayed clock should now run about 5.25 s ahead of the system
                           ' clock; 4 to 7 s allows for the label showing whole seconds.
                           Assert.InRange(ahead, 4, 7)
                       End Sub)
    End Sub

    <Fact>
    Public Sub SyncMeasuresTheOffsetWhenTheReplyIsHeld()
        WithPeer(2, Sub(peer)
                        peer.Delay = 1
                        SyncByHand()
                        ' Although the reply is held 1 s, the offset must stay within 50 ms of
                        ' -2000, so the delay is taken out of the measurement.
                        Assert.InRange(CDbl(Shown("lblTimeOffset").Replace(" ms", "")), -2050, -1950)
                    End Sub)
    End Sub

    <Fact>
    Public Sub SyncBackAcrossAnHourSetsTheEarlierHour()
        Dim now As Date = Date.Now
        ' The offset puts the program's clock one second past the next full hour: at 10:59:30 it
        ' is 31 s, aiming at 11:00:01.
        WithPeer((now.Date.AddHours(now.Hour + 1).AddSeconds(1) - now).TotalSeconds,
                 Sub(peer)
                     ' The program's clock is placed a second past the hour, then set 2 s back.
                     SyncByHand()
                     ' Two seconds less moves the clock back across the hour to about 10:59:59.
                     peer.Offset -= 2
                     SyncByHand()
                     Dim apart As Double = (Date.Parse(TextOf(g_MainForm, "lblTime")).TimeOfDay - Date.Now.AddSeconds(peer.Offset).TimeOfDay).TotalSeconds
                     ' Adding 129600 keeps the Mod operand positive, so any difference is folded
                     ' into -43200 to 43200: an apart of -86399 across midnight becomes 43201 Mod
                     ' 86400 - 43200 = 1.
                     Assert.InRange((apart + 129600) Mod 86400 - 43200, -2, 2)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ManualSyncWithNoServerReportsAReceiveError()
        SyncByHand()
        Assert.Equal("接收数据出错", Shown("lblResult"))
    End Sub

    <Fact>
    Public Sub AutomaticSyncByIntervalFromTheSettingsDialog()
        Using peer As New NtpPeer(0)
            ' Saving twice checks that a repeated OK does not add a second timer or handler.
            For Each minutes As String In {"1", "2"}
                Dim dialog As SetConfig = Open(Of SetConfig)()
                Ui(Sub()
                       dialog.cbAuto.Checked = True
                       dialog.rbHander.Checked = True
                       dialog.txtHour.Text = "0"
                       dialog.txtMinute.Text = minutes
                       dialog.txtSecond.Text = "0"
                       dialog.btnOK.PerformClick()
                   End Sub)
            Next
            Assert.True(g_InitAuto)
            ' Two minutes are stored as 120 seconds.
            Assert.Equal(120, g_AutoHanderInteval)
            ' Shortening the interval to 2 s lets the test see several syncs within seconds.
            g_AutoHanderInteval = 2
            WaitFor(Function() Shown("lblSntpServer") = "127.0.0.1" AndAlso Shown("lblTimeOffset").EndsWith(" ms"))
            Assert.Equal("收到返回信息包", Shown("lblResult"))
            ' One timer and one handler, after a start with the interval saved and two OKs: one
            ' sync every 2 s.
            peer.Requests = 0
            Threading.Thread.Sleep(4500)
            ' At one sync every 2 s, 4.5 s allows 1 to 3 requests; a duplicate handler would
            ' roughly double the count.
            Assert.InRange(peer.Requests, 1, 3)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsRefuseAnIntervalUnderAMinuteOrNotInDigits()
        ' Each case gives hour, minute and second texts and the expected message: 59 s is under a
        ' minute, and "x" is not a number.
        For Each refused As String() In {({"0", "0", "59", "校时间隔不能小于1分钟"}), ({"0", "1", "x", "校时间隔只能输入数字！"})}
            Dim dialog As SetConfig = Open(Of SetConfig)()
            Ui(Sub()
                   dialog.cbAuto.Checked = True
                   dialog.rbHander.Checked = True
                   dialog.txtHour.Text = refused(0)
                   dialog.txtMinute.Text = refused(1)
                   dialog.txtSecond.Text = refused(2)
               End Sub)
            Assert.Contains(refused(3), CloseDialog("MessageBoxForm", Sub() dialog.btnOK.PerformClick()))
            ' OK clears g_IsAuto once the message box has closed.
            WaitFor(Function() Not g_IsAuto)
            Assert.False(g_InitAuto)
            ' Corrected, the same dialog's OK turns the automatic sync on.
            Ui(Sub()
                   dialog.txtHour.Text = "0"
                   dialog.txtMinute.Text = "1"
                   dialog.txtSecond.Text = "0"
                   dialog.btnOK.PerformClick()
               End Sub)
            Assert.True(g_InitAuto)
            ' Clearing it lets the next case's Assert.False test that case alone.
            g_InitAuto = False
        Next
    End Sub

    <Fact>
    Public Sub DailySyncFiresOnlyAtItsSecond()
        Using peer As New NtpPeer(0)
            ' Two seconds ahead gives StartAuto time to finish; the 4.5 s sleep covers that second
            ' with room to spare, so exactly one request is expected.
            Dim at As Date = Date.Now.AddSeconds(2)
            g_AutoByDayTimeHour = at.Hour
            g_AutoByDayTimeMinute = at.Minute
            g_AutoByDayTimeSecond = at.Second
            g_AutoType = 1
            StartAuto()
            Threading.Thread.Sleep(4500)
            Assert.Equal(1, peer.Requests)
        End Using
    End Sub

    <Fact>
    Public Sub BestServerSelectionSyncsAgainstTheAnsweringServer()
        Using peer As New NtpPeer(0)
            g_sntpdataServer = {Server("静默", "127.0.0.2"), Server("本机", "127.0.0.1")}
            g_IsOptimal = True
            g_OptimalIP = ""
            SyncByHand()
            Assert.Equal("127.0.0.1", g_OptimalIP)
            Assert.Equal("本机", g_OptimalName)
            Assert.Equal("127.0.0.1", Shown("lblSntpServer"))
            ' Two requests reach the answering peer: the selection probe and the sync itself.
            Assert.Equal(2, peer.Requests)
        End Using
    End Sub

    <Fact>
    Public Sub BestServerSelectionWithNoAnswerReportsANetworkError()
        g_sntpdataServer = {Server("静默", "127.0.0.2"), Server("无声", "127.0.0.3")}
        g_IsOptimal = True
        SyncByHand()
        ' With neither server answering, selection fails before any sync.
        Assert.Equal("网络通信出错", Shown("lblResult"))
    End Sub

    ''' <summary>
    ''' Sends a 48-byte request with this first byte to the server on 127.0.0.1:123 and returns
    ''' its reply.
    ''' </summary>
    Private Function Query(ByVal firstByte As Byte) As Byte()
        Using client As New Net.Sockets.UdpClient
            ' The 2 s timeout makes Receive throw SocketException when the server ignores a
            ' request, which the version test relies on.
            client.Client.ReceiveTimeout = 2000
            client.Connect("127.0.0.1", 123)
            Dim request(47) As Byte
            ' The first byte packs leap indicator, version and mode: 27 is 00 011 011, version 3
            ' client; 35 is 00 100 011, version 4 client.
            request(0) = firstByte
            client.Send(request, request.Length)
            Return client.Receive(Nothing)
        End Using
    End Function

    <Fact>
    Public Sub SntpServerAnswersVersion3RequestsOnly()
        g_IsRunServer = True
        Dim server As New SntpServer
        server.start()
        Try
            Dim reply As Byte() = Query(27)
            ' 220 is 11 011 100: leap indicator 3 (unsynchronized), version 3, server mode.
            Assert.Equal(220, CInt(reply(0)))
            ' Bytes 12 to 15 hold the reference identifier; INIT means the server has no reference
            ' yet.
            Assert.Equal("INIT", System.Text.Encoding.ASCII.GetString(reply, 12, 4))

            g_status = status.normal
            Dim ended As New Threading.ManualResetEvent(False)
            Dim ntp As New NTPData(False)
            ntp.HostName = "127.0.0.1"
            AddHandler ntp.EndEvent, Sub() ended.Set()
            ntp.SendNTPPacket()
            Assert.True(ended.WaitOne(10000))
            Assert.True(ntp.BResult)
            ' Against its own server the program's clock should be within 0.1 s.
            Assert.InRange(ntp.LocalClockOffset, -0.1, 0.1)

            ' A version 4 request gets no reply, so the receive times out.
            Assert.Throws(Of Net.Sockets.SocketException)(Function() Query(35))
        Finally
            server.CloseServerCommunication()
        End Try
    End Sub

    <Fact>
    Public Sub SettingsStartTheSntpServerAndKeepItWhenItsBoxIsToggledBack()
        Try
            ' The first pass only checks the box; the second unchecks and rechecks it before OK,
            ' and the server must still answer.
            For Each toggles As Boolean() In {({True}), ({False, True})}
                Dim dialog As SetConfig = Open(Of SetConfig)()
                Ui(Sub()
                       For Each value As Boolean In toggles
                           dialog.cbSetServer.Checked = value
                       Next
                       dialog.btnOK.PerformClick()
                   End Sub)
                Assert.Equal("INIT", System.Text.Encoding.ASCII.GetString(Query(27), 12, 4))
            Next
        Finally
            ' Closing in Finally frees port 123 for later tests even if an assertion fails.
            If g_ServerStart IsNot Nothing Then g_ServerStart.CloseServerCommunication()
            g_ServerStart = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub SntpServerTakesTheBestServersReferenceOnceSelected()
        Using peer As New NtpPeer(0, "127.0.0.2")
            g_sntpdataServer = {Server("对端", "127.0.0.2")}
            g_IsOptimal = True
            g_IsRunServer = True
            Dim secondary As New SntpServer
            secondary.start()
            Try
                Dim reply As Byte() = Nothing
                ' Queries repeat until the first byte is no longer 220, that is, until the server
                ' has taken a reference from the chosen server.
                WaitFor(Function()
                            reply = Query(27)
                            Return reply(0) <> 220
                        End Function)
                ' Shifting right by 6 leaves the leap indicator, which must be 0 once
                ' synchronized.
                Assert.Equal(0, reply(0) >> 6)
                ' The reference identifier now reads PEER instead of INIT.
                Assert.Equal("PEER", System.Text.Encoding.ASCII.GetString(reply, 12, 4))
            Finally
                secondary.CloseServerCommunication()
            End Try
        End Using
    End Sub
End Class
