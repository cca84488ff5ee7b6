''' <summary>
''' Checks the lunar calendar three ways: by picking days in the main window's MonthCalendar and
''' reading the labels it fills, through ChineseCalendarInfo's year, month and day names, and
''' through CNDate's festival or solar-term name for a date.
''' </summary>
Public Class LunarTests
    Public Sub New()
        Launch()
    End Sub

    ''' <summary>
    ''' The day is set and a left click raised on DayPic by reflection, both on the window's thread,
    ''' so the labels update as after a user's click.
    ''' </summary>
    Private Sub Pick(ByVal day As Date)
        Dim calendar As Controls.MonthCalendar = g_MainForm.MonthCalendar
        Dim dayPic As Control = Find(calendar, "DayPic")
        Ui(Sub()
               calendar.SetCurrentDay = day
               dayPic.GetType.GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(dayPic, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
           End Sub)
    End Sub

    <Fact>
    Public Sub PickingADayInTheCalendarShowsItsLunarDate()
        Try
            Pick(#2/17/2026#)
            Assert.Equal("丙午马年", TextOf(g_MainForm, "lblLunarYear"))
            Assert.Equal("正月初一", TextOf(g_MainForm, "lblLunarMonth"))
            Assert.Equal("春节", TextOf(g_MainForm, "lblJieQi"))
            Pick(#12/16/2026#)
            ' The label gives 冬月 where LunarMonthText gives 十一 for the same date below.
            Assert.Equal("冬月初八", TextOf(g_MainForm, "lblLunarMonth"))
            Assert.Equal("", TextOf(g_MainForm, "lblJieQi"))
        Finally
            ' Today is picked again so later tests see the calendar as it started.
            Pick(Date.Today)
        End Try
    End Sub

    <Fact>
    Public Sub LeapAndLastMonthsAndDayNames()
        Dim leap As New ChineseCalendarInfo(#8/1/2025#)
        Assert.Equal({"乙巳", "蛇", "闰六", "初八"}, {leap.LunarYearSexagenary, leap.LunarYearAnimal, leap.LunarMonthText, leap.LunarDayText})
        Dim lastMonth As New ChineseCalendarInfo(#2/5/2027#)
        Assert.Equal({"十二", "廿九"}, {lastMonth.LunarMonthText, lastMonth.LunarDayText})
        Dim eleventh As New ChineseCalendarInfo(#12/16/2026#)
        Assert.Equal({"十一", "初八"}, {eleventh.LunarMonthText, eleventh.LunarDayText})
        Dim fifth As New ChineseCalendarInfo(#6/19/2026#)
        Assert.Equal({"五", "初五"}, {fifth.LunarMonthText, fifth.LunarDayText})
    End Sub

    <Fact>
    Public Sub FestivalsSolarTermsAndPlainDays()
        Assert.Equal("春节", New CNDate(#2/17/2026#).GetLunarHolDay())
        Assert.Equal("端午", New CNDate(#6/19/2026#).GetLunarHolDay())
        ' 除夕 falls on 十二月廿九 here, as the test above shows for this date, so the eve is not tied to
        ' day thirty.
        Assert.Equal("除夕", New CNDate(#2/5/2027#).GetLunarHolDay())
        Assert.Equal("冬至", New CNDate(#12/22/2026#).GetLunarHolDay())
        Assert.Equal("立春", New CNDate(#2/3/2025#).GetLunarHolDay())
        Assert.Equal("芒种", New CNDate(#6/5/2026#).GetLunarHolDay())
        ' A solar term shows only on its own day: the day after 芒种 gives an empty string.
        Assert.Equal("", New CNDate(#6/6/2026#).GetLunarHolDay())
        Assert.Equal("处暑", New CNDate(#8/22/2024#).GetLunarHolDay())
        Assert.Equal("", New CNDate(#8/1/2025#).GetLunarHolDay())
        Assert.Equal("", New CNDate(#12/16/2026#).GetLunarHolDay())
    End Sub
End Class
