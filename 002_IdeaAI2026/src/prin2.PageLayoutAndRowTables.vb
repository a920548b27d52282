' Sizes and places day-by-hour grids on a PrintPageEventArgs page and builds per-entry line
' tables, all through shared fields of prin and basLogging. SPrnDispSize runs first for a page and
' leaves the grid counts, cell pitch and font size in prin. FprnDispPage (fixed rows and columns)
' or fprnDispPage2 (flowing placement) is then called once per grid with a running counter cntTTT;
' each returns the grid's origin in kaishiX and kaishiY or starts a new page through prin.NewPage.
' sYoubiDate and sYoubiDateM draw column headings at prin.PrintXY. sPCLSJCount and sPLSNJCount
' scan Define's JUGYO and Sentaku data and list, for each entry, one row for each line its busiest
' slot needs.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Module prin2
    Private NewP As Boolean
    Private ya As Integer
    Private yb As Integer

    ''' <summary>
    ''' Fills prin's layout fields for one page: grid counts (gintPrintCols, gintPrintRows,
    ''' gintPrintNPP, gintPageSizeFlg2), cell pitch (gintzahyoX, gintzahyoY) and gintIFontSize, then
    ''' calls prin.prnInit. With gintPageSizeFlg 1 and a positive gintPrintNPP, the grid count is
    ''' fixed and the font is fitted to the page. Otherwise as many grids as fit at gintRFontSize
    ''' are counted. iLIneCNT is the number of lines per hour slot in the height budget. After it
    ''' returns, gintPrintNPP is at least 1, which the paging functions below rely on.
    ''' </summary>
    Public Sub SPrnDispSize(ByRef PPEV As PrintPageEventArgs, ByRef iLIneCNT As Integer, Optional ByVal SplitNum As Integer = 2)
        ' Cleared so the expand step in the Select below is applied in this call.
        prin.GBolPrintAlreadyExpandedVH = False
        If prin.gintPageSizeFlg = 1 AndAlso prin.gintPrintNPP >= 1 Then
            If (prin.gintPageSizeFlg = 1 AndAlso prin.gintPrintNPP = 1) Then
                prin.gintPrintCols = 1
                prin.gintPrintRows = 1
            ElseIf PPEV.PageBounds.Height > PPEV.PageBounds.Width Then   ' Resize
                prin.gintPrintCols = SplitNum
                prin.gintPrintRows = CInt(prin.gintPrintNPP / prin.gintPrintCols)
            Else
                prin.gintPrintRows = SplitNum
                prin.gintPrintCols = CInt(prin.gintPrintNPP / prin.gintPrintRows)
            End If
            ' Width per cell: the page width less two side margins is split across the columns,
            ' one margin is added back when there are several columns (-(True) is 1 in VB), and 2
            ' is subtracted. The result is divided by the cells across one grid (gintLetters for
            ' each of gintDay+1 columns) plus pen and extra width. Margin settings are divided by
            ' 0.254, the millimetre to hundredth-inch factor matching PageBounds units.
            prin.gintzahyoX = ((PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254F * 2) / prin.gintPrintCols + prin.gintRPriterYokoyo / 0.254F * (-(prin.gintPrintCols > 1)) - 2) / (prin.gintLetters * (Define.gintDay + 1) + prin.PPen.Width + prin.AddWidth)
            ' Height per cell: the page height plus one margin per row, less two margins, is split
            ' per row. It is then divided by the grid's line count: iLIneCNT lines for each of
            ' gintHour+1 rows, plus 3, plus gintPrintNPP, pen and extra width.
            prin.gintzahyoY = CSng((PPEV.PageBounds.Height + prin.gintPrintRows * (-(prin.gintPrintRows > 0)) * (prin.gintRPriterTateyo / 0.254) - prin.gintRPriterTateyo / 0.254 * 2) / prin.gintPrintRows / (iLIneCNT * (Define.gintHour + 1) + 3 + prin.gintPrintNPP + prin.PPen.Width + prin.AddWidth))
            ' The font comes from the smaller pitch so text fits both ways; 1.333 is the ratio
            ' kept between pitch and font size throughout this file.
            If prin.gintzahyoX > prin.gintzahyoY Then
                prin.gintIFontSize = prin.gintzahyoY / 1.333F
            Else
                prin.gintIFontSize = prin.gintzahyoX / 1.333F
            End If
            Call prin.prnInit(PPEV)

        Else
            ' Auto mode: grids across are the floor of usable width over one grid's width at
            ' gintRFontSize (gintDay+2 columns of gintLetters characters plus a margin gap). Int
            ' truncates, so a page fitting 2.9 grids gets 2; zero is raised to 1 below.
            prin.gintPrintCols = CInt(Int((PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254F * 2) / ((prin.gintLetters * prin.gintRFontSize * 1.333F + prin.PPen.Width + prin.AddWidth) * (Define.gintDay + 2) + prin.gintRPriterYokoyo / 0.254F)))
            If prin.gintPrintCols <= 0 Then prin.gintPrintCols = 1
            ' Grids down are counted the same way: usable height (less two font lines) over one
            ' grid's height of iLIneCNT*(gintHour+2)+4 text lines, 1.5 margins and per-row pen
            ' width.
            prin.gintPrintRows = CInt(Int((PPEV.PageBounds.Height - prin.gintRPriterTateyo / 0.254 * 2 - prin.gintRFontSize * 1.333 * 2) / (prin.gintRPriterTateyo / 0.254 * 1.5 + prin.gintRFontSize * 1.333 * (iLIneCNT * (Define.gintHour + 2) + 3 + 1) + (prin.PPen.Width + prin.AddWidth) * (Define.gintHour + 2))))
            If prin.gintPrintRows <= 0 Then prin.gintPrintRows = 1
            ' gintPageSizeFlg2 keeps the raw product even when gintPrintNPP is reduced to 1 just
            ' below.
            prin.gintPageSizeFlg2 = prin.gintPrintCols * prin.gintPrintRows
            prin.gintPageSizeFlg2 = prin.gintPrintCols * prin.gintPrintRows
            prin.gintPrintNPP = prin.gintPageSizeFlg2

            ' One or two grids per page are printed as a single grid per page. A page giving 2
            ' columns by 1 row ends with NPP 1 while gintPageSizeFlg2 stays 2.
            If prin.gintPrintNPP <= 2 Then
                prin.gintPrintCols = 1
                prin.gintPrintRows = 1
                prin.gintPrintNPP = 1
            End If
            ' Auto mode keeps the requested font size and only recomputes the pitch for prnInit.
            prin.gintIFontSize = prin.gintRFontSize
            prin.gintzahyoX = ((PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254F * 2) / prin.gintPrintCols + prin.gintRPriterYokoyo / 0.254F * (-(prin.gintPrintCols > 1)) - 2) / (prin.gintLetters * (Define.gintDay + 1) + prin.PPen.Width + prin.AddWidth)
            prin.gintzahyoY = CSng((PPEV.PageBounds.Height + prin.gintPrintRows * (-(prin.gintPrintRows > 0)) * (prin.gintRPriterTateyo / 0.254) - prin.gintRPriterTateyo / 0.254 * 2) / prin.gintPrintRows / (iLIneCNT * (Define.gintHour + 1) + 3 + prin.gintPrintNPP + prin.PPen.Width + prin.AddWidth))
            Call prin.prnInit(PPEV)
        End If
        ' For these print kinds, the pitch comes from the page fit in legacy mode and from the
        ' font size otherwise. Every other kind uses square cells of font size times 1.333.
        Select Case prin.gintPrnBANGO  ' Resize
            Case 4, 5, 10, 54, 55, 56
                If prin.GintPrintLegacyMode = 1 Then
                Else
                    prin.gintzahyoY = prin.gintIFontSize * 1.333F
                    prin.gintzahyoX = prin.gintIFontSize * 1.333F
                End If
                ' Expansion scales the pitch by separate vertical and horizontal ratios, then
                ' refits the font to the smaller result. A 20 by 20 pitch with ratios 1.5 and 1.2
                ' gives 30 by 24 and font 24 / 1.333, about 18.
                If prin.GintPrintExpandVH > 0 Then
                    If prin.GBolPrintAlreadyExpandedVH = False Then
                        prin.GBolPrintAlreadyExpandedVH = True
                        prin.gintzahyoY = prin.gintzahyoY * prin.GSngPrintExpandVerticalRatio
                        prin.gintzahyoX = prin.gintzahyoX * prin.GSngPrintExpandHorizontalRatio
                        If prin.gintzahyoX < prin.gintzahyoY Then
                            prin.gintIFontSize = prin.gintzahyoX / 1.333
                        Else
                            prin.gintIFontSize = prin.gintzahyoY / 1.333
                        End If
                    End If
                End If
            Case Else
                prin.gintzahyoY = prin.gintIFontSize * 1.333F
                prin.gintzahyoX = prin.gintIFontSize * 1.333F
        End Select
        ' In fixed mode gintPageSizeFlg2 ends as 4, 6 or 8 when NPP is one of those, and as 1 for
        ' any other count. fprnDispPage2 has special positions only for these three values.
        If prin.gintPageSizeFlg = 1 Then
            prin.gintPageSizeFlg2 = 1
        End If
        If prin.gintPageSizeFlg = 1 And prin.gintPrintNPP = 4 Then prin.gintPageSizeFlg2 = 4
        If prin.gintPageSizeFlg = 1 And prin.gintPrintNPP = 6 Then prin.gintPageSizeFlg2 = 6


        If prin.gintPageSizeFlg = 1 And prin.gintPrintNPP = 8 Then prin.gintPageSizeFlg2 = 8


    End Sub


    ''' <summary>
    ''' Places grid number cntTTT in the fixed rows-by-columns arrangement from SPrnDispSize and
    ''' returns its top-left in kaishiX and kaishiY. When cntTTT begins a fresh group of
    ''' gintPrintNPP, it starts a new page instead. Returns 1 on success and 0 when prin.NewPage
    ''' returns False; iLIneCNT is not read. The first call, with startFlg not 1, only sets the
    ''' margins and arms startFlg.
    ''' </summary>
    Function FprnDispPage(ByRef PPEV As PrintPageEventArgs, ByRef iLIneCNT As Integer, ByRef cntTTT As Integer, ByRef pageFlg As Integer, ByRef kaishiY As Integer, ByRef kaishiX As Integer, ByRef startFlg As Integer, ByRef totalJikan As Integer, ByRef tajikan As Integer) As Integer
        Dim PG As Drawing.Graphics = PPEV.Graphics
        Dim tmpTTT As Integer
        Dim tmpPage As Integer = 0
        Dim tmpRetu As Integer = 0
        tmpTTT = cntTTT
        ' Folds cntTTT into 1..NPP+1, with a group start landing on NPP+1 rather than 1. With NPP
        ' 4, counts 2, 6 and 10 give 2, and counts 5 and 9 give 5. Needs gintPrintNPP of at least
        ' 1, or the loop never ends.
        Do Until tmpTTT <= prin.gintPrintNPP + 1
            tmpTTT = tmpTTT - prin.gintPrintNPP
        Loop
        Dim newPageFlg As Boolean = False
        FprnDispPage = 0
        ' Only the folded value NPP+1 (one past a full group) asks for a new page; 1, the very
        ' first grid, does not.
        If ((tmpTTT - 1) Mod prin.gintPrintNPP = 0) Then
            If tmpTTT <> 1 Then
                newPageFlg = True
            End If
        End If
        If prin.gintPrintPage = prin.gintViewPage Then
            prin.GBolViewPage = True
        End If

        ' Splits the slot into a 0-based row (tmpPage) and column (tmpRetu); with 2 columns, slot
        ' 4 gives row 1, column 1.
        Do Until tmpTTT <= prin.gintPrintCols
            tmpTTT = tmpTTT - prin.gintPrintCols
            tmpPage = tmpPage + 1
        Loop
        tmpRetu = tmpTTT - 1

        If startFlg = 1 Then
            If Not newPageFlg Then
                pageFlg = 1
                totalJikan = 0
                tajikan = 0
                ' Column origins step by (page width less one margin) / columns, starting one
                ' margin in. Row origins step by the usable height (less two margins and two pitch
                ' lines) / rows, starting one margin plus one pitch down.
                kaishiX = CInt(tmpRetu * ((PPEV.PageBounds.Width - prin.gintRPriterYokoyo / 0.254) / prin.gintPrintCols) + prin.gintRPriterYokoyo / 0.254)
                kaishiY = CInt(tmpPage * ((PPEV.PageBounds.Height - prin.gintRPriterTateyo / 0.254 * 2 - prin.gintzahyoY * 2) / prin.gintPrintRows) + prin.gintRPriterTateyo / 0.254 + prin.gintzahyoY)
            Else
                ' New page: the origins go back to the printer margins before NewPage is called,
                ' but pageFlg and PrintXY are reset to 0 only if it succeeds.
                kaishiY = PPEV.PageSettings.Margins.Top
                kaishiX = PPEV.PageSettings.Margins.Left
                If Not prin.NewPage(PPEV, PG) Then
                    FprnDispPage = 0
                    Exit Function
                End If
                pageFlg = 0

                prin.PrintXY.X = 0
                prin.PrintXY.Y = 0
            End If
        Else
            ' First call: use the margins and set startFlg so later calls compute positions.
            kaishiX = PPEV.PageSettings.Margins.Left
            kaishiY = PPEV.PageSettings.Margins.Top
            startFlg = 1
        End If
        FprnDispPage = 1
    End Function

    ''' <summary>
    ''' Flowing placement: uses the space left under prin.PrintXY.Y and to the right of kaishiX to
    ''' decide whether grid cntTTT goes beside the last one, below it, or on a new page. Fixed half,
    ''' third and quarter positions are used when gintPageSizeFlg2 is 4, 6 or 8. A grid is
    ''' (gintPrnDmax + 2) * (gintzahyoX * gintLetters + 2) wide and about (gintPrnHmax + 1) rows of
    ''' iLIneCNT lines high. Returns 1, or 0 when prin.NewPage returns False.
    ''' </summary>
    Function fprnDispPage2(ByRef PPEV As PrintPageEventArgs, ByRef iLIneCNT As Integer, ByRef cntTTT As Integer, ByRef pageFlg As Integer, ByRef kaishiY As Integer, ByRef kaishiX As Integer, ByRef startFlg As Integer, ByRef totalJikan As Integer, ByRef tajikan As Integer) As Integer
        Dim PG As Drawing.Graphics = PPEV.Graphics
        fprnDispPage2 = 0
        Dim newPageFlg2 As Integer = 0
        ' newPageFlg2 is 1 when, in landscape fixed mode, cntTTT starts a new row inside a page:
        ' counts 3 and 7 for NPP 4, 4 and 10 for NPP 6, 5 and 13 for NPP 8. It is 2 when cntTTT
        ' starts a new group of NPP (set below, overriding 1), and 0 otherwise.
        If PPEV.PageBounds.Height < PPEV.PageBounds.Width Then   ' Resize
            If prin.gintPageSizeFlg = 1 And prin.gintPrintNPP = 4 And cntTTT Mod 2 = 1 And cntTTT Mod 4 <> 1 Then
                newPageFlg2 = 1
            ElseIf prin.gintPageSizeFlg = 1 And prin.gintPrintNPP = 6 And cntTTT Mod 3 = 1 And cntTTT Mod 6 <> 1 Then
                newPageFlg2 = 1
            ElseIf prin.gintPageSizeFlg = 1 And prin.gintPrintNPP = 8 And cntTTT Mod 4 = 1 And cntTTT Mod 8 <> 1 Then
                newPageFlg2 = 1
            End If
        End If
        ' Applies in both orientations. Count 1 also gets 2, but the first call takes the startFlg
        ' branch instead.
        If prin.gintPageSizeFlg = 1 And prin.gintPrintNPP = 4 And cntTTT Mod 4 = 1 Then
            newPageFlg2 = 2
        ElseIf prin.gintPageSizeFlg = 1 And prin.gintPrintNPP = 6 And cntTTT Mod 6 = 1 Then
            newPageFlg2 = 2
        ElseIf prin.gintPageSizeFlg = 1 And prin.gintPrintNPP = 8 And cntTTT Mod 8 = 1 Then
            newPageFlg2 = 2
        End If

        If startFlg = 1 Then
            ' And binds tighter than Or, so the test passes on flag 2, or on flag 0 with either
            ' too little height left below PrintXY.Y or gintPageSizeFlg 0 with gintPageSizeFlg2 1.
            ' The height needed grows by 2, 3 or 4 pitch lines for gintPageSizeFlg2 4, 6 or 8.
            ' Flag 1 never enters here.
            If newPageFlg2 = 2 Or newPageFlg2 = 0 And (PPEV.PageBounds.Height - prin.PrintXY.Y + 2 * PPEV.PageSettings.Margins.Top - prin.gintzahyoY < (prin.gintPrnHmax + 1) * (prin.gintzahyoY * iLIneCNT + 2) + prin.gintzahyoY * (6 - iLIneCNT + (-(prin.gintPageSizeFlg2 = 4)) * 2 + (-(prin.gintPageSizeFlg2 = 6)) * 3 + (-(prin.gintPageSizeFlg2 = 8)) * 4) + 1 Or prin.gintPageSizeFlg = 0 And prin.gintPageSizeFlg2 = 1) Then
                pageFlg = 1
                totalJikan = 0
                tajikan = 0
                ' With no room below, try the right: there is room when page width plus left
                ' margin exceeds two grid widths past kaishiX. A group start (flag 2) always goes
                ' to a new page.
                If newPageFlg2 = 0 And (PPEV.PageBounds.Width + PPEV.PageSettings.Margins.Left) > (prin.gintPrnDmax + 2) * (prin.gintzahyoX * prin.gintLetters + 2) * 2 + kaishiX Then
                    ' Portrait puts the next grid at half width for 4, 6 and 8; otherwise kaishiX
                    ' advances by one grid width.
                    If PPEV.PageBounds.Height > PPEV.PageBounds.Width Then   ' Resize
                        If prin.gintPageSizeFlg2 = 4 Or prin.gintPageSizeFlg2 = 6 Or prin.gintPageSizeFlg2 = 8 Then   ' Resize
                            kaishiX = CInt(PPEV.PageBounds.Width / 2)
                        Else
                            kaishiX = CInt(kaishiX + (prin.gintPrnDmax + 2) * (prin.gintzahyoX * prin.gintLetters + 2))
                        End If
                    Else
                        ' Landscape picks the next fixed column from the current kaishiX. For 6
                        ' (thirds), any positive kaishiX moves to two thirds. For 8 (quarters), a
                        ' kaishiX at or past a quarter moves to three quarters and any other
                        ' positive one to half.
                        If prin.gintPageSizeFlg2 = 4 Then
                            kaishiX = CInt(PPEV.PageBounds.Width / 2)
                        ElseIf prin.gintPageSizeFlg2 = 6 Then
                            If kaishiX > 0 Then
                                kaishiX = CInt(PPEV.PageBounds.Width / 3 * 2)
                            Else
                                kaishiX = CInt(PPEV.PageBounds.Width / 3)
                            End If
                        ElseIf prin.gintPageSizeFlg2 = 8 Then
                            If kaishiX >= PPEV.PageBounds.Width / 4 Then
                                kaishiX = CInt(PPEV.PageBounds.Width / 4 * 3)
                            ElseIf kaishiX > 0 Then
                                kaishiX = CInt(PPEV.PageBounds.Width / 4 * 2)
                            Else
                                kaishiX = CInt(PPEV.PageBounds.Width / 4)
                            End If
                        Else
                            kaishiX = CInt(kaishiX + (prin.gintPrnDmax + 2) * (prin.gintzahyoX * prin.gintLetters + 2))
                        End If
                    End If
                Else
                    ' Neither below nor beside fits, or a group starts: reset to the margins and
                    ' start a new page.
                    kaishiY = PPEV.PageSettings.Margins.Top
                    kaishiX = PPEV.PageSettings.Margins.Left
                    If Not prin.NewPage(PPEV, PG) Then
                        fprnDispPage2 = 0
                        Exit Function
                    End If
                    pageFlg = 0
                    prin.PrintXY.X = 0
                    prin.PrintXY.Y = 0
                End If
            Else
                ' Enough height remains (or flag 1): the grid stays on this page, and the choice
                ' is between moving down and moving right.
                pageFlg = 1
                totalJikan = 0
                tajikan = 0
                If PPEV.PageBounds.Height > PPEV.PageBounds.Width Then   ' Resize
                    ' Portrait moves down when no grid fits to the right or, for 4, 6 and 8, on
                    ' odd counts. With 4, an odd count goes to the lower half at height/2 plus one
                    ' pitch, and even counts move right to half width.
                    If (PPEV.PageBounds.Width + PPEV.PageSettings.Margins.Left < (prin.gintPrnDmax + 2) * (prin.gintzahyoX * prin.gintLetters + 2) * 2 + kaishiX) Or (prin.gintPageSizeFlg2 >= 4 And cntTTT Mod 2 = 1) Then   ' Resize
                        If prin.gintPageSizeFlg2 = 4 Then
                            kaishiY = CInt(PPEV.PageBounds.Height / 2 + prin.gintzahyoY)
                        ElseIf prin.gintPageSizeFlg2 = 6 Then
                            ' For 6 and 8, the row band is chosen from how far PrintXY.Y has
                            ' already reached. With 8, a last line at or past half height sends
                            ' the grid to three quarters.
                            If prin.PrintXY.Y > PPEV.PageBounds.Height / 2 Then
                                kaishiY = CInt(PPEV.PageBounds.Height / 3 * 2)
                            Else
                                kaishiY = CInt(PPEV.PageBounds.Height / 3)
                            End If
                        ElseIf prin.gintPageSizeFlg2 = 8 Then
                            If prin.PrintXY.Y - prin.gintzahyoY >= PPEV.PageBounds.Height / 2 Then
                                kaishiY = CInt(PPEV.PageBounds.Height / 4 * 3)
                            ElseIf prin.PrintXY.Y - prin.gintzahyoY >= PPEV.PageBounds.Height / 4 Then
                                kaishiY = CInt(PPEV.PageBounds.Height / 4 * 2)
                            Else
                                kaishiY = CInt(PPEV.PageBounds.Height / 4)
                            End If
                        Else
                            ' Other layouts continue one pitch below the last printed line.
                            kaishiY = CInt(prin.PrintXY.Y + prin.gintzahyoY)
                        End If
                        kaishiX = PPEV.PageSettings.Margins.Left
                    Else
                        If prin.gintPageSizeFlg2 = 4 Or prin.gintPageSizeFlg2 = 6 Or prin.gintPageSizeFlg2 = 8 Then   ' Resize
                            kaishiX = CInt(PPEV.PageBounds.Width / 2)
                        Else
                            kaishiX = CInt(kaishiX + (prin.gintPrnDmax + 2) * (prin.gintzahyoX * prin.gintLetters + 2))
                        End If
                    End If
                Else
                    ' Landscape moves down when no grid fits to the right or when the count starts
                    ' a row: odd counts for 4, 1 mod 3 for 6, 1 mod 4 for 8. All three go to half
                    ' height plus one pitch, and x returns to the left margin.
                    If (PPEV.PageBounds.Width + PPEV.PageSettings.Margins.Left < (prin.gintPrnDmax + 2) * (prin.gintzahyoX * prin.gintLetters + 2) * 2 + kaishiX) Or prin.gintPageSizeFlg2 = 4 And cntTTT Mod 2 = 1 Or prin.gintPageSizeFlg2 = 6 And cntTTT Mod 3 = 1 Or prin.gintPageSizeFlg2 = 8 And cntTTT Mod 4 = 1 Then
                        If prin.gintPageSizeFlg2 = 4 Or prin.gintPageSizeFlg2 = 6 Or prin.gintPageSizeFlg2 = 8 Then   ' Resize
                            kaishiY = CInt(PPEV.PageBounds.Height / 2 + prin.gintzahyoY)
                        Else
                            kaishiY = CInt(prin.PrintXY.Y + prin.gintzahyoY)
                        End If
                        kaishiX = PPEV.PageSettings.Margins.Left
                    Else
                        ' Moving right uses the same fixed columns as above. With gintPageSizeFlg2
                        ' 4 and room on the page, count 2 goes to half width and count 3 (flag 1)
                        ' drops to half height at the left margin. Count 4 goes right again, and
                        ' count 5 (flag 2) leads to the new-page branch.
                        If prin.gintPageSizeFlg2 = 4 Then
                            kaishiX = CInt(PPEV.PageBounds.Width / 2)
                        ElseIf prin.gintPageSizeFlg2 = 6 Then
                            If kaishiX > 0 Then
                                kaishiX = CInt(PPEV.PageBounds.Width / 3 * 2)
                            Else
                                kaishiX = CInt(PPEV.PageBounds.Width / 3)
                            End If
                        ElseIf prin.gintPageSizeFlg2 = 8 Then
                            ' Here a kaishiX exactly at a quarter width moves to half, not three
                            ' quarters.
                            If kaishiX > PPEV.PageBounds.Width / 4 Then
                                kaishiX = CInt(PPEV.PageBounds.Width / 4 * 3)
                            ElseIf kaishiX > 0 Then
                                kaishiX = CInt(PPEV.PageBounds.Width / 4 * 2)
                            Else
                                kaishiX = CInt(PPEV.PageBounds.Width / 4)
                            End If
                        Else
                            kaishiX = CInt(kaishiX + (prin.gintPrnDmax + 2) * (prin.gintzahyoX * prin.gintLetters + 2))
                        End If
                    End If
                End If
            End If
        Else
            ' The first call sets the margins and startFlg, as in FprnDispPage.
            kaishiX = PPEV.PageSettings.Margins.Left
            kaishiY = PPEV.PageSettings.Margins.Top
            startFlg = 1
        End If
        fprnDispPage2 = 1
    End Function

    ''' <summary>
    ''' Draws a column heading at prin.PrintXY: the entry gstrPrintDATE(yobi) when gintPrintDATE is
    ''' 1, otherwise the day name Define.gstrDay(yobi) centred in gintLetters character cells.
    ''' </summary>
    Sub sYoubiDate(ByRef prnOBJ As Drawing.Graphics, ByRef yobi As Integer)
        Dim strPrint As String

        If prin.gintPrintDATE = 1 Then
            strPrint = prin.gstrPrintDATE(yobi)
            ' Long date strings in narrow columns are drawn with a shrunken font. gintLetters 2
            ' and an 8-character string at size 10 give size 10 * 2 / 5 = 4. The saved size is
            ' restored after drawing, keeping the family and style.
            Dim PFg As Single
            PFg = prin.PFont.Size
            If Len(strPrint) > 5 And prin.gintLetters < 5 Then
                prin.SetPFont(New Font(prin.PFont.FontFamily, prin.PFont.Size * prin.gintLetters / 5, prin.PFont.Style))
            ElseIf Len(strPrint) > 2 And prin.gintLetters < 3 Then
                prin.SetPFont(New Font(prin.PFont.FontFamily, prin.PFont.Size * prin.gintLetters / 3, prin.PFont.Style))
            End If
            prnOBJ.DrawString(strPrint, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            prin.SetPFont(New Font(prin.PFont.FontFamily, PFg, prin.PFont.Style))
        Else
            Dim strSpace As String

            ' Centres by prefixing full-width spaces, but only when more than one cell is spare.
            ' Half the spare cells is rounded by the implicit Integer conversion: 4 letters and a
            ' 1-character name give 1.5, which becomes 2 spaces.
            If prin.gintLetters - 1 > Len(Trim(Define.gstrDay(yobi))) Then
                strSpace = VB.Left("　　　　　　　　　　", (prin.gintLetters - Len(Trim(Define.gstrDay(yobi)))) / 2)
            Else
                strSpace = ""
            End If

            strPrint = Trim(Define.gstrDay(yobi))
            ' Columns of 1 or 2 letters cut the name to that many characters before fstrMoji
            ' formats it.
            If prin.gintLetters < 3 And prin.gintLetters > 0 Then
                strPrint = VB.Left(strPrint, prin.gintLetters)
            End If

            prnOBJ.DrawString(strSpace + prin.fstrMoji(strPrint, prin.gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)

        End If
    End Sub

    ''' <summary>
    ''' Pads with an alternating half- and full-width space string, then draws either the date or
    ''' the day name in parentheses. In both cases the padding is sized from the trimmed date
    ''' string, and the font is never changed.
    ''' </summary>
    Sub sYoubiDateM(ByRef prnOBJ As Drawing.Graphics, ByRef yobi As Integer)
        Dim strSpace As String
        If prin.gintPrintDATE = 1 Then
            If prin.gintLetters - 1 > Len(Trim(prin.gstrPrintDATE(yobi))) Then
                strSpace = VB.Left(" 　 　 　 　 　 ", (prin.gintLetters - 1 - Len(Trim(prin.gstrPrintDATE(yobi)))) / 2)
                prnOBJ.DrawString(strSpace + Trim(prin.gstrPrintDATE(yobi)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            Else
                prnOBJ.DrawString(Trim(prin.gstrPrintDATE(yobi)), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If
        Else
            If prin.gintLetters - 1 > Len(Trim(prin.gstrPrintDATE(yobi))) Then
                strSpace = VB.Left(" 　 　 　 　 　 ", (prin.gintLetters - 1 - Len(Trim(prin.gstrPrintDATE(yobi)))) / 2)
                prnOBJ.DrawString(strSpace + "(" + Define.gstrDay(yobi) + ")", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            Else
                prnOBJ.DrawString("(" + Define.gstrDay(yobi) + ")", prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds basLogging.WKPrnTable and WKPrnTableC from wkPTable, matching on CRLT intC. For
    ''' each entry k (slots 1 to wkPTable(0).iNum), it finds the most lines any single day/hour slot
    ''' needs and appends that many rows (iNum k, iCNT 1, 2, …). Index 0 of each output holds the
    ''' row count. With an empty wkPTable, both tables are left with count 0.
    ''' </summary>
    Sub sPCLSJCount(ByRef wkPTable() As prin.tprnTBL)
        ReDim basLogging.WKPrnTable(1)
        basLogging.WKPrnTable(0).iNum = 0
        ReDim basLogging.WKPrnTableC(1)
        basLogging.WKPrnTableC(0).iNum = 0
        Dim IX0, IX1, IX2, IX3, IX4 As Integer
        Dim ichk As Integer
        Dim itmpICNT As Integer
        Dim i, k, i2 As Integer
        Dim IL As Integer
        Dim iLIneCNT As Integer

        '-------------------------------------------------------------------

        itmpICNT = 0
        If wkPTable(0).iNum <= 0 Then Exit Sub

        For IX0 = 1 To wkPTable(0).iNum

            k = wkPTable(IX0).iNum
            iLIneCNT = 0
            IL = 0

            For IX2 = 1 To Define.gintDay
                For IX3 = 1 To Define.gintHour

                    ' Regular items: each occurrence i of an item whose first CRLT has intC k and
                    ' that falls on this day and hour adds one line.
                    For IX1 = 1 To Define.gintJyugyo

                        If Define.JUGYO(IX1).CRLT(0).intC = k Then
                            i2 = Define.JUGYO(IX1).numMAX
                            For i = 1 To i2

                                If IX2 = Define.JUGYO(IX1).intDnum(i) And IX3 = Define.JUGYO(IX1).intHnum(i) Then
                                    iLIneCNT = iLIneCNT + 1

                                End If
                            Next i
                        End If
                    Next IX1

                    ' 選択部分
                    For IX1 = 1 To Define.gintSJyugyo

                        ' Selection items: the first member with intC k whose jFlg has "○" at an
                        ' occurrence in this slot fixes that occurrence (ichk). Every member of
                        ' the group marked at ichk then adds a line, so three marked members give
                        ' three lines even if only one matches k.
                        ichk = 0
                        For IX4 = 1 To Define.Sentaku(IX1).intCRLTMAX
                            If Define.Sentaku(IX1).CRLT(IX4).intC = k Then
                                i2 = Define.Sentaku(IX1).numMAX

                                For i = 1 To i2
                                    If IX2 = Define.Sentaku(IX1).intDnum(i) And IX3 = Define.Sentaku(IX1).intHnum(i) And Mid(CStr((Define.Sentaku(IX1).CRLT(IX4).jFlg)), i, 1) = "○" Then
                                        ichk = i
                                        Exit For
                                    End If

                                Next i
                            End If
                            If ichk > 0 Then
                                Exit For
                            End If
                        Next IX4

                        If ichk > 0 Then

                            For IX4 = 1 To Define.Sentaku(IX1).intCRLTMAX
                                If Mid(CStr((Define.Sentaku(IX1).CRLT(IX4).jFlg)), ichk, 1) = "○" Then
                                    iLIneCNT = iLIneCNT + 1
                                End If
                            Next IX4
                        End If
                    Next IX1

                    ' IL keeps the busiest slot; the counter restarts for each slot.
                    If iLIneCNT > IL Then
                        IL = iLIneCNT
                    End If

                    iLIneCNT = 0

                Next IX3

            Next IX2


            '-------------------------------------------------------------------

            If IL > 0 Then
                ' The arrays keep one spare slot past the last row. IL 3 after 2 earlier rows
                ' gives rows 3, 4 and 5 with iCNT 1, 2 and 3.
                ReDim Preserve basLogging.WKPrnTable(itmpICNT + IL + 1)
                ReDim Preserve basLogging.WKPrnTableC(itmpICNT + IL + 1)
                For i2 = 1 To IL
                    itmpICNT = itmpICNT + 1

                    basLogging.WKPrnTable(itmpICNT).iNum = k
                    basLogging.WKPrnTableC(itmpICNT).iNum = k

                    basLogging.WKPrnTable(itmpICNT).iCNT = i2
                    basLogging.WKPrnTableC(itmpICNT).iCNT = i2

                Next i2
            Else
                ' NPP条件の場合、分割印刷数で、空白表示のない場合にラインカウントが不正になるため変更
                itmpICNT = itmpICNT + 1
                ' An entry with no lines still gets one row with iCNT 1, so every entry appears at
                ' least once.
                ReDim Preserve basLogging.WKPrnTable(itmpICNT + 1)
                ReDim Preserve basLogging.WKPrnTableC(itmpICNT + 1)
                basLogging.WKPrnTable(itmpICNT).iNum = k
                basLogging.WKPrnTableC(itmpICNT).iNum = k

                basLogging.WKPrnTable(itmpICNT).iCNT = 1
                basLogging.WKPrnTableC(itmpICNT).iCNT = 1
            End If

            IL = 0

        Next IX0
        '-------------------------------------------------------------------

        basLogging.WKPrnTable(0).iNum = itmpICNT
        basLogging.WKPrnTableC(0).iNum = itmpICNT
    End Sub

    ''' <summary>
    ''' Runs the same scan as sPCLSJCount but matches members on CRLT intL and fills only
    ''' WKPrnTable; WKPrnTableC is left as it was. Here the array grows by one slot per appended
    ''' row.
    ''' </summary>
    Sub sPLSNJCount(ByRef wkPTable() As prin.tprnTBL)
        ReDim basLogging.WKPrnTable(1)
        basLogging.WKPrnTable(0).iNum = 0
        Dim IX0, IX1, IX2, IX3, IX4 As Integer
        Dim ichk As Integer
        Dim itmpICNT As Integer
        Dim i, k, i2 As Integer
        Dim IL As Integer
        Dim iLIneCNT As Integer

        '-------------------------------------------------------------------

        itmpICNT = 0
        If wkPTable(0).iNum <= 0 Then Exit Sub

        For IX0 = 1 To wkPTable(0).iNum

            k = wkPTable(IX0).iNum
            iLIneCNT = 0
            IL = 0

            For IX2 = 1 To Define.gintDay
                For IX3 = 1 To Define.gintHour

                    For IX1 = 1 To Define.gintJyugyo

                        If Define.JUGYO(IX1).CRLT(0).intL = k Then
                            i2 = Define.JUGYO(IX1).numMAX
                            For i = 1 To i2

                                If IX2 = Define.JUGYO(IX1).intDnum(i) And IX3 = Define.JUGYO(IX1).intHnum(i) Then


                                    iLIneCNT = iLIneCNT + 1

                                End If
                            Next i
                        End If
                    Next IX1

                    ' 選択部分
                    For IX1 = 1 To Define.gintSJyugyo

                        ichk = 0
                        For IX4 = 1 To Define.Sentaku(IX1).intCRLTMAX
                            ' Same selection rule: the member found must have intL k, but every
                            ' marked member of the group is counted.
                            If Define.Sentaku(IX1).CRLT(IX4).intL = k Then
                                i2 = Define.Sentaku(IX1).numMAX
                                For i = 1 To i2
                                    If IX2 = Define.Sentaku(IX1).intDnum(i) And IX3 = Define.Sentaku(IX1).intHnum(i) And Mid(CStr((Define.Sentaku(IX1).CRLT(IX4).jFlg)), i, 1) = "○" Then
                                        ichk = i
                                        Exit For
                                    End If

                                Next i
                            End If
                            If ichk > 0 Then
                                Exit For
                            End If
                        Next IX4

                        If ichk > 0 Then

                            For IX4 = 1 To Define.Sentaku(IX1).intCRLTMAX
                                If Mid(CStr((Define.Sentaku(IX1).CRLT(IX4).jFlg)), ichk, 1) = "○" Then
                                    iLIneCNT = iLIneCNT + 1
                                End If
                            Next IX4
                        End If
                    Next IX1

                    If iLIneCNT > IL Then
                        IL = iLIneCNT
                    End If

                    iLIneCNT = 0

                Next IX3

            Next IX2

            '-------------------------------------------------------------------

            If IL > 0 Then
                For i2 = 1 To IL

                    itmpICNT = itmpICNT + 1
                    ReDim Preserve basLogging.WKPrnTable(itmpICNT + 1)
                    basLogging.WKPrnTable(itmpICNT).iNum = k

                    basLogging.WKPrnTable(itmpICNT).iCNT = i2

                Next i2
            Else
                ' NPP条件の場合、分割印刷数で、空白表示のない場合にラインカウントが不正になるため変更
                itmpICNT = itmpICNT + 1
                ReDim Preserve basLogging.WKPrnTable(itmpICNT + 1)
                basLogging.WKPrnTable(itmpICNT).iNum = k
                basLogging.WKPrnTable(itmpICNT).iCNT = 1
            End If

            IL = 0

        Next IX0
        '-------------------------------------------------------------------

        basLogging.WKPrnTable(0).iNum = itmpICNT
    End Sub

End Module
