' Holds the program's shared state as module-level globals: counts, option flags, view positions,
' file filters and the timetable arrays for classes, rooms, lessons and teachers. Each of those
' items carries a tbl1416 day-by-period grid, sized from gintDay and gintHour with a floor of 13 ×
' 17 cells. The structures' Initialize methods create or grow that grid. Their Clones methods give
' a copy its own grid array, because a plain structure copy would share it. Helpers such as
' InitTbClass and FixClass repair arrays element by element, and ReDimIN resizes the per-item
' day/period tables in four parallel branches. gintDay and gintHour must be set before these are
' called, since a grid falls back to 13 × 17 while either is zero.
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices

Module Define
    Public Const GConstIntProgramVersion As Integer = 2026    'プログラムのバージョン
    Public Const GConstUpdaterName As String = "ideaAI2026up"
    Public Const GConstGetupDateFile As String = "ai2026pro.ini"
    Public Const GUIConstFinishedMSGTitle As String = "完了メッセージ"

    Public PictIcnMou As Cursor
    Public PictIcnDrg As Cursor
    Public PictIcnDrg2 As Cursor
    Public DRGflg As Boolean = False
    ''' <summary>
    ''' Sixty-four bitmap slots, indices 0 to 63; SinG and SinK below hold eight each, indices 0 to
    ''' 7.
    ''' </summary>
    Public ClsO(63) As Bitmap
    Public SinG(7) As Bitmap
    Public SinK(7) As Bitmap
    Public PRCHelp As System.Diagnostics.Process
    Public PINFHelp As System.Diagnostics.ProcessStartInfo
    Public GstrNameOfHelpP As String
    Public GintThrMax As Integer
    Public GintThrCur As Integer
    Public gintGuideNum As Integer
    Public gintGuideFLG As Integer
    Public gstrGuideMES(11) As String
    Public GSngSysFntHRatio As Single
    Public gintResolution As Integer
    Public GintLoopCounts As Integer
    Public gintTeaOptsel As Integer    'オプションの設定項目を入れておくフィールド
    Public gintLesOptsel As Integer    'オプションの設定項目を入れておくフィールド
    Public MESfrmLessonOPTSel As Integer
    Public MESfrmTeachOPTSel As Integer
    Public MESfrmTeachOPTSet As Integer
    Public MESfrmLessonOPTSet As Integer
    Public MESfmdcPrnFrm1 As Integer
    Public MESfmdcPrnFrm12 As Integer
    Public MESfmdcPrnFrm2 As Integer
    Public MESfmdcPrnFrm3 As Integer
    Public MESfmdcPrnFrm5 As Integer
    Public MESfmdcPrnFrm6 As Integer
    Public MESfmdcPrinSettei As Integer
    Public MESfmdcPrinSettei1 As Integer
    Public MESfmdcPrinSettei2 As Integer
    Public MESfmdcPrinSettei3 As Integer
    Public MESfmdcPrinSetteiT As Integer
    Public MESfrmClassA As Integer
    Public MESfrmRoomA As Integer
    Public MESfrmLessonA As Integer
    Public MESfrmTeachA As Integer
    Public MESfrmTeachKA As Integer
    Public MESfrmClassS As Integer
    Public MESfrmRoomS As Integer
    Public MESfrmLessonS As Integer
    Public MESfrmTeachS As Integer
    Public MESfrmClassJSA As Integer
    Public MESfrmClassJA As Integer
    Public MESfrmRoomJA As Integer
    Public MESfrmLessonJA As Integer
    Public MESfrmTeachJA As Integer
    Public MESfrmClassJS As Integer
    Public MESfrmRoomJS As Integer
    Public MESfrmLessonJS As Integer
    Public MESfrmTeachJS As Integer
    Public MESfrmTenall As Integer
    Public MESfrmTenav2 As Integer
    Public MESfrmTenav3 As Integer
    Public MESfrmSetteiWZ As Integer
    Public MESfrmSetteiWZ1a As Integer
    Public MESfrmSetteiWZ1b As Integer
    Public MESfrmSetteiWZ2 As Integer
    Public MESfrmsinki As Integer
    Public MESfrmJyugyo As Integer
    Public MESfrmSJyugyo As Integer
    Public MESfrmOption As Integer
    Public MESfrmOptionSP As Integer
    Public MESfrmOptionV As Integer
    Public MESfrmPreView As Integer
    Public MESfrmJID As Integer
    Public MESfrmTEIAN As Integer
    Public MESfrmKMKakikae As Integer
    Public GIntSortTypeOfNokori As Short
    Public MESfrmColor As Integer
    Public MESfrmSetteiWZ3 As Integer
    Public GYOJIFLG As Integer
    Public sjCRLT As tblCRLT
    Public giJIDJS As Integer
    Public giJIDJJ As Integer
    Public giJIDSS As Integer
    Public gSPFlg As Integer
    Public gSPFlg2 As Integer
    Public gSPFlgUnlockAll As Integer
    Public gSPFlgS As Integer
    Public gSPFlgDG As Integer
    Public sjEditFlg As tblSSJJ

    Public gintFRAME As Integer
    Public gintEnableFLG As Integer
    Public gintShiteFLG As Integer
    Public gintKaigiCNT As Integer
    Public intTjunMaxMAX As Integer
    Public gstrAplPath As String

    Public GintGakkoFLG As Short

    Public gintCNO As Integer
    Public gintRNO As Integer
    Public gintLNO As Integer
    Public gintTNO As Integer
    Public gintSNO As Integer
    Public GIntCPUCores As Integer
    Public GIntRealCPUCores As Integer
    Public GIntCPUFRQ As Long
    Friend GIntMoreThanBalance As Integer
    ''' <summary>
    ''' Starts at 2, while GIntMoreThanBalance has no initializer and starts at 0.
    ''' </summary>
    Friend GIntMoreDetailed As Integer = 2
    Public GBolLearning As Boolean = False
    Public GIntSaveAutoSuccessful As Integer = -1
    Public GintFileState As Integer = 1
    Public GBolAppClosing As Boolean = False

    Public SAViewFLG(6) As Integer
    Public gintGakkoAR(6) As Integer
    Public gstrDay(14) As String
    Public gstrHour(16) As String

    ''' <summary>
    ''' Starts at 19, while gstrNEN, glngNENColor and tNen each provide indices 0 to 20.
    ''' </summary>
    Public GintNEN_MAX As Integer = 19
    Public gstrNEN(20) As String
    Public glngNENColor(20) As Integer
    Public glngColorTBL(32) As Integer
    Public gstrColor(32) As String

    ''' <summary>
    ''' Created during the module's first initialization, while gintDay and gintHour are still 0, so
    ''' both grids start with bounds 12 and 16; calling Initialize on them later grows them once the
    ''' counts are set.
    ''' </summary>
    Public gintKihon As tbl1416 = New tbl1416(True)
    Public gintMASK As tbl1416 = New tbl1416(True)
    ''' <summary>
    ''' Each of these three tables has bounds 3 and 100, that is 4 × 101 cells.
    ''' </summary>
    Public gintOPTKam(3, 100) As Integer
    Public gintOPTAfterCLs(3, 100) As Integer
    Public gintOPTAfterTEs(3, 100) As Integer
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until other code allocates it.
    ''' </summary>
    Friend wkAfterCLTEs(,) As Integer

    Public gstrYOUBI(14) As String

    ''' <summary>
    ''' Numeral tables indexed first by decimal place (0 ones, 1 tens, 2 hundreds, 3 thousands) and
    ''' then by digit; entry 0 of each place is a full-width space that gstrNumGN strips, and the
    ''' thousands row only needs digits 0 to 3.
    ''' </summary>
    Private RomanNumerals()() As String = New String(3)() {"　,Ⅰ,Ⅱ,Ⅲ,Ⅳ,Ⅴ,Ⅵ,Ⅶ,Ⅷ,Ⅸ".Split(","c), "　,Ⅹ,ⅩⅩ,ⅩⅩⅩ,ⅩＬ,Ｌ,ＬⅩ,ＬⅩⅩ,ＬⅩⅩⅩ,ⅩＣ".Split(","c), "　,Ｃ,ＣＣ,ＣＣＣ,ＣＤ,Ｄ,ＤＣ,ＤＣＣ,ＤＣＣＣ,ＣＭ".Split(","c), "　,Ｍ,ＭＭ,ＭＭＭ,".Split(","c)}
    ''' <summary>
    ''' Twenty-seven entries, read by gstrNumAB with indices 0 to 26; not filled in this module.
    ''' </summary>
    Public gstrNumABC(26) As String


    ''' <summary>
    ''' Converts the decimal digits to full-width characters with the Japanese locale 1041, so 12
    ''' becomes "１２".
    ''' </summary>
    Friend Function gstrNumNM(num As Integer) As String
        Return StrConv(num.ToString, VbStrConv.Wide, 1041)
    End Function

    ''' <summary>
    ''' Builds a full-width Roman numeral by zero-padding num to four digits and looking each digit
    ''' up in the RomanNumerals row for its place, thousands first. Example: 1994 gives "Ｍ" + "ＣＭ" +
    ''' "ⅩＣ" + "Ⅳ". Values of 4000 or more fall back to full-width digits, and 0 picks four blank
    ''' entries that the final Replace removes.
    ''' </summary>
    Public Function gstrNumGN(num As Integer) As String
        Dim strResult As String = ""
        Dim intR As Integer
        Dim st As String = num.ToString("0000")
        Dim c() As Char = st.ToCharArray

        ' Four places suffice only below 4000, since the thousands row stops at ＭＭＭ.
        If (num < 4000) Then
            ' TryParse sets intR to 0 when the character is not a digit, which selects the blank
            ' entry of that place.
            Integer.TryParse(c(0).ToString, intR)
            strResult = RomanNumerals(3)(intR)
            Integer.TryParse(c(1).ToString, intR)
            strResult += RomanNumerals(2)(intR)
            Integer.TryParse(c(2).ToString, intR)
            strResult += RomanNumerals(1)(intR)
            Integer.TryParse(c(3).ToString, intR)
            strResult += RomanNumerals(0)(intR)
        Else
            strResult = StrConv(num.ToString, VbStrConv.Wide, 1041)
        End If
        ' Removes the full-width spaces that stand for zero digits, so 1005 becomes "ＭⅤ".
        Return strResult.Replace("　", "")

    End Function


    ''' <summary>
    ''' Builds spreadsheet-style labels from gstrNumABC: 1 to 26 use one entry, 27 to 702 two, 703
    ''' to 18278 three, and larger values fall back to full-width digits. Zero and negative values
    ''' match no case, so the result stays Nothing, and any exception is swallowed, leaving whatever
    ''' result held.
    ''' </summary>
    Friend Function gstrNumAB(num As Integer) As String
        Dim result As String = Nothing
        Dim wstr As String

        Try
            Select Case num
                Case 1 To 26
ONE:                result = gstrNumABC(num)
                    Exit Select

                Case 27 To 702
' The leading entry is Int((num − 1) / 26) and the trailing entry is num Mod 26; for 28 that is
' entries 1 and 2. Full-width spaces coming from the table are removed after joining.
TWO:                wstr = gstrNumABC(CInt(Int((num - 1) / 26))) & gstrNumABC(num Mod 26)
                    result = wstr.Replace("　", "")
                    Exit Select
                Case 703 To 18278
                    ' Three-part label: for 703 the first index is (703 − 27) / 676 = 1 and the
                    ' middle is ((703 − 1) Mod 676) / 26 = 1. The last part, added below, is 703
                    ' Mod 26 = 1.
                    wstr = gstrNumABC(CInt(Int((num - 27) / 676))) & gstrNumABC(CInt(Int(((num - 1) Mod 676) / 26)))
                    wstr = wstr & gstrNumABC(num Mod 26)

                    result = wstr.Replace("　", "")
                    Exit Select
                Case Is > 18278
' Beyond three letters the number is shown as full-width digits instead.
UFO:                result = StrConv(num.ToString, VbStrConv.Wide, 1041)

                    Exit Select
            End Select
        Catch ex As Exception

        End Try


        Return result
    End Function


    '時間割テーブルの各データ構造定義
    Structure tblClass
        ''' <summary>
        ''' Also the element type of Room, wkRoom and wkRoom2. Because this is a structure, an
        ''' assignment copies the fields but shares iOPT.iNM with the source, so use Clones when the
        ''' copy needs its own grid.
        ''' </summary>
        Dim lngColor As Integer 'アイテム（クラスだと、ゼロだったら自動）
        Dim intPRTJun As Integer
        Dim intNum As Integer
        Dim strName As String
        Dim strName1 As String
        Dim strName2 As String
        Dim intSchool As Short
        Dim intRoom As Integer
        Dim intLEN As Integer   'アイテム（人数)
        Dim intSpecialP As Integer  'アイテム（特殊な配置パターン）
        Dim intRNoGakkouTime As Integer
        Dim intNoGakkouRenzoku As Integer
        Dim intRNoGakunenTime As Integer
        Dim intNoGakunenRenzoku As Integer
        Dim iLock As Integer
        Dim iOPT As tbl1416
        Dim optMASK As Integer

        Dim strZoku1 As String
        Dim strZoku2 As String
        Dim strZoku3 As String
        Dim strZoku4 As String

        ''' <summary>
        ''' Initialize gives the fresh grid, which starts as Nothing, bounds 12 and 16 (221 cells).
        ''' Array.Copy then fills it from NewOpt in flat order, so NewOpt.iNM must hold no more than
        ''' those 221 cells. Names start as 新規, and intSchool follows the current GintGakkoFLG.
        ''' </summary>
        Sub New(NewOpt As tbl1416)
            iOPT.Initialize()
            Array.Copy(NewOpt.iNM, iOPT.iNM, NewOpt.iNM.Length)
            strName = "新規"
            strName1 = "新規"
            strName2 = "新規"
            intSpecialP = 0
            intLEN = 1
            intRoom = 0
            strZoku1 = ""
            intSchool = GintGakkoFLG

        End Sub

        ''' <summary>
        ''' The reNew value is never read; the parameter only selects this overload, which leaves
        ''' names empty and intLEN at 1 and gives a 13 × 17 grid.
        ''' </summary>
        Sub New(reNew As Boolean)
            strName = ""
            strName1 = ""
            strName2 = ""
            strZoku1 = ""
            intSpecialP = 0
            intLEN = 1
            intRoom = 0
            intSchool = GintGakkoFLG
            iOPT.Initialize()
        End Sub

        ''' <summary>
        ''' Repairs an entry: Nothing names become empty, intLEN, intRoom and intSchool are reset,
        ''' and the grid is created or grown to the current gintDay and gintHour. Because those
        ''' three fields are overwritten, InitTbClass calls this only for entries that have no grid.
        ''' </summary>
        Sub Initialize()

            ' VB string equality treats Nothing and an empty string alike, so an already empty
            ' field is simply assigned again.
            If strZoku1 = Nothing Then strZoku1 = ""

            If strName = Nothing Then strName = ""
            If strName1 = Nothing Then strName1 = ""
            If strName2 = Nothing Then strName2 = ""
            intLEN = 1
            intRoom = 0
            intSchool = GintGakkoFLG
            iOPT.Initialize()
        End Sub


        ''' <summary>
        ''' MemberwiseClone copies every field, and the grid array is then cloned so that edits to
        ''' the copy's cells never reach this entry. An entry with no grid gives its copy a fresh 13
        ''' × 17 grid instead.
        ''' </summary>
        Function Clones() As tblClass

            Dim New1 As tblClass = DirectCast(Me.MemberwiseClone(), tblClass)
            If iOPT.iNM IsNot Nothing Then
                New1.iOPT.iNM = DirectCast(iOPT.iNM.Clone(), Integer(,))
            Else
                New1.iOPT.Initialize()
            End If

            Return New1

        End Function
    End Structure


    ''' <summary>
    ''' Lesson record; as with tblClass, its grid array sits inside a value type, so only Clones
    ''' yields an unshared copy. Both declared constructors and Initialize set int2PDState to 2.
    ''' </summary>
    Structure tblLesson
        Dim lngColor As Integer
        Dim intPRTJun As Integer
        Dim intNOCount As Integer
        Dim int2DayRun As Integer
        Dim int2DayWKEND As Integer
        Dim int2DayOnly2 As Integer
        Dim int2PDay As Integer
        Dim int2PDEach As Integer
        Dim int2PDState As Integer
        Dim int2NoAFTN As Integer
        Dim intCareAFTN As Integer
        Dim intNum As Integer
        Dim strName As String
        Dim strName1 As String
        Dim strName2 As String
        Dim intSchool As Short
        Dim intSpecialP As Integer
        Dim intRoom As Integer
        Dim intLEN As Integer
        Dim iLock As Integer
        Dim optMASK As Integer
        Dim iOPT As tbl1416
        Dim strZoku1 As String
        Dim strZoku2 As String
        Dim strZoku3 As String

        ''' <summary>
        ''' The same template copy as in tblClass: the grid starts at 13 × 17 and NewOpt's cells are
        ''' copied into it in flat order. intLEN is left at 0 here, whereas the tblClass constructor
        ''' sets it to 1.
        ''' </summary>
        Sub New(NewOpt As tbl1416)
            iOPT.Initialize()
            Array.Copy(NewOpt.iNM, iOPT.iNM, NewOpt.iNM.Length)
            strName = "新規"
            strName1 = "新規"
            strName2 = "新規"
            int2PDState = 2
        End Sub

        Sub New(reNew As Boolean)
            iOPT.Initialize()
            strName = ""
            strName1 = ""
            strName2 = ""
            int2PDState = 2
        End Sub

        ''' <summary>
        ''' Unlike the tblClass version, this keeps intLEN and intRoom, but it always resets
        ''' intSchool to GintGakkoFLG and int2PDState to 2.
        ''' </summary>
        Sub Initialize()
            iOPT.Initialize()
            If strName = Nothing Then strName = ""
            If strName1 = Nothing Then strName1 = ""
            If strName2 = Nothing Then strName2 = ""
            intSchool = GintGakkoFLG
            int2PDState = 2
        End Sub

        ''' <summary>
        ''' Deep-copies the grid as tblClass.Clones does but without a Nothing check, so the
        ''' source's iOPT.iNM must already exist.
        ''' </summary>
        Function Clones() As tblLesson

            Dim New1 As tblLesson = DirectCast(Me.MemberwiseClone(), tblLesson)
            New1.iOPT.iNM = DirectCast(iOPT.iNM.Clone(), Integer(,))
            Return New1

        End Function
    End Structure


    ''' <summary>
    ''' Teacher record. intSchool is Integer here while tblClass and tblLesson use Short, so under
    ''' Option Strict a value moved between them needs an explicit conversion.
    ''' </summary>
    Structure tblTeach
        'アイテム（教師）
        Dim lngColor As Integer 'アイテム（クラスだと、ゼロだったら自動）
        Dim intPRTJun As Integer
        Dim intNum As Integer
        Dim strName As String
        Dim strName1 As String
        Dim strName2 As String
        Dim intSchool As Integer
        Dim intRoom As Integer
        Dim intLEN As Integer   'アイテム（人数)
        Dim iLock As Integer

        Dim iOPT As tbl1416
        Dim optRENZOK As Integer
        Dim optRENs As Short
        Dim optRENBRK As Short
        Dim opt1JKin As Short
        Dim optGOZEN As Short
        Dim optTCLSRen As Short

        Dim optSameGakunen As Short
        Dim optSameSchoolREN As Short
        Dim optNoSameSchoolPDay As Short
        Dim optMAX As Integer
        Dim optMAXAM As Integer
        Dim optMAXPM As Integer
        Dim optMAXKousoku As Integer
        Dim optMAXKousokuHiruyasumi As Integer

        Dim optMASK As Integer

        Dim opt1JKN As Integer
        Dim optNJKN As Integer
        Dim optONAJ As Integer

        Dim strZoku1 As String
        Dim strZoku2 As String
        Dim strZoku3 As String
        Dim strZoku4 As String
        Dim strZoku5 As String
        Dim strZoku6 As String

        ''' <summary>
        ''' Names that are still Nothing are filled with spaces, 17, 17 and 9 characters, rather
        ''' than left empty. optRENBRK starts at 1, and the grid starts with bounds 12 and 16.
        ''' </summary>
        Sub New(reNew As Boolean)


            If strName Is Nothing Then strName = New String(" "c, 17)
            If strName1 Is Nothing Then strName1 = New String(" "c, 17)
            If strName2 Is Nothing Then strName2 = New String(" "c, 9)
            optRENBRK = 1
            iOPT.Initialize()
        End Sub

        ''' <summary>
        ''' Clones NewOpt's grid, so unlike the tblClass and tblLesson constructors the new grid
        ''' keeps NewOpt's size, whatever it is.
        ''' </summary>
        Sub New(NewOpt As tbl1416)

            iOPT.iNM = DirectCast(NewOpt.iNM.Clone(), Integer(,))
            strName = "新規"
            strName1 = "新規"
            strName2 = "新規"
            intSchool = GintGakkoFLG
            optRENBRK = 1
            intLEN = 1
        End Sub

        ''' <summary>
        ''' Only fills Nothing names with spaces and creates or grows the grid; no other field is
        ''' reset, so a loaded entry keeps its values.
        ''' </summary>
        Sub Initialize()
            If strName Is Nothing Then strName = New String(" "c, 17)
            If strName1 Is Nothing Then strName1 = New String(" "c, 17)
            If strName2 Is Nothing Then strName2 = New String(" "c, 9)
            iOPT.Initialize()
        End Sub

        Function Clones() As tblTeach

            Dim New1 As tblTeach = DirectCast(Me.MemberwiseClone(), tblTeach)
            New1.iOPT.iNM = DirectCast(iOPT.iNM.Clone(), Integer(,))
            Return New1

        End Function

    End Structure

    ''' <summary>
    ''' Wraps one two-dimensional Integer grid addressed as iNM(day, hour), whose size the two
    ''' Initialize overloads grow from the day and hour counts.
    ''' </summary>
    Structure tbl1416


        Public iNM(,) As Integer

        ''' <summary>
        ''' Upper bounds are the larger of 12 and gintDay, and the larger of 16 and gintHour.
        ''' Example: gintDay 5 and gintHour 7 give iNM(12, 16), while gintDay 14 and gintHour 8 give
        ''' iNM(14, 16). The reNew value is not read.
        ''' </summary>
        Sub New(reNew As Boolean)



            If gintDay <= 12 Then
                If gintHour <= 16 Then
                    ReDim iNM(12, 16)
                Else
                    ReDim iNM(12, gintHour)
                End If
            Else
                If gintHour <= 16 Then
                    ReDim iNM(gintDay, 16)
                Else
                    ReDim iNM(gintDay, gintHour)
                End If
            End If
        End Sub


        ''' <summary>
        ''' Grows the grid to at least initDay by initHour. ReDim Preserve can change only the last
        ''' dimension, so extra hours are added in place, but extra days need a new array. Growth
        ''' runs only when the grid exists and the global gintDay and gintHour are both nonzero;
        ''' otherwise the grid is given bounds 12 and 16.
        ''' </summary>
        Sub Initialize(initDay As Integer, initHour As Integer)

            If iNM IsNot Nothing AndAlso gintDay <> 0 AndAlso gintHour <> 0 Then

                Dim maxDay As Integer = iNM.GetUpperBound(0)
                Dim maxHour As Integer = iNM.GetUpperBound(1)

                If maxDay >= initDay Then
                    If maxHour < initHour Then
                        ReDim Preserve iNM(maxDay, initHour)

                    End If
                Else
                    Dim wkDim(initDay, maxHour) As Integer

                    If maxHour < initHour Then
                        ReDim Preserve wkDim(initDay, initHour)

                    End If
                    Array.Copy(iNM, wkDim, iNM.Length)
                    iNM = DirectCast(wkDim.Clone(), Integer(,))
                End If
            Else
                ' With no grid yet, ReDim Preserve simply allocates one with bounds 12 and 16.
                ReDim Preserve iNM(12, 16)
            End If
        End Sub

        ''' <summary>
        ''' The same growth as the overload above, with the current gintDay and gintHour as targets;
        ''' the record structures and InitTb1416 call this version.
        ''' </summary>
        Sub Initialize()
            If iNM IsNot Nothing AndAlso gintDay <> 0 AndAlso gintHour <> 0 Then

                Dim maxDay As Integer = iNM.GetUpperBound(0)
                Dim maxHour As Integer = iNM.GetUpperBound(1)
                ' Fast path: a grid no larger than 13 × 17 that already covers the current counts
                ' is left untouched. Example: bounds 12 and 16 with gintDay 5 and gintHour 6 exit
                ' here.
                If maxDay <= 12 AndAlso maxHour <= 16 AndAlso gintDay <= maxDay AndAlso gintHour <= maxHour Then
                    Exit Sub
                End If

                ' When there are enough days, only the hour dimension may need widening, which
                ' ReDim Preserve allows. Example: bounds 12 and 16 with gintHour 18 become 12 and
                ' 18.
                If maxDay >= gintDay Then
                    If maxHour < gintHour Then
                        ReDim Preserve iNM(maxDay, gintHour)

                    End If
                Else
                    ' When there are too few days, a new array gets bound gintDay for days and the
                    ' larger of the two hour bounds.
                    Dim wkDim(gintDay, maxHour) As Integer
                    If maxHour < gintHour Then
                        ReDim Preserve wkDim(gintDay, gintHour)
                    End If
                    ' Cells are copied by day and period, so each day's periods land on the same
                    ' day even when the period width grows. Example: a 13 × 17 grid copied into a
                    ' 20 × 17 grid keeps every cell in place.
                    For d As Integer = 0 To maxDay
                        For h As Integer = 0 To maxHour
                            wkDim(d, h) = iNM(d, h)
                        Next
                    Next
                    iNM = DirectCast(wkDim.Clone(), Integer(,))
                End If

            Else
                ' With no grid yet, or while either count is 0, the grid gets bounds 12 and 16.
                ReDim Preserve iNM(12, 16)
            End If

        End Sub

    End Structure

    ''' <summary>
    ''' Four integer fields; sjEditFlg is this module's instance of the structure.
    ''' </summary>
    Structure tblSSJJ
        Dim iSJFlg As Integer
        Dim iSS As Integer
        Dim iJJ As Integer
        Dim iRFlg As Integer
    End Structure

    ''' <summary>
    ''' Indexing an array of structures yields the element itself, so Initialize changes it in
    ''' place; a For Each loop variable would be a copy and the change would be lost.
    ''' </summary>
    Sub InitTb1416(ByRef tbl() As tbl1416)
        For i As Integer = 0 To tbl.Length - 1
            tbl(i).Initialize()
        Next
    End Sub

    ''' <summary>
    ''' Function form of Clones, suitable wherever a converter delegate is needed, such as in
    ''' Array.ConvertAll.
    ''' </summary>
    Function tClaClones(target As tblClass) As tblClass
        Return target.Clones()
    End Function

    ''' <summary>
    ''' Initializes only elements with no grid, because tblClass.Initialize also resets intLEN,
    ''' intRoom and intSchool and would overwrite loaded values.
    ''' </summary>
    Sub InitTbClass(ByRef tbl() As tblClass)
        For i As Integer = 0 To tbl.Length - 1
            If tbl(i).iOPT.iNM Is Nothing Then tbl(i).Initialize()
        Next
    End Sub

    ''' <summary>
    ''' A lighter repair than InitTbClass: a missing grid gets bounds 12 and 16, no other field is
    ''' touched, and existing grids are not grown to the current counts.
    ''' </summary>
    Sub FixClass(ByRef tbl() As tblClass)
        For i As Integer = 0 To tbl.Length - 1
            If tbl(i).iOPT.iNM Is Nothing Then ReDim Preserve tbl(i).iOPT.iNM(12, 16)
        Next
    End Sub


    Function tLesClones(target As tblLesson) As tblLesson
        Return target.Clones()

    End Function

    ''' <summary>
    ''' Deep copy whose intNum is set back to the source's value after cloning.
    ''' </summary>
    Function tLesItteClones(target As tblLesson) As tblLesson

        Dim intNum As Integer = target.intNum
        tLesItteClones = target.Clones()
        tLesItteClones.intNum = intNum
        Return tLesItteClones

    End Function

    ''' <summary>
    ''' Calls Initialize on every element, not only those lacking a grid, so each element's
    ''' intSchool becomes GintGakkoFLG and its int2PDState becomes 2.
    ''' </summary>
    Sub InitTbLesson(ByRef tbl() As tblLesson)
        For i As Integer = 0 To tbl.Length - 1
            tbl(i).Initialize()
        Next
    End Sub

    ''' <summary>
    ''' Gives lesson entries that have no grid bounds 12 and 16, leaving every other field as it is.
    ''' </summary>
    Sub FixLesson(ByRef tbl() As tblLesson)
        For i As Integer = 0 To tbl.Length - 1
            If tbl(i).iOPT.iNM Is Nothing Then ReDim Preserve tbl(i).iOPT.iNM(12, 16)
        Next
    End Sub

    ''' <summary>
    ''' Like InitTbClass, limited to entries with no grid; for teachers, Initialize also fills
    ''' Nothing names with spaces.
    ''' </summary>
    Sub InitTbTeach(ByRef tbl() As tblTeach)
        For i As Integer = 0 To tbl.Length - 1
            If tbl(i).iOPT.iNM Is Nothing Then tbl(i).Initialize()
        Next
    End Sub

    ''' <summary>
    ''' Gives teacher entries that have no grid bounds 12 and 16 and touches nothing else.
    ''' </summary>
    Sub FixTeach(ByRef tbl() As tblTeach)
        For i As Integer = 0 To tbl.Length - 1
            If tbl(i).iOPT.iNM Is Nothing Then ReDim Preserve tbl(i).iOPT.iNM(12, 16)
        Next
    End Sub

    ''' <summary>
    ''' Removes Count entries from JUGYO starting at index by copying later entries left through
    ''' Clones. The array keeps its length, so the last Count slots keep their old values. Example:
    ''' length 10, index 2, Count 3 copies entries 5 to 9 into 2 to 6 and leaves 7 to 9 as they
    ''' were. If index + Count is past the end, nothing moves and True is returned; any exception,
    ''' including JUGYO being Nothing, returns False.
    ''' </summary>
    Public Function RemoveJYUGYO(index As Integer, Count As Integer) As Boolean
        Try
            Dim j As Integer = 0
            For i As Integer = index + Count To JUGYO.Length - 1
                JUGYO(index + j) = JUGYO(i).Clones()
                j += 1
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Sub InitTbJYUGYO(ByRef tbl() As TblAllJYUGYO)
        InitTbGOUDO(tbl)
    End Sub

    Function tJYUGYOClones(target As TblAllJYUGYO) As TblAllJYUGYO
        Return target.Clones()
    End Function

    ''' <summary>
    ''' Fixed-shape record: LDDHH has bounds 12 and 16 (221 cells), and iCC, iLL and iTT have bound
    ''' 120 (121 cells each). These are the sizes that the MarshalAs and VBFixedArray attributes
    ''' declare.
    ''' </summary>
    Structure tblTest
        Dim iNen As Integer
        Dim sNEN As String

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=221), VBFixedArray(12, 16)> Dim LDDHH(,) As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=121), VBFixedArray(120)> Dim iCC() As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=121), VBFixedArray(120)> Dim iLL() As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=121), VBFixedArray(120)> Dim iTT() As Integer
        Dim CC As Integer
        Dim RR As Integer

        ''' <summary>
        ''' Allocates the arrays at their fixed sizes while keeping existing values; ReDim Preserve
        ''' can change only LDDHH's last dimension. InitTbTest calls this only when LDDHH is
        ''' Nothing.
        ''' </summary>
        Sub Initialize()
            ReDim Preserve LDDHH(12, 16)
            ReDim Preserve iCC(120)
            ReDim Preserve iLL(120)
            ReDim Preserve iTT(120)
        End Sub

        ''' <summary>
        ''' Allocates all four arrays at their fixed sizes; the reNew value is not read.
        ''' </summary>
        Public Sub New(reNew As Boolean)


            ReDim LDDHH(12, 16)
            ReDim iCC(120)
            ReDim iLL(120)
            ReDim iTT(120)

        End Sub

        ''' <summary>
        ''' MemberwiseClone copies CC, RR, iNen and sNEN, and each of the four arrays is then
        ''' cloned, so the copy shares none of them.
        ''' </summary>
        Function Clones() As tblTest

            Dim New1 As tblTest = DirectCast(Me.MemberwiseClone(), tblTest)
            New1.LDDHH = DirectCast(LDDHH.Clone(), Integer(,))
            New1.iCC = DirectCast(iCC.Clone(), Integer())
            New1.iLL = DirectCast(iLL.Clone(), Integer())
            New1.iTT = DirectCast(iTT.Clone(), Integer())
            Return New1

        End Function
    End Structure

    ''' <summary>
    ''' Twenty-one preallocated entries, indices 0 to 20, each with its arrays already sized by New
    ''' tblTest(True).
    ''' </summary>
    Public tNen() As tblTest = {New tblTest(True), New tblTest(True), New tblTest(True),
                         New tblTest(True), New tblTest(True), New tblTest(True),
                         New tblTest(True), New tblTest(True), New tblTest(True),
                         New tblTest(True), New tblTest(True), New tblTest(True),
                         New tblTest(True), New tblTest(True), New tblTest(True),
                         New tblTest(True), New tblTest(True), New tblTest(True),
                         New tblTest(True), New tblTest(True), New tblTest(True)}
    Public gstrItiranSettei(4) As String
    Public gstrItiranSetteiv2(4) As String

    ''' <summary>
    ''' Bounds 41 and 2, giving 42 rows of three strings.
    ''' </summary>
    Public gstrAtoB(41, 2) As String

    ''' <summary>
    ''' Allocates arrays only for entries whose LDDHH is Nothing. Entries are updated in place
    ''' because they are indexed directly rather than copied.
    ''' </summary>
    Public Sub InitTbTest(ByRef tbl() As tblTest)
        For i As Integer = 0 To tbl.Length - 1
            If tbl(i).LDDHH Is Nothing Then tbl(i).Initialize()
        Next
    End Sub

    Function tTestClones(target As tblTest) As tblTest
        Return target.Clones()
    End Function

    Public Const Limit_of_TANISU As Integer = 32

    ''' <summary>
    ''' Backing array for the [Class] property below. Assign or ReDim this field, since the property
    ''' has no setter; the property returns whatever array this field holds at the moment it is
    ''' read.
    ''' </summary>
    Public Class_Renamed() As tblClass
    ' Define.[Class] で読む箇所のための別名（中身は Class_Renamed と同じ配列）
    Public ReadOnly Property [Class] As tblClass()
        Get
            Return Class_Renamed
        End Get
    End Property
    Public wkClass() As tblClass
    Public wkClass2() As tblClass
    Public Room() As tblClass
    Public wkRoom() As tblClass
    Public wkRoom2() As tblClass
    Public Lesson() As tblLesson
    Public wkLesson() As tblLesson
    Public wkLesson2() As tblLesson
    Public Teach() As tblTeach
    Public wkTeach() As tblTeach
    Public wkTeach2() As tblTeach
    Public Sentaku() As TblAllJYUGYO
    Public HnSENTAKU() As TblAllJYUGYO
    Public PwkSENTAKU() As TblAllJYUGYO
    Public WKSentak2() As TblAllJYUGYO
    ''' <summary>
    ''' The array that RemoveJYUGYO compacts in place.
    ''' </summary>
    Public JUGYO() As TblAllJYUGYO
    Public HnJUGYO() As TblAllJYUGYO
    Public intHnClass As Integer
    Public intHnRoom As Integer
    Public intHnTeach As Integer
    Public Tjikan(,) As Integer
    Public TenaVFLGT As Integer
    Public TenaVFLGC As Integer
    Public TenaVFLGR As Integer
    Public TenaVFLGL As Integer
    Public JisyuCC As Integer
    Public JisyuRR As Integer
    Public JisyuLL As Integer
    Public JisyuTT As Integer
    Public JisyuTTH As Integer
    Public JisyuHH As Integer
    Public JisyuDD As Integer
    Public JisyuFLG As Integer
    Public JisyuSJ As Integer
    Public JisyuJNO As Integer
    Public JisyuJJ As Integer
    Public JisyuJnum As Integer
    Public JisyuKnum As Integer
    Public JisyuHOPT As Integer

    ''' <summary>
    ''' Brings the per-item day/hour tables up to the current gintDay and gintHour. Parallel.For
    ''' runs four branches at once, for class, room, lesson and teacher tables, and each branch
    ''' assigns only its own In and Hn arrays, so no two branches write the same array. Every cell
    ''' of an In table is also cleared, while Hn tables are only grown and keep their contents; the
    ''' lesson branch grows no Hn table.
    ''' </summary>
    Sub ReDimIN()
        Try
            Parallel.For(0, 4, Sub(i As Integer)
                Select Case i
                    Case 0

                        ' An element with no day table is replaced by a fresh TblIN2020(True).
                        ' Otherwise each missing day and hour is appended one at a time as the
                        ' loops climb. Example: a table with days 0 to 4 and gintDay 5 gains day 5
                        ' as a row of gintHour + 1 new cells.
                        InClass2020 = Array.ConvertAll(InClass2020, Function(tib As TblIN2020)
                            If tib.DDHH Is Nothing Then
                                Return New TblIN2020(True)
                            End If

                            For ii = 0 To gintDay
                                If tib.DDHH.Length <= ii Then
                                    ' ReDim Preserve adds the one missing day slot, which starts
                                    ' as Nothing, so the next two lines give it a row of new
                                    ' cells.
                                    ReDim Preserve tib.DDHH(ii)
                                    ReDim tib.DDHH(ii)(gintHour)
                                    tib.DDHH(ii) = Array.ConvertAll(tib.DDHH(ii), Function(a0) New tblINDH2020(True))
                                End If
                                For iii = 0 To gintHour
                                    If tib.DDHH(ii).Length <= iii Then
                                        ' A short day row gains one hour at a time, and its
                                        ' earlier cells are kept.
                                        ReDim Preserve tib.DDHH(ii)(iii)
                                        tib.DDHH(ii)(iii) = New tblINDH2020(True)
                                    End If
                                    ' Every cell up to gintDay and gintHour, old or new, is
                                    ' cleared, so no cell in range keeps its earlier IntNKJH_AR
                                    ' values or IntNumZero.
                                    Array.Clear(tib.DDHH(ii)(iii).IntNKJH_AR, 0, tib.DDHH(ii)(iii).IntNKJH_AR.Length())
                                    tib.DDHH(ii)(iii).IntNumZero = 0
                                Next

                            Next
                            Return tib
                        End Function)
                        Try
                            ' Grows HnClass2020 to at least as many entries as InClass2020. When
                            ' HnClass2020 is Nothing, reading Length throws and the Catch below
                            ' rebuilds it.
                            If HnClass2020.Length < InClass2020.Length Then
                                ReDim Preserve HnClass2020(InClass2020.Length - 1)
                            End If
                            If HnClass2020 IsNot Nothing Then
                                ' The same growth as for InClass2020 but without clearing, so
                                ' existing Hn cells keep their values.
                                HnClass2020 = Array.ConvertAll(HnClass2020, Function(tib As TblIN2020)
                                    If tib.DDHH Is Nothing Then
                                        Return New TblIN2020(True)
                                    End If
                                    For ii = 0 To gintDay
                                        If tib.DDHH.Length <= ii Then
                                            ReDim Preserve tib.DDHH(ii)
                                            ReDim tib.DDHH(ii)(gintHour)
                                            tib.DDHH(ii) = Array.ConvertAll(tib.DDHH(ii), Function(a0) New tblINDH2020(True))
                                        End If
                                        For iii = 0 To gintHour
                                            If tib.DDHH(ii).Length <= iii Then
                                                ReDim Preserve tib.DDHH(ii)(iii)
                                                tib.DDHH(ii)(iii) = New tblINDH2020(True)
                                            End If
                                        Next
                                    Next
                                    Return tib
                                End Function)
                            End If
                        Catch ex As Exception
                            ' Fallback with bound gintClass + 1, that is gintClass + 2 entries,
                            ' which are then passed to InitTbINand2.
                            ReDim HnClass2020(gintClass + 1)
                            InitTbINand2(HnClass2020)
                        End Try
                    Case 1

                        ' Room branch: the same steps as the class branch, applied to InRoom2020
                        ' and HnRoom2020.
                        InRoom2020 = Array.ConvertAll(InRoom2020, Function(tib As TblIN2020)
                            If tib.DDHH Is Nothing Then
                                Return New TblIN2020(True)
                            End If

                            For ii = 0 To gintDay
                                If tib.DDHH.Length <= ii Then
                                    ReDim Preserve tib.DDHH(ii)
                                    ReDim tib.DDHH(ii)(gintHour)
                                    tib.DDHH(ii) = Array.ConvertAll(tib.DDHH(ii), Function(a0) New tblINDH2020(True))
                                End If
                                For iii = 0 To gintHour
                                    If tib.DDHH(ii).Length <= iii Then
                                        ReDim Preserve tib.DDHH(ii)(iii)
                                        tib.DDHH(ii)(iii) = New tblINDH2020(True)
                                    End If
                                    Array.Clear(tib.DDHH(ii)(iii).IntNKJH_AR, 0, tib.DDHH(ii)(iii).IntNKJH_AR.Length())
                                    tib.DDHH(ii)(iii).IntNumZero = 0
                                Next

                            Next
                            Return tib
                        End Function)
                        Try
                            If HnRoom2020.Length < InRoom2020.Length Then
                                ReDim Preserve HnRoom2020(InRoom2020.Length - 1)
                            End If
                            If HnRoom2020 IsNot Nothing Then
                                HnRoom2020 = Array.ConvertAll(HnRoom2020, Function(tib As TblIN2020)
                                    If tib.DDHH Is Nothing Then
                                        Return New TblIN2020(True)
                                    End If
                                    For ii = 0 To gintDay
                                        If tib.DDHH.Length <= ii Then
                                            ReDim Preserve tib.DDHH(ii)
                                            ReDim tib.DDHH(ii)(gintHour)
                                            tib.DDHH(ii) = Array.ConvertAll(tib.DDHH(ii), Function(a0) New tblINDH2020(True))
                                        End If
                                        For iii = 0 To gintHour
                                            If tib.DDHH(ii).Length <= iii Then
                                                ReDim Preserve tib.DDHH(ii)(iii)
                                                tib.DDHH(ii)(iii) = New tblINDH2020(True)
                                            End If
                                        Next
                                    Next
                                    Return tib
                                End Function)
                            End If
                        Catch ex As Exception
                            ' Fallback sized from gintRoom, just as the class fallback is sized
                            ' from gintClass.
                            ReDim HnRoom2020(gintRoom + 1)
                            InitTbINand2(HnRoom2020)
                        End Try
                    Case 2

                        ' Lesson branch: only InLesson2020 is grown and cleared.
                        InLesson2020 = Array.ConvertAll(InLesson2020, Function(tib As TblIN2020)
                            If tib.DDHH Is Nothing Then
                                Return New TblIN2020(True)
                            End If

                            For ii = 0 To gintDay
                                If tib.DDHH.Length <= ii Then
                                    ReDim Preserve tib.DDHH(ii)
                                    ReDim tib.DDHH(ii)(gintHour)
                                    tib.DDHH(ii) = Array.ConvertAll(tib.DDHH(ii), Function(a0) New tblINDH2020(True))
                                End If
                                For iii = 0 To gintHour
                                    If tib.DDHH(ii).Length <= iii Then
                                        ReDim Preserve tib.DDHH(ii)(iii)
                                        tib.DDHH(ii)(iii) = New tblINDH2020(True)
                                    End If
                                    Array.Clear(tib.DDHH(ii)(iii).IntNKJH_AR, 0, tib.DDHH(ii)(iii).IntNKJH_AR.Length())
                                    tib.DDHH(ii)(iii).IntNumZero = 0
                                Next

                            Next
                            Return tib
                        End Function)
                    Case 3
                        ' Teacher branch: the same steps as the class branch, applied to
                        ' InTeach2020 and HnTeach2020.
                        InTeach2020 = Array.ConvertAll(InTeach2020, Function(tib As TblIN2020)
                            If tib.DDHH Is Nothing Then
                                Return New TblIN2020(True)
                            End If

                            For ii = 0 To gintDay
                                If tib.DDHH.Length <= ii Then
                                    ReDim Preserve tib.DDHH(ii)
                                    ReDim tib.DDHH(ii)(gintHour)
                                    tib.DDHH(ii) = Array.ConvertAll(tib.DDHH(ii), Function(a0) New tblINDH2020(True))
                                End If
                                For iii = 0 To gintHour
                                    If tib.DDHH(ii).Length <= iii Then
                                        ReDim Preserve tib.DDHH(ii)(iii)
                                        tib.DDHH(ii)(iii) = New tblINDH2020(True)
                                    End If
                                    Array.Clear(tib.DDHH(ii)(iii).IntNKJH_AR, 0, tib.DDHH(ii)(iii).IntNKJH_AR.Length())
                                    tib.DDHH(ii)(iii).IntNumZero = 0
                                Next

                            Next
                            Return tib
                        End Function)
                        Try
                            If HnTeach2020.Length < InTeach2020.Length Then
                                ReDim Preserve HnTeach2020(InTeach2020.Length - 1)
                            End If
                            If HnTeach2020 IsNot Nothing Then
                                HnTeach2020 = Array.ConvertAll(HnTeach2020, Function(tib As TblIN2020)
                                    If tib.DDHH Is Nothing Then
                                        Return New TblIN2020(True)
                                    End If
                                    For ii = 0 To gintDay
                                        If tib.DDHH.Length <= ii Then
                                            ReDim Preserve tib.DDHH(ii)
                                            ReDim tib.DDHH(ii)(gintHour)
                                            tib.DDHH(ii) = Array.ConvertAll(tib.DDHH(ii), Function(a0) New tblINDH2020(True))
                                        End If
                                        For iii = 0 To gintHour
                                            If tib.DDHH(ii).Length <= iii Then
                                                ReDim Preserve tib.DDHH(ii)(iii)
                                                tib.DDHH(ii)(iii) = New tblINDH2020(True)
                                            End If
                                        Next
                                    Next
                                    Return tib
                                End Function)
                            End If
                        Catch ex As Exception

                            ReDim HnTeach2020(gintTeach + 1)
                            InitTbINand2(HnTeach2020)
                        End Try
                End Select
            End Sub)


        Catch ex As Exception
            ' Parallel.For rethrows branch failures as an AggregateException, which is caught
            ' here, including failures in the In conversions, which have no inner Try. Whichever
            ' branch failed, all three Hn arrays are then resized to bounds gintClass + 1,
            ' gintRoom + 1 and gintTeach + 1 and passed to InitTbINand2.
            ReDim Preserve HnClass2020(gintClass + 1)
            InitTbINand2(HnClass2020)
            ReDim Preserve HnRoom2020(gintRoom + 1)
            InitTbINand2(HnRoom2020)
            ReDim Preserve HnTeach2020(gintTeach + 1)
            InitTbINand2(HnTeach2020)

        End Try
    End Sub
    ''' <summary>
    ''' tINClones and tIN2Clones both just return target.Clones() and differ only in name.
    ''' </summary>
    Function tINClones(target As TblIN2020) As TblIN2020
        Return target.Clones()
    End Function
    Function tIN2Clones(target As TblIN2020) As TblIN2020
        Return target.Clones()
    End Function


    Public gflgDO As Integer
    Public gintSIKO As Integer
    Public gintABC As Integer
    Public gintAutoNUM As Integer
    Public GintAfter_CLAB As Integer
    Public GintAfter_TEAB As Integer

    Public gintONAJI As Integer
    Public gintONAJIJS As Integer
    Public gintNoTndm As Integer
    Public GintNoOverHiruyasumi As Integer
    Public gintONAJIJSEN As Integer
    Public gintOPTMAX As Integer
    Public gintOPTREN As Integer
    Public gintOPTRENBRK As Integer
    Public gintOPTDBLV As Integer
    Public gintOPTGOZEN As Integer
    Public gintOPTYOKO As Integer
    Public gintRENDO As Integer
    Public gintAIRENDO As Integer
    Public GintAutoSaveByGen As Integer
    Public GintAutoSaveGenNum As Integer
    Public GintAutoSaveGenCurrentNum As Integer
    Public gintTEIAN As Integer
    Public gintTEIANColor As Integer
    Public gintLCNT As Integer
    Public gintLSPCNT As Integer
    Public gintOPTCHO As Integer
    Public gintTryLIMIT As Integer
    Public gintTEIANV As Integer    ' V3ではいずれ抹消可だと思う
    Public gintOSIDASI As Integer      'オプション 「押し出し」
    Public gintOSIDASIRoom As Integer
    Public GintKAKUTEI_NoOverlap As Integer 'オプション 見送り
    Public gintSINTYOK As Integer   'オプション　教授日にちの紐づけ
    Public gintOPT1JKN As Integer   'オプション　１授業時間連続
    Public gintOPT1JKI As Integer   'オプション　１授業時間連続
    Public gintJOHOV As Integer
    Public gintSJyugyo As Integer
    Public gintJyugyo As Integer
    Public gintKOMA As Integer
    Public gintNOKORI As Integer
    Public gintNOKORISJ As Integer
    ' 選択授業の一覧から駒を外すとき sOutKakutei2 に渡す ItteF（手戻しに記録し、手数は数えない）
    Public Const SELECTgrdFLG As Integer = 2
    Public gintNOKORISentaku As Integer
    Public gintNOKORIJugyo As Integer
    Public GintOptLearns As Short
    Public wkOptLearns As Short
    Public GintOptLearnStand As Short
    Public wkOptLearnStand As Short
    Public GintOptLearnType As Short
    Public gintMatteFLG As Integer
    Public gintSSName As Integer
    Public gintGuideMSG As Integer
    Public gintGuideMSGB As Integer
    Public gintTCLSRen As Integer
    Public GintTiltWheel As Integer
    Public GintMoveWithXButtonWheel As Integer

    ''' <summary>
    ''' Item counts; ReDimIN's fallbacks size the Hn tables from gintClass, gintRoom and gintTeach.
    ''' </summary>
    Public gintClass As Integer
    Public gintLesson As Integer
    Public gintRoom As Integer
    Public gintTeach As Integer
    Public iCHUDAN As Integer
    Public gintCHUDAN As Integer
    Public sinkiMODE As Integer
    Public gintShikenCC As Integer

    Public gintModeFLG As Integer
    Public gintModeBAK As Integer

    Public fCNTitle As String
    Public fCNOldName As String
    Public fCNNewName As String
    Public fCNWidth As Integer

    Public sintNum As Integer
    Public giSChoiceFLG As Integer
    Public giRecentNumber As Integer
    Public giRecentNumMAX As Integer
    Public gintUpdateFlg As Integer

    Public gstrGName As String
    Public gintHiruyasumi As Integer
    Public gstrJName As String
    Public gintDAME As Integer
    ''' <summary>
    ''' Day and hour counts that tbl1416 uses to size and grow grids and that ReDimIN uses as the
    ''' last day and hour index; both must be nonzero for the grid Initialize methods to grow
    ''' anything.
    ''' </summary>
    Public gintDay As Integer
    Public gintHour As Integer
    Public gintMAX As Integer
    Public gintSaveAuto As Integer
    Public gstrSavePath As String
    Public gstrSavePathDir As String
    Public gstrSavePathFileName As String
    Public GDaySaveAutoSuccessful As Date
    Public GDaySaveAutoFailed As Date

    Public gstrDataFileName As String
    Public gstrDataPathName As String
    Public gstrGetFile As String
    Public gstrGetPath As String
    Public gstrDESTPATH As String
    Public gintTeachMASK As Integer
    Public gintClassMASK As Integer
    Public gintLessonMASK As Integer
    Public gintSMASK As Integer
    Public gintOPTKamMAX As Integer
    Public gintOPTAfterCLMAX As Integer
    Public gintOPTAfterTEMAX As Integer

    Public ViewXFC As Integer
    Public ViewYFC As Integer
    Public ViewXFC2 As Integer
    Public ViewYFC2 As Integer
    Public ViewXFR As Integer
    Public ViewYFR As Integer
    Public ViewXFR2 As Integer
    Public ViewYFR2 As Integer
    Public ViewXFL As Integer
    Public ViewYFL As Integer
    Public ViewXFL2 As Integer
    Public ViewYFL2 As Integer
    Public ViewXFT As Integer
    Public ViewYFT As Integer
    Public ViewXFT2 As Integer
    Public ViewYFT2 As Integer
    Public ViewXFTK As Integer
    Public ViewYFTK As Integer
    Public ViewXFTV As Integer
    Public ViewYFTV As Integer
    Public ViewXFV As Integer
    Public ViewYFV As Integer
    Public ViewXFVT As Integer
    Public ViewYFVT As Integer
    Public ViewXFS As Integer
    Public ViewYFS As Integer
    Public ViewXFT3 As Integer
    Public ViewYFT3 As Integer
    Public ViewXFT3V As Integer
    Public ViewYFT3V As Integer

    Public ViewXpC As Integer
    Public ViewYpC As Integer
    Public ViewXpC2 As Integer
    Public ViewYpC2 As Integer
    Public ViewXpR As Integer
    Public ViewYpR As Integer
    Public ViewXpR2 As Integer
    Public ViewYpR2 As Integer
    Public ViewXpL As Integer
    Public ViewYpL As Integer
    Public ViewXpL2 As Integer
    Public ViewYpL2 As Integer
    Public ViewXpT As Integer
    Public ViewYpT As Integer
    Public ViewXpT2 As Integer
    Public ViewYpT2 As Integer
    Public ViewXpTK As Integer
    Public ViewYpTK As Integer
    Public ViewXpTV As Integer
    Public ViewYpTV As Integer
    Public ViewXpV As Integer
    Public ViewYpV As Integer
    Public ViewXpVT As Integer
    Public ViewYpVT As Integer
    Public ViewXpS As Integer
    Public ViewYpS As Integer
    Public ViewYpT3 As Integer
    Public ViewXpT3V As Integer
    Public ViewYpT3V As Integer

    Public ViewSXPic As Integer
    Public ViewSYPic As Integer
    Public ViewNFont As Integer
    Public SViewFLG As Integer
    Public SelSentaku As Integer
    Public MojFLGC As Integer
    Public MojFLGR As Integer
    Public MojFLGL As Integer
    Public MojFLGT As Integer

    Public RyakFLGC As Integer
    Public RyakFLGR As Integer
    Public RyakFLGL As Integer
    Public RyakFLGT As Integer

    Public BackFLG As Integer
    Public TeianYSize As Integer
    Public JyugyoYSize As Integer
    Public SentakYSize As Object

    Public gstrUsrID As String
    Public gintAtoBMAX As Integer
    Public gintIdoSel As Integer
    Public gintSPv3 As Integer

    Public gintSWide As Integer

    Public gstrOptReg As String
    Public gstrOptionSettei As String

    Public gstrOptionState As Integer
    ''' <summary>
    ''' Each filter is a description and a wildcard pattern joined by "|", the format
    ''' FileDialog.Filter takes; patterns joined by ";" share one entry, as in
    ''' gconstFileoutFilter200.
    ''' </summary>
    Public Const gconstFileoutFilter0 As String = "すべてのファイル (*.*)|*.*"
    Public Const gconstFileoutFilter1 As String = "以前の時間割データ (*.idd)|*.idd"
    Public Const gconstFileoutFilter2 As String = "時間割データ (*.ide)|*.ide"
    Public Const gconstFileoutFilter20 As String = "時間割データ (*.idex)|*.idex"
    Public Const gconstFileoutFilter200 As String = "時間割データ (*.idex;*.ide)|*.idex;*.ide"
    Public Const gconstFileoutFilter3 As String = "授業簡単設定データ (*.idx)|*.idx"
    Public Const gconstFileoutFilter4 As String = "テキストデータ (*.txt)|*.txt"
    Public Const gconstFileoutFilter5 As String = "印刷・出力設定データ (*.idptset)|*.idptset"
    Public Const gconstFileoutFilter8 As String = "CSV形式データ (*.csv)|*.csv"
    Public Const gconstFileoutFilter9 As String = "教室テキストデータ (*.dat)|*.dat"

    Public Const gconstFileoutFilter15 As String = "HTML形式データ (*.htm)|*.htm"
    Public Const gconstFileoutFilter16 As String = "HTML形式データ (*.html)|*.html"
    Public Const gconstFileoutFilter17 As String = "Bitmap形式画像ファイル (*.bmp)|*.bmp"

    Public gstrHTMLSize As String
    Public gstrHTMLHome As String
    Public gintFontRatio As Integer
    Public gintFontRatiov2 As Integer
    Public gintFontRatiov3 As Integer
    Public gintFontRatioS As Integer
    Public gintFontRatioJ As Integer
    Public gintFontRatioT As Integer
    Public gintFontRatioL As Integer
    Public gintFontRatioC As Integer
    Public gintFontRatioR As Integer

    Public TCHGFlg3 As Integer
    Public CCHGFlg3 As Integer
    Public LCHGFlg3 As Integer
    Public RCHGFlg3 As Integer
    Public gTeachAFLG As Integer
    Public gClassAFLG As Integer
    Public gLessonAFLG As Integer
    Public gRoomAFLG As Integer

    Public gintCColorFlg As Integer
    Public gintRColorFlg As Integer
    Public gintLColorFlg As Integer
    Public gintTColorFlg As Integer
    Public gintSColorFlg As Integer
    Public gintJColorFlg As Integer

    Public CompareSavedDate As DateTime
    Public CompareSavedTime As DateTime

    Public gSavedDate As DateTime
    Public gSavedTime As DateTime

    Public CompareIntDay As Integer
    Public CompareIntHour As Integer
    Public CompareIntClass As Integer
    Public CompareIntRoom As Integer
    Public CompareIntLesson As Integer
    Public CompareIntTeach As Integer
    Public CompareStrPath As String

    Public GintCompareAnotherFile As Integer
    Public frmAutoReportFLG As Boolean
    Public GBolUseLegacyUI As Boolean

End Module
