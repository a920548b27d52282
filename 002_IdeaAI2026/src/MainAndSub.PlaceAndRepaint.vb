' Reorders the carry-over list AIgogo.NOKORI, places priority classes (Define.JUGYO) and elective
' classes (Define.Sentaku) onto per-class option grids, and repaints or brings forward MDI child
' windows of mdi2020. Both placement subs follow the same path: copy the base grid
' Define.gintKihon.iNM into iOPT, check the class constraints, then walk the slots 1 to numMAX,
' passing fixed slots to the AIgogo Kakutei routines and the others to the Tujyo routines. Both
' add to the shared counters Define.gintKOMA and Define.gintNOKORI, which nothing here resets, so
' repeated calls keep adding. The window helpers search mdi2020.Instance.MdiChildren by name, by
' reference or by run-time type.
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Diagnostics.CodeAnalysis

Partial Module MainAndSub

    ''' <summary>
    ''' 積み残し並び変えサブ
    ''' </summary>
    Public Sub SsortNokori(ByVal index As Integer)

        Dim i As Integer = 0

        ' Index 0 leaves the list as it is; indexes 1 to 4 each choose a primary field and a
        ' tie-break field, both sorted ascending.
        Select Case index
            Case 0
            Case 1 '科目数の昇順
                ' Element 0's intNum holds the entry count, so the array is cut or padded to
                ' exactly that count plus the slot at index 0 before the sort.
                Array.Resize(AIgogo.NOKORI, AIgogo.NOKORI(0).intNum + 1)
                ' The comparer returns the difference of the fields, and the secondary field
                ' decides only when the primary fields tie: with both intC at 3, left.intL 2 and
                ' right.intL 5, it returns -3, so left sorts first.
                Array.Sort(AIgogo.NOKORI, Function(left As AIgogo.tblNOKORI, right As AIgogo.tblNOKORI) As Short
                                              If left.intC = right.intC Then
                                                  Return left.intL - right.intL '二番目科目数の昇順
                                              End If
                                              Return left.intC - right.intC '最終科目数の昇順
                                          End Function)
            Case 2 '将来数の昇順
                Array.Resize(AIgogo.NOKORI, AIgogo.NOKORI(0).intNum + 1)
                ' Orders by intR, and by intT when intR ties.
                Array.Sort(AIgogo.NOKORI, Function(left As AIgogo.tblNOKORI, right As AIgogo.tblNOKORI) As Short
                                              If left.intR = right.intR Then
                                                  Return left.intT - right.intT '二番目将来数の昇順
                                              End If
                                              Return left.intR - right.intR '最終将来数の昇順
                                          End Function)
            Case 3 '二番目科目数の昇順
                Array.Resize(AIgogo.NOKORI, AIgogo.NOKORI(0).intNum + 1)
                ' Orders by intL, and by intC when intL ties.
                Array.Sort(AIgogo.NOKORI, Function(left As AIgogo.tblNOKORI, right As AIgogo.tblNOKORI) As Short
                                              If left.intL = right.intL Then
                                                  Return left.intC - right.intC '最終科目数の昇順
                                              End If
                                              Return left.intL - right.intL '二番目科目数の昇順
                                          End Function)
            Case 4
                Array.Resize(AIgogo.NOKORI, AIgogo.NOKORI(0).intNum + 1)
                ' Orders by intT, and by intC when intT ties.
                Array.Sort(AIgogo.NOKORI, Function(left As AIgogo.tblNOKORI, right As AIgogo.tblNOKORI) As Short
                                              If left.intT = right.intT Then
                                                  Return left.intC - right.intC '最終科目数の昇順
                                              End If
                                              Return left.intT - right.intT '二番目将来数の昇順
                                          End Function)

        End Select
    End Sub


    ''' <summary>
    ''' SETAllJUGYOSUB 優先授業全ての単位をセットするサブ
    ''' </summary>
    Public Sub SETAllJUGYOSub()

        Dim i As Integer
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer
        Dim sKn As Integer
        Dim oKn As Integer
        Dim sTei As Integer
        Dim oTei As Integer

        '単位設定関連（スライド）/////////////////////////
        If Define.gintJyugyo > 0 Then
            For kk = 1 To Define.gintJyugyo
                ' Each class starts from a clone of the base grid, and its placements are then
                ' marked into that clone.
                Define.JUGYO(kk).iOPT = Define.gintKihon.iNM.Clone 'オプションに基本時間割を納める

                '*****制約終了処理
                If Define.JUGYO(kk).CRLT(0).intC <> 0 AndAlso (Define.JUGYO(kk).CRLT(0).intR <> 0 OrElse Define.gSPFlg2 >= 5) _
                        AndAlso Define.JUGYO(kk).CRLT(0).intL <> 0 AndAlso (Define.JUGYO(kk).CRLT(0).intT <> 0 OrElse Define.gSPFlg >= 5) Then
                    '制約は終了する
                ElseIf Not (Define.JUGYO(kk).CRLT(0).intC <> 0 AndAlso (Define.JUGYO(kk).CRLT(0).intR <> 0 OrElse Define.gSPFlg2 <> 0) _
                        AndAlso Define.JUGYO(kk).CRLT(0).intL <> 0 AndAlso (Define.JUGYO(kk).CRLT(0).intT <> 0 OrElse Define.gSPFlg <> 0)) Then
                    ' Only constraint row 0 is checked. When C, R, L and T are all nonzero
                    ' (gSPFlg2 or gSPFlg at 5 or more can stand in for R or T), nothing changes.
                    ' If the test fails even when any nonzero flag is accepted, every slot's day
                    ' and period is cleared so it is placed afresh below. A flag from 1 to 4 with
                    ' a zero R or T leaves the slots untouched.
                    For a As Integer = 1 To Define.JUGYO(kk).numMAX
                        Define.JUGYO(kk).intDnum(a) = 0 '制約は多く設定してあるため一つだけ設定してある授業の制約を解除してはいけない
                        Define.JUGYO(kk).intHnum(a) = 0
                    Next
                End If

                '********セット終了処理
                If Define.JUGYO(kk).numMAX > 0 Then
                    ' oTei holds the intJnum of the last slot passed to a set call, so a run of
                    ' adjacent slots that share one intJnum makes only one call; because it starts
                    ' at 0, a first slot with intJnum 0 makes none.
                    oTei = 0
                    For ik = 1 To Define.JUGYO(kk).numMAX
                        '*********初期設定
                        If Define.JUGYO(kk).intDnum(ik) > 0 AndAlso Define.JUGYO(kk).intHnum(ik) > 0 Then
                            ' A slot with a positive day and period writes its intHOPT into the
                            ' grid; negative coordinates are reset to 0, and the slot is then
                            ' treated as unplaced.
                            Define.JUGYO(kk).iOPT(Define.JUGYO(kk).intDnum(ik), Define.JUGYO(kk).intHnum(ik)) = Define.JUGYO(kk).intNKJH(ik).intHOPT
                        ElseIf Define.JUGYO(kk).intDnum(ik) < 0 OrElse Define.JUGYO(kk).intHnum(ik) < 0 Then
                            Define.JUGYO(kk).intDnum(ik) = 0
                            Define.JUGYO(kk).intHnum(ik) = 0
                        End If
                        oKn = 0
                        ' oKn counts every slot of this class with the same intJnum, wherever it
                        ' sits, and is passed on to the set calls.
                        For i1 = 1 To Define.JUGYO(kk).numMAX
                            If Define.JUGYO(kk).intNKJH(ik).intJnum = Define.JUGYO(kk).intNKJH(i1).intJnum Then
                                oKn += 1
                            End If
                        Next
                        ' Values above 19 drop by 10 per pass until a fixed day and period is
                        ' found or the value falls to 19 or below, and the lowered value is kept.
                        ' Example: 35 with no day becomes 25, then 15, and the loop ends.
                        While Define.JUGYO(kk).intNKJH(ik).intHOPT > 19
                            sKn = Define.JUGYO(kk).intDnum(ik)
                            sTei = Define.JUGYO(kk).intHnum(ik)
                            '***
                            If sKn <> 0 AndAlso sTei <> 0 Then
                                If oTei <> Define.JUGYO(kk).intNKJH(ik).intJnum Then
                                    AIgogo.sJSetKakutei(kk, ik, oKn, sKn, sTei)
                                End If
                                oTei = Define.JUGYO(kk).intNKJH(ik).intJnum
                                If Define.JUGYO(kk).intNKJH(ik).intKnum = Define.JUGYO(kk).intNKJH(ik).intJnum Then
                                    Define.gintKOMA += 1
                                End If
                                ' Continue For leaves the While and skips the ordinary placement
                                ' below, so a fixed slot is never counted in gintNOKORI.
                                Continue For
                            End If
                            Define.JUGYO(kk).intNKJH(ik).intHOPT -= 10
                        End While

                        If oTei <> Define.JUGYO(kk).intNKJH(ik).intJnum Then
                            ' Slots that are not fixed go to sJSetTujyo with their current day and
                            ' period, which may both be 0.
                            AIgogo.sJSetTujyo(kk, ik, oKn, Define.JUGYO(kk).intDnum(ik), Define.JUGYO(kk).intHnum(ik), Define.JUGYO(kk).intNKJH(ik).intKnum)
                        End If
                        oTei = Define.JUGYO(kk).intNKJH(ik).intJnum
                        If Define.JUGYO(kk).intNKJH(ik).intKnum = Define.JUGYO(kk).intNKJH(ik).intJnum Then
                            ' Only the slot whose intKnum equals its intJnum is counted, and
                            ' gintNOKORI also grows when that slot still has no day and period.
                            Define.gintKOMA += 1
                            If Define.JUGYO(kk).intDnum(ik) = 0 AndAlso Define.JUGYO(kk).intHnum(ik) = 0 Then
                                Define.gintNOKORI += 1
                            End If
                        End If
                    Next ik
                End If

            Next kk
        End If '********優先授業、選択授業を設定する
    End Sub

    ''' <summary>
    ''' SETAllSJYUSUB 選択授業全ての単位をセットするサブ
    ''' </summary>
    Public Sub SETAllSJYUSub()

        Dim i As Integer
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer
        Dim Kn As Integer
        Dim sKn As Integer
        Dim sTei As Integer
        Dim oTei As Integer


        If Define.gintSJyugyo > 0 Then
            For kk = 1 To Define.gintSJyugyo
                ' Same fresh clone of the base grid as for the priority classes.
                Define.Sentaku(kk).iOPT = Define.gintKihon.iNM.Clone

                '*****制約終了処理
                Kn = 0
                ' A class with no constraint rows gets only the grid copy.
                If Define.Sentaku(kk).intCRLTMAX > 0 Then
                    For sCn = 1 To Define.Sentaku(kk).intCRLTMAX
                        ' Kn becomes 1 at the first row missing C or L, or missing R or T without
                        ' the matching nonzero flag. Slots are handled only when every row from 1
                        ' to intCRLTMAX passes.
                        If Not (Define.Sentaku(kk).CRLT(sCn).intC <> 0 AndAlso (Define.Sentaku(kk).CRLT(sCn).intR <> 0 OrElse Define.gSPFlg2 <> 0) _
                                AndAlso Define.Sentaku(kk).CRLT(sCn).intL <> 0 AndAlso (Define.Sentaku(kk).CRLT(sCn).intT <> 0 OrElse Define.gSPFlg <> 0)) Then
                            Kn = 1
                            Exit For
                        End If
                    Next
                    If Kn = 0 Then
                        If Define.Sentaku(kk).numMAX = 0 Then
                            ' A class without slots jumps to nt and moves on to the next class.
                            GoTo nt
                        End If

                        '********セット終了処理
                        oTei = 0
                        For ik = 1 To Define.Sentaku(kk).numMAX
                            '*********初期設定
                            If Define.Sentaku(kk).intDnum(ik) > 0 AndAlso Define.Sentaku(kk).intHnum(ik) > 0 Then
                                Define.Sentaku(kk).iOPT(Define.Sentaku(kk).intDnum(ik), Define.Sentaku(kk).intHnum(ik)) = Define.Sentaku(kk).intNKJH(ik).intHOPT
                            ElseIf Define.Sentaku(kk).intDnum(ik) < 0 OrElse Define.Sentaku(kk).intHnum(ik) < 0 Then '授業コマピッタリの場合入る
                                Define.Sentaku(kk).intDnum(ik) = 0
                                Define.Sentaku(kk).intHnum(ik) = 0
                            End If
                            ' Kn is reused here as the count of slots that share this slot's
                            ' intJnum.
                            Kn = 0
                            For i1 = 1 To Define.Sentaku(kk).numMAX
                                If Define.Sentaku(kk).intNKJH(ik).intJnum = Define.Sentaku(kk).intNKJH(i1).intJnum Then
                                    Kn += 1
                                End If
                            Next
                            ' The threshold here is 39, so only values of 40 and above look for a
                            ' fixed position, and the day and period must both be positive.
                            While Define.Sentaku(kk).intNKJH(ik).intHOPT > 39
                                sKn = Define.Sentaku(kk).intDnum(ik)
                                sTei = Define.Sentaku(kk).intHnum(ik)
                                '***
                                If sKn > 0 AndAlso sTei > 0 Then
                                    If oTei <> Define.Sentaku(kk).intNKJH(ik).intJnum Then
                                        AIgogo.sJSetKakutei2(kk, ik, Kn, sKn, sTei)
                                    End If
                                    oTei = Define.Sentaku(kk).intNKJH(ik).intJnum
                                    If Define.Sentaku(kk).intNKJH(ik).intKnum = Define.Sentaku(kk).intNKJH(ik).intJnum Then
                                        Define.gintKOMA += 1
                                    End If
                                    Continue For '次のループに進む
                                End If
                                Define.Sentaku(kk).intNKJH(ik).intHOPT -= 10
                            End While

                            '*********
                            If Define.Sentaku(kk).intNKJH(ik).intHOPT < 30 AndAlso Define.Sentaku(kk).intNKJH(ik).intHOPT > 19 Then
                                Define.Sentaku(kk).intNKJH(ik).intHOPT += 10 '解除したら10を足して戻す
                                Define.Sentaku(kk).intDnum(ik) = 0 '日にちを消去
                                Define.Sentaku(kk).intHnum(ik) = 0 '時限も消去
                            ElseIf Define.Sentaku(kk).intNKJH(ik).intHOPT < 20 AndAlso Define.Sentaku(kk).intNKJH(ik).intHOPT > 9 Then
                                Define.Sentaku(kk).intNKJH(ik).intHOPT += 20 '教員は解除したら20を足して戻す
                                Define.Sentaku(kk).intDnum(ik) = 0 '日にちを消去
                                Define.Sentaku(kk).intHnum(ik) = 0 '時限も消去
                            Else
                                If oTei <> Define.Sentaku(kk).intNKJH(ik).intJnum Then
                                    AIgogo.sJSetTujyo2(kk, ik, Kn, Define.Sentaku(kk).intDnum(ik), Define.Sentaku(kk).intHnum(ik))
                                End If
                                oTei = Define.Sentaku(kk).intNKJH(ik).intJnum
                                If Define.Sentaku(kk).intNKJH(ik).intKnum = Define.Sentaku(kk).intNKJH(ik).intJnum Then
                                    Define.gintKOMA += 1
                                    '残りの科目も増やしておく
                                    If Define.Sentaku(kk).intDnum(ik) = 0 AndAlso Define.Sentaku(kk).intHnum(ik) = 0 Then
                                        Define.gintNOKORI += 1
                                    End If
                                End If
                            End If
                        Next ik
                    End If '4.8 制約終了
                End If '0以上
nt:
            Next kk
        End If

    End Sub

    ''' <summary>
    ''' Find_TENAV3 指定があっていればすでに開いている手直し表画面を前面に表示する（自動手直しから使う）フレームワークを続ける
    ''' </summary>
    Public Function Find_frmTenav3(ByVal findbyindex As Integer, findbytblv() As TENAOSI.TenaTBL) As Integer
        Try
            ' A missing or empty table returns 0 without looking at any window.
            If findbytblv Is Nothing OrElse findbytblv.Length = 0 Then Return 0

            If mdi2020.Instance.MdiChildren IsNot Nothing Then
                For Each fm As Form In mdi2020.Instance.MdiChildren
                    ' Windows are found by Name and then cast, and the first match in MdiChildren
                    ' order wins.
                    If fm.Name = "frmTenav3" Then
                        Dim frt3 As frmTenav3 = DirectCast(fm, frmTenav3)
                        ' 厳密一致：条件は (Count > 0) AndAlso (Count = Count) AndAlso ...
                        Dim frt3eq As Boolean = False
                        ' Each item must equal the window's entry at the same index. The Count checks
                        ' repeat the length test and add nothing.
                        If findbytblv IsNot Nothing AndAlso frt3.Tenav3tblVI IsNot Nothing AndAlso findbytblv.Length = frt3.Tenav3tblVI.Length Then
                            frt3eq = Enumerable.Range(0, findbytblv.Length).All(Function(k) (frt3.Tenav3tblVI.Count > 0) AndAlso (findbytblv.Count = frt3.Tenav3tblVI.Count) AndAlso (frt3.Tenav3tblVI(k) = findbytblv(k)))
                        End If

                        ' 1 means a positive index and the table both matched; 2 means both sides
                        ' have index 0 and the table matched. A negative index never matches, and
                        ' a window with a different index is passed over.
                        If (findbyindex > 0 AndAlso findbyindex = frt3.IndexOfShitei AndAlso frt3eq) Then
                            frt3.BringToFront()
                            Return 1
                        ElseIf (findbyindex = 0 AndAlso frt3.IndexOfShitei = 0 AndAlso frt3eq) Then
                            frt3.BringToFront()
                            Return 2
                        End If

                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ' 0 is also returned when no window matches, or when the search throws, because the Catch
        ' discards the exception.
        Return 0

    End Function

    'すべてのフレームに対し、スレッドを作成し描画する
    Public Sub sfrmPaintALL()

        For Each Fm As Form In mdi2020.Instance.MdiChildren
            ' Only visible children that are not disposed are handed to FrmTHREAD.
            If Fm.IsDisposed = False AndAlso Fm.Visible = True Then
                FrmTHREAD(Fm)
            End If
        Next
        ' One full collection is forced after every window has been handed on.
        GC.Collect()

    End Sub
    Public Sub sfrmPaintSpecific(ByVal target As System.Windows.Forms.Form)
        For Each Fm As Form In mdi2020.Instance.MdiChildren
            ' This compares references, so a form that is not currently an MDI child is ignored;
            ' visibility and disposal are not checked here.
            If Fm Is target Then ' 同じオブジェクトか判定
                FrmTHREAD(Fm)
            End If
        Next
        GC.Collect()
    End Sub
    Public Sub sfrmPaintByType(ByVal target As System.Type)
        Try
            For Each Fm As Form In mdi2020.Instance.MdiChildren
                ' The run-time type must match exactly, so a subclass of target is skipped; every
                ' match is handed on, visible or not. Exceptions are swallowed, and no collection
                ' is forced.
                If Fm.GetType = target Then ' 型で判定
                    FrmTHREAD(Fm)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Module
