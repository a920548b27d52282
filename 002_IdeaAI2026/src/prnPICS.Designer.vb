<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrnPICS
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrnPICS))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelPic = New System.Windows.Forms.Panel()
        Me.Pic1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtpath = New REMOVEcrlfTextBox()
        Me.btnFileFind = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbDaysTo = New System.Windows.Forms.ComboBox()
        Me.CmbDaysFrom = New System.Windows.Forms.ComboBox()
        Me.CmbOutFrom = New System.Windows.Forms.ComboBox()
        Me.CmbOutTo = New System.Windows.Forms.ComboBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me._Check1_0 = New System.Windows.Forms.CheckBox()
        Me._Check1_1 = New System.Windows.Forms.CheckBox()
        Me._Check1_2 = New System.Windows.Forms.CheckBox()
        Me._Check1_3 = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.BtnRefresh = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChkBlue = New System.Windows.Forms.CheckBox()
        Me.chkRedYellow = New System.Windows.Forms.CheckBox()
        Me.chkAntiAliasing = New System.Windows.Forms.CheckBox()
        Me.Panel5_1 = New System.Windows.Forms.Panel()
        Me.txtYDiff = New REMOVEcrlfTextBox()
        Me.txtXDiff = New REMOVEcrlfTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel5_0 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPicHoriz = New REMOVEcrlfTextBox()
        Me.txtPicVert = New REMOVEcrlfTextBox()
        Me.Option5_0 = New System.Windows.Forms.RadioButton()
        Me.txtDPI = New REMOVEcrlfTextBox()
        Me.Option5_1 = New System.Windows.Forms.RadioButton()
        Me.chkDPI = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelPic.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel5_1.SuspendLayout()
        Me.Panel5_0.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PanelPic, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.StatusStrip1, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(759, 530)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'PanelPic
        '
        Me.PanelPic.AutoScroll = True
        Me.PanelPic.Controls.Add(Me.Pic1)
        Me.PanelPic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPic.Location = New System.Drawing.Point(199, 63)
        Me.PanelPic.Name = "PanelPic"
        Me.PanelPic.Size = New System.Drawing.Size(557, 442)
        Me.PanelPic.TabIndex = 0
        '
        'Pic1
        '
        Me.Pic1.BackColor = System.Drawing.Color.Transparent
        Me.Pic1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Pic1.Location = New System.Drawing.Point(0, 0)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.Size = New System.Drawing.Size(557, 465)
        Me.Pic1.TabIndex = 0
        '
        'Panel2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 2)
        Me.Panel2.Controls.Add(Me.BtnClose)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.txtpath)
        Me.Panel2.Controls.Add(Me.btnFileFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(753, 54)
        Me.Panel2.TabIndex = 1
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClose.Location = New System.Drawing.Point(6, 6)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(75, 23)
        Me.BtnClose.TabIndex = 8
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(205, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "保存した場所："
        '
        'txtpath
        '
        Me.txtpath.Location = New System.Drawing.Point(288, 14)
        Me.txtpath.Name = "txtpath"
        Me.txtpath.ReadOnly = True
        Me.txtpath.Size = New System.Drawing.Size(297, 19)
        Me.txtpath.TabIndex = 6
        '
        'btnFileFind
        '
        Me.btnFileFind.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFileFind.Location = New System.Drawing.Point(591, 6)
        Me.btnFileFind.Name = "btnFileFind"
        Me.btnFileFind.Size = New System.Drawing.Size(153, 42)
        Me.btnFileFind.TabIndex = 5
        Me.btnFileFind.Text = "画像出力" & Global.Microsoft.VisualBasic.ChrW(12288) & "＆" & Global.Microsoft.VisualBasic.ChrW(12288) & "保存"
        Me.btnFileFind.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TabControl1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 63)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(190, 442)
        Me.Panel3.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(190, 442)
        Me.TabControl1.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Controls.Add(Me.Frame5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage1.Size = New System.Drawing.Size(182, 416)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "出力内容"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CmbDaysTo)
        Me.GroupBox1.Controls.Add(Me.CmbDaysFrom)
        Me.GroupBox1.Controls.Add(Me.CmbOutFrom)
        Me.GroupBox1.Controls.Add(Me.CmbOutTo)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 220)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(134, 167)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "出力範囲"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(104, 139)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 12)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "まで"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(89, 113)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(23, 12)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "から"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 12)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "・出力する範囲の指定"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(104, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 12)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "まで"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(89, 38)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(23, 12)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "から"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 12)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "・曜日の指定"
        '
        'CmbDaysTo
        '
        Me.CmbDaysTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDaysTo.FormattingEnabled = True
        Me.CmbDaysTo.Location = New System.Drawing.Point(19, 61)
        Me.CmbDaysTo.Name = "CmbDaysTo"
        Me.CmbDaysTo.Size = New System.Drawing.Size(79, 20)
        Me.CmbDaysTo.TabIndex = 1
        '
        'CmbDaysFrom
        '
        Me.CmbDaysFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDaysFrom.FormattingEnabled = True
        Me.CmbDaysFrom.Location = New System.Drawing.Point(4, 35)
        Me.CmbDaysFrom.Name = "CmbDaysFrom"
        Me.CmbDaysFrom.Size = New System.Drawing.Size(79, 20)
        Me.CmbDaysFrom.TabIndex = 0
        '
        'CmbOutFrom
        '
        Me.CmbOutFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOutFrom.FormattingEnabled = True
        Me.CmbOutFrom.Location = New System.Drawing.Point(4, 110)
        Me.CmbOutFrom.Name = "CmbOutFrom"
        Me.CmbOutFrom.Size = New System.Drawing.Size(79, 20)
        Me.CmbOutFrom.TabIndex = 2
        '
        'CmbOutTo
        '
        Me.CmbOutTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOutTo.FormattingEnabled = True
        Me.CmbOutTo.Location = New System.Drawing.Point(19, 136)
        Me.CmbOutTo.Name = "CmbOutTo"
        Me.CmbOutTo.Size = New System.Drawing.Size(79, 20)
        Me.CmbOutTo.TabIndex = 3
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Option1_2)
        Me.Frame1.Controls.Add(Me._Option1_0)
        Me.Frame1.Controls.Add(Me._Option1_1)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 19)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(134, 94)
        Me.Frame1.TabIndex = 13
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "出力する一覧表示"
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(10, 62)
        Me._Option1_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(112, 18)
        Me._Option1_2.TabIndex = 11
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "教室一覧"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_0.Location = New System.Drawing.Point(10, 18)
        Me._Option1_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(112, 18)
        Me._Option1_0.TabIndex = 9
        Me._Option1_0.Tag = 0
        Me._Option1_0.Text = "先生一覧"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_1.Location = New System.Drawing.Point(10, 40)
        Me._Option1_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(112, 18)
        Me._Option1_1.TabIndex = 10
        Me._Option1_1.Tag = 1
        Me._Option1_1.Text = "クラス一覧"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._Check1_0)
        Me.Frame5.Controls.Add(Me._Check1_1)
        Me.Frame5.Controls.Add(Me._Check1_2)
        Me.Frame5.Controls.Add(Me._Check1_3)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(16, 120)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(134, 94)
        Me.Frame5.TabIndex = 14
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "出力項目"
        '
        '_Check1_0
        '
        Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_0.Checked = True
        Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_0.Location = New System.Drawing.Point(6, 14)
        Me._Check1_0.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Check1_0.Name = "_Check1_0"
        Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_0.Size = New System.Drawing.Size(74, 16)
        Me._Check1_0.TabIndex = 12
        Me._Check1_0.Tag = 0
        Me._Check1_0.Text = "先生名"
        Me._Check1_0.UseVisualStyleBackColor = False
        '
        '_Check1_1
        '
        Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_1.Checked = True
        Me._Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_1.Location = New System.Drawing.Point(6, 32)
        Me._Check1_1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Check1_1.Name = "_Check1_1"
        Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_1.Size = New System.Drawing.Size(80, 16)
        Me._Check1_1.TabIndex = 13
        Me._Check1_1.Tag = 1
        Me._Check1_1.Text = "科目(選択)名"
        Me._Check1_1.UseVisualStyleBackColor = False
        '
        '_Check1_2
        '
        Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_2.Location = New System.Drawing.Point(6, 68)
        Me._Check1_2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Check1_2.Name = "_Check1_2"
        Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_2.Size = New System.Drawing.Size(74, 16)
        Me._Check1_2.TabIndex = 15
        Me._Check1_2.Tag = 2
        Me._Check1_2.Text = "授業ID"
        Me._Check1_2.UseVisualStyleBackColor = False
        '
        '_Check1_3
        '
        Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_3.Location = New System.Drawing.Point(6, 50)
        Me._Check1_3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me._Check1_3.Name = "_Check1_3"
        Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_3.Size = New System.Drawing.Size(74, 16)
        Me._Check1_3.TabIndex = 14
        Me._Check1_3.Tag = 3
        Me._Check1_3.Text = "教室名"
        Me._Check1_3.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.BtnRefresh)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage2.Size = New System.Drawing.Size(182, 416)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "出力方法"
        '
        'BtnRefresh
        '
        Me.BtnRefresh.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnRefresh.Location = New System.Drawing.Point(3, 390)
        Me.BtnRefresh.Name = "BtnRefresh"
        Me.BtnRefresh.Size = New System.Drawing.Size(176, 23)
        Me.BtnRefresh.TabIndex = 20
        Me.BtnRefresh.Text = "プレビューを更新"
        Me.BtnRefresh.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChkBlue)
        Me.GroupBox2.Controls.Add(Me.chkRedYellow)
        Me.GroupBox2.Controls.Add(Me.chkAntiAliasing)
        Me.GroupBox2.Controls.Add(Me.Panel5_1)
        Me.GroupBox2.Controls.Add(Me.Panel5_0)
        Me.GroupBox2.Controls.Add(Me.Option5_0)
        Me.GroupBox2.Controls.Add(Me.txtDPI)
        Me.GroupBox2.Controls.Add(Me.Option5_1)
        Me.GroupBox2.Controls.Add(Me.chkDPI)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(176, 312)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "画像の出力方法"
        '
        'ChkBlue
        '
        Me.ChkBlue.AutoSize = True
        Me.ChkBlue.Location = New System.Drawing.Point(10, 275)
        Me.ChkBlue.Name = "ChkBlue"
        Me.ChkBlue.Size = New System.Drawing.Size(152, 28)
        Me.ChkBlue.TabIndex = 23
        Me.ChkBlue.Text = "記憶している変更を青枠で" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "表示する"
        Me.ChkBlue.UseVisualStyleBackColor = True
        '
        'chkRedYellow
        '
        Me.chkRedYellow.AutoSize = True
        Me.chkRedYellow.Location = New System.Drawing.Point(10, 255)
        Me.chkRedYellow.Name = "chkRedYellow"
        Me.chkRedYellow.Size = New System.Drawing.Size(130, 16)
        Me.chkRedYellow.TabIndex = 22
        Me.chkRedYellow.Text = "赤枠・黄枠を表示する"
        Me.chkRedYellow.UseVisualStyleBackColor = True
        '
        'chkAntiAliasing
        '
        Me.chkAntiAliasing.AutoSize = True
        Me.chkAntiAliasing.Location = New System.Drawing.Point(10, 229)
        Me.chkAntiAliasing.Name = "chkAntiAliasing"
        Me.chkAntiAliasing.Size = New System.Drawing.Size(146, 16)
        Me.chkAntiAliasing.TabIndex = 21
        Me.chkAntiAliasing.Text = "アンチエイリアスを使用する"
        Me.chkAntiAliasing.UseVisualStyleBackColor = True
        '
        'Panel5_1
        '
        Me.Panel5_1.Controls.Add(Me.txtYDiff)
        Me.Panel5_1.Controls.Add(Me.txtXDiff)
        Me.Panel5_1.Controls.Add(Me.Label4)
        Me.Panel5_1.Controls.Add(Me.Label3)
        Me.Panel5_1.Location = New System.Drawing.Point(6, 112)
        Me.Panel5_1.Name = "Panel5_1"
        Me.Panel5_1.Size = New System.Drawing.Size(167, 52)
        Me.Panel5_1.TabIndex = 20
        '
        'txtYDiff
        '
        Me.txtYDiff.Location = New System.Drawing.Point(73, 4)
        Me.txtYDiff.Name = "txtYDiff"
        Me.txtYDiff.Size = New System.Drawing.Size(78, 19)
        Me.txtYDiff.TabIndex = 9
        '
        'txtXDiff
        '
        Me.txtXDiff.Location = New System.Drawing.Point(73, 29)
        Me.txtXDiff.Name = "txtXDiff"
        Me.txtXDiff.Size = New System.Drawing.Size(78, 19)
        Me.txtXDiff.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "横（ピクセル）"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "縦（ピクセル）"
        '
        'Panel5_0
        '
        Me.Panel5_0.Controls.Add(Me.Label1)
        Me.Panel5_0.Controls.Add(Me.Label2)
        Me.Panel5_0.Controls.Add(Me.txtPicHoriz)
        Me.Panel5_0.Controls.Add(Me.txtPicVert)
        Me.Panel5_0.Location = New System.Drawing.Point(6, 36)
        Me.Panel5_0.Name = "Panel5_0"
        Me.Panel5_0.Size = New System.Drawing.Size(167, 51)
        Me.Panel5_0.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "縦（ピクセル）"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "横（ピクセル）"
        '
        'txtPicHoriz
        '
        Me.txtPicHoriz.Location = New System.Drawing.Point(73, 29)
        Me.txtPicHoriz.Name = "txtPicHoriz"
        Me.txtPicHoriz.Size = New System.Drawing.Size(78, 19)
        Me.txtPicHoriz.TabIndex = 1
        '
        'txtPicVert
        '
        Me.txtPicVert.Location = New System.Drawing.Point(73, 4)
        Me.txtPicVert.Name = "txtPicVert"
        Me.txtPicVert.Size = New System.Drawing.Size(78, 19)
        Me.txtPicVert.TabIndex = 0
        '
        'Option5_0
        '
        Me.Option5_0.AutoSize = True
        Me.Option5_0.Location = New System.Drawing.Point(10, 17)
        Me.Option5_0.Name = "Option5_0"
        Me.Option5_0.Size = New System.Drawing.Size(151, 16)
        Me.Option5_0.TabIndex = 15
        Me.Option5_0.TabStop = True
        Me.Option5_0.Text = "画像サイズを指定して出力"
        Me.Option5_0.UseVisualStyleBackColor = True
        '
        'txtDPI
        '
        Me.txtDPI.Location = New System.Drawing.Point(85, 195)
        Me.txtDPI.Name = "txtDPI"
        Me.txtDPI.Size = New System.Drawing.Size(78, 19)
        Me.txtDPI.TabIndex = 17
        '
        'Option5_1
        '
        Me.Option5_1.AutoSize = True
        Me.Option5_1.Location = New System.Drawing.Point(10, 92)
        Me.Option5_1.Name = "Option5_1"
        Me.Option5_1.Size = New System.Drawing.Size(149, 16)
        Me.Option5_1.TabIndex = 16
        Me.Option5_1.TabStop = True
        Me.Option5_1.Text = "駒のサイズを指定して出力"
        Me.Option5_1.UseVisualStyleBackColor = True
        '
        'chkDPI
        '
        Me.chkDPI.AutoSize = True
        Me.chkDPI.Location = New System.Drawing.Point(10, 175)
        Me.chkDPI.Name = "chkDPI"
        Me.chkDPI.Size = New System.Drawing.Size(106, 16)
        Me.chkDPI.TabIndex = 13
        Me.chkDPI.Text = "DPI値を設定する"
        Me.chkDPI.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(29, 198)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 12)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "DPI値"
        '
        'StatusStrip1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.StatusStrip1, 2)
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 508)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(759, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(642, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Step = 1
        Me.ToolStripProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'PrnPICS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(1, 1)
        Me.CancelButton = Me.BtnClose
        Me.ClientSize = New System.Drawing.Size(759, 530)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PrnPICS"
        Me.Text = "画像出力"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.PanelPic.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel5_1.ResumeLayout(False)
        Me.Panel5_1.PerformLayout()
        Me.Panel5_0.ResumeLayout(False)
        Me.Panel5_0.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents TableLayoutPanel1 As TableLayoutPanel
    Public WithEvents PanelPic As Panel
    Public WithEvents Panel2 As Panel
    Public WithEvents Panel3 As Panel
    Public WithEvents chkDPI As CheckBox
    Public WithEvents Label5 As Label
    Public WithEvents Label4 As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label2 As Label
    Public WithEvents Label1 As Label
    Public WithEvents txtPicHoriz As REMOVEcrlfTextBox
    Public WithEvents txtPicVert As REMOVEcrlfTextBox
    Public WithEvents GroupBox2 As GroupBox
    Public WithEvents Option5_0 As RadioButton
    Public WithEvents txtDPI As REMOVEcrlfTextBox
    Public WithEvents Option5_1 As RadioButton
    Public WithEvents txtYDiff As REMOVEcrlfTextBox
    Public WithEvents txtXDiff As REMOVEcrlfTextBox
    Public WithEvents Frame1 As GroupBox
    Public WithEvents _Option1_2 As RadioButton
    Public WithEvents _Option1_0 As RadioButton
    Public WithEvents _Option1_1 As RadioButton
    Public WithEvents Frame5 As GroupBox
    Public WithEvents _Check1_0 As CheckBox
    Public WithEvents _Check1_1 As CheckBox
    Public WithEvents _Check1_2 As CheckBox
    Public WithEvents _Check1_3 As CheckBox
    Public WithEvents btnFileFind As Button
    Public WithEvents Panel5_1 As Panel
    Public WithEvents Panel5_0 As Panel
    Public WithEvents chkAntiAliasing As CheckBox
    Public WithEvents chkRedYellow As CheckBox
    Public WithEvents Timer1 As Timer
    Public WithEvents txtpath As REMOVEcrlfTextBox
    Public WithEvents Label6 As Label
    Public WithEvents BtnClose As Button
    Public WithEvents TabControl1 As TabControl
    Public WithEvents TabPage1 As TabPage
    Public WithEvents TabPage2 As TabPage
    Public WithEvents ChkBlue As CheckBox
    Public WithEvents GroupBox1 As GroupBox
    Public WithEvents CmbDaysTo As ComboBox
    Public WithEvents CmbDaysFrom As ComboBox
    Public WithEvents CmbOutFrom As ComboBox
    Public WithEvents CmbOutTo As ComboBox
    Public WithEvents Label12 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label10 As Label
    Public WithEvents Label9 As Label
    Public WithEvents Label8 As Label
    Public WithEvents Label7 As Label
    Public WithEvents BtnRefresh As Button
    Public WithEvents StatusStrip1 As StatusStrip
    Public WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Public WithEvents ToolStripProgressBar1 As ToolStripProgressBar
    Public WithEvents Pic1 As Panel
End Class
