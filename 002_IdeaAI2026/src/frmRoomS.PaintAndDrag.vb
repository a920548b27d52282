' Shows one room's settings and its day-by-period grid, and lets the user edit or inspect grid
' cells with the mouse. The paint routine reads the room number from lblRoom, copies that room's
' record into the name boxes, check boxes, radio buttons and frames, then redraws the grid
' pictures. Resize stores the window size, recomputes the font size and repaints. The Picture1
' mouse handlers share DwnFlg, the cell sizes pXX/pYY and rNO: mouse down arms DwnFlg, mouse move
' shows a tooltip for the hovered cell, and mouse up either toggles the cell's availability or
' opens teacher windows for lessons placed there. sFin is True only after a paint has run to its
' end, and Resize does nothing until then.
Partial Public Class frmRoomS
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
#End Region
    ''' <summary>
    ''' Called directly by Resize and MouseUp as well as for painting. Because of On Error Resume
    ''' Next, a failing statement is skipped and painting goes on, so sFin still ends True unless
    ''' the early room check exits.
    ''' </summary>
    Public Sub frmRoomS_Paint(ByVal eventSender As System.Object)
        sFin = False
        On Error Resume Next
        ' Val gives 0 for empty or non-numeric label text, so the check below exits with sFin left
        ' False and Resize stays inactive.
        rNO = Val(lblRoom.Text)
        If rNO = 0 Or rNO > gintRoom Then Exit Sub
        ' With room colours on, a stored colour of 0 gives Picture3 the system control colour
        ' rather than black.
        If gintRColorFlg > 0 Then
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            Command6.Enabled = True
            If Room(rNO).lngColor = 0 Then
                Picture3.BackColor = System.Drawing.SystemColors.Control
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            End If
        Else
            _txtName_0.ForeColor = System.Drawing.Color.Black
            _txtName_1.ForeColor = System.Drawing.Color.Black
            _txtName_2.ForeColor = System.Drawing.Color.Black
            Command6.Enabled = False
            Picture3.BackColor = System.Drawing.SystemColors.Control
        End If
        _txtName_0.Text = Trim(Room(rNO).strName)
        _txtName_1.Text = Trim(Room(rNO).strName1)
        _txtName_2.Text = Trim(Room(rNO).strName2)

        '2012/07/01
        CheckB_NoGakkouRenzoku.Enabled = False
        ' Each control is disabled while its state is loaded from the room record and enabled
        ' again afterwards; the radio buttons below follow the same pattern.
        CheckB_NoGakkouRenzoku.CheckState = IntState(Room(rNO).intNoGakkouRenzoku)
        CheckB_NoGakkouRenzoku.Enabled = True

        CheckB_NoGakunenRenzoku.Enabled = False
        CheckB_NoGakunenRenzoku.CheckState = IntState(Room(rNO).intNoGakunenRenzoku)
        CheckB_NoGakunenRenzoku.Enabled = True

        CheckB_RNoGakkouTime.Enabled = False
        CheckB_RNoGakkouTime.CheckState = IntState(Room(rNO).intRNoGakkouTime)
        CheckB_RNoGakkouTime.Enabled = True

        CheckB_RNoGakunenTime.Enabled = False
        CheckB_RNoGakunenTime.CheckState = IntState(Room(rNO).intRNoGakunenTime)
        CheckB_RNoGakunenTime.Enabled = True

        ' Only the magnitude selects the radio button: 0 clears both, 1 checks the Diff button, 2
        ' checks the Same button, and any other value leaves them as they were. The sign is used
        ' further down, where the panel is enabled only for positive values, so -2 checks Same but
        ' leaves the panel disabled.
        Select Case System.Math.Abs(Room(rNO).intRNoGakkouTime)
            Case 0
                RadioB_GNoDiffGakkouTime.Enabled = False
                RadioB_GNoDiffGakkouTime.Checked = False
                RadioB_GNoDiffGakkouTime.Enabled = True
                RadioB_GNoSameGakkouTime.Enabled = False
                RadioB_GNoSameGakkouTime.Checked = False
                RadioB_GNoSameGakkouTime.Enabled = True
            Case 1
                RadioB_GNoDiffGakkouTime.Enabled = False
                RadioB_GNoDiffGakkouTime.Checked = True
                RadioB_GNoDiffGakkouTime.Enabled = True
            Case 2
                RadioB_GNoSameGakkouTime.Enabled = False
                RadioB_GNoSameGakkouTime.Checked = True
                RadioB_GNoSameGakkouTime.Enabled = True
        End Select
        Select Case System.Math.Abs(Room(rNO).intRNoGakunenTime)
            Case 0
                RadioB_NoDiffGakunenTime.Enabled = False
                RadioB_NoDiffGakunenTime.Checked = False
                RadioB_NoDiffGakunenTime.Enabled = True
                RadioB_NoSameGakunenTime.Enabled = False
                RadioB_NoSameGakunenTime.Checked = False
                RadioB_NoSameGakunenTime.Enabled = True
            Case 1
                RadioB_NoDiffGakunenTime.Enabled = False
                RadioB_NoDiffGakunenTime.Checked = True
                RadioB_NoDiffGakunenTime.Enabled = True
            Case 2
                RadioB_NoSameGakunenTime.Enabled = False
                RadioB_NoSameGakunenTime.Checked = True
                RadioB_NoSameGakunenTime.Enabled = True
        End Select

        If Room(rNO).intRNoGakunenTime > 0 Then
            PanelNoGakunenTime.Enabled = True
        Else
            PanelNoGakunenTime.Enabled = False
        End If
        If Room(rNO).intRNoGakkouTime > 0 Then
            PanelNoGakkouTime.Enabled = True
        Else
            PanelNoGakkouTime.Enabled = False
        End If

        ' iLock packs two digits: tens give Lockflg and ones give JyuFLG. For example, iLock 11
        ' gives Lockflg 1 and JyuFLG 1, and 10 gives Lockflg 1 and JyuFLG 0.
        Lockflg = Int(Room(rNO).iLock / 10)
        JyuFLG = Room(rNO).iLock Mod 10
        Me.Text = "教室(施設)の詳細（" & Trim(Room(rNO).strName) & ")"

        _Text1_0.Text = Trim(Room(rNO).strZoku3)
        _Text1_2.Text = Trim(Room(rNO).strZoku2)
        Text2.Text = Room(rNO).intLEN
        ' Frame3 is shown only when JyuFLG is 1 and the room is unlocked. If it is locked, Frame3
        ' keeps whatever visibility it had before.
        If JyuFLG = 1 Then
            Command2.Text = "設定へ"
            Frame2.Visible = False
            If Lockflg = 0 Then
                Frame3.Visible = True
            End If
        Else
            Command2.Text = "手直しへ"
            Frame2.Visible = True
            Frame3.Visible = False
        End If
        If Lockflg = 1 Then
            comMODE.Text = "全て表示"
            TabControl1.Visible = False
        Else
            comMODE.Text = "上部を隠す"
            TabControl1.Visible = True
            If JyuFLG = 0 Then
                Frame2.Visible = True
            End If
        End If
        ' Command2 is usable only when at least one of the two lesson counts is positive.
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            Command2.Enabled = True
        Else
            Command2.Enabled = False
        End If
        sComb2Set(Combo2, Room(rNO).strZoku1)

        Picture1_Paint(Picture1)
        PictJ_Paint(PicJ)
        PictY_Paint(PicY)
        ' Example: ItteCount 3 with ItteCountMAX 5 enables both buttons. At ItteCount 5, or when
        ' ItteCountMAX is 0, Command10 is disabled.
        If ItteCount > 0 Then
            Command9.Enabled = True
        Else
            Command9.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command10.Enabled = False
        Else
            Command10.Enabled = True
        End If
        sFin = True
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Ignored until a full paint has set sFin, and while the form is minimized or disabled.
    ''' </summary>
    Private Sub frmRoomS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If sFin = False Then Exit Sub
        If (Me.WindowState = System.Windows.Forms.FormWindowState.Minimized) Or (Me.Enabled = False) Then
            Exit Sub
        End If
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then

            ' Width and height are converted from pixels to twips (15 per pixel) and saved with
            ' SaveSetting under ideaAI2026T/SIZE. This happens only in the Normal state, so a
            ' maximized size is never stored.
            ViewSXPic = 15 * Me.Width
            SaveSetting("ideaAI2026T", "SIZE", "ViewSXPic", ViewSXPic)

            ViewSYPic = 15 * Me.Height
            SaveSetting("ideaAI2026T", "SIZE", "ViewSYPic", ViewSYPic)
        End If

        ' The font size is the smaller of a width-based and a height-based fit per cell. Example:
        ' width 840 with gintDay 5 gives 12600/20/4.2/5 = 30, and height 400 with gintHour 6 gives
        ' 5960/20/2.5/6 ≈ 19.87, so fonSZ is 19.87 and fonSZW is 20.87.
        fonSZ = 15 * Picture1.Width / 20 / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
        fonSZW = fonSZ + 1
        frmRoomS_Paint(Me)
    End Sub

    Private Sub PicJ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseDown
        ' MouseButtons values divided by &H100000 give 1 for left, 2 for right and 4 for middle;
        ' MouseUp relies on this for its Button = 1 test.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' iMBDown is set only for presses inside PicJ's vertical extent.
        If Y >= 0 And Y <= PicJ.Height Then
            iMBDown = 1
        End If
    End Sub

    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' Arms Picture1_MouseUp, which acts only while DwnFlg is 1 and clears it.
        DwnFlg = 1
    End Sub

    ''' <summary>
    ''' Re-entry guard for MouseMove. It is set before the lookups and cleared on every exit path
    ''' after that point.
    ''' </summary>
    Dim po As Boolean
    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If po = True Then Exit Sub
        ' Zero cell sizes mean the grid has not been laid out yet; exiting here also avoids
        ' dividing by zero below.
        If pXX = 0 Or pYY = 0 Then Exit Sub
        If pXX = 0 Or pYY = 0 Then Exit Sub
        po = True
        Dim rNO As Integer
        Dim jNo2 As Integer
        Dim i As Integer
        Dim k As Integer
        Dim tNo As Integer
        Dim iMOJI As String
        Dim ipp As Integer
        Dim cRET As Integer

        Dim intX As Integer
        Dim intY As Integer

        ' Cells are 1-based. Example: X 130 with pXX 60 gives Int(2.17)+1 = column 3.
        intX = Int(X / pXX) + 1
        intY = Int(Y / pYY) + 1

        ' A local copy is used because the lesson lookups below overwrite rNO, and this leaves the
        ' form's own room number untouched.
        rNO = Me.rNO


        If intX > gintDay Or intY > gintHour Or intX <= 0 Or intY <= 0 Then
            po = False
            Exit Sub
        End If
        If rNO > gintRoom Then
            ToolTip1.SetToolTip(Picture1, "")
            po = False
            Exit Sub
        End If
        ' IntNumZero counts the entries in the cell; with 3 entries the suffix reads "、ほか2".
        If InRoom2020(rNO).DDHH(intX)(intY).IntNumZero > 1 Then
            iMOJI = "、ほか" & InRoom2020(rNO).DDHH(intX)(intY).IntNumZero - 1
        Else
            iMOJI = ""
        End If
        ' Only the first entry in the cell drives the tooltip. intHOPT 0 clears it, values below
        ' 29 index JUGYO through its CRLT(0) row, and higher values index Sentaku.
        If InRoom2020(rNO).DDHH(intX)(intY).IntNKJH_AR(1).intHOPT = 0 Then
            ToolTip1.SetToolTip(Picture1, "")
        ElseIf InRoom2020(rNO).DDHH(intX)(intY).IntNKJH_AR(1).intHOPT < 29 Then
            jNo2 = InRoom2020(rNO).DDHH(intX)(intY).IntNKJH_AR(1).intNum
            cRET = JUGYO(jNo2).CRLT(0).intC
            rNO = JUGYO(jNo2).CRLT(0).intR
            ipp = JUGYO(jNo2).CRLT(0).intL
            tNo = JUGYO(jNo2).CRLT(0).intT
            i = 0
            ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(tNo).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(cRET).strName) & "、科目:" & Trim(Lesson(ipp).strName) & iMOJI)
        Else
            i = InRoom2020(rNO).DDHH(intX)(intY).IntNKJH_AR(1).intNum
            cRET = Sentaku(i).CRLT(1).intC
            ipp = Sentaku(i).CRLT(1).intL
            tNo = Sentaku(i).CRLT(1).intT
            jNo2 = 0
            ' Looks for the Sentaku row whose jFlg has "○" at position intKnum and whose room is
            ' this room. If none matches, the row 1 values read above are used.
            For k = 1 To Sentaku(i).intCRLTMAX
                If Mid$(Sentaku(i).CRLT(k).jFlg, InRoom2020(rNO).DDHH(intX)(intY).IntNKJH_AR(1).intKnum, 1) = "○" And rNO = Sentaku(i).CRLT(k).intR Then
                    cRET = Sentaku(i).CRLT(k).intC
                    rNO = Sentaku(i).CRLT(k).intR
                    ipp = Sentaku(i).CRLT(k).intL
                    tNo = Sentaku(i).CRLT(k).intT
                    Exit For
                End If
            Next
            ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(tNo).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(cRET).strName) & "、科目:" & Trim(Sentaku(i).strName) & "(" & Trim(Lesson(ipp).strName) & ")" & iMOJI)
        End If
        po = False
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        ' Clicks are refused when the room is locked and JyuFLG is 0.
        If Lockflg = 1 And JyuFLG = 0 Then Exit Sub

        If DwnFlg = 0 Then Exit Sub
        If pXX = 0 Or pYY = 0 Then Exit Sub

        Dim jNo2 As Integer
        Dim i As Integer
        Dim nn As Integer
        Dim tNo As Integer
        Dim dNh As Integer
        Dim ix As Integer
        Dim iy As Integer
        dNh = 0
        ' DwnFlg is cleared before the range check, so a release outside the grid still disarms
        ' it.
        DwnFlg = 0
        On Error Resume Next
        ix = Int(X / pXX) + 1
        iy = Int(Y / pYY) + 1
        If ix > gintDay Or iy > gintHour Or ix <= 0 Or iy <= 0 Then
            Exit Sub
        End If
        ' Only a left release does anything; every other button also skips the repaint at the end.
        If Button = 1 Then
            If JyuFLG = 0 Then
                ' The counters are incremented and sItteR is called before the cell changes, even
                ' if the confirmation below is later cancelled.
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteR(rNO)
                ' Toggles the cell. A zero value is restored from the gintKihon default and skips
                ' straight to drawing. A nonzero value is set to 0, after confirmation when
                ' lessons are placed there; on Cancel the value is unchanged.
                If Room(rNO).iOPT.iNM(ix, iy) Then
                Else
                    Room(rNO).iOPT.iNM(ix, iy) = gintKihon.iNM(ix, iy)
                    GoTo a10
                End If
                If InRoom2020(rNO).DDHH(ix)(iy).IntNumZero > 0 Then
                    If MessageBox.Show(mdi2020.Instance, "この時間に配置されている授業を残り駒にして変更しますか？", "確認", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                        Room(rNO).iOPT.iNM(ix, iy) = 0
                        ' RsjOut is called only after the user confirms, once the cell value is
                        ' already 0.
                        RsjOut(rNO, ix, iy, 2)
                    End If
                Else
                    Room(rNO).iOPT.iNM(ix, iy) = 0
                End If
a10:
                ' Redraws just this cell into Picture1's bitmap, inset by 5% of the cell size.
                ' Example: pXX 60 and ix 3 start at x = 120 + 3 = 123.
                Dim grPic1 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)
                PRcaMaker(ClsO(Room(rNO).iOPT.iNM(ix, iy)), grPic1, (pXX * (ix - 1)) + (pXX * 0.05F), (pYY * (iy - 1)) + (pYY * 0.05F), pX, pY)
                grPic1.Dispose()
                i = rNO
                frmRoomS_Paint(Me)
                ' PreventDoublePainted stops sfrmPaintALLnMe from being re-entered while it is
                ' already repainting.
                If Not PreventDoublePainted Then
                    PreventDoublePainted = True
                    sfrmPaintALLnMe(Me, False)
                    PreventDoublePainted = False
                End If
            Else
                ' Outside edit mode, a click opens teacher windows for the lessons in the cell:
                ' gintRENDO 1 opens them without asking, and any other value asks first.
                If InRoom2020(rNO).DDHH(ix)(iy).IntNumZero > 0 Then
                    If gintRENDO <> 1 Then
                        If MessageBox.Show(mdi2020.Instance, "クリックした授業の先生ウインドウを開きますか？", "表示の連動指定", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                            For nn = 1 To InRoom2020(rNO).DDHH(ix)(iy).IntNumZero
                                Select Case InRoom2020(rNO).DDHH(ix)(iy).IntNKJH_AR(nn).intHOPT
                                    ' intHOPT 10–13 and 20–23 open the single JUGYO teacher, and
                                    ' 30–33 and 40–43 open every teacher of the Sentaku group;
                                    ' other values are ignored. dNh remembers only the previous
                                    ' group, so only consecutive repeats of a group are skipped.
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        tNo = JUGYO(InRoom2020(rNO).DDHH(ix)(iy).IntNKJH_AR(nn).intNum).CRLT(0).intT
                                        sTeachShow(tNo)
                                    Case 30, 31, 32, 33
                                        i = InRoom2020(rNO).DDHH(ix)(iy).IntNKJH_AR(nn).intNum
                                        If i <> dNh Then
                                            dNh = i
                                            For jNo2 = 1 To Sentaku(i).intCRLTMAX
                                                tNo = Sentaku(i).CRLT(jNo2).intT
                                                sTeachShow(tNo)
                                            Next
                                        End If
                                    Case 40, 41, 42, 43
                                        i = InRoom2020(rNO).DDHH(ix)(iy).IntNKJH_AR(nn).intNum
                                        If i <> dNh Then
                                            dNh = i
                                            For jNo2 = 1 To Sentaku(i).intCRLTMAX
                                                tNo = Sentaku(i).CRLT(jNo2).intT
                                                sTeachShow(tNo)
                                            Next
                                        End If
                                End Select

                            Next
                        End If
                    End If

                    If gintRENDO = 1 Then
                        For nn = 1 To InRoom2020(rNO).DDHH(ix)(iy).IntNumZero
                            Select Case InRoom2020(rNO).DDHH(ix)(iy).IntNKJH_AR(nn).intHOPT
                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                    tNo = JUGYO(InRoom2020(rNO).DDHH(ix)(iy).IntNKJH_AR(nn).intNum).CRLT(0).intT
                                    sTeachShow(tNo)
                                Case 30, 31, 32, 33
                                    i = InRoom2020(rNO).DDHH(ix)(iy).IntNKJH_AR(nn).intNum
                                    If i <> dNh Then
                                        dNh = i
                                        For jNo2 = 1 To Sentaku(i).intCRLTMAX
                                            tNo = Sentaku(i).CRLT(jNo2).intT
                                            sTeachShow(tNo)
                                        Next
                                    End If
                                Case 40, 41, 42, 43
                                    i = InRoom2020(rNO).DDHH(ix)(iy).IntNKJH_AR(nn).intNum
                                    If i <> dNh Then
                                        dNh = i
                                        For jNo2 = 1 To Sentaku(i).intCRLTMAX
                                            tNo = Sentaku(i).CRLT(jNo2).intT
                                            sTeachShow(tNo)
                                        Next
                                    End If
                            End Select
                        Next
                    End If
                End If
            End If
            ' Repaints after either left-click branch, then DoEvents lets pending window messages
            ' from the opened windows run.
            frmRoomS_Paint(Me)
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

End Class
