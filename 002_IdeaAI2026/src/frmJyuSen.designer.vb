<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmJyuSen
    Inherits IdeaAI2026.frmJyugyoBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJyuSen))
        Me.TextB_SentakuName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._comSenPrn1_2 = New System.Windows.Forms.Button()
        Me._comSenPrn1_3 = New System.Windows.Forms.Button()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextB_SentakuName
        '
        Me.TextB_SentakuName.Location = New System.Drawing.Point(241, 41)
        Me.TextB_SentakuName.Name = "TextB_SentakuName"
        Me.TextB_SentakuName.Size = New System.Drawing.Size(115, 19)
        Me.TextB_SentakuName.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(236, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "選択授業名等"
        '
        '_comSenPrn1_2
        '
        Me._comSenPrn1_2.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_2.Location = New System.Drawing.Point(169, 4)
        Me._comSenPrn1_2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me._comSenPrn1_2.Name = "_comSenPrn1_2"
        Me._comSenPrn1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_2.Size = New System.Drawing.Size(61, 20)
        Me._comSenPrn1_2.TabIndex = 25
        Me._comSenPrn1_2.Tag = 2
        Me._comSenPrn1_2.Text = "全選択"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_2, "すべての教室にチェックをつけます")
        Me._comSenPrn1_2.UseVisualStyleBackColor = False
        Me._comSenPrn1_2.Visible = False
        '
        '_comSenPrn1_3
        '
        Me._comSenPrn1_3.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_3.Location = New System.Drawing.Point(233, 4)
        Me._comSenPrn1_3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me._comSenPrn1_3.Name = "_comSenPrn1_3"
        Me._comSenPrn1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_3.Size = New System.Drawing.Size(62, 20)
        Me._comSenPrn1_3.TabIndex = 26
        Me._comSenPrn1_3.Tag = 3
        Me._comSenPrn1_3.Text = "全解除"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_3, "全ての教室のチェックをはずします")
        Me._comSenPrn1_3.UseVisualStyleBackColor = False
        Me._comSenPrn1_3.Visible = False
        '
        'frmJyuSen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(943, 450)
        Me.Controls.Add(Me._comSenPrn1_3)
        Me.Controls.Add(Me._comSenPrn1_2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextB_SentakuName)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LowPer = 14
        Me.Name = "frmJyuSen"
        Me.Text = "対象となる授業の選択"
        Me.Controls.SetChildIndex(Me._comSenPrn3_4, 0)
        Me.Controls.SetChildIndex(Me._comSenPrn3_1, 0)
        Me.Controls.SetChildIndex(Me._comSenPrn3_0, 0)
        Me.Controls.SetChildIndex(Me._chkSenPrn3_0, 0)
        Me.Controls.SetChildIndex(Me.Frame4, 0)
        Me.Controls.SetChildIndex(Me.TextB_SentakuName, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me._comSenPrn1_2, 0)
        Me.Controls.SetChildIndex(Me._comSenPrn1_3, 0)
        Me.Frame4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextB_SentakuName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _comSenPrn1_2 As Button
    Public WithEvents _comSenPrn1_3 As Button
End Class
