' Prints two annual lesson-record reports onto the shared print page (PPEV, PrintGraphics,
' PRNfont), placing each string through PSTRMaker at grid positions built from a margin plus a
' multiple of a step size. prnCALCLS lists each selected class's lessons and teachers with their
' totals, breaking pages itself through PrnDoc's print controller. prnCALALLCLS lays out all
' classes as one table on a single page, scaling the grid and font to fit. Both run prnInit and
' subJikanSu before drawing, show the hourglass pointer while printing, then close frmMsg, restore
' the pointer and show a completion message.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module basFileN
    ''' <summary>
    ''' Rows are counted in i, and every y position is topMargin + GridStepY * i. A class's total is
    ''' not written right after its lessons; it is written when the next selected class starts, or
    ''' after the loop for the last one.
    ''' </summary>
    Public Sub prnCALCLS()
        Dim savedSize As Object
        Dim i As Short
        Dim leftMargin, topMargin As Integer
        Dim classIndex, lessonIndex As Short
        Dim total As Double
        ' Layout and counts below depend on prnInit and subJikanSu having run first, so their
        ' order must stay as it is.
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        Call prnInit()
        Call subJikanSu()
        i = 0
        leftMargin = PPEV.PageSettings.Margins.Left
        topMargin = PPEV.PageSettings.Margins.Top
        CurrentX = leftMargin : CurrentY = topMargin
        Call PSTRMaker(CurrentX, CurrentY, "＜クラスの年間授業実績＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", PRNfont, System.Drawing.Color.Black, PrintGraphics)
        ' The page number starts two thirds of the way across the area right of the left margin.
        CurrentX = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 3 * 2 + PPEV.PageSettings.Margins.Left : CurrentY = topMargin
        Call PSTRMaker(CurrentX, CurrentY, PageNum.ToString & "ページ", PRNfont, System.Drawing.Color.Black, PrintGraphics)

        For classIndex = 1 To ClassCount
            ' Only classes whose gintPrnOptClass flag is 1 are printed; unselected classes leave i
            ' and total unchanged.
            If gintPrnOptClass(classIndex) = 1 Then
                Call subClsNen(classIndex)
                ' i is 0 only before the first printed class, so that class gets no leading total
                ' row. Later classes first close off the previous class with its total, on the
                ' page it was printed on.
                If i <> 0 Then  '-------------------------合計
                    i = i + 1 : CurrentX = GridStepX * 23 + leftMargin : CurrentY = topMargin + GridStepY * i
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        Call PSTRMaker(CurrentX, CurrentY, "　　合計時間　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    Else
                        Call PSTRMaker(CurrentX, CurrentY, "　　合計分間　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    End If
                    CurrentX = GridStepX * 33 + leftMargin : CurrentY = topMargin + GridStepY * i
                    Call PSTRMaker(CurrentX, CurrentY, Format(total, "#,##0.0"), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    total = 0 : System.Windows.Forms.Application.DoEvents()
                    CurrentX = GridStepX * 46 + leftMargin
                End If

                ' A page break needs two conditions: fewer rows left than the lesson rows plus
                ' headings (ClassLessonMax + 5), and less physical space below CurrentY than 46
                ' grid rows.
                If ((gintprnRowALL - i) < (ClassLessonMax + 5)) Then
                    If PPEV.PageBounds.Height - CurrentY - GridStepY + PPEV.PageSettings.Margins.Top < GridStepY * 46 Then
                        PPEV.HasMorePages = True
                        ' Ends the current page and starts a new one through the controller, and
                        ' PrintGraphics is replaced. PSTRMaker calls after this draw on the new
                        ' page.
                        PrnDoc.PrintController.OnEndPage(PrnDoc, PPEV)
                        PrintGraphics = PrnDoc.PrintController.OnStartPage(PrnDoc, PPEV)
                        PageNum = PageNum + 1
                        ' prnInit is run again for the new page and i returns to 0. Only
                        ' leftMargin is re-read; topMargin keeps the value read at the start.
                        Call prnInit() : leftMargin = PPEV.PageSettings.Margins.Left : i = 0
                        CurrentX = leftMargin : CurrentY = topMargin + GridStepY * i
                        Call PSTRMaker(CurrentX, CurrentY, "＜クラスの年間授業実績＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                        CurrentX = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 3 * 2 + PPEV.PageSettings.Margins.Left : CurrentY = topMargin + GridStepY * i
                        Call PSTRMaker(CurrentX, CurrentY, PageNum.ToString & "ページ", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    Else
                        CurrentX = GridStepX + leftMargin : CurrentY = topMargin + GridStepY * i
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()

                ' Skipping two rows leaves a blank line before each class name.
                i = i + 2 : CurrentX = GridStepX * 2 + leftMargin : CurrentY = topMargin + GridStepY * i
                Call PSTRMaker(CurrentX, CurrentY, "クラス名　" & Trim(strCname(classIndex)), PRNfont, System.Drawing.Color.Black, PrintGraphics)

                i = i + 1 : CurrentX = GridStepX * 3 + leftMargin : CurrentY = topMargin + GridStepY * i
                Call PSTRMaker(CurrentX, CurrentY, "科目名", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                CurrentX = GridStepX * 16 + leftMargin : CurrentY = topMargin + GridStepY * i
                Call PSTRMaker(CurrentX, CurrentY, "先生名　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                CurrentX = GridStepX * 29 + leftMargin : CurrentY = topMargin + GridStepY * i
                If GIntPrint_Hun_or_Jisuu = 0 Then
                    Call PSTRMaker(CurrentX, CurrentY, "授業実績時数", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                Else
                    Call PSTRMaker(CurrentX, CurrentY, "授業実績分間", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                End If
                CurrentX = GridStepX * 36 + leftMargin : CurrentY = topMargin + GridStepY * i
                If GIntPrint_Hun_or_Jisuu = 0 Then
                    Call PSTRMaker(CurrentX, CurrentY, "時数/" & GIntPrint_DivideBy.ToString & "h", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                Else
                    Call PSTRMaker(CurrentX, CurrentY, "分間/" & GIntPrint_DivideBy & "min", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                End If

                For lessonIndex = 1 To ClassLessonMax
                    i = i + 1 : CurrentX = GridStepX * 4 + leftMargin : CurrentY = topMargin + GridStepY * i
                    savedSize = PRNfont.SizeInPoints
                    ' Shrinks the font by 10% per pass until the estimated width (size ×
                    ' characters × 2.7) fits under GridStepX * 16 + leftMargin, stopping once the
                    ' size is 1.8 or less. For example, a 10pt font and a 20-character name give
                    ' 540, which is tested against that limit.
                    Do While (PRNfont.SizeInPoints * VB.Len(Trim(ClassLessons(lessonIndex).strLname)) * 2.7 > ((GridStepX * 16 + leftMargin)) And PRNfont.SizeInPoints > 1.8)
                        PRNfont = CFontSize(PRNfont, PRNfont.SizeInPoints * 0.9F)
                    Loop
                    Call PSTRMaker(CurrentX, CurrentY, ClassLessons(lessonIndex).strLname, PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    ' Restores the size saved before shrinking so the next column starts from the
                    ' normal font.
                    PRNfont = NFontSize(PRNfont, savedSize)
                    CurrentX = GridStepX * 17 + leftMargin : CurrentY = topMargin + GridStepY * i
                    savedSize = PRNfont.SizeInPoints
                    Do While (PRNfont.SizeInPoints * VB.Len(Trim(ClassLessons(lessonIndex).strTname)) * 2.7 > ((GridStepX * 16 + leftMargin)) And PRNfont.SizeInPoints > 1.8)
                        PRNfont = CFontSize(PRNfont, PRNfont.SizeInPoints * 0.9F)
                    Loop
                    Call PSTRMaker(CurrentX, CurrentY, ClassLessons(lessonIndex).strTname, PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    PRNfont = NFontSize(PRNfont, savedSize)
                    CurrentX = GridStepX * 30 + leftMargin : CurrentY = topMargin + GridStepY * i
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        ' intTimes holds tenths, so it is divided by 10. Padding with spaces and
                        ' keeping the rightmost 7 characters right-aligns the value; for example,
                        ' 1234 becomes "  123.4".
                        Call PSTRMaker(CurrentX, CurrentY, Right("        " & Format((ClassLessons(lessonIndex).intTimes / 10), "#,##0.0"), 7) & "       ", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    Else
                        Call PSTRMaker(CurrentX, CurrentY, Format(ClassLessons(lessonIndex).intMinutes, "#,##0.0") & "       ", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    End If

                    Dim L As Integer
                    CurrentX = GridStepX * 37 + leftMargin : CurrentY = topMargin + GridStepY * i
                    ' L is the divisor for the per-unit column. A zero or negative setting falls
                    ' back to 35 hours or 1750 minutes.
                    L = GIntPrint_DivideBy
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        If L <= 0 Then L = 35
                        ' L is scaled by 10 to match the tenths in intTimes. For example, intTimes
                        ' 1234 with L 35 gives 1234 / 350, which prints "3.5".
                        L = L * 10
                        Call PSTRMaker(CurrentX, CurrentY, Right("        " & Format((ClassLessons(lessonIndex).intTimes / L), "#,##0.0"), 7), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    Else
                        If L <= 0 Then L = 1750
                        Call PSTRMaker(CurrentX, CurrentY, Format((ClassLessons(lessonIndex).intMinutes / L), "#,##0.0"), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    End If

                    ' The total is taken from element 0 of ClassLessons, which the lesson loop
                    ' (starting at 1) never prints as a row. It is reassigned on each pass, so its
                    ' value stays the same after the loop and is printed later.
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        total = ClassLessons(0).intTimes / 10
                    Else
                        total = ClassLessons(0).intMinutes
                    End If
                Next lessonIndex
                ' gintDONE counts the classes printed.
                CurrentX = GridStepX * 46 + leftMargin : gintDONE = gintDONE + 1
            End If
        Next classIndex

        '-------------------------合計
        i = i + 1 : CurrentX = GridStepX * 23 + leftMargin : CurrentY = topMargin + GridStepY * i
        ' Writes the total of the last printed class. If no class was selected, i is 0 and a total
        ' of 0 is printed on row 1.
        If GIntPrint_Hun_or_Jisuu = 0 Then
            Call PSTRMaker(CurrentX, CurrentY, "　　合計時間　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
        Else
            Call PSTRMaker(CurrentX, CurrentY, "　　合計分間　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
        End If
        CurrentX = GridStepX * 33 + leftMargin : CurrentY = topMargin + GridStepY * i
        Call PSTRMaker(CurrentX, CurrentY, Format(total, "#,##0.0"), PRNfont, System.Drawing.Color.Black, PrintGraphics)
        total = 0
        ' Tells the print document that no further pages follow this one.
        PPEV.HasMorePages = False
        frmMsg.Timer2.Enabled = False
        frmMsg.picBox.Visible = False
        frmMsg.Close()
        Call SetMousePtr(gintMOUSE_DEFAULT)
        MsgBox("印刷が終了しました", , "印刷終了")
    End Sub
    ''' <summary>
    ''' Draws every class on one page as a grid. The first row holds column headings with a total
    ''' label, the first column holds class names, the second holds row totals, and each later
    ''' column holds one lesson's count.
    ''' </summary>
    Public Sub prnCALALLCLS()
        Dim strW As String
        Dim leftMargin, topMargin As Integer
        Dim colNo, rowNo, rowCount, colCount As Short
        Dim i, colIndex As Short
        Dim savedSize As Object
        strW = ""
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        Call prnInit()
        Call subJikanSu()
        ' The grid size comes from rowCount and colCount after this call. Two extra columns cover
        ' the name and total columns, and six extra rows leave room for the title and spacing.
        Call CONFprncal(rowCount, colCount)
        _columnStep = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 2) / (colCount + 2)
        _rowStep = (PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top * 2) / (rowCount + 6)
        ' The row height is capped at 1.2 times the column width so short tables do not get very
        ' tall rows.
        If _rowStep > _columnStep * 1.2 Then _rowStep = _columnStep * 1.2
        leftMargin = PPEV.PageSettings.Margins.Left : topMargin = PPEV.PageSettings.Margins.Top
        If _rowStep * 4.5 > _columnStep Then PRNfont = CFontSize(PRNfont, _columnStep / 4.5) Else PRNfont = CFontSize(PRNfont, _rowStep / 1.5)
        ' The font is set to the smaller of columnStep / 3 and rowStep * 1.5. This replaces the
        ' size chosen on the previous line.
        If _rowStep * 1.5 > _columnStep / 3 Then PRNfont = CFontSize(PRNfont, _columnStep / 3) Else PRNfont = CFontSize(PRNfont, _rowStep * 1.5)
        CurrentX = leftMargin
        CurrentY = topMargin
        ' The grid lines start two rows below the title and span colCount + 2 columns by rowCount
        ' + 1 rows.
        Call SenDraw(PrintGraphics, CurrentX, CurrentY + (_rowStep * 2), _columnStep, _rowStep, (colCount + 2), (rowCount + 1))
        Call FitSTRMaker(CurrentX, CurrentY, PRNfont, System.Drawing.Color.Black, PrintGraphics, _
                                    "＜年間授業実績一覧表＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", _
                                    _columnStep * (colCount + 2))
        ' The cell font is reset smaller after the title. savedSize keeps this size as the
        ' baseline that every shrunk name is restored to.
        PRNfont = CFontSize(PRNfont, _columnStep / 4 / 1.5F)
        If _rowStep / 1.5 < PRNfont.SizeInPoints Then PRNfont = CFontSize(PRNfont, _rowStep / 1.5F)
        savedSize = PRNfont.SizeInPoints
        colNo = 0
        rowNo = 0
        For i = 0 To ClassCount
            ' Rows whose name in column 0 is empty are skipped and do not advance rowNo, so
            ' printed rows stay contiguous.
            If CalALL(i, 0).sNAME <> "" Then
                rowNo = rowNo + 1 : colNo = 0
                For colIndex = 0 To LessonColumnMax
                    If colIndex = 0 Then
                        ' rowNo starts at 1 for the first printed row, so y = topMargin + rowStep
                        ' * 2, which lines up with the top of the grid.
                        CurrentY = topMargin + (_rowStep * (rowNo + 1))
                        If i = 0 Then
                            CurrentX = leftMargin + _columnStep
                            strW = " 合 計 "
                            Call PSTRMaker(CurrentX, CurrentY, strW, PRNfont, System.Drawing.Color.Black, PrintGraphics)
                        Else
                            ' Class names of 3 or more characters get a font of savedSize × 3.6 ÷
                            ' length. For example, a baseline of 10 and a 6-character name give
                            ' 6pt.
                            If CalALL(i, colIndex).sNAME.Length >= 3 Then PRNfont = CFontSize(PRNfont, ((savedSize * 3.6) / VB.Len(CalALL(i, colIndex).sNAME)))
                            CurrentX = leftMargin
                            strW = CalALL(i, colIndex).sNAME
                            Call PSTRMaker(CurrentX, CurrentY, strW, PRNfont, System.Drawing.Color.Black, PrintGraphics)
                            PRNfont = NFontSize(PRNfont, savedSize)
                            CurrentX = leftMargin + _columnStep
                            ' iCNT is in tenths; for example, 125 prints as "12.5", right-aligned
                            ' to 7 characters.
                            strW = Right("       " & Format(CalALL(i, colIndex).iCNT / 10, "#####.#"), 7)
                            Call PSTRMaker(CurrentX, CurrentY, strW, PRNfont, System.Drawing.Color.Black, PrintGraphics)
                        End If
                        colNo = colNo + 1
                    ElseIf CalALL(0, colIndex).sNAME <> "" Then
                        CurrentX = leftMargin + (_columnStep * (colNo + 1))
                        CurrentY = topMargin + (_rowStep * (rowNo + 1))
                        If i = 0 Or colIndex = 0 Then
                            ' Heading names of 3 or more characters get a font of savedSize × 3.2
                            ' ÷ (length + 1), which narrows long lesson names to fit one cell.
                            If VB.Len(CalALL(i, colIndex).sNAME) >= 3 Then PRNfont = CFontSize(PRNfont, ((savedSize * 3.2) / (VB.Len(CalALL(i, colIndex).sNAME) + 1)))
                            strW = CalALL(i, colIndex).sNAME
                        Else
                            strW = Right("       " & Format(CalALL(i, colIndex).iCNT / 10, "#####.#"), 7)
                        End If
                        Call PSTRMaker(CurrentX, CurrentY, strW, PRNfont, System.Drawing.Color.Black, PrintGraphics)
                        PRNfont = NFontSize(PRNfont, savedSize)
                        colNo = colNo + 1
                    End If
                Next
            End If
        Next
        ' The progress form frmMsg is stopped and closed before the completion message appears.
        frmMsg.Timer2.Enabled = False
        frmMsg.picBox.Visible = False
        frmMsg.Close()
        Call SetMousePtr(gintMOUSE_DEFAULT)
        MsgBox("印刷が終了しました", , "印刷終了")
    End Sub
End Module
