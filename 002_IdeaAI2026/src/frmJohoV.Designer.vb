Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmJohoV
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Windows フォーム デザイナを使用するため、この呼び出しが必要です。
		InitializeComponent()
        Me.MdiParent = mdi2020.Instance
        mdi2020.Instance.Show()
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
	Public WithEvents _Picture4_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture3_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture1_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Command3_3 As System.Windows.Forms.Button
    Public WithEvents _Command3_2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。 
    'コード エディタを使って変更しないでください。
    Public Command3() As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJohoV))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Picture4_0 = New System.Windows.Forms.PictureBox
        Me._Picture3_0 = New System.Windows.Forms.PictureBox
        Me._Picture2_0 = New System.Windows.Forms.PictureBox
        Me._Picture1_0 = New System.Windows.Forms.PictureBox
        Me._Command3_3 = New System.Windows.Forms.Button
        Me._Command3_2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Command2 = New System.Windows.Forms.Button
        CType(Me._Picture4_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture3_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Picture4_0
        '
        Me._Picture4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture4_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture4_0.Location = New System.Drawing.Point(108, 180)
        Me._Picture4_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Picture4_0.Name = "_Picture4_0"
        Me._Picture4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture4_0.Size = New System.Drawing.Size(96, 120)
        Me._Picture4_0.TabIndex = 7
        Me._Picture4_0.TabStop = False
        Me._Picture4_0.Tag = 0
        Me.ToolTip1.SetToolTip(Me._Picture4_0, "ダブルクリックで詳細表示")
        Me._Picture4_0.Visible = False
        '
        '_Picture3_0
        '
        Me._Picture3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture3_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture3_0.Location = New System.Drawing.Point(0, 300)
        Me._Picture3_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Picture3_0.Name = "_Picture3_0"
        Me._Picture3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_0.Size = New System.Drawing.Size(96, 120)
        Me._Picture3_0.TabIndex = 5
        Me._Picture3_0.TabStop = False
        Me._Picture3_0.Tag = 0
        Me.ToolTip1.SetToolTip(Me._Picture3_0, "ダブルクリックで詳細表示")
        Me._Picture3_0.Visible = False
        '
        '_Picture2_0
        '
        Me._Picture2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture2_0.Location = New System.Drawing.Point(0, 180)
        Me._Picture2_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Picture2_0.Name = "_Picture2_0"
        Me._Picture2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_0.Size = New System.Drawing.Size(96, 120)
        Me._Picture2_0.TabIndex = 4
        Me._Picture2_0.TabStop = False
        Me._Picture2_0.Tag = 0
        Me.ToolTip1.SetToolTip(Me._Picture2_0, "ダブルクリックで詳細表示")
        Me._Picture2_0.Visible = False
        '
        '_Picture1_0
        '
        Me._Picture1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_0.Location = New System.Drawing.Point(0, 48)
        Me._Picture1_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Picture1_0.Name = "_Picture1_0"
        Me._Picture1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_0.Size = New System.Drawing.Size(96, 120)
        Me._Picture1_0.TabIndex = 3
        Me._Picture1_0.TabStop = False
        Me._Picture1_0.Tag = 0
        Me.ToolTip1.SetToolTip(Me._Picture1_0, "ダブルクリックで詳細表示")
        Me._Picture1_0.Visible = False
        '
        '_Command3_3
        '
        Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_3.Location = New System.Drawing.Point(170, 12)
        Me._Command3_3.Margin = New System.Windows.Forms.Padding(4)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_3.Size = New System.Drawing.Size(57, 30)
        Me._Command3_3.TabIndex = 2
        Me._Command3_3.Tag = 3
        Me._Command3_3.Text = "縮小"
        Me._Command3_3.UseVisualStyleBackColor = False
        '
        '_Command3_2
        '
        Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_2.Location = New System.Drawing.Point(110, 12)
        Me._Command3_2.Margin = New System.Windows.Forms.Padding(4)
        Me._Command3_2.Name = "_Command3_2"
        Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_2.Size = New System.Drawing.Size(57, 30)
        Me._Command3_2.TabIndex = 1
        Me._Command3_2.Tag = 2
        Me._Command3_2.Text = "拡大"
        Me._Command3_2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(6, 12)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(98, 30)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(351, 9)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(258, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "ダブルクリックで詳細表示が開きます"
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(235, 12)
        Me.Command2.Margin = New System.Windows.Forms.Padding(4)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(108, 30)
        Me.Command2.TabIndex = 8
        Me.Command2.Text = "一覧表示へ"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'frmJohoV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(630, 471)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me._Picture4_0)
        Me.Controls.Add(Me._Picture3_0)
        Me.Controls.Add(Me._Picture2_0)
        Me.Controls.Add(Me._Picture1_0)
        Me.Controls.Add(Me._Command3_3)
        Me.Controls.Add(Me._Command3_2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmJohoV"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "関連情報のグラフィック表示"
        CType(Me._Picture4_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture3_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Command2 As System.Windows.Forms.Button
#End Region
End Class
