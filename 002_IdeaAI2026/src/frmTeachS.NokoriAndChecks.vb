' Edits the option fields of the Teach record selected by tNO and shows the NOKORI entries that
' belong to that record in grdNokori. Each checkbox, picture-box click and text entry follows the
' same path: it returns while sFin is False, raises TesuCNT and ItteCount, calls sItteT(tNO)
' before touching the record, changes Teach(tNO) and then repaints through sfrmPaintALL or
' sfrmPaintALLnMe. Several numeric limits keep their value while switched off by being stored as
' negative numbers. Several checkbox pairs clear each other so that only one of the pair stays
' set. Grid font size and column widths are kept through GetSetting, SaveSetting and sSaveRegS,
' and sRendo brings open frmClassS and frmRoomS windows in line with a chosen class and room.
Partial Public Class frmTeachS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless gintRENDO is 1. It walks the MDI children late-bound through Object. For
    ''' the first visible frmClassS it sets Class_Renamed(CC).iLock to 11, restores the window,
    ''' writes CC into lblClass and repaints it; the first visible frmRoomS gets the same treatment
    ''' with RR, Room and lblRoom. sCC and sRR stop a second window of the same kind from being
    ''' updated, and a CC or RR of zero or less skips that kind. Any exception ends the walk without
    ''' a message.
    ''' </summary>
    Private Sub sRendo(ByVal CC As Integer, ByVal LL As Integer, ByVal RR As Integer)
        Dim Teach As Object
        Dim sRR As Integer
        Dim sCC As Integer

        Try
            If gintRENDO <> 1 Then Exit Sub
            For Each Teach In mdi2020.Instance.MdiChildren
                ' frmJyugyo and frmSJyugyo windows are skipped by jumping straight to the end of
                ' the loop body.
                If Teach.Name = "frmJyugyo" Then GoTo NNN
                If Teach.Name = "frmSJyugyo" Then GoTo NNN
                If Teach.Name = "frmClassS" Then
                    If CC <= 0 Then GoTo NNN
                    If sCC = 0 Then
                        If Teach.Visible = True Then
                            Class_Renamed(CC).iLock = 11
                            Teach.Show()
                            Teach.WindowState = System.Windows.Forms.FormWindowState.Normal
                            Teach.lblClass.Text = CStr(CC)
                            Teach.frmClassS_Paint(Teach)
                            sCC = 1
                        End If
                    End If
                ElseIf Teach.Name = "frmRoomS" Then
                    If RR <= 0 Then GoTo NNN
                    If sRR = 0 Then
                        If Teach.Visible = True Then
                            Room(RR).iLock = 11
                            Teach.Show()
                            Teach.WindowState = System.Windows.Forms.FormWindowState.Normal
                            Teach.lblRoom.Text = CStr(RR)
                            Teach.frmRoomS_Paint(Teach)
                            sRR = 1
                        End If
                    End If
                ElseIf Teach.Name = "frmLessonS" Then
                End If
