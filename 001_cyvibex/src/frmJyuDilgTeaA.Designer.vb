<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJyuDilgTeaA
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = fmdiNenkan
		fmdiNenkan.Show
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
	Public WithEvents _comJyu1_0 As System.Windows.Forms.Button
	Public WithEvents _comJyu1_2 As System.Windows.Forms.Button
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJyuDilgTeaA))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._comJyu1_0 = New System.Windows.Forms.Button
		Me._comJyu1_2 = New System.Windows.Forms.Button
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.grdJyuTea1 = New cyvibex.DBDataGridView
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.RadioB_Hunsuu = New System.Windows.Forms.RadioButton
		Me.RadioB_Jisuu = New System.Windows.Forms.RadioButton
		Me.Panel2 = New System.Windows.Forms.Panel
		CType(Me.grdJyuTea1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'_comJyu1_0
		'
		Me._comJyu1_0.BackColor = System.Drawing.SystemColors.Control
		Me._comJyu1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._comJyu1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comJyu1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comJyu1_0.Location = New System.Drawing.Point(3, 3)
		Me._comJyu1_0.Name = "_comJyu1_0"
		Me._comJyu1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comJyu1_0.Size = New System.Drawing.Size(54, 20)
		Me._comJyu1_0.TabIndex = 2
		Me._comJyu1_0.Tag = 0
		Me._comJyu1_0.Text = "終了"
		Me._comJyu1_0.UseVisualStyleBackColor = False
		'
		'_comJyu1_2
		'
		Me._comJyu1_2.BackColor = System.Drawing.SystemColors.Control
		Me._comJyu1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._comJyu1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comJyu1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comJyu1_2.Location = New System.Drawing.Point(65, 3)
		Me._comJyu1_2.Name = "_comJyu1_2"
		Me._comJyu1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comJyu1_2.Size = New System.Drawing.Size(54, 20)
		Me._comJyu1_2.TabIndex = 1
		Me._comJyu1_2.Tag = 2
		Me._comJyu1_2.Text = "ヘルプ"
		Me._comJyu1_2.UseVisualStyleBackColor = False
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(365, 7)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(209, 28)
		Me.Label2.TabIndex = 4
		Me.Label2.Text = "背景色：　赤=平均以下、青=平均以上"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(145, 6)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(265, 29)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "計算期間　99/99/99～99/99/99"
		'
		'grdJyuTea1
		'
		Me.grdJyuTea1.AllowUserToAddRows = False
		Me.grdJyuTea1.CausedByMouse = False
		Me.grdJyuTea1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.grdJyuTea1.ColumnHeadersVisible = False
		Me.grdJyuTea1.COPY_PASTE_MODE = 1
		Me.grdJyuTea1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grdJyuTea1.IsReadOnly = True
		Me.grdJyuTea1.Location = New System.Drawing.Point(0, 0)
		Me.grdJyuTea1.Name = "grdJyuTea1"
		Me.grdJyuTea1.Pasting = False
		Me.grdJyuTea1.RowHeadersVisible = False
		Me.grdJyuTea1.RowTemplate.Height = 21
		Me.grdJyuTea1.Size = New System.Drawing.Size(791, 287)
		Me.grdJyuTea1.StartingIndex = 0
		Me.grdJyuTea1.TabIndex = 5
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 1
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(797, 334)
		Me.TableLayoutPanel1.TabIndex = 6
		'
		'Panel1
		'
		Me.Panel1.AutoSize = True
		Me.Panel1.Controls.Add(Me.RadioB_Hunsuu)
		Me.Panel1.Controls.Add(Me.RadioB_Jisuu)
		Me.Panel1.Controls.Add(Me._comJyu1_0)
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Controls.Add(Me._comJyu1_2)
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(3, 3)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(791, 35)
		Me.Panel1.TabIndex = 0
		'
		'RadioB_Hunsuu
		'
		Me.RadioB_Hunsuu.AutoSize = True
		Me.RadioB_Hunsuu.Location = New System.Drawing.Point(673, 7)
		Me.RadioB_Hunsuu.Name = "RadioB_Hunsuu"
		Me.RadioB_Hunsuu.Size = New System.Drawing.Size(71, 16)
		Me.RadioB_Hunsuu.TabIndex = 15
		Me.RadioB_Hunsuu.TabStop = True
		Me.RadioB_Hunsuu.Text = "時間表示"
		Me.RadioB_Hunsuu.UseVisualStyleBackColor = True
		'
		'RadioB_Jisuu
		'
		Me.RadioB_Jisuu.AutoSize = True
		Me.RadioB_Jisuu.Location = New System.Drawing.Point(593, 7)
		Me.RadioB_Jisuu.Name = "RadioB_Jisuu"
		Me.RadioB_Jisuu.Size = New System.Drawing.Size(71, 16)
		Me.RadioB_Jisuu.TabIndex = 14
		Me.RadioB_Jisuu.TabStop = True
		Me.RadioB_Jisuu.Text = "実績表示"
		Me.RadioB_Jisuu.UseVisualStyleBackColor = True
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.grdJyuTea1)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(3, 44)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(791, 287)
		Me.Panel2.TabIndex = 1
		'
		'frmJyuDilgTeaA
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(797, 334)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(30, 49)
		Me.Name = "frmJyuDilgTeaA"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "先生の授業実績一覧"
		CType(Me.grdJyuTea1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents grdJyuTea1 As DBDataGridView
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents RadioB_Hunsuu As System.Windows.Forms.RadioButton
	Friend WithEvents RadioB_Jisuu As System.Windows.Forms.RadioButton
#End Region 
End Class
