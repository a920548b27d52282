' Draws the fixed header of one page of the class-and-teacher lesson list. It first sizes the grid
' from the module-level print settings, then draws the grid frame and the page title and page
' number. Last it writes the day labels and, under them, either the period names or the positive
' gintobiNum counts.
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin2
    Public Sub prnCTKekaRanM(ByRef PPEV As PrintPageEventArgs, ByRef Youbi As Integer, ByRef iNum As Integer, ByRef jnum As Integer)
        Dim e As System.Drawing.Graphics = PPEV.Graphics
        Dim i As Integer
        Dim j As Integer
        Dim m As Integer
        Dim o As Integer
        Dim s As Integer
        Dim x As Integer = 0
        Dim y As Integer = 0
        ' CInt(True) is -1, so subtracting it adds one: x and y count the nonzero gintCPflg and
        ' gintTPflg entries among 1 to 4, and m takes the larger count as the grid row height
        ' multiple.
        For o = 1 To 4
            x = x - CInt(gintCPflg(o) > 0)
            y = y - CInt(gintTPflg(o) > 0)
        Next
        m = x
        If y > m Then m = y

        ' The page shows s days, the smaller of gintPageYobiSu and gintDay.
        If gintPageYobiSu > gintDay Then
            s = gintDay
        Else
            s = gintPageYobiSu
        End If
        Dim sg As Integer = iNum + jnum
        ' j is the number of pages needed for the sg rows, rounded up: sg=25 with 10 rows per page
        ' gives Int(2.5)=2, plus one for the remainder, so 3.
        j = CInt(Int(sg / gintPageClsSu) - CInt(sg Mod gintPageClsSu > 0))
        If gintPageClsSu > sg Then
            i = sg
        Else
            ' Page numbers that are a multiple of j get the leftover rows: page 3 of 25 rows gets
            ' 5. A remainder of 0 means a full page, so 20 rows on page 2 gives 10.
            If gintPrintPage Mod j <> 0 Then
                i = gintPageClsSu
            Else
                i = sg Mod gintPageClsSu
                If i = 0 Then i = gintPageClsSu
            End If
        End If
        SenDraw3T(PPEV, kaishiSNG.Width - PPen.Width, kaishiSNG.Height + gintzahyoY * 2, gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * m + 2, s, i)
        '頁数印刷
        PrintXY.X = CSng(gintzahyoX * 2)
        PrintXY.Y = 0
        PrintXY += kaishiSNG + PrintBSSize
        gBakFontSize = PFont.Size
        ' Shrinks the font by 20% at a time until the estimated title width fits in 80% of the
        ' page width. The original size is saved first and restored after the page number is
        ' drawn.
        Do While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style))
        Loop
        gHEADFontSize = PFont.Size
        If gintNNoPage = 0 Then
            e.DrawString("＜クラスと先生の授業一覧＞  " + gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
            e.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If
        PrintXY.X = CSng((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / 5 * 4 + gintRPriterYokoyo / 0.254 * 2)
        PrintXY.Y = 0
        PrintXY += kaishiSNG + PrintBSSize
        If GBolPrinter Then
            ' And binds tighter than Or, so the page number is drawn when gintNNoPage is 0 or
            ' gintNNoPageP is nonzero.
            If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageP <> 0 Then
                e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageP <> 0 Then
                e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If
        SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))

        Dim xx As Integer
        Dim yy As Integer
        xx = 0
        ' Day labels are drawn only without gintOBIFLG, centred over each day's gintHour columns,
        ' and they stop after gintDay.
        If Not gintOBIFLG > 0 Then
            For i = Youbi To Youbi + s - 1
                If i > gintDay Then Exit For
                PrintXY.X = CSng(xx * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) * (gintHour + 1) / 2)
                PrintXY.Y = gintzahyoY
                xx += 1
                PrintXY += kaishiSNG + PrintBSSize
                sYoubiDate(e, i) '曜日大小区分
            Next i
        End If
        '時限大小区分
        PrintXY.X = 3
        ' With more than one flag row (m above 1), the period labels go in the third header row
        ' instead of the second.
        If m > 1 Then
            PrintXY.Y = CSng(gintzahyoY * 3 + PPen.Width * 2)
        Else
            PrintXY.Y = CSng(gintzahyoY * 2 + PPen.Width * 2)
        End If
        PrintXY += kaishiSNG + PrintBSSize
        For xx = 1 To s
            For yy = 1 To gintPrnHmax
                ' Period labels sit at the middle of column yy within day xx's block, moved left
                ' by half a character width.
                PrintXY.X = CSng((xx - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (yy + 0.5) + 1 - gintzahyoX / 2)
                If m > 1 Then
                    PrintXY.Y = CSng(gintzahyoY * 3 + PPen.Width * 2)
                Else
                    PrintXY.Y = CSng(gintzahyoY * 2 + PPen.Width * 2)
                End If
                PrintXY += kaishiSNG + PrintBSSize
                If gintOBIFLG > 0 Then
                    If Youbi + xx - 1 <= gintDay Then
                        Dim sw As Integer = gintobiNum(Youbi + xx - 1, yy)
                        If sw > 0 Then e.DrawString(CStr(sw), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    e.DrawString(Trim(gstrHour(yy)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            Next yy
        Next xx
    End Sub
End Module
