' A borderless popup form with rounded corners. The parameterless constructor shows a fixed
' countdown notice in a bold font, and the other shows text from the caller in a regular font. On
' load it clips the window to a rounded region and, above 96 DPI, divides every child control's
' font size by a zoom factor. Dragging the form moves it, and clicking the picture box closes it.
Imports Microsoft.Win32

Public Class AxMsgBox
    Private Declare Sub ReleaseCapture Lib "User32" () '使窗体脱离捕获
    Private Const WM_NCLBUTTONDOWN = &HA1
    Private Const HTCAPTION = 2
    Private font1 As New Font("宋体", 12, FontStyle.Bold)
    Private font2 As New Font("宋体", 9, FontStyle.Regular)

    Sub New()

        ' 调用设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        lblTitle.Text = "倒计时"
        lblContent.Font = font1
        lblContent.Text = "时间到！"
    End Sub

    Sub New(ByVal content As String)

        ' 调用设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        lblTitle.Text = "正计时"
        lblContent.Font = font2
        lblContent.Text = content
    End Sub

    ''' <summary>
    ''' 设置窗体的圆角EllipseSize
    ''' </summary>
    Private Sub AxMsgBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The rounded region is built once from this fixed 184x102 size, so it does not follow
        ' later resizing.
        Dim rs As New Rectangle(0, 0, 184, 102)
        Dim path As Drawing2D.GraphicsPath '生成圆角路经
        path = Nothing
        path = CreateRound(rs, 45)
        If Not path Is Nothing Then
            Dim rgn As New Region(path) '-------为对象设置圆角
            Me.Region = rgn
        Else
            Me.Close()
        End If

        Dim metrics As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop\WindowMetrics")
        Dim appliedDPI As Integer = metrics.GetValue("AppliedDPI")
        metrics.Close()
        ' Example: at 120 DPI the zoom is 24 * 0.0104166 + 1 = 1.2499984, which rounds to 1.25, so
        ' a 12pt font becomes 9.6pt.
        If appliedDPI > 96 Then
            Dim zoom As Decimal = Math.Round((appliedDPI - 96) * 0.0104166 + 1#, 2)
            Call SetFontSize(Me, zoom)
        End If
    End Sub

    ''' <summary>
    ''' 关闭窗体
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 移动窗体
    ''' </summary>
    Private Sub AxMsgBox_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' The form releases capture and then posts a caption hit. Windows then treats the press as
        ' a title-bar drag and moves the form itself.
        ReleaseCapture() '使窗体脱离捕获
        SendMessage(Handle.ToInt64, WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End Sub

    ''' <summary>
    ''' 设置控件内包含的所有控件内容大小
    ''' </summary>
    Private Sub SetFontSize(ByVal c As Control, ByVal s As Decimal)
        Dim cc As Control
        ' Each control's font is replaced before its own children are visited, so the scaling
        ' reaches every nested level exactly once.
        For Each cc In c.Controls
            cc.Font = New Font(cc.Font.FontFamily, cc.Font.Size / Convert.ToSingle(s), cc.Font.Style)
            SetFontSize(cc, s)
        Next
    End Sub

    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

End Class
