' Shows one picture tile per room index from 1 to gintRoom, each painted with the room name and an
' hour total, and a background colour chosen from the count returned by fRJcheck. Load sizes the
' form from the saved view globals, works out the column and row counts, prepares the tile array
' and then calls frmRoomJA_Paint. Paint lays out and redraws the tiles; Resize and the Command3
' buttons (paging and zoom) call it again. Double-clicking a tile opens or reuses a frmRoomJS
' child for that room, right-clicking shows the shared popup menu, and closing saves tile and form
' sizes with SaveSetting.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Public Class frmRoomJA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Cached form returned by Instance; it is rebuilt when it is Nothing or has been disposed,
    ''' because a closed form cannot be shown again.
    ''' </summary>
    Private Shared _instance As frmRoomJA
    ''' <summary>
    ''' Column count, computed in Load and Paint from the form width divided by 1.05 tile widths;
    ''' FormClosing sets it to zero so Paint exits early.
    ''' </summary>
    Private XX As Integer
    ''' <summary>
    ''' Tiles per page: XX*yy in legacy paged mode, or every room (gintRoom) when scrolling is used.
    ''' </summary>
    Private Pcount As Integer
    Private yy As Integer
    ''' <summary>
    ''' 1-based index of the first tile on the current page; Paint snaps it to a page boundary.
    ''' </summary>
    Private CurPoint As Integer
    Private modeFLG, updateFLG, popupMODE As Integer
    ''' <summary>
    ''' Font size derived in Paint from the tile size; the zoom buttons step it by one, and
    ''' Picture1_Paint draws nothing while it is zero.
    ''' </summary>
    Private fonSZ As Single
    Private fonSZW As Single
    Private pX As Single
    Private pY As Single
    Private pXX As Single
    Private pYY As Single
    Private busy As Integer
    Private sFin As Boolean = False
    ''' <summary>
    ''' Tile array indexed by room number; every handler reads the sender's Tag back as that index.
    ''' </summary>
    Public Picture1() As PictureBox
    Public Shared ReadOnly Property Instance() As frmRoomJA
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmRoomJA
            End If
            Return _instance
        End Get
    End Property


    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        ' Any error raised while closing is ignored.
        On Error Resume Next
        Me.Close()
    End Sub


    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' The Tag picks the action: 0 next page, 1 previous page, 2 zoom in, 3 zoom out.
        If Not IsNumeric(eventSender.Tag) Then Return
        Select Case CInt(eventSender.Tag)
            Case 0

                ' Example: gintRoom 20, Pcount 6, CurPoint 13 gives 19 <= 20, so the page moves to
                ' 19; from 19, 25 > 20, so it stays.
                If CurPoint + Pcount <= gintRoom Then
                    CurPoint = CurPoint + Pcount
                    Call frmRoomJA_Paint(Me)
                End If
            Case 1
                If CurPoint > 1 Then
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1

                    Call frmRoomJA_Paint(Me)
                End If
            Case 3
                ' Scaling by (fonSZ-1)/fonSZ keeps the tile size in step with the font. For
                ' example, fonSZ 7 and ViewXpR2 1085 give 930, and Paint then recomputes fonSZ as
                ' 930/155 = 6. Shrinking only happens while fonSZ exceeds 2.
                If fonSZ > 2 Then
                    ViewXpR2 = ViewXpR2 * (fonSZ - 1) / fonSZ
                    ViewYpR2 = ViewYpR2 * (fonSZ - 1) / fonSZ
                    fonSZ = fonSZ - 1
                    Call frmRoomJA_Paint(Me)
                End If
            Case 2

                ' Growth stops once the tile width plus 100 reaches 15 times the main window
                ' width, the same factor used between form sizes and the stored view sizes.
                If ViewXpR2 + 100 < 15 * mdi2020.Instance.Width Then
                    ViewXpR2 = ViewXpR2 * (fonSZ + 1) / fonSZ
                    ViewYpR2 = ViewYpR2 * (fonSZ + 1) / fonSZ
                    fonSZ = fonSZ + 1
                    Call frmRoomJA_Paint(Me)
                End If
        End Select
    End Sub

    Private Sub frmRoomJA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The form stays disabled until the layout is finished and the first paint has run.
        Me.Enabled = False
        Dim ERRcount As Integer
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1
        ERRcount = 0
        ' Each handler is removed before it is added, so loading the form again does not attach it
        ' twice.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click
        Call sfrmEnableALLnMe(Me, False)
        Call sJSSETALL(False)

        On Error GoTo ErrHand
        ' A zero ViewXFR2 means no saved form size, so a default divided by GSngSysFntHRatio is
        ' used. FormClosing stores sizes at 15 times the width, so 1/15 turns them back into form
        ' units.
        If ViewXFR2 = 0 Then
            Me.Width = 394.6666666666667 / GSngSysFntHRatio
            Me.Height = 271.2 / GSngSysFntHRatio
        Else
            Me.Width = 0.06666666666666667 * ViewXFR2
            Me.Height = 0.06666666666666667 * ViewYFR2
        End If

        ' The default tile size is 1100 by 380.
        If ViewXpR2 = 0 Then
            ViewXpR2 = 1100
            ViewYpR2 = 438 - 58
        End If
        ' Example at ratio 1: Width 600 gives (9000-100)/1155 = 7.7, so 7 columns; Height 400
        ' gives (6000-900)/399 = 12.8, so 12 rows. Both are clamped to at least 1, so Pcount and
        ' the Mod in Paint never work with zero.
        XX = Int((15 * (Me.Width) - (100 / GSngSysFntHRatio)) / (ViewXpR2 * 1.05))
        yy = Int((15 * (Me.Height) - (900 / GSngSysFntHRatio)) / (ViewYpR2 * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy
        Call PictureBoxARM(Picture1, gintRoom, False)




        Call sfrmEnableALLnMe(Me, True)
        Me.Enabled = True
        Call frmRoomJA_Paint(Me)

        ' When the four message counters sum to more than 4, this counter becomes 2 and the guide
        ' is skipped. A counter of 0 shows the guide once and then sets the counter to 1.
        If 4 < (MESfrmClassJA + MESfrmLessonJA + MESfrmRoomJA + MESfrmTeachJA) Then MESfrmRoomJA = 2
        If MESfrmRoomJA = 0 Then
            gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の合計時数を一覧出来ます。" & vbCr & vbCr &
                            "背景の色が水色は「不足」、ピンク色は「過剰」を示します。" & vbCr & vbCr &
                            "名称をダブルクリックして詳細ウインドウを開き内訳の明細を確認し編集を行います"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmRoomJA = 1
        End If
        Exit Sub
' Error 7 re-runs the failing statement with Resume up to six times, then shows the memory message
' and closes. Any other error shows its number and continues with the next statement.
ErrHand:
        Select Case Err.Number
            Case 7
                If ERRcount > 5 Then
                    MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", "memory error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Sub
                End If
                ERRcount = ERRcount + 1
                Resume
        End Select
        MessageBox.Show(mdi2020.Instance, "Load Error " & Err.Number, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume Next

    End Sub
    ''' <summary>
    ''' Called directly rather than as a Paint event. In scroll mode a first pass positions the
    ''' tiles. A second pass then recomputes the grid, because turning AutoScroll on can change
    ''' scrollbar visibility, and it sets the fonts, draws the tiles and wires their handlers.
    ''' </summary>
    Public Sub frmRoomJA_Paint(ByVal eventSender As System.Object)

        ' Nothing is laid out after closing or while minimized, when the size would give no
        ' columns.
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        Me.SuspendLayout()


        If GBolUseLegacyUI Then
            If (PanelPBAR.VerticalScroll.Visible) Then
                PanelPBAR.VerticalScroll.Value = PanelPBAR.VerticalScroll.Minimum
            End If
        End If
        Me._Command3_0.Visible = GBolUseLegacyUI
        Me._Command3_1.Visible = GBolUseLegacyUI
        Dim i As Integer
        If Not GBolUseLegacyUI Then
            ' CInt(True) is -1, so a visible vertical scrollbar raises the reserved margin from
            ' 300 to 510 and can remove a column.
            XX = Int((15 * (Me.Width) - ((300 - CInt(PanelPBAR.VerticalScroll.Visible) * 210) / GSngSysFntHRatio)) / (ViewXpR2 * 1.05))
            yy = Int((15 * (Me.Height) - (900 / GSngSysFntHRatio)) / (ViewYpR2 * 1.05))
            ' If not even one tile fits, the form is widened to exactly one tile slot.
            If XX = 0 Then
                Me.Width = 0.06666666666666667 * (ViewXpR2 * 1.05)
                XX = 1
            End If
            If yy = 0 Then
                Me.Height = 0.06666666666666667 * (ViewYpR2 * 1.05 + 822)
                yy = 1
            End If
            If GBolUseLegacyUI = False AndAlso gintRoom > 0 Then
                Pcount = gintRoom
            Else
                Pcount = XX * yy
            End If
            If gintRoom > 0 Then
                ' The tile array is rebuilt whenever its upper bound differs from gintRoom.
                If UBound(Picture1) <> gintRoom Then
                    Call PrePictureBox(PanelPBAR, Picture1, gintRoom)
                End If
                For i = 1 To gintRoom

                    If GBolUseLegacyUI = False OrElse (i >= (CurPoint) And (i < CurPoint + Pcount)) Then

                        Picture1(i).Width = 0.06666666666666667 * ViewXpR2
                        Picture1(i).Height = 0.06666666666666667 * ViewYpR2
                        ' Column is (i-1) Mod XX and row is ((i-1) Mod Pcount)/XX truncated,
                        ' spaced at 1.05 tile sizes. With XX 4, tile 6 lands in column 1, row 1.
                        ' Adding AutoScrollPosition, which is negative when scrolled, keeps
                        ' positions relative to the scrolled content.
                        Picture1(i).Left = 0.06666666666666667 * (((i - 1) Mod XX) * ViewXpR2 * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
                        Picture1(i).Top = 0.06666666666666667 * (Int(((i - 1) Mod Pcount) / XX) * ViewYpR2 * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y
                        Picture1(i).Visible = True


                    Else
                        Picture1(i).Visible = False

                    End If
                Next

            End If

        End If

        Me.PanelPBAR.AutoScroll = (Not GBolUseLegacyUI)

        ' gintDAME is set to 2 for the length of the paint only when it was 0, and is reset at the
        ' end; other values are left as they are.
        If gintDAME = 0 Then gintDAME = 2

        XX = Int((15 * (Me.Width) - ((300 - CInt(PanelPBAR.VerticalScroll.Visible) * 210) / GSngSysFntHRatio)) / (ViewXpR2 * 1.05))
        yy = Int((15 * (Me.Height) - (900 / GSngSysFntHRatio)) / (ViewYpR2 * 1.05))
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * (ViewXpR2 * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * (ViewYpR2 * 1.05 + 822)
            yy = 1
        End If
        If GBolUseLegacyUI = False AndAlso gintRoom > 0 Then
            Pcount = gintRoom
        Else
            Pcount = XX * yy
        End If
        ' The font is the smaller of width/155 and height/50. The 1100 by 380 default gives 7.10
        ' against 7.6, so 7.10.
        fonSZ = ViewXpR2 / 155
        If fonSZ > ViewYpR2 / 50 Then fonSZ = ViewYpR2 / 50
        fonSZW = fonSZ + 1
        pX = ViewXpR2 / 5
        pXX = (ViewXpR2 - 20) / 6
        pY = (ViewYpR2 - fonSZW) / 5
        pYY = (ViewYpR2 - fonSZW - 20) / 6
        ' Snaps to the start of a page: with Pcount 6, CurPoint 10 becomes Int(9/6)*6+1 = 7.
        If Pcount > 1 Then
            CurPoint = Int((CurPoint - 1) / (Pcount)) * Pcount + 1
        End If
        ' In scroll mode, and whenever the index runs past the last room, the view starts at tile
        ' 1.
        If CurPoint > gintRoom OrElse GBolUseLegacyUI = False Then CurPoint = 1

        If gintRoom >= 0 Then
            If UBound(Picture1) <> gintRoom Then
                Call PrePictureBox(PanelPBAR, Picture1, gintRoom)
            End If
        End If

        ' Error 340 resets the tile size and retries the same statement; any other error skips to
        ' the next statement.
        On Error GoTo stQAErr
        If gintRoom > 0 Then
            For i = 1 To gintRoom

                If GBolUseLegacyUI = False OrElse ((i >= (CurPoint) And (i < CurPoint + Pcount))) Then


                    Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ)
                    Picture1(i).Width = 0.06666666666666667 * ViewXpR2
                    Picture1(i).Height = 0.06666666666666667 * ViewYpR2
                    Picture1(i).Left = 0.06666666666666667 * (((i - 1) Mod XX) * ViewXpR2 * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
                    Picture1(i).Top = 0.06666666666666667 * (Int(((i - 1) Mod Pcount) / XX) * ViewYpR2 * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y
                    Picture1(i).Visible = True
                    Picture1_Paint(Picture1(i))

                    ' Removing before adding keeps exactly one handler per event across repeated
                    ' paints.
                    RemoveHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                Else
                    Picture1(i).Visible = False
                End If
            Next
        End If
        ' Only visible tiles are added to the panel; hidden ones are added on a later paint once
        ' they are shown.
        For Each pic As PictureBox In Picture1
            If Not PanelPBAR.Controls.Contains(pic) Then
                If pic.Visible Then
                    PanelPBAR.Controls.Add(pic)
                End If
            End If
        Next

        Me.ResumeLayout(False)
        If gintDAME = 2 Then gintDAME = 0

        Exit Sub
stQAErr:
        If (Err.Number = 340) Then
            Picture1(i).Width = 0.06666666666666667 * ViewXpR2
            Picture1(i).Height = 0.06666666666666667 * ViewYpR2
            Resume
        End If
        Resume Next
    End Sub


    Private Sub frmRoomJA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles MyBase.Resize

        Me.frmRoomJA_Paint(Me)
    End Sub

    Private Sub frmRoomJA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing


        Dim MyChildForm As Object
        On Error Resume Next
        ' The window is restored first, so the width saved below is the normal size.
        Me.WindowState = FormWindowState.Normal
        On Error Resume Next
        ' Any open room detail windows close together with this list.
        For Each MyChildForm In mdi2020.Instance.MdiChildren
            If "frmRoomJS" = MyChildForm.Name Then
                MyChildForm.Close()
            End If
        Next

        ' Saved at 15 times the form size; Load multiplies by 1/15 to restore it.
        ViewXFR2 = 15 * (Me.Width)
        ViewYFR2 = 15 * (Me.Height)
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewXpR2", CStr(ViewXpR2))
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewYpR2", CStr(ViewYpR2))
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewXFR2", CStr(ViewXFR2))
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewYFR2", CStr(ViewYFR2))

        ' A zero column count makes any later Paint call, such as one from Resize, return at once.
        XX = 0
    End Sub
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The static flag ignores further double-clicks while one is being handled.
        Static ph As Boolean
        Dim MyChildForm As Object
        Dim R1 As frmRoomJS
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim index As Integer = CInt(eventSender.Tag)
        If ph Then Exit Sub
        ph = True


        ' The chosen index goes into gintRNO before any detail window is shown or created.
        gintRNO = index


        Me.WindowState = FormWindowState.Normal
        For Each MyChildForm In mdi2020.Instance.MdiChildren

            If "frmRoomJS" = MyChildForm.Name Then
                ' An existing detail window whose lblRoom value equals this index is brought
                ' forward instead of opening a duplicate.
                If Val(MyChildForm.lblRoom.Text) = index Then
                    MyChildForm.Show()
                    MyChildForm.WindowState = FormWindowState.Normal
                    MyChildForm.BringToFront()
                    ph = False
                    Exit Sub
                End If
            End If

        Next
        R1 = New frmRoomJS
        R1.Show()
        R1.BringToFront()
        ph = False
    End Sub
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Left is &H100000 and Right is &H200000, so the integer division gives 1 and
        ' 2. The comparison below divides both sides the same way.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim index As Integer = CInt(eventSender.Tag)
        If Button = System.Windows.Forms.MouseButtons.Right \ &H100000 Then
            ' The room index and current page start go into globals for the popup menu; only items
            ' 2, 5, 6 and 8 are shown.
            popRINDEX = index
            gintRNO = index
            gcurPoint = CurPoint
            mdi2020.Instance.menuClassJM(1).Visible = False
            mdi2020.Instance.menuClassJM(2).Visible = True
            mdi2020.Instance.menuClassJM(3).Visible = False
            mdi2020.Instance.menuClassJM(4).Visible = False
            mdi2020.Instance.menuClassJM(5).Visible = True
            mdi2020.Instance.menuClassJM(6).Visible = True
            mdi2020.Instance.menuClassJM(7).Visible = False
            mdi2020.Instance.menuClassJM(8).Visible = True
            mdi2020.Instance.menuClassJM(9).Visible = False
            mdi2020.Instance.menuClassJM(10).Visible = False


            mdi2020.Instance.PopupClassJ.Show(CType(eventSender, System.Windows.Forms.Control), CInt(x), CInt(y))
        End If
    End Sub
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)

        Dim HM, PS, i, cnt, index, s As Integer
        Dim ffFLG, SS As Single

        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        index = CInt(eventSender.Tag)
        ' Hidden tiles are skipped, as is any paint before Paint has computed fonSZ.
        If Not Picture1(index).Visible Or fonSZ = 0 Then Exit Sub

        Call ClsP(Picture1(index))
        Dim g As Graphics = Graphics.FromImage(Picture1(index).Image) 'PictureBox表示用のグラフィックスオブジェクトを作成


        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias


        ' A positive count from fRJcheck picks the warning colour and tooltip. HM, printed as the
        ' total below, is also passed to fRJcheck.
        cnt = fRJcheck(index, PS, i, HM, s)

        If cnt > 0 Then
            Picture1(index).BackColor = System.Drawing.ColorTranslator.FromOle(13421823)
            ToolTip1.SetToolTip(Picture1(index), "授業時数が多すぎます。授業時数を減らすか同時収容数を増加してください。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します。")
        Else
            ToolTip1.SetToolTip(Picture1(index), "ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示、右クリックでメニュー選択")
            Picture1(index).BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
        End If

        ffFLG = 1
        SS = 0
        ' The room's own colour is used for the name only when gintRColorFlg is positive;
        ' ForeColor goes back to black before the total line.
        If (gintRColorFlg > 0) Then
            Picture1(index).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(index).lngColor)
        Else
            Picture1(index).ForeColor = Color.Black
        End If


        ffFLG = 1
        ' The last argument grows with fonSZ: 0.1333*fonSZ for the name line and 1.6*fonSZ for the
        ' total line, e.g. 0.93 and 11.2 at fonSZ 7.
        SS = fonSZ * 1.333F * 0.1
        Call GRPDrawstring(Trim(Room(index).strName) & " 教室", g, Picture1(index).Font, Picture1(index).ForeColor, ffFLG, SS)
        Picture1(index).ForeColor = Color.Black

        ffFLG = fonSZ
        SS = fonSZ * 1.333F * 1.2
        Call GRPDrawstring("合計: " & HM & " 時間", g, Picture1(index).Font, Picture1(index).ForeColor, ffFLG, SS)
        ' Disposes the Graphics created from the tile image in this call.
        g.Dispose()

    End Sub


End Class
