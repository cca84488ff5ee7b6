' Runs a small desktop clock window that shows the time, Gregorian and lunar date labels, and
' three panels that can be toggled: a month calendar, pJiaoShi, whose button sends an NTP request
' through NTPData, and pJiShi, a stopwatch that counts up or down. A one-second g_Timer,
' synchronized to the form, drives TimeTick. TimeTick redraws the time through SetTimeLable and
' fires the pending g_Remind when its text matches the current second, by flashing the tray icon
' or playing a sound and then opening a tip window. Layout depends on shared globals such as
' g_ShowCalendar, g_NoBody and g_FixedOnDesktop, and ChangeFrom turns them into panel visibility
' and window height. Closing the form, a session end or a WM_COPYDATA message saves the window
' position, and the first and last of these also kill the process.
Imports RoundPanel
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

Public Class MainForm
#Region "窗体拖动"
    ''' <summary>
    ''' Used by the drag handlers below. After ReleaseCapture, sending WM_NCLBUTTONDOWN with
    ''' HTCAPTION makes Windows treat the press as a press on a title bar, so the borderless window
    ''' follows the mouse.
    ''' </summary>
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Sub ReleaseCapture Lib "User32" Alias "ReleaseCapture" ()
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2
#End Region

    ''' <summary>
    ''' Reparents this window under another top-level window. MainForm_Load, SetFixDesktop and
    ''' SetNoBody use it with the window titled "Program Manager" to pin the clock to the desktop.
    ''' </summary>
    Private Declare Function SetParent Lib "user32" Alias "SetParent" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
    ' Plain C strings, so that Nothing passes as a null pointer; Mono cannot pass Nothing by reference.
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer

    ''' <summary>
    ''' Created in Form_Init. TimeTick, StartRemindIco, RemindtipClosing, FormClosing and WndProc
    ''' all use it, and Form_Init creates it before it enables the one-second timer.
    ''' </summary>
    Private _NotifyIcon As NotifyIcon '创建托盘实例
    ''' <summary>
    ''' Holds the last time shown. SetTimeLable compares its date with the new reading so the date
    ''' labels are refreshed once per new day, and DateResIni overwrites it from GetLocalTime.
    ''' </summary>
    Private _time As DateTime '格式化时间
    ''' <summary>
    ''' Counts ticks in TimeTick. At 5 it goes back to 0 after MaxWorkingSet is reassigned.
    ''' </summary>
    Private _TimeCount As Integer = 0 '计数用于启动内存回收
    ''' <summary>
    ''' True from the moment a tray-flash reminder starts until a tip window closes. While it is
    ''' set, TimeTick neither restarts the flash nor resets the icon.
    ''' </summary>
    Private _Reminding As Boolean = False '是否在提示
    ''' <summary>
    ''' Thread that TimeTick starts to run StartRemindSound for reminders whose RemindMode is not 0.
    ''' </summary>
    Private _tRemindSound As Thread '播放声音
    ''' <summary>
    ''' Flips on each flash tick so that StartRemindIco alternates between the LorlaVex2 and
    ''' LorlaVex icons. It is reset to False when flashing stops.
    ''' </summary>
    Private _RemindIco As Boolean = False '切换托盘图标
    ''' <summary>
    ''' Created once with a 500 ms interval. RemindtipClosing disposes it when no reminder entries
    ''' remain.
    ''' </summary>
    Private _timerRemindIco As Timers.Timer  '计时器-闪动托盘图标

    ''' <summary>
    ''' Stopwatch timer for pJiShi. picStartClock_Click creates it on start, and it is disposed on
    ''' pause or when a countdown reaches zero.
    ''' </summary>
    Private _TimerJishi As Timers.Timer
    Private _JiShiCount As Int32 = 0 '记数
    ''' <summary>
    ''' Current stopwatch value. Only its time of day is shown, so a count-up past 23:59:59 carries
    ''' into the date part and the shown hour wraps to 00.
    ''' </summary>
    Private _JiShiTime As DateTime = "00:00:00"
    Private _JiShiStart As Boolean = False
    ''' <summary>
    ''' True when the value in the fields was nonzero at the last click, so the timer counts down to
    ''' 00:00:00 instead of up.
    ''' </summary>
    Private _JiShiReverse As Boolean = False

    ''' <summary>
    ''' Keys are g_Remind.id followed by its RemindDatetime text, so a reminder matched twice is
    ''' stored only once. RemindtipClosing removes entries from index 0.
    ''' </summary>
    Private _remind As SortedList '存放所有要提醒的事件

    ''' <summary>
    ''' When True, every tick rebuilds all date labels from GetLocalTime through DateResIni. It is
    ''' set after a sync ends or when the mouse moves away from a clicked calendar day, and cleared
    ''' by a day click.
    ''' </summary>
    Private _IsJiaoShi As Boolean = False
    Private Declare Sub GetLocalTime Lib "kernel32" Alias "GetLocalTime" (ByRef lpSystemTime As SYSTEMTIME)

    '定义一个上面的类型
    Private Structure SYSTEMTIME
        ''' <summary>
        ''' Eight 16-bit fields in the Win32 SYSTEMTIME order. GetLocalTime fills them by position,
        ''' so their order and types must stay as declared.
        ''' </summary>
        Dim wYear As Short　'年
        Dim wMonth As Short　'月
        Dim wDayOfWeek As Short　'星期几
        Dim wDay As Short '哪天
        Dim wHour As Short '哪个小时
        Dim wMinute As Short　'分
        Dim wSecond As Short　'秒
        Dim wMilliseconds As Short　'毫秒
    End Structure

    ''' <summary>
    ''' Set by a calendar day click and consumed by MonthCalendar_CMouseMove, which returns the
    ''' labels to today once the mouse has moved far enough.
    ''' </summary>
    Private _Flag As Boolean = False

    '定义一个委托，下面的那个函数就是需要委托的方法
    Private Delegate Sub DelSetDateLable()
    Private Const WM_COPYDATA As Integer = &H4A

    ''' <summary>
    ''' Signature of UpdateComplete, which takes the result, host name and clock offset as text.
    ''' </summary>
    Delegate Sub delUpdateComplete(ByVal result As String, ByVal hostname As String, ByVal timeoffset As String)

    ''' <summary>
    ''' Signature of ShowRemindtip. TimeTick uses it with Me.Invoke.
    ''' </summary>
    Private Delegate Sub DelShowRemindtip(ByVal con As String, ByVal strdt As String)

    ''' <summary>
    ''' Runs in a fixed order. It clears and then sets the rounded window region, resolves g_LocalIP
    ''' from the first address DNS returns, blanks the pJiaoShi and pJiShi texts and draws the date
    ''' labels. It then calls InitRegKey and InitData before Form_Init, which creates the tray icon,
    ''' starts the one-second timer and starts or stops the SNTP server.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        Me.Region = Nothing
        Me.SetWindowRegion()

        g_LocalIP = Net.Dns.GetHostAddresses(g_localName)(0).ToString

        pJiaoShi.Result = ""
        pJiaoShi.Hostname = ""
        pJiaoShi.TimeOffset = ""
        pJiShi.SetRemindTxt = ""

        Call DateIni()

        Call InitRegKey()
        Call InitData()
        Call Form_Init()

        Me.Refresh()

        AddHandler Microsoft.Win32.SystemEvents.SessionEnding, New Microsoft.Win32.SessionEndingEventHandler(AddressOf Me.systemevents_sessionending)
    End Sub

    ''' <summary>
    ''' A logoff and a system shutdown both copy the window position into g_FormLeft and g_FormTop
    ''' and call SetRegKeyClosing. Any other reason does nothing.
    ''' </summary>
    Private Sub systemevents_sessionending(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)
        Select Case e.Reason
            Case Microsoft.Win32.SessionEndReasons.Logoff
                ' The user is logging off and the session is ending. 
                g_FormLeft = Me.Left
                g_FormTop = Me.Top
                Call SetRegKeyClosing()

            Case Microsoft.Win32.SessionEndReasons.SystemShutdown
                ' The session is ending due to a system shutdown. 
                g_FormLeft = Me.Left
                g_FormTop = Me.Top
                Call SetRegKeyClosing()
        End Select
    End Sub

    '用系统区域剪辑窗体
    Public Sub SetWindowRegion()
        ' Clips the window to the path that PubModule.CreateRound returns for the full form bounds
        ' with 40. ChangeFrom repeats this whenever the height changes.
        Dim rect As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)

        Me.Region = New Region(PubModule.CreateRound(rect, 40))
    End Sub

    '创建的区域是圆角矩形
    Private Function WinGetRoundedRectPath(ByVal rect As Rectangle, ByVal radius As Integer) As System.Drawing.Drawing2D.GraphicsPath
        ' Builds a rounded outline from four quarter arcs, each with a radius-by-radius bounding
        ' box, placed clockwise from top-left to bottom-left. With radius 40, each corner is a
        ' quarter of a 40×40 ellipse, 20 px deep. CloseFigure joins the arcs with straight edges.
        Dim diameter As Integer = radius
        Dim arcRectangle As New Rectangle(rect.Location, New System.Drawing.Size(diameter, diameter))
        Dim path As System.Drawing.Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath()

        ' 使圆弧形路径
        path.AddArc(arcRectangle, 180, 90)

        ' 圆弧形为右上角
        arcRectangle.X = rect.Right - diameter
        path.AddArc(arcRectangle, 270, 90)

        ' 圆弧形为右下角
        arcRectangle.Y = rect.Bottom - diameter
        path.AddArc(arcRectangle, 0, 90)

        ' 圆弧形为左下角
        arcRectangle.X = rect.Left
        path.AddArc(arcRectangle, 90, 90)

        'Join  矩形  和多边形图 Path
        path.CloseFigure()
        Return path
    End Function

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '如果终端的dpi大于96
        If MyDPI > 96 And MyDPI < 144 Then
            ' The scale is (DPI − 96) × 0.0104166 + 1, rounded to two places. At 120 DPI this
            ' gives 24 × 0.0104166 + 1 = 1.2499984, which rounds to 1.25. At 96 DPI or below
            ' nothing is scaled, and at 144 DPI or above scaling happens only when OSNum contains
            ' "XP"; 144 DPI gives 1.5.
            Dim sScale As Decimal = Math.Round((PubModule.MyDPI - 96) * 0.0104166 + 1, 2)

            Call SetFontSize(Me, sScale)
            Call SetFontSize(Label1, sScale)
            Call SetFontSize(ContextMenuStrip1, sScale)
        ElseIf MyDPI >= 144 Then
            If OSNum.Contains("XP") Then
                Dim sScale As Decimal = Math.Round((PubModule.MyDPI - 96) * 0.0104166 + 1, 2)

                Call SetFontSize(Me, sScale)
                Call SetFontSize(Label1, sScale)
                Call SetFontSize(ContextMenuStrip1, sScale)
            End If
        End If

        ' The Timers.Timer handlers that write to the window raise Elapsed on its thread through
        ' their SynchronizingObject. A manual sync's NTPData events still write to the 校时 panel
        ' from their own thread, and those writes need this False.
        Control.CheckForIllegalCrossThreadCalls = False '设置为false 可以跨线程调用窗体上面的控件而不报错
        InitRemind(Date.Now) '初始化时，时间到了则提示

        '设置桌面位置
        If g_FormLeft = 0 Then
            ' A stored 0 means no saved position. The window then goes 29 px in from the right
            ' edge of the primary working area, e.g. 1920 − 250 − 29 = 1641 for a form 250 px
            ' wide, and 29 px down from the top.
            Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 29
        Else
            Me.Left = g_FormLeft
        End If

        If g_FormTop = 0 Then
            Me.Top = 29
        Else
            Me.Top = g_FormTop
        End If

        ' The manual sync button is enabled only while g_IsAuto is off.
        pJiaoShi.SetBtnEnable = Not g_IsAuto

        '是无边框模式
        If g_NoBody Then
            SetNoBody(True)
        End If

        '是否固定窗体
        If g_FixedOnDesktop Or g_NoBody Then
            ' Fixed or borderless mode parents the window under the top-level window titled
            ' "Program Manager", found by title alone because the class name passed is Nothing.
            ' The reparent is skipped at 144 DPI or above.
            Dim MyWnd As String = Nothing
            Dim WndPW As Integer
            WndPW = FindWindow(MyWnd, "Program Manager")
            '1600*900改变DPI为125时窗体变为黑色，故关闭此功能
            If MyDPI >= 144 Then
            Else
                Dim t As Integer = SetParent(Me.Handle, WndPW)
            End If
        End If

        ' If the layout fails, the form closes, and FormClosing then kills the process.
        If Not ChangeFrom() Then
            Me.Close()
        End If

        roundPanel1.Refresh()
        Me.Refresh()

    End Sub

    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimizing hides the form so only the tray icon remains. NotifyIconMouseDoubleClick and
        ' tsmiNomarl_Click bring it back.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Saves the position, removes the tray icon from the notification area, then kills its own
    ''' process. This ends every thread, timer and server the process runs.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        g_FormLeft = Me.Left
        g_FormTop = Me.Top
        Call SetRegKeyClosing()

        _NotifyIcon.Visible = False
        _NotifyIcon.Dispose()
        Dim p As Process = Process.GetCurrentProcess
        p.Kill()
        End
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Any message numbered WM_COPYDATA (&H4A) makes this instance save its position, drop its
        ' tray icon and end itself.
        If m.Msg = WM_COPYDATA Then
            '接收到另一个实例的消息，然后处理自己，最后关闭自己
            g_FormLeft = Me.Left
            g_FormTop = Me.Top
            Call SetRegKeyClosing()
            _NotifyIcon.Visible = False
            _NotifyIcon.Dispose()
            Dim p As Process = Process.GetCurrentProcess
            p.Kill()
            End
        End If
        MyBase.WndProc(m)
    End Sub

