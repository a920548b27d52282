Imports IdeaAI2026.AIgogo
Imports IdeaAI2026.FandS
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2


Partial Public Class frmTenav3
    Inherits Form

    ''' <summary>
    ''' Draws one cell of the grid into GRP, with i as the column and j as the row, both counted
    ''' from 0. Cell (0, 0) is only framed. Row 0 shows the day and period of its column, and column
    ''' 0 shows the name of the row's teacher, class, room or subject. Every other cell shows the
    ''' lesson placed at that day and period. The lookup stores its results in the form fields iSJ,
    ''' iSS, iJJ, iCC, iRR_Renamed, iLL and iTT, and the text step reads them back, so within one
    ''' call the lookup has to run before the text is drawn.
    ''' </summary>
    Sub Disp1(ByVal i As Integer, ByVal j As Integer, ByVal rmgNum As Integer, ByVal GRP As Graphics)

        '授業時間割TA PAGEの表示
        Dim m As Integer
        ' x, y and o, together with m above, hold the row's number for each kind. x is set only by
        ' class rows, y only by subject rows and m only by room rows. o is set from crltNumV for
        ' every row kind, and teacher rows use it as their teacher number.
        Dim x As Integer
        Dim y As Integer
        ' In the room lookup, oo starts at intKIdx. It is lowered by one for each Sentaku entry
        ' that repeats the jNum of the previous slot entry.
        Dim oo As Integer
        ' Index of the Sentaku entry found by a group lookup. It stays set after the lookup, and
        ' the lesson-name line of the text step reads Sentaku(iSS).CRLT(cc) and
        ' Sentaku(iSS).JName(cc) with it for the colour and the text.
        Dim cc As Integer
        ' Row index into Tenav3tblVI. The entry's crltVkind selects the row kind (1 class, 2 room,
        ' 3 subject, 4 teacher) and its crltNumV gives the number, and together they decide which
        ' timetable tables are read for this cell.
        Dim jj As Integer
        ' Number of the lesson in this cell, either a JUGYO index or a Sentaku group index. It is
        ' passed to sItteModosiTZN and to the three mask checks, and 0 means no lesson was found.
        Dim iROW As Integer
        ' Holds three things in turn. First it is the slot flag from iOPT.iNM, then the lesson
        ' code of the first slot entry, and finally the ClsO palette index used to paint the cell.
        Dim OPTFLG As Integer
        ' Index into intNarabiD and intNarabiH for this column. It is i + Xstart - 1 for data
        ' columns and 0 for column 0, because a true comparison is -1 in VB and a false one is 0.
        ' Example: i = 3 and Xstart = 1 give (1 - 3 - 1) * -1 = 3.
        Dim s As Integer
        Dim o As Integer
        ' Lesson code of the first slot entry, kept unchanged for the mask checks after OPTFLG has
        ' been turned into a palette index. It is 0 when the slot holds no lesson.
        Dim optDATA As Integer
        Dim Gakuyobi As Integer
        Dim Idate As Integer
        Dim intJobun As Object
        Dim intJobunSJ As Integer
        ' Result of sItteModosiTZN for this cell. It stays 0 when no lookup ran, so such cells
        ' never get the blue move frame.
        Dim intHOkano As Integer
        ' intKnum of the first slot entry. It is passed with iROW and optDATA to the teacher,
        ' class and subject mask checks.
        Dim IntKNum As Integer
        Dim intKIdx As Integer
        ' In the room lookup, counts the slot entries from 1 to intKIdx whose intNum differs from
        ' the group number iSS.
        Dim intKugiriX As Integer
        Dim intKugiriY As Integer
        ' Duplicate count of the slot, copied from IntNumZero only when that is above 1. Otherwise
        ' it stays 0, and the count marker near the end of the method is not drawn.
        Dim intZerosu As Integer
        Dim ZerosuBrush As Brush = Brushes.Black
        Dim strZerosu As String
        ' Text position handed to GRPDrawstring. Both values are set again before every draw.
        Dim SngLeft, SngTop As Single

        '罫線の太さ
        Dim bsh As Single

        ' Header cell size less one pen width, so header fills and frames stop short of the
        ' neighbouring cell.
        Dim WidthNameX, WidthNameY As Single

        ' Base font for all text of the cell. The name fitting in column 0 replaces it with a new
        ' Font and disposes the old one. Each early exit and the end of the method dispose
        ' whichever font it holds at that point.
        Dim myFont As Font
        ' miffR scales the fit ratios below inversely with the font ratio. gintFontRatiov3 = 24
        ' gives 0.5, which halves the ratios and so enlarges the fitted name. A ratio of 0 or less
        ' falls back to 1 and avoids dividing by zero.
        Dim miffR As Single
        If gintFontRatiov3 > 0 Then
            miffR = 12 / gintFontRatiov3
        Else
            miffR = 1
        End If
        ' From here on, a runtime error skips only the failing statement and drawing goes on. A
        ' failed assignment leaves the earlier value in place instead of stopping the cell.
        On Error Resume Next
        ' Sizes below 0.1 are raised to 0.1 before scaling. Example: P1FS = 10, GSngSysFntHRatio =
        ' 1 and gintFontRatiov3 = 12 give 10 * 12 / 13.33 ≈ 9.0.
        If P1FS > 0.1 Then
            myFont = New Font(Pic1.Font.FontFamily, P1FS * GSngSysFntHRatio * gintFontRatiov3 / 13.33)
        Else
            myFont = New Font(Pic1.Font.FontFamily, 0.1 * GSngSysFntHRatio * gintFontRatiov3 / 13.33)
        End If
        ' Pen width for every frame and line drawn in this call. It is also subtracted from cell
        ' sizes so that frames stay inside the cell.
        bsh = 2

        'ここから追加(手動)
        If i = 0 And j = 0 Then
            '枠の表示
            PRFLMaker(GRP, 0, 0, Xdiff - aida, Ydiff - aida, RGB(240, 240, 240))
            '罫線の描画
            PRLNMaker(GRP, 0, 0, Xdiff - aida, Ydiff - aida, QBColor(8), bsh)
            ' The corner cell gets only this fill and these frames. It has no text and no lookup,
            ' and only myFont needs releasing at the end.
            POLNMaker(GRP, 0, 0, Xdiff - aida, Ydiff - aida, QBColor(8), bsh)

        Else

            '*******************************************
            siCRLTJSClear()

            ' Per-cell results start empty: no lesson row, no lesson code, no TeDDS match and no
            ' duplicate count. Cells whose lookup finds nothing keep these values all the way to
            ' the marks at the end.
            iROW = 0
            optDATA = 0
            intJobunSJ = 0
            intZerosu = 0


            ' iXdiff and jYdiff are not locals; they give the top-left of the cell in GRP. With
            ' SplitFlg set, the cell is drawn at the origin instead of at its grid position.
            iXdiff = i * Xdiff
            jYdiff = j * Ydiff
            If SplitFlg = True Then
                iXdiff = 0
                jYdiff = 0
            End If

            '罫線の描画
            Dim gray As New Pen(Color.Gray, bsh)
            ' The pen width is taken off so header frames do not overlap the next cell.
            WidthNameX = Xdiff - bsh
            WidthNameY = Ydiff - bsh

            ' The header row and header column get the control background. The selected header
            ' (HeaderOFGy in column 0, HeaderOfGx in row 0) gets a lime frame instead of the gray
            ' one.
            If (i <> 0 AndAlso j = 0) OrElse (i = 0) Then
                ' Header cells are filled before any frame is drawn, so the frame lies on top of
                ' the fill.
                GRP.FillRectangle(SystemBrushes.Control, iXdiff, jYdiff, WidthNameX, WidthNameY)
                If i = 0 AndAlso j = HeaderOFGy AndAlso HeaderOFGy > 0 Then
                    gray.Color = Color.LimeGreen
                    ' The thicker frame is inset by the pen width so it stays inside the cell.
                    GRP.DrawRectangle(gray, iXdiff + gray.Width, jYdiff + gray.Width, WidthNameX - gray.Width * 2, WidthNameY - gray.Width)
                ElseIf j = 0 AndAlso i = HeaderOfGx AndAlso HeaderOfGx > 0 Then
                    gray.Color = Color.LimeGreen
                    GRP.DrawRectangle(gray, iXdiff + gray.Width, jYdiff + gray.Width, WidthNameX - gray.Width, WidthNameY - gray.Width * 2)
                Else
                    ' Unselected headers get the gray frame at the full header size.
                    GRP.DrawRectangle(gray, iXdiff, jYdiff, WidthNameX, WidthNameY)
                End If
            End If

            '曜日の表示(日)(行き先)
            s = ((1 - i - Xstart) * (i <> 0))
            ' Idate and Gakuyobi hold the day and period numbers of this column. Both are tested
            ' later for the day separator and the day labels.
            Idate = intNarabiD(s)

            '時間の表示(行先)
            Gakuyobi = intNarabiH(s)

            ' The same sign trick works for rows: jj is j + Ystart - 1, or 0 for the header row.
            ' Example: j = 2, Ystart = 5 gives 6.
            jj = (1 - j - Ystart) * (j <> 0)

            ' Rows past the end of Tenav3tblVI draw nothing more; only the header background above
            ' remains.
            If jj < 0 OrElse jj > Tenav3tblVICnt Then gray.Dispose() : myFont.Dispose() : Exit Sub
            ' o holds crltNumV for every row kind, so the limit checks below compare this same
            ' number with the count of the row's kind.
            o = Tenav3tblVI(jj).crltNumV


            '***************************************************
            If Tenav3tblVI(jj).crltVkind = 4 Then
                ' Each row kind has its own upper limit: gintTeach, gintClass, gintRoom or
                ' gintLesson. A row number above the limit for its kind ends the cell, leaving
                ' only the header background.
                o = Tenav3tblVI(jj).crltNumV

                ' Columns with s above 224 also draw nothing further.
                If o > gintTeach Or s > 224 Then gray.Dispose() : myFont.Dispose() : Exit Sub

            ElseIf Tenav3tblVI(jj).crltVkind = 1 Then
                ' For class rows the limit test still uses o, which holds the same crltNumV as x.
                x = Tenav3tblVI(jj).crltNumV
                If o > gintClass Or s > 224 Then gray.Dispose() : myFont.Dispose() : Exit Sub

            ElseIf Tenav3tblVI(jj).crltVkind = 2 Then
                m = Tenav3tblVI(jj).crltNumV
                If o > gintRoom Or s > 224 Then gray.Dispose() : myFont.Dispose() : Exit Sub

            ElseIf Tenav3tblVI(jj).crltVkind = 3 Then
                y = Tenav3tblVI(jj).crltNumV
                If o > gintLesson Or s > 224 Then gray.Dispose() : myFont.Dispose() : Exit Sub

            End If
            '******************************************************

            If i > 0 AndAlso j > 0 AndAlso intNarabiD(s) Mod 2 = 0 Then
                ' Lesson cells on even-numbered days get a white border and those on odd days a
                ' black one, so neighbouring days alternate. Column 0 and row 0 get a black border
                ' sized to the header width or height.
                gray.Color = Color.White
                GRP.DrawRectangle(gray, iXdiff, jYdiff, Xdiff, Ydiff)
            ElseIf i <> 0 AndAlso j <> 0 Then
                gray.Color = Color.Black
                GRP.DrawRectangle(gray, iXdiff, jYdiff, Xdiff, Ydiff)
            ElseIf i = 0 Then
                gray.Color = Color.Black
                GRP.DrawRectangle(gray, iXdiff, jYdiff, WidthNameX, Ydiff)
            ElseIf j = 0 Then
                gray.Color = Color.Black
                GRP.DrawRectangle(gray, iXdiff, jYdiff, Xdiff, WidthNameY)
            End If
            ' A row number j past Tenav3tblVICnt stops here, after its border has been drawn.
            If j > Tenav3tblVICnt Then gray.Dispose() : myFont.Dispose() : Exit Sub
            ' A negative column or row number gets a blank white cell with a gray border.
            If s < 0 Or o < 0 Then
                PRFLMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - aida, jYdiff + Ydiff - aida, QBColor(15))
                PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - aida, jYdiff + Ydiff - aida, QBColor(8), bsh)
                gray.Dispose()
                myFont.Dispose()
                Exit Sub
            End If

            ' tenao identifies the lesson in this cell and is compared with TeDDS and TeBlue
            ' below.
            Dim tenao As TENAOSI.tblTEIAN
            ' tenaoH is created anew for every cell, so a status set while drawing an earlier cell
            ' cannot carry over.
            Dim tenaoH As New AIgogo.tblHYOUKA
            ' StatFLG starts at 0. In this method only fWatchJ and fWatchS receive tenaoH, so
            ' cells where neither is called never get the status frames below.
            tenaoH.StatFLG = 0

            '教師の時間割のデータ取得
            If s > 0 And Tenav3tblVI(jj).crltVkind = 4 Then
                o = Tenav3tblVI(jj).crltNumV
                ' The slot flag is read by the day and period of this column. Every later table
                ' read in this branch uses the same pair.
                OPTFLG = Teach(o).iOPT.iNM(intNarabiD(s), intNarabiH(s))


                ' Only slots flagged 1, 9 or 57 are looked up in the placed timetable. Any other
                ' flag goes straight to the colour mapping as it is.
                If OPTFLG = 1 Or OPTFLG = 9 Or OPTFLG = 57 Then

                    ' The first entry of the slot must carry a lesson code. Otherwise the
                    ' selection state is cleared and iROW stays 0.
                    If InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intHOPT > 0 Then

                        '　　必修がない場合 --- 必修は第一配列にあるが、それ以下にゼロがぶら下がってる。

                        If InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNumZero > 1 Then

                            intZerosu = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNumZero
                            ZerosuBrush = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).GetChofukuOrNotBrush

                        End If

                        optDATA = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intHOPT
                        ' OPTFLG is replaced by the lesson's own code. The Select below and the
                        ' colour mapping after the branches then work on that code, not on the
                        ' slot flag.
                        OPTFLG = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intHOPT

                        ' tenao is filled from the first slot entry: day, period, jNum, knum,
                        ' lesson or group number, and a length of 1.
                        tenao.intDDD = intNarabiD(s)
                        tenao.intDHH = intNarabiH(s)
                        tenao.intJnum = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intJnum
                        tenao.intKnum = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intKnum


                        IntKNum = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intKnum
                        tenao.intNum = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intNum
                        tenao.intLEN = 1

                        Select Case OPTFLG

                            ' Lesson codes 10–13 and 20–23 come from JUGYO, with their details in
                            ' CRLT(0) (iSJ = 1). Codes 30–33 and 40–43 come from a Sentaku group
                            ' (iSJ = 2). Any other code leaves the i-fields unchanged.
                            Case 10, 11, 12, 13, 20, 21, 22, 23

                                ' iSJ, iSS, iJJ, iCC, iRR_Renamed, iLL and iTT are not locals of
                                ' this method. The text block further down reads them for every
                                ' lesson cell, so what is set here is what gets drawn there.
                                iSJ = 1
                                iSS = 0
                                ' For a JUGYO lesson, the slot's intNum is the JUGYO index. Its
                                ' class, room, subject and teacher come from CRLT(0) only.
                                iJJ = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intNum
                                iROW = iJJ
                                iCC = JUGYO(iJJ).CRLT(0).intC
                                iRR_Renamed = JUGYO(iJJ).CRLT(0).intR
                                iLL = JUGYO(iJJ).CRLT(0).intL
                                iTT = JUGYO(iJJ).CRLT(0).intT
                                tenao.intSJ = iSJ

                                ' fWatchJ receives the described lesson and tenaoH. The status
                                ' frame further down reads tenaoH.StatFLG after this call.
                                intJobun = fWatchJ(tenao, tenaoH)

                            Case 30, 31, 32, 33, 40, 41, 42, 43

                                ' For a group lesson, the slot's intNum is the Sentaku index and
                                ' iJJ is reset to 0.
                                iSJ = 2
                                iJJ = 0
                                iSS = InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intNum
                                iROW = iSS
                                ' Finds the Sentaku entry for this teacher whose jFlg has "○" at
                                ' character intKnum (Mid is 1-based). If none matches, cc ends at
                                ' intCRLTMAX + 1.
                                For cc = 1 To Sentaku(iSS).intCRLTMAX
                                    If o = Sentaku(iSS).CRLT(cc).intT And Mid(Sentaku(iSS).CRLT(cc).jFlg, InTeach2020(o).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intKnum, 1) = "○" Then
                                        Exit For
                                    End If
                                Next cc
                                ' If intCRLTMAX is 0, the loop body never runs, cc ends at 1, and
                                ' this clamp sets cc to 0.
                                If cc > Sentaku(iSS).intCRLTMAX Then
                                    cc = Sentaku(iSS).intCRLTMAX
                                End If
                                ' The class, room, subject and teacher of the matched entry become
                                ' the values the text step draws for this cell.
                                iCC = Sentaku(iSS).CRLT(cc).intC
                                iRR_Renamed = Sentaku(iSS).CRLT(cc).intR
                                iLL = Sentaku(iSS).CRLT(cc).intL
                                iTT = Sentaku(iSS).CRLT(cc).intT
                                tenao.intSJ = iSJ

                                ' 教師
                                intJobun = fWatchS(tenao, tenaoH)

                        End Select
                        ' intJobunSJ is 1 when this cell holds the same lesson (number and kind)
                        ' as TeDDS, and 2 when the jNum matches too. It drives the pink frame in
                        ' swap mode.
                        If TeDDS.sJJ = tenao.intNum And TeDDS.sSJ = tenao.intSJ Then
                            intJobunSJ = 1
                            If TeDDS.sjNUM = tenao.intJnum Then
                                '選択は変更前のデータ
                                intJobunSJ = 2
                            End If
                        End If
                        ' The result is used only for the blue frame below, drawn while
                        ' gintItteView > 0.
                        intHOkano = ItteModosi.sItteModosiTZN(iSJ, iROW, 0, intNarabiD(s), Gakuyobi, False, 0)

                    Else
                        ' With no lesson code in the first entry, the shared lookup fields are
                        ' cleared. OPTFLG keeps the slot flag (1, 9 or 57), and the colour mapping
                        ' passes these values through unchanged, so that value indexes ClsO when
                        ' the cell is painted.
                        siCRLTJSClear()
                        iROW = 0
                    End If
                End If

                '科目　の時間割のデータ取得
            ElseIf s > 0 And Tenav3tblVI(jj).crltVkind = 3 Then
                y = Tenav3tblVI(jj).crltNumV
                ' Subject rows follow the teacher pattern but read Lesson(y) and InLesson2020(y).
                OPTFLG = Lesson(y).iOPT.iNM(intNarabiD(s), intNarabiH(s))


                '科目のゼロがある（固定）のときも判定するようにした

                If OPTFLG = 1 Or OPTFLG = 9 Or OPTFLG = 57 Then


                    If InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intHOPT > 0 Then

                        '　　必修がない場合 --- 必修は第一配列にあるが、それ以下にゼロがぶら下がってる。

                        If InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNumZero > 1 Then

                            intZerosu = InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNumZero
                            ZerosuBrush = Brushes.Black

                        End If

                        optDATA = InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intHOPT
                        OPTFLG = InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intHOPT

                        tenao.intDDD = intNarabiD(s)
                        tenao.intDHH = intNarabiH(s)
                        tenao.intJnum = InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intJnum
                        tenao.intKnum = InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intKnum


                        IntKNum = InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intKnum
                        tenao.intNum = InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intNum
                        tenao.intLEN = 1

                        Select Case OPTFLG

                            Case 10, 11, 12, 13, 20, 21, 22, 23

                                iSJ = 1
                                iSS = 0
                                iJJ = InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intNum
                                iROW = iJJ
                                iCC = JUGYO(iJJ).CRLT(0).intC
                                iRR_Renamed = JUGYO(iJJ).CRLT(0).intR
                                iLL = JUGYO(iJJ).CRLT(0).intL
                                iTT = JUGYO(iJJ).CRLT(0).intT
                                tenao.intSJ = iSJ

                                intJobun = fWatchJ(tenao, tenaoH)

                            Case 30, 31, 32, 33, 40, 41, 42, 43

                                iSJ = 2
                                iJJ = 0
                                iSS = InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intNum
                                iROW = iSS
                                ' The group entry must name this subject in intL and have "○" in
                                ' jFlg at position intKnum.
                                For cc = 1 To Sentaku(iSS).intCRLTMAX
                                    If y = Sentaku(iSS).CRLT(cc).intL And Mid(Sentaku(iSS).CRLT(cc).jFlg, InLesson2020(y).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intKnum, 1) = "○" Then
                                        Exit For
                                    End If
                                Next cc
                                If cc > Sentaku(iSS).intCRLTMAX Then
                                    cc = Sentaku(iSS).intCRLTMAX
                                End If
                                iCC = Sentaku(iSS).CRLT(cc).intC
                                iRR_Renamed = Sentaku(iSS).CRLT(cc).intR
                                iLL = Sentaku(iSS).CRLT(cc).intL
                                iTT = Sentaku(iSS).CRLT(cc).intT
                                tenao.intSJ = iSJ

                                ' 科目
                                intJobun = fWatchS(tenao, tenaoH)

                        End Select
                        If TeDDS.sJJ = tenao.intNum And TeDDS.sSJ = tenao.intSJ Then
                            intJobunSJ = 1
                            If TeDDS.sjNUM = tenao.intJnum Then
                                '選択は変更前のデータ
                                intJobunSJ = 2
                            End If
                        End If
                        intHOkano = ItteModosi.sItteModosiTZN(iSJ, iROW, 0, intNarabiD(s), Gakuyobi, False, 0)

                    Else
                        siCRLTJSClear()
                        iROW = 0
                    End If

                Else
                    '科目の場合は時間割を設定したあとでないと、setcrltがゼロになっていない。
                    '次の教室の場合は真似ない。
                    iLL = 0
                End If
                '科目 ------終わり
                '*************************************************************************************************************
                'VI の　教室の時間割のデータ取得
            ElseIf s > 0 And Tenav3tblVI(jj).crltVkind = 2 Then
                ' Room rows follow the same pattern with Room(m) and InRoom2020(m). They differ in
                ' the order of the duplicate test and in the group search.
                m = Tenav3tblVI(jj).crltNumV
                ' Rooms read only the first entry of the slot.
                intKIdx = 1


                OPTFLG = Room(m).iOPT.iNM(intNarabiD(s), intNarabiH(s))

                '教室のゼロがある（固定）のときも判定するようにした

                If OPTFLG = 1 Or OPTFLG = 9 Or OPTFLG = 57 Then

                    ' Unlike teacher and subject rows, rooms and classes take the duplicate count
                    ' before testing intHOPT. The count therefore shows even when the first entry
                    ' has no lesson code.
                    If InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNumZero > 1 Then

                        intZerosu = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNumZero
                        ZerosuBrush = Brushes.Black

                    End If

                    ' intKIdx is 1, so this still tests the first entry, as the other row kinds
                    ' do.
                    If InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intHOPT > 0 Then

                        optDATA = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intHOPT
                        OPTFLG = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intHOPT
                        tenao.intDDD = intNarabiD(s)
                        tenao.intDHH = intNarabiH(s)
                        tenao.intJnum = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intJnum
                        tenao.intKnum = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intKnum

                        'ここから　SetCRLTに連動　記号による授業
                        IntKNum = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intKnum
                        'ここまで


                        tenao.intNum = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intNum
                        tenao.intLEN = 1

                        Select Case OPTFLG

                            Case 10, 11, 12, 13, 20, 21, 22, 23

                                iSJ = 1
                                iSS = 0
                                iJJ = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intNum
                                iROW = iJJ
                                iCC = JUGYO(iJJ).CRLT(0).intC
                                iRR_Renamed = JUGYO(iJJ).CRLT(0).intR
                                iLL = JUGYO(iJJ).CRLT(0).intL
                                iTT = JUGYO(iJJ).CRLT(0).intT
                                tenao.intSJ = iSJ

                                intJobun = fWatchJ(tenao, tenaoH)

                            Case 30, 31, 32, 33, 40, 41, 42, 43

                                'no=0 を含める

                                iSJ = 2
                                iJJ = 0
                                iSS = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intNum
                                iROW = iSS

                                ' oo starts at intKIdx. intKugiriX counts entries 1 to intKIdx
                                ' whose intNum differs from iSS, which for intKIdx = 1 gives 0 or
                                ' 1.
                                oo = intKIdx
                                intKugiriX = 0
                                For cc = 1 To intKIdx
                                    If InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(cc).intNum <> iSS Then
                                        intKugiriX = intKugiriX + 1
                                    End If
                                Next

                                For cc = 1 To Sentaku(iSS).intCRLTMAX
                                    ' With intKIdx at 1, oo is 1 and intKugiriX is 0 or 1, so oo -
                                    ' intKugiriX is 1 or 0. Every pass therefore takes the Else
                                    ' test, which matches the entry whose room is m and whose jFlg
                                    ' has "○" at position intKnum.
                                    If oo - intKugiriX > 1 Then
                                        If InRoom2020(iRR_Renamed).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intJnum = InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx - 1).intJnum And Mid(Sentaku(iSS).CRLT(cc).jFlg, InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intKnum, 1) = "○" Then
                                            oo = oo - 1
                                        ElseIf iRR_Renamed = Sentaku(iSS).CRLT(cc).intR And Mid(Sentaku(iSS).CRLT(cc).jFlg, InRoom2020(iRR_Renamed).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intKnum, 1) = "○" Then
                                            Exit For
                                        End If
                                    Else
                                        If m = Sentaku(iSS).CRLT(cc).intR And Mid(Sentaku(iSS).CRLT(cc).jFlg, InRoom2020(m).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(intKIdx).intKnum, 1) = "○" Then
                                            Exit For
                                        End If
                                    End If
                                Next
                                ' When no entry matched, the loop leaves cc at intCRLTMAX + 1.
                                ' Clamping it to the last entry keeps the reads below inside CRLT.
                                If cc > Sentaku(iSS).intCRLTMAX Then
                                    cc = Sentaku(iSS).intCRLTMAX
                                End If
                                iCC = Sentaku(iSS).CRLT(cc).intC
                                iRR_Renamed = Sentaku(iSS).CRLT(cc).intR
                                iLL = Sentaku(iSS).CRLT(cc).intL
                                iTT = Sentaku(iSS).CRLT(cc).intT
                                tenao.intSJ = iSJ

                                ' 教室
                                intJobun = fWatchS(tenao, tenaoH)

                        End Select

                        If TeDDS.sJJ = tenao.intNum And TeDDS.sSJ = tenao.intSJ Then
                            intJobunSJ = 1
                            If TeDDS.sjNUM = tenao.intJnum Then
                                '選択は変更前のデータ
                                intJobunSJ = 2
                            End If
                        End If
                        intHOkano = ItteModosi.sItteModosiTZN(iSJ, iROW, 0, intNarabiD(s), Gakuyobi, False, 0)

                    Else
                        siCRLTJSClear()
                        iROW = 0
                    End If
                End If

            Else

                '******************************************教室ここまで

                If s >= 0 And Tenav3tblVI(jj).crltVkind = 1 Then

                    ' クラスの時間割のデータ取得
                    x = Tenav3tblVI(jj).crltNumV
                    ' The test above uses s >= 0, so in class rows the lookup also runs for column
                    ' 0. There s is 0, and the slot read is intNarabiD(0), intNarabiH(0).
                    OPTFLG = CLass_Renamed(x).iOPT.iNM(intNarabiD(s), intNarabiH(s))

                    'クラスのゼロがある（固定）のときも判定するようにした。


                    If OPTFLG = 1 Or OPTFLG = 9 Or OPTFLG = 57 Then

                        If InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNumZero > 1 Then

                            intZerosu = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNumZero
                            ZerosuBrush = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).GetChofukuOrNotBrush

                        End If

                        If InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intHOPT > 0 Then

                            optDATA = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intHOPT
                            OPTFLG = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intHOPT
                            tenao.intDDD = intNarabiD(s)
                            tenao.intDHH = intNarabiH(s)
                            tenao.intJnum = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intJnum
                            tenao.intKnum = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intKnum

                            IntKNum = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intKnum
                            tenao.intNum = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intNum
                            tenao.intLEN = 1

                            Select Case OPTFLG

                                Case 10, 11, 12, 13, 20, 21, 22, 23

                                    iSJ = 1
                                    iSS = 0
                                    iJJ = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intNum
                                    iROW = iJJ
                                    iCC = JUGYO(iJJ).CRLT(0).intC
                                    iRR_Renamed = JUGYO(iJJ).CRLT(0).intR
                                    iLL = JUGYO(iJJ).CRLT(0).intL
                                    iTT = JUGYO(iJJ).CRLT(0).intT
                                    tenao.intSJ = iSJ

                                    intJobun = fWatchJ(tenao, tenaoH)

                                Case 30, 31, 32, 33, 40, 41, 42, 43

                                    iSJ = 2
                                    iJJ = 0
                                    iSS = InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intNum
                                    iROW = iSS
                                    For cc = 1 To Sentaku(iSS).intCRLTMAX
                                        ' The group entry must name this class in intC and have
                                        ' "○" in jFlg at position intKnum.
                                        If x = Sentaku(iSS).CRLT(cc).intC And Mid(Sentaku(iSS).CRLT(cc).jFlg, InClass2020(x).DDHH(intNarabiD(s)).HH(intNarabiH(s)).IntNKJH_AR(1).intKnum, 1) = "○" Then
                                            Exit For
                                        End If
                                    Next cc
                                    If cc > Sentaku(iSS).intCRLTMAX Then
                                        cc = Sentaku(iSS).intCRLTMAX
                                    End If
                                    iCC = Sentaku(iSS).CRLT(cc).intC
                                    iRR_Renamed = Sentaku(iSS).CRLT(cc).intR
                                    iLL = Sentaku(iSS).CRLT(cc).intL
                                    iTT = Sentaku(iSS).CRLT(cc).intT
                                    tenao.intSJ = iSJ

                                    ' クラス
                                    intJobun = fWatchS(tenao, tenaoH)

                            End Select
                            If TeDDS.sJJ = tenao.intNum And TeDDS.sSJ = tenao.intSJ Then
                                intJobunSJ = 1
                                If TeDDS.sjNUM = tenao.intJnum Then
                                    '選択は変更前のデータ
                                    intJobunSJ = 2
                                End If
                            End If
                            intHOkano = ItteModosi.sItteModosiTZN(iSJ, iROW, 0, intNarabiD(s), Gakuyobi, False, 0)

                        Else
                            siCRLTJSClear()
                            iROW = 0
                        End If
                    End If
                End If
            End If
            ' Header cells skip this, so only lesson cells are coloured. The Select turns lesson
            ' codes into ClsO palette indexes, e.g. 10 → 2, 11–13 → 58, 99 → 49. Codes 0–3 and
            ' unlisted codes index ClsO unchanged.
            If s > 0 And i > 0 And j > 0 Then
                Select Case OPTFLG

                    Case 0, 1, 2, 3

                    Case 10

                        ' Within each family of four codes, the first code gets its own palette
                        ' entry (2, 6, 3, 4) and the other three share one (58, 62, 59, 60).
                        OPTFLG = 2

                    Case 11, 12, 13

                        OPTFLG = 58

                    Case 20

                        OPTFLG = 6

                    Case 21, 22, 23

                        OPTFLG = 62

                    Case 30

                        OPTFLG = 3

                    Case 31, 32, 33

                        OPTFLG = 59

                    Case 40

                        OPTFLG = 4

                    Case 41, 42, 43

                        OPTFLG = 60

                    Case 90, 91

                        OPTFLG = 41

                    Case 99

                        OPTFLG = 49

                End Select


                '**************************************
                '科目　教室　先生で色を分けます。

                If Gakuyobi = 1 And Idate > 1 Then
                    ' At period 1 of any day after the first, POLNMaker is given a vertical black
                    ' segment two units left of the cell, which marks where one day ends and the
                    ' next begins.
                    POLNMaker(GRP, iXdiff - 2, jYdiff, iXdiff - 2, jYdiff + Ydiff, RGB(0, 0, 0), bsh)
                End If

                ' The cell is painted with the palette colour chosen above before any marks are
                ' drawn, so every mark after it stays visible.
                PRcaMaker(ClsO(OPTFLG), GRP, iXdiff, jYdiff, Xdiff + aida * 0.85, Ydiff)

                ' gintMASK.iNM(0, 0) works as a master switch. Only when it is nonzero does a
                ' masked slot get the red line.
                If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(intNarabiD(s), intNarabiH(s)) > 0 Then
                    POLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff + aida, jYdiff + Ydiff, RGB(255, 0, 0), bsh)
                End If
                If i > 0 And j > 0 Then
                    ' The border is drawn again over the fill: white on even days and black on odd
                    ' days, matching the border drawn before the lookup.
                    If intNarabiD(s) Mod 2 = 0 Then
                        PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff, jYdiff + Ydiff, RGB(255, 255, 255), bsh)
                    Else
                        PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff, jYdiff + Ydiff, RGB(0, 0, 0), bsh)
                    End If
                End If


                '教師の授業の欠課制限
                If fTeachMASKCheck(iROW, optDATA, IntKNum) Then
                    ' When the teacher check reports a limit for this lesson (iROW, optDATA,
                    ' IntKNum), a red diagonal runs from the top-right to the bottom-left corner.
                    POLNMaker(GRP, iXdiff + Xdiff + aida, jYdiff, iXdiff, jYdiff + Ydiff, RGB(255, 0, 0), bsh)
                Else
                    ' The bound check keeps Teach(o) inside the table before optMASK is read.
                    If o <= gintTeach Then
                        ' Without a per-lesson hit, a teacher row whose teacher has optMASK above
                        ' 0 gets the same diagonal in its lesson cells while gintTeachMASK is
                        ' above 0.
                        If gintTeachMASK > 0 And Teach(o).optMASK > 0 And Tenav3tblVI(jj).crltVkind = 4 Then
                            POLNMaker(GRP, iXdiff + Xdiff + aida, jYdiff, iXdiff, jYdiff + Ydiff, RGB(255, 0, 0), bsh)
                        End If
                    End If
                End If

                'クラスの授業の欠課制限
                If fClassMASKCheck(iROW, optDATA, IntKNum) Then
                    ' Class and subject limits are shown as a horizontal red line across the
                    ' middle of the cell instead of a diagonal.
                    POLNMaker(GRP, iXdiff + Xdiff + aida, jYdiff + Ydiff / 2, iXdiff, jYdiff + Ydiff / 2, RGB(255, 0, 0), bsh)
                Else
                    ' The bound check keeps CLass_Renamed(x) inside the table before optMASK is
                    ' read.
                    If x <= gintClass Then
                        If gintClassMASK > 0 And CLass_Renamed(x).optMASK > 0 And Tenav3tblVI(jj).crltVkind = 1 Then
                            POLNMaker(GRP, iXdiff + Xdiff + aida, jYdiff + Ydiff / 2, iXdiff, jYdiff + Ydiff / 2, RGB(255, 0, 0), bsh)
                        End If
                    End If

                End If

                '科目の授業の欠課制限
                If fLessonMASKCheck(iROW, optDATA, IntKNum) Then
                    POLNMaker(GRP, iXdiff + Xdiff + aida, jYdiff + Ydiff / 2, iXdiff, jYdiff + Ydiff / 2, RGB(255, 0, 0), bsh)
                Else
                    If y <= gintLesson Then
                        If gintLessonMASK > 0 And Lesson(y).optMASK > 0 And Tenav3tblVI(jj).crltVkind = 3 Then
                            POLNMaker(GRP, iXdiff + Xdiff + aida, jYdiff + Ydiff / 2, iXdiff, jYdiff + Ydiff / 2, RGB(255, 0, 0), bsh)
                        End If
                    End If
                End If

                '挿入モードの移動可・不可の表示

                If gintItteView > 0 And intHOkano > 0 Then
                    ' The blue frame stops one pen width short of the right and bottom edges.
                    PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - bsh, jYdiff + Ydiff - bsh, RGB(0, 0, 255), bsh)
                End If

                ' While gintJOHOV = 0, statuses 4–6 get an amber frame and 7–9 a red one.
                If gintJOHOV = 0 Then
                    Select Case tenaoH.StatFLG
                        Case 4, 5, 6
                            PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - bsh, jYdiff + Ydiff - bsh, RGB(240, 200, 0), bsh)

                        Case 7, 8, 9
                            PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - bsh, jYdiff + Ydiff - bsh, RGB(255, 10, 0), bsh)


                    End Select
                End If

                '入れ替えモード

                If (Not Define.PictIcnDrg Is Nothing AndAlso Cursor.Current = PictIcnDrg) OrElse
                   (Not Define.PictIcnDrg2 Is Nothing AndAlso Cursor.Current = PictIcnDrg2) Then

                    ' This block runs only while the mouse cursor is one of the two drag icons.
                    ' Cells holding the dragged lesson (intJobunSJ above 0) get a pink frame.
                    If intJobunSJ > 0 Then
                        PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - bsh, jYdiff + Ydiff - bsh, RGB(250, 100, 250), bsh)
                    End If

                    ' Other periods of the same Sentaku group and jNum as the dragged lesson get a
                    ' black frame.
                    If TeDDS.sSJ = 2 And iSS = TeDDS.sJJ And TeDDS.sjNUM = tenao.intJnum And TeDDS.sJJ > 0 Then
                        PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff, jYdiff + Ydiff, RGB(0, 0, 0), bsh)
                    End If

                    ' x, m and y start at 0 on each call and stay 0 unless their kind's row set
                    ' them. Each test is paired with crltVkind, so a zero left in another kind's
                    ' variable cannot match.
                    If (TeDDS.sTT = o And Tenav3tblVI(jj).crltVkind = 4) Or
                        (TeDDS.sCC = x And Tenav3tblVI(jj).crltVkind = 1) Or
                        (TeDDS.sRR = m And Tenav3tblVI(jj).crltVkind = 2) Or
                        (TeDDS.sLL = y And Tenav3tblVI(jj).crltVkind = 3) Then
                        ' OPTFLG is set from the TenaARI value of this slot and passed to
                        ' gNumConvert together with that value. Whatever OPTFLG then holds indexes
                        ' ClsO for the quarter fill.
                        OPTFLG = TenaARI.iNM(intNarabiD(s), intNarabiH(s))
                        gNumConvert(OPTFLG, TenaARI.iNM(intNarabiD(s), intNarabiH(s)))
                        ' The dragged lesson's own slot gets a black frame. Every other slot in
                        ' that row has its lower-right quarter painted with the TenaARI colour.
                        If intNarabiD(s) <> TeDDS.sDD Or intNarabiH(s) <> TeDDS.sHH Then

                            ' The quarter starts at the cell centre. For example, Xdiff = 80 and
                            ' aida = 2 give a left edge of iXdiff + 41 and a width of 40.
                            PRcaMaker(ClsO(OPTFLG), GRP, iXdiff + Xdiff / 2 + aida / 2, jYdiff + Ydiff / 2, (Xdiff + aida) / 2 - 1, Ydiff / 2)
                            ' OPTFLG is cleared after the quarter is painted, and nothing later in
                            ' this cell reads it.
                            OPTFLG = 0

                            If intJobunSJ > 0 Then
                                PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - bsh, jYdiff + Ydiff - bsh, RGB(250, 100, 250), bsh)
                            End If
                        Else
                            PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - bsh, jYdiff + Ydiff - bsh, RGB(0, 0, 0), bsh)
                        End If
                    End If

                End If

            Else

                o = o

            End If

            If j = 0 Then '時間割の背景

                ' Header-row cells get the same red mask line as lesson cells when the master
                ' switch and this slot's mask are both set.
                If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(intNarabiD(s), intNarabiH(s)) > 0 Then
                    POLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff + aida, jYdiff + Ydiff, RGB(255, 0, 0), bsh)
                End If
                '時間を表に描く0-0表記用
                SngLeft = iXdiff + aida * 2
                ' The period label goes in the lower half of the header cell, and the day label in
                ' the upper half.
                SngTop = jYdiff + (Ydiff) / 2
                ' Pic1.ForeColor carries the text colour into each GRPDrawstring call in this
                ' method, and it is set before every draw.
                Pic1.ForeColor = Color.Black
                ' With gintOBIFLG > 0, the header shows gintobiNum for the slot instead of the
                ' hour name, and "帯" replaces the day name.
                If gintOBIFLG <= 0 Then
                    GRPDrawstring(gstrHour(intNarabiH(s)), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                Else
                    GRPDrawstring(CStr(gintobiNum(intNarabiD(s), intNarabiH(s))), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                End If

                '日にちの表に描く0-0表記用
                If s > 0 AndAlso intNarabiD(s) > 0 Then

                    ' Remembers the day of the previous column; the s > 0 test keeps intNarabiD(s
                    ' - 1) in range. IntDateOfGstrDay is not local, so when the test fails it
                    ' keeps the value from an earlier call.
                    IntDateOfGstrDay = intNarabiD(s - 1)

                End If

                ' The day name is written only at the first period, in the first column, or where
                ' the day changes from the previous column. Each day is therefore labelled once.
                If Gakuyobi = 1 OrElse i = 1 OrElse intNarabiD(s) <> IntDateOfGstrDay Then

                    ' The day label sits one gap below the top of the cell, above the period
                    ' label.
                    SngLeft = iXdiff + aida * 2

                    SngTop = jYdiff + aida
                    If gintOBIFLG <= 0 Then
                        GRPDrawstring(gstrDay(intNarabiD(s)), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                    Else

                        GRPDrawstring("帯", GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                    End If
                End If
            ElseIf i = 0 Then '先生の名前の表示教師名

                If Tenav3tblVI(jj).crltVkind = 4 Then
                    o = Tenav3tblVI(jj).crltNumV
                    ' Column 0 of a teacher row tests optMASK = 1 exactly, while lesson cells
                    ' accept any value above 0.
                    If gintTeachMASK > 0 And Teach(o).optMASK = 1 Then
                        POLNMaker(GRP, iXdiff + Xdiff + aida, jYdiff, iXdiff, jYdiff + Ydiff, RGB(255, 0, 0), bsh)
                    End If
                    SngLeft = iXdiff + aida
                    SngTop = jYdiff + aida
                    If gintTColorFlg = 0 Then
                        Pic1.ForeColor = Color.Black
                    Else
                        ' With gintTColorFlg set, the name is drawn in the teacher's own colour,
                        ' an OLE colour value converted by ColorTranslator.FromOle.
                        Pic1.ForeColor = ColorTranslator.FromOle((Teach(o).lngColor))
                    End If
                    ' Header names are fitted in two steps. A trial size from the cell width and
                    ' name length is measured, then divided by the larger of the width and height
                    ' ratios. Example: Xdiff = 80, aida = 2, GSngSysFntHRatio = 1, a 4-character
                    ' name and gintFontRatiov3 = 12 give 78 / 4 * 12 / 10.3 ≈ 22.7. A measured
                    ' width of 120 then gives WidthN = 120 / 80 * 1.1 = 1.65 and a final size of
                    ' about 13.8.
                    Dim sizeTName As SizeF = MeasureNameSize(GRP, Trim(Teach(o).strName), New Font(myFont.FontFamily, ((Xdiff - aida) * GSngSysFntHRatio / (Len(Trim(Teach(o).strName)) + 0) * gintFontRatiov3 / 10.3)))
                    ' oldFont keeps the current font so it can be released once the fitted font
                    ' replaces it. MeasureNameSize releases its own trial font.
                    Dim oldFont As Font = myFont
                    Dim WidthN As Single = sizeTName.Width / Xdiff * 1.1 * miffR
                    ' The height ratio is doubled because the name gets only the top half of the
                    ' cell. The lower half holds the label drawn when iLcnt > 0.
                    Dim HeightN As Single = sizeTName.Height / Ydiff * 1.1 * 2 * miffR
                    ' Ratios under 1 are raised to 1, so a short name is never drawn larger than
                    ' its trial size.
                    If WidthN <= 1 Then WidthN = 1
                    If HeightN <= 1 Then HeightN = 1
                    ' When both ratios are exactly 1, the Else uses the undivided trial size,
                    ' which equals dividing by 1.
                    If WidthN > 1 OrElse HeightN > 1 Then
                        If WidthN > HeightN Then
                            ' If the fitted size drops to 0.1 or below, a 0.1-point font scaled by
                            ' GSngSysFntHRatio is used instead.
                            If ((Xdiff - aida) * GSngSysFntHRatio / (Len(Trim(Teach(o).strName)) + 0) * gintFontRatiov3 / 10.3) / WidthN > 0.1 Then
                                myFont = New Font(myFont.FontFamily, ((Xdiff - aida) * GSngSysFntHRatio / (Len(Trim(Teach(o).strName)) + 0) * gintFontRatiov3 / 10.3) / WidthN)
                            Else
                                myFont = New Font(myFont.FontFamily, 0.1 * GSngSysFntHRatio)
                            End If
                        Else
                            If ((Xdiff - aida) * GSngSysFntHRatio / (Len(Trim(Teach(o).strName)) + 0) * gintFontRatiov3 / 10.3) / HeightN <> 0 Then
                                myFont = New Font(myFont.FontFamily, ((Xdiff - aida) * GSngSysFntHRatio / (Len(Trim(Teach(o).strName)) + 0) * gintFontRatiov3 / 10.3) / HeightN)
                            Else
                                myFont = New Font(myFont.FontFamily, 0.1 * GSngSysFntHRatio)
                            End If
                        End If
                    Else
                        myFont = New Font(myFont.FontFamily, ((Xdiff - aida) * GSngSysFntHRatio / (Len(Trim(Teach(o).strName)) + 0) * gintFontRatiov3 / 10.3))
                    End If
                    ' The previous font is released only after a new one has replaced it, so the
                    ' font drawn with next stays alive.
                    If oldFont IsNot myFont Then oldFont.Dispose()
                    GRPDrawstring(Trim(Teach(o).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                    ' With iLcnt above 0, a kind label is drawn in the lower half of the header
                    ' cell.
                    If iLcnt > 0 Then
                        SngLeft = iXdiff + aida
                        SngTop = jYdiff + aida + Ydiff / 2
                        Pic1.ForeColor = Color.Black
                        GRPDrawstring("(先生)", GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                    End If

                ElseIf Tenav3tblVI(jj).crltVkind = 2 Then
                    ' Room, class and subject names start half a gap in from the left edge, while
                    ' teacher names start a full gap in.
                    SngLeft = (iXdiff + aida / 2)
                    SngTop = jYdiff + aida
                    m = Tenav3tblVI(jj).crltNumV
                    If gintRColorFlg = 0 Then
                        Pic1.ForeColor = Color.Black
                    Else
                        Pic1.ForeColor = ColorTranslator.FromOle((Room(m).lngColor))
                    End If

                    '******************************************************************
                    Dim sizeTName As SizeF = MeasureNameSize(GRP, Trim(Room(vRoomNo(1, o)).strName), New Font(myFont.FontFamily, Xdiff * GSngSysFntHRatio / (Len(Trim(Room(vRoomNo(1, o)).strName)) + 0.5) * gintFontRatiov3 / 13))
                    Dim oldFont As Font = myFont
                    Dim WidthN As Single = sizeTName.Width / Xdiff * 1.1 * miffR
                    Dim HeightN As Single = sizeTName.Height / Ydiff * 1.1 * 2 * miffR
                    If WidthN <= 1 Then WidthN = 1
                    If HeightN <= 1 Then HeightN = 1
                    If WidthN > 1 OrElse HeightN > 1 Then
                        If WidthN > HeightN Then
                            If Xdiff * GSngSysFntHRatio / (Len(Trim(Room(vRoomNo(1, o)).strName)) + 0.5) * gintFontRatiov3 / 13 / WidthN > 0.1 Then
                                myFont = New Font(myFont.FontFamily, Xdiff * GSngSysFntHRatio / (Len(Trim(Room(vRoomNo(1, o)).strName)) + 0.5) * gintFontRatiov3 / 13 / WidthN)
                            Else
                                ' This fallback font takes Pic1's font family rather than the
                                ' family of the current font.
                                myFont = New Font(Pic1.Font.FontFamily, 0.1 * GSngSysFntHRatio)
                            End If
                        Else
                            If Xdiff * GSngSysFntHRatio / (Len(Trim(Room(vRoomNo(1, o)).strName)) + 0.5) * gintFontRatiov3 / 13 / HeightN > 0.1 Then
                                myFont = New Font(myFont.FontFamily, Xdiff * GSngSysFntHRatio / (Len(Trim(Room(vRoomNo(1, o)).strName)) + 0.5) * gintFontRatiov3 / 13 / HeightN)
                            Else
                                myFont = New Font(Pic1.Font.FontFamily, 0.1 * GSngSysFntHRatio)
                            End If
                        End If
                    Else
                        myFont = New Font(myFont.FontFamily, Xdiff * GSngSysFntHRatio / (Len(Trim(Room(vRoomNo(1, o)).strName)) + 0.5) * gintFontRatiov3 / 13)
                    End If
                    '******************************************************************
                    If oldFont IsNot myFont Then oldFont.Dispose()
                    GRPDrawstring(Trim(Room(m).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                    If iLcnt > 0 Then
                        SngLeft = iXdiff + aida
                        SngTop = jYdiff + aida + Ydiff / 2
                        Pic1.ForeColor = Color.Black
                        GRPDrawstring("(教室)", GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                    End If

                ElseIf Tenav3tblVI(jj).crltVkind = 1 Then

                    ' Class headers follow the room pattern but read CLass_Renamed(x) and use
                    ' gintCColorFlg for the colour.
                    x = Tenav3tblVI(jj).crltNumV
                    SngLeft = (iXdiff + aida / 2)
                    SngTop = jYdiff + aida
                    If gintCColorFlg = 0 Then
                        Pic1.ForeColor = Color.Black
                    Else
                        Pic1.ForeColor = ColorTranslator.FromOle(CLass_Renamed(x).lngColor)
                    End If

                    '******************************************************************
                    Dim sizeTName As SizeF = MeasureNameSize(GRP, Trim(CLass_Renamed(x).strName), New Font(myFont.FontFamily, (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(CLass_Renamed(x).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13)))
                    Dim oldFont As Font = myFont
                    Dim WidthN As Single = sizeTName.Width / Xdiff * 1.1 * miffR
                    Dim HeightN As Single = sizeTName.Height / Ydiff * 1.1 * 2 * miffR
                    If WidthN <= 1 Then WidthN = 1
                    If HeightN <= 1 Then HeightN = 1
                    If WidthN > 1 OrElse HeightN > 1 Then
                        If WidthN > HeightN Then
                            If (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(CLass_Renamed(x).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13 / WidthN > 0.1F) Then
                                myFont = New Font(myFont.FontFamily, (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(CLass_Renamed(x).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13 / WidthN))
                            Else
                                myFont = New Font(Pic1.Font.FontFamily, 0.1 * GSngSysFntHRatio)
                            End If
                        Else
                            If (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(CLass_Renamed(x).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13 / HeightN > 0.1F) Then
                                myFont = New Font(myFont.FontFamily, (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(CLass_Renamed(x).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13 / HeightN))
                            Else
                                myFont = New Font(Pic1.Font.FontFamily, 0.1 * GSngSysFntHRatio)
                            End If
                        End If
                    Else
                        myFont = New Font(myFont.FontFamily, (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(CLass_Renamed(x).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13))
                    End If
                    '******************************************************************

                    If oldFont IsNot myFont Then oldFont.Dispose()
                    GRPDrawstring(Trim(CLass_Renamed(x).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                    If iLcnt > 0 Then
                        SngLeft = iXdiff + aida
                        SngTop = jYdiff + aida + Ydiff / 2
                        Pic1.ForeColor = Color.Black
                        GRPDrawstring("(ｸﾗｽ)", GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                    End If

                ElseIf Tenav3tblVI(jj).crltVkind = 3 Then

                    ' Subject headers follow the class pattern but read Lesson(y) and use
                    ' gintLColorFlg.
                    y = Tenav3tblVI(jj).crltNumV
                    SngLeft = (iXdiff + aida / 2)
                    SngTop = jYdiff + aida
                    If gintLColorFlg = 0 Then
                        Pic1.ForeColor = Color.Black
                    Else
                        Pic1.ForeColor = ColorTranslator.FromOle(Lesson(y).lngColor)
                    End If

                    '******************************************************************
                    Dim sizeTName As SizeF = MeasureNameSize(GRP, Trim(Lesson(y).strName), New Font(myFont.FontFamily, (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(Lesson(y).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13)))
                    Dim oldFont As Font = myFont
                    Dim WidthN As Single = sizeTName.Width / Xdiff * 1.1 * miffR
                    Dim HeightN As Single = sizeTName.Height / Ydiff * 1.1 * 2 * miffR
                    If WidthN <= 1 Then WidthN = 1
                    If HeightN <= 1 Then HeightN = 1
                    If WidthN > 1 OrElse HeightN > 1 Then
                        If WidthN > HeightN Then
                            If (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(Lesson(y).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13 / WidthN > 0.1F) Then
                                myFont = New Font(myFont.FontFamily, (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(Lesson(y).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13 / WidthN))
                            Else
                                myFont = New Font(Pic1.Font.FontFamily, 0.1 * GSngSysFntHRatio)
                            End If
                        Else
                            If (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(Lesson(y).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13 / HeightN > 0.1F) Then
                                myFont = New Font(myFont.FontFamily, (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(Lesson(y).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13 / HeightN))
                            Else
                                myFont = New Font(Pic1.Font.FontFamily, 0.1 * GSngSysFntHRatio)
                            End If
                        End If
                    Else
                        myFont = New Font(myFont.FontFamily, (CDbl(Xdiff) * CDbl(GSngSysFntHRatio) / (Len(Trim(Lesson(y).strName)) + 0.5) * CDbl(gintFontRatiov3) / 13))
                    End If
                    '******************************************************************

                    If oldFont IsNot myFont Then oldFont.Dispose()
                    GRPDrawstring(Trim(Lesson(y).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                    If iLcnt > 0 Then
                        SngLeft = iXdiff + aida
                        SngTop = jYdiff + aida + Ydiff / 2
                        Pic1.ForeColor = Color.Black
                        GRPDrawstring("(科目)", GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                    End If

                End If


            Else
                ' Lesson cell text starts at the top. The lines read iCC, iRR_Renamed, iLL, iTT,
                ' iSS, iJJ and iSJ as they stand after siCRLTJSClear at the start of the cell and
                ' the lookup above.
                intKugiriY = 0
                ' In teacher rows, the first line is the class of the lesson.
                If Tenav3tblVI(jj).crltVkind = 4 Then
                    ' Check1(0) to Check1(3) choose which lines appear, in the order class,
                    ' subject or group, room, lesson. Unchecked lines are skipped and the
                    ' remaining ones close up from the top.
                    If Check1(0).CheckState = CheckState.Checked Then

                        SngLeft = (iXdiff + aida / 2)
                        SngTop = (jYdiff + aida / 2)
                        If gintCColorFlg = 0 Then
                            Pic1.ForeColor = Color.Black
                        Else
                            ' With gintCColorFlg set, the class line uses the colour of class iCC.
                            Pic1.ForeColor = ColorTranslator.FromOle(CLass_Renamed(iCC).lngColor)
                        End If

                        GRPDrawstring(Trim(CLass_Renamed(iCC).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                        ' Each text line moves the next one down by Ydiff / iLcnt. Example: Ydiff
                        ' = 60 and iLcnt = 3 put the lines at offsets 0, 20 and 40.
                        intKugiriY = CInt(Ydiff / iLcnt)
                    End If

                    If Check1(1).CheckState = CheckState.Checked Then


                        SngLeft = (iXdiff + aida / 2)
                        SngTop = (jYdiff + aida / 2 + intKugiriY)
                        ' Group lessons (iSJ = 2) show the group name from fstrSSName and JUGYO
                        ' lessons show the subject name, each in its own colour when its colour
                        ' flag is set.
                        If iSJ = 2 Then
                            If gintSColorFlg = 0 Then
                                Pic1.ForeColor = Color.Black
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(Sentaku(iSS).lngColor)
                            End If
                            ' Teacher rows pass iTT to fstrSSName; other rows pass iCC in another
                            ' argument position.
                            GRPDrawstring(fstrSSName(iSS, tenao.intJnum, iTT, 0, 0), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                        Else
                            If gintLColorFlg = 0 Then
                                Pic1.ForeColor = Color.Black
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(Lesson(iLL).lngColor)
                            End If
                            GRPDrawstring(Trim(Lesson(iLL).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                        End If
                        intKugiriY = CInt(intKugiriY + Ydiff / iLcnt)
                    End If

                    ' In teacher rows crltVkind is 4, so the test below is always true and this
                    ' line always shows the room of the lesson.
                    If Check1(3).CheckState = CheckState.Checked Then
                        If Tenav3tblVI(jj).crltVkind <> 2 Then
                            SngLeft = (iXdiff + aida / 2)
                            SngTop = (jYdiff + aida / 2 + intKugiriY)
                            If gintRColorFlg = 0 Then
                                Pic1.ForeColor = Color.Black
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle((Room(iRR_Renamed).lngColor))
                            End If
                            GRPDrawstring(Trim(Room(iRR_Renamed).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                            intKugiriY = CInt(intKugiriY + Ydiff / iLcnt)
                        Else
                            SngLeft = (iXdiff + aida / 2)
                            SngTop = (jYdiff + aida / 2 + intKugiriY)
                            If gintCColorFlg = 0 Then
                                Pic1.ForeColor = Color.Black
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(CLass_Renamed(iCC).lngColor)
                            End If
                            GRPDrawstring(Trim(CLass_Renamed(iCC).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                            intKugiriY = CInt(intKugiriY + Ydiff / iLcnt)

                        End If
                    End If
                    ' The colour is reset before the lesson line, whose colour is then chosen by
                    ' gintJColorFlg.
                    Pic1.ForeColor = Color.Black
                    If Check1(2).CheckState = CheckState.Checked Then

                        SngLeft = (iXdiff + aida / 2)
                        SngTop = (jYdiff + aida / 2 + intKugiriY)
                        If iSJ = 2 Then
                            ' gintJColorFlg picks the source of the colour. 0 is black, 1 is the
                            ' entry's class, 2 its room, 3 its subject and 4 its teacher; any
                            ' other value uses the group's own colour.
                            Select Case gintJColorFlg
                                Case 0
                                    Pic1.ForeColor = Color.Black
                                Case 1
                                    ' cc here is the index left by the Sentaku search in this
                                    ' call's lookup.
                                    Pic1.ForeColor = ColorTranslator.FromOle(CLass_Renamed(Sentaku(iSS).CRLT(cc).intC).lngColor)

                                Case 2
                                    Pic1.ForeColor = ColorTranslator.FromOle(Room(Sentaku(iSS).CRLT(cc).intR).lngColor)

                                Case 3
                                    Pic1.ForeColor = ColorTranslator.FromOle(Lesson(Sentaku(iSS).CRLT(cc).intL).lngColor)

                                Case 4
                                    Pic1.ForeColor = ColorTranslator.FromOle(Teach(Sentaku(iSS).CRLT(cc).intT).lngColor)

                                Case Else
                                    Pic1.ForeColor = ColorTranslator.FromOle(Sentaku(iSS).lngColor)

                            End Select
                            ' Group rows draw JName(cc) of the matched entry; lesson rows draw the
                            ' JUGYO name.
                            GRPDrawstring(Trim(Sentaku(iSS).JName(cc)), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                        Else

                            ' JUGYO lessons use the same choices, taken from CRLT(0). The default
                            ' case uses the lesson's own colour.
                            Select Case gintJColorFlg
                                Case 0
                                    Pic1.ForeColor = Color.Black
                                Case 1
                                    Pic1.ForeColor = ColorTranslator.FromOle(CLass_Renamed(JUGYO(iJJ).CRLT(0).intC).lngColor)

                                Case 2
                                    Pic1.ForeColor = ColorTranslator.FromOle(Room(JUGYO(iJJ).CRLT(0).intR).lngColor)

                                Case 3
                                    Pic1.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(iJJ).CRLT(0).intL).lngColor)

                                Case 4
                                    Pic1.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(iJJ).CRLT(0).intT).lngColor)

                                Case Else
                                    Pic1.ForeColor = ColorTranslator.FromOle(JUGYO(iJJ).lngColor)


                            End Select
                            GRPDrawstring(Trim(JUGYO(iJJ).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                        End If
                        intKugiriY = CInt(intKugiriY + Ydiff / iLcnt)
                    End If
                Else
                    ' Outside teacher rows, the first line is the teacher instead of the class.
                    If Check1(0).CheckState = CheckState.Checked Then

                        SngLeft = (iXdiff + aida / 2)
                        SngTop = (jYdiff + aida / 2)
                        If gintTColorFlg = 0 Then
                            Pic1.ForeColor = Color.Black
                        Else
                            ' The teacher colour and name come from iTT, which the lookup sets.
                            Pic1.ForeColor = ColorTranslator.FromOle(Teach(iTT).lngColor)
                        End If

                        GRPDrawstring(Trim(Teach(iTT).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                        intKugiriY = CInt(Ydiff / iLcnt)
                    End If

                    If Check1(1).CheckState = CheckState.Checked Then


                        SngLeft = (iXdiff + aida / 2)
                        SngTop = (jYdiff + aida / 2 + intKugiriY)
                        If iSJ = 2 Then
                            If gintSColorFlg = 0 Then
                                Pic1.ForeColor = Color.Black
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(Sentaku(iSS).lngColor)
                            End If
                            ' The group name is asked for with the class iCC rather than the
                            ' teacher.
                            GRPDrawstring(fstrSSName(iSS, tenao.intJnum, 0, iCC, 0), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                        Else
                            If gintLColorFlg = 0 Then
                                Pic1.ForeColor = Color.Black
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(Lesson(iLL).lngColor)
                            End If
                            GRPDrawstring(Trim(Lesson(iLL).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                        End If
                        intKugiriY = CInt(intKugiriY + Ydiff / iLcnt)
                    End If

                    If Check1(3).CheckState = CheckState.Checked Then
                        ' In a room row, the room line is replaced by the class name, since the
                        ' row header already names the room.
                        If Tenav3tblVI(jj).crltVkind <> 2 Then
                            SngLeft = (iXdiff + aida / 2)
                            SngTop = (jYdiff + aida / 2 + intKugiriY)
                            If gintRColorFlg = 0 Then
                                Pic1.ForeColor = Color.Black
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle((Room(iRR_Renamed).lngColor))
                            End If
                            GRPDrawstring(Trim(Room(iRR_Renamed).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                            intKugiriY = CInt(intKugiriY + Ydiff / iLcnt)
                        Else
                            SngLeft = (iXdiff + aida / 2)
                            SngTop = (jYdiff + aida / 2 + intKugiriY)
                            If gintCColorFlg = 0 Then
                                Pic1.ForeColor = Color.Black
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(CLass_Renamed(iCC).lngColor)
                            End If
                            GRPDrawstring(Trim(CLass_Renamed(iCC).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)
                            intKugiriY = CInt(intKugiriY + Ydiff / iLcnt)

                        End If
                    End If
                    ' The lesson or group name is drawn last, below whichever of the other lines
                    ' are checked.
                    If Check1(2).CheckState = CheckState.Checked Then

                        SngLeft = (iXdiff + aida / 2)
                        SngTop = (jYdiff + aida / 2 + intKugiriY)
                        If iSJ = 2 Then
                            Select Case gintJColorFlg
                                Case 0
                                    Pic1.ForeColor = Color.Black
                                Case 1
                                    Pic1.ForeColor = ColorTranslator.FromOle(CLass_Renamed(Sentaku(iSS).CRLT(cc).intC).lngColor)

                                Case 2
                                    Pic1.ForeColor = ColorTranslator.FromOle(Room(Sentaku(iSS).CRLT(cc).intR).lngColor)

                                Case 3
                                    Pic1.ForeColor = ColorTranslator.FromOle(Lesson(Sentaku(iSS).CRLT(cc).intL).lngColor)

                                Case 4
                                    Pic1.ForeColor = ColorTranslator.FromOle(Teach(Sentaku(iSS).CRLT(cc).intT).lngColor)

                                Case Else
                                    Pic1.ForeColor = ColorTranslator.FromOle(Sentaku(iSS).lngColor)

                            End Select
                            GRPDrawstring(Trim(Sentaku(iSS).JName(cc)), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                        Else

                            Select Case gintJColorFlg
                                Case 0
                                    Pic1.ForeColor = Color.Black
                                Case 1
                                    Pic1.ForeColor = ColorTranslator.FromOle(CLass_Renamed(JUGYO(iJJ).CRLT(0).intC).lngColor)

                                Case 2
                                    Pic1.ForeColor = ColorTranslator.FromOle(Room(JUGYO(iJJ).CRLT(0).intR).lngColor)

                                Case 3
                                    Pic1.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(iJJ).CRLT(0).intL).lngColor)

                                Case 4
                                    Pic1.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(iJJ).CRLT(0).intT).lngColor)

                                Case Else
                                    Pic1.ForeColor = ColorTranslator.FromOle(JUGYO(iJJ).lngColor)


                            End Select
                            GRPDrawstring(Trim(JUGYO(iJJ).strName), GRP, myFont, Pic1.ForeColor, SngLeft, SngTop)

                        End If
                        intKugiriY = CInt(intKugiriY + Ydiff / iLcnt)
                    End If

                End If

            End If

            If i > 0 And j > 0 Then
                ' A lesson cell whose class is set but which has no teacher or no room gets a
                ' black frame.
                If (iTT = 0 And iCC <> 0) Or (iRR_Renamed = 0 And iCC <> 0) Then
                    ' The frame stops one pen width short of the right and bottom edges, like the
                    ' other status frames.
                    PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - bsh, jYdiff + Ydiff - bsh, RGB(0, 0, 0), bsh)
                End If
            End If

            'DrawString関数でStringFormatを指定する
            If intZerosu > 1 And gintOPTDBLV = 1 Then
                ' When duplicates exist and gintOPTDBLV is 1, PRFLMaker is given black and the
                ' corners of a strip along the right edge and one along the bottom edge.
                PRFLMaker(GRP, iXdiff + Xdiff - aida * 2, jYdiff, iXdiff + Xdiff + aida, jYdiff + Ydiff, RGB(0, 0, 0))
                PRFLMaker(GRP, iXdiff, jYdiff + Ydiff - aida * 2, iXdiff + Xdiff - aida, jYdiff + Ydiff, RGB(0, 0, 0))

                ' Passing the count through Double and back to String keeps the same digits, so 3
                ' becomes "3".
                strZerosu = CStr(CDbl(Trim(CStr(intZerosu))))
                ' Counts above 20 show "*" instead of the number.
                If intZerosu > 20 Then
                    strZerosu = "*"
                End If
                ' The number starts one text line's height in from the right edge. Example: iXdiff
                ' = 160, Xdiff = 80, aida = 2, Ydiff = 60 and iLcnt = 3 give 160 + 80 + 1 - 20 =
                ' 221.
                SngLeft = iXdiff + Xdiff + aida / 2 - (Ydiff) / iLcnt
                ' The count sits near the top of the cell, half a gap below its upper edge.
                SngTop = aida / 2 + jYdiff
                Pic1.ForeColor = Color.Black
                ' ZerosuBrush is black for subject and room rows and comes from
                ' GetChofukuOrNotBrush for teacher and class rows.
                GRP.DrawString(strZerosu, myFont, ZerosuBrush, SngLeft, SngTop)
            End If


            ' A TeBlue with sJJ = 0 highlights nothing. Otherwise every cell holding the same
            ' lesson number, kind and jNum gets a blue frame, drawn after all other marks so it
            ' stays on top.
            If TeBlue.sJJ = tenao.intNum And TeBlue.sSJ = tenao.intSJ And TeBlue.sJJ <> 0 And TeBlue.sjNUM = tenao.intJnum Then
                PRLNMaker(GRP, iXdiff, jYdiff, iXdiff + Xdiff - bsh, jYdiff + Ydiff - bsh, RGB(0, 0, 255), bsh)
            End If
            ' The pen is released here, and each early exit releases it before Exit Sub.
            gray.Dispose()

        End If '**********************************************
        ' Releases whichever font myFont holds now, which may be a fitted font created in column 0
        ' rather than the one made at the start.
        myFont.Dispose()


    End Sub

    ''' <summary>
    ''' Measures text with the given font and then disposes that font, so callers pass a font made
    ''' only for measuring and never the font they still draw with.
    ''' </summary>
    Private Shared Function MeasureNameSize(ByVal g As Graphics, ByVal text As String, ByVal f As Font) As SizeF
        Dim size As SizeF = g.MeasureString(text, f)
        ' The size has already been read, so releasing the trial font here does not affect the
        ' returned value.
        f.Dispose()
        Return size
    End Function


End Class
