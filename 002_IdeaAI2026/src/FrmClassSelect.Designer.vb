<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmClassSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmClassSelect))
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me._comSenPrn3_0 = New System.Windows.Forms.Button()
        Me._comSenPrn3_1 = New System.Windows.Forms.Button()
        Me.Label_Description = New System.Windows.Forms.Label()
        Me._comSenPrn2_4 = New System.Windows.Forms.Button()
        Me._chkSenPrn3_0 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(11, 59)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(92, 16)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Visible = False
        '
        '_comSenPrn3_0
        '
        Me._comSenPrn3_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_0.Location = New System.Drawing.Point(1, 3)
        Me._comSenPrn3_0.Name = "_comSenPrn3_0"
        Me._comSenPrn3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_0.Size = New System.Drawing.Size(65, 33)
        Me._comSenPrn3_0.TabIndex = 19
        Me._comSenPrn3_0.Tag = 0
        Me._comSenPrn3_0.Text = "次　へ"
        Me._comSenPrn3_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn3_1
        '
        Me._comSenPrn3_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_1.Location = New System.Drawing.Point(69, 3)
        Me._comSenPrn3_1.Name = "_comSenPrn3_1"
        Me._comSenPrn3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_1.Size = New System.Drawing.Size(73, 33)
        Me._comSenPrn3_1.TabIndex = 18
        Me._comSenPrn3_1.Tag = 1
        Me._comSenPrn3_1.Text = "ｷｬﾝｾﾙ"
        Me._comSenPrn3_1.UseVisualStyleBackColor = False
        '
        'Label_Description
        '
        Me.Label_Description.BackColor = System.Drawing.Color.Transparent
        Me.Label_Description.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Description.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label_Description.Location = New System.Drawing.Point(164, 8)
        Me.Label_Description.Name = "Label_Description"
        Me.Label_Description.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Description.Size = New System.Drawing.Size(344, 40)
        Me.Label_Description.TabIndex = 20
        Me.Label_Description.Text = "対象とするクラスを選択してください"
        '
        '_comSenPrn2_4
        '
        Me._comSenPrn2_4.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn2_4.Enabled = False
        Me._comSenPrn2_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn2_4.Location = New System.Drawing.Point(569, 4)
        Me._comSenPrn2_4.Name = "_comSenPrn2_4"
        Me._comSenPrn2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn2_4.Size = New System.Drawing.Size(99, 20)
        Me._comSenPrn2_4.TabIndex = 24
        Me._comSenPrn2_4.Tag = 4
        Me._comSenPrn2_4.Text = "表示頁切替"
        Me._comSenPrn2_4.UseVisualStyleBackColor = False
        Me._comSenPrn2_4.Visible = False
        '
        '_chkSenPrn3_0
        '
        Me._chkSenPrn3_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkSenPrn3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSenPrn3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkSenPrn3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSenPrn3_0.Location = New System.Drawing.Point(12, 80)
        Me._chkSenPrn3_0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me._chkSenPrn3_0.Name = "_chkSenPrn3_0"
        Me._chkSenPrn3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSenPrn3_0.Size = New System.Drawing.Size(95, 14)
        Me._chkSenPrn3_0.TabIndex = 25
        Me._chkSenPrn3_0.UseVisualStyleBackColor = False
        Me._chkSenPrn3_0.Visible = False
        '
        'FrmClassSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me._comSenPrn3_1
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me._chkSenPrn3_0)
        Me.Controls.Add(Me._comSenPrn2_4)
        Me.Controls.Add(Me._comSenPrn3_0)
        Me.Controls.Add(Me._comSenPrn3_1)
        Me.Controls.Add(Me.Label_Description)
        Me.Controls.Add(Me.RadioButton1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 489)
        Me.Name = "FrmClassSelect"
        Me.Text = "クラスの選択"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RadioButton1 As RadioButton
    Public WithEvents _comSenPrn3_0 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn3_1 As System.Windows.Forms.Button
    Public WithEvents Label_Description As System.Windows.Forms.Label
    Public WithEvents _comSenPrn2_4 As Button
    Public WithEvents _chkSenPrn3_0 As CheckBox
End Class
