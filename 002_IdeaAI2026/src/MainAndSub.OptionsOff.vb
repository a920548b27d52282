' Two routines work on the module's shared globals. The first reloads a few option values from the
' per-user settings store, under the section "OPTION" plus gstrOptReg, and zeroes or negates the
' rest. The second resizes the day and hour arrays to the current gintDay and gintHour.
Option Strict Off
Option Explicit On

Partial Module MainAndSub

    Public Sub subGetOptOFF()
        'まず、オプションを取得する。

        gintSIKO = GetSetting("ideaAI2026T", "OPTION" & (gstrOptReg), "SIKO", CStr(gintSIKO))

        '２、生成の関係で上の文字以外のものは、解除する
        gintONAJI = 0
        gintONAJIJS = 0
        gintONAJIJSEN = 0
        gintABC = 0
        gintNoTndm = 0
        GintNoOverHiruyasumi = 0

        '７．に関して
        gintOPTMAX = -Math.Abs(gintOPTMAX)
        ' -Math.Abs keeps the size but forces the value to zero or below, so 5 and -5 both become
        ' -5.
        gintOPTREN = -Math.Abs(gintOPTREN)
        gintOPTRENBRK = 0
        gintOPT1JKN = -Math.Abs(gintOPT1JKN)
        gintOPT1JKI = -Math.Abs(gintOPT1JKI)
        gintOPTGOZEN = 0
        gintTCLSRen = 0

        gintOPTYOKO = 0
        gintMASK = fstriNMExpand("0")
        gintTeachMASK = 0
        gintSMASK = 0

        gintOBIFLG = -Math.Abs(gintOBIFLG)
        gintNIDOBI = 0

        GintAfter_CLAB = 0
        GintAfter_TEAB = 0


        gintKAKUTEI_NoOverlap = GetSetting("ideaAI2026T", "OPTION" & (gstrOptReg), "NOVKAKU", CStr(gintKAKUTEI_NoOverlap))

        gintOSIDASI = GetSetting("ideaAI2026T", "OPTION" & (gstrOptReg), "OSIDASI", CStr(gintOSIDASI))
        ' Unlike its neighbours, this read falls back to a fixed 1, not the field's current value.
        gintOSIDASIRoom = GetSetting("ideaAI2026T", "OPTION" & (gstrOptReg), "OSIDASIR", CStr(1))
        gintTEIAN = GetSetting("ideaAI2026T", "OPTION" & (gstrOptReg), "TEIAN", CStr(gintTEIAN))
        gintOPTCHO = GetSetting("ideaAI2026T", "OPTION" & (gstrOptReg), "OPTCHOU", CStr(gintOPTCHO))
        gintTryLIMIT = GetSetting("ideaAI2026T", "OPTION" & (gstrOptReg), "OPTTRYLIMIT", CStr(gintTryLIMIT))
        gstrOptionSettei = GetSetting("ideaAI2026T", "OPTION" & (gstrOptReg), "SetteiName", "全解除")


    End Sub

    Public Function InitDayAndHour() As Boolean

        ' Once either count reaches 17, the table is rebuilt empty and sized by the larger count,
        ' so day 18 and hour 20 give gintobiNum(20, 21).
        If gintDay >= 17 Or gintHour >= 17 Then          '☆★☆１７になったら１６以降、昼休１時限
            If gintDay > gintHour Then
                Erase gintobiNum
                ReDim gintobiNum(gintDay, (gintDay + 1))
            Else
                Erase gintobiNum
                ReDim gintobiNum(gintHour, (gintHour + 1))
            End If
        End If

        If gintDay >= 15 Then
            ' ReDim Preserve keeps the existing entries while growing the array.
            ReDim Preserve gstrDay(gintDay)
            ReDim Preserve gstrPrintDATE(gintDay)
            ReDim Preserve gstrCSVDATE(gintDay)
        End If

        If gintHour >= 17 Then
            ReDim Preserve gstrHour(gintHour)
        End If

        TENAOSI.TenaARI.Initialize()
        gintMASK.Initialize()


    End Function


End Module