#Region "DateIni"
    ''' <summary>
    ''' Draws every date label from DateTime.Now and sets _time, which SetTimeLable later compares
    ''' against. DateResIni and SetDateLable repeat the same label rules.
    ''' </summary>
    Private Sub DateIni()
        _time = DateTime.Now
        lblTime.Text = _time.ToString("HH:mm:ss")
        lblYearMonth.Text = _time.ToString("yyyy年MM月")
        lblDay.Text = _time.Day

        ' A one-digit day such as 7 sits at x 22, and a two-digit day such as 17 sits at x 15.
        If lblDay.Text.Length = 1 Then
            lblDay.Location = New Point(22, 21)
        Else
            lblDay.Location = New Point(15, 21)
        End If

        lblWeek.Text = GetWeekDesc(_time)
        Dim chinese As New ChineseCalendarInfo(_time)

        lblLunarYear.Text = chinese.LunarYearSexagenary & chinese.LunarYearAnimal & "年"
        ' Lunar months 十一 and 十二 are shown as 冬月 and 腊月. Every other month gets 月 after its month
        ' text.
        If chinese.LunarMonthText = "十一" Then
            lblLunarMonth.Text = "冬月" & chinese.LunarDayText
        ElseIf chinese.LunarMonthText = "十二" Then
            lblLunarMonth.Text = "腊月" & chinese.LunarDayText
        Else
            lblLunarMonth.Text = chinese.LunarMonthText & "月" & chinese.LunarDayText
        End If

        Dim cn As New CNDate(Date.Today)
        lblJieQi.Text = cn.GetLunarHolDay()
    End Sub

    ''' <summary>
    ''' Reads the clock through GetLocalTime rather than DateTime.Now. It rebuilds _time by joining
    ''' the fields into text and parsing it with CDate. The fields are not padded, so 9 hours 5
    ''' minutes reads "9:5:…", and milliseconds are dropped. All labels are then redrawn with the
    ''' same rules as DateIni.
    ''' </summary>
    Private Sub DateResIni()
        Dim st As SYSTEMTIME
        st = New SYSTEMTIME()
        Call GetLocalTime(st)
        _time = CDate(st.wYear.ToString & "-" & st.wMonth.ToString & "-" & st.wDay.ToString & " " & st.wHour.ToString & ":" & st.wMinute.ToString & ":" & st.wSecond.ToString)

        lblTime.Text = _time.ToString("HH:mm:ss")
        lblYearMonth.Text = _time.ToString("yyyy年MM月")
        lblDay.Text = _time.Day

        If lblDay.Text.Length = 1 Then
            lblDay.Location = New Point(22, 21)
        Else
            lblDay.Location = New Point(15, 21)
        End If

        lblWeek.Text = GetWeekDesc(_time)
        Dim chinese As New ChineseCalendarInfo(_time)

        lblLunarYear.Text = chinese.LunarYearSexagenary & chinese.LunarYearAnimal & "年"
        If chinese.LunarMonthText = "十一" Then
            lblLunarMonth.Text = "冬月" & chinese.LunarDayText
        ElseIf chinese.LunarMonthText = "十二" Then
            lblLunarMonth.Text = "腊月" & chinese.LunarDayText
        Else
            lblLunarMonth.Text = chinese.LunarMonthText & "月" & chinese.LunarDayText
        End If

        Dim cn As New CNDate(Date.Today) '将农历日期输出为中文
        lblJieQi.Text = cn.GetLunarHolDay()
    End Sub
