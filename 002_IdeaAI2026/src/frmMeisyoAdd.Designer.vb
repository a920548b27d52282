<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeisyoAdd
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
	Public WithEvents _ComMae_0 As System.Windows.Forms.Button
	Public WithEvents _OptClass_1 As System.Windows.Forms.RadioButton
	Public WithEvents _OptClass_2 As System.Windows.Forms.RadioButton
	Public WithEvents TextJikanFile As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents ComJikanFile As System.Windows.Forms.Button
	Public WithEvents TextCSVFile As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents ComCSVFile As System.Windows.Forms.Button
	Public WithEvents _ComTUGI_0 As System.Windows.Forms.Button
	Public WithEvents Meisyou As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMeisyoAdd))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._OptClass_1 = New System.Windows.Forms.RadioButton
		Me._OptClass_2 = New System.Windows.Forms.RadioButton
		Me.ComJikanFile = New System.Windows.Forms.Button
		Me.ComCSVFile = New System.Windows.Forms.Button
		Me._ComMae_0 = New System.Windows.Forms.Button
		Me.TextJikanFile = New IdeaAI2026.REMOVEcrlfTextBox
		Me.TextCSVFile = New IdeaAI2026.REMOVEcrlfTextBox
		Me._ComTUGI_0 = New System.Windows.Forms.Button
		Me.Meisyou = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me._OptClass_1.BackColor = System.Drawing.SystemColors.Control
		Me._OptClass_1.Checked = True
		Me._OptClass_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptClass_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptClass_1.Location = New System.Drawing.Point(9, 14)
		Me._OptClass_1.Name = "_OptClass_1"
		Me._OptClass_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptClass_1.Size = New System.Drawing.Size(197, 17)
		Me._OptClass_1.TabIndex = 6
		Me._OptClass_1.TabStop = True
		Me._OptClass_1.Tag = 1
		Me._OptClass_1.Text = "時間割ファイルから読み込む"
		Me.ToolTip1.SetToolTip(Me._OptClass_1, "ここをクリックしてから参照ボタンで時間割ファイルを指定")
		Me._OptClass_1.UseVisualStyleBackColor = False
		Me._OptClass_2.BackColor = System.Drawing.SystemColors.Control
		Me._OptClass_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptClass_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptClass_2.Location = New System.Drawing.Point(9, 54)
		Me._OptClass_2.Name = "_OptClass_2"
		Me._OptClass_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptClass_2.Size = New System.Drawing.Size(197, 17)
		Me._OptClass_2.TabIndex = 5
		Me._OptClass_2.TabStop = True
		Me._OptClass_2.Tag = 2
		Me._OptClass_2.Text = "テキストファイルから読み込む"
		Me.ToolTip1.SetToolTip(Me._OptClass_2, "ここをクリックしてから参照ボタンでテキストファイルを指定")
		Me._OptClass_2.UseVisualStyleBackColor = False
		Me.ComJikanFile.BackColor = System.Drawing.SystemColors.Control
		Me.ComJikanFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComJikanFile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ComJikanFile.Location = New System.Drawing.Point(365, 32)
		Me.ComJikanFile.Name = "ComJikanFile"
		Me.ComJikanFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComJikanFile.Size = New System.Drawing.Size(55, 20)
		Me.ComJikanFile.TabIndex = 3
		Me.ComJikanFile.Text = "参 照"
		Me.ToolTip1.SetToolTip(Me.ComJikanFile, "時間割ファイルを参照して指定します")
		Me.ComJikanFile.UseVisualStyleBackColor = False
		Me.ComCSVFile.BackColor = System.Drawing.SystemColors.Control
		Me.ComCSVFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComCSVFile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ComCSVFile.Location = New System.Drawing.Point(365, 72)
		Me.ComCSVFile.Name = "ComCSVFile"
		Me.ComCSVFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComCSVFile.Size = New System.Drawing.Size(55, 20)
		Me.ComCSVFile.TabIndex = 1
		Me.ComCSVFile.Text = "参 照"
		Me.ToolTip1.SetToolTip(Me.ComCSVFile, "テキストファイルを参照して指定します")
		Me.ComCSVFile.UseVisualStyleBackColor = False
		Me._ComMae_0.BackColor = System.Drawing.SystemColors.Control
		Me._ComMae_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._ComMae_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ComMae_0.Location = New System.Drawing.Point(285, 104)
		Me._ComMae_0.Name = "_ComMae_0"
		Me._ComMae_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ComMae_0.Size = New System.Drawing.Size(72, 25)
		Me._ComMae_0.TabIndex = 7
		Me._ComMae_0.Tag = 0
		Me._ComMae_0.Text = "ｷｬﾝｾﾙ"
		Me._ComMae_0.UseVisualStyleBackColor = False
		Me.TextJikanFile.AcceptsReturn = True
		Me.TextJikanFile.BackColor = System.Drawing.SystemColors.Window
		Me.TextJikanFile.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextJikanFile.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextJikanFile.Location = New System.Drawing.Point(45, 32)
		Me.TextJikanFile.MaxLength = 0
		Me.TextJikanFile.Name = "TextJikanFile"
		Me.TextJikanFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextJikanFile.Size = New System.Drawing.Size(303, 19)
		Me.TextJikanFile.TabIndex = 4
		Me.TextCSVFile.AcceptsReturn = True
		Me.TextCSVFile.BackColor = System.Drawing.SystemColors.Window
		Me.TextCSVFile.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextCSVFile.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextCSVFile.Location = New System.Drawing.Point(45, 72)
		Me.TextCSVFile.MaxLength = 0
		Me.TextCSVFile.Name = "TextCSVFile"
		Me.TextCSVFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextCSVFile.Size = New System.Drawing.Size(303, 19)
		Me.TextCSVFile.TabIndex = 2
		Me._ComTUGI_0.BackColor = System.Drawing.SystemColors.Control
		Me._ComTUGI_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._ComTUGI_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ComTUGI_0.Location = New System.Drawing.Point(365, 104)
		Me._ComTUGI_0.Name = "_ComTUGI_0"
		Me._ComTUGI_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ComTUGI_0.Size = New System.Drawing.Size(72, 25)
		Me._ComTUGI_0.TabIndex = 0
		Me._ComTUGI_0.Tag = 0
		Me._ComTUGI_0.Text = "O K"
		Me._ComTUGI_0.UseVisualStyleBackColor = False
		Me.Meisyou.BackColor = System.Drawing.Color.Transparent
		Me.Meisyou.Cursor = System.Windows.Forms.Cursors.Default
		Me.Meisyou.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Meisyou.Location = New System.Drawing.Point(9, 104)
		Me.Meisyou.Name = "Meisyou"
		Me.Meisyou.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Meisyou.Size = New System.Drawing.Size(72, 25)
		Me.Meisyou.TabIndex = 8
		Me.Meisyou.Text = "名称"
		Me.Meisyou.Visible = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(458, 140)
		Me.Controls.Add(_ComMae_0)
		Me.Controls.Add(_OptClass_1)
		Me.Controls.Add(_OptClass_2)
		Me.Controls.Add(TextJikanFile)
		Me.Controls.Add(ComJikanFile)
		Me.Controls.Add(TextCSVFile)
		Me.Controls.Add(ComCSVFile)
		Me.Controls.Add(_ComTUGI_0)
		Me.Controls.Add(Meisyou)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Name = "frmMeisyoAdd"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "ファイルからの名称取込"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
