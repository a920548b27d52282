<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TeacherPrintForm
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
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _comSenPrn1_4 As System.Windows.Forms.Button
	Public WithEvents _comSen_3 As System.Windows.Forms.Button
	Public WithEvents _comSen_2 As System.Windows.Forms.Button
	Public WithEvents _comSen_1 As System.Windows.Forms.Button
	Public WithEvents _comSen_0 As System.Windows.Forms.Button
    Public WithEvents _chkSen_0 As System.Windows.Forms.CheckBox
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'REMARK: IDE でこのプロシージャを変更でき邸。ｺｰﾄﾞ ｴﾃﾞｨﾀを使用して変更してください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TeacherPrintForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._comSenPrn1_4 = New System.Windows.Forms.Button()
        Me._comSen_3 = New System.Windows.Forms.Button()
        Me._comSen_2 = New System.Windows.Forms.Button()
        Me._comSen_1 = New System.Windows.Forms.Button()
        Me._comSen_0 = New System.Windows.Forms.Button()
        Me._chkSen_0 = New System.Windows.Forms.CheckBox()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.RadioB_Hunsuu = New System.Windows.Forms.RadioButton()
        Me.RadioB_Jisuu = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'comSenPrn1
        '
        Me._comSenPrn1_4.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_4.Location = New System.Drawing.Point(440, 2)
        Me._comSenPrn1_4.Name = "_comSenPrn1_4"
        Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_4.Size = New System.Drawing.Size(89, 20)
        Me._comSenPrn1_4.TabIndex = 6
        Me._comSenPrn1_4.Tag = 4
        Me._comSenPrn1_4.Text = "表示頁切替"
        Me._comSenPrn1_4.UseVisualStyleBackColor = False
        Me._comSenPrn1_4.Visible = False
        '
        'comSen
        '
        Me._comSen_3.BackColor = System.Drawing.SystemColors.Control
        Me._comSen_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSen_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSen_3.Location = New System.Drawing.Point(284, 2)
        Me._comSen_3.Name = "_comSen_3"
        Me._comSen_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSen_3.Size = New System.Drawing.Size(65, 20)
        Me._comSen_3.TabIndex = 5
        Me._comSen_3.Tag = 3
        Me._comSen_3.Text = "全解除"
        Me._comSen_3.UseVisualStyleBackColor = False
        '
        'comSen
        '
        Me._comSen_2.BackColor = System.Drawing.SystemColors.Control
        Me._comSen_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSen_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSen_2.Location = New System.Drawing.Point(216, 2)
        Me._comSen_2.Name = "_comSen_2"
        Me._comSen_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSen_2.Size = New System.Drawing.Size(65, 20)
        Me._comSen_2.TabIndex = 4
        Me._comSen_2.Tag = 2
        Me._comSen_2.Text = "全選択"
        Me._comSen_2.UseVisualStyleBackColor = False
        '
        'comSen
        '
        Me._comSen_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSen_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSen_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSen_1.Location = New System.Drawing.Point(352, 2)
        Me._comSen_1.Name = "_comSen_1"
        Me._comSen_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSen_1.Size = New System.Drawing.Size(65, 20)
        Me._comSen_1.TabIndex = 2
        Me._comSen_1.Tag = 1
        Me._comSen_1.Text = "ｷｬﾝｾﾙ"
        Me._comSen_1.UseVisualStyleBackColor = False
        '
        'comSen
        '
        Me._comSen_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSen_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSen_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSen_0.Location = New System.Drawing.Point(149, 2)
        Me._comSen_0.Name = "_comSen_0"
        Me._comSen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSen_0.Size = New System.Drawing.Size(65, 20)
        Me._comSen_0.TabIndex = 1
        Me._comSen_0.Tag = 0
        Me._comSen_0.Text = "印刷"
        Me._comSen_0.UseVisualStyleBackColor = False
        '
        'chkSen
        '
        Me._chkSen_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkSen_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSen_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSen_0.Location = New System.Drawing.Point(0, 202)
        Me._chkSen_0.Name = "_chkSen_0"
        Me._chkSen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSen_0.Size = New System.Drawing.Size(87, 15)
        Me._chkSen_0.TabIndex = 0
        Me._chkSen_0.Tag = 0
        Me._chkSen_0.UseVisualStyleBackColor = False
        Me._chkSen_0.Visible = False
        '
        'Label1
        '
        Me._Label1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(4, 1)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(142, 25)
        Me._Label1_0.TabIndex = 3
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "印刷する先生のチェックボックスをオンにしてください。"
        '
        'RadioB_Hunsuu
        '
        Me.RadioB_Hunsuu.AutoSize = True
        Me.RadioB_Hunsuu.Location = New System.Drawing.Point(322, 22)
        Me.RadioB_Hunsuu.Name = "RadioB_Hunsuu"
        Me.RadioB_Hunsuu.Size = New System.Drawing.Size(71, 16)
        Me.RadioB_Hunsuu.TabIndex = 17
        Me.RadioB_Hunsuu.TabStop = True
        Me.RadioB_Hunsuu.Text = "時間印刷"
        Me.RadioB_Hunsuu.UseVisualStyleBackColor = True
        '
        'RadioB_Jisuu
        '
        Me.RadioB_Jisuu.AutoSize = True
        Me.RadioB_Jisuu.Location = New System.Drawing.Point(242, 22)
        Me.RadioB_Jisuu.Name = "RadioB_Jisuu"
        Me.RadioB_Jisuu.Size = New System.Drawing.Size(71, 16)
        Me.RadioB_Jisuu.TabIndex = 16
        Me.RadioB_Jisuu.TabStop = True
        Me.RadioB_Jisuu.Text = "実績印刷"
        Me.RadioB_Jisuu.UseVisualStyleBackColor = True
        '
        'TeacherPrintForm
        '
        Me.AcceptButton = Me._comSen_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(570, 221)
        Me.Controls.Add(Me.RadioB_Hunsuu)
        Me.Controls.Add(Me.RadioB_Jisuu)
        Me.Controls.Add(Me._comSenPrn1_4)
        Me.Controls.Add(Me._comSen_3)
        Me.Controls.Add(Me._comSen_2)
        Me.Controls.Add(Me._comSen_1)
        Me.Controls.Add(Me._comSen_0)
        Me.Controls.Add(Me._chkSen_0)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(72, 164)
        Me.Name = "TeacherPrintForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "先生授業実績"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioB_Hunsuu As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_Jisuu As System.Windows.Forms.RadioButton
End Class
