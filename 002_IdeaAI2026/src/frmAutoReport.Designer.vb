<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAutoReport
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = mdi2020.Instance
		mdi2020.Instance.Show
    End Sub
	
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public Label1() As System.Windows.Forms.Label
	Public Label2() As System.Windows.Forms.Label
	Public Label3() As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoReport))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._Label2_6 = New System.Windows.Forms.Label()
        Me._Label2_5 = New System.Windows.Forms.Label()
        Me._Label2_4 = New System.Windows.Forms.Label()
        Me._Label2_3 = New System.Windows.Forms.Label()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._Label3_2 = New System.Windows.Forms.Label()
        Me._Label3_1 = New System.Windows.Forms.Label()
        Me._Label3_0 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelGenNum = New System.Windows.Forms.Label()
        Me.Label_BackUpFileNo = New System.Windows.Forms.Label()
        Me.LabelSettingAs = New System.Windows.Forms.Label()
        Me.LabelPathAS = New System.Windows.Forms.Label()
        Me.LabelStatusAS = New System.Windows.Forms.Label()
        Me.Label_BackUpFolder = New System.Windows.Forms.Label()
        Me.Label_BackUpStatus = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelCurrentGenNo = New System.Windows.Forms.Label()
        Me.LabelCurrentGen = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1500
        '
        'Frame1
        '
        Me.Frame1.AutoSize = True
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.SetColumnSpan(Me.Frame1, 2)
        Me.Frame1.Controls.Add(Me._Label1_2)
        Me.Frame1.Controls.Add(Me._Label1_1)
        Me.Frame1.Controls.Add(Me._Label1_0)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, 0)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(314, 61)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        '
        '_Label1_2
        '
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(7, 37)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(77, 12)
        Me._Label1_2.TabIndex = 3
        Me._Label1_2.Tag = 2
        Me._Label1_2.Text = "前回保存日時"
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(7, 23)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(53, 12)
        Me._Label1_1.TabIndex = 2
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "時間割名"
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(7, 10)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(51, 12)
        Me._Label1_0.TabIndex = 1
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "ファイル名"
        '
        'Frame2
        '
        Me.Frame2.AutoSize = True
        Me.Frame2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me._Label2_6)
        Me.Frame2.Controls.Add(Me._Label2_5)
        Me.Frame2.Controls.Add(Me._Label2_4)
        Me.Frame2.Controls.Add(Me._Label2_3)
        Me.Frame2.Controls.Add(Me._Label2_2)
        Me.Frame2.Controls.Add(Me._Label2_1)
        Me.Frame2.Controls.Add(Me._Label2_0)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(3, 61)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(157, 114)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        '
        '_Label2_6
        '
        Me._Label2_6.AutoSize = True
        Me._Label2_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_6.Location = New System.Drawing.Point(12, 90)
        Me._Label2_6.Name = "_Label2_6"
        Me._Label2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_6.Size = New System.Drawing.Size(50, 12)
        Me._Label2_6.TabIndex = 15
        Me._Label2_6.Tag = 6
        Me._Label2_6.Text = "ﾏｽｸ設定"
        '
        '_Label2_5
        '
        Me._Label2_5.AutoSize = True
        Me._Label2_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_5.Location = New System.Drawing.Point(7, 77)
        Me._Label2_5.Name = "_Label2_5"
        Me._Label2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_5.Size = New System.Drawing.Size(53, 12)
        Me._Label2_5.TabIndex = 10
        Me._Label2_5.Tag = 5
        Me._Label2_5.Text = "授業設定"
        '
        '_Label2_4
        '
        Me._Label2_4.AutoSize = True
        Me._Label2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_4.Location = New System.Drawing.Point(7, 63)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(53, 12)
        Me._Label2_4.TabIndex = 9
        Me._Label2_4.Tag = 4
        Me._Label2_4.Text = "先生設定"
        '
        '_Label2_3
        '
        Me._Label2_3.AutoSize = True
        Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_3.Location = New System.Drawing.Point(7, 50)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(53, 12)
        Me._Label2_3.TabIndex = 8
        Me._Label2_3.Tag = 3
        Me._Label2_3.Text = "科目設定"
        '
        '_Label2_2
        '
        Me._Label2_2.AutoSize = True
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(7, 37)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(53, 12)
        Me._Label2_2.TabIndex = 7
        Me._Label2_2.Tag = 2
        Me._Label2_2.Text = "教室設定"
        '
        '_Label2_1
        '
        Me._Label2_1.AutoSize = True
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(14, 23)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(50, 12)
        Me._Label2_1.TabIndex = 6
        Me._Label2_1.Tag = 1
        Me._Label2_1.Text = "ｸﾗｽ設定"
        '
        '_Label2_0
        '
        Me._Label2_0.AutoSize = True
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(7, 10)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(53, 12)
        Me._Label2_0.TabIndex = 5
        Me._Label2_0.Tag = 0
        Me._Label2_0.Text = "基本設定"
        '
        'Frame3
        '
        Me.Frame3.AutoSize = True
        Me.Frame3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me._Label3_2)
        Me.Frame3.Controls.Add(Me._Label3_1)
        Me.Frame3.Controls.Add(Me._Label3_0)
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(160, 61)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(157, 114)
        Me.Frame3.TabIndex = 12
        Me.Frame3.TabStop = False
        '
        '_Label3_2
        '
        Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_2.Location = New System.Drawing.Point(7, 63)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(37, 40)
        Me._Label3_2.TabIndex = 14
        Me._Label3_2.Tag = 2
        Me._Label3_2.Text = "状況２"
        '
        '_Label3_1
        '
        Me._Label3_1.AutoEllipsis = True
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(7, 28)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(38, 34)
        Me._Label3_1.TabIndex = 13
        Me._Label3_1.Tag = 1
        Me._Label3_1.Text = "状況１"
        Me._Label3_1.UseCompatibleTextRendering = True
        '
        '_Label3_0
        '
        Me._Label3_0.AutoSize = True
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(7, 13)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(79, 12)
        Me._Label3_0.TabIndex = 12
        Me._Label3_0.Tag = 0
        Me._Label3_0.Text = "残り駒数/駒数"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Frame3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Frame2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Frame1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(320, 275)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox1, 2)
        Me.GroupBox1.Controls.Add(Me.LabelCurrentGenNo)
        Me.GroupBox1.Controls.Add(Me.LabelCurrentGen)
        Me.GroupBox1.Controls.Add(Me.LabelGenNum)
        Me.GroupBox1.Controls.Add(Me.Label_BackUpFileNo)
        Me.GroupBox1.Controls.Add(Me.LabelSettingAs)
        Me.GroupBox1.Controls.Add(Me.LabelPathAS)
        Me.GroupBox1.Controls.Add(Me.LabelStatusAS)
        Me.GroupBox1.Controls.Add(Me.Label_BackUpFolder)
        Me.GroupBox1.Controls.Add(Me.Label_BackUpStatus)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 178)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(314, 94)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'LabelGenNum
        '
        Me.LabelGenNum.AutoSize = True
        Me.LabelGenNum.Location = New System.Drawing.Point(105, 50)
        Me.LabelGenNum.Name = "LabelGenNum"
        Me.LabelGenNum.Size = New System.Drawing.Size(0, 12)
        Me.LabelGenNum.TabIndex = 16
        '
        'Label_BackUpFileNo
        '
        Me.Label_BackUpFileNo.AutoSize = True
        Me.Label_BackUpFileNo.BackColor = System.Drawing.SystemColors.Control
        Me.Label_BackUpFileNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_BackUpFileNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_BackUpFileNo.Location = New System.Drawing.Point(6, 50)
        Me.Label_BackUpFileNo.Name = "Label_BackUpFileNo"
        Me.Label_BackUpFileNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_BackUpFileNo.Size = New System.Drawing.Size(100, 12)
        Me.Label_BackUpFileNo.TabIndex = 15
        Me.Label_BackUpFileNo.Tag = 0
        Me.Label_BackUpFileNo.Text = "保存するファイル数："
        '
        'LabelSettingAs
        '
        Me.LabelSettingAs.AutoSize = True
        Me.LabelSettingAs.Location = New System.Drawing.Point(91, 15)
        Me.LabelSettingAs.Name = "LabelSettingAs"
        Me.LabelSettingAs.Size = New System.Drawing.Size(0, 12)
        Me.LabelSettingAs.TabIndex = 14
        '
        'LabelPathAS
        '
        Me.LabelPathAS.AutoSize = True
        Me.LabelPathAS.Location = New System.Drawing.Point(106, 33)
        Me.LabelPathAS.Name = "LabelPathAS"
        Me.LabelPathAS.Size = New System.Drawing.Size(0, 12)
        Me.LabelPathAS.TabIndex = 13
        '
        'LabelStatusAS
        '
        Me.LabelStatusAS.AutoSize = True
        Me.LabelStatusAS.Location = New System.Drawing.Point(106, 67)
        Me.LabelStatusAS.Name = "LabelStatusAS"
        Me.LabelStatusAS.Size = New System.Drawing.Size(0, 12)
        Me.LabelStatusAS.TabIndex = 12
        '
        'Label_BackUpFolder
        '
        Me.Label_BackUpFolder.AutoSize = True
        Me.Label_BackUpFolder.BackColor = System.Drawing.SystemColors.Control
        Me.Label_BackUpFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_BackUpFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_BackUpFolder.Location = New System.Drawing.Point(6, 33)
        Me.Label_BackUpFolder.Name = "Label_BackUpFolder"
        Me.Label_BackUpFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_BackUpFolder.Size = New System.Drawing.Size(79, 12)
        Me.Label_BackUpFolder.TabIndex = 11
        Me.Label_BackUpFolder.Tag = 0
        Me.Label_BackUpFolder.Text = "ファイルの場所："
        '
        'Label_BackUpStatus
        '
        Me.Label_BackUpStatus.AutoSize = True
        Me.Label_BackUpStatus.BackColor = System.Drawing.SystemColors.Control
        Me.Label_BackUpStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_BackUpStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_BackUpStatus.Location = New System.Drawing.Point(6, 66)
        Me.Label_BackUpStatus.Name = "Label_BackUpStatus"
        Me.Label_BackUpStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_BackUpStatus.Size = New System.Drawing.Size(56, 12)
        Me.Label_BackUpStatus.TabIndex = 10
        Me.Label_BackUpStatus.Tag = 0
        Me.Label_BackUpStatus.Text = "ステータス："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(6, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(79, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Tag = 0
        Me.Label4.Text = "自動バックアップ"
        '
        'LabelCurrentGenNo
        '
        Me.LabelCurrentGenNo.AutoSize = True
        Me.LabelCurrentGenNo.Location = New System.Drawing.Point(268, 50)
        Me.LabelCurrentGenNo.Name = "LabelCurrentGenNo"
        Me.LabelCurrentGenNo.Size = New System.Drawing.Size(0, 12)
        Me.LabelCurrentGenNo.TabIndex = 18
        Me.LabelCurrentGenNo.Visible = False
        '
        'LabelCurrentGen
        '
        Me.LabelCurrentGen.AutoSize = True
        Me.LabelCurrentGen.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCurrentGen.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCurrentGen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelCurrentGen.Location = New System.Drawing.Point(162, 50)
        Me.LabelCurrentGen.Name = "LabelCurrentGen"
        Me.LabelCurrentGen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelCurrentGen.Size = New System.Drawing.Size(101, 12)
        Me.LabelCurrentGen.TabIndex = 17
        Me.LabelCurrentGen.Tag = 0
        Me.LabelCurrentGen.Text = "直近で保存したNo："
        Me.LabelCurrentGen.Visible = False
        '
        'frmAutoReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(320, 275)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.MinimumSize = New System.Drawing.Size(336, 214)
        Me.Name = "frmAutoReport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "時間割情報"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _Label2_6 As System.Windows.Forms.Label
	Public WithEvents _Label2_5 As System.Windows.Forms.Label
	Public WithEvents _Label2_4 As System.Windows.Forms.Label
	Public WithEvents _Label2_3 As System.Windows.Forms.Label
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents _Label3_2 As System.Windows.Forms.Label
    Public WithEvents _Label3_1 As System.Windows.Forms.Label
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents LabelPathAS As System.Windows.Forms.Label
	Friend WithEvents LabelStatusAS As System.Windows.Forms.Label
    Public WithEvents Label_BackUpFolder As System.Windows.Forms.Label
    Public WithEvents Label_BackUpStatus As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents LabelSettingAs As System.Windows.Forms.Label
    Public WithEvents Label_BackUpFileNo As System.Windows.Forms.Label
	Friend WithEvents LabelGenNum As System.Windows.Forms.Label
	Friend WithEvents LabelCurrentGenNo As System.Windows.Forms.Label
    Public WithEvents LabelCurrentGen As System.Windows.Forms.Label
#End Region
End Class
