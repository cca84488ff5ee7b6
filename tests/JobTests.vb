''' <summary>
''' Drives the running LorlaVex window through App's helpers: each test acts on controls or settings
''' dialogs as a user would, then checks what is shown, the globals, Config.xml, the database or the
''' registry. xUnit builds a new instance for every test, but Launch starts the window only once, so
''' all tests share one window and one state. Each test therefore restores what it changed, often in
''' a Finally block, or leaves values later tests can start from. Modal boxes are awaited and closed
''' through CloseDialog, because a blocking Invoke would not return while they are open.
''' </summary>
Public Class JobTests
    Public Sub New()
        Launch()
    End Sub

    <Fact>
    Public Sub PanelButtonsShowAndHidePanelsAndSizeTheWindow()
        Dim form As MainForm = g_MainForm
        ' The three flags are forced on first, so each following click toggles its panel off
        ' whatever earlier tests left.
        g_ShowCalendar = True
        g_ShowJiaoShi = True
        g_ShowJiShi = True
        Click(form.picCalendar)
        Click(form.picJiaoShi)
        Click(form.picJiShi)
        Assert.Equal({False, False, False, 166}, Ui(Function() New Object() {form.MonthCalendar.Visible, form.pJiaoShi.Visible, form.pJiShi.Visible, form.Height}))
        Click(form.picCalendar)
        ' Heights trace the sizing: 166 with every panel hidden, 283 once the calendar is back
        ' (117 for it), then 491 with all three (208 more for pJiaoShi and pJiShi together).
        Assert.Equal({True, False, False, 283}, Ui(Function() New Object() {form.MonthCalendar.Visible, form.pJiaoShi.Visible, form.pJiShi.Visible, form.Height}))
        Click(form.picJiaoShi)
        Click(form.picJiShi)
        Assert.Equal({True, True, True, 491}, Ui(Function() New Object() {form.MonthCalendar.Visible, form.pJiaoShi.Visible, form.pJiShi.Visible, form.Height}))
    End Sub

    Private Sub SetClock(ByVal hour As String, ByVal minute As String, ByVal second As String)
        ' The clock fields take strings, so an empty or out-of-range value such as "24" can reach
        ' the start button's checks.
        Ui(Sub()
               g_MainForm.pJiShi.Hour = hour
               g_MainForm.pJiShi.Minute = minute
               g_MainForm.pJiShi.Second = second
           End Sub)
    End Sub

    <Fact>
    Public Sub CountdownEndsWithTimeUpAndStopwatchShowsItsInterval()
        Dim startButton As Control = Find(g_MainForm.pJiShi, "picStartClock")
        SetClock("00", "00", "02")
        Click(startButton)
        ' No action is passed because the click above already started the two-second countdown;
        ' the box appears only when it ends, well inside CloseDialog's ten-second wait.
        Assert.Contains("时间到！", CloseDialog("AxMsgBox"))
        Assert.Equal("00:00:00", Ui(Function() g_MainForm.pJiShi.Hour & ":" & g_MainForm.pJiShi.Minute & ":" & g_MainForm.pJiShi.Second))

        Click(startButton)
        Threading.Thread.Sleep(2500)
        ' The stopping click goes through CloseDialog, whose BeginInvoke does not block on the
        ' modal box; the pattern accepts 2 or 3 seconds, as the 2.5-second sleep plus click delays
        ' may round either way.
        Assert.Matches("计时间隔：[23]秒", CloseDialog("AxMsgBox", Press(startButton)))
    End Sub

    <Fact>
    Public Sub StopwatchRefusesAnEmptyOrWrongTime()
        Dim startButton As Control = Find(g_MainForm.pJiShi, "picStartClock")
        SetClock("", "00", "00")
        Assert.Contains("输入时间！", CloseDialog("MessageBoxForm", Press(startButton)))
        SetClock("24", "00", "00")
        ' An empty hour and an hour of 24 give different messages, so 24 fails the format check
        ' rather than the emptiness check.
        Assert.Contains("输入时间格式不对！", CloseDialog("MessageBoxForm", Press(startButton)))
        ' Zeros are put back so the clock is valid for the countdown test in any test order.
        SetClock("00", "00", "00")
    End Sub

    <Fact>
    Public Sub SettingsAddChooseAndDeleteServers()
        Try
            Dim dialog As SetConfig = Open(Of SetConfig)()
            Dim items As Func(Of String()) = Function() Ui(Function() dialog.ListBox.Items.Cast(Of String).ToArray)
            Ui(Sub()
                   dialog.txtName.Text = "本机"
                   dialog.txtIP.Text = "127.0.0.1"
                   ' Ui suffices here because a first add shows no box; the repeated add below
                   ' opens one and so goes through CloseDialog.
                   dialog.btnAdd.PerformClick()
               End Sub)
            Assert.Contains("本机 127.0.0.1", items())
            Assert.Equal(1, Rows("SELECT * FROM t_ntp WHERE ntp_hostame = '本机' AND ntp_IP = '127.0.0.1';"))
            Dim duplicate As String = CloseDialog("MessageBoxForm", Sub() dialog.btnAdd.PerformClick())
            ' AllText begins with the form's own text, so the box's caption must be g_Title.
            Assert.StartsWith(g_Title & "|", duplicate)
            Assert.Contains("此服务名和IP地址已存在", duplicate)

            ' With Config.xml missing, the choice is still saved.
            IO.File.Delete(Folder & "/Config.xml")
            ' The reads below show that choosing writes DefaultNtpName and DefaultNtpIP, creating
            ' Config.xml anew.
            Ui(Sub()
                   dialog.ListBox.SelectedItem = "本机 127.0.0.1"
                   dialog.btnSelected.PerformClick()
               End Sub)
            Assert.Equal("127.0.0.1", g_DefaulServerIP)
            Assert.Equal("本机", ReadConfigFile(Folder & "/Config.xml", "DefaultNtpName"))
            Assert.Equal("127.0.0.1", ReadConfigFile(Folder & "/Config.xml", "DefaultNtpIP"))
            ' The chosen default server cannot be deleted.
            Assert.Contains("该服务器正在使用中", CloseDialog("MessageBoxForm", Sub() dialog.btnDel.PerformClick()))

            Ui(Sub()
                   dialog.ListBox.SelectedItem = "美国标准技术院NIST time.nist.gov"
                   dialog.btnDel.PerformClick()
               End Sub)
            Assert.DoesNotContain("美国标准技术院NIST time.nist.gov", items())
            ' A delete removes the row from t_ntp as well as the list entry.
            Assert.Equal(0, Rows("SELECT * FROM t_ntp WHERE ntp_IP = 'time.nist.gov';"))
            Ui(Sub() dialog.Close())
        Finally
            g_DefaulServerName = "美国标准技术院NIST"
            g_DefaulServerIP = "time.nist.gov"
            ' The database is rebuilt from the schema and InitData run again, so no added or
            ' deleted server reaches other tests.
            CreateDatabase()
            InitData()
        End Try
    End Sub

    <Fact>
    Public Sub NoBodyModeDisablesTheButtonsAndTheMenu()
        ' Each call opens a new SetConfig and confirms it with OK, which applies cbNoBody to the
        ' main window.
        Dim apply As Action(Of Boolean) = Sub(noBody As Boolean)
                                              Dim dialog As SetConfig = Open(Of SetConfig)()
                                              Ui(Sub()
                                                     dialog.cbNoBody.Checked = noBody
                                                     dialog.btnOK.PerformClick()
                                                 End Sub)
                                          End Sub
        apply(True)
        ' The third value is False when either the pJiShi panel or its start button is disabled;
        ' the tray menu must be gone entirely.
        Assert.Equal({False, False, False, True}, Ui(Function() New Object() {g_MainForm.picCalendar.Enabled, g_MainForm.MonthCalendar.Enabled, g_MainForm.pJiShi.Enabled AndAlso Find(g_MainForm.pJiShi, "picStartClock").Enabled, g_MainForm.ContextMenuStrip Is Nothing}))
        apply(False)
        Assert.Equal({True, True}, Ui(Function() New Object() {g_MainForm.picCalendar.Enabled, g_MainForm.ContextMenuStrip Is g_MainForm.ContextMenuStrip1}))
    End Sub

    <Fact>
    Public Sub RunAtWindowsStartWritesAndRemovesTheRunValue()
        Dim runValue As Func(Of Object) = Function()
                                              Using run As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
                                                  Return run.GetValue(Application.ProductName)
                                              End Using
                                          End Function
        ' True runs before False, so the test ends with the Run value removed.
        For Each runStart As Boolean In {True, False}
            Dim dialog As SetConfig = Open(Of SetConfig)()
            Ui(Sub()
                   dialog.cbRunStart.Checked = runStart
                   dialog.btnOK.PerformClick()
               End Sub)
            Assert.Equal(runStart, runValue() IsNot Nothing)
        Next
    End Sub

    <Fact>
    Public Sub TrayMenuMinimizesRestoresAndOpensTheSettings()
        ' The menu is opened before each click, as a user does.
        Dim menuOpens As Action = Sub() GetType(ToolStripDropDown).GetMethod("OnOpening", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g_MainForm.ContextMenuStrip1, {New ComponentModel.CancelEventArgs})
        ' Two rounds check that the window can be hidden and restored more than once.
        For Each time As Integer In {1, 2}
            Ui(menuOpens)
            Ui(Sub() g_MainForm.tsmiMin.PerformClick())
            Assert.False(Ui(Function() g_MainForm.Visible))
            ' Under Xvfb the window needs a moment to be unmapped before it can be shown again.
            Threading.Thread.Sleep(500)
            Ui(menuOpens)
            Assert.True(Ui(Function() g_MainForm.tsmiNomarl.Enabled))
            Ui(Sub() g_MainForm.tsmiNomarl.PerformClick())
            Assert.True(Ui(Function() g_MainForm.Visible))
        Next
        ' tsmiSet opens SetConfig modally, so it is closed through CloseDialog.
        Assert.Contains("NTP", CloseDialog("SetConfig", Sub() g_MainForm.tsmiSet.PerformClick()))
    End Sub

    <Fact>
    Public Sub SavedSettingsAreReadBackAndAMissingKeyGetsItsDefault()
        Dim file As String = Folder & "/Config.xml"
        Try
            g_FormLeft = 123
            g_ShowJiaoShi = True
            g_DefaulServerIP = "127.0.0.9"
            g_IsAuto = True
            g_AutoType = 1
            g_AutoByDayTimeHour = 7
            ' Values are saved, scrambled, then read back by InitRegKey; g_InitAuto is also
            ' expected True, with auto sync saved on.
            SetRegKeyClosing()
            g_FormLeft = 0
            g_ShowJiaoShi = False
            g_DefaulServerIP = ""
            g_AutoType = 0
            g_AutoByDayTimeHour = 23
            InitRegKey()
            Assert.Equal(New Object() {123, True, "127.0.0.9", 1, 7, True}, {g_FormLeft, g_ShowJiaoShi, g_DefaulServerIP, g_AutoType, g_AutoByDayTimeHour, g_InitAuto})

            Dim xml As New Xml.XmlDocument
            xml.Load(file)
            ' With FormTop removed, InitRegKey writes the current g_FormTop, 29, into the file, so
            ' a missing key takes the in-memory value.
            xml.DocumentElement.RemoveChild(xml.SelectSingleNode("/Xml/Config[@ID='FormTop']"))
            xml.Save(file)
            g_FormTop = 29
            InitRegKey()
            Assert.Equal("29", ReadConfigFile(file, "FormTop"))
        Finally
            g_InitAuto = False
            g_IsAuto = False
            ' RemoveHandler is harmless if the handler is not attached; it stops the by-day sync
            ' set up above from firing in later tests.
            RemoveHandler g_Timer.Elapsed, AddressOf timertick_ByDay
            g_DefaulServerIP = "time.nist.gov"
            g_FormLeft = 0
            g_FormTop = 0
            ' Saving again puts the reset values into Config.xml for later tests.
            SetRegKeyClosing()
        End Try
    End Sub

    <Fact>
    Public Sub DebugLogAppendsToTheDaysFile()
        WriteDebugLog("日志测试")
        ' The day's log is Log/ plus the yyyy-MM-dd date plus DebugLog.txt, read as UTF-16.
        Dim log As String = IO.File.ReadAllText(Folder & "/Log/" & Date.Now.ToString("yyyy-MM-dd") & "DebugLog.txt", System.Text.Encoding.Unicode)
        Assert.Contains("---->日志测试", log)

        ' Where the Log folder can't be made, logging fails quietly.
        Dim blocked As String = Folder & "/blocked"
        IO.Directory.CreateDirectory(blocked)
        ' A file named Log stands where the folder would go, so it can't be created; the test
        ' passes only if WriteDebugLog does not throw.
        IO.File.WriteAllText(blocked & "/Log", "")
        Try
            g_ResourcesPath = blocked
            WriteDebugLog("日志测试")
        Finally
            g_ResourcesPath = Folder
        End Try
    End Sub
End Class
