''' <summary>
''' A user control that shows time-sync status text and passes clicks on its start picture to its
''' host. A click disables the picture and raises picStartNtpClick. The host then fills Result,
''' Hostname and Timeoffset, and each setter copies its value into its label.
''' </summary>
Public Class JiaoShi
    '定义事件启用、禁用“开始自动校时”按钮
    Public Event picStartNtpClick(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' The click handler leaves the picture disabled, so the host must set this to True before
    ''' another sync can be started.
    ''' </summary>
    Public WriteOnly Property SetBtnEnable() As Boolean
        Set(ByVal value As Boolean)
            picStartNtp.Enabled = value
        End Set
    End Property
    '显示结果
    Dim _result As String
    Public WriteOnly Property Result() As String
        Set(ByVal value As String)
            _result = value
            lblResult.Text = _result
        End Set
    End Property
    '显示主机名
    Dim _hostname As String
    Public WriteOnly Property Hostname() As String
        Set(ByVal value As String)
            _hostname = value
            lblSntpServer.Text = _hostname
        End Set
    End Property
    '显示时差
    Dim _timeoffset As String
    Public WriteOnly Property Timeoffset() As String
        Set(ByVal value As String)
            _timeoffset = value
            lblTimeOffset.Text = _timeoffset
        End Set
    End Property
    '启动校时极时间校定
    Private Sub picStartNtp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picStartNtp.Click
        '禁用“开始自动校时”按钮
        picStartNtp.Enabled = False
        '确定该事件发生时调用委托指向的方法
        RaiseEvent picStartNtpClick(sender, e)
    End Sub
    Private Sub JiaoShi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Forces the control to repaint as soon as it loads.
        Me.Refresh()
    End Sub
End Class