#End Region

    ''' <summary>
    ''' Gives the tray icon ContextMenuStrip1, so the menu stays reachable from the tray even after
    ''' SetNoBody removes it from the form.
    ''' </summary>
    Private Sub Form_Init()
        '设置托盘
        _NotifyIcon = New NotifyIcon()
        _NotifyIcon.Icon = GetICONResources("LorlaVex")
        _NotifyIcon.Text = g_Title
        _NotifyIcon.ContextMenuStrip = ContextMenuStrip1
        _NotifyIcon.Visible = True
        AddHandler _NotifyIcon.MouseDoubleClick, AddressOf NotifyIconMouseDoubleClick
        AddHandler _NotifyIcon.MouseClick, AddressOf NotifyIconMouseClick

        ' Elapsed runs on the window's thread once a second and drives TimeTick. The timer that
        ' StartAuto made for the automatic sync is the same one.
        If g_Timer Is Nothing Then g_Timer = New Timers.Timer()
        g_Timer.SynchronizingObject = Me
        g_Timer.Interval = 1000
        AddHandler g_Timer.Elapsed, AddressOf TimeTick
        g_Timer.Enabled = True

        ' Running the server reuses an existing SntpServer object. Turning it off closes its
        ' communication and drops the reference, so a later start makes a new one.
        If g_IsRunServer Then
            If g_ServerStart Is Nothing Then g_ServerStart = New SntpServer()
            g_ServerStart.start()
        Else
            If Not g_ServerStart Is Nothing Then
                g_ServerStart.CloseServerCommunication()
                g_ServerStart = Nothing
            End If
        End If
    End Sub

