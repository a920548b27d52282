<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fmdcPrnFrm2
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
	Public WithEvents _comSenPrn1_4 As System.Windows.Forms.Button
	Public WithEvents _comSen_3 As System.Windows.Forms.Button
	Public WithEvents _comSen_2 As System.Windows.Forms.Button
	Public WithEvents _comSen_1 As System.Windows.Forms.Button
	Public WithEvents _comSen_0 As System.Windows.Forms.Button
	Public WithEvents _chkSen_0 As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmdcPrnFrm2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._comSenPrn1_4 = New System.Windows.Forms.Button()
        Me._comSen_3 = New System.Windows.Forms.Button()
        Me._comSen_2 = New System.Windows.Forms.Button()
        Me._comSen_1 = New System.Windows.Forms.Button()
        Me._comSen_0 = New System.Windows.Forms.Button()
        Me._chkSen_0 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioB_Hunsuu = New System.Windows.Forms.RadioButton()
        Me.RadioB_Jisuu = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        '_comSenPrn1_4
        '
        Me._comSenPrn1_4.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_4.Location = New System.Drawing.Point(456, 2)
        Me._comSenPrn1_4.Name = "_comSenPrn1_4"
        Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_4.Size = New System.Drawing.Size(89, 20)
        Me._comSenPrn1_4.TabIndex = 6
        Me._comSenPrn1_4.Tag = 4
        Me._comSenPrn1_4.Text = "表示頁切替"
        Me._comSenPrn1_4.UseVisualStyleBackColor = False
        Me._comSenPrn1_4.Visible = False
        '
        '_comSen_3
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
        '_comSen_2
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
        '_comSen_1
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
        '_comSen_0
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
        '_chkSen_0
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
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(4, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(142, 25)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "集計する教室のチェックボックスをオンにしてください。"
        '
        'RadioB_Hunsuu
        '
        Me.RadioB_Hunsuu.AutoSize = True
        Me.RadioB_Hunsuu.Location = New System.Drawing.Point(341, 23)
        Me.RadioB_Hunsuu.Name = "RadioB_Hunsuu"
        Me.RadioB_Hunsuu.Size = New System.Drawing.Size(71, 16)
        Me.RadioB_Hunsuu.TabIndex = 15
        Me.RadioB_Hunsuu.TabStop = True
        Me.RadioB_Hunsuu.Text = "時間印刷"
        Me.RadioB_Hunsuu.UseVisualStyleBackColor = True
        '
        'RadioB_Jisuu
        '
        Me.RadioB_Jisuu.AutoSize = True
        Me.RadioB_Jisuu.Location = New System.Drawing.Point(261, 23)
        Me.RadioB_Jisuu.Name = "RadioB_Jisuu"
        Me.RadioB_Jisuu.Size = New System.Drawing.Size(71, 16)
        Me.RadioB_Jisuu.TabIndex = 14
        Me.RadioB_Jisuu.TabStop = True
        Me.RadioB_Jisuu.Text = "実績印刷"
        Me.RadioB_Jisuu.UseVisualStyleBackColor = True
        '
        'fmdcPrnFrm2
        '
        Me.AcceptButton = Me._comSen_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(573, 221)
        Me.Controls.Add(Me.RadioB_Hunsuu)
        Me.Controls.Add(Me.RadioB_Jisuu)
        Me.Controls.Add(Me._comSenPrn1_4)
        Me.Controls.Add(Me._comSen_3)
        Me.Controls.Add(Me._comSen_2)
        Me.Controls.Add(Me._comSen_1)
        Me.Controls.Add(Me._comSen_0)
        Me.Controls.Add(Me._chkSen_0)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(49, 112)
        Me.Name = "fmdcPrnFrm2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "教室授業実績"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Friend WithEvents RadioB_Hunsuu As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_Jisuu As System.Windows.Forms.RadioButton
End Class
