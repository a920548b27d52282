' Draws a timetable grid onto print pages, with one row per WKPrnTable entry (an index into Teach)
' and days running across the page in blocks of gintPageYobiSu. Each day is split into gintHour
' period cells, and each cell holds up to four stacked text lines placed by gintTPflg.
' prnTeaKekaRanA first picks the font size and works out how many days and rows fit on a page. It
' then walks day blocks outermost and rows inside, calling NewPage, prnInit and the header routine
' prnTeaKekaRanM whenever the rows overflow a page or a new day block starts. All layout state is
' shared through globals such as prin.PrintXY and prin.PFont, so every drawing step sets its
' coordinates just before drawing.
Option Strict Off
Option Explicit On

Imports IdeaAI2026
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Module prin2
    ''' <summary>
    ''' Set to 1 the first time the does-not-fit warning is considered, and not cleared here, so the
    ''' warning is shown at most once while the module lives.
    ''' </summary>
    Private xz As Integer

    ''' <summary>
    ''' Prints the whole grid in one call, moving to later pages through NewPage, and finishes
    ''' through sEndDOC unless a preview page ends the call early.
    ''' </summary>
    Public Sub prnTeaKekaRanA(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        Dim bytSelTime, bytSelAct, intSelRet, i, j, intZahyoM, lngLpos As Integer
        Dim intDay, intHour, HizukeX, strKana, m, s, intPage, intFont1 As Integer
        Dim strWK As String
        Dim CRL_Renamed As tblCRLTStar

        Dim myGraphics As Graphics = PPEV.Graphics

        Dim sFontSize As Single ' フォントサイズ

        ' Kept so the caller's font can be restored if prnInit fails at the start.
        sFontSize = prin.PFont.Size ' フォントサイズを保持

        Call sPTEAJCount(prin.WKintPrnOptTeach)

        gintPrintPage = 1
        intFont1 = 0

        ' Each comparison is True (-1) or False (0), so subtracting it counts the enabled line
        ' kinds; for gintTPflg(1..4) = 1,2,0,3 the count is 3 text lines per row.
        For i = 1 To 4
            intFont1 = intFont1 - (gintTPflg(i) > 0)
        Next i

        ' Element 0 of WKPrnTable holds the row count, and rows are read from index 1.
        intPage = WKPrnTable(0).iNum

        ' 強制改ページ対応
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            '行ごとに出力処理
            Call prnTITIRANSize(intPage, intFont1, PPEV)
        Else
            ' Without the fit options the configured font size is used as it is.
            gintIFontSize = gintRFontSize
        End If

        ' A nonzero result aborts printing, so the saved font is put back first.
        If prnInit(PPEV) <> 0 Then
            prin.PFont = New Font(prin.PFont.FontFamily, sFontSize, prin.PFont.Style) 'フォント更新
            Exit Sub
        End If

        ' Fonts are built from gintIFontSize scaled by PMRatio, and this is rebuilt after every
        ' prnInit.
        prin.PFont = New Font(prin.PFont.FontFamily, gintIFontSize * PMRatio, prin.PFont.Style) 'フォント更新

        Call CountTjikan()

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Gives the days per page: the page width minus both margins (dividing by 0.254 turns
            ' millimetres into the hundredths of an inch that PageBounds uses) and the two label
            ' columns, divided by the cell width and by gintPrnHmax. In fit mode Int is skipped,
            ' so assigning to the Integer rounds the result instead of flooring it.
            gintPageYobiSu = (PPEV.PageBounds.Width - gintRPriterYokoyo * 2 / 0.254 - gintzahyoX * gintLetters * 2) / (gintzahyoX * gintLetters + 2) / gintPrnHmax
        Else
            ' Example: width 827, margin 10, gintzahyoX 10, gintLetters 4 and gintPrnHmax 8 give
            ' (827-78.74-80)/42/8 = 1.99, which floors to 1 day per page.
            gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo * 2 / 0.254 - gintzahyoX * gintLetters * 2) / (gintzahyoX * gintLetters + 2) / gintPrnHmax)
        End If

        ' A page always gets at least one day even when one day is wider than the page.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Rows per page are the usable height after three header lines, divided by the row
            ' height (gintzahyoY*intFont1+2), less one; CInt rounds here where the other branch
            ' floors.
            gintPageTeaSu = CInt((PPEV.PageBounds.Height - gintRPriterTateyo * 2 / 0.254 - gintzahyoY * 3 - 1) / (gintzahyoY * intFont1 + 2)) - 1
        Else
            ' Example: height 1169, margin 10, gintzahyoY 20 and intFont1 3 give
            ' (1169-78.74-61)/62 - 1 = 15.6, which floors to 15 rows.
            gintPageTeaSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo * 2 / 0.254 - gintzahyoY * 3 - 1) / (gintzahyoY * intFont1 + 2) - 1)
        End If

        If gintPageTeaSu = 0 Then gintPageTeaSu = 1

        ' Warns only in fit mode when the rows still overflow one page, and only for the height
        ' option, since width fitting alone stays silent.
        If xz = 0 And intPage > gintPageTeaSu And (gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1) Then
            xz = 1
            If gintWidthSizeFlg = 0 Then
                MessageBox.Show(mdi2020.Instance, "文字サイズが小さくなりすぎるために、" & _
                "１ページに収めることができません。", "文字サイズが小さすぎます", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If


        Dim c, flg As Integer
        c = 0
        flg = 0

        ' Clamped so a block never spans more days than exist.
        If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay     '20040414 ﾌﾟﾘﾝﾀﾄﾞﾗｲﾊﾞのエラーのため追加

        Dim strSG As String = ""
        ' Each pass prints one block of days for every row, so a wide schedule repeats all rows
        ' once per block.
        For HizukeX = 1 To gintDay Step gintPageYobiSu
            i = 0
            If WKPrnTable(0).iNum > 0 Then
                For s = 1 To WKPrnTable(0).iNum
                    ' m selects the Teach and Tjikan entry for this row, while s indexes
                    ' WKPrnTable and is passed to the cell lookups.
                    m = WKPrnTable(s).iNum

                    i = i + 1
                    '改ページ
                    If flg = 1 Then
                        ' A new page starts when the row position passes the page capacity or when
                        ' c shows that a new day block has begun.
                        If (gintPageTeaSu < i) Or c = 1 Then

                            NewP = NewPage(PPEV, myGraphics)
                            If NewP = False Then
                                ' For a printer job with a page range, printing stops once
                                ' gintPrintPage passes gintPrintToPage.
                                If GBolPrinter = True And gintPrintRange = PrintRange.SomePages Then
                                    '会話印刷の対応
                                    If gintPrintPage > gintPrintToPage Then
                                        GoTo PrnLoopEnd
                                    End If
                                ElseIf NewP = False And GBolPrinter = False Then
                                    ' In preview, reaching gintMAXPage jumps to the closing steps;
                                    ' any other page ends this call without sEndDOC.
                                    If gintPrintPage = gintMAXPage Then
                                        GoTo PrnLoopEnd
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If

                            If prnInit(PPEV) <> 0 Then
                                Exit Sub
                            End If

                            prin.PFont = New Font(prin.PFont.FontFamily, gintIFontSize * PMRatio, prin.PFont.Style) 'フォント更新

                            ' The position and the block flag are reset, and i restarts at 1, so
                            ' the current row becomes the first row of the new page.
                            prin.PrintXY.X = 0@
                            prin.PrintXY.Y = 0
                            c = 0

                            i = 1
                            Call SubHutoAll(s)
                            Call prnTeaKekaRanM(PPEV, HizukeX, WKPrnTable(0).iNum)
                        End If
                    Else
                        ' The first row of the whole job draws the header without calling NewPage,
                        ' always for day 1.
                        flg = 1
                        Call SubHutoAll(s)
                        Call prnTeaKekaRanM(PPEV, 1, WKPrnTable(0).iNum)
                    End If


                    ' The row label is drawn on the first row of a page and on rows whose iCNT is
                    ' 1.
                    If (i = 1) Or (WKPrnTable(s).iCNT = 1) Then

                        prin.PrintXY.X = 1@
                        '対象者名印刷
                        Call prnTColorSet(myGraphics, m)

                        sFontSize = prin.PFont.Size ' フォントサイズを保持
                        ' gintprnRYAKUM chooses between full and short name fields; any other
                        ' value leaves the previous row's text in strSG.
                        Select Case gintprnRYAKUM
                            Case 0
                                strSG = Trim$(Teach(m).strName)
                            Case 1
                                strSG = Trim$(Teach(m).strName1)
                            Case 2
                                strSG = Trim$(Teach(m).strName2)
                        End Select

                        ' Long names are shrunk in proportion to gintLetters; for example, a
                        ' 5-character name with gintLetters 4 at 10pt is drawn at 8pt.
                        If gintLetters < Len(strSG) Then
                            prin.PFont = New Font(prin.PFont.FontFamily, sFontSize * gintLetters / Len(strSG), prin.PFont.Style) 'フォント更新
                        End If

                        ' Subtracting the size change moves a shrunk label down by the amount its
                        ' font shrank.
                        prin.PrintXY.Y = i * (gintzahyoY * intFont1 + 2@) + gintzahyoY * 2 + 1@ - (prin.PFont.Size - sFontSize) * 1

                        '補正値対応
                        prin.PrintXY = prin.PrintXY + (prin.kaishiSNG + prin.PrintBSSize)
                        myGraphics.DrawString(strSG, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)

                        prin.PFont = New Font(prin.PFont.FontFamily, sFontSize, prin.PFont.Style) 'フォント更新


                        ' A second label line from strZoku3 is drawn only when rows have more than
                        ' one text line.
                        If intFont1 > 1 Then

                            prin.PrintXY.X = 1@
                            prin.PrintXY.Y = i * (gintzahyoY * intFont1 + 2@) + gintzahyoY * 3 + 1@ - (prin.PFont.Size - sFontSize) * 1

                            '補正値対応
                            prin.PrintXY = prin.PrintXY + (prin.kaishiSNG + prin.PrintBSSize)
                            If gintLetters < Len(Trim$(Teach(m).strZoku3)) Then
                                prin.PFont = New Font(prin.PFont.FontFamily, sFontSize * gintLetters / Len(Trim$(Teach(m).strZoku3)), prin.PFont.Style) 'フォント更新
                            End If

                            myGraphics.DrawString(Trim$(Teach(m).strZoku3), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)

                        End If

                        prin.PFont = New Font(prin.PFont.FontFamily, sFontSize, prin.PFont.Style) 'フォント更新


                        If intFont1 > 1 Then

                            ' The total sits just right of the last period column: label width
                            ' plus gintPageYobiSu*gintHour cells, plus half a cell to centre it.
                            prin.PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                            prin.PrintXY.Y = i * (gintzahyoY * intFont1 + 2) + (gintzahyoY) * 2 + 1

                            '補正値対応
                            prin.PrintXY = prin.PrintXY + (prin.kaishiSNG + prin.PrintBSSize)
                            myGraphics.DrawString(prin.fstrMoji(Tjikan(m, 1), gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)

                            ' The second total is drawn only when it is positive, and it is
                            ' prefixed with "+".
                            If Tjikan(m, 2) > 0 Then
                                prin.PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                                prin.PrintXY.Y = i * (gintzahyoY * intFont1 + 2) + (gintzahyoY * 3) + 1

                                '補正値対応
                                prin.PrintXY = prin.PrintXY + (prin.kaishiSNG + prin.PrintBSSize)
                                myGraphics.DrawString("+" & prin.fstrMoji(Tjikan(m, 2), gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                            End If

                        Else
                            ' Single-line rows show only Tjikan(m, 0).
                            prin.PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                            prin.PrintXY.Y = i * (gintzahyoY * intFont1 + 2) + (gintzahyoY) * 2 + 1

                            '補正値対応
                            prin.PrintXY = prin.PrintXY + (prin.kaishiSNG + prin.PrintBSSize)
                            myGraphics.DrawString(prin.fstrMoji(Tjikan(m, 0), gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                        End If

                    End If


                    ' intZahyoM numbers the day columns within this page starting at 1, while
                    ' intDay keeps the absolute day.
                    intZahyoM = 0
                    For intDay = HizukeX To HizukeX + gintPageYobiSu - 1      '外が日付ループ
                        strKana = intDay
                        ' The last block can be short, for example day 7 of 7 with 3 days per
                        ' page.
                        If strKana > gintDay Then Exit For
                        intZahyoM = intZahyoM + 1


                        For intHour = 1 To gintHour    '内が時限ループ
                            '共催チェック
                            lngLpos = (strKana - 1) * 8 + intHour
                            ' Fills CRL_Renamed with the cell contents for this day, period and
                            ' row, and these feed every text line below.
                            Call sPTEAJCRLT(strKana, intHour, WKPrnTable(s), CRL_Renamed)
                            strWK = CRL_Renamed.KakuFLG
                            ' The result only chooses the cell's font style through FontBI.
                            intSelRet = sItteModosiTZN((bytSelTime + 1), bytSelAct, 0, strKana, intHour, False, 0)
                            FontBI(intSelRet)


                            ' gintTPflg(k) holds the line number on which kind k is printed, so
                            ' each line j draws whichever kinds are assigned to it.
                            For j = 1 To intFont1
                                If gintTPflg(1) = j Then

                                    ' Example: cell width 42, gintPrnHmax 8, second day on the
                                    ' page and period 3 give 1*42*8 + 42*3 + 1 = 463, because
                                    ' column 0 is the label column.
                                    prin.PrintXY.X = (intZahyoM - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intHour + 1
                                    prin.PrintXY.Y = i * (gintzahyoY * intFont1 + 2) + gintzahyoY + gintzahyoY * j + 1

                                    '補正値対応
                                    prin.PrintXY = prin.PrintXY + (prin.kaishiSNG + prin.PrintBSSize)
                                    ' The star mark is drawn before the colour is set, and the
                                    ' text is drawn at the same point.
                                    Call subPrnStar(myGraphics, strWK)

                                    Call prnLColorSet(myGraphics, CRL_Renamed.intL)

                                    Select Case gintprnRYAKU '20120904
                                        Case 0
                                            myGraphics.DrawString(prin.fstrMoji(Lesson(CRL_Renamed.intL).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 1
                                            myGraphics.DrawString(prin.fstrMoji(Lesson(CRL_Renamed.intL).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 2
                                            myGraphics.DrawString(prin.fstrMoji(Lesson(CRL_Renamed.intL).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    End Select

                                End If

                                ' Line kind 2 shows Class_Renamed names in the class colour.
                                If gintTPflg(2) = j Then

                                    prin.PrintXY.X = (intZahyoM - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intHour + 1
                                    prin.PrintXY.Y = i * (gintzahyoY * intFont1 + 2) + gintzahyoY + gintzahyoY * j + 1

                                    '補正値対応
                                    prin.PrintXY = prin.PrintXY + (prin.kaishiSNG + prin.PrintBSSize)
                                    Call subPrnStar(myGraphics, strWK)

                                    Call prnCColorSet(myGraphics, CRL_Renamed.intC)

                                    Select Case gintprnRYAKU '20120904
                                        Case 0
                                            myGraphics.DrawString(prin.fstrMoji(Define.Class_Renamed(CRL_Renamed.intC).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 1
                                            myGraphics.DrawString(prin.fstrMoji(Define.Class_Renamed(CRL_Renamed.intC).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 2
                                            myGraphics.DrawString(prin.fstrMoji(Define.Class_Renamed(CRL_Renamed.intC).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    End Select
                                End If

                                ' Line kind 4 shows Room names.
                                If gintTPflg(4) = j Then
                                    prin.PrintXY.X = (intZahyoM - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intHour + 1
                                    prin.PrintXY.Y = i * (gintzahyoY * intFont1 + 2) + gintzahyoY + gintzahyoY * j + 1

                                    '補正値対応
                                    prin.PrintXY = prin.PrintXY + (prin.kaishiSNG + prin.PrintBSSize)
                                    Call subPrnStar(myGraphics, strWK)

                                    Call prnRColorSet(myGraphics, CRL_Renamed.intR)
                                    Select Case gintprnRYAKU '20120904
                                        Case 0
                                            myGraphics.DrawString(prin.fstrMoji(Define.Room(CRL_Renamed.intR).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 1
                                            myGraphics.DrawString(prin.fstrMoji(Define.Room(CRL_Renamed.intR).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                        Case 2
                                            myGraphics.DrawString(prin.fstrMoji(Define.Room(CRL_Renamed.intR).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    End Select
                                End If

                                ' Line kind 3 draws CRL_Renamed.sName in a colour chosen from the
                                ' class, room, lesson and intT values.
                                If gintTPflg(3) = j Then
                                    prin.PrintXY.X = (intZahyoM - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intHour + 1
                                    prin.PrintXY.Y = i * (gintzahyoY * intFont1 + 2) + gintzahyoY + gintzahyoY * j + 1

                                    '補正値対応
                                    prin.PrintXY = prin.PrintXY + (prin.kaishiSNG + prin.PrintBSSize)

                                    Call subPrnStar(myGraphics, strWK)
                                    '室以外のときは色を変えて印刷するように変更 20120615
                                    Call prnJColorSet(myGraphics, CRL_Renamed.intC, CRL_Renamed.intR, CRL_Renamed.intL, CRL_Renamed.intT)
                                    myGraphics.DrawString(prin.fstrMoji(CRL_Renamed.sName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)

                                End If

                            Next
                            ' Rebuilds the font from the configured bold (bit 1) and italic (bit
                            ' 2) settings, undoing any style FontBI applied to this cell.
                            prin.SetPFont(New Font(prin.PFont.FontFamily, prin.PFont.SizeInPoints, CType(Math.Abs(1 And CInt(gstrRFontBold)) Or Math.Abs(2 And CInt(gstrRFontItalic)), FontStyle))) '斜体

                            If gintPrintNaname = 0 Then
                                ' With diagonals enabled, a cell is struck through when its iNM
                                ' value is 0 or above 89.
                                If Define.Teach(m).iOPT.iNM(strKana, intHour) = 0 Or Define.Teach(m).iOPT.iNM(strKana, intHour) > 89 Then
                                    ' The line runs from the cell's top-left to its bottom-right,
                                    ' offset only by kaishiSNG and not by PrintBSSize.
                                    myGraphics.DrawLine(prin.PPen, (intZahyoM - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intHour + prin.kaishiSNG.Width, i * (gintzahyoY * intFont1 + 2) + gintzahyoY * 2 + prin.kaishiSNG.Height, (intZahyoM - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (intHour + 1) + prin.kaishiSNG.Width, (i + 1) * (gintzahyoY * intFont1 + 2) + gintzahyoY * 2 + prin.kaishiSNG.Height)
                                End If
                            End If
                        Next

                    Next

                Next
            End If
            ' Marks that a day block is finished, so the next block's first row forces a new page.
            c = 1
        Next
PrnLoopEnd:

        ' The comment text goes one line below the last drawn position, starting at the left
        ' offset.
        If gintCMTFlg = 1 And gintKobetu = 0 Then
            myGraphics.DrawString("", prin.PFont, Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)

            prin.PrintXY.Y = prin.PrintXY.Y + gintzahyoY + 1
            prin.PrintXY.X = kaishiSNG.Width
            myGraphics.DrawString(gstrCMT, prin.PFont, Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)
        End If

        ' Closes the document, and is reached both after normal completion and through PrnLoopEnd.
        Call sEndDOC(PPEV)
        If GBolPrinter Then
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        ' Stops control from falling into the printer-error dialog below.
        Exit Sub

NewPageError:
        Select Case MessageBox.Show(mdi2020.Instance, printErr, _
                "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case DialogResult.Retry
                Resume
            Case DialogResult.Cancel
                GoTo EndPrnWork
        End Select
        Exit Sub
EndPrnWork:
        '印刷終了
        If GBolPrinter Then
        End If
    End Sub
End Module
