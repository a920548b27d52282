' Builds the text for one selection entry's CSV cell at a given period position. It walks the
' entry's CRLT rows in stored order and joins the teacher, lesson, class or room names of the rows
' marked active at that position. Module-level settings steer the output: gintCSVRYAKU picks one
' of three name fields, gintCLetters decides between fstrMoji and a plain Trim, and
' gintCSVSenMeiflg turns on filtering by a clicked index. gintCSVSenClsflg switches class and room
' lists to a compressed form built with fstrSepa and fstrHead. For the lesson kind, a header taken
' from the entry itself can wrap the list, and sPH is put in front of the finished text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module prin
	
	'書き出しデータの成形　実行文
	'     　1:時間数,2:通常,3:選択,4:反映…,



    '選択文CSVファイル用変数

    Public Function fstrSenCSV(ByVal SS As Integer, ByVal SFlg As Integer, ByVal JNKoma As Integer, ByVal iCRLTFlg As Integer, ByVal iCRLT As Integer) As String
        '選択文データ作成用関数　SS:選択文ナンバー,JNKoma:時間数ナンバー
        'CSV用
        'SFlg:1:先生選択文、2:教科選択文、3:クラス選択文、4:教室選択文
        '合わせ処理用
        'iCRLTFlg:1:先生指定時,2:教科選択時,3:クラス選択時,4:教室選択時
        'iCRLT:クリックインデックス


        Dim intCRLDat As Integer '先生、教科、クラス、教室のデータ
        ' Index over Sentaku(SS).CRLT, running from 1 to intCRLTMAX; it is also the upper bound
        ' for the backward scan over earlier rows in the compressed class and room paths.
        Dim intTSCi As Integer
        ' Collects the joined item names; it is empty until the first name is appended, and that
        ' emptiness decides whether a separator or fstrHead is used next.
        Dim strTSCTch As String 'コマデータ出力用(合わせ名称)
        ' Set at most once per call, from the first two distinct consecutive class or room names,
        ' and then passed to fstrHead for every later item.
        Dim strTSCCL As String 'コマデータ出力用(クラス名称)
        Dim i As Integer
        '
        Dim strTSCTmp As String
        ' The returned text: the optional header and " (", then the sPH prefix placed in front,
        ' then the names and the closing " )".
        Dim strTSCY As String

        ' Holds the index of the last item handled for the chosen kind, so consecutive rows with
        ' the same index add nothing; starting at 0 also means rows whose index is 0 add nothing
        ' until a nonzero index has been handled.
        intCRLDat = 0 '先生、教科、クラス、教室の指定がない場合は求めない
        strTSCTch = ""
        strTSCCL = ""
        strTSCTmp = ""
        strTSCy = ""
        ' A header is only produced for lesson-kind output (SFlg 2) with gintCSVSenflg at 0; a
        ' gintCSVRYAKU value other than 0, 1 or 2 leaves it empty.
        If SFlg = 2 And gintCSVSenflg = 0 Then 'ヘッダー
            Select Case gintCSVRYAKU
                Case 0 : strTSCy = Trim(Sentaku(SS).strName) 'ヘッダー
                Case 1 : strTSCy = Trim(Sentaku(SS).strName1) 'ヘッダー
                Case 2 : strTSCy = Trim(Sentaku(SS).strName2) 'ヘッダー
            End Select
        End If

        ' With gintCSVSenUchiflg at 1 the header is returned alone, before any rows are read and
        ' without the sPH prefix added at the end.
        If SFlg = 2 And gintCSVSenUchiflg = 1 And gintCSVSenflg = 0 Then fstrSenCSV = strTSCy : Exit Function 'ヘッダー非表示
        ' This opening bracket is paired with the closing " )" added after the loop under the same
        ' three conditions.
        If SFlg = 2 And gintCSVSenUchiflg = 0 And gintCSVSenflg = 0 Then strTSCy = strTSCy & " (" 'ヘッダー


        ' Rows are read in stored order, and that order matters because duplicates are only caught
        ' against the previous handled row; with intCRLTMAX at 0 the result is just the header and
        ' prefix.
        For intTSCi = 1 To Sentaku(SS).intCRLTMAX
            ' When filtering is on, a row is kept only if iCRLT matches one of its fields: flag 4
            ' compares with intT, 3 with intL, 1 with intC and 2 with intR; any other flag keeps
            ' every row.
            If gintCSVSenMeiflg <> 0 Then '限定出力の有無
                Select Case iCRLTFlg
                    Case 4
                        '選択したコマのみのデータを作成する
                        If iCRLT <> Sentaku(SS).CRLT(intTSCi).intT Then
                            ' Jumps straight to Next, so a filtered row leaves intCRLDat and all
                            ' text unchanged.
                            GoTo Rtn_N
                        End If
                    Case 3
                        '選択したコマのみのデータを作成する
                        If iCRLT <> Sentaku(SS).CRLT(intTSCi).intL Then
                            GoTo Rtn_N
                        End If
                    Case 1
                        '選択したコマのみのデータを作成する
                        If iCRLT <> Sentaku(SS).CRLT(intTSCi).intC Then
                            GoTo Rtn_N
                        End If
                    Case 2
                        '選択したコマのみのデータを作成する
                        If iCRLT <> Sentaku(SS).CRLT(intTSCi).intR Then
                            GoTo Rtn_N
                        End If
                End Select
            End If
            ' JNKoma is a 1-based character position in jFlg, and only "○" marks the row active
            ' there; if jFlg is shorter than JNKoma, Mid returns an empty string and the row is
            ' ignored.
            If Mid(Sentaku(SS).CRLT(intTSCi).jFlg, JNKoma, 1) = "○" Then

                Select Case SFlg

                    Case 1 '先生選択文
                        ' Only the last handled teacher is compared, so teacher indexes 3, 3, 5, 3
                        ' give the names of 3, 5 and 3 again, joined as three items.
                        If intCRLDat <> Sentaku(SS).CRLT(intTSCi).intT Then
                            intCRLDat = Sentaku(SS).CRLT(intTSCi).intT
                            ' The "、" separator goes only between items, never before the first
                            ' one.
                            If strTSCTch <> "" Then strTSCTch = strTSCTch & "、"
                            Select Case gintCSVRYAKU

                                Case 0 '0:名称
                                    ' Below 6, gintCLetters is passed to fstrMoji together with 1;
                                    ' from 6 up the whole stored name is used, only trimmed. The
                                    ' same choice is repeated for every name field and kind in the
                                    ' plain lists.
                                    If gintCLetters < 6 Then
                                        strTSCTch = strTSCTch & fstrMoji(Teach(Sentaku(SS).CRLT(intTSCi).intT).strName, gintCLetters, 1)
                                    Else
                                        strTSCTch = strTSCTch & Trim(Teach(Sentaku(SS).CRLT(intTSCi).intT).strName)
                                    End If

                                Case 1 '1:略称
                                    If gintCLetters < 6 Then
                                        strTSCTch = strTSCTch & fstrMoji(Teach(Sentaku(SS).CRLT(intTSCi).intT).strName1, gintCLetters, 1)
                                    Else
                                        strTSCTch = strTSCTch & Trim(Teach(Sentaku(SS).CRLT(intTSCi).intT).strName1)
                                    End If

                                Case 2 '2:短略称
                                    If gintCLetters < 6 Then
                                        strTSCTch = strTSCTch & fstrMoji(Teach(Sentaku(SS).CRLT(intTSCi).intT).strName2, gintCLetters, 1)
                                    Else
                                        strTSCTch = strTSCTch & Trim(Teach(Sentaku(SS).CRLT(intTSCi).intT).strName2)
                                    End If
                            End Select
                        End If

                    Case 2 '教科選択文
                        ' Same steps as the teacher kind, but keyed on intL and reading names from
                        ' Lesson.
                        If intCRLDat <> Sentaku(SS).CRLT(intTSCi).intL Then
                            intCRLDat = Sentaku(SS).CRLT(intTSCi).intL
                            If strTSCTch <> "" Then strTSCTch = strTSCTch & "、"
                            Select Case gintCSVRYAKU

                                Case 0 '0:名称
                                    If gintCLetters < 6 Then
                                        strTSCTch = strTSCTch & fstrMoji(Lesson(Sentaku(SS).CRLT(intTSCi).intL).strName, gintCLetters, 1)
                                    Else
                                        strTSCTch = strTSCTch & Trim(Lesson(Sentaku(SS).CRLT(intTSCi).intL).strName)
                                    End If

                                Case 1 '1:略称
                                    If gintCLetters < 6 Then
                                        strTSCTch = strTSCTch & fstrMoji(Lesson(Sentaku(SS).CRLT(intTSCi).intL).strName1, gintCLetters, 1)
                                    Else
                                        strTSCTch = strTSCTch & Trim(Lesson(Sentaku(SS).CRLT(intTSCi).intL).strName1)
                                    End If

                                Case 2 '2:短略称
                                    If gintCLetters < 6 Then
                                        strTSCTch = strTSCTch & fstrMoji(Lesson(Sentaku(SS).CRLT(intTSCi).intL).strName2, gintCLetters, 1)
                                    Else
                                        strTSCTch = strTSCTch & Trim(Lesson(Sentaku(SS).CRLT(intTSCi).intL).strName2)
                                    End If
                            End Select
                        End If

                    Case 3 'クラス選択文
                        ' Class kind; consecutive rows with the same intC are skipped exactly as
                        ' in the teacher kind.
                        If intCRLDat <> Sentaku(SS).CRLT(intTSCi).intC Then
                            ' Flag 0 builds the plain "、"-joined list; any other value takes the
                            ' compressed path below.
                            If gintCSVSenClsflg = 0 Then
                                intCRLDat = Sentaku(SS).CRLT(intTSCi).intC
                                If strTSCTch <> "" Then strTSCTch = strTSCTch & "、"
                                Select Case gintCSVRYAKU

                                    Case 0 '0:名称
                                        If gintCLetters < 6 Then
                                            strTSCTch = strTSCTch & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName, gintCLetters, 1)
                                        Else
                                            strTSCTch = strTSCTch & Trim(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName)
                                        End If

                                    Case 1 '1:略称
                                        If gintCLetters < 6 Then
                                            strTSCTch = strTSCTch & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName1, gintCLetters, 1)
                                        Else
                                            strTSCTch = strTSCTch & Trim(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName1)
                                        End If

                                    Case 2 '2:短略称
                                        If gintCLetters < 6 Then
                                            strTSCTch = strTSCTch & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName2, gintCLetters, 1)
                                        Else
                                            strTSCTch = strTSCTch & Trim(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName2)
                                        End If
                                End Select
                            Else
                                ' Runs once, when a second distinct class arrives after one was
                                ' already handled, and feeds fstrSepa the previous class name and
                                ' the current one; the intCRLDat guard makes sure a previous class
                                ' exists.
                                If strTSCCL = "" And intCRLDat <> 0 Then '頭が同じならば
                                    Select Case gintCSVRYAKU
                                        Case 0 : strTSCCL = fstrSepa(Class_Renamed(intCRLDat).strName, Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName)
                                        Case 1 : strTSCCL = fstrSepa(Class_Renamed(intCRLDat).strName1, Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName1)
                                        Case 2 : strTSCCL = fstrSepa(Class_Renamed(intCRLDat).strName2, Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName2)
                                    End Select
                                End If
                                ' The first item always goes through fstrMoji, whatever
                                ' gintCLetters is, unlike the plain list, which checks for values
                                ' below 6.
                                If strTSCTch = "" Then
                                    Select Case gintCSVRYAKU
                                        Case 0 : strTSCTmp = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName, gintCLetters, 1)
                                        Case 1 : strTSCTmp = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName1, gintCLetters, 1)
                                        Case 2 : strTSCTmp = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName2, gintCLetters, 1)
                                    End Select
                                Else
                                    ' Later items are rewritten by fstrHead using strTSCCL, and
                                    ' they are appended with no "、" separator.
                                    Select Case gintCSVRYAKU
                                        Case 0 : strTSCTmp = fstrHead(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName, strTSCCL)
                                        Case 1 : strTSCTmp = fstrHead(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName1, strTSCCL)
                                        Case 2 : strTSCTmp = fstrHead(Class_Renamed(Sentaku(SS).CRLT(intTSCi).intC).strName2, strTSCCL)
                                    End Select
                                    ' Earlier rows with the same class that are active at JNKoma
                                    ' can blank this item if they match iCRLT under the same
                                    ' flag-to-field mapping as the filter, and this happens even
                                    ' when gintCSVSenMeiflg is 0. For example, with flag 2 and
                                    ' iCRLT 9, where row 1 has class 4 and room 9 and row 3 has
                                    ' class 4 and room 2, row 3 adds nothing.
                                    For i = 1 To intTSCi - 1
                                        '
                                        If Sentaku(SS).CRLT(intTSCi).intC = Sentaku(SS).CRLT(i).intC Then
                                            If Mid(Sentaku(SS).CRLT(i).jFlg, JNKoma, 1) = "○" Then
                                                Select Case iCRLTFlg
                                                    Case 4
                                                        '選択したコマのみのデータを作成する
                                                        If iCRLT = Sentaku(SS).CRLT(i).intT Then
                                                            strTSCTmp = ""
                                                        End If
                                                    Case 3
                                                        '選択したコマのみのデータを作成する
                                                        If iCRLT = Sentaku(SS).CRLT(i).intL Then
                                                            strTSCTmp = ""
                                                        End If
                                                    Case 1
                                                        '選択したコマのみのデータを作成する
                                                        If iCRLT = Sentaku(SS).CRLT(i).intC Then
                                                            strTSCTmp = ""
                                                        End If
                                                    Case 2
                                                        '選択したコマのみのデータを作成する
                                                        If iCRLT = Sentaku(SS).CRLT(i).intR Then
                                                            strTSCTmp = ""
                                                        End If
                                                End Select
                                                '
                                            End If
                                        End If
                                    Next i
                                End If
                                ' Updated even when the item was blanked, so the next row is
                                ' compared with this class.
                                intCRLDat = Sentaku(SS).CRLT(intTSCi).intC
                                ' Trim of an empty string appends nothing, so a blanked item
                                ' leaves no trace in the text.
                                strTSCTch = strTSCTch & Trim(strTSCTmp)

                            End If
                        End If

                    Case 4 '教室選択文
                        ' Room kind; it follows the class steps with intR and the Room array,
                        ' including the compressed path and the backward scan.
                        If intCRLDat <> Sentaku(SS).CRLT(intTSCi).intR Then
                            If gintCSVSenClsflg = 0 Then
                                intCRLDat = Sentaku(SS).CRLT(intTSCi).intR
                                If strTSCTch <> "" Then strTSCTch = strTSCTch & "、"
                                Select Case gintCSVRYAKU

                                    Case 0 '0:名称
                                        If gintCLetters < 6 Then
                                            strTSCTch = strTSCTch & fstrMoji(Room(Sentaku(SS).CRLT(intTSCi).intR).strName, gintCLetters, 1)
                                        Else
                                            strTSCTch = strTSCTch & Trim(Room(Sentaku(SS).CRLT(intTSCi).intR).strName)
                                        End If

                                    Case 1 '1:略称
                                        If gintCLetters < 6 Then
                                            strTSCTch = strTSCTch & fstrMoji(Room(Sentaku(SS).CRLT(intTSCi).intR).strName1, gintCLetters, 1)
                                        Else
                                            strTSCTch = strTSCTch & Trim(Room(Sentaku(SS).CRLT(intTSCi).intR).strName1)
                                        End If

                                    Case 2 '2:短略称
                                        If gintCLetters < 6 Then
                                            strTSCTch = strTSCTch & fstrMoji(Room(Sentaku(SS).CRLT(intTSCi).intR).strName2, gintCLetters, 1)
                                        Else
                                            strTSCTch = strTSCTch & Trim(Room(Sentaku(SS).CRLT(intTSCi).intR).strName2)
                                        End If
                                End Select
                            Else
                                ' Same one-time strTSCCL setup as the class path, using the
                                ' previous and current room names.
                                If strTSCCL = "" And intCRLDat <> 0 Then '頭が同じならば
                                    Select Case gintCSVRYAKU
                                        Case 0 : strTSCCL = fstrSepa(Room(intCRLDat).strName, Room(Sentaku(SS).CRLT(intTSCi).intR).strName)
                                        Case 1 : strTSCCL = fstrSepa(Room(intCRLDat).strName1, Room(Sentaku(SS).CRLT(intTSCi).intR).strName1)
                                        Case 2 : strTSCCL = fstrSepa(Room(intCRLDat).strName2, Room(Sentaku(SS).CRLT(intTSCi).intR).strName2)
                                    End Select
                                End If
                                ' The first room is shortened with fstrMoji; later rooms go
                                ' through fstrHead with no separator.
                                If strTSCTch = "" Then
                                    Select Case gintCSVRYAKU
                                        Case 0 : strTSCTmp = fstrMoji(Room(Sentaku(SS).CRLT(intTSCi).intR).strName, gintCLetters, 1)
                                        Case 1 : strTSCTmp = fstrMoji(Room(Sentaku(SS).CRLT(intTSCi).intR).strName1, gintCLetters, 1)
                                        Case 2 : strTSCTmp = fstrMoji(Room(Sentaku(SS).CRLT(intTSCi).intR).strName2, gintCLetters, 1)
                                    End Select
                                Else
                                    Select Case gintCSVRYAKU
                                        Case 0 : strTSCTmp = fstrHead(Room(Sentaku(SS).CRLT(intTSCi).intR).strName, strTSCCL)
                                        Case 1 : strTSCTmp = fstrHead(Room(Sentaku(SS).CRLT(intTSCi).intR).strName1, strTSCCL)
                                        Case 2 : strTSCTmp = fstrHead(Room(Sentaku(SS).CRLT(intTSCi).intR).strName2, strTSCCL)
                                    End Select
                                    ' Earlier active rows with the same room that match iCRLT
                                    ' blank this item, as in the class path.
                                    For i = 1 To intTSCi - 1
                                        '
                                        If Sentaku(SS).CRLT(intTSCi).intR = Sentaku(SS).CRLT(i).intR Then
                                            If Mid(Sentaku(SS).CRLT(i).jFlg, JNKoma, 1) = "○" Then
                                                Select Case iCRLTFlg
                                                    Case 4
                                                        '選択したコマのみのデータを作成する
                                                        If iCRLT = Sentaku(SS).CRLT(i).intT Then
                                                            strTSCTmp = ""
                                                        End If
                                                    Case 3
                                                        '選択したコマのみのデータを作成する
                                                        If iCRLT = Sentaku(SS).CRLT(i).intL Then
                                                            strTSCTmp = ""
                                                        End If
                                                    Case 1
                                                        '選択したコマのみのデータを作成する
                                                        If iCRLT = Sentaku(SS).CRLT(i).intC Then
                                                            strTSCTmp = ""
                                                        End If
                                                    Case 2
                                                        '選択したコマのみのデータを作成する
                                                        If iCRLT = Sentaku(SS).CRLT(i).intR Then
                                                            strTSCTmp = ""
                                                        End If
                                                End Select
                                                '
                                            End If
                                        End If
                                    Next i
                                End If
                                ' Set even for a blanked item, so duplicates of this room in the
                                ' next row are still skipped.
                                intCRLDat = Sentaku(SS).CRLT(intTSCi).intR
                                strTSCTch = strTSCTch & Trim(strTSCTmp)
                            End If
                        End If

                End Select

            End If
' Target for rows dropped by the iCRLT filter; it only moves on to the next row.
Rtn_N:
        Next intTSCi
        ' sPH goes in front of everything built so far, header included.
        If sPH <> "" Then strTSCy = sPH & strTSCy
        ' The names always follow the header and its " (", so an empty list gives just the header
        ' and brackets.
        strTSCy = strTSCy & strTSCTch
        ' Closes the bracket opened before the loop under the same condition, so the pair always
        ' appears together.
        If SFlg = 2 And gintCSVSenUchiflg = 0 And gintCSVSenflg = 0 Then strTSCy = strTSCy & " )"
        ' Returns the assembled text; with no active rows and no header it is just sPH, or an
        ' empty string when sPH is empty.
        fstrSenCSV = strTSCy

    End Function
End Module
