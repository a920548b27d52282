' Prints or previews one timetable grid per selected teacher. Each grid has a title and page
' label, day and hour headings, the teacher's name, and in each cell up to four stacked lines
' (subject, class, combined name, room) read from either the selective-course table or the regular
' lesson table. Layout runs through shared module state (font, brush, pen, the PrintXY cursor,
' cell sizes gintzahyoX and gintzahyoY, and the display flags), which the routine changes as it
' draws. Each teacher's lesson hours are tallied and printed below the grid, with the comment text
' added on chosen pages. FprnDispPage can stop the teacher loop, and sEndDOC runs once afterwards.
Imports System.Drawing.Printing

Partial Module prin

    'プリンターイベント


    '印字開始座標

    Public Sub prnTeaKekaDisp(ByRef PPEV As Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        ' PGYO is set to 0 below and only FprnDispPage, which receives it, could change it here;
        ' otherwise the heading block runs for every teacher.
        Dim PGYO As Integer
        Dim gcnt1 As Integer
        Dim G0 As Graphics = PPEV.Graphics()

        Dim blnSEK As Integer
        Dim intPAGENO As Integer
        Dim intNCMT1 As Integer
        Dim intNTeaNum As Integer

        On Error GoTo PRERR

        Dim x As Integer, y As Integer
        Dim intNumH As Integer

        Dim ii As Integer

        Dim HEADFontSize As Single = PFont.Size
        Dim intNNO As Integer
        Dim PrintEndPage As Boolean
        Dim strKNo1 As String
        Dim sTz As Integer
        Dim sXpos1 As Integer, sXpos2 As Integer
        Dim sYpos1 As Integer, sYpos2 As Integer

        Dim intGYOTotal As Integer        'デフォルト画面7時間
        Dim intGYOZero As Integer

        ' The page label prints this counter, and nothing in this routine advances it.
        gintPrintPage = 1 '初期化

        ' Counts how many of the four item flags are active, which gives the number of text lines
        ' stacked in each cell. A True comparison converts to -1 in Visual Basic, so subtracting
        ' it adds one: flags 1, 2, 0, 3 give intPAGENO = 3. SPrnDispSize then receives this count
        ' to scale the layout to the paper.
        intPAGENO = 0
        For y = 1 To 4
            intPAGENO = intPAGENO - (gintTPflg(y) > 0)
        Next
        '用紙サイズ比率計算
        Call SPrnDispSize(PPEV, intPAGENO, 2)

        PGYO = 0
        Dim SY As Integer
        ' SY is the running top edge of the drawing. It starts at the top margin and moves down
        ' one row after the heading.
        SY = PPEV.PageSettings.Margins.Top

        Dim STX As Integer
        Dim iPSYZ As Integer
        Dim intPAGE As Integer = 0


        ' The teacher list is 1-based. Element 0's iNum holds the count, and each later element's
        ' iNum is an index into Teach and InTeach2020.
        For ic2020 As Integer = 1 To WKintPrnOptTeach(0).iNum
            intNTeaNum = WKintPrnOptTeach(ic2020).iNum
            '表示範囲内か？


            '１頁目印刷の場合、タイトル/見出し
            If FprnDispPage(PPEV, intPAGENO, ic2020, PGYO, SY, STX, intPAGE, intGYOTotal, intGYOZero) = 0 Then
                ' A zero result from FprnDispPage ends the whole teacher loop, so later teachers
                ' are skipped. The call also receives the origin STX, the top edge SY and both
                ' hour counters.
                Exit For
            End If

            G0 = PPEV.Graphics()
            PBrush = Brushes.Black 'ブラシ 　通常はBLACK

            If PGYO = 0 Then   '１ページ目
                ' Margins are in hundredths of an inch, so multiplying by 0.254 gives millimetres.
                ' The title starts one sixth of the way across the width past the left margin.
                PrintXY.X = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 6) + PPEV.PageSettings.Margins.Left * 0.254
                PrintXY.Y = SY
                '初期値にて初期化
                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                ' Shrinks the title font by 1% per step until an estimated width (size ×
                ' characters × 1.1) fits between the margins. Example: size 20, a 30-character
                ' title, width 827 and left margin 100 give 20 × 33 = 660, which exceeds 627.
                ' After six steps the size is about 18.83, giving 621, so the loop stops.
                Do While PFont.Size * Len(gstrTitles) * 1.1 > (PPEV.PageBounds.Width - (2 * PPEV.PageSettings.Margins.Left))
                    SetPFont(New Font(PFont.FontFamily, CSng(PFont.Size * 0.99), PFont.Style))
                Loop
                ' Stored so the totals line under the grid is printed at the same size as the
                ' title.
                gHEADFontSize = PFont.Size
                ' In combined mode the title goes at the page top; in individual mode it is drawn
                ' just above the grid further down. It is suppressed when gintNNoPage is set and
                ' gintNNoPageN is zero, and the same on/off pattern governs the page label and
                ' teacher label.
                If gintKobetu = 0 Then
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
                        G0.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If


                PFont = New Font(PFont.FontFamily, CSng(gintIFontSize * PMRatio * 0.5), PFont.Style)
                ' Places the page label at four fifths of the printable width, at half the base
                ' font size.
                PrintXY.X = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5) * 4 + PPEV.PageSettings.Margins.Left * 0.254
                PrintXY.Y = SY
                If GBolPrinter = True Then
                    '印刷時
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                        G0.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                        G0.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If

                ' Both branches move the top edge down one row so the grid starts below the
                ' heading line.
                If intPAGENO > 1 Then
                    SY = SY + gintzahyoY
                Else
                    SY = SY + gintzahyoY
                End If

                ' Restores the base font scaled by PMRatio so grid text is not drawn at the
                ' half-size page-label font.
                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
            End If

            ' Each grid cell is gintLetters character widths plus 2 wide and intPAGENO rows plus 2
            ' tall, starting one row below SY. The same geometry drives every position computed
            ' below.
            Call senDraw2(PPEV, STX, SY + gintzahyoY, gintPrnDmax, gintPrnHmax, (CSng(gintzahyoX * gintLetters) + 2), (gintzahyoY * intPAGENO) + 2)

            If gintKobetu = 1 And (gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0)) Then   '個別
                ' In individual mode the title is drawn one row above SY, above the teacher line,
                ' and shifted by PrintBSSize like every other position.
                PrintXY.X = (STX + gintzahyoX)
                PrintXY.Y = (SY - gintzahyoY)
                PrintXY = PrintXY + PrintBSSize
                G0.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If

            PrintXY.X = (STX + gintzahyoX)
            PrintXY.Y = SY
            PrintXY = PrintXY + PrintBSSize

            '先生名対応
            If (gintzahyoY * 0.75) > (gintIFontSize * 1 + 2) Then
                ' When three quarters of a row exceeds the font size plus 2, the grid text is
                ' pushed down by a third of a row. Example: gintzahyoY 20 and font size 10 give 15
                ' > 12, so iPSYZ = 6.6, which converts to 7.
                iPSYZ = gintzahyoY * 0.33
            Else
                iPSYZ = 0
            End If

            ' The caption appears only when the grid is more than 17 characters wide (days ×
            ' letters), and the teacher label only when it is wider than 7. After the caption the
            ' cursor jumps nine character widths right.
            If (gintLetters * gintPrnDmax > 17) And gintNNoPage = 0 Then
                G0.DrawString("<先生の時間割>", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = (STX + gintzahyoX * 0.5)
                PrintXY.Y = SY
                PrintXY.X = PrintXY.X + gintzahyoX * 9
                PrintXY = PrintXY + PrintBSSize
            End If

            If (gintLetters * gintPrnDmax) > 7 Then    '先生名表示文字数用
                If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                    G0.DrawString("先生名  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    G0.DrawString("　　　  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            End If
            ' prnTColorSet chooses the brush for this teacher's name. PBrush is reset to black
            ' right after the name so the day headings are not tinted.
            Call prnTColorSet(G0, intNTeaNum)
            PrintXY.X = PrintXY.X + gintzahyoX * 4
            ' gintprnRYAKUM selects which of the three stored name fields to print for the
            ' teacher; gintprnRYAKU does the same for the cell text below.
            Select Case gintprnRYAKUM
                Case 0
                    G0.DrawString(Trim(Teach(intNTeaNum).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                Case 1
                    G0.DrawString(Trim(Teach(intNTeaNum).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                Case 2
                    G0.DrawString(Trim(Teach(intNTeaNum).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
            End Select

            PBrush = Brushes.Black 'ブラシ 　通常はBLACK
            For x = 1 To gintPrnDmax
                PrintXY.X = (STX + x * (gintzahyoX * gintLetters + 2)) + 1
                ' With more than one tier, the day headings sit two rows below SY and ignore
                ' iPSYZ. With a single tier they sit one row below SY plus the iPSYZ offset.
                If intPAGENO > 1 Then
                    PrintXY.Y = (gintzahyoY * 2 + 2) + SY
                Else
                    PrintXY.Y = gintzahyoY + 2 + SY + iPSYZ
                End If
                PrintXY = PrintXY + PrintBSSize
                Call sYoubiDate(G0, x)
            Next

            For y = 1 To gintPrnHmax          '時数
                ' Hour labels are indented about a third of a cell width and placed one cell row
                ' per hour, using the same tier-dependent offsets as the day headings.
                PrintXY.X = (STX + gintzahyoX * 0.35 * gintLetters)
                If intPAGENO > 1 Then
                    PrintXY.Y = ((gintzahyoY * intPAGENO + 2) * y) + SY + gintzahyoY * 2 + 1
                Else
                    PrintXY.Y = ((gintzahyoY * intPAGENO + 2) * y) + SY + gintzahyoY + 1 + iPSYZ
                End If
                PrintXY = PrintXY + PrintBSSize
                G0.DrawString(Trim(Define.gstrHour(y)), PFont, PBrush, PrintXY.X, PrintXY.Y)
            Next

            For x = 1 To gintPrnDmax
                For y = 1 To gintPrnHmax
                    ' Computes a slot index that assumes eight hours per day, so day 2 hour 3
                    ' gives 11.
                    intNumH = (x - 1) * 8 + y

                    ' Only the first entry of the slot is examined. An option code above 29 marks
                    ' the slot as a selective course, so intNNO then indexes Sentaku; otherwise it
                    ' indexes JUGYO.
                    If InTeach2020(intNTeaNum).DDHH(x)(y).IntNKJH_AR(1).intHOPT > 29 Then
                        blnSEK = 1
                    Else
                        blnSEK = 0
                    End If
                    intNNO = InTeach2020(intNTeaNum).DDHH(x)(y).IntNKJH_AR(1).intNum
                    ' intKnum is the character position checked in each selective entry's jFlg
                    ' string when looking for this teacher's class and room below.
                    intNCMT1 = InTeach2020(intNTeaNum).DDHH(x)(y).IntNKJH_AR(1).intKnum
                    strKNo1 = fstrKakuStar(InTeach2020(intNTeaNum).DDHH(x)(y).IntNKJH_AR(1).intHOPT)
                    ' The result sets the cell's font style through FontBI. The font is set back
                    ' to regular at the end of each cell.
                    sTz = ItteModosi.sItteModosiTZN((blnSEK + 1), intNNO, 0, x, y, False, 0)
                    Call FontBI(sTz)

                    ' Hours are counted only for slots whose IntNumZero is 1 or more. fintLjikanT
                    ' classifies the slot: 1 adds to the counted total and 2 to the "other" total,
                    ' while 3 and 4 do the same only when gintLSPCNT is 0.
                    If InTeach2020(intNTeaNum).DDHH(x)(y).IntNumZero >= 1 Then
                        '講座番号チェックあり(科目名「０空欄」時）

                        Select Case fintLjikanT(InTeach2020(intNTeaNum).DDHH(x)(y), intNTeaNum)
                            Case 1  '常にカウントする
                                intGYOTotal = intGYOTotal + 1
                            Case 2  '常にカウントする
                                intGYOZero = intGYOZero + 1
                            Case 3  '常にカウントする(時間）LSP
                                If Define.gintLSPCNT = 0 Then
                                    intGYOTotal = intGYOTotal + 1
                                End If
                            Case 4  '常にカウントする（未定）LSP
                                If Define.gintLSPCNT = 0 Then
                                    intGYOZero = intGYOZero + 1
                                End If
                        End Select
                    End If

                    ' Each active item's flag holds the tier number it prints on, so tier gcnt1
                    ' draws only the items whose flag equals it: flag 1 subject, 2 class, 4 room,
                    ' 3 combined name. Two flags with the same value draw on the same line.
                    For gcnt1 = 1 To intPAGENO          '表示段数
                        If gintTPflg(1) = gcnt1 Then   '科目名表示範囲
                            PrintXY.X = (x * (gintzahyoX * gintLetters + 2)) + STX + 0.5  ' 1とか "\"
                            ' Example: gintzahyoY 20, intPAGENO 3, hour 2, tier 2, SY 100 and no
                            ' iPSYZ give 2 × 62 + 40 + 100 + 1 = 265.
                            PrintXY.Y = (y * (gintzahyoY * intPAGENO + 2)) + gintzahyoY * gcnt1 + SY + 1 + iPSYZ
                            PrintXY = PrintXY + PrintBSSize
                            ' subPrnStar receives the mark string derived from the slot's option
                            ' code before each item's text is drawn.
                            Call subPrnStar(G0, strKNo1)
                            ' With gintSenflg 1, selective slots are handed to subSenPRN with an
                            ' item code (2 subject, 3 class, 4 room) instead of being drawn here.
                            ' The combined-name tier has no such hand-off.
                            If blnSEK = 1 And gintSenflg = 1 Then   '選択以外
                                subSenPRN(PPEV, gintzahyoY + 2, intNNO, 2, intNCMT1, 1, intNTeaNum)
                            ElseIf blnSEK = 1 Then              '選択優先
                                Call prnSColorSet(G0, intNNO)
                                Select Case gintprnRYAKU
                                    Case 0
                                        G0.DrawString(fstrMoji(Sentaku(intNNO).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 1
                                        G0.DrawString(fstrMoji(Sentaku(intNNO).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 2
                                        G0.DrawString(fstrMoji(Sentaku(intNNO).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End Select
                            Else
                                ' Regular slots take subject, class and room from entry 0 of the
                                ' lesson's CRLT list.
                                Call prnLColorSet(G0, JUGYO(intNNO).CRLT(0).intL)
                                Select Case gintprnRYAKU
                                    Case 0
                                        G0.DrawString(fstrMoji(Lesson(JUGYO(intNNO).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 1
                                        G0.DrawString(fstrMoji(Lesson(JUGYO(intNNO).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 2
                                        G0.DrawString(fstrMoji(Lesson(JUGYO(intNNO).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End Select
                            End If
                        End If
                        If gintTPflg(2) = gcnt1 Then   '講座名表示範囲
                            PrintXY.X = (x * (gintzahyoX * gintLetters + 2)) + STX + 0.5  ' 1とか "\"
                            PrintXY.Y = (y * (gintzahyoY * intPAGENO + 2)) + gintzahyoY * gcnt1 + SY + 1 + iPSYZ
                            PrintXY = PrintXY + PrintBSSize
                            Call subPrnStar(G0, strKNo1)
                            If blnSEK = 1 And gintSenflg = 1 Then   '選択以外
                                subSenPRN(PPEV, gintzahyoY + 2, intNNO, 3, intNCMT1, 1, intNTeaNum)
                            ElseIf blnSEK = 1 Then              '選択優先
                                '講座コードの検出
                                For ii = 1 To Sentaku(intNNO).intCRLTMAX
                                    ' Only the first selective entry taught by this teacher whose
                                    ' jFlg has "○" at position intNCMT1 is printed. If no entry
                                    ' matches, the cell line stays empty.
                                    If Sentaku(intNNO).CRLT(ii).intT = intNTeaNum And Mid(Sentaku(intNNO).CRLT(ii).jFlg, intNCMT1, 1) = "○" Then
                                        Call prnCColorSet(G0, Sentaku(intNNO).CRLT(ii).intC)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                G0.DrawString(fstrMoji(Class_Renamed(Sentaku(intNNO).CRLT(ii).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                G0.DrawString(fstrMoji(Class_Renamed(Sentaku(intNNO).CRLT(ii).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                G0.DrawString(fstrMoji(Class_Renamed(Sentaku(intNNO).CRLT(ii).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                        Exit For
                                    End If
                                Next
                            Else
                                Call prnCColorSet(G0, JUGYO(intNNO).CRLT(0).intC)
                                Select Case gintprnRYAKU
                                    Case 0
                                        G0.DrawString(fstrMoji(Class_Renamed(JUGYO(intNNO).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 1
                                        G0.DrawString(fstrMoji(Class_Renamed(JUGYO(intNNO).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 2
                                        G0.DrawString(fstrMoji(Class_Renamed(JUGYO(intNNO).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End Select
                            End If
                        End If
                        If gintTPflg(4) = gcnt1 Then         'ルーム名
                            PrintXY.X = (x * (gintzahyoX * gintLetters + 2)) + STX + 0.5  ' 1とか "\"
                            PrintXY.Y = (y * (gintzahyoY * intPAGENO + 2)) + gintzahyoY * gcnt1 + SY + 1 + iPSYZ
                            PrintXY = PrintXY + PrintBSSize
                            Call subPrnStar(G0, strKNo1)
                            If blnSEK = 1 And gintSenflg = 1 Then   '選択以外
                                subSenPRN(PPEV, gintzahyoY + 2, intNNO, 4, intNCMT1, 1, intNTeaNum)
                            ElseIf blnSEK = 1 Then
                                '講座コードの検出
                                For ii = 1 To Sentaku(intNNO).intCRLTMAX
                                    If Sentaku(intNNO).CRLT(ii).intT = intNTeaNum And Mid(Sentaku(intNNO).CRLT(ii).jFlg, intNCMT1, 1) = "○" Then
                                        Call prnRColorSet(G0, Sentaku(intNNO).CRLT(ii).intR)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                G0.DrawString(fstrMoji(Room(Sentaku(intNNO).CRLT(ii).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                G0.DrawString(fstrMoji(Room(Sentaku(intNNO).CRLT(ii).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                G0.DrawString(fstrMoji(Room(Sentaku(intNNO).CRLT(ii).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                        Exit For
                                    End If
                                Next

                            Else
                                Call prnRColorSet(G0, JUGYO(intNNO).CRLT(0).intR)
                                Select Case gintprnRYAKU
                                    Case 0
                                        G0.DrawString(fstrMoji(Room(JUGYO(intNNO).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 1
                                        G0.DrawString(fstrMoji(Room(JUGYO(intNNO).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 2
                                        G0.DrawString(fstrMoji(Room(JUGYO(intNNO).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End Select
                            End If
                        End If

                        ' Resets the colour left by the previous item so the combined name's
                        ' colour comes only from prnJColorSet.
                        PBrush = Brushes.Black 'ブラシ 　通常はBLACK
                        If gintTPflg(3) = gcnt1 Then    '結合クラス名
                            PrintXY.X = (x * (gintzahyoX * gintLetters + 2)) + STX + 0.5  ' 1とか "\"
                            PrintXY.Y = (y * (gintzahyoY * intPAGENO + 2)) + gintzahyoY * gcnt1 + SY + 1 + iPSYZ
                            PrintXY = PrintXY + PrintBSSize
                            Call subPrnStar(G0, strKNo1)
                            If blnSEK = 1 Then   '選択優先
                                For ii = 1 To Sentaku(intNNO).intCRLTMAX
                                    If Sentaku(intNNO).CRLT(ii).intT = intNTeaNum And Mid(Sentaku(intNNO).CRLT(ii).jFlg, intNCMT1, 1) = "○" Then
                                        Call prnJColorSet(G0, Sentaku(intNNO).CRLT(ii).intC, Sentaku(intNNO).CRLT(ii).intR, Sentaku(intNNO).CRLT(ii).intL, Sentaku(intNNO).CRLT(ii).intT)
                                        ' For a selective slot, the combined name comes from JName
                                        ' at the matching entry's index. A regular lesson uses the
                                        ' lesson's own name instead.
                                        G0.DrawString(fstrMoji(Sentaku(intNNO).JName(ii), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Exit For
                                    End If
                                Next
                            Else
                                Call prnJColorSet(G0, JUGYO(intNNO).CRLT(0).intC, JUGYO(intNNO).CRLT(0).intR, JUGYO(intNNO).CRLT(0).intL, JUGYO(intNNO).CRLT(0).intT)
                                G0.DrawString(fstrMoji(JUGYO(intNNO).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            End If
                        End If
                    Next
                    ' Clears the style set by FontBI so the next cell starts regular.
                    SetPFont(New Font(PFont.FontFamily, PFont.Size, FontStyle.Regular))
                Next
            Next
            If gintPrintNaname = 0 Then
                For x = 1 To gintPrnDmax
                    For y = 1 To gintPrnHmax
                        intNumH = (x - 1) * 8 + y
                        ' When diagonals are enabled (gintPrintNaname 0), a slot whose stored
                        ' option is 0 or above 89 is crossed by a line from the cell's top-left
                        ' corner to its bottom-right corner.
                        If Teach(intNTeaNum).iOPT.iNM(x, y) > 89 Or Teach(intNTeaNum).iOPT.iNM(x, y) = 0 Or intNumH = 0 Then
                            sXpos2 = (gintzahyoX * gintLetters + 2) * x + STX
                            sXpos1 = (x + 1) * (gintzahyoX * gintLetters + 2) + STX
                            ' Cell tops start one row below SY, matching the grid origin passed to
                            ' senDraw2. Unlike the cell text, these lines ignore iPSYZ.
                            sYpos2 = SY + gintzahyoY + y * (gintzahyoY * intPAGENO + 2)
                            sYpos1 = SY + gintzahyoY + (y + 1) * (gintzahyoY * intPAGENO + 2)
                            G0.DrawLine(PPen, sXpos2, sYpos2, sXpos1, sYpos1)
                        End If
                    Next
                Next
            End If

            ' senDraw2 is called again with the same cell geometry after the contents and
            ' diagonals are drawn.
            Call senDraw2(PPEV, STX, SY + gintzahyoY, gintPrnDmax, gintPrnHmax, (gintzahyoX * gintLetters + 2), (gintzahyoY * intPAGENO + 2))

            '１頁目印刷の場合、タイトル/見出し
            gBakFontSize = PFont.Size
            ' The previous size is saved in gBakFontSize and restored after the totals and
            ' comment, so the totals print at the title size.
            PFont = New Font(PFont.FontFamily, gHEADFontSize, PFont.Style)
            PrintXY.X = (STX + gintzahyoX)
            ' The totals line sits one cell row below the last hour row.
            PrintXY.Y = ((gintzahyoY * intPAGENO + 2) * (gintPrnHmax + 1)) + gintzahyoY + SY + 1
            PrintXY = PrintXY + PrintBSSize

            If gintNNoPage = 0 Then
                G0.DrawString("合計", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If

            PrintXY.X = (STX + gintzahyoX * 4)
            PrintXY.Y = ((gintzahyoY * intPAGENO + 2) * (gintPrnHmax + 1)) + gintzahyoY + SY + 1
            PrintXY = PrintXY + PrintBSSize
            If intGYOZero = 0 Then
                If gintNNoPage = 0 Then
                    G0.DrawString(CStr(intGYOTotal) & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    G0.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            Else
                If gintNNoPage = 0 Then
                    If Define.gintLCNT = 1 Then
                        G0.DrawString(CStr(intGYOTotal) & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        G0.DrawString(CStr(intGYOTotal) & " 時間" & "　＋他　" & CStr(intGYOZero) & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    G0.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            End If

            'PrintEndPageは最終頁フラグ
            If (gintKobetu = 1 And gintCMTFlg = 1) Then
                ' Decides whether the comment follows this teacher. In individual mode with
                ' comments on, it prints under every teacher. In combined mode it prints under the
                ' last teacher, and with gintPageSizeFlg 1 also under each teacher whose position
                ' is a multiple of gintPrintNPP; with 2 per page and 5 teachers, that is after
                ' teachers 2, 4 and 5.
                PrintEndPage = True
            ElseIf gintKobetu = 0 And gintCMTFlg = 1 Then
                If ic2020 <> WKintPrnOptTeach(0).iNum Then
                    If gintPageSizeFlg = 1 Then
                        PrintEndPage = ic2020 Mod gintPrintNPP = 0
                    Else
                        PrintEndPage = False
                    End If
                Else
                    PrintEndPage = True
                End If
            Else
                PrintEndPage = False
            End If
            '最終ページのみ印刷（コメント）
            If PrintEndPage = True Then
                PrintXY.X = (STX + gintzahyoX)
                PrintXY.Y = ((gintzahyoY * intPAGENO + 2) * (gintPrnHmax + 1)) + gintzahyoY * 2 + SY + 1
                PrintXY = PrintXY + PrintBSSize
                If (gintKobetu = 0 And gintCMTFlg = 1) Then
                    ' In combined mode the comment's X position comes from kaishiSNG.Width, and
                    ' the comment drops one more row when several teachers share a page.
                    PrintXY.X = kaishiSNG.Width + gintzahyoX
                    If gintPrintNPP > 1 Then
                        PrintXY.Y = ((gintzahyoY * intPAGENO + 2) * (gintPrnHmax + 1)) + gintzahyoY * 3 + SY + 1
                    Else
                        PrintXY.Y = ((gintzahyoY * intPAGENO + 2) * (gintPrnHmax + 1)) + gintzahyoY * 2 + SY + 1
                    End If
                    PrintXY = PrintXY + PrintBSSize
                End If
                PBrush = Brushes.Black 'ブラシ 　通常はBLACK
                G0.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            End If

            If gintPageSizeFlg2 <= 0 Then
                G0.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                G0.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            ' Restores the font size saved before the totals line.
            PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)

            ' Both counters are cleared per teacher so each total covers only that teacher's
            ' slots.
            intGYOZero = 0
            intGYOTotal = 0
        Next

        ' sEndDOC is called once after the teacher loop, whether the loop finished or was stopped
        ' by FprnDispPage.
        Call sEndDOC(PPEV)

        PBrush = Brushes.Black 'ブラシ 　通常はBLACK

        ' The completion message appears only when GBolPrinter is true; other runs end without it.
        If GBolPrinter = True Then
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If

        Exit Sub
PRERR:
        ' Any runtime error in the routine lands here. Retry re-executes the statement that
        ' failed. Cancel leaves through PEXIT without calling sEndDOC or showing the completion
        ' message.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case DialogResult.Retry
                Resume
            Case DialogResult.Cancel
                GoTo PEXIT
        End Select

        Exit Sub

PEXIT:
        If GBolPrinter = True Then
        End If

        Exit Sub
    End Sub
End Module
