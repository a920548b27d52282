' Entry points that move one block of periods that already has a place, from the JUGYO table or
' the Sentaku table, to another day and hour. Each AK2020 routine describes the block in a
' tblTEIAN record and calls STeianGONext. It then reads candidate chains of moves from TeNA,
' copies one chain into tblTYOB by level and applies it through the Out and Set routines. While
' they run, both routines lower the shared gintSIKO and switch TeachTeNaMode, then restore both
' and rebuild the total in gintKamokuLLres(0). The short functions pass their work to fSenDO2020
' or fJYUDO2020 with fixed extra arguments False and 0.1.
Partial Module AIgogo

    ''' <summary>
    ''' Returns whatever fSenDO2020 gives for the same flag, with the other two arguments fixed.
    ''' </summary>
    Public Function fSenDO(sGoFlg As Integer) As Integer
        Return fSenDO2020(sGoFlg, False, 0.1)
    End Function

    ''' <summary>
    ''' Same pattern as fSenDO, passing to fJYUDO2020.
    ''' </summary>
    Function fJYUDO(sGoFlg As Integer) As Integer
        Return fJYUDO2020(sGoFlg, False, 0.1)
    End Function

    ''' <summary>
    ''' Tries one move of the JUGYO block that contains period JJ of class SS. Returns 1 as soon as
    ''' STeianGONext reports a chain (jF1 &gt; 0) and 0 otherwise. SS and JJ are ByRef but are only
    ''' read. Exceptions in the Try are swallowed. After one, the counter total, gintSIKO and
    ''' TeachTeNaMode are still restored and sJSSETALL(True) still runs.
    ''' </summary>
    Public Function FJyuDOAK2020(sGoFlg As Integer, ByRef SS As Integer, ByRef JJ As Integer) As Integer
        Dim sKekka As Integer
        Dim ii As Integer '作業用
        Dim jjWork As Integer '作業用
        Dim kk As Integer '作業用

        Dim WJ As Integer
        Dim WS As Integer
        Dim WHR As Integer '動作フラグ
        Dim iSS As Integer
        Dim iJJ As Integer
        Dim iTarget As Integer
        Dim iKamoku As Integer

        Dim temp_int As Integer '作業用
        Dim int_Temp1 As Integer '作業用

        Dim iTeianCNT As Integer
        Dim TeiCNT1 As Integer
        Dim TeiCNT2 As Integer
        Dim iMax As Integer

        Dim jF1 As Integer
        Dim jF2 As Integer

        Dim bolStep As Boolean
        Dim itmp As Integer
        Dim bolNGNAI As Boolean


        Dim jH As Integer 'クラスAのH
        Dim jD As Integer 'クラスAのＨ


        Dim wknokori As Integer
        Dim wkpoint As Integer
        Dim iLen As Integer


        ' Holds the chosen chain indexed by level, so slot k is the level-k entry and the chain
        ' can be replayed from its deepest level down to 1.
        Dim tblTYOB(100) As tblTEIAN
        Dim Zan1 As Integer '残レベル
        Dim Zan2 As Integer '残レベル

        Dim TeachTeNaModeBAK As Integer
        Dim giSikoBAK As Integer

        Dim TenaTBL3 As tblTEIAN '作業用
        TenaTBL3 = New tblTEIAN

        Try


            ' With no JUGYO entries there is nothing to move. This Return leaves before any global
            ' is backed up or changed, so the restore code after the Try is skipped too.
            If gintJyugyo = 0 Then : Return sKekka : End If

            gintTYOICNT = 0

            sKekka = 0

            '選択数クリア

            If gintKamokuLL > 0 Or gintShiteFLG = 1 Then
                ' Slot 0 of gintKamokuLLres is recomputed from slots 1 to 3 once the Try ends, so
                ' clearing slot 3 here changes that total.
                gintKamokuLLres(3) = 0
            End If

            Dim bolResult As Boolean
            Dim bolSenDO As Boolean
            Dim bolResult2 As Boolean
            Dim bolTookPoint As Boolean


            ' The caller's TeachTeNaMode and gintSIKO are kept here and put back after the Try.
            ' TENAOSI receives the saved gintSIKO as well.
            TeachTeNaModeBAK = TeachTeNaMode
            giSikoBAK = gintSIKO
            TENAOSI.giSikoBAK = gintSIKO

            ' When gintLIMIT is small, flags 2 and 3 reduce gintSIKO. CInt(True) is -1, so each
            ' test that holds subtracts. For example, 3 gives 2, 10 gives 8 and 20 gives 20-1-1-4
            ' = 14, while values up to 2 stay unchanged.
            Select Case sGoFlg
                Case 3
                    If gintLIMIT < 50 Then
                        gintSIKO = gintSIKO + CInt(gintSIKO > 2) + CInt(gintSIKO > 4) + CInt(gintSIKO > 16) * 4
                    End If
                Case 2

                    If gintLIMIT < 30 Then
                        gintSIKO = gintSIKO + CInt(gintSIKO > 2) + CInt(gintSIKO > 4) + CInt(gintSIKO > 16) * 4
                    End If


            End Select


            '教授選択演算
            '教授を左右区分で振り分け

            WJ = 1
            WS = 1
            Dim jD1 As Integer
            Dim iJD As Integer
            ' iJD ends at 0, allowing the move, only when there is no subject filter or the filter
            ' equals CRLT(0).intL of class SS. With gintShiteFLG 1, a 0 from fJMatch also blocks
            ' the move.
            If gintKamokuLL > 0 Then
                If gintKamokuLL = JUGYO(SS).CRLT(0).intL Then
                    iJD = 0
                Else
                    iJD = gintKamokuLL
                End If
            Else
                iJD = 0

            End If

            If gintShiteFLG = 1 Then

                If fJMatch(SS) = 0 Then
                    iJD = 1
                End If
            End If

            ' Only a period that already has a day (intDnum not 0) is moved.
            If iJD = 0 And JUGYO(SS).intDnum(JJ) <> 0 Then

                TeachTeNaMode = 1

                iLen = 0
                ' iLen counts every period of class SS whose intJnum equals the target, which
                ' gives the length of the block. Two entries sharing the target intJnum give iLen
                ' 2.
                iTarget = JUGYO(SS).intNKJH(JJ).intJnum '授業


                For ii = 1 To JUGYO(SS).numMAX
                    If iTarget = JUGYO(SS).intNKJH(ii).intJnum Then
                        iLen = iLen + 1

                    End If
                Next
                If iLen >= 1 Then


                    ' intSJ 1 marks the JUGYO table. The source day and hour come from the block's
                    ' starting period iTarget, and the destination is left at 0.
                    TenaTBL3.intSJ = 1
                    TenaTBL3.intNum = SS
                    TenaTBL3.intJnum = iTarget
                    TenaTBL3.intKnum = iTarget
                    TenaTBL3.intLEN = iLen
                    TenaTBL3.intSDD = JUGYO(SS).intDnum(iTarget)
                    TenaTBL3.intSHH = JUGYO(SS).intHnum(iTarget)
                    TenaTBL3.intDDD = 0
                    TenaTBL3.intDHH = 0


                    jF1 = 0
                    jF2 = 0

                    'WS = 1に決め打ち
                    WS = 1


                    ' jF1 greater than 0 is taken as success and greater than 1 as a choice
                    ' between chains, which are then read from TeNA. TenaARI is consulted below to
                    ' skip chains whose level-1 slot is taken.
                    STeianGONext(TenaTBL3, TenaARI, jF1, jF2, True)

                    If jF1 > 0 Then
                        sKekka = 1

                        If jF1 > 1 Then
                            ' Rnd() > 0.5 is True (-1) or False (0), and multiplying by -1 gives 1
                            ' or 0. So with two or more chains the first or the second is picked
                            ' at random.
                            Zan1 = (Rnd() > 0.5) * -1
                        Else
                            Zan1 = 0
                        End If

                        iMax = 0
                        Zan2 = 0
                        jD1 = 0

                        ' TeNA is read as a run of chains. Levels rise within one chain, and a
                        ' level that does not rise starts the next chain. jD1 counts finished
                        ' chains. When it reaches Zan1, Zan2 keeps the depth of that chain.
                        ' Only chains whose level-1 slot is free (TenaARI 0) are read.
                        For jD = 1 To TeNAMAX
                            If TeNA(jD).intLeveL = 1 AndAlso TenaARI.iNM(TeNA(jD).intDDD, TeNA(jD).intDHH) <> 0 Then Continue For


                            If TeNA(jD).intLeveL > iMax Then

                                iMax = TeNA(jD).intLeveL
                                tblTYOB(iMax) = TeNA(jD).Clones

                            Else

                                ' Example with levels 1,2,3,1,2. If Zan1 = 0, the fourth entry
                                ' ends chain 0 and Zan2 = 3. If Zan1 = 1, the loop runs to the end
                                ' and the fallback below sets Zan2 = 2. Slot 3 then still holds
                                ' chain 0, but it is never read.
                                If jD1 = Zan1 Then
                                    Zan2 = iMax
                                    Exit For
                                End If
                                jD1 = jD1 + 1
                                iMax = TeNA(jD).intLeveL
                                tblTYOB(iMax) = TeNA(jD).Clones
                            End If
                        Next
                        ' If the chosen chain is the last one the loop never breaks, so its depth
                        ' comes from iMax. If no entry was read, both stay 0 and the replay below
                        ' runs no times.
                        If Zan2 = 0 Then Zan2 = iMax

                        ' Each level, deepest first, is taken out of its source slot. Its periods
                        ' then get the destination day and hour, and it is set into the
                        ' destination.
                        For iTeianCNT = Zan2 To 1 Step -1

                            If tblTYOB(iTeianCNT).intSDD > 0 And tblTYOB(iTeianCNT).intSHH > 0 Then
                                itmp = tblTYOB(iTeianCNT).intSHH + tblTYOB(iTeianCNT).intJnum - tblTYOB(iTeianCNT).intKnum

                                ' intSJ 1 uses the JUGYO routines and any other value the Sentaku
                                ' ones, so a chain can carry entries of either kind.
                                If tblTYOB(iTeianCNT).intSJ = 1 Then
                                    sJOutTujyo(tblTYOB(iTeianCNT).intNum, tblTYOB(iTeianCNT).intJnum, tblTYOB(iTeianCNT).intLEN, tblTYOB(iTeianCNT).intSDD, tblTYOB(iTeianCNT).intSHH)
                                Else
                                    sJOutTujyo2(tblTYOB(iTeianCNT).intNum, tblTYOB(iTeianCNT).intJnum, tblTYOB(iTeianCNT).intLEN, tblTYOB(iTeianCNT).intSDD, tblTYOB(iTeianCNT).intSHH)
                                End If

                            End If


                            'COUNT、HCOUNT表の在庫数クリア
                            For iJJ = tblTYOB(iTeianCNT).intJnum To tblTYOB(iTeianCNT).intJnum + tblTYOB(iTeianCNT).intLEN - 1

                                If tblTYOB(iTeianCNT).intSJ = 1 Then
                                    ' Each period gets the destination day, with hours counted on
                                    ' from intDHH. For example, intJnum 4, intLEN 2, intDDD 3 and
                                    ' intDHH 5 put periods 4 and 5 on day 3 at hours 5 and 6.
                                    JUGYO(tblTYOB(iTeianCNT).intNum).intDnum(iJJ) = tblTYOB(iTeianCNT).intDDD
                                    JUGYO(tblTYOB(iTeianCNT).intNum).intHnum(iJJ) = tblTYOB(iTeianCNT).intDHH + iJJ - tblTYOB(iTeianCNT).intJnum
                                Else
                                    Sentaku(tblTYOB(iTeianCNT).intNum).intDnum(iJJ) = tblTYOB(iTeianCNT).intDDD
                                    Sentaku(tblTYOB(iTeianCNT).intNum).intHnum(iJJ) = tblTYOB(iTeianCNT).intDHH + iJJ - tblTYOB(iTeianCNT).intJnum
                                End If

                            Next
                            ' An entry without a positive destination is only taken out, not set
                            ' again.
                            If tblTYOB(iTeianCNT).intDDD > 0 And tblTYOB(iTeianCNT).intDHH > 0 Then

                                itmp = tblTYOB(iTeianCNT).intDHH

                                If tblTYOB(iTeianCNT).intSJ = 1 Then
                                    sJSetTujyo(tblTYOB(iTeianCNT).intNum, tblTYOB(iTeianCNT).intJnum, tblTYOB(iTeianCNT).intLEN, tblTYOB(iTeianCNT).intDDD, itmp, tblTYOB(iTeianCNT).intKnum)
                                Else
                                    sJSetTujyo2(tblTYOB(iTeianCNT).intNum, tblTYOB(iTeianCNT).intJnum, tblTYOB(iTeianCNT).intLEN, tblTYOB(iTeianCNT).intDDD, itmp)
                                End If
                            End If
                        Next

                    End If

                End If

            End If


        Catch ex As Exception

        End Try
        ' Runs after the Try even when an exception was swallowed, but not after the early Return
        ' for an empty JUGYO table.
        gintKamokuLLres(0) = gintKamokuLLres(1) + gintKamokuLLres(2) + gintKamokuLLres(3)
        gintSIKO = giSikoBAK

        TeachTeNaMode = TeachTeNaModeBAK
        ' The refresh is made after every attempt that passed the first check, whether or not a
        ' chain was applied.
        Call sJSSETALL(True)


        Return sKekka
    End Function

    ''' <summary>
    ''' The Sentaku counterpart of FJyuDOAK2020; its return value is 0 for no move and 1 for a move.
    ''' The gate differs: CannotIn, intHOPT 30 or 31, and a filter matched against any CRLT entry.
    ''' STeianGONext runs with BolShuffleMode set, and the chain is chosen through a free candidate
    ''' slot instead of at random.
    ''' </summary>
    Function FSenDOAK2020(sGoFlg As Integer, SS As Integer, JJ As Integer) As Integer
        '戻り値　0:終了、1:動作した

        Dim sKekka As Integer
        Dim iSS As Integer


        Dim wrk1tmp As Integer
        Dim wrk2tmp As Integer
        Dim wrk1WEEK As Integer
        Dim working As Integer
        Dim wknokori As Integer
        Dim Zan1 As Integer
        Dim wrk01 As Integer
        Dim ZanS As Integer
        Dim wkPhaseBAK As Integer
        Dim wksikobak As Integer

        Dim TenaTBL3 As tblTEIAN
        Dim sTeiDD As Integer '

        Dim ii As Integer '作業用
        Dim jjWork As Integer '作業用
        Dim kk As Integer '作業用
        Dim lNum As Integer
        Dim TeianCNT As Integer
        Dim TeiCNT1 As Integer
        Dim TeiCNT2 As Integer
        Dim iList As Integer
        Dim iDstart As Integer
        Dim iTeachLEN As Integer
        Dim sSetDD As Integer
        Dim RyouHajime As Integer
        Dim RyouOwari As Integer
        Dim intD As Integer
        Dim intH As Integer
        Dim sSYUTU As Integer
        Dim sHante As Integer

        Dim tblTYOB(50) As tblTEIAN

        Dim iPosition As Integer

        Dim iTarget As Integer
        Dim iCRLTMin As Integer
        Dim jDD As Integer

        Dim jS1 As Integer
        Dim jS2 As Integer

        Dim bolNG As Boolean
        Dim jF1 As Integer
        Dim jF2 As Integer

        Dim itmp As Integer
        Dim bolNGNAI As Boolean

        Dim jH As Integer 'クラスAのH
        Dim jD As Integer 'クラスAのＨ
        Dim iTeianCNT As Integer
        Dim iMax As Integer
        Dim iLen As Integer


        Dim Zan2 As Integer

        Dim jD1 As Integer

        Static backtmpH As Integer = gintNOKORI
        Dim bolResult As Boolean

        Dim iSDD As Integer
        Dim iSHH As Integer

        Dim bolRNG As Boolean
        Dim bolZero As Boolean


        Dim giSikoBAK As Integer
        Dim TeachTeNaModeBAK As Integer


        '計算スタート

        wkPhaseBAK = PhaseOfTeian
        ' Backups are taken before the Try, so the Finally block can restore gintSIKO and
        ' TeachTeNaMode on every exit, including the Exit Function statements.
        giSikoBAK = gintSIKO
        TeachTeNaModeBAK = TeachTeNaMode

        Try

            ' With no Sentaku entries the result is 0. Finally still recomputes
            ' gintKamokuLLres(0).
            If gintSJyugyo = 0 Then : FSenDOAK2020 = sKekka : Exit Function : End If

            sKekka = 0

            TeachTeNaMode = 5 'KIHON


            TeiCNT1 = 1 '基
            TeiCNT2 = 1 '授



            Select Case sGoFlg
                Case 3
                    If gintLIMIT < 50 Then
                        ' Same reduction as in FJyuDOAK2020, but the last step weighs 3: gintSIKO
                        ' 20 becomes 20-1-1-3 = 15, and 10 becomes 8.
                        gintSIKO = gintSIKO + CInt(gintSIKO > 2) + CInt(gintSIKO > 4) + CInt(gintSIKO > 16) * 3
                    End If


                Case 2
                    If gintLIMIT < 30 Then
                        gintSIKO = gintSIKO + CInt(gintSIKO > 2) + CInt(gintSIKO > 4) + CInt(gintSIKO > 16) * 3
                    End If


            End Select


            ' Slot 1 is cleared for any filter, and gintShiteFLG 2 also clears slots 0, 2 and 3
            ' before Finally rebuilds slot 0.
            If gintKamokuLL > 0 Or gintShiteFLG > 0 Then
                gintKamokuLLres(1) = 0

                If gintShiteFLG = 2 Then
                    gintKamokuLLres(0) = 0
                    gintKamokuLLres(2) = 0
                    gintKamokuLLres(3) = 0
                End If
            End If

            ' A pending gintCHUDAN ends the call here with result 0.
            If gintCHUDAN > 0 Then Exit Function

            If gintKamokuLL > 0 Then
                jD1 = gintKamokuLL
                ' jD1 stays at gintKamokuLL, blocking the move, unless intL of some CRLT entry
                ' from 1 to intCRLTMAX equals the filter.
                For iTarget = 1 To Sentaku(SS).intCRLTMAX

                    If gintKamokuLL = Sentaku(SS).CRLT(iTarget).intL Then
                        jD1 = 0
                        Exit For
                    End If

                Next
            Else
                jD1 = 0

            End If
            ' gintShiteFLG 1 blocks the move when fSMatch returns 0. gintShiteFLG 2 blocks it when
            ' gintPrnOptSen(SS).FLG is 0.
            If gintShiteFLG = 1 Then
                If fSMatch(SS) = 0 Then
                    jD1 = 1
                End If

            ElseIf gintShiteFLG = 2 Then
                If gintPrnOptSen(SS).FLG = 0 Then
                    jD1 = 1
                End If

            End If

            If gintCHUDAN = 0 And jD1 = 0 Then
                If Sentaku(SS).CannotIn = False Then

                    ' Only entries with intHOPT 30 or 31 that already have a day are moved.
                    If (Sentaku(SS).intNKJH(JJ).intHOPT = 30 Or Sentaku(SS).intNKJH(JJ).intHOPT = 31) Then
                        If Sentaku(SS).intDnum(JJ) <> 0 Then
                            TeachTeNaMode = 5 'KIHON

                            iLen = 0
                            iTarget = Sentaku(SS).intNKJH(JJ).intJnum '授業


                            For ii = 1 To Sentaku(SS).numMAX
                                If iTarget = Sentaku(SS).intNKJH(ii).intJnum Then
                                    iLen = iLen + 1

                                End If
                            Next
                            ' BolShuffleMode is True only around the STeianGONext call.
                            BolShuffleMode = True

                            TenaTBL3.intSJ = 2
                            TenaTBL3.intNum = SS
                            TenaTBL3.intJnum = iTarget
                            TenaTBL3.intKnum = iTarget
                            TenaTBL3.intLEN = iLen
                            TenaTBL3.intSDD = Sentaku(SS).intDnum(iTarget)
                            TenaTBL3.intSHH = Sentaku(SS).intHnum(iTarget)
                            TenaTBL3.intDDD = 0
                            TenaTBL3.intDHH = 0

                            jS1 = 0
                            jS2 = 0
                            ' TeiCNT2 is cleared so it can mark the first free candidate. If none
                            ' is found it stays 0 and nothing is applied.
                            TeiCNT2 = 0
                            STeianGONext(TenaTBL3, TenaARI, jS1, jS2, True)

                            BolShuffleMode = False


                            If jS1 > 0 Then

                                ' A one-period block takes its candidates from TenaTBL1 and a
                                ' longer one from TenaTBL2. Element 0 holds the count in DDx, and
                                ' the first candidate whose TenaARI.iNM slot is 0 is chosen.
                                If iLen = 1 Then

                                    For TeiCNT1 = 1 To TenaTBL1(0).DDx
                                        iSDD = TenaTBL1(TeiCNT1).DDx
                                        iSHH = TenaTBL1(TeiCNT1).HHx
                                        If TenaARI.iNM(iSDD, iSHH) = 0 Then
                                            TeiCNT2 = TeiCNT1
                                            Exit For
                                        End If

                                    Next


                                Else
                                    For TeiCNT1 = 1 To TenaTBL2(0).DDx
                                        iSDD = TenaTBL2(TeiCNT1).DDx
                                        iSHH = TenaTBL2(TeiCNT1).HHx
                                        If TenaARI.iNM(iSDD, iSHH) = 0 Then
                                            TeiCNT2 = TeiCNT1
                                            Exit For
                                        End If

                                    Next
                                End If
                                If TeiCNT2 > 0 Then
                                    sKekka = 1

                                    ' sHante 0 makes the walk below keep the first chain of the
                                    ' range.
                                    sHante = 0 'Zan1

                                    TeiCNT2 = 0

                                    TeiCNT1 = 0

                                    '見る範囲の始り

                                    For TeianCNT = 1 To TeNAMAX


                                        ' Level-1 entries split TeNA into groups. The range starts
                                        ' at the level-1 entry whose destination is the chosen
                                        ' free slot and ends just before the next level-1 entry.
                                        If TeNA(TeianCNT).intLeveL = 1 Then

                                            If TeiCNT2 = 0 Then

                                                'ベースのテーブル追求開始

                                                If TeNA(TeianCNT).intDDD = iSDD And TeNA(TeianCNT).intDHH = iSHH Then
                                                    TeiCNT2 = TeianCNT

                                                End If

                                            Else

                                                'ベースのテーブル削り上限がきまった

                                                TeiCNT1 = TeianCNT - 1

                                                Exit For

                                            End If

                                        End If

                                    Next

                                    iMax = 0
                                    Zan2 = 0
                                    jD1 = 0

                                    ' When no later level-1 entry exists, the range runs to
                                    ' TeNAMAX. If no start was found, the walk is skipped, Zan2
                                    ' stays 0 and the replay runs no times.
                                    If TeiCNT1 = 0 Then TeiCNT1 = TeNAMAX


                                    If TeiCNT2 <> 0 And TeiCNT1 <> 0 Then

                                        ' Same chain walk as in FJyuDOAK2020 but inside the range.
                                        ' Levels 1,2,3,2,3 give Zan2 = 3, so only the first three
                                        ' entries are applied.
                                        For TeianCNT = TeiCNT2 To TeiCNT1

                                            If TeNA(TeianCNT).intLeveL > iMax Then

                                                iMax = TeNA(TeianCNT).intLeveL
                                                tblTYOB(iMax) = TeNA(TeianCNT).Clones

                                            Else

                                                If jD1 = sHante Then
                                                    Zan2 = iMax
                                                    Exit For
                                                End If
                                                jD1 = jD1 + 1
                                                iMax = TeNA(TeianCNT).intLeveL
                                                tblTYOB(iMax) = TeNA(TeianCNT).Clones
                                            End If
                                        Next
                                    End If
                                    If Zan2 = 0 Then Zan2 = iMax
                                    ' Replays deepest level first, as in FJyuDOAK2020, so each
                                    ' entry leaves its source before the entry of the level above
                                    ' is handled.
                                    For iTeianCNT = Zan2 To 1 Step -1

                                        If tblTYOB(iTeianCNT).intSDD > 0 And tblTYOB(iTeianCNT).intSHH > 0 Then
                                            itmp = tblTYOB(iTeianCNT).intSHH


                                            If tblTYOB(iTeianCNT).intSJ = 1 Then
                                                SJOutTujyo(tblTYOB(iTeianCNT).intNum, tblTYOB(iTeianCNT).intJnum, tblTYOB(iTeianCNT).intLEN, tblTYOB(iTeianCNT).intSDD, tblTYOB(iTeianCNT).intSHH)
                                            Else
                                                SJOutTujyo2(tblTYOB(iTeianCNT).intNum, tblTYOB(iTeianCNT).intJnum, tblTYOB(iTeianCNT).intLEN, tblTYOB(iTeianCNT).intSDD, tblTYOB(iTeianCNT).intSHH)
                                            End If
                                        End If


                                        'COUNT、HCOUNT数追加
                                        For ii = tblTYOB(iTeianCNT).intJnum To tblTYOB(iTeianCNT).intJnum + tblTYOB(iTeianCNT).intLEN - 1
                                            If tblTYOB(iTeianCNT).intSJ = 1 Then

                                                JUGYO(tblTYOB(iTeianCNT).intNum).intDnum(ii) = tblTYOB(iTeianCNT).intDDD
                                                ' Every period of the block lands on the destination
                                                ' day, with hours counted on from intDHH by the
                                                ' period offset.
                                                JUGYO(tblTYOB(iTeianCNT).intNum).intHnum(ii) = tblTYOB(iTeianCNT).intDHH + ii - tblTYOB(iTeianCNT).intJnum
                                            Else

                                                Sentaku(tblTYOB(iTeianCNT).intNum).intDnum(ii) = tblTYOB(iTeianCNT).intDDD
                                                Sentaku(tblTYOB(iTeianCNT).intNum).intHnum(ii) = tblTYOB(iTeianCNT).intDHH + ii - tblTYOB(iTeianCNT).intJnum
                                            End If

                                        Next

                                        If tblTYOB(iTeianCNT).intDDD > 0 And tblTYOB(iTeianCNT).intDHH > 0 Then
                                            itmp = tblTYOB(iTeianCNT).intDHH + tblTYOB(iTeianCNT).intJnum - tblTYOB(iTeianCNT).intKnum
                                            If tblTYOB(iTeianCNT).intSJ = 1 Then
                                                ' Only the JUGYO call receives intKnum.
                                                SJSetTujyo(tblTYOB(iTeianCNT).intNum, tblTYOB(iTeianCNT).intJnum, tblTYOB(iTeianCNT).intLEN, tblTYOB(iTeianCNT).intDDD, tblTYOB(iTeianCNT).intDHH, tblTYOB(iTeianCNT).intKnum)
                                            Else
                                                SJSetTujyo2(tblTYOB(iTeianCNT).intNum, tblTYOB(iTeianCNT).intJnum, tblTYOB(iTeianCNT).intLEN, tblTYOB(iTeianCNT).intDDD, tblTYOB(iTeianCNT).intDHH)

                                            End If
                                        End If

                                    Next

                                End If


                            End If


                        End If

                    End If

                End If
            End If
        Catch ex As Exception

        Finally
            ' Finally also runs after Exit Function and after a swallowed exception, so the total
            ' and both globals are restored on those paths too.
            gintKamokuLLres(0) = gintKamokuLLres(1) + gintKamokuLLres(2) + gintKamokuLLres(3)

            TeachTeNaMode = TeachTeNaModeBAK
            gintSIKO = giSikoBAK
        End Try


        ' sKekka is 1 once a free candidate slot was found, and 0 otherwise.
        Return sKekka

    End Function
    ''' <summary>
    ''' Same forwarding as fJYUDO, with sGoFlg, False and 0.1.
    ''' </summary>
    Function fJYUGo(sGoFlg As Integer) As Integer

        Return fJYUDO2020(sGoFlg, False, 0.1)

    End Function

    ''' <summary>
    ''' sGoFlg is ignored, and fJYUDO2020 always receives flag 4.
    ''' </summary>
    Function fJYURGo(sGoFlg As Integer) As Integer

        Return fJYUDO2020(4, False, 0.1)

    End Function

End Module