#Region "改变窗体"
    ''' <summary>
    ''' Applies the three g_Show flags. It swaps each toggle picture, shows or hides the panels, and
    ''' sets the height to the title panel plus Panel2 plus each visible panel, e.g. 30 + 80 + 150 =
    ''' 260 with only the calendar shown. All eight branches give that same sum. It returns False
    ''' only after an exception has been logged, and callers then close the form.
    ''' </summary>
    Private Function ChangeFrom() As Boolean
        Dim bol As Boolean = False

        Try
            If g_ShowCalendar Then
                picCalendar.Image = GetImageResources("btn_rili")
            Else
                picCalendar.Image = GetImageResources("rerili")
            End If

            If g_ShowJiaoShi Then
                picJiaoShi.Image = GetImageResources("btn_jiaoshi")
            Else
                picJiaoShi.Image = GetImageResources("rejiaoshi")
            End If

            If g_ShowJiShi Then
                picJiShi.Image = GetImageResources("btn_jishi")
            Else
                picJiShi.Image = GetImageResources("rejishi")
            End If

            MonthCalendar.Visible = g_ShowCalendar
            pJiaoShi.Visible = g_ShowJiaoShi
            pJiShi.Visible = g_ShowJiShi

            Dim CalenderHeight, JiaoShiHeight, JiShiHeight, TitleHeight, Panel2Height, curHeight As Integer

            TitleHeight = panel1.Height
            Panel2Height = Panel2.Height

            CalenderHeight = MonthCalendar.Height
            JiaoShiHeight = pJiaoShi.Height
            JiShiHeight = pJiShi.Height

            curHeight = TitleHeight + Panel2Height

            If Not g_ShowCalendar And Not g_ShowJiaoShi And Not g_ShowJiShi Then
                curHeight = TitleHeight + Panel2Height
            ElseIf g_ShowCalendar And Not g_ShowJiaoShi And Not g_ShowJiShi Then
                curHeight = TitleHeight + Panel2Height + CalenderHeight
            ElseIf Not g_ShowCalendar And g_ShowJiaoShi And Not g_ShowJiShi Then
                curHeight = TitleHeight + Panel2Height + JiaoShiHeight
            ElseIf Not g_ShowCalendar And Not g_ShowJiaoShi And g_ShowJiShi Then
                MonthCalendar.Visible = False
                curHeight = TitleHeight + Panel2Height + JiShiHeight
            ElseIf g_ShowCalendar And g_ShowJiaoShi And Not g_ShowJiShi Then
                curHeight = TitleHeight + Panel2Height + JiaoShiHeight + CalenderHeight
            ElseIf g_ShowCalendar And Not g_ShowJiaoShi And g_ShowJiShi Then
                curHeight = TitleHeight + Panel2Height + JiShiHeight + CalenderHeight
            ElseIf Not g_ShowCalendar And g_ShowJiaoShi And g_ShowJiShi Then
                curHeight = TitleHeight + Panel2Height + JiShiHeight + JiaoShiHeight
            ElseIf g_ShowCalendar And g_ShowJiaoShi And g_ShowJiShi Then
                curHeight = TitleHeight + Panel2Height + JiShiHeight + JiaoShiHeight + CalenderHeight
            End If

            Me.Height = curHeight

            ' The region must be rebuilt after the height changes, or the old rounded shape would
            ' still clip the resized window. A Nothing path leaves the old region in place.
            Dim rect As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)
            Dim PathObj As System.Drawing.Drawing2D.GraphicsPath = Nothing

            PathObj = PubModule.CreateRound(rect, 40)

            If Not PathObj Is Nothing Then
                Dim Reg As Region = New Region(PathObj)
                MyBase.Region = Reg
            End If
            bol = True
        Catch ex As Exception
            PubModule.WriteDebugLog(ex)
            Return False
        End Try

        Return True
    End Function
