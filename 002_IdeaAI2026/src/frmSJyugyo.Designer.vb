Partial Class frmSJyugyo
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim JyuID_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim JyuTeaName_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim JyuLesName_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim JyuClaName_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim JyuRomName_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim JyuTanISu_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues１_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues2_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues3_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues4_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues5_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues6_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues7_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues8_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues9_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues10_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues11_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues12_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues13_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues14_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim TanIValues15_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSJyugyo))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._lblT_0 = New System.Windows.Forms.Label()
        Me._lblC_0 = New System.Windows.Forms.Label()
        Me.PicY = New System.Windows.Forms.PictureBox()
        Me.PicJ = New System.Windows.Forms.PictureBox()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Command10 = New System.Windows.Forms.Button()
        Me._Command3_5 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me._Command3_0 = New System.Windows.Forms.Button()
        Me._Command3_2 = New System.Windows.Forms.Button()
        Me._Command3_1 = New System.Windows.Forms.Button()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.ChkGroup = New System.Windows.Forms.CheckBox()
        Me.TextRY2 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.TextRY1 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._lblT_1 = New System.Windows.Forms.Label()
        Me.ComboS = New System.Windows.Forms.ComboBox()
        Me._lblK_0 = New System.Windows.Forms.Label()
        Me._lblK_1 = New System.Windows.Forms.Label()
        Me._lblC_1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboZ = New System.Windows.Forms.ComboBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.TextName = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._Command3_4 = New System.Windows.Forms.Button()
        Me._Command3_3 = New System.Windows.Forms.Button()
        Me._Command4_1 = New System.Windows.Forms.Button()
        Me._Command4_0 = New System.Windows.Forms.Button()
        Me.ComboN = New System.Windows.Forms.ComboBox()
        Me.comboT = New System.Windows.Forms.ComboBox()
        Me.comboR = New System.Windows.Forms.ComboBox()
        Me.comboL = New System.Windows.Forms.ComboBox()
        Me.comboC = New System.Windows.Forms.ComboBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me._Label5_1 = New System.Windows.Forms.Label()
        Me._Label5_0 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TxtintG = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.grdSJyu = New IdeaAI2026.DBDataGridView()
        Me.JyuNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuTeaName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuLesName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuClaName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuRomName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuTanISu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues１ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonDeleteCircle = New System.Windows.Forms.Button()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.grdSJyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_lblT_0
        '
        Me._lblT_0.BackColor = System.Drawing.Color.Transparent
        Me._lblT_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblT_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblT_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblT_0.Location = New System.Drawing.Point(8, 31)
        Me._lblT_0.Name = "_lblT_0"
        Me._lblT_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblT_0.Size = New System.Drawing.Size(121, 12)
        Me._lblT_0.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me._lblT_0, "先生の授業がオプションなどを考慮して残り駒が非常に出やすいと判断されると赤い字で表示されます")
        '
        '_lblC_0
        '
        Me._lblC_0.BackColor = System.Drawing.Color.Transparent
        Me._lblC_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblC_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC_0.Location = New System.Drawing.Point(8, 46)
        Me._lblC_0.Name = "_lblC_0"
        Me._lblC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC_0.Size = New System.Drawing.Size(129, 12)
        Me._lblC_0.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me._lblC_0, "クラスの授業可能時間数を超過すると赤い字で表示されます")
        '
        'PicY
        '
        Me.PicY.BackColor = System.Drawing.SystemColors.Control
        Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicY.Location = New System.Drawing.Point(280, 13)
        Me.PicY.Name = "PicY"
        Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicY.Size = New System.Drawing.Size(147, 10)
        Me.PicY.TabIndex = 30
        Me.PicY.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicY, "Ｆ１キーでヘルプ表示")
        '
        'PicJ
        '
        Me.PicJ.BackColor = System.Drawing.SystemColors.Control
        Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicJ.Location = New System.Drawing.Point(268, 26)
        Me.PicJ.Margin = New System.Windows.Forms.Padding(0)
        Me.PicJ.Name = "PicJ"
        Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicJ.Size = New System.Drawing.Size(12, 122)
        Me.PicJ.TabIndex = 29
        Me.PicJ.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicJ, "Ｆ１キーでヘルプ表示")
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.SystemColors.Control
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(437, 52)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(73, 20)
        Me.Command12.TabIndex = 27
        Me.Command12.Text = "表示幅を戻す"
        Me.ToolTip1.SetToolTip(Me.Command12, "未設定項目（空欄）のある行をチェックします")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.SystemColors.Control
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(5, 131)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(72, 18)
        Me.Command11.TabIndex = 26
        Me.Command11.Text = "授業ＩＤ設定"
        Me.ToolTip1.SetToolTip(Me.Command11, "授業ＩＤ欄を自動設定します")
        Me.Command11.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(437, 76)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(73, 20)
        Me.Command10.TabIndex = 25
        Me.Command10.Text = "未設定チェック"
        Me.ToolTip1.SetToolTip(Me.Command10, "空欄など未設定項目のある選択・合同・展開・ＴＴ授業をさがします")
        Me.Command10.UseVisualStyleBackColor = False
        '
        '_Command3_5
        '
        Me._Command3_5.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_5.Location = New System.Drawing.Point(3, 92)
        Me._Command3_5.Name = "_Command3_5"
        Me._Command3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_5.Size = New System.Drawing.Size(75, 19)
        Me._Command3_5.TabIndex = 24
        Me._Command3_5.Tag = 5
        Me._Command3_5.Text = "選択授業Jump"
        Me.ToolTip1.SetToolTip(Me._Command3_5, "表示する選択授業を変更します")
        Me._Command3_5.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(85, 92)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(84, 18)
        Me.Command9.TabIndex = 23
        Me.Command9.Text = "カラー設定"
        Me.ToolTip1.SetToolTip(Me.Command9, "表示中の選択・合同・展開・ＴＴ授業のｶﾗｰを設定（変更）します")
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.SystemColors.Control
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(5, 68)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(73, 18)
        Me.Command8.TabIndex = 22
        Me.Command8.Text = "並べ替え"
        Me.ToolTip1.SetToolTip(Me.Command8, "選択・合同・展開・ＴＴ授業を並べ替えます")
        Me.Command8.UseVisualStyleBackColor = False
        '
        '_Command3_0
        '
        Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_0.Location = New System.Drawing.Point(85, 131)
        Me._Command3_0.Name = "_Command3_0"
        Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_0.Size = New System.Drawing.Size(40, 18)
        Me._Command3_0.TabIndex = 20
        Me._Command3_0.Tag = 0
        Me._Command3_0.Text = "変更"
        Me.ToolTip1.SetToolTip(Me._Command3_0, "表示中の選択授業の内容を対話的に変更します")
        Me._Command3_0.UseVisualStyleBackColor = False
        '
        '_Command3_2
        '
        Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_2.Location = New System.Drawing.Point(5, 48)
        Me._Command3_2.Name = "_Command3_2"
        Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_2.Size = New System.Drawing.Size(73, 18)
        Me._Command3_2.TabIndex = 11
        Me._Command3_2.Tag = 2
        Me._Command3_2.Text = "選択授業削除"
        Me.ToolTip1.SetToolTip(Me._Command3_2, "選択授業を指定して削除します。")
        Me._Command3_2.UseVisualStyleBackColor = False
        '
        '_Command3_1
        '
        Me._Command3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_1.Location = New System.Drawing.Point(5, 29)
        Me._Command3_1.Name = "_Command3_1"
        Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_1.Size = New System.Drawing.Size(73, 18)
        Me._Command3_1.TabIndex = 10
        Me._Command3_1.Tag = 1
        Me._Command3_1.Text = "追加登録"
        Me.ToolTip1.SetToolTip(Me._Command3_1, "新たな選択・合同・展開・ＴＴ授業を追加登録します")
        Me._Command3_1.UseVisualStyleBackColor = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Picture1.Location = New System.Drawing.Point(281, 24)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(150, 123)
        Me.Picture1.TabIndex = 8
        Me.Picture1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Picture1, "クリックして確定授業を設定")
        '
        'ChkGroup
        '
        Me.ChkGroup.AutoSize = True
        Me.ChkGroup.Location = New System.Drawing.Point(5, 151)
        Me.ChkGroup.Name = "ChkGroup"
        Me.ChkGroup.Size = New System.Drawing.Size(246, 16)
        Me.ChkGroup.TabIndex = 45
        Me.ChkGroup.Text = "内訳をグループ分けしてさらに詳細な設定を行う"
        Me.ToolTip1.SetToolTip(Me.ChkGroup, "チェックされていない場合は従来と同様の駒入れを行います。")
        Me.ChkGroup.UseVisualStyleBackColor = True
        '
        'TextRY2
        '
        Me.TextRY2.AcceptsReturn = True
        Me.TextRY2.BackColor = System.Drawing.SystemColors.Window
        Me.TextRY2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRY2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextRY2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRY2.Location = New System.Drawing.Point(205, 114)
        Me.TextRY2.MaxLength = 0
        Me.TextRY2.Name = "TextRY2"
        Me.TextRY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRY2.Size = New System.Drawing.Size(60, 18)
        Me.TextRY2.TabIndex = 42
        Me.TextRY2.Text = "略称２"
        '
        'TextRY1
        '
        Me.TextRY1.AcceptsReturn = True
        Me.TextRY1.BackColor = System.Drawing.SystemColors.Window
        Me.TextRY1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRY1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextRY1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRY1.Location = New System.Drawing.Point(205, 98)
        Me.TextRY1.MaxLength = 0
        Me.TextRY1.Name = "TextRY1"
        Me.TextRY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRY1.Size = New System.Drawing.Size(60, 18)
        Me.TextRY1.TabIndex = 41
        Me.TextRY1.Text = "略称１"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._lblT_1)
        Me.Frame1.Controls.Add(Me._lblT_0)
        Me.Frame1.Controls.Add(Me.ComboS)
        Me.Frame1.Controls.Add(Me._lblK_0)
        Me.Frame1.Controls.Add(Me._lblK_1)
        Me.Frame1.Controls.Add(Me._lblC_1)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me._lblC_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(85, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(177, 76)
        Me.Frame1.TabIndex = 31
        Me.Frame1.TabStop = False
        '
        '_lblT_1
        '
        Me._lblT_1.BackColor = System.Drawing.Color.Transparent
        Me._lblT_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblT_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblT_1.Location = New System.Drawing.Point(92, 31)
        Me._lblT_1.Name = "_lblT_1"
        Me._lblT_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblT_1.Size = New System.Drawing.Size(75, 12)
        Me._lblT_1.TabIndex = 35
        Me._lblT_1.Text = "0/0"
        Me._lblT_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboS
        '
        Me.ComboS.BackColor = System.Drawing.SystemColors.Window
        Me.ComboS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboS.Location = New System.Drawing.Point(64, 8)
        Me.ComboS.Name = "ComboS"
        Me.ComboS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboS.Size = New System.Drawing.Size(105, 20)
        Me.ComboS.TabIndex = 32
        Me.ComboS.Text = "ComboS"
        '
        '_lblK_0
        '
        Me._lblK_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblK_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblK_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblK_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblK_0.Location = New System.Drawing.Point(8, 60)
        Me._lblK_0.Name = "_lblK_0"
        Me._lblK_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblK_0.Size = New System.Drawing.Size(121, 12)
        Me._lblK_0.TabIndex = 39
        Me._lblK_0.Text = "選択授業登録数"
        '
        '_lblK_1
        '
        Me._lblK_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblK_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblK_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblK_1.Location = New System.Drawing.Point(110, 60)
        Me._lblK_1.Name = "_lblK_1"
        Me._lblK_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblK_1.Size = New System.Drawing.Size(57, 12)
        Me._lblK_1.TabIndex = 38
        Me._lblK_1.Text = "0"
        Me._lblK_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblC_1
        '
        Me._lblC_1.BackColor = System.Drawing.Color.Transparent
        Me._lblC_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC_1.Location = New System.Drawing.Point(90, 46)
        Me._lblC_1.Name = "_lblC_1"
        Me._lblC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC_1.Size = New System.Drawing.Size(77, 12)
        Me._lblC_1.TabIndex = 34
        Me._lblC_1.Text = "0/0"
        Me._lblC_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "選択授業名"
        '
        'ComboZ
        '
        Me.ComboZ.BackColor = System.Drawing.SystemColors.Window
        Me.ComboZ.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboZ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboZ.Location = New System.Drawing.Point(177, 132)
        Me.ComboZ.Name = "ComboZ"
        Me.ComboZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboZ.Size = New System.Drawing.Size(91, 18)
        Me.ComboZ.TabIndex = 7
        Me.ComboZ.Visible = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(437, 28)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(73, 20)
        Me.Command7.TabIndex = 21
        Me.Command7.Text = "一手戻しUndo"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(437, 6)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(73, 20)
        Me.Command6.TabIndex = 19
        Me.Command6.Text = "一手戻し"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(437, 99)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(73, 20)
        Me.Command5.TabIndex = 18
        Me.Command5.Text = "マークヘルプ"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'TextName
        '
        Me.TextName.AcceptsReturn = True
        Me.TextName.BackColor = System.Drawing.SystemColors.Window
        Me.TextName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextName.Location = New System.Drawing.Point(259, 34)
        Me.TextName.MaxLength = 0
        Me.TextName.Name = "TextName"
        Me.TextName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextName.Size = New System.Drawing.Size(65, 19)
        Me.TextName.TabIndex = 16
        Me.TextName.Visible = False
        '
        '_Command3_4
        '
        Me._Command3_4.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_4.Enabled = False
        Me._Command3_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_4.Location = New System.Drawing.Point(127, 111)
        Me._Command3_4.Name = "_Command3_4"
        Me._Command3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_4.Size = New System.Drawing.Size(42, 18)
        Me._Command3_4.TabIndex = 15
        Me._Command3_4.Tag = 4
        Me._Command3_4.Text = "全貼付"
        Me._Command3_4.UseVisualStyleBackColor = False
        '
        '_Command3_3
        '
        Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_3.Location = New System.Drawing.Point(85, 111)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_3.Size = New System.Drawing.Size(42, 18)
        Me._Command3_3.TabIndex = 14
        Me._Command3_3.Tag = 3
        Me._Command3_3.Text = "全複写"
        Me._Command3_3.UseVisualStyleBackColor = False
        '
        '_Command4_1
        '
        Me._Command4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command4_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command4_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command4_1.Location = New System.Drawing.Point(41, 110)
        Me._Command4_1.Name = "_Command4_1"
        Me._Command4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command4_1.Size = New System.Drawing.Size(36, 18)
        Me._Command4_1.TabIndex = 13
        Me._Command4_1.Tag = 1
        Me._Command4_1.Text = "前へ"
        Me._Command4_1.UseVisualStyleBackColor = False
        '
        '_Command4_0
        '
        Me._Command4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command4_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command4_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command4_0.Location = New System.Drawing.Point(3, 110)
        Me._Command4_0.Name = "_Command4_0"
        Me._Command4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command4_0.Size = New System.Drawing.Size(36, 18)
        Me._Command4_0.TabIndex = 12
        Me._Command4_0.Tag = 0
        Me._Command4_0.Text = "次へ"
        Me._Command4_0.UseVisualStyleBackColor = False
        '
        'ComboN
        '
        Me.ComboN.BackColor = System.Drawing.SystemColors.Window
        Me.ComboN.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboN.Location = New System.Drawing.Point(217, 80)
        Me.ComboN.Name = "ComboN"
        Me.ComboN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboN.Size = New System.Drawing.Size(50, 18)
        Me.ComboN.TabIndex = 9
        Me.ComboN.Text = "単位数"
        '
        'comboT
        '
        Me.comboT.BackColor = System.Drawing.SystemColors.Window
        Me.comboT.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboT.Location = New System.Drawing.Point(177, 102)
        Me.comboT.Name = "comboT"
        Me.comboT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboT.Size = New System.Drawing.Size(97, 20)
        Me.comboT.TabIndex = 6
        Me.comboT.Visible = False
        '
        'comboR
        '
        Me.comboR.BackColor = System.Drawing.SystemColors.Window
        Me.comboR.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboR.Location = New System.Drawing.Point(63, 60)
        Me.comboR.Name = "comboR"
        Me.comboR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboR.Size = New System.Drawing.Size(89, 20)
        Me.comboR.TabIndex = 5
        Me.comboR.Visible = False
        '
        'comboL
        '
        Me.comboL.BackColor = System.Drawing.SystemColors.Window
        Me.comboL.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboL.Location = New System.Drawing.Point(205, 76)
        Me.comboL.Name = "comboL"
        Me.comboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboL.Size = New System.Drawing.Size(100, 20)
        Me.comboL.TabIndex = 4
        Me.comboL.Visible = False
        '
        'comboC
        '
        Me.comboC.BackColor = System.Drawing.SystemColors.Window
        Me.comboC.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboC.Location = New System.Drawing.Point(41, 24)
        Me.comboC.Name = "comboC"
        Me.comboC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboC.Size = New System.Drawing.Size(89, 20)
        Me.comboC.TabIndex = 3
        Me.comboC.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(5, 6)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(73, 22)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label5_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_1.Location = New System.Drawing.Point(173, 116)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(49, 14)
        Me._Label5_1.TabIndex = 44
        Me._Label5_1.Tag = 1
        Me._Label5_1.Text = "略称２"
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label5_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(173, 100)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(49, 14)
        Me._Label5_0.TabIndex = 43
        Me._Label5_0.Tag = 0
        Me._Label5_0.Text = "略称１"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(127, 135)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "授業タイプ"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(275, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(147, 9)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "確定授業設定ウインドウ"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(191, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(25, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "単位"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(515, 412)
        Me.TableLayoutPanel1.TabIndex = 47
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.TxtintG)
        Me.Panel2.Controls.Add(Me.TextName)
        Me.Panel2.Controls.Add(Me.comboT)
        Me.Panel2.Controls.Add(Me.comboL)
        Me.Panel2.Controls.Add(Me.comboC)
        Me.Panel2.Controls.Add(Me.comboR)
        Me.Panel2.Controls.Add(Me.grdSJyu)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 170)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(515, 242)
        Me.Panel2.TabIndex = 1
        '
        'TxtintG
        '
        Me.TxtintG.AcceptsReturn = True
        Me.TxtintG.BackColor = System.Drawing.SystemColors.Window
        Me.TxtintG.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtintG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtintG.Location = New System.Drawing.Point(323, 61)
        Me.TxtintG.MaxLength = 0
        Me.TxtintG.Name = "TxtintG"
        Me.TxtintG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtintG.Size = New System.Drawing.Size(65, 19)
        Me.TxtintG.TabIndex = 46
        Me.TxtintG.Visible = False
        '
        'grdSJyu
        '
        Me.grdSJyu.AllowUserToAddRows = False
        Me.grdSJyu.AllowUserToDeleteRows = False
        Me.grdSJyu.AllowUserToResizeRows = False
        Me.grdSJyu.CausedByMouse = False
        Me.grdSJyu.CausesValidation = False
        Me.grdSJyu.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.grdSJyu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdSJyu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.JyuNum, Me.JyuID, Me.JyuTeaName, Me.JyuLesName, Me.JyuClaName, Me.JyuRomName, Me.JyuTanISu, Me.JyuGroup, Me.TanIValues１, Me.TanIValues2, Me.TanIValues3, Me.TanIValues4, Me.TanIValues5, Me.TanIValues6, Me.TanIValues7, Me.TanIValues8, Me.TanIValues9, Me.TanIValues10, Me.TanIValues11, Me.TanIValues12, Me.TanIValues13, Me.TanIValues14, Me.TanIValues15, Me.TanIValues16, Me.TanIValues17, Me.TanIValues18, Me.TanIValues19, Me.TanIValues20, Me.TanIValues21, Me.TanIValues22, Me.TanIValues23, Me.TanIValues24, Me.TanIValues25, Me.TanIValues26, Me.TanIValues27, Me.TanIValues28, Me.TanIValues29, Me.TanIValues30, Me.TanIValues31, Me.TanIValues32})
        Me.grdSJyu.COPY_PASTE_MODE = 3
        Me.grdSJyu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSJyu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdSJyu.IsReadOnly = False
        Me.grdSJyu.Location = New System.Drawing.Point(0, 0)
        Me.grdSJyu.Name = "grdSJyu"
        Me.grdSJyu.Pasting = False
        Me.grdSJyu.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.grdSJyu.RowHeadersVisible = False
        Me.grdSJyu.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdSJyu.RowTemplate.Height = 21
        Me.grdSJyu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdSJyu.ShowCellErrors = False
        Me.grdSJyu.ShowRowErrors = False
        Me.grdSJyu.Size = New System.Drawing.Size(515, 242)
        Me.grdSJyu.StartingIndex = 0
        Me.grdSJyu.TabIndex = 45
        '
        'JyuNum
        '
        Me.JyuNum.Frozen = True
        Me.JyuNum.HeaderText = "Number"
        Me.JyuNum.Name = "JyuNum"
        Me.JyuNum.ReadOnly = True
        Me.JyuNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuNum.Visible = False
        Me.JyuNum.Width = 5
        '
        'JyuID
        '
        JyuID_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        JyuID_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuID.DefaultCellStyle = JyuID_CellStyle
        Me.JyuID.FillWeight = 414.5453!
        Me.JyuID.HeaderText = "授業ID"
        Me.JyuID.Name = "JyuID"
        Me.JyuID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuID.Width = 66
        '
        'JyuTeaName
        '
        JyuTeaName_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        JyuTeaName_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTeaName.DefaultCellStyle = JyuTeaName_CellStyle
        Me.JyuTeaName.FillWeight = 308.5746!
        Me.JyuTeaName.HeaderText = "先生"
        Me.JyuTeaName.Name = "JyuTeaName"
        Me.JyuTeaName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTeaName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuTeaName.Width = 72
        '
        'JyuLesName
        '
        JyuLesName_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        JyuLesName_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuLesName.DefaultCellStyle = JyuLesName_CellStyle
        Me.JyuLesName.FillWeight = 281.3283!
        Me.JyuLesName.HeaderText = "科目"
        Me.JyuLesName.Name = "JyuLesName"
        Me.JyuLesName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuLesName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuLesName.Width = 72
        '
        'JyuClaName
        '
        JyuClaName_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        JyuClaName_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuClaName.DefaultCellStyle = JyuClaName_CellStyle
        Me.JyuClaName.FillWeight = 262.9731!
        Me.JyuClaName.HeaderText = "クラス"
        Me.JyuClaName.Name = "JyuClaName"
        Me.JyuClaName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuClaName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuClaName.Width = 60
        '
        'JyuRomName
        '
        JyuRomName_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        JyuRomName_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuRomName.DefaultCellStyle = JyuRomName_CellStyle
        Me.JyuRomName.FillWeight = 233.4584!
        Me.JyuRomName.HeaderText = "教室"
        Me.JyuRomName.Name = "JyuRomName"
        Me.JyuRomName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuRomName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuRomName.Width = 60
        '
        'JyuTanISu
        '
        JyuTanISu_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        JyuTanISu_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTanISu.DefaultCellStyle = JyuTanISu_CellStyle
        Me.JyuTanISu.FillWeight = 260.9752!
        Me.JyuTanISu.HeaderText = "単位数"
        Me.JyuTanISu.Name = "JyuTanISu"
        Me.JyuTanISu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTanISu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuTanISu.Width = 50
        '
        'JyuGroup
        '
        Me.JyuGroup.HeaderText = "グループ"
        Me.JyuGroup.Name = "JyuGroup"
        Me.JyuGroup.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuGroup.Width = 50
        '
        'TanIValues１
        '
        TanIValues１_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues１_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues１.DefaultCellStyle = TanIValues１_CellStyle
        Me.TanIValues１.FillWeight = 125.9558!
        Me.TanIValues１.HeaderText = "1"
        Me.TanIValues１.Name = "TanIValues１"
        Me.TanIValues１.ReadOnly = True
        Me.TanIValues１.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues１.Width = 18
        '
        'TanIValues2
        '
        TanIValues2_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues2_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues2.DefaultCellStyle = TanIValues2_CellStyle
        Me.TanIValues2.FillWeight = 118.9038!
        Me.TanIValues2.HeaderText = "2"
        Me.TanIValues2.Name = "TanIValues2"
        Me.TanIValues2.ReadOnly = True
        Me.TanIValues2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues2.Width = 18
        '
        'TanIValues3
        '
        TanIValues3_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues3_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues3.DefaultCellStyle = TanIValues3_CellStyle
        Me.TanIValues3.FillWeight = 112.2765!
        Me.TanIValues3.HeaderText = "3"
        Me.TanIValues3.Name = "TanIValues3"
        Me.TanIValues3.ReadOnly = True
        Me.TanIValues3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues3.Width = 18
        '
        'TanIValues4
        '
        TanIValues4_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues4_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues4.DefaultCellStyle = TanIValues4_CellStyle
        Me.TanIValues4.FillWeight = 106.0484!
        Me.TanIValues4.HeaderText = "4"
        Me.TanIValues4.Name = "TanIValues4"
        Me.TanIValues4.ReadOnly = True
        Me.TanIValues4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues4.Width = 18
        '
        'TanIValues5
        '
        TanIValues5_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues5_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues5.DefaultCellStyle = TanIValues5_CellStyle
        Me.TanIValues5.FillWeight = 100.1953!
        Me.TanIValues5.HeaderText = "5"
        Me.TanIValues5.Name = "TanIValues5"
        Me.TanIValues5.ReadOnly = True
        Me.TanIValues5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues5.Width = 18
        '
        'TanIValues6
        '
        TanIValues6_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues6_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues6.DefaultCellStyle = TanIValues6_CellStyle
        Me.TanIValues6.FillWeight = 94.69484!
        Me.TanIValues6.HeaderText = "6"
        Me.TanIValues6.Name = "TanIValues6"
        Me.TanIValues6.ReadOnly = True
        Me.TanIValues6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues6.Width = 18
        '
        'TanIValues7
        '
        TanIValues7_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues7_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues7.DefaultCellStyle = TanIValues7_CellStyle
        Me.TanIValues7.FillWeight = 89.5256!
        Me.TanIValues7.HeaderText = "7"
        Me.TanIValues7.Name = "TanIValues7"
        Me.TanIValues7.ReadOnly = True
        Me.TanIValues7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues7.Width = 18
        '
        'TanIValues8
        '
        TanIValues8_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues8_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues8.DefaultCellStyle = TanIValues8_CellStyle
        Me.TanIValues8.FillWeight = 84.66769!
        Me.TanIValues8.HeaderText = "8"
        Me.TanIValues8.Name = "TanIValues8"
        Me.TanIValues8.ReadOnly = True
        Me.TanIValues8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues8.Width = 18
        '
        'TanIValues9
        '
        TanIValues9_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues9_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues9.DefaultCellStyle = TanIValues9_CellStyle
        Me.TanIValues9.FillWeight = 80.10238!
        Me.TanIValues9.HeaderText = "9"
        Me.TanIValues9.Name = "TanIValues9"
        Me.TanIValues9.ReadOnly = True
        Me.TanIValues9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues9.Width = 18
        '
        'TanIValues10
        '
        TanIValues10_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues10_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues10.DefaultCellStyle = TanIValues10_CellStyle
        Me.TanIValues10.FillWeight = 88.68574!
        Me.TanIValues10.HeaderText = "10"
        Me.TanIValues10.Name = "TanIValues10"
        Me.TanIValues10.ReadOnly = True
        Me.TanIValues10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues10.Width = 18
        '
        'TanIValues11
        '
        TanIValues11_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues11_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues11.DefaultCellStyle = TanIValues11_CellStyle
        Me.TanIValues11.FillWeight = 83.06207!
        Me.TanIValues11.HeaderText = "11"
        Me.TanIValues11.Name = "TanIValues11"
        Me.TanIValues11.ReadOnly = True
        Me.TanIValues11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues11.Width = 18
        '
        'TanIValues12
        '
        TanIValues12_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues12_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues12.DefaultCellStyle = TanIValues12_CellStyle
        Me.TanIValues12.FillWeight = 77.83465!
        Me.TanIValues12.HeaderText = "12"
        Me.TanIValues12.Name = "TanIValues12"
        Me.TanIValues12.ReadOnly = True
        Me.TanIValues12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues12.Width = 18
        '
        'TanIValues13
        '
        TanIValues13_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues13_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues13.DefaultCellStyle = TanIValues13_CellStyle
        Me.TanIValues13.FillWeight = 72.97549!
        Me.TanIValues13.HeaderText = "13"
        Me.TanIValues13.Name = "TanIValues13"
        Me.TanIValues13.ReadOnly = True
        Me.TanIValues13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues13.Width = 18
        '
        'TanIValues14
        '
        TanIValues14_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues14_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues14.DefaultCellStyle = TanIValues14_CellStyle
        Me.TanIValues14.FillWeight = 68.45869!
        Me.TanIValues14.HeaderText = "14"
        Me.TanIValues14.Name = "TanIValues14"
        Me.TanIValues14.ReadOnly = True
        Me.TanIValues14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues14.Width = 18
        '
        'TanIValues15
        '
        TanIValues15_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        TanIValues15_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues15.DefaultCellStyle = TanIValues15_CellStyle
        Me.TanIValues15.FillWeight = 64.26011!
        Me.TanIValues15.HeaderText = "15"
        Me.TanIValues15.Name = "TanIValues15"
        Me.TanIValues15.ReadOnly = True
        Me.TanIValues15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues15.Width = 18
        '
        'TanIValues16
        '
        Me.TanIValues16.FillWeight = 60.35735!
        Me.TanIValues16.HeaderText = "16"
        Me.TanIValues16.Name = "TanIValues16"
        Me.TanIValues16.ReadOnly = True
        Me.TanIValues16.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues16.Width = 18
        '
        'TanIValues17
        '
        Me.TanIValues17.FillWeight = 56.72955!
        Me.TanIValues17.HeaderText = "17"
        Me.TanIValues17.Name = "TanIValues17"
        Me.TanIValues17.ReadOnly = True
        Me.TanIValues17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues17.Width = 18
        '
        'TanIValues18
        '
        Me.TanIValues18.FillWeight = 53.35735!
        Me.TanIValues18.HeaderText = "18"
        Me.TanIValues18.Name = "TanIValues18"
        Me.TanIValues18.ReadOnly = True
        Me.TanIValues18.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues18.Width = 18
        '
        'TanIValues19
        '
        Me.TanIValues19.FillWeight = 50.22274!
        Me.TanIValues19.HeaderText = "19"
        Me.TanIValues19.Name = "TanIValues19"
        Me.TanIValues19.ReadOnly = True
        Me.TanIValues19.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues19.Width = 18
        '
        'TanIValues20
        '
        Me.TanIValues20.FillWeight = 47.30896!
        Me.TanIValues20.HeaderText = "20"
        Me.TanIValues20.Name = "TanIValues20"
        Me.TanIValues20.ReadOnly = True
        Me.TanIValues20.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues20.Width = 18
        '
        'TanIValues21
        '
        Me.TanIValues21.FillWeight = 44.6005!
        Me.TanIValues21.HeaderText = "21"
        Me.TanIValues21.Name = "TanIValues21"
        Me.TanIValues21.ReadOnly = True
        Me.TanIValues21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues21.Width = 18
        '
        'TanIValues22
        '
        Me.TanIValues22.FillWeight = 42.08285!
        Me.TanIValues22.HeaderText = "22"
        Me.TanIValues22.Name = "TanIValues22"
        Me.TanIValues22.ReadOnly = True
        Me.TanIValues22.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues22.Width = 18
        '
        'TanIValues23
        '
        Me.TanIValues23.FillWeight = 39.74257!
        Me.TanIValues23.HeaderText = "23"
        Me.TanIValues23.Name = "TanIValues23"
        Me.TanIValues23.ReadOnly = True
        Me.TanIValues23.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues23.Width = 18
        '
        'TanIValues24
        '
        Me.TanIValues24.FillWeight = 37.56718!
        Me.TanIValues24.HeaderText = "24"
        Me.TanIValues24.Name = "TanIValues24"
        Me.TanIValues24.ReadOnly = True
        Me.TanIValues24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues24.Width = 18
        '
        'TanIValues25
        '
        Me.TanIValues25.FillWeight = 35.54506!
        Me.TanIValues25.HeaderText = "25"
        Me.TanIValues25.Name = "TanIValues25"
        Me.TanIValues25.ReadOnly = True
        Me.TanIValues25.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues25.Width = 18
        '
        'TanIValues26
        '
        Me.TanIValues26.FillWeight = 33.6654!
        Me.TanIValues26.HeaderText = "26"
        Me.TanIValues26.Name = "TanIValues26"
        Me.TanIValues26.ReadOnly = True
        Me.TanIValues26.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues26.Width = 18
        '
        'TanIValues27
        '
        Me.TanIValues27.FillWeight = 31.91817!
        Me.TanIValues27.HeaderText = "27"
        Me.TanIValues27.Name = "TanIValues27"
        Me.TanIValues27.ReadOnly = True
        Me.TanIValues27.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues27.Width = 18
        '
        'TanIValues28
        '
        Me.TanIValues28.FillWeight = 30.29406!
        Me.TanIValues28.HeaderText = "28"
        Me.TanIValues28.Name = "TanIValues28"
        Me.TanIValues28.ReadOnly = True
        Me.TanIValues28.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues28.Width = 18
        '
        'TanIValues29
        '
        Me.TanIValues29.FillWeight = 28.78434!
        Me.TanIValues29.HeaderText = "29"
        Me.TanIValues29.Name = "TanIValues29"
        Me.TanIValues29.ReadOnly = True
        Me.TanIValues29.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues29.Width = 18
        '
        'TanIValues30
        '
        Me.TanIValues30.FillWeight = 27.38102!
        Me.TanIValues30.HeaderText = "30"
        Me.TanIValues30.Name = "TanIValues30"
        Me.TanIValues30.ReadOnly = True
        Me.TanIValues30.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues30.Width = 18
        '
        'TanIValues31
        '
        Me.TanIValues31.FillWeight = 26.07655!
        Me.TanIValues31.HeaderText = "31"
        Me.TanIValues31.Name = "TanIValues31"
        Me.TanIValues31.ReadOnly = True
        Me.TanIValues31.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues31.Width = 18
        '
        'TanIValues32
        '
        Me.TanIValues32.FillWeight = 24.864!
        Me.TanIValues32.HeaderText = "32"
        Me.TanIValues32.Name = "TanIValues32"
        Me.TanIValues32.ReadOnly = True
        Me.TanIValues32.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues32.Width = 18
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.ButtonDeleteCircle)
        Me.Panel1.Controls.Add(Me.ChkGroup)
        Me.Panel1.Controls.Add(Me.Frame1)
        Me.Panel1.Controls.Add(Me.TextRY2)
        Me.Panel1.Controls.Add(Me.Command5)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me._Command3_4)
        Me.Panel1.Controls.Add(Me.TextRY1)
        Me.Panel1.Controls.Add(Me.Command6)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me._Command3_3)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me._Command3_0)
        Me.Panel1.Controls.Add(Me.PicY)
        Me.Panel1.Controls.Add(Me._Command4_1)
        Me.Panel1.Controls.Add(Me._Label5_0)
        Me.Panel1.Controls.Add(Me.Command7)
        Me.Panel1.Controls.Add(Me.PicJ)
        Me.Panel1.Controls.Add(Me._Command4_0)
        Me.Panel1.Controls.Add(Me._Label5_1)
        Me.Panel1.Controls.Add(Me.Command8)
        Me.Panel1.Controls.Add(Me.ComboZ)
        Me.Panel1.Controls.Add(Me._Command3_2)
        Me.Panel1.Controls.Add(Me.Command1)
        Me.Panel1.Controls.Add(Me.Command9)
        Me.Panel1.Controls.Add(Me.Command12)
        Me.Panel1.Controls.Add(Me._Command3_1)
        Me.Panel1.Controls.Add(Me._Command3_5)
        Me.Panel1.Controls.Add(Me.Command11)
        Me.Panel1.Controls.Add(Me.ComboN)
        Me.Panel1.Controls.Add(Me.Picture1)
        Me.Panel1.Controls.Add(Me.Command10)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(515, 170)
        Me.Panel1.TabIndex = 0
        '
        'ButtonDeleteCircle
        '
        Me.ButtonDeleteCircle.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDeleteCircle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonDeleteCircle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonDeleteCircle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDeleteCircle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonDeleteCircle.Location = New System.Drawing.Point(437, 125)
        Me.ButtonDeleteCircle.Name = "ButtonDeleteCircle"
        Me.ButtonDeleteCircle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonDeleteCircle.Size = New System.Drawing.Size(73, 20)
        Me.ButtonDeleteCircle.TabIndex = 46
        Me.ButtonDeleteCircle.Text = "○全削除"
        Me.ButtonDeleteCircle.UseVisualStyleBackColor = False
        '
        'frmSJyugyo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(515, 412)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmSJyugyo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "選択・合同・展開・TT授業の設定"
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.grdSJyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