NNN:
            Next Teach
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds tNOKORI from NOKORI, keeping only entries whose intT equals tNO and passing each
    ''' kept entry through tblNOKORIClones. In both arrays element 0 holds the count in intNum and
    ''' entries start at index 1.
    ''' </summary>
    Private Sub tNOKORISET()
        Dim I As Integer
        Dim II As Integer
        Array.Clear(tNOKORI, 0, tNOKORI.Length)

        ' When NOKORI reports no entries, sJSSETNOKORI is called first; the loop bound below is
        ' read after that call.
        If NOKORI(0).intNum = 0 Then Call sJSSETNOKORI()
        II = 0
        For I = 1 To NOKORI(0).intNum
            If tNO = NOKORI(I).intT Then
                II = II + 1
                tNOKORI(II) = tblNOKORIClones(NOKORI(I))
            End If
            ' At most 32 entries are kept: with 40 matching entries the loop stops after the 32nd
            ' and tNOKORI(0).intNum becomes 32.
            If II = 32 Then Exit For
        Next I
        tNOKORI(0).intNum = II
    End Sub
    ''' <summary>
    ''' Set while grdNOKORISET fills the rows, so a call arriving during the fill returns at once;
    ''' it is only set when there are entries to show.
    ''' </summary>
    Private sx As Boolean
    ''' <summary>
    ''' Refills grdNokori from tNOKORI. Row 0 is not written here, and rows 1 to the count each show
    ''' one entry with its number, name, type mark, length, class, room, lesson and teacher names.
    ''' Column widths are then reloaded from the TSSIZE settings.
    ''' </summary>
    Private Sub grdNOKORISET()
        Dim II As Integer
        Dim i As Integer
        Dim iCNT As Integer
        If sx Then Exit Sub
        Call tNOKORISET()
        ' Row height is the font size in points times 1.333 and then 1.5; a 9-point font gives 9 ×
        ' 1.333 × 1.5 ≈ 17.99, which CInt rounds to 18.
        DGVRowH(grdNokori, CInt(grdNokori.Font.SizeInPoints * 1.333F * 1.5F))
        If tNOKORI(0).intNum = 0 Then
            ' With no entries only row 0 remains, and no widths are reloaded.
            grdNokori.RowCount = 1
        Else
            sx = True
            grdNokori.RowCount = 1 + tNOKORI(0).intNum
            i = grdNokori.FirstDisplayedScrollingRowIndex
            iCNT = grdNokori.FirstDisplayedScrollingRowIndex + 0.666F - 1
            If iCNT >= grdNokori.RowCount Then iCNT = grdNokori.RowCount - 1
            For II = 1 To grdNokori.RowCount - 1
                grdNokori.Item(0, II).Value = CStr(II)
                ' Ktype 0 takes the name from JUGYO; any other value takes it from Sentaku and
                ' marks column 2 with "選択".
                If tNOKORI(II).Ktype = 0 Then
                    grdNokori.Item(1, II).Value = Trim(JUGYO(tNOKORI(II).intNum).strName)
                Else
                    grdNokori.Item(1, II).Value = Trim(Sentaku(tNOKORI(II).intNum).strName)
                End If
                If tNOKORI(II).Ktype = 0 Then
                    grdNokori.Item(2, II).Value = ""
                Else
                    grdNokori.Item(2, II).Value = "選択"
                End If
                ' Lengths above 1 are shown as full-width digits followed by "連": StrConv with
                ' locale 1041 turns an intLEN of 2 into "２連". A length of 1 or less leaves the
                ' cell empty.
                If tNOKORI(II).intLEN > 1 Then
                    grdNokori.Item(3, II).Value = StrConv(CStr(tNOKORI(II).intLEN), VbStrConv.Wide, 1041) & "連"
                Else
                    grdNokori.Item(3, II).Value = ""
                End If

                grdNokori.Item(4, II).Value = Trim(Class_Renamed(tNOKORI(II).intC).strName)
                grdNokori.Item(5, II).Value = Trim(Room(tNOKORI(II).intR).strName)
                grdNokori.Item(6, II).Value = Trim(Lesson(tNOKORI(II).intL).strName)
                grdNokori.Item(7, II).Value = Trim(Teach(tNOKORI(II).intT).strName)
            Next II
            ' Widths come from stored values divided by 15; with nothing stored, column 1 gets 820
            ' / 15 ≈ 54.7. Columns 0 and 7 keep their current widths because no setting covers
            ' them.
            grdNokori.Columns(1).Width = CDbl(GetSetting(AppName:="ideaAI2026T", Section:="TSSIZE", Key:="COLW01", Default:=CStr(820))) / 15
            grdNokori.Columns(2).Width = CDbl(GetSetting(AppName:="ideaAI2026T", Section:="TSSIZE", Key:="COLW02", Default:=CStr(380))) / 15
            grdNokori.Columns(3).Width = CDbl(GetSetting(AppName:="ideaAI2026T", Section:="TSSIZE", Key:="COLW03", Default:=CStr(380))) / 15
            grdNokori.Columns(4).Width = CDbl(GetSetting(AppName:="ideaAI2026T", Section:="TSSIZE", Key:="COLW04", Default:=CStr(780))) / 15
            grdNokori.Columns(5).Width = CDbl(GetSetting(AppName:="ideaAI2026T", Section:="TSSIZE", Key:="COLW05", Default:=CStr(660))) / 15
            grdNokori.Columns(6).Width = CDbl(GetSetting(AppName:="ideaAI2026T", Section:="TSSIZE", Key:="COLW06", Default:=CStr(780))) / 15
            sx = False
        End If
    End Sub
    ''' <summary>
    ''' Shared handler for the _Check1_ boxes, picking the box from the sender's Tag (0, 1 or 2).
    ''' Counting and sItteT depend on _Check1_0.Enabled whichever box changed. When checked, box 0
    ''' clears CheckJIKAN, box 1 clears CheckREN and box 2 clears CheckNJKN; unchecking only resets
    ''' the field.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer
        If sFin = False Then Exit Sub
        Index = eventSender.Tag
        If _Check1_0.Enabled Then

            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteT(tNO)
        End If
        Select Case Index
            Case 0
                If _Check1_0.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Teach(tNO).strZoku5 = "非常勤"
                    ' Clearing CheckJIKAN runs CheckJIKAN_CheckStateChanged, which makes optMAX
                    ' negative. CheckJIKAN in turn clears _Check1_0 when it is checked, so the two
                    ' cannot both stay checked.
                    CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked

                Else
                    Teach(tNO).strZoku5 = ""
                End If
            Case 1
                If _Check1_1.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Teach(tNO).optRENZOK = 1
                    CheckREN.CheckState = System.Windows.Forms.CheckState.Unchecked
                Else
                    Teach(tNO).optRENZOK = 0
                End If
            Case 2
                If _Check1_2.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Teach(tNO).opt1JKN = 1
                    CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
                    ' optNJKN is made negative here as well, so the limit is off even when
                    ' CheckNJKN_CheckStateChanged returns early on a disabled box; a value of 3
                    ' becomes -3 and comes back as 3 when CheckNJKN is checked again.
                    Teach(tNO).optNJKN = -Math.Abs(Teach(tNO).optNJKN)
                Else
                    Teach(tNO).opt1JKN = 0
                End If
        End Select
        Call sfrmPaintALL()
        Me.BringToFront()
    End Sub
    ''' <summary>
    ''' optMAX keeps its magnitude across switching: unchecking turns 5 into -5, and checking turns
    ''' -5 back into 5. A stored 0 is first replaced with the absolute value of gintOPTMAX, and
    ''' TextDAY is enabled only while the limit is on.
    ''' </summary>
    Private Sub CheckJIKAN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckJIKAN.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckJIKAN.Enabled = False Then Exit Sub
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteT(tNO)
        If CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Teach(tNO).optMAX = -Math.Abs(Teach(tNO).optMAX)
            TextDAY.Enabled = False
        Else
            If Teach(tNO).optMAX = 0 Then Teach(tNO).optMAX = Math.Abs(gintOPTMAX)
            Teach(tNO).optMAX = Math.Abs(Teach(tNO).optMAX)
            TextDAY.Enabled = True
            _Check1_0.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' Repainting is skipped while the form is hidden; BringToFront then puts this form back on
        ' top.
        If Me.Visible Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same sign rule as CheckJIKAN, on optMAXAM and TextDAY_AM; a value of 0 starts from
    ''' the absolute value of gintHiruyasumi. No other checkbox is cleared here.
    ''' </summary>
    Private Sub CheckJIKAN_AM_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckJIKAN_AM.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckJIKAN_AM.Enabled = False Then Exit Sub
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteT(tNO)
        If CheckJIKAN_AM.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Teach(tNO).optMAXAM = -Math.Abs(Teach(tNO).optMAXAM)
            TextDAY_AM.Enabled = False
        Else
            If Teach(tNO).optMAXAM = 0 Then Teach(tNO).optMAXAM = Math.Abs(gintHiruyasumi)
            Teach(tNO).optMAXAM = Math.Abs(Teach(tNO).optMAXAM)
            TextDAY_AM.Enabled = True
        End If
        If Me.Visible Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub
    Private Sub CheckJIKAN_PM_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckJIKAN_PM.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckJIKAN_PM.Enabled = False Then Exit Sub
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteT(tNO)
        If CheckJIKAN_PM.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Teach(tNO).optMAXPM = -Math.Abs(Teach(tNO).optMAXPM)
            TextDAY_PM.Enabled = False
        Else
            ' A value of 0 starts from gintHour minus gintHiruyasumi, so 6 − 4 gives 2. When
            ' gintHiruyasumi is 0 or less, no default is set and the field stays 0.
            If Teach(tNO).optMAXPM = 0 Then
                If gintHiruyasumi > 0 Then Teach(tNO).optMAXPM = Math.Abs(gintHour - gintHiruyasumi)
            End If
            Teach(tNO).optMAXPM = Math.Abs(Teach(tNO).optMAXPM)
            TextDAY_PM.Enabled = True
        End If
        If Me.Visible Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same sign rule on optMAXKousoku and TextDAY_Kousoku, and seeds a value of 0 from
    ''' gintOPTMAX just as optMAX is seeded.
    ''' </summary>
    Private Sub CheckJIKAN_Kousoku_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckJIKAN_Kousoku.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckJIKAN_Kousoku.Enabled = False Then Exit Sub
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteT(tNO)
        If CheckJIKAN_Kousoku.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Teach(tNO).optMAXKousoku = -Math.Abs(Teach(tNO).optMAXKousoku)
            TextDAY_Kousoku.Enabled = False
        Else
            If Teach(tNO).optMAXKousoku = 0 Then Teach(tNO).optMAXKousoku = Math.Abs(gintOPTMAX)
            Teach(tNO).optMAXKousoku = Math.Abs(Teach(tNO).optMAXKousoku)
            TextDAY_Kousoku.Enabled = True
        End If
        If Me.Visible Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub


    Private Sub CheckJIKAN_KousokuHiruyasumi_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckJIKAN_KousokuHiruyasumi.CheckStateChanged


        If sFin = False Then Exit Sub
        If CheckJIKAN_KousokuHiruyasumi.Enabled = False Then Exit Sub
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteT(tNO)
        ' optMAXKousokuHiruyasumi is a plain 0/1 flag and does not use the negative-means-off
        ' rule.
        If CheckJIKAN_KousokuHiruyasumi.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Teach(tNO).optMAXKousokuHiruyasumi = 0
        Else
            Teach(tNO).optMAXKousokuHiruyasumi = 1
        End If
        If Me.Visible Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If


    End Sub

    ''' <summary>
    ''' Checking sets opt1JKN to 0 and clears _Check1_2, which is case 2 in
    ''' Check1_CheckStateChanged; a value of 0 in optNJKN starts at 1. Unchecking makes optNJKN
    ''' negative and disables Text1JKN.
    ''' </summary>
    Private Sub CheckNJKN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNJKN.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckNJKN.Enabled = False Then Exit Sub       'Enableで判断するようにした。
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteT(tNO)
        If CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Teach(tNO).optNJKN = -Math.Abs(Teach(tNO).optNJKN)
            Text1JKN.Enabled = False
        Else
            Teach(tNO).opt1JKN = 0
            If Teach(tNO).optNJKN = 0 Then Teach(tNO).optNJKN = 1
            Teach(tNO).optNJKN = Math.Abs(Teach(tNO).optNJKN)
            Text1JKN.Enabled = True
            _Check1_2.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Me.Visible Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Narrowing with locale 1041 turns full-width digits such as "３" into "3" before IsNumeric
    ''' sees them. On a bad entry a message box is shown, Text_Sel is called on Text1JKN and the
    ''' method returns before any repaint.
    ''' </summary>
    Private Sub CheckNJKN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNJKN.Leave
        Text1JKN.Text = StrConv(Text1JKN.Text, VbStrConv.Narrow, 1041)
        If Teach(tNO).optNJKN > 0 Then
            If IsNumeric(Text1JKN.Text) = True Then
                ' Accepted values are 1 to gintHour-1, checked only while the limit is
                ' switched on (optNJKN > 0).
                If Val(Text1JKN.Text) > 0 And Val(Text1JKN.Text) < gintHour Then
                    ' CInt rounds the Val result to even on halves, so "2.5" is stored as 2 and
                    ' "3.5" as 4.
                    Teach(tNO).optNJKN = CInt(Val(Text1JKN.Text))
                Else
                    MessageBox.Show(mdi2020.Instance,
                                    "時限数は１日の時限数より少ない範囲で指定してください",
                                    "入力エラー")
                    Call Text_Sel(Text1JKN)
                    Exit Sub
                End If
            Else
                MessageBox.Show(mdi2020.Instance,
                                "半角数字で入力してください",
                                "入力エラー")
                Call Text_Sel(Text1JKN)
                Exit Sub
            End If
        End If

        If Me.Visible Then Call sfrmPaintALLnMe(Me, False)
    End Sub

    ''' <summary>
    ''' optONAJ is a 0/1 flag that follows the check state; no partner box is cleared.
    ''' </summary>
    Private Sub CheckONAJ_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckONAJ.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckONAJ.Enabled = False Then Exit Sub
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteT(tNO)
        If CheckONAJ.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Teach(tNO).optONAJ = 0
        Else
            Teach(tNO).optONAJ = 1
        End If
        If Me.Visible Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Restores the default column widths, using the same base values grdNOKORISET falls back on
    ''' but also dividing by GSngSysFntHRatio. It then sets the grid font to size 6, stores that
    ''' size under SIZE/ViewNFont and refills the grid.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        grdNokori.Columns(1).Width = 820 / 15 / GSngSysFntHRatio '55
        grdNokori.Columns(2).Width = 380 / 15 / GSngSysFntHRatio '25
        grdNokori.Columns(3).Width = 380 / 15 / GSngSysFntHRatio '25
        grdNokori.Columns(4).Width = 780 / 15 / GSngSysFntHRatio '52
        grdNokori.Columns(5).Width = 660 / 15 / GSngSysFntHRatio '44
        grdNokori.Columns(6).Width = 780 / 15 / GSngSysFntHRatio '52
        ViewNFont = 6
        grdNokori.Font = NFontSize(grdNokori.Font, 6)
        SaveSetting(AppName:="ideaAI2026T", Section:="SIZE", Key:="ViewNFont", Setting:=CStr(ViewNFont))
        sSaveRegS()
        Call grdNOKORISET()
    End Sub

    ''' <summary>
    ''' Tag 0 shrinks the grid font and Tag 1 grows it, one step at a time within 3 to 15. Widths of
    ''' columns 1 to 6 scale by the new size over the old, so going from 6 to 7 turns a width of 55
    ''' into 55 × 7 / 6 ≈ 64; at a limit the size stays the same and the ratio is 1.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer
        Dim SSS As Integer
        Index = eventSender.Tag
        SSS = ViewNFont
        Select Case Index
            Case 0
                If ViewNFont > 3 Then
                    ViewNFont = ViewNFont - 1
                Else
                    ViewNFont = 3
                End If
            Case 1
                If ViewNFont < 15 Then
                    ViewNFont = ViewNFont + 1
                Else
                    ViewNFont = 15
                End If
        End Select
        SaveSetting(AppName:="ideaAI2026T", Section:="SIZE", Key:="ViewNFont", Setting:=CStr(ViewNFont))
        grdNokori.Font = NFontSize(grdNokori.Font, ViewNFont)
        grdNokori.Columns(1).Width = grdNokori.Columns(1).Width * ViewNFont / SSS
        grdNokori.Columns(2).Width = grdNokori.Columns(2).Width * ViewNFont / SSS
        grdNokori.Columns(3).Width = grdNokori.Columns(3).Width * ViewNFont / SSS
        grdNokori.Columns(4).Width = grdNokori.Columns(4).Width * ViewNFont / SSS
        grdNokori.Columns(5).Width = grdNokori.Columns(5).Width * ViewNFont / SSS
        grdNokori.Columns(6).Width = grdNokori.Columns(6).Width * ViewNFont / SSS
        ' DGVRowH is given the size number itself here, but grdNOKORISET, called last, sets the
        ' height again from the font's points.
        Call DGVRowH(grdNokori, ViewNFont)
        Call sSaveRegS()
        Call grdNOKORISET()
    End Sub

    ''' <summary>
    ''' sSaveRegS is called here and in grdNokori_Leave, so stored settings are written when the
    ''' grid loses focus as well as when the form closes.
    ''' </summary>
    Private Sub frmTeachS_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call sSaveRegS()
    End Sub

    Private Sub grdNokori_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdNokori.Leave
        Call sSaveRegS()
    End Sub


    ''' <summary>
    ''' Dividing the MouseButtons value by &amp;H100000 gives 1 for the left button, 2 for the right
    ''' and 4 for the middle. A press inside the box's height sets iMBDown, which PicJ_MouseUp
    ''' requires before acting, so a press that starts outside does nothing on release.
    ''' </summary>
    Private Sub PicJ_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles PicJ.MouseDown
        Dim Button As Integer = CInt(eventArgs.Button) \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If Y >= 0 And Y <= PicJ.Height Then iMBDown = 1
    End Sub
    Private Sub PicJ_MouseUp(eventSender As Object, eventArgs As MouseEventArgs) Handles PicJ.MouseUp
        Dim Button As Integer = CInt(eventArgs.Button) \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim C1 As Integer
        Dim C2 As Integer

        ' A right-button release returns without clearing iMBDown or repainting.
        If Button = 2 Then Exit Sub
        If Button = 1 Then
            C2 = 0
            If Y >= 0 And Y <= PicJ.Height Then
                If iMBDown = 1 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteT(tNO)
                    ' Maps Y to a period number among gintHour equal bands. With a height of 300
                    ' and gintHour 6 each band is 50, so Y = 120 gives Int(119 / 50) + 1 = 3; Y =
                    ' 0 gives Int(-0.02) + 1 = 0, which Math.Max raises to 1.
                    C1 = Math.Max(1, Int((Y - 1) / (PicJ.Height / gintHour)) + 1) '時限数をカウント
                    sKinseiCHGH(tNO, C1)
                End If
            End If
        End If
        ' iMBDown is cleared and the forms are repainted for any release other than the right
        ' button, including one outside the box.
        iMBDown = 0
        Call sfrmPaintALL()
        Me.BringToFront()
    End Sub
    ''' <summary>
    ''' Uses the same press tracking as PicJ, testing X against the box width.
    ''' </summary>
    Private Sub PicY_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles PicY.MouseDown
        Dim Button As Integer = CInt(eventArgs.Button) \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If X >= 0 And X <= PicY.Width Then iMBDown = 1
    End Sub
    Private Sub PicY_MouseUp(eventSender As Object, eventArgs As MouseEventArgs) Handles PicY.MouseUp
        Dim Button As Integer = CInt(eventArgs.Button) \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim C1 As Integer
        Dim C2 As Integer


        If Button = 2 Then Exit Sub
        If Button = 1 Then
            C2 = 0
            If X >= 0 And X <= PicY.Width Then
                If iMBDown = 1 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteT(tNO)
                    ' Maps X to a day among gintDay equal columns. A width of 500 with gintDay 5
                    ' gives 100 per day, so X = 250 gives Int(249 / 100) + 1 = 3, which is passed
                    ' to sKinseiCHGY.
                    C1 = Math.Max(1, Int((X - 1) / (PicY.Width / gintDay)) + 1)
                    sKinseiCHGY(tNO, C1)
                End If
            End If
        End If

        iMBDown = 0
        Call sfrmPaintALL()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Enter runs Text1JKN_Leave at once. Escape puts back the stored magnitude of optNJKN and
    ''' moves focus to CheckNJKN, which raises Text1JKN's Leave with the restored text. Either key
    ''' is turned into Chr(0) and marked handled, so it is not typed into the box.
    ''' </summary>
    Private Sub Text1JKN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1JKN.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            Call Text1JKN_Leave(Text1JKN, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            Text1JKN.Text = CStr(Math.Abs(Teach(tNO).optNJKN))
            KeyAscii = 0
            CheckNJKN.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handles Leave and is also called when Enter is pressed, so the number is checked once
    ''' the entry is finished rather than on every keystroke.
    ''' </summary>
    Private Sub Text1JKN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1JKN.Leave
        ' Nothing is checked until sFin is True.
        If (sFin = False) Then
            Exit Sub
        End If
        Text1JKN.Text = StrConv(Text1JKN.Text, VbStrConv.Narrow, 1041)
        ' Unlike CheckNJKN_Leave, this check does not depend on optNJKN being positive, and a
        ' valid entry is always stored as a positive value. With gintHour 6, "４" narrows to "4"
        ' and is stored as 4, while "6" is refused.
        If IsNumeric(Text1JKN.Text) = True Then
            If Val(Text1JKN.Text) > 0 And Val(Text1JKN.Text) < gintHour Then
                Teach(tNO).optNJKN = CInt(Val(Text1JKN.Text))
            Else
                MessageBox.Show(mdi2020.Instance,
                                "時限数は１日の時限数より少ない範囲で指定してください",
                                "入力エラー")
                Call Text_Sel(Text1JKN)
                Exit Sub
            End If
        Else
            MessageBox.Show(mdi2020.Instance,
                            "半角数字で入力してください",
                            "入力エラー")
            Call Text_Sel(Text1JKN)
            Exit Sub
        End If
        If Me.Visible Then Call sfrmPaintALLnMe(Me, False)
    End Sub
End Class
