' Produces the teacher timetable list in two forms: a comma-delimited text file written with the
' VB file-number API, and one printed page drawn onto a PrintPageEventArgs graphics surface. Both
' walk the selected teachers held in WKintPrnOptTeach, where element 0 holds the count and
' elements 1 onward hold indexes into Teach and InTeach2020. The text routine emits up to four
' rows per day and hour, ordered by gintTCflg. The print routine relies on SenDraw4T for the grid
' and on PFont and PrintXY as shared drawing state. SetPFont is the single point that swaps PFont,
' so every font change made here goes through it and disposes the font it replaces.
Partial Module prin
    ''' <summary>
    ''' Builds the file as a header row of teacher names, then for every day 1..gintDay and hour
    ''' 1..gintHour emits the rows of one slot, each starting with a label cell followed by one cell
    ''' per selected teacher.
    ''' </summary>
    Public Sub prnTeaKekaRanTF()
        Dim StrF As String
        Dim [short] As Integer
        Dim s As Integer
        Dim i As Integer
        Dim DD As Integer
        Dim HH As Integer
        Dim DD2 As Integer
        Dim HH2 As Integer
        Dim DH As Integer
        Dim zz As Integer
        Dim strM As String
        Dim cstrM As String
        Dim sstrM As String
        Dim daiM As String
        ' An empty path from the picker ends the routine before any file number is taken or file
        ' opened.
        StrF = fstrGetPathName(-8, "先生一覧.txt")
        If StrF = "" Then Exit Sub
        intLetters = gintCLetters
        If (gintCLetters = 6) Then intLetters = 99
        ' FreeFile hands out an unused file number, which the handler at the end also uses to
        ' close the file after a failure.
        [short] = FreeFile()

        ' FileOpen and the writes up to FileClose are trapped.
        On Error GoTo ErrorHandler
        FileOpen([short], StrF, OpenMode.Output)

        WriteLine([short], "＜先生の授業時間割一覧＞")

        ' The leading label cell keeps teacher names aligned with the per-teacher cells written
        ' below.
        Write([short], "先生名 ")

        If WKintPrnOptTeach(0).iNum > 0 Then
            For s = 1 To WKintPrnOptTeach(0).iNum
                i = WKintPrnOptTeach(s).iNum
                Write([short], sPH & Trim(Teach(i).strName))
            Next s
        End If

        WriteLine([short], "")
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                DD2 = DD
                HH2 = HH
                DH = (DD2 - 1) * 8 + HH2
                ' zz is the output position within a slot, so a row kind is written at the
                ' position its gintTCflg entry names. With gintTCflg(1)=2, gintTCflg(2)=1,
                ' gintTCflg(3)=0 and gintTCflg(4)=3, the slot prints the (2) row, then the (1)
                ' row, then the (4) row, and the (3) row is skipped because no zz equals 0.
                For zz = 1 To 4
                    If gintTCflg(1) = zz Then
                        If gintOBIFLG > 0 Then
                            ' Only the row written at position 1 carries the gintobiNum value, and
                            ' only when it is positive; every other row gets a blank first cell so
                            ' the columns still line up.
                            If gintobiNum(DD2, HH2) > 0 And zz = 1 Then
                                Write([short], CStr(gintobiNum(DD2, HH2)))
                            Else
                                Write([short], " ")
                            End If
                        Else
                            ' Without gintOBIFLG the first cell is the day and hour label, again
                            ' only on position 1. gstrCSVDATE replaces the day name when
                            ' gintCSVDATE is 1.
                            If zz = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write([short], Trim(gstrCSVDATE(DD)) & " " & Trim(gstrHour(HH)))
                                Else
                                    Write([short], Trim(gstrDay(DD)) & " " & Trim(gstrHour(HH)))
                                End If
                            Else
                                Write([short], " ")
                            End If
                        End If
                        If WKintPrnOptTeach(0).iNum > 0 Then
                            For s = 1 To WKintPrnOptTeach(0).iNum
                                i = WKintPrnOptTeach(s).iNum
                                ' The intHOPT of the first IntNKJH_AR entry in the slot picks the
                                ' formatter. Values below 29 use fstrJL with the slot alone, and
                                ' all others use fstrSL with the teacher index and 4.
                                If InTeach2020(i).DDHH(DD2)(HH2).IntNKJH_AR(1).intHOPT < 29 Then
                                    strM = fstrJL(InTeach2020(i).DDHH(DD2)(HH2))
                                Else
                                    strM = fstrSL(InTeach2020(i).DDHH(DD2)(HH2), i, 4)
                                End If
                                ' When gintCSVKome is on, an iNM value above 89 for this teacher
                                ' and slot overrides whatever text was formatted with sPH followed
                                ' by ※.
                                If gintCSVKome > 0 Then
                                    If Teach(i).iOPT.iNM(DD2, HH2) > 89 Then
                                        strM = sPH & "※"
                                    End If
                                End If
                                Write([short], strM)
                            Next s
                        End If
                        ' WriteLine closes the row, so each teacher cell in this row must be
                        ' written before it.
                        WriteLine([short], "")
                    End If
                    ' Same layout as the row above, but the cell text comes from fstrJC or fstrSC.
                    If gintTCflg(2) = zz Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(DD2, HH2) > 0 And zz = 1 Then
                                Write([short], CStr(gintobiNum(DD2, HH2)))
                            Else
                                Write([short], " ")
                            End If
                        Else
                            If zz = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write([short], Trim(gstrCSVDATE(DD)) & " " & Trim(gstrHour(HH)))
                                Else
                                    Write([short], Trim(gstrDay(DD)) & " " & Trim(gstrHour(HH)))
                                End If
                            Else
                                Write([short], " ")
                            End If
                        End If
                        If WKintPrnOptTeach(0).iNum > 0 Then
                            For s = 1 To WKintPrnOptTeach(0).iNum
                                i = WKintPrnOptTeach(s).iNum
                                If InTeach2020(i).DDHH(DD2)(HH2).IntNKJH_AR(1).intHOPT < 29 Then
                                    cstrM = fstrJC(InTeach2020(i).DDHH(DD2)(HH2))
                                Else
                                    cstrM = fstrSC(InTeach2020(i).DDHH(DD2)(HH2), i, 4)
                                End If
                                If gintCSVKome > 0 Then
                                    If Teach(i).iOPT.iNM(DD2, HH2) > 89 Then
                                        cstrM = sPH & "※"
                                    End If
                                End If
                                Write([short], cstrM)
                            Next s
                        End If
                        WriteLine([short], "")
                    End If
                    ' This row uses fstrJR or fstrSR. It is tested before gintTCflg(3), but output
                    ' order still follows zz and not the order of these blocks.
                    If gintTCflg(4) = zz Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(DD2, HH2) > 0 And zz = 1 Then
                                Write([short], CStr(gintobiNum(DD2, HH2)))
                            Else
                                Write([short], " ")
                            End If
                        Else
                            If zz = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write([short], Trim(gstrCSVDATE(DD)) & " " & Trim(gstrHour(HH)))
                                Else
                                    Write([short], Trim(gstrDay(DD)) & " " & Trim(gstrHour(HH)))
                                End If
                            Else
                                Write([short], " ")
                            End If
                        End If
                        If WKintPrnOptTeach(0).iNum > 0 Then
                            For s = 1 To WKintPrnOptTeach(0).iNum
                                i = WKintPrnOptTeach(s).iNum
                                If InTeach2020(i).DDHH(DD2)(HH2).IntNKJH_AR(1).intHOPT < 29 Then
                                    sstrM = fstrJR(InTeach2020(i).DDHH(DD2)(HH2))
                                Else
                                    sstrM = fstrSR(InTeach2020(i).DDHH(DD2)(HH2), i, 4)
                                End If
                                If gintCSVKome > 0 Then
                                    If Teach(i).iOPT.iNM(DD2, HH2) > 89 Then
                                        sstrM = sPH & "※"
                                    End If
                                End If
                                Write([short], sstrM)
                            Next s
                        End If
                        WriteLine([short], "")
                    End If
                    ' This row uses fstrJJ or fstrSS, the latter getting an extra True argument
                    ' the other rows do not pass.
                    If gintTCflg(3) = zz Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(DD2, HH2) > 0 And zz = 1 Then
                                Write([short], CStr(gintobiNum(DD2, HH2)))
                            Else
                                Write([short], " ")
                            End If
                        Else
                            If zz = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write([short], Trim(gstrCSVDATE(DD)) & " " & Trim(gstrHour(HH)))
                                Else
                                    Write([short], Trim(gstrDay(DD)) & " " & Trim(gstrHour(HH)))
                                End If
                            Else
                                Write([short], " ")
                            End If
                        End If
                        If WKintPrnOptTeach(0).iNum > 0 Then
                            For s = 1 To WKintPrnOptTeach(0).iNum
                                i = WKintPrnOptTeach(s).iNum
                                If InTeach2020(i).DDHH(DD2)(HH2).IntNKJH_AR(1).intHOPT < 29 Then
                                    daiM = fstrJJ(InTeach2020(i).DDHH(DD2)(HH2))
                                Else
                                    daiM = fstrSS(InTeach2020(i).DDHH(DD2)(HH2), i, 4, True)
                                End If
                                If gintCSVKome > 0 Then
                                    If Teach(i).iOPT.iNM(DD2, HH2) > 89 Then
                                        daiM = sPH & "※"
                                    End If
                                End If
                                Write([short], daiM)
                            Next s
                        End If
                        WriteLine([short], "")
                    End If

                Next zz

            Next HH
        Next DD
        ' On the normal path the file is closed and error trapping is switched off before the
        ' completion message is shown.
        FileClose([short])
        On Error GoTo 0
        ' The completion message appears only when GBolTextFile is set. Otherwise the routine ends
        ' silently.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If
        Exit Sub

ErrorHandler:
        ' Err.Number selects the message. Codes 70, 68 and 71 offer Retry, and every other code
        ' only reports and falls through to cleanup.
        Select Case Err.Number
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 70
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", System.Windows.Forms.MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    ' Resume repeats the failing statement, the open or a write.
                    Resume
                End If

            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", System.Windows.Forms.MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If

            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' On Error GoTo -1 clears the error being handled, which lets On Error Resume Next take
        ' effect inside this handler so the closing FileClose cannot raise again.
        On Error GoTo -1
        On Error Resume Next
        FileClose([short])
    End Sub


    ''' <summary>
    ''' Draws one page of the printed teacher list. Youbi is the first day index on this page, and
    ''' gintPrintPage selects how many teacher columns the page holds.
    ''' </summary>
    Private Sub prnTeaKekaRanTM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer)
        Dim g As Graphics = PPEV.Graphics

        '見開きページ中のページ数 （この先生一覧表は２ページ目以降も続く可能性がある）
        Dim intNumPage As Integer

        '１段目の縦位置とデータとの隙間の計算
        Dim iYoubibi As Integer '１段の段数
        ' Counts how many of the four gintTPflg entries are positive. A True comparison is -1 in
        ' VB, so subtracting it adds 1, and flags 2,0,1,3 give iYoubibi = 3 text lines per slot.
        iYoubibi = 0
        Dim iKoma As Integer
        For iKoma = 1 To 4
            iYoubibi = iYoubibi - (gintTPflg(iKoma) > 0)
        Next iKoma

        '見開きページ中のページ数の計算
        intNumPage = Int(WKintPrnOptTeach(0).iNum / gintPageTeaSu) - (WKintPrnOptTeach(0).iNum Mod gintPageTeaSu > 0)

        'ページ中のセル数の計算
        Dim iSu As Integer
        ' intNumPage is the number of pages per spread, computed as the quotient rounded up
        ' through the same True = -1 trick. With 25 teachers and gintPageTeaSu 10, it is 2 - (-1)
        ' = 3. Pages whose number is not a multiple of 3 get 10 columns, while pages 3, 6 and so
        ' on get 25 Mod 10 = 5.
        If gintPageTeaSu <= WKintPrnOptTeach(0).iNum Then
            If gintPrintPage Mod intNumPage <> 0 Then
                iSu = gintPageTeaSu
            Else
                iSu = WKintPrnOptTeach(0).iNum Mod gintPageTeaSu
                ' An exact fit leaves no remainder, so the last page of the spread then holds a
                ' full gintPageTeaSu columns.
                If iSu = 0 Then iSu = gintPageTeaSu
            End If
        Else
            iSu = WKintPrnOptTeach(0).iNum
        End If

        '表データの印刷
        SenDraw4T(PPEV,
                 kaishiSNG.Width,
                 gintzahyoY * 2.0! + kaishiSNG.Height,
                 gintHour,
                 gintzahyoX * gintLetters + 2.0!,
                 gintzahyoY * iYoubibi + 2.0!,
                 gintPageYobiSu,
                 iSu)

        ' Every draw position is built in page-relative units and then shifted by kaishiSNG plus
        ' PrintBSSize.
        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

        ' Keeps the body font size so that it can be restored after the title has been shrunk.
        gBakFontSize = PFont.Size
        ' Estimates the title width as font size times (characters + 12) and shrinks by 0.8 until
        ' it fits 80% of the page width. At size 12, a 20-character title gives 384; on a 400-wide
        ' page the limit is 320, so one step to 9.6 gives 307.2 and stops.
        Do While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.8!, PFont.Style))
        Loop
        ' gHEADFontSize records the shrunk title size before the body size is restored below.
        gHEADFontSize = PFont.Size
        '見出し印刷
        If gintNNoPage = 0 Then
            g.DrawString("＜先生の授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
            g.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        ' Places the page number at four fifths of the width left after the margin. The factor
        ' 0.254 turns the margin from hundredths of an inch into millimetres.
        PrintXY.X = (PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 0.254)) / 5 * 4 + PPEV.PageSettings.Margins.Left * 0.254
        PrintXY.Y = 0
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
        If GBolPrinter = True Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If
        ' Restores the body size saved earlier. The New Font is built before SetPFont disposes the
        ' shrunk font it replaces.
        SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))

        PrintXY.X = 1
        ' With more than one line per slot, the header sits one gintzahyoY lower.
        If iYoubibi > 1 Then
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
        End If
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

        If gintLetters > 2 Then
            '「先生名」表記
            SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
            ' And binds tighter than Or, so the label shows when gintNNoPage is 0 or gintNNoPageT
            ' is set. Otherwise full-width spaces are drawn in its place.
            If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageT <> 0 Then
                g.DrawString("先生名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                g.DrawString("　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If

            SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
        End If
        '「計」表記
        If iYoubibi > 1 Then
            ' Puts the total label below gintPageYobiSu × gintHour rows plus the header row. When
            ' iYoubibi exceeds 2, the True comparison subtracts one gintzahyoY from the extra
            ' offset.
            PrintXY.Y = ((gintPageYobiSu * gintHour + 1) * (gintzahyoY * iYoubibi + 2.0!) + gintzahyoY * (iYoubibi + (iYoubibi > 2))) + 2.0! + 1
        Else
            PrintXY.Y = (gintPageYobiSu * gintHour + 1) * (gintzahyoY * iYoubibi + 2.0!) + gintzahyoY * iYoubibi + 2.0! + gintzahyoY + 1
        End If
        PrintXY.X = 2
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
        g.DrawString(" 計", PFont, PBrush, PrintXY.X, PrintXY.Y)

        Dim yf As Integer
        Dim x2 As Integer
        Dim cc2 As Integer
        ' yf counts days on this page, and the day index is Youbi + yf - 1. With Youbi 4, 3 days
        ' per page and gintDay 5, days 4 and 5 are drawn, and yf = 3 would reach day 6, which ends
        ' the loop.
        For yf = 1 To gintPageYobiSu
            If (yf + Youbi - 1) > gintDay Then
                Exit For
            End If
            For x2 = 1 To gintHour

                ' Each day block spans gintHour rows of height gintzahyoY × iYoubibi + 2. With
                ' gintzahyoY 10, iYoubibi 2 and 6 hours, the row height is 22, so yf = 2 with x2 =
                ' 1 gives 132 + 22 + 20 + 1 = 175.
                PrintXY.Y = (yf - 1) * gintHour * (gintzahyoY * iYoubibi + 2.0!) + x2 * (gintzahyoY * iYoubibi + 2.0!) + gintzahyoY * 2 + 1
                ' A positive gintobiNum is drawn in the label column instead of the day and hour,
                ' and a zero leaves the label blank.
                If gintOBIFLG > 0 Then
                    cc2 = gintobiNum(Youbi + yf - 1, x2)
                    If cc2 > 0 Then
                        PrintXY.X = 1 + PFont.Size * gintLetters
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        g.DrawString(cc2, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    ' With several lines per slot, the day is drawn by prin2.sYoubiDate and the
                    ' hour is drawn one gintzahyoY lower, offset gintLetters font widths to the
                    ' right. With one line, both share a single string.
                    If iYoubibi > 1 Then
                        PrintXY.X = 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        prin2.sYoubiDate(g, (yf + Youbi - 1))
                        PrintXY.X = 1 + PFont.Size * gintLetters
                        PrintXY.Y = (yf - 1) * gintHour * (gintzahyoY * iYoubibi + 2.0!) + x2 * (gintzahyoY * iYoubibi + 2.0!) + gintzahyoY * 3 + 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        g.DrawString(Trim(gstrHour(x2)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        PrintXY.X = 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        g.DrawString(fstrMoji(gstrDay(yf + Youbi - 1), gintLetters - 1, 1) & Trim(gstrHour(x2)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If

            Next x2
        Next yf
    End Sub

    ''' <summary>
    ''' Swaps the shared PFont and disposes the previous one unless it is Nothing or the same
    ''' object, so no caller may keep using a font it read from PFont before this call.
    ''' </summary>
    Friend Sub SetPFont(ByVal newFont As Font)
        Dim oldFont As Font = PFont
        PFont = newFont
        If oldFont IsNot Nothing AndAlso oldFont IsNot newFont Then oldFont.Dispose()
    End Sub

    '印刷開始座標

    '余白サイズ
End Module
