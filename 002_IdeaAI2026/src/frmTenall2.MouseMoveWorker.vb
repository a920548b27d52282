' Processes one mouse position over the timetable picture Pic1 of an frmTenall2 form, using the
' MouseArgs and OwnerForm fields filled in before Run. Run first decides mouse capture. While a
' left-button drag sits near an edge it scrolls the grid, and it moves the highlighted row and
' column headers to the cell under the pointer. When a drag source is recorded in TENAOSI.TeDDS
' and only the left button is held, it starts the move proposal, redraws the source rows, picks a
' drag cursor and leaves early. With no button held it instead builds a tooltip describing the
' lesson in the hovered cell for the teacher, class or room view. All lasting state, such as
' IntDRAGMOVE, the header indexes, mouseDowned and inPicMouseMove, lives on OwnerForm or in the
' shared modules.
Option Strict Off
Option Explicit On


Imports VB = Microsoft.VisualBasic

Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form

    Partial Friend NotInheritable Class MouseMoveWorker
        ''' <summary>
        ''' Both fields must be set before Run is called; Run reads MouseArgs and OwnerForm with no
        ''' Nothing check.
        ''' </summary>
        Public MouseArgs As System.Windows.Forms.MouseEventArgs
        ''' <summary>
        ''' Every counter and flag Run updates belongs to this form or to the shared modules,
        ''' because the worker's only fields are these two references.
        ''' </summary>
        Public OwnerForm As frmTenall2

        ''' <summary>
        ''' Works in fixed stages: capture, edge auto-scroll, header highlight, then either the drag
        ''' branch (which returns early) or the no-button tooltip branch. Each of the three exits
        ''' clears OwnerForm.inPicMouseMove.
        ''' </summary>
        Friend Sub Run()
            '################################################################################

            Dim intBUTTON As Integer = 0 '                                                マウスボタン
            Dim intShifu As Integer = 0 '                                                 downコード

            Dim x As Integer, y As Integer '                                              X,Y座標値

            Dim intJW As Integer
            Dim intDW As Integer
            Dim intCW As Integer
            Dim intLL As Integer

            Dim intWORK As Integer        '                                               作業領域
            Dim ii As Integer
            Dim jj As Integer
            Dim k As Integer
            Dim j As Integer

            Dim strOjouken As String

            Dim intOK As Integer

            Dim intHeikou As Integer
            Dim XWang As Integer
            Dim YWang As Integer

            Dim shikiK As Integer
            Dim intShiki As Integer
            Dim rr As Integer
            Dim ll As Integer
            Dim tt As Integer
            Dim cc As Integer

            Dim aa As Integer
            Dim bb As Integer
            Dim KS As Integer

            '################################################################################

            intBUTTON = Control.MouseButtons \ &H100000 '                                 マウス・ボタンの状態を取得
            ' intBUTTON above divides the live button mask by the Left flag &H100000, so Left
            ' alone gives 1, Right alone 2 and Left plus Right 3, and only 1 later allows a drag.
            ' Here the Shift test yields True or False, CInt turns True into -1, and Math.Abs
            ' makes it 1 or 0.
            intShifu = Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
            x = MouseArgs.X : y = MouseArgs.Y '                                                       座標を取得

            ' Pic1 keeps capture only for a left-button event on the active, enabled MDI child
            ' strictly inside the picture, so pixel 0 on either axis releases it. While captured,
            ' move events keep arriving after the pointer leaves, which is why x and y below can
            ' be negative or past the picture.
            If System.Windows.Forms.MouseButtons.Left = MouseArgs.Button And OwnerForm Is mdi2020.Instance.ActiveMdiChild AndAlso OwnerForm.Enabled AndAlso x > 0 AndAlso x < OwnerForm.Pic1.Width AndAlso y > 0 AndAlso y < OwnerForm.Pic1.Height Then
                OwnerForm.Pic1.Capture = True
            Else
                OwnerForm.Pic1.Capture = False
            End If
            ' Only one window can hold capture, so a visible popup list takes it over from Pic1.
            If mdi2020.Instance.PopITIRAN.Visible = True Then
                mdi2020.Instance.PopITIRAN.Capture = True
            End If

            '############################################################
            'マウスドラッグでautoスクロール
            '############################################################
            If Not (Define.gintJyugyo = 0 And Define.gintSJyugyo = 0) Then
                ' IntDRAGMOVE counts qualifying moves near an edge, and a scroll happens only once
                ' it exceeds 2. Counting goes 0→1→2→3 on three moves, and the fourth move scrolls
                ' and resets, which slows the scroll. The bottom test reduces to y > Pic1.Height -
                ' 0.6*Ydiff, so with Ydiff 20 and Height 400 it fires for y above 388.
                If OwnerForm.IntDRAGMOVE > 2 AndAlso MouseArgs.Button = System.Windows.Forms.MouseButtons.Left AndAlso y + OwnerForm.Ydiff * 0.6F + OwnerForm.Pic1.Top > OwnerForm.Pic1.Bottom AndAlso OwnerForm.Vbar.Value + OwnerForm.Vbar.LargeChange <= OwnerForm.Vbar.Maximum Then    '最下行で
                    ' Scrolls by exactly one row. subYDisp and Refresh repaint at the new offset,
                    ' and DoEvents lets the paint happen before more moves are handled.
                    OwnerForm.Vbar.Value += 1
                    Call OwnerForm.subYDisp()
                    OwnerForm.Pic1.Refresh()
                    Application.DoEvents()
                    OwnerForm.IntDRAGMOVE = 0
                ElseIf OwnerForm.IntDRAGMOVE > 2 AndAlso MouseArgs.Button = System.Windows.Forms.MouseButtons.Left AndAlso y < OwnerForm.Ydiff * 1.6F AndAlso OwnerForm.Vbar.Value - 1 >= OwnerForm.Vbar.Minimum Then
                    OwnerForm.Vbar.Value -= 1
                    Call OwnerForm.subYDisp()
                    OwnerForm.Pic1.Refresh()
                    Application.DoEvents()
                    OwnerForm.IntDRAGMOVE = 0
                ElseIf MouseArgs.Button = System.Windows.Forms.MouseButtons.Left AndAlso y + OwnerForm.Ydiff * 0.6F + OwnerForm.Pic1.Top > OwnerForm.Pic1.Bottom AndAlso OwnerForm.Vbar.Value + OwnerForm.Vbar.LargeChange <= OwnerForm.Vbar.Maximum _
                        OrElse MouseArgs.Button = System.Windows.Forms.MouseButtons.Left AndAlso y < OwnerForm.Ydiff * 1.6F AndAlso OwnerForm.Vbar.Value - 1 >= OwnerForm.Vbar.Minimum Then    '最下行で
                    ' Same edge tests as the two branches above without the counter check, so
                    ' moves in an edge zone build up the counter until a scroll is due.
                    OwnerForm.IntDRAGMOVE += 1S
                End If
            End If
            '############################################################
            If Not (Define.gintJyugyo = 0 And Define.gintSJyugyo = 0) Then
                ' Mirrors the vertical block for columns using Xdiff and Hbar. It shares
                ' IntDRAGMOVE with that block, so a move in a corner can count twice in one event,
                ' and a vertical scroll's reset is seen here at once.
                If OwnerForm.IntDRAGMOVE > 2 AndAlso MouseArgs.Button = System.Windows.Forms.MouseButtons.Left AndAlso x + OwnerForm.Xdiff * 0.6F + OwnerForm.Pic1.Left > OwnerForm.Pic1.Right AndAlso OwnerForm.Hbar.Value + OwnerForm.Hbar.LargeChange <= OwnerForm.Hbar.Maximum Then    '最右列で
                    OwnerForm.Hbar.Value += 1
                    Call OwnerForm.subXDisp()
                    OwnerForm.Pic1.Refresh()
                    Application.DoEvents()
                    OwnerForm.IntDRAGMOVE = 0
                ElseIf OwnerForm.IntDRAGMOVE > 2 AndAlso MouseArgs.Button = System.Windows.Forms.MouseButtons.Left AndAlso x < OwnerForm.Xdiff * 1.6F AndAlso OwnerForm.Hbar.Value - 1 >= OwnerForm.Hbar.Minimum Then
                    OwnerForm.Hbar.Value -= 1
                    Call OwnerForm.subXDisp()
                    OwnerForm.Pic1.Refresh()
                    Application.DoEvents()
                    OwnerForm.IntDRAGMOVE = 0
                ElseIf MouseArgs.Button = System.Windows.Forms.MouseButtons.Left AndAlso x + OwnerForm.Xdiff * 0.6F + OwnerForm.Pic1.Left > OwnerForm.Pic1.Right AndAlso OwnerForm.Hbar.Value + OwnerForm.Hbar.LargeChange <= OwnerForm.Hbar.Maximum _
                        OrElse MouseArgs.Button = System.Windows.Forms.MouseButtons.Left AndAlso x < OwnerForm.Xdiff * 1.6F AndAlso OwnerForm.Hbar.Value - 1 >= OwnerForm.Hbar.Minimum Then    '最右列で
                    OwnerForm.IntDRAGMOVE += 1S
                End If
            End If
            '############################################################
            TENAOSI.TeDDS.Shift = intShifu

            intHeikou = 1
            ' Int gives the column under the pointer; for example x 130 with Xdiff 40 gives column
            ' 3. Only the column is clamped at 0, so a pointer above the picture gives a negative
            ' row, and the header step below is skipped.
            OwnerForm.curOptLesxM = Int(x / OwnerForm.Xdiff)   'x座標番号
            If OwnerForm.curOptLesxM < 0 Then OwnerForm.curOptLesxM = 0
            OwnerForm.curOptLesyM = Int(y / OwnerForm.Ydiff)
            ' CShort(True) is -1, so for a nonzero column the index is curOptLesxM + Xstart - 1.
            ' For example, column 3 with Xstart 2 reads element 4, while column 0 always reads
            ' element 0. XWang and YWang pick the day and period used to index DDHH below, and
            ' XWang 0 is treated as the header column.
            XWang = AIgogo.intNarabiD((1 - OwnerForm.curOptLesxM - OwnerForm.Xstart) * CShort(OwnerForm.curOptLesxM <> 0))
            YWang = AIgogo.intNarabiH((1 - OwnerForm.curOptLesxM - OwnerForm.Xstart) * CShort(OwnerForm.curOptLesxM <> 0))

            Dim bolE As Boolean
            Dim g As Graphics
            ' HeaderOfGx and HeaderOFGy keep the highlighted column and row between events, and 0
            ' means none. An old header is redrawn plain before the new one is drawn.
            If OwnerForm.curOptLesxM >= 0 AndAlso OwnerForm.curOptLesyM >= 0 Then
                bolE = False

                'GDI+ リソースは using 内に閉じ込める
                g = Graphics.FromImage(OwnerForm.Pic1.Image)
                Try
                    '前のヘッダーを削除
                    If OwnerForm.HeaderOfGx > 0 AndAlso OwnerForm.HeaderOfGx <> OwnerForm.curOptLesxM Then
                        intWORK = OwnerForm.HeaderOfGx
                        OwnerForm.HeaderOfGx = 0
                        ' Disp1 takes a column, a row and a style value. A 0 in the other
                        ' coordinate targets just the header cell of that column.
                        Call OwnerForm.Disp1(intWORK, 0, 0, g)
                        bolE = True
                    End If

                    If OwnerForm.HeaderOFGy > 0 AndAlso OwnerForm.HeaderOFGy <> OwnerForm.curOptLesyM Then
                        intWORK = OwnerForm.HeaderOFGy
                        OwnerForm.HeaderOFGy = 0
                        Call OwnerForm.Disp1(0, intWORK, 0, g)
                        bolE = True
                    End If

                    '新しいヘッダー描画
                    If OwnerForm.HeaderOfGx = 0 Then
                        ' Because 0 also means "no header", a pointer in column 0 stores 0 again
                        ' and takes this step on every move, so that header is redrawn each time.
                        OwnerForm.HeaderOfGx = OwnerForm.curOptLesxM
                        OwnerForm.Disp1(OwnerForm.HeaderOfGx, 0, 0, g)
                        bolE = True
                    End If

                    If OwnerForm.HeaderOFGy = 0 Then
                        OwnerForm.HeaderOFGy = OwnerForm.curOptLesyM
                        OwnerForm.Disp1(0, OwnerForm.HeaderOFGy, 0, g)
                        bolE = True
                    End If

                Finally
                    ' Disposes the graphics even if a Disp1 call throws.
                    If g IsNot Nothing Then g.Dispose()
                End Try

                'マウスボタン -> なしの場合
                If MouseArgs.Button = System.Windows.Forms.MouseButtons.None AndAlso bolE = True Then
                    ' Repaints here only when no button is held and something was drawn. The drag
                    ' branch below does its own Refresh.
                    OwnerForm.Pic1.Refresh()
                End If
            End If


            'ドラッグドロップ処理
            If TENAOSI.TeDDS.sCC <> 0 AndAlso TENAOSI.TeDDS.sLL <> 0 AndAlso intBUTTON = 1 Then
                ' Proceeds unless the pointer is still in the starting cell and away from the
                ' right and bottom edges, with the Manhattan distance from Xon/Yon overriding
                ' that. For example, Xon 100 and Yon 50 with x 106 and y 55 gives 6+5 = 11 > 10,
                ' so the drag starts even in the same cell.
                If Not (OwnerForm.curOptLesxM = OwnerForm.curOptLesxMS AndAlso OwnerForm.curOptLesyM = OwnerForm.curOptLesyMS _
                    AndAlso Not x > OwnerForm.Pic1.Width - OwnerForm.Xdiff / 1.2 AndAlso Not y > OwnerForm.Pic1.Height - OwnerForm.Ydiff / 1.2) OrElse Math.Abs(OwnerForm.Xon - x) + Math.Abs(OwnerForm.Yon - y) > 10 Then '動かないときの考慮
                    ' Copies the dragged source from TeDDS into TEACHTeNA with mode 2. The
                    ' destination day and period are set to 0 because no drop target is chosen
                    ' yet.
                    TENAOSI.TeachTeNaMode = 2
                    TENAOSI.TEACHTeNA.intSJ = TENAOSI.TeDDS.sSJ
                    TENAOSI.TEACHTeNA.intNum = TENAOSI.TeDDS.sjj
                    TENAOSI.TEACHTeNA.intJnum = TENAOSI.TeDDS.sjNUM
                    TENAOSI.TEACHTeNA.intKnum = CShort(TENAOSI.TeDDS.sKnum)
                    TENAOSI.TEACHTeNA.intLEN = TENAOSI.TeDDS.sLEN
                    TENAOSI.TEACHTeNA.intSDD = TENAOSI.TeDDS.sDD
                    TENAOSI.TEACHTeNA.intSHH = TENAOSI.TeDDS.sHH
                    TENAOSI.TEACHTeNA.intDDD = 0
                    TENAOSI.TEACHTeNA.intDHH = 0

                    ' gintSIKO is forced to 1 only for the sTeianGO call and then put back to its
                    ' saved value.
                    intOK = Define.gintSIKO '                                               フラグを退避　append2016/10/29
                    Define.gintSIKO = 1
                    ' mouseDowned limits sTeianGO to once per button press, so later moves in the
                    ' same drag only redraw.
                    If OwnerForm.mouseDowned = True Then
                        TENAOSI.sTeianGO(TENAOSI.TEACHTeNA, TENAOSI.TenaARI, OwnerForm.AnnNo, OwnerForm.AnnNo2)
                        OwnerForm.mouseDowned = False
                    End If
                    Define.gintSIKO = intOK '                                               フラグを復帰　append2016/10/29

                    'GDI+ リソースは using 内に閉じ込める

                    Dim g3 As Graphics = Graphics.FromImage(OwnerForm.Pic1.Image)

                    Try
                        ' Repaints every column of the source's rows in whichever view is checked,
                        ' so the source stays marked while the pointer moves.
                        For jj = 0 To OwnerForm.XMAX
                            If OwnerForm._Option1_0.Checked = True Then
                                ' Converts a data row to a screen row; for example, teacher 12
                                ' with Ystart 5 is row 8.
                                Call OwnerForm.Disp1(jj, TENAOSI.TeDDS.sTT - OwnerForm.Ystart + 1, 0, g3)
                                If TENAOSI.TeDDS.sSJ = 2 Then
                                    ' For an elective (sSJ = 2), the rows of every CRLT entry of
                                    ' that Sentaku are repainted as well.
                                    For j = 1 To Define.Sentaku(TENAOSI.TeDDS.sjj).intCRLTMAX
                                        Call OwnerForm.Disp1(jj, Define.Sentaku(TENAOSI.TeDDS.sjj).CRLT(j).intT - OwnerForm.Ystart + 1, 0, g3)
                                    Next
                                End If
                            ElseIf OwnerForm._Option1_1.Checked = True Then
                                Call OwnerForm.Disp1(jj, TENAOSI.TeDDS.sCC - OwnerForm.Ystart + 1, 0, g3)
                                If TENAOSI.TeDDS.sSJ = 2 Then
                                    For j = 1 To Define.Sentaku(TENAOSI.TeDDS.sjj).intCRLTMAX
                                        Call OwnerForm.Disp1(jj, Define.Sentaku(TENAOSI.TeDDS.sjj).CRLT(j).intC - OwnerForm.Ystart + 1, 0, g3)
                                    Next
                                End If
                            ElseIf OwnerForm._Option1_2.Checked = True Then
                                ' vRoomNo(0, 0) holds the row count and vRoomNo(1, k) the room
                                ' shown on row k. This search has no Exit For, so every row
                                ' showing the source room is repainted, while the inner search
                                ' below stops at the first match.
                                For k = 1 To OwnerForm.vRoomNo(0, 0)
                                    If TENAOSI.TeDDS.sRR = OwnerForm.vRoomNo(1, k) Then
                                        Call OwnerForm.Disp1(jj, k - OwnerForm.Ystart + 1, 0, g3)
                                    End If
                                Next
                                If TENAOSI.TeDDS.sSJ = 2 Then
                                    For j = 1 To Define.Sentaku(TENAOSI.TeDDS.sjj).intCRLTMAX
                                        For k = 1 To OwnerForm.vRoomNo(0, 0)
                                            If Define.Sentaku(TENAOSI.TeDDS.sjj).CRLT(j).intR = OwnerForm.vRoomNo(1, k) Then
                                                Call OwnerForm.Disp1(jj, k - OwnerForm.Ystart + 1, 0, g3)
                                                Exit For
                                            End If
                                        Next
                                    Next
                                End If
                                ' With gSPFlgDG at 5, every visible row of this column is
                                ' repainted with a style from AIgogo.fRGuide for the dragged item.
                                If Define.gSPFlgDG = 5 Then
                                    For ii = 1 To OwnerForm.YMAX
                                        Call OwnerForm.Disp1(jj, ii, AIgogo.fRGuide(jj, ii, TENAOSI.TeDDS.sSJ, TENAOSI.TeDDS.sjj, OwnerForm._Option1_2.Checked, OwnerForm.Ystart, OwnerForm.Xstart, OwnerForm.vRoomNo), g3)
                                    Next
                                End If
                            End If
                        Next
                        ' Same index formula as XWang, applied to the row. tt and ll get the same
                        ' value, and rr is looked up only when tt is a valid room row, otherwise
                        ' it stays 0.
                        tt = (1 - OwnerForm.curOptLesyM - OwnerForm.Ystart) * CInt(OwnerForm.curOptLesyM <> 0)
                        ll = tt
                        If tt >= 1 AndAlso tt <= OwnerForm.vRoomNo(0, 0) Then rr = OwnerForm.vRoomNo(1, tt)
                        ' And binds tighter than Or, so this reads as three pairs. The "different
                        ' place" cursor is shown when the hovered row differs from the source in
                        ' the dimension given by sTC (0 teacher, 1 class, 2 room).
                        If TENAOSI.TeDDS.sTC = 0 And TENAOSI.TeDDS.sTT <> tt Or TENAOSI.TeDDS.sTC = 1 And TENAOSI.TeDDS.sCC <> ll Or TENAOSI.TeDDS.sTC = 2 And TENAOSI.TeDDS.sRR <> rr Then
                            System.Windows.Forms.Cursor.Current = Define.PictIcnDrg2
                        ElseIf TENAOSI.TeDDS.sTC = 1 Or TENAOSI.TeDDS.sTC = 0 Then
                            If OwnerForm._Option1_0.Checked = True And TENAOSI.TeDDS.sTT <> tt Or OwnerForm._Option1_1.Checked = True And TENAOSI.TeDDS.sCC <> ll Then
                                System.Windows.Forms.Cursor.Current = Define.PictIcnDrg2
                            Else
                                System.Windows.Forms.Cursor.Current = Define.PictIcnDrg
                            End If
                        ElseIf TENAOSI.TeDDS.sTC = 2 Then
                            If OwnerForm._Option1_2.Checked = True And TENAOSI.TeDDS.sRR <> rr Or OwnerForm._Option1_1.Checked = True And TENAOSI.TeDDS.sCC <> ll Or OwnerForm._Option1_0.Checked = True And TENAOSI.TeDDS.sTT <> tt Then
                                System.Windows.Forms.Cursor.Current = Define.PictIcnDrg2
                            Else
                                System.Windows.Forms.Cursor.Current = Define.PictIcnDrg
                            End If
                        ElseIf TENAOSI.TeDDS.sTC = 9 Then
                            ' sTC 9 has no dimension of its own, so only the checked view's
                            ' dimension is compared. Any other sTC value falls to the plain drag
                            ' cursor.
                            If OwnerForm._Option1_0.Checked = True And TENAOSI.TeDDS.sTT <> tt _
                                Or OwnerForm._Option1_1.Checked = True And TENAOSI.TeDDS.sCC <> ll _
                                Or OwnerForm._Option1_2.Checked = True And TENAOSI.TeDDS.sRR <> rr Then
                                System.Windows.Forms.Cursor.Current = Define.PictIcnDrg2
                            Else
                                System.Windows.Forms.Cursor.Current = Define.PictIcnDrg
                            End If
                        Else
                            System.Windows.Forms.Cursor.Current = Define.PictIcnDrg
                        End If

                        ' Refresh, DoEvents and clearing inPicMouseMove all happen before Exit Sub,
                        ' because the tooltip code below is skipped during a drag.
                        OwnerForm.Pic1.Refresh()

                        System.Windows.Forms.Application.DoEvents()

                        OwnerForm.inPicMouseMove = False
                    Finally
                        If g3 IsNot Nothing Then g3.Dispose()
                    End Try

                    ' Exit Sub from inside Try still runs Finally, so g3 is disposed. If the
                    ' movement test above failed, control instead falls through to the tooltip
                    ' code, which does nothing while a button is held.
                    Exit Sub
                End If

            ElseIf Not (TENAOSI.TeDDS.sCC <> 0 OrElse TENAOSI.TeDDS.sTT <> 0) OrElse TENAOSI.TeDDS.sTC = 2 Then
                ' Reached when the drag test failed at its first level. Events are pumped only
                ' when no source row is recorded or the source type is a room.
                System.Windows.Forms.Application.DoEvents()
            End If



            ' Recomputes the hovered row; for example curOptLesyM 4 with Ystart 3 gives 6. Row 0
            ' or the area above the grid clamps to 1, and cc and intDW start as that same index.
            tt = (1 - OwnerForm.curOptLesyM - OwnerForm.Ystart) * CShort(OwnerForm.curOptLesyM <> 0)
            If tt < 1 Then tt = 1
            cc = tt
            intDW = tt
            ' Tooltips are built only when no button is held.
            If System.Windows.Forms.MouseButtons.None = MouseArgs.Button Then
                If OwnerForm._Option1_0.Checked = True Then
                    ' Teachers beyond gintTeach get an empty tooltip.
                    If tt <= Define.gintTeach Then
                        With Define2.InTeach2020(tt)
                            ' IntNumZero counts entries in the cell. A count of 3 appends "、ほか2"
                            ' to report the two not named.
                            If .DDHH(XWang)(YWang).IntNumZero > 1 Then
                                strOjouken = "、ほか" & .DDHH(XWang)(YWang).IntNumZero - 1
                            Else
                                strOjouken = ""
                            End If
                            ' intHOPT 0 on the first entry marks an empty slot. The header column
                            ' XWang 0 shows the teacher's option summary and code 90 shows the
                            ' banned label. For XWang nonzero with YWang 0 and any other code, the
                            ' tooltip keeps its previous text.
                            If .DDHH(XWang)(YWang).IntNKJH_AR(1).intHOPT = 0 Then
                                If XWang <> 0 AndAlso YWang <> 0 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                                End If
                                If XWang = 0 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, MainAndSub.fstrTTOpt(tt))
                                ElseIf Define.Teach(tt).iOPT.iNM(XWang, YWang) = 90 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "先生禁制")
                                End If
                            ' Values between 1 and 28 are plain lessons and 29 or more are
                            ' electives. subiCTNSetandsubDisp is the only step here that can set
                            ' intJW, cc, rr, intLL and intCW before they are read.
                            ElseIf .DDHH(XWang)(YWang).IntNKJH_AR(1).intHOPT < 29 Then
                                OwnerForm.subiCTNSetandsubDisp(.DDHH(XWang)(YWang), .DDHH(XWang)(YWang), 1, cc, rr, intLL, tt, intJW, intCW, intDW)
                                If intJW > 0 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "先生:" & VB.Trim(Define.Teach(tt).strName) & "、ｸﾗｽ:" & VB.Trim(Define.Class_Renamed(cc).strName) & "、科目:" & VB.Trim(Define.Lesson(intLL).strName) & "、教室:" & VB.Trim(Define.Room(rr).strName) & strOjouken)
                                Else
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                                End If
                            Else
                                ' Elective case: intCW names the elective, and the tooltip shows
                                ' it with the lesson name in parentheses.
                                OwnerForm.subiCTNSetandsubDisp(.DDHH(XWang)(YWang), .DDHH(XWang)(YWang), 1, cc, rr, intLL, tt, intJW, intCW, intDW)
                                If intCW > 0 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "先生:" & VB.Trim(Define.Teach(tt).strName) & "、ｸﾗｽ:" & VB.Trim(Define.Class_Renamed(cc).strName) & "、科目:" & VB.Trim(Define.Sentaku(intCW).strName) & "(" & VB.Trim(Define.Lesson(intLL).strName) & ")、教室:" & VB.Trim(Define.Room(rr).strName) & strOjouken)
                                Else
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                                End If
                            End If
                        End With
                    Else
                        OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                    End If
                ElseIf OwnerForm._Option1_1.Checked = True Then
                    ' The bound uses tt while the lookup uses cc, which is the same index since cc
                    ' was set from tt above.
                    If tt <= Define.gintClass Then
                        With Define2.InClass2020(cc)
                            If .DDHH(XWang)(YWang).IntNumZero > 1 Then
                                strOjouken = "、ほか" & .DDHH(XWang)(YWang).IntNumZero - 1
                            Else
                                strOjouken = ""
                            End If
                            If .DDHH(XWang)(YWang).IntNKJH_AR(1).intHOPT = 0 Then
                                If XWang <> 0 AndAlso YWang <> 0 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                                End If
                                ' Unlike the teacher view, the label here is shown when the
                                ' class's option code for the slot is 0.
                                If XWang = 0 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, MainAndSub.fstrCCOpt(cc))
                                ElseIf Define.Class_Renamed(cc).iOPT.iNM(XWang, YWang) = 0 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "授業なし")
                                End If
                            ElseIf .DDHH(XWang)(YWang).IntNKJH_AR(1).intHOPT < 29 Then
                                ' Mode 3 selects the class view in subiCTNSetandsubDisp, as mode 1
                                ' does for teachers and mode 4 for rooms.
                                OwnerForm.subiCTNSetandsubDisp(.DDHH(XWang)(YWang), .DDHH(XWang)(YWang), 3, cc, rr, intLL, tt, intJW, intCW, intDW)
                                If intJW > 0 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "先生:" & VB.Trim(Define.Teach(tt).strName) & "、ｸﾗｽ:" & VB.Trim(Define.Class_Renamed(cc).strName) & "、科目:" & VB.Trim(Define.Lesson(intLL).strName) & "、教室:" & VB.Trim(Define.Room(rr).strName) & strOjouken)
                                Else
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                                End If
                            Else
                                OwnerForm.subiCTNSetandsubDisp(.DDHH(XWang)(YWang), .DDHH(XWang)(YWang), 3, cc, rr, intLL, tt, intJW, intCW, intDW)
                                If intCW > 0 Then
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "先生:" & VB.Trim(Define.Teach(tt).strName) & "、ｸﾗｽ:" & VB.Trim(Define.Class_Renamed(cc).strName) & "、科目:" & VB.Trim(Define.Sentaku(intCW).strName) & "(" & VB.Trim(Define.Lesson(intLL).strName) & ")、教室:" & VB.Trim(Define.Room(rr).strName) & strOjouken)
                                Else
                                    OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                                End If
                            End If
                        End With
                    Else
                        OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                    End If
                Else
                    ' A row beyond the room count ends the handler, and inPicMouseMove is cleared first as
                    ' on the other exit paths.
                    If tt > OwnerForm.vRoomNo(0, 0) Then
                        OwnerForm.inPicMouseMove = False : Exit Sub
                    End If
                    ' Room rows come from vRoomNo. Index 1 is the room number and index 2 is which
                    ' entry of the cell's IntNKJH_AR this row stands for.
                    rr = OwnerForm.vRoomNo(1, tt) : intShiki = OwnerForm.vRoomNo(2, tt)
                    ' Rooms beyond gintRoom get an empty tooltip.
                    If rr <= Define.gintRoom Then '教室ｵﾌﾟｼｮﾝ変更に伴い　2012/03/01
                        If Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNumZero > 1 Then
                            strOjouken = "、ほか" & Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNumZero - 1
                        Else
                            strOjouken = ""
                        End If
                        ' Called before the branches, but its outputs are then overwritten in both
                        ' lesson branches from JUGYO or Sentaku.
                        OwnerForm.subiCTNSetandsubDisp(Define2.InRoom2020(rr).DDHH(XWang)(YWang), Define2.InRoom2020(rr).DDHH(XWang)(YWang), 4, cc, rr, intLL, tt, intJW, intCW, intDW)
                        ' The empty test looks at entry 1, while the lesson branches below read
                        ' entry intShiki.
                        If Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNKJH_AR(1).intHOPT = 0 Then
                            If XWang <> 0 AndAlso YWang <> 0 Then
                                OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                            End If
                            If XWang = 0 Then
                                OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, MainAndSub.fstrRROpt(rr))
                            ElseIf Define.Room(rr).iOPT.iNM(XWang, YWang) = 0 Then
                                OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "授業なし")
                            End If
                        ElseIf Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNKJH_AR(intShiki).intHOPT < 29 Then
                            ' Plain lesson: teacher, class, lesson and room all come from CRLT(0)
                            ' of the lesson numbered by this entry.
                            intJW = Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNKJH_AR(intShiki).intNum
                            cc = Define.JUGYO(intJW).CRLT(0).intC
                            rr = Define.JUGYO(intJW).CRLT(0).intR
                            intLL = Define.JUGYO(intJW).CRLT(0).intL
                            tt = Define.JUGYO(intJW).CRLT(0).intT
                            intCW = 0
                            If intJW > 0 Then
                                OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "先生:" & VB.Trim(Define.Teach(tt).strName) & "、ｸﾗｽ:" & VB.Trim(Define.Class_Renamed(cc).strName) & "、科目:" & VB.Trim(Define.Lesson(intLL).strName) & "、教室:" & VB.Trim(Define.Room(rr).strName) & strOjouken)
                            Else
                                OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                            End If
                        Else
                            ' Elective: the loop below picks which CRLT entry of the elective to
                            ' describe for this room row.
                            intCW = Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNKJH_AR(intShiki).intNum '                       講座名
                            ' KS counts entries 1..intShiki belonging to other electives. For
                            ' example, with intShiki 3 and entry 2 from another elective, KS is 1
                            ' and shikiK - KS starts at 2.
                            shikiK = intShiki : KS = 0
                            bb = intShiki
                            For aa = 1 To bb
                                If Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNKJH_AR(aa).intNum <> intCW Then KS += 1
                            Next
                            ' While shikiK - KS exceeds 1 and the previous entry has the same
                            ' intJnum, an iteration only lowers shikiK and tests no room.
                            ' Otherwise the first entry whose room is rr and whose jFlg has "○" at
                            ' position intKnum is chosen.
                            For aa = 1 To Define.Sentaku(intCW).intCRLTMAX
                                If shikiK - KS > 1 Then
                                    If Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNKJH_AR(intShiki).intJnum = Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNKJH_AR(intShiki - 1).intJnum Then
                                        shikiK -= 1 '                                'ダブルクリックされた式番号の１つ前が同時限同講座なら
                                    ElseIf rr = Define.Sentaku(intCW).CRLT(aa).intR AndAlso VB.Mid(Define.Sentaku(intCW).CRLT(aa).jFlg, CInt(Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNKJH_AR(intShiki).intKnum), 1) = "○" Then
                                        Exit For '                                   ダブルクリックされた式が同時限の異講座なら、その式でオ．Ｋ
                                    End If '                                         （同時限同講座でなくとも、同時限異講座でも、該当の組ならOK）
                                ElseIf rr = Define.Sentaku(intCW).CRLT(aa).intR AndAlso VB.Mid(Define.Sentaku(intCW).CRLT(aa).jFlg, CInt(Define2.InRoom2020(rr).DDHH(XWang)(YWang).IntNKJH_AR(intShiki).intKnum), 1) = "○" Then
                                    Exit For '                                       ダブルクリックされた式が同時限の異講座なら、その式でオ．Ｋ
                                End If
                            Next '                                 講座はすべてが必ずしも同一時限配置でなくともよい
                            ' If no entry matched, the loop leaves aa one past the end, and this
                            ' falls back to the last entry.
                            If aa > Define.Sentaku(intCW).intCRLTMAX Then aa = Define.Sentaku(intCW).intCRLTMAX
                            cc = Define.Sentaku(intCW).CRLT(aa).intC '                  クラス名
                            rr = Define.Sentaku(intCW).CRLT(aa).intR
                            intLL = Define.Sentaku(intCW).CRLT(aa).intL
                            tt = Define.Sentaku(intCW).CRLT(aa).intT
                            intJW = 0
                            ' intCW is read from the cell, so 0 means no elective number is stored
                            ' and gives an empty tooltip.
                            If intCW > 0 Then
                                OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "先生:" & VB.Trim(Define.Teach(tt).strName) & "、ｸﾗｽ:" & VB.Trim(Define.Class_Renamed(cc).strName) & "、科目:" & VB.Trim(Define.Sentaku(intCW).strName) & "(" & VB.Trim(Define.Lesson(intLL).strName) & ")、教室:" & VB.Trim(Define.Room(rr).strName) & strOjouken)
                            Else
                                OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                            End If
                        End If
                    Else
                        OwnerForm.ToolTip1.SetToolTip(OwnerForm.Pic1, "")
                    End If
                End If
            End If
            ' Normal exit, clearing the same flag as the two early exits.
            OwnerForm.inPicMouseMove = False
        End Sub
    End Class
End Class
