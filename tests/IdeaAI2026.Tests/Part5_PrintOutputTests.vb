Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit
Imports IdeaAI2026

''' <summary>
''' Part 5, print and output (issue 10): text/CSV output through PrnSet1 and prin's file branch,
''' HTML output through PrnSet2's caption and CDLinsatu, the picture output of PrnPICS, the
''' settings export/import (.idptset) and printing to the CUPS-PDF printer. The tests start behind
''' the licence check: they create mdi2020.Instance and fill a small timetable in memory.
''' </summary>
<Collection("IdeaAI2026 UI")>
Public Class Part5_PrintOutputTests

    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding("shift_jis")

    ''' <summary>Two classes, two teachers, one room, one subject, 5 days x 6 periods, no lessons placed.</summary>
    Private Shared Sub MakeTimetable()
        Dim m = mdi2020.Instance
        prin.EncodeofSJis = Encoding.GetEncoding("shift-jis")   ' set by mdi2020_Load before Main
        MainAndSub.subInitTBL()
        Define.gintDay = 5 : Define.gintHour = 6
        For d As Integer = 1 To 5 : Define.gstrDay(d) = "月火水木金".Substring(d - 1, 1) : Next
        For h As Integer = 1 To 6 : Define.gstrHour(h) = CStr(h) : Next
        Define.gintClass = 2 : Define.gintTeach = 2 : Define.gintRoom = 1 : Define.gintLesson = 1
        ReDim Define.Class_Renamed(3) : Define.InitTbClass(Define.Class_Renamed)
        ReDim Define.Teach(3) : Define.InitTbTeach(Define.Teach)
        ReDim Define.Room(2) : Define.InitTbClass(Define.Room)
        ReDim Define.Lesson(2) : Define.InitTbLesson(Define.Lesson)
        Define.Class_Renamed(1).strName = "一年一組" : Define.Class_Renamed(2).strName = "一年二組"
        Define.Teach(1).strName = "山田先生" : Define.Teach(2).strName = "佐藤先生"
        Define.Room(1).strName = "理科室" : Define.Lesson(1).strName = "国語"
        For i As Integer = 1 To 2
            Define.Class_Renamed(i).strName1 = Define.Class_Renamed(i).strName : Define.Class_Renamed(i).strName2 = Define.Class_Renamed(i).strName
            Define.Teach(i).strName1 = Define.Teach(i).strName : Define.Teach(i).strName2 = Define.Teach(i).strName
        Next
        ReDim Define2.InClass2020(3) : ReDim Define2.InTeach2020(3) : ReDim Define2.InRoom2020(2) : ReDim Define2.InLesson2020(2)
        For i As Integer = 0 To 3
            Define2.InClass2020(i) = New Define2.TblIN2020(True)
            Define2.InTeach2020(i) = New Define2.TblIN2020(True)
            If i <= 2 Then Define2.InRoom2020(i) = New Define2.TblIN2020(True) : Define2.InLesson2020(i) = New Define2.TblIN2020(True)
        Next
        prin.subGetReg(0)
        prin.GBolTextFile = False   ' no file dialog: the writers use the settings' scratch file
        prin.gintCLetters = 6
        prin.gintLetters = 6
        ReDim prin.WKintPrnOptTeach(3) : ReDim prin.WKintPrnOptClass(3) : ReDim prin.WKintPrnOptRoom(2)
        For i As Integer = 1 To 2
            prin.WKintPrnOptTeach(i).iNum = i : prin.WKintPrnOptTeach(i).FLG = 1
            prin.WKintPrnOptClass(i).iNum = i : prin.WKintPrnOptClass(i).FLG = 1
        Next
        prin.WKintPrnOptTeach(0).iNum = 2 : prin.WKintPrnOptClass(0).iNum = 2
        prin.WKintPrnOptRoom(1).iNum = 1 : prin.WKintPrnOptRoom(0).iNum = 1
    End Sub

    ''' <summary>The file the writers get from fstrGetPathName while GBolTextFile is False.</summary>
    Private Shared Function ScratchFile() As String
        Return MainAndSub.fstrGetPathName(-8, "")
    End Function

    ''' <summary>The writers use FileOpen, which writes in the system code page.</summary>
    Private Shared Function ReadScratch() As String
        Return File.ReadAllText(ScratchFile(), Encoding.Default)
    End Function

    ''' <summary>Closes message boxes a code path opens, so the test goes on.</summary>
    Private Shared Function AutoCloseMessages() As Windows.Forms.Timer
        Dim t As New Windows.Forms.Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name.Contains("MessageBox") Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub TextOutput_PrnSet1_WritesTeacherNames()
        MakeTimetable()
        ' PrnSet1's output button for 先生名出力 (35) has no selection dialog: straight to the file branch.
        PrnSet1.Instance.OutputFile(35)
        Dim txt = ReadScratch()
        Assert.Contains("山田先生", txt)
        Assert.Contains("佐藤先生", txt)
        Assert.Equal(1, prin.gintFileflg)
        PrnSet1.Instance.Close()
        Assert.Equal(0, prin.gintFileflg)
    End Sub

    <Fact>
    Public Sub TextOutput_TeacherTimetable_OneBlockPerTeacher()
        MakeTimetable()
        ' What PrnFrm1's OK does after PrnSet1 chose 先生時間割 (4): CDLinsatu with the file flag.
        prin.GBolPrinter = True : prin.gintFileflg = 1 : prin.gintPrnBANGO = 4
        prin.CDLinsatu()
        Dim txt = ReadScratch()
        Assert.Contains("山田先生", txt)
        Assert.Contains("佐藤先生", txt)
        PrnSet1.Instance.Close()
    End Sub

    <Fact>
    Public Sub TextOutput_SubjectList_WritesAfterRankFix()
        MakeTimetable()
        ReDim prin.WKintPrnOptLesson(2)
        prin.WKintPrnOptLesson(1).iNum = 1 : prin.WKintPrnOptLesson(0).iNum = 1
        prin.gintLCflg(1) = 1
        ' 科目一覧 (12) reads InLesson2020(k).DDHH(day)(hour) for every period.
        prin.GBolPrinter = True : prin.gintFileflg = 1 : prin.gintPrnBANGO = 12
        prin.gintCSVTateFlg = 0 : prin.gintCSVALLFLG = 0
        prin2.prnLsnKekaRanF()
        Dim txt = ReadScratch()
        Assert.Contains("国語", txt)
    End Sub

    <Fact>
    Public Sub HtmlOutput_ClassTimetable()
        MakeTimetable()
        Define.gstrHTMLHome = "index.html"
        Define.gstrHTMLSize = "+1"
        Define.gintFRAME = 0
        ' PrnSet2 opens PrnFrm2 with the caption "HTMLへ"; its OK runs CDLinsatu with output 15.
        prin.GBolPrinter = True : prin.gintFileflg = 0 : prin.gintPrnBANGO = 15
        prin.CDLinsatu()
        Dim html = ReadScratch()
        Assert.Contains("一年一組", html)
        Assert.Contains("index.html", html)
        Assert.Contains("size=""+1""", html)
        PrnSet2.Instance.Close()
    End Sub

    <Fact>
    Public Sub SettingsExport_ReadsTheSettingsThePrintCodeUses()
        ' The comment text is saved under the name subGetReg reads; the export must find it.
        SaveSetting("ideaAI2026T", "Print", "CMTTEXT", "part5-export")
        Dim exported = prin.GetStringRegPrin()
        Assert.Contains("Print,CMTTEXT,part5-export", exported)
    End Sub

    <Fact>
    Public Sub SettingsImport_IsWhatThePrintCodeThenReads()
        MakeTimetable()
        Dim reg = MainAndSub.gstrPrtReg
        File.WriteAllText(ScratchFile(), "Print" & reg & ",CMTTEXT,part5-import" & vbCrLf, Sjis)
        Dim t = AutoCloseMessages()
        Try
            prin.GetRegFromString_PrintCSVOUT()
        Finally
            t.Stop()
        End Try
        prin.subGetReg(0)
        Assert.Equal("part5-import", prin.gstrCMT)
    End Sub

    <Fact>
    Public Sub PictureOutput_PrnPICS_SavesBitmap()
        MakeTimetable()
        Dim f = PrnPICS.Instance
        f.Show()
        Application.DoEvents()
        File.WriteAllBytes(ScratchFile(), New Byte() {})
        GetType(PrnPICS).GetMethod("btnFileFind_Click", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(f, New Object() {f, EventArgs.Empty})
        Dim bytes = File.ReadAllBytes(ScratchFile())
        Assert.True(bytes.Length > 54)
        Assert.Equal(AscW("B"c), CInt(bytes(0)))
        Assert.Equal(AscW("M"c), CInt(bytes(1)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Print_TeacherTimetable_ToCupsPdf()
        MakeTimetable()
        Dim pdfDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before = If(Directory.Exists(pdfDir), Directory.GetFiles(pdfDir, "*.pdf").Length, 0)
        Dim doc = mdi2020.Instance.pdPrinter
        doc.PrinterSettings.PrinterName = "PDF"
        Assert.True(doc.PrinterSettings.IsValid, "the CUPS-PDF printer 'PDF' is not installed")
        prin.GBolPrinter = True : prin.gintFileflg = 0 : prin.gintPrnBANGO = 4
        prin.gintViewPage = 1 : prin.gintPrintRange = Drawing.Printing.PrintRange.AllPages
        prin.sINSATU(0)
        Dim deadline = Now.AddSeconds(30)
        Do While Now < deadline AndAlso (Not Directory.Exists(pdfDir) OrElse Directory.GetFiles(pdfDir, "*.pdf").Length <= before)
            Threading.Thread.Sleep(500)
        Loop
        Assert.True(Directory.GetFiles(pdfDir, "*.pdf").Length > before, "no PDF came out of CUPS")
    End Sub

    <Fact>
    Public Sub HtmlOutput_TeacherTimetable_QuotesAnchors()
        MakeTimetable()
        Define.gstrHTMLHome = "index.html" : Define.gstrHTMLSize = "+0" : Define.gintFRAME = 0
        prin.GBolPrinter = True : prin.gintFileflg = 0 : prin.gintPrnBANGO = 14
        prin.CDLinsatu()
        Dim html = ReadScratch()
        Assert.Contains("<A NAME=""TOP""></A>", html)
        Assert.Contains("<A NAME=""山田先生"">", html)
        PrnSet2.Instance.Close()
    End Sub
End Class
