' Draws room timetables onto a print or preview page from one PrintPageEventArgs. It relies on
' module-wide drawing state (PFont, PBrush, PrintXY, PrintBSSize, PPen) and layout settings (the
' gint* cell sizes and flags). It first counts how many items each cell shows and sizes the layout
' through SPrnDispSize. For each selected room it then places the table through FprnDispPage and
' draws, in order: header, frame, labels, day and hour captions, cell contents, diagonal marks,
' the frame again, totals and an optional comment. sEndDOC is called once after all rooms, and
' printer errors go to a Retry/Cancel handler.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin

    ''' <summary>
    ''' Rooms come from WKintPrnOptRoom, cell data from InRoom2020, and names from Room, Sentaku,
    ''' JUGYO, Lesson, Teach and Class_Renamed, each with three name variants chosen by the
    ''' gintprnRYAKU settings.
    ''' </summary>
    Public Sub prnRomKekaDisp(ByRef PPEV As Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        Dim g As Graphics

        Dim i As Integer
        Dim j As Integer
        Dim x As Integer
        Dim y As Integer
        Dim strKAKU As String
        Dim jugynum As Integer

        Dim AP As Integer
        Dim APY As Integer              '出力行座標
        Dim APX As Integer              '出力カラム座標

        Dim Hh As Integer
        Dim nFontSize As Single

        Dim KOKETA As Integer

        Dim CRT As Integer
        Dim kyouka As Integer           'DDHH中の科目
        Dim klasses As Integer          'DDHH中のクラス

        Dim intACT As Integer

        Dim SenX1, SenY1, SenX2, SenY2 As Integer       '斜線入れのための座標計算用

        Dim idd As Integer               'DDHH(DD)
        Dim iyy As Integer               'DDHH(HH)
        Dim intcnts As Integer
        Dim iTargetRom As Integer
        ' Holds the number of occupied slots for the current room, which is printed as the total
        ' hours and reset to 0 after each room; it is also passed to FprnDispPage before that
        ' room's slots are counted.
        Dim cc As Integer
        Dim iPage As Integer

        On Error GoTo printerror

        nFontSize = PFont.Size                  '現時点の印刷文字サイズをバックアップ
        gintPrintPage = 1       'プリントページの初期化

        ' Each of gintRPflg(1) to gintRPflg(4) holds the row (1-based) within a cell where one
        ' item is printed, and 0 turns that item off.
        Dim UkouFlgCount As Integer 'gRPflg(4)の座標計算用の数字0=使用しない　0より大きい場合に１加算する

        For j = 1 To 4
            ' VB converts True to -1, so subtracting CShort(condition) adds 1 per enabled item;
            ' with flags 1, 2, 0, 3 the count is 3, and each timetable row becomes three text
            ' lines tall.
            UkouFlgCount = UkouFlgCount - CShort(gintRPflg(j) > 0)
        Next

        ' Runs once, before the room loop, with the per-cell item count.
        SPrnDispSize(PPEV, UkouFlgCount, 2)

        AP = 0
        ' APY and APX are the drawing cursor and start at the top-left margins; FprnDispPage
        ' receives them by reference for every room.
        APY = PPEV.PageSettings.Margins.Top            'Pageの開始座標
        APX = PPEV.PageSettings.Margins.Left
        iPage = 0

        ' Entry 0 holds the number of selected rooms and entries 1 to iNum hold room numbers; with
        ' zero rooms nothing is drawn, but sEndDOC still runs.
        If WKintPrnOptRoom(0).iNum > 0 Then
            jugynum = WKintPrnOptRoom(0).iNum      '教室数+表の先頭位置
            For Hh = 1 To jugynum
                iTargetRom = WKintPrnOptRoom(Hh).iNum      '印刷する教室番号

                g = PPEV.Graphics                  '各教室のPPEV.Graphics情報を読み込む
                ' Also receives the layout cursor, the page counter and cc; when it returns False
                ' the remaining rooms are skipped. The title and page number are drawn only when
                ' it leaves AP at 0.
                If FprnDispPage(PPEV, UkouFlgCount, Hh, AP, APY, APX, iPage, cc, CRT) = False Then
                    Exit For            ''''最大等頁数を超えた場合の処理
                End If

                g = PPEV.Graphics
                PBrush = Brushes.Black                  '　黒文字に戻す

                If AP = 0 Then                 '表の上にだけ、教室名、頁等を表示
                    ' Places the title one sixth of the way across, shifted by the left margin
                    ' scaled by 0.254.
                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 6 + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = APY
                    PrintXY = PrintXY + PrintBSSize

                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                    ' Estimates title width as size × characters × 1.1 and shrinks 1% per pass
                    ' until it fits between the margins; for example, size 20 and 30 characters
                    ' give 660, so a 600-unit span needs ten passes, ending near 18.1.
                    Do While PFont.Size * Len(gstrTitles) * 1.1 > PPEV.PageBounds.Width - 2 * PPEV.PageSettings.Margins.Left
                        SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.99F, PFont.Style))
                    Loop

                    ' Kept so the totals line at the bottom uses the same size as the heading.
                    gHEADFontSize = PFont.Size

                    ' gintNNoPage = 0 prints every caption; when it is nonzero, the separate N, P
                    ' and T flags decide whether the title, the page number or the room label is
                    ' printed.
                    If gintKobetu = 0 Then
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
                            g.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    End If


                    '教室表示は次でページは次の次

                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio * 0.5F, PFont.Style)

                    ' The page number sits four fifths of the way across, at half the body font
                    ' size.
                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4 + PPEV.PageSettings.Margins.Left * 0.254

                    PrintXY.Y = APY
                    PrintXY = PrintXY + PrintBSSize
                    If GBolPrinter Then
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                            g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    Else
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                            g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    End If

                    ' Moves the cursor down one row so the frame below starts under the header.
                    If UkouFlgCount > 1 Then
                        APY = APY + gintzahyoY
                    Else
                        APY = APY + gintzahyoY
                    End If
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

                End If

                ' Each column is gintzahyoX × gintLetters + 2 wide and each hour row is gintzahyoY
                ' × item count + 2 tall; with gintzahyoX = 10 and 3 letters a column is 32 wide.
                ' Column 0 and row 0 hold the captions.
                senDraw2(PPEV, APX, APY + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * UkouFlgCount + 2) '表の上に教室名の枠と教室を書く　
                If gintKobetu = 1 Then              '各教室の枠外
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
                        ' In per-room mode the title is drawn one row above the cursor, above each
                        ' room's frame.
                        PrintXY.X = APX + gintzahyoX
                        PrintXY.Y = APY - gintzahyoY
                        PrintXY = PrintXY + PrintBSSize

                        g.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If


                PrintXY.X = APX + gintzahyoX
                PrintXY.Y = APY
                PrintXY = PrintXY + PrintBSSize

                ' With gintzahyoY = 20 and font size 10, 15 > 12, so KOKETA is 20 × 0.33 = 6.6,
                ' stored as 7; rows too short for that spare space get no shift.
                If gintzahyoY * (75 / 100) > gintIFontSize * 1 + 2 Then
                    KOKETA = gintzahyoY * (33 / 100)
                Else
                    KOKETA = 0
                End If


                ' Letters × days measures the table width; with 3 letters and 6 days (18) both
                ' labels fit, with 2 × 5 (10) only the room label does, and at 7 or less neither
                ' is drawn.
                If gintLetters * gintPrnDmax > 17 Then
                    If gintNNoPage = 0 Then
                        g.DrawString("<教室の時間割>", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = APX + gintzahyoX * 0.5F
                        PrintXY.Y = APY
                        PrintXY.X = PrintXY.X + gintzahyoX * 9
                        PrintXY = PrintXY + PrintBSSize
                    End If
                End If

                If gintLetters * gintPrnDmax > 7 Then
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                        g.DrawString("教室名  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        ' Full-width spaces take the label's place, and X still advances, so the
                        ' room name stays in the same spot.
                        g.DrawString("　　　  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    PrintXY.X = PrintXY.X + gintzahyoX * 4
                End If
                ' Colours the brush for the room, then draws the name variant chosen by
                ' gintprnRYAKUM; values other than 0 to 2 draw no name.
                prnRColorSet(g, iTargetRom)

                Select Case gintprnRYAKUM
                    Case 0
                        g.DrawString(Trim(Room(iTargetRom).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 1
                        g.DrawString(Trim(Room(iTargetRom).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 2
                        g.DrawString(Trim(Room(iTargetRom).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End Select

                ' Resets the brush so the room colour does not carry into the captions.
                PBrush = Brushes.Black

                For idd = 1 To gintPrnDmax
                    ' Day idd goes in column idd, right of the hour-label column 0.
                    PrintXY.X = APX + idd * (gintzahyoX * gintLetters + 2) + 1
                    If UkouFlgCount > 1 Then
                        PrintXY.Y = gintzahyoY * 2 + 2 + APY
                    Else
                        PrintXY.Y = gintzahyoY + 2 + APY + KOKETA
                    End If
                    PrintXY = PrintXY + PrintBSSize
                    sYoubiDate(g, idd)
                Next idd         'ddウインドウ表示用


                For iyy = 1 To gintPrnHmax
                    ' Hour labels start 0.35 of a column in from the frame's left edge.
                    PrintXY.X = APX + gintzahyoX * 0.35 * gintLetters
                    If UkouFlgCount > 1 Then
                        PrintXY.Y = (gintzahyoY * UkouFlgCount + 2) * iyy + APY + gintzahyoY * 2 + 1
                    Else
                        PrintXY.Y = (gintzahyoY * UkouFlgCount + 2) * iyy + APY + gintzahyoY + 1 + KOKETA
                    End If
                    PrintXY = PrintXY + PrintBSSize
                    g.DrawString(Trim(Define.gstrHour(iyy)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                Next iyy


                For idd = 1 To gintPrnDmax
                    For iyy = 1 To gintPrnHmax

                        ' Folds day and hour into one index assuming eight hours per day; day 2,
                        ' hour 3 gives 11.
                        intcnts = (idd - 1) * 8 + iyy

                        ' A slot counts toward the total when IntNumZero is at least 1.
                        If InRoom2020(iTargetRom).DDHH(idd)(iyy).IntNumZero >= 1 Then
                            cc = cc + 1
                        End If

                        ' Only the first entry of IntNKJH_AR is read; intHOPT above 29 takes names
                        ' from Sentaku, otherwise from JUGYO.
                        If InRoom2020(iTargetRom).DDHH(idd)(iyy).IntNKJH_AR(1).intHOPT > 29 Then
                            intACT = 1
                        Else
                            intACT = 0
                        End If

                        kyouka = InRoom2020(iTargetRom).DDHH(idd)(iyy).IntNKJH_AR(1).intNum
                        klasses = InRoom2020(iTargetRom).DDHH(idd)(iyy).IntNKJH_AR(1).intKnum
                        ' The same intHOPT decides the mark that subPrnStar draws at each item
                        ' position in this cell.
                        strKAKU = fstrKakuStar(InRoom2020(iTargetRom).DDHH(idd)(iyy).IntNKJH_AR(1).intHOPT)

                        ' j is used only to carry this result into FontBI; it is overwritten by
                        ' the row loop just after.
                        j = sItteModosiTZN(intACT + 1, kyouka, 0, idd, iyy, False, 0)    'ITTE10の追加した授業の反映
                        FontBI(j)
                        ' Each pass handles one text line in the cell, and each item whose flag
                        ' equals j is drawn on it.
                        For j = 1 To UkouFlgCount
                            ' Item 1 is the subject name: the Sentaku name, or the Lesson that
                            ' JUGYO(kyouka).CRLT(0) points to.
                            If gintRPflg(1) = j Then
                                PrintXY.X = idd * (gintzahyoX * gintLetters + 2) + APX + 0.5
                                PrintXY.Y = iyy * (gintzahyoY * UkouFlgCount + 2) + gintzahyoY * j + APY + 1 + KOKETA
                                PrintXY = PrintXY + PrintBSSize
                                subPrnStar(g, strKAKU)
                                If intACT = 1 And gintSenflg = 1 Then
                                    ' When gintSenflg is 1, subSenPRN draws Sentaku slots instead
                                    ' of the name; the fourth argument picks the item (2 here, 1
                                    ' for teachers, 3 for classes).
                                    subSenPRN(PPEV, CInt(gintzahyoY + 2), kyouka, 2, klasses, 4, iTargetRom)
                                ElseIf intACT = 1 Then
                                    'ⅠＴＴＥで表示 
                                    prnSColorSet(g, kyouka)

                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Sentaku(kyouka).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Sentaku(kyouka).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Sentaku(kyouka).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                Else

                                    prnLColorSet(g, JUGYO(kyouka).CRLT(0).intL)

                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Lesson(JUGYO(kyouka).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Lesson(JUGYO(kyouka).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Lesson(JUGYO(kyouka).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select

                                End If
                            End If
                            ' Item 2 is the teacher.
                            If gintRPflg(2) = j Then
                                PrintXY.X = idd * (gintzahyoX * gintLetters + 2) + APX + 0.5
                                PrintXY.Y = iyy * (gintzahyoY * UkouFlgCount + 2) + gintzahyoY * j + APY + 1 + KOKETA
                                PrintXY = PrintXY + PrintBSSize
                                subPrnStar(g, strKAKU)
                                If intACT = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, CInt(gintzahyoY + 2), kyouka, 1, klasses, 4, iTargetRom)
                                ElseIf intACT = 1 Then
                                    'ⅠＴＴＥで表示 
                                    For i = 1 To Define.Sentaku(kyouka).intCRLTMAX
                                        ' Takes the first Sentaku entry that is in this room and
                                        ' whose jFlg has "○" at position klasses; if no entry
                                        ' matches, nothing is printed on this line.
                                        If Sentaku(kyouka).CRLT(i).intR = iTargetRom And Mid(Sentaku(kyouka).CRLT(i).jFlg, klasses, 1) = "○" Then
                                            prnTColorSet(g, Sentaku(kyouka).CRLT(i).intT)

                                            Select Case gintprnRYAKU
                                                Case 0
                                                    g.DrawString(fstrMoji(Teach(Sentaku(kyouka).CRLT(i).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    g.DrawString(fstrMoji(Teach(Sentaku(kyouka).CRLT(i).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    g.DrawString(fstrMoji(Teach(Sentaku(kyouka).CRLT(i).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select

                                            Exit For
                                        End If
                                    Next
                                Else
                                    ' Ordinary lessons use only the first CRLT entry, index 0.
                                    prnTColorSet(g, JUGYO(kyouka).CRLT(0).intT)

                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Teach(JUGYO(kyouka).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Teach(JUGYO(kyouka).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Teach(JUGYO(kyouka).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select

                                End If
                            End If
                            ' Item 4 is the class, found the same way as the teacher.
                            If gintRPflg(4) = j Then
                                PrintXY.X = idd * (gintzahyoX * gintLetters + 2) + APX + 0.5
                                PrintXY.Y = iyy * (gintzahyoY * UkouFlgCount + 2) + gintzahyoY * j + APY + 1 + KOKETA
                                PrintXY = PrintXY + PrintBSSize
                                subPrnStar(g, strKAKU)
                                If intACT = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, CInt(gintzahyoY + 2), kyouka, 3, klasses, 4, iTargetRom)
                                ElseIf intACT = 1 Then
                                    'ⅠＴＴＥで表示 

                                    For i = 1 To Define.Sentaku(kyouka).intCRLTMAX
                                        If Sentaku(kyouka).CRLT(i).intR = iTargetRom And Mid(Sentaku(kyouka).CRLT(i).jFlg, klasses, 1) = "○" Then
                                            prnCColorSet(g, Sentaku(kyouka).CRLT(i).intC)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    g.DrawString(fstrMoji(Class_Renamed(Sentaku(kyouka).CRLT(i).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    g.DrawString(fstrMoji(Class_Renamed(Sentaku(kyouka).CRLT(i).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    g.DrawString(fstrMoji(Class_Renamed(Sentaku(kyouka).CRLT(i).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                            Exit For
                                        End If
                                    Next
                                Else
                                    prnCColorSet(g, JUGYO(kyouka).CRLT(0).intC)

                                    Select Case gintprnRYAKU
                                        Case 0
                                            g.DrawString(fstrMoji(Class_Renamed(JUGYO(kyouka).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            g.DrawString(fstrMoji(Class_Renamed(JUGYO(kyouka).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            g.DrawString(fstrMoji(Class_Renamed(JUGYO(kyouka).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select

                                End If
                            End If
                            ' Returns to black after items 1, 2 and 4 on every line pass.
                            PBrush = Brushes.Black
                            ' Item 3 is the lesson's own name; it has no subSenPRN branch, so
                            ' gintSenflg does not affect it.
                            If gintRPflg(3) = j Then

                                PrintXY.X = idd * (gintzahyoX * gintLetters + 2) + APX + 0.5
                                PrintXY.Y = iyy * (gintzahyoY * UkouFlgCount + 2) + gintzahyoY * j + APY + 1 + KOKETA
                                PrintXY = PrintXY + PrintBSSize
                                subPrnStar(g, strKAKU)
                                If intACT = 1 Then
                                    For i = 1 To Define.Sentaku(kyouka).intCRLTMAX
                                        If Sentaku(kyouka).CRLT(i).intR = iTargetRom And Mid(Sentaku(kyouka).CRLT(i).jFlg, klasses, 1) = "○" Then
                                            prnJColorSet(g, Sentaku(kyouka).CRLT(i).intC, Sentaku(kyouka).CRLT(i).intR, Sentaku(kyouka).CRLT(i).intL, Sentaku(kyouka).CRLT(i).intT)
                                            ' JName is indexed by the same i as the matching CRLT
                                            ' entry.
                                            g.DrawString(fstrMoji(Sentaku(kyouka).JName(i), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Exit For
                                        End If
                                    Next
                                Else
                                    prnJColorSet(g, JUGYO(kyouka).CRLT(0).intC, JUGYO(kyouka).CRLT(0).intR, JUGYO(kyouka).CRLT(0).intL, JUGYO(kyouka).CRLT(0).intT)
                                    g.DrawString(fstrMoji(JUGYO(kyouka).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If

                            End If

                        Next j

                    Next iyy
                Next idd


                ' gintPrintNaname = 0 turns on diagonal strikes through slots the room's iOPT
                ' marks.
                If gintPrintNaname = 0 Then
                    For idd = 1 To gintPrnDmax
                        For iyy = 1 To gintPrnHmax
                            intcnts = (idd - 1) * 8 + iyy

                            x = idd
                            y = iyy
                            ' A slot is struck when iNM is above 89 or exactly 0.
                            If Room(iTargetRom).iOPT.iNM(x, y) > 89 Or Room(iTargetRom).iOPT.iNM(x, y) = 0 Or intcnts = 0 Then
                                ' The line runs from the cell's top-left to its bottom-right
                                ' corner; with column width 32, APX = 40 and day 2, X goes from
                                ' 104 to 136.
                                SenX1 = (gintzahyoX * gintLetters + 2) * idd + APX
                                SenX2 = (idd + 1) * (gintzahyoX * gintLetters + 2) + APX
                                SenY1 = APY + gintzahyoY + iyy * (gintzahyoY * UkouFlgCount + 2)
                                SenY2 = APY + gintzahyoY + (iyy + 1) * (gintzahyoY * UkouFlgCount + 2)

                                g.DrawLine(PPen, SenX1, SenY1, SenX2, SenY2)                                ''''座標１から座標２へ』の直線を引く
                            End If
                        Next iyy
                    Next idd
                End If


                ' Draws the frame again after the contents and diagonals, so the grid lines sit on
                ' top of them.
                senDraw2(PPEV, APX, APY + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * UkouFlgCount + 2)

                ' Keeps the body size so it can be restored once the heading-size totals line is
                ' done.
                gBakFontSize = PFont.Size

                PFont = New Font(PFont.FontFamily, gHEADFontSize, PFont.Style)

                PrintXY.X = APX + gintzahyoX
                ' The totals line sits in the row after the last hour.
                PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * UkouFlgCount + 2) + gintzahyoY + APY + 1
                PrintXY = PrintXY + PrintBSSize

                If gintNNoPage = 0 Then
                    g.DrawString("合計", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If

                PrintXY.X = APX + gintzahyoX * 4
                PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * UkouFlgCount + 2) + gintzahyoY + APY + 1
                PrintXY = PrintXY + PrintBSSize

                If gintNNoPage = 0 Then
                    ' cc is the number of occupied slots counted above, printed as hours.
                    g.DrawString(cc & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    g.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If

                ' The comment prints when gintCMTFlg is 1: for every room in per-room mode,
                ' otherwise for the last room or, with gintPageSizeFlg = 1, every gintPrintNPP-th
                ' room; with 4 per page and 10 rooms that is rooms 4, 8 and 10.
                If (gintKobetu = 1 And gintCMTFlg = 1) OrElse (gintKobetu = 0 And gintCMTFlg = 1 AndAlso ((Hh = WKintPrnOptRoom(0).iNum) OrElse (gintPageSizeFlg = 1 AndAlso Hh Mod gintPrintNPP = 0))) Then
                    PrintXY.X = APX + gintzahyoX
                    PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * UkouFlgCount + 2) + gintzahyoY * 2 + APY + 1
                    PrintXY = PrintXY + PrintBSSize

                    If gintKobetu = 0 And gintCMTFlg = 1 Then
                        ' In combined mode the comment is aligned from kaishiSNG's width, and it
                        ' moves one row lower when a page holds more than one timetable.
                        PrintXY.X = kaishiSNG.Width + gintzahyoX
                        If gintPrintNPP > 1 Then
                            PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * UkouFlgCount + 2) + gintzahyoY * 3 + APY + 1
                        Else
                            PrintXY.Y = (gintPrnHmax + 1) * (gintzahyoY * UkouFlgCount + 2) + gintzahyoY * 2 + APY + 1
                        End If
                        PrintXY = PrintXY + PrintBSSize
                    End If
                    PBrush = Brushes.Black

                    g.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
                End If

                PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)           'フォントサイズの退避
                ' Starts the next room's count from zero.
                cc = 0
            Next
        End If

        ' Called once after all rooms, including when the loop ends early.
        sEndDOC(PPEV)
        PBrush = Brushes.Black
        ' Confirmation appears only when GBolPrinter is True.
        If GBolPrinter = True Then
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        ' Leaves before the error handler so normal runs never reach it.
        Exit Sub
printerror:
        ' Any runtime error in the method lands here, with a Retry/Cancel prompt.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case Windows.Forms.DialogResult.Retry
                ' Resume repeats the statement that failed.
                Resume
            Case Windows.Forms.DialogResult.Cancel
                ' Cancelling sets PPEV.Cancel, which stops the print job.
                PPEV.Cancel = True
        End Select

    End Sub

End Module
