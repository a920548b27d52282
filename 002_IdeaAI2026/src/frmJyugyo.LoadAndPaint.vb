' Builds and maintains the lesson grid, where each row shows one JUGYO entry: hidden column 0
' stores the row's own index, columns 1–6 hold name, teacher, subject, class, room and unit count,
' and columns 7–38 hold one symbol per unit 1–32. Load sets up the control arrays, grid layout and
' ComboN, restores the window height and then calls Resize once itself. Resize recomputes the
' visible row count iJYUCount and calls frmJyugyo_Paint, which rewrites rows whose stored index no
' longer matches, recolours cells and updates the buttons. A double-click first commits any open
' editor, then either appends a new lesson (on the blank last row) or places an editor over the
' clicked cell. JNO and JCNO hold the highlighted row and column, and sFin keeps Resize idle until
' Load has finished.
Option Strict Off
Option Explicit On
Partial Public Class frmJyugyo
    Inherits System.Windows.Forms.Form

    Private Sub frmJyugyo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        '配列インデックスの再開始
        ReDim Command3(4)
        Command3(1) = _Command3_1
        Command3(3) = _Command3_3
        Command3(4) = _Command3_4
        ReDim Command4(2)
        Command4(0) = _Command4_0
        Command4(1) = _Command4_1
        Command4(2) = _Command4_2
        ReDim lblC(1)
        lblC(0) = _lblC_0
        lblC(1) = _lblC_1
        ReDim lblK(1)
        lblK(0) = _lblK_0
        lblK(1) = _lblK_1
        ReDim lblT(1)
        lblT(0) = _lblT_0
        lblT(1) = _lblT_1

        ' The same -1 value is set again in grdJyu_DblClick just before a CHG routine is re-called
        ' for a combo that has too few items.
        CCHGFlg0 = -1
        RCHGFlg0 = -1
        LCHGFlg0 = -1
        TCHGFlg0 = -1

        ' Set back to 1 by every grdJyu_CellMouseDown.
        MouseFlg = 0
        ClassCHG(comboC, CCHGFlg0, False)
        RoomCHG(comboR, RCHGFlg0, False)
        LessonCHG(comboL, LCHGFlg0, False)
        TeachCHG(comboT, TCHGFlg0, False)

        grdJyu.Enabled = False
        ' 39 columns: column 0 for the hidden index, columns 1–6 for the text fields, and 32 slot
        ' columns 7–38.
        grdJyu.ColumnCount = 39
        ' Row 0 carries the hidden labels, rows 1..gintJyugyo carry lessons, and the extra last
        ' row stays blank; double-clicking it adds a lesson.
        grdJyu.RowCount = 2 + gintJyugyo
        DGVRowH(grdJyu, 16)
        grdJyu.Columns(0).Visible = False
        ' These labels go into row 0, which is hidden below, so they are never displayed as a
        ' normal row.
        grdJyu(1, 0).Value = "授業ID"
        grdJyu(2, 0).Value = "先生"
        grdJyu(3, 0).Value = "科目"
        grdJyu(4, 0).Value = "クラス"
        grdJyu(5, 0).Value = "教室"
        grdJyu(6, 0).Value = "単位数"
        ToolTip1.SetToolTip(grdJyu, "「○」をドラッグすると「＜＞」連続授業の設定")

        ComboN.Enabled = False
        ComboN.Items.Clear()
        ComboN.Items.Insert(0, "未設定")


        ' Column i is labelled i-6, so column 7 shows "1" and column 38 shows "32". ComboN item k
        ' holds the text k, with item 0 "未設定", so a unit count can be used directly as
        ' SelectedIndex.
        For i = 7 To 38
            grdJyu.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdJyu.Columns(i).Resizable = DataGridViewTriState.False
            grdJyu(i, 0).Value = CStr(i - 6)
            ComboN.Items.Insert(i - 6, CStr(i - 6))
        Next
        grdJyu.Rows(0).Visible = False
        grdJyu.Rows(0).ReadOnly = True
        grdJyu.Rows(0).Selected = False

        ' The form width is always 603 divided by the font ratio, and the height is chosen below.
        Me.Width = 603 / (GSngSysFntHRatio)
        ' JyugyoYSize is saved by Resize as 15 × Height, so dividing by 15 gives the height back.
        ' A saved 9000 gives 600, which is above 445, so Height becomes 600; otherwise 445 scaled
        ' by the font ratio is used.
        If JyugyoYSize > 0 Then
            If JyugyoYSize / 15 > 445 Then
                Me.Height = 0.06666666666666667 * JyugyoYSize
            Else
                Me.Height = 445 / (GSngSysFntHRatio)
            End If
        Else
            Me.Height = 445 / (GSngSysFntHRatio)
        End If
        DGVColWidAdjust(grdJyu)
        ' sSaveRegJ, the matching call, runs in FormClosing.
        sGetRegJ()

        ' ComboN was kept disabled while its 33 items were inserted; it now stays hidden until a
        ' double-click on column 6.
        ComboN.Visible = False
        ComboN.Enabled = True
        If gintJyugyo > 0 Then
            ' Only called when at least one lesson row exists.
            subJCount(1)
        End If
        ' -1 matches no row or column index, so nothing gets the cyan highlight until a row is
        ' double-clicked.
        JNO = -1
        JCNO = -1
        ' Resize exits at once until this is True, so the explicit Resize call below is the first
        ' one that does any work.
        sFin = True
        If grdJyu.RowCount > 1 Then
            grdJyu(1, 1).Selected = True
        End If
        ' Calling Resize here computes iJYUCount and runs the first full repaint before the grid
        ' is enabled.
        frmJyugyo_Resize(Me, New System.EventArgs())
        grdJyu.Enabled = True
        grdJyu.ClearSelection()
        grdJyu(1, 1).Selected = True
        Picture1_Paint(Picture1)
        ' The guide text is shown at most once, because MESfrmJyugyo is set to 1 right after it is
        ' displayed.
        If MESfrmJyugyo = 0 Then
            gstrGuideMES(1) = "授業の登録や修正、削除などを行います。" & vbCr & vbCr &
                                                "一行で同一科目の授業を表します。" & vbCr & vbCr &
                                                "「確定授業設定ウインドウ」をクリックして確定授業として配置したり、確定を解除したり、残り駒に戻したりできます。" & vbCr & vbCr &
                                                "他の授業を表示するには、右横のスライダを操作したり、「先生サーチ」に続いて「次へ」「前へ」ボタンをクリックして下さい"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmJyugyo = 1
        End If
        grdJyu.Enabled = True
        Call MouseWheelComplete(Me, AddressOf childcontrolmousewheel)
        Call MouseEnterComplete(Me, AddressOf childcontrolmouseEnter)
    End Sub

    ''' <summary>
    ''' GridRENEW=True rewrites the stale rows' contents; False only recolours the cells and updates
    ''' the labels and buttons. Nothing is done while the form is hidden.
    ''' </summary>
    Public Overloads Sub frmJyugyo_Paint(ByVal eventSender As System.Object, ByVal GridRENEW As Boolean)
        If Me.Visible = False Then
            Exit Sub
        End If
        If grdJyu.Pasting = True Then Exit Sub
        Me.SuspendLayout()
        Dim i, j, m, o, s, x As Integer
        Dim y As DataGridViewCell


        ClassCHG(comboC, CCHGFlg0, False)
        RoomCHG(comboR, RCHGFlg0, False)
        LessonCHG(comboL, LCHGFlg0, False)
        TeachCHG(comboT, TCHGFlg0, False)

        ' When the row count no longer equals lessons + 2 (hidden row plus blank row), grdJyu_ALL
        ' runs before any cell is touched.
        If Not (grdJyu.RowCount = (gintJyugyo + 2)) Then
            grdJyu_ALL()
        End If
        grdJyu.Rows(0).Visible = False

        ' s is the row of the first selected cell, or 0 if nothing is selected, and is passed to
        ' subJCount near the end.
        If grdJyu.SelectedCells.Count > 0 Then
            s = grdJyu.SelectedCells.Item(0).RowIndex
            x = grdJyu.SelectedCells.Item(0).ColumnIndex
        Else
            s = 0
            x = 0
        End If
        If GridRENEW = True Then
            If grdJyu.FirstDisplayedScrollingRowIndex = 1 And s > iJYUCount Then
                If grdJyu.FirstDisplayedScrollingRowIndex = 1 And s > iJYUCount Then
                Else
                    Exit Sub
                End If
            End If
            ' From here to the end of the method, any runtime error skips the failing statement
            ' and execution continues with the next one.
            On Error Resume Next
            ' gintDAME and mu stay raised during the refresh and are cleared after the button
            ' states are set.
            gintDAME = 1
            mu = True
            ' This keeps the highlighted column at slot 1 or higher, never on a text column.
            If JCNO <= 6 Then JCNO = 7
            j = grdJyu.FirstDisplayedScrollingRowIndex
            o = grdJyu.FirstDisplayedScrollingRowIndex + iJYUCount - 1
            If o >= grdJyu.RowCount Then
                o = grdJyu.RowCount - 1
            Else
                If o <= bakR Then
                    bakR = j
                End If
            End If
            If j <= 0 Then j = 1

            ' Blanking the trailing row's hidden index means that, once this row holds a lesson,
            ' its index fails the match below and the row is filled.
            grdJyu(0, grdJyu.RowCount - 1).Value = ""
            With grdJyu
                For i = 1 To gintJyugyo
                    ' Column 0 caches the index the row was last drawn for, so only rows whose
                    ' cache is blank or different are rewritten. Rows that already match are
                    ' skipped.
                    If .Item(0, i).Value <> CStr(i) And i <= gintJyugyo Then
                        .Item(0, i).Value = CStr(i)
                        .Item(1, i).Value = Trim(JUGYO(i).strName)
                        ' Colour source for the name column: 0 gives black, 1 the class, 2 the
                        ' room, 3 the subject and 4 the teacher colour of CRLT(0). Any other value
                        ' leaves the current colour.
                        Select Case gintJColorFlg
                            Case 0
                                .Item(1, i).Style.ForeColor = Color.Black
                            Case 1
                                ' lngColor holds an OLE colour value, converted by
                                ' ColorTranslator.FromOle.
                                .Item(1, i).Style.ForeColor = ColorTranslator.FromOle(Class_Renamed(JUGYO(i).CRLT(0).intC).lngColor)
                            Case 2
                                .Item(1, i).Style.ForeColor = ColorTranslator.FromOle(Room(JUGYO(i).CRLT(0).intR).lngColor)
                            Case 3
                                .Item(1, i).Style.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(i).CRLT(0).intL).lngColor)
                            Case 4
                                .Item(1, i).Style.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(i).CRLT(0).intT).lngColor)
                        End Select
                        If gintTColorFlg > 0 Then
                            .Item(2, i).Style.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(i).CRLT(0).intT).lngColor)
                        Else
                            .Item(2, i).Style.ForeColor = Color.Black
                        End If
                        .Item(2, i).Value = Trim(Teach(JUGYO(i).CRLT(0).intT).strName)
                        If gintLColorFlg > 0 Then
                            .Item(3, i).Style.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(i).CRLT(0).intL).lngColor)
                        Else
                            .Item(3, i).Style.ForeColor = Color.Black
                        End If
                        .Item(3, i).Value = Trim(Lesson(JUGYO(i).CRLT(0).intL).strName)
                        If gintCColorFlg > 0 Then
                            .Item(4, i).Style.ForeColor = ColorTranslator.FromOle(Class_Renamed(JUGYO(i).CRLT(0).intC).lngColor)
                        Else
                            .Item(4, i).Style.ForeColor = Color.Black
                        End If
                        .Item(4, i).Value = Trim(Class_Renamed(JUGYO(i).CRLT(0).intC).strName)
                        If gintRColorFlg > 0 Then
                            .Item(5, i).Style.ForeColor = ColorTranslator.FromOle(Room(JUGYO(i).CRLT(0).intR).lngColor)
                        Else
                            .Item(5, i).Style.ForeColor = Color.Black
                        End If
                        .Item(5, i).Value = Trim(Room(JUGYO(i).CRLT(0).intR).strName)
                        ' Val then CStr, so a unit count of 0 shows as "0".
                        .Item(6, i).Value = CStr(Val(JUGYO(i).numMAX))
                        ' Slot m goes to column 6+m. The tens digit 1 or 3 gives plain marks and 2
                        ' or 4 gives fixed marks. The units digit 0, 1, 2 or 3 gives single,
                        ' start, middle or end. For example 31 shows "＜", 42 shows "＝" and 43
                        ' shows "≫".
                        For m = 1 To 32
                            Select Case JUGYO(i).intNKJH(m).intHOPT
                                Case 0
                                    .Item(6 + m, i).Value = ""
                                Case 10, 30
                                    .Item(6 + m, i).Value = "○"
                                Case 20, 40
                                    .Item(6 + m, i).Value = "確"
                                Case 11, 31
                                    .Item(6 + m, i).Value = "＜"
                                Case 21, 41
                                    .Item(6 + m, i).Value = "≪"
                                Case 12, 32
                                    .Item(6 + m, i).Value = "－"
                                Case 22, 42
                                    .Item(6 + m, i).Value = "＝"
                                Case 13, 33
                                    .Item(6 + m, i).Value = "＞"
                                Case 23, 43
                                    .Item(6 + m, i).Value = "≫"
                                ' Codes 14–19 and 34–39, like any code not listed, leave the
                                ' cell's existing text unchanged.
                                Case 14
                                Case 15
                                Case 16
                                Case 17
                                Case 18
                                Case 19
                                Case 34
                                Case 35
                                Case 36
                                Case 37
                                Case 38
                                Case 39
                            End Select
                        Next
                    Else

                        If .Item(0, i).Value <> CStr(i) Then
                            .Item(0, i).Value = ""
                            .Item(1, i).Value = ""
                            .Item(2, i).Value = ""
                            .Item(3, i).Value = ""
                            .Item(4, i).Value = ""
                            .Item(5, i).Value = ""
                            .Item(6, i).Value = ""

                            For m = 1 To 32
                                .Item(6 + m, i).Value = ""
                            Next
                        Else
                        End If
                    End If
                Next
            End With
        End If
        lblK(1).Text = CStr(gintJyugyo)

        ' When nothing is selected, s is 0, so subJCount(0) is called.
        If s <= gintJyugyo Then
            Call subJCount(s)
        End If
        Picture1_Paint(Picture1)
        ' Command6 is enabled while ItteCount is above 0. Command9 is disabled when ItteCountMAX
        ' is 0 or ItteCount has reached it.
        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If

        If (ItteCountMAX = 0 Or ItteCount = ItteCountMAX) Then
            Command9.Enabled = False
        Else
            Command9.Enabled = True
        End If
        mu = False


        gintDAME = 0

        ' Pink marks a blank teacher, subject, class or room cell whose CRLT(0) index is 0, in any
        ' row. Cyan marks the text columns and column JCNO of row JNO. The trailing blank row is
        ' never tinted.
        For Each R As DataGridViewRow In grdJyu.Rows
            If R.Index = JNO Then
                For Each CL As DataGridViewCell In R.Cells
                    ' AndAlso makes the RowIndex <= gintJyugyo test run before JUGYO(CL.RowIndex)
                    ' is read. Row 0 holds labels, so it is never blank there.
                    If CL.Value = "" AndAlso CL.ColumnIndex < 7 AndAlso CL.RowIndex < grdJyu.RowCount - 1 AndAlso CL.RowIndex <= gintJyugyo AndAlso
                        ((CL.ColumnIndex = 2 AndAlso JUGYO(CL.RowIndex).CRLT(0).intT = 0) OrElse
                         (CL.ColumnIndex = 3 AndAlso JUGYO(CL.RowIndex).CRLT(0).intL = 0) OrElse
                         (CL.ColumnIndex = 4 AndAlso JUGYO(CL.RowIndex).CRLT(0).intC = 0) OrElse
                         (CL.ColumnIndex = 5 AndAlso JUGYO(CL.RowIndex).CRLT(0).intR = 0)) Then
                        CL.Style.BackColor = Color.LightPink
                    Else
                        If (CL.ColumnIndex < 7 OrElse CL.ColumnIndex = JCNO) AndAlso CL.RowIndex < grdJyu.RowCount - 1 Then
                            CL.Style.BackColor = Color.LightCyan
                        Else
                            CL.Style.BackColor = grdJyu.DefaultCellStyle.BackColor
                        End If
                    End If
                Next
            Else
                For Each CL As DataGridViewCell In R.Cells
                    If CL.Value = "" AndAlso CL.ColumnIndex < 7 AndAlso CL.RowIndex < grdJyu.RowCount - 1 AndAlso CL.RowIndex <= gintJyugyo AndAlso
                        ((CL.ColumnIndex = 2 AndAlso JUGYO(CL.RowIndex).CRLT(0).intT = 0) OrElse
                         (CL.ColumnIndex = 3 AndAlso JUGYO(CL.RowIndex).CRLT(0).intL = 0) OrElse
                         (CL.ColumnIndex = 4 AndAlso JUGYO(CL.RowIndex).CRLT(0).intC = 0) OrElse
                         (CL.ColumnIndex = 5 AndAlso JUGYO(CL.RowIndex).CRLT(0).intR = 0)) Then
                        CL.Style.BackColor = Color.LightPink
                    Else
                        CL.Style.BackColor = grdJyu.DefaultCellStyle.BackColor
                    End If
                Next
            End If
        Next

        Me.ResumeLayout()
        ' Any edit still open is committed before the grid is redrawn.
        grdJyu.EndEdit()
        grdJyu.Refresh()
        Exit Sub

    End Sub

    Public Sub frmJyugyo_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If sFin = False Then
            Exit Sub
        End If
        ' Heights below 140 (2100/15) and widths below 200 (3000/15) skip the layout pass.
        If 15 * Me.Height < 2100 Then
            Exit Sub
        End If
        If 15 * Me.Width < 3000 Then
            Exit Sub
        End If
        On Error Resume Next
        ' Visible row count. For example, with grid height 200 and row height 16, Int(200 / 16)
        ' - 1 = 11.
        iJYUCount = Int(grdJyu.Height / grdJyu.Rows(0).Height) - 1
        ' Load reads this value back and divides it by 15 to restore the window height.
        JyugyoYSize = 15 * Me.Height
        Picture3.Width = grdJyu.Width
        If Me.Visible = True Then

            ' Both pictures are repainted before the grid refresh, and only while the form is
            ' visible.
            CntMake.PictY_Paint(PicY)
            CntMake.PictJ_Paint(PicJ)
            frmJyugyo_Paint(Me, True)

        End If
    End Sub
    Private Sub frmJyugyo_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' sGetRegJ, the matching call, runs in Load.
        sSaveRegJ()
    End Sub
    Private Sub grdJyu_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        grdJyu_DblClick(e.ColumnIndex, e.RowIndex)
    End Sub
    ''' <summary>
    ''' Colin and Rowin are grid coordinates. Row 0 (hidden labels) and negative rows (column
    ''' header) are ignored.
    ''' </summary>
    Private Sub grdJyu_DblClick(ByVal Colin As Integer, ByVal Rowin As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer = 0
        If Rowin < 1 Then Exit Sub
        On Error Resume Next
        ' GrdFlg is 1 only while the Leave handlers run. JNO still points at the previous row
        ' then, so a pending edit is handled before the new row is chosen.
        GrdFlg = 1
        If comboC.Visible = True Then
            comboC_Leave(comboC, New System.EventArgs())
        End If
        If comboL.Visible = True Then
            ComboL_Leave(comboL, New System.EventArgs())
        End If
        If comboR.Visible = True Then
            comboR_Leave(comboR, New System.EventArgs())
        End If
        If comboT.Visible = True Then
            comboT_Leave(comboT, New System.EventArgs())
        End If
        If ComboN.Visible = True Then
            ComboN_Leave(ComboN, New System.EventArgs())
        End If
        If TextName.Visible = True Then
            TextName_Leave(TextName, New System.EventArgs())
        End If
        GrdFlg = 0


        JNO = Rowin
        '新しい授業追加
        If JNO > gintJyugyo Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            ' sItteJ gets the new lesson's number before gintJyugyo is incremented.
            Call sItteJ(gintJyugyo + 1)
            gintJyugyo = gintJyugyo + 1
            ReDim Preserve JUGYO(gintJyugyo + 1)
            JUGYO(gintJyugyo).Initialize()
            JUGYO(gintJyugyo + 1).Initialize()
            JUGYO(0).strName = ""
            JUGYO(0).strName1 = ""
            JUGYO(0).strName2 = ""
            Call grdjyu_INS()

            ' This overwrites the Initialize call above with a fresh record. Clone copies the
            ' Integer array's values, so later edits to this lesson's iOPT leave gintKihon.iNM
            ' unchanged.
            JUGYO(gintJyugyo) = New TblAllJYUGYO(True)
            JUGYO(gintJyugyo).iOPT = CType(gintKihon.iNM.Clone(), Integer(,))
            JUGYO(gintJyugyo).strName = ""
            JUGYO(gintJyugyo).strName1 = ""
            JUGYO(gintJyugyo).strName2 = ""
            JUGYO(gintJyugyo).numMAX = 0
            ' 教科共通先生の設定を確保する
            Mid(JUGYO(gintJyugyo).CRLT(0).jFlg, 1, 1) = "○"
            ' Index 0 means unset, so the new row's teacher, subject, class and room cells are
            ' tinted pink at the next repaint.
            JUGYO(gintJyugyo).CRLT(0).intC = 0
            JUGYO(gintJyugyo).CRLT(0).intR = 0
            JUGYO(gintJyugyo).CRLT(0).intL = 0
            JUGYO(gintJyugyo).CRLT(0).intT = 0
            ' The new lesson starts with slot 1 set to code 10, shown as "○" in column 7.
            JUGYO(gintJyugyo).intNKJH(1).intJnum = 1
            JUGYO(gintJyugyo).intNKJH(1).intKnum = 1
            JUGYO(gintJyugyo).intNKJH(1).intHOPT = 10
            JNO = gintJyugyo

        Else
            'パターンートラブル
            For i = 1 To JUGYO(JNO).numMAX
                If JUGYO(JNO).intNKJH(i).intHOPT > 19 Then
                    k = 1
                    Exit For
                End If
            Next
        End If

        ' Entry 0 is kept blank. For row 1, the name prefill reads JUGYO(0), so it offers nothing.
        JUGYO(0).strName = ""
        JUGYO(0).strName1 = ""
        JUGYO(0).strName2 = ""
        JUGYO(0).CRLT(0).intC = 0
        JUGYO(0).CRLT(0).intR = 0
        JUGYO(0).CRLT(0).intL = 0
        JUGYO(0).CRLT(0).intT = 0
        ' The warning appears only for the teacher, subject, class and room columns, only when k
        ' was set, and only while gintGuideMSG is 0.
        If Colin > 1 And Colin < 6 And k = 1 And gintGuideMSG = 0 Then
            Call MessageBox.Show(mdi2020.Instance,
                    "この変更を行うと配置済みの確定授業が外れます。" & vbCr & "変更後に確定授業としてもう一度配置し直しててください。" & vbCr & vbCr &
                    "表示＆その他オプションの「ガイドメッセージを表示しない」にチェックを付けるとメッセージ表示を省略できます")
        End If

        Select Case Colin
            Case 0
            Case 1
                If JNO > 0 Then
                    '表示名の設定
                    If grdJyu(Colin, Rowin).Value = "" Then
                        If Trim(JUGYO(JNO - 1).strName) <> "" Then
                            TextName.Text = Trim(JUGYO(JNO - 1).strName)
                        End If
                    Else
                        TextName.Text = grdJyu(Colin, Rowin).Value
                    End If
                    ' The display rectangle is relative to the grid, so the grid's own position is
                    ' added to place the box over the cell.
                    TextName.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    TextName.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If TextName.Width < grdJyu.Columns(1).Width Then
                        TextName.Width = grdJyu.Columns(1).Width + 6
                    End If
                    TextName.Visible = True
                    'ここまで
                    MainAndSub.Text_Sel(TextName)
                End If

            Case 2
                If JNO > 0 Then
                    TeachCHG(comboT, TCHGFlg0, False)
                    '2003.01.23　表示位置の設定を強化しました
                    comboT.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboT.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    'ここまで
                    If comboT.Items.Count <= gintTeach Then
                        TCHGFlg0 = -1
                        TeachCHG(comboT, TCHGFlg0, False)
                    End If
                    If comboT.Width < grdJyu.Columns(2).Width Then
                        comboT.Width = grdJyu.Columns(2).Width + 6
                    End If
                    comboT.Visible = True
                    ' Index 0 means unset, and then the current combo selection is left as it is.
                    If JUGYO(JNO).CRLT(0).intT > 0 Then
                        comboT.SelectedIndex = JUGYO(JNO).CRLT(0).intT
                    End If
                    comboT.Focus()
                End If

            Case 3
                If JNO > 0 Then
                    LessonCHG(comboL, LCHGFlg0, False)
                    '2003.01.23　表示位置の設定を強化しました
                    comboL.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboL.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    'ここまで
                    If comboL.Items.Count <= gintLesson Then
                        LCHGFlg0 = -1
                        LessonCHG(comboL, LCHGFlg0, False)
                    End If
                    If comboL.Width < grdJyu.Columns(3).Width Then
                        comboL.Width = grdJyu.Columns(3).Width + 6
                    End If
                    comboL.Visible = True
                    If JUGYO(JNO).CRLT(0).intL > 0 Then
                        comboL.SelectedIndex = JUGYO(JNO).CRLT(0).intL
                    End If
                    comboL.Focus()
                End If

            Case 4
                If JNO > 0 Then
                    ClassCHG(comboC, CCHGFlg0, False)
                    '2003.01.23　表示位置の設定を強化しました
                    comboC.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboC.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    'ここまで
                    If comboC.Items.Count <= gintClass Then
                        CCHGFlg0 = -1
                        ClassCHG(comboC, CCHGFlg0, False)
                    End If
                    If comboC.Width < grdJyu.Columns(4).Width Then
                        comboC.Width = grdJyu.Columns(4).Width + 2
                    End If
                    comboC.Visible = True
                    If JUGYO(JNO).CRLT(0).intC > 0 Then
                        comboC.SelectedIndex = JUGYO(JNO).CRLT(0).intC
                    End If
                    comboC.Focus()
                End If

            Case 5
                If JNO > 0 Then
                    RoomCHG(comboR, RCHGFlg0, False)
                    '2003.01.23　表示位置の設定を強化しました
                    comboR.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboR.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    'ここまで
                    If comboR.Items.Count <= gintRoom Then
                        RCHGFlg0 = -1
                        RoomCHG(comboR, RCHGFlg0, False)
                    End If
                    comboR.Width = grdJyu.Columns(5).Width + 2
                    comboR.Visible = True
                    If JUGYO(JNO).CRLT(0).intR > 0 Then
                        comboR.SelectedIndex = JUGYO(JNO).CRLT(0).intR
                    End If
                    comboR.Focus()
                End If

            Case 6
                If JNO > 0 Then
                    '2003.01.23　表示位置の設定を強化しました
                    ComboN.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    ComboN.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    'ここまで
                    ComboN.Visible = True
                    ' This works because ComboN item k holds the number k, as set in Load.
                    If JUGYO(JNO).numMAX > 0 Then
                        ComboN.SelectedIndex = JUGYO(JNO).numMAX
                    End If
                    ComboN.Focus()
                End If

            Case 7 To 38

                If JNO > 0 Then
                    ' j is the slot number. For example, column 12 gives slot 6, which is an error
                    ' when numMAX is 4. Otherwise a slot click does nothing here.
                    j = Colin - 6
                    If j > JUGYO(JNO).numMAX Then
                        Call MessageBox.Show(mdi2020.Instance, "指定した単位数を超えています", "警告",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Select
                    End If

                End If

        End Select

    End Sub
    Private Sub grdJyu_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDown
        MouseFlg = 1
        ' COLI and ROWI are updated only for slot columns in lesson rows. Presses elsewhere keep
        ' the previous values.
        If e.RowIndex > 0 And e.ColumnIndex > 6 Then
            COLI = e.ColumnIndex
            ROWI = e.RowIndex
        End If

    End Sub

End Class