#End Region

    '设置时间控件
    Private Sub SetTimeLable()
        Try
            ' After a sync, every tick redraws all date labels from GetLocalTime. Otherwise only
            ' the time changes, and the date labels are refreshed on the first tick of a new day.
            If _IsJiaoShi Then '如果使用过校时，再为此属性赋值
                Call DateResIni()
            Else
                ' _time still holds the previous tick's reading, so its date is the last day
                ' shown. For example, 23:59:59 followed by 00:00:00 differs in date, so the date
                ' labels are redrawn.
                Dim lastDay As Date = _time.Date
                _time = DateTime.Now
                Dim NewT As String = _time.ToString("HH:mm:ss")
                lblTime.Text = NewT
                If _time.Date <> lastDay Then
                    SetDateLable(_time)
                End If

            End If
        Catch ex As Exception
            PubModule.WriteDebugLog(ex)
        End Try
    End Sub

    '设置日期
    Private Sub SetDateLable(ByVal date_ As Date)
        ' Shows the date it is given, which is not always today. A calendar day click passes the
        ' clicked date, while the sync callbacks pass the current time. On an error the exception
        ' is logged and labels already set keep their new text.
        Try
            lblYearMonth.Text = date_.ToString("yyyy年MM月")
            lblDay.Text = date_.Day

            If lblDay.Text.Length = 1 Then
                lblDay.Location = New Point(22, 21)
            Else
                lblDay.Location = New Point(15, 21)
            End If

            lblWeek.Text = GetWeekDesc(date_)

            Dim chinese As New ChineseCalendarInfo(date_)

            lblLunarYear.Text = chinese.LunarYearSexagenary & chinese.LunarYearAnimal & "年"
            If chinese.LunarMonthText = "十一" Then
                lblLunarMonth.Text = "冬月" & chinese.LunarDayText
            ElseIf chinese.LunarMonthText = "十二" Then
                lblLunarMonth.Text = "腊月" & chinese.LunarDayText
            Else
                lblLunarMonth.Text = chinese.LunarMonthText & "月" & chinese.LunarDayText
            End If

            Dim cn As New CNDate(date_) '将农历日期输出为中文
            lblJieQi.Text = cn.GetLunarHolDay()
        Catch ex As Exception
            PubModule.WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Matches delUpdateComplete. It fills the pJiaoShi result, host and offset, re-enables its
    ''' button, and moves the labels and MonthCalendar to the current date.
    ''' </summary>
    Public Sub UpdateComplete(ByVal result As String, ByVal hostname As String, ByVal timeoffset As String)
        pJiaoShi.TimeOffset = ""
        pJiaoShi.Result = result
        pJiaoShi.Hostname = hostname
        pJiaoShi.TimeOffset = timeoffset
        pJiaoShi.SetBtnEnable = True
        Dim d As DateTime = DateTime.Now
        SetDateLable(d)
        MonthCalendar.SetCurrentDay = d
    End Sub

    ''' <summary>
    ''' Runs on _tRemindSound. It loads RemindSound.wav from the sounds folder under the startup
    ''' path and plays it. It then aborts _tRemindSound, which is this same thread; ResetAbort
    ''' cancels the abort, and clearing the field lets the next reminder make a new thread.
    ''' </summary>
    Private Sub StartRemindSound()
        Try
            g_Player = New System.Media.SoundPlayer()
            g_Player.SoundLocation = Application.StartupPath & "\sounds\RemindSound.wav"
            g_Player.LoadAsync()
            '开始播放
            g_Player.Play()

            If Not _tRemindSound Is Nothing Then
                Try
                    _tRemindSound.Abort()
                Catch ex As Threading.ThreadAbortException
                    Threading.Thread.ResetAbort()
                End Try

                _tRemindSound = Nothing
            End If

        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub


    '改变托盘图标
    Private Sub StartRemindIco()
        ' Called every 500 ms by _timerRemindIco. Each call sets the tray icon and flips
        ' _RemindIco, so the icon alternates LorlaVex2, LorlaVex, LorlaVex2, and so on.
        Try
            If _RemindIco Then
                _NotifyIcon.Icon = GetICONResources("LorlaVex2")
            Else
                _NotifyIcon.Icon = GetICONResources("LorlaVex")
            End If

            _RemindIco = Not _RemindIco
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    '计时时间-timerelapsed
    Private Sub TimerJishiElapsed()
        ' Runs each second on the form's thread. A countdown subtracts one second unless the time
        ' already reads 00:00:00, so the value never drops below midnight: 00:00:02 shows
        ' 00:00:01, then 00:00:00, and the next tick stops. A count-up adds one second. Each field
        ' is padded to two digits, so 5 becomes "05".
        Try
            If _JiShiReverse Then '倒计时处理
                If _JiShiTime.ToString("HH:mm:ss") <> "00:00:00" Then
                    _JiShiTime = _JiShiTime.AddSeconds(-1)
                    pJiShi.Hour = _JiShiTime.Hour.ToString.PadLeft(2, "0")
                    pJiShi.Minute = _JiShiTime.Minute.ToString.PadLeft(2, "0")
                    pJiShi.Second = _JiShiTime.Second.ToString.PadLeft(2, "0")
                Else
                    ' At zero the timer is disposed before the modal AxMsgBox opens, so no further
                    ' ticks fire while the box is shown. The fields show 00 and the start picture
                    ' returns.
                    _TimerJishi.Enabled = False
                    _TimerJishi.Dispose()
                    _TimerJishi = Nothing
                    _JiShiCount = 0
                    _JiShiStart = False
                    pJiShi.Hour = "00"
                    pJiShi.Minute = "00"
                    pJiShi.Second = "00"
                    pJiShi.setPic = GetImageResources("btn_start")
                    Dim msgBox As New AxMsgBox()
                    msgBox.TopMost = True
                    msgBox.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    msgBox.ShowDialog()
                End If
            Else '正计时处理
                _JiShiTime = _JiShiTime.AddSeconds(1)
                pJiShi.Hour = _JiShiTime.Hour.ToString.PadLeft(2, "0")
                pJiShi.Minute = _JiShiTime.Minute.ToString.PadLeft(2, "0")
                pJiShi.Second = _JiShiTime.Second.ToString.PadLeft(2, "0")
            End If

        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    '设置固定在桌面
    '最顶层效果用在UI设计上是不合理的，此功能会影响效率，不建议使用
    Public Sub SetFixDesktop()
        ' Does nothing while g_NoBody is set. When fixed, the window is parented under "Program
        ' Manager". Otherwise it is parented under whatever top-level window FindWindow finds with
        ' this form's own title. The reparent is skipped at 144 DPI or above, and errors are only
        ' logged.
        Try
            If Not g_NoBody Then
                Dim MyWnd As String = Nothing
                Dim WndPW As Integer
                If g_FixedOnDesktop Then
                    WndPW = FindWindow(MyWnd, "Program Manager")
                    '1600*900改变DPI为125时窗体变为黑色，故关闭此功能
                    If MyDPI >= 144 Then
                    Else
                        Dim t As Integer = SetParent(Me.Handle, WndPW)
                    End If
                Else
                    Dim MyWnd2 As String = Me.Text
                    Dim WndPW2 = FindWindow(MyWnd, MyWnd2)
                    Me.Text = MyWnd2
                    WndPW = WndPW2
                    '1600*900改变DPI为125时窗体变为黑色，故关闭此功能
                    If MyDPI >= 144 Then
                    Else
                        Dim t As Integer = SetParent(Me.Handle, WndPW)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    '设置不固定在桌面
    Public Sub SetNotFixDesktop()
        ' Same as the unfixed path of SetFixDesktop, but without the g_NoBody check, the DPI check
        ' or the error handler.
        Dim MyWnd As String = Nothing
        Dim MyWnd2 As String = Me.Text
        Dim WndPW2 = FindWindow(MyWnd, MyWnd2)
        Me.Text = MyWnd2
        Dim WndPW = WndPW2
        Dim t As Integer = SetParent(Me.Handle, WndPW)
    End Sub

#Region "SetNoBody"
    ''' <summary>
    ''' Changes the parent only when the window is not fixed to the desktop. It then enables or
    ''' disables the toggle pictures, both panel buttons and the calendar, and removes the form's
    ''' context menu in borderless mode. The tray icon keeps ContextMenuStrip1 from Form_Init, so
    ''' the menu stays reachable there.
    ''' </summary>
    Public Sub SetNoBody(ByVal IsNoBody As Boolean)
        Try

            If Not g_FixedOnDesktop Then
                Dim MyWnd As String = Nothing
                Dim WndPW As Integer
                If IsNoBody Then
                    Dim MyWnd2 As String = Nothing
                    WndPW = FindWindow(MyWnd2, "Program Manager")
                    '1600*900改变DPI为125时窗体变为黑色，故关闭此功能
                    If MyDPI >= 144 Then
                    Else
                        Dim t As Integer = SetParent(Me.Handle, WndPW)
                    End If
                Else
                    Dim MyWnd2 As String = Me.Text
                    Dim WndPW2 = FindWindow(MyWnd, MyWnd2)
                    Me.Text = MyWnd2
                    WndPW = WndPW2
                    '1600*900改变DPI为125时窗体变为黑色，故关闭此功能
                    If MyDPI >= 144 Then
                    Else
                        Dim t As Integer = SetParent(Me.Handle, WndPW)
                    End If
                End If
            End If

            Dim bl As Boolean

            bl = Not IsNoBody

            picCalendar.Enabled = bl
            picJiaoShi.Enabled = bl
            picJiShi.Enabled = bl
            pJiaoShi.SetBtnEnable = bl
            pJiShi.SetBtnEnable = bl
            MonthCalendar.Enabled = bl

            If bl Then
                Me.ContextMenuStrip = ContextMenuStrip1
            Else
                Me.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Handler for NTPData.SetResultText. Besides the result text, it redraws the date labels and
    ''' the calendar day from the current clock.
    ''' </summary>
    Public Sub SetResultLbl(ByVal value As String)
        pJiaoShi.Result = value
        Dim dl As Date = DateTime.Now
        SetDateLable(dl)
        MonthCalendar.SetCurrentDay = dl
    End Sub

    ''' <summary>
    ''' SetHostName and SetLocalClockOffset below are handlers for the NTPData events of the same
    ''' names, wired in picStartNtp_Click.
    ''' </summary>
    Public Sub SetHostName(ByVal value As String)
        pJiaoShi.Hostname = value
    End Sub

    Public Sub SetLocalClockOffset(ByVal value As String)
        pJiaoShi.TimeOffset = value
    End Sub

    ''' <summary>
    ''' Handler for NTPData.EndEvent. It redraws the labels from GetLocalTime and sets _IsJiaoShi,
    ''' so every later tick does the same. The button is re-enabled only when automatic sync is off.
    ''' </summary>
    Public Sub EndJiaoShi()
        Call DateResIni()
        _IsJiaoShi = True
        If Not g_IsAuto Then pJiaoShi.SetBtnEnable = True
    End Sub

    ''' <summary>
    ''' Writes the position to Config.xml under g_ResourcesPath only when that file exists.
    ''' Otherwise only the globals change.
    ''' </summary>
    Public Sub SaveLoc()
        g_FormLeft = Me.Left
        g_FormTop = Me.Top

        Dim strXMLpath As String = g_ResourcesPath & "\Config.xml"
        If IO.File.Exists(strXMLpath) Then
            SetConfigValue(strXMLpath, "FormLeft", g_FormLeft)
            SetConfigValue(strXMLpath, "FormTop", g_FormTop)
        End If
    End Sub

    ''' <summary>
    ''' Recurses through the children of c, not c itself, dividing each font size by s, e.g. 9 pt /
    ''' 1.25 = 7.2 pt. A control named "MonthCalendar" and everything inside it are skipped. A font
    ''' that cannot be created leaves the control as it was, and its children are still visited.
    ''' </summary>
    Private Sub SetFontSize(ByVal c As Control, ByVal s As Decimal)
        For Each _c As Control In c.Controls
            If Not _c.Name = "MonthCalendar" Then
                Try
                    _c.Font = New Font(_c.Font.FontFamily, _c.Font.Size / Convert.ToSingle(s))
                Catch ex As Exception

                End Try

                Call SetFontSize(_c, s)
            End If
        Next
    End Sub

