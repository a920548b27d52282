Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Partial Public Class frmTenav3
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmTenav3))
        ToolTip1 = New ToolTip(components)
        ButtonSetShitei = New Button()
        ButtonEditCurrentShitei = New Button()
        Command6 = New Button()
        Command8 = New Button()
        Frame4 = New GroupBox()
        _Option4_12 = New RadioButton()
        _Option4_10 = New RadioButton()
        _Option4_7 = New RadioButton()
        Frame3 = New GroupBox()
        _Check1_0 = New CheckBox()
        _Check1_1 = New CheckBox()
        _Check1_2 = New CheckBox()
        _Check1_3 = New CheckBox()
        Command9 = New Button()
        PictIcon2 = New PictureBox()
        Command7 = New Button()
        _Command2_1 = New Button()
        _Command2_0 = New Button()
        _Com1_0 = New Button()
        Pic1 = New PictureBox()
        Vbar = New VScrollBar()
        Hbar = New HScrollBar()
        Button1 = New Button()
        TableLayoutPanel1 = New TableLayoutPanel()
        Panel1 = New Panel()
        ComboB_Shitei = New ComboBox()
        Frame4.SuspendLayout()
        Frame3.SuspendLayout()
        CType(PictIcon2, ComponentModel.ISupportInitialize).BeginInit()
        CType(Pic1, ComponentModel.ISupportInitialize).BeginInit()
        TableLayoutPanel1.SuspendLayout()
        Panel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' ButtonSetShitei
        ' 
        ButtonSetShitei.Location = New Drawing.Point(530, 27)
        ButtonSetShitei.Name = "ButtonSetShitei"
        ButtonSetShitei.Size = New Drawing.Size(57, 19)
        ButtonSetShitei.TabIndex = 25
        ButtonSetShitei.Text = "記憶"
        ToolTip1.SetToolTip(ButtonSetShitei, "現在の画面サイズと情報を記憶します")
        ButtonSetShitei.UseVisualStyleBackColor = True
        ' 
        ' ButtonEditCurrentShitei
        ' 
        ButtonEditCurrentShitei.Location = New Drawing.Point(412, 5)
        ButtonEditCurrentShitei.Name = "ButtonEditCurrentShitei"
        ButtonEditCurrentShitei.Size = New Drawing.Size(127, 19)
        ButtonEditCurrentShitei.TabIndex = 26
        ButtonEditCurrentShitei.Text = "現在の表示内容を編集"
        ToolTip1.SetToolTip(ButtonEditCurrentShitei, "現在の情報を記憶します")
        ButtonEditCurrentShitei.UseVisualStyleBackColor = True
        ' 
        ' Command6
        ' 
        Command6.BackColor = SystemColors.Control
        Command6.Cursor = Cursors.Default
        Command6.FlatStyle = FlatStyle.System
        Command6.ForeColor = SystemColors.ControlText
        Command6.Location = New Drawing.Point(79, 11)
        Command6.Margin = New Padding(2)
        Command6.Name = "Command6"
        Command6.RightToLeft = RightToLeft.No
        Command6.Size = New Drawing.Size(86, 30)
        Command6.TabIndex = 22
        Command6.Text = "一手戻し"
        Command6.UseVisualStyleBackColor = False
        ' 
        ' Command8
        ' 
        Command8.BackColor = SystemColors.Control
        Command8.Cursor = Cursors.Default
        Command8.FlatStyle = FlatStyle.System
        Command8.ForeColor = SystemColors.ControlText
        Command8.Location = New Drawing.Point(79, 43)
        Command8.Margin = New Padding(2)
        Command8.Name = "Command8"
        Command8.RightToLeft = RightToLeft.No
        Command8.Size = New Drawing.Size(86, 30)
        Command8.TabIndex = 21
        Command8.Text = "一手戻しUndo"
        Command8.UseVisualStyleBackColor = False
        ' 
        ' Frame4
        ' 
        Frame4.BackColor = SystemColors.Control
        Frame4.Controls.Add(_Option4_12)
        Frame4.Controls.Add(_Option4_10)
        Frame4.Controls.Add(_Option4_7)
        Frame4.Font = New Drawing.Font("ＭＳ Ｐゴシック", 6F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        Frame4.ForeColor = SystemColors.ControlText
        Frame4.Location = New Drawing.Point(289, 51)
        Frame4.Margin = New Padding(2)
        Frame4.Name = "Frame4"
        Frame4.Padding = New Padding(0)
        Frame4.RightToLeft = RightToLeft.No
        Frame4.Size = New Drawing.Size(120, 26)
        Frame4.TabIndex = 17
        Frame4.TabStop = False
        Frame4.Text = "文字サイズ"
        ' 
        ' _Option4_12
        ' 
        _Option4_12.BackColor = SystemColors.Control
        _Option4_12.Cursor = Cursors.Default
        _Option4_12.FlatStyle = FlatStyle.System
        _Option4_12.Font = New Drawing.Font("ＭＳ Ｐゴシック", 6F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        _Option4_12.ForeColor = SystemColors.ControlText
        _Option4_12.Location = New Drawing.Point(6, 10)
        _Option4_12.Margin = New Padding(2)
        _Option4_12.Name = "_Option4_12"
        _Option4_12.RightToLeft = RightToLeft.No
        _Option4_12.Size = New Drawing.Size(34, 12)
        _Option4_12.TabIndex = 20
        _Option4_12.TabStop = True
        _Option4_12.Tag = 12
        _Option4_12.Text = "大"
        _Option4_12.UseVisualStyleBackColor = False
        ' 
        ' _Option4_10
        ' 
        _Option4_10.BackColor = SystemColors.Control
        _Option4_10.Cursor = Cursors.Default
        _Option4_10.FlatStyle = FlatStyle.System
        _Option4_10.Font = New Drawing.Font("ＭＳ Ｐゴシック", 6F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        _Option4_10.ForeColor = SystemColors.ControlText
        _Option4_10.Location = New Drawing.Point(44, 10)
        _Option4_10.Margin = New Padding(2)
        _Option4_10.Name = "_Option4_10"
        _Option4_10.RightToLeft = RightToLeft.No
        _Option4_10.Size = New Drawing.Size(34, 12)
        _Option4_10.TabIndex = 19
        _Option4_10.TabStop = True
        _Option4_10.Tag = 10
        _Option4_10.Text = "中"
        _Option4_10.UseVisualStyleBackColor = False
        ' 
        ' _Option4_7
        ' 
        _Option4_7.BackColor = SystemColors.Control
        _Option4_7.Cursor = Cursors.Default
        _Option4_7.FlatStyle = FlatStyle.System
        _Option4_7.Font = New Drawing.Font("ＭＳ Ｐゴシック", 6F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        _Option4_7.ForeColor = SystemColors.ControlText
        _Option4_7.Location = New Drawing.Point(78, 10)
        _Option4_7.Margin = New Padding(2)
        _Option4_7.Name = "_Option4_7"
        _Option4_7.RightToLeft = RightToLeft.No
        _Option4_7.Size = New Drawing.Size(34, 12)
        _Option4_7.TabIndex = 18
        _Option4_7.TabStop = True
        _Option4_7.Tag = 7
        _Option4_7.Text = "小"
        _Option4_7.UseVisualStyleBackColor = False
        ' 
        ' Frame3
        ' 
        Frame3.BackColor = SystemColors.Control
        Frame3.Controls.Add(_Check1_0)
        Frame3.Controls.Add(_Check1_1)
        Frame3.Controls.Add(_Check1_2)
        Frame3.Controls.Add(_Check1_3)
        Frame3.ForeColor = SystemColors.ControlText
        Frame3.Location = New Drawing.Point(169, 3)
        Frame3.Margin = New Padding(2)
        Frame3.Name = "Frame3"
        Frame3.Padding = New Padding(0)
        Frame3.RightToLeft = RightToLeft.No
        Frame3.Size = New Drawing.Size(114, 72)
        Frame3.TabIndex = 12
        Frame3.TabStop = False
        Frame3.Text = "表示項目"
        ' 
        ' _Check1_0
        ' 
        _Check1_0.BackColor = SystemColors.Control
        _Check1_0.Checked = True
        _Check1_0.CheckState = CheckState.Checked
        _Check1_0.Cursor = Cursors.Default
        _Check1_0.ForeColor = SystemColors.ControlText
        _Check1_0.Location = New Drawing.Point(4, 12)
        _Check1_0.Margin = New Padding(2)
        _Check1_0.Name = "_Check1_0"
        _Check1_0.RightToLeft = RightToLeft.No
        _Check1_0.Size = New Drawing.Size(106, 14)
        _Check1_0.TabIndex = 16
        _Check1_0.Tag = 0
        _Check1_0.Text = "先生名/クラス名"
        _Check1_0.UseVisualStyleBackColor = False
        ' 
        ' _Check1_1
        ' 
        _Check1_1.BackColor = SystemColors.Control
        _Check1_1.Checked = True
        _Check1_1.CheckState = CheckState.Checked
        _Check1_1.Cursor = Cursors.Default
        _Check1_1.ForeColor = SystemColors.ControlText
        _Check1_1.Location = New Drawing.Point(4, 27)
        _Check1_1.Margin = New Padding(2)
        _Check1_1.Name = "_Check1_1"
        _Check1_1.RightToLeft = RightToLeft.No
        _Check1_1.Size = New Drawing.Size(80, 14)
        _Check1_1.TabIndex = 15
        _Check1_1.Tag = 1
        _Check1_1.Text = "科目(選択)名"
        _Check1_1.UseVisualStyleBackColor = False
        ' 
        ' _Check1_2
        ' 
        _Check1_2.BackColor = SystemColors.Control
        _Check1_2.Cursor = Cursors.Default
        _Check1_2.ForeColor = SystemColors.ControlText
        _Check1_2.Location = New Drawing.Point(4, 56)
        _Check1_2.Margin = New Padding(2)
        _Check1_2.Name = "_Check1_2"
        _Check1_2.RightToLeft = RightToLeft.No
        _Check1_2.Size = New Drawing.Size(74, 14)
        _Check1_2.TabIndex = 14
        _Check1_2.Tag = 2
        _Check1_2.Text = "授業ID"
        _Check1_2.UseVisualStyleBackColor = False
        ' 
        ' _Check1_3
        ' 
        _Check1_3.BackColor = SystemColors.Control
        _Check1_3.Cursor = Cursors.Default
        _Check1_3.ForeColor = SystemColors.ControlText
        _Check1_3.Location = New Drawing.Point(4, 42)
        _Check1_3.Margin = New Padding(2)
        _Check1_3.Name = "_Check1_3"
        _Check1_3.RightToLeft = RightToLeft.No
        _Check1_3.Size = New Drawing.Size(106, 14)
        _Check1_3.TabIndex = 13
        _Check1_3.Tag = 3
        _Check1_3.Text = "教室名/クラス名"
        _Check1_3.UseVisualStyleBackColor = False
        ' 
        ' Command9
        ' 
        Command9.BackColor = SystemColors.Control
        Command9.Cursor = Cursors.Default
        Command9.FlatStyle = FlatStyle.System
        Command9.ForeColor = SystemColors.ControlText
        Command9.Location = New Drawing.Point(285, 5)
        Command9.Margin = New Padding(2)
        Command9.Name = "Command9"
        Command9.RightToLeft = RightToLeft.No
        Command9.Size = New Drawing.Size(60, 18)
        Command9.TabIndex = 11
        Command9.Text = "横幅一杯"
        Command9.UseVisualStyleBackColor = False
        ' 
        ' PictIcon2
        ' 
        PictIcon2.BackColor = SystemColors.Window
        PictIcon2.Cursor = Cursors.Default
        PictIcon2.Font = New Drawing.Font("ＭＳ Ｐゴシック", 9F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        PictIcon2.ForeColor = SystemColors.WindowText
        PictIcon2.Location = New Drawing.Point(537, 25)
        PictIcon2.Margin = New Padding(2)
        PictIcon2.Name = "PictIcon2"
        PictIcon2.RightToLeft = RightToLeft.No
        PictIcon2.Size = New Drawing.Size(18, 10)
        PictIcon2.TabIndex = 10
        PictIcon2.TabStop = False
        PictIcon2.Visible = False
        ' 
        ' Command7
        ' 
        Command7.BackColor = SystemColors.Control
        Command7.Cursor = Cursors.Default
        Command7.FlatStyle = FlatStyle.System
        Command7.ForeColor = SystemColors.ControlText
        Command7.Location = New Drawing.Point(347, 5)
        Command7.Margin = New Padding(2)
        Command7.Name = "Command7"
        Command7.RightToLeft = RightToLeft.No
        Command7.Size = New Drawing.Size(60, 18)
        Command7.TabIndex = 9
        Command7.Text = "全体表示"
        Command7.UseVisualStyleBackColor = False
        ' 
        ' _Command2_1
        ' 
        _Command2_1.BackColor = SystemColors.Control
        _Command2_1.Cursor = Cursors.Default
        _Command2_1.FlatStyle = FlatStyle.System
        _Command2_1.Font = New Drawing.Font("ＭＳ Ｐゴシック", 9F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        _Command2_1.ForeColor = SystemColors.ControlText
        _Command2_1.Location = New Drawing.Point(347, 25)
        _Command2_1.Margin = New Padding(2)
        _Command2_1.Name = "_Command2_1"
        _Command2_1.RightToLeft = RightToLeft.No
        _Command2_1.Size = New Drawing.Size(60, 16)
        _Command2_1.TabIndex = 8
        _Command2_1.Tag = 1
        _Command2_1.Text = ">>|"
        _Command2_1.UseVisualStyleBackColor = False
        ' 
        ' _Command2_0
        ' 
        _Command2_0.BackColor = SystemColors.Control
        _Command2_0.Cursor = Cursors.Default
        _Command2_0.FlatStyle = FlatStyle.System
        _Command2_0.Font = New Drawing.Font("ＭＳ Ｐゴシック", 9F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        _Command2_0.ForeColor = SystemColors.ControlText
        _Command2_0.Location = New Drawing.Point(285, 25)
        _Command2_0.Margin = New Padding(2)
        _Command2_0.Name = "_Command2_0"
        _Command2_0.RightToLeft = RightToLeft.No
        _Command2_0.Size = New Drawing.Size(60, 16)
        _Command2_0.TabIndex = 7
        _Command2_0.Tag = 0
        _Command2_0.Text = "|<<"
        _Command2_0.UseVisualStyleBackColor = False
        ' 
        ' _Com1_0
        ' 
        _Com1_0.BackColor = SystemColors.Control
        _Com1_0.Cursor = Cursors.Default
        _Com1_0.FlatStyle = FlatStyle.System
        _Com1_0.Font = New Drawing.Font("ＭＳ Ｐゴシック", 9F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        _Com1_0.ForeColor = SystemColors.ControlText
        _Com1_0.Location = New Drawing.Point(5, 11)
        _Com1_0.Margin = New Padding(2)
        _Com1_0.Name = "_Com1_0"
        _Com1_0.RightToLeft = RightToLeft.No
        _Com1_0.Size = New Drawing.Size(74, 42)
        _Com1_0.TabIndex = 6
        _Com1_0.Tag = 0
        _Com1_0.Text = "閉じる"
        _Com1_0.UseVisualStyleBackColor = False
        ' 
        ' Pic1
        ' 
        Pic1.BackColor = SystemColors.ActiveBorder
        Pic1.BorderStyle = BorderStyle.FixedSingle
        Pic1.Cursor = Cursors.Default
        Pic1.Dock = DockStyle.Fill
        Pic1.Font = New Drawing.Font("ＭＳ Ｐゴシック", 9F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        Pic1.ForeColor = Color.Black
        Pic1.Location = New Drawing.Point(2, 83)
        Pic1.Margin = New Padding(2)
        Pic1.MinimumSize = New Drawing.Size(10, 10)
        Pic1.Name = "Pic1"
        Pic1.RightToLeft = RightToLeft.No
        Pic1.Size = New Drawing.Size(733, 201)
        Pic1.TabIndex = 5
        Pic1.TabStop = False
        Pic1.Tag = 0
        ' 
        ' Vbar
        ' 
        Vbar.Cursor = Cursors.Default
        Vbar.Location = New Drawing.Point(737, 81)
        Vbar.Maximum = 32776
        Vbar.Name = "Vbar"
        Vbar.Size = New Drawing.Size(17, 122)
        Vbar.TabIndex = 4
        Vbar.Value = 1
        ' 
        ' Hbar
        ' 
        Hbar.Cursor = Cursors.Default
        Hbar.Location = New Drawing.Point(0, 286)
        Hbar.Maximum = 32776
        Hbar.Name = "Hbar"
        Hbar.RightToLeft = RightToLeft.No
        Hbar.Size = New Drawing.Size(106, 17)
        Hbar.TabIndex = 3
        ' 
        ' Button1
        ' 
        Button1.BackColor = SystemColors.Control
        Button1.Cursor = Cursors.Default
        Button1.FlatStyle = FlatStyle.System
        Button1.Font = New Drawing.Font("ＭＳ Ｐゴシック", 9F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        Button1.ForeColor = SystemColors.ControlText
        Button1.Location = New Drawing.Point(5, 53)
        Button1.Margin = New Padding(2)
        Button1.Name = "Button1"
        Button1.RightToLeft = RightToLeft.No
        Button1.Size = New Drawing.Size(74, 18)
        Button1.TabIndex = 23
        Button1.Tag = 0
        Button1.Text = "タイル表示へ"
        Button1.UseVisualStyleBackColor = False
        ' 
        ' TableLayoutPanel1
        ' 
        TableLayoutPanel1.ColumnCount = 2
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel1.Controls.Add(Hbar, 0, 2)
        TableLayoutPanel1.Controls.Add(Pic1, 0, 1)
        TableLayoutPanel1.Controls.Add(Vbar, 1, 1)
        TableLayoutPanel1.Controls.Add(Panel1, 0, 0)
        TableLayoutPanel1.Dock = DockStyle.Fill
        TableLayoutPanel1.Location = New Drawing.Point(0, 0)
        TableLayoutPanel1.Margin = New Padding(1)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 3
        TableLayoutPanel1.RowStyles.Add(New RowStyle())
        TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        TableLayoutPanel1.RowStyles.Add(New RowStyle())
        TableLayoutPanel1.Size = New Drawing.Size(754, 303)
        TableLayoutPanel1.TabIndex = 24
        ' 
        ' Panel1
        ' 
        Panel1.AutoSize = True
        TableLayoutPanel1.SetColumnSpan(Panel1, 2)
        Panel1.Controls.Add(ButtonEditCurrentShitei)
        Panel1.Controls.Add(ButtonSetShitei)
        Panel1.Controls.Add(ComboB_Shitei)
        Panel1.Controls.Add(_Com1_0)
        Panel1.Controls.Add(Button1)
        Panel1.Controls.Add(_Command2_0)
        Panel1.Controls.Add(Command6)
        Panel1.Controls.Add(_Command2_1)
        Panel1.Controls.Add(Command8)
        Panel1.Controls.Add(Command7)
        Panel1.Controls.Add(Frame4)
        Panel1.Controls.Add(PictIcon2)
        Panel1.Controls.Add(Frame3)
        Panel1.Controls.Add(Command9)
        Panel1.Dock = DockStyle.Fill
        Panel1.Location = New Drawing.Point(1, 1)
        Panel1.Margin = New Padding(1)
        Panel1.Name = "Panel1"
        Panel1.Size = New Drawing.Size(752, 79)
        Panel1.TabIndex = 5
        ' 
        ' ComboB_Shitei
        ' 
        ComboB_Shitei.FormattingEnabled = True
        ComboB_Shitei.Location = New Drawing.Point(412, 28)
        ComboB_Shitei.Name = "ComboB_Shitei"
        ComboB_Shitei.Size = New Drawing.Size(112, 18)
        ComboB_Shitei.TabIndex = 24
        ' 
        ' frmTenav3
        ' 
        AutoScaleDimensions = New Drawing.SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        BackColor = SystemColors.Control
        ClientSize = New Drawing.Size(754, 303)
        Controls.Add(TableLayoutPanel1)
        Cursor = Cursors.Default
        Font = New Drawing.Font("ＭＳ Ｐゴシック", 7.8F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(128))
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Location = New Drawing.Point(4, 25)
        Margin = New Padding(2)
        MinimumSize = New Drawing.Size(307, 168)
        Name = "frmTenav3"
        RightToLeft = RightToLeft.No
        StartPosition = FormStartPosition.WindowsDefaultBounds
        Text = "関連情報の一覧表示"
        Frame4.ResumeLayout(False)
        Frame3.ResumeLayout(False)
        CType(PictIcon2, ComponentModel.ISupportInitialize).EndInit()
        CType(Pic1, ComponentModel.ISupportInitialize).EndInit()
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        Panel1.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Horizontal tilt-wheel messages are turned into steps of Hbar through FireHScroll and
    ''' ChangeHScroll; every other message passes straight to the base handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)


        ' Holding both Ctrl and Alt skips tilt handling.
        If (Control.ModifierKeys And Keys.Control) <> Keys.Control OrElse Not ((Control.ModifierKeys And Keys.Alt) = Keys.Alt) Then
            ' WM_MOUSEHWHEEL is handled here only when tilt support is on and the message
            ' is aimed at this form.
            If Define.GintTiltWheel > 0 AndAlso m.Msg = WM_MOUSEHWHEEL AndAlso m.HWnd = Me.Handle AndAlso
                             (Hbar.Visible = True OrElse Hbar.Visible = True) Then
                MyBase.WndProc(m)

                ' ChangeHScroll moves Hbar.Value by 10, 5 or 1 according to Hbar.Maximum.
                FireHScroll(m.WParam, m.LParam, Hbar)

                ' Refresh repaints the form at once so the new scroll position is shown.
                Me.Refresh()
                ' Returning here stops the base handler from seeing the message twice.
                Return
            End If
        End If
        MyBase.WndProc(m)


    End Sub
    ''' <summary>
    ''' Only the high word of wParam decides the direction.
    ''' </summary>
    Sub FireHScroll(ByVal wParam As System.IntPtr, ByVal lParam As IntPtr, ByRef HB As HScrollBar)
        ' High word of wParam, 0 to 65535; wParam &H00780000 gives 120. Only its sign is passed
        ' on, as 120 to scroll right and 1 to scroll left.
        Dim temp As Long = (CLng(wParam) >> 16) And &HFFFF&  '整数ではなく　long
        ' For example, wParam &HFF880000 gives 65416, at least &H8000, so 1 is passed and the bar
        ' steps back.
        ChangeHScroll(If(temp < &H8000, 120, 1), HB)
    End Sub
End Class
