' Loads one teacher record, Teach(tNO) with tNO taken from gintTNO, into this detail form when it
' opens. It first attaches the handlers for the control arrays and builds the Option2 array. It
' then sizes the form and the grdNokori grid from saved settings and copies each field of the
' record into text boxes, check boxes, combo boxes and radio buttons. Global counts and flags
' decide which controls are enabled and which frame is shown. Finally it paints the picture boxes,
' may show a guide message through frmAutoReport, and sets sFin.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class frmTeachS
    Inherits System.Windows.Forms.Form
    Private Sub frmTeachS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        FandS.MouseUpComplete(Me, AddressOf XButton_Click)
        ' Each handler is removed before it is added. RemoveHandler does nothing when the handler
        ' is not attached, so every pair leaves exactly one subscription even if Load runs again
        ' on the same instance.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click
        RemoveHandler _Command9_0.Click, AddressOf Command9_Click
        RemoveHandler _Command9_1.Click, AddressOf Command9_Click
        AddHandler _Command9_0.Click, AddressOf Command9_Click
        AddHandler _Command9_1.Click, AddressOf Command9_Click

        RemoveHandler _txtName_0.KeyPress, AddressOf txtName_KeyPress
        RemoveHandler _txtName_1.KeyPress, AddressOf txtName_KeyPress
        RemoveHandler _txtName_2.KeyPress, AddressOf txtName_KeyPress
        AddHandler _txtName_0.KeyPress, AddressOf txtName_KeyPress
        AddHandler _txtName_1.KeyPress, AddressOf txtName_KeyPress
        AddHandler _txtName_2.KeyPress, AddressOf txtName_KeyPress

        RemoveHandler _txtName_0.Leave, AddressOf txtName_Leave
        RemoveHandler _txtName_1.Leave, AddressOf txtName_Leave
        RemoveHandler _txtName_2.Leave, AddressOf txtName_Leave
        AddHandler _txtName_0.Leave, AddressOf txtName_Leave
        AddHandler _txtName_1.Leave, AddressOf txtName_Leave
        AddHandler _txtName_2.Leave, AddressOf txtName_Leave

        RemoveHandler _Text1_0.KeyPress, AddressOf Text1_KeyPress
        RemoveHandler _Text1_2.KeyPress, AddressOf Text1_KeyPress
        RemoveHandler _Text1_3.KeyPress, AddressOf Text1_KeyPress
        AddHandler _Text1_0.KeyPress, AddressOf Text1_KeyPress
        AddHandler _Text1_2.KeyPress, AddressOf Text1_KeyPress
        AddHandler _Text1_3.KeyPress, AddressOf Text1_KeyPress

        RemoveHandler _Text1_0.Leave, AddressOf Text1_Leave
        RemoveHandler _Text1_2.Leave, AddressOf Text1_Leave
        RemoveHandler _Text1_3.Leave, AddressOf Text1_Leave
        AddHandler _Text1_0.Leave, AddressOf Text1_Leave
        AddHandler _Text1_2.Leave, AddressOf Text1_Leave
        AddHandler _Text1_3.Leave, AddressOf Text1_Leave

        ' Seven slots let Option2(n) match _Option2_n for n from 1 to 6. Slot 0 holds a new
        ' RadioButton that is not placed on the form here.
        Option2 = New System.Windows.Forms.RadioButton() {New System.Windows.Forms.RadioButton, New System.Windows.Forms.RadioButton, New System.Windows.Forms.RadioButton, New System.Windows.Forms.RadioButton, New System.Windows.Forms.RadioButton, New System.Windows.Forms.RadioButton, New System.Windows.Forms.RadioButton}
        Option2(1) = _Option2_1
        Option2(2) = _Option2_2
        Option2(3) = _Option2_3
        Option2(4) = _Option2_4
        Option2(5) = _Option2_5
        Option2(6) = _Option2_6
        RemoveHandler _Option2_1.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_2.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_3.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_4.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_5.CheckedChanged, AddressOf Option2_CheckedChanged
        RemoveHandler _Option2_6.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_1.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_2.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_3.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_4.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_5.CheckedChanged, AddressOf Option2_CheckedChanged
        AddHandler _Option2_6.CheckedChanged, AddressOf Option2_CheckedChanged

        ' These handlers are attached before the record values are set further down, so the
        ' CheckState assignments there can run them.
        RemoveHandler _Check1_0.CheckedChanged, AddressOf Check1_CheckStateChanged
        RemoveHandler _Check1_1.CheckedChanged, AddressOf Check1_CheckStateChanged
        RemoveHandler _Check1_2.CheckedChanged, AddressOf Check1_CheckStateChanged
        AddHandler _Check1_0.CheckedChanged, AddressOf Check1_CheckStateChanged
        AddHandler _Check1_1.CheckedChanged, AddressOf Check1_CheckStateChanged
        AddHandler _Check1_2.CheckedChanged, AddressOf Check1_CheckStateChanged

        ' Row 0 of the grid is used as a header row, so the row count is one more than
        ' tNOKORI(0).intNum.
        grdNokori.IsReadOnly = True
        grdNokori.ColumnCount = 9
        grdNokori.RowCount = 1 + tNOKORI(0).intNum
        Dim J As Integer
        Dim bse As Integer
        Dim bsh As System.Windows.Forms.ComboBox
        DGVHead(grdNokori)
        DGVRowH(grdNokori, 16)
        ' The saved view size is raised to at least 5050 by 6120 divided by GSngSysFntHRatio.
        ' Multiplying by 1/15 turns it into form pixels. For example, ViewSXPic 6120 with a ratio
        ' of 1 gives a width of 408.
        If ViewSYPic < 5050 / GSngSysFntHRatio Then ViewSYPic = 5050 / GSngSysFntHRatio
        If ViewSXPic < 6120 / GSngSysFntHRatio Then ViewSXPic = 6120 / GSngSysFntHRatio
        Me.Size = New System.Drawing.Size(0.06666666666666667 * ViewSXPic, 0.06666666666666667 * ViewSYPic)
        ' The selected number, tNO, indexes Teach for the rest of this method.
        gintUpdateFlg = 1
        tNO = gintTNO
        lblTeach.Text = tNO
        Gint_CTSSJJ = 0
        Gint_CTsjFlg = 0
        iMBDown = 0
        ' With colour enabled, the record's OLE colour is used for the name text and for
        ' Picture3's background. Black (QBColor(0)) is shown as the system Control colour instead.
        If gintTColorFlg > 0 Then
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            Command7.Enabled = True
            If Teach(tNO).lngColor = QBColor(0) Then
                Picture3.BackColor = System.Drawing.SystemColors.Control
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Teach(tNO).lngColor)
            End If
        Else
            _txtName_0.ForeColor = System.Drawing.Color.Black
            _txtName_1.ForeColor = System.Drawing.Color.Black
            _txtName_2.ForeColor = System.Drawing.Color.Black
            Command7.Enabled = False
            Picture3.BackColor = System.Drawing.SystemColors.Control

        End If
        _txtName_0.Text = VB.Trim(Teach(tNO).strName)
        _txtName_1.Text = VB.Trim(Teach(tNO).strName1)
        _txtName_2.Text = VB.Trim(Teach(tNO).strName2)
        ' iLock packs two flags: the tens digit goes to Lockflg and the units digit to JyuFLG. For
        ' example, iLock 11 gives 1 and 1, and iLock 10 gives 1 and 0.
        Lockflg = Int(Teach(tNO).iLock / 10)
        JyuFLG = Teach(tNO).iLock Mod 10
        Text = "先生の詳細（" & Trim(Teach(tNO).strName) & ")"
        _Text1_0.Text = VB.Trim(Teach(tNO).strZoku4)
        _Text1_2.Text = VB.Trim(Teach(tNO).strZoku2)
        _Text1_3.Text = VB.Trim(Teach(tNO).strZoku6)
        ' The font size splits Picture1's width across gintDay columns. For example, a width of
        ' 420 with 5 days gives 15*420/20/4.2/5 = 15. With a height of 300 and 6 hours, the cap
        ' below is (4500-40)/20/2.5/6 ≈ 14.87, so fonSZ becomes 14.87.
        fonSZ = 15 * Picture1.Width / 20# / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20# / 2.5! / gintHour Then
            '２行確保が困難になる場合
            fonSZ = (15 * Picture1.Height - 40) / 20# / 2.5! / gintHour
        End If
        fonSZW = fonSZ + 1
        ' GetSetting returns the saved value under "ideaAI2026T", or the default of 6 when nothing
        ' is stored.
        ViewNFont = CShort(GetSetting("ideaAI2026T", "SIZE", "ViewNFont", 6))
        grdNokori.Font = NFontSize(grdNokori.Font, ViewNFont)
        ' The column count, row count, header and row height are applied again after the font
        ' change on the previous line.
        grdNokori.ColumnCount = 9
        grdNokori.RowCount = 1 + tNOKORI(0).intNum
        DGVHead(grdNokori)
        DGVRowH(grdNokori, 16)
        grdNokori.Columns(0).Visible = False
        grdNokori(1, 0).Value = "授業ID"
        ' Saved widths are divided by 15, the same factor used for the form size. The default 820
        ' gives 54.67, which becomes 55 when stored in the Integer Width.
        grdNokori.Columns(1).Width = (GetSetting("ideaAI2026T", "TSSIZE", "COLW01", 820)) / 15
        grdNokori(2, 0).Value = "種別"
        grdNokori.Columns(2).Width = (GetSetting("ideaAI2026T", "TSSIZE", "COLW02", 380)) / 15
        grdNokori(3, 0).Value = "連単"
        grdNokori.Columns(3).Width = (GetSetting("ideaAI2026T", "TSSIZE", "COLW03", 380)) / 15
        grdNokori(4, 0).Value = "クラス"
        grdNokori.Columns(4).Width = (GetSetting("ideaAI2026T", "TSSIZE", "COLW04", 780)) / 15
        grdNokori(5, 0).Value = "教室"
        grdNokori.Columns(5).Width = (GetSetting("ideaAI2026T", "TSSIZE", "COLW05", 660)) / 15
        grdNokori(6, 0).Value = "科目"
        grdNokori.Columns(6).Width = (GetSetting("ideaAI2026T", "TSSIZE", "COLW06", 780)) / 15
        grdNokori(7, 0).Value = "先生"
        ' Columns 0, 7 and 8 are hidden. Only columns 1 to 6 are visible, each with its caption in
        ' row 0.
        grdNokori.Columns(7).Visible = False
        grdNokori(8, 0).Value = ""
        grdNokori.Columns(8).Visible = False
        ToolTip1.SetToolTip(grdNokori, "")
        ' Command2 is enabled only when gintJyugyo or gintSJyugyo is positive. Otherwise JyuFLG is
        ' forced to 0, so the Frame2 layout is chosen further down.
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            Command2.Enabled = True
        Else
            Command2.Enabled = False
            JyuFLG = 0
        End If
        ' The sign of optMAX encodes the check box. A positive value is checked and shown; a
        ' negative value is unchecked but its magnitude is kept in the text box; zero shows "0".
        ' For example, -4 gives an unchecked box, a disabled TextDAY and the text "4".
        If Teach(tNO).optMAX > 0 Then
            CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Checked
            TextDAY.Enabled = True
            TextDAY.Text = Abs(Teach(tNO).optMAX)
        Else
            CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked
            If Teach(tNO).optMAX <> 0 Then
                TextDAY.Text = Abs(Teach(tNO).optMAX)
            Else
                TextDAY.Text = 0
            End If
            TextDAY.Enabled = False
        End If
        ' The AM, PM and Kousoku limits follow the same sign rule as optMAX. Each check box stays
        ' disabled while its state is set from the record and is enabled again afterwards.
        CheckJIKAN_AM.Enabled = False
        If Teach(tNO).optMAXAM > 0 Then
            CheckJIKAN_AM.CheckState = System.Windows.Forms.CheckState.Checked
            TextDAY_AM.Enabled = True
            TextDAY_AM.Text = Abs(Teach(tNO).optMAXAM)
        Else
            CheckJIKAN_AM.CheckState = System.Windows.Forms.CheckState.Unchecked
            If Teach(tNO).optMAXAM <> 0 Then
                TextDAY_AM.Text = Abs(Teach(tNO).optMAXAM)
            Else
                TextDAY_AM.Text = 0
            End If
            TextDAY_AM.Enabled = False
        End If
        CheckJIKAN_AM.Enabled = True

        CheckJIKAN_PM.Enabled = False
        If Teach(tNO).optMAXPM > 0 Then
            CheckJIKAN_PM.CheckState = System.Windows.Forms.CheckState.Checked
            TextDAY_PM.Enabled = True
            TextDAY_PM.Text = Abs(Teach(tNO).optMAXPM)
        Else
            CheckJIKAN_PM.CheckState = System.Windows.Forms.CheckState.Unchecked
            If Teach(tNO).optMAXPM <> 0 Then
                TextDAY_PM.Text = Abs(Teach(tNO).optMAXPM)
            Else
                TextDAY_PM.Text = 0
            End If
            TextDAY_PM.Enabled = False
        End If
        CheckJIKAN_PM.Enabled = True

        CheckJIKAN_Kousoku.Enabled = False
        If Teach(tNO).optMAXKousoku > 0 Then
            CheckJIKAN_Kousoku.CheckState = System.Windows.Forms.CheckState.Checked
            TextDAY_Kousoku.Enabled = True
            TextDAY_Kousoku.Text = Abs(Teach(tNO).optMAXKousoku)
        Else
            CheckJIKAN_Kousoku.CheckState = System.Windows.Forms.CheckState.Unchecked
            If Teach(tNO).optMAXKousoku <> 0 Then
                TextDAY_Kousoku.Text = Abs(Teach(tNO).optMAXKousoku)
            Else
                TextDAY_Kousoku.Text = 0
            End If
            TextDAY_Kousoku.Enabled = False
        End If
        CheckJIKAN_Kousoku.Enabled = True

        ' This box is enabled only when optMAXKousoku is positive; otherwise it stays disabled
        ' after its state is set.
        CheckJIKAN_KousokuHiruyasumi.Enabled = False
        If Teach(tNO).optMAXKousokuHiruyasumi > 0 Then
            CheckJIKAN_KousokuHiruyasumi.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckJIKAN_KousokuHiruyasumi.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optMAXKousoku > 0 Then
            CheckJIKAN_KousokuHiruyasumi.Enabled = True
        End If

        If Teach(tNO).optRENs > 0 OrElse gintOPTREN > 0 Then
            If Teach(tNO).optRENs > 0 Then
                CheckREN.CheckState = System.Windows.Forms.CheckState.Checked
                TextRen.Enabled = True
            Else
                TextRen.Enabled = False
            End If
            TextRen.Text = CInt(Abs(Teach(tNO).optRENs))
            If gintHiruyasumi > 0 Then CheckRENBRK.Enabled = True Else CheckRENBRK.Enabled = False
        Else
            CheckREN.CheckState = System.Windows.Forms.CheckState.Unchecked
            TextRen.Text = Abs(gintOPTREN)
            CheckRENBRK.Enabled = False
        End If
        ' JyuFLG 1 shows Frame3 instead of Frame2 and relabels Command2. Command6 needs ItteCount
        ' above 0. Command8 is disabled when ItteCountMAX is 0 or ItteCount has reached it.
        If JyuFLG = 1 Then
            Command2.Text = "設定へ"
            Frame2.Visible = False
            Frame3.Visible = True
            If ItteModosi.ItteCount > 0 Then
                Command6.Enabled = True
            Else
                Command6.Enabled = False
            End If
            If ItteModosi.ItteCountMAX = 0 Or ItteModosi.ItteCount = ItteModosi.ItteCountMAX Then
                Command8.Enabled = False
            Else
                Command8.Enabled = True
            End If
        Else
            Frame2.Visible = True
            Frame3.Visible = False
            Command2.Text = "手直しへ"
        End If
        grdNOKORISET()
        ' Lockflg 1, the tens digit of iLock, hides TabControl1 and changes comMODE's caption.
        If Lockflg = 1 Then 'ロック中
            comMODE.Text = "全て表示"
            TabControl1.Visible = False
        Else
            comMODE.Text = "上部を隠す"
            TabControl1.Visible = True
        End If
        ' Index 0 is "担任なし" and class J is inserted at index J, so a combo index equals a class
        ' number. intRoom takes the last class whose name matches strZoku3. If no name matches, it
        ' keeps its stored value, and a value above gintClass is reset to 0 with strZoku3 cleared.
        ' The combo stays disabled while it is filled.
        If gintClass > 0 Then
            Combo1.Enabled = False
            Combo1.Items.Add("担任なし")
            bse = gintClass
            For J = 1 To bse
                Combo1.Items.Insert(J, VB.Trim(Class_Renamed(J).strName))
                If VB.Trim(Teach(tNO).strZoku3) = VB.Trim(Class_Renamed(J).strName) Then
                    Teach(tNO).intRoom = J
                End If
            Next J
            If Teach(tNO).intRoom > gintClass Then
                Teach(tNO).intRoom = 0
                Teach(tNO).strZoku3 = ""
            End If
            Combo1.SelectedIndex = Teach(tNO).intRoom
            Combo1.Enabled = True
        Else
            Combo1.Items.Add("＊")
            Combo1.Enabled = False
        End If
        ' Combo2 is passed through the local bsh and then assigned back from it.
        bsh = Combo2
        sComb2Set(bsh, Teach(tNO).strZoku1)
        Combo2 = bsh
        ' TenaFLG indexes Option2 directly, so a positive value must be at most 6. A value of 0 or
        ' less leaves every radio button unchanged.
        If TenaFLG > 0 Then
            Option2(CInt(TenaFLG)).Checked = True
        End If
        ' The first check box is checked only when strZoku5 is exactly "非常勤".
        If Teach(tNO).strZoku5 = "非常勤" Then
            _Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            _Check1_0.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optRENZOK = 1 Then
            _Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            _Check1_1.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).opt1JKN = 1 Then
            _Check1_2.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            _Check1_2.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' A zero optNJKN is stored back as -1, so it reads as unchecked, and Text1JKN later shows
        ' its magnitude, "1".
        If Teach(tNO).optNJKN = 0 Then Teach(tNO).optNJKN = -1
        If Teach(tNO).optNJKN >= 1 Then
            CheckNJKN.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' CheckGOZEN and Check1JKin are enabled when the record has optNJKN of at least 1 or the
        ' global gintOPT1JKN is positive.
        If Teach(tNO).optNJKN >= 1 OrElse gintOPT1JKN > 0 Then
            CheckGOZEN.Enabled = True
            Check1JKin.Enabled = True
        Else
            CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
            CheckGOZEN.Enabled = False
            Check1JKin.Enabled = False
        End If

        If Teach(tNO).optONAJ >= 1 Then
            CheckONAJ.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckONAJ.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' The stored flag is inverted here: optRENBRK 0 means checked, and any other value means
        ' unchecked.
        If Teach(tNO).optRENBRK = 0 Then
            CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optTCLSRen = 1 Then
            CheckCLREN.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optGOZEN = 1 Then
            CheckGOZEN.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckGOZEN.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).opt1JKin = 1 Then
            Check1JKin.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Check1JKin.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optRENs > 0 Then
            CheckREN.CheckState = System.Windows.Forms.CheckState.Checked
            TextRen.Enabled = True
        Else
            CheckREN.CheckState = System.Windows.Forms.CheckState.Unchecked
            TextRen.Enabled = False
        End If

        If Teach(tNO).optSameGakunen > 0 Then
            CheckGakunen.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckGakunen.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optSameSchoolREN > 0 Then
            CheckSchoolRen.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckSchoolRen.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Teach(tNO).optNoSameSchoolPDay > 0 Then
            CheckSchoolPerDay.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckSchoolPerDay.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        Text1JKN.Text = VB.Trim(Abs(Teach(tNO).optNJKN))
        ' The picture boxes are painted only after every record value has been copied into the
        ' controls.
        Picture2_Paint(_Picture2_41)
        Picture2_Paint(_Picture2_1)
        Picture1_Paint(Picture1)
        ' When gintOBIFLG is positive, the TabKobetsu tab is disabled.
        If gintOBIFLG > 0 Then
            TabKobetsu.Enabled = False
        Else
            TabKobetsu.Enabled = True
        End If
        ' The guide runs only while MESfrmTeachS is 0. For a record named "新規" it is shown without
        ' setting MESfrmTeachS, so it appears on every such load. The other two messages set
        ' MESfrmTeachS to 1, so they appear once. Each branch puts its text in gstrGUIDEMES(1),
        ' sets gintGUIDEFLG to 1 and gintGUIDENum to 0, and shows frmAutoReport.
        If MESfrmTeachS = 0 Then
            If VB.Trim(Teach(tNO).strName) = "新規" Then
                gstrGUIDEMES(1) = "名称や略称を編集します。下の時間割表示部分をクリックして先生禁制を設定／解除できます。" & vbCr & vbCr & "[次へ]ボタンをクリックすると一つ先に進みます"
                gintGUIDEFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGUIDENum = 0
            Else
                If JyuFLG = 1 Then
                    gstrGUIDEMES(1) = "個別のオプションは全体オプションより優先され、オプション変更以降の操作に対して有効です"
                    frmAutoReport.Instance.Visible = True
                    gintGUIDEFLG = 1
                    gintGUIDENum = 0
                    MESfrmTeachS = 1
                Else
                    gstrGUIDEMES(1) = "[複写]ボタンで先生禁制の設定を記憶して、べつの先生に貼り付けて設定できます。" & vbCr & vbCr & "先生禁制はこの時限の授業の配置を制限します"
                    gintGUIDEFLG = 1
                    frmAutoReport.Instance.Visible = True
                    gintGUIDENum = 0
                    MESfrmTeachS = 1
                End If
            End If
        End If
        ' sFin is set to True as the final step, after every control has been filled.
        sFin = True
    End Sub
End Class
