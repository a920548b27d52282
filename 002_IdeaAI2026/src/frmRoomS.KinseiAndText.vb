' Draws one room's weekly timetable grid onto Picture1 and handles edits to that room's names, two
' attribute fields, capacity and per-day availability. The room is chosen by rNO. Each edit checks
' whether the value really changed, then bumps the ItteModosi counters and calls sItteR(rNO)
' before overwriting Define.Room(rNO), so the snapshot holds the old value. After an edit,
' frmRoomS_Paint repaints this form and sfrmPaintALLnMe repaints the others, with
' PreventDoublePainted guarding against re-entry. A mouse-down on PicY sets iMBDown, and the
' mouse-up handlers act only while it is 1, then clear it.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Class frmRoomS
    Inherits System.Windows.Forms.Form

''' <summary>
''' Fills one cell per day column (DH, along x) and hour row (TI, along y) on Picture1.Image, then
''' layers mask marks, the undo-view outline, lesson text and the head count on top.
''' </summary>
Public Sub Picture1_Paint(eventSender As object)
    Dim TI As Integer
    Dim DH As Integer
    Dim KAMO As Integer
    Dim GKH As Integer
    Dim PLfX As Single
    Dim PLfY As Single
    Dim CSW As Integer
    Dim GKN As Integer
    Dim GYM As Integer
    Dim JUS As String
    Dim JXX As Single
    Dim JXY As Single
    Dim THK As Single
    Dim g As Graphics
    Dim CTXX As Object

    THK = 2 '行番号　境界線太さ固定
    ' pX/pY are the filled size (91% and 82% of a cell), while pXX/pYY are the full cell pitch, so
    ' the 5% origin offset leaves a gap between neighbouring cells.
    pX = Picture1.Width / Define.gintDay * 0.91
    pXX = Picture1.ClientSize.Width / Define.gintDay
    pY = Picture1.Height / Define.gintHour * 0.82 '14時間数
    pYY = Picture1.ClientSize.Height / Define.gintHour

    ' fonSZ is the font size used for cell text, and fonSZW (half a row in pixels) is the vertical
    ' offset of the second text line.
    fonSZ = pY / 2 / 1.333F
    fonSZW = pY / 2

    ' The picture is cleared before a Graphics is taken from its image; that Graphics must be
    ' disposed after the loop.
    FandS.ClsP(Picture1)
    g = Graphics.FromImage(Picture1.Image)

    Picture1.Font = FandS.CFontSize(Picture1.Font, fonSZ)
    For DH = 1 To Define.gintDay    '１－7
        PLfX = pXX * (DH - 1) + pXX * 0.05F
        For TI = 1 To Define.gintHour   '1-14
            PLfY = pYY * (TI - 1) + pYY * 0.05F
            ' The room's option value picks the fill colour by default; when JyuFLG = 1, the first
            ' lesson entry's intHOPT may replace it, and GYM carries a 1 or 2 group into
            ' sItteModosiTZN.
            GKH = Define.Room(rNO).iOPT.iNM(DH, TI)
            GYM = 0
            GKN = Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNumZero '数字入れた人数
            If JyuFLG = 1 Then
                ' intHOPT 0–9 keeps the option colour; for example, 31 gives colour 59 with GYM 2,
                ' and 90 gives colour 41 with GYM left at 0.
                Select Case Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intHOPT
                    Case 0, 1, 2, 3
                    Case 4, 5, 6, 7, 8, 9
                    Case 10
                        GKH = 2
                        GYM = 1
                    Case 11, 12, 13
                        GKH = 58
                        GYM = 1
                    Case 20
                        GKH = 6
                        GYM = 1
                    Case 21, 22, 23
                        GKH = 62
                        GYM = 1
                    Case 30
                        GKH = 3
                        GYM = 2
                    Case 31, 32, 33
                        GKH = 59
                        GYM = 2
                    Case 40
                        GKH = 4
                        GYM = 2
                    Case 41, 42, 43
                        GKH = 60
                        GYM = 2
                    Case 90, 91
                        GKH = 41
                    Case 99
                        GKH = 49
                End Select
            End If
            FandS.PRcaMaker(Define.ClsO(GKH), g, PLfX, PLfY, pX, pY)

            If JyuFLG = 1 Then
                ' Red marks: one diagonal when the global mask is enabled (element (0,0) non-zero)
                ' and this cell is positive, the opposite diagonal for the teacher check, and a
                ' horizontal midline for the class or lesson check; both of those draw the same
                ' line.
                If Define.gintMASK.iNM(0, 0) <> 0 And Define.gintMASK.iNM(DH, TI) > 0 Then
                    FandS.POLNMaker(g, PLfX, PLfY, PLfX + pX + 1, PLfY + pY + 1, RGB(255, 0, 0), THK)
                End If
                If AIgogo.fTeachMASKCheck(Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intNum, Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intHOPT, Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intKnum) <> 0 Then
                    FandS.POLNMaker(g, PLfX + pX + 1, PLfY, PLfX, PLfY + pY + 1, RGB(255, 0, 0), THK)
                End If
                If AIgogo.fClassMASKCheck(Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intNum, Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intHOPT, Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intKnum) <> 0 Then
                    FandS.POLNMaker(g, PLfX + pX + 1, PLfY + pY / 2, PLfX, PLfY + pY / 2, RGB(255, 0, 0), THK)
                End If
                If AIgogo.fLessonMASKCheck(Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intNum, Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intHOPT, Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intKnum) <> 0 Then
                    FandS.POLNMaker(g, PLfX + pX + 1, PLfY + pY / 2, PLfX, PLfY + pY / 2, RGB(255, 0, 0), THK)
                End If
            End If

            ' CSW first holds the sItteModosiTZN result; further down it is reused as the lesson
            ' index for the name lookups.
            KAMO = Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intNum
            CSW = ItteModosi.sItteModosiTZN(GYM, KAMO, 0, DH, TI, False, 0) 'ItteViewの「乎」をセット
            ' A blue outline shows only while the undo view is active and the call above returned
            ' a positive value.
            If ItteModosi.gintItteView > 0 And CSW > 0 Then
                FandS.PRLNMaker(g, PLfX, PLfY - 1.4F, PLfX + pX + 1, PLfY + pY + 1, RGB(0, 0, 255), THK)
            End If

            If JyuFLG = 1 Then
                ' intHOPT above 29 takes its text from fstrSSName and picPrnSentakuT; lower values
                ' show the lesson and teacher names of JUGYO(CSW).CRLT(0), each coloured only when
                ' its colour flag is non-zero.
                If Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intHOPT > 29 Then
                    CSW = Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intNum
                    If Define.gintSColorFlg = 0 Then
                        Picture1.ForeColor = Color.Black
                    Else
                        Picture1.ForeColor = ColorTranslator.FromOle(Define.Sentaku(CSW).lngColor)
                    End If
                    JXX = pXX * (DH - 1) + pXX * 0.05F
                    JXY = pYY * (TI - 1) + pYY * 0.05F
                    FandS.GRPDrawstring(MainAndSub.fstrSSName(CShort(CSW), Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intJnum, 0, 0, CShort(rNO)), g, Picture1.Font, Picture1.ForeColor, JXX, JXY)
                    JXX = pXX * (DH - 1) + pXX * 0.05F
                    JXY = pYY * (TI - 1) + pYY * 0.05F + fonSZW
                    colorSet.picPrnSentakuT(Picture1, CSW, Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intJnum, 2, rNO, Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intKnum, JXX, JXY, g)
                Else
                    CSW = Define2.InRoom2020(rNO).DDHH(DH)(TI).IntNKJH_AR(1).intNum
                    JXX = pXX * (DH - 1) + pXX * 0.05F
                    JXY = pYY * (TI - 1) + pYY * 0.05F
                    If Define.gintLColorFlg = 0 Then
                        Picture1.ForeColor = Color.Black
                    Else
                        Picture1.ForeColor = ColorTranslator.FromOle(Define.Lesson(Define.JUGYO(CSW).CRLT(0).intL).lngColor)
                    End If
                    FandS.GRPDrawstring(Trim(Define.Lesson(Define.JUGYO(CSW).CRLT(0).intL).strName), g, Picture1.Font, Picture1.ForeColor, JXX, JXY)
                    JXX = pXX * (DH - 1) + pXX * 0.05F
                    JXY = pYY * (TI - 1) + pYY * 0.05F + fonSZW
                    If Define.gintTColorFlg = 0 Then
                        Picture1.ForeColor = Color.Black
                    Else
                        Picture1.ForeColor = ColorTranslator.FromOle(Define.Teach(Define.JUGYO(CSW).CRLT(0).intT).lngColor)
                    End If
                    FandS.GRPDrawstring(Trim(Define.Teach(Define.JUGYO(CSW).CRLT(0).intT).strName), g, Picture1.Font, Picture1.ForeColor, JXX, JXY)
                End If
                ' Black is restored so that the count text, and the next cell's defaults, do not
                ' inherit a lesson colour.
                Picture1.ForeColor = Color.Black
                ' With style 0, the count is drawn right-aligned in two characters at 60% size
                ' near the cell's right edge; for example, GKN 7 gives " 7". The shared
                ' Picture1.Font is put back afterwards because every later cell uses it.
                If GKN > 1 And Define.gintOPTDBLV = 0 Then
                    CTXX = fonSZ
                    JXX = pXX * DH - fonSZW * 2
                    JXY = pYY * (TI - 1) + fonSZW
                    Picture1.Font = FandS.CFontSize(Picture1.Font, CTXX * 0.6)

                    FandS.GRPDrawstring(VB.Right("  " & GKN, 2), g, Picture1.Font, Picture1.ForeColor, JXX, JXY)
                    Picture1.Font = FandS.CFontSize(Picture1.Font, CTXX)
                End If

                If GKN > 1 And Define.gintOPTDBLV = 1 Then
                    ' With style 1, one-pixel black strips along the right and bottom edges mark a
                    ' shared cell, and counts above 20 (the capacity ceiling enforced in
                    ' Text2_Leave) show as "*".
                    FandS.PRFLMaker(g, PLfX + pX, PLfY, PLfX + pX + 1, PLfY + pY + 1, RGB(0, 0, 0))
                    FandS.PRFLMaker(g, PLfX, PLfY + pY, PLfX + pX + 1, PLfY + pY + 1, RGB(0, 0, 0))
                    JUS = CDbl(Trim(GKN))
                    If GKN > 20 Then JUS = "*"
                    JXX = pXX * DH - fonSZW
                    JXY = pYY * (TI - 1) + fonSZW
                    Picture1.ForeColor = Color.Black
                    FandS.GRPDrawstring(JUS, g, Picture1.Font, Picture1.ForeColor, JXX, JXY)
                End If
            End If
        Next
    Next
    g.Dispose()

