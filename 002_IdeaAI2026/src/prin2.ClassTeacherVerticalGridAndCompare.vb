' Prints one page of the class-and-teacher lesson list, and compares two lesson timetables slot by
' slot. The print routine works out how many columns fall on the current page and passes them to
' the grid drawing. It then writes a title, with the font shrunk to fit, and a page number. Last,
' it labels each day and period row of the page. It reads and changes shared module state such as
' PrintXY and PFont, and it restores the font size after the header. fintCMPInHn walks every day
' and period and asks fintCMPInHnDDHH whether that slot differs, stopping at the first difference.
Imports System.Drawing.Printing

Partial Module prin2

    ''' <summary>
    ''' Youbi is the first day shown on this page, and iNum plus jnum is the total number of columns
    ''' spread over pages of gintPageTeaSu each.
    ''' </summary>
    Private Sub prnCTKekaRanTM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs,
                               ByRef Youbi As Integer,
                               ByRef iNum As Integer,
                               ByRef jnum As Integer)

        Dim g As System.Drawing.Graphics
        g = PPEV.Graphics

        Dim by As Integer
        Dim y As Integer
        Dim as_1 As Integer
        Dim j As Integer
        Dim BB As Integer

        ' Saidai ends as the larger of two counts: the set gintCPflg flags and the set gintTPflg
        ' flags among indices 1 to 4. A True comparison is -1 in VB, so subtracting it adds one.
        ' Saidai sets the lines per row, whose height is gintzahyoY * Saidai + 2.
        Dim Saidai As Integer = 0
        Dim x As Integer = 0

        For j = 1 To 4
            Saidai = Saidai - (gintCPflg(j) > 0)
            x = x - (gintTPflg(j) > 0)
        Next

        If x > Saidai Then
            Saidai = x
        End If

        ' by is the page count, rounded up: with 7 columns and 3 per page, Int(2.33) is 2 and the
        ' nonzero remainder adds 1, giving 3.
        by = Int((iNum + jnum) / gintPageTeaSu) - ((iNum + jnum) Mod gintPageTeaSu > 0)

        ' BB is the number of columns on this page. Full pages get gintPageTeaSu, and the page
        ' whose number is a multiple of by gets the remainder (7 Mod 3 = 1 on page 3). An exact
        ' fit falls back to a full page.
        If gintPageTeaSu <= (iNum + jnum) Then

            If (gintPrintPage Mod by) <> 0 Then
                BB = gintPageTeaSu
            Else
                BB = (iNum + jnum) Mod gintPageTeaSu
                If BB = 0 Then
                    BB = gintPageTeaSu
                End If
            End If
        Else
            BB = (iNum + jnum)
        End If

        SenDraw4T(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoY * 2, gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * Saidai + 2, gintPageYobiSu, BB)

        'タイトル
        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        gBakFontSize = PFont.Size
        ' Shrinks the font by a fifth until the estimated title width, font size times title
        ' length plus 12, fits within 80% of the page width. The original size kept in
        ' gBakFontSize is restored after the page number.
        Do While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            SetPFont(New Font(PFont.FontFamily, CSng(PFont.Size * 0.8), PFont.Style))        'Add Start 21/10/04
        Loop
        gHEADFontSize = PFont.Size

        ' The prefixed heading is printed only when gintNNoPage is zero; otherwise the bare title
        ' appears only when gintNNoPageN is nonzero.
        If gintNNoPage = 0 Then
            g.DrawString("＜クラスと先生の授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
            g.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If
        ' Places the page number four fifths of the way across the width left after removing twice
        ' the gintRPriterYokoyo margin, then adds that margin back.
        PrintXY.X = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / 5 * 4 + gintRPriterYokoyo / 0.254 * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG + PrintBSSize

        If GBolPrinter = True Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                g.DrawString(gintPrintPage.ToString + "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else

            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                g.DrawString(gintPrintPage.ToString + "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If

        SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
        If Saidai > 1 Then
            ' The total label goes below gintPageYobiSu * gintHour + 1 rows. With more than two
            ' lines per row the extra offset loses one line, since Saidai + (Saidai > 2) equals
            ' Saidai - 1.
            PrintXY.Y = (gintPageYobiSu * gintHour + 1) * (gintzahyoY * Saidai + 2) + gintzahyoY * (Saidai + (Saidai > 2)) + 2 + 1
        Else
            PrintXY.Y = (gintPageYobiSu * gintHour + 1) * (gintzahyoY * Saidai + 2) + gintzahyoY * Saidai + 2 + gintzahyoY + 1
        End If

        PrintXY.X = 2
        PrintXY = PrintXY + kaishiSNG + PrintBSSize

        g.DrawString(" 計", PFont, PBrush, PrintXY.X, PrintXY.Y)

        ' by is reused here as the day within the page. Reaching a day past gintDay ends the whole
        ' routine, so later rows get no labels.
        For by = 1 To gintPageYobiSu
            If by + Youbi - 1 > gintDay Then
                Exit Sub
            End If
            For y = 1 To gintHour
                ' Row top is ((by - 1) * gintHour + y) row heights down plus two lines. With 6
                ' periods, row height 32 and gintzahyoY 10, day 2 period 3 sits at 9 * 32 + 21 =
                ' 309.
                PrintXY.Y = (by - 1) * gintHour * (gintzahyoY * Saidai + 2) + y * (gintzahyoY * Saidai + 2) + gintzahyoY * 2 + 1  '2-ic ktak() Add 21/10/04

                ' When gintOBIFLG is set, each row shows only its gintobiNum count, and only when
                ' that count is positive, instead of day and period names.
                If gintOBIFLG > 0 Then
                    as_1 = gintobiNum(Youbi + by - 1, y)
                    If as_1 > 0 Then
                        PrintXY.X = 1 + PFont.Size * gintLetters * 7
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString(as_1, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    ' Rows with several lines put the day label on the first line and the period
                    ' name one line lower and indented; single-line rows join both into one
                    ' string.
                    If Saidai > 1 Then
                        PrintXY.X = 1
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize

                        Call sYoubiDate(g, by)

                        PrintXY.X = 1 + PFont.Size * gintLetters
                        PrintXY.Y = (by - 1) * gintHour * (gintzahyoY * Saidai + 2) + y * (gintzahyoY * Saidai + 2) + gintzahyoY * 3 + 1
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString(Trim(gstrHour(y)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        PrintXY.X = 1
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString(fstrMoji(gstrDay(by + Youbi - 1), gintLetters - 1, 1) & Trim(gstrHour(y)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
            Next
        Next

    End Sub
    Public Function fintCMPInHn(ByRef Intbl1 As TblIN2020, ByRef Hntbl1 As TblIN2020) As Integer
        'データの比較 Insert 20/12/04
        Dim DD As Integer
        Dim HH As Integer
        Dim strHNNum As Integer
        Dim intFind_NKJH As Integer 'Insert 21/05/10
        Dim Ret As Integer = 0

        ' Returns 1 at the first day and period whose slot differs, leaving both loops. A result
        ' of 0 means every slot matched, and 0 is also returned when gintDay or gintHour is zero.
        For DD = 1 To gintDay
            For HH = 1 To gintHour

                strHNNum = fintCMPInHnDDHH(Intbl1, Hntbl1, DD, HH)

                If strHNNum > 0 Then
                    Ret = 1
                    Exit For
                End If

            Next
            If Ret > 0 Then
                Exit For
            End If
        Next
        fintCMPInHn = Ret

    End Function

    Public Function fintCMPInHnDDHH(ByRef Intbl1 As TblIN2020,
                                    ByRef Hntbl1 As TblIN2020,
                                    ByRef DD As Integer,
                                    ByRef HH As Integer) As Integer
        'データの比較 Insert 20/12/04
        Dim i As Integer
        Dim j As Integer
        Dim tblNkjh1 As TblNKJH
        Dim intFind_NKJH As Integer
        Dim Ret As Integer = 0

        ' Different entry counts count as a difference without looking at the entries.
        If Intbl1.DDHH(DD)(HH).IntNumZero > Hntbl1.DDHH(DD)(HH).IntNumZero Then
            Ret = 1
        Else
            If Intbl1.DDHH(DD)(HH).IntNumZero < Hntbl1.DDHH(DD)(HH).IntNumZero Then
                Ret = 1
            Else

                ' Each entry of Intbl1 must appear among the first IntNumZero entries of Hntbl1.
                ' Matching is by membership, so duplicates are not counted: [A, A] against [A, B]
                ' reports no difference. With zero entries the loop never runs and 0 is returned.
                For i = 1 To Intbl1.DDHH(DD)(HH).IntNumZero
                    intFind_NKJH = -1
                    For j = 1 To Intbl1.DDHH(DD)(HH).IntNumZero
                        tblNkjh1 = Hntbl1.DDHH(DD)(HH).IntNKJH_AR(j)
                        If tblNkjh1 = Intbl1.DDHH(DD)(HH).IntNKJH_AR(i) Then
                            intFind_NKJH = j
                            Exit For
                        End If
                    Next

                    If intFind_NKJH = -1 Then
                        Ret = 1
                        Exit For
                    End If

                Next

            End If
        End If
        fintCMPInHnDDHH = Ret

    End Function
End Module
