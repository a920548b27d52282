<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLearnGo
    Inherits IdeaAI2026.frmCName

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.NumUD_MixPercent = New System.Windows.Forms.NumericUpDown()
        Me.CheckB_MixMode = New System.Windows.Forms.CheckBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumOptLearns = New System.Windows.Forms.NumericUpDown()
        Me.lblDirectoryPath = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.chkLearnedSave = New System.Windows.Forms.CheckBox()
        Me.NumOptLearnStand = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAnalyzeNokori = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumUD_MixPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumOptLearns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumOptLearnStand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckCHK
        '
        Me.CheckCHK.Location = New System.Drawing.Point(16, 313)
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(88, 281)
        '
        '_Command1_1
        '
        Me._Command1_1.Location = New System.Drawing.Point(40, 340)
        '
        '_Command1_0
        '
        Me._Command1_0.Location = New System.Drawing.Point(160, 340)
        '
        '_Label1_2
        '
        Me._Label1_2.Location = New System.Drawing.Point(176, 283)
        '
        '_Label1_0
        '
        Me._Label1_0.Location = New System.Drawing.Point(24, 253)
        '
        '_Label1_1
        '
        Me._Label1_1.Size = New System.Drawing.Size(102, 12)
        Me._Label1_1.Text = "時間割を作成します"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "駒入れ方針を設定してください"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NumUD_MixPercent)
        Me.GroupBox1.Controls.Add(Me.CheckB_MixMode)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 46)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(243, 84)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "対象"
        Me.ToolTip1.SetToolTip(Me.GroupBox1, "駒外し・駒入れの対象範囲を設定します。")
        '
        'NumUD_MixPercent
        '
        Me.NumUD_MixPercent.Enabled = False
        Me.NumUD_MixPercent.Location = New System.Drawing.Point(200, 14)
        Me.NumUD_MixPercent.Name = "NumUD_MixPercent"
        Me.NumUD_MixPercent.Size = New System.Drawing.Size(33, 19)
        Me.NumUD_MixPercent.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.NumUD_MixPercent, "通常授業のうち、難易度が高くない選択授業よりも優先して駒入れする割合を決めます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "０を設定すると１授業のみ駒入れします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "オフにするにはチェックを外してください。")
        '
        'CheckB_MixMode
        '
        Me.CheckB_MixMode.AutoSize = True
        Me.CheckB_MixMode.Font = New System.Drawing.Font("MS UI Gothic", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckB_MixMode.Location = New System.Drawing.Point(106, 16)
        Me.CheckB_MixMode.Name = "CheckB_MixMode"
        Me.CheckB_MixMode.Size = New System.Drawing.Size(100, 14)
        Me.CheckB_MixMode.TabIndex = 3
        Me.CheckB_MixMode.Text = "ミックス駒入れをする："
        Me.ToolTip1.SetToolTip(Me.CheckB_MixMode, "条件矛盾がないのに同じ通常授業の単駒が残りがちな場合に使います。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "一部の通常授業の単駒の優先順位を上げて駒入れします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "時間割の設定によっては逆に完成までの時間がかかる場合もあります。")
        Me.CheckB_MixMode.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(12, 58)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(92, 16)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "単独授業のみ"
        Me.ToolTip1.SetToolTip(Me.RadioButton3, "通常授業のうち、単独授業のみを対象とします。")
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(12, 37)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(146, 16)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "選択授業・連続授業のみ"
        Me.ToolTip1.SetToolTip(Me.RadioButton2, "選択授業すべてと、通常授業のうち連続駒に設定されている駒を対象とします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※通常授業の駒はすべて駒外しされます※")
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(12, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(86, 16)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "すべての授業"
        Me.ToolTip1.SetToolTip(Me.RadioButton1, "すべての授業を対象とします。")
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(233, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(11, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "%"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(174, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "残り駒が０になるまで繰り返す回数："
        Me.ToolTip1.SetToolTip(Me.Label2, "駒はずし・駒入れ・学習の試行のセットを" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "何セット行うかを指定します。")
        '
        'NumOptLearns
        '
        Me.NumOptLearns.Location = New System.Drawing.Point(215, 131)
        Me.NumOptLearns.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumOptLearns.Name = "NumOptLearns"
        Me.NumOptLearns.Size = New System.Drawing.Size(33, 19)
        Me.NumOptLearns.TabIndex = 10
        Me.NumOptLearns.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblDirectoryPath
        '
        Me.lblDirectoryPath.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDirectoryPath.Location = New System.Drawing.Point(50, 198)
        Me.lblDirectoryPath.Name = "lblDirectoryPath"
        Me.lblDirectoryPath.Size = New System.Drawing.Size(166, 17)
        Me.lblDirectoryPath.TabIndex = 11
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(222, 194)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(49, 21)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "参照"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkLearnedSave
        '
        Me.chkLearnedSave.AutoSize = True
        Me.chkLearnedSave.Location = New System.Drawing.Point(40, 179)
        Me.chkLearnedSave.Name = "chkLearnedSave"
        Me.chkLearnedSave.Size = New System.Drawing.Size(154, 16)
        Me.chkLearnedSave.TabIndex = 14
        Me.chkLearnedSave.Text = "学習駒入れの結果を残す："
        Me.chkLearnedSave.UseVisualStyleBackColor = True
        '
        'NumOptLearnStand
        '
        Me.NumOptLearnStand.Location = New System.Drawing.Point(215, 154)
        Me.NumOptLearnStand.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumOptLearnStand.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumOptLearnStand.Name = "NumOptLearnStand"
        Me.NumOptLearnStand.Size = New System.Drawing.Size(33, 19)
        Me.NumOptLearnStand.TabIndex = 16
        Me.NumOptLearnStand.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(131, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 12)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "諦めにくさ係数："
        Me.ToolTip1.SetToolTip(Me.Label3, "残り駒に変化がなくなったとコンピュータが判断して" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "次の試行に移るまでの周回数です。数値が低いとすぐ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "諦め、数値が高いほど諦めが悪いです。　　推奨：4")
        '
        'chkAnalyzeNokori
        '
        Me.chkAnalyzeNokori.AutoSize = True
        Me.chkAnalyzeNokori.Location = New System.Drawing.Point(40, 224)
        Me.chkAnalyzeNokori.Name = "chkAnalyzeNokori"
        Me.chkAnalyzeNokori.Size = New System.Drawing.Size(108, 16)
        Me.chkAnalyzeNokori.TabIndex = 17
        Me.chkAnalyzeNokori.Text = "残り駒を分析する"
        Me.ToolTip1.SetToolTip(Me.chkAnalyzeNokori, "最後に残った駒を分析します。中断された場合は分析を行いません。")
        Me.chkAnalyzeNokori.UseVisualStyleBackColor = True
        '
        'frmLearnGo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(331, 375)
        Me.Controls.Add(Me.chkAnalyzeNokori)
        Me.Controls.Add(Me.NumOptLearnStand)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkLearnedSave)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblDirectoryPath)
        Me.Controls.Add(Me.NumOptLearns)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmLearnGo"
        Me.Controls.SetChildIndex(Me._Label1_1, 0)
        Me.Controls.SetChildIndex(Me._Label1_0, 0)
        Me.Controls.SetChildIndex(Me._Label1_2, 0)
        Me.Controls.SetChildIndex(Me._Command1_0, 0)
        Me.Controls.SetChildIndex(Me._Command1_1, 0)
        Me.Controls.SetChildIndex(Me.Text1, 0)
        Me.Controls.SetChildIndex(Me.CheckCHK, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.NumOptLearns, 0)
        Me.Controls.SetChildIndex(Me.lblDirectoryPath, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.chkLearnedSave, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.NumOptLearnStand, 0)
        Me.Controls.SetChildIndex(Me.chkAnalyzeNokori, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumUD_MixPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumOptLearns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumOptLearnStand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents NumOptLearns As System.Windows.Forms.NumericUpDown
    Public WithEvents lblDirectoryPath As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Public WithEvents chkLearnedSave As System.Windows.Forms.CheckBox
    Public WithEvents NumOptLearnStand As System.Windows.Forms.NumericUpDown
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents chkAnalyzeNokori As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_MixMode As System.Windows.Forms.CheckBox
    Friend WithEvents NumUD_MixPercent As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
