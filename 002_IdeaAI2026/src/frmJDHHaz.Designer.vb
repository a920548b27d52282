<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJDHHaz
	Inherits System.Windows.Forms.Form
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
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents _Label3_2 As System.Windows.Forms.Label
    Public WithEvents _Label3_1 As System.Windows.Forms.Label
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
    Public WithEvents Picture5 As System.Windows.Forms.Panel
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJDHHaz))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Picture5 = New System.Windows.Forms.Panel
        Me.PicJ = New System.Windows.Forms.PictureBox
        Me.ChkMask = New System.Windows.Forms.CheckBox
        Me.PicY = New System.Windows.Forms.PictureBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me._Label3_2 = New System.Windows.Forms.Label
        Me._Label3_1 = New System.Windows.Forms.Label
        Me._Label3_0 = New System.Windows.Forms.Label
        Me.Picture5.SuspendLayout()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture5
        '
        Me.Picture5.BackColor = System.Drawing.SystemColors.Control
        Me.Picture5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture5.Controls.Add(Me.PicJ)
        Me.Picture5.Controls.Add(Me.ChkMask)
        Me.Picture5.Controls.Add(Me.PicY)
        Me.Picture5.Controls.Add(Me.Command1)
        Me.Picture5.Controls.Add(Me.Command4)
        Me.Picture5.Controls.Add(Me.Picture1)
        Me.Picture5.Controls.Add(Me._Label3_2)
        Me.Picture5.Controls.Add(Me._Label3_1)
        Me.Picture5.Controls.Add(Me._Label3_0)
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture5.Location = New System.Drawing.Point(0, 0)
        Me.Picture5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(476, 526)
        Me.Picture5.TabIndex = 0
        Me.Picture5.TabStop = True
        '
        'PicJ
        '
        Me.PicJ.BackColor = System.Drawing.SystemColors.Control
        Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicJ.Location = New System.Drawing.Point(8, 144)
        Me.PicJ.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PicJ.Name = "PicJ"
        Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicJ.Size = New System.Drawing.Size(32, 290)
        Me.PicJ.TabIndex = 53
        Me.PicJ.TabStop = False
        '
        'ChkMask
        '
        Me.ChkMask.AutoSize = True
        Me.ChkMask.Location = New System.Drawing.Point(34, 80)
        Me.ChkMask.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkMask.Name = "ChkMask"
        Me.ChkMask.Size = New System.Drawing.Size(245, 22)
        Me.ChkMask.TabIndex = 7
        Me.ChkMask.Text = "マスクによる保護を有効にする"
        Me.ChkMask.UseVisualStyleBackColor = True
        '
        'PicY
        '
        Me.PicY.BackColor = System.Drawing.SystemColors.Control
        Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicY.Location = New System.Drawing.Point(50, 112)
        Me.PicY.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PicY.Name = "PicY"
        Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicY.Size = New System.Drawing.Size(400, 26)
        Me.PicY.TabIndex = 52
        Me.PicY.TabStop = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(252, 12)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(134, 38)
        Me.Command1.TabIndex = 4
        Me.Command1.Text = "キャンセル"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(24, 12)
        Me.Command4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(206, 38)
        Me.Command4.TabIndex = 2
        Me.Command4.Text = "指定の授業を駒はずし"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(46, 142)
        Me.Picture1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(408, 288)
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = False
        '
        '_Label3_2
        '
        Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_2.Location = New System.Drawing.Point(28, 496)
        Me._Label3_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(410, 30)
        Me._Label3_2.TabIndex = 6
        Me._Label3_2.Tag = 2
        Me._Label3_2.Text = "指定された時間を含む連続授業は駒はずしします"
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(28, 444)
        Me._Label3_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(410, 26)
        Me._Label3_1.TabIndex = 5
        Me._Label3_1.Tag = 1
        Me._Label3_1.Text = "授業を駒はずしする時間をクリックして指定して下さい。"
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(28, 470)
        Me._Label3_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(410, 30)
        Me._Label3_0.TabIndex = 3
        Me._Label3_0.Tag = 0
        Me._Label3_0.Text = "指定された時間の授業は確定授業も駒はずしします"
        '
        'frmJDHHaz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(476, 526)
        Me.Controls.Add(Me.Picture5)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmJDHHaz"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "指定の時限・曜日の授業を駒はずし"
        Me.Picture5.ResumeLayout(False)
        Me.Picture5.PerformLayout()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ChkMask As System.Windows.Forms.CheckBox
    Public WithEvents PicJ As System.Windows.Forms.PictureBox
    Public WithEvents PicY As System.Windows.Forms.PictureBox
#End Region
End Class
