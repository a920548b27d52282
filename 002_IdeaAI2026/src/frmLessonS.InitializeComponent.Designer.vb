Partial Class frmLessonS
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "

	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLessonS))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me.Combo1 = New System.Windows.Forms.ComboBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me._Command3_4 = New System.Windows.Forms.Button
		Me._Command3_3 = New System.Windows.Forms.Button
		Me._Command3_2 = New System.Windows.Forms.Button
		Me._Command3_0 = New System.Windows.Forms.Button
		Me._Command3_1 = New System.Windows.Forms.Button
		Me._Picture2_1 = New System.Windows.Forms.PictureBox
		Me._Picture2_41 = New System.Windows.Forms.PictureBox
		Me._Label2_1 = New System.Windows.Forms.Label
		Me._Label2_0 = New System.Windows.Forms.Label
		Me.Check2DayRun = New System.Windows.Forms.CheckBox
		Me.Check4 = New System.Windows.Forms.CheckBox
		Me.Check2PerDay = New System.Windows.Forms.CheckBox
		Me.PicJ = New System.Windows.Forms.PictureBox
		Me.PicY = New System.Windows.Forms.PictureBox
		Me.Check2DayWKEND = New System.Windows.Forms.CheckBox
		Me.CheckCareAFTN = New System.Windows.Forms.CheckBox
		Me.Check2PDEach = New System.Windows.Forms.CheckBox
		Me.CheckBSpecialP = New System.Windows.Forms.CheckBox
		Me.Check2DayOnly2 = New System.Windows.Forms.CheckBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.RadioB_2PD_Any = New System.Windows.Forms.RadioButton
		Me.TextB_2PD_N = New IdeaAI2026.REMOVEcrlfTextBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._OptGaku_0 = New System.Windows.Forms.RadioButton
		Me._OptGaku_6 = New System.Windows.Forms.RadioButton
		Me._OptGaku_5 = New System.Windows.Forms.RadioButton
		Me._OptGaku_4 = New System.Windows.Forms.RadioButton
		Me._OptGaku_3 = New System.Windows.Forms.RadioButton
		Me._OptGaku_2 = New System.Windows.Forms.RadioButton
		Me._OptGaku_1 = New System.Windows.Forms.RadioButton
		Me.Command6 = New System.Windows.Forms.Button
		Me.Command5 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.Command9 = New System.Windows.Forms.Button
		Me.Command10 = New System.Windows.Forms.Button
		Me._Command7_6 = New System.Windows.Forms.Button
		Me._Command7_5 = New System.Windows.Forms.Button
		Me._Command7_4 = New System.Windows.Forms.Button
		Me._Command7_3 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.comMODE = New System.Windows.Forms.Button
		Me.Picture3 = New System.Windows.Forms.PictureBox
		Me.lblLesson = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me._txtName_0 = New IdeaAI2026.REMOVEcrlfTextBox
		Me._txtName_1 = New IdeaAI2026.REMOVEcrlfTextBox
		Me._txtName_2 = New IdeaAI2026.REMOVEcrlfTextBox
		Me._Text1_2 = New IdeaAI2026.REMOVEcrlfTextBox
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.Panel2PDEach = New System.Windows.Forms.Panel
		Me.RadioB_2PD_N = New System.Windows.Forms.RadioButton
		Me.Frame2.SuspendLayout()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		Me.Frame3.SuspendLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.Panel2PDEach.SuspendLayout()
		Me.SuspendLayout()
		'
		'Check1
		'
		Me.Check1.BackColor = System.Drawing.SystemColors.Control
		Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check1.Location = New System.Drawing.Point(6, 6)
		Me.Check1.Name = "Check1"
		Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check1.Size = New System.Drawing.Size(232, 13)
		Me.Check1.TabIndex = 36
		Me.Check1.Text = "授業としてカウントしない(ノーカウント)"
		Me.ToolTip1.SetToolTip(Me.Check1, "会議など授業としてカウントしたくない科目にチェックを付けます")
		Me.Check1.UseVisualStyleBackColor = False
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Location = New System.Drawing.Point(83, 60)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(72, 18)
		Me.Combo2.TabIndex = 33
		Me.ToolTip1.SetToolTip(Me.Combo2, "学年を選択します（省略可）")
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.SystemColors.Window
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Location = New System.Drawing.Point(3, 60)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo1.Size = New System.Drawing.Size(72, 18)
		Me.Combo1.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.Combo1, "特別教室で授業する場合に指定します")
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me._Command3_4)
		Me.Frame2.Controls.Add(Me._Command3_3)
		Me.Frame2.Controls.Add(Me._Command3_2)
		Me.Frame2.Controls.Add(Me._Command3_0)
		Me.Frame2.Controls.Add(Me._Command3_1)
		Me.Frame2.Controls.Add(Me._Picture2_1)
		Me.Frame2.Controls.Add(Me._Picture2_41)
		Me.Frame2.Controls.Add(Me._Label2_1)
		Me.Frame2.Controls.Add(Me._Label2_0)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(5, 139)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(81, 153)
		Me.Frame2.TabIndex = 27
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "設定モード"
		Me.ToolTip1.SetToolTip(Me.Frame2, "右の時間割をクリックして設定")
		'
		'_Command3_4
		'
		Me._Command3_4.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_4.Location = New System.Drawing.Point(5, 94)
		Me._Command3_4.Name = "_Command3_4"
		Me._Command3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_4.Size = New System.Drawing.Size(71, 17)
		Me._Command3_4.TabIndex = 47
		Me._Command3_4.Tag = 4
		Me._Command3_4.Text = "2・4を禁制に"
		Me.ToolTip1.SetToolTip(Me._Command3_4, "右の基本設定を貼付用に記憶します")
		Me._Command3_4.UseVisualStyleBackColor = False
		'
		'_Command3_3
		'
		Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_3.Location = New System.Drawing.Point(40, 111)
		Me._Command3_3.Name = "_Command3_3"
		Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_3.Size = New System.Drawing.Size(35, 17)
		Me._Command3_3.TabIndex = 39
		Me._Command3_3.Tag = 3
		Me._Command3_3.Text = "全解除"
		Me.ToolTip1.SetToolTip(Me._Command3_3, "右の基本設定を貼付用に記憶します")
		Me._Command3_3.UseVisualStyleBackColor = False
		'
		'_Command3_2
		'
		Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_2.Location = New System.Drawing.Point(5, 111)
		Me._Command3_2.Name = "_Command3_2"
		Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_2.Size = New System.Drawing.Size(35, 17)
		Me._Command3_2.TabIndex = 38
		Me._Command3_2.Tag = 2
		Me._Command3_2.Text = "全禁制"
		Me.ToolTip1.SetToolTip(Me._Command3_2, "右の基本設定を貼付用に記憶します")
		Me._Command3_2.UseVisualStyleBackColor = False
		'
		'_Command3_0
		'
		Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_0.Location = New System.Drawing.Point(5, 132)
		Me._Command3_0.Name = "_Command3_0"
		Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_0.Size = New System.Drawing.Size(35, 17)
		Me._Command3_0.TabIndex = 16
		Me._Command3_0.Tag = 0
		Me._Command3_0.Text = "複写"
		Me.ToolTip1.SetToolTip(Me._Command3_0, "右の基本設定を貼付用に記憶します")
		Me._Command3_0.UseVisualStyleBackColor = False
		'
		'_Command3_1
		'
		Me._Command3_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_1.Location = New System.Drawing.Point(40, 132)
		Me._Command3_1.Name = "_Command3_1"
		Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_1.Size = New System.Drawing.Size(35, 17)
		Me._Command3_1.TabIndex = 17
		Me._Command3_1.Tag = 1
		Me._Command3_1.Text = "貼付"
		Me.ToolTip1.SetToolTip(Me._Command3_1, "複写で記憶した内容を貼り付けます")
		Me._Command3_1.UseVisualStyleBackColor = False
		'
		'_Picture2_1
		'
		Me._Picture2_1.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_1.Location = New System.Drawing.Point(27, 72)
		Me._Picture2_1.Name = "_Picture2_1"
		Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_1.Size = New System.Drawing.Size(19, 17)
		Me._Picture2_1.TabIndex = 29
		Me._Picture2_1.TabStop = False
		Me._Picture2_1.Tag = 1
		Me.ToolTip1.SetToolTip(Me._Picture2_1, "授業を配置できる時間")
		'
		'_Picture2_41
		'
		Me._Picture2_41.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_41.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_41.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_41.Location = New System.Drawing.Point(27, 32)
		Me._Picture2_41.Name = "_Picture2_41"
		Me._Picture2_41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_41.Size = New System.Drawing.Size(19, 17)
		Me._Picture2_41.TabIndex = 28
		Me._Picture2_41.TabStop = False
		Me._Picture2_41.Tag = 33
		Me.ToolTip1.SetToolTip(Me._Picture2_41, "禁制の時間から授業の配置を開始しません")
		'
		'_Label2_1
		'
		Me._Label2_1.AutoSize = True
		Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_1.Location = New System.Drawing.Point(18, 58)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(38, 11)
		Me._Label2_1.TabIndex = 32
		Me._Label2_1.Text = "授業可"
		'
		'_Label2_0
		'
		Me._Label2_0.AutoSize = True
		Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_0.Location = New System.Drawing.Point(18, 18)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(49, 11)
		Me._Label2_0.TabIndex = 31
		Me._Label2_0.Text = "科目禁制"
		'
		'Check2DayRun
		'
		Me.Check2DayRun.BackColor = System.Drawing.SystemColors.Control
		Me.Check2DayRun.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check2DayRun.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check2DayRun.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check2DayRun.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check2DayRun.Location = New System.Drawing.Point(6, 22)
		Me.Check2DayRun.Name = "Check2DayRun"
		Me.Check2DayRun.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check2DayRun.Size = New System.Drawing.Size(259, 13)
		Me.Check2DayRun.TabIndex = 46
		Me.Check2DayRun.Text = "２単位以上の時二日連続で配置しない(連続不可)"
		Me.ToolTip1.SetToolTip(Me.Check2DayRun, "チェックがあると２単位以上の時に二日連続で配置しません")
		Me.Check2DayRun.UseVisualStyleBackColor = False
		'
		'Check4
		'
		Me.Check4.BackColor = System.Drawing.SystemColors.Control
		Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check4.Location = New System.Drawing.Point(34, 90)
		Me.Check4.Name = "Check4"
		Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check4.Size = New System.Drawing.Size(259, 13)
		Me.Check4.TabIndex = 50
		Me.Check4.Text = "２単位の時のみ適用"
		Me.ToolTip1.SetToolTip(Me.Check4, "チェックがあるとこの科目は二単位の時のみ適用します")
		Me.Check4.UseVisualStyleBackColor = False
		'
		'Check2PerDay
		'
		Me.Check2PerDay.BackColor = System.Drawing.SystemColors.Control
		Me.Check2PerDay.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check2PerDay.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check2PerDay.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check2PerDay.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check2PerDay.Location = New System.Drawing.Point(6, 107)
		Me.Check2PerDay.Name = "Check2PerDay"
		Me.Check2PerDay.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check2PerDay.Size = New System.Drawing.Size(287, 13)
		Me.Check2PerDay.TabIndex = 45
		Me.Check2PerDay.Text = "１日に２度授業しない指定でも1日複数配置(複数可)"
		Me.ToolTip1.SetToolTip(Me.Check2PerDay, "全体オプションで同じ授業を一日に二度授業しない場合でも、複数配置可能にします")
		Me.Check2PerDay.UseVisualStyleBackColor = False
		'
		'PicJ
		'
		Me.PicJ.BackColor = System.Drawing.SystemColors.Control
		Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicJ.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicJ.Location = New System.Drawing.Point(0, 11)
		Me.PicJ.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
		Me.PicJ.Name = "PicJ"
		Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicJ.Size = New System.Drawing.Size(12, 147)
		Me.PicJ.TabIndex = 49
		Me.PicJ.TabStop = False
		'
		'PicY
		'
		Me.PicY.BackColor = System.Drawing.SystemColors.Control
		Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicY.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicY.Location = New System.Drawing.Point(15, 0)
		Me.PicY.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.PicY.Name = "PicY"
		Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicY.Size = New System.Drawing.Size(304, 8)
		Me.PicY.TabIndex = 48
		Me.PicY.TabStop = False
		'
		'Check2DayWKEND
		'
		Me.Check2DayWKEND.BackColor = System.Drawing.SystemColors.Control
		Me.Check2DayWKEND.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check2DayWKEND.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check2DayWKEND.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check2DayWKEND.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check2DayWKEND.Location = New System.Drawing.Point(34, 56)
		Me.Check2DayWKEND.Name = "Check2DayWKEND"
		Me.Check2DayWKEND.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check2DayWKEND.Size = New System.Drawing.Size(259, 13)
		Me.Check2DayWKEND.TabIndex = 51
		Me.Check2DayWKEND.Text = "週末曜日と週先頭曜日を連続可とする"
		Me.ToolTip1.SetToolTip(Me.Check2DayWKEND, "チェックがあると週末曜日と週先頭曜日を連続することを許容します")
		Me.Check2DayWKEND.UseVisualStyleBackColor = False
		'
		'CheckCareAFTN
		'
		Me.CheckCareAFTN.BackColor = System.Drawing.SystemColors.Control
		Me.CheckCareAFTN.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckCareAFTN.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.CheckCareAFTN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.CheckCareAFTN.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckCareAFTN.Location = New System.Drawing.Point(6, 73)
		Me.CheckCareAFTN.Name = "CheckCareAFTN"
		Me.CheckCareAFTN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckCareAFTN.Size = New System.Drawing.Size(259, 13)
		Me.CheckCareAFTN.TabIndex = 52
		Me.CheckCareAFTN.Text = "２単位以上の時一つは午前に配置"
		Me.ToolTip1.SetToolTip(Me.CheckCareAFTN, "チェックがあると二単位以上のとき一つは午前に配置します")
		Me.CheckCareAFTN.UseVisualStyleBackColor = False
		'
		'Check2PDEach
		'
		Me.Check2PDEach.BackColor = System.Drawing.SystemColors.Control
		Me.Check2PDEach.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check2PDEach.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check2PDEach.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check2PDEach.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check2PDEach.Location = New System.Drawing.Point(34, 147)
		Me.Check2PDEach.Name = "Check2PDEach"
		Me.Check2PDEach.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check2PDEach.Size = New System.Drawing.Size(259, 13)
		Me.Check2PDEach.TabIndex = 53
		Me.Check2PDEach.Text = "授業可能な日には必ず１単位は配置"
		Me.ToolTip1.SetToolTip(Me.Check2PDEach, "チェックがあるとこの科目は駒入れできる日に１単位は配置します")
		Me.Check2PDEach.UseVisualStyleBackColor = False
		'
		'CheckBSpecialP
		'
		Me.CheckBSpecialP.BackColor = System.Drawing.SystemColors.Control
		Me.CheckBSpecialP.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckBSpecialP.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.CheckBSpecialP.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.CheckBSpecialP.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckBSpecialP.Location = New System.Drawing.Point(6, 164)
		Me.CheckBSpecialP.Name = "CheckBSpecialP"
		Me.CheckBSpecialP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckBSpecialP.Size = New System.Drawing.Size(148, 13)
		Me.CheckBSpecialP.TabIndex = 54
		Me.CheckBSpecialP.Text = "休暇設定用の科目として使う"
		Me.ToolTip1.SetToolTip(Me.CheckBSpecialP, "全休半休用の科目として使う際に設定します")
		Me.CheckBSpecialP.UseVisualStyleBackColor = False
		'
		'Check2DayOnly2
		'
		Me.Check2DayOnly2.BackColor = System.Drawing.SystemColors.Control
		Me.Check2DayOnly2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check2DayOnly2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check2DayOnly2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check2DayOnly2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check2DayOnly2.Location = New System.Drawing.Point(34, 39)
		Me.Check2DayOnly2.Name = "Check2DayOnly2"
		Me.Check2DayOnly2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check2DayOnly2.Size = New System.Drawing.Size(259, 13)
		Me.Check2DayOnly2.TabIndex = 56
		Me.Check2DayOnly2.Text = "２単位の時のみ適用"
		Me.ToolTip1.SetToolTip(Me.Check2DayOnly2, "チェックがあるとこの科目は二単位の時のみ適用します")
		Me.Check2DayOnly2.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(53, 6)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(69, 11)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "時限まで配置"
		Me.ToolTip1.SetToolTip(Me.Label1, "指定された数まで配置します。")
		'
		'RadioB_2PD_Any
		'
		Me.RadioB_2PD_Any.AutoSize = True
		Me.RadioB_2PD_Any.Location = New System.Drawing.Point(131, 3)
		Me.RadioB_2PD_Any.Name = "RadioB_2PD_Any"
		Me.RadioB_2PD_Any.Size = New System.Drawing.Size(97, 15)
		Me.RadioB_2PD_Any.TabIndex = 1
		Me.RadioB_2PD_Any.TabStop = True
		Me.RadioB_2PD_Any.Text = "何時限でも配置"
		Me.ToolTip1.SetToolTip(Me.RadioB_2PD_Any, "何時限でも配置します。")
		Me.RadioB_2PD_Any.UseVisualStyleBackColor = True
		'
		'TextB_2PD_N
		'
		Me.TextB_2PD_N.Location = New System.Drawing.Point(20, 2)
		Me.TextB_2PD_N.Name = "TextB_2PD_N"
		Me.TextB_2PD_N.Size = New System.Drawing.Size(27, 18)
		Me.TextB_2PD_N.TabIndex = 2
		Me.ToolTip1.SetToolTip(Me.TextB_2PD_N, "配置を許可する時限数を入力してください")
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._OptGaku_0)
		Me.Frame1.Controls.Add(Me._OptGaku_6)
		Me.Frame1.Controls.Add(Me._OptGaku_5)
		Me.Frame1.Controls.Add(Me._OptGaku_4)
		Me.Frame1.Controls.Add(Me._OptGaku_3)
		Me.Frame1.Controls.Add(Me._OptGaku_2)
		Me.Frame1.Controls.Add(Me._OptGaku_1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(238, 5)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(70, 128)
		Me.Frame1.TabIndex = 22
		Me.Frame1.TabStop = False
		'
		'_OptGaku_0
		'
		Me._OptGaku_0.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_0.Location = New System.Drawing.Point(7, 14)
		Me._OptGaku_0.Name = "_OptGaku_0"
		Me._OptGaku_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_0.Size = New System.Drawing.Size(60, 13)
		Me._OptGaku_0.TabIndex = 13
		Me._OptGaku_0.Tag = "0"
		Me._OptGaku_0.Text = "未設定"
		Me._OptGaku_0.UseVisualStyleBackColor = False
		'
		'_OptGaku_6
		'
		Me._OptGaku_6.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_6.Location = New System.Drawing.Point(7, 107)
		Me._OptGaku_6.Name = "_OptGaku_6"
		Me._OptGaku_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_6.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_6.TabIndex = 12
		Me._OptGaku_6.Tag = "6"
		Me._OptGaku_6.Text = "他"
		Me._OptGaku_6.UseVisualStyleBackColor = False
		'
		'_OptGaku_5
		'
		Me._OptGaku_5.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_5.Location = New System.Drawing.Point(7, 92)
		Me._OptGaku_5.Name = "_OptGaku_5"
		Me._OptGaku_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_5.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_5.TabIndex = 11
		Me._OptGaku_5.Tag = "5"
		Me._OptGaku_5.Text = "大"
		Me._OptGaku_5.UseVisualStyleBackColor = False
		'
		'_OptGaku_4
		'
		Me._OptGaku_4.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_4.Location = New System.Drawing.Point(7, 77)
		Me._OptGaku_4.Name = "_OptGaku_4"
		Me._OptGaku_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_4.Size = New System.Drawing.Size(48, 13)
		Me._OptGaku_4.TabIndex = 10
		Me._OptGaku_4.Tag = "4"
		Me._OptGaku_4.Text = "高専"
		Me._OptGaku_4.UseVisualStyleBackColor = False
		'
		'_OptGaku_3
		'
		Me._OptGaku_3.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_3.Checked = True
		Me._OptGaku_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_3.Location = New System.Drawing.Point(7, 61)
		Me._OptGaku_3.Name = "_OptGaku_3"
		Me._OptGaku_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_3.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_3.TabIndex = 9
		Me._OptGaku_3.TabStop = True
		Me._OptGaku_3.Tag = "3"
		Me._OptGaku_3.Text = "高"
		Me._OptGaku_3.UseVisualStyleBackColor = False
		'
		'_OptGaku_2
		'
		Me._OptGaku_2.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_2.Location = New System.Drawing.Point(7, 45)
		Me._OptGaku_2.Name = "_OptGaku_2"
		Me._OptGaku_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_2.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_2.TabIndex = 8
		Me._OptGaku_2.Tag = "2"
		Me._OptGaku_2.Text = "中"
		Me._OptGaku_2.UseVisualStyleBackColor = False
		'
		'_OptGaku_1
		'
		Me._OptGaku_1.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_1.Location = New System.Drawing.Point(7, 29)
		Me._OptGaku_1.Name = "_OptGaku_1"
		Me._OptGaku_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_1.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_1.TabIndex = 7
		Me._OptGaku_1.Tag = "1"
		Me._OptGaku_1.Text = "小"
		Me._OptGaku_1.UseVisualStyleBackColor = False
		'
		'Command6
		'
		Me.Command6.BackColor = System.Drawing.SystemColors.Control
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(7, 115)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(72, 20)
		Me.Command6.TabIndex = 34
		Me.Command6.Text = "カラー設定"
		Me.Command6.UseVisualStyleBackColor = False
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.SystemColors.Control
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Location = New System.Drawing.Point(7, 51)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(72, 19)
		Me.Command5.TabIndex = 6
		Me.Command5.Text = "前へ"
		Me.Command5.UseVisualStyleBackColor = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(7, 31)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(72, 19)
		Me.Command4.TabIndex = 5
		Me.Command4.Text = "次へ"
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.Command9)
		Me.Frame3.Controls.Add(Me.Command10)
		Me.Frame3.Controls.Add(Me._Command7_6)
		Me.Frame3.Controls.Add(Me._Command7_5)
		Me.Frame3.Controls.Add(Me._Command7_4)
		Me.Frame3.Controls.Add(Me._Command7_3)
		Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(5, 139)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(81, 153)
		Me.Frame3.TabIndex = 30
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "手直しモード"
		Me.Frame3.Visible = False
		'
		'Command9
		'
		Me.Command9.BackColor = System.Drawing.SystemColors.Control
		Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command9.Location = New System.Drawing.Point(5, 111)
		Me.Command9.Name = "Command9"
		Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command9.Size = New System.Drawing.Size(72, 18)
		Me.Command9.TabIndex = 44
		Me.Command9.Text = "一手戻し"
		Me.Command9.UseVisualStyleBackColor = False
		'
		'Command10
		'
		Me.Command10.BackColor = System.Drawing.SystemColors.Control
		Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command10.Location = New System.Drawing.Point(5, 131)
		Me.Command10.Name = "Command10"
		Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command10.Size = New System.Drawing.Size(72, 18)
		Me.Command10.TabIndex = 43
		Me.Command10.Text = "一手戻しUndo"
		Me.Command10.UseVisualStyleBackColor = False
		'
		'_Command7_6
		'
		Me._Command7_6.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_6.Location = New System.Drawing.Point(5, 83)
		Me._Command7_6.Name = "_Command7_6"
		Me._Command7_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_6.Size = New System.Drawing.Size(72, 17)
		Me._Command7_6.TabIndex = 42
		Me._Command7_6.Tag = "6"
		Me._Command7_6.Text = "駒入れ"
		Me._Command7_6.UseVisualStyleBackColor = False
		'
		'_Command7_5
		'
		Me._Command7_5.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_5.Location = New System.Drawing.Point(5, 62)
		Me._Command7_5.Name = "_Command7_5"
		Me._Command7_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_5.Size = New System.Drawing.Size(72, 17)
		Me._Command7_5.TabIndex = 41
		Me._Command7_5.Tag = "5"
		Me._Command7_5.Text = "駒はずし"
		Me._Command7_5.UseVisualStyleBackColor = False
		'
		'_Command7_4
		'
		Me._Command7_4.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_4.Location = New System.Drawing.Point(5, 40)
		Me._Command7_4.Name = "_Command7_4"
		Me._Command7_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_4.Size = New System.Drawing.Size(72, 17)
		Me._Command7_4.TabIndex = 40
		Me._Command7_4.Tag = "4"
		Me._Command7_4.Text = "通常授業へ"
		Me._Command7_4.UseVisualStyleBackColor = False
		'
		'_Command7_3
		'
		Me._Command7_3.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_3.Location = New System.Drawing.Point(5, 19)
		Me._Command7_3.Name = "_Command7_3"
		Me._Command7_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_3.Size = New System.Drawing.Size(72, 17)
		Me._Command7_3.TabIndex = 37
		Me._Command7_3.Tag = "3"
		Me._Command7_3.Text = "確定授業へ"
		Me._Command7_3.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.Enabled = False
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(7, 94)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(72, 18)
		Me.Command2.TabIndex = 15
		Me.Command2.Text = "手直しへ"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Control
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(15, 11)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(304, 147)
		Me.Picture1.TabIndex = 25
		Me.Picture1.TabStop = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(7, 7)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(72, 21)
		Me.Command1.TabIndex = 13
		Me.Command1.Text = "閉じる"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'comMODE
		'
		Me.comMODE.BackColor = System.Drawing.SystemColors.Control
		Me.comMODE.Cursor = System.Windows.Forms.Cursors.Default
		Me.comMODE.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.comMODE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comMODE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comMODE.Location = New System.Drawing.Point(7, 73)
		Me.comMODE.Name = "comMODE"
		Me.comMODE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comMODE.Size = New System.Drawing.Size(72, 18)
		Me.comMODE.TabIndex = 14
		Me.comMODE.Text = "上部を隠す"
		Me.comMODE.UseVisualStyleBackColor = False
		'
		'Picture3
		'
		Me.Picture3.BackColor = System.Drawing.SystemColors.Control
		Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture3.Location = New System.Drawing.Point(0, 0)
		Me.Picture3.Name = "Picture3"
		Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture3.Size = New System.Drawing.Size(89, 378)
		Me.Picture3.TabIndex = 35
		Me.Picture3.TabStop = False
		'
		'lblLesson
		'
		Me.lblLesson.BackColor = System.Drawing.Color.Transparent
		Me.lblLesson.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLesson.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLesson.Location = New System.Drawing.Point(70, 146)
		Me.lblLesson.Name = "lblLesson"
		Me.lblLesson.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLesson.Size = New System.Drawing.Size(10, 9)
		Me.lblLesson.TabIndex = 26
		Me.lblLesson.Text = "0"
		Me.lblLesson.UseMnemonic = False
		Me.lblLesson.Visible = False
		'
		'_Label1_5
		'
		Me._Label1_5.AutoSize = True
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(11, 48)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(49, 11)
		Me._Label1_5.TabIndex = 24
		Me._Label1_5.Text = "使用教室"
		Me._Label1_5.UseMnemonic = False
		'
		'_Label1_4
		'
		Me._Label1_4.AutoSize = True
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(171, 48)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(45, 11)
		Me._Label1_4.TabIndex = 23
		Me._Label1_4.Text = "科・ｺﾒﾝﾄ"
		Me._Label1_4.UseMnemonic = False
		'
		'_Label1_3
		'
		Me._Label1_3.AutoSize = True
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(91, 48)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(27, 11)
		Me._Label1_3.TabIndex = 21
		Me._Label1_3.Text = "学年"
		Me._Label1_3.UseMnemonic = False
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(171, 7)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(35, 11)
		Me._Label1_2.TabIndex = 20
		Me._Label1_2.Text = "略称２"
		Me._Label1_2.UseMnemonic = False
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(87, 7)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(35, 11)
		Me._Label1_1.TabIndex = 19
		Me._Label1_1.Text = "略称１"
		Me._Label1_1.UseMnemonic = False
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(11, 7)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(38, 11)
		Me._Label1_0.TabIndex = 18
		Me._Label1_0.Text = "科目名"
		Me._Label1_0.UseMnemonic = False
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.AutoSize = True
		Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(423, 384)
		Me.TableLayoutPanel1.TabIndex = 51
		'
		'Panel3
		'
		Me.Panel3.AutoSize = True
		Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel3.Controls.Add(Me.TableLayoutPanel2)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel3.Location = New System.Drawing.Point(98, 220)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(322, 161)
		Me.Panel3.TabIndex = 2
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.AutoSize = True
		Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel2.ColumnCount = 2
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 96.0!))
		Me.TableLayoutPanel2.Controls.Add(Me.PicJ, 0, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.PicY, 1, 0)
		Me.TableLayoutPanel2.Controls.Add(Me.Picture1, 1, 1)
		Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 2
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 95.0!))
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(322, 161)
		Me.TableLayoutPanel2.TabIndex = 0
		'
		'Panel1
		'
		Me.Panel1.AutoSize = True
		Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel1.Controls.Add(Me.Frame3)
		Me.Panel1.Controls.Add(Me.comMODE)
		Me.Panel1.Controls.Add(Me.Command6)
		Me.Panel1.Controls.Add(Me.Command1)
		Me.Panel1.Controls.Add(Me.Command2)
		Me.Panel1.Controls.Add(Me.Command5)
		Me.Panel1.Controls.Add(Me.Frame2)
		Me.Panel1.Controls.Add(Me.Command4)
		Me.Panel1.Controls.Add(Me.Picture3)
		Me.Panel1.Controls.Add(Me.lblLesson)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(3, 3)
		Me.Panel1.Name = "Panel1"
		Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 2)
		Me.Panel1.Size = New System.Drawing.Size(89, 378)
		Me.Panel1.TabIndex = 0
		'
		'Panel2
		'
		Me.Panel2.AutoSize = True
		Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel2.Controls.Add(Me.TabControl1)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(98, 3)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(322, 211)
		Me.Panel2.TabIndex = 1
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage2)
		Me.TabControl1.Location = New System.Drawing.Point(0, 0)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(322, 208)
		Me.TabControl1.TabIndex = 51
		'
		'TabPage1
		'
		Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
		Me.TabPage1.Controls.Add(Me._txtName_0)
		Me.TabPage1.Controls.Add(Me.Frame1)
		Me.TabPage1.Controls.Add(Me._txtName_1)
		Me.TabPage1.Controls.Add(Me._Label1_0)
		Me.TabPage1.Controls.Add(Me._Label1_5)
		Me.TabPage1.Controls.Add(Me._Label1_1)
		Me.TabPage1.Controls.Add(Me._txtName_2)
		Me.TabPage1.Controls.Add(Me.Combo2)
		Me.TabPage1.Controls.Add(Me._Label1_4)
		Me.TabPage1.Controls.Add(Me._Label1_2)
		Me.TabPage1.Controls.Add(Me._Text1_2)
		Me.TabPage1.Controls.Add(Me.Combo1)
		Me.TabPage1.Controls.Add(Me._Label1_3)
		Me.TabPage1.Font = New System.Drawing.Font("MS UI Gothic", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TabPage1.Location = New System.Drawing.Point(4, 22)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage1.Size = New System.Drawing.Size(314, 182)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "基本設定"
		'
		'_txtName_0
		'
		Me._txtName_0.AcceptsReturn = True
		Me._txtName_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtName_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_0.Location = New System.Drawing.Point(3, 19)
		Me._txtName_0.MaxLength = 0
		Me._txtName_0.Name = "_txtName_0"
		Me._txtName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_0.Size = New System.Drawing.Size(75, 18)
		Me._txtName_0.TabIndex = 0
		Me._txtName_0.Tag = 0
		Me._txtName_0.Text = "新規"
		'
		'_txtName_1
		'
		Me._txtName_1.AcceptsReturn = True
		Me._txtName_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtName_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_1.Location = New System.Drawing.Point(83, 19)
		Me._txtName_1.MaxLength = 0
		Me._txtName_1.Name = "_txtName_1"
		Me._txtName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_1.Size = New System.Drawing.Size(69, 18)
		Me._txtName_1.TabIndex = 1
		Me._txtName_1.Tag = 1
		Me._txtName_1.Text = "新規"
		'
		'_txtName_2
		'
		Me._txtName_2.AcceptsReturn = True
		Me._txtName_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtName_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_2.Location = New System.Drawing.Point(163, 19)
		Me._txtName_2.MaxLength = 0
		Me._txtName_2.Name = "_txtName_2"
		Me._txtName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_2.Size = New System.Drawing.Size(69, 18)
		Me._txtName_2.TabIndex = 2
		Me._txtName_2.Tag = 2
		Me._txtName_2.Text = "新規"
		'
		'_Text1_2
		'
		Me._Text1_2.AcceptsReturn = True
		Me._Text1_2.BackColor = System.Drawing.SystemColors.Window
		Me._Text1_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Text1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Text1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Text1_2.Location = New System.Drawing.Point(163, 60)
		Me._Text1_2.MaxLength = 0
		Me._Text1_2.Name = "_Text1_2"
		Me._Text1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text1_2.Size = New System.Drawing.Size(72, 18)
		Me._Text1_2.TabIndex = 4
		Me._Text1_2.Text = "１年"
		'
		'TabPage2
		'
		Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
		Me.TabPage2.Controls.Add(Me.Check2DayOnly2)
		Me.TabPage2.Controls.Add(Me.Panel2PDEach)
		Me.TabPage2.Controls.Add(Me.CheckBSpecialP)
		Me.TabPage2.Controls.Add(Me.Check2PDEach)
		Me.TabPage2.Controls.Add(Me.CheckCareAFTN)
		Me.TabPage2.Controls.Add(Me.Check2DayWKEND)
		Me.TabPage2.Controls.Add(Me.Check2DayRun)
		Me.TabPage2.Controls.Add(Me.Check4)
		Me.TabPage2.Controls.Add(Me.Check2PerDay)
		Me.TabPage2.Controls.Add(Me.Check1)
		Me.TabPage2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TabPage2.Location = New System.Drawing.Point(4, 22)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage2.Size = New System.Drawing.Size(314, 182)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "個別オプション"
		'
		'Panel2PDEach
		'
		Me.Panel2PDEach.Controls.Add(Me.Label1)
		Me.Panel2PDEach.Controls.Add(Me.TextB_2PD_N)
		Me.Panel2PDEach.Controls.Add(Me.RadioB_2PD_Any)
		Me.Panel2PDEach.Controls.Add(Me.RadioB_2PD_N)
		Me.Panel2PDEach.Location = New System.Drawing.Point(34, 122)
		Me.Panel2PDEach.Name = "Panel2PDEach"
		Me.Panel2PDEach.Size = New System.Drawing.Size(254, 22)
		Me.Panel2PDEach.TabIndex = 55
		'
		'RadioB_2PD_N
		'
		Me.RadioB_2PD_N.AutoSize = True
		Me.RadioB_2PD_N.Location = New System.Drawing.Point(3, 3)
		Me.RadioB_2PD_N.Name = "RadioB_2PD_N"
		Me.RadioB_2PD_N.Size = New System.Drawing.Size(37, 15)
		Me.RadioB_2PD_N.TabIndex = 0
		Me.RadioB_2PD_N.TabStop = True
		Me.RadioB_2PD_N.Text = "　　"
		Me.RadioB_2PD_N.UseVisualStyleBackColor = True
		'
		'frmLessonS
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(423, 384)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Name = "frmLessonS"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "科目の詳細"
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage1.PerformLayout()
		Me.TabPage2.ResumeLayout(False)
		Me.Panel2PDEach.ResumeLayout(False)
		Me.Panel2PDEach.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
