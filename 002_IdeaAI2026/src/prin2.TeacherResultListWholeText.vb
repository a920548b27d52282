' Writes a teacher timetable list to a text file as comma-separated quoted fields. The output has
' a title line, an optional day-label row, a period row, and then, for each entry in WKPrnTable,
' up to four rows per teacher showing the lesson, class, room and name in every day/period slot.
' gintTCflg sets the order of those rows. For each slot, sPTEAJCRLT is called to fill typCRLT,
' whose indexes pick names from the Lesson, Class_Renamed and Room tables. All settings come from
' module-wide globals, and any file error after opening jumps to a handler that reports it and
' closes the file.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO

Partial Module prin2

    '2016/5/7 指定された先生の時間割の印刷
    Sub prnTeaKekaRanFA()
        Dim FILE_NAME, strL, strC, strR, strT As String
        Dim filenum As Integer
        Dim strs As String
        Dim jj, ii, j As Integer
        Dim a, aa As Integer
        Dim WKintObiNum As Integer
        ' Per-slot record filled by sPTEAJCRLT; its intL, intC and intR fields index the Lesson,
        ' Class_Renamed and Room tables, and sName is printed as is.
        Dim typCRLT As tblCRLTStar
        'ファイル名を取得する。
        FILE_NAME = fstrGetPathName(-8, "先生一覧.txt")
        ' An empty path means no file is opened and nothing is written.
        If FILE_NAME = "" Then
            Exit Sub
        End If
        ' Runs before WKPrnTable is read below, where entry 0 holds the number of rows to print.
        Call sPTEAJCount(WKintPrnOptTeach)

        ' A letter setting of 6 maps intLetters to 99; any other value is copied unchanged.
        If gintCLetters = 6 Then
            intLetters = 99
        Else
            intLetters = gintCLetters
        End If

        strs = FILE_NAME
        filenum = FreeFile()
        ' The trap is set only after FreeFile, so every failure from opening through the last
        ' write goes to the handler, which also closes the file.
        On Error GoTo ErrorHandler

        ' Output mode replaces any existing contents of the file.
        FileOpen(filenum, strs, OpenMode.Output)

        ' Write and WriteLine quote each string and separate items with commas, so every row is a
        ' CSV line; WriteLine(filenum, "") ends a row with one trailing empty field.
        WriteLine(filenum, "＜先生の授業時間割一覧＞")
        Dim strA(255) As String
        ' Indexes 1 to gintDay*gintHour are used and index 0 never is, so days times periods must
        ' stay at or below 255.
        strA = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        For jj = 1 To gintDay
            If gintCSVDATE = 1 Then
                ' A day label goes only in the first slot of its day; with gintHour = 6, days 1 to
                ' 3 land in slots 1, 7 and 13, and the other slots stay empty.
                strA(1 + (jj - 1) * gintHour) = gstrCSVDATE(jj)
            Else
                strA(1 + (jj - 1) * gintHour) = gstrDay(jj)
            End If
        Next

        '2017/1/9 固定された生徒が存在する時
        If gintOBIFLG > 0 Then
        Else
            ' The leading blank cell sits above the teacher-name column, so day labels line up
            ' with the slot cells below.
            Write(filenum, " ")
            For jj = 1 To gintDay * gintHour
                Write(filenum, strA(jj))
            Next
            WriteLine(filenum, "")
        End If

        strA = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Write(filenum, " ")
        For jj = 1 To gintDay
            For aa = 1 To gintHour
                If gintOBIFLG > 0 Then
                    ' A slot number of zero or less prints as a blank cell instead of a number.
                    WKintObiNum = gintobiNum(jj, aa)
                    If WKintObiNum > 0 Then
                        Write(filenum, CStr(WKintObiNum))
                    Else
                        Write(filenum, " ")
                    End If
                Else
                    ' Without slot numbers, each day repeats the same period labels, so the row
                    ' has gintDay*gintHour cells.
                    Write(filenum, gstrHour(aa))
                End If
            Next
        Next
        WriteLine(filenum, "")


        ' Entries 1 to WKPrnTable(0).iNum are printed; a count of zero skips straight to closing
        ' the file.
        If WKPrnTable(0).iNum > 0 Then
            For j = 1 To WKPrnTable(0).iNum
                ' jj is the index into Teach for this entry and is used for both the name and the
                ' ※ check.
                jj = WKPrnTable(j).iNum
                ' Each pass of ii prints every section whose gintTCflg value equals ii. A section
                ' with a flag outside 1 to 4 is never written, and two sections with the same flag
                ' both print in the order lesson, class, room, name.
                For ii = 1 To 4

                    '-------------------------------------------------------------
                    's
                    '-------------------------------------------------------------
                    If gintTCflg(1) = ii Then
                        ' The name appears only in the row printed when ii = 1, and only for
                        ' entries with iCNT = 1; if no section has flag 1, no name is printed.
                        If ii = 1 And WKPrnTable(j).iCNT = 1 Then
                            Write(filenum, sPH & Trim(Teach(jj).strName))
                        Else
                            Write(filenum, sPH)
                        End If

                        For a = 1 To gintDay
                            For aa = 1 To gintHour

                                ' Called once per slot, so typCRLT always holds the current day a
                                ' and period aa.
                                Call sPTEAJCRLT(a, aa, WKPrnTable(j), typCRLT)
                                ' gintCSVRYAKU picks the name form: 0 uses strName, 1 uses
                                ' strName1 and 2 uses strName2.
                                Select Case gintCSVRYAKU
                                    Case 0
                                        strL = fstrMoji(Lesson(typCRLT.intL).strName, gintCLetters, 1)
                                    Case 1
                                        strL = fstrMoji(Lesson(typCRLT.intL).strName1, gintCLetters, 1)
                                    Case 2
                                        strL = fstrMoji(Lesson(typCRLT.intL).strName2, gintCLetters, 1)
                                End Select
                                If gintCSVKome > 0 Then
                                    ' With gintCSVKome on, a slot value above 89 replaces the cell
                                    ' with sPH and ※. For example, 90 gives ※ while 89 keeps the
                                    ' lesson name. A non-empty name gets the sPH prefix, and an
                                    ' empty one stays empty.
                                    If Teach(jj).iOPT.iNM(a, aa) > 89 Then
                                        strL = sPH & "※"
                                    ElseIf strL <> "" Then
                                        strL = sPH & strL
                                    End If
                                End If
                                Write(filenum, strL)
                            Next
                        Next
                        WriteLine(filenum, "")
                    End If
                    '-------------------------------------------------------------
                    'c
                    '-------------------------------------------------------------
                    If gintTCflg(2) = ii Then
                        If ii = 1 And WKPrnTable(j).iCNT = 1 Then
                            Write(filenum, sPH & Trim(Teach(jj).strName))
                        Else
                            Write(filenum, sPH)
                        End If
                        For a = 1 To gintDay
                            For aa = 1 To gintHour

                                ' The class row repeats the lesson logic but uses intC against
                                ' Class_Renamed.
                                Call sPTEAJCRLT(a, aa, WKPrnTable(j), typCRLT)
                                Select Case gintCSVRYAKU
                                    Case 0
                                        strC = fstrMoji(Class_Renamed(typCRLT.intC).strName, gintCLetters, 1)

                                    Case 1
                                        strC = fstrMoji(Class_Renamed(typCRLT.intC).strName1, gintCLetters, 1)

                                    Case 2
                                        strC = fstrMoji(Class_Renamed(typCRLT.intC).strName2, gintCLetters, 1)
                                End Select
                                If gintCSVKome > 0 Then
                                    If Teach(jj).iOPT.iNM(a, aa) > 89 Then
                                        strC = sPH & "※"
                                    ElseIf strC <> "" Then
                                        strC = sPH & strC
                                    End If
                                End If
                                Write(filenum, strC)
                            Next
                        Next
                        WriteLine(filenum, "")
                    End If
                    '-------------------------------------------------------------
                    'r
                    '-------------------------------------------------------------
                    If gintTCflg(4) = ii Then
                        If ii = 1 And WKPrnTable(j).iCNT = 1 Then
                            Write(filenum, sPH & Trim(Teach(jj).strName))
                        Else
                            Write(filenum, sPH)
                        End If
                        For a = 1 To gintDay
                            For aa = 1 To gintHour

                                Call sPTEAJCRLT(a, aa, WKPrnTable(j), typCRLT)
                                Select Case gintCSVRYAKU
                                    Case 0
                                        strR = fstrMoji(Room(typCRLT.intR).strName, gintCLetters, 1)
                                    Case 1
                                        strR = fstrMoji(Room(typCRLT.intR).strName1, gintCLetters, 1)
                                    Case 2
                                        strR = fstrMoji(Room(typCRLT.intR).strName2, gintCLetters, 1)
                                End Select
                                If gintCSVKome > 0 Then
                                    If Teach(jj).iOPT.iNM(a, aa) > 89 Then
                                        strR = sPH & "※"
                                    ElseIf strR <> "" Then
                                        strR = sPH & strR
                                    End If
                                End If
                                Write(filenum, strR)
                            Next
                        Next
                        WriteLine(filenum, "")
                    End If
                    '-------------------------------------------------------------
                    't
                    '-------------------------------------------------------------
                    If gintTCflg(3) = ii Then
                        If ii = 1 And WKPrnTable(j).iCNT = 1 Then
                            Write(filenum, sPH & Trim(Teach(jj).strName))
                        Else
                            Write(filenum, sPH)
                        End If
                        For a = 1 To gintDay
                            For aa = 1 To gintHour

                                Call sPTEAJCRLT(a, aa, WKPrnTable(j), typCRLT)
                                ' The name comes straight from typCRLT.sName, so gintCSVRYAKU has
                                ' no effect on this row.
                                strT = fstrMoji(typCRLT.sName, gintCLetters, 1)
                                If gintCSVKome > 0 Then
                                    If Teach(jj).iOPT.iNM(a, aa) > 89 Then
                                        strT = sPH & "※"
                                    ElseIf strT <> "" Then
                                        strT = sPH & strT
                                    End If
                                End If
                                Write(filenum, strT)
                            Next
                        Next
                        WriteLine(filenum, "")
                    End If
                Next
            Next
        End If

        FileClose(filenum)
        ' The completion message is shown only when GBolTextFile is set; otherwise the routine
        ' ends silently.
        If GBolTextFile Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        ' Keeps the normal path from falling into the error handler.
        Exit Sub

ErrorHandler: 'エラートラップ

        Select Case Err.Number
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 70
                ' Retry uses Resume to run the failed statement again, and Cancel falls through to
                ' the cleanup below.
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー",
                    MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then Resume
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー",
                   MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then Resume
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
        ' GoTo -1 clears the active error so that Resume Next can take effect; FileClose then runs
        ' even when the file was never opened, and its failure is ignored.
        On Error GoTo -1
        On Error Resume Next
        FileClose(filenum)
    End Sub
End Module
