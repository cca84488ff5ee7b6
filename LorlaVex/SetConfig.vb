' Shows and applies the program's settings: pinning the main window to the desktop, the NoBody
' option, starting with the system, the NTP server list and default server, a local SNTP server,
' and automatic time correction. The constructor and the Load handler copy shared globals into the
' controls. The change handlers mostly set private dirty flags, though some write globals right
' away. The OK handler uses those flags to push only the changed groups to the main form, the
' shared timer, the SNTP server and Config.xml, and then closes the form. Edits to the server list
' and the choice of default server are saved immediately.
Imports System.IO
Imports System.Text.RegularExpressions

Public Class SetConfig
    ''' <summary>
    ''' Dirty flags set by the change handlers and read by btnOK_Click. Each one guards a group of
    ''' work there, so unchanged settings are not applied again.
    ''' </summary>
    Dim _ChangeNoBody As Boolean = False
    ''' <summary>
    ''' Unlike the other flags, this mirrors the checkbox state instead of marking a change.
    ''' </summary>
    Dim _FixOnDesktop As Boolean = False
    Dim _ChangeRunStart As Boolean = False
    Dim _AutoUpdateTime As Boolean = False
    Dim _StartSecondServer As Boolean = False
    Dim _Optimal As Boolean = False
    Public Sub New()

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If MyDPI > 96 And MyDPI < 144 Then
            Dim sScale As Decimal = Math.Round(((MyDPI - 96) * 0.0104166 + 1), 2)
            ' SetFontSize covers only the form's direct children, so TabPage4 gets the recursive
            ' version to shrink its nested controls too. rbHander is divided once more on its own.
            SetFontSize(Me, sScale)
            SetFontSizeSub(Me.TabPage4, sScale)
            rbHander.Font = New System.Drawing.Font(rbHander.Font.FontFamily, rbHander.Font.Size / (Convert.ToSingle(sScale)))
        Else
            ' On XP the same scaling runs whatever the DPI. At 96 DPI the scale is 1 and fonts
            ' stay as they are; at 144 it rounds to 1.5.
            If Not OSNum.Contains("XP") Then
            Else
                Dim sScale As Decimal = Math.Round(((MyDPI - 96) * 0.0104166 + 1), 2)
                SetFontSize(Me, sScale)
                SetFontSizeSub(Me.TabPage4, sScale)
                rbHander.Font = New System.Drawing.Font(rbHander.Font.FontFamily, rbHander.Font.Size / (Convert.ToSingle(sScale)))
            End If
        End If

        ' Setting these checkboxes here can raise their CheckedChanged handlers, which set
        ' _ChangeRunStart and _ChangeNoBody or call SaveLoc. The Load handler clears the change
        ' flags afterwards.
        cbFixOnDesktop.Checked = g_FixedOnDesktop
        cbNoBody.Checked = g_NoBody
        cbRunStart.Checked = g_Runstart
        ' The time inputs start disabled; Load enables only the group that belongs to the saved
        ' mode.
        Me.txtHour.Enabled = False
        Me.txtMinute.Enabled = False
        Me.txtSecond.Enabled = False
        Me.cbHour.Enabled = False
        Me.cbMinute.Enabled = False
        Me.cbSecond.Enabled = False
    End Sub
    Private Sub SetConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim sdsCount As Integer, j As Integer, ii As Integer, iStr As String
            ' If the server array is Nothing, Length throws and the Catch logs it, leaving the
            ' rest of the form unfilled.
            sdsCount = g_sntpdataServer.Length
            Me.lblNtpName.Text = g_DefaulServerName
            Me.lblNtpIP.Text = g_DefaulServerIP
            If sdsCount > 0 Then
                ListBox.Items.Clear()
                ' The list shows the array in reverse. With three servers, row 0 holds index 2 and
                ' row 2 holds index 0, which is why SelectedIndex uses j and not ii.
                For j = 0 To sdsCount - 1 Step 1
                    ii = sdsCount - 1 - j
                    ' Each row is the name and the IP with inner spaces removed and one space
                    ' between them. btnDel_Click and btnSelected_Click split on that space and
                    ' accept a row only if it has exactly two parts.
                    iStr = g_sntpdataServer(ii).name.Replace(" ", "") & " " & g_sntpdataServer(ii).IP.Trim(" ").Replace(" ", "")
                    ListBox.Items.Add(iStr)
                    ' The default is matched against the stored, unstripped values, even though
                    ' the row text is stripped.
                    If g_sntpdataServer(sdsCount - 1 - j).name = g_DefaulServerName And g_sntpdataServer(sdsCount - 1 - j).IP = g_DefaulServerIP Then
                        ListBox.SelectedIndex = j
                    End If
                Next
            End If
            ' Detaching the handlers while the saved values are loaded keeps _Optimal and
            ' _StartSecondServer false, so OK acts on them only after the user clicks.
            RemoveHandler cbSelectOptimal.CheckedChanged, AddressOf cbSelectOptimal_CheckedChanged
            cbSelectOptimal.Checked = g_IsOptimal
            AddHandler cbSelectOptimal.CheckedChanged, AddressOf cbSelectOptimal_CheckedChanged
            RemoveHandler cbSetServer.CheckedChanged, AddressOf cbSetServer_CheckedChanged
            cbSetServer.Checked = g_IsRunServer
            AddHandler cbSetServer.CheckedChanged, AddressOf cbSetServer_CheckedChanged
            ' Unlike the two checkboxes above, this assignment can run cbAuto_CheckedChanged,
            ' which enables the mode controls; the _AutoUpdateTime it sets is cleared at the end
            ' of Load.
            Me.cbAuto.Checked = g_IsAuto

            If g_IsAuto Then
                ' g_AutoType 0 is a fixed interval, 1 is a daily time and 2 is the radio with no
                ' inputs. Checking a radio also runs its handler, which writes g_AutoType back.
                Select Case g_AutoType
                    Case 0
                        rbAutomatic.Checked = False
                        rbEveryDay.Checked = False
                        rbHander.Checked = True
                        Dim hour As Integer, minute As Integer, second As Integer
                        ' The interval in seconds is split for the text boxes: 3725 gives 1 hour,
                        ' (3725-3600)\60 = 1 minute, and 5 seconds.
                        hour = (g_AutoHanderInteval \ 3600)
                        minute = (g_AutoHanderInteval - (hour * 3600)) \ 60
                        second = g_AutoHanderInteval - hour * 3600 - minute * 60
                        Me.txtHour.Text = hour
                        Me.txtMinute.Text = minute
                        Me.txtSecond.Text = second
                        Me.txtHour.Enabled = True
                        Me.txtMinute.Enabled = True
                        Me.txtSecond.Enabled = True
                    Case 1
                        rbAutomatic.Checked = False
                        rbEveryDay.Checked = True
                        rbHander.Checked = False
                        Me.cbHour.Value = g_AutoByDayTimeHour
                        Me.cbMinute.Value = g_AutoByDayTimeMinute
                        Me.cbSecond.Value = g_AutoByDayTimeSecond
                        Me.cbHour.Enabled = True
                        Me.cbMinute.Enabled = True
                        Me.cbSecond.Enabled = True
                    Case 2
                        rbAutomatic.Checked = True
                        rbEveryDay.Checked = False
                        rbHander.Checked = False

                End Select
            Else
                ' With automatic correction off, no mode is shown as chosen.
                rbAutomatic.Checked = False
                rbEveryDay.Checked = False
                rbHander.Checked = False
            End If
            ' The setup above can raise change handlers, so clearing the flags here means OK
            ' applies only what the user changes afterwards.
            _ChangeNoBody = False
            _ChangeRunStart = False
            _AutoUpdateTime = False
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
        
    End Sub
    ''' <summary>
    ''' Divides the font of each direct child of c by s; a control whose font cannot be replaced is
    ''' skipped silently.
    ''' </summary>
    Private Sub SetFontSize(ByVal c As Control, ByVal s As Decimal)

        For Each ctr As Control In c.Controls
            Try
                ctr.Font = New System.Drawing.Font(ctr.Font.FontFamily, ctr.Font.Size / (Convert.ToSingle(s)))
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Does the same division as SetFontSize but recurses into each child, so nested controls are
    ''' scaled too.
    ''' </summary>
    Private Sub SetFontSizeSub(ByVal c As Control, ByVal s As Decimal)

        For Each ctr As Control In c.Controls
            Try
                ctr.Font = New System.Drawing.Font(ctr.Font.FontFamily, ctr.Font.Size / (Convert.ToSingle(s)))

            Catch ex As Exception

            End Try
            SetFontSizeSub(ctr, s)
        Next

    End Sub
    ''' <summary>
    ''' The two globals are written on every OK, but the main form is updated only when it exists
    ''' and has a window handle.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            g_FixedOnDesktop = cbFixOnDesktop.Checked
            g_NoBody = cbNoBody.Checked
            If g_MainForm Is Nothing Then
            Else
                If g_MainForm.IsHandleCreated Then
                    ' Because _FixOnDesktop holds the checkbox state, fix or unfix is applied on
                    ' every OK, not only after a change.
                    If _FixOnDesktop Then
                        g_MainForm.SetFixDesktop()
                    Else
                        g_MainForm.SetNotFixDesktop()
                    End If
                    If _ChangeNoBody Then
                        g_MainForm.SetNoBody(g_NoBody)
                    End If
                End If
            End If
            ' g_Runstart was already set by the checkbox handler; here it is only applied.
            If _ChangeRunStart Then
                runStart(g_Runstart)
            End If
            ' Any change to the auto-correction controls rebuilds the timer setup.
            If _AutoUpdateTime Then

                ' A refused interval below clears g_IsAuto, so each OK takes it from the checkbox.
                g_IsAuto = cbAuto.Checked
                If g_IsAuto Then
                    ' Hours, minutes and seconds must each be one or more digits. An empty box or
                    ' a sign fails, the form stays open, and the later steps of OK are skipped.
                    Dim reg As Regex = New Regex("^[0-9]+$")
                    If g_AutoType = 0 Then
                        Dim noerr As Boolean = (reg.IsMatch(Me.txtHour.Text) And reg.IsMatch(Me.txtMinute.Text) And reg.IsMatch(Me.txtSecond.Text))
                        If Not noerr Then
                            MsgBox("校时间隔只能输入数字！", , g_Title)
                            g_IsAuto = False
                            Return
                        End If
                    End If

                    If g_Timer Is Nothing Then
                        g_Timer = New System.Timers.Timer
                    End If
                    ' AddHandler attaches again on every OK, so the attached copy comes off first.
                    RemoveHandler g_Timer.Elapsed, AddressOf timertick_Handle
                    RemoveHandler g_Timer.Elapsed, AddressOf timertick_ByDay
                    RemoveHandler g_Timer.Elapsed, AddressOf timertick_Auto

                    ' After the three removals above, each case attaches exactly one tick handler,
                    ' the one matching g_AutoType.
                    Select Case g_AutoType
                        Case 0

                            ' For example, 0, 1 and 30 give 90 seconds and pass, while 0, 0 and 59
                            ' give 59 and are refused.
                            g_AutoHanderInteval = CDbl(Me.txtHour.Text) * 60 * 60 + CDbl(Me.txtMinute.Text) * 60 + CDbl(Me.txtSecond.Text)
                            If g_AutoHanderInteval < 60 Then
                                MsgBox("校时间隔不能小于1分钟", , g_Title)
                                g_IsAuto = False
                                Return
                            End If

                            AddHandler g_Timer.Elapsed, AddressOf timertick_Handle
                            RemoveHandler g_Timer.Elapsed, AddressOf timertick_ByDay
                            RemoveHandler g_Timer.Elapsed, AddressOf timertick_Auto

                        Case 1
                            g_AutoByDayTimeHour = Me.cbHour.Value
                            g_AutoByDayTimeMinute = Me.cbMinute.Value
                            g_AutoByDayTimeSecond = Me.cbSecond.Value

                            AddHandler g_Timer.Elapsed, AddressOf timertick_ByDay
                            RemoveHandler g_Timer.Elapsed, AddressOf timertick_Handle
                            RemoveHandler g_Timer.Elapsed, AddressOf timertick_Auto
                        Case 2
                            AddHandler g_Timer.Elapsed, AddressOf timertick_Auto
                            RemoveHandler g_Timer.Elapsed, AddressOf timertick_Handle
                            RemoveHandler g_Timer.Elapsed, AddressOf timertick_ByDay
                    End Select
                    g_InitAuto = True
                    ' The timer runs at one-second ticks whatever the mode, so the mode is held
                    ' only by which handler is attached.
                    g_Timer.Interval = 1000
                    g_Timer.Enabled = True
                Else
                    ' Turning automatic correction off detaches only the handler of the current
                    ' g_AutoType; the timer itself is not stopped.
                    g_InitAuto = False
                    If g_Timer Is Nothing Then
                    Else
                        Select Case g_AutoType
                            Case 0
                                RemoveHandler g_Timer.Elapsed, AddressOf timertick_Handle

                            Case 1
                                RemoveHandler g_Timer.Elapsed, AddressOf timertick_ByDay

                            Case 2
                                RemoveHandler g_Timer.Elapsed, AddressOf timertick_Auto
                        End Select
                    End If
                End If
                If g_MainForm.IsHandleCreated Then
                    ' The main form's manual correction button is enabled only while automatic
                    ' correction is off.
                    g_MainForm.pJiaoShi.SetBtnEnable = Not g_IsAuto
                End If
            End If

            If _StartSecondServer Then
                StartSecondServer()
            End If

            If _Optimal Then
                ' CheckState converts to True for Checked and also for Indeterminate, and to False
                ' for Unchecked.
                g_IsOptimal = cbSelectOptimal.CheckState
            End If

            ' SetRegKeyClosing runs only when OK gets this far; an early Return after a refused
            ' interval skips it and the close.
            SetRegKeyClosing()
            Me.Close()
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Records the checkbox state for OK and saves the main form's position at once, on every
    ''' toggle, including one the constructor can cause.
    ''' </summary>
    Private Sub cbFixOnDesktop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFixOnDesktop.CheckedChanged
        If cbFixOnDesktop.Checked Then
            _FixOnDesktop = True
        Else
            _FixOnDesktop = False
        End If
        g_MainForm.SaveLoc()
    End Sub

    Private Sub cbNoBody_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbNoBody.CheckedChanged
        _ChangeNoBody = True
    End Sub

    ''' <summary>
    ''' Closing does not undo everything. g_Runstart, g_IsAuto and g_AutoType are set by their
    ''' handlers as the user clicks, and list edits, the default server and SaveLoc have already
    ''' been written.
    ''' </summary>
    Private Sub btnCancle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancle.Click
        Me.Close()
    End Sub

    Private Sub cbRunStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRunStart.CheckedChanged
        g_Runstart = cbRunStart.Checked
        _ChangeRunStart = True
    End Sub

    Private Sub cbSetServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSetServer.CheckedChanged
        _StartSecondServer = True
    End Sub

    ''' <summary>
    ''' Called from OK only after the user toggled cbSetServer.
    ''' </summary>
    Private Sub StartSecondServer()
        Try
            Dim ischange As Boolean = False
            If cbSetServer.Checked Then
                If Not g_IsRunServer Then
                    g_IsRunServer = True
                    ischange = True
                End If
            Else
                g_IsRunServer = False
            End If
            ' The server is started only when it goes from off to on, and unchecking closes any
            ' existing server and drops it. Checked and already running, it keeps running.
            If ischange Then
                If g_ServerStart Is Nothing Then
                    g_ServerStart = New SntpServer
                End If
                g_ServerStart.start()
            ElseIf Not cbSetServer.Checked Then
                If g_ServerStart Is Nothing Then
                Else
                    g_ServerStart.CloseServerCommunication()
                    g_ServerStart = Nothing
                End If
            End If
            ' The setting goes to Config.xml under g_ResourcesPath, which is created empty, with
            ' the /Xml root that SetConfigValue needs, if missing.
            Dim f As String = g_ResourcesPath & "\Config.xml"
            If Not File.Exists(f) Then
                File.WriteAllText(f, "<Xml></Xml>")
            End If
            ' The value is written whether or not the server state changed.
            SetConfigValue(f, "IsRunServer", g_IsRunServer)
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    Private Sub cbSelectOptimal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelectOptimal.CheckedChanged
        _Optimal = True
    End Sub

    ''' <summary>
    ''' Spaces are removed from both fields. Empty input is refused, and so is an exact name-and-IP
    ''' match in the in-memory array; otherwise the row is inserted into t_ntp.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim result As Boolean
            Dim nname As String
            Dim ip As String
            nname = Me.txtName.Text.Replace(" ", "")
            ip = Me.txtIP.Text.Replace(" ", "")
            If nname = "" Or ip = "" Then
                MsgBox("请输入NTP服务名和IP地址", , g_Title)
                Return
            End If

            If Not g_sntpdataServer Is Nothing Then
                For i As Integer = 0 To g_sntpdataServer.Length - 1 Step 1
                    If nname = g_sntpdataServer(i).name And ip = g_sntpdataServer(i).IP Then
                        MsgBox("此服务名和IP地址已存在", , g_Title)
                        Return
                    End If
                Next
            End If
            ' Single quotes are doubled so they stay inside the SQL string literals.
            Dim sqlitem As String = "insert into t_ntp(ntp_hostame,ntp_ip)values('" & nname.Replace("'", "''") & "','" & ip.Replace("'", "''") & "');"
            result = ExecuteSQL(sqlitem)
            If result Then
                ' The new row is appended at the bottom, while Load lists servers in reverse array
                ' order.
                Dim iStr As String = nname & " " & ip
                ListBox.Items.Add(iStr)
                InitData()
            Else
                MsgBox("添加失败", , g_Title)
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With nothing selected, SelectedItem is Nothing, ToString throws, and the Catch only logs it.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Try
            Dim i As Integer = 0
            Dim ntpstr As String
            ntpstr = Me.ListBox.SelectedItem.ToString
            Dim arr As String() = ntpstr.Split(" ")
            If arr.Length = 2 Then
                ' The server in use cannot be deleted; the row is compared with the default as
                ' stripped text.
                If arr(0) = g_DefaulServerName And arr(1) = g_DefaulServerIP Then
                    MsgBox("该服务器正在使用中", , g_Title)
                Else
                    Dim sqlitem As String = "delete from t_ntp where ntp_hostame = '" & arr(0).Replace("'", "''") & "' and ntp_ip = '" & arr(1).Replace("'", "''") & "';"
                    If Not ExecuteSQL(sqlitem) Then
                        MsgBox("数据删除失败", , g_Title)
                    Else
                        ' The list row is removed only after the database delete reports success.
                        Me.ListBox.Items.RemoveAt(Me.ListBox.SelectedIndex)
                        InitData()
                    End If
                End If
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the selected row the default server at once and saves it to Config.xml. OK is not
    ''' needed, and Cancel does not revert it.
    ''' </summary>
    Private Sub btnSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelected.Click
        Try
            Dim i As Integer = 0
            Dim ntpstr As String
            ntpstr = Me.ListBox.SelectedItem.ToString
            Dim arr As String() = ntpstr.Split(" ")
            If arr.Length = 2 Then
                Dim ntpName As String = arr(0)
                Dim ntpIP As String = arr(1)
                Me.lblNtpName.Text = ntpName
                Me.lblNtpIP.Text = ntpIP
                g_DefaulServerName = ntpName
                g_DefaulServerIP = ntpIP
                
                Dim f As String = g_ResourcesPath & "\Config.xml"
                If Not File.Exists(f) Then
                    File.WriteAllText(f, "<Xml></Xml>")
                End If
                SetConfigValue(f, "DefaultNtpName", g_DefaulServerName)
                SetConfigValue(f, "DefaultNtpIP", g_DefaulServerIP)


            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub

    Private Sub cbAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAuto.CheckedChanged
        Try
            ' Writes g_IsAuto immediately, with CheckState converted to a Boolean. The interval
            ' boxes are enabled only when auto is on and rbHander is checked; the day-time pickers
            ' only when auto is on and rbEveryDay is checked.
            g_IsAuto = cbAuto.CheckState
            rbEveryDay.Enabled = g_IsAuto
            rbHander.Enabled = g_IsAuto
            rbAutomatic.Enabled = g_IsAuto
            lblHour.Enabled = g_IsAuto
            lblMinute.Enabled = g_IsAuto
            lblSecond.Enabled = g_IsAuto
            Dim sh As Boolean = rbHander.Checked
            Dim sf As Boolean = rbEveryDay.Checked
            Me.txtHour.Enabled = g_IsAuto And sh
            Me.txtMinute.Enabled = g_IsAuto And sh
            Me.txtSecond.Enabled = g_IsAuto And sh
            Me.cbHour.Enabled = g_IsAuto And sf
            Me.cbMinute.Enabled = g_IsAuto And sf
            Me.cbSecond.Enabled = g_IsAuto And sf


            _AutoUpdateTime = True

        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
        
    End Sub

    ''' <summary>
    ''' Each radio handler runs both when its button is checked and when it is unchecked, and both
    ''' times it writes its own g_AutoType. The value left is therefore that of the last handler to
    ''' run.
    ''' </summary>
    Private Sub rbHander_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbHander.CheckedChanged

        If rbHander.Checked Then
            Me.txtHour.Enabled = True
            Me.txtMinute.Enabled = True
            Me.txtSecond.Enabled = True
        Else
            Me.txtHour.Enabled = False
            Me.txtMinute.Enabled = False
            Me.txtSecond.Enabled = False
        End If
        _AutoUpdateTime = True
        g_AutoType = 0

    End Sub

    Private Sub rbEveryDay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEveryDay.CheckedChanged
        If rbEveryDay.Checked Then
            Me.cbHour.Enabled = True
            Me.cbMinute.Enabled = True
            Me.cbSecond.Enabled = True
        Else
            Me.cbHour.Enabled = False
            Me.cbMinute.Enabled = False
            Me.cbSecond.Enabled = False
        End If
        _AutoUpdateTime = True
        g_AutoType = 1

    End Sub

    Private Sub rbAutomatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAutomatic.CheckedChanged
        ' This mode has no inputs to enable or disable.
        g_AutoType = 2
        _AutoUpdateTime = True
    End Sub

    ''' <summary>
    ''' One handler serves all three day-time pickers; it only marks the auto settings for OK.
    ''' </summary>
    Private Sub cbHour_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSecond.ValueChanged, cbMinute.ValueChanged, cbHour.ValueChanged
        _AutoUpdateTime = True
    End Sub

    ''' <summary>
    ''' The interval boxes are validated and converted only in btnOK_Click.
    ''' </summary>
    Private Sub txtHour_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHour.TextChanged, txtMinute.TextChanged, txtSecond.TextChanged
        _AutoUpdateTime = True
    End Sub
End Class
