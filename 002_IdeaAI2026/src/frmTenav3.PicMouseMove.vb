' Tracks the mouse over the timetable grid drawn into Pic1's bitmap. Each move turns the pixel
' position into cell indices and moves the column and row header highlights to that cell, and
' leaving the box clears them. HeaderOfGx and HeaderOFGy hold the highlighted column and row,
' shared by both handlers, with 0 meaning none. While a selected item (TeDDS) is dragged with only
' the left button held, the move handler copies the item into TEACHTeNA and runs sTeianGO once per
' press. It then repaints the affected row and scrolls Hbar near the side edges. Otherwise it
' builds a tooltip for the cell, choosing lookup tables by the row kind found in Tenav3tblVI.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class frmTenav3
	Inherits System.Windows.Forms.Form
    'レースコントロールドラッグ用

    Private Sub LocationPointerDelete() 'sub新規
        ' Draws straight into Pic1's backing bitmap, so nothing shows until Refresh; the Using
        ' block disposes the Graphics on every path.
        Using pibG As Graphics = Graphics.FromImage(Pic1.Image)
            pibG.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            ' Acts only when a highlight exists. Each position is saved and zeroed before Disp1
            ' repaints the old column and row, so any read of the globals during that repaint sees
            ' no active header, and a second call does nothing.
            If HeaderOfGx > 0 OrElse HeaderOFGy > 0 Then
                Dim OldxMS As Integer = HeaderOfGx
                Dim OldyMS As Integer = HeaderOFGy
                HeaderOfGx = 0
                HeaderOFGy = 0
                Disp1(OldxMS, 0, 0, pibG)
                Disp1(0, OldyMS, 0, pibG)
                Pic1.Refresh()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Leaving the box removes both header highlights, so no stale column or row stays marked.
    ''' </summary>
    Private Sub Pic1_MouseLeave(ByVal eventSender As Object,
                                ByVal eventArgs As System.EventArgs) Handles Pic1.MouseLeave
        '"原縦軸影・原横軸影消し
        LocationPointerDelete()
    End Sub

    ''' <summary>
    ''' Runs in stages: guards and capture, pixel-to-cell conversion, header highlight or drag
    ''' handling, then the tooltip. A handled drag returns early, so the tooltip is only rebuilt
    ''' when no qualifying drag is under way.
    ''' </summary>
    Private Sub Pic1_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseMove
        ' Re-entrancy flag kept across calls. It is set before any work and cleared on each later
        ' exit, so a MouseMove raised while Application.DoEvents runs below returns at once
        ' instead of nesting.
        Static vu As Boolean
        Dim X As Single
        Dim Y As Single
        Dim Button As Integer
        Dim Shift As Integer
        Dim cntn As Integer
        Dim OldxM As Single
        Dim OldyM As Single
        Dim ArNo As Integer
        Dim RmNo As Integer
        Dim k As Integer
        Dim C As Integer
        Dim CRLTno As Integer
        Dim R As Integer
        Dim L As Integer
        Dim strHint As String
        Dim t0 As Integer
        Dim m As Integer
        Dim c4 As System.Drawing.Graphics
        Dim D As Integer
        Dim Hr As Integer
        Dim CL As Integer
        Dim SN As Integer
        Dim SN2 As Integer
        Dim SK As Integer
        Dim ikhp As Integer
        Dim t3 As Integer

        ' Integer-dividing the button flags by &H100000, the Left value, gives 1 for left alone, 2
        ' for right alone and 3 for left plus right, so the later test Button = 1 accepts only a
        ' plain left drag.
        Button = Control.MouseButtons \ &H100000

        'shiftキー?
        Shift = Math.Abs(CInt((Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))

        X = eventArgs.X
        Y = eventArgs.Y

        cntn = eventSender.Tag

        '別の表示画面で実行中ならドラッグキャプチャを解除
        If GSTR_CurrentActiveChild <> Me.Name Then
            ' Another child window is current, so this form gives up any capture it holds but
            ' still goes on handling the move.
            Pic1.Capture = False
        End If

        '範囲外ならキャプチャを開放してexit
        If Not Pic1.ClientRectangle.Contains(eventArgs.Location) Then
            ' Under capture a move can report points outside the box; those are ignored and
            ' capture is dropped.
            Pic1.Capture = False
            Exit Sub
        End If

        If Me.Enabled = False Then Exit Sub

        ' Skips moves that arrive while an earlier call is still inside this handler.
        If vu = True Then Exit Sub 'ＮＯＷＴＡＰ！！

        If Y < 0 Then Pic1.Capture = False : Exit Sub 'エキストラ時、下クライアント領域に差出したとき落ちるのを回避

        vu = True
        ' From here a failing statement is skipped rather than ending the handler.
        On Error Resume Next
        ' Capture is taken only for a left press on the active MDI child strictly inside the box,
        ' so moves keep arriving here if the pointer leaves during a drag.
        If eventArgs.Button = Windows.Forms.MouseButtons.Left And Me Is mdi2020.Instance.ActiveMdiChild AndAlso Me.Enabled AndAlso
           X > 0 AndAlso X < Pic1.Width AndAlso Y > 0 AndAlso Y < Pic1.Height Then
            Pic1.Capture = True
        End If


        ' Shift is 1 when the Shift key is held and 0 otherwise, the Abs of the -1 that CInt gives
        ' for True.
        TeDDS.Shift = Shift
        '  ●●---カレント座標値を[画面付近の数字]に変換---●●
        OldxM = curOptLesxM       '割り込み座標変換対応
        OldyM = curOptLesyM         '割り込み座標変換対応
        ArNo = 1
        ' The floor of pixel over cell size gives the screen column, e.g. X=95 with Xdiff=30 gives
        ' 3. The previous indices were saved just above, before being replaced.
        curOptLesxM = CInt((Int(X / Xdiff)))
        If curOptLesxM < 0 Then curOptLesxM = 0

        ' The row index is not clamped like the column; the earlier Contains check already keeps Y
        ' at 0 or above.
        curOptLesyM = CInt((Int(Y / Ydiff)))
        ' CShort(True) is -1, so t3 is curOptLesyMS + Ystart - 1 when curOptLesyMS is nonzero and
        ' 0 otherwise. With curOptLesyMS=3 and Ystart=2, (1-3-2)*-1 = 4.
        t3 = (1 - curOptLesyMS - Ystart) * CShort(curOptLesyMS <> 0)
        '   ●●---ドラッグ時の後処理---●●
        If Pic1.Image Is Nothing Then    '図未描画なら表示して終了
            ' With no bitmap there is nothing to highlight, so ClsP is called and the handler
            ' leaves, clearing vu itself.
            Call ClsP(Pic1)
            Application.DoEvents()
            vu = False
            Exit Sub
        Else
            ' c4 draws into the same bitmap for the rest of the handler and is disposed on both
            ' later exits.
            c4 = System.Drawing.Graphics.FromImage(Pic1.Image)
            c4.TextRenderingHint = TextRenderingHint.AntiAlias
            '日付変更以外は直接原横軸影表示
            If curOptLesxM > 0 AndAlso curOptLesyM > 0 Then
                ' Headers are handled only on a data cell, not row 0 or column 0. The old column
                ' or row is repainted after its global is zeroed, then the new one is recorded and
                ' painted, so at most one column and one row are marked.
                Dim UpdataFLG As Boolean = False
                Dim OldxMS As Integer
                Dim OldyMS As Integer
                If HeaderOfGx > 0 Then
                    If HeaderOfGx <> curOptLesxM Then
                        OldxMS = HeaderOfGx
                        HeaderOfGx = 0
                        Disp1(OldxMS, 0, 0, c4)
                        UpdataFLG = True
                    End If
                End If
                If HeaderOFGy > 0 Then
                    If HeaderOFGy <> curOptLesyM Then
                        OldyMS = HeaderOFGy
                        HeaderOFGy = 0
                        Disp1(0, OldyMS, 0, c4)
                        UpdataFLG = True
                    End If
                End If

                If HeaderOfGx = 0 Then
                    HeaderOfGx = curOptLesxM
                    Disp1(HeaderOfGx, 0, 0, c4)
                    UpdataFLG = True
                End If
                If HeaderOFGy = 0 Then
                    HeaderOFGy = curOptLesyM
                    Disp1(0, HeaderOFGy, 0, c4)
                    UpdataFLG = True
                End If
                ' Repaints only when something changed and no button is down; during a press the
                ' repaint is left to the later Refresh calls.
                If eventArgs.Button = 0 AndAlso UpdataFLG = True Then
                    Pic1.Refresh()
                End If
            End If

            ' A drag is handled only when sCC and sLL are both nonzero and the left button alone
            ' is held; And here evaluates every operand.
            If TeDDS.sCC <> 0 And TeDDS.sLL <> 0 And Button = 1 Then
                ' Redraws when the pointer has left the stored cell, or is within Xdiff/1.2 or
                ' Ydiff/1.2 of the right or bottom edge. It also redraws after a move of more than
                ' 10 pixels in total from Xon,Yon: from (100,50) to (106,56) gives 6+6=12, which
                ' qualifies.
                If curOptLesxM <> curOptLesxMS Or curOptLesyM <> curOptLesyMS Or X > Pic1.Width - (Xdiff / 1.2) Or Y > Pic1.Height - (Ydiff / 1.2) Or
                        Math.Abs(Xon - X) + Math.Abs(Yon - Y) > 10 Then   '前と比較して変化しているので表示する

                    '現移動　ドラッグマウス変更
                    System.Windows.Forms.Cursor.Current = PictIcnDrg   'ドラッグマウス

                    TeachTeNaMode = 2

                    ' The dragged item's source fields are copied into TEACHTeNA, and its
                    ' destination day and hour are zeroed below.
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD
                    TEACHTeNA.intSHH = TeDDS.sHH

                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0

                    ' gintSIKO is forced to 1 only around the sTeianGO call and then restored, so
                    ' the value it held before the drag is kept.
                    Dim inO As Integer = gintSIKO
                    gintSIKO = 1 '優先度０印扱い

                    ' mouseDowned is cleared after the first qualifying move, so sTeianGO and
                    ' subXDisp run once per press, not on every move.
                    If mouseDowned Then
                        Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        Call subXDisp()
                        mouseDowned = False
                    End If

                    gintSIKO = inO

                    ' Repaints row t3 in every column 0..XMAX. The four sCRLT cases make the same
                    ' call, and when sSJ is 2 it is repeated intCRLTMAX more times with identical
                    ' arguments. An sCRLT outside 1 to 4 repaints nothing.
                    For m = 0 To XMAX
                        If TeDDS.sCRLT = 4 Then
                            Call Disp1(m, t3, 0, c4)
                            If TeDDS.sSJ = 2 Then
                                For t0 = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Call Disp1(m, t3, 0, c4)
                                Next

                            End If

                        ElseIf TeDDS.sCRLT = 1 Then
                            Call Disp1(m, t3, 0, c4)
                            If TeDDS.sSJ = 2 Then
                                For t0 = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Call Disp1(m, t3, 0, c4)
                                Next
                            End If

                        ElseIf TeDDS.sCRLT = 3 Then
                            Call Disp1(m, t3, 0, c4)
                            If TeDDS.sSJ = 2 Then
                                For t0 = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Call Disp1(m, t3, 0, c4)
                                Next
                            End If

                        ElseIf TeDDS.sCRLT = 2 Then
                            Call Disp1(m, t3, 0, c4)
                            If TeDDS.sSJ = 2 Then
                                For t0 = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Call Disp1(m, t3, 0, c4)
                                Next
                            End If

                            'シフト掃引　兼行開始------------------------------------
                            If gSPFlgDG = 5 Then
                                ' With sCRLT = 2 and gSPFlgDG = 5, every row 1..YMAX of column m
                                ' is also repainted, passing the fRGuide result as the third Disp1
                                ' argument instead of 0.
                                For D = 1 To YMAX
                                    Call Disp1(m, D, fRGuide(m, D, TeDDS.sSJ, TeDDS.sJJ, True, Ystart, Xstart, vRoomNo), c4)
                                Next D
                            End If

                        End If
                    Next m

                    Pic1.Refresh()

                    ' Auto-scroll applies only when gintJyugyo or gintSJyugyo is nonzero.
                    ' Pic1.Right is Left plus Width, so the right test means X + 0.6*Xdiff >
                    ' Pic1.Width, e.g. Width 600 and Xdiff 30 need X above 582. The left test is X
                    ' < 1.6*Xdiff, below 48.
                    If gintJyugyo <> 0 Or gintSJyugyo <> 0 Then
                        'マウスドラッグでスクロールする。（左ボタンカレントドラッグのみ）
                        If IntDRAGMOVE > 2 AndAlso eventArgs.Button = Windows.Forms.MouseButtons.Left AndAlso (X + (Xdiff * 0.6F)) + Pic1.Left > Pic1.Right AndAlso Hbar.Value + Hbar.LargeChange <= Hbar.Maximum Then
                            ' Value + LargeChange <= Maximum keeps the new Value within the range
                            ' the scroll bar lets a user reach.
                            Hbar.Value += 1
                            subXDisp()
                            Pic1.Refresh()
                            IntDRAGMOVE = 0

                        ElseIf IntDRAGMOVE > 2 AndAlso eventArgs.Button = Windows.Forms.MouseButtons.Left AndAlso (X < Xdiff * 1.6F) AndAlso Hbar.Value - 1 >= Hbar.Minimum Then
                            ' Left scroll stops at Minimum; the counter is reset here as on the
                            ' right.
                            Hbar.Value -= 1  '左スクロール
                            subXDisp()
                            Pic1.Refresh()
                            IntDRAGMOVE = 0
                        ElseIf (eventArgs.Button = Windows.Forms.MouseButtons.Left AndAlso (X + (Xdiff * 0.6F)) + Pic1.Left > Pic1.Right AndAlso Hbar.Value + Hbar.LargeChange <= Hbar.Maximum) OrElse
                               (eventArgs.Button = Windows.Forms.MouseButtons.Left AndAlso (X < Xdiff * 1.6F) AndAlso Hbar.Value - 1 >= Hbar.Minimum) Then
                            ' IntDRAGMOVE counts edge moves that did not scroll: it goes 0→1→2→3,
                            ' and only the fourth such move scrolls one step and resets it.
                            IntDRAGMOVE += CShort(1)
                        End If
                    End If

                    ' A handled drag ends here, so the tooltip below is not rebuilt while
                    ' dragging.
                    c4.Dispose()
                    vu = False
                    Exit Sub
                End If

            ElseIf TeDDS.sCC = 0 And TeDDS.sTT = 0 Or TeDDS.sTC = 2 Then
            End If
        End If

        ' Same offset rule as t3: the column index plus Xstart minus 1, or 0 on column 0, selects
        ' entries in intNarabiD and intNarabiH. These give C and CRLTno, the keys into the DDHH
        ' tables below.
        C = intNarabiD((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
        CRLTno = intNarabiH((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
        R = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)  '-(1 to 12)
        ' Rows outside 1..Tenav3tblVI.Length-1, row 0 included, fall back to row 1 so the table
        ' reads stay in range. L starts equal to R and is reassigned in most branches.
        If R < 1 OrElse R > Tenav3tblVI.Length - 1 Then R = 1
        L = R


        ' crltVkind chooses the table set: 4 reads InTeach2020, 1 InClass2020, 2 InRoom2020, 3
        ' InLesson2020. crltNumV is the index in that set and is checked against its count.
        If Tenav3tblVI(R).crltVkind = 4 Then
            D = Tenav3tblVI(R).crltNumV
            If D <= gintTeach Then
                ' strHint counts the other entries in the cell: an IntNumZero of 3 gives "、ほか2",
                ' while 0 or 1 give no suffix.
                If InTeach2020(D).DDHH(C)(CRLTno).IntNumZero > 1 Then
                    strHint = "、ほか" & InTeach2020(D).DDHH(C)(CRLTno).IntNumZero - 1
                Else
                    strHint = ""
                End If

                ' When the first entry's intHOPT is 0, column C=0 shows the fstrTTOpt text and iNM
                ' code 90 shows a fixed note. Other cells are cleared when C and CRLTno are both
                ' nonzero, and otherwise keep the previous tooltip.
                If InTeach2020(D).DDHH(C)(CRLTno).IntNKJH_AR(1).intHOPT = 0 Then
                    If C <> 0 AndAlso CRLTno <> 0 Then
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                    If C = 0 Then
                        ToolTip1.SetToolTip(Pic1, fstrTTOpt(D))
                    Else
                        If Teach(D).iOPT.iNM(C, CRLTno) = 90 Then
                            ToolTip1.SetToolTip(Pic1, "先生禁制")
                        End If
                    End If
                Else
                    ' Below 29 the cell is read as a single lesson, using SN and the Lesson name.
                    ' Otherwise it is a group, using SN2 and the Sentaku name with the lesson in
                    ' brackets. The text uses L, Hr, CL, D and SN/SN2 as they stand after
                    ' subiCTNSetandsubDisp, and shows only when SN or SN2 is positive.
                    If InTeach2020(D).DDHH(C)(CRLTno).IntNKJH_AR(1).intHOPT < 29 Then
                        ikhp = 1
                        subiCTNSetandsubDisp(InTeach2020(D).DDHH(C)(CRLTno), InTeach2020(D).DDHH(C)(CRLTno), ikhp, L, Hr, CL, D, SN, SN2)
                        If SN > 0 Then

                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(D).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(L).strName) & "、科目:" & Trim(Lesson(CL).strName) & "、教室:" & Trim(Room(Hr).strName) & strHint)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    Else
                        ikhp = 1
                        subiCTNSetandsubDisp(InTeach2020(D).DDHH(C)(CRLTno), InTeach2020(D).DDHH(C)(CRLTno), ikhp, L, Hr, CL, D, SN, SN2)
                        If SN2 > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(D).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(L).strName) & "、科目:" & Trim(Sentaku(SN2).strName) & "(" & Trim(Lesson(CL).strName) & ")" & "、教室:" & Trim(Room(Hr).strName) & strHint)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    End If
                End If
            Else
                ToolTip1.SetToolTip(Pic1, "")
            End If

        ElseIf Tenav3tblVI(R).crltVkind = 1 Then
            D = Tenav3tblVI(R).crltNumV
            SK = Tenav3tblVI(R).crltNumV
            If SK <= gintClass Then
                If InClass2020(SK).DDHH(C)(CRLTno).IntNumZero > 1 Then
                    strHint = "、ほか" & InClass2020(SK).DDHH(C)(CRLTno).IntNumZero - 1
                Else
                    strHint = ""
                End If

                ' Same scheme as the InTeach2020 branch, with ikhp 3, fstrCCOpt, and a note when
                ' the class iNM code is 0. R goes in the slot D took there, so the text reads
                ' Teach(R) as it stands after the call.
                If InClass2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(1).intHOPT = 0 Then
                    If C <> 0 AndAlso CRLTno <> 0 Then
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                    If C = 0 Then
                        ToolTip1.SetToolTip(Pic1, fstrCCOpt(SK))
                    Else
                        If Class_Renamed(SK).iOPT.iNM(C, CRLTno) = 0 Then
                            ToolTip1.SetToolTip(Pic1, "授業なし")
                        End If
                    End If
                Else
                    If InClass2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(1).intHOPT < 29 Then
                        ikhp = 3
                        subiCTNSetandsubDisp(InClass2020(SK).DDHH(C)(CRLTno), InClass2020(SK).DDHH(C)(CRLTno), ikhp, SK, Hr, CL, R, SN, SN2)
                        If SN > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(R).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(SK).strName) & "、科目:" & Trim(Lesson(CL).strName) & "、教室:" & Trim(Room(Hr).strName) & strHint)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    Else
                        ikhp = 3
                        subiCTNSetandsubDisp(InClass2020(SK).DDHH(C)(CRLTno), InClass2020(SK).DDHH(C)(CRLTno), ikhp, SK, Hr, CL, R, SN, SN2)
                        If SN2 > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(R).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(SK).strName) & "、科目:" & Trim(Sentaku(SN2).strName) & "(" & Trim(Lesson(CL).strName) & ")" & "、教室:" & Trim(Room(Hr).strName) & strHint)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    End If
                End If
            Else
                ToolTip1.SetToolTip(Pic1, "")
            End If
        ElseIf Tenav3tblVI(R).crltVkind = 2 Then
            RmNo = Tenav3tblVI(R).crltNumV
            ArNo = 1
            If RmNo <= gintRoom Then
                If InRoom2020(RmNo).DDHH(C)(CRLTno).IntNumZero > 1 Then
                    strHint = "、ほか" & InRoom2020(RmNo).DDHH(C)(CRLTno).IntNumZero - 1
                Else
                    strHint = ""
                End If
                ikhp = 4
                ' Called with ikhp 4, but L, Hr, CL and R are then reread: from JUGYO(SN).CRLT(0)
                ' for a single lesson, or from the matched Sentaku entry for a group.
                subiCTNSetandsubDisp(InRoom2020(RmNo).DDHH(C)(CRLTno), InRoom2020(RmNo).DDHH(C)(CRLTno), ikhp, L, RmNo, CL, R, SN, SN2)
                If InRoom2020(RmNo).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intHOPT < 29 Then
                    SN = InRoom2020(RmNo).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intNum
                    L = JUGYO(SN).CRLT(0).intC
                    Hr = JUGYO(SN).CRLT(0).intR
                    CL = JUGYO(SN).CRLT(0).intL
                    R = JUGYO(SN).CRLT(0).intT
                    SN2 = 0
                    If SN > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(R).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(L).strName) & "、科目:" & Trim(Lesson(CL).strName) & "、教室:" & Trim(Room(RmNo).strName) & strHint)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                Else
                    ' ArNo is 1 and SN2 comes from entry 1, so m stays 0 and k - m is 1. The
                    ' search therefore always takes the plain test: the first CRLT entry in room
                    ' RmNo whose jFlg has "○" at position intKnum.
                    SN2 = InRoom2020(RmNo).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intNum
                    k = ArNo
                    m = 0
                    For t0 = 1 To ArNo
                        If InRoom2020(RmNo).DDHH(C)(CRLTno).IntNKJH_AR(t0).intNum <> SN2 Then m = m + 1
                    Next t0
                    For t0 = 1 To Sentaku(SN2).intCRLTMAX
                        If k - m > 1 Then
                            If InRoom2020(RmNo).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intJnum = InRoom2020(RmNo).DDHH(C)(CRLTno).IntNKJH_AR(ArNo - 1).intJnum Then
                                k = k - 1
                            Else
                                If RmNo = Sentaku(SN2).CRLT(t0).intR And Mid(Sentaku(SN2).CRLT(t0).jFlg, InRoom2020(RmNo).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intKnum, 1) = "○" Then
                                    GoTo Here1
                                End If
                            End If
                        Else
                            If RmNo = Sentaku(SN2).CRLT(t0).intR And Mid(Sentaku(SN2).CRLT(t0).jFlg, InRoom2020(RmNo).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intKnum, 1) = "○" Then
                                GoTo Here1
                            End If
                        End If
                    Next t0
