Imports Microsoft.Win32
Public Class MonthCalendar
    ''' <summary>
    ''' The selected year, month and day; the constructor starts them at today's date, and every
    ''' navigation handler and the paint code read them.
    ''' </summary>
    Private mYear, mMonth, mDay As Integer
    ''' <summary>
    ''' The number of empty cells before day 1 in the grid. DrawDay recomputes it on each paint, and
    ''' DayPic_MouseClick reuses the value from the last paint to turn a cell into a day number.
    ''' </summary>
    Private n As Integer
    Private Week As String() = {"日", "一", "二", "三", "四", "五", "六"} '周
    ''' <summary>
    ''' Days per month for common years; DayNumberB holds the leap-year counts, and MonthDays picks
    ''' one of the two.
    ''' </summary>
    Private DayNumberA As Integer() = {31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    Private DayNumberB As Integer() = {31, 29, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    Private FontWidth, FontHeight As Integer
    Private ClipWidth, ClipHeight As Integer
    Private _font As New Font(New FontFamily("宋体"), 7.5, FontStyle.Regular)
    Public Event DayMouseClick()
    ''' <summary>
    ''' The DPI scale divisor. It stays 1 unless the constructor changes it, and each font size is
    ''' divided by it.
    ''' </summary>
    Private _d As Decimal = 1
    Public _x As Integer = 0
    Public _y As Integer = 0
    Public Sub New()
        ' 此調用由設計器必需的。
        InitializeComponent()
        ' Reads the applied DPI for the current user. At 120 DPI, (120 - 96) * 0.0104166 + 1
        ' rounds to 1.25, so a 9 pt font is drawn at 7.2 pt.
        Dim metrics As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop\WindowMetrics")
        Dim Dpi As Integer = metrics.GetValue("AppliedDPI")
        metrics.Close()
        Dim versionname As String, subkey As RegistryKey
        If Dpi > 96 And Dpi < 144 Then
            _d = Math.Round((Dpi - 96) * 0.0104166 + 1, 2)
            SetFontSize(lblMonth, _d)
            SetFontSize(lblYear, _d)
        Else
            ' Outside the 96 to 144 range, the same scaling is applied only when the product name
            ' contains "XP". At 144 DPI this gives a divisor of 1.5.
            subkey = Registry.LocalMachine.OpenSubKey("Software\\Microsoft\\Windows NT\\CurrentVersion")
            versionname = subkey.GetValue("ProductName").ToString
            subkey.Close()
            If versionname.Contains("XP") Then
                _d = Math.Round((Dpi - 96) * 0.0104166 + 1, 2)
                SetFontSize(lblMonth, _d)
                SetFontSize(lblYear, _d)
            End If
        End If
        mYear = Now.Year
        mMonth = Now.Month
        mDay = Now.Day
    End Sub

    Public ReadOnly Property Year() As Integer
        Get
            Return mYear
        End Get
    End Property
    Public ReadOnly Property Month() As Integer
        Get
            Return mMonth
        End Get
    End Property
    Public ReadOnly Property Day() As Integer
        Get
            Return mDay
        End Get
    End Property
    Private Sub Calendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Shrinks the day font by the scale, then splits DayPic into 7 columns and 6 rows. The
        ' size of a full-width space sets the box for each number, both for drawing and for click
        ' hit-testing.
        _font = New Font(_font.FontFamily, (_font.Size / _d))
        ClipWidth = DayPic.Size.Width / 7
        ClipHeight = DayPic.Size.Height / 6
        FontWidth = TextRenderer.MeasureText("　", _font).Width
        FontHeight = TextRenderer.MeasureText("　", _font).Height
        lblMonth.Text = mMonth & "月"
        lblYear.Text = mYear & "年"
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' c and its descendants are resized, depth first.
    ''' </summary>
    Private Sub SetFontSize(ByVal c As Control, ByVal s As Decimal)
        ' Scales this control's font and then recurses into each child, so every nested label
        ' shrinks by the same divisor.
        c.Font = New Font(c.Font.FontFamily, (c.Font.Size / s))
        For Each _c As Control In c.Controls
            SetFontSize(_c, s)
        Next
    End Sub

    ''' <summary>
    ''' Returns one of the two shared arrays itself, so callers index it by month - 1 and must not
    ''' write to it.
    ''' </summary>
    Private Function MonthDays(ByVal Year As Integer) As Integer()
        Dim Days As Integer() = DayNumberB
        If DateTime.IsLeapYear(Year) = False Then Days = DayNumberA
        Return Days
    End Function

    Private Sub DrawDay(ByVal GraphicsObj As Graphics, ByVal xday As Integer)
        Dim sdate As New DateTime(mYear, mMonth, mDay) '设置日期；
        ' DayOfWeek counts from Sunday = 0, which matches the column order of the Week header.
        Dim sdweek As Integer = sdate.DayOfWeek() '查找日期所在的星期几 
        ' The column that xday would fall in if the month began on Sunday. n shifts the grid so
        ' that xday lands on its real weekday. For example, xday = 10 on a Wednesday (3) gives
        ' checkfocus 2 and n = 1, so day 10 sits at row 1, column 3.
        Dim checkfocus As Integer = (xday - 1) Mod 7 '查找焦点日期所在星期几
        If checkfocus > sdweek Then
            ' When the unshifted column lies past the real one, the shift wraps through the week.
            ' For example, xday = 7 on a Tuesday gives n = 7 - 4 = 3.
            n = 7 - (checkfocus - sdweek)
        Else
            n = sdweek - checkfocus
        End If

        Dim SolidObj As New SolidBrush(Color.White)
        Dim Font As New Font(New FontFamily("Arial"), 6.5, FontStyle.Regular)
        Dim designFont As Font = Font
        ' The Arial font is rebuilt at the scaled size, and the unscaled one is disposed at once.
        Font = New Font(Font.FontFamily, (Font.Size / _d))
        designFont.Dispose()
        Dim Rect As Rectangle
        Dim day As Integer
        For y As Integer = 0 To 6
            For x As Integer = 0 To 6
                Rect = New Rectangle(x * ClipWidth + 3, y * ClipHeight, FontWidth, FontHeight - 1)
                ' Maps a cell to a day number by row-major order, minus the leading blanks. Cells
                ' at 0 or below, or past the month's length, are left empty.
                day = x + y * 7 + 1 - n
                If day <= MonthDays(mYear)(mMonth - 1) AndAlso day > 0 Then
                    ' Today gets a white outline. The selected day gets a filled box with dark
                    ' text, and other days get light text.
                    Dim isToday As Integer = IIf(day = Now.Day AndAlso mMonth = Now.Month AndAlso mYear = Now.Year, 1, 0)
                    If isToday Then GraphicsObj.DrawRectangle(Pens.White, Rect)
                    If day = xday Then
                        GraphicsObj.FillRectangle(SolidObj, Rect)
                        TextRenderer.DrawText(GraphicsObj, Convert.ToString(day), Font, Rect, Color.FromArgb(100, 102, 101), TextFormatFlags.Right)
                    Else
                        TextRenderer.DrawText(GraphicsObj, Convert.ToString(day), Font, Rect, Color.WhiteSmoke, TextFormatFlags.Right)
                    End If
                End If
            Next
        Next
        SolidObj.Dispose()
        Font.Dispose()
    End Sub

    ''' <summary>
    ''' Hit-tests only the number box inside each cell, not the whole cell. A click outside any
    ''' valid day leaves mDay unchanged but still stores the position, repaints and raises
    ''' DayMouseClick.
    ''' </summary>
    Private Sub DayPic_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DayPic.MouseClick
        Dim mouseX As Integer = e.X
        Dim mouseY As Integer = e.Y
        For y2 As Integer = 0 To 6
            For x As Integer = 0 To 6
                If (mouseX > 3 + x * ClipWidth AndAlso mouseY > y2 * ClipHeight AndAlso mouseX < 3 + x * ClipWidth + FontWidth AndAlso mouseY < y2 * ClipHeight + FontHeight) AndAlso (y2 * 7 + x - n + 1 <= MonthDays(mYear)(mMonth - 1) AndAlso y2 * 7 + x - n + 1 > 0) Then '使星期几不能小于1号和大于最后一天
                    DayPic.Focus()
                    mDay = y2 * 7 + x - n + 1
                End If
            Next
        Next
        _x = mouseX
        _y = mouseY
        DayPic.Invalidate()
        RaiseEvent DayMouseClick()
    End Sub

    Private Sub DayPic_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DayPic.Paint
        ' The grid is always drawn around the selected day, and that call also refreshes n.
        DrawDay(e.Graphics, mDay)
    End Sub

    Private Sub Calendar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub picPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPre.Click
        ' Steps back one month. Going back from January moves to December of the previous year,
        ' and years below 1980 wrap to 2099.
        If mMonth > 1 Then                                          '也可以手工直接添日期，如12月，來到下一年的一月，或一月向前減到上一年的12月，
            mMonth = mMonth - 1
        Else
            mMonth = 12
            mYear = mYear - 1
            If mYear < 1980 Then
                mYear = 2099
            End If
        End If
        ' Clamps the day to the new month's length. For example, the 31st moving into a 30-day
        ' month becomes the 30th.
        If mDay > MonthDays(mYear)(mMonth - 1) Then
            mDay = MonthDays(mYear)(mMonth - 1)
        End If
        DayPic.Invalidate()
        RaiseEvent DayMouseClick()
        lblMonth.Text = mMonth & "月"
        lblYear.Text = mYear & "年"
    End Sub

    Private Sub picCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCurrent.Click
        ' Jumps to the current date, raises DayMouseClick, and updates both labels.
        Dim today As DateTime = DateTime.Now
        mYear = today.Year
        mMonth = today.Month
        If mDay > MonthDays(mYear)(mMonth - 1) Then
            mDay = MonthDays(mYear)(mMonth - 1)
        End If
        mDay = today.Day
        DayPic.Invalidate()
        RaiseEvent DayMouseClick()
        lblMonth.Text = mMonth & "月"
        lblYear.Text = mYear & "年"
    End Sub

    Private Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        ' Steps forward one month. Going forward from December moves to January of the next year,
        ' and years above 2099 wrap to 1980. Any exception here is swallowed.
        Try
            If mMonth < 12 Then                                          '也可以手工直接添日期，如12月，來到下一年的一月，或一月向前減到上一年的12月，
                mMonth = mMonth + 1
            Else
                mMonth = 1
                mYear = mYear + 1
                If mYear > 2099 Then
                    mYear = 1980
                End If
            End If
            If mDay > MonthDays(mYear)(mMonth - 1) Then
                mDay = MonthDays(mYear)(mMonth - 1)
            End If
            DayPic.Invalidate()
            RaiseEvent DayMouseClick()
            lblMonth.Text = mMonth & "月"
            lblYear.Text = mYear & "年"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Selects the given date and repaints without raising DayMouseClick.
    ''' </summary>
    Public WriteOnly Property SetCurrentDay() As DateTime
        Set(ByVal value As DateTime)
            Dim sdate As DateTime = value
            mYear = sdate.Year
            mMonth = sdate.Month
            If mDay > MonthDays(mYear)(mMonth - 1) Then
                mDay = MonthDays(mYear)(mMonth - 1)
            End If
            mDay = sdate.Day
            DayPic.Invalidate()
            lblMonth.Text = mMonth & "月"
            lblYear.Text = mYear & "年"
        End Set
    End Property

    Private Sub picWeek_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picWeek.Paint
        ' Draws the weekday header from Sunday to Saturday. It uses the same column spacing as the
        ' day grid so the labels line up with the numbers.
        Dim Font As New Font(New FontFamily("黑体"), 9, FontStyle.Bold)
        Dim designFont As Font = Font
        Font = New Font(Font.FontFamily, (Font.Size / _d))
        designFont.Dispose()
        Dim Rect As Rectangle
        For i As Integer = 0 To 6
            Rect = New Rectangle(3 + i * ClipWidth, 3, FontWidth, FontHeight + 1)
            TextRenderer.DrawText(e.Graphics, Week(i), Font, Rect, Color.FromArgb(205, 203, 203), Color.FromArgb(58, 54, 55))
        Next
        Font.Dispose()
    End Sub

    ''' <summary>
    ''' Passes mouse movement over the day grid on to the host.
    ''' </summary>
    Public Event CMouseMove(ByVal e As MouseEventArgs)
    Private Sub DayPic_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DayPic.MouseMove
        RaiseEvent CMouseMove(e)
    End Sub
End Class
