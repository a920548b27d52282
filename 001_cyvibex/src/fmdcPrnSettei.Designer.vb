<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmdcPrnSettei
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()

		MdiParent = fmdiNenkan
		fmdiNenkan.Show()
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
	Public WithEvents _comPrnSetOK_3 As System.Windows.Forms.Button
	Public WithEvents _comPrnSetOK_2 As System.Windows.Forms.Button
	Public WithEvents cmbPrnSet3 As System.Windows.Forms.ComboBox
	Public WithEvents cmbPrnSet1 As System.Windows.Forms.ComboBox
	Public WithEvents _comPrnSetOK_1 As System.Windows.Forms.Button
	Public WithEvents _comPrnSetOK_0 As System.Windows.Forms.Button
	Public WithEvents comPrnSetPrinter As System.Windows.Forms.Button
	Public WithEvents comPrnSetFont As System.Windows.Forms.Button
	Public WithEvents _lblFontSET_2 As System.Windows.Forms.Label
	Public WithEvents _lblFontSET_3 As System.Windows.Forms.Label
	Public WithEvents _lblFontSET_1 As System.Windows.Forms.Label
	Public WithEvents _lblFontSET_0 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmdcPrnSettei))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._comPrnSetOK_3 = New System.Windows.Forms.Button
		Me._comPrnSetOK_2 = New System.Windows.Forms.Button
		Me.cmbPrnSet3 = New System.Windows.Forms.ComboBox
		Me.cmbPrnSet1 = New System.Windows.Forms.ComboBox
		Me._comPrnSetOK_1 = New System.Windows.Forms.Button
		Me._comPrnSetOK_0 = New System.Windows.Forms.Button
		Me.comPrnSetPrinter = New System.Windows.Forms.Button
		Me.comPrnSetFont = New System.Windows.Forms.Button
		Me._lblFontSET_2 = New System.Windows.Forms.Label
		Me._lblFontSET_3 = New System.Windows.Forms.Label
		Me._lblFontSET_1 = New System.Windows.Forms.Label
		Me._lblFontSET_0 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.RadioB_Hunsuu = New System.Windows.Forms.RadioButton
		Me.RadioB_Jisuu = New System.Windows.Forms.RadioButton
		Me.Label5 = New System.Windows.Forms.Label
		Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
		Me.Label12 = New System.Windows.Forms.Label
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.RadioB_Tan_Percent = New System.Windows.Forms.RadioButton
		Me.RadioB_Tan_Hun = New System.Windows.Forms.RadioButton
		Me.NumericUD_Tan = New System.Windows.Forms.NumericUpDown
		Me.Label13 = New System.Windows.Forms.Label
		CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		CType(Me.NumericUD_Tan, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'_comPrnSetOK_3
		'
		Me._comPrnSetOK_3.BackColor = System.Drawing.SystemColors.Control
		Me._comPrnSetOK_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._comPrnSetOK_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comPrnSetOK_3.Location = New System.Drawing.Point(435, 254)
		Me._comPrnSetOK_3.Name = "_comPrnSetOK_3"
		Me._comPrnSetOK_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comPrnSetOK_3.Size = New System.Drawing.Size(67, 27)
		Me._comPrnSetOK_3.TabIndex = 21
		Me._comPrnSetOK_3.Tag = 3
		Me._comPrnSetOK_3.Text = "ﾍﾙﾌﾟ"
		Me._comPrnSetOK_3.UseVisualStyleBackColor = False
		'
		'_comPrnSetOK_2
		'
		Me._comPrnSetOK_2.BackColor = System.Drawing.SystemColors.Control
		Me._comPrnSetOK_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._comPrnSetOK_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comPrnSetOK_2.Location = New System.Drawing.Point(363, 254)
		Me._comPrnSetOK_2.Name = "_comPrnSetOK_2"
		Me._comPrnSetOK_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comPrnSetOK_2.Size = New System.Drawing.Size(67, 27)
		Me._comPrnSetOK_2.TabIndex = 20
		Me._comPrnSetOK_2.Tag = 2
		Me._comPrnSetOK_2.Text = "印刷"
		Me._comPrnSetOK_2.UseVisualStyleBackColor = False
		'
		'cmbPrnSet3
		'
		Me.cmbPrnSet3.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPrnSet3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPrnSet3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPrnSet3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPrnSet3.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
		Me.cmbPrnSet3.Location = New System.Drawing.Point(356, 80)
		Me.cmbPrnSet3.Name = "cmbPrnSet3"
		Me.cmbPrnSet3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPrnSet3.Size = New System.Drawing.Size(88, 20)
		Me.cmbPrnSet3.TabIndex = 9
		'
		'cmbPrnSet1
		'
		Me.cmbPrnSet1.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPrnSet1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPrnSet1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPrnSet1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPrnSet1.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
		Me.cmbPrnSet1.Location = New System.Drawing.Point(356, 55)
		Me.cmbPrnSet1.Name = "cmbPrnSet1"
		Me.cmbPrnSet1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPrnSet1.Size = New System.Drawing.Size(88, 20)
		Me.cmbPrnSet1.TabIndex = 8
		'
		'_comPrnSetOK_1
		'
		Me._comPrnSetOK_1.BackColor = System.Drawing.SystemColors.Control
		Me._comPrnSetOK_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._comPrnSetOK_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comPrnSetOK_1.Location = New System.Drawing.Point(435, 286)
		Me._comPrnSetOK_1.Name = "_comPrnSetOK_1"
		Me._comPrnSetOK_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comPrnSetOK_1.Size = New System.Drawing.Size(67, 27)
		Me._comPrnSetOK_1.TabIndex = 6
		Me._comPrnSetOK_1.Tag = 1
		Me._comPrnSetOK_1.Text = "ｷｬﾝｾﾙ"
		Me._comPrnSetOK_1.UseVisualStyleBackColor = False
		'
		'_comPrnSetOK_0
		'
		Me._comPrnSetOK_0.BackColor = System.Drawing.SystemColors.Control
		Me._comPrnSetOK_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._comPrnSetOK_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comPrnSetOK_0.Location = New System.Drawing.Point(363, 286)
		Me._comPrnSetOK_0.Name = "_comPrnSetOK_0"
		Me._comPrnSetOK_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comPrnSetOK_0.Size = New System.Drawing.Size(67, 27)
		Me._comPrnSetOK_0.TabIndex = 5
		Me._comPrnSetOK_0.Tag = 0
		Me._comPrnSetOK_0.Text = "OK"
		Me._comPrnSetOK_0.UseVisualStyleBackColor = False
		'
		'comPrnSetPrinter
		'
		Me.comPrnSetPrinter.BackColor = System.Drawing.SystemColors.Control
		Me.comPrnSetPrinter.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrnSetPrinter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrnSetPrinter.Location = New System.Drawing.Point(16, 125)
		Me.comPrnSetPrinter.Name = "comPrnSetPrinter"
		Me.comPrnSetPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrnSetPrinter.Size = New System.Drawing.Size(94, 27)
		Me.comPrnSetPrinter.TabIndex = 1
		Me.comPrnSetPrinter.Text = "プリンタの設定"
		Me.comPrnSetPrinter.UseVisualStyleBackColor = False
		'
		'comPrnSetFont
		'
		Me.comPrnSetFont.BackColor = System.Drawing.SystemColors.Control
		Me.comPrnSetFont.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrnSetFont.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrnSetFont.Location = New System.Drawing.Point(16, 26)
		Me.comPrnSetFont.Name = "comPrnSetFont"
		Me.comPrnSetFont.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrnSetFont.Size = New System.Drawing.Size(94, 27)
		Me.comPrnSetFont.TabIndex = 0
		Me.comPrnSetFont.Text = "フォントの設定"
		Me.comPrnSetFont.UseVisualStyleBackColor = False
		'
		'_lblFontSET_2
		'
		Me._lblFontSET_2.AutoEllipsis = True
		Me._lblFontSET_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblFontSET_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblFontSET_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblFontSET_2.Location = New System.Drawing.Point(289, 170)
		Me._lblFontSET_2.Name = "_lblFontSET_2"
		Me._lblFontSET_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblFontSET_2.Size = New System.Drawing.Size(213, 36)
		Me._lblFontSET_2.TabIndex = 19
		Me._lblFontSET_2.Tag = 2
		Me._lblFontSET_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblFontSET_3
		'
		Me._lblFontSET_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblFontSET_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblFontSET_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblFontSET_3.Location = New System.Drawing.Point(106, 100)
		Me._lblFontSET_3.Name = "_lblFontSET_3"
		Me._lblFontSET_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblFontSET_3.Size = New System.Drawing.Size(62, 14)
		Me._lblFontSET_3.TabIndex = 18
		Me._lblFontSET_3.Tag = 3
		Me._lblFontSET_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblFontSET_1
		'
		Me._lblFontSET_1.AutoEllipsis = True
		Me._lblFontSET_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblFontSET_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblFontSET_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblFontSET_1.Location = New System.Drawing.Point(16, 170)
		Me._lblFontSET_1.Name = "_lblFontSET_1"
		Me._lblFontSET_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblFontSET_1.Size = New System.Drawing.Size(239, 36)
		Me._lblFontSET_1.TabIndex = 17
		Me._lblFontSET_1.Tag = 1
		Me._lblFontSET_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblFontSET_0
		'
		Me._lblFontSET_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblFontSET_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblFontSET_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblFontSET_0.Location = New System.Drawing.Point(16, 74)
		Me._lblFontSET_0.Name = "_lblFontSET_0"
		Me._lblFontSET_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblFontSET_0.Size = New System.Drawing.Size(264, 24)
		Me._lblFontSET_0.TabIndex = 16
		Me._lblFontSET_0.Tag = 0
		Me._lblFontSET_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.White
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(16, 100)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(88, 14)
		Me.Label11.TabIndex = 15
		Me.Label11.Text = "フォントサイズ"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.White
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(16, 58)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(88, 14)
		Me.Label10.TabIndex = 14
		Me.Label10.Text = "フォント名"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.White
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(289, 154)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(88, 14)
		Me.Label9.TabIndex = 13
		Me.Label9.Text = "用紙サイズ"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.White
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(16, 154)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(88, 14)
		Me.Label8.TabIndex = 12
		Me.Label8.Text = "プリンタ名"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.White
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(298, 84)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(56, 14)
		Me.Label7.TabIndex = 11
		Me.Label7.Text = "左余白"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.White
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(298, 58)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(56, 14)
		Me.Label6.TabIndex = 10
		Me.Label6.Text = "上余白"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(301, 26)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(136, 14)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "余白の設定"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(0, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(136, 17)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "印刷の各種設定"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(119, 125)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(136, 14)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "現在のプリンタ設定値"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(119, 26)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(136, 14)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "現在のフォント設定値"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'RadioB_Hunsuu
		'
		Me.RadioB_Hunsuu.AutoSize = True
		Me.RadioB_Hunsuu.Location = New System.Drawing.Point(107, 17)
		Me.RadioB_Hunsuu.Name = "RadioB_Hunsuu"
		Me.RadioB_Hunsuu.Size = New System.Drawing.Size(101, 16)
		Me.RadioB_Hunsuu.TabIndex = 23
		Me.RadioB_Hunsuu.TabStop = True
		Me.RadioB_Hunsuu.Text = "時間出力・印刷"
		Me.RadioB_Hunsuu.UseVisualStyleBackColor = True
		'
		'RadioB_Jisuu
		'
		Me.RadioB_Jisuu.AutoSize = True
		Me.RadioB_Jisuu.Location = New System.Drawing.Point(6, 17)
		Me.RadioB_Jisuu.Name = "RadioB_Jisuu"
		Me.RadioB_Jisuu.Size = New System.Drawing.Size(101, 16)
		Me.RadioB_Jisuu.TabIndex = 22
		Me.RadioB_Jisuu.TabStop = True
		Me.RadioB_Jisuu.Text = "実績出力・印刷"
		Me.RadioB_Jisuu.UseVisualStyleBackColor = True
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(272, 18)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(39, 12)
		Me.Label5.TabIndex = 24
		Me.Label5.Text = "で除算"
		'
		'NumericUpDown1
		'
		Me.NumericUpDown1.Location = New System.Drawing.Point(214, 14)
		Me.NumericUpDown1.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
		Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.NumericUpDown1.Name = "NumericUpDown1"
		Me.NumericUpDown1.Size = New System.Drawing.Size(56, 19)
		Me.NumericUpDown1.TabIndex = 25
		Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(0, 218)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(136, 17)
		Me.Label12.TabIndex = 26
		Me.Label12.Text = "印刷オプション"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.RadioB_Jisuu)
		Me.GroupBox1.Controls.Add(Me.RadioB_Hunsuu)
		Me.GroupBox1.Controls.Add(Me.NumericUpDown1)
		Me.GroupBox1.Controls.Add(Me.Label5)
		Me.GroupBox1.Location = New System.Drawing.Point(16, 237)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(315, 44)
		Me.GroupBox1.TabIndex = 27
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "実績の出力・印刷形式"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.RadioB_Tan_Percent)
		Me.GroupBox2.Controls.Add(Me.RadioB_Tan_Hun)
		Me.GroupBox2.Controls.Add(Me.NumericUD_Tan)
		Me.GroupBox2.Controls.Add(Me.Label13)
		Me.GroupBox2.Location = New System.Drawing.Point(16, 287)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(315, 44)
		Me.GroupBox2.TabIndex = 28
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "カレンダー印刷 短縮授業出力形式"
		'
		'RadioB_Tan_Percent
		'
		Me.RadioB_Tan_Percent.AutoSize = True
		Me.RadioB_Tan_Percent.Location = New System.Drawing.Point(6, 17)
		Me.RadioB_Tan_Percent.Name = "RadioB_Tan_Percent"
		Me.RadioB_Tan_Percent.Size = New System.Drawing.Size(68, 16)
		Me.RadioB_Tan_Percent.TabIndex = 22
		Me.RadioB_Tan_Percent.TabStop = True
		Me.RadioB_Tan_Percent.Text = "～％のみ"
		Me.RadioB_Tan_Percent.UseVisualStyleBackColor = True
		'
		'RadioB_Tan_Hun
		'
		Me.RadioB_Tan_Hun.AutoSize = True
		Me.RadioB_Tan_Hun.Location = New System.Drawing.Point(162, 17)
		Me.RadioB_Tan_Hun.Name = "RadioB_Tan_Hun"
		Me.RadioB_Tan_Hun.Size = New System.Drawing.Size(67, 16)
		Me.RadioB_Tan_Hun.TabIndex = 23
		Me.RadioB_Tan_Hun.TabStop = True
		Me.RadioB_Tan_Hun.Text = "～％　×"
		Me.RadioB_Tan_Hun.UseVisualStyleBackColor = True
		'
		'NumericUD_Tan
		'
		Me.NumericUD_Tan.Location = New System.Drawing.Point(231, 14)
		Me.NumericUD_Tan.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
		Me.NumericUD_Tan.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.NumericUD_Tan.Name = "NumericUD_Tan"
		Me.NumericUD_Tan.Size = New System.Drawing.Size(56, 19)
		Me.NumericUD_Tan.TabIndex = 25
		Me.NumericUD_Tan.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.Location = New System.Drawing.Point(290, 18)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(17, 12)
		Me.Label13.TabIndex = 24
		Me.Label13.Text = "分"
		'
		'fmdcPrnSettei
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(510, 352)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me._comPrnSetOK_3)
		Me.Controls.Add(Me._comPrnSetOK_2)
		Me.Controls.Add(Me.cmbPrnSet3)
		Me.Controls.Add(Me.cmbPrnSet1)
		Me.Controls.Add(Me._comPrnSetOK_1)
		Me.Controls.Add(Me._comPrnSetOK_0)
		Me.Controls.Add(Me.comPrnSetPrinter)
		Me.Controls.Add(Me.comPrnSetFont)
		Me.Controls.Add(Me._lblFontSET_2)
		Me.Controls.Add(Me._lblFontSET_3)
		Me.Controls.Add(Me._lblFontSET_1)
		Me.Controls.Add(Me._lblFontSET_0)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(81, 139)
		Me.Name = "fmdcPrnSettei"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "印刷設定"
		CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		CType(Me.NumericUD_Tan, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents RadioB_Hunsuu As System.Windows.Forms.RadioButton
	Friend WithEvents RadioB_Jisuu As System.Windows.Forms.RadioButton
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
	Public WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents RadioB_Tan_Percent As System.Windows.Forms.RadioButton
	Friend WithEvents RadioB_Tan_Hun As System.Windows.Forms.RadioButton
	Friend WithEvents NumericUD_Tan As System.Windows.Forms.NumericUpDown
	Friend WithEvents Label13 As System.Windows.Forms.Label
#End Region
End Class
