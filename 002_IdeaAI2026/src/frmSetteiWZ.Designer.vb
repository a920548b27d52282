<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSetteiWZ
#Region "Windows フォーム デザイナーで生成されたコード "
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
	Public WithEvents _ComMae_2 As System.Windows.Forms.Button
	Public WithEvents _ComTUGI_2 As System.Windows.Forms.Button
	Public WithEvents _ComCSVFile_2 As System.Windows.Forms.Button
	Public WithEvents _TextCSVFile_2 As REMOVEcrlfTextBox
	Public WithEvents _ComJikanFile_2 As System.Windows.Forms.Button
	Public WithEvents _TextJikanFile_2 As REMOVEcrlfTextBox
	Public WithEvents _OptTeach_3 As System.Windows.Forms.RadioButton
	Public WithEvents _OptTeach_2 As System.Windows.Forms.RadioButton
	Public WithEvents _OptTeach_1 As System.Windows.Forms.RadioButton
	Public WithEvents LabelLesson As System.Windows.Forms.Label
	Public WithEvents LabelClass As System.Windows.Forms.Label
	Public WithEvents FTeach As System.Windows.Forms.GroupBox
	Public WithEvents _ComMae_1 As System.Windows.Forms.Button
	Public WithEvents _CheckKamoku_15 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_14 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_13 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_12 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_11 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_10 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_9 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_8 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_7 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_6 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_5 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_4 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_3 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_2 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckKamoku_1 As System.Windows.Forms.CheckBox
	Public WithEvents _OptLesson_0 As System.Windows.Forms.RadioButton
	Public WithEvents _OptLesson_1 As System.Windows.Forms.RadioButton
	Public WithEvents _OptLesson_2 As System.Windows.Forms.RadioButton
	Public WithEvents _OptLesson_3 As System.Windows.Forms.RadioButton
	Public WithEvents _CheckKamoku_0 As System.Windows.Forms.CheckBox
	Public WithEvents _TextJikanFile_1 As REMOVEcrlfTextBox
	Public WithEvents _ComJikanFile_1 As System.Windows.Forms.Button
	Public WithEvents _TextCSVFile_1 As REMOVEcrlfTextBox
	Public WithEvents _ComCSVFile_1 As System.Windows.Forms.Button
	Public WithEvents _ComTUGI_1 As System.Windows.Forms.Button
	Public WithEvents FLesson As System.Windows.Forms.GroupBox
	Public WithEvents _ComCSVFile_3 As System.Windows.Forms.Button
	Public WithEvents _TextCSVFile_3 As REMOVEcrlfTextBox
	Public WithEvents Checkroom As System.Windows.Forms.CheckBox
	Public WithEvents _Checkh_1 As System.Windows.Forms.CheckBox
	Public WithEvents _ComTUGI_0 As System.Windows.Forms.Button
	Public WithEvents _ComCSVFile_0 As System.Windows.Forms.Button
	Public WithEvents _TextCSVFile_0 As REMOVEcrlfTextBox
	Public WithEvents _ComJikanFile_0 As System.Windows.Forms.Button
	Public WithEvents _TextJikanFile_0 As REMOVEcrlfTextBox
	Public WithEvents _Checkh_0 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckCLS_2 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckCLS_1 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckCLS_0 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckNen_1 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckNen_0 As System.Windows.Forms.CheckBox
	Public WithEvents _OptClass_3 As System.Windows.Forms.RadioButton
	Public WithEvents _Text1_1 As REMOVEcrlfTextBox
	Public WithEvents _Text1_0 As REMOVEcrlfTextBox
	Public WithEvents _OptClass_2 As System.Windows.Forms.RadioButton
	Public WithEvents _OptClass_1 As System.Windows.Forms.RadioButton
	Public WithEvents _OptClass_0 As System.Windows.Forms.RadioButton
	Public WithEvents _ComMae_0 As System.Windows.Forms.Button
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents FClass As System.Windows.Forms.GroupBox
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetteiWZ))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FTeach = New System.Windows.Forms.GroupBox()
        Me._ComMae_2 = New System.Windows.Forms.Button()
        Me._ComTUGI_2 = New System.Windows.Forms.Button()
        Me._ComCSVFile_2 = New System.Windows.Forms.Button()
        Me._TextCSVFile_2 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._ComJikanFile_2 = New System.Windows.Forms.Button()
        Me._TextJikanFile_2 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._OptTeach_3 = New System.Windows.Forms.RadioButton()
        Me._OptTeach_2 = New System.Windows.Forms.RadioButton()
        Me._OptTeach_1 = New System.Windows.Forms.RadioButton()
        Me.LabelLesson = New System.Windows.Forms.Label()
        Me.LabelClass = New System.Windows.Forms.Label()
        Me.FLesson = New System.Windows.Forms.GroupBox()
        Me._ComMae_1 = New System.Windows.Forms.Button()
        Me._CheckKamoku_15 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_14 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_13 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_12 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_11 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_10 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_9 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_8 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_7 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_6 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_5 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_4 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_3 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_2 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_1 = New System.Windows.Forms.CheckBox()
        Me._OptLesson_0 = New System.Windows.Forms.RadioButton()
        Me._OptLesson_1 = New System.Windows.Forms.RadioButton()
        Me._OptLesson_2 = New System.Windows.Forms.RadioButton()
        Me._OptLesson_3 = New System.Windows.Forms.RadioButton()
        Me._CheckKamoku_0 = New System.Windows.Forms.CheckBox()
        Me._TextJikanFile_1 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._ComJikanFile_1 = New System.Windows.Forms.Button()
        Me._TextCSVFile_1 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._ComCSVFile_1 = New System.Windows.Forms.Button()
        Me._ComTUGI_1 = New System.Windows.Forms.Button()
        Me.FClass = New System.Windows.Forms.GroupBox()
        Me._ComCSVFile_3 = New System.Windows.Forms.Button()
        Me._TextCSVFile_3 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.Checkroom = New System.Windows.Forms.CheckBox()
        Me._Checkh_1 = New System.Windows.Forms.CheckBox()
        Me._ComTUGI_0 = New System.Windows.Forms.Button()
        Me._ComCSVFile_0 = New System.Windows.Forms.Button()
        Me._TextCSVFile_0 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._ComJikanFile_0 = New System.Windows.Forms.Button()
        Me._TextJikanFile_0 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._Checkh_0 = New System.Windows.Forms.CheckBox()
        Me._CheckCLS_2 = New System.Windows.Forms.CheckBox()
        Me._CheckCLS_1 = New System.Windows.Forms.CheckBox()
        Me._CheckCLS_0 = New System.Windows.Forms.CheckBox()
        Me._CheckNen_1 = New System.Windows.Forms.CheckBox()
        Me._CheckNen_0 = New System.Windows.Forms.CheckBox()
        Me._OptClass_3 = New System.Windows.Forms.RadioButton()
        Me._Text1_1 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._Text1_0 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._OptClass_2 = New System.Windows.Forms.RadioButton()
        Me._OptClass_1 = New System.Windows.Forms.RadioButton()
        Me._OptClass_0 = New System.Windows.Forms.RadioButton()
        Me._ComMae_0 = New System.Windows.Forms.Button()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.FTeach.SuspendLayout()
        Me.FLesson.SuspendLayout()
        Me.FClass.SuspendLayout()
        Me.SuspendLayout()
        '
        'FTeach
        '
        Me.FTeach.BackColor = System.Drawing.SystemColors.Control
        Me.FTeach.Controls.Add(Me._ComMae_2)
        Me.FTeach.Controls.Add(Me._ComTUGI_2)
        Me.FTeach.Controls.Add(Me._ComCSVFile_2)
        Me.FTeach.Controls.Add(Me._TextCSVFile_2)
        Me.FTeach.Controls.Add(Me._ComJikanFile_2)
        Me.FTeach.Controls.Add(Me._TextJikanFile_2)
        Me.FTeach.Controls.Add(Me._OptTeach_3)
        Me.FTeach.Controls.Add(Me._OptTeach_2)
        Me.FTeach.Controls.Add(Me._OptTeach_1)
        Me.FTeach.Controls.Add(Me.LabelLesson)
        Me.FTeach.Controls.Add(Me.LabelClass)
        Me.FTeach.Enabled = False
        Me.FTeach.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FTeach.Location = New System.Drawing.Point(256, 216)
        Me.FTeach.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.FTeach.Name = "FTeach"
        Me.FTeach.Padding = New System.Windows.Forms.Padding(0)
        Me.FTeach.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FTeach.Size = New System.Drawing.Size(402, 242)
        Me.FTeach.TabIndex = 47
        Me.FTeach.TabStop = False
        Me.FTeach.Text = "先生の設定"
        Me.FTeach.Visible = False
        '
        '_ComMae_2
        '
        Me._ComMae_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComMae_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComMae_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComMae_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComMae_2.Location = New System.Drawing.Point(256, 208)
        Me._ComMae_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComMae_2.Name = "_ComMae_2"
        Me._ComMae_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComMae_2.Size = New System.Drawing.Size(66, 26)
        Me._ComMae_2.TabIndex = 57
        Me._ComMae_2.Tag = 2
        Me._ComMae_2.Text = "戻 る"
        Me.ToolTip1.SetToolTip(Me._ComMae_2, "科目の設定に戻ります")
        Me._ComMae_2.UseVisualStyleBackColor = False
        '
        '_ComTUGI_2
        '
        Me._ComTUGI_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComTUGI_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComTUGI_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComTUGI_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComTUGI_2.Location = New System.Drawing.Point(328, 208)
        Me._ComTUGI_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComTUGI_2.Name = "_ComTUGI_2"
        Me._ComTUGI_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComTUGI_2.Size = New System.Drawing.Size(66, 26)
        Me._ComTUGI_2.TabIndex = 55
        Me._ComTUGI_2.Tag = 2
        Me._ComTUGI_2.Text = "完 了"
        Me.ToolTip1.SetToolTip(Me._ComTUGI_2, "簡単設定を終了します")
        Me._ComTUGI_2.UseVisualStyleBackColor = False
        '
        '_ComCSVFile_2
        '
        Me._ComCSVFile_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComCSVFile_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCSVFile_2.Enabled = False
        Me._ComCSVFile_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCSVFile_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCSVFile_2.Location = New System.Drawing.Point(328, 80)
        Me._ComCSVFile_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComCSVFile_2.Name = "_ComCSVFile_2"
        Me._ComCSVFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCSVFile_2.Size = New System.Drawing.Size(50, 20)
        Me._ComCSVFile_2.TabIndex = 54
        Me._ComCSVFile_2.Tag = 2
        Me._ComCSVFile_2.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComCSVFile_2, "テキストファイルを参照して指定します")
        Me._ComCSVFile_2.UseVisualStyleBackColor = False
        '
        '_TextCSVFile_2
        '
        Me._TextCSVFile_2.AcceptsReturn = True
        Me._TextCSVFile_2.BackColor = System.Drawing.SystemColors.Window
        Me._TextCSVFile_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextCSVFile_2.Enabled = False
        Me._TextCSVFile_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextCSVFile_2.Location = New System.Drawing.Point(40, 80)
        Me._TextCSVFile_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._TextCSVFile_2.MaxLength = 0
        Me._TextCSVFile_2.Name = "_TextCSVFile_2"
        Me._TextCSVFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextCSVFile_2.Size = New System.Drawing.Size(274, 19)
        Me._TextCSVFile_2.TabIndex = 53
        Me._TextCSVFile_2.Tag = 2
        '
        '_ComJikanFile_2
        '
        Me._ComJikanFile_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComJikanFile_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComJikanFile_2.Enabled = False
        Me._ComJikanFile_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComJikanFile_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComJikanFile_2.Location = New System.Drawing.Point(328, 40)
        Me._ComJikanFile_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComJikanFile_2.Name = "_ComJikanFile_2"
        Me._ComJikanFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComJikanFile_2.Size = New System.Drawing.Size(50, 20)
        Me._ComJikanFile_2.TabIndex = 52
        Me._ComJikanFile_2.Tag = 2
        Me._ComJikanFile_2.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComJikanFile_2, "時間割ファイルを参照して指定します")
        Me._ComJikanFile_2.UseVisualStyleBackColor = False
        '
        '_TextJikanFile_2
        '
        Me._TextJikanFile_2.AcceptsReturn = True
        Me._TextJikanFile_2.BackColor = System.Drawing.SystemColors.Window
        Me._TextJikanFile_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextJikanFile_2.Enabled = False
        Me._TextJikanFile_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextJikanFile_2.Location = New System.Drawing.Point(40, 40)
        Me._TextJikanFile_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._TextJikanFile_2.MaxLength = 0
        Me._TextJikanFile_2.Name = "_TextJikanFile_2"
        Me._TextJikanFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextJikanFile_2.Size = New System.Drawing.Size(274, 19)
        Me._TextJikanFile_2.TabIndex = 51
        Me._TextJikanFile_2.Tag = 2
        '
        '_OptTeach_3
        '
        Me._OptTeach_3.BackColor = System.Drawing.SystemColors.Control
        Me._OptTeach_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptTeach_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptTeach_3.Location = New System.Drawing.Point(8, 112)
        Me._OptTeach_3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptTeach_3.Name = "_OptTeach_3"
        Me._OptTeach_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptTeach_3.Size = New System.Drawing.Size(210, 18)
        Me._OptTeach_3.TabIndex = 50
        Me._OptTeach_3.TabStop = True
        Me._OptTeach_3.Tag = 3
        Me._OptTeach_3.Text = "あとで入力（ここではなにもしない）"
        Me._OptTeach_3.UseVisualStyleBackColor = False
        '
        '_OptTeach_2
        '
        Me._OptTeach_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptTeach_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptTeach_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptTeach_2.Location = New System.Drawing.Point(8, 64)
        Me._OptTeach_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptTeach_2.Name = "_OptTeach_2"
        Me._OptTeach_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptTeach_2.Size = New System.Drawing.Size(178, 18)
        Me._OptTeach_2.TabIndex = 49
        Me._OptTeach_2.TabStop = True
        Me._OptTeach_2.Tag = 2
        Me._OptTeach_2.Text = "テキストファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptTeach_2, "ここをクリックしてから参照ボタンでテキストファイルを指定")
        Me._OptTeach_2.UseVisualStyleBackColor = False
        '
        '_OptTeach_1
        '
        Me._OptTeach_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptTeach_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptTeach_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptTeach_1.Location = New System.Drawing.Point(8, 24)
        Me._OptTeach_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptTeach_1.Name = "_OptTeach_1"
        Me._OptTeach_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptTeach_1.Size = New System.Drawing.Size(178, 18)
        Me._OptTeach_1.TabIndex = 48
        Me._OptTeach_1.TabStop = True
        Me._OptTeach_1.Tag = 1
        Me._OptTeach_1.Text = "時間割ファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptTeach_1, "ここをクリックしてから参照ボタンで時間割ファイルを指定")
        Me._OptTeach_1.UseVisualStyleBackColor = False
        '
        'LabelLesson
        '
        Me.LabelLesson.BackColor = System.Drawing.SystemColors.Control
        Me.LabelLesson.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelLesson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLesson.Location = New System.Drawing.Point(32, 168)
        Me.LabelLesson.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelLesson.Name = "LabelLesson"
        Me.LabelLesson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelLesson.Size = New System.Drawing.Size(330, 26)
        Me.LabelLesson.TabIndex = 60
        '
        'LabelClass
        '
        Me.LabelClass.BackColor = System.Drawing.SystemColors.Control
        Me.LabelClass.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelClass.Location = New System.Drawing.Point(32, 144)
        Me.LabelClass.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelClass.Name = "LabelClass"
        Me.LabelClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelClass.Size = New System.Drawing.Size(330, 26)
        Me.LabelClass.TabIndex = 59
        '
        'FLesson
        '
        Me.FLesson.BackColor = System.Drawing.SystemColors.Control
        Me.FLesson.Controls.Add(Me._ComMae_1)
        Me.FLesson.Controls.Add(Me._CheckKamoku_15)
        Me.FLesson.Controls.Add(Me._CheckKamoku_14)
        Me.FLesson.Controls.Add(Me._CheckKamoku_13)
        Me.FLesson.Controls.Add(Me._CheckKamoku_12)
        Me.FLesson.Controls.Add(Me._CheckKamoku_11)
        Me.FLesson.Controls.Add(Me._CheckKamoku_10)
        Me.FLesson.Controls.Add(Me._CheckKamoku_9)
        Me.FLesson.Controls.Add(Me._CheckKamoku_8)
        Me.FLesson.Controls.Add(Me._CheckKamoku_7)
        Me.FLesson.Controls.Add(Me._CheckKamoku_6)
        Me.FLesson.Controls.Add(Me._CheckKamoku_5)
        Me.FLesson.Controls.Add(Me._CheckKamoku_4)
        Me.FLesson.Controls.Add(Me._CheckKamoku_3)
        Me.FLesson.Controls.Add(Me._CheckKamoku_2)
        Me.FLesson.Controls.Add(Me._CheckKamoku_1)
        Me.FLesson.Controls.Add(Me._OptLesson_0)
        Me.FLesson.Controls.Add(Me._OptLesson_1)
        Me.FLesson.Controls.Add(Me._OptLesson_2)
        Me.FLesson.Controls.Add(Me._OptLesson_3)
        Me.FLesson.Controls.Add(Me._CheckKamoku_0)
        Me.FLesson.Controls.Add(Me._TextJikanFile_1)
        Me.FLesson.Controls.Add(Me._ComJikanFile_1)
        Me.FLesson.Controls.Add(Me._TextCSVFile_1)
        Me.FLesson.Controls.Add(Me._ComCSVFile_1)
        Me.FLesson.Controls.Add(Me._ComTUGI_1)
        Me.FLesson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FLesson.Location = New System.Drawing.Point(96, 240)
        Me.FLesson.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.FLesson.Name = "FLesson"
        Me.FLesson.Padding = New System.Windows.Forms.Padding(0)
        Me.FLesson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FLesson.Size = New System.Drawing.Size(402, 242)
        Me.FLesson.TabIndex = 21
        Me.FLesson.TabStop = False
        Me.FLesson.Text = "科目（教科）の設定"
        Me.ToolTip1.SetToolTip(Me.FLesson, "Ｆ１キーでヘルプ表示")
        '
        '_ComMae_1
        '
        Me._ComMae_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComMae_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComMae_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComMae_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComMae_1.Location = New System.Drawing.Point(256, 208)
        Me._ComMae_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComMae_1.Name = "_ComMae_1"
        Me._ComMae_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComMae_1.Size = New System.Drawing.Size(66, 26)
        Me._ComMae_1.TabIndex = 56
        Me._ComMae_1.Tag = 1
        Me._ComMae_1.Text = "戻 る"
        Me._ComMae_1.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_15
        '
        Me._CheckKamoku_15.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_15.Location = New System.Drawing.Point(296, 92)
        Me._CheckKamoku_15.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_15.Name = "_CheckKamoku_15"
        Me._CheckKamoku_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_15.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_15.TabIndex = 46
        Me._CheckKamoku_15.Tag = 15
        Me._CheckKamoku_15.Text = "高校英語科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_15, "高校英語科の科目名セット")
        Me._CheckKamoku_15.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_14
        '
        Me._CheckKamoku_14.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_14.Location = New System.Drawing.Point(296, 72)
        Me._CheckKamoku_14.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_14.Name = "_CheckKamoku_14"
        Me._CheckKamoku_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_14.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_14.TabIndex = 45
        Me._CheckKamoku_14.Tag = 14
        Me._CheckKamoku_14.Text = "高校美術科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_14, "高校美術科の科目名セット")
        Me._CheckKamoku_14.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_13
        '
        Me._CheckKamoku_13.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_13.Location = New System.Drawing.Point(296, 52)
        Me._CheckKamoku_13.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_13.Name = "_CheckKamoku_13"
        Me._CheckKamoku_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_13.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_13.TabIndex = 44
        Me._CheckKamoku_13.Tag = 13
        Me._CheckKamoku_13.Text = "高校音楽科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_13, "高校音楽科の科目名セット")
        Me._CheckKamoku_13.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_12
        '
        Me._CheckKamoku_12.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_12.Location = New System.Drawing.Point(296, 32)
        Me._CheckKamoku_12.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_12.Name = "_CheckKamoku_12"
        Me._CheckKamoku_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_12.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_12.TabIndex = 43
        Me._CheckKamoku_12.Tag = 12
        Me._CheckKamoku_12.Text = "高校体育科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_12, "高校体育科の科目名セット")
        Me._CheckKamoku_12.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_11
        '
        Me._CheckKamoku_11.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_11.Location = New System.Drawing.Point(208, 92)
        Me._CheckKamoku_11.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_11.Name = "_CheckKamoku_11"
        Me._CheckKamoku_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_11.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_11.TabIndex = 42
        Me._CheckKamoku_11.Tag = 11
        Me._CheckKamoku_11.Text = "高校理数科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_11, "高校理数科の科目名セット")
        Me._CheckKamoku_11.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_10
        '
        Me._CheckKamoku_10.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_10.Location = New System.Drawing.Point(208, 72)
        Me._CheckKamoku_10.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_10.Name = "_CheckKamoku_10"
        Me._CheckKamoku_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_10.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_10.TabIndex = 41
        Me._CheckKamoku_10.Tag = 10
        Me._CheckKamoku_10.Text = "高校福祉科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_10, "高校福祉科の科目名セット")
        Me._CheckKamoku_10.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_9
        '
        Me._CheckKamoku_9.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_9.Location = New System.Drawing.Point(208, 52)
        Me._CheckKamoku_9.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_9.Name = "_CheckKamoku_9"
        Me._CheckKamoku_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_9.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_9.TabIndex = 40
        Me._CheckKamoku_9.Tag = 9
        Me._CheckKamoku_9.Text = "高校情報科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_9, "高校情報科の科目名セット")
        Me._CheckKamoku_9.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_8
        '
        Me._CheckKamoku_8.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_8.Location = New System.Drawing.Point(208, 32)
        Me._CheckKamoku_8.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_8.Name = "_CheckKamoku_8"
        Me._CheckKamoku_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_8.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_8.TabIndex = 39
        Me._CheckKamoku_8.Tag = 8
        Me._CheckKamoku_8.Text = "高校看護科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_8, "高校看護科の科目名セット")
        Me._CheckKamoku_8.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_7
        '
        Me._CheckKamoku_7.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_7.Location = New System.Drawing.Point(120, 92)
        Me._CheckKamoku_7.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_7.Name = "_CheckKamoku_7"
        Me._CheckKamoku_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_7.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_7.TabIndex = 38
        Me._CheckKamoku_7.Tag = 7
        Me._CheckKamoku_7.Text = "高校家庭科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_7, "高校家庭科の科目名セット")
        Me._CheckKamoku_7.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_6
        '
        Me._CheckKamoku_6.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_6.Location = New System.Drawing.Point(120, 72)
        Me._CheckKamoku_6.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_6.Name = "_CheckKamoku_6"
        Me._CheckKamoku_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_6.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_6.TabIndex = 37
        Me._CheckKamoku_6.Tag = 6
        Me._CheckKamoku_6.Text = "高校水産科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_6, "高校水産科の科目名セット")
        Me._CheckKamoku_6.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_5
        '
        Me._CheckKamoku_5.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_5.Location = New System.Drawing.Point(120, 52)
        Me._CheckKamoku_5.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_5.Name = "_CheckKamoku_5"
        Me._CheckKamoku_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_5.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_5.TabIndex = 36
        Me._CheckKamoku_5.Tag = 5
        Me._CheckKamoku_5.Text = "高校商業科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_5, "高校商業科の科目名セット")
        Me._CheckKamoku_5.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_4
        '
        Me._CheckKamoku_4.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_4.Location = New System.Drawing.Point(120, 32)
        Me._CheckKamoku_4.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_4.Name = "_CheckKamoku_4"
        Me._CheckKamoku_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_4.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_4.TabIndex = 35
        Me._CheckKamoku_4.Tag = 4
        Me._CheckKamoku_4.Text = "高校工業科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_4, "高校工業科の科目名セット")
        Me._CheckKamoku_4.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_3
        '
        Me._CheckKamoku_3.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_3.Location = New System.Drawing.Point(32, 92)
        Me._CheckKamoku_3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_3.Name = "_CheckKamoku_3"
        Me._CheckKamoku_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_3.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_3.TabIndex = 34
        Me._CheckKamoku_3.Tag = 3
        Me._CheckKamoku_3.Text = "高校農業科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_3, "高校農業科の科目名セット")
        Me._CheckKamoku_3.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_2
        '
        Me._CheckKamoku_2.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_2.Location = New System.Drawing.Point(32, 72)
        Me._CheckKamoku_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_2.Name = "_CheckKamoku_2"
        Me._CheckKamoku_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_2.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_2.TabIndex = 33
        Me._CheckKamoku_2.Tag = 2
        Me._CheckKamoku_2.Text = "高校普通科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_2, "高校普通科の科目名セット")
        Me._CheckKamoku_2.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_1
        '
        Me._CheckKamoku_1.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_1.Location = New System.Drawing.Point(32, 52)
        Me._CheckKamoku_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_1.Name = "_CheckKamoku_1"
        Me._CheckKamoku_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_1.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_1.TabIndex = 32
        Me._CheckKamoku_1.Tag = 1
        Me._CheckKamoku_1.Text = "中学校"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_1, "中学校の科目名セット")
        Me._CheckKamoku_1.UseVisualStyleBackColor = False
        '
        '_OptLesson_0
        '
        Me._OptLesson_0.BackColor = System.Drawing.SystemColors.Control
        Me._OptLesson_0.Checked = True
        Me._OptLesson_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptLesson_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptLesson_0.Location = New System.Drawing.Point(8, 16)
        Me._OptLesson_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptLesson_0.Name = "_OptLesson_0"
        Me._OptLesson_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptLesson_0.Size = New System.Drawing.Size(306, 18)
        Me._OptLesson_0.TabIndex = 31
        Me._OptLesson_0.TabStop = True
        Me._OptLesson_0.Tag = 0
        Me._OptLesson_0.Text = "科目名セット（指導要領準拠）を読み込む"
        Me.ToolTip1.SetToolTip(Me._OptLesson_0, "チェックで指示された科目名セットを読み込みます")
        Me._OptLesson_0.UseVisualStyleBackColor = False
        '
        '_OptLesson_1
        '
        Me._OptLesson_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptLesson_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptLesson_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptLesson_1.Location = New System.Drawing.Point(8, 120)
        Me._OptLesson_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptLesson_1.Name = "_OptLesson_1"
        Me._OptLesson_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptLesson_1.Size = New System.Drawing.Size(178, 18)
        Me._OptLesson_1.TabIndex = 30
        Me._OptLesson_1.TabStop = True
        Me._OptLesson_1.Tag = 1
        Me._OptLesson_1.Text = "時間割ファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptLesson_1, "ここをクリックしてから参照ボタンで時間割ファイルを指定")
        Me._OptLesson_1.UseVisualStyleBackColor = False
        '
        '_OptLesson_2
        '
        Me._OptLesson_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptLesson_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptLesson_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptLesson_2.Location = New System.Drawing.Point(8, 160)
        Me._OptLesson_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptLesson_2.Name = "_OptLesson_2"
        Me._OptLesson_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptLesson_2.Size = New System.Drawing.Size(178, 18)
        Me._OptLesson_2.TabIndex = 29
        Me._OptLesson_2.TabStop = True
        Me._OptLesson_2.Tag = 2
        Me._OptLesson_2.Text = "テキストファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptLesson_2, "ここをクリックしてから参照ボタンでテキストファイルを指定")
        Me._OptLesson_2.UseVisualStyleBackColor = False
        '
        '_OptLesson_3
        '
        Me._OptLesson_3.BackColor = System.Drawing.SystemColors.Control
        Me._OptLesson_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptLesson_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptLesson_3.Location = New System.Drawing.Point(8, 208)
        Me._OptLesson_3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptLesson_3.Name = "_OptLesson_3"
        Me._OptLesson_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptLesson_3.Size = New System.Drawing.Size(210, 18)
        Me._OptLesson_3.TabIndex = 28
        Me._OptLesson_3.TabStop = True
        Me._OptLesson_3.Tag = 3
        Me._OptLesson_3.Text = "あとで入力（ここではなにもしない）"
        Me._OptLesson_3.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_0
        '
        Me._CheckKamoku_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_0.Location = New System.Drawing.Point(32, 32)
        Me._CheckKamoku_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckKamoku_0.Name = "_CheckKamoku_0"
        Me._CheckKamoku_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_0.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_0.TabIndex = 27
        Me._CheckKamoku_0.Tag = 0
        Me._CheckKamoku_0.Text = "小学校"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_0, "小学校の漢字とひらがなの科目名セット")
        Me._CheckKamoku_0.UseVisualStyleBackColor = False
        '
        '_TextJikanFile_1
        '
        Me._TextJikanFile_1.AcceptsReturn = True
        Me._TextJikanFile_1.BackColor = System.Drawing.SystemColors.Window
        Me._TextJikanFile_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextJikanFile_1.Enabled = False
        Me._TextJikanFile_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextJikanFile_1.Location = New System.Drawing.Point(40, 139)
        Me._TextJikanFile_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._TextJikanFile_1.MaxLength = 0
        Me._TextJikanFile_1.Name = "_TextJikanFile_1"
        Me._TextJikanFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextJikanFile_1.Size = New System.Drawing.Size(274, 19)
        Me._TextJikanFile_1.TabIndex = 26
        Me._TextJikanFile_1.Tag = 1
        '
        '_ComJikanFile_1
        '
        Me._ComJikanFile_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComJikanFile_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComJikanFile_1.Enabled = False
        Me._ComJikanFile_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComJikanFile_1.Location = New System.Drawing.Point(328, 136)
        Me._ComJikanFile_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComJikanFile_1.Name = "_ComJikanFile_1"
        Me._ComJikanFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComJikanFile_1.Size = New System.Drawing.Size(50, 20)
        Me._ComJikanFile_1.TabIndex = 25
        Me._ComJikanFile_1.Tag = 1
        Me._ComJikanFile_1.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComJikanFile_1, "時間割ファイルを参照して指定します")
        Me._ComJikanFile_1.UseVisualStyleBackColor = False
        '
        '_TextCSVFile_1
        '
        Me._TextCSVFile_1.AcceptsReturn = True
        Me._TextCSVFile_1.BackColor = System.Drawing.SystemColors.Window
        Me._TextCSVFile_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextCSVFile_1.Enabled = False
        Me._TextCSVFile_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextCSVFile_1.Location = New System.Drawing.Point(40, 179)
        Me._TextCSVFile_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._TextCSVFile_1.MaxLength = 0
        Me._TextCSVFile_1.Name = "_TextCSVFile_1"
        Me._TextCSVFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextCSVFile_1.Size = New System.Drawing.Size(274, 19)
        Me._TextCSVFile_1.TabIndex = 24
        Me._TextCSVFile_1.Tag = 1
        '
        '_ComCSVFile_1
        '
        Me._ComCSVFile_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComCSVFile_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCSVFile_1.Enabled = False
        Me._ComCSVFile_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCSVFile_1.Location = New System.Drawing.Point(328, 176)
        Me._ComCSVFile_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComCSVFile_1.Name = "_ComCSVFile_1"
        Me._ComCSVFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCSVFile_1.Size = New System.Drawing.Size(50, 20)
        Me._ComCSVFile_1.TabIndex = 23
        Me._ComCSVFile_1.Tag = 1
        Me._ComCSVFile_1.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComCSVFile_1, "テキストファイルを参照して指定します")
        Me._ComCSVFile_1.UseVisualStyleBackColor = False
        '
        '_ComTUGI_1
        '
        Me._ComTUGI_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComTUGI_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComTUGI_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComTUGI_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComTUGI_1.Location = New System.Drawing.Point(328, 208)
        Me._ComTUGI_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComTUGI_1.Name = "_ComTUGI_1"
        Me._ComTUGI_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComTUGI_1.Size = New System.Drawing.Size(66, 26)
        Me._ComTUGI_1.TabIndex = 22
        Me._ComTUGI_1.Tag = 1
        Me._ComTUGI_1.Text = "次 へ"
        Me._ComTUGI_1.UseVisualStyleBackColor = False
        '
        'FClass
        '
        Me.FClass.BackColor = System.Drawing.SystemColors.Control
        Me.FClass.Controls.Add(Me._ComCSVFile_3)
        Me.FClass.Controls.Add(Me._TextCSVFile_3)
        Me.FClass.Controls.Add(Me.Checkroom)
        Me.FClass.Controls.Add(Me._Checkh_1)
        Me.FClass.Controls.Add(Me._ComTUGI_0)
        Me.FClass.Controls.Add(Me._ComCSVFile_0)
        Me.FClass.Controls.Add(Me._TextCSVFile_0)
        Me.FClass.Controls.Add(Me._ComJikanFile_0)
        Me.FClass.Controls.Add(Me._TextJikanFile_0)
        Me.FClass.Controls.Add(Me._Checkh_0)
        Me.FClass.Controls.Add(Me._CheckCLS_2)
        Me.FClass.Controls.Add(Me._CheckCLS_1)
        Me.FClass.Controls.Add(Me._CheckCLS_0)
        Me.FClass.Controls.Add(Me._CheckNen_1)
        Me.FClass.Controls.Add(Me._CheckNen_0)
        Me.FClass.Controls.Add(Me._OptClass_3)
        Me.FClass.Controls.Add(Me._Text1_1)
        Me.FClass.Controls.Add(Me._Text1_0)
        Me.FClass.Controls.Add(Me._OptClass_2)
        Me.FClass.Controls.Add(Me._OptClass_1)
        Me.FClass.Controls.Add(Me._OptClass_0)
        Me.FClass.Controls.Add(Me._ComMae_0)
        Me.FClass.Controls.Add(Me._Label1_1)
        Me.FClass.Controls.Add(Me._Label1_0)
        Me.FClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FClass.Location = New System.Drawing.Point(0, 0)
        Me.FClass.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.FClass.Name = "FClass"
        Me.FClass.Padding = New System.Windows.Forms.Padding(0)
        Me.FClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FClass.Size = New System.Drawing.Size(402, 242)
        Me.FClass.TabIndex = 0
        Me.FClass.TabStop = False
        Me.FClass.Text = "クラス（ホームルーム）の設定"
        Me.ToolTip1.SetToolTip(Me.FClass, "Ｆ１キーでヘルプ表示")
        '
        '_ComCSVFile_3
        '
        Me._ComCSVFile_3.BackColor = System.Drawing.SystemColors.Control
        Me._ComCSVFile_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCSVFile_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCSVFile_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCSVFile_3.Location = New System.Drawing.Point(328, 180)
        Me._ComCSVFile_3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComCSVFile_3.Name = "_ComCSVFile_3"
        Me._ComCSVFile_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCSVFile_3.Size = New System.Drawing.Size(50, 20)
        Me._ComCSVFile_3.TabIndex = 63
        Me._ComCSVFile_3.Tag = 3
        Me._ComCSVFile_3.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComCSVFile_3, "テキストファイルを参照して指定します")
        Me._ComCSVFile_3.UseVisualStyleBackColor = False
        '
        '_TextCSVFile_3
        '
        Me._TextCSVFile_3.AcceptsReturn = True
        Me._TextCSVFile_3.BackColor = System.Drawing.SystemColors.Window
        Me._TextCSVFile_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextCSVFile_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TextCSVFile_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextCSVFile_3.Location = New System.Drawing.Point(40, 184)
        Me._TextCSVFile_3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._TextCSVFile_3.MaxLength = 0
        Me._TextCSVFile_3.Name = "_TextCSVFile_3"
        Me._TextCSVFile_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextCSVFile_3.Size = New System.Drawing.Size(274, 18)
        Me._TextCSVFile_3.TabIndex = 62
        Me._TextCSVFile_3.Tag = 3
        '
        'Checkroom
        '
        Me.Checkroom.BackColor = System.Drawing.SystemColors.Control
        Me.Checkroom.Cursor = System.Windows.Forms.Cursors.Default
        Me.Checkroom.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Checkroom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Checkroom.Location = New System.Drawing.Point(24, 168)
        Me.Checkroom.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Checkroom.Name = "Checkroom"
        Me.Checkroom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Checkroom.Size = New System.Drawing.Size(226, 18)
        Me.Checkroom.TabIndex = 61
        Me.Checkroom.Text = "ﾌｧｲﾙから教室データを読み込む"
        Me.Checkroom.UseVisualStyleBackColor = False
        '
        '_Checkh_1
        '
        Me._Checkh_1.BackColor = System.Drawing.SystemColors.Control
        Me._Checkh_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Checkh_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Checkh_1.Location = New System.Drawing.Point(248, 80)
        Me._Checkh_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Checkh_1.Name = "_Checkh_1"
        Me._Checkh_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Checkh_1.Size = New System.Drawing.Size(138, 18)
        Me._Checkh_1.TabIndex = 20
        Me._Checkh_1.Tag = 1
        Me._Checkh_1.Text = "英数字を半角にする"
        Me.ToolTip1.SetToolTip(Me._Checkh_1, "Ｆ１キーでヘルプ表示")
        Me._Checkh_1.UseVisualStyleBackColor = False
        '
        '_ComTUGI_0
        '
        Me._ComTUGI_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComTUGI_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComTUGI_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComTUGI_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComTUGI_0.Location = New System.Drawing.Point(328, 208)
        Me._ComTUGI_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComTUGI_0.Name = "_ComTUGI_0"
        Me._ComTUGI_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComTUGI_0.Size = New System.Drawing.Size(66, 26)
        Me._ComTUGI_0.TabIndex = 19
        Me._ComTUGI_0.Tag = 0
        Me._ComTUGI_0.Text = "次 へ"
        Me._ComTUGI_0.UseVisualStyleBackColor = False
        '
        '_ComCSVFile_0
        '
        Me._ComCSVFile_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComCSVFile_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCSVFile_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCSVFile_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCSVFile_0.Location = New System.Drawing.Point(328, 146)
        Me._ComCSVFile_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComCSVFile_0.Name = "_ComCSVFile_0"
        Me._ComCSVFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCSVFile_0.Size = New System.Drawing.Size(50, 20)
        Me._ComCSVFile_0.TabIndex = 18
        Me._ComCSVFile_0.Tag = 0
        Me._ComCSVFile_0.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComCSVFile_0, "テキストファイルを参照して指定します")
        Me._ComCSVFile_0.UseVisualStyleBackColor = False
        '
        '_TextCSVFile_0
        '
        Me._TextCSVFile_0.AcceptsReturn = True
        Me._TextCSVFile_0.BackColor = System.Drawing.SystemColors.Window
        Me._TextCSVFile_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextCSVFile_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TextCSVFile_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextCSVFile_0.Location = New System.Drawing.Point(40, 150)
        Me._TextCSVFile_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._TextCSVFile_0.MaxLength = 0
        Me._TextCSVFile_0.Name = "_TextCSVFile_0"
        Me._TextCSVFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextCSVFile_0.Size = New System.Drawing.Size(274, 18)
        Me._TextCSVFile_0.TabIndex = 17
        Me._TextCSVFile_0.Tag = 0
        '
        '_ComJikanFile_0
        '
        Me._ComJikanFile_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComJikanFile_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComJikanFile_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComJikanFile_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComJikanFile_0.Location = New System.Drawing.Point(328, 108)
        Me._ComJikanFile_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComJikanFile_0.Name = "_ComJikanFile_0"
        Me._ComJikanFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComJikanFile_0.Size = New System.Drawing.Size(50, 20)
        Me._ComJikanFile_0.TabIndex = 16
        Me._ComJikanFile_0.Tag = 0
        Me._ComJikanFile_0.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComJikanFile_0, "時間割ファイルを参照して指定します")
        Me._ComJikanFile_0.UseVisualStyleBackColor = False
        '
        '_TextJikanFile_0
        '
        Me._TextJikanFile_0.AcceptsReturn = True
        Me._TextJikanFile_0.BackColor = System.Drawing.SystemColors.Window
        Me._TextJikanFile_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextJikanFile_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TextJikanFile_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextJikanFile_0.Location = New System.Drawing.Point(40, 112)
        Me._TextJikanFile_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._TextJikanFile_0.MaxLength = 0
        Me._TextJikanFile_0.Name = "_TextJikanFile_0"
        Me._TextJikanFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextJikanFile_0.Size = New System.Drawing.Size(274, 18)
        Me._TextJikanFile_0.TabIndex = 15
        Me._TextJikanFile_0.Tag = 0
        '
        '_Checkh_0
        '
        Me._Checkh_0.BackColor = System.Drawing.SystemColors.Control
        Me._Checkh_0.Checked = True
        Me._Checkh_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Checkh_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Checkh_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Checkh_0.Location = New System.Drawing.Point(64, 80)
        Me._Checkh_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Checkh_0.Name = "_Checkh_0"
        Me._Checkh_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Checkh_0.Size = New System.Drawing.Size(178, 18)
        Me._Checkh_0.TabIndex = 14
        Me._Checkh_0.Tag = 0
        Me._Checkh_0.Text = "学年とクラスの間を’-’で結ぶ"
        Me.ToolTip1.SetToolTip(Me._Checkh_0, "Ｆ１キーでヘルプ表示")
        Me._Checkh_0.UseVisualStyleBackColor = False
        '
        '_CheckCLS_2
        '
        Me._CheckCLS_2.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCLS_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCLS_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckCLS_2.Location = New System.Drawing.Point(272, 56)
        Me._CheckCLS_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckCLS_2.Name = "_CheckCLS_2"
        Me._CheckCLS_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckCLS_2.Size = New System.Drawing.Size(74, 18)
        Me._CheckCLS_2.TabIndex = 13
        Me._CheckCLS_2.Tag = 2
        Me._CheckCLS_2.Text = "Ａ，Ｂ，Ｃ"
        Me._CheckCLS_2.UseVisualStyleBackColor = False
        '
        '_CheckCLS_1
        '
        Me._CheckCLS_1.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCLS_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCLS_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckCLS_1.Location = New System.Drawing.Point(192, 56)
        Me._CheckCLS_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckCLS_1.Name = "_CheckCLS_1"
        Me._CheckCLS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckCLS_1.Size = New System.Drawing.Size(74, 18)
        Me._CheckCLS_1.TabIndex = 12
        Me._CheckCLS_1.Tag = 1
        Me._CheckCLS_1.Text = "Ⅰ，Ⅱ，Ⅲ"
        Me._CheckCLS_1.UseVisualStyleBackColor = False
        '
        '_CheckCLS_0
        '
        Me._CheckCLS_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCLS_0.Checked = True
        Me._CheckCLS_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._CheckCLS_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCLS_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckCLS_0.Location = New System.Drawing.Point(120, 56)
        Me._CheckCLS_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckCLS_0.Name = "_CheckCLS_0"
        Me._CheckCLS_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckCLS_0.Size = New System.Drawing.Size(74, 18)
        Me._CheckCLS_0.TabIndex = 11
        Me._CheckCLS_0.Tag = 0
        Me._CheckCLS_0.Text = "１，２，３"
        Me._CheckCLS_0.UseVisualStyleBackColor = False
        '
        '_CheckNen_1
        '
        Me._CheckNen_1.BackColor = System.Drawing.SystemColors.Control
        Me._CheckNen_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckNen_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckNen_1.Location = New System.Drawing.Point(192, 32)
        Me._CheckNen_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckNen_1.Name = "_CheckNen_1"
        Me._CheckNen_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckNen_1.Size = New System.Drawing.Size(74, 18)
        Me._CheckNen_1.TabIndex = 10
        Me._CheckNen_1.Tag = 1
        Me._CheckNen_1.Text = "Ⅰ，Ⅱ，Ⅲ"
        Me.ToolTip1.SetToolTip(Me._CheckNen_1, "学年をⅠ，Ⅱ，Ⅲと表記")
        Me._CheckNen_1.UseVisualStyleBackColor = False
        '
        '_CheckNen_0
        '
        Me._CheckNen_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckNen_0.Checked = True
        Me._CheckNen_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._CheckNen_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckNen_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckNen_0.Location = New System.Drawing.Point(120, 32)
        Me._CheckNen_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._CheckNen_0.Name = "_CheckNen_0"
        Me._CheckNen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckNen_0.Size = New System.Drawing.Size(74, 18)
        Me._CheckNen_0.TabIndex = 9
        Me._CheckNen_0.Tag = 0
        Me._CheckNen_0.Text = "１，２，３"
        Me.ToolTip1.SetToolTip(Me._CheckNen_0, "学年を１，２，３と表記")
        Me._CheckNen_0.UseVisualStyleBackColor = False
        '
        '_OptClass_3
        '
        Me._OptClass_3.BackColor = System.Drawing.SystemColors.Control
        Me._OptClass_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptClass_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptClass_3.Location = New System.Drawing.Point(8, 214)
        Me._OptClass_3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptClass_3.Name = "_OptClass_3"
        Me._OptClass_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptClass_3.Size = New System.Drawing.Size(218, 18)
        Me._OptClass_3.TabIndex = 8
        Me._OptClass_3.TabStop = True
        Me._OptClass_3.Tag = 3
        Me._OptClass_3.Text = "あとで入力（ここではなにもしない）"
        Me._OptClass_3.UseVisualStyleBackColor = False
        '
        '_Text1_1
        '
        Me._Text1_1.AcceptsReturn = True
        Me._Text1_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text1_1.Location = New System.Drawing.Point(40, 56)
        Me._Text1_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Text1_1.MaxLength = 0
        Me._Text1_1.Name = "_Text1_1"
        Me._Text1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_1.Size = New System.Drawing.Size(26, 19)
        Me._Text1_1.TabIndex = 5
        Me._Text1_1.Tag = 1
        Me._Text1_1.Text = "10"
        Me._Text1_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Text1_0
        '
        Me._Text1_0.AcceptsReturn = True
        Me._Text1_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text1_0.Location = New System.Drawing.Point(40, 32)
        Me._Text1_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Text1_0.MaxLength = 0
        Me._Text1_0.Name = "_Text1_0"
        Me._Text1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_0.Size = New System.Drawing.Size(26, 19)
        Me._Text1_0.TabIndex = 4
        Me._Text1_0.Tag = 0
        Me._Text1_0.Text = "3"
        Me._Text1_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me._Text1_0, "学年の総数")
        '
        '_OptClass_2
        '
        Me._OptClass_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptClass_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptClass_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptClass_2.Location = New System.Drawing.Point(8, 134)
        Me._OptClass_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptClass_2.Name = "_OptClass_2"
        Me._OptClass_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptClass_2.Size = New System.Drawing.Size(178, 18)
        Me._OptClass_2.TabIndex = 3
        Me._OptClass_2.TabStop = True
        Me._OptClass_2.Tag = 2
        Me._OptClass_2.Text = "テキストファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptClass_2, "ここをクリックしてから参照ボタンでテキストファイルを指定")
        Me._OptClass_2.UseVisualStyleBackColor = False
        '
        '_OptClass_1
        '
        Me._OptClass_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptClass_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptClass_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptClass_1.Location = New System.Drawing.Point(8, 96)
        Me._OptClass_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptClass_1.Name = "_OptClass_1"
        Me._OptClass_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptClass_1.Size = New System.Drawing.Size(178, 18)
        Me._OptClass_1.TabIndex = 2
        Me._OptClass_1.TabStop = True
        Me._OptClass_1.Tag = 1
        Me._OptClass_1.Text = "時間割ファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptClass_1, "ここをクリックしてから参照ボタンで時間割ファイルを指定")
        Me._OptClass_1.UseVisualStyleBackColor = False
        '
        '_OptClass_0
        '
        Me._OptClass_0.BackColor = System.Drawing.SystemColors.Control
        Me._OptClass_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptClass_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptClass_0.Location = New System.Drawing.Point(8, 16)
        Me._OptClass_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._OptClass_0.Name = "_OptClass_0"
        Me._OptClass_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptClass_0.Size = New System.Drawing.Size(378, 18)
        Me._OptClass_0.TabIndex = 1
        Me._OptClass_0.TabStop = True
        Me._OptClass_0.Tag = 0
        Me._OptClass_0.Text = "クラスを自動生成　（学年×学年あたりの最大のクラス数）"
        Me.ToolTip1.SetToolTip(Me._OptClass_0, "学年数×クラス数で自動生成")
        Me._OptClass_0.UseVisualStyleBackColor = False
        '
        '_ComMae_0
        '
        Me._ComMae_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComMae_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComMae_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComMae_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComMae_0.Location = New System.Drawing.Point(256, 208)
        Me._ComMae_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._ComMae_0.Name = "_ComMae_0"
        Me._ComMae_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComMae_0.Size = New System.Drawing.Size(66, 26)
        Me._ComMae_0.TabIndex = 58
        Me._ComMae_0.Tag = 0
        Me._ComMae_0.Text = "ｷｬﾝｾﾙ"
        Me._ComMae_0.UseVisualStyleBackColor = False
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(72, 60)
        Me._Label1_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(42, 18)
        Me._Label1_1.TabIndex = 7
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "クラス"
        Me.ToolTip1.SetToolTip(Me._Label1_1, "Ｆ１キーでヘルプ表示")
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(72, 36)
        Me._Label1_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(42, 18)
        Me._Label1_0.TabIndex = 6
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "学年"
        Me.ToolTip1.SetToolTip(Me._Label1_0, "Ｆ１キーでヘルプ表示")
        '
        'frmSetteiWZ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(414, 256)
        Me.Controls.Add(Me.FTeach)
        Me.Controls.Add(Me.FLesson)
        Me.Controls.Add(Me.FClass)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetteiWZ"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "簡単設定"
        Me.FTeach.ResumeLayout(False)
        Me.FTeach.PerformLayout()
        Me.FLesson.ResumeLayout(False)
        Me.FLesson.PerformLayout()
        Me.FClass.ResumeLayout(False)
        Me.FClass.PerformLayout()
        Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
