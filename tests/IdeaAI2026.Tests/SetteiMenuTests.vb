Option Strict Off
Option Explicit On

Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2

''' <summary>
''' The 設定と表示 menu (quick setups, basic settings, find and replace, masters, tile layout)
''' on TestTimetable.Make(), behind the licence check. The main window is not shown (except in the
''' InTheShownMainWindow tests): frmAutoReport (whose constructor shows it) is put in place as its
''' designer builds it, without that constructor.
''' </summary>
<Collection("IdeaAI2026 UI")>
Public Class SetteiMenuTests

    ''' <summary>What a right click on the control does to its popup (Mono's Show(control, point) leaves SourceControl unset).</summary>
    Private Shared Sub RightClick(ByVal menu As ContextMenuStrip, ByVal c As Control)
        ' Handlers that read the popup's SourceControl need to see the grid, so the private field
        ' is set directly through reflection. OnOpening is then called with a fresh, uncancelled
        ' CancelEventArgs. This raises the Opening handlers that enable or disable the items, and
        ' nothing is drawn on screen.
        GetType(ContextMenuStrip).GetField("source_control", BF).SetValue(menu, c)
        GetType(ToolStripDropDown).GetMethod("OnOpening", BF).Invoke(menu, {New ComponentModel.CancelEventArgs})
    End Sub

    Private Shared Function TempDir() As String
        ' The "N" format gives 32 hex digits with no hyphens, so each call gets its own folder and
        ' tests never read each other's files. Nothing here deletes the folder afterwards.
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "settei_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(d)
        Return d
    End Function

    Private Shared Function WriteFile(ByVal dir As String, ByVal name As String, ParamArray lines() As String) As String
        Dim p = IO.Path.Combine(dir, name)
        ' The lines are joined with CRLF and one more CRLF is added, so the last line is
        ' terminated too: ("a", "b") is written as "a", CRLF, "b", CRLF. The function returns the
        ' full path so it can be typed into the forms' file boxes.
        IO.File.WriteAllBytes(p, Text.Encoding.Default.GetBytes(String.Join(vbCrLf, lines) & vbCrLf))           ' the ANSI code page FileOpen reads with
        Return p
    End Function

    ' ---------------------------------------------------------------- 基本設定

    <Fact>
    Public Sub YearRollover_MovesClassesRoomsAndTeachersUpAGrade()
        ' Make resets the shared arrays to the small test timetable: three classes, four rooms,
        ' four subjects, four teachers and twelve lessons, as the counts asserted below show.
        TestTimetable.Make()
        ' Classes 1 and 2 start in the first grade and class 3 in the second, so the second grade
        ' is the one that leaves when the year rolls over.
        Class_Renamed(1).strZoku1 = gstrNEN(1) : Class_Renamed(2).strZoku1 = gstrNEN(1) : Class_Renamed(3).strZoku1 = gstrNEN(2)
        Class_Renamed(1).strName = "1-1" : Class_Renamed(2).strName = "1-2" : Class_Renamed(3).strName = "2-1"
        Room(1).strZoku1 = gstrNEN(1) : Room(1).strName = "1-1" : Room(2).strZoku1 = gstrNEN(2) : Room(2).strName = "2-1"
        ' Teacher 1 is tied to class 1-2 through strZoku3, which is checked after the move.
        Teach(1).strZoku1 = gstrNEN(1) : Teach(1).strZoku3 = "1-2"
        Teach(2).strZoku1 = gstrNEN(2)
        Using a As New Answerer("x")                                       ' not a number: nothing changes
            mdi2020.Instance.menuKantanN_Click(Nothing, EventArgs.Empty)
        End Using
        ' One unchanged class name is enough to show that the invalid answer left everything as it
        ' was.
        Assert.Equal("1-1", Trim(Class_Renamed(1).strName))
        Using a As New Answerer("1")
            mdi2020.Instance.menuKantanN_Click(Nothing, EventArgs.Empty)
        End Using
        ' Each class becomes "name/grade", so the Contains checks below pass whatever order the
        ' classes end up in. Only names(0) relies on position.
        Dim names = Enumerable.Range(1, gintClass).Select(Function(i) Trim(Class_Renamed(i).strName) & "/" & Class_Renamed(i).strZoku1).ToList()
        Assert.Contains("2-1/" & gstrNEN(2), names)                       ' 1-1 moved up
        Assert.Contains("2-2/" & gstrNEN(2), names)
        Assert.Equal(3, gintClass)                                         ' old 2-1 gone, one new first-grade class
        ' The digit after the hyphen is the full-width １, unlike the half-width prefix, so the
        ' expected string has to match both widths exactly.
        Assert.Equal("1-１/" & gstrNEN(1), names(0))                        ' the new first-grade class takes the grade's prefix
        Assert.Equal(gstrNEN(2), Teach(1).strZoku1)
        Assert.Equal("2-2", Teach(1).strZoku3)                             ' homeroom follows its class
        Assert.Equal(gstrNEN(1), Teach(2).strZoku1)                        ' teacher of the leaving grade goes to the new first grade
        Dim rooms = Enumerable.Range(1, gintRoom).Select(Function(i) Trim(Room(i).strName)).ToList()
        ' The expected order is the renamed old 1-1 room first, then the untouched 2-1, R3 and R4.
        Assert.Equal({"1-１", "2-1", "R3", "R4"}, rooms)                   ' room 1-1 moved up, 2-1 left, a room for the new class
    End Sub

    <Fact>
    Public Sub RenameTimetable_StoresTheNewName()
        TestTimetable.Make()
        AutoReportWithoutMain()
        gstrJName = "old"
        Dim f As New frmJName                                              ' not shown: its MDI parent is the main window
        ' The form is never shown, so its Load handler is called by hand. Load copies gstrJName
        ' into TextName, which the next assertion checks.
        Invoke(f, "frmJName_Load", f, EventArgs.Empty)
        Assert.Equal("old", f.TextName.Text)
        f.TextName.Text = "新しい時間割"
        Invoke(f, "ButtonOK_Click", f.ButtonOK, EventArgs.Empty)
        Assert.Equal("新しい時間割", gstrJName)
        ' The new name is also saved under USER/JNAME in the application's settings, and the empty
        ' default would make this check fail.
        Assert.Equal("新しい時間割", GetSetting("ideaAI2026T", "USER", "JNAME", ""))
        f.Dispose()
    End Sub


    ' ---------------------------------------------------------------- 簡単設定

    <Fact>
    Public Sub QuickNames_FromTextFiles_ReplacesClassesRoomsSubjectsAndTeachers()
        TestTimetable.Make()
        AutoReportWithoutMain()
        Dim d = TempDir()
        ' In the class file each row's grade comes before its name. In the teacher file the last
        ' field links a teacher to a class, so 山田 becomes tied to 1-2 and 佐藤 has no class.
        Dim cf = WriteFile(d, "class.csv", "1年,1-1,1-1,11,1", "1年,1-2,1-2,12,1", "2年,2-1,2-1,21,2")
        Dim lf = WriteFile(d, "lesson.csv", "国語", "数学")
        Dim tf = WriteFile(d, "teach.csv", "山田,山田,山,,1,1-2", "佐藤,佐藤,佐,,2,")
        Dim f As frmSetteiWZ
        ' Every question is answered No. The three expected boxes are recorded in a.seen and
        ' counted at the end.
        Using a As New Answerer(button:=DialogResult.No)
            f = New frmSetteiWZ : f.Show()                                 ' warns: lessons already exist
            ' Index 2 of each option group picks the text-file source. Rooms are not ticked, yet
            ' three rooms named after the classes are expected afterwards.
            f.OptClass(2).Checked = True : f.Checkroom.CheckState = CheckState.Unchecked
            f.TextCSVFile(0).Text = cf
            ' ComTUGI_Click serves all the buttons of a control array, so the sender passed in
            ' decides which page is finished.
            Invoke(f, "ComTUGI_Click", f._ComTUGI_0, EventArgs.Empty)
            f.OptLesson(2).Checked = True : f.TextCSVFile(1).Text = lf
            Invoke(f, "ComTUGI_Click", f._ComTUGI_1, EventArgs.Empty)
            f.OptTeach(2).Checked = True : f.TextCSVFile(2).Text = tf
            Invoke(f, "ComTUGI_Click", f._ComTUGI_2, EventArgs.Empty)    ' finish: applies, then asks (No, No)
            Assert.Equal(3, a.seen.Count)                                   ' warning, 問い合わせ, 確認
        End Using
        ' The third class's grade attribute is stored as the full-width ２.
        Assert.Equal(3, gintClass) : Assert.Equal("2-1", Trim(Class_Renamed(3).strName)) : Assert.Equal("２", Class_Renamed(3).strZoku1)
        Assert.Equal(3, gintRoom) : Assert.Equal("1-2", Trim(Room(2).strName))
        Assert.Equal(2, gintLesson) : Assert.Equal("数学", Trim(Lesson(2).strName))
        ' Room 2 is the one named 1-2, so intRoom points the teacher at the home room of the class
        ' named in the file.
        Assert.Equal(2, gintTeach) : Assert.Equal(2, Teach(1).intRoom)  ' 山田 is the homeroom teacher of 1-2
        Assert.Equal("山田", Class_Renamed(2).strZoku3)
    End Sub

    <Fact>
    Public Sub QuickNames_MissingTextFile_GetsTheFileMessage()
        TestTimetable.Make()
        Dim before = gintTeach
        Using a As New Answerer()
            ' The file reader is called directly, without the wizard, and the path names a file
            ' that does not exist.
            fileinout.subTeachGet(IO.Path.Combine(TempDir(), "none.csv"))
            Assert.Contains(a.seen, Function(s) s.EndsWith("ファイルオープンエラー"))
        End Using
        ' A failed open must leave the teacher count as it was.
        Assert.Equal(before, gintTeach)
    End Sub

    <Fact>
    Public Sub QuickNames_MissingClassFile_StaysOnTheClassPage()
        TestTimetable.Make()
        AutoReportWithoutMain()
        Dim f As frmSetteiWZ
        Using a As New Answerer()
            f = New frmSetteiWZ : f.Show()
            f.OptClass(2).Checked = True
            f.TextCSVFile(0).Text = IO.Path.Combine(TempDir(), "none.csv")
            ' Setting ActiveControl makes the form's focus match what a real click on the button
            ' would leave.
            f.ActiveControl = f._ComTUGI_0                                 ' the button being clicked
            Invoke(f, "ComTUGI_Click", f._ComTUGI_0, EventArgs.Empty)
            Assert.Contains(a.seen, Function(s) s.EndsWith("ファイルのエラー"))
        End Using
        ' Neither the lesson page nor the teacher page may appear, and the three classes from Make
        ' stay in place.
        Assert.False(f.FLesson.Visible OrElse f.FTeach.Visible)
        Assert.Equal(3, gintClass)
        f.Hide() : f.Dispose()
    End Sub

    <Fact>
    Public Sub QuickNamesFromExcelExport_ReadsTheCheckedFiles()
        TestTimetable.Make()
        AutoReportWithoutMain()
        Dim d = TempDir()
        Dim cf = WriteFile(d, "class.csv", "1年,1-1,1-1,11,1", "2年,2-1,2-1,21,2")
        Dim rf = WriteFile(d, "room.csv", "特別,理科室", "特別,音楽室", "特別,体育館")
        Dim lf = WriteFile(d, "lesson.csv", "国語", "数学", "英語")
        Dim tf = WriteFile(d, "teach.csv", "山田,山田,山,,1,2-1")
        Using a As New Answerer(button:=DialogResult.No)
            Dim f As New frmSetteiWZ1a
            ' DoEvents lets the Shown event run before the boxes are filled in.
            f.Show() : Application.DoEvents()                               ' Shown
            f.ChkClass.CheckState = CheckState.Checked : f.TextCSVFile(0).Text = cf
            f.ChkRoom.CheckState = CheckState.Checked : f.TextCSVFile(3).Text = rf
            f.ChkLesson.CheckState = CheckState.Checked : f.TextCSVFile(1).Text = lf
            f.ChkTeach.CheckState = CheckState.Checked : f.TextCSVFile(2).Text = tf
            f.ActiveControl = f._ComTUGI_2
            Invoke(f, "ComTUGI_Click", f._ComTUGI_2, EventArgs.Empty)
            ' After the last step the wizard is either disposed or hidden, depending on how it
            ' closes.
            Assert.True(f.IsDisposed OrElse Not f.Visible)
        End Using
        Assert.Equal(2, gintClass) : Assert.Equal("2-1", Trim(Class_Renamed(2).strName))
        ' Worked count: the class file gives two home rooms (1-1 and 2-1), and the room file adds
        ' three more, so there are 5 rooms and the last one is 体育館.
        Assert.Equal(5, gintRoom) : Assert.Equal("体育館", Trim(Room(5).strName))  ' home rooms from the class file, then the room file
        Assert.Equal(3, gintLesson) : Assert.Equal(1, gintTeach)
        ' 2-1 is the second class, so its home room is room 2.
        Assert.Equal(2, Teach(1).intRoom)
    End Sub

    ''' <summary>Runs the quick setup from a timetable file (frmSetteiWZ1b) with classes and teachers checked.</summary>
    Private Shared Function NamesFromTimetable(ByVal file As String) As List(Of String)
        ' The same file path goes into both the class box and the teacher box. The function
        ' returns every message recorded, so callers can look for error titles.
        AutoReportWithoutMain()
        Using a As New Answerer(button:=DialogResult.No)
            Dim f As New frmSetteiWZ1b
            f.Show() : Application.DoEvents()
            f.ChkClass.CheckState = CheckState.Checked : f.TextCSVFile(0).Text = file
            f.ChkTeach.CheckState = CheckState.Checked : f.TextCSVFile(2).Text = file
            f.ActiveControl = f._ComTUGI_2
            Invoke(f, "ComTUGI_Click", f._ComTUGI_2, EventArgs.Empty)
            ' In a single-line If every statement after Then is conditional, so Hide and Dispose
            ' are both skipped once the form has already disposed itself.
            If Not f.IsDisposed Then f.Hide() : f.Dispose()
            ' Returning inside Using still disposes the Answerer, and the list it recorded is
            ' handed back.
            Return a.seen
        End Using
    End Function

    <Fact>
    Public Sub QuickNamesFromTimetable_CancelAtTheCloseQuestionKeepsTheWindowShown()
        TestTimetable.Make()
        AutoReportWithoutMain()
        Dim f As New frmSetteiWZ1b
        Using a As New Answerer(button:=DialogResult.Cancel)
            f.Show() : Application.DoEvents()
            ' The Cancel answer cancels the close, so the form must still be visible.
            f.Close()                                                      ' the title bar's close button, then Cancel to the question
            Assert.True(f.Visible)
        End Using
        ' No Answerer is active here. The cancel-page button must close the form and leave the
        ' main window enabled again.
        f._ComMae_0.PerformClick()                                         ' its cancel button closes it and gives the main window back
        Assert.True(mdi2020.Instance.Enabled)
    End Sub

    <Fact>
    Public Sub QuickNamesFromTimetable_TakesClassesAndTeachersFromTheFile()
        TestTimetable.Make()
        ' The names are changed before writing so that the file holds values Make does not
        ' produce.
        Dim fn = IO.Path.Combine(TempDir(), "src.idex")
        Class_Renamed(2).strName = "2組" : Teach(4).strName = "先生四"
        ' 0 means the write succeeded. The second Make then restores the default names, so the
        ' asserted names can only come from the file.
        Assert.Equal(0, FileInOut2.funPutIdexFile(fn))
        TestTimetable.Make()
        NamesFromTimetable(fn)
        Assert.Equal(3, gintClass) : Assert.Equal("2組", Trim(Class_Renamed(2).strName))
        Assert.Equal(4, gintTeach) : Assert.Equal("先生四", Trim(Teach(4).strName))
        Assert.Equal("L1", Trim(Lesson(1).strName))                        ' subjects not checked: kept
    End Sub

    <Fact>
    Public Sub QuickNamesFromTimetable_NotATimetableFile_GetsTheMessage()
        TestTimetable.Make()
        ' The content is not a timetable, so the import must report an error ending in the |エラー
        ' title.
        Dim fn = WriteFile(TempDir(), "bad.ide", "1,2,3", "abc")
        Dim seen = NamesFromTimetable(fn)
        Assert.Contains(seen, Function(s) s.EndsWith("|エラー"))
        ' A second run with a path that does not exist checks the separate file-error message.
        Dim missing = NamesFromTimetable(IO.Path.Combine(TempDir(), "none.ide"))
        Assert.Contains(missing, Function(s) s.EndsWith("ファイルのエラー"))
    End Sub

    Private Shared Function OpenTsuika() As frmTsuika
        Dim f = NewChild(Of frmTsuika)()                                   ' its constructor shows the main window
        f.frmTsuika_Shown(f, EventArgs.Empty)                              ' answers the guide message
        Return f
    End Function

    <Fact>
    Public Sub DirectInput_GridEditsAndNewRowsAreApplied()
        TestTimetable.Make()
        ' Room 4's settings are given non-default values so the test can show the apply step
        ' leaves them alone.
        Room(4).intNoGakunenRenzoku = 1 : Room(4).intRNoGakunenTime = 2    ' the last room's settings
        Using a As New Answerer()
            Dim f = OpenTsuika()
            f.DGVLesson.Rows(0).Cells(1).Value = "国語"                    ' rename L1
            ' The grid already holds the four teachers in rows 0 to 3, so the added row 4 becomes
            ' a fifth teacher.
            f.DGVteach.Rows.Add()
            f.DGVteach.Rows(4).Cells(0).Value = "T5"                       ' a fifth teacher
            Invoke(f, "BtnReplace_Click", f.BtnReplace, EventArgs.Empty)
            Assert.Contains(a.seen, Function(s) s.EndsWith("完了"))
            f.Close()
        End Using
        Assert.Equal("国語", Trim(Lesson(1).strName)) : Assert.Equal(4, gintLesson)
        Assert.Equal(5, gintTeach) : Assert.Equal("T5", Trim(Teach(5).strName))
        ' Lesson 1 still refers to subject index 1 after the rename, so renaming keeps lesson
        ' links by index.
        Assert.Equal(1, JUGYO(1).CRLT(0).intL)
        Assert.Equal(4, gintRoom)                                          ' the grid's empty entry row leaves the last room as it was
        Assert.Equal(1, Room(4).intNoGakunenRenzoku) : Assert.Equal(2, Room(4).intRNoGakunenTime)
    End Sub

    <Fact>
    Public Sub DirectInput_PopupCopyThenPasteIntoAnotherCell()
        TestTimetable.Make()
        Using a As New Answerer()
            Dim f = OpenTsuika()
            SetInstance(f)
            Dim m = mdi2020.Instance
            ' Tab 2 holds the subject grid. DoEvents lets the tab switch finish before the grid is
            ' used.
            f.setTabs.SelectedIndex = 2 : Application.DoEvents()
            Dim g = f.DGVLesson
            g.ClearSelection() : g.Rows(0).Cells(1).Selected = True
            ' The popup is opened on the grid with only row 0's name cell selected, so its copy
            ' item is enabled.
            RightClick(m.PopDGV, g)
            Assert.True(m.CopyToClipB.Enabled)
            Invoke(m, "CopyToClipB_Click", m.CopyToClipB, EventArgs.Empty)
            ' Paste uses the current cell as well as the selection, so both are moved to row 2.
            g.ClearSelection() : g.CurrentCell = g.Rows(2).Cells(1) : g.Rows(2).Cells(1).Selected = True
            RightClick(m.PopDGV, g)
            Invoke(m, "PasteFromClipB_Click", m.PasteFromClipB, EventArgs.Empty)
            ' Row 0 held L1, so the pasted value shows the copy reached the other cell.
            Assert.Equal("L1", CStr(g.Rows(2).Cells(1).Value))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DirectInput_RoomsCopiedWholeKeepTheirCheckBoxesInPlace()
        TestTimetable.Make()
        Using a As New Answerer()
            Dim f = OpenTsuika()
            SetInstance(f)
            Dim m = mdi2020.Instance
            f.setTabs.SelectedIndex = 1 : Application.DoEvents()
            Dim g = f.DGVroom                                              ' its column 属性2 is hidden
            ' Row 0's last three cells become an unticked box, the text "1" and a ticked box.
            g.Rows(0).Cells(9).Value = False : g.Rows(0).Cells(10).Value = "1" : g.Rows(0).Cells(11).Value = True
            g.SelectAll()
            RightClick(m.PopDGV, g)
            Invoke(m, "CopyToClipB_Click", m.CopyToClipB, EventArgs.Empty)
            ' The first clipboard line is split into its tab-separated fields.
            Dim row0 = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.None)(0).Split(vbTab)
            ' An unticked box copies as an empty field and a ticked box as its column header, so
            ' the fields stay in place and the hidden column adds none.
            Assert.Equal({"", "1", g.Columns(11).HeaderText}, row0.Skip(row0.Length - 3))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DirectInput_TeachersAddedThenReplacedFromAFile()
        TestTimetable.Make()
        Dim tf = WriteFile(TempDir(), "teach.csv", "山田,山田,山", "佐藤,佐藤,佐")
        Using a As New Answerer()
            Dim f = OpenTsuika()
            f._OptTeach_2.Checked = True : f.TextCSVFile(2).Text = tf
            ' One handler serves both buttons, and the sender chooses the mode. With the Add
            ' button the two file teachers join the four from Make, giving 6.
            Invoke(f, "BtnTeachReplace_Click", f.BtnTeachAdd, EventArgs.Empty)
            Assert.Equal(6, gintTeach) : Assert.Equal("佐藤", Trim(Teach(6).strName))
            Assert.Equal("佐藤", CStr(f.DGVteach.Rows(5).Cells(0).Value))  ' the grid is reloaded
            ' With the Replace button the same file replaces the list, leaving 2 teachers.
            Invoke(f, "BtnTeachReplace_Click", f.BtnTeachReplace, EventArgs.Empty)
            Assert.Equal(2, gintTeach) : Assert.Equal("山田", Trim(Teach(1).strName))
            f.TextCSVFile(2).Text = IO.Path.Combine(TempDir(), "none.csv")
            ' Leaving the file box checks the path, so a missing file is reported as soon as the
            ' box loses focus.
            Invoke(f, "TextCSVFile_Leave", f._TextCSVFile_2, EventArgs.Empty)
            Assert.Contains(a.seen, Function(s) s.EndsWith("ファイルのエラー"))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DirectInput_InTheShownMainWindow_CloseClosesItWithoutAnError()
        ' The main window is shown first, so this test runs the menu in the real window rather
        ' than in the hidden setup the other tests use.
        Dim m = MainShown()
        TestTimetable.Make()
        Using a As New Answerer()
            m.menuKantanDE.PerformClick()                                  ' 直接入力して設定
            Dim f = frmTsuika.Instance
            Application.DoEvents()                                         ' its Shown fills the grids
            f.ComClose.PerformClick()                                      ' 閉じる
            Assert.True(f.IsDisposed)
            Assert.Equal({"OK|ガイドメッセージ"}, a.seen)                   ' no error (nor the exit that follows it)
        End Using
        m.Hide()
    End Sub

    ''' <summary>Real keys (xdotool) with args, handled by a message loop like the program's (under Mono, Application.DoEvents raises no PreviewKeyDown).</summary>
    Private Shared Sub RealKeys(ByVal args As String)
        ' xdotool sends the keys to whichever window has focus, so the caller must activate and
        ' focus the target first.
        Dim ctx As New ApplicationContext
        Dim p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
        Dim t As New Timer With {.Interval = 300}
        ' Every 300 ms the WinForms timer checks whether xdotool has finished. In the single-line
        ' If both Stop and ExitThread run only once it has, and ExitThread ends Application.Run
        ' below.
        AddHandler t.Tick, Sub() If p.HasExited Then t.Stop() : ctx.ExitThread()
        t.Start()
        ' The loop handles the key messages the same way the program's own loop does, until the
        ' timer ends it.
        Application.Run(ctx)
        t.Dispose()
    End Sub

    ''' <summary>Real keys on the class grid: arrows and Tab keep the rows' restriction settings; Ctrl+Shift+Backspace drops them from the selected row, as 選択行から禁制設定情報削除 does.</summary>
    <Fact>
    Public Sub DirectInput_InTheShownMainWindow_ArrowKeysKeepTheRowsSettings()
        Dim m = MainShown()
        TestTimetable.Make()
        Using a As New Answerer()
            m.menuKantanDE.PerformClick()                                  ' 直接入力して設定
            Dim f = frmTsuika.Instance
            Application.DoEvents()
            ' full is row 0's background while its settings are present, and later rows are
            ' compared against it.
            Dim g = f.DGVclass, full = g.Rows(0).DefaultCellStyle.BackColor
            m.Activate() : g.Focus() : g.CurrentCell = g(2, 0)                ' C1's 略称1
            ' Worked path: Down moves from (2,0) to (2,1), Tab moves to (3,1) and Up moves to
            ' (3,0). The next assertion expects that point, with X as the column and Y as the row.
            RealKeys("key Down Tab Up")
            Assert.Equal(New Drawing.Point(3, 0), g.CurrentCellAddress)
            Assert.Equal({full, full}, {g.Rows(0).DefaultCellStyle.BackColor, g.Rows(1).DefaultCellStyle.BackColor})
            RealKeys("key ctrl+shift+BackSpace")
            ' Only the selected row 0 loses its settings colour, and row 1 keeps it.
            Assert.NotEqual(full, g.Rows(0).DefaultCellStyle.BackColor) : Assert.Equal(full, g.Rows(1).DefaultCellStyle.BackColor)
            f.ComClose.PerformClick() : Assert.True(f.IsDisposed)              ' 閉じる (its question answered)
        End Using
        m.Hide()
    End Sub

    <Fact>
    Public Sub Meeting_MakesAnElectiveNamedAfterItsNumberAndOpensItsName()
        TestTimetable.Make()
        AutoReportWithoutMain()
        ' The width is saved before the electives window is built, because the window reads it
        ' while the window is being built.
        SaveSetting("ideaAI2026T", "SSIZE", "COLW00", "150")              ' (Mono refuses the default hidden width 0; .NET raises it to the minimum)
        Dim sj = NewChild(Of frmSJyugyo)(instance:=True)                   ' the electives window, built without showing the main window
        ' The callback answers the name dialog by typing the meeting name and pressing OK.
        Using a As New Answerer(own:=Sub(fm)
                                         Dim n = CType(fm, frmSName)
                                         n.txtName(0).Text = "職員会議"
                                         n.ButtonOK.PerformClick()
                                     End Sub)
            ' The menu handler is called with no sender, as a click would run it.
            Invoke(mdi2020.Instance, "menuKantanK_Click", Nothing, EventArgs.Empty)
            Assert.Contains(a.seen, Function(s) s.EndsWith("|確認"))
            Assert.Contains(a.seen, Function(s) s.StartsWith("form:"))
        End Using
        ' Make leaves one elective, so the meeting is added as number 2.
        Assert.Equal(2, gintSJyugyo)
        Assert.Equal("職員会議", Sentaku(2).strName)
        Assert.Equal(1, Sentaku(2).numMAX) : Assert.Equal(30, CInt(Sentaku(2).intNKJH(1).intHOPT))
        ' The electives window switches to the new entry at index 2.
        Assert.Equal(2, sj.ComboS.SelectedIndex)
        sj.Hide()
    End Sub

    <Fact>
    Public Sub Meeting_InTheShownMainWindow_TheHoursAskedForReachTheMeeting()
        LessonsTests.OpenedTimetable()
        Using New Answerer(own:=Sub(fm)
                                    Dim n = CType(fm, frmSName)
                                    ' NumTani's value of 2 becomes the meeting's numMAX, as
                                    ' checked below.
                                    n.txtName(0).Text = "職員会議" : n.NumTani.Value = 2
                                    n.ButtonOK.PerformClick()
                                End Sub)
            mdi2020.Instance.menuKantanK.PerformClick()                    ' 会議の簡単設定
        End Using
        Assert.Equal("職員会議", Sentaku(2).strName)
        Assert.Equal(2, Sentaku(2).numMAX)
        ' The open electives window selects index 2 in ComboN.
        Assert.Equal(2, frmSJyugyo.Instance.ComboN.SelectedIndex)
        frmSJyugyo.Instance.Close() : mdi2020.Instance.Hide()
    End Sub

    <Fact>
    Public Sub DaysOff_MorningOffMakesAClassRoomSubjectAndLessonForTheTeacher()
        TestTimetable.Make()
        Dim f = NewChild(Of frmJyuSpecial)()
        Dim lessons = gintJyugyo, classes = gintClass, subjects = gintLesson
        ' Row 1 is T2, and column 1 holds the number of mornings off.
        f.DGVTeachSet.Rows(1).Cells(1).Value = "2"                         ' T2: two mornings off
        ' Row 2 is T3, and column 3 holds the number of whole days off.
        f.DGVTeachSet.Rows(2).Cells(3).Value = "1"                         ' T3: one whole day off
        Using a As New Answerer()
            Invoke(f, "ButtonAdd_Click", f.ButtonAdd, EventArgs.Empty)
            ' Either the completion message or a box titled with the form's caption counts as
            ' success.
            Assert.Contains(a.seen, Function(s) s.EndsWith("追加が完了しました。") OrElse s.EndsWith(f.Text))
        End Using
        Assert.Equal(lessons + 2, gintJyugyo)
        ' Worked count: two teachers give two new lessons and two new classes, but three new
        ' subjects are expected.
        Assert.Equal(classes + 2, gintClass) : Assert.Equal(subjects + 3, gintLesson)
        ' The first added lesson belongs to T2, the teacher with mornings off.
        Dim morning = JUGYO(lessons + 1)
        Assert.Equal(2, morning.CRLT(0).intT) : Assert.Equal(2 * gintHiruyasumi, CInt(morning.numMAX))  ' two mornings of 4 periods
        ' It uses the first of the newly added classes.
        Assert.Equal(classes + 1, morning.CRLT(0).intC)
        Assert.Equal(3, JUGYO(lessons + 2).CRLT(0).intT)
        f.Hide()
    End Sub

    ' ---------------------------------------------------------------- 検索と置換

    <Fact>
    Public Sub FindAndReplace_MatchesAnotherWidthOfTheTextAndReplacesIt()
        ' Ctrl+H's find opens the master window of each hit (frmShows, whose windows show the main window),
        ' so this runs the form's match and replace routines on the hit it would stop at.
        TestTimetable.Make()
        ' The name is full-width katakana, so the half-width search text below only matches across
        ' widths.
        Teach(3).strName = "ヤマモト先生"
        Dim f = FrmCtrl_FH.Instance
        f.Show()
        f.TabControl1.SelectedIndex = 1                                    ' what Ctrl+H selects
        f.TextB_TargetTextH.Text = "ﾔﾏﾓﾄ"                                  ' typed half-width
        f.TextB_ReplaceText.Text = "川本"
        Assert.Equal("ﾔﾏﾓﾄ", f.TextB_TargetTextF.Text)                    ' both tabs share the search text
        ' T2's name must not match, which shows the width-tolerant match does not match
        ' everything.
        Assert.False(CBool(Invoke(f, "strcontains", Trim(Teach(2).strName), "ﾔﾏﾓﾄ")))
        Assert.True(CBool(Invoke(f, "strcontains", Trim(Teach(3).strName), "ﾔﾏﾓﾄ")))   ' found as full-width
        ' The private position fields are set to the hit the find step would stop at, which is
        ' Teach(3) at index 3.
        SetF(f, "currentBlock", 4) : SetF(f, "currentIndex", 3) : SetF(f, "currentCol", 1)
        Invoke(f, "ReplaceTeach")
        Assert.Equal("川本先生", Trim(Teach(3).strName))
        ' Replacing sets the update flag to 1.
        Assert.Equal(1, gintUpdateFlg)
        f.Hide()
    End Sub

    ' ---------------------------------------------------------------- マスター

    Private Shared Function ClassList() As frmClassA
        AutoReportWithoutMain()
        ' The form is made without being shown, then shown here, and its Shown handler is run by
        ' hand.
        Dim f = NewChild(Of frmClassA)(show:=False, instance:=True)        ' its constructor shows the main window
        f.Show()
        Invoke(f, "frmClassA_Shown", f, EventArgs.Empty)
        Return f
    End Function

    <Fact>
    Public Sub ClassPopup_InsertDeleteAndCutThenInsertMovesAClass()
        TestTimetable.Make()
        Dim f = ClassList()
        Dim m = mdi2020.Instance
        ' The popup's target row is 2 and no cut is pending, so the insert adds a new blank class.
        popupDEF1.popCINDEX = 2 : gintCNO = 2 : popupDEF1.cutCFLG = 0
        m.popCINS_Click(Nothing, EventArgs.Empty)                          ' 新規挿入 before C2
        f.frmClassA_Paint(f)                                               ' sfrmPaintALL's repaint of the (MDI child) list
        Assert.Equal(4, gintClass)
        Assert.Equal("新規", Trim(Class_Renamed(2).strName)) : Assert.Equal("C2", Trim(Class_Renamed(3).strName))
        ' J5 belonged to C2. After the insert at row 2, C2 moves to 3 and J5's class index moves
        ' with it.
        Assert.Equal(3, JUGYO(5).CRLT(0).intC)                             ' C2's lessons follow it to 3
        popupDEF1.popCINDEX = 2
        m.popCDEL_Click(Nothing, EventArgs.Empty)                          ' 削除
        Assert.Equal(3, gintClass) : Assert.Equal("C2", Trim(Class_Renamed(2).strName))
        ' Deleting the new class moves C2 back to 2, and J5 follows it again.
        Assert.Equal(2, JUGYO(5).CRLT(0).intC)
        popupDEF1.popCINDEX = 1
        m.popCCUT_Click(Nothing, EventArgs.Empty)                          ' 切り取り C1
        Assert.Equal(2, gintClass) : Assert.Equal("C2", Trim(Class_Renamed(1).strName))
        popupDEF1.popCINDEX = 3
        ' With two classes left, index 3 is one past the end, so the cut C1 is put back last.
        m.popCINS_Click(Nothing, EventArgs.Empty)                          ' 挿入 at the end
        f.frmClassA_Paint(f)
        Assert.Equal(3, gintClass) : Assert.Equal("C1", Trim(Class_Renamed(3).strName))
        popupDEF1.popCINDEX = 1
        m.popCCOPY_Click(Nothing, EventArgs.Empty)                         ' コピー C2
        ' The copied C2 is inserted before index 1. It gets the (複写) suffix and pushes the
        ' original down to 2.
        m.popCINS_Click(Nothing, EventArgs.Empty)                          ' 挿入: a copy of C2
        Assert.Equal(4, gintClass)
        Assert.Equal("C2(複写)", Trim(Class_Renamed(1).strName)) : Assert.Equal("C2", Trim(Class_Renamed(2).strName))
        f.Hide()
    End Sub

    <Fact>
    Public Sub MasterNamesImport_AddsTeachersFromATextFile()
        TestTimetable.Make()
        AutoReportWithoutMain()
        Dim tf = WriteFile(TempDir(), "teach.csv", "山田,山田,山", "佐藤,佐藤,佐")
        Dim f As New frmMeisyoAdd
        f.Meisyou.Text = "先生"                                           ' as frmTeachA's import button sets it
        f.Show()
        ' The file option is chosen and the path is typed in, and then 次へ is run.
        f._OptClass_2.Checked = True : f.TextCSVFile.Text = tf
        Invoke(f, "ComTUGI_Click", f._ComTUGI_0, EventArgs.Empty)
        ' Worked count: the two file teachers are added after the four from Make, giving 6, and T4
        ' is still there.
        Assert.Equal(6, gintTeach)
        Assert.Equal("T4", Trim(Teach(4).strName)) : Assert.Equal("佐藤", Trim(Teach(6).strName))
        Assert.True(mdi2020.Instance.Enabled)
    End Sub

    <Fact>
    Public Sub BasicSettings_FewerPeriodsKeepsTheDataAndUnplacesTheLostPeriod()
        TestTimetable.Make()
        AutoReportWithoutMain()
        ' J2's first piece is placed on day 2, period 6, which disappears when the day shrinks to
        ' 5 periods.
        JUGYO(2).intDnum(1) = 2 : JUGYO(2).intHnum(1) = 6                  ' a piece in period 6
        For j As Integer = 1 To 3                                          ' J5's three pieces: one block in periods 4 to 6 of Wednesday
            ' For j = 1 to 3, CShort(3 + j) gives periods 4, 5 and 6.
            JUGYO(5).intNKJH(j).intJnum = 1 : JUGYO(5).intDnum(j) = 3 : JUGYO(5).intHnum(j) = CShort(3 + j)
        Next
        sinkiMODE = 1                                                      ' menuJName: 基本設定の変更
        Dim f = NewSinki()
        Assert.Equal("基本設定の変更", f.Text)
        Assert.Equal("6", f._Text2_1.Text)
        ' The period count drops from 6 to 5. The Leave handler applies the box, because the test
        ' types no key.
        f._Text2_1.Text = "5"
        Invoke(f, "Text2_Leave", f._Text2_1, EventArgs.Empty)
        SetF(f, "modeFLG", 0)                                              ' 終了 sets this and closes; the close runs
        prin.GBolTextFile = False                                          ' the removed-pieces list goes to the scratch file, no dialog
        ' FormClosing is called directly with cancel set to False, as the close would raise it.
        Invoke(f, "frmsinki_FormClosing", f, New FormClosingEventArgs(CloseReason.UserClosing, False))
        f.Hide()
        Assert.Equal(5, gintHour)
        Assert.Equal(3, gintClass) : Assert.Equal(12, gintJyugyo)         ' the data stays
        Assert.Equal(0, CInt(JUGYO(2).intHnum(1)))                         ' the piece in period 6 is unplaced
        ' Periods 4 and 5 still fit, yet all three pieces are unplaced because their block crossed
        ' period 6.
        Assert.Equal({0, 0, 0}, {CInt(JUGYO(5).intHnum(1)), CInt(JUGYO(5).intHnum(2)), CInt(JUGYO(5).intHnum(3))})   ' and the whole block that ran into it
        ' J1's piece is in period 1, which still exists.
        Assert.Equal(1, CInt(JUGYO(1).intHnum(1)))                         ' the fixed piece stays
    End Sub

    <Fact>
    Public Sub QuickLessons_WithLessonsRegistered_DeleteChoiceClearsThemThenOpensTheWizard()
        TestTimetable.Make()
        ' Every form the Answerer sees is closed straight away.
        Using a As New Answerer(own:=Sub(fm) fm.Close())                    ' the lesson wizard (frmSetteiWZ2) opens: close it
            Dim f As New frmSetteiWZ2a                                      ' menuKantanJ's choice when lessons exist
            f.Show()
            f._Option1_0.Checked = True                                    ' 削除して登録
            ' Option 0 deletes the lessons before the wizard opens. The confirmation box and the
            ' opened form are both expected.
            f.Command1.PerformClick()
            Assert.Contains(a.seen, Function(s) s.EndsWith("|確認"))
            Assert.Contains(a.seen, Function(s) s.StartsWith("form:"))
        End Using
        ' All lessons and electives are gone, and the classes are kept.
        Assert.Equal(0, gintJyugyo) : Assert.Equal(0, gintSJyugyo)
        Assert.Equal(3, gintClass)
    End Sub

    <Fact>
    Public Sub ExamTimetable_BasicSettingsInExamModeEmptyTheLessonsAndKeepTheSource()
        TestTimetable.Make()
        AutoReportWithoutMain()
        ' The exam window is built without showing it, so the main window stays hidden.
        Dim tv = NewChild(Of frmTestV)(show:=False, instance:=True)        ' the exam window shows the main window when it loads
        sinkiMODE = 2                                                      ' what menuKantanT sets before opening frmsinki
        Dim f = NewSinki()
        Assert.Equal("試験時間割の基本設定", f.Text)
        SetF(f, "modeFLG", 0)
        Invoke(f, "frmsinki_FormClosing", f, New FormClosingEventArgs(CloseReason.UserClosing, False))
        f.Hide()
        ' Exam mode switches the data file name to 試験時間割.idex.
        Assert.Equal("試験時間割.idex", gstrDataFileName)
        Assert.Equal(0, gintJyugyo)                                        ' the lessons move aside for the exam window
        ' Index 0 of HnJUGYO keeps the old lesson count of 12, and the lessons sit at their own
        ' indexes, so J2 is at 2.
        Assert.Equal(12, HnJUGYO(0).intNum) : Assert.Equal("J2", HnJUGYO(2).strName)
        Assert.True(tv.Visible)                                                ' then the exam window opens
        tv.Hide()
    End Sub

    <Fact>
    Public Sub ClassBulkDelete_RemovesTheCheckedClasses()
        TestTimetable.Make()
        Dim list = ClassList()
        ' Kind 1 makes the bulk-delete form list classes.
        Dim f As New FrmCRLT_DEL With {.INT_DEL_CRLT_KIND = 1}             ' frmClassA's まとめて削除
        f.Show()
        ' The check boxes are a private array, read by name. Index 2 is C2.
        Dim boxes = CType(GetF(f, "chkSenPrn3"), CheckBox())
        boxes(2).CheckState = CheckState.Checked                            ' C2
        f._comSenPrn3_0.PerformClick()
        Assert.Equal(2, gintClass)
        Assert.Equal("C1", Trim(Class_Renamed(1).strName)) : Assert.Equal("C3", Trim(Class_Renamed(2).strName))
        ' J9 belonged to C3. After C2 is removed, C3 becomes class 2 and J9 follows it.
        Assert.Equal(2, JUGYO(9).CRLT(0).intC)                              ' C3's lessons follow it
        list.Hide()
    End Sub

    ' ---------------------------------------------------------------- タイル

    <Fact>
    Public Sub TileLayout_LockUnlockAndHeaderFlagsOnEveryTile()
        TestTimetable.Make()
        ' Two starting values are used, 1 and 0, so the effect of each menu on both can be traced.
        Class_Renamed(1).iLock = 1 : Teach(2).iLock = 0
        Dim m = mdi2020.Instance
        m.menuLock2_Click(Nothing, EventArgs.Empty)
        ' Lock turns 1 into 11 and 0 into 10 on the tiles.
        Assert.Equal(11, Class_Renamed(1).iLock) : Assert.Equal(10, Teach(2).iLock)
        m.menuZen22_Click(Nothing, EventArgs.Empty)
        ' menuZen22 brings every tile to 11, here T2 from 10 and R3.
        Assert.Equal(11, Teach(2).iLock) : Assert.Equal(11, Room(3).iLock)
        m.menuUnlock2_Click(Nothing, EventArgs.Empty)
        ' Unlock takes 11 back to 1 on every tile, teachers and subjects alike.
        Assert.Equal(1, Teach(2).iLock) : Assert.Equal(1, Lesson(4).iLock)
        m.menuZen12_Click(Nothing, EventArgs.Empty)
        ' menuZen12 takes C1 from 1 to 0.
        Assert.Equal(0, Class_Renamed(1).iLock)
    End Sub

End Class
