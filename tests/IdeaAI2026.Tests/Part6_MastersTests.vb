Option Strict Off
Option Explicit On

Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2

''' <summary>
''' Part 6: the master windows of rooms, subjects and teachers (menuRoom, menuLesson, menuTeach) with
''' their popups and the teachers' bulk option forms, on TestTimetable.Make(), behind the licence check.
''' The list windows are built as their designers build them, without the constructor that shows the
''' main window, put in place as the menu's Instance, and opened through the menu handler.
''' </summary>
<Collection("IdeaAI2026 UI")>
Public Class Part6_MastersTests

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
    Public Sub Part6_RoomPopup_InsertThenCutAndInsertMovesARoomWithItsLessons()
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
    Public Sub Part6_SubjectPopup_DeleteThenCutAndInsertMovesTheLessonsWithTheirSubjects()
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
    Public Sub Part6_TeacherPopup_CutThenInsertMovesATeacherWithItsLessons()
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
    Public Sub Part6_TeacherDetails_OpenWindowsFollowTheirTeachersWhenThePopupChangesTheList()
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
    Private Shared Function BulkTeacherOption(ByVal choose As Action(Of frmTeachOPTSel), ByVal edit As Action(Of frmTeachOPTSet)) As List(Of String)
        AutoReportWithoutMain()
        Dim sel = NewChild(Of frmTeachOPTSel)(instance:=True)               ' its constructor shows the main window
        choose(sel)
        Using a As New Answerer(button:=DialogResult.Yes, own:=Sub(fm)
                                                                   edit(CType(fm, frmTeachOPTSet))
                                                                   CType(fm, frmTeachOPTSet)._comSenPrn1_0.PerformClick()   ' 設定
                                                               End Sub)
            sel._comKekaNokori_0.PerformClick()                            ' ＯＫ
            Return a.seen
        End Using
    End Function

    <Fact>
    Public Sub Part6_TeacherBulkOptions_DailyLimitIsSetForTheCheckedTeachersAndTheFormOpensAgain()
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
        seen = BulkTeacherOption(Sub(s) s._selOpt_1.Checked = True,           ' 連続可, a second time
                                 Sub(o) o.chkSenPrn1(2).CheckState = CheckState.Checked)
        Assert.Contains(seen, Function(s) s.StartsWith("form:") AndAlso s.Contains("連続可"))
        Assert.Equal(1, CInt(Teach(2).optRENZOK))
    End Sub

End Class
