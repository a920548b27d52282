' Builds and rewrites the display names of the JUGYO entries on this form. sJIDJset reads the
' Option1 radio buttons to pick a mode: clear every name, clear the entry at giJIDJJ, compose
' names from the class, room, lesson and teacher of each entry's first CRLT slot, or rewrite the
' existing names through the gstrAtoB before/after table. sJIDCHG applies that table, and
' subgrdAtoB_Paint shows the same table in grdAtoB, so both read gintAtoBMAX pairs from the shared
' gstrAtoB array.
Partial Public Class frmJID
    Inherits System.Windows.Forms.Form

    Public WithEvents TextB_Sentaku As REMOVEcrlfTextBox
    Public WithEvents _Option1_6 As System.Windows.Forms.RadioButton

    Public Shared ReadOnly Property Instance() As frmJID
        Get
            ' A form that was closed is disposed, so a new one is built rather than returning the
            ' dead instance.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmJID
            End If
            Return _instance
        End Get
    End Property


    Private Sub subgrdAtoB_Paint()

        With grdAtoB
            .RowCount = 2
            .ColumnCount = 4
            ' Row 0 holds the headers, so the grid needs one row more than the number of table
            ' pairs.
            .RowCount = gintAtoBMAX + 1
            .Columns(0).Width = 7 / GSngSysFntHRatio
            .Item(0, 0).Value = " "
            .Columns(1).Width = 120 / GSngSysFntHRatio
            .Item(1, 0).Value = " 変更前"
            .Columns(2).Width = 120 / GSngSysFntHRatio
            .Item(2, 0).Value = " 変更後"
            .Columns(0).Width = .Columns(0).MinimumWidth '幅 1 は MinimumWidth 未満で例外になるので最小幅に
            .Columns(3).Visible = False
            Dim ii As Integer
            ' Rows 1 to gintAtoBMAX show gstrAtoB columns 1 and 2, the same 1-based pairs that
            ' sJIDCHG applies.
            For ii = 1 To gintAtoBMAX
                .Item(1, ii).Value = gstrAtoB(ii, 1)
                .Item(2, ii).Value = gstrAtoB(ii, 2)
            Next
            FandS.DGVHead(grdAtoB)
            FandS.DGVRowH(grdAtoB, 16)
            FandS.DGVWrap(grdAtoB)
            Application.DoEvents()
        End With
    End Sub

    ''' <summary>
    ''' Replaces every occurrence of each trimmed "before" string with its trimmed "after" string,
    ''' pair by pair in table order, so a later pair also acts on text produced by an earlier one.
    ''' </summary>
    Private Sub sJIDCHG(ByRef instrA As String, ByRef OutstrB As String)

        Dim ii As Integer
        Dim TestStr As String
        Dim outstr As Object
        OutstrB = instrA
        TestStr = instrA
        For ii = 1 To gintAtoBMAX
            ' Splitting on the old text and joining with the new one replaces all matches, e.g.
            ' "数学A" with the pair ("数学", "数") gives "数A"; the result is trimmed after every pair.
            outstr = Split(TestStr, Trim(gstrAtoB(ii, 1)))
            TestStr = Trim(Join(outstr, Trim(gstrAtoB(ii, 2))))
        Next
        OutstrB = TestStr

    End Sub

    Private Sub sJIDJset()

        Dim ii As Integer
        Dim jj As Integer
        Dim iDCnt As Integer
        Dim kk As Integer
        Dim jyugyoNAME As String
        Dim cc As Integer
        Dim rr As Integer
        Dim ll As Integer
        Dim tt As Integer
        Dim strWork As String


        ' These counters and gintUpdateFlg are bumped, and sItteJ(0) is called, before any option
        ' is checked, so they change even when no name is altered.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteJ(0)


        '全クリア
        If Option1(9).Checked = True Then
            For ii = 1 To gintJyugyo
                JUGYO(ii).strName = ""
                JUGYO(ii).strName1 = ""
                JUGYO(ii).strName2 = ""

            Next
            'クラスをクリア
        ElseIf Option1(8).Checked = True AndAlso giJIDJJ > 0 Then
            JUGYO(giJIDJJ).strName = ""
            JUGYO(giJIDJJ).strName1 = ""
            JUGYO(giJIDJJ).strName2 = ""

        Else
            ' The number of checked chkJ boxes limits the positions tried below to 1 through iDCnt
            ' + 1.
            iDCnt = 0
            For ii = 0 To 4
                If ((chkJ(ii).CheckState = CheckState.Checked)) Then
                    iDCnt = iDCnt + 1

                End If

            Next
            For ii = 1 To gintJyugyo
                ' And binds tighter than Or here, so Option1(0) selects every entry, while each of
                ' Option1(1) to (4) selects only entries passing its own test (empty name, index
                ' giJIDJJ, lesson index equal to comboL.SelectedIndex, or name equal to TextT).
                If (Option1(0).Checked) Or (Option1(1).Checked) And Trim(JUGYO(ii).strName) = "" Or
                    (Option1(2).Checked) And ii = giJIDJJ Or
                    (Option1(3).Checked) And JUGYO(ii).CRLT(0).intL = comboL.SelectedIndex Or
                    (Option1(4).Checked) And Trim(JUGYO(ii).strName) = Trim(TextT.Text) Then
                    'ID編集
                    jyugyoNAME = ""
                    ' Only the first CRLT slot of the entry supplies the class, room, lesson and
                    ' teacher indices.
                    cc = JUGYO(ii).CRLT(0).intC
                    rr = JUGYO(ii).CRLT(0).intR
                    ll = JUGYO(ii).CRLT(0).intL
                    tt = JUGYO(ii).CRLT(0).intT

                    For jj = 1 To iDCnt + 1
                        ' Each part is appended at the position typed into its txtJ box; an empty
                        ' box becomes "0", which never equals jj, so that part is left out. E.g.
                        ' with two boxes checked, txtJ(2) = "1" and txtJ(0) = "2" give the lesson
                        ' name followed by the class name.
                        If jj = CShort("0" + Trim(txtJ(0).Text)) Then
                            If _Optjc_0.Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Class_Renamed(cc).strName)
                            ElseIf _Optjc_1.Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Class_Renamed(cc).strName1)
                            ElseIf _Optjc_2.Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Class_Renamed(cc).strName2)
                            ElseIf Optjc(3).Checked = True Then
                                ' Padding before Right keeps a one-character name from being cut
                                ' short; the added spaces are trimmed away afterwards.
                                jyugyoNAME = jyugyoNAME + Trim(Microsoft.VisualBasic.Right("  " + Trim(Class_Renamed(cc).strName), 2))
                            ElseIf Optjc(4).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Microsoft.VisualBasic.Right(" " + Trim(Class_Renamed(cc).strName), 1))
                            End If
                        End If
                        If jj = CShort("0" + Trim(txtJ(1).Text)) Then
                            If Optjr(0).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Room(rr).strName)
                            ElseIf Optjr(1).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Room(rr).strName1)
                            ElseIf Optjr(2).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Room(rr).strName2)
                            ElseIf Optjr(3).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Microsoft.VisualBasic.Right("  " + Trim(Room(rr).strName), 2))
                            ElseIf Optjr(6).Checked = True Then
                                jyugyoNAME = jyugyoNAME + fstrMoji(Room(rr).strName, 2, 1)
                            End If
                        End If
                        If jj = CShort("0" + Trim(txtJ(2).Text)) Then
                            If Optjl(0).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Lesson(ll).strName)
                            ElseIf Optjl(1).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Lesson(ll).strName1)
                            ElseIf Optjl(2).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Lesson(ll).strName2)
                            ElseIf Optjl(6).Checked = True Then
                                jyugyoNAME = jyugyoNAME + fstrMoji(Lesson(ll).strName, 2, 1)
                            ElseIf Optjl(7).Checked = True Then
                                ' Appending a space before Left keeps an empty lesson name from
                                ' failing, and the trim then leaves nothing added.
                                jyugyoNAME = jyugyoNAME + Trim(Microsoft.VisualBasic.Left(Trim(Lesson(ll).strName) + " ", 1))
                            End If
                        End If
                        If jj = CShort("0" + Trim(txtJ(3).Text)) Then
                            If Optjt(0).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Teach(tt).strName)
                            ElseIf Optjt(1).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Teach(tt).strName1)
                            ElseIf Optjt(2).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Teach(tt).strName2)
                            ElseIf Optjt(6).Checked = True Then
                                jyugyoNAME = jyugyoNAME + fstrMoji(Teach(tt).strName, 2, 1)
                            ElseIf Optjt(7).Checked = True Then
                                jyugyoNAME = jyugyoNAME + Trim(Microsoft.VisualBasic.Left(Trim(Teach(tt).strName) + " ", 1))
                            End If
                        End If
                        If jj = CShort("0" + Trim(txtJ(4).Text)) Then
                            jyugyoNAME = jyugyoNAME + TextJ.Text
                        End If
                    Next jj
                    ' All three name fields get the same composed text.
                    JUGYO(ii).strName = fstrCRcut(jyugyoNAME, 0)
                    JUGYO(ii).strName1 = fstrCRcut(jyugyoNAME, 0)
                    JUGYO(ii).strName2 = fstrCRcut(jyugyoNAME, 0)
                ElseIf (Option1(5).Checked) Then
                    'フリー入力
                    Call sJIDCHG(JUGYO(ii).strName, strWork)
                    JUGYO(ii).strName = fstrCRcut(strWork, 0)
                    JUGYO(ii).strName1 = fstrCRcut(strWork, 0)
                    JUGYO(ii).strName2 = fstrCRcut(strWork, 0)

                End If
            Next

        End If

    End Sub

End Class
