' Builds preview text for the form. sJIDSpreV assembles a string from each selection entry's
' class, room, lesson and teacher data and shows the first one that passes the Option1 filter in
' lblJIGPrV. The numbers typed in txtS give each part its position in that string, and the
' option-button groups choose which name variant fills it. The chkJ handler keeps up to five parts
' in a numbered order: intJflg(0) holds the count of numbered parts and intJflg(k + 1) holds part
' k's position, mirrored in txtJ. After saving a box's state and enabling its controls, the
' handler updates the numbering and then calls PreViewmake. Option Strict Off allows late-bound
' calls such as tmpObject.Enabled on a variable typed Object.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmJID
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Walks Sentaku(1) to Sentaku(gintSJyugyo) and, inside each entry, its CRLT rows 1 to
    ''' intCRLTMAX, building one string per row. It stops at the first non-empty string whose row
    ''' passes the Option1 filter and shows it in lblJIGPrV; if no row qualifies, the label is set
    ''' to an empty string.
    ''' </summary>
    Private Sub sJIDSpreV()
        Dim strWork As String
        Dim strClass, strRoom As String
        Dim strTeach As String
        Dim C, i, j As Integer
        Dim strSentaku As String
        Dim strCRTL As String
        Dim strBangai As String
        Dim strSname As String
        Dim shtC, shtR, shtL, shtT As Integer
        Dim Check As Integer
        Dim Lesson2 As String
        Dim tmpObject As Object

        Dim tmpString As String = ""
        ' The Option1(6) search text is trimmed once, before the loops. When it is empty, that
        ' filter never matches.
        Dim tmpStrings As String = Trim(TextB_Sentaku.Text)

        Check = 0

        ' Check counts the ticked chkS boxes. The position loop below runs from 1 to Check + 1, so
        ' a part whose number is higher is never placed. With two boxes ticked, positions 1 to 3
        ' are tried.
        For i = 0 To 5
            If chkS(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                Check = Check + 1
            End If
        Next i

        For C = 1 To gintSJyugyo
            ' The four combined lists are cleared for every entry, so names collected for one
            ' entry never carry into the next.
            strSentaku = ""
            Lesson2 = ""
            strBangai = ""
            strCRTL = ""
            strTeach = ""
            With Sentaku(C)
                ' The "0" prefix makes an empty position box read as 0, which matches no position
                ' because j starts at 1. For example, "3" becomes "03" and reads as 3. The
                ' combined class list is built only when the class part has a position and option
                ' 11 is selected.
                If CShort("0" & Trim(txtS(0).Text)) > 0 And Optsc(11).Checked Then
                    '科目
                    strClass = ""
                    strRoom = ""
                    strWork = ""
                    For i = 1 To .intCRLTMAX
                        ' A row whose class name equals the last name taken is skipped outright.
                        ' Here strRoom holds that last class name, not a room.
                        If strRoom <> Trim(Class_Renamed(.CRLT(i).intC).strName) Then
                            ' strClass is set once, from the first two differing class names, and
                            ' is then handed to fstrHead for every later name.
                            If (strClass = "") And (strRoom <> "") Then
                                strClass = fstrSepa(strRoom, Class_Renamed(.CRLT(i).intC).strName)
                            End If
                            ' The first name taken goes in whole; only later names pass through
                            ' fstrHead.
                            If Lesson2 = "" Then
                                strWork = Trim(Class_Renamed(.CRLT(i).intC).strName)
                            Else
                                strWork = fstrHead(Class_Renamed(.CRLT(i).intC).strName, strClass)
                                ' A class index already used by an earlier row contributes an
                                ' empty string, so each class appears at most once. With rows for
                                ' classes 4, 5 and 4, the third row adds nothing.
                                For j = 1 To i - 1
                                    If .CRLT(i).intC = .CRLT(j).intC Then
                                        strWork = ""
                                        Exit For
                                    End If
                                Next j
                            End If
                            strRoom = Trim(Class_Renamed(.CRLT(i).intC).strName)
                            Lesson2 = Lesson2 & Trim(strWork)
                        End If
                    Next i
                End If
                ' Option 13 joins each distinct class's strName2 in row order. The inner scan over
                ' earlier rows drops repeated indices.
                If CShort("0" & Trim(txtS(0).Text)) > 0 And Optsc(13).Checked Then
                    '科目名
                    For i = 1 To .intCRLTMAX
                        strWork = Trim(Class_Renamed(.CRLT(i).intC).strName2)
                        If i > 1 Then
                            For j = 1 To i - 1
                                If .CRLT(i).intC = .CRLT(j).intC Then
                                    strWork = ""
                                    Exit For
                                End If
                            Next j
                        End If
                        Lesson2 = Lesson2 & Trim(strWork)
                    Next i
                End If


                If CShort("0" & Trim(txtS(1).Text)) > 0 And Optsr(12).Checked Then
                    '教室
                    strClass = ""
                    strRoom = ""
                    strWork = ""
                    For i = 1 To .intCRLTMAX
                        ' Hyphen, full-width hyphen and long-vowel-mark characters are removed
                        ' from the room name before it is shortened.
                        tmpObject = Split(Room(.CRLT(i).intR).strName, "-")
                        strSname = Trim(Join(tmpObject, ""))
                        tmpObject = Split(strSname, "－")
                        strSname = Trim(Join(tmpObject, ""))
                        tmpObject = Split(strSname, "ー")
                        strSname = Trim(Join(tmpObject, ""))
                        ' Two spaces are appended so the string given to prin.fstrMoji has at
                        ' least two characters, even when the name is empty.
                        strSname = Trim(strSname) & "  "
                        strWork = prin.fstrMoji(strSname, 2, 1)
                        ' A row that reuses an earlier room index adds nothing, so each room is
                        ' listed once.
                        If i > 1 Then
                            For j = 1 To i - 1
                                If .CRLT(i).intR = .CRLT(j).intR Then
                                    strWork = ""
                                    Exit For
                                End If
                            Next j
                        End If

                        strBangai = strBangai & Trim(strWork)

                    Next i
                End If
                ' Option 13 joins each distinct room's strName2 in row order, without shortening.
                If CShort("0" & Trim(txtS(1).Text)) > 0 And Optsr(13).Checked Then
                    '正式名
                    For i = 1 To .intCRLTMAX
                        strWork = Trim(Room(.CRLT(i).intR).strName2)
                        If i > 1 Then
                            For j = 1 To i - 1
                                If .CRLT(i).intR = .CRLT(j).intR Then
                                    strWork = ""
                                    Exit For
                                End If
                            Next j
                        End If
                        strBangai = strBangai & Trim(strWork)
                    Next i
                End If

                If CShort("0" & Trim(txtS(2).Text)) > 0 And Optsl(12).Checked Then
                    '授業名
                    strClass = ""
                    strRoom = ""
                    strWork = ""
                    For i = 1 To .intCRLTMAX
                        ' As with rooms, the lesson name is padded with two spaces before
                        ' fstrMoji, so an empty name still gives it two characters.
                        strSname = Lesson(.CRLT(i).intL).strName & "  "
                        strWork = fstrMoji(strSname, 2, 1)
                        If i > 1 Then
                            For j = 1 To i - 1
                                If .CRLT(i).intL = .CRLT(j).intL Then
                                    strWork = ""
                                    Exit For
                                End If
                            Next j
                        End If

                        strCRTL = strCRTL & Trim(strWork)

                    Next i
                End If
                ' Option 13 joins each distinct lesson's strName2, with duplicates dropped by
                ' index.
                If CShort("0" & Trim(txtS(2).Text)) > 0 And Optsl(13).Checked Then
                    '"正式名称
                    For i = 1 To .intCRLTMAX
                        strWork = Trim(Lesson(.CRLT(i).intL).strName2)
                        If i > 1 Then
                            For j = 1 To i - 1
                                If .CRLT(i).intL = .CRLT(j).intL Then
                                    strWork = ""
                                    Exit For
                                End If
                            Next j
                        End If
                        strCRTL = strCRTL & Trim(strWork)
                    Next i
                End If

                If CShort("0" & Trim(txtS(3).Text)) > 0 And Optst(12).Checked Then
                    '先生名
                    strClass = ""
                    strRoom = ""
                    strWork = ""
                    For i = 1 To .intCRLTMAX
                        ' Teacher names get the same two-space padding and index-based duplicate
                        ' check as lessons.
                        strSname = Teach(.CRLT(i).intT).strName & "  "
                        strWork = fstrMoji(strSname, 2, 1)
                        If i > 1 Then
                            For j = 1 To i - 1
                                If .CRLT(i).intT = .CRLT(j).intT Then
                                    strWork = ""
                                    Exit For
                                End If
                            Next j
                        End If

                        strTeach = strTeach & Trim(strWork)

                    Next i
                End If
                ' Option 13 joins each distinct teacher's strName2 in row order.
                If CShort("0" & Trim(txtS(3).Text)) > 0 And Optst(13).Checked Then
                    '先生正式名
                    For i = 1 To .intCRLTMAX
                        strWork = Trim(Teach(.CRLT(i).intT).strName2)
                        If i > 1 Then
                            For j = 1 To i - 1
                                If .CRLT(i).intT = .CRLT(j).intT Then
                                    strWork = ""
                                    Exit For
                                End If
                            Next j
                        End If
                        strTeach = strTeach & Trim(strWork)
                    Next i

                End If

                ' Each row gets its own string. The combined lists built above are the same for
                ' every row of the entry, while the single-name variants use this row's own class,
                ' room, lesson and teacher indices.
                For i = 1 To .intCRLTMAX
                    strSentaku = ""
                    shtC = .CRLT(i).intC
                    shtR = .CRLT(i).intR
                    shtL = .CRLT(i).intL
                    shtT = .CRLT(i).intT
                    ' At each position the six parts are tested in a fixed order: class, room,
                    ' lesson, teacher, selection name, then extra text. If two parts share a
                    ' number, both are appended in that order.
                    For j = 1 To Check + 1
                        If j = CShort("0" & Trim(txtS(0).Text)) Then
                            '科目
                            If Optsc(0).Checked Then
                                strSentaku = strSentaku & Trim(Class_Renamed(shtC).strName)
                            ElseIf Optsc(1).Checked Then
                                strSentaku = strSentaku & Trim(Class_Renamed(shtC).strName1)
                            ElseIf Optsc(2).Checked Then
                                strSentaku = strSentaku & Trim(Class_Renamed(shtC).strName2)
                            ElseIf Optsc(3).Checked Then
                                ' Padding before Right keeps the last two characters of the name.
                                ' A one-character name gives just that character once Trim removes
                                ' the space.
                                strSentaku = strSentaku & Trim(Microsoft.VisualBasic.Right("  " & Trim(Class_Renamed(shtC).strName), 2))
                            ElseIf Optsc(4).Checked Then
                                ' Takes only the last character. An empty name leaves a single
                                ' space, which Trim turns into an empty string.
                                strSentaku = strSentaku & Trim(Microsoft.VisualBasic.Right(" " & Trim(Class_Renamed(shtC).strName), 1))
                            ElseIf Optsc(11).Checked Or Optsc(13).Checked Then
                                strSentaku = strSentaku & Trim(Lesson2)
                            End If
                        End If
                        If j = CShort("0" & Trim(txtS(1).Text)) Then
                            '教室
                            If Optsr(0).Checked Then
                                strSentaku = strSentaku & Trim(Room(shtR).strName)
                            ElseIf Optsr(1).Checked Then
                                strSentaku = strSentaku & Trim(Room(shtR).strName1)
                            ElseIf Optsr(2).Checked Then
                                strSentaku = strSentaku & Trim(Room(shtR).strName2)
                            ElseIf Optsr(3).Checked Then
                                strSentaku = strSentaku & Trim(Microsoft.VisualBasic.Right("  " & Trim(Room(shtR).strName), 2))
                            ElseIf Optsr(6).Checked Then
                                strSentaku = strSentaku & fstrMoji(Room(shtR).strName, 2, 1)
                            ElseIf Optsr(12).Checked Or Optsr(13).Checked Then
                                strSentaku = strSentaku & Trim(strBangai)
                            End If
                        End If
                        If j = CShort("0" & Trim(txtS(2).Text)) Then
                            '授業名称
                            If Optsl(0).Checked Then
                                strSentaku = strSentaku & Trim(Lesson(shtL).strName)
                            ElseIf Optsl(1).Checked Then
                                strSentaku = strSentaku & Trim(Lesson(shtL).strName1)
                            ElseIf Optsl(2).Checked Then
                                strSentaku = strSentaku & Trim(Lesson(shtL).strName2)
                            ElseIf Optsl(6).Checked Then
                                strSentaku = strSentaku & fstrMoji(Lesson(shtL).strName, 2, 1)
                            ElseIf Optsl(7).Checked Then
                                ' Appending a space lets Left take one character even from an
                                ' empty name; Trim then removes that space.
                                strSentaku = strSentaku & Trim(Microsoft.VisualBasic.Left(Trim(Lesson(shtL).strName) & " ", 1))
                            ElseIf Optsl(12).Checked Or Optsl(13).Checked Then
                                strSentaku = strSentaku & Trim(strCRTL)
                            End If
                        End If
                        If j = CShort("0" & Trim(txtS(3).Text)) Then
                            '先生名称
                            If Optst(0).Checked Then
                                strSentaku = strSentaku & Trim(Teach(shtT).strName)
                            ElseIf Optst(1).Checked Then
                                strSentaku = strSentaku & Trim(Teach(shtT).strName1)
                            ElseIf Optst(2).Checked Then
                                strSentaku = strSentaku & Trim(Teach(shtT).strName2)
                            ElseIf Optst(6).Checked Then
                                strSentaku = strSentaku & fstrMoji(Teach(shtT).strName, 2, 1)
                            ElseIf Optst(7).Checked Then
                                strSentaku = strSentaku & Trim(Microsoft.VisualBasic.Left(Trim(Teach(shtT).strName) & " ", 1))
                            ElseIf Optst(12).Checked Or Optst(13).Checked Then
                                strSentaku = strSentaku & Trim(strTeach)
                            End If
                        End If
                        If j = CShort("0" & Trim(txtS(4).Text)) Then
                            '選択名
                            If Optss(0).Checked Then
                                ' Options 0 to 2 cut the chosen selection name to at most
                                ' senLetters characters.
                                strSentaku = strSentaku & Microsoft.VisualBasic.Left(.strName, senLetters)
                            ElseIf Optss(1).Checked Then
                                strSentaku = strSentaku & Microsoft.VisualBasic.Left(.strName1, senLetters)
                            ElseIf Optss(2).Checked Then
                                strSentaku = strSentaku & Microsoft.VisualBasic.Left(.strName2, senLetters)
                            ElseIf Optss(3).Checked Then
                                ' Options 3 to 5 drop the last senLetters characters instead, and
                                ' names no longer than senLetters go to prin.fstrMoji. With
                                ' senLetters 2 and the name ABCDE, the length is 5 and Left keeps
                                ' ABC.
                                If Len(Trim(.strName)) <= senLetters Then
                                    strSentaku = strSentaku & prin.fstrMoji(.strName, 1, 1)
                                Else
                                    strSentaku = strSentaku & Microsoft.VisualBasic.Left(.strName, Len(Trim(.strName)) - senLetters)
                                End If
                            ElseIf Optss(4).Checked Then
                                If Len(Trim(.strName1)) <= senLetters Then
                                    strSentaku = strSentaku & prin.fstrMoji(.strName1, 1, 1)
                                Else
                                    strSentaku = strSentaku & Microsoft.VisualBasic.Left(.strName1, Len(Trim(.strName1)) - senLetters)
                                End If
                            ElseIf Optss(5).Checked Then
                                If Len(Trim(.strName2)) <= senLetters Then
                                    strSentaku = strSentaku & prin.fstrMoji(.strName2, 1, 1)
                                Else
                                    strSentaku = strSentaku & Microsoft.VisualBasic.Left(.strName2, Len(Trim(.strName2)) - senLetters)
                                End If
                            End If
                        End If
                        ' The extra text from TextS is appended as typed, without trimming.
                        If j = CShort("0" & Trim(txtS(5).Text)) Then
                            '選択付加文字列
                            strSentaku = strSentaku & TextS.Text
                        End If
                    Next j
                    ' The row qualifies if Option1(0) is set or the selected filter matches. The
                    ' filters are: JName(i) is empty; entry C equals giJIDSS; the row's lesson
                    ' index equals the comboL selection; JName(i) equals TextT; or the entry name
                    ' contains the search text.
                    If Option1(0).Checked = True OrElse _
                       (Option1(1).Checked = True AndAlso Trim(.JName(i)) = "") OrElse _
                       (Option1(2).Checked = True AndAlso C = giJIDSS) OrElse _
                       (Option1(3).Checked = True AndAlso .CRLT(i).intL = comboL.SelectedIndex) OrElse _
                       (Option1(4).Checked = True AndAlso Trim(.JName(i)) = Trim(TextT.Text)) OrElse _
                       (Option1(6).Checked = True AndAlso tmpStrings <> "" AndAlso .strName <> "" AndAlso .strName.Contains(tmpStrings)) Then
                        tmpString = strSentaku
                    ElseIf Option1(5).Checked = True Then 'チェックデフォルト反転
                        tmpString = ""
                    End If
                    ' A qualifying row whose composed string is empty does not end the search. The
                    ' scan moves on, so the preview shows the first non-empty match.
                    If tmpString <> "" Then
                        Exit For
                    End If
                Next i
                ' Once a string is found, the entry loop is left as well.
                If tmpString <> "" Then
                    Exit For
                End If
            End With
        Next C
        lblJIGPrV.Text = tmpString

    End Sub
    ''' <summary>
    ''' Handles the five chkJ boxes. Each box's Tag holds its index 0 to 4, which selects its option
    ''' group, its txtJ number box and slot Index + 1 of intJflg.
    ''' </summary>
    Private Sub chkJ_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkJ_0.CheckStateChanged, _chkJ_1.CheckStateChanged, _chkJ_2.CheckStateChanged, _chkJ_3.CheckStateChanged, _chkJ_4.CheckStateChanged
        ' Until SFin is True, a change neither saves, renumbers nor refreshes.
        If SFin = False Then
            Exit Sub
        End If
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim C, i As Integer
        Dim tmpObject As Object

        ' A disabled box is ignored, leaving its controls and number untouched.
        If chkJ(Index).Enabled = False Then Exit Sub
        C = 0
        For i = 0 To 4
            If chkJ(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                C = C + 1
            End If
        Next i
        ' SaveSetting stores the state under key chkJ plus the index, but only while the form is
        ' visible, so changes made while it is hidden are not written.
        If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "chkJ" & Trim(Index), chkJ(Index).CheckState)

        ' Parts 0 to 3 enable or disable every control in their option array to match the box,
        ' skipping Nothing entries. Part 4 toggles TextJ instead.
        Select Case Index
            Case 0
                For Each tmpObject In Optjc
                    If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                        If Not tmpObject Is Nothing Then tmpObject.Enabled = True

                    Else
                        If Not tmpObject Is Nothing Then tmpObject.Enabled = False
                    End If
                Next
            Case 1
                For Each tmpObject In Optjr
                    If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                        If Not tmpObject Is Nothing Then tmpObject.Enabled = True

                    Else
                        If Not tmpObject Is Nothing Then tmpObject.Enabled = False
                    End If
                Next
            Case 2
                For Each tmpObject In Optjl
                    If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                        If Not tmpObject Is Nothing Then tmpObject.Enabled = True

                    Else
                        If Not tmpObject Is Nothing Then tmpObject.Enabled = False
                    End If
                Next
            Case 3
                For Each tmpObject In Optjt
                    If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                        If Not tmpObject Is Nothing Then tmpObject.Enabled = True

                    Else
                        If Not tmpObject Is Nothing Then tmpObject.Enabled = False
                    End If
                Next
            Case 4
                If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                    TextJ.Enabled = True

                Else
                    TextJ.Enabled = False
                End If
        End Select

        ' Ticking a part that has no number gives it the next position. If two parts are already
        ' numbered, this one gets 3 and the count becomes 3.
        If (Trim(txtJ(Index).Text) = "") And chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            intJflg(Index + 1) = intJflg(0) + 1
            intJflg(0) = intJflg(0) + 1
            txtJ(Index).Text = CStr(intJflg(0))
        ElseIf Trim(txtJ(Index).Text) <> "" Then
            ' Any other change to a numbered part removes its number C and closes the gap, moving every later
            ' position down one. With parts at 1, 2 and 3, clearing the part at 2 leaves the
            ' others at 1 and 2 and a count of 2.
            C = CShort("0" & txtJ(Index).Text)
            ' The part's own slot is zeroed before the shift, so the loop below never moves it.
            txtJ(Index).Text = ""
            intJflg(Index + 1) = 0
            intJflg(0) = intJflg(0) - 1
            ' Only positions above the removed number change. A slot that drops to 0 clears its
            ' box instead of showing 0.
            For i = 1 To 5
                If intJflg(i) > C Then
                    intJflg(i) = intJflg(i) - 1
                    If intJflg(i) > 0 Then
                        txtJ(i - 1).Text = CStr(intJflg(i))
                    Else
                        txtJ(i - 1).Text = ""
                    End If
                End If
            Next i
        End If
        ' Called only after the enabled states and numbers are settled, so it sees the updated
        ' values.
        PreViewmake()
    End Sub
End Class
