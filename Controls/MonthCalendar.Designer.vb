<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonthCalendar
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具修改它。
    '請不要使用程式碼編輯器來修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonthCalendar))
        Me.picNext = New System.Windows.Forms.PictureBox()
        Me.picCurrent = New System.Windows.Forms.PictureBox()
        Me.picPre = New System.Windows.Forms.PictureBox()
        Me.DayPic = New System.Windows.Forms.PictureBox()
        Me.picWeek = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMonth = New System.Windows.Forms.Label()
        Me.lblYear = New System.Windows.Forms.Label()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCurrent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DayPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picNext
        '
        Me.picNext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picNext.BackgroundImage = CType(resources.GetObject("picNext.BackgroundImage"), System.Drawing.Image)
        Me.picNext.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Location = New System.Drawing.Point(100, 96)
        Me.picNext.Name = "picNext"
        Me.picNext.Size = New System.Drawing.Size(11, 11)
        Me.picNext.TabIndex = 17
        Me.picNext.TabStop = False
        '
        'picCurrent
        '
        Me.picCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picCurrent.BackgroundImage = CType(resources.GetObject("picCurrent.BackgroundImage"), System.Drawing.Image)
        Me.picCurrent.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picCurrent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCurrent.Location = New System.Drawing.Point(84, 96)
        Me.picCurrent.Name = "picCurrent"
        Me.picCurrent.Size = New System.Drawing.Size(11, 11)
        Me.picCurrent.TabIndex = 16
        Me.picCurrent.TabStop = False
        '
        'picPre
        '
        Me.picPre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPre.BackgroundImage = CType(resources.GetObject("picPre.BackgroundImage"), System.Drawing.Image)
        Me.picPre.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picPre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPre.Location = New System.Drawing.Point(68, 96)
        Me.picPre.Name = "picPre"
        Me.picPre.Size = New System.Drawing.Size(11, 11)
        Me.picPre.TabIndex = 15
        Me.picPre.TabStop = False
        '
        'DayPic
        '
        Me.DayPic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DayPic.BackColor = System.Drawing.Color.Transparent
        Me.DayPic.Location = New System.Drawing.Point(14, 26)
        Me.DayPic.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.DayPic.Name = "DayPic"
        Me.DayPic.Padding = New System.Windows.Forms.Padding(1)
        Me.DayPic.Size = New System.Drawing.Size(145, 72)
        Me.DayPic.TabIndex = 5
        Me.DayPic.TabStop = False
        '
        'picWeek
        '
        Me.picWeek.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picWeek.BackColor = System.Drawing.Color.Transparent
        Me.picWeek.Location = New System.Drawing.Point(14, 6)
        Me.picWeek.Name = "picWeek"
        Me.picWeek.Size = New System.Drawing.Size(145, 19)
        Me.picWeek.TabIndex = 19
        Me.picWeek.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(172, 2)
        Me.Panel1.TabIndex = 20
        '
        'lblMonth
        '
        Me.lblMonth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMonth.AutoSize = True
        Me.lblMonth.BackColor = System.Drawing.Color.Transparent
        Me.lblMonth.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblMonth.Location = New System.Drawing.Point(117, 95)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New System.Drawing.Size(29, 12)
        Me.lblMonth.TabIndex = 21
        Me.lblMonth.Text = "12月"
        Me.lblMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblYear
        '
        Me.lblYear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblYear.AutoSize = True
        Me.lblYear.BackColor = System.Drawing.Color.Transparent
        Me.lblYear.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblYear.Location = New System.Drawing.Point(21, 95)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(41, 12)
        Me.lblYear.TabIndex = 22
        Me.lblYear.Text = "2011年"
        Me.lblYear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MonthCalendar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.lblYear)
        Me.Controls.Add(Me.lblMonth)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picWeek)
        Me.Controls.Add(Me.picNext)
        Me.Controls.Add(Me.picCurrent)
        Me.Controls.Add(Me.picPre)
        Me.Controls.Add(Me.DayPic)
        Me.Name = "MonthCalendar"
        Me.Size = New System.Drawing.Size(172, 117)
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCurrent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DayPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWeek, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DayPic As System.Windows.Forms.PictureBox
    Friend WithEvents picNext As System.Windows.Forms.PictureBox
    Friend WithEvents picCurrent As System.Windows.Forms.PictureBox
    Friend WithEvents picPre As System.Windows.Forms.PictureBox
    Friend WithEvents picWeek As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblMonth As System.Windows.Forms.Label
    Friend WithEvents lblYear As System.Windows.Forms.Label

End Class
