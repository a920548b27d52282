' Lays out and edits a grid of day columns by period rows drawn into Picture1, with labels drawn
' into PicY, PicYoubi, PicJ and PicJigen. The day and period counts are typed into _Text2_0 and
' _Text2_1. Text2_Leave validates those counts, sizes pintKihon and gintKihon, fills new columns
' and rows, sets intworkDay and intworkHour, and then repaints every picture. Mouse clicks on
' Picture1 cycle the code stored in pintKihon.iNM(day, period), and Picture1_Paint redraws the
' whole grid from that array. Text3 is an in-place editor over GridYoubi's active row, and it
' writes its text back when it loses focus.
Imports System.Windows.Forms

Partial Public Class frmsinki
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Maps a click to a cell and steps that cell's code through a five-state ring. A left click
    ''' moves forward 0→1→9→17→57→0, and a right click moves backward 0→57→17→9→1→0. Any other
    ''' button leaves the code unchanged but still redraws the cell.
    ''' </summary>
    Private Sub Picture1_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim button As System.Windows.Forms.MouseButtons = eventArgs.Button
        Dim shift As Integer = System.Math.Abs(CInt((ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim j, i As Integer
        Dim workWidth As Single
        Dim workHeight As Single
        Dim menX, menY As Single
        Dim menOY As Single
        Dim menOX As Single
        On Error Resume Next

        ' Cell geometry is shared with Picture1_Paint. Each slot is W/n wide and the drawn cell is
        ' W/(n+1) wide, centred in its slot. For example, W=600 and n=5 give workWidth=100,
        ' menX=120 and menOX=10.
        workWidth = (Picture1.ClientRectangle.Width / (Val(_Text2_0.Text) + 1)) '画面解像度を変更した場合の対応（縦幅を取得）
        menX = (Picture1.ClientRectangle.Width / Val(_Text2_0.Text))
        menOX = (menX - workWidth) / 2

        workHeight = (Picture1.ClientRectangle.Height / (Val(_Text2_1.Text) + 1))  '画面解像度を変更した場合の対応（横幅を取得）
        menY = (Picture1.ClientRectangle.Height / Val(_Text2_1.Text))
        menOY = (menY - workHeight) / 2

        '升目起動
        j = Int(x / menX) + 1 '列     '20090814y
        i = Int(y / menY) + 1 '行     '20090814y

        ' intworkDay and intworkHour are set only by Text2_Leave after a count is accepted, so
        ' clicks past the last valid column or row are ignored.
        If j <= intworkDay And i <= intworkHour Then

            ' Coordinates can be negative when the button is released outside the control. Int
            ' then yields 0 or less, and this guard rejects that case.
            If j > 0 And i > 0 Then

                ' This runs before the code changes and regardless of which button was pressed.
                If sFin = True Then
                    shouldClear = True
                End If

                Select Case pintKihon.iNM(j, i)

                    Case 0 '空白
                        Select Case button
                            Case System.Windows.Forms.MouseButtons.Right   '右クリックなら空白
                                pintKihon.iNM(j, i) = 57
                            Case System.Windows.Forms.MouseButtons.Left    '左クリックなら校時１
                                pintKihon.iNM(j, i) = 1
                        End Select

                    Case 1 '校時１ 
                        Select Case button
                            Case System.Windows.Forms.MouseButtons.Right   '右クリックなら空白
                                pintKihon.iNM(j, i) = 0
                            Case System.Windows.Forms.MouseButtons.Left    '左クリックなら校時９
                                pintKihon.iNM(j, i) = 9
                        End Select

                    Case 9 '校時９
                        Select Case button
                            Case System.Windows.Forms.MouseButtons.Right   '右クリックなら校時１
                                pintKihon.iNM(j, i) = 1
                            Case System.Windows.Forms.MouseButtons.Left    '左クリックなら校時１７
                                pintKihon.iNM(j, i) = 17
                        End Select

                    Case 17 '校時１７
                        Select Case button
                            Case System.Windows.Forms.MouseButtons.Right   '右クリックなら校時９
                                pintKihon.iNM(j, i) = 9
                            Case System.Windows.Forms.MouseButtons.Left    '左クリックなら空白
                                pintKihon.iNM(j, i) = 57
                        End Select

                    Case 57 '空白
                        Select Case button
                            Case System.Windows.Forms.MouseButtons.Right   '右クリックなら校時１７
                                pintKihon.iNM(j, i) = 17
                            Case System.Windows.Forms.MouseButtons.Left    '左クリックなら空白
                                pintKihon.iNM(j, i) = 0
                        End Select
                End Select
                ' Paints just the changed cell into the backing image, then calls the full
                ' repaint, which also renumbers cells when gintOBIFLG is set.
                Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)
                PRcaMaker(ClsO(pintKihon.iNM(j, i)), g, menX * (j - 1) + menOX, menY * (i - 1) + menOY, workWidth, workHeight)
                g.Dispose()

                Picture1_Paint(Picture1)
                Application.DoEvents()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the whole Picture1 image from pintKihon.iNM. When gintOBIFLG is positive, it also
    ''' assigns sequence numbers to cells and prints them in each cell. Any exception inside is
    ''' caught and discarded, so a bad count in _Text2_0 or _Text2_1 just leaves the picture partly
    ''' drawn.
    ''' </summary>
    Private Sub Picture1_Paint(ByVal eventSender As Object)

        Try
            Dim i, j As Integer
            Dim x As Single
            Dim y As Single
            Dim work_Height, work_Width As Single
            Dim menY, menX As Single
            Dim menOY, menOX As Single
            Dim g As System.Drawing.Graphics
            Dim intX As Integer
            Dim intY As Integer

            ' Numbering runs column by column, top to bottom, counting only cells whose code is
            ' positive. For 2 days by 3 periods with cell (1,2) at 0, the numbers are (1,1)=1,
            ' (1,3)=2, (2,1)=3, (2,2)=4 and (2,3)=5, and gintObiMax ends at 5. The clear comes
            ' first so that cells which became 0 lose their old number.
            If gintOBIFLG > 0 Then
                Array.Clear(gintobiNum, 0, gintobiNum.Length)
                gintObiMax = 0
                intX = CShort(_Text2_0.Text)
                For j = 1 To intX
                    intY = CShort(_Text2_1.Text)
                    For i = 1 To intY
                        If pintKihon.iNM(j, i) > 0 Then
                            gintObiMax = gintObiMax + 1
                            gintobiNum(j, i) = gintObiMax
                        End If
                    Next
                Next
            End If


            ' Uses the same slot and cell formulas as Picture1_MouseUp. The two must stay
            ' identical or clicks will land on the wrong cell.
            work_Width = (Picture1.ClientRectangle.Width / (Val(_Text2_0.Text) + 1)) '画面解像度を変更した場合の対応（縦幅を取得）
            menX = (Picture1.ClientRectangle.Width / Val(_Text2_0.Text))
            menOX = (menX - work_Width) / 2

            work_Height = (Picture1.ClientRectangle.Height / (Val(_Text2_1.Text) + 1))  '画面解像度を変更した場合の対応（横幅を取得）
            menY = (Picture1.ClientRectangle.Height / Val(_Text2_1.Text))
            menOY = (menY - work_Height) / 2

            '子仮想ImageのクリアとImage更新

            ClsP(Picture1)


            g = System.Drawing.Graphics.FromImage(Picture1.Image)

            ''''''''''''''''''''''''''出力
            Picture1.Font = CFontSize(Picture1.Font, PicY.Font.SizeInPoints - 0.2)
            If Picture1.Font.SizeInPoints > PicJ.Font.SizeInPoints Then Picture1.Font = CFontSize(Picture1.Font, PicJ.Font.SizeInPoints)
            For j = 1 To Val(_Text2_0.Text)
                For i = 1 To Val(_Text2_1.Text)
                    PRcaMaker(ClsO(pintKihon.iNM(j, i)), g, menX * (j - 1) + menOX, menY * (i - 1) + menOY, work_Width, work_Height)
                    If gintOBIFLG > 0 Then
                        ' The number is placed one pixel inside the top-left corner of the drawn
                        ' cell.
                        x = menX * (j - 1) + menOX + 1
                        y = menY * (i - 1) + menOY '描画基点位置
                        If gintobiNum(j, i) > 0 Then
                            GRPDrawstring(Trim(gintobiNum(j, i)), g, Picture1.Font, Picture1.ForeColor, x, y)
                        End If

                    End If
                Next
            Next

            Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The control's Tag holds the code to preview, and the code is drawn over the control's full
    ''' client area. eventSender is late-bound, so any control with Tag, Image and ClientRectangle
    ''' works.
    ''' </summary>
    Private Sub Picture2_Paint(ByVal eventSender As Object)
        Dim i As Integer
        Dim g As System.Drawing.Graphics
        i = eventSender.Tag
        ClsP(eventSender)
        g = System.Drawing.Graphics.FromImage(eventSender.Image)
        PRcaMaker(ClsO(i), g, 0, 0, eventSender.ClientRectangle.Width, eventSender.ClientRectangle.Height)
    End Sub

    ''' <summary>
    ''' Draws the day labels across PicY, but only when the day count is between 1 and 12.
    ''' </summary>
    Private Sub PicY_Paint(ByVal eventSender As Object)
        Dim i As Integer
        Dim ykankaku, x As Single
        Dim y As Single
        Dim xPos As Single
        Dim g As System.Drawing.Graphics

        ClsP(PicY)
        g = System.Drawing.Graphics.FromImage(PicY.Image)

        If Val(_Text2_0.Text) <= 12 And Val(_Text2_0.Text) > 0 Then
            ' x keeps the full column pitch while ykankaku is capped at 75% of the control height.
            ' The font is 80% of the capped value. For example, width 600, 5 days and height 80
            ' give pitch 120, ykankaku 60 and font size 48.
            ykankaku = PicY.Width / Val(_Text2_0.Text)
            x = ykankaku
            If ykankaku > PicY.Height * 0.75F Then ykankaku = PicY.Height * 0.75F
            PicY.Font = CFontSize(PicY.Font, ykankaku * 0.8F)
            y = 0
            If gintOBIFLG > 0 Then
                ' When numbering is on and the grid has more than 99 cells, the font shrinks to
                ' 60% of ykankaku.
                If (CShort(_Text2_0.Text) * CShort(_Text2_1.Text) > 99) Then
                    PicY.Font = CFontSize(PicY.Font, ykankaku * 0.6)
                    y = 0
                End If
            End If

            For i = 1 To CShort(_Text2_0.Text)
                ' A single-character label is pushed right by a third of the pitch minus the label
                ' width, which is 19.8 in the example above.
                xPos = (x * (i - 1)) + ((x - ykankaku) * 0.33F)
                ' With numbering on, the picture is cleared and the font resized, but no day text
                ' is drawn.
                If gintOBIFLG <= 0 Then
                    '１文字にする
                    Select Case Microsoft.VisualBasic.Left(pstrDay(i), 1)
                        Case "月", "火", "水", "木", "金", "土", "日"
                            GRPDrawstring(Microsoft.VisualBasic.Left(pstrDay(i), 1), g, PicY.Font, PicY.ForeColor, xPos, y)
                        ' Labels that do not start with one of the seven weekday characters are
                        ' drawn from their first three characters, one pixel inside the column's
                        ' left edge.
                        Case Else
                            xPos = (x * (i - 1)) + 1
                            GRPDrawstring(Microsoft.VisualBasic.Left(pstrDay(i), 3), g, PicY.Font, PicY.ForeColor, xPos, y)

                    End Select
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' A double-click on the day summary acts the same as clicking _Command2_0.
    ''' </summary>
    Private Sub PicYoubi_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles PicYoubi.DoubleClick
        Call Command2_Click(_Command2_0, New System.EventArgs())

    End Sub


    ''' <summary>
    ''' Builds a comma-separated summary from the first character of each day label. For example,
    ''' three days give "月,火,水", which is drawn at the top-left of PicYoubi.
    ''' </summary>
    Private Sub PicYoubi_Paint(ByVal eventSender As Object)
        Dim i As Integer
        Dim strWork As String

        strWork = ""
        ClsP(PicYoubi)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PicYoubi.Image)

        If Val(_Text2_0.Text) > 0 Then
            For i = 1 To Val(_Text2_0.Text)
                strWork = strWork & Microsoft.VisualBasic.Left(pstrDay(i), 1)
                If i < Val(_Text2_0.Text) Then strWork = strWork & ","
            Next
            GRPDrawstring(strWork, g, PicYoubi.Font, PicYoubi.ForeColor, 0, 0)

        End If


    End Sub
    ''' <summary>
    ''' Shared by both name boxes, and Tag selects the next focus target on Enter. KeyPress fires
    ''' before the typed character is inserted, so the forbidden-word check sees the school name as
    ''' it was before this keystroke.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text1_Gakkoumei.KeyPress, _Text1_Jikanwarimei.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim index As Integer = eventSender.Tag
        '「学校名」で入力があった場合
        If eventSender Is _Text1_Gakkoumei Then

            '空白でなく、且つ使用禁止文字を含んでいる場合
            If _Text1_Gakkoumei.Text <> "" AndAlso
                Array.Exists(GSTR_AR_WARNING__LIST, Function(wkinside As String) _Text1_Gakkoumei.Text.Contains(wkinside)) Then

                MessageBox.Show(mdi2020.Instance, "正確な学校名を入力してください。", "学校名入力エラー")
            Else
                bol_Gakkoumei_KeyPressed = True
            End If
        End If


        ' Enter becomes character 0, which is marked as handled below, so the box never receives a
        ' line break or beep and focus simply moves on.
        If KeyAscii = 13 Then
            KeyAscii = 0
            Select Case index
                Case 0
                    _Text1_Jikanwarimei.Focus()
                Case 1
                    _Check1_1.Focus()
            End Select
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then   '三点リーダ
            KeyAscii = -32410
        End If
        ' The possibly rewritten character is written back, so the substitutions above are what
        ' the box actually receives.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter applies the count at once by calling Text2_Leave, then swallows the key.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text2_0.KeyPress, _Text2_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim index As Integer = eventSender.Tag

        If KeyAscii = 13 Then
            Call Text2_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0
            ' Focus advances only when the box has no selected text. Moving focus raises Leave
            ' again, so Text2_Leave runs a second time on the same value.
            If eventSender.SelectionLength = 0 Then
                Select Case index
                    Case 0
                        _Text2_1.Focus()
                    Case 1
                        _Command2_0.Focus()
                End Select
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validates the day count (Tag 0) or the period count (Tag 1), resizes and fills the grid
    ''' arrays, draws the labels, and repaints everything. A rejected value restores gintDay or
    ''' gintHour and exits. Exit Sub leaves the Try, so the Finally block still disposes all four
    ''' Graphics objects.
    ''' </summary>
    Private Sub Text2_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _Text2_0.Leave, _Text2_1.Leave
        Dim index As Integer = eventSender.Tag
        Dim i, j As Integer
        Dim x_tmp As Single
        Dim y_tmp As Single
        Dim work_Width As Single
        Dim work_Height As Single

        ' Graphics.FromImage needs an existing image, so any label picture that has none gets one
        ' from ClsP first.
        If PicY.Image Is Nothing Then ClsP(PicY)
        If PicYoubi.Image Is Nothing Then ClsP(PicYoubi)
        If PicJ.Image Is Nothing Then ClsP(PicJ)
        If PicJigen.Image Is Nothing Then ClsP(PicJigen)

        Dim gy As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PicY.Image)
        Dim ga As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PicYoubi.Image)
        Dim gj As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PicJ.Image)
        Dim gu As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PicJigen.Image)
        Try

        ' Converts full-width characters to narrow ones using locale 1041, so digits typed in full
        ' width pass IsNumeric and Val.
        eventSender.Text = StrConv(eventSender.Text, vbNarrow, 1041)

        Select Case index
            Case 0
                If IsNumeric(_Text2_0.Text) = True Then
                    If Val(_Text2_0.Text) > 0 And Val(_Text2_0.Text) < 13 Then
                        ' Both arrays are sized from both boxes, whichever box triggered the call.
                        pintKihon.Initialize(Val(_Text2_0.Text), Val(_Text2_1.Text))
                        gintKihon.Initialize(Val(_Text2_0.Text), Val(_Text2_1.Text))
                        '日付配列
                        If Val(_Text2_0.Text) > 12 Then ReDim Preserve pstrDay(Val(_Text2_0.Text))
                        ClsP(PicYoubi)
                        '曜日
                        ClsP(PicY)
                        work_Width = PicY.Width / Val(_Text2_0.Text)
                        y_tmp = work_Width
                        If work_Width > PicY.Height * 0.6 Then work_Width = PicY.Height * 15 / 20
                        PicY.Font = CFontSize(PicY.Font, work_Width)
                        ' The value computed here is overwritten before it is next read.
                        x_tmp = ((PicY.Height * 15) - (work_Width * 20))
                        For j = 1 To Val(_Text2_0.Text)
                            ' Row 0 of each column is a filled marker. A column whose marker is 0
                            ' is filled once, with 1 in every cell when sinkiMODE is 0 or copied
                            ' from gintKihon otherwise, and is then marked so later calls keep the
                            ' user's edits.
                            If pintKihon.iNM(j, 0) = 0 Then
                                For i = 1 To Val(_Text2_1.Text)
                                    '        sinkiMODE  0=使い方      1=以前の情報を使用
                                    If sinkiMODE = 0 Then
                                        pintKihon.iNM(j, i) = 1
                                    Else
                                        pintKihon.iNM(j, i) = gintKihon.iNM(j, i)
                                    End If
                                Next i
                                pintKihon.iNM(j, 0) = 1
                            End If
                            ' A blank day name defaults to gstrYOUBI(j Mod 7), so day 7 takes
                            ' entry 0.
                            If pstrDay(j) = "" Then
                                pstrDay(j) = gstrYOUBI(j Mod 7)
                            End If
                        Next
                        ' Entry 0 of pstrDay stores the count text itself, and intworkDay becomes
                        ' the column bound used by Picture1_MouseUp.
                        pstrDay(0) = _Text2_0.Text
                        Integer.TryParse(_Text2_0.Text, intworkDay)

                    Else
                        MessageBox.Show(mdi2020.Instance, "日数は１～１２の範囲で指定してください")
                        _Text2_0.Text = gintDay
                        Call MainAndSub.Text_Sel(_Text2_0)
                        Exit Sub
                    End If
                Else
                    MessageBox.Show(mdi2020.Instance, "日数は数字で入力してください")
                    _Text2_0.Text = gintDay
                    Call MainAndSub.Text_Sel(_Text2_0)
                    Exit Sub
                End If
            Case 1
                If IsNumeric(_Text2_1.Text) = True Then
                    If Val(_Text2_1.Text) > 0 And Val(_Text2_1.Text) < 17 Then
                        pintKihon.Initialize(Val(_Text2_0.Text), Val(_Text2_1.Text))
                        gintKihon.Initialize(Val(_Text2_0.Text), Val(_Text2_1.Text))
                        ClsP(PicJigen)
                        '校時
                        ClsP(PicJ)
                        ' ClsP disposed the images gj and gu were taken from: draw on the new ones.
                        gj.Dispose() : gu.Dispose()
                        gj = System.Drawing.Graphics.FromImage(PicJ.Image) : gu = System.Drawing.Graphics.FromImage(PicJigen.Image)
                        ' This equals 75% of the control height divided by the period count,
                        ' capped at 75% of the control width. y_tmp keeps the uncapped value for
                        ' row spacing.
                        work_Height = (PicJ.Height * 15 / Val(_Text2_1.Text)) / 20
                        y_tmp = work_Height
                        If work_Height > (PicJ.Width * 15) / 20 Then work_Height = (PicJ.Width * 15) / 20
                        PicJ.Font = CFontSize(PicJ.Font, work_Height)
                        For i = 1 To Val(_Text2_1.Text)
                            ' Column 0 is the per-row filled marker, mirroring the per-column fill
                            ' in the day branch.
                            If pintKihon.iNM(0, i) = 0 Then
                                For j = 1 To Val(_Text2_0.Text)
                                    '        sinkiMODE  0=使い方      1=以前の情報を使用
                                    If sinkiMODE = 0 Then
                                        pintKihon.iNM(j, i) = 1
                                    Else
                                        pintKihon.iNM(j, i) = gintKihon.iNM(j, i)
                                    End If
                                Next j
                                pintKihon.iNM(0, i) = 1
                            End If
                            ' A blank period name defaults to the full-width form of its number,
                            ' for example "３" for period 3.
                            If pstrHour(i) = "" Then
                                pstrHour(i) = StrConv(i, vbWide, 1041)
                            End If
                            ' Each row advances 20 × y_tmp. It is offset by ten times the amount
                            ' the width cap removed from work_Height.
                            x_tmp = (y_tmp * 20) * (i - 1) + ((y_tmp - work_Height) * 10)
                            ' work_Width still holds the x used on the previous row, and it is 0
                            ' on the first row in this branch. The two-character layout therefore
                            ' needs a label longer than one character and a previous x above 10.
                            If Len(pstrHour(i)) > 1 And work_Width > 10 Then
                                work_Width = (PicJ.Width * 15) - (work_Height * 32)
                                GRPDrawstring(Microsoft.VisualBasic.Left(pstrHour(i), 1), gj, PicJ.Font, PicJ.ForeColor, work_Width, x_tmp)
                                work_Width = (PicJ.Width * 15) - (work_Height * 19)
                                GRPDrawstring(Mid(pstrHour(i), 2, 1), gj, PicJ.Font, PicJ.ForeColor, work_Width, x_tmp)

                            Else
                                work_Width = (PicJ.Width * 15) - (work_Height * 20)
                                GRPDrawstring(Microsoft.VisualBasic.Left(pstrHour(i), 1), gj, PicJ.Font, PicJ.ForeColor, work_Width, x_tmp)
                            End If
                            GRPDrawstring(Trim(pstrHour(i)), gu, PicJigen.Font, PicJigen.ForeColor, work_Width, x_tmp)
                            If i < Val(_Text2_1.Text) Then
                                GRPDrawstring(",", gu, PicJigen.Font, PicJigen.ForeColor, work_Width, x_tmp)
                            End If
                        Next
                        '校時の配列にセット
                        pstrHour(0) = _Text2_1.Text
                        Integer.TryParse(_Text2_1.Text, intworkHour)
                        ' Each option unlocks at a minimum period count: _Option1_2 at 3,
                        ' _Option1_3 at 4, _Option1_4 at 5, _Option1_5 at 6, and _Option1_8 at 9.
                        ' Any option that is disabled is also unchecked, so no hidden choice stays
                        ' selected.
                        Select Case Val(_Text2_1.Text)
                            Case 1 To 2
                                _Option1_2.Enabled = False
                                _Option1_3.Enabled = False
                                _Option1_4.Enabled = False
                                _Option1_5.Enabled = False
                                _Option1_8.Enabled = False

                                _Option1_2.Checked = False
                                _Option1_3.Checked = False
                                _Option1_4.Checked = False
                                _Option1_5.Checked = False
                                _Option1_8.Checked = False
                            Case 3
                                _Option1_2.Enabled = True
                                _Option1_3.Enabled = False
                                _Option1_4.Enabled = False
                                _Option1_5.Enabled = False
                                _Option1_8.Enabled = False

                                _Option1_3.Checked = False
                                _Option1_4.Checked = False
                                _Option1_5.Checked = False
                                _Option1_8.Checked = False
                            Case 4
                                _Option1_2.Enabled = True
                                _Option1_3.Enabled = True
                                _Option1_4.Enabled = False
                                _Option1_5.Enabled = False
                                _Option1_8.Enabled = False

                                _Option1_4.Checked = False
                                _Option1_5.Checked = False
                                _Option1_8.Checked = False
                            Case 5
                                _Option1_2.Enabled = True
                                _Option1_3.Enabled = True
                                _Option1_4.Enabled = True
                                _Option1_5.Enabled = False
                                _Option1_8.Enabled = False

                                _Option1_5.Checked = False
                                _Option1_8.Checked = False
                            Case 6 To 8
                                _Option1_2.Enabled = True
                                _Option1_3.Enabled = True
                                _Option1_4.Enabled = True
                                _Option1_5.Enabled = True
                                _Option1_8.Enabled = False

                                _Option1_8.Checked = False

                            Case 9 To 16
                                _Option1_2.Enabled = True
                                _Option1_3.Enabled = True
                                _Option1_4.Enabled = True
                                _Option1_5.Enabled = True
                                _Option1_8.Enabled = True
                        End Select
                    Else
                        MessageBox.Show(mdi2020.Instance, "時限数は１～１６の範囲で指定してください")
                        _Text2_1.Text = gintHour
                        Call MainAndSub.Text_Sel(_Text2_1)
                        Exit Sub
                    End If
                Else
                    MessageBox.Show(mdi2020.Instance, "時限数は数字で入力してください")
                    _Text2_1.Text = gintHour
                    Call MainAndSub.Text_Sel(_Text2_1)
                    Exit Sub
                End If
        End Select
        ' Both branches fall through here, so every label picture and the grid are redrawn with
        ' the new counts.
        PicY_Paint(PicY)

        PicJ_Paint(PicJ)
        PicYoubi_Paint(PicYoubi)
        PicJigen_Paint(PicJigen)
        x_tmp = (PicY.Height * 15) - (work_Height * 20)
        Picture1_Paint(Picture1)

        Application.DoEvents()
        Finally
            gy.Dispose()
            ga.Dispose()
            gj.Dispose()
            gu.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Only once sFin is True does entering the box select all of its text.
    ''' </summary>
    Private Sub Text3_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        If sFin = False Then Exit Sub
        If Not Text3.Text = "" Then
            Text3.SelectionStart = 0
            Text3.SelectionLength = Len(Text3.Text)
        End If
    End Sub

    ''' <summary>
    ''' Handles keys in the in-place editor for GridYoubi's column 0 at ActivRow. Enter and Escape
    ''' hand focus back to the grid, which raises Text3_Leave and writes Text3 into the cell.
    ''' </summary>
    Private Sub Text3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                GridYoubi.Enabled = True
                GridYoubi.Focus()
            ' For key code 11, the text is written to the cell, and focus returns to the grid when
            ' this is the last row. The editor is then refilled from the cell and realigned over
            ' the cell's display rectangle.
            Case 11
                GridYoubi.Item(0, ActivRow).Value = Text3.Text
                If ActivRow + 1 = GridYoubi.RowCount Then
                    GridYoubi.Enabled = True
                    GridYoubi.Focus()
                End If
                Text3.Text = GridYoubi.Item(0, ActivRow).Value
                Text3.Location = GridYoubi.GetCellDisplayRectangle(0, ActivRow, False).Location
                Text3.Size = GridYoubi.GetCellDisplayRectangle(0, ActivRow, False).Size
            ' The cell's old value is copied back into Text3 before focus moves. Text3_Leave then
            ' writes the same value back, so the edit is discarded.
            Case System.Windows.Forms.Keys.Escape
                Text3.Text = GridYoubi.Item(0, ActivRow).Value
                GridYoubi.Enabled = True
                GridYoubi.Focus()
        End Select

        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Commits the editor text to the active row, hides the editor and re-enables the grid. Nothing
    ''' happens until sFin is True.
    ''' </summary>
    Private Sub Text3_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        If sFin = False Then Exit Sub
        GridYoubi.Item(0, ActivRow).Value = Text3.Text
        Text3.Visible = False
        GridYoubi.Enabled = True
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Selects all of Text4's text on entry, with the same sFin guard as Text3_Enter.
    ''' </summary>
    Private Sub Text4_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        If sFin = False Then Exit Sub
        If Not Text4.Text = "" Then
            Text4.SelectionStart = 0
            Text4.SelectionLength = Len(Text4.Text)
        End If
    End Sub

End Class
