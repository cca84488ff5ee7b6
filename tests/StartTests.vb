''' <summary>
''' These tests check what the main window shows right after Launch, the default settings written on
''' first start, the day labels changing over at midnight, and the check that refuses a second
''' running instance.
''' </summary>
Public Class StartTests
    Public Sub New()
        Launch()
    End Sub

    <Fact>
    Public Sub StartOpensTheWindowWithTheTimeAndDateAndWritesTheDefaultConfig()
        Dim now As Date = Date.Now
        Dim shown As Date = Date.Parse(TextOf(g_MainForm, "lblTime"))
        ' A 3 s tolerance covers the time between the label's last update and this read.
        Assert.InRange((shown - now).TotalSeconds, -3, 3)
        Assert.Equal(now.ToString("yyyy年MM月"), TextOf(g_MainForm, "lblYearMonth"))
        Assert.Equal(now.Day.ToString, TextOf(g_MainForm, "lblDay"))
        Assert.Equal(GetWeekDesc(now), TextOf(g_MainForm, "lblWeek"))
        Assert.Contains("<Config ID=""DefaultNtpIP"" Value=""time.nist.gov"" />", FirstConfig)
        Assert.Contains("<Config ID=""AutoHanderInteval"" Value=""3600"" />", FirstConfig)
        Assert.Contains("<Config ID=""ShowCalendar"" Value=""False"" />", FirstConfig)
    End Sub

    <Fact>
    Public Sub DateLabelsTurnOnTheFirstTickOfANewDay()
        Ui(Sub()
               ' Moving _time back a day makes the next tick see a new day and rewrite the date
               ' labels.
               SetMember(g_MainForm, "_IsJiaoShi", False)
               SetMember(g_MainForm, "_time", Date.Now.AddDays(-1))
               ' "0" never equals a real day, so the wait passes only once the labels have been
               ' rewritten.
               g_MainForm.lblDay.Text = "0"
           End Sub)
        WaitFor(Function() TextOf(g_MainForm, "lblDay") = Date.Now.Day.ToString, 3)
    End Sub

    <Fact>
    Public Sub SecondLorlaVexIsRefused()
        Dim exe As String = Folder & "/LorlaVex.exe"
        ' Copying /bin/sleep under the program's executable name creates processes with that name
        ' without starting the real program.
        IO.File.Copy("/bin/sleep", exe, True)
        Dim first As Process = Process.Start(exe, "30")
        Dim second As Process = Nothing
        Try
            Threading.Thread.Sleep(200)
            ' One process with the name is not refused; only a second makes the check return True.
            Assert.False(CheckApplicationIsRun("LorlaVex.exe"))
            second = Process.Start(exe, "30")
            Threading.Thread.Sleep(200)
            Assert.True(CheckApplicationIsRun("LorlaVex.exe"))
        Finally
            first.Kill()
            If second IsNot Nothing Then second.Kill()
        End Try
    End Sub
End Class
