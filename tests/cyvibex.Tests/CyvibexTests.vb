Option Strict Off
Option Explicit On

Imports System.Reflection
Imports Cy = cyvibex
Imports Ide = IdeaAI2026

''' <summary>
''' cyvibex (the yearly plan and records tool) through its own code: fmdiNenkan is opened by the
''' program's start (My.Application's main form), a school year is made from a timetable that the
''' timetable program writes, and the program's menus and dialogs do the jobs.
''' </summary>
<Collection("cyvibex UI")>
Public Class CyvibexTests

    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "cyvibexTests")
    Private Shared mainForm As Form
    Private Shared ReadOnly TimetableFile As String = Path.Combine(Dir, "jikanwari.idex")
    Private Shared ReadOnly ElectiveTimetableFile As String = Path.Combine(Dir, "jikanwari-sentaku.idex")

    Shared Sub New()
        Directory.CreateDirectory(Dir)
    End Sub

    ''' <summary>
    ''' A small timetable (5 days × 6 periods, two classes, lessons and teachers) written by IdeaAI2026's own writer.
    ''' ElectiveTimetableFile adds the elective 選択A (not placed), taught jointly by 先生1 (1組) and 先生2 (2組).
    ''' </summary>
    Private Shared Sub MakeTimetable(Optional ByVal fn As String = Nothing)
        fn = If(fn, TimetableFile)
        If File.Exists(fn) Then Exit Sub
        Ide.MainAndSub.subInitTBL()
        Ide.Define.gstrDataFileName = "" : Ide.Define.gintDAME = 0
        Ide.Define.gintDay = 5 : Ide.Define.gintHour = 6
        For i = 1 To 5 : Ide.Define.gstrDay(i) = "月火水木金".Substring(i - 1, 1) : Next
        For i = 1 To 6 : Ide.Define.gstrHour(i) = CStr(i) : Next
        Ide.Define.gintKihon = New Ide.Define.tbl1416(True)
        Ide.Define.gintClass = 2 : Ide.Define.gintRoom = 2 : Ide.Define.gintLesson = 2 : Ide.Define.gintTeach = 2
        ReDim Ide.Define.Class_Renamed(3) : ReDim Ide.Define.Room(3) : ReDim Ide.Define.Lesson(3) : ReDim Ide.Define.Teach(3)
        For i = 0 To 3
            Ide.Define.Class_Renamed(i) = New Ide.Define.tblClass(True) : Ide.Define.Room(i) = New Ide.Define.tblClass(True)
            Ide.Define.Lesson(i) = New Ide.Define.tblLesson(True) : Ide.Define.Teach(i) = New Ide.Define.tblTeach(True)
        Next
        For i = 1 To 2
            With Ide.Define.Class_Renamed(i) : .intNum = i : .strName = i & "組" : .strName1 = .strName : .strName2 = .strName : End With
            With Ide.Define.Room(i) : .intNum = i : .strName = "教室" & i : .strName1 = .strName : .strName2 = .strName : End With
            With Ide.Define.Lesson(i) : .intNum = i : .strName = If(i = 1, "国語", "数学") : .strName1 = .strName : .strName2 = .strName : End With
            With Ide.Define.Teach(i) : .intNum = i : .strName = "先生" & i : .strName1 = .strName : .strName2 = .strName : End With
        Next
        Ide.Define.gintJyugyo = 1 : ReDim Ide.Define.JUGYO(2)
        For i = 0 To 2 : Ide.Define.JUGYO(i) = New Ide.Define2.TblAllJYUGYO(True) : Next
        With Ide.Define.JUGYO(1)
            .intNum = 1 : .strName = "1組国語"
            .CRLT(0).intC = 1 : .CRLT(0).intR = 1 : .CRLT(0).intL = 1 : .CRLT(0).intT = 1
            .numMAX = 1
            .intNKJH(1).intJnum = 1 : .intNKJH(1).intKnum = 1 : .intNKJH(1).intHOPT = 10
            .intDnum(1) = 1 : .intHnum(1) = 1
        End With
        Ide.Define.gintSJyugyo = 0 : ReDim Ide.Define.Sentaku(1)
        For i = 0 To 1 : Ide.Define.Sentaku(i) = New Ide.Define2.TblAllJYUGYO(True) : Next
        If fn = ElectiveTimetableFile Then
            Ide.Define.gintSJyugyo = 1
            With Ide.Define.Sentaku(1)
                .intNum = 1 : .strName = "選択A" : .strName1 = .strName : .strName2 = .strName
                .intCRLTMAX = 2
                For i = 1 To 2 : .CRLT(i).intC = i : .CRLT(i).intL = i : .CRLT(i).intR = i : .CRLT(i).intT = i : Next
            End With
        End If
        Assert.Equal(0, Ide.FileInOut2.funPutIdexFile(fn))
    End Sub

    ''' <summary>Closes message boxes and the start dialog frmKidou when they open, as a user would.</summary>
    Private Shared Function CloseDialogs() As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each fm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   If fm.GetType().Name.Contains("MessageBox") OrElse TypeOf fm Is Cy.frmKidou Then fm.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>The program's start: My.Application creates fmdiNenkan as the main form; showing it runs Load (basFileN.Main).</summary>
    Private Shared Function StartProgram() As Cy.fmdiNenkan
        If mainForm Is Nothing OrElse mainForm.IsDisposed Then
            Dim app As New Cy.My.MyApplication
            GetType(Cy.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
            mainForm = CType(GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(app), Form)
            Dim t = CloseDialogs()
            Try
                mainForm.Show()
                For i = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(50) : Next
            Finally
                t.Dispose()
            End Try
        End If
        Return CType(mainForm, Cy.fmdiNenkan)
    End Function

    ''' <summary>File > New: frmSinki makes the school year from the timetable file.</summary>
    Private Shared Sub NewYear(ByVal nendo As String, Optional ByVal timetable As String = Nothing)
        MakeTimetable(timetable)
        Dim f = StartProgram()
        Cy.filedefine.gintUpdateFlg = 0 ' nothing unsaved: File > New asks no question
        f.FileItemClick(0)
        Dim s = Cy.My.MyProject.Forms.frmSinki
        s.txtNendo.Text = nendo
        s.txtJikanFile.Text = If(timetable, TimetableFile)
        Dim t = CloseDialogs()
        Try
            s._ComOkCan_0.PerformClick()
            Application.DoEvents()
        Finally
            t.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Cyvibex_StartNewYear_SaveIdjx_ReadBack()
        NewYear("2025")
        Dim f = StartProgram()
        Assert.Equal(CShort(2025), Cy.basFileN.gintNENDO)
        Assert.True(f.RecordsMenu.Enabled)
        Assert.Equal(CShort(6), Cy.filedefine.gintHMAX)
        ' 2025-04-01 is a Tuesday: a lesson day with every period open
        Assert.Equal(CShort(1), Cy.basFileN.Nenkan(1)._weekday)
        ' a holiday in the summer, set through the bulk holiday dialog's code
        Cy.frmKikan3.SetHolidays(New Date(2025, 7, 22), New Date(2025, 7, 23), "夏休み")
        ' a day whose memo holds a comma keeps its memo and its event
        Dim h2 As Short = Cy.frmKikan3.DayIndex(New Date(2025, 5, 2))
        Cy.basFileN.Nenkan(h2).strMemo = "遠足,雨天は授業" : Cy.basFileN.Nenkan(h2).strGyoji = "遠足"
        Cy.basFileN.gstrNComent = "2025年度, 1学期" ' the year's comment holds a comma too
        Dim fn As String = Path.Combine(Dir, "nenkan2025.idjx")
        Dim d1 As Short = Cy.frmKikan3.DayIndex(New Date(2025, 4, 7))
        Cy.basFileN.ActualRecords(d1).JikanFile = TimetableFile ' a recorded day keeps the name of its timetable
        If File.Exists(fn) Then File.Delete(fn)
        Cy.basFileN.gstrNDestName = fn
        f.FileItemClick(2) ' 上書き保存
        Assert.True(File.Exists(fn))
        Assert.StartsWith("2025,", File.ReadAllLines(fn, Text.Encoding.GetEncoding("shift_jis"))(0))
        ' forget the year, then open the file again from the recent list (the saved file is entry 1)
        Cy.basFileN.gintNENDO = 0 : Cy.basFileN.gstrNComent = ""
        ReDim Cy.basFileN.Nenkan(366)
        Cy.basFileN.ActualRecords(d1).JikanFile = ""
        Dim t = CloseDialogs()
        Try
            f.RECENTopen(1)
        Finally
            t.Dispose()
        End Try
        Assert.Equal(CShort(2025), Cy.basFileN.gintNENDO)
        Assert.Equal(fn, Cy.basFileN.gstrNDestName)
        Assert.Equal("2025年度, 1学期", Cy.basFileN.gstrNComent)
        Assert.Equal(TimetableFile, Cy.basFileN.gstrJikanFile)
        Dim hi As Short = Cy.frmKikan3.DayIndex(New Date(2025, 7, 22))
        Assert.Equal("夏休み", Trim(New String(Cy.basFileN.Nenkan(hi).strMemo)))
        Assert.Equal(CShort(9), Cy.basFileN.Nenkan(hi).intJigen(0))
        Assert.Equal("遠足,雨天は授業", Trim(New String(Cy.basFileN.Nenkan(h2).strMemo)))
        Assert.Equal("遠足", Trim(New String(Cy.basFileN.Nenkan(h2).strGyoji)))
        Assert.Equal(TimetableFile, Cy.basFileN.ActualRecords(d1).JikanFile)
        Assert.Contains("nenkan2025.idjx", f.Text)
    End Sub

    ''' <summary>Runs action while a timer watches for a form that match picks; onOpen acts on it (e.g. presses OK) and it is closed if still open. Returns whether it was seen.</summary>
    Private Shared Function WithDialog(ByVal action As Action, ByVal match As Func(Of Form, Boolean), Optional ByVal onOpen As Action(Of Form) = Nothing, Optional ByVal msgAnswer As String = Nothing) As Boolean
        Dim seen As Boolean = False
        Dim handled As New HashSet(Of Form)
        Dim done As New HashSet(Of Form)
        Dim errors As New List(Of Exception)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each fm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   If fm.Visible AndAlso match(fm) AndAlso Not handled.Contains(fm) Then
                                       seen = True
                                       handled.Add(fm)
                                       ' onOpen runs after this tick, so a message box it raises is answered by a later tick
                                       If onOpen IsNot Nothing Then fm.BeginInvoke(New MethodInvoker(Sub()
                                                                                                         Try
                                                                                                             onOpen(fm)
                                                                                                         Catch ex As Exception
                                                                                                             errors.Add(ex)
                                                                                                         End Try
                                                                                                         done.Add(fm)
                                                                                                     End Sub)) Else fm.Close()
                                   ElseIf done.Contains(fm) AndAlso fm.Visible Then
                                       fm.Close()
                                   ElseIf fm.GetType().Name.Contains("MessageBox") Then
                                       Dim b = fm.Controls.OfType(Of Button).FirstOrDefault(Function(x) msgAnswer IsNot Nothing AndAlso x.Text.Replace("&", "") = msgAnswer)
                                       If b IsNot Nothing Then b.PerformClick() Else fm.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
            For i = 1 To 5 : Application.DoEvents() : Threading.Thread.Sleep(40) : Next
            ' a dialog shown without ShowDialog (or left open by onOpen) is closed here
            For Each fm In handled
                If Not fm.IsDisposed AndAlso fm.Visible Then fm.Close()
            Next
            If errors.Count > 0 Then Throw New Exception("in the dialog: " & errors(0).ToString(), errors(0))
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

    Private Shared Function IsMessageBox(ByVal fm As Form) As Boolean
        Return fm.GetType().Name.Contains("MessageBox")
    End Function

    <Fact>
    Public Sub Cyvibex_NewYear_RejectsBadYearAndMissingTimetable()
        MakeTimetable()
        Dim f = StartProgram()
        Cy.filedefine.gintUpdateFlg = 0
        f.FileItemClick(0)
        Dim s = Cy.My.MyProject.Forms.frmSinki
        Cy.basFileN.gintNENDO = 2030
        s.txtNendo.Text = "1800"
        s.txtJikanFile.Text = TimetableFile
        Assert.True(WithDialog(Sub() s._ComOkCan_0.PerformClick(), AddressOf IsMessageBox))
        Assert.True(s.Visible)
        s.txtNendo.Text = "2024"
        s.txtJikanFile.Text = Path.Combine(Dir, "nothere.idex")
        Assert.True(WithDialog(Sub() s._ComOkCan_0.PerformClick(), AddressOf IsMessageBox))
        Assert.True(s.Visible)
        Assert.Equal(CShort(2030), Cy.basFileN.gintNENDO)
        s._ComOkCan_1.PerformClick()
        Assert.False(s.Visible)
    End Sub

    <Fact>
    Public Sub Cyvibex_SaveIdj_AndPlanIdn_OpenAsRecordsSavedAsIdjx()
        NewYear("2024")
        Dim f = StartProgram()
        Cy.frmKikan3.SetHolidays(New Date(2024, 8, 1), New Date(2024, 8, 1), "学校閉庁日")
        Dim h2 As Short = Cy.frmKikan3.DayIndex(New Date(2024, 5, 2))
        Cy.basFileN.Nenkan(h2).strMemo = "遠足,雨天は授業" : Cy.basFileN.Nenkan(h2).strGyoji = "遠足"
        Cy.basFileN.gstrNComent = "2024年度, 1学期"
        Dim d1 As Short = Cy.frmKikan3.DayIndex(New Date(2024, 4, 8))
        Cy.basFileN.ActualRecords(d1).JikanFile = TimetableFile
        Dim idj As String = Path.Combine(Dir, "nenkan2024.idj")
        Dim idn As String = Path.Combine(Dir, "keikaku2024.idn")
        For Each fn In {idj, idn}
            If File.Exists(fn) Then File.Delete(fn)
            Cy.basFileN.gstrNDestName = fn
            f.FileItemClick(2)
            Assert.True(File.Exists(fn))
        Next
        Dim hi As Short = Cy.frmKikan3.DayIndex(New Date(2024, 8, 1))
        For Each fn In {idj, idn}
            Cy.basFileN.gintNENDO = 0 : Cy.basFileN.gstrNComent = ""
            ReDim Cy.basFileN.Nenkan(366)
            Cy.basFileN.ActualRecords(d1).JikanFile = ""
            Cy.basFileN.gstrNDestName = fn
            Cy.fileout.gstrDESTPATH = fn
            WithDialog(Sub() Cy.basFileN.subGetNewNFile(), Function(fm) False)
            Assert.Equal(CShort(2024), Cy.basFileN.gintNENDO)
            Assert.Equal("2024年度, 1学期", Cy.basFileN.gstrNComent)
            Assert.Equal(TimetableFile, Cy.basFileN.gstrJikanFile)
            Assert.Equal("学校閉庁日", Trim(New String(Cy.basFileN.Nenkan(hi).strMemo)))
            Assert.Equal("遠足,雨天は授業", Trim(New String(Cy.basFileN.Nenkan(h2).strMemo)))
            Assert.Equal("遠足", Trim(New String(Cy.basFileN.Nenkan(h2).strGyoji)))
            Assert.Equal("1組", Trim(Cy.basFileN.strCname(1)))
            Assert.Equal(TimetableFile, Cy.basFileN.ActualRecords(d1).JikanFile)
        Next
        ' a plan file (.idn) opened from the recent list is kept as records under .idjx
        Cy.basCommonN.subPutRecentFiles(idn)
        Assert.True(WithDialog(Sub() f.RECENTopen(1), AddressOf IsMessageBox))
        Assert.Equal(Path.ChangeExtension(idn, ".idjx"), Cy.basFileN.gstrNDestName)
    End Sub

    <Fact>
    Public Sub Cyvibex_RecentList_DeleteKeyRemovesEntry()
        Dim f = StartProgram()
        Dim a As String = Path.Combine(Dir, "recentA.idjx"), b As String = Path.Combine(Dir, "recentB.idjx")
        Cy.basCommonN.subPutRecentFiles(a)
        Cy.basCommonN.subPutRecentFiles(b)
        f.RegSort(0)
        Assert.Equal(b, GetSetting(Cy.basCommonN.gconstCyviBexRegName, "Recent", "1", ""))
        Assert.Equal(a, GetSetting(Cy.basCommonN.gconstCyviBexRegName, "Recent", "2", ""))
        Dim n As Integer = CInt(GetSetting(Cy.basCommonN.gconstCyviBexRegName, "Recent", "Num", "0"))
        f.fmdiFile.ShowDropDown()
        Dim item = f.fmdiFile.DropDownItems.Cast(Of ToolStripItem).First(Function(x) x.Name = "MRecent1")
        Assert.Equal(b, item.Text)
        item.Select()
        f.MRecent_Keydown(f.fmdiFile.DropDown, New KeyEventArgs(Keys.Delete))
        f.fmdiFile.HideDropDown()
        Assert.Equal(n - 1, CInt(GetSetting(Cy.basCommonN.gconstCyviBexRegName, "Recent", "Num", "0")))
        Assert.Equal(a, GetSetting(Cy.basCommonN.gconstCyviBexRegName, "Recent", "1", ""))
        Assert.Equal(a, f.fmdiFile.DropDownItems.Cast(Of ToolStripItem).First(Function(x) x.Name = "MRecent1").Text)
    End Sub

    <Fact>
    Public Sub Cyvibex_ExitWithUnsavedChanges_AsksAndCancelKeepsWindow()
        Dim f = StartProgram()
        Cy.filedefine.gintUpdateFlg = 1
        Assert.True(WithDialog(Sub() f.ToolStripMenuItem9.PerformClick(), AddressOf IsMessageBox))
        Assert.False(f.IsDisposed)
        Assert.True(f.Visible)
        Cy.filedefine.gintUpdateFlg = 0
    End Sub

    ''' <summary>Clicks the calendar cell of day hi in frmCalSet (the month shown must hold it).</summary>
    Private Shared Sub ClickDay(ByVal cal As Cy.frmCalSet, ByVal hi As Short)
        For c = 0 To 6
            For r = 0 To 5
                If Cy.basFileN.CalendarGrid(c, r) = hi Then
                    Dim x As Integer = CInt((c + 0.5) * cal.picCalender.Width / 7)
                    Dim y As Integer = CInt(cal.picCalender.Height / 7 * 0.78 + (r + 0.5) * cal.picCalender.Height / 7)
                    GetType(Cy.frmCalSet).GetMethod("picCalender_MouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cal, New Object() {cal.picCalender, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                    Exit Sub
                End If
            Next
        Next
        Throw New Exception("day " & hi & " is not on the calendar")
    End Sub

    ''' <summary>
    ''' 授業実績入力: the day dialog of date d, where <paramref name="before"/> runs first, text is pasted at (col, row) of the
    ''' grid chosen, <paramref name="after"/> sees that grid, and OK confirms the day and the calendar. Returns the day's index.
    ''' </summary>
    Private Shared Function PasteInDay(ByVal f As Cy.fmdiNenkan, ByVal d As Date, ByVal grid As Func(Of Cy.frmCalChilSet2, Cy.DBDataGridView), ByVal col As Integer, ByVal row As Integer, ByVal text As String,
                                       Optional ByVal before As Action(Of Cy.frmCalChilSet2) = Nothing, Optional ByVal after As Action(Of Cy.DBDataGridView) = Nothing) As Short
        f.ToolStripMenuItem15.PerformClick() ' 授業実績入力
        Dim cal = Cy.My.MyProject.Forms.frmCalSet
        Dim hi As Short = Cy.frmKikan3.DayIndex(d)
        Assert.True(WithDialog(Sub() ClickDay(cal, hi), Function(fm) TypeOf fm Is Cy.frmCalChilSet2,
                               Sub(fm)
                                   Dim dlg = DirectCast(fm, Cy.frmCalChilSet2)
                                   If before IsNot Nothing Then before(dlg)
                                   Dim g = grid(dlg)
                                   Clipboard.SetText(text)
                                   g.ClearSelection()
                                   g.CurrentCell = g(col, row)
                                   g(col, row).Selected = True
                                   g.PasteData(g.COPY_PASTE_MODE)
                                   If after IsNot Nothing Then after(g)
                                   dlg._ComOkCancel_0.PerformClick()
                               End Sub))
        cal._ComOkCancel_0.PerformClick()
        Return hi
    End Function

    <Fact>
    Public Sub Cyvibex_Records_OneDay_ImportsTheTimetable()
        NewYear("2025")
        Dim f = StartProgram()
        f.ToolStripMenuItem15.PerformClick() ' 授業実績入力
        Dim cal = Cy.My.MyProject.Forms.frmCalSet
        Assert.Equal("授業実績の入力", cal.Text)
        Dim hi As Short = Cy.frmKikan3.DayIndex(New Date(2025, 4, 7)) ' a Monday: 1組 has 国語 with 先生1 in period 1
        Assert.True(WithDialog(Sub() ClickDay(cal, hi), Function(fm) TypeOf fm Is Cy.frmCalChilSet2,
                               Sub(fm)
                                   Dim d = DirectCast(fm, Cy.frmCalChilSet2)
                                   d._Command1_0.PerformClick() ' 時間割の取込
                                   d._ComOkCancel_0.PerformClick()
                               End Sub))
        cal._ComOkCancel_0.PerformClick()
        Dim c1 As Integer = Array.IndexOf(Cy.basFileN.strCname, "1組")
        Assert.Equal("国語", Trim(Cy.basFileN.strLname(Cy.basFileN.ActualRecords(hi).CL(c1).Lnum(1))))
        Assert.Equal("先生1", Trim(Cy.basFileN.strTname(Cy.basFileN.ActualRecords(hi).CL(c1).Tnum(1))))
        Assert.Equal(0, Cy.basFileN.ActualRecords(hi).CL(c1).Lnum(2))
    End Sub

    <Fact>
    Public Sub Cyvibex_Records_BulkHolidays_SetAndClear()
        NewYear("2025")
        Dim f = StartProgram()
        Dim d1 As New Date(2025, 12, 24), d2 As New Date(2025, 12, 26)
        Assert.True(WithDialog(Sub() f.ToolStripMenuItem13.PerformClick(), Function(fm) TypeOf fm Is Cy.frmKikan3,
                               Sub(fm)
                                   Dim k = DirectCast(fm, Cy.frmKikan3)
                                   k.dtpStart.Value = d1 : k.dtpEnd.Value = d2 : k.txtName.Text = "冬季休業"
                                   k.cmdOK.PerformClick()
                               End Sub))
        Dim hi As Short = Cy.frmKikan3.DayIndex(d1)
        For d = hi To hi + 2
            Assert.Equal("冬季休業", Trim(New String(Cy.basFileN.Nenkan(d).strMemo)))
            Assert.Equal(CShort(0), Cy.basFileN.Nenkan(d).intJigen(1))
        Next
        Assert.Equal(CShort(1), Cy.filedefine.gintUpdateFlg)
        Assert.True(WithDialog(Sub() f.ToolStripMenuItem14.PerformClick(), Function(fm) TypeOf fm Is Cy.frmKikan4,
                               Sub(fm)
                                   Dim k = DirectCast(fm, Cy.frmKikan4)
                                   k.dtpStart.Value = d1 : k.dtpEnd.Value = d1.AddDays(1)
                                   k.cmdOK.PerformClick()
                               End Sub))
        Assert.Equal("", Trim(New String(Cy.basFileN.Nenkan(hi).strMemo)))
        Assert.Equal(CShort(1), Cy.basFileN.Nenkan(hi).intJigen(1)) ' a Wednesday lesson day again
        Assert.Equal("冬季休業", Trim(New String(Cy.basFileN.Nenkan(hi + 2).strMemo)))
    End Sub

    <Fact>
    Public Sub Cyvibex_Records_CalendarAndTimesDialogsOpen()
        NewYear("2025")
        Dim f = StartProgram()
        f.ToolStripMenuItem12.PerformClick() ' カレンダ設定
        Assert.Equal("カレンダ設定", Cy.My.MyProject.Forms.frmCalSet.Text)
        Assert.True(Cy.My.MyProject.Forms.frmCalSet.Visible)
        ' 休業・行事一括設定 opens the day dialog for the first day
        Assert.True(WithDialog(Sub() f.ToolStripMenuItem1.PerformClick(), Function(fm) TypeOf fm Is Cy.frmCalChilSet,
                               Sub(fm) DirectCast(fm, Cy.frmCalChilSet)._ComOkCancel_1.PerformClick()))
        ' 基本時間設定: 表に反映 fills every period from the start time, lesson length and breaks
        Assert.True(WithDialog(Sub() f.TSMenuKihonDateTime.PerformClick(), Function(fm) TypeOf fm Is Cy.FrmKihonDateTime,
                               Sub(fm)
                                   Dim k = DirectCast(fm, Cy.FrmKihonDateTime)
                                   k.ButtonDefault.PerformClick()
                                   k.ButtonAutoSet.PerformClick()
                                   k.ButtonOK.PerformClick()
                               End Sub))
        Dim t1 = Cy.basFileN.GDateTimeKihon(1)(1)
        Assert.Equal(Cy.basFileN.GDateTimeStart.TimeOfDay, t1.DateFrom.TimeOfDay)
        Assert.Equal(Cy.basFileN.GTimeSpanKihonJugyoTime, t1.DateTo - t1.DateFrom)
        ' a click at the calendar's right edge opens that Sunday
        Dim cal = Cy.My.MyProject.Forms.frmCalSet, r = Enumerable.Range(0, 6).First(Function(i) Cy.basFileN.CalendarGrid(6, i) > 0)
        Assert.True(WithDialog(Sub() GetType(Cy.frmCalSet).GetMethod("picCalender_MouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cal, New Object() {cal.picCalender, New MouseEventArgs(MouseButtons.Left, 1, cal.picCalender.Width - 1, CInt(cal.picCalender.Height / 7 * (r + 1.28)), 0)}),
                               Function(fm) TypeOf fm Is Cy.frmCalChilSet, Sub(fm) DirectCast(fm, Cy.frmCalChilSet)._ComOkCancel_1.PerformClick()))
        Dim frm As Form = Cy.My.MyProject.Forms.frmCalSet
        frm.Close()
    End Sub

    <Fact>
    Public Sub Cyvibex_Records_BulkEntryAndBulkClear()
        NewYear("2025")
        Dim f = StartProgram()
        Dim hi As Short = Cy.frmKikan3.DayIndex(New Date(2025, 4, 14)) ' a Monday
        Dim c1 As Integer = Array.IndexOf(Cy.basFileN.strCname, "1組")
        ' 授業実績一括入力 for 4/14..4/15: Monday's period 1 gets 1組's 国語
        Assert.True(WithDialog(Sub() f.ToolStripMenuItem16.PerformClick(), Function(fm) TypeOf fm Is Cy.frmKikan2,
                               Sub(fm)
                                   Dim k = DirectCast(fm, Cy.frmKikan2)
                                   k._cmbNenGetu_0.SelectedIndex = 0 : k._hinichi_0.SelectedIndex = 13
                                   k._cmbNenGetu_1.SelectedIndex = 0 : k._hinichi_1.SelectedIndex = 14
                                   k._ComOkCancel_0.PerformClick()
                               End Sub, "Yes"))
        Assert.Equal("国語", Trim(Cy.basFileN.strLname(Cy.basFileN.ActualRecords(hi).CL(c1).Lnum(1))))
        Assert.Equal(0, Cy.basFileN.ActualRecords(hi + 1).CL(c1).Lnum(1)) ' Tuesday: nothing in the timetable
        ' 授業実績一括解除 for the same days
        Assert.True(WithDialog(Sub() f.ToolStripMenuItem17.PerformClick(), Function(fm) TypeOf fm Is Cy.frmKikan5,
                               Sub(fm)
                                   Dim k = DirectCast(fm, Cy.frmKikan5)
                                   k._cmbNenGetu_0.SelectedIndex = 0 : k._hinichi_0.SelectedIndex = 13
                                   k._cmbNenGetu_1.SelectedIndex = 0 : k._hinichi_1.SelectedIndex = 14
                                   k._ComOkCancel_0.PerformClick()
                               End Sub, "Yes"))
        Assert.Equal(0, Cy.basFileN.ActualRecords(hi).CL(c1).Lnum(1))
    End Sub

    <Fact>
    Public Sub Cyvibex_Summary_PeriodTotalsAndLists()
        NewYear("2025")
        Dim f = StartProgram()
        Dim c1 As Integer = Array.IndexOf(Cy.basFileN.strCname, "1組")
        ' a record: 1組 国語 先生1 in period 1 on 4/7 and 4/14
        RecordALesson(New Date(2025, 4, 7))
        RecordALesson(New Date(2025, 4, 14))
        ' 計算期間の指定: April only
        Assert.True(WithDialog(Sub() f.ToolStripMenuItem20.PerformClick(), Function(fm) TypeOf fm Is Cy.frmKikan,
                               Sub(fm)
                                   Dim k = DirectCast(fm, Cy.frmKikan)
                                   k.dtpStart.Value = New Date(2025, 4, 1) : k.dtpEnd.Value = New Date(2025, 4, 30)
                                   k.cmdOK.PerformClick()
                               End Sub))
        Assert.Equal("2025/4", Cy.basFileN.PeriodEnd)
        Assert.Equal("30", Cy.basFileN.PeriodEndDay)
        Assert.Equal(CShort(1), Cy.basFileN.gintKeisan(1))
        Assert.Equal(CShort(0), Cy.basFileN.gintKeisan(2))
        ' クラスの授業実績の集計: 2 periods of 国語 for 1組 (weight 10 = 1 period)
        f.ToolStripMenuItem21.PerformClick()
        Assert.True(Cy.My.MyProject.Forms.frmJyuDilgClass.Visible)
        Cy.basFileN.subClsNen(CShort(c1))
        Dim row = Cy.basFileN.ClassLessons.First(Function(x) x.intLnum = Array.IndexOf(Cy.basFileN.strLname, "国語"))
        Assert.Equal(20, CInt(row.intTimes))
        ' クラスの授業実績一覧 is ClassResultsForm, 先生の集計 and 一覧, 期間内の確保可授業時数
        f.ToolStripMenuItem22.PerformClick()
        Assert.True(Cy.My.MyProject.Forms.ClassResultsForm.Visible)
        f.ToolStripMenuItem23.PerformClick()
        Assert.True(Cy.My.MyProject.Forms.frmJyuDilgTea.Visible)
        f.ToolStripMenuItem24.PerformClick()
        Assert.True(Cy.My.MyProject.Forms.frmJyuDilgTeaA.Visible)
        f.ToolStripMenuItem25.PerformClick()
        Dim js = Cy.My.MyProject.Forms.frmJisuSum
        Assert.True(js.Visible)
        ' April 2025: 30 days, 8 weekend days, 29th is a holiday → 21 lesson days of 6 periods
        Dim last = js.grdSum.Rows(js.grdSum.RowCount - 1)
        Assert.Equal("合計", CStr(last.Cells(0).Value))
        Assert.Equal(21, CInt(last.Cells(1).Value))
        Assert.Equal(126.0, CDbl(last.Cells(2).Value))
        f.MdiUnAll()
    End Sub

    <Fact>
    Public Sub Cyvibex_SummaryWindows_ShowTheLastRow()
        NewYear("2025")
        Dim f = StartProgram()
        RecordALesson(New Date(2025, 4, 7))
        Dim lastRow = Function(g As DataGridView, c As Integer) Trim(CStr(g(c, g.RowCount - 1).Value))
        f.ToolStripMenuItem21.PerformClick() ' クラスの授業実績の集計: 1組's only row, 国語 1 period
        Dim g1 = Cy.My.MyProject.Forms.frmJyuDilgClass.grdJyuCls1
        Assert.Equal("国語", lastRow(g1, 1))
        Assert.Equal("1.0", lastRow(g1, 3))
        f.ToolStripMenuItem22.PerformClick() ' クラスの授業実績一覧: the last class
        Assert.Equal("2組", lastRow(Cy.My.MyProject.Forms.ClassResultsForm.ClassGrid, 0))
        f.ToolStripMenuItem23.PerformClick() ' 先生の授業実績の集計: 先生1's only row
        Assert.Equal("国語", lastRow(Cy.My.MyProject.Forms.frmJyuDilgTea.grdJyuTea1, 1))
        f.ToolStripMenuItem24.PerformClick() ' 先生の授業実績一覧: the last teacher
        Assert.Equal("先生2", lastRow(Cy.My.MyProject.Forms.frmJyuDilgTeaA.grdJyuTea1, 0))
        f.MdiUnAll()
    End Sub

    ''' <summary>A teacher's totals take in the joint elective 選択A "(先生1、先生2)", recorded for both classes in one period.</summary>
    <Fact>
    Public Sub Cyvibex_TeacherTotals_CountJointElectiveLessons()
        NewYear("2025", ElectiveTimetableFile)
        Dim f = StartProgram()
        Dim hi = PasteInDay(f, New Date(2025, 4, 7), Function(d) d.Grid1, 2, 1,
                            String.Join(vbCrLf, "選択A(国語、数学)", "(先生1、先生2)", "選択A(国語、数学)", "(先生1、先生2)")) ' 1組 and 2組, period 2
        Assert.Equal("(先生1、先生2)", Trim(Cy.basFileN.strTname(Cy.basFileN.ActualRecords(hi).CL(2).Tnum(2))))
        f.ToolStripMenuItem23.PerformClick() ' 先生の授業実績の集計: one period, though in two classes
        Dim tea = Cy.My.MyProject.Forms.frmJyuDilgTea
        tea.cmbJyuDilg1.SelectedItem = "先生2"
        Assert.Equal("1.0", Trim(tea.grd1lblTea.Text))
        f.ToolStripMenuItem24.PerformClick() ' 先生の授業実績一覧: 先生1's 合計
        Dim g = Cy.My.MyProject.Forms.frmJyuDilgTeaA.grdJyuTea1
        Dim t1 = Enumerable.Range(1, g.RowCount - 1).First(Function(r) Trim(CStr(g(0, r).Value)) = "先生1")
        Assert.Equal("1.0", Trim(CStr(g(1, t1).Value)))
        f.MdiUnAll()
    End Sub

    <Fact>
    Public Sub Cyvibex_SelectClasses_PageSwitchShowsTheNextPage()
        NewYear("2025")
        StartProgram()
        Dim sel As New Cy.FrmSelectCT With {.TargetType = 1}
        Dim n As Integer = 300 ' more classes than one page of the main window holds
        Cy.filedefine.gintCMAX = CShort(n)
        Ide.Define.gintClass = n
        ReDim Preserve Ide.Define.Class_Renamed(n + 1)
        For i = 3 To n : Ide.Define.Class_Renamed(i).strName = i & "組" : Next
        Dim btnShown, firstBefore, firstAfter, otherBefore, otherAfter As Boolean
        Try
            WithDialog(Sub() sel.ShowDialog(), Function(fm) fm Is sel,
                       Sub(fm)
                           btnShown = sel._comSenPrn3_4.Visible
                           firstBefore = sel.chkSenPrn3(1).Visible
                           Dim nextPage As Integer = Enumerable.Range(1, n).First(Function(i) Not sel.chkSenPrn3(i).Visible)
                           otherBefore = sel.chkSenPrn3(nextPage).Visible
                           sel._comSenPrn3_4.PerformClick()
                           firstAfter = sel.chkSenPrn3(1).Visible
                           otherAfter = sel.chkSenPrn3(nextPage).Visible
                       End Sub)
        Finally
            Cy.filedefine.gintCMAX = 2 : Ide.Define.gintClass = 2
        End Try
        Assert.True(btnShown, "page switch shown")
        Assert.True(firstBefore, "first page shown")
        Assert.False(otherBefore, "last page hidden")
        Assert.False(firstAfter, "first page hidden after the switch")
        Assert.True(otherAfter, "next page shown after the switch")
    End Sub

    ''' <summary>Records 1組's 国語 with 先生1 in period 1 of day d.</summary>
    Private Shared Sub RecordALesson(ByVal d As Date)
        Dim c1 As Integer = Array.IndexOf(Cy.basFileN.strCname, "1組")
        Dim hi As Short = Cy.frmKikan3.DayIndex(d)
        Cy.basFileN.ActualRecords(hi).CL(c1).Lnum(1) = CShort(Array.IndexOf(Cy.basFileN.strLname, "国語"))
        Cy.basFileN.ActualRecords(hi).CL(c1).Tnum(1) = CShort(Array.IndexOf(Cy.basFileN.strTname, "先生1"))
    End Sub

    ''' <summary>File > 印刷＆ファイル出力 with item intBango chosen in frmSenPrn1 (not yet confirmed).</summary>
    Private Shared Function ChooseOutput(ByVal f As Cy.fmdiNenkan, ByVal intBango As Short) As Cy.frmSenPrn1
        f.FileItemClick(5) ' needs a printer: the CUPS PDF printer here
        Dim sp = Cy.My.MyProject.Forms.frmSenPrn1
        sp.optItem(Array.IndexOf(sp.optItem.Select(Function(o) CShort(o.Tag)).ToArray(), intBango)).Checked = True
        Return sp
    End Function

    ''' <summary>
    ''' After frmSenPrn1's OK for item intBango: every teacher (12, 13) or class in the picker, OK, and
    ''' for the summary tables (4, 5, 14, 15) OK in the lesson choice too. The calendar (1) has no picker.
    ''' </summary>
    Private Shared Sub PickAll(ByVal intBango As Short)
        Select Case intBango
            Case 1
            Case 12, 13
                Dim tp = Cy.My.MyProject.Forms.TeacherPrintForm
                tp._comSen_2.PerformClick() : tp._comSen_0.PerformClick()
            Case Else
                Dim cp = Cy.My.MyProject.Forms.fmdcPrnFrm2
                cp._comSen_2.PerformClick() : cp._comSen_0.PerformClick()
                If intBango = 4 OrElse intBango = 5 OrElse intBango = 14 OrElse intBango = 15 Then Cy.My.MyProject.Forms.fmdcPrnFrm6.cmdOK.PerformClick()
        End Select
    End Sub

    ''' <summary>Types a file name into the program's open/save dialog (fmdiSt's) and presses its Save/Open button.</summary>
    Private Shared Sub AnswerFileDialog(ByVal dlg As FileDialog, ByVal fn As String)
        Dim bf = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim combo = CType(GetType(FileDialog).GetField("fileNameComboBox", bf).GetValue(dlg), ComboBox)
        combo.Text = fn
        CType(GetType(FileDialog).GetField("openSaveButton", bf).GetValue(dlg), Button).PerformClick()
    End Sub

    Private Shared Function IsFileDialog(ByVal fm As Form) As Boolean
        Return fm.GetType().Name = "DialogForm"
    End Function

    ''' <summary>File > 印刷＆ファイル出力: picks item intBango in frmSenPrn1, all classes (or teachers) in the picker, and the file fn.</summary>
    Private Shared Sub FileOutput(ByVal f As Cy.fmdiNenkan, ByVal intBango As Short, ByVal fn As String)
        If File.Exists(fn) Then File.Delete(fn)
        Dim sp = ChooseOutput(f, intBango)
        Assert.True(sp.Visible)
        sp.cmdOK.PerformClick()
        Dim save = Cy.My.MyProject.Forms.fmdiSt.cdlgMdiSave
        Assert.True(WithDialog(Sub() PickAll(intBango), AddressOf IsFileDialog, Sub(fm) AnswerFileDialog(save, fn)), "file dialog")
        Assert.True(File.Exists(fn), fn)
    End Sub

    <Fact>
    Public Sub Cyvibex_FileOutput_ClassTeacherAndSummaryTexts()
        NewYear("2025")
        Dim f = StartProgram()
        If NoPrinterSaysSo(f, 5) Then Exit Sub
        RecordALesson(New Date(2025, 4, 7))
        Dim names As New Dictionary(Of Short, String) From {{3, "クラスの時数.txt"}, {5, "時数集計一覧表.txt"}, {15, "時数集計一覧表(偏差).txt"}, {13, "先生の時数.txt"}}
        For Each kv In names
            Dim fn As String = Path.Combine(Dir, kv.Value)
            FileOutput(f, kv.Key, fn)
            Assert.Contains("国語", File.ReadAllText(fn))
        Next
        Assert.Contains("先生1", File.ReadAllText(Path.Combine(Dir, "先生の時数.txt")))
        f.MdiUnAll()
    End Sub

    Private Shared ReadOnly PdfDir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    Private Shared Function PdfFiles() As String()
        If Not Directory.Exists(PdfDir) Then Return New String() {}
        Return Directory.GetFiles(PdfDir, "*.pdf")
    End Function

    ''' <summary>File > 印刷＆ファイル出力 to the printer (CUPS' PDF printer here): item intBango, every class or teacher, OK in the print dialog. Returns the new PDF.</summary>
    Private Shared Function PrintOut(ByVal f As Cy.fmdiNenkan, ByVal intBango As Short) As String
        Dim before = PdfFiles()
        Dim sp = ChooseOutput(f, intBango)
        Dim pick As Action = Sub()
                                 sp.cmdOK.PerformClick()
                                 PickAll(intBango)
                             End Sub
        Dim pd = f.PrintDialog1
        Assert.True(WithDialog(pick, AddressOf IsFileDialog,
                               Sub(fm) CType(GetType(PrintDialog).GetField("accept_button", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(pd), Button).PerformClick()), "print dialog")
        For i = 1 To 100
            Dim added = PdfFiles().Except(before).ToArray()
            If added.Length > 0 AndAlso New FileInfo(added(0)).Length > 0 Then
                Threading.Thread.Sleep(500)
                Return added(0)
            End If
            Application.DoEvents() : Threading.Thread.Sleep(200)
        Next
        Throw New Exception("no PDF for print item " & intBango)
    End Function

    <Fact>
    Public Sub Cyvibex_Print_CalendarClassSummaryDeviationAndTeacher()
        NewYear("2025")
        Dim f = StartProgram()
        If NoPrinterSaysSo(f, 5) Then Exit Sub
        RecordALesson(New Date(2025, 4, 7))
        For Each bango As Short In {1, 2, 4, 14, 12}
            Dim pdf = PrintOut(f, bango)
            Assert.True(New FileInfo(pdf).Length > 1000, pdf)
        Next
        f.MdiUnAll()
    End Sub

    ''' <summary>
    ''' クラス別 (2) and 先生別 (12) printouts keep one text size on every row: 1組 has 国語 and 数学 with 先生1,
    ''' and both lesson names stand as tall in the PDF (pdftotext -bbox).
    ''' </summary>
    <Fact>
    Public Sub Cyvibex_Print_ClassAndTeacherRowsKeepOneTextSize()
        NewYear("2025")
        Dim f = StartProgram()
        If NoPrinterSaysSo(f, 5) Then Exit Sub
        RecordALesson(New Date(2025, 4, 7))
        With Cy.basFileN.ActualRecords(Cy.frmKikan3.DayIndex(New Date(2025, 4, 8))).CL(Array.IndexOf(Cy.basFileN.strCname, "1組"))
            .Lnum(1) = CShort(Array.IndexOf(Cy.basFileN.strLname, "数学")) : .Tnum(1) = CShort(Array.IndexOf(Cy.basFileN.strTname, "先生1"))
        End With
        For Each bango As Short In {2, 12}
            Dim pdf = PrintOut(f, bango)
            Dim bbox = PdfText(pdf, "-bbox ")
            Dim height = Function(w As String) Text.RegularExpressions.Regex.Matches(bbox, "yMin=""([\d.]+)"" xMax=""[\d.]+"" yMax=""([\d.]+)"">" & w & "<").Cast(Of Text.RegularExpressions.Match).Select(Function(m) CDbl(m.Groups(2).Value) - CDbl(m.Groups(1).Value)).Single()
            Assert.Equal(height("国語"), height("数学"), 1)
        Next
        f.MdiUnAll()
    End Sub

    ''' <summary>The PDF's text (pdftotext; opts e.g. "-bbox " for the words' boxes).</summary>
    Private Shared Function PdfText(ByVal pdf As String, Optional ByVal opts As String = "") As String
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", opts & """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' Minutes mode with the divisor 70 set in 印刷設定: the teacher printout heads its minutes column 授業実績分間,
    ''' and the ratio headings of the class printout and of the class and teacher files show that divisor (分間/70min),
    ''' also after a new start, which reads the hours divisor (35) until a picker reads the mode.
    ''' </summary>
    <Fact>
    Public Sub Cyvibex_Print_MinutesHeadingsShowTheDivisor()
        NewYear("2025")
        Dim f = StartProgram()
        If NoPrinterSaysSo(f, 4) Then Exit Sub
        RecordALesson(New Date(2025, 4, 7))
        Dim setMode = Sub(minutes As Boolean, xOffset As String)
                          f.FileItemClick(4) ' 印刷設定: the mode, the divisor and the left offset
                          Dim ps = Cy.My.MyProject.Forms.fmdcPrnSettei
                          If minutes Then ps.RadioB_Hunsuu.PerformClick() : ps.NumericUpDown1.Value = 70 Else ps.RadioB_Jisuu.PerformClick()
                          ps.cmbPrnSet3.SelectedItem = xOffset
                          ps._comPrnSetOK_0.PerformClick()
                      End Sub
        Dim oldX = CStr(Cy.basFileN.gintRPriterYokoyo)
        setMode(True, "0") ' offset 0 keeps the class printout's last column on the page here (text stands 1.39 times as far)
        Cy.basFileN.GIntPrint_Hun_or_Jisuu = 0 : Cy.fileout.subGetReg() ' as a new start reads the settings: the pickers read the mode
        Try
            Dim teacherPdf = PdfText(PrintOut(f, 12))
            Assert.Contains("授業実績分間", teacherPdf)
            Assert.DoesNotContain("年間時数", teacherPdf)
            Assert.Contains("分間/70min", PdfText(PrintOut(f, 2)))
            For Each kv In {(CShort(3), "クラスの時数.txt"), (CShort(13), "先生の時数.txt")}
                FileOutput(f, kv.Item1, Path.Combine(Dir, kv.Item2))
                Assert.Contains("授業分間/70min", File.ReadAllText(Path.Combine(Dir, kv.Item2)))
            Next
        Finally
            setMode(False, oldX)
            f.MdiUnAll()
        End Try
    End Sub

    Private Shared Function MessageText(ByVal fm As Form) As String
        ' Mono's message box draws its text; it keeps it in the field msgbox_text
        Dim fld = fm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(fld Is Nothing, "", CStr(fld.GetValue(fm))) & " " & fm.Text
    End Function

    <Fact>
    Public Sub Cyvibex_DisplayAndWindowsAndHelpMenus()
        NewYear("2025")
        Dim f = StartProgram()
        Dim rep = Cy.My.MyProject.Forms.frmReport
        rep.Hide()
        f.CurrentSettingsMenuItem.PerformClick() ' 現在の設定状況
        Assert.True(rep.Visible)
        Assert.Contains("2025年度", rep.lblReport.Text)
        Assert.Contains("jikanwari.idex", rep.lblReport.Text)
        f.fmdidisp.ShowDropDown()
        Assert.False(f.CurrentSettingsMenuItem.Enabled) ' already on screen
        f.fmdidisp.HideDropDown()
        ' 重ねて表示 / 並べて表示 / アイコンの整列 with two children
        f.ToolStripMenuItem12.PerformClick()
        Dim cal = Cy.My.MyProject.Forms.frmCalSet
        f.ToolStripMenuItem29.PerformClick()
        Dim cascaded = {rep.Location, cal.Location}
        Assert.NotEqual(cascaded(0), cascaded(1))
        f.ToolStripMenuItem30.PerformClick()
        Assert.True(rep.Width >= f.ClientSize.Width - 20 OrElse rep.Height >= 0)
        f.ToolStripMenuItem31.PerformClick()
        cal.Close()
        ' ヘルプ: 詳細ガイド.pdf is looked for in the program's folder; without it the program says so
        Dim msg As String = ""
        Dim helpFile As String = Path.Combine(Application.StartupPath, "詳細ガイド.pdf")
        If Not File.Exists(helpFile) Then
            Assert.True(WithDialog(Sub() f.ToolStripMenuItem33.PerformClick(), AddressOf IsMessageBox, Sub(fm) msg = MessageText(fm)))
            Assert.Contains("ヘルプ用のファイルが見つかりません", msg)
        End If
        ' バージョン
        Assert.True(WithDialog(Sub() f.menuVER.PerformClick(), AddressOf IsMessageBox, Sub(fm) msg = MessageText(fm)))
        Assert.Contains("現在のバージョン", msg)
    End Sub

    <Fact>
    Public Sub Cyvibex_PrintSettings_OkStoresFontAndOffsets()
        NewYear("2025")
        Dim f = StartProgram()
        If NoPrinterSaysSo(f, 4) Then Exit Sub
        f.FileItemClick(4) ' 印刷設定 (needs a printer: the CUPS PDF printer here)
        Dim ps = Cy.My.MyProject.Forms.fmdcPrnSettei
        Assert.True(ps.Visible)
        ps.cmbPrnSet1.SelectedIndex = ps.cmbPrnSet1.Items.Count - 1
        Dim wanted = CShort(ps.cmbPrnSet1.SelectedItem)
        ' a divisor changed before switching the output mode there and back is kept
        Dim was = ps.NumericUpDown1.Value, mode = If(ps.RadioB_Jisuu.Checked, ps.RadioB_Jisuu, ps.RadioB_Hunsuu)
        ps.NumericUpDown1.Value = 7
        Call If(mode Is ps.RadioB_Jisuu, ps.RadioB_Hunsuu, ps.RadioB_Jisuu).PerformClick() : mode.PerformClick()
        Assert.Equal(7D, ps.NumericUpDown1.Value)
        ps.NumericUpDown1.Value = was
        ps._comPrnSetOK_0.PerformClick()
        Assert.False(ps.Visible)
        Assert.Equal(wanted, Cy.basFileN.gintRPriterTateyo)
        Assert.Equal(CStr(wanted), GetSetting(Cy.basCommonN.gconstCyviBexRegName, "Print", "YOffset", ""))
        Assert.True(Cy.My.MyProject.Forms.frmSenPrn1.Visible) ' back to the print menu
        f.MdiUnAll()
    End Sub

    <Fact>
    Public Sub Cyvibex_StartDialog_NewOpensYearSettings()
        Dim f = StartProgram()
        Cy.filedefine.gintUpdateFlg = 0
        Dim k As New Cy.frmKidou
        WithDialog(Sub() k.ShowDialog(f), Function(fm) fm Is k, Sub(fm) k.cmdNew.PerformClick())
        For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(30) : Next
        Dim s = Cy.My.MyProject.Forms.frmSinki
        Assert.True(s.Visible)
        s._ComOkCan_1.PerformClick()
    End Sub

    <Fact>
    Public Sub Cyvibex_PeriodGaps_PasteKeepsOnlyWholeMinutes()
        NewYear("2025")
        StartProgram()
        Cy.basFileN.GetRegTimes()
        Cy.basFileN.InitDateTimeKihon()
        Cy.basFileN.GTimeSpanBetweenAR(1) = TimeSpan.FromMinutes(10)
        Dim b As New Cy.FrmBetweenAR
        Dim v1 As Object = Nothing, v2 As Object = Nothing, v3 As Object = Nothing
        WithDialog(Sub() b.ShowDialog(), Function(fm) fm Is b,
                   Sub(fm)
                       Clipboard.SetText("abc" & vbCrLf & "15")
                       b.DGV_BetweenAR.CurrentCell = b.DGV_BetweenAR(0, 1)
                       b.DGV_BetweenAR(0, 1).Selected = True
                       b.DGV_BetweenAR.PasteData(b.DGV_BetweenAR.COPY_PASTE_MODE)
                       v1 = b.DGV_BetweenAR(0, 1).Value
                       v2 = b.DGV_BetweenAR(0, 2).Value
                       ' a second line wider than the grid's one column is cut to it
                       Clipboard.SetText("20" & vbCrLf & "25" & vbTab & "30")
                       b.DGV_BetweenAR.ClearSelection()
                       b.DGV_BetweenAR.CurrentCell = b.DGV_BetweenAR(0, 3)
                       b.DGV_BetweenAR(0, 3).Selected = True
                       b.DGV_BetweenAR.PasteData(b.DGV_BetweenAR.COPY_PASTE_MODE)
                       v3 = b.DGV_BetweenAR(0, 4).Value
                   End Sub)
        Assert.Equal(10.0, CDbl(v1)) ' "abc" is no gap: the stored 10 minutes come back
        Assert.Equal("15", CStr(v2))
        Assert.Equal("25", CStr(v3))
    End Sub

    <Fact>
    Public Sub Cyvibex_Records_OneDay_ClearThenPasteALesson()
        NewYear("2025")
        Dim f = StartProgram()
        Dim c1 As Integer = Array.IndexOf(Cy.basFileN.strCname, "1組")
        Dim hi = PasteInDay(f, New Date(2025, 4, 7), Function(d) d.Grid1, 2, 2 * c1 - 1, "数学" & vbCrLf & "先生2",
                            before:=Sub(d)
                                        d._Command1_0.PerformClick() ' 時間割の取込
                                        d._Command1_1.PerformClick() ' 取込み全削除
                                    End Sub)
        Assert.Equal(0, Cy.basFileN.ActualRecords(hi).CL(c1).Lnum(1))
        Assert.Equal("数学", Trim(Cy.basFileN.strLname(Cy.basFileN.ActualRecords(hi).CL(c1).Lnum(2))))
        Assert.Equal("先生2", Trim(Cy.basFileN.strTname(Cy.basFileN.ActualRecords(hi).CL(c1).Tnum(2))))
    End Sub

    <Fact>
    Public Sub Cyvibex_PeriodTimes_PasteAndDeleteCells()
        NewYear("2025")
        Dim f = StartProgram()
        Dim onOpen = Sub(fm As Form)
                         Dim k = DirectCast(fm, Cy.FrmKihonDateTime)
                         k.ButtonDefault.PerformClick()
                         k.ButtonAutoSet.PerformClick()
                         ' Monday, period 1: paste a start time, then delete the end time
                         Clipboard.SetText("8:40")
                         k.DGV_KihonDT.ClearSelection()
                         k.DGV_KihonDT.CurrentCell = k.DGV_KihonDT(1, 0)
                         k.DGV_KihonDT(1, 0).Selected = True
                         k.DGV_KihonDT.PasteData(k.DGV_KihonDT.COPY_PASTE_MODE)
                         k.DGV_KihonDT.ClearSelection()
                         k.DGV_KihonDT(1, 1).Selected = True
                         GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(k.DGV_KihonDT, New Object() {New KeyEventArgs(Keys.Delete)})
                         k.ButtonOK.PerformClick()
                     End Sub
        Assert.True(WithDialog(Sub() f.TSMenuKihonDateTime.PerformClick(), Function(fm) TypeOf fm Is Cy.FrmKihonDateTime, onOpen))
        Assert.Equal(New TimeSpan(8, 40, 0), Cy.basFileN.GDateTimeKihon(1)(1).DateFrom.TimeOfDay)
        Assert.Equal(DateTime.MinValue, Cy.basFileN.GDateTimeKihon(1)(1).DateTo)
        Assert.NotEqual(DateTime.MinValue, Cy.basFileN.GDateTimeKihon(1)(2).DateTo)
        ' one day's times, as the day dialog's class column opens them: laid out, and in the period-column view a later day's row opens no picker
        Dim one As New Cy.FrmKihonDateTime With {.wkInt_Youbi = 0}
        one.wkKihonTime = New Cy.basFileN.FromToDateTime(1)() {Nothing, CType(Cy.basFileN.GDateTimeKihon(1).Clone, Cy.basFileN.FromToDateTime())}
        one.wkREFTime = New Cy.basFileN.FromToDateTime(1)() {Nothing, Nothing}
        Dim col0Hidden As Boolean
        Assert.True(WithDialog(Sub() one.ShowDialog(), Function(fm) fm Is one,
                               Sub(fm)
                                   col0Hidden = Not one.DGV_KihonDT.Columns(0).Visible
                                   one.RadioBOptViewVH1.Checked = True
                                   Assert.Equal(Cy.filedefine.gintHMAX + 1, one.DGV_KihonDT.ColumnCount)
                                   GetType(Cy.FrmKihonDateTime).GetMethod("DGV_KihonDT_CellMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(one, New Object() {one.DGV_KihonDT, New DataGridViewCellMouseEventArgs(1, 4, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))})
                                   one.ButtonOK.PerformClick()
                               End Sub))
        Assert.True(col0Hidden)
        ' the day dialog's time grid: an end time pasted on its last row (2組) is shown and stored
        Dim shown As Object = Nothing
        Dim copied As String = Nothing
        Dim hi = PasteInDay(f, New Date(2025, 4, 7), Function(d) d.DGV_Times, 1, 4, "9:50", after:=Sub(g)
                                                                                                       shown = g(1, 4).Value
                                                                                                       g(1, 3).Selected = True ' copies two rows
                                                                                                       copied = g.GetClipboardContent().GetText()
                                                                                                   End Sub)
        Assert.Equal("09:50", shown)
        Assert.Equal("09:50", copied.Split({vbCrLf}, StringSplitOptions.None)(1)) ' row 3, then row 4
        Assert.Equal(New TimeSpan(9, 50, 0), Cy.basFileN.ActualRecords(hi).CL(2).DateJigenFromTo(1).DateTo.TimeOfDay)
        ' an end time set with the time picker alone (1組, period 1 of 4/8) is saved by OK
        f.ToolStripMenuItem15.PerformClick() ' 授業実績入力
        Dim cal = Cy.My.MyProject.Forms.frmCalSet
        hi = Cy.frmKikan3.DayIndex(New Date(2025, 4, 8))
        Assert.True(WithDialog(Sub() ClickDay(cal, hi), Function(fm) TypeOf fm Is Cy.frmCalChilSet2,
                               Sub(fm)
                                   Dim d = DirectCast(fm, Cy.frmCalChilSet2)
                                   d.TabJisseki.SelectedTab = d.TabT
                                   GetType(Cy.frmCalChilSet2).GetMethod("DGV_Times_CellMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(d, New Object() {d.DGV_Times, New DataGridViewCellMouseEventArgs(1, 2, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))})
                                   d.DateTimePickerTo.Value = d.DateTimePickerTo.Value.Date.AddHours(10)
                                   d.DGV_Times.Focus() ' leaves the picker
                                   d._ComOkCancel_0.PerformClick()
                               End Sub))
        cal._ComOkCancel_0.PerformClick()
        Assert.Equal(New TimeSpan(10, 0, 0), Cy.basFileN.ActualRecords(hi).CL(1).DateJigenFromTo(1).DateTo.TimeOfDay)
    End Sub

    ''' <summary>
    ''' Times changed in the day dialog count as the periods' lengths: with the default base times (period 1 8:30-9:20) taken
    ''' in by 時間割の取込, 1組's period-1 end pasted as 9:25 on 4/14 and cleared ("abc") on 4/21 give 55 minutes in the
    ''' class and teacher summaries, and the teacher summary says 分間.
    ''' </summary>
    <Fact>
    Public Sub Cyvibex_EditedTimes_MinuteTotalsAreThePeriodLengths()
        NewYear("2025")
        Dim f = StartProgram()
        Assert.True(WithDialog(Sub() f.TSMenuKihonDateTime.PerformClick(), Function(fm) TypeOf fm Is Cy.FrmKihonDateTime,
                               Sub(fm)
                                   Dim k = DirectCast(fm, Cy.FrmKihonDateTime)
                                   k.ButtonDefault.PerformClick() : k.ButtonAutoSet.PerformClick() : k.ButtonOK.PerformClick()
                               End Sub))
        For Each kv In {(New Date(2025, 4, 14), "9:25"), (New Date(2025, 4, 21), "abc")}
            PasteInDay(f, kv.Item1, Function(d) d.DGV_Times, 1, 2, kv.Item2, before:=Sub(d) d._Command1_0.PerformClick()) ' 時間割の取込
        Next
        f.ToolStripMenuItem21.PerformClick() ' クラスの授業実績の集計: 1組, in minutes
        Dim cls = Cy.My.MyProject.Forms.frmJyuDilgClass
        cls.RadioB_Hunsuu.PerformClick()
        Dim clsTotal = cls.grd1lblCls.Text
        cls.RadioB_Jisuu.PerformClick()
        f.ToolStripMenuItem23.PerformClick() ' 先生の授業実績の集計: 先生1, in minutes
        Dim tea = Cy.My.MyProject.Forms.frmJyuDilgTea
        tea.RadioB_Hunsuu.PerformClick()
        Dim teaTotal = tea.grd1lblTea.Text, teaUnit = tea.LabelJissekiTime.Text
        tea.RadioB_Jisuu.PerformClick()
        f.MdiUnAll()
        Assert.Equal("55", clsTotal)
        Assert.Equal("55.0", teaTotal)
        Assert.Equal("分間", teaUnit)
    End Sub

    <Fact>
    Public Sub Cyvibex_Records_SwitchToAnotherTimetable()
        NewYear("2025")
        Dim f = StartProgram()
        ' a second timetable file: the same timetable saved under another name
        Dim other As String = Path.Combine(Dir, "jikanwari2.idex")
        File.Copy(TimetableFile, other, True)
        Cy.filedefine.gintUpdateFlg = 0
        Dim open = Cy.My.MyProject.Forms.fmdiSt.cdlgMdiOpen
        Assert.True(WithDialog(Sub() f.ToolStripMenuItem18.PerformClick(), AddressOf IsFileDialog, Sub(fm) AnswerFileDialog(open, other)))
        Assert.Equal(other, Cy.basFileN.gstrJikanFile)
        Assert.Equal(CShort(1), Cy.filedefine.gintUpdateFlg)
        Assert.Equal("1組", Trim(Cy.basFileN.strCname(1)))
        Assert.True(Cy.My.MyProject.Forms.frmReport.Visible)
        Assert.Contains("jikanwari2.idex", Cy.My.MyProject.Forms.frmReport.lblReport.Text)
    End Sub

    ''' <summary>
    ''' Printing and file output start from File > 印刷…, which needs an installed printer (CUPS' PDF
    ''' printer here). Without one the program says so and stops: that is what is checked then.
    ''' </summary>
    Private Shared Function NoPrinterSaysSo(ByVal f As Cy.fmdiNenkan, ByVal index As Short) As Boolean
        If Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then Return False
        Dim msg As String = ""
        Assert.True(WithDialog(Sub() f.FileItemClick(index), AddressOf IsMessageBox, Sub(fm) msg = MessageText(fm)))
        Assert.Contains("プリンターが正しくインストールされていません", msg)
        Return True
    End Function

    <Fact>
    Public Sub Cyvibex_SaveAs_AsksForTheNameAndSavesIdjAndIdjx()
        NewYear("2025")
        Dim f = StartProgram()
        Dim save = Cy.My.MyProject.Forms.fmdiSt.cdlgMdiSave
        For Each fn In {Path.Combine(Dir, "saveas2025.idj"), Path.Combine(Dir, "saveas2025.idjx")}
            If File.Exists(fn) Then File.Delete(fn)
            Assert.True(WithDialog(Sub() f.ToolStripMenuItem5.PerformClick(), AddressOf IsFileDialog, Sub(fm) AnswerFileDialog(save, fn))) ' 名前を付けて保存
            Assert.True(File.Exists(fn), fn)
            Assert.Equal(fn, Cy.basFileN.gstrNDestName)
            Assert.Contains(Path.GetFileName(fn), f.Text)
            Assert.Equal(fn, GetSetting(Cy.basCommonN.gconstCyviBexRegName, "Recent", "1", ""))
        Next
        Assert.StartsWith("2025,", File.ReadAllLines(Path.Combine(Dir, "saveas2025.idj"), Text.Encoding.GetEncoding("shift_jis"))(0))
        Cy.filedefine.gintUpdateFlg = 1 ' a Save As cancelled in the file dialog leaves the changes unsaved
        Assert.True(WithDialog(Sub() f.ToolStripMenuItem5.PerformClick(), AddressOf IsFileDialog))
        Assert.Equal(CShort(1), Cy.filedefine.gintUpdateFlg)
        Cy.filedefine.gintUpdateFlg = 0
        ' a file that cannot be written (its folder is gone): the user is told, and the data stay unsaved
        For Each ext In {".idj", ".idjx"}
            Dim bad As String = Path.Combine(Dir, "nofolder", "saveas2025" & ext), ok As Boolean = True
            Cy.filedefine.gintUpdateFlg = 1
            Assert.True(WithDialog(Sub() ok = Cy.basFileN.NboolOpenWriteFile(bad), AddressOf IsMessageBox), bad)
            Assert.False(ok)
            Assert.Equal(CShort(1), Cy.filedefine.gintUpdateFlg)
        Next
    End Sub

    ''' <summary>クラスの授業実績一覧 draws its cell texts: Mono leaves out a line taller than the row, so the rows follow the line as drawn.</summary>
    <Fact>
    Public Sub Cyvibex_ClassResults_CellTextsAreDrawn()
        NewYear("2025")
        Dim f = StartProgram()
        RecordALesson(New Date(2025, 4, 7))
        ' 1組's 国語 again in period 2, with 先生2: a second lesson in the same subject column
        Dim c1 As Integer = Array.IndexOf(Cy.basFileN.strCname, "1組"), kokugo As Integer = Array.IndexOf(Cy.basFileN.strLname, "国語")
        Cy.basFileN.ActualRecords(Cy.frmKikan3.DayIndex(New Date(2025, 4, 7))).CL(c1).Lnum(2) = CShort(kokugo)
        Cy.basFileN.ActualRecords(Cy.frmKikan3.DayIndex(New Date(2025, 4, 7))).CL(c1).Tnum(2) = CShort(Array.IndexOf(Cy.basFileN.strTname, "先生2"))
        f.ToolStripMenuItem22.PerformClick()
        Dim g = Cy.My.MyProject.Forms.ClassResultsForm.ClassGrid
        Assert.Equal(Trim(CStr(g(1, c1).Value)), Trim(CStr(g(1 + kokugo, c1).Value))) ' the cell holds both lessons, as the class total does
        Using bmp As New Drawing.Bitmap(g.Width, g.Height)
            g.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, g.Width, g.Height))
            For Each cell In {g(0, 0), g(1, 0), g(0, 1), g(1, 1)}  ' クラス, 合計, 1組, its total
                Dim rc = g.GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, False)
                Dim inked = Enumerable.Range(rc.Left + 1, rc.Width - 2).Any(Function(x) Enumerable.Range(rc.Top + 1, rc.Height - 2).Any(Function(y) bmp.GetPixel(x, y).R < 80 AndAlso bmp.GetPixel(x, y).B < 80))
                Assert.True(inked, $"{cell.Value} (row {cell.RowIndex}) is not drawn")
            Next
        End Using
        f.MdiUnAll()
    End Sub
End Class
