Partial Class frmTenall2
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTenall2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Vbar = New System.Windows.Forms.VScrollBar()
        Me.Hbar = New System.Windows.Forms.HScrollBar()
        Me.Pic2 = New System.Windows.Forms.PictureBox()
        Me.Pic1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._Option2_4 = New System.Windows.Forms.RadioButton()
        Me._Option2_3 = New System.Windows.Forms.RadioButton()
        Me._Option2_2 = New System.Windows.Forms.RadioButton()
        Me._Option2_1 = New System.Windows.Forms.RadioButton()
        Me._Com1_0 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me._Check1_0 = New System.Windows.Forms.CheckBox()
        Me._Check1_1 = New System.Windows.Forms.CheckBox()
        Me._Check1_2 = New System.Windows.Forms.CheckBox()
        Me._Check1_3 = New System.Windows.Forms.CheckBox()
        Me.ChkDisp2 = New System.Windows.Forms.CheckBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._Option3_3 = New System.Windows.Forms.RadioButton()
        Me._Option3_2 = New System.Windows.Forms.RadioButton()
        Me._Option3_1 = New System.Windows.Forms.RadioButton()
        Me._Option3_0 = New System.Windows.Forms.RadioButton()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Slider1 = New System.Windows.Forms.TrackBar()
        Me._Command2_1 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me._Command1_1 = New System.Windows.Forms.Button()
        Me._Command2_0 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me._Command1_0 = New System.Windows.Forms.Button()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me._Option4_7 = New System.Windows.Forms.RadioButton()
        Me._Option4_10 = New System.Windows.Forms.RadioButton()
        Me._Option4_12 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Pic3 = New System.Windows.Forms.PictureBox()
        Me.Hbar2 = New System.Windows.Forms.HScrollBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.Pic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame3.SuspendLayout()
        CType(Me.Slider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.Pic3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.SystemColors.Control
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(6, 82)
        Me.Command11.Margin = New System.Windows.Forms.Padding(2)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(78, 18)
        Me.Command11.TabIndex = 4
        Me.Command11.Text = "補助一覧表示"
        Me.ToolTip1.SetToolTip(Me.Command11, "補助一覧表示のウインドウを開きます")
        Me.Command11.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.AutoSize = True
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(43, 1)
        Me.Command4.Margin = New System.Windows.Forms.Padding(1)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(75, 21)
        Me.Command4.TabIndex = 31
        Me.Command4.Text = "残り駒処理"
        Me.ToolTip1.SetToolTip(Me.Command4, "残り駒の駒入れを一巡だけ試行します")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command12
        '
        Me.Command12.AutoSize = True
        Me.Command12.BackColor = System.Drawing.SystemColors.Control
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(120, 1)
        Me.Command12.Margin = New System.Windows.Forms.Padding(1)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(91, 21)
        Me.Command12.TabIndex = 32
        Me.Command12.Text = "赤駒自動振替"
        Me.ToolTip1.SetToolTip(Me.Command12, "単駒のうち現在のオプション条件を満足できていない授業をオプションを満足できると" &
        "ころに振替できないか試行を一巡します")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.AutoSize = True
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(213, 1)
        Me.Command10.Margin = New System.Windows.Forms.Padding(1)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(127, 21)
        Me.Command10.TabIndex = 33
        Me.Command10.Text = "最後に外した駒を表示"
        Me.ToolTip1.SetToolTip(Me.Command10, "残り駒の駒入れを一巡だけ試行します")
        Me.Command10.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Vbar
        '
        Me.Vbar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Vbar.Location = New System.Drawing.Point(210, 126)
        Me.Vbar.Maximum = 32776
        Me.Vbar.Name = "Vbar"
        Me.Vbar.Size = New System.Drawing.Size(17, 122)
        Me.Vbar.TabIndex = 35
        Me.Vbar.Value = 1
        '
        'Hbar
        '
        Me.Hbar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Hbar.Location = New System.Drawing.Point(38, 166)
        Me.Hbar.Maximum = 32776
        Me.Hbar.Name = "Hbar"
        Me.Hbar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Hbar.Size = New System.Drawing.Size(106, 17)
        Me.Hbar.TabIndex = 3
        '
        'Pic2
        '
        Me.Pic2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Pic2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Pic2.ForeColor = System.Drawing.Color.Black
        Me.Pic2.Location = New System.Drawing.Point(4, 194)
        Me.Pic2.Margin = New System.Windows.Forms.Padding(2)
        Me.Pic2.Name = "Pic2"
        Me.Pic2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic2.Size = New System.Drawing.Size(152, 48)
        Me.Pic2.TabIndex = 13
        Me.Pic2.TabStop = False
        Me.Pic2.Visible = False
        '
        'Pic1
        '
        Me.Pic1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Pic1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic1.Enabled = False
        Me.Pic1.ErrorImage = Nothing
        Me.Pic1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Pic1.ForeColor = System.Drawing.Color.Black
        Me.Pic1.Location = New System.Drawing.Point(2, 110)
        Me.Pic1.Margin = New System.Windows.Forms.Padding(2)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic1.Size = New System.Drawing.Size(152, 80)
        Me.Pic1.TabIndex = 5
        Me.Pic1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.Frame2)
        Me.Panel1.Controls.Add(Me._Com1_0)
        Me.Panel1.Controls.Add(Me.Command5)
        Me.Panel1.Controls.Add(Me.Command11)
        Me.Panel1.Controls.Add(Me.Frame1)
        Me.Panel1.Controls.Add(Me.Frame5)
        Me.Panel1.Controls.Add(Me.ChkDisp2)
        Me.Panel1.Controls.Add(Me.Frame3)
        Me.Panel1.Controls.Add(Me.Command3)
        Me.Panel1.Controls.Add(Me.Slider1)
        Me.Panel1.Controls.Add(Me._Command2_1)
        Me.Panel1.Controls.Add(Me.Command9)
        Me.Panel1.Controls.Add(Me.Command6)
        Me.Panel1.Controls.Add(Me._Command1_1)
        Me.Panel1.Controls.Add(Me._Command2_0)
        Me.Panel1.Controls.Add(Me.Command8)
        Me.Panel1.Controls.Add(Me.Command7)
        Me.Panel1.Controls.Add(Me._Command1_0)
        Me.Panel1.Controls.Add(Me.Frame4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(476, 106)
        Me.Panel1.TabIndex = 53
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Option2_4)
        Me.Frame2.Controls.Add(Me._Option2_3)
        Me.Frame2.Controls.Add(Me._Option2_2)
        Me.Frame2.Controls.Add(Me._Option2_1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(86, 10)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(84, 86)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "画面デザイン"
        '
        '_Option2_4
        '
        Me._Option2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_4.CausesValidation = False
        Me._Option2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_4.Location = New System.Drawing.Point(2, 66)
        Me._Option2_4.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_4.Name = "_Option2_4"
        Me._Option2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_4.Size = New System.Drawing.Size(78, 14)
        Me._Option2_4.TabIndex = 8
        Me._Option2_4.Tag = 4
        Me._Option2_4.Text = "デザイン４"
        Me._Option2_4.UseVisualStyleBackColor = False
        '
        '_Option2_3
        '
        Me._Option2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_3.CausesValidation = False
        Me._Option2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_3.Location = New System.Drawing.Point(2, 50)
        Me._Option2_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_3.Name = "_Option2_3"
        Me._Option2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_3.Size = New System.Drawing.Size(78, 14)
        Me._Option2_3.TabIndex = 7
        Me._Option2_3.Tag = 3
        Me._Option2_3.Text = "デザイン３"
        Me._Option2_3.UseVisualStyleBackColor = False
        '
        '_Option2_2
        '
        Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_2.CausesValidation = False
        Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_2.Location = New System.Drawing.Point(2, 34)
        Me._Option2_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_2.Name = "_Option2_2"
        Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_2.Size = New System.Drawing.Size(78, 14)
        Me._Option2_2.TabIndex = 6
        Me._Option2_2.Tag = 2
        Me._Option2_2.Text = "デザイン２"
        Me._Option2_2.UseVisualStyleBackColor = False
        '
        '_Option2_1
        '
        Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_1.CausesValidation = False
        Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_1.Location = New System.Drawing.Point(2, 16)
        Me._Option2_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_1.Size = New System.Drawing.Size(78, 14)
        Me._Option2_1.TabIndex = 5
        Me._Option2_1.Tag = 1
        Me._Option2_1.Text = "デザイン１"
        Me._Option2_1.UseVisualStyleBackColor = False
        '
        '_Com1_0
        '
        Me._Com1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Com1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Com1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Com1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Com1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Com1_0.Location = New System.Drawing.Point(6, 6)
        Me._Com1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Com1_0.Name = "_Com1_0"
        Me._Com1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Com1_0.Size = New System.Drawing.Size(78, 20)
        Me._Com1_0.TabIndex = 0
        Me._Com1_0.Tag = 0
        Me._Com1_0.Text = "閉じる"
        Me._Com1_0.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(402, 86)
        Me.Command5.Margin = New System.Windows.Forms.Padding(0)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(74, 16)
        Me.Command5.TabIndex = 30
        Me.Command5.Text = "マークヘルプ"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Option1_2)
        Me.Frame1.Controls.Add(Me._Option1_0)
        Me.Frame1.Controls.Add(Me._Option1_1)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(172, 10)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(62, 86)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "一覧"
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(4, 62)
        Me._Option1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(54, 18)
        Me._Option1_2.TabIndex = 11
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
        Me._Option1_0.Location = New System.Drawing.Point(4, 18)
        Me._Option1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(54, 18)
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
        Me._Option1_1.Location = New System.Drawing.Point(4, 40)
        Me._Option1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(54, 18)
        Me._Option1_1.TabIndex = 10
        Me._Option1_1.TabStop = True
        Me._Option1_1.Tag = 1
        Me._Option1_1.Text = "クラス"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._Check1_0)
        Me.Frame5.Controls.Add(Me._Check1_1)
        Me.Frame5.Controls.Add(Me._Check1_2)
        Me.Frame5.Controls.Add(Me._Check1_3)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(234, 10)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(86, 86)
        Me.Frame5.TabIndex = 12
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "表示項目"
        '
        '_Check1_0
        '
        Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_0.Checked = True
        Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_0.Location = New System.Drawing.Point(6, 14)
        Me._Check1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Check1_0.Name = "_Check1_0"
        Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_0.Size = New System.Drawing.Size(74, 14)
        Me._Check1_0.TabIndex = 12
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
        Me._Check1_1.Location = New System.Drawing.Point(6, 32)
        Me._Check1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Check1_1.Name = "_Check1_1"
        Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_1.Size = New System.Drawing.Size(80, 14)
        Me._Check1_1.TabIndex = 13
        Me._Check1_1.Tag = 1
        Me._Check1_1.Text = "科目(選択)名"
        Me._Check1_1.UseVisualStyleBackColor = False
        '
        '_Check1_2
        '
        Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_2.Location = New System.Drawing.Point(6, 68)
        Me._Check1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Check1_2.Name = "_Check1_2"
        Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_2.Size = New System.Drawing.Size(74, 14)
        Me._Check1_2.TabIndex = 15
        Me._Check1_2.Tag = 2
        Me._Check1_2.Text = "授業ID"
        Me._Check1_2.UseVisualStyleBackColor = False
        '
        '_Check1_3
        '
        Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_3.Location = New System.Drawing.Point(6, 50)
        Me._Check1_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Check1_3.Name = "_Check1_3"
        Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_3.Size = New System.Drawing.Size(74, 14)
        Me._Check1_3.TabIndex = 14
        Me._Check1_3.Tag = 3
        Me._Check1_3.Text = "教室名"
        Me._Check1_3.UseVisualStyleBackColor = False
        '
        'ChkDisp2
        '
        Me.ChkDisp2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkDisp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDisp2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChkDisp2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkDisp2.Location = New System.Drawing.Point(326, 86)
        Me.ChkDisp2.Margin = New System.Windows.Forms.Padding(2)
        Me.ChkDisp2.Name = "ChkDisp2"
        Me.ChkDisp2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkDisp2.Size = New System.Drawing.Size(78, 14)
        Me.ChkDisp2.TabIndex = 29
        Me.ChkDisp2.Text = "４行補助表示"
        Me.ChkDisp2.UseVisualStyleBackColor = False
        Me.ChkDisp2.Visible = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._Option3_3)
        Me.Frame3.Controls.Add(Me._Option3_2)
        Me.Frame3.Controls.Add(Me._Option3_1)
        Me.Frame3.Controls.Add(Me._Option3_0)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(326, 60)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(146, 26)
        Me.Frame3.TabIndex = 25
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "残り駒欄の表示数"
        '
        '_Option3_3
        '
        Me._Option3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_3.Location = New System.Drawing.Point(110, 10)
        Me._Option3_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Option3_3.Name = "_Option3_3"
        Me._Option3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_3.Size = New System.Drawing.Size(35, 14)
        Me._Option3_3.TabIndex = 28
        Me._Option3_3.TabStop = True
        Me._Option3_3.Tag = 3
        Me._Option3_3.Text = "40"
        Me._Option3_3.UseVisualStyleBackColor = False
        '
        '_Option3_2
        '
        Me._Option3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_2.Location = New System.Drawing.Point(76, 10)
        Me._Option3_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Option3_2.Name = "_Option3_2"
        Me._Option3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_2.Size = New System.Drawing.Size(35, 14)
        Me._Option3_2.TabIndex = 27
        Me._Option3_2.TabStop = True
        Me._Option3_2.Tag = 2
        Me._Option3_2.Text = "30"
        Me._Option3_2.UseVisualStyleBackColor = False
        '
        '_Option3_1
        '
        Me._Option3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_1.Location = New System.Drawing.Point(42, 10)
        Me._Option3_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Option3_1.Name = "_Option3_1"
        Me._Option3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_1.Size = New System.Drawing.Size(35, 14)
        Me._Option3_1.TabIndex = 26
        Me._Option3_1.TabStop = True
        Me._Option3_1.Tag = 1
        Me._Option3_1.Text = "20"
        Me._Option3_1.UseVisualStyleBackColor = False
        '
        '_Option3_0
        '
        Me._Option3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_0.Location = New System.Drawing.Point(6, 10)
        Me._Option3_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Option3_0.Name = "_Option3_0"
        Me._Option3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_0.Size = New System.Drawing.Size(35, 14)
        Me._Option3_0.TabIndex = 25
        Me._Option3_0.TabStop = True
        Me._Option3_0.Tag = 0
        Me._Option3_0.Text = "10"
        Me._Option3_0.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(6, 26)
        Me.Command3.Margin = New System.Windows.Forms.Padding(2)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(78, 18)
        Me.Command3.TabIndex = 1
        Me.Command3.Text = "全体オプション"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Slider1
        '
        Me.Slider1.AutoSize = False
        Me.Slider1.Location = New System.Drawing.Point(356, 22)
        Me.Slider1.Margin = New System.Windows.Forms.Padding(0)
        Me.Slider1.Name = "Slider1"
        Me.Slider1.Size = New System.Drawing.Size(38, 14)
        Me.Slider1.TabIndex = 50
        Me.Slider1.TabStop = False
        Me.Slider1.TickStyle = System.Windows.Forms.TickStyle.None
        Me.Slider1.Value = 10
        '
        '_Command2_1
        '
        Me._Command2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_1.Location = New System.Drawing.Point(450, 20)
        Me._Command2_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Command2_1.Name = "_Command2_1"
        Me._Command2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_1.Size = New System.Drawing.Size(20, 18)
        Me._Command2_1.TabIndex = 21
        Me._Command2_1.Tag = 1
        Me._Command2_1.Text = ">>|"
        Me._Command2_1.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(322, 2)
        Me.Command9.Margin = New System.Windows.Forms.Padding(2)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(74, 18)
        Me.Command9.TabIndex = 16
        Me.Command9.Text = "横幅一杯"
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(6, 46)
        Me.Command6.Margin = New System.Windows.Forms.Padding(2)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(78, 18)
        Me.Command6.TabIndex = 2
        Me.Command6.Text = "一手戻し"
        Me.Command6.UseVisualStyleBackColor = False
        '
        '_Command1_1
        '
        Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_1.Location = New System.Drawing.Point(322, 20)
        Me._Command1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_1.Size = New System.Drawing.Size(34, 18)
        Me._Command1_1.TabIndex = 18
        Me._Command1_1.Tag = 1
        Me._Command1_1.Text = "縮小"
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        '_Command2_0
        '
        Me._Command2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_0.Location = New System.Drawing.Point(430, 20)
        Me._Command2_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Command2_0.Name = "_Command2_0"
        Me._Command2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_0.Size = New System.Drawing.Size(20, 18)
        Me._Command2_0.TabIndex = 20
        Me._Command2_0.Tag = 0
        Me._Command2_0.Text = "|<<"
        Me._Command2_0.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.SystemColors.Control
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(6, 64)
        Me.Command8.Margin = New System.Windows.Forms.Padding(2)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(78, 18)
        Me.Command8.TabIndex = 3
        Me.Command8.Text = "一手戻しUndo"
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(396, 2)
        Me.Command7.Margin = New System.Windows.Forms.Padding(2)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(74, 18)
        Me.Command7.TabIndex = 17
        Me.Command7.Text = "全体表示"
        Me.Command7.UseVisualStyleBackColor = False
        '
        '_Command1_0
        '
        Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_0.Location = New System.Drawing.Point(394, 20)
        Me._Command1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Command1_0.Name = "_Command1_0"
        Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_0.Size = New System.Drawing.Size(34, 18)
        Me._Command1_0.TabIndex = 19
        Me._Command1_0.Tag = 0
        Me._Command1_0.Text = "拡大"
        Me._Command1_0.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._Option4_7)
        Me.Frame4.Controls.Add(Me._Option4_10)
        Me.Frame4.Controls.Add(Me._Option4_12)
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(326, 38)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(0)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(146, 22)
        Me.Frame4.TabIndex = 22
        Me.Frame4.TabStop = False
        '
        '_Option4_7
        '
        Me._Option4_7.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_7.Location = New System.Drawing.Point(116, 6)
        Me._Option4_7.Margin = New System.Windows.Forms.Padding(2)
        Me._Option4_7.Name = "_Option4_7"
        Me._Option4_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_7.Size = New System.Drawing.Size(26, 14)
        Me._Option4_7.TabIndex = 24
        Me._Option4_7.TabStop = True
        Me._Option4_7.Tag = "7"
        Me._Option4_7.Text = "小"
        Me._Option4_7.UseVisualStyleBackColor = False
        '
        '_Option4_10
        '
        Me._Option4_10.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_10.Location = New System.Drawing.Point(88, 6)
        Me._Option4_10.Margin = New System.Windows.Forms.Padding(2)
        Me._Option4_10.Name = "_Option4_10"
        Me._Option4_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_10.Size = New System.Drawing.Size(26, 14)
        Me._Option4_10.TabIndex = 23
        Me._Option4_10.TabStop = True
        Me._Option4_10.Tag = 10
        Me._Option4_10.Text = "中"
        Me._Option4_10.UseVisualStyleBackColor = False
        '
        '_Option4_12
        '
        Me._Option4_12.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_12.Location = New System.Drawing.Point(60, 6)
        Me._Option4_12.Margin = New System.Windows.Forms.Padding(2)
        Me._Option4_12.Name = "_Option4_12"
        Me._Option4_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_12.Size = New System.Drawing.Size(26, 14)
        Me._Option4_12.TabIndex = 22
        Me._Option4_12.TabStop = True
        Me._Option4_12.Tag = 12
        Me._Option4_12.Text = "大"
        Me._Option4_12.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(50, 12)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "文字サイズ"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Pic3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Command10, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Hbar2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Command12, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Command4, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(480, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(370, 110)
        Me.TableLayoutPanel1.TabIndex = 51
        '
        'Pic3
        '
        Me.Pic3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Pic3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.Pic3, 5)
        Me.Pic3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pic3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Pic3.ForeColor = System.Drawing.Color.Black
        Me.Pic3.Location = New System.Drawing.Point(2, 25)
        Me.Pic3.Margin = New System.Windows.Forms.Padding(2)
        Me.Pic3.Name = "Pic3"
        Me.Pic3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic3.Size = New System.Drawing.Size(366, 32)
        Me.Pic3.TabIndex = 16
        Me.Pic3.TabStop = False
        Me.Pic3.Visible = False
        '
        'Hbar2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Hbar2, 5)
        Me.Hbar2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Hbar2.Location = New System.Drawing.Point(0, 59)
        Me.Hbar2.Maximum = 32776
        Me.Hbar2.Name = "Hbar2"
        Me.Hbar2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Hbar2.Size = New System.Drawing.Size(306, 16)
        Me.Hbar2.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(2, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(38, 23)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = " 残り駒"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(850, 110)
        Me.TableLayoutPanel2.TabIndex = 53
        '
        'frmTenall2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(850, 562)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.Vbar)
        Me.Controls.Add(Me.Pic1)
        Me.Controls.Add(Me.Pic2)
        Me.Controls.Add(Me.Hbar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(624, 556)
        Me.Name = "frmTenall2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "ＡＩ一覧表示"
        CType(Me.Pic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        CType(Me.Slider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.Pic3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
