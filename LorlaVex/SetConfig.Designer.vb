<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetConfig))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancle = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cbSetServer = New System.Windows.Forms.CheckBox
        Me.cbSelectOptimal = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.cbNoBody = New System.Windows.Forms.CheckBox
        Me.cbFixOnDesktop = New System.Windows.Forms.CheckBox
        Me.cbRunStart = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtSecond = New System.Windows.Forms.TextBox
        Me.txtMinute = New System.Windows.Forms.TextBox
        Me.txtHour = New System.Windows.Forms.TextBox
        Me.cbSecond = New System.Windows.Forms.NumericUpDown
        Me.cbMinute = New System.Windows.Forms.NumericUpDown
        Me.cbHour = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.rbAutomatic = New System.Windows.Forms.RadioButton
        Me.rbEveryDay = New System.Windows.Forms.RadioButton
        Me.rbHander = New System.Windows.Forms.RadioButton
        Me.cbAuto = New System.Windows.Forms.CheckBox
        Me.lblSecond = New System.Windows.Forms.Label
        Me.lblMinute = New System.Windows.Forms.Label
        Me.lblHour = New System.Windows.Forms.Label
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListBox = New System.Windows.Forms.ListBox
        Me.btnSelected = New System.Windows.Forms.Button
        Me.btnDel = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.txtIP = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblNtpIP = New System.Windows.Forms.Label
        Me.lblNtpName = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.cbSecond, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbHour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(219, 311)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancle
        '
        Me.btnCancle.Location = New System.Drawing.Point(298, 311)
        Me.btnCancle.Name = "btnCancle"
        Me.btnCancle.Size = New System.Drawing.Size(75, 23)
        Me.btnCancle.TabIndex = 1
        Me.btnCancle.Text = "取消(&C)"
        Me.btnCancle.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(373, 281)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "功能设置"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cbSetServer)
        Me.GroupBox4.Controls.Add(Me.cbSelectOptimal)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(3, 138)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(367, 54)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "其它设置"
        '
        'cbSetServer
        '
        Me.cbSetServer.AutoSize = True
        Me.cbSetServer.Location = New System.Drawing.Point(191, 22)
        Me.cbSetServer.Name = "cbSetServer"
        Me.cbSetServer.Size = New System.Drawing.Size(108, 16)
        Me.cbSetServer.TabIndex = 1
        Me.cbSetServer.Text = "作为二级服务器"
        Me.cbSetServer.UseVisualStyleBackColor = True
        '
        'cbSelectOptimal
        '
        Me.cbSelectOptimal.AutoSize = True
        Me.cbSelectOptimal.Location = New System.Drawing.Point(26, 22)
        Me.cbSelectOptimal.Name = "cbSelectOptimal"
        Me.cbSelectOptimal.Size = New System.Drawing.Size(108, 16)
        Me.cbSelectOptimal.TabIndex = 0
        Me.cbSelectOptimal.Text = "选择最优服务器"
        Me.cbSelectOptimal.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.cbNoBody)
        Me.GroupBox5.Controls.Add(Me.cbFixOnDesktop)
        Me.GroupBox5.Controls.Add(Me.cbRunStart)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox5.Location = New System.Drawing.Point(3, 192)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(367, 83)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "软件功能"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(23, 53)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 12)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "窗体风格:"
        '
        'cbNoBody
        '
        Me.cbNoBody.AutoSize = True
        Me.cbNoBody.Location = New System.Drawing.Point(192, 51)
        Me.cbNoBody.Name = "cbNoBody"
        Me.cbNoBody.Size = New System.Drawing.Size(72, 16)
        Me.cbNoBody.TabIndex = 1
        Me.cbNoBody.Text = "有形无实"
        Me.cbNoBody.UseVisualStyleBackColor = True
        '
        'cbFixOnDesktop
        '
        Me.cbFixOnDesktop.AutoSize = True
        Me.cbFixOnDesktop.Location = New System.Drawing.Point(92, 51)
        Me.cbFixOnDesktop.Name = "cbFixOnDesktop"
        Me.cbFixOnDesktop.Size = New System.Drawing.Size(72, 16)
        Me.cbFixOnDesktop.TabIndex = 1
        Me.cbFixOnDesktop.Text = "钉在桌面"
        Me.cbFixOnDesktop.UseVisualStyleBackColor = True
        '
        'cbRunStart
        '
        Me.cbRunStart.AutoSize = True
        Me.cbRunStart.Location = New System.Drawing.Point(27, 23)
        Me.cbRunStart.Name = "cbRunStart"
        Me.cbRunStart.Size = New System.Drawing.Size(126, 16)
        Me.cbRunStart.TabIndex = 0
        Me.cbRunStart.Text = "随Windows开机启动"
        Me.cbRunStart.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtSecond)
        Me.GroupBox3.Controls.Add(Me.txtMinute)
        Me.GroupBox3.Controls.Add(Me.txtHour)
        Me.GroupBox3.Controls.Add(Me.cbSecond)
        Me.GroupBox3.Controls.Add(Me.cbMinute)
        Me.GroupBox3.Controls.Add(Me.cbHour)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.rbAutomatic)
        Me.GroupBox3.Controls.Add(Me.rbEveryDay)
        Me.GroupBox3.Controls.Add(Me.rbHander)
        Me.GroupBox3.Controls.Add(Me.cbAuto)
        Me.GroupBox3.Controls.Add(Me.lblSecond)
        Me.GroupBox3.Controls.Add(Me.lblMinute)
        Me.GroupBox3.Controls.Add(Me.lblHour)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(367, 135)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "校时功能"
        '
        'txtSecond
        '
        Me.txtSecond.Location = New System.Drawing.Point(283, 45)
        Me.txtSecond.Name = "txtSecond"
        Me.txtSecond.Size = New System.Drawing.Size(35, 21)
        Me.txtSecond.TabIndex = 14
        Me.txtSecond.Text = "0"
        '
        'txtMinute
        '
        Me.txtMinute.Location = New System.Drawing.Point(222, 45)
        Me.txtMinute.Name = "txtMinute"
        Me.txtMinute.Size = New System.Drawing.Size(35, 21)
        Me.txtMinute.TabIndex = 14
        Me.txtMinute.Text = "0"
        '
        'txtHour
        '
        Me.txtHour.Location = New System.Drawing.Point(154, 45)
        Me.txtHour.Name = "txtHour"
        Me.txtHour.Size = New System.Drawing.Size(35, 21)
        Me.txtHour.TabIndex = 13
        Me.txtHour.Text = "0"
        '
        'cbSecond
        '
        Me.cbSecond.Enabled = False
        Me.cbSecond.Location = New System.Drawing.Point(283, 71)
        Me.cbSecond.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.cbSecond.Name = "cbSecond"
        Me.cbSecond.Size = New System.Drawing.Size(40, 21)
        Me.cbSecond.TabIndex = 12
        Me.cbSecond.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'cbMinute
        '
        Me.cbMinute.Enabled = False
        Me.cbMinute.Location = New System.Drawing.Point(222, 72)
        Me.cbMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.cbMinute.Name = "cbMinute"
        Me.cbMinute.Size = New System.Drawing.Size(40, 21)
        Me.cbMinute.TabIndex = 10
        Me.cbMinute.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'cbHour
        '
        Me.cbHour.Enabled = False
        Me.cbHour.Location = New System.Drawing.Point(154, 72)
        Me.cbHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.cbHour.Name = "cbHour"
        Me.cbHour.Size = New System.Drawing.Size(35, 21)
        Me.cbHour.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Enabled = False
        Me.Label19.Location = New System.Drawing.Point(266, 75)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(11, 12)
        Me.Label19.TabIndex = 11
        Me.Label19.Text = ":"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Enabled = False
        Me.Label20.Location = New System.Drawing.Point(198, 76)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(11, 12)
        Me.Label20.TabIndex = 9
        Me.Label20.Text = ":"
        '
        'rbAutomatic
        '
        Me.rbAutomatic.AutoSize = True
        Me.rbAutomatic.Enabled = False
        Me.rbAutomatic.Location = New System.Drawing.Point(28, 99)
        Me.rbAutomatic.Name = "rbAutomatic"
        Me.rbAutomatic.Size = New System.Drawing.Size(119, 16)
        Me.rbAutomatic.TabIndex = 1
        Me.rbAutomatic.TabStop = True
        Me.rbAutomatic.Text = "自动设置校时间隔"
        Me.rbAutomatic.UseVisualStyleBackColor = True
        '
        'rbEveryDay
        '
        Me.rbEveryDay.AutoSize = True
        Me.rbEveryDay.Enabled = False
        Me.rbEveryDay.Location = New System.Drawing.Point(27, 74)
        Me.rbEveryDay.Name = "rbEveryDay"
        Me.rbEveryDay.Size = New System.Drawing.Size(119, 16)
        Me.rbEveryDay.TabIndex = 1
        Me.rbEveryDay.TabStop = True
        Me.rbEveryDay.Text = "每天一次定时校时"
        Me.rbEveryDay.UseVisualStyleBackColor = True
        '
        'rbHander
        '
        Me.rbHander.AutoSize = True
        Me.rbHander.Enabled = False
        Me.rbHander.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.rbHander.Location = New System.Drawing.Point(27, 47)
        Me.rbHander.Name = "rbHander"
        Me.rbHander.Size = New System.Drawing.Size(119, 16)
        Me.rbHander.TabIndex = 1
        Me.rbHander.TabStop = True
        Me.rbHander.Text = "手动设置校时间隔"
        Me.rbHander.UseVisualStyleBackColor = True
        '
        'cbAuto
        '
        Me.cbAuto.AutoSize = True
        Me.cbAuto.Location = New System.Drawing.Point(13, 19)
        Me.cbAuto.Name = "cbAuto"
        Me.cbAuto.Size = New System.Drawing.Size(72, 16)
        Me.cbAuto.TabIndex = 0
        Me.cbAuto.Text = "自动校时"
        Me.cbAuto.UseVisualStyleBackColor = True
        '
        'lblSecond
        '
        Me.lblSecond.AutoSize = True
        Me.lblSecond.Enabled = False
        Me.lblSecond.Location = New System.Drawing.Point(328, 50)
        Me.lblSecond.Name = "lblSecond"
        Me.lblSecond.Size = New System.Drawing.Size(17, 12)
        Me.lblSecond.TabIndex = 7
        Me.lblSecond.Text = "秒"
        '
        'lblMinute
        '
        Me.lblMinute.AutoSize = True
        Me.lblMinute.Enabled = False
        Me.lblMinute.Location = New System.Drawing.Point(263, 51)
        Me.lblMinute.Name = "lblMinute"
        Me.lblMinute.Size = New System.Drawing.Size(17, 12)
        Me.lblMinute.TabIndex = 5
        Me.lblMinute.Text = "分"
        '
        'lblHour
        '
        Me.lblHour.AutoSize = True
        Me.lblHour.Enabled = False
        Me.lblHour.Location = New System.Drawing.Point(198, 51)
        Me.lblHour.Name = "lblHour"
        Me.lblHour.Size = New System.Drawing.Size(17, 12)
        Me.lblHour.TabIndex = 3
        Me.lblHour.Text = "时"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(373, 281)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "NTP服务器"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ListBox)
        Me.GroupBox2.Controls.Add(Me.btnSelected)
        Me.GroupBox2.Controls.Add(Me.btnDel)
        Me.GroupBox2.Controls.Add(Me.btnAdd)
        Me.GroupBox2.Controls.Add(Me.txtIP)
        Me.GroupBox2.Controls.Add(Me.txtName)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(367, 184)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "NTP服务器列表"
        '
        'ListBox
        '
        Me.ListBox.FormattingEnabled = True
        Me.ListBox.HorizontalScrollbar = True
        Me.ListBox.ItemHeight = 12
        Me.ListBox.Location = New System.Drawing.Point(20, 77)
        Me.ListBox.Name = "ListBox"
        Me.ListBox.Size = New System.Drawing.Size(256, 76)
        Me.ListBox.TabIndex = 2
        '
        'btnSelected
        '
        Me.btnSelected.Location = New System.Drawing.Point(294, 107)
        Me.btnSelected.Name = "btnSelected"
        Me.btnSelected.Size = New System.Drawing.Size(57, 23)
        Me.btnSelected.TabIndex = 3
        Me.btnSelected.Text = "选择(&S)"
        Me.btnSelected.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Location = New System.Drawing.Point(294, 78)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(57, 23)
        Me.btnDel.TabIndex = 3
        Me.btnDel.Text = "删除(&D)"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(294, 19)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(57, 23)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "添加(&A)"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'txtIP
        '
        Me.txtIP.Location = New System.Drawing.Point(62, 42)
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(214, 21)
        Me.txtIP.TabIndex = 2
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(62, 17)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(214, 21)
        Me.txtName.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "IP:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "名称:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblNtpIP)
        Me.GroupBox1.Controls.Add(Me.lblNtpName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(3, 193)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(367, 85)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "选择的服务器"
        '
        'lblNtpIP
        '
        Me.lblNtpIP.Location = New System.Drawing.Point(85, 44)
        Me.lblNtpIP.Name = "lblNtpIP"
        Me.lblNtpIP.Size = New System.Drawing.Size(233, 25)
        Me.lblNtpIP.TabIndex = 1
        Me.lblNtpIP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNtpName
        '
        Me.lblNtpName.Location = New System.Drawing.Point(85, 20)
        Me.lblNtpName.Name = "lblNtpName"
        Me.lblNtpName.Size = New System.Drawing.Size(233, 25)
        Me.lblNtpName.TabIndex = 1
        Me.lblNtpName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "名称:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "地址:"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(381, 307)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label5)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Controls.Add(Me.Label15)
        Me.TabPage4.Controls.Add(Me.Label16)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(373, 281)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "关于LorlaVex"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label5.Location = New System.Drawing.Point(49, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(196, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "         Power by vendor.example"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label12.Location = New System.Drawing.Point(22, 237)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "示例机构"
        Me.Label12.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label13.Location = New System.Drawing.Point(22, 218)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "2.0 Beta"
        Me.Label13.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label14.Location = New System.Drawing.Point(22, 199)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 13)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "LorlaVex"
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label15.Location = New System.Drawing.Point(49, 100)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(183, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "版权所有:示例机构"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label16.Location = New System.Drawing.Point(49, 66)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(122, 13)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "软件版本:2.0 Beta"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label17.Location = New System.Drawing.Point(49, 32)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(115, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "软件名称:LorlaVex"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label11.Location = New System.Drawing.Point(49, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "版权所有:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label10.Location = New System.Drawing.Point(49, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "软件版本:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Label9.Location = New System.Drawing.Point(49, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "软件名称:"
        '
        'SetConfig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(381, 338)
        Me.Controls.Add(Me.btnCancle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "SetConfig"
        Me.Text = "高级设置"
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.cbSecond, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbHour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancle As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents rbEveryDay As System.Windows.Forms.RadioButton
    Friend WithEvents rbHander As System.Windows.Forms.RadioButton
    Friend WithEvents cbAuto As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox As System.Windows.Forms.ListBox
    Friend WithEvents btnSelected As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents txtIP As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNtpIP As System.Windows.Forms.Label
    Friend WithEvents lblNtpName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbSecond As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbMinute As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtSecond As System.Windows.Forms.TextBox
    Friend WithEvents txtMinute As System.Windows.Forms.TextBox
    Friend WithEvents txtHour As System.Windows.Forms.TextBox
    Friend WithEvents lblSecond As System.Windows.Forms.Label
    Friend WithEvents lblMinute As System.Windows.Forms.Label
    Friend WithEvents lblHour As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cbNoBody As System.Windows.Forms.CheckBox
    Friend WithEvents cbFixOnDesktop As System.Windows.Forms.CheckBox
    Friend WithEvents cbRunStart As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cbSetServer As System.Windows.Forms.CheckBox
    Friend WithEvents cbSelectOptimal As System.Windows.Forms.CheckBox
End Class
