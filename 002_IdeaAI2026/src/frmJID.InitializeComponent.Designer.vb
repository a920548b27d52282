Partial Class frmJID
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJID))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComPut = New System.Windows.Forms.Button()
        Me.ComGet = New System.Windows.Forms.Button()
        Me.ComDel = New System.Windows.Forms.Button()
        Me.ComTuika = New System.Windows.Forms.Button()
        Me._chkJ_4 = New System.Windows.Forms.CheckBox()
        Me._chkJ_0 = New System.Windows.Forms.CheckBox()
        Me._Optjc_2 = New System.Windows.Forms.RadioButton()
        Me._Optjc_1 = New System.Windows.Forms.RadioButton()
        Me._Optjc_0 = New System.Windows.Forms.RadioButton()
        Me._Optjc_3 = New System.Windows.Forms.RadioButton()
        Me._Optjc_4 = New System.Windows.Forms.RadioButton()
        Me._chkJ_1 = New System.Windows.Forms.CheckBox()
        Me._Optjr_2 = New System.Windows.Forms.RadioButton()
        Me._Optjr_1 = New System.Windows.Forms.RadioButton()
        Me._Optjr_0 = New System.Windows.Forms.RadioButton()
        Me._Optjr_6 = New System.Windows.Forms.RadioButton()
        Me._Optjr_3 = New System.Windows.Forms.RadioButton()
        Me._chkJ_2 = New System.Windows.Forms.CheckBox()
        Me._Optjl_2 = New System.Windows.Forms.RadioButton()
        Me._Optjl_1 = New System.Windows.Forms.RadioButton()
        Me._Optjl_0 = New System.Windows.Forms.RadioButton()
        Me._Optjl_6 = New System.Windows.Forms.RadioButton()
        Me._Optjl_7 = New System.Windows.Forms.RadioButton()
        Me._chkJ_3 = New System.Windows.Forms.CheckBox()
        Me._Optjt_2 = New System.Windows.Forms.RadioButton()
        Me._Optjt_1 = New System.Windows.Forms.RadioButton()
        Me._Optjt_0 = New System.Windows.Forms.RadioButton()
        Me._Optjt_6 = New System.Windows.Forms.RadioButton()
        Me._Optjt_7 = New System.Windows.Forms.RadioButton()
        Me._chkS_5 = New System.Windows.Forms.CheckBox()
        Me._Optss_4 = New System.Windows.Forms.RadioButton()
        Me._Optss_0 = New System.Windows.Forms.RadioButton()
        Me._Optss_3 = New System.Windows.Forms.RadioButton()
        Me._chkS_4 = New System.Windows.Forms.CheckBox()
        Me._Optss_1 = New System.Windows.Forms.RadioButton()
        Me._Optss_2 = New System.Windows.Forms.RadioButton()
        Me._Optss_5 = New System.Windows.Forms.RadioButton()
        Me._Optst_13 = New System.Windows.Forms.RadioButton()
        Me._Optst_12 = New System.Windows.Forms.RadioButton()
        Me._chkS_3 = New System.Windows.Forms.CheckBox()
        Me._Optst_2 = New System.Windows.Forms.RadioButton()
        Me._Optst_1 = New System.Windows.Forms.RadioButton()
        Me._Optst_0 = New System.Windows.Forms.RadioButton()
        Me._Optst_6 = New System.Windows.Forms.RadioButton()
        Me._Optst_7 = New System.Windows.Forms.RadioButton()
        Me._Optsl_13 = New System.Windows.Forms.RadioButton()
        Me._Optsl_7 = New System.Windows.Forms.RadioButton()
        Me._Optsl_6 = New System.Windows.Forms.RadioButton()
        Me._Optsl_0 = New System.Windows.Forms.RadioButton()
        Me._Optsl_1 = New System.Windows.Forms.RadioButton()
        Me._Optsl_2 = New System.Windows.Forms.RadioButton()
        Me._chkS_2 = New System.Windows.Forms.CheckBox()
        Me._Optsl_12 = New System.Windows.Forms.RadioButton()
        Me._Optsr_13 = New System.Windows.Forms.RadioButton()
        Me._Optsr_12 = New System.Windows.Forms.RadioButton()
        Me._chkS_1 = New System.Windows.Forms.CheckBox()
        Me._Optsr_2 = New System.Windows.Forms.RadioButton()
        Me._Optsr_1 = New System.Windows.Forms.RadioButton()
        Me._Optsr_0 = New System.Windows.Forms.RadioButton()
        Me._Optsr_6 = New System.Windows.Forms.RadioButton()
        Me._Optsr_3 = New System.Windows.Forms.RadioButton()
        Me._Optsc_13 = New System.Windows.Forms.RadioButton()
        Me._Optsc_11 = New System.Windows.Forms.RadioButton()
        Me._Optsc_4 = New System.Windows.Forms.RadioButton()
        Me._Optsc_3 = New System.Windows.Forms.RadioButton()
        Me._Optsc_0 = New System.Windows.Forms.RadioButton()
        Me._Optsc_1 = New System.Windows.Forms.RadioButton()
        Me._Optsc_2 = New System.Windows.Forms.RadioButton()
        Me._chkS_0 = New System.Windows.Forms.CheckBox()
        Me._comSenPrn3_0 = New System.Windows.Forms.Button()
        Me._comSenPrn3_1 = New System.Windows.Forms.Button()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.lblJIGPrV = New System.Windows.Forms.Label()
        Me._Option1_5 = New System.Windows.Forms.RadioButton()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Text2 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.Text1 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.grdAtoB = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me._Label4_2 = New System.Windows.Forms.Label()
        Me._Label4_1 = New System.Windows.Forms.Label()
        Me._Label4_0 = New System.Windows.Forms.Label()
        Me._Option1_4 = New System.Windows.Forms.RadioButton()
        Me.comboL = New System.Windows.Forms.ComboBox()
        Me._Option1_3 = New System.Windows.Forms.RadioButton()
        Me.FrameJ = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.TextJ = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._txtJ_4 = New System.Windows.Forms.Label()
        Me.Fjc = New System.Windows.Forms.GroupBox()
        Me._txtJ_0 = New System.Windows.Forms.Label()
        Me.Fjr = New System.Windows.Forms.GroupBox()
        Me._txtJ_1 = New System.Windows.Forms.Label()
        Me.Fjl = New System.Windows.Forms.GroupBox()
        Me._txtJ_2 = New System.Windows.Forms.Label()
        Me.Fjt = New System.Windows.Forms.GroupBox()
        Me._txtJ_3 = New System.Windows.Forms.Label()
        Me._Option1_9 = New System.Windows.Forms.RadioButton()
        Me.FrameS = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.TextS = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._txtS_5 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._TextLetter_2 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._TextLetter_5 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._TextLetter_4 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._TextLetter_1 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._TextLetter_0 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._TextLetter_3 = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._Label7_2 = New System.Windows.Forms.Label()
        Me._Label7_1 = New System.Windows.Forms.Label()
        Me._Label7_0 = New System.Windows.Forms.Label()
        Me._txtS_4 = New System.Windows.Forms.Label()
        Me.Fst = New System.Windows.Forms.GroupBox()
        Me._txtS_3 = New System.Windows.Forms.Label()
        Me.Fsl = New System.Windows.Forms.GroupBox()
        Me._txtS_2 = New System.Windows.Forms.Label()
        Me.Fsr = New System.Windows.Forms.GroupBox()
        Me._txtS_1 = New System.Windows.Forms.Label()
        Me.Fsc = New System.Windows.Forms.GroupBox()
        Me._txtS_0 = New System.Windows.Forms.Label()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me._Option1_8 = New System.Windows.Forms.RadioButton()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.TextB_Sentaku = New IdeaAI2026.REMOVEcrlfTextBox()
        Me._Option1_6 = New System.Windows.Forms.RadioButton()
        Me._Label6_2 = New System.Windows.Forms.Label()
        Me._Label6_1 = New System.Windows.Forms.Label()
        Me._Label6_0 = New System.Windows.Forms.Label()
        Me.TextT = New IdeaAI2026.REMOVEcrlfTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.grdAtoB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameJ.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Fjc.SuspendLayout()
        Me.Fjr.SuspendLayout()
        Me.Fjl.SuspendLayout()
        Me.Fjt.SuspendLayout()
        Me.FrameS.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Fst.SuspendLayout()
        Me.Fsl.SuspendLayout()
        Me.Fsr.SuspendLayout()
        Me.Fsc.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComPut
        '
        Me.ComPut.BackColor = System.Drawing.SystemColors.Control
        Me.ComPut.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComPut.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComPut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComPut.Location = New System.Drawing.Point(528, 80)
        Me.ComPut.Name = "ComPut"
        Me.ComPut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComPut.Size = New System.Drawing.Size(96, 20)
        Me.ComPut.TabIndex = 111
        Me.ComPut.Text = "書き出し"
        Me.ToolTip1.SetToolTip(Me.ComPut, "対応表をテキストファイルに書き出します")
        Me.ComPut.UseVisualStyleBackColor = False
        '
        'ComGet
        '
        Me.ComGet.BackColor = System.Drawing.SystemColors.Control
        Me.ComGet.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComGet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComGet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComGet.Location = New System.Drawing.Point(416, 80)
        Me.ComGet.Name = "ComGet"
        Me.ComGet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComGet.Size = New System.Drawing.Size(96, 20)
        Me.ComGet.TabIndex = 110
        Me.ComGet.Text = "読み込み"
        Me.ToolTip1.SetToolTip(Me.ComGet, "テキストファイルから対応表を読み込みます")
        Me.ComGet.UseVisualStyleBackColor = False
        '
        'ComDel
        '
        Me.ComDel.BackColor = System.Drawing.SystemColors.Control
        Me.ComDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComDel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComDel.Location = New System.Drawing.Point(296, 80)
        Me.ComDel.Name = "ComDel"
        Me.ComDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComDel.Size = New System.Drawing.Size(80, 20)
        Me.ComDel.TabIndex = 109
        Me.ComDel.Text = "全て削除"
        Me.ToolTip1.SetToolTip(Me.ComDel, "対応表の内容を全て削除します")
        Me.ComDel.UseVisualStyleBackColor = False
        '
        'ComTuika
        '
        Me.ComTuika.BackColor = System.Drawing.SystemColors.Control
        Me.ComTuika.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComTuika.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComTuika.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComTuika.Location = New System.Drawing.Point(528, 48)
        Me.ComTuika.Name = "ComTuika"
        Me.ComTuika.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComTuika.Size = New System.Drawing.Size(100, 17)
        Me.ComTuika.TabIndex = 104
        Me.ComTuika.Text = "対応表に追加"
        Me.ToolTip1.SetToolTip(Me.ComTuika, "この内容で対応表に１行追加します")
        Me.ComTuika.UseVisualStyleBackColor = False
        '
        '_chkJ_4
        '
        Me._chkJ_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkJ_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkJ_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkJ_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkJ_4.Location = New System.Drawing.Point(30, 16)
        Me._chkJ_4.Name = "_chkJ_4"
        Me._chkJ_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkJ_4.Size = New System.Drawing.Size(80, 14)
        Me._chkJ_4.TabIndex = 94
        Me._chkJ_4.Tag = 4
        Me._chkJ_4.Text = "文字を入力"
        Me.ToolTip1.SetToolTip(Me._chkJ_4, "チェックすると入力された文字列を使用します")
        Me._chkJ_4.UseVisualStyleBackColor = False
        '
        '_chkJ_0
        '
        Me._chkJ_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkJ_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkJ_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkJ_0.Location = New System.Drawing.Point(30, 16)
        Me._chkJ_0.Name = "_chkJ_0"
        Me._chkJ_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkJ_0.Size = New System.Drawing.Size(63, 15)
        Me._chkJ_0.TabIndex = 40
        Me._chkJ_0.Tag = 0
        Me._chkJ_0.Text = "クラス名"
        Me.ToolTip1.SetToolTip(Me._chkJ_0, "チェックするとクラス名を使用します")
        Me._chkJ_0.UseVisualStyleBackColor = False
        '
        '_Optjc_2
        '
        Me._Optjc_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optjc_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjc_2.Enabled = False
        Me._Optjc_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjc_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjc_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjc_2.Location = New System.Drawing.Point(8, 72)
        Me._Optjc_2.Name = "_Optjc_2"
        Me._Optjc_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjc_2.Size = New System.Drawing.Size(87, 17)
        Me._Optjc_2.TabIndex = 39
        Me._Optjc_2.TabStop = True
        Me._Optjc_2.Tag = 2
        Me._Optjc_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Optjc_2, "略称２を使用します")
        Me._Optjc_2.UseVisualStyleBackColor = False
        '
        '_Optjc_1
        '
        Me._Optjc_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optjc_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjc_1.Enabled = False
        Me._Optjc_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjc_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjc_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjc_1.Location = New System.Drawing.Point(8, 56)
        Me._Optjc_1.Name = "_Optjc_1"
        Me._Optjc_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjc_1.Size = New System.Drawing.Size(87, 17)
        Me._Optjc_1.TabIndex = 38
        Me._Optjc_1.TabStop = True
        Me._Optjc_1.Tag = 1
        Me._Optjc_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Optjc_1, "略称１を使用します")
        Me._Optjc_1.UseVisualStyleBackColor = False
        '
        '_Optjc_0
        '
        Me._Optjc_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optjc_0.Checked = True
        Me._Optjc_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjc_0.Enabled = False
        Me._Optjc_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjc_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjc_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjc_0.Location = New System.Drawing.Point(8, 40)
        Me._Optjc_0.Name = "_Optjc_0"
        Me._Optjc_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjc_0.Size = New System.Drawing.Size(81, 17)
        Me._Optjc_0.TabIndex = 37
        Me._Optjc_0.TabStop = True
        Me._Optjc_0.Tag = 0
        Me._Optjc_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Optjc_0, "名称を使用します")
        Me._Optjc_0.UseVisualStyleBackColor = False
        '
        '_Optjc_3
        '
        Me._Optjc_3.BackColor = System.Drawing.SystemColors.Control
        Me._Optjc_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjc_3.Enabled = False
        Me._Optjc_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjc_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjc_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjc_3.Location = New System.Drawing.Point(8, 88)
        Me._Optjc_3.Name = "_Optjc_3"
        Me._Optjc_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjc_3.Size = New System.Drawing.Size(80, 17)
        Me._Optjc_3.TabIndex = 36
        Me._Optjc_3.TabStop = True
        Me._Optjc_3.Tag = 3
        Me._Optjc_3.Text = "末尾２文字"
        Me.ToolTip1.SetToolTip(Me._Optjc_3, "名称の末尾２文字を使用します")
        Me._Optjc_3.UseVisualStyleBackColor = False
        '
        '_Optjc_4
        '
        Me._Optjc_4.BackColor = System.Drawing.SystemColors.Control
        Me._Optjc_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjc_4.Enabled = False
        Me._Optjc_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjc_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjc_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjc_4.Location = New System.Drawing.Point(8, 104)
        Me._Optjc_4.Name = "_Optjc_4"
        Me._Optjc_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjc_4.Size = New System.Drawing.Size(80, 17)
        Me._Optjc_4.TabIndex = 35
        Me._Optjc_4.TabStop = True
        Me._Optjc_4.Tag = 4
        Me._Optjc_4.Text = "末尾１文字"
        Me.ToolTip1.SetToolTip(Me._Optjc_4, "名称の末尾１文字を使用します")
        Me._Optjc_4.UseVisualStyleBackColor = False
        '
        '_chkJ_1
        '
        Me._chkJ_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkJ_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkJ_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkJ_1.Location = New System.Drawing.Point(30, 16)
        Me._chkJ_1.Name = "_chkJ_1"
        Me._chkJ_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkJ_1.Size = New System.Drawing.Size(63, 15)
        Me._chkJ_1.TabIndex = 32
        Me._chkJ_1.Tag = 1
        Me._chkJ_1.Text = "教室名"
        Me.ToolTip1.SetToolTip(Me._chkJ_1, "チェックすると教室名を使用します")
        Me._chkJ_1.UseVisualStyleBackColor = False
        '
        '_Optjr_2
        '
        Me._Optjr_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optjr_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjr_2.Enabled = False
        Me._Optjr_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjr_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjr_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjr_2.Location = New System.Drawing.Point(8, 72)
        Me._Optjr_2.Name = "_Optjr_2"
        Me._Optjr_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjr_2.Size = New System.Drawing.Size(85, 17)
        Me._Optjr_2.TabIndex = 31
        Me._Optjr_2.TabStop = True
        Me._Optjr_2.Tag = 2
        Me._Optjr_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Optjr_2, "略称２を使用します")
        Me._Optjr_2.UseVisualStyleBackColor = False
        '
        '_Optjr_1
        '
        Me._Optjr_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optjr_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjr_1.Enabled = False
        Me._Optjr_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjr_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjr_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjr_1.Location = New System.Drawing.Point(8, 56)
        Me._Optjr_1.Name = "_Optjr_1"
        Me._Optjr_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjr_1.Size = New System.Drawing.Size(85, 17)
        Me._Optjr_1.TabIndex = 30
        Me._Optjr_1.TabStop = True
        Me._Optjr_1.Tag = 1
        Me._Optjr_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Optjr_1, "略称１を使用します")
        Me._Optjr_1.UseVisualStyleBackColor = False
        '
        '_Optjr_0
        '
        Me._Optjr_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optjr_0.Checked = True
        Me._Optjr_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjr_0.Enabled = False
        Me._Optjr_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjr_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjr_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjr_0.Location = New System.Drawing.Point(8, 40)
        Me._Optjr_0.Name = "_Optjr_0"
        Me._Optjr_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjr_0.Size = New System.Drawing.Size(81, 17)
        Me._Optjr_0.TabIndex = 29
        Me._Optjr_0.TabStop = True
        Me._Optjr_0.Tag = 0
        Me._Optjr_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Optjr_0, "名称を使用します")
        Me._Optjr_0.UseVisualStyleBackColor = False
        '
        '_Optjr_6
        '
        Me._Optjr_6.BackColor = System.Drawing.SystemColors.Control
        Me._Optjr_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjr_6.Enabled = False
        Me._Optjr_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjr_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjr_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjr_6.Location = New System.Drawing.Point(8, 88)
        Me._Optjr_6.Name = "_Optjr_6"
        Me._Optjr_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjr_6.Size = New System.Drawing.Size(80, 17)
        Me._Optjr_6.TabIndex = 28
        Me._Optjr_6.TabStop = True
        Me._Optjr_6.Tag = 6
        Me._Optjr_6.Text = "先頭２文字"
        Me.ToolTip1.SetToolTip(Me._Optjr_6, "名称の先頭２文字を使用します")
        Me._Optjr_6.UseVisualStyleBackColor = False
        '
        '_Optjr_3
        '
        Me._Optjr_3.BackColor = System.Drawing.SystemColors.Control
        Me._Optjr_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjr_3.Enabled = False
        Me._Optjr_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjr_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjr_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjr_3.Location = New System.Drawing.Point(8, 104)
        Me._Optjr_3.Name = "_Optjr_3"
        Me._Optjr_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjr_3.Size = New System.Drawing.Size(80, 17)
        Me._Optjr_3.TabIndex = 27
        Me._Optjr_3.TabStop = True
        Me._Optjr_3.Tag = 3
        Me._Optjr_3.Text = "末尾２文字"
        Me.ToolTip1.SetToolTip(Me._Optjr_3, "名称の末尾２文字を使用します")
        Me._Optjr_3.UseVisualStyleBackColor = False
        '
        '_chkJ_2
        '
        Me._chkJ_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkJ_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkJ_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkJ_2.Location = New System.Drawing.Point(30, 16)
        Me._chkJ_2.Name = "_chkJ_2"
        Me._chkJ_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkJ_2.Size = New System.Drawing.Size(63, 15)
        Me._chkJ_2.TabIndex = 24
        Me._chkJ_2.Tag = 2
        Me._chkJ_2.Text = "科目名"
        Me.ToolTip1.SetToolTip(Me._chkJ_2, "チェックすると科目名を使用します")
        Me._chkJ_2.UseVisualStyleBackColor = False
        '
        '_Optjl_2
        '
        Me._Optjl_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optjl_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjl_2.Enabled = False
        Me._Optjl_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjl_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjl_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjl_2.Location = New System.Drawing.Point(8, 72)
        Me._Optjl_2.Name = "_Optjl_2"
        Me._Optjl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjl_2.Size = New System.Drawing.Size(85, 17)
        Me._Optjl_2.TabIndex = 23
        Me._Optjl_2.TabStop = True
        Me._Optjl_2.Tag = 2
        Me._Optjl_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Optjl_2, "略称２を使用します")
        Me._Optjl_2.UseVisualStyleBackColor = False
        '
        '_Optjl_1
        '
        Me._Optjl_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optjl_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjl_1.Enabled = False
        Me._Optjl_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjl_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjl_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjl_1.Location = New System.Drawing.Point(8, 56)
        Me._Optjl_1.Name = "_Optjl_1"
        Me._Optjl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjl_1.Size = New System.Drawing.Size(87, 17)
        Me._Optjl_1.TabIndex = 22
        Me._Optjl_1.TabStop = True
        Me._Optjl_1.Tag = 1
        Me._Optjl_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Optjl_1, "略称１を使用します")
        Me._Optjl_1.UseVisualStyleBackColor = False
        '
        '_Optjl_0
        '
        Me._Optjl_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optjl_0.Checked = True
        Me._Optjl_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjl_0.Enabled = False
        Me._Optjl_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjl_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjl_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjl_0.Location = New System.Drawing.Point(8, 40)
        Me._Optjl_0.Name = "_Optjl_0"
        Me._Optjl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjl_0.Size = New System.Drawing.Size(81, 17)
        Me._Optjl_0.TabIndex = 21
        Me._Optjl_0.TabStop = True
        Me._Optjl_0.Tag = 0
        Me._Optjl_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Optjl_0, "名称を使用します")
        Me._Optjl_0.UseVisualStyleBackColor = False
        '
        '_Optjl_6
        '
        Me._Optjl_6.BackColor = System.Drawing.SystemColors.Control
        Me._Optjl_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjl_6.Enabled = False
        Me._Optjl_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjl_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjl_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjl_6.Location = New System.Drawing.Point(8, 88)
        Me._Optjl_6.Name = "_Optjl_6"
        Me._Optjl_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjl_6.Size = New System.Drawing.Size(80, 17)
        Me._Optjl_6.TabIndex = 20
        Me._Optjl_6.TabStop = True
        Me._Optjl_6.Tag = 6
        Me._Optjl_6.Text = "先頭２文字"
        Me.ToolTip1.SetToolTip(Me._Optjl_6, "名称の先頭２文字を使用します")
        Me._Optjl_6.UseVisualStyleBackColor = False
        '
        '_Optjl_7
        '
        Me._Optjl_7.BackColor = System.Drawing.SystemColors.Control
        Me._Optjl_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjl_7.Enabled = False
        Me._Optjl_7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjl_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjl_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjl_7.Location = New System.Drawing.Point(8, 104)
        Me._Optjl_7.Name = "_Optjl_7"
        Me._Optjl_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjl_7.Size = New System.Drawing.Size(80, 17)
        Me._Optjl_7.TabIndex = 19
        Me._Optjl_7.TabStop = True
        Me._Optjl_7.Tag = 7
        Me._Optjl_7.Text = "先頭１文字"
        Me.ToolTip1.SetToolTip(Me._Optjl_7, "名称の先頭１文字を使用します")
        Me._Optjl_7.UseVisualStyleBackColor = False
        '
        '_chkJ_3
        '
        Me._chkJ_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkJ_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkJ_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkJ_3.Location = New System.Drawing.Point(30, 16)
        Me._chkJ_3.Name = "_chkJ_3"
        Me._chkJ_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkJ_3.Size = New System.Drawing.Size(63, 15)
        Me._chkJ_3.TabIndex = 16
        Me._chkJ_3.Tag = 3
        Me._chkJ_3.Text = "先生名"
        Me.ToolTip1.SetToolTip(Me._chkJ_3, "チェックすると先生名を使用します")
        Me._chkJ_3.UseVisualStyleBackColor = False
        '
        '_Optjt_2
        '
        Me._Optjt_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optjt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjt_2.Enabled = False
        Me._Optjt_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjt_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjt_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjt_2.Location = New System.Drawing.Point(8, 72)
        Me._Optjt_2.Name = "_Optjt_2"
        Me._Optjt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjt_2.Size = New System.Drawing.Size(85, 17)
        Me._Optjt_2.TabIndex = 15
        Me._Optjt_2.TabStop = True
        Me._Optjt_2.Tag = 2
        Me._Optjt_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Optjt_2, "略称２を使用します")
        Me._Optjt_2.UseVisualStyleBackColor = False
        '
        '_Optjt_1
        '
        Me._Optjt_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optjt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjt_1.Enabled = False
        Me._Optjt_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjt_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjt_1.Location = New System.Drawing.Point(8, 56)
        Me._Optjt_1.Name = "_Optjt_1"
        Me._Optjt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjt_1.Size = New System.Drawing.Size(85, 17)
        Me._Optjt_1.TabIndex = 14
        Me._Optjt_1.TabStop = True
        Me._Optjt_1.Tag = 1
        Me._Optjt_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Optjt_1, "略称１を使用します")
        Me._Optjt_1.UseVisualStyleBackColor = False
        '
        '_Optjt_0
        '
        Me._Optjt_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optjt_0.Checked = True
        Me._Optjt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjt_0.Enabled = False
        Me._Optjt_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjt_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjt_0.Location = New System.Drawing.Point(8, 40)
        Me._Optjt_0.Name = "_Optjt_0"
        Me._Optjt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjt_0.Size = New System.Drawing.Size(81, 17)
        Me._Optjt_0.TabIndex = 13
        Me._Optjt_0.TabStop = True
        Me._Optjt_0.Tag = 0
        Me._Optjt_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Optjt_0, "名称を使用します")
        Me._Optjt_0.UseVisualStyleBackColor = False
        '
        '_Optjt_6
        '
        Me._Optjt_6.BackColor = System.Drawing.SystemColors.Control
        Me._Optjt_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjt_6.Enabled = False
        Me._Optjt_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjt_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjt_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjt_6.Location = New System.Drawing.Point(8, 88)
        Me._Optjt_6.Name = "_Optjt_6"
        Me._Optjt_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjt_6.Size = New System.Drawing.Size(80, 17)
        Me._Optjt_6.TabIndex = 12
        Me._Optjt_6.TabStop = True
        Me._Optjt_6.Tag = 6
        Me._Optjt_6.Text = "先頭２文字"
        Me.ToolTip1.SetToolTip(Me._Optjt_6, "名称の先頭２文字を使用します")
        Me._Optjt_6.UseVisualStyleBackColor = False
        '
        '_Optjt_7
        '
        Me._Optjt_7.BackColor = System.Drawing.SystemColors.Control
        Me._Optjt_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optjt_7.Enabled = False
        Me._Optjt_7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optjt_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optjt_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optjt_7.Location = New System.Drawing.Point(8, 104)
        Me._Optjt_7.Name = "_Optjt_7"
        Me._Optjt_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optjt_7.Size = New System.Drawing.Size(80, 17)
        Me._Optjt_7.TabIndex = 11
        Me._Optjt_7.TabStop = True
        Me._Optjt_7.Tag = 7
        Me._Optjt_7.Text = "先頭１文字"
        Me.ToolTip1.SetToolTip(Me._Optjt_7, "名称の先頭１文字を使用します")
        Me._Optjt_7.UseVisualStyleBackColor = False
        '
        '_chkS_5
        '
        Me._chkS_5.BackColor = System.Drawing.SystemColors.Control
        Me._chkS_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkS_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkS_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkS_5.Location = New System.Drawing.Point(30, 16)
        Me._chkS_5.Name = "_chkS_5"
        Me._chkS_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkS_5.Size = New System.Drawing.Size(80, 14)
        Me._chkS_5.TabIndex = 89
        Me._chkS_5.Tag = 5
        Me._chkS_5.Text = "文字を入力"
        Me.ToolTip1.SetToolTip(Me._chkS_5, "チェックすると入力された文字列を使用します")
        Me._chkS_5.UseVisualStyleBackColor = False
        '
        '_Optss_4
        '
        Me._Optss_4.BackColor = System.Drawing.SystemColors.Control
        Me._Optss_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optss_4.Enabled = False
        Me._Optss_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optss_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optss_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optss_4.Location = New System.Drawing.Point(6, 103)
        Me._Optss_4.Name = "_Optss_4"
        Me._Optss_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optss_4.Size = New System.Drawing.Size(101, 17)
        Me._Optss_4.TabIndex = 125
        Me._Optss_4.TabStop = True
        Me._Optss_4.Tag = 4
        Me._Optss_4.Text = "末尾　　　文字ｶｯﾄ"
        Me.ToolTip1.SetToolTip(Me._Optss_4, "名称の先頭２文字を使用します")
        Me._Optss_4.UseVisualStyleBackColor = False
        '
        '_Optss_0
        '
        Me._Optss_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optss_0.Checked = True
        Me._Optss_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optss_0.Enabled = False
        Me._Optss_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optss_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optss_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optss_0.Location = New System.Drawing.Point(6, 44)
        Me._Optss_0.Name = "_Optss_0"
        Me._Optss_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optss_0.Size = New System.Drawing.Size(94, 17)
        Me._Optss_0.TabIndex = 121
        Me._Optss_0.TabStop = True
        Me._Optss_0.Tag = 0
        Me._Optss_0.Text = "先頭　　　文字"
        Me.ToolTip1.SetToolTip(Me._Optss_0, "名称を使用します")
        Me._Optss_0.UseVisualStyleBackColor = False
        '
        '_Optss_3
        '
        Me._Optss_3.BackColor = System.Drawing.SystemColors.Control
        Me._Optss_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optss_3.Enabled = False
        Me._Optss_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optss_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optss_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optss_3.Location = New System.Drawing.Point(6, 60)
        Me._Optss_3.Name = "_Optss_3"
        Me._Optss_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optss_3.Size = New System.Drawing.Size(101, 17)
        Me._Optss_3.TabIndex = 118
        Me._Optss_3.TabStop = True
        Me._Optss_3.Tag = 3
        Me._Optss_3.Text = "末尾　　　文字ｶｯﾄ"
        Me.ToolTip1.SetToolTip(Me._Optss_3, "名称の先頭２文字を使用します")
        Me._Optss_3.UseVisualStyleBackColor = False
        '
        '_chkS_4
        '
        Me._chkS_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkS_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkS_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkS_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkS_4.Location = New System.Drawing.Point(30, 16)
        Me._chkS_4.Name = "_chkS_4"
        Me._chkS_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkS_4.Size = New System.Drawing.Size(79, 14)
        Me._chkS_4.TabIndex = 79
        Me._chkS_4.Tag = 4
        Me._chkS_4.Text = "選択授業名"
        Me.ToolTip1.SetToolTip(Me._chkS_4, "チェックすると選択授業名を使用します")
        Me._chkS_4.UseVisualStyleBackColor = False
        '
        '_Optss_1
        '
        Me._Optss_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optss_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optss_1.Enabled = False
        Me._Optss_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optss_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optss_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optss_1.Location = New System.Drawing.Point(6, 88)
        Me._Optss_1.Name = "_Optss_1"
        Me._Optss_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optss_1.Size = New System.Drawing.Size(94, 17)
        Me._Optss_1.TabIndex = 124
        Me._Optss_1.TabStop = True
        Me._Optss_1.Tag = 1
        Me._Optss_1.Text = "先頭　　　文字"
        Me.ToolTip1.SetToolTip(Me._Optss_1, "名称を使用します")
        Me._Optss_1.UseVisualStyleBackColor = False
        '
        '_Optss_2
        '
        Me._Optss_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optss_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optss_2.Enabled = False
        Me._Optss_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optss_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optss_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optss_2.Location = New System.Drawing.Point(6, 133)
        Me._Optss_2.Name = "_Optss_2"
        Me._Optss_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optss_2.Size = New System.Drawing.Size(94, 17)
        Me._Optss_2.TabIndex = 130
        Me._Optss_2.TabStop = True
        Me._Optss_2.Tag = 2
        Me._Optss_2.Text = "先頭　　　文字"
        Me.ToolTip1.SetToolTip(Me._Optss_2, "名称を使用します")
        Me._Optss_2.UseVisualStyleBackColor = False
        '
        '_Optss_5
        '
        Me._Optss_5.BackColor = System.Drawing.SystemColors.Control
        Me._Optss_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optss_5.Enabled = False
        Me._Optss_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optss_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optss_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optss_5.Location = New System.Drawing.Point(6, 149)
        Me._Optss_5.Name = "_Optss_5"
        Me._Optss_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optss_5.Size = New System.Drawing.Size(101, 17)
        Me._Optss_5.TabIndex = 129
        Me._Optss_5.TabStop = True
        Me._Optss_5.Tag = 5
        Me._Optss_5.Text = "末尾　　　文字ｶｯﾄ"
        Me.ToolTip1.SetToolTip(Me._Optss_5, "名称の先頭２文字を使用します")
        Me._Optss_5.UseVisualStyleBackColor = False
        '
        '_Optst_13
        '
        Me._Optst_13.BackColor = System.Drawing.SystemColors.Control
        Me._Optst_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optst_13.Enabled = False
        Me._Optst_13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optst_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optst_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optst_13.Location = New System.Drawing.Point(6, 140)
        Me._Optst_13.Name = "_Optst_13"
        Me._Optst_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optst_13.Size = New System.Drawing.Size(86, 21)
        Me._Optst_13.TabIndex = 84
        Me._Optst_13.TabStop = True
        Me._Optst_13.Tag = 13
        Me._Optst_13.Text = "全明細の略称２を編集"
        Me.ToolTip1.SetToolTip(Me._Optst_13, "全明細の名称の先頭から２文字を繋げて編集します")
        Me._Optst_13.UseVisualStyleBackColor = False
        '
        '_Optst_12
        '
        Me._Optst_12.BackColor = System.Drawing.SystemColors.Control
        Me._Optst_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optst_12.Enabled = False
        Me._Optst_12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optst_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optst_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optst_12.Location = New System.Drawing.Point(6, 118)
        Me._Optst_12.Name = "_Optst_12"
        Me._Optst_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optst_12.Size = New System.Drawing.Size(86, 21)
        Me._Optst_12.TabIndex = 76
        Me._Optst_12.TabStop = True
        Me._Optst_12.Tag = 12
        Me._Optst_12.Text = "全明細の先頭２文字を編集"
        Me.ToolTip1.SetToolTip(Me._Optst_12, "全明細の名称の先頭から２文字を繋げて編集します")
        Me._Optst_12.UseVisualStyleBackColor = False
        '
        '_chkS_3
        '
        Me._chkS_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkS_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkS_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkS_3.Location = New System.Drawing.Point(30, 16)
        Me._chkS_3.Name = "_chkS_3"
        Me._chkS_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkS_3.Size = New System.Drawing.Size(63, 15)
        Me._chkS_3.TabIndex = 75
        Me._chkS_3.Tag = 3
        Me._chkS_3.Text = "先生名"
        Me.ToolTip1.SetToolTip(Me._chkS_3, "チェックすると先生名を使用します")
        Me._chkS_3.UseVisualStyleBackColor = False
        '
        '_Optst_2
        '
        Me._Optst_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optst_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optst_2.Enabled = False
        Me._Optst_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optst_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optst_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optst_2.Location = New System.Drawing.Point(6, 68)
        Me._Optst_2.Name = "_Optst_2"
        Me._Optst_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optst_2.Size = New System.Drawing.Size(86, 17)
        Me._Optst_2.TabIndex = 74
        Me._Optst_2.TabStop = True
        Me._Optst_2.Tag = 2
        Me._Optst_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Optst_2, "略称２を使用します")
        Me._Optst_2.UseVisualStyleBackColor = False
        '
        '_Optst_1
        '
        Me._Optst_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optst_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optst_1.Enabled = False
        Me._Optst_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optst_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optst_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optst_1.Location = New System.Drawing.Point(6, 52)
        Me._Optst_1.Name = "_Optst_1"
        Me._Optst_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optst_1.Size = New System.Drawing.Size(88, 17)
        Me._Optst_1.TabIndex = 73
        Me._Optst_1.TabStop = True
        Me._Optst_1.Tag = 1
        Me._Optst_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Optst_1, "略称１を使用します")
        Me._Optst_1.UseVisualStyleBackColor = False
        '
        '_Optst_0
        '
        Me._Optst_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optst_0.Checked = True
        Me._Optst_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optst_0.Enabled = False
        Me._Optst_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optst_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optst_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optst_0.Location = New System.Drawing.Point(6, 36)
        Me._Optst_0.Name = "_Optst_0"
        Me._Optst_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optst_0.Size = New System.Drawing.Size(81, 17)
        Me._Optst_0.TabIndex = 72
        Me._Optst_0.TabStop = True
        Me._Optst_0.Tag = 0
        Me._Optst_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Optst_0, "名称を使用します")
        Me._Optst_0.UseVisualStyleBackColor = False
        '
        '_Optst_6
        '
        Me._Optst_6.BackColor = System.Drawing.SystemColors.Control
        Me._Optst_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optst_6.Enabled = False
        Me._Optst_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optst_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optst_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optst_6.Location = New System.Drawing.Point(6, 84)
        Me._Optst_6.Name = "_Optst_6"
        Me._Optst_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optst_6.Size = New System.Drawing.Size(80, 17)
        Me._Optst_6.TabIndex = 71
        Me._Optst_6.TabStop = True
        Me._Optst_6.Tag = 6
        Me._Optst_6.Text = "先頭２文字"
        Me.ToolTip1.SetToolTip(Me._Optst_6, "名称の先頭２文字を使用します")
        Me._Optst_6.UseVisualStyleBackColor = False
        '
        '_Optst_7
        '
        Me._Optst_7.BackColor = System.Drawing.SystemColors.Control
        Me._Optst_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optst_7.Enabled = False
        Me._Optst_7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optst_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optst_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optst_7.Location = New System.Drawing.Point(6, 100)
        Me._Optst_7.Name = "_Optst_7"
        Me._Optst_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optst_7.Size = New System.Drawing.Size(80, 16)
        Me._Optst_7.TabIndex = 70
        Me._Optst_7.TabStop = True
        Me._Optst_7.Tag = 7
        Me._Optst_7.Text = "先頭１文字"
        Me.ToolTip1.SetToolTip(Me._Optst_7, "名称の先頭１文字を使用します")
        Me._Optst_7.UseVisualStyleBackColor = False
        '
        '_Optsl_13
        '
        Me._Optsl_13.BackColor = System.Drawing.SystemColors.Control
        Me._Optsl_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsl_13.Enabled = False
        Me._Optsl_13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsl_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsl_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsl_13.Location = New System.Drawing.Point(6, 140)
        Me._Optsl_13.Name = "_Optsl_13"
        Me._Optsl_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsl_13.Size = New System.Drawing.Size(86, 21)
        Me._Optsl_13.TabIndex = 83
        Me._Optsl_13.TabStop = True
        Me._Optsl_13.Tag = 13
        Me._Optsl_13.Text = "全明細の略称２を編集"
        Me.ToolTip1.SetToolTip(Me._Optsl_13, "全明細の名称の先頭から２文字を繋げて編集します")
        Me._Optsl_13.UseVisualStyleBackColor = False
        '
        '_Optsl_7
        '
        Me._Optsl_7.BackColor = System.Drawing.SystemColors.Control
        Me._Optsl_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsl_7.Enabled = False
        Me._Optsl_7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsl_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsl_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsl_7.Location = New System.Drawing.Point(6, 100)
        Me._Optsl_7.Name = "_Optsl_7"
        Me._Optsl_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsl_7.Size = New System.Drawing.Size(80, 16)
        Me._Optsl_7.TabIndex = 67
        Me._Optsl_7.TabStop = True
        Me._Optsl_7.Tag = 7
        Me._Optsl_7.Text = "先頭１文字"
        Me.ToolTip1.SetToolTip(Me._Optsl_7, "名称の先頭１文字を使用します")
        Me._Optsl_7.UseVisualStyleBackColor = False
        '
        '_Optsl_6
        '
        Me._Optsl_6.BackColor = System.Drawing.SystemColors.Control
        Me._Optsl_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsl_6.Enabled = False
        Me._Optsl_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsl_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsl_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsl_6.Location = New System.Drawing.Point(6, 84)
        Me._Optsl_6.Name = "_Optsl_6"
        Me._Optsl_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsl_6.Size = New System.Drawing.Size(80, 17)
        Me._Optsl_6.TabIndex = 66
        Me._Optsl_6.TabStop = True
        Me._Optsl_6.Tag = 6
        Me._Optsl_6.Text = "先頭２文字"
        Me.ToolTip1.SetToolTip(Me._Optsl_6, "名称の先頭２文字を使用します")
        Me._Optsl_6.UseVisualStyleBackColor = False
        '
        '_Optsl_0
        '
        Me._Optsl_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optsl_0.Checked = True
        Me._Optsl_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsl_0.Enabled = False
        Me._Optsl_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsl_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsl_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsl_0.Location = New System.Drawing.Point(6, 36)
        Me._Optsl_0.Name = "_Optsl_0"
        Me._Optsl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsl_0.Size = New System.Drawing.Size(81, 17)
        Me._Optsl_0.TabIndex = 65
        Me._Optsl_0.TabStop = True
        Me._Optsl_0.Tag = 0
        Me._Optsl_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Optsl_0, "名称を使用します")
        Me._Optsl_0.UseVisualStyleBackColor = False
        '
        '_Optsl_1
        '
        Me._Optsl_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optsl_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsl_1.Enabled = False
        Me._Optsl_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsl_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsl_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsl_1.Location = New System.Drawing.Point(6, 52)
        Me._Optsl_1.Name = "_Optsl_1"
        Me._Optsl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsl_1.Size = New System.Drawing.Size(80, 17)
        Me._Optsl_1.TabIndex = 64
        Me._Optsl_1.TabStop = True
        Me._Optsl_1.Tag = 1
        Me._Optsl_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Optsl_1, "略称１を使用します")
        Me._Optsl_1.UseVisualStyleBackColor = False
        '
        '_Optsl_2
        '
        Me._Optsl_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optsl_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsl_2.Enabled = False
        Me._Optsl_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsl_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsl_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsl_2.Location = New System.Drawing.Point(6, 68)
        Me._Optsl_2.Name = "_Optsl_2"
        Me._Optsl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsl_2.Size = New System.Drawing.Size(80, 17)
        Me._Optsl_2.TabIndex = 63
        Me._Optsl_2.TabStop = True
        Me._Optsl_2.Tag = 2
        Me._Optsl_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Optsl_2, "略称２を使用します")
        Me._Optsl_2.UseVisualStyleBackColor = False
        '
        '_chkS_2
        '
        Me._chkS_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkS_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkS_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkS_2.Location = New System.Drawing.Point(30, 16)
        Me._chkS_2.Name = "_chkS_2"
        Me._chkS_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkS_2.Size = New System.Drawing.Size(63, 15)
        Me._chkS_2.TabIndex = 62
        Me._chkS_2.Tag = 2
        Me._chkS_2.Text = "科目名"
        Me.ToolTip1.SetToolTip(Me._chkS_2, "チェックすると科目名を使用します")
        Me._chkS_2.UseVisualStyleBackColor = False
        '
        '_Optsl_12
        '
        Me._Optsl_12.BackColor = System.Drawing.SystemColors.Control
        Me._Optsl_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsl_12.Enabled = False
        Me._Optsl_12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsl_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsl_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsl_12.Location = New System.Drawing.Point(6, 118)
        Me._Optsl_12.Name = "_Optsl_12"
        Me._Optsl_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsl_12.Size = New System.Drawing.Size(86, 21)
        Me._Optsl_12.TabIndex = 61
        Me._Optsl_12.TabStop = True
        Me._Optsl_12.Tag = 12
        Me._Optsl_12.Text = "全明細の先頭２文字を編集"
        Me.ToolTip1.SetToolTip(Me._Optsl_12, "全明細の名称の先頭から２文字を繋げて編集します")
        Me._Optsl_12.UseVisualStyleBackColor = False
        '
        '_Optsr_13
        '
        Me._Optsr_13.BackColor = System.Drawing.SystemColors.Control
        Me._Optsr_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsr_13.Enabled = False
        Me._Optsr_13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsr_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsr_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsr_13.Location = New System.Drawing.Point(6, 140)
        Me._Optsr_13.Name = "_Optsr_13"
        Me._Optsr_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsr_13.Size = New System.Drawing.Size(85, 21)
        Me._Optsr_13.TabIndex = 82
        Me._Optsr_13.TabStop = True
        Me._Optsr_13.Tag = 13
        Me._Optsr_13.Text = "全明細の略称２を編集"
        Me.ToolTip1.SetToolTip(Me._Optsr_13, "全明細の名称の先頭から２文字を繋げて編集します")
        Me._Optsr_13.UseVisualStyleBackColor = False
        '
        '_Optsr_12
        '
        Me._Optsr_12.BackColor = System.Drawing.SystemColors.Control
        Me._Optsr_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsr_12.Enabled = False
        Me._Optsr_12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsr_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsr_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsr_12.Location = New System.Drawing.Point(6, 118)
        Me._Optsr_12.Name = "_Optsr_12"
        Me._Optsr_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsr_12.Size = New System.Drawing.Size(87, 21)
        Me._Optsr_12.TabIndex = 52
        Me._Optsr_12.TabStop = True
        Me._Optsr_12.Tag = 12
        Me._Optsr_12.Text = "全明細から各２文字を編集"
        Me.ToolTip1.SetToolTip(Me._Optsr_12, "全明細の名称の先頭から２文字を繋げて編集します")
        Me._Optsr_12.UseVisualStyleBackColor = False
        '
        '_chkS_1
        '
        Me._chkS_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkS_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkS_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkS_1.Location = New System.Drawing.Point(30, 16)
        Me._chkS_1.Name = "_chkS_1"
        Me._chkS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkS_1.Size = New System.Drawing.Size(63, 15)
        Me._chkS_1.TabIndex = 58
        Me._chkS_1.Tag = 1
        Me._chkS_1.Text = "教室名"
        Me.ToolTip1.SetToolTip(Me._chkS_1, "チェックすると教室名を使用します")
        Me._chkS_1.UseVisualStyleBackColor = False
        '
        '_Optsr_2
        '
        Me._Optsr_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optsr_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsr_2.Enabled = False
        Me._Optsr_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsr_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsr_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsr_2.Location = New System.Drawing.Point(6, 68)
        Me._Optsr_2.Name = "_Optsr_2"
        Me._Optsr_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsr_2.Size = New System.Drawing.Size(80, 17)
        Me._Optsr_2.TabIndex = 57
        Me._Optsr_2.TabStop = True
        Me._Optsr_2.Tag = 2
        Me._Optsr_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Optsr_2, "略称２を使用します")
        Me._Optsr_2.UseVisualStyleBackColor = False
        '
        '_Optsr_1
        '
        Me._Optsr_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optsr_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsr_1.Enabled = False
        Me._Optsr_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsr_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsr_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsr_1.Location = New System.Drawing.Point(6, 52)
        Me._Optsr_1.Name = "_Optsr_1"
        Me._Optsr_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsr_1.Size = New System.Drawing.Size(80, 17)
        Me._Optsr_1.TabIndex = 56
        Me._Optsr_1.TabStop = True
        Me._Optsr_1.Tag = 1
        Me._Optsr_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Optsr_1, "略称１を使用します")
        Me._Optsr_1.UseVisualStyleBackColor = False
        '
        '_Optsr_0
        '
        Me._Optsr_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optsr_0.Checked = True
        Me._Optsr_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsr_0.Enabled = False
        Me._Optsr_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsr_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsr_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsr_0.Location = New System.Drawing.Point(6, 36)
        Me._Optsr_0.Name = "_Optsr_0"
        Me._Optsr_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsr_0.Size = New System.Drawing.Size(81, 17)
        Me._Optsr_0.TabIndex = 55
        Me._Optsr_0.TabStop = True
        Me._Optsr_0.Tag = 0
        Me._Optsr_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Optsr_0, "名称を使用します")
        Me._Optsr_0.UseVisualStyleBackColor = False
        '
        '_Optsr_6
        '
        Me._Optsr_6.BackColor = System.Drawing.SystemColors.Control
        Me._Optsr_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsr_6.Enabled = False
        Me._Optsr_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsr_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsr_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsr_6.Location = New System.Drawing.Point(6, 84)
        Me._Optsr_6.Name = "_Optsr_6"
        Me._Optsr_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsr_6.Size = New System.Drawing.Size(80, 17)
        Me._Optsr_6.TabIndex = 54
        Me._Optsr_6.TabStop = True
        Me._Optsr_6.Tag = 6
        Me._Optsr_6.Text = "先頭２文字"
        Me.ToolTip1.SetToolTip(Me._Optsr_6, "名称の先頭２文字を使用します")
        Me._Optsr_6.UseVisualStyleBackColor = False
        '
        '_Optsr_3
        '
        Me._Optsr_3.BackColor = System.Drawing.SystemColors.Control
        Me._Optsr_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsr_3.Enabled = False
        Me._Optsr_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsr_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsr_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsr_3.Location = New System.Drawing.Point(6, 100)
        Me._Optsr_3.Name = "_Optsr_3"
        Me._Optsr_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsr_3.Size = New System.Drawing.Size(80, 16)
        Me._Optsr_3.TabIndex = 53
        Me._Optsr_3.TabStop = True
        Me._Optsr_3.Tag = 3
        Me._Optsr_3.Text = "末尾２文字"
        Me.ToolTip1.SetToolTip(Me._Optsr_3, "名称の末尾２文字を使用します")
        Me._Optsr_3.UseVisualStyleBackColor = False
        '
        '_Optsc_13
        '
        Me._Optsc_13.BackColor = System.Drawing.SystemColors.Control
        Me._Optsc_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsc_13.Enabled = False
        Me._Optsc_13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsc_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsc_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsc_13.Location = New System.Drawing.Point(5, 140)
        Me._Optsc_13.Name = "_Optsc_13"
        Me._Optsc_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsc_13.Size = New System.Drawing.Size(90, 21)
        Me._Optsc_13.TabIndex = 81
        Me._Optsc_13.TabStop = True
        Me._Optsc_13.Tag = 13
        Me._Optsc_13.Text = "全明細の略称２を編集"
        Me.ToolTip1.SetToolTip(Me._Optsc_13, "全明細の名称の先頭から１－１２３などと編集します")
        Me._Optsc_13.UseVisualStyleBackColor = False
        '
        '_Optsc_11
        '
        Me._Optsc_11.BackColor = System.Drawing.SystemColors.Control
        Me._Optsc_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsc_11.Enabled = False
        Me._Optsc_11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsc_11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsc_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsc_11.Location = New System.Drawing.Point(5, 118)
        Me._Optsc_11.Margin = New System.Windows.Forms.Padding(0)
        Me._Optsc_11.Name = "_Optsc_11"
        Me._Optsc_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsc_11.Size = New System.Drawing.Size(90, 21)
        Me._Optsc_11.TabIndex = 50
        Me._Optsc_11.TabStop = True
        Me._Optsc_11.Tag = 11
        Me._Optsc_11.Text = "全明細行を1-123" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "と編集"
        Me.ToolTip1.SetToolTip(Me._Optsc_11, "全明細の名称の先頭から1-123などと編集します")
        Me._Optsc_11.UseVisualStyleBackColor = False
        '
        '_Optsc_4
        '
        Me._Optsc_4.BackColor = System.Drawing.SystemColors.Control
        Me._Optsc_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsc_4.Enabled = False
        Me._Optsc_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsc_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsc_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsc_4.Location = New System.Drawing.Point(5, 100)
        Me._Optsc_4.Name = "_Optsc_4"
        Me._Optsc_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsc_4.Size = New System.Drawing.Size(80, 16)
        Me._Optsc_4.TabIndex = 48
        Me._Optsc_4.TabStop = True
        Me._Optsc_4.Tag = 4
        Me._Optsc_4.Text = "末尾１文字"
        Me.ToolTip1.SetToolTip(Me._Optsc_4, "名称の末尾１文字を使用します")
        Me._Optsc_4.UseVisualStyleBackColor = False
        '
        '_Optsc_3
        '
        Me._Optsc_3.BackColor = System.Drawing.SystemColors.Control
        Me._Optsc_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsc_3.Enabled = False
        Me._Optsc_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsc_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsc_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsc_3.Location = New System.Drawing.Point(5, 84)
        Me._Optsc_3.Name = "_Optsc_3"
        Me._Optsc_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsc_3.Size = New System.Drawing.Size(86, 17)
        Me._Optsc_3.TabIndex = 47
        Me._Optsc_3.TabStop = True
        Me._Optsc_3.Tag = 3
        Me._Optsc_3.Text = "末尾２文字"
        Me.ToolTip1.SetToolTip(Me._Optsc_3, "名称の末尾２文字を使用します")
        Me._Optsc_3.UseVisualStyleBackColor = False
        '
        '_Optsc_0
        '
        Me._Optsc_0.BackColor = System.Drawing.SystemColors.Control
        Me._Optsc_0.Checked = True
        Me._Optsc_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsc_0.Enabled = False
        Me._Optsc_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsc_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsc_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsc_0.Location = New System.Drawing.Point(5, 36)
        Me._Optsc_0.Name = "_Optsc_0"
        Me._Optsc_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsc_0.Size = New System.Drawing.Size(81, 17)
        Me._Optsc_0.TabIndex = 46
        Me._Optsc_0.TabStop = True
        Me._Optsc_0.Tag = 0
        Me._Optsc_0.Text = "名称を使用"
        Me.ToolTip1.SetToolTip(Me._Optsc_0, "名称を使用します")
        Me._Optsc_0.UseVisualStyleBackColor = False
        '
        '_Optsc_1
        '
        Me._Optsc_1.BackColor = System.Drawing.SystemColors.Control
        Me._Optsc_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsc_1.Enabled = False
        Me._Optsc_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsc_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsc_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsc_1.Location = New System.Drawing.Point(5, 52)
        Me._Optsc_1.Name = "_Optsc_1"
        Me._Optsc_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsc_1.Size = New System.Drawing.Size(86, 17)
        Me._Optsc_1.TabIndex = 45
        Me._Optsc_1.TabStop = True
        Me._Optsc_1.Tag = 1
        Me._Optsc_1.Text = "略称１を使用"
        Me.ToolTip1.SetToolTip(Me._Optsc_1, "略称１を使用します")
        Me._Optsc_1.UseVisualStyleBackColor = False
        '
        '_Optsc_2
        '
        Me._Optsc_2.BackColor = System.Drawing.SystemColors.Control
        Me._Optsc_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Optsc_2.Enabled = False
        Me._Optsc_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Optsc_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Optsc_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Optsc_2.Location = New System.Drawing.Point(5, 68)
        Me._Optsc_2.Name = "_Optsc_2"
        Me._Optsc_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Optsc_2.Size = New System.Drawing.Size(86, 17)
        Me._Optsc_2.TabIndex = 44
        Me._Optsc_2.TabStop = True
        Me._Optsc_2.Tag = 2
        Me._Optsc_2.Text = "略称２を使用"
        Me.ToolTip1.SetToolTip(Me._Optsc_2, "略称２を使用します")
        Me._Optsc_2.UseVisualStyleBackColor = False
        '
        '_chkS_0
        '
        Me._chkS_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkS_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkS_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkS_0.Location = New System.Drawing.Point(30, 16)
        Me._chkS_0.Name = "_chkS_0"
        Me._chkS_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkS_0.Size = New System.Drawing.Size(63, 15)
        Me._chkS_0.TabIndex = 43
        Me._chkS_0.Tag = 0
        Me._chkS_0.Text = "クラス名"
        Me.ToolTip1.SetToolTip(Me._chkS_0, "チェックするとクラス名を使用します")
        Me._chkS_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn3_0
        '
        Me._comSenPrn3_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_0.Location = New System.Drawing.Point(4, 4)
        Me._comSenPrn3_0.Name = "_comSenPrn3_0"
        Me._comSenPrn3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_0.Size = New System.Drawing.Size(65, 22)
        Me._comSenPrn3_0.TabIndex = 1
        Me._comSenPrn3_0.Tag = 0
        Me._comSenPrn3_0.Text = "設 定"
        Me.ToolTip1.SetToolTip(Me._comSenPrn3_0, "授業ＩＤを設定します")
        Me._comSenPrn3_0.UseVisualStyleBackColor = False
        '
        '_comSenPrn3_1
        '
        Me._comSenPrn3_1.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn3_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._comSenPrn3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn3_1.Location = New System.Drawing.Point(72, 4)
        Me._comSenPrn3_1.Name = "_comSenPrn3_1"
        Me._comSenPrn3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn3_1.Size = New System.Drawing.Size(65, 22)
        Me._comSenPrn3_1.TabIndex = 0
        Me._comSenPrn3_1.Tag = 1
        Me._comSenPrn3_1.Text = "ｷｬﾝｾﾙ"
        Me.ToolTip1.SetToolTip(Me._comSenPrn3_1, "取りやめます")
        Me._comSenPrn3_1.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.lblJIGPrV)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(438, 0)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(217, 36)
        Me.Frame6.TabIndex = 116
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "授業ＩＤのプレビュー"
        '
        'lblJIGPrV
        '
        Me.lblJIGPrV.BackColor = System.Drawing.SystemColors.Control
        Me.lblJIGPrV.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblJIGPrV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblJIGPrV.Location = New System.Drawing.Point(8, 16)
        Me.lblJIGPrV.Name = "lblJIGPrV"
        Me.lblJIGPrV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblJIGPrV.Size = New System.Drawing.Size(201, 17)
        Me.lblJIGPrV.TabIndex = 117
        '
        '_Option1_5
        '
        Me._Option1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_5.Location = New System.Drawing.Point(87, 109)
        Me._Option1_5.Name = "_Option1_5"
        Me._Option1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_5.Size = New System.Drawing.Size(297, 16)
        Me._Option1_5.TabIndex = 112
        Me._Option1_5.Tag = 5
        Me._Option1_5.Text = "対応表に従ってすべての授業IDを変更する"
        Me._Option1_5.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.ComPut)
        Me.Frame5.Controls.Add(Me.ComGet)
        Me.Frame5.Controls.Add(Me.ComDel)
        Me.Frame5.Controls.Add(Me.ComTuika)
        Me.Frame5.Controls.Add(Me.Text2)
        Me.Frame5.Controls.Add(Me.Text1)
        Me.Frame5.Controls.Add(Me.grdAtoB)
        Me.Frame5.Controls.Add(Me.Label5)
        Me.Frame5.Controls.Add(Me._Label4_2)
        Me.Frame5.Controls.Add(Me._Label4_1)
        Me.Frame5.Controls.Add(Me._Label4_0)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(3, 3)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(644, 187)
        Me.Frame5.TabIndex = 100
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "変更する授業IDの対応表"
        Me.Frame5.Visible = False
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(416, 48)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(100, 19)
        Me.Text2.TabIndex = 103
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(296, 48)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(100, 19)
        Me.Text1.TabIndex = 102
        '
        'grdAtoB
        '
        Me.grdAtoB.AllowUserToAddRows = False
        Me.grdAtoB.AllowUserToDeleteRows = False
        Me.grdAtoB.AllowUserToResizeColumns = False
        Me.grdAtoB.AllowUserToResizeRows = False
        Me.grdAtoB.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.grdAtoB.ColumnHeadersVisible = False
        Me.grdAtoB.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdAtoB.Location = New System.Drawing.Point(16, 16)
        Me.grdAtoB.Name = "grdAtoB"
        Me.grdAtoB.RowHeadersVisible = False
        Me.grdAtoB.Size = New System.Drawing.Size(267, 161)
        Me.grdAtoB.TabIndex = 101
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(312, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(305, 25)
        Me.Label5.TabIndex = 108
        Me.Label5.Text = "※表をダブルクリックして一行ずつ削除出来ます"
        '
        '_Label4_2
        '
        Me._Label4_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_2.Location = New System.Drawing.Point(400, 51)
        Me._Label4_2.Name = "_Label4_2"
        Me._Label4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_2.Size = New System.Drawing.Size(17, 17)
        Me._Label4_2.TabIndex = 107
        Me._Label4_2.Text = "→"
        '
        '_Label4_1
        '
        Me._Label4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_1.Location = New System.Drawing.Point(416, 32)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(81, 17)
        Me._Label4_1.TabIndex = 106
        Me._Label4_1.Text = "変更後"
        '
        '_Label4_0
        '
        Me._Label4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_0.Location = New System.Drawing.Point(296, 32)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(81, 17)
        Me._Label4_0.TabIndex = 105
        Me._Label4_0.Text = "変更前"
        '
        '_Option1_4
        '
        Me._Option1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_4.Location = New System.Drawing.Point(87, 91)
        Me._Option1_4.Name = "_Option1_4"
        Me._Option1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_4.Size = New System.Drawing.Size(249, 16)
        Me._Option1_4.TabIndex = 96
        Me._Option1_4.Tag = 4
        Me._Option1_4.Text = "右の授業IDを持つ授業にだけ設定する"
        Me._Option1_4.UseVisualStyleBackColor = False
        '
        'comboL
        '
        Me.comboL.BackColor = System.Drawing.SystemColors.Window
        Me.comboL.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboL.Enabled = False
        Me.comboL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboL.Location = New System.Drawing.Point(335, 65)
        Me.comboL.Name = "comboL"
        Me.comboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboL.Size = New System.Drawing.Size(100, 18)
        Me.comboL.TabIndex = 85
        Me.comboL.Visible = False
        '
        '_Option1_3
        '
        Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_3.Location = New System.Drawing.Point(87, 67)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(241, 16)
        Me._Option1_3.TabIndex = 86
        Me._Option1_3.Tag = 3
        Me._Option1_3.Text = "右の科目の授業だけ授業ＩＤを設定する"
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        'FrameJ
        '
        Me.FrameJ.BackColor = System.Drawing.SystemColors.Control
        Me.FrameJ.Controls.Add(Me.Frame3)
        Me.FrameJ.Controls.Add(Me.Fjc)
        Me.FrameJ.Controls.Add(Me.Fjr)
        Me.FrameJ.Controls.Add(Me.Fjl)
        Me.FrameJ.Controls.Add(Me.Fjt)
        Me.FrameJ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameJ.Location = New System.Drawing.Point(0, 0)
        Me.FrameJ.Name = "FrameJ"
        Me.FrameJ.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameJ.Size = New System.Drawing.Size(641, 144)
        Me.FrameJ.TabIndex = 7
        Me.FrameJ.TabStop = False
        Me.FrameJ.Text = "設定項目と設定順"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._chkJ_4)
        Me.Frame3.Controls.Add(Me.TextJ)
        Me.Frame3.Controls.Add(Me._txtJ_4)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(404, 12)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(112, 128)
        Me.Frame3.TabIndex = 92
        Me.Frame3.TabStop = False
        '
        'TextJ
        '
        Me.TextJ.AcceptsReturn = True
        Me.TextJ.BackColor = System.Drawing.SystemColors.Window
        Me.TextJ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextJ.Enabled = False
        Me.TextJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextJ.Location = New System.Drawing.Point(8, 40)
        Me.TextJ.MaxLength = 0
        Me.TextJ.Name = "TextJ"
        Me.TextJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextJ.Size = New System.Drawing.Size(89, 19)
        Me.TextJ.TabIndex = 93
        '
        '_txtJ_4
        '
        Me._txtJ_4.BackColor = System.Drawing.Color.White
        Me._txtJ_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtJ_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtJ_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtJ_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtJ_4.Location = New System.Drawing.Point(8, 16)
        Me._txtJ_4.Name = "_txtJ_4"
        Me._txtJ_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtJ_4.Size = New System.Drawing.Size(16, 14)
        Me._txtJ_4.TabIndex = 95
        Me._txtJ_4.Tag = 4
        Me._txtJ_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Fjc
        '
        Me.Fjc.BackColor = System.Drawing.SystemColors.Control
        Me.Fjc.Controls.Add(Me._chkJ_0)
        Me.Fjc.Controls.Add(Me._Optjc_2)
        Me.Fjc.Controls.Add(Me._Optjc_1)
        Me.Fjc.Controls.Add(Me._Optjc_0)
        Me.Fjc.Controls.Add(Me._Optjc_3)
        Me.Fjc.Controls.Add(Me._Optjc_4)
        Me.Fjc.Controls.Add(Me._txtJ_0)
        Me.Fjc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fjc.Location = New System.Drawing.Point(4, 12)
        Me.Fjc.Name = "Fjc"
        Me.Fjc.Padding = New System.Windows.Forms.Padding(0)
        Me.Fjc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fjc.Size = New System.Drawing.Size(97, 129)
        Me.Fjc.TabIndex = 34
        Me.Fjc.TabStop = False
        '
        '_txtJ_0
        '
        Me._txtJ_0.BackColor = System.Drawing.Color.White
        Me._txtJ_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtJ_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtJ_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtJ_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtJ_0.Location = New System.Drawing.Point(8, 16)
        Me._txtJ_0.Name = "_txtJ_0"
        Me._txtJ_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtJ_0.Size = New System.Drawing.Size(16, 14)
        Me._txtJ_0.TabIndex = 41
        Me._txtJ_0.Tag = 0
        Me._txtJ_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Fjr
        '
        Me.Fjr.BackColor = System.Drawing.SystemColors.Control
        Me.Fjr.Controls.Add(Me._chkJ_1)
        Me.Fjr.Controls.Add(Me._Optjr_2)
        Me.Fjr.Controls.Add(Me._Optjr_1)
        Me.Fjr.Controls.Add(Me._Optjr_0)
        Me.Fjr.Controls.Add(Me._Optjr_6)
        Me.Fjr.Controls.Add(Me._Optjr_3)
        Me.Fjr.Controls.Add(Me._txtJ_1)
        Me.Fjr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fjr.Location = New System.Drawing.Point(104, 12)
        Me.Fjr.Name = "Fjr"
        Me.Fjr.Padding = New System.Windows.Forms.Padding(0)
        Me.Fjr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fjr.Size = New System.Drawing.Size(97, 129)
        Me.Fjr.TabIndex = 26
        Me.Fjr.TabStop = False
        '
        '_txtJ_1
        '
        Me._txtJ_1.BackColor = System.Drawing.Color.White
        Me._txtJ_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtJ_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtJ_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtJ_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtJ_1.Location = New System.Drawing.Point(8, 16)
        Me._txtJ_1.Name = "_txtJ_1"
        Me._txtJ_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtJ_1.Size = New System.Drawing.Size(16, 14)
        Me._txtJ_1.TabIndex = 33
        Me._txtJ_1.Tag = 1
        Me._txtJ_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Fjl
        '
        Me.Fjl.BackColor = System.Drawing.SystemColors.Control
        Me.Fjl.Controls.Add(Me._chkJ_2)
        Me.Fjl.Controls.Add(Me._Optjl_2)
        Me.Fjl.Controls.Add(Me._Optjl_1)
        Me.Fjl.Controls.Add(Me._Optjl_0)
        Me.Fjl.Controls.Add(Me._Optjl_6)
        Me.Fjl.Controls.Add(Me._Optjl_7)
        Me.Fjl.Controls.Add(Me._txtJ_2)
        Me.Fjl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fjl.Location = New System.Drawing.Point(204, 12)
        Me.Fjl.Name = "Fjl"
        Me.Fjl.Padding = New System.Windows.Forms.Padding(0)
        Me.Fjl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fjl.Size = New System.Drawing.Size(97, 129)
        Me.Fjl.TabIndex = 18
        Me.Fjl.TabStop = False
        '
        '_txtJ_2
        '
        Me._txtJ_2.BackColor = System.Drawing.Color.White
        Me._txtJ_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtJ_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtJ_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtJ_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtJ_2.Location = New System.Drawing.Point(8, 16)
        Me._txtJ_2.Name = "_txtJ_2"
        Me._txtJ_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtJ_2.Size = New System.Drawing.Size(16, 14)
        Me._txtJ_2.TabIndex = 25
        Me._txtJ_2.Tag = 2
        Me._txtJ_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Fjt
        '
        Me.Fjt.BackColor = System.Drawing.SystemColors.Control
        Me.Fjt.Controls.Add(Me._chkJ_3)
        Me.Fjt.Controls.Add(Me._Optjt_2)
        Me.Fjt.Controls.Add(Me._Optjt_1)
        Me.Fjt.Controls.Add(Me._Optjt_0)
        Me.Fjt.Controls.Add(Me._Optjt_6)
        Me.Fjt.Controls.Add(Me._Optjt_7)
        Me.Fjt.Controls.Add(Me._txtJ_3)
        Me.Fjt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fjt.Location = New System.Drawing.Point(304, 12)
        Me.Fjt.Name = "Fjt"
        Me.Fjt.Padding = New System.Windows.Forms.Padding(0)
        Me.Fjt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fjt.Size = New System.Drawing.Size(97, 129)
        Me.Fjt.TabIndex = 10
        Me.Fjt.TabStop = False
        '
        '_txtJ_3
        '
        Me._txtJ_3.BackColor = System.Drawing.Color.White
        Me._txtJ_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtJ_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtJ_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtJ_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtJ_3.Location = New System.Drawing.Point(8, 16)
        Me._txtJ_3.Name = "_txtJ_3"
        Me._txtJ_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtJ_3.Size = New System.Drawing.Size(16, 14)
        Me._txtJ_3.TabIndex = 17
        Me._txtJ_3.Tag = 3
        Me._txtJ_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Option1_9
        '
        Me._Option1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_9.Location = New System.Drawing.Point(87, 174)
        Me._Option1_9.Name = "_Option1_9"
        Me._Option1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_9.Size = New System.Drawing.Size(267, 16)
        Me._Option1_9.TabIndex = 6
        Me._Option1_9.Tag = 9
        Me._Option1_9.Text = "授業ＩＤをすべて空白（未設定）にする"
        Me._Option1_9.UseVisualStyleBackColor = False
        '
        'FrameS
        '
        Me.FrameS.BackColor = System.Drawing.SystemColors.Control
        Me.FrameS.Controls.Add(Me.Frame2)
        Me.FrameS.Controls.Add(Me.Frame1)
        Me.FrameS.Controls.Add(Me.Fst)
        Me.FrameS.Controls.Add(Me.Fsl)
        Me.FrameS.Controls.Add(Me.Fsr)
        Me.FrameS.Controls.Add(Me.Fsc)
        Me.FrameS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameS.Location = New System.Drawing.Point(3, 3)
        Me.FrameS.Name = "FrameS"
        Me.FrameS.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameS.Size = New System.Drawing.Size(644, 187)
        Me.FrameS.TabIndex = 5
        Me.FrameS.TabStop = False
        Me.FrameS.Text = "設定項目と設定順"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.TextS)
        Me.Frame2.Controls.Add(Me._chkS_5)
        Me.Frame2.Controls.Add(Me._txtS_5)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(519, 12)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(112, 168)
        Me.Frame2.TabIndex = 88
        Me.Frame2.TabStop = False
        '
        'TextS
        '
        Me.TextS.AcceptsReturn = True
        Me.TextS.BackColor = System.Drawing.SystemColors.Window
        Me.TextS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextS.Enabled = False
        Me.TextS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextS.Location = New System.Drawing.Point(8, 40)
        Me.TextS.MaxLength = 0
        Me.TextS.Name = "TextS"
        Me.TextS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextS.Size = New System.Drawing.Size(89, 19)
        Me.TextS.TabIndex = 91
        '
        '_txtS_5
        '
        Me._txtS_5.BackColor = System.Drawing.Color.White
        Me._txtS_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtS_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtS_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtS_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtS_5.Location = New System.Drawing.Point(8, 16)
        Me._txtS_5.Name = "_txtS_5"
        Me._txtS_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtS_5.Size = New System.Drawing.Size(16, 14)
        Me._txtS_5.TabIndex = 90
        Me._txtS_5.Tag = 5
        Me._txtS_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._TextLetter_2)
        Me.Frame1.Controls.Add(Me._TextLetter_5)
        Me.Frame1.Controls.Add(Me._TextLetter_4)
        Me.Frame1.Controls.Add(Me._Optss_4)
        Me.Frame1.Controls.Add(Me._TextLetter_1)
        Me.Frame1.Controls.Add(Me._TextLetter_0)
        Me.Frame1.Controls.Add(Me._Optss_0)
        Me.Frame1.Controls.Add(Me._TextLetter_3)
        Me.Frame1.Controls.Add(Me._Optss_3)
        Me.Frame1.Controls.Add(Me._chkS_4)
        Me.Frame1.Controls.Add(Me._Optss_1)
        Me.Frame1.Controls.Add(Me._Optss_2)
        Me.Frame1.Controls.Add(Me._Optss_5)
        Me.Frame1.Controls.Add(Me._Label7_2)
        Me.Frame1.Controls.Add(Me._Label7_1)
        Me.Frame1.Controls.Add(Me._Label7_0)
        Me.Frame1.Controls.Add(Me._txtS_4)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(404, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(112, 168)
        Me.Frame1.TabIndex = 78
        Me.Frame1.TabStop = False
        '
        '_TextLetter_2
        '
        Me._TextLetter_2.AcceptsReturn = True
        Me._TextLetter_2.BackColor = System.Drawing.SystemColors.Window
        Me._TextLetter_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextLetter_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TextLetter_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextLetter_2.Location = New System.Drawing.Point(46, 133)
        Me._TextLetter_2.MaxLength = 0
        Me._TextLetter_2.Multiline = True
        Me._TextLetter_2.Name = "_TextLetter_2"
        Me._TextLetter_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextLetter_2.Size = New System.Drawing.Size(18, 16)
        Me._TextLetter_2.TabIndex = 128
        Me._TextLetter_2.Tag = 2
        Me._TextLetter_2.Text = "3"
        Me._TextLetter_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_TextLetter_5
        '
        Me._TextLetter_5.AcceptsReturn = True
        Me._TextLetter_5.BackColor = System.Drawing.SystemColors.Window
        Me._TextLetter_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextLetter_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TextLetter_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextLetter_5.Location = New System.Drawing.Point(46, 149)
        Me._TextLetter_5.MaxLength = 0
        Me._TextLetter_5.Multiline = True
        Me._TextLetter_5.Name = "_TextLetter_5"
        Me._TextLetter_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextLetter_5.Size = New System.Drawing.Size(18, 16)
        Me._TextLetter_5.TabIndex = 127
        Me._TextLetter_5.Tag = 5
        Me._TextLetter_5.Text = "3"
        Me._TextLetter_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_TextLetter_4
        '
        Me._TextLetter_4.AcceptsReturn = True
        Me._TextLetter_4.BackColor = System.Drawing.SystemColors.Window
        Me._TextLetter_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextLetter_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TextLetter_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextLetter_4.Location = New System.Drawing.Point(46, 103)
        Me._TextLetter_4.MaxLength = 0
        Me._TextLetter_4.Multiline = True
        Me._TextLetter_4.Name = "_TextLetter_4"
        Me._TextLetter_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextLetter_4.Size = New System.Drawing.Size(18, 16)
        Me._TextLetter_4.TabIndex = 126
        Me._TextLetter_4.Tag = 4
        Me._TextLetter_4.Text = "3"
        Me._TextLetter_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_TextLetter_1
        '
        Me._TextLetter_1.AcceptsReturn = True
        Me._TextLetter_1.BackColor = System.Drawing.SystemColors.Window
        Me._TextLetter_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextLetter_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TextLetter_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextLetter_1.Location = New System.Drawing.Point(46, 87)
        Me._TextLetter_1.MaxLength = 0
        Me._TextLetter_1.Multiline = True
        Me._TextLetter_1.Name = "_TextLetter_1"
        Me._TextLetter_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextLetter_1.Size = New System.Drawing.Size(18, 16)
        Me._TextLetter_1.TabIndex = 123
        Me._TextLetter_1.Tag = 1
        Me._TextLetter_1.Text = "3"
        Me._TextLetter_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_TextLetter_0
        '
        Me._TextLetter_0.AcceptsReturn = True
        Me._TextLetter_0.BackColor = System.Drawing.SystemColors.Window
        Me._TextLetter_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextLetter_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TextLetter_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextLetter_0.Location = New System.Drawing.Point(46, 44)
        Me._TextLetter_0.MaxLength = 0
        Me._TextLetter_0.Multiline = True
        Me._TextLetter_0.Name = "_TextLetter_0"
        Me._TextLetter_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextLetter_0.Size = New System.Drawing.Size(18, 17)
        Me._TextLetter_0.TabIndex = 122
        Me._TextLetter_0.Tag = 0
        Me._TextLetter_0.Text = "3"
        Me._TextLetter_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_TextLetter_3
        '
        Me._TextLetter_3.AcceptsReturn = True
        Me._TextLetter_3.BackColor = System.Drawing.SystemColors.Window
        Me._TextLetter_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TextLetter_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TextLetter_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TextLetter_3.Location = New System.Drawing.Point(46, 61)
        Me._TextLetter_3.MaxLength = 0
        Me._TextLetter_3.Multiline = True
        Me._TextLetter_3.Name = "_TextLetter_3"
        Me._TextLetter_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TextLetter_3.Size = New System.Drawing.Size(18, 16)
        Me._TextLetter_3.TabIndex = 119
        Me._TextLetter_3.Tag = 3
        Me._TextLetter_3.Text = "3"
        Me._TextLetter_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Label7_2
        '
        Me._Label7_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label7_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_2.Location = New System.Drawing.Point(6, 77)
        Me._Label7_2.Name = "_Label7_2"
        Me._Label7_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_2.Size = New System.Drawing.Size(97, 13)
        Me._Label7_2.TabIndex = 132
        Me._Label7_2.Text = "略称１"
        '
        '_Label7_1
        '
        Me._Label7_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label7_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_1.Location = New System.Drawing.Point(6, 122)
        Me._Label7_1.Name = "_Label7_1"
        Me._Label7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_1.Size = New System.Drawing.Size(97, 13)
        Me._Label7_1.TabIndex = 131
        Me._Label7_1.Text = "略称２"
        '
        '_Label7_0
        '
        Me._Label7_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label7_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_0.Location = New System.Drawing.Point(6, 32)
        Me._Label7_0.Name = "_Label7_0"
        Me._Label7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_0.Size = New System.Drawing.Size(97, 13)
        Me._Label7_0.TabIndex = 120
        Me._Label7_0.Text = "選択授業名"
        '
        '_txtS_4
        '
        Me._txtS_4.BackColor = System.Drawing.Color.White
        Me._txtS_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtS_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtS_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtS_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtS_4.Location = New System.Drawing.Point(8, 16)
        Me._txtS_4.Name = "_txtS_4"
        Me._txtS_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtS_4.Size = New System.Drawing.Size(16, 14)
        Me._txtS_4.TabIndex = 80
        Me._txtS_4.Tag = 4
        Me._txtS_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Fst
        '
        Me.Fst.BackColor = System.Drawing.SystemColors.Control
        Me.Fst.Controls.Add(Me._Optst_13)
        Me.Fst.Controls.Add(Me._Optst_12)
        Me.Fst.Controls.Add(Me._chkS_3)
        Me.Fst.Controls.Add(Me._Optst_2)
        Me.Fst.Controls.Add(Me._Optst_1)
        Me.Fst.Controls.Add(Me._Optst_0)
        Me.Fst.Controls.Add(Me._Optst_6)
        Me.Fst.Controls.Add(Me._Optst_7)
        Me.Fst.Controls.Add(Me._txtS_3)
        Me.Fst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fst.Location = New System.Drawing.Point(304, 12)
        Me.Fst.Name = "Fst"
        Me.Fst.Padding = New System.Windows.Forms.Padding(0)
        Me.Fst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fst.Size = New System.Drawing.Size(97, 168)
        Me.Fst.TabIndex = 69
        Me.Fst.TabStop = False
        '
        '_txtS_3
        '
        Me._txtS_3.BackColor = System.Drawing.Color.White
        Me._txtS_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtS_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtS_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtS_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtS_3.Location = New System.Drawing.Point(8, 16)
        Me._txtS_3.Name = "_txtS_3"
        Me._txtS_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtS_3.Size = New System.Drawing.Size(16, 14)
        Me._txtS_3.TabIndex = 77
        Me._txtS_3.Tag = 3
        Me._txtS_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Fsl
        '
        Me.Fsl.BackColor = System.Drawing.SystemColors.Control
        Me.Fsl.Controls.Add(Me._Optsl_13)
        Me.Fsl.Controls.Add(Me._Optsl_7)
        Me.Fsl.Controls.Add(Me._Optsl_6)
        Me.Fsl.Controls.Add(Me._Optsl_0)
        Me.Fsl.Controls.Add(Me._Optsl_1)
        Me.Fsl.Controls.Add(Me._Optsl_2)
        Me.Fsl.Controls.Add(Me._chkS_2)
        Me.Fsl.Controls.Add(Me._Optsl_12)
        Me.Fsl.Controls.Add(Me._txtS_2)
        Me.Fsl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fsl.Location = New System.Drawing.Point(204, 12)
        Me.Fsl.Name = "Fsl"
        Me.Fsl.Padding = New System.Windows.Forms.Padding(0)
        Me.Fsl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fsl.Size = New System.Drawing.Size(97, 168)
        Me.Fsl.TabIndex = 60
        Me.Fsl.TabStop = False
        '
        '_txtS_2
        '
        Me._txtS_2.BackColor = System.Drawing.Color.White
        Me._txtS_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtS_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtS_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtS_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtS_2.Location = New System.Drawing.Point(8, 16)
        Me._txtS_2.Name = "_txtS_2"
        Me._txtS_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtS_2.Size = New System.Drawing.Size(16, 14)
        Me._txtS_2.TabIndex = 68
        Me._txtS_2.Tag = 2
        Me._txtS_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Fsr
        '
        Me.Fsr.BackColor = System.Drawing.SystemColors.Control
        Me.Fsr.Controls.Add(Me._Optsr_13)
        Me.Fsr.Controls.Add(Me._Optsr_12)
        Me.Fsr.Controls.Add(Me._chkS_1)
        Me.Fsr.Controls.Add(Me._Optsr_2)
        Me.Fsr.Controls.Add(Me._Optsr_1)
        Me.Fsr.Controls.Add(Me._Optsr_0)
        Me.Fsr.Controls.Add(Me._Optsr_6)
        Me.Fsr.Controls.Add(Me._Optsr_3)
        Me.Fsr.Controls.Add(Me._txtS_1)
        Me.Fsr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fsr.Location = New System.Drawing.Point(104, 12)
        Me.Fsr.Name = "Fsr"
        Me.Fsr.Padding = New System.Windows.Forms.Padding(0)
        Me.Fsr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fsr.Size = New System.Drawing.Size(97, 168)
        Me.Fsr.TabIndex = 51
        Me.Fsr.TabStop = False
        '
        '_txtS_1
        '
        Me._txtS_1.BackColor = System.Drawing.Color.White
        Me._txtS_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtS_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtS_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtS_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtS_1.Location = New System.Drawing.Point(8, 16)
        Me._txtS_1.Name = "_txtS_1"
        Me._txtS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtS_1.Size = New System.Drawing.Size(16, 14)
        Me._txtS_1.TabIndex = 59
        Me._txtS_1.Tag = 1
        Me._txtS_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Fsc
        '
        Me.Fsc.BackColor = System.Drawing.SystemColors.Control
        Me.Fsc.Controls.Add(Me._Optsc_13)
        Me.Fsc.Controls.Add(Me._Optsc_11)
        Me.Fsc.Controls.Add(Me._Optsc_4)
        Me.Fsc.Controls.Add(Me._Optsc_3)
        Me.Fsc.Controls.Add(Me._Optsc_0)
        Me.Fsc.Controls.Add(Me._Optsc_1)
        Me.Fsc.Controls.Add(Me._Optsc_2)
        Me.Fsc.Controls.Add(Me._chkS_0)
        Me.Fsc.Controls.Add(Me._txtS_0)
        Me.Fsc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fsc.Location = New System.Drawing.Point(4, 12)
        Me.Fsc.Name = "Fsc"
        Me.Fsc.Padding = New System.Windows.Forms.Padding(0)
        Me.Fsc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fsc.Size = New System.Drawing.Size(97, 168)
        Me.Fsc.TabIndex = 42
        Me.Fsc.TabStop = False
        '
        '_txtS_0
        '
        Me._txtS_0.BackColor = System.Drawing.Color.White
        Me._txtS_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtS_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._txtS_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtS_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._txtS_0.Location = New System.Drawing.Point(8, 16)
        Me._txtS_0.Name = "_txtS_0"
        Me._txtS_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtS_0.Size = New System.Drawing.Size(16, 14)
        Me._txtS_0.TabIndex = 49
        Me._txtS_0.Tag = 0
        Me._txtS_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_1.Location = New System.Drawing.Point(87, 29)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(267, 16)
        Me._Option1_1.TabIndex = 4
        Me._Option1_1.Tag = 1
        Me._Option1_1.Text = "授業ＩＤが未設定のものだけに設定する"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_0.Location = New System.Drawing.Point(87, 11)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(267, 16)
        Me._Option1_0.TabIndex = 3
        Me._Option1_0.Tag = 0
        Me._Option1_0.Text = "すべてに新しい授業ＩＤを上書きして設定する"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(87, 49)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(267, 16)
        Me._Option1_2.TabIndex = 8
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "作業中の授業だけ授業ＩＤを設定する"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_8
        '
        Me._Option1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_8.Location = New System.Drawing.Point(87, 156)
        Me._Option1_8.Name = "_Option1_8"
        Me._Option1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_8.Size = New System.Drawing.Size(267, 16)
        Me._Option1_8.TabIndex = 9
        Me._Option1_8.Tag = 8
        Me._Option1_8.Text = "作業中の授業だけ授業ＩＤを空白にする"
        Me._Option1_8.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.TextB_Sentaku)
        Me.Frame4.Controls.Add(Me._Option1_6)
        Me.Frame4.Controls.Add(Me._Label6_2)
        Me.Frame4.Controls.Add(Me._Label6_1)
        Me.Frame4.Controls.Add(Me._Label6_0)
        Me.Frame4.Controls.Add(Me._Option1_2)
        Me.Frame4.Controls.Add(Me._Option1_5)
        Me.Frame4.Controls.Add(Me.TextT)
        Me.Frame4.Controls.Add(Me._Option1_4)
        Me.Frame4.Controls.Add(Me._Option1_8)
        Me.Frame4.Controls.Add(Me.comboL)
        Me.Frame4.Controls.Add(Me._Option1_0)
        Me.Frame4.Controls.Add(Me._Option1_3)
        Me.Frame4.Controls.Add(Me._Option1_1)
        Me.Frame4.Controls.Add(Me._Option1_9)
        Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(3, 3)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(644, 206)
        Me.Frame4.TabIndex = 99
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "設定対象の選択"
        '
        'TextB_Sentaku
        '
        Me.TextB_Sentaku.AcceptsReturn = True
        Me.TextB_Sentaku.BackColor = System.Drawing.SystemColors.Window
        Me.TextB_Sentaku.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextB_Sentaku.Enabled = False
        Me.TextB_Sentaku.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextB_Sentaku.Location = New System.Drawing.Point(384, 125)
        Me.TextB_Sentaku.MaxLength = 0
        Me.TextB_Sentaku.Name = "TextB_Sentaku"
        Me.TextB_Sentaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextB_Sentaku.Size = New System.Drawing.Size(97, 18)
        Me.TextB_Sentaku.TabIndex = 117
        Me.TextB_Sentaku.Visible = False
        '
        '_Option1_6
        '
        Me._Option1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_6.Location = New System.Drawing.Point(87, 127)
        Me._Option1_6.Name = "_Option1_6"
        Me._Option1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_6.Size = New System.Drawing.Size(291, 16)
        Me._Option1_6.TabIndex = 116
        Me._Option1_6.Tag = "6"
        Me._Option1_6.Text = "選択授業名に右の文字列を含む授業にだけ設定する"
        Me._Option1_6.UseVisualStyleBackColor = False
        Me._Option1_6.Visible = False
        '
        '_Label6_2
        '
        Me._Label6_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_2.Location = New System.Drawing.Point(16, 109)
        Me._Label6_2.Name = "_Label6_2"
        Me._Label6_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_2.Size = New System.Drawing.Size(57, 17)
        Me._Label6_2.TabIndex = 115
        Me._Label6_2.Text = "変更"
        '
        '_Label6_1
        '
        Me._Label6_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_1.Location = New System.Drawing.Point(16, 167)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_1.Size = New System.Drawing.Size(41, 17)
        Me._Label6_1.TabIndex = 114
        Me._Label6_1.Text = "削除"
        '
        '_Label6_0
        '
        Me._Label6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_0.Location = New System.Drawing.Point(16, 48)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_0.Size = New System.Drawing.Size(41, 17)
        Me._Label6_0.TabIndex = 113
        Me._Label6_0.Text = "設定"
        '
        'TextT
        '
        Me.TextT.AcceptsReturn = True
        Me.TextT.BackColor = System.Drawing.SystemColors.Window
        Me.TextT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextT.Enabled = False
        Me.TextT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextT.Location = New System.Drawing.Point(335, 89)
        Me.TextT.MaxLength = 0
        Me.TextT.Name = "TextT"
        Me.TextT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextT.Size = New System.Drawing.Size(97, 18)
        Me.TextT.TabIndex = 98
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(140, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(295, 56)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "授業ＩＤの設定方法を指定して設定ボタンをクリックしてください。設定する条件に合わせて授業ＩＤが一括設定されます。"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 42)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(650, 751)
        Me.TableLayoutPanel1.TabIndex = 117
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.Frame4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(650, 212)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.FrameS)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 212)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(650, 193)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.Controls.Add(Me.FrameJ)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 408)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(644, 147)
        Me.Panel3.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.Controls.Add(Me.Frame5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 558)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(650, 193)
        Me.Panel4.TabIndex = 3
        '
        'frmJID
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._comSenPrn3_1
        Me.ClientSize = New System.Drawing.Size(670, 795)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me._comSenPrn3_0)
        Me.Controls.Add(Me._comSenPrn3_1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.MinimizeBox = False
        Me.Name = "frmJID"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "授業ＩＤの一括設定"
        Me.Frame6.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        CType(Me.grdAtoB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameJ.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Fjc.ResumeLayout(False)
        Me.Fjr.ResumeLayout(False)
        Me.Fjl.ResumeLayout(False)
        Me.Fjt.ResumeLayout(False)
        Me.FrameS.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Fst.ResumeLayout(False)
        Me.Fsl.ResumeLayout(False)
        Me.Fsr.ResumeLayout(False)
        Me.Fsc.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
