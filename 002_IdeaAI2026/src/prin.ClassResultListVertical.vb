' Draws a timetable of classes onto print pages: classes run across the page as columns, and days
' run down it. Each day is split into its periods, and each period cell holds up to four text rows
' (lesson, teacher, class-lesson name, room). The routine first sizes the font and works out how
' many days and how many class columns fit on a page. It then walks day groups, classes, days and
' periods, calling NewPage and prnInit to begin each further page and subHutoCls and
' prnClsKekaRanTM to draw headings. Layout state is shared with those helpers through module-level
' values such as PFont, PBrush, PrintXY and the gint settings. Printing ends at ERR_, which closes
' the document, and any runtime error goes to a retry-or-cancel prompt.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports System.Drawing.Printing

Partial Module prin


'プリントフォント．初期設定処理


Public Sub prnClsKekaRanT(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
    Dim kh As Integer
    Dim kyouymin As Integer
    Dim yymin As Integer
    Dim firstDay As Integer
    Dim ichi As Integer
    Dim id As Integer
    Dim e1 As Integer
    Dim dno1 As Integer
    Dim strK_KJ As String
    Dim intg As Integer
    Dim ix As Integer
    Dim iy As Integer
    Dim ipage As Integer
    Dim pteki As Integer
    Dim i3 As Integer
    Dim csize As Single

    Dim graph As Graphics

    graph = PPEV.Graphics
    On Error GoTo printERR01

    'フォントサイズを記録
    csize = PFont.Size
    ' The page counter restarts at 1 on each call, and the page-range checks after NewPage compare
    ' against it.
    gintPrintPage = 1

    Dim s As Integer
    Dim m As Integer
    Dim strS As String
    Dim J1415 As Integer
    Dim J1416 As Integer


    Dim w_tf_MS As Integer

    ' Counts how many of the four items have a position set, which gives the number of text rows
    ' in a period cell. CShort(True) is -1, so subtracting it adds one: flags of 2, 0, 1, 3 give
    ' 3.
    w_tf_MS = 0
    For i3 = 1 To 4
        w_tf_MS = w_tf_MS - CShort(gintCPflg(i3) > 0)
    Next i3

    ' Number of classes chosen for printing; entries 1 to this count of WKintPrnOptClass hold the
    ' class indexes.
    j1415 = WKintPrnOptClass(0).iNum

    '１行で14文字の場合，２列で印刷します．
    If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
        Call prnITIRANSizeT(j1415, w_tf_MS, PPEV)
    Else
        ' Outside the two-column or wide mode, the item font size is simply the configured result
        ' font size.
        gintIFontSize = gintRFontSize
    End If

    ' If prnInit returns true, the font goes back to the size saved above and nothing is drawn.
    If prnInit(PPEV) Then
        PFont = New Font(PFont.FontFamily, csize, PFont.Style)
        Exit Sub
    End If

    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style) 'プリントフォント

    ' Days per page equals the page height, minus the margin (divided by 0.127) and the heading
    ' rows, divided by the height of one day block. For example, height 1100, margin 0, zahyoY 20,
    ' three rows and 6 hours give (1100-60-40)/62/6 = 2.69, so 2 days.
    gintPageYobiSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.127F - gintzahyoY * w_tf_MS - gintzahyoY * 2) / (gintzahyoY * w_tf_MS + 2) / gintHour)
    ' At least one day per page, and never more days than exist, so the outer loop always
    ' advances.
    If gintPageYobiSu = 0 Then gintPageYobiSu = 1
    If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay

    If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
        ' Class columns per page: usable width divided by the column width (gintLetters characters
        ' plus 2). The trailing -1 keeps column 0, since classes start at pteki 1. Here the Double
        ' goes straight into \, which rounds it, so 13.6 becomes 14, minus 1 is 13.
        gintPageClsSu = (((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) \ 1) - 1
    Else
        ' Same as above, but Int truncates first, so 13.6 becomes 13, minus 1 is 12.
        gintPageClsSu = (Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) \ 1) - 1
    End If

    ' Guards against a zero column count so that the page-break test below can be met.
    If gintPageClsSu = 0 Then gintPageClsSu = 1

    ichi = 0
    yymin = 0

    'Ｙ軸方向プリント単位ページ
    For firstDay = 1 To gintDay Step gintPageYobiSu
        'Ｘ軸方向クラス数
        pteki = 0

        'クラス数分のループ　スタート
        If WKintPrnOptClass(0).iNum > 0 Then
            '＜クラス数分のループ＞
            For s = 1 To WKintPrnOptClass(0).iNum
                PBrush = Brushes.Black

                ' s is the position in the print list and m is the class index used in all the
                ' Define lookups.
                m = WKintPrnOptClass(s).iNum

                PBrush = Brushes.Black

                ' Column slot for this class on the current page; it is reset to 0 for each day
                ' group.
                pteki = pteki + 1  '縦の積み重ね数

                '１頁枚数を超えるときと改頁フラグが１の時、改頁
                If yymin = 1 Then
                    ' A new page begins when the column slots run out, or when ichi is 1, which is
                    ' set after each day group so every further day group starts on a fresh page.
                    If gintPageClsSu < pteki Or ichi = 1 Then
                        NewP = NewPage(PPEV, graph)
                        ' When printing a page range, drawing stops once the page counter has
                        ' passed the last requested page.
                        If Not NewP AndAlso GBolPrinter AndAlso gintPrintRange = PrintRange.SomePages Then
                            If gintPrintPage > gintPrintToPage Then
                                GoTo ERR_
                            End If
                        ElseIf Not NewP AndAlso Not GBolPrinter Then
                            ' In preview, the drawing jumps to the document end only on the last
                            ' page. Otherwise this call returns with the page incomplete.
                            If gintPrintPage = gintMAXPage Then
                                GoTo ERR_
                            End If
                            Exit Sub
                        End If

                        ' As on the first call, a failed page set-up stops drawing; i3 is only reused as scratch.
                        i3 = prnInit(PPEV)
                        If i3 <> 0 Then Exit Sub
                        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style) 'プリントフォント

                        ' The drawing origin is reset so the new page is laid out from its
                        ' top-left offset.
                        PrintXY.X = 0 : PrintXY.Y = 0
                        ichi = 0

                        ' This class becomes the first column of the new page.
                        pteki = 1
                        subHutoCls(s) ' 頁またぎの表題印刷
                        Call prnClsKekaRanTM(PPEV, firstDay)
                    End If
                Else
                    ' The first class of the whole run draws the headings for day 1 without
                    ' calling NewPage, since the current page is still empty.
                    yymin = 1
                    subHutoCls(s)  ' 頁またぎの表題印刷
                    Call prnClsKekaRanTM(PPEV, 1)
                End If

                'クラス名称編集
                PrintXY.X = (gintzahyoX * gintLetters + 2) * pteki + 1
                Call prnCColorSet(graph, m)


                ' Saves the current size so each shrink below can be undone afterwards.
                csize = PFont.Size

                Select Case gintprnRYAKUM
                    Case 0
                        strS = Trim(Define.Class_Renamed(m).strName)
                    Case 1
                        strS = Trim(Define.Class_Renamed(m).strName1)
                    Case 2
                        strS = Trim(Define.Class_Renamed(m).strName2)
                End Select

                ' Names longer than the column are drawn with a scaled-down font: 4 letters and a
                ' 6-character name turn size 12 into 8.
                If gintLetters < Len(strS) Then
                    PFont = New Font(PFont.FontFamily, csize * gintLetters / Len(strS), PFont.Style)
                End If

                ' With more than two rows per cell, the class name sits one row lower, leaving
                ' room for the second heading line.
                If w_tf_MS > 2 Then
                    PrintXY.Y = gintzahyoY * 3 + (PPen.Width * 2)
                Else
                    PrintXY.Y = gintzahyoY * 2 + (PPen.Width * 2)
                End If

                ' Every drawing position is shifted by the page start offset plus PrintBSSize.
                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)


                graph.DrawString(strS, PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名称

                ' Restores the full font size after a possible shrink.
                PFont = New Font(PFont.FontFamily, csize, PFont.Style)

                ' A second heading line (strZoku3) is drawn only when cells have at least two
                ' rows. It sits one row below the name: row 4 instead of 3 when there are more
                ' than two rows.
                If w_tf_MS > 1 Then
                    PrintXY.X = (gintzahyoX * gintLetters + 2) * pteki + 1
                    ' PFont was reset to csize just above, so the size-difference term is zero
                    ' here.
                    PrintXY.Y = gintzahyoY * (3 - CShort(w_tf_MS > 2)) + 2 - ((PFont.Size - csize) * 1)

                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                    If gintLetters < Len(Trim(Define.Class_Renamed(m).strZoku3)) Then
                        PFont = New Font(PFont.FontFamily, csize * gintLetters / Len(Trim(Define.Class_Renamed(m).strZoku3)), PFont.Style)
                    End If

                    graph.DrawString(Trim(Define.Class_Renamed(m).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y) 'クラス名称3
                End If
                PFont = New Font(PFont.FontFamily, csize, PFont.Style)

                PBrush = Brushes.Black

                ' Counts the days already placed on this page, so each day block is stacked below
                ' the previous one.
                ipage = 0
                'Ｙ軸方向日数
                For iy = firstDay To firstDay + gintPageYobiSu - 1

                    id = iy

                    ' The last day group can be short; days beyond gintDay are skipped.
                    If id > gintDay Then
                        Exit For
                    End If

                    ipage = ipage + 1

                    'Ｙ軸方向予備数(時限数)
                    For ix = 1 To gintHour
                        kyouymin = (id - 1) * 8 + ix

                        ' A first-entry option above 29 sets kh to 1. This makes e1 an index into
                        ' Define.Sentaku; otherwise e1 indexes Define.JUGYO.
                        If Define2.InClass2020(m).DDHH(id)(ix).IntNKJH_AR(1).intHOPT > 29 Then
                            kh = 1
                        Else
                            kh = 0
                        End If

                        e1 = Define2.InClass2020(m).DDHH(id)(ix).IntNKJH_AR(1).intNum
                        dno1 = Define2.InClass2020(m).DDHH(id)(ix).IntNKJH_AR(1).intKnum
                        strK_KJ = fstrKakuStar(Define2.InClass2020(m).DDHH(id)(ix).IntNKJH_AR(1).intHOPT)

                        ' The result of this call picks the font emphasis for the slot through
                        ' FontBI.
                        intg = ItteModosi.sItteModosiTZN(kh + 1, e1, 0, id, ix, False, 0)


                        FontBI(CShort(intg))

                        '教・学・時名称印刷　スタート
                        For J1416 = 1 To 4

                            If gintCPflg(1) = J1416 Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * pteki + 1
                                ' Y = (day on page - 1) * block height * hours + cell height *
                                ' period + zahyoY * (1 + row) + 1. With zahyoY 20, three rows, 6
                                ' hours, second day, period 3 and row 2: 372 + 186 + 20 + 40 + 1 =
                                ' 619.
                                PrintXY.Y = (ipage - 1) * (gintzahyoY * w_tf_MS + 2) * gintHour + (gintzahyoY * w_tf_MS + 2) * ix + gintzahyoY + gintzahyoY * J1416 + 1
                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                ' クラス行事がある時は、＊印
                                Call subPrnStar(graph, strK_KJ)
                                ' 専科フラグによる、枠色指定
                                If kh = 1 And gintSenflg = 1 Then
                                    ' With the special-subject flag set, selection entries are
                                    ' drawn by subSenPRN instead of printing a name here.
                                    subSenPRN(PPEV, gintzahyoY + 2, e1, 2, dno1, 3, m)   '教科内容印字サブ
                                ElseIf kh = 1 Then
                                    Call prnSColorSet(graph, e1)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            graph.DrawString(fstrMoji(Define.Sentaku(e1).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                        Case 1
                                            graph.DrawString(fstrMoji(Define.Sentaku(e1).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                        Case 2
                                            graph.DrawString(fstrMoji(Define.Sentaku(e1).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                    End Select
                                Else
                                    ' An ordinary lesson shows the lesson subject from the first
                                    ' CRLT entry of the JUGYO record.
                                    Call prnLColorSet(graph, Define.JUGYO(e1).CRLT(0).intL)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            graph.DrawString(fstrMoji(Define.Lesson(JUGYO(e1).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '授業に指定された授業科目の名称
                                        Case 1
                                            graph.DrawString(fstrMoji(Define.Lesson(JUGYO(e1).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            graph.DrawString(fstrMoji(Define.Lesson(JUGYO(e1).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If

                            If gintCPflg(2) = J1416 Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * pteki + 1
                                PrintXY.Y = (ipage - 1) * (gintzahyoY * w_tf_MS + 2) * gintHour + (gintzahyoY * w_tf_MS + 2) * ix + gintzahyoY + gintzahyoY * J1416 + 1
                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                ' クラス行事がある時は、＊印
                                Call subPrnStar(graph, strK_KJ)

                                If kh = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, gintzahyoY + 2, e1, 1, dno1, 3, m)   '教科内容印字サブ
                                ElseIf kh = 1 Then
                                    ' For a selection, the first CRLT entry is used whose class is
                                    ' m and whose jFlg character at position dno1 is "○". If no
                                    ' entry matches, the row stays blank.
                                    For i3 = 1 To Sentaku(e1).intCRLTMAX
                                        If Sentaku(e1).CRLT(i3).intC = m And Mid(Sentaku(e1).CRLT(i3).jFlg, dno1, 1) = "○" Then
                                            Call prnTColorSet(graph, Sentaku(e1).CRLT(i3).intT)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    graph.DrawString(fstrMoji(Define.Teach(Sentaku(e1).CRLT(i3).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                                Case 1
                                                    graph.DrawString(fstrMoji(Define.Teach(Sentaku(e1).CRLT(i3).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                                Case 2
                                                    graph.DrawString(fstrMoji(Define.Teach(Sentaku(e1).CRLT(i3).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                            End Select
                                            Exit For
                                        End If
                                    Next i3
                                Else
                                    ' An ordinary lesson shows the teacher from the first CRLT
                                    ' entry.
                                    Call prnTColorSet(graph, Define.JUGYO(e1).CRLT(0).intT)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            graph.DrawString(fstrMoji(Define.Teach(JUGYO(e1).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '先生に指定された授業科目の名称
                                        Case 1
                                            graph.DrawString(fstrMoji(Define.Teach(JUGYO(e1).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            graph.DrawString(fstrMoji(Define.Teach(JUGYO(e1).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If

                            If gintCPflg(4) = J1416 Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * pteki + 1
                                PrintXY.Y = (ipage - 1) * (gintzahyoY * w_tf_MS + 2) * gintHour + (gintzahyoY * w_tf_MS + 2) * ix + gintzahyoY + gintzahyoY * J1416 + 1
                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                ' クラス行事がある時は、＊印
                                Call subPrnStar(graph, strK_KJ)

                                If kh = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, gintzahyoY + 2, e1, 4, dno1, 3, m)   '教科内容印字サブ
                                ElseIf kh = 1 Then
                                    ' Room lookup uses the same first-match rule as the teacher
                                    ' row above.
                                    For i3 = 1 To Define.Sentaku(e1).intCRLTMAX
                                        If Define.Sentaku(e1).CRLT(i3).intC = m And Mid(Define.Sentaku(e1).CRLT(i3).jFlg, dno1, 1) = "○" Then
                                            Call prnRColorSet(graph, Define.Sentaku(e1).CRLT(i3).intR)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    graph.DrawString(fstrMoji(Define.Room(Define.Sentaku(e1).CRLT(i3).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                                Case 1
                                                    graph.DrawString(fstrMoji(Define.Room(Define.Sentaku(e1).CRLT(i3).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                                Case 2
                                                    graph.DrawString(fstrMoji(Define.Room(Define.Sentaku(e1).CRLT(i3).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                            End Select
                                            Exit For
                                        End If
                                    Next i3
                                Else
                                    Call prnRColorSet(graph, Define.JUGYO(e1).CRLT(0).intR)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            graph.DrawString(fstrMoji(Define.Room(JUGYO(e1).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '教室に指定された授業科目の名称
                                        Case 1
                                            graph.DrawString(fstrMoji(Define.Room(JUGYO(e1).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            graph.DrawString(fstrMoji(Define.Room(JUGYO(e1).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If

                            ' The class-lesson row starts from a black brush before prnJColorSet
                            ' picks its colour.
                            PBrush = Brushes.Black

                            If gintCPflg(3) = J1416 Then
                                PrintXY.X = (gintzahyoX * gintLetters + 2) * pteki + 1
                                PrintXY.Y = (ipage - 1) * (gintzahyoY * w_tf_MS + 2) * gintHour + (gintzahyoY * w_tf_MS + 2) * ix + gintzahyoY + gintzahyoY * J1416 + 1
                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                ' クラス行事がある時は、＊印
                                Call subPrnStar(graph, strK_KJ)

                                ' The class-lesson row has no special-subject branch. A matching
                                ' selection entry prints its own JName, and a lesson prints the
                                ' JUGYO name.
                                If kh = 1 Then
                                    For i3 = 1 To Define.Sentaku(e1).intCRLTMAX
                                        If Define.Sentaku(e1).CRLT(i3).intC = m And Mid(Define.Sentaku(e1).CRLT(i3).jFlg, dno1, 1) = "○" Then
                                            Call prnJColorSet( _
                                                graph, _
                                                Define.Sentaku(e1).CRLT(i3).intC, Define.Sentaku(e1).CRLT(i3).intR, _
                                                Define.Sentaku(e1).CRLT(i3).intL, Define.Sentaku(e1).CRLT(i3).intT)
                                            graph.DrawString(fstrMoji(Define.Sentaku(e1).JName(i3), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y) '科目名称
                                            Exit For
                                        End If
                                    Next i3
                                Else
                                    Call prnJColorSet( _
                                        graph, _
                                        Define.JUGYO(e1).CRLT(0).intC, Define.JUGYO(e1).CRLT(0).intR, _
                                        Define.JUGYO(e1).CRLT(0).intL, Define.JUGYO(e1).CRLT(0).intT)
                                    graph.DrawString(fstrMoji(Define.JUGYO(e1).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            End If
                        Next J1416

                        ' Undoes the per-slot emphasis from FontBI, setting the style back to the
                        ' configured bold and italic flags. And binds tighter than Or, so each
                        ' flag is masked by its own style bit.
                        SetPFont(New Font(PFont.FontFamily, PFont.SizeInPoints, CType(FontStyle.Regular Or FontStyle.Bold And gstrRFontBold Or FontStyle.Italic And gstrRFontItalic, FontStyle)))

                        '仮授業（斜め線）の印刷
                        If gintPrintNaname = 0 Then
                            ' When diagonal marking is on (gintPrintNaname 0) and the class option
                            ' for the slot is 0 or 90 and above, a line is drawn. It runs from
                            ' this cell's top-left corner to the matching corner one column right
                            ' and one period down.
                            If (Define.Class_Renamed(m).iOPT.iNM(id, ix) = 0) Or (Define.Class_Renamed(m).iOPT.iNM(id, ix) >= 90) Then
                                graph.DrawLine(PPen, (gintzahyoX * gintLetters + 2) * pteki + kaishiSNG.Width, (ipage - 1) * (gintzahyoY * w_tf_MS + 2) * gintHour + (gintzahyoY * w_tf_MS + 2) * ix + gintzahyoY * 2 + kaishiSNG.Height, (gintzahyoX * gintLetters + 2) * (pteki + 1) + kaishiSNG.Width, (ipage - 1) * (gintzahyoY * w_tf_MS + 2) * gintHour + (gintzahyoY * w_tf_MS + 2) * (ix + 1) + gintzahyoY * 2 + kaishiSNG.Height)
                            End If
                        End If
                    Next ix
                Next iy
            Next s
        End If

        '頁またぎ印刷のためのチェックフラグを書き換え
        ichi = 1
    Next firstDay

' Reached after the last day group or by a jump when page-range or preview limits are hit.
ERR_:
    If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
        'プリント委員会メッセージ印字

        PrintXY.Y = (ipage - 1) * (gintzahyoY * w_tf_MS + 2) * gintHour + (gintzahyoY * w_tf_MS + 2) * ix + gintzahyoY + gintzahyoY + 1
        PrintXY.X = kaishiSNG.Width

        graph.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
    End If

    ' The document is closed only here, so each path that finishes printing must pass through this
    ' label.
    sEndDOC(PPEV)
    PBrush = Brushes.Black
    If GBolPrinter Then

        MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")

    End If
    Exit Sub
' Runtime errors from drawing end up here. Retry re-runs the failing statement through Resume, and
' Cancel leaves without closing the document.
printERR01:
    Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
        Case DialogResult.Retry
            Resume
        Case DialogResult.Cancel
            Exit Sub

    End Select
End Sub
End Module
