' Tracks the mouse over the timetable picture Pic1: it highlights the header cells under the
' pointer, auto-scrolls during a left-button drag near an edge, and sets a tooltip describing the
' hovered cell. HeaderOfGx and HeaderOFGy hold the highlighted column and row header cells, and
' LocationPointerDelete clears them when the pointer leaves. When a lesson drag from TeDDS is
' under way, the move handler fills TEACHTeNA and calls sTeianGO once per press while mouseDowned
' is True. It then redraws the affected rows, picks a drag cursor and returns before the tooltip
' step. Visible cell indices become table indices through Xstart, Ystart and the
' intNarabiD/intNarabiH lookups, and a re-entry flag protects the handler because it pumps
' messages with DoEvents.
Partial Public Class frmTenav2
    Inherits Form










    ''' <summary>
    ''' When either header index is nonzero, both are zeroed first, and then the old column header
    ''' cell (D2, 0) and row header cell (0, XX2) are redrawn and the picture refreshed. Zero means
    ''' nothing is highlighted, so a second call does nothing.
    ''' </summary>
    Private Sub LocationPointerDelete()
        Using gs As Graphics = Graphics.FromImage(Pic1.Image)
            If HeaderOfGx > 0 OrElse HeaderOFGy > 0 Then
                Dim D2 As Integer = HeaderOfGx
                Dim XX2 As Integer = HeaderOFGy
                HeaderOfGx = 0
                HeaderOFGy = 0
                Disp1(D2, 0, 0, gs)
                Disp1(0, XX2, 0, gs)
                Pic1.Refresh()
            End If
        End Using
    End Sub

    Private Sub Pic1_MouseLeave(eventSender As Object, e As EventArgs) Handles Pic1.MouseLeave
        LocationPointerDelete()
    End Sub

    Private inPicMouseMove As Boolean

    Private Sub Pic1_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Pic1.MouseMove

        ' MouseButtons.Left is &H100000 (1048576), so aButton is 1 for the left button alone, 2
        ' for right, 4 for middle and a sum when several are held; the drag block later requires
        ' exactly 1.
        Dim aButton As Integer = eventArgs.Button \ 1048576
        ' CInt(True) is -1 in Visual Basic, so Math.Abs turns the test into 1 when Shift is held
        ' and 0 otherwise.
        Dim shift As Integer = Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X1 As Single = eventArgs.X
        Dim Y1 As Single = eventArgs.Y
        Dim P As Integer = eventSender.Tag

        ' Capture is released when this form is not the active child or the pointer is outside the
        ' client area, so other windows receive the following mouse messages.
        If Define2.GSTR_CurrentActiveChild <> Name Then
            Pic1.Capture = False
        End If
        If Not Pic1.ClientRectangle.Contains(eventArgs.Location) Then
            Pic1.Capture = False
            Exit Sub
        End If

        If Enabled = False Then Exit Sub
        ' inPicMouseMove guards against re-entry, because the DoEvents calls below can deliver another
        ' MouseMove before this one finishes. Every exit after this point must set inPicMouseMove back to
        ' False, or the handler stops responding.
        If inPicMouseMove = True Then Exit Sub
        inPicMouseMove = True
        Dim XOP2, YOP2 As Single ' 一つ前の座法保存為
        '前のcurOptLesxY座法記憶（作業用）
        Dim CC As Integer
        Dim R2b As Integer

        ' A left-button press strictly inside the picture keeps capture on Pic1, so moves past its
        ' border still reach this handler during a drag.
        If eventArgs.Button = MouseButtons.Left And Me Is mdi2020.Instance.ActiveMdiChild AndAlso Enabled = True Then
            If X1 > 0 AndAlso X1 < Pic1.Width AndAlso Y1 > 0 AndAlso Y1 < Pic1.Height Then
                Pic1.Capture = True
            End If
        End If
        ' From here a runtime error skips to the next statement instead of leaving the handler. So
        ' the inPicMouseMove reset at the end is still reached, and gintSIKO is still restored if sTeianGO
        ' raises.
        On Error Resume Next
        TeDDS.Shift = shift
        XOP2 = curOptLesxM
        YOP2 = curOptLesyM

        CC = 1
        ' Pixel position becomes a visible cell index by integer division by the cell size: with
        ' Xdiff = 20, X1 = 65 gives column 3. Index 0 is the header column or row.
        curOptLesxM = Int(X1 / Xdiff)
        If curOptLesxM < 0 Then curOptLesxM = 0
        curOptLesyM = Int(Y1 / Ydiff)
        ' ClsP is called when no image is set, before a Graphics is taken from Pic1.Image; gs is
        ' disposed at each later exit.
        If Pic1.Image Is Nothing Then FandS.ClsP(Pic1)
        Dim gs As Graphics = Graphics.FromImage(Pic1.Image)

        If Not (Define.gintJyugyo = 0 And Define.gintSJyugyo = 0) Then

            ' Edge auto-scroll runs only when gintJyugyo or gintSJyugyo is nonzero. Y1 + 0.6*Ydiff
            ' + Pic1.Top > Pic1.Bottom equals Y1 > Pic1.Height - 0.6*Ydiff, within 0.6 of a row of
            ' the bottom; the top band is 1.6 rows, which covers the header row. Scrolling down
            ' stops once Value + LargeChange would pass Maximum.
            If IntDRAGMOVE > 2 AndAlso eventArgs.Button = MouseButtons.Left AndAlso Y1 + (Ydiff * 0.6F) + Pic1.Top > Pic1.Bottom AndAlso Not (Vbar.Value + Vbar.LargeChange > Vbar.Maximum) Then
                Vbar.Value += 1

                subYDisp(Vbar.Value)
                Pic1.Refresh()

                My.Application.DoEvents()
                IntDRAGMOVE = 0

            ElseIf IntDRAGMOVE > 2 AndAlso eventArgs.Button = MouseButtons.Left AndAlso Y1 < Ydiff * 1.6F AndAlso Not (Vbar.Value - 1 < Vbar.Minimum) Then
                Vbar.Value -= 1
                subYDisp(Vbar.Value)
                Pic1.Refresh()

                My.Application.DoEvents()
                IntDRAGMOVE = 0

            ElseIf eventArgs.Button = MouseButtons.Left AndAlso Y1 + (Ydiff * 0.6F) + Pic1.Top > Pic1.Bottom AndAlso Not (Vbar.Value + Vbar.LargeChange > Vbar.Maximum) OrElse eventArgs.Button = MouseButtons.Left AndAlso Y1 < Ydiff * 1.6F AndAlso Not (Vbar.Value - 1 < Vbar.Minimum) Then
                ' Each qualifying move near an edge raises IntDRAGMOVE, and once it exceeds 2 the
                ' next such move scrolls one step and resets it, so a held drag scrolls on every
                ' fourth move event. AndAlso binds tighter than OrElse, so the test is (bottom
                ' band) OrElse (top band).
                IntDRAGMOVE += 1
            End If

        End If
        If Not (Define.gintJyugyo = 0 And Define.gintSJyugyo = 0) Then

            ' The same counting applies to the left and right edges with Hbar and subXDisp.
            ' IntDRAGMOVE is shared with the vertical block, so a move near a corner can count
            ' twice.
            If IntDRAGMOVE > 2 AndAlso eventArgs.Button = MouseButtons.Left AndAlso X1 + (Xdiff * 0.6F) + Pic1.Left > Pic1.Right AndAlso Not (Hbar.Value + Hbar.LargeChange > Hbar.Maximum) Then
                Hbar.Value += 1
                subXDisp()
                Pic1.Refresh()
                Application.DoEvents()

                IntDRAGMOVE = 0

            ElseIf IntDRAGMOVE > 2 AndAlso eventArgs.Button = MouseButtons.Left AndAlso X1 < Xdiff * 1.6F AndAlso Not (Hbar.Value - 1 < Hbar.Minimum) Then
                Hbar.Value -= 1
                subXDisp()
                Pic1.Refresh()
                Application.DoEvents()
                IntDRAGMOVE = 0

            ElseIf eventArgs.Button = MouseButtons.Left AndAlso X1 + (Xdiff * 0.6F) + Pic1.Left > Pic1.Right AndAlso Not (Hbar.Value + Hbar.LargeChange > Hbar.Maximum) OrElse eventArgs.Button = MouseButtons.Left AndAlso X1 < Xdiff * 1.6F AndAlso Not (Hbar.Value - 1 < Hbar.Minimum) Then
                IntDRAGMOVE += 1
            End If
        End If
        If curOptLesxM >= 0 AndAlso curOptLesyM >= 0 Then
            Dim zz As Boolean = False
            ' A highlighted header that no longer matches the pointer is zeroed and redrawn. One
            ' that still matches is left alone, so staying inside a cell causes no redraw.
            If HeaderOfGx > 0 AndAlso Not HeaderOfGx = curOptLesxM Then

                Dim aa3 As Integer = HeaderOfGx
                HeaderOfGx = 0
                Disp1(aa3, 0, 0, gs)
                zz = True

            End If

            If HeaderOFGy > 0 AndAlso Not HeaderOFGy = curOptLesyM Then
                Dim aa2 As Integer = HeaderOFGy
                HeaderOFGy = 0
                Disp1(0, aa2, 0, gs)
                zz = True
            End If

            ' Zero means no highlight, so the current column and row are stored and drawn. Over
            ' column 0 or row 0 the stored value stays 0, and this redraw repeats on every move.
            If HeaderOfGx = 0 Then
                HeaderOfGx = curOptLesxM
                Disp1(HeaderOfGx, 0, 0, gs)
                zz = True
            End If

            If HeaderOFGy = 0 Then
                HeaderOFGy = curOptLesyM
                Disp1(0, HeaderOFGy, 0, gs)
                zz = True
            End If


            ' Refresh happens only with no button held (MouseButtons.None is 0); during a drag the
            ' later Pic1.Refresh calls show the change.
            If eventArgs.Button = 0 AndAlso zz Then Pic1.Refresh()
        End If


        If TeDDS.sCC <> 0 And TeDDS.sLL <> 0 And aButton = 1 Then
            ' The drag starts once the pointer leaves the cell stored in
            ' curOptLesxMS/curOptLesyMS, comes within Xdiff/1.2 or Ydiff/1.2 of the right or
            ' bottom edge, or moves more than 10 px (Manhattan) from Xon, Yon. For example, (100,
            ' 50) to (106, 55) is 11, which is enough.
            If (curOptLesxM <> curOptLesxMS) Or (curOptLesyM <> curOptLesyMS) Or (X1 > Pic1.Width - Xdiff / 1.2) Or (Y1 > Pic1.Height - Ydiff / 1.2) Or Math.Abs(Xon - X1) + Math.Abs(Yon - Y1) > 10 Then

                TeachTeNaMode = 2 '通常状態
                TEACHTeNA.intSJ = TeDDS.sSJ
                TEACHTeNA.intNum = TeDDS.sJJ                            'No
                TEACHTeNA.intJnum = TeDDS.sjNUM                         'jNUM
                TEACHTeNA.intKnum = TeDDS.sKnum                         'knum
                TEACHTeNA.intLEN = TeDDS.sLEN                           'ｺﾏ数

                TEACHTeNA.intSDD = TeDDS.sDD                            '移動前ＤＤ ** 316
                TEACHTeNA.intSHH = TeDDS.sHH                            '移動前HH ** 316
                TEACHTeNA.intDDD = 0                                '移動後ＤＤ ** 316
                TEACHTeNA.intDHH = 0                                '移動後HH ** 316

                Dim JIKO As Integer
                ' gintSIKO is forced to 1 only around the sTeianGO call and then restored.
                ' Clearing mouseDowned makes sTeianGO run once per press, even though later moves
                ' re-enter this block.
                JIKO = Define.gintSIKO

                Define.gintSIKO = 1
                If mouseDowned = True Then
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    mouseDowned = False
                End If
                Define.gintSIKO = JIKO



                ' Every column 0..XMAX is redrawn on the dragged lesson's row for the current
                ' view: teacher sTT, class sCC, or the room row whose vRoomNo(1, j) equals sRR.
                ' Subtracting Ystart and adding 1 turns a table index into a visible row. When sSJ
                ' = 2, the rows of each partner in Sentaku(sJJ).CRLT are redrawn as well.
                For i As Integer = 0 To XMAX        '表示を消す。
                    If _Option1_0.Checked = True Then
                        Disp1(i, TeDDS.sTT - Ystart + 1, 0, gs)
                        If TeDDS.sSJ = 2 Then
                            For k As Integer = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX '授業相手 
                                Disp1(i, Sentaku(TeDDS.sJJ).CRLT(k).intT - Ystart + 1, 0, gs)
                            Next k
                        End If

                    ElseIf _Option1_1.Checked = True Then
                        Disp1(i, TeDDS.sCC - Ystart + 1, 0, gs)
                        If TeDDS.sSJ = 2 Then
                            For k As Integer = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX '授業相手 
                                Disp1(i, Sentaku(TeDDS.sJJ).CRLT(k).intC - Ystart + 1, 0, gs)
                            Next k
                        End If
                    ElseIf _Option1_2.Checked = True Then

                        For j As Integer = 1 To vRoomNo(0, 0)
                            If TeDDS.sRR = vRoomNo(1, j) Then
                                Disp1(i, j - Ystart + 1, 0, gs)
                            End If
                        Next j
                        If TeDDS.sSJ = 2 Then
                            For k As Integer = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX '授業相手 
                                For j As Integer = 1 To vRoomNo(0, 0)
                                    If Sentaku(TeDDS.sJJ).CRLT(k).intR = vRoomNo(1, j) Then
                                        Disp1(i, j - Ystart + 1, 0, gs)
                                        Exit For
                                    End If
                                Next j
                            Next k
                        End If
                        ' When gSPFlgDG = 5 in room view, every visible row of the column is
                        ' redrawn, using the value from AIgogo.fRGuide as Disp1's third argument.
                        If Define.gSPFlgDG = 5 Then 'ベストプラン用
                            For j As Integer = 1 To YMAX
                                Disp1(i, j, AIgogo.fRGuide(i, j, TeDDS.sSJ, TeDDS.sJJ, _Option1_2.Checked, Ystart, Xstart, vRoomNo), gs)
                            Next j
                        End If
                    End If
                Next

                ' This converts a visible row to a table index. CInt(True) is -1, so a nonzero row
                ' gives curOptLesyM + Ystart - 1 (row 3 with Ystart 5 gives 7), and row 0 gives 0.
                Dim y1a As Integer = ((1 - curOptLesyM - Ystart) * CInt(curOptLesyM <> 0))
                Dim c2 As Integer = y1a '（まだ使用していない）
                If _Option1_2.Checked = True Then R2b = vRoomNo(1, y1a)
                ' PictIcnDrg2 appears when the row under the pointer differs from the dragged
                ' lesson in the field that sTC selects: 0 compares sTT with y1a, 1 compares sCC
                ' with c2, and 2 compares sRR with R2b. The later branches compare against the
                ' checked view, and otherwise PictIcnDrg is shown.
                If (TeDDS.sTC = 0 And (TeDDS.sTT <> y1a)) Or (TeDDS.sTC = 1 And (TeDDS.sCC <> c2)) Or (TeDDS.sTC = 2 And (TeDDS.sRR <> R2b)) Then
                    Cursor.Current = PictIcnDrg2
                ElseIf TeDDS.sTC = 1 Or TeDDS.sTC = 0 Then
                    If (_Option1_0.Checked = True And TeDDS.sTT <> y1a) Or (_Option1_1.Checked = True And TeDDS.sCC <> c2) Then
                        Cursor.Current = PictIcnDrg2
                    Else
                        Cursor.Current = PictIcnDrg
                    End If
                ElseIf TeDDS.sTC = 2 Then
                    If (_Option1_2.Checked = True And TeDDS.sRR <> R2b) Or (_Option1_1.Checked = True And TeDDS.sCC <> c2) Or (_Option1_0.Checked = True And TeDDS.sTT <> y1a) Then
                        Cursor.Current = PictIcnDrg2
                    Else
                        Cursor.Current = PictIcnDrg
                    End If
                ElseIf TeDDS.sTC = 9 Then
                    If (_Option1_0.Checked = True And TeDDS.sTT <> y1a) Or (_Option1_1.Checked = True And TeDDS.sCC <> c2) Or (_Option1_2.Checked = True And TeDDS.sRR <> R2b) Then
                        Cursor.Current = PictIcnDrg2
                    Else
                        Cursor.Current = PictIcnDrg
                    End If
                Else
                    Cursor.Current = PictIcnDrg
                End If

                Pic1.Refresh()
                My.Application.DoEvents()
                ' inPicMouseMove must be cleared here, since this exit skips the reset at the end.
                gs.Dispose()
                inPicMouseMove = False
                Exit Sub
            End If
        ElseIf TeDDS.sCC = 0 And TeDDS.sTT = 0 Or TeDDS.sTC = 2 Then

        End If

        ' The visible column maps to a table column the same way as y1a, and intNarabiD and
        ' intNarabiH give its day and period index; column 0 maps to index 0.
        Dim X1a As Integer = intNarabiD((1 - curOptLesxM - Xstart) * CShort((curOptLesxM <> 0)))
        Dim x1AH As Integer = intNarabiH((1 - curOptLesxM - Xstart) * CShort((curOptLesxM <> 0)))

        ' y1b is clamped to 1, so the header row reads the first entry instead of index 0.
        Dim y1b As Integer = ((1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0))
        If y1b < 1 Then y1b = 1
        Dim C2b As Integer = y1b '（まだ使用していない）
        Dim L2b As Integer
        Dim x2b, S2b As Integer
        If _Option1_0.Checked = True Then

            If y1b <= gintTeach Then
                Dim bb3 As String

                ' IntNumZero counts the lessons in the cell; with 3 the suffix is "、ほか2".
                If (InTeach2020(y1b).DDHH(X1a)(x1AH).IntNumZero > 1) Then bb3 = "、ほか" & CInt(InTeach2020(y1b).DDHH(X1a)(x1AH).IntNumZero - 1) Else bb3 = ""

                ' intHOPT of the first entry selects the tooltip. 0 is an empty cell, which shows
                ' the option text on column 0 or the 先生禁制 note when iNM is 90. Values below 29
                ' describe a single lesson, and anything else is an elective from Sentaku.
                If (InTeach2020(y1b).DDHH(X1a)(x1AH).IntNKJH_AR(1).intHOPT = 0) Then
                    If X1a <> 0 AndAlso x1AH <> 0 Then ToolTip1.SetToolTip(Pic1, "")
                    If X1a = 0 Then
                        ToolTip1.SetToolTip(Pic1, (fstrTTOpt(y1b)))

                    Else
                        If Teach(y1b).iOPT.iNM(X1a, x1AH) = 90 Then ToolTip1.SetToolTip(Pic1, "先生禁制")
                    End If
                ElseIf InTeach2020(y1b).DDHH(X1a)(x1AH).IntNKJH_AR(1).intHOPT < 29 Then
                    ' The tooltip reads C2b, R2b, L2b, y1b and S2b after this call with mode 1; an
                    ' S2b of 0 gives an empty tooltip.
                    subiCTNSetandsubDisp(InTeach2020(y1b).DDHH(X1a)(x1AH), InTeach2020(y1b).DDHH(X1a)(x1AH), 1, C2b, R2b, L2b, y1b, S2b, x2b)
                    If S2b > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(y1b).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(C2b).strName) & "、科目:" & Trim(Lesson(L2b).strName) & "、教室:" & Trim(Room(R2b).strName) & bb3)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                Else
                    ' Elective cells report through x2b, the Sentaku index, and the tooltip shows
                    ' the elective name with the lesson in parentheses.
                    subiCTNSetandsubDisp(InTeach2020(y1b).DDHH(X1a)(x1AH), InTeach2020(y1b).DDHH(X1a)(x1AH), 1, C2b, R2b, L2b, y1b, S2b, x2b)
                    If x2b > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(y1b).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(C2b).strName) & "、科目:" & Trim(Sentaku(x2b).strName) & "(" & Trim(Lesson(L2b).strName) & ")、教室:" & Trim(Room(R2b).strName) & bb3)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                End If
            Else
                ToolTip1.SetToolTip(Pic1, "")
            End If
        ElseIf _Option1_1.Checked = True Then
            If y1b <= gintClass Then
                Dim bb3 As String

                ' The class view mirrors the teacher view with mode 3; C2b starts equal to y1b, so
                ' the row is the class index.
                If (InClass2020(C2b).DDHH(X1a)(x1AH).IntNumZero > 1) Then bb3 = "、ほか" & CInt(InClass2020(C2b).DDHH(X1a)(x1AH).IntNumZero - 1) Else bb3 = ""
                If (InClass2020(C2b).DDHH(X1a)(x1AH).IntNKJH_AR(1).intHOPT = 0) Then
                    If X1a <> 0 AndAlso x1AH <> 0 Then ToolTip1.SetToolTip(Pic1, "")
                    If X1a = 0 Then
                        ToolTip1.SetToolTip(Pic1, fstrCCOpt(C2b))
                    Else
                        If Class_Renamed(C2b).iOPT.iNM(X1a, x1AH) = 0 Then ToolTip1.SetToolTip(Pic1, "授業なし")
                    End If

                ElseIf InClass2020(C2b).DDHH(X1a)(x1AH).IntNKJH_AR(1).intHOPT < 29 Then
                    subiCTNSetandsubDisp(InClass2020(C2b).DDHH(X1a)(x1AH), InClass2020(C2b).DDHH(X1a)(x1AH), 3, C2b, R2b, L2b, y1b, S2b, x2b)
                    If S2b > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(y1b).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(C2b).strName) & "、科目:" & Trim(Lesson(L2b).strName) & "、教室:" & Trim(Room(R2b).strName) & bb3)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                Else
                    subiCTNSetandsubDisp(InClass2020(C2b).DDHH(X1a)(x1AH), InClass2020(C2b).DDHH(X1a)(x1AH), 3, C2b, R2b, L2b, y1b, S2b, x2b)
                    If x2b > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(y1b).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(C2b).strName) & "、科目:" & Trim(Sentaku(x2b).strName) & "(" & Trim(Lesson(L2b).strName) & ")、教室:" & Trim(Room(R2b).strName) & bb3)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                End If
            Else
                ToolTip1.SetToolTip(Pic1, "")
            End If

        Else
            ' inPicMouseMove is cleared before leaving, as at every exit after the guard.
            If y1b > vRoomNo(0, 0) Then gs.Dispose() : inPicMouseMove = False : Exit Sub

            ' For row y1b, column 1 of vRoomNo gives the room index and column 2 gives the entry
            ' index into IntNKJH_AR; vRoomNo(0, 0) is the row count tested above.
            R2b = vRoomNo(1, y1b)
            Dim rR2b2 As Integer = vRoomNo(2, y1b)

            If R2b <= gintRoom Then
                Dim bb3 As String
                If (InRoom2020(R2b).DDHH(X1a)(x1AH).IntNumZero > 1) Then bb3 = "、ほか" & CInt(InRoom2020(R2b).DDHH(X1a)(x1AH).IntNumZero - 1) Else bb3 = ""
                subiCTNSetandsubDisp(InRoom2020(R2b).DDHH(X1a)(x1AH), InRoom2020(R2b).DDHH(X1a)(x1AH), 4, C2b, R2b, L2b, y1b, S2b, x2b)

                ' After the mode 4 call, the values are replaced from entry rR2b2. A plain lesson
                ' takes its teacher, class, room and lesson from JUGYO(S2b).CRLT(0), and subSDisp
                ' is then called for that teacher.
                If InRoom2020(R2b).DDHH(X1a)(x1AH).IntNKJH_AR(rR2b2).intHOPT < 29 Then
                    S2b = InRoom2020(R2b).DDHH(X1a)(x1AH).IntNKJH_AR(rR2b2).intNum
                    C2b = JUGYO(S2b).CRLT(0).intC
                    R2b = JUGYO(S2b).CRLT(0).intR
                    L2b = JUGYO(S2b).CRLT(0).intL
                    y1b = JUGYO(S2b).CRLT(0).intT
                    x2b = 0
                    If S2b > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(y1b).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(C2b).strName) & "、科目:" & Trim(Lesson(L2b).strName) & "、教室:" & Trim(Room(R2b).strName) & bb3)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                    If y1b > 0 Then subSDisp(y1b)
                Else
                    x2b = InRoom2020(R2b).DDHH(X1a)(x1AH).IntNKJH_AR(rR2b2).intNum
                    Dim x2bb As Integer = rR2b2
                    Dim x2bc As Integer = 0

                    ' x2bc counts entries 1..rR2b2 that belong to another lesson, so x2bb - x2bc
                    ' is how many belong to x2b; a value above 1 means consecutive periods.
                    For x2bd As Integer = 1 To rR2b2
                        If InRoom2020(R2b).DDHH(X1a)(x1AH).IntNKJH_AR(x2bd).intNum <> x2b Then x2bc += 1
                    Next x2bd

                    Dim k As Integer
                    ' The loop looks for the partner k whose room is R2b and whose jFlg has ○ at
                    ' position intKnum. While the count is above 1 and this entry's intJnum equals
                    ' the previous one's, a pass lowers x2bb instead of testing. For example,
                    ' three entries of one elective give x2bb 3 and x2bc 0, so k=1 and k=2 step it
                    ' down to 1 and k=3 is tested.
                    For k = 1 To Sentaku(x2b).intCRLTMAX
                        If x2bb - x2bc > 1 Then 'すでに連コマの場合
                            If InRoom2020(R2b).DDHH(X1a)(x1AH).IntNKJH_AR(rR2b2).intJnum = InRoom2020(R2b).DDHH(X1a)(x1AH).IntNKJH_AR(rR2b2 - 1).intJnum Then '連コマで次のコマの場合当コマをやめ前のコマへ
                                x2bb -= 1
                            ElseIf R2b = Sentaku(x2b).CRLT(k).intR And Mid$(Sentaku(x2b).CRLT(k).jFlg, CInt(InRoom2020(R2b).DDHH(X1a)(x1AH).IntNKJH_AR(rR2b2).intKnum), 1) = "○" Then
                                Exit For
                            End If
                        Else
                            If R2b = Sentaku(x2b).CRLT(k).intR And Mid$(Sentaku(x2b).CRLT(k).jFlg, CInt(InRoom2020(R2b).DDHH(X1a)(x1AH).IntNKJH_AR(rR2b2).intKnum), 1) = "○" Then
                                Exit For
                            End If
                        End If
                    Next
                    ' When nothing matches, the For loop leaves k at intCRLTMAX + 1, so it is
                    ' clamped to the last partner before CRLT is indexed.
                    If k > Sentaku(x2b).intCRLTMAX Then k = Sentaku(x2b).intCRLTMAX
                    C2b = Sentaku(x2b).CRLT(k).intC
                    R2b = Sentaku(x2b).CRLT(k).intR
                    L2b = Sentaku(x2b).CRLT(k).intL
                    y1b = Sentaku(x2b).CRLT(k).intT
                    S2b = 0
                    If x2b > 0 Then
                        ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(y1b).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(C2b).strName) & "、科目:" & Trim(Sentaku(x2b).strName) & "(" & Trim(Lesson(L2b).strName) & ")、教室:" & Trim(Room(R2b).strName) & bb3)
                    Else
                        ToolTip1.SetToolTip(Pic1, "")
                    End If
                    If y1b > 0 Then subSDisp(y1b)
                End If
            Else
                ToolTip1.SetToolTip(Pic1, "") 'ディスプレイ3対応追加
            End If
        End If
        ' And binds tighter than Or, so the test is (sCC and sTT both 0) Or sTC = 2; DoEvents runs
        ' only then, and only when gintOBIFLG <= 0.
        If TeDDS.sCC = 0 And TeDDS.sTT = 0 Or TeDDS.sTC = 2 Then
            If gintOBIFLG <= 0 Then
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
        gs.Dispose()
        inPicMouseMove = False

    End Sub

End Class