' With no match the For loop leaves t0 at intCRLTMAX + 1, which is pulled back to the last entry:
' with intCRLTMAX 3, t0 4 becomes 3.
Here1:
                    If t0 > Sentaku(SN2).intCRLTMAX Then t0 = Sentaku(SN2).intCRLTMAX
                    L = Sentaku(SN2).CRLT(t0).intC
                    ' RmNo is reassigned from the chosen entry; on a match it equals the row's
                    ' room, but on the fallback it may differ.
                    RmNo = Sentaku(SN2).CRLT(t0).intR
                    CL = Sentaku(SN2).CRLT(t0).intL
                    R = Sentaku(SN2).CRLT(t0).intT
                    SN = 0
                    If SN2 > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(R).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(L).strName) & "、科目:" & Trim(Sentaku(SN2).strName) & "(" & Trim(Lesson(CL).strName) & ")" & "、教室:" & Trim(Room(RmNo).strName) & strHint)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                End If
            Else
                ToolTip1.SetToolTip(Pic1, "")
            End If

        ElseIf Tenav3tblVI(R).crltVkind = 3 Then      'シフト対応　教師基表示のみ
            ' Mirrors the InRoom2020 branch with ikhp 2, matching the Sentaku entry on intL = SK
            ' instead of the room and taking the room name from Hr.
            SK = Tenav3tblVI(R).crltNumV
            ArNo = 1
            If SK <= gintLesson Then
                If InLesson2020(SK).DDHH(C)(CRLTno).IntNumZero > 1 Then
                    strHint = "、ほか" & InLesson2020(SK).DDHH(C)(CRLTno).IntNumZero - 1
                Else
                    strHint = ""
                End If
                ikhp = 2
                subiCTNSetandsubDisp(InLesson2020(SK).DDHH(C)(CRLTno), InLesson2020(SK).DDHH(C)(CRLTno), ikhp, L, Hr, SK, R, SN, SN2)
                If InLesson2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intHOPT < 29 Then
                    SN = InLesson2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intNum
                    L = JUGYO(SN).CRLT(0).intC
                    Hr = JUGYO(SN).CRLT(0).intR
                    CL = JUGYO(SN).CRLT(0).intL
                    R = JUGYO(SN).CRLT(0).intT
                    SN2 = 0
                    If SN > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(R).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(L).strName) & "、科目:" & Trim(Lesson(CL).strName) & "、教室:" & Trim(Room(Hr).strName) & strHint)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                Else
                    SN2 = InLesson2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intNum
                    k = ArNo
                    m = 0
                    For t0 = 1 To ArNo
                        If InLesson2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(t0).intNum <> SN2 Then m = m + 1
                    Next t0
                    For t0 = 1 To Sentaku(SN2).intCRLTMAX
                        If k - m > 1 Then
                            If InLesson2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intJnum = InLesson2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(ArNo - 1).intJnum Then
                                k = k - 1
                            Else
                                If SK = Sentaku(SN2).CRLT(t0).intL And Mid(Sentaku(SN2).CRLT(t0).jFlg, InLesson2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intKnum, 1) = "○" Then
                                    GoTo Here2
                                End If
                            End If
                        Else
                            If SK = Sentaku(SN2).CRLT(t0).intL And Mid(Sentaku(SN2).CRLT(t0).jFlg, InLesson2020(SK).DDHH(C)(CRLTno).IntNKJH_AR(ArNo).intKnum, 1) = "○" Then
                                GoTo Here2
                            End If
                        End If
                    Next t0
