Partial Public Class frmTsuika
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTsuika))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._CheckKamoku_15 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_14 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_13 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_12 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_11 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_10 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_9 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_8 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_7 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_6 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_5 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_4 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_3 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_2 = New System.Windows.Forms.CheckBox()
        Me._CheckKamoku_1 = New System.Windows.Forms.CheckBox()
        Me._OptLesson_0 = New System.Windows.Forms.RadioButton()
        Me._OptLesson_1 = New System.Windows.Forms.RadioButton()
        Me._OptLesson_2 = New System.Windows.Forms.RadioButton()
        Me._CheckKamoku_0 = New System.Windows.Forms.CheckBox()
        Me._ComJikanFile_1 = New System.Windows.Forms.Button()
        Me._ComCSVFile_1 = New System.Windows.Forms.Button()
        Me._ComCSVFile_2 = New System.Windows.Forms.Button()
        Me._ComJikanFile_2 = New System.Windows.Forms.Button()
        Me._OptTeach_2 = New System.Windows.Forms.RadioButton()
        Me._OptTeach_1 = New System.Windows.Forms.RadioButton()
        Me._ComCSVFile_0 = New System.Windows.Forms.Button()
        Me._ComJikanFile_0 = New System.Windows.Forms.Button()
        Me._CheckNen_1 = New System.Windows.Forms.CheckBox()
        Me._CheckNen_0 = New System.Windows.Forms.CheckBox()
        Me._OptClass_2 = New System.Windows.Forms.RadioButton()
        Me._OptClass_1 = New System.Windows.Forms.RadioButton()
        Me._OptClass_0 = New System.Windows.Forms.RadioButton()
        Me._ComCSVFile_3 = New System.Windows.Forms.Button()
        Me._ComJikanFile_3 = New System.Windows.Forms.Button()
        Me._OptRoom_2 = New System.Windows.Forms.RadioButton()
        Me._OptRoom_1 = New System.Windows.Forms.RadioButton()
        Me.ChkClsRoomRep = New System.Windows.Forms.CheckBox()
        Me.ChkLoadDefaultRoom = New System.Windows.Forms.CheckBox()
        Me._Text1_0 = New REMOVEcrlfTextBox()
        Me.FLesson = New System.Windows.Forms.GroupBox()
        Me._ComTUGI_1_2 = New System.Windows.Forms.Button()
        Me._TextJikanFile_1 = New REMOVEcrlfTextBox()
        Me._TextCSVFile_1 = New REMOVEcrlfTextBox()
        Me._ComTUGI_1 = New System.Windows.Forms.Button()
        Me.FTeach = New System.Windows.Forms.GroupBox()
        Me.BtnTeachAdd = New System.Windows.Forms.Button()
        Me.BtnTeachReplace = New System.Windows.Forms.Button()
        Me._TextCSVFile_2 = New REMOVEcrlfTextBox()
        Me._TextJikanFile_2 = New REMOVEcrlfTextBox()
        Me.LabelLesson = New System.Windows.Forms.Label()
        Me.LabelClass = New System.Windows.Forms.Label()
        Me._Checkh_1 = New System.Windows.Forms.CheckBox()
        Me._Checkh_0 = New System.Windows.Forms.CheckBox()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.FRoom = New System.Windows.Forms.GroupBox()
        Me.BtnRoomAdd = New System.Windows.Forms.Button()
        Me.BtnRoomReplace = New System.Windows.Forms.Button()
        Me._TextCSVFile_3 = New REMOVEcrlfTextBox()
        Me._TextJikanFile_3 = New REMOVEcrlfTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FClass = New System.Windows.Forms.GroupBox()
        Me._ComTUGI_0_2 = New System.Windows.Forms.Button()
        Me._ComTUGI_0 = New System.Windows.Forms.Button()
        Me._TextCSVFile_0 = New REMOVEcrlfTextBox()
        Me._TextJikanFile_0 = New REMOVEcrlfTextBox()
        Me._CheckCLS_2 = New System.Windows.Forms.CheckBox()
        Me._CheckCLS_1 = New System.Windows.Forms.CheckBox()
        Me._CheckCLS_0 = New System.Windows.Forms.CheckBox()
        Me._Text1_1 = New REMOVEcrlfTextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CancelB = New System.Windows.Forms.Button()
        Me.BtnReLoad = New System.Windows.Forms.Button()
        Me.BtnAllClear = New System.Windows.Forms.Button()
        Me.ChkCurrent = New System.Windows.Forms.CheckBox()
        Me.BtnReplace = New System.Windows.Forms.Button()
        Me.gyoTsuika = New System.Windows.Forms.Button()
        Me.setTabs = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DGVclass = New IdeaAI2026.DBDataGridView()
        Me.cComm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRyaku1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRyaku2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cSpecialP = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DGVroom = New IdeaAI2026.DBDataGridView()
        Me.rComm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rRyaku1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rRyaku2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rGaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.RintLen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.invisible = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tantoh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnRNoGakunenTime = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColumnRNoGakunenRenzoku = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnRNoGakkouTime = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColumnRNoGakkouRenzoku = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.DGVLesson = New IdeaAI2026.DBDataGridView()
        Me.LComm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LRyaku1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LRyaku2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LGaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.LRoom = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.opt1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.opt2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2DayOnly = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2DayWKEND = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnCareAFTN = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2NoAFTN = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LColumn2PerDay = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LColumn2PerDayState = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LColumn2PDEach = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LColumnSpecialP = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.DGVteach = New IdeaAI2026.DBDataGridView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonR_KinOnly = New System.Windows.Forms.Button()
        Me.ButtonR_KinColor = New System.Windows.Forms.Button()
        Me.CheckAutosetVis = New System.Windows.Forms.CheckBox()
        Me.ComClose = New System.Windows.Forms.Button()
        Me.PanelAuto = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TKyouka = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TGaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TTan = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Tkoumu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TJou = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TRenzoku = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TKyukei = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TMemo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TCountPD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TCountPD_AM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TCountPD_PM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TCountPD_Kousoku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TCountPD_KousokuHiruyasumi = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnTRens = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnTRENBRK = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TNCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnT1JKin = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnTGOZEN = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TNW = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnTCLREN = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnTOptGakunen = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnTOptSchool = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnTSchoolPerDay = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FLesson.SuspendLayout()
        Me.FTeach.SuspendLayout()
        Me.FRoom.SuspendLayout()
        Me.FClass.SuspendLayout()
        Me.setTabs.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DGVclass, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DGVroom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.DGVLesson, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.DGVteach, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelAuto.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        '_CheckKamoku_15
        '
        Me._CheckKamoku_15.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_15.Location = New System.Drawing.Point(280, 92)
        Me._CheckKamoku_15.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_15.Name = "_CheckKamoku_15"
        Me._CheckKamoku_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_15.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_15.TabIndex = 46
        Me._CheckKamoku_15.Tag = 15
        Me._CheckKamoku_15.Text = "高校英語科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_15, "高校英語科の科目名セット")
        Me._CheckKamoku_15.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_14
        '
        Me._CheckKamoku_14.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_14.Location = New System.Drawing.Point(280, 72)
        Me._CheckKamoku_14.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_14.Name = "_CheckKamoku_14"
        Me._CheckKamoku_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_14.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_14.TabIndex = 45
        Me._CheckKamoku_14.Tag = 14
        Me._CheckKamoku_14.Text = "高校美術科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_14, "高校美術科の科目名セット")
        Me._CheckKamoku_14.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_13
        '
        Me._CheckKamoku_13.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_13.Location = New System.Drawing.Point(280, 52)
        Me._CheckKamoku_13.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_13.Name = "_CheckKamoku_13"
        Me._CheckKamoku_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_13.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_13.TabIndex = 44
        Me._CheckKamoku_13.Tag = 13
        Me._CheckKamoku_13.Text = "高校音楽科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_13, "高校音楽科の科目名セット")
        Me._CheckKamoku_13.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_12
        '
        Me._CheckKamoku_12.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_12.Location = New System.Drawing.Point(280, 32)
        Me._CheckKamoku_12.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_12.Name = "_CheckKamoku_12"
        Me._CheckKamoku_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_12.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_12.TabIndex = 43
        Me._CheckKamoku_12.Tag = 12
        Me._CheckKamoku_12.Text = "高校体育科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_12, "高校体育科の科目名セット")
        Me._CheckKamoku_12.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_11
        '
        Me._CheckKamoku_11.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_11.Location = New System.Drawing.Point(192, 92)
        Me._CheckKamoku_11.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_11.Name = "_CheckKamoku_11"
        Me._CheckKamoku_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_11.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_11.TabIndex = 42
        Me._CheckKamoku_11.Tag = 11
        Me._CheckKamoku_11.Text = "高校理数科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_11, "高校理数科の科目名セット")
        Me._CheckKamoku_11.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_10
        '
        Me._CheckKamoku_10.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_10.Location = New System.Drawing.Point(192, 72)
        Me._CheckKamoku_10.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_10.Name = "_CheckKamoku_10"
        Me._CheckKamoku_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_10.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_10.TabIndex = 41
        Me._CheckKamoku_10.Tag = 10
        Me._CheckKamoku_10.Text = "高校福祉科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_10, "高校福祉科の科目名セット")
        Me._CheckKamoku_10.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_9
        '
        Me._CheckKamoku_9.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_9.Location = New System.Drawing.Point(192, 52)
        Me._CheckKamoku_9.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_9.Name = "_CheckKamoku_9"
        Me._CheckKamoku_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_9.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_9.TabIndex = 40
        Me._CheckKamoku_9.Tag = 9
        Me._CheckKamoku_9.Text = "高校情報科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_9, "高校情報科の科目名セット")
        Me._CheckKamoku_9.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_8
        '
        Me._CheckKamoku_8.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_8.Location = New System.Drawing.Point(192, 32)
        Me._CheckKamoku_8.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_8.Name = "_CheckKamoku_8"
        Me._CheckKamoku_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_8.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_8.TabIndex = 39
        Me._CheckKamoku_8.Tag = 8
        Me._CheckKamoku_8.Text = "高校看護科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_8, "高校看護科の科目名セット")
        Me._CheckKamoku_8.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_7
        '
        Me._CheckKamoku_7.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_7.Location = New System.Drawing.Point(104, 92)
        Me._CheckKamoku_7.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_7.Name = "_CheckKamoku_7"
        Me._CheckKamoku_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_7.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_7.TabIndex = 38
        Me._CheckKamoku_7.Tag = 7
        Me._CheckKamoku_7.Text = "高校家庭科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_7, "高校家庭科の科目名セット")
        Me._CheckKamoku_7.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_6
        '
        Me._CheckKamoku_6.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_6.Location = New System.Drawing.Point(104, 72)
        Me._CheckKamoku_6.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_6.Name = "_CheckKamoku_6"
        Me._CheckKamoku_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_6.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_6.TabIndex = 37
        Me._CheckKamoku_6.Tag = 6
        Me._CheckKamoku_6.Text = "高校水産科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_6, "高校水産科の科目名セット")
        Me._CheckKamoku_6.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_5
        '
        Me._CheckKamoku_5.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_5.Location = New System.Drawing.Point(104, 52)
        Me._CheckKamoku_5.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_5.Name = "_CheckKamoku_5"
        Me._CheckKamoku_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_5.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_5.TabIndex = 36
        Me._CheckKamoku_5.Tag = 5
        Me._CheckKamoku_5.Text = "高校商業科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_5, "高校商業科の科目名セット")
        Me._CheckKamoku_5.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_4
        '
        Me._CheckKamoku_4.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_4.Location = New System.Drawing.Point(104, 32)
        Me._CheckKamoku_4.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_4.Name = "_CheckKamoku_4"
        Me._CheckKamoku_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_4.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_4.TabIndex = 35
        Me._CheckKamoku_4.Tag = 4
        Me._CheckKamoku_4.Text = "高校工業科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_4, "高校工業科の科目名セット")
        Me._CheckKamoku_4.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_3
        '
        Me._CheckKamoku_3.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_3.Location = New System.Drawing.Point(16, 92)
        Me._CheckKamoku_3.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_3.Name = "_CheckKamoku_3"
        Me._CheckKamoku_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_3.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_3.TabIndex = 34
        Me._CheckKamoku_3.Tag = 3
        Me._CheckKamoku_3.Text = "高校農業科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_3, "高校農業科の科目名セット")
        Me._CheckKamoku_3.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_2
        '
        Me._CheckKamoku_2.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_2.Location = New System.Drawing.Point(16, 72)
        Me._CheckKamoku_2.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_2.Name = "_CheckKamoku_2"
        Me._CheckKamoku_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_2.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_2.TabIndex = 33
        Me._CheckKamoku_2.Tag = 2
        Me._CheckKamoku_2.Text = "高校普通科"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_2, "高校普通科の科目名セット")
        Me._CheckKamoku_2.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_1
        '
        Me._CheckKamoku_1.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_1.Location = New System.Drawing.Point(16, 52)
        Me._CheckKamoku_1.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_1.Name = "_CheckKamoku_1"
        Me._CheckKamoku_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_1.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_1.TabIndex = 32
        Me._CheckKamoku_1.Tag = 1
        Me._CheckKamoku_1.Text = "中学校"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_1, "中学校の科目名セット")
        Me._CheckKamoku_1.UseVisualStyleBackColor = False
        '
        '_OptLesson_0
        '
        Me._OptLesson_0.BackColor = System.Drawing.SystemColors.Control
        Me._OptLesson_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptLesson_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptLesson_0.Location = New System.Drawing.Point(8, 16)
        Me._OptLesson_0.Margin = New System.Windows.Forms.Padding(2)
        Me._OptLesson_0.Name = "_OptLesson_0"
        Me._OptLesson_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptLesson_0.Size = New System.Drawing.Size(306, 18)
        Me._OptLesson_0.TabIndex = 31
        Me._OptLesson_0.Tag = 0
        Me._OptLesson_0.Text = "科目名セット（指導要領準拠）を読み込む"
        Me.ToolTip1.SetToolTip(Me._OptLesson_0, "チェックで指示された科目名セットを読み込みます")
        Me._OptLesson_0.UseVisualStyleBackColor = False
        '
        '_OptLesson_1
        '
        Me._OptLesson_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptLesson_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptLesson_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptLesson_1.Location = New System.Drawing.Point(376, 14)
        Me._OptLesson_1.Margin = New System.Windows.Forms.Padding(2)
        Me._OptLesson_1.Name = "_OptLesson_1"
        Me._OptLesson_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptLesson_1.Size = New System.Drawing.Size(178, 18)
        Me._OptLesson_1.TabIndex = 30
        Me._OptLesson_1.Tag = 1
        Me._OptLesson_1.Text = "時間割ファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptLesson_1, "ここをクリックしてから参照ボタンで時間割ファイルを指定")
        Me._OptLesson_1.UseVisualStyleBackColor = False
        '
        '_OptLesson_2
        '
        Me._OptLesson_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptLesson_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptLesson_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptLesson_2.Location = New System.Drawing.Point(376, 52)
        Me._OptLesson_2.Margin = New System.Windows.Forms.Padding(2)
        Me._OptLesson_2.Name = "_OptLesson_2"
        Me._OptLesson_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptLesson_2.Size = New System.Drawing.Size(178, 18)
        Me._OptLesson_2.TabIndex = 29
        Me._OptLesson_2.Tag = 2
        Me._OptLesson_2.Text = "テキストファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptLesson_2, "ここをクリックしてから参照ボタンでテキストファイルを指定")
        Me._OptLesson_2.UseVisualStyleBackColor = False
        '
        '_CheckKamoku_0
        '
        Me._CheckKamoku_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckKamoku_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckKamoku_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckKamoku_0.Location = New System.Drawing.Point(16, 32)
        Me._CheckKamoku_0.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckKamoku_0.Name = "_CheckKamoku_0"
        Me._CheckKamoku_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckKamoku_0.Size = New System.Drawing.Size(90, 18)
        Me._CheckKamoku_0.TabIndex = 27
        Me._CheckKamoku_0.Tag = 0
        Me._CheckKamoku_0.Text = "小学校"
        Me.ToolTip1.SetToolTip(Me._CheckKamoku_0, "小学校の漢字とひらがなの科目名セット")
        Me._CheckKamoku_0.UseVisualStyleBackColor = False
        '
        '_ComJikanFile_1
        '
        Me._ComJikanFile_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComJikanFile_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComJikanFile_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComJikanFile_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComJikanFile_1.Location = New System.Drawing.Point(681, 31)
        Me._ComJikanFile_1.Margin = New System.Windows.Forms.Padding(2)
        Me._ComJikanFile_1.Name = "_ComJikanFile_1"
        Me._ComJikanFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComJikanFile_1.Size = New System.Drawing.Size(50, 20)
        Me._ComJikanFile_1.TabIndex = 25
        Me._ComJikanFile_1.Tag = 1
        Me._ComJikanFile_1.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComJikanFile_1, "時間割ファイルを参照して指定します")
        Me._ComJikanFile_1.UseVisualStyleBackColor = False
        '
        '_ComCSVFile_1
        '
        Me._ComCSVFile_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComCSVFile_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCSVFile_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCSVFile_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCSVFile_1.Location = New System.Drawing.Point(681, 73)
        Me._ComCSVFile_1.Margin = New System.Windows.Forms.Padding(2)
        Me._ComCSVFile_1.Name = "_ComCSVFile_1"
        Me._ComCSVFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCSVFile_1.Size = New System.Drawing.Size(50, 20)
        Me._ComCSVFile_1.TabIndex = 23
        Me._ComCSVFile_1.Tag = 1
        Me._ComCSVFile_1.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComCSVFile_1, "テキストファイルを参照して指定します")
        Me._ComCSVFile_1.UseVisualStyleBackColor = False
        '
        '_ComCSVFile_2
        '
        Me._ComCSVFile_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComCSVFile_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCSVFile_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCSVFile_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCSVFile_2.Location = New System.Drawing.Point(328, 80)
        Me._ComCSVFile_2.Margin = New System.Windows.Forms.Padding(2)
        Me._ComCSVFile_2.Name = "_ComCSVFile_2"
        Me._ComCSVFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCSVFile_2.Size = New System.Drawing.Size(50, 20)
        Me._ComCSVFile_2.TabIndex = 54
        Me._ComCSVFile_2.Tag = 2
        Me._ComCSVFile_2.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComCSVFile_2, "テキストファイルを参照して指定します")
        Me._ComCSVFile_2.UseVisualStyleBackColor = False
        '
        '_ComJikanFile_2
        '
        Me._ComJikanFile_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComJikanFile_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComJikanFile_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComJikanFile_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComJikanFile_2.Location = New System.Drawing.Point(328, 40)
        Me._ComJikanFile_2.Margin = New System.Windows.Forms.Padding(2)
        Me._ComJikanFile_2.Name = "_ComJikanFile_2"
        Me._ComJikanFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComJikanFile_2.Size = New System.Drawing.Size(50, 20)
        Me._ComJikanFile_2.TabIndex = 52
        Me._ComJikanFile_2.Tag = 2
        Me._ComJikanFile_2.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComJikanFile_2, "時間割ファイルを参照して指定します")
        Me._ComJikanFile_2.UseVisualStyleBackColor = False
        '
        '_OptTeach_2
        '
        Me._OptTeach_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptTeach_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptTeach_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptTeach_2.Location = New System.Drawing.Point(8, 64)
        Me._OptTeach_2.Margin = New System.Windows.Forms.Padding(2)
        Me._OptTeach_2.Name = "_OptTeach_2"
        Me._OptTeach_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptTeach_2.Size = New System.Drawing.Size(178, 18)
        Me._OptTeach_2.TabIndex = 49
        Me._OptTeach_2.TabStop = True
        Me._OptTeach_2.Tag = 2
        Me._OptTeach_2.Text = "テキストファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptTeach_2, "ここをクリックしてから参照ボタンでテキストファイルを指定")
        Me._OptTeach_2.UseVisualStyleBackColor = False
        '
        '_OptTeach_1
        '
        Me._OptTeach_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptTeach_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptTeach_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptTeach_1.Location = New System.Drawing.Point(8, 24)
        Me._OptTeach_1.Margin = New System.Windows.Forms.Padding(2)
        Me._OptTeach_1.Name = "_OptTeach_1"
        Me._OptTeach_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptTeach_1.Size = New System.Drawing.Size(178, 18)
        Me._OptTeach_1.TabIndex = 48
        Me._OptTeach_1.TabStop = True
        Me._OptTeach_1.Tag = 1
        Me._OptTeach_1.Text = "時間割ファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptTeach_1, "ここをクリックしてから参照ボタンで時間割ファイルを指定")
        Me._OptTeach_1.UseVisualStyleBackColor = False
        '
        '_ComCSVFile_0
        '
        Me._ComCSVFile_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComCSVFile_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCSVFile_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCSVFile_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCSVFile_0.Location = New System.Drawing.Point(681, 73)
        Me._ComCSVFile_0.Margin = New System.Windows.Forms.Padding(2)
        Me._ComCSVFile_0.Name = "_ComCSVFile_0"
        Me._ComCSVFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCSVFile_0.Size = New System.Drawing.Size(50, 20)
        Me._ComCSVFile_0.TabIndex = 18
        Me._ComCSVFile_0.Tag = 0
        Me._ComCSVFile_0.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComCSVFile_0, "テキストファイルを参照して指定します")
        Me._ComCSVFile_0.UseVisualStyleBackColor = False
        '
        '_ComJikanFile_0
        '
        Me._ComJikanFile_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComJikanFile_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComJikanFile_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComJikanFile_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComJikanFile_0.Location = New System.Drawing.Point(681, 31)
        Me._ComJikanFile_0.Margin = New System.Windows.Forms.Padding(2)
        Me._ComJikanFile_0.Name = "_ComJikanFile_0"
        Me._ComJikanFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComJikanFile_0.Size = New System.Drawing.Size(50, 20)
        Me._ComJikanFile_0.TabIndex = 16
        Me._ComJikanFile_0.Tag = 0
        Me._ComJikanFile_0.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComJikanFile_0, "時間割ファイルを参照して指定します")
        Me._ComJikanFile_0.UseVisualStyleBackColor = False
        '
        '_CheckNen_1
        '
        Me._CheckNen_1.BackColor = System.Drawing.SystemColors.Control
        Me._CheckNen_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckNen_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckNen_1.Location = New System.Drawing.Point(192, 32)
        Me._CheckNen_1.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckNen_1.Name = "_CheckNen_1"
        Me._CheckNen_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckNen_1.Size = New System.Drawing.Size(84, 18)
        Me._CheckNen_1.TabIndex = 10
        Me._CheckNen_1.Tag = 1
        Me._CheckNen_1.Text = "Ⅰ，Ⅱ，Ⅲ"
        Me.ToolTip1.SetToolTip(Me._CheckNen_1, "学年をⅠ，Ⅱ，Ⅲと表記")
        Me._CheckNen_1.UseVisualStyleBackColor = False
        '
        '_CheckNen_0
        '
        Me._CheckNen_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckNen_0.Checked = True
        Me._CheckNen_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._CheckNen_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckNen_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckNen_0.Location = New System.Drawing.Point(120, 32)
        Me._CheckNen_0.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckNen_0.Name = "_CheckNen_0"
        Me._CheckNen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckNen_0.Size = New System.Drawing.Size(74, 18)
        Me._CheckNen_0.TabIndex = 9
        Me._CheckNen_0.Tag = 0
        Me._CheckNen_0.Text = "１，２，３"
        Me.ToolTip1.SetToolTip(Me._CheckNen_0, "学年を１，２，３と表記")
        Me._CheckNen_0.UseVisualStyleBackColor = False
        '
        '_OptClass_2
        '
        Me._OptClass_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptClass_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptClass_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptClass_2.Location = New System.Drawing.Point(376, 52)
        Me._OptClass_2.Margin = New System.Windows.Forms.Padding(2)
        Me._OptClass_2.Name = "_OptClass_2"
        Me._OptClass_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptClass_2.Size = New System.Drawing.Size(178, 18)
        Me._OptClass_2.TabIndex = 3
        Me._OptClass_2.TabStop = True
        Me._OptClass_2.Tag = 2
        Me._OptClass_2.Text = "テキストファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptClass_2, "ここをクリックしてから参照ボタンでテキストファイルを指定")
        Me._OptClass_2.UseVisualStyleBackColor = False
        '
        '_OptClass_1
        '
        Me._OptClass_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptClass_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptClass_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptClass_1.Location = New System.Drawing.Point(376, 14)
        Me._OptClass_1.Margin = New System.Windows.Forms.Padding(2)
        Me._OptClass_1.Name = "_OptClass_1"
        Me._OptClass_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptClass_1.Size = New System.Drawing.Size(178, 18)
        Me._OptClass_1.TabIndex = 2
        Me._OptClass_1.TabStop = True
        Me._OptClass_1.Tag = 1
        Me._OptClass_1.Text = "時間割ファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptClass_1, "ここをクリックしてから参照ボタンで時間割ファイルを指定")
        Me._OptClass_1.UseVisualStyleBackColor = False
        '
        '_OptClass_0
        '
        Me._OptClass_0.BackColor = System.Drawing.SystemColors.Control
        Me._OptClass_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptClass_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptClass_0.Location = New System.Drawing.Point(8, 16)
        Me._OptClass_0.Margin = New System.Windows.Forms.Padding(2)
        Me._OptClass_0.Name = "_OptClass_0"
        Me._OptClass_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptClass_0.Size = New System.Drawing.Size(349, 18)
        Me._OptClass_0.TabIndex = 1
        Me._OptClass_0.TabStop = True
        Me._OptClass_0.Tag = 0
        Me._OptClass_0.Text = "クラスを自動生成　（学年×学年あたりの最大のクラス数）"
        Me.ToolTip1.SetToolTip(Me._OptClass_0, "学年数×クラス数で自動生成")
        Me._OptClass_0.UseVisualStyleBackColor = False
        '
        '_ComCSVFile_3
        '
        Me._ComCSVFile_3.BackColor = System.Drawing.SystemColors.Control
        Me._ComCSVFile_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCSVFile_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCSVFile_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCSVFile_3.Location = New System.Drawing.Point(328, 80)
        Me._ComCSVFile_3.Margin = New System.Windows.Forms.Padding(2)
        Me._ComCSVFile_3.Name = "_ComCSVFile_3"
        Me._ComCSVFile_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComCSVFile_3.Size = New System.Drawing.Size(50, 20)
        Me._ComCSVFile_3.TabIndex = 54
        Me._ComCSVFile_3.Tag = "3"
        Me._ComCSVFile_3.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComCSVFile_3, "テキストファイルを参照して指定します")
        Me._ComCSVFile_3.UseVisualStyleBackColor = False
        '
        '_ComJikanFile_3
        '
        Me._ComJikanFile_3.BackColor = System.Drawing.SystemColors.Control
        Me._ComJikanFile_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComJikanFile_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComJikanFile_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComJikanFile_3.Location = New System.Drawing.Point(328, 40)
        Me._ComJikanFile_3.Margin = New System.Windows.Forms.Padding(2)
        Me._ComJikanFile_3.Name = "_ComJikanFile_3"
        Me._ComJikanFile_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComJikanFile_3.Size = New System.Drawing.Size(50, 20)
        Me._ComJikanFile_3.TabIndex = 52
        Me._ComJikanFile_3.Tag = "3"
        Me._ComJikanFile_3.Text = "参 照"
        Me.ToolTip1.SetToolTip(Me._ComJikanFile_3, "時間割ファイルを参照して指定します")
        Me._ComJikanFile_3.UseVisualStyleBackColor = False
        '
        '_OptRoom_2
        '
        Me._OptRoom_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptRoom_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRoom_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptRoom_2.Location = New System.Drawing.Point(8, 64)
        Me._OptRoom_2.Margin = New System.Windows.Forms.Padding(2)
        Me._OptRoom_2.Name = "_OptRoom_2"
        Me._OptRoom_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRoom_2.Size = New System.Drawing.Size(178, 18)
        Me._OptRoom_2.TabIndex = 49
        Me._OptRoom_2.TabStop = True
        Me._OptRoom_2.Tag = 2
        Me._OptRoom_2.Text = "テキストファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptRoom_2, "ここをクリックしてから参照ボタンでテキストファイルを指定")
        Me._OptRoom_2.UseVisualStyleBackColor = False
        '
        '_OptRoom_1
        '
        Me._OptRoom_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptRoom_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptRoom_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptRoom_1.Location = New System.Drawing.Point(8, 24)
        Me._OptRoom_1.Margin = New System.Windows.Forms.Padding(2)
        Me._OptRoom_1.Name = "_OptRoom_1"
        Me._OptRoom_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptRoom_1.Size = New System.Drawing.Size(178, 18)
        Me._OptRoom_1.TabIndex = 48
        Me._OptRoom_1.TabStop = True
        Me._OptRoom_1.Tag = 1
        Me._OptRoom_1.Text = "時間割ファイルから読み込む"
        Me.ToolTip1.SetToolTip(Me._OptRoom_1, "ここをクリックしてから参照ボタンで時間割ファイルを指定")
        Me._OptRoom_1.UseVisualStyleBackColor = False
        '
        'ChkClsRoomRep
        '
        Me.ChkClsRoomRep.AutoSize = True
        Me.ChkClsRoomRep.Location = New System.Drawing.Point(64, 103)
        Me.ChkClsRoomRep.Name = "ChkClsRoomRep"
        Me.ChkClsRoomRep.Size = New System.Drawing.Size(112, 16)
        Me.ChkClsRoomRep.TabIndex = 21
        Me.ChkClsRoomRep.Text = "教室も再設定する"
        Me.ToolTip1.SetToolTip(Me.ChkClsRoomRep, "教室の設定をすべて削除し、クラス分のホームルーム教室を設定します")
        Me.ChkClsRoomRep.UseVisualStyleBackColor = True
        '
        'ChkLoadDefaultRoom
        '
        Me.ChkLoadDefaultRoom.AutoSize = True
        Me.ChkLoadDefaultRoom.Enabled = False
        Me.ChkLoadDefaultRoom.Location = New System.Drawing.Point(182, 103)
        Me.ChkLoadDefaultRoom.Name = "ChkLoadDefaultRoom"
        Me.ChkLoadDefaultRoom.Size = New System.Drawing.Size(167, 16)
        Me.ChkLoadDefaultRoom.TabIndex = 22
        Me.ChkLoadDefaultRoom.Text = "既定の教室を同時に設定する"
        Me.ToolTip1.SetToolTip(Me.ChkLoadDefaultRoom, "インストールフォルダに登録されている既定の教室を読み込みます")
        Me.ChkLoadDefaultRoom.UseVisualStyleBackColor = True
        '
        '_Text1_0
        '
        Me._Text1_0.AcceptsReturn = True
        Me._Text1_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text1_0.Location = New System.Drawing.Point(40, 32)
        Me._Text1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Text1_0.MaxLength = 0
        Me._Text1_0.Name = "_Text1_0"
        Me._Text1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_0.Size = New System.Drawing.Size(26, 19)
        Me._Text1_0.TabIndex = 4
        Me._Text1_0.Tag = 0
        Me._Text1_0.Text = "3"
        Me._Text1_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me._Text1_0, "学年の総数")
        '
        'FLesson
        '
        Me.FLesson.BackColor = System.Drawing.SystemColors.Control
        Me.FLesson.Controls.Add(Me._ComTUGI_1_2)
        Me.FLesson.Controls.Add(Me._CheckKamoku_15)
        Me.FLesson.Controls.Add(Me._CheckKamoku_14)
        Me.FLesson.Controls.Add(Me._CheckKamoku_13)
        Me.FLesson.Controls.Add(Me._CheckKamoku_12)
        Me.FLesson.Controls.Add(Me._CheckKamoku_11)
        Me.FLesson.Controls.Add(Me._CheckKamoku_10)
        Me.FLesson.Controls.Add(Me._CheckKamoku_9)
        Me.FLesson.Controls.Add(Me._CheckKamoku_8)
        Me.FLesson.Controls.Add(Me._CheckKamoku_7)
        Me.FLesson.Controls.Add(Me._CheckKamoku_6)
        Me.FLesson.Controls.Add(Me._CheckKamoku_5)
        Me.FLesson.Controls.Add(Me._CheckKamoku_4)
        Me.FLesson.Controls.Add(Me._CheckKamoku_3)
        Me.FLesson.Controls.Add(Me._CheckKamoku_2)
        Me.FLesson.Controls.Add(Me._CheckKamoku_1)
        Me.FLesson.Controls.Add(Me._OptLesson_0)
        Me.FLesson.Controls.Add(Me._OptLesson_1)
        Me.FLesson.Controls.Add(Me._OptLesson_2)
        Me.FLesson.Controls.Add(Me._CheckKamoku_0)
        Me.FLesson.Controls.Add(Me._TextJikanFile_1)
        Me.FLesson.Controls.Add(Me._ComJikanFile_1)
        Me.FLesson.Controls.Add(Me._TextCSVFile_1)
        Me.FLesson.Controls.Add(Me._ComCSVFile_1)
        Me.FLesson.Controls.Add(Me._ComTUGI_1)
        Me.FLesson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FLesson.Location = New System.Drawing.Point(2, 2)
        Me.FLesson.Margin = New System.Windows.Forms.Padding(2)
        Me.FLesson.Name = "FLesson"
        Me.FLesson.Padding = New System.Windows.Forms.Padding(0)
        Me.FLesson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FLesson.Size = New System.Drawing.Size(746, 133)
        Me.FLesson.TabIndex = 22
        Me.FLesson.TabStop = False
        Me.FLesson.Text = "科目（教科）の設定"
        '
        '_ComTUGI_1_2
        '
        Me._ComTUGI_1_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComTUGI_1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComTUGI_1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComTUGI_1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComTUGI_1_2.Location = New System.Drawing.Point(572, 105)
        Me._ComTUGI_1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._ComTUGI_1_2.Name = "_ComTUGI_1_2"
        Me._ComTUGI_1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComTUGI_1_2.Size = New System.Drawing.Size(88, 26)
        Me._ComTUGI_1_2.TabIndex = 47
        Me._ComTUGI_1_2.Tag = 1
        Me._ComTUGI_1_2.Text = "ファイルから追加"
        Me._ComTUGI_1_2.UseVisualStyleBackColor = False
        '
        '_TextJikanFile_1
        '
        Me._TextJikanFile_1.AcceptsReturn = True
        Me._TextJikanFile_1.BackColor = System.Drawing.SystemColors.Window
        Me._TextJikanFile_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextJikanFile_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextJikanFile_1.Location = New System.Drawing.Point(393, 33)
        Me._TextJikanFile_1.Margin = New System.Windows.Forms.Padding(2)
        Me._TextJikanFile_1.MaxLength = 0
        Me._TextJikanFile_1.Name = "_TextJikanFile_1"
        Me._TextJikanFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextJikanFile_1.Size = New System.Drawing.Size(274, 19)
        Me._TextJikanFile_1.TabIndex = 26
        Me._TextJikanFile_1.Tag = 1
        '
        '_TextCSVFile_1
        '
        Me._TextCSVFile_1.AcceptsReturn = True
        Me._TextCSVFile_1.BackColor = System.Drawing.SystemColors.Window
        Me._TextCSVFile_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextCSVFile_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextCSVFile_1.Location = New System.Drawing.Point(393, 73)
        Me._TextCSVFile_1.Margin = New System.Windows.Forms.Padding(2)
        Me._TextCSVFile_1.MaxLength = 0
        Me._TextCSVFile_1.Name = "_TextCSVFile_1"
        Me._TextCSVFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextCSVFile_1.Size = New System.Drawing.Size(274, 19)
        Me._TextCSVFile_1.TabIndex = 24
        Me._TextCSVFile_1.Tag = 1
        '
        '_ComTUGI_1
        '
        Me._ComTUGI_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComTUGI_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComTUGI_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComTUGI_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComTUGI_1.Location = New System.Drawing.Point(664, 105)
        Me._ComTUGI_1.Margin = New System.Windows.Forms.Padding(2)
        Me._ComTUGI_1.Name = "_ComTUGI_1"
        Me._ComTUGI_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComTUGI_1.Size = New System.Drawing.Size(66, 26)
        Me._ComTUGI_1.TabIndex = 22
        Me._ComTUGI_1.Tag = 1
        Me._ComTUGI_1.Text = "置　換"
        Me._ComTUGI_1.UseVisualStyleBackColor = False
        '
        'FTeach
        '
        Me.FTeach.BackColor = System.Drawing.SystemColors.Control
        Me.FTeach.Controls.Add(Me.BtnTeachAdd)
        Me.FTeach.Controls.Add(Me.BtnTeachReplace)
        Me.FTeach.Controls.Add(Me._ComCSVFile_2)
        Me.FTeach.Controls.Add(Me._TextCSVFile_2)
        Me.FTeach.Controls.Add(Me._ComJikanFile_2)
        Me.FTeach.Controls.Add(Me._TextJikanFile_2)
        Me.FTeach.Controls.Add(Me._OptTeach_2)
        Me.FTeach.Controls.Add(Me._OptTeach_1)
        Me.FTeach.Controls.Add(Me.LabelLesson)
        Me.FTeach.Controls.Add(Me.LabelClass)
        Me.FTeach.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FTeach.Location = New System.Drawing.Point(2, 2)
        Me.FTeach.Margin = New System.Windows.Forms.Padding(2)
        Me.FTeach.Name = "FTeach"
        Me.FTeach.Padding = New System.Windows.Forms.Padding(0)
        Me.FTeach.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FTeach.Size = New System.Drawing.Size(746, 133)
        Me.FTeach.TabIndex = 48
        Me.FTeach.TabStop = False
        Me.FTeach.Text = "先生の設定"
        Me.FTeach.Visible = False
        '
        'BtnTeachAdd
        '
        Me.BtnTeachAdd.BackColor = System.Drawing.SystemColors.Control
        Me.BtnTeachAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnTeachAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnTeachAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnTeachAdd.Location = New System.Drawing.Point(572, 105)
        Me.BtnTeachAdd.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnTeachAdd.Name = "BtnTeachAdd"
        Me.BtnTeachAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnTeachAdd.Size = New System.Drawing.Size(88, 26)
        Me.BtnTeachAdd.TabIndex = 61
        Me.BtnTeachAdd.Tag = 2
        Me.BtnTeachAdd.Text = "ファイルから追加"
        Me.BtnTeachAdd.UseVisualStyleBackColor = False
        '
        'BtnTeachReplace
        '
        Me.BtnTeachReplace.BackColor = System.Drawing.SystemColors.Control
        Me.BtnTeachReplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnTeachReplace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnTeachReplace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnTeachReplace.Location = New System.Drawing.Point(664, 105)
        Me.BtnTeachReplace.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnTeachReplace.Name = "BtnTeachReplace"
        Me.BtnTeachReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnTeachReplace.Size = New System.Drawing.Size(66, 26)
        Me.BtnTeachReplace.TabIndex = 55
        Me.BtnTeachReplace.Tag = 2
        Me.BtnTeachReplace.Text = "置　換"
        Me.BtnTeachReplace.UseVisualStyleBackColor = False
        '
        '_TextCSVFile_2
        '
        Me._TextCSVFile_2.AcceptsReturn = True
        Me._TextCSVFile_2.BackColor = System.Drawing.SystemColors.Window
        Me._TextCSVFile_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextCSVFile_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextCSVFile_2.Location = New System.Drawing.Point(40, 80)
        Me._TextCSVFile_2.Margin = New System.Windows.Forms.Padding(2)
        Me._TextCSVFile_2.MaxLength = 0
        Me._TextCSVFile_2.Name = "_TextCSVFile_2"
        Me._TextCSVFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextCSVFile_2.Size = New System.Drawing.Size(274, 19)
        Me._TextCSVFile_2.TabIndex = 53
        Me._TextCSVFile_2.Tag = 2
        '
        '_TextJikanFile_2
        '
        Me._TextJikanFile_2.AcceptsReturn = True
        Me._TextJikanFile_2.BackColor = System.Drawing.SystemColors.Window
        Me._TextJikanFile_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextJikanFile_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextJikanFile_2.Location = New System.Drawing.Point(40, 40)
        Me._TextJikanFile_2.Margin = New System.Windows.Forms.Padding(2)
        Me._TextJikanFile_2.MaxLength = 0
        Me._TextJikanFile_2.Name = "_TextJikanFile_2"
        Me._TextJikanFile_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextJikanFile_2.Size = New System.Drawing.Size(274, 19)
        Me._TextJikanFile_2.TabIndex = 51
        Me._TextJikanFile_2.Tag = 2
        '
        'LabelLesson
        '
        Me.LabelLesson.BackColor = System.Drawing.SystemColors.Control
        Me.LabelLesson.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelLesson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLesson.Location = New System.Drawing.Point(32, 168)
        Me.LabelLesson.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelLesson.Name = "LabelLesson"
        Me.LabelLesson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelLesson.Size = New System.Drawing.Size(330, 26)
        Me.LabelLesson.TabIndex = 60
        '
        'LabelClass
        '
        Me.LabelClass.BackColor = System.Drawing.SystemColors.Control
        Me.LabelClass.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelClass.Location = New System.Drawing.Point(32, 144)
        Me.LabelClass.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelClass.Name = "LabelClass"
        Me.LabelClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelClass.Size = New System.Drawing.Size(330, 26)
        Me.LabelClass.TabIndex = 59
        '
        '_Checkh_1
        '
        Me._Checkh_1.BackColor = System.Drawing.SystemColors.Control
        Me._Checkh_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Checkh_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Checkh_1.Location = New System.Drawing.Point(234, 80)
        Me._Checkh_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Checkh_1.Name = "_Checkh_1"
        Me._Checkh_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Checkh_1.Size = New System.Drawing.Size(138, 18)
        Me._Checkh_1.TabIndex = 20
        Me._Checkh_1.Tag = 1
        Me._Checkh_1.Text = "英数字を半角にする"
        Me._Checkh_1.UseVisualStyleBackColor = False
        '
        '_Checkh_0
        '
        Me._Checkh_0.BackColor = System.Drawing.SystemColors.Control
        Me._Checkh_0.Checked = True
        Me._Checkh_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Checkh_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Checkh_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Checkh_0.Location = New System.Drawing.Point(64, 80)
        Me._Checkh_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Checkh_0.Name = "_Checkh_0"
        Me._Checkh_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Checkh_0.Size = New System.Drawing.Size(178, 18)
        Me._Checkh_0.TabIndex = 14
        Me._Checkh_0.Tag = 0
        Me._Checkh_0.Text = "学年とクラスの間を’-’で結ぶ"
        Me._Checkh_0.UseVisualStyleBackColor = False
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(72, 60)
        Me._Label1_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(42, 18)
        Me._Label1_1.TabIndex = 7
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "クラス"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(72, 36)
        Me._Label1_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(42, 18)
        Me._Label1_0.TabIndex = 6
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "学年"
        '
        'FRoom
        '
        Me.FRoom.BackColor = System.Drawing.SystemColors.Control
        Me.FRoom.Controls.Add(Me.BtnRoomAdd)
        Me.FRoom.Controls.Add(Me.BtnRoomReplace)
        Me.FRoom.Controls.Add(Me._ComCSVFile_3)
        Me.FRoom.Controls.Add(Me._TextCSVFile_3)
        Me.FRoom.Controls.Add(Me._ComJikanFile_3)
        Me.FRoom.Controls.Add(Me._TextJikanFile_3)
        Me.FRoom.Controls.Add(Me._OptRoom_2)
        Me.FRoom.Controls.Add(Me._OptRoom_1)
        Me.FRoom.Controls.Add(Me.Label1)
        Me.FRoom.Controls.Add(Me.Label2)
        Me.FRoom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRoom.Location = New System.Drawing.Point(2, 2)
        Me.FRoom.Margin = New System.Windows.Forms.Padding(2)
        Me.FRoom.Name = "FRoom"
        Me.FRoom.Padding = New System.Windows.Forms.Padding(0)
        Me.FRoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRoom.Size = New System.Drawing.Size(746, 133)
        Me.FRoom.TabIndex = 61
        Me.FRoom.TabStop = False
        Me.FRoom.Text = "教室の設定"
        Me.FRoom.Visible = False
        '
        'BtnRoomAdd
        '
        Me.BtnRoomAdd.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRoomAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnRoomAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnRoomAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnRoomAdd.Location = New System.Drawing.Point(572, 105)
        Me.BtnRoomAdd.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnRoomAdd.Name = "BtnRoomAdd"
        Me.BtnRoomAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnRoomAdd.Size = New System.Drawing.Size(88, 26)
        Me.BtnRoomAdd.TabIndex = 61
        Me.BtnRoomAdd.Tag = 2
        Me.BtnRoomAdd.Text = "ファイルから追加"
        Me.BtnRoomAdd.UseVisualStyleBackColor = False
        '
        'BtnRoomReplace
        '
        Me.BtnRoomReplace.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRoomReplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnRoomReplace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnRoomReplace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnRoomReplace.Location = New System.Drawing.Point(664, 105)
        Me.BtnRoomReplace.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnRoomReplace.Name = "BtnRoomReplace"
        Me.BtnRoomReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnRoomReplace.Size = New System.Drawing.Size(66, 26)
        Me.BtnRoomReplace.TabIndex = 55
        Me.BtnRoomReplace.Tag = 2
        Me.BtnRoomReplace.Text = "置　換"
        Me.BtnRoomReplace.UseVisualStyleBackColor = False
        '
        '_TextCSVFile_3
        '
        Me._TextCSVFile_3.AcceptsReturn = True
        Me._TextCSVFile_3.BackColor = System.Drawing.SystemColors.Window
        Me._TextCSVFile_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextCSVFile_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextCSVFile_3.Location = New System.Drawing.Point(40, 80)
        Me._TextCSVFile_3.Margin = New System.Windows.Forms.Padding(2)
        Me._TextCSVFile_3.MaxLength = 0
        Me._TextCSVFile_3.Name = "_TextCSVFile_3"
        Me._TextCSVFile_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextCSVFile_3.Size = New System.Drawing.Size(274, 19)
        Me._TextCSVFile_3.TabIndex = 53
        Me._TextCSVFile_3.Tag = "3"
        '
        '_TextJikanFile_3
        '
        Me._TextJikanFile_3.AcceptsReturn = True
        Me._TextJikanFile_3.BackColor = System.Drawing.SystemColors.Window
        Me._TextJikanFile_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextJikanFile_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextJikanFile_3.Location = New System.Drawing.Point(40, 40)
        Me._TextJikanFile_3.Margin = New System.Windows.Forms.Padding(2)
        Me._TextJikanFile_3.MaxLength = 0
        Me._TextJikanFile_3.Name = "_TextJikanFile_3"
        Me._TextJikanFile_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextJikanFile_3.Size = New System.Drawing.Size(274, 19)
        Me._TextJikanFile_3.TabIndex = 51
        Me._TextJikanFile_3.Tag = "3"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(32, 168)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(330, 26)
        Me.Label1.TabIndex = 60
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(32, 144)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(330, 26)
        Me.Label2.TabIndex = 59
        '
        'FClass
        '
        Me.FClass.BackColor = System.Drawing.SystemColors.Control
        Me.FClass.Controls.Add(Me._ComTUGI_0_2)
        Me.FClass.Controls.Add(Me.ChkLoadDefaultRoom)
        Me.FClass.Controls.Add(Me.ChkClsRoomRep)
        Me.FClass.Controls.Add(Me._Checkh_1)
        Me.FClass.Controls.Add(Me._ComTUGI_0)
        Me.FClass.Controls.Add(Me._ComCSVFile_0)
        Me.FClass.Controls.Add(Me._TextCSVFile_0)
        Me.FClass.Controls.Add(Me._ComJikanFile_0)
        Me.FClass.Controls.Add(Me._TextJikanFile_0)
        Me.FClass.Controls.Add(Me._Checkh_0)
        Me.FClass.Controls.Add(Me._CheckCLS_2)
        Me.FClass.Controls.Add(Me._CheckCLS_1)
        Me.FClass.Controls.Add(Me._CheckCLS_0)
        Me.FClass.Controls.Add(Me._CheckNen_1)
        Me.FClass.Controls.Add(Me._CheckNen_0)
        Me.FClass.Controls.Add(Me._Text1_1)
        Me.FClass.Controls.Add(Me._Text1_0)
        Me.FClass.Controls.Add(Me._OptClass_2)
        Me.FClass.Controls.Add(Me._OptClass_1)
        Me.FClass.Controls.Add(Me._OptClass_0)
        Me.FClass.Controls.Add(Me._Label1_1)
        Me.FClass.Controls.Add(Me._Label1_0)
        Me.FClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FClass.Location = New System.Drawing.Point(2, 2)
        Me.FClass.Margin = New System.Windows.Forms.Padding(2)
        Me.FClass.Name = "FClass"
        Me.FClass.Padding = New System.Windows.Forms.Padding(0)
        Me.FClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FClass.Size = New System.Drawing.Size(746, 133)
        Me.FClass.TabIndex = 1
        Me.FClass.TabStop = False
        Me.FClass.Text = "クラス（ホームルーム）の設定"
        '
        '_ComTUGI_0_2
        '
        Me._ComTUGI_0_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComTUGI_0_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComTUGI_0_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComTUGI_0_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComTUGI_0_2.Location = New System.Drawing.Point(572, 105)
        Me._ComTUGI_0_2.Margin = New System.Windows.Forms.Padding(2)
        Me._ComTUGI_0_2.Name = "_ComTUGI_0_2"
        Me._ComTUGI_0_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComTUGI_0_2.Size = New System.Drawing.Size(88, 26)
        Me._ComTUGI_0_2.TabIndex = 23
        Me._ComTUGI_0_2.Tag = 0
        Me._ComTUGI_0_2.Text = "ファイルから追加"
        Me._ComTUGI_0_2.UseVisualStyleBackColor = False
        '
        '_ComTUGI_0
        '
        Me._ComTUGI_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComTUGI_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComTUGI_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComTUGI_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComTUGI_0.Location = New System.Drawing.Point(664, 105)
        Me._ComTUGI_0.Margin = New System.Windows.Forms.Padding(2)
        Me._ComTUGI_0.Name = "_ComTUGI_0"
        Me._ComTUGI_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComTUGI_0.Size = New System.Drawing.Size(66, 26)
        Me._ComTUGI_0.TabIndex = 19
        Me._ComTUGI_0.Tag = 0
        Me._ComTUGI_0.Text = "置　換"
        Me._ComTUGI_0.UseVisualStyleBackColor = False
        '
        '_TextCSVFile_0
        '
        Me._TextCSVFile_0.AcceptsReturn = True
        Me._TextCSVFile_0.BackColor = System.Drawing.SystemColors.Window
        Me._TextCSVFile_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextCSVFile_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, System.Byte))
        Me._TextCSVFile_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextCSVFile_0.Location = New System.Drawing.Point(393, 73)
        Me._TextCSVFile_0.Margin = New System.Windows.Forms.Padding(2)
        Me._TextCSVFile_0.MaxLength = 0
        Me._TextCSVFile_0.Name = "_TextCSVFile_0"
        Me._TextCSVFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextCSVFile_0.Size = New System.Drawing.Size(274, 18)
        Me._TextCSVFile_0.TabIndex = 17
        Me._TextCSVFile_0.Tag = 0
        '
        '_TextJikanFile_0
        '
        Me._TextJikanFile_0.AcceptsReturn = True
        Me._TextJikanFile_0.BackColor = System.Drawing.SystemColors.Window
        Me._TextJikanFile_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextJikanFile_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, System.Byte))
        Me._TextJikanFile_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextJikanFile_0.Location = New System.Drawing.Point(393, 33)
        Me._TextJikanFile_0.Margin = New System.Windows.Forms.Padding(2)
        Me._TextJikanFile_0.MaxLength = 0
        Me._TextJikanFile_0.Name = "_TextJikanFile_0"
        Me._TextJikanFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextJikanFile_0.Size = New System.Drawing.Size(274, 18)
        Me._TextJikanFile_0.TabIndex = 15
        Me._TextJikanFile_0.Tag = 0
        '
        '_CheckCLS_2
        '
        Me._CheckCLS_2.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCLS_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCLS_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckCLS_2.Location = New System.Drawing.Point(272, 56)
        Me._CheckCLS_2.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckCLS_2.Name = "_CheckCLS_2"
        Me._CheckCLS_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckCLS_2.Size = New System.Drawing.Size(74, 18)
        Me._CheckCLS_2.TabIndex = 13
        Me._CheckCLS_2.Tag = 2
        Me._CheckCLS_2.Text = "Ａ，Ｂ，Ｃ"
        Me._CheckCLS_2.UseVisualStyleBackColor = False
        '
        '_CheckCLS_1
        '
        Me._CheckCLS_1.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCLS_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCLS_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckCLS_1.Location = New System.Drawing.Point(192, 56)
        Me._CheckCLS_1.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckCLS_1.Name = "_CheckCLS_1"
        Me._CheckCLS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckCLS_1.Size = New System.Drawing.Size(76, 18)
        Me._CheckCLS_1.TabIndex = 12
        Me._CheckCLS_1.Tag = 1
        Me._CheckCLS_1.Text = "Ⅰ，Ⅱ，Ⅲ"
        Me._CheckCLS_1.UseVisualStyleBackColor = False
        '
        '_CheckCLS_0
        '
        Me._CheckCLS_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCLS_0.Checked = True
        Me._CheckCLS_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._CheckCLS_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCLS_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CheckCLS_0.Location = New System.Drawing.Point(120, 56)
        Me._CheckCLS_0.Margin = New System.Windows.Forms.Padding(2)
        Me._CheckCLS_0.Name = "_CheckCLS_0"
        Me._CheckCLS_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CheckCLS_0.Size = New System.Drawing.Size(74, 18)
        Me._CheckCLS_0.TabIndex = 11
        Me._CheckCLS_0.Tag = 0
        Me._CheckCLS_0.Text = "１，２，３"
        Me._CheckCLS_0.UseVisualStyleBackColor = False
        '
        '_Text1_1
        '
        Me._Text1_1.AcceptsReturn = True
        Me._Text1_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text1_1.Location = New System.Drawing.Point(40, 56)
        Me._Text1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Text1_1.MaxLength = 0
        Me._Text1_1.Name = "_Text1_1"
        Me._Text1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_1.Size = New System.Drawing.Size(26, 19)
        Me._Text1_1.TabIndex = 5
        Me._Text1_1.Tag = 1
        Me._Text1_1.Text = "10"
        Me._Text1_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'CancelB
        '
        Me.CancelB.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelB.Location = New System.Drawing.Point(3, 65)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.Size = New System.Drawing.Size(139, 23)
        Me.CancelB.TabIndex = 14
        Me.CancelB.Text = "キャンセル"
        Me.CancelB.UseVisualStyleBackColor = True
        '
        'BtnReLoad
        '
        Me.BtnReLoad.Location = New System.Drawing.Point(145, 62)
        Me.BtnReLoad.Name = "BtnReLoad"
        Me.BtnReLoad.Size = New System.Drawing.Size(149, 26)
        Me.BtnReLoad.TabIndex = 13
        Me.BtnReLoad.Text = "既存の設定の再読み込み"
        Me.BtnReLoad.UseVisualStyleBackColor = True
        '
        'BtnAllClear
        '
        Me.BtnAllClear.Location = New System.Drawing.Point(145, 24)
        Me.BtnAllClear.Name = "BtnAllClear"
        Me.BtnAllClear.Size = New System.Drawing.Size(149, 35)
        Me.BtnAllClear.TabIndex = 10
        Me.BtnAllClear.Text = "表示中の表を全消去"
        Me.BtnAllClear.UseVisualStyleBackColor = True
        '
        'ChkCurrent
        '
        Me.ChkCurrent.AutoSize = True
        Me.ChkCurrent.Location = New System.Drawing.Point(3, 5)
        Me.ChkCurrent.Name = "ChkCurrent"
        Me.ChkCurrent.Size = New System.Drawing.Size(140, 16)
        Me.ChkCurrent.TabIndex = 9
        Me.ChkCurrent.Text = "クラスのタブのみ適用する"
        Me.ChkCurrent.UseVisualStyleBackColor = True
        '
        'BtnReplace
        '
        Me.BtnReplace.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, System.Byte))
        Me.BtnReplace.Location = New System.Drawing.Point(3, 24)
        Me.BtnReplace.Name = "BtnReplace"
        Me.BtnReplace.Size = New System.Drawing.Size(139, 41)
        Me.BtnReplace.TabIndex = 7
        Me.BtnReplace.Text = "適　用"
        Me.BtnReplace.UseVisualStyleBackColor = True
        '
        'gyoTsuika
        '
        Me.gyoTsuika.Location = New System.Drawing.Point(310, 64)
        Me.gyoTsuika.Name = "gyoTsuika"
        Me.gyoTsuika.Size = New System.Drawing.Size(170, 23)
        Me.gyoTsuika.TabIndex = 5
        Me.gyoTsuika.Text = "表示中の表に行を追加"
        Me.gyoTsuika.UseVisualStyleBackColor = True
        '
        'setTabs
        '
        Me.setTabs.Controls.Add(Me.TabPage1)
        Me.setTabs.Controls.Add(Me.TabPage2)
        Me.setTabs.Controls.Add(Me.TabPage3)
        Me.setTabs.Controls.Add(Me.TabPage4)
        Me.setTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.setTabs.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.setTabs.Location = New System.Drawing.Point(0, 0)
        Me.setTabs.Name = "setTabs"
        Me.setTabs.SelectedIndex = 0
        Me.setTabs.Size = New System.Drawing.Size(871, 290)
        Me.setTabs.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DGVclass)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(863, 264)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "クラス"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DGVclass
        '
        Me.DGVclass.AllowUserToResizeRows = False
        Me.DGVclass.CausedByMouse = False
        Me.DGVclass.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVclass.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cComm, Me.CFull, Me.cRyaku1, Me.cRyaku2, Me.cGaku, Me.cSpecialP})
        Me.DGVclass.COPY_PASTE_MODE = COPY_PASTE_MODES.Copy_h
        Me.DGVclass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVclass.IsReadOnly = False
        Me.DGVclass.Location = New System.Drawing.Point(3, 3)
        Me.DGVclass.Name = "DGVclass"
        Me.DGVclass.Pasting = False
        Me.DGVclass.RowHeadersVisible = False
        Me.DGVclass.RowHeadersWidth = 82
        Me.DGVclass.RowTemplate.Height = 21
        Me.DGVclass.Size = New System.Drawing.Size(857, 258)
        Me.DGVclass.StartingIndex = 0
        Me.DGVclass.TabIndex = 0
        '
        'cComm
        '
        Me.cComm.HeaderText = "科・コメント"
        Me.cComm.MinimumWidth = 10
        Me.cComm.Name = "cComm"
        Me.cComm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CFull
        '
        Me.CFull.HeaderText = "クラス名"
        Me.CFull.MinimumWidth = 10
        Me.CFull.Name = "CFull"
        Me.CFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cRyaku1
        '
        Me.cRyaku1.HeaderText = "略称１"
        Me.cRyaku1.MinimumWidth = 10
        Me.cRyaku1.Name = "cRyaku1"
        Me.cRyaku1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cRyaku2
        '
        Me.cRyaku2.HeaderText = "略称２"
        Me.cRyaku2.MinimumWidth = 10
        Me.cRyaku2.Name = "cRyaku2"
        Me.cRyaku2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cGaku
        '
        Me.cGaku.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.cGaku.DisplayStyleForCurrentCellOnly = True
        Me.cGaku.HeaderText = "学年"
        Me.cGaku.MinimumWidth = 10
        Me.cGaku.Name = "cGaku"
        Me.cGaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'cSpecialP
        '
        Me.cSpecialP.HeaderText = "休暇設定用のクラスとして使う"
        Me.cSpecialP.Name = "cSpecialP"
        Me.cSpecialP.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DGVroom)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(863, 264)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "教室"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DGVroom
        '
        Me.DGVroom.AllowUserToResizeRows = False
        Me.DGVroom.CausedByMouse = False
        Me.DGVroom.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVroom.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.rComm, Me.rFull, Me.rRyaku1, Me.rRyaku2, Me.rGaku, Me.RintLen, Me.invisible, Me.Tantoh, Me.ColumnRNoGakunenTime, Me.ColumnRNoGakunenRenzoku, Me.ColumnRNoGakkouTime, Me.ColumnRNoGakkouRenzoku})
        Me.DGVroom.COPY_PASTE_MODE = COPY_PASTE_MODES.Copy_h
        Me.DGVroom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVroom.IsReadOnly = False
        Me.DGVroom.Location = New System.Drawing.Point(3, 3)
        Me.DGVroom.Name = "DGVroom"
        Me.DGVroom.Pasting = False
        Me.DGVroom.RowHeadersVisible = False
        Me.DGVroom.RowHeadersWidth = 82
        Me.DGVroom.RowTemplate.Height = 21
        Me.DGVroom.Size = New System.Drawing.Size(857, 258)
        Me.DGVroom.StartingIndex = 0
        Me.DGVroom.TabIndex = 1
        '
        'rComm
        '
        Me.rComm.Frozen = True
        Me.rComm.HeaderText = "科・コメント"
        Me.rComm.MinimumWidth = 10
        Me.rComm.Name = "rComm"
        Me.rComm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.rComm.Width = 65
        '
        'rFull
        '
        Me.rFull.Frozen = True
        Me.rFull.HeaderText = "教室名"
        Me.rFull.MinimumWidth = 10
        Me.rFull.Name = "rFull"
        Me.rFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'rRyaku1
        '
        Me.rRyaku1.Frozen = True
        Me.rRyaku1.HeaderText = "略称１"
        Me.rRyaku1.MinimumWidth = 10
        Me.rRyaku1.Name = "rRyaku1"
        Me.rRyaku1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.rRyaku1.Width = 70
        '
        'rRyaku2
        '
        Me.rRyaku2.Frozen = True
        Me.rRyaku2.HeaderText = "略称２"
        Me.rRyaku2.MinimumWidth = 10
        Me.rRyaku2.Name = "rRyaku2"
        Me.rRyaku2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.rRyaku2.Width = 65
        '
        'rGaku
        '
        Me.rGaku.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.rGaku.DisplayStyleForCurrentCellOnly = True
        Me.rGaku.Frozen = True
        Me.rGaku.HeaderText = "学年"
        Me.rGaku.MinimumWidth = 10
        Me.rGaku.Name = "rGaku"
        Me.rGaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.rGaku.Width = 60
        '
        'RintLen
        '
        Me.RintLen.Frozen = True
        Me.RintLen.HeaderText = "同時収容数"
        Me.RintLen.MinimumWidth = 10
        Me.RintLen.Name = "RintLen"
        Me.RintLen.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RintLen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RintLen.Width = 55
        '
        'invisible
        '
        Me.invisible.Frozen = True
        Me.invisible.HeaderText = "属性2"
        Me.invisible.MinimumWidth = 10
        Me.invisible.Name = "invisible"
        Me.invisible.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.invisible.Visible = False
        Me.invisible.Width = 41
        '
        'Tantoh
        '
        Me.Tantoh.Frozen = True
        Me.Tantoh.HeaderText = "担当者"
        Me.Tantoh.MinimumWidth = 10
        Me.Tantoh.Name = "Tantoh"
        Me.Tantoh.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tantoh.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Tantoh.Width = 85
        '
        'ColumnRNoGakunenTime
        '
        Me.ColumnRNoGakunenTime.Frozen = True
        Me.ColumnRNoGakunenTime.HeaderText = "同時収容数が２以上の時、同じ時間に～学年のクラスの授業を配置しない"
        Me.ColumnRNoGakunenTime.Items.AddRange(New Object() {"", "オフ-違う", "オフ-同じ", "オン-違う", "オン-同じ"})
        Me.ColumnRNoGakunenTime.Name = "ColumnRNoGakunenTime"
        Me.ColumnRNoGakunenTime.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnRNoGakunenTime.Width = 70
        '
        'ColumnRNoGakunenRenzoku
        '
        Me.ColumnRNoGakunenRenzoku.Frozen = True
        Me.ColumnRNoGakunenRenzoku.HeaderText = "違う学年の授業のクラスを連続させない"
        Me.ColumnRNoGakunenRenzoku.Name = "ColumnRNoGakunenRenzoku"
        Me.ColumnRNoGakunenRenzoku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnRNoGakunenRenzoku.Width = 70
        '
        'ColumnRNoGakkouTime
        '
        Me.ColumnRNoGakkouTime.Frozen = True
        Me.ColumnRNoGakkouTime.HeaderText = "同時収容数が２以上の時、同じ時間に～学校区分のクラスの授業を配置しない"
        Me.ColumnRNoGakkouTime.Items.AddRange(New Object() {"", "オフ-違う", "オフ-同じ", "オン-違う", "オン-同じ"})
        Me.ColumnRNoGakkouTime.Name = "ColumnRNoGakkouTime"
        Me.ColumnRNoGakkouTime.Width = 70
        '
        'ColumnRNoGakkouRenzoku
        '
        Me.ColumnRNoGakkouRenzoku.Frozen = True
        Me.ColumnRNoGakkouRenzoku.HeaderText = "違う学校区分のクラスの授業を連続させない"
        Me.ColumnRNoGakkouRenzoku.Name = "ColumnRNoGakkouRenzoku"
        Me.ColumnRNoGakkouRenzoku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnRNoGakkouRenzoku.Width = 65
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.DGVLesson)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(863, 264)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "科目"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'DGVLesson
        '
        Me.DGVLesson.AllowUserToResizeRows = False
        Me.DGVLesson.CausedByMouse = False
        Me.DGVLesson.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVLesson.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LComm, Me.LFull, Me.LRyaku1, Me.LRyaku2, Me.LGaku, Me.LRoom, Me.opt1, Me.opt2, Me.Column2DayOnly, Me.Column2DayWKEND, Me.ColumnCareAFTN, Me.Column2NoAFTN, Me.LColumn2PerDay, Me.LColumn2PerDayState, Me.LColumn2PDEach, Me.LColumnSpecialP})
        Me.DGVLesson.COPY_PASTE_MODE = COPY_PASTE_MODES.Copy_h
        Me.DGVLesson.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVLesson.IsReadOnly = False
        Me.DGVLesson.Location = New System.Drawing.Point(3, 3)
        Me.DGVLesson.Name = "DGVLesson"
        Me.DGVLesson.Pasting = False
        Me.DGVLesson.RowHeadersVisible = False
        Me.DGVLesson.RowHeadersWidth = 82
        Me.DGVLesson.RowTemplate.Height = 21
        Me.DGVLesson.Size = New System.Drawing.Size(857, 258)
        Me.DGVLesson.StartingIndex = 0
        Me.DGVLesson.TabIndex = 2
        '
        'LComm
        '
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LComm.DefaultCellStyle = DataGridViewCellStyle1
        Me.LComm.HeaderText = "科・コメント"
        Me.LComm.MinimumWidth = 10
        Me.LComm.Name = "LComm"
        Me.LComm.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LComm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LComm.Width = 65
        '
        'LFull
        '
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LFull.DefaultCellStyle = DataGridViewCellStyle2
        Me.LFull.HeaderText = "科目名"
        Me.LFull.MinimumWidth = 10
        Me.LFull.Name = "LFull"
        Me.LFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LRyaku1
        '
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LRyaku1.DefaultCellStyle = DataGridViewCellStyle3
        Me.LRyaku1.HeaderText = "略称１"
        Me.LRyaku1.MinimumWidth = 10
        Me.LRyaku1.Name = "LRyaku1"
        Me.LRyaku1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LRyaku1.Width = 70
        '
        'LRyaku2
        '
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LRyaku2.DefaultCellStyle = DataGridViewCellStyle4
        Me.LRyaku2.HeaderText = "略称２"
        Me.LRyaku2.MinimumWidth = 10
        Me.LRyaku2.Name = "LRyaku2"
        Me.LRyaku2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LRyaku2.Width = 65
        '
        'LGaku
        '
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LGaku.DefaultCellStyle = DataGridViewCellStyle5
        Me.LGaku.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.LGaku.DisplayStyleForCurrentCellOnly = True
        Me.LGaku.HeaderText = "学年"
        Me.LGaku.MinimumWidth = 10
        Me.LGaku.Name = "LGaku"
        Me.LGaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LGaku.Width = 60
        '
        'LRoom
        '
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LRoom.DefaultCellStyle = DataGridViewCellStyle6
        Me.LRoom.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.LRoom.DisplayStyleForCurrentCellOnly = True
        Me.LRoom.HeaderText = "使用特別教室"
        Me.LRoom.Items.AddRange(New Object() {"　"})
        Me.LRoom.MinimumWidth = 10
        Me.LRoom.Name = "LRoom"
        Me.LRoom.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LRoom.Width = 85
        '
        'opt1
        '
        Me.opt1.HeaderText = "授業としてカウントしない"
        Me.opt1.MinimumWidth = 10
        Me.opt1.Name = "opt1"
        Me.opt1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.opt1.Width = 60
        '
        'opt2
        '
        Me.opt2.HeaderText = "２単位以上の時二日連続で配置しない"
        Me.opt2.MinimumWidth = 10
        Me.opt2.Name = "opt2"
        Me.opt2.Width = 60
        '
        'Column2DayOnly
        '
        Me.Column2DayOnly.HeaderText = "２単位の時のみ適用：二日連続で配置しない"
        Me.Column2DayOnly.Name = "Column2DayOnly"
        Me.Column2DayOnly.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2DayOnly.Width = 60
        '
        'Column2DayWKEND
        '
        Me.Column2DayWKEND.HeaderText = "週末曜日と週先頭曜日を連続可とする"
        Me.Column2DayWKEND.MinimumWidth = 10
        Me.Column2DayWKEND.Name = "Column2DayWKEND"
        Me.Column2DayWKEND.Width = 60
        '
        'ColumnCareAFTN
        '
        Me.ColumnCareAFTN.HeaderText = "２単位以上の時一つは午前に配置"
        Me.ColumnCareAFTN.MinimumWidth = 10
        Me.ColumnCareAFTN.Name = "ColumnCareAFTN"
        Me.ColumnCareAFTN.Width = 60
        '
        'Column2NoAFTN
        '
        Me.Column2NoAFTN.HeaderText = "２単位の時のみ適用：午前配置"
        Me.Column2NoAFTN.MinimumWidth = 10
        Me.Column2NoAFTN.Name = "Column2NoAFTN"
        Me.Column2NoAFTN.ToolTipText = "「２単位以上の時一つは午前に配置」オプションについて、２単位の時のみ適用します。"
        Me.Column2NoAFTN.Width = 60
        '
        'LColumn2PerDay
        '
        Me.LColumn2PerDay.HeaderText = "一日に２度授業しない指定でも一日複数配置"
        Me.LColumn2PerDay.MinimumWidth = 10
        Me.LColumn2PerDay.Name = "LColumn2PerDay"
        Me.LColumn2PerDay.ToolTipText = "配置を許可する時限数を入力してください"
        Me.LColumn2PerDay.Width = 60
        '
        'LColumn2PerDayState
        '
        Me.LColumn2PerDayState.HeaderText = "～時限まで配置"
        Me.LColumn2PerDayState.Name = "LColumn2PerDayState"
        Me.LColumn2PerDayState.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LColumn2PerDayState.ToolTipText = "何時限まで配置を許可するか入力します。０以下にすると何時限でも配置します。"
        Me.LColumn2PerDayState.Width = 60
        '
        'LColumn2PDEach
        '
        Me.LColumn2PDEach.HeaderText = "授業可能な日には必ず１単位は配置"
        Me.LColumn2PDEach.MinimumWidth = 10
        Me.LColumn2PDEach.Name = "LColumn2PDEach"
        Me.LColumn2PDEach.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LColumn2PDEach.ToolTipText = "「一日に２度授業しない指定でも一日に２時限まで配置」オプションについて、授業可能な日に必ず１単位配置します。"
        Me.LColumn2PDEach.Width = 60
        '
        'LColumnSpecialP
        '
        Me.LColumnSpecialP.HeaderText = "休暇設定用の科目として使う"
        Me.LColumnSpecialP.Name = "LColumnSpecialP"
        Me.LColumnSpecialP.ToolTipText = "全休半休用の科目として使う際に設定します"
        Me.LColumnSpecialP.Width = 60
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.DGVteach)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(863, 264)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "先生"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'DGVteach
        '
        Me.DGVteach.AllowUserToOrderColumns = True
        Me.DGVteach.AllowUserToResizeRows = False
        Me.DGVteach.CausedByMouse = False
        Me.DGVteach.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVteach.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TFull, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.TKyouka, Me.TGaku, Me.TTan, Me.Tkoumu, Me.TJou, Me.TRenzoku, Me.TKyukei, Me.TMemo, Me.TCountPD, Me.TCountPD_AM, Me.TCountPD_PM, Me.TCountPD_Kousoku, Me.TCountPD_KousokuHiruyasumi, Me.ColumnTRens, Me.ColumnTRENBRK, Me.TNCount, Me.ColumnT1JKin, Me.ColumnTGOZEN, Me.TNW, Me.ColumnTCLREN, Me.ColumnTOptGakunen, Me.ColumnTOptSchool, Me.ColumnTSchoolPerDay})
        Me.DGVteach.COPY_PASTE_MODE = COPY_PASTE_MODES.Copy_h
        Me.DGVteach.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVteach.IsReadOnly = False
        Me.DGVteach.Location = New System.Drawing.Point(3, 3)
        Me.DGVteach.Name = "DGVteach"
        Me.DGVteach.Pasting = False
        Me.DGVteach.RowHeadersVisible = False
        Me.DGVteach.RowHeadersWidth = 82
        Me.DGVteach.RowTemplate.Height = 21
        Me.DGVteach.Size = New System.Drawing.Size(857, 258)
        Me.DGVteach.StartingIndex = 0
        Me.DGVteach.TabIndex = 7
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelAuto, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(877, 530)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.ButtonR_KinOnly)
        Me.Panel1.Controls.Add(Me.ButtonR_KinColor)
        Me.Panel1.Controls.Add(Me.CheckAutosetVis)
        Me.Panel1.Controls.Add(Me.ComClose)
        Me.Panel1.Controls.Add(Me.CancelB)
        Me.Panel1.Controls.Add(Me.BtnReplace)
        Me.Panel1.Controls.Add(Me.BtnReLoad)
        Me.Panel1.Controls.Add(Me.gyoTsuika)
        Me.Panel1.Controls.Add(Me.BtnAllClear)
        Me.Panel1.Controls.Add(Me.ChkCurrent)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(877, 91)
        Me.Panel1.TabIndex = 0
        '
        'ButtonR_KinOnly
        '
        Me.ButtonR_KinOnly.Location = New System.Drawing.Point(310, 2)
        Me.ButtonR_KinOnly.Name = "ButtonR_KinOnly"
        Me.ButtonR_KinOnly.Size = New System.Drawing.Size(170, 23)
        Me.ButtonR_KinOnly.TabIndex = 18
        Me.ButtonR_KinOnly.Text = "選択行から禁制設定情報削除"
        Me.ButtonR_KinOnly.UseVisualStyleBackColor = True
        '
        'ButtonR_KinColor
        '
        Me.ButtonR_KinColor.Location = New System.Drawing.Point(310, 26)
        Me.ButtonR_KinColor.Name = "ButtonR_KinColor"
        Me.ButtonR_KinColor.Size = New System.Drawing.Size(170, 37)
        Me.ButtonR_KinColor.TabIndex = 17
        Me.ButtonR_KinColor.Text = "選択行から禁制設定情報と" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "カラー設定情報削除"
        Me.ButtonR_KinColor.UseVisualStyleBackColor = True
        '
        'CheckAutosetVis
        '
        Me.CheckAutosetVis.AutoSize = True
        Me.CheckAutosetVis.Location = New System.Drawing.Point(577, 69)
        Me.CheckAutosetVis.Name = "CheckAutosetVis"
        Me.CheckAutosetVis.Size = New System.Drawing.Size(124, 16)
        Me.CheckAutosetVis.TabIndex = 16
        Me.CheckAutosetVis.Text = "自動設定を表示する"
        Me.CheckAutosetVis.UseVisualStyleBackColor = True
        '
        'ComClose
        '
        Me.ComClose.Location = New System.Drawing.Point(767, 24)
        Me.ComClose.Name = "ComClose"
        Me.ComClose.Size = New System.Drawing.Size(75, 64)
        Me.ComClose.TabIndex = 15
        Me.ComClose.Text = "閉じる"
        Me.ComClose.UseVisualStyleBackColor = True
        '
        'PanelAuto
        '
        Me.PanelAuto.AutoSize = True
        Me.PanelAuto.Controls.Add(Me.FClass)
        Me.PanelAuto.Controls.Add(Me.FLesson)
        Me.PanelAuto.Controls.Add(Me.FRoom)
        Me.PanelAuto.Controls.Add(Me.FTeach)
        Me.PanelAuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelAuto.Location = New System.Drawing.Point(3, 94)
        Me.PanelAuto.Name = "PanelAuto"
        Me.PanelAuto.Size = New System.Drawing.Size(871, 137)
        Me.PanelAuto.TabIndex = 2
        Me.PanelAuto.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.setTabs)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 237)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(871, 290)
        Me.Panel2.TabIndex = 3
        '
        'TFull
        '
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TFull.DefaultCellStyle = DataGridViewCellStyle7
        Me.TFull.FillWeight = 63.22581!
        Me.TFull.HeaderText = "先生名"
        Me.TFull.MinimumWidth = 10
        Me.TFull.Name = "TFull"
        Me.TFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TFull.Width = 80
        '
        'DataGridViewTextBoxColumn13
        '
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn13.FillWeight = 66.23147!
        Me.DataGridViewTextBoxColumn13.HeaderText = "略称１"
        Me.DataGridViewTextBoxColumn13.MinimumWidth = 10
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn13.Width = 65
        '
        'DataGridViewTextBoxColumn14
        '
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn14.FillWeight = 69.10138!
        Me.DataGridViewTextBoxColumn14.HeaderText = "略称２"
        Me.DataGridViewTextBoxColumn14.MinimumWidth = 10
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn14.Width = 65
        '
        'TKyouka
        '
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKyouka.DefaultCellStyle = DataGridViewCellStyle10
        Me.TKyouka.FillWeight = 82.10479!
        Me.TKyouka.HeaderText = "教科"
        Me.TKyouka.MinimumWidth = 10
        Me.TKyouka.Name = "TKyouka"
        Me.TKyouka.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKyouka.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TKyouka.Width = 60
        '
        'TGaku
        '
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TGaku.DefaultCellStyle = DataGridViewCellStyle11
        Me.TGaku.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.TGaku.DisplayStyleForCurrentCellOnly = True
        Me.TGaku.FillWeight = 103.0641!
        Me.TGaku.HeaderText = "学年"
        Me.TGaku.Items.AddRange(New Object() {"　"})
        Me.TGaku.MinimumWidth = 10
        Me.TGaku.Name = "TGaku"
        Me.TGaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TGaku.Width = 60
        '
        'TTan
        '
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TTan.DefaultCellStyle = DataGridViewCellStyle12
        Me.TTan.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.TTan.DisplayStyleForCurrentCellOnly = True
        Me.TTan.FillWeight = 104.7446!
        Me.TTan.HeaderText = "担任クラス"
        Me.TTan.Items.AddRange(New Object() {"　"})
        Me.TTan.MinimumWidth = 10
        Me.TTan.Name = "TTan"
        Me.TTan.Width = 60
        '
        'Tkoumu
        '
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tkoumu.DefaultCellStyle = DataGridViewCellStyle13
        Me.Tkoumu.FillWeight = 87.23642!
        Me.Tkoumu.HeaderText = "校務"
        Me.Tkoumu.MinimumWidth = 10
        Me.Tkoumu.Name = "Tkoumu"
        Me.Tkoumu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tkoumu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Tkoumu.Width = 60
        '
        'TJou
        '
        Me.TJou.FalseValue = "常勤"
        Me.TJou.FillWeight = 89.43221!
        Me.TJou.HeaderText = "非常勤"
        Me.TJou.MinimumWidth = 10
        Me.TJou.Name = "TJou"
        Me.TJou.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TJou.TrueValue = "非常勤"
        Me.TJou.Width = 60
        '
        'TRenzoku
        '
        Me.TRenzoku.FillWeight = 91.51467!
        Me.TRenzoku.HeaderText = "連続可"
        Me.TRenzoku.MinimumWidth = 10
        Me.TRenzoku.Name = "TRenzoku"
        Me.TRenzoku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TRenzoku.Width = 60
        '
        'TKyukei
        '
        Me.TKyukei.FillWeight = 93.48964!
        Me.TKyukei.HeaderText = "休憩不要"
        Me.TKyukei.MinimumWidth = 10
        Me.TKyukei.Name = "TKyukei"
        Me.TKyukei.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKyukei.Width = 60
        '
        'TMemo
        '
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TMemo.DefaultCellStyle = DataGridViewCellStyle14
        Me.TMemo.FillWeight = 74.50207!
        Me.TMemo.HeaderText = "メモ"
        Me.TMemo.MinimumWidth = 10
        Me.TMemo.Name = "TMemo"
        Me.TMemo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TMemo.Width = 50
        '
        'TCountPD
        '
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TCountPD.DefaultCellStyle = DataGridViewCellStyle15
        Me.TCountPD.FillWeight = 156.5312!
        Me.TCountPD.HeaderText = "個別に一日の授業時間を制限する"
        Me.TCountPD.MinimumWidth = 10
        Me.TCountPD.Name = "TCountPD"
        Me.TCountPD.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TCountPD.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TCountPD.ToolTipText = "数値を入力することで、個別に一日の授業時間を制限できます。0以下で無効にできます。"
        Me.TCountPD.Width = 60
        '
        'TCountPD_AM
        '
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TCountPD_AM.DefaultCellStyle = DataGridViewCellStyle16
        Me.TCountPD_AM.HeaderText = "個別に午前の授業時間を制限する"
        Me.TCountPD_AM.Name = "TCountPD_AM"
        Me.TCountPD_AM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TCountPD_AM.ToolTipText = "数値を入力することで、個別に午前の授業時間を制限できます。0以下で無効にできます。"
        Me.TCountPD_AM.Width = 60
        '
        'TCountPD_PM
        '
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TCountPD_PM.DefaultCellStyle = DataGridViewCellStyle17
        Me.TCountPD_PM.HeaderText = "個別に午後の授業時間を制限する"
        Me.TCountPD_PM.Name = "TCountPD_PM"
        Me.TCountPD_PM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TCountPD_PM.ToolTipText = "数値を入力することで、個別に午後の授業時間を制限できます。0以下で無効にできます。"
        Me.TCountPD_PM.Width = 60
        '
        'TCountPD_Kousoku
        '
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TCountPD_Kousoku.DefaultCellStyle = DataGridViewCellStyle18
        Me.TCountPD_Kousoku.HeaderText = "個別に一日の拘束時間を制限する"
        Me.TCountPD_Kousoku.Name = "TCountPD_Kousoku"
        Me.TCountPD_Kousoku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TCountPD_Kousoku.ToolTipText = "数値を入力することで、個別に一日の拘束時間を制限できます。0以下で無効にできます。"
        Me.TCountPD_Kousoku.Width = 60
        '
        'TCountPD_KousokuHiruyasumi
        '
        Me.TCountPD_KousokuHiruyasumi.HeaderText = "個別に昼休みを１時間分としてカウントする"
        Me.TCountPD_KousokuHiruyasumi.Name = "TCountPD_KousokuHiruyasumi"
        Me.TCountPD_KousokuHiruyasumi.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TCountPD_KousokuHiruyasumi.ToolTipText = "チェックをつけると、個別に昼休みを拘束時間１時間分としてカウントします"
        Me.TCountPD_KousokuHiruyasumi.Width = 60
        '
        'ColumnTRens
        '
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnTRens.DefaultCellStyle = DataGridViewCellStyle19
        Me.ColumnTRens.HeaderText = "個別に授業の連続を制限する"
        Me.ColumnTRens.MinimumWidth = 10
        Me.ColumnTRens.Name = "ColumnTRens"
        Me.ColumnTRens.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnTRens.ToolTipText = "数値を入力することで、個別に授業の連続時間を制限できます。0以下で無効にできます。"
        Me.ColumnTRens.Width = 60
        '
        'ColumnTRENBRK
        '
        Me.ColumnTRENBRK.HeaderText = "個別に連続のカウントは昼休みで区切る"
        Me.ColumnTRENBRK.MinimumWidth = 10
        Me.ColumnTRENBRK.Name = "ColumnTRENBRK"
        Me.ColumnTRENBRK.ToolTipText = "チェックをつけると、個別に連続のカウントは昼休みで区切ります"
        Me.ColumnTRENBRK.Width = 60
        '
        'TNCount
        '
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TNCount.DefaultCellStyle = DataGridViewCellStyle20
        Me.TNCount.FillWeight = 151.3046!
        Me.TNCount.HeaderText = "個別に一日に最低空ける時間"
        Me.TNCount.MinimumWidth = 10
        Me.TNCount.Name = "TNCount"
        Me.TNCount.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TNCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TNCount.ToolTipText = "数値を入力することで、一日の空き時間を個別に確保します。0以下で無効にできます。"
        Me.TNCount.Width = 60
        '
        'ColumnT1JKin
        '
        Me.ColumnT1JKin.HeaderText = "個別に先生禁制を空き時間とみなす"
        Me.ColumnT1JKin.MinimumWidth = 10
        Me.ColumnT1JKin.Name = "ColumnT1JKin"
        Me.ColumnT1JKin.ToolTipText = "チェックをつけると、個別に先生禁制を空き時間とみなします。"
        Me.ColumnT1JKin.Width = 60
        '
        'ColumnTGOZEN
        '
        Me.ColumnTGOZEN.HeaderText = "個別に午前中に空き時間を確保する"
        Me.ColumnTGOZEN.MinimumWidth = 10
        Me.ColumnTGOZEN.Name = "ColumnTGOZEN"
        Me.ColumnTGOZEN.ToolTipText = "チェックをつけると、個別に午前中に空き時間を確保します。"
        Me.ColumnTGOZEN.Width = 60
        '
        'TNW
        '
        Me.TNW.FillWeight = 167.517!
        Me.TNW.HeaderText = "≪非推奨≫個別に一日に同じクラスで二度授業しない"
        Me.TNW.MinimumWidth = 10
        Me.TNW.Name = "TNW"
        Me.TNW.ToolTipText = "チェックをつけると、個別に同じクラスでは授業を行わないようにします。時間割の完成を妨げることがあります。"
        Me.TNW.Width = 60
        '
        'ColumnTCLREN
        '
        Me.ColumnTCLREN.HeaderText = "個別に同じクラスの授業を連続させない"
        Me.ColumnTCLREN.MinimumWidth = 10
        Me.ColumnTCLREN.Name = "ColumnTCLREN"
        Me.ColumnTCLREN.ToolTipText = "チェックをつけると、個別に同じクラスの授業を連続させません"
        Me.ColumnTCLREN.Width = 60
        '
        'ColumnTOptGakunen
        '
        Me.ColumnTOptGakunen.HeaderText = "個別に違う学年のクラスの授業を連続させない"
        Me.ColumnTOptGakunen.MinimumWidth = 10
        Me.ColumnTOptGakunen.Name = "ColumnTOptGakunen"
        Me.ColumnTOptGakunen.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnTOptGakunen.Width = 60
        '
        'ColumnTOptSchool
        '
        Me.ColumnTOptSchool.HeaderText = "個別に違う学校区分のクラスの授業を連続させない"
        Me.ColumnTOptSchool.MinimumWidth = 10
        Me.ColumnTOptSchool.Name = "ColumnTOptSchool"
        Me.ColumnTOptSchool.Width = 60
        '
        'ColumnTSchoolPerDay
        '
        Me.ColumnTSchoolPerDay.HeaderText = "個別に一日に違う学校区分のクラスの授業を行わない"
        Me.ColumnTSchoolPerDay.Name = "ColumnTSchoolPerDay"
        Me.ColumnTSchoolPerDay.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnTSchoolPerDay.Width = 60
        '
        'frmTsuika
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CancelB
        Me.ClientSize = New System.Drawing.Size(877, 530)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTsuika"
        Me.Text = "名称設定"
        Me.FLesson.ResumeLayout(False)
        Me.FLesson.PerformLayout()
        Me.FTeach.ResumeLayout(False)
        Me.FTeach.PerformLayout()
        Me.FRoom.ResumeLayout(False)
        Me.FRoom.PerformLayout()
        Me.FClass.ResumeLayout(False)
        Me.FClass.PerformLayout()
        Me.setTabs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DGVclass, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DGVroom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.DGVLesson, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.DGVteach, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelAuto.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
