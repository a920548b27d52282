' Writes a plain-text timetable listing for every class to a file chosen through fstrGetPathName,
' using the Microsoft.VisualBasic Write and WriteLine calls, so each field is written as a
' delimited, quoted value. sPCLSJCount must run first, because it sets up WKPrnTable; the loops
' then read the class rows from it and call sPCLSJCRLT for each day and hour cell. One or two
' header rows are written first: an optional day row, then an hour or band row. After them, each
' class gets up to four rows (lesson, teacher, room and PCLSJ.sName), in the order set by
' gintCCflg. Any file error goes to the L0 handler, which shows a message, may retry and closes
' the file.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin2
    Public Sub prnClsKekaRanFA()
        Dim strLesson, strTeach, strRoom As String
        Dim i As String
        Dim j, m As Integer
        Dim PCLSJ As tblCRLTStar
        PCLSJ = New tblCRLTStar
        Dim s, x As Integer
        Dim w As String
        Dim WKCNO, xxx, XHOUR, YDAY As Integer
        Dim xxDAY, xxHOUR As Integer
        Dim strSName As String

        ' An empty path ends the routine before any file is opened, so nothing is written.
        i = fstrGetPathName(-8, "クラス一覧.txt")
        If i = "" Then Exit Sub

        ' This runs before WKPrnTable is read below, because entry 0 of that table holds the row
        ' count and entries 1 onward describe the rows.
        sPCLSJCount(WKintPrnOptClass)

        ' A letters setting of 6 is stored in the shared intLetters as 99. The cell text below
        ' still passes gintCLetters itself to fstrMoji.
        intLetters = gintCLetters
        If gintCLetters = 6 Then intLetters = 99

        w = i
        j = VB.FreeFile()
        ' The handler is set after FreeFile, so it covers the open, every write and the final
        ' close.
        On Error GoTo L0
        VB.FileOpen(j, w, VB.OpenMode.Output)

        VB.WriteLine(j, "＜クラスの授業時間割一覧＞")

        ' Day labels go into a one-based slot for each day-and-hour column. Slots run from 1 to
        ' 255, so gintDay times gintHour must stay within 255.
        Dim strWkDAYHOUR(255) As String
        strWkDAYHOUR = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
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
        For YDAY = 1 To gintDay
            If gintCSVDATE = 1 Then
                ' Only the first hour of each day gets a label, and the other columns of that day
                ' stay empty. For example, with gintHour = 6, day 2 lands in slot (2-1)*6+1 = 7.
                strWkDAYHOUR((YDAY - 1) * gintHour + 1) = gstrCSVDATE(YDAY)
            Else
                strWkDAYHOUR((YDAY - 1) * gintHour + 1) = gstrDay(YDAY)
            End If
        Next YDAY

        ' The day row is written only when bands are off. It starts with one blank field to line
        ' up with the class-name column of the data rows.
        If gintOBIFLG <= 0 Then
            VB.Write(j, " ")
            For xxx = 1 To (gintDay * gintHour)
                VB.Write(j, strWkDAYHOUR(xxx))
            Next xxx
            VB.WriteLine(j, "")
        End If

        strWkDAYHOUR = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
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
        ' The second header row also starts with a blank field. With bands on, each column shows
        ' that cell's gintobiNum value, or a blank when the value is 0 or less. With bands off, it
        ' shows the hour label, which repeats for every day.
        Write(j, " ")
        For YDAY = 1 To gintDay
            For XHOUR = 1 To gintHour
                If gintOBIFLG > 0 Then
                    x = gintobiNum(YDAY, XHOUR)
                    If x > 0 Then
                        Write(j, CStr(x))
                    Else
                        Write(j, " ")
                    End If
                Else
                    Write(j, gstrHour(XHOUR))
                End If
            Next XHOUR
        Next YDAY
        VB.WriteLine(j, "")


        ' WKPrnTable(0).iNum is the number of rows. When it is 0 or less, only the headers are
        ' written.
        If WKPrnTable(0).iNum > 0 Then

            For WKCNO = 1 To WKPrnTable(0).iNum
                ' s indexes Class_Renamed and supplies the class name shown at the start of the
                ' row.
                s = WKPrnTable(WKCNO).iNum
                ' m is an output position from 1 to 4. Each of the four blocks prints when its
                ' gintCCflg entry equals m, so gintCCflg(1), (2), (4) and (3) set where the
                ' lesson, teacher, room and sName rows go. For example, flags 1, 3 and 2 for
                ' lesson, teacher and room print lesson, then room, then teacher. When two entries
                ' hold the same m, both rows print in block order. An entry outside 1 to 4 never
                ' prints.
                For m = 1 To 4
                    If gintCCflg(1) = m Then
                        ' The class name goes only on the row printed at position 1, and only when
                        ' the table row's iCNT is 1. Every other row starts with sPH alone, so its
                        ' cells still line up under the headers.
                        If m = 1 And WKPrnTable(WKCNO).iCNT = 1 Then
                            VB.Write(j, sPH & Trim(Class_Renamed(s).strName))
                        Else
                            VB.Write(j, sPH)
                        End If
                        For xxDAY = 1 To gintDay
                            For xxHOUR = 1 To gintHour
                                ' This fills PCLSJ with the lesson, teacher and room indexes and
                                ' the sName for this day and hour. Each block calls it again for
                                ' every cell.
                                sPCLSJCRLT(xxDAY, xxHOUR, WKPrnTable(WKCNO), PCLSJ)
                                ' gintCSVRYAKU chooses which stored name to print: 0 for strName,
                                ' 1 for strName1, 2 for strName2.
                                Select Case gintCSVRYAKU
                                    Case 0
                                        strLesson = (fstrMoji(Lesson(PCLSJ.intL).strName, gintCLetters, 1))
                                    Case 1
                                        strLesson = (fstrMoji(Lesson(PCLSJ.intL).strName1, gintCLetters, 1))
                                    Case 2
                                        strLesson = (fstrMoji(Lesson(PCLSJ.intL).strName2, gintCLetters, 1))
                                End Select
                                ' An empty name is written as an empty field without the sPH
                                ' prefix, so free cells keep their column.
                                If strLesson <> "" Then
                                    strLesson = sPH & strLesson
                                End If
                                VB.Write(j, strLesson)
                            Next xxHOUR
                        Next xxDAY
                        ' Each of the four row types ends with WriteLine, so each one takes
                        ' exactly one line of the file.
                        VB.WriteLine(j, "")
                    End If
                    If gintCCflg(2) = m Then
                        If m = 1 And WKPrnTable(WKCNO).iCNT = 1 Then
                            Write(j, sPH & Trim(Class_Renamed(s).strName))
                        Else
                            Write(j, sPH)
                        End If
                        For xxDAY = 1 To gintDay
                            For xxHOUR = 1 To gintHour
                                sPCLSJCRLT(xxDAY, xxHOUR, WKPrnTable(WKCNO), PCLSJ)
                                Select Case gintCSVRYAKU
                                    Case 0
                                        ' This works like the lesson block, but it looks up the
                                        ' teacher through PCLSJ.intT.
                                        strTeach = (fstrMoji(Teach(PCLSJ.intT).strName, gintCLetters, 1))
                                    Case 1
                                        strTeach = (fstrMoji(Teach(PCLSJ.intT).strName1, gintCLetters, 1))
                                    Case 2
                                        strTeach = (fstrMoji(Teach(PCLSJ.intT).strName2, gintCLetters, 1))
                                End Select
                                If strTeach <> "" Then
                                    strTeach = sPH & strTeach
                                End If
                                VB.Write(j, strTeach)
                            Next xxHOUR
                        Next xxDAY
                        VB.WriteLine(j, "")
                    End If
                    If gintCCflg(4) = m Then
                        If m = 1 And WKPrnTable(WKCNO).iCNT = 1 Then
                            Write(j, sPH & Trim(Class_Renamed(s).strName))
                        Else
                            Write(j, sPH)
                        End If
                        For xxDAY = 1 To gintDay
                            For xxHOUR = 1 To gintHour
                                sPCLSJCRLT(xxDAY, xxHOUR, WKPrnTable(WKCNO), PCLSJ)
                                Select Case gintCSVRYAKU
                                    Case 0
                                        ' This looks up the room through PCLSJ.intR and is placed
                                        ' by gintCCflg(4), even though it is the third block.
                                        strRoom = (fstrMoji(Room(PCLSJ.intR).strName, gintCLetters, 1))
                                    Case 1
                                        strRoom = (fstrMoji(Room(PCLSJ.intR).strName1, gintCLetters, 1))
                                    Case 2
                                        strRoom = (fstrMoji(Room(PCLSJ.intR).strName2, gintCLetters, 1))
                                End Select
                                If strRoom <> "" Then
                                    strRoom = sPH & strRoom
                                End If
                                VB.Write(j, strRoom)
                            Next xxHOUR
                        Next xxDAY
                        VB.WriteLine(j, "")
                    End If
                    If gintCCflg(3) = m Then
                        If m = 1 And WKPrnTable(WKCNO).iCNT = 1 Then
                            Write(j, sPH & Trim(Class_Renamed(s).strName))
                        Else
                            Write(j, sPH)
                        End If
                        For xxDAY = 1 To gintDay
                            For xxHOUR = 1 To gintHour
                                sPCLSJCRLT(xxDAY, xxHOUR, WKPrnTable(WKCNO), PCLSJ)
                                ' This row uses PCLSJ.sName directly, with no name table and no
                                ' gintCSVRYAKU choice.
                                strSName = (fstrMoji(PCLSJ.sName, gintCLetters, 1))
                                If strSName <> "" Then
                                    strSName = sPH & strSName
                                End If
                                VB.Write(j, strSName)
                            Next xxHOUR
                        Next xxDAY
                        VB.WriteLine(j, "")
                    End If

                Next m
            Next WKCNO
        End If

        VB.FileClose(j)
        ' The closing message appears only when GBolTextFile is set. The file is written either
        ' way.
        If GBolTextFile Then
            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        Exit Sub
L0:
        '各エラーコードに応じた処理
        Select Case Err.Number
            Case 53
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Case 55
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Case 57
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Case 61
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Case 70
                ' Choosing Retry runs Resume, which runs the failing statement again. Cancel falls
                ' through to the close below.
                If System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", System.Windows.Forms.MessageBoxButtons.RetryCancel, System.Windows.Forms.MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then Resume
            Case 68, 71
                If System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", System.Windows.Forms.MessageBoxButtons.RetryCancel, System.Windows.Forms.MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then Resume
            Case 75, 76
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Case Else
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Select
        ' On Error GoTo -1 clears the active error first. Without it, the On Error Resume Next
        ' below would not take effect inside the handler.
        On Error GoTo -1
        On Error Resume Next
        ' The file is closed with errors ignored. This matters when the open itself failed and
        ' handle j is not open.
        VB.FileClose(j)

    End Sub
End Module
