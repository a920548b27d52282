<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSpecificTenaV3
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSpecificTenaV3))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DGVShitei = New IdeaAI2026.DBDataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ColumnSetting = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnClass = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnRoom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnLesson = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnTeach = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnB_Hyouji = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColumnB_Clear = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DGVShitei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(732, 309)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DGVShitei)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 51)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(726, 255)
        Me.Panel1.TabIndex = 0
        '
        'DGVShitei
        '
        Me.DGVShitei.AllowUserToAddRows = False
        Me.DGVShitei.AllowUserToDeleteRows = False
        Me.DGVShitei.AllowUserToResizeColumns = False
        Me.DGVShitei.AllowUserToResizeRows = False
        Me.DGVShitei.CausedByMouse = False
        Me.DGVShitei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVShitei.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnSetting, Me.ColumnClass, Me.ColumnRoom, Me.ColumnLesson, Me.ColumnTeach, Me.ColumnB_Hyouji, Me.ColumnB_Clear})
        Me.DGVShitei.COPY_PASTE_MODE = CType(1, Short)
        Me.DGVShitei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVShitei.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVShitei.IsReadOnly = True
        Me.DGVShitei.Location = New System.Drawing.Point(0, 0)
        Me.DGVShitei.Name = "DGVShitei"
        Me.DGVShitei.Pasting = False
        Me.DGVShitei.RowHeadersVisible = False
        Me.DGVShitei.RowTemplate.Height = 21
        Me.DGVShitei.Size = New System.Drawing.Size(726, 255)
        Me.DGVShitei.StartingIndex = 0
        Me.DGVShitei.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.DGVShitei, "クラス・教室・科目・先生のセルをダブルクリックすると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "表示内容を編集できます。")
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.ButtonClose)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(726, 42)
        Me.Panel2.TabIndex = 1
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(623, 3)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(93, 33)
        Me.ButtonClose.TabIndex = 1
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(363, 36)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "指定一覧情報の設定を行います。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "クラス・教室・先生・科目のうち閲覧したい情報を指定してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "いずれかの項" &
    "目のセルをダブルクリックして表示したい内容を指定してください。"
        '
        'ColumnSetting
        '
        Me.ColumnSetting.HeaderText = "設定名"
        Me.ColumnSetting.Name = "ColumnSetting"
        Me.ColumnSetting.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnSetting.Width = 140
        '
        'ColumnClass
        '
        Me.ColumnClass.HeaderText = "クラス"
        Me.ColumnClass.Name = "ColumnClass"
        Me.ColumnClass.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnRoom
        '
        Me.ColumnRoom.HeaderText = "教室"
        Me.ColumnRoom.Name = "ColumnRoom"
        Me.ColumnRoom.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnLesson
        '
        Me.ColumnLesson.HeaderText = "科目"
        Me.ColumnLesson.Name = "ColumnLesson"
        Me.ColumnLesson.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnTeach
        '
        Me.ColumnTeach.HeaderText = "先生"
        Me.ColumnTeach.Name = "ColumnTeach"
        Me.ColumnTeach.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnB_Hyouji
        '
        Me.ColumnB_Hyouji.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ColumnB_Hyouji.HeaderText = ""
        Me.ColumnB_Hyouji.Name = "ColumnB_Hyouji"
        Me.ColumnB_Hyouji.Text = "表示"
        Me.ColumnB_Hyouji.UseColumnTextForButtonValue = True
        Me.ColumnB_Hyouji.Width = 80
        '
        'ColumnB_Clear
        '
        Me.ColumnB_Clear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ColumnB_Clear.HeaderText = ""
        Me.ColumnB_Clear.Name = "ColumnB_Clear"
        Me.ColumnB_Clear.Text = "削除"
        Me.ColumnB_Clear.UseColumnTextForButtonValue = True
        Me.ColumnB_Clear.Width = 80
        '
        'FrmSpecificTenaV3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(732, 309)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSpecificTenaV3"
        Me.Text = "指定情報一覧表示設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DGVShitei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents DGVShitei As DBDataGridView
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ButtonClose As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ColumnSetting As DataGridViewTextBoxColumn
    Friend WithEvents ColumnClass As DataGridViewTextBoxColumn
    Friend WithEvents ColumnRoom As DataGridViewTextBoxColumn
    Friend WithEvents ColumnLesson As DataGridViewTextBoxColumn
    Friend WithEvents ColumnTeach As DataGridViewTextBoxColumn
    Friend WithEvents ColumnB_Hyouji As DataGridViewButtonColumn
    Friend WithEvents ColumnB_Clear As DataGridViewButtonColumn
End Class
