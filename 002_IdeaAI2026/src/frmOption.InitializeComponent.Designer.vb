Imports System.ComponentModel

Partial Class frmOption
    Inherits System.Windows.Forms.Form

    'メモ: フォームを変更するには、Windows フォーム デザイナーを使用します。  
    'Windows フォーム デザイナーを使用して変更してください。  コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOption))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckNoTndm = New System.Windows.Forms.CheckBox()
        Me.CheckNIDOSEN = New System.Windows.Forms.CheckBox()
        Me.CheckNIDOJS = New System.Windows.Forms.CheckBox()
        Me.CheckABC = New System.Windows.Forms.CheckBox()
        Me.CommandABC = New System.Windows.Forms.Button()
        Me.CheckNIDO = New System.Windows.Forms.CheckBox()
        Me.CheckSMASK = New System.Windows.Forms.CheckBox()
        Me.CheckMASKT = New System.Windows.Forms.CheckBox()
        Me.CommandMASKT = New System.Windows.Forms.Button()
        Me.CheckMASK = New System.Windows.Forms.CheckBox()
        Me.CommandMASK = New System.Windows.Forms.Button()
        Me.CheckCLREN = New System.Windows.Forms.CheckBox()
        Me.CheckRENBRK = New System.Windows.Forms.CheckBox()
        Me.CheckJIKAN = New System.Windows.Forms.CheckBox()
        Me.CheckREN = New System.Windows.Forms.CheckBox()
        Me.CheckGOZEN = New System.Windows.Forms.CheckBox()
        Me.CheckNARABI = New System.Windows.Forms.CheckBox()
        Me.Check1JKin = New System.Windows.Forms.CheckBox()
        Me.Check1Jikan = New System.Windows.Forms.CheckBox()
        Me.CheckNIDOBI = New System.Windows.Forms.CheckBox()
        Me.CheckObi = New System.Windows.Forms.CheckBox()
        Me.CheckTryLIMIT = New System.Windows.Forms.CheckBox()
        Me.CheckOSIDASIRoom = New System.Windows.Forms.CheckBox()
        Me.CheckChoukou = New System.Windows.Forms.CheckBox()
        Me.CheckTEIAN = New System.Windows.Forms.CheckBox()
        Me.CheckOSIDASI = New System.Windows.Forms.CheckBox()
        Me._Option1_18 = New System.Windows.Forms.RadioButton()
        Me._Option1_10 = New System.Windows.Forms.RadioButton()
        Me._Option1_6 = New System.Windows.Forms.RadioButton()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me.CheckNoOverHiruyasumi = New System.Windows.Forms.CheckBox()
        Me.CheckAfterCL_AB = New System.Windows.Forms.CheckBox()
        Me.ButtonAfterCL_AB = New System.Windows.Forms.Button()
        Me.CheckAfterTE_AB = New System.Windows.Forms.CheckBox()
        Me.ButtonAfterTE_AB = New System.Windows.Forms.Button()
        Me.CheckB_DblC_Behavior = New System.Windows.Forms.CheckBox()
        Me.CheckB_NoOverKakutei = New System.Windows.Forms.CheckBox()
        Me.CheckB_AutoSaveNumbering = New System.Windows.Forms.CheckBox()
        Me.NumUD_AutoSaveGen = New System.Windows.Forms.NumericUpDown()
        Me.Label18 = New System.Windows.Forms.Label()
        Me._Option1_15 = New System.Windows.Forms.RadioButton()
        Me.PicJ = New System.Windows.Forms.PictureBox()
        Me.PicY = New System.Windows.Forms.PictureBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.ComboL = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Picture5 = New System.Windows.Forms.Panel()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.TrackBar_ginstSIKO = New System.Windows.Forms.TrackBar()
        Me._Picture3_1 = New System.Windows.Forms.Panel()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me.Command3 = New System.Windows.Forms.Button()
        Me._Picture3_0 = New System.Windows.Forms.Panel()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me._Label2_4 = New System.Windows.Forms.Label()
        Me._Label2_3 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me._Option2_4 = New System.Windows.Forms.RadioButton()
        Me._Option2_3 = New System.Windows.Forms.RadioButton()
        Me._Option2_2 = New System.Windows.Forms.RadioButton()
        Me._Option2_0 = New System.Windows.Forms.RadioButton()
        Me._Option2_1 = New System.Windows.Forms.RadioButton()
        Me.TabOptions = New System.Windows.Forms.TabControl()
        Me.TabKoma = New System.Windows.Forms.TabPage()
        Me.PanelAfterCLTE = New System.Windows.Forms.Panel()
        Me.ComboL_CLTEAB = New System.Windows.Forms.ComboBox()
        Me.LabelCLorTE = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ButtonShowSettingCLTEs = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TabKomaOP = New System.Windows.Forms.TabControl()
        Me.TabKomaPage1 = New System.Windows.Forms.TabPage()
        Me.ButtonOptKomaNext = New System.Windows.Forms.Button()
        Me.TabKomaPage2 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ButtonOptKomaBack = New System.Windows.Forms.Button()
        Me.TabHyoji = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckSINT_NoRedYellowChofuku = New System.Windows.Forms.CheckBox()
        Me.CheckTenAll = New System.Windows.Forms.CheckBox()
        Me._Option02_0 = New System.Windows.Forms.RadioButton()
        Me._Option02_1 = New System.Windows.Forms.RadioButton()
        Me.CheckSINTYOK = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckLSPCNT = New System.Windows.Forms.CheckBox()
        Me.CheckLCNT = New System.Windows.Forms.CheckBox()
        Me._Option3_3 = New System.Windows.Forms.RadioButton()
        Me._Option3_2 = New System.Windows.Forms.RadioButton()
        Me._Option3_1 = New System.Windows.Forms.RadioButton()
        Me.CheckSSName = New System.Windows.Forms.CheckBox()
        Me.CheckDBL = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CheckRY = New System.Windows.Forms.CheckBox()
        Me.CheckItteVA = New System.Windows.Forms.CheckBox()
        Me.CheckItteV = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ButtonDblC = New System.Windows.Forms.Button()
        Me.CheckColor = New System.Windows.Forms.CheckBox()
        Me._Check1_3 = New System.Windows.Forms.CheckBox()
        Me._Check1_2 = New System.Windows.Forms.CheckBox()
        Me._Check1_1 = New System.Windows.Forms.CheckBox()
        Me._Check1_0 = New System.Windows.Forms.CheckBox()
        Me.CheckTEIANV = New System.Windows.Forms.CheckBox()
        Me.CheckRENDO = New System.Windows.Forms.CheckBox()
        Me.Command05 = New System.Windows.Forms.Button()
        Me.Command01 = New System.Windows.Forms.Button()
        Me.Command03 = New System.Windows.Forms.Button()
        Me._Picture3_2 = New System.Windows.Forms.Panel()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me._Picture3_3 = New System.Windows.Forms.Panel()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.CheckUseLegacyUI = New System.Windows.Forms.CheckBox()
        Me.CheckMoveWithXButtonWheel = New System.Windows.Forms.CheckBox()
        Me.CheckTiltWheel = New System.Windows.Forms.CheckBox()
        Me.CheckGuideB = New System.Windows.Forms.CheckBox()
        Me.CheckGuide = New System.Windows.Forms.CheckBox()
        Me.CheckAutoNum = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Command02 = New System.Windows.Forms.Button()
        Me.TabSP = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ButtonOpenShitei = New System.Windows.Forms.Button()
        Me.CheckB_ZenkaijoUnlockAll = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button_RemoveUIShow = New System.Windows.Forms.Button()
        Me.ButtonOPTDAYS = New System.Windows.Forms.Button()
        Me.CheckOPTDAYS = New System.Windows.Forms.CheckBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Checkv3 = New System.Windows.Forms.CheckBox()
        Me.CommandMASKL = New System.Windows.Forms.Button()
        Me.CheckMASKL = New System.Windows.Forms.CheckBox()
        Me.CheckIdoSel = New System.Windows.Forms.CheckBox()
        Me.CheckDGuide = New System.Windows.Forms.CheckBox()
        Me.CheckMASKC = New System.Windows.Forms.CheckBox()
        Me.CommandMASKC = New System.Windows.Forms.Button()
        Me.CheckRNULL = New System.Windows.Forms.CheckBox()
        Me.CheckBUNKATU = New System.Windows.Forms.CheckBox()
        Me.CheckTNULL = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grdABC = New IdeaAI2026.DBDataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_CLTEAB = New IdeaAI2026.DBDataGridView()
        Me.ColumnDelete = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnDisable = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Text1JKN = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.TextDAY = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.TextRen = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.TextObi = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.TextTRY = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.TextSavePath = New IdeaAI2026.REMOVEcrlfTextBox()
        CType(Me.NumUD_AutoSaveGen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture2.SuspendLayout()
        Me.Picture5.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.TrackBar_ginstSIKO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Picture3_1.SuspendLayout()
        Me._Picture3_0.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.TabOptions.SuspendLayout()
        Me.TabKoma.SuspendLayout()
        Me.PanelAfterCLTE.SuspendLayout()
        Me.TabKomaOP.SuspendLayout()
        Me.TabKomaPage1.SuspendLayout()
        Me.TabKomaPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabHyoji.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me._Picture3_2.SuspendLayout()
        Me._Picture3_3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabSP.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.grdABC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_CLTEAB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckNoTndm
        '
        Me.CheckNoTndm.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNoTndm.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNoTndm.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNoTndm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNoTndm.Location = New System.Drawing.Point(8, 88)
        Me.CheckNoTndm.Name = "CheckNoTndm"
        Me.CheckNoTndm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNoTndm.Size = New System.Drawing.Size(177, 15)
        Me.CheckNoTndm.TabIndex = 69
        Me.CheckNoTndm.Text = "同じ教科の科目を連続させない"
        Me.ToolTip1.SetToolTip(Me.CheckNoTndm, "同じ教科の科目が２つ連続にならないように制限します")
        Me.CheckNoTndm.UseVisualStyleBackColor = False
        '
        'CheckNIDOSEN
        '
        Me.CheckNIDOSEN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNIDOSEN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNIDOSEN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNIDOSEN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNIDOSEN.Location = New System.Drawing.Point(24, 49)
        Me.CheckNIDOSEN.Name = "CheckNIDOSEN"
        Me.CheckNIDOSEN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNIDOSEN.Size = New System.Drawing.Size(265, 15)
        Me.CheckNIDOSEN.TabIndex = 29
        Me.CheckNIDOSEN.Text = "同じ科目でも別の選択授業であれば別の科目とする"
        Me.ToolTip1.SetToolTip(Me.CheckNIDOSEN, "クラスからみて別の選択授業は別の授業として同じ日に配置できるようにします")
        Me.CheckNIDOSEN.UseVisualStyleBackColor = False
        '
        'CheckNIDOJS
        '
        Me.CheckNIDOJS.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNIDOJS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNIDOJS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNIDOJS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNIDOJS.Location = New System.Drawing.Point(24, 33)
        Me.CheckNIDOJS.Name = "CheckNIDOJS"
        Me.CheckNIDOJS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNIDOJS.Size = New System.Drawing.Size(281, 15)
        Me.CheckNIDOJS.TabIndex = 28
        Me.CheckNIDOJS.Text = "同じ科目でも授業と選択授業の科目を別の科目とする"
        Me.ToolTip1.SetToolTip(Me.CheckNIDOJS, "クラスからみて授業と選択授業を同じ科目であっても同じ日に配置できるようにします")
        Me.CheckNIDOJS.UseVisualStyleBackColor = False
        '
        'CheckABC
        '
        Me.CheckABC.BackColor = System.Drawing.SystemColors.Control
        Me.CheckABC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckABC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckABC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckABC.Location = New System.Drawing.Point(8, 69)
        Me.CheckABC.Name = "CheckABC"
        Me.CheckABC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckABC.Size = New System.Drawing.Size(185, 15)
        Me.CheckABC.TabIndex = 27
        Me.CheckABC.Text = "同じ日に授業できない科目がある"
        Me.ToolTip1.SetToolTip(Me.CheckABC, "指定のＡＢ２科目あるいはＡＢＣ３科目の授業がクラスからみて同じ日に配置されないようになります")
        Me.CheckABC.UseVisualStyleBackColor = False
        '
        'CommandABC
        '
        Me.CommandABC.BackColor = System.Drawing.SystemColors.Control
        Me.CommandABC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandABC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandABC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandABC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandABC.Location = New System.Drawing.Point(192, 69)
        Me.CommandABC.Name = "CommandABC"
        Me.CommandABC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandABC.Size = New System.Drawing.Size(105, 17)
        Me.CommandABC.TabIndex = 26
        Me.CommandABC.Text = "科目の組合せ設定"
        Me.ToolTip1.SetToolTip(Me.CommandABC, "ＡＢＣ科目の設定モードになります")
        Me.CommandABC.UseVisualStyleBackColor = False
        '
        'CheckNIDO
        '
        Me.CheckNIDO.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNIDO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNIDO.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNIDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNIDO.Location = New System.Drawing.Point(8, 16)
        Me.CheckNIDO.Name = "CheckNIDO"
        Me.CheckNIDO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNIDO.Size = New System.Drawing.Size(201, 15)
        Me.CheckNIDO.TabIndex = 25
        Me.CheckNIDO.Text = "同じ科目を一日に二度授業しない"
        Me.ToolTip1.SetToolTip(Me.CheckNIDO, "クラスからみて１日同じ科目の授業を一度だけに制限しますす")
        Me.CheckNIDO.UseVisualStyleBackColor = False
        '
        'CheckSMASK
        '
        Me.CheckSMASK.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSMASK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSMASK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSMASK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSMASK.Location = New System.Drawing.Point(8, 52)
        Me.CheckSMASK.Name = "CheckSMASK"
        Me.CheckSMASK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSMASK.Size = New System.Drawing.Size(185, 15)
        Me.CheckSMASK.TabIndex = 48
        Me.CheckSMASK.Text = "マスクを作成時も使用する"
        Me.ToolTip1.SetToolTip(Me.CheckSMASK, "マスク（処理対象外にする）を自動作成でも有効にします")
        Me.CheckSMASK.UseVisualStyleBackColor = False
        '
        'CheckMASKT
        '
        Me.CheckMASKT.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMASKT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMASKT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckMASKT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMASKT.Location = New System.Drawing.Point(8, 35)
        Me.CheckMASKT.Name = "CheckMASKT"
        Me.CheckMASKT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMASKT.Size = New System.Drawing.Size(161, 15)
        Me.CheckMASKT.TabIndex = 47
        Me.CheckMASKT.Text = "先生マスクを使用する"
        Me.ToolTip1.SetToolTip(Me.CheckMASKT, "先生単位でマスクを指定します。マスクした先生は提案から除外されます")
        Me.CheckMASKT.UseVisualStyleBackColor = False
        '
        'CommandMASKT
        '
        Me.CommandMASKT.BackColor = System.Drawing.SystemColors.Control
        Me.CommandMASKT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandMASKT.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandMASKT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandMASKT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandMASKT.Location = New System.Drawing.Point(176, 32)
        Me.CommandMASKT.Name = "CommandMASKT"
        Me.CommandMASKT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandMASKT.Size = New System.Drawing.Size(105, 17)
        Me.CommandMASKT.TabIndex = 46
        Me.CommandMASKT.Text = "先生マスクの設定"
        Me.ToolTip1.SetToolTip(Me.CommandMASKT, "先生にチェックをつけてマスクする先生を設定します")
        Me.CommandMASKT.UseVisualStyleBackColor = False
        '
        'CheckMASK
        '
        Me.CheckMASK.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMASK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMASK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckMASK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMASK.Location = New System.Drawing.Point(8, 16)
        Me.CheckMASK.Name = "CheckMASK"
        Me.CheckMASK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMASK.Size = New System.Drawing.Size(161, 15)
        Me.CheckMASK.TabIndex = 45
        Me.CheckMASK.Text = "提案マスクを使用する"
        Me.ToolTip1.SetToolTip(Me.CheckMASK, "時限単位でマスクを指定します。マスクした時限は提案から除外されます")
        Me.CheckMASK.UseVisualStyleBackColor = False
        '
        'CommandMASK
        '
        Me.CommandMASK.BackColor = System.Drawing.SystemColors.Control
        Me.CommandMASK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandMASK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandMASK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandMASK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandMASK.Location = New System.Drawing.Point(176, 13)
        Me.CommandMASK.Name = "CommandMASK"
        Me.CommandMASK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandMASK.Size = New System.Drawing.Size(105, 17)
        Me.CommandMASK.TabIndex = 44
        Me.CommandMASK.Text = "提案マスクの設定"
        Me.ToolTip1.SetToolTip(Me.CommandMASK, "マスクする時間にチェックをつけてマスクを設定します")
        Me.CommandMASK.UseVisualStyleBackColor = False
        '
        'CheckCLREN
        '
        Me.CheckCLREN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckCLREN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckCLREN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckCLREN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckCLREN.Location = New System.Drawing.Point(8, 119)
        Me.CheckCLREN.Name = "CheckCLREN"
        Me.CheckCLREN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckCLREN.Size = New System.Drawing.Size(305, 15)
        Me.CheckCLREN.TabIndex = 63
        Me.CheckCLREN.Text = "同じクラスの授業を連続させない"
        Me.ToolTip1.SetToolTip(Me.CheckCLREN, "同じクラスの授業が連続しないように制限します")
        Me.CheckCLREN.UseVisualStyleBackColor = False
        '
        'CheckRENBRK
        '
        Me.CheckRENBRK.BackColor = System.Drawing.SystemColors.Control
        Me.CheckRENBRK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRENBRK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckRENBRK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckRENBRK.Location = New System.Drawing.Point(24, 52)
        Me.CheckRENBRK.Name = "CheckRENBRK"
        Me.CheckRENBRK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRENBRK.Size = New System.Drawing.Size(225, 15)
        Me.CheckRENBRK.TabIndex = 38
        Me.CheckRENBRK.Text = "連続のカウントは昼休みで区切る"
        Me.ToolTip1.SetToolTip(Me.CheckRENBRK, "授業の連続カウントを昼休みで区切ります")
        Me.CheckRENBRK.UseVisualStyleBackColor = False
        '
        'CheckJIKAN
        '
        Me.CheckJIKAN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckJIKAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckJIKAN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckJIKAN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckJIKAN.Location = New System.Drawing.Point(8, 17)
        Me.CheckJIKAN.Name = "CheckJIKAN"
        Me.CheckJIKAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckJIKAN.Size = New System.Drawing.Size(169, 16)
        Me.CheckJIKAN.TabIndex = 37
        Me.CheckJIKAN.Text = "一日の授業時間を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckJIKAN, "先生の１日あたりの授業時間数を制限します")
        Me.CheckJIKAN.UseVisualStyleBackColor = False
        '
        'CheckREN
        '
        Me.CheckREN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckREN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckREN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckREN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckREN.Location = New System.Drawing.Point(8, 36)
        Me.CheckREN.Name = "CheckREN"
        Me.CheckREN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckREN.Size = New System.Drawing.Size(161, 15)
        Me.CheckREN.TabIndex = 35
        Me.CheckREN.Text = "授業の連続を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckREN, "先生の授業の連続を制限します")
        Me.CheckREN.UseVisualStyleBackColor = False
        '
        'CheckGOZEN
        '
        Me.CheckGOZEN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckGOZEN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGOZEN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckGOZEN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckGOZEN.Location = New System.Drawing.Point(24, 101)
        Me.CheckGOZEN.Name = "CheckGOZEN"
        Me.CheckGOZEN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGOZEN.Size = New System.Drawing.Size(225, 15)
        Me.CheckGOZEN.TabIndex = 33
        Me.CheckGOZEN.Text = "午前中に空き時間を確保する"
        Me.ToolTip1.SetToolTip(Me.CheckGOZEN, "休憩不要の先生を除いて、午前中に１時間以上の空き時間を確保します")
        Me.CheckGOZEN.UseVisualStyleBackColor = False
        '
        'CheckNARABI
        '
        Me.CheckNARABI.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNARABI.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNARABI.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNARABI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNARABI.Location = New System.Drawing.Point(8, 135)
        Me.CheckNARABI.Name = "CheckNARABI"
        Me.CheckNARABI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNARABI.Size = New System.Drawing.Size(225, 15)
        Me.CheckNARABI.TabIndex = 32
        Me.CheckNARABI.Text = "なるべく同じ時限の横並びをさける"
        Me.ToolTip1.SetToolTip(Me.CheckNARABI, "なるべく同じ授業が同じ時限に横並びしないように配慮します")
        Me.CheckNARABI.UseVisualStyleBackColor = False
        '
        'Check1JKin
        '
        Me.Check1JKin.BackColor = System.Drawing.SystemColors.Control
        Me.Check1JKin.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1JKin.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1JKin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Check1JKin.Location = New System.Drawing.Point(24, 85)
        Me.Check1JKin.Name = "Check1JKin"
        Me.Check1JKin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1JKin.Size = New System.Drawing.Size(225, 15)
        Me.Check1JKin.TabIndex = 31
        Me.Check1JKin.Text = "先生禁制を空き時間とみなす"
        Me.ToolTip1.SetToolTip(Me.Check1JKin, "先生禁制も空き時間として処理します")
        Me.Check1JKin.UseVisualStyleBackColor = False
        '
        'Check1Jikan
        '
        Me.Check1Jikan.BackColor = System.Drawing.SystemColors.Control
        Me.Check1Jikan.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1Jikan.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1Jikan.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Check1Jikan.Location = New System.Drawing.Point(8, 69)
        Me.Check1Jikan.Name = "Check1Jikan"
        Me.Check1Jikan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1Jikan.Size = New System.Drawing.Size(241, 15)
        Me.Check1Jikan.TabIndex = 40
        Me.Check1Jikan.Text = "どの先生も一日に最低　　　　　時間は空ける"
        Me.ToolTip1.SetToolTip(Me.Check1Jikan, "休憩不要の先生を除いて、どの日も指定時間の空き時間を確保します")
        Me.Check1Jikan.UseVisualStyleBackColor = False
        '
        'CheckNIDOBI
        '
        Me.CheckNIDOBI.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNIDOBI.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNIDOBI.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNIDOBI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckNIDOBI.Location = New System.Drawing.Point(24, 29)
        Me.CheckNIDOBI.Name = "CheckNIDOBI"
        Me.CheckNIDOBI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNIDOBI.Size = New System.Drawing.Size(281, 17)
        Me.CheckNIDOBI.TabIndex = 52
        Me.CheckNIDOBI.Text = "同じ科目でも授業と選択授業の科目を別の科目とする"
        Me.ToolTip1.SetToolTip(Me.CheckNIDOBI, "クラスからみて授業と選択授業を同じ科目であっても間隔を空けずに配置できるようにします")
        Me.CheckNIDOBI.UseVisualStyleBackColor = False
        '
        'CheckObi
        '
        Me.CheckObi.BackColor = System.Drawing.SystemColors.Control
        Me.CheckObi.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckObi.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckObi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckObi.Location = New System.Drawing.Point(8, 15)
        Me.CheckObi.Name = "CheckObi"
        Me.CheckObi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckObi.Size = New System.Drawing.Size(162, 13)
        Me.CheckObi.TabIndex = 51
        Me.CheckObi.Text = "帯(スライド)時間割を設定する"
        Me.ToolTip1.SetToolTip(Me.CheckObi, "時間割を中学校でのスライド（サイクル）方式の帯時間割にします")
        Me.CheckObi.UseVisualStyleBackColor = False
        '
        'CheckTryLIMIT
        '
        Me.CheckTryLIMIT.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTryLIMIT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTryLIMIT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTryLIMIT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTryLIMIT.Location = New System.Drawing.Point(8, 80)
        Me.CheckTryLIMIT.Name = "CheckTryLIMIT"
        Me.CheckTryLIMIT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTryLIMIT.Size = New System.Drawing.Size(177, 15)
        Me.CheckTryLIMIT.TabIndex = 59
        Me.CheckTryLIMIT.Text = "提案作成の考慮時間を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckTryLIMIT, "提案作成を行う時間の上限を指定します")
        Me.CheckTryLIMIT.UseVisualStyleBackColor = False
        '
        'CheckOSIDASIRoom
        '
        Me.CheckOSIDASIRoom.BackColor = System.Drawing.SystemColors.Control
        Me.CheckOSIDASIRoom.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckOSIDASIRoom.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckOSIDASIRoom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckOSIDASIRoom.Location = New System.Drawing.Point(8, 25)
        Me.CheckOSIDASIRoom.Name = "CheckOSIDASIRoom"
        Me.CheckOSIDASIRoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckOSIDASIRoom.Size = New System.Drawing.Size(273, 15)
        Me.CheckOSIDASIRoom.TabIndex = 58
        Me.CheckOSIDASIRoom.Text = "移動提案で使用教室の授業を押し出してもよい"
        Me.ToolTip1.SetToolTip(Me.CheckOSIDASIRoom, "移動提案で使用する教室に配置済みの他の授業を押し出す提案も作成します")
        Me.CheckOSIDASIRoom.UseVisualStyleBackColor = False
        '
        'CheckChoukou
        '
        Me.CheckChoukou.BackColor = System.Drawing.SystemColors.Control
        Me.CheckChoukou.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckChoukou.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckChoukou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckChoukou.Location = New System.Drawing.Point(8, 63)
        Me.CheckChoukou.Name = "CheckChoukou"
        Me.CheckChoukou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckChoukou.Size = New System.Drawing.Size(185, 15)
        Me.CheckChoukou.TabIndex = 57
        Me.CheckChoukou.Text = "提案作成の長考を許容する"
        Me.ToolTip1.SetToolTip(Me.CheckChoukou, "提案が見つかるまで時間をかけて提案作成を行います")
        Me.CheckChoukou.UseVisualStyleBackColor = False
        '
        'CheckTEIAN
        '
        Me.CheckTEIAN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTEIAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTEIAN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTEIAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTEIAN.Location = New System.Drawing.Point(8, 45)
        Me.CheckTEIAN.Name = "CheckTEIAN"
        Me.CheckTEIAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTEIAN.Size = New System.Drawing.Size(161, 15)
        Me.CheckTEIAN.TabIndex = 56
        Me.CheckTEIAN.Text = "複数提案の作成"
        Me.ToolTip1.SetToolTip(Me.CheckTEIAN, "より多くの提案を作成して少しの違いの提案も作成するようにします")
        Me.CheckTEIAN.UseVisualStyleBackColor = False
        '
        'CheckOSIDASI
        '
        Me.CheckOSIDASI.BackColor = System.Drawing.SystemColors.Control
        Me.CheckOSIDASI.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckOSIDASI.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckOSIDASI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckOSIDASI.Location = New System.Drawing.Point(8, 8)
        Me.CheckOSIDASI.Name = "CheckOSIDASI"
        Me.CheckOSIDASI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckOSIDASI.Size = New System.Drawing.Size(209, 15)
        Me.CheckOSIDASI.TabIndex = 55
        Me.CheckOSIDASI.Text = "他の選択授業を押し出さない"
        Me.ToolTip1.SetToolTip(Me.CheckOSIDASI, "移動提案などで他の選択授業を押し出す提案を作成しません")
        Me.CheckOSIDASI.UseVisualStyleBackColor = False
        '
        '_Option1_18
        '
        Me._Option1_18.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_18.Location = New System.Drawing.Point(278, 14)
        Me._Option1_18.Name = "_Option1_18"
        Me._Option1_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_18.Size = New System.Drawing.Size(53, 13)
        Me._Option1_18.TabIndex = 19
        Me._Option1_18.Tag = 18
        Me._Option1_18.Text = "熟考"
        Me.ToolTip1.SetToolTip(Me._Option1_18, "とても深い読み優先で試行します。どうしても提案がほしいときだけ使用してください")
        Me._Option1_18.UseVisualStyleBackColor = False
        '
        '_Option1_10
        '
        Me._Option1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_10.Location = New System.Drawing.Point(140, 14)
        Me._Option1_10.Name = "_Option1_10"
        Me._Option1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_10.Size = New System.Drawing.Size(91, 13)
        Me._Option1_10.TabIndex = 18
        Me._Option1_10.Tag = 10
        Me._Option1_10.Text = "深読み優先"
        Me.ToolTip1.SetToolTip(Me._Option1_10, "深い読み優先で試行します")
        Me._Option1_10.UseVisualStyleBackColor = False
        '
        '_Option1_6
        '
        Me._Option1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_6.Location = New System.Drawing.Point(74, 14)
        Me._Option1_6.Name = "_Option1_6"
        Me._Option1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_6.Size = New System.Drawing.Size(58, 13)
        Me._Option1_6.TabIndex = 17
        Me._Option1_6.Tag = 6
        Me._Option1_6.Text = "標準"
        Me.ToolTip1.SetToolTip(Me._Option1_6, "最もおすすめな試行方針です" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "通常はこれを指定して下さい")
        Me._Option1_6.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(7, 14)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(63, 13)
        Me._Option1_2.TabIndex = 16
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "速度優先"
        Me.ToolTip1.SetToolTip(Me._Option1_2, "速度優先で試行します")
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        'CheckNoOverHiruyasumi
        '
        Me.CheckNoOverHiruyasumi.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNoOverHiruyasumi.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNoOverHiruyasumi.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNoOverHiruyasumi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNoOverHiruyasumi.Location = New System.Drawing.Point(8, 105)
        Me.CheckNoOverHiruyasumi.Name = "CheckNoOverHiruyasumi"
        Me.CheckNoOverHiruyasumi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNoOverHiruyasumi.Size = New System.Drawing.Size(241, 15)
        Me.CheckNoOverHiruyasumi.TabIndex = 70
        Me.CheckNoOverHiruyasumi.Text = "可能な場合、連続授業は昼休みをまたがない"
        Me.ToolTip1.SetToolTip(Me.CheckNoOverHiruyasumi, "可能な場合、連続授業は昼休みをまたいだ状態で授業を配置しないようにします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "どうしても昼休みをまたがなければ" &
        "配置できない授業の場合は、このオプションが適用されません。")
        Me.CheckNoOverHiruyasumi.UseVisualStyleBackColor = False
        '
        'CheckAfterCL_AB
        '
        Me.CheckAfterCL_AB.BackColor = System.Drawing.SystemColors.Control
        Me.CheckAfterCL_AB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAfterCL_AB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckAfterCL_AB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckAfterCL_AB.Location = New System.Drawing.Point(8, 122)
        Me.CheckAfterCL_AB.Name = "CheckAfterCL_AB"
        Me.CheckAfterCL_AB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAfterCL_AB.Size = New System.Drawing.Size(177, 15)
        Me.CheckAfterCL_AB.TabIndex = 71
        Me.CheckAfterCL_AB.Text = "直後に授業できない科目がある"
        Me.ToolTip1.SetToolTip(Me.CheckAfterCL_AB, "クラスにて、指定されたＡ科目の直後にＢ科目が配置されないようにします")
        Me.CheckAfterCL_AB.UseVisualStyleBackColor = False
        '
        'ButtonAfterCL_AB
        '
        Me.ButtonAfterCL_AB.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAfterCL_AB.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonAfterCL_AB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonAfterCL_AB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonAfterCL_AB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonAfterCL_AB.Location = New System.Drawing.Point(192, 120)
        Me.ButtonAfterCL_AB.Name = "ButtonAfterCL_AB"
        Me.ButtonAfterCL_AB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonAfterCL_AB.Size = New System.Drawing.Size(105, 17)
        Me.ButtonAfterCL_AB.TabIndex = 72
        Me.ButtonAfterCL_AB.Text = "科目の組合せ設定"
        Me.ToolTip1.SetToolTip(Me.ButtonAfterCL_AB, "ＡＢＣ科目の設定モードになります")
        Me.ButtonAfterCL_AB.UseVisualStyleBackColor = False
        '
        'CheckAfterTE_AB
        '
        Me.CheckAfterTE_AB.BackColor = System.Drawing.SystemColors.Control
        Me.CheckAfterTE_AB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAfterTE_AB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckAfterTE_AB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckAfterTE_AB.Location = New System.Drawing.Point(8, 151)
        Me.CheckAfterTE_AB.Name = "CheckAfterTE_AB"
        Me.CheckAfterTE_AB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAfterTE_AB.Size = New System.Drawing.Size(185, 15)
        Me.CheckAfterTE_AB.TabIndex = 64
        Me.CheckAfterTE_AB.Text = "直後に授業できない科目がある"
        Me.ToolTip1.SetToolTip(Me.CheckAfterTE_AB, "先生で、指定されたＡ科目の直後にＢ科目が配置されないようにします")
        Me.CheckAfterTE_AB.UseVisualStyleBackColor = False
        '
        'ButtonAfterTE_AB
        '
        Me.ButtonAfterTE_AB.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAfterTE_AB.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonAfterTE_AB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonAfterTE_AB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonAfterTE_AB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonAfterTE_AB.Location = New System.Drawing.Point(192, 149)
        Me.ButtonAfterTE_AB.Name = "ButtonAfterTE_AB"
        Me.ButtonAfterTE_AB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonAfterTE_AB.Size = New System.Drawing.Size(105, 17)
        Me.ButtonAfterTE_AB.TabIndex = 73
        Me.ButtonAfterTE_AB.Text = "科目の組合せ設定"
        Me.ToolTip1.SetToolTip(Me.ButtonAfterTE_AB, "ＡＢＣ科目の設定モードになります")
        Me.ButtonAfterTE_AB.UseVisualStyleBackColor = False
        '
        'CheckB_DblC_Behavior
        '
        Me.CheckB_DblC_Behavior.BackColor = System.Drawing.SystemColors.Control
        Me.CheckB_DblC_Behavior.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckB_DblC_Behavior.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckB_DblC_Behavior.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckB_DblC_Behavior.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckB_DblC_Behavior.Location = New System.Drawing.Point(8, 70)
        Me.CheckB_DblC_Behavior.Name = "CheckB_DblC_Behavior"
        Me.CheckB_DblC_Behavior.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckB_DblC_Behavior.Size = New System.Drawing.Size(273, 15)
        Me.CheckB_DblC_Behavior.TabIndex = 15
        Me.CheckB_DblC_Behavior.Text = "駒をダブルクリックした際に表示する詳細表示を制御する"
        Me.ToolTip1.SetToolTip(Me.CheckB_DblC_Behavior, "オンにした場合、設定された種類の詳細設定が表示されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "オフの場合は、旧バージョンの動作となります。")
        Me.CheckB_DblC_Behavior.UseVisualStyleBackColor = False
        '
        'CheckB_NoOverKakutei
        '
        Me.CheckB_NoOverKakutei.BackColor = System.Drawing.SystemColors.Control
        Me.CheckB_NoOverKakutei.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckB_NoOverKakutei.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckB_NoOverKakutei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckB_NoOverKakutei.Location = New System.Drawing.Point(8, 97)
        Me.CheckB_NoOverKakutei.Name = "CheckB_NoOverKakutei"
        Me.CheckB_NoOverKakutei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckB_NoOverKakutei.Size = New System.Drawing.Size(209, 15)
        Me.CheckB_NoOverKakutei.TabIndex = 63
        Me.CheckB_NoOverKakutei.Text = "確定授業の重複を禁止する"
        Me.ToolTip1.SetToolTip(Me.CheckB_NoOverKakutei, "確定授業の上に授業を配置しようとした場合は、駒を配置しません。")
        Me.CheckB_NoOverKakutei.UseVisualStyleBackColor = False
        '
        'CheckB_AutoSaveNumbering
        '
        Me.CheckB_AutoSaveNumbering.AutoSize = True
        Me.CheckB_AutoSaveNumbering.Location = New System.Drawing.Point(8, 10)
        Me.CheckB_AutoSaveNumbering.Name = "CheckB_AutoSaveNumbering"
        Me.CheckB_AutoSaveNumbering.Size = New System.Drawing.Size(107, 16)
        Me.CheckB_AutoSaveNumbering.TabIndex = 40
        Me.CheckB_AutoSaveNumbering.Text = "自動バックアップを"
        Me.ToolTip1.SetToolTip(Me.CheckB_AutoSaveNumbering, "自動バックアップのファイルをナンバリングし、複数保存します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "１個～１００個まで順にバックアップします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定された上限数に達した場合は１に戻って順に上書きします。")
        Me.CheckB_AutoSaveNumbering.UseVisualStyleBackColor = True
        '
        'NumUD_AutoSaveGen
        '
        Me.NumUD_AutoSaveGen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumUD_AutoSaveGen.Location = New System.Drawing.Point(120, 7)
        Me.NumUD_AutoSaveGen.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUD_AutoSaveGen.Name = "NumUD_AutoSaveGen"
        Me.NumUD_AutoSaveGen.Size = New System.Drawing.Size(35, 19)
        Me.NumUD_AutoSaveGen.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.NumUD_AutoSaveGen, "1から100の値で設定します。")
        Me.NumUD_AutoSaveGen.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(161, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(127, 12)
        Me.Label18.TabIndex = 42
        Me.Label18.Text = "番まで複数世代保存する"
        Me.ToolTip1.SetToolTip(Me.Label18, "自動バックアップのファイルをナンバリングし、複数保存します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "１個～１００個ま" & "で順にバックアップします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定された上限数に達した場合は１に戻って順に上書きします。")
        '
        '_Option1_15
        '
        Me._Option1_15.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_15.Location = New System.Drawing.Point(224, 14)
        Me._Option1_15.Name = "_Option1_15"
        Me._Option1_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_15.Size = New System.Drawing.Size(53, 13)
        Me._Option1_15.TabIndex = 21
        Me._Option1_15.Tag = "15"
        Me._Option1_15.Text = "準熟考"
        Me.ToolTip1.SetToolTip(Me._Option1_15, "より深い読み優先で試行します。どうしても提案がほしいときだけ使用してください")
        Me._Option1_15.UseVisualStyleBackColor = False
        '
        'PicJ
        '
        Me.PicJ.BackColor = System.Drawing.SystemColors.Control
        Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicJ.Location = New System.Drawing.Point(0, 50)
        Me.PicJ.Margin = New System.Windows.Forms.Padding(0)
        Me.PicJ.Name = "PicJ"
        Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicJ.Size = New System.Drawing.Size(16, 191)
        Me.PicJ.TabIndex = 51
        Me.PicJ.TabStop = False
        '
        'PicY
        '
        Me.PicY.BackColor = System.Drawing.SystemColors.Control
        Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicY.Location = New System.Drawing.Point(18, 29)
        Me.PicY.Name = "PicY"
        Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicY.Size = New System.Drawing.Size(271, 17)
        Me.PicY.TabIndex = 50
        Me.PicY.TabStop = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(2, 2)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(130, 25)
        Me.Command5.TabIndex = 23
        Me.Command5.Text = "表示＆その他ｵﾌﾟｼｮﾝを開く"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture2.Controls.Add(Me.ComboL)
        Me.Picture2.Controls.Add(Me.grdABC)
        Me.Picture2.Controls.Add(Me.Command2)
        Me.Picture2.Controls.Add(Me.Label7)
        Me.Picture2.Controls.Add(Me.Label6)
        Me.Picture2.Controls.Add(Me.Label5)
        Me.Picture2.Controls.Add(Me.Label4)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture2.Location = New System.Drawing.Point(387, 6)
        Me.Picture2.Margin = New System.Windows.Forms.Padding(0)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(305, 513)
        Me.Picture2.TabIndex = 10
        Me.Picture2.TabStop = True
        Me.Picture2.Visible = False
        '
        'ComboL
        '
        Me.ComboL.BackColor = System.Drawing.SystemColors.Window
        Me.ComboL.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboL.Location = New System.Drawing.Point(40, 64)
        Me.ComboL.Name = "ComboL"
        Me.ComboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboL.Size = New System.Drawing.Size(73, 20)
        Me.ComboL.TabIndex = 8
        Me.ComboL.Visible = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(224, 8)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(73, 25)
        Me.Command2.TabIndex = 9
        Me.Command2.Text = "戻 る"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(16, 352)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(273, 33)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "[A科目][B科目][C科目]のセルをダブルクリックして、同じ日に配置しない科目を同じ行に登録しま" &
    "す"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(16, 472)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(273, 25)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Ｃ科目を空欄にするとＡＢの２科目のみ指定となります"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(16, 432)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(273, 33)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "[無効]のセルをダブルクリックすると設定を無効に、もう一度ダブルクリックで有効"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 400)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(273, 17)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "[行削除]のセルをダブルクリックすると行削除"
        '
        'Picture5
        '
        Me.Picture5.BackColor = System.Drawing.SystemColors.Control
        Me.Picture5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture5.Controls.Add(Me.PicJ)
        Me.Picture5.Controls.Add(Me.PicY)
        Me.Picture5.Controls.Add(Me.Picture1)
        Me.Picture5.Controls.Add(Me.Command4)
        Me.Picture5.Controls.Add(Me.Label3)
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture5.Location = New System.Drawing.Point(372, 46)
        Me.Picture5.Margin = New System.Windows.Forms.Padding(0)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(307, 316)
        Me.Picture5.TabIndex = 11
        Me.Picture5.TabStop = True
        Me.Picture5.Visible = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(16, 48)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(273, 193)
        Me.Picture1.TabIndex = 13
        Me.Picture1.TabStop = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(226, 1)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(73, 25)
        Me.Command4.TabIndex = 12
        Me.Command4.Text = "戻 る"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 264)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(273, 49)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "クリックしてマスクを設定/解除できます。マスクされた時間は、ＡＩ手直しの候補から除外され" &
    "ます。"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(268, 2)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(59, 25)
        Me.Command1.TabIndex = 6
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Option1_18)
        Me.Frame1.Controls.Add(Me._Option1_15)
        Me.Frame1.Controls.Add(Me.TrackBar_ginstSIKO)
        Me.Frame1.Controls.Add(Me._Option1_10)
        Me.Frame1.Controls.Add(Me._Option1_6)
        Me.Frame1.Controls.Add(Me._Option1_2)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(4, 70)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(321, 56)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "試行方針"
        '
        'TrackBar_ginstSIKO
        '
        Me.TrackBar_ginstSIKO.AutoSize = False
        Me.TrackBar_ginstSIKO.LargeChange = 1
        Me.TrackBar_ginstSIKO.Location = New System.Drawing.Point(8, 32)
        Me.TrackBar_ginstSIKO.Maximum = 18
        Me.TrackBar_ginstSIKO.Minimum = 2
        Me.TrackBar_ginstSIKO.Name = "TrackBar_ginstSIKO"
        Me.TrackBar_ginstSIKO.Size = New System.Drawing.Size(281, 19)
        Me.TrackBar_ginstSIKO.TabIndex = 20
        Me.TrackBar_ginstSIKO.Value = 2
        '
        '_Picture3_1
        '
        Me._Picture3_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Picture3_1.Controls.Add(Me._Label1_1)
        Me._Picture3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_1.Location = New System.Drawing.Point(4, 169)
        Me._Picture3_1.Name = "_Picture3_1"
        Me._Picture3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_1.Size = New System.Drawing.Size(145, 21)
        Me._Picture3_1.TabIndex = 0
        Me._Picture3_1.TabStop = True
        Me._Picture3_1.Tag = 1
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(8, 5)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(107, 12)
        Me._Label1_1.TabIndex = 1
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "ＡＩ 手直しのオプション"
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(134, 2)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(130, 25)
        Me.Command3.TabIndex = 16
        Me.Command3.Text = "ｽｸｰﾙパックｵﾌﾟｼｮﾝを開く"
        Me.Command3.UseVisualStyleBackColor = False
        Me.Command3.Visible = False
        '
        '_Picture3_0
        '
        Me._Picture3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Picture3_0.Controls.Add(Me._Label1_0)
        Me._Picture3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_0.Location = New System.Drawing.Point(4, 47)
        Me._Picture3_0.Name = "_Picture3_0"
        Me._Picture3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_0.Size = New System.Drawing.Size(169, 21)
        Me._Picture3_0.TabIndex = 18
        Me._Picture3_0.TabStop = True
        Me._Picture3_0.Tag = 0
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(11, 5)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(147, 12)
        Me._Label1_0.TabIndex = 19
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "作成・ＡＩ手直し共通オプション"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.ButtonAfterCL_AB)
        Me.Frame2.Controls.Add(Me.CheckAfterCL_AB)
        Me.Frame2.Controls.Add(Me.CheckNoOverHiruyasumi)
        Me.Frame2.Controls.Add(Me.CommandABC)
        Me.Frame2.Controls.Add(Me.CheckNoTndm)
        Me.Frame2.Controls.Add(Me.CheckNIDOSEN)
        Me.Frame2.Controls.Add(Me.CheckNIDOJS)
        Me.Frame2.Controls.Add(Me.CheckABC)
        Me.Frame2.Controls.Add(Me.CheckNIDO)
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(4, 141)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(321, 144)
        Me.Frame2.TabIndex = 24
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "クラスの駒入れ条件"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.CheckSMASK)
        Me.Frame4.Controls.Add(Me.CheckMASKT)
        Me.Frame4.Controls.Add(Me.CommandMASKT)
        Me.Frame4.Controls.Add(Me.CheckMASK)
        Me.Frame4.Controls.Add(Me.CommandMASK)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(4, 44)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(321, 69)
        Me.Frame4.TabIndex = 43
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "提案の除外"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.ButtonAfterTE_AB)
        Me.Frame3.Controls.Add(Me.CheckAfterTE_AB)
        Me.Frame3.Controls.Add(Me.CheckCLREN)
        Me.Frame3.Controls.Add(Me.Text1JKN)
        Me.Frame3.Controls.Add(Me.CheckRENBRK)
        Me.Frame3.Controls.Add(Me.CheckJIKAN)
        Me.Frame3.Controls.Add(Me.TextDAY)
        Me.Frame3.Controls.Add(Me.CheckREN)
        Me.Frame3.Controls.Add(Me.TextRen)
        Me.Frame3.Controls.Add(Me.CheckGOZEN)
        Me.Frame3.Controls.Add(Me.CheckNARABI)
        Me.Frame3.Controls.Add(Me.Check1JKin)
        Me.Frame3.Controls.Add(Me.Check1Jikan)
        Me.Frame3.Controls.Add(Me._Label2_0)
        Me.Frame3.Controls.Add(Me._Label2_1)
        Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame3.Location = New System.Drawing.Point(4, 289)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(321, 175)
        Me.Frame3.TabIndex = 30
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "先生の駒入れ条件"
        '
        '_Label2_0
        '
        Me._Label2_0.AutoSize = True
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._Label2_0.Location = New System.Drawing.Point(220, 20)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(47, 11)
        Me._Label2_0.TabIndex = 42
        Me._Label2_0.Tag = 0
        Me._Label2_0.Text = "時間まで"
        '
        '_Label2_1
        '
        Me._Label2_1.AutoSize = True
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._Label2_1.Location = New System.Drawing.Point(220, 37)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(47, 11)
        Me._Label2_1.TabIndex = 41
        Me._Label2_1.Tag = 1
        Me._Label2_1.Text = "時間まで"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.CheckNIDOBI)
        Me.Frame5.Controls.Add(Me.CheckObi)
        Me.Frame5.Controls.Add(Me.TextObi)
        Me.Frame5.Controls.Add(Me._Label2_2)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(4, 116)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(321, 49)
        Me.Frame5.TabIndex = 49
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "中学校の帯時間割設定"
        '
        '_Label2_2
        '
        Me._Label2_2.AutoSize = True
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(220, 16)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(57, 11)
        Me._Label2_2.TabIndex = 53
        Me._Label2_2.Tag = 2
        Me._Label2_2.Text = "時間あける"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.TextTRY)
        Me.Frame6.Controls.Add(Me.CheckTryLIMIT)
        Me.Frame6.Controls.Add(Me.CheckOSIDASIRoom)
        Me.Frame6.Controls.Add(Me.CheckChoukou)
        Me.Frame6.Controls.Add(Me.CheckTEIAN)
        Me.Frame6.Controls.Add(Me.CheckOSIDASI)
        Me.Frame6.Controls.Add(Me._Label2_4)
        Me.Frame6.Controls.Add(Me._Label2_3)
        Me.Frame6.Controls.Add(Me.CheckB_NoOverKakutei)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(4, 190)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(321, 122)
        Me.Frame6.TabIndex = 54
        Me.Frame6.TabStop = False
        '
        '_Label2_4
        '
        Me._Label2_4.AutoSize = True
        Me._Label2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_4.Location = New System.Drawing.Point(187, 83)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(16, 11)
        Me._Label2_4.TabIndex = 61
        Me._Label2_4.Tag = 4
        Me._Label2_4.Text = "約"
        '
        '_Label2_3
        '
        Me._Label2_3.AutoSize = True
        Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_3.Location = New System.Drawing.Point(233, 83)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(71, 11)
        Me._Label2_3.TabIndex = 60
        Me._Label2_3.Tag = 3
        Me._Label2_3.Text = "秒（5～600秒)"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me._Option2_4)
        Me.Frame7.Controls.Add(Me._Option2_3)
        Me.Frame7.Controls.Add(Me._Option2_2)
        Me.Frame7.Controls.Add(Me._Option2_0)
        Me.Frame7.Controls.Add(Me._Option2_1)
        Me.Frame7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(4, 6)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(321, 38)
        Me.Frame7.TabIndex = 64
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "オプション設定の切り替え"
        '
        '_Option2_4
        '
        Me._Option2_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Option2_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me._Option2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_4.Location = New System.Drawing.Point(263, 1)
        Me._Option2_4.Name = "_Option2_4"
        Me._Option2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_4.Size = New System.Drawing.Size(56, 15)
        Me._Option2_4.TabIndex = 70
        Me._Option2_4.Tag = "4"
        Me._Option2_4.Text = "全解除"
        Me._Option2_4.UseVisualStyleBackColor = False
        '
        '_Option2_3
        '
        Me._Option2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_3.Location = New System.Drawing.Point(216, 21)
        Me._Option2_3.Name = "_Option2_3"
        Me._Option2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_3.Size = New System.Drawing.Size(97, 13)
        Me._Option2_3.TabIndex = 67
        Me._Option2_3.Tag = 3
        Me._Option2_3.Text = "オプション３"
        Me._Option2_3.UseVisualStyleBackColor = False
        '
        '_Option2_2
        '
        Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_2.Location = New System.Drawing.Point(112, 21)
        Me._Option2_2.Name = "_Option2_2"
        Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_2.Size = New System.Drawing.Size(97, 13)
        Me._Option2_2.TabIndex = 66
        Me._Option2_2.Tag = 2
        Me._Option2_2.Text = "オプション2"
        Me._Option2_2.UseVisualStyleBackColor = False
        '
        '_Option2_0
        '
        Me._Option2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_0.Location = New System.Drawing.Point(135, 1)
        Me._Option2_0.Name = "_Option2_0"
        Me._Option2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_0.Size = New System.Drawing.Size(137, 15)
        Me._Option2_0.TabIndex = 68
        Me._Option2_0.Tag = 0
        Me._Option2_0.Text = "読み込んだ時間割から"
        Me._Option2_0.UseVisualStyleBackColor = False
        '
        '_Option2_1
        '
        Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_1.Location = New System.Drawing.Point(8, 21)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_1.Size = New System.Drawing.Size(97, 13)
        Me._Option2_1.TabIndex = 65
        Me._Option2_1.Tag = 1
        Me._Option2_1.Text = "オプション1"
        Me._Option2_1.UseVisualStyleBackColor = False
        '
        'TabOptions
        '
        Me.TabOptions.Controls.Add(Me.TabKoma)
        Me.TabOptions.Controls.Add(Me.TabHyoji)
        Me.TabOptions.Controls.Add(Me.TabSP)
        Me.TabOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabOptions.Location = New System.Drawing.Point(0, 0)
        Me.TabOptions.Name = "TabOptions"
        Me.TabOptions.SelectedIndex = 0
        Me.TabOptions.Size = New System.Drawing.Size(707, 693)
        Me.TabOptions.TabIndex = 65
        '
        'TabKoma
        '
        Me.TabKoma.BackColor = System.Drawing.SystemColors.Control
        Me.TabKoma.Controls.Add(Me.Picture5)
        Me.TabKoma.Controls.Add(Me.Picture2)
        Me.TabKoma.Controls.Add(Me.PanelAfterCLTE)
        Me.TabKoma.Controls.Add(Me.TabKomaOP)
        Me.TabKoma.Controls.Add(Me.Command5)
        Me.TabKoma.Controls.Add(Me.Command1)
        Me.TabKoma.Controls.Add(Me.Command3)
        Me.TabKoma.Location = New System.Drawing.Point(4, 22)
        Me.TabKoma.Margin = New System.Windows.Forms.Padding(0)
        Me.TabKoma.Name = "TabKoma"
        Me.TabKoma.Size = New System.Drawing.Size(699, 667)
        Me.TabKoma.TabIndex = 1
        Me.TabKoma.Text = "駒入れ・手直し"
        '
        'PanelAfterCLTE
        '
        Me.PanelAfterCLTE.BackColor = System.Drawing.SystemColors.Control
        Me.PanelAfterCLTE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelAfterCLTE.Controls.Add(Me.ComboL_CLTEAB)
        Me.PanelAfterCLTE.Controls.Add(Me.LabelCLorTE)
        Me.PanelAfterCLTE.Controls.Add(Me.Label14)
        Me.PanelAfterCLTE.Controls.Add(Me.DGV_CLTEAB)
        Me.PanelAfterCLTE.Controls.Add(Me.ButtonShowSettingCLTEs)
        Me.PanelAfterCLTE.Controls.Add(Me.Label13)
        Me.PanelAfterCLTE.Controls.Add(Me.Label15)
        Me.PanelAfterCLTE.Controls.Add(Me.Label16)
        Me.PanelAfterCLTE.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelAfterCLTE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelAfterCLTE.Location = New System.Drawing.Point(368, 59)
        Me.PanelAfterCLTE.Name = "PanelAfterCLTE"
        Me.PanelAfterCLTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelAfterCLTE.Size = New System.Drawing.Size(305, 513)
        Me.PanelAfterCLTE.TabIndex = 24
        Me.PanelAfterCLTE.TabStop = True
        Me.PanelAfterCLTE.Visible = False
        '
        'ComboL_CLTEAB
        '
        Me.ComboL_CLTEAB.BackColor = System.Drawing.SystemColors.Window
        Me.ComboL_CLTEAB.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboL_CLTEAB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboL_CLTEAB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboL_CLTEAB.Location = New System.Drawing.Point(59, 36)
        Me.ComboL_CLTEAB.Name = "ComboL_CLTEAB"
        Me.ComboL_CLTEAB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboL_CLTEAB.Size = New System.Drawing.Size(73, 20)
        Me.ComboL_CLTEAB.TabIndex = 8
        Me.ComboL_CLTEAB.Visible = False
        '
        'LabelCLorTE
        '
        Me.LabelCLorTE.AutoSize = True
        Me.LabelCLorTE.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelCLorTE.ForeColor = System.Drawing.Color.DarkGreen
        Me.LabelCLorTE.Location = New System.Drawing.Point(190, 13)
        Me.LabelCLorTE.Name = "LabelCLorTE"
        Me.LabelCLorTE.Size = New System.Drawing.Size(33, 12)
        Me.LabelCLorTE.TabIndex = 25
        Me.LabelCLorTE.Text = "クラス"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 13)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(180, 12)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "「直後に授業できない科目がある」　："
        '
        'ButtonShowSettingCLTEs
        '
        Me.ButtonShowSettingCLTEs.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonShowSettingCLTEs.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonShowSettingCLTEs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonShowSettingCLTEs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonShowSettingCLTEs.Location = New System.Drawing.Point(227, 8)
        Me.ButtonShowSettingCLTEs.Name = "ButtonShowSettingCLTEs"
        Me.ButtonShowSettingCLTEs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonShowSettingCLTEs.Size = New System.Drawing.Size(73, 25)
        Me.ButtonShowSettingCLTEs.TabIndex = 9
        Me.ButtonShowSettingCLTEs.Text = "戻 る"
        Me.ButtonShowSettingCLTEs.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(16, 352)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(273, 38)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "[A科目][B科目]のセルをダブルクリックして登録します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[A科目]の後に[B科目]を配置しないようにします。"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(16, 435)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(273, 33)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "[無効]のセルをダブルクリックすると設定を無効に、もう一度ダブルクリックで有効"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(16, 403)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(273, 17)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "[行削除]のセルをダブルクリックすると行削除"
        '
        'TabKomaOP
        '
        Me.TabKomaOP.Controls.Add(Me.TabKomaPage1)
        Me.TabKomaOP.Controls.Add(Me.TabKomaPage2)
        Me.TabKomaOP.Location = New System.Drawing.Point(-2, 28)
        Me.TabKomaOP.Name = "TabKomaOP"
        Me.TabKomaOP.SelectedIndex = 0
        Me.TabKomaOP.Size = New System.Drawing.Size(348, 631)
        Me.TabKomaOP.TabIndex = 65
        '
        'TabKomaPage1
        '
        Me.TabKomaPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabKomaPage1.Controls.Add(Me.ButtonOptKomaNext)
        Me.TabKomaPage1.Controls.Add(Me.Frame7)
        Me.TabKomaPage1.Controls.Add(Me._Picture3_0)
        Me.TabKomaPage1.Controls.Add(Me.Frame2)
        Me.TabKomaPage1.Controls.Add(Me.Frame1)
        Me.TabKomaPage1.Controls.Add(Me.Frame3)
        Me.TabKomaPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabKomaPage1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabKomaPage1.Name = "TabKomaPage1"
        Me.TabKomaPage1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabKomaPage1.Size = New System.Drawing.Size(340, 605)
        Me.TabKomaPage1.TabIndex = 0
        Me.TabKomaPage1.Text = "駒入れオプション１"
        '
        'ButtonOptKomaNext
        '
        Me.ButtonOptKomaNext.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonOptKomaNext.Location = New System.Drawing.Point(235, 584)
        Me.ButtonOptKomaNext.Name = "ButtonOptKomaNext"
        Me.ButtonOptKomaNext.Size = New System.Drawing.Size(90, 18)
        Me.ButtonOptKomaNext.TabIndex = 65
        Me.ButtonOptKomaNext.Text = "次　頁"
        Me.ButtonOptKomaNext.UseVisualStyleBackColor = True
        '
        'TabKomaPage2
        '
        Me.TabKomaPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabKomaPage2.Controls.Add(Me.Panel4)
        Me.TabKomaPage2.Controls.Add(Me.ButtonOptKomaBack)
        Me.TabKomaPage2.Controls.Add(Me.Frame4)
        Me.TabKomaPage2.Controls.Add(Me._Picture3_1)
        Me.TabKomaPage2.Controls.Add(Me.Frame5)
        Me.TabKomaPage2.Controls.Add(Me.Frame6)
        Me.TabKomaPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabKomaPage2.Name = "TabKomaPage2"
        Me.TabKomaPage2.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabKomaPage2.Size = New System.Drawing.Size(340, 605)
        Me.TabKomaPage2.TabIndex = 1
        Me.TabKomaPage2.Text = "駒入れオプション２"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel4.Location = New System.Drawing.Point(4, 9)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel4.Size = New System.Drawing.Size(169, 21)
        Me.Panel4.TabIndex = 68
        Me.Panel4.TabStop = True
        Me.Panel4.Tag = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(11, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(147, 12)
        Me.Label12.TabIndex = 19
        Me.Label12.Tag = 0
        Me.Label12.Text = "作成・ＡＩ手直し共通オプション"
        '
        'ButtonOptKomaBack
        '
        Me.ButtonOptKomaBack.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonOptKomaBack.Location = New System.Drawing.Point(6, 584)
        Me.ButtonOptKomaBack.Name = "ButtonOptKomaBack"
        Me.ButtonOptKomaBack.Size = New System.Drawing.Size(90, 18)
        Me.ButtonOptKomaBack.TabIndex = 67
        Me.ButtonOptKomaBack.Text = "前　頁"
        Me.ButtonOptKomaBack.UseVisualStyleBackColor = True
        '
        'TabHyoji
        '
        Me.TabHyoji.BackColor = System.Drawing.SystemColors.Control
        Me.TabHyoji.Controls.Add(Me.GroupBox2)
        Me.TabHyoji.Controls.Add(Me.Panel1)
        Me.TabHyoji.Controls.Add(Me.GroupBox3)
        Me.TabHyoji.Controls.Add(Me.GroupBox4)
        Me.TabHyoji.Controls.Add(Me.GroupBox5)
        Me.TabHyoji.Controls.Add(Me.Command05)
        Me.TabHyoji.Controls.Add(Me.Command01)
        Me.TabHyoji.Controls.Add(Me.Command03)
        Me.TabHyoji.Controls.Add(Me._Picture3_2)
        Me.TabHyoji.Controls.Add(Me._Picture3_3)
        Me.TabHyoji.Controls.Add(Me.GroupBox6)
        Me.TabHyoji.Controls.Add(Me.GroupBox1)
        Me.TabHyoji.Location = New System.Drawing.Point(4, 22)
        Me.TabHyoji.Name = "TabHyoji"
        Me.TabHyoji.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabHyoji.Size = New System.Drawing.Size(699, 667)
        Me.TabHyoji.TabIndex = 2
        Me.TabHyoji.Text = "表示・その他"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.CheckSINT_NoRedYellowChofuku)
        Me.GroupBox2.Controls.Add(Me.CheckTenAll)
        Me.GroupBox2.Controls.Add(Me._Option02_0)
        Me.GroupBox2.Controls.Add(Me._Option02_1)
        Me.GroupBox2.Controls.Add(Me.CheckSINTYOK)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(6, 353)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(321, 85)
        Me.GroupBox2.TabIndex = 45
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "AI一覧の自動表示 "
        '
        'CheckSINT_NoRedYellowChofuku
        '
        Me.CheckSINT_NoRedYellowChofuku.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSINT_NoRedYellowChofuku.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSINT_NoRedYellowChofuku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckSINT_NoRedYellowChofuku.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSINT_NoRedYellowChofuku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSINT_NoRedYellowChofuku.Location = New System.Drawing.Point(24, 48)
        Me.CheckSINT_NoRedYellowChofuku.Name = "CheckSINT_NoRedYellowChofuku"
        Me.CheckSINT_NoRedYellowChofuku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSINT_NoRedYellowChofuku.Size = New System.Drawing.Size(241, 15)
        Me.CheckSINT_NoRedYellowChofuku.TabIndex = 26
        Me.CheckSINT_NoRedYellowChofuku.Text = "作成中に赤枠・黄枠・重複状況等を表示しない"
        Me.ToolTip2.SetToolTip(Me.CheckSINT_NoRedYellowChofuku, "時間割作成の自動処理中に赤枠・黄枠・重複表示などを省略します")
        Me.CheckSINT_NoRedYellowChofuku.UseVisualStyleBackColor = False
        '
        'CheckTenAll
        '
        Me.CheckTenAll.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTenAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTenAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckTenAll.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTenAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTenAll.Location = New System.Drawing.Point(8, 65)
        Me.CheckTenAll.Name = "CheckTenAll"
        Me.CheckTenAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTenAll.Size = New System.Drawing.Size(209, 15)
        Me.CheckTenAll.TabIndex = 25
        Me.CheckTenAll.Text = "オープン時にAI一覧表示を開く"
        Me.ToolTip2.SetToolTip(Me.CheckTenAll, "チェックがあると、新たに時間割ファイルを開いた際にＡＩ一覧表示ウインドウを開きます")
        Me.CheckTenAll.UseVisualStyleBackColor = False
        '
        '_Option02_0
        '
        Me._Option02_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option02_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option02_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option02_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option02_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option02_0.Location = New System.Drawing.Point(24, 33)
        Me._Option02_0.Name = "_Option02_0"
        Me._Option02_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option02_0.Size = New System.Drawing.Size(89, 14)
        Me._Option02_0.TabIndex = 24
        Me._Option02_0.TabStop = True
        Me._Option02_0.Tag = 0
        Me._Option02_0.Text = "先生一覧"
        Me._Option02_0.UseVisualStyleBackColor = False
        '
        '_Option02_1
        '
        Me._Option02_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option02_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option02_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option02_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option02_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option02_1.Location = New System.Drawing.Point(120, 33)
        Me._Option02_1.Name = "_Option02_1"
        Me._Option02_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option02_1.Size = New System.Drawing.Size(89, 14)
        Me._Option02_1.TabIndex = 23
        Me._Option02_1.TabStop = True
        Me._Option02_1.Tag = 1
        Me._Option02_1.Text = "クラス一覧"
        Me._Option02_1.UseVisualStyleBackColor = False
        '
        'CheckSINTYOK
        '
        Me.CheckSINTYOK.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSINTYOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSINTYOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckSINTYOK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSINTYOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSINTYOK.Location = New System.Drawing.Point(8, 16)
        Me.CheckSINTYOK.Name = "CheckSINTYOK"
        Me.CheckSINTYOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSINTYOK.Size = New System.Drawing.Size(241, 15)
        Me.CheckSINTYOK.TabIndex = 22
        Me.CheckSINTYOK.Text = "作成中に一覧表示をリアルタイム表示する"
        Me.ToolTip2.SetToolTip(Me.CheckSINTYOK, "時間割作成の自動処理中に途中経過をビジュアルに表示します")
        Me.CheckSINTYOK.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel1.Location = New System.Drawing.Point(6, 587)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(121, 25)
        Me.Panel1.TabIndex = 48
        Me.Panel1.TabStop = True
        Me.Panel1.Tag = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(10, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(91, 12)
        Me.Label8.TabIndex = 37
        Me.Label8.Tag = 1
        Me.Label8.Text = "自動バックアップ先"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.CheckLSPCNT)
        Me.GroupBox3.Controls.Add(Me.CheckLCNT)
        Me.GroupBox3.Controls.Add(Me._Option3_3)
        Me.GroupBox3.Controls.Add(Me._Option3_2)
        Me.GroupBox3.Controls.Add(Me._Option3_1)
        Me.GroupBox3.Controls.Add(Me.CheckSSName)
        Me.GroupBox3.Controls.Add(Me.CheckDBL)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(6, 242)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(321, 108)
        Me.GroupBox3.TabIndex = 44
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "文字などの表示 "
        '
        'CheckLSPCNT
        '
        Me.CheckLSPCNT.BackColor = System.Drawing.SystemColors.Control
        Me.CheckLSPCNT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckLSPCNT.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckLSPCNT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckLSPCNT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckLSPCNT.Location = New System.Drawing.Point(8, 33)
        Me.CheckLSPCNT.Name = "CheckLSPCNT"
        Me.CheckLSPCNT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckLSPCNT.Size = New System.Drawing.Size(289, 15)
        Me.CheckLSPCNT.TabIndex = 32
        Me.CheckLSPCNT.Text = "休暇設定用の科目の時間を先生の合計から除外する"
        Me.ToolTip2.SetToolTip(Me.CheckLSPCNT, "全休や半休などの休暇設定用の科目の場合は、合計時間の表示・印刷をせずに完全に除外します")
        Me.CheckLSPCNT.UseVisualStyleBackColor = False
        '
        'CheckLCNT
        '
        Me.CheckLCNT.BackColor = System.Drawing.SystemColors.Control
        Me.CheckLCNT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckLCNT.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckLCNT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckLCNT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckLCNT.Location = New System.Drawing.Point(8, 16)
        Me.CheckLCNT.Name = "CheckLCNT"
        Me.CheckLCNT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckLCNT.Size = New System.Drawing.Size(289, 15)
        Me.CheckLCNT.TabIndex = 31
        Me.CheckLCNT.Text = "授業にカウントしない科目の時間を先生の合計に含めない"
        Me.ToolTip2.SetToolTip(Me.CheckLCNT, "合計時間の表示・印刷に、科目の詳細設定で授業としてカウントしない指定の科目の時間数を含めません")
        Me.CheckLCNT.UseVisualStyleBackColor = False
        '
        '_Option3_3
        '
        Me._Option3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_3.Location = New System.Drawing.Point(188, 83)
        Me._Option3_3.Name = "_Option3_3"
        Me._Option3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_3.Size = New System.Drawing.Size(78, 14)
        Me._Option3_3.TabIndex = 30
        Me._Option3_3.TabStop = True
        Me._Option3_3.Tag = 3
        Me._Option3_3.Text = "科目の略称２"
        Me._Option3_3.UseVisualStyleBackColor = False
        '
        '_Option3_2
        '
        Me._Option3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_2.Location = New System.Drawing.Point(104, 83)
        Me._Option3_2.Name = "_Option3_2"
        Me._Option3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_2.Size = New System.Drawing.Size(78, 14)
        Me._Option3_2.TabIndex = 29
        Me._Option3_2.TabStop = True
        Me._Option3_2.Tag = 2
        Me._Option3_2.Text = "科目の略称1"
        Me._Option3_2.UseVisualStyleBackColor = False
        '
        '_Option3_1
        '
        Me._Option3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_1.Checked = True
        Me._Option3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_1.Location = New System.Drawing.Point(24, 83)
        Me._Option3_1.Name = "_Option3_1"
        Me._Option3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_1.Size = New System.Drawing.Size(73, 14)
        Me._Option3_1.TabIndex = 28
        Me._Option3_1.TabStop = True
        Me._Option3_1.Tag = 1
        Me._Option3_1.Text = "科目の名称"
        Me._Option3_1.UseVisualStyleBackColor = False
        '
        'CheckSSName
        '
        Me.CheckSSName.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSSName.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSSName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckSSName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSSName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSSName.Location = New System.Drawing.Point(8, 67)
        Me.CheckSSName.Name = "CheckSSName"
        Me.CheckSSName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSSName.Size = New System.Drawing.Size(289, 15)
        Me.CheckSSName.TabIndex = 27
        Me.CheckSSName.Text = "選択授業の科目欄の表示内容を以下に変更"
        Me.ToolTip2.SetToolTip(Me.CheckSSName, "選択合同展開ＴＴ授業の科目名の表示で下の指定されたを項目を使用します")
        Me.CheckSSName.UseVisualStyleBackColor = False
        '
        'CheckDBL
        '
        Me.CheckDBL.BackColor = System.Drawing.SystemColors.Control
        Me.CheckDBL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDBL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckDBL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckDBL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDBL.Location = New System.Drawing.Point(8, 50)
        Me.CheckDBL.Name = "CheckDBL"
        Me.CheckDBL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDBL.Size = New System.Drawing.Size(225, 15)
        Me.CheckDBL.TabIndex = 26
        Me.CheckDBL.Text = "複数配置・重複配置の状況を表示する"
        Me.ToolTip2.SetToolTip(Me.CheckDBL, "複数の駒が配置されている時間に黒枠を右下に表示して重複配置を示し、配置数の数値を表示します")
        Me.CheckDBL.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.CheckRY)
        Me.GroupBox4.Controls.Add(Me.CheckItteVA)
        Me.GroupBox4.Controls.Add(Me.CheckItteV)
        Me.GroupBox4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox4.Location = New System.Drawing.Point(6, 167)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox4.Size = New System.Drawing.Size(321, 72)
        Me.GroupBox4.TabIndex = 43
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "駒枠による表示 "
        '
        'CheckRY
        '
        Me.CheckRY.BackColor = System.Drawing.SystemColors.Control
        Me.CheckRY.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRY.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckRY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckRY.Location = New System.Drawing.Point(8, 52)
        Me.CheckRY.Name = "CheckRY"
        Me.CheckRY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRY.Size = New System.Drawing.Size(193, 15)
        Me.CheckRY.TabIndex = 18
        Me.CheckRY.Text = "赤枠と黄枠を表示しない"
        Me.ToolTip2.SetToolTip(Me.CheckRY, "オプションを満足しない赤枠や、バランスの悪い黄枠の表示を指定します")
        Me.CheckRY.UseVisualStyleBackColor = False
        '
        'CheckItteVA
        '
        Me.CheckItteVA.BackColor = System.Drawing.SystemColors.Control
        Me.CheckItteVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckItteVA.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckItteVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckItteVA.Location = New System.Drawing.Point(8, 16)
        Me.CheckItteVA.Name = "CheckItteVA"
        Me.CheckItteVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckItteVA.Size = New System.Drawing.Size(193, 15)
        Me.CheckItteVA.TabIndex = 17
        Me.CheckItteVA.Text = "記憶している変更を青枠で表示する"
        Me.ToolTip2.SetToolTip(Me.CheckItteVA, "表示する際に変更のあった駒を青枠で囲って表示します")
        Me.CheckItteVA.UseVisualStyleBackColor = False
        '
        'CheckItteV
        '
        Me.CheckItteV.BackColor = System.Drawing.SystemColors.Control
        Me.CheckItteV.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckItteV.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckItteV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckItteV.Location = New System.Drawing.Point(24, 34)
        Me.CheckItteV.Name = "CheckItteV"
        Me.CheckItteV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckItteV.Size = New System.Drawing.Size(233, 15)
        Me.CheckItteV.TabIndex = 16
        Me.CheckItteV.Text = "直前の一手の変更だけ青枠で表示する"
        Me.ToolTip2.SetToolTip(Me.CheckItteV, "変更のあった駒のうち直前の一手だけを青枠で囲みます")
        Me.CheckItteV.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.ButtonDblC)
        Me.GroupBox5.Controls.Add(Me.CheckB_DblC_Behavior)
        Me.GroupBox5.Controls.Add(Me.CheckColor)
        Me.GroupBox5.Controls.Add(Me._Check1_3)
        Me.GroupBox5.Controls.Add(Me._Check1_2)
        Me.GroupBox5.Controls.Add(Me._Check1_1)
        Me.GroupBox5.Controls.Add(Me._Check1_0)
        Me.GroupBox5.Controls.Add(Me.CheckTEIANV)
        Me.GroupBox5.Controls.Add(Me.CheckRENDO)
        Me.GroupBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox5.Location = New System.Drawing.Point(6, 58)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox5.Size = New System.Drawing.Size(321, 105)
        Me.GroupBox5.TabIndex = 42
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "提案表示・詳細表示 "
        '
        'ButtonDblC
        '
        Me.ButtonDblC.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDblC.Location = New System.Drawing.Point(282, 66)
        Me.ButtonDblC.Name = "ButtonDblC"
        Me.ButtonDblC.Size = New System.Drawing.Size(36, 20)
        Me.ButtonDblC.TabIndex = 16
        Me.ButtonDblC.Text = "設定"
        Me.ButtonDblC.UseVisualStyleBackColor = True
        '
        'CheckColor
        '
        Me.CheckColor.BackColor = System.Drawing.SystemColors.Control
        Me.CheckColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckColor.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckColor.Location = New System.Drawing.Point(8, 87)
        Me.CheckColor.Name = "CheckColor"
        Me.CheckColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckColor.Size = New System.Drawing.Size(225, 15)
        Me.CheckColor.TabIndex = 14
        Me.CheckColor.Text = "提案の文字表示でカラーを使用する"
        Me.ToolTip2.SetToolTip(Me.CheckColor, "提案表示の文字表示部分に指定されたカラー表示をします")
        Me.CheckColor.UseVisualStyleBackColor = False
        '
        '_Check1_3
        '
        Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_3.Location = New System.Drawing.Point(205, 53)
        Me._Check1_3.Name = "_Check1_3"
        Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_3.Size = New System.Drawing.Size(57, 15)
        Me._Check1_3.TabIndex = 13
        Me._Check1_3.Tag = 3
        Me._Check1_3.Text = "科目"
        Me._Check1_3.UseVisualStyleBackColor = False
        '
        '_Check1_2
        '
        Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_2.Location = New System.Drawing.Point(144, 53)
        Me._Check1_2.Name = "_Check1_2"
        Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_2.Size = New System.Drawing.Size(57, 15)
        Me._Check1_2.TabIndex = 12
        Me._Check1_2.Tag = 2
        Me._Check1_2.Text = "教室"
        Me._Check1_2.UseVisualStyleBackColor = False
        '
        '_Check1_1
        '
        Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_1.Location = New System.Drawing.Point(80, 53)
        Me._Check1_1.Name = "_Check1_1"
        Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_1.Size = New System.Drawing.Size(65, 15)
        Me._Check1_1.TabIndex = 11
        Me._Check1_1.Tag = 1
        Me._Check1_1.Text = "クラス"
        Me._Check1_1.UseVisualStyleBackColor = False
        '
        '_Check1_0
        '
        Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_0.Location = New System.Drawing.Point(24, 53)
        Me._Check1_0.Name = "_Check1_0"
        Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_0.Size = New System.Drawing.Size(57, 15)
        Me._Check1_0.TabIndex = 10
        Me._Check1_0.Tag = 0
        Me._Check1_0.Text = "先生"
        Me._Check1_0.UseVisualStyleBackColor = False
        '
        'CheckTEIANV
        '
        Me.CheckTEIANV.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTEIANV.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTEIANV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckTEIANV.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTEIANV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTEIANV.Location = New System.Drawing.Point(8, 36)
        Me.CheckTEIANV.Name = "CheckTEIANV"
        Me.CheckTEIANV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTEIANV.Size = New System.Drawing.Size(225, 15)
        Me.CheckTEIANV.TabIndex = 9
        Me.CheckTEIANV.Text = "提案内容と関連情報のグラフィック表示"
        Me.ToolTip2.SetToolTip(Me.CheckTEIANV, "提案内容をタイル表示と矢印でわかりやすく表示します")
        Me.CheckTEIANV.UseVisualStyleBackColor = False
        '
        'CheckRENDO
        '
        Me.CheckRENDO.BackColor = System.Drawing.SystemColors.Control
        Me.CheckRENDO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRENDO.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckRENDO.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckRENDO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckRENDO.Location = New System.Drawing.Point(8, 16)
        Me.CheckRENDO.Name = "CheckRENDO"
        Me.CheckRENDO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRENDO.Size = New System.Drawing.Size(121, 15)
        Me.CheckRENDO.TabIndex = 8
        Me.CheckRENDO.Text = "詳細表示の連動"
        Me.ToolTip2.SetToolTip(Me.CheckRENDO, "ダブルクリックなどで詳細表示を連動して開く機能が有効になります")
        Me.CheckRENDO.UseVisualStyleBackColor = False
        '
        'Command05
        '
        Me.Command05.BackColor = System.Drawing.SystemColors.Control
        Me.Command05.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command05.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command05.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command05.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command05.Location = New System.Drawing.Point(2, 2)
        Me.Command05.Name = "Command05"
        Me.Command05.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command05.Size = New System.Drawing.Size(130, 25)
        Me.Command05.TabIndex = 41
        Me.Command05.Text = "駒入れ･手直しｵﾌﾟｼｮﾝを開く"
        Me.Command05.UseVisualStyleBackColor = False
        '
        'Command01
        '
        Me.Command01.BackColor = System.Drawing.SystemColors.Control
        Me.Command01.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command01.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command01.Location = New System.Drawing.Point(268, 2)
        Me.Command01.Name = "Command01"
        Me.Command01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command01.Size = New System.Drawing.Size(59, 25)
        Me.Command01.TabIndex = 37
        Me.Command01.Text = "閉じる"
        Me.Command01.UseVisualStyleBackColor = False
        '
        'Command03
        '
        Me.Command03.BackColor = System.Drawing.SystemColors.Control
        Me.Command03.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command03.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command03.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command03.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command03.Location = New System.Drawing.Point(135, 2)
        Me.Command03.Name = "Command03"
        Me.Command03.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command03.Size = New System.Drawing.Size(130, 25)
        Me.Command03.TabIndex = 38
        Me.Command03.Text = "ｽｸｰﾙパックｵﾌﾟｼｮﾝを開く"
        Me.Command03.UseVisualStyleBackColor = False
        Me.Command03.Visible = False
        '
        '_Picture3_2
        '
        Me._Picture3_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Picture3_2.Controls.Add(Me._Label1_2)
        Me._Picture3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_2.Location = New System.Drawing.Point(6, 444)
        Me._Picture3_2.Name = "_Picture3_2"
        Me._Picture3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_2.Size = New System.Drawing.Size(121, 28)
        Me._Picture3_2.TabIndex = 39
        Me._Picture3_2.TabStop = True
        Me._Picture3_2.Tag = 2
        '
        '_Label1_2
        '
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(10, 8)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(89, 12)
        Me._Label1_2.TabIndex = 3
        Me._Label1_2.Tag = 2
        Me._Label1_2.Text = "その他のオプション"
        '
        '_Picture3_3
        '
        Me._Picture3_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Picture3_3.Controls.Add(Me._Label1_3)
        Me._Picture3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_3.Location = New System.Drawing.Point(6, 30)
        Me._Picture3_3.Name = "_Picture3_3"
        Me._Picture3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_3.Size = New System.Drawing.Size(97, 25)
        Me._Picture3_3.TabIndex = 40
        Me._Picture3_3.TabStop = True
        Me._Picture3_3.Tag = 3
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.Color.Transparent
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(10, 7)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(72, 12)
        Me._Label1_3.TabIndex = 5
        Me._Label1_3.Tag = 3
        Me._Label1_3.Text = "表示オプション"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox6.Controls.Add(Me.CheckUseLegacyUI)
        Me.GroupBox6.Controls.Add(Me.CheckMoveWithXButtonWheel)
        Me.GroupBox6.Controls.Add(Me.CheckTiltWheel)
        Me.GroupBox6.Controls.Add(Me.CheckGuideB)
        Me.GroupBox6.Controls.Add(Me.CheckGuide)
        Me.GroupBox6.Controls.Add(Me.CheckAutoNum)
        Me.GroupBox6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox6.Location = New System.Drawing.Point(6, 468)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox6.Size = New System.Drawing.Size(321, 111)
        Me.GroupBox6.TabIndex = 46
        Me.GroupBox6.TabStop = False
        '
        'CheckUseLegacyUI
        '
        Me.CheckUseLegacyUI.BackColor = System.Drawing.SystemColors.Control
        Me.CheckUseLegacyUI.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckUseLegacyUI.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckUseLegacyUI.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckUseLegacyUI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckUseLegacyUI.Location = New System.Drawing.Point(8, 93)
        Me.CheckUseLegacyUI.Name = "CheckUseLegacyUI"
        Me.CheckUseLegacyUI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckUseLegacyUI.Size = New System.Drawing.Size(209, 15)
        Me.CheckUseLegacyUI.TabIndex = 37
        Me.CheckUseLegacyUI.Text = "次頁・前頁ボタンを使用する"
        Me.ToolTip2.SetToolTip(Me.CheckUseLegacyUI, "クラス・教室・科目・先生や選択授業などの「次頁・前頁」ボタンによる遷移を有効にします。")
        Me.CheckUseLegacyUI.UseVisualStyleBackColor = False
        '
        'CheckMoveWithXButtonWheel
        '
        Me.CheckMoveWithXButtonWheel.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMoveWithXButtonWheel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMoveWithXButtonWheel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckMoveWithXButtonWheel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckMoveWithXButtonWheel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMoveWithXButtonWheel.Location = New System.Drawing.Point(8, 76)
        Me.CheckMoveWithXButtonWheel.Name = "CheckMoveWithXButtonWheel"
        Me.CheckMoveWithXButtonWheel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMoveWithXButtonWheel.Size = New System.Drawing.Size(273, 15)
        Me.CheckMoveWithXButtonWheel.TabIndex = 36
        Me.CheckMoveWithXButtonWheel.Text = "マウスのサイドボタンやホイールによる遷移を有効化する"
        Me.ToolTip2.SetToolTip(Me.CheckMoveWithXButtonWheel, "チェックがあると、サイドボタンやホイールで授業の駒などの遷移ができるようになります")
        Me.CheckMoveWithXButtonWheel.UseVisualStyleBackColor = False
        '
        'CheckTiltWheel
        '
        Me.CheckTiltWheel.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTiltWheel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTiltWheel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckTiltWheel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTiltWheel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTiltWheel.Location = New System.Drawing.Point(8, 59)
        Me.CheckTiltWheel.Name = "CheckTiltWheel"
        Me.CheckTiltWheel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTiltWheel.Size = New System.Drawing.Size(273, 15)
        Me.CheckTiltWheel.TabIndex = 35
        Me.CheckTiltWheel.Text = "チルトホイールを有効化する"
        Me.ToolTip2.SetToolTip(Me.CheckTiltWheel, "チェックがあると、水平方向のスクロールが使用可能になります")
        Me.CheckTiltWheel.UseVisualStyleBackColor = False
        '
        'CheckGuideB
        '
        Me.CheckGuideB.BackColor = System.Drawing.SystemColors.Control
        Me.CheckGuideB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGuideB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckGuideB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckGuideB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckGuideB.Location = New System.Drawing.Point(8, 42)
        Me.CheckGuideB.Name = "CheckGuideB"
        Me.CheckGuideB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGuideB.Size = New System.Drawing.Size(273, 15)
        Me.CheckGuideB.TabIndex = 34
        Me.CheckGuideB.Text = "初心者用ガイドメッセージを表示する"
        Me.ToolTip2.SetToolTip(Me.CheckGuideB, "チェックがあると、ウインドウを最初に開いたときに初心者用ガイドメッセージを表示します")
        Me.CheckGuideB.UseVisualStyleBackColor = False
        '
        'CheckGuide
        '
        Me.CheckGuide.BackColor = System.Drawing.SystemColors.Control
        Me.CheckGuide.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGuide.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckGuide.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckGuide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckGuide.Location = New System.Drawing.Point(8, 25)
        Me.CheckGuide.Name = "CheckGuide"
        Me.CheckGuide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGuide.Size = New System.Drawing.Size(273, 15)
        Me.CheckGuide.TabIndex = 33
        Me.CheckGuide.Text = "ガイドメッセージを表示しない"
        Me.ToolTip2.SetToolTip(Me.CheckGuide, "チェックがあると、ガイド用のメッセージを表示しません")
        Me.CheckGuide.UseVisualStyleBackColor = False
        '
        'CheckAutoNum
        '
        Me.CheckAutoNum.BackColor = System.Drawing.SystemColors.Control
        Me.CheckAutoNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAutoNum.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckAutoNum.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckAutoNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckAutoNum.Location = New System.Drawing.Point(8, 9)
        Me.CheckAutoNum.Name = "CheckAutoNum"
        Me.CheckAutoNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAutoNum.Size = New System.Drawing.Size(273, 15)
        Me.CheckAutoNum.TabIndex = 32
        Me.CheckAutoNum.Text = "登録時に選択授業名に番号などを自動付加しない"
        Me.ToolTip2.SetToolTip(Me.CheckAutoNum, "選択・合同・展開・ＴＴ授業の自動登録時に選択授業名に番号を自動付加しません")
        Me.CheckAutoNum.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.NumUD_AutoSaveGen)
        Me.GroupBox1.Controls.Add(Me.Command02)
        Me.GroupBox1.Controls.Add(Me.TextSavePath)
        Me.GroupBox1.Controls.Add(Me.CheckB_AutoSaveNumbering)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(6, 608)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(321, 53)
        Me.GroupBox1.TabIndex = 47
        Me.GroupBox1.TabStop = False
        '
        'Command02
        '
        Me.Command02.BackColor = System.Drawing.SystemColors.Control
        Me.Command02.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command02.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command02.Location = New System.Drawing.Point(264, 29)
        Me.Command02.Name = "Command02"
        Me.Command02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command02.Size = New System.Drawing.Size(49, 20)
        Me.Command02.TabIndex = 39
        Me.Command02.Text = "参照"
        Me.ToolTip2.SetToolTip(Me.Command02, "バックアップ先のファイルを指定します。書き込み権限のあるフォルダを指定します")
        Me.Command02.UseVisualStyleBackColor = False
        '
        'TabSP
        '
        Me.TabSP.BackColor = System.Drawing.SystemColors.Control
        Me.TabSP.Controls.Add(Me.Panel5)
        Me.TabSP.Controls.Add(Me.Label17)
        Me.TabSP.Controls.Add(Me.ButtonOpenShitei)
        Me.TabSP.Controls.Add(Me.CheckB_ZenkaijoUnlockAll)
        Me.TabSP.Controls.Add(Me.Label11)
        Me.TabSP.Controls.Add(Me.Button_RemoveUIShow)
        Me.TabSP.Controls.Add(Me.ButtonOPTDAYS)
        Me.TabSP.Controls.Add(Me.CheckOPTDAYS)
        Me.TabSP.Controls.Add(Me.Button3)
        Me.TabSP.Controls.Add(Me.Button2)
        Me.TabSP.Controls.Add(Me.Checkv3)
        Me.TabSP.Controls.Add(Me.CommandMASKL)
        Me.TabSP.Controls.Add(Me.CheckMASKL)
        Me.TabSP.Controls.Add(Me.CheckIdoSel)
        Me.TabSP.Controls.Add(Me.CheckDGuide)
        Me.TabSP.Controls.Add(Me.CheckMASKC)
        Me.TabSP.Controls.Add(Me.CommandMASKC)
        Me.TabSP.Controls.Add(Me.CheckRNULL)
        Me.TabSP.Controls.Add(Me.CheckBUNKATU)
        Me.TabSP.Controls.Add(Me.CheckTNULL)
        Me.TabSP.Controls.Add(Me.Panel2)
        Me.TabSP.Controls.Add(Me.Button1)
        Me.TabSP.Controls.Add(Me.Panel3)
        Me.TabSP.Location = New System.Drawing.Point(4, 22)
        Me.TabSP.Name = "TabSP"
        Me.TabSP.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabSP.Size = New System.Drawing.Size(699, 667)
        Me.TabSP.TabIndex = 3
        Me.TabSP.Text = "スクールパック"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Label19)
        Me.Panel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel5.Location = New System.Drawing.Point(6, 317)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel5.Size = New System.Drawing.Size(97, 25)
        Me.Panel5.TabIndex = 51
        Me.Panel5.TabStop = True
        Me.Panel5.Tag = 3
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(10, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(72, 12)
        Me.Label19.TabIndex = 5
        Me.Label19.Tag = 3
        Me.Label19.Text = "表示オプション"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 368)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(172, 12)
        Me.Label17.TabIndex = 50
        Me.Label17.Text = "指定情報一覧表示設定を開く　→"
        '
        'ButtonOpenShitei
        '
        Me.ButtonOpenShitei.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonOpenShitei.Location = New System.Drawing.Point(219, 365)
        Me.ButtonOpenShitei.Name = "ButtonOpenShitei"
        Me.ButtonOpenShitei.Size = New System.Drawing.Size(89, 19)
        Me.ButtonOpenShitei.TabIndex = 49
        Me.ButtonOpenShitei.Text = "指定一覧設定"
        Me.ButtonOpenShitei.UseVisualStyleBackColor = True
        '
        'CheckB_ZenkaijoUnlockAll
        '
        Me.CheckB_ZenkaijoUnlockAll.BackColor = System.Drawing.SystemColors.Control
        Me.CheckB_ZenkaijoUnlockAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckB_ZenkaijoUnlockAll.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckB_ZenkaijoUnlockAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckB_ZenkaijoUnlockAll.Location = New System.Drawing.Point(8, 107)
        Me.CheckB_ZenkaijoUnlockAll.Name = "CheckB_ZenkaijoUnlockAll"
        Me.CheckB_ZenkaijoUnlockAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckB_ZenkaijoUnlockAll.Size = New System.Drawing.Size(335, 15)
        Me.CheckB_ZenkaijoUnlockAll.TabIndex = 48
        Me.CheckB_ZenkaijoUnlockAll.Text = "駒入れオプション全解除の際、全個別オプションを無視する"
        Me.ToolTip3.SetToolTip(Me.CheckB_ZenkaijoUnlockAll, "チェックをつけると有効になります")
        Me.CheckB_ZenkaijoUnlockAll.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 290)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(167, 12)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "追い出し振替提案設定を開く　→"
        '
        'Button_RemoveUIShow
        '
        Me.Button_RemoveUIShow.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button_RemoveUIShow.Location = New System.Drawing.Point(219, 287)
        Me.Button_RemoveUIShow.Name = "Button_RemoveUIShow"
        Me.Button_RemoveUIShow.Size = New System.Drawing.Size(89, 19)
        Me.Button_RemoveUIShow.TabIndex = 46
        Me.Button_RemoveUIShow.Text = "追い出し設定"
        Me.Button_RemoveUIShow.UseVisualStyleBackColor = True
        '
        'ButtonOPTDAYS
        '
        Me.ButtonOPTDAYS.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOPTDAYS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonOPTDAYS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOPTDAYS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonOPTDAYS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonOPTDAYS.Location = New System.Drawing.Point(219, 262)
        Me.ButtonOPTDAYS.Name = "ButtonOPTDAYS"
        Me.ButtonOPTDAYS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonOPTDAYS.Size = New System.Drawing.Size(89, 19)
        Me.ButtonOPTDAYS.TabIndex = 45
        Me.ButtonOPTDAYS.Text = "曜日ごとの設定"
        Me.ToolTip3.SetToolTip(Me.ButtonOPTDAYS, "クラスにチェックをつけてマスクするクラスを設定します")
        Me.ButtonOPTDAYS.UseVisualStyleBackColor = False
        '
        'CheckOPTDAYS
        '
        Me.CheckOPTDAYS.BackColor = System.Drawing.SystemColors.Control
        Me.CheckOPTDAYS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckOPTDAYS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckOPTDAYS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckOPTDAYS.Location = New System.Drawing.Point(8, 261)
        Me.CheckOPTDAYS.Name = "CheckOPTDAYS"
        Me.CheckOPTDAYS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckOPTDAYS.Size = New System.Drawing.Size(208, 20)
        Me.CheckOPTDAYS.TabIndex = 44
        Me.CheckOPTDAYS.Text = "駒入れオプションを曜日で制御する"
        Me.ToolTip3.SetToolTip(Me.CheckOPTDAYS, "関連情報を一覧形式で表示します。一覧形式では提案作成やドラッグ&ドロップが行えます")
        Me.CheckOPTDAYS.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Location = New System.Drawing.Point(2, 2)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(130, 25)
        Me.Button3.TabIndex = 43
        Me.Button3.Text = "表示＆その他ｵﾌﾟｼｮﾝを開く"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(135, 2)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(130, 25)
        Me.Button2.TabIndex = 42
        Me.Button2.Text = "駒入れ･手直しｵﾌﾟｼｮﾝを開く"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Checkv3
        '
        Me.Checkv3.BackColor = System.Drawing.SystemColors.Control
        Me.Checkv3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Checkv3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Checkv3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Checkv3.Location = New System.Drawing.Point(8, 344)
        Me.Checkv3.Name = "Checkv3"
        Me.Checkv3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Checkv3.Size = New System.Drawing.Size(313, 20)
        Me.Checkv3.TabIndex = 28
        Me.Checkv3.Text = "関連情報表示を一覧形式で行う"
        Me.ToolTip3.SetToolTip(Me.Checkv3, "関連情報を一覧形式で表示します。一覧形式では提案作成やドラッグ&ドロップが行えます")
        Me.Checkv3.UseVisualStyleBackColor = False
        '
        'CommandMASKL
        '
        Me.CommandMASKL.BackColor = System.Drawing.SystemColors.Control
        Me.CommandMASKL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandMASKL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandMASKL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandMASKL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandMASKL.Location = New System.Drawing.Point(176, 197)
        Me.CommandMASKL.Name = "CommandMASKL"
        Me.CommandMASKL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandMASKL.Size = New System.Drawing.Size(113, 19)
        Me.CommandMASKL.TabIndex = 27
        Me.CommandMASKL.Text = "科目マスクの設定"
        Me.ToolTip3.SetToolTip(Me.CommandMASKL, "クラスにチェックをつけてマスクするクラスを設定します")
        Me.CommandMASKL.UseVisualStyleBackColor = False
        '
        'CheckMASKL
        '
        Me.CheckMASKL.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMASKL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMASKL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMASKL.Location = New System.Drawing.Point(8, 199)
        Me.CheckMASKL.Name = "CheckMASKL"
        Me.CheckMASKL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMASKL.Size = New System.Drawing.Size(161, 20)
        Me.CheckMASKL.TabIndex = 26
        Me.CheckMASKL.Text = "科目マスクを使用する"
        Me.ToolTip3.SetToolTip(Me.CheckMASKL, "科目単位でマスク（保護）を指定します。マスクした科目は提案から除外されます")
        Me.CheckMASKL.UseVisualStyleBackColor = False
        '
        'CheckIdoSel
        '
        Me.CheckIdoSel.BackColor = System.Drawing.SystemColors.Control
        Me.CheckIdoSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckIdoSel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckIdoSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckIdoSel.Location = New System.Drawing.Point(8, 241)
        Me.CheckIdoSel.Name = "CheckIdoSel"
        Me.CheckIdoSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckIdoSel.Size = New System.Drawing.Size(313, 20)
        Me.CheckIdoSel.TabIndex = 25
        Me.CheckIdoSel.Text = "移動提案で教室から押し出す授業を複数の中から指定"
        Me.ToolTip3.SetToolTip(Me.CheckIdoSel, "チェックがあると移動提案で使用教室を変更するために他の教室にドラッグした際に押し出す対象の授業が複数のとき、押し出す授業を指定することができます")
        Me.CheckIdoSel.UseVisualStyleBackColor = False
        '
        'CheckDGuide
        '
        Me.CheckDGuide.BackColor = System.Drawing.SystemColors.Control
        Me.CheckDGuide.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDGuide.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckDGuide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDGuide.Location = New System.Drawing.Point(8, 221)
        Me.CheckDGuide.Name = "CheckDGuide"
        Me.CheckDGuide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDGuide.Size = New System.Drawing.Size(335, 20)
        Me.CheckDGuide.TabIndex = 24
        Me.CheckDGuide.Text = "AI一覧表示（教室一覧)のドラッグで教室変更ガイドを表示"
        Me.ToolTip3.SetToolTip(Me.CheckDGuide, "授業の使用教室を変更するために他の教室にドラッグする際のガイドを小さく表示します")
        Me.CheckDGuide.UseVisualStyleBackColor = False
        '
        'CheckMASKC
        '
        Me.CheckMASKC.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMASKC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMASKC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMASKC.Location = New System.Drawing.Point(8, 176)
        Me.CheckMASKC.Name = "CheckMASKC"
        Me.CheckMASKC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMASKC.Size = New System.Drawing.Size(161, 20)
        Me.CheckMASKC.TabIndex = 23
        Me.CheckMASKC.Text = "クラスマスクを使用する"
        Me.ToolTip3.SetToolTip(Me.CheckMASKC, "クラス単位でマスク（保護）を指定します。マスクしたクラスは提案から除外されます")
        Me.CheckMASKC.UseVisualStyleBackColor = False
        '
        'CommandMASKC
        '
        Me.CommandMASKC.BackColor = System.Drawing.SystemColors.Control
        Me.CommandMASKC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandMASKC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandMASKC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandMASKC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandMASKC.Location = New System.Drawing.Point(176, 176)
        Me.CommandMASKC.Name = "CommandMASKC"
        Me.CommandMASKC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandMASKC.Size = New System.Drawing.Size(113, 19)
        Me.CommandMASKC.TabIndex = 22
        Me.CommandMASKC.Text = "クラスマスクの設定"
        Me.ToolTip3.SetToolTip(Me.CommandMASKC, "クラスにチェックをつけてマスクするクラスを設定します")
        Me.CommandMASKC.UseVisualStyleBackColor = False
        '
        'CheckRNULL
        '
        Me.CheckRNULL.BackColor = System.Drawing.SystemColors.Control
        Me.CheckRNULL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRNULL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckRNULL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckRNULL.Location = New System.Drawing.Point(8, 87)
        Me.CheckRNULL.Name = "CheckRNULL"
        Me.CheckRNULL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRNULL.Size = New System.Drawing.Size(335, 15)
        Me.CheckRNULL.TabIndex = 21
        Me.CheckRNULL.Text = "教室欄が空白の授業や選択合同展開TT授業も駒入れする"
        Me.ToolTip3.SetToolTip(Me.CheckRNULL, "チェックをつけると有効になります")
        Me.CheckRNULL.UseVisualStyleBackColor = False
        '
        'CheckBUNKATU
        '
        Me.CheckBUNKATU.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBUNKATU.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBUNKATU.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBUNKATU.Location = New System.Drawing.Point(8, 155)
        Me.CheckBUNKATU.Name = "CheckBUNKATU"
        Me.CheckBUNKATU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBUNKATU.Size = New System.Drawing.Size(313, 20)
        Me.CheckBUNKATU.TabIndex = 20
        Me.CheckBUNKATU.Text = "AI一覧表示のシフト+ドラッグで駒わけ機能を有効にする"
        Me.ToolTip3.SetToolTip(Me.CheckBUNKATU, "例：シフトキーを押しながら他の教室にドラッグすると授業を分割して１教室だけ使用教室を変更します")
        Me.CheckBUNKATU.UseVisualStyleBackColor = False
        '
        'CheckTNULL
        '
        Me.CheckTNULL.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTNULL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTNULL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTNULL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTNULL.Location = New System.Drawing.Point(8, 66)
        Me.CheckTNULL.Name = "CheckTNULL"
        Me.CheckTNULL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTNULL.Size = New System.Drawing.Size(335, 15)
        Me.CheckTNULL.TabIndex = 19
        Me.CheckTNULL.Text = "先生欄が空白の授業や選択合同展開TT授業も駒入れする"
        Me.ToolTip3.SetToolTip(Me.CheckTNULL, "チェックをつけると有効になります")
        Me.CheckTNULL.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel2.Location = New System.Drawing.Point(6, 128)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel2.Size = New System.Drawing.Size(81, 25)
        Me.Panel2.TabIndex = 18
        Me.Panel2.TabStop = True
        Me.Panel2.Tag = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(10, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(54, 12)
        Me.Label9.TabIndex = 4
        Me.Label9.Tag = 1
        Me.Label9.Text = "ＡＩ 手直し"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(268, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(59, 25)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "閉じる"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel3.Location = New System.Drawing.Point(6, 30)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel3.Size = New System.Drawing.Size(97, 25)
        Me.Panel3.TabIndex = 16
        Me.Panel3.TabStop = True
        Me.Panel3.Tag = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(11, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(64, 12)
        Me.Label10.TabIndex = 1
        Me.Label10.Tag = 0
        Me.Label10.Text = "駒入れ条件"
        '
        'grdABC
        '
        Me.grdABC.AllowUserToResizeRows = False
        Me.grdABC.CausedByMouse = False
        Me.grdABC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdABC.ColumnHeadersVisible = False
        Me.grdABC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.grdABC.COPY_PASTE_MODE = 1
        Me.grdABC.IsReadOnly = False
        Me.grdABC.Location = New System.Drawing.Point(8, 40)
        Me.grdABC.Name = "grdABC"
        Me.grdABC.Pasting = False
        Me.grdABC.RowHeadersVisible = False
        Me.grdABC.RowHeadersWidth = 62
        Me.grdABC.RowTemplate.Height = 21
        Me.grdABC.Size = New System.Drawing.Size(289, 289)
        Me.grdABC.StartingIndex = 0
        Me.grdABC.TabIndex = 23
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.MinimumWidth = 8
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 150
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.MinimumWidth = 8
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 150
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.MinimumWidth = 8
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 150
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.MinimumWidth = 8
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 150
        '
        'DGV_CLTEAB
        '
        Me.DGV_CLTEAB.AllowUserToAddRows = False
        Me.DGV_CLTEAB.AllowUserToDeleteRows = False
        Me.DGV_CLTEAB.AllowUserToResizeRows = False
        Me.DGV_CLTEAB.CausedByMouse = False
        Me.DGV_CLTEAB.ColumnHeadersHeight = 19
        Me.DGV_CLTEAB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnDelete, Me.ColumnDisable, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.Column5})
        Me.DGV_CLTEAB.COPY_PASTE_MODE = 1
        Me.DGV_CLTEAB.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV_CLTEAB.EnableHeadersVisualStyles = False
        Me.DGV_CLTEAB.IsReadOnly = False
        Me.DGV_CLTEAB.Location = New System.Drawing.Point(8, 40)
        Me.DGV_CLTEAB.Name = "DGV_CLTEAB"
        Me.DGV_CLTEAB.Pasting = False
        Me.DGV_CLTEAB.RowHeadersVisible = False
        Me.DGV_CLTEAB.RowHeadersWidth = 62
        Me.DGV_CLTEAB.RowTemplate.Height = 21
        Me.DGV_CLTEAB.Size = New System.Drawing.Size(289, 289)
        Me.DGV_CLTEAB.StartingIndex = 0
        Me.DGV_CLTEAB.TabIndex = 23
        '
        'ColumnDelete
        '
        Me.ColumnDelete.HeaderText = "行削除"
        Me.ColumnDelete.MinimumWidth = 8
        Me.ColumnDelete.Name = "ColumnDelete"
        Me.ColumnDelete.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnDelete.Width = 50
        '
        'ColumnDisable
        '
        Me.ColumnDisable.HeaderText = "無効"
        Me.ColumnDisable.MinimumWidth = 8
        Me.ColumnDisable.Name = "ColumnDisable"
        Me.ColumnDisable.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnDisable.Width = 60
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = ""
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Ａ科目"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 70
        '
        'Column5
        '
        Me.Column5.HeaderText = "Ｂ科目"
        Me.Column5.MinimumWidth = 8
        Me.Column5.Name = "Column5"
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 70
        '
        'Text1JKN
        '
        Me.Text1JKN.AcceptsReturn = True
        Me.Text1JKN.BackColor = System.Drawing.SystemColors.Window
        Me.Text1JKN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1JKN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1JKN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1JKN.Location = New System.Drawing.Point(135, 66)
        Me.Text1JKN.MaxLength = 0
        Me.Text1JKN.Name = "Text1JKN"
        Me.Text1JKN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1JKN.Size = New System.Drawing.Size(24, 18)
        Me.Text1JKN.TabIndex = 39
        Me.Text1JKN.Text = "1"
        '
        'TextDAY
        '
        Me.TextDAY.AcceptsReturn = True
        Me.TextDAY.BackColor = System.Drawing.SystemColors.Window
        Me.TextDAY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDAY.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextDAY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDAY.Location = New System.Drawing.Point(177, 14)
        Me.TextDAY.MaxLength = 0
        Me.TextDAY.Name = "TextDAY"
        Me.TextDAY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDAY.Size = New System.Drawing.Size(41, 18)
        Me.TextDAY.TabIndex = 36
        Me.TextDAY.Text = "Text1"
        '
        'TextRen
        '
        Me.TextRen.AcceptsReturn = True
        Me.TextRen.BackColor = System.Drawing.SystemColors.Window
        Me.TextRen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRen.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextRen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRen.Location = New System.Drawing.Point(177, 33)
        Me.TextRen.MaxLength = 0
        Me.TextRen.Name = "TextRen"
        Me.TextRen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRen.Size = New System.Drawing.Size(41, 18)
        Me.TextRen.TabIndex = 34
        Me.TextRen.Text = "Text1"
        '
        'TextObi
        '
        Me.TextObi.AcceptsReturn = True
        Me.TextObi.BackColor = System.Drawing.SystemColors.Window
        Me.TextObi.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextObi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextObi.Location = New System.Drawing.Point(176, 10)
        Me.TextObi.MaxLength = 0
        Me.TextObi.Name = "TextObi"
        Me.TextObi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextObi.Size = New System.Drawing.Size(41, 19)
        Me.TextObi.TabIndex = 50
        Me.TextObi.Text = "Text1"
        '
        'TextTRY
        '
        Me.TextTRY.AcceptsReturn = True
        Me.TextTRY.BackColor = System.Drawing.SystemColors.Window
        Me.TextTRY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTRY.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextTRY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextTRY.Location = New System.Drawing.Point(200, 79)
        Me.TextTRY.MaxLength = 0
        Me.TextTRY.Name = "TextTRY"
        Me.TextTRY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTRY.Size = New System.Drawing.Size(29, 18)
        Me.TextTRY.TabIndex = 62
        Me.TextTRY.Text = "30"
        '
        'TextSavePath
        '
        Me.TextSavePath.AcceptsReturn = True
        Me.TextSavePath.BackColor = System.Drawing.SystemColors.Window
        Me.TextSavePath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextSavePath.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextSavePath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextSavePath.Location = New System.Drawing.Point(8, 29)
        Me.TextSavePath.MaxLength = 0
        Me.TextSavePath.Name = "TextSavePath"
        Me.TextSavePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextSavePath.Size = New System.Drawing.Size(249, 19)
        Me.TextSavePath.TabIndex = 38
        Me.ToolTip2.SetToolTip(Me.TextSavePath, "自動バックアップが有効な場合このファイルにバックアップを作成します")
        '
        'frmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(707, 693)
        Me.Controls.Add(Me.TabOptions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmOption"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "全体オプション（駒入れ・手直し）"
        CType(Me.NumUD_AutoSaveGen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture2.ResumeLayout(False)
        Me.Picture5.ResumeLayout(False)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.TrackBar_ginstSIKO, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Picture3_1.ResumeLayout(False)
        Me._Picture3_1.PerformLayout()
        Me._Picture3_0.ResumeLayout(False)
        Me._Picture3_0.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.TabOptions.ResumeLayout(False)
        Me.TabKoma.ResumeLayout(False)
        Me.PanelAfterCLTE.ResumeLayout(False)
        Me.PanelAfterCLTE.PerformLayout()
        Me.TabKomaOP.ResumeLayout(False)
        Me.TabKomaPage1.ResumeLayout(False)
        Me.TabKomaPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabHyoji.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me._Picture3_2.ResumeLayout(False)
        Me._Picture3_2.PerformLayout()
        Me._Picture3_3.ResumeLayout(False)
        Me._Picture3_3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabSP.ResumeLayout(False)
        Me.TabSP.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.grdABC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_CLTEAB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
