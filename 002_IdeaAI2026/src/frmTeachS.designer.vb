Partial Class frmTeachS
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTeachS))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PicJ = New System.Windows.Forms.PictureBox
        Me.PicY = New System.Windows.Forms.PictureBox
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me._Check1_1 = New System.Windows.Forms.CheckBox
        Me._Check1_0 = New System.Windows.Forms.CheckBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._Command3_2 = New System.Windows.Forms.Button
        Me._Command3_3 = New System.Windows.Forms.Button
        Me._Command3_0 = New System.Windows.Forms.Button
        Me._Command3_1 = New System.Windows.Forms.Button
        Me._Picture2_1 = New System.Windows.Forms.PictureBox
        Me._Picture2_41 = New System.Windows.Forms.PictureBox
        Me._Label2_0 = New System.Windows.Forms.Label
        Me._Label2_1 = New System.Windows.Forms.Label
        Me._Text1_2 = New IdeaAI2026.REMOVEcrlfTextBox
        Me._Text1_0 = New IdeaAI2026.REMOVEcrlfTextBox
        Me.CheckJIKAN = New System.Windows.Forms.CheckBox
        Me._Check1_2 = New System.Windows.Forms.CheckBox
        Me.CheckNJKN = New System.Windows.Forms.CheckBox
        Me._Text1_3 = New IdeaAI2026.REMOVEcrlfTextBox
        Me.CheckONAJ = New System.Windows.Forms.CheckBox
        Me.CheckGOZEN = New System.Windows.Forms.CheckBox
        Me.Check1JKin = New System.Windows.Forms.CheckBox
        Me.CheckCLREN = New System.Windows.Forms.CheckBox
        Me.CheckRENBRK = New System.Windows.Forms.CheckBox
        Me.CheckREN = New System.Windows.Forms.CheckBox
        Me.CheckGakunen = New System.Windows.Forms.CheckBox
        Me.CheckSchoolRen = New System.Windows.Forms.CheckBox
        Me.CheckSchoolPerDay = New System.Windows.Forms.CheckBox
        Me.CheckJIKAN_Kousoku = New System.Windows.Forms.CheckBox
        Me.CheckJIKAN_KousokuHiruyasumi = New System.Windows.Forms.CheckBox
        Me.CheckJIKAN_AM = New System.Windows.Forms.CheckBox
        Me.CheckJIKAN_PM = New System.Windows.Forms.CheckBox
        Me.Command7 = New System.Windows.Forms.Button
        Me.Command5 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Command10 = New System.Windows.Forms.Button
        Me._Command9_1 = New System.Windows.Forms.Button
        Me._Command9_0 = New System.Windows.Forms.Button
        Me.Command8 = New System.Windows.Forms.Button
        Me.Command6 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me._Option2_6 = New System.Windows.Forms.RadioButton
        Me._Option2_5 = New System.Windows.Forms.RadioButton
        Me._Option2_3 = New System.Windows.Forms.RadioButton
        Me._Option2_2 = New System.Windows.Forms.RadioButton
        Me._Option2_1 = New System.Windows.Forms.RadioButton
        Me._Option2_4 = New System.Windows.Forms.RadioButton
        Me.Command2 = New System.Windows.Forms.Button
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.comMODE = New System.Windows.Forms.Button
        Me._txtName_2 = New IdeaAI2026.REMOVEcrlfTextBox
        Me._txtName_1 = New IdeaAI2026.REMOVEcrlfTextBox
        Me._txtName_0 = New IdeaAI2026.REMOVEcrlfTextBox
        Me.Picture3 = New System.Windows.Forms.PictureBox
        Me.TextDAY = New IdeaAI2026.REMOVEcrlfTextBox
        Me.Text1JKN = New IdeaAI2026.REMOVEcrlfTextBox
        Me._Label1_7 = New System.Windows.Forms.Label
        Me.lblTeach = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me._Label1_4 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me._Label2_2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabKihon = New System.Windows.Forms.TabPage
        Me.TabKobetsu = New System.Windows.Forms.TabPage
        Me.TextDAY_PM = New IdeaAI2026.REMOVEcrlfTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextDAY_AM = New IdeaAI2026.REMOVEcrlfTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextDAY_Kousoku = New IdeaAI2026.REMOVEcrlfTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextRen = New IdeaAI2026.REMOVEcrlfTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabNokori = New System.Windows.Forms.TabPage
        Me.grdNokori = New IdeaAI2026.DBDataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabKihon.SuspendLayout()
        Me.TabKobetsu.SuspendLayout()
        Me.TabNokori.SuspendLayout()
        CType(Me.grdNokori, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.PicJ.Size = New System.Drawing.Size(15, 151)
        Me.PicJ.TabIndex = 55
        Me.PicJ.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicJ, "時限をクリックで時限単位に禁制をon/off")
        '
        'PicY
        '
        Me.PicY.BackColor = System.Drawing.SystemColors.Control
        Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicY.Location = New System.Drawing.Point(18, 0)
        Me.PicY.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PicY.Name = "PicY"
        Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicY.Size = New System.Drawing.Size(285, 8)
        Me.PicY.TabIndex = 54
        Me.PicY.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicY, "曜日をクリックで曜日単位に禁制をon/off　")
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(77, 73)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(65, 20)
        Me.Combo2.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.Combo2, "学年を選択します（省略可）")
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(5, 73)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(72, 20)
        Me.Combo1.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.Combo1, "担任クラスを選択します")
        '
        '_Check1_1
        '
        Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_1.Location = New System.Drawing.Point(219, 19)
        Me._Check1_1.Name = "_Check1_1"
        Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_1.Size = New System.Drawing.Size(65, 16)
        Me._Check1_1.TabIndex = 28
        Me._Check1_1.Tag = 1
        Me._Check1_1.Text = "連続可"
        Me.ToolTip1.SetToolTip(Me._Check1_1, "全体および個別オプションの連続時数を超えて授業を配置したい先生にチェックを付けます")
        Me._Check1_1.UseVisualStyleBackColor = False
        '
        '_Check1_0
        '
        Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_0.Location = New System.Drawing.Point(219, 4)
        Me._Check1_0.Name = "_Check1_0"
        Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_0.Size = New System.Drawing.Size(65, 16)
        Me._Check1_0.TabIndex = 27
        Me._Check1_0.Tag = 0
        Me._Check1_0.Text = "非常勤"
        Me.ToolTip1.SetToolTip(Me._Check1_0, "全体および個別オプションの一日の授業時数の制限を超えて授業を配置したい先生にチェックを付けます")
        Me._Check1_0.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Command3_2)
        Me.Frame2.Controls.Add(Me._Command3_3)
        Me.Frame2.Controls.Add(Me._Command3_0)
        Me.Frame2.Controls.Add(Me._Command3_1)
        Me.Frame2.Controls.Add(Me._Picture2_1)
        Me.Frame2.Controls.Add(Me._Picture2_41)
        Me.Frame2.Controls.Add(Me._Label2_0)
        Me.Frame2.Controls.Add(Me._Label2_1)
        Me.Frame2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(2, 129)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(78, 153)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "設定モード"
        Me.ToolTip1.SetToolTip(Me.Frame2, "右の時間割をクリックして設定")
        '
        '_Command3_2
        '
        Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_2.Location = New System.Drawing.Point(4, 104)
        Me._Command3_2.Name = "_Command3_2"
        Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_2.Size = New System.Drawing.Size(32, 17)
        Me._Command3_2.TabIndex = 43
        Me._Command3_2.Tag = 2
        Me._Command3_2.Text = "全禁制"
        Me.ToolTip1.SetToolTip(Me._Command3_2, "右の基本設定を貼付用に記憶します")
        Me._Command3_2.UseVisualStyleBackColor = False
        '
        '_Command3_3
        '
        Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_3.Location = New System.Drawing.Point(36, 104)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_3.Size = New System.Drawing.Size(32, 17)
        Me._Command3_3.TabIndex = 42
        Me._Command3_3.Tag = 3
        Me._Command3_3.Text = "全解除"
        Me.ToolTip1.SetToolTip(Me._Command3_3, "右の基本設定を貼付用に記憶します")
        Me._Command3_3.UseVisualStyleBackColor = False
        '
        '_Command3_0
        '
        Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_0.Location = New System.Drawing.Point(4, 130)
        Me._Command3_0.Name = "_Command3_0"
        Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_0.Size = New System.Drawing.Size(32, 17)
        Me._Command3_0.TabIndex = 26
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
        Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_1.Location = New System.Drawing.Point(36, 130)
        Me._Command3_1.Name = "_Command3_1"
        Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_1.Size = New System.Drawing.Size(32, 17)
        Me._Command3_1.TabIndex = 25
        Me._Command3_1.Tag = 1
        Me._Command3_1.Text = "貼付"
        Me.ToolTip1.SetToolTip(Me._Command3_1, "複写で記憶した内容を貼り付けます")
        Me._Command3_1.UseVisualStyleBackColor = False
        '
        '_Picture2_1
        '
        Me._Picture2_1.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_1.Location = New System.Drawing.Point(24, 72)
        Me._Picture2_1.Name = "_Picture2_1"
        Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_1.Size = New System.Drawing.Size(17, 17)
        Me._Picture2_1.TabIndex = 17
        Me._Picture2_1.TabStop = False
        Me._Picture2_1.Tag = 1
        Me.ToolTip1.SetToolTip(Me._Picture2_1, "授業を配置できる時間")
        '
        '_Picture2_41
        '
        Me._Picture2_41.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_41.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Picture2_41.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_41.Location = New System.Drawing.Point(24, 32)
        Me._Picture2_41.Name = "_Picture2_41"
        Me._Picture2_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_41.Size = New System.Drawing.Size(17, 17)
        Me._Picture2_41.TabIndex = 16
        Me._Picture2_41.TabStop = False
        Me._Picture2_41.Tag = 33
        Me.ToolTip1.SetToolTip(Me._Picture2_41, "授業は配置できません")
        '
        '_Label2_0
        '
        Me._Label2_0.AutoSize = True
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(12, 16)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(53, 12)
        Me._Label2_0.TabIndex = 30
        Me._Label2_0.Text = "禁制時間"
        '
        '_Label2_1
        '
        Me._Label2_1.AutoSize = True
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(16, 58)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(41, 12)
        Me._Label2_1.TabIndex = 29
        Me._Label2_1.Text = "授業可"
        '
        '_Text1_2
        '
        Me._Text1_2.AcceptsReturn = True
        Me._Text1_2.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text1_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text1_2.Location = New System.Drawing.Point(143, 73)
        Me._Text1_2.MaxLength = 0
        Me._Text1_2.Name = "_Text1_2"
        Me._Text1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_2.Size = New System.Drawing.Size(65, 19)
        Me._Text1_2.TabIndex = 9
        Me._Text1_2.Tag = 2
        Me._Text1_2.Text = "１年"
        Me.ToolTip1.SetToolTip(Me._Text1_2, "省略可、設定すると並べ替えや選択に利用できます")
        '
        '_Text1_0
        '
        Me._Text1_0.AcceptsReturn = True
        Me._Text1_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text1_0.Location = New System.Drawing.Point(211, 73)
        Me._Text1_0.MaxLength = 0
        Me._Text1_0.Name = "_Text1_0"
        Me._Text1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_0.Size = New System.Drawing.Size(59, 19)
        Me._Text1_0.TabIndex = 40
        Me._Text1_0.Tag = 0
        Me._Text1_0.Text = "校務"
        Me.ToolTip1.SetToolTip(Me._Text1_0, "省略可、設定すると並べ替えや選択に利用できます")
        '
        'CheckJIKAN
        '
        Me.CheckJIKAN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckJIKAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckJIKAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckJIKAN.Location = New System.Drawing.Point(6, 5)
        Me.CheckJIKAN.Name = "CheckJIKAN"
        Me.CheckJIKAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckJIKAN.Size = New System.Drawing.Size(184, 14)
        Me.CheckJIKAN.TabIndex = 44
        Me.CheckJIKAN.Text = "個別に一日の授業時間を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckJIKAN, "チェックをつけると有効になります")
        Me.CheckJIKAN.UseVisualStyleBackColor = False
        '
        '_Check1_2
        '
        Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_2.Location = New System.Drawing.Point(219, 35)
        Me._Check1_2.Name = "_Check1_2"
        Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_2.Size = New System.Drawing.Size(65, 16)
        Me._Check1_2.TabIndex = 47
        Me._Check1_2.Tag = 2
        Me._Check1_2.Text = "休憩不要"
        Me.ToolTip1.SetToolTip(Me._Check1_2, "全体および個別オプションの一日の空き時間を取らずに授業を配置したい先生にチェックを付けます")
        Me._Check1_2.UseVisualStyleBackColor = False
        '
        'CheckNJKN
        '
        Me.CheckNJKN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNJKN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNJKN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckNJKN.Location = New System.Drawing.Point(6, 125)
        Me.CheckNJKN.Name = "CheckNJKN"
        Me.CheckNJKN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNJKN.Size = New System.Drawing.Size(249, 14)
        Me.CheckNJKN.TabIndex = 48
        Me.CheckNJKN.Text = "個別に一日に最低　　　　　時間は空ける"
        Me.ToolTip1.SetToolTip(Me.CheckNJKN, "チェックをつけると有効になります")
        Me.CheckNJKN.UseVisualStyleBackColor = False
        '
        '_Text1_3
        '
        Me._Text1_3.AcceptsReturn = True
        Me._Text1_3.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text1_3.Location = New System.Drawing.Point(55, 38)
        Me._Text1_3.MaxLength = 0
        Me._Text1_3.Name = "_Text1_3"
        Me._Text1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_3.Size = New System.Drawing.Size(158, 17)
        Me._Text1_3.TabIndex = 57
        Me._Text1_3.Tag = 3
        Me.ToolTip1.SetToolTip(Me._Text1_3, "省略可、メモ欄として使用してください")
        '
        'CheckONAJ
        '
        Me.CheckONAJ.BackColor = System.Drawing.SystemColors.Control
        Me.CheckONAJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckONAJ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckONAJ.Location = New System.Drawing.Point(6, 176)
        Me.CheckONAJ.Name = "CheckONAJ"
        Me.CheckONAJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckONAJ.Size = New System.Drawing.Size(253, 14)
        Me.CheckONAJ.TabIndex = 56
        Me.CheckONAJ.Text = "≪非推奨≫個別に一日に同じクラスで２度授業しない (NW)"
        Me.ToolTip1.SetToolTip(Me.CheckONAJ, "チェックをつけると有効になります")
        Me.CheckONAJ.UseVisualStyleBackColor = False
        '
        'CheckGOZEN
        '
        Me.CheckGOZEN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckGOZEN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGOZEN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckGOZEN.ForeColor = System.Drawing.Color.Black
        Me.CheckGOZEN.Location = New System.Drawing.Point(34, 158)
        Me.CheckGOZEN.Name = "CheckGOZEN"
        Me.CheckGOZEN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGOZEN.Size = New System.Drawing.Size(225, 15)
        Me.CheckGOZEN.TabIndex = 58
        Me.CheckGOZEN.Text = "個別に午前中に空き時間を確保する"
        Me.ToolTip1.SetToolTip(Me.CheckGOZEN, "休憩不要の先生を除いて、午前中に１時間以上の空き時間を確保します")
        Me.CheckGOZEN.UseVisualStyleBackColor = False
        '
        'Check1JKin
        '
        Me.Check1JKin.BackColor = System.Drawing.SystemColors.Control
        Me.Check1JKin.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1JKin.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1JKin.ForeColor = System.Drawing.Color.Black
        Me.Check1JKin.Location = New System.Drawing.Point(34, 142)
        Me.Check1JKin.Name = "Check1JKin"
        Me.Check1JKin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1JKin.Size = New System.Drawing.Size(225, 15)
        Me.Check1JKin.TabIndex = 57
        Me.Check1JKin.Text = "個別に先生禁制を空き時間とみなす"
        Me.ToolTip1.SetToolTip(Me.Check1JKin, "先生禁制も空き時間として処理します")
        Me.Check1JKin.UseVisualStyleBackColor = False
        '
        'CheckCLREN
        '
        Me.CheckCLREN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckCLREN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckCLREN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckCLREN.ForeColor = System.Drawing.Color.Black
        Me.CheckCLREN.Location = New System.Drawing.Point(6, 192)
        Me.CheckCLREN.Name = "CheckCLREN"
        Me.CheckCLREN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckCLREN.Size = New System.Drawing.Size(241, 15)
        Me.CheckCLREN.TabIndex = 64
        Me.CheckCLREN.Text = "個別に同じクラスの授業を連続させない"
        Me.ToolTip1.SetToolTip(Me.CheckCLREN, "同じクラスの授業が連続しないように制限します")
        Me.CheckCLREN.UseVisualStyleBackColor = False
        '
        'CheckRENBRK
        '
        Me.CheckRENBRK.BackColor = System.Drawing.SystemColors.Control
        Me.CheckRENBRK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRENBRK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckRENBRK.ForeColor = System.Drawing.Color.Black
        Me.CheckRENBRK.Location = New System.Drawing.Point(34, 109)
        Me.CheckRENBRK.Name = "CheckRENBRK"
        Me.CheckRENBRK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRENBRK.Size = New System.Drawing.Size(225, 15)
        Me.CheckRENBRK.TabIndex = 65
        Me.CheckRENBRK.Text = "個別に連続のカウントは昼休みで区切る"
        Me.ToolTip1.SetToolTip(Me.CheckRENBRK, "授業の連続カウントを昼休みで区切ります")
        Me.CheckRENBRK.UseVisualStyleBackColor = False
        '
        'CheckREN
        '
        Me.CheckREN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckREN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckREN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckREN.ForeColor = System.Drawing.Color.Black
        Me.CheckREN.Location = New System.Drawing.Point(6, 93)
        Me.CheckREN.Name = "CheckREN"
        Me.CheckREN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckREN.Size = New System.Drawing.Size(167, 15)
        Me.CheckREN.TabIndex = 67
        Me.CheckREN.Text = "個別に授業の連続を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckREN, "先生の授業の連続を制限します")
        Me.CheckREN.UseVisualStyleBackColor = False
        '
        'CheckGakunen
        '
        Me.CheckGakunen.BackColor = System.Drawing.SystemColors.Control
        Me.CheckGakunen.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGakunen.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckGakunen.ForeColor = System.Drawing.Color.Black
        Me.CheckGakunen.Location = New System.Drawing.Point(6, 208)
        Me.CheckGakunen.Name = "CheckGakunen"
        Me.CheckGakunen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGakunen.Size = New System.Drawing.Size(241, 15)
        Me.CheckGakunen.TabIndex = 69
        Me.CheckGakunen.Text = "個別に違う学年のクラスの授業を連続させない"
        Me.ToolTip1.SetToolTip(Me.CheckGakunen, "違う学年のクラスが連続しないように制限します")
        Me.CheckGakunen.UseVisualStyleBackColor = False
        '
        'CheckSchoolRen
        '
        Me.CheckSchoolRen.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSchoolRen.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSchoolRen.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSchoolRen.ForeColor = System.Drawing.Color.Black
        Me.CheckSchoolRen.Location = New System.Drawing.Point(6, 224)
        Me.CheckSchoolRen.Name = "CheckSchoolRen"
        Me.CheckSchoolRen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSchoolRen.Size = New System.Drawing.Size(263, 15)
        Me.CheckSchoolRen.TabIndex = 70
        Me.CheckSchoolRen.Text = "個別に違う学校区分のクラスの授業を連続させない"
        Me.ToolTip1.SetToolTip(Me.CheckSchoolRen, "違う学校区分のクラスが連続しないように制限します")
        Me.CheckSchoolRen.UseVisualStyleBackColor = False
        '
        'CheckSchoolPerDay
        '
        Me.CheckSchoolPerDay.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSchoolPerDay.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSchoolPerDay.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSchoolPerDay.ForeColor = System.Drawing.Color.Black
        Me.CheckSchoolPerDay.Location = New System.Drawing.Point(6, 240)
        Me.CheckSchoolPerDay.Name = "CheckSchoolPerDay"
        Me.CheckSchoolPerDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSchoolPerDay.Size = New System.Drawing.Size(281, 15)
        Me.CheckSchoolPerDay.TabIndex = 71
        Me.CheckSchoolPerDay.Text = "個別に一日に違う学校区分のクラスの授業を行わない"
        Me.ToolTip1.SetToolTip(Me.CheckSchoolPerDay, "一日に違う学校区分のクラスの授業を行わないようにします。")
        Me.CheckSchoolPerDay.UseVisualStyleBackColor = False
        '
        'CheckJIKAN_Kousoku
        '
        Me.CheckJIKAN_Kousoku.BackColor = System.Drawing.SystemColors.Control
        Me.CheckJIKAN_Kousoku.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckJIKAN_Kousoku.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!)
        Me.CheckJIKAN_Kousoku.ForeColor = System.Drawing.Color.Black
        Me.CheckJIKAN_Kousoku.Location = New System.Drawing.Point(6, 59)
        Me.CheckJIKAN_Kousoku.Name = "CheckJIKAN_Kousoku"
        Me.CheckJIKAN_Kousoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckJIKAN_Kousoku.Size = New System.Drawing.Size(198, 15)
        Me.CheckJIKAN_Kousoku.TabIndex = 74
        Me.CheckJIKAN_Kousoku.Text = "個別に一日の拘束時間を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckJIKAN_Kousoku, "先生の一日の拘束時間を制限します")
        Me.CheckJIKAN_Kousoku.UseVisualStyleBackColor = False
        '
        'CheckJIKAN_KousokuHiruyasumi
        '
        Me.CheckJIKAN_KousokuHiruyasumi.BackColor = System.Drawing.SystemColors.Control
        Me.CheckJIKAN_KousokuHiruyasumi.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckJIKAN_KousokuHiruyasumi.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!)
        Me.CheckJIKAN_KousokuHiruyasumi.ForeColor = System.Drawing.Color.Black
        Me.CheckJIKAN_KousokuHiruyasumi.Location = New System.Drawing.Point(34, 75)
        Me.CheckJIKAN_KousokuHiruyasumi.Name = "CheckJIKAN_KousokuHiruyasumi"
        Me.CheckJIKAN_KousokuHiruyasumi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckJIKAN_KousokuHiruyasumi.Size = New System.Drawing.Size(225, 15)
        Me.CheckJIKAN_KousokuHiruyasumi.TabIndex = 72
        Me.CheckJIKAN_KousokuHiruyasumi.Text = "個別に昼休みを１時間分としてカウントする"
        Me.ToolTip1.SetToolTip(Me.CheckJIKAN_KousokuHiruyasumi, "授業の拘束時間を昼休みも１時間としてカウントします")
        Me.CheckJIKAN_KousokuHiruyasumi.UseVisualStyleBackColor = False
        '
        'CheckJIKAN_AM
        '
        Me.CheckJIKAN_AM.BackColor = System.Drawing.SystemColors.Control
        Me.CheckJIKAN_AM.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckJIKAN_AM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckJIKAN_AM.Location = New System.Drawing.Point(6, 23)
        Me.CheckJIKAN_AM.Name = "CheckJIKAN_AM"
        Me.CheckJIKAN_AM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckJIKAN_AM.Size = New System.Drawing.Size(184, 14)
        Me.CheckJIKAN_AM.TabIndex = 76
        Me.CheckJIKAN_AM.Text = "個別に午前の授業時間を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckJIKAN_AM, "チェックをつけると有効になります")
        Me.CheckJIKAN_AM.UseVisualStyleBackColor = False
        '
        'CheckJIKAN_PM
        '
        Me.CheckJIKAN_PM.BackColor = System.Drawing.SystemColors.Control
        Me.CheckJIKAN_PM.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckJIKAN_PM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckJIKAN_PM.Location = New System.Drawing.Point(6, 41)
        Me.CheckJIKAN_PM.Name = "CheckJIKAN_PM"
        Me.CheckJIKAN_PM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckJIKAN_PM.Size = New System.Drawing.Size(184, 14)
        Me.CheckJIKAN_PM.TabIndex = 79
        Me.CheckJIKAN_PM.Text = "個別に午後の授業時間を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckJIKAN_PM, "チェックをつけると有効になります")
        Me.CheckJIKAN_PM.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(8, 107)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(67, 20)
        Me.Command7.TabIndex = 37
        Me.Command7.Text = "カラー設定"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(8, 45)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(67, 20)
        Me.Command5.TabIndex = 32
        Me.Command5.Text = "前へ"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(8, 26)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(67, 20)
        Me.Command4.TabIndex = 31
        Me.Command4.Text = "次へ"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Command10)
        Me.Frame3.Controls.Add(Me._Command9_1)
        Me.Frame3.Controls.Add(Me._Command9_0)
        Me.Frame3.Controls.Add(Me.Command8)
        Me.Frame3.Controls.Add(Me.Command6)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.Controls.Add(Me._Option2_6)
        Me.Frame3.Controls.Add(Me._Option2_5)
        Me.Frame3.Controls.Add(Me._Option2_3)
        Me.Frame3.Controls.Add(Me._Option2_2)
        Me.Frame3.Controls.Add(Me._Option2_1)
        Me.Frame3.Controls.Add(Me._Option2_4)
        Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(3, 129)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(76, 215)
        Me.Frame3.TabIndex = 18
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "手直しﾓｰﾄﾞ"
        Me.Frame3.Visible = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(4, 192)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(68, 18)
        Me.Command10.TabIndex = 65
        Me.Command10.Text = "文字と幅を戻す"
        Me.Command10.UseVisualStyleBackColor = False
        '
        '_Command9_1
        '
        Me._Command9_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command9_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command9_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command9_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command9_1.Location = New System.Drawing.Point(41, 172)
        Me._Command9_1.Name = "_Command9_1"
        Me._Command9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command9_1.Size = New System.Drawing.Size(32, 20)
        Me._Command9_1.TabIndex = 63
        Me._Command9_1.Tag = 1
        Me._Command9_1.Text = "拡大"
        Me._Command9_1.UseVisualStyleBackColor = False
        '
        '_Command9_0
        '
        Me._Command9_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command9_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command9_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command9_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command9_0.Location = New System.Drawing.Point(4, 172)
        Me._Command9_0.Name = "_Command9_0"
        Me._Command9_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command9_0.Size = New System.Drawing.Size(32, 20)
        Me._Command9_0.TabIndex = 62
        Me._Command9_0.Tag = 0
        Me._Command9_0.Text = "縮小"
        Me._Command9_0.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.SystemColors.Control
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(5, 137)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(65, 18)
        Me.Command8.TabIndex = 61
        Me.Command8.Text = "一手戻しUndo"
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(5, 117)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(65, 20)
        Me.Command6.TabIndex = 60
        Me.Command6.Text = "一手戻し"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(12, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(57, 12)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "残り駒の表示"
        '
        '_Option2_6
        '
        Me._Option2_6.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_6.Location = New System.Drawing.Point(2, 64)
        Me._Option2_6.Name = "_Option2_6"
        Me._Option2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_6.Size = New System.Drawing.Size(72, 15)
        Me._Option2_6.TabIndex = 59
        Me._Option2_6.TabStop = True
        Me._Option2_6.Tag = 6
        Me._Option2_6.Text = "先生禁制"
        Me._Option2_6.UseVisualStyleBackColor = False
        '
        '_Option2_5
        '
        Me._Option2_5.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_5.Location = New System.Drawing.Point(2, 97)
        Me._Option2_5.Name = "_Option2_5"
        Me._Option2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_5.Size = New System.Drawing.Size(72, 15)
        Me._Option2_5.TabIndex = 58
        Me._Option2_5.TabStop = True
        Me._Option2_5.Tag = 5
        Me._Option2_5.Text = "駒入れ"
        Me._Option2_5.UseVisualStyleBackColor = False
        '
        '_Option2_3
        '
        Me._Option2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_3.Location = New System.Drawing.Point(2, 47)
        Me._Option2_3.Name = "_Option2_3"
        Me._Option2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_3.Size = New System.Drawing.Size(72, 15)
        Me._Option2_3.TabIndex = 56
        Me._Option2_3.TabStop = True
        Me._Option2_3.Tag = "3"
        Me._Option2_3.Text = "駒はずし"
        Me._Option2_3.UseVisualStyleBackColor = False
        '
        '_Option2_2
        '
        Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_2.Location = New System.Drawing.Point(2, 31)
        Me._Option2_2.Name = "_Option2_2"
        Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_2.Size = New System.Drawing.Size(72, 15)
        Me._Option2_2.TabIndex = 55
        Me._Option2_2.TabStop = True
        Me._Option2_2.Tag = 2
        Me._Option2_2.Text = "移動提案"
        Me._Option2_2.UseVisualStyleBackColor = False
        '
        '_Option2_1
        '
        Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_1.Checked = True
        Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_1.Location = New System.Drawing.Point(2, 14)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_1.Size = New System.Drawing.Size(72, 15)
        Me._Option2_1.TabIndex = 54
        Me._Option2_1.TabStop = True
        Me._Option2_1.Tag = 1
        Me._Option2_1.Text = "振替提案"
        Me._Option2_1.UseVisualStyleBackColor = False
        '
        '_Option2_4
        '
        Me._Option2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_4.Location = New System.Drawing.Point(2, 81)
        Me._Option2_4.Margin = New System.Windows.Forms.Padding(0)
        Me._Option2_4.Name = "_Option2_4"
        Me._Option2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_4.Size = New System.Drawing.Size(73, 15)
        Me._Option2_4.TabIndex = 57
        Me._Option2_4.TabStop = True
        Me._Option2_4.Tag = 4
        Me._Option2_4.Text = "確定-通常"
        Me._Option2_4.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Enabled = False
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(8, 87)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(67, 19)
        Me.Command2.TabIndex = 14
        Me.Command2.Text = "手直しへ"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(18, 11)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(285, 151)
        Me.Picture1.TabIndex = 12
        Me.Picture1.TabStop = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(8, 3)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(67, 22)
        Me.Command1.TabIndex = 7
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'comMODE
        '
        Me.comMODE.BackColor = System.Drawing.SystemColors.Control
        Me.comMODE.Cursor = System.Windows.Forms.Cursors.Default
        Me.comMODE.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.comMODE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comMODE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comMODE.Location = New System.Drawing.Point(8, 66)
        Me.comMODE.Name = "comMODE"
        Me.comMODE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comMODE.Size = New System.Drawing.Size(67, 18)
        Me.comMODE.TabIndex = 3
        Me.comMODE.Text = "上部を隠す"
        Me.comMODE.UseVisualStyleBackColor = False
        '
        '_txtName_2
        '
        Me._txtName_2.AcceptsReturn = True
        Me._txtName_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtName_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtName_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtName_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtName_2.Location = New System.Drawing.Point(151, 18)
        Me._txtName_2.MaxLength = 0
        Me._txtName_2.Name = "_txtName_2"
        Me._txtName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtName_2.Size = New System.Drawing.Size(63, 19)
        Me._txtName_2.TabIndex = 2
        Me._txtName_2.Tag = 2
        Me._txtName_2.Text = "新規"
        '
        '_txtName_1
        '
        Me._txtName_1.AcceptsReturn = True
        Me._txtName_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtName_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtName_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtName_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtName_1.Location = New System.Drawing.Point(79, 18)
        Me._txtName_1.MaxLength = 0
        Me._txtName_1.Name = "_txtName_1"
        Me._txtName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtName_1.Size = New System.Drawing.Size(63, 19)
        Me._txtName_1.TabIndex = 1
        Me._txtName_1.Tag = 1
        Me._txtName_1.Text = "新規"
        '
        '_txtName_0
        '
        Me._txtName_0.AcceptsReturn = True
        Me._txtName_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtName_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtName_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtName_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtName_0.Location = New System.Drawing.Point(5, 18)
        Me._txtName_0.MaxLength = 0
        Me._txtName_0.Name = "_txtName_0"
        Me._txtName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtName_0.Size = New System.Drawing.Size(72, 19)
        Me._txtName_0.TabIndex = 0
        Me._txtName_0.Tag = 0
        Me._txtName_0.Text = "新規"
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.SystemColors.Control
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture3.Location = New System.Drawing.Point(0, 0)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(84, 458)
        Me.Picture3.TabIndex = 38
        Me.Picture3.TabStop = False
        '
        'TextDAY
        '
        Me.TextDAY.AcceptsReturn = True
        Me.TextDAY.BackColor = System.Drawing.SystemColors.Window
        Me.TextDAY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDAY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDAY.Location = New System.Drawing.Point(196, 2)
        Me.TextDAY.MaxLength = 0
        Me.TextDAY.Name = "TextDAY"
        Me.TextDAY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDAY.Size = New System.Drawing.Size(25, 17)
        Me.TextDAY.TabIndex = 45
        Me.TextDAY.Text = "Text1"
        '
        'Text1JKN
        '
        Me.Text1JKN.AcceptsReturn = True
        Me.Text1JKN.BackColor = System.Drawing.SystemColors.Window
        Me.Text1JKN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1JKN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1JKN.Location = New System.Drawing.Point(110, 124)
        Me.Text1JKN.MaxLength = 0
        Me.Text1JKN.Name = "Text1JKN"
        Me.Text1JKN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1JKN.Size = New System.Drawing.Size(24, 17)
        Me.Text1JKN.TabIndex = 49
        Me.Text1JKN.Text = "1"
        '
        '_Label1_7
        '
        Me._Label1_7.AutoSize = True
        Me._Label1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_7.Location = New System.Drawing.Point(31, 41)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(21, 10)
        Me._Label1_7.TabIndex = 58
        Me._Label1_7.Text = "メモ"
        Me._Label1_7.UseMnemonic = False
        '
        'lblTeach
        '
        Me.lblTeach.BackColor = System.Drawing.Color.Transparent
        Me.lblTeach.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTeach.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTeach.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTeach.Location = New System.Drawing.Point(72, 89)
        Me.lblTeach.Name = "lblTeach"
        Me.lblTeach.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTeach.Size = New System.Drawing.Size(9, 9)
        Me.lblTeach.TabIndex = 13
        Me.lblTeach.Text = "0"
        Me.lblTeach.UseMnemonic = False
        Me.lblTeach.Visible = False
        '
        '_Label1_5
        '
        Me._Label1_5.AutoSize = True
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(7, 61)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(50, 10)
        Me._Label1_5.TabIndex = 11
        Me._Label1_5.Text = "担任クラス"
        Me._Label1_5.UseMnemonic = False
        '
        '_Label1_4
        '
        Me._Label1_4.AutoSize = True
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(159, 61)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(41, 10)
        Me._Label1_4.TabIndex = 10
        Me._Label1_4.Text = "科・ｺﾒﾝﾄ"
        Me._Label1_4.UseMnemonic = False
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(80, 61)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(25, 10)
        Me._Label1_3.TabIndex = 8
        Me._Label1_3.Text = "学年"
        Me._Label1_3.UseMnemonic = False
        '
        '_Label1_2
        '
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(159, 6)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(32, 10)
        Me._Label1_2.TabIndex = 6
        Me._Label1_2.Text = "略称２"
        Me._Label1_2.UseMnemonic = False
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(83, 6)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(32, 10)
        Me._Label1_1.TabIndex = 5
        Me._Label1_1.Text = "略称１"
        Me._Label1_1.UseMnemonic = False
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(7, 6)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(35, 10)
        Me._Label1_0.TabIndex = 4
        Me._Label1_0.Text = "先生名"
        Me._Label1_0.UseMnemonic = False
        '
        '_Label1_6
        '
        Me._Label1_6.AutoSize = True
        Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_6.Location = New System.Drawing.Point(223, 61)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(25, 10)
        Me._Label1_6.TabIndex = 41
        Me._Label1_6.Text = "校務"
        Me._Label1_6.UseMnemonic = False
        '
        '_Label2_2
        '
        Me._Label2_2.AutoSize = True
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(226, 6)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(43, 10)
        Me._Label2_2.TabIndex = 46
        Me._Label2_2.Text = "時間まで"
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Location = New System.Drawing.Point(378, 3)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(0, 0)
        Me.Panel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 95.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.PicJ, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Picture1, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PicY, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.198777!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 94.80122!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(306, 165)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel4.Controls.Add(Me.lblTeach)
        Me.Panel4.Controls.Add(Me.Frame3)
        Me.Panel4.Controls.Add(Me.Command2)
        Me.Panel4.Controls.Add(Me.Frame2)
        Me.Panel4.Controls.Add(Me.Command4)
        Me.Panel4.Controls.Add(Me.Command7)
        Me.Panel4.Controls.Add(Me.Command1)
        Me.Panel4.Controls.Add(Me.comMODE)
        Me.Panel4.Controls.Add(Me.Command5)
        Me.Panel4.Controls.Add(Me.Picture3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.TableLayoutPanel3.SetRowSpan(Me.Panel4, 2)
        Me.Panel4.Size = New System.Drawing.Size(84, 458)
        Me.Panel4.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel5, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel3, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(402, 464)
        Me.TableLayoutPanel3.TabIndex = 62
        '
        'Panel5
        '
        Me.Panel5.AutoSize = True
        Me.Panel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel5.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(93, 296)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(306, 165)
        Me.Panel5.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.Controls.Add(Me.TabControl1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(93, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(306, 287)
        Me.Panel3.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabKihon)
        Me.TabControl1.Controls.Add(Me.TabKobetsu)
        Me.TabControl1.Controls.Add(Me.TabNokori)
        Me.TabControl1.Location = New System.Drawing.Point(3, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(301, 284)
        Me.TabControl1.TabIndex = 60
        '
        'TabKihon
        '
        Me.TabKihon.BackColor = System.Drawing.SystemColors.Control
        Me.TabKihon.Controls.Add(Me._txtName_0)
        Me.TabKihon.Controls.Add(Me._Label1_5)
        Me.TabKihon.Controls.Add(Me._Label1_7)
        Me.TabKihon.Controls.Add(Me._Check1_1)
        Me.TabKihon.Controls.Add(Me._Label1_4)
        Me.TabKihon.Controls.Add(Me._txtName_1)
        Me.TabKihon.Controls.Add(Me._Check1_0)
        Me.TabKihon.Controls.Add(Me._Text1_3)
        Me.TabKihon.Controls.Add(Me._Label1_3)
        Me.TabKihon.Controls.Add(Me._txtName_2)
        Me.TabKihon.Controls.Add(Me.Combo1)
        Me.TabKihon.Controls.Add(Me._Label1_6)
        Me.TabKihon.Controls.Add(Me._Label1_2)
        Me.TabKihon.Controls.Add(Me._Text1_0)
        Me.TabKihon.Controls.Add(Me._Check1_2)
        Me.TabKihon.Controls.Add(Me._Label1_0)
        Me.TabKihon.Controls.Add(Me.Combo2)
        Me.TabKihon.Controls.Add(Me._Text1_2)
        Me.TabKihon.Controls.Add(Me._Label1_1)
        Me.TabKihon.Location = New System.Drawing.Point(4, 20)
        Me.TabKihon.Name = "TabKihon"
        Me.TabKihon.Padding = New System.Windows.Forms.Padding(3)
        Me.TabKihon.Size = New System.Drawing.Size(293, 260)
        Me.TabKihon.TabIndex = 0
        Me.TabKihon.Text = "基本設定"
        '
        'TabKobetsu
        '
        Me.TabKobetsu.AutoScroll = True
        Me.TabKobetsu.BackColor = System.Drawing.SystemColors.Control
        Me.TabKobetsu.Controls.Add(Me.CheckJIKAN_PM)
        Me.TabKobetsu.Controls.Add(Me.TextDAY_PM)
        Me.TabKobetsu.Controls.Add(Me.Label5)
        Me.TabKobetsu.Controls.Add(Me.CheckJIKAN_AM)
        Me.TabKobetsu.Controls.Add(Me.TextDAY_AM)
        Me.TabKobetsu.Controls.Add(Me.Label4)
        Me.TabKobetsu.Controls.Add(Me.TextDAY_Kousoku)
        Me.TabKobetsu.Controls.Add(Me.Label2)
        Me.TabKobetsu.Controls.Add(Me.CheckJIKAN_KousokuHiruyasumi)
        Me.TabKobetsu.Controls.Add(Me.CheckSchoolPerDay)
        Me.TabKobetsu.Controls.Add(Me.CheckSchoolRen)
        Me.TabKobetsu.Controls.Add(Me.CheckGakunen)
        Me.TabKobetsu.Controls.Add(Me.CheckREN)
        Me.TabKobetsu.Controls.Add(Me.TextRen)
        Me.TabKobetsu.Controls.Add(Me.Label1)
        Me.TabKobetsu.Controls.Add(Me.CheckRENBRK)
        Me.TabKobetsu.Controls.Add(Me.CheckCLREN)
        Me.TabKobetsu.Controls.Add(Me.CheckGOZEN)
        Me.TabKobetsu.Controls.Add(Me.Check1JKin)
        Me.TabKobetsu.Controls.Add(Me.CheckJIKAN)
        Me.TabKobetsu.Controls.Add(Me.Text1JKN)
        Me.TabKobetsu.Controls.Add(Me.TextDAY)
        Me.TabKobetsu.Controls.Add(Me.CheckONAJ)
        Me.TabKobetsu.Controls.Add(Me.CheckNJKN)
        Me.TabKobetsu.Controls.Add(Me._Label2_2)
        Me.TabKobetsu.Controls.Add(Me.CheckJIKAN_Kousoku)
        Me.TabKobetsu.Location = New System.Drawing.Point(4, 20)
        Me.TabKobetsu.Name = "TabKobetsu"
        Me.TabKobetsu.Padding = New System.Windows.Forms.Padding(3)
        Me.TabKobetsu.Size = New System.Drawing.Size(293, 260)
        Me.TabKobetsu.TabIndex = 1
        Me.TabKobetsu.Text = "個別オプション"
        '
        'TextDAY_PM
        '
        Me.TextDAY_PM.AcceptsReturn = True
        Me.TextDAY_PM.BackColor = System.Drawing.SystemColors.Window
        Me.TextDAY_PM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDAY_PM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDAY_PM.Location = New System.Drawing.Point(196, 38)
        Me.TextDAY_PM.MaxLength = 0
        Me.TextDAY_PM.Name = "TextDAY_PM"
        Me.TextDAY_PM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDAY_PM.Size = New System.Drawing.Size(25, 17)
        Me.TextDAY_PM.TabIndex = 80
        Me.TextDAY_PM.Text = "Text1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(226, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(43, 10)
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "時間まで"
        '
        'TextDAY_AM
        '
        Me.TextDAY_AM.AcceptsReturn = True
        Me.TextDAY_AM.BackColor = System.Drawing.SystemColors.Window
        Me.TextDAY_AM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDAY_AM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDAY_AM.Location = New System.Drawing.Point(196, 20)
        Me.TextDAY_AM.MaxLength = 0
        Me.TextDAY_AM.Name = "TextDAY_AM"
        Me.TextDAY_AM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDAY_AM.Size = New System.Drawing.Size(25, 17)
        Me.TextDAY_AM.TabIndex = 77
        Me.TextDAY_AM.Text = "Text1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(226, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(43, 10)
        Me.Label4.TabIndex = 78
        Me.Label4.Text = "時間まで"
        '
        'TextDAY_Kousoku
        '
        Me.TextDAY_Kousoku.AcceptsReturn = True
        Me.TextDAY_Kousoku.BackColor = System.Drawing.SystemColors.Window
        Me.TextDAY_Kousoku.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDAY_Kousoku.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextDAY_Kousoku.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDAY_Kousoku.Location = New System.Drawing.Point(196, 56)
        Me.TextDAY_Kousoku.MaxLength = 0
        Me.TextDAY_Kousoku.Name = "TextDAY_Kousoku"
        Me.TextDAY_Kousoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDAY_Kousoku.Size = New System.Drawing.Size(25, 18)
        Me.TextDAY_Kousoku.TabIndex = 73
        Me.TextDAY_Kousoku.Text = "Text1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(226, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(47, 11)
        Me.Label2.TabIndex = 75
        Me.Label2.Tag = 1
        Me.Label2.Text = "時間まで"
        '
        'TextRen
        '
        Me.TextRen.AcceptsReturn = True
        Me.TextRen.BackColor = System.Drawing.SystemColors.Window
        Me.TextRen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRen.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextRen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRen.Location = New System.Drawing.Point(179, 90)
        Me.TextRen.MaxLength = 0
        Me.TextRen.Name = "TextRen"
        Me.TextRen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRen.Size = New System.Drawing.Size(25, 18)
        Me.TextRen.TabIndex = 66
        Me.TextRen.Text = "Text1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(209, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(47, 11)
        Me.Label1.TabIndex = 68
        Me.Label1.Tag = 1
        Me.Label1.Text = "時間まで"
        '
        'TabNokori
        '
        Me.TabNokori.BackColor = System.Drawing.SystemColors.Control
        Me.TabNokori.Controls.Add(Me.grdNokori)
        Me.TabNokori.Location = New System.Drawing.Point(4, 20)
        Me.TabNokori.Name = "TabNokori"
        Me.TabNokori.Padding = New System.Windows.Forms.Padding(3)
        Me.TabNokori.Size = New System.Drawing.Size(293, 260)
        Me.TabNokori.TabIndex = 2
        Me.TabNokori.Text = "残り駒"
        '
        'grdNokori
        '
        Me.grdNokori.AllowUserToAddRows = False
        Me.grdNokori.AllowUserToDeleteRows = False
        Me.grdNokori.AllowUserToResizeRows = False
        Me.grdNokori.CausedByMouse = False
        Me.grdNokori.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.grdNokori.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdNokori.ColumnHeadersVisible = False
        Me.grdNokori.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9})
        Me.grdNokori.COPY_PASTE_MODE = 1
        Me.grdNokori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdNokori.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdNokori.IsReadOnly = False
        Me.grdNokori.Location = New System.Drawing.Point(3, 3)
        Me.grdNokori.Name = "grdNokori"
        Me.grdNokori.Pasting = False
        Me.grdNokori.RowHeadersVisible = False
        Me.grdNokori.RowTemplate.Height = 21
        Me.grdNokori.Size = New System.Drawing.Size(287, 254)
        Me.grdNokori.StartingIndex = 0
        Me.grdNokori.TabIndex = 59
        '
        'Column1
        '
        Me.Column1.FillWeight = 39.33781!
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 13
        '
        'Column2
        '
        Me.Column2.FillWeight = 118.8387!
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 37
        '
        'Column3
        '
        Me.Column3.FillWeight = 57.297!
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 19
        '
        'Column4
        '
        Me.Column4.FillWeight = 59.90736!
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 19
        '
        'Column5
        '
        Me.Column5.FillWeight = 155.1867!
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 49
        '
        'Column6
        '
        Me.Column6.FillWeight = 157.7619!
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 51
        '
        'Column7
        '
        Me.Column7.FillWeight = 232.9949!
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 74
        '
        'Column8
        '
        Me.Column8.FillWeight = 39.33781!
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 12
        '
        'Column9
        '
        Me.Column9.FillWeight = 39.33781!
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 13
        '
        'frmTeachS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(402, 464)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Name = "frmTeachS"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "先生の詳細"
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabKihon.ResumeLayout(False)
        Me.TabKihon.PerformLayout()
        Me.TabKobetsu.ResumeLayout(False)
        Me.TabKobetsu.PerformLayout()
        Me.TabNokori.ResumeLayout(False)
        CType(Me.grdNokori, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
