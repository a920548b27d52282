Option Strict Off
Option Explicit On

''' <summary>
''' Setting forms (details of lessons/teachers, new timetable, sort, quick lesson setup,
''' elective choice, lessons grid). Behind the licence check: each test builds a timetable in
''' memory and drives the forms as mdi2020's menus open them.
''' </summary>
<Collection("IdeaAI2026 UI")>
Public Class SettingFormsTests

    ''' <summary>5 days x 6 periods, 2 classes (grade 1), rooms, lessons, teachers; lesson 1 placed on day 1 period 2.</summary>
    Private Shared Sub MakeTimetable(Optional hopt As Integer = 10)
        ' Gets the shared main window before the global tables are reset, so the child forms
        ' opened later have it as their parent.
        Dim f = mdi2020.Instance
        subInitTBL()
        gintDAME = 0 : gintItteFLG = 0 : GSngSysFntHRatio = 1
        LoadMarks()
        gintDay = 5 : gintHour = 6
        ' Days and periods are numbered from 1, so slot 0 of gstrDay and gstrHour stays unused;
        ' day i takes the i-th character of the five-character string.
        For i = 1 To 5 : gstrDay(i) = "月火水木金".Substring(i - 1, 1) : Next
        For i = 1 To 6 : gstrHour(i) = CStr(i) : Next
        gintKihon = New tbl1416(True)
        ' Every cell of the base grid starts at 1, and each class, room, lesson and teacher below
        ' copies this grid, so a later comparison against gintKihon.iNM means "back to the
        ' default".
        For d = 1 To 5 : For h = 1 To 6 : gintKihon.iNM(d, h) = 1 : Next : Next
        gstrNEN(1) = "１年"
        gintClass = 2 : gintRoom = 2 : gintLesson = 2 : gintTeach = 2
        ' The arrays are sized 3 but only entries 1 and 2 are filled with data; the loop below
        ' still creates all four objects so no slot is Nothing when a form walks the arrays.
        ReDim Class_Renamed(3) : ReDim Room(3) : ReDim Lesson(3) : ReDim Teach(3)
        For i = 0 To 3
            Class_Renamed(i) = New tblClass(True) : Room(i) = New tblClass(True)
            Lesson(i) = New tblLesson(True) : Teach(i) = New tblTeach(True)
        Next
        For i = 1 To 2
            Class_Renamed(i).intNum = i : Class_Renamed(i).strName = i & "A" : Class_Renamed(i).strZoku1 = "１年"
            Room(i).intNum = i : Room(i).strName = i & "A"
            Lesson(i).intNum = i : Lesson(i).strName = If(i = 1, "国語", "数学")
            Teach(i).intNum = i : Teach(i).strName = "先生" & i
            ' Clone gives each table its own grid; without it, forbidding periods for Lesson(1)
            ' would also change gintKihon and the other tables, and the clear check in the first
            ' test would compare a grid with itself.
            Class_Renamed(i).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
            Room(i).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
            Lesson(i).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
            Teach(i).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
        Next
        gintJyugyo = 1 : ReDim JUGYO(2)
        For i = 0 To 2 : JUGYO(i) = New TblAllJYUGYO(True) : Next
        With JUGYO(1)
            .intNum = 1 : .strName = "1A国語" : .iOPT = CType(gintKihon.iNM.Clone, Integer(,))
            ' The one lesson joins class 1, room 1 and subject 1 with teacher 2, so the paste test
            ' can see the teacher change to 1.
            .CRLT(0).intC = 1 : .CRLT(0).intR = 1 : .CRLT(0).intL = 1 : .CRLT(0).intT = 2
            .numMAX = 3
            ' Three pieces numbered 1 to 3 all carry the same hopt; each one also gets a ○ at its
            ' own position in jFlg.
            For j = 1 To 3
                .intNKJH(j).intJnum = j : .intNKJH(j).intKnum = j : .intNKJH(j).intHOPT = hopt
                Mid(.CRLT(0).jFlg, j, 1) = "○"
            Next
            ' Only piece 1 is placed, on day 1 period 2; that is the cell the all-forbid tests
            ' inspect, and it is the single placed piece counted at the end of the last test.
            .intDnum(1) = 1 : .intHnum(1) = 2
        End With
        ' No electives exist yet, but slots 0 and 1 are created so forms that read Sentaku find
        ' objects.
        gintSJyugyo = 0 : ReDim Sentaku(1)
        For i = 0 To 1 : Sentaku(i) = New TblAllJYUGYO(True) : Next
        ' Called last, after every table above is filled.
        sJSSETALL(False)
    End Sub

    <Fact>
    Public Sub LessonDetail_AllForbid_CopyToNextLesson_AndClear()
        MakeTimetable()
        ' Opens the lesson form on lesson 1; after 次へ its label must read 2.
        gintLNO = 1 : MESfrmLessonS = 1
        Dim f As frmLessonS = NewChild(Of frmLessonS)()
        ' All-forbid writes 90 into every cell, including the placed cell (1,2) and the last cell
        ' (5,6).
        Invoke(f, "Command3_Click", f._Command3_2, EventArgs.Empty)      ' 全禁制
        Assert.Equal(90, Lesson(1).iOPT.iNM(1, 2))                       ' placed normal lesson may be forbidden
        Assert.Equal(90, Lesson(1).iOPT.iNM(5, 6))
        ' Copy, move to the next lesson, then paste: lesson 2 gets lesson 1's all-90 grid, checked
        ' at (3,4), and clearing brings that cell back to the base value 1.
        Invoke(f, "Command3_Click", f._Command3_0, EventArgs.Empty)      ' 複写
        f.Command4.PerformClick()                                        ' 次へ → lesson 2
        Assert.Equal("2", f.lblLesson.Text)
        Invoke(f, "Command3_Click", f._Command3_1, EventArgs.Empty)      ' 貼付
        Assert.Equal(90, Lesson(2).iOPT.iNM(3, 4))
        Invoke(f, "Command3_Click", f._Command3_3, EventArgs.Empty)      ' 全解除
        Assert.Equal(gintKihon.iNM(3, 4), Lesson(2).iOPT.iNM(3, 4))
        f.Close()
    End Sub

    <Fact>
    Public Sub LessonDetail_AllForbid_LeavesAFixedLessonsPeriodOpen()
        ' With hopt 20 the placed cell (1,2) must not become 90, while the free cell (1,3) on the
        ' same day still does.
        MakeTimetable(20)                                                 ' 20 = confirmed (fixed) piece
        gintLNO = 1 : MESfrmLessonS = 1
        Dim f As frmLessonS = NewChild(Of frmLessonS)()
        Invoke(f, "Command3_Click", f._Command3_2, EventArgs.Empty)
        Assert.NotEqual(90, Lesson(1).iOPT.iNM(1, 2))
        Assert.Equal(90, Lesson(1).iOPT.iNM(1, 3))
        f.Close()
    End Sub

    <Fact>
    Public Sub TeacherDetail_DayLimitBoxStoresTheLimit_AndNextShowsNextTeacher()
        MakeTimetable()
        Teach(1).optMAX = 3
        gintTNO = 1 : MESfrmTeachS = 1
        ' The initializer sets the form's private tNOKORI to a 33-element array (indices 0 to 32)
        ' before the form loads.
        Dim f As frmTeachS = NewChild(Of frmTeachS)(Sub(x) SetF(x, "tNOKORI", New AIgogo.tblNOKORI(32) {}))
        ' A full-width digit is typed; leaving the box must still store it as the number 4 in
        ' optMAX.
        f.TextDAY.Text = "４"
        Invoke(f, "TextDAYs_Leave", f.TextDAY, EventArgs.Empty)
        Assert.Equal(4, Teach(1).optMAX)
        Using w As New Answerer()                                        ' the periods-in-a-row box: typing a new number asks nothing until it is left
            ' Clearing and then retyping acts like a user entering a new value; Answerer collects
            ' any message box, and an empty list means no question was asked before or on leaving.
            f.Text1JKN.Text = ""
            f.Text1JKN.Text = "3"
            Invoke(f, "Text1JKN_Leave", f.Text1JKN, EventArgs.Empty)
            Assert.Empty(w.seen)
        End Using
        Assert.Equal(3, Teach(1).optNJKN)
        f.Command4.PerformClick()
        Assert.Equal("2", f.lblTeach.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub DayOptions_AClearedLimitCellIsLeftAndAcceptStoresTheRest()
        MakeTimetable()
        ' A fresh options object, so the dictionary only holds what this form stores on Accept.
        CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF
        Dim f As New FrmOPTDAYS
        f.Show()
        Dim g = f.DGV_OPTDAYS
        ' Cell (1,1) is emptied through the editing control and the edit is ended, the way a user
        ' leaves the cell; the test checks that this does not stop Accept from storing the 4 typed
        ' in column 2 under key 1.
        g.CurrentCell = g(1, 1)
        g.BeginEdit(True)
        g.EditingControl.Text = ""
        g.EndEdit()                                                       ' the user clears Monday's limit and leaves the cell
        g(2, 1).Value = "4"
        f.ButtonAccept.PerformClick()
        Assert.Equal(4, CLOPT_DAYS_ONOFF.DIC_OPT_OPTREN_ONOFF(1))
        f.Close()
    End Sub

    <Fact>
    Public Sub NewTimetable_DayNamesEditAndBandCheck()
        MakeTimetable()
        ' gintOBIFLG starts at -4; checking the band box must make it 4 and unchecking must return
        ' it to -4.
        sinkiMODE = 0 : gintOBIFLG = -4
        Dim f As frmsinki = NewSinki()
        Assert.Equal("5", f._Text2_0.Text)
        ' Opening the day and period panel, renaming day 1 and closing it, then reopening, checks
        ' that the grid keeps the edit instead of reloading the old names.
        f._Command2_0.PerformClick()                                      ' 曜日と時限の設定変更
        Assert.True(f.Picture3.Visible)
        f.GridYoubi.Item(0, 0).Value = "Mon"
        f._Command2_1.PerformClick()                                      ' 設定終了
        Assert.False(f.Picture3.Visible)
        f._Command2_0.PerformClick()
        Assert.Equal("Mon", CStr(f.GridYoubi.Item(0, 0).Value))           ' the edited name was kept
        f._Command2_2.PerformClick()
        f.CheckObi.CheckState = CheckState.Checked                        ' 帯時間割を設定する
        Assert.Equal(4, gintOBIFLG)
        f.CheckObi.CheckState = CheckState.Unchecked
        Assert.Equal(-4, gintOBIFLG)
    End Sub

    <Fact>
    Public Sub ClassSortByName_ThenRenumberMovesTheLessonsClass()
        MakeTimetable()
        ' The names are reversed against the numbers, so sorting by name must swap the two
        ' classes.
        Class_Renamed(1).strName = "B組" : Class_Renamed(2).strName = "A組"
        Dim f As frmCSort = frmCSort.Instance
        f.Show()
        f.ButtonName.PerformClick()
        f.ButtonOK.PerformClick()
        ' After renumbering, A組 is class 1, and the lesson that used class 1 (B組) must now point
        ' at class 2.
        ReNumClass(False)
        Assert.Equal("A組", Trim(Class_Renamed(1).strName))
        Assert.Equal(2, JUGYO(1).CRLT(0).intC)                            ' lesson stays with class B組
    End Sub

    <Fact>
    Public Sub QuickLessonSetup_MakesLessonsAndAJointLesson()
        MakeTimetable()
        Dim f As frmSetteiWZ2 = frmSetteiWZ2.Instance
        f.Show()
        f.grdjyu.Rows.Clear()
        ' Columns: grade, subject, teacher, count, blank, classes. "1,2" makes one lesson per
        ' class (gintJyugyo goes from 1 to 3, the new third for class 2 with 4 pieces), while
        ' "1-2" makes one elective that joins both classes (two CRLT entries).
        f.grdjyu.Rows.Add("１年", "数学", "先生1", "4", "", "1,2")
        f.grdjyu.Rows.Add("１年", "国語", "先生2", "2", "", "1-2")
        f.ButtonOK.PerformClick()
        Assert.Equal(3, gintJyugyo)
        Assert.Equal(2, JUGYO(3).CRLT(0).intC)
        Assert.Equal(4, JUGYO(3).numMAX)
        Assert.Equal(1, gintSJyugyo)
        Assert.Equal(2, Sentaku(1).intCRLTMAX)
    End Sub

    <Fact>
    Public Sub QuickLessonSetup_RowWithoutTeacher_IsRefused()
        MakeTimetable()
        Dim f As frmSetteiWZ2 = frmSetteiWZ2.Instance
        f.Show()
        f.grdjyu.Rows.Clear()
        ' A row with no teacher is refused: BoxCloser dismisses the message, no lesson is added,
        ' and the form stays open.
        f.grdjyu.Rows.Add("１年", "数学", Nothing, "4", "", "1")
        Using New BoxCloser()
            f.ButtonOK.PerformClick()
        End Using
        Assert.Equal(1, gintJyugyo)
        Assert.True(f.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub ElectiveChoice_DecideMarksTheCheckedElectives()
        MakeTimetable()
        ' Two electives in slots 1 and 2, with spare slots 0 and 3 created so nothing is Nothing.
        gintSJyugyo = 2 : ReDim Sentaku(3)
        For i = 0 To 3 : Sentaku(i) = New TblAllJYUGYO(True) : Next
        Sentaku(1).strName = "選択A" : Sentaku(2).strName = "選択B"
        Dim f As New frmSenCheck
        f.KindofDialog = 1
        f.Show()
        ' Only elective 2 is checked, so after the decide button its print flag is 1 and elective
        ' 1's stays 0.
        f.chkSenPrn3(2).Checked = True
        f._comSenPrn3_0.PerformClick()
        Assert.Equal(0, prin.gintPrnOptSen(1).FLG)
        Assert.Equal(1, prin.gintPrnOptSen(2).FLG)
        Assert.True(f._comSenPrn1_2.Visible)
    End Sub

    <Fact>
    Public Sub LessonsGrid_PastedTeacherNameChangesTheLessonsTeacher()
        MakeTimetable()
        MESfrmJyugyo = 1
        Dim f As frmJyugyo = NewChild(Of frmJyugyo)()
        ' Typing a teacher's name into column 2 of row 1 and running the paste handler must
        ' resolve the name to teacher 1.
        f.grdJyu.Item(2, 1).Value = "先生1"
        f.grdJyu.ClearSelection()
        f.grdJyu.Item(2, 1).Selected = True
        Invoke(f, "grdJyu_Pasted")
        Assert.Equal(1, JUGYO(1).CRLT(0).intT)
        f.Close()
    End Sub
    <Fact>
    Public Sub EventQuickSetup_MakesAnEventElectiveForTheCheckedClasses()
        MakeTimetable()
        ' Teach(1) is given room 2, so the event for class 2 must take teacher 1 as its CRLT(2)
        ' teacher.
        Teach(1).intRoom = 2                                              ' 先生1 is the homeroom teacher of 2A
        Dim f As New frmSetteiWZ3
        f.Show()
        f.TextName.Text = "文化祭"
        f.NumTani.Value = 2
        ' BoxCloser dismisses any message box raised during creation; one elective named 行事 must
        ' result, covering both classes, with a new subject named after the event.
        Using New BoxCloser()
            f.ButtonOK.PerformClick()
        End Using
        Assert.Equal(1, gintSJyugyo)
        Assert.Equal("行事", Sentaku(1).JName(0))
        Assert.Equal(2, Sentaku(1).intCRLTMAX)
        Assert.Equal(1, Sentaku(1).CRLT(2).intT)
        Assert.Equal("文化祭", Trim(Lesson(Sentaku(1).CRLT(1).intL).strName))   ' a subject of that name was made
    End Sub

    <Fact>
    Public Sub ElectiveBulkDelete_PacksTheRestAndKeepsTheirOldNumbers()
        MakeTimetable()
        gintSJyugyo = 3 : ReDim Sentaku(4)
        ' Each elective's intNum equals its slot, so after deleting one, the packed survivor in
        ' slot 2 still shows its old number 3.
        For i = 0 To 4 : Sentaku(i) = New TblAllJYUGYO(True) : Sentaku(i).intNum = i : Sentaku(i).strName = "S" & i : Next
        SelSentaku = 0
        Dim f As New FrmSDelNew
        f.Show()
        f.ListPick.SetItemChecked(1, True)
        f.ButtonOK.PerformClick()
        Assert.Equal(2, gintSJyugyo)
        Assert.Equal("S3", Sentaku(2).strName)
        Assert.Equal(3, Sentaku(2).intNum)                                ' ReNumSJyugyo maps 3 to 2 from this
        ' ReNumSJyugyo(3) then turns that stored 3 into the new slot number 2.
        ReNumSJyugyo(3)
        Assert.Equal(2, Sentaku(2).intNum)
    End Sub
    <Fact>
    Public Sub Options_BackupFolderProbeTestsTheNewlyChosenFolder()
        Dim good As String = IO.Path.Combine(IO.Path.GetTempPath(), "BackupFolderOk")
        IO.Directory.CreateDirectory(good)
        ' The stored backup path points to a writable folder, so a box can only come from probing
        ' the path passed to filechk.
        SaveSetting("ideaAI2026T", "OPTION", "SAVEPATH", IO.Path.Combine(good, "bk.ide"))
        Dim f As frmOption = NewChild(Of frmOption)(show:=False)
        Using b As New BoxCloser()
            ' A folder that does not exist cannot be written, so the probe must show at least one
            ' box.
            f.filechk(IO.Path.Combine(good, "no_such_folder", "bk.ide"))   ' a folder that cannot be written
            Assert.True(b.Count > 0)                                      ' the new folder was probed, not the stored one
        End Using
        Using b As New BoxCloser()
            f.filechk(IO.Path.Combine(good, "bk2.ide"))
            Assert.False(b.Count > 0)
        End Using
        ' The probe in a writable folder must not leave a bk2.ideaaaa file behind.
        Assert.False(IO.File.Exists(IO.Path.Combine(good, "bk2.ideaaaa")))
    End Sub

    ''' <summary>
    ''' In the shown main window, a real click on キャンセル in 作成（最初から）'s settings dialog (frmCName)
    ''' closes it without asking 「時間割作成を実行しますか」 and starts no run.
    ''' </summary>
    <Fact>
    Public Sub CreationSettings_CancelAsksNothingAndStartsNoRun()
        Dim m = MainShown()
        MakeTimetable()
        ' menuView is unchecked and gintSEIGEN and gintSINTYOK are set before the menu is used.
        m.menuView.Checked = False : gintSEIGEN = 30 : gintSINTYOK = 0
        Dim seen As New List(Of String), run As Boolean
        Using New FormWatch(200, Sub(f)
                                     ' A visible frmMsg counts as a started run; every message box
                                     ' is recorded by its text and answered No.
                                     If TypeOf f Is frmMsg AndAlso f.Visible Then run = True
                                     If IsMessageBox(f) Then seen.Add(CStr(GetF(f, "msgbox_text"))) : f.DialogResult = DialogResult.No
                                     ' Only the first visible frmCName is handled: the centre of
                                     ' its Command1_0 is turned into screen coordinates, and
                                     ' xdotool moves the mouse there and clicks after half a
                                     ' second, giving the dialog a genuine mouse click.
                                     If TypeOf f Is frmCName AndAlso f.Visible AndAlso Not seen.Contains("frmCName") Then
                                         seen.Add("frmCName")
                                         Dim b = DirectCast(f, frmCName)._Command1_0, p = b.PointToScreen(New Drawing.Point(b.Width \ 2, b.Height \ 2))
                                         Process.Start(New ProcessStartInfo("xdotool", "sleep 0.5 mousemove " & p.X & " " & p.Y & " mousedown 1 sleep 0.1 mouseup 1") With {.UseShellExecute = False})   ' キャンセル
                                     End If
                                 End Sub)
            m.menuSMake.PerformClick()
        End Using
        Assert.Contains("frmCName", seen)
        Assert.DoesNotContain("時間割作成を実行しますか", seen)
        Assert.False(run)
        ' Still only the one piece placed by MakeTimetable, so cancel placed nothing.
        Assert.Equal(1, PlacedCount())
        m.Visible = False
    End Sub
End Class
