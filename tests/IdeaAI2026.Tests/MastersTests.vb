Option Strict Off
Option Explicit On

Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2

''' <summary>
''' The master windows of rooms, subjects and teachers (menuRoom, menuLesson, menuTeach) with
''' their popups and the teachers' bulk option forms, on TestTimetable.Make(), behind the licence check.
''' The list windows are built as their designers build them, without the constructor that shows the
''' main window, put in place as the menu's Instance, and opened through the menu handler.
''' </summary>
<Collection("IdeaAI2026 UI")>
Public Class MastersTests

    ''' <summary>
    ''' Opens a master list window through its menu handler: the form is put in place as Instance, the
    ''' menu shows it, and its Load and Shown run as the constructor would have joined them.
    ''' </summary>
    Private Shared Function OpenList(Of T As Form)(ByVal menu As Action) As T
        AutoReportWithoutMain()
        Dim f = Bare(Of T)()
        SetInstance(f)
        menu()
        Dim load = GetType(T).GetMethod(GetType(T).Name & "_Load", BF)
        If load IsNot Nothing Then load.Invoke(f, {f, EventArgs.Empty})
        Invoke(f, GetType(T).Name & "_Shown", f, EventArgs.Empty)
        Return f
    End Function

    ''' <summary>A right click on a tile, as the user does to open the popup (the popup is then closed again).</summary>
    Private Shared Sub RightClickTile(ByVal f As Form, ByVal index As Integer, ByVal popup As ContextMenuStrip)
        Dim pics = CType(GetF(f, "Picture1"), PictureBox())
        Invoke(f, "Picture1_MouseUp", pics(index), New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        popup.Close()
    End Sub

    <Fact>
    Public Sub RoomPopup_InsertThenCutAndInsertMovesARoomWithItsLessons()
        TestTimetable.Make()
        Dim m = mdi2020.Instance
        Dim f = OpenList(Of frmRoomA)(Sub() m.menuRoom_Click(Nothing, EventArgs.Empty))
        gintRNO = 4
        Dim r4 = Details(Of frmRoomS)()                                    ' R4's details window
        RightClickTile(f, 2, m.PopupRoom)                                  ' R2
        Assert.Equal(2, popupDEF1.popRINDEX)
        m.popRINS.PerformClick()                                           ' 新規挿入 before R2
        Assert.Equal(5, gintRoom)
        Assert.Equal("新規", Trim(Room(2).strName)) : Assert.Equal("R2", Trim(Room(3).strName))
        Assert.Equal(3, JUGYO(6).CRLT(0).intR)                             ' C2's lessons in R2 follow it
        RightClickTile(f, 3, m.PopupRoom)
        m.popRCUT.PerformClick()                                           ' 切り取り R2
        Assert.Equal(4, gintRoom) : Assert.Equal("R3", Trim(Room(3).strName))
        Assert.True(r4.IsDisposed)                                         ' its window (now number 5) is past the end: closed
        RightClickTile(f, 1, m.PopupRoom)
        m.popRINS.PerformClick()                                           ' 挿入 before R1
        Assert.Equal(5, gintRoom) : Assert.Equal("R2", Trim(Room(1).strName))
        Assert.Equal(1, JUGYO(6).CRLT(0).intR) : Assert.Equal(2, JUGYO(1).CRLT(0).intR)
        RightClickTile(f, 3, m.PopupRoom)
        m.popRDEL.PerformClick()                                           ' 削除 新規
        Assert.Equal(4, gintRoom) : Assert.Equal("R3", Trim(Room(3).strName))
        f.Hide()
    End Sub

    <Fact>
    Public Sub SubjectPopup_DeleteThenCutAndInsertMovesTheLessonsWithTheirSubjects()
        TestTimetable.Make()
        Dim m = mdi2020.Instance
        Dim f = OpenList(Of frmLessonA)(Sub() m.menuLesson_Click(Nothing, EventArgs.Empty))
        gintLNO = 4
        Dim l4 = Details(Of frmLessonS)()                                  ' L4's details window
        RightClickTile(f, 1, m.PopupLesson)
        Assert.Equal(1, popupDEF1.popLINDEX)
        m.popLDEL.PerformClick()                                           ' 削除 L1
        Assert.Equal(3, gintLesson) : Assert.Equal("L2", Trim(Lesson(1).strName))
        Assert.Equal(1, JUGYO(2).CRLT(0).intL)                             ' L2's lessons follow it to 1
        Assert.Equal("3", l4.lblLesson.Text)
        RightClickTile(f, 3, m.PopupLesson)
        m.popLCUT.PerformClick()                                           ' 切り取り L4: its window closes
        Assert.Equal(2, gintLesson) : Assert.True(l4.IsDisposed)
        RightClickTile(f, 1, m.PopupLesson)
        m.popLINS.PerformClick()                                           ' 挿入 before L2
        Assert.Equal(3, gintLesson) : Assert.Equal("L4", Trim(Lesson(1).strName))
        Assert.Equal(1, JUGYO(4).CRLT(0).intL) : Assert.Equal(2, JUGYO(2).CRLT(0).intL)
        f.Hide()
    End Sub

    <Fact>
    Public Sub TeacherPopup_CutThenInsertMovesATeacherWithItsLessons()
        TestTimetable.Make()
        Dim m = mdi2020.Instance
        Dim f = OpenList(Of frmTeachA)(Sub() m.menuTeach_Click(Nothing, EventArgs.Empty))
        RightClickTile(f, 1, m.PopupTeach)
        Assert.Equal(1, popupDEF1.popTINDEX)
        m.popTCUT.PerformClick()                                           ' 切り取り T1
        Assert.Equal(3, gintTeach) : Assert.Equal("T2", Trim(Teach(1).strName))
        RightClickTile(f, 3, m.PopupTeach)
        m.popTINS.PerformClick()                                           ' 挿入 before T4
        Assert.Equal(4, gintTeach) : Assert.Equal("T1", Trim(Teach(3).strName))
        Assert.Equal(99, Teach(3).iOPT.iNM(2, 3))                          ' with its own settings
        Assert.Equal(3, JUGYO(1).CRLT(0).intT) : Assert.Equal(1, JUGYO(2).CRLT(0).intT)
        Assert.Equal(3, Sentaku(1).CRLT(1).intT)
        f.Hide()
    End Sub

    ''' <summary>A details window as 詳細 opens it after setting gintRNO/gintLNO/gintTNO (its constructor shows the main window).</summary>
    Private Shared Function Details(Of T As Form)(Optional fix As Action(Of T) = Nothing) As T
        MESfrmRoomS = 1 : MESfrmLessonS = 1 : MESfrmTeachS = 1              ' the guide was shown already
        LoadMarks()
        Return NewChild(Of T)(Sub(f)
                                  fix?.Invoke(f)
                                  f.MdiParent = mdi2020.Instance
                              End Sub)
    End Function

    Private Shared Function TeacherDetails(ByVal n As Integer) As frmTeachS
        gintTNO = n
        Return Details(Of frmTeachS)(Sub(f) SetF(f, "tNOKORI", New AIgogo.tblNOKORI(32) {}))
    End Function

    <Fact>
    Public Sub TeacherDetails_OpenWindowsFollowTheirTeachersWhenThePopupChangesTheList()
        TestTimetable.Make()
        Dim m = mdi2020.Instance
        Dim f = OpenList(Of frmTeachA)(Sub() m.menuTeach_Click(Nothing, EventArgs.Empty))
        Dim t2 = TeacherDetails(2), t4 = TeacherDetails(4)
        RightClickTile(f, 1, m.PopupTeach)
        m.popTDEL.PerformClick()                                           ' 削除 T1
        Assert.Equal("1", t2.LblTeach.Text) : Assert.Equal("3", t4.LblTeach.Text)
        Assert.Equal(0, gintDAME)                                          ' the renumbering finished: saving is not blocked
        RightClickTile(f, 3, m.PopupTeach)
        m.popTCUT.PerformClick()                                           ' 切り取り T4: its window closes
        Assert.True(t4.IsDisposed)
        Assert.False(t2.IsDisposed)
        t2.Close() : f.Hide()
    End Sub

    ''' <summary>
    ''' The teachers' bulk options: frmTeachA's button opens frmTeachOPTSel; its OK opens frmTeachOPTSet
    ''' as a dialog for the chosen option, where the checked teachers get the number typed beside them.
    ''' </summary>
    Private Shared Function BulkTeacherOption(ByVal choose As Action(Of frmTeachOPTSel), ByVal edit As Action(Of frmTeachOPTSet), Optional ByVal answer As DialogResult = DialogResult.Yes) As List(Of String)
        AutoReportWithoutMain()
        Dim sel = NewChild(Of frmTeachOPTSel)(instance:=True)               ' its constructor shows the main window
        choose(sel)
        Using a As New Answerer(button:=answer, own:=Sub(fm) fm.BeginInvoke(Sub()       ' from the dialog's loop: the watch answers the boxes the edit opens
                                                                                  edit(CType(fm, frmTeachOPTSet))
                                                                                  CType(fm, frmTeachOPTSet)._comSenPrn1_0.PerformClick()   ' 設定
                                                                              End Sub))
            sel._comKekaNokori_0.PerformClick()                            ' ＯＫ
            Return a.seen
        End Using
    End Function

    <Fact>
    Public Sub TeacherBulkOptions_DailyLimitIsSetForTheCheckedTeachersAndTheFormOpensAgain()
        TestTimetable.Make()
        Teach(2).optMAX = -5
        Dim seen = BulkTeacherOption(Sub(s) s._selOpt_3.Checked = True,       ' 一日の授業時間制限
                                     Sub(o)
                                         o.chkSenPrn1(1).CheckState = CheckState.Checked
                                         o.txtSenPrin(1).Text = "4"
                                     End Sub)
        Assert.Contains(seen, Function(s) s.StartsWith("form:") AndAlso s.Contains("一日の授業時間"))
        Assert.Equal(4, Teach(1).optMAX)
        Assert.Equal(-5, Teach(2).optMAX)                                  ' unchecked: kept switched off
        Teach(3).optMAX = 5
        BulkTeacherOption(Sub(s) s._selOpt_3.Checked = True,                ' only the number of a teacher already checked
                          Sub(o) o.txtSenPrin(3).Text = "2")
        Assert.Equal(2, Teach(3).optMAX)
        seen = BulkTeacherOption(Sub(s) s._selOpt_1.Checked = True,           ' 連続可, a second time
                                 Sub(o) o.chkSenPrn1(2).CheckState = CheckState.Checked)
        Assert.Contains(seen, Function(s) s.StartsWith("form:") AndAlso s.Contains("連続可"))
        Assert.Equal(1, CInt(Teach(2).optRENZOK))
        Dim stayed As Boolean
        seen = BulkTeacherOption(Sub(s) s._selOpt_1.Checked = True,
                                 Sub(o)
                                     o.chkSenPrn1(4).CheckState = CheckState.Checked
                                     o._comSenPrn1_1.PerformClick()                 ' キャンセル, answered No: editing goes on
                                     o.Close() : o.Close()                          ' the title bar's close asks each time, answered No
                                     stayed = o.Visible
                                 End Sub, DialogResult.No)
        Assert.True(stayed)
        Assert.Equal({"設定・変更のキャンセル", "変更のキャンセル", "変更のキャンセル"}, seen.Where(Function(s) Not s.StartsWith("form:")).Select(Function(s) s.Substring(s.LastIndexOf("|"c) + 1)))
        Assert.Equal(1, CInt(Teach(4).optRENZOK))                           ' then 設定
    End Sub

    ''' <summary>The subjects' bulk options window (frmLessonOPTSet, option 0): a tick made before a font size change is set too.</summary>
    <Fact>
    Public Sub LessonBulkOptions_ATickMadeBeforeAFontChangeIsSet()
        TestTimetable.Make()
        Lesson(1).intNOCount = 0
        gintLesOptsel = 0 : MESfrmLessonOPTSet = 1                          ' the guide was shown already
        Dim ratio As String = GetSetting("ideaAI2026T", "SIZE", "FontRatioL", "10")
        Try
            Dim o = NewChild(Of frmLessonOPTSet)(instance:=True)
            o.chkSenPrn1(1).CheckState = CheckState.Checked
            If o._Option4_13.Checked Then o._Option4_7.Checked = True Else o._Option4_13.Checked = True
            o._comSenPrn1_0.PerformClick()                                 ' 設定
            Assert.Equal(1, Lesson(1).intNOCount)
        Finally
            SaveSetting("ideaAI2026T", "SIZE", "FontRatioL", ratio)
        End Try
    End Sub

    ''' <summary>
    ''' The list window as its menu opens it in the shown main window on a timetable just made (a window of
    ''' the type left by an earlier test goes first, as the windows of the last timetable do); the class
    ''' list's colour question is answered No.
    ''' </summary>
    Private Shared Function ShownList(Of T As Form)(ByVal menu As ToolStripItem) As T
        CType(GetType(T).GetField("_instance", BF).GetValue(Nothing), Form)?.Dispose()
        Using New Answerer(button:=DialogResult.No)
            menu.PerformClick()
            For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next   ' its Shown lays the tiles out
        End Using
        Return CType(GetType(T).GetProperty("Instance").GetValue(Nothing), T)
    End Function

    ''' <summary>貼り付け with nothing copied (the paste items as the program starts) changes nothing in the four lists; after コピー it pastes a copy.</summary>
    <Fact>
    Public Sub ListPopups_CopyThenPastePastesACopyAndTheLessonsStayWithTheirOwn()
        Dim m = MainShown()
        TestTimetable.Make()
        Using start As New mdi2020()                                       ' earlier tests have copied: back to the start
            For Each p In {(m.popCPASTE, start.popCPASTE), (m.popRPASTE, start.popRPASTE), (m.popLPASTE, start.popLPASTE), (m.popTPASTE, start.popTPASTE)}
                p.Item1.Enabled = p.Item2.Enabled
            Next
        End Using
        Dim lists = {(CType(ShownList(Of frmClassA)(m.menuClass), Form), m.PopupClass, m.popCCOPY, m.popCPASTE),
                     (ShownList(Of frmRoomA)(m.menuRoom), m.PopupRoom, m.popRCOPY, m.popRPASTE),
                     (ShownList(Of frmLessonA)(m.menuLesson), m.PopupLesson, m.popLCOPY, m.popLPASTE),
                     (ShownList(Of frmTeachA)(m.menuTeach), m.PopupTeach, m.popTCOPY, m.popTPASTE)}
        For Each l In lists
            RightClickTile(l.Item1, 2, l.Item2) : l.Item4.PerformClick()     ' 貼り付け onto the second, nothing held
        Next
        Assert.Equal({"C2", "R2", "L2", "T2"}, {Trim(Class_Renamed(2).strName), Trim(Room(2).strName), Trim(Lesson(2).strName), Trim(Teach(2).strName)})
        For Each l In lists
            RightClickTile(l.Item1, 1, l.Item2) : l.Item3.PerformClick()     ' 複写 the first
            RightClickTile(l.Item1, 2, l.Item2) : l.Item4.PerformClick()     ' 貼り付け onto the second
        Next
        Assert.Equal({"C1(複写)", "R1(複写)", "L1(複写)", "T1(複写)"}, {Trim(Class_Renamed(2).strName), Trim(Room(2).strName), Trim(Lesson(2).strName), Trim(Teach(2).strName)})
        Assert.Equal({2, 2, 2, 2}, {Class_Renamed(2).intNum, Room(2).intNum, Lesson(2).intNum, Teach(2).intNum})
        With JUGYO(1).CRLT(0) : Assert.Equal({1, 1, 1, 1}, {.intC, .intR, .intL, .intT}) : End With   ' C1 L1 R1 T1 keeps its lesson
        With JUGYO(6).CRLT(0) : Assert.Equal({2, 2, 2, 2}, {.intC, .intR, .intL, .intT}) : End With   ' C2 L2 R2 T2 keeps its own
        RightClickTile(lists(0).Item1, 3, m.PopupClass) : m.popCCUT.PerformClick()     ' 切り取り C3
        RightClickTile(lists(0).Item1, 1, m.PopupClass) : m.popCPASTE.PerformClick()   ' 貼り付け onto C1: the cut class itself
        Assert.Equal("C3", Trim(Class_Renamed(1).strName))
        For Each l In lists : l.Item1.Close() : Next
        m.Hide()                                                           ' out of sight again for the tests that build windows without it
    End Sub

    <Fact>
    Public Sub ListPopups_CopyThenInsertAfterTheSourceMakesANewItemAndTheLessonsStayWithTheSource()
        Dim m = MainShown()
        TestTimetable.Make()
        Dim lists = {(CType(ShownList(Of frmClassA)(m.menuClass), Form), m.PopupClass, m.popCCOPY, m.popCINS),
                     (ShownList(Of frmRoomA)(m.menuRoom), m.PopupRoom, m.popRCOPY, m.popRINS),
                     (ShownList(Of frmLessonA)(m.menuLesson), m.PopupLesson, m.popLCOPY, m.popLINS),
                     (ShownList(Of frmTeachA)(m.menuTeach), m.PopupTeach, m.popTCOPY, m.popTINS)}
        For Each l In lists
            RightClickTile(l.Item1, 1, l.Item2) : l.Item3.PerformClick()     ' 複写 the first
            RightClickTile(l.Item1, 2, l.Item2) : l.Item4.PerformClick()     ' 挿入 before the second
        Next
        Assert.Equal({"C1(複写)", "R1(複写)", "L1(複写)", "T1(複写)"}, {Trim(Class_Renamed(2).strName), Trim(Room(2).strName), Trim(Lesson(2).strName), Trim(Teach(2).strName)})
        With JUGYO(1).CRLT(0) : Assert.Equal({1, 1, 1, 1}, {.intC, .intR, .intL, .intT}) : End With   ' C1 L1 R1 T1 keeps its lesson
        With JUGYO(6).CRLT(0) : Assert.Equal({3, 3, 3, 3}, {.intC, .intR, .intL, .intT}) : End With   ' C2 L2 R2 T2, now 3rd, keeps its own
        RightClickTile(lists(0).Item1, 4, m.PopupClass) : m.popCCUT.PerformClick()     ' 切り取り C3
        RightClickTile(lists(0).Item1, 1, m.PopupClass) : m.popCINS.PerformClick()     ' 挿入 before C1: C3 moves with its lessons
        Assert.Equal("C3", Trim(Class_Renamed(1).strName)) : Assert.Equal(1, JUGYO(9).CRLT(0).intC)
        For Each l In lists : l.Item1.Close() : Next
        m.Hide()
    End Sub

    ''' <summary>A cut of the last item that コピー or 削除 lets go ends as a delete: its lessons go to 0, none to another item.</summary>
    <Fact>
    Public Sub ListPopups_CopyOrDeleteWhileTheLastItemIsCutLetsTheCutGoAndTheLessonsStayWithTheirOwn()
        Dim m = MainShown()
        TestTimetable.Make()
        Dim lists = {(CType(ShownList(Of frmClassA)(m.menuClass), Form), m.PopupClass, m.popCCUT, m.popCCOPY, m.popCINS, m.popCDEL, 3),
                     (ShownList(Of frmRoomA)(m.menuRoom), m.PopupRoom, m.popRCUT, m.popRCOPY, m.popRINS, m.popRDEL, 4),
                     (ShownList(Of frmLessonA)(m.menuLesson), m.PopupLesson, m.popLCUT, m.popLCOPY, m.popLINS, m.popLDEL, 4),
                     (ShownList(Of frmTeachA)(m.menuTeach), m.PopupTeach, m.popTCUT, m.popTCOPY, m.popTINS, m.popTDEL, 4)}
        For Each l In lists
            RightClickTile(l.Item1, l.Item7, l.Item2) : l.Item3.PerformClick()   ' 切り取り the last (C3 R4 L4 T4)
            RightClickTile(l.Item1, 1, l.Item2) : l.Item4.PerformClick()         ' 複写 the first
            RightClickTile(l.Item1, 1, l.Item2) : l.Item5.PerformClick()         ' 挿入 before it
        Next
        Assert.Equal({"C1(複写)", "R1(複写)", "L1(複写)", "T1(複写)"}, {Trim(Class_Renamed(1).strName), Trim(Room(1).strName), Trim(Lesson(1).strName), Trim(Teach(1).strName)})
        Assert.DoesNotContain(1, JUGYO.Skip(1).Take(gintJyugyo).Select(Function(j) j.CRLT(0)).Concat(Sentaku(1).CRLT.Skip(1).Take(2)).SelectMany(Function(c) {c.intC, c.intR, c.intL, c.intT}))   ' the copies have no lessons
        For Each l In lists
            RightClickTile(l.Item1, l.Item7, l.Item2) : l.Item3.PerformClick()   ' 切り取り the last (C2 R3 L3 T3)
            RightClickTile(l.Item1, 1, l.Item2) : l.Item6.PerformClick()         ' 削除 the copy
        Next
        Assert.Equal(0, gintDAME)
        With JUGYO(1).CRLT(0) : Assert.Equal({1, 1, 1, 1}, {.intC, .intR, .intL, .intT}) : End With   ' C1 L1 R1 T1 keeps its lesson
        With JUGYO(6).CRLT(0) : Assert.Equal({0, 2, 2, 2}, {.intC, .intR, .intL, .intT}) : End With   ' C2 (cut, let go) L2 R2 T2
        For Each l In lists : l.Item1.Close() : Next
        m.Hide()
    End Sub

    ''' <summary>削除 of tile 1, or 切り取り of tile 2 + 貼り付け on tile 1, in the class and room lists: the links to the last class and room stay, those to the removed item go to 0.</summary>
    <Fact>
    Public Sub ListPopups_DeleteOrPasteOnTheFirstKeepsTheLinksToTheLastClassAndRoom()
        Dim m = MainShown()
        For Each cut In {False, True}
            TestTimetable.Make()
            Teach(1).intRoom = 1 : Teach(2).intRoom = 3                        ' 担任 C1, C3 (the last)
            Class_Renamed(2).intRoom = 4 : Class_Renamed(3).intRoom = 1 : Lesson(1).intRoom = 4 : Lesson(2).intRoom = 1   ' R4 (the last), R1
            Dim lists = {(CType(ShownList(Of frmClassA)(m.menuClass), Form), m.PopupClass, m.popCCUT, m.popCPASTE, m.popCDEL),
                         (ShownList(Of frmRoomA)(m.menuRoom), m.PopupRoom, m.popRCUT, m.popRPASTE, m.popRDEL)}
            For Each l In lists
                If cut Then RightClickTile(l.Item1, 2, l.Item2) : l.Item3.PerformClick()   ' 切り取り C2 / R2
                RightClickTile(l.Item1, 1, l.Item2)
                Call If(cut, l.Item4, l.Item5).PerformClick()                  ' 貼り付け onto / 削除 C1 / R1
            Next
            Assert.Equal({"C2", "C3", "R2", "R3", "R4"}, {Class_Renamed(1).strName, Class_Renamed(2).strName, Room(1).strName, Room(2).strName, Room(3).strName}.Select(AddressOf Trim))
            Assert.Equal({0, 2}, {Teach(1).intRoom, Teach(2).intRoom})
            Assert.Equal({3, 0, 3, 0}, {Class_Renamed(1).intRoom, Class_Renamed(2).intRoom, Lesson(1).intRoom, Lesson(2).intRoom})
            For Each l In lists : l.Item1.Close() : Next
        Next
        m.Hide()
    End Sub

    <Fact>
    Public Sub ClassDetails_ASecondWindowAndPopupEditsWorkWhileAClassWindowIsOpen()
        Dim m = MainShown()
        TestTimetable.Make()
        Dim f = ShownList(Of frmClassA)(m.menuClass)
        Dim pics = CType(GetF(f, "Picture1"), PictureBox())
        f.Picture1_DoubleClick(pics(2), EventArgs.Empty)                   ' C2's details
        f.Picture1_DoubleClick(pics(3), EventArgs.Empty)                   ' C3's details, a second window
        Dim details = m.MdiChildren.OfType(Of frmClassS)().ToArray()
        Assert.Equal({"2", "3"}, details.Select(Function(d) d.lblClass.Text).OrderBy(Function(t) t))
        RightClickTile(f, 1, m.PopupClass) : m.popCDEL.PerformClick()      ' 削除 C1: the windows follow their classes
        Assert.Equal({"1", "2"}, details.Select(Function(d) d.lblClass.Text).OrderBy(Function(t) t))
        Assert.Equal(0, gintDAME)                                          ' saving and undo are not blocked
        Assert.Equal(2, gintClass) : Assert.Equal("C2", Trim(Class_Renamed(1).strName))
        For Each d In details : d.Close() : Next
        f.Close() : m.Hide()
    End Sub

    ''' <summary>検索 in the teacher and subject lists opens a details window for each teacher or subject whose name holds the text.</summary>
    <Fact>
    Public Sub NameSearch_OpensADetailsWindowForEachMatch()
        Dim m = MainShown()
        TestTimetable.Make()
        MESfrmTeachS = 1 : MESfrmLessonS = 1                               ' the guides were shown already
        Dim t = ShownList(Of frmTeachA)(m.menuTeach), l = ShownList(Of frmLessonA)(m.menuLesson)
        Using New Answerer(answer:="T")
            t.Command6.PerformClick()                                      ' 検索 "T": T1 to T4
        End Using
        Using New Answerer(answer:="L")
            l.Command6.PerformClick()                                      ' 検索 "L": L1 to L4
        End Using
        Dim teachers = m.MdiChildren.OfType(Of frmTeachS)().ToArray(), subjects = m.MdiChildren.OfType(Of frmLessonS)().ToArray()
        Assert.Equal({"1", "2", "3", "4"}, teachers.Select(Function(d) d.LblTeach.Text).OrderBy(Function(x) x))
        Assert.Equal({"1", "2", "3", "4"}, subjects.Select(Function(d) d.lblLesson.Text).OrderBy(Function(x) x))
        For Each d As Form In teachers.Cast(Of Form).Concat(subjects) : d.Close() : Next
        t.Close() : l.Close() : m.Hide()
    End Sub

    <Fact>
    Public Sub InfoView_TheMenuClosesAndOpensTheOneInformationWindow()
        Dim m = MainShown()
        TestTimetable.Make()
        Dim shown = Function() Application.OpenForms.OfType(Of frmAutoReport)().Where(Function(x) x.Visible).ToArray()
        If Not m.menuView.Checked Then m.menuView.PerformClick()
        Assert.Equal({frmAutoReport.Instance}, shown())
        m.menuView.PerformClick()                                          ' 情報表示 off
        Assert.False(m.menuView.Checked) : Assert.Empty(shown())
        m.menuView.PerformClick()                                          ' 情報表示 on
        Assert.True(m.menuView.Checked) : Assert.Equal({frmAutoReport.Instance}, shown())
        m.Hide()
    End Sub

End Class
