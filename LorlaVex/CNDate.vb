''' <summary>
''' The lunar festival or the solar term that falls on a date.
''' </summary>
Public Class CNDate
    Private ReadOnly _date As Date

    Private Shared ReadOnly TermNames As String() = {"小寒", "大寒", "立春", "雨水", "惊蛰", "春分", "清明", "谷雨", "立夏", "小满", "芒种", "夏至",
        "小暑", "大暑", "立秋", "处暑", "白露", "秋分", "寒露", "霜降", "立冬", "小雪", "大雪", "冬至"}
    Public Sub New(ByVal dt As Date)
        _date = dt.Date
    End Sub

    Public Function GetLunarHolDay() As String
        Dim lunar As New ChineseCalendarInfo(_date)
        If Not lunar.IsLeapMonth Then
            Select Case lunar.LunarMonth * 100 + lunar.LunarDay
                Case 101 : Return "春节"
                Case 115 : Return "元宵"
                Case 505 : Return "端午"
                Case 707 : Return "七夕"
                Case 815 : Return "中秋"
                Case 909 : Return "重阳"
                Case 1208 : Return "腊八"
            End Select
            Dim nextDay As New ChineseCalendarInfo(_date.AddDays(1))
            If lunar.LunarMonth = 12 And nextDay.LunarMonth = 1 And nextDay.LunarDay = 1 Then Return "除夕"
        End If

        ' A term falls on the date when the sun's apparent longitude passes a multiple of 15° between
        ' its 00:00 and the next day's 00:00 in China's time (UTC+8); 285° is 小寒.
        Dim startAt As Double = Math.Floor(SunLongitude(_date.AddHours(-8)) / 15)
        Dim endAt As Double = Math.Floor(SunLongitude(_date.AddHours(16)) / 15)
        If endAt <> startAt Then Return TermNames((CInt(endAt) + 5) Mod 24)
        Return ""
    End Function

    ''' <summary>
    ''' The sun's apparent longitude in degrees at an instant in UTC, by the low-precision solar position.
    ''' </summary>
    Private Shared Function SunLongitude(ByVal utc As Date) As Double
        Dim t As Double = (utc - New Date(2000, 1, 1, 12, 0, 0)).TotalDays / 36525
        Dim m As Double = (357.52911 + 35999.05029 * t - 0.0001537 * t * t) * Math.PI / 180
        Dim c As Double = (1.914602 - 0.004817 * t - 0.000014 * t * t) * Math.Sin(m) + (0.019993 - 0.000101 * t) * Math.Sin(2 * m) + 0.000289 * Math.Sin(3 * m)
        Dim omega As Double = (125.04 - 1934.136 * t) * Math.PI / 180
        Dim lambda As Double = 280.46646 + 36000.76983 * t + 0.0003032 * t * t + c - 0.00569 - 0.00478 * Math.Sin(omega)
        Return (lambda Mod 360 + 360) Mod 360
    End Function
End Class
