' Draws one lesson's day-by-hour timetable grid and handles edits to that lesson's name fields,
' option boxes and the clickable day and hour strips. Each editing handler first bumps TesuCNT and
' ItteCount and calls sItteL(lNO), then writes to Lesson(lNO), then repaints through sfrmPaintALL
' or frmLessonA's picture. The slot codes in Lesson(lNO).iOPT.iNM drive the cell styles in
' Picture1_Paint. The value 90 in those codes is also what sKinseiCHGY and sKinseiCHGH write and
' test when toggling a whole day or hour. A press on PicY sets iMBDown, and the mouse-up handlers
' act only when it is set, then clear it.
#Region "インポート"
Option Explicit On
Imports System.Management
Imports System.Math
Imports System.Security.Cryptography
#End Region

Partial Public Class frmLessonS
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Rebuilds the whole grid image. For each day column and hour row it picks a ClsO style and
    ''' fills the cell. It then adds red mask strokes and a blue mark, and when JyuFLG is 1 it
    ''' writes the names and the entry count. It draws into Picture1.Image, so that image must exist
    ''' before the call.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)

        Dim iD, iH, i, j, m As Integer
        Dim s, x As Single
        Dim aa As Single = 2.0
        Dim Ni As Integer
        Dim Nt As Integer
        Dim MMM As Integer
        Dim pRST As Integer
        Dim cpos As Integer
        Dim cc As String
        Dim kikan As Object
        Dim pxz As Single
        Dim pyz As Single
        '
        pX = Picture1.ClientRectangle.Width / GintDay * 0.96
        pXX = Picture1.ClientSize.Width / GintDay * 0.98
        pY = Picture1.ClientRectangle.Height / GintHour * 0.92
        pYY = Picture1.ClientSize.Height / GintHour * 0.98
        ' fonSZ is half the cell height divided by 1.333. fonSZW, half the cell height, is the
        ' vertical offset of each cell's second text line.
        fonSZ = pY / 2 / 1.333!
        fonSZW = pY / 2
        '
        Call ClsP(Picture1)
        ' Drawing goes to the backing image through this Graphics, which is disposed after the
        ' loops.
        Dim g As Graphics = Graphics.FromImage(Picture1.Image)
        Picture1.Font = CFontSize(Picture1.Font, fonSZ)
        For iD = 1 To GintDay
            ' s is the horizontal origin and x the vertical origin, each inset by 5% of the step.
            s = pXX * CDbl(iD - 1) + pXX * 0.05
            For iH = 1 To GintHour
                x = pYY * (iH - 1) + pYY * 0.05
                ' j is the lesson's slot code and Nt the number of entries placed in this slot.
                j = Lesson(lNO).iOPT.iNM(iD, iH)
                MMM = 0
                Nt = InLesson2020(lNO).DDHH(iD)(iH).IntNumZero
                '
                Select Case j
                    ' Codes 90/91 and 99 are not used directly as ClsO indices; they map to styles
                    ' 33 and 49.
                    Case 90, 91
                        j = 33
                    Case 99
                        j = 49
                End Select
                '
                If JyuFLG = 1 Then
                    ' The first entry's intHOPT can override the style. MMM becomes 1 for codes
                    ' 10–23 and 2 for codes 30–43, then goes to sItteModosiTZN. For example,
                    ' intHOPT 32 gives j 59 and MMM 2. Codes 0–9, 24–29 and any unlisted code keep
                    ' j from the slot grid.
                    Select Case InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intHOPT
                        Case 0, 1, 2, 3
                        Case 4, 5, 6, 7, 8, 9
                        Case 10 'HOP0
                            j = 2
                            MMM = 1
                        Case 11, 12, 13 'HOP0
                            j = 58
                            MMM = 1
                        Case 20 'HOP0
                            j = 6
                            MMM = 1
                        Case 21, 22, 23 'HOP0
                            j = 62
                            MMM = 1
                        Case 24, 25, 26, 27, 28, 29
                        Case 30 'HOP0
                            j = 3
                            MMM = 2
                        Case 31, 32, 33 'HOP0
                            j = 59
                            MMM = 2
                        Case 40 'HOP0
                            j = 4
                            MMM = 2
                        Case 41, 42, 43 'HOP0
                            j = 60
                            MMM = 2
                        Case 90, 91
                            j = 33
                        Case 99
                            j = 49
                    End Select
                End If
                ' Fills the cell with the chosen style before any overlay, so the strokes below
                ' stay visible on top.
                Call PRcaMaker(ClsO(j), g, s, x, pX, pY)
                '
                If JyuFLG = 1 Then
                    'RGB
                    If 0 Or (gintMASK.iNM(0, 0) <> 0) And (gintMASK.iNM(iD, iH) > 0) Then
                        ' The leading 0 Or doesn't change the outcome, because And binds tighter
                        ' than Or. The test holds when the global mask switch gintMASK.iNM(0,0) is
                        ' nonzero and this slot's mask is positive. A top-left to bottom-right red
                        ' diagonal marks it.
                        Call POLNMaker(g, s, x, s + pX, x + pY, RGB(255, 0, 0), aa)
                    End If
                    If fTeachMASKCheck(InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intNum, InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intHOPT, InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intKnum) Then
                        ' The teacher-mask check on the first entry draws the opposite diagonal,
                        ' so both masks together form an X.
                        Call POLNMaker(g, s + pX, x, s, x + pY, RGB(255, 0, 0), aa)
                    End If
                    If fClassMASKCheck(InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intNum, InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intHOPT, InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intKnum) Then
                        ' A class mask is shown as a red horizontal line through the middle of the
                        ' cell.
                        Call POLNMaker(g, s + pX, x + pY / 2, s, x + pY / 2, RGB(255, 0, 0), aa)
                    End If
                    If 0 Or (gintLessonMASK > 0) And (Lesson(lNO).optMASK > 0) Or fLessonMASKCheck(InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intNum, InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intHOPT, InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intKnum) Then
                        ' Draws the same midline as the class mask, so the two cases look alike.
                        ' It fires when both lesson-mask switches are positive, or when
                        ' fLessonMASKCheck holds for this slot.
                        Call POLNMaker(g, s + pX, x + pY / 2, s, x + pY / 2, RGB(255, 0, 0), aa)
                    End If
                End If
                '
                Ni = InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intNum
                ' pRST is computed for every cell, even when JyuFLG is 0, and uses the MMM group
                ' chosen above. The blue mark is drawn only when gintItteView is also on.
                pRST = sItteModosiTZN(MMM, Ni, 0, iD, iH, False, 0)
                If gintItteView > 0 And pRST > 0 Then
                    Call PRLNMaker(g, s, x, s + pX, x + pY, RGB(0, 0, 255), aa)
                End If
                If JyuFLG = 1 Then
                    '授業者名　科目名　表示
                    If InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intHOPT > 29 Then
                        'クラブの場合　or 特殊授業の場合
                        m = InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intNum
                        ' For intHOPT above 29, the name comes from Sentaku(m). Text is black
                        ' unless gintSColorFlg is set, in which case the stored OLE colour value
                        ' is used.
                        If gintSColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.Color.Black
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(m).lngColor)
                        End If
                        cc = Trim(Sentaku(m).strName)
                        pxz = pXX * (iD - 1) + pXX * 0.05
                        pyz = pYY * (iH - 1) + pYY * 0.05
                        Call GRPDrawstring(cc, g, Picture1.Font, Picture1.ForeColor, pxz, pyz)

                        pxz = pXX * (iD - 1) + pXX * 0.05
                        pyz = pYY * (iH - 1)
                        pyz = pyz + 0 + fonSZW + pYY * 0.05
                        ' picPrnSentakuT draws the second line half a cell lower plus the 5%
                        ' margin, using the entry's intJnum and intKnum.
                        Call picPrnSentakuT(Picture1, m, InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intJnum, 3, lNO, InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intKnum, pxz, pyz, g)
                    Else
                        'MAIN CLASSの場合
                        m = InLesson2020(lNO).DDHH(iD)(iH).IntNKJH_AR(1).intNum
                        pxz = pXX * (iD - 1) + pXX * 0.05
                        pyz = pYY * (iH - 1) + pYY * 0.05
                        ' Otherwise the cell shows the class name of JUGYO(m)'s first CRLT entry
                        ' on top. The teacher name goes below it at fonSZW, without the 5% top
                        ' margin.
                        cc = Trim(Class_Renamed(JUGYO(m).CRLT(0).intC).strName)
                        If gintCColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.Color.Black
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(JUGYO(m).CRLT(0).intC).lngColor)
                        End If
                        Call GRPDrawstring(cc, g, Picture1.Font, Picture1.ForeColor, pxz, pyz)
                        '
                        pxz = pXX * (iD - 1) + pXX * 0.05
                        pyz = pYY * (iH - 1)
                        pyz = pyz + 0 + fonSZW
                        cc = Trim(Teach(JUGYO(m).CRLT(0).intT).strName)
                        If gintTColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.Color.Black
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(JUGYO(m).CRLT(0).intT).lngColor)
                        End If
                        Call GRPDrawstring(cc, g, Picture1.Font, Picture1.ForeColor, pxz, pyz)

                    End If

                    ' Resets to black so the count never takes a name's colour.
                    Picture1.ForeColor = System.Drawing.Color.Black
                    ' With more than one entry, gintOPTDBLV picks between small digits and border
                    ' lines plus digits.
                    If Nt > 1 And gintOPTDBLV = 0 Then
                        kikan = fonSZ  '授業時数表示大きさ
                        pxz = pXX * iD - fonSZW
                        pyz = pYY * (iH - 1) + fonSZW
                        ' The font shrinks to 60% and is restored afterwards, so later cells use
                        ' the full size. Right("  " & Nt, 2) gives " 3" for 3, "12" for 12 and
                        ' "05" for 105.
                        Picture1.Font = CFontSize(Picture1.Font, CType(kikan * 0.6, System.Single))
                        Call GRPDrawstring(Microsoft.VisualBasic.Right("  " & CStr(Nt), 2), g, Picture1.Font, Picture1.ForeColor, pxz, pyz)
                        Picture1.Font = CFontSize(Picture1.Font, CType(kikan, System.Single))
                    End If
                    If Nt > 1 And gintOPTDBLV = 1 Then
                        ' Draws lines along the cell's right and bottom edges, then the count at
                        ' full font size.
                        Call PRFLMaker(g, s + pX, x, s + pX, x + pY, RGB(0, 0, 0))
                        Call PRFLMaker(g, s, x + pY, s + pX, x + pY, RGB(0, 0, 0))
                        ' Nt 7 becomes "7". Any count above 20 is replaced by "*".
                        cc = CDbl(Trim(CStr(Nt)))
                        If Nt > 20 Then cc = "*"
                        pxz = pXX * iD - fonSZW
                        pyz = pYY * (iH - 1) + fonSZW
                        Picture1.ForeColor = System.Drawing.Color.Black
                        Call GRPDrawstring(cc, g, Picture1.Font, Picture1.ForeColor, pxz, pyz)
                    End If
                End If
            Next iH
        Next iD
        g.Dispose()

    End Sub
    ''' <summary>
    ''' The control's Tag holds a ClsO index, and that style fills its whole client area.
    ''' eventSender is used late-bound, so it must expose Tag and Image.
    ''' </summary>
    Private Sub Picture2_Paint(ByVal eventSender As System.Object)

        Dim ii As Integer
        Dim g As Graphics
        ii = eventSender.Tag
        Call ClsP(eventSender)
        g = Graphics.FromImage(eventSender.Image)
        '
        Call PRcaMaker(ClsO(ii), g, 0, 0, eventSender.ClientRectangle.Width, eventSender.ClientRectangle.Height)
        g.Dispose()


    End Sub
    Private Sub PicY_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseDown
        ' Integer division turns MouseButtons flags into 1 for Left (&H100000), 2 for Right
        ' (&H200000) and 4 for Middle.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' Sets iMBDown only for presses inside the strip's width; the vertical position is not
        ' checked.
        If X >= 0 And X <= PicY.ClientRectangle.Width Then iMBDown = 1
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text1_2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = 2

        ' Enter first commits through Text1_Leave, so the value is stored before focus moves.
        ' Index is fixed at 2, so focus goes to Command4.
        If KeyAscii = 13 Then
            Text1_Leave(_Text1_2, New System.EventArgs())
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
            ' A double quote (34) becomes an apostrophe (39). Asc returns negative codes for
            ' double-byte characters, and -32408 is swapped for -32410.
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' Only Enter zeroes KeyAscii, so Enter is the only key swallowed.
        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub

    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text1_2.Leave
        Dim Index As Integer = 2
        Select Case Index
            Case 2
                ' Changes are recorded only when the text differs, and sItteL(lNO) runs before the
                ' overwrite, so it still sees the old strZoku2.
                If Lesson(lNO).strZoku2 <> _Text1_2.Text Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteL(lNO)
                    Lesson(lNO).strZoku2 = _Text1_2.Text
                End If
        End Select
        ' The frmLessonA repaint needs both flags to be 1, and it happens even when the text was
        ' unchanged.
        If MojFLGL = 1 Then
            Dim i As Integer = lNO
            If gLessonAFLG = 1 Then
                frmLessonA.Instance.Picture1_Paint(frmLessonA.Instance.Picture1(lNO))
            End If
        End If
    End Sub
    Private Sub txtName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Tag gives the box index 0, 1 or 2. Enter commits the box and then moves focus
        ' 0→1→2→Combo1.
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 13 Then
            txtName_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0
            Select Case Index
                Case 0
                    _txtName_1.Focus()
                Case 1
                    _txtName_2.Focus()
                Case 2
                    Combo1.Focus()
            End Select
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub
    Private Sub txtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Dim N1 As String
        Select Case Index
            Case 0
                ' Both sides are trimmed, so edits that only add or remove surrounding spaces
                ' record nothing.
                If Trim(_txtName_0.Text) <> Trim(Lesson(lNO).strName) Then
                    ' N1 keeps the old full name so the code can tell whether the short fields
                    ' still hold values derived from it.
                    N1 = Trim(Lesson(lNO).strName)
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteL(lNO)
                    _txtName_0.Text = Trim(_txtName_0.Text)
                    Lesson(lNO).strName = Trim(_txtName_0.Text)
                    ' The short name is rebuilt only if it is empty, "新規", the old full name or
                    ' the old derived form, so a custom short name survives. The derived form pads
                    ' the fsMTrim result with four spaces, takes four characters and trims. "AB"
                    ' yields "AB", and a six-character name keeps its first four.
                    If _txtName_1.Text = "" Or _txtName_1.Text = "新規" Or _txtName_1.Text = N1 OrElse _txtName_1.Text = Trim(Strings.Left(fsMTrim(N1) & "    ", 4)) Then
                        _txtName_1.Text = Trim(Strings.Left(fsMTrim(_txtName_0.Text) & "    ", 4))
                        Lesson(lNO).strName1 = Trim(_txtName_1.Text)
                        ' Nested, so the third box is rebuilt only when the short name was just
                        ' rebuilt and the box still holds a default. Its value is the half-width
                        ' (VbStrConv.Narrow, locale 1041) form of the new short name.
                        If _txtName_2.Text = "" Or _txtName_2.Text = "新規" Or _txtName_2.Text = StrConv(N1, VbStrConv.Narrow, 1041) OrElse _txtName_2.Text = StrConv(Trim(Strings.Left(fsMTrim(N1) & "    ", 4)), VbStrConv.Narrow, 1041) Then
                            _txtName_2.Text = StrConv(_txtName_1.Text, VbStrConv.Narrow, 1041)
                            Lesson(lNO).strName2 = Trim(_txtName_2.Text)
                        End If
                    End If
                End If
            Case 1
                If Trim(_txtName_1.Text) <> Trim(Lesson(lNO).strName1) Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteL(lNO)
                    _txtName_1.Text = Trim(_txtName_1.Text)
                    Lesson(lNO).strName1 = Trim(_txtName_1.Text)
                End If
            Case 2
                If Trim(_txtName_2.Text) <> Trim(Lesson(lNO).strName2) Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteL(lNO)
                    _txtName_2.Text = Trim(_txtName_2.Text)
                    Lesson(lNO).strName2 = Trim(_txtName_2.Text)
                End If
        End Select
        ' Repaints frmLessonA on every leave, whether or not anything changed.
        Dim i As Integer = lNO
        If gLessonAFLG = 1 Then
            frmLessonA.Instance.Picture1_Paint(frmLessonA.Instance.Picture1(lNO))
        End If
    End Sub
    Private Sub PicJ_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim rst As Integer
        ' A right release returns before iMBDown is cleared and before the repaint.
        If Button = 2 Then  '右クリック
            Exit Sub
        End If
        If Button = 1 Then   '左クリック
            Dim rst2 As Integer = 0
            ' Needs an armed press (iMBDown = 1) and a release within the strip's height; the
            ' horizontal position is not checked.
            If Y >= 0 And Y <= PicJ.Height And iMBDown = 1 Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteL(lNO)
                ' Row from Y with pitch Height/GintHour. With 300 and 6, Y=120 gives Int(119/50)+1
                ' = 3. Y=0 gives Int(-0.02) = -1, then 0, and Max lifts that to 1.
                Dim iH As Integer = Max(1, Int((Y - 1) / (PicJ.Height / GintHour)) + 1)
                sKinseiCHGH(lNO, iH)
            End If
        End If
        ' Any release that is not a right release clears the flag and repaints, even when nothing
        ' was toggled.
        iMBDown = 0
        sfrmPaintALL()
    End Sub
    Private Sub PicY_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim rst As Integer
        If Button = 2 Then  '右クリック
            Exit Sub
        End If
        If Button = 1 Then  '左クリック
            Dim rst2 As Integer = 0
            If X >= 0 And X <= PicY.ClientRectangle.Width And iMBDown = 1 Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteL(lNO)
                ' Column from X with pitch Width/GintDay. With 500 and 5, X=250 gives Int(2.49)+1
                ' = 3.
                Dim iD As Integer = Max(1, Int((X - 1) / (PicY.ClientRectangle.Width / GintDay)) + 1)
                sKinseiCHGY(lNO, iD)
            End If
        End If
        iMBDown = 0
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Toggles the 90 code over every hour of day iD. LL and iD are passed ByRef but are not
    ''' modified.
    ''' </summary>
    Private Sub sKinseiCHGY(ByRef LL As Integer, ByRef iD As Integer)

        Dim i As Integer
        Dim aa As Integer

        aa = 0
        ' If any hour of the day already holds 90, the toggle counts as on, and the whole column
        ' is restored from gintKihon.
        For i = 1 To GintHour
            If Lesson(LL).iOPT.iNM(iD, i) = 90 Then aa = 1 : Exit For
        Next i
        '
        If aa = 0 Then
            For i = 1 To GintHour
                ' When turning on, empty slots always get 90, but occupied slots get it only if
                ' the first entry's intHOPT is 10–13 or 30–33. For example, an entry with code 20
                ' at hour 2 keeps hour 2 and marks the rest. The next click restores every hour,
                ' overwriting codes such as 91 or 99 with gintKihon values.
                If InLesson2020(LL).DDHH(iD)(i).IntNumZero > 0 Then
                    Select Case InLesson2020(LL).DDHH(iD)(i).IntNKJH_AR(1).intHOPT
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            Lesson(LL).iOPT.iNM(iD, i) = 90
                    End Select
                Else
                    Lesson(LL).iOPT.iNM(iD, i) = 90
                End If
            Next i
        Else
            For i = 1 To GintHour
                Lesson(LL).iOPT.iNM(iD, i) = gintKihon.iNM(iD, i)
            Next i
        End If

    End Sub
    ''' <summary>
    ''' Same toggle as sKinseiCHGY, but along hour iH across every day, with the same occupancy
    ''' rules.
    ''' </summary>
    Private Sub sKinseiCHGH(ByRef LL As Integer, ByRef iH As Integer)

        Dim i As Integer
        Dim aa As Integer

        aa = 0
        For i = 1 To GintDay
            If Lesson(LL).iOPT.iNM(i, iH) = 90 Then aa = 1 : Exit For
        Next i
        '
        If aa = 0 Then
            For i = 1 To GintDay
                If InLesson2020(LL).DDHH(i)(iH).IntNumZero > 0 Then
                    Select Case InLesson2020(LL).DDHH(i)(iH).IntNKJH_AR(1).intHOPT
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            Lesson(LL).iOPT.iNM(i, iH) = 90
                    End Select
                Else
                    Lesson(LL).iOPT.iNM(i, iH) = 90
                End If
            Next i
        Else
            For i = 1 To GintDay
                Lesson(LL).iOPT.iNM(i, iH) = gintKihon.iNM(i, iH)
            Next i
        End If

    End Sub
    Private Sub frmLessonS_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Draws the form's content once it is first displayed.
        frmLessonS_Paint(Me)
    End Sub
    Private Sub TextB_2PD_N_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextB_2PD_N.Leave
        Dim temp As Integer
        ' Input is handled only while the box is enabled.
        If TextB_2PD_N.Enabled = True Then
            If TextB_2PD_N.Text <> "" Then
                ' Half-width conversion lets full-width digits such as "３" parse as 3.
                TextB_2PD_N.Text = StrConv(TextB_2PD_N.Text, VbStrConv.Narrow, 1041)
            End If
            ' Empty text, non-integers and values below 2 are rejected; for example "1" fails and
            ' "2" passes. Int2PDState then keeps its old value while the text stays as converted.
            If TextB_2PD_N.Text = "" OrElse Integer.TryParse(TextB_2PD_N.Text, temp) = False OrElse temp < 2 Then
                MessageBox.Show(mdi2020.Instance, "2以上の数値を入力してください", "数値の入力")
            Else
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                sItteL(lNO)
                Lesson(lNO).int2PDState = temp
                sfrmPaintALL()
            End If
        End If
    End Sub
    Private Sub TextB_2PD_N_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextB_2PD_N.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ' Enter is handed to ForceLeave. KeyAscii stays 13 here, so unlike the other handlers
            ' the keystroke is not marked handled.
            TextB_2PD_N.ForceLeave()
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub CheckCareAFTN_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckCareAFTN.CheckStateChanged
        ' Check4 is usable only while this box is checked, and that holds even when the box is
        ' disabled.
        If CheckCareAFTN.CheckState = CheckState.Checked Then
            Check4.Enabled = True
        Else
            Check4.Enabled = False
        End If
        ' The value is stored only while the box is enabled, so changes made while it is disabled
        ' update Check4 alone. The cast stores Unchecked as 0, Checked as 1 and Indeterminate as
        ' 2.
        If CheckCareAFTN.Enabled = True Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteL(lNO)
            Lesson(lNO).intCareAFTN = CType(CheckCareAFTN.CheckState, Integer)
            sfrmPaintALL()
        End If
    End Sub
    Private Sub Check2PDEach_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check2PDEach.CheckStateChanged
        ' Same enabled-only gating as CheckCareAFTN; the CheckState number (0, 1 or 2) is stored
        ' in int2PDEach.
        If Check2PDEach.Enabled = True Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteL(lNO)
            Lesson(lNO).int2PDEach = CType(Check2PDEach.CheckState, Integer)
            sfrmPaintALL()
        End If
    End Sub

End Class
