' Prints, or saves as a text file, the lesson settings of each elective lesson whose
' gintPrnOptSentaku flag is 1: a heading row with the elective's name, total periods and number of
' sessions, then one row per CRLT entry with ID, subject, teacher, class, room and that entry's
' periods(sessions). prnSenOpt draws onto the current PrintPageEventArgs page, positioning text on
' a grid of gintzahyoX by gintzahyoY offset by kaishiSNG and PrintBSSize, and calls NewPage and
' prnInit when an elective's block would not fit. prnSenOptF writes the same rows with WriteLine
' to a file chosen by fstrGetPathName. Both count a session each time intNKJH(i).intJnum differs
' from the previous counted slot, so consecutive slots sharing an intJnum form one session.
Imports System.Drawing.Printing
Partial Module prin

    ''' <summary>
    ''' Draws every selected elective in one call, tracking the row in Line; the module fields
    ''' PrintXY, PFont, PBrush and PrEndXY carry position and style between steps.
    ''' </summary>
    Public Sub prnSenOpt(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim g As Graphics = PPEV.Graphics
        Dim intBx As Integer, Cnt As Integer
        Dim SNow As Integer
        Dim i As Integer

        ' Any drawing error shows printErr with Retry/Cancel; Retry reruns the failing statement,
        ' Cancel skips it and continues with the next.
        On Error GoTo prnSenOptEnd

        ' The first page always shows 1; later headers show gintPrintPage as it stands after
        ' NewPage.
        gintPrintPage = 1

        gintIFontSize = gintRFontSize

        '設定指定部-------------------
        If prnInit(PPEV) Then Exit Sub
        ' The font is rebuilt at gintIFontSize scaled by PMRatio, keeping family and style, and
        ' again after each prnInit on a new page.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

        Dim Line As Integer, Cnt1 As Integer, Cnt2 As Integer

        Line = 0
        PBrush = Brushes.Black
        '選択授業毎の授業設定名を出力-------------------------------------------------------------------------------------
        PrintXY.X = gintzahyoX
        PrintXY.Y = gintzahyoY * Line
        ' Every cell uses this pattern: grid column and row times gintzahyoX/gintzahyoY, then
        ' shifted by kaishiSNG and PrintBSSize.
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        g.DrawString("＜選択授業毎の授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)

        ' Margins are in hundredths of an inch, so multiplying by 0.254 gives millimetres; e.g.
        ' width 827 and left 100 give (827-25.4)/3*2+25.4 = 559.8, two thirds across the printable
        ' width.
        PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 _
        + PPEV.PageSettings.Margins.Left * 0.254
        PrintXY.Y = gintzahyoY * Line
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        If GBolPrinter Then
            g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        Else
            g.DrawString(1 & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        '選択授業情報の編集-------------------------------------------------------------------
        '現在の出力位置が規定値を超えていた場合は、改ページを実施する
        For intBx = 1 To Define.gintSJyugyo
            If gintPrnOptSentaku(intBx) = 1 Then
                '必要行数がはみ出す場合は改ページをおこなう
                If gintprnRowALL - Line < Sentaku(intBx).intCRLTMAX + 5 Then
                    NewP = NewPage(PPEV, g)
                    ' When NewP is False, printing past gintPrintToPage in a SomePages range stops
                    ' all remaining electives, while a preview returns at once, skipping the
                    ' comment and end-of-document steps.
                    If NewP = False And GBolPrinter Then
                        '印刷なら　終了して終わり
                        If gintPrintRange = PrintRange.SomePages Then
                            '範囲指定されていたら、ページ比較
                            If gintPrintPage > gintPrintToPage Then
                                Exit For
                            End If
                        End If
                    ElseIf NewP = False And GBolPrinter = False Then
                        Exit Sub
                    End If
                    If prnInit(PPEV) Then Exit Sub
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

                    ' A new page restarts at row 0 and repeats the title and page number before
                    ' the elective block.
                    Line = 0
                    PrintXY.X = gintzahyoX
                    PrintXY.Y = gintzahyoY * Line
                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                    g.DrawString("＜選択授業毎の授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 _
          + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = gintzahyoY * Line
                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                    If GBolPrinter Then
                        g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
                '選択授業
                Cnt1 = 0
                SNow = 0
                Cnt2 = 0

                ' Cnt2 counts all slots and Cnt1 counts intJnum changes; intJnum 1,1,2,2,2,5 gives
                ' 6 periods and 3 sessions. A leading intJnum of 0 matches SNow and is not counted
                ' as a session.
                If Sentaku(intBx).numMAX > 0 Then
                    For Cnt = 1 To Sentaku(intBx).numMAX
                        Cnt2 = Cnt2 + 1
                        If Sentaku(intBx).intNKJH(Cnt).intJnum <> SNow Then
                            Cnt1 = Cnt1 + 1
                            SNow = Sentaku(intBx).intNKJH(Cnt).intJnum
                        End If
                    Next Cnt
                    '全コマ数
                End If
                ' Skipping two rows leaves a blank row above each elective block.
                Line = Line + 2
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * Line
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("選択授業名", PFont, PBrush, PrintXY.X, PrintXY.Y)
                prnSColorSet(g, intBx)
                ' Only X changes, so the name and totals share the row set at 96; these X values
                ' add kaishiSNG.Width but not PrintBSSize.
                PrintXY.X = gintzahyoX * 6 + kaishiSNG.Width
                g.DrawString(Trim(Sentaku(intBx).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                ' Brush goes back to black so only the name is drawn with the brush prnSColorSet
                ' leaves.
                PBrush = Brushes.Black

                PrintXY.X = gintzahyoX * 12 + kaishiSNG.Width
                g.DrawString("　　授業時数：" & Cnt2 & "　　授業回数：" & Cnt1, PFont, PBrush, PrintXY.X, PrintXY.Y)

                Line = Line + 1

                ' Headers and data rows share the columns 1, 9, 17, 25, 33 and 40 times
                ' gintzahyoX, so changing one requires changing its pair.
                PrintXY.X = gintzahyoX * 1
                PrintXY.Y = gintzahyoY * Line
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("授業ID", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 9
                PrintXY.Y = gintzahyoY * Line
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("科目名", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 17
                PrintXY.Y = gintzahyoY * Line
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("先生名", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 25
                PrintXY.Y = gintzahyoY * Line
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("クラス名", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 33
                PrintXY.Y = gintzahyoY * Line
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("教室名", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 40
                PrintXY.Y = gintzahyoY * Line
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("授業時数(回数)", PFont, PBrush, PrintXY.X, PrintXY.Y)
                For Cnt = 1 To Sentaku(intBx).intCRLTMAX
                    Line = Line + 1

                    PrintXY.X = gintzahyoX * 1
                    PrintXY.Y = gintzahyoY * Line
                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                    ' Each column calls its colour setter with the matching CRLT index just before
                    ' drawing; the brush is reset to black at 179 for the counts.
                    prnJColorSet(g, Sentaku(intBx).CRLT(Cnt).intC, Sentaku(intBx).CRLT(Cnt).intR, Sentaku(intBx).CRLT(Cnt).intL, Sentaku(intBx).CRLT(Cnt).intT)
                    g.DrawString(Trim(Sentaku(intBx).JName(Cnt)), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PrintXY.X = gintzahyoX * 9
                    PrintXY.Y = gintzahyoY * Line
                    PrintXY = PrintXY + kaishiSNG + PrintBSSize

                    prnLColorSet(g, Sentaku(intBx).CRLT(Cnt).intL)
                    g.DrawString(Trim(Lesson(Sentaku(intBx).CRLT(Cnt).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PrintXY.X = gintzahyoX * 17
                    PrintXY.Y = gintzahyoY * Line
                    PrintXY = PrintXY + kaishiSNG + PrintBSSize

                    prnTColorSet(g, Sentaku(intBx).CRLT(Cnt).intT)
                    g.DrawString(Trim(Teach(Sentaku(intBx).CRLT(Cnt).intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PrintXY.X = gintzahyoX * 25
                    PrintXY.Y = gintzahyoY * Line
                    PrintXY = PrintXY + kaishiSNG + PrintBSSize

                    prnCColorSet(g, Sentaku(intBx).CRLT(Cnt).intC)
                    g.DrawString(Trim(Class_Renamed(Sentaku(intBx).CRLT(Cnt).intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PrintXY.X = gintzahyoX * 33
                    PrintXY.Y = gintzahyoY * Line
                    PrintXY = PrintXY + kaishiSNG + PrintBSSize

                    prnRColorSet(g, Sentaku(intBx).CRLT(Cnt).intR)
                    g.DrawString(Trim(Room(Sentaku(intBx).CRLT(Cnt).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PrintXY.X = gintzahyoX * 40
                    PrintXY.Y = gintzahyoY * Line
                    PrintXY = PrintXY + kaishiSNG + PrintBSSize

                    PBrush = Brushes.Black
                    Cnt1 = 0
                    SNow = 0
                    Cnt2 = 0
                    ' Per entry, only slots whose character i in jFlg is "○" are counted; jFlg
                    ' "○○×○" with intJnum 1,1,2,2 gives 3 periods and 2 sessions.
                    If Sentaku(intBx).numMAX > 0 Then
                        For i = 1 To Sentaku(intBx).numMAX
                            If Mid(Sentaku(intBx).CRLT(Cnt).jFlg, i, 1) = "○" Then
                                Cnt2 = Cnt2 + 1
                                If Sentaku(intBx).intNKJH(i).intJnum <> SNow Then
                                    Cnt1 = Cnt1 + 1
                                    SNow = Sentaku(intBx).intNKJH(i).intJnum
                                End If
                            End If
                        Next i
                        '全コマ数
                    End If
                    ' Right("  " & n, 2) pads single-digit counts to two characters so the columns
                    ' line up.
                    g.DrawString(Right("  " & Cnt2, 2) _
                     & "(" & Right("  " & Cnt1, 2) & "）", _
                  PFont, PBrush, PrintXY.X, PrintXY.Y)
                Next Cnt
            End If
            ' PrEndXY moves after every elective, selected or not, to two rows below the last
            ' drawn row; the optional comment is drawn there.
            PrEndXY = New PointF(kaishiSNG.Width, PrintXY.Y + gintzahyoY * 2)
        Next intBx

        If gintCMTFlg = 1 Then
            g.DrawString(gstrCMT, PFont, PBrush, PrEndXY.X, PrEndXY.Y)
        End If
        ' Only real printing ends the document and reports completion; a preview just returns.
        If GBolPrinter Then
            sEndDOC(PPEV)
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        Exit Sub
prnSenOptEnd:
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case DialogResult.Retry
                Resume
            Case DialogResult.Cancel
                Resume Next
        End Select

    End Sub

    ''' <summary>
    ''' Exports the same layout as prnSenOpt as comma-separated text, without page breaks or
    ''' colours.
    ''' </summary>
    Public Sub prnSenOptF()
        Dim sFILE As String
        Dim intAx As Integer, intBx As Integer, intCx As Integer
        Dim SCnt As Integer, SNow As Integer
        Dim JCnt As Integer, i As Integer


        sFILE = fstrGetPathName(-8, "選択授業の授業設定.txt")
        ' An empty path ends the export before any file is opened.
        If sFILE = "" Then Exit Sub

        Dim DEV As String = sFILE
        ' FreeFile supplies an unused file number for FileOpen, WriteLine and FileClose.
        intAx = FreeFile()
        ' The handler covers FileOpen and the writes below.
        On Error GoTo prnSenOptFerr
        FileOpen(intAx, DEV, OpenMode.Output)

        ' WriteLine writes its arguments comma-separated with strings in quotes, ending the line.
        WriteLine(intAx, "＜選択授業毎の授業設定＞")
        '選択授業時数回数
        For intBx = 1 To Define.gintSJyugyo
            If gintPrnOptSentaku(intBx) = 1 Then
                SNow = 0
                SCnt = 0
                JCnt = 0
                ' Same session counting as the printed heading row, so screen and file totals
                ' agree.
                If Sentaku(intBx).numMAX > 0 Then
                    For i = 1 To Sentaku(intBx).numMAX
                        JCnt = JCnt + 1
                        If Sentaku(intBx).intNKJH(i).intJnum <> SNow Then
                            SCnt = SCnt + 1
                            SNow = Sentaku(intBx).intNKJH(i).intJnum
                        End If
                    Next i
                    '全コマ数
                End If
                WriteLine(intAx, "選択授業名", " " & Trim(Sentaku(intBx).strName), "授業時数", CStr(JCnt), "授業回数", CStr(SCnt))
                WriteLine(intAx, "授業ID", "科目名", "先生名", "クラス名", "教室名", "授業時数", "授業回数") 'ヘッダー
                ' Each entry resets its counters and counts only its "○" slots, as in the printed
                ' rows.
                For intCx = 1 To Sentaku(intBx).intCRLTMAX
                    SCnt = 0
                    SNow = 0
                    JCnt = 0
                    If Sentaku(intBx).numMAX > 0 Then
                        For i = 1 To Sentaku(intBx).numMAX
                            If Mid(Sentaku(intBx).CRLT(intCx).jFlg, i, 1) = "○" Then
                                JCnt = JCnt + 1
                                If Sentaku(intBx).intNKJH(i).intJnum <> SNow Then
                                    SCnt = SCnt + 1
                                    SNow = Sentaku(intBx).intNKJH(i).intJnum
                                End If
                            End If
                        Next i
                        '全コマ数
                    End If

                    WriteLine(intAx, Trim(Sentaku(intBx).JName(intCx)), Trim(Lesson(Sentaku(intBx).CRLT(intCx).intL).strName), Trim(Teach(Sentaku(intBx).CRLT(intCx).intT).strName), Trim(Class_Renamed(Sentaku(intBx).CRLT(intCx).intC).strName), Trim(Room(Sentaku(intBx).CRLT(intCx).intR).strName), CStr(JCnt), CStr(SCnt))

                Next intCx
                ' A line holding a quoted space separates elective blocks.
                WriteLine(intAx, " ")
            End If
        Next intBx

        ' Closing stays inside the handler's scope so close errors get the same messages.
        FileClose(intAx)
        On Error GoTo 0
        If GBolTextFile Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        Exit Sub
prnSenOptFerr:
        ' Codes are Visual Basic runtime file errors; each shows a matching message, and only 68,
        ' 70 and 71 offer Retry.
        Select Case Err.Number
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 70
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) _
                   = DialogResult.Retry Then
                    ' Resume retries the failed statement. Cases without a retry show their message
                    ' and end the save.
                    Resume
                End If
            ' Retry resumes the failing statement; Cancel falls through to close the file and end.
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) _
                    = DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
        ' GoTo -1 clears the handled error so a new handler can take effect; Resume Next then lets
        ' FileClose fail silently, e.g. when the file never opened.
        On Error GoTo -1
        On Error Resume Next
        FileClose(intAx)
    End Sub

End Module
