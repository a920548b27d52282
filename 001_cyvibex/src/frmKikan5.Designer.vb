<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmKikan5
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
    Public WithEvents _hinichi_1 As System.Windows.Forms.ComboBox
    Public WithEvents _hinichi_0 As System.Windows.Forms.ComboBox
	Public WithEvents _ComOkCancel_0 As System.Windows.Forms.Button
	Public WithEvents _ComOkCancel_1 As System.Windows.Forms.Button
	Public WithEvents _ComOkCancel_2 As System.Windows.Forms.Button
	Public WithEvents _cmbNenGetu_1 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbNenGetu_0 As System.Windows.Forms.ComboBox
	Public WithEvents _Label3_1 As System.Windows.Forms.Label
	Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKikan5))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._hinichi_1 = New System.Windows.Forms.ComboBox
        Me._hinichi_0 = New System.Windows.Forms.ComboBox
        Me._ComOkCancel_0 = New System.Windows.Forms.Button
        Me._ComOkCancel_1 = New System.Windows.Forms.Button
        Me._ComOkCancel_2 = New System.Windows.Forms.Button
        Me._cmbNenGetu_1 = New System.Windows.Forms.ComboBox
        Me._cmbNenGetu_0 = New System.Windows.Forms.ComboBox
        Me._Label3_1 = New System.Windows.Forms.Label
        Me._Label3_0 = New System.Windows.Forms.Label
        Me._Label2_1 = New System.Windows.Forms.Label
        Me._Label2_0 = New System.Windows.Forms.Label
        Me.CheckB_ClassShitei = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioBEnterType2 = New System.Windows.Forms.RadioButton()
        Me.RadioBEnterType0 = New System.Windows.Forms.RadioButton()
        Me.RadioBEnterType1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_hinichi_1
        '
        Me._hinichi_1.BackColor = System.Drawing.SystemColors.Window
        Me._hinichi_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._hinichi_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hinichi_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._hinichi_1.Location = New System.Drawing.Point(161, 56)
        Me._hinichi_1.Name = "_hinichi_1"
        Me._hinichi_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._hinichi_1.Size = New System.Drawing.Size(89, 20)
        Me._hinichi_1.TabIndex = 10
        Me._hinichi_1.Tag = 1
        '
        '_hinichi_0
        '
        Me._hinichi_0.BackColor = System.Drawing.SystemColors.Window
        Me._hinichi_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._hinichi_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hinichi_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._hinichi_0.Location = New System.Drawing.Point(8, 56)
        Me._hinichi_0.Name = "_hinichi_0"
        Me._hinichi_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._hinichi_0.Size = New System.Drawing.Size(89, 20)
        Me._hinichi_0.TabIndex = 8
        Me._hinichi_0.Tag = 0
        '
        '_ComOkCancel_0
        '
        Me._ComOkCancel_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_0.Location = New System.Drawing.Point(8, 161)
        Me._ComOkCancel_0.Name = "_ComOkCancel_0"
        Me._ComOkCancel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_0.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_0.TabIndex = 7
        Me._ComOkCancel_0.Tag = 0
        Me._ComOkCancel_0.Text = "O K"
        Me._ComOkCancel_0.UseVisualStyleBackColor = False
        '
        '_ComOkCancel_1
        '
        Me._ComOkCancel_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_1.Location = New System.Drawing.Point(96, 161)
        Me._ComOkCancel_1.Name = "_ComOkCancel_1"
        Me._ComOkCancel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_1.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_1.TabIndex = 6
        Me._ComOkCancel_1.Tag = 1
        Me._ComOkCancel_1.Text = "ｷｬﾝｾﾙ"
        Me._ComOkCancel_1.UseVisualStyleBackColor = False
        '
        '_ComOkCancel_2
        '
        Me._ComOkCancel_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_2.Location = New System.Drawing.Point(185, 161)
        Me._ComOkCancel_2.Name = "_ComOkCancel_2"
        Me._ComOkCancel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_2.Size = New System.Drawing.Size(65, 22)
        Me._ComOkCancel_2.TabIndex = 5
        Me._ComOkCancel_2.Tag = 2
        Me._ComOkCancel_2.Text = "ヘルプ"
        Me._ComOkCancel_2.UseVisualStyleBackColor = False
        '
        '_cmbNenGetu_1
        '
        Me._cmbNenGetu_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbNenGetu_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbNenGetu_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbNenGetu_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbNenGetu_1.Location = New System.Drawing.Point(161, 24)
        Me._cmbNenGetu_1.Name = "_cmbNenGetu_1"
        Me._cmbNenGetu_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbNenGetu_1.Size = New System.Drawing.Size(89, 20)
        Me._cmbNenGetu_1.TabIndex = 1
        Me._cmbNenGetu_1.Tag = 1
        '
        '_cmbNenGetu_0
        '
        Me._cmbNenGetu_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbNenGetu_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbNenGetu_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbNenGetu_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbNenGetu_0.Location = New System.Drawing.Point(8, 24)
        Me._cmbNenGetu_0.Name = "_cmbNenGetu_0"
        Me._cmbNenGetu_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbNenGetu_0.Size = New System.Drawing.Size(89, 20)
        Me._cmbNenGetu_0.TabIndex = 0
        Me._cmbNenGetu_0.Tag = 0
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(112, 60)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(33, 15)
        Me._Label3_1.TabIndex = 9
        Me._Label3_1.Tag = 1
        Me._Label3_1.Text = "－"
        Me._Label3_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(112, 28)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(33, 15)
        Me._Label3_0.TabIndex = 4
        Me._Label3_0.Tag = 0
        Me._Label3_0.Text = "－"
        Me._Label3_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(161, 8)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(89, 17)
        Me._Label2_1.TabIndex = 3
        Me._Label2_1.Tag = 1
        Me._Label2_1.Text = "削除終了日付"
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(8, 8)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(89, 17)
        Me._Label2_0.TabIndex = 2
        Me._Label2_0.Tag = 0
        Me._Label2_0.Text = "削除開始日付"
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CheckB_ClassShitei
        '
        Me.CheckB_ClassShitei.AutoSize = True
        Me.CheckB_ClassShitei.Location = New System.Drawing.Point(24, 137)
        Me.CheckB_ClassShitei.Name = "CheckB_ClassShitei"
        Me.CheckB_ClassShitei.Size = New System.Drawing.Size(167, 16)
        Me.CheckB_ClassShitei.TabIndex = 14
        Me.CheckB_ClassShitei.Text = "クラスを指定して実績解除する"
        Me.CheckB_ClassShitei.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioBEnterType2)
        Me.GroupBox1.Controls.Add(Me.RadioBEnterType0)
        Me.GroupBox1.Controls.Add(Me.RadioBEnterType1)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 87)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(241, 37)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "解除対象"
        '
        'RadioBEnterType2
        '
        Me.RadioBEnterType2.AutoSize = True
        Me.RadioBEnterType2.Location = New System.Drawing.Point(165, 15)
        Me.RadioBEnterType2.Name = "RadioBEnterType2"
        Me.RadioBEnterType2.Size = New System.Drawing.Size(68, 16)
        Me.RadioBEnterType2.TabIndex = 2
        Me.RadioBEnterType2.TabStop = True
        Me.RadioBEnterType2.Tag = "2"
        Me.RadioBEnterType2.Text = "時間のみ"
        Me.RadioBEnterType2.UseVisualStyleBackColor = True
        '
        'RadioBEnterType0
        '
        Me.RadioBEnterType0.AutoSize = True
        Me.RadioBEnterType0.Location = New System.Drawing.Point(9, 15)
        Me.RadioBEnterType0.Name = "RadioBEnterType0"
        Me.RadioBEnterType0.Size = New System.Drawing.Size(79, 16)
        Me.RadioBEnterType0.TabIndex = 1
        Me.RadioBEnterType0.TabStop = True
        Me.RadioBEnterType0.Tag = "0"
        Me.RadioBEnterType0.Text = "実績と時間"
        Me.RadioBEnterType0.UseVisualStyleBackColor = True
        '
        'RadioBEnterType1
        '
        Me.RadioBEnterType1.AutoSize = True
        Me.RadioBEnterType1.Location = New System.Drawing.Point(94, 15)
        Me.RadioBEnterType1.Name = "RadioBEnterType1"
        Me.RadioBEnterType1.Size = New System.Drawing.Size(68, 16)
        Me.RadioBEnterType1.TabIndex = 0
        Me.RadioBEnterType1.TabStop = True
        Me.RadioBEnterType1.Tag = "1"
        Me.RadioBEnterType1.Text = "実績のみ"
        Me.RadioBEnterType1.UseVisualStyleBackColor = True
        '
        'frmKikan5
        '
        Me.AcceptButton = Me._ComOkCancel_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(273, 199)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckB_ClassShitei)
        Me.Controls.Add(Me._hinichi_1)
        Me.Controls.Add(Me._hinichi_0)
        Me.Controls.Add(Me._ComOkCancel_0)
        Me.Controls.Add(Me._ComOkCancel_1)
        Me.Controls.Add(Me._ComOkCancel_2)
        Me.Controls.Add(Me._cmbNenGetu_1)
        Me.Controls.Add(Me._cmbNenGetu_0)
        Me.Controls.Add(Me._Label3_1)
        Me.Controls.Add(Me._Label3_0)
        Me.Controls.Add(Me._Label2_1)
        Me.Controls.Add(Me._Label2_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmKikan5"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "授業実績一括解除"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckB_ClassShitei As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioBEnterType2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBEnterType0 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBEnterType1 As System.Windows.Forms.RadioButton
End Class
