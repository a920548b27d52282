<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetteiWZ1b
#Region "Windows フォーム デザイナで生成されたコード "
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
	Public WithEvents ChkTeach As System.Windows.Forms.CheckBox
	Public WithEvents ChkLesson As System.Windows.Forms.CheckBox
	Public WithEvents ChkRoom As System.Windows.Forms.CheckBox
	Public WithEvents ChkClass As System.Windows.Forms.CheckBox
	Public WithEvents _ComTUGI_2 As System.Windows.Forms.Button
	Public WithEvents _TextCSVFile_2 As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents _ComCSVFile_2 As System.Windows.Forms.Button
	Public WithEvents _ComCSVFile_1 As System.Windows.Forms.Button
	Public WithEvents _TextCSVFile_1 As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents _ComCSVFile_3 As System.Windows.Forms.Button
	Public WithEvents _TextCSVFile_3 As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents _ComCSVFile_0 As System.Windows.Forms.Button
	Public WithEvents _TextCSVFile_0 As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents _ComMae_0 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents FClass As System.Windows.Forms.GroupBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
    Public ComCSVFile() As System.Windows.Forms.Button
    Public ComMae() As System.Windows.Forms.Button
    Public ComTUGI() As System.Windows.Forms.Button
    Public TextCSVFile() As IdeaAI2026.REMOVEcrlfTextBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetteiWZ1b))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.FClass = New System.Windows.Forms.GroupBox
		Me.ChkTeach = New System.Windows.Forms.CheckBox
		Me.ChkLesson = New System.Windows.Forms.CheckBox
		Me.ChkRoom = New System.Windows.Forms.CheckBox
		Me.ChkClass = New System.Windows.Forms.CheckBox
		Me._ComTUGI_2 = New System.Windows.Forms.Button
		Me._TextCSVFile_2 = New IdeaAI2026.REMOVEcrlfTextBox
		Me._ComCSVFile_2 = New System.Windows.Forms.Button
		Me._ComCSVFile_1 = New System.Windows.Forms.Button
		Me._TextCSVFile_1 = New IdeaAI2026.REMOVEcrlfTextBox
		Me._ComCSVFile_3 = New System.Windows.Forms.Button
		Me._TextCSVFile_3 = New IdeaAI2026.REMOVEcrlfTextBox
		Me._ComCSVFile_0 = New System.Windows.Forms.Button
		Me._TextCSVFile_0 = New IdeaAI2026.REMOVEcrlfTextBox
		Me._ComMae_0 = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.FClass.SuspendLayout()
		Me.SuspendLayout()
		Me.FClass.BackColor = System.Drawing.SystemColors.Control
		Me.FClass.Controls.Add(Me.ChkTeach)
		Me.FClass.Controls.Add(Me.ChkLesson)
		Me.FClass.Controls.Add(Me.ChkRoom)
		Me.FClass.Controls.Add(Me.ChkClass)
		Me.FClass.Controls.Add(Me._ComTUGI_2)
		Me.FClass.Controls.Add(Me._TextCSVFile_2)
		Me.FClass.Controls.Add(Me._ComCSVFile_2)
		Me.FClass.Controls.Add(Me._ComCSVFile_1)
		Me.FClass.Controls.Add(Me._TextCSVFile_1)
		Me.FClass.Controls.Add(Me._ComCSVFile_3)
		Me.FClass.Controls.Add(Me._TextCSVFile_3)
		Me.FClass.Controls.Add(Me._ComCSVFile_0)
		Me.FClass.Controls.Add(Me._TextCSVFile_0)
		Me.FClass.Controls.Add(Me._ComMae_0)
		Me.FClass.Controls.Add(Me.Label1)
		Me.FClass.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FClass.Location = New System.Drawing.Point(0, 0)
		Me.FClass.Name = "FClass"
		Me.FClass.Padding = New System.Windows.Forms.Padding(0)
		Me.FClass.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FClass.Size = New System.Drawing.Size(401, 241)
		Me.FClass.TabIndex = 0
		Me.FClass.TabStop = False
		Me.FClass.Text = "時間割ファイルから名称を簡単設定"
		Me.ToolTip1.SetToolTip(Me.FClass, "Ｆ１キーでヘルプ表示")
		Me.ChkTeach.BackColor = System.Drawing.SystemColors.Control
		Me.ChkTeach.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkTeach.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkTeach.Location = New System.Drawing.Point(16, 160)
		Me.ChkTeach.Name = "ChkTeach"
		Me.ChkTeach.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkTeach.Size = New System.Drawing.Size(273, 16)
		Me.ChkTeach.TabIndex = 14
		Me.ChkTeach.Text = "時間割ファイルから先生データを読み込む"
		Me.ChkTeach.UseVisualStyleBackColor = False
		Me.ChkLesson.BackColor = System.Drawing.SystemColors.Control
		Me.ChkLesson.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkLesson.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkLesson.Location = New System.Drawing.Point(16, 115)
		Me.ChkLesson.Name = "ChkLesson"
		Me.ChkLesson.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkLesson.Size = New System.Drawing.Size(273, 16)
		Me.ChkLesson.TabIndex = 13
		Me.ChkLesson.Text = "時間割ファイルから科目データを読み込む"
		Me.ChkLesson.UseVisualStyleBackColor = False
		Me.ChkRoom.BackColor = System.Drawing.SystemColors.Control
		Me.ChkRoom.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkRoom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkRoom.Location = New System.Drawing.Point(16, 70)
		Me.ChkRoom.Name = "ChkRoom"
		Me.ChkRoom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkRoom.Size = New System.Drawing.Size(289, 16)
		Me.ChkRoom.TabIndex = 12
		Me.ChkRoom.Text = "時間割ファイルから教室データを読み込む"
		Me.ChkRoom.UseVisualStyleBackColor = False
		Me.ChkClass.BackColor = System.Drawing.SystemColors.Control
		Me.ChkClass.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkClass.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkClass.Location = New System.Drawing.Point(16, 24)
		Me.ChkClass.Name = "ChkClass"
		Me.ChkClass.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkClass.Size = New System.Drawing.Size(297, 16)
		Me.ChkClass.TabIndex = 11
		Me.ChkClass.Text = "時間割ファイルからクラスデータを読み込む"
		Me.ChkClass.UseVisualStyleBackColor = False
		Me._ComTUGI_2.BackColor = System.Drawing.SystemColors.Control
		Me._ComTUGI_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._ComTUGI_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._ComTUGI_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ComTUGI_2.Location = New System.Drawing.Point(326, 208)
		Me._ComTUGI_2.Name = "_ComTUGI_2"
		Me._ComTUGI_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ComTUGI_2.Size = New System.Drawing.Size(65, 25)
		Me._ComTUGI_2.TabIndex = 10
		Me._ComTUGI_2.Tag = 2
		Me._ComTUGI_2.Text = "完 了"
		Me.ToolTip1.SetToolTip(Me._ComTUGI_2, "簡単設定を終了します")
		Me._ComTUGI_2.UseVisualStyleBackColor = False
		Me._TextCSVFile_2.AcceptsReturn = True
		Me._TextCSVFile_2.BackColor = System.Drawing.SystemColors.Window
		Me._TextCSVFile_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TextCSVFile_2.Enabled = False
		Me._TextCSVFile_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TextCSVFile_2.Location = New System.Drawing.Point(32, 176)
		Me._TextCSVFile_2.MaxLength = 0
		Me._TextCSVFile_2.Name = "_TextCSVFile_2"
		Me._TextCSVFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TextCSVFile_2.Size = New System.Drawing.Size(273, 19)
		Me._TextCSVFile_2.TabIndex = 9
		Me._TextCSVFile_2.Tag = 2
		Me._ComCSVFile_2.BackColor = System.Drawing.SystemColors.Control
		Me._ComCSVFile_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._ComCSVFile_2.Enabled = False
		Me._ComCSVFile_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._ComCSVFile_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ComCSVFile_2.Location = New System.Drawing.Point(320, 176)
		Me._ComCSVFile_2.Name = "_ComCSVFile_2"
		Me._ComCSVFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ComCSVFile_2.Size = New System.Drawing.Size(49, 20)
		Me._ComCSVFile_2.TabIndex = 8
		Me._ComCSVFile_2.Tag = 2
		Me._ComCSVFile_2.Text = "参 照"
		Me.ToolTip1.SetToolTip(Me._ComCSVFile_2, "テキストファイルを参照して指定します")
		Me._ComCSVFile_2.UseVisualStyleBackColor = False
		Me._ComCSVFile_1.BackColor = System.Drawing.SystemColors.Control
		Me._ComCSVFile_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._ComCSVFile_1.Enabled = False
		Me._ComCSVFile_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._ComCSVFile_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ComCSVFile_1.Location = New System.Drawing.Point(320, 131)
		Me._ComCSVFile_1.Name = "_ComCSVFile_1"
		Me._ComCSVFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ComCSVFile_1.Size = New System.Drawing.Size(49, 20)
		Me._ComCSVFile_1.TabIndex = 7
		Me._ComCSVFile_1.Tag = 1
		Me._ComCSVFile_1.Text = "参 照"
		Me.ToolTip1.SetToolTip(Me._ComCSVFile_1, "テキストファイルを参照して指定します")
		Me._ComCSVFile_1.UseVisualStyleBackColor = False
		Me._TextCSVFile_1.AcceptsReturn = True
		Me._TextCSVFile_1.BackColor = System.Drawing.SystemColors.Window
		Me._TextCSVFile_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TextCSVFile_1.Enabled = False
		Me._TextCSVFile_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TextCSVFile_1.Location = New System.Drawing.Point(32, 131)
		Me._TextCSVFile_1.MaxLength = 0
		Me._TextCSVFile_1.Name = "_TextCSVFile_1"
		Me._TextCSVFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TextCSVFile_1.Size = New System.Drawing.Size(273, 19)
		Me._TextCSVFile_1.TabIndex = 6
		Me._TextCSVFile_1.Tag = 1
		Me._ComCSVFile_3.BackColor = System.Drawing.SystemColors.Control
		Me._ComCSVFile_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._ComCSVFile_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._ComCSVFile_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ComCSVFile_3.Location = New System.Drawing.Point(320, 86)
		Me._ComCSVFile_3.Name = "_ComCSVFile_3"
		Me._ComCSVFile_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ComCSVFile_3.Size = New System.Drawing.Size(49, 20)
		Me._ComCSVFile_3.TabIndex = 5
		Me._ComCSVFile_3.Tag = 3
		Me._ComCSVFile_3.Text = "参 照"
		Me.ToolTip1.SetToolTip(Me._ComCSVFile_3, "テキストファイルを参照して指定します")
		Me._ComCSVFile_3.UseVisualStyleBackColor = False
		Me._TextCSVFile_3.AcceptsReturn = True
		Me._TextCSVFile_3.BackColor = System.Drawing.SystemColors.Window
		Me._TextCSVFile_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TextCSVFile_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._TextCSVFile_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TextCSVFile_3.Location = New System.Drawing.Point(32, 86)
		Me._TextCSVFile_3.MaxLength = 0
		Me._TextCSVFile_3.Name = "_TextCSVFile_3"
		Me._TextCSVFile_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TextCSVFile_3.Size = New System.Drawing.Size(273, 19)
		Me._TextCSVFile_3.TabIndex = 4
		Me._TextCSVFile_3.Tag = 3
		Me._ComCSVFile_0.BackColor = System.Drawing.SystemColors.Control
		Me._ComCSVFile_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._ComCSVFile_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._ComCSVFile_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ComCSVFile_0.Location = New System.Drawing.Point(320, 40)
		Me._ComCSVFile_0.Name = "_ComCSVFile_0"
		Me._ComCSVFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ComCSVFile_0.Size = New System.Drawing.Size(49, 20)
		Me._ComCSVFile_0.TabIndex = 2
		Me._ComCSVFile_0.Tag = 0
		Me._ComCSVFile_0.Text = "参 照"
		Me.ToolTip1.SetToolTip(Me._ComCSVFile_0, "テキストファイルを参照して指定します")
		Me._ComCSVFile_0.UseVisualStyleBackColor = False
		Me._TextCSVFile_0.AcceptsReturn = True
		Me._TextCSVFile_0.BackColor = System.Drawing.SystemColors.Window
		Me._TextCSVFile_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TextCSVFile_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._TextCSVFile_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TextCSVFile_0.Location = New System.Drawing.Point(32, 40)
		Me._TextCSVFile_0.MaxLength = 0
		Me._TextCSVFile_0.Name = "_TextCSVFile_0"
		Me._TextCSVFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TextCSVFile_0.Size = New System.Drawing.Size(273, 19)
		Me._TextCSVFile_0.TabIndex = 1
		Me._TextCSVFile_0.Tag = 0
		Me._ComMae_0.BackColor = System.Drawing.SystemColors.Control
		Me._ComMae_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._ComMae_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._ComMae_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ComMae_0.Location = New System.Drawing.Point(256, 208)
		Me._ComMae_0.Name = "_ComMae_0"
		Me._ComMae_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ComMae_0.Size = New System.Drawing.Size(65, 25)
		Me._ComMae_0.TabIndex = 3
		Me._ComMae_0.Tag = 0
		Me._ComMae_0.Text = "ｷｬﾝｾﾙ"
		Me._ComMae_0.UseVisualStyleBackColor = False
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(30, 207)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(217, 27)
		Me.Label1.TabIndex = 15
		Me.Label1.Text = "※保存してある時間割ファイルを指定して名称などを読み込みます。"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoSize = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(517, 332)
		Me.Controls.Add(Me.FClass)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSetteiWZ1b"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "時間割ファイルからの簡単設定"
		Me.FClass.ResumeLayout(False)
		Me.FClass.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
