<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Remind
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Remind))
        Me.lblRemind = New System.Windows.Forms.Label()
        Me.mtxtSeconds = New System.Windows.Forms.MaskedTextBox()
        Me.mtxtMinutes = New System.Windows.Forms.MaskedTextBox()
        Me.mtxtHours = New System.Windows.Forms.MaskedTextBox()
        Me.picAddRemind = New System.Windows.Forms.PictureBox()
        Me.picStartClock = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.picAddRemind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStartClock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblRemind
        '
        Me.lblRemind.AutoSize = True
        Me.lblRemind.Font = New System.Drawing.Font("宋体", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRemind.ForeColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.lblRemind.Location = New System.Drawing.Point(18, 88)
        Me.lblRemind.Name = "lblRemind"
        Me.lblRemind.Size = New System.Drawing.Size(93, 11)
        Me.lblRemind.TabIndex = 13
        Me.lblRemind.Text = "二号十点张张张张"
        Me.lblRemind.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mtxtSeconds
        '
        Me.mtxtSeconds.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mtxtSeconds.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.mtxtSeconds.Location = New System.Drawing.Point(116, 36)
        Me.mtxtSeconds.Mask = "99"
        Me.mtxtSeconds.Name = "mtxtSeconds"
        Me.mtxtSeconds.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mtxtSeconds.ShortcutsEnabled = False
        Me.mtxtSeconds.Size = New System.Drawing.Size(25, 14)
        Me.mtxtSeconds.TabIndex = 14
        Me.mtxtSeconds.Text = "00"
        Me.mtxtSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtxtMinutes
        '
        Me.mtxtMinutes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mtxtMinutes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.mtxtMinutes.Location = New System.Drawing.Point(71, 36)
        Me.mtxtMinutes.Mask = "99"
        Me.mtxtMinutes.Name = "mtxtMinutes"
        Me.mtxtMinutes.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mtxtMinutes.ShortcutsEnabled = False
        Me.mtxtMinutes.Size = New System.Drawing.Size(25, 14)
        Me.mtxtMinutes.TabIndex = 12
        Me.mtxtMinutes.Text = "00"
        Me.mtxtMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.mtxtMinutes.ValidatingType = GetType(Integer)
        '
        'mtxtHours
        '
        Me.mtxtHours.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mtxtHours.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.mtxtHours.Location = New System.Drawing.Point(25, 36)
        Me.mtxtHours.Mask = "99"
        Me.mtxtHours.Name = "mtxtHours"
        Me.mtxtHours.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mtxtHours.ShortcutsEnabled = False
        Me.mtxtHours.Size = New System.Drawing.Size(25, 14)
        Me.mtxtHours.TabIndex = 11
        Me.mtxtHours.Text = "00"
        Me.mtxtHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.mtxtHours.ValidatingType = GetType(Integer)
        '
        'picAddRemind
        '
        Me.picAddRemind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picAddRemind.BackColor = System.Drawing.Color.Transparent
        Me.picAddRemind.BackgroundImage = CType(resources.GetObject("picAddRemind.BackgroundImage"), System.Drawing.Image)
        Me.picAddRemind.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAddRemind.Location = New System.Drawing.Point(92, 61)
        Me.picAddRemind.Name = "picAddRemind"
        Me.picAddRemind.Size = New System.Drawing.Size(16, 16)
        Me.picAddRemind.TabIndex = 16
        Me.picAddRemind.TabStop = False
        '
        'picStartClock
        '
        Me.picStartClock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picStartClock.BackColor = System.Drawing.Color.Transparent
        Me.picStartClock.BackgroundImage = CType(resources.GetObject("picStartClock.BackgroundImage"), System.Drawing.Image)
        Me.picStartClock.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picStartClock.Location = New System.Drawing.Point(72, 12)
        Me.picStartClock.Name = "picStartClock"
        Me.picStartClock.Size = New System.Drawing.Size(16, 16)
        Me.picStartClock.TabIndex = 15
        Me.picStartClock.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("黑体", 9.5!)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "计时器"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("黑体", 9.5!)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "备忘提醒"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("黑体", 9.5!)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(50, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "时"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("黑体", 9.5!)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(96, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "分"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("黑体", 9.5!)
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(142, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "秒"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(172, 2)
        Me.Panel1.TabIndex = 21
        '
        'Remind
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picAddRemind)
        Me.Controls.Add(Me.lblRemind)
        Me.Controls.Add(Me.mtxtSeconds)
        Me.Controls.Add(Me.picStartClock)
        Me.Controls.Add(Me.mtxtMinutes)
        Me.Controls.Add(Me.mtxtHours)
        Me.Name = "Remind"
        Me.Size = New System.Drawing.Size(172, 118)
        CType(Me.picAddRemind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStartClock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picAddRemind As System.Windows.Forms.PictureBox
    Friend WithEvents lblRemind As System.Windows.Forms.Label
    Friend WithEvents mtxtSeconds As System.Windows.Forms.MaskedTextBox
    Friend WithEvents picStartClock As System.Windows.Forms.PictureBox
    Friend WithEvents mtxtMinutes As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtxtHours As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
