' Shared print and CSV-export settings live here as module-level fields, alongside helpers that
' turn one timetable cell into printed marks or CSV field text. A cell arrives as a tblINDH2020
' whose first IntNKJH_AR entry indexes JUGYO or, when its intHOPT is above 29, Sentaku; from there
' the class, room, lesson or teacher record is reached through CRLT. The CSV helpers all begin a
' field with sPH, choose a name form from gintCSVRYAKU and pass intLetters to fstrMoji, returning
' an empty string when nothing follows sPH. The drawing helper reads and replaces the shared PFont
' and moves the shared PrintXY, so callers must set PrintXY before calling it.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Text.Encoding
Partial Module prin

    Public gintPrnDmax As Integer
    Public gintPrnHmax As Integer
    Public gstrNDestName As String
    Public gstrTitles As String

    Public gintOBIFLG As Integer
    '  //先頭かオペレーターIDか
    Public gintNIDOBI As Integer


    Public gintFileflg As Integer       'ファイル番号の印刷フラグ
    Public gstrFileMoji As String       'ファイル名
    ''' <summary>
    ''' Prefix placed before every CSV field built here; the builders compare their result with it
    ''' to detect that no text was added.
    ''' </summary>
    Public sPH As String
    Public gintFileMoji As Integer      '文字数カウント用
    Public gintCSVKome As Integer       'CSVの最後のカンマ数をカウントする
    Public gintSenflg As Integer        '選択科目を印刷した場合に１にする（時間割りを先に印刷した場合正しく印刷するために）
    Public gintHSenflg As Integer
    Public gintCSVSenflg As Integer        '選択科目を印刷した場合に１にする（時間割りを先に印刷した場合正しく印刷するために）

    Public gintSenClsflg As Integer     '講座名＝クラス名の場合に１にする（ＣＳＶで同じく）
    Public gintHSenClsflg As Integer
    Public gintCSVSenClsflg As Integer     '講座名＝クラス名の場合に１にする（ＣＳＶで同じく）
    Public gintCSVSenUchiflg As Integer     '講座名＝内容の場合に１にする（ＣＳＶで同じく）

    Public gintSenMeiflg As Integer     '先に科目名を表示したら１にする（後先を制御）
    Public gintCSVSenMeiflg As Integer     '先に科目名を表示したら１にする（後先を制御）

    Public gintTateFlg As Integer
    Public gintCSVTateFlg As Integer
    Public gintPRNALLFLG As Integer
    Public gintCSVALLFLG As Integer
    Public gintPRNStarFLG As Integer '☆を出すかのフラグ
    Public gintPageSizeFlg As Integer   '出力用紙フラグ
    '２００９年度から行を最小にすると用紙がランドスケープになる用で作成
    Public gintPageSizeFlg2 As Integer '用紙フラグ(0=印刷メニュー設定で変更,1=強制的に変更で使っていない[多分]２００９年デフォルト変更の為にSVD等で使ってたみたい）
    Public gintWidthSizeFlg As Integer
    Public gintCMTFlg As Integer   'コメントの印刷
    Public gstrCMT As String       'コメント
    Public gintNNoPage As Integer
    Public gintNNoPageN As Integer
    Public gintNNoPageP As Integer
    Public gintNNoPageT As Integer
    Public gintKobetu As Integer       '個別の入れ替え
    Public gintViewPage As Integer     '印刷プレビューのページ
    Public GBolViewPage As Boolean = True '印刷プレビュー表示をするか(True=表示する,False=表示させない)
    Public gintMAXPage As Integer      '印刷するページ数
    Public gintPrintPage As Integer    '印刷した数（通し）

    Public GintPrintExpandVH As Integer = 0 '縦横拡張ボタンの値（0=初期、1=拡張、2=縮小）
    Public GBolPrintAlreadyExpandedVH As Boolean '拡張済フラグ（初印刷Ｂ回目以降横）
    Public GSngPrintExpandVerticalRatio As Single '縦拡張した場合のサイズ比（現在、拡張済みの場合のみ）
    Public GSngPrintExpandHorizontalRatio As Single '横拡張した場合のサイズ比（現在、拡張済みの場合のみ）
    Public GintPrintLegacyMode As Integer = 0 '旧モード（False:拡張しないモデル（従来の印刷処理:印刷済ジャンプ印刷時は右横に建てる）、True:拡張モード：印刷済ジャンプ印刷時は右下に追加拡張）

    Public gintPrintEView As Integer   '拡大率ボタン
    Public gintPrintEViewZoom As Integer   '拡大率ボタン
    Public gDblPrintVZoom As Double       '拡大率
    Public gintPrintNaname As Integer  '斜め囲み印刷する場合（今は先生・合同だけの場合プリントものは中止）
    Public gintIttePrintFLG As Integer  '行手先に１つ印刷するボタン
    Public gintPrintKei As Integer     '罫線を入れる
    Public gintPrintKeiMulti As Integer     '罫線を入れる
    Public gintPrintKeiN As Integer     '罫線を入れる（予備）
    Public gintPrintKeiL As Integer     '罫線を入れる
    Public gintPrintDATE As Integer    '印刷する日付
    Public gintCSVDATE As Integer    'CSV書込みする日付
    Public gintPCDateFlg As Integer
    Public gintPrintNPP As Integer     '印刷する枚数
    Public gintPrintSNPP As Integer     '印字する１枚を→複数枚に
    Public Gint_PrnFitNPP As Integer '1枚の印刷複数化に伴う表示用改行管理フラグ
    Public GBolPrinterSet As Boolean
    Public gintPrintFrPage As Integer  '印刷する開始ページ
    Public gintPrintToPage As Integer  '印刷する終了ページ
    Public gintPrintCopies As Short   '部数
    Public gintPrintRange As PrintRange   '範囲
    Public gintprnRYAKU As Integer
    Public gintprnRYAKUM As Integer
    ''' <summary>
    ''' Name form for gintprnRYAKU / gintprnRYAKUM: 0 strName, 1 strName1, 2 strName2.
    ''' </summary>
    Public Enum prnRyaku
        Zen = 0
        Ryaku1 = 1
        Ryaku2 = 2
    End Enum
    ''' <summary>
    ''' Results of fintLjikanT: 1 counted, 2 not counted, 3 and 4 the same for intSpecialP lessons.
    ''' </summary>
    Public Enum ljkn
        Teach = 1
        TeachExcept = 2
        small = 3
        smallexcept = 4
    End Enum
    ''' <summary>
    ''' Range of weeks prnClsKekaRanA prints: one timetable, so 1 to 1.
    ''' </summary>
    Public giKikanTopPage As Integer = 1
    Public gKikanCount As Integer = 1
    Public gintDelPageFlg As Integer
    Public gstrPrnStr As String
    ''' <summary>
    ''' Name form used by fstrJC, fstrJR, fstrJL and fstrJT (values as in prnRyaku); any value other
    ''' than 0, 1 or 2 leaves those functions returning an empty string.
    ''' </summary>
    Public gintCSVRYAKU As Integer
    Public gintLetters As Integer
    Public gintCLetters As Integer
    Public gintObiMax As Integer
    Public printErr As String
    Public printEnd As String
    Public printErr2 As String
    ''' <summary>
    ''' Passed as the second argument to fstrMoji by every CSV field builder in this module.
    ''' </summary>
    Public intLetters As Integer
    Public intCLetters As Integer
    Public gintKekaFont As Integer
    Public gstrKekaYOBI As String
    Public gintKekaJIKAN As Integer
    Public gintKekaBANGO As Integer
    '** Add  -S- <2005/10/15> *************************************************
    Public GBolPrinter As Boolean
    ' 印刷処理中を示す変数
    Public GintPrintBitSmall As Integer
    '** Add  -S- <2005/10/15> *************************************************

    Public PrintXY As PointF
    Public PrEndXY As PointF
    Public GSngThickL As Single
    Public GSngThinL As Single
    Public PBrush As Brush
    Public PPen As Pen
    Public PDWid As Single
    Private NewP As Boolean

    Public gintPrnTjunMax As Integer
    Public gintPrnCjunMax As Integer
    Public gintPrnBANGO As Integer
    Public gintCSVBANGO As Integer

    Public gintPrnOptTeach(), gintPrnOptTeach2(), WKintPrnOptTeach() As tprnTBL
    Public gintPrnOptLesson(), WKintPrnOptLesson() As tprnTBL
    Public gintPrnOptClass(), gintPrnOptClass2(), WKintPrnOptClass() As tprnTBL
    Public gintPrnOptRoom(), WKintPrnOptRoom() As tprnTBL
    Public gintPrnOptSentaku() As Integer
    Public gintPrnOptSen() As tprnTBL
    Public gintPrnOptJyu() As tprnTBL
    Public gintGakujiOpt(22) As tprnTBL
    Public gintHutoSen() As Integer
    Public gintPrnChoice As Integer
    Public gstrPrnCapName As String
    Public gstrComCapName As String
    Public gstrGoTitle As String
    Public gintSenTeach() As tprnTBL
    Public gintSenLesson() As tprnTBL
    Public gintSenClass() As tprnTBL
    Public gintSenRoom() As tprnTBL
    Public gintSELClass() As tprnTBL
    Public gintSELRoom() As tprnTBL
    Public gintSELLesson() As tprnTBL
    Public gintSELTeach() As tprnTBL
    Public Const constFileItem As Integer = 8
    Public Const constEditItem As Integer = 4
    Public Const constOptItem As Integer = 6
    Public Const constGOItem As Integer = 2
    Public Const constDispItem As Integer = 2
    '** Add  -S- <2005/12/21> *************************************************
    Public gstrCSVSettei As String
    Public gstrPrintSettei As String
    '** Add  -E- <2005/12/21> *************************************************

    Public gintTPflg(4) As Integer
    Public gintCPflg(4) As Integer
    Public gintRPflg(4) As Integer
    Public gintLPflg(4) As Integer
    Public gintTCflg(4) As Integer
    Public gintCCflg(4) As Integer
    Public gintRCflg(4) As Integer
    Public gintLCflg(4) As Integer
    Public gintTHflg(4) As Integer
    Public gintCHflg(4) As Integer
    Public gintRHflg(4) As Integer
    Public gintLHflg(4) As Integer
    Public gintobiNum(16, 16) As Integer
    Public gstrRDevName As Object
    Private xv As String

    Public GObjTextWriter As TextWriter
    Public GObjTextReader As TextReader
    Public gintRPaperSize As PaperKind
    Public gintROrientation As Boolean
    Public gintRPaperBin As Integer
    Public gstrRFontName As String
    Public gintRFontSize As Single
    Public gintIFontSize As Single
    Public gBakFontSize As Single
    Public gHEADFontSize As Single
    Public gstrRFontBold As Boolean
    Public gstrRFontItalic As Boolean
    Public gstrRFontStrike As Boolean
    Public gstrRFontLine As Boolean
    Public gintRPriterTateyo As Integer
    Public gintRPriterYokoyo As Integer
    Public gintprnRowALL As Integer
    Public gintzahyoX As Single
    Public gintzahyoY As Single
    Public gintPrnMojiNum As Integer
    Public gintPageYobiSu As Integer
    Public gintPageTeaSu As Integer
    Public gintPageClsSu As Integer
    Public gintUndoFlg As Integer
    Public gstrUndoMemo As String
    Public AddWidth As Single
    Public EncodeofSJis As Encoding

    Public gstrPrintDATE(14) As String
    Public gstrCSVDATE(14) As String
    ''' <summary>
    ''' Defaults of 2 columns and 2 rows apply until other code assigns them.
    ''' </summary>
    Public gintPrintCols As Integer = 2
    Public gintPrintRows As Integer = 2
    Public PMRatio As Single = 0
    Public GSngPrintBitSmaller As Single = 1
    Public kaishiSNG As SizeF = Nothing
    Public PrintBSSize As SizeF = New SizeF(0, 0)
    ''' <summary>
    ''' Taken from the shared dialog font when the module initialises; subPrnStar later replaces
    ''' this field with new Font objects.
    ''' </summary>
    Public PFont As Font = mdi2020.Instance.CmnDialogFont.Font
    Public menuMdi(7, 8) As Integer
    Public TempFileN As String = ""
    Public GBolTextFile As Boolean = True

    ''' <summary>
    ''' Returns "☆" when star printing is switched on and the option code is one of 20 to 23 or 40
    ''' to 43, otherwise an empty string.
    ''' </summary>
    Public Function fstrKakuStar(ByRef iOPT As Byte) As String
        Dim wstrStar As String = ""

        ' The Do loop runs once and serves only as a block that Exit Do can leave early.
        Do

            '   初印刷処理
            If gintPRNStarFLG = 0 Then
                Exit Do
            End If
            '**
            If iOPT = 20 Or iOPT = 21 Or iOPT = 22 Or iOPT = 23 Or iOPT = 40 Or iOPT = 41 Or iOPT = 42 Or iOPT = 43 Then
                wstrStar = "☆"
                Exit Do
            End If
            Exit Do
        Loop
        Return wstrStar
    End Function
    ''' <summary>
    ''' Draws strStar at PrintXY in a smaller copy of PFont, then puts PFont back to its original
    ''' size.
    ''' </summary>
    Public Sub subPrnStar(ByRef prnOBJ As Graphics, ByRef strStar As String)
        Dim WY As Object

        ' Keeps the current size so it can be restored afterwards; WY is an Object holding that
        ' Single.
        WY = PFont.Size '  / 2
        ' The star is drawn at the size divided by 2.25, so a 9-point font gives a 4-point star.
        PFont = New Font(PFont.FontFamily, CSng(WY / CSng(2.25)), PFont.Style)
        prnOBJ.DrawString(strStar, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        ' PFont is rebuilt at the saved size instead of kept from before, so afterwards it is a
        ' new Font object with the same family and style.
        PFont = New Font(PFont.FontFamily, CSng(WY), PFont.Style)
        ' Only a real star moves the pen: X grows by the same 2.25 fraction, 4 units for a 9-point
        ' font, so following text starts past the star.
        If strStar = "☆" Then PrintXY.X = CSng(PrintXY.X + (WY / CSng(2.25)))
        ' strStar is ByRef, so this empties the caller's variable and one star is not drawn twice.
        strStar = ""
    End Sub

    ''' <summary>
    ''' Converts an integer colour whose low byte is red into a quoted "#RRGGBB" string, the quotes
    ''' forming part of the output.
    ''' </summary>
    Public Function fstrRGBbColor(ByRef Incolor As Integer) As String
        Dim wstrOut As String = """#"
        Dim wcolor As String
        Dim wRed As String
        Dim wGreen As String
        Dim wBlue As String

        ' Padding to six hex digits and keeping the right six drops any higher bits; 255 becomes
        ' "0000FF".
        wcolor = Right("000000" & Hex(Incolor), 6)
        ' Bytes are read in reverse order, so "0000FF" yields red "FF", green "00", blue "00" and
        ' the result "#FF0000" in quotes.
        wRed = Mid(wcolor, 5, 2)
        wGreen = Mid(wcolor, 3, 2)
        wBlue = Left(wcolor, 2)
        wstrOut = wstrOut & wRed & wGreen & wBlue & """"

        Return wstrOut
    End Function
    ''' <summary>
    ''' Classifies a cell by whether its lesson counts (Lesson.intNOCount is 0) and whether the
    ''' JUGYO or Sentaku record has a nonzero intSpecialP.
    ''' </summary>
    Public Function fintLjikanT(ByRef InNK As tblINDH2020,
                            ByRef cntT As Integer) As Integer
        Dim jIND As Integer
        Dim outflg As Integer = 0
        Dim LNo As Integer
        Dim cntS, j As Integer
        Dim wintSpecialP As Integer

        ' A cell whose IntNumZero is 0 is treated as empty and gives 0, which is none of the ljkn
        ' values.
        If InNK.IntNumZero = 0 Then Return outflg

        ' An intHOPT above 29 means intNum indexes Sentaku rather than JUGYO.
        If InNK.IntNKJH_AR(1).intHOPT > 29 Then
            jIND = InNK.IntNKJH_AR(1).intNum
            j = InNK.IntNKJH_AR(1).intKnum
            ' Searches the selection's CRLT entries from 1 to intCRLTMAX for the one whose teacher
            ' is cntT; if none matches, LNo stays 0 and Lesson(0) is consulted.
            For cntS = 1 To Sentaku(jIND).intCRLTMAX
                If Sentaku(jIND).CRLT(cntS).intT = cntT Then
                    LNo = Sentaku(jIND).CRLT(cntS).intL
                    Exit For
                End If
            Next
            wintSpecialP = Sentaku(jIND).intSpecialP
        Else
            jIND = InNK.IntNKJH_AR(1).intNum
            ' For an ordinary lesson only CRLT(0) is read, so cntT has no effect on this branch.
            LNo = JUGYO(jIND).CRLT(0).intL
            wintSpecialP = JUGYO(jIND).intSpecialP

        End If
        ' Example: intNOCount 0 with intSpecialP 0 gives 1; intNOCount nonzero with intSpecialP
        ' nonzero gives 4.
        If Lesson(LNo).intNOCount = 0 Then   '講座名
            If wintSpecialP <> 0 Then   '講座名
                outflg = 3
            Else
                outflg = 1
            End If
        Else
            If wintSpecialP <> 0 Then   '講座名
                outflg = 4
            Else
                outflg = 2
            End If
        End If
        Return outflg
    End Function
    ''' <summary>
    ''' Builds the CSV field for a selection cell by adding fstrSenCSV's text, with 3 as its second
    ''' argument, after sPH.
    ''' </summary>
    Public Function fstrSC(ByRef InNK As tblINDH2020,
                                        ByRef cntT As Integer,
                                        ByRef cntFLG As Integer) As String
        Dim jIND As Integer
        Dim wCSV As String
        Dim wstrSU As String
        Dim wstrUN As String
        Dim wstrNA As String
        Dim cntS, j As Integer

        jIND = InNK.IntNKJH_AR(1).intNum
        j = InNK.IntNKJH_AR(1).intKnum
        ' Starting from sPH lets the later comparison detect that fstrSenCSV returned nothing.
        wCSV = sPH
        wstrSU = ""
        wstrUN = ""
        wstrNA = ""

        wCSV = wCSV & fstrSenCSV(jIND, 3, j, cntFLG, cntT)
        ' Yields an empty field rather than a bare prefix when no text was added.
        If wCSV = sPH Then
            wCSV = ""
        End If
        fstrSC = wCSV
        Exit Function

    End Function
    ''' <summary>
    ''' Builds the CSV field holding the class name of the lesson's CRLT(0) entry.
    ''' </summary>
    Public Function fstrJC(ByRef InNK As tblINDH2020) As String
        Dim wCSV As String
        Dim wCSV2 As String
        Dim cntS As Integer
        Try
            wCSV = ""
            wCSV2 = ""
            ' Each case reads the same record and differs only in which name member it uses.
            Select Case gintCSVRYAKU
                Case 0
                    wCSV = sPH & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intC).strName, intLetters, 1)
                    wCSV2 = Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intC).strName)
                Case 1
                    wCSV = sPH & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intC).strName1, intLetters, 1)
                    wCSV2 = Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intC).strName1)
                Case 2
                    wCSV = sPH & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intC).strName2, intLetters, 1)
                    wCSV2 = Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intC).strName2)
            End Select
            ' A class name that adds nothing after sPH gives an empty field.
            If wCSV = sPH Then wCSV = ""
        Catch ex As Exception
        End Try
        Return wCSV
    End Function
    ''' <summary>
    ''' Builds the CSV field holding the room name of the lesson's CRLT(0) entry, the same way as
    ''' fstrJC.
    ''' </summary>
    Public Function fstrJR(ByRef InNK As tblINDH2020) As String
        Dim wCSV As String
        Dim wCSV2 As String
        Dim cntS As Integer
        ' Any exception inside the Try, such as an index outside an array, is swallowed; wCSV has
        ' not been assigned yet, so the empty string is returned.
        Try
            wCSV = ""
            wCSV2 = ""
            Select Case gintCSVRYAKU
                Case 0
                    wCSV = sPH & fstrMoji(Room(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intR).strName, intLetters, 1)
                    wCSV2 = Trim(Room(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intR).strName)
                Case 1
                    wCSV = sPH & fstrMoji(Room(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intR).strName1, intLetters, 1)
                    wCSV2 = Trim(Room(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intR).strName1)
                Case 2
                    wCSV = sPH & fstrMoji(Room(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intR).strName2, intLetters, 1)
                    wCSV2 = Trim(Room(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intR).strName2)
            End Select
            If wCSV = sPH Then wCSV = ""
        Catch ex As Exception
        End Try
        Return wCSV
    End Function
    ''' <summary>
    ''' Builds the CSV field holding the name of the lesson record referenced by the lesson's
    ''' CRLT(0) entry.
    ''' </summary>
    Public Function fstrJL(ByRef InNK As tblINDH2020) As String
        Dim wCSV As String
        Dim wCSV2 As String
        Dim cntS As Integer
        Try
            wCSV = ""
            wCSV2 = ""
            Select Case gintCSVRYAKU
                Case 0
                    wCSV = sPH & fstrMoji(Lesson(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intL).strName, intLetters, 1)
                    wCSV2 = Trim(Lesson(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intL).strName)
                Case 1
                    wCSV = sPH & fstrMoji(Lesson(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intL).strName1, intLetters, 1)
                    wCSV2 = Trim(Lesson(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intL).strName1)
                Case 2
                    wCSV = sPH & fstrMoji(Lesson(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intL).strName2, intLetters, 1)
                    wCSV2 = Trim(Lesson(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intL).strName2)
            End Select
            If wCSV = sPH Then wCSV = ""
        Catch ex As Exception
        End Try
        Return wCSV
    End Function
    ''' <summary>
    ''' Builds the CSV field holding the teacher name of the lesson's CRLT(0) entry, the same way as
    ''' fstrJC.
    ''' </summary>
    Public Function fstrJT(ByRef InNK As tblINDH2020) As String
        Dim wCSV As String
        Dim wCSV2 As String
        Dim cntS As Integer
        Try
            wCSV = ""
            wCSV2 = ""
            Select Case gintCSVRYAKU
                Case 0
                    wCSV = sPH & fstrMoji(Teach(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intT).strName, intLetters, 1)
                    wCSV2 = Trim(Teach(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intT).strName)
                Case 1
                    wCSV = sPH & fstrMoji(Teach(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intT).strName1, intLetters, 1)
                    wCSV2 = Trim(Teach(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intT).strName1)
                Case 2
                    wCSV = sPH & fstrMoji(Teach(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intT).strName2, intLetters, 1)
                    wCSV2 = Trim(Teach(JUGYO(InNK.IntNKJH_AR(1).intNum).CRLT(0).intT).strName2)
            End Select
            If wCSV = sPH Then wCSV = ""
        Catch ex As Exception
        End Try
        Return wCSV
    End Function
    ''' <summary>
    ''' Builds the CSV field from the JUGYO record's own name rather than from a linked record.
    ''' </summary>
    Public Function fstrJJ(ByRef InNK As tblINDH2020) As String
        Dim wCSV As String
        Dim wCSV2 As String
        Dim cntS As Integer
        Try
            wCSV = ""
            wCSV2 = ""
            Select Case gintCSVRYAKU
                ' All three name forms give the same strName, since the record is read directly;
                ' other gintCSVRYAKU values still give an empty string.
                Case 0, 1, 2
                    wCSV = sPH & fstrMoji(JUGYO(InNK.IntNKJH_AR(1).intNum).strName, intLetters, 1)
                    wCSV2 = Trim(JUGYO(InNK.IntNKJH_AR(1).intNum).strName)
            End Select
            ' A name that adds nothing after sPH gives an empty field, as in the other builders.
            If wCSV = sPH Then wCSV = ""
        Catch ex As Exception
        End Try
        Return wCSV
    End Function
End Module
