' Builds display text and looks up numbers from the Sentaku, Lesson and JUGYO tables, and keeps
' option values and A/B string pairs in the registry. Registry access goes through VB.GetSetting
' and VB.SaveSetting under the application name "ideaAI2026T". sJIDLoad and sJIDSave round-trip
' the pairs in gstrAtoB under keys strA1, strB1 and so on. subSetOptReg writes the option globals
' to the section "OPTION" & gstrOptReg. subGetOptReg reads the same keys back and then copies most
' of them into the plain "OPTION" section, so gstrOptReg must be set before either runs.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module MainAndSub
    '
    '教員名取得
    Public Function fstrSSName(ByRef SS As Integer, ByRef Jnum As Integer, ByRef TT As Integer, ByRef CC As Integer, ByRef RR As Integer) As String
        Dim strName As String
        Dim strBuf As String
        Dim strLName As String
        Dim i, j As Integer

        ' This trimmed Sentaku(SS).strName is the fallback result, used on an early exit or when
        ' no row matches. SS must be a valid index, because it is read before any argument is
        ' checked.
        strName = VB.Trim(Sentaku(SS).strName)

        ' At least one of TT, CC and RR must be positive, and both gintSSName and Jnum must be
        ' positive. Otherwise the fallback name is returned unchanged.
        If gintSSName <= 0 Or Jnum <= 0 Or (TT <= 0 And CC <= 0 And RR <= 0) Then GoTo fstrSSName_Exit

        strBuf = ""
        For i = 1 To Sentaku(SS).intCRLTMAX
            '年で検索必要
            If VB.Mid(CStr(Sentaku(SS).CRLT(i).jFlg), Jnum, 1) = "○" Then
                ' Only one key is used, tried in the order TT, CC, RR. For example, with TT=2 in
                ' range and CC=3, rows are matched on intT alone. A TT above gintTeach falls
                ' through to the CC test.
                If TT > 0 And TT <= gintTeach Then
                    If TT = Sentaku(SS).CRLT(i).intT Then
                        j = Sentaku(SS).CRLT(i).intL
                        ' gintSSName picks which Lesson name field is shown: 1 gives strName, 2
                        ' gives strName1 and 3 gives strName2.
                        Select Case gintSSName
                            Case 1
                                strLName = VB.Trim(Lesson(j).strName)
                            Case 2
                                strLName = VB.Trim(Lesson(j).strName1)
                            Case 3
                                strLName = VB.Trim(Lesson(j).strName2)
                        End Select
                        If strBuf = "" Then
                            strBuf = strLName
                        ElseIf VB.InStr(1, "、" & strBuf & "、", "、" & VB.Trim(strLName) & "、") <= 0 Then
                            strBuf = strBuf & "、" & strLName
                        End If
                    End If
                ElseIf CC > 0 And CC <= gintClass Then
                    ' Same collection as the TT branch, but matching rows on intC.
                    If CC = Sentaku(SS).CRLT(i).intC Then
                        j = Sentaku(SS).CRLT(i).intL
                        Select Case gintSSName
                            Case 1
                                strLName = VB.Trim(Lesson(j).strName)
                            Case 2
                                strLName = VB.Trim(Lesson(j).strName1)
                            Case 3
                                strLName = VB.Trim(Lesson(j).strName2)
                        End Select
                        If strBuf = "" Then
                            strBuf = strLName
                        ElseIf VB.InStr(1, "、" & strBuf & "、", "、" & VB.Trim(strLName) & "、") <= 0 Then
                            strBuf = strBuf & "、" & strLName
                        End If
                    End If
                ElseIf RR > 0 And RR <= gintRoom Then
                    ' Same collection again, matching rows on intR.
                    If RR = Sentaku(SS).CRLT(i).intR Then
                        j = Sentaku(SS).CRLT(i).intL
                        Select Case gintSSName
                            Case 1
                                strLName = VB.Trim(Lesson(j).strName)
                            Case 2
                                strLName = VB.Trim(Lesson(j).strName1)
                            Case 3
                                strLName = VB.Trim(Lesson(j).strName2)
                        End Select
                        If strBuf = "" Then
                            strBuf = strLName
                        ElseIf VB.InStr(1, "、" & strBuf & "、", "、" & VB.Trim(strLName) & "、") <= 0 Then
                            strBuf = strBuf & "、" & strLName
                        End If
                    End If
                End If
            End If
        Next i

        ' The joined names replace the fallback only if at least one was collected.
        If strBuf <> "" Then strName = strBuf
