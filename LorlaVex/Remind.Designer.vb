<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Remind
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Remind))
        Me.btnCancle = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtRemindContent = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.dtpRemindTime = New System.Windows.Forms.DateTimePicker()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cbRemindMode = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lvRemindlist = New System.Windows.Forms.ListView()
        Me.reminddate = New System.Windows.Forms.ColumnHeader()
        Me.remindcontent = New System.Windows.Forms.ColumnHeader()
        Me.remindmode = New System.Windows.Forms.ColumnHeader()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancle
        '
        Me.btnCancle.Location = New System.Drawing.Point(119, 272)
        Me.btnCancle.Name = "btnCancle"
        Me.btnCancle.Size = New System.Drawing.Size(60, 22)
        Me.btnCancle.TabIndex = 25
        Me.btnCancle.Text = "取消(&R)"
        Me.btnCancle.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(51, 272)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(62, 22)
        Me.btnAdd.TabIndex = 24
        Me.btnAdd.Text = "添加(&A)"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtRemindContent)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 120)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(178, 150)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "备忘内容"
        '
        'txtRemindContent
        '
        Me.txtRemindContent.Location = New System.Drawing.Point(11, 20)
        Me.txtRemindContent.Multiline = True
        Me.txtRemindContent.Name = "txtRemindContent"
        Me.txtRemindContent.Size = New System.Drawing.Size(156, 124)
        Me.txtRemindContent.TabIndex = 2
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(421, 278)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(62, 22)
        Me.btnClose.TabIndex = 25
        Me.btnClose.Text = "关闭(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.btnDel.Location = New System.Drawing.Point(351, 278)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(68, 22)
        Me.btnDel.TabIndex = 14
        Me.btnDel.Text = "删除(&D)"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'dtpRemindTime
        '
        Me.dtpRemindTime.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpRemindTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRemindTime.Location = New System.Drawing.Point(13, 18)
        Me.dtpRemindTime.Name = "dtpRemindTime"
        Me.dtpRemindTime.Size = New System.Drawing.Size(154, 28)
        Me.dtpRemindTime.TabIndex = 15
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.GroupBox4)
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.btnCancle)
        Me.Panel3.Controls.Add(Me.btnAdd)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(190, 300)
        Me.Panel3.TabIndex = 17
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cbRemindMode)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 61)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(178, 55)
        Me.GroupBox4.TabIndex = 26
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "提醒方式"
        '
        'cbRemindMode
        '
        Me.cbRemindMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRemindMode.FormattingEnabled = True
        Me.cbRemindMode.Location = New System.Drawing.Point(15, 20)
        Me.cbRemindMode.Name = "cbRemindMode"
        Me.cbRemindMode.Size = New System.Drawing.Size(121, 26)
        Me.cbRemindMode.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dtpRemindTime)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(178, 55)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "提醒时间"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lvRemindlist)
        Me.GroupBox3.Location = New System.Drawing.Point(195, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(288, 272)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "备忘提醒"
        '
        'lvRemindlist
        '
        Me.lvRemindlist.CheckBoxes = True
        Me.lvRemindlist.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.reminddate, Me.remindcontent, Me.remindmode})
        Me.lvRemindlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvRemindlist.FullRowSelect = True
        Me.lvRemindlist.GridLines = True
        Me.lvRemindlist.Location = New System.Drawing.Point(3, 17)
        Me.lvRemindlist.Name = "lvRemindlist"
        Me.lvRemindlist.Size = New System.Drawing.Size(282, 252)
        Me.lvRemindlist.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvRemindlist.TabIndex = 28
        Me.lvRemindlist.UseCompatibleStateImageBehavior = False
        Me.lvRemindlist.View = System.Windows.Forms.View.Details
        '
        'reminddate
        '
        Me.reminddate.Text = "提醒时间"
        Me.reminddate.Width = 101
        '
        'remindcontent
        '
        Me.remindcontent.Text = "提醒内容"
        Me.remindcontent.Width = 103
        '
        'remindmode
        '
        Me.remindmode.Text = "提醒方式"
        Me.remindmode.Width = 110
        '
        'Remind
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(487, 306)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Remind"
        Me.Text = "备忘提醒"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancle As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRemindContent As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents dtpRemindTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lvRemindlist As System.Windows.Forms.ListView
    Friend WithEvents reminddate As System.Windows.Forms.ColumnHeader
    Friend WithEvents remindcontent As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents remindmode As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbRemindMode As System.Windows.Forms.ComboBox
End Class
