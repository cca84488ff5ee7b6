''' <summary>
''' A user control that shows a reminder text and an hours/minutes/seconds entry, and passes clicks
''' on its two picture boxes up to the host as its own events. The host sets the text and time
''' values, switches every input on or off together, and swaps the start picture. The time getters
''' read the live text boxes, so they return what the user typed rather than the last value
''' assigned.
''' </summary>
Public Class Remind
    Private _Remind As String = ""
    Private _Hour As String = ""
    Private _Minute As String = ""
    Private _Second As String = ""

    Public Event picStartClockClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event picAddRemindClick(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Property SetRemindTxt() As String
        Get
            Return _Remind
        End Get
        Set(ByVal value As String)
            _Remind = value
            ' Text longer than 12 characters shows its first 10 plus "...", so 15 characters
            ' display as 13. Text of 11 or 12 characters shows whole. The getter always returns
            ' the full text.
            If _Remind.Length > 12 Then
                Me.lblRemind.Text = _Remind.Substring(0, 10) + "..."
            Else
                Me.lblRemind.Text = _Remind
            End If
        End Set

    End Property

    Public WriteOnly Property SetBtnEnable() As Boolean
        Set(ByVal value As Boolean)
            picAddRemind.Enabled = value
            picStartClock.Enabled = value
            mtxtHours.Enabled = value
            mtxtMinutes.Enabled = value
            mtxtSeconds.Enabled = value
        End Set

    End Property

    Public Property Hour() As String
        Get
            ' _Hour only records the last value assigned and is never read back.
            Return mtxtHours.Text
        End Get
        Set(ByVal value As String)
            _Hour = value
            mtxtHours.Text = _Hour
        End Set
    End Property

    Public Property Minute() As String
        Get
            Return mtxtMinutes.Text
        End Get
        Set(ByVal value As String)
            _Minute = value
            mtxtMinutes.Text = _Minute
        End Set
    End Property

    Public Property Second() As String
        Get
            Return mtxtSeconds.Text
        End Get
        Set(ByVal value As String)
            _Second = value
            mtxtSeconds.Text = _Second
        End Set
    End Property

    Public WriteOnly Property setPic() As Image
        Set(ByVal value As Image)
            picStartClock.BackgroundImage = value
        End Set
    End Property


    Private Sub picStartClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picStartClock.Click
        ' The sender passed on is the picture box, not this control.
        RaiseEvent picStartClockClick(sender, e)
    End Sub

    Private Sub picAddRemind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picAddRemind.Click
        RaiseEvent picAddRemindClick(sender, e)
    End Sub

    Private Sub Remind_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Refresh()
    End Sub

End Class
