Partial Class frmTEIAN
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTEIAN))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Command7_4 = New System.Windows.Forms.Button
        Me._Command7_5 = New System.Windows.Forms.Button
        Me._Command7_3 = New System.Windows.Forms.Button
        Me._Command7_2 = New System.Windows.Forms.Button
        Me.PicJ = New System.Windows.Forms.PictureBox
        Me.PicY = New System.Windows.Forms.PictureBox
        Me.Command4 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Picture2 = New System.Windows.Forms.PictureBox
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me._Frame1_2 = New System.Windows.Forms.GroupBox
        Me._Command5_2 = New System.Windows.Forms.Button
        Me._Command6_2 = New System.Windows.Forms.Button
        Me._Frame1_1 = New System.Windows.Forms.GroupBox
        Me._Command5_1 = New System.Windows.Forms.Button
        Me._Command6_1 = New System.Windows.Forms.Button
        Me._Frame1_0 = New System.Windows.Forms.GroupBox
        Me._Command6_0 = New System.Windows.Forms.Button
        Me._Command5_0 = New System.Windows.Forms.Button
        Me._Label1_8 = New System.Windows.Forms.Label
        Me._Label1_14 = New System.Windows.Forms.Label
        Me._Label1_13 = New System.Windows.Forms.Label
        Me.lblTEIAN = New System.Windows.Forms.Label
        Me._Label1_12 = New System.Windows.Forms.Label
        Me._Label1_11 = New System.Windows.Forms.Label
        Me._Label1_10 = New System.Windows.Forms.Label
        Me._Label1_9 = New System.Windows.Forms.Label
        Me._Label1_7 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me._Label1_4 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelRT = New System.Windows.Forms.Label
        Me.LabelRL = New System.Windows.Forms.Label
        Me.LabelRR = New System.Windows.Forms.Label
        Me.LabelRC = New System.Windows.Forms.Label
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame1_2.SuspendLayout()
        Me._Frame1_1.SuspendLayout()
        Me._Frame1_0.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Command7_4
        '
        Me._Command7_4.BackColor = System.Drawing.SystemColors.Control
        Me._Command7_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command7_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command7_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command7_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command7_4.Location = New System.Drawing.Point(392, 150)
        Me._Command7_4.Name = "_Command7_4"
        Me._Command7_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command7_4.Size = New System.Drawing.Size(48, 17)
        Me._Command7_4.TabIndex = 36
        Me._Command7_4.Tag = 4
        Me._Command7_4.Text = "狭く"
        Me.ToolTip1.SetToolTip(Me._Command7_4, "提案のグラフィック表示のウインドウを一回り横に狭めます")
        Me._Command7_4.UseVisualStyleBackColor = False
        '
        '_Command7_5
        '
        Me._Command7_5.BackColor = System.Drawing.SystemColors.Control
        Me._Command7_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command7_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command7_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command7_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command7_5.Location = New System.Drawing.Point(392, 133)
        Me._Command7_5.Name = "_Command7_5"
        Me._Command7_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command7_5.Size = New System.Drawing.Size(48, 17)
        Me._Command7_5.TabIndex = 35
        Me._Command7_5.Tag = 5
        Me._Command7_5.Text = "拡く"
        Me.ToolTip1.SetToolTip(Me._Command7_5, "提案のグラフィック表示のウインドウを一回り横に広げます")
        Me._Command7_5.UseVisualStyleBackColor = False
        '
        '_Command7_3
        '
        Me._Command7_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command7_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command7_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command7_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command7_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command7_3.Location = New System.Drawing.Point(339, 150)
        Me._Command7_3.Name = "_Command7_3"
        Me._Command7_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command7_3.Size = New System.Drawing.Size(45, 17)
        Me._Command7_3.TabIndex = 34
        Me._Command7_3.Tag = 3
        Me._Command7_3.Text = "小さく"
        Me.ToolTip1.SetToolTip(Me._Command7_3, "提案のグラフィック表示のタイルを一回り小さく表示します")
        Me._Command7_3.UseVisualStyleBackColor = False
        '
        '_Command7_2
        '
        Me._Command7_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command7_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command7_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command7_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command7_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command7_2.Location = New System.Drawing.Point(339, 133)
        Me._Command7_2.Name = "_Command7_2"
        Me._Command7_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command7_2.Size = New System.Drawing.Size(45, 17)
        Me._Command7_2.TabIndex = 33
        Me._Command7_2.Tag = 2
        Me._Command7_2.Text = "大きく"
        Me.ToolTip1.SetToolTip(Me._Command7_2, "提案のグラフィック表示のタイルを一回り大きく表示します")
        Me._Command7_2.UseVisualStyleBackColor = False
        '
        'PicJ
        '
        Me.PicJ.BackColor = System.Drawing.SystemColors.Control
        Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicJ.Location = New System.Drawing.Point(137, 11)
        Me.PicJ.Name = "PicJ"
        Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicJ.Size = New System.Drawing.Size(11, 122)
        Me.PicJ.TabIndex = 32
        Me.PicJ.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicJ, "Ｆ１キーでヘルプ表示")
        '
        'PicY
        '
        Me.PicY.BackColor = System.Drawing.SystemColors.Control
        Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicY.Location = New System.Drawing.Point(146, 0)
        Me.PicY.Name = "PicY"
        Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicY.Size = New System.Drawing.Size(205, 10)
        Me.PicY.TabIndex = 31
        Me.PicY.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicY, "Ｆ１キーでヘルプ表示")
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(366, 48)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(72, 25)
        Me.Command4.TabIndex = 21
        Me.Command4.Text = "前提案"
        Me.ToolTip1.SetToolTip(Me.Command4, "次の提案を表示")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(366, 22)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(72, 25)
        Me.Command3.TabIndex = 16
        Me.Command3.Text = "次提案"
        Me.ToolTip1.SetToolTip(Me.Command3, "次の提案を表示")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(366, 107)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(72, 25)
        Me.Command2.TabIndex = 15
        Me.Command2.Text = "採　用"
        Me.ToolTip1.SetToolTip(Me.Command2, "採用で実際に授業が移動します")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(366, 76)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(72, 25)
        Me.Command1.TabIndex = 3
        Me.Command1.Text = "ｷｬﾝｾﾙ"
        Me.ToolTip1.SetToolTip(Me.Command1, "変更しないで戻ります")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture2.Location = New System.Drawing.Point(1, 168)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(427, 137)
        Me.Picture2.TabIndex = 2
        Me.Picture2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Picture2, "授業の移動内容の内訳を表示します")
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(149, 11)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(205, 121)
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Picture1, "クリックすると提案表示or理由表示")
        '
        '_Frame1_2
        '
        Me._Frame1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_2.Controls.Add(Me._Command5_2)
        Me._Frame1_2.Controls.Add(Me._Command6_2)
        Me._Frame1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame1_2.Location = New System.Drawing.Point(218, 134)
        Me._Frame1_2.Name = "_Frame1_2"
        Me._Frame1_2.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_2.Size = New System.Drawing.Size(105, 32)
        Me._Frame1_2.TabIndex = 28
        Me._Frame1_2.TabStop = False
        Me._Frame1_2.Tag = 2
        Me._Frame1_2.Text = "メモリ３"
        '
        '_Command5_2
        '
        Me._Command5_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command5_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command5_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command5_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command5_2.Location = New System.Drawing.Point(5, 11)
        Me._Command5_2.Name = "_Command5_2"
        Me._Command5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command5_2.Size = New System.Drawing.Size(47, 19)
        Me._Command5_2.TabIndex = 30
        Me._Command5_2.Tag = 2
        Me._Command5_2.Text = "メモリ"
        Me._Command5_2.UseVisualStyleBackColor = False
        '
        '_Command6_2
        '
        Me._Command6_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command6_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command6_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command6_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command6_2.Location = New System.Drawing.Point(53, 11)
        Me._Command6_2.Name = "_Command6_2"
        Me._Command6_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command6_2.Size = New System.Drawing.Size(47, 19)
        Me._Command6_2.TabIndex = 29
        Me._Command6_2.Tag = 2
        Me._Command6_2.Text = "呼出し"
        Me._Command6_2.UseVisualStyleBackColor = False
        '
        '_Frame1_1
        '
        Me._Frame1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_1.Controls.Add(Me._Command5_1)
        Me._Frame1_1.Controls.Add(Me._Command6_1)
        Me._Frame1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame1_1.Location = New System.Drawing.Point(111, 134)
        Me._Frame1_1.Name = "_Frame1_1"
        Me._Frame1_1.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_1.Size = New System.Drawing.Size(105, 32)
        Me._Frame1_1.TabIndex = 25
        Me._Frame1_1.TabStop = False
        Me._Frame1_1.Tag = 1
        Me._Frame1_1.Text = "メモリ２"
        '
        '_Command5_1
        '
        Me._Command5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command5_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command5_1.Location = New System.Drawing.Point(5, 11)
        Me._Command5_1.Name = "_Command5_1"
        Me._Command5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command5_1.Size = New System.Drawing.Size(47, 19)
        Me._Command5_1.TabIndex = 27
        Me._Command5_1.Tag = 1
        Me._Command5_1.Text = "メモリ"
        Me._Command5_1.UseVisualStyleBackColor = False
        '
        '_Command6_1
        '
        Me._Command6_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command6_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command6_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command6_1.Location = New System.Drawing.Point(53, 11)
        Me._Command6_1.Name = "_Command6_1"
        Me._Command6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command6_1.Size = New System.Drawing.Size(47, 19)
        Me._Command6_1.TabIndex = 26
        Me._Command6_1.Tag = 1
        Me._Command6_1.Text = "呼出し"
        Me._Command6_1.UseVisualStyleBackColor = False
        '
        '_Frame1_0
        '
        Me._Frame1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_0.Controls.Add(Me._Command6_0)
        Me._Frame1_0.Controls.Add(Me._Command5_0)
        Me._Frame1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame1_0.Location = New System.Drawing.Point(5, 134)
        Me._Frame1_0.Name = "_Frame1_0"
        Me._Frame1_0.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_0.Size = New System.Drawing.Size(105, 32)
        Me._Frame1_0.TabIndex = 22
        Me._Frame1_0.TabStop = False
        Me._Frame1_0.Tag = 0
        Me._Frame1_0.Text = "メモリ１"
        '
        '_Command6_0
        '
        Me._Command6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command6_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command6_0.Location = New System.Drawing.Point(53, 11)
        Me._Command6_0.Name = "_Command6_0"
        Me._Command6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command6_0.Size = New System.Drawing.Size(47, 19)
        Me._Command6_0.TabIndex = 24
        Me._Command6_0.Tag = 0
        Me._Command6_0.Text = "呼出し"
        Me._Command6_0.UseVisualStyleBackColor = False
        '
        '_Command5_0
        '
        Me._Command5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command5_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command5_0.Location = New System.Drawing.Point(5, 11)
        Me._Command5_0.Name = "_Command5_0"
        Me._Command5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command5_0.Size = New System.Drawing.Size(47, 19)
        Me._Command5_0.TabIndex = 23
        Me._Command5_0.Tag = 0
        Me._Command5_0.Text = "メモリ"
        Me._Command5_0.UseVisualStyleBackColor = False
        '
        '_Label1_8
        '
        Me._Label1_8.AutoSize = True
        Me._Label1_8.BackColor = System.Drawing.Color.Transparent
        Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_8.Location = New System.Drawing.Point(57, 55)
        Me._Label1_8.Name = "_Label1_8"
        Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_8.Size = New System.Drawing.Size(0, 12)
        Me._Label1_8.TabIndex = 20
        Me._Label1_8.Tag = 8
        '
        '_Label1_14
        '
        Me._Label1_14.AutoSize = True
        Me._Label1_14.BackColor = System.Drawing.Color.Transparent
        Me._Label1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_14.Location = New System.Drawing.Point(75, 120)
        Me._Label1_14.Name = "_Label1_14"
        Me._Label1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_14.Size = New System.Drawing.Size(51, 12)
        Me._Label1_14.TabIndex = 19
        Me._Label1_14.Tag = 14
        Me._Label1_14.Text = "提案の数"
        Me._Label1_14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_13
        '
        Me._Label1_13.AutoSize = True
        Me._Label1_13.BackColor = System.Drawing.Color.Transparent
        Me._Label1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_13.Location = New System.Drawing.Point(13, 104)
        Me._Label1_13.Name = "_Label1_13"
        Me._Label1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_13.Size = New System.Drawing.Size(65, 12)
        Me._Label1_13.TabIndex = 18
        Me._Label1_13.Tag = 13
        Me._Label1_13.Text = "振替提案数"
        Me._Label1_13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTEIAN
        '
        Me.lblTEIAN.AutoSize = True
        Me.lblTEIAN.BackColor = System.Drawing.Color.Transparent
        Me.lblTEIAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTEIAN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTEIAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTEIAN.Location = New System.Drawing.Point(394, 4)
        Me.lblTEIAN.Name = "lblTEIAN"
        Me.lblTEIAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTEIAN.Size = New System.Drawing.Size(0, 15)
        Me.lblTEIAN.TabIndex = 17
        Me.lblTEIAN.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_12
        '
        Me._Label1_12.AutoSize = True
        Me._Label1_12.BackColor = System.Drawing.Color.Transparent
        Me._Label1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_12.Location = New System.Drawing.Point(13, 120)
        Me._Label1_12.Name = "_Label1_12"
        Me._Label1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_12.Size = New System.Drawing.Size(65, 12)
        Me._Label1_12.TabIndex = 14
        Me._Label1_12.Tag = 12
        Me._Label1_12.Text = "移動提案数"
        Me._Label1_12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_11
        '
        Me._Label1_11.BackColor = System.Drawing.Color.Transparent
        Me._Label1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_11.Location = New System.Drawing.Point(13, 4)
        Me._Label1_11.Name = "_Label1_11"
        Me._Label1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_11.Size = New System.Drawing.Size(108, 17)
        Me._Label1_11.TabIndex = 13
        Me._Label1_11.Tag = 11
        '
        '_Label1_10
        '
        Me._Label1_10.AutoSize = True
        Me._Label1_10.BackColor = System.Drawing.Color.Transparent
        Me._Label1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_10.Location = New System.Drawing.Point(57, 84)
        Me._Label1_10.Name = "_Label1_10"
        Me._Label1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_10.Size = New System.Drawing.Size(0, 12)
        Me._Label1_10.TabIndex = 12
        Me._Label1_10.Tag = 10
        '
        '_Label1_9
        '
        Me._Label1_9.AutoSize = True
        Me._Label1_9.BackColor = System.Drawing.Color.Transparent
        Me._Label1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_9.Location = New System.Drawing.Point(57, 70)
        Me._Label1_9.Name = "_Label1_9"
        Me._Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_9.Size = New System.Drawing.Size(0, 12)
        Me._Label1_9.TabIndex = 11
        Me._Label1_9.Tag = 9
        '
        '_Label1_7
        '
        Me._Label1_7.AutoSize = True
        Me._Label1_7.BackColor = System.Drawing.Color.Transparent
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_7.Location = New System.Drawing.Point(57, 40)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(0, 12)
        Me._Label1_7.TabIndex = 10
        Me._Label1_7.Tag = 7
        '
        '_Label1_6
        '
        Me._Label1_6.AutoSize = True
        Me._Label1_6.BackColor = System.Drawing.Color.Transparent
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_6.Location = New System.Drawing.Point(57, 24)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(0, 12)
        Me._Label1_6.TabIndex = 9
        Me._Label1_6.Tag = 6
        '
        '_Label1_5
        '
        Me._Label1_5.AutoSize = True
        Me._Label1_5.BackColor = System.Drawing.Color.Transparent
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(75, 104)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(51, 12)
        Me._Label1_5.TabIndex = 8
        Me._Label1_5.Tag = 5
        Me._Label1_5.Text = "提案の数"
        Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_4
        '
        Me._Label1_4.AutoSize = True
        Me._Label1_4.BackColor = System.Drawing.Color.Transparent
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(13, 84)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(29, 12)
        Me._Label1_4.TabIndex = 7
        Me._Label1_4.Tag = 4
        Me._Label1_4.Text = "教室"
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.Color.Transparent
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(13, 70)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(29, 12)
        Me._Label1_3.TabIndex = 6
        Me._Label1_3.Tag = 3
        Me._Label1_3.Text = "科目"
        '
        '_Label1_2
        '
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(13, 55)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(30, 12)
        Me._Label1_2.TabIndex = 5
        Me._Label1_2.Tag = 2
        Me._Label1_2.Text = "クラス"
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(13, 40)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(29, 12)
        Me._Label1_1.TabIndex = 4
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "先生"
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(6, 24)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(41, 12)
        Me._Label1_0.TabIndex = 0
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "授業ＩＤ"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'LabelRT
        '
        Me.LabelRT.AutoSize = True
        Me.LabelRT.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelRT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelRT.Location = New System.Drawing.Point(0, 41)
        Me.LabelRT.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelRT.Name = "LabelRT"
        Me.LabelRT.Size = New System.Drawing.Size(16, 11)
        Me.LabelRT.TabIndex = 37
        Me.LabelRT.Text = "●"
        Me.LabelRT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelRL
        '
        Me.LabelRL.AutoSize = True
        Me.LabelRL.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelRL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelRL.Location = New System.Drawing.Point(0, 72)
        Me.LabelRL.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelRL.Name = "LabelRL"
        Me.LabelRL.Size = New System.Drawing.Size(16, 11)
        Me.LabelRL.TabIndex = 38
        Me.LabelRL.Text = "●"
        Me.LabelRL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelRR
        '
        Me.LabelRR.AutoSize = True
        Me.LabelRR.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelRR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelRR.Location = New System.Drawing.Point(0, 87)
        Me.LabelRR.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelRR.Name = "LabelRR"
        Me.LabelRR.Size = New System.Drawing.Size(16, 11)
        Me.LabelRR.TabIndex = 39
        Me.LabelRR.Text = "●"
        Me.LabelRR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelRC
        '
        Me.LabelRC.AutoSize = True
        Me.LabelRC.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelRC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelRC.Location = New System.Drawing.Point(0, 57)
        Me.LabelRC.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelRC.Name = "LabelRC"
        Me.LabelRC.Size = New System.Drawing.Size(16, 11)
        Me.LabelRC.TabIndex = 40
        Me.LabelRC.Text = "●"
        Me.LabelRC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmTEIAN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command1
        Me.ClientSize = New System.Drawing.Size(445, 322)
        Me.Controls.Add(Me._Command7_4)
        Me.Controls.Add(Me._Command7_5)
        Me.Controls.Add(Me._Command7_3)
        Me.Controls.Add(Me._Command7_2)
        Me.Controls.Add(Me.PicJ)
        Me.Controls.Add(Me.PicY)
        Me.Controls.Add(Me._Frame1_2)
        Me.Controls.Add(Me._Frame1_1)
        Me.Controls.Add(Me._Frame1_0)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me._Label1_8)
        Me.Controls.Add(Me._Label1_14)
        Me.Controls.Add(Me._Label1_13)
        Me.Controls.Add(Me.lblTEIAN)
        Me.Controls.Add(Me._Label1_12)
        Me.Controls.Add(Me._Label1_11)
        Me.Controls.Add(Me._Label1_10)
        Me.Controls.Add(Me._Label1_9)
        Me.Controls.Add(Me._Label1_7)
        Me.Controls.Add(Me._Label1_6)
        Me.Controls.Add(Me._Label1_5)
        Me.Controls.Add(Me._Label1_4)
        Me.Controls.Add(Me._Label1_3)
        Me.Controls.Add(Me._Label1_2)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_0)
        Me.Controls.Add(Me.LabelRC)
        Me.Controls.Add(Me.LabelRR)
        Me.Controls.Add(Me.LabelRL)
        Me.Controls.Add(Me.LabelRT)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.MinimumSize = New System.Drawing.Size(448, 355)
        Me.Name = "frmTEIAN"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "提案の表示"
        Me.TopMost = True
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_2.ResumeLayout(False)
        Me._Frame1_1.ResumeLayout(False)
        Me._Frame1_0.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
