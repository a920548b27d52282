Option Strict Off
Option Explicit On

Imports IdeaAI2026
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2

''' <summary>
''' Part 3: the AI engine (placement) and the editing dialogs. A small timetable is built in the
''' program's own tables the way the file loader leaves them (3 classes, 4 teachers, 4 rooms,
''' 4 subjects, one elective, one fixed piece, one teacher-forbidden slot and one closed slot).
''' </summary>
<Collection("IdeaAI2026 global state")>
Public Class Part3_AIEngineTests

    Private Shared ReadOnly lockObj As New Object()
    Private Shared created As Boolean

    ''' <summary>
    ''' class, subject, room, teacher, pieces
    ''' </summary>
    Private Shared Sub MakeTimetable()
        Dim m As mdi2020 = mdi2020.Instance
        GSngSysFntHRatio = 12.0F / Drawing.SystemFonts.DefaultFont.Height 'Main と同じ
        MainAndSub.subInitTBL()
        gintDay = 5 : gintHour = 6 : gintHiruyasumi = 4
        For d As Integer = 1 To 5 : gstrDay(d) = "月火水木金".Substring(d - 1, 1) : Next
        For h As Integer = 1 To 6 : gstrHour(h) = CStr(h) : Next
        gintKihon.Initialize()
        For d As Integer = 1 To 5
            For h As Integer = 1 To 6
                gintKihon.iNM(d, h) = 1
            Next
        Next
        gintKihon.iNM(5, 6) = 0 '閉じたコマ

        gintClass = 3 : ReDim Class_Renamed(gintClass + 1) : FixClass(Class_Renamed)
        gintRoom = 4 : ReDim Room(gintRoom + 1) : FixClass(Room)
        gintLesson = 4 : ReDim Lesson(gintLesson + 1) : FixLesson(Lesson)
        gintTeach = 4 : ReDim Teach(gintTeach + 1) : FixTeach(Teach)
        For i As Integer = 0 To 4
            If i <= 3 Then Class_Renamed(i).intNum = i : Class_Renamed(i).strName = If(i = 0, "", "C" & i) : Class_Renamed(i).strZoku1 = If(i = 3, "2年", "1年")
            Room(i).intNum = i : Room(i).strName = If(i = 0, "", "R" & i) : Room(i).intLEN = 1 '教室に同時に入れる授業の数
            Lesson(i).intNum = i : Lesson(i).strName = If(i = 0, "", "L" & i)
            Teach(i).intNum = i : Teach(i).strName = If(i = 0, "", "T" & i)
            For d As Integer = 1 To 5
                For h As Integer = 1 To 6
                    If i <= 3 Then Class_Renamed(i).iOPT.iNM(d, h) = 1
                    Room(i).iOPT.iNM(d, h) = 1
                    Teach(i).iOPT.iNM(d, h) = 1
                Next
            Next
        Next
        Teach(1).iOPT.iNM(2, 3) = 99 '先生1の禁止コマ

        Dim defs As New List(Of Integer())
        For c As Integer = 1 To 3
            defs.Add({c, 1, c, 1, 3})
            defs.Add({c, 2, c, 2, 3})
            defs.Add({c, 3, 4, 3, 2})
            defs.Add({c, 4, c, 4, 3})
        Next
        gintJyugyo = defs.Count
        ReDim JUGYO(gintJyugyo + 1) : InitTbJYUGYO(JUGYO)
        For k As Integer = 1 To gintJyugyo
            Dim v = defs(k - 1)
            JUGYO(k).intNum = k : JUGYO(k).strName = "J" & k : JUGYO(k).strName1 = "" : JUGYO(k).strName2 = ""
            JUGYO(k).CRLT(0).intC = v(0) : JUGYO(k).CRLT(0).intL = v(1) : JUGYO(k).CRLT(0).intR = v(2) : JUGYO(k).CRLT(0).intT = v(3)
            JUGYO(k).CRLT(0).jFlg = New String("○"c, v(4)).PadRight(33).ToCharArray
            JUGYO(k).numMAX = v(4)
            For j As Integer = 1 To v(4)
                JUGYO(k).intNKJH(j).intHOPT = 10 : JUGYO(k).intNKJH(j).intJnum = CShort(j) : JUGYO(k).intNKJH(j).intKnum = CShort(j)
            Next
        Next
        '確定駒：授業1の1駒目を月1に
        JUGYO(1).intDnum(1) = 1 : JUGYO(1).intHnum(1) = 1 : JUGYO(1).intNKJH(1).intHOPT = 20

        '選択授業：クラス3を2つに分けて（L1/T1/R3 と L2/T2/R4）2時間
        gintSJyugyo = 1
        ReDim Sentaku(gintSJyugyo + 1) : InitTbGOUDO(Sentaku)
        With Sentaku(1)
            .intNum = 1 : .strName = "S1" : .strName1 = "" : .strName2 = ""
            .intCRLTMAX = 2
            .CRLT(1).intC = 3 : .CRLT(1).intL = 1 : .CRLT(1).intR = 3 : .CRLT(1).intT = 1
            .CRLT(2).intC = 3 : .CRLT(2).intL = 2 : .CRLT(2).intR = 4 : .CRLT(2).intT = 2
            .CRLT(1).jFlg = "○○".PadRight(33).ToCharArray
            .CRLT(2).jFlg = "○○".PadRight(33).ToCharArray
            .numMAX = 2
            For j As Integer = 1 To 2
                .intNKJH(j).intHOPT = 30 : .intNKJH(j).intJnum = CShort(j) : .intNKJH(j).intKnum = CShort(j)
                .JName(j) = "S1-" & j
            Next
        End With

        ReDim InClass2020(gintClass + 1) : InitTbINand2(InClass2020)
        ReDim InRoom2020(gintRoom + 1) : InitTbINand2(InRoom2020)
        ReDim InLesson2020(gintLesson + 1) : InitTbINand2(InLesson2020)
        ReDim InTeach2020(gintTeach + 1) : InitTbINand2(InTeach2020)
        ReDim HnClass2020(gintClass + 1) : InitTbINand2(HnClass2020)
        ReDim HnRoom2020(gintRoom + 1) : InitTbINand2(HnRoom2020)
        ReDim HnTeach2020(gintTeach + 1) : InitTbINand2(HnTeach2020)
        ReDimIN()
        AI2020.AllSJ_PrepareAI()
        ReDim Preserve prin.gintSELClass(gintClass + 1)
        ReDim Preserve prin.gintSELRoom(gintRoom + 1)
        ReDim Preserve prin.gintSELLesson(gintLesson + 1)
        ReDim Preserve prin.gintSELTeach(gintTeach + 1)
        MainAndSub.InitDayAndHour()
        MainAndSub.sJSSETALL(True)
        MainAndSub.sJSSETNOKORI()
    End Sub

    ''' <summary>
    ''' 作成（続き）：駒入れの本体 fTuduki2020 を、時間の制限を付けて実行する
    ''' </summary>
    Private Shared Sub CreateOnce()
        SyncLock lockObj
            If created Then Exit Sub
            MakeTimetable()
            gintSEIGEN = 60 : gintLIMIT = 60 : gintSIKO = 3 : GintOptLearnStand = 3
            gintShiteFLG = 0
            TENAOSI.TenaTBLMake()
            AI2020.fChkSRT(False)
            AI2020.fTuduki2020(0, True)
            MainAndSub.sJSSETALL(True)
            created = True
        End SyncLock
    End Sub

    ''' <summary>
    ''' (day, period) ごとの先生・教室・クラスの一覧
    ''' </summary>
    Private Shared Function Occupancy(kind As Char) As Dictionary(Of Integer, List(Of Integer))
        Dim occ As New Dictionary(Of Integer, List(Of Integer))
        Dim add = Sub(d As Integer, h As Integer, v As Integer)
                      If d <= 0 OrElse h <= 0 Then Exit Sub
                      Dim key = d * 100 + h
                      If Not occ.ContainsKey(key) Then occ(key) = New List(Of Integer)
                      occ(key).Add(v)
                  End Sub
        For k As Integer = 1 To gintJyugyo
            For j As Integer = 1 To JUGYO(k).numMAX
                Dim c = JUGYO(k).CRLT(0)
                add(JUGYO(k).intDnum(j), JUGYO(k).intHnum(j), If(kind = "T"c, c.intT, If(kind = "R"c, c.intR, c.intC)))
            Next
        Next
        For s As Integer = 1 To gintSJyugyo
            For j As Integer = 1 To Sentaku(s).numMAX
                Dim classes As New HashSet(Of Integer)
                For r As Integer = 1 To Sentaku(s).intCRLTMAX
                    Dim c = Sentaku(s).CRLT(r)
                    If c.jFlg(j - 1) <> "○"c Then Continue For
                    If kind = "C"c Then
                        If classes.Add(c.intC) Then add(Sentaku(s).intDnum(j), Sentaku(s).intHnum(j), c.intC)
                    Else
                        add(Sentaku(s).intDnum(j), Sentaku(s).intHnum(j), If(kind = "T"c, c.intT, c.intR))
                    End If
                Next
            Next
        Next
        Return occ
    End Function

    Private Shared Function PlacedCount() As Integer
        Dim n As Integer
        For k As Integer = 1 To gintJyugyo
            For j As Integer = 1 To JUGYO(k).numMAX
                If JUGYO(k).intDnum(j) > 0 Then n += 1
            Next
        Next
        For s As Integer = 1 To gintSJyugyo
            For j As Integer = 1 To Sentaku(s).numMAX
                If Sentaku(s).intDnum(j) > 0 Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub Creation_PlacesThePieces()
        CreateOnce()
        ' 35 pieces (33 regular + 2 elective) on 29 open slots for 3 classes
        Assert.Equal(35, PlacedCount())
    End Sub

    <Fact>
    Public Sub Placement_NoTeacherRoomOrClassTwiceInAPeriod()
        CreateOnce()
        For Each kind As Char In "TRC"
            For Each kv In Occupancy(kind)
                Dim dup = kv.Value.GroupBy(Function(x) x).Where(Function(g) g.Count > 1).Select(Function(g) g.Key).ToList()
                Assert.True(dup.Count = 0, kind & " twice at day " & (kv.Key \ 100) & " period " & (kv.Key Mod 100) & ": " & String.Join(",", dup))
            Next
        Next
    End Sub

    <Fact>
    Public Sub Placement_FixedPieceStays()
        CreateOnce()
        Assert.Equal(1, CInt(JUGYO(1).intDnum(1)))
        Assert.Equal(1, CInt(JUGYO(1).intHnum(1)))
        Assert.Equal(20, CInt(JUGYO(1).intNKJH(1).intHOPT))
    End Sub

    <Fact>
    Public Sub Placement_ForbiddenSlotsStayEmpty()
        CreateOnce()
        Dim occT = Occupancy("T"c)
        Assert.False(occT.ContainsKey(506), "closed slot Fri 6 has a piece")
        If occT.ContainsKey(203) Then Assert.DoesNotContain(1, occT(203))
    End Sub

    <Fact>
    Public Sub Undo_GivesBackTheTimetable_RedoGivesTheEditBack()
        CreateOnce()
        ItteModosi.gintItteFLG = 1
        Dim d As Integer = JUGYO(2).intDnum(1), h As Integer = JUGYO(2).intHnum(1)
        Assert.True(d > 0)
        '駒はずし（1手）
        ItteModosi.TesuCNT += 1 : ItteModosi.ItteCount += 1
        ItteModosi.sItteJ(0)
        AIgogo.sJOutTujyo(2, 1, 1, d, h)
        JUGYO(2).intDnum(1) = 0 : JUGYO(2).intHnum(1) = 0
        gintDAME = 0 'fTuduki2020 は 1 のまま返る（メニューの作成は最後に 0 に戻す）
        mdi2020.Instance.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(d, CInt(JUGYO(2).intDnum(1)))
        Assert.Equal(h, CInt(JUGYO(2).intHnum(1)))
        mdi2020.Instance.menuItteModosiUndo_Click(Nothing, EventArgs.Empty)
        Assert.Equal(0, CInt(JUGYO(2).intDnum(1)))
        '元に戻しておく
        mdi2020.Instance.menuItteModosi_Click(Nothing, EventArgs.Empty)
        MainAndSub.sJSSETALL(True)
    End Sub

    <Fact>
    Public Sub SpecifiedCreation_LessonDialogWritesTheSelection()
        CreateOnce()
        Dim f = frmAIL.Instance
        f.Show()
        f.comClear.PerformClick()
        f.lstSel.SetItemChecked(1, True)
        f.comNext.PerformClick()
        Assert.Equal(1, prin.gintSELLesson(0).iNum)
        Assert.Equal(1, prin.gintSELLesson(2).FLG)
        Assert.Equal(0, prin.gintSELLesson(1).FLG)
    End Sub

    <Fact>
    Public Sub SpecifiedElectives_OnlyElectivesWithWorkCanBeChosen()
        CreateOnce()
        ReDim Preserve prin.gintPrnOptSen(gintSJyugyo + 1)
        giSChoiceFLG = 6 '駒入れ：全部入っている選択授業は選べない
        Dim f = frmSChoicee.Instance
        f.Show()
        f.lstSel.SetItemChecked(0, True)
        Assert.Equal(Sentaku(1).intDnum(1) = 0 OrElse Sentaku(1).intDnum(2) = 0, f.lstSel.GetItemChecked(0))
        f.comCancel.PerformClick()
        Assert.Equal(0, prin.gintPrnOptSen(0).iNum)
    End Sub

    <Fact>
    Public Sub BandSlideOptions_AreStoredUnderTheNamesStartUpReads()
        Dim keep = {"Day", "Hour", "FD1", "FH1", "FJ1"}.ToDictionary(Function(k) k, Function(k) GetSetting("ideaAI2026T", "OBI", k, Nothing))
        Dim f As New frmObiOption()
        f.Show()
        f.numDay.Value = 3 : f.numHour.Value = 4 : f.numFD(1).Value = 2 : f.numFH(1).Value = 3 : f.txtFL(1).Text = "朝会"
        f.comOK.PerformClick()
        Assert.Equal(3, CInt(ketugou.gintObiDay))
        Assert.Equal("4", GetSetting("ideaAI2026T", "OBI", "Hour", ""))
        Assert.Equal("朝会", GetSetting("ideaAI2026T", "OBI", "FJ1", ""))
        For Each kv In keep
            If kv.Value Is Nothing Then DeleteSetting("ideaAI2026T", "OBI", kv.Key) Else SaveSetting("ideaAI2026T", "OBI", kv.Key, kv.Value)
        Next
    End Sub

    <Fact>
    Public Sub MergeOptions_AreStoredUnderTheNamesStartUpReads()
        Dim keep = {"OPTMC", "OPTMR", "OPTML", "OPTMT", "OPTMAdd", "OPTMSAdd", "OPTMdbl", "OPTDbl"}.ToDictionary(Function(k) k, Function(k) GetSetting("ideaAI2026T", "OPTION", k, Nothing))
        Dim f As New frmMerOption()
        f.Show()
        f.chkMC.Checked = False : f.chkMdbl.Checked = True : f.optDblUwagaki.Checked = True
        f.comOK.PerformClick()
        Assert.Equal(0, CInt(ketugou.gintOPTMC))
        Assert.Equal(0, CInt(ketugou.gintOPTDbl))
        Assert.Equal("0", GetSetting("ideaAI2026T", "OPTION", "OPTMC", ""))
        Assert.Equal("1", GetSetting("ideaAI2026T", "OPTION", "OPTMdbl", ""))
        For Each kv In keep
            If kv.Value Is Nothing Then DeleteSetting("ideaAI2026T", "OPTION", kv.Key) Else SaveSetting("ideaAI2026T", "OPTION", kv.Key, kv.Value)
        Next
    End Sub

    ''' <summary>
    ''' 分割処理（menuBUN の後半と同じ順）：木・金を別ファイルに書き出し、残りは月～水になる。
    ''' 書き出したファイルは「開く」の読み込みで読める。
    ''' </summary>
    <Fact>
    Public Sub Split_WritesThePartThatOpenReadsBack()
        SyncLock lockObj
            CreateOnce()
            Dim placedThuFri As Integer = 0
            For k As Integer = 1 To gintJyugyo
                For j As Integer = 1 To JUGYO(k).numMAX
                    If JUGYO(k).intDnum(j) >= 4 Then placedThuFri += 1
                Next
            Next
            Array.Clear(ketugou.BunMDay, 0, ketugou.BunMDay.Length)
            Array.Clear(ketugou.BunGDay, 0, ketugou.BunGDay.Length)
            ketugou.BunMDay(4) = 1 : ketugou.BunMDay(5) = 2 : ketugou.BunMDay(0) = 2
            ketugou.BunGDay(1) = 1 : ketugou.BunGDay(2) = 2 : ketugou.BunGDay(3) = 3 : ketugou.BunGDay(0) = 3
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "part3_split.idex")
            ketugou.sbunGM(ketugou.BunMDay, 0)
            Assert.Equal(0, ketugou.funBunIdeFile(path))
            ketugou.sbunGM(ketugou.BunGDay, 1)
            ketugou.sbunMGcopy()
            MainAndSub.sJSSETALL(False)
            Assert.Equal(3, gintDay)
            Assert.Equal(0, fileinout.funGetIdeFile(path))
            Assert.Equal(2, gintDay)
            Dim placed As Integer = 0
            For k As Integer = 1 To gintJyugyo
                For j As Integer = 1 To JUGYO(k).numMAX
                    If JUGYO(k).intDnum(j) > 0 Then placed += 1 : Assert.InRange(CInt(JUGYO(k).intDnum(j)), 1, 2)
                Next
            Next
            Assert.Equal(placedThuFri, placed)
            created = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' 連結処理（menuketuJ と同じ順）：同じ名前のクラス等は同じものとして、2つ目の時間割の曜日が後ろに付く
    ''' </summary>
    <Fact>
    Public Sub Join_AppendsTheDaysOfTheSecondTimetable()
        SyncLock lockObj
            CreateOnce()
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "part3_join.idex")
            Assert.Equal(0, FileInOut2.funPutIdexFile(path))
            Dim placed As Integer = PlacedCount()
            ketugou.gintOPTMC = 1 : ketugou.gintOPTMR = 1 : ketugou.gintOPTML = 1 : ketugou.gintOPTMT = 1
            ketugou.gintOPTMAdd = 1 : ketugou.gintOPTMSAdd = 1
            Dim dlg = AutoCloseDialogs(Sub()
                                           ketugou.subInitTBLM()
                                           Assert.Equal(0, ketugou.funGetIdexFileM(path))
                                           Assert.Equal(0, ketugou.FunJoinFile(path))
                                       End Sub)
            Assert.Equal("", dlg)
            MainAndSub.sJSSETALL(False)
            Assert.Equal(10, gintDay)
            Assert.Equal(3, gintClass)
            Dim late As Integer = 0
            For k As Integer = 1 To gintJyugyo
                For j As Integer = 1 To JUGYO(k).numMAX
                    If JUGYO(k).intDnum(j) > 5 Then late += 1
                Next
            Next
            For s As Integer = 1 To gintSJyugyo
                For j As Integer = 1 To Sentaku(s).numMAX
                    If Sentaku(s).intDnum(j) > 5 Then late += 1
                Next
            Next
            Assert.Equal(placed, late)
            created = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' 実行中に出たモーダルのダイアログを閉じ、その題名を返す（出なければ ""）
    ''' </summary>
    Private Shared Function GetControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(GetControls(x)))
    End Function

    Private Shared Function AutoCloseDialogs(action As Action) As String
        Dim seen As New System.Text.StringBuilder
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 500}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If Not f.Modal Then Continue For
                                    seen.Append(f.Text & ";")
                                    Dim btnNo = GetControls(f).OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.No)
                                    If TypeOf f Is frmCName Then
                                        DirectCast(f, frmCName)._Command1_0.PerformClick() '詳細設定は OK
                                    ElseIf btnNo IsNot Nothing Then
                                        btnNo.PerformClick() 'はい／いいえ は「いいえ」
                                    Else
                                        f.Close()
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            action()
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
        Return seen.ToString()
    End Function

    ''' <summary>
    ''' 結合処理（menuketuM と同じ順）：同じ時間割を結合しても、同じ名前のクラス・授業は増えず、駒も二重にならない
    ''' </summary>
    <Fact>
    Public Sub Merge_SameTimetableAddsNothingTwice()
        SyncLock lockObj
            CreateOnce()
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "part3_merge.idex")
            Assert.Equal(0, FileInOut2.funPutIdexFile(path))
            Dim placed As Integer = PlacedCount()
            ketugou.gintOPTMC = 1 : ketugou.gintOPTMR = 1 : ketugou.gintOPTML = 1 : ketugou.gintOPTMT = 1
            ketugou.gintOPTMAdd = 1 : ketugou.gintOPTMSAdd = 1 : ketugou.gintOPTMdbl = 1 : ketugou.gintOPTDbl = 1
            Dim dlg = AutoCloseDialogs(Sub()
                                           ketugou.subInitTBLM()
                                           Assert.Equal(0, ketugou.funGetIdexFileM(path))
                                           ketugou.FunMergeFile(path)
                                       End Sub)
            Assert.Equal("", dlg)
            MainAndSub.sJSSETALL(False)
            Assert.Equal(3, gintClass)
            Assert.Equal(12, gintJyugyo)
            Assert.Equal(placed, PlacedCount())
            created = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' 作成の続き（赤駒の自動振替, fTudukiAK）：はずした駒がまた重ならずに入る
    ''' </summary>
    <Fact>
    Public Sub ContinueWithRedPieceSwap_PutsRemovedPiecesBack()
        SyncLock lockObj
            CreateOnce()
            For k As Integer = 2 To 4
                Dim d As Integer = JUGYO(k).intDnum(2), h As Integer = JUGYO(k).intHnum(2)
                AIgogo.sJOutTujyo(k, 2, 1, d, h)
                JUGYO(k).intDnum(2) = 0 : JUGYO(k).intHnum(2) = 0
            Next
            MainAndSub.sJSSETALL(True)
            Assert.Equal(32, PlacedCount())
            mdi2020.Instance.menuView.Checked = False
            gintSEIGEN = 30 : gintSINTYOK = 0 : gintShiteFLG = 0
            Dim ret As Integer
            Dim dlg = AutoCloseDialogs(Sub() ret = AIgogo.fTudukiAK(0))
            Assert.Equal("", dlg)
            Assert.Equal(0, ret)
            Assert.Equal(35, PlacedCount())
            For Each kind As Char In "TRC"
                Assert.True(Occupancy(kind).Values.All(Function(l) l.Distinct().Count() = l.Count), kind & " twice in a period")
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' 授業のチェック（menuchekSJ, fCheckSJ）：多すぎるクラスや先生はなく、チェックの終わりをログに書く
    ''' </summary>
    <Fact>
    Public Sub LessonCheck_ReportsNoOverloadAndFinishes()
        SyncLock lockObj
            CreateOnce()
            Dim dlg = AutoCloseDialogs(Sub() AIgogo.fCheckSJ())
            Assert.Equal("", dlg)
            Assert.Contains("多すぎるクラスや先生は見つかりませんでした", fmLOG.Instance.Text1.Text)
            Assert.Contains("授業のチェックを終了しました", fmLOG.Instance.Text1.Text)
        End SyncLock
    End Sub

    <Fact>
    Public Sub Sorting_ElectiveWithMoreLoadGoesFirst()
        ReDim AIgogo.setSentaku(1, 3)
        AIgogo.setSentaku(1, 1) = 5 : AIgogo.setSentaku(1, 2) = 9
        Assert.True(AI2020.SentakuHyouka(1))
        AIgogo.setSentaku(1, 2) = 5
        Assert.False(AI2020.SentakuHyouka(1))
    End Sub
End Class
