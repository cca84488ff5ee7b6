''' <summary>
''' Holds the clock program's shared settings and state, and the helpers that load, save and act on
''' them. InitRegKey reads each setting into the module's globals from Config.xml, writing defaults
''' for missing keys, and SetRegKeyClosing writes them back. InitData and InitRemind read the server
''' list and the next reminder from an Access database through one shared OleDb connection.
''' StartAuto runs a one-second timer whose handler, chosen by g_AutoType, decides when to sync. A
''' sync uses the default server or queries every listed server in turn and picks the smallest
''' offset, then hands the result to the main window through Invoke.
''' </summary>
Public Module PubModule

    ''' <summary>
    ''' The window that receives sync results and reminder text; every write to it first checks
    ''' IsHandleCreated.
    ''' </summary>
    Public g_MainForm As MainForm
    Public OSNum As String

    Public MyDPI As Integer = 96
    ''' <summary>
    ''' Base folder for the Log folder, Config.xml and ntpdb.mdb.
    ''' </summary>
    Public g_ResourcesPath As String = Application.StartupPath
    Public g_LocalIP As String = "127.0.0.1"
    Public g_localName As String = ""
    Public g_Title As String = "LorlaVex"
    Public g_FixedOnDesktop As Boolean = False
    Public g_NoBody As Boolean = False '隐身
    Public g_Runstart As Boolean = False
    Public g_ShowCalendar As Boolean = False '显示日历 
    Public g_ShowJiaoShi As Boolean = False
    Public g_ShowJiShi As Boolean = False
    Public g_IsAuto As Boolean = False '自动校时
    ''' <summary>
    ''' Going by StartAuto, 0 attaches timertick_Handle (every g_AutoHanderInteval seconds), 1
    ''' attaches timertick_ByDay (once a day) and 2 attaches timertick_Auto (once an hour).
    ''' </summary>
    Public g_AutoType As Integer = 0 '自动校时类型 1:按时间间隔自动校时 2：定时自动校时
    ''' <summary>
    ''' Counted in one-second timer ticks by timertick_Handle, so 60 means one sync a minute.
    ''' </summary>
    Public g_AutoHanderInteval As Integer = 60
    ''' <summary>
    ''' With the next two fields, the time of day that timertick_ByDay must match to the second; a
    ''' value outside 0-23 or 0-59 never matches.
    ''' </summary>
    Public g_AutoByDayTimeHour As Integer = 23
    Public g_AutoByDayTimeMinute As Integer = 59
    Public g_AutoByDayTimeSecond As Integer = 59
    ''' <summary>
    ''' Set by StartAuto; each tick handler returns at once while it is False.
    ''' </summary>
    Public g_InitAuto As Boolean = False

    ''' <summary>
    ''' Window position, saved to and restored from Config.xml as FormLeft and FormTop.
    ''' </summary>
    Public g_FormLeft As Integer = 0
    Public g_FormTop As Integer = 0

    Public g_IsRunServer As Boolean = False '运行服务器
    Public g_ReferenceT(7) As Byte
    Public g_ReferenceI(3) As Byte

    Public g_TimeOut As Integer = 5000
    ''' <summary>
    ''' Filled by InitData in descending ntp_id order and read by index in EndJiaoShi; it stays
    ''' Nothing until InitData finds at least one row.
    ''' </summary>
    Public g_sntpdataServer() As str_SntpData  '服务器列表

    ''' <summary>
    ''' When True, AutoJiaoShi queries every listed server and syncs with the best one instead of
    ''' the default server.
    ''' </summary>
    Public g_IsOptimal As Boolean = False '选择最佳服务器
    Public g_DefaulServerName As String = "美国标准技术院NIST"
    Public g_DefaulServerIP As String = "time.nist.gov"
    Public g_OptimalName As String = "美国标准技术院NIST"
    ''' <summary>
    ''' Only OptimalName is stored in Config.xml, so the IP starts from this value on each run until
    ''' a selection pass replaces it.
    ''' </summary>
    Public g_OptimalIP As String = "time.nist.gov"

    ''' <summary>
    ''' Created by StartAuto on first use and shared by whichever tick handler is attached.
    ''' </summary>
    Public g_Timer As Timers.Timer
    Public g_ServerStart As SntpServer

    Public g_status As status
    Public g_Remind As str_Remind
    Public g_Player As System.Media.SoundPlayer
    ''' <summary>
    ''' Seconds counted since the last interval sync; timertick_Handle and timertick_Auto both use
    ''' this counter.
    ''' </summary>
    Private _AutoCount As Integer = 0
    Private _HostName As String = ""
    ''' <summary>
    ''' One-based position of the server being queried; EndJiaoShi uses it to start a new list and
    ''' to look up the server name at index _count - 1.
    ''' </summary>
    Private _count As Integer = 0
    ''' <summary>
    ''' Number of servers in the current pass; EndJiaoShi chooses the best server once _count
    ''' reaches it.
    ''' </summary>
    Private JiaoShiCount As Integer = 1
    ''' <summary>
    ''' Starts unsignaled and resets after each wait. SelectOptimalServer waits on it after every
    ''' query, and EndJiaoShi sets it, so only one query is in flight at a time.
    ''' </summary>
    Private OptimalEvent As New System.Threading.AutoResetEvent(False)

    ''' <summary>
    ''' struc_Optimal entries for the servers that answered in the current pass.
    ''' </summary>
    Private ArrHostName As ArrayList
    ''' <summary>
    ''' The query in flight. EndJiaoShi reads this field, which only works because the next query is
    ''' not created until the event is set.
    ''' </summary>
    Private NTPDataOptimal As NTPData
    Public tOptimalServer As Threading.Thread

    ''' <summary>
    ''' One connection shared by every query; ConnectionDB reopens it on each call.
    ''' </summary>
    Private g_Connection As OleDb.OleDbConnection

    ''' <summary>
    ''' Appends one line to a daily file in the Log folder, named with the current date as
    ''' yyyy-MM-dd followed by DebugLog.txt and written as UTF-16. The folder is created on first
    ''' use.
    ''' </summary>
    Public Sub WriteDebugLog(ByVal ex As Exception)
        Try
            Dim sLogPath As String = g_ResourcesPath + "\Log"
            If System.IO.Directory.Exists(sLogPath) = False Then
                System.IO.Directory.CreateDirectory(sLogPath)
            End If
            Dim Fso As New System.IO.StreamWriter(sLogPath + "\" + Date.Now.ToString("yyyy-MM-dd") + "DebugLog.txt", True, System.Text.Encoding.Unicode)
            ' The line holds a timestamp ending in a colon, an arrow, then the source, target site
            ' and stack trace separated by commas, and finally a pipe and the message.
            Fso.WriteLine(Date.Now.ToString("yyyy-MM-dd HH:mm:ss:") + "---->" + ex.Source + "," + ex.TargetSite.ToString + "," + ex.StackTrace + "|" + ex.Message)
            Fso.Close()
        Catch ex_e As Exception
            ' A failure while logging is dropped, so a WriteDebugLog call inside a Catch block
            ' never throws to its caller.
        End Try
    End Sub

    ''' <summary>
    ''' Same daily file and timestamp prefix as the Exception overload, followed by the given text.
    ''' </summary>
    Public Sub WriteDebugLog(ByVal ex As String)
        Try
            Dim sLogPath As String = g_ResourcesPath + "\Log"
            If System.IO.Directory.Exists(sLogPath) = False Then
                System.IO.Directory.CreateDirectory(sLogPath)
            End If
            Dim Fso As New System.IO.StreamWriter(sLogPath + "\" + Date.Now.ToString("yyyy-MM-dd") + "DebugLog.txt", True, System.Text.Encoding.Unicode)
            Fso.WriteLine(Date.Now.ToString("yyyy-MM-dd HH:mm:ss:") + "---->" + ex)
            Fso.Close()
        Catch ex_e As Exception
        End Try
    End Sub

    ''' <summary>
    ''' On first run this creates Config.xml and writes every default. Otherwise it reads each key,
    ''' writing the current default back when the key is absent. String values are converted
    ''' implicitly on assignment, so "True" becomes a Boolean and "60" an Integer. A value that
    ''' cannot convert throws into the single outer Catch, which leaves that key and every later key
    ''' at their defaults and skips StartAuto.
    ''' </summary>
    Public Sub InitRegKey()
        Try
            Dim filename As String = g_ResourcesPath + "\Config.xml"
            If System.IO.File.Exists(filename) = False Then
                ' The root must be named Xml, because SetConfigValue appends new Config elements
                ' under /Xml and cannot write to a missing file.
                System.IO.File.WriteAllText(filename, "<Xml></Xml>")
                SetConfigValue(filename, "FixedOnDesktop", g_FixedOnDesktop)
                SetConfigValue(filename, "NoBody", g_NoBody)
                SetConfigValue(filename, "RunStart", g_Runstart)
                SetConfigValue(filename, "ShowCalendar", g_ShowCalendar)
                SetConfigValue(filename, "ShowJiaoShi", g_ShowJiaoShi)
                SetConfigValue(filename, "ShowJiShi", g_ShowJiShi)
                SetConfigValue(filename, "DefaultNtpName", g_DefaulServerName)
                SetConfigValue(filename, "DefaultNtpIP", g_DefaulServerIP)
                SetConfigValue(filename, "IsOptimal", g_IsOptimal)
                SetConfigValue(filename, "OptimalName", g_OptimalName)
                SetConfigValue(filename, "IsRunServer", g_IsRunServer)
                SetConfigValue(filename, "IsAuto", g_IsAuto)
                SetConfigValue(filename, "AutoType", g_AutoType)
                SetConfigValue(filename, "AutoHanderInteval", g_AutoHanderInteval)
                SetConfigValue(filename, "AutoByDayTimeHour", g_AutoByDayTimeHour)
                SetConfigValue(filename, "AutoByDayTimeMinute", g_AutoByDayTimeMinute)
                SetConfigValue(filename, "AutoByDayTimeSecond", g_AutoByDayTimeSecond)
                SetConfigValue(filename, "FormLeft", g_FormLeft)
                SetConfigValue(filename, "FormTop", g_FormTop)
            Else
                ' Nothing means the key is absent or the file cannot be read, and only then is the
                ' default written. Each key is read twice, once for the test and once for the
                ' value.
                If ReadConfigFile(filename, "FixedOnDesktop") Is Nothing Then
                    SetConfigValue(filename, "FixedOnDesktop", g_FixedOnDesktop)
                Else
                    g_FixedOnDesktop = ReadConfigFile(filename, "FixedOnDesktop")
                End If

                If ReadConfigFile(filename, "NoBody") Is Nothing Then
                    SetConfigValue(filename, "NoBody", g_NoBody)
                Else
                    g_NoBody = ReadConfigFile(filename, "NoBody")
                End If

                If ReadConfigFile(filename, "RunStart") Is Nothing Then
                    SetConfigValue(filename, "RunStart", g_Runstart)
                Else
                    g_Runstart = ReadConfigFile(filename, "RunStart")
                End If
                If ReadConfigFile(filename, "ShowCalendar") Is Nothing Then
                    SetConfigValue(filename, "ShowCalendar", g_ShowCalendar)
                Else
                    g_ShowCalendar = ReadConfigFile(filename, "ShowCalendar")
                End If
                If ReadConfigFile(filename, "ShowJiaoShi") Is Nothing Then
                    SetConfigValue(filename, "ShowJiaoShi", g_ShowJiaoShi)
                Else
                    g_ShowJiaoShi = ReadConfigFile(filename, "ShowJiaoShi")
                End If
                If ReadConfigFile(filename, "ShowJiShi") Is Nothing Then
                    SetConfigValue(filename, "ShowJiShi", g_ShowJiShi)
                Else
                    g_ShowJiShi = ReadConfigFile(filename, "ShowJiShi")
                End If
                If ReadConfigFile(filename, "DefaultNtpName") Is Nothing Then
                    SetConfigValue(filename, "DefaultNtpName", g_DefaulServerName)
                Else
                    g_DefaulServerName = ReadConfigFile(filename, "DefaultNtpName")
                End If
                If ReadConfigFile(filename, "DefaultNtpIP") Is Nothing Then
                    SetConfigValue(filename, "DefaultNtpIP", g_DefaulServerIP)
                Else
                    g_DefaulServerIP = ReadConfigFile(filename, "DefaultNtpIP")
                End If
                If ReadConfigFile(filename, "IsOptimal") Is Nothing Then
                    SetConfigValue(filename, "IsOptimal", g_IsOptimal)
                Else
                    g_IsOptimal = ReadConfigFile(filename, "IsOptimal")
                End If
                If ReadConfigFile(filename, "OptimalName") Is Nothing Then
                    SetConfigValue(filename, "OptimalName", g_OptimalName)
                Else
                    g_OptimalName = ReadConfigFile(filename, "OptimalName")
                End If

                If ReadConfigFile(filename, "IsRunServer") Is Nothing Then
                    SetConfigValue(filename, "IsRunServer", g_IsRunServer)
                Else
                    g_IsRunServer = ReadConfigFile(filename, "IsRunServer")
                End If
                If ReadConfigFile(filename, "FormLeft") Is Nothing Then
                    SetConfigValue(filename, "FormLeft", g_FormLeft)
                Else
                    g_FormLeft = ReadConfigFile(filename, "FormLeft")
                End If
                If ReadConfigFile(filename, "FormTop") Is Nothing Then
                    SetConfigValue(filename, "FormTop", g_FormTop)
                Else
                    g_FormTop = ReadConfigFile(filename, "FormTop")
                End If

                If ReadConfigFile(filename, "IsAuto") Is Nothing Then
                    SetConfigValue(filename, "IsAuto", g_IsAuto)
                Else
                    g_IsAuto = ReadConfigFile(filename, "IsAuto")
                End If
                ' The Auto* keys are read whether or not IsAuto is set, so SetRegKeyClosing saves
                ' them back unchanged; the automatic sync starts only when IsAuto is set.
                If ReadConfigFile(filename, "AutoType") Is Nothing Then
                    SetConfigValue(filename, "AutoType", g_AutoType)
                Else
                    g_AutoType = ReadConfigFile(filename, "AutoType")
                End If
                If ReadConfigFile(filename, "AutoHanderInteval") Is Nothing Then
                    SetConfigValue(filename, "AutoHanderInteval", g_AutoHanderInteval)
                Else
                    g_AutoHanderInteval = ReadConfigFile(filename, "AutoHanderInteval")
                End If
                If ReadConfigFile(filename, "AutoByDayTimeHour") Is Nothing Then
                    SetConfigValue(filename, "AutoByDayTimeHour", g_AutoByDayTimeHour)
                Else
                    g_AutoByDayTimeHour = ReadConfigFile(filename, "AutoByDayTimeHour")
                End If
                If ReadConfigFile(filename, "AutoByDayTimeMinute") Is Nothing Then
                    SetConfigValue(filename, "AutoByDayTimeMinute", g_AutoByDayTimeMinute)
                Else
                    g_AutoByDayTimeMinute = ReadConfigFile(filename, "AutoByDayTimeMinute")
                End If
                If ReadConfigFile(filename, "AutoByDayTimeSecond") Is Nothing Then
                    SetConfigValue(filename, "AutoByDayTimeSecond", g_AutoByDayTimeSecond)
                Else
                    g_AutoByDayTimeSecond = ReadConfigFile(filename, "AutoByDayTimeSecond")
                End If
                ' Called only after every Auto* key is read, because StartAuto picks the tick
                ' handler from g_AutoType.
                If g_IsAuto Then StartAuto()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes all 19 globals back, each call loading and saving the file again. It does nothing
    ''' when Config.xml is missing, so only InitRegKey creates the file. Booleans are stored as
    ''' "True" or "False" through the String parameter.
    ''' </summary>
    Public Sub SetRegKeyClosing()
        Dim filename As String = g_ResourcesPath + "\Config.xml"
        If System.IO.File.Exists(filename) Then
            SetConfigValue(filename, "FixedOnDesktop", g_FixedOnDesktop)
            SetConfigValue(filename, "NoBody", g_NoBody)
            SetConfigValue(filename, "RunStart", g_Runstart)
            SetConfigValue(filename, "ShowCalendar", g_ShowCalendar)
            SetConfigValue(filename, "ShowJiaoShi", g_ShowJiaoShi)
            SetConfigValue(filename, "ShowJiShi", g_ShowJiShi)
            SetConfigValue(filename, "DefaultNtpName", g_DefaulServerName)
            SetConfigValue(filename, "DefaultNtpIP", g_DefaulServerIP)
            SetConfigValue(filename, "IsOptimal", g_IsOptimal)
            SetConfigValue(filename, "OptimalName", g_OptimalName)
            SetConfigValue(filename, "IsRunServer", g_IsRunServer)

            SetConfigValue(filename, "IsAuto", g_IsAuto)
            SetConfigValue(filename, "AutoType", g_AutoType)
            SetConfigValue(filename, "AutoHanderInteval", g_AutoHanderInteval)
            SetConfigValue(filename, "AutoByDayTimeHour", g_AutoByDayTimeHour)
            SetConfigValue(filename, "AutoByDayTimeMinute", g_AutoByDayTimeMinute)
            SetConfigValue(filename, "AutoByDayTimeSecond", g_AutoByDayTimeSecond)

            SetConfigValue(filename, "FormLeft", g_FormLeft)
            SetConfigValue(filename, "FormTop", g_FormTop)

        End If
    End Sub
   
    ''' <summary>
    ''' Builds a rounded-rectangle outline clockwise from the top edge, with each corner arc in a
    ''' radius-by-radius box, so radius is the corner's diameter. The top and left edges sit one
    ''' pixel outside rect. GraphicsPath joins consecutive segments with lines, and filling or
    ''' making a Region from the path treats it as closed. For rect (0,0,100,50) and radius 10, the
    ''' top line runs from (9,-1) to (90,-1) and the first arc sits in the box (90,-1,10,10).
    ''' </summary>
    Public Function CreateRound(ByVal rect As Rectangle, ByVal radius As Integer) As Drawing2D.GraphicsPath
        Dim graphpath As New Drawing2D.GraphicsPath()

        'place lines between arcs

        graphpath.AddLine(rect.Left + radius - 1, rect.Top - 1, rect.Right - radius, rect.Top - 1)
        graphpath.AddArc(rect.Right - radius, rect.Top - 1, radius, radius, 270, 90)
        graphpath.AddLine(rect.Right, rect.Top + radius, rect.Right, rect.Bottom - radius)
        graphpath.AddArc(rect.Right - radius, rect.Bottom - radius, radius, radius, 0, 90)
        graphpath.AddLine(rect.Right - radius, rect.Bottom, rect.Left + radius, rect.Bottom)
        graphpath.AddArc(rect.Left - 1, rect.Bottom - radius, radius, radius, 90, 90)
        graphpath.AddLine(rect.Left - 1, rect.Top + radius, rect.Left - 1, rect.Bottom - radius)
        graphpath.AddArc(rect.Left - 1, rect.Top - 1, radius, radius, 180, 90)

        Return graphpath
    End Function

    ''' <summary>
    ''' Adds or removes a value named after the product under the machine-wide Run key; the added
    ''' value points at ProductName.exe in the start-up folder. CreateSubKey opens or creates the
    ''' key outside any Try, so a failure to open it, such as missing rights for LocalMachine,
    ''' reaches the caller. Failures in SetValue or DeleteValue, including deleting an absent value,
    ''' are logged instead.
    ''' </summary>
    Public Sub runStart(ByVal Started As Boolean)
        Dim Key As Microsoft.Win32.RegistryKey
        Key = Microsoft.Win32.Registry.LocalMachine
        Dim run As Microsoft.Win32.RegistryKey = Key.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        If Started = True Then
            Try

                run.SetValue(Application.ProductName, Application.StartupPath & "\" & Application.ProductName & ".exe") '设置为开机自起
                run.Close()
                Key.Close()
            Catch ex As Exception
                WriteDebugLog(ex)
            End Try
        Else
            Try
                run.DeleteValue(Application.ProductName) '取消开机自起
                run.Close()
                Key.Close()
            Catch ex As Exception
                WriteDebugLog(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Maps a fixed name to an embedded icon; any other name gives Nothing.
    ''' </summary>
    Public Function GetICONResources(ByVal ResName As String) As Drawing.Icon
        Try
            Select Case ResName
                Case "LorlaVex"
                    Return My.Resources.LorlaVex_E
                Case "LorlaVex2"
                    Return My.Resources.LorlaVex_E1
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maps lookup keys to embedded images. Some keys differ from the resource names (btn_rili
    ''' gives btm_rili, btn_jiaoshi gives btn_jiaosh), so callers must use the keys. An unknown key
    ''' gives Nothing.
    ''' </summary>
    Public Function GetImageResources(ByVal ResName As String) As Image
        Try
            Select Case ResName
                Case "btn_add"
                    Return My.Resources.btn_add
                Case "btn_jiaoshi"
                    Return My.Resources.btn_jiaosh
                Case "btn_jishi"
                    Return My.Resources.btn_jishi
                Case "btn_Calendar"
                    Return My.Resources.btn_Calendar
                Case "btn_rili"
                    Return My.Resources.btm_rili
                Case "btn_seacher"
                    Return My.Resources.btn_seacher
                Case "btn_start"
                    Return My.Resources.btn_start
                Case "btn_pause"
                    Return My.Resources.btn_pause
                Case "rerili"
                    Return My.Resources.rerili
                Case "rejiaoshi"
                    Return My.Resources.rejiaosh
                Case "rejishi"
                    Return My.Resources.rejishi
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Weekday with Monday as the first day gives 1 for Monday through 7 for Sunday. Each number
    ''' maps to a Chinese numeral, with 日 for Sunday, prefixed by 星期; a Wednesday gives 3 and so
    ''' 星期三.
    ''' </summary>
    Public Function GetWeekDesc(ByVal dt As Date) As String
        Dim strWeek As String = "一"
        Try
            Dim iWeek As Integer = Weekday(dt, FirstDayOfWeek.Monday)
            Select Case iWeek
                Case 1
                    strWeek = "一"
                Case 2
                    strWeek = "二"
                Case 3
                    strWeek = "三"
                Case 4
                    strWeek = "四"
                Case 5
                    strWeek = "五"
                Case 6
                    strWeek = "六"
                Case 7
                    strWeek = "日"
            End Select
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
        Return "星期" & strWeek
    End Function

    ''' <summary>
    ''' Attaches the tick handler for g_AutoType and detaches the other two. RemoveHandler on a
    ''' handler that is not attached does nothing. A g_AutoType outside 0-2 changes no handler but
    ''' still enables the timer.
    ''' </summary>
    Public Sub StartAuto()
        If g_Timer Is Nothing Then
            g_Timer = New Timers.Timer
        End If
        g_InitAuto = True
        Select Case g_AutoType
            Case 0
                AddHandler g_Timer.Elapsed, AddressOf timertick_Handle
                RemoveHandler g_Timer.Elapsed, AddressOf timertick_ByDay
                RemoveHandler g_Timer.Elapsed, AddressOf timertick_Auto
            Case 1
                AddHandler g_Timer.Elapsed, AddressOf timertick_ByDay
                RemoveHandler g_Timer.Elapsed, AddressOf timertick_Handle
                RemoveHandler g_Timer.Elapsed, AddressOf timertick_Auto
            Case 2
                AddHandler g_Timer.Elapsed, AddressOf timertick_Auto
                RemoveHandler g_Timer.Elapsed, AddressOf timertick_Handle
                RemoveHandler g_Timer.Elapsed, AddressOf timertick_ByDay
        End Select
        ' The timer always ticks once a second, so any longer interval or daily time has to be
        ' handled inside the attached handler. Form_Init keeps this timer for TimeTick and sets
        ' its SynchronizingObject, so Elapsed is raised on the window's thread.
        g_Timer.Interval = 1000
        g_Timer.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads every t_ntp row into g_sntpdataServer, highest id first. The name column is spelled
    ''' ntp_hostame, as in the query. Looking up ntp_ip for the ntp_IP column works because DataRow
    ''' column lookup ignores case when the name is unambiguous. With zero rows or a failed query,
    ''' the array keeps its previous contents.
    ''' </summary>
    Public Sub InitData()
        Try
            Dim strsql As String = "SELECT t_ntp.ntp_id, t_ntp.ntp_hostame,t_ntp.ntp_IP " & _
                                    "FROM t_ntp " & _
                                    "WHERE 1 = 1 order by t_ntp.ntp_id DESC;"
            Dim ds As DataSet = GetResultBySQL(strsql)
            If ds IsNot Nothing And ds.Tables IsNot Nothing Then
                If ds.Tables.Count > 0 Then
                    Dim iCount As Integer = ds.Tables(0).Rows.Count
                    If iCount > 0 Then
                        ' ReDim without Preserve discards the old entries, so the array matches
                        ' this result exactly.
                        ReDim g_sntpdataServer(iCount - 1)
                        For i = 0 To iCount - 1
                            If Not ds.Tables(0).Rows(i).Item("ntp_id").ToString = "" Then
                                ' A blank ntp_id leaves id at 0.
                                g_sntpdataServer(i).id = Convert.ToInt32(ds.Tables(0).Rows(i).Item("ntp_id"))
                            End If
                            g_sntpdataServer(i).name = ds.Tables(0).Rows(i).Item("ntp_hostame").ToString
                            g_sntpdataServer(i).IP = ds.Tables(0).Rows(i).Item("ntp_ip").ToString
                        Next

                    End If
                End If
            End If

        Catch ex As Exception
            WriteDebugLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Finds the reminders whose date equals the earliest remind_date at or after datetime, and
    ''' keeps only the first row. With reminders at 09:00 and 10:00 and datetime 09:30, the 10:00
    ''' reminder is chosen; several reminders at that same time yield just one.
    ''' </summary>
    Public Sub InitRemind(ByVal datetime As Date)
        Try
            Dim strsql As String = "SELECT t_remind.remind_id, t_remind.remind_date, t_remind.remind_desc, t_remind.remind_Mode " & _
                    "FROM(t_remind) " & _
                    "WHERE t_remind.remind_date = " & _
                    "(SELECT min(t_remind.remind_date) " & _
                    "FROM t_remind " & _
                    "where t_remind.remind_date>= '" & datetime.ToString("yyyy-MM-dd HH:mm:ss") & "') " & _
                    "ORDER BY t_remind.remind_date;"

            Dim ds As DataSet = GetResultBySQL(strsql)
            Dim msg As String = ""
            Dim ret As Integer
            ' Clears the previous reminder, so g_Remind holds none when nothing is found.
            g_Remind = Nothing
            If ds IsNot Nothing And ds.Tables IsNot Nothing Then
                If ds.Tables.Count > 0 Then
                    Dim iCount As Integer = ds.Tables(0).Rows.Count
                    If iCount > 0 Then
                        ret = Convert.ToInt32(ds.Tables(0).Rows(0).Item("remind_id"))
                        g_Remind.id = ret
                        msg = ds.Tables(0).Rows(0).Item("remind_desc").ToString
                        g_Remind.RemindContent = msg
                        g_Remind.RemindDatetime = ds.Tables(0).Rows(0).Item("remind_date").ToString
                        ' A Null remind_Mode makes CInt throw. The Catch logs it and skips the
                        ' window update, leaving g_Remind partly filled.
                        g_Remind.RemindMode = CInt(ds.Tables(0).Rows(0).Item("remind_Mode"))
                    End If
                End If
            End If
            ' ret is an Integer, so ret.ToString is never empty and only IsHandleCreated decides.
            ' When no reminder is found, msg stays "" and the displayed text is cleared, and
            ' g_Remind holds none.
            If g_MainForm.IsHandleCreated And Not ret.ToString = "" Then
                g_MainForm.pJiShi.SetRemindTxt = msg
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread through AutoJiaoShi. For each server it creates a new query
    ''' with EndJiaoShi attached, sends it, and blocks until EndJiaoShi sets OptimalEvent. _count is
    ''' raised before the send, so EndJiaoShi sees the one-based position of the server just
    ''' queried. An empty list makes no queries, so no result reaches the window; a Nothing list
    ''' throws on Length, and the exception is logged.
    ''' </summary>
    Public Sub SelectOptimalServer()
        Try
            _count = 0
            JiaoShiCount = g_sntpdataServer.Length
            For i As Integer = 0 To g_sntpdataServer.Length - 1
                NTPDataOptimal = New NTPData(False)
                AddHandler NTPDataOptimal.EndEvent, AddressOf EndJiaoShi
                _count = _count + 1
                NTPDataOptimal.HostName = g_sntpdataServer(i).IP
                NTPDataOptimal.SendNTPPacket()
                OptimalEvent.WaitOne()
            Next
            If Not tOptimalServer Is Nothing Then
                Try
                    ' Aborting the current thread raises ThreadAbortException here, and ResetAbort
                    ' cancels it so the method can finish. Aborting another thread raises the
                    ' exception on that thread instead.
                    tOptimalServer.Abort()
                Catch ex As Threading.ThreadAbortException
                    Threading.Thread.ResetAbort()
                End Try
                tOptimalServer = Nothing
            End If

        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' EndEvent of each server that SelectOptimalServer asks. After the last one, the answering
    ''' server with the smallest absolute offset becomes the best and is synced against.
    ''' </summary>
    Private Sub EndJiaoShi()
        Try
            ' The first answer of a pass starts a fresh list, so earlier passes do not count.
            If _count = 1 Or ArrHostName Is Nothing Then ArrHostName = New ArrayList
            If NTPDataOptimal.BResult Then
                Dim answer As New struc_Optimal
                answer.IP = NTPDataOptimal.HostName
                ' The index matches the server just queried only because servers are queried one
                ' at a time.
                answer.Name = g_sntpdataServer(_count - 1).name
                answer.TimeOffset = NTPDataOptimal.LocalClockOffset
                ArrHostName.Add(answer)
            End If
            If _count >= JiaoShiCount Then
                If ArrHostName.Count = 0 Then
                    ' No server answered, so the window gets a network-error text with an empty
                    ' host and offset.
                    UpdateMainForm("网络通信出错", "", "")
                Else
                    Dim best As struc_Optimal = ArrHostName(0)
                    For Each answer As struc_Optimal In ArrHostName
                        ' A strictly smaller absolute offset wins, so ties keep the earlier
                        ' server. With offsets +0.5 for A, no answer from B and -0.2 for C, the
                        ' list is A and C and C wins.
                        If Math.Abs(answer.TimeOffset) < Math.Abs(best.TimeOffset) Then best = answer
                    Next
                    g_OptimalName = best.Name
                    g_OptimalIP = best.IP
                    StartJiaoShi(g_OptimalIP)
                End If
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        Finally
            ' Set even after an exception, so the waiting loop in SelectOptimalServer always moves
            ' on.
            OptimalEvent.Set()
        End Try
    End Sub

    ''' <summary>
    ''' One sync against HostIP; its status, host and offset reach the window at its end.
    ''' </summary>
    Private Sub StartJiaoShi(ByVal HostIP As String)
        ' The lambdas below capture these locals, so the values gathered from the query's events
        ' reach UpdateMainForm when EndEvent fires. The host name goes through the module field
        ' _HostName, which every sync shares.
        Dim result As String = "", offset As String = ""
        Dim ntp As New NTPData(True)
        ntp.HostName = HostIP
        AddHandler ntp.SetResultText, Sub(value As String) result = value
        AddHandler ntp.SetHostName, Sub(value As String) _HostName = value
        AddHandler ntp.SetLocalClockOffset, Sub(value As String) offset = value
        ' All handlers are attached before SendNTPPacket, so no event raised by the query can be
        ' missed.
        AddHandler ntp.EndEvent, Sub() UpdateMainForm(result, _HostName, offset)
        ntp.SendNTPPacket()
    End Sub

    Private Sub UpdateMainForm(ByVal result As String, ByVal hostname As String, ByVal timeoffset As String)
        If g_MainForm IsNot Nothing AndAlso g_MainForm.IsHandleCreated Then
            ' Invoke runs UpdateComplete on the window's thread and blocks the caller until it
            ' returns. When the window has no handle, the result is dropped.
            g_MainForm.Invoke(New MainForm.delUpdateComplete(AddressOf g_MainForm.UpdateComplete), result, hostname, timeoffset)
        End If
    End Sub

    ''' <summary>
    ''' One automatic sync: through the best server when g_IsOptimal is set, else the default one.
    ''' </summary>
    Private Sub AutoJiaoShi()
        ' Selection runs through BeginInvoke on a thread-pool thread, so its waits on OptimalEvent
        ' do not block the timer tick that called this.
        If g_IsOptimal Then
            Dim selectOptimal As New g_delSelectOptimalServer(AddressOf SelectOptimalServer)
            selectOptimal.BeginInvoke(Nothing, Nothing)
        Else
            StartJiaoShi(g_DefaulServerIP)
        End If
    End Sub

    ''' <summary>
    ''' 手动设置校时间隔: one sync every g_AutoHanderInteval seconds.
    ''' </summary>
    Public Sub timertick_Handle(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs)
        ' With g_AutoHanderInteval at 60, the 60th tick syncs and resets the counter; a value of 1
        ' or less syncs on every tick.
        If Not g_InitAuto Then Exit Sub
        _AutoCount = _AutoCount + 1
        If _AutoCount >= g_AutoHanderInteval Then
            _AutoCount = 0
            AutoJiaoShi()
        End If
    End Sub

    ''' <summary>
    ''' 每天一次定时校时: one sync when the clock reads the chosen time of day.
    ''' </summary>
    Public Sub timertick_ByDay(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs)
        If Not g_InitAuto Then Exit Sub
        Dim now As Date = Date.Now
        ' Hour, minute and second must all match, so a sync happens only when a one-second tick
        ' falls within that exact second.
        If now.Hour = g_AutoByDayTimeHour And now.Minute = g_AutoByDayTimeMinute And now.Second = g_AutoByDayTimeSecond Then
            AutoJiaoShi()
        End If
    End Sub

    ''' <summary>
    ''' 自动设置校时间隔: the program's own interval, one sync an hour.
    ''' </summary>
    Public Sub timertick_Auto(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs)
        If Not g_InitAuto Then Exit Sub
        _AutoCount = _AutoCount + 1
        ' 3600 one-second ticks make one sync an hour.
        If _AutoCount >= 3600 Then
            _AutoCount = 0
            AutoJiaoShi()
        End If
    End Sub

    ''' <summary>
    ''' One answering server from a selection pass; TimeOffset is compared by absolute value.
    ''' </summary>
    Private Structure struc_Optimal
        Dim IP As String  'struc_Optimal结构体变量, IP 表示ip地址, Name 表示服务名称 ，TimeOffset 表示time_diff.
        Dim Name As String
        Dim TimeOffset As Double
    End Structure

    ''' <summary>
    ''' Returns True once the connection opens. It always closes the connection first, so the Open
    ''' test below is always true and every call reopens. It makes up to four open attempts and logs
    ''' each failure. It uses the Jet 4.0 OleDb provider on ntpdb.mdb in the resources folder.
    ''' </summary>
    Private Function ConnectionDB()
        Dim ret As Boolean = False
        Try
            Dim connStr As String
            connStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + g_ResourcesPath + "\ntpdb.mdb"
            If g_Connection Is Nothing Then
                g_Connection = New OleDb.OleDbConnection
            End If
            ' Close on a connection that is already closed does nothing, so this is safe on the
            ' first call.
            g_Connection.Close()

            If g_Connection.State <> ConnectionState.Open Then
                For count As Integer = 0 To 3
                    Try
                        If g_Connection.State <> ConnectionState.Connecting Then
                            ' The connection string can only be set while the connection is not
                            ' connecting.
                            g_Connection.ConnectionString = connStr
                        End If
                        g_Connection.Open()
                        ret = True
                        Exit For
                    Catch ex As Exception
                        WriteDebugLog(ex)
                    End Try
                Next
            Else
                ret = True
            End If

        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Always returns a DataSet, never Nothing; when the connection or query fails it has no
    ''' tables, which callers detect with Tables.Count.
    ''' </summary>
    Public Function GetResultBySQL(ByVal sql As String) As DataSet
        Dim ds As New DataSet()
        Try
            Dim str As String = String.Empty
            If ConnectionDB() Then
                Dim cmd As New OleDb.OleDbCommand(sql, g_Connection)
                Dim da As New OleDb.OleDbDataAdapter()
                da.SelectCommand = cmd
                da.Fill(ds)
            Else
                str = "重连数据库失败，请重启应用！"
            End If

        Catch ex As Exception
            WriteDebugLog(ex)
            Return ds
        End Try
        Return ds

    End Function

    ''' <summary>
    ''' Returns True only when the statement affects at least one row; zero rows, a failed
    ''' connection or an exception all give False.
    ''' </summary>
    Public Function ExecuteSQL(ByVal sql As String)
        Dim ret As Boolean = False
        Try
            Dim cmdTmp As New OleDb.OleDbCommand
            If ConnectionDB() Then
                cmdTmp.Connection = g_Connection
                cmdTmp.CommandType = CommandType.Text
                cmdTmp.CommandText = sql
                If cmdTmp.ExecuteNonQuery > 0 Then
                    ret = True
                End If
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
        Return ret
    End Function


    ''' <summary>
    ''' Loads the whole file on each call and returns the Value attribute of /Xml/Config with the
    ''' given ID. It returns Nothing when the file is missing or unparsable, the element is absent
    ''' or has no attributes, or, through the Catch, the element lacks a Value attribute. The key
    ''' goes into the XPath unescaped, so a key containing an apostrophe makes an invalid expression
    ''' and gives Nothing.
    ''' </summary>
    Public Function ReadConfigFile(ByVal m_FilePath As String, ByVal m_Key As String) As String

        Dim xmlDoc As New System.Xml.XmlDocument
        ' With no resolver, Load fetches no external DTDs or entities.
        xmlDoc.XmlResolver = Nothing
        Dim filePath As String = m_FilePath
        Dim strPath As String = "/Xml/Config[@ID='" & m_Key & "']"
        Dim mValue As String = ""
        '调入xml文件
        '使用异常处理机制可以有效的避免线程在从xml文件中读取关键字的相应的值的时候出错
        Try
            xmlDoc.Load(filePath)
            Dim xmlNode As System.Xml.XmlNode = xmlDoc.SelectSingleNode(strPath)
            If Not (xmlNode Is Nothing) AndAlso xmlNode.Attributes.Count > 0 Then
                mValue = xmlNode.Attributes("Value").Value
            Else
                mValue = Nothing
            End If
        Catch ex As Exception
            mValue = Nothing
            Return mValue
        Finally
            xmlDoc = Nothing ' 释放此变量
        End Try
        Return mValue
    End Function


    ''' <summary>
    ''' Updates the Value of the matching Config element, or appends a new one under /Xml, then
    ''' saves the file. A missing file or a root other than Xml throws, the Catch swallows it, and
    ''' nothing is written.
    ''' </summary>
    Public Sub SetConfigValue(ByVal m_FilePath As String, ByVal m_Key As String, ByVal m_Value As String)
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        Dim filePath As String = m_FilePath
        Dim strPath As String = "/Xml/Config[@ID='" & m_Key & "']"
        Dim strXML As String = "/Xml"
        Try
            xmlDoc.Load(filePath)
            Dim xmlNode As System.Xml.XmlNode = xmlDoc.SelectSingleNode(strPath)
            If Not (xmlNode Is Nothing) AndAlso xmlNode.NodeType = Xml.XmlNodeType.Element Then
                Dim xmlEmt As System.Xml.XmlElement = CType(xmlNode, System.Xml.XmlElement)
                xmlEmt.SetAttribute("Value", m_Value)
            Else
                xmlNode = xmlDoc.SelectSingleNode(strXML)
                Dim xmlEmtChild As System.Xml.XmlElement = xmlDoc.CreateElement("Config")
                xmlEmtChild.SetAttribute("ID", m_Key)
                xmlEmtChild.SetAttribute("Value", m_Value)
                xmlNode.AppendChild(xmlEmtChild)
            End If
            xmlDoc.Save(filePath)
            xmlNode = Nothing
            xmlDoc = Nothing ' 释放此变量资源
        Catch ex As Exception
        End Try
    End Sub

#Region "Enum"

    ''' <summary>
    ''' The values held in g_status.
    ''' </summary>
    Public Enum status
        init '初始化
        normal '正常
        fault  '同步时间失败
    End Enum

#End Region

#Region "Structures"

    ''' <summary>
    ''' One t_ntp row: id from ntp_id, name from ntp_hostame, IP from ntp_ip.
    ''' </summary>
    Public Structure str_SntpData
        Public id As Integer  'str_SntpData结构体变量, id 表示id, name 表示ntp服务器名称 ，IP 表示IP地址列表
        Public name As String
        Public IP As String
    End Structure

    ''' <summary>
    ''' id is a String, although InitRemind fills it from an Integer.
    ''' </summary>
    Public Structure str_Remind
        Public id As String
        Public RemindDatetime As String
        Public RemindContent As String
        Public RemindMode As Integer
    End Structure
#End Region

    ''' <summary>
    ''' Matches SelectOptimalServer's signature so AutoJiaoShi can start it asynchronously with
    ''' BeginInvoke.
    ''' </summary>
    Public Delegate Sub g_delSelectOptimalServer()
End Module
