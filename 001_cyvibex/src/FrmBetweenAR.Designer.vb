<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBetweenAR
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBetweenAR))
        Me.DGV_BetweenAR = New cyvibex.DBDataGridView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.NumericUD_Between = New System.Windows.Forms.NumericUpDown()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button5Minus = New System.Windows.Forms.Button()
        Me.Button5Plus = New System.Windows.Forms.Button()
        Me.ButtonZero = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonAccept = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.DGV_BetweenAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NumericUD_Between, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV_BetweenAR
        '
        Me.DGV_BetweenAR.AllowUserToAddRows = False
        Me.DGV_BetweenAR.AllowUserToDeleteRows = False
        Me.DGV_BetweenAR.CausedByMouse = False
        Me.DGV_BetweenAR.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_BetweenAR.COPY_PASTE_MODE = 1
        Me.DGV_BetweenAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_BetweenAR.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV_BetweenAR.IsReadOnly = False
        Me.DGV_BetweenAR.Location = New System.Drawing.Point(0, 0)
        Me.DGV_BetweenAR.Name = "DGV_BetweenAR"
        Me.DGV_BetweenAR.Pasting = False
        Me.DGV_BetweenAR.RowHeadersWidth = 150
        Me.DGV_BetweenAR.RowTemplate.Height = 21
        Me.DGV_BetweenAR.Size = New System.Drawing.Size(324, 238)
        Me.DGV_BetweenAR.StartingIndex = 0
        Me.DGV_BetweenAR.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.92308!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 75.07692!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(330, 325)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.NumericUD_Between)
        Me.Panel1.Controls.Add(Me.DGV_BetweenAR)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 84)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(324, 238)
        Me.Panel1.TabIndex = 0
        '
        'NumericUD_Between
        '
        Me.NumericUD_Between.Location = New System.Drawing.Point(132, 44)
        Me.NumericUD_Between.Maximum = New Decimal(New Integer() {1400, 0, 0, 0})
        Me.NumericUD_Between.Name = "NumericUD_Between"
        Me.NumericUD_Between.Size = New System.Drawing.Size(120, 19)
        Me.NumericUD_Between.TabIndex = 3
        Me.NumericUD_Between.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button5Minus)
        Me.Panel2.Controls.Add(Me.Button5Plus)
        Me.Panel2.Controls.Add(Me.ButtonZero)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.ButtonCancel)
        Me.Panel2.Controls.Add(Me.ButtonAccept)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(324, 75)
        Me.Panel2.TabIndex = 1
        '
        'Button5Minus
        '
        Me.Button5Minus.Location = New System.Drawing.Point(199, 49)
        Me.Button5Minus.Name = "Button5Minus"
        Me.Button5Minus.Size = New System.Drawing.Size(22, 23)
        Me.Button5Minus.TabIndex = 6
        Me.Button5Minus.Text = "－"
        Me.Button5Minus.UseVisualStyleBackColor = True
        '
        'Button5Plus
        '
        Me.Button5Plus.Location = New System.Drawing.Point(175, 49)
        Me.Button5Plus.Name = "Button5Plus"
        Me.Button5Plus.Size = New System.Drawing.Size(22, 23)
        Me.Button5Plus.TabIndex = 4
        Me.Button5Plus.Text = "＋"
        Me.Button5Plus.UseVisualStyleBackColor = True
        '
        'ButtonZero
        '
        Me.ButtonZero.Location = New System.Drawing.Point(3, 49)
        Me.ButtonZero.Name = "ButtonZero"
        Me.ButtonZero.Size = New System.Drawing.Size(87, 23)
        Me.ButtonZero.TabIndex = 3
        Me.ButtonZero.Text = "全て０にする"
        Me.ButtonZero.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(191, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "昼休み以外の移動時間を設定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "セルをダブルクリックすると編集できます。"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(246, 49)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonAccept
        '
        Me.ButtonAccept.Location = New System.Drawing.Point(246, 3)
        Me.ButtonAccept.Name = "ButtonAccept"
        Me.ButtonAccept.Size = New System.Drawing.Size(75, 40)
        Me.ButtonAccept.TabIndex = 0
        Me.ButtonAccept.Text = "Ｏ　Ｋ"
        Me.ButtonAccept.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(104, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "全時間に５分"
        '
        'FrmBetweenAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 325)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmBetweenAR"
        Me.Text = "移動時間の時間別設定"
        CType(Me.DGV_BetweenAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.NumericUD_Between, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV_BetweenAR As DBDataGridView
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ButtonAccept As Button
    Friend WithEvents NumericUD_Between As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Button5Minus As Button
    Friend WithEvents Button5Plus As Button
    Friend WithEvents ButtonZero As Button
    Friend WithEvents Label2 As Label
End Class
