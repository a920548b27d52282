Option Strict Off
Option Explicit On

Imports IdeaAI2026
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2

''' <summary>
''' The AI engine (placement) and the editing dialogs. A small timetable is built in the
''' program's own tables the way the file loader leaves them (3 classes, 4 teachers, 4 rooms,
''' 4 subjects, one elective, one fixed piece, one teacher-forbidden slot and one closed slot).
''' </summary>
<Collection("IdeaAI2026 global state")>
Public Class AIEngineTests

    ''' <summary>
    ''' Tests that rebuild or change the shared global timetable hold this lock. SyncLock is
    ''' re-entrant on one thread, so a test that holds it can still call CreateOnce, which takes it
    ''' again.
    ''' </summary>
    Private Shared ReadOnly lockObj As New Object()
    ''' <summary>
    ''' True while the timetable from CreateOnce is still current. Tests that leave the tables
    ''' changed (split, join, merge, the dialog runs) reset it to False, so the next CreateOnce
    ''' rebuilds from scratch.
    ''' </summary>
    Private Shared created As Boolean

    ''' <summary>
    ''' Builds and places the test timetable only once. Later callers reuse it until some test
    ''' clears created, so tests calling this may see changes an earlier test made.
    ''' </summary>
    Private Shared Sub CreateOnce()
        SyncLock lockObj
            If created Then Exit Sub
            ' Make fills the tables and Create places the pieces. Creation_PlacesThePieces expects
            ' 35 placed pieces after these two calls.
            TestTimetable.Make()
            TestTimetable.Create()
            ' Rebuilds the per-slot class, teacher and room tables from JUGYO, as the comment in
            ' RedPiecesSwappedBy relies on.
            MainAndSub.sJSSETALL(True)
            created = True
        End SyncLock
    End Sub

    ''' <summary>
    ''' (day, period) ごとの先生・教室・クラスの一覧
    ''' </summary>
    Private Shared Function Occupancy(kind As Char) As Dictionary(Of Integer, List(Of Integer))
        ' Maps each slot key (day * 100 + period) to the teacher, room or class numbers placed
        ' there. Duplicates are kept in the list, so a value appearing twice in one slot shows a
        ' clash.
        Dim occ As New Dictionary(Of Integer, List(Of Integer))
        ' Unplaced pieces have day or period 0 and are skipped, so they never form a key.
        Dim add = Sub(d As Integer, h As Integer, v As Integer)
                      If d <= 0 OrElse h <= 0 Then Exit Sub
                      ' For example day 5, period 6 gives 506, the closed slot checked below. The
                      ' key stays unique only while there are fewer than 100 periods a day.
                      Dim key = d * 100 + h
                      If Not occ.ContainsKey(key) Then occ(key) = New List(Of Integer)
                      occ(key).Add(v)
                  End Sub
        ' Regular lessons have a single class/room/lesson/teacher set, CRLT(0). kind "T" takes its
        ' teacher, "R" its room, and anything else its class.
        For k As Integer = 1 To gintJyugyo
            For j As Integer = 1 To JUGYO(k).numMAX
                Dim c = JUGYO(k).CRLT(0)
                add(JUGYO(k).intDnum(j), JUGYO(k).intHnum(j), If(kind = "T"c, c.intT, If(kind = "R"c, c.intR, c.intC)))
            Next
        Next
        ' Electives have several CRLT rows, numbered from 1 to intCRLTMAX. Each row takes part
        ' only in the pieces its jFlg marks.
        For s As Integer = 1 To gintSJyugyo
            For j As Integer = 1 To Sentaku(s).numMAX
                ' Created anew for each piece. Several rows of one elective may share a class, and
                ' that class counts once per piece, so parallel groups of one class are not
                ' reported as a clash.
                Dim classes As New HashSet(Of Integer)
                For r As Integer = 1 To Sentaku(s).intCRLTMAX
                    Dim c = Sentaku(s).CRLT(r)
                    ' jFlg is indexed from 0 while pieces are numbered from 1, so piece j reads
                    ' jFlg(j - 1).
                    If c.jFlg(j - 1) <> "○"c Then Continue For
                    If kind = "C"c Then
                        If classes.Add(c.intC) Then add(Sentaku(s).intDnum(j), Sentaku(s).intHnum(j), c.intC)
                    Else
                        ' Teachers and rooms are added once for each row, so one teacher or room
                        ' used by two rows of the same piece appears twice and is reported.
                        add(Sentaku(s).intDnum(j), Sentaku(s).intHnum(j), If(kind = "T"c, c.intT, c.intR))
                    End If
                Next
            Next
        Next
        Return occ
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
        ' Iterating the string "TRC" yields the chars T, R and C, so the check runs over teachers,
        ' rooms and classes in turn.
        For Each kind As Char In "TRC"
            For Each kv In Occupancy(kind)
                ' Collects each value that appears more than once in the slot. The message splits
                ' the key back into day (key \ 100) and period (key Mod 100).
                Dim dup = kv.Value.GroupBy(Function(x) x).Where(Function(g) g.Count > 1).Select(Function(g) g.Key).ToList()
                Assert.True(dup.Count = 0, kind & " twice at day " & (kv.Key \ 100) & " period " & (kv.Key Mod 100) & ": " & String.Join(",", dup))
            Next
        Next
    End Sub

    <Fact>
    Public Sub Placement_FixedPieceStays()
        CreateOnce()
        ' The first piece of lesson 1 is the fixed one. After placement it must still sit on day
        ' 1, period 1.
        Assert.Equal(1, CInt(JUGYO(1).intDnum(1)))
        Assert.Equal(1, CInt(JUGYO(1).intHnum(1)))
        Assert.Equal(20, CInt(JUGYO(1).intNKJH(1).intHOPT))
    End Sub

    <Fact>
    Public Sub Placement_ForbiddenSlotsStayEmpty()
        CreateOnce()
        Dim occT = Occupancy("T"c)
        ' Key 506 is day 5, period 6. No teacher at all may be placed there.
        Assert.False(occT.ContainsKey(506), "closed slot Fri 6 has a piece")
        ' Key 203 is day 2, period 3. Only teacher 1 is kept out of it, so other teachers may
        ' appear there, and the check runs only when the slot is used at all.
        If occT.ContainsKey(203) Then Assert.DoesNotContain(1, occT(203))
    End Sub

    ''' <summary>
    ''' A 2-period piece whose second period falls on a period its subject forbids (L2 kept off 水2) may not start at 水1:
    ''' the checks of the next move (FCJTHR2020Next), of the placement (FCJTHR2020Auto) and of an elective (FCSTHR2020Next) block it.
    ''' A teacher kept from running on into another grade may not follow an elective of another grade's class.
    ''' </summary>
    <Fact>
    Public Sub BlockChecks_BlockForbiddenPeriodsAndOtherGradeRuns()
        ' Runs on an unplaced timetable: only Make is called, not Create. created is cleared so
        ' the next CreateOnce rebuilds the placed one.
        SyncLock lockObj
            TestTimetable.Make() : created = False
            ' The value 99 at (3, 2) in lesson 2's option grid marks 水2 as forbidden for L2, as
            ' the summary describes.
            Lesson(2).iOPT.iNM(3, 2) = 99
            ' Each call returns a new jagged [day][period] array from 0 through gintDay and
            ' gintHour, every cell an INMSet(True). This keeps the three checks' results separate.
            Dim grid = Function() Enumerable.Range(0, gintDay + 1).Select(Function(d) Enumerable.Range(0, gintHour + 1).Select(Function(h) New AI2020.INMSet(True)).ToArray()).ToArray()
            Dim nx = grid(), au = grid(), se = grid()
            ' Describes the move as regular (intSJ = 1) lesson 2, piece 1, two periods long.
            Dim t As New TENAOSI.tblTEIAN With {.intSJ = 1, .intNum = 2, .intJnum = 1, .intKnum = 1, .intLEN = 2}
            With JUGYO(2).CRLT(0)                                    ' C1 L2 R1 T2
                AI2020.FCJTHR2020Next(t, 3, 2, nx, 2, .intC, .intR, .intL, .intT, 1, 1)
                AI2020.FCJTHR2020Auto(t, 3, 2, au, 2, .intC, .intR, .intL, .intT, 1, 1)
            End With
            t.intSJ = 0 : t.intNum = 1                                ' S1 (L1/L2)
            With Sentaku(1)
                AI2020.FCSTHR2020Next(t, 3, 2, se, 1, 1, 1, .JCCdict(1), .JRRdict(1), .JLLdict(1), .JTTdict(1))
            End With
            ' Results are read at [3][1], the start one period before the forbidden 水2. BolAR(11)
            ' is set by the next-move and elective checks, and the placement check gives RType -1.
            Assert.True(nx(3)(1).BolAR(11), "next move")
            Assert.Equal(-1, CInt(au(3)(1).RType))
            Assert.True(se(3)(1).BolAR(11), "elective")
            ' A start at 水3 covers 水3 and 水4, neither of them forbidden, so RType stays 0.
            Assert.Equal(0, CInt(au(3)(3).RType))                    ' 水3-4 stays open
            ' Teacher 1 is set to keep out of a run into another grade before S1 is placed. The
            ' test does not restore this setting.
            Teach(1).optSameGakunen = 1                              ' 違う学年連続なし: T1 teaches S1 (C3, 2年) at 水1, so not C1 (1年) at 水2
            ' Places piece 1 of elective S1 at day 3, period 1, so teacher 1 is busy there with
            ' S1's class.
            AIgogo.sJSetTujyo2(1, 1, 1, 3, 1)
            Dim g = grid()
            ' Checks a one-period move of lesson 1's second piece. Flag 43 must be set at 水2,
            ' right after the elective.
            AI2020.FCJTHR2020Next(New TENAOSI.tblTEIAN With {.intSJ = 1, .intNum = 1, .intJnum = 2, .intKnum = 2, .intLEN = 1}, 3, 1, g, 1, 1, 1, 1, 1, 2, 2)
            Assert.True(g(3)(2).BolAR(43), "other grade next to a group")
        End SyncLock
    End Sub

    ''' <summary>
    ''' 先生の拘束時間：午前と午後にまたがる日は、その日の最後の駒まで数え、昼休みを除く設定なら1時間を引いて上限と比べる
    ''' </summary>
    <Fact>
    Public Sub TeacherSpanLimit_CountsTheLastPieceAndTakesTheLunchBreakOff()
        ' Uses the first placed regular piece that is the last piece of its teacher's day, on a
        ' day whose busy periods start at or before gintHiruyasumi and end after it.
        SyncLock lockObj
            CreateOnce()
            For Each k In Enumerable.Range(1, gintJyugyo)
                For Each j In Enumerable.Range(1, JUGYO(k).numMAX)
                    Dim t = JUGYO(k).CRLT(0).intT, d = CInt(JUGYO(k).intDnum(j))
                    If d = 0 Then Continue For
                    ' The periods in which the teacher is busy that day, in ascending order, read
                    ' from InTeach2020.
                    Dim hs = Enumerable.Range(1, gintHour).Where(Function(h) InTeach2020(t).DDHH(d)(h).IntNumZero > 0).ToList()
                    ' Skips a day that lies wholly before or wholly after the lunch period, and
                    ' any piece that is not the day's last.
                    If hs.First() > gintHiruyasumi OrElse hs.Last() <= gintHiruyasumi OrElse JUGYO(k).intHnum(j) <> hs.Last() Then Continue For
                    Dim keep = Teach(t).Clones()
                    ' The move being rated is this piece, one period long, at its current slot:
                    ' day d, the day's last busy period.
                    Dim te As New TENAOSI.tblTEIAN With {.intSJ = 1, .intNum = k, .intJnum = CShort(j), .intKnum = CShort(j), .intLEN = 1, .intDDD = CShort(d), .intDHH = CShort(hs.Last())}
                    Dim hy As AIgogo.tblHYOUKA, flags As New List(Of Integer)
                    ' Example: busy periods 2 to 5 with lunch after 4 set the limit to 5 - 2 = 3.
                    ' Counting 2 through 5 gives 4, one over (flag 1). With lunch taken off, 4 - 1
                    ' = 3, within the limit (flag 0).
                    For Each lunchOff In {0, 1}
                        ' optMAX 99 keeps the daily-maximum check from adding a flag of its own.
                        Teach(t).optMAX = 99 : Teach(t).optMAXKousoku = hs.Last() - hs.First() : Teach(t).optMAXKousokuHiruyasumi = lunchOff
                        AIgogo.fWatchJ(te, hy)
                        flags.Add(hy.iDMAXFLG)
                    Next
                    Teach(t) = keep
                    Assert.Equal({1, 0}, flags)         'one period over the limit; with the lunch break taken off, within it
                    ' One qualifying piece is enough. If no piece qualifies, the loops end and the
                    ' failure below reports it.
                    Return
                Next
            Next
            Assert.True(False, "no teacher day across the lunch break")
        End SyncLock
    End Sub

    ''' <summary>
    ''' 帯スライド（menuObiSASIKAE）：駒を動かして閉じ、「キャンセル」と答えてからもう一度閉じても、また尋ねる
    ''' </summary>
    <Fact>
    Public Sub BandSlide_ClosingAgainAfterCancelAsksAgain()
        SyncLock lockObj
            CreateOnce()
            ' The band covers the whole timetable, every day and every period.
            ketugou.gintObiDay = gintDay : ketugou.gintObiHour = gintHour
            Dim f As New frmObisasikae
            f.Show()
            ' Makes a change first, so closing the form has something to ask about.
            Invoke(f, "subSwapKihon")                                 'what a drop on the grid does first
            ' Each Cancel leaves the form open, and the same question comes back on the next
            ' close.
            For Each round In {1, 2}
                Assert.Equal("帯スライド処理を行いますか;", Answered(Sub() f.Close(), reply:=DialogResult.Cancel))
                Assert.False(f.IsDisposed)
            Next
            ' Answering No closes the form for good, and it is disposed.
            Answered(Sub() f.Close(), reply:=DialogResult.No)
            Assert.True(f.IsDisposed)
        End SyncLock
    End Sub

    <Fact>
    Public Sub Undo_GivesBackTheTimetable_RedoGivesTheEditBack()
        CreateOnce()
        ' The undo record is kept as the edits below go, but the recording calls are made by hand,
        ' so the counters are advanced before each one.
        ItteModosi.gintItteFLG = 1
        Dim d As Integer = JUGYO(2).intDnum(1), h As Integer = JUGYO(2).intHnum(1)
        Assert.True(d > 0)
        '駒はずし（1手）
        ItteModosi.TesuCNT += 1 : ItteModosi.ItteCount += 1
        ItteModosi.sItteJ(0)
        ' The piece has to leave both the slot tables (sJOutTujyo) and JUGYO's own day and period,
        ' since the two are kept apart.
        AIgogo.sJOutTujyo(2, 1, 1, d, h)
        ' Without this line JUGYO would still hold the old slot, and the undo assertions below
        ' would pass whether or not undo worked.
        JUGYO(2).intDnum(1) = 0 : JUGYO(2).intHnum(1) = 0
        gintDAME = 0 'fTuduki2020 は 1 のまま返る（メニューの作成は最後に 0 に戻す）
        mdi2020.Instance.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(d, CInt(JUGYO(2).intDnum(1)))
        Assert.Equal(h, CInt(JUGYO(2).intHnum(1)))
        ' Redo repeats the removal, so the day goes back to 0. The next click undoes it again and
        ' leaves the timetable as it was.
        mdi2020.Instance.menuItteModosiUndo_Click(Nothing, EventArgs.Empty)
        Assert.Equal(0, CInt(JUGYO(2).intDnum(1)))
        '元に戻しておく
        mdi2020.Instance.menuItteModosi_Click(Nothing, EventArgs.Empty)
        '基本情報（学校）を2手続けて変えても、2手戻すと1手目の前に戻る
        Dim gakko = gintGakkoAR.Clone()
        ' Example: starts at 1. Each round records, then adds 1, giving 2 and then 3. Two undos
        ' must lead back to 1.
        gintGakkoAR(1) = 1
        For p As Integer = 1 To 2
            ItteModosi.TesuCNT += 1 : ItteModosi.ItteCount += 1
            ItteModosi.sItteK()
            gintGakkoAR(1) += 1
        Next
        mdi2020.Instance.menuItteModosi_Click(Nothing, EventArgs.Empty)
        mdi2020.Instance.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(1, gintGakkoAR(1))
        ' Puts the original school array back and rebuilds the tables from JUGYO.
        gintGakkoAR = gakko
        MainAndSub.sJSSETALL(True)
    End Sub

    <Fact>
    Public Sub SpecifiedCreation_LessonDialogWritesTheSelection()
        CreateOnce()
        Dim f = frmAIL.Instance
        f.Show()
        ' Clears any earlier selection first, so only the one checked item counts.
        f.comClear.PerformClick()
        ' List item 1 is the second lesson. It shows up at gintSELLesson index 2, one above its
        ' list index, while index 1 stays unflagged.
        f.lstSel.SetItemChecked(1, True)
        f.comNext.PerformClick()
        ' Entry 0 carries iNum 1 after the one item is chosen.
        Assert.Equal(1, prin.gintSELLesson(0).iNum)
        Assert.Equal(1, prin.gintSELLesson(2).FLG)
        Assert.Equal(0, prin.gintSELLesson(1).FLG)
    End Sub

    <Fact>
    Public Sub SpecifiedElectives_OnlyElectivesWithWorkCanBeChosen()
        CreateOnce()
        ' Makes room for one entry per elective plus entry 0, keeping existing values.
        ReDim Preserve prin.gintPrnOptSen(gintSJyugyo + 1)
        giSChoiceFLG = 6 '駒入れ：全部入っている選択授業は選べない
        Dim f = frmSChoicee.Instance
        f.Show()
        f.lstSel.SetItemChecked(0, True)
        ' In this mode the check holds only when S1 still has an unplaced piece: piece 1 or piece
        ' 2 on day 0.
        Assert.Equal(Sentaku(1).intDnum(1) = 0 OrElse Sentaku(1).intDnum(2) = 0, f.lstSel.GetItemChecked(0))
        f.comCancel.PerformClick()
        Assert.Equal(0, prin.gintPrnOptSen(0).iNum)
    End Sub

    <Fact>
    Public Sub BandSlideOptions_AreStoredUnderTheNamesStartUpReads()
        ' Saves these registry values under the OBI section, so PutBack can restore them after the
        ' dialog overwrites them.
        Dim keep As New KeptSettings("OBI", "Day", "Hour", "FD1", "FH1", "FJ1")
        Dim f As New frmObiOption()
        f.Show()
        f.numDay.Value = 3 : f.numHour.Value = 4 : f.numFD(1).Value = 2 : f.numFH(1).Value = 3 : f.txtFL(1).Text = "朝会"
        f.comOK.PerformClick()
        Assert.Equal(3, CInt(ketugou.gintObiDay))
        ' GetSetting reads the value the dialog stored under application "ideaAI2026T", section
        ' OBI, as text.
        Assert.Equal("4", GetSetting("ideaAI2026T", "OBI", "Hour", ""))
        Assert.Equal("朝会", GetSetting("ideaAI2026T", "OBI", "FJ1", ""))
        keep.PutBack()
    End Sub

    <Fact>
    Public Sub MergeOptions_AreStoredUnderTheNamesStartUpReads()
        ' Same pattern for the merge options in section OPTION.
        Dim keep As New KeptSettings("OPTION", "OPTMC", "OPTMR", "OPTML", "OPTMT", "OPTMAdd", "OPTMSAdd", "OPTMdbl", "OPTDbl")
        Dim f As New frmMerOption()
        f.Show()
        ' Unchecking chkMC must store 0, and checking chkMdbl must store 1. Choosing optDblUwagaki
        ' must set gintOPTDbl to 0.
        f.chkMC.Checked = False : f.chkMdbl.Checked = True : f.optDblUwagaki.Checked = True
        f.comOK.PerformClick()
        Assert.Equal(0, CInt(ketugou.gintOPTMC))
        Assert.Equal(0, CInt(ketugou.gintOPTDbl))
        Assert.Equal("0", GetSetting("ideaAI2026T", "OPTION", "OPTMC", ""))
        Assert.Equal("1", GetSetting("ideaAI2026T", "OPTION", "OPTMdbl", ""))
        keep.PutBack()
    End Sub

    ''' <summary>
    ''' 分割処理（menuBUN の後半と同じ順）：木・金を別ファイルに書き出し、残りは月～水になる。
    ''' 書き出したファイルは「開く」の読み込みで読める。
    ''' </summary>
    <Fact>
    Public Sub Split_WritesThePartThatOpenReadsBack()
        SyncLock lockObj
            CreateOnce()
            ' Counts the pieces placed on days 4 and 5. The part written out must hold exactly
            ' this many.
            Dim placedThuFri As Integer = 0
            For k As Integer = 1 To gintJyugyo
                For j As Integer = 1 To JUGYO(k).numMAX
                    If JUGYO(k).intDnum(j) >= 4 Then placedThuFri += 1
                Next
            Next
            ' Both maps are cleared first, so days not listed below map to 0.
            Array.Clear(ketugou.BunMDay, 0, ketugou.BunMDay.Length)
            Array.Clear(ketugou.BunGDay, 0, ketugou.BunGDay.Length)
            ' Each map gives an old day's place in a part, with the part's day count in element 0.
            ' Here Thu becomes 1 and Fri 2 in the part written out, while Mon to Wed keep 1 to 3
            ' in the part kept.
            ketugou.BunMDay(4) = 1 : ketugou.BunMDay(5) = 2 : ketugou.BunMDay(0) = 2
            ketugou.BunGDay(1) = 1 : ketugou.BunGDay(2) = 2 : ketugou.BunGDay(3) = 3 : ketugou.BunGDay(0) = 3
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "aiengine_split.idex")
            ' Builds the Thu/Fri part (mode 0) before writing it. The remainder is built only
            ' after the file is out.
            ketugou.sbunGM(ketugou.BunMDay, 0)
            ' Writing into a folder that does not exist must return 1. The dialog it shows is
            ' closed automatically.
            AutoCloseDialogs(Sub() Assert.Equal(1, ketugou.funBunIdeFile(IO.Path.Combine(IO.Path.GetTempPath(), "aiengine_no_dir", "x.idex")))) ' 保存先のフォルダがない
            Assert.Equal(0, ketugou.funBunIdeFile(path))
            ' Builds the Mon–Wed part (mode 1) and copies it over the live tables. The rebuild
            ' leaves 3 days.
            ketugou.sbunGM(ketugou.BunGDay, 1)
            ketugou.sbunMGcopy()
            MainAndSub.sJSSETALL(False)
            Assert.Equal(3, gintDay)
            ' Reading the written file replaces the live timetable, so the day count becomes 2.
            Assert.Equal(0, fileinout.funGetIdeFile(path))
            Assert.Equal(2, gintDay)
            Dim placed As Integer = 0
            For k As Integer = 1 To gintJyugyo
                For j As Integer = 1 To JUGYO(k).numMAX
                    If JUGYO(k).intDnum(j) > 0 Then placed += 1 : Assert.InRange(CInt(JUGYO(k).intDnum(j)), 1, 2)
                Next
            Next
            ' Every Thu/Fri piece came back on days 1–2, none lost and none added.
            Assert.Equal(placedThuFri, placed)
            ' Days that swap places keep their names (a day moved to a later place was blanked).
            Dim day1 = gstrDay(1), day2 = gstrDay(2)
            Array.Clear(ketugou.BunMDay, 0, ketugou.BunMDay.Length)
            ' Swaps days 1 and 2. The names must move with the days and must not be blanked.
            ketugou.BunMDay(1) = 2 : ketugou.BunMDay(2) = 1 : ketugou.BunMDay(0) = 2
            ketugou.sbunGM(ketugou.BunMDay, 0)
            Assert.Equal(0, ketugou.funBunIdeFile(path))
            Assert.Equal(0, fileinout.funGetIdeFile(path))
            Assert.Equal(day2, gstrDay(1)) : Assert.Equal(day1, gstrDay(2))
            ' The live timetable is now the split part, so the next CreateOnce must rebuild.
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
            ' The current timetable is saved to .idex and then joined to itself.
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "aiengine_join.idex")
            Assert.Equal(0, FileInOut2.funPutIdexFile(path))
            Dim placed As Integer = PlacedCount()
            ' All match and add options are on, so same-named classes and other entities are taken
            ' as the same.
            ketugou.gintOPTMC = 1 : ketugou.gintOPTMR = 1 : ketugou.gintOPTML = 1 : ketugou.gintOPTMT = 1
            ketugou.gintOPTMAdd = 1 : ketugou.gintOPTMSAdd = 1
            ' Runs in the same order as menuketuJ: clear the merge tables, read the file into
            ' them, then join. No dialog may appear.
            Dim dlg = AutoCloseDialogs(Sub()
                                           ketugou.subInitTBLM()
                                           Assert.Equal(0, ketugou.funGetIdexFileM(path))
                                           Assert.Equal(0, ketugou.FunJoinFile(path))
                                       End Sub)
            Assert.Equal("", dlg)
            MainAndSub.sJSSETALL(False)
            ' The timetable's 5 days plus the file's 5 days give 10 days. Classes stay at 3
            ' because the names match.
            Assert.Equal(10, gintDay)
            Assert.Equal(3, gintClass)
            Assert.Equal(placed, PlacedCount(5))
            created = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' 実行中に出たモーダルのダイアログを閉じ、その題名を返す（出なければ ""）
    ''' </summary>
    Private Shared Function AutoCloseDialogs(action As Action, Optional answer As Func(Of Form, Boolean) = Nothing) As String
        Dim seen As New System.Text.StringBuilder
        ' Only modal forms are handled. Each title is recorded with a trailing ";".
        Using New FormWatch(500, Sub(f)
                                     If Not f.Modal Then Exit Sub
                                     seen.Append(f.Text & ";")
                                     ' The caller's answer gets the first chance. When it returns
                                     ' True it has dealt with the form and nothing else is done.
                                     If answer IsNot Nothing AndAlso answer(f) Then Exit Sub
                                     ' Otherwise frmCName is cancelled, a dialog with a No button
                                     ' gets No, and any other form is closed.
                                     Dim btnNo = AllControls(f).OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.No)
                                     If TypeOf f Is frmCName Then
                                         DirectCast(f, frmCName)._Command1_0.PerformClick() '詳細設定はキャンセル
                                     ElseIf btnNo IsNot Nothing Then
                                         btnNo.PerformClick() 'はい／いいえ は「いいえ」
                                     Else
                                         f.Close()
                                     End If
                                 End Sub)
            action()
        End Using
        ' Returns the titles in the order the dialogs appeared, for example "エラー;" for one error
        ' box, or "" when no dialog was shown.
        Return seen.ToString()
    End Function

    ''' <summary>
    ''' 結合処理（menuketuM と同じ順）：同じ時間割を結合しても、同じ名前のクラス・授業は増えず、駒も二重にならない
    ''' </summary>
    <Fact>
    Public Sub Merge_SameTimetableAddsNothingTwice()
        SyncLock lockObj
            CreateOnce()
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "aiengine_merge.idex")
            ' As in the join test, the saved timetable is merged into itself.
            Assert.Equal(0, FileInOut2.funPutIdexFile(path))
            Dim placed As Integer = PlacedCount()
            ketugou.gintOPTMC = 1 : ketugou.gintOPTMR = 1 : ketugou.gintOPTML = 1 : ketugou.gintOPTMT = 1
            ' Besides matching, both double-handling options are on here.
            ketugou.gintOPTMAdd = 1 : ketugou.gintOPTMSAdd = 1 : ketugou.gintOPTMdbl = 1 : ketugou.gintOPTDbl = 1
            Dim dlg = AutoCloseDialogs(Sub()
                                           ketugou.subInitTBLM()
                                           Assert.Equal(0, ketugou.funGetIdexFileM(path))
                                           ketugou.FunMergeFile(path)
                                       End Sub)
            Assert.Equal("", dlg)
            MainAndSub.sJSSETALL(False)
            Assert.Equal(3, gintClass)
            ' Still 12 lessons and the same placed count, so merging added no lesson and no piece
            ' a second time.
            Assert.Equal(12, gintJyugyo)
            Assert.Equal(placed, PlacedCount())
            created = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' .ide の結合（funMergeIdeFile）：そろったファイルは 0 を返し、途中で切れたファイルは知らせて 0 以外を返す
    ''' </summary>
    <Fact>
    Public Sub MergeIde_TruncatedFileIsReportedAsAFailure()
        SyncLock lockObj
            TestTimetable.Make()
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "aiengine_merge.ide"), r As Short = -1
            ' Element 0 holds the day count. Every day maps to itself, so the whole unplaced
            ' timetable is written as .ide.
            Dim days(14) As Short : days(0) = CShort(gintDay)
            For d As Short = 1 To CShort(gintDay) : days(d) = d : Next
            ' Mode 1, then the write. The file must merge back with 0 and no dialog.
            ketugou.sbunGM(days, 1S)
            Assert.Equal(0, ketugou.funBunIdeFile(path))
            Assert.Equal("", AutoCloseDialogs(Sub() r = ketugou.funMergeIdeFile(path)))
            Assert.Equal(0, r)
            ' The file is read and rewritten in Shift_JIS, so only its length changes, not its
            ' encoding.
            Dim enc = Text.Encoding.GetEncoding("shift_jis")
            Dim lines = IO.File.ReadAllText(path, enc).Split({vbCrLf}, StringSplitOptions.None)
            ' Keeps the first 100 CRLF-separated lines. The merge must then show exactly one
            ' dialog titled エラー and return nonzero.
            IO.File.WriteAllText(path, String.Join(vbCrLf, lines.Take(100)), enc)   ' cut in the middle of its JUGYO rows
            Assert.Equal("エラー;", AutoCloseDialogs(Sub() r = ketugou.funMergeIdeFile(path)))
            Assert.NotEqual(0, r)
            created = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' In the shown main window, 結合処理 with a file of another type is refused with a message; 結合処理 and
    ''' 連結処理 with a good .idex then still merge and join it, and a join past 12 days leaves the title as it was.
    ''' </summary>
    <Fact>
    Public Sub MergeAndJoin_WorkAfterAWrongFile()
        SyncLock lockObj
            Dim m = MainShown()
            ' "good" is a real .idex of the unplaced timetable, and "wrong" is a text file holding
            ' only "x".
            Dim good = IO.Path.Combine(IO.Path.GetTempPath(), "aiengine_good.idex"), wrong = IO.Path.Combine(IO.Path.GetTempPath(), "aiengine_wrong.txt")
            TestTimetable.Make()
            Assert.Equal(0, FileInOut2.funPutIdexFile(good))
            IO.File.WriteAllText(wrong, "x")
            ketugou.gintOPTMC = 1 : ketugou.gintOPTMR = 1 : ketugou.gintOPTML = 1 : ketugou.gintOPTMT = 1
            ketugou.gintOPTMAdd = 1 : ketugou.gintOPTMSAdd = 1 : ketugou.gintOPTMdbl = 1 : ketugou.gintOPTDbl = 1
            ' Clears the update flag before opening the file.
            gintUpdateFlg = 0
            ' Answered supplies the file name to the dialog the menu opens.
            Answered(Sub() m.menuOpen.PerformClick(), good)
            ' The wrong file is refused with a message, and the window title is taken only after
            ' this.
            Assert.StartsWith("この形式のデータは結合処理できません。", Answered(Sub() m.menuketuM.PerformClick(), wrong))
            Dim title = m.Text
            Answered(Sub() m.menuketuM.PerformClick(), good)
            Assert.Equal(title & " + aiengine_good.idex", m.Text)
            ' A join adds the name with a full-width ＋, while the merge above used " + ".
            Answered(Sub() m.menuketuJ.PerformClick(), good)
            Assert.Equal(title & " + aiengine_good.idex ＋ aiengine_good.idex", m.Text)
            Assert.Equal(10, gintDay)
            ' A second join would need 10 + 5 = 15 days, more than 12. It is refused, and the
            ' title and the 10 days stay as they were.
            Assert.Equal("連結する時間割の日数の合計が１２日をこえるため連結処理できません。;", Answered(Sub() m.menuketuJ.PerformClick(), good))
            Assert.Equal(title & " + aiengine_good.idex ＋ aiengine_good.idex", m.Text)
            Assert.Equal(10, gintDay)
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
            ' Takes piece 2 off lessons 2, 3 and 4 in both the slot tables and JUGYO, leaving 32
            ' of 35 placed.
            For k As Integer = 2 To 4
                Dim d As Integer = JUGYO(k).intDnum(2), h As Integer = JUGYO(k).intHnum(2)
                AIgogo.sJOutTujyo(k, 2, 1, d, h)
                JUGYO(k).intDnum(2) = 0 : JUGYO(k).intHnum(2) = 0
            Next
            MainAndSub.sJSSETALL(True)
            Assert.Equal(32, PlacedCount())
            mdi2020.Instance.menuView.Checked = False
            ' gintSEIGEN is the run's time limit in seconds; the time-limit test sets 5 and
            ' expects the run to end after 5 to 10 seconds.
            gintSEIGEN = 30 : gintSINTYOK = 0 : gintShiteFLG = 0
            Dim ret As Integer
            ' The continuation must run without showing a dialog, return 0 and place all three
            ' pieces again.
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
    ''' 赤駒自動振替（作成メニュー、ＡＩ一覧表示の Command12 も同じ）：先生2の1日の上限を3にして出た赤駒を空いたコマに移し、
    ''' 赤駒は減り、JUGYO に重なりはなく、クラス・先生の表は JUGYO と合う
    ''' </summary>
    <Fact>
    Public Sub RedPieceSwap_LeavesNoClashAndTheTablesAgree()
        SyncLock lockObj
            ' The menu's job opens frmCName, and its _Command1_1 starts it.
            RedPiecesSwappedBy(Function(m) m.menuSMakeAKA, Function(f)
                                                              If TypeOf f Is frmCName Then DirectCast(f, frmCName)._Command1_1.PerformClick() : Return True '開始
                                                              Return False
                                                          End Function)
            Dim w = mdi2020.Instance
            ' gintDAME = 1 stands for a job already running. The click must then change nothing.
            w.MainMenu1.Enabled = True : gintDAME = 1                        ' clicked while another job runs
            Invoke(w, "menuSMakeAKA_Click", w.menuSMakeAKA, EventArgs.Empty)
            Assert.True(w.MainMenu1.Enabled)                                 ' skipped: the menu and the job's flag stay as they were
            Assert.Equal(1, gintDAME)
            gintDAME = 0
        End SyncLock
    End Sub

    ''' <summary>
    ''' 作成（続き　赤駒の自動振替, menuSMake4）で科目 L2 を選ぶ：先生2の1日の上限を3にして出た L2 の赤駒を空いたコマに移し、
    ''' 赤駒は減り、JUGYO に重なりはなく、クラス・先生の表は JUGYO と合う
    ''' </summary>
    <Fact>
    Public Sub ContinueWithRedPieceSwap_MenuMovesTheChosenSubjectsRedPieces()
        SyncLock lockObj
            ' This menu item asks for subjects through frmMLessonSEL instead.
            RedPiecesSwappedBy(Function(m) m.menuSMake4, Function(f)      ' 作成（続き　赤駒の自動振替）
                                                            If Not TypeOf f Is frmMLessonSEL Then Return False
                                                            Dim s = DirectCast(f, frmMLessonSEL)
                                                            ' Item 1 is L2, the subject teacher 2's red pieces
                                                            ' belong to.
                                                            s.ListPick.SetItemChecked(1, True) : s.ButtonOK.PerformClick() ' L2
                                                            Return True
                                                        End Function)
            Assert.Equal(35, PlacedCount())
        End SyncLock
    End Sub

    ''' <summary>
    ''' In the shown main window, on the test timetable made whole with teacher 2's daily maximum then set to 3 (red pieces of L2):
    ''' runs the 作成 menu's item, answer taking its dialogs, and checks that the red pieces fell, no period holds a teacher, room or
    ''' class twice, and the class/teacher tables agree with JUGYO.
    ''' </summary>
    Private Shared Sub RedPiecesSwappedBy(ByVal item As Func(Of mdi2020, ToolStripItem), ByVal answer As Func(Of Form, Boolean))
        Dim m = MainShown()
        TestTimetable.Make() : TestTimetable.Create()
        gintDAME = 0 : created = False
        ' Points the backup path at the temp folder, so the backup the job makes first can be
        ' written.
        SaveSetting("ideaAI2026T", "OPTION", "SAVEPATH", IO.Path.Combine(IO.Path.GetTempPath(), "aiengine_backup.ide"))   ' a backup folder that exists: the job backs up first
        ' Lowering teacher 2's daily maximum to 3 on a complete timetable turns some of teacher
        ' 2's pieces red.
        Teach(2).optMAX = 3
        MainAndSub.sJSSETALL(True)
        Dim a1, a2 As Integer
        ' fAKCNT returns the number of red pieces; there must be some for the swap to act on.
        Dim red = AIgogo.fAKCNT(a1, a2)
        Assert.True(red > 0)
        ' The drop-down is opened so the item can be clicked as a user would.
        m.menuMake.ShowDropDown()                                   ' 作成
        AutoCloseDialogs(Sub() item(m).PerformClick(), answer)
        m.menuMake.HideDropDown()
        ' At least one red piece fewer than before, and possibly none left.
        Assert.InRange(AIgogo.fAKCNT(a1, a2), 0, red - 1)
        For Each kind As Char In "TRC"
            Assert.True(Occupancy(kind).Values.All(Function(l) l.Distinct().Count() = l.Count), kind & " twice in a period")
        Next
        ' Lists each teacher's, and each class's, slot value for every (i, d, h). The class part
        ' applies while i ≤ gintClass and is 0 above it, so teachers 4 against classes 3 still
        ' cover all rows.
        Dim tables = Function() String.Join(",", From i In Enumerable.Range(1, gintTeach), d In Enumerable.Range(1, gintDay), h In Enumerable.Range(1, gintHour)
                                                  Select InTeach2020(i).DDHH(d)(h).IntNumZero & "/" & If(i <= gintClass, InClass2020(i).DDHH(d)(h).IntNumZero, 0))
        ' Taken as the job left the tables, then compared after the rebuild from JUGYO. If they
        ' are equal, the job kept the tables in step with JUGYO.
        Dim after = tables()
        MainAndSub.sJSSETALL(True)                                  ' the tables as JUGYO gives them
        Assert.Equal(tables(), after)
        Assert.Equal(0, gintDAME)
        m.Visible = False                                           ' the other tests start with the main window hidden
    End Sub

    ''' <summary>
    ''' ＡＩ一覧表示の残り駒の帯：はずした2駒を帯の先頭から1駒ずつ本物のマウス（xdotool）で元の空いたコマへドラッグすると、
    ''' 置くたびに帯は残りの駒だけを示し、2駒とも入って重なりはない
    ''' </summary>
    <Fact>
    Public Sub RemainingStrip_TwoDropsInARowPlaceBothPieces()
        SyncLock lockObj
            Dim m = MainShown()
            TestTimetable.Make() : TestTimetable.Create()
            gintDAME = 0 : created = False
            ' Sets the mode and menus a made timetable has, so the list's drag handling is active.
            gintModeFLG = 2 : subMenuSET() : m.MainMenu1.Enabled = True      ' the menus as a made timetable leaves them
            ' Remembers where each removed piece was, so it can be dropped back onto the slot it
            ' left, which is known to be free.
            Dim slot As New Dictionary(Of Integer, Integer)                   ' 授業 → はずしたコマ（d * 100 + h）
            For Each k In {2, 7}                                              ' C1 L2 T2 と C2 L3 T3 の2駒目をはずす
                slot(k) = JUGYO(k).intDnum(2) * 100 + JUGYO(k).intHnum(2)
                AIgogo.sJOutTujyo(k, 2, 1, JUGYO(k).intDnum(2), JUGYO(k).intHnum(2))
                JUGYO(k).intDnum(2) = 0 : JUGYO(k).intHnum(2) = 0
            Next
            MainAndSub.sJSSETALL(True)
            Dim f As frmTenall2 = AiListShown(m)
            f._Option1_0.PerformClick()                                       ' 先生
            Application.DoEvents()
            For drop As Integer = 1 To 2
                ' NOKORI(0).intNum is the number of pieces in the strip: 2 before the first drop,
                ' 1 before the second. NOKORI(1) is its first piece.
                Assert.Equal(3 - drop, AIgogo.NOKORI(0).intNum)               ' the strip: the pieces still off
                Dim k = AIgogo.NOKORI(1).intNum, t = JUGYO(k).CRLT(0).intT
                ' The column of the piece's old slot, found in the list's period order
                ' intNarabiD/H.
                Dim n = Enumerable.Range(1, Narabi).First(Function(x) intNarabiD(x) * 100 + intNarabiH(x) = slot(k))
                ' The centre of the strip's first cell: Pic3's width divided by iNokoriDisp is one
                ' cell's width, and half of it is that cell's middle.
                Dim a = f.Pic3.PointToScreen(New Drawing.Point(CInt(f.Pic3.Width / f.iNokoriDisp / 2), f.Pic3.Height \ 2))
                ' Drops on the row of the piece's own teacher, since the teacher view is selected.
                Drag(a, ListCell(f, n, t))
                ' 33 placed pieces after the first drop and 34 after the second.
                Assert.Equal(33 + drop, PlacedCount())
            Next
            Assert.Equal(0, AIgogo.NOKORI(0).intNum)
            For Each kind As Char In "TRC"
                Assert.True(Occupancy(kind).Values.All(Function(l) l.Distinct().Count() = l.Count), kind & " twice in a period")
            Next
            f.Close()
            m.Visible = False                                                 ' the other tests start with the main window hidden
        End SyncLock
    End Sub

    ''' <summary>ＡＩ一覧表示 as its menu opens it (its guide closed), the main window and the list placed on the screen for real input.</summary>
    Private Shared Function AiListShown(m As mdi2020) As frmTenall2
        ' Disposing the list makes Instance build a new one for this test.
        frmTenall2.Instance.Dispose() : fmLOG.Instance.Close()                 ' (a log an earlier job left open would cover the list)
        Answered(Sub() m.menuITIRAN0.PerformClick())                          ' ＡＩ一覧表示（案内を閉じる）
        Dim f As frmTenall2 = frmTenall2.Instance
        ' Fixed bounds, so the screen points computed from the list's layout fall where the real
        ' mouse will go.
        m.Bounds = New Drawing.Rectangle(0, 0, 1270, 900) : f.Bounds = New Drawing.Rectangle(0, 0, 1200, 600)
        Return f
    End Function

    ''' <summary>The screen point of the list's cell in column n (the period intNarabiD/H(n)) and row r.</summary>
    Private Shared Function ListCell(f As frmTenall2, n As Integer, r As Integer) As Drawing.Point
        ' Column 0 is the heading, so period n sits at column n - Xstart + 1, and adding 0.5
        ' reaches its middle. For n = Xstart that gives 1.5 * Xdiff. Rows work the same way from
        ' Ystart.
        Return f.Pic1.PointToScreen(New Drawing.Point(CInt((n - f.Xstart + 1.5) * f.Xdiff), CInt((r - f.Ystart + 1.5) * f.Ydiff)))
    End Function

    ''' <summary>A real drag (xdotool) from screen point a to b, the forms' events handled meanwhile and for a moment after.</summary>
    Private Shared Sub Drag(a As Drawing.Point, b As Drawing.Point)
        ' Presses at a and moves 15 px sideways while held, then moves to b and releases, with 0.3
        ' s pauses between steps.
        Dim p = Diagnostics.Process.Start("xdotool", String.Format("mousemove {0} {1} mousedown 1 sleep 0.3 mousemove {2} {1} sleep 0.3 mousemove {3} {4} sleep 0.3 mouseup 1", a.X, a.Y, a.X + 15, b.X, b.Y))
        ' The test runs on the forms' thread, so messages must be pumped while xdotool runs, or
        ' the list would never see the mouse.
        Do Until p.HasExited : Application.DoEvents() : Threading.Thread.Sleep(20) : Loop
        ' Roughly another 0.4 s of pumping lets the drop and any redraw finish.
        For i = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
    End Sub

    ''' <summary>
    ''' ＡＩ一覧表示で、置かれた駒を本物のマウス（xdotool）で同じコマの別の先生の行へ（次にクラスの一覧で別のクラスの行へ）
    ''' ドラッグして「はい」と答えると、授業の先生（クラス）が変わり、はずれた駒がそのまま残り駒の帯に出て、帯の先頭を取り上げるたびに1駒入る
    ''' </summary>
    <Fact>
    Public Sub RemainingStrip_ShowsThePiecesATeacherOrClassChangeTookOff()
        SyncLock lockObj
            Dim m = MainShown()
            TestTimetable.Make() : TestTimetable.Create()
            gintDAME = 0 : created = False
            gintModeFLG = 2 : subMenuSET() : m.MainMenu1.Enabled = True
            Dim f As frmTenall2 = AiListShown(m)
            Const k = 2                                                       ' J2: C1 L2 R1 T2, 3駒
            ' Set explicitly so no daily maximum blocks the moves, whatever earlier tests left.
            gintOPTMAX = 0                                                    ' no daily maximum for teachers (an earlier test may leave 5)
            For Each view In {f._Option1_0, f._Option1_1}                     ' 先生、クラス
                view.PerformClick() : Application.DoEvents()
                ' Starts from the first piece of J2 and the placed count before the move.
                Dim d = JUGYO(k).intDnum(1), h = JUGYO(k).intHnum(1), placed = PlacedCount()
                ' The list column of that piece's slot.
                Dim n = Enumerable.Range(1, Narabi).First(Function(x) intNarabiD(x) = d AndAlso intNarabiH(x) = h)
                Dim byT = view Is f._Option1_0, rows = If(byT, InTeach2020, InClass2020), own = If(byT, JUGYO(k).CRLT(0).intT, JUGYO(k).CRLT(0).intC)
                ' The first other row that already has a lesson in the same slot. Moving J2 there
                ' must take some of J2's pieces off.
                Dim other = Enumerable.Range(1, If(byT, gintTeach, gintClass)).First(Function(r) r <> own AndAlso rows(r).DDHH(d)(h).IntNumZero <> 0)   ' 同じコマに授業のある行
                ' Drags J2's piece from its own row to that row and answers Yes to the change.
                Answered(Sub() Drag(ListCell(f, n, own), ListCell(f, n, other)), reply:=DialogResult.Yes)   ' 変更しますか？ はい
                Assert.Equal(other, If(byT, JUGYO(k).CRLT(0).intT, JUGYO(k).CRLT(0).intC))
                ' The pieces the change took off are those left with day 0. There must be at least
                ' one.
                Dim off = Enumerable.Range(1, JUGYO(k).numMAX).Where(Function(j) JUGYO(k).intDnum(j) = 0).ToList()
                Assert.NotEmpty(off)
                Assert.Equal(placed - off.Count, PlacedCount())
                ' The strip must list exactly those pieces in the same order, each as lesson * 100
                ' + piece. For example, J2's piece 3 is 203.
                Assert.Equal(off.Select(Function(j) k * 100 + j), Enumerable.Range(1, AIgogo.NOKORI(0).intNum).Select(Function(i) AIgogo.NOKORI(i).intNum * 100 + AIgogo.NOKORI(i).intJnum))
                ' Centre of the strip's first cell, as in the two-drop test.
                Dim a = f.Pic3.PointToScreen(New Drawing.Point(CInt(f.Pic3.Width / f.iNokoriDisp / 2), f.Pic3.Height \ 2))
                Dim c = JUGYO(k).CRLT(0)
                For i = 1 To off.Count                                        ' 帯の先頭を取り上げ、先生・クラス・教室の空いた、J2 のない日のコマへ
                    ' A slot that is open, allowed for the lesson's teacher, and free for its
                    ' teacher, class and room, on a day J2 does not use yet. Every drop there must
                    ' go in without a dialog.
                    Dim free = Enumerable.Range(1, Narabi).First(Function(x)
                                                                     Dim dd = intNarabiD(x), hh = intNarabiH(x)
                                                                     Return gintKihon.iNM(dd, hh) = 1 AndAlso Teach(c.intT).iOPT.iNM(dd, hh) = 1 AndAlso InTeach2020(c.intT).DDHH(dd)(hh).IntNumZero = 0 AndAlso
                                                                         InClass2020(c.intC).DDHH(dd)(hh).IntNumZero = 0 AndAlso InRoom2020(c.intR).DDHH(dd)(hh).IntNumZero = 0 AndAlso Not JUGYO(k).intDnum.Contains(CShort(dd))
                                                                 End Function)
                    Assert.Equal("", Answered(Sub() Drag(a, ListCell(f, free, If(byT, c.intT, c.intC)))))
                    Assert.Equal(placed - off.Count + i, PlacedCount())
                Next
                Assert.Equal(0, AIgogo.NOKORI(0).intNum)
            Next
            For Each kind As Char In "TRC"
                Assert.True(Occupancy(kind).Values.All(Function(l) l.Distinct().Count() = l.Count), kind & " twice in a period")
            Next
            f.Close()
            m.Visible = False                                                 ' the other tests start with the main window hidden
        End SyncLock
    End Sub

    ''' <summary>
    ''' 授業のチェック（menuchekSJ, fCheckSJ）：多すぎるクラスや先生はなく、チェックの終わりをログに書く
    ''' </summary>
    <Fact>
    Public Sub LessonCheck_ReportsNoOverloadAndFinishes()
        SyncLock lockObj
            CreateOnce()
            ' The check must run without any dialog and write its results to the log window.
            Dim dlg = AutoCloseDialogs(Sub() AIgogo.fCheckSJ())
            Assert.Equal("", dlg)
            Assert.Contains("多すぎるクラスや先生は見つかりませんでした", fmLOG.Instance.Text1.Text)
            Assert.Contains("授業のチェックを終了しました", fmLOG.Instance.Text1.Text)
        End SyncLock
    End Sub

    ''' <summary>
    ''' 指定作成（menuSHITEI6）：先生・教科・クラス・教室の一覧で選んだ授業だけを入れ、終われば次の作業ができる
    ''' </summary>
    <Fact>
    Public Sub SpecifiedCreation_PlacesOnlyTheChosenLessons()
        SyncLock lockObj
            CreateOnce()
            Dim m = mdi2020.Instance
            ' Piece 2 is taken off lessons 2 and 4, but only L4 is chosen below, so only it may go
            ' back.
            For Each k In {2, 4}   'クラス1の L2 と L4 から1駒ずつはずす
                AIgogo.sJOutTujyo(k, 2, 1, JUGYO(k).intDnum(2), JUGYO(k).intHnum(2))
                JUGYO(k).intDnum(2) = 0 : JUGYO(k).intHnum(2) = 0
            Next
            MainAndSub.sJSSETALL(True)
            m.menuView.Checked = False
            gintSEIGEN = 30 : gintSINTYOK = 0
            ' Starts the job in frmCName. Every other dialog goes to ChooseL4, and any it does not
            ' handle falls through to the defaults.
            Dim onlyL4 As Func(Of Form, Boolean) = Function(f)
                                                       If TypeOf f Is frmCName Then DirectCast(f, frmCName)._Command1_1.PerformClick() : Return True '開始
                                                       Return ChooseL4(f)
                                                   End Function
            ' The dialog titles must start with the four selection lists, in this order.
            Dim dlg = AutoCloseDialogs(Sub() m.menuSHITEI6_Click(Nothing, EventArgs.Empty), onlyL4)
            ' The L4 and L2 checks below show that only the chosen lesson came back.
            Assert.StartsWith("先生選択;教科選択;クラス選択;教室選択;", dlg)
            Assert.True(JUGYO(4).intDnum(2) > 0, "L4 not placed")
            Assert.Equal(0, CInt(JUGYO(2).intDnum(2)))          'L2 was not chosen
            Assert.Equal(0, gintDAME)                             'the next job may start
            Assert.True(m.MainMenu1.Enabled)
            created = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' 指定選択授業の作成（menuSHITEIs6）：選んだ選択授業だけを入れ直す
    ''' </summary>
    <Fact>
    Public Sub SpecifiedElectiveCreation_PlacesTheChosenElectiveOnly()
        SyncLock lockObj
            CreateOnce()
            Dim m = mdi2020.Instance
            ' Removes S1's piece 2 with the elective form of the call (sJOutTujyo2), then a
            ' regular piece of lesson 2, so the test can show regular lessons are left alone.
            AIgogo.sJOutTujyo2(1, 2, 1, Sentaku(1).intDnum(2), Sentaku(1).intHnum(2))
            Sentaku(1).intDnum(2) = 0 : Sentaku(1).intHnum(2) = 0
            AIgogo.sJOutTujyo(2, 2, 1, JUGYO(2).intDnum(2), JUGYO(2).intHnum(2))
            JUGYO(2).intDnum(2) = 0 : JUGYO(2).intHnum(2) = 0
            MainAndSub.sJSSETALL(True)
            m.menuView.Checked = False
            gintSEIGEN = 30 : gintSINTYOK = 0
            ' Starts the job, then picks item 0 (S1) in the elective list.
            Dim pick As Func(Of Form, Boolean) = Function(f)
                                                     If TypeOf f Is frmCName Then DirectCast(f, frmCName)._Command1_1.PerformClick() : Return True '開始
                                                     Dim c = TryCast(f, frmSChoicee)
                                                     If c Is Nothing Then Return False
                                                     c.lstSel.SetItemChecked(0, True)
                                                     c.comNext.PerformClick()
                                                     Return True
                                                 End Function
            ' Set to 5 before the run, so the check afterwards shows the job put it back.
            gintSIKO = 5
            AutoCloseDialogs(Sub() m.menuSHITEIs6_Click(Nothing, EventArgs.Empty), pick)
            Assert.Equal(5, gintSIKO)                           'the search setting is put back
            Assert.True(Sentaku(1).intDnum(2) > 0, "elective not placed")
            Assert.Equal(0, CInt(JUGYO(2).intDnum(2)))          'regular lessons are left alone
            Assert.Equal(0, gintDAME)
            created = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' 学習駒入れ（MenuLearn, Ctrl+G）：frmLearnGo で決めた周回だけ入れ直し、全駒が重ならずに入る
    ''' </summary>
    <Fact>
    Public Sub LearningPlacement_RefillsInRoundsAndEnds()
        SyncLock lockObj
            CreateOnce()
            Dim m = mdi2020.Instance
            ' The list form is only constructed, not shown.
            InstanceBuilt(GetType(frmTenall2))                    '一覧（コンストラクタが mdi2020 を表示する）は作りだけ
            m.MainMenu1.Enabled = True
            gintSEIGEN = 30 : gintLIMIT = 30 : gintSINTYOK = 0 : AI2020.GintLearnedSave = 0
            Dim asked As Boolean
            ' asked records that frmLearnGo appeared at all, so a run that skipped it fails.
            Dim setup As Func(Of Form, Boolean) = Function(f)
                                                      Dim g = TryCast(f, frmLearnGo)
                                                      If g Is Nothing Then Return False
                                                      ' Allows 2 rounds, selects RadioButton1 and turns
                                                      ' saving of learned results off before starting.
                                                      g.NumOptLearns.Value = 2 : g.RadioButton1.Checked = True : g.chkLearnedSave.CheckState = CheckState.Unchecked
                                                      g._Command1_1.PerformClick() '開始（frmCName から）
                                                      asked = True
                                                      Return True
                                                  End Function
            AutoCloseDialogs(Sub() m.MenuLearn.PerformClick(), setup)
            Assert.True(asked)
            ' All 35 end placed after round 1, so the run stops there although 2 rounds were
            ' allowed.
            Assert.Contains("1周で終了しました", fmLOG.Instance.Text1.Text)   '残り駒が 0 になった周で終わる（2周まで許した）
            Assert.Equal(35, PlacedCount())
            Assert.Equal(1, CInt(JUGYO(1).intDnum(1)))            'the fixed piece stays
            For Each kind As Char In "TRC"
                Assert.True(Occupancy(kind).Values.All(Function(l) l.Distinct().Count() = l.Count), kind & " twice in a period")
            Next
            Assert.Equal(0, gintDAME)
            Assert.True(m.MainMenu1.Enabled)
        End SyncLock
    End Sub

    <Fact>
    Public Sub Sorting_ElectiveWithMoreLoadGoesFirst()
        ' A 2-D array sized for elective 1 and three values. Elements (1, 1) and (1, 2) are set
        ' below.
        ReDim AIgogo.setSentaku(1, 3)
        AIgogo.setSentaku(1, 1) = 5 : AIgogo.setSentaku(1, 2) = 9
        ' With 5 and 9 the call returns True.
        Assert.True(AI2020.SentakuHyouka(1))
        ' With both at 5 it returns False.
        AIgogo.setSentaku(1, 2) = 5
        Assert.False(AI2020.SentakuHyouka(1))
    End Sub

    ''' <summary>
    ''' In the shown main window, 作成（最初から） with more pieces of teacher T4 than open periods (T4 kept off
    ''' 火-金) ends by itself at its 5-second limit with the time-up message, T4's extra pieces left off and no clash.
    ''' </summary>
    <Fact>
    Public Sub Creation_EndsAtItsTimeLimitWhenPiecesCannotAllBePlaced()
        SyncLock lockObj
            Dim m = MainShown()
            TestTimetable.Make() : created = False
            ' Teacher 4 is kept off every period of days 2–5, so only day 1 is left for T4's
            ' pieces.
            For d As Integer = 2 To 5 : For h As Integer = 1 To 6 : Teach(4).iOPT.iNM(d, h) = 99 : Next : Next
            ' A 5-second limit. gintGuideMSG is cleared before the run.
            m.menuView.Checked = False : gintSEIGEN = 5 : gintSINTYOK = 0 : gintGuideMSG = 0
            Dim msgs As String = ""
            ' Starts the job, collects every message box's text, and answers Yes to the question
            ' about T4's 9 hours so the run goes on.
            Dim go As Func(Of Form, Boolean) = Function(f)
                                                   If TypeOf f Is frmCName Then DirectCast(f, frmCName)._Command1_1.PerformClick() : Return True '開始
                                                   ' Forms other than message boxes add an empty entry,
                                                   ' which is why the expected end begins with ";".
                                                   Dim t As String = If(IsMessageBox(f), CStr(GetF(f, "msgbox_text")), "")
                                                   msgs &= t & ";"
                                                   If t.Contains("処理を継続しますか？　（T4：9時間）") Then f.DialogResult = DialogResult.Yes : Return True
                                                   Return False
                                               End Function
            Dim sw = Stopwatch.StartNew()
            ' If the run is still going after 20 s, its frmMsg is stopped with 中断. A run that
            ' ignores its limit then fails the timing check instead of hanging.
            Using New FormWatch(1000, Sub(f) If TypeOf f Is frmMsg AndAlso sw.Elapsed.TotalSeconds > 20 Then DirectCast(f, frmMsg).comCHUDAN.PerformClick()) '中断 when it runs on
                AutoCloseDialogs(Sub() m.menuSMake.PerformClick(), go)
            End Using
            ' The run must take at least the 5-second limit and end well before the 20-second
            ' stop.
            Assert.InRange(sw.Elapsed.TotalSeconds, 5, 10)
            Assert.EndsWith(";指定時間になりましたので、時間割作成を終了しました。一覧表示をおこないますか？;", msgs)
            ' T4's pieces may only be on day 1 or unplaced (day 0), checked over pieces 1 to 3 of
            ' each T4 lesson.
            Assert.True(Enumerable.Range(1, gintJyugyo).Where(Function(k) JUGYO(k).CRLT(0).intT = 4).All(Function(k) Enumerable.Range(1, 3).All(Function(j) JUGYO(k).intDnum(j) <= 1)), "T4 on a day kept off")
            ' Some pieces are placed, and T4's pieces that do not fit are left off, so the count
            ' stays below 35.
            Assert.InRange(PlacedCount(), 1, 32)                       ' T4's pieces past 6 are left off
            For Each kind As Char In "TRC"
                Assert.True(Occupancy(kind).Values.All(Function(l) l.Distinct().Count() = l.Count), kind & " twice in a period")
            Next
            Assert.Equal(0, gintDAME)
            m.Visible = False
        End SyncLock
    End Sub
End Class