#Region "窗体拖动"
    ''' <summary>
    ''' Each drag handler below starts a window move from its own area unless the window is fixed or
    ''' borderless. The handle goes through Int64 to Integer to match SendMessage's parameter.
    ''' </summary>
    Private Sub roundPanel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles roundPanel1.MouseDown
        If Not g_FixedOnDesktop And Not g_NoBody Then
            ReleaseCapture()
            SendMessage(CInt(Me.Handle.ToInt64), WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
    Private Sub panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panel1.MouseDown
        If Not g_FixedOnDesktop And Not g_NoBody Then
            ReleaseCapture()
            SendMessage(CInt(Me.Handle.ToInt64), WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
    Private Sub Panel2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseDown
        If Not g_FixedOnDesktop And Not g_NoBody Then
            ReleaseCapture()
            SendMessage(CInt(Me.Handle.ToInt64), WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
    Private Sub MonthCalendar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MonthCalendar.MouseDown
        If Not g_FixedOnDesktop And Not g_NoBody Then
            ReleaseCapture()
            SendMessage(CInt(Me.Handle.ToInt64), WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
    Private Sub pJiaoShi_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pJiaoShi.MouseDown
        If Not g_FixedOnDesktop And Not g_NoBody Then
            ReleaseCapture()
            SendMessage(CInt(Me.Handle.ToInt64), WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
    Private Sub pJiShi_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pJiShi.MouseDown
        If Not g_FixedOnDesktop And Not g_NoBody Then
            ReleaseCapture()
            SendMessage(CInt(Me.Handle.ToInt64), WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
#End Region

    Private Sub NotifyIconMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not Me.IsHandleCreated Then
            Exit Sub
        End If

        ' The form was hidden when minimized, and a hidden form may read as Normal. Its state is set
        ' back before it is shown, as a form shown while minimized is hidden again by MainForm_Resize.
        If Me.WindowState <> FormWindowState.Normal Or Not Me.Visible Then
            Me.WindowState = FormWindowState.Normal
            Me.Show()
        End If
        Me.Activate()
    End Sub

    Private Sub NotifyIconMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try

        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    '获取时间并显示在控件上
    Private Sub TimeTick()
        ' Runs every second on the window's thread. It fires g_Remind only when RemindDatetime
        ' equals the current time formatted "yyyy-MM-dd HH:mm:ss", so the stored text must use
        ' exactly that zero-padded form to match.
        Try
            If Not Me.IsHandleCreated Then
                Exit Sub
            End If
            ' The delegate's own Invoke runs SetTimeLable synchronously on this thread, the
            ' window's own, as g_Timer's SynchronizingObject is the form.
            Dim d As New DelSetDateLable(AddressOf SetTimeLable)
            d.Invoke()

            _TimeCount = _TimeCount + 1
            If _TimeCount >= 5 Then
                Dim p As Process = Process.GetCurrentProcess
                ' A failure of the working-set assignment is ignored, and the counter still
                ' resets.
                Try
                    p.MaxWorkingSet = p.MaxWorkingSet
                Catch ex As Exception
                End Try
                _TimeCount = 0
            End If

            If g_Remind.RemindDatetime = Date.Now.ToString("yyyy-MM-dd HH:mm:ss") Then
                Select Case g_Remind.RemindMode
                    Case 0 '闪変托盘图标
                        ' _Reminding stops a repeated match within the same second. The flashing
                        ' timer gets its Elapsed handler once, when it is made.
                        If Not _Reminding Then
                            If _timerRemindIco Is Nothing Then
                                _timerRemindIco = New Timers.Timer()
                                _timerRemindIco.SynchronizingObject = Me
                                AddHandler _timerRemindIco.Elapsed, AddressOf StartRemindIco
                            End If
                            _timerRemindIco.Interval = 500
                            _timerRemindIco.Enabled = True
                            _Reminding = True
                        End If
                    ' Any mode other than 0 plays the sound on _tRemindSound, created here when it
                    ' is Nothing. StartRemindSound clears it again at the end.
                    Case Else '播放声音
                        If _tRemindSound Is Nothing Then
                            _tRemindSound = New Threading.Thread(New Threading.ThreadStart(AddressOf StartRemindSound))
                        End If
                        _tRemindSound.Start()
                End Select


                '将要提醒的事件存放在数组里面
                If _remind Is Nothing Then
                    _remind = New SortedList
                End If

                Dim _str As String = g_Remind.id & g_Remind.RemindDatetime
                If Not _remind.ContainsKey(_str) Then
                    _remind.Add(_str, g_Remind)
                End If

                Dim rm As New DelShowRemindtip(AddressOf ShowRemindtip)
                ' The tip window is created through Control.Invoke so that it belongs to the UI
                ' thread and its message loop; this tick already runs there.
                Me.Invoke(rm, New Object() {g_Remind.RemindContent, g_Remind.RemindDatetime})
                ' InitRemind is given the time one second ahead, past the second just matched.
                InitRemind(Date.Now.AddSeconds(1))
            Else
                ' While no reminder is flashing, every tick sets the icon back to LorlaVex.
                If Not _Reminding Then _NotifyIcon.Icon = GetICONResources("LorlaVex")
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            If Me.WindowState = FormWindowState.Minimized Or Not Me.Visible Then
                ' Restore is offered only while minimized or hidden, and minimize only otherwise.
                tsmiNomarl.Enabled = True
                tsmiMin.Enabled = False
            Else
                tsmiNomarl.Enabled = False
                tsmiMin.Enabled = True
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

#Region "HandleMenuItemClick"
    ''' <summary>
    ''' Same restore as the tray double-click, but without Activate.
    ''' </summary>
    Private Sub tsmiNomarl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNomarl.Click
        If Not Me.IsHandleCreated Then
            Exit Sub
        End If

        If Me.WindowState <> FormWindowState.Normal Or Not Me.Visible Then
            Me.WindowState = FormWindowState.Normal
            Me.Show()
        End If
    End Sub


    Private Sub tsmiClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hiding first and then minimizing leaves the form hidden, and the Hide in MainForm_Resize
    ''' finds it already hidden.
    ''' </summary>
    Private Sub tsmiMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMin.Click
        Me.Hide()
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub tsmiSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSet.Click
        Try
            Dim st As New SetConfig
            st.WindowState = FormWindowState.Normal
            st.StartPosition = FormStartPosition.CenterScreen
            st.ShowDialog()
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Each toggle picture flips its g_Show flag and lays the window out again through ChangeFrom.
    ''' A failed layout closes the form.
    ''' </summary>
    Private Sub picCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCalendar.Click
        g_ShowCalendar = Not g_ShowCalendar
        If Not ChangeFrom() Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub picUpdateTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picJiaoShi.Click
        g_ShowJiaoShi = Not g_ShowJiaoShi
        If Not ChangeFrom() Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub picCountTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picJiShi.Click
        g_ShowJiShi = Not g_ShowJiShi

        If Not ChangeFrom() Then
            Me.Close()
            Exit Sub
        End If
    End Sub
#End Region

    ''' <summary>
    ''' With g_IsAuto on, only a message box appears. Otherwise the button is disabled and the
    ''' fields blanked until a handler re-enables it. With g_IsOptimal set,
    ''' PubModule.SelectOptimalServer runs on the background thread PubModule.tOptimalServer,
    ''' created when it is Nothing. Otherwise one NTPData sends to g_DefaulServerIP, or to the host
    ''' NTPData already holds when that setting is empty.
    ''' </summary>
    Private Sub picStartNtp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pJiaoShi.picStartNtpClick
        Try
            If g_IsAuto Then '如果开启自动校时
                MsgBox("自动校时已启动,若要手动校时请取消自动校时", MsgBoxStyle.OkOnly, g_Title)
            Else
                pJiaoShi.SetBtnEnable = False
                Dim HostIP As String = ""
                pJiaoShi.TimeOffset = ""
                pJiaoShi.Result = ""
                pJiaoShi.Hostname = ""
                If g_IsOptimal Then '如果启动最优服务器
                    If PubModule.tOptimalServer Is Nothing Then
                        PubModule.tOptimalServer = New Threading.Thread(New Threading.ThreadStart(AddressOf PubModule.SelectOptimalServer))
                    End If
                    PubModule.tOptimalServer.IsBackground = True
                    PubModule.tOptimalServer.Start()
                Else
                    Dim _NTPData As NTPData = New NTPData(True)
                    If g_DefaulServerIP = "" Then
                        HostIP = _NTPData.HostName
                    Else
                        HostIP = g_DefaulServerIP
                    End If

                    _NTPData.HostName = HostIP
                    ' Handlers are attached before SendNTPPacket, so results raised during or
                    ' after the send reach SetResultLbl, SetHostName, SetLocalClockOffset and
                    ' EndJiaoShi.
                    AddHandler _NTPData.SetResultText, AddressOf Me.SetResultLbl
                    AddHandler _NTPData.SetHostName, AddressOf Me.SetHostName
                    AddHandler _NTPData.SetLocalClockOffset, AddressOf Me.SetLocalClockOffset
                    AddHandler _NTPData.EndEvent, AddressOf Me.EndJiaoShi
                    _NTPData.SendNTPPacket()
                End If
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try

    End Sub

    Private Sub picAddRemind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pJiShi.picAddRemindClick
        Try
            Dim FormRemind As New Remind
            FormRemind.WindowState = FormWindowState.Normal
            FormRemind.StartPosition = FormStartPosition.CenterScreen
            FormRemind.ShowDialog()
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One button both starts and stops pJiShi. Empty fields, or values above 23, 59 and 59, are
    ''' refused; non-numeric text makes CInt throw, and the exception is logged. Starting makes a
    ''' new synchronized timer and attaches TimerJishiElapsed. Stopping disposes the timer and
    ''' resets the fields to 00. Stopping a count-up also shows the elapsed time read from the
    ''' fields, so 0, 5, 7 gives "5分7秒".
    ''' </summary>
    Private Sub picStartClock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pJiShi.picStartClockClick
        Try
            Dim h As String = pJiShi.Hour
            Dim m As String = pJiShi.Minute
            Dim s As String = pJiShi.Second

            If h = "" Or m = "" Or s = "" Then
                MsgBox("输入时间！", MsgBoxStyle.OkOnly, g_Title)
                Exit Sub
            End If

            Dim hi As Integer = CInt(h)
            Dim mi As Integer = CInt(m)
            Dim si As Integer = CInt(s)

            If hi > 23 Or mi > 59 Or si > 59 Then
                MsgBox("输入时间格式不对！", MsgBoxStyle.OkOnly, g_Title)
                Exit Sub
            End If

            _JiShiStart = Not _JiShiStart

            If _JiShiStart Then
                pJiShi.setPic = GetImageResources("btn_pause")
                If _TimerJishi Is Nothing Then
                    _TimerJishi = New Timers.Timer()
                    _TimerJishi.SynchronizingObject = Me
                    _JiShiCount = 0
                End If
                _TimerJishi.Interval = 1000
                AddHandler _TimerJishi.Elapsed, AddressOf TimerJishiElapsed
                _TimerJishi.Enabled = True
            Else
                pJiShi.setPic = GetImageResources("btn_start")

                If Not _TimerJishi Is Nothing Then
                    _TimerJishi.Enabled = False
                    _TimerJishi.Dispose()
                    _TimerJishi = Nothing
                End If

                _JiShiCount = 0
                _JiShiStart = False

                ' _JiShiReverse still holds the mode of the run being stopped, because it is
                ' reassigned only at the end of this method.
                If Not _JiShiReverse Then
                    Dim tempstr As String = ""

                    If hi > 0 Then
                        tempstr = hi & "小时" & mi & "分" & si & "秒"
                    ElseIf mi > 0 Then
                        tempstr = mi & "分" & si & "秒"
                    Else
                        tempstr = si & "秒"
                    End If

                    Dim msgBox As New AxMsgBox("计时间隔：" & tempstr)
                    msgBox.TopMost = True
                    msgBox.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    msgBox.ShowDialog()
                End If
                pJiShi.Hour = "00"
                pJiShi.Minute = "00"
                pJiShi.Second = "00"
            End If

            ' Every click, start or stop, sets _JiShiTime from the fields read at the top. A
            ' nonzero value such as 0:10:0 means a countdown from ten minutes, while 0:0:0 means a
            ' count-up from zero.
            _JiShiTime = CDate(hi & ":" & mi & ":" & si)

            If _JiShiTime.ToString("HH:mm:ss") <> "00:00:00" Then
                _JiShiReverse = True
            Else
                _JiShiReverse = False
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the clicked day in the date labels and clears _IsJiaoShi, so the ticks leave those
    ''' labels alone until the day changes. _Flag lets MonthCalendar_CMouseMove undo this later.
    ''' </summary>
    Private Sub MonthCalendar_DayMouseClick() Handles MonthCalendar.DayMouseClick
        Try
            Dim t As Date

            t = CDate(MonthCalendar.Year & "-" & MonthCalendar.Month & "-" & MonthCalendar.Day)
            Call SetDateLable(t)
            _Flag = True
            _IsJiaoShi = False
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Acts once a day has been clicked and MonthCalendar._x and _y are both nonzero. A move of
    ''' more than 8 px across or 5 px vertically from them, e.g. 10 px across, redraws today through
    ''' DateResIni and sets _IsJiaoShi. Clearing _Flag keeps later moves from repeating it.
    ''' </summary>
    Private Sub MonthCalendar_CMouseMove(ByVal e As MouseEventArgs) Handles MonthCalendar.CMouseMove
        Dim xn As Integer = Math.Abs(MonthCalendar._x - e.X)
        Dim yn As Integer = Math.Abs(MonthCalendar._y - e.Y)

        If MonthCalendar._x <> 0 And MonthCalendar._y <> 0 And _Flag Then
            If xn > 8 Or yn > 5 Then
                _IsJiaoShi = True
                Call DateResIni()
                _Flag = False
            End If
        End If
    End Sub

    '显示提醒小窗体
    Private Sub ShowRemindtip(ByVal con As String, ByVal strdt As String)
        ' Opens a non-modal, topmost tip with the reminder text and its time. Closing the tip runs
        ' RemindtipClosing.
        Dim frm As New RemindTootip(con, strdt)
        frm.IsAutoShow = True
        frm.TopMost = True
        AddHandler frm.FormClosing, AddressOf RemindtipClosing
        frm.Show()
    End Sub

    '提醒小窗体关闭时，移除已提醒的事件，并停止闪动托盘图标
    Private Sub RemindtipClosing(ByVal sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        ' Drops the entry at index 0 of _remind, which is the smallest key in SortedList order,
        ' and ends _Reminding. The flash timer is stopped and disposed, and the icon restored,
        ' only when no entries are left, so with several reminders pending the timer keeps running
        ' until the last tip closes.
        If Not _remind Is Nothing Then
            Dim obj As Object = _remind.GetByIndex(0)
            Dim _str As str_Remind = If(obj Is Nothing, Nothing, CType(obj, str_Remind))

            _remind.RemoveAt(0)
            _Reminding = False
            If Not _timerRemindIco Is Nothing And (_remind Is Nothing Or _remind.Count = 0) Then
                _timerRemindIco.Enabled = False
                _timerRemindIco.Dispose()
                _timerRemindIco = Nothing
                _NotifyIcon.Icon = GetICONResources("LorlaVex")
                _RemindIco = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text of five or more characters moves left to x 2, and shorter text sits at x 8.
    ''' </summary>
    Private Sub lblLunarMonth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLunarMonth.TextChanged
        If lblLunarMonth.Text.Length > 4 Then
            lblLunarMonth.Location = New Point(2, 29)
        Else
            lblLunarMonth.Location = New Point(8, 29)
        End If
    End Sub

    Private Sub helptem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles helptem.Click

    End Sub
End Class