Here2:
                    If t0 > Sentaku(SN2).intCRLTMAX Then t0 = Sentaku(SN2).intCRLTMAX
                    L = Sentaku(SN2).CRLT(t0).intC
                    Hr = Sentaku(SN2).CRLT(t0).intR
                    CL = Sentaku(SN2).CRLT(t0).intL
                    R = Sentaku(SN2).CRLT(t0).intT
                    SN = 0
                    If SN2 > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(R).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(L).strName) & "、科目:" & Trim(Sentaku(SN2).strName) & "(" & Trim(Lesson(CL).strName) & ")" & "、教室:" & Trim(Room(Hr).strName) & strHint)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                End If
            Else
                ToolTip1.SetToolTip(Pic1, "")
            End If
        End If
        ' And binds tighter than Or, so this reads (sCC = 0 And sTT = 0) Or sTC = 2. DoEvents runs
        ' only when gintOBIFLG is 0 or less, while vu is still set and blocks nested moves.
        If TeDDS.sCC = 0 And TeDDS.sTT = 0 Or TeDDS.sTC = 2 Then
            If gintOBIFLG <= 0 Then
                Call Application.DoEvents()
            End If
        End If
        ' Normal exit: every earlier exit after vu was set clears it itself, and c4 exists on
        ' every path that reaches here.
        c4.Dispose()
        vu = False
    End Sub

#Region "Designer"
#End Region
End Class
