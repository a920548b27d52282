<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalChilSet
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents _cmbNenGetu_0 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbNenGetu_1 As System.Windows.Forms.ComboBox
	Public WithEvents _hinichi_0 As System.Windows.Forms.ComboBox
	Public WithEvents _hinichi_1 As System.Windows.Forms.ComboBox
	Public WithEvents _ComOkCancel_2 As System.Windows.Forms.Button
	Public WithEvents _picBOX_0 As System.Windows.Forms.PictureBox
	Public WithEvents _picBOX_1 As System.Windows.Forms.PictureBox
	Public WithEvents _picBOX_3 As System.Windows.Forms.PictureBox
	Public WithEvents _ComOkCancel_1 As System.Windows.Forms.Button
	Public WithEvents _txtGyoji_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtGyoji_0 As System.Windows.Forms.TextBox
	Public WithEvents _ComOkCancel_0 As System.Windows.Forms.Button
	Public WithEvents picDaySet As System.Windows.Forms.PictureBox
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label3_2 As System.Windows.Forms.Label
	Public WithEvents _Label3_1 As System.Windows.Forms.Label
	Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'変更するには Windows フォーム デザイナを使用してください。
	'コード エディタを使用して変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalChilSet))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me._cmbNenGetu_0 = New System.Windows.Forms.ComboBox
        Me._cmbNenGetu_1 = New System.Windows.Forms.ComboBox
        Me._hinichi_0 = New System.Windows.Forms.ComboBox
        Me._hinichi_1 = New System.Windows.Forms.ComboBox
        Me._ComOkCancel_2 = New System.Windows.Forms.Button
        Me._picBOX_0 = New System.Windows.Forms.PictureBox
        Me._picBOX_1 = New System.Windows.Forms.PictureBox
        Me._picBOX_3 = New System.Windows.Forms.PictureBox
        Me._ComOkCancel_1 = New System.Windows.Forms.Button
        Me._txtGyoji_1 = New System.Windows.Forms.TextBox
        Me._txtGyoji_0 = New System.Windows.Forms.TextBox
        Me._ComOkCancel_0 = New System.Windows.Forms.Button
        Me.picDaySet = New System.Windows.Forms.PictureBox
        Me._Label2_2 = New System.Windows.Forms.Label
        Me._Label2_1 = New System.Windows.Forms.Label
        Me._Label3_2 = New System.Windows.Forms.Label
        Me._Label3_1 = New System.Windows.Forms.Label
        Me._Label3_0 = New System.Windows.Forms.Label
        Me._Label2_0 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me.ComboB_JissekiNtype = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me._picBOX_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._picBOX_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._picBOX_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDaySet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(7, 184)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(209, 17)
        Me.Check1.TabIndex = 22
        Me.Check1.Text = "土曜と日曜は設定を行わない"
        Me.Check1.UseVisualStyleBackColor = False
        '
        '_cmbNenGetu_0
        '
        Me._cmbNenGetu_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbNenGetu_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbNenGetu_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbNenGetu_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbNenGetu_0.Location = New System.Drawing.Point(7, 136)
        Me._cmbNenGetu_0.Name = "_cmbNenGetu_0"
        Me._cmbNenGetu_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbNenGetu_0.Size = New System.Drawing.Size(89, 20)
        Me._cmbNenGetu_0.TabIndex = 17
        Me._cmbNenGetu_0.Tag = 0
        '
        '_cmbNenGetu_1
        '
        Me._cmbNenGetu_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbNenGetu_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbNenGetu_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbNenGetu_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbNenGetu_1.Location = New System.Drawing.Point(127, 136)
        Me._cmbNenGetu_1.Name = "_cmbNenGetu_1"
        Me._cmbNenGetu_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbNenGetu_1.Size = New System.Drawing.Size(89, 20)
        Me._cmbNenGetu_1.TabIndex = 16
        Me._cmbNenGetu_1.Tag = 1
        '
        '_hinichi_0
        '
        Me._hinichi_0.BackColor = System.Drawing.SystemColors.Window
        Me._hinichi_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._hinichi_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hinichi_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._hinichi_0.Location = New System.Drawing.Point(7, 160)
        Me._hinichi_0.Name = "_hinichi_0"
        Me._hinichi_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._hinichi_0.Size = New System.Drawing.Size(89, 20)
        Me._hinichi_0.TabIndex = 15
        Me._hinichi_0.Tag = 0
        '
        '_hinichi_1
        '
        Me._hinichi_1.BackColor = System.Drawing.SystemColors.Window
        Me._hinichi_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._hinichi_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hinichi_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._hinichi_1.Location = New System.Drawing.Point(127, 160)
        Me._hinichi_1.Name = "_hinichi_1"
        Me._hinichi_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._hinichi_1.Size = New System.Drawing.Size(89, 20)
        Me._hinichi_1.TabIndex = 14
        Me._hinichi_1.Tag = 1
        '
        '_ComOkCancel_2
        '
        Me._ComOkCancel_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_2.Location = New System.Drawing.Point(110, 2)
        Me._ComOkCancel_2.Name = "_ComOkCancel_2"
        Me._ComOkCancel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_2.Size = New System.Drawing.Size(52, 23)
        Me._ComOkCancel_2.TabIndex = 13
        Me._ComOkCancel_2.Tag = 2
        Me._ComOkCancel_2.Text = "ﾍﾙﾌﾟ"
        Me._ComOkCancel_2.UseVisualStyleBackColor = False
        '
        '_picBOX_0
        '
        Me._picBOX_0.BackColor = System.Drawing.Color.Red
        Me._picBOX_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._picBOX_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._picBOX_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._picBOX_0.Location = New System.Drawing.Point(207, 7)
        Me._picBOX_0.Name = "_picBOX_0"
        Me._picBOX_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picBOX_0.Size = New System.Drawing.Size(14, 14)
        Me._picBOX_0.TabIndex = 10
        Me._picBOX_0.TabStop = False
        Me._picBOX_0.Tag = 0
        '
        '_picBOX_1
        '
        Me._picBOX_1.BackColor = System.Drawing.Color.Cyan
        Me._picBOX_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._picBOX_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._picBOX_1.ForeColor = System.Drawing.Color.Cyan
        Me._picBOX_1.Location = New System.Drawing.Point(166, 7)
        Me._picBOX_1.Name = "_picBOX_1"
        Me._picBOX_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picBOX_1.Size = New System.Drawing.Size(14, 14)
        Me._picBOX_1.TabIndex = 9
        Me._picBOX_1.TabStop = False
        Me._picBOX_1.Tag = 1
        '
        '_picBOX_3
        '
        Me._picBOX_3.BackColor = System.Drawing.Color.Yellow
        Me._picBOX_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._picBOX_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._picBOX_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._picBOX_3.Location = New System.Drawing.Point(249, 7)
        Me._picBOX_3.Name = "_picBOX_3"
        Me._picBOX_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picBOX_3.Size = New System.Drawing.Size(14, 14)
        Me._picBOX_3.TabIndex = 8
        Me._picBOX_3.TabStop = False
        Me._picBOX_3.Tag = 3
        '
        '_ComOkCancel_1
        '
        Me._ComOkCancel_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_1.Location = New System.Drawing.Point(55, 2)
        Me._ComOkCancel_1.Name = "_ComOkCancel_1"
        Me._ComOkCancel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_1.Size = New System.Drawing.Size(52, 23)
        Me._ComOkCancel_1.TabIndex = 7
        Me._ComOkCancel_1.Tag = 1
        Me._ComOkCancel_1.Text = "ｷｬﾝｾﾙ"
        Me._ComOkCancel_1.UseVisualStyleBackColor = False
        '
        '_txtGyoji_1
        '
        Me._txtGyoji_1.AcceptsReturn = True
        Me._txtGyoji_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtGyoji_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtGyoji_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtGyoji_1.Location = New System.Drawing.Point(184, 32)
        Me._txtGyoji_1.MaxLength = 0
        Me._txtGyoji_1.Name = "_txtGyoji_1"
        Me._txtGyoji_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtGyoji_1.Size = New System.Drawing.Size(105, 19)
        Me._txtGyoji_1.TabIndex = 3
        Me._txtGyoji_1.Tag = 1
        '
        '_txtGyoji_0
        '
        Me._txtGyoji_0.AcceptsReturn = True
        Me._txtGyoji_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtGyoji_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtGyoji_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtGyoji_0.Location = New System.Drawing.Point(40, 32)
        Me._txtGyoji_0.MaxLength = 0
        Me._txtGyoji_0.Name = "_txtGyoji_0"
        Me._txtGyoji_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtGyoji_0.Size = New System.Drawing.Size(105, 19)
        Me._txtGyoji_0.TabIndex = 2
        Me._txtGyoji_0.Tag = 0
        '
        '_ComOkCancel_0
        '
        Me._ComOkCancel_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_0.Location = New System.Drawing.Point(0, 2)
        Me._ComOkCancel_0.Name = "_ComOkCancel_0"
        Me._ComOkCancel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_0.Size = New System.Drawing.Size(52, 23)
        Me._ComOkCancel_0.TabIndex = 1
        Me._ComOkCancel_0.Tag = 0
        Me._ComOkCancel_0.Text = "O K"
        Me._ComOkCancel_0.UseVisualStyleBackColor = False
        '
        'picDaySet
        '
        Me.picDaySet.BackColor = System.Drawing.SystemColors.Control
        Me.picDaySet.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picDaySet.Cursor = System.Windows.Forms.Cursors.Default
        Me.picDaySet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picDaySet.Location = New System.Drawing.Point(0, 56)
        Me.picDaySet.Name = "picDaySet"
        Me.picDaySet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picDaySet.Size = New System.Drawing.Size(297, 57)
        Me.picDaySet.TabIndex = 0
        Me.picDaySet.TabStop = False
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(7, 120)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(89, 17)
        Me._Label2_2.TabIndex = 21
        Me._Label2_2.Tag = 2
        Me._Label2_2.Text = "設定開始日付"
        Me._Label2_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(127, 120)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(89, 17)
        Me._Label2_1.TabIndex = 20
        Me._Label2_1.Tag = 1
        Me._Label2_1.Text = "設定終了日付"
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_2
        '
        Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_2.Location = New System.Drawing.Point(104, 140)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(33, 15)
        Me._Label3_2.TabIndex = 19
        Me._Label3_2.Tag = 2
        Me._Label3_2.Text = "－"
        Me._Label3_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(104, 164)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(33, 15)
        Me._Label3_1.TabIndex = 18
        Me._Label3_1.Tag = 1
        Me._Label3_1.Text = "－"
        Me._Label3_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_0
        '
        Me._Label3_0.AutoSize = True
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(19, 34)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(22, 12)
        Me._Label3_0.TabIndex = 12
        Me._Label3_0.Tag = 0
        Me._Label3_0.Text = "メモ"
        Me._Label3_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_0
        '
        Me._Label2_0.AutoSize = True
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(158, 34)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(29, 12)
        Me._Label2_0.TabIndex = 11
        Me._Label2_0.Tag = 0
        Me._Label2_0.Text = "行事"
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(264, 8)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(27, 11)
        Me._Label1_3.TabIndex = 6
        Me._Label1_3.Tag = 3
        Me._Label1_3.Text = "行事"
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(222, 8)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(27, 11)
        Me._Label1_0.TabIndex = 5
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "休業"
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(180, 8)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(27, 11)
        Me._Label1_1.TabIndex = 4
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "授業"
        '
        'ComboB_JissekiNtype
        '
        Me.ComboB_JissekiNtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboB_JissekiNtype.FormattingEnabled = True
        Me.ComboB_JissekiNtype.Items.AddRange(New Object() {"通常授業", "90％ 授業", "80％ 授業", "70％ 授業", "60％ 授業", "50％ 授業", "40％ 授業", "30％ 授業", "20％ 授業", "10％ 授業"})
        Me.ComboB_JissekiNtype.Location = New System.Drawing.Point(224, 137)
        Me.ComboB_JissekiNtype.Name = "ComboB_JissekiNtype"
        Me.ComboB_JissekiNtype.Size = New System.Drawing.Size(95, 20)
        Me.ComboB_JissekiNtype.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(230, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(67, 17)
        Me.Label1.TabIndex = 24
        Me.Label1.Tag = 1
        Me.Label1.Text = "実績カウント"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmCalChilSet
        '
        Me.AcceptButton = Me._ComOkCancel_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(329, 208)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboB_JissekiNtype)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me._cmbNenGetu_0)
        Me.Controls.Add(Me._cmbNenGetu_1)
        Me.Controls.Add(Me._hinichi_0)
        Me.Controls.Add(Me._hinichi_1)
        Me.Controls.Add(Me._ComOkCancel_2)
        Me.Controls.Add(Me._picBOX_0)
        Me.Controls.Add(Me._picBOX_1)
        Me.Controls.Add(Me._picBOX_3)
        Me.Controls.Add(Me._ComOkCancel_1)
        Me.Controls.Add(Me._txtGyoji_1)
        Me.Controls.Add(Me._txtGyoji_0)
        Me.Controls.Add(Me._ComOkCancel_0)
        Me.Controls.Add(Me.picDaySet)
        Me.Controls.Add(Me._Label2_2)
        Me.Controls.Add(Me._Label2_1)
        Me.Controls.Add(Me._Label3_2)
        Me.Controls.Add(Me._Label3_1)
        Me.Controls.Add(Me._Label3_0)
        Me.Controls.Add(Me._Label2_0)
        Me.Controls.Add(Me._Label1_3)
        Me.Controls.Add(Me._Label1_0)
        Me.Controls.Add(Me._Label1_1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(190, 158)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalChilSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "休業・行事の一括設定"
        CType(Me._picBOX_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._picBOX_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._picBOX_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDaySet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboB_JissekiNtype As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
#End Region 
End Class
