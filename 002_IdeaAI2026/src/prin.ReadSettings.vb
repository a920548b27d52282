' Loads saved output settings from the per-user Visual Basic registry store into module-level
' globals, then applies the saved printer, paper source, orientation and paper size to the print
' dialog held by mdi2020.Instance. Keys are read from a CSV section whose name ends in gstrCSVReg,
' a Print section whose name ends in gstrPrtReg, and the shared HTML and USER sections. A missing
' key yields the default given in the call, and several numeric values are forced back into range.
' The printer step runs only when at least one printer is installed. It picks the saved device
' name or a fallback, then matches paper source and size by RawKind. Any exception ends the
' routine silently, so globals after the failing read keep their earlier values.
Imports System.Drawing.Printing
Partial Module prin

    '*************************
    'メニュー　印刷設定（プリンター）
    '*************************
    Public Sub subGetReg(ByVal isPrintSet As Integer)
        Dim lc As PrinterSettings.StringCollection
        ' Set only when an installed printer name equals the held device name exactly. Later steps
        ' use it to decide whether the fallback name must be written back.
        Dim Finded As Boolean = False   'レジストリ上の設定を発見できたか否か
        Dim DefaultPrinter2 As String = ""
        ' Holds the document's PrinterSettings. It supplies defaults for the device name,
        ' orientation and paper tray, and it is the list checked against when isPrintSet is
        ' positive.
        Dim CSV As PrinterSettings
        Try
            ' GetSetting returns the default argument when the key is absent. The section name is
            ' "CSVOUT" followed by the current gstrCSVReg value, so changing gstrCSVReg before the
            ' call selects a different saved CSV profile.
            gstrCSVSettei = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "SetteiName", "")
            ' CShort throws on a stored value that is not numeric. The outer Catch then skips
            ' every remaining read and the whole printer setup.
            gintTCflg(0) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg0", 4))
            gintTCflg(1) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg1", 1))
            gintTCflg(2) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg2", 2))
            gintTCflg(3) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg3", 4))
            gintTCflg(4) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg4", 3))
            ' Each five-slot flag array reaches sDBLCheck only after all five of its slots have
            ' been loaded. The same order is kept for the CC, RC and LC arrays and for the Print
            ' and HTML groups below.
            sDBLCheck(gintTCflg)
            gintCCflg(0) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg0", 4))
            gintCCflg(1) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg1", 1))
            gintCCflg(2) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg2", 2))
            gintCCflg(3) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg3", 4))
            gintCCflg(4) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg4", 3))
            sDBLCheck(gintCCflg)
            gintRCflg(0) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg0", 4))
            gintRCflg(1) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg1", 1))
            gintRCflg(2) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg2", 2))
            gintRCflg(3) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg3", 4))
            gintRCflg(4) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg4", 3))
            sDBLCheck(gintRCflg)
            gintLCflg(0) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg0", 4))
            gintLCflg(1) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg1", 1))
            gintLCflg(2) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg2", 2))
            gintLCflg(3) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg3", 4))
            gintLCflg(4) = CShort(GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg4", 3))
            sDBLCheck(gintLCflg)
            ' These assign the returned string straight to the globals through implicit
            ' conversion. A non-numeric stored value raises an exception here, just as CShort does
            ' above.
            gintCSVRYAKU = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "Ryaku", 0)
            gintCSVSenflg = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "Senflg", 0)
            gintCSVSenClsflg = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "SenClsflg", 0)
            gintCSVSenUchiflg = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "SenUchiflg", 0)
            gintCSVSenMeiflg = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "SenMeiflg", 0)
            gintCSVTateFlg = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "Tateflg", 0)
            gintCSVALLFLG = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CSVALL", 0)
            ' A stored value of zero or less is replaced by 3. For example, a saved -1 becomes 3.
            gintCLetters = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "Letters", 3)
            If gintCLetters <= 0 Then gintCLetters = 3
            gintCSVKome = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CSVKOME", 0)

            'ファイル名に文字を追加
            gstrFileMoji = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "FMOJIS", " ")  'ファイル名変更
            gintFileMoji = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "FMOJIFLG", 1)  'ファイル名変更

            ' Slots 1 to 14 of gstrCSVDATE are filled from keys DATE01 to DATE14. Slot 0 is never
            ' touched, and the two reads below are independent keys, so their order does not
            ' matter.
            gintCSVDATE = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE", 0)  '日付を印刷
            gstrCSVDATE(1) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE01", "")  '日付形式
            gstrCSVDATE(2) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE02", "")  '日付形式
            gstrCSVDATE(3) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE03", "")  '日付形式
            gstrCSVDATE(4) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE04", "")  '日付形式
            gstrCSVDATE(5) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE05", "")  '日付形式
            gstrCSVDATE(6) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE06", "")  '日付形式
            gstrCSVDATE(7) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE07", "")  '日付形式
            gstrCSVDATE(8) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE08", "")  '日付形式
            gstrCSVDATE(9) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE09", "")  '日付形式
            gstrCSVDATE(10) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE10", "")  '日付形式
            gstrCSVDATE(11) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE11", "")  '日付形式
            gstrCSVDATE(12) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE12", "")  '日付形式
            gstrCSVDATE(14) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE14", "")  '日付形式
            gstrCSVDATE(13) = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE13", "")  '日付形式

            ' The current in-memory value is used as the fallback. On a first call with
            ' gintCSVBANGO at 0 and no CSVBANGO key, the result is 5. A nonzero value already held
            ' survives when the key is absent.
            If gintCSVBANGO = 0 Then gintCSVBANGO = 5
            gintCSVBANGO = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CSVBANGO", gintCSVBANGO)  'はじめの番号設定
            ' This second read sets the final value of gintCLetters. The value read from the
            ' Letters key above is replaced here, and the same clamp to 3 follows.
            gintCLetters = GetSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CLetters", 3)  'アルファベットのとき
            If gintCLetters <= 0 Then gintCLetters = 3

            ' Print settings come from their own section, "Print" followed by gstrPrtReg, separate
            ' from the CSV profile.
            gstrPrintSettei = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "SetteiName", "")
            ' This uses the same fallback pattern as gintCSVBANGO. A held 0 becomes 4 before the
            ' read, so a missing PrnBANGO key leaves 4.
            If gintPrnBANGO = 0 Then gintPrnBANGO = 4
            gintPrnBANGO = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", gintPrnBANGO)
            ' LastFile is read from the unsuffixed USER section, so it is the same whichever print
            ' or CSV profile is selected.
            gstrLastFile = GetSetting("ideaAI2026T", "USER", "LastFile", "")

            'プリント2001.12.31

            gstrRFontName = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontName", "ＭＳ Ｐゴシック")
            ' A size of zero or less is replaced by 10. CSng throws on non-numeric text, which
            ' ends the routine.
            gintRFontSize = CSng(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontSize", 10))
            If gintRFontSize <= 0 Then gintRFontSize = 10
            ' Unlike the CShort reads, TryParse does not throw. Unparsable text sets the target to
            ' 0, and negative values are then clamped to 0.
            Integer.TryParse(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontBitSmall", 0), GintPrintBitSmall)
            If GintPrintBitSmall < 0 Then GintPrintBitSmall = 0
            ' Unparsable text also sets this to 0, and negative values are clamped to 0.
            Single.TryParse(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontBitSRate", 0.9), GSngPrintBitSmaller)
            If GSngPrintBitSmaller < 0 Then GSngPrintBitSmaller = 0     '0なら無効
            ' CBool accepts "True"/"False" or numeric text, where nonzero means True. Any other
            ' text throws and ends the routine.
            gstrRFontBold = CBool(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontBold", False))
            gstrRFontItalic = CBool(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontItalic", False))
            gstrRFontStrike = CBool(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontStrike", False))
            gstrRFontLine = CBool(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontLine", False))

            ' These read the vertical (YOffset) and horizontal (XOffset) offsets, with defaults of
            ' 10 and 15.
            gintRPriterTateyo = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "YOffset", 10)
            gintRPriterYokoyo = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "XOffset", 15)

            ' This group mirrors the CSV flag arrays, read from the Print section instead.
            gintTPflg(0) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg0", 4))
            gintTPflg(1) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg1", 1))
            gintTPflg(2) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg2", 2))
            gintTPflg(3) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg3", 4))
            gintTPflg(4) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg4", 3))
            sDBLCheck(gintTPflg)
            gintCPflg(0) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg0", 4))
            gintCPflg(1) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg1", 1))
            gintCPflg(2) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg2", 2))
            gintCPflg(3) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg3", 4))
            gintCPflg(4) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg4", 3))
            sDBLCheck(gintCPflg)
            gintRPflg(0) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg0", 4))
            gintRPflg(1) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg1", 1))
            gintRPflg(2) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg2", 2))
            gintRPflg(3) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg3", 4))
            gintRPflg(4) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg4", 3))
            sDBLCheck(gintRPflg)
            gintLPflg(0) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg0", 4))
            gintLPflg(1) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg1", 1))
            gintLPflg(2) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg2", 2))
            gintLPflg(3) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg3", 4))
            gintLPflg(4) = CShort(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg4", 3))
            sDBLCheck(gintLPflg)
            ' Most remaining print options are plain integer flags that default to 0. The
            ' exceptions are EView (1), NumPerPage (1), gintPrintKeiMulti (1) and Letters (3).
            gintprnRYAKU = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Ryaku", 0)
            gintprnRYAKUM = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "RyakuM", 0)
            gintSenflg = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Senflg", 0)
            gintSenClsflg = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "SenClsflg", 0)
            gintSenMeiflg = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "SenMeiflg", 0)

            gintTateFlg = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Tateflg", 0)
            gintPrintEView = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "EView", 1)
            gintPrintEViewZoom = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "EViewZ", 0)
            ' CDbl throws on text that is not a number in the current culture.
            gDblPrintVZoom = CDbl(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DBLZoom", 1))
            gintPRNALLFLG = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnALL", 0)  'プリント全件
            gintPRNStarFLG = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "PRNStar", 0)  'プリント★付
            gintPageSizeFlg = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Pagesizeflg", 0)  'ページサイズ変更
            gintPageSizeFlg2 = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Pagesizeflg2", 0)  'ページサイズ変更
            gintPrintSNPP = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "NumPerPage", 1)  '１ページあたりのページ数を印刷
            gintWidthSizeFlg = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Widthsizeflg", 0)   'ページサイズ変更
            gintCMTFlg = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "CMTFlg", 0)
            gstrCMT = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "CMTTEXT", "")
            gintKobetu = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "KOBETU", 0)
            gintNNoPage = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintNNoPage", 0)
            gintNNoPageN = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintNNoPageN", 0)   'ページ当り改行(頭)
            gintNNoPageP = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintNNoPageP", 0)   'ページ当り改行(末尾）
            gintNNoPageT = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintNNoPageT", 0)

            gintIttePrintFLG = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "IttePrint", 0)     '繰り返し印刷
            ' This applies the same rule as the CSV Letters value: zero or less becomes 3.
            gintLetters = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Letters", 3)

            If gintLetters <= 0 Then gintLetters = 3
            gintPrintKei = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintPrintKei", 0)
            gintPrintKeiMulti = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintPrintKeiMulti", 1)
            gintPrintKeiN = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintPrintKeiN", 0)
            gintPrintKeiL = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintPrintKeiL", 0)

            'ver2018-------------------------------------------------------------------
            gstrHTMLSize = GetSetting("ideaAI2026T", "HTML", "Size", "+0")
            ' The HTML section name carries no suffix, so these values are shared by all print and
            ' CSV profiles.
            gstrHTMLHome = GetSetting("ideaAI2026T", "HTML", "home", "index.html")

            'ver2020―――――――――――――――――――――――――――――――――――――――――－－－－－－－－－－－－－－－
            'HTMLにも罫線を引くフラグを追加 2020/10/20
            gintHSenflg = GetSetting("ideaAI2026T", "HTML", "HSenflg", GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Senflg", 0))
            ' The nested call makes the Print section's value the fallback. For example, with no
            ' HSenflg in HTML and Senflg=1 under Print, gintHSenflg becomes 1. If neither key
            ' exists, it becomes 0.
            gintHSenClsflg = GetSetting("ideaAI2026T", "HTML", "HSenClsflg", GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "SenClsflg", 0))
            '―――――――――――――――――――――――――――――――――――――－－－－－－－－－－－－－－－－－－－－－－－－

            'ver2018ANSI-----------------------------------------------------------------
            gintTHflg(0) = CShort(GetSetting("ideaAI2026T", "HTML", "THflg0", 4))
            ' HTML flag arrays are filled and handed to sDBLCheck in the same five-slot pattern as
            ' the CSV and Print groups.
            gintTHflg(1) = CShort(GetSetting("ideaAI2026T", "HTML", "THflg1", 1))
            gintTHflg(2) = CShort(GetSetting("ideaAI2026T", "HTML", "THflg2", 2))
            gintTHflg(3) = CShort(GetSetting("ideaAI2026T", "HTML", "THflg3", 4))
            gintTHflg(4) = CShort(GetSetting("ideaAI2026T", "HTML", "THflg4", 3))
            sDBLCheck(gintTHflg)
            gintCHflg(0) = CShort(GetSetting("ideaAI2026T", "HTML", "CHflg0", 4))
            gintCHflg(1) = CShort(GetSetting("ideaAI2026T", "HTML", "CHflg1", 1))
            gintCHflg(2) = CShort(GetSetting("ideaAI2026T", "HTML", "CHflg2", 2))
            gintCHflg(3) = CShort(GetSetting("ideaAI2026T", "HTML", "CHflg3", 4))
            gintCHflg(4) = CShort(GetSetting("ideaAI2026T", "HTML", "CHflg4", 3))
            sDBLCheck(gintCHflg)
            gintRHflg(0) = CShort(GetSetting("ideaAI2026T", "HTML", "RHflg0", 4))
            gintRHflg(1) = CShort(GetSetting("ideaAI2026T", "HTML", "RHflg1", 1))
            gintRHflg(2) = CShort(GetSetting("ideaAI2026T", "HTML", "RHflg2", 2))
            gintRHflg(3) = CShort(GetSetting("ideaAI2026T", "HTML", "RHflg3", 4))
            gintRHflg(4) = CShort(GetSetting("ideaAI2026T", "HTML", "RHflg4", 3))
            sDBLCheck(gintRHflg)
            gintLHflg(0) = CShort(GetSetting("ideaAI2026T", "HTML", "LHflg0", 4))
            gintLHflg(1) = CShort(GetSetting("ideaAI2026T", "HTML", "LHflg1", 1))
            gintLHflg(2) = CShort(GetSetting("ideaAI2026T", "HTML", "LHflg2", 2))
            gintLHflg(3) = CShort(GetSetting("ideaAI2026T", "HTML", "LHflg3", 4))
            gintLHflg(4) = CShort(GetSetting("ideaAI2026T", "HTML", "LHflg4", 3))
            sDBLCheck(gintLHflg)

            ' These compare settings are a flag plus a stored path, both from the Print section.
            gintPrintNaname = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Naname", 0)
            gintPrintDATE = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE", 0)   '日付を印刷
            GintCompareAnotherFile = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "intCompare", 0)    '比べる元のファイル名
            CompareStrPath = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "strComparePath", "")  '比べる元のファイル名

            'ver2018c----------------------------------------------------------------------------------
            GintPrintExpandVH = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "ExpandVH", "0")            '印刷項目拡大　縦・横
            ' The ratios are stored as text and converted on assignment. A ratio of zero or less
            ' is reset to 1 below, so a saved "0" or "-2" gives no scaling change.
            GSngPrintExpandVerticalRatio = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "ExpandVertR", "1.0") '設定拡大縦比（比率）
            GSngPrintExpandHorizontalRatio = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "ExpandHorizR", "1.0") '設定拡大横比（比率)
            If GSngPrintExpandVerticalRatio <= 0 Then GSngPrintExpandVerticalRatio = 1
            If GSngPrintExpandHorizontalRatio <= 0 Then GSngPrintExpandHorizontalRatio = 1
            GintPrintLegacyMode = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "LegacyMode", "0")

            ' This repeats the DATE01 to DATE14 pattern for printing, filling slots 1 to 14 of
            ' gstrPrintDATE from the Print section.
            gstrPrintDATE(1) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE01", "")       '(ファイル名）'日付形式
            gstrPrintDATE(2) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE02", "")       '(ファイル名）
            gstrPrintDATE(3) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE03", "")       '(ファイル名）
            gstrPrintDATE(4) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE04", "")       '(ファイル名）
            gstrPrintDATE(5) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE05", "")       '(ファイル名）
            gstrPrintDATE(6) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE06", "")       '(ファイル名）
            gstrPrintDATE(7) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE07", "")       '(ファイル名）
            gstrPrintDATE(8) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE08", "")       '(ファイル名）
            gstrPrintDATE(9) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE09", "")       '(ファイル名）
            gstrPrintDATE(10) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE10", "")       '(ファイル名）
            gstrPrintDATE(11) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE11", "")       '(ファイル名）
            gstrPrintDATE(12) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE12", "")       '(ファイル名）
            gstrPrintDATE(13) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE13", "")       '(ファイル名）
            gstrPrintDATE(14) = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE14", "")       '(ファイル名）
            ' With no printers installed, the printer block is skipped. Device name, paper size,
            ' orientation and tray globals then keep their previous values.
            lc = PrinterSettings.InstalledPrinters
            GBolPrinterSet = lc.Count > 0
            If lc.Count > 0 Then
                CSV = mdi2020.Instance.CmnDialogPrint.Document.PrinterSettings
                ' A device name already held in memory takes precedence. Only an empty
                ' gstrRDevName is loaded from DevName, which itself falls back to the document's
                ' current printer.
                If gstrRDevName = "" Then gstrRDevName = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DevName", CSV.PrinterName)
                For Each s As String In lc
                    ' The comparison is exact and case-sensitive. A saved name that differs only
                    ' in case does not count as found and leads to the fallback path.
                    If s = gstrRDevName AndAlso s <> "" AndAlso gstrRDevName <> "" Then
                        mdi2020.Instance.CmnDialogPrint.PrinterSettings.PrinterName = gstrRDevName
                        Finded = True
                        Exit For
                    End If
                    ' A fallback is collected from every non-empty name. Each later
                    ' non-empty name replaces it, so the last installed printer in the list
                    ' becomes the fallback.
                    If s <> "" Then
                        DefaultPrinter2 = s
                    End If
                Next s
                If Not Finded Then
                    ' In Visual Basic, a string compared with Nothing is compared as an empty
                    ' string, so both tests check for a non-empty name.
                    If DefaultPrinter2 <> Nothing AndAlso DefaultPrinter2 <> "" Then
                        mdi2020.Instance.CmnDialogPrint.PrinterSettings.PrinterName = DefaultPrinter2
                        gstrRDevName = DefaultPrinter2
                    Else
                        ' Reached only when no installed printer has a non-empty name. The
                        ' routine then ends here, so paper size, tray and
                        ' orientation keep whatever they held before this call.
                        Return
                    End If
                End If
                ' If the dialog now points at the same printer as the document settings, the held
                ' name is synced to the document's name.
                If mdi2020.Instance.CmnDialogPrint.PrinterSettings.PrinterName = CSV.PrinterName Then gstrRDevName = CSV.PrinterName
                ' A saved size of zero or less becomes PaperKind.A4. Any positive number is kept
                ' here, even one the printer does not offer.
                gintRPaperSize = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "PaperSize", 9) '用紙の大きさ
                If gintRPaperSize <= 0 Then gintRPaperSize = PaperKind.A4

                ' When no Orientation key exists, the document's current Landscape value is used
                ' as the default, so the current state is preserved.
                gintROrientation = CBool(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Orientation", CSV.DefaultPageSettings.Landscape))
                ' The tray defaults to the RawKind of the document's current paper source.
                gintRPaperBin = CInt(GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "DevModeDS", CSV.DefaultPageSettings.PaperSource.RawKind))
                ' When no exact match was found, the held name is set to the fallback printer
                ' the dialog uses.
                If Not Finded Then gstrRDevName = mdi2020.Instance.CmnDialogPrint.PrinterSettings.PrinterName
                xv = CStr(UCase(gstrRDevName))

                Dim defasKind As PaperSourceKind = Nothing
                Dim defSource As PaperSource = Nothing
                Dim FindedSource As Boolean = False
                ' This searches the document printer's trays for one whose RawKind equals the
                ' saved bin. defSource records each non-matching tray as the loop passes, so on a
                ' miss it holds the last tray in the list. For example, trays 7, 1, 15 and a saved
                ' 4 select tray 15.
                For Each res As PaperSource In mdi2020.Instance.CmnDialogPrint.Document.PrinterSettings.PaperSources
                    If res.RawKind = gintRPaperBin Then
                        FindedSource = True
                        mdi2020.Instance.CmnDialogPrint.Document.DefaultPageSettings.PaperSource = res
                        Exit For
                    End If
                    defSource = res
                Next
                ' If the printer lists no trays, defSource stays Nothing and the current tray is
                ' left unchanged.
                If Not FindedSource AndAlso defSource IsNot Nothing Then mdi2020.Instance.CmnDialogPrint.Document.DefaultPageSettings.PaperSource = defSource
                ' Orientation is applied to the document's page settings only after the tray is
                ' chosen.
                mdi2020.Instance.CmnDialogPrint.Document.DefaultPageSettings.Landscape = gintROrientation
                ' This loop has no Exit For, so when several sizes share the saved RawKind, the
                ' last one wins. The size is written to the dialog's, the document's and the
                ' document printer's page settings. An exception here is caught locally, so the
                ' isPrintSet check below still runs.
                Try
                    Dim aP As Printing.PaperSize
                    For Each aP In mdi2020.Instance.CmnDialogPrint.PrinterSettings.PaperSizes
                        If aP.RawKind = gintRPaperSize Then
                            mdi2020.Instance.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize = aP
                            mdi2020.Instance.CmnDialogPrint.Document.DefaultPageSettings.PaperSize = aP
                            mdi2020.Instance.CmnDialogPrint.Document.PrinterSettings.DefaultPageSettings.PaperSize = aP
                        End If
                    Next aP
                Catch ex As Exception
                End Try
                ' Only callers passing a positive isPrintSet have the saved size checked against
                ' the document printer's sizes. RawKind is compared here, as in the loop
                ' above.
                If isPrintSet > 0 Then
                    ' find2 is reset on each non-matching size, and the loop exits on a match.
                    ' After the loop it therefore holds the matching size, or Nothing when none
                    ' matches.
                    Dim find2 As PaperSize = Nothing
                    If CSV.PaperSizes IsNot Nothing Then
                        For Each K As PaperSize In CSV.PaperSizes
                            If K.RawKind = gintRPaperSize Then
                                find2 = K
                                Exit For
                            Else
                                find2 = Nothing
                            End If
                        Next
                        ' When the saved size is not offered, gintRPaperSize is replaced with the
                        ' Kind of the document's default size. For example, a saved size missing
                        ' from the list becomes that default size's Kind. This changes only the
                        ' global; the dialog sizes set above are not revisited.
                        If find2 Is Nothing AndAlso CSV.DefaultPageSettings.PaperSize IsNot Nothing Then
                            gintRPaperSize = CSV.DefaultPageSettings.PaperSize.Kind
                        ElseIf find2 Is Nothing AndAlso gintRPaperSize = PaperKind.Custom Then
                            gintRPaperSize = PaperKind.Custom
                        End If
                    End If
                End If
            End If
        Catch SubGet As Exception
        End Try
    End Sub

End Module
