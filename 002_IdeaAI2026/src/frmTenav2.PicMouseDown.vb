' Handles a mouse press on the Pic1 grid. It turns the pointer position into a day/hour column and
' a row, then reads the entry stored at that cell in InTeach2020, InClass2020 or InRoom2020,
' depending on which option button is checked. The found entry is copied into the shared TeDDS and
' TeMigi records, and the mask checks can cancel it. It then works out how many periods the entry
' spans and builds a cursor-sized drag icon by redrawing the cell with cell metrics changed for a
' moment. Each rejecting path clears TeDDS, or both TeDDS and TeDDD, and returns early, so no drag
' icon is built.
Imports IdeaAI2026.Define

Partial Public Class frmTenav2
    Inherits System.Windows.Forms.Form

    Private Sub Pic1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseDown
        ' MouseButtons.Left, Right and Middle are &H100000, &H200000 and &H400000, so integer
        ' division gives 1, 2 or 4.
        Dim button As Integer = eventArgs.Button \ &H100000
        ' The comparison gives a Boolean, CInt(True) is -1, and Math.Abs turns it into 1 when
        ' Shift is held and 0 otherwise.
        Dim shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Integer = eventSender.Tag

        ' Both records start cleared, so every early exit below leaves no stale selection; sSJ
        ' starts at 0, which makes the period count below use Sentaku unless the set routines
        ' change it.
        Call sTeTCRTClear(TeDDS)
        Call sTeTCRTClear(TeDDD)
        TeDDS.sSJ = 0
        TeMigi = TeDDS
        Dim i As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim k As Integer
        Dim all As Integer
        Dim a As Integer
        Dim aa As Integer
        Dim WkLEN As Integer
        Dim WkLL As Integer
        Dim JJNO As Integer = 0
        Dim OPT As Integer = 0
        Dim WkX As Integer = 1
        Dim WkY As Integer

        ' Column index of the press; negative X is clamped to 0, while the row index gets no such
        ' clamp.
        curOptLesxMS = Int((X) / Xdiff)
        If curOptLesxMS < 0 Then curOptLesxMS = 0
        curOptLesyMS = Int((Y) / Ydiff)
        ' CBool of a nonzero index is True, which is -1 in arithmetic, so the lookup index is
        ' curOptLesxMS + Xstart - 1, while column 0 gives index 0. For example, column 3 with
        ' Xstart 2 reads intNarabiD(4).
        TeDDS.sDD = intNarabiD(((1 - curOptLesxMS - Xstart) * CBool(curOptLesxMS)))
        TeDDS.sHH = intNarabiH(((1 - curOptLesxMS - Xstart) * CBool(curOptLesxMS)))

        If TeDDS.sDD < 0 Then TeDDS.sDD = 0
        If TeDDS.sHH < 0 Then TeDDS.sHH = 0
        ' Both operands of And are evaluated, so iNM is indexed even when iNM(0,0) is 0; a
        ' positive mask at a nonzero iNM(0,0) blocks the press entirely.
        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(TeDDS.sDD, TeDDS.sHH) > 0 Then
            Exit Sub
        End If


        ' The press position and the drag flag are recorded only after the mask gate passes.
        Xon = X : Yon = Y : mouseDowned = True
        TeDDS.Shift = shift
        TeDDD.Shift = shift

        If _Option1_0.Checked = True Then

            TeDDS.sTC = 0
            ' Same row mapping as the column: row r maps to r + Ystart - 1, and row 0 maps to 0,
            ' which the range check then rejects.
            TeDDS.sTT = (1 - curOptLesyMS - Ystart) * CBool(curOptLesyMS)
            TeMigi = TeDDS
            ' Rows outside 1..gintTeach leave sTT at 0 and stop.
            If TeDDS.sTT < 1 Or TeDDS.sTT > gintTeach Then
                TeDDS.sTT = 0
                Exit Sub
            End If
            If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If

            ' An intHOPT of 0 in the first entry counts as nothing placed here, so there is
            ' nothing to pick up.
            If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT = 0 Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
            ' intHOPT picks the branch. Values 1 to 18 and 30 to 38 go on to the mask and drag
            ' steps. Values 19 to 28, and 29 or 39 to 48, record the entry and then clear and
            ' stop. Values of 49 and above just clear.
            If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 19 Then
                TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TeDDS
            ElseIf InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT > 29 And InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 39 Then
                TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                ' Looks for the first CRLT row of this Sentaku entry with the same teacher row and
                ' a "○" at character position intKnum of jFlg.
                For i = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(i).intT And Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next
                ' With no match, the For loop leaves i at intCRLTMAX + 1, so the code falls back
                ' to row 1.
                If i > Sentaku(TeDDS.sJJ).intCRLTMAX Then i = 1
                Call sTeSSCRSTSet(TeDDS, i)
                TeMigi = TeDDS
            ElseIf InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 29 Then
                TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TeDDS

                ' The entry was recorded through sTeJJCRSTSet, but clearing both records here
                ' means no drag starts.
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Exit Sub
            ElseIf InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 49 Then
                TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                For i = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(i).intT And Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next
                If i > Sentaku(TeDDS.sJJ).intCRLTMAX Then i = 1
                Call sTeSSCRSTSet(TeDDS, i)
                TeMigi = TeDDS
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Exit Sub
            Else
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Exit Sub
            End If
            ' JJNO and OPT feed the three mask checks below.
            JJNO = TeDDS.sJJ
            OPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
        ElseIf _Option1_1.Checked = True Then

            ' The class table is read with the same rules as the teacher table, except it has no
            ' intHOPT = 0 check, so an intHOPT of 0 or below goes to the first branch.
            TeDDS.sTC = 1
            TeDDS.sCC = (1 - curOptLesyMS - Ystart) * CBool(curOptLesyMS)
            TeMigi = TeDDS
            If TeDDS.sCC < 1 Or TeDDS.sCC > gintClass Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If

            If InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If

            If InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 19 Then
                TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TeDDS

            ElseIf InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT > 29 And InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 39 Then
                TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                For i = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    ' The CRLT search matches on intC, the class row, instead of intT.
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(i).intC And Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next
                If i > Sentaku(TeDDS.sJJ).intCRLTMAX Then i = 1
                Call sTeSSCRSTSet(TeDDS, i)
                TeMigi = TeDDS
            ElseIf InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 29 Then
                TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TeDDS

                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Exit Sub
            ElseIf InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 49 Then
                TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                For i = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(i).intC And Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next
                If i > Sentaku(TeDDS.sJJ).intCRLTMAX Then i = 1
                Call sTeSSCRSTSet(TeDDS, i)
                TeMigi = TeDDS
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Exit Sub
            Else
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Exit Sub
            End If
            JJNO = TeDDS.sJJ
            OPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
        Else

            ' For the room table, the grid row goes through vRoomNo instead of straight into the
            ' table.
            TeDDS.sTC = 2

            ' vRoomNo(0,0) is the upper bound for the mapped row; rows past it are rejected.
            If (1 - curOptLesyMS - Ystart) * CBool(curOptLesyMS) > vRoomNo(0, 0) Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
            ' vRoomNo(1,r) gives the InRoom2020 index and vRoomNo(2,r) gives which IntNKJH_AR slot
            ' of that cell the row shows, so one cell can fill several grid rows.
            WkY = vRoomNo(1, (1 - curOptLesyMS - Ystart) * CBool(curOptLesyMS))
            WkX = vRoomNo(2, (1 - curOptLesyMS - Ystart) * CBool(curOptLesyMS))
            TeDDS.sRR = WkY
            TeDDS.sRk = WkX
            TeMigi = TeDDS

            If TeDDS.sRR < 1 Or TeDDS.sRR > gintRoom Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
            If InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If

            ' Unlike the teacher and class tables, the branch test reads slot WkX rather than slot
            ' 1.
            If InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT < 19 Then
                TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intNum
                TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intJnum
                TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intKnum
                TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT
                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TeDDS

            ElseIf InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT > 29 And InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT < 39 Then
                TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intNum
                j = TeDDS.sJJ
                TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intJnum
                TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intKnum
                TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT
                a = TeDDS.sDD : aa = TeDDS.sHH
                all = WkX
                WkLEN = 0
                '単元の先行授業数算出
                For i = 1 To WkX
                    ' WkLEN counts the slots 1..WkX that belong to other units, so all - WkLEN is
                    ' how many slots up to WkX belong to unit j.
                    If InRoom2020(WkY).DDHH(a)(aa).IntNKJH_AR(i).intNum <> j Then
                        WkLEN = WkLEN + 1
                    End If
                Next
                ' While more than one same-unit slot remains, each "○" CRLT row whose jFlg
                ' qualifies, with sjNUM equal to slot WkX-1's intJnum, is skipped and the count
                ' drops by one. After that, the next "○" row in room WkY is chosen. For example,
                ' with slots (k, j, j) and WkX 3, the count starts at 2, the first "○" row is
                ' skipped, and the next "○" row in room WkY is taken.
                For i = 1 To Sentaku(j).intCRLTMAX
                    If all - WkLEN > 1 Then
                        ' all - WkLEN > 1 can only hold when WkX is at least 2, so index WkX - 1
                        ' is at least 1.
                        If TeDDS.sjNUM = InRoom2020(WkY).DDHH(a)(aa).IntNKJH_AR(WkX - 1).intJnum And Mid(Sentaku(j).CRLT(i).jFlg, TeDDS.sKnum, 1) = "○" Then
                            all = all - 1
                        ElseIf WkY = Sentaku(j).CRLT(i).intR And Mid(Sentaku(j).CRLT(i).jFlg, TeDDS.sKnum, 1) = "○" Then
                            Exit For
                        End If
                    Else
                        If WkY = Sentaku(j).CRLT(i).intR And Mid(Sentaku(j).CRLT(i).jFlg, TeDDS.sKnum, 1) = "○" Then
                            Exit For

                        End If
                    End If
                Next
                ' With no match, this branch falls back to the last CRLT row rather than to row 1.
                If i > Sentaku(j).intCRLTMAX Then
                    i = Sentaku(j).intCRLTMAX
                End If
                ' In the room table the teacher, class and lesson rows come from the chosen CRLT
                ' row, and the mask checks below use them.
                TeDDS.JNO = i
                TeDDS.sTT = Sentaku(j).CRLT(i).intT
                TeDDS.sCC = Sentaku(j).CRLT(i).intC
                TeDDS.sLL = Sentaku(j).CRLT(i).intL
                Call sTeSSCRSTSet(TeDDS, i)
                TeMigi = TeDDS
            ElseIf InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT < 29 Then
                TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intNum
                TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intJnum
                TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intKnum
                TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT
                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TeDDS
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Exit Sub
            ElseIf InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT < 49 Then
                TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intNum
                TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intJnum
                TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intKnum
                TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT
                For i = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    ' The CRLT search matches on intR, the room index.
                    If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(i).intR And Mid(Sentaku(TeDDS.sJJ).CRLT(i).jFlg, InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next
                If i > Sentaku(TeDDS.sJJ).intCRLTMAX Then i = 1
                Call sTeSSCRSTSet(TeDDS, i)
                TeMigi = TeDDS
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Exit Sub
            Else
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Exit Sub
            End If
            JJNO = TeDDS.sJJ

            OPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(WkX).intHOPT
        End If
        ' Or evaluates both operands, so Teach(sTT) is indexed even when fTeachMASKCheck is
        ' already positive; a hit clears the teacher target in TeDDD and cancels the press.
        If gintTeachMASK = 1 Then
            If fTeachMASKCheck(JJNO, OPT, TeDDS.sKnum) > 0 Or Teach(TeDDS.sTT).optMASK = 1 Then
                TeDDD.sTT = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If
        ' Same gate for classes, clearing the class target in TeDDD on a hit.
        If gintClassMASK = 1 Then
            If fClassMASKCheck(JJNO, OPT, TeDDS.sKnum) > 0 Or Class_Renamed(TeDDS.sCC).optMASK = 1 Then
                TeDDD.sCC = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If
        ' Same gate for lessons, clearing the lesson target in TeDDD on a hit.
        If gintLessonMASK = 1 Then
            If fLessonMASKCheck(JJNO, OPT, TeDDS.sKnum) > 0 Or Lesson(TeDDS.sLL).optMASK = 1 Then
                TeDDD.sLL = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If
        ' sLEN is the number of NKJH entries that share this entry's intJnum, taken from JUGYO
        ' when sSJ is 1 and from Sentaku otherwise; TeMigi gets the same count.
        TeDDS.sLEN = 0
        If TeDDS.sSJ = 1 Then
            For k = 1 To JUGYO(TeDDS.sJJ).numMAX
                If TeDDS.sjNUM = JUGYO(TeDDS.sJJ).intNKJH(k).intJnum Then
                    TeDDS.sLEN = TeDDS.sLEN + 1
                End If

            Next
        Else
            For k = 1 To Sentaku(TeDDS.sJJ).numMAX
                If TeDDS.sjNUM = Sentaku(TeDDS.sJJ).intNKJH(k).intJnum Then
                    TeDDS.sLEN = TeDDS.sLEN + 1
                End If

            Next
        End If
        TeMigi.sLEN = TeDDS.sLEN

        If TeDDS.sLEN = 0 Then
            TeDDS.sLEN = TeDDS.sLEN
        End If
        ' For a multi-period entry pressed on a period other than sjNUM, the hour moves by sjNUM -
        ' sKnum. For example, hour 5 with sjNUM 3 and sKnum 4 becomes hour 4. The result is
        ' clamped at 0.
        If TeDDS.sLEN > 1 And TeDDS.sjNUM <> TeDDS.sKnum Then
            TeDDS.sHH = TeDDS.sHH + TeDDS.sjNUM - TeDDS.sKnum
            If TeDDS.sHH < 0 Then
                TeDDS.sHH = 0
            End If
            TeMigi.sHH = TeDDS.sHH
            ' With a Shift value of 0 or 1, the pressed period becomes sjNUM in both records;
            ' larger values keep the original sKnum.
            If TeDDS.Shift <= 1 Then
                TeDDS.sKnum = TeDDS.sjNUM


                TeMigi.sKnum = TeDDS.sjNUM
            End If
        End If
        ' The drag image is drawn onto a bitmap the size of the system cursor.
        DispIcn = New Bitmap(SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height)
        GRPICN = Graphics.FromImage(DispIcn)
        SplitFlg = True
        GRPICN.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        Dim WXdiff As Single = Xdiff
        Dim WYdiff As Single = Ydiff
        Dim WP1FS As Single = P1FS

        ' Disp1 lays out by Xdiff, Ydiff and P1FS, so these are set to cursor size for the moment.
        ' The font is scaled by the height ratio, so P1FS 12 with Ydiff 40 and a cursor 32 high
        ' gives 9.6.
        Xdiff = SystemInformation.CursorSize.Width
        Ydiff = SystemInformation.CursorSize.Height
        P1FS = P1FS * Ydiff / WYdiff

        ' Draws the pressed cell into the icon bitmap, then FandS.IcnMakeT2 builds NewIcn from it.
        Call Disp1(curOptLesxMS, curOptLesyMS, 0, GRPICN)
        Call FandS.IcnMakeT2(NewIcn, DispIcn, Me)
        ' Restoring the saved metrics is needed because the next mouse event turns pixels into
        ' cells by dividing by Xdiff and Ydiff.
        Xdiff = WXdiff
        Ydiff = WYdiff
        P1FS = WP1FS
        GRPICN.Dispose()
        SplitFlg = False

    End Sub

End Class
