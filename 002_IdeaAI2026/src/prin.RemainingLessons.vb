' Draws the "remaining pieces" report, one page per call, onto the Graphics of a
' PrintPageEventArgs. It reads a count from NOKORI(0) and one entry each from NOKORI(1) onward.
' Each entry is resolved through either Sentaku or JUGYO, plus Teach, Lesson, Class_Renamed and
' Room, for the names printed in its row. A title, the page number and a column-heading row go at
' the top of the first page and again after each NewPage break. Column positions and the name
' variant printed follow gintprnRYAKU. The report ends with a grand total from gintNOKORI, an
' optional comment line, and, when printing to a real printer, sEndDOC and a completion message.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Imports System.Drawing.Printing

Partial Module prin


    '選択授業印字関連２



    Sub prnNokoriKeka(ByRef PPEV As Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        Dim g As Graphics
        ' Current row index on the page; every drawn item's Y is gintzahyoY times this value. Row
        ' 0 holds the title, row 1 the column headings, and data rows start at 2.
        Dim h As Integer
        Dim iii As Integer

        g = PPEV.Graphics


        ' Any runtime error from here on goes to Err7001, such as an out-of-range index into
        ' Teach, Lesson, Class_Renamed, Room, Sentaku or JUGYO from a bad NOKORI entry. Drawing
        ' stops at that point and only the printer-error message is shown.
        On Error GoTo Err7001

        gintPrintPage = 1               ''ページ数の初期化
        ' The report font size is taken from gintRFontSize before prnInit runs, so the font
        ' rebuilt below uses the report-specific size.
        gintIFontSize = gintRFontSize


        ' A nonzero result from prnInit ends the call before anything is drawn. The completion
        ' message and sEndDOC are skipped too.
        If prnInit(PPEV) <> 0 Then
            Exit Sub
        End If

        ' The font is rebuilt with the same family and style, at gintIFontSize scaled by PMRatio.
        ' For example, size 10 with PMRatio 1.5 gives a 15-point font.
        PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)


        h = 0

        PBrush = Brushes.Black
        ' Every position in this report follows one pattern. X is gintzahyoX times a column
        ' number, Y is gintzahyoY times the row h, and the kaishiSNG and PrintBSSize offsets are
        ' then added to the point. The title uses column 1.
        PrintXY.X = gintzahyoX
        PrintXY.Y = gintzahyoY * h
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        g.DrawString("＜残り駒＞", PFont, PBrush, PrintXY.X, PrintXY.Y)

        ' The page-number X is two thirds of the page width left after subtracting Margins.Left
        ' times 0.254, then shifted right by that same scaled margin. For example, width 827 and
        ' left margin 100 give 25.4, then (827 - 25.4) / 3 * 2 + 25.4 = 559.8.
        PrintXY.X = CSng((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254)   '総枠右端
        PrintXY.Y = gintzahyoY * h
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        ' On the first page a printer run shows gintPrintPage, which was just set to 1. Any other
        ' run shows a literal 1, so both label the first page as page 1.
        If gBolPrinter = True Then
            g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        Else
            g.DrawString((1) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        ' Move down one row so the column headings sit directly under the title row.
        h = h + 1

        ''見出しを印字する
        PrintXY.X = gintzahyoX * 0
        PrintXY.Y = gintzahyoY * h
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        g.DrawString("授業ＩＤ", PFont, PBrush, PrintXY.X, PrintXY.Y)

        PrintXY.X = gintzahyoX * 8
        PrintXY.Y = gintzahyoY * h
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        g.DrawString("選択授業", PFont, PBrush, PrintXY.X, PrintXY.Y)

        ' gintprnRYAKU chooses the column layout and must match the choice made in the data rows
        ' below. Value 0 puts teacher, subject, class and room at columns 16/24/32/40, value 1 at
        ' 16/21/26/31, and value 2 at 16/20/24/28. Any other value draws none of these four
        ' headings.
        Select Case gintprnRYAKU
            Case 0
                PrintXY.X = gintzahyoX * 16
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 24
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 32
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 40
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Case 1
                PrintXY.X = gintzahyoX * 16
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 21
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 26
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 31
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Case 2
                PrintXY.X = gintzahyoX * 16
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 20
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 24
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 28
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End Select


        ' Entries are 1-based; element 0 carries only the count in intNum. With a count of 0 the
        ' loop body never runs, and the page gets just the headings and the total.
        For iii = 1 To NOKORI(0).intNum

            ' The break test runs before h is advanced for the new row, so it checks the row just
            ' used. With gintprnRowALL = 50, a break happens once h reaches 47. The last data row
            ' on a page therefore lands on row 47, leaving the bottom rows free.
            If gintprnRowALL - 3 <= h Then
                ''改ページする
                ''ヘッダーの出力・総枠の出力 
                NewP = NewPage(PPEV, g)

                ' A False result from NewPage stops the report in two cases. One is a printer run
                ' limited to some pages that has passed gintPrintToPage. The other is any
                ' non-printer run. A printer run of all pages keeps drawing after a False result.
                If NewP = False And _
                    gBolPrinter = True And _
                    gintPrintRange = PrintRange.SomePages Then
                    If gintPrintPage > gintPrintToPage Then
                        Exit Sub
                    End If
                ElseIf NewP = False And _
                    gBolPrinter = False Then
                    ' Returning here skips the total line, the comment line and sEndDOC.
                    Exit Sub
                End If

                ' The font is rebuilt after NewPage with the same size formula as on the first
                ' page. The title and headings on the new page then match the first page.
                PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)


                PBrush = Brushes.Black
                ' Restart the row counter so the continuation page repeats the same title, heading
                ' and data layout from row 0.
                h = 0

                PrintXY.X = gintzahyoX
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("＜残り駒＞", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = CSng((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254)   '総枠右端
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                ' Unlike the first page, both branches here print gintPrintPage, so continuation
                ' pages show the counter as advanced by NewPage.
                If gBolPrinter = True Then
                    g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If

                ' The repeated heading row goes on row 1, and the first data row after the break
                ' lands on row 2 once h is advanced below.
                h = h + 1

                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("授業ＩＤ", PFont, PBrush, PrintXY.X, PrintXY.Y)

                PrintXY.X = gintzahyoX * 8
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                g.DrawString("選択授業", PFont, PBrush, PrintXY.X, PrintXY.Y)

                ' Continuation headings use the same gintprnRYAKU columns as the first page, so
                ' they stay aligned with the data columns below.
                Select Case gintprnRYAKU
                    Case 0
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 32
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 40
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 1
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 21
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 26
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 31
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 2
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 20
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("科目名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("クラス名　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 28
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        g.DrawString("教室名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End Select

            End If

            ' Advance to this entry's row after any page break. After a break h was 1, so the
            ' entry is drawn on row 2.
            h = h + 1

            ''残り駒データを印字する
            If NOKORI(iii).Ktype = 1 Then
                ' An entry with Ktype 1 is resolved through Sentaku(intNum). Its intJ index picks
                ' the ID name from JName and the CRLT set passed to prnJColorSet. This branch also
                ' prints the Sentaku name in column 8.
                PBrush = Brushes.Black
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                ' prnJColorSet receives the class, room, lesson and teacher indices held in the
                ' chosen CRLT slot, just before the ID text in column 0 is drawn.
                Call prnJColorSet(g, Sentaku(NOKORI(iii).intNum).CRLT(NOKORI(iii).intJ).intC, Sentaku(NOKORI(iii).intNum).CRLT(NOKORI(iii).intJ).intR, Sentaku(NOKORI(iii).intNum).CRLT(NOKORI(iii).intJ).intL, Sentaku(NOKORI(iii).intNum).CRLT(NOKORI(iii).intJ).intT)
                g.DrawString(Trim(Sentaku(NOKORI(iii).intNum).JName(NOKORI(iii).intJ)), PFont, PBrush, PrintXY.X, PrintXY.Y)


                PrintXY.X = gintzahyoX * 8
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                ' prnSColorSet is keyed by the Sentaku index, just before that entry's name in
                ' column 8 is drawn.
                Call prnSColorSet(g, NOKORI(iii).intNum)
                g.DrawString(Trim(Sentaku(NOKORI(iii).intNum).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                ' The data columns must follow the same gintprnRYAKU positions as the headings.
                ' Value 0 prints each record's strName, value 1 its strName1 and value 2 its
                ' strName2. Each name is preceded by its prn*ColorSet call with the entry's own
                ' teacher, lesson, class or room index.
                Select Case gintprnRYAKU
                    Case 0
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        ' The teacher, lesson, class and room indices come from the NOKORI entry
                        ' itself, not from the Sentaku CRLT slot used for the ID colour.
                        Call prnTColorSet(g, NOKORI(iii).intT)
                        g.DrawString(Trim(Teach(NOKORI(iii).intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnLColorSet(g, NOKORI(iii).intL)
                        g.DrawString(Trim(Lesson(NOKORI(iii).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 32
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnCColorSet(g, NOKORI(iii).intC)
                        g.DrawString(Trim(Class_Renamed(NOKORI(iii).intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)


                        PrintXY.X = gintzahyoX * 40
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnRColorSet(g, NOKORI(iii).intR)
                        g.DrawString(Trim(Room(NOKORI(iii).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    Case 1
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnTColorSet(g, NOKORI(iii).intT)
                        ' In layout 1 each column is five units wide, so these strName1 values
                        ' have less room than the eight-unit columns of layout 0.
                        g.DrawString(Trim(Teach(NOKORI(iii).intT).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 21
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnLColorSet(g, NOKORI(iii).intL)
                        g.DrawString(Trim(Lesson(NOKORI(iii).intL).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 26
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnCColorSet(g, NOKORI(iii).intC)
                        g.DrawString(Trim(Class_Renamed(NOKORI(iii).intC).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 31
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnRColorSet(g, NOKORI(iii).intR)
                        g.DrawString(Trim(Room(NOKORI(iii).intR).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    Case 2

                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnTColorSet(g, NOKORI(iii).intT)
                        ' In layout 2 each column is four units wide, the narrowest of the three
                        ' layouts.
                        g.DrawString(Trim(Teach(NOKORI(iii).intT).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 20
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnLColorSet(g, NOKORI(iii).intL)
                        g.DrawString(Trim(Lesson(NOKORI(iii).intL).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnCColorSet(g, NOKORI(iii).intC)
                        g.DrawString(Trim(Class_Renamed(NOKORI(iii).intC).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)


                        PrintXY.X = gintzahyoX * 28
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnRColorSet(g, NOKORI(iii).intR)
                        g.DrawString(Trim(Room(NOKORI(iii).intR).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)

                End Select


                ' PBrush is set back to black after the row, so the next row, a repeated heading
                ' or the total line starts from black whatever the row left in it.
                PBrush = Brushes.Black

            Else
                ' Entries with any other Ktype are resolved through JUGYO(intNum). They use its
                ' strName for the ID column and always CRLT slot 0 for colouring. Column 8 stays
                ' blank for these rows.
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * h
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                ' This colour call uses CRLT(0) of the JUGYO record; the Sentaku branch instead
                ' uses the entry's intJ slot.
                Call prnJColorSet(g, JUGYO(NOKORI(iii).intNum).CRLT(0).intC, JUGYO(NOKORI(iii).intNum).CRLT(0).intR, JUGYO(NOKORI(iii).intNum).CRLT(0).intL, JUGYO(NOKORI(iii).intNum).CRLT(0).intT)
                g.DrawString(Trim(JUGYO(NOKORI(iii).intNum).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)



                ' The same three layouts and per-record name fields as the Sentaku branch are used
                ' here. Rows of both kinds line up under one set of headings.
                Select Case gintprnRYAKU
                    Case 0
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnTColorSet(g, NOKORI(iii).intT)
                        g.DrawString(Trim(Teach(NOKORI(iii).intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnLColorSet(g, NOKORI(iii).intL)
                        g.DrawString(Trim(Lesson(NOKORI(iii).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 32
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnCColorSet(g, NOKORI(iii).intC)
                        g.DrawString(Trim(Class_Renamed(NOKORI(iii).intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 40
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnRColorSet(g, NOKORI(iii).intR)
                        g.DrawString(Trim(Room(NOKORI(iii).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Case 1
                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnTColorSet(g, NOKORI(iii).intT)
                        g.DrawString(Trim(Teach(NOKORI(iii).intT).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 21
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnLColorSet(g, NOKORI(iii).intL)
                        g.DrawString(Trim(Lesson(NOKORI(iii).intL).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 26
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnCColorSet(g, NOKORI(iii).intC)
                        g.DrawString(Trim(Class_Renamed(NOKORI(iii).intC).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 31
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnRColorSet(g, NOKORI(iii).intR)
                        g.DrawString(Trim(Room(NOKORI(iii).intR).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    Case 2

                        PrintXY.X = gintzahyoX * 16
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnTColorSet(g, NOKORI(iii).intT)
                        g.DrawString(Trim(Teach(NOKORI(iii).intT).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 20
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnLColorSet(g, NOKORI(iii).intL)
                        g.DrawString(Trim(Lesson(NOKORI(iii).intL).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 24
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnCColorSet(g, NOKORI(iii).intC)
                        g.DrawString(Trim(Class_Renamed(NOKORI(iii).intC).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        PrintXY.X = gintzahyoX * 28
                        PrintXY.Y = gintzahyoY * h
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        Call prnRColorSet(g, NOKORI(iii).intR)
                        g.DrawString(Trim(Room(NOKORI(iii).intR).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)

                End Select

                ' The brush is reset here too, so the total and comment lines after the loop start
                ' black whichever branch ran last.
                PBrush = Brushes.Black
            End If
        Next

        ' The total goes one row below the last data row, or below the headings when there were no
        ' entries. No page-break check is made first, but the break threshold leaves rows free at
        ' the bottom of the page.
        h = h + 1
        PrintXY.X = gintzahyoX * 4
        PrintXY.Y = gintzahyoY * h
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        g.DrawString("残り駒の総合計数", PFont, PBrush, PrintXY.X, PrintXY.Y)

        ' The count is drawn at column 14 on the same row as its label at column 4.
        PrintXY.X = gintzahyoX * 14
        PrintXY.Y = gintzahyoY * h
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        ' gintNOKORI is passed straight to DrawString. With Option Strict Off it is converted to
        ' text implicitly.
        g.DrawString(gintNOKORI, PFont, PBrush, PrintXY.X, PrintXY.Y)

        ' The free-text comment gstrCMT is printed only when gintCMTFlg is exactly 1. It goes on
        ' the row after the total.
        If gintCMTFlg = 1 Then
            h = h + 1
            ' X starts at 0 rather than a column multiple, so after the offsets the comment lines
            ' up with column 0 of the data rows.
            PrintXY.X = 0
            PrintXY.Y = gintzahyoY * h
            PrintXY = PrintXY + kaishiSNG + PrintBSSize
            g.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If


        ' Only a real printer run ends the document through sEndDOC and shows the completion
        ' message. Other runs finish silently.
        If gBolPrinter = True Then
            Call sEndDOC(PPEV)
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If

        ' Exit before the handler so a normal finish never shows the printer-error message.
        Exit Sub
Err7001:

        ' The handler shows printErr and then leaves the procedure. Whatever was drawn before the
        ' error stays on the page, and sEndDOC is not called.
        MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー")
    End Sub

End Module
