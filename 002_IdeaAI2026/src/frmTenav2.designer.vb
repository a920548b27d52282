Partial Class frmTenav2
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTenav2))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me._Option4_12 = New System.Windows.Forms.RadioButton
		Me._Option4_10 = New System.Windows.Forms.RadioButton
		Me._Option4_7 = New System.Windows.Forms.RadioButton
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me._Check1_0 = New System.Windows.Forms.CheckBox
		Me._Check1_1 = New System.Windows.Forms.CheckBox
		Me._Check1_2 = New System.Windows.Forms.CheckBox
		Me._Check1_3 = New System.Windows.Forms.CheckBox
		Me.Command9 = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me._Option2_4 = New System.Windows.Forms.RadioButton
		Me._Option2_3 = New System.Windows.Forms.RadioButton
		Me._Option2_2 = New System.Windows.Forms.RadioButton
		Me._Option2_1 = New System.Windows.Forms.RadioButton
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Command7 = New System.Windows.Forms.Button
		Me._Command2_1 = New System.Windows.Forms.Button
		Me._Command2_0 = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._Option1_2 = New System.Windows.Forms.RadioButton
		Me._Option1_0 = New System.Windows.Forms.RadioButton
		Me._Option1_1 = New System.Windows.Forms.RadioButton
		Me._Com1_0 = New System.Windows.Forms.Button
		Me.Pic1 = New System.Windows.Forms.PictureBox
		Me.Vbar = New System.Windows.Forms.VScrollBar
		Me.Hbar = New System.Windows.Forms.HScrollBar
		Me._Command1_0 = New System.Windows.Forms.Button
		Me._Command1_1 = New System.Windows.Forms.Button
		Me.Slider1 = New System.Windows.Forms.TrackBar
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Frame4.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.Pic1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Slider1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me._Option4_12)
		Me.Frame4.Controls.Add(Me._Option4_10)
		Me.Frame4.Controls.Add(Me._Option4_7)
		Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(318, 51)
		Me.Frame4.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(120, 26)
		Me.Frame4.TabIndex = 26
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "文字サイズ"
		'
		'_Option4_12
		'
		Me._Option4_12.BackColor = System.Drawing.SystemColors.Control
		Me._Option4_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option4_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option4_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option4_12.Location = New System.Drawing.Point(6, 8)
		Me._Option4_12.Margin = New System.Windows.Forms.Padding(2)
		Me._Option4_12.Name = "_Option4_12"
		Me._Option4_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option4_12.Size = New System.Drawing.Size(34, 14)
		Me._Option4_12.TabIndex = 29
		Me._Option4_12.TabStop = True
		Me._Option4_12.Tag = 12
		Me._Option4_12.Text = "大"
		Me._Option4_12.UseVisualStyleBackColor = False
		'
		'_Option4_10
		'
		Me._Option4_10.BackColor = System.Drawing.SystemColors.Control
		Me._Option4_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option4_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option4_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option4_10.Location = New System.Drawing.Point(44, 8)
		Me._Option4_10.Margin = New System.Windows.Forms.Padding(2)
		Me._Option4_10.Name = "_Option4_10"
		Me._Option4_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option4_10.Size = New System.Drawing.Size(34, 14)
		Me._Option4_10.TabIndex = 28
		Me._Option4_10.TabStop = True
		Me._Option4_10.Tag = 10
		Me._Option4_10.Text = "中"
		Me._Option4_10.UseVisualStyleBackColor = False
		'
		'_Option4_7
		'
		Me._Option4_7.BackColor = System.Drawing.SystemColors.Control
		Me._Option4_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option4_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option4_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option4_7.Location = New System.Drawing.Point(78, 8)
		Me._Option4_7.Margin = New System.Windows.Forms.Padding(2)
		Me._Option4_7.Name = "_Option4_7"
		Me._Option4_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option4_7.Size = New System.Drawing.Size(32, 14)
		Me._Option4_7.TabIndex = 27
		Me._Option4_7.TabStop = True
		Me._Option4_7.Tag = 7
		Me._Option4_7.Text = "小"
		Me._Option4_7.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me._Check1_0)
		Me.Frame3.Controls.Add(Me._Check1_1)
		Me.Frame3.Controls.Add(Me._Check1_2)
		Me.Frame3.Controls.Add(Me._Check1_3)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(222, 3)
		Me.Frame3.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(90, 73)
		Me.Frame3.TabIndex = 21
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "表示項目"
		'
		'_Check1_0
		'
		Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_0.Checked = True
		Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
		Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_0.Location = New System.Drawing.Point(4, 10)
		Me._Check1_0.Margin = New System.Windows.Forms.Padding(2)
		Me._Check1_0.Name = "_Check1_0"
		Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_0.Size = New System.Drawing.Size(74, 14)
		Me._Check1_0.TabIndex = 25
		Me._Check1_0.Tag = 0
		Me._Check1_0.Text = "先生名"
		Me._Check1_0.UseVisualStyleBackColor = False
		'
		'_Check1_1
		'
		Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_1.Checked = True
		Me._Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
		Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_1.Location = New System.Drawing.Point(4, 26)
		Me._Check1_1.Margin = New System.Windows.Forms.Padding(2)
		Me._Check1_1.Name = "_Check1_1"
		Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_1.Size = New System.Drawing.Size(80, 14)
		Me._Check1_1.TabIndex = 24
		Me._Check1_1.Tag = 1
		Me._Check1_1.Text = "科目(選択)名"
		Me._Check1_1.UseVisualStyleBackColor = False
		'
		'_Check1_2
		'
		Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_2.Location = New System.Drawing.Point(4, 57)
		Me._Check1_2.Margin = New System.Windows.Forms.Padding(2)
		Me._Check1_2.Name = "_Check1_2"
		Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_2.Size = New System.Drawing.Size(74, 14)
		Me._Check1_2.TabIndex = 23
		Me._Check1_2.Tag = 2
		Me._Check1_2.Text = "授業ID"
		Me._Check1_2.UseVisualStyleBackColor = False
		'
		'_Check1_3
		'
		Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_3.Location = New System.Drawing.Point(4, 42)
		Me._Check1_3.Margin = New System.Windows.Forms.Padding(2)
		Me._Check1_3.Name = "_Check1_3"
		Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_3.Size = New System.Drawing.Size(74, 14)
		Me._Check1_3.TabIndex = 22
		Me._Check1_3.Tag = 3
		Me._Check1_3.Text = "教室名"
		Me._Check1_3.UseVisualStyleBackColor = False
		'
		'Command9
		'
		Me.Command9.BackColor = System.Drawing.SystemColors.Control
		Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command9.Location = New System.Drawing.Point(314, 2)
		Me.Command9.Margin = New System.Windows.Forms.Padding(2)
		Me.Command9.Name = "Command9"
		Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command9.Size = New System.Drawing.Size(60, 18)
		Me.Command9.TabIndex = 19
		Me.Command9.Text = "横幅一杯"
		Me.Command9.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me._Option2_4)
		Me.Frame2.Controls.Add(Me._Option2_3)
		Me.Frame2.Controls.Add(Me._Option2_2)
		Me.Frame2.Controls.Add(Me._Option2_1)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(62, 3)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(90, 73)
		Me.Frame2.TabIndex = 15
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "画面デザイン"
		'
		'_Option2_4
		'
		Me._Option2_4.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_4.Location = New System.Drawing.Point(4, 55)
		Me._Option2_4.Margin = New System.Windows.Forms.Padding(2)
		Me._Option2_4.Name = "_Option2_4"
		Me._Option2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_4.Size = New System.Drawing.Size(80, 14)
		Me._Option2_4.TabIndex = 20
		Me._Option2_4.TabStop = True
		Me._Option2_4.Tag = 4
		Me._Option2_4.Text = "デザイン４"
		Me._Option2_4.UseVisualStyleBackColor = False
		'
		'_Option2_3
		'
		Me._Option2_3.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_3.Location = New System.Drawing.Point(4, 41)
		Me._Option2_3.Margin = New System.Windows.Forms.Padding(2)
		Me._Option2_3.Name = "_Option2_3"
		Me._Option2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_3.Size = New System.Drawing.Size(80, 14)
		Me._Option2_3.TabIndex = 18
		Me._Option2_3.TabStop = True
		Me._Option2_3.Tag = 3
		Me._Option2_3.Text = "デザイン３"
		Me._Option2_3.UseVisualStyleBackColor = False
		'
		'_Option2_2
		'
		Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_2.Location = New System.Drawing.Point(4, 26)
		Me._Option2_2.Margin = New System.Windows.Forms.Padding(2)
		Me._Option2_2.Name = "_Option2_2"
		Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_2.Size = New System.Drawing.Size(80, 14)
		Me._Option2_2.TabIndex = 17
		Me._Option2_2.TabStop = True
		Me._Option2_2.Tag = 2
		Me._Option2_2.Text = "デザイン２"
		Me._Option2_2.UseVisualStyleBackColor = False
		'
		'_Option2_1
		'
		Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_1.Location = New System.Drawing.Point(4, 12)
		Me._Option2_1.Margin = New System.Windows.Forms.Padding(2)
		Me._Option2_1.Name = "_Option2_1"
		Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_1.Size = New System.Drawing.Size(80, 14)
		Me._Option2_1.TabIndex = 16
		Me._Option2_1.TabStop = True
		Me._Option2_1.Tag = 1
		Me._Option2_1.Text = "デザイン１"
		Me._Option2_1.UseVisualStyleBackColor = False
		'
		'Timer1
		'
		Me.Timer1.Interval = 1000
		'
		'Command7
		'
		Me.Command7.BackColor = System.Drawing.SystemColors.Control
		Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command7.Location = New System.Drawing.Point(376, 2)
		Me.Command7.Margin = New System.Windows.Forms.Padding(2)
		Me.Command7.Name = "Command7"
		Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command7.Size = New System.Drawing.Size(60, 18)
		Me.Command7.TabIndex = 12
		Me.Command7.Text = "全体表示"
		Me.Command7.UseVisualStyleBackColor = False
		'
		'_Command2_1
		'
		Me._Command2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command2_1.Location = New System.Drawing.Point(376, 20)
		Me._Command2_1.Margin = New System.Windows.Forms.Padding(2)
		Me._Command2_1.Name = "_Command2_1"
		Me._Command2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command2_1.Size = New System.Drawing.Size(60, 14)
		Me._Command2_1.TabIndex = 11
		Me._Command2_1.Tag = 1
		Me._Command2_1.Text = ">>|"
		Me._Command2_1.UseVisualStyleBackColor = False
		'
		'_Command2_0
		'
		Me._Command2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command2_0.Location = New System.Drawing.Point(314, 20)
		Me._Command2_0.Margin = New System.Windows.Forms.Padding(2)
		Me._Command2_0.Name = "_Command2_0"
		Me._Command2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command2_0.Size = New System.Drawing.Size(60, 14)
		Me._Command2_0.TabIndex = 10
		Me._Command2_0.Tag = 0
		Me._Command2_0.Text = "|<<"
		Me._Command2_0.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._Option1_2)
		Me.Frame1.Controls.Add(Me._Option1_0)
		Me.Frame1.Controls.Add(Me._Option1_1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(158, 3)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(62, 73)
		Me.Frame1.TabIndex = 7
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "一覧"
		'
		'_Option1_2
		'
		Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_2.Location = New System.Drawing.Point(4, 49)
		Me._Option1_2.Margin = New System.Windows.Forms.Padding(2)
		Me._Option1_2.Name = "_Option1_2"
		Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_2.Size = New System.Drawing.Size(46, 16)
		Me._Option1_2.TabIndex = 13
		Me._Option1_2.TabStop = True
		Me._Option1_2.Tag = 2
		Me._Option1_2.Text = "教室"
		Me._Option1_2.UseVisualStyleBackColor = False
		'
		'_Option1_0
		'
		Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_0.Location = New System.Drawing.Point(4, 14)
		Me._Option1_0.Margin = New System.Windows.Forms.Padding(2)
		Me._Option1_0.Name = "_Option1_0"
		Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_0.Size = New System.Drawing.Size(46, 16)
		Me._Option1_0.TabIndex = 9
		Me._Option1_0.TabStop = True
		Me._Option1_0.Tag = 0
		Me._Option1_0.Text = "先生"
		Me._Option1_0.UseVisualStyleBackColor = False
		'
		'_Option1_1
		'
		Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_1.Checked = True
		Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_1.Location = New System.Drawing.Point(4, 31)
		Me._Option1_1.Margin = New System.Windows.Forms.Padding(2)
		Me._Option1_1.Name = "_Option1_1"
		Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_1.Size = New System.Drawing.Size(52, 16)
		Me._Option1_1.TabIndex = 8
		Me._Option1_1.TabStop = True
		Me._Option1_1.Tag = 1
		Me._Option1_1.Text = "クラス"
		Me._Option1_1.UseVisualStyleBackColor = False
		'
		'_Com1_0
		'
		Me._Com1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Com1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Com1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Com1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Com1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Com1_0.Location = New System.Drawing.Point(2, 9)
		Me._Com1_0.Margin = New System.Windows.Forms.Padding(2)
		Me._Com1_0.Name = "_Com1_0"
		Me._Com1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Com1_0.Size = New System.Drawing.Size(52, 64)
		Me._Com1_0.TabIndex = 6
		Me._Com1_0.Tag = 0
		Me._Com1_0.Text = "閉じる"
		Me._Com1_0.UseVisualStyleBackColor = False
		'
		'Pic1
		'
		Me.Pic1.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.Pic1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Pic1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Pic1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Pic1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Pic1.ForeColor = System.Drawing.Color.Black
		Me.Pic1.Location = New System.Drawing.Point(2, 87)
		Me.Pic1.Margin = New System.Windows.Forms.Padding(2)
		Me.Pic1.Name = "Pic1"
		Me.Pic1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Pic1.Size = New System.Drawing.Size(784, 330)
		Me.Pic1.TabIndex = 5
		Me.Pic1.TabStop = False
		Me.Pic1.Tag = 0
		'
		'Vbar
		'
		Me.Vbar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Vbar.Location = New System.Drawing.Point(788, 85)
		Me.Vbar.Maximum = 32776
		Me.Vbar.Name = "Vbar"
		Me.Vbar.Size = New System.Drawing.Size(17, 122)
		Me.Vbar.TabIndex = 4
		Me.Vbar.Value = 1
		'
		'Hbar
		'
		Me.Hbar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Hbar.Location = New System.Drawing.Point(0, 419)
		Me.Hbar.Maximum = 32776
		Me.Hbar.Name = "Hbar"
		Me.Hbar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Hbar.Size = New System.Drawing.Size(106, 17)
		Me.Hbar.TabIndex = 3
		'
		'_Command1_0
		'
		Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command1_0.Location = New System.Drawing.Point(402, 34)
		Me._Command1_0.Margin = New System.Windows.Forms.Padding(2)
		Me._Command1_0.Name = "_Command1_0"
		Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command1_0.Size = New System.Drawing.Size(34, 17)
		Me._Command1_0.TabIndex = 2
		Me._Command1_0.Tag = 0
		Me._Command1_0.Text = "拡大"
		Me._Command1_0.UseVisualStyleBackColor = False
		'
		'_Command1_1
		'
		Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command1_1.Location = New System.Drawing.Point(314, 34)
		Me._Command1_1.Margin = New System.Windows.Forms.Padding(2)
		Me._Command1_1.Name = "_Command1_1"
		Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command1_1.Size = New System.Drawing.Size(34, 17)
		Me._Command1_1.TabIndex = 1
		Me._Command1_1.Tag = 1
		Me._Command1_1.Text = "縮小"
		Me._Command1_1.UseVisualStyleBackColor = False
		'
		'Slider1
		'
		Me.Slider1.AutoSize = False
		Me.Slider1.Location = New System.Drawing.Point(352, 37)
		Me.Slider1.Margin = New System.Windows.Forms.Padding(2)
		Me.Slider1.Name = "Slider1"
		Me.Slider1.Size = New System.Drawing.Size(48, 13)
		Me.Slider1.TabIndex = 0
		Me.Slider1.TickStyle = System.Windows.Forms.TickStyle.None
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.TableLayoutPanel1.Controls.Add(Me.Hbar, 0, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.Vbar, 1, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.Pic1, 0, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 3
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(805, 436)
		Me.TableLayoutPanel1.TabIndex = 27
		'
		'Panel1
		'
		Me.Panel1.AutoSize = True
		Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 2)
		Me.Panel1.Controls.Add(Me._Com1_0)
		Me.Panel1.Controls.Add(Me.Frame4)
		Me.Panel1.Controls.Add(Me.Slider1)
		Me.Panel1.Controls.Add(Me.Frame3)
		Me.Panel1.Controls.Add(Me._Command1_1)
		Me.Panel1.Controls.Add(Me.Command9)
		Me.Panel1.Controls.Add(Me._Command1_0)
		Me.Panel1.Controls.Add(Me.Frame2)
		Me.Panel1.Controls.Add(Me.Frame1)
		Me.Panel1.Controls.Add(Me.Command7)
		Me.Panel1.Controls.Add(Me._Command2_0)
		Me.Panel1.Controls.Add(Me._Command2_1)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(3, 3)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(799, 79)
		Me.Panel1.TabIndex = 6
		'
		'frmTenav2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(805, 436)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Margin = New System.Windows.Forms.Padding(2)
		Me.MinimumSize = New System.Drawing.Size(507, 264)
		Me.Name = "frmTenav2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "補助一覧表示"
		Me.Frame4.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		CType(Me.Pic1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Slider1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