fstrSSName_Exit:
        fstrSSName = strName
    End Function

    '
    '対を調べて同じものがあれば上位のみ
    '開放セルでは利用しない4/28
    Public Sub sDBLCheck(ByRef intFlg As Object)
        ' intFlg is indexed 0 to 4. Slots 1 to 4 hold values and slot 0 receives the count of
        ' distinct positive values left.
        Dim i, j As Integer
        Dim intCnt As Integer

        ' With late binding on an Object, any failing access, such as a shorter array, is skipped
        ' silently instead of raising.
        On Error Resume Next

        intCnt = 0
        ' Slots are visited top to bottom, and every other slot equal to a positive value is
        ' zeroed. An earlier equal slot would already have cleared this one, so the first
        ' occurrence is the one kept. For example, {_,5,3,5,3} becomes {2,5,3,0,0}.
        For j = 1 To 4
            If intFlg(j) > 0 Then
                ' Counted when visited, so slots cleared earlier in the loop are not counted.
                intCnt = intCnt + 1
                For i = 1 To 4
                    If i <> j Then
                        '一番上で見つけた数字が下位にあれば消す

                        If intFlg(j) = intFlg(i) Then
                            intFlg(i) = 0
                        End If
                    End If
                Next
            End If
        Next
        '数の設定
        If intFlg(0) <> intCnt Then
            intFlg(0) = intCnt
        End If
    End Sub

    '
    'AtoB取得
    Public Sub sJIDLoad()
        Dim i As Integer
        Dim strBuf As String

        ' CShort raises if the stored count is not numeric. A missing key gives 0 and loads
        ' nothing.
        gintAtoBMAX = CShort(VB.GetSetting("ideaAI2026T", "OPTJID", "AtoBMAX", CStr(0)))
        ' Clearing first ensures that pairs beyond the newly loaded count do not keep values from
        ' an earlier load.
        Array.Clear(gstrAtoB, 0, gstrAtoB.Length)
        For i = 1 To gintAtoBMAX
            ' The trimmed index becomes the key suffix, for example "strA3" for i=3.
            strBuf = VB.Trim(CStr(i))

            gstrAtoB(i, 1) = CStr(VB.GetSetting("ideaAI2026T", "OPTJID", "strA" & strBuf, ""))
            gstrAtoB(i, 2) = CStr(VB.GetSetting("ideaAI2026T", "OPTJID", "strB" & strBuf, ""))
        Next i
    End Sub

    '
    'AtoB保存
    Public Sub sJIDSave()
        Dim i As Integer
        Dim strBuf As String

        ' The count is written first. Keys above it are left in the registry, but sJIDLoad never
        ' reads them.
        Call VB.SaveSetting("ideaAI2026T", "OPTJID", "AtoBMAX", CStr(gintAtoBMAX))
        For i = 1 To gintAtoBMAX
            strBuf = VB.Trim(CStr(i))

            ' An entry that is Nothing is not written, so the registry keeps whatever was stored
            ' under that key before.
            If (gstrAtoB(i, 1) IsNot Nothing) Then
                Call VB.SaveSetting("ideaAI2026T", "OPTJID", "strA" & strBuf, gstrAtoB(i, 1))
            End If
            If (gstrAtoB(i, 2) IsNot Nothing) Then
                Call VB.SaveSetting("ideaAI2026T", "OPTJID", "strB" & strBuf, gstrAtoB(i, 2))
            End If
        Next i
    End Sub

    '
    'レッスン番号の取得
    Public Function intLLgetin(ByRef JJ As Integer, ByRef hOPT As Object, ByRef Jnum As Integer, ByRef knum As Integer, ByRef CRLflg As Integer, ByRef iCRLNo As Integer) As Integer
        Dim intL As Integer
        Dim i, j As Integer

        ' 0 is returned when JJ is out of range or no row matches.
        intL = 0
        '数学以降
        If hOPT < 30 Then
            If JJ <= gintJyugyo And JJ > 0 Then
                intL = JUGYO(JJ).CRLT(0).intL
            End If
        Else
            If JJ <= gintSJyugyo And JJ > 0 Then
                For i = 1 To Sentaku(JJ).intCRLTMAX
                    If VB.Mid(CStr(Sentaku(JJ).CRLT(i).jFlg), Jnum, 1) = "○" Then
                        ' CRLflg selects the field compared with iCRLNo: 1 is intC, 2 is intR and
                        ' 4 is intT. The first matching row wins. Any other CRLflg leaves the
                        ' result 0.
                        Select Case CRLflg
                            Case 1
                                If Sentaku(JJ).CRLT(i).intC = iCRLNo Then intL = Sentaku(JJ).CRLT(i).intL : Exit For
                            Case 2
                                If Sentaku(JJ).CRLT(i).intR = iCRLNo Then intL = Sentaku(JJ).CRLT(i).intL : Exit For
                            Case 4
                                If Sentaku(JJ).CRLT(i).intT = iCRLNo Then intL = Sentaku(JJ).CRLT(i).intL : Exit For
                        End Select
                    End If
                Next i
            End If
        End If
        intLLgetin = intL
    End Function

    '
    'クラス番号の取得
    Public Function intCCgetin(ByRef JJ As Integer, ByRef hOPT As Object, ByRef Jnum As Integer, ByRef knum As Integer, ByRef CRLflg As Integer, ByRef iCRLNo As Integer) As Integer
        Dim intC As Integer
        Dim i, j As Integer

        intC = 0
        ' Mirrors intLLgetin but returns intC. The same flag numbering applies here, with 3
        ' meaning intL, so 2 is intR, 3 is intL and 4 is intT.
        If hOPT < 30 Then
            '数学以降
            If JJ <= gintJyugyo And JJ > 0 Then
                intC = JUGYO(JJ).CRLT(0).intC
            End If
        Else
            If JJ <= gintSJyugyo And JJ > 0 Then
                For i = 1 To Sentaku(JJ).intCRLTMAX
                    If VB.Mid(CStr(Sentaku(JJ).CRLT(i).jFlg), Jnum, 1) = "○" Then
                        Select Case CRLflg
                            Case 2
                                If Sentaku(JJ).CRLT(i).intR = iCRLNo Then intC = Sentaku(JJ).CRLT(i).intC : Exit For
                            Case 3
                                If Sentaku(JJ).CRLT(i).intL = iCRLNo Then intC = Sentaku(JJ).CRLT(i).intC : Exit For
                            Case 4
                                If Sentaku(JJ).CRLT(i).intT = iCRLNo Then intC = Sentaku(JJ).CRLT(i).intC : Exit For
                        End Select
                    End If
                Next i
            End If
        End If
        intCCgetin = intC
    End Function

    '
    Public Sub subSetOptReg()
        ' Each option is written as text under its own key in the profile section "OPTION" &
        ' gstrOptReg, which subGetOptReg reads back with the same key names.
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "SIKO", CStr(gintSIKO))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ONAJI", CStr(gintONAJI))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ONAJIJS", CStr(gintONAJIJS))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ONAJIJSEN", CStr(gintONAJIJSEN))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ABC", CStr(gintABC))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NOTNDM", CStr(gintNoTndm))

        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NOOVHIRUYASUMI", CStr(GintNoOverHiruyasumi))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMAX", CStr(gintOPTMAX))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTREN", CStr(gintOPTREN))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTRENBRK", CStr(gintOPTRENBRK))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPT1JKN", CStr(gintOPT1JKN))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPT1JKI", CStr(gintOPT1JKI))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTGOZEN", CStr(gintOPTGOZEN))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTTCLSREN", CStr(gintTCLSRen))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTYOKO", CStr(gintOPTYOKO))

        '第４
        gintMASK.Initialize()
        ' The mask array is stored as the single string that fstriNMComp returns. subGetOptReg
        ' reads it back through fstriNMExpand.
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMASK", fstriNMComp(gintMASK))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMASKT", CStr(gintTeachMASK))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "SMASK", CStr(gintSMASK))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "DoNotShowREDYELLOW", CStr(GInt_DoNotShowRedYellow))

        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OBIFLG", CStr(gintOBIFLG))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NIDOBI", CStr(gintNIDOBI))

        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NOVKAKU", CStr(GintKAKUTEI_NoOverlap))

        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OSIDASI", CStr(gintOSIDASI))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OSIDASIR", CStr(gintOSIDASIRoom))

        '提案数
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "TEIAN", CStr(gintTEIAN))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTCHOU", CStr(gintOPTCHO))
        Call VB.SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTTRYLIMIT", CStr(gintTryLIMIT))

    End Sub

    Public Sub subGetOptReg()

        ' Each read passes the global's current value as the default, so a missing key leaves that
        ' global unchanged. CShort raises on text that is not numeric or falls outside the Short
        ' range.
        gintSIKO = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "SIKO", CStr(gintSIKO)))
        gintONAJI = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ONAJI", CStr(gintONAJI)))
        gintONAJIJS = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ONAJIJS", CStr(gintONAJIJS)))
        gintONAJIJSEN = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ONAJIJSEN", CStr(gintONAJIJSEN)))

        '拡張2019/10
        GintNoOverHiruyasumi = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NOOVHIRUYASUMI", CStr(GintNoOverHiruyasumi)))

        '文系ＡＢＣ
        gintABC = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "ABC", CStr(gintABC)))

        gintNoTndm = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NOTNDM", CStr(gintNoTndm)))

        gintOPTMAX = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMAX", CStr(gintOPTMAX)))
        gintOPTREN = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTREN", CStr(gintOPTREN)))
        gintOPTRENBRK = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTRENBRK", CStr(gintOPTRENBRK)))
        gintOPT1JKN = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPT1JKN", CStr(gintOPT1JKN)))
        gintOPT1JKI = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPT1JKI", CStr(gintOPT1JKI)))
        gintOPTGOZEN = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTGOZEN", CStr(gintOPTGOZEN)))
        gintTCLSRen = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTTCLSREN", CStr(gintTCLSRen)))
        gintOPTYOKO = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTYOKO", CStr(gintOPTYOKO)))
        '第３
        gintMASK = fstriNMExpand(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMASK", "0"))
        gintTeachMASK = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTMASKT", CStr(gintTeachMASK)))
        gintSMASK = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "SMASK", CStr(gintSMASK)))

        gintOBIFLG = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OBIFLG", CStr(gintOBIFLG)))
        gintNIDOBI = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NIDOBI", CStr(gintNIDOBI)))

        '2022/05/25変更 第3を第2に
        GintKAKUTEI_NoOverlap = CInt(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "NOVKAKU", CStr(GintKAKUTEI_NoOverlap)))
        '自動一覧
        gintOSIDASI = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OSIDASI", CStr(gintOSIDASI)))
        ' The default here is 1, not the current gintOSIDASIRoom, so a profile without this key
        ' sets it to 1.
        gintOSIDASIRoom = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OSIDASIR", CStr(1)))

        '案数
        gintTEIAN = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "TEIAN", CStr(gintTEIAN)))
        gintOPTCHO = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTCHOU", CStr(gintOPTCHO)))
        gintTryLIMIT = CShort(VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "OPTTRYLIMIT", CStr(gintTryLIMIT)))

        ' SetteiName is only read here; none of this code writes it.
        gstrOptionSettei = VB.GetSetting("ideaAI2026T", "OPTION" & gstrOptReg, "SetteiName", "")
        ' ベース設定
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "SIKO", CStr(gintSIKO))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "ONAJI", CStr(gintONAJI))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "ONAJIJS", CStr(gintONAJIJS))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "ONAJIJSEN", CStr(gintONAJIJSEN))

        Call VB.SaveSetting("ideaAI2026T", "OPTION", "ABC", CStr(gintABC))

        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTMAX", CStr(gintOPTMAX))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTREN", CStr(gintOPTREN))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTRENBRK", CStr(gintOPTRENBRK))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPT1JKN", CStr(gintOPT1JKN))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPT1JKI", CStr(gintOPT1JKI))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTGOZEN", CStr(gintOPTGOZEN))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTTCLSREN", CStr(gintTCLSRen))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTYOKO", CStr(gintOPTYOKO))

        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTMASK", fstriNMComp(gintMASK))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTMASKT", CStr(gintTeachMASK))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "SMASK", CStr(gintSMASK))

        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OBIFLG", CStr(gintOBIFLG))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "NIDOBI", CStr(gintNIDOBI))

        Call VB.SaveSetting("ideaAI2026T", "OPTION", "NOVKAKU", CStr(GintKAKUTEI_NoOverlap))

        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OSIDASI", CStr(gintOSIDASI))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OSIDASIR", CStr(gintOSIDASIRoom))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "TEIAN", CStr(gintTEIAN))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTCHOU", CStr(gintOPTCHO))
        Call VB.SaveSetting("ideaAI2026T", "OPTION", "OPTTRYLIMIT", CStr(gintTryLIMIT))

    End Sub

End Module
