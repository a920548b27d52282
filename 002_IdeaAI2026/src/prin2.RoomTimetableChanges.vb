' Draws the timetable of each selected room onto a print page: a title and page label, the room
' name, day and hour headings, then one cell per day and period. Each cell holds up to four
' stacked text lines, and the settings in prin.gintRPflg choose which line each kind of text goes
' on. After the cells come the optional diagonal strike lines, the room's total of used periods
' and an optional comment. Layout values such as gintzahyoX, gintzahyoY, gintLetters, gintPrnDmax
' and gintPrnHmax must be set by prnJIKANSize or SPrnDispSize before any drawing. A printer error
' lets the user retry the failing statement or cancel the whole routine.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module prin2
	
	''' <summary>
	''' Handles one PrintPage event. It loops over the rooms listed in prin.WKintPrnOptRoom(1..n),
	''' where element 0 holds the count n, and stops early when FprnDispPage returns 0. All
	''' positions are built in PrintXY from SX/SY plus PrintBSSize.
	''' </summary>
	Public Sub prnRomKekaDispC(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim i As Integer
        Dim STS As Integer, j As Integer
        Dim s As Integer, y As Integer, x As Integer
        Dim G As Drawing.Graphics
        Dim NNNN As Integer
        Dim z As Integer, Col, SumHour, ve As Integer
        Dim cc As Integer, dd As Integer
        Dim st As Integer, xx As Integer, JC As Integer
        Dim JT As Integer, DD2 As Integer, yy As Integer
        Dim EST As Integer, EE1 As Integer, EE2 As Integer, EEST As Integer
        Dim IndexSS As Integer
        Dim ma_Renamed, mb As Integer
        Dim TopY As Integer, MKY As Integer, STMG As Integer
        Dim mCMTFlg As Integer, GUa As Integer, GUb As Integer
        Dim KANo As Integer, KAname As String
        Dim TitleLine As Integer
        Dim GWABK As Integer
        Dim gpc As Double
        Dim ss As Integer
        Dim strCT As String
        Dim Agokei As Integer
        Dim l_tr As Integer
        Dim si As Integer
        Dim JX, JB As Integer
        Dim KC, HH, KH, LineC As Integer
        G = PPEV.Graphics
        Dim HowMinute As Integer
        Dim bunsi, bunbo As Double
        Dim lx As Integer
        Dim ly As Integer
        Dim P_Star As String
        Dim rx, ry As Integer
        Dim LeftX As Integer
        Dim SX, SY As Integer
        Dim temp As Double
        Dim CNV As Integer
        Dim a_Renamed As Single
        'ｴﾗｰ処理
        On Error GoTo PrtRomKeikaC_Err
        '行間ｂの計算
        a_Renamed = prin.PFont.Size
        '単一ページ
        prin.gintPrintPage = 1
        '空行の計算
        HowMinute = 0
        ' Counts how many of the four line slots are switched on. A True comparison is -1 in VB,
        ' so subtracting it adds 1. For example, flags (1,2,0,3) give HowMinute = 3, which becomes
        ' the number of text lines in every cell.
        For l_tr = 1 To 4
            HowMinute = HowMinute - (prin.gintRPflg(l_tr) > 0)
        Next

        '可変ページＳＩＺＥチェック
        If prin.gintPageSizeFlg = 1 Then
            'J-IKANP-SIZEを求める
            prin.prnJIKANSize(HowMinute, PPEV)
        Else
            ' Fixed page size keeps the user's room font size. Variable size lets prnJIKANSize
            ' compute gintIFontSize from the line count instead.
            prin.gintIFontSize = prin.gintRFontSize
        End If
        ' Sets the grid metrics for HowMinute lines per cell. Every coordinate below depends on
        ' these values, so this call must run before any drawing.
        SPrnDispSize(PPEV, HowMinute, 2)

        'Top Margin の計算
        SY = PPEV.PageSettings.Margins.Top
        'Left Margin の計算
        SX = PPEV.PageSettings.Margins.Left
        ' TitleLine stays 0 here, which makes the page header block below run for every room.
        ' FprnDispPage also receives it.
        TitleLine = 0
        ' MKY is passed only to FprnDispPage and is not read elsewhere in this routine.
        MKY = 0

        '枚数単位で印刷
        If prin.WKintPrnOptRoom(0).iNum > 0 Then
            ' Index 0 of WKintPrnOptRoom is the count, so the rooms themselves are at 1..n. s is
            ' the room number used to index Room, InRoom2020 and HnRoom2020.
            For i = 1 To prin.WKintPrnOptRoom(0).iNum
                s = prin.WKintPrnOptRoom(i).iNum
                'プリンタページの終了ならば、印刷終了
                If FprnDispPage(PPEV, HowMinute, i, TitleLine, SY, SX, MKY, SumHour, KANo) = 0 Then Exit For
                ' The Graphics object is fetched again after FprnDispPage, so drawing uses the
                ' event's current surface.
                G = PPEV.Graphics
                
                prin.PBrush = Brushes.Black
                If TitleLine = 0 Then
                    ' The title starts one sixth across the usable width. For example, width 827
                    ' and left margin 100 give 100*0.254 = 25.4, then (827 - 25.4)/6 + 25.4 ≈ 159.
                    prin.PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 6 + PPEV.PageSettings.Margins.Left * 0.254
                    prin.PrintXY.Y = SY
                    prin.PFont = New Font(prin.PFont.FontFamily, prin.gintIFontSize * prin.PMRatio, prin.PFont.Style)
                    ' Shrinks the font by 1% per pass until the estimated title width (size ×
                    ' characters × 1.1) fits between the margins. For example, size 20 with 30
                    ' characters and 600 free needs 10 passes: 20*0.99^10 ≈ 18.09, and 18.09*33 ≈
                    ' 597.
                    Do While prin.PFont.Size * Len(prin.gstrTitles) * 1.1 > PPEV.PageBounds.Width - 2 * PPEV.PageSettings.Margins.Left
                        prin.SetPFont(New Font(prin.PFont.FontFamily, prin.PFont.Size * 0.99F, prin.PFont.Style))
                    Loop
                    ' The fitted title size is kept so that the total and comment lines at the
                    ' bottom can reuse it.
                    prin.gHEADFontSize = prin.PFont.Size
                    If prin.gintKobetu = 0 Then
                        ' A title is drawn here only in combined mode (gintKobetu = 0). In
                        ' per-room mode it is drawn further down, one row above the grid.
                        If prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageN <> 0) Then G.DrawString(prin.gstrTitles, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    End If

                    ' The page label uses half the body font size and sits four fifths of the way
                    ' across the page.
                    prin.PFont = New Font(prin.PFont.FontFamily, prin.gintIFontSize * prin.PMRatio * 0.5F, prin.PFont.Style)
                    prin.PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4 + PPEV.PageSettings.Margins.Left * 0.254
                    prin.PrintXY.Y = 0
                    prin.PrintXY.X = prin.PrintXY.X + SX
                    prin.PrintXY.Y = prin.PrintXY.Y + SY
                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                    ' Both printer and preview draw the page label under the same
                    ' gintNNoPage/gintNNoPageP condition.
                    If prin.GBolPrinter Then
                        If prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageP <> 0) Then
                            G.DrawString(prin.gintPrintPage & "ページ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                        End If
                    Else
                        If prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageP <> 0) Then G.DrawString(prin.gintPrintPage & "ページ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    End If

                    ' Either way, SY moves down one row so the grid starts below the header.
                    If HowMinute > 1 Then
                        SY = SY + (prin.gintzahyoY)
                    Else
                        SY = SY + (prin.gintzahyoY)
                    End If
                    ' Restores the full body font after the half-size page label.
                    prin.PFont = New Font(prin.PFont.FontFamily, prin.gintIFontSize * prin.PMRatio, prin.PFont.Style)
                End If
                
                'タイトル行の背景
                prin.senDraw2(PPEV, SX, SY + prin.gintzahyoY, prin.gintPrnDmax, prin.gintPrnHmax, prin.gintzahyoX * prin.gintLetters + 2, prin.gintzahyoY * HowMinute + 2)
                ' In per-room mode the title goes one row above the current SY, which has already
                ' been advanced past the header.
                If prin.gintKobetu = 1 And (prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageN <> 0)) Then
                    prin.PrintXY.X = prin.gintzahyoX
                    prin.PrintXY.Y = -prin.gintzahyoY
                    prin.PrintXY.X = prin.PrintXY.X + SX
                    prin.PrintXY.Y = prin.PrintXY.Y + SY
                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                    G.DrawString(prin.gstrTitles, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If
                
                ' This is the heading row position, one column in from the left margin.
                prin.PrintXY.X = prin.gintzahyoX
                prin.PrintXY.Y = 0
                prin.PrintXY.X = prin.PrintXY.X + SX
                prin.PrintXY.Y = prin.PrintXY.Y + SY
                prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                ' Gives a top padding of a third of a row when a row is clearly taller than the
                ' font. For example, zahyoY 40 and font 20 give 30 > 22, so TopY = 13. Otherwise
                ' the padding is 0.
                If prin.gintzahyoY * 0.75 > prin.gintIFontSize * 1 + 2 Then
                    TopY = prin.gintzahyoY * 0.33
                Else
                    TopY = 0
                End If
                ' The caption needs more than 17 character widths across the grid. X then moves to
                ' half a column plus nine columns, so the next label follows the caption.
                If prin.gintLetters * prin.gintPrnDmax > 17 And prin.gintNNoPage = 0 Then
                    'タイトルの表記及び時限の表記
                    G.DrawString("<教室の時間割>", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    prin.PrintXY.X = prin.gintzahyoX * 0.5F
                    prin.PrintXY.Y = 0
                    prin.PrintXY.X = prin.PrintXY.X + SX
                    prin.PrintXY.Y = prin.PrintXY.Y + SY
                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                    prin.PrintXY.X = prin.PrintXY.X + (prin.gintzahyoX * 9)
                End If
                ' The room-name label is drawn only when more than 7 character widths are
                ' available. It reserves four columns before the room name.
                If prin.gintLetters * prin.gintPrnDmax > 7 Then
                    If prin.gintNNoPage = 0 Or (prin.gintNNoPage <> 0 And prin.gintNNoPageT <> 0) Then
                        G.DrawString("教室名  ", prin.PFont, Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)
                    Else
                    End If
                    prin.PrintXY.X = prin.PrintXY.X + (prin.gintzahyoX * 4)
                End If
                
                ' prnRColorSet chooses the brush for this room. The brush is reset to black right
                ' after the name is drawn.
                prin.prnRColorSet(G, s)
                ' Values 0, 1 and 2 select strName, strName1 or strName2. Any other value draws no
                ' room name.
                Select Case prin.gintprnRYAKUM
                Case 0
                    G.DrawString(Trim(Room(s).strName), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                Case 1
                    G.DrawString(Trim(Room(s).strName1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                Case 2
                    G.DrawString(Trim(Room(s).strName2), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End Select
                prin.PBrush = Brushes.Black
                '縦軸の印刷
                For dd = 1 To prin.gintPrnDmax
                    ' Column dd starts dd cell-widths from SX, leaving column 0 free for the hour
                    ' labels.
                    prin.PrintXY.X = SX + (dd * ((prin.gintzahyoX * prin.gintLetters) + 2)) + 1
                    If HowMinute > 1 Then
                        ' With several lines per cell the day headings drop two rows. With one
                        ' line they drop one row plus TopY.
                        prin.PrintXY.Y = (prin.gintzahyoY * 2) + 2 + SY
                    Else
                        prin.PrintXY.Y = prin.gintzahyoY + 2 + SY + TopY
                    End If
                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                    ' sYoubiDate draws the heading for day dd at the PrintXY set just above.
                    Call sYoubiDate(G, dd)
                Next dd
                
                '時間表記の作成
                For hh = 1 To prin.gintPrnHmax
                    ' Hour labels are indented 0.35 of a column width into the left column.
                    prin.PrintXY.X = SX + (prin.gintzahyoX * 0.35 * prin.gintLetters)
                    If HowMinute > 1 Then
                        ' Row hh starts hh cell-heights down. For example, zahyoY 20 and HowMinute
                        ' 3 give cell height 62, so hh = 2 lands at 124 + SY + 40 + 1.
                        prin.PrintXY.Y = ((prin.gintzahyoY * HowMinute) + 2) * hh + SY + (prin.gintzahyoY * 2) + 1
                    Else
                        prin.PrintXY.Y = ((prin.gintzahyoY * HowMinute) + 2) * hh + SY + (prin.gintzahyoY) + 1 + TopY
                    End If
                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                    G.DrawString(Trim(gstrHour(hh)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                Next hh
                        
                Dim blTJi As Boolean
                For dd = 1 To prin.gintPrnDmax
                    For hh = 1 To prin.gintPrnHmax
                        EE2 = ((dd - 1) * 8) + hh
                        ' Every period whose IntNumZero is at least 1 counts toward the room's
                        ' total. This check runs even for cells that are not drawn.
                        If InRoom2020(s).DDHH(dd)(hh).IntNumZero >= 1 Then
                            SumHour = SumHour + 1
                        End If
                        ' An intHOPT above 29 marks the cell's first entry as a Sentaku entry
                        ' (NNNN = 1). Otherwise EE1 indexes JUGYO.
                        If InRoom2020(s).DDHH(dd)(hh).IntNKJH_AR(1).intHOPT > 29 Then NNNN = 1 Else NNNN = 0
                        EE1 = InRoom2020(s).DDHH(dd)(hh).IntNKJH_AR(1).intNum
                        ' IndexSS is the character position in each CRLT jFlg string that is
                        ' tested for "○" below.
                        IndexSS = InRoom2020(s).DDHH(dd)(hh).IntNKJH_AR(1).intKnum
                        ' Cells are drawn only when fintCMPInHnDDHH returns nonzero for this room,
                        ' day and period.
                        si = fintCMPInHnDDHH(InRoom2020(s), HnRoom2020(s), dd, hh)
                        If si <> 0 Then
                            P_Star = prin.fstrKakuStar(InRoom2020(s).DDHH(dd)(hh).IntNKJH_AR(1).intHOPT)
                            ' The value from sItteModosiTZN is passed to FontBI before any text of
                            ' this cell is drawn.
                            JX = ItteModosi.sItteModosiTZN((NNNN + 1), EE1, 0, dd, hh, False, 0)
                            Call FontBI(CShort(JX))
                            '教室の×
                            If InRoom2020(s).DDHH(dd)(hh).IntNumZero <= 0 Then
                                prin.PrintXY.X = (dd * ((prin.gintzahyoX * prin.gintLetters) + 2)) + SX + 1
                                prin.PrintXY.Y = (hh * ((prin.gintzahyoY * HowMinute) + 2)) + prin.gintzahyoY + SY + 1
                                prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                                G.DrawString("×", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                            End If
                            ' Each j is one text line of the cell. A slot prints only on the line
                            ' equal to its gintRPflg value. For example, flags (1,3,0,0) give
                            ' HowMinute = 2, so the slot set to 3 is never drawn.
                            For j = 1 To HowMinute
                                ' Slot 1 holds the subject: the Sentaku name, or the Lesson name
                                ' of JUGYO's first CRLT entry.
                                If prin.gintRPflg(1) = j Then
                                    prin.PrintXY.X = (dd * ((prin.gintzahyoX * prin.gintLetters) + 2)) + SX + 0.5F
                                    ' Line j is placed j rows below the cell top. For example, hh
                                    ' = 1, HowMinute 2, zahyoY 20, j = 2 and TopY 0 give 42 + 40 +
                                    ' SY + 1.
                                    prin.PrintXY.Y = (hh * ((prin.gintzahyoY * HowMinute) + 2)) + (prin.gintzahyoY * j) + SY + 1 + TopY
                                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                                    ' subPrnStar draws the marker that fstrKakuStar returned for
                                    ' this entry's intHOPT, before the slot text.
                                    prin.subPrnStar(G, P_Star)
                                    If NNNN = 1 And prin.gintSenflg = 1 Then
                                        ' With gintSenflg = 1, Sentaku cells are drawn by
                                        ' subSenPRN. Its fourth argument is 2 for the subject, 1
                                        ' for teachers and 3 for classes.
                                        prin.subSenPRN(PPEV, prin.gintzahyoY + 2, EE1, 2, IndexSS, 4, s)
                                    ElseIf NNNN = 1 Then
                                        prin.prnSColorSet(G, EE1)
                                        Select Case prin.gintprnRYAKU
                                        Case 0
                                            ' fstrMoji receives gintLetters, the width of a cell
                                            ' in characters.
                                            G.DrawString(prin.fstrMoji(Sentaku(EE1).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 1
                                            G.DrawString(prin.fstrMoji(Sentaku(EE1).strName1, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 2
                                            G.DrawString(prin.fstrMoji(Sentaku(EE1).strName2, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        End Select
                                    Else
                                        prin.prnLColorSet(G, JUGYO(EE1).CRLT(0).intL)
                                        Select Case prin.gintprnRYAKU
                                        Case 0
                                            G.DrawString(prin.fstrMoji(Lesson(JUGYO(EE1).CRLT(0).intL).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 1
                                            G.DrawString(prin.fstrMoji(Lesson(JUGYO(EE1).CRLT(0).intL).strName1, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 2
                                            G.DrawString(prin.fstrMoji(Lesson(JUGYO(EE1).CRLT(0).intL).strName2, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                ' Slot 2 holds the teacher.
                                If prin.gintRPflg(2) = j Then

                                    prin.PrintXY.X = (dd * ((prin.gintzahyoX * prin.gintLetters) + 2)) + SX + 0.5F
                                    prin.PrintXY.Y = (hh * ((prin.gintzahyoY * HowMinute) + 2)) + (prin.gintzahyoY * j) + SY + 1 + TopY
                                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                                    prin.subPrnStar(G, P_Star)

                                    If NNNN = 1 And prin.gintSenflg = 1 Then
                                        prin.subSenPRN(PPEV, prin.gintzahyoY + 2, EE1, 1, IndexSS, 4, s)
                                    ElseIf NNNN = 1 Then
                                        ' For a Sentaku entry, the first CRLT item with room s and
                                        ' "○" at IndexSS supplies the teacher. If none matches,
                                        ' the line stays blank.
                                        For KC = 1 To Sentaku(EE1).intCRLTMAX
                                            If Sentaku(EE1).CRLT(KC).intR = s And Mid(Sentaku(EE1).CRLT(KC).jFlg, IndexSS, 1) = "○" Then
                                                prin.prnTColorSet(G, Sentaku(EE1).CRLT(KC).intT)
                                                Select Case prin.gintprnRYAKU
                                                Case 0
                                                    G.DrawString(prin.fstrMoji(Teach(Sentaku(EE1).CRLT(KC).intT).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                Case 1
                                                    G.DrawString(prin.fstrMoji(Teach(Sentaku(EE1).CRLT(KC).intT).strName1, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                Case 2
                                                    G.DrawString(prin.fstrMoji(Teach(Sentaku(EE1).CRLT(KC).intT).strName2, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next KC
                                    Else
                                        prin.prnTColorSet(G, JUGYO(EE1).CRLT(0).intT)
                                        Select Case prin.gintprnRYAKU
                                        Case 0
                                            G.DrawString(prin.fstrMoji(Teach(JUGYO(EE1).CRLT(0).intT).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 1
                                            G.DrawString(prin.fstrMoji(Teach(JUGYO(EE1).CRLT(0).intT).strName1, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 2
                                            G.DrawString(prin.fstrMoji(Teach(JUGYO(EE1).CRLT(0).intT).strName2, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                ' Slot 4 holds the class. It is chosen by the same first-match
                                ' rule on room s and the "○" flag.
                                If prin.gintRPflg(4) = j Then
                                    prin.PrintXY.X = (dd * ((prin.gintzahyoX * prin.gintLetters) + 2)) + SX + 0.5F
                                    prin.PrintXY.Y = (hh * ((prin.gintzahyoY * HowMinute) + 2)) + (prin.gintzahyoY * j) + SY + 1 + TopY
                                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                                    prin.subPrnStar(G, P_Star)
                                    If NNNN = 1 And prin.gintSenflg = 1 Then
                                        prin.subSenPRN(PPEV, prin.gintzahyoY + 2, EE1, 3, IndexSS, 4, s)
                                    ElseIf NNNN = 1 Then
                                        For CC = 1 To Sentaku(EE1).intCRLTMAX
                                            If Sentaku(EE1).CRLT(CC).intR = s And Mid(Sentaku(EE1).CRLT(CC).jFlg, IndexSS, 1) = "○" Then
                                                prin.prnCColorSet(G, Sentaku(EE1).CRLT(CC).intC)
                                                Select Case prin.gintprnRYAKU
                                                Case 0
                                                    G.DrawString(prin.fstrMoji(Class_Renamed(Sentaku(EE1).CRLT(CC).intC).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                Case 1
                                                    G.DrawString(prin.fstrMoji(Class_Renamed(Sentaku(EE1).CRLT(CC).intC).strName1, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                Case 2
                                                    G.DrawString(prin.fstrMoji(Class_Renamed(Sentaku(EE1).CRLT(CC).intC).strName2, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next CC
                                    Else
                                        prin.prnCColorSet(G, JUGYO(EE1).CRLT(0).intC)

                                        Select Case prin.gintprnRYAKU
                                        Case 0
                                            G.DrawString(prin.fstrMoji(Class_Renamed(JUGYO(EE1).CRLT(0).intC).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 1
                                            G.DrawString(prin.fstrMoji(Class_Renamed(JUGYO(EE1).CRLT(0).intC).strName1, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 2
                                            G.DrawString(prin.fstrMoji(Class_Renamed(JUGYO(EE1).CRLT(0).intC).strName2, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                ' Slot 3 holds the lesson name. Sentaku entries take the JName of
                                ' the first matching CRLT item and never go through subSenPRN.
                                ' Other entries use JUGYO's strName.
                                If prin.gintRPflg(3) = j Then
                                    prin.PrintXY.X = (dd * ((prin.gintzahyoX * prin.gintLetters) + 2)) + SX + 0.5F
                                    prin.PrintXY.Y = (hh * ((prin.gintzahyoY * HowMinute) + 2)) + (prin.gintzahyoY * j) + SY + 1 + TopY
                                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                                    prin.subPrnStar(G, P_Star)
                                    If NNNN = 1 Then
                                        For JC = 1 To Sentaku(EE1).intCRLTMAX
                                            If Sentaku(EE1).CRLT(JC).intR = s And Mid(Sentaku(EE1).CRLT(JC).jFlg, IndexSS, 1) = "○" Then
                                                G.DrawString(prin.fstrMoji(Sentaku(EE1).JName(JC), prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                                Exit For
                                            End If
                                        Next JC
                                    Else
                                        G.DrawString(prin.fstrMoji(JUGYO(EE1).strName, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    End If
                                End If
                            Next j
                        End If
                    Next hh
                Next dd

                ' Strike lines are drawn only when gintPrintNaname is 0.
                If prin.gintPrintNaname = 0 Then
                    For dd = 1 To prin.gintPrnDmax
                        For hh = 1 To prin.gintPrnHmax
                            ' st is at least 1 for any dd and hh of 1 or more.
                            st = ((dd - 1) * 8) + hh
                            xx = dd
                            yy = hh
                            ' A cell gets a diagonal when the room's iNM value for that day and
                            ' period is 0 or above 89.
                            If Room(s).iOPT.iNM(xx, yy) > 89 Or Room(s).iOPT.iNM(xx, yy) = 0 Or st = 0 Then
                                ' The line runs from the cell's top-left corner (rx, ry) to its
                                ' bottom-right corner (LeftX, LineC). LeftX is the next column's
                                ' left edge, and LineC is the next row's top edge.
                                rx = CInt((prin.gintzahyoX * prin.gintLetters + 2) * dd + SX)
                                LeftX = CInt((dd + 1) * ((prin.gintzahyoX * prin.gintLetters) + 2) + SX)
                                ry = CInt(SY + prin.gintzahyoY + (yy * ((prin.gintzahyoY * HowMinute) + 2)))
                                LineC = CInt(SY + prin.gintzahyoY + ((yy + 1) * ((prin.gintzahyoY * HowMinute) + 2)))
                                G.DrawLine(prin.PPen, rx, ry, LeftX, LineC)
                            End If
                        Next hh
                    Next dd
                End If

                ' Repeats the grid call from before the cell loop, so it lands on top of the cell
                ' text and strike lines.
                prin.senDraw2(PPEV, SX, SY + prin.gintzahyoY, prin.gintPrnDmax, prin.gintPrnHmax, prin.gintzahyoX * prin.gintLetters + 2, prin.gintzahyoY * HowMinute + 2)
                ' Saves the body font size and switches to the fitted title size for the footer.
                ' The body size is restored once this room is finished.
                prin.gBakFontSize = prin.PFont.Size
                prin.PFont = New Font(prin.PFont.FontFamily, prin.gHEADFontSize, prin.PFont.Style)
                prin.PrintXY.X = SX + prin.gintzahyoX
                ' The footer goes one row below the last period: (Hmax + 1) cell-heights plus one
                ' row. For example, Hmax 6, HowMinute 2 and zahyoY 20 give 7*42 + 21 + SY = 315 +
                ' SY.
                prin.PrintXY.Y = (prin.gintPrnHmax + 1) * ((prin.gintzahyoY * HowMinute) + 2) + (prin.gintzahyoY) + 1 + SY
                prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                If prin.gintNNoPage = 0 Then G.DrawString("合計", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                prin.PrintXY.X = SX + (prin.gintzahyoX * 4)
                prin.PrintXY.Y = (prin.gintPrnHmax + 1) * ((prin.gintzahyoY * HowMinute) + 2) + (prin.gintzahyoY) + 1 + SY
                prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                ' The hour total is printed only when gintNNoPage is 0.
                If prin.gintNNoPage = 0 Then
                    G.DrawString(SumHour & " 時間", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                Else
                    G.DrawString(" ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If
                ' In per-room mode with comments on, every room gets the comment. In combined mode
                ' it appears only for the last room, or in variable page-size mode when i is a
                ' multiple of gintPrintNPP.
                If (prin.gintKobetu = 1 And prin.gintCMTFlg = 1) OrElse (prin.gintKobetu = 0 And prin.gintCMTFlg = 1 AndAlso (i = prin.WKintPrnOptRoom(0).iNum _
                OrElse (prin.gintPageSizeFlg = 1 AndAlso i Mod prin.gintPrintNPP = 0))) Then
                    prin.PrintXY.X = SX + prin.gintzahyoX
                    prin.PrintXY.Y = (prin.gintPrnHmax + 1) * ((prin.gintzahyoY * HowMinute) + 2) + (prin.gintzahyoY * 2) + 1 + SY
                    prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                    If prin.gintKobetu = 0 And prin.gintCMTFlg = 1 Then
                        ' In combined mode the comment starts after kaishiSNG's width. It drops
                        ' one extra row when several timetables share a page.
                        prin.PrintXY.X = prin.kaishiSNG.Width + prin.gintzahyoX
                        If prin.gintPrintNPP > 1 Then
                            prin.PrintXY.Y = (prin.gintPrnHmax + 1) * ((prin.gintzahyoY * HowMinute) + 2) + (prin.gintzahyoY * 3) + 1 + SY
                        Else
                            prin.PrintXY.Y = (prin.gintPrnHmax + 1) * ((prin.gintzahyoY * HowMinute) + 2) + (prin.gintzahyoY * 2) + 1 + SY
                        End If
                        prin.PrintXY = prin.PrintXY + prin.PrintBSSize
                    End If
                    prin.PBrush = Brushes.Black
                    G.DrawString(prin.gstrCMT, prin.PFont, Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)
                End If
                ' Restores the body font size saved before the footer.
                prin.PFont = New Font(prin.PFont.FontFamily, prin.gBakFontSize, prin.PFont.Style)
                ' The total is cleared so the next room counts from zero.
                SumHour = 0
            Next i

        End If
        ' sEndDOC runs once after every room has been drawn or the loop has stopped early.
        prin.sEndDOC(PPEV)
        If prin.GBolPrinter Then
            ' The completion message appears only when output went to the printer.
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        Exit Sub
PrtRomKeikaC_Err:
        ' Retry re-executes the statement that failed. Cancel jumps to D_END, which does nothing,
        ' and the routine then ends.
        Select Case MessageBox.Show(mdi2020.Instance, prin.printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
        Case System.Windows.Forms.DialogResult.Cancel
            GoTo D_END
        Case System.Windows.Forms.DialogResult.Retry
            Resume
        End Select
        ' Any other dialog result simply ends the routine.
        Exit Sub
D_END:
        If prin.GBolPrinter Then
        End If
    End Sub
End Module
