' Exports the room timetable and draws the page frame for printing it. prnRomKekaRanTF writes the
' timetable to a text file: one header line of selected room names, then up to four rows for each
' day and hour. prnRomKekaRanTM draws one printed page's grid, title, page number and day/hour row
' labels. NewPage and sEndDOC move between pages and end the job. They share the globals
' gintPrintPage (the running page counter), PFont, PPen, PrintXY and the room selection
' WKintPrnOptRoom, whose element 0 holds the count and elements 1..n the room indexes.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.CompilerServices


Partial Module prin

#Region "印刷"
    ''' <summary>
    ''' Print-table record of four integers; only iNum is read here, as a count in element 0 and a
    ''' room index in the others.
    ''' </summary>
    Public Structure tprnTBL
        Dim iNum As Integer  'プリントテーブル用
        Dim iJUN As Integer  'プリントテーブル用
        Dim FLG As Integer  'プリントテーブル用
        Dim iCNT As Integer  'プリントテーブル用
        ''' <summary>
        ''' MemberwiseClone on a structure of four Integers yields an independent copy, so changing
        ''' the result leaves the source unchanged.
        ''' </summary>
        Public Function Clones() As tprnTBL
            Return CType(MemberwiseClone(), tprnTBL)
        End Function
    End Structure

