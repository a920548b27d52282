<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmKihonDateTime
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmKihonDateTime))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.RadioBOptViewVH1 = New System.Windows.Forms.RadioButton()
        Me.RadioBOptViewVH0 = New System.Windows.Forms.RadioButton()
        Me.ButtonSetBetweenAR = New System.Windows.Forms.Button()
        Me.NumUD_TimeSpanBetween = New System.Windows.Forms.NumericUpDown()
        Me.RadioBBetween1 = New System.Windows.Forms.RadioButton()
        Me.RadioBBetween0 = New System.Windows.Forms.RadioButton()
        Me.ButtonDefault = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.NumUD_TimeSpanLunch = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumUD_TimeSpanKihonJugyoTime = New System.Windows.Forms.NumericUpDown()
        Me.ButtonAutoSet = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumUD_Startmm = New System.Windows.Forms.NumericUpDown()
        Me.NumUD_StartHH = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DateTimePickerTo = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerFrom = New System.Windows.Forms.DateTimePicker()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DGV_KihonDT = New cyvibex.DBDataGridView()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.NumUD_TimeSpanBetween, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUD_TimeSpanLunch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUD_TimeSpanKihonJugyoTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUD_Startmm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUD_StartHH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DGV_KihonDT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(740, 477)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.ButtonSetBetweenAR)
        Me.Panel1.Controls.Add(Me.NumUD_TimeSpanBetween)
        Me.Panel1.Controls.Add(Me.RadioBBetween1)
        Me.Panel1.Controls.Add(Me.RadioBBetween0)
        Me.Panel1.Controls.Add(Me.ButtonDefault)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.NumUD_TimeSpanLunch)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.NumUD_TimeSpanKihonJugyoTime)
        Me.Panel1.Controls.Add(Me.ButtonAutoSet)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.NumUD_Startmm)
        Me.Panel1.Controls.Add(Me.NumUD_StartHH)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 89)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(471, 117)
        Me.Panel1.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.RadioBOptViewVH1)
        Me.Panel5.Controls.Add(Me.RadioBOptViewVH0)
        Me.Panel5.Location = New System.Drawing.Point(124, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(261, 22)
        Me.Panel5.TabIndex = 20
        '
        'RadioBOptViewVH1
        '
        Me.RadioBOptViewVH1.AutoSize = True
        Me.RadioBOptViewVH1.Location = New System.Drawing.Point(109, 3)
        Me.RadioBOptViewVH1.Name = "RadioBOptViewVH1"
        Me.RadioBOptViewVH1.Size = New System.Drawing.Size(95, 16)
        Me.RadioBOptViewVH1.TabIndex = 22
        Me.RadioBOptViewVH1.TabStop = True
        Me.RadioBOptViewVH1.Text = "曜日縦軸表示"
        Me.RadioBOptViewVH1.UseVisualStyleBackColor = True
        '
        'RadioBOptViewVH0
        '
        Me.RadioBOptViewVH0.AutoSize = True
        Me.RadioBOptViewVH0.Location = New System.Drawing.Point(4, 3)
        Me.RadioBOptViewVH0.Name = "RadioBOptViewVH0"
        Me.RadioBOptViewVH0.Size = New System.Drawing.Size(95, 16)
        Me.RadioBOptViewVH0.TabIndex = 21
        Me.RadioBOptViewVH0.TabStop = True
        Me.RadioBOptViewVH0.Text = "曜日横軸表示"
        Me.RadioBOptViewVH0.UseVisualStyleBackColor = True
        '
        'ButtonSetBetweenAR
        '
        Me.ButtonSetBetweenAR.Location = New System.Drawing.Point(275, 68)
        Me.ButtonSetBetweenAR.Name = "ButtonSetBetweenAR"
        Me.ButtonSetBetweenAR.Size = New System.Drawing.Size(44, 19)
        Me.ButtonSetBetweenAR.TabIndex = 19
        Me.ButtonSetBetweenAR.Text = "設定"
        Me.ButtonSetBetweenAR.UseVisualStyleBackColor = True
        '
        'NumUD_TimeSpanBetween
        '
        Me.NumUD_TimeSpanBetween.Location = New System.Drawing.Point(128, 68)
        Me.NumUD_TimeSpanBetween.Maximum = New Decimal(New Integer() {1400, 0, 0, 0})
        Me.NumUD_TimeSpanBetween.Name = "NumUD_TimeSpanBetween"
        Me.NumUD_TimeSpanBetween.Size = New System.Drawing.Size(36, 19)
        Me.NumUD_TimeSpanBetween.TabIndex = 11
        '
        'RadioBBetween1
        '
        Me.RadioBBetween1.AutoSize = True
        Me.RadioBBetween1.Location = New System.Drawing.Point(195, 69)
        Me.RadioBBetween1.Name = "RadioBBetween1"
        Me.RadioBBetween1.Size = New System.Drawing.Size(80, 16)
        Me.RadioBBetween1.TabIndex = 18
        Me.RadioBBetween1.TabStop = True
        Me.RadioBBetween1.Text = "詳細に設定"
        Me.RadioBBetween1.UseVisualStyleBackColor = True
        '
        'RadioBBetween0
        '
        Me.RadioBBetween0.AutoSize = True
        Me.RadioBBetween0.Location = New System.Drawing.Point(66, 69)
        Me.RadioBBetween0.Name = "RadioBBetween0"
        Me.RadioBBetween0.Size = New System.Drawing.Size(65, 16)
        Me.RadioBBetween0.TabIndex = 17
        Me.RadioBBetween0.TabStop = True
        Me.RadioBBetween0.Text = "全て同じ"
        Me.RadioBBetween0.UseVisualStyleBackColor = True
        '
        'ButtonDefault
        '
        Me.ButtonDefault.Location = New System.Drawing.Point(354, 41)
        Me.ButtonDefault.Name = "ButtonDefault"
        Me.ButtonDefault.Size = New System.Drawing.Size(112, 24)
        Me.ButtonDefault.TabIndex = 2
        Me.ButtonDefault.Text = "全て規定値に戻す"
        Me.ButtonDefault.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 92)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 12)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "昼休み："
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(170, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 12)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "分"
        '
        'NumUD_TimeSpanLunch
        '
        Me.NumUD_TimeSpanLunch.Location = New System.Drawing.Point(128, 90)
        Me.NumUD_TimeSpanLunch.Maximum = New Decimal(New Integer() {1400, 0, 0, 0})
        Me.NumUD_TimeSpanLunch.Name = "NumUD_TimeSpanLunch"
        Me.NumUD_TimeSpanLunch.Size = New System.Drawing.Size(36, 19)
        Me.NumUD_TimeSpanLunch.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 12)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "移動時間："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(169, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 12)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "分"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 12)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "１時限あたり："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(170, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "分"
        '
        'NumUD_TimeSpanKihonJugyoTime
        '
        Me.NumUD_TimeSpanKihonJugyoTime.Location = New System.Drawing.Point(128, 46)
        Me.NumUD_TimeSpanKihonJugyoTime.Maximum = New Decimal(New Integer() {1400, 0, 0, 0})
        Me.NumUD_TimeSpanKihonJugyoTime.Name = "NumUD_TimeSpanKihonJugyoTime"
        Me.NumUD_TimeSpanKihonJugyoTime.Size = New System.Drawing.Size(36, 19)
        Me.NumUD_TimeSpanKihonJugyoTime.TabIndex = 8
        '
        'ButtonAutoSet
        '
        Me.ButtonAutoSet.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonAutoSet.Location = New System.Drawing.Point(354, 73)
        Me.ButtonAutoSet.Name = "ButtonAutoSet"
        Me.ButtonAutoSet.Size = New System.Drawing.Size(112, 39)
        Me.ButtonAutoSet.TabIndex = 3
        Me.ButtonAutoSet.Text = "表に反映"
        Me.ButtonAutoSet.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(229, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "分"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(167, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "時"
        '
        'NumUD_Startmm
        '
        Me.NumUD_Startmm.Location = New System.Drawing.Point(187, 24)
        Me.NumUD_Startmm.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumUD_Startmm.Name = "NumUD_Startmm"
        Me.NumUD_Startmm.Size = New System.Drawing.Size(36, 19)
        Me.NumUD_Startmm.TabIndex = 5
        '
        'NumUD_StartHH
        '
        Me.NumUD_StartHH.Location = New System.Drawing.Point(128, 24)
        Me.NumUD_StartHH.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.NumUD_StartHH.Name = "NumUD_StartHH"
        Me.NumUD_StartHH.Size = New System.Drawing.Size(36, 19)
        Me.NumUD_StartHH.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "１時間目の開始時刻："
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(362, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "　時刻の自動設定"
        '
        'Panel2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 2)
        Me.Panel2.Controls.Add(Me.DateTimePickerTo)
        Me.Panel2.Controls.Add(Me.DateTimePickerFrom)
        Me.Panel2.Controls.Add(Me.DGV_KihonDT)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 212)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(734, 262)
        Me.Panel2.TabIndex = 1
        '
        'DateTimePickerTo
        '
        Me.DateTimePickerTo.CustomFormat = "HH:mm"
        Me.DateTimePickerTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerTo.Location = New System.Drawing.Point(225, 153)
        Me.DateTimePickerTo.Name = "DateTimePickerTo"
        Me.DateTimePickerTo.ShowUpDown = True
        Me.DateTimePickerTo.Size = New System.Drawing.Size(200, 19)
        Me.DateTimePickerTo.TabIndex = 4
        Me.DateTimePickerTo.Visible = False
        '
        'DateTimePickerFrom
        '
        Me.DateTimePickerFrom.CustomFormat = "HH:mm"
        Me.DateTimePickerFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerFrom.Location = New System.Drawing.Point(225, 86)
        Me.DateTimePickerFrom.Name = "DateTimePickerFrom"
        Me.DateTimePickerFrom.ShowUpDown = True
        Me.DateTimePickerFrom.Size = New System.Drawing.Size(200, 19)
        Me.DateTimePickerFrom.TabIndex = 1
        Me.DateTimePickerFrom.Visible = False
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.Controls.Add(Me.ButtonOK)
        Me.Panel3.Controls.Add(Me.ButtonCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(480, 89)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(257, 117)
        Me.Panel3.TabIndex = 2
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(130, 3)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(113, 65)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.Text = "適　用"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(130, 84)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(113, 28)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(477, 86)
        Me.Panel4.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(426, 84)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "　以下の自動設定各項目を指定し、「表に反映」ボタンをクリックし、「適用」ボタンをクリック" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　セルをダブルクリックすれば、時限ごとの開始時刻と終了時刻を個別に修" & _
    "正できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　従来と同様に実績入力のみを行う場合はこの設定は不要です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　正確な開始時刻と終了時刻を個別に設定して、授業時間をより正" & _
    "確に実績入力したい" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "場合には時間による入力を行ってください。"
        '
        'DGV_KihonDT
        '
        Me.DGV_KihonDT.AllowUserToAddRows = False
        Me.DGV_KihonDT.CausedByMouse = False
        Me.DGV_KihonDT.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_KihonDT.COPY_PASTE_MODE = 1
        Me.DGV_KihonDT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_KihonDT.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV_KihonDT.IsReadOnly = False
        Me.DGV_KihonDT.Location = New System.Drawing.Point(0, 0)
        Me.DGV_KihonDT.Name = "DGV_KihonDT"
        Me.DGV_KihonDT.Pasting = False
        Me.DGV_KihonDT.RowHeadersWidth = 100
        Me.DGV_KihonDT.RowTemplate.Height = 21
        Me.DGV_KihonDT.Size = New System.Drawing.Size(734, 262)
        Me.DGV_KihonDT.StartingIndex = 0
        Me.DGV_KihonDT.TabIndex = 0
        '
        'FrmKihonDateTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(740, 477)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(756, 516)
        Me.Name = "FrmKihonDateTime"
        Me.Text = "時限の開始時刻と終了時刻の基本設定画面"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.NumUD_TimeSpanBetween, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUD_TimeSpanLunch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUD_TimeSpanKihonJugyoTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUD_Startmm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUD_StartHH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.DGV_KihonDT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DGV_KihonDT As DBDataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ButtonDefault As System.Windows.Forms.Button
    Friend WithEvents DateTimePickerFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents NumUD_TimeSpanLunch As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumUD_TimeSpanBetween As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumUD_TimeSpanKihonJugyoTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonAutoSet As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumUD_Startmm As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUD_StartHH As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ButtonSetBetweenAR As System.Windows.Forms.Button
    Friend WithEvents RadioBBetween1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBBetween0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents RadioBOptViewVH1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBOptViewVH0 As System.Windows.Forms.RadioButton
End Class
