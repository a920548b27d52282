' Loads the program's startup state. It first runs LicRegCheck and keeps its result as the return
' value, then fills a long set of module-level globals from settings stored under the
' "ideaAI2026T" application name in the "USER", "OPTION" and "OPTVIEW" sections. Each key falls
' back to the default passed with it when nothing is stored. When gstrOptReg names a profile, part
' of the OPTION values is then overridden from the section "OPTION" plus that profile number.
' Extra flags are read only when gintUsers is 5 and are otherwise cleared, and two popup controls
' on mdi2020 are shown or hidden to match.
Option Strict Off

Option Explicit On
Partial Module MainAndSub
	Public Function fiRegCheck() As Integer
		' With Option Strict Off, each GetSetting string is converted implicitly into its target.
		' A stored value that cannot convert raises an error, and Resume Next skips just that
		' assignment, so the global keeps its earlier value and loading carries on.
		On Error Resume Next
		'ライセンスチェック　メイン　ソフトのバージョンなどを書き換えても動作することを防止する
		fiRegCheck = LicRegCheck()

		' Interaction.GetSetting returns the default argument when the key is missing, so a first
		' run gets these defaults without anything having been saved.
		gintItteFLG = GetSetting("ideaAI2026T", "USER", "ITTE", "1")
		gintItteView = GetSetting("ideaAI2026T", "OPTION", "ITTEVIEW", "0")

		gintSaveAuto = GetSetting("ideaAI2026T", "OPTION", "SAVEAUTO", "3")
		' The default backup target is a file in the current user's Desktop folder, built with
		' Path.Combine so the separator is handled.
		gstrSavePath = GetSetting("ideaAI2026T", "OPTION", "SAVEPATH", System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "自動バックアップ.idex"))
		GIntSortTypeOfNokori = GetSetting("ideaAI2026T", "OPTION", "NOKORITYPE", "0")

		gintSIKO = GetSetting("ideaAI2026T", "OPTION", "SIKO", "4")
		gintABC = GetSetting("ideaAI2026T", "OPTION", "ABC", "0")
		gintNoTndm = GetSetting("ideaAI2026T", "OPTION", "NOTNDM", "0")
		GintNoOverHiruyasumi = GetSetting("ideaAI2026T", "OPTION", "NOOVHIRUYASUMI", "0")

		gintONAJI = GetSetting("ideaAI2026T", "OPTION", "ONAJI", "1")
		gintONAJIJS = GetSetting("ideaAI2026T", "OPTION", "ONAJIJS", "0")
		gintONAJIJSEN = GetSetting("ideaAI2026T", "OPTION", "ONAJIJSEN", "0")
		' Some defaults are negative, such as -5 here and -4 for OPTREN and OBIFLG; callers must
		' treat them as plain stored values, not as missing ones.
		gintOPTMAX = GetSetting("ideaAI2026T", "OPTION", "OPTMAX", "-5")
		gintOPTREN = GetSetting("ideaAI2026T", "OPTION", "OPTREN", "-4")
		gintOPTRENBRK = GetSetting("ideaAI2026T", "OPTION", "OPTRENBRK", "0")
		gintOPTDBLV = GetSetting("ideaAI2026T", "OPTION", "OPTDBLV", "0")

		gintOPTGOZEN = GetSetting("ideaAI2026T", "OPTION", "OPTGOZEN", "0")

		gintOPTYOKO = GetSetting("ideaAI2026T", "OPTION", "OPTYOKO", "0")
		gintRENDO = GetSetting("ideaAI2026T", "OPTION", "RENDO", "0")
		gintAIRENDO = GetSetting("ideaAI2026T", "OPTION", "AIRENDO", "1")
		GintAutoSaveByGen = GetSetting("ideaAI2026T", "OPTION", "AutoSaveByGen", "1")
		GintAutoSaveGenNum = GetSetting("ideaAI2026T", "OPTION", "AutoSaveGenNum", "5")

		GintAutoSaveGenCurrentNum = GetSetting("ideaAI2026T", "OPTION", "AutoSaveGenCurNum", "1")

		GInt_DoNotShowRedYellow = GetSetting("ideaAI2026T", "OPTION", "DoNotShowREDYELLOW", "0")

		gintOBIFLG = GetSetting("ideaAI2026T", "OPTION", "OBIFLG", "-4")

		gintOSIDASI = GetSetting("ideaAI2026T", "OPTION", "OSIDASI", "0")
		gintOSIDASIRoom = GetSetting("ideaAI2026T", "OPTION", "OSIDASIR", "1")

		GintKAKUTEI_NoOverlap = GetSetting("ideaAI2026T", "OPTION", "NOVKAKU", "1")

		gintTEIAN = GetSetting("ideaAI2026T", "OPTION", "TEIAN", "0")

		gintOPTCHO = GetSetting("ideaAI2026T", "OPTION", "OPTCHOU", "0")
		gintTryLIMIT = GetSetting("ideaAI2026T", "OPTION", "OPTTRYLIMIT", "5")
		gintTEIANV = GetSetting("ideaAI2026T", "OPTION", "TEIANV", "1")
		gintSINTYOK = GetSetting("ideaAI2026T", "OPTION", "SINTYOK", "1")
		gintOPT1JKN = GetSetting("ideaAI2026T", "OPTION", "OPT1JKN", "0")
		gintOPT1JKI = GetSetting("ideaAI2026T", "OPTION", "OPT1JKI", "1")
		gintJOHOV = GetSetting("ideaAI2026T", "OPTION", "JOHOV", "0")
		gintNIDOBI = GetSetting("ideaAI2026T", "OPTION", "NIDOBI", "1")
		gintTEIANColor = GetSetting("ideaAI2026T", "OPTION", "OPTTEICOLOR", "0")

		gintLCNT = GetSetting("ideaAI2026T", "OPTION", "OPTLCNT", "0")
		gintLSPCNT = GetSetting("ideaAI2026T", "OPTION", "OPTLSPCNT", "1")
		gintSSName = GetSetting("ideaAI2026T", "OPTION", "SSName", "-1")

        gintGuideMSG = GetSetting("ideaAI2026T", "OPTION", "GUIDEMSG", "0")
        gintGuideMSGB = GetSetting("ideaAI2026T", "OPTION", "GUIDEMSGB", "0")

        gintTCLSRen = GetSetting("ideaAI2026T", "OPTION", "OPTTCLSREN", "0")
        GintMoveWithXButtonWheel = GetSetting("ideaAI2026T", "OPTION", "MXButtonW", "1")
        GintTiltWheel = GetSetting("ideaAI2026T", "OPTION", "TiltWheel", "1")

        gintAutoNUM = GetSetting("ideaAI2026T", "OPTION", "AUTONUM", "1")

        ' The fallback is whatever gstrUserID holds at this moment, so that global should be set
        ' before this function runs.
        gstrUsrID = GetSetting("ideaAI2026T", "OPTION", "OID", gstrUserID)

        GINT_DBLC_BEHAVIOR = GetSetting("ideaAI2026T", "OPTVIEW", "DBLC_BEHAV", "1")
        ' Only the exact string "1" gives True; anything else, including a missing key, gives
        ' False.
        GBolUseLegacyUI = (GetSetting("ideaAI2026T", "OPTION", "USELEGACYUI", "0") = "1")
        GintAfter_CLAB = GetSetting("ideaAI2026T", "OPTION", "AfterCLAB", "0")
        GintAfter_TEAB = GetSetting("ideaAI2026T", "OPTION", "AfterTEAB", "0")
        ' Fills indices 1 to 3 by 0 to 3 of eight arrays, 12 entries each. Keys are built from
        ' both indices, so Item 2 and Item2 3 read "DBLC_JYUC2_3", "DBLC_SENT2_3" and so on, all
        ' defaulting to "1".
        For Item As Integer = 1 To 3
            For Item2 As Integer = 0 To 3
                GINT_DBLC_BJYU_C(Item, Item2) = GetSetting("ideaAI2026T", "OPTVIEW", "DBLC_JYUC" & Item & "_" & Item2.ToString, "1")
                GINT_DBLC_BJYU_R(Item, Item2) = GetSetting("ideaAI2026T", "OPTVIEW", "DBLC_JYUR" & Item & "_" & Item2.ToString, "1")
                GINT_DBLC_BJYU_L(Item, Item2) = GetSetting("ideaAI2026T", "OPTVIEW", "DBLC_JYUL" & Item & "_" & Item2.ToString, "1")
                GINT_DBLC_BJYU_T(Item, Item2) = GetSetting("ideaAI2026T", "OPTVIEW", "DBLC_JYUT" & Item & "_" & Item2.ToString, "1")
                GINT_DBLC_BSEN_C(Item, Item2) = GetSetting("ideaAI2026T", "OPTVIEW", "DBLC_SENC" & Item & "_" & Item2.ToString, "1")
                GINT_DBLC_BSEN_R(Item, Item2) = GetSetting("ideaAI2026T", "OPTVIEW", "DBLC_SENR" & Item & "_" & Item2.ToString, "1")
                GINT_DBLC_BSEN_L(Item, Item2) = GetSetting("ideaAI2026T", "OPTVIEW", "DBLC_SENL" & Item & "_" & Item2.ToString, "1")
                GINT_DBLC_BSEN_T(Item, Item2) = GetSetting("ideaAI2026T", "OPTVIEW", "DBLC_SENT" & Item & "_" & Item2.ToString, "1")
            Next
        Next

        ' The flags below are read from storage only in this case. The Else branch forces most of
        ' them to 0 without reading, so saved values for other gintUsers settings are ignored
        ' rather than erased.
        If gintUsers = 5 Then

            gSPFlg = GetSetting("ideaAI2026T", "OPTION", "GSPFLG", "0")
            gSPFlg2 = GetSetting("ideaAI2026T", "OPTION", "GSPFLG2", "0")
            gSPFlgS = GetSetting("ideaAI2026T", "OPTION", "GSPFLGS", "5")
            gSPFlgDG = GetSetting("ideaAI2026T", "OPTION", "GSPFLGDG", "0")
            gSPFlgUnlockAll = GetSetting("ideaAI2026T", "OPTION", "GSPFLGZenkaijoUnlock", "0")
            gintIdoSel = GetSetting("ideaAI2026T", "OPTION", "IDOSEL", "0")
            gintSPv3 = GetSetting("ideaAI2026T", "OPTION", "SPv3", "0")
            gintSWide = GetSetting("ideaAI2026T", "OPTION", "SWIDE", "0")
            gintClassMASK = GetSetting("ideaAI2026T", "OPTION", "OPTMASKC", "0")
            gintLessonMASK = GetSetting("ideaAI2026T", "OPTION", "OPTMASKL", "0")

            ' Makes the two mdi2020 popup items visible only together with the extra flags; the
            ' Else branch hides them.
            mdi2020.Instance.pop1Kakikae.Visible = True
            mdi2020.Instance.pop2Kakikae.Visible = True

        Else
            gSPFlgUnlockAll = 0
            gSPFlg = 0
            gSPFlg2 = 0
            gSPFlgS = 0
            gSPFlgDG = 0
            gintIdoSel = 0
            gintSPv3 = 0
            gintClassMASK = 0
            gintLessonMASK = 0

            mdi2020.Instance.pop1Kakikae.Visible = False
            mdi2020.Instance.pop2Kakikae.Visible = False

        End If


        TenaVFLGC = GetSetting("ideaAI2026T", "OPTION", "TenaVFLGC", "1")
        TenaVFLGR = GetSetting("ideaAI2026T", "OPTION", "TenaVFLGR", "0")
        TenaVFLGL = GetSetting("ideaAI2026T", "OPTION", "TenaVFLGL", "0")
        TenaVFLGT = GetSetting("ideaAI2026T", "OPTION", "TenaVFLGT", "1")
        ' The mask string goes through fstriNMExpand before being stored, unlike the other values,
        ' which are assigned directly.
        gintMASK = fstriNMExpand(GetSetting("ideaAI2026T", "OPTION", "OPTMASK", "0"))
        gintTeachMASK = GetSetting("ideaAI2026T", "OPTION", "OPTMASKT", "0")
        gintSMASK = GetSetting("ideaAI2026T", "OPTION", "SMASK", "0")
        gintSEIGEN = GetSetting("ideaAI2026T", "OPTION", "SEIGEN", "300")

        gintHiruyasumi = GetSetting("ideaAI2026T", "USER", "HIRUYASUMI", "4")
        '昼休み時限数が現在の時限数以上の場合には０にする-------------------------------
        If gintHiruyasumi >= gintHour Then
            ' Example: with gintHour at 6, a stored 6 becomes 0, while the default 4 is kept.
            gintHiruyasumi = 0
        End If
		' Slots 1 to 6 of SAViewFLG are set to 1 on every call, and slot 0 gets 5, regardless of
		' any stored setting.
		For count As Integer = 1 To 6
			SAViewFLG(count) = 1
		Next 
		SAViewFLG(0) = 5
		
        ' Defaults to the process's current directory at startup when no path has been saved.
        gstrAplPath = GetSetting("ideaAI2026T", "USER", "AplPath", CurDir)
		' Guarantees a trailing backslash so later code can append file names directly; "C:\App"
		' becomes "C:\App\", and an empty string becomes "\".
		If Right(gstrAplPath, 1) <> "\" Then gstrAplPath = gstrAplPath & "\"

        ' A license result of 6 is reported to callers as 0. Because fiRegCheck is also the return
        ' variable, this runs after all settings are loaded; if LicRegCheck itself failed, the
        ' value is still Integer's default 0.
        If fiRegCheck = 6 Then fiRegCheck = 0

        ' Each array is created with upper bound 1, giving two elements (0 and 1), replacing any
        ' earlier table.
        WKPrnTable = New prin.tprnTBL(1) {}
        WKPrnTableC = New prin.tprnTBL(1) {}
        WKPrnTableT = New prin.tprnTBL(1) {}

        gstrOptReg = GetSetting("ideaAI2026T", "USER", "gstrOptReg", "0")
        ' A stored "4" is swapped for the value in gstrPRVOptReg, which is written back so later
        ' runs read it directly.
        If gstrOptReg = "4" Then
            gstrOptReg = GetSetting("ideaAI2026T", "USER", "gstrPRVOptReg", "0")
            SaveSetting("ideaAI2026T", "USER", "gstrOptReg", gstrOptReg)

        End If
        ' Profile values are read from, for example, "OPTION2". Most defaults are the base OPTION
        ' values just loaded, so a key missing from the profile keeps the base value.
        If gstrOptReg <> "0" Then
            gintSIKO = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "SIKO", "" & gintSIKO)
            gintONAJI = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ONAJI", "" & gintONAJI)
            gintONAJIJS = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ONAJIJS", "" & gintONAJIJS)
            gintONAJIJSEN = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ONAJIJSEN", "" & gintONAJIJSEN)
            gintABC = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ABC", "" & gintABC)
            gintOPTMAX = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMAX", "" & gintOPTMAX)
            gintOPTREN = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTREN", "" & gintOPTREN)
            gintOPTRENBRK = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTRENBRK", "" & gintOPTRENBRK)
            gintOPT1JKN = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPT1JKN", "" & gintOPT1JKN)
            gintOPT1JKI = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPT1JKI", "" & gintOPT1JKI)
            gintOPTGOZEN = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTGOZEN", "" & gintOPTGOZEN)
            gintTCLSRen = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTTCLSREN", "" & gintTCLSRen)

            gintOPTYOKO = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTYOKO", "" & gintOPTYOKO)
            ' Unlike most profile keys, OPTMASK and DoNotShowREDYELLOW default to 0 and OSIDASIR
            ' defaults to "1", so a profile without these keys resets them instead of inheriting
            ' the base value.
            gintMASK = fstriNMExpand(GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMASK", "" & 0))
            gintTeachMASK = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMASKT", "" & gintTeachMASK)
            gintSMASK = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "SMASK", "" & gintSMASK)
            GInt_DoNotShowRedYellow = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "DoNotShowREDYELLOW", "" & 0)
            gintOBIFLG = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OBIFLG", "" & gintOBIFLG)
            gintNIDOBI = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NIDOBI", "" & gintNIDOBI)
            GintKAKUTEI_NoOverlap = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NOVKAKU", "" & GintKAKUTEI_NoOverlap)
            gintOSIDASI = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OSIDASI", "" & gintOSIDASI)
            gintOSIDASIRoom = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OSIDASIR", "1")
            gintTEIAN = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "TEIAN", "" & gintTEIAN)
            gintOPTCHO = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTCHOU", "" & gintOPTCHO)
            gintTryLIMIT = GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTTRYLIMIT", "" & gintTryLIMIT)

        End If
        '合併
        'OPTバージョン取得
        gintOPTMAdd = GetSetting("ideaAI2026T", "OPTION", "OPTMAdd", "1")
        ' These values are read from the base OPTION section after the profile overlay, so the
        ' selected profile never changes them.
        gintOPTMSAdd = GetSetting("ideaAI2026T", "OPTION", "OPTMSAdd", "1")
        gintOPTDbl = GetSetting("ideaAI2026T", "OPTION", "OPTDbl", "1")
        gintOPTMdbl = GetSetting("ideaAI2026T", "OPTION", "OPTMdbl", "1")
        gintOPTMC = GetSetting("ideaAI2026T", "OPTION", "OPTMC", "1")
        gintOPTMR = GetSetting("ideaAI2026T", "OPTION", "OPTMR", "1")
        gintOPTML = GetSetting("ideaAI2026T", "OPTION", "OPTML", "1")
        gintOPTMT = GetSetting("ideaAI2026T", "OPTION", "OPTMT", "1")
		' Restores normal error raising before returning, so the suppression covers only this
		' loading sequence.
		On Error GoTo 0
    End Function
End Module
