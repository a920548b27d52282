<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRemoveFromThisDH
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRemoveFromThisDH))
        Me.GroupB_LimitCRLT = New System.Windows.Forms.GroupBox()
        Me.CheckB_Teach = New System.Windows.Forms.CheckBox()
        Me.CheckB_Lesson = New System.Windows.Forms.CheckBox()
        Me.CheckB_Room = New System.Windows.Forms.CheckBox()
        Me.CheckB_Class = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioB_NoDDay = New System.Windows.Forms.RadioButton()
        Me.RadioB_NoDHour = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonFurikae = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioB_RemoveLimitedOnes = New System.Windows.Forms.RadioButton()
        Me.RadioB_RemoveAll = New System.Windows.Forms.RadioButton()
        Me.CheckB_AlwaysViewRemoveSettings = New System.Windows.Forms.CheckBox()
        Me.GroupB_LimitCRLT.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupB_LimitCRLT
        '
        Me.GroupB_LimitCRLT.Controls.Add(Me.CheckB_Teach)
        Me.GroupB_LimitCRLT.Controls.Add(Me.CheckB_Lesson)
        Me.GroupB_LimitCRLT.Controls.Add(Me.CheckB_Room)
        Me.GroupB_LimitCRLT.Controls.Add(Me.CheckB_Class)
        Me.GroupB_LimitCRLT.Location = New System.Drawing.Point(31, 51)
        Me.GroupB_LimitCRLT.Name = "GroupB_LimitCRLT"
        Me.GroupB_LimitCRLT.Size = New System.Drawing.Size(232, 45)
        Me.GroupB_LimitCRLT.TabIndex = 0
        Me.GroupB_LimitCRLT.TabStop = False
        Me.GroupB_LimitCRLT.Text = "対象とする要素"
        '
        'CheckB_Teach
        '
        Me.CheckB_Teach.AutoSize = True
        Me.CheckB_Teach.Location = New System.Drawing.Point(169, 19)
        Me.CheckB_Teach.Name = "CheckB_Teach"
        Me.CheckB_Teach.Size = New System.Drawing.Size(48, 16)
        Me.CheckB_Teach.TabIndex = 5
        Me.CheckB_Teach.Text = "先生"
        Me.CheckB_Teach.UseVisualStyleBackColor = True
        '
        'CheckB_Lesson
        '
        Me.CheckB_Lesson.AutoSize = True
        Me.CheckB_Lesson.Location = New System.Drawing.Point(115, 19)
        Me.CheckB_Lesson.Name = "CheckB_Lesson"
        Me.CheckB_Lesson.Size = New System.Drawing.Size(48, 16)
        Me.CheckB_Lesson.TabIndex = 4
        Me.CheckB_Lesson.Text = "科目"
        Me.CheckB_Lesson.UseVisualStyleBackColor = True
        '
        'CheckB_Room
        '
        Me.CheckB_Room.AutoSize = True
        Me.CheckB_Room.Location = New System.Drawing.Point(61, 19)
        Me.CheckB_Room.Name = "CheckB_Room"
        Me.CheckB_Room.Size = New System.Drawing.Size(48, 16)
        Me.CheckB_Room.TabIndex = 3
        Me.CheckB_Room.Text = "教室"
        Me.CheckB_Room.UseVisualStyleBackColor = True
        '
        'CheckB_Class
        '
        Me.CheckB_Class.AutoSize = True
        Me.CheckB_Class.Location = New System.Drawing.Point(6, 19)
        Me.CheckB_Class.Name = "CheckB_Class"
        Me.CheckB_Class.Size = New System.Drawing.Size(49, 16)
        Me.CheckB_Class.TabIndex = 2
        Me.CheckB_Class.Text = "クラス"
        Me.CheckB_Class.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioB_NoDDay)
        Me.GroupBox2.Controls.Add(Me.RadioB_NoDHour)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(320, 48)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "追い出し設定"
        '
        'RadioB_NoDDay
        '
        Me.RadioB_NoDDay.AutoSize = True
        Me.RadioB_NoDDay.Location = New System.Drawing.Point(6, 18)
        Me.RadioB_NoDDay.Name = "RadioB_NoDDay"
        Me.RadioB_NoDDay.Size = New System.Drawing.Size(148, 16)
        Me.RadioB_NoDDay.TabIndex = 3
        Me.RadioB_NoDDay.TabStop = True
        Me.RadioB_NoDDay.Text = "この曜日から駒を追い出す"
        Me.RadioB_NoDDay.UseVisualStyleBackColor = True
        '
        'RadioB_NoDHour
        '
        Me.RadioB_NoDHour.AutoSize = True
        Me.RadioB_NoDHour.Location = New System.Drawing.Point(160, 18)
        Me.RadioB_NoDHour.Name = "RadioB_NoDHour"
        Me.RadioB_NoDHour.Size = New System.Drawing.Size(148, 16)
        Me.RadioB_NoDHour.TabIndex = 2
        Me.RadioB_NoDHour.TabStop = True
        Me.RadioB_NoDHour.Text = "この時間から駒を追い出す"
        Me.RadioB_NoDHour.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(383, 52)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "振り替える駒が入っている曜日または時間に、新たに駒が入り込まないようにする、追い出し振替を行います。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "どのような内容で追い出し振替を行うかを以下より設定し、「振替" &
    "提案」ボタンをクリックしてください。"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(354, 245)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(95, 30)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonFurikae
        '
        Me.ButtonFurikae.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonFurikae.Location = New System.Drawing.Point(354, 281)
        Me.ButtonFurikae.Name = "ButtonFurikae"
        Me.ButtonFurikae.Size = New System.Drawing.Size(95, 52)
        Me.ButtonFurikae.TabIndex = 4
        Me.ButtonFurikae.Text = "振替提案"
        Me.ButtonFurikae.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioB_RemoveLimitedOnes)
        Me.GroupBox1.Controls.Add(Me.RadioB_RemoveAll)
        Me.GroupBox1.Controls.Add(Me.GroupB_LimitCRLT)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 118)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 167)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "新たに入り込まないようにする授業の対象"
        '
        'RadioB_RemoveLimitedOnes
        '
        Me.RadioB_RemoveLimitedOnes.AutoSize = True
        Me.RadioB_RemoveLimitedOnes.Location = New System.Drawing.Point(6, 18)
        Me.RadioB_RemoveLimitedOnes.Name = "RadioB_RemoveLimitedOnes"
        Me.RadioB_RemoveLimitedOnes.Size = New System.Drawing.Size(228, 28)
        Me.RadioB_RemoveLimitedOnes.TabIndex = 3
        Me.RadioB_RemoveLimitedOnes.TabStop = True
        Me.RadioB_RemoveLimitedOnes.Text = "この駒に関連する以下の要素を含む授業が" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新たに入り込まないようにする"
        Me.RadioB_RemoveLimitedOnes.UseVisualStyleBackColor = True
        '
        'RadioB_RemoveAll
        '
        Me.RadioB_RemoveAll.AutoSize = True
        Me.RadioB_RemoveAll.Location = New System.Drawing.Point(6, 127)
        Me.RadioB_RemoveAll.Name = "RadioB_RemoveAll"
        Me.RadioB_RemoveAll.Size = New System.Drawing.Size(248, 28)
        Me.RadioB_RemoveAll.TabIndex = 2
        Me.RadioB_RemoveAll.TabStop = True
        Me.RadioB_RemoveAll.Text = "いかなる授業であっても新たに入り込まないように" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "する（完成した時間割では" &
    "提案が出ません）"
        Me.RadioB_RemoveAll.UseVisualStyleBackColor = True
        '
        'CheckB_AlwaysViewRemoveSettings
        '
        Me.CheckB_AlwaysViewRemoveSettings.AutoSize = True
        Me.CheckB_AlwaysViewRemoveSettings.Location = New System.Drawing.Point(12, 317)
        Me.CheckB_AlwaysViewRemoveSettings.Name = "CheckB_AlwaysViewRemoveSettings"
        Me.CheckB_AlwaysViewRemoveSettings.Size = New System.Drawing.Size(240, 16)
        Me.CheckB_AlwaysViewRemoveSettings.TabIndex = 5
        Me.CheckB_AlwaysViewRemoveSettings.Text = "この設定画面を振替提案ごとに毎回表示する"
        Me.CheckB_AlwaysViewRemoveSettings.UseVisualStyleBackColor = True
        '
        'FrmRemoveFromThisDH
        '
        Me.AcceptButton = Me.ButtonFurikae
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(461, 351)
        Me.Controls.Add(Me.CheckB_AlwaysViewRemoveSettings)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonFurikae)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmRemoveFromThisDH"
        Me.Text = "追い出し振替設定画面"
        Me.GroupB_LimitCRLT.ResumeLayout(False)
        Me.GroupB_LimitCRLT.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupB_LimitCRLT As System.Windows.Forms.GroupBox
    Friend WithEvents CheckB_Teach As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_Lesson As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_Room As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_Class As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioB_NoDDay As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_NoDHour As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonFurikae As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioB_RemoveLimitedOnes As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_RemoveAll As System.Windows.Forms.RadioButton
    Friend WithEvents CheckB_AlwaysViewRemoveSettings As CheckBox
End Class
