' Shows a hint tooltip as the mouse moves over the timetable picture of the selected elective
' group, and uses the mouse wheel to step the grid selection between column groups. The move
' handler turns the pointer position into a day and period cell using the cell sizes pXX and pYY.
' It then reads the group's own slot code and the availability tables of each class, room, lesson
' and teacher flagged for the selected column. The status code s records what has been found so
' far, so later checks replace the message only in the combinations the code tests. The wheel
' handler moves JCNO across grid columns 8 and up, which map to intNKJH entries by subtracting 7,
' then reselects the cell at JNO and repaints through frmSJyugyo_Paint.
Option Strict Off
Option Explicit On
Partial Public Class frmSJyugyo
    Inherits System.Windows.Forms.Form

#Region "Member"
#End Region

    Private Sub Picture1_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Picture1.MouseMove
        ' MouseButtons.Left is &H100000, so integer division maps Left to 1, Right to 2 and Middle
        ' to 4, matching the old numbering of the Button argument.
        Dim Picture1Buttons As Integer = eventArgs.Button \ &H100000
        ' CInt(True) is -1, so Abs turns the Shift test into 0 or 1.
        Dim Picture1Shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = Keys.Shift))
        Dim Picture1X As Single = eventArgs.X
        Dim Picture1Y As Single = eventArgs.Y

        Dim ss As Integer
        Dim s As Integer
        Dim DDD As Integer
        Dim HHH As Integer
        Dim i As Integer

        Dim GRCLASS As Integer
        ' Static, so the flag keeps its value between events and acts as a reentrancy guard while
        ' DoEvents runs further down.
        Static ra As Boolean
        Dim strMsg As String = ""

        If ra = True Then Exit Sub
        If SNo < 0 Then Exit Sub

        ''コントロールのボーダー部分を除いた、領域にマウスカーソルがあるかどうかを調べる
        If Picture1.ClientRectangle.Contains(eventArgs.Location) = False Then
            Exit Sub
        End If

        Try

            ' This default message stays in place unless the slot code or a later availability
            ' check replaces it.
            strMsg = "クリックして確定授業を設定/解除"

            If grdSJyu.SelectedCells.Count = 0 Then
                Exit Sub
            End If

            ' ROWI must name an existing CRLT row (1 to intCRLTMAX), otherwise no tooltip is
            ' built.
            If ROWI > Sentaku(SNo).intCRLTMAX Or ROWI <= 0 Then
                Exit Sub
            End If

            GRCLASS = ROWI

            ' Grid columns after the first 7 map to choice number COLI - 7, and ss picks that
            ' character out of each jFlg; a column beyond numMAX falls back to choice 1.
            If COLI > 7 Then
                ss = COLI - 7
                If Sentaku(SNo).numMAX < ss Then
                    ss = 1
                End If
            Else
                ss = 1
            End If

            ' Guards the divisions below; a zero cell size means the picture has no layout yet.
            If pXX = 0 Or pYY = 0 Then
                Exit Sub
            End If

            ' Example: with pXX = 40 and X = 95, Int(2.375) + 1 gives day 3; the Y position gives
            ' the period the same way.
            DDD = Int(Picture1X / pXX) + 1
            HHH = Int(Picture1Y / pYY) + 1

            If DDD > gintDay Or HHH > gintHour Then
                Exit Sub
            End If
            If DDD <= 0 Or HHH <= 0 Then
                Exit Sub
            End If

            ' Set only after every early exit that comes before the Try body does its work.
            ra = True

            ' The raw slot code is kept when no Case below matches, which is how s can hold values
            ' such as 1 or 9 that the later checks test for.
            s = Sentaku(SNo).iOPT(DDD, HHH)

            Select Case Sentaku(SNo).iOPT(DDD, HHH)
                Case 10 ''ユーザーＯＰＴ
                    s = 2 ''再考
                    strMsg = "授業が配置されています"

                Case 11 To 13 ''ユーザーＯＰＴ
                    s = 58 ''選択授業重複
                    strMsg = "授業が配置されています"

                Case 20 ''ユーザーＯＰＴ
                    s = 6 ''再考
                    strMsg = "確定授業として配置されています"

                Case 21 To 23 ''ユーザーＯＰＴ
                    s = 62 ''選択授業重複
                    strMsg = "確定授業として配置されています"

                Case 30 To 33 ''ユーザーＯＰＴ
                    s = 3 ''再考
                    strMsg = "選択授業が配置されています"

                Case 40 ''ユーザーＯＰＴ
                    s = 4 ''再考
                    strMsg = "確定選択授業として配置されています"

                Case 41 To 43 ''ユーザーＯＰＴ
                    s = 60 ''選択授業重複
                    strMsg = "確定選択授業として配置されています"

                Case 90, 91 ''ユーザーＯＰＴ
                    s = 41 ''ユーザー設定制約(禁止時間)
                    strMsg = "科目の禁制時間です"

                Case 99 ''ユーザーＯＰＴ
                    s = 49 ''ユーザー設定制約(禁止時間)
                    strMsg = "先生の禁制時間です"

            End Select

            ' Only rows whose jFlg has "○" at choice position ss take part in the class, room,
            ' lesson and teacher checks.
            For GRCLASS = 1 To Sentaku(SNo).intCRLTMAX
                If Mid(New String(Sentaku(SNo).CRLT(GRCLASS).jFlg), ss, 1) = "○" Then
                    ' A class availability value of 0, 90 or 99 marks the slot as closed, and s =
                    ' 100 records that the class side caused it.
                    Select Case Class_Renamed(Sentaku(SNo).CRLT(GRCLASS).intC).iOPT.iNM(DDD, HHH)
                        Case 0, 90, 99
                            s = 100 ''クラスの禁止時間含む
                            strMsg = "ここには授業が配置できません"
                    End Select

                    If InClass2020(Sentaku(SNo).CRLT(GRCLASS).intC).DDHH(DDD)(HHH).IntNumZero > 0 Then
                        For i = 1 To InClass2020(Sentaku(SNo).CRLT(GRCLASS).intC).DDHH(DDD)(HHH).IntNumZero
                            Select Case InClass2020(Sentaku(SNo).CRLT(GRCLASS).intC).DDHH(DDD)(HHH).IntNKJH_AR(i).intHOPT
                                Case 20, 21, 22, 23 ''確定授業
                                    ' A lesson already placed in the class only replaces the
                                    ' message while s is still a plain code, so a forbidden-time
                                    ' result is never overwritten by it.
                                    If s = 1 Or s = 9 Then
                                        s = 30 ''クラスに確定授業が配置済み
                                        strMsg = "クラスに確定授業が配置されています"
                                    End If
                                Case 30, 31, 32, 33 ''選択授業
                                    If s = 1 Or s = 9 Or s = 30 Then
                                        s = 27 ''クラスに選択授業が配置済み
                                        strMsg = "クラスに選択授業が配置されています"
                                    End If
                                Case 40, 41, 42, 43 ''確定選択授業
                                    If s = 1 Or s = 9 Or s = 30 Then
                                        s = 31 ''クラスに確定選択授業が配置済み
                                        strMsg = "クラスに確定の選択授業が配置されています"
                                    End If
                            End Select
                        Next i
                    End If
                End If
            Next GRCLASS

            For GRCLASS = 1 To Sentaku(SNo).intCRLTMAX
                If Mid(New String(Sentaku(SNo).CRLT(GRCLASS).jFlg), ss, 1) = "○" Then
                    Select Case Room(Sentaku(SNo).CRLT(GRCLASS).intR).iOPT.iNM(DDD, HHH)
                        Case 0, 90, 99
                            ' Example: if the class is closed (s = 100) and the room is closed
                            ' too, s becomes 210; a room alone gives 200.
                            If s = 100 Then
                                s = 210 ''教師と教室の禁止時間含む
                                strMsg = "ここには授業が配置できません"
                            Else
                                s = 200 ''教室の禁止時間含む
                                strMsg = "指定された教室が使用できません"
                            End If
                    End Select
                End If
            Next GRCLASS

            For GRCLASS = 1 To Sentaku(SNo).intCRLTMAX
                If Mid(New String(Sentaku(SNo).CRLT(GRCLASS).jFlg), ss, 1) = "○" Then
                    Select Case Lesson(Sentaku(SNo).CRLT(GRCLASS).intL).iOPT.iNM(DDD, HHH)
                        Case 0, 90, 99
                            ' This combines with earlier results, e.g. class plus room (210) plus
                            ' lesson becomes 430.
                            If s = 100 Then
                                s = 410 ''クラスと科目の禁止時間含む
                                strMsg = "ここには授業が配置できません"
                            ElseIf s = 210 Then
                                s = 430 ''教師と教室と科目の禁止時間含む
                                strMsg = "ここには授業が配置できません"
                            ElseIf s = 200 Then
                                s = 420 ''教室と科目の禁止時間含む
                                strMsg = "指定された教室が使用できません"
                            Else
                                s = 400 ''科目の禁止時間含む
                                strMsg = "科目の禁制時間です"
                            End If
                    End Select
                End If
            Next GRCLASS

            For GRCLASS = 1 To Sentaku(SNo).intCRLTMAX
                If Mid(New String(Sentaku(SNo).CRLT(GRCLASS).jFlg), ss, 1) = "○" Then
                    Select Case Teach(Sentaku(SNo).CRLT(GRCLASS).intT).iOPT.iNM(DDD, HHH)
                        Case 0, 90, 99
                            If s = 100 Then
                                s = 810 ''クラスと先生の禁止時間含む
                                strMsg = "ここには授業が配置できません"
                            ElseIf s = 210 Or s = 410 Or s = 430 Then
                                ' Adds the teacher on top of a combined code, e.g. 430 becomes
                                ' 1230.
                                s = s + 800 ''クラスと先生の禁止時間含む
                                strMsg = "ここには授業が配置できません"
                            ElseIf s = 200 Then
                                s = 820 ''クラスと先生の禁止時間含む
                                strMsg = "指定された教室が使用できません"
                            ElseIf s = 400 Then
                                s = 840 ''クラスと先生の禁止時間含む
                                strMsg = "先生と科目の禁制時間です"
                            Else
                                s = 800 ''先生の禁止時間含む
                                strMsg = "先生の禁制時間です"
                            End If
                    End Select

                    ' Teacher clashes use the same placed-lesson categories as the class check,
                    ' but they also override s = 33.
                    If InTeach2020(Sentaku(SNo).CRLT(GRCLASS).intT).DDHH(DDD)(HHH).IntNumZero > 0 Then
                        For i = 1 To InTeach2020(Sentaku(SNo).CRLT(GRCLASS).intT).DDHH(DDD)(HHH).IntNumZero
                            Select Case InTeach2020(Sentaku(SNo).CRLT(GRCLASS).intT).DDHH(DDD)(HHH).IntNKJH_AR(i).intHOPT
                                Case 20, 21, 22, 23 ''確定授業
                                    If s = 1 Or s = 9 Or s = 33 Then
                                        s = 26 ''先生に確定配置授業
                                        strMsg = "先生に確定授業が配置されています"
                                    End If
                                Case 30, 31, 32, 33 ''選択授業
                                    If s = 1 Or s = 9 Or s = 30 Or s = 33 Then
                                        s = 27 ''先生に選択授業
                                        strMsg = "先生に選択授業が配置されています"
                                    End If
                                Case 40, 41, 42, 43 ''確定選択授業
                                    If s = 1 Or s = 9 Or s = 30 Or s = 33 Then
                                        s = 28 ''先生に確定選択授業
                                        strMsg = "先生に選択の確定授業が配置されています"
                                    End If
                            End Select
                        Next i
                    End If
                End If
            Next GRCLASS

            ' The message comes from whichever check changed it last in the order slot code,
            ' class, room, lesson, teacher.
            ToolTip1.SetToolTip(Picture1, strMsg)

            ' Lets pending messages run while ra is True, so nested MouseMove events return at
            ' once.
            System.Windows.Forms.Application.DoEvents()

            ra = False
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Picture1_MouseWheel(sender As Object, e As MouseEventArgs) Handles Picture1.MouseWheel

        Dim Check As Integer
        Dim loopCount As Integer

        ' The wheel only moves the selection when neither Ctrl nor Alt is held and
        ' GintMoveWithXButtonWheel is enabled.
        If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
            If (Control.ModifierKeys And Keys.Alt) <> Keys.Alt Then
                If GintMoveWithXButtonWheel > 0 Then
                    If e.Delta > 0 Then
                        ''E.Delta が正であればホイールは上方向にスクロールされる

                        If grdSJyu.SelectedCells.Count > 0 Then
                            If SNo > 0 And JCNO > 0 Then
                                ' Needs more than one choice column; SNo must also be below
                                ' gintSJyugyo.
                                If SNo < gintSJyugyo And Sentaku(SNo).numMAX > 1 Then
                                    ' Check is the group number of the current column, and the
                                    ' loop moves left until it reaches a column in another group.
                                    Check = Sentaku(SNo).intNKJH(JCNO - 7).intJnum
                                    Do While Sentaku(SNo).intNKJH(JCNO - 7).intJnum = Check
                                        ' loopCount counts wraps, so the search stops after the
                                        ' second wrap even if every column shares one group.
                                        If loopCount > 1 Then
                                            Exit Do
                                        End If

                                        JCNO -= 1

                                        ' Moving left past column 8 wraps to the last choice
                                        ' column, numMAX + 7.
                                        If JCNO <= 7 Then
                                            JCNO = Sentaku(SNo).numMAX + 7
                                            loopCount += 1
                                        End If

                                        ' After landing in a new group, this walks left to that
                                        ' group's first column. Example: group numbers [5,5,6,6]
                                        ' with JCNO = 11 move to 10, then 9, then back to 8, the
                                        ' start of group 5.
                                        Do While JCNO - 7 - 1 > 0 AndAlso Sentaku(SNo).intNKJH(JCNO - 7 - 1).intJnum = Sentaku(SNo).intNKJH(JCNO - 7).intJnum
                                            JCNO -= 1
                                        Loop
                                    Loop

                                    ' Keeps the row inside the CRLT range before the cell is
                                    ' selected.
                                    If JNO > Sentaku(SNo).intCRLTMAX Then JNO = 1

                                    grdSJyu.ClearSelection()
                                    grdSJyu.Item(JCNO, JNO).Selected = True

                                    ' Repaints the picture so it matches the new selection.
                                    frmSJyugyo_Paint(Me)


                                End If
                            End If
                        End If

                    Else
                        ''E.Delta が負であればホイールは下方向にスクロールされる

                        If grdSJyu.SelectedCells.Count > 0 Then
                            If SNo > 0 And JCNO > 0 Then
                                If SNo < gintSJyugyo And Sentaku(SNo).numMAX > 1 Then
                                    Check = Sentaku(SNo).intNKJH(JCNO - 7).intJnum
                                    ' Moving right stops at the first column whose group number
                                    ' differs. Example: with [5,5,6,6] and JCNO = 8, it stops at
                                    ' 10.
                                    Do While Sentaku(SNo).intNKJH(JCNO - 7).intJnum = Check
                                        If loopCount > 1 Then
                                            Exit Do
                                        End If

                                        JCNO += 1

                                        ' Moving right past the last choice column wraps to column
                                        ' 8, the first choice column, and ends the search there.
                                        If JCNO - 7 > Sentaku(SNo).numMAX Then
                                            JCNO = 8
                                            loopCount += 1
                                            Exit Do
                                        End If
                                    Loop

                                    If JNO > Sentaku(SNo).intCRLTMAX Then JNO = 1

                                    grdSJyu.ClearSelection()
                                    ' JCNO is a grid column index and JNO a row index, so both
                                    ' must stay inside the grid for Item to work.
                                    grdSJyu.Item(JCNO, JNO).Selected = True

                                    frmSJyugyo_Paint(Me)

                                End If
                            End If
                        End If

                    End If
                End If
            Else
                ''Altが押されている時
            End If
        Else
            ''Controlが押されている時
        End If
    End Sub

End Class
