''' <summary>
''' The lunar festival or the solar term that falls on a date.
''' </summary>
Public Class CNDate
    Private ReadOnly _date As Date

    Private Shared ReadOnly TermNames As String() = {"小寒", "大寒", "立春", "雨水", "惊蛰", "春分", "清明", "谷雨", "立夏", "小满", "芒种", "夏至",
        "小暑", "大暑", "立秋", "处暑", "白露", "秋分", "寒露", "霜降", "立冬", "小雪", "大雪", "冬至"}
    ''' <summary>
    ''' Minutes from the start of the tropical year to each term.
    ''' </summary>
    Private Shared ReadOnly TermMinutes As Integer() = {0, 21208, 42467, 63836, 85337, 107014, 128867, 150921, 173149, 195551, 218072, 240693,
        263343, 285989, 308563, 331033, 353350, 375494, 397447, 419210, 440795, 462224, 483532, 504758}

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

        ' Each month holds two terms; a year is 31556925974.7 ms, counted from 1900-01-06 02:05.
        For term As Integer = (_date.Month - 1) * 2 To (_date.Month - 1) * 2 + 1
            Dim at As Date = New Date(1900, 1, 6, 2, 5, 0).AddMilliseconds(31556925974.7 * (_date.Year - 1900) + TermMinutes(term) * 60000.0)
            If at.Day = _date.Day Then Return TermNames(term)
        Next
        Return ""
    End Function
End Class
