Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJyuDilgClass
#Region "Windows フォーム デザイナーで生成されたコード "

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
			If Not components Is Nothing Then components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _ComCal_0 As System.Windows.Forms.Button
	Public WithEvents _ComCal_1 As System.Windows.Forms.Button
	Public WithEvents _comJyu1_0 As System.Windows.Forms.Button
	Public WithEvents _comJyu1_2 As System.Windows.Forms.Button
    Public WithEvents cmbJyuDilg1 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label

    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents grd1lblCls As System.Windows.Forms.Label
    Public WithEvents LabelJissekiTime As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    '変更するには、Windows フォーム デザイナーを使用してください。 
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJyuDilgClass))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._ComCal_0 = New System.Windows.Forms.Button()
        Me._ComCal_1 = New System.Windows.Forms.Button()
        Me._comJyu1_0 = New System.Windows.Forms.Button()
        Me._comJyu1_2 = New System.Windows.Forms.Button()
        Me.cmbJyuDilg1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grd1lblCls = New System.Windows.Forms.Label()
        Me.LabelJissekiTime = New System.Windows.Forms.Label()
        Me.grdJyuCls1 = New System.Windows.Forms.DataGridView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioB_Hunsuu = New System.Windows.Forms.RadioButton()
        Me.RadioB_Jisuu = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.NumericUD_DivideBy = New System.Windows.Forms.NumericUpDown()
        CType(Me.grdJyuCls1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.NumericUD_DivideBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_ComCal_0
        '
        Me._ComCal_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComCal_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCal_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCal_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        Me._ComCal_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCal_0.Location = New System.Drawing.Point(5, 24)
        Me._ComCal_0.Name = "_ComCal_0"
        Me._ComCal_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCal_0.Size = New System.Drawing.Size(22, 23)
        Me._ComCal_0.TabIndex = 9
        Me._ComCal_0.Tag = 0
        Me._ComCal_0.Text = "▲"
        Me._ComCal_0.UseVisualStyleBackColor = False
        '
        '_ComCal_1
        '
        Me._ComCal_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComCal_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCal_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCal_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        Me._ComCal_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCal_1.Location = New System.Drawing.Point(125, 24)
        Me._ComCal_1.Name = "_ComCal_1"
        Me._ComCal_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCal_1.Size = New System.Drawing.Size(22, 23)
        Me._ComCal_1.TabIndex = 8
        Me._ComCal_1.Tag = 1
        Me._ComCal_1.Text = "▼"
        Me._ComCal_1.UseVisualStyleBackColor = False
        '
        '_comJyu1_0
        '
        Me._comJyu1_0.BackColor = System.Drawing.SystemColors.Control
        Me._comJyu1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comJyu1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comJyu1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comJyu1_0.Location = New System.Drawing.Point(278, 24)
        Me._comJyu1_0.Name = "_comJyu1_0"
        Me._comJyu1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comJyu1_0.Size = New System.Drawing.Size(54, 20)
        Me._comJyu1_0.TabIndex = 6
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
        Me._comJyu1_2.Location = New System.Drawing.Point(332, 24)
        Me._comJyu1_2.Name = "_comJyu1_2"
        Me._comJyu1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comJyu1_2.Size = New System.Drawing.Size(54, 20)
        Me._comJyu1_2.TabIndex = 5
        Me._comJyu1_2.Tag = 2
        Me._comJyu1_2.Text = "ヘルプ"
        Me._comJyu1_2.UseVisualStyleBackColor = False
        '
        'cmbJyuDilg1
        '
        Me.cmbJyuDilg1.BackColor = System.Drawing.SystemColors.Window
        Me.cmbJyuDilg1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbJyuDilg1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbJyuDilg1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbJyuDilg1.Location = New System.Drawing.Point(28, 24)
        Me.cmbJyuDilg1.Name = "cmbJyuDilg1"
        Me.cmbJyuDilg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbJyuDilg1.Size = New System.Drawing.Size(96, 20)
        Me.cmbJyuDilg1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(265, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "計算期間　99/99/99～99/99/99"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(148, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "年間"
        '
        'grd1lblCls
        '
        Me.grd1lblCls.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grd1lblCls.Cursor = System.Windows.Forms.Cursors.Default
        Me.grd1lblCls.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grd1lblCls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grd1lblCls.Location = New System.Drawing.Point(180, 26)
        Me.grd1lblCls.Name = "grd1lblCls"
        Me.grd1lblCls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grd1lblCls.Size = New System.Drawing.Size(68, 18)
        Me.grd1lblCls.TabIndex = 2
        Me.grd1lblCls.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelJissekiTime
        '
        Me.LabelJissekiTime.AutoSize = True
        Me.LabelJissekiTime.BackColor = System.Drawing.SystemColors.Control
        Me.LabelJissekiTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelJissekiTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelJissekiTime.Location = New System.Drawing.Point(247, 28)
        Me.LabelJissekiTime.Name = "LabelJissekiTime"
        Me.LabelJissekiTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelJissekiTime.Size = New System.Drawing.Size(29, 12)
        Me.LabelJissekiTime.TabIndex = 1
        Me.LabelJissekiTime.Text = "時間"
        '
        'grdJyuCls1
        '
        Me.grdJyuCls1.AllowUserToAddRows = False
        Me.grdJyuCls1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdJyuCls1.ColumnHeadersVisible = False
        Me.grdJyuCls1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdJyuCls1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdJyuCls1.Location = New System.Drawing.Point(0, 0)
        Me.grdJyuCls1.Name = "grdJyuCls1"
        Me.grdJyuCls1.RowHeadersVisible = False
        Me.grdJyuCls1.RowTemplate.Height = 21
        Me.grdJyuCls1.Size = New System.Drawing.Size(398, 269)
        Me.grdJyuCls1.TabIndex = 10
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(404, 328)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.RadioB_Hunsuu)
        Me.Panel1.Controls.Add(Me.RadioB_Jisuu)
        Me.Panel1.Controls.Add(Me.cmbJyuDilg1)
        Me.Panel1.Controls.Add(Me.LabelJissekiTime)
        Me.Panel1.Controls.Add(Me._ComCal_0)
        Me.Panel1.Controls.Add(Me.grd1lblCls)
        Me.Panel1.Controls.Add(Me._ComCal_1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me._comJyu1_0)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me._comJyu1_2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(398, 47)
        Me.Panel1.TabIndex = 0
        '
        'RadioB_Hunsuu
        '
        Me.RadioB_Hunsuu.AutoSize = True
        Me.RadioB_Hunsuu.Location = New System.Drawing.Point(297, 4)
        Me.RadioB_Hunsuu.Name = "RadioB_Hunsuu"
        Me.RadioB_Hunsuu.Size = New System.Drawing.Size(71, 16)
        Me.RadioB_Hunsuu.TabIndex = 11
        Me.RadioB_Hunsuu.TabStop = True
        Me.RadioB_Hunsuu.Text = "時間表示"
        Me.RadioB_Hunsuu.UseVisualStyleBackColor = True
        '
        'RadioB_Jisuu
        '
        Me.RadioB_Jisuu.AutoSize = True
        Me.RadioB_Jisuu.Location = New System.Drawing.Point(217, 4)
        Me.RadioB_Jisuu.Name = "RadioB_Jisuu"
        Me.RadioB_Jisuu.Size = New System.Drawing.Size(71, 16)
        Me.RadioB_Jisuu.TabIndex = 10
        Me.RadioB_Jisuu.TabStop = True
        Me.RadioB_Jisuu.Text = "実績表示"
        Me.RadioB_Jisuu.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.NumericUD_DivideBy)
        Me.Panel2.Controls.Add(Me.grdJyuCls1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 56)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(398, 269)
        Me.Panel2.TabIndex = 1
        '
        'NumericUD_DivideBy
        '
        Me.NumericUD_DivideBy.Location = New System.Drawing.Point(184, 93)
        Me.NumericUD_DivideBy.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.NumericUD_DivideBy.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUD_DivideBy.Name = "NumericUD_DivideBy"
        Me.NumericUD_DivideBy.Size = New System.Drawing.Size(94, 19)
        Me.NumericUD_DivideBy.TabIndex = 11
        Me.NumericUD_DivideBy.Value = New Decimal(New Integer() {35, 0, 0, 0})
        Me.NumericUD_DivideBy.Visible = False
        '
        'frmJyuDilgClass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(404, 328)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(90, 112)
        Me.Name = "frmJyuDilgClass"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "クラス単位の年間時数計算"
        CType(Me.grdJyuCls1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.NumericUD_DivideBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdJyuCls1 As System.Windows.Forms.DataGridView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents NumericUD_DivideBy As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioB_Hunsuu As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_Jisuu As System.Windows.Forms.RadioButton
#End Region
End Class
