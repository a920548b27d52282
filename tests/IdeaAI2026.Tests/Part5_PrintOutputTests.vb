Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit
Imports IdeaAI2026

''' <summary>
''' Part 5, print and output (issue 10): text/CSV output through PrnSet1 and prin's file branch,
''' HTML output through PrnSet2's caption and CDLinsatu, the
''' settings export/import (.idptset) and printing to the CUPS-PDF printer. The tests start behind
''' the licence check: they create mdi2020.Instance and fill a small timetable in memory.
''' </summary>
<Collection("IdeaAI2026 UI")>
Public Class Part5_PrintOutputTests
    Implements IDisposable

    ''' <summary>Puts the print switches back so the next test starts as the program does.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        prin.GBolTextFile = True
        prin.gintFileflg = 0
        prin.GBolPrinter = False
    End Sub

    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding("shift_jis")

    ''' <summary>The shared test timetable (one fixed lesson placed), made ready for the print code.</summary>
    Private Shared Sub MakeTimetable()
        TestTimetable.Make()
        prin.EncodeofSJis = Encoding.GetEncoding("shift-jis")   ' set by mdi2020_Load before Main
        prin.subGetReg(0)
        prin.GBolTextFile = False   ' no file dialog: the writers use the settings' scratch file
        prin.gintCLetters = 6
        ' the choice PrnFrm1/PrnFrm2/PrnFrm5 leave behind: everything ticked, in index order
        PrnFrmSel.FillWK(prin.gintPrnOptTeach, prin.WKintPrnOptTeach, Define.gintTeach, Enumerable.Range(1, Define.gintTeach).ToList())
        PrnFrmSel.FillWK(prin.gintPrnOptClass, prin.WKintPrnOptClass, Define.gintClass, Enumerable.Range(1, Define.gintClass).ToList())
        PrnFrmSel.FillWK(prin.gintPrnOptRoom, prin.WKintPrnOptRoom, Define.gintRoom, Enumerable.Range(1, Define.gintRoom).ToList())
        PrnFrmSel.FillWK(prin.gintPrnOptLesson, prin.WKintPrnOptLesson, Define.gintLesson, Enumerable.Range(1, Define.gintLesson).ToList())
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
        Assert.Contains("T1", txt)
        Assert.Contains("T2", txt)
        Assert.Equal(1, prin.gintFileflg)
    End Sub

    <Fact>
    Public Sub TextOutput_TeacherTimetable_OneBlockPerTeacher()
        MakeTimetable()
        ' What PrnFrm1's OK does after PrnSet1 chose 先生時間割 (4): CDLinsatu with the file flag.
        prin.GBolPrinter = True : prin.gintFileflg = 1 : prin.gintPrnBANGO = 4
        prin.CDLinsatu()
        Dim txt = ReadScratch()
        Assert.Contains("T1", txt)
        Assert.Contains("T2", txt)
        ' the placed lesson shows in its teacher's block
        Dim j1 = Define.JUGYO(1).CRLT(0)
        Dim block = txt.Substring(txt.IndexOf(Trim(Define.Teach(j1.intT).strName)))
        Assert.Contains(Trim(Define.Lesson(j1.intL).strName), block)
        PrnSet1.Instance.Close()
    End Sub

    <Fact>
    Public Sub TextOutput_SubjectList_WritesAfterRankFix()
        MakeTimetable()
        prin.gintLCflg(1) = 1
        ' 科目一覧 (12) reads InLesson2020(k).DDHH(day)(hour) for every period.
        prin.GBolPrinter = True : prin.gintFileflg = 1 : prin.gintPrnBANGO = 12
        prin.gintCSVTateFlg = 0 : prin.gintCSVALLFLG = 0
        prin2.prnLsnKekaRanF()
        Dim txt = ReadScratch()
        Assert.Contains("L1", txt)
        ' the fixed lesson J1 stands in its subject's row
        Assert.Contains("J1", txt)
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
        Assert.Contains("C1", html)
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
    Public Sub Print_TeacherTimetable_ToCupsPdf()
        MakeTimetable()
        Dim pdfDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before = If(Directory.Exists(pdfDir), Directory.GetFiles(pdfDir, "*.pdf").Length, 0)
        Dim doc = mdi2020.Instance.pdPrinter
        doc.PrinterSettings.PrinterName = "PDF"
        Assert.True(doc.PrinterSettings.IsValid, "the CUPS-PDF printer 'PDF' is not installed")
        prin.GBolPrinter = True : prin.gintFileflg = 0 : prin.gintPrnBANGO = 4
        prin.gintViewPage = 1 : prin.gintPrintRange = Drawing.Printing.PrintRange.AllPages
        Dim t = AutoCloseMessages()   ' 印刷が終了しました
        Try
            prin.sINSATU(0)
        Finally
            t.Stop()
        End Try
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
        Assert.Contains("<A NAME=""T1"">", html)
        PrnSet2.Instance.Close()
    End Sub
End Class
