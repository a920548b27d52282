Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports Xunit
Imports IdeaAI2026

''' <summary>
''' Print and output: text/CSV output through PrnSet1 and prin's file branch,
''' HTML output through PrnSet2's caption and CDLinsatu, the
''' settings export/import (.idptset), printing to the CUPS-PDF printer, the image output (prnPICS), PrnFrm1's
''' teacher order file, PrnSet's preview, the information window and the exam view. The tests start behind
''' the licence check: they create mdi2020.Instance and fill a small timetable in memory.
''' </summary>
<Collection("IdeaAI2026 UI")>
Public Class PrintOutputTests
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

    ''' <summary>
    ''' クラス名・教室名・科目名・先生名出力 (32 to 35) read back by the name import (subClassGet, subRoomGet,
    ''' subKamGet, subTeachGet): each colour and field comes back where it was.
    ''' </summary>
    <Fact>
    Public Sub TextOutput_NamesReadBack_KeepTheirColoursAndFields()
        MakeTimetable()
        Define.Class_Renamed(1).lngColor = 255
        Define.Room(1).lngColor = 65280 : Define.Room(1).strZoku3 = "担当" : Define.Room(1).strZoku4 = "属性"
        Define.Lesson(1).lngColor = 128
        Define.Teach(1).lngColor = 16711680 : Define.Teach(1).strZoku6 = "備考"
        Dim c = Define.gintClass, l = Define.gintLesson, t = Define.gintTeach
        PrnSet1.Instance.OutputFile(32)
        Using New BoxCloser()                                             ' the classes have no rooms of their names: No
            fileinout.subClassGet(ScratchFile(), 0)
        End Using
        Assert.Equal(255, Define.Class_Renamed(c + 1).lngColor)
        PrnSet1.Instance.OutputFile(33)
        Array.Clear(Define.Room, 0, Define.Room.Length) : Define.gintRoom = 0  ' a room already there by name is not read again
        fileinout.subRoomGet(ScratchFile())
        Assert.Equal(65280, Define.Room(1).lngColor)
        Assert.Equal("担当", Define.Room(1).strZoku3) : Assert.Equal("属性", Define.Room(1).strZoku4)
        PrnSet1.Instance.OutputFile(34)
        fileinout.subKamGet(ScratchFile())
        Assert.Equal(128, Define.Lesson(l + 1).lngColor)
        PrnSet1.Instance.OutputFile(35)
        fileinout.subTeachGet(ScratchFile())
        Assert.Equal("備考", Define.Teach(t + 1).strZoku6)
        Assert.Equal(16711680, Define.Teach(t + 1).lngColor)
        PrnSet1.Instance.Close()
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

    ''' <summary>
    ''' PrnSet1's 選択授業の授業設定 (3) a second time: its choice holds one list again, and closing it
    ''' without OK outputs nothing, though OK was pressed the time before.
    ''' </summary>
    <Fact>
    Public Sub TextOutput_ElectiveChoiceShownAgain_OneListAndCloseOutputsNothing()
        MakeTimetable()
        Dim lists As Integer
        Using New Answerer(own:=Sub(f)
                                    Dim bs = AllControls(f).OfType(Of Button).ToList()
                                    bs.First(Function(b) b.Text = "全て選択").PerformClick()
                                    f.BeginInvoke(New MethodInvoker(AddressOf bs.First(Function(b) b.Text = prin.gstrComCapName).PerformClick))
                                End Sub)
            PrnSet1.Instance.OutputFile(3)
        End Using
        Dim out = ScratchFile()
        File.Delete(out)
        Using New Answerer(own:=Sub(f)
                                    lists = AllControls(f).OfType(Of CheckedListBox).Count()
                                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                End Sub)
            PrnSet1.Instance.OutputFile(3)
        End Using
        Assert.Equal(1, lists)
        Assert.False(File.Exists(out))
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

    ''' <summary>A write that fails (a full disk) shows its own message and leaves no file number open.</summary>
    <Fact>
    Public Sub TextOutput_WriteError_ShowsItsMessageAndLetsGoOfTheFile()
        MakeTimetable()
        Dim keep As New KeptSettings("OPTION", "TEMPPATH")
        SaveSetting("ideaAI2026T", "OPTION", "TEMPPATH", "/dev/full")    ' the scratch file: every write fails
        Dim n = FreeFile()
        Try
            For Each export In New Action() {AddressOf prin.prnSenOptF, AddressOf prin2.prnLsnKekaDispF, AddressOf prin2.prnLsnKekaRanF, AddressOf prin2.prnLsnKekaRanTF, AddressOf prin2.prnTeaKekaRanFA,
                                          AddressOf prin2.prnClsKekaRanFA, AddressOf prin2.prnRomKekaRanFA, AddressOf prin2.prnLsnKekaRanFA, AddressOf prin.prnClsKekaDispF, AddressOf prin.prnClsKekaDispCF}
                Dim seen As New List(Of String)
                Using New FormWatch(150, Sub(f) If IsMessageBox(f) Then seen.Add(CStr(GetF(f, "msgbox_text"))) : f.DialogResult = DialogResult.Cancel)
                    export()
                End Using
                Assert.Equal({"デバイス I/O エラーが起きました。"}, seen)
                Assert.Equal(n, FreeFile())
            Next
        Finally
            keep.PutBack()
        End Try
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
        ' a class in the list but left unticked by an earlier choice gets no page, and no link to it above
        prin.gintPrnOptClass(2).FLG = 0
        prin.CDLinsatu()
        html = ReadScratch()
        Assert.Contains("<A href=""#C1"">", html)
        Assert.DoesNotContain("<A href=""#C2"">", html)
        PrnSet2.Instance.Close()
    End Sub

    <Fact>
    Public Sub TextOutput_RemainingPieces_TotalLineIsClosed()
        MakeTimetable()
        ' 残り駒 (6) to a file: the unplaced periods, then the total
        prin.GBolPrinter = True : prin.gintFileflg = 1 : prin.gintPrnBANGO = 6
        prin.CDLinsatu()
        Dim lines = File.ReadAllLines(ScratchFile(), Sjis)
        Assert.Equal("""残り駒の総合計数"",""" & Define.gintNOKORI & """", lines.Last())
    End Sub

    <Fact>
    Public Sub TextOutput_ChangedTeacherTimetable_MarksEmptiedSlot()
        MakeTimetable()
        ' the state at opening holds the fixed piece at 月1; then it is taken out
        For t As Integer = 1 To Define.gintTeach : Define2.HnTeach2020(t) = Define.tINClones(Define2.InTeach2020(t)) : Next
        Define.JUGYO(1).intDnum(1) = 0 : Define.JUGYO(1).intHnum(1) = 0 : Define.JUGYO(1).intNKJH(1).intHOPT = 10
        MainAndSub.sJSSETALL(True)
        ' what PrnFrm1's OK does for the changed teachers' file (19): 月1 of T1 is a changed slot, now empty
        prin.GBolPrinter = True : prin.gintFileflg = 1 : prin.gintPrnBANGO = 19
        prin.CDLinsatu()
        Dim txt = ReadScratch()
        Dim block = txt.Substring(txt.IndexOf("T1"""), txt.IndexOf("T2""") - txt.IndexOf("T1"""))
        Assert.Contains("×", block)
    End Sub

    <Fact>
    Public Sub TextOutput_CsvCell_LessonAfterAnElectiveKeepsItsName()
        MakeTimetable()
        prin.gintCSVRYAKU = 0 : prin.gintCSVSenMeiflg = 0 : prin.intLetters = 6
        ' a room's period: lesson J9 (C3, T1), the elective S1 (C3 with T1 and T2), then J9 again
        Dim cell As New Define2.tblINDH2020(True)
        cell.IntNumZero = 3
        For Each e In {({1, 9, 10}), ({2, 1, 30}), ({3, 9, 10})}
            cell.IntNKJH_AR(e(0)).intNum = e(1) : cell.IntNKJH_AR(e(0)).intHOPT = e(2) : cell.IntNKJH_AR(e(0)).intKnum = 1
        Next
        ' as on paper, the lesson after the elective names its teacher and its class again
        Assert.EndsWith("T1", prin.fstrJST(cell, 3, 2))
        Assert.EndsWith("C3", prin.fstrJSC(cell, 3, 2))
    End Sub

    <Fact>
    Public Sub SettingsExport_ReadsTheSettingsThePrintCodeUses()
        ' The comment text is saved under the name subGetReg reads; the export must find it.
        SaveSetting("ideaAI2026T", "Print", "CMTTEXT", "print-export")
        Dim exported = prin.GetStringRegPrin()
        Assert.Contains("Print,CMTTEXT,print-export", exported)
    End Sub

    <Fact>
    Public Sub SettingsImport_IsWhatThePrintCodeThenReads()
        MakeTimetable()
        Dim reg = MainAndSub.gstrPrtReg
        File.WriteAllText(ScratchFile(), "Print" & reg & ",CMTTEXT,print-import" & vbCrLf, Sjis)
        Using New BoxCloser()
            prin.GetRegFromString_PrintCSVOUT()
        End Using
        prin.subGetReg(0)
        Assert.Equal("print-import", prin.gstrCMT)
        ' The import lets go of its file: exporting to it again writes the settings there.
        SaveSetting("ideaAI2026T", "Print" & reg, "CMTTEXT", "print-reexport")
        Using ex = PrnSetExport.Instance, b As New BoxCloser()
            ex.CheckB_Print.Checked = True
            Invoke(ex, "ButtonExport_Click", ex, EventArgs.Empty)
        End Using
        Assert.Contains("Print" & reg & ",CMTTEXT,print-reexport", File.ReadAllText(ScratchFile(), Sjis))
    End Sub

    <Fact>
    Public Sub PrintSettings_SavedPrinterGone_TakesAnInstalledOneWithTheSavedPage()
        MakeTimetable()
        Dim reg = "Print" & MainAndSub.gstrPrtReg
        Dim keep = {GetSetting("ideaAI2026T", reg, "DevName", Nothing), GetSetting("ideaAI2026T", reg, "Orientation", Nothing)}
        ' saved with a printer that has since been removed, landscape
        SaveSetting("ideaAI2026T", reg, "DevName", "print-removed") : SaveSetting("ideaAI2026T", reg, "Orientation", "True")
        Dim page = mdi2020.Instance.pdPrinter.DefaultPageSettings
        Try
            prin.gstrRDevName = "" : page.Landscape = False
            prin.subGetReg(0)
            Assert.Equal("PDF", prin.gstrRDevName)
            Assert.True(page.Landscape)
        Finally
            page.Landscape = False
            For Each kv In {({"DevName", keep(0)}), ({"Orientation", keep(1)})}
                If kv(1) Is Nothing Then DeleteSetting("ideaAI2026T", reg, kv(0)) Else SaveSetting("ideaAI2026T", reg, kv(0), kv(1))
            Next
        End Try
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
        Using New BoxCloser()   ' 印刷が終了しました
            prin.sINSATU(0)
        End Using
        Dim deadline = Now.AddSeconds(30)
        Do While Now < deadline AndAlso (Not Directory.Exists(pdfDir) OrElse Directory.GetFiles(pdfDir, "*.pdf").Length <= before)
            Threading.Thread.Sleep(500)
        Loop
        Assert.True(Directory.GetFiles(pdfDir, "*.pdf").Length > before, "no PDF came out of CUPS")
    End Sub

    ''' <summary>クラスと先生の一覧 (13, all rows) for teachers alone after one with the classes: no class row is left over from the first.</summary>
    <Fact>
    Public Sub Print_ClassTeacherList_TeachersOnlyAfterClasses()
        MakeTimetable()
        Define.Class_Renamed(1).strName = "C1のこり組"                ' teacher cells show only its first gintLetters characters
        mdi2020.Instance.pdPrinter.PrinterSettings.PrinterName = "PDF"
        prin.GBolPrinter = True : prin.gintFileflg = 0 : prin.gintPrnBANGO = 13 : prin.gintTateFlg = 0 : prin.gintPRNALLFLG = 1
        prin.gintViewPage = 1 : prin.gintPrintRange = Drawing.Printing.PrintRange.AllPages
        Using New BoxCloser()   ' 印刷が終了しました
            prin.sINSATU(0)
            PrnFrmSel.FillWK(prin.gintPrnOptClass, prin.WKintPrnOptClass, Define.gintClass, New List(Of Integer))
            prin.gstrTitles = "先生だけ"
            Dim before = If(Directory.Exists(PdfDir()), Directory.GetFiles(PdfDir(), "*.pdf"), {})
            prin.sINSATU(0)
            Dim txt = PrintedText(before, "先生だけ").Replace(" ", "")
            Assert.Contains("T1", txt)
            Assert.DoesNotContain("のこり組", txt)
        End Using
    End Sub

    ''' <summary>科目一覧 (12), across and down the page, with the room line alone and electives printed by their entries: the elective's cell names its rooms, not its class.</summary>
    <Fact>
    Public Sub Print_SubjectList_ElectiveRoomLineShowsRooms()
        MakeTimetable()
        Define.Sentaku(1).intDnum(1) = 2 : Define.Sentaku(1).intHnum(1) = 1   ' the elective (class C3, rooms R3 and R4) on Tuesday 1
        MainAndSub.sJSSETALL(True)
        prin.gintLPflg = {1, 0, 0, 0, 1}
        prin.gintSenflg = 1 : prin.gintSenMeiflg = 0 : prin.gintSenClsflg = 0
        mdi2020.Instance.pdPrinter.PrinterSettings.PrinterName = "PDF"
        prin.GBolPrinter = True : prin.gintFileflg = 0 : prin.gintPrnBANGO = 12 : prin.gintPRNALLFLG = 0
        prin.gintViewPage = 1 : prin.gintPrintRange = Drawing.Printing.PrintRange.AllPages
        Using New BoxCloser()   ' 印刷が終了しました
            For Each tate In {0, 1}
                prin.gintTateFlg = tate : prin.gstrTitles = "教室行" & tate
                Dim before = If(Directory.Exists(PdfDir()), Directory.GetFiles(PdfDir(), "*.pdf"), {})
                prin.sINSATU(0)
                Dim txt = PrintedText(before, prin.gstrTitles).Replace(" ", "")
                Assert.Contains("R4", txt)
                Assert.DoesNotContain("C3", txt)
            Next
        End Using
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

    <Fact>
    Public Sub ImageOutput_PrnPICS_WritesTheAIListAsBmp()
        MakeTimetable()
        ' 先生別, sized by the cell: 20 x 25 pixels a cell
        For Each kv In {({"PublishKind", "0"}), ({"PublishType", "1"}), ({"Xdiff", "20"}), ({"Ydiff", "25"}), ({"DPIYN", "0"})}
            SaveSetting("ideaAI2026T", "BMPPublish", kv(0), kv(1))
        Next
        AIgogo.Narabi = 0                                  ' no list window has numbered the periods yet
        Dim f = NewChild(Of PrnPICS)(Sub(p)
                                         SetF(p, "MaxWidHei", 32767)
                                         SetF(p, "P1FS", 0.1F)
                                         SetF(p, "iCTN", New Integer(8) {})
                                     End Sub)
        Dim target = ScratchFile()
        File.WriteAllText(target, "x")
        Using New BoxCloser()
            Invoke(f, "btnFileFind_Click", f.btnFileFind, EventArgs.Empty)   ' 画像出力＆保存
        End Using
        Assert.Equal(target, f.txtpath.Text)
        Using bmp As New Drawing.Bitmap(New MemoryStream(File.ReadAllBytes(target)))
            Assert.Equal(Drawing.Imaging.ImageFormat.Bmp, bmp.RawFormat)
            ' a heading column and row, 29 open periods (one of the 30 is closed) by 4 teachers
            Assert.Equal(New Drawing.Size(30 * 20, 5 * 25), bmp.Size)
            ' the heading of period 1 (月 1) and T1's fixed lesson there are drawn, not only the grid
            For Each cell In {New Drawing.Point(1, 0), New Drawing.Point(1, 1)}
                Dim ink = 0
                For x = cell.X * 20 + 3 To cell.X * 20 + 16
                    For y = cell.Y * 25 + 3 To cell.Y * 25 + 21
                        Dim c = bmp.GetPixel(x, y)
                        If CInt(c.R) + c.G + c.B < 300 Then ink += 1
                    Next
                Next
                Assert.True(ink > 0, "nothing drawn in cell " & cell.ToString())
            Next
        End Using
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ImageOutput_PrnPICS_TiltWheelScrollsThePictureItsWay()
        Dim f = Bare(Of PrnPICS)()
        Try
            f.Show() : f.Pic1.Width = 5000 : f.PanelPic.AutoScrollPosition = New Drawing.Point(500, 0)
            ' a small turn (+40) to the right, then one to the left (-40)
            For Each turn In {New With {.WParam = &H280000L, .X = 600}, New With {.WParam = &HFFD80000L, .X = 500}}
                Invoke(f, "FireHScroll", New IntPtr(turn.WParam), IntPtr.Zero)
                Assert.Equal(turn.X, -f.PanelPic.AutoScrollPosition.X)
            Next
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TeacherOrder_PrnFrm1_SavedOrderIsLoadedAndPrinted()
        MakeTimetable()
        For i = 1 To Define.gintTeach : Define.Teach(i).intPRTJun = 0 : Next
        Define.MESfmdcPrnFrm1 = 1                          ' the guide was shown already
        prin.gintPrnBANGO = 4 : prin.gstrComCapName = "Ｏ Ｋ"
        Dim f = NewChild(Of PrnFrm1)(load:="fmdcPrnFrm1_Load")
        For Each i In {3, 1, 4, 2}                         ' ticked in this order: ranks 1..4
            f.chkSenPrn1(i).CheckState = CheckState.Checked
        Next
        Using New BoxCloser()                        ' the file errors' boxes, should they come
            Invoke(f, "Command4_Click", f._Command4_0, EventArgs.Empty)      ' 順を保存
            Invoke(f, "comSenPrn1_Click", f._comSenPrn1_3, EventArgs.Empty)  ' 全解除
            Assert.Equal("", f.txtSenPrin(3).Text)
            Invoke(f, "Command4_Click", f._Command4_1, EventArgs.Empty)      ' 順を読込
        End Using
        Assert.Equal({"2", "4", "1", "3"}, Enumerable.Range(1, 4).Select(Function(i) f.txtSenPrin(i).Text).ToArray())
        ' OK for the text output: FormClosing hands the order to the print code, which writes the file
        prin.GBolPrinter = True : prin.gintFileflg = 1
        SetF(f, "closetype", 1)
        Invoke(f, "fmdcPrnFrm1_FormClosing", f, New FormClosingEventArgs(CloseReason.UserClosing, False))
        f.Dispose()
        Dim txt = ReadScratch()
        Dim pos = {"T3", "T1", "T4", "T2"}.Select(Function(n) txt.IndexOf(n)).ToArray()
        Assert.True(pos(0) >= 0 AndAlso pos(0) < pos(1) AndAlso pos(1) < pos(2) AndAlso pos(2) < pos(3), txt)
        PrnSet1.Instance.Close()
    End Sub

    ''' <summary>PrnFrm2: an order typed as 0 or as letters puts the class first and the orders stay 1..n.</summary>
    <Fact>
    Public Sub ClassOrder_PrnFrm2_ZeroOrLettersPutTheClassFirst()
        MakeTimetable()
        For i = 1 To Define.gintClass : Define.Class_Renamed(i).intPRTJun = 0 : Next
        Define.MESfmdcPrnFrm2 = 1
        prin.gintPrnBANGO = 2 : prin.gstrComCapName = "Ｏ Ｋ"
        Dim f = NewChild(Of PrnFrm2)(load:="fmdcPrnFrm2_Load")
        Dim ranks = Function() Enumerable.Range(1, 3).Select(Function(i) f.txtSenPrin(i).Text).ToArray()
        For Each i In {1, 2, 3} : f.chkSenPrn2(i).CheckState = CheckState.Checked : Next
        For Each typed In {"0", "x"}
            f.txtSenPrin(3).Text = typed
            Invoke(f, "txtSenPrin_Leave", f.txtSenPrin(3), EventArgs.Empty)
            Assert.Equal("1", f.txtSenPrin(3).Text)
        Next
        Assert.Equal({"2", "3", "1"}, ranks())
        f.Dispose()
    End Sub

    ''' <summary>PrnFrm1: a rank typed as 0 puts the teacher first and the ranks stay 1..n; a file that is no teacher order is refused and let go of, so the order can be saved to it.</summary>
    <Fact>
    Public Sub TeacherOrder_PrnFrm1_ZeroRankAndRefusedFile()
        MakeTimetable()
        For i = 1 To Define.gintTeach : Define.Teach(i).intPRTJun = 0 : Next
        Define.MESfmdcPrnFrm1 = 1
        prin.gintPrnBANGO = 4 : prin.gstrComCapName = "Ｏ Ｋ"
        Dim f = NewChild(Of PrnFrm1)(load:="fmdcPrnFrm1_Load")
        Dim ranks = Function() Enumerable.Range(1, 4).Select(Function(i) f.txtSenPrin(i).Text).ToArray()
        For Each i In {1, 2, 3} : f.chkSenPrn1(i).CheckState = CheckState.Checked : Next
        f.txtSenPrin(3).Text = "0"
        Invoke(f, "txtSenPrin_Leave", f.txtSenPrin(3), EventArgs.Empty)
        Assert.Equal({"2", "3", "1", ""}, ranks())
        f.chkSenPrn1(3).CheckState = CheckState.Unchecked
        Assert.Equal({"1", "2", "", ""}, ranks())
        File.WriteAllText(ScratchFile(), """x"",1" & vbCrLf)
        Using New Answerer(button:=DialogResult.Cancel)
            Invoke(f, "Command4_Click", f._Command4_1, EventArgs.Empty)      ' 順を読込: refused
            Invoke(f, "Command4_Click", f._Command4_0, EventArgs.Empty)      ' 順を保存 to that file
        End Using
        f.Dispose()
        Assert.StartsWith("""TJunDATA:"",2", File.ReadAllText(ScratchFile()))
    End Sub

    <Fact>
    Public Sub Preview_PrnSet_ShowsTheClassTimetablePage()
        MakeTimetable()
        SaveSetting("ideaAI2026T", "Print" & MainAndSub.gstrPrtReg, "PrnBANGO", "5")   ' クラス時間割, chosen last time
        Define.MESfmdcPrinSettei = 1                       ' the guide was shown already
        Dim doc = mdi2020.Instance.pdPrinter
        Dim f As PrnSet
        Using New BoxCloser()
            ' the print window (menuInsatuS); its Load ends by drawing the preview
            f = NewChild(Of PrnSet)(load:="fmdcPrnSettei_Load", instance:=True)
        End Using
        Assert.Equal(5, prin.gintPrnBANGO)
        Assert.Same(doc, f.PicPreview.Document)
        ' the pages the preview drew, as many as the page count it shows (how many classes go on a
        ' page follows the paper and print settings)
        Dim pages = CType(doc.PrintController, Drawing.Printing.PreviewPrintController).GetPreviewPageInfo()
        Assert.Equal(" 1/" & pages.Length & " 頁", f.Label9.Text)
        Using bmp As New Drawing.Bitmap(pages(0).Image)
            Dim ink = 0
            For x = 0 To bmp.Width - 1 Step 2
                For y = 0 To bmp.Height - 1 Step 2
                    If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then ink += 1
                Next
            Next
            Assert.True(ink > 100, "the preview page is blank")
        End Using
        ' a letter count typed with a sign, or a multiplier too long for an Integer, is put in range
        Using New BoxCloser()
            f.TextLetter.Text = "-1" : Invoke(f, "TextLetter_Leave", f.TextLetter, EventArgs.Empty)
            f.TextKeiMulti.Text = "99999999999" : Invoke(f, "TextKeiMulti_Leave", f.TextKeiMulti, EventArgs.Empty)
        End Using
        Assert.Equal("1", f.TextLetter.Text)
        Assert.Equal("1", f.TextKeiMulti.Text)
        f.Hide()
    End Sub

    ''' <summary>印刷設定 opens in a new start with each choice PrnSet offers saved last time: a drawn preview, no error.</summary>
    <Theory>
    <InlineData(1)> <InlineData(2)> <InlineData(3)> <InlineData(4)> <InlineData(5)> <InlineData(6)> <InlineData(7)> <InlineData(8)>
    <InlineData(10)> <InlineData(11)> <InlineData(12)> <InlineData(13)> <InlineData(54)> <InlineData(55)> <InlineData(56)>
    Public Sub Preview_PrnSet_SavedClassListOpensAndPreviews(choice As Integer)
        Dim m = MainShown()
        MakeTimetable()
        Define.gintModeFLG = 2 : MainAndSub.subMenuSET()
        Define.MESfmdcPrinSettei = 1                                 ' the guide was shown already
        SaveSetting("ideaAI2026T", "Print" & MainAndSub.gstrPrtReg, "PrnBANGO", CStr(choice))   ' chosen last time
        prin.gintzahyoX = 0 : prin.gintzahyoY = 0                    ' as the program starts: no page drawn yet
        Try
            Assert.DoesNotMatch("エラー|overflow", Answered(Sub() m.menuInsatuS.PerformClick()))   ' no printer error, no overflow
            Assert.Equal(choice, prin.gintPrnBANGO)
            Dim pages = CType(m.pdPrinter.PrintController, Drawing.Printing.PreviewPrintController).GetPreviewPageInfo()
            Assert.Equal(" 1/" & pages.Length & " 頁", PrnSet.Instance.Label9.Text)
            Using bmp As New Drawing.Bitmap(pages(0).Image)
                Assert.True(Enumerable.Range(0, bmp.Width \ 2).Sum(Function(x) Enumerable.Range(0, bmp.Height \ 2).Count(Function(y) bmp.GetPixel(2 * x, 2 * y).GetBrightness() < 0.5)) > 100, "the preview page is blank")
            End Using
        Finally
            PrnSet.Instance.Close() : m.Hide()
        End Try
    End Sub

    ''' <summary>クラスと先生一覧 printed down the page (13, 縦, saved last time): each block of days starts a page of its own, not drawn over the first.</summary>
    <Fact>
    Public Sub Preview_PrnSet_ClassTeacherListDownThePage_OnePagePerDayBlock()
        Dim m = MainShown()
        MakeTimetable()
        If Not PrnSet.Instance.Visible Then PrnSet.Instance.Dispose()     ' one an earlier test left hidden: the menu opens a new one that reads the saved choice
        Define.gintModeFLG = 2 : MainAndSub.subMenuSET()
        Define.MESfmdcPrinSettei = 1                                 ' the guide was shown already
        Dim reg = "Print" & MainAndSub.gstrPrtReg, kept As New KeptSettings(reg, "Tateflg")
        SaveSetting("ideaAI2026T", reg, "PrnBANGO", "13") : SaveSetting("ideaAI2026T", reg, "Tateflg", "1")
        Try
            Answered(Sub() m.menuInsatuS.PerformClick())
            Dim pages = CType(m.pdPrinter.PrintController, Drawing.Printing.PreviewPrintController).GetPreviewPageInfo()
            Assert.InRange(prin.gintPageYobiSu, 1, Define.gintDay - 1)     ' the days come in more than one block
            Assert.Equal(CInt(Math.Ceiling(Define.gintDay / prin.gintPageYobiSu)), pages.Length)
        Finally
            PrnSet.Instance.Close() : m.Hide() : kept.PutBack()       ' (closing saves the print settings)
        End Try
    End Sub

    ''' <summary>
    ''' The print path a user takes: 印刷設定 ＆ プレビュー ＆ 印刷, クラス時間割, 対象の選択とプレビュー＆印刷,
    ''' all classes and 印刷 in PrnFrm2; the preview counts the 3 class pages and 次頁 turns to the next; its 印刷 and OK
    ''' in the print dialog send the pages through CUPS to the PDF printer.
    ''' </summary>
    <Fact>
    Public Sub PrintPath_PrnSet_PreviewPagesThenPrintToCupsPdf()
        Dim m = MainShown()
        MakeTimetable()
        Define.Class_Renamed(2).strName = "印刷組"                    ' finds this printout among others in the PDF folder
        Define.gintModeFLG = 2 : MainAndSub.subMenuSET()             ' the menus as an opened timetable leaves them
        m.Enabled = True : m.MainMenu1.Enabled = True                ' no job running (other tests may leave them off)
        Define.MESfmdcPrinSettei = 1                                 ' the guide was shown already
        Dim before = If(Directory.Exists(PdfDir()), Directory.GetFiles(PdfDir(), "*.pdf"), {})
        Try
            Using AllClassesPrinted()
                m.menuInsatuS.PerformClick()
                PrnSet.Instance._optSenakuPrn1_5.PerformClick()         ' クラス時間割
                PrnSet.Instance._comPrnSetOK_1.PerformClick()           ' 対象の選択とプレビュー＆印刷
                Dim pv = frmPreView.Instance
                Assert.Equal(" 1/3 頁", pv.LabelPage.Text)
                pv.ButtonNext.PerformClick()
                Assert.Equal(" 2/3 頁", pv.LabelPage.Text)
                Assert.Equal(1, pv.PicPreview.StartPage)
                pv.ButtonPrint.PerformClick()
            End Using
            Dim txt = PrintedText(before, "印刷組")
            Assert.True(txt <> "", "no PDF of the class timetables came out of CUPS")
            Assert.Contains("C1", txt) : Assert.Contains("C3", txt) : Assert.Contains("L1", txt)
        Finally
            For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is PrnSet OrElse TypeOf x Is frmPreView).ToArray() : f.Close() : Next
            m.Dispose()                                             ' the other tests start from a main window never shown
        End Try
    End Sub

    ''' <summary>cups-pdf writes to the PDF folder in the job owner's home (from the user database, not $HOME).</summary>
    Private Shared Function PdfDir() As String
        Return Path.Combine(File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(u) u(0) = Environment.UserName)(5), "PDF")
    End Function

    ''' <summary>Answers PrnFrm2 with 全選択 (or a tick on class onlyClass alone) and 印刷, the print dialog and 印刷終了 with OK.</summary>
    Private Shared Function AllClassesPrinted(Optional onlyClass As Integer = 0) As FormWatch
        Dim answered As New HashSet(Of Form)
        Return New FormWatch(200, Sub(fm)
                                      If Not fm.Visible OrElse Not fm.Modal OrElse Not answered.Add(fm) Then Exit Sub
                                      Dim p2 = TryCast(fm, PrnFrm2)
                                      If p2 IsNot Nothing AndAlso onlyClass > 0 Then
                                          p2.chkSenPrn2(onlyClass).CheckState = CheckState.Checked
                                      ElseIf p2 IsNot Nothing Then
                                          p2._comSenPrn2_2.PerformClick()   ' 全選択, then 印刷
                                      End If
                                      Dim ok = If(p2 IsNot Nothing, p2._comSenPrn2_0, AllControls(fm).OfType(Of Button).First(Function(b) b.Text = "OK"))
                                      fm.BeginInvoke(New MethodInvoker(AddressOf ok.PerformClick))  ' the print dialog and 印刷終了: OK
                                  End Sub)
    End Function

    ''' <summary>The text (a form feed after each page) of the first new PDF that holds mark, waited for up to 60 s; "" if none came.</summary>
    Private Shared Function PrintedText(before As String(), mark As String) As String
        Dim deadline = Now.AddSeconds(60)
        Do Until Now > deadline
            Threading.Thread.Sleep(500)
            For Each f In If(Directory.Exists(PdfDir()), Directory.GetFiles(PdfDir(), "*.pdf").Except(before), {})
                Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", """" & f & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    Dim t = p.StandardOutput.ReadToEnd()
                    If t.Contains(mark) Then Return t
                End Using
            Next
        Loop
        Return ""
    End Function

    ''' <summary>
    ''' 授業振替分(クラス) (55) after another choice's preview in the same run: 印刷設定 opens on クラス時間割
    ''' and draws its preview; then 55, 全選択 (PrnFrm2 enables only C1: its fixed piece is not in the state recorded
    ''' at opening) and 印刷 give one page, C1's, with no empty class page before it, on screen and from CUPS; also
    ''' when C1's saved order lies above the class count, and when C2, changed too, keeps saved order 1
    ''' but is left unticked while C1 alone is ticked.
    ''' </summary>
    <Theory, InlineData(0, 0), InlineData(4, 0), InlineData(4, 1)>
    Public Sub PrintPath_PrnSet_ChangedClassesAfterAnotherPreview(savedOrder As Integer, c2Order As Integer)
        Dim m = MainShown()
        MakeTimetable()
        Define.Class_Renamed(1).strName = "振替組"                    ' finds this printout among others in the PDF folder
        Define.Class_Renamed(1).intPRTJun = savedOrder
        Define.Class_Renamed(2).intPRTJun = c2Order
        If c2Order > 0 Then Define.JUGYO(5).intDnum(1) = 1 : Define.JUGYO(5).intHnum(1) = 1 : Define.JUGYO(5).intNKJH(1).intHOPT = 20 : MainAndSub.sJSSETALL(True)   ' C2's first piece fixed at 月1 too
        Define.gintModeFLG = 2 : MainAndSub.subMenuSET()
        Define.MESfmdcPrinSettei = 1                                 ' the guide was shown already
        SaveSetting("ideaAI2026T", "Print" & MainAndSub.gstrPrtReg, "PrnBANGO", "5")   ' クラス時間割, chosen last time
        Dim before = If(Directory.Exists(PdfDir()), Directory.GetFiles(PdfDir(), "*.pdf"), {})
        Try
            Using AllClassesPrinted(If(c2Order > 0, 1, 0))
                m.menuInsatuS.PerformClick()                            ' opens on the preview of クラス時間割
                PrnSet.Instance._optSenakuPrn1_55.PerformClick()        ' 授業振替分(クラス)
                PrnSet.Instance._comPrnSetOK_1.PerformClick()           ' 対象の選択とプレビュー＆印刷
                Assert.Equal(" 1/1 頁", frmPreView.Instance.LabelPage.Text)
                frmPreView.Instance.ButtonPrint.PerformClick()
            End Using
            Dim pages = PrintedText(before, "振替組").Split(ChrW(12)).Where(Function(t) t.Trim() <> "").ToArray()
            Assert.Equal(1, pages.Length)
            Assert.Contains("振替組", pages(0))
            Assert.Equal(1, Define.Class_Renamed(1).intPRTJun)
        Finally
            For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is PrnSet OrElse TypeOf x Is frmPreView).ToArray() : f.Close() : Next
            m.Dispose()                                             ' the other tests start from a main window never shown
        End Try
    End Sub

    ''' <summary>クラス一覧 over all periods (8 with 全期間, saved last time) through CUPS: every class row starts at the first day, so C2's and C3's pieces on 月1 print.</summary>
    <Fact>
    Public Sub PrintPath_PrnSet_AllPeriodsClassList_EachRowFromTheFirstDay()
        Dim m = MainShown()
        MakeTimetable()
        Define.Class_Renamed(2).strName = "全期組"                    ' finds this printout among others in the PDF folder
        For Each k In {5, 9} : Define.JUGYO(k).intDnum(1) = 1 : Define.JUGYO(k).intHnum(1) = 1 : Define.JUGYO(k).intNKJH(1).intHOPT = 20 : Next   ' C2's J5, C3's J9 fixed at 月1
        MainAndSub.sJSSETALL(True)
        Define.gintModeFLG = 2 : MainAndSub.subMenuSET()
        Define.MESfmdcPrinSettei = 1                                 ' the guide was shown already
        Dim reg = "Print" & MainAndSub.gstrPrtReg, kept As New KeptSettings(reg, "PrnALL", "Tateflg")
        SaveSetting("ideaAI2026T", reg, "PrnALL", "1") : SaveSetting("ideaAI2026T", reg, "Tateflg", "0")   ' 全期間, across the page
        Dim before = If(Directory.Exists(PdfDir()), Directory.GetFiles(PdfDir(), "*.pdf"), {})
        Try
            Using AllClassesPrinted()
                m.menuInsatuS.PerformClick()
                PrnSet.Instance._optSenakuPrn1_8.PerformClick()         ' クラス一覧
                PrnSet.Instance._comPrnSetOK_1.PerformClick()           ' 対象の選択とプレビュー＆印刷
                frmPreView.Instance.ButtonPrint.PerformClick()
            End Using
            Dim txt = PrintedText(before, "全期組")
            Assert.Contains("J5", txt) : Assert.Contains("J9", txt)
        Finally
            For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is PrnSet OrElse TypeOf x Is frmPreView).ToArray() : f.Close() : Next
            m.Dispose()                                             ' the other tests start from a main window never shown
            kept.PutBack()
        End Try
    End Sub

    <Fact>
    Public Sub InfoWindow_frmAutoReport_WritesTheTimetableState()
        MakeTimetable()
        Define.gstrDataPathName = "/tmp/" : Define.gstrDataFileName = "print.idex" : Define.gstrJName = "P5"
        Dim f = NewChild(Of frmAutoReport)()
        f.frmAutoReport_Paint(f)
        Assert.Equal("ファイル名：/tmp/print.idex", f._Label1_0.Text)
        Assert.Equal("　時間割名：P5", f._Label1_1.Text)
        Assert.Equal("クラス設定：　3 クラス", f._Label2_1.Text)
        Assert.Equal("　先生設定：　4 人", f._Label2_4.Text)
        Assert.StartsWith("授業駒数: ", f._Label3_0.Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ExamView_frmTestV_DrawsTheExamTimetablesOnly()
        MakeTimetable()
        Define.Class_Renamed(2).strName = "1年試験時間割"
        Dim f = NewChild(Of frmTestV)()
        Try
            Dim pics = f.Picture1
            Assert.False(pics(1).Visible) : Assert.False(pics(3).Visible)
            Assert.True(pics(2).Visible)
            Dim ink = 0
            Using bmp As New Drawing.Bitmap(pics(2).Image)
                For x = 0 To bmp.Width - 1
                    For y = 0 To bmp.Height - 1
                        If bmp.GetPixel(x, y).A > 0 Then ink += 1
                    Next
                Next
            End Using
            Assert.True(ink > 0, "nothing drawn for the exam timetable")
        Finally
            f.Dispose()
            Define.GintFileState = 1                      ' what its FormClosed puts back
        End Try
    End Sub
End Class
