' Draws a per-teacher timetable list onto print pages. Each selected teacher gets a block of Lny
' text rows: the teacher's name (and affiliation when Lny > 1) on the left, a cell for every
' period of every day in the middle, and period totals on the right. Each cell can show up to four
' items (lesson, class, jugyo name, room), and gintTPflg decides which sub-row each item uses.
' Days are split into horizontal bands of gintPageYobiSu days. Each band is printed for all
' teachers before the next band starts on a new page. Drawing state is kept in module-level
' PrintXY, PFont and PBrush, which are rewritten before each string; the field xw stops the
' too-small-font warning from repeating.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin

    '*******  自動作表設定用の格納エリア ***********       01.07.09

    Private xw As Integer

    '標準頁印刷

    Public Sub prnTeaKekaRan(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)


        Dim grfx As System.Drawing.Graphics = PPEV.Graphics
        Dim i As Integer
        Dim O As Integer
        Dim S As Integer
        Dim str As String
        Dim strStar As String           '★印の文字
        Dim Lny As Integer              'ラインスルー回数
        Dim Sflg As Integer             '最終選択済の縦位置
        Dim iPrtChr As Integer          '全角文字数判定
        Dim iPflg As Integer
        ' Index of the current teacher into Teach, InTeach2020 and Tjikan, taken from
        ' WKintPrnOptTeach(S).
        Dim iActC As Integer
        ' Stays 0 until the first teacher block is started, so the first header is drawn without
        ' asking NewPage for a page break.
        Dim iActF As Integer
        Dim iSentaku As Integer         '選択授業判定
        Dim iJNum As Integer            '授業番号
        Dim iKNum As Integer            'コマ番号
        Dim iFontBI As Integer
        Dim PsizeTKR As Single
        Dim ZenTea As Integer           '全教師数
        ' i2 is reused as the sub-row counter inside each cell, so its initial value of 1 has no
        ' effect there.
        Dim i1%, i2%
        Dim iRLine%   '通し線フラグ
        Dim j As Integer     '処理日数
        Dim ddd As Rectangle


        ' Clears any active error handler, so a runtime error raised in this routine propagates to
        ' the caller.
        On Error GoTo 0

        ' Keeps the incoming font size so the font can be put back if printer initialisation
        ' fails.
        PsizeTKR = PFont.Size

        gintPrintPage = 1
        Lny = 0
        ' Lny counts how many of the four item kinds are switched on (any gintTPflg entry above
        ' 0). That count is the block height in text rows, and it also decides whether the
        ' affiliation and the split totals are printed.
        For S = 1 To 4
            If gintTPflg(S) > 0 Then Lny = Lny + 1
        Next

        ' Entry 0 of WKintPrnOptTeach holds the number of selected teachers; entries 1 to that
        ' number hold their indices.
        ZenTea = WKintPrnOptTeach(0).iNum

        'フォントサイズチェック

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then

            ' In fit-to-page or fit-to-width mode the font size is worked out from the teacher
            ' count and rows per teacher; otherwise the configured size is used as is.
            Call prnTITIRANSize(ZenTea, Lny, PPEV)

        Else
            gintIFontSize = gintRFontSize
        End If
        'プリンタへの出力情報をPrintDocumentオブジェクトに初期設定
        If prnInit(PPEV) <> 0 Then
            ' On failure the font is returned to its size on entry, so the next call starts from
            ' the same font.
            PFont = New Font(PFont.FontFamily, PsizeTKR, PFont.Style)
            Exit Sub
        End If

        ' The working font is rebuilt at the chosen size scaled by PMRatio; every cell and name
        ' below derives from this size.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

        ' Fills Tjikan with per-teacher totals, which are read when drawing the right-hand total
        ' column.
        Call CountTjikan() '2009.09.16

        'ここから印刷処理

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ddd = PPEV.PageBounds
            ' Days per page: the page width minus both side margins (each divided by 0.254 to
            ' match PageBounds, which is in hundredths of an inch) and minus two name-column
            ' widths, divided by the cell pitch and then by the periods per day. In fit mode no
            ' Int is applied here.
            gintPageYobiSu = (ddd.Width - gintRPriterYokoyo * 2 / 0.254 - gintzahyoX * gintLetters * 2) / (gintzahyoX * gintLetters + 2) / gintPrnHmax
        Else
            ddd = PPEV.PageBounds
            ' Example: width 827, margin 10 (78.74), gintzahyoX*gintLetters 30, gintPrnHmax 6
            ' gives (827-78.74-60)/32/6 = 3.58, which truncates to 3 days per band.
            gintPageYobiSu = Int((ddd.Width - gintRPriterYokoyo * 2 / 0.254 - gintzahyoX * gintLetters * 2) / (gintzahyoX * gintLetters + 2) / gintPrnHmax)
        End If

        ' A page too narrow for a whole day still prints one day per band, so the band loop below
        ' always advances.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ddd = PPEV.PageBounds
            ' Teachers per page: the page height minus both margins and three header rows, divided
            ' by the block height (Lny rows plus 2), less one. Fit mode rounds with CInt instead
            ' of truncating.
            gintPageTeaSu = CInt((ddd.Height - gintRPriterTateyo * 2 / 0.254 - gintzahyoY * 3 - 1) / (gintzahyoY * Lny + 2)) - 1
        Else
            ddd = PPEV.PageBounds
            ' Example: height 1169, margin 10, gintzahyoY 15, Lny 2 gives (1169-78.74-45-1)/32 - 1
            ' = 31.63, which Int truncates to 31 teachers per page.
            gintPageTeaSu = Int((ddd.Height - gintRPriterTateyo * 2 / 0.254 - gintzahyoY * 3 - 1) / (gintzahyoY * Lny + 2) - 1)
        End If

        If gintPageTeaSu = 0 Then gintPageTeaSu = 1

        'フォントサイズチェック(文字サイズが小さすぎるよメッセージ)

        If xw = 0 And ZenTea > gintPageTeaSu Then

            ' The warning is raised only in fit mode, only when the teachers do not fit one page,
            ' and only while xw is 0.
            If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then

                ' xw is set before the message and is not reset in this routine, so the warning
                ' appears at most once across repeated calls.
                xw = 1

                If gintWidthSizeFlg = 0 Then
                    MessageBox.Show(mdi2020.Instance, "文字サイズが小さくなりすぎるために、１ページに収めることができません。", "文字サイズが小さすぎます", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If

        End If

        iPflg = 0


        iPrtChr = 0
        iActF = 0

        ' When more days fit than exist, the band is narrowed to the day count so the day loop
        ' does not run past the data.
        If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay

        i2 = 1
        ' Each pass prints one band of days for every teacher. For example, gintDay 6 with 3 days
        ' per band gives passes starting at day 1 and day 4.
        For i1 = 1 To gintDay Step gintPageYobiSu

            PBrush = Brushes.Black

            ' Row numbering restarts for each band; row 0 is left for the header drawn by
            ' prnTeaKekaRanM.
            iRLine = 0

            ' With no selected teachers the band draws nothing, but control still reaches the
            ' comment and end-of-document steps.
            If WKintPrnOptTeach(0).iNum > 0 Then  'データあり？

                For S = 1 To WKintPrnOptTeach(0).iNum Step 1

                    iActC = WKintPrnOptTeach(S).iNum
                    iRLine = iRLine + 1 '1.2008.09.19

                    If iActF = 1 Then '2008.09.29
                        ' A new page is taken when the row number passes the per-page teacher
                        ' capacity, or when iPrtChr was set at the end of the previous band.
                        If gintPageTeaSu < iRLine Or iPrtChr = 1 Then
                            NewP = NewPage(PPEV, grfx)

                            ' When NewPage returns False while printing a page range, output ends
                            ' once the current page is past the requested last page.
                            If (NewP = False And GBolPrinter = True) AndAlso gintPrintRange = PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then
                                    GoTo prnCmtOut
                                End If
                            ElseIf (NewP = False And GBolPrinter = False) Then
                                ' In preview, a False from NewPage either finishes the document,
                                ' when this is the last page, or leaves the routine to continue on
                                ' a later call.
                                If gintPrintPage = gintMAXPage Then
                                    GoTo prnCmtOut
                                Else
                                    Exit Sub
                                End If
                            End If
                            'プリンタへの出力情報をPrintDocumentオブジェクトに初期設定
                            If prnInit(PPEV) <> 0 Then
                                Exit Sub
                            End If

                            ' The font is rebuilt after prnInit so the new page starts from the
                            ' scaled base size rather than a size shrunk for a long name.
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

                            'かすれ防止2009.02.05
                            PrintXY.X = 0
                            ' PrintXY is zeroed so position offsets added below start from the
                            ' page origin and not from the previous page's last string.
                            PrintXY.Y = 0

                            iPrtChr = 0
                            ' The current teacher becomes the first row of the new page.
                            iRLine = 1

                            Call subHutoTea(S) '2007.07.28

                            ' The header is repeated on each new page, starting at day i1 so its
                            ' columns match the band being printed.
                            Call prnTeaKekaRanM(PPEV, i1, WKintPrnOptTeach(0).iNum)

                        End If

                    Else
                        iActF = 1

                        Call subHutoTea(S) '2007.07.28

                        ' The first header always starts at day 1, which is also the value of i1
                        ' in the first band.
                        Call prnTeaKekaRanM(PPEV, 1, WKintPrnOptTeach(0).iNum)

                    End If

                    PrintXY.X = 1

                    Call prnTColorSet(grfx, iActC)
                    ' PsizeTKR now holds the base cell font size, used to restore the font after
                    ' names are shrunk.
                    PsizeTKR = PFont.Size
                    ' gintprnRYAKUM picks which of the three stored name fields is printed for the
                    ' teacher (0, 1 or 2).
                    Select Case gintprnRYAKUM
                        Case 0

                            str = Trim(Teach(iActC).strName)

                        Case 1

                            str = Trim(Teach(iActC).strName1)

                        Case 2

                            str = Trim(Teach(iActC).strName2)

                    End Select


                    ' Names longer than gintLetters characters get a proportionally smaller font.
                    ' For example, at 10 pt with 4 letters allowed, a 5-character name is drawn at
                    ' 8 pt.
                    If gintLetters < Len(str) Then
                        PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(str), PFont.Style)
                    End If

                    ' The name goes in the block's second text row. Subtracting the size change
                    ' moves a shrunk name down: 10 pt shrunk to 8 pt adds 2.
                    PrintXY.Y = iRLine * (gintzahyoY * Lny + 2) + gintzahyoY * 2 + 1 - (PFont.Size - PsizeTKR) * 1
                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                    grfx.DrawString(str, PFont, PBrush, PrintXY.X, PrintXY.Y)

                    ' With more than one item row, the affiliation field is printed one text row
                    ' below the name, using the same shrink-to-fit rule.
                    If Lny > 1 Then            '上段に所属を印刷
                        PFont = New Font(PFont.FontFamily, PsizeTKR, PFont.Style)

                        PrintXY.X = 1
                        PrintXY.Y = iRLine * (gintzahyoY * Lny + 2) + gintzahyoY * 3 + 1 - (PFont.Size - PsizeTKR) * 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)


                        If gintLetters < Len(Trim(Teach(iActC).strZoku3)) Then
                            PFont = New Font(PFont.FontFamily, PsizeTKR * gintLetters / Len(Trim(Teach(iActC).strZoku3)), PFont.Style)
                        End If

                        grfx.DrawString(Trim(Teach(iActC).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If

                    ' The base size is restored so the totals and cells are not drawn with a
                    ' shrunk name font.
                    PFont = New Font(PFont.FontFamily, PsizeTKR, PFont.Style)

                    PBrush = Brushes.Black



                    ' The totals column starts after gintPageYobiSu times gintHour cells plus the
                    ' name column, offset by half the cell width less one letter.
                    If Lny > 1 Then
                        PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                        PrintXY.Y = iRLine * (gintzahyoY * Lny + 2) + gintzahyoY * 2 + 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        grfx.DrawString(fstrMoji(CStr(Tjikan(iActC, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        ' The second total is printed under the first with a leading "+", and only
                        ' when it is positive; a single-row block prints the combined total
                        ' Tjikan(iActC, 0) instead.
                        If Tjikan(iActC, 2) > 0 Then
                            PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                            PrintXY.Y = iRLine * (gintzahyoY * Lny + 2) + gintzahyoY * 3 + 1
                            PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                            grfx.DrawString("+" & fstrMoji(CStr(Tjikan(iActC, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    Else
                        PrintXY.X = 1 + gintPageYobiSu * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                        PrintXY.Y = iRLine * (gintzahyoY * Lny + 2) + gintzahyoY * 2 + 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        grfx.DrawString(fstrMoji(CStr(Tjikan(iActC, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If

                    '総数チェック
                    '総数を出力する					'2008.10.29
                    O = 0

                    ' O is the 1-based column of the day within the current band, so cell X
                    ' positions restart at each band while j stays the real day number.
                    For j = i1 To i1 + gintPageYobiSu - 1

                        ' The last band can be shorter than gintPageYobiSu days, so the loop stops
                        ' at the final day.
                        If j > gintDay Then Exit For

                        O = O + 1

                        ' Only element 1 of IntNKJH_AR is read for each period. An intHOPT above
                        ' 29 marks a selection lesson (iSentaku = 1), whose names come from
                        ' Sentaku instead of JUGYO.
                        For i = 1 To gintHour

                            '反復設定
                            iPflg = (j - 1) * 8 + i

                            '選択情報
                            If InTeach2020(iActC).DDHH(j)(i).IntNKJH_AR(1).intHOPT > 29 Then
                                iSentaku = 1
                            Else
                                iSentaku = 0
                            End If
                            iJNum = InTeach2020(iActC).DDHH(j)(i).IntNKJH_AR(1).intNum
                            iKNum = InTeach2020(iActC).DDHH(j)(i).IntNKJH_AR(1).intKnum
                            strStar = fstrKakuStar(InTeach2020(iActC).DDHH(j)(i).IntNKJH_AR(1).intHOPT)

                            ' The style code returned here sets bold or italic for this cell's
                            ' text through FontBI; the style is reset after the cell's sub-rows
                            ' are drawn.
                            iFontBI = sItteModosiTZN(iSentaku + 1, iJNum, 0, j, i, False, 0)

                            Call FontBI(CShort(iFontBI))

                            ' Each enabled item is drawn in the sub-row whose number equals its
                            ' gintTPflg value. An item whose flag matches no i2 from 1 to Lny is
                            ' skipped.
                            For i2 = 1 To Lny

                                If gintTPflg(1) = i2 Then

                                    PrintXY.X = (O - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * i
                                    ' Sub-row 1 lands at iRLine*(blockHeight) + 2*gintzahyoY + 1,
                                    ' the same line as the teacher name. Each further sub-row is
                                    ' one gintzahyoY lower.
                                    PrintXY.Y = (iRLine) * (gintzahyoY * Lny + 2) + gintzahyoY + gintzahyoY * i2 + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(grfx, strStar)

                                    ' With gintSenflg set, a selection lesson is drawn by
                                    ' subSenPRN (item code 2 for lessons); otherwise the
                                    ' selection's own name field is printed.
                                    If iSentaku = 1 And gintSenflg = 1 Then
                                        Call prnSColorSet(grfx, iJNum)

                                        Call subSenPRN(PPEV, gintzahyoY + 2, iJNum, 2, iKNum, 1, iActC)

                                    ElseIf iSentaku = 1 Then

                                        Call prnSColorSet(grfx, iJNum)

                                        '2002.9.30の変更顔文字を優先2004.12.06()

                                        Select Case gintprnRYAKU
                                            Case 0

                                                grfx.DrawString(fstrMoji(Sentaku(iJNum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1

                                                grfx.DrawString(fstrMoji(Sentaku(iJNum).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2

                                                grfx.DrawString(fstrMoji(Sentaku(iJNum).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                        End Select


                                    Else
                                        Call prnLColorSet(grfx, JUGYO(iJNum).CRLT(0).intL)

                                        Select Case gintprnRYAKU
                                            Case 0

                                                grfx.DrawString(fstrMoji(Lesson(JUGYO(iJNum).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1

                                                grfx.DrawString(fstrMoji(Lesson(JUGYO(iJNum).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2

                                                grfx.DrawString(fstrMoji(Lesson(JUGYO(iJNum).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If

                                End If 'G略での項目
                                ' Item 2 shows the class. For a selection lesson, only the first
                                ' Sentaku entry for this teacher with "○" at position iKNum of
                                ' jFlg is printed; if none matches, the sub-row stays empty.
                                If gintTPflg(2) = i2 Then

                                    PrintXY.X = (O - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * i
                                    PrintXY.Y = iRLine * (gintzahyoY * Lny + 2) + gintzahyoY + gintzahyoY * i2 + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(grfx, strStar)

                                    If iSentaku = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, iJNum, 3, iKNum, 1, iActC)
                                    ElseIf iSentaku = 1 Then

                                        '2002.9.30の変更顔文字を優先()

                                        For Sflg = 1 To Sentaku(iJNum).intCRLTMAX
                                            If Sentaku(iJNum).CRLT(Sflg).intT = iActC And StrComp(Mid(Sentaku(iJNum).CRLT(Sflg).jFlg, iKNum, 1), "○") = 0 Then

                                                Call prnCColorSet(grfx, Sentaku(iJNum).CRLT(Sflg).intC)
                                                Select Case gintprnRYAKU

                                                    Case 0

                                                        grfx.DrawString(fstrMoji(Class_Renamed(Sentaku(iJNum).CRLT(Sflg).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1

                                                        grfx.DrawString(fstrMoji(Class_Renamed(Sentaku(iJNum).CRLT(Sflg).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2

                                                        grfx.DrawString(fstrMoji(Class_Renamed(Sentaku(iJNum).CRLT(Sflg).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next Sflg
                                    Else
                                        Call prnCColorSet(grfx, JUGYO(iJNum).CRLT(0).intC)

                                        Select Case gintprnRYAKU
                                            Case 0

                                                grfx.DrawString(fstrMoji(Class_Renamed(JUGYO(iJNum).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                            Case 1

                                                grfx.DrawString(fstrMoji(Class_Renamed(JUGYO(iJNum).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2

                                                grfx.DrawString(fstrMoji(Class_Renamed(JUGYO(iJNum).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If


                                End If

                                ' Item 4 shows the room, using the same selection lookup and
                                ' subSenPRN path as the class, with item code 4.
                                If gintTPflg(4) = i2 Then

                                    PrintXY.X = (O - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * i
                                    PrintXY.Y = iRLine * (gintzahyoY * Lny + 2) + gintzahyoY + gintzahyoY * i2 + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(grfx, strStar)

                                    If iSentaku = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, iJNum, 4, iKNum, 1, iActC)

                                    ElseIf iSentaku = 1 Then

                                        '2002.9.30の変更顔文字を優先()

                                        For Sflg = 1 To Sentaku(iJNum).intCRLTMAX
                                            If Sentaku(iJNum).CRLT(Sflg).intT = iActC And StrComp(Mid(Sentaku(iJNum).CRLT(Sflg).jFlg, iKNum, 1), "○") = 0 Then
                                                Call prnRColorSet(grfx, Sentaku(iJNum).CRLT(Sflg).intR)

                                                Select Case gintprnRYAKU
                                                    Case 0

                                                        grfx.DrawString(fstrMoji(Room(Sentaku(iJNum).CRLT(Sflg).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1

                                                        grfx.DrawString(fstrMoji(Room(Sentaku(iJNum).CRLT(Sflg).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2

                                                        grfx.DrawString(fstrMoji(Room(Sentaku(iJNum).CRLT(Sflg).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select

                                                Exit For

                                            End If
                                        Next Sflg
                                    Else
                                        Call prnRColorSet(grfx, JUGYO(iJNum).CRLT(0).intR)

                                        Select Case gintprnRYAKU
                                            Case 0

                                                grfx.DrawString(fstrMoji(Room(JUGYO(iJNum).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                            Case 1

                                                grfx.DrawString(fstrMoji(Room(JUGYO(iJNum).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                            Case 2

                                                grfx.DrawString(fstrMoji(Room(JUGYO(iJNum).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                        End Select
                                    End If
                                End If
                                ' The brush is reset to black so a colour chosen for a room or
                                ' class does not carry over to the next item.
                                PBrush = Brushes.Black

                                If gintTPflg(3) = i2 Then
                                    PrintXY.X = (O - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * i
                                    PrintXY.Y = (iRLine) * (gintzahyoY * Lny + 2) + gintzahyoY + gintzahyoY * i2 + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(grfx, strStar)

                                    ' For the jugyo name the Sentaku lookup runs for every
                                    ' selection lesson, whether or not gintSenflg is set;
                                    ' subSenPRN is not used for this item.
                                    If iSentaku = 1 Then
                                        For Sflg = 1 To Sentaku(iJNum).intCRLTMAX
                                            If Sentaku(iJNum).CRLT(Sflg).intT = iActC And StrComp(Mid(Sentaku(iJNum).CRLT(Sflg).jFlg, iKNum, 1), "○") = 0 Then
                                                Call prnJColorSet(grfx, Sentaku(iJNum).CRLT(Sflg).intC, Sentaku(iJNum).CRLT(Sflg).intR, Sentaku(iJNum).CRLT(Sflg).intL, Sentaku(iJNum).CRLT(Sflg).intT)
                                                grfx.DrawString(fstrMoji(Sentaku(iJNum).JName(Sflg), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next Sflg
                                    Else
                                        Call prnJColorSet(grfx, JUGYO(iJNum).CRLT(0).intC, JUGYO(iJNum).CRLT(0).intR, JUGYO(iJNum).CRLT(0).intL, JUGYO(iJNum).CRLT(0).intT)
                                        grfx.DrawString(fstrMoji(JUGYO(iJNum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                    End If
                                End If
                            Next i2


                            ' The font is rebuilt with only the global bold and italic settings,
                            ' undoing the per-cell style set by FontBI before the next cell.
                            SetPFont(New Font(PFont.FontFamily, PFont.SizeInPoints, _
                                       CType(IIf(gstrRFontBold, FontStyle.Bold, 0) Or _
                                       IIf(gstrRFontItalic, FontStyle.Italic, 0), FontStyle) _
                                       ))

                            '斜線の印刷(ごちゃごちゃしない)

                            If gintPrintNaname = 0 Then
                                ' A diagonal is drawn across the full block height of the cell
                                ' when the teacher's iNM value for that day and period is 0 or
                                ' above 89, unless gintPrintNaname turns diagonals off.
                                If Teach(iActC).iOPT.iNM(j, i) = 0 Or Teach(iActC).iOPT.iNM(j, i) > 89 Then   '2008.03.16を追加
                                    grfx.DrawLine(PPen, (O - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * i + kaishiSNG.Width, _
                                                iRLine * (gintzahyoY * Lny + 2) + gintzahyoY * 2 + kaishiSNG.Height, _
                                                (O - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (i + 1) + kaishiSNG.Width, _
                                                (iRLine + 1) * (gintzahyoY * Lny + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If

                        Next i
                    Next j


                Next S

            End If
            iPflg = 0
            ' Setting iPrtChr makes the first teacher of the next band take a new page.
            iPrtChr = 1

        Next i1

' Reached after the last band, or by GoTo when a page range or preview ends early.
prnCmtOut:

        ' The free-text comment is printed only when the comment flag is on and gintKobetu is 0.
        If gintCMTFlg = 1 And gintKobetu = 0 Then  'コメントあり？ 2003.3.14

            ' The comment sits one text row below the last string drawn, starting at the left
            ' margin.
            PrintXY.Y = PrintXY.Y + gintzahyoY + 1
            PrintXY.X = kaishiSNG.Width
            grfx.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)

        End If

        ' Finishes the document; this runs on every path that reaches the label, including early
        ' ends.
        Call sEndDOC(PPEV)

        PBrush = Brushes.Black

        ' The completion message appears only for real printing, not for preview.
        If GBolPrinter = True Then
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If

        ' Leaves before the error labels so a normal finish does not fall into them.
        Exit Sub

        '01.04.17

prnErrTU:

        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case DialogResult.Cancel
                GoTo prnExit
            Case DialogResult.Retry
                Resume
        End Select

        Exit Sub

prnExit:

        If GBolPrinter = True Then

        End If

    End Sub

End Module
