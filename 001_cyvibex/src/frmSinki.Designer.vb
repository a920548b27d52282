<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSinki
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
        MdiParent = fmdiNenkan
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
	Public WithEvents CheckObi As System.Windows.Forms.CheckBox
    Public WithEvents _ComOkCan_2 As System.Windows.Forms.Button
    Public WithEvents _ComOkCan_1 As System.Windows.Forms.Button
    Public WithEvents _ComOkCan_0 As System.Windows.Forms.Button
    Public WithEvents txtJikanFile As System.Windows.Forms.TextBox
    Public WithEvents txtNendo As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSinki))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckB_Doyoubi = New System.Windows.Forms.CheckBox()
        Me.CheckB_NoJPNHOLIDAY = New System.Windows.Forms.CheckBox()
        Me.CheckObi = New System.Windows.Forms.CheckBox()
        Me._ComOkCan_2 = New System.Windows.Forms.Button()
        Me._ComOkCan_1 = New System.Windows.Forms.Button()
        Me._ComOkCan_0 = New System.Windows.Forms.Button()
        Me.txtJikanFile = New System.Windows.Forms.TextBox()
        Me.txtNendo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckB_Doyoubi
        '
        Me.CheckB_Doyoubi.BackColor = System.Drawing.SystemColors.Control
        Me.CheckB_Doyoubi.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckB_Doyoubi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckB_Doyoubi.Location = New System.Drawing.Point(13, 50)
        Me.CheckB_Doyoubi.Name = "CheckB_Doyoubi"
        Me.CheckB_Doyoubi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckB_Doyoubi.Size = New System.Drawing.Size(217, 16)
        Me.CheckB_Doyoubi.TabIndex = 9
        Me.CheckB_Doyoubi.Text = "土曜日を休日にしない"
        Me.ToolTip1.SetToolTip(Me.CheckB_Doyoubi, "祝日以外の土曜日を平日にします。")
        Me.CheckB_Doyoubi.UseVisualStyleBackColor = False
        '
        'CheckB_NoJPNHOLIDAY
        '
        Me.CheckB_NoJPNHOLIDAY.BackColor = System.Drawing.SystemColors.Control
        Me.CheckB_NoJPNHOLIDAY.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckB_NoJPNHOLIDAY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckB_NoJPNHOLIDAY.Location = New System.Drawing.Point(13, 72)
        Me.CheckB_NoJPNHOLIDAY.Name = "CheckB_NoJPNHOLIDAY"
        Me.CheckB_NoJPNHOLIDAY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckB_NoJPNHOLIDAY.Size = New System.Drawing.Size(217, 16)
        Me.CheckB_NoJPNHOLIDAY.TabIndex = 10
        Me.CheckB_NoJPNHOLIDAY.Text = "日本の祝日を適用しない"
        Me.ToolTip1.SetToolTip(Me.CheckB_NoJPNHOLIDAY, "日本の祝日を適用しません。")
        Me.CheckB_NoJPNHOLIDAY.UseVisualStyleBackColor = False
        '
        'CheckObi
        '
        Me.CheckObi.BackColor = System.Drawing.SystemColors.Control
        Me.CheckObi.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckObi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckObi.Location = New System.Drawing.Point(13, 28)
        Me.CheckObi.Name = "CheckObi"
        Me.CheckObi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckObi.Size = New System.Drawing.Size(217, 16)
        Me.CheckObi.TabIndex = 8
        Me.CheckObi.Text = "帯（スライド）時間割で運用する"
        Me.CheckObi.UseVisualStyleBackColor = False
        '
        '_ComOkCan_2
        '
        Me._ComOkCan_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCan_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCan_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCan_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCan_2.Location = New System.Drawing.Point(293, 27)
        Me._ComOkCan_2.Name = "_ComOkCan_2"
        Me._ComOkCan_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCan_2.Size = New System.Drawing.Size(56, 23)
        Me._ComOkCan_2.TabIndex = 6
        Me._ComOkCan_2.Tag = 2
        Me._ComOkCan_2.Text = "参　照"
        Me._ComOkCan_2.UseVisualStyleBackColor = False
        '
        '_ComOkCan_1
        '
        Me._ComOkCan_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCan_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCan_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCan_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCan_1.Location = New System.Drawing.Point(109, 100)
        Me._ComOkCan_1.Name = "_ComOkCan_1"
        Me._ComOkCan_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCan_1.Size = New System.Drawing.Size(73, 23)
        Me._ComOkCan_1.TabIndex = 5
        Me._ComOkCan_1.Tag = 1
        Me._ComOkCan_1.Text = "ｷｬﾝｾﾙ"
        Me._ComOkCan_1.UseVisualStyleBackColor = False
        '
        '_ComOkCan_0
        '
        Me._ComOkCan_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCan_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCan_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCan_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCan_0.Location = New System.Drawing.Point(21, 100)
        Me._ComOkCan_0.Name = "_ComOkCan_0"
        Me._ComOkCan_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCan_0.Size = New System.Drawing.Size(73, 23)
        Me._ComOkCan_0.TabIndex = 4
        Me._ComOkCan_0.Tag = 0
        Me._ComOkCan_0.Text = "Ｏ　Ｋ"
        Me._ComOkCan_0.UseVisualStyleBackColor = False
        '
        'txtJikanFile
        '
        Me.txtJikanFile.AcceptsReturn = True
        Me.txtJikanFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtJikanFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtJikanFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtJikanFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJikanFile.Location = New System.Drawing.Point(0, 0)
        Me.txtJikanFile.MaxLength = 0
        Me.txtJikanFile.Name = "txtJikanFile"
        Me.txtJikanFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtJikanFile.Size = New System.Drawing.Size(208, 19)
        Me.txtJikanFile.TabIndex = 3
        '
        'txtNendo
        '
        Me.txtNendo.AcceptsReturn = True
        Me.txtNendo.BackColor = System.Drawing.SystemColors.Window
        Me.txtNendo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNendo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNendo.Location = New System.Drawing.Point(91, 2)
        Me.txtNendo.MaxLength = 0
        Me.txtNendo.Name = "txtNendo"
        Me.txtNendo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNendo.Size = New System.Drawing.Size(73, 19)
        Me.txtNendo.TabIndex = 1
        Me.txtNendo.Text = "2025"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(169, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "(1901～2099)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(4, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(75, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "時間割ファイル"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(4, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(85, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "年度（西暦４桁）"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._ComOkCan_2, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(352, 205)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtNendo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(352, 24)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 24)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(82, 29)
        Me.Panel2.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.Controls.Add(Me.txtJikanFile)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(82, 29)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(208, 24)
        Me.Panel3.TabIndex = 8
        '
        'Panel4
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel4, 3)
        Me.Panel4.Controls.Add(Me.CheckObi)
        Me.Panel4.Controls.Add(Me.CheckB_NoJPNHOLIDAY)
        Me.Panel4.Controls.Add(Me._ComOkCan_0)
        Me.Panel4.Controls.Add(Me.CheckB_Doyoubi)
        Me.Panel4.Controls.Add(Me._ComOkCan_1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 56)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(346, 146)
        Me.Panel4.TabIndex = 9
        '
        'frmSinki
        '
        Me.AcceptButton = Me._ComOkCan_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(352, 205)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(187, 133)
        Me.Name = "frmSinki"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "年間実績の設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents CheckB_Doyoubi As System.Windows.Forms.CheckBox
    Public WithEvents CheckB_NoJPNHOLIDAY As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
#End Region
End Class
