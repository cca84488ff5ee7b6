''' <summary>
''' Entry point: it enables visual styles, reads the Windows product name and the current user's
''' applied DPI from the registry, and refuses to start a second copy. CheckApplicationIsRun
''' enumerates Win32_Process through WMI and counts processes whose upper-cased description appears
''' within the upper-cased exe name. A count above one means another instance exists besides this
''' one, and any error jumps to L0 and returns False. Otherwise it creates g_MainForm once, shows it
''' and runs a message loop with no main form, so closing the window alone does not end
''' Application.Run.
''' </summary>
Module Start
    <STAThread>
    Public Sub main()
        Try
            Application.EnableVisualStyles()
            Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Microsoft\\Windows NT\\CurrentVersion")
            OSNum = rk.GetValue("ProductName").ToString
            MyDPI = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop\WindowMetrics").GetValue("AppliedDPI") '个性化的界面 2015-7-26
            If CheckApplicationIsRun("LorlaVex.exe") Then
                MsgBox("进程中已存在本程序运行实例,请注销后重新运行。", , "提示:")
            Else
                If OSNum.Contains("XP") And MyDPI >= 144 Then
                    If g_MainForm Is Nothing Then
                        g_MainForm = New MainForm
                    End If
                    g_MainForm.Show()
                Else
                    If g_MainForm Is Nothing Then
                        g_MainForm = New MainForm
                    End If
                    g_MainForm.Show()
                End If

                Application.Run()
            End If
        Catch ex As Exception
            WriteDebugLog(ex)
        End Try
    End Sub
    Public Function CheckApplicationIsRun(ByVal szExeFileName As String) As Boolean

        On Error GoTo L0

        CheckApplicationIsRun = False

        Dim ObjWMI As Object
        Dim ObjProcess As Object
        Dim Processes As Object
        Dim i As Integer
        Dim ExeFileName As String

        'Comments:WMI分析方法;该方法可以查找安装在非系统盘的Explorer.exe进程
        ObjWMI = GetObject("WinMgmts:")
        Processes = ObjWMI.InstancesOf("Win32_Process")
        i = 0
        For Each ObjProcess In Processes
            ExeFileName = UCase(szExeFileName)
            If InStr(ExeFileName, UCase(ObjProcess.Description)) Then
                i = i + 1
                If i > 1 Then
                    CheckApplicationIsRun = True
                    If Processes IsNot Nothing Then Processes = Nothing
                    If ObjWMI IsNot Nothing Then ObjWMI = Nothing
                    Exit Function
                End If
            End If
        Next ObjProcess

        If Processes IsNot Nothing Then Processes = Nothing
        If ObjWMI IsNot Nothing Then ObjWMI = Nothing
        Exit Function
L0:
        If Processes IsNot Nothing Then Processes = Nothing
        If ObjWMI IsNot Nothing Then ObjWMI = Nothing
    End Function

End Module
