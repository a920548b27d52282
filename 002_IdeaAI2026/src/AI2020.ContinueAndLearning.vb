' Runs a repeated search loop and holds the module-level counters, rankings and sets that it and
' related routines fill. fTuduki2020 calls fJYUDO2020 and fSenDO2020 at rising fractions,
' rebuilding tables with TenaTBLMake and sJSSETALL between rounds. The loop ends when the calls
' report no further work, when a stop or interrupt flag is raised, or when the remaining count
' gintNOKORI stays the same for GintOptLearnStand passes. It saves the teacher, class and lesson
' masks on entry and writes them back on both later exits. LearningClear empties the Top, Dic,
' Always and Count collections and both stacks, and AnDictionaryClear empties the An* counters.
' DicSenIsDone and DicJyuIsDone check the entries listed in the Top lists against Sentaku and
' JUGYO.
Option Strict Off
Option Explicit On
Imports IdeaAI2026.Define2
Imports IdeaAI2026.TENAOSI
Imports IdeaAI2026.AIgogo
Imports IdeaAI2026.Define
Partial Module AI2020

    ''' <summary>
    ''' When this is 1 and GintOptLearnType is 1, the gintShiteFLG &gt;= 2 branch of fTuduki2020
    ''' mixes fJYUDO2020 calls into its mode-8 fSenDO2020 sweeps; any other value leaves those
    ''' sweeps on fSenDO2020 alone.
    ''' </summary>
    Friend GInt_Mixmode As Integer
    ''' <summary>
    ''' Percentage handed to those mixed fJYUDO2020 calls as a fraction after division by 100.0, so
    ''' 25 becomes 0.25.
    ''' </summary>
    Friend GInt_MixPercent As Integer
    ''' <summary>
    ''' 赤駒・黄駒を表示しないオプション（0:表示する、1:表示しない、3:作成中）
    ''' </summary>
    Friend GInt_DoNotShowRedYellow As Integer
    ''' <summary>
    ''' 分析した学習の周回数
    ''' </summary>
    Friend AnIntOptLearns As Integer
    ''' <summary>
    ''' The Count, Top, Dic and Always collections below are emptied together by LearningClear,
    ''' while the An* counters are emptied only by AnDictionaryClear, so the two groups can be reset
    ''' independently.
    ''' </summary>
    Private CountOfSentaku As New Dictionary(Of Integer, Integer)
    Private CountOfGakunen As New Dictionary(Of String, Integer)
    Private CountOfCRLT As New Dictionary(Of Define2.tblCRLT, Integer)
    Friend AnCountOfJUGYO As New Dictionary(Of Integer, Integer)
    Friend AnCountOfSentaku As New Dictionary(Of Integer, Integer)
    Friend AnCountOfClass As New Dictionary(Of Integer, Integer)
    Friend AnCountOfRoom As New Dictionary(Of Integer, Integer)
    Friend AnCountOfLesson As New Dictionary(Of Integer, Integer)
    Friend AnCountOfTeach As New Dictionary(Of Integer, Integer)
    Friend AnCountOfGakunen As New Dictionary(Of String, Integer)
    Friend AnCountOfYohbi As New Dictionary(Of Short, Integer)
    Friend AnCountOfCRLT As New Dictionary(Of Define2.tblCRLT, Integer)
    ''' <summary>
    ''' Keys of TopofJUGYO and TopofSentaku are indexes into JUGYO and Sentaku; DicJyuIsDone and
    ''' DicSenIsDone read only the keys, not the values.
    ''' </summary>
    Private TopofJUGYO As New List(Of KeyValuePair(Of Integer, Integer))
    Private TopofSentaku As New List(Of KeyValuePair(Of Integer, Integer))
    Private DicTopofSentaku As New Dictionary(Of Integer, Integer)
    Private TopofCRLT As New List(Of KeyValuePair(Of Define2.tblCRLT, Integer))
    Private DicTopofCRLT As New Dictionary(Of Define2.tblCRLT, Integer)
    Private AlwaysJUGYO As New HashSet(Of Integer)
    Private AlwaysSentaku As New HashSet(Of Integer)
    Private AlwaysCRLT As New HashSet(Of Define2.tblCRLT)
    Private TopOfClass As New List(Of KeyValuePair(Of Integer, Integer))
    Private TopOfRoom As New List(Of KeyValuePair(Of Integer, Integer))
    Private DicTopofRoom As New Dictionary(Of Integer, Integer)
    Private TopOfLesson As New List(Of KeyValuePair(Of Integer, Integer))
    Private DicTopofLesson As New Dictionary(Of Integer, Integer)
    Private TopOfTeach As New List(Of KeyValuePair(Of Integer, Integer))
    Private TopOfYohbi As New List(Of KeyValuePair(Of TENAOSI.tblJIKAN, Integer))

    '=============================================================================
    Friend Function fTuduki2020(ByVal KamokuFLG As Integer, Optional ByVal AllFlg As Boolean = False, Optional ByRef notendedmes As Boolean = Nothing) As Integer
        ' Returns -1 when the subject dialog leaves gintKamokuLL at 0, -2 when the stop check
        ' fires before the loop, and -10 when gintCHUDAN ends at 10. Otherwise it returns
        ' gintNOKORI while the last pass still reported work, and 0 once a pass reported none.
        ' newsenSAO marks the first pass, which alone runs the long sweeps.
        Dim newsenSAO As Boolean
        '早め切り上げの確認
        newsenSAO = True
        Dim add As Long = 0
        ' Counts consecutive passes that leave gintNOKORI unchanged; the loop stops when it
        ' reaches GintOptLearnStand, so a value of 0 or less there skips the loop entirely.
        wkOptLearnStand = 0
        Dim zrtn As Integer
        Dim samsao As Integer
        Dim strK7 As String
        Dim i As Integer
        Dim rsao As Boolean
        Dim Zbn As Boolean
        Dim wrkInt As Integer
        Dim wIntTeach As Integer
        Dim wIntClass As Integer
        Dim wIntLesson As Integer
        Dim strSizijOLD As String
        ' Starts at 0, so when gintNOKORI is already 0 the first pass counts as unchanged.
        Dim wkNOKORI As Short
        rsao = False
        Dim KrntSenTasukuKeisanKotei As Boolean = False
        Dim wkSen As Integer
        Zbn = mdi2020.Instance.menuView.Checked
        ' Entry value of GintSIKO; passes switch it to 3 and 6 and set it back to this value
        ' before each pass ends.
        samsao = GintSIKO
        GintLoopCounts += 1
        gintTeianCNT2 = 0
        wkTeianCNT = 0
        gintDAME = 1
        gintCHUDAN = 0
        ' A positive KamokuFLG shows the subject picker modally; if it closes with gintKamokuLL
        ' still 0, the function ends with -1 and gintDAME 0, before any mask is saved or touched.
        If KamokuFLG > 0 Then
            frmMLessonSEL.Instance.ShowDialog(mdi2020.Instance)
            If gintKamokuLL = 0 Then
                gintDAME = 0
                fTuduki2020 = -1
                KamokuFLG = 0
                Exit Function
            End If
        Else
            gintKamokuLL = 0
        End If
        '1989.8.18 1330
        If gintKamokuLL <> 0 Or gintShiteFLG > 0 Then
            ' Seeds element 0 with 3 so the loop's second exit test, which waits for that element
            ' to be 0, does not fire after the first pass.
            gintKamokuLLres(0) = 3 : gintKamokuLLres(1) = 1 : gintKamokuLLres(2) = 1 : gintKamokuLLres(3) = 1
        End If

        i = 1
        Dim k As Integer
        k = 1
        Dim Jik As Integer
        Jik = 1
        '再調停の前に
        wIntTeach = gintTeachMASK
        ' When gintSMASK is 0 the masks are cleared for the run; gintMASK.iNM(0,0) is later
        ' restored from iNM(0,1), not from a saved copy.
        wIntClass = gintClassMASK
        wIntLesson = gintLessonMASK
        If gintSMASK = 0 Then
            gintTeachMASK = 0
            gintClassMASK = 0
            gintLessonMASK = 0
            gintMASK.iNM(0, 0) = 0
        End If

        ' The -2 path below turns the main menu and main window back on.
        mdi2020.Instance.MainMenu1.Enabled = 0

        ' AndAlso means fChkSRT runs only when gintLIMIT is positive, but Or does not
        ' short-circuit, so fChkSRT is called even when gintCHUDAN is already set; it receives
        ' notendedmes before that is reset to False below.
        If gintLIMIT > 0 AndAlso (fChkSRT(notendedmes) = 2 Or gintCHUDAN > 0) Then
            fTuduki2020 = -2
            frmTenall2.Instance.Timer1.Enabled = 0
            gintLIMIT = 0
            frmMsg.Instance.Timer2.Enabled = 0
            frmMsg.Instance.Close()
            mdi2020.Instance.MainMenu1.Enabled = 1
            mdi2020.Instance.Enabled = 1
            gintCHUDAN = 0
            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
            gintTeachMASK = wIntTeach
            gintClassMASK = wIntClass
            gintLessonMASK = wIntLesson
            Exit Function
        End If
        'メッセージの初期化
        '1988.6.25
        notendedmes = False

        sAllFlgSET(21, "")
        '制約による教諭の優先の設定

        sJSSETALL(False)

        k = 0
        Jik = 0
        i = 0
        ' GintSIKO 3 is the base mode between sub-steps; if the loop does not run, GintSIKO is
        ' left at 3.
        GintSIKO = 3
        Dim SLoopCount As Integer
        SLoopCount = 0
        ' A pass ends the loop through a stop flag (gintLIMIT, gintCHUDAN), i being set below,
        ' rsao becoming True, or the stand counter reaching GintOptLearnStand.
        While gintLIMIT > 0 And gintCHUDAN = 0 And i = 0 And zrtn = 0 And rsao = 0 And wkOptLearnStand < GintOptLearnStand
            Select Case gintShiteFLG
                ' Below 2 the pass leads with fJYUDO2020 and adds fSenDO2020 only when AllFlg is
                ' True; 2 or more leads with fSenDO2020.
                Case Is < 2
                    'PhaseOfTeianは探索時、順次増加していく
                    If newsenSAO = True Then
                        PhaseOfTeian = 0
                        GintSIKO = samsao
                        ' First-pass sweep: mode 8 at fractions rising from 0.1 to 0.5, or to 0.9
                        ' when GIntMoreDetailed exceeds 1; only the last result left in k feeds
                        ' the later guards.
                        k = fJYUDO2020(8, False, 0.1)
                        If AllFlg = True Then  '1994.10.12追加
                            add = fSenDO2020(4, True, 0.1)
                        End If
                        If GIntMoreDetailed > 1 Then k = fJYUDO2020(8, True, 0.1)
                        k = fJYUDO2020(8, False, 0.1)
                        If GIntMoreDetailed > 1 Then If AllFlg = True Then add = fSenDO2020(4, True, 0.1) '1994.10.12追加
                        If GIntMoreDetailed > 1 Then k = fJYUDO2020(8, False, 0.1)
                        If GIntMoreDetailed > 1 Then If AllFlg = True Then add = fSenDO2020(4, True, 0.1) '1994.10.12追加
                        k = fJYUDO2020(8, False, 0.2)
                        If GIntMoreDetailed > 1 Then k = fJYUDO2020(8, False, 0.2)
                        If AllFlg = True Then add = fSenDO2020(4, True, 0.1) '1994.10.12追加
                        ' The True-flag call at 0.2 and its False repeat run only while the
                        ' previous call returned nonzero.
                        If (k > 0) Then
                            k = fJYUDO2020(8, True, 0.2)
                        End If
                        If (k > 0) Then
                            k = fJYUDO2020(8, False, 0.2)
                        End If

                        k = fJYUDO2020(8, False, 0.3)
                        If GIntMoreDetailed > 1 Then If AllFlg = True Then add = fSenDO2020(4, True, 0.1) '1994.10.12追加
                        k = fJYUDO2020(8, True, 0.3)
                        k = fJYUDO2020(8, False, 0.3)
                        k = fJYUDO2020(8, False, 0.4)
                        If GIntMoreDetailed > 1 Then k = fJYUDO2020(8, True, 0.4)
                        If GIntMoreDetailed > 1 Then If AllFlg = True Then add = fSenDO2020(4, True, 0.1) '1994.10.12追加
                        If GIntMoreDetailed > 1 Then k = fJYUDO2020(8, False, 0.4)
                        k = fJYUDO2020(8, False, 0.5)
                        If GIntMoreDetailed > 1 Then
                            k = fJYUDO2020(8, False, 0.6)
                            k = fJYUDO2020(8, False, 0.7)
                            k = fJYUDO2020(8, False, 0.8)
                            k = fJYUDO2020(8, False, 0.9)
                        End If

                        ' Modes 6 and 5 run with GintSIKO at 3 and mode 7 with the entry value; 3
                        ' is then set again for the rounds below.
                        k = fJYUDO2020(6, False, 0.1) : Jik = fJYUDO2020(5, False, 0.1)
                        GintSIKO = samsao : Jik = fJYUDO2020(7, False, 0.1)
                        GintSIKO = 3 'もとにもどさにゃ
                        If AllFlg = True Then wkSen = fSenDO2020(0, False, 0.1)

                    End If

                    ' Each round rebuilds tables and refreshes with sJSSETALL(True) before its
                    ' calls, so later calls see what earlier ones placed.
                    TenaTBLMake()
                    sJSSETALL(True)
                    '1994/3/17 -
                    PhaseOfTeian = 0
                    ' On the first pass these calls run regardless; on later passes they run only
                    ' while the earlier result in k, Jik or wkSen is nonzero.
                    If k <> 0 OrElse newsenSAO = True Then k = fJYUDO2020(4, False, 0.1)
                    If Jik <> 0 OrElse newsenSAO = True Then Jik = fJYUDO2020(2, False, 0.1)
                    If wkSen <> 0 OrElse newsenSAO = True Then If AllFlg = True Then wkSen = fSenDO2020(4, False, 0.1)

                    GintSIKO = 6
                    TenaTBLMake()
                    sJSSETALL(True)
                    PhaseOfTeian = 2
                    ' With Option Strict Off, If k treats an Integer as nonzero-means-True, so a
                    ' zero result stops that chain of calls for the rest of the pass.
                    If k Then k = fJYUDO2020(4, False, 0.1)
                    If Jik Then Jik = fJYUDO2020(3, False, 0.1)
                    If wkSen <> 0 OrElse newsenSAO = True Then If AllFlg = True Then wkSen = fSenDO2020(4, False, 0.1)


                    TenaTBLMake()
                    sJSSETALL(True)
                    PhaseOfTeian = 2
                    If k Then k = fJYUDO2020(4, False, 0.1)
                    '1998.5.29
                    If Jik Then Jik = fJYUDO2020(0, False, 0.1)
                    ' This call runs whatever AllFlg is, and its result in add plays no part in
                    ' the exit tests.
                    add = fSenDO2020(0, True, 0.1)
                    TenaTBLMake()
                    sJSSETALL(True)
                    PhaseOfTeian = 0
                    If k Then k = fJYUDO2020(4, False, 0.1)
                    '1998.5.29
                    If Jik Then Jik = fJYUDO2020(0, False, 0.1)
                    ' CInt(True) is -1, so with AllFlg True the test sums k + Jik + wkSen, and
                    ' with AllFlg False wkSen drops out. Example: k 0, Jik 0, wkSen 2 and AllFlg
                    ' True give 0 + 0 + 2 = 2, so rsao stays False.
                    rsao = CBool((k + Jik - wkSen * CInt(AllFlg)) = 0)
                    newsenSAO = False
                    GintSIKO = samsao
                Case Is >= 2

                    TenaTBLMake()
                    sJSSETALL(True)
                    PhaseOfTeian = 0
                    If newsenSAO = True Then
                        ' In this branch k holds fSenDO2020 results and Jik holds fJYUDO2020
                        ' results, the reverse of the branch above.
                        add = fSenDO2020(8, False, 0.1)

                        ' Mixed fJYUDO2020 calls need GintOptLearnType 1 and GInt_Mixmode 1; the
                        ' later three also need GIntCPUCores above 10.
                        If GintOptLearnType = 1 AndAlso GInt_Mixmode = 1 Then
                            add = fJYUDO2020(8, False, GInt_MixPercent / 100.0)
                        End If
                        add = fSenDO2020(8, False, 0.1)
                        If GIntMoreDetailed > 1 Then add = fSenDO2020(8, False, 0.1)

                        If GintOptLearnType = 1 AndAlso GInt_Mixmode = 1 AndAlso GIntCPUCores > 10 Then
                            add = fJYUDO2020(8, False, GInt_MixPercent / 100.0)
                        End If

                        add = fSenDO2020(8, False, 0.2)
                        If GIntMoreDetailed > 1 Then add = fSenDO2020(8, True, 0.2)

                        If GIntMoreDetailed > 1 Then add = fSenDO2020(8, False, 0.2)
                        If GintOptLearnType = 1 AndAlso GInt_Mixmode = 1 AndAlso GIntCPUCores > 10 Then
                            add = fJYUDO2020(8, True, GInt_MixPercent / 100.0)
                        End If
                        If GintOptLearnType = 1 AndAlso GInt_Mixmode = 1 AndAlso GIntCPUCores > 10 Then
                            add = fJYUDO2020(8, False, GInt_MixPercent / 100.0)
                        End If
                        add = fSenDO2020(8, False, 0.3)
                        add = fSenDO2020(8, False, 0.4)
                        add = fSenDO2020(8, False, 0.5)
                        If GIntMoreDetailed > 1 Then
                            add = fSenDO2020(8, False, 0.6)
                            add = fSenDO2020(8, False, 0.7)
                            add = fSenDO2020(8, False, 0.8)
                            add = fSenDO2020(8, False, 0.9)
                        End If

                        Jik = fJYUDO2020(6, False, 0.1) : k = fSenDO2020(5, False, 0.1)
                        GintSIKO = samsao : k = fSenDO2020(7, False, 0.1)
                        GintSIKO = 3 'もとにもどさにゃ
                    End If


                    PhaseOfTeian = 0
                    If k <> 0 OrElse newsenSAO = True Then k = fSenDO2020(2, False, 0.1)
                    If Jik <> 0 OrElse newsenSAO = True Then Jik = fJYUDO2020(4, False, 0.1)

                    TenaTBLMake()
                    sJSSETALL(True)

                    PhaseOfTeian = 3
                    k = fSenDO2020(2, False, 0.1)

                    Jik = fJYUDO2020(4, False, 0.1)
                    TenaTBLMake()
                    sJSSETALL(True)
                    PhaseOfTeian = 4
                    If k Then k = fSenDO2020(2, False, 0.1)
                    If Jik Then Jik = fJYUDO2020(4, False, 0.1)

                    GintSIKO = samsao
                    PhaseOfTeian = 4
                    If k Then k = fSenDO2020(4, False, 0.1)
                    If Jik Then Jik = fJYUDO2020(4, False, 0.1)

                    TenaTBLMake()
                    sJSSETALL(True)

                    PhaseOfTeian = 0
                    If k Then k = fSenDO2020(4, False, 0.1)
                    If Jik Then Jik = fJYUDO2020(4, False, 0.1)

                    ' This branch does not assign wkSen, and wkSen is left out of this test.
                    rsao = CBool((k + Jik) = 0)
                    newsenSAO = False

            End Select
            sJSSETALL(True)
            ' Example: with GintOptLearnStand 3 and gintNOKORI stuck at 4, the loop ends three
            ' passes after the one that first records 4.
            If wkNOKORI = gintNOKORI Then
                wkOptLearnStand += 1
            Else
                wkNOKORI = gintNOKORI
                wkOptLearnStand = 0
            End If

            ' Both tests end the loop through i. The second applies only to subject or designated
            ' runs and waits for gintKamokuLLres(0) to reach 0; this function sets that element
            ' only in the seeding above.
            If (k = 0) AndAlso (Jik = 0) AndAlso (wkSen = 0) Then i = 1
            If (gintKamokuLL > 0 Or gintShiteFLG > 0) And gintKamokuLLres(0) = 0 Then i = 1
        End While


        '中断調停
        '14/4/26
        If gintCHUDAN = 10 Then
            fTuduki2020 = -10
        Else
            ' CInt(rsao = False) is -1 while work remains, so the product is gintNOKORI: with 5
            ' left, (-5) * (-1) = 5; when rsao is True the result is 0.
            fTuduki2020 = (gintNOKORI * -1) * CInt(rsao = False)


        End If
        ' Runs on every path past the -2 check, including the -10 case, so the interrupt flag and
        ' masks are always reset after a run.
        gintCHUDAN = 0
        '再調停の前に
        gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
        gintTeachMASK = wIntTeach
        gintClassMASK = wIntClass
        gintLessonMASK = wIntLesson


    End Function
    '-------------------------------------------------------------------------------
    Friend Function NokoriExamine(ByVal Shitei As Integer) As Boolean
        ' Each branch of the lambda only ends that element's call, so the walk over NOKORI changes
        ' nothing; the result is True unless reading intI, Num or GNum(st) throws, in which case
        ' it is False.
        Dim st As Integer = Shitei
        Try
            'Shitei 1 to i 2 to j
            Array.ForEach(Of tblNOKORI)(NOKORI, Sub(x)
                                                    If x.intI = 2 AndAlso x.Num = st Then
                                                        Return
                                                    ElseIf x.intI = 1 AndAlso x.GNum(st) Then
                                                        Return
                                                    Else
                                                        Exit Sub
                                                    End If
                                                End Sub)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Friend Function LearningClear() As Boolean
        Try
            ' Clears run in order and stop at the first exception, which returns False and leaves
            ' every later collection as it was.
            TopofSentaku.Clear()
            TopofJUGYO.Clear()

            TopOfClass.Clear()
            TopOfRoom.Clear()
            TopOfLesson.Clear()
            TopOfTeach.Clear()
            TopofCRLT.Clear()
            TopOfGakunen.Clear()
            TopOfYohbi.Clear()
            DicTopofSentaku.Clear()
            DicTopofJUGYO.Clear()
            DicTopofClass.Clear()
            DicTopofRoom.Clear()
            DicTopofLesson.Clear()
            DicTopofTeach.Clear()
            DicTopofCRLT.Clear()
            DicTopofGakunen.Clear()

            AlwaysCRLT.Clear()
            AlwaysJUGYO.Clear()
            AlwaysSentaku.Clear()

            CountOfClass.Clear()
            CountOfRoom.Clear()
            CountOfCRLT.Clear()
            CountOfJUGYO.Clear()
            CountOfSentaku.Clear()
            CountOfLesson.Clear()
            CountOfTeach.Clear()
            CountOfGakunen.Clear()

            JyuDoSTK.Clear()
            SenDoSTK.Clear()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Function DicSenIsDone() As Boolean
        'すべての大クラスが全単位数消化の場合Trueが返る
        If TopofSentaku.Count = 0 Then Return True
        For Each tp In TopofSentaku
            Dim i As Integer = tp.Key
            For j As Integer = 1 To Sentaku(i).numMAX
                If Sentaku(i).intDnum(j) = 0 Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function
    Private Function DicJyuIsDone() As Boolean
        'すべての大クラスが全単位数消化の場合Trueが返る
        If TopofJUGYO.Count = 0 Then Return True
        For Each tp In TopofJUGYO
            Dim i As Integer = tp.Key
            For j As Integer = 1 To JUGYO(i).numMAX
                If JUGYO(i).intDnum(j) = 0 Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function
    Friend Sub AnDictionaryClear()
        ' Only the An* counters are emptied; AnIntOptLearns and the collections handled by
        ' LearningClear are left as they are.
        AnCountOfClass.Clear()
        AnCountOfRoom.Clear()
        AnCountOfLesson.Clear()
        AnCountOfTeach.Clear()
        AnCountOfCRLT.Clear()
        AnCountOfGakunen.Clear()
        AnCountOfJUGYO.Clear()
        AnCountOfSentaku.Clear()
        AnCountOfYohbi.Clear()
    End Sub
End Module
