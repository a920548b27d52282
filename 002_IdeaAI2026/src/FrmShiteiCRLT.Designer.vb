<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmShiteiCRLT
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナーで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmShiteiCRLT))
		Me._comSenPrn2_1 = New System.Windows.Forms.Button()
		Me.ButtonNext = New System.Windows.Forms.Button()
		Me._comSenPrn2_3 = New System.Windows.Forms.Button()
		Me._comSenPrn2_4 = New System.Windows.Forms.Button()
		Me._chkSenPrn2_0 = New System.Windows.Forms.CheckBox()
		Me.ButtonBefore = New System.Windows.Forms.Button()
		Me.ButtonApply = New System.Windows.Forms.Button()
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.LabelDescription = New System.Windows.Forms.Label()
		Me.PanelCheckboxAR = New System.Windows.Forms.Panel()
		Me.Combo1 = New System.Windows.Forms.ComboBox()
		Me.Combo2 = New System.Windows.Forms.ComboBox()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.PanelCheckboxAR.SuspendLayout()
		Me.SuspendLayout()
		'
		'_comSenPrn2_1
		'
		Me._comSenPrn2_1.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn2_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me._comSenPrn2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn2_1.Location = New System.Drawing.Point(221, 30)
		Me._comSenPrn2_1.Name = "_comSenPrn2_1"
		Me._comSenPrn2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn2_1.Size = New System.Drawing.Size(63, 20)
		Me._comSenPrn2_1.TabIndex = 13
		Me._comSenPrn2_1.Tag = CType(1, Object)
		Me._comSenPrn2_1.Text = "ｷｬﾝｾﾙ"
		Me._comSenPrn2_1.UseVisualStyleBackColor = False
		'
		'ButtonNext
		'
		Me.ButtonNext.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonNext.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.ButtonNext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonNext.Location = New System.Drawing.Point(78, 30)
		Me.ButtonNext.Name = "ButtonNext"
		Me.ButtonNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonNext.Size = New System.Drawing.Size(63, 20)
		Me.ButtonNext.TabIndex = 12
		Me.ButtonNext.Tag = CType(0, Object)
		Me.ButtonNext.Text = "次へ"
		Me.ButtonNext.UseVisualStyleBackColor = False
		'
		'_comSenPrn2_3
		'
		Me._comSenPrn2_3.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn2_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn2_3.Location = New System.Drawing.Point(288, 30)
		Me._comSenPrn2_3.Name = "_comSenPrn2_3"
		Me._comSenPrn2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn2_3.Size = New System.Drawing.Size(55, 20)
		Me._comSenPrn2_3.TabIndex = 10
		Me._comSenPrn2_3.Tag = CType(3, Object)
		Me._comSenPrn2_3.Text = "全解除"
		Me._comSenPrn2_3.UseVisualStyleBackColor = False
		'
		'_comSenPrn2_4
		'
		Me._comSenPrn2_4.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn2_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn2_4.Enabled = False
		Me._comSenPrn2_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn2_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn2_4.Location = New System.Drawing.Point(442, 30)
		Me._comSenPrn2_4.Name = "_comSenPrn2_4"
		Me._comSenPrn2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn2_4.Size = New System.Drawing.Size(99, 20)
		Me._comSenPrn2_4.TabIndex = 9
		Me._comSenPrn2_4.Tag = CType(4, Object)
		Me._comSenPrn2_4.Text = "表示頁切替"
		Me._comSenPrn2_4.UseVisualStyleBackColor = False
		Me._comSenPrn2_4.Visible = False
		'
		'_chkSenPrn2_0
		'
		Me._chkSenPrn2_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSenPrn2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSenPrn2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSenPrn2_0.Location = New System.Drawing.Point(17, 23)
		Me._chkSenPrn2_0.Name = "_chkSenPrn2_0"
		Me._chkSenPrn2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSenPrn2_0.Size = New System.Drawing.Size(114, 15)
		Me._chkSenPrn2_0.TabIndex = 14
		Me._chkSenPrn2_0.UseVisualStyleBackColor = False
		Me._chkSenPrn2_0.Visible = False
		'
		'ButtonBefore
		'
		Me.ButtonBefore.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonBefore.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonBefore.Enabled = False
		Me.ButtonBefore.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.ButtonBefore.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonBefore.Location = New System.Drawing.Point(9, 30)
		Me.ButtonBefore.Name = "ButtonBefore"
		Me.ButtonBefore.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonBefore.Size = New System.Drawing.Size(63, 20)
		Me.ButtonBefore.TabIndex = 15
		Me.ButtonBefore.Tag = CType(0, Object)
		Me.ButtonBefore.Text = "前へ"
		Me.ButtonBefore.UseVisualStyleBackColor = False
		'
		'ButtonApply
		'
		Me.ButtonApply.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonApply.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonApply.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.ButtonApply.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonApply.Location = New System.Drawing.Point(155, 30)
		Me.ButtonApply.Name = "ButtonApply"
		Me.ButtonApply.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonApply.Size = New System.Drawing.Size(63, 20)
		Me.ButtonApply.TabIndex = 16
		Me.ButtonApply.Tag = CType(0, Object)
		Me.ButtonApply.Text = "適用"
		Me.ButtonApply.UseVisualStyleBackColor = False
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 1
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.PanelCheckboxAR, 0, 1)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(800, 450)
		Me.TableLayoutPanel1.TabIndex = 17
		'
		'Panel1
		'
		Me.Panel1.AutoSize = True
		Me.Panel1.Controls.Add(Me.Combo1)
		Me.Panel1.Controls.Add(Me.Combo2)
		Me.Panel1.Controls.Add(Me.LabelDescription)
		Me.Panel1.Controls.Add(Me.ButtonNext)
		Me.Panel1.Controls.Add(Me.ButtonApply)
		Me.Panel1.Controls.Add(Me._comSenPrn2_4)
		Me.Panel1.Controls.Add(Me.ButtonBefore)
		Me.Panel1.Controls.Add(Me._comSenPrn2_3)
		Me.Panel1.Controls.Add(Me._comSenPrn2_1)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(3, 3)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(794, 53)
		Me.Panel1.TabIndex = 0
		'
		'LabelDescription
		'
		Me.LabelDescription.AutoSize = True
		Me.LabelDescription.Location = New System.Drawing.Point(23, 11)
		Me.LabelDescription.Name = "LabelDescription"
		Me.LabelDescription.Size = New System.Drawing.Size(64, 12)
		Me.LabelDescription.TabIndex = 17
		Me.LabelDescription.Text = "クラスの選択"
		'
		'PanelCheckboxAR
		'
		Me.PanelCheckboxAR.Controls.Add(Me._chkSenPrn2_0)
		Me.PanelCheckboxAR.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelCheckboxAR.Location = New System.Drawing.Point(3, 62)
		Me.PanelCheckboxAR.Name = "PanelCheckboxAR"
		Me.PanelCheckboxAR.Size = New System.Drawing.Size(794, 385)
		Me.PanelCheckboxAR.TabIndex = 1
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.SystemColors.Window
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Location = New System.Drawing.Point(346, 29)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo1.Size = New System.Drawing.Size(84, 20)
		Me.Combo1.TabIndex = 19
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Location = New System.Drawing.Point(346, 8)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(84, 20)
		Me.Combo2.TabIndex = 18
		'
		'FrmShiteiCRLT
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me._comSenPrn2_1
		Me.ClientSize = New System.Drawing.Size(800, 450)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "FrmShiteiCRLT"
		Me.Text = "指定情報・関連情報一覧の表示内容"
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.PanelCheckboxAR.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents _comSenPrn2_1 As System.Windows.Forms.Button
	Public WithEvents ButtonNext As System.Windows.Forms.Button
	Public WithEvents _comSenPrn2_3 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn2_4 As System.Windows.Forms.Button
	Public WithEvents _chkSenPrn2_0 As System.Windows.Forms.CheckBox
	Public WithEvents ButtonBefore As System.Windows.Forms.Button
	Public WithEvents ButtonApply As System.Windows.Forms.Button
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents PanelCheckboxAR As System.Windows.Forms.Panel
	Friend WithEvents LabelDescription As System.Windows.Forms.Label
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
#End Region
End Class
