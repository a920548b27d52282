' Prints a room-by-period timetable, one column per selected room, with blocks of days stacked
' down the page and each period cell holding up to four items in the row order the user chose. The
' routine measures how many days fit per page and how many room columns fit across, then walks day
' blocks outer and rooms inner. A new page is started through NewPage whenever the columns
' overflow or a new day block begins, and prnRomKekaRanTM draws the page heading each time. It
' shares PFont, PrintXY, PBrush, the page counters and the print-range flags with the rest of the
' prin module.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Partial Module prin

    '-----CMT印刷ラインのフォントサイズセット
    '-----KobetuフォントサイズセットprnK
    '---↓↓合体用
    '---↓↓印刷範囲用
    '---↑↑印刷範囲用
    '---↓↓印刷略語用
    '---↑↑印刷略語用
    '□印刷実施フラグ
    '
    '
    '

    Sub prnRomKekaRanT(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        ' intZiS is the first day of the current page block, jjj and intZi walk the days inside it
        ' and intH walks the periods; iii indexes the selected-room list.
        Dim intH, intZi, iii, jjj As Integer		'時限,全体文字数,繰返し数
        ' idR is the room being printed, idL the timetable entry in the current cell (a JUGYO or
        ' Sentaku index) and idT the position checked in a Sentaku jFlg string.
        Dim kk, idR, idL, idT As Integer     '
        Dim intZiS As Integer
        Dim intInit As Integer
        Dim intBI As Integer
        Dim girCell As Integer      '予備が複数日にわたる場合(を想定)の罫線の教室位置への移動用
        Dim kyushitsuCELL As Integer            '教室枠の展開数カウント
        Dim naname As Integer		'斜線の有無
        ' Starts at 0 so the first selected room prints the page heading without calling NewPage;
        ' every later room goes through the page-break test.
        Dim TOUT As Integer			'印刷出口方向0:縦　1:横
        Dim bURAUE As String		'予備の日付ラベル
        Dim igr As Integer
        Dim dstrC As String
        Dim g1 As Graphics = PPEV.Graphics
        Dim ykOPT As Integer
        Dim myLI As Integer
        Dim mi_rika As Integer
        ' Any runtime error, printer failures included, jumps to Errhand, which lets the user
        ' retry the failing statement or give up.
        On Error GoTo Errhand
        '退避（元に戻すため）
        Dim FontSize As Single = PFont.Size
        '
        gintPrintPage = 1
        '選択された行数から高さを出す
        Dim kkk As Integer = 0
        ' CShort(True) is -1 in VB, so subtracting it adds one for each of the four items whose
        ' row number is set; with flags 1, 2, 0, 3 kkk becomes 3. kkk is the number of text lines
        ' in each period cell.
        For igr = 1 To 4
            kkk -= CShort(gintRPflg(igr) > 0) '0<0=-1,0=0,256=-1
        Next
        ' Number of selected rooms; it feeds the page-size font fitting.
        myLI = WKintPrnOptRoom(0).iNum
        '===前日記入ＺＹ文字のフォントサイズＳＥＴ===
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' When page-size or width-size fitting is on, prnITIRANSizeT picks a font size for
            ' this room count and line count; otherwise the fixed room font size is used.
            prnITIRANSizeT(myLI, kkk, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If
        '==印刷フォント===
        If prnInit(PPEV) Then     '１頁の印字なを求めるためにフォントを設定する
            ' A nonzero prnInit result ends printing, so the font size saved above is put back
            ' before leaving.
            PFont = New Font(PFont.FontFamily, FontSize, PFont.Style)
            Exit Sub
        Else
            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
        End If
        '091225
        gintPageYobiSu = Int((PPEV.PageBounds.Height - (PPEV.PageSettings.Margins.Top * 2) - (gintzahyoY * kkk) - (gintzahyoY * 2)) / ((gintzahyoY * kkk) + 2) / gintHour)
        ' Kept between 1 and gintDay so the day loop always moves forward and never plans more
        ' days than exist.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1
        If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay
        ' Room columns per page is the width left after the side allowance and three character
        ' widths, divided by one column width (gintLetters characters plus 2), minus one column.
        ' Both branches use the same formula.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            '---横印刷
            gintPageClsSu = Int((PPEV.PageBounds.Width - (gintRPriterYokoyo / 0.127F) - (gintzahyoX * 3) - 1) / ((gintzahyoX * gintLetters) + 2)) - 1
        Else
            '---縦印刷
            gintPageClsSu = Int((PPEV.PageBounds.Width - (gintRPriterYokoyo / 0.127F) - (gintzahyoX * 3) - 1) / ((gintzahyoX * gintLetters) + 2)) - 1
        End If
        ' At least one room column is forced so a very narrow page still makes progress.
        If gintPageClsSu = 0 Then gintPageClsSu = 1

        ' Set to 1 after each day block, which makes the first room of the next block start a new
        ' page.
        girCell = 0     '教室の位置への移動を複数日予備を扱う際に行うが、初めはないので０にしておく
        '
        TOUT = 0            '０なら縦　１なら横　合体時にtrueになる

        '----1画面作成処理ループ
        For intZiS = 1 To gintDay Step gintPageYobiSu
            '----１教室内出力
            kyushitsuCELL = 0

            ' With no rooms selected nothing is drawn and control goes straight to the closing
            ' steps.
            If WKintPrnOptRoom(0).iNum > 0 Then
                '－選択あり－
                For iii = 1 To WKintPrnOptRoom(0).iNum
                    PBrush = Brushes.Black
                    idR = WKintPrnOptRoom(iii).iNum '教室マスタ番号
                    '-----
                    kyushitsuCELL = kyushitsuCELL + 1
                    ' Every room after the very first goes through the page-break test.
                    If TOUT = 1 Then    '合体処理
                        '----１画面＝１頁出力
                        '----１画面が終了したとき
                        If ((kyushitsuCELL > gintPageClsSu) Or girCell = 1) Then
                            ' NewPage ends the current page and reports through NewP whether
                            ' printing may go on; the range checks below decide what happens when
                            ' it may not.
                            NewP = NewPage(PPEV, g1)    '印刷機への情報出力

                            '以下、印刷範囲用の処理
                            If Not NewP AndAlso GBolPrinter AndAlso gintPrintRange = PrintRange.SomePages Then
                                ' Printing to a printer with a page range stops once the page
                                ' counter is past the last requested page.
                                If gintPrintPage > gintPrintToPage Then ' next page is out of range
                                    GoTo fin
                                End If
                            ElseIf Not NewP AndAlso Not GBolPrinter Then
                                ' For preview output, reaching the maximum page count still runs
                                ' the closing steps under fin; any other stop returns at once
                                ' without them.
                                If gintPrintPage = gintMAXPage Then ' next page is out of range
                                    GoTo fin
                                Else
                                    Exit Sub
                                End If
                            End If
                            '以上、印刷範囲用の処理


                            intInit = prnInit(PPEV)     '１頁の印字なを求めるためにフォントを設定する
                        ' prnInit re-measures the page for the new sheet; a nonzero result
                        ' abandons printing.
                        If intInit <> 0 Then Exit Sub
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                            '----印刷位置の初期化
                            PrintXY.X = 0
                            PrintXY.Y = 0
                            '----頁がかわったので、頁の教室展開数をカウントする
                            girCell = 0
                            ' The room that triggered the break becomes the first column of the
                            ' new page.
                            kyushitsuCELL = 1
                            '----印刷項目の内容をキットの内容に更新する為に、テーブルを更新する
                            Call subHutoRom(iii)

                            ' The heading of the new page starts at the current block's first day,
                            ' so the day labels match the cells below.
                            Call prnRomKekaRanTM(PPEV, intZiS)
                        End If
                    Else
                        '－選択あり－初回
                        TOUT = 1
                        '----印刷項目の内容をキットの内容に更新する為に、テーブルを更新する
                        Call subHutoRom(iii)
                        ' The first page heading always starts at day 1, which is where the first
                        ' block begins.
                        Call prnRomKekaRanTM(PPEV, 1)
                    End If
                    '----
                    '----印刷位置の計算
                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kyushitsuCELL + 1

                    '----教室名印字
                    prnRColorSet(g1, idR)
                    ' Base font size is saved so the name-shrinking below can be undone after each
                    ' label.
                    FontSize = PFont.Size
                    ' gintprnRYAKUM selects the full name or one of the two abbreviated names of
                    ' the room.
                    Select Case gintprnRYAKUM
                        Case 0
                            bURAUE = Trim(Room(idR).strName)
                        Case 1
                            bURAUE = Trim(Room(idR).strName1)
                        Case 2
                            bURAUE = Trim(Room(idR).strName2)
                    End Select
                    ' A name longer than the cell is drawn in a smaller font in proportion: 6
                    ' characters in a 4-character cell at size 12 use size 8.
                    If gintLetters < Len(bURAUE) Then
                        SetPFont(New Font(PFont.FontFamily, FontSize * gintLetters / Len(bURAUE), PFont.Style))
                    End If

                    ' With three or more lines per cell the heading takes one more line, so the
                    ' room name moves down a line.
                    If kkk > 2 Then
                        PrintXY.Y = (gintzahyoY * 3) + (PPen.Width * 2)
                    Else
                        PrintXY.Y = (gintzahyoY * 2) + (PPen.Width * 2)
                    End If
                    PrintXY += kaishiSNG + PrintBSSize

                    g1.DrawString(bURAUE, PFont, PBrush, PrintXY.X, PrintXY.Y)

                    SetPFont(New Font(PFont.FontFamily, FontSize, PFont.Style))
                    ' A second heading line with the room's strZoku3 is printed only when each
                    ' cell has at least two lines; it is shrunk the same way as the name.
                    If kkk > 1 Then
                        '----教室名の追加
                        PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kyushitsuCELL + 1
                        ' CShort(kkk > 2) is -1 when true, so this line sits at 4 character
                        ' heights with three or more lines per cell and at 3 otherwise.
                        PrintXY.Y = gintzahyoY * (3 - CShort(kkk > 2)) + 2 - ((PFont.Size - FontSize) * 1)

                        If gintLetters < Len(Trim(Room(idR).strZoku3)) Then
                            SetPFont(New Font(PFont.FontFamily, FontSize * gintLetters / Len(Trim(Room(idR).strZoku3)), PFont.Style))
                        End If
                        PrintXY += kaishiSNG + PrintBSSize
                        g1.DrawString(Trim(Room(idR).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    ' Font size goes back to the base size so the shrunk heading size never
                    ' reaches the cells.
                    SetPFont(New Font(PFont.FontFamily, FontSize, PFont.Style))
                    '
                    PBrush = Brushes.Black
                    '----１予備枠展開ループ
                    '罫線用
                    mi_rika = 0
                    ' Walks the days of the current block; mi_rika counts them from 1 and sets the
                    ' vertical offset of each day inside the page.
                    For jjj = intZiS To intZiS + gintPageYobiSu - 1
                        intZi = jjj
                        ' The last block can be short when gintDay is not a multiple of the days
                        ' per page.
                        If intZi > gintDay Then Exit For ' Rev.04.30
                        mi_rika += 1
                        For intH = 1 To gintHour
                            '
                            ykOPT = (intZi - 1) * 8 + intH
                            ' An intHOPT above 29 marks a selection slot, whose data comes from
                            ' Sentaku; other slots are read from JUGYO.
                            If InRoom2020(idR).DDHH(intZi)(intH).IntNKJH_AR(1).intHOPT > 29 Then naname = 1 Else naname = 0
                            idL = InRoom2020(idR).DDHH(intZi)(intH).IntNKJH_AR(1).intNum
                            idT = InRoom2020(idR).DDHH(intZi)(intH).IntNKJH_AR(1).intKnum
                            '-----20110903変更
                            dstrC = fstrKakuStar(InRoom2020(idR).DDHH(intZi)(intH).IntNKJH_AR(1).intHOPT)

                            '-----20190326変更
                            intBI = sItteModosiTZN(naname + 1, idL, 0, intZi, intH, False, 0)
                            FontBI(intBI)

                            ' Each of the four cell lines kk is checked against every item, so an
                            ' item prints on the line whose number it was given and items set to 0
                            ' never print.
                            For kk = 1 To 4
                                '講座
                                If gintRPflg(1) = kk Then
                                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kyushitsuCELL + 1
                                    PrintXY.Y = (mi_rika - 1) * ((gintzahyoY * kkk) + 2) * gintHour + ((gintzahyoY * kkk) + 2) * intH + gintzahyoY + (gintzahyoY * kk) + 1
                                    PrintXY += kaishiSNG + PrintBSSize

                                    Call subPrnStar(g1, dstrC)

                                    '3選択考慮の場合
                                    If naname = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, CInt(gintzahyoY + 2), idL, 2, idT, 4, idR)
                                    Else

                                        ' Selection slots print the name of the Sentaku entry
                                        ' itself; normal slots print the lesson linked to the
                                        ' JUGYO entry.
                                        If naname = 1 Then
                                            '講座
                                            prnSColorSet(g1, idL)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    g1.DrawString(fstrMoji(Sentaku(idL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    g1.DrawString(fstrMoji(Sentaku(idL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    g1.DrawString(fstrMoji(Sentaku(idL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        Else
                                            '講座
                                            prnLColorSet(g1, JUGYO(idL).CRLT(0).intL)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    g1.DrawString(fstrMoji(Lesson(JUGYO(idL).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    g1.DrawString(fstrMoji(Lesson(JUGYO(idL).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    g1.DrawString(fstrMoji(Lesson(JUGYO(idL).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                '担任
                                If gintRPflg(2) = kk Then
                                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kyushitsuCELL + 1
                                    PrintXY.Y = (mi_rika - 1) * ((gintzahyoY * kkk) + 2) * gintHour + ((gintzahyoY * kkk) + 2) * intH + gintzahyoY + (gintzahyoY * kk) + 1
                                    PrintXY += kaishiSNG + PrintBSSize

                                    Call subPrnStar(g1, dstrC)
                                    '3選択考慮の場合
                                    If naname = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, CInt(gintzahyoY + 2), idL, 1, idT, 4, idR)
                                    Else

                                        If naname = 1 Then
                                            '担任
                                            For igr = 1 To Sentaku(idL).intCRLTMAX
                                                If Sentaku(idL).CRLT(igr).intR = idR And Mid(Sentaku(idL).CRLT(igr).jFlg, idT, 1) = "○" Then
                                                    prnTColorSet(g1, Sentaku(idL).CRLT(igr).intT)
                                                    Select Case gintprnRYAKU
                                                        Case 0
                                                            g1.DrawString(fstrMoji(Teach(Sentaku(idL).CRLT(igr).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 1
                                                            g1.DrawString(fstrMoji(Teach(Sentaku(idL).CRLT(igr).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 2
                                                            g1.DrawString(fstrMoji(Teach(Sentaku(idL).CRLT(igr).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            '担任
                                            prnTColorSet(g1, JUGYO(idL).CRLT(0).intT)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    g1.DrawString(fstrMoji(Teach(JUGYO(idL).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    g1.DrawString(fstrMoji(Teach(JUGYO(idL).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    g1.DrawString(fstrMoji(Teach(JUGYO(idL).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                '学級
                                If gintRPflg(4) = kk Then
                                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kyushitsuCELL + 1
                                    PrintXY.Y = (mi_rika - 1) * ((gintzahyoY * kkk) + 2) * gintHour + ((gintzahyoY * kkk) + 2) * intH + gintzahyoY + (gintzahyoY * kk) + 1
                                    PrintXY += kaishiSNG + PrintBSSize
                                    Call subPrnStar(g1, dstrC)
                                    '3選択考慮-----
                                    If naname = 1 And gintSenflg = 1 Then
                                        ' Class names follow the same rules as the teacher line:
                                        ' subSenPRN under the three-choice option, first matching
                                        ' CRLT row for other selection slots, JUGYO's first row
                                        ' otherwise.
                                        Call subSenPRN(PPEV, CInt(gintzahyoY + 2), idL, 3, idT, 4, idR)
                                    Else
                                        If naname = 1 Then
                                            '学級
                                            For igr = 1 To Sentaku(idL).intCRLTMAX
                                                If Sentaku(idL).CRLT(igr).intR = idR And Mid(Sentaku(idL).CRLT(igr).jFlg, idT, 1) = "○" Then
                                                    prnCColorSet(g1, Sentaku(idL).CRLT(igr).intC)
                                                    Select Case gintprnRYAKU
                                                        Case 0
                                                            g1.DrawString(fstrMoji(Class_Renamed(Sentaku(idL).CRLT(igr).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 1
                                                            g1.DrawString(fstrMoji(Class_Renamed(Sentaku(idL).CRLT(igr).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 2
                                                            g1.DrawString(fstrMoji(Class_Renamed(Sentaku(idL).CRLT(igr).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            '学級
                                            prnCColorSet(g1, JUGYO(idL).CRLT(0).intC)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    g1.DrawString(fstrMoji(Class_Renamed(JUGYO(idL).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    g1.DrawString(fstrMoji(Class_Renamed(JUGYO(idL).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    g1.DrawString(fstrMoji(Class_Renamed(JUGYO(idL).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                ' Colour set by the item helpers is reset so the information line
                                ' starts from black.
                                PBrush = Brushes.Black
                                '情報
                                If gintRPflg(3) = kk Then
                                    '初期設定
                                    PrintXY.X = ((gintzahyoX * gintLetters) + 2) * kyushitsuCELL + 1
                                    PrintXY.Y = (mi_rika - 1) * ((gintzahyoY * kkk) + 2) * gintHour + ((gintzahyoY * kkk) + 2) * intH + gintzahyoY + (gintzahyoY * kk) + 1
                                    PrintXY += kaishiSNG + PrintBSSize
                                    Call subPrnStar(g1, dstrC)
                                    '選択時
                                    If naname = 1 Then
                                        For igr = 1 To Sentaku(idL).intCRLTMAX
                                            If Sentaku(idL).CRLT(igr).intR = idR And Mid(Sentaku(idL).CRLT(igr).jFlg, idT, 1) = "○" Then
                                                prnJColorSet(g1, Sentaku(idL).CRLT(igr).intC, Sentaku(idL).CRLT(igr).intR, Sentaku(idL).CRLT(igr).intL, Sentaku(idL).CRLT(igr).intT)
                                                g1.DrawString(fstrMoji(Sentaku(idL).JName(igr), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next
                                        '奶の時
                                    Else
                                        prnJColorSet(g1, JUGYO(idL).CRLT(0).intC, JUGYO(idL).CRLT(0).intR, JUGYO(idL).CRLT(0).intL, JUGYO(idL).CRLT(0).intT)
                                        g1.DrawString(fstrMoji(JUGYO(idL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                End If
                            Next
                            ' Resets the style FontBI applied, back to the bold and italic
                            ' settings chosen for room printing, keeping the current size.
                            SetPFont(New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle)))
                            If gintPrintNaname = 0 Then     '印刷する罫線情報の取得
                                ' When diagonal marking is on, a cell whose room setting for that
                                ' day and period is 0 or at least 90 gets a line from its top-left
                                ' corner to its bottom-right corner.
                                If Room(idR).iOPT.iNM(intZi, intH) = 0 Or Room(idR).iOPT.iNM(intZi, intH) >= 90 Then
                                    g1.DrawLine(PPen, ((gintzahyoX * gintLetters) + 2) * kyushitsuCELL + kaishiSNG.Width, (mi_rika - 1) * ((gintzahyoY * kkk) + 2) * gintHour + ((gintzahyoY * kkk) + 2) * intH + (gintzahyoY * 2) + kaishiSNG.Height, ((gintzahyoX * gintLetters) + 2) * (kyushitsuCELL + 1) + kaishiSNG.Width, (mi_rika - 1) * ((gintzahyoY * kkk) + 2) * gintHour + ((gintzahyoY * kkk) + 2) * (intH + 1) + (gintzahyoY * 2) + kaishiSNG.Height)
                                End If
                            End If
                        Next
                        '-----前日記入分
                    Next
                Next
            End If
            ' Marks the end of a day block so the next block starts on a fresh page.
            girCell = 1            '合体時の頁処理用
        Next intZiS

fin:

        ' The comment text goes on the first row below the last drawn cell, at the left edge,
        ' using the mi_rika and intH values the loops left behind.
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            g1.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            PrintXY.Y = (mi_rika - 1) * ((gintzahyoY * kkk) + 2) * gintHour + ((gintzahyoY * kkk) + 2) * intH + gintzahyoY + gintzahyoY + 1
            PrintXY.X = kaishiSNG.Width
            g1.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If

        ' sEndDOC closes off the print job; a finish message is shown only when output went to a
        ' printer.
        sEndDOC(PPEV)
        PBrush = Brushes.Black
        If GBolPrinter Then
            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If

        Exit Sub
        '
Errhand:
        ' Retry resumes the statement that failed; Cancel leaves without running the closing
        ' steps.
        Select Case System.Windows.Forms.MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case System.Windows.Forms.DialogResult.Cancel
                GoTo ErrEnd
            Case System.Windows.Forms.DialogResult.Retry
                Resume
        End Select
        Exit Sub
ErrEnd:

    End Sub

End Module
