' Handles a mouse press on the Pic1 grid: it turns the pixel position into a column and a row,
' maps them to a day and period pair and a layer row, then fills the shared TeDDS record from the
' matching InTeach2020, InLesson2020, InClass2020 or InRoom2020 cell. It also sets TeMigi from
' TenaDDSClones at each stage and gives TeDDD only the shift state. Before the lookup, it renders
' the pressed cell into a cursor-sized bitmap by briefly swapping the shared cell and font sizes,
' then passes that bitmap to IcnMakeT2. The first entry's intHOPT decides whether the selection
' stays live or is recorded in TeMigi and then cleared with an early exit, and mask flags can
' still cancel it afterwards. Finally, the method counts the length of the pressed group and moves
' the period by the gap between sjNUM and sKnum.
Option Strict Off
Option Explicit On
Partial Public Class frmTenav3
    Inherits System.Windows.Forms.Form
#Region "Pic1_MouseDown"
    Private Sub Pic1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseDown
        ' MouseButtons values are bit flags starting at &H100000, so integer division gives 1 for
        ' Left, 2 for Right and 4 for Middle.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' The comparison yields True, which is -1 in Visual Basic, when Shift is held, so Math.Abs
        ' turns it into 1; otherwise the result is 0.
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Integer = eventSender.Tag
        '1----------------------------------------
        Dim iDD As Integer
        Dim iHH As Integer
        Dim rrr As Integer
        Dim CCC As Integer
        Dim AAA As Integer
        Dim BBB As Integer
        Dim KKK As Integer
        Dim JJJ As Integer
        Dim NN As Integer
        Dim Q As Integer
        Dim ii As Integer
        Dim J As Integer
        Dim Kounum2 As Integer
        '再チェック
        Dim sJJ As Integer
        Dim sINTHOPT As Integer


        '------------------------------------------
        Call sTeTCRTClear(TeDDS)
        Call sTeTCRTClear(TeDDD)
        TeDDS.sSJ = 0
        TeMigi = TenaDDSClones(TeDDS)

        ii = 1


        '科目ヒント表示（０チェック後の項目）用
        curOptLesxMS = Int(X / Xdiff)

        If curOptLesxMS < 0 Then curOptLesxMS = 0

        curOptLesyMS = Int(Y / Ydiff)

        ' CShort(True) is -1, so a nonzero column reads element curOptLesxMS + Xstart - 1 (column
        ' 3 with Xstart 2 reads element 4), and column 0 reads element 0; the same index picks the
        ' day from intNarabiD and the period from intNarabiH.
        TeDDS.sDD = intNarabiD((1 - curOptLesxMS - Xstart) * CShort(curOptLesxMS <> 0))
        TeDDS.sHH = intNarabiH((1 - curOptLesxMS - Xstart) * CShort(curOptLesxMS <> 0))
        If TeDDS.sDD < 0 Then TeDDS.sDD = 0
        If TeDDS.sHH < 0 Then TeDDS.sHH = 0

        ' A nonzero mask element (0,0) puts the mask in force; a press on a cell whose mask entry
        ' is positive is then ignored before mouseDowned is set or any icon is built.
        If (gintMASK.iNM(0, 0) <> 0) And (gintMASK.iNM(TeDDS.sDD, TeDDS.sHH) > 0) Then
            Exit Sub
        End If

        mouseDowned = True

        ' The drag image is sized to the system cursor, not to a grid cell.
        DispIcn = New Bitmap(SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height)
        Dim gr As Graphics = Graphics.FromImage(DispIcn)
        SplitFlg = True
        gr.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        Dim sXdiff, sYdiff As Single
        Dim sP1FS As Single
        ' The shared cell width, height and font size are saved so that Disp1 draws one cell at
        ' cursor scale; anything reading Xdiff, Ydiff or P1FS before the restore sees the
        ' cursor-sized values.
        sXdiff = Xdiff
        sYdiff = Ydiff
        sP1FS = P1FS
        gr.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        Xdiff = SystemInformation.CursorSize.Width

        Ydiff = SystemInformation.CursorSize.Height
        ' Font size scales with the width ratio: P1FS 10 with Xdiff 40 and a 32-pixel cursor
        ' becomes 8.
        P1FS = P1FS * Xdiff / sXdiff

        ' Disp1 is given the pressed cell's own column and row and the bitmap's Graphics while
        ' SplitFlg is True.
        Disp1(curOptLesxMS, curOptLesyMS, 0, gr)
        '----- ボタン画像当てはめ -----
        IcnMakeT2(NewIcn, DispIcn, Me)

        ' Restoring here returns the grid to its normal cell and font size for every later draw;
        ' only the Graphics is disposed, because the bitmap itself stays in DispIcn.
        Xdiff = sXdiff
        Ydiff = sYdiff
        P1FS = sP1FS
        gr.Dispose()
        SplitFlg = False


        ' The press point and shift state go on shared fields; Shift is copied into both records
        ' after the clears at the top so that those clears cannot reset it.
        Xon = X
        Yon = Y
        TeDDS.Shift = Shift
        TeDDD.Shift = Shift


        ' The row index uses the same formula as the column: row 2 with Ystart 1 gives 2, and row
        ' 0 gives 0.
        BBB = (1 - curOptLesyMS - Ystart) * CShort(curOptLesyMS <> 0)

        'Kounum2がページ内最大数となる
        Kounum2 = Tenav3tblVI(BBB).crltNumV

        'Kounum2が０だと先頭の行でありえないので、番兵として１を設定すること
        If Kounum2 < 1 Then
            Kounum2 = 1
        End If
        CCC = Kounum2
        '----------------------------------------------2------------------------------------------
        If BBB > Tenav3tblVICnt Then Exit Sub

        ' crltVkind picks the layer this row shows; values 4, 3, 1 and 2 are handled, and any
        ' other value falls through to the mask checks with sJJ and sINTHOPT still 0.
        TeDDS.sCRLT = Tenav3tblVI(BBB).crltVkind
        '------selectバス用-------
        If TeDDS.sCRLT = 4 Then ' 表示30~　科目レイヤ 
            TeDDS.sTC = 0
            ' crltNumV is the row's item number; it is checked against 1..gintTeach before it
            ' indexes InTeach2020, so an out-of-range item ends the press.
            TeDDS.sTT = Tenav3tblVI(BBB).crltNumV
            TeMigi = TenaDDSClones(TeDDS)
            If TeDDS.sTT < 1 Or TeDDS.sTT > gintTeach Then
                TeDDS.sTT = 0

                Exit Sub
            End If

            ' A cell whose IntNumZero is 0 is treated as empty, and the press is dropped.
            If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then
                Call sTeTCRTClear(TeDDS)

                Exit Sub
            End If
            '--優先度
            If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT = 0 Then
                Call sTeTCRTClear(TeDDS)

                Exit Sub
            End If


            '----
            If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 19 Then
                TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TenaDDSClones(TeDDS)

            ElseIf InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT > 29 And InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 39 Then
                TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                ' This loop looks for the Sentaku entry of sJJ whose intT equals the pressed item
                ' and whose jFlg has ○ at position intKnum; when nothing matches, the loop leaves
                ' Q at intCRLTMAX + 1, which is reset to entry 1.
                For Q = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(Q).intT And Mid(Sentaku(TeDDS.sJJ).CRLT(Q).jFlg, InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next Q
                If Q > Sentaku(TeDDS.sJJ).intCRLTMAX Then
                    Q = 1
                End If
                Call sTeSSCRSTSet(TeDDS, Q)
                TeMigi = TenaDDSClones(TeDDS)
            Else

                ' This branch covers 19 to 29 and 39 upward: 25 takes this path, 29 and 40 take
                ' the next one, and 50 takes neither.
                If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 29 Then
                    TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                    ' TeMigi is assigned from the filled-in TeDDS before both records are cleared,
                    ' so TeMigi holds this cell's values while TeDDS and TeDDD end empty.
                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)

                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)

                    Exit Sub

                ElseIf InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 49 Then
                    TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                    '再チェック
                    For Q = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(Q).intT And Mid(Sentaku(TeDDS.sJJ).CRLT(Q).jFlg, InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                            Exit For
                        End If
                    Next Q
                    If Q > Sentaku(TeDDS.sJJ).intCRLTMAX Then
                        Q = 1
                    End If
                    Call sTeSSCRSTSet(TeDDS, Q)
                    TeMigi = TenaDDSClones(TeDDS)

                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)

                    Exit Sub

                End If


                ' An intHOPT of 49 or more records nothing and ends the press.
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)

                Exit Sub
            End If

            ' These values are kept for the mask checks below, which take sJJ, sINTHOPT and sKnum.
            sJJ = TeDDS.sJJ
            sINTHOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT


        ElseIf TeDDS.sCRLT = 3 Then 'クラス30~ 
            TeDDS.sTC = 3
            TeDDS.sLL = Tenav3tblVI(BBB).crltNumV
            TeMigi = TenaDDSClones(TeDDS)
            ' The steps match the sTT layer, but use InLesson2020, the range 1..gintLesson and
            ' intL as the Sentaku field to match.
            If TeDDS.sLL < 1 Or TeDDS.sLL > gintLesson Then

                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If

            If InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then

                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
            '----

            If InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 19 Then
                TeDDS.sJJ = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TenaDDSClones(TeDDS)

            ElseIf InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT > 29 And InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 39 Then
                TeDDS.sJJ = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                '----
                For Q = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    ' Matching is on intL here, where the sTT layer matches on intT.
                    If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(Q).intL And Mid(Sentaku(TeDDS.sJJ).CRLT(Q).jFlg, InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next Q
                If Q > Sentaku(TeDDS.sJJ).intCRLTMAX Then
                    Q = 1
                End If
                Call sTeSSCRSTSet(TeDDS, Q)
                TeMigi = TenaDDSClones(TeDDS)

            Else
                If InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 29 Then

                    TeDDS.sJJ = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)

                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)

                    Exit Sub

                ElseIf InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 49 Then
                    TeDDS.sJJ = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                    For Q = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(Q).intL And Mid(Sentaku(TeDDS.sJJ).CRLT(Q).jFlg, InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                            Exit For
                        End If
                    Next Q
                    If Q > Sentaku(TeDDS.sJJ).intCRLTMAX Then
                        Q = 1
                    End If
                    Call sTeSSCRSTSet(TeDDS, Q)
                    TeMigi = TenaDDSClones(TeDDS)

                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)

                    Exit Sub

                End If

                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)

                Exit Sub

            End If

            sJJ = TeDDS.sJJ
            sINTHOPT = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT


        ElseIf TeDDS.sCRLT = 1 Then 'クラス10~ 
            TeDDS.sTC = 1
            TeDDS.sCC = Tenav3tblVI(BBB).crltNumV
            TeMigi = TenaDDSClones(TeDDS)
            ' The steps match the other layers, with InClass2020, the range 1..gintClass and intC
            ' as the Sentaku field to match.
            If TeDDS.sCC < 1 Or TeDDS.sCC > gintClass Then

                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
            If InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then

                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
            '----
            If InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 19 Then

                TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TenaDDSClones(TeDDS)

            ElseIf InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT > 29 And InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 39 Then
                TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                For Q = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(Q).intC And Mid(Sentaku(TeDDS.sJJ).CRLT(Q).jFlg, InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next Q
                If Q > Sentaku(TeDDS.sJJ).intCRLTMAX Then
                    Q = 1
                End If
                Call sTeSSCRSTSet(TeDDS, Q)
                TeMigi = TenaDDSClones(TeDDS)

            Else
                If InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 29 Then
                    TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)

                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)

                    Exit Sub

                ElseIf InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 49 Then
                    TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                    For Q = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(Q).intC And Mid(Sentaku(TeDDS.sJJ).CRLT(Q).jFlg, InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                            Exit For
                        End If
                    Next Q
                    If Q > Sentaku(TeDDS.sJJ).intCRLTMAX Then
                        Q = 1
                    End If

                    Call sTeSSCRSTSet(TeDDS, Q)
                    TeMigi = TenaDDSClones(TeDDS)

                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)

                    Exit Sub

                End If

                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)

                Exit Sub

            End If

            sJJ = TeDDS.sJJ
            sINTHOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT



        ElseIf TeDDS.sCRLT = 2 Then 'ルーム 1~ 
            TeDDS.sTC = 2
            TeDDS.sRR = Tenav3tblVI(BBB).crltNumV
            ' In this layer, ii fixes the cell entry to 1, and the 30 to 38 case chooses the
            ' Sentaku entry by room and also copies that entry's sTT, sCC and sLL into TeDDS.
            rrr = TeDDS.sRR
            TeDDS.sRk = 1  '複数の部屋を押していない証とする
            TeMigi = TenaDDSClones(TeDDS)
            If TeDDS.sRR < 1 Or TeDDS.sRR > gintRoom Then

                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If

            If InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then

                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If

            If InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT < 19 Then
                TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intNum
                TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intJnum
                TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intKnum
                TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT

                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TenaDDSClones(TeDDS)

            ElseIf InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT > 29 And InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT < 39 Then
                TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intNum
                JJJ = TeDDS.sJJ
                TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intJnum
                TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intKnum
                TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT

                iDD = TeDDS.sDD
                iHH = TeDDS.sHH
                KKK = ii
                AAA = 0
                ' AAA counts entries 1..ii whose intNum differs from JJJ. With ii = 1, entry 1 is
                ' the source of JJJ, so AAA is 0 and KKK - AAA is 1; the loop below then takes
                ' only the room-match test.
                For NN = 1 To ii
                    If InRoom2020(rrr).DDHH(iDD)(iHH).IntNKJH_AR(NN).intNum <> JJJ Then       '（全行に存在）

                        AAA = AAA + 1
                    End If
                Next NN
                For NN = 1 To Sentaku(JJJ).intCRLTMAX
                    If KKK - AAA > 1 Then                     ' ｊNUMが空いている行で他の（その（ｊＮＵＭ行を押した時と同じ）科目が示されているら
                        ' This arm runs only when KKK - AAA exceeds 1 and reads entry ii - 1; each
                        ' hit lowers KKK by one until the room-only test applies.
                        If TeDDS.sjNUM = InRoom2020(rrr).DDHH(iDD)(iHH).IntNKJH_AR(ii - 1).intJnum And Mid(Sentaku(JJJ).CRLT(NN).jFlg, TeDDS.sKnum, 1) = "○" Then
                            KKK = KKK - 1
                        ElseIf rrr = Sentaku(JJJ).CRLT(NN).intR And Mid(Sentaku(JJJ).CRLT(NN).jFlg, TeDDS.sKnum, 1) = "○" Then
                            GoTo Him ' 記名室なら！
                        End If
                    ElseIf rrr = Sentaku(JJJ).CRLT(NN).intR And Mid(Sentaku(JJJ).CRLT(NN).jFlg, TeDDS.sKnum, 1) = "○" Then
                        GoTo Him ' 記名室なら！

                    End If
                Next NN
