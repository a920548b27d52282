' Writes the current CSV export, print and HTML output options from module-level globals into the
' per-user settings store that Visual Basic's SaveSetting uses, under the application name
' "ideaAI2026T". The CSV and print groups go into sections whose names end with the suffix held in
' gstrCSVReg or gstrPrtReg, so several named profiles can exist side by side. The HTML flags
' always go to the single fixed section "HTML". Each call writes one key straight away, with no
' read-back or batching, so the globals must already hold the values to keep before this routine
' runs. Each value is turned into text as it is passed in, so the code that reads it back must
' convert it again.
Imports System.Drawing.Printing
Imports IdeaAI2026.MainAndSub


Partial Module prin

    '印刷設定のレジストリ書き込み
    Public Sub subSetPrinterReg()
        'ＣＳＶ出力設定用
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "SetteiName", gstrCSVSettei)

        ' The TC flag array is stored one element per key for indices 0 to 4, and the key's last
        ' digit is the index. For example, gintTCflg(2) is stored under "TCFlg2" in section
        ' "CSVOUT" & gstrCSVReg. An array with fewer than five elements would raise an index
        ' exception here, and the writes after it would not happen.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg0", gintTCflg(0))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg1", gintTCflg(1))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg2", gintTCflg(2))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg3", gintTCflg(3))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "TCFlg4", gintTCflg(4))

        ' The CC flags use the same index-to-key pattern, so a reader must fetch CCFlg0 through
        ' CCFlg4 to rebuild the array.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg0", gintCCflg(0))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg1", gintCCflg(1))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg2", gintCCflg(2))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg3", gintCCflg(3))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CCFlg4", gintCCflg(4))

        ' The RC flags repeat the five-slot layout, and only indices 0 to 4 are ever written.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg0", gintRCflg(0))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg1", gintRCflg(1))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg2", gintRCflg(2))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg3", gintRCflg(3))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "RCFlg4", gintRCflg(4))

        ' The LC flags are the last five-slot group in the CSV section and use the same
        ' key-digit-equals-index rule.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg0", gintLCflg(0))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg1", gintLCflg(1))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg2", gintLCflg(2))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg3", gintLCflg(3))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "LCFlg4", gintLCflg(4))

        ' Ryaku, Senflg, SenClsflg and Tateflg have the same key names as entries in the print
        ' block below. They sit in the CSV section, though, so the two groups never overwrite each
        ' other.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "Ryaku", gintCSVRYAKU)
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "Senflg", gintCSVSenflg)
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "SenClsflg", gintCSVSenClsflg)
        ' SenUchiflg is written only in the CSV section, and the print block has no key of this
        ' name.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "SenUchiflg", gintCSVSenUchiflg)
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "SenMeiflg", gintCSVSenMeiflg)
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "Tateflg", gintCSVTateFlg)

        ' From here to the end of the CSV block, each remaining CSV option is stored as a single
        ' key, apart from the date array.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CSVALL", gintCSVALLFLG)
        ' gintCLetters is written here as "Letters" and again further down as "CLetters", so both
        ' keys hold the same number once this routine finishes.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "Letters", gintCLetters)
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CSVKOME", gintCSVKome)
        ' FMOJIS holds text taken from gstrFileMoji, and FMOJIFLG holds the separate integer from
        ' gintFileMoji, so the string and its flag are saved independently.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "FMOJIS", gstrFileMoji)
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "FMOJIFLG", gintFileMoji)
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE", gintCSVDATE)
        ' The CSV date strings are saved from index 1 to 14 under two-digit keys DATE01 to DATE14.
        ' Element 0, if the array has one, is not stored.
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE01", gstrCSVDATE(1))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE02", gstrCSVDATE(2))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE03", gstrCSVDATE(3))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE04", gstrCSVDATE(4))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE05", gstrCSVDATE(5))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE06", gstrCSVDATE(6))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE07", gstrCSVDATE(7))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE08", gstrCSVDATE(8))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE09", gstrCSVDATE(9))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE10", gstrCSVDATE(10))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE11", gstrCSVDATE(11))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE12", gstrCSVDATE(12))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE13", gstrCSVDATE(13))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "DATE14", gstrCSVDATE(14))
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CLetters", gintCLetters)

        '印刷設定用
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "SetteiName", gstrPrintSettei) '保存名

        ' The device name is written only when it contains text. If it is Nothing or empty, the
        ' call is skipped, so the name stored earlier in that profile's section stays as it was
        ' and is not blanked. For example, with gstrPrtReg = "A" the section is "PrintA".
        If gstrRDevName <> Nothing AndAlso gstrRDevName <> "" Then SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DevName", gstrRDevName) 'デバイス名
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PaperSize", gintRPaperSize) '保存済み用紙サイズ
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "Orientation", gintROrientation) '印刷の向き
        ' The key name "DevModeDS" does not match the variable it stores, so the paper tray value
        ' has to be read back under "DevModeDS".
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DevModeDS", gintRPaperBin) '用紙トレイ
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontName", gstrRFontName) 'フォント名
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontSize", gintRFontSize) 'フォントサイズ

        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontBitSmall", GintPrintBitSmall) '小さく印刷
        ' GSngPrintBitSmaller is a Single, so it is turned into text using the current culture's
        ' number format. The code that reads it back needs a matching conversion, or a value such
        ' as 0.8 may not parse.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontBitSRate", GSngPrintBitSmaller) '小さくする方

        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontBold", gstrRFontBold) '太字
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontItalic", gstrRFontItalic) '斜体
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontStrike", gstrRFontStrike) '打ち消し線
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "FontLine", gstrRFontLine) 'アンダーライン
        ' The key names YOffset and XOffset differ from the variable names gintRPriterTateyo and
        ' gintRPriterYokoyo, so the reading side has to use these key names.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "YOffset", gintRPriterTateyo) '印刷上下余白
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "XOffset", gintRPriterYokoyo) '印刷左右余白
        ' The print flag arrays TP, CP, RP and LP follow the same five-key, index 0 to 4 layout as
        ' the CSV flags, but they are stored in the "Print" section.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg0", gintTPflg(0))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg1", gintTPflg(1))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg2", gintTPflg(2))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg3", gintTPflg(3))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "TPFlg4", gintTPflg(4))

        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg0", gintCPflg(0))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg1", gintCPflg(1))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg2", gintCPflg(2))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg3", gintCPflg(3))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "CPFlg4", gintCPflg(4))

        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg0", gintRPflg(0))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg1", gintRPflg(1))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg2", gintRPflg(2))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg3", gintRPflg(3))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "RPFlg4", gintRPflg(4))

        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg0", gintLPflg(0))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg1", gintLPflg(1))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg2", gintLPflg(2))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg3", gintLPflg(3))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "LPFlg4", gintLPflg(4))

        ' RyakuM exists only in the print section, next to its Ryaku counterpart.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "Ryaku", gintprnRYAKU)
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "RyakuM", gintprnRYAKUM)
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "Senflg", gintSenflg)
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "SenClsflg", gintSenClsflg)
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "SenMeiflg", gintSenMeiflg)
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "Tateflg", gintTateFlg)

        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "EView", gintPrintEView) '拡大して印刷
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "EViewZ", gintPrintEViewZoom) '拡大率

        ' gDblPrintVZoom is a Double and goes through the same culture-dependent text conversion
        ' as the Single above.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DBLZoom", gDblPrintVZoom) '小さくする方

        ' PrnALL and PRNStar are separate keys holding separate globals, even though both carry
        ' the same trailing comment.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnALL", gintPRNALLFLG) '全体印刷
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PRNStar", gintPRNStarFLG) '全体印刷
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "Pagesizeflg", gintPageSizeFlg)
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "Pagesizeflg2", gintPageSizeFlg2)
        ' NumPerPage is stored as plain text, and nothing here checks its range before it is
        ' saved.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "NumPerPage", gintPrintSNPP) '全体印刷ページ数
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "Widthsizeflg", gintWidthSizeFlg)

        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "CMTFlg", gintCMTFlg)
        ' The comment text in gstrCMT is saved as it stands, next to its on/off flag CMTFlg, so
        ' the two can be restored separately.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "CMTTEXT", gstrCMT)
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "KOBETU", gintKobetu)  '個別印刷

        ' These four keys take their names from the variables themselves, so for example
        ' gintNNoPageN is stored under the key "gintNNoPageN".
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintNNoPage", gintNNoPage) '周波数印刷 
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintNNoPageN", gintNNoPageN) '周波数前周波数
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintNNoPageP", gintNNoPageP) '周波数PM印刷       
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintNNoPageT", gintNNoPageT) '周波数最後

        ' IttePrint and Letters are single integer keys. Here "Letters" belongs to the print
        ' section and holds gintLetters, not the CSV value.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "IttePrint", gintIttePrintFLG) '１行ずつ
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "Letters", gintLetters) '印刷項目：

        ' The gintPrintKei keys also reuse the variable names as key names, like the frequency
        ' keys above.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintPrintKei", gintPrintKei) '内容印刷ｵ/ｵﾌ

        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintPrintKeiMulti", gintPrintKeiMulti) '枠内複数

        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintPrintKeiN", gintPrintKeiN) '斜め印刷波数画面単位
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "gintPrintKeiL", gintPrintKeiL) '斜め印刷意見単位
        ' The key "Naname" stores gintPrintNaname and does not reuse the variable name, unlike its
        ' neighbours.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "Naname", gintPrintNaname) '斜め追加印刷
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE", gintPrintDATE) '日時印刷

        ' The print date strings use the same 1 to 14, two-digit key layout as the CSV dates.
        ' Because they go into the Print section, the two sets never collide.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE01", gstrPrintDATE(1))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE02", gstrPrintDATE(2))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE03", gstrPrintDATE(3))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE04", gstrPrintDATE(4))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE05", gstrPrintDATE(5))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE06", gstrPrintDATE(6))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE07", gstrPrintDATE(7))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE08", gstrPrintDATE(8))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE09", gstrPrintDATE(9))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE10", gstrPrintDATE(10))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE11", gstrPrintDATE(11))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE12", gstrPrintDATE(12))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE13", gstrPrintDATE(13))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE14", gstrPrintDATE(14))

        'HTML用

        SaveSetting("ideaAI2026T", "HTML", "THflg0", gintTHflg(0)) '項目行 タイトル
        ' The HTML section has no profile suffix, so every CSV or print profile shares one set of
        ' HTML flags. Saving with a different gstrPrtReg or gstrCSVReg still overwrites these
        ' keys.
        SaveSetting("ideaAI2026T", "HTML", "THflg1", gintTHflg(1)) '項目行 画面
        SaveSetting("ideaAI2026T", "HTML", "THflg2", gintTHflg(2)) '項目行 質問
        SaveSetting("ideaAI2026T", "HTML", "THflg3", gintTHflg(3)) '項目行 意見
        SaveSetting("ideaAI2026T", "HTML", "THflg4", gintTHflg(4)) '項目行 分類

        ' The CH, RH and LH arrays use the same index order as TH, from 0 for the title to 4 for
        ' the classification. The digit at the end of each key is that index.
        SaveSetting("ideaAI2026T", "HTML", "CHflg0", gintCHflg(0)) 'コメント     タイトル
        SaveSetting("ideaAI2026T", "HTML", "CHflg1", gintCHflg(1)) 'コメント     画面
        SaveSetting("ideaAI2026T", "HTML", "CHflg2", gintCHflg(2)) 'コメント     質問
        SaveSetting("ideaAI2026T", "HTML", "CHflg3", gintCHflg(3)) 'コメント     意見
        SaveSetting("ideaAI2026T", "HTML", "CHflg4", gintCHflg(4)) 'コメント     分類
        SaveSetting("ideaAI2026T", "HTML", "RHflg0", gintRHflg(0)) '理由        タイトル
        SaveSetting("ideaAI2026T", "HTML", "RHflg1", gintRHflg(1)) '理由        画面
        SaveSetting("ideaAI2026T", "HTML", "RHflg2", gintRHflg(2)) '理由        質問
        SaveSetting("ideaAI2026T", "HTML", "RHflg3", gintRHflg(3)) '理由        意見
        SaveSetting("ideaAI2026T", "HTML", "RHflg4", gintRHflg(4)) '理由        分類
        ' The LH flags are the final writes. If an earlier call throws, the keys already written
        ' stay changed while the later ones keep their old values.
        SaveSetting("ideaAI2026T", "HTML", "LHflg0", gintLHflg(0)) 'リンク     タイトル
        SaveSetting("ideaAI2026T", "HTML", "LHflg1", gintLHflg(1)) 'リンク     画面
        SaveSetting("ideaAI2026T", "HTML", "LHflg2", gintLHflg(2)) 'リンク     質問
        SaveSetting("ideaAI2026T", "HTML", "LHflg3", gintLHflg(3)) 'リンク     意見
        SaveSetting("ideaAI2026T", "HTML", "LHflg4", gintLHflg(4)) 'リンク     分類
    End Sub

End Module
