<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JiaoShi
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JiaoShi))
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblTimeOffset = New System.Windows.Forms.Label
		Me.lblResult = New System.Windows.Forms.Label
		Me.lblSntpServer = New System.Windows.Forms.Label
		Me.picStartNtp = New System.Windows.Forms.PictureBox
		Me.Panel1 = New System.Windows.Forms.Panel
		CType(Me.picStartNtp, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label3
		'
		Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Font = New System.Drawing.Font("黑体", 9.5!)
		Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
		Me.Label3.Location = New System.Drawing.Point(9, 71)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(40, 13)
		Me.Label3.TabIndex = 11
		Me.Label3.Text = "时差:"
		'
		'Label2
		'
		Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Font = New System.Drawing.Font("黑体", 9.5!)
		Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
		Me.Label2.Location = New System.Drawing.Point(8, 50)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(40, 13)
		Me.Label2.TabIndex = 12
		Me.Label2.Text = "状态:"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Font = New System.Drawing.Font("黑体", 9.5!)
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(11, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(74, 13)
		Me.Label1.TabIndex = 13
		Me.Label1.Text = "NTP服务器:"
		'
		'lblTimeOffset
		'
		Me.lblTimeOffset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblTimeOffset.AutoSize = True
		Me.lblTimeOffset.BackColor = System.Drawing.Color.Transparent
		Me.lblTimeOffset.Font = New System.Drawing.Font("黑体", 9.0!)
		Me.lblTimeOffset.ForeColor = System.Drawing.Color.White
		Me.lblTimeOffset.Location = New System.Drawing.Point(52, 71)
		Me.lblTimeOffset.Name = "lblTimeOffset"
		Me.lblTimeOffset.Size = New System.Drawing.Size(35, 12)
		Me.lblTimeOffset.TabIndex = 10
		Me.lblTimeOffset.Text = "0.18S"
		Me.lblTimeOffset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblResult
		'
		Me.lblResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblResult.AutoSize = True
		Me.lblResult.BackColor = System.Drawing.Color.Transparent
		Me.lblResult.Font = New System.Drawing.Font("黑体", 9.0!)
		Me.lblResult.ForeColor = System.Drawing.Color.White
		Me.lblResult.Location = New System.Drawing.Point(52, 51)
		Me.lblResult.Name = "lblResult"
		Me.lblResult.Size = New System.Drawing.Size(29, 12)
		Me.lblResult.TabIndex = 9
		Me.lblResult.Text = "成功"
		'
		'lblSntpServer
		'
		Me.lblSntpServer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblSntpServer.AutoSize = True
		Me.lblSntpServer.BackColor = System.Drawing.Color.Transparent
		Me.lblSntpServer.Font = New System.Drawing.Font("黑体", 9.0!)
		Me.lblSntpServer.ForeColor = System.Drawing.Color.White
		Me.lblSntpServer.Location = New System.Drawing.Point(37, 30)
		Me.lblSntpServer.Name = "lblSntpServer"
		Me.lblSntpServer.Size = New System.Drawing.Size(77, 12)
		Me.lblSntpServer.TabIndex = 8
		Me.lblSntpServer.Text = "国家授时中心"
		Me.lblSntpServer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'picStartNtp
		'
		Me.picStartNtp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.picStartNtp.BackColor = System.Drawing.Color.Transparent
		Me.picStartNtp.Cursor = System.Windows.Forms.Cursors.Hand
		Me.picStartNtp.Image = CType(resources.GetObject("picStartNtp.Image"), System.Drawing.Image)
		Me.picStartNtp.Location = New System.Drawing.Point(138, 5)
		Me.picStartNtp.Name = "picStartNtp"
		Me.picStartNtp.Size = New System.Drawing.Size(16, 16)
		Me.picStartNtp.TabIndex = 14
		Me.picStartNtp.TabStop = False
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.Gray
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(172, 2)
		Me.Panel1.TabIndex = 15
		'
		'JiaoShi
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(55, Byte), Integer))
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblTimeOffset)
		Me.Controls.Add(Me.lblResult)
		Me.Controls.Add(Me.lblSntpServer)
		Me.Controls.Add(Me.picStartNtp)
		Me.Name = "JiaoShi"
		Me.Size = New System.Drawing.Size(172, 95)
		CType(Me.picStartNtp, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTimeOffset As System.Windows.Forms.Label
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblSntpServer As System.Windows.Forms.Label
    Friend WithEvents picStartNtp As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