' When no room matches, the loop ends at intCRLTMAX + 1, and the index is clamped to the last
' entry instead of being reset to 1 as in the other searches.
Him:            If NN > Sentaku(JJJ).intCRLTMAX Then
                    NN = Sentaku(JJJ).intCRLTMAX
                End If
                ' ｊ数とｎ数
                TeDDS.JNO = NN
                ' The chosen entry also sets the other layers' numbers, so the mask checks below
                ' test these sTT, sCC and sLL values.
                TeDDS.sTT = Sentaku(JJJ).CRLT(NN).intT
                TeDDS.sCC = Sentaku(JJJ).CRLT(NN).intC
                TeDDS.sLL = Sentaku(JJJ).CRLT(NN).intL

                Call sTeSSCRSTSet(TeDDS, NN)
                TeMigi = TenaDDSClones(TeDDS)

            Else

                If InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT < 29 Then
                    TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intNum
                    TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intJnum
                    TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intKnum
                    TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT

                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)

                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)

                    Exit Sub

                ElseIf InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT < 49 Then
                    TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intNum
                    TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intJnum
                    TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intKnum
                    TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT

                    For Q = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        ' Matching is on intR against the pressed room.
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(Q).intR And Mid(Sentaku(TeDDS.sJJ).CRLT(Q).jFlg, InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intKnum, 1) = "○" Then
                            Exit For
                        End If
                    Next Q
                    If Q > Sentaku(TeDDS.sJJ).intCRLTMAX Then
                        Q = 1
                    End If
                    Call sTeSSCRSTSet(TeDDS, Q)
                    TeMigi = TenaDDSClones(TeDDS)

                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)

                    Exit Sub

                End If

                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)

                Exit Sub

            End If

            sJJ = TeDDS.sJJ
            sINTHOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ii).intHOPT


        End If
        '-------------------------------back card3と同じ必須か否かのチェック------------------------------
        If gintTeachMASK = 1 Then
            If fTeachMASKCheck(sJJ, sINTHOPT, TeDDS.sKnum) > 0 Or Teach(TeDDS.sTT).optMASK = 1 Then
                TeDDD.sTT = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If

        If gintClassMASK = 1 Then
            If fClassMASKCheck(sJJ, sINTHOPT, TeDDS.sKnum) > 0 Or Class_Renamed(TeDDS.sCC).optMASK = 1 Then
                TeDDD.sCC = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If
        If gintLessonMASK = 1 Then
            If fLessonMASKCheck(sJJ, sINTHOPT, TeDDS.sKnum) > 0 Or Lesson(TeDDS.sLL).optMASK = 1 Then
                TeDDD.sLL = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If
        '------------------------------------------------------------
        TeDDS.sLEN = 0
        If TeDDS.sSJ = 1 Then

            For J = 1 To JUGYO(TeDDS.sJJ).numMAX
                If TeDDS.sjNUM = JUGYO(TeDDS.sJJ).intNKJH(J).intJnum Then
                    TeDDS.sLEN = TeDDS.sLEN + 1
                End If
            Next J

        Else
            For J = 1 To Sentaku(TeDDS.sJJ).numMAX
                If TeDDS.sjNUM = Sentaku(TeDDS.sJJ).intNKJH(J).intJnum Then
                    TeDDS.sLEN = TeDDS.sLEN + 1
                End If
            Next J
        End If
        ' The count is copied into TeMigi because TeMigi was last assigned before the count was
        ' made.
        TeMigi.sLEN = TeDDS.sLEN
        If TeDDS.sLEN = 0 Then
            TeDDS.sLEN = TeDDS.sLEN
        End If
        ' For a group longer than one where sKnum differs from sjNUM, the period moves by sjNUM -
        ' sKnum: sHH 5 with sjNUM 2 and sKnum 4 becomes 3, and a result below 0 is held at 0.
        If TeDDS.sLEN > 1 And TeDDS.sjNUM <> TeDDS.sKnum Then
            TeDDS.sHH = TeDDS.sHH + TeDDS.sjNUM - TeDDS.sKnum
            If TeDDS.sHH < 0 Then
                TeDDS.sHH = 0
            End If
            TeMigi.sHH = TeDDS.sHH
            ' With Shift as computed at the top (0 or 1), this test passes unless a set routine
            ' changed TeDDS.Shift, and sKnum is then aligned with sjNUM in both TeDDS and TeMigi.
            If TeDDS.Shift <= 1 Then
                TeDDS.sKnum = TeDDS.sjNUM
                TeMigi.sKnum = TeDDS.sjNUM
            End If
        End If
    End Sub

#End Region
End Class
