<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCtrl_FH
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCtrl_FH))
        Me.CheckB_TargetFindMeisho = New System.Windows.Forms.CheckBox()
        Me.CheckB_TargetFindClass = New System.Windows.Forms.CheckBox()
        Me.CheckB_TargetFindRoom = New System.Windows.Forms.CheckBox()
        Me.CheckB_TargetFindLesson = New System.Windows.Forms.CheckBox()
        Me.CheckB_TargetFindTeach = New System.Windows.Forms.CheckBox()
        Me.CheckB_TargetFindJUGYO = New System.Windows.Forms.CheckBox()
        Me.CheckB_TargetFindSENTAKU = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageFind = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextB_TargetTextF = New System.Windows.Forms.TextBox()
        Me.TabPageReplace = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextB_TargetTextH = New System.Windows.Forms.TextBox()
        Me.TextB_ReplaceText = New System.Windows.Forms.TextBox()
        Me.ComboB_ReplaceRoom = New System.Windows.Forms.ComboBox()
        Me.ComboB_ReplaceLesson = New System.Windows.Forms.ComboBox()
        Me.ComboB_ReplaceTeach = New System.Windows.Forms.ComboBox()
        Me.ComboB_ReplaceClass = New System.Windows.Forms.ComboBox()
        Me.ComboNen = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CheckB_TargetFindJID = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Button_FindForward = New System.Windows.Forms.Button()
        Me.Button_FindBackward = New System.Windows.Forms.Button()
        Me.Button_ReplaceNext = New System.Windows.Forms.Button()
        Me.Button_ReplaceAll = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FindNextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPageFind.SuspendLayout()
        Me.TabPageReplace.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckB_TargetFindMeisho
        '
        Me.CheckB_TargetFindMeisho.AutoSize = True
        Me.CheckB_TargetFindMeisho.Location = New System.Drawing.Point(16, 25)
        Me.CheckB_TargetFindMeisho.Name = "CheckB_TargetFindMeisho"
        Me.CheckB_TargetFindMeisho.Size = New System.Drawing.Size(60, 16)
        Me.CheckB_TargetFindMeisho.TabIndex = 0
        Me.CheckB_TargetFindMeisho.Text = "名称等"
        Me.ToolTip1.SetToolTip(Me.CheckB_TargetFindMeisho, "クラス・教室・科目・先生の詳細設定の内容を変更します。")
        Me.CheckB_TargetFindMeisho.UseVisualStyleBackColor = True
        '
        'CheckB_TargetFindClass
        '
        Me.CheckB_TargetFindClass.AutoSize = True
        Me.CheckB_TargetFindClass.Location = New System.Drawing.Point(300, 47)
        Me.CheckB_TargetFindClass.Name = "CheckB_TargetFindClass"
        Me.CheckB_TargetFindClass.Size = New System.Drawing.Size(49, 16)
        Me.CheckB_TargetFindClass.TabIndex = 1
        Me.CheckB_TargetFindClass.Text = "クラス"
        Me.ToolTip1.SetToolTip(Me.CheckB_TargetFindClass, "クラスに関する内容を変更します。")
        Me.CheckB_TargetFindClass.UseVisualStyleBackColor = True
        '
        'CheckB_TargetFindRoom
        '
        Me.CheckB_TargetFindRoom.AutoSize = True
        Me.CheckB_TargetFindRoom.Location = New System.Drawing.Point(300, 69)
        Me.CheckB_TargetFindRoom.Name = "CheckB_TargetFindRoom"
        Me.CheckB_TargetFindRoom.Size = New System.Drawing.Size(48, 16)
        Me.CheckB_TargetFindRoom.TabIndex = 2
        Me.CheckB_TargetFindRoom.Text = "教室"
        Me.ToolTip1.SetToolTip(Me.CheckB_TargetFindRoom, "教室に関する内容を変更します。")
        Me.CheckB_TargetFindRoom.UseVisualStyleBackColor = True
        '
        'CheckB_TargetFindLesson
        '
        Me.CheckB_TargetFindLesson.AutoSize = True
        Me.CheckB_TargetFindLesson.Location = New System.Drawing.Point(300, 91)
        Me.CheckB_TargetFindLesson.Name = "CheckB_TargetFindLesson"
        Me.CheckB_TargetFindLesson.Size = New System.Drawing.Size(48, 16)
        Me.CheckB_TargetFindLesson.TabIndex = 3
        Me.CheckB_TargetFindLesson.Text = "科目"
        Me.ToolTip1.SetToolTip(Me.CheckB_TargetFindLesson, "科目に関する内容を変更します。")
        Me.CheckB_TargetFindLesson.UseVisualStyleBackColor = True
        '
        'CheckB_TargetFindTeach
        '
        Me.CheckB_TargetFindTeach.AutoSize = True
        Me.CheckB_TargetFindTeach.Location = New System.Drawing.Point(300, 113)
        Me.CheckB_TargetFindTeach.Name = "CheckB_TargetFindTeach"
        Me.CheckB_TargetFindTeach.Size = New System.Drawing.Size(48, 16)
        Me.CheckB_TargetFindTeach.TabIndex = 4
        Me.CheckB_TargetFindTeach.Text = "先生"
        Me.ToolTip1.SetToolTip(Me.CheckB_TargetFindTeach, "先生に関する内容を変更します。")
        Me.CheckB_TargetFindTeach.UseVisualStyleBackColor = True
        '
        'CheckB_TargetFindJUGYO
        '
        Me.CheckB_TargetFindJUGYO.AutoSize = True
        Me.CheckB_TargetFindJUGYO.Location = New System.Drawing.Point(16, 47)
        Me.CheckB_TargetFindJUGYO.Name = "CheckB_TargetFindJUGYO"
        Me.CheckB_TargetFindJUGYO.Size = New System.Drawing.Size(48, 16)
        Me.CheckB_TargetFindJUGYO.TabIndex = 5
        Me.CheckB_TargetFindJUGYO.Text = "授業"
        Me.ToolTip1.SetToolTip(Me.CheckB_TargetFindJUGYO, "授業の内容を変更します。")
        Me.CheckB_TargetFindJUGYO.UseVisualStyleBackColor = True
        '
        'CheckB_TargetFindSENTAKU
        '
        Me.CheckB_TargetFindSENTAKU.AutoSize = True
        Me.CheckB_TargetFindSENTAKU.Location = New System.Drawing.Point(16, 69)
        Me.CheckB_TargetFindSENTAKU.Name = "CheckB_TargetFindSENTAKU"
        Me.CheckB_TargetFindSENTAKU.Size = New System.Drawing.Size(134, 16)
        Me.CheckB_TargetFindSENTAKU.TabIndex = 6
        Me.CheckB_TargetFindSENTAKU.Text = "選択合同展開TT授業"
        Me.ToolTip1.SetToolTip(Me.CheckB_TargetFindSENTAKU, "選択合同展開TT授業の内容を変更します。")
        Me.CheckB_TargetFindSENTAKU.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "検索対象"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageFind)
        Me.TabControl1.Controls.Add(Me.TabPageReplace)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(492, 157)
        Me.TabControl1.TabIndex = 8
        '
        'TabPageFind
        '
        Me.TabPageFind.AccessibleName = ""
        Me.TabPageFind.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageFind.Controls.Add(Me.Label5)
        Me.TabPageFind.Controls.Add(Me.TextB_TargetTextF)
        Me.TabPageFind.Location = New System.Drawing.Point(4, 22)
        Me.TabPageFind.Name = "TabPageFind"
        Me.TabPageFind.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFind.Size = New System.Drawing.Size(484, 131)
        Me.TabPageFind.TabIndex = 0
        Me.TabPageFind.Text = "検索"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(29, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "検索する文字列　："
        '
        'TextB_TargetTextF
        '
        Me.TextB_TargetTextF.Location = New System.Drawing.Point(147, 20)
        Me.TextB_TargetTextF.Name = "TextB_TargetTextF"
        Me.TextB_TargetTextF.Size = New System.Drawing.Size(313, 19)
        Me.TextB_TargetTextF.TabIndex = 7
        '
        'TabPageReplace
        '
        Me.TabPageReplace.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageReplace.Controls.Add(Me.Label4)
        Me.TabPageReplace.Controls.Add(Me.Label3)
        Me.TabPageReplace.Controls.Add(Me.TextB_TargetTextH)
        Me.TabPageReplace.Controls.Add(Me.TextB_ReplaceText)
        Me.TabPageReplace.Controls.Add(Me.ComboB_ReplaceRoom)
        Me.TabPageReplace.Controls.Add(Me.ComboB_ReplaceLesson)
        Me.TabPageReplace.Controls.Add(Me.ComboB_ReplaceTeach)
        Me.TabPageReplace.Controls.Add(Me.ComboB_ReplaceClass)
        Me.TabPageReplace.Controls.Add(Me.ComboNen)
        Me.TabPageReplace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabPageReplace.Location = New System.Drawing.Point(4, 22)
        Me.TabPageReplace.Name = "TabPageReplace"
        Me.TabPageReplace.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageReplace.Size = New System.Drawing.Size(484, 131)
        Me.TabPageReplace.TabIndex = 1
        Me.TabPageReplace.Text = "置換"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "置換後の文字列　："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "検索する文字列　："
        '
        'TextB_TargetTextH
        '
        Me.TextB_TargetTextH.Location = New System.Drawing.Point(147, 20)
        Me.TextB_TargetTextH.Name = "TextB_TargetTextH"
        Me.TextB_TargetTextH.Size = New System.Drawing.Size(313, 19)
        Me.TextB_TargetTextH.TabIndex = 4
        '
        'TextB_ReplaceText
        '
        Me.TextB_ReplaceText.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.TextB_ReplaceText.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.TextB_ReplaceText.Location = New System.Drawing.Point(147, 67)
        Me.TextB_ReplaceText.Name = "TextB_ReplaceText"
        Me.TextB_ReplaceText.Size = New System.Drawing.Size(313, 19)
        Me.TextB_ReplaceText.TabIndex = 5
        '
        'ComboB_ReplaceRoom
        '
        Me.ComboB_ReplaceRoom.FormattingEnabled = True
        Me.ComboB_ReplaceRoom.Location = New System.Drawing.Point(147, 61)
        Me.ComboB_ReplaceRoom.Name = "ComboB_ReplaceRoom"
        Me.ComboB_ReplaceRoom.Size = New System.Drawing.Size(313, 20)
        Me.ComboB_ReplaceRoom.TabIndex = 1
        '
        'ComboB_ReplaceLesson
        '
        Me.ComboB_ReplaceLesson.FormattingEnabled = True
        Me.ComboB_ReplaceLesson.Location = New System.Drawing.Point(147, 72)
        Me.ComboB_ReplaceLesson.Name = "ComboB_ReplaceLesson"
        Me.ComboB_ReplaceLesson.Size = New System.Drawing.Size(313, 20)
        Me.ComboB_ReplaceLesson.TabIndex = 2
        '
        'ComboB_ReplaceTeach
        '
        Me.ComboB_ReplaceTeach.FormattingEnabled = True
        Me.ComboB_ReplaceTeach.Location = New System.Drawing.Point(147, 81)
        Me.ComboB_ReplaceTeach.Name = "ComboB_ReplaceTeach"
        Me.ComboB_ReplaceTeach.Size = New System.Drawing.Size(313, 20)
        Me.ComboB_ReplaceTeach.TabIndex = 3
        '
        'ComboB_ReplaceClass
        '
        Me.ComboB_ReplaceClass.FormattingEnabled = True
        Me.ComboB_ReplaceClass.Location = New System.Drawing.Point(147, 51)
        Me.ComboB_ReplaceClass.Name = "ComboB_ReplaceClass"
        Me.ComboB_ReplaceClass.Size = New System.Drawing.Size(313, 20)
        Me.ComboB_ReplaceClass.TabIndex = 0
        '
        'ComboNen
        '
        Me.ComboNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNen.FormattingEnabled = True
        Me.ComboNen.Location = New System.Drawing.Point(147, 92)
        Me.ComboNen.Name = "ComboNen"
        Me.ComboNen.Size = New System.Drawing.Size(313, 20)
        Me.ComboNen.TabIndex = 8
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(498, 341)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.CheckB_TargetFindJID)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.CheckB_TargetFindMeisho)
        Me.Panel2.Controls.Add(Me.CheckB_TargetFindSENTAKU)
        Me.Panel2.Controls.Add(Me.CheckB_TargetFindClass)
        Me.Panel2.Controls.Add(Me.CheckB_TargetFindJUGYO)
        Me.Panel2.Controls.Add(Me.CheckB_TargetFindRoom)
        Me.Panel2.Controls.Add(Me.CheckB_TargetFindTeach)
        Me.Panel2.Controls.Add(Me.CheckB_TargetFindLesson)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 206)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(492, 132)
        Me.Panel2.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(287, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "検索内訳"
        '
        'CheckB_TargetFindJID
        '
        Me.CheckB_TargetFindJID.AutoSize = True
        Me.CheckB_TargetFindJID.Location = New System.Drawing.Point(300, 25)
        Me.CheckB_TargetFindJID.Name = "CheckB_TargetFindJID"
        Me.CheckB_TargetFindJID.Size = New System.Drawing.Size(125, 16)
        Me.CheckB_TargetFindJID.TabIndex = 8
        Me.CheckB_TargetFindJID.Text = "授業ID・選択授業名"
        Me.ToolTip1.SetToolTip(Me.CheckB_TargetFindJID, "授業・選択合同展開TT授業の授業IDまたは" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "選択授業名等を変更します。")
        Me.CheckB_TargetFindJID.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(492, 157)
        Me.Panel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.Controls.Add(Me.ButtonCancel)
        Me.Panel3.Controls.Add(Me.Button_FindForward)
        Me.Panel3.Controls.Add(Me.Button_FindBackward)
        Me.Panel3.Controls.Add(Me.Button_ReplaceNext)
        Me.Panel3.Controls.Add(Me.Button_ReplaceAll)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 166)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(492, 34)
        Me.Panel3.TabIndex = 2
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(396, 1)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 30)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = "閉じる"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Button_FindForward
        '
        Me.Button_FindForward.Location = New System.Drawing.Point(272, 1)
        Me.Button_FindForward.Name = "Button_FindForward"
        Me.Button_FindForward.Size = New System.Drawing.Size(75, 30)
        Me.Button_FindForward.TabIndex = 5
        Me.Button_FindForward.Text = "次を検索(&F)"
        Me.Button_FindForward.UseVisualStyleBackColor = True
        '
        'Button_FindBackward
        '
        Me.Button_FindBackward.Location = New System.Drawing.Point(191, 1)
        Me.Button_FindBackward.Name = "Button_FindBackward"
        Me.Button_FindBackward.Size = New System.Drawing.Size(75, 30)
        Me.Button_FindBackward.TabIndex = 4
        Me.Button_FindBackward.Text = "前を検索(&B)"
        Me.Button_FindBackward.UseVisualStyleBackColor = True
        '
        'Button_ReplaceNext
        '
        Me.Button_ReplaceNext.Location = New System.Drawing.Point(104, 1)
        Me.Button_ReplaceNext.Name = "Button_ReplaceNext"
        Me.Button_ReplaceNext.Size = New System.Drawing.Size(75, 30)
        Me.Button_ReplaceNext.TabIndex = 3
        Me.Button_ReplaceNext.Text = "置換(&R)"
        Me.Button_ReplaceNext.UseVisualStyleBackColor = True
        '
        'Button_ReplaceAll
        '
        Me.Button_ReplaceAll.Location = New System.Drawing.Point(4, 1)
        Me.Button_ReplaceAll.Name = "Button_ReplaceAll"
        Me.Button_ReplaceAll.Size = New System.Drawing.Size(94, 30)
        Me.Button_ReplaceAll.TabIndex = 2
        Me.Button_ReplaceAll.Text = "すべて置換(&A)"
        Me.Button_ReplaceAll.UseVisualStyleBackColor = True
        Me.Button_ReplaceAll.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindNextToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(498, 24)
        Me.MenuStrip1.TabIndex = 10
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'FindNextToolStripMenuItem
        '
        Me.FindNextToolStripMenuItem.Name = "FindNextToolStripMenuItem"
        Me.FindNextToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.FindNextToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.FindNextToolStripMenuItem.Text = "FindNext"
        '
        'FrmCtrl_FH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(498, 341)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(514, 380)
        Me.Name = "FrmCtrl_FH"
        Me.ShowIcon = False
        Me.Text = "検索と置換"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageFind.ResumeLayout(False)
        Me.TabPageFind.PerformLayout()
        Me.TabPageReplace.ResumeLayout(False)
        Me.TabPageReplace.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CheckB_TargetFindMeisho As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_TargetFindClass As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_TargetFindRoom As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_TargetFindLesson As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_TargetFindTeach As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_TargetFindJUGYO As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_TargetFindSENTAKU As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageFind As System.Windows.Forms.TabPage
    Friend WithEvents TabPageReplace As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Button_FindBackward As System.Windows.Forms.Button
    Friend WithEvents Button_ReplaceNext As System.Windows.Forms.Button
    Friend WithEvents Button_ReplaceAll As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Button_FindForward As System.Windows.Forms.Button
    Friend WithEvents CheckB_TargetFindJID As System.Windows.Forms.CheckBox
    Friend WithEvents TextB_TargetTextH As System.Windows.Forms.TextBox
    Friend WithEvents TextB_ReplaceText As System.Windows.Forms.TextBox
    Friend WithEvents ComboB_ReplaceRoom As System.Windows.Forms.ComboBox
    Friend WithEvents ComboB_ReplaceLesson As System.Windows.Forms.ComboBox
    Friend WithEvents ComboB_ReplaceTeach As System.Windows.Forms.ComboBox
    Friend WithEvents ComboB_ReplaceClass As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextB_TargetTextF As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FindNextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboNen As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
