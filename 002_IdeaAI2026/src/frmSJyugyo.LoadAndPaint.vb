' Loads, repaints and resizes the editor for one combined-lesson entry, Sentaku(SNo), whose rows
' are shown in grdSJyu. Load resets the four filter flags and builds header row 0 and the 32
' period columns. It then chooses entry 1 when any exist and calls frmSJyugyo_Paint directly,
' followed by a simulated left click on the first period cell. Paint syncs the row count,
' refreshes the combos and calls GridRenew for the data rows, then fills the teacher and class
' summary labels. The shared fields SNo, JCNO, sFin, MouseFlg, COLI and ROWI link these routines.
' sFin is False while Paint rebuilds the form, so Resize does nothing during that time.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Partial Public Class frmSJyugyo
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"
#End Region

    ''' <summary>
    ''' The form stays disabled for the whole setup, so no user input reaches half-built controls;
    ''' it is enabled again only after the guide message and the mouse hooks.
    ''' </summary>
    Private Sub frmSJyugyo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Enabled = False

        ' Each filter flag is set to -1 before the four refresh calls below receive it.
        CCHGFlg0 = -1
        RCHGFlg0 = -1
        LCHGFlg0 = -1
        TCHGFlg0 = -1
        MouseFlg = 0

        SentakuCHG()

        ClassCHG(comboC, CCHGFlg0, False)
        RoomCHG(comboR, RCHGFlg0, False)
        LessonCHG(comboL, LCHGFlg0, False)
        TeachCHG(comboT, TCHGFlg0, False)
        ' Row 0 holds the header captions as cell values; Paint and GridRenew hide it later.
        grdSJyu.RowCount = 1
        FandS.DGVRowH(grdSJyu, 16)
        ' Column 0 holds each row's number as text, and GridRenew compares it to decide whether a
        ' row needs refilling.
        grdSJyu.Columns.Item(0).Visible = False
        grdSJyu.Item(1, 0).Value = "授業ID"
        grdSJyu.Item(2, 0).Value = "先生"
        grdSJyu.Item(3, 0).Value = "科目"
        grdSJyu.Item(4, 0).Value = "クラス"
        grdSJyu.Item(5, 0).Value = "教室"
        grdSJyu.Item(6, 0).Value = "時数"
        ToolTip1.SetToolTip(Me.grdSJyu, "選択科目ごとに授業の組み合わせを設定します")
        ComboN.Enabled = False
        ComboN.Items.Clear()
        ComboN.Items.Insert(0, "未設定")
        Dim II As Integer

        ' Columns 8 to 39 are the 32 period columns, and column II shows II-7 (column 8 shows "1",
        ' column 39 shows "32"). ComboN gets the same numbers at index II-7 after "未設定" at index
        ' 0, so index n stands for the count n.
        For II = 8 To 39
            grdSJyu.Columns.Item(II).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdSJyu.Columns.Item(II).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdSJyu.Item(II, 0).Value = CStr(II - 7)
            ComboN.Items.Insert(II - 7, CStr(II - 7))
        Next II
        Me.Width = 527
        ' Resize stores SentakYSize as 15 times the pixel height, so multiplying by 1/15 restores
        ' pixels (6000 gives 400); otherwise 380 is scaled by the system font ratio.
        If SentakYSize > 0 Then
            Me.Height = 0.06666666666666667 * SentakYSize
        Else
            Me.Height = 380 / GSngSysFntHRatio
        End If

        ComboN.Visible = True
        ComboN.Enabled = True
        ' With at least one entry, entry 1 is chosen and the grid gets intCRLTMAX+2 rows: header
        ' row 0, data rows 1..intCRLTMAX and one blank row (intCRLTMAX=3 gives 5 rows). With none,
        ' SNo=-1 makes Paint exit early.
        If gintSJyugyo > 0 Then
            SNo = 1
            grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
            _Command3_0.Enabled = True
            ComboS.SelectedIndex = 1
            ComboN.SelectedIndex = Sentaku(SNo).numMAX
        Else
            _Command3_0.Enabled = False
            SNo = -1
        End If
        sGetRegS()
        ' The flag stays True across the direct paint call and the synthetic clicks, and is
        ' cleared right after them.
        PreventDoublePainted = True
        frmSJyugyo_Paint(Me)
        ' The guard makes sure row 1 and column 8 exist. The MouseDown/MouseUp pair on column 8,
        ' row 1 imitates a left click on the first period cell, so CellMouseDown stores COLI=8 and
        ' ROWI=1.
        If grdSJyu.RowCount > 1 AndAlso grdSJyu.ColumnCount > 7 Then
            grdSJyu.ClearSelection()
            grdSJyu.Item(1, 1).Selected = True
            grdSJyu_CellMouseDown(grdSJyu, New DataGridViewCellMouseEventArgs(8, 1, 1, 1, New MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 1, 1, 0)))
            grdSJyu_CellMouseUp(grdSJyu, New DataGridViewCellMouseEventArgs(8, 1, 1, 1, New MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 1, 1, 0)))
        End If
        PreventDoublePainted = False
        ' From here on Resize is allowed to recompute sizes.
        sFin = True
        ' The guide text is shown only while MESfrmSJyugyo is 0, and setting it to 1 afterwards
        ' stops it from appearing on later loads.
        If MESfrmSJyugyo = 0 Then
            gstrGuideMES(1) = "選択・合同・展開・ＴＴ授業の登録や修正、削除などを行います。" & vbCr & vbCr & _
                                "一度に表示される明細の組み合わせが一緒に授業される授業になります、○印のありなしで授業のありなしとなります。" & vbCr & vbCr & _
                                "「確定授業設定ウインドウ」をクリックして確定授業として配置したり、確定を解除したり、残り駒に戻したりできます。" & vbCr & vbCr & _
                                "他の選択授業を表示するには、「選択授業Jump」や「次へ」「前へ」ボタンをクリックして下さい"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmSJyugyo = 1
        End If

        Me.Enabled = True

        ' マウスホイール、マウスON時のフォーカス設定
        FandS.MouseWheelComplete(Me, AddressOf childcontrolmousewheel)
        FandS.MouseEnterComplete(Me, AddressOf childcontrolmouseEnter)

    End Sub

    ''' <summary>
    ''' Of the values read here, only MouseFlg is used by this handler; it is 1 while pressed, 2 on
    ''' any move (pressed or not) and 0 on release.
    ''' </summary>
    Private Sub frmSJyugyo_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        MouseFlg = 1
    End Sub

    Private Sub frmSJyugyo_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        MouseFlg = 2
    End Sub

    Private Sub frmSJyugyo_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        MouseFlg = 0
    End Sub


    ''' <summary>
    ''' This is a public routine called with only a sender, not a Paint event handler; it rebuilds
    ''' every control that describes Sentaku(SNo).
    ''' </summary>
    Public Sub frmSJyugyo_Paint(ByVal eventSender As System.Object)
        Dim i As Integer, X As Integer, y As Integer
        Dim intTeachCount As Integer
        Dim intClassCount As Integer
        Dim CRz As Integer
        Dim FS1 As Integer, FS2 As Integer
        Dim JCount As Integer, CCount As Integer
        Dim TCount As Integer, kCount As Integer
        Dim FirstKJazn As Integer, KWREC As Integer
        Dim ClassFirstKJazn As Integer, ClassKWREC As Integer
        Dim TZero As Integer

        Try

            ' The row count is re-synced because SNo may point to a different entry than the last
            ' call, with a different intCRLTMAX.
            If SNo >= 0 AndAlso grdSJyu.RowCount <> Sentaku(SNo).intCRLTMAX + 2 Then grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2

            ' Resize checks sFin, so it is skipped until either the early exit or the later reset
            ' sets it back to True.
            sFin = False
            Me.SuspendLayout()
            SentakuCHG()

            ClassCHG(comboC, CCHGFlg0, False)
            RoomCHG(comboR, RCHGFlg0, False)
            LessonCHG(comboL, LCHGFlg0, False)
            TeachCHG(comboT, TCHGFlg0, False)
            ' With no entry there is nothing to show, so layout resumes, the header row is hidden
            ' and the routine returns.
            If grdSJyu.RowCount < 1 OrElse SNo < 0 Then
                Me.ResumeLayout()
                grdSJyu.Rows(0).Visible = False
                sFin = True
                Exit Sub
            End If
            If SNo > 0 Then
                _Command3_0.Enabled = True
            Else
                _Command3_0.Enabled = False
            End If

            ' JCNO is the highlighted period column, and it is kept at 8 or above so it always
            ' points at a period column.
            If JCNO <= 7 Then JCNO = 8


            ' ComboN is turned off around the assignment and back on afterwards, so its index
            ' follows the entry's numMAX.
            If ComboN.SelectedIndex <> Sentaku(SNo).numMAX Then
                ComboN.Enabled = False
                ComboN.SelectedIndex = Sentaku(SNo).numMAX
                ComboN.Enabled = True
            End If
            TextRY1.Text = Sentaku(SNo).strName1
            TextRY2.Text = Sentaku(SNo).strName2


            ' The entry colour is used only when colouring is switched on; lngColor 0 falls back
            ' to black, and any other value is read as an OLE colour.
            If gintSColorFlg > 0 Then
                Command9.Enabled = True
                If Sentaku(SNo).lngColor = 0 Then
                    ComboS.ForeColor = Color.Black
                Else
                    ComboS.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(SNo).lngColor)
                End If
            Else
                Command9.Enabled = False
                ComboS.ForeColor = Color.Black
            End If
            ' FindStringExact returns -1 when nothing matches, and the > 0 test also skips a match
            ' at index 0.
            If ComboZ.FindStringExact(Sentaku(SNo).JName(0)) > 0 Then
                ComboZ.SelectedIndex = ComboZ.FindStringExact(Sentaku(SNo).JName(0))
            End If

            ' The refresh covers every row except header row 0.
            FS1 = 1
            FS2 = grdSJyu.RowCount - 1

            GridRenew(FS1, FS2)

            If grdSJyu.RowCount > 0 Then
                grdSJyu.Rows(0).Visible = False
            End If


            ' The selected row decides which teacher and class the labels describe; a header-row
            ' selection or no selection falls back to row 1.
            Dim intSelectedRowIndex As Integer
            If grdSJyu.SelectedCells.Count > 0 Then
                intSelectedRowIndex = grdSJyu.SelectedCells(0).RowIndex
                If intSelectedRowIndex <= 0 AndAlso grdSJyu.RowCount > 1 Then intSelectedRowIndex = 1
            Else
                intSelectedRowIndex = 1
            End If
            ' X is the row's class index and y its teacher index, both taken from the CRLT record.
            X = Sentaku(SNo).CRLT(intSelectedRowIndex).intC
            y = Sentaku(SNo).CRLT(intSelectedRowIndex).intT
            CRz = Sentaku(SNo).numMAX

            ' The parentheses around y pass a copy of it, so the call cannot change y; the other
            ' arguments come back filled for the labels.
            intTeachCount = fTJcheck((y), KWREC, TCount, JCount, FirstKJazn, TZero)

            ' The label turns red (OLE 255) when the teacher has counted lessons and TZero is not
            ' 1; otherwise it takes the other OLE value.
            If intTeachCount > 0 AndAlso Not TZero = 1 Then
                _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
            Else
                _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
            End If
            ' A name is shown only for a valid teacher index from 1 to gintTeach.
            If y <= gintTeach And y > 0 Then
                _lblT_0.Text = Trim(Teach(y).strName) & "先生の授業"
            Else
                _lblT_0.Text = ""
            End If


            _lblT_1.Text = CStr(TCount) & " / " & CStr(JCount)


            ' X is passed in parentheses as a copy in the same way; the class label below follows
            ' the same red-or-default rule.
            intClassCount = fCJcheck((X), ClassKWREC, CCount, kCount, ClassFirstKJazn)

            If intClassCount > 0 Then
                _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
            Else
                _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
            End If
            If X <= gintClass And X > 0 Then
                _lblC_0.Text = Trim(Class_Renamed(X).strName) & " の授業"
            Else
                _lblC_0.Text = ""
            End If


            _lblC_1.Text = CStr(CCount) & " / " & CStr(kCount)


            _lblK_1.Text = CStr(gintSJyugyo)


            Picture1_Paint(Picture1)

            ' The enabled state of the two buttons follows where ItteCount sits between 0 and
            ' ItteCountMAX.
            If ItteCount > 0 Then
                Command6.Enabled = True
            Else
                Command6.Enabled = False
            End If
            If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
                Command7.Enabled = False
            Else
                Command7.Enabled = True
            End If

            '表示がおかしくなるので見出し行をもう一度設定
            grdSJyu.Item(1, 0).Value = "授業ID"
            grdSJyu.Item(2, 0).Value = "先生"
            grdSJyu.Item(3, 0).Value = "科目"
            grdSJyu.Item(4, 0).Value = "クラス"
            grdSJyu.Item(5, 0).Value = "教室"
            grdSJyu.Item(6, 0).Value = "時数"

            ' Centering, wrapping and the period numbers 1 to 32 are applied again to columns 8 to
            ' 39.
            For i = 8 To 39
                grdSJyu.Columns.Item(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                grdSJyu.Columns.Item(i).DefaultCellStyle.WrapMode = DataGridViewTriState.True
                grdSJyu.Item(i, 0).Value = CStr(i - 7)
            Next i

            sFin = True

            '選択IDの中身によってComboBoxを準備する
            '8限目以上に設定可能にする
            SenPrepare()

            '除外時数があれば色を変える
            If Sentaku(SNo).DisabledJnums IsNot Nothing AndAlso Sentaku(SNo).DisabledJnums.Count > 0 Then
                ComboN.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
            Else
                ComboN.BackColor = Color.White
            End If

            ' ResumeLayout(True) runs the layout that was held back, and Refresh repaints at once.
            Me.ResumeLayout(True)
            Me.Refresh()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' A row is refilled only when its column 0 text differs from its row number. A row already
    ''' marked keeps its values and has only its period highlighting redrawn, which is how moving
    ''' JCNO updates the display cheaply.
    ''' </summary>
    Private Sub GridRenew(ByVal igrdST As Integer, ByVal igrdED As Integer)
        Dim i As Integer, j As Integer
        Dim Row As Integer
        Dim iColor As Integer

        ' The group checkbox and the group panel both follow bolGroupEnabled.
        If Sentaku(SNo).bolGroupEnabled = True Then
            ChkGroup.Checked = True
            JyuGroup.Visible = True
        Else
            ChkGroup.Checked = False
            JyuGroup.Visible = False
        End If

        For Row = igrdST To igrdED

            If grdSJyu.Item(0, Row).Value <> CStr(Row) And Row <= Sentaku(SNo).intCRLTMAX Then
                grdSJyu.Item(0, Row).Value = CStr(Row)
                grdSJyu.Item(1, Row).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                grdSJyu.Item(1, Row).Value = Trim(Sentaku(SNo).JName(Row))
                ' gintJColorFlg chooses which master list colours the ID text: 0 black, 1 class, 2
                ' room, 3 lesson, 4 teacher. Any other value leaves the foreground unchanged.
                Select Case gintJColorFlg
                    Case 0
                        grdSJyu.Item(1, Row).Style.ForeColor = Color.Black
                    Case 1
                        iColor = Class_Renamed(Sentaku(SNo).CRLT(Row).intC).lngColor
                        grdSJyu.Item(1, Row).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(iColor)
                    Case 2
                        iColor = Room(Sentaku(SNo).CRLT(Row).intR).lngColor
                        grdSJyu.Item(1, Row).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(iColor)
                    Case 3
                        iColor = Lesson(Sentaku(SNo).CRLT(Row).intL).lngColor
                        grdSJyu.Item(1, Row).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(iColor)
                    Case 4
                        iColor = Teach(Sentaku(SNo).CRLT(Row).intT).lngColor
                        grdSJyu.Item(1, Row).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(iColor)
                End Select


                ' An index of 0 or one above gintTeach gets a pink cell and is written back into
                ' Sentaku as 0, so Teach(0) supplies the colour and name. The lesson, class and
                ' room columns below follow the same rule.
                If Sentaku(SNo).CRLT(Row).intT = 0 Or Sentaku(SNo).CRLT(Row).intT > gintTeach Then
                    grdSJyu.Item(2, Row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    Sentaku(SNo).CRLT(Row).intT = 0
                Else
                    grdSJyu.Item(2, Row).Style.BackColor = System.Drawing.SystemColors.Window
                End If

                If gintTColorFlg > 0 Then
                    grdSJyu.Item(2, Row).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(Sentaku(SNo).CRLT(Row).intT).lngColor)
                Else
                    grdSJyu.Item(2, Row).Style.ForeColor = Color.Black
                End If
                grdSJyu.Item(2, Row).Value = Trim(Teach(Sentaku(SNo).CRLT(Row).intT).strName)

                If (Sentaku(SNo).CRLT(Row).intL = 0) Or (Sentaku(SNo).CRLT(Row).intL > gintLesson) Then
                    grdSJyu.Item(3, Row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    Sentaku(SNo).CRLT(Row).intL = 0
                Else
                    grdSJyu.Item(3, Row).Style.BackColor = System.Drawing.SystemColors.Window
                End If
                If gintLColorFlg > 0 Then
                    grdSJyu.Item(3, Row).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(Sentaku(SNo).CRLT(Row).intL).lngColor)
                Else
                    grdSJyu.Item(3, Row).Style.ForeColor = Color.Black
                End If
                grdSJyu.Item(3, Row).Value = Trim(Lesson(Sentaku(SNo).CRLT(Row).intL).strName)

                If Sentaku(SNo).CRLT(Row).intC = 0 Or Sentaku(SNo).CRLT(Row).intC > gintClass Then
                    grdSJyu.Item(4, Row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    Sentaku(SNo).CRLT(Row).intC = 0
                Else
                    grdSJyu.Item(4, Row).Style.BackColor = System.Drawing.SystemColors.Window
                End If
                If gintCColorFlg > 0 Then
                    grdSJyu.Item(4, Row).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(Sentaku(SNo).CRLT(Row).intC).lngColor)
                Else
                    grdSJyu.Item(4, Row).Style.ForeColor = Color.Black
                End If
                grdSJyu.Item(4, Row).Value = Trim(Class_Renamed(Sentaku(SNo).CRLT(Row).intC).strName)

                If Sentaku(SNo).CRLT(Row).intR = 0 Or Sentaku(SNo).CRLT(Row).intR > gintRoom Then
                    grdSJyu.Item(5, Row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    Sentaku(SNo).CRLT(Row).intR = 0
                Else
                    grdSJyu.Item(5, Row).Style.BackColor = System.Drawing.SystemColors.Window
                End If
                If gintRColorFlg > 0 Then
                    grdSJyu.Item(5, Row).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Sentaku(SNo).CRLT(Row).intR).lngColor)
                Else
                    grdSJyu.Item(5, Row).Style.ForeColor = Color.Black
                End If
                grdSJyu.Item(5, Row).Value = Trim(Room(Sentaku(SNo).CRLT(Row).intR).strName)
                j = 0
                ' Column 7 shows the row's intG value.
                grdSJyu.Item(7, Row).Value = CStr(Sentaku(SNo).CRLT(Row).intG)
                j = 0
                ' jFlg holds one character per period, and "○" at position i means the row takes
                ' part in period i. The symbol shown depends on intNKJH(i).intHOPT (for example 20
                ' shows "確", and 0 or 1 shows blank), but every "○" adds to j. Any intHOPT value
                ' not listed leaves the cell as it was.
                For i = 1 To 32
                    ' Cells in column JCNO are shaded yellow for rows 1 to RowCount-2 and for row
                    ' intCRLTMAX. With intCRLTMAX=3 and 5 rows, rows 1-3 are shaded and blank row
                    ' 4 is not.
                    If JCNO = 7 + i And Row > 0 And (Row < grdSJyu.RowCount - 1 Or Row = Sentaku(SNo).intCRLTMAX) Then
                        grdSJyu.Item(7 + i, Row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
                    Else
                        grdSJyu.Item(7 + i, Row).Style.BackColor = System.Drawing.SystemColors.Window
                    End If
                    If Mid(Sentaku(SNo).CRLT(Row).jFlg, i, 1) = "○" Then
                        Select Case Sentaku(SNo).intNKJH(i).intHOPT
                            Case 0, 1
                                grdSJyu.Item(7 + i, Row).Value = ""
                            Case 10, 30
                                grdSJyu.Item(7 + i, Row).Value = "○"
                            Case 11, 31
                                grdSJyu.Item(7 + i, Row).Value = "＜"
                            Case 12, 32
                                grdSJyu.Item(7 + i, Row).Value = "－"
                            Case 13, 33
                                grdSJyu.Item(7 + i, Row).Value = "＞"
                            Case 20, 40
                                grdSJyu.Item(7 + i, Row).Value = "確"
                            Case 21, 41
                                grdSJyu.Item(7 + i, Row).Value = "≪"
                            Case 22, 42
                                grdSJyu.Item(7 + i, Row).Value = "＝"
                            Case 23, 43
                                grdSJyu.Item(7 + i, Row).Value = "≫"
                        End Select
                        j = j + 1
                    Else
                        grdSJyu.Item(7 + i, Row).Value = ""
                    End If
                Next i

                ' Column 6 (時数) shows j, the number of "○" periods; for example, three marks give
                ' "3".
                grdSJyu.Item(6, Row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
                grdSJyu.Item(6, Row).Value = CStr(j)

            ElseIf grdSJyu.Item(0, Row).Value <> CStr(Row) And Row > Sentaku(SNo).intCRLTMAX Then
                grdSJyu.Item(0, Row).Value = CStr(Row)
                grdSJyu.Item(1, Row).Value = ""
                grdSJyu.Item(2, Row).Value = ""
                grdSJyu.Item(3, Row).Value = ""
                grdSJyu.Item(4, Row).Value = ""
                grdSJyu.Item(5, Row).Value = ""
                For i = 1 To 32
                    grdSJyu.Item(7 + i, Row).Value = ""
                    If JCNO = 7 + i And Row > 0 And (Row < grdSJyu.RowCount - 1 Or Row = Sentaku(SNo).intCRLTMAX) Then
                        grdSJyu.Item(7 + i, Row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
                    Else
                        grdSJyu.Item(7 + i, Row).Style.BackColor = System.Drawing.SystemColors.Window
                    End If
                Next i
            Else

                For i = 1 To 32
                    If JCNO = 7 + i And Row > 0 And (Row < grdSJyu.RowCount - 1 Or Row = Sentaku(SNo).intCRLTMAX) Then
                        grdSJyu.Item(7 + i, Row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
                    Else
                        grdSJyu.Item(7 + i, Row).Style.BackColor = System.Drawing.SystemColors.Window
                    End If
                Next i
            End If
        Next Row

        ' Row 0 is hidden again after DGVHead runs.
        DGVHead(grdSJyu)
        grdSJyu.Rows(0).Visible = False
    End Sub


    ''' <summary>
    ''' The 15 factor turns pixels into twips, so the checks skip Resize while Paint runs and when
    ''' the form is under 140 pixels high or 200 pixels wide.
    ''' </summary>
    Public Sub frmSJyugyo_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If sFin = False Then Exit Sub
        If 15 * Me.Height < 2100 Then Exit Sub
        If 15 * Me.Width < 3000 Then Exit Sub

        Try
            ' This estimates how many rows fit: a grid 300 pixels high with a 9 pt font gives
            ' Int(15*300/9/22) = 22, minus 1 = 21.
            iJYUCount = Int(15 * grdSJyu.Height / grdSJyu.Font.SizeInPoints / 22) - 1

            ' Stored in twips, which Load divides by 15 on the next open.
            SentakYSize = 15 * Me.Height
            If Me.Visible = True Then

                ' The two picture boxes are repainted only while the form is visible.
                CntMake.PictY_Paint(PicY)
                CntMake.PictJ_Paint(PicJ)

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmSJyugyo_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        ' Saving happens on close, and any error is ignored, so closing always goes ahead.
        Try
            sSaveRegS()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' MouseFlg is always set, but COLI and ROWI change only for data rows and columns above 0, so
    ''' clicks on the header or column 0 keep the previous cell.
    ''' </summary>
    Private Sub grdSJyu_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSJyu.CellMouseDown
        MouseFlg = 1
        If e.RowIndex > 0 And e.ColumnIndex > 0 Then
            COLI = e.ColumnIndex
            ROWI = e.RowIndex
        End If
    End Sub

    ''' <summary>
    ''' Only left double-clicks on data rows are passed on, with their column and row, to
    ''' grdSJyu_DblClick.
    ''' </summary>
    Private Sub grdSJyu_CellMouseDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSJyu.CellMouseDoubleClick
        If e.RowIndex > 0 AndAlso e.Button = System.Windows.Forms.MouseButtons.Left Then
            grdSJyu_DblClick(e.ColumnIndex, e.RowIndex)
        End If
    End Sub

End Class
