' Draws the fixed header of one printed page of a subject's lesson list spread over several days.
' It works out how many days fit on the page and how many subject rows the current page holds, and
' has prin.SenDraw3 draw the grid. It then writes the title, page number, day headings, a
' subject-name label and each hour column's caption. All positions go through the shared
' prin.PrintXY cursor, offset by kaishiSNG and PrintBSSize. The font is shrunk for the title and
' restored before the body captions.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module prin2
    '内容:１週間／一日（印刷一覧）１科目数日用


    Public Sub prnLsnKekaRanM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer, ByRef iNum As Integer)
        Dim g As System.Drawing.Graphics = PPEV.Graphics
        Dim i, Y, cnt, cnt1, LPCnt, Xpoint As Integer


        ' CShort(True) is -1, so subtracting it counts the positive flags among gintLPflg(1..4),
        ' giving 0 to 4 extra header lines.
        LPCnt = 0
        For cnt = 1 To 4
            LPCnt = LPCnt - CShort(prin.gintLPflg(cnt) > 0)
        Next cnt

        If prin.gintPageYobiSu > Define.gintDay Then
            i = Define.gintDay
        Else
            ' Trims the shared gintPageYobiSu so the page does not run past the last day; with
            ' gintDay=6, Youbi=5 and 3 days it drops to 2, covering days 5 and 6, but never below
            ' 1.
            Do While Youbi + prin.gintPageYobiSu > Define.gintDay + 1 And prin.gintPageYobiSu > 1
                prin.gintPageYobiSu = prin.gintPageYobiSu - 1

            Loop
            i = prin.gintPageYobiSu
        End If

        '５科目行数を決定
        Dim disLSN As Integer
        Dim iSUM, AmR As Integer
        iSUM = iNum

        ' Ceiling division giving the page count: with 12 subjects at 5 per page, Int(2.4) plus 1
        ' gives 3.
        AmR = VB.Int(iSUM / prin.gintPageClsSu) - CShort(iSUM Mod prin.gintPageClsSu > 0)

        If prin.gintPageClsSu > iSUM Then
            disLSN = iSUM
        Else
            ' Every page but the last of each cycle of AmR pages is full; in the 12/5 example
            ' pages 1 and 2 get 5 rows and page 3 gets 12 Mod 5 = 2.
            If prin.gintPrintPage Mod AmR <> 0 Then

                disLSN = prin.gintPageClsSu
            Else
                disLSN = iSUM Mod prin.gintPageClsSu
                If disLSN = 0 Then
                    disLSN = prin.gintPageClsSu
                End If
            End If
        End If

        prin.SenDraw3(PPEV, prin.kaishiSNG.Width, prin.kaishiSNG.Height + prin.gintzahyoY * 2, Define.gintHour, prin.gintzahyoX * prin.gintLetters + 2, prin.gintzahyoY * LPCnt + 2, i, disLSN)

        prin.PrintXY.X = prin.gintzahyoX * 2
        prin.PrintXY.Y = 0
        prin.PrintXY = prin.PrintXY + prin.kaishiSNG + prin.PrintBSSize
        prin.gBakFontSize = prin.PFont.Size

        'タイトル等
        Do While prin.PFont.Size * (VB.Len(prin.gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            prin.SetPFont(New System.Drawing.Font(prin.PFont.FontFamily, prin.PFont.Size * 0.8F, prin.PFont.Style))
        Loop
        prin.gHEADFontSize = prin.PFont.Size

        'タイトル等
        If prin.gintNNoPage = 0 Then
            g.DrawString("＜科目の授業一覧＞  " & prin.gstrTitles, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
        ElseIf prin.gintNNoPage <> 0 And prin.gintNNoPageN <> 0 Then
            g.DrawString(prin.gstrTitles, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
        End If

        ' Places the page number four fifths of the way across the width left after subtracting
        ' twice the margin value.
        prin.PrintXY.X = (PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254 * 2) / 5 * 4 + prin.gintRPriterYokoyo / 0.254 * 2
        prin.PrintXY.Y = 0
        prin.PrintXY = prin.PrintXY + prin.kaishiSNG + prin.PrintBSSize
        'ページ数
        If prin.GBolPrinter Then
            ' A page number is printed when no page-suppression mode is set, or when that mode is
            ' set and gintNNoPageP allows it.
            If prin.gintNNoPage = 0 Or prin.gintNNoPage <> 0 And prin.gintNNoPageP <> 0 Then
                g.DrawString(prin.gintPrintPage & "ページ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If
        Else
            If prin.gintNNoPage = 0 Or prin.gintNNoPage <> 0 And prin.gintNNoPageP <> 0 Then
                g.DrawString(prin.gintPrintPage & "ページ", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If
        End If
        prin.SetPFont(New System.Drawing.Font(prin.PFont.FontFamily, prin.gBakFontSize, prin.PFont.Style))

        '曜日
        cnt1 = 0
        ' Day headings appear only in clock-time mode; in period mode the grid shows period
        ' numbers instead.
        If prin.gintOBIFLG <= 0 Then

            For Y = Youbi To Youbi + i - 1
                If Y > Define.gintDay Then
                    Exit For
                End If

                ' Centres the heading over its day's block of gintHour columns, each gintzahyoX *
                ' gintLetters + 2 wide.
                prin.PrintXY.X = cnt1 * (prin.gintzahyoX * prin.gintLetters + 2) * Define.gintHour + (prin.gintzahyoX * prin.gintLetters + 2) * (Define.gintHour + 1) / 2
                prin.PrintXY.Y = prin.gintzahyoY
                prin.PrintXY = prin.PrintXY + prin.kaishiSNG + prin.PrintBSSize

                cnt1 = cnt1 + 1
                sYoubiDateM(g, Y)
            Next Y
        End If

        '月曜日　8:50 科目名 - 9:37 ......
        prin.PrintXY.X = 0
        ' With more than one flagged header line the caption row moves down one line.
        If LPCnt > 1 Then
            prin.PrintXY.Y = prin.gintzahyoY * 3 + prin.PPen.Width * 2
        Else
            prin.PrintXY.Y = prin.gintzahyoY * 2 + prin.PPen.Width * 2
        End If
        prin.PrintXY = prin.PrintXY + prin.kaishiSNG + prin.PrintBSSize
        prin.PrintXY.X = prin.PrintXY.X + prin.PPen.Width


        ' The subject-name label is drawn only when the column is wider than two letters; when
        ' suppressed, full-width spaces keep the cell blank.
        If prin.gintLetters > 2 Then
            prin.SetPFont(New System.Drawing.Font(prin.PFont.FontFamily, prin.gBakFontSize, prin.PFont.Style))
            If prin.gintNNoPage = 0 Or prin.gintNNoPage <> 0 And prin.gintNNoPageT <> 0 Then
                g.DrawString("科目名", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            Else
                g.DrawString("　　　", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If
            prin.SetPFont(New System.Drawing.Font(prin.PFont.FontFamily, prin.gBakFontSize, prin.PFont.Style))
        End If

        For cnt = 1 To i
            For cnt1 = 1 To prin.gintPrnHmax
                ' The (cnt1 + 0.5) term skips the leading subject-name column and centres the
                ' caption in its hour cell.
                prin.PrintXY.X = (cnt - 1) * (prin.gintzahyoX * prin.gintLetters + 2) * prin.gintPrnHmax + (prin.gintzahyoX * prin.gintLetters + 2) * (cnt1 + 0.5) + 1 - prin.gintzahyoX / 2
                If LPCnt > 1 Then
                    prin.PrintXY.Y = prin.gintzahyoY * 3 + prin.PPen.Width * 2
                Else
                    prin.PrintXY.Y = prin.gintzahyoY * 2 + prin.PPen.Width * 2
                End If
                prin.PrintXY = prin.PrintXY + prin.kaishiSNG + prin.PrintBSSize

                If prin.gintOBIFLG > 0 Then ''時間割
                    ' Keeps the day index within gintobiNum's day range; a period number of zero
                    ' or less leaves the cell empty.
                    If Youbi + cnt - 1 <= Define.gintDay Then ''↑このチェックとっちゃダメ
                        Xpoint = prin.gintobiNum(Youbi + cnt - 1, cnt1)

                        If Xpoint > 0 Then
                            g.DrawString(CStr(Xpoint), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                        End If
                    End If
                Else  '' 時刻
                    g.DrawString(VB.Trim(Define.gstrHour(cnt1)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                End If
            Next cnt1
        Next cnt
    End Sub

End Module
