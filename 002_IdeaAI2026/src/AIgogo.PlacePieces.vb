Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module AIgogo

    ''' <summary>
    ''' 帯の時間割で、連日の制約に帯の設定（int2DayOBI と OBISYUSSEKI）を使うか
    ''' </summary>
    Friend ReadOnly Property OBIGAS As Boolean
        Get
            ' Any positive gintOBIFLG counts as set. Zero or a negative value gives False.
            Return gintOBIFLG > 0
        End Get
    End Property

    ''' <summary>
    ''' 帯の時間割で、連日を避ける（出席をそろえる）科目番号の一覧
    ''' </summary>
    Friend OBISYUSSEKI As Integer() = New Integer() {}

    ''' <summary>
    ''' 科目LLに「午後に2回入れない」指定がなければTrue
    ''' </summary>
    Friend Function CHECKBOLLA(ByVal LL As Integer) As Boolean
        Return Lesson(LL).int2NoAFTN = 0
    End Function

    Partial Public Structure tblNOKORI
        ''' <summary>
        ''' 1:通常授業（Ktype=0）、2:選択授業（Ktype=1）
        ''' </summary>
        Public ReadOnly Property intI As Integer
            Get
                ' Ktype 0 gives 1 and Ktype 1 gives 2. This is the same numbering that fDO2020
                ' uses for intSJ, where 1 reads JUGYO and 2 reads Sentaku.
                Return Ktype + 1
            End Get
        End Property

        Public ReadOnly Property Num As Integer
            Get
                Return intNum
            End Get
        End Property

        ''' <summary>
        ''' 授業番号がiNumか
        ''' </summary>
        Public Function GNum(ByVal iNum As Integer) As Boolean
            Return intNum = iNum
        End Function

        ''' <summary>
        ''' 置き換える項目（CRLTで0の項目）をクリアした写しを返す
        ''' </summary>
        Public Function SetCRLT(ByVal CRLT As Define2.tblCRLT) As tblNOKORI
            ' tblNOKORI is a structure, so ret is a copy and this instance is left unchanged.
            Dim ret As tblNOKORI = Me
            ' Each CRLT field acts as a multiplier. With 0 the field is cleared, and with 1 it is
            ' kept. For example, intC 5 with CRLT.intC 0 gives 0.
            ret.intC = intC * CRLT.intC
            ret.intR = intR * CRLT.intR
            ret.intL = intL * CRLT.intL
            ret.intT = intT * CRLT.intT
            Return ret
        End Function
    End Structure

    ''' <summary>
    ''' 通常授業の駒入れ。未配置の駒を難しい順（setJugyo）に提案（STeianGONext）で配置する。
    ''' 入れるコマは TenaTBLMake が作ったコマの順（TenaTBL1/TenaTBL2）で最初に空いているもの。
    ''' sGoFlg 8 は難しい順の先頭から dblRate の割合（最低1授業）だけを入れる（0.1～0.9 で段階的に増やす、
    ''' 混在モードでは GInt_MixPercent/100）。sGoFlg 2,3 は残り時間が少ないとき探索の深さ（gintSIKO）を下げる。
    ''' bolShuffle は空いているコマの中から無作為に選ぶ。
    ''' 戻り値は、対象のうち配置できなかった駒の数。
    ''' </summary>
    Friend Function fJYUDO2020(ByVal sGoFlg As Integer, ByVal bolShuffle As Boolean, ByVal dblRate As Double) As Integer
        Return fDO2020(1, sGoFlg, bolShuffle, dblRate)
    End Function

    ''' <summary>
    ''' 選択授業の駒入れ。fJYUDO2020 と同じで、対象は選択授業（setSentaku の順）。
    ''' </summary>
    Friend Function fSenDO2020(ByVal sGoFlg As Integer, ByVal bolShuffle As Boolean, ByVal dblRate As Double) As Integer
        Return fDO2020(2, sGoFlg, bolShuffle, dblRate)
    End Function

    ''' <summary>
    ''' Shared driver for both kinds of lesson. intSJ 1 reads gintJyugyo, setJugyo and JUGYO, and
    ''' intSJ 2 reads gintSJyugyo, setSentaku and Sentaku. The return value counts only targeted
    ''' pieces that stayed unplaced.
    ''' </summary>
    Private Function fDO2020(ByVal intSJ As Integer, ByVal sGoFlg As Integer, ByVal bolShuffle As Boolean, ByVal dblRate As Double) As Integer
        Dim wkNokori As Integer = 0
        Dim giSikoBAK As Integer = gintSIKO
        Dim TeachTeNaModeBAK As Integer = TeachTeNaMode
        Dim ShuffleBAK As Boolean = BolShuffleMode
        Dim nMax As Integer
        If intSJ = 1 Then nMax = gintJyugyo Else nMax = gintSJyugyo
        ' With no lessons of the chosen kind, the function returns before any global is changed,
        ' so neither the restore nor sJSSETALL runs.
        If nMax = 0 Then Return 0

        Try
            ' AndAlso binds tighter than OrElse, so the test reads (gintLIMIT < 50 and flag 3) or
            ' (gintLIMIT < 30 and flag 2).
            If gintLIMIT < 50 AndAlso sGoFlg = 3 OrElse gintLIMIT < 30 AndAlso sGoFlg = 2 Then
                ' CInt(True) is -1, so each threshold passed lowers gintSIKO. For example, 10
                ' becomes 8 and 17 becomes 17-1-1-4 = 11.
                gintSIKO = gintSIKO + CInt(gintSIKO > 2) + CInt(gintSIKO > 4) + CInt(gintSIKO > 16) * 4
            End If
            TeachTeNaMode = 5 'KIHON
            BolShuffleMode = bolShuffle

            Dim setNo(,) As Integer
            If intSJ = 1 Then setNo = setJugyo Else setNo = setSentaku

            '対象にする授業の数（sGoFlg 8 は割合）
            Dim kMax As Integer = nMax
            ' Example: nMax 25 with dblRate 0.1 gives Ceiling(2.5) = 3 lessons. A rate of 0 still
            ' gives 1, and a rate above 1 is capped at nMax.
            If sGoFlg = 8 Then kMax = Math.Max(1, Math.Min(nMax, CInt(Math.Ceiling(nMax * dblRate))))

            For k As Integer = 1 To kMax
                '難しい順（fChkSRTで並べたもの）、なければ番号順
                Dim SS As Integer = k
                ' The order table is used only when its column k exists and holds an index in
                ' 1..nMax. Otherwise k itself is the lesson, so a short or missing table falls
                ' back to number order.
                If setNo IsNot Nothing AndAlso setNo.GetUpperBound(1) >= k AndAlso setNo(0, k) > 0 AndAlso setNo(0, k) <= nMax Then SS = setNo(0, k)

                Dim wkJ As Define2.TblAllJYUGYO
                If intSJ = 1 Then wkJ = JUGYO(SS) Else wkJ = Sentaku(SS)
                ' A lesson with no pieces is skipped and is not counted as left over.
                If wkJ.numMAX = 0 Then Continue For

                '教科指定・授業指定
                If Not fDO2020Target(intSJ, SS, wkJ) Then Continue For

                ' Precedence makes the skip test read (not a block head) OrElse (placed AndAlso
                ' Not BolAKorNot). Placed pieces get through only in red-piece mode.
                For JJ As Integer = 1 To wkJ.numMAX
                    '連続の先頭の、未配置の駒だけ（赤駒の自動振替中は置かれた駒も）
                    If wkJ.intNKJH(JJ).intJnum <> JJ OrElse wkJ.intDnum(JJ) <> 0 AndAlso Not BolAKorNot Then Continue For
                    '確定駒は動かさない
                    If intSJ = 1 AndAlso wkJ.intNKJH(JJ).intHOPT >= 20 Then Continue For
                    ' Electives are locked from option 40 and regular lessons from 20. Locked
                    ' pieces are skipped without being counted as left over.
                    If intSJ = 2 AndAlso wkJ.intNKJH(JJ).intHOPT >= 40 Then Continue For
                    ' Block numbers listed in DisabledJnums are skipped and not counted.
                    If wkJ.DisabledJnums IsNot Nothing AndAlso wkJ.DisabledJnums.Contains(CShort(JJ)) Then Continue For
                    '置かれた赤駒は、赤駒自動振替（manuSMakeAKA）と同じく、はずして振替を試す
                    If wkJ.intDnum(JJ) <> 0 Then
                        Dim t As New tblTEIAN, hk As tblHYOUKA
                        t.intSJ = CShort(intSJ) : t.intNum = SS : t.intJnum = CShort(JJ) : t.intKnum = CShort(JJ) : t.intDDD = wkJ.intDnum(JJ) : t.intDHH = wkJ.intHnum(JJ)
                        sTeiLenSet(t)
                        If intSJ = 1 Then fWatchJ(t, hk) Else fWatchS(t, hk)
                        ' A placed piece whose evaluation gives a StatFLG below 7 stays where it
                        ' is. The same happens once gintCHUDAN is set. None of this branch changes
                        ' wkNokori.
                        If hk.StatFLG < 7 OrElse gintCHUDAN > 0 Then Continue For
                        ' For a regular lesson, the return value of FJyuDOAK2020 is not checked,
                        ' unlike the elective path below.
                        If intSJ = 1 Then sJOutTujyo(SS, JJ, t.intLEN, t.intDDD, t.intDHH) : FJyuDOAK2020(2, SS, JJ) : Continue For
                        sJOutTujyo2(SS, JJ, t.intLEN, t.intDDD, t.intDHH)
                        ' If FSenDOAK2020 reports 0, the elective is set back into the day and
                        ' period it was taken from.
                        If FSenDOAK2020(2, SS, JJ) = 0 Then sJSetTujyo2(SS, JJ, t.intLEN, t.intDDD, t.intDHH)
                        Continue For
                    End If
                    ' Once gintCHUDAN is set, each remaining unplaced target counts as left over
                    ' without an attempt, so the return value still includes it.
                    If gintCHUDAN > 0 Then
                        wkNokori += 1
                        Continue For
                    End If

                    If Not fDO2020One(intSJ, SS, JJ, bolShuffle) Then wkNokori += 1
                    ' DoEvents lets window messages run between pieces during a long run.
                    System.Windows.Forms.Application.DoEvents()
                Next JJ
            Next k
        Catch ex As Exception

        End Try

        ' These are restored after the Try, so they come back even when the Catch swallowed an
        ' exception.
        gintSIKO = giSikoBAK
        TeachTeNaMode = TeachTeNaModeBAK
        BolShuffleMode = ShuffleBAK

        If gintKamokuLL > 0 Or gintShiteFLG > 0 Then
            ' Regular leftovers go to slot 3 and elective leftovers to slot 1. Slot 0 is then
            ' recomputed as the sum of slots 1 to 3.
            If intSJ = 1 Then gintKamokuLLres(3) = wkNokori Else gintKamokuLLres(1) = wkNokori
            gintKamokuLLres(0) = gintKamokuLLres(1) + gintKamokuLLres(2) + gintKamokuLLres(3)
        End If
        ' This full recalculation runs after every run that got past the nMax check, including one
        ' that ended in an exception.
        Call sJSSETALL(True)

        Return wkNokori
    End Function

    ''' <summary>
    ''' 教科指定（gintKamokuLL）と授業指定（gintShiteFLG）に合う授業か
    ''' </summary>
    Private Function fDO2020Target(ByVal intSJ As Integer, ByVal SS As Integer, ByVal wkJ As Define2.TblAllJYUGYO) As Boolean
        If intSJ = 1 Then
            ' Regular lessons match the subject on CRLT(0) only, while electives match on any
            ' entry from CRLT(1) to CRLT(intCRLTMAX).
            If gintKamokuLL > 0 AndAlso wkJ.CRLT(0).intL <> gintKamokuLL Then Return False
            If gintShiteFLG = 1 AndAlso fJMatch(SS) = 0 Then Return False
        Else
            If wkJ.CannotIn Then Return False
            If gintKamokuLL > 0 Then
                Dim bolHit As Boolean = False
                For i As Integer = 1 To wkJ.intCRLTMAX
                    If wkJ.CRLT(i).intL = gintKamokuLL Then bolHit = True : Exit For
                Next
                If Not bolHit Then Return False
            End If
            ' gintShiteFLG 2 filters only electives. For regular lessons only the value 1 is
            ' checked.
            If gintShiteFLG = 1 AndAlso fSMatch(SS) = 0 Then Return False
            If gintShiteFLG = 2 AndAlso gintPrnOptSen(SS).FLG = 0 Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 未配置の駒（授業SSの連続の先頭JJ）を提案で配置する。入ればTrue
    ''' </summary>
    Private Function fDO2020One(ByVal intSJ As Integer, ByVal SS As Integer, ByVal JJ As Integer, ByVal bolShuffle As Boolean) As Boolean
        Dim wkJ As Define2.TblAllJYUGYO
        If intSJ = 1 Then wkJ = JUGYO(SS) Else wkJ = Sentaku(SS)

        ' iLen counts every piece that shares block number JJ, which is the block length. For
        ' example, three pieces with intJnum 3 give iLen 3.
        Dim iLen As Integer = 0
        For ii As Integer = 1 To wkJ.numMAX
            If wkJ.intNKJH(ii).intJnum = JJ Then iLen += 1
        Next
        ' An empty block, or one longer than gintHour periods, is reported as not placed without
        ' any search.
        If iLen = 0 OrElse iLen > gintHour Then Return False

        Dim TenaTBL3 As New tblTEIAN
        TenaTBL3.intSJ = CShort(intSJ)
        TenaTBL3.intNum = SS
        TenaTBL3.intJnum = CShort(JJ)
        TenaTBL3.intKnum = CShort(JJ)
        TenaTBL3.intLEN = iLen
        ' Source day and period 0 make the apply loop below skip the removal step for this level-1
        ' piece.
        TenaTBL3.intSDD = 0
        TenaTBL3.intSHH = 0
        TenaTBL3.intDDD = 0
        TenaTBL3.intDHH = 0

        Dim jF1 As Integer = 0
        Dim jF2 As Integer = 0
        STeianGONext(TenaTBL3, TenaARI, jF1, jF2, True)
        ' The proposals are read from TeNA(1..TeNAMAX) together with TenaARI. A jF1 of 0 or an
        ' empty TeNA means there is nothing to place.
        If jF1 <= 0 OrElse TeNAMAX <= 0 Then Return False

        '候補を1つ選ぶ：レベル1の提案のうち、そのコマが空いている（TenaARI = 0）もの。
        'コマの順は TenaTBL1（1時間）/TenaTBL2（連続）、無ければ提案の順。bolShuffle なら候補から無作為に
        Dim dicTop As New Dictionary(Of Integer, Integer)
        For jD As Integer = 1 To TeNAMAX
            If TeNA(jD).intLeveL = 1 AndAlso TeNA(jD).intDDD > 0 AndAlso TeNA(jD).intDHH > 0 Then
                If TenaARI.iNM(TeNA(jD).intDDD, TeNA(jD).intDHH) = 0 Then
                    ' The key packs day and period together. For example, day 3 and period 5 give
                    ' 305. Only the first level-1 proposal for each slot is kept.
                    Dim key As Integer = TeNA(jD).intDDD * 100 + TeNA(jD).intDHH
                    If Not dicTop.ContainsKey(key) Then dicTop.Add(key, jD)
                End If
            End If
        Next
        If dicTop.Count = 0 Then Return False
        Dim lstTop As New List(Of Integer)
        Dim wkTBL As tblJIKAN() = If(iLen = 1, TenaTBL1, TenaTBL2)
        If wkTBL IsNot Nothing AndAlso wkTBL.Length > 0 Then
            ' The loop stops at the count held in element 0 or at the table's last index,
            ' whichever is smaller. A slot is added only once.
            For TeiCNT1 As Integer = 1 To Math.Min(wkTBL(0).DDx, wkTBL.Length - 1)
                Dim key As Integer = wkTBL(TeiCNT1).DDx * 100 + wkTBL(TeiCNT1).HHx
                If dicTop.ContainsKey(key) AndAlso Not lstTop.Contains(dicTop(key)) Then lstTop.Add(dicTop(key))
            Next
        End If
        ' With no order table, or no overlap between the table and the free slots, every free slot
        ' found becomes a candidate.
        If lstTop.Count = 0 Then lstTop.AddRange(dicTop.Values)
        Dim jStart As Integer = lstTop(0)
        ' Int(Rnd() * Count) falls in 0..Count-1, and the Mod keeps the index inside the list.
        If bolShuffle AndAlso lstTop.Count > 1 Then jStart = lstTop(CInt(Int(Rnd() * lstTop.Count)) Mod lstTop.Count)

        '選んだ提案と、それに続く（レベルが上がっていく）押し出しの提案
        Dim tblTYOB(100) As tblTEIAN
        Dim Zan2 As Integer = 1
        tblTYOB(1) = TeNA(jStart).Clones
        ' The chain is the chosen entry plus the entries that follow it while their level keeps
        ' rising. For example, levels 1, 2, 3 and then 1 give Zan2 = 3.
        For jD As Integer = jStart + 1 To TeNAMAX
            ' A level above 100 also ends the chain, because tblTYOB only has indexes up to 100.
            If TeNA(jD).intLeveL <= Zan2 OrElse TeNA(jD).intLeveL > 100 Then Exit For
            Zan2 = TeNA(jD).intLeveL
            tblTYOB(Zan2) = TeNA(jD).Clones
        Next

        '深いレベルから順に、元の場所から抜いて、新しい場所に入れる
        For iTeianCNT As Integer = Zan2 To 1 Step -1
            ' Going from the deepest level upward means each pushed lesson has already left its
            ' slot before the lesson above is set into that slot.
            With tblTYOB(iTeianCNT)
                If .intSDD > 0 And .intSHH > 0 Then
                    If .intSJ = 1 Then
                        sJOutTujyo(.intNum, .intJnum, .intLEN, .intSDD, .intSHH)
                    Else
                        sJOutTujyo2(.intNum, .intJnum, .intLEN, .intSDD, .intSHH)
                    End If
                End If
                ' Example: Jnum 2, LEN 3 and DHH 4 give pieces 2, 3 and 4 the periods 4, 5 and 6.
                ' With a destination day of 0, the pieces are left unplaced.
                For iJJ As Integer = .intJnum To .intJnum + .intLEN - 1
                    If .intSJ = 1 Then
                        JUGYO(.intNum).intDnum(iJJ) = .intDDD
                        JUGYO(.intNum).intHnum(iJJ) = CShort(.intDHH + iJJ - .intJnum)
                    Else
                        Sentaku(.intNum).intDnum(iJJ) = .intDDD
                        Sentaku(.intNum).intHnum(iJJ) = CShort(.intDHH + iJJ - .intJnum)
                    End If
                Next
                If .intDDD > 0 And .intDHH > 0 Then
                    If .intSJ = 1 Then
                        sJSetTujyo(.intNum, .intJnum, .intLEN, .intDDD, .intDHH, .intKnum)
                    Else
                        sJSetTujyo2(.intNum, .intJnum, .intLEN, .intDDD, .intDHH)
                    End If
                End If
            End With
        Next

        ' Success is read from the piece's day after the chain has been applied, not from the
        ' return values of the calls above.
        If intSJ = 1 Then Return JUGYO(SS).intDnum(JJ) <> 0
        Return Sentaku(SS).intDnum(JJ) <> 0
    End Function

End Module
