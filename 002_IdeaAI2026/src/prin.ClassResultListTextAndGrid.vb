' Exports and prints the class timetable list. prnClsKekaRanF writes a text file: a row of day
' labels, a row of period labels, then up to four rows for each selected class. prnClsKekaRanM
' draws the headings of one printed page: it passes the grid size to SenDraw3, then draws the
' title, page number, day labels and period labels. Both read the same module-level timetable
' settings (gintDay, gintHour, gintOBIFLG, gintobiNum, gstrHour), so the file and the page use the
' same column order. prnClsKekaRanM depends on the caller for the starting day in Youbi, the class
' count in iNum and the current gintPrintPage.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices

Partial Module prin

#Region "クラス一覧の印刷"



#Region "計画入力"
    ''' <summary>
    ''' Nothing is written if fstrGetPathName returns an empty path. Otherwise the whole file is
    ''' rebuilt from the module-level timetable and closed on success and on failure.
    ''' </summary>
    Public Sub prnClsKekaRanF()
        Dim i As String
        Dim Path As String
        Dim k As Integer, l As Integer, m As Integer
        Dim n As Integer, s As Integer
        Dim w As Integer
        Dim str2 As String
        Dim str3 As String
        Dim y1 As Integer
        Dim bs As Integer
        Dim aa As Integer
        Dim intStr() As String
        Dim str8 As String, str9 As String

        Dim numath As Integer = -8
        Dim titolo As String = "クラス一覧.txt"
        ' An empty result means no path was chosen, so the method returns before any file is
        ' opened.
        i = fstrGetPathName(numath, titolo)
        If i = "" Then
            Exit Sub
        End If

        ' intLetters copies gintCLetters, except that a value of 6 is stored as 99.
        intLetters = gintCLetters
        If gintCLetters = 6 Then
            intLetters = 99
        End If

        Path = i
        w = FreeFile()
        ' FileOpen and the writes up to FileClose are covered by the handler.
        On Error GoTo ProgramErr
        ' Output mode replaces any existing file. Write and WriteLine on this handle emit quoted,
        ' comma-separated fields, so each Write below adds one cell and each WriteLine ends the
        ' row.
        FileOpen(w, Path, OpenMode.Output)
        WriteLine(w, "＜クラスの授業時間割一覧＞")


        ReDim intStr(255)
        ' The array is refilled with empty strings so every cell starts blank and only the first
        ' column of each day gets a label.
        intStr = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        ' Each label goes in the first period column of its day. With gintHour = 6, day 2 lands in
        ' slot 1 + 1 * 6 = 7 and slots 8 to 12 stay empty.
        For aa = 1 To gintDay
            If gintCSVDATE = 1 Then
                intStr(1 + (aa - 1) * gintHour) = gstrCSVDATE(aa)
            Else
                intStr(1 + (aa - 1) * gintHour) = gstrDay(aa)
            End If
        Next

        ' When gintOBIFLG is above 0 this day row is skipped, so the file starts with the period
        ' row alone.
        If gintOBIFLG <= 0 Then     '通常
            ' The leading blank fills the class-name column so the day cells line up with the
            ' class rows below.
            Write(w, " ")
            For k = 1 To gintDay * gintHour
                Write(w, intStr(k))
            Next
            WriteLine(w, "")
        End If

        intStr = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Write(w, " ")
        ' Period row: with gintOBIFLG above 0 each cell holds gintobiNum for that day and period,
        ' or a blank when it is 0 or less; otherwise it holds the gstrHour label.
        For k = 1 To gintDay
            For l = 1 To gintHour
                If gintOBIFLG > 0 Then                      '小テーブル
                    n = gintobiNum(k, l)
                    If n > 0 Then
                        Write(w, CStr(n))
                    Else
                        Write(w, " ")
                    End If
                Else
                    Write(w, gstrHour(l))
                End If
            Next
        Next
        WriteLine(w, "")

        ' Entry 0 of WKintPrnOptClass holds the number of selected classes, and entries 1 to that
        ' count hold class indices into Class_Renamed and InClass2020.
        If WKintPrnOptClass(0).iNum > 0 Then
            For s = 1 To WKintPrnOptClass(0).iNum
                y1 = WKintPrnOptClass(s).iNum
                ' gintCCflg sets the row order: the row whose flag equals m is written in pass m.
                ' A flag outside 1 to 4 drops that row. The class name appears only on the row
                ' written in pass 1; the others start with sPH alone.
                For m = 1 To 4
                    If gintCCflg(1) = m Then
                        If m = 1 Then
                            Write(w, sPH & Trim(Class_Renamed(y1).strName))
                        Else
                            Write(w, sPH)
                        End If
                        For k = 1 To gintDay
                            For l = 1 To gintHour
                                ' A cell whose first entry has intHOPT below 29 is formatted by
                                ' fstrJL from the cell alone. Higher values go to fstrSL, which
                                ' also gets the class index and bs = 1.
                                If InClass2020(y1).DDHH(k)(l).IntNKJH_AR(1).intHOPT < 29 Then
                                    str2 = fstrJL(InClass2020(y1).DDHH(k)(l))
                                Else
                                    bs = 1
                                    str2 = fstrSL(InClass2020(y1).DDHH(k)(l), y1, bs)
                                End If

                                Write(w, sPH & Trim(str2))

                            Next
                        Next
                        WriteLine(w, "")
                    End If

                    ' Same layout as the row above, but formatted with fstrJT and fstrST.
                    If gintCCflg(2) = m Then
                        If m = 1 Then
                            Write(w, sPH & Trim(Class_Renamed(y1).strName))
                        Else
                            Write(w, sPH)
                        End If
                        For k = 1 To gintDay
                            For l = 1 To gintHour
                                If InClass2020(y1).DDHH(k)(l).IntNKJH_AR(1).intHOPT < 29 Then
                                    str3 = fstrJT(InClass2020(y1).DDHH(k)(l))
                                Else
                                    bs = 1
                                    str3 = fstrST(InClass2020(y1).DDHH(k)(l), y1, bs)
                                End If
                                Write(w, sPH & Trim(str3))
                            Next
                        Next
                        WriteLine(w, "")
                    End If

                    ' Flag 4 is tested before flag 3, so two flags with the same m come out in the
                    ' order 1, 2, 4, 3.
                    If gintCCflg(4) = m Then
                        If m = 1 Then
                            Write(w, sPH & Trim(Class_Renamed(y1).strName))
                        Else
                            Write(w, sPH)
                        End If
                        For k = 1 To gintDay
                            For l = 1 To gintHour
                                If InClass2020(y1).DDHH(k)(l).IntNKJH_AR(1).intHOPT < 29 Then
                                    str9 = fstrJR(InClass2020(y1).DDHH(k)(l))

                                Else
                                    bs = 1
                                    str9 = fstrSR(InClass2020(y1).DDHH(k)(l), y1, bs)
                                End If
                                Write(w, sPH & Trim(str9))
                            Next
                        Next
                        WriteLine(w, "")
                    End If

                    ' Same layout, using fstrJJ or fstrSS; fstrSS is the only formatter here
                    ' called with an extra True argument.
                    If gintCCflg(3) = m Then
                        If m = 1 Then
                            Write(w, sPH & Trim(Class_Renamed(y1).strName))
                        Else
                            Write(w, sPH)
                        End If
                        For k = 1 To gintDay
                            For l = 1 To gintHour
                                If InClass2020(y1).DDHH(k)(l).IntNKJH_AR(1).intHOPT < 29 Then
                                    str8 = fstrJJ(InClass2020(y1).DDHH(k)(l))
                                Else
                                    bs = 1
                                    str8 = fstrSS(InClass2020(y1).DDHH(k)(l), y1, bs, True)
                                End If
                                Write(w, sPH & Trim(str8))
                            Next
                        Next
                        WriteLine(w, "")
                    End If
                Next m
            Next
        End If


        FileClose(w)
        On Error GoTo 0
        ' The completion message appears only when GBolTextFile is True. The file is written
        ' either way.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If
        Exit Sub