End Sub

''' <summary>
''' Paints a swatch: the sender's Tag is the colour index, filled over its whole client area.
''' </summary>
Private Sub Picture2_Paint(eventSender As object)
    Dim JGY As Integer
    Dim g As Graphics
    JGY = eventSender.Tag
    FandS.ClsP(eventSender)

    g = Graphics.FromImage(eventSender.Image)
    FandS.PRcaMaker(Define.ClsO(JGY), g, 0, 0, eventSender.ClientRectangle.Width, eventSender.ClientRectangle.Height)
    g.Dispose()

End Sub

Private Sub PicY_MouseDown(eventSender As object, eventArgs As MouseEventArgs) Handles PicY.MouseDown
    ' Dividing by &H100000 maps MouseButtons.Left (&H100000) to 1 and Right (&H200000) to 2, which
    ' are the codes the mouse-up handlers test.
    Dim iButton As Integer = eventArgs.Button \ &H100000
    Dim iShift As Integer = Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
    Dim x As Single = eventArgs.X
    Dim y As Single = eventArgs.Y
    ' Only x is checked, and any qualifying press arms iMBDown for a following mouse-up.
    If x >= 0 And x <= 15 * PicY.Width Then
        iMBDown = 1
    End If
End Sub

Private Sub Text1_KeyPress(eventSender As object, eventArgs As KeyPressEventArgs)
    Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
    Dim Index As Integer = eventSender.Tag
    ' Enter commits through Text1_Leave, then moves focus by the Tag index; the key is then
    ' consumed.
    If KeyAscii = 13 Then
        Text1_Leave(eventSender, New EventArgs())
        KeyAscii = 0
        Select Case Index
            Case 0
                Combo2.Focus()
            Case 1
                _Text1_2.Focus()
            Case 2
                Command4.Focus()
        End Select
    ElseIf KeyAscii = 34 Then
        ' A typed double quote becomes a single quote, so the stored text never receives a double
        ' quote from the keyboard.
        KeyAscii = 39
    ElseIf KeyAscii = -32408 Then
        KeyAscii = -32410
    End If
    ' A zeroed key becomes Chr(0), and Handled stops it from being inserted.
    eventArgs.KeyChar = Chr(KeyAscii)
    If KeyAscii = 0 Then
        eventArgs.Handled = True
    End If
End Sub

Private Sub Text1_Leave(eventSender As object, eventArgs As EventArgs)
    Dim Index As Integer = eventSender.Tag

    ' Errors in the rest of the handler are skipped silently; Tag 1 has no case, so that box only
    ' triggers the repaint.
    On Error Resume Next
    Select Case Index
        Case 0
            ' Comparing first means that tabbing through an unchanged box creates no undo step or
            ' counter increment.
            If Define.Room(rNO).strZoku3 <> _Text1_0.Text Then
                ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                ItteModosi.sItteR(rNO)
                Define.Room(rNO).strZoku3 = _Text1_0.Text
            End If
        Case 2
            If Define.Room(rNO).strZoku2 <> _Text1_2.Text Then
                ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                ItteModosi.sItteR(rNO)
                Define.Room(rNO).strZoku2 = _Text1_2.Text
            End If
    End Select

    frmRoomS_Paint(Me)
    ' The flag stops sfrmPaintALLnMe from re-entering while it repaints the other forms.
    If PreventDoublePainted = False Then
        PreventDoublePainted = True
        MainAndSub.sfrmPaintALLnMe(Me, False)
        PreventDoublePainted = False
    End If
    Me.BringToFront()
End Sub

Private Sub Text2_KeyPress(eventSender As object, eventArgs As KeyPressEventArgs) Handles Text2.KeyPress
    Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
    On Error Resume Next
    If KeyAscii = 13 Then
        Text2_Leave(Text2, New EventArgs())
        KeyAscii = 0

        ' Focus moves on only when the value is 1–20; otherwise it stays in Text2 after the error
        ' message from Text2_Leave.
        If Val(Text2.Text) > 0 And Val(Text2.Text) < 21 Then
            _Text1_0.Focus()
        Else
            Text2.Focus()
        End If
    Else
        If KeyAscii = 34 Then
            KeyAscii = 39
        Else
            If KeyAscii = -32408 Then
                KeyAscii = -32410
            End If
        End If
    End If

    eventArgs.KeyChar = Chr(KeyAscii)
    If KeyAscii = 0 Then
        eventArgs.Handled = True
    End If

End Sub

Private Sub Text2_Leave(eventSender As object, eventArgs As EventArgs) Handles Text2.Leave
    ' The conversion to half-width with Japanese locale 1041 turns full-width digits such as "１２"
    ' into "12" before IsNumeric and Val.
    If Text2.Text <> "" Then Text2.Text = StrConv(Text2.Text, VbStrConv.Narrow, 1041)
    ' Non-numeric or out-of-range input leaves intLEN unchanged, reselects the text and returns
    ' without repainting.
    If IsNumeric(Text2.Text) Then
        If Val(Text2.Text) > 0 And Val(Text2.Text) < 21 Then
        Else
            MessageBox.Show(mdi2020.Instance, "同時収容数は１～２０で指定してください。通常のホームルームでは「１」を指定してください。")
            MainAndSub.Text_Sel(Text2)
            Exit Sub
        End If
    Else
        MessageBox.Show(mdi2020.Instance, "同時収容数は数字で入力してください")
        MainAndSub.Text_Sel(Text2)
        Exit Sub
    End If
    If Define.Room(rNO).intLEN <> Val(Text2.Text) Then
        ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
        ItteModosi.ItteCount = ItteModosi.ItteCount + 1
        ItteModosi.sItteR(rNO)
        Define.Room(rNO).intLEN = Val(Text2.Text)
    End If

    frmRoomS_Paint(Me)
    ' Only the capacity edit calls AllSJ_PrepareAI; the name and attribute edits do not.
    AI2020.AllSJ_PrepareAI()
    If PreventDoublePainted = False Then
        PreventDoublePainted = True
        MainAndSub.sfrmPaintALLnMe(Me, False)
        PreventDoublePainted = False
    End If
    Me.BringToFront()
End Sub

Private Sub txtName_KeyPress(eventSender As object, eventArgs As KeyPressEventArgs)
    Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
    Dim Index As Integer = eventSender.Tag

    ' Enter chains focus from the full name to short name 1, then short name 2, then the capacity
    ' box.
    If KeyAscii = 13 Then
        txtName_Leave(eventSender, New EventArgs())
        KeyAscii = 0
        Select Case Index
            Case 0
                _txtName_1.Focus()
            Case 1
                _txtName_2.Focus()
            Case 2
                Text2.Focus()
        End Select

    ElseIf KeyAscii = 34 Then
        KeyAscii = 39
    ElseIf KeyAscii = -32408 Then
        KeyAscii = -32410
    End If

    eventArgs.KeyChar = Chr(KeyAscii)
    If KeyAscii = 0 Then
        eventArgs.Handled = True
    End If
End Sub

Private Sub txtName_Leave(eventSender As object, eventArgs As EventArgs)
    Dim Index As Integer = eventSender.Tag

    Dim TXT As String
    Dim RR As Integer

    ' With no room selected (rNO ≤ 0), nothing is compared or stored.
    If rNO <= 0 Then Exit Sub

    Select Case Index
        Case 0
            If Trim(_txtName_0.Text) <> Trim(Define.Room(rNO).strName) Then
                ' TXT keeps the old full name so the short names can be tested against what was
                ' derived from it.
                TXT = Trim(Define.Room(rNO).strName)
                ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                ItteModosi.sItteR(rNO)
                _txtName_0.Text = Trim(_txtName_0.Text)
                Define.Room(rNO).strName = Trim(_txtName_0.Text)

                ' Short name 1 is regenerated only if it looks uncustomised: empty, "新規", equal to
                ' the old name, or equal to the old name's fsMTrim form padded and cut to four
                ' characters (for example "ABCDEF" gives "ABCD"). Short name 2 is tested only
                ' inside this branch, against half-width forms. Both regenerations share the
                ' single snapshot taken above.
                If _txtName_1.Text = "" Or _txtName_1.Text = "新規" Or _txtName_1.Text = TXT OrElse _txtName_1.Text = Trim(VB.Left(MainAndSub.fsMTrim(TXT) & "    ", 4)) Then
                    _txtName_1.Text = Trim(VB.Left(MainAndSub.fsMTrim(_txtName_0.Text) & "    ", 4))
                    Define.Room(rNO).strName1 = Trim(_txtName_1.Text)
                    If _txtName_2.Text = "" Or _txtName_2.Text = "新規" Or _txtName_2.Text = StrConv(TXT, VbStrConv.Narrow, 1041) OrElse _txtName_2.Text = StrConv(Trim(VB.Left(MainAndSub.fsMTrim(TXT) & "    ", 4)), VbStrConv.Narrow, 1041) Then
                        _txtName_2.Text = StrConv(_txtName_1.Text, VbStrConv.Narrow, 1041)
                        Define.Room(rNO).strName2 = Trim(_txtName_2.Text)
                    End If
                End If
            End If
        Case 1
            If Trim(_txtName_1.Text) <> Trim(Define.Room(rNO).strName1) Then
                ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                ItteModosi.sItteR(rNO)
                _txtName_1.Text = Trim(_txtName_1.Text)
                Define.Room(rNO).strName1 = Trim(_txtName_1.Text)
            End If
        Case 2
            If Trim(_txtName_2.Text) <> Trim(Define.Room(rNO).strName2) Then
                ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                ItteModosi.sItteR(rNO)
                _txtName_2.Text = Trim(_txtName_2.Text)
                Define.Room(rNO).strName2 = Trim(_txtName_2.Text)
            End If
    End Select
    RR = rNO
    ' The room overview form is repainted only when gRoomAFLG is 1.
    If Define.gRoomAFLG = 1 Then frmRoomA.Instance.frmRoomA_Paint(frmRoomA.Instance)
End Sub

Private Sub PicJ_MouseUp(eventSender As object, eventArgs As MouseEventArgs) Handles PicJ.MouseUp
    Dim Button As Integer = eventArgs.Button \ &H100000
    Dim Shift As Integer = Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
    Dim x As Single = eventArgs.X
    Dim y As Single = eventArgs.Y
    Dim DH As Integer

    ' A right-button release returns before iMBDown is cleared or anything is repainted.
    If Button = 2 Then '右
        Exit Sub
    End If

    If Button = 1 Then '左
        Dim TI As Integer
        TI = 0
        ' Acting requires the y range and an armed iMBDown; the undo snapshot comes before
        ' sJyugyoCHGH changes the room.
        If y >= 0 And y <= PicJ.Height And iMBDown = 1 Then
            ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
            ItteModosi.ItteCount = ItteModosi.ItteCount + 1
            ItteModosi.sItteR(rNO)
            ' The row comes from y; for example, with a height of 280 and 14 hours each row is 20
            ' pixels, so y = 45 gives Int(44/20)+1 = 3. At y = 0, Int(-0.05) is -1, so Max clamps
            ' the row to 1.
            DH = Math.Max(1, Int((y - 1) / (PicJ.Height / Define.gintHour)) + 1)
            sJyugyoCHGH(rNO, DH)
        End If
    End If
    ' The flag is cleared on every non-right release, whether or not a change was made.
    iMBDown = 0
    frmRoomS_Paint(Me)
    If PreventDoublePainted = False Then
        PreventDoublePainted = True
        MainAndSub.sfrmPaintALLnMe(Me, False)
        PreventDoublePainted = False
    End If
    Me.BringToFront()
End Sub

Private Sub PicY_MouseUp(eventSender As object, eventArgs As MouseEventArgs) Handles PicY.MouseUp
    Dim Button As Integer = eventArgs.Button \ &H100000
    Dim Shift As Integer = Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
    Dim x As Single = eventArgs.X
    Dim y As Single = eventArgs.Y
    Dim DH As Integer

    If Button = 2 Then '右
        Exit Sub
    End If

    If Button = 1 Then '左
        Dim TI As Integer
        TI = 0
        If x >= 0 And x <= PicY.Width And iMBDown = 1 Then
            ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
            ItteModosi.ItteCount = ItteModosi.ItteCount + 1
            ItteModosi.sItteR(rNO)
            ' The column comes from x; for example, with a width of 350 and 7 days each column is
            ' 50 pixels, so x = 120 gives Int(119/50)+1 = 3.
            DH = Math.Max(1, Int((x - 1) / (PicY.Width / Define.gintDay)) + 1)
            sJyugyoCHGY(rNO, DH)
        End If
    End If
    iMBDown = 0
    frmRoomS_Paint(Me)
    If PreventDoublePainted = False Then
        PreventDoublePainted = True
        MainAndSub.sfrmPaintALLnMe(Me, False)
        PreventDoublePainted = False
    End If
    Me.BringToFront()
End Sub

''' <summary>
''' Toggles one day of room RR between the base pattern gintKihon and cleared. The first click
''' copies the base pattern; when the day already matches it, the day is cleared instead.
''' </summary>
Private Sub sJyugyoCHGY(ByRef RR As Integer, ByRef iD As Integer)
    Dim TI As Integer
    Dim SW As Integer = 0
    For TI = 1 To Define.gintHour
        ' A single differing hour sets SW = 1, which means the base pattern gets copied in.
        If Define.Room(RR).iOPT.iNM(iD, TI) <> Define.gintKihon.iNM(iD, TI) Then
            SW = 1
            Exit For
        End If
    Next
    If SW = 0 Then 'Now Kihon with gBuffer
        For TI = 1 To Define.gintHour
            ' Hours with no lessons are zeroed. Hours with lessons are zeroed only for intHOPT
            ' 10–13 or 30–33, each followed by RsjOut(RR, iD, TI, 2); other lesson hours keep
            ' their value.
            If Define2.InRoom2020(RR).DDHH(iD)(TI).IntNumZero > 0 Then 'Exist Lesson
                Select Case Define2.InRoom2020(RR).DDHH(iD)(TI).IntNKJH_AR(1).intHOPT
                    Case 10, 11, 12, 13, 30, 31, 32, 33 'course Change 2,58,59
                        Define.Room(RR).iOPT.iNM(iD, TI) = 0
                        AIgogo.RsjOut(RR, iD, TI, 2)
                End Select
            Else
                Define.Room(RR).iOPT.iNM(iD, TI) = 0
            End If
        Next
    Else
        ' Every hour of day iD takes the base value, whatever lessons it holds.
        For TI = 1 To Define.gintHour
            Define.Room(RR).iOPT.iNM(iD, TI) = Define.gintKihon.iNM(iD, TI)
        Next
    End If
End Sub
End Class
