' Shows a reminder popup with the given content and time in the bottom-right corner of the primary
' screen's working area. On load, the window is clipped to a rounded region, and fonts are scaled
' from the registry's applied DPI. Dragging anywhere on the form moves it, and clicking the
' picture closes it.
Imports Microsoft.Win32

Public Class RemindTootip

    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Sub ReleaseCapture Lib "User32" Alias "ReleaseCapture" ()
    Const WM_NCLBUTTONDOWN As Integer = &HA1
    Const HTCAPTION As Integer = 2

    Private _IsAutoShow As Boolean = False
    Public Property IsAutoShow() As Boolean
        Get
            Return _IsAutoShow
        End Get
        Set(ByVal value As Boolean)
            _IsAutoShow = value
        End Set
    End Property

    Public Sub New(ByVal remindcontent As String, ByVal remindtime As String)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        lblContent.Text = remindcontent
        lblTime.Text = remindtime
    End Sub

    Private Sub RemindTootip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The offsets of 10 and 4 pixels keep the popup clear of the working area's right and
        ' bottom edges.
        Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10
        Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 4

        Dim dpiVal As Integer
        Dim r As New Rectangle(0, 0, 172, 111)
        Dim gp As System.Drawing.Drawing2D.GraphicsPath = Nothing
        ' If no path comes back, the popup closes instead of showing unclipped.
        gp = CreateRound(r, 45)
        If Not gp Is Nothing Then
            Dim rg As New Region(gp)
            Me.Region = rg
        Else
            Me.Close()
        End If
        Dim metrics As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop\WindowMetrics")
        dpiVal = metrics.GetValue("AppliedDPI")
        metrics.Close()
        ' Scale rises by about 0.0104 per DPI above 96, so 120 DPI gives 1.25 after rounding. The
        ' XP branch uses the same formula at any DPI.
        If dpiVal > 96 And dpiVal < 144 Then
            Dim scaleX As Decimal = Math.Round((dpiVal - 96) * 0.0104166 + 1, 2)
            SetFontSize(Me, scaleX)
        ElseIf OSNum.Contains("XP") Then
            Dim scaleX As Decimal = Math.Round((dpiVal - 96) * 0.0104166 + 1, 2)
            SetFontSize(Me, scaleX)
        End If


    End Sub

    ''' <summary>
    ''' Walks every nested control and divides its font size by s, so 9pt at 1.25 becomes 7.2pt. A
    ''' failure on one control is ignored, and its children are still visited.
    ''' </summary>
    Private Sub SetFontSize(ByVal c As Control, ByVal s As Decimal)
        For Each ctl As Control In c.Controls
            Try
                ctl.Font = New System.Drawing.Font(ctl.Font.FontFamily, ctl.Font.Size / Convert.ToSingle(s), ctl.Font.Style)
            Catch ex As Exception
            End Try
            SetFontSize(ctl, s)
        Next
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.Close()
    End Sub

    Private Sub RemindTootip_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Capture is released first, so the caption-hit WM_NCLBUTTONDOWN makes Windows move the
        ' form as if its title bar were dragged.
        ReleaseCapture()
        Call SendMessage(Me.Handle.ToInt64(), WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End Sub


End Class