ProgramErr:
        ' Errors 70, 68 and 71 offer Retry, and Resume runs the failed statement again. Every
        ' other code shows its message once and falls through to closing the file.
        Select Case Err.Number
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 70
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then
                    ' Resume re-runs the failed statement; Cancel closes the file and leaves.
                    Resume
                End If
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' GoTo -1 clears the active error so that Resume Next can take effect, and the final
        ' FileClose cannot raise again if the file never opened.
        On Error GoTo -1
        On Error Resume Next
        FileClose(w)
    End Sub
#End Region

    ''' <summary>
    ''' Only the page frame and headings are drawn here, not the class cell contents. PFont is left
    ''' at the size it had on entry, and gHEADFontSize keeps the shrunk title size.
    ''' </summary>
    Public Sub prnClsKekaRanM(ByRef PPEV As PrintPageEventArgs, ByRef Youbi As Integer, ByRef iNum As Integer)

        Dim e As Graphics = PPEV.Graphics
        Dim aa As Integer
        Dim bs As Integer
        Dim ck As Integer
        Dim cp As Integer
        Dim intRows As Integer

        Dim inSui As Integer

        Dim jNoCP As Integer
        Dim iY As Integer
        Dim jj As Integer
        Dim cq As Integer

        ck = 0
        ' In Visual Basic True is -1, so subtracting each comparison counts the enabled flags.
        ' Flags (1, 2, 0, 3) give ck = 3, the number of text lines in each class row.
        For jj = 1 To 4
            ck = ck - (gintCPflg(jj) > 0)
        Next jj

        ' intRows is the number of days on one page, capped at gintDay.
        If gintPageYobiSu > gintDay Then
            intRows = gintDay
        Else
            intRows = gintPageYobiSu
        End If

        iY = iNum

        ' Subtracting the remainder test rounds up. With iY = 25 and gintPageClsSu = 10: Int(2.5)
        ' = 2, and 25 Mod 10 > 0 is True (-1), so inSui = 3.
        inSui = CInt(Int(CDbl(iY) / gintPageClsSu) - (iY Mod gintPageClsSu > 0))
        ' cq is the number of class rows on this page. Continuing the example, pages 1 and 2 give
        ' 10 and page 3 gives 25 Mod 10 = 5. Page 4 gives 10 again because 4 Mod 3 <> 0. When
        ' every class fits on one page, cq = iY and the Mod by inSui is never reached.
        If gintPageClsSu > iY Then
            cq = iY
        Else
            If gintPrintPage Mod inSui <> 0 Then
                cq = gintPageClsSu
            Else
                cq = iY Mod gintPageClsSu
                If cq = 0 Then
                    cq = gintPageClsSu
                End If
            End If
        End If

        ' The grid starts two text rows below kaishiSNG. Each column is gintLetters characters
        ' plus 2 wide, and each row is ck lines plus 2 high.
        SenDraw3(PPEV, kaishiSNG.Width, _
                      kaishiSNG.Height + gintzahyoY * 2, gintHour, _
                      gintzahyoX * gintLetters + 2, gintzahyoY * ck + 2, intRows, cq)


        PrintXY.X = gintzahyoX * 2 : PrintXY.Y = 0
        PrintXY += kaishiSNG + PrintBSSize
        gBakFontSize = PFont.Size

        ' The title font shrinks by 20% per pass until the title length plus 12, times the font
        ' size, is at most 80% of the page width.
        While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style))
        End While
        gHEADFontSize = PFont.Size

        ' The heading label and title are drawn when gintNNoPage is 0, the title alone when
        ' gintNNoPageN is also set, and nothing otherwise.
        If gintNNoPage = 0 Then
            e.DrawString("＜クラスの授業一覧＞" & "  " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ElseIf (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
            e.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        ' The page number sits four fifths of the way across the width left after the scaled left
        ' margin, measured from that margin.
        PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4 + PPEV.PageSettings.Margins.Left * 0.254
        PrintXY.Y = 0
        PrintXY += kaishiSNG + PrintBSSize

        If GBolPrinter = True Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                e.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                e.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If


        ' The size saved before shrinking is restored, so the labels below use the body font.
        SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))


        cp = 0
        If gintOBIFLG <= 0 Then     '通常
            ' Day labels are drawn only in normal mode and stop at gintDay when the last page has
            ' fewer days than intRows.
            For aa = Youbi To (Youbi + intRows - 1)
                If aa > gintDay Then
                    Exit For
                End If
                ' Each day label is offset half of gintHour + 1 columns into its block. With
                ' gintzahyoX = 10, gintLetters = 3 and gintHour = 6, a column is 32 wide and the
                ' first label is at x = 32 * 7 / 2 = 112.
                PrintXY.X = cp * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) * (gintHour + 1) / 2
                PrintXY.Y = gintzahyoY
                '曜日を打ち込み
                PrintXY += kaishiSNG + PrintBSSize
                cp = cp + 1
                sYoubiDateM(e, aa)
            Next


        End If

        PrintXY.X = 3
        ' With more than one line per class the period row moves down one extra text row, and the
        ' same rule is repeated for the period labels below.
        If ck > 1 Then
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
        End If
        PrintXY += kaishiSNG + PrintBSSize

        ' The class-name heading is drawn only when there are more than 2 letters per column. It
        ' becomes blanks when gintNNoPage is set and gintNNoPageT is 0.
        If gintLetters > 2 Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                e.DrawString("ｸﾗｽ名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                e.DrawString("   　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
        End If

        For aa = 1 To intRows
            For bs = 1 To gintPrnHmax
                ' Column bs is centred at bs + 0.5 columns, then moved left half a character. With
                ' a column width of 32 and gintzahyoX = 10, day 1 period 1 is at 48 + 1 - 5 = 44.
                PrintXY.X = (aa - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (bs + 0.5) + 1 - gintzahyoX / 2
                If ck > 1 Then
                    PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                Else
                    PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                End If
                PrintXY += kaishiSNG + PrintBSSize
                ' In numbered mode only positive gintobiNum values are drawn, and days past
                ' gintDay are skipped.
                If gintOBIFLG > 0 Then
                    If Youbi + aa - 1 <= gintDay Then
                        jNoCP = gintobiNum(Youbi + aa - 1, bs)
                        If jNoCP > 0 Then
                            e.DrawString(CStr(jNoCP), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    End If
                Else
                    e.DrawString(Trim(gstrHour(bs)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            Next
        Next

    End Sub
#End Region

End Module
