' Picks a printer and its page settings from saved preferences, toggles the main window's menus,
' and draws the teacher annual-lesson report. CheckPrinterSettings reads the printer name, paper
' size, orientation and paper bin from the "Print" section via GetSetting. It applies them to
' fmdiNenkan.PrintDialog1, falling back to printer defaults where a saved value finds no match,
' and then calls SAVEREG. hyojiSAVE and hyojiBACK copy four menu states into menuMdi and back
' again. prnCALTEA lays out rows on a grid from the page margins and starts new pages itself
' through the PrintController.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Module basFileN



    ''' <summary>
    ''' Returns False when no printer is installed, when a saved name is no longer installed, or on
    ''' any exception; otherwise it applies the settings and returns True.
    ''' </summary>
    Public Function CheckPrinterSettings() As Boolean

        Dim PS As PrinterSettings
        Dim PPaperSize As PaperSize = Nothing
        ' Holds the last non-matching paper source seen, used as the fallback bin.
        Dim PPaperSource As PaperSource = Nothing
        ' Becomes True only when a paper source with the saved raw kind is found.
        Dim PPSource As Boolean
        Try
            Dim strDEV As System.Drawing.Printing.PrinterSettings.StringCollection
            strDEV = Drawing.Printing.PrinterSettings.InstalledPrinters
            PS = fmdiNenkan.PrintDialog1.PrinterSettings
            ' With no installed printers it returns before reading or writing any settings.
            If strDEV.Count <= 0 Then Return False
            '取得したプリンタリストから設定を取得
            Dim SetCheckFlg As Boolean = False
            Dim forInstall As String = ""

            ' Reads the saved device name; when nothing has been saved, this is empty.
            gstrRDevName = GetSetting(gconstCyviBexRegName, "Print", "DevName")
            ' A saved name that is installed is selected and ends the loop. When no name is saved,
            ' forInstall ends as the last non-empty installed name: saved "" with printers {A, B}
            ' gives B.
            For Each f As String In strDEV
                If f = gstrRDevName AndAlso f <> "" AndAlso gstrRDevName <> "" Then
                    '// Load printer
                    fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName = gstrRDevName ' 設定されていたらプリンタを設定する
                    SetCheckFlg = True
                    Exit For
                ElseIf gstrRDevName = Nothing OrElse gstrRDevName = "" Then
                    If f <> "" Then
                        forInstall = f
                    End If
                End If
            Next
            ' A saved name that is not installed leaves forInstall empty, so the function returns
            ' False rather than picking another printer.
            If SetCheckFlg = False AndAlso forInstall <> Nothing AndAlso forInstall <> "" Then
                fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName = forInstall
                gstrRDevName = forInstall
            ElseIf SetCheckFlg = False Then
                Return False
            End If

            If fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName = PS.PrinterName Then
                gstrRDevName = PS.PrinterName
            End If
            ' An unset or non-positive value falls back to A4.
            gintRPaperSize = GetSetting(gconstCyviBexRegName, "Print", "PaperSize", CStr(PaperKind.A4))
            If gintRPaperSize <= 0 Then
                gintRPaperSize = PaperKind.A4      '//A4
            End If
            ' Orientation is stored as Boolean text, defaulting to the current landscape flag, and
            ' is later assigned to Landscape.
            gintROrientation = GetSetting(gconstCyviBexRegName, "Print", "Orientation", CStr(PS.DefaultPageSettings.Landscape))
            ' The paper bin is stored under "DevModeDS" as a raw kind, defaulting to the current
            ' source's raw kind.
            gintRPaperBin = GetSetting(gconstCyviBexRegName, "Print", "DevModeDS", CStr(PS.DefaultPageSettings.PaperSource.RawKind))
            ' Selects the source whose RawKind equals the saved bin. If none matches, the last
            ' source listed is used instead. An empty list leaves the source unchanged.
            For Each PaperSourceBuf As PaperSource In fmdiNenkan.PrintDialog1.Document.PrinterSettings.PaperSources
                If PaperSourceBuf.RawKind = gintRPaperBin Then
                    PPSource = True
                    fmdiNenkan.PrintDialog1.Document.DefaultPageSettings.PaperSource = PaperSourceBuf
                    Exit For
                Else
                    PPaperSource = PaperSourceBuf
                End If
            Next
            If PPSource = False AndAlso PPaperSource IsNot Nothing Then
                fmdiNenkan.PrintDialog1.Document.DefaultPageSettings.PaperSource = PPaperSource
            End If
            '//PaperO
            fmdiNenkan.PrintDialog1.Document.DefaultPageSettings.Landscape = gintROrientation
            fmdiNenkan.PrintDialog1.Document.DefaultPageSettings.PaperSize.RawKind = CInt(gintRPaperSize)
            PPaperSize = Nothing
            If PS.PaperSizes IsNot Nothing Then
                ' Because the loop exits on the first Kind match, PPaperSize is non-null only when
                ' the saved size exists on this printer.
                For Each PaperSizeBuf As PaperSize In PS.PaperSizes
                    If PaperSizeBuf.Kind = gintRPaperSize Then
                        PPaperSize = PaperSizeBuf
                        Exit For
                    Else
                        PPaperSize = Nothing
                    End If
                Next
                ' With no match, the printer's default paper size is adopted and its Kind
                ' recorded, so SAVEREG receives the size actually in use.
                If PPaperSize Is Nothing AndAlso PS.DefaultPageSettings.PaperSize IsNot Nothing Then
                    gintRPaperSize = PS.DefaultPageSettings.PaperSize.Kind
                    fmdiNenkan.PrintDialog1.Document.DefaultPageSettings.PaperSize = PS.DefaultPageSettings.PaperSize

                ElseIf PPaperSize Is Nothing AndAlso gintRPaperSize = PaperKind.Custom Then

                    gintRPaperSize = PaperKind.Custom
                End If
            End If
            ' Runs after every fallback above, so the resolved values are the ones passed on.
            SAVEREG()
            ' Count is already known to be above zero here, so this yields True.
            Return If(strDEV.Count > 0, True, False)
        Catch ex As Exception
            Return False
        End Try
    End Function



    ''' <summary>
    ''' Stores the states as Short (True becomes -1), which CBool in hyojiBACK turns back into True.
    ''' Call it before hihyojiALL so the states can be restored.
    ''' </summary>
    Public Sub hyojiSAVE()
        menuMdi(1) = CShort(fmdiNenkan.fmdiFile.Enabled)
        menuMdi(2) = CShort(frmReport.Visible)
        menuMdi(3) = CShort(fmdiNenkan.RecordsMenu.Enabled)
        menuMdi(4) = CShort(fmdiNenkan.SummaryMenu.Enabled)
    End Sub
    Public Sub hyojiBACK()
        fmdiNenkan.fmdiFile.Enabled = CBool(menuMdi(1))
        frmReport.Visible = CBool(menuMdi(2))
        fmdiNenkan.RecordsMenu.Enabled = CBool(menuMdi(3))
        fmdiNenkan.SummaryMenu.Enabled = CBool(menuMdi(4))
    End Sub
    ''' <summary>
    ''' Leaves only the file menu usable and hides the report form.
    ''' </summary>
    Public Sub hihyojiALL()
        fmdiNenkan.fmdiFile.Enabled = True
        frmReport.Visible = False
        fmdiNenkan.RecordsMenu.Enabled = False
        fmdiNenkan.SummaryMenu.Enabled = False
    End Sub
    ''' <summary>
    ''' Marks a file as loaded through GintFileSuccess = 1 and enables every menu, button and window
    ''' item used after loading.
    ''' </summary>
    Public Sub menuGoOk()
        GintFileSuccess = 1
        fmdiNenkan.fmdiFile.Enabled = True
        fmdiNenkan.ToolStripButton3.Enabled = True  '//2003. 3.25
        fmdiNenkan.ToolStripButton4.Enabled = True  '//2003. 3.25
        frmReport.Visible = True
        fmdiNenkan.RecordsMenu.Enabled = True
        fmdiNenkan.SummaryMenu.Enabled = True
        fmdiNenkan.ToolStripMenuItem4.Enabled = True
        fmdiNenkan.ToolStripMenuItem5.Enabled = True
        fmdiNenkan.ToolStripMenuItem6.Enabled = True
        fmdiNenkan.ToolStripMenuItem7.Enabled = True
        fmdiNenkan.RecordsMenu.Enabled = True
        fmdiNenkan.SummaryMenu.Enabled = True
        fmdiNenkan.window.Enabled = True
        fmdiNenkan.window.Enabled = True
    End Sub

    ''' <summary>
    ''' Prints each teacher whose gintPrnOptTeach flag is 1. Rows sit at intG × GridStepY below the
    ''' top margin and columns at multiples of GridStepX. The page header repeats on each new page.
    ''' </summary>
    Public Sub prnCALTEA()

        SetMousePtr(gintMOUSE_HOURGLASS)
        PageNum = 1
        prnInit()
        Dim intZahyoTOPL As Integer
        Dim intZahyoTOPT As Integer

        Dim sngZahyoY As Double
        Dim J As Short
        Dim K As Short
        Dim intG As Short
        Dim sngM As Object

        ' Runs before the margins are read and any row is drawn.
        subJikanSu()
        intZahyoTOPL = PPEV.PageSettings.Margins.Left
        intZahyoTOPT = PPEV.PageSettings.Margins.Top
        intG = 0
        CurrentX = intZahyoTOPL
        CurrentY = intZahyoTOPT
        PSTRMaker(CurrentX, CurrentY, "＜先生の年間授業実績＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", PRNfont, System.Drawing.Color.Black, PrintGraphics)
        ' Puts the page number two-thirds of the way across the printable width: width 850 and
        ' left margin 50 give (800 / 3) × 2 + 50 ≈ 583.3.
        CurrentX = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 3) * 2 + PPEV.PageSettings.Margins.Left
        CurrentY = intZahyoTOPT
        PSTRMaker(CurrentX, CurrentY, PageNum.ToString & "ページ", PRNfont, System.Drawing.Color.Black, PrintGraphics)
        For J = 1 To TeacherCount
            If gintPrnOptTeach(J) = 1 Then
                ' Fills TeacherLessons and gintTeajyuKMAX for teacher J before that teacher's rows
                ' are drawn.
                subTeaNen(J)

                ' A non-zero intG means an earlier teacher's block is on this page. That block's
                ' total is printed first; the first block on a page skips this.
                If intG <> 0 Then
                    intG = intG + 1
                    CurrentX = intZahyoTOPL + (GridStepX * 23)
                    CurrentY = intZahyoTOPT + (GridStepY * intG)
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        PSTRMaker(CurrentX, CurrentY, "　　合計時間　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    Else
                        PSTRMaker(CurrentX, CurrentY, "　　合計分間　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    End If
                    CurrentX = intZahyoTOPL + (GridStepX * 33) ' 年間時数合計の位置 X
                    CurrentY = intZahyoTOPT + (GridStepY * intG) ' 年間時数合計の位置 Y
                    PSTRMaker(CurrentX, CurrentY, Format(sngZahyoY, "#,##0.0"), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    sngZahyoY = 0
                    Application.DoEvents()
                End If
                ' Starts a new page when the rows left (gintprnRowALL − intG) are fewer than the
                ' block's lesson rows plus 5. For example, 60 − 40 = 20 < 16 + 5. The page is
                ' ended and restarted by hand, then the header is redrawn at row 0.
                If gintprnRowALL - intG < gintTeajyuKMAX + 5 Then
                    PPEV.HasMorePages = True 'ページ出力は繰り返される
                    PrnDoc.PrintController.OnEndPage(PrnDoc, PPEV)
                    PrintGraphics = PrnDoc.PrintController.OnStartPage(PrnDoc, PPEV)
                    PageNum = PageNum + 1     'ページ番号を増やす
                    prnInit()                '各種初期化
                    intG = 0        '開始先頭行ZERO開始
                    CurrentX = intZahyoTOPL
                    CurrentY = intZahyoTOPT + (GridStepY * intG)
                    PSTRMaker(CurrentX, CurrentY, "＜先生の年間授業実績＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    CurrentX = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left) / 3) * 2 + PPEV.PageSettings.Margins.Left
                    CurrentY = intZahyoTOPT + (GridStepY * intG)
                    PSTRMaker(CurrentX, CurrentY, PageNum.ToString & "ページ", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                End If
                Application.DoEvents()


                ' Leaves one blank row, then puts the teacher name and the column headings on the
                ' next two rows.
                intG = intG + 2
                CurrentX = intZahyoTOPL + (GridStepX * 2)
                CurrentY = intZahyoTOPT + (GridStepY * intG)
                PSTRMaker(CurrentX, CurrentY, "先生名　" & Trim(strTname(J)), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                intG = intG + 1
                CurrentX = intZahyoTOPL + (GridStepX * 3)
                CurrentY = intZahyoTOPT + (GridStepY * intG)
                PSTRMaker(CurrentX, CurrentY, "(選択)科目名", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                CurrentX = intZahyoTOPL + (GridStepX * 13)
                CurrentY = intZahyoTOPT + (GridStepY * intG)
                PSTRMaker(CurrentX, CurrentY, "クラス名　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                CurrentX = intZahyoTOPL + (GridStepX * 23)
                CurrentY = intZahyoTOPT + (GridStepY * intG)
                PSTRMaker(CurrentX, CurrentY, If(GIntPrint_Hun_or_Jisuu = 0, "年間時数", "授業実績分間"), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                CurrentX = intZahyoTOPL + (GridStepX * 32)
                CurrentY = intZahyoTOPT + (GridStepY * intG)
                If GIntPrint_Hun_or_Jisuu = 0 Then
                    PSTRMaker(CurrentX, CurrentY, "授業時数/" & GIntPrint_DivideBy & "h", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                Else
                    PSTRMaker(CurrentX, CurrentY, "授業分間/" & GIntPrint_DivideBy & "min", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                End If


                ' Draws one row per lesson, from 1 to gintTeajyuKMAX.
                For K = 1 To gintTeajyuKMAX
                    intG = intG + 1
                    CurrentX = intZahyoTOPL + (GridStepX * 4)
                    CurrentY = intZahyoTOPT + (GridStepY * intG)
                    sngM = PRNfont.SizeInPoints

                    ' Shrinks the font by 10% while size × characters × 2.7 exceeds 16 columns
                    ' plus the left margin, stopping at 1.8 points. With size 10, 8 characters and
                    ' a limit of 160, it goes 216 → 194.4 → 174.96 → 157.46 and stops at 7.29.
                    ' sngM restores the size afterwards.
                    Do While PRNfont.SizeInPoints * VB.Len(Trim(New String(TeacherLessons(K).strLname))) * 2.7 > (GridStepX * 16 + intZahyoTOPL) And PRNfont.SizeInPoints > 1.8
                        PRNfont = CFontSize(PRNfont, PRNfont.SizeInPoints * 0.9F)
                    Loop
                    PSTRMaker(CurrentX, CurrentY, New String(TeacherLessons(K).strLname), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    PRNfont = NFontSize(PRNfont, sngM)
                    CurrentX = intZahyoTOPL + (GridStepX * 14)
                    CurrentY = intZahyoTOPT + (GridStepY * intG)

                    sngM = PRNfont.SizeInPoints

                    ' Applies the same shrink-and-restore rule to the class name column.
                    Do While PRNfont.SizeInPoints * VB.Len(Trim(New String(TeacherLessons(K).strCname))) * 2.7 > (GridStepX * 16 + intZahyoTOPL) And PRNfont.SizeInPoints > 1.8
                        PRNfont = CFontSize(PRNfont, PRNfont.SizeInPoints * 0.9F)
                    Loop
                    PSTRMaker(CurrentX, CurrentY, New String(TeacherLessons(K).strCname), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    PRNfont = NFontSize(PRNfont, sngM)

                    CurrentX = intZahyoTOPL + (GridStepX * 24)
                    CurrentY = intZahyoTOPT + (GridStepY * intG)

                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        ' intTimes is held in tenths, so 1234 prints as 123.4. The value is padded
                        ' with eight spaces and the right seven characters are kept, which
                        ' right-aligns it.
                        PSTRMaker(CurrentX, CurrentY, Microsoft.VisualBasic.Right("        " & Format(TeacherLessons(K).intTimes / 10, "#,##0.0"), 7) & "      ", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    Else
                        PSTRMaker(CurrentX, CurrentY, Format(TeacherLessons(K).intMinutes, "#,##0.0") & "      ", PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    End If
                    '年間時数
                    CurrentX = intZahyoTOPL + (GridStepX * 33)
                    CurrentY = intZahyoTOPT + (GridStepY * intG)
                    ' In hour mode a non-positive divisor becomes 35, then ×10 to match tenths:
                    ' 1750 / 350 = 5.0. In minute mode it defaults to 1750: 3500 / 1750 = 2.0.
                    Dim minValue As Integer = GIntPrint_DivideBy
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        If minValue <= 0 Then
                            minValue = 35
                        End If
                        minValue *= 10
                        PSTRMaker(CurrentX, CurrentY, Microsoft.VisualBasic.Right("        " & Format(TeacherLessons(K).intTimes / minValue, "#,##0.0"), 7), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    Else
                        If minValue <= 0 Then
                            minValue = 1750
                        End If
                        PSTRMaker(CurrentX, CurrentY, Format(TeacherLessons(K).intMinutes / minValue, "#,##0.0"), PRNfont, System.Drawing.Color.Black, PrintGraphics)
                    End If

                    ' The total comes from element 0 of TeacherLessons rather than a sum of the
                    ' rows. It is printed when the next teacher starts or after the loop.
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        sngZahyoY = TeacherLessons(0).intTimes / 10
                    Else
                        sngZahyoY = TeacherLessons(0).intMinutes
                    End If
                Next
                ' Counts the teachers printed.
                gintDONE = CShort(gintDONE + 1)
            End If
        Next

        ' Prints the last teacher's total. If no teacher was selected, sngZahyoY is still 0 and
        ' prints as 0.0.
        intG = intG + 1
        CurrentX = intZahyoTOPL + (GridStepX * 23)
        CurrentY = intZahyoTOPT + (GridStepY * intG)
        If GIntPrint_Hun_or_Jisuu = 0 Then
            PSTRMaker(CurrentX, CurrentY, "　　合計時間　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
        Else
            PSTRMaker(CurrentX, CurrentY, "　　合計分間　", PRNfont, System.Drawing.Color.Black, PrintGraphics)
        End If
        CurrentX = intZahyoTOPL + (GridStepX * 33) ' 年間時数合計の位置 X
        CurrentY = intZahyoTOPT + (GridStepY * intG) ' 年間時数合計の位置 Y
        PSTRMaker(CurrentX, CurrentY, Format(sngZahyoY, "#,##0.0"), PRNfont, System.Drawing.Color.Black, PrintGraphics)
        sngZahyoY = 0
        ' Ends the job after this page and closes the progress form.
        PPEV.HasMorePages = False
        frmMsg.Timer2.Enabled = False
        frmMsg.picBox.Visible = False
        frmMsg.Close()

        Call SetMousePtr(gintMOUSE_DEFAULT)
        ' Shows the completion message only after the final page has been drawn.
        MsgBox("印刷が終了しました", MsgBoxStyle.OkOnly, "印刷終了")
        Application.DoEvents()
    End Sub
End Module