#Region "教室の内容で印刷"
    ''' <summary>
    ''' Writes the selected rooms' timetable as a comma-delimited text file using the VB
    ''' Write/WriteLine record functions, where each Write adds one field and WriteLine ends the
    ''' record.
    ''' </summary>
    Sub prnRomKekaRanTF()
        Dim FPath As String, FNum As Integer, i, j, k, r, s, Lets As Integer
        Dim x, y As Integer
        Dim fname As String
        Dim putData As String

        ' An empty path means the user cancelled the file dialog, so nothing is written.
        FPath = fstrGetPathName(-8, "教室一覧.txt")

        'キャンセルした場合
        If FPath = "" Then Exit Sub

        ' A gintCLetters value of 6 is stored in intLetters as 99; any other value is copied
        ' unchanged.
        intLetters = gintCLetters
        If gintCLetters = 6 Then intLetters = 99


        '2014.10.04
        fname = FPath


        ' FileOpen and the writes up to FileClose are routed to ErrOpen.
        FNum = FreeFile()
        On Error GoTo ErrOpen
        FileOpen(FNum, fname, OpenMode.Output)
        WriteLine(FNum, "＜教室の授業時間割一覧＞")

        ' Header record: a fixed label, then one field per selected room in selection order, each
        ' prefixed with sPH.
        Write(FNum, "教室名 ")
        For i = 1 To WKintPrnOptRoom(0).iNum
            j = WKintPrnOptRoom(i).iNum
            Write(FNum, sPH & Trim(Room(j).strName))
        Next i
        WriteLine(FNum, "")
        ' Days form the outer loop and hours the inner loop, so the file runs day 1 hour 1, day 1
        ' hour 2, and so on.
        For x = 1 To gintDay
            For y = 1 To gintHour
                i = x : j = y
                s = ((i - 1) * 8) + j
                ' Lets is the output slot from 1 to 4. Each of the four blocks below is written in
                ' the slot equal to its gintRCflg entry. For example, with gintRCflg(1)=2 and
                ' gintRCflg(2)=1, the fstrJST row comes first and carries the label, and the
                ' fstrJSL row follows with a blank label. A block whose flag is outside 1..4 is
                ' never written.
                For Lets = 1 To 4
                    If gintRCflg(1) = Lets Then
                        ' The first field is a label only in slot 1: the band number when bands
                        ' are on and it is above 0, otherwise the date or day name plus the hour.
                        ' Later slots get a single space so that columns line up.
                        If gintOBIFLG > 0 Then
                            If gintobiNum(i, j) > 0 And Lets = 1 Then
                                Write(FNum, CStr(gintobiNum(i, j)))
                            Else
                                Write(FNum, " ")
                            End If
                        Else
                            If Lets = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FNum, Trim(gstrCSVDATE(x)) & " " & Trim(gstrHour(y)))
                                Else
                                    Write(FNum, Trim(gstrDay(x)) & " " & Trim(gstrHour(y)))
                                End If
                            Else
                                Write(FNum, " ")
                            End If
                        End If

                        ' Each selected room adds one cell, formatted from that room's entry for
                        ' this day and hour.
                        If WKintPrnOptRoom(0).iNum > 0 Then
                            For k = 1 To WKintPrnOptRoom(0).iNum
                                r = WKintPrnOptRoom(k).iNum
                                putData = fstrJSL(InRoom2020(r).DDHH(i)(j), r, 2)
                                Write(FNum, sPH & Trim(putData))
                            Next k
                        End If
                        WriteLine(FNum, "")
                    End If

                    ' Same layout as the block above, but the cells come from fstrJST.
                    If gintRCflg(2) = Lets Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(i, j) > 0 And Lets = 1 Then
                                Write(FNum, CStr(gintobiNum(i, j)))
                            Else
                                Write(FNum, " ")
                            End If
                        Else
                            If Lets = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FNum, Trim(gstrCSVDATE(x)) & " " & Trim(gstrHour(y)))
                                Else
                                    Write(FNum, Trim(gstrDay(x)) & " " & Trim(gstrHour(y)))
                                End If
                            Else
                                Write(FNum, " ")
                            End If
                        End If

                        If WKintPrnOptRoom(0).iNum > 0 Then
                            For k = 1 To WKintPrnOptRoom(0).iNum
                                r = WKintPrnOptRoom(k).iNum
                                putData = fstrJST(InRoom2020(r).DDHH(i)(j), r, 2)
                                Write(FNum, sPH & Trim(putData))
                            Next k
                        End If
                        WriteLine(FNum, "")
                    End If

                    ' gintRCflg(4) is tested before gintRCflg(3). The order only matters when two
                    ' flags share the same slot, and then the fstrJSC row comes first.
                    If gintRCflg(4) = Lets Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(i, j) > 0 And Lets = 1 Then
                                Write(FNum, CStr(gintobiNum(i, j)))
                            Else
                                Write(FNum, " ")
                            End If
                        Else
                            If Lets = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FNum, Trim(gstrCSVDATE(x)) & " " & Trim(gstrHour(y)))
                                Else
                                    Write(FNum, Trim(gstrDay(x)) & " " & Trim(gstrHour(y)))
                                End If
                            Else
                                Write(FNum, " ")
                            End If
                        End If

                        If WKintPrnOptRoom(0).iNum > 0 Then
                            For k = 1 To WKintPrnOptRoom(0).iNum
                                r = WKintPrnOptRoom(k).iNum
                                putData = fstrJSC(InRoom2020(r).DDHH(i)(j), r, 2)
                                Write(FNum, sPH & Trim(putData))
                            Next k
                        End If
                        WriteLine(FNum, "")
                    End If

                    ' Same layout again, with cells from fstrJJSS.
                    If gintRCflg(3) = Lets Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(i, j) > 0 And Lets = 1 Then
                                Write(FNum, CStr(gintobiNum(i, j)))
                            Else
                                Write(FNum, " ")
                            End If
                        Else
                            If Lets = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FNum, Trim(gstrCSVDATE(x)) & " " & Trim(gstrHour(y)))
                                Else
                                    Write(FNum, Trim(gstrDay(x)) & " " & Trim(gstrHour(y)))
                                End If
                            Else
                                Write(FNum, " ")
                            End If
                        End If

                        If WKintPrnOptRoom(0).iNum > 0 Then
                            For k = 1 To WKintPrnOptRoom(0).iNum
                                r = WKintPrnOptRoom(k).iNum
                                putData = fstrJJSS(InRoom2020(r).DDHH(i)(j), r, 2)
                                Write(FNum, sPH & Trim(putData))
                            Next k
                        End If
                        WriteLine(FNum, "")
                    End If
                Next Lets

            Next y
        Next x

        ' ErrOpen closes the file on the error path.
        FileClose(FNum)
        On Error GoTo 0
        ' The completion message appears only on success and only when GBolTextFile is set.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        Exit Sub

ErrOpen:

        ' Each file error code gets its own message. Codes 70, 68 and 71 offer Retry, which
        ' re-runs the failing statement. Every other case falls through to close the file and
        ' leave.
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
                ' Retry uses Resume to run the failed statement again, and Cancel leaves.
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Retry Then Resume
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Retry Then Resume
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
        ' Clearing the active error lets the new Resume Next take effect, so FileClose cannot
        ' raise again when the file never opened.
        On Error GoTo -1
        On Error Resume Next
        FileClose(FNum)
    End Sub
    ''' <summary>
    ''' Draws the fixed parts of one timetable page: the grid, the title, the page number, the
    ''' room-name heading, and a label for each day/hour row. It starts with day number Youbi and
    ''' covers at most gintPageYobiSu days.
    ''' </summary>
    Private Sub prnRomKekaRanTM(ByRef PPEV As PrintPageEventArgs, ByRef Youbi As Integer)
        Dim prnOBJ As Graphics
        Dim x, y As Integer
        Dim i As Integer
        Dim ranNUM As Integer
        Dim GYOU As Integer

        prnOBJ = PPEV.Graphics

        ' A True comparison is -1 in VB, so subtracting it counts the gintRPflg entries above 0.
        ' For example, flags 1,0,2,0 give ranNUM = 2, which is the number of text lines in each
        ' grid row.
        ranNUM = 0
        For i = 1 To 4
            ranNUM = ranNUM - (gintRPflg(i) > 0)        '2007.10.15 
        Next i

        '教室ごとのページ計算
        GYOU = Int(WKintPrnOptRoom(0).iNum / gintPageClsSu) - ((WKintPrnOptRoom(0).iNum Mod gintPageClsSu) > 0)
        ' i becomes the number of room columns on this page. Every GYOU-th page holds the last,
        ' possibly short, group. With 25 rooms, 10 per page and GYOU = 3, pages 1 and 2 get 10
        ' columns and page 3 gets 5. A remainder of 0 means a full last group.
        If gintPageClsSu > WKintPrnOptRoom(0).iNum Then
            i = WKintPrnOptRoom(0).iNum
        Else
            If gintPrintPage Mod GYOU <> 0 Then
                i = gintPageClsSu
            Else
                i = WKintPrnOptRoom(0).iNum Mod gintPageClsSu
                If i = 0 Then
                    i = gintPageClsSu
                End If
            End If
        End If

        ' The grid starts two text lines below the page origin. Each column is gintLetters
        ' characters wide plus 2, and each row is ranNUM lines tall plus 2.
        SenDraw4(PPEV, kaishiSNG.Width, kaishiSNG.Height + (gintzahyoY * 2), gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * ranNUM + 2, gintPageYobiSu, i)

        '2007.11.05
        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
        gBakFontSize = PFont.Size
        ' Shrinks the font by 20% per step until the estimated title width (font size times title
        ' length plus 12) fits in 80% of the page width. The original size is kept in
        ' gBakFontSize.
        While (PFont.Size * (Len(gstrTitles) + 12) * 1) > (PPEV.PageBounds.Width * 0.8)
            SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style))
        End While
        gHEADFontSize = PFont.Size
        ' The heading text is printed only when gintNNoPage is 0. Otherwise the bare title appears
        ' only if gintNNoPageN is set.
        If gintNNoPage = 0 Then
            prnOBJ.DrawString("＜教室の授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        Else
            If gintNNoPage <> 0 And gintNNoPageN <> 0 Then
                prnOBJ.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If

        ' The page number sits four fifths of the way across the width to the right of the left
        ' margin, which is scaled by 0.254.
        PrintXY.X = ((PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 0.254)) / 5 * 4) + (PPEV.PageSettings.Margins.Left * 0.254) 'X軸への移動
        PrintXY.Y = 0
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
        If GBolPrinter Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                prnOBJ.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                prnOBJ.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If
        ' The body text is drawn at the pre-shrink size.
        SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))

        PrintXY.X = PPen.Width
        ' With two or more lines per row, the room-name heading moves down one line.
        If ranNUM > 1 Then
            PrintXY.Y = (gintzahyoY * 3) + (PPen.Width * 2)
        Else
            PrintXY.Y = (gintzahyoY * 2) + (PPen.Width * 2)
        End If
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
        '2013.03.05
        If gintLetters > 2 Then
            SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                prnOBJ.DrawString("教室名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                prnOBJ.DrawString("　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
        End If

        For y = 1 To gintPageYobiSu

            ' The last page may hold fewer days than gintPageYobiSu; drawing stops at the first
            ' day past gintDay.
            If y + Youbi - 1 > gintDay Then
                Exit Sub
            End If
            For x = 1 To gintHour
                ' Rows are counted continuously across days below a two-line header. For example,
                ' with gintHour = 6, gintzahyoY = 10 and ranNUM = 2, each row is 22 high, so day 2
                ' hour 3 lands at (6 + 3) * 22 + 20 + 1 = 219 before the page offset is added.
                PrintXY.Y = ((y - 1) * gintHour) * (gintzahyoY * ranNUM + 2) + (x * (gintzahyoY * ranNUM + 2)) + (gintzahyoY * 2) + 1 'Y軸への移動
                ' In band mode only the band number is printed, and nothing at all when it is 0.
                If gintOBIFLG > 0 Then '2005.09.17
                    i = gintobiNum(Youbi + y - 1, x)        '2007.10.15
                    If i > 0 Then
                        PrintXY.X = 1 + PFont.Size * gintLetters * 7
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        prnOBJ.DrawString(CStr(i), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    ' With two or more lines per row, sYoubiDate draws the day label on the first
                    ' line and the hour name goes one line lower.
                    If ranNUM > 1 Then
                        PrintXY.X = 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        '2007.10.25
                        sYoubiDate(prnOBJ, y + Youbi - 1)
                        PrintXY.X = 1 + PFont.Size * gintLetters
                        PrintXY.Y = ((y - 1) * gintHour) * (gintzahyoY * ranNUM + 2) + (x * (gintzahyoY * ranNUM + 2)) + (gintzahyoY * 3) + 1 'Y軸への移動
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        prnOBJ.DrawString(Trim(gstrHour(x)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        PrintXY.X = 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        ' With one line per row, the day name is cut to gintLetters - 1 characters
                        ' and the hour is appended on the same line.
                        prnOBJ.DrawString(fstrMoji(gstrDay(y + Youbi - 1), gintLetters - 1, 1) & Trim(gstrHour(x)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If

            Next x
        Next y
    End Sub
#End Region

#Region ""
    ''' <summary>
    ''' Marks the document finished and clears the preview-page flag. Any exception here is
    ''' swallowed.
    ''' </summary>
    Sub sEndDOC(ByRef PPEV As PrintPageEventArgs)
        Try

            GBolViewPage = False
            PPEV.HasMorePages = False
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The caller should keep drawing while this returns True. PPEV and prnOBJ are ByRef and come
    ''' back pointing at the new page.
    ''' </summary>
    ''' <summary>
    ''' Under Mono the printer or preview page context travels in the internal
    ''' PrintPageEventArgs.GraphicsContext, which the next OnEndPage needs; a rebuilt PPEV takes it
    ''' from the old one. The .NET Framework has no such member, so there this does nothing.
    ''' </summary>
    Private Sub CarryPrintContext(ByVal fromArgs As PrintPageEventArgs, ByVal toArgs As PrintPageEventArgs)
        Dim p As PropertyInfo = GetType(PrintPageEventArgs).GetProperty("GraphicsContext", BindingFlags.Instance Or BindingFlags.NonPublic)
        If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(toArgs, p.GetValue(fromArgs, Nothing), Nothing)
    End Sub

    ''' <summary>
    ''' Advances gintPrintPage and either wipes the current page or swaps PPEV and prnOBJ for a
    ''' fresh page from the print controller. With a SomePages range of 3 to 5, calls at counter 1
    ''' and 2 only clear, calls at 3 and 4 start real pages, and the call at 5 returns False.
    ''' </summary>
    Public Function NewPage(ByRef PPEV As PrintPageEventArgs, ByRef prnOBJ As Graphics) As Boolean
        If GBolPrinter Then
            ' A page before the range start is drawn and then erased, so the same physical page is
            ' reused until the range begins.
            If gintPrintPage < gintPrintFrPage AndAlso gintPrintRange = PrintRange.SomePages Then
                gintPrintPage = gintPrintPage + 1
                PPEV.Graphics.Clear(Color.White)
                Return True
            Else
                ' Reaching the range end returns False, which signals the caller to stop drawing.
                If gintPrintPage >= gintPrintToPage AndAlso gintPrintRange = PrintRange.SomePages Then
                    gintPrintPage = gintPrintPage + 1
                    Return False
                Else
                    gintPrintPage = gintPrintPage + 1
                    ' Ends the current page, then asks the controller for the next page's
                    ' Graphics, which replaces the caller's prnOBJ.
                    mdi2020.Instance.pdPrinter.PrintController.OnEndPage(mdi2020.Instance.pdPrinter, PPEV)
                    prnOBJ = mdi2020.Instance.pdPrinter.PrintController.OnStartPage(mdi2020.Instance.pdPrinter, PPEV)

                    Dim oldPPEV As PrintPageEventArgs = PPEV
                    ' The new arguments reuse the old bounds and a cloned PageSettings.
                    ' CarryPrintContext must run before the next OnEndPage on this PPEV.
                    PPEV = New PrintPageEventArgs(prnOBJ, PPEV.MarginBounds, PPEV.PageBounds, PPEV.PageSettings.Clone)
                    CarryPrintContext(oldPPEV, PPEV)

                    '2014.06.05
                    PPen = New Pen(Color.Black)

                    prnInit(PPEV)
                    Return True
                End If
            End If
        Else
            ' Preview path: the page is still swapped, but HasMorePages is set False first.
            GBolViewPage = False
            gintPrintPage = gintPrintPage + 1
            PPEV.HasMorePages = False
            mdi2020.Instance.pdPrinter.PrintController.OnEndPage(mdi2020.Instance.pdPrinter, PPEV)
            prnOBJ = mdi2020.Instance.pdPrinter.PrintController.OnStartPage(mdi2020.Instance.pdPrinter, PPEV)

            Dim oldPPEV As PrintPageEventArgs = PPEV
            PPEV = New PrintPageEventArgs(prnOBJ, PPEV.MarginBounds, PPEV.PageBounds, PPEV.PageSettings.Clone)
            CarryPrintContext(oldPPEV, PPEV)
            prnInit(PPEV)
            PPen = New Pen(Color.Black)
            NewPage = True
            ' GBolViewPage is set only when the counter reaches the page chosen for viewing.
            If gintPrintPage = gintViewPage Then
                GBolViewPage = True
            End If
            ' gintMAXPage records the highest page reached during preview.
            gintMAXPage = gintPrintPage
        End If
    End Function
#End Region

#End Region


End Module
