Option Strict Off
Option Explicit On

Imports IdeaAI2026
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2

''' <summary>
''' A small timetable built in the program's own tables the way the file loader leaves them: 3 classes,
''' 4 teachers, 4 rooms, 4 subjects, one elective, one fixed piece, one teacher-forbidden slot and one closed slot.
''' </summary>
Friend Module TestTimetable

    Public Sub Make()
        Dim m As mdi2020 = mdi2020.Instance
        GSngSysFntHRatio = 12.0F / TextRenderer.MeasureText("0あ", Drawing.SystemFonts.DefaultFont).Height 'Main と同じ
        MainAndSub.subInitTBL()
        Dim flg = ItteModosi.gintItteFLG                                 ' a new timetable starts with no undo steps
        ItteModosi.gintItteFLG = 0 : ItteModosi.sItteCLEAR() : ItteModosi.gintItteFLG = flg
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

    ''' <summary>作成（続き）：駒入れの本体 fTuduki2020 を、時間の制限を付けて実行する</summary>
    Public Sub Create()
        gintSEIGEN = 60 : gintLIMIT = 60 : gintSIKO = 3 : GintOptLearnStand = 3
        gintShiteFLG = 0
        TENAOSI.TenaTBLMake()
        AI2020.fChkSRT(False)
        AI2020.fTuduki2020(0, True)
    End Sub

    ''' <summary>The pieces placed on a day after <paramref name="afterDay"/> (all placed pieces by default).</summary>
    Public Function PlacedCount(Optional afterDay As Integer = 0) As Integer
        Dim n As Integer
        For k As Integer = 1 To gintJyugyo
            For j As Integer = 1 To JUGYO(k).numMAX
                If JUGYO(k).intDnum(j) > afterDay Then n += 1
            Next
        Next
        For s As Integer = 1 To gintSJyugyo
            For j As Integer = 1 To Sentaku(s).numMAX
                If Sentaku(s).intDnum(j) > afterDay Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>The piece mark pictures Main loads after the licence check.</summary>
    Public Sub LoadMarks()
        For i = 0 To 63
            If ClsO(i) Is Nothing Then ClsO(i) = If(CType(IdeaAI2026.My.Resources.ResourceManager.GetObject("New_Mark_" & i), System.Drawing.Bitmap), New System.Drawing.Bitmap(16, 16))
        Next
    End Sub

End Module
