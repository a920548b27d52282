' This partial form class does three jobs. It paints the selected lesson's day-by-hour pattern
' into Picture1, it shows a clickable table of teacher names in Picture3 for choosing a teacher to
' search for, and it runs the inline lesson-name editor. It also keeps grid selection and
' scrolling in step and saves or restores window and column sizes. Grid selection sets JNO, JCNO
' and mz, which Picture1_Paint reads to choose and highlight a cell. Picture3_GotFocus computes
' TxX, TyY, TxSize and TySize, which Picture3_Paint and Picture3_MouseUp reuse, so it must run
' first. MouseUp stores the picked teacher in iSerch and then runs Command4(1).
Partial Public Class frmJyugyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button array of which only elements 1 and 2 are used here; Picture3_MouseUp enables or
    ''' disables both together after a teacher pick.
    ''' </summary>
    Public Command4() As System.Windows.Forms.Button

    ''' <summary>
    ''' Picture3_GotFocus sets these; Picture3_Paint and the MouseUp hit test rely on the same
    ''' values, so all three agree on where each name sits.
    ''' </summary>
    Dim TxX, TyY As Integer                 '印刷時の表の先生の列数、行数
    Dim TxSize, TySize As Single            '印刷時の先生表の調整サイズ
    ''' <summary>
    ''' Grid row last handled by grdJyu_SelectionChanged; comparing it with JNO shows that keyboard
    ''' navigation moved to a different row.
    ''' </summary>
    Dim mz As Integer

    Private Sub Picture1_Paint(ByVal eventSender As Object)

        Dim kA, m, r As Integer
        Dim sx, sy As Single
        Dim ii, jj As Integer
        Dim bNo As Integer                          '20131023 
        Dim X, Y As Single
        Dim yo, xo As Single
        Dim fPenW As Single = 2
        ' Clearing first means every early exit below leaves an empty picture rather than the
        ' previous lesson's pattern.
        Call ClsP(Picture1)

        Dim SeldRow As Integer
        If grdJyu.SelectedCells.Count > 0 Then
            SeldRow = grdJyu.SelectedCells(0).RowIndex
        Else
            Exit Sub
        End If
        ' Only rows 1 through gintJyugyo are lessons, so row 0 and rows past the last lesson draw
        ' nothing.
        If SeldRow > gintJyugyo Or SeldRow <= 0 Then Exit Sub
        m = SeldRow
        If gintday = 0 Or gintHour = 0 Then Exit Sub
        If JUGYO(m).numMAX = 0 Or JUGYO(m).CRLT(0).intC = 0 Or JUGYO(m).CRLT(0).intL = 0 Or JUGYO(m).CRLT(0).intT = 0 And gSPFlg = 0 Then
            Call ClsP(Picture1)
            Exit Sub
        End If
        Dim gr As Graphics = Graphics.FromImage(Picture1.Image)

        'Graphics処理時の中断モード設定
        Picture1.SuspendLayout()

        ' Y is the drawn cell width, one (gintday + 1)th of the width, and X is the drawn cell
        ' height; these are the last two arguments of DrawImage and DrawRectangle.
        Y = Picture1.ClientRectangle.Width / (Define.gintday + 1)
        ' pXX and pYY are the step between cell origins, 98% of an even split; each origin is then
        ' shifted 10% of a step into its slot.
        pXX = Picture1.ClientRectangle.Width / gintday * 0.98
        X = Picture1.ClientRectangle.Height / (gintHour + 1)
        pYY = Picture1.ClientRectangle.Height / gintHour * 0.98

        For ii = 1 To gintday
            xo = pXX * (ii - 1) + pXX * 0.1
            For jj = 1 To gintHour
                yo = pYY * (jj - 1) + pYY * 0.1F
                bNo = 0
                ' Codes with no Case below are used unchanged as the ClsO image index; the listed
                ' codes and code groups are folded onto single indices, for example any of 21, 22
                ' or 23 becomes 62.
                kA = JUGYO(m).iOPT(ii, jj)
                Select Case JUGYO(m).iOPT(ii, jj)
                    Case 10
                        kA = 2
                    Case 11, 12, 13
                        kA = 58
                    Case 20
                        kA = 6
                    Case 21, 22, 23
                        kA = 62
                    Case 40
                        kA = 4
                    Case 41, 42, 43
                        kA = 60
                    Case 90, 91
                        kA = 41
                    Case 99
                        kA = 49
                End Select
                ' bNo becomes the placement number r whose day intDnum(r) and hour intHnum(r)
                ' match this cell, and it is printed over the image; slots coded 90 or more, or
                ' with a zero image index, get no number.
                If JUGYO(m).iOPT(ii, jj) < 90 And kA > 0 And JUGYO(m).numMAX > 0 Then
                    For r = 1 To JUGYO(m).numMAX
                        If ii = JUGYO(m).intDnum(r) And jj = JUGYO(m).intHnum(r) Then
                            bNo = r
                            Exit For
                        End If
                    Next
                End If

                '授業中に、クラスオプションが設定されてたらそれに修正する
                Select Case Class_Renamed(JUGYO(m).CRLT(0).intC).iOPT.iNM(ii, jj)
                    Case 0, 90, 99
                        kA = 0
                End Select

                With InClass2020(JUGYO(m).CRLT(0).intC).DDHH(ii)(jj)
                    If .IntNumZero > 0 Then
                        ' Each entry in this class time slot can raise a plain cell (index 1 or 9)
                        ' to another image index, chosen by its intHOPT range.
                        For r = 1 To .IntNumZero
                            Select Case .IntNKJH_AR(r).intHOPT
                                Case 20 To 23 'IDEA_KJNUM
                                    If kA = 1 Or kA = 9 Then
                                        kA = 30
                                    End If
                                Case 30 To 33 'IDEA_KJNUM
                                    If kA = 1 Or kA = 9 Or kA = 30 Then
                                        kA = 27
                                    End If
                                Case 40 To 43 'IDEA_KJNUM
                                    If kA = 1 Or kA = 9 Or kA = 30 Then
                                        kA = 31
                                    End If

                            End Select
                        Next
                    End If

                End With
                '教室の...
                If JUGYO(m).CRLT(0).intR > 0 Then
                    Select Case Room(JUGYO(m).CRLT(0).intR).iOPT.iNM(ii, jj)
                        Case 0, 90, 99
                            kA = 0
                    End Select
                End If

                '授業が固定授業なら...
                Select Case Lesson(JUGYO(m).CRLT(0).intL).iOPT.iNM(ii, jj)
                    Case 0
                        kA = 0
                    Case 90, 91, 99
                        If kA < 50 And kA > 0 Then
                            If kA = 33 Or kA = 41 Then
                                kA = 49
                            Else
                                kA = 33
                            End If
                        End If
                End Select
                '先生の...
                If JUGYO(m).CRLT(0).intT <> 0 Then
                    ' Unlike the lesson rule, a teacher code of 90, 91 or 99 applies whatever the
                    ' current index, including 0. Example: lesson code 90 turns index 1 into 33,
                    ' then teacher code 90 turns 33 into 49.
                    Select Case Teach(JUGYO(m).CRLT(0).intT).iOPT.iNM(ii, jj)
                        Case 0
                            kA = 0
                        Case 90, 91, 99
                            If kA = 33 Or kA = 41 Then
                                kA = 49
                            Else
                                kA = 41
                            End If
                    End Select
                    ' The teacher's own entries for this slot apply last, and they also replace
                    ' index 33 (set by a lesson or teacher code) with 26, 27 or 28.
                    With InTeach2020(JUGYO(m).CRLT(0).intT).DDHH(ii)(jj)
                        If .IntNumZero > 0 Then
                            For r = 1 To .IntNumZero
                                Select Case .IntNKJH_AR(r).intHOPT
                                    Case 20 To 23 'IDEA_KJNUM
                                        If kA = 1 Or kA = 9 Or kA = 33 Then
                                            kA = 26
                                        End If
                                    Case 30 To 33 'IDEA_KJNUM
                                        If kA = 1 Or kA = 9 Or kA = 30 Or kA = 33 Then
                                            kA = 27
                                        End If
                                    Case 40 To 43 'IDEA_KJNUM
                                        If kA = 1 Or kA = 9 Or kA = 30 Or kA = 33 Then
                                            kA = 28
                                        End If
                                End Select
                            Next
                        End If
                    End With
                End If
                ' The final index selects the ClsO image, drawn at the cell origin with size Y by
                ' X.
                gr.DrawImage(ClsO(kA), xo, yo, Y, X)
                '番号付
                If bNo > 0 Then
                    sx = xo
                    sy = yo
                    Using br As New SolidBrush(Picture1.ForeColor)
                        gr.DrawString(CStr(bNo), Picture1.Font, br, sx, sy)
                    End Using
                    ' Grid columns from 7 onward hold placements in order, so column JCNO matches
                    ' placement JCNO - 6. Example: JCNO 9 frames the cell numbered 3.
                    If JCNO - 6 = bNo Then
                        Using pn As New Pen(ColorTranslator.FromOle(RGB(0, 128, 255)), fPenW)
                            gr.DrawRectangle(pn, xo, yo, Y, X)
                        End Using
                    End If
                End If

            Next
        Next

        gr.Dispose()
        Picture1.ResumeLayout(False)

    End Sub
    Private Sub Picture3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture3.GotFocus
        ' Picture3 takes the grid's exact position and size and the grid is hidden;
        ' Picture3_MouseUp makes the grid visible again after a click.
        Picture3.Top = grdJyu.Top
        Picture3.Left = grdJyu.Left
        Picture3.Height = grdJyu.Height
        Picture3.Width = grdJyu.Width
        grdJyu.Visible = False

        Dim dTySize As Single

        ' This simplifies to 7 * Height / Width, the number of rows per column of names that keeps
        ' the layout in the picture's proportions.
        dTySize = 15 * ((Picture3.Height / (15 * Picture3.Width)) * 7)
        If TxX = 0 Then TxX = 6
        ' The column count grows until TxX * TyY can hold every teacher. It then shrinks while
        ' more than two rows would stay unused and one column fewer still has room. Example: 700
        ' by 500 gives 5 rows per column; with 40 teachers, 6 columns shrink to 3 with 15 rows,
        ' because 15 - Int(40 / 3) = 2 stops the loop.
        Do
            TyY = (TxX * dTySize)
            ' The font is sized so each of the TxX columns gets one seventh of its width per
            ' point, at 75%.
            Picture3.Font = CFontSize(Picture3.Font, (Picture3.Width / 7 / TxX * 0.75))

            If TxX * TyY < gintTeach Then
                TxX = TxX + 1

            Else
                If TyY - Int(gintTeach / TxX) > 2 And (TxX - 1) * Int((TxX - 1) * dTySize) > gintTeach Then
                    TxX = TxX - 1
                Else
                    Exit Do
                End If
            End If
        Loop
        ' Each column is about seven font sizes wide, matching the six-character name cut below,
        ' and each row is 1.3 font sizes tall.
        TxSize = Picture3.Font.SizeInPoints * 7 / GSngSysFntHRatio
        TySize = Picture3.Font.SizeInPoints * 1.3F / GSngSysFntHRatio
        Call ClsP(Picture3)

        Dim x, y As Integer
        Dim sx, sy As Single
        Dim gr As Graphics = Graphics.FromImage(Picture3.Image)
        gr.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        For y = 1 To TyY             'y=16行
            sy = (y - 1) * TySize
            For x = 1 To TxX               'x=6列
                ' Teachers fill the table row by row, so cell (x, y) shows teacher x + (y - 1) *
                ' TxX. Example: with 3 columns, x 2 and y 3 show teacher 8; past the last teacher
                ' the rest of that row is skipped.
                If x + (y - 1) * TxX <= gintTeach Then
                    If gintTColorFlg > 0 Then
                        ' ForeColor is left set to the last teacher's colour, and Picture3_Paint
                        ' later draws every name in that one colour.
                        Picture3.ForeColor = ColorTranslator.FromOle(Teach(x + (y - 1) * TxX).lngColor)

                    Else
                        Picture3.ForeColor = Color.Black
                    End If

                    sx = (x - 1) * TxSize + (6.6F)

                    Call GRPDrawstring(Trim(Strings.Left(Teach(x + (y - 1) * TxX).strName, 6)), gr, Picture3.Font, Picture3.ForeColor, sx, sy)
                Else
                    Exit For
                End If
            Next            'Next x = 1 To 6
        Next           'Next y = 1 To 15
        gr.Dispose()

    End Sub




    Private Sub Picture3_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture3.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim ix, yy As Integer
        Dim idx As Integer

        ' This inverts the drawing layout: ix is the 1-based column after the 6.6 offset, yy is
        ' the 0-based row, and idx = ix + yy * TxX matches x + (y - 1) * TxX. Example: with TxSize
        ' 70, TySize 20 and 3 columns, a click at (150, 45) gives ix 3, yy 2 and teacher 9.
        ix = Int((X - (6.6F)) / TxSize + 1)
        yy = Int((Y + 1) / TySize)

        idx = ix + (yy * TxX)
        ' ix <= TxX rejects clicks to the right of the last column, and idx <= gintTeach rejects
        ' empty cells after the last teacher.
        If idx > 0 And idx <= gintTeach And ix <= TxX Then
            iSerch = idx
        Else
            MessageBox.Show(mdi2020.Instance, "先生の名前をクリックして下さい", "授業のサーチ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            iSerch = 0
        End If
        Picture3.Visible = False
        grdJyu.Visible = True

        If iSerch > 0 Then
            ' The chosen teacher is passed through iSerch, which Command4_Click reads, so it must
            ' be set before this call.
            Command4_Click(Command4(1), New System.EventArgs())
            Command4(1).Enabled = True
            Command4(2).Enabled = True
        Else
            Command4(1).Enabled = False
            Command4(2).Enabled = False
        End If
    End Sub

    Private Sub Picture3_Paint(ByVal eventSender As Object)
        Call ClsP(Picture3)

        Dim x, y As Integer
        Dim sx, sy As Single
        Dim gr As Graphics = Graphics.FromImage(Picture3.Image)
        ' This reuses the stored table size instead of recomputing it, so it needs a previous
        ' Picture3_GotFocus to have set TxX, TyY, TxSize and TySize.
        Picture3.Font = CFontSize(Picture3.Font, (Picture3.Width / 7 / TxX * 0.75))
        For y = 1 To TyY            'y=16行
            sy = (y - 1) * TySize
            For x = 1 To TxX               'x=6列
                If x + (y - 1) * TxX <= gintTeach Then
                    sx = (x - 1) * TxSize + (6.66F)

                    Call GRPDrawstring(Trim(Strings.Left(Teach(x + (y - 1) * TxX).strName, 6)), gr, Picture3.Font, Picture3.ForeColor, sx, sy)

                Else
                    Exit For
                End If
            Next            'Next x = 1 To 6
        Next           'Next y = 1 To 10
        gr.Dispose()

    End Sub
    Private Sub TextName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextName.KeyPress
        ' Enter (character code 13) commits the name the same way as leaving the box.
        If Asc(e.KeyChar) = 13 Then
            TextName_Leave(TextName, New System.EventArgs())
        End If
    End Sub
    Private Sub TextName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextName.KeyUp
        Dim KeyCode As Integer = e.KeyValue
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' 授業科目を抜ける
            Case System.Windows.Forms.Keys.Escape
                ' Escape puts back the stored name before committing, so TextName_Leave sees no
                ' change and records no edit.
                TextName.Text = JUGYO(JNO).strName
                KeyCode = 0
                TextName_Leave(TextName, New System.EventArgs())
                ' 授業科目を抜ける

            Case System.Windows.Forms.Keys.PageDown
                KeyCode = 39
            Case -32408
                KeyCode = -32410

        End Select
    End Sub
    Private Sub TextName_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TextName.Leave
        Dim j As Integer = 0
        ' With this setting, a failing statement in this handler is skipped and the rest still
        ' runs.
        On Error Resume Next
        ' Editing the row just past the last lesson creates a new lesson. The lesson count grows
        ' by one, the array keeps one spare slot, and a grid row is inserted.
        If JNO > gintJyugyo Then
            TesuCNT += 1
            ItteModosi.ItteCount += 1

            ' j = 1 records that the edit counters were already raised for this new row, so the
            ' rename branch below does not count it a second time.
            j = 1
            gintUpdateFlg = 1
            ' sItteJ gets the new row's index before gintJyugyo is raised.
            sItteJ(gintJyugyo + 1)
            gintJyugyo = gintJyugyo + 1
            ReDim Preserve JUGYO(gintJyugyo + 1)
            JUGYO(0).strName = ""
            JUGYO(0).strName1 = ""
            JUGYO(0).strName2 = ""
            grdjyu_INS()
            JUGYO(gintJyugyo) = New TblAllJYUGYO(True)

            ' A new lesson starts with the gintKihon.iNM options and no placements. Its class,
            ' room, lesson and teacher are all 0, and its first intNKJH entry is 1, 1, 10.
            JUGYO(gintJyugyo).iOPT = gintKihon.iNM.Clone
            JUGYO(gintJyugyo).strName = ""
            JUGYO(gintJyugyo).strName1 = ""
            JUGYO(gintJyugyo).strName2 = ""

            JUGYO(gintJyugyo).numMAX = 0

            Mid(JUGYO(gintJyugyo).CRLT(0).jFlg, 1, 1) = "○"
            JUGYO(gintJyugyo).CRLT(0).intC = 0
            JUGYO(gintJyugyo).CRLT(0).intR = 0
            JUGYO(gintJyugyo).CRLT(0).intL = 0
            JUGYO(gintJyugyo).CRLT(0).intT = 0
            JUGYO(gintJyugyo).intNKJH(1).intJnum = 1
            JUGYO(gintJyugyo).intNKJH(1).intKnum = 1
            JUGYO(gintJyugyo).intNKJH(1).intHOPT = 10
        End If

        ' Names are compared after trimming, so a change in surrounding spaces alone is not an
        ' edit; strName is stored trimmed while strName1 and strName2 keep the untrimmed text.
        If Trim(TextName.Text) <> Trim(JUGYO(JNO).strName) Then
            If j = 0 Then

                TesuCNT += 1
                ItteModosi.ItteCount += 1
                gintUpdateFlg = 1
                sItteJ(JNO)
            End If
            JUGYO(JNO).strName = Trim(fstrCRcut(TextName.Text, 0))
            JUGYO(JNO).strName1 = fstrCRcut(TextName.Text, 0)
            JUGYO(JNO).strName2 = fstrCRcut(TextName.Text, 0)
            grdJyu(1, JNO).Value = Trim(fstrCRcut(TextName.Text, 0))
        End If

        TextName.Visible = False

        ' For a lesson with no teacher on row bakR, outside GrdFlg mode, the teacher box is preset
        ' to the previous lesson's teacher; otherwise the grid is re-enabled when GrdFlg is 0.
        If JUGYO(JNO).CRLT(0).intT = 0 And GrdFlg = 0 And JNO = bakR Then
            If JNO > 1 Then
                If JUGYO(JNO - 1).CRLT(0).intT > 0 Then
                    comboT.SelectedIndex = JUGYO(JNO - 1).CRLT(0).intT
                End If
            Else
                If JUGYO(JNO).CRLT(0).intT > 0 Then
                    comboT.SelectedIndex = JUGYO(JNO).CRLT(0).intT
                End If
            End If

        Else
            If GrdFlg = 0 Then

                grdJyu.Enabled = True
            End If

        End If

    End Sub
    Private Sub sSaveRegJ()
        ' Sizes are stored through SaveSetting under "ideaAI2026T" and "JSIZE" as 15 times the
        ' pixel size times GSngSysFntHRatio; sGetRegJ divides by the same factors.
        SaveSetting("ideaAI2026T", "JSIZE", "MeW", CStr(15 * (Me.Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "JSIZE", "MeH", CStr(15 * (Me.Height * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "JSIZE", "COLW00", CStr(0))
        SaveSetting("ideaAI2026T", "JSIZE", "COLW01", CStr(15 * (grdJyu.Columns(1).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "JSIZE", "COLW02", CStr(15 * (grdJyu.Columns(2).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "JSIZE", "COLW03", CStr(15 * (grdJyu.Columns(3).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "JSIZE", "COLW04", CStr(15 * (grdJyu.Columns(4).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "JSIZE", "COLW05", CStr(15 * (grdJyu.Columns(5).Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "JSIZE", "COLW06", CStr(15 * (grdJyu.Columns(6).Width * GSngSysFntHRatio)))
        ' Columns 7 to 38 are saved one per key, named COLW07 to COLW38 by the two-digit format.
        For i As Integer = 7 To 38
            SaveSetting("ideaAI2026T", "JSIZE", "COLW" + String.Format("{0:00}", i), CStr(15 * (grdJyu.Columns(i).Width * GSngSysFntHRatio)))
        Next
    End Sub
    Private Sub sGetRegJ()
        ' A stored value is divided by 15 and by the ratio. Example: the default 7900 at ratio 1
        ' gives 527 pixels, which the next line raises to the 603 minimum.
        Me.Width = CInt(1 / 15 * CSng(GetSetting("ideaAI2026T", "JSIZE", "MeW", CStr(7900))) / GSngSysFntHRatio)
        If Me.Width < 603 Then Me.Width = 603
        Me.Height = CInt(1 / 15 * CSng(GetSetting("ideaAI2026T", "JSIZE", "MeH", CStr(15 * Me.Height))) / GSngSysFntHRatio)
        ' A height under about 267 pixels (4000 / 15) is replaced by 370.
        If Me.Height * 15 < 4000 Then Me.Height = 370
        grdJyu.Columns(1).Width = CInt(1 / 15 * GetSetting("ideaAI2026T", "JSIZE", "COLW01", CStr(980)) / GSngSysFntHRatio)
        grdJyu.Columns(2).Width = CInt(1 / 15 * GetSetting("ideaAI2026T", "JSIZE", "COLW02", CStr(1080)) / GSngSysFntHRatio)
        grdJyu.Columns(3).Width = CInt(1 / 15 * GetSetting("ideaAI2026T", "JSIZE", "COLW03", CStr(1080)) / GSngSysFntHRatio)
        grdJyu.Columns(4).Width = CInt(1 / 15 * GetSetting("ideaAI2026T", "JSIZE", "COLW04", CStr(900)) / GSngSysFntHRatio)
        grdJyu.Columns(5).Width = CInt(1 / 15 * GetSetting("ideaAI2026T", "JSIZE", "COLW05", CStr(900)) / GSngSysFntHRatio)
        grdJyu.Columns(6).Width = CInt(1 / 15 * GetSetting("ideaAI2026T", "JSIZE", "COLW06", CStr(560)) / GSngSysFntHRatio)
        For i As Integer = 7 To 38
            ' The default 250 gives 17 pixels at ratio 1. Any width above 22 / GSngSysFntHRatio is
            ' cut to that, so placement columns never get wider than that.
            grdJyu.Columns(i).Width = CInt(1 / 15 * GetSetting("ideaAI2026T", "JSIZE", "COLW" + String.Format("{0:00}", i), CStr(250)) / GSngSysFntHRatio)
            If grdJyu.Columns(i).Width > 22 / GSngSysFntHRatio Then grdJyu.Columns(i).Width = 22 / GSngSysFntHRatio
        Next
    End Sub

    Private Sub grdJyu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyUp
        Dim r As Integer
        Dim j As Integer

        If grdJyu.SelectedCells.Count = 0 Then
            Exit Sub
        ElseIf grdJyu.SelectedCells.Count = 1 Then

            j = grdJyu.SelectedCells(0).ColumnIndex
            r = grdJyu.SelectedCells(0).RowIndex

            ' Only a single selected cell in columns 0 to 6 reacts, with F2 and Space both doing
            ' what a double click does; placement columns ignore these keys.
            If j < 7 Then
                Select Case e.KeyValue
                    Case System.Windows.Forms.Keys.F2
                        grdJyu_DblClick(j, r)

                    Case System.Windows.Forms.Keys.Space
                        grdJyu_DblClick(j, r)
                End Select
            End If
        End If

    End Sub


    Private Sub grdJyu_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdJyu.SelectionChanged


        If grdJyu.SelectedCells.Count > 0 Then
            ' JNO follows the selected row only when it is a lesson row (1 to gintJyugyo).
            If grdJyu.SelectedCells(0).RowIndex > 0 AndAlso grdJyu.SelectedCells(0).RowIndex <= gintJyugyo Then
                JNO = grdJyu.SelectedCells(0).RowIndex
                If grdJyu.SelectedCells(0).Value <> "" Then
                    If JCNO <> grdJyu.SelectedCells(0).ColumnIndex AndAlso grdJyu.SelectedCells(0).ColumnIndex >= 7 Then
                        ' When the keyboard, not the mouse or a paste, moves onto a different row
                        ' while a placement column is current, the cursor is reset to that row's
                        ' first placement column, column 7. mz remembers the row so this happens
                        ' once per row change.
                        If grdJyu.CausedByMouse = False AndAlso grdJyu.Pasting = False AndAlso mz <> JNO Then
                            If JCNO > 6 Then
                                grdJyu(JCNO, JNO).Selected = False
                                JCNO = 7
                                mz = JNO
                                grdJyu(JCNO, JNO).Selected = True
                            End If
                        End If
                        JCNO = grdJyu.SelectedCells(0).ColumnIndex
                    End If
                End If

                ' On keyboard changes CurrentCell is moved to the selected cell when it is missing
                ' or not selected, so the grid's cursor and selection agree.
                If grdJyu.CausedByMouse = False AndAlso grdJyu.Pasting = False AndAlso (grdJyu.CurrentCell Is Nothing OrElse Not grdJyu.CurrentCell.Selected) Then grdJyu.CurrentCell = grdJyu.SelectedCells(0)
                mz = JNO

                ' Repainting here keeps the timetable picture in step with the newly selected
                ' lesson and placement.
                frmJyugyo_Paint(Me, False)
            End If
            If grdJyu.SelectedCells.Count = 1 Then
                If grdJyu.SelectedCells(0).RowIndex > 0 AndAlso grdJyu.SelectedCells(0).RowIndex <= gintJyugyo Then
                    ' A single selected row below the visible rows is scrolled up to be the last
                    ' visible row. Example: first row 10 with 15 rows shown, so selecting row 25
                    ' makes row 11 the first. A row above the view becomes the first row.
                    If grdJyu.FirstDisplayedScrollingRowIndex + grdJyu.DisplayedRowCount(False) < grdJyu.SelectedCells(0).RowIndex + 1 Then
                        If grdJyu.DisplayedRowCount(True) >= 1 Then grdJyu.FirstDisplayedScrollingRowIndex = grdJyu.SelectedCells(0).RowIndex - grdJyu.DisplayedRowCount(False) + 1
                    Else
                        If grdJyu.FirstDisplayedScrollingRowIndex > grdJyu.SelectedCells(0).RowIndex Then
                            If grdJyu.DisplayedRowCount(True) >= 1 Then grdJyu.FirstDisplayedScrollingRowIndex = grdJyu.SelectedCells(0).RowIndex
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub frmJyugyo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' Any visible inline editor has its Leave handler run when the form loses focus, the same
        ' as on grid scroll below.
        If comboC.Visible = True Then comboC_Leave(comboC, New System.EventArgs())
        If comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs())
        If comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs())
        If comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs())
        If ComboN.Visible = True Then ComboN_Leave(ComboN, New System.EventArgs())
        If TextName.Visible = True Then TextName_Leave(TextName, New System.EventArgs())
    End Sub

    Private Sub grdJyu_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles grdJyu.Scroll
        If comboC.Visible = True Then comboC_Leave(comboC, New System.EventArgs())
        If comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs())
        If comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs())
        If comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs())
        If ComboN.Visible = True Then ComboN_Leave(ComboN, New System.EventArgs())
        If TextName.Visible = True Then TextName_Leave(TextName, New System.EventArgs())

    End Sub
End Class
