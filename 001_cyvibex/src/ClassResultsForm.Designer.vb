<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClassResultsForm
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        MdiParent = fmdiNenkan
        fmdiNenkan.Show()
	End Sub
	'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents ExitButton As System.Windows.Forms.Button
	Public Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClassResultsForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Hensa = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RadioB_Hunsuu = New System.Windows.Forms.RadioButton()
        Me.RadioB_Jisuu = New System.Windows.Forms.RadioButton()
        Me.ClassGrid = New cyvibex.DBDataGridView()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.ClassGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Location = New System.Drawing.Point(3, 4)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(54, 20)
        Me.ExitButton.TabIndex = 2
        Me.ExitButton.Tag = 0
        Me.ExitButton.Text = "終了"
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HelpButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton.Location = New System.Drawing.Point(63, 4)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton.Size = New System.Drawing.Size(54, 20)
        Me.HelpButton.TabIndex = 1
        Me.HelpButton.Tag = 2
        Me.HelpButton.Text = "ヘルプ"
        Me.HelpButton.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(423, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(209, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "背景色：　赤=平均以下、青=平均以上"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(204, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(219, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "計算期間　99/99/99～99/99/99"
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(807, 479)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.RadioB_Hunsuu)
        Me.Panel1.Controls.Add(Me.RadioB_Jisuu)
        Me.Panel1.Controls.Add(Me.Hensa)
        Me.Panel1.Controls.Add(Me.ExitButton)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.HelpButton)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(801, 27)
        Me.Panel1.TabIndex = 0
        '
        'Hensa
        '
        Me.Hensa.AutoSize = True
        Me.Hensa.Location = New System.Drawing.Point(122, 6)
        Me.Hensa.Name = "Hensa"
        Me.Hensa.Size = New System.Drawing.Size(72, 16)
        Me.Hensa.TabIndex = 5
        Me.Hensa.Text = "偏差表示"
        Me.Hensa.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ClassGrid)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 36)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(801, 440)
        Me.Panel2.TabIndex = 1
        '
        'RadioB_Hunsuu
        '
        Me.RadioB_Hunsuu.AutoSize = True
        Me.RadioB_Hunsuu.Location = New System.Drawing.Point(712, 5)
        Me.RadioB_Hunsuu.Name = "RadioB_Hunsuu"
        Me.RadioB_Hunsuu.Size = New System.Drawing.Size(71, 16)
        Me.RadioB_Hunsuu.TabIndex = 13
        Me.RadioB_Hunsuu.TabStop = True
        Me.RadioB_Hunsuu.Text = "時間表示"
        Me.RadioB_Hunsuu.UseVisualStyleBackColor = True
        '
        'RadioB_Jisuu
        '
        Me.RadioB_Jisuu.AutoSize = True
        Me.RadioB_Jisuu.Location = New System.Drawing.Point(632, 5)
        Me.RadioB_Jisuu.Name = "RadioB_Jisuu"
        Me.RadioB_Jisuu.Size = New System.Drawing.Size(71, 16)
        Me.RadioB_Jisuu.TabIndex = 12
        Me.RadioB_Jisuu.TabStop = True
        Me.RadioB_Jisuu.Text = "実績表示"
        Me.RadioB_Jisuu.UseVisualStyleBackColor = True
        '
        'ClassGrid
        '
        Me.ClassGrid.AllowUserToAddRows = False
        Me.ClassGrid.CausedByMouse = False
        Me.ClassGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ClassGrid.ColumnHeadersVisible = False
        Me.ClassGrid.COPY_PASTE_MODE = 1
        Me.ClassGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClassGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.ClassGrid.IsReadOnly = True
        Me.ClassGrid.Location = New System.Drawing.Point(0, 0)
        Me.ClassGrid.Name = "ClassGrid"
        Me.ClassGrid.Pasting = False
        Me.ClassGrid.RowHeadersVisible = False
        Me.ClassGrid.RowHeadersWidth = 82
        Me.ClassGrid.RowTemplate.Height = 21
        Me.ClassGrid.Size = New System.Drawing.Size(801, 440)
        Me.ClassGrid.StartingIndex = 0
        Me.ClassGrid.TabIndex = 5
        '
        'ClassResultsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(807, 479)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(90, 112)
        Me.Name = "ClassResultsForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "クラスの授業実績一覧"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.ClassGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ClassGrid As DBDataGridView
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Hensa As CheckBox
    Friend WithEvents RadioB_Hunsuu As RadioButton
    Friend WithEvents RadioB_Jisuu As RadioButton
#End Region
End Class
