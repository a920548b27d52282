Partial Class PrnSet
    ''' <summary>
    ''' Builds the print setup window: the settings on the left (groups as their controls are
    ''' declared), the preview on the right. The numbered controls carry their index in Tag.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me._comPrnSetOK_5 = New System.Windows.Forms.Button()
        Me._comPrnSetOK_4 = New System.Windows.Forms.Button()
        Me._optSenakuPrn1_56 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_11 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_10 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_6 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_3 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_2 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_1 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_12 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_13 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_54 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_7 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_4 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_55 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_8 = New System.Windows.Forms.RadioButton()
        Me._optSenakuPrn1_5 = New System.Windows.Forms.RadioButton()
        Me.Frame16 = New System.Windows.Forms.GroupBox()
        Me._OptsenM_1 = New System.Windows.Forms.RadioButton()
        Me._OptsenM_0 = New System.Windows.Forms.RadioButton()
        Me._Label8_2 = New System.Windows.Forms.Label()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me._OptSen_1 = New System.Windows.Forms.RadioButton()
        Me._OptSen_0 = New System.Windows.Forms.RadioButton()
        Me.ChkScls = New System.Windows.Forms.CheckBox()
        Me._Label8_0 = New System.Windows.Forms.Label()
        Me._Label8_1 = New System.Windows.Forms.Label()
        Me.Frame15 = New System.Windows.Forms.GroupBox()
        Me.CheckLCNT = New System.Windows.Forms.CheckBox()
        Me.CheckKeiN = New System.Windows.Forms.CheckBox()
        Me.CheckKeiL = New System.Windows.Forms.CheckBox()
        Me._OptionKei_0 = New System.Windows.Forms.RadioButton()
        Me._OptionKei_1 = New System.Windows.Forms.RadioButton()
        Me._OptionKei_2 = New System.Windows.Forms.RadioButton()
        Me.TextKeiMulti = New REMOVEcrlfTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame13 = New System.Windows.Forms.GroupBox()
        Me._Option2_5 = New System.Windows.Forms.RadioButton()
        Me._Option2_4 = New System.Windows.Forms.RadioButton()
        Me._Option2_3 = New System.Windows.Forms.RadioButton()
        Me._Option2_2 = New System.Windows.Forms.RadioButton()
        Me._Option2_1 = New System.Windows.Forms.RadioButton()
        Me._Option2_0 = New System.Windows.Forms.RadioButton()
        Me.setti = New System.Windows.Forms.GroupBox()
        Me.CheckKaku = New System.Windows.Forms.CheckBox()
        Me.CheckPrnALL = New System.Windows.Forms.CheckBox()
        Me.CheckItte = New System.Windows.Forms.CheckBox()
        Me.ChkNaname = New System.Windows.Forms.CheckBox()
        Me._comPrnSetOK_1 = New System.Windows.Forms.Button()
        Me.TextLetter = New REMOVEcrlfTextBox()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.ChkTate = New System.Windows.Forms.CheckBox()
        Me.cmbPrnSet1 = New System.Windows.Forms.ComboBox()
        Me.cmbPrnSet3 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.comPrnSetPrinter = New System.Windows.Forms.Button()
        Me._lblFontSET_2 = New System.Windows.Forms.Label()
        Me._lblFontSET_1 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._Option3_8 = New System.Windows.Forms.RadioButton()
        Me._Option3_6 = New System.Windows.Forms.RadioButton()
        Me._Option3_4 = New System.Windows.Forms.RadioButton()
        Me._Option3_1 = New System.Windows.Forms.RadioButton()
        Me.chkHaBaSize = New System.Windows.Forms.CheckBox()
        Me.CheckSIZE = New System.Windows.Forms.CheckBox()
        Me.comPrnSetFont = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._lblFontSET_0 = New System.Windows.Forms.Label()
        Me._lblFontSET_3 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._comPrnSetOK_0 = New System.Windows.Forms.Button()
        Me._chkCls_2 = New System.Windows.Forms.CheckBox()
        Me._chkCls_1 = New System.Windows.Forms.CheckBox()
        Me._chkCls_0 = New System.Windows.Forms.CheckBox()
        Me._chkCls_3 = New System.Windows.Forms.CheckBox()
        Me._txtCls_0 = New System.Windows.Forms.Label()
        Me._txtCls_1 = New System.Windows.Forms.Label()
        Me._txtCls_2 = New System.Windows.Forms.Label()
        Me._txtCls_3 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me._chkTea_2 = New System.Windows.Forms.CheckBox()
        Me._chkTea_1 = New System.Windows.Forms.CheckBox()
        Me._chkTea_0 = New System.Windows.Forms.CheckBox()
        Me._chkTea_3 = New System.Windows.Forms.CheckBox()
        Me._txtTea_0 = New System.Windows.Forms.Label()
        Me._txtTea_1 = New System.Windows.Forms.Label()
        Me._txtTea_2 = New System.Windows.Forms.Label()
        Me._txtTea_3 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me._chkRom_0 = New System.Windows.Forms.CheckBox()
        Me._chkRom_1 = New System.Windows.Forms.CheckBox()
        Me._chkRom_2 = New System.Windows.Forms.CheckBox()
        Me._chkRom_3 = New System.Windows.Forms.CheckBox()
        Me._txtRom_0 = New System.Windows.Forms.Label()
        Me._txtRom_1 = New System.Windows.Forms.Label()
        Me._txtRom_2 = New System.Windows.Forms.Label()
        Me._txtRom_3 = New System.Windows.Forms.Label()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me._chkLsn_3 = New System.Windows.Forms.CheckBox()
        Me._chkLsn_2 = New System.Windows.Forms.CheckBox()
        Me._chkLsn_1 = New System.Windows.Forms.CheckBox()
        Me._chkLsn_0 = New System.Windows.Forms.CheckBox()
        Me._txtLsn_0 = New System.Windows.Forms.Label()
        Me._txtLsn_1 = New System.Windows.Forms.Label()
        Me._txtLsn_2 = New System.Windows.Forms.Label()
        Me._txtLsn_3 = New System.Windows.Forms.Label()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me._Command1_6 = New System.Windows.Forms.Button()
        Me._Command2_1 = New System.Windows.Forms.Button()
        Me._Command2_2 = New System.Windows.Forms.Button()
        Me._Command1_5 = New System.Windows.Forms.Button()
        Me._Command1_4 = New System.Windows.Forms.Button()
        Me.CheckZoom = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBitSmaller = New System.Windows.Forms.ComboBox()
        Me.ButtonChangeHN = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBExpandHorizontal = New System.Windows.Forms.TextBox()
        Me.TextBExpandVertical = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.SaveFileD_Settings = New System.Windows.Forms.SaveFileDialog()
        Me.PicPreview = New ScrollPrintPreviewControl()
        Me.pdPreview = New System.Drawing.Printing.PrintDocument()
        Me.LineScontrol3 = New LineSControl()
        Me.LineSControl2 = New LineSControl()
        Me.LineSControl1 = New LineSControl()
        Me.CheckBitSmaller = New System.Windows.Forms.CheckBox()
        Me.CheckB_ChangeHn = New System.Windows.Forms.CheckBox()
        Me.CheckB_ExpandVH = New System.Windows.Forms.CheckBox()
        Me.CheckB_LegacyMode = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '_comPrnSetOK_5
        Me._comPrnSetOK_5.Name = "_comPrnSetOK_5"
        Me._comPrnSetOK_5.Tag = 5
        Me._comPrnSetOK_5.Text = "コメント"
        Me._comPrnSetOK_5.SetBounds(270, 556, 70, 28)
        '_comPrnSetOK_4
        Me._comPrnSetOK_4.Name = "_comPrnSetOK_4"
        Me._comPrnSetOK_4.Tag = 4
        Me._comPrnSetOK_4.Text = "印刷"
        Me._comPrnSetOK_4.SetBounds(204, 556, 60, 28)
        '_optSenakuPrn1_56
        Me._optSenakuPrn1_56.Name = "_optSenakuPrn1_56"
        Me._optSenakuPrn1_56.Tag = 56
        Me._optSenakuPrn1_56.Text = "授業振替分(教室)"
        Me._optSenakuPrn1_56.SetBounds(8, 18, 130, 20)
        '_optSenakuPrn1_11
        Me._optSenakuPrn1_11.Name = "_optSenakuPrn1_11"
        Me._optSenakuPrn1_11.Tag = 11
        Me._optSenakuPrn1_11.Text = "教室一覧"
        Me._optSenakuPrn1_11.SetBounds(142, 18, 76, 20)
        '_optSenakuPrn1_10
        Me._optSenakuPrn1_10.Name = "_optSenakuPrn1_10"
        Me._optSenakuPrn1_10.Tag = 10
        Me._optSenakuPrn1_10.Text = "教室時間割"
        Me._optSenakuPrn1_10.SetBounds(276, 18, 90, 20)
        '_optSenakuPrn1_6
        Me._optSenakuPrn1_6.Name = "_optSenakuPrn1_6"
        Me._optSenakuPrn1_6.Tag = 6
        Me._optSenakuPrn1_6.Text = "残り駒"
        Me._optSenakuPrn1_6.SetBounds(8, 42, 62, 20)
        '_optSenakuPrn1_3
        Me._optSenakuPrn1_3.Name = "_optSenakuPrn1_3"
        Me._optSenakuPrn1_3.Tag = 3
        Me._optSenakuPrn1_3.Text = "選択授業設定"
        Me._optSenakuPrn1_3.SetBounds(142, 42, 104, 20)
        '_optSenakuPrn1_2
        Me._optSenakuPrn1_2.Name = "_optSenakuPrn1_2"
        Me._optSenakuPrn1_2.Tag = 2
        Me._optSenakuPrn1_2.Text = "クラス授業設定"
        Me._optSenakuPrn1_2.SetBounds(276, 42, 118, 20)
        '_optSenakuPrn1_1
        Me._optSenakuPrn1_1.Name = "_optSenakuPrn1_1"
        Me._optSenakuPrn1_1.Tag = 1
        Me._optSenakuPrn1_1.Text = "先生授業設定"
        Me._optSenakuPrn1_1.SetBounds(8, 66, 104, 20)
        '_optSenakuPrn1_12
        Me._optSenakuPrn1_12.Name = "_optSenakuPrn1_12"
        Me._optSenakuPrn1_12.Tag = 12
        Me._optSenakuPrn1_12.Text = "科目一覧"
        Me._optSenakuPrn1_12.SetBounds(142, 66, 76, 20)
        '_optSenakuPrn1_13
        Me._optSenakuPrn1_13.Name = "_optSenakuPrn1_13"
        Me._optSenakuPrn1_13.Tag = 13
        Me._optSenakuPrn1_13.Text = "クラス先生授業設定"
        Me._optSenakuPrn1_13.SetBounds(276, 66, 130, 20)
        '_optSenakuPrn1_54
        Me._optSenakuPrn1_54.Name = "_optSenakuPrn1_54"
        Me._optSenakuPrn1_54.Tag = 54
        Me._optSenakuPrn1_54.Text = "授業振替分(先生)"
        Me._optSenakuPrn1_54.SetBounds(8, 90, 130, 20)
        '_optSenakuPrn1_7
        Me._optSenakuPrn1_7.Name = "_optSenakuPrn1_7"
        Me._optSenakuPrn1_7.Tag = 7
        Me._optSenakuPrn1_7.Text = "先生一覧"
        Me._optSenakuPrn1_7.SetBounds(142, 90, 76, 20)
        '_optSenakuPrn1_4
        Me._optSenakuPrn1_4.Name = "_optSenakuPrn1_4"
        Me._optSenakuPrn1_4.Tag = 4
        Me._optSenakuPrn1_4.Text = "先生時間割"
        Me._optSenakuPrn1_4.SetBounds(276, 90, 90, 20)
        '_optSenakuPrn1_55
        Me._optSenakuPrn1_55.Name = "_optSenakuPrn1_55"
        Me._optSenakuPrn1_55.Tag = 55
        Me._optSenakuPrn1_55.Text = "授業振替分(クラス)"
        Me._optSenakuPrn1_55.SetBounds(8, 114, 130, 20)
        '_optSenakuPrn1_8
        Me._optSenakuPrn1_8.Name = "_optSenakuPrn1_8"
        Me._optSenakuPrn1_8.Tag = 8
        Me._optSenakuPrn1_8.Text = "クラス一覧"
        Me._optSenakuPrn1_8.SetBounds(142, 114, 90, 20)
        '_optSenakuPrn1_5
        Me._optSenakuPrn1_5.Name = "_optSenakuPrn1_5"
        Me._optSenakuPrn1_5.Tag = 5
        Me._optSenakuPrn1_5.Text = "クラス時間割"
        Me._optSenakuPrn1_5.SetBounds(276, 114, 104, 20)
        'Frame16
        Me.Frame16.Name = "Frame16"
        Me.Frame16.Text = "印刷する内容"
        Me.Frame16.SetBounds(436, 4, 420, 142)
        '_OptsenM_1
        Me._OptsenM_1.Name = "_OptsenM_1"
        Me._OptsenM_1.Tag = 1
        Me._OptsenM_1.Text = "講座名"
        Me._OptsenM_1.SetBounds(8, 18, 62, 20)
        '_OptsenM_0
        Me._OptsenM_0.Name = "_OptsenM_0"
        Me._OptsenM_0.Tag = 0
        Me._OptsenM_0.Text = "授業名"
        Me._OptsenM_0.SetBounds(76, 18, 62, 20)
        '_Label8_2
        Me._Label8_2.Name = "_Label8_2"
        Me._Label8_2.Tag = 2
        Me._Label8_2.Text = "表示する名前"
        Me._Label8_2.SetBounds(144, 18, 100, 20)
        'Frame10
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Text = "選択授業の名前"
        Me.Frame10.SetBounds(436, 704, 420, 46)
        '_OptSen_1
        Me._OptSen_1.Name = "_OptSen_1"
        Me._OptSen_1.Tag = 1
        Me._OptSen_1.Text = "個別に表示"
        Me._OptSen_1.SetBounds(8, 18, 90, 20)
        '_OptSen_0
        Me._OptSen_0.Name = "_OptSen_0"
        Me._OptSen_0.Tag = 0
        Me._OptSen_0.Text = "まとめて表示"
        Me._OptSen_0.SetBounds(104, 18, 104, 20)
        'ChkScls
        Me.ChkScls.Name = "ChkScls"
        Me.ChkScls.Text = "クラスも表示"
        Me.ChkScls.SetBounds(214, 18, 104, 20)
        '_Label8_0
        Me._Label8_0.Name = "_Label8_0"
        Me._Label8_0.Tag = 0
        Me._Label8_0.Text = "選択授業は"
        Me._Label8_0.SetBounds(324, 18, 86, 20)
        '_Label8_1
        Me._Label8_1.Name = "_Label8_1"
        Me._Label8_1.Tag = 1
        Me._Label8_1.Text = ""
        Me._Label8_1.SetBounds(8, 42, 20, 20)
        'Frame15
        Me.Frame15.Name = "Frame15"
        Me.Frame15.Text = "選択授業の表示"
        Me.Frame15.SetBounds(436, 630, 420, 70)
        'CheckLCNT
        Me.CheckLCNT.Name = "CheckLCNT"
        Me.CheckLCNT.Text = "少人数授業を時数に数える"
        Me.CheckLCNT.SetBounds(8, 18, 188, 20)
        'CheckKeiN
        Me.CheckKeiN.Name = "CheckKeiN"
        Me.CheckKeiN.Text = "区切り線(属性１)"
        Me.CheckKeiN.SetBounds(202, 18, 146, 20)
        'CheckKeiL
        Me.CheckKeiL.Name = "CheckKeiL"
        Me.CheckKeiL.Text = "区切り線(属性２)"
        Me.CheckKeiL.SetBounds(8, 42, 146, 20)
        '_OptionKei_0
        Me._OptionKei_0.Name = "_OptionKei_0"
        Me._OptionKei_0.Tag = 0
        Me._OptionKei_0.Text = "なし"
        Me._OptionKei_0.SetBounds(160, 42, 48, 20)
        '_OptionKei_1
        Me._OptionKei_1.Name = "_OptionKei_1"
        Me._OptionKei_1.Tag = 1
        Me._OptionKei_1.Text = "細線"
        Me._OptionKei_1.SetBounds(214, 42, 48, 20)
        '_OptionKei_2
        Me._OptionKei_2.Name = "_OptionKei_2"
        Me._OptionKei_2.Tag = 2
        Me._OptionKei_2.Text = "太線"
        Me._OptionKei_2.SetBounds(268, 42, 48, 20)
        'TextKeiMulti
        Me.TextKeiMulti.Name = "TextKeiMulti"
        Me.TextKeiMulti.SetBounds(322, 42, 40, 19)
        'Label2
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "線の太さ"
        Me.Label2.SetBounds(8, 66, 72, 20)
        'Label3
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "倍"
        Me.Label3.SetBounds(86, 66, 30, 20)
        'Frame13
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Text = "罫線"
        Me.Frame13.SetBounds(436, 482, 420, 94)
        '_Option2_5
        Me._Option2_5.Name = "_Option2_5"
        Me._Option2_5.Tag = 5
        Me._Option2_5.Text = "設定6"
        Me._Option2_5.SetBounds(8, 18, 62, 20)
        '_Option2_4
        Me._Option2_4.Name = "_Option2_4"
        Me._Option2_4.Tag = 4
        Me._Option2_4.Text = "設定5"
        Me._Option2_4.SetBounds(142, 18, 62, 20)
        '_Option2_3
        Me._Option2_3.Name = "_Option2_3"
        Me._Option2_3.Tag = 3
        Me._Option2_3.Text = "設定4"
        Me._Option2_3.SetBounds(276, 18, 62, 20)
        '_Option2_2
        Me._Option2_2.Name = "_Option2_2"
        Me._Option2_2.Tag = 2
        Me._Option2_2.Text = "設定3"
        Me._Option2_2.SetBounds(8, 42, 62, 20)
        '_Option2_1
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.Tag = 1
        Me._Option2_1.Text = "設定2"
        Me._Option2_1.SetBounds(142, 42, 62, 20)
        '_Option2_0
        Me._Option2_0.Name = "_Option2_0"
        Me._Option2_0.Tag = 0
        Me._Option2_0.Text = "設定1"
        Me._Option2_0.SetBounds(276, 42, 62, 20)
        'setti
        Me.setti.Name = "setti"
        Me.setti.Text = "印刷設定"
        Me.setti.SetBounds(436, 150, 420, 70)
        'CheckKaku
        Me.CheckKaku.Name = "CheckKaku"
        Me.CheckKaku.Text = "☆印を付ける"
        Me.CheckKaku.SetBounds(8, 18, 104, 20)
        'CheckPrnALL
        Me.CheckPrnALL.Name = "CheckPrnALL"
        Me.CheckPrnALL.Text = "全体を続けて印刷"
        Me.CheckPrnALL.SetBounds(118, 18, 132, 20)
        'CheckItte
        Me.CheckItte.Name = "CheckItte"
        Me.CheckItte.Text = "１行ずつ印刷"
        Me.CheckItte.SetBounds(256, 18, 104, 20)
        'ChkNaname
        Me.ChkNaname.Name = "ChkNaname"
        Me.ChkNaname.Text = "斜線を引く"
        Me.ChkNaname.SetBounds(8, 42, 90, 20)
        '_comPrnSetOK_1
        Me._comPrnSetOK_1.Name = "_comPrnSetOK_1"
        Me._comPrnSetOK_1.Tag = 1
        Me._comPrnSetOK_1.Text = "対象の選択とプレビュー＆印刷"
        Me._comPrnSetOK_1.SetBounds(8, 556, 190, 28)
        'TextLetter
        Me.TextLetter.Name = "TextLetter"
        Me.TextLetter.SetBounds(104, 42, 40, 19)
        '_Option1_2
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "略称２"
        Me._Option1_2.SetBounds(150, 42, 62, 20)
        '_Option1_1
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.Tag = 1
        Me._Option1_1.Text = "略称１"
        Me._Option1_1.SetBounds(218, 42, 62, 20)
        '_Option1_0
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.Tag = 0
        Me._Option1_0.Text = "正式名"
        Me._Option1_0.SetBounds(286, 42, 62, 20)
        'Label5
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "文字数"
        Me.Label5.SetBounds(354, 42, 58, 20)
        'Label4
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "名前"
        Me.Label4.SetBounds(8, 66, 44, 20)
        'Frame7
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Text = "文字"
        Me.Frame7.SetBounds(436, 384, 420, 94)
        'ChkTate
        Me.ChkTate.Name = "ChkTate"
        Me.ChkTate.Text = "縦に印刷"
        Me.ChkTate.SetBounds(8, 18, 76, 20)
        'cmbPrnSet1
        Me.cmbPrnSet1.Name = "cmbPrnSet1"
        Me.cmbPrnSet1.SetBounds(90, 18, 56, 20)
        Me.cmbPrnSet1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrnSet1.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
        'cmbPrnSet3
        Me.cmbPrnSet3.Name = "cmbPrnSet3"
        Me.cmbPrnSet3.SetBounds(152, 18, 56, 20)
        Me.cmbPrnSet3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrnSet3.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
        'Label6
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "上下"
        Me.Label6.SetBounds(214, 18, 44, 20)
        'Label7
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "左右"
        Me.Label7.SetBounds(264, 18, 44, 20)
        'Frame3
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Text = "余白"
        Me.Frame3.SetBounds(436, 580, 420, 46)
        'comPrnSetPrinter
        Me.comPrnSetPrinter.Name = "comPrnSetPrinter"
        Me.comPrnSetPrinter.Text = "プリンタの設定"
        Me.comPrnSetPrinter.SetBounds(8, 18, 90, 26)
        '_lblFontSET_2
        Me._lblFontSET_2.Name = "_lblFontSET_2"
        Me._lblFontSET_2.Tag = 2
        Me._lblFontSET_2.SetBounds(104, 18, 20, 20)
        '_lblFontSET_1
        Me._lblFontSET_1.Name = "_lblFontSET_1"
        Me._lblFontSET_1.Tag = 1
        Me._lblFontSET_1.SetBounds(130, 18, 20, 20)
        'Frame2
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Text = "プリンタ"
        Me.Frame2.SetBounds(436, 224, 420, 52)
        '_Option3_8
        Me._Option3_8.Name = "_Option3_8"
        Me._Option3_8.Tag = 8
        Me._Option3_8.Text = "８面"
        Me._Option3_8.SetBounds(8, 18, 48, 20)
        '_Option3_6
        Me._Option3_6.Name = "_Option3_6"
        Me._Option3_6.Tag = 6
        Me._Option3_6.Text = "６面"
        Me._Option3_6.SetBounds(109, 18, 48, 20)
        '_Option3_4
        Me._Option3_4.Name = "_Option3_4"
        Me._Option3_4.Tag = 4
        Me._Option3_4.Text = "４面"
        Me._Option3_4.SetBounds(210, 18, 48, 20)
        '_Option3_1
        Me._Option3_1.Name = "_Option3_1"
        Me._Option3_1.Tag = 1
        Me._Option3_1.Text = "１面"
        Me._Option3_1.SetBounds(311, 18, 48, 20)
        'chkHaBaSize
        Me.chkHaBaSize.Name = "chkHaBaSize"
        Me.chkHaBaSize.Text = "幅に合わせる"
        Me.chkHaBaSize.SetBounds(8, 42, 97, 20)
        'CheckSIZE
        Me.CheckSIZE.Name = "CheckSIZE"
        Me.CheckSIZE.Text = "ページに合わせる"
        Me.CheckSIZE.SetBounds(109, 42, 97, 20)
        'comPrnSetFont
        Me.comPrnSetFont.Name = "comPrnSetFont"
        Me.comPrnSetFont.Text = "フォント"
        Me.comPrnSetFont.SetBounds(210, 42, 90, 26)
        'Label1
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "１ページの表の数"
        Me.Label1.SetBounds(311, 42, 97, 20)
        '_lblFontSET_0
        Me._lblFontSET_0.Name = "_lblFontSET_0"
        Me._lblFontSET_0.Tag = 0
        Me._lblFontSET_0.SetBounds(8, 72, 20, 20)
        '_lblFontSET_3
        Me._lblFontSET_3.Name = "_lblFontSET_3"
        Me._lblFontSET_3.Tag = 3
        Me._lblFontSET_3.SetBounds(109, 72, 20, 20)
        'Frame1
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Text = "フォント・ページ"
        Me.Frame1.SetBounds(436, 280, 420, 100)
        '_comPrnSetOK_0
        Me._comPrnSetOK_0.Name = "_comPrnSetOK_0"
        Me._comPrnSetOK_0.Tag = 0
        Me._comPrnSetOK_0.Text = "閉じる"
        Me._comPrnSetOK_0.SetBounds(346, 556, 60, 28)
        ' 表示する行: one group a kind (Frame5 class, Frame4 teacher, Frame8 room, Frame9 subject), each
        ' with the same four rows k (Tag k): the check of what the row shows, and left of it the label
        ' of its line number.
        Dim rowKinds() As String = {"Cls", "Tea", "Rom", "Lsn"}
        Dim rowGroups() As System.Windows.Forms.GroupBox = {Me.Frame5, Me.Frame4, Me.Frame8, Me.Frame9}
        Dim rowGroupNames() As String = {"Frame5", "Frame4", "Frame8", "Frame9"}
        Dim rowTitles() As String = {"クラス", "先生", "教室", "科目"}
        Dim rowChecks()() As System.Windows.Forms.CheckBox = {
            New System.Windows.Forms.CheckBox() {Me._chkCls_0, Me._chkCls_1, Me._chkCls_2, Me._chkCls_3},
            New System.Windows.Forms.CheckBox() {Me._chkTea_0, Me._chkTea_1, Me._chkTea_2, Me._chkTea_3},
            New System.Windows.Forms.CheckBox() {Me._chkRom_0, Me._chkRom_1, Me._chkRom_2, Me._chkRom_3},
            New System.Windows.Forms.CheckBox() {Me._chkLsn_0, Me._chkLsn_1, Me._chkLsn_2, Me._chkLsn_3}}
        Dim rowLabels()() As System.Windows.Forms.Label = {
            New System.Windows.Forms.Label() {Me._txtCls_0, Me._txtCls_1, Me._txtCls_2, Me._txtCls_3},
            New System.Windows.Forms.Label() {Me._txtTea_0, Me._txtTea_1, Me._txtTea_2, Me._txtTea_3},
            New System.Windows.Forms.Label() {Me._txtRom_0, Me._txtRom_1, Me._txtRom_2, Me._txtRom_3},
            New System.Windows.Forms.Label() {Me._txtLsn_0, Me._txtLsn_1, Me._txtLsn_2, Me._txtLsn_3}}
        Dim rowTexts()() As String = {
            New String() {"科目", "先生", "授業名", "教室"},
            New String() {"科目", "クラス", "授業名", "教室"},
            New String() {"科目", "クラス", "授業名", "先生"},
            New String() {"クラス", "先生", "授業名", "教室"}}
        For g As Integer = 0 To 3
            For k As Integer = 0 To 3
                rowChecks(g)(k).Name = "_chk" & rowKinds(g) & "_" & k
                rowChecks(g)(k).Tag = k
                rowChecks(g)(k).Text = rowTexts(g)(k)
                rowChecks(g)(k).SetBounds(24, 16 + 16 * k, 70, 16)
                rowLabels(g)(k).Name = "_txt" & rowKinds(g) & "_" & k
                rowLabels(g)(k).Tag = k
                rowLabels(g)(k).SetBounds(6, 16 + 16 * k, 16, 14)
                rowGroups(g).Controls.Add(rowChecks(g)(k))
                rowGroups(g).Controls.Add(rowLabels(g)(k))
            Next
            rowGroups(g).Name = rowGroupNames(g)
            rowGroups(g).Text = rowTitles(g)
            rowGroups(g).SetBounds(6 + 106 * g, 16, 104, 90)
            Me.Frame11.Controls.Add(rowGroups(g))
        Next
        'Frame11
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Text = "表示する行"
        Me.Frame11.SetBounds(436, 754, 420, 112)
        '_Command1_6
        Me._Command1_6.Name = "_Command1_6"
        Me._Command1_6.Tag = 6
        Me._Command1_6.Text = "先頭"
        Me._Command1_6.SetBounds(8, 18, 90, 26)
        '_Command2_1
        Me._Command2_1.Name = "_Command2_1"
        Me._Command2_1.Tag = 1
        Me._Command2_1.Text = "次頁"
        Me._Command2_1.SetBounds(104, 18, 90, 26)
        '_Command2_2
        Me._Command2_2.Name = "_Command2_2"
        Me._Command2_2.Tag = 2
        Me._Command2_2.Text = "前頁"
        Me._Command2_2.SetBounds(200, 18, 90, 26)
        '_Command1_5
        Me._Command1_5.Name = "_Command1_5"
        Me._Command1_5.Tag = 5
        Me._Command1_5.Text = "縮小"
        Me._Command1_5.SetBounds(296, 18, 90, 26)
        '_Command1_4
        Me._Command1_4.Name = "_Command1_4"
        Me._Command1_4.Tag = 4
        Me._Command1_4.Text = "拡大"
        Me._Command1_4.SetBounds(8, 48, 90, 26)
        'CheckZoom
        Me.CheckZoom.Name = "CheckZoom"
        Me.CheckZoom.Text = "拡大して印刷"
        Me.CheckZoom.SetBounds(104, 48, 104, 20)
        'Label9
        Me.Label9.Name = "Label9"
        Me.Label9.Text = " 1/1 頁"
        Me.Label9.SetBounds(214, 48, 100, 20)
        'Frame12
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Text = "プレビュー"
        Me.Frame12.SetBounds(4, 4, 426, 82)
        'ComboBitSmaller
        Me.ComboBitSmaller.Name = "ComboBitSmaller"
        Me.ComboBitSmaller.SetBounds(440, 922, 56, 20)
        Me.ComboBitSmaller.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBitSmaller.Items.AddRange(New Object() {"5", "10", "15", "20", "25", "30"})
        'ButtonChangeHN
        Me.ButtonChangeHN.Name = "ButtonChangeHN"
        Me.ButtonChangeHN.Text = "比較ファイル"
        Me.ButtonChangeHN.SetBounds(440, 974, 90, 26)
        'Label11
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "横"
        Me.Label11.SetBounds(440, 1104, 30, 20)
        'Label10
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "縦"
        Me.Label10.SetBounds(440, 1026, 30, 20)
        'TextBExpandHorizontal
        Me.TextBExpandHorizontal.Name = "TextBExpandHorizontal"
        Me.TextBExpandHorizontal.SetBounds(440, 1130, 40, 19)
        'TextBExpandVertical
        Me.TextBExpandVertical.Name = "TextBExpandVertical"
        Me.TextBExpandVertical.SetBounds(440, 1052, 40, 19)
        'Label13
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "%"
        Me.Label13.SetBounds(440, 1156, 30, 20)
        'Label12
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "%"
        Me.Label12.SetBounds(440, 1078, 30, 20)
        'PicPreview
        Me.PicPreview.Name = "PicPreview"
        Me.PicPreview.SetBounds(4, 90, 426, 454)
        'LineScontrol3
        Me.LineScontrol3.Name = "LineScontrol3"
        Me.LineScontrol3.SetBounds(434, 2, 424, 1214)
        'LineSControl2
        Me.LineSControl2.Name = "LineSControl2"
        Me.LineSControl2.SetBounds(2, 88, 430, 458)
        'LineSControl1
        Me.LineSControl1.Name = "LineSControl1"
        Me.LineSControl1.SetBounds(4, 552, 426, 36)
        'CheckBitSmaller
        Me.CheckBitSmaller.Name = "CheckBitSmaller"
        Me.CheckBitSmaller.Text = "少し小さく印刷"
        Me.CheckBitSmaller.SetBounds(440, 896, 118, 20)
        'CheckB_ChangeHn
        Me.CheckB_ChangeHn.Name = "CheckB_ChangeHn"
        Me.CheckB_ChangeHn.Text = "振替分を比べる"
        Me.CheckB_ChangeHn.SetBounds(440, 948, 118, 20)
        'CheckB_ExpandVH
        Me.CheckB_ExpandVH.Name = "CheckB_ExpandVH"
        Me.CheckB_ExpandVH.Text = "縦横の拡大"
        Me.CheckB_ExpandVH.SetBounds(440, 1000, 90, 20)
        'CheckB_LegacyMode
        Me.CheckB_LegacyMode.Name = "CheckB_LegacyMode"
        Me.CheckB_LegacyMode.Text = "従来の方式"
        Me.CheckB_LegacyMode.SetBounds(440, 1182, 90, 20)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_56)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_11)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_10)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_6)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_3)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_2)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_1)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_12)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_13)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_54)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_7)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_4)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_55)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_8)
        Me.Frame16.Controls.Add(Me._optSenakuPrn1_5)
        Me.Frame10.Controls.Add(Me._OptsenM_1)
        Me.Frame10.Controls.Add(Me._OptsenM_0)
        Me.Frame10.Controls.Add(Me._Label8_2)
        Me.Frame15.Controls.Add(Me._OptSen_1)
        Me.Frame15.Controls.Add(Me._OptSen_0)
        Me.Frame15.Controls.Add(Me.ChkScls)
        Me.Frame15.Controls.Add(Me._Label8_0)
        Me.Frame15.Controls.Add(Me._Label8_1)
        Me.Frame13.Controls.Add(Me.CheckLCNT)
        Me.Frame13.Controls.Add(Me.CheckKeiN)
        Me.Frame13.Controls.Add(Me.CheckKeiL)
        Me.Frame13.Controls.Add(Me._OptionKei_0)
        Me.Frame13.Controls.Add(Me._OptionKei_1)
        Me.Frame13.Controls.Add(Me._OptionKei_2)
        Me.Frame13.Controls.Add(Me.TextKeiMulti)
        Me.Frame13.Controls.Add(Me.Label2)
        Me.Frame13.Controls.Add(Me.Label3)
        Me.setti.Controls.Add(Me._Option2_5)
        Me.setti.Controls.Add(Me._Option2_4)
        Me.setti.Controls.Add(Me._Option2_3)
        Me.setti.Controls.Add(Me._Option2_2)
        Me.setti.Controls.Add(Me._Option2_1)
        Me.setti.Controls.Add(Me._Option2_0)
        Me.Frame7.Controls.Add(Me.CheckKaku)
        Me.Frame7.Controls.Add(Me.CheckPrnALL)
        Me.Frame7.Controls.Add(Me.CheckItte)
        Me.Frame7.Controls.Add(Me.ChkNaname)
        Me.Frame7.Controls.Add(Me.TextLetter)
        Me.Frame7.Controls.Add(Me._Option1_2)
        Me.Frame7.Controls.Add(Me._Option1_1)
        Me.Frame7.Controls.Add(Me._Option1_0)
        Me.Frame7.Controls.Add(Me.Label5)
        Me.Frame7.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.ChkTate)
        Me.Frame3.Controls.Add(Me.cmbPrnSet1)
        Me.Frame3.Controls.Add(Me.cmbPrnSet3)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.comPrnSetPrinter)
        Me.Frame2.Controls.Add(Me._lblFontSET_2)
        Me.Frame2.Controls.Add(Me._lblFontSET_1)
        Me.Frame1.Controls.Add(Me._Option3_8)
        Me.Frame1.Controls.Add(Me._Option3_6)
        Me.Frame1.Controls.Add(Me._Option3_4)
        Me.Frame1.Controls.Add(Me._Option3_1)
        Me.Frame1.Controls.Add(Me.chkHaBaSize)
        Me.Frame1.Controls.Add(Me.CheckSIZE)
        Me.Frame1.Controls.Add(Me.comPrnSetFont)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me._lblFontSET_0)
        Me.Frame1.Controls.Add(Me._lblFontSET_3)
        Me.Frame12.Controls.Add(Me._Command1_6)
        Me.Frame12.Controls.Add(Me._Command2_1)
        Me.Frame12.Controls.Add(Me._Command2_2)
        Me.Frame12.Controls.Add(Me._Command1_5)
        Me.Frame12.Controls.Add(Me._Command1_4)
        Me.Frame12.Controls.Add(Me.CheckZoom)
        Me.Frame12.Controls.Add(Me.Label9)
        Me.Controls.Add(Me._comPrnSetOK_5)
        Me.Controls.Add(Me._comPrnSetOK_4)
        Me.Controls.Add(Me.Frame16)
        Me.Controls.Add(Me.Frame10)
        Me.Controls.Add(Me.Frame15)
        Me.Controls.Add(Me.Frame13)
        Me.Controls.Add(Me.setti)
        Me.Controls.Add(Me._comPrnSetOK_1)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._comPrnSetOK_0)
        Me.Controls.Add(Me.Frame11)
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.ComboBitSmaller)
        Me.Controls.Add(Me.ButtonChangeHN)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TextBExpandHorizontal)
        Me.Controls.Add(Me.TextBExpandVertical)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.PicPreview)
        Me.Controls.Add(Me.LineScontrol3)
        Me.Controls.Add(Me.LineSControl2)
        Me.Controls.Add(Me.LineSControl1)
        Me.Controls.Add(Me.CheckBitSmaller)
        Me.Controls.Add(Me.CheckB_ChangeHn)
        Me.Controls.Add(Me.CheckB_ExpandVH)
        Me.Controls.Add(Me.CheckB_LegacyMode)
        Me.LineScontrol3.SendToBack()
        Me.LineSControl2.SendToBack()
        Me.LineSControl1.SendToBack()
        'PrnSet
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(878, 1220)
        Me.Name = "fmdcPrnSettei"
        Me.Text = "印刷設定"
        Me.ResumeLayout(False)
    End Sub
End Class
