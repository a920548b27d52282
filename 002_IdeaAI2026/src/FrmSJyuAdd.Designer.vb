Partial Class FrmSJyuAdd
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSJyuAdd))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TxtintG = New IdeaAI2026.REMOVEcrlfTextBox
        Me.TextName = New IdeaAI2026.REMOVEcrlfTextBox
        Me.comboT = New System.Windows.Forms.ComboBox
        Me.comboL = New System.Windows.Forms.ComboBox
        Me.comboC = New System.Windows.Forms.ComboBox
        Me.comboR = New System.Windows.Forms.ComboBox
        Me.grdSJyu = New IdeaAI2026.DBDataGridView
        Me.JyuNum = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.JyuID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.JyuTeaName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.JyuLesName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.JyuClaName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.JyuRomName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.JyuTanISu = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.JyuGroup = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues１ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues17 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues18 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues19 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues20 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues21 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues22 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues23 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues24 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues25 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues26 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues27 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues28 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues29 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues30 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues31 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TanIValues32 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PopSJyuAdd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PopSJaddNINS = New System.Windows.Forms.ToolStripMenuItem
        Me.PopSJaddCINS = New System.Windows.Forms.ToolStripMenuItem
        Me.PopSJaddCUT = New System.Windows.Forms.ToolStripMenuItem
        Me.PopSJaddCOPY = New System.Windows.Forms.ToolStripMenuItem
        Me.PopSJaddPASTE = New System.Windows.Forms.ToolStripMenuItem
        Me.PopSJaddDEL = New System.Windows.Forms.ToolStripMenuItem
        Me.PopSJaddCelCOPY = New System.Windows.Forms.ToolStripMenuItem
        Me.PopSJaddCelPASTE = New System.Windows.Forms.ToolStripMenuItem
        Me.ButtonDeleteCircle = New System.Windows.Forms.Button
        Me.ChkGroup = New System.Windows.Forms.CheckBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._lblT_1 = New System.Windows.Forms.Label
        Me._lblT_0 = New System.Windows.Forms.Label
        Me.ComboS = New System.Windows.Forms.ComboBox
        Me._lblK_0 = New System.Windows.Forms.Label
        Me._lblK_1 = New System.Windows.Forms.Label
        Me._lblC_1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._lblC_0 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextRY2 = New IdeaAI2026.REMOVEcrlfTextBox
        Me.TextRY1 = New IdeaAI2026.REMOVEcrlfTextBox
        Me.ComboN = New System.Windows.Forms.ComboBox
        Me.ComboZ = New System.Windows.Forms.ComboBox
        Me._Label5_1 = New System.Windows.Forms.Label
        Me._Label5_0 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.CheckEmptyMSG = New System.Windows.Forms.CheckBox
        Me.CheckAlwaysDelete = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Command12 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.CommandAdd = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2.SuspendLayout()
        CType(Me.grdSJyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopSJyuAdd.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.TxtintG)
        Me.Panel2.Controls.Add(Me.TextName)
        Me.Panel2.Controls.Add(Me.comboT)
        Me.Panel2.Controls.Add(Me.comboL)
        Me.Panel2.Controls.Add(Me.comboC)
        Me.Panel2.Controls.Add(Me.comboR)
        Me.Panel2.Controls.Add(Me.grdSJyu)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 171)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(632, 304)
        Me.Panel2.TabIndex = 1
        '
        'TxtintG
        '
        Me.TxtintG.AcceptsReturn = True
        Me.TxtintG.BackColor = System.Drawing.SystemColors.Window
        Me.TxtintG.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtintG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtintG.Location = New System.Drawing.Point(323, 61)
        Me.TxtintG.MaxLength = 0
        Me.TxtintG.Name = "TxtintG"
        Me.TxtintG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtintG.Size = New System.Drawing.Size(65, 19)
        Me.TxtintG.TabIndex = 46
        Me.TxtintG.Visible = False
        '
        'TextName
        '
        Me.TextName.AcceptsReturn = True
        Me.TextName.BackColor = System.Drawing.SystemColors.Window
        Me.TextName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextName.Location = New System.Drawing.Point(259, 34)
        Me.TextName.MaxLength = 0
        Me.TextName.Name = "TextName"
        Me.TextName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextName.Size = New System.Drawing.Size(65, 19)
        Me.TextName.TabIndex = 16
        Me.TextName.Visible = False
        '
        'comboT
        '
        Me.comboT.BackColor = System.Drawing.SystemColors.Window
        Me.comboT.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboT.Location = New System.Drawing.Point(177, 102)
        Me.comboT.Name = "comboT"
        Me.comboT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboT.Size = New System.Drawing.Size(97, 20)
        Me.comboT.TabIndex = 6
        Me.comboT.Visible = False
        '
        'comboL
        '
        Me.comboL.BackColor = System.Drawing.SystemColors.Window
        Me.comboL.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboL.Location = New System.Drawing.Point(205, 76)
        Me.comboL.Name = "comboL"
        Me.comboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboL.Size = New System.Drawing.Size(100, 20)
        Me.comboL.TabIndex = 4
        Me.comboL.Visible = False
        '
        'comboC
        '
        Me.comboC.BackColor = System.Drawing.SystemColors.Window
        Me.comboC.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboC.Location = New System.Drawing.Point(41, 24)
        Me.comboC.Name = "comboC"
        Me.comboC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboC.Size = New System.Drawing.Size(89, 20)
        Me.comboC.TabIndex = 3
        Me.comboC.Visible = False
        '
        'comboR
        '
        Me.comboR.BackColor = System.Drawing.SystemColors.Window
        Me.comboR.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboR.Location = New System.Drawing.Point(63, 60)
        Me.comboR.Name = "comboR"
        Me.comboR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboR.Size = New System.Drawing.Size(89, 20)
        Me.comboR.TabIndex = 5
        Me.comboR.Visible = False
        '
        'grdSJyu
        '
        Me.grdSJyu.AllowUserToAddRows = False
        Me.grdSJyu.AllowUserToDeleteRows = False
        Me.grdSJyu.AllowUserToResizeRows = False
        Me.grdSJyu.CausedByMouse = False
        Me.grdSJyu.CausesValidation = False
        Me.grdSJyu.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.grdSJyu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdSJyu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.JyuNum, Me.JyuID, Me.JyuTeaName, Me.JyuLesName, Me.JyuClaName, Me.JyuRomName, Me.JyuTanISu, Me.JyuGroup, Me.TanIValues１, Me.TanIValues2, Me.TanIValues3, Me.TanIValues4, Me.TanIValues5, Me.TanIValues6, Me.TanIValues7, Me.TanIValues8, Me.TanIValues9, Me.TanIValues10, Me.TanIValues11, Me.TanIValues12, Me.TanIValues13, Me.TanIValues14, Me.TanIValues15, Me.TanIValues16, Me.TanIValues17, Me.TanIValues18, Me.TanIValues19, Me.TanIValues20, Me.TanIValues21, Me.TanIValues22, Me.TanIValues23, Me.TanIValues24, Me.TanIValues25, Me.TanIValues26, Me.TanIValues27, Me.TanIValues28, Me.TanIValues29, Me.TanIValues30, Me.TanIValues31, Me.TanIValues32})
        Me.grdSJyu.ContextMenuStrip = Me.PopSJyuAdd
        Me.grdSJyu.COPY_PASTE_MODE = 2
        Me.grdSJyu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSJyu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdSJyu.IsReadOnly = False
        Me.grdSJyu.Location = New System.Drawing.Point(0, 0)
        Me.grdSJyu.Name = "grdSJyu"
        Me.grdSJyu.Pasting = False
        Me.grdSJyu.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.grdSJyu.RowHeadersVisible = False
        Me.grdSJyu.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdSJyu.RowTemplate.Height = 21
        Me.grdSJyu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdSJyu.ShowCellErrors = False
        Me.grdSJyu.ShowRowErrors = False
        Me.grdSJyu.Size = New System.Drawing.Size(632, 304)
        Me.grdSJyu.StartingIndex = 0
        Me.grdSJyu.TabIndex = 45
        '
        'JyuNum
        '
        Me.JyuNum.Frozen = True
        Me.JyuNum.HeaderText = "Number"
        Me.JyuNum.Name = "JyuNum"
        Me.JyuNum.ReadOnly = True
        Me.JyuNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuNum.Visible = False
        Me.JyuNum.Width = 5
        '
        'JyuID
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuID.DefaultCellStyle = DataGridViewCellStyle1
        Me.JyuID.FillWeight = 414.5453!
        Me.JyuID.HeaderText = "授業ID"
        Me.JyuID.Name = "JyuID"
        Me.JyuID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuID.Width = 66
        '
        'JyuTeaName
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTeaName.DefaultCellStyle = DataGridViewCellStyle2
        Me.JyuTeaName.FillWeight = 308.5746!
        Me.JyuTeaName.HeaderText = "先生"
        Me.JyuTeaName.Name = "JyuTeaName"
        Me.JyuTeaName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTeaName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuTeaName.Width = 72
        '
        'JyuLesName
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuLesName.DefaultCellStyle = DataGridViewCellStyle3
        Me.JyuLesName.FillWeight = 281.3283!
        Me.JyuLesName.HeaderText = "科目"
        Me.JyuLesName.Name = "JyuLesName"
        Me.JyuLesName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuLesName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuLesName.Width = 72
        '
        'JyuClaName
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuClaName.DefaultCellStyle = DataGridViewCellStyle4
        Me.JyuClaName.FillWeight = 262.9731!
        Me.JyuClaName.HeaderText = "クラス"
        Me.JyuClaName.Name = "JyuClaName"
        Me.JyuClaName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuClaName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuClaName.Width = 60
        '
        'JyuRomName
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuRomName.DefaultCellStyle = DataGridViewCellStyle5
        Me.JyuRomName.FillWeight = 233.4584!
        Me.JyuRomName.HeaderText = "教室"
        Me.JyuRomName.Name = "JyuRomName"
        Me.JyuRomName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuRomName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuRomName.Width = 60
        '
        'JyuTanISu
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTanISu.DefaultCellStyle = DataGridViewCellStyle6
        Me.JyuTanISu.FillWeight = 260.9752!
        Me.JyuTanISu.HeaderText = "単位数"
        Me.JyuTanISu.Name = "JyuTanISu"
        Me.JyuTanISu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTanISu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuTanISu.Width = 50
        '
        'JyuGroup
        '
        Me.JyuGroup.HeaderText = "グループ"
        Me.JyuGroup.Name = "JyuGroup"
        Me.JyuGroup.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuGroup.Width = 50
        '
        'TanIValues１
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues１.DefaultCellStyle = DataGridViewCellStyle7
        Me.TanIValues１.FillWeight = 125.9558!
        Me.TanIValues１.HeaderText = "1"
        Me.TanIValues１.Name = "TanIValues１"
        Me.TanIValues１.ReadOnly = True
        Me.TanIValues１.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues１.Width = 18
        '
        'TanIValues2
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues2.DefaultCellStyle = DataGridViewCellStyle8
        Me.TanIValues2.FillWeight = 118.9038!
        Me.TanIValues2.HeaderText = "2"
        Me.TanIValues2.Name = "TanIValues2"
        Me.TanIValues2.ReadOnly = True
        Me.TanIValues2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues2.Width = 18
        '
        'TanIValues3
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues3.DefaultCellStyle = DataGridViewCellStyle9
        Me.TanIValues3.FillWeight = 112.2765!
        Me.TanIValues3.HeaderText = "3"
        Me.TanIValues3.Name = "TanIValues3"
        Me.TanIValues3.ReadOnly = True
        Me.TanIValues3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues3.Width = 18
        '
        'TanIValues4
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues4.DefaultCellStyle = DataGridViewCellStyle10
        Me.TanIValues4.FillWeight = 106.0484!
        Me.TanIValues4.HeaderText = "4"
        Me.TanIValues4.Name = "TanIValues4"
        Me.TanIValues4.ReadOnly = True
        Me.TanIValues4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues4.Width = 18
        '
        'TanIValues5
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues5.DefaultCellStyle = DataGridViewCellStyle11
        Me.TanIValues5.FillWeight = 100.1953!
        Me.TanIValues5.HeaderText = "5"
        Me.TanIValues5.Name = "TanIValues5"
        Me.TanIValues5.ReadOnly = True
        Me.TanIValues5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues5.Width = 18
        '
        'TanIValues6
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues6.DefaultCellStyle = DataGridViewCellStyle12
        Me.TanIValues6.FillWeight = 94.69484!
        Me.TanIValues6.HeaderText = "6"
        Me.TanIValues6.Name = "TanIValues6"
        Me.TanIValues6.ReadOnly = True
        Me.TanIValues6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues6.Width = 18
        '
        'TanIValues7
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues7.DefaultCellStyle = DataGridViewCellStyle13
        Me.TanIValues7.FillWeight = 89.5256!
        Me.TanIValues7.HeaderText = "7"
        Me.TanIValues7.Name = "TanIValues7"
        Me.TanIValues7.ReadOnly = True
        Me.TanIValues7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues7.Width = 18
        '
        'TanIValues8
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues8.DefaultCellStyle = DataGridViewCellStyle14
        Me.TanIValues8.FillWeight = 84.66769!
        Me.TanIValues8.HeaderText = "8"
        Me.TanIValues8.Name = "TanIValues8"
        Me.TanIValues8.ReadOnly = True
        Me.TanIValues8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues8.Width = 18
        '
        'TanIValues9
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues9.DefaultCellStyle = DataGridViewCellStyle15
        Me.TanIValues9.FillWeight = 80.10238!
        Me.TanIValues9.HeaderText = "9"
        Me.TanIValues9.Name = "TanIValues9"
        Me.TanIValues9.ReadOnly = True
        Me.TanIValues9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues9.Width = 18
        '
        'TanIValues10
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues10.DefaultCellStyle = DataGridViewCellStyle16
        Me.TanIValues10.FillWeight = 88.68574!
        Me.TanIValues10.HeaderText = "10"
        Me.TanIValues10.Name = "TanIValues10"
        Me.TanIValues10.ReadOnly = True
        Me.TanIValues10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues10.Width = 18
        '
        'TanIValues11
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues11.DefaultCellStyle = DataGridViewCellStyle17
        Me.TanIValues11.FillWeight = 83.06207!
        Me.TanIValues11.HeaderText = "11"
        Me.TanIValues11.Name = "TanIValues11"
        Me.TanIValues11.ReadOnly = True
        Me.TanIValues11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues11.Width = 18
        '
        'TanIValues12
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues12.DefaultCellStyle = DataGridViewCellStyle18
        Me.TanIValues12.FillWeight = 77.83465!
        Me.TanIValues12.HeaderText = "12"
        Me.TanIValues12.Name = "TanIValues12"
        Me.TanIValues12.ReadOnly = True
        Me.TanIValues12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues12.Width = 18
        '
        'TanIValues13
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues13.DefaultCellStyle = DataGridViewCellStyle19
        Me.TanIValues13.FillWeight = 72.97549!
        Me.TanIValues13.HeaderText = "13"
        Me.TanIValues13.Name = "TanIValues13"
        Me.TanIValues13.ReadOnly = True
        Me.TanIValues13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues13.Width = 18
        '
        'TanIValues14
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues14.DefaultCellStyle = DataGridViewCellStyle20
        Me.TanIValues14.FillWeight = 68.45869!
        Me.TanIValues14.HeaderText = "14"
        Me.TanIValues14.Name = "TanIValues14"
        Me.TanIValues14.ReadOnly = True
        Me.TanIValues14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues14.Width = 18
        '
        'TanIValues15
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues15.DefaultCellStyle = DataGridViewCellStyle21
        Me.TanIValues15.FillWeight = 64.26011!
        Me.TanIValues15.HeaderText = "15"
        Me.TanIValues15.Name = "TanIValues15"
        Me.TanIValues15.ReadOnly = True
        Me.TanIValues15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues15.Width = 18
        '
        'TanIValues16
        '
        Me.TanIValues16.FillWeight = 60.35735!
        Me.TanIValues16.HeaderText = "16"
        Me.TanIValues16.Name = "TanIValues16"
        Me.TanIValues16.ReadOnly = True
        Me.TanIValues16.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues16.Width = 18
        '
        'TanIValues17
        '
        Me.TanIValues17.FillWeight = 56.72955!
        Me.TanIValues17.HeaderText = "17"
        Me.TanIValues17.Name = "TanIValues17"
        Me.TanIValues17.ReadOnly = True
        Me.TanIValues17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues17.Width = 18
        '
        'TanIValues18
        '
        Me.TanIValues18.FillWeight = 53.35735!
        Me.TanIValues18.HeaderText = "18"
        Me.TanIValues18.Name = "TanIValues18"
        Me.TanIValues18.ReadOnly = True
        Me.TanIValues18.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues18.Width = 18
        '
        'TanIValues19
        '
        Me.TanIValues19.FillWeight = 50.22274!
        Me.TanIValues19.HeaderText = "19"
        Me.TanIValues19.Name = "TanIValues19"
        Me.TanIValues19.ReadOnly = True
        Me.TanIValues19.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues19.Width = 18
        '
        'TanIValues20
        '
        Me.TanIValues20.FillWeight = 47.30896!
        Me.TanIValues20.HeaderText = "20"
        Me.TanIValues20.Name = "TanIValues20"
        Me.TanIValues20.ReadOnly = True
        Me.TanIValues20.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues20.Width = 18
        '
        'TanIValues21
        '
        Me.TanIValues21.FillWeight = 44.6005!
        Me.TanIValues21.HeaderText = "21"
        Me.TanIValues21.Name = "TanIValues21"
        Me.TanIValues21.ReadOnly = True
        Me.TanIValues21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues21.Width = 18
        '
        'TanIValues22
        '
        Me.TanIValues22.FillWeight = 42.08285!
        Me.TanIValues22.HeaderText = "22"
        Me.TanIValues22.Name = "TanIValues22"
        Me.TanIValues22.ReadOnly = True
        Me.TanIValues22.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues22.Width = 18
        '
        'TanIValues23
        '
        Me.TanIValues23.FillWeight = 39.74257!
        Me.TanIValues23.HeaderText = "23"
        Me.TanIValues23.Name = "TanIValues23"
        Me.TanIValues23.ReadOnly = True
        Me.TanIValues23.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues23.Width = 18
        '
        'TanIValues24
        '
        Me.TanIValues24.FillWeight = 37.56718!
        Me.TanIValues24.HeaderText = "24"
        Me.TanIValues24.Name = "TanIValues24"
        Me.TanIValues24.ReadOnly = True
        Me.TanIValues24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues24.Width = 18
        '
        'TanIValues25
        '
        Me.TanIValues25.FillWeight = 35.54506!
        Me.TanIValues25.HeaderText = "25"
        Me.TanIValues25.Name = "TanIValues25"
        Me.TanIValues25.ReadOnly = True
        Me.TanIValues25.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues25.Width = 18
        '
        'TanIValues26
        '
        Me.TanIValues26.FillWeight = 33.6654!
        Me.TanIValues26.HeaderText = "26"
        Me.TanIValues26.Name = "TanIValues26"
        Me.TanIValues26.ReadOnly = True
        Me.TanIValues26.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues26.Width = 18
        '
        'TanIValues27
        '
        Me.TanIValues27.FillWeight = 31.91817!
        Me.TanIValues27.HeaderText = "27"
        Me.TanIValues27.Name = "TanIValues27"
        Me.TanIValues27.ReadOnly = True
        Me.TanIValues27.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues27.Width = 18
        '
        'TanIValues28
        '
        Me.TanIValues28.FillWeight = 30.29406!
        Me.TanIValues28.HeaderText = "28"
        Me.TanIValues28.Name = "TanIValues28"
        Me.TanIValues28.ReadOnly = True
        Me.TanIValues28.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues28.Width = 18
        '
        'TanIValues29
        '
        Me.TanIValues29.FillWeight = 28.78434!
        Me.TanIValues29.HeaderText = "29"
        Me.TanIValues29.Name = "TanIValues29"
        Me.TanIValues29.ReadOnly = True
        Me.TanIValues29.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues29.Width = 18
        '
        'TanIValues30
        '
        Me.TanIValues30.FillWeight = 27.38102!
        Me.TanIValues30.HeaderText = "30"
        Me.TanIValues30.Name = "TanIValues30"
        Me.TanIValues30.ReadOnly = True
        Me.TanIValues30.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues30.Width = 18
        '
        'TanIValues31
        '
        Me.TanIValues31.FillWeight = 26.07655!
        Me.TanIValues31.HeaderText = "31"
        Me.TanIValues31.Name = "TanIValues31"
        Me.TanIValues31.ReadOnly = True
        Me.TanIValues31.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues31.Width = 18
        '
        'TanIValues32
        '
        Me.TanIValues32.FillWeight = 24.864!
        Me.TanIValues32.HeaderText = "32"
        Me.TanIValues32.Name = "TanIValues32"
        Me.TanIValues32.ReadOnly = True
        Me.TanIValues32.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues32.Width = 18
        '
        'PopSJyuAdd
        '
        Me.PopSJyuAdd.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopSJyuAdd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopSJaddNINS, Me.PopSJaddCINS, Me.PopSJaddCUT, Me.PopSJaddCOPY, Me.PopSJaddPASTE, Me.PopSJaddDEL, Me.PopSJaddCelCOPY, Me.PopSJaddCelPASTE})
        Me.PopSJyuAdd.Name = "popupSJyugyo"
        Me.PopSJyuAdd.Size = New System.Drawing.Size(187, 180)
        Me.PopSJyuAdd.Text = "popup6"
        '
        'PopSJaddNINS
        '
        Me.PopSJaddNINS.Name = "PopSJaddNINS"
        Me.PopSJaddNINS.Size = New System.Drawing.Size(186, 22)
        Me.PopSJaddNINS.Text = "新規行挿入"
        '
        'PopSJaddCINS
        '
        Me.PopSJaddCINS.Name = "PopSJaddCINS"
        Me.PopSJaddCINS.Size = New System.Drawing.Size(186, 22)
        Me.PopSJaddCINS.Text = "複写行挿入"
        '
        'PopSJaddCUT
        '
        Me.PopSJaddCUT.Name = "PopSJaddCUT"
        Me.PopSJaddCUT.Size = New System.Drawing.Size(186, 22)
        Me.PopSJaddCUT.Text = "選択行切り取り　(&T)"
        '
        'PopSJaddCOPY
        '
        Me.PopSJaddCOPY.Name = "PopSJaddCOPY"
        Me.PopSJaddCOPY.Size = New System.Drawing.Size(186, 22)
        Me.PopSJaddCOPY.Text = "選択行コピー　　(&C)"
        '
        'PopSJaddPASTE
        '
        Me.PopSJaddPASTE.Name = "PopSJaddPASTE"
        Me.PopSJaddPASTE.Size = New System.Drawing.Size(186, 22)
        Me.PopSJaddPASTE.Text = "選択行貼り付け　(&P)"
        '
        'PopSJaddDEL
        '
        Me.PopSJaddDEL.Name = "PopSJaddDEL"
        Me.PopSJaddDEL.Size = New System.Drawing.Size(186, 22)
        Me.PopSJaddDEL.Text = "選択行削除    　  (&D)"
        '
        'PopSJaddCelCOPY
        '
        Me.PopSJaddCelCOPY.Name = "PopSJaddCelCOPY"
        Me.PopSJaddCelCOPY.Size = New System.Drawing.Size(186, 22)
        Me.PopSJaddCelCOPY.Text = "選択したセルのコピー"
        '
        'PopSJaddCelPASTE
        '
        Me.PopSJaddCelPASTE.Name = "PopSJaddCelPASTE"
        Me.PopSJaddCelPASTE.Size = New System.Drawing.Size(186, 22)
        Me.PopSJaddCelPASTE.Text = "選択したセルの貼り付け"
        '
        'ButtonDeleteCircle
        '
        Me.ButtonDeleteCircle.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDeleteCircle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonDeleteCircle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonDeleteCircle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDeleteCircle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonDeleteCircle.Location = New System.Drawing.Point(3, 59)
        Me.ButtonDeleteCircle.Name = "ButtonDeleteCircle"
        Me.ButtonDeleteCircle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonDeleteCircle.Size = New System.Drawing.Size(73, 20)
        Me.ButtonDeleteCircle.TabIndex = 46
        Me.ButtonDeleteCircle.Text = "○全削除"
        Me.ButtonDeleteCircle.UseVisualStyleBackColor = False
        '
        'ChkGroup
        '
        Me.ChkGroup.AutoSize = True
        Me.ChkGroup.Location = New System.Drawing.Point(4, 128)
        Me.ChkGroup.Name = "ChkGroup"
        Me.ChkGroup.Size = New System.Drawing.Size(246, 16)
        Me.ChkGroup.TabIndex = 45
        Me.ChkGroup.Text = "内訳をグループ分けしてさらに詳細な設定を行う"
        Me.ToolTip1.SetToolTip(Me.ChkGroup, "チェックされていない場合は従来と同様の駒入れを行います。")
        Me.ChkGroup.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me._lblT_1)
        Me.Frame1.Controls.Add(Me._lblT_0)
        Me.Frame1.Controls.Add(Me.ComboS)
        Me.Frame1.Controls.Add(Me._lblK_0)
        Me.Frame1.Controls.Add(Me._lblK_1)
        Me.Frame1.Controls.Add(Me._lblC_1)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me._lblC_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(177, 76)
        Me.Frame1.TabIndex = 31
        Me.Frame1.TabStop = False
        '
        '_lblT_1
        '
        Me._lblT_1.BackColor = System.Drawing.Color.Transparent
        Me._lblT_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblT_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblT_1.Location = New System.Drawing.Point(92, 31)
        Me._lblT_1.Name = "_lblT_1"
        Me._lblT_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblT_1.Size = New System.Drawing.Size(75, 12)
        Me._lblT_1.TabIndex = 35
        Me._lblT_1.Text = "0/0"
        Me._lblT_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblT_0
        '
        Me._lblT_0.BackColor = System.Drawing.Color.Transparent
        Me._lblT_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblT_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblT_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblT_0.Location = New System.Drawing.Point(8, 31)
        Me._lblT_0.Name = "_lblT_0"
        Me._lblT_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblT_0.Size = New System.Drawing.Size(121, 12)
        Me._lblT_0.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me._lblT_0, "先生の授業がオプションなどを考慮して残り駒が非常に出やすいと判断されると赤い字で表示されま" & _
                "す")
        '
        'ComboS
        '
        Me.ComboS.BackColor = System.Drawing.SystemColors.Window
        Me.ComboS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboS.Location = New System.Drawing.Point(64, 8)
        Me.ComboS.Name = "ComboS"
        Me.ComboS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboS.Size = New System.Drawing.Size(105, 20)
        Me.ComboS.TabIndex = 32
        Me.ComboS.Text = " "
        Me.ToolTip1.SetToolTip(Me.ComboS, "選択授業の名前をここに入力します。他の選択授業の内容を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "引用する場合は、ここか" & _
                "ら該当するものを選びます。")
        '
        '_lblK_0
        '
        Me._lblK_0.BackColor = System.Drawing.Color.White
        Me._lblK_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblK_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblK_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblK_0.Location = New System.Drawing.Point(8, 60)
        Me._lblK_0.Name = "_lblK_0"
        Me._lblK_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblK_0.Size = New System.Drawing.Size(121, 12)
        Me._lblK_0.TabIndex = 39
        Me._lblK_0.Text = "選択授業登録数"
        '
        '_lblK_1
        '
        Me._lblK_1.BackColor = System.Drawing.Color.White
        Me._lblK_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblK_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblK_1.Location = New System.Drawing.Point(110, 60)
        Me._lblK_1.Name = "_lblK_1"
        Me._lblK_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblK_1.Size = New System.Drawing.Size(57, 12)
        Me._lblK_1.TabIndex = 38
        Me._lblK_1.Text = "0"
        Me._lblK_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblC_1
        '
        Me._lblC_1.BackColor = System.Drawing.Color.Transparent
        Me._lblC_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC_1.Location = New System.Drawing.Point(90, 46)
        Me._lblC_1.Name = "_lblC_1"
        Me._lblC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC_1.Size = New System.Drawing.Size(77, 12)
        Me._lblC_1.TabIndex = 34
        Me._lblC_1.Text = "0/0"
        Me._lblC_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "選択授業名"
        '
        '_lblC_0
        '
        Me._lblC_0.BackColor = System.Drawing.Color.Transparent
        Me._lblC_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblC_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC_0.Location = New System.Drawing.Point(8, 46)
        Me._lblC_0.Name = "_lblC_0"
        Me._lblC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC_0.Size = New System.Drawing.Size(129, 12)
        Me._lblC_0.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me._lblC_0, "クラスの授業可能時間数を超過すると赤い字で表示されます")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(25, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "単位"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(632, 475)
        Me.TableLayoutPanel1.TabIndex = 48
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(632, 171)
        Me.Panel1.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.Controls.Add(Me.TabControl1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(79, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(553, 171)
        Me.Panel4.TabIndex = 50
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(553, 171)
        Me.TabControl1.TabIndex = 48
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.TextRY2)
        Me.TabPage1.Controls.Add(Me.TextRY1)
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Controls.Add(Me.ComboN)
        Me.TabPage1.Controls.Add(Me.ChkGroup)
        Me.TabPage1.Controls.Add(Me.ComboZ)
        Me.TabPage1.Controls.Add(Me._Label5_1)
        Me.TabPage1.Controls.Add(Me._Label5_0)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(545, 145)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "設定項目入力"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(194, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(170, 36)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "　授業設定画面などからの、セルの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "コピーペーストを用いた選択授業の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録が行えます。"
        '
        'TextRY2
        '
        Me.TextRY2.AcceptsReturn = True
        Me.TextRY2.BackColor = System.Drawing.SystemColors.Window
        Me.TextRY2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRY2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextRY2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRY2.Location = New System.Drawing.Point(205, 101)
        Me.TextRY2.MaxLength = 0
        Me.TextRY2.Name = "TextRY2"
        Me.TextRY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRY2.Size = New System.Drawing.Size(60, 18)
        Me.TextRY2.TabIndex = 42
        Me.TextRY2.Text = "略称２"
        '
        'TextRY1
        '
        Me.TextRY1.AcceptsReturn = True
        Me.TextRY1.BackColor = System.Drawing.SystemColors.Window
        Me.TextRY1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRY1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextRY1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRY1.Location = New System.Drawing.Point(205, 83)
        Me.TextRY1.MaxLength = 0
        Me.TextRY1.Name = "TextRY1"
        Me.TextRY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRY1.Size = New System.Drawing.Size(60, 18)
        Me.TextRY1.TabIndex = 41
        Me.TextRY1.Text = "略称１"
        '
        'ComboN
        '
        Me.ComboN.BackColor = System.Drawing.SystemColors.Window
        Me.ComboN.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboN.Location = New System.Drawing.Point(57, 84)
        Me.ComboN.Name = "ComboN"
        Me.ComboN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboN.Size = New System.Drawing.Size(50, 18)
        Me.ComboN.TabIndex = 9
        Me.ComboN.Text = "単位数"
        '
        'ComboZ
        '
        Me.ComboZ.BackColor = System.Drawing.SystemColors.Window
        Me.ComboZ.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboZ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboZ.Location = New System.Drawing.Point(58, 103)
        Me.ComboZ.Name = "ComboZ"
        Me.ComboZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboZ.Size = New System.Drawing.Size(91, 18)
        Me.ComboZ.TabIndex = 7
        Me.ComboZ.Visible = False
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.Color.White
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label5_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_1.Location = New System.Drawing.Point(169, 107)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(49, 10)
        Me._Label5_1.TabIndex = 44
        Me._Label5_1.Tag = 1
        Me._Label5_1.Text = "略称２"
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.Color.White
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label5_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(169, 85)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(49, 14)
        Me._Label5_0.TabIndex = 43
        Me._Label5_0.Tag = 0
        Me._Label5_0.Text = "略称１"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 109)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(48, 10)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "授業タイプ"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.CheckEmptyMSG)
        Me.TabPage2.Controls.Add(Me.CheckAlwaysDelete)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(545, 145)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "追加オプション"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'CheckEmptyMSG
        '
        Me.CheckEmptyMSG.AutoSize = True
        Me.CheckEmptyMSG.Location = New System.Drawing.Point(6, 30)
        Me.CheckEmptyMSG.Name = "CheckEmptyMSG"
        Me.CheckEmptyMSG.Size = New System.Drawing.Size(188, 16)
        Me.CheckEmptyMSG.TabIndex = 2
        Me.CheckEmptyMSG.Text = "未設定項目がある場合、確認する"
        Me.CheckEmptyMSG.UseVisualStyleBackColor = True
        '
        'CheckAlwaysDelete
        '
        Me.CheckAlwaysDelete.AutoSize = True
        Me.CheckAlwaysDelete.Location = New System.Drawing.Point(6, 8)
        Me.CheckAlwaysDelete.Name = "CheckAlwaysDelete"
        Me.CheckAlwaysDelete.Size = New System.Drawing.Size(187, 16)
        Me.CheckAlwaysDelete.TabIndex = 0
        Me.CheckAlwaysDelete.Text = "追加後、常に表の内容を削除する"
        Me.CheckAlwaysDelete.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.Controls.Add(Me.Command12)
        Me.Panel3.Controls.Add(Me.Command1)
        Me.Panel3.Controls.Add(Me.CommandAdd)
        Me.Panel3.Controls.Add(Me.ButtonDeleteCircle)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(79, 171)
        Me.Panel3.TabIndex = 49
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.SystemColors.Control
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(3, 80)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(73, 20)
        Me.Command12.TabIndex = 47
        Me.Command12.Text = "表示幅を戻す"
        Me.ToolTip1.SetToolTip(Me.Command12, "未設定項目（空欄）のある行をチェックします")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(3, 3)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(73, 22)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'CommandAdd
        '
        Me.CommandAdd.BackColor = System.Drawing.SystemColors.Control
        Me.CommandAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandAdd.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandAdd.Location = New System.Drawing.Point(3, 26)
        Me.CommandAdd.Name = "CommandAdd"
        Me.CommandAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandAdd.Size = New System.Drawing.Size(73, 32)
        Me.CommandAdd.TabIndex = 10
        Me.CommandAdd.Tag = 1
        Me.CommandAdd.Text = "選択授業を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "追加"
        Me.ToolTip1.SetToolTip(Me.CommandAdd, "新たな選択・合同・展開・ＴＴ授業を追加登録します")
        Me.CommandAdd.UseVisualStyleBackColor = False
        '
        'FrmSJyuAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(632, 475)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSJyuAdd"
        Me.Text = "選択授業の表での追加"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.grdSJyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopSJyuAdd.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
