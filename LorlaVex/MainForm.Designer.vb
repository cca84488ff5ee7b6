<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiNomarl = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.helptem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.roundPanel1 = New FormTest.RoundPanel()
        Me.pJiShi = New Controls.Remind()
        Me.pJiaoShi = New Controls.JiaoShi()
        Me.MonthCalendar = New Controls.MonthCalendar()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MinPanel2 = New RoundPanel.MinPanel()
        Me.lblLunarYear = New System.Windows.Forms.Label()
        Me.lblJieQi = New System.Windows.Forms.Label()
        Me.lblLunarMonth = New System.Windows.Forms.Label()
        Me.MinPanel1 = New RoundPanel.MinPanel()
        Me.lblWeek = New System.Windows.Forms.Label()
        Me.lblDay = New System.Windows.Forms.Label()
        Me.lblYearMonth = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picJiShi = New System.Windows.Forms.PictureBox()
        Me.picJiaoShi = New System.Windows.Forms.PictureBox()
        Me.picCalendar = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.roundPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.MinPanel2.SuspendLayout()
        Me.MinPanel1.SuspendLayout()
        Me.panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picJiShi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picJiaoShi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSet, Me.ToolStripSeparator2, Me.tsmiNomarl, Me.tsmiMin, Me.ToolStripSeparator1, Me.helptem, Me.tsmiClose})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(140, 126)
        '
        'tsmiSet
        '
        Me.tsmiSet.Name = "tsmiSet"
        Me.tsmiSet.Size = New System.Drawing.Size(139, 22)
        Me.tsmiSet.Text = "高级设置(&S)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(136, 6)
        '
        'tsmiNomarl
        '
        Me.tsmiNomarl.Name = "tsmiNomarl"
        Me.tsmiNomarl.Size = New System.Drawing.Size(139, 22)
        Me.tsmiNomarl.Text = "还原(&B)"
        '
        'tsmiMin
        '
        Me.tsmiMin.Name = "tsmiMin"
        Me.tsmiMin.Size = New System.Drawing.Size(139, 22)
        Me.tsmiMin.Text = "最小化(&I)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(136, 6)
        '
        'helptem
        '
        Me.helptem.Enabled = False
        Me.helptem.Name = "helptem"
        Me.helptem.Size = New System.Drawing.Size(139, 22)
        Me.helptem.Text = "帮助(&H)"
        '
        'tsmiClose
        '
        Me.tsmiClose.Name = "tsmiClose"
        Me.tsmiClose.Size = New System.Drawing.Size(139, 22)
        Me.tsmiClose.Text = "关闭(&C)"
        '
        'roundPanel1
        '
        Me.roundPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.roundPanel1.Controls.Add(Me.pJiShi)
        Me.roundPanel1.Controls.Add(Me.pJiaoShi)
        Me.roundPanel1.Controls.Add(Me.MonthCalendar)
        Me.roundPanel1.Controls.Add(Me.Panel2)
        Me.roundPanel1.Controls.Add(Me.panel1)
        Me.roundPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.roundPanel1.Location = New System.Drawing.Point(2, 2)
        Me.roundPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.roundPanel1.Name = "roundPanel1"
        Me.roundPanel1.Size = New System.Drawing.Size(172, 501)
        Me.roundPanel1.TabIndex = 1
        '
        'pJiShi
        '
        Me.pJiShi.BackColor = System.Drawing.Color.Transparent
        Me.pJiShi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pJiShi.Dock = System.Windows.Forms.DockStyle.Top
        Me.pJiShi.Hour = "00"
        Me.pJiShi.Location = New System.Drawing.Point(0, 378)
        Me.pJiShi.Minute = "00"
        Me.pJiShi.Name = "pJiShi"
        Me.pJiShi.Second = "00"
        Me.pJiShi.SetRemindTxt = ""
        Me.pJiShi.Size = New System.Drawing.Size(172, 113)
        Me.pJiShi.TabIndex = 18
        '
        'pJiaoShi
        '
        Me.pJiaoShi.BackColor = System.Drawing.Color.Transparent
        Me.pJiaoShi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pJiaoShi.Dock = System.Windows.Forms.DockStyle.Top
        Me.pJiaoShi.ForeColor = System.Drawing.Color.Transparent
        Me.pJiaoShi.Location = New System.Drawing.Point(0, 283)
        Me.pJiaoShi.Name = "pJiaoShi"
        Me.pJiaoShi.Size = New System.Drawing.Size(172, 95)
        Me.pJiaoShi.TabIndex = 17
        '
        'MonthCalendar
        '
        Me.MonthCalendar.BackColor = System.Drawing.Color.Transparent
        Me.MonthCalendar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MonthCalendar.Dock = System.Windows.Forms.DockStyle.Top
        Me.MonthCalendar.ForeColor = System.Drawing.Color.Transparent
        Me.MonthCalendar.Location = New System.Drawing.Point(0, 166)
        Me.MonthCalendar.Name = "MonthCalendar"
        Me.MonthCalendar.Size = New System.Drawing.Size(172, 117)
        Me.MonthCalendar.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.MinPanel2)
        Me.Panel2.Controls.Add(Me.MinPanel1)
        Me.Panel2.Controls.Add(Me.lblTime)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 21)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(172, 145)
        Me.Panel2.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(42, 121)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "示例时间服务中心"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MinPanel2
        '
        Me.MinPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.MinPanel2.Controls.Add(Me.lblLunarYear)
        Me.MinPanel2.Controls.Add(Me.lblJieQi)
        Me.MinPanel2.Controls.Add(Me.lblLunarMonth)
        Me.MinPanel2.Location = New System.Drawing.Point(90, 43)
        Me.MinPanel2.Name = "MinPanel2"
        Me.MinPanel2.Size = New System.Drawing.Size(68, 68)
        Me.MinPanel2.TabIndex = 4
        '
        'lblLunarYear
        '
        Me.lblLunarYear.AutoSize = True
        Me.lblLunarYear.BackColor = System.Drawing.Color.Transparent
        Me.lblLunarYear.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblLunarYear.ForeColor = System.Drawing.Color.White
        Me.lblLunarYear.Location = New System.Drawing.Point(8, 6)
        Me.lblLunarYear.Name = "lblLunarYear"
        Me.lblLunarYear.Size = New System.Drawing.Size(53, 12)
        Me.lblLunarYear.TabIndex = 4
        Me.lblLunarYear.Text = "庚寅虎年"
        Me.lblLunarYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJieQi
        '
        Me.lblJieQi.AutoSize = True
        Me.lblJieQi.BackColor = System.Drawing.Color.Transparent
        Me.lblJieQi.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblJieQi.ForeColor = System.Drawing.Color.White
        Me.lblJieQi.Location = New System.Drawing.Point(21, 52)
        Me.lblJieQi.Name = "lblJieQi"
        Me.lblJieQi.Size = New System.Drawing.Size(29, 12)
        Me.lblJieQi.TabIndex = 3
        Me.lblJieQi.Text = "大暑"
        Me.lblJieQi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLunarMonth
        '
        Me.lblLunarMonth.AutoSize = True
        Me.lblLunarMonth.BackColor = System.Drawing.Color.Transparent
        Me.lblLunarMonth.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblLunarMonth.ForeColor = System.Drawing.Color.White
        Me.lblLunarMonth.Location = New System.Drawing.Point(8, 29)
        Me.lblLunarMonth.Name = "lblLunarMonth"
        Me.lblLunarMonth.Size = New System.Drawing.Size(53, 12)
        Me.lblLunarMonth.TabIndex = 2
        Me.lblLunarMonth.Text = "四月十九"
        Me.lblLunarMonth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MinPanel1
        '
        Me.MinPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MinPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.MinPanel1.Controls.Add(Me.lblWeek)
        Me.MinPanel1.Controls.Add(Me.lblDay)
        Me.MinPanel1.Controls.Add(Me.lblYearMonth)
        Me.MinPanel1.Location = New System.Drawing.Point(11, 43)
        Me.MinPanel1.Name = "MinPanel1"
        Me.MinPanel1.Size = New System.Drawing.Size(68, 68)
        Me.MinPanel1.TabIndex = 3
        '
        'lblWeek
        '
        Me.lblWeek.AutoSize = True
        Me.lblWeek.BackColor = System.Drawing.Color.Transparent
        Me.lblWeek.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblWeek.ForeColor = System.Drawing.Color.White
        Me.lblWeek.Location = New System.Drawing.Point(13, 51)
        Me.lblWeek.Name = "lblWeek"
        Me.lblWeek.Size = New System.Drawing.Size(41, 12)
        Me.lblWeek.TabIndex = 4
        Me.lblWeek.Text = "星期五"
        Me.lblWeek.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDay
        '
        Me.lblDay.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDay.AutoSize = True
        Me.lblDay.BackColor = System.Drawing.Color.Transparent
        Me.lblDay.Font = New System.Drawing.Font("Arial", 18.0!)
        Me.lblDay.ForeColor = System.Drawing.Color.White
        Me.lblDay.Location = New System.Drawing.Point(22, 20)
        Me.lblDay.Name = "lblDay"
        Me.lblDay.Size = New System.Drawing.Size(25, 27)
        Me.lblDay.TabIndex = 3
        Me.lblDay.Text = "2"
        Me.lblDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblYearMonth
        '
        Me.lblYearMonth.AutoSize = True
        Me.lblYearMonth.BackColor = System.Drawing.Color.Transparent
        Me.lblYearMonth.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.lblYearMonth.ForeColor = System.Drawing.Color.White
        Me.lblYearMonth.Location = New System.Drawing.Point(1, 5)
        Me.lblYearMonth.Name = "lblYearMonth"
        Me.lblYearMonth.Size = New System.Drawing.Size(67, 14)
        Me.lblYearMonth.TabIndex = 2
        Me.lblYearMonth.Text = "2010年08月"
        Me.lblYearMonth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTime.Font = New System.Drawing.Font("Arial", 26.0!)
        Me.lblTime.ForeColor = System.Drawing.Color.White
        Me.lblTime.Location = New System.Drawing.Point(0, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(172, 36)
        Me.lblTime.TabIndex = 2
        Me.lblTime.Text = "08:26:30"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.White
        Me.panel1.BackgroundImage = Global.LorlaVex.My.Resources.Resources.Title
        Me.panel1.Controls.Add(Me.PictureBox1)
        Me.panel1.Controls.Add(Me.picJiShi)
        Me.panel1.Controls.Add(Me.picJiaoShi)
        Me.panel1.Controls.Add(Me.picCalendar)
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel1.Location = New System.Drawing.Point(0, 0)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(172, 21)
        Me.panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = Global.LorlaVex.My.Resources.Resources.DRAMEVAN2
        Me.PictureBox1.Location = New System.Drawing.Point(15, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(19, 14)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'picJiShi
        '
        Me.picJiShi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picJiShi.BackColor = System.Drawing.Color.Transparent
        Me.picJiShi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picJiShi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picJiShi.Image = Global.LorlaVex.My.Resources.Resources.btn_jishi
        Me.picJiShi.Location = New System.Drawing.Point(142, 1)
        Me.picJiShi.Name = "picJiShi"
        Me.picJiShi.Size = New System.Drawing.Size(16, 14)
        Me.picJiShi.TabIndex = 9
        Me.picJiShi.TabStop = False
        '
        'picJiaoShi
        '
        Me.picJiaoShi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picJiaoShi.BackColor = System.Drawing.Color.Transparent
        Me.picJiaoShi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picJiaoShi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picJiaoShi.Image = Global.LorlaVex.My.Resources.Resources.btn_jiaosh
        Me.picJiaoShi.Location = New System.Drawing.Point(125, 1)
        Me.picJiaoShi.Name = "picJiaoShi"
        Me.picJiaoShi.Size = New System.Drawing.Size(16, 14)
        Me.picJiaoShi.TabIndex = 8
        Me.picJiaoShi.TabStop = False
        '
        'picCalendar
        '
        Me.picCalendar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picCalendar.BackColor = System.Drawing.Color.Transparent
        Me.picCalendar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picCalendar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCalendar.Image = Global.LorlaVex.My.Resources.Resources.btm_rili
        Me.picCalendar.Location = New System.Drawing.Point(106, 1)
        Me.picCalendar.Name = "picCalendar"
        Me.picCalendar.Size = New System.Drawing.Size(15, 14)
        Me.picCalendar.TabIndex = 7
        Me.picCalendar.TabStop = False
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ClientSize = New System.Drawing.Size(176, 505)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.roundPanel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(172, 0)
        Me.Name = "MainForm"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.ShowInTaskbar = False
        Me.Text = "MainForm"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.roundPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.MinPanel2.ResumeLayout(False)
        Me.MinPanel2.PerformLayout()
        Me.MinPanel1.ResumeLayout(False)
        Me.MinPanel1.PerformLayout()
        Me.panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picJiShi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picJiaoShi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCalendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents roundPanel1 As FormTest.RoundPanel
    Private WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiNomarl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents helptem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picJiShi As System.Windows.Forms.PictureBox
    Friend WithEvents picJiaoShi As System.Windows.Forms.PictureBox
    Friend WithEvents picCalendar As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents MinPanel2 As RoundPanel.MinPanel
    Friend WithEvents MinPanel1 As RoundPanel.MinPanel
    Friend WithEvents lblWeek As System.Windows.Forms.Label
    Friend WithEvents lblDay As System.Windows.Forms.Label
    Friend WithEvents lblYearMonth As System.Windows.Forms.Label
    Friend WithEvents lblLunarYear As System.Windows.Forms.Label
    Friend WithEvents lblJieQi As System.Windows.Forms.Label
    Friend WithEvents lblLunarMonth As System.Windows.Forms.Label
    Friend WithEvents MonthCalendar As Controls.MonthCalendar
    Friend WithEvents pJiaoShi As Controls.JiaoShi
    Friend WithEvents pJiShi As Controls.Remind
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
