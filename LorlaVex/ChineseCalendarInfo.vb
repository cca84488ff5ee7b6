''' <summary>
''' The lunar year, month and day of a Gregorian date as Chinese text.
''' </summary>
Public Class ChineseCalendarInfo
    Private Shared ReadOnly Calendar As New Globalization.ChineseLunisolarCalendar
    Private Const Stems As String = "甲乙丙丁戊己庚辛壬癸"
    Private Const Branches As String = "子丑寅卯辰巳午未申酉戌亥"
    Private Const Animals As String = "鼠牛虎兔龙蛇马羊猴鸡狗猪"
    Private Shared ReadOnly Numerals As String() = {"", "一", "二", "三", "四", "五", "六", "七", "八", "九", "十"}

    Public ReadOnly LunarYearSexagenary As String
    Public ReadOnly LunarYearAnimal As String
    Public ReadOnly LunarMonthText As String
    Public ReadOnly LunarDayText As String
    ''' <summary>
    ''' The month's number 1 to 12, the same for a leap month and the month it follows.
    ''' </summary>
    Friend ReadOnly LunarMonth As Integer
    Friend ReadOnly LunarDay As Integer
    Friend ReadOnly IsLeapMonth As Boolean

    Public Sub New(ByVal dt As Date)
        Dim sexagenary As Integer = Calendar.GetSexagenaryYear(dt)
        LunarYearSexagenary = Stems(Calendar.GetCelestialStem(sexagenary) - 1) & Branches(Calendar.GetTerrestrialBranch(sexagenary) - 1)
        LunarYearAnimal = Animals(Calendar.GetTerrestrialBranch(sexagenary) - 1)

        ' GetMonth counts a leap month as a month of its own: with a leap sixth month, index 7 is
        ' 闰六 and index 8 is the seventh month.
        Dim month As Integer = Calendar.GetMonth(dt)
        Dim leapMonth As Integer = Calendar.GetLeapMonth(Calendar.GetYear(dt))
        IsLeapMonth = (month = leapMonth)
        LunarMonth = If(leapMonth > 0 And month >= leapMonth, month - 1, month)
        LunarDay = Calendar.GetDayOfMonth(dt)

        LunarMonthText = If(IsLeapMonth, "闰", "") & If(LunarMonth = 1, "正", If(LunarMonth <= 10, Numerals(LunarMonth), "十" & Numerals(LunarMonth - 10)))
        If LunarDay <= 10 Then
            LunarDayText = "初" & Numerals(LunarDay)
        ElseIf LunarDay < 20 Then
            LunarDayText = "十" & Numerals(LunarDay - 10)
        ElseIf LunarDay = 20 Then
            LunarDayText = "二十"
        ElseIf LunarDay < 30 Then
            LunarDayText = "廿" & Numerals(LunarDay - 20)
        Else
            LunarDayText = "三十"
        End If
    End Sub
End Class
