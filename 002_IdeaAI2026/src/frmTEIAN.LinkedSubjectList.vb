' Builds and draws a list of timetable entries related to a given entry, under a header naming the
' option that keeps such lessons off the same day. The given entry becomes record 1 of the shared
' TeOSI array. When gintABC is 1, the lessons grouped with its lesson in gintOPTKam are gathered,
' the selected day of the relevant class or classes is searched for a placed lesson from that
' group, and each match found is appended to TeOSI. Records from the second onward are then drawn
' into a copy of Picture2's image with columns for day, hour, teacher, lesson, class and room, and
' each row's teacher, lesson, class and room numbers are pushed into TenatblV_Kanren. Picture2 and
' the form grow when rows run past the bottom, an open frmTeianV child is closed, and TeOSIMAX is
' reset to 0 at the end.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Math


Partial Public Class frmTEIAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigns no field of sTeianO; it reads the form-level selDD, selHH, gintABC, gintHour and
    ''' gintOPTKam, rebuilds TeOSI and TeOSIMAX, and redraws Picture1 and Picture2. Callers should
    ''' expect TeOSIMAX to be 0 on return, because the list only lives for the drawing done inside
    ''' this method.
    ''' </summary>
    Private Sub sMesMAKEabc(ByRef sTeianO As tblTEIAN)
        Dim i, j, k, m, n, p, w As Integer
        Dim temp2 As tblTEIAN() = New tblTEIAN(50) {}
        Dim SngX, sngS As Single
        Dim gh As Integer
        Dim nn, rr As Integer
        Dim r0 As Integer
        Dim kk, xx, zz, m1, nkjhkey, kzno, ynum As Integer
        Dim flg As Integer
        Dim fsX As Integer
        Dim fsi As Integer
        Dim fshh As Integer  ' スロットの展開時間数
        Dim fskey As Integer
        Dim vv As Integer

        ' Parallel lists of lessons grouped with the current lesson. For each matching gintOPTKam
        ' column, teiansave holds the first other member and teiansave2 holds the second, or 0
        ' when there is no second. Slots 1 to 100 are used.
        Dim teiansave() As Integer = New Integer(100) {}
        Dim teiansave2() As Integer = New Integer(100) {}
        Dim ii1, ii2, ii3 As Integer
        Dim r1, r2 As Single
        ' Starting form height. It only grows when the list overflows Picture2, and it is written
        ' back to Me.Height at the end if it changed.
        Dim frmY As Integer = Me.Height
        Dim Frm As Object

        Array.Clear(teiansave, 0, teiansave.Length)
        Array.Clear(teiansave2, 0, teiansave2.Length)

        ' 提案する情報ファイル

        TeOSIMAX = 1
        ' TeOSI is rebuilt from scratch with one spare slot past TeOSIMAX. Every append below
        ' keeps that spare slot by redimensioning to TeOSIMAX + 1.
        ReDim TeOSI(TeOSIMAX + 1)
        ' Record 1 is the entry being examined, stamped with the selected day and hour as its
        ' destination. The drawing loop starts at record 2, so this record is never listed itself.
        TeOSI(1) = sTeianO.Clones 'カレントを先頭レコード
        TeOSI(1).intDDD = selDD
        TeOSI(1).intDHH = selHH


        ' k and m start as the entry's number, p and zz as its intJnum, and w as its intLEN. w is
        ' the number of consecutive periods and is recounted below when it is 0.
        i = sTeianO.intLEN : k = sTeianO.intNum
        m = sTeianO.intNum : p = sTeianO.intJnum
        zz = sTeianO.intJnum
        w = sTeianO.intLEN
        ' マッピング
        If sTeianO.intSJ = 1 Then
            ' A regular lesson takes its class, room, lesson and teacher from combination 0 of its
            ' JUGYO definition. Only the class ii1 and the lesson ii3 drive the search that
            ' follows.
            k = sTeianO.intNum : ii1 = Define.JUGYO(k).CRLT(0).intC
            ii2 = Define.JUGYO(k).CRLT(0).intR : ii3 = Define.JUGYO(k).CRLT(0).intL
            rr = Define.JUGYO(k).CRLT(0).intT

            ' n becomes 1 once a related entry has been appended, and every loop below checks it
            ' so that it can leave its scan.
            n = 0

            ' Each column kk of gintOPTKam holds up to three lesson numbers in rows 1 to 3. If ii3
            ' is one of them, the other nonzero members are stored. For example, a column holding
            ' 5, 8, 0 with ii3 = 8 stores 5 and 0, and a column holding 5, 8, 9 with ii3 = 9
            ' stores 5 and 8. Columns whose row 1 is 0 are ignored.
            If gintABC = 1 Then
                kzno = 0 : xx = ii3
                For kk = 1 To gintOPTKamMAX
                    If gintOPTKam(1, kk) > 0 Then
                        If gintOPTKam(1, kk) = ii3 Then
                            If gintOPTKam(2, kk) > 0 Then
                                kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(2, kk)
                                If gintOPTKam(3, kk) > 0 Then teiansave2(kzno) = gintOPTKam(3, kk) Else teiansave2(kzno) = 0
                            ElseIf gintOPTKam(3, kk) > 0 Then
                                kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(3, kk) : teiansave2(kzno) = 0
                            End If
                        ElseIf gintOPTKam(2, kk) = ii3 Then
                            If gintOPTKam(1, kk) > 0 Then
                                kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(1, kk)
                                If gintOPTKam(3, kk) > 0 Then teiansave2(kzno) = gintOPTKam(3, kk) Else teiansave2(kzno) = 0
                            ElseIf gintOPTKam(2, kk) > 0 Then
                                kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(2, kk) : teiansave2(kzno) = 0
                            End If
                        ElseIf gintOPTKam(3, kk) = ii3 Then
                            If gintOPTKam(1, kk) > 0 Then
                                kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(1, kk)
                                If gintOPTKam(2, kk) > 0 Then teiansave2(kzno) = gintOPTKam(2, kk) Else teiansave2(kzno) = 0
                            ElseIf gintOPTKam(2, kk) > 0 Then
                                kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(2, kk) : teiansave2(kzno) = 0
                            End If
                        End If
                        ' teiansave has 101 slots, so the scan of groups stops once 100 matches
                        ' are held.
                        If kzno = 100 Then Exit For
                    End If
                Next
            End If

            'その授業ｺﾏに授業ができない科目を探す
            If w = 0 Then  ' 講座数をカウント 
                ' With no stored length, the period count is taken from the JUGYO definition by
                ' counting its intNKJH slots that share the entry's intJnum. A count of 0 is then
                ' raised to 1, so the skipped span below always covers at least the selected hour.
                For i = 1 To Define.JUGYO(k).numMAX
                    If p = Define.JUGYO(k).intNKJH(i).intJnum Then w = w + 1
                Next
            End If
            If w = 0 Then w = 1

            ' The search is confined to the selected day, with fsX as the selected start hour.
            nkjhkey = selDD
            fsX = selHH
            If gintABC = 1 Then
                If kzno > 0 Then
                    For gh = 1 To gintHour  ' 時限ループ
                        For kk = 1 To kzno  ' ABC科目数
                            ' Only hours where the class has placed entries are examined, and the
                            ' span occupied by the entry itself is skipped. With selHH = 3 and w =
                            ' 2, hours 3 and 4 are passed over.
                            If InClass2020(ii1).DDHH(nkjhkey)(gh).IntNumZero > 0 And Not (gh >= fsX And gh <= (fsX + w - 1)) Then    ' 選択中の開始時限からラインのあるコマ数分は無視　2019,11,08
                                For k = 1 To InClass2020(ii1).DDHH(nkjhkey)(gh).IntNumZero
                                    m1 = InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intNum
                                    ' intHOPT decides where the placed entry's lesson is defined.
                                    ' Codes 10 to 13 and 20 to 23 look it up in JUGYO combination
                                    ' 0. Codes 30 to 33 and 40 to 43 test every combination of the
                                    ' Sentaku block. Any other code is passed over.
                                    Select Case InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            r0 = Define.JUGYO(m1).CRLT(0).intL
                                            ' A placed entry counts as related when its lesson
                                            ' equals either member stored for group kk.
                                            If r0 = teiansave(kk) Or r0 = teiansave2(kk) Then
                                                TeOSIMAX = TeOSIMAX + 1
                                                ' Each hit grows TeOSI by one while keeping the
                                                ' spare slot past TeOSIMAX.
                                                ReDim Preserve TeOSI(TeOSIMAX + 1)
                                                TeOSI(TeOSIMAX).intNum = InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intNum
                                                ' With Option Strict Off, a True comparison converts
                                                ' to -1. So intHOPT 31 gives 1 - (-1) = 2, a
                                                ' selection block, and intHOPT 21 gives 1 - 0 = 1, a
                                                ' regular lesson.
                                                TeOSI(TeOSIMAX).intSJ = 1 - (InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intHOPT > 29)
                                                TeOSI(TeOSIMAX).intJnum = InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intJnum
                                                TeOSI(TeOSIMAX).intKnum = InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intKnum : TeOSI(TeOSIMAX).intLEN = 0
                                                m = 0 ' 連コマしない
                                                ' intLEN is recounted as the number of intNKJH slots
                                                ' in the found entry's own definition that share its
                                                ' intJnum: JUGYO for type 1, Sentaku for type 2. m
                                                ' keeps the intHnum of the first such slot.
                                                If TeOSI(TeOSIMAX).intSJ = 1 Then
                                                    For j = 1 To Define.JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                                        If Define.JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                            If m = 0 Then m = Define.JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(j)
                                                            TeOSI(TeOSIMAX).intLEN = TeOSI(TeOSIMAX).intLEN + 1
                                                        End If
                                                    Next
                                                Else
                                                    For j = 1 To Define.Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                                        If Define.Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                            If m = 0 Then m = Define.Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(j)
                                                            TeOSI(TeOSIMAX).intLEN = TeOSI(TeOSIMAX).intLEN + 1
                                                        End If
                                                    Next
                                                End If
                                                ' The found entry's current day and hour go in
                                                ' intSDD and intSHH. The destination fields are
                                                ' zeroed, and the drawing code then prints no
                                                ' destination for this record.
                                                TeOSI(TeOSIMAX).intSDD = nkjhkey : TeOSI(TeOSIMAX).intSHH = gh
                                                TeOSI(TeOSIMAX).intDDD = 0 : TeOSI(TeOSIMAX).intDHH = 0
                                                TeOSI(TeOSIMAX).intRSel = 0 ' 確定のからFLG
                                                TeOSI(TeOSIMAX).intRR = 0
                                                ' Setting n ends the k, kk and gh loops in turn, so
                                                ' this branch appends at most one related entry.
                                                n = 1
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            ' Each combination of the placed block is tested, and
                                            ' n stops the loop at the first combination whose
                                            ' lesson matches.
                                            For xx = 1 To Define.Sentaku(m1).intCRLTMAX
                                                r0 = Define.Sentaku(m1).CRLT(xx).intL
                                                If r0 = teiansave(kk) Or r0 = teiansave2(kk) Then
                                                    TeOSIMAX = TeOSIMAX + 1
                                                    ReDim Preserve TeOSI(TeOSIMAX + 1)
                                                    TeOSI(TeOSIMAX).intNum = InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intNum
                                                    TeOSI(TeOSIMAX).intSJ = 1 - (InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intHOPT > 29)
                                                    TeOSI(TeOSIMAX).intJnum = InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intJnum
                                                    TeOSI(TeOSIMAX).intKnum = InClass2020(ii1).DDHH(nkjhkey)(gh).IntNKJH_AR(k).intKnum : TeOSI(TeOSIMAX).intLEN = 0
                                                    m = 0 ' 連コマしない
                                                    If TeOSI(TeOSIMAX).intSJ = 1 Then
                                                        For j = 1 To Define.JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                                            If Define.JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                                If m = 0 Then m = Define.JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(j)
                                                                TeOSI(TeOSIMAX).intLEN = TeOSI(TeOSIMAX).intLEN + 1
                                                            End If
                                                        Next
                                                    Else
                                                        For j = 1 To Define.Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                                            If Define.Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                                If m = 0 Then m = Define.Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(j)
                                                                TeOSI(TeOSIMAX).intLEN = TeOSI(TeOSIMAX).intLEN + 1
                                                            End If
                                                        Next
                                                    End If
                                                    ' selDD is the same value as nkjhkey here, so both
                                                    ' intHOPT branches record the same day.
                                                    TeOSI(TeOSIMAX).intSDD = selDD : TeOSI(TeOSIMAX).intSHH = gh
                                                    TeOSI(TeOSIMAX).intDDD = 0 : TeOSI(TeOSIMAX).intDHH = 0
                                                    TeOSI(TeOSIMAX).intRSel = 0
                                                    TeOSI(TeOSIMAX).intRR = 0
                                                    n = 1
                                                End If
                                                If n = 1 Then Exit For
                                            Next
                                    End Select
                                    If n = 1 Then Exit For
                                Next
                            End If
                            If n = 1 Then Exit For
                        Next : If n = 1 Then Exit For
                    Next
                End If
            End If

        ElseIf sTeianO.intSJ = 2 Then
            ' For a selection block, k is its Sentaku number. When w is 0 it is counted from the
            ' Sentaku slots sharing intJnum. A count of 0 is not raised to 1 here, so in that case
            ' no combination passes the ○ check below.
            m = sTeianO.intKnum : k = sTeianO.intNum
            If w = 0 Then
                For i = 1 To Define.Sentaku(k).numMAX
                    If p = Define.Sentaku(k).intNKJH(i).intJnum Then w = w + 1
                Next
            End If

            ' Each combination of the block is tried in turn. Its jFlg string marks with ○ the
            ' periods in which it takes part.
            For fskey = 1 To Define.Sentaku(k).intCRLTMAX  ' 組み合わせ数のループ
                flg = 0
                For gh = 1 To w  ' 連コマ数のループ
                    ' flg is set when any of the w characters starting at position zz is ○. With
                    ' zz = 2 and w = 2, characters 2 and 3 are checked.
                    If Mid(Define.Sentaku(k).CRLT(fskey).jFlg, (zz + gh - 1), 1) = "○" Then flg = 1
                Next
                If flg = 1 Then
                    ii1 = Define.Sentaku(k).CRLT(fskey).intC
                    ii2 = Define.Sentaku(k).CRLT(fskey).intR
                    ii3 = Define.Sentaku(k).CRLT(fskey).intL
                    rr = Define.Sentaku(k).CRLT(fskey).intT
                    ' A combination without a class ends the loop over combinations, so
                    ' combinations after it are not examined.
                    If ii1 <= 0 Then Exit For

                    ' This is the same group collection as for a regular lesson, redone with this
                    ' combination's lesson. kzno restarts at 0, so only this combination's groups
                    ' are searched.
                    If gintABC = 1 Then
                        kzno = 0 : xx = ii3
                        For kk = 1 To gintOPTKamMAX
                            If gintOPTKam(1, kk) > 0 Then
                                If gintOPTKam(1, kk) = ii3 Then
                                    If gintOPTKam(2, kk) > 0 Then
                                        kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(2, kk)
                                        If gintOPTKam(3, kk) > 0 Then teiansave2(kzno) = gintOPTKam(3, kk) Else teiansave2(kzno) = 0
                                    ElseIf gintOPTKam(3, kk) > 0 Then
                                        kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(3, kk) : teiansave2(kzno) = 0
                                    End If
                                ElseIf gintOPTKam(2, kk) = ii3 Then
                                    If gintOPTKam(1, kk) > 0 Then
                                        kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(1, kk)
                                        If gintOPTKam(3, kk) > 0 Then teiansave2(kzno) = gintOPTKam(3, kk) Else teiansave2(kzno) = 0
                                    ElseIf gintOPTKam(2, kk) > 0 Then
                                        kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(2, kk) : teiansave2(kzno) = 0
                                    End If
                                ElseIf gintOPTKam(3, kk) = ii3 Then
                                    If gintOPTKam(1, kk) > 0 Then
                                        kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(1, kk)
                                        If gintOPTKam(2, kk) > 0 Then teiansave2(kzno) = gintOPTKam(2, kk) Else teiansave2(kzno) = 0
                                    ElseIf gintOPTKam(2, kk) > 0 Then
                                        kzno = kzno + 1 : teiansave(kzno) = gintOPTKam(2, kk) : teiansave2(kzno) = 0
                                    End If
                                End If
                                If kzno = 100 Then Exit For
                            End If
                        Next
                    End If
                    nkjhkey = selDD
                    ' Here fsX runs over every start hour rather than staying at selHH, so the
                    ' skipped span moves with it.
                    For fsX = 1 To gintHour '時限ループ
                        For fsi = 1 To w  ' 連コマ数のループ
                            If Mid(Define.Sentaku(k).CRLT(fskey).jFlg, (zz + fsi - 1), 1) = "○" Then
                                fshh = fsX + fsi - 1

                                If gintABC = 1 Then
                                    ' The classes of all combinations of the block are searched,
                                    ' not only the combination that passed the ○ check.
                                    For nn = 1 To Define.Sentaku(k).intCRLTMAX   ' 科目数繰り返し
                                        ynum = Define.Sentaku(k).CRLT(nn).intC
                                        If kzno > 0 Then
                                            For gh = 1 To gintHour  ' 時限ループ
                                                For kk = 1 To kzno  ' ABC科目数
                                                    ' As for a regular lesson, hours fsX to fsX + w - 1
                                                    ' of each class are skipped. With fsX = 1 and w = 2,
                                                    ' only hours from 3 upward are examined.
                                                    If InClass2020(ynum).DDHH(nkjhkey)(gh).IntNumZero > 0 And Not (gh >= fsX And gh <= (fsX + w - 1)) Then    ' 選択中の開始時限からラインのあるコマ数分は無視　2019,11,08
                                                        For m = 1 To InClass2020(ynum).DDHH(nkjhkey)(gh).IntNumZero
                                                            m1 = InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intNum
                                                            Select Case InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intHOPT
                                                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                                                    r0 = Define.JUGYO(m1).CRLT(0).intL
                                                                    If r0 = teiansave(kk) Or r0 = teiansave2(kk) Then
                                                                        TeOSIMAX = TeOSIMAX + 1
                                                                        ReDim Preserve TeOSI(TeOSIMAX + 1)
                                                                        TeOSI(TeOSIMAX).intNum = InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intNum
                                                                        TeOSI(TeOSIMAX).intSJ = 1 - (InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intHOPT > 29)
                                                                        TeOSI(TeOSIMAX).intJnum = InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intJnum
                                                                        TeOSI(TeOSIMAX).intKnum = InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intKnum : TeOSI(TeOSIMAX).intLEN = 0
                                                                        ' i takes the role that m plays in the regular
                                                                        ' branch, because m is the loop variable over placed
                                                                        ' entries here. The drawing code sets i again before
                                                                        ' using it.
                                                                        i = 0 ' 連コマしない
                                                                        If TeOSI(TeOSIMAX).intSJ = 1 Then
                                                                            For j = 1 To Define.JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                                                                If Define.JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                                                    If i = 0 Then i = Define.JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(j)
                                                                                    TeOSI(TeOSIMAX).intLEN = TeOSI(TeOSIMAX).intLEN + 1
                                                                                End If
                                                                            Next
                                                                        Else
                                                                            For j = 1 To Define.Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                                                                If Define.Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                                                    If i = 0 Then i = Define.Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(j)
                                                                                    TeOSI(TeOSIMAX).intLEN = TeOSI(TeOSIMAX).intLEN + 1
                                                                                End If
                                                                            Next
                                                                        End If
                                                                        TeOSI(TeOSIMAX).intSDD = nkjhkey : TeOSI(TeOSIMAX).intSHH = gh
                                                                        TeOSI(TeOSIMAX).intDDD = 0 : TeOSI(TeOSIMAX).intDHH = 0
                                                                        TeOSI(TeOSIMAX).intRSel = 0 ' 確定のからFLG
                                                                        TeOSI(TeOSIMAX).intRR = 0
                                                                        n = 1
                                                                    End If
                                                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                                                    For xx = 1 To Define.Sentaku(m1).intCRLTMAX
                                                                        r0 = Define.Sentaku(m1).CRLT(xx).intL
                                                                        If r0 = teiansave(kk) Or r0 = teiansave2(kk) Then
                                                                            TeOSIMAX = TeOSIMAX + 1
                                                                            ReDim Preserve TeOSI(TeOSIMAX + 1)
                                                                            TeOSI(TeOSIMAX).intNum = InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intNum
                                                                            TeOSI(TeOSIMAX).intSJ = 1 - (InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intHOPT > 29)
                                                                            TeOSI(TeOSIMAX).intJnum = InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intJnum
                                                                            TeOSI(TeOSIMAX).intKnum = InClass2020(ynum).DDHH(nkjhkey)(gh).IntNKJH_AR(m).intKnum : TeOSI(TeOSIMAX).intLEN = 0
                                                                            i = 0 ' 連コマしない
                                                                            If TeOSI(TeOSIMAX).intSJ = 1 Then
                                                                                For j = 1 To Define.JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                                                                    If Define.JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                                                        If i = 0 Then i = Define.JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(j)
                                                                                        TeOSI(TeOSIMAX).intLEN = TeOSI(TeOSIMAX).intLEN + 1
                                                                                    End If
                                                                                Next
                                                                            Else
                                                                                For j = 1 To Define.Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                                                                    If Define.Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                                                        If i = 0 Then i = Define.Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(j)
                                                                                        TeOSI(TeOSIMAX).intLEN = TeOSI(TeOSIMAX).intLEN + 1
                                                                                    End If
                                                                                Next
                                                                            End If
                                                                            TeOSI(TeOSIMAX).intSDD = nkjhkey : TeOSI(TeOSIMAX).intSHH = gh
                                                                            TeOSI(TeOSIMAX).intDDD = 0 : TeOSI(TeOSIMAX).intDHH = 0
                                                                            TeOSI(TeOSIMAX).intRSel = 0
                                                                            TeOSI(TeOSIMAX).intRR = 0
                                                                            n = 1
                                                                        End If
                                                                        If n = 1 Then Exit For
                                                                    Next
                                                            End Select
                                                            If n = 1 Then Exit For
                                                        Next
                                                    End If
                                                    If n = 1 Then Exit For
                                                Next : If n = 1 Then Exit For
                                            Next
                                        End If
                                        If n = 1 Then Exit For
                                    Next
                                End If
                            End If
                            ' After a hit, n makes each enclosing loop exit in turn up to the
                            ' start-hour loop. The loop over combinations does not test n.
                            If n = 1 Then Exit For
                        Next : If n = 1 Then Exit For
                    Next
                End If
            Next
        End If

        ' Picture1 is repainted before the list is drawn into Picture2.
        Picture1_Paint(Picture1)
        ' SngX is the column unit and sngS the row height, both taken from Picture2's font size
        ' and divided by GSngSysFntHRatio. Every x position below is a multiple of SngX, and row i
        ' sits at y = (i - 1) * sngS.
        SngX = Picture2.Font.SizeInPoints * 1.2 / GSngSysFntHRatio
        sngS = Picture2.Font.SizeInPoints * 1.25 / GSngSysFntHRatio
        ' TenatblVCnt counts the records pushed into TenatblV_Kanren for the listed rows and
        ' restarts at 0 for every list.
        TenatblVCnt = 0

        Dim bm As Bitmap
        ' Drawing goes into a bitmap. It is a copy of Picture2's current image when there is one,
        ' so earlier content stays underneath; otherwise it is a blank bitmap of the control's
        ' size.
        If Picture2.Image Is Nothing = True Then
            bm = New Bitmap(Picture2.Width, Picture2.Height)
        Else
            bm = DirectCast(Picture2.Image.Clone(), Bitmap)
        End If

        Dim g As Graphics = Graphics.FromImage(bm)


        ' The header goes on row 3, at y = 2 * sngS. Each listed row then takes the next row
        ' number.
        i = 3
        r1 = 0 : r2 = (i - 1) * sngS
        Picture2.ForeColor = Color.Black
        k = TeOSI(1).intNum

        GRPDrawstring("同じ日に授業できない科目を同じ日に配置しないオプションの授業：", g, Picture2.Font, Picture2.ForeColor, r1, r2)

        ' Record 1 is the examined entry, so listing starts at record 2. Each record is drawn
        ' either as a regular lesson (intSJ = 1) or as a selection block (intSJ = 2).
        For m = 2 To TeOSIMAX
            If TeOSI(m).intSJ = 1 Then
                i = i + 1
                r1 = 0 : r2 = (i - 1) * sngS

                ' When the new row would pass the bottom of Picture2, frmY is raised by the
                ' overflow plus one row, and Picture2 is resized to a fixed scaled amount less
                ' than frmY. For example, with sngS = 20, a client height of 100 and i = 6, 120
                ' exceeds 100 and frmY grows by 20 * 7 - 100 = 40.
                If (i * sngS > Picture2.ClientSize.Height) Then
                    frmY = frmY + sngS * (i + 1) - Picture2.ClientSize.Height
                    Picture2.Height = frmY - 208 / GSngSysFntHRatio
                    Dim oldImg As Image = Picture2.Image
                    Picture2.Image = New Bitmap(Picture2.Width, Picture2.Height)
                    If oldImg IsNot Nothing Then oldImg.Dispose()
                    ' bm still holds everything drawn so far. It is copied onto the enlarged image
                    ' before bm and g are disposed and rebuilt from a copy of that image, so later
                    ' rows land on the bigger surface.
                    Dim g2 As Graphics = Graphics.FromImage(Picture2.Image)
                    g2.DrawImage(bm, 0, 0, bm.Width, bm.Height)
                    g2.Dispose()
                    g.Dispose()
                    bm.Dispose()
                    bm = DirectCast(Picture2.Image.Clone(), Bitmap)
                    g = Graphics.FromImage(bm)
                End If
                Picture2.ForeColor = Color.Black
                k = TeOSI(m).intNum
                ' The list number is the record index minus one, in three digits, so record 2
                ' shows as 001. The lesson name is passed through fSTRNW with width 5.
                GRPDrawstring(String.Format("{0:000}", m - 1) + ": " + fSTRNW(Define.JUGYO(k).strName, 5), g, Picture2.Font, Picture2.ForeColor, r1, r2)

                ' One row per period: period kk goes on row i + kk - 1, so a two-period lesson
                ' fills rows i and i + 1.
                For kk = 1 To TeOSI(m).intLEN
                    r2 = (i + kk - 2) * sngS
                    ' Entries spanning more than one period are marked with 連 in column 8, drawn
                    ' in blue when gintTEIANColor is 1.
                    If TeOSI(m).intLEN > 1 Then
                        r1 = SngX * 8
                        If gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(RGB(80, 80, 255))
                        GRPDrawstring("連", g, Picture2.Font, Picture2.ForeColor, r1, r2)
                    End If
                    r1 = SngX * 9
                    ' The current day and hour are printed only when at least one of them is set.
                    ' The hour for period kk is looked up at intSHH + kk - 1, so an entry at hour
                    ' 3 lasting two periods prints the hour names at indexes 3 and 4.
                    If TeOSI(m).intSDD = 0 And TeOSI(m).intSHH = 0 Then
                        If gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0)) Else Picture2.ForeColor = Color.Black
                        Picture2.ForeColor = Color.Black
                    Else
                        ' glngColorTBL is consulted only for indexes 1 to 32. Any other value
                        ' draws in black.
                        If gintTEIANColor = 1 And TeOSI(m).intSDD > 0 And TeOSI(m).intSDD < 33 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(m).intSDD))
                        Else
                            Picture2.ForeColor = Color.Black
                        End If
                        r1 = SngX * 10
                        GRPDrawstring(fSTRNW(gstrDay(TeOSI(m).intSDD), 2), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                        If gintTEIANColor = 1 And TeOSI(m).intSHH > 0 And TeOSI(m).intSHH < 33 Then Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(m).intSHH)) Else Picture2.ForeColor = Color.Black
                        r1 = SngX * 12.5
                        GRPDrawstring(fSTRNW(gstrHour(TeOSI(m).intSHH + kk - 1), 2), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                        Picture2.ForeColor = Color.Black
                    End If
                    r1 = SngX * 16.5
                    ' Destination day and hour are zero for every record appended by the search.
                    ' For those records only a color is chosen, and nothing is drawn in these
                    ' columns.
                    If TeOSI(m).intDDD = 0 And TeOSI(m).intDHH = 0 Then
                        If gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0)) Else Picture2.ForeColor = Color.Black
                    Else
                        If gintTEIANColor = 1 And TeOSI(m).intDDD > 0 And TeOSI(m).intDDD < 33 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(m).intDDD))
                        Else
                            Picture2.ForeColor = Color.Black
                        End If
                        r1 = SngX * 17.5
                        GRPDrawstring(fSTRNW(gstrDay(TeOSI(m).intDDD), 2), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                        r1 = SngX * 20
                        If gintTEIANColor = 1 And TeOSI(m).intDHH > 0 And TeOSI(m).intDHH < 33 Then Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(m).intDHH)) Else Picture2.ForeColor = Color.Black
                        GRPDrawstring(fSTRNW(gstrHour(TeOSI(m).intDHH + kk - 1), 2), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                    End If
                    '------------------------------------------------------------------------
                    ' [1.2 Change]
                    Call TenatblReDim(TenatblVCnt + 5)
                    '------------------------------------------------------------------------

                    r1 = SngX * 21
                    ' 先生の色を取得
                    If gintTColorFlg = 1 And gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(Define.Teach(Define.JUGYO(k).CRLT(0).intT).lngColor) Else Picture2.ForeColor = Color.Black
                    ' Teacher, lesson, class and room come from combination 0 of the entry's JUGYO
                    ' definition. They are drawn at columns 21, 26, 32 and 36, after TenatblReDim
                    ' has made room for five more records.
                    GRPDrawstring("　" & fSTRNW(Define.Teach(Define.JUGYO(k).CRLT(0).intT).strName, 4), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                    ' Each row pushes its related items into TenatblV_Kanren with a kind code. The
                    ' teacher gets 4 and the room gets 2, each only when nonzero. The lesson gets
                    ' 3 and the class gets 1, always.
                    If (Define.JUGYO(k).CRLT(0).intT > 0) Then
                        TenatblVCnt = TenatblVCnt + 1
                        TenatblV_Kanren(TenatblVCnt).crltVkind = 4
                        TenatblV_Kanren(TenatblVCnt).crltNumV = Define.JUGYO(k).CRLT(0).intT
                    End If
                    r1 = SngX * 26
                    If gintLColorFlg = 1 And gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(Define.Lesson(Define.JUGYO(k).CRLT(0).intL).lngColor) Else Picture2.ForeColor = Color.Black
                    GRPDrawstring("　" & fSTRNW(Define.Lesson(Define.JUGYO(k).CRLT(0).intL).strName, 4), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                    TenatblVCnt = TenatblVCnt + 1
                    TenatblV_Kanren(TenatblVCnt).crltVkind = 3
                    TenatblV_Kanren(TenatblVCnt).crltNumV = Define.JUGYO(k).CRLT(0).intL
                    r1 = SngX * 32
                    If gintCColorFlg = 1 And gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(Define.Class_Renamed(Define.JUGYO(k).CRLT(0).intC).lngColor) Else Picture2.ForeColor = Color.Black
                    GRPDrawstring("　" & fSTRNW(Define.Class_Renamed(Define.JUGYO(k).CRLT(0).intC).strName, 4), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                    TenatblVCnt = TenatblVCnt + 1
                    TenatblV_Kanren(TenatblVCnt).crltVkind = 1
                    TenatblV_Kanren(TenatblVCnt).crltNumV = Define.JUGYO(k).CRLT(0).intC
                    r1 = SngX * 36
                    If gintRColorFlg = 1 And gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(Define.Room(Define.JUGYO(k).CRLT(0).intR).lngColor) Else Picture2.ForeColor = Color.Black
                    GRPDrawstring("　" & fSTRNW(Define.Room(Define.JUGYO(k).CRLT(0).intR).strName, 4), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                    If (Define.JUGYO(k).CRLT(0).intR > 0) Then
                        TenatblVCnt = TenatblVCnt + 1
                        TenatblV_Kanren(TenatblVCnt).crltVkind = 2
                        TenatblV_Kanren(TenatblVCnt).crltNumV = Define.JUGYO(k).CRLT(0).intR
                    End If
                Next
                ' i is advanced past the extra period rows so the next record starts below them.
                ' Together with the increment at the top, a record of intLEN rows moves i by
                ' intLEN.
                i = i + TeOSI(m).intLEN - 1
            ElseIf TeOSI(m).intSJ = 2 Then  'ブロック選択
                ' A selection block gets one row for each combination that takes part in each of
                ' its periods.
                k = TeOSI(m).intNum
                ' pX is not declared in this method and is reset here for each block. It steps 0,
                ' 1, 2: the first row carries the list number and block name, the second carries
                ' the (選択) mark, and later rows carry neither.
                pX = 0
                For kk = 1 To TeOSI(m).intLEN
                    ' gh is the jFlg position for period kk, counted from the entry's intKnum. A
                    ' combination is listed for that period when its character there is ○.
                    gh = TeOSI(m).intKnum + kk - 1
                    vv = 0
                    For nn = 1 To Define.Sentaku(k).intCRLTMAX
                        If Mid(Define.Sentaku(k).CRLT(nn).jFlg, gh, 1) = "○" Then
                            i = i + 1

                            r1 = 0 : r2 = (i - 1) * sngS

                            ' This grows Picture2 and the form in the same way as the
                            ' regular-lesson branch does.
                            If (i * sngS > Picture2.ClientSize.Height) Then
                                frmY = frmY + sngS * (i + 1) - Picture2.ClientSize.Height
                                Picture2.Height = frmY - 208 / GSngSysFntHRatio
                                Dim oldImg As Image = Picture2.Image
                                Picture2.Image = New Bitmap(Picture2.Width, Picture2.Height)
                                If oldImg IsNot Nothing Then oldImg.Dispose()
                                Dim g2 As Graphics = Graphics.FromImage(Picture2.Image)
                                g2.DrawImage(bm, 0, 0, bm.Width, bm.Height)
                                g2.Dispose()
                                g.Dispose()
                                bm.Dispose()
                                bm = DirectCast(Picture2.Image.Clone(), Bitmap)
                                g = Graphics.FromImage(bm)
                            End If

                            Picture2.ForeColor = Color.Black

                            ' The pX = 1 test comes before the pX = 0 test, so the mark is never
                            ' drawn on the same row as the name.
                            If pX = 1 Then
                                r1 = SngX * 3
                                If gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(RGB(200, 100, 0))
                                GRPDrawstring("(選択)", g, Picture2.Font, Picture2.ForeColor, r1, r2)
                                pX = 2
                            End If

                            If pX = 0 Then
                                Picture2.ForeColor = Color.Black
                                GRPDrawstring(String.Format("{0:000}", m - 1) & ": ", g, Picture2.Font, Picture2.ForeColor, r1, r2)
                                If gintSColorFlg = 1 And gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(Define.Sentaku(k).lngColor) Else Picture2.ForeColor = Color.Black
                                r1 = SngX * 2
                                GRPDrawstring(fSTRNW(Define.Sentaku(k).strName, 5), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                                pX = 1
                            End If
                            ' vv is cleared for each period, so 連 and the day and hour columns
                            ' appear only on the first combination row of that period. The other
                            ' rows of that period show only teacher, lesson, class and room.
                            If vv = 0 Then
                                vv = 1
                                If TeOSI(m).intLEN > 1 Then
                                    r1 = SngX * 8
                                    If gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(RGB(80, 80, 255)) Else Picture2.ForeColor = Color.Black
                                    GRPDrawstring("連", g, Picture2.Font, Picture2.ForeColor, r1, r2)
                                End If
                                r1 = SngX * 9
                                If TeOSI(m).intSDD = 0 And TeOSI(m).intSHH = 0 Then
                                    If gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0)) Else Picture2.ForeColor = Color.Black
                                    Picture2.ForeColor = Color.Black
                                Else
                                    If gintTEIANColor = 1 And TeOSI(m).intSDD > 0 And TeOSI(m).intSDD < 33 Then
                                        Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(m).intSDD))
                                    Else
                                        Picture2.ForeColor = Color.Black
                                    End If
                                    r1 = SngX * 10
                                    GRPDrawstring(fSTRNW(gstrDay(TeOSI(m).intSDD), 2), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                                    If gintTEIANColor = 1 And TeOSI(m).intSHH > 0 And TeOSI(m).intSHH < 33 Then Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(m).intSHH)) Else Picture2.ForeColor = Color.Black
                                    r1 = SngX * 12.5
                                    ' intSHH + kk - 1 gives the hour of period kk, as for a
                                    ' regular lesson.
                                    GRPDrawstring(fSTRNW(gstrHour(TeOSI(m).intSHH + kk - 1), 2), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                                    Picture2.ForeColor = Color.Black
                                End If
                                r1 = SngX * 16.5
                                If TeOSI(m).intDDD = 0 And TeOSI(m).intDHH = 0 Then
                                    If gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0)) Else Picture2.ForeColor = Color.Black
                                Else
                                    If gintTEIANColor = 1 And TeOSI(m).intDDD > 0 And TeOSI(m).intDDD < 33 Then
                                        Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(m).intDDD))
                                    Else
                                        Picture2.ForeColor = Color.Black
                                    End If
                                    r1 = SngX * 17.5
                                    GRPDrawstring(fSTRNW(gstrDay(TeOSI(m).intDDD), 2), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                                    r1 = SngX * 20
                                    If gintTEIANColor = 1 And TeOSI(m).intDHH > 0 And TeOSI(m).intDHH < 33 Then Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(m).intDHH)) Else Picture2.ForeColor = Color.Black
                                    GRPDrawstring(fSTRNW(gstrHour(TeOSI(m).intDHH + kk - 1), 2), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                                End If
                            End If

                            '------------------------------------------------------------------------
                            ' [1.2 Change]
                            Call TenatblReDim(TenatblVCnt + 5)
                            '------------------------------------------------------------------------

                            r1 = SngX * 21
                            ' 先生の色を取得
                            If gintTColorFlg = 1 And gintTEIANColor = 1 Then
                                ' In a block, the four item columns come from the combination nn
                                ' being listed rather than from combination 0.
                                Picture2.ForeColor = ColorTranslator.FromOle(Define.Teach(Define.Sentaku(k).CRLT(nn).intT).lngColor)
                            Else
                                Picture2.ForeColor = Color.Black
                            End If
                            GRPDrawstring("　" & fSTRNW(Define.Teach(Define.Sentaku(k).CRLT(nn).intT).strName, 4), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                            ' These use the same kind codes as a regular lesson. Teacher and room
                            ' are pushed only when nonzero; lesson and class are always pushed.
                            If (Define.Sentaku(k).CRLT(nn).intT > 0) Then
                                TenatblVCnt = TenatblVCnt + 1
                                TenatblV_Kanren(TenatblVCnt).crltVkind = 4
                                TenatblV_Kanren(TenatblVCnt).crltNumV = Define.Sentaku(k).CRLT(nn).intT
                            End If

                            r1 = SngX * 26
                            If gintLColorFlg = 1 And gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(Define.Lesson(Define.Sentaku(k).CRLT(nn).intL).lngColor) Else Picture2.ForeColor = Color.Black
                            GRPDrawstring("　" & fSTRNW(Define.Lesson(Define.Sentaku(k).CRLT(nn).intL).strName, 4), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                            TenatblVCnt = TenatblVCnt + 1
                            TenatblV_Kanren(TenatblVCnt).crltVkind = 3
                            TenatblV_Kanren(TenatblVCnt).crltNumV = Define.Sentaku(k).CRLT(nn).intL

                            r1 = SngX * 32
                            If gintCColorFlg = 1 And gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(Define.Class_Renamed(Define.Sentaku(k).CRLT(nn).intC).lngColor) Else Picture2.ForeColor = Color.Black
                            GRPDrawstring("　" & fSTRNW(Define.Class_Renamed(Define.Sentaku(k).CRLT(nn).intC).strName, 4), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                            TenatblVCnt = TenatblVCnt + 1
                            TenatblV_Kanren(TenatblVCnt).crltVkind = 1
                            TenatblV_Kanren(TenatblVCnt).crltNumV = Define.Sentaku(k).CRLT(nn).intC

                            r1 = SngX * 36
                            If gintRColorFlg = 1 And gintTEIANColor = 1 Then Picture2.ForeColor = ColorTranslator.FromOle(Define.Room(Define.Sentaku(k).CRLT(nn).intR).lngColor) Else Picture2.ForeColor = Color.Black
                            GRPDrawstring("　" & fSTRNW(Define.Room(Define.Sentaku(k).CRLT(nn).intR).strName, 4), g, Picture2.Font, Picture2.ForeColor, r1, r2)
                            If (Define.Sentaku(k).CRLT(nn).intR > 0) Then
                                TenatblVCnt = TenatblVCnt + 1
                                TenatblV_Kanren(TenatblVCnt).crltVkind = 2
                                TenatblV_Kanren(TenatblVCnt).crltNumV = Define.Sentaku(k).CRLT(nn).intR
                            End If

                        End If
                    Next
                Next
            End If
        Next

        ' When gintTEIANV is 1, the first open MDI child named frmTeianV is closed and
        ' sCom7Enabled is called with False.
        If gintTEIANV = 1 Then
            For Each Frm In mdi2020.Instance.MdiChildren
                If Frm.Name = "frmTeianV" Then
                    Frm.Close()
                    Call sCom7Enabled(False)
                    Exit For
                End If
            Next
        End If

        ' Clearing TeOSIMAX leaves the TeOSI array allocated but marks the list as empty for the
        ' next caller.
        TeOSIMAX = 0

        ' The finished bitmap is shown through a copy so that bm can be disposed here. The image
        ' it replaces is disposed after the swap.
        g.Dispose()
        Dim prevImg As Image = Picture2.Image
        Picture2.Image = DirectCast(bm.Clone(), Bitmap)
        If prevImg IsNot Nothing Then prevImg.Dispose()
        bm.Dispose()
        Picture2.Refresh()
        ' The form is resized only when an overflow raised frmY.
        If Me.Height <> frmY Then Me.Height = frmY
    End Sub

End Class
