<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeachOPTSel
	Inherits System.Windows.Forms.Form
	
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _selOpt_13 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_10 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_3 As System.Windows.Forms.RadioButton
	Public WithEvents _comKekaNokori_1 As System.Windows.Forms.Button
	Public WithEvents _selOpt_0 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_1 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_2 As System.Windows.Forms.RadioButton
	Public WithEvents _comKekaNokori_0 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblKekaNokori As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTeachOPTSel))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._selOpt_13 = New System.Windows.Forms.RadioButton
		Me._selOpt_10 = New System.Windows.Forms.RadioButton
		Me._selOpt_3 = New System.Windows.Forms.RadioButton
		Me._selOpt_0 = New System.Windows.Forms.RadioButton
		Me._selOpt_1 = New System.Windows.Forms.RadioButton
		Me._selOpt_2 = New System.Windows.Forms.RadioButton
		Me._selOpt_9 = New System.Windows.Forms.RadioButton
		Me._selOpt_11 = New System.Windows.Forms.RadioButton
		Me._selOpt_12 = New System.Windows.Forms.RadioButton
		Me._selOpt_14 = New System.Windows.Forms.RadioButton
		Me._selOpt_8 = New System.Windows.Forms.RadioButton
		Me._selOpt_15 = New System.Windows.Forms.RadioButton
		Me._selOpt_16 = New System.Windows.Forms.RadioButton
		Me._selOpt_17 = New System.Windows.Forms.RadioButton
		Me._comKekaNokori_1 = New System.Windows.Forms.Button
		Me._comKekaNokori_0 = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblKekaNokori = New System.Windows.Forms.Label
		Me._selOpt_4 = New System.Windows.Forms.RadioButton
		Me._selOpt_5 = New System.Windows.Forms.RadioButton
		Me._selOpt_6 = New System.Windows.Forms.RadioButton
		Me._selOpt_7 = New System.Windows.Forms.RadioButton
		Me.SuspendLayout()
		'
		'_selOpt_13
		'
		Me._selOpt_13.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_13.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_13.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_13.Location = New System.Drawing.Point(18, 271)
		Me._selOpt_13.Name = "_selOpt_13"
		Me._selOpt_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_13.Size = New System.Drawing.Size(311, 14)
		Me._selOpt_13.TabIndex = 9
		Me._selOpt_13.TabStop = True
		Me._selOpt_13.Tag = "13"
		Me._selOpt_13.Text = "≪非推奨≫個別に一日に同じクラスで２度授業しない"
		Me.ToolTip1.SetToolTip(Me._selOpt_13, "いづれか一つを選択します")
		Me._selOpt_13.UseVisualStyleBackColor = False
		'
		'_selOpt_10
		'
		Me._selOpt_10.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_10.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_10.Location = New System.Drawing.Point(18, 217)
		Me._selOpt_10.Name = "_selOpt_10"
		Me._selOpt_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_10.Size = New System.Drawing.Size(311, 14)
		Me._selOpt_10.TabIndex = 8
		Me._selOpt_10.TabStop = True
		Me._selOpt_10.Tag = "10"
		Me._selOpt_10.Text = "個別に一日に最低N時間は空ける"
		Me.ToolTip1.SetToolTip(Me._selOpt_10, "いづれか一つを選択します")
		Me._selOpt_10.UseVisualStyleBackColor = False
		'
		'_selOpt_3
		'
		Me._selOpt_3.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_3.Location = New System.Drawing.Point(18, 88)
		Me._selOpt_3.Name = "_selOpt_3"
		Me._selOpt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_3.Size = New System.Drawing.Size(199, 14)
		Me._selOpt_3.TabIndex = 7
		Me._selOpt_3.TabStop = True
		Me._selOpt_3.Tag = 3
		Me._selOpt_3.Text = "個別に一日の授業時間を制限する"
		Me.ToolTip1.SetToolTip(Me._selOpt_3, "いづれか一つを選択します")
		Me._selOpt_3.UseVisualStyleBackColor = False
		'
		'_selOpt_0
		'
		Me._selOpt_0.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_0.Checked = True
		Me._selOpt_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_0.Location = New System.Drawing.Point(18, 32)
		Me._selOpt_0.Name = "_selOpt_0"
		Me._selOpt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_0.Size = New System.Drawing.Size(311, 14)
		Me._selOpt_0.TabIndex = 5
		Me._selOpt_0.TabStop = True
		Me._selOpt_0.Tag = 0
		Me._selOpt_0.Text = "非常勤"
		Me.ToolTip1.SetToolTip(Me._selOpt_0, "いづれか一つを選択します")
		Me._selOpt_0.UseVisualStyleBackColor = False
		'
		'_selOpt_1
		'
		Me._selOpt_1.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_1.Location = New System.Drawing.Point(18, 50)
		Me._selOpt_1.Name = "_selOpt_1"
		Me._selOpt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_1.Size = New System.Drawing.Size(311, 14)
		Me._selOpt_1.TabIndex = 4
		Me._selOpt_1.TabStop = True
		Me._selOpt_1.Tag = 1
		Me._selOpt_1.Text = "連続可"
		Me.ToolTip1.SetToolTip(Me._selOpt_1, "いづれか一つを選択します")
		Me._selOpt_1.UseVisualStyleBackColor = False
		'
		'_selOpt_2
		'
		Me._selOpt_2.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_2.Location = New System.Drawing.Point(18, 70)
		Me._selOpt_2.Name = "_selOpt_2"
		Me._selOpt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_2.Size = New System.Drawing.Size(311, 14)
		Me._selOpt_2.TabIndex = 3
		Me._selOpt_2.TabStop = True
		Me._selOpt_2.Tag = 2
		Me._selOpt_2.Text = "休憩不要"
		Me.ToolTip1.SetToolTip(Me._selOpt_2, "いづれか一つを選択します")
		Me._selOpt_2.UseVisualStyleBackColor = False
		'
		'_selOpt_9
		'
		Me._selOpt_9.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_9.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_9.Location = New System.Drawing.Point(43, 199)
		Me._selOpt_9.Name = "_selOpt_9"
		Me._selOpt_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_9.Size = New System.Drawing.Size(246, 14)
		Me._selOpt_9.TabIndex = 10
		Me._selOpt_9.TabStop = True
		Me._selOpt_9.Tag = "9"
		Me._selOpt_9.Text = "個別に連続のカウントは昼休みで区切る"
		Me.ToolTip1.SetToolTip(Me._selOpt_9, "いづれか一つを選択します")
		Me._selOpt_9.UseVisualStyleBackColor = False
		'
		'_selOpt_11
		'
		Me._selOpt_11.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_11.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_11.Location = New System.Drawing.Point(43, 235)
		Me._selOpt_11.Name = "_selOpt_11"
		Me._selOpt_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_11.Size = New System.Drawing.Size(247, 14)
		Me._selOpt_11.TabIndex = 11
		Me._selOpt_11.TabStop = True
		Me._selOpt_11.Tag = "11"
		Me._selOpt_11.Text = "個別に先生禁制を空き時間とみなす"
		Me.ToolTip1.SetToolTip(Me._selOpt_11, "いづれか一つを選択します")
		Me._selOpt_11.UseVisualStyleBackColor = False
		'
		'_selOpt_12
		'
		Me._selOpt_12.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_12.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_12.Location = New System.Drawing.Point(43, 253)
		Me._selOpt_12.Name = "_selOpt_12"
		Me._selOpt_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_12.Size = New System.Drawing.Size(247, 14)
		Me._selOpt_12.TabIndex = 12
		Me._selOpt_12.TabStop = True
		Me._selOpt_12.Tag = "12"
		Me._selOpt_12.Text = "個別に午前中に空き時間を確保する"
		Me.ToolTip1.SetToolTip(Me._selOpt_12, "いづれか一つを選択します")
		Me._selOpt_12.UseVisualStyleBackColor = False
		'
		'_selOpt_14
		'
		Me._selOpt_14.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_14.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_14.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_14.Location = New System.Drawing.Point(18, 289)
		Me._selOpt_14.Name = "_selOpt_14"
		Me._selOpt_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_14.Size = New System.Drawing.Size(311, 14)
		Me._selOpt_14.TabIndex = 13
		Me._selOpt_14.TabStop = True
		Me._selOpt_14.Tag = "14"
		Me._selOpt_14.Text = "個別に同じクラスの授業を連続させない"
		Me.ToolTip1.SetToolTip(Me._selOpt_14, "いづれか一つを選択します")
		Me._selOpt_14.UseVisualStyleBackColor = False
		'
		'_selOpt_8
		'
		Me._selOpt_8.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_8.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_8.Location = New System.Drawing.Point(18, 181)
		Me._selOpt_8.Name = "_selOpt_8"
		Me._selOpt_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_8.Size = New System.Drawing.Size(199, 14)
		Me._selOpt_8.TabIndex = 14
		Me._selOpt_8.TabStop = True
		Me._selOpt_8.Tag = "8"
		Me._selOpt_8.Text = "個別に授業の連続を制限する"
		Me.ToolTip1.SetToolTip(Me._selOpt_8, "いづれか一つを選択します")
		Me._selOpt_8.UseVisualStyleBackColor = False
		'
		'_selOpt_15
		'
		Me._selOpt_15.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_15.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_15.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_15.Location = New System.Drawing.Point(18, 307)
		Me._selOpt_15.Name = "_selOpt_15"
		Me._selOpt_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_15.Size = New System.Drawing.Size(311, 14)
		Me._selOpt_15.TabIndex = 15
		Me._selOpt_15.TabStop = True
		Me._selOpt_15.Tag = "15"
		Me._selOpt_15.Text = "個別に違う学年のクラスの授業を連続させない"
		Me.ToolTip1.SetToolTip(Me._selOpt_15, "いづれか一つを選択します")
		Me._selOpt_15.UseVisualStyleBackColor = False
		'
		'_selOpt_16
		'
		Me._selOpt_16.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_16.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_16.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_16.Location = New System.Drawing.Point(18, 325)
		Me._selOpt_16.Name = "_selOpt_16"
		Me._selOpt_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_16.Size = New System.Drawing.Size(293, 14)
		Me._selOpt_16.TabIndex = 16
		Me._selOpt_16.TabStop = True
		Me._selOpt_16.Tag = "16"
		Me._selOpt_16.Text = "個別に違う学校区分のクラスの授業を連続させない"
		Me.ToolTip1.SetToolTip(Me._selOpt_16, "いづれか一つを選択します")
		Me._selOpt_16.UseVisualStyleBackColor = False
		'
		'_selOpt_17
		'
		Me._selOpt_17.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_17.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_17.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_17.Location = New System.Drawing.Point(18, 343)
		Me._selOpt_17.Name = "_selOpt_17"
		Me._selOpt_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_17.Size = New System.Drawing.Size(293, 14)
		Me._selOpt_17.TabIndex = 17
		Me._selOpt_17.TabStop = True
		Me._selOpt_17.Tag = "17"
		Me._selOpt_17.Text = "個別に一日に違う学校区分のクラスの授業を行わない"
		Me.ToolTip1.SetToolTip(Me._selOpt_17, "いづれか一つを選択します")
		Me._selOpt_17.UseVisualStyleBackColor = False
		'
		'_comKekaNokori_1
		'
		Me._comKekaNokori_1.BackColor = System.Drawing.SystemColors.Control
		Me._comKekaNokori_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._comKekaNokori_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comKekaNokori_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comKekaNokori_1.Location = New System.Drawing.Point(151, 366)
		Me._comKekaNokori_1.Name = "_comKekaNokori_1"
		Me._comKekaNokori_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comKekaNokori_1.Size = New System.Drawing.Size(75, 20)
		Me._comKekaNokori_1.TabIndex = 6
		Me._comKekaNokori_1.Tag = 1
		Me._comKekaNokori_1.Text = "ｷｬﾝｾﾙ"
		Me._comKekaNokori_1.UseVisualStyleBackColor = False
		'
		'_comKekaNokori_0
		'
		Me._comKekaNokori_0.BackColor = System.Drawing.SystemColors.Control
		Me._comKekaNokori_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._comKekaNokori_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comKekaNokori_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comKekaNokori_0.Location = New System.Drawing.Point(62, 366)
		Me._comKekaNokori_0.Name = "_comKekaNokori_0"
		Me._comKekaNokori_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comKekaNokori_0.Size = New System.Drawing.Size(75, 20)
		Me._comKekaNokori_0.TabIndex = 0
		Me._comKekaNokori_0.Tag = 0
		Me._comKekaNokori_0.Text = "O　K"
		Me._comKekaNokori_0.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label1.Location = New System.Drawing.Point(18, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(199, 12)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "変更する個別オプションを選択してください"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.Label1.UseMnemonic = False
		'
		'lblKekaNokori
		'
		Me.lblKekaNokori.BackColor = System.Drawing.Color.Transparent
		Me.lblKekaNokori.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKekaNokori.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblKekaNokori.Location = New System.Drawing.Point(125, 3)
		Me.lblKekaNokori.Name = "lblKekaNokori"
		Me.lblKekaNokori.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKekaNokori.Size = New System.Drawing.Size(55, 16)
		Me.lblKekaNokori.TabIndex = 1
		Me.lblKekaNokori.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_selOpt_4
		'
		Me._selOpt_4.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_4.Location = New System.Drawing.Point(18, 106)
		Me._selOpt_4.Name = "_selOpt_4"
		Me._selOpt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_4.Size = New System.Drawing.Size(199, 14)
		Me._selOpt_4.TabIndex = 18
		Me._selOpt_4.TabStop = True
		Me._selOpt_4.Tag = "4"
		Me._selOpt_4.Text = "個別に午前の授業時間を制限する"
		Me.ToolTip1.SetToolTip(Me._selOpt_4, "いづれか一つを選択します")
		Me._selOpt_4.UseVisualStyleBackColor = False
		'
		'_selOpt_5
		'
		Me._selOpt_5.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_5.Location = New System.Drawing.Point(18, 124)
		Me._selOpt_5.Name = "_selOpt_5"
		Me._selOpt_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_5.Size = New System.Drawing.Size(199, 14)
		Me._selOpt_5.TabIndex = 19
		Me._selOpt_5.TabStop = True
		Me._selOpt_5.Tag = "5"
		Me._selOpt_5.Text = "個別に午後の授業時間を制限する"
		Me.ToolTip1.SetToolTip(Me._selOpt_5, "いづれか一つを選択します")
		Me._selOpt_5.UseVisualStyleBackColor = False
		'
		'_selOpt_6
		'
		Me._selOpt_6.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_6.Location = New System.Drawing.Point(18, 142)
		Me._selOpt_6.Name = "_selOpt_6"
		Me._selOpt_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_6.Size = New System.Drawing.Size(199, 14)
		Me._selOpt_6.TabIndex = 20
		Me._selOpt_6.TabStop = True
		Me._selOpt_6.Tag = "6"
		Me._selOpt_6.Text = "個別に一日の拘束時間を制限する"
		Me.ToolTip1.SetToolTip(Me._selOpt_6, "いづれか一つを選択します")
		Me._selOpt_6.UseVisualStyleBackColor = False
		'
		'_selOpt_7
		'
		Me._selOpt_7.BackColor = System.Drawing.SystemColors.Control
		Me._selOpt_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._selOpt_7.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._selOpt_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._selOpt_7.Location = New System.Drawing.Point(43, 161)
		Me._selOpt_7.Name = "_selOpt_7"
		Me._selOpt_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._selOpt_7.Size = New System.Drawing.Size(246, 14)
		Me._selOpt_7.TabIndex = 21
		Me._selOpt_7.TabStop = True
		Me._selOpt_7.Tag = "7"
		Me._selOpt_7.Text = "個別に昼休みを１時間分としてカウントする"
		Me.ToolTip1.SetToolTip(Me._selOpt_7, "いづれか一つを選択します")
		Me._selOpt_7.UseVisualStyleBackColor = False
		'
		'frmTeachOPTSel
		'
		Me.AcceptButton = Me._comKekaNokori_0
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(323, 405)
		Me.Controls.Add(Me._selOpt_7)
		Me.Controls.Add(Me._selOpt_6)
		Me.Controls.Add(Me._selOpt_5)
		Me.Controls.Add(Me._selOpt_4)
		Me.Controls.Add(Me._selOpt_17)
		Me.Controls.Add(Me._selOpt_16)
		Me.Controls.Add(Me._selOpt_15)
		Me.Controls.Add(Me._selOpt_8)
		Me.Controls.Add(Me._selOpt_14)
		Me.Controls.Add(Me._selOpt_12)
		Me.Controls.Add(Me._selOpt_11)
		Me.Controls.Add(Me._selOpt_9)
		Me.Controls.Add(Me._selOpt_13)
		Me.Controls.Add(Me._selOpt_10)
		Me.Controls.Add(Me._selOpt_3)
		Me.Controls.Add(Me._comKekaNokori_1)
		Me.Controls.Add(Me._selOpt_0)
		Me.Controls.Add(Me._selOpt_1)
		Me.Controls.Add(Me._selOpt_2)
		Me.Controls.Add(Me._comKekaNokori_0)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblKekaNokori)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Name = "frmTeachOPTSel"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "先生個別オプション一括変更"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents _selOpt_9 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_11 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_12 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_14 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_8 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_15 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_16 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_17 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_4 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_5 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_6 As System.Windows.Forms.RadioButton
	Public WithEvents _selOpt_7 As System.Windows.Forms.RadioButton
End Class
