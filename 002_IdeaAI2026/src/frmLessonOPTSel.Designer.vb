<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLessonOPTSel
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _selOpt_6 As System.Windows.Forms.RadioButton
    Public WithEvents _comKekaNokori_1 As System.Windows.Forms.Button
    Public WithEvents _selOpt_0 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_1 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_4 As System.Windows.Forms.RadioButton
    Public WithEvents _comKekaNokori_0 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblKekaNokori As System.Windows.Forms.Label
    Public comKekaNokori As System.Windows.Forms.Button()
    Public selOpt As System.Windows.Forms.RadioButton()
    '注: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLessonOPTSel))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._selOpt_6 = New System.Windows.Forms.RadioButton()
        Me._selOpt_0 = New System.Windows.Forms.RadioButton()
        Me._selOpt_1 = New System.Windows.Forms.RadioButton()
        Me._selOpt_4 = New System.Windows.Forms.RadioButton()
        Me._selOpt_3 = New System.Windows.Forms.RadioButton()
        Me._selOpt_5 = New System.Windows.Forms.RadioButton()
        Me._selOpt_8 = New System.Windows.Forms.RadioButton()
        Me._selOpt_2 = New System.Windows.Forms.RadioButton()
        Me._selOpt_7 = New System.Windows.Forms.RadioButton()
        Me._comKekaNokori_1 = New System.Windows.Forms.Button()
        Me._comKekaNokori_0 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKekaNokori = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        '_selOpt_6
        '
        Me._selOpt_6.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_6.Location = New System.Drawing.Point(16, 129)
        Me._selOpt_6.Name = "_selOpt_6"
        Me._selOpt_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_6.Size = New System.Drawing.Size(347, 14)
        Me._selOpt_6.TabIndex = 6
        Me._selOpt_6.TabStop = True
        Me._selOpt_6.Tag = "6"
        Me._selOpt_6.Text = "１日に２度授業しない指定でも1日複数配置(複数可)"
        Me.ToolTip1.SetToolTip(Me._selOpt_6, "いづれか一つを選択します")
        Me._selOpt_6.UseVisualStyleBackColor = False
        '
        '_selOpt_0
        '
        Me._selOpt_0.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_0.Checked = True
        Me._selOpt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_0.Location = New System.Drawing.Point(16, 28)
        Me._selOpt_0.Name = "_selOpt_0"
        Me._selOpt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_0.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_0.TabIndex = 0
        Me._selOpt_0.TabStop = True
        Me._selOpt_0.Tag = 0
        Me._selOpt_0.Text = "授業としてカウントしない（ノーカウント）"
        Me.ToolTip1.SetToolTip(Me._selOpt_0, "いづれか一つを選択します")
        Me._selOpt_0.UseVisualStyleBackColor = False
        '
        '_selOpt_1
        '
        Me._selOpt_1.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_1.Location = New System.Drawing.Point(16, 45)
        Me._selOpt_1.Name = "_selOpt_1"
        Me._selOpt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_1.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_1.TabIndex = 1
        Me._selOpt_1.TabStop = True
        Me._selOpt_1.Tag = 1
        Me._selOpt_1.Text = "２単位以上の時二日連続で配置しない(連続不可)"
        Me.ToolTip1.SetToolTip(Me._selOpt_1, "いづれか一つを選択します")
        Me._selOpt_1.UseVisualStyleBackColor = False
        '
        '_selOpt_4
        '
        Me._selOpt_4.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_4.Location = New System.Drawing.Point(16, 94)
        Me._selOpt_4.Name = "_selOpt_4"
        Me._selOpt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_4.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_4.TabIndex = 4
        Me._selOpt_4.TabStop = True
        Me._selOpt_4.Tag = "4"
        Me._selOpt_4.Text = "２単位以上の時どちらか一つは午前に配置"
        Me.ToolTip1.SetToolTip(Me._selOpt_4, "いづれか一つを選択します")
        Me._selOpt_4.UseVisualStyleBackColor = False
        '
        '_selOpt_3
        '
        Me._selOpt_3.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_3.Location = New System.Drawing.Point(46, 77)
        Me._selOpt_3.Name = "_selOpt_3"
        Me._selOpt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_3.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_3.TabIndex = 3
        Me._selOpt_3.TabStop = True
        Me._selOpt_3.Tag = "3"
        Me._selOpt_3.Text = "週末曜日と週先頭曜日を連続可とする"
        Me.ToolTip1.SetToolTip(Me._selOpt_3, "いづれか一つを選択します")
        Me._selOpt_3.UseVisualStyleBackColor = False
        '
        '_selOpt_5
        '
        Me._selOpt_5.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_5.Location = New System.Drawing.Point(46, 111)
        Me._selOpt_5.Name = "_selOpt_5"
        Me._selOpt_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_5.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_5.TabIndex = 5
        Me._selOpt_5.TabStop = True
        Me._selOpt_5.Tag = "5"
        Me._selOpt_5.Text = "２単位の時のみ適用"
        Me.ToolTip1.SetToolTip(Me._selOpt_5, "いづれか一つを選択します")
        Me._selOpt_5.UseVisualStyleBackColor = False
        '
        '_selOpt_8
        '
        Me._selOpt_8.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_8.Location = New System.Drawing.Point(46, 163)
        Me._selOpt_8.Name = "_selOpt_8"
        Me._selOpt_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_8.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_8.TabIndex = 8
        Me._selOpt_8.TabStop = True
        Me._selOpt_8.Tag = "8"
        Me._selOpt_8.Text = "授業可能な日には必ず１単位は配置"
        Me.ToolTip1.SetToolTip(Me._selOpt_8, "いづれか一つを選択します")
        Me._selOpt_8.UseVisualStyleBackColor = False
        '
        '_selOpt_2
        '
        Me._selOpt_2.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_2.Location = New System.Drawing.Point(46, 61)
        Me._selOpt_2.Name = "_selOpt_2"
        Me._selOpt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_2.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_2.TabIndex = 2
        Me._selOpt_2.TabStop = True
        Me._selOpt_2.Tag = "2"
        Me._selOpt_2.Text = "２単位の時のみ適用"
        Me.ToolTip1.SetToolTip(Me._selOpt_2, "いづれか一つを選択します")
        Me._selOpt_2.UseVisualStyleBackColor = False
        '
        '_selOpt_7
        '
        Me._selOpt_7.BackColor = System.Drawing.SystemColors.Control
        Me._selOpt_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._selOpt_7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._selOpt_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._selOpt_7.Location = New System.Drawing.Point(46, 146)
        Me._selOpt_7.Name = "_selOpt_7"
        Me._selOpt_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._selOpt_7.Size = New System.Drawing.Size(280, 14)
        Me._selOpt_7.TabIndex = 7
        Me._selOpt_7.TabStop = True
        Me._selOpt_7.Tag = "7"
        Me._selOpt_7.Text = "～時限まで配置"
        Me.ToolTip1.SetToolTip(Me._selOpt_7, "いづれか一つを選択します")
        Me._selOpt_7.UseVisualStyleBackColor = False
        '
        '_comKekaNokori_1
        '
        Me._comKekaNokori_1.BackColor = System.Drawing.SystemColors.Control
        Me._comKekaNokori_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comKekaNokori_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comKekaNokori_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comKekaNokori_1.Location = New System.Drawing.Point(144, 194)
        Me._comKekaNokori_1.Name = "_comKekaNokori_1"
        Me._comKekaNokori_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_1.Size = New System.Drawing.Size(67, 20)
        Me._comKekaNokori_1.TabIndex = 10
        Me._comKekaNokori_1.Tag = 1
        Me._comKekaNokori_1.Text = "ｷｬﾝｾﾙ"
        Me._comKekaNokori_1.UseVisualStyleBackColor = False
        '
        '_comKekaNokori_0
        '
        Me._comKekaNokori_0.BackColor = System.Drawing.SystemColors.Control
        Me._comKekaNokori_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comKekaNokori_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comKekaNokori_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comKekaNokori_0.Location = New System.Drawing.Point(64, 194)
        Me._comKekaNokori_0.Name = "_comKekaNokori_0"
        Me._comKekaNokori_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comKekaNokori_0.Size = New System.Drawing.Size(67, 20)
        Me._comKekaNokori_0.TabIndex = 9
        Me._comKekaNokori_0.Tag = 0
        Me._comKekaNokori_0.Text = "O　K"
        Me._comKekaNokori_0.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(199, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "変更する個別オプションを選択してください"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.UseMnemonic = False
        '
        'lblKekaNokori
        '
        Me.lblKekaNokori.BackColor = System.Drawing.Color.Transparent
        Me.lblKekaNokori.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKekaNokori.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblKekaNokori.Location = New System.Drawing.Point(112, 3)
        Me.lblKekaNokori.Name = "lblKekaNokori"
        Me.lblKekaNokori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKekaNokori.Size = New System.Drawing.Size(49, 16)
        Me.lblKekaNokori.TabIndex = 1
        Me.lblKekaNokori.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmLessonOPTSel
        '
        Me.AcceptButton = Me._comKekaNokori_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(372, 224)
        Me.Controls.Add(Me._selOpt_7)
        Me.Controls.Add(Me._selOpt_2)
        Me.Controls.Add(Me._selOpt_8)
        Me.Controls.Add(Me._selOpt_5)
        Me.Controls.Add(Me._selOpt_3)
        Me.Controls.Add(Me._selOpt_6)
        Me.Controls.Add(Me._comKekaNokori_1)
        Me.Controls.Add(Me._selOpt_0)
        Me.Controls.Add(Me._selOpt_1)
        Me.Controls.Add(Me._selOpt_4)
        Me.Controls.Add(Me._comKekaNokori_0)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKekaNokori)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmLessonOPTSel"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.Text = "科目個別オプション一括変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents _selOpt_3 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_5 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_8 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_2 As System.Windows.Forms.RadioButton
    Public WithEvents _selOpt_7 As System.Windows.Forms.RadioButton
End Class
