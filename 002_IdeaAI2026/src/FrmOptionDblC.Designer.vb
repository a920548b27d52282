<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOptionDblC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOptionDblC))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBSEN_C = New System.Windows.Forms.CheckBox()
        Me.CheckBSEN_R = New System.Windows.Forms.CheckBox()
        Me.CheckBSEN_L = New System.Windows.Forms.CheckBox()
        Me.CheckBSEN_T = New System.Windows.Forms.CheckBox()
        Me.CheckBJYU_T = New System.Windows.Forms.CheckBox()
        Me.CheckBJYU_L = New System.Windows.Forms.CheckBox()
        Me.CheckBJYU_R = New System.Windows.Forms.CheckBox()
        Me.CheckBJYU_C = New System.Windows.Forms.CheckBox()
        Me.RadioB_Legacy = New System.Windows.Forms.RadioButton()
        Me.RadioB_New = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioB_Opt1LV3 = New System.Windows.Forms.RadioButton()
        Me.RadioB_Opt1R = New System.Windows.Forms.RadioButton()
        Me.RadioB_Opt1T = New System.Windows.Forms.RadioButton()
        Me.RadioB_Opt1C = New System.Windows.Forms.RadioButton()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadioB_ichi3KANREN = New System.Windows.Forms.RadioButton()
        Me.RadioB_ichi1AI = New System.Windows.Forms.RadioButton()
        Me.RadioB_ichi2HOJO = New System.Windows.Forms.RadioButton()
        Me.Panel_Ichiran = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout()
        Me.Panel_Ichiran.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(238, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "　各授業種別ごとに一覧表示の駒をダブルクリックした際に表示する詳細設定画面を制御します。"
        Me.ToolTip1.SetToolTip(Me.Label1, "　メインの表示のみに適用されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "AI一覧の補助表示や残り駒欄には" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "適用されま" &
        "せん。")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 214)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "選択合同展開TT授業"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(41, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "授業"
        '
        'CheckBSEN_C
        '
        Me.CheckBSEN_C.AutoSize = True
        Me.CheckBSEN_C.Location = New System.Drawing.Point(52, 232)
        Me.CheckBSEN_C.Name = "CheckBSEN_C"
        Me.CheckBSEN_C.Size = New System.Drawing.Size(49, 16)
        Me.CheckBSEN_C.TabIndex = 3
        Me.CheckBSEN_C.Text = "クラス"
        Me.CheckBSEN_C.UseVisualStyleBackColor = True
        '
        'CheckBSEN_R
        '
        Me.CheckBSEN_R.AutoSize = True
        Me.CheckBSEN_R.Location = New System.Drawing.Point(112, 232)
        Me.CheckBSEN_R.Name = "CheckBSEN_R"
        Me.CheckBSEN_R.Size = New System.Drawing.Size(48, 16)
        Me.CheckBSEN_R.TabIndex = 4
        Me.CheckBSEN_R.Text = "教室"
        Me.CheckBSEN_R.UseVisualStyleBackColor = True
        '
        'CheckBSEN_L
        '
        Me.CheckBSEN_L.AutoSize = True
        Me.CheckBSEN_L.Location = New System.Drawing.Point(172, 232)
        Me.CheckBSEN_L.Name = "CheckBSEN_L"
        Me.CheckBSEN_L.Size = New System.Drawing.Size(48, 16)
        Me.CheckBSEN_L.TabIndex = 5
        Me.CheckBSEN_L.Text = "科目"
        Me.CheckBSEN_L.UseVisualStyleBackColor = True
        '
        'CheckBSEN_T
        '
        Me.CheckBSEN_T.AutoSize = True
        Me.CheckBSEN_T.Location = New System.Drawing.Point(232, 232)
        Me.CheckBSEN_T.Name = "CheckBSEN_T"
        Me.CheckBSEN_T.Size = New System.Drawing.Size(48, 16)
        Me.CheckBSEN_T.TabIndex = 6
        Me.CheckBSEN_T.Text = "先生"
        Me.CheckBSEN_T.UseVisualStyleBackColor = True
        '
        'CheckBJYU_T
        '
        Me.CheckBJYU_T.AutoSize = True
        Me.CheckBJYU_T.Location = New System.Drawing.Point(232, 190)
        Me.CheckBJYU_T.Name = "CheckBJYU_T"
        Me.CheckBJYU_T.Size = New System.Drawing.Size(48, 16)
        Me.CheckBJYU_T.TabIndex = 10
        Me.CheckBJYU_T.Text = "先生"
        Me.CheckBJYU_T.UseVisualStyleBackColor = True
        '
        'CheckBJYU_L
        '
        Me.CheckBJYU_L.AutoSize = True
        Me.CheckBJYU_L.Location = New System.Drawing.Point(172, 190)
        Me.CheckBJYU_L.Name = "CheckBJYU_L"
        Me.CheckBJYU_L.Size = New System.Drawing.Size(48, 16)
        Me.CheckBJYU_L.TabIndex = 9
        Me.CheckBJYU_L.Text = "科目"
        Me.CheckBJYU_L.UseVisualStyleBackColor = True
        '
        'CheckBJYU_R
        '
        Me.CheckBJYU_R.AutoSize = True
        Me.CheckBJYU_R.Location = New System.Drawing.Point(112, 190)
        Me.CheckBJYU_R.Name = "CheckBJYU_R"
        Me.CheckBJYU_R.Size = New System.Drawing.Size(48, 16)
        Me.CheckBJYU_R.TabIndex = 8
        Me.CheckBJYU_R.Text = "教室"
        Me.CheckBJYU_R.UseVisualStyleBackColor = True
        '
        'CheckBJYU_C
        '
        Me.CheckBJYU_C.AutoSize = True
        Me.CheckBJYU_C.Location = New System.Drawing.Point(52, 190)
        Me.CheckBJYU_C.Name = "CheckBJYU_C"
        Me.CheckBJYU_C.Size = New System.Drawing.Size(49, 16)
        Me.CheckBJYU_C.TabIndex = 7
        Me.CheckBJYU_C.Text = "クラス"
        Me.CheckBJYU_C.UseVisualStyleBackColor = True
        '
        'RadioB_Legacy
        '
        Me.RadioB_Legacy.AutoSize = True
        Me.RadioB_Legacy.Location = New System.Drawing.Point(8, 43)
        Me.RadioB_Legacy.Name = "RadioB_Legacy"
        Me.RadioB_Legacy.Size = New System.Drawing.Size(167, 16)
        Me.RadioB_Legacy.TabIndex = 11
        Me.RadioB_Legacy.TabStop = True
        Me.RadioB_Legacy.Text = "旧バージョンの動作で表示する"
        Me.ToolTip1.SetToolTip(Me.RadioB_Legacy, "かつてのバージョンでの動作と同様の動作です。")
        Me.RadioB_Legacy.UseVisualStyleBackColor = True
        '
        'RadioB_New
        '
        Me.RadioB_New.AutoSize = True
        Me.RadioB_New.Location = New System.Drawing.Point(8, 82)
        Me.RadioB_New.Name = "RadioB_New"
        Me.RadioB_New.Size = New System.Drawing.Size(134, 16)
        Me.RadioB_New.TabIndex = 12
        Me.RadioB_New.TabStop = True
        Me.RadioB_New.Text = "以下の設定で表示する"
        Me.ToolTip1.SetToolTip(Me.RadioB_New, "一覧表示の種類ごとに表示する各種詳細設定画面を制御します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "授業種別ごとに設定できます。ファイルには保存されません。")
        Me.RadioB_New.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioB_Opt1LV3)
        Me.Panel1.Controls.Add(Me.RadioB_Opt1R)
        Me.Panel1.Controls.Add(Me.RadioB_Opt1T)
        Me.Panel1.Controls.Add(Me.RadioB_Opt1C)
        Me.Panel1.Location = New System.Drawing.Point(38, 142)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(281, 22)
        Me.Panel1.TabIndex = 13
        '
        'RadioB_Opt1LV3
        '
        Me.RadioB_Opt1LV3.AutoSize = True
        Me.RadioB_Opt1LV3.Location = New System.Drawing.Point(230, 3)
        Me.RadioB_Opt1LV3.Name = "RadioB_Opt1LV3"
        Me.RadioB_Opt1LV3.Size = New System.Drawing.Size(47, 16)
        Me.RadioB_Opt1LV3.TabIndex = 3
        Me.RadioB_Opt1LV3.Text = "科目"
        Me.RadioB_Opt1LV3.UseVisualStyleBackColor = True
        Me.RadioB_Opt1LV3.Visible = False
        '
        'RadioB_Opt1R
        '
        Me.RadioB_Opt1R.AutoSize = True
        Me.RadioB_Opt1R.Location = New System.Drawing.Point(154, 3)
        Me.RadioB_Opt1R.Name = "RadioB_Opt1R"
        Me.RadioB_Opt1R.Size = New System.Drawing.Size(47, 16)
        Me.RadioB_Opt1R.TabIndex = 2
        Me.RadioB_Opt1R.Text = "教室"
        Me.RadioB_Opt1R.UseVisualStyleBackColor = True
        '
        'RadioB_Opt1T
        '
        Me.RadioB_Opt1T.AutoSize = True
        Me.RadioB_Opt1T.Location = New System.Drawing.Point(3, 3)
        Me.RadioB_Opt1T.Name = "RadioB_Opt1T"
        Me.RadioB_Opt1T.Size = New System.Drawing.Size(47, 16)
        Me.RadioB_Opt1T.TabIndex = 1
        Me.RadioB_Opt1T.Text = "先生"
        Me.RadioB_Opt1T.UseVisualStyleBackColor = True
        '
        'RadioB_Opt1C
        '
        Me.RadioB_Opt1C.AutoSize = True
        Me.RadioB_Opt1C.Location = New System.Drawing.Point(77, 3)
        Me.RadioB_Opt1C.Name = "RadioB_Opt1C"
        Me.RadioB_Opt1C.Size = New System.Drawing.Size(48, 16)
        Me.RadioB_Opt1C.TabIndex = 0
        Me.RadioB_Opt1C.Text = "クラス"
        Me.RadioB_Opt1C.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(247, 12)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(62, 24)
        Me.ButtonClose.TabIndex = 14
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'RadioB_ichi3KANREN
        '
        Me.RadioB_ichi3KANREN.AutoSize = True
        Me.RadioB_ichi3KANREN.Location = New System.Drawing.Point(161, 15)
        Me.RadioB_ichi3KANREN.Name = "RadioB_ichi3KANREN"
        Me.RadioB_ichi3KANREN.Size = New System.Drawing.Size(95, 16)
        Me.RadioB_ichi3KANREN.TabIndex = 2
        Me.RadioB_ichi3KANREN.Text = "関連情報一覧"
        Me.RadioB_ichi3KANREN.UseVisualStyleBackColor = True
        '
        'RadioB_ichi1AI
        '
        Me.RadioB_ichi1AI.AutoSize = True
        Me.RadioB_ichi1AI.Location = New System.Drawing.Point(12, 15)
        Me.RadioB_ichi1AI.Name = "RadioB_ichi1AI"
        Me.RadioB_ichi1AI.Size = New System.Drawing.Size(58, 16)
        Me.RadioB_ichi1AI.TabIndex = 1
        Me.RadioB_ichi1AI.Text = "AI一覧"
        Me.RadioB_ichi1AI.UseVisualStyleBackColor = True
        '
        'RadioB_ichi2HOJO
        '
        Me.RadioB_ichi2HOJO.AutoSize = True
        Me.RadioB_ichi2HOJO.Location = New System.Drawing.Point(80, 15)
        Me.RadioB_ichi2HOJO.Name = "RadioB_ichi2HOJO"
        Me.RadioB_ichi2HOJO.Size = New System.Drawing.Size(71, 16)
        Me.RadioB_ichi2HOJO.TabIndex = 0
        Me.RadioB_ichi2HOJO.Text = "補助一覧"
        Me.RadioB_ichi2HOJO.UseVisualStyleBackColor = True
        '
        'Panel_Ichiran
        '
        Me.Panel_Ichiran.Controls.Add(Me.RadioB_ichi3KANREN)
        Me.Panel_Ichiran.Controls.Add(Me.RadioB_ichi1AI)
        Me.Panel_Ichiran.Controls.Add(Me.RadioB_ichi2HOJO)
        Me.Panel_Ichiran.Location = New System.Drawing.Point(16, 103)
        Me.Panel_Ichiran.Name = "Panel_Ichiran"
        Me.Panel_Ichiran.Size = New System.Drawing.Size(264, 38)
        Me.Panel_Ichiran.TabIndex = 15
        Me.Panel_Ichiran.TabStop = False
        Me.Panel_Ichiran.Text = "制御する一覧表示"
        '
        'FrmOptionDblC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 275)
        Me.Controls.Add(Me.Panel_Ichiran)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.RadioB_New)
        Me.Controls.Add(Me.RadioB_Legacy)
        Me.Controls.Add(Me.CheckBJYU_T)
        Me.Controls.Add(Me.CheckBJYU_L)
        Me.Controls.Add(Me.CheckBJYU_R)
        Me.Controls.Add(Me.CheckBJYU_C)
        Me.Controls.Add(Me.CheckBSEN_T)
        Me.Controls.Add(Me.CheckBSEN_L)
        Me.Controls.Add(Me.CheckBSEN_R)
        Me.Controls.Add(Me.CheckBSEN_C)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmOptionDblC"
        Me.Text = "駒をダブルクリック時に表示する詳細設定画面"
        Me.ToolTip1.SetToolTip(Me, "　メインの表示のみに適用されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "AI一覧の補助表示や残り駒欄には" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "適用されま" &
        "せん。")
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel_Ichiran.ResumeLayout(False)
        Me.Panel_Ichiran.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBSEN_C As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBSEN_R As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBSEN_L As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBSEN_T As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBJYU_T As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBJYU_L As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBJYU_R As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBJYU_C As System.Windows.Forms.CheckBox
    Friend WithEvents RadioB_Legacy As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_New As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioB_Opt1R As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_Opt1T As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_Opt1C As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_Opt1LV3 As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RadioB_ichi3KANREN As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_ichi1AI As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_ichi2HOJO As System.Windows.Forms.RadioButton
    Friend WithEvents Panel_Ichiran As System.Windows.Forms.GroupBox
End Class
