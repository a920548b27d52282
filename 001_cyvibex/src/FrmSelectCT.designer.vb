<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectCT
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSelectCT))
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me._Option4_13 = New System.Windows.Forms.RadioButton()
        Me._Option4_10 = New System.Windows.Forms.RadioButton()
        Me._Option4_7 = New System.Windows.Forms.RadioButton()
        Me._comSenPrn3_0 = New System.Windows.Forms.Button()
        Me._comSenPrn3_1 = New System.Windows.Forms.Button()
        Me._comSenPrn3_4 = New System.Windows.Forms.Button()
        Me._chkSenPrn3_0 = New System.Windows.Forms.CheckBox()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._Option4_13)
        Me.Frame4.Controls.Add(Me._Option4_10)
        Me.Frame4.Controls.Add(Me._Option4_7)
        Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(63, 28)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(114, 30)
        Me.Frame4.TabIndex = 21
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "文字サイズ"
        '
        '_Option4_13
        '
        Me._Option4_13.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option4_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_13.Location = New System.Drawing.Point(6, 14)
        Me._Option4_13.Name = "_Option4_13"
        Me._Option4_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_13.Size = New System.Drawing.Size(34, 13)
        Me._Option4_13.TabIndex = 20
        Me._Option4_13.TabStop = True
        Me._Option4_13.Tag = 13
        Me._Option4_13.Text = "大"
        Me._Option4_13.UseVisualStyleBackColor = False
        '
        '_Option4_10
        '
        Me._Option4_10.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option4_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_10.Location = New System.Drawing.Point(41, 14)
        Me._Option4_10.Name = "_Option4_10"
        Me._Option4_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_10.Size = New System.Drawing.Size(34, 13)
        Me._Option4_10.TabIndex = 19
        Me._Option4_10.TabStop = True
        Me._Option4_10.Tag = 10
        Me._Option4_10.Text = "中"
        Me._Option4_10.UseVisualStyleBackColor = False
        '
        '_Option4_7
        '
        Me._Option4_7.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option4_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option4_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_7.Location = New System.Drawing.Point(76, 14)
        Me._Option4_7.Name = "_Option4_7"
        Me._Option4_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_7.Size = New System.Drawing.Size(34, 13)
        Me._Option4_7.TabIndex = 18
        Me._Option4_7.TabStop = True
        Me._Option4_7.Tag = 7
        Me._Option4_7.Text = "小"
        Me._Option4_7.UseVisualStyleBackColor = False
        '
        '_comSenPrn3_0
        '
        Me._comSenPrn3_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_0.Location = New System.Drawing.Point(3, 3)
        Me._comSenPrn3_0.Name = "_comSenPrn3_0"
        Me._comSenPrn3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_0.Size = New System.Drawing.Size(70, 23)
        Me._comSenPrn3_0.TabIndex = 19
        Me._comSenPrn3_0.Tag = 0
        Me._comSenPrn3_0.Text = "実行"
        Me._comSenPrn3_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn3_1
        '
        Me._comSenPrn3_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_1.Location = New System.Drawing.Point(76, 3)
        Me._comSenPrn3_1.Name = "_comSenPrn3_1"
        Me._comSenPrn3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_1.Size = New System.Drawing.Size(70, 23)
        Me._comSenPrn3_1.TabIndex = 18
        Me._comSenPrn3_1.Tag = 1
        Me._comSenPrn3_1.Text = "ｷｬﾝｾﾙ"
        Me._comSenPrn3_1.UseVisualStyleBackColor = False
        '
        '_comSenPrn3_4
        '
        Me._comSenPrn3_4.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_4.Enabled = False
        Me._comSenPrn3_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_4.Location = New System.Drawing.Point(357, 1)
        Me._comSenPrn3_4.Name = "_comSenPrn3_4"
        Me._comSenPrn3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_4.Size = New System.Drawing.Size(95, 22)
        Me._comSenPrn3_4.TabIndex = 20
        Me._comSenPrn3_4.Tag = 4
        Me._comSenPrn3_4.Text = "表示頁切替"
        Me._comSenPrn3_4.UseVisualStyleBackColor = False
        Me._comSenPrn3_4.Visible = False
        '
        '_chkSenPrn3_0
        '
        Me._chkSenPrn3_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkSenPrn3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSenPrn3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkSenPrn3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSenPrn3_0.Location = New System.Drawing.Point(220, 12)
        Me._chkSenPrn3_0.Name = "_chkSenPrn3_0"
        Me._chkSenPrn3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSenPrn3_0.Size = New System.Drawing.Size(102, 16)
        Me._chkSenPrn3_0.TabIndex = 22
        Me._chkSenPrn3_0.UseVisualStyleBackColor = False
        Me._chkSenPrn3_0.Visible = False
        '
        'FrmSelectCT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me._chkSenPrn3_0)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me._comSenPrn3_0)
        Me.Controls.Add(Me._comSenPrn3_1)
        Me.Controls.Add(Me._comSenPrn3_4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSelectCT"
        Me.Text = "対象を選択してください"
        Me.Frame4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _Option4_13 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_7 As System.Windows.Forms.RadioButton
    Public WithEvents _comSenPrn3_0 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn3_1 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn3_4 As System.Windows.Forms.Button
    Public WithEvents _chkSenPrn3_0 As System.Windows.Forms.CheckBox
End Class
