' Shows every lesson as a tile (one picture box per lesson, numbered 1 to gintLesson) with its
' name and total hours, inside the panel PanelPBAR. Load sizes the form from saved or default twip
' sizes and works out the columns XX, rows yy and page size Pcount. frmLessonJA_Paint, run by
' Resize, Shown and the Command3 buttons, recomputes that grid, places and paints the tiles, and
' attaches their mouse handlers. In legacy UI mode tiles are paged from CurPoint in steps of
' Pcount; otherwise all tiles sit in one scrolling panel. Double-click or name search sets gintLNO
' and opens or raises a frmLessonJS window, and closing saves the sizes with SaveSetting.
Option Strict Off
Option Explicit On
Partial Public Class frmLessonJA
    Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Number of tile columns that fit the form width, kept at least 1; the value 0 makes
    ''' frmLessonJA_Paint return at once, before Load and after closing.
    ''' </summary>
    Private XX As Integer
	''' <summary>
	''' Tiles per page: XX * yy in legacy mode, or every lesson when the non-legacy UI has lessons.
	''' </summary>
	Private Pcount As Integer
	''' <summary>
	''' Number of tile rows that fit the form height, kept at least 1.
	''' </summary>
	Private yy As Integer
	''' <summary>
	''' 1-based lesson number of the first tile on the current legacy page; the non-legacy UI always
	''' sets it to 1.
	''' </summary>
	Private CurPoint As Integer
	Private modeFLG As Integer
	Private updateFLG As Integer
	Private popupMODE As Integer
	''' <summary>
	''' Tile font size, rebuilt in each Paint from the cell size: the default 1100 x 380 cell gives
	''' min(1100/155, 380/50) = min(7.10, 7.6) = 7.10.
	''' </summary>
	Private fonSZ As Single
	Private fonSZW As Single
	Private pX As Single
	Private pY As Single
	Private pXX As Single
	Private pYY As Single
	Private busy As Integer
	
    ''' <summary>
    ''' The code expects Length - 1 to equal gintLesson, so a tile is reached by its lesson number,
    ''' the same number its Tag holds.
    ''' </summary>
    Public Picture1() As System.Windows.Forms.PictureBox
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Errors raised while closing are ignored.
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared handler for the four Command3 buttons that Load attaches; the sender's Tag picks the
    ''' action: 0 next page, 1 previous page, 2 larger tiles, 3 smaller tiles.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)


        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                ' Moves forward only while the new page start is still a real lesson.
                If CurPoint + Pcount <= gintLesson Then
                    CurPoint = CurPoint + Pcount
                    frmLessonJA_Paint(Me)
                End If
            Case 1
                If CurPoint > 1 Then
                    ' Steps back one page and clamps at lesson 1, so a partial first page cannot
                    ' give a start below 1.
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmLessonJA_Paint(Me)
                End If
            Case 3
                ' Shrinking stops at a font size of 2.
                If fonSZ > 2 Then
                    ' Scales the cell by (fonSZ - 1) / fonSZ so it shrinks with the font; with
                    ' fonSZ 7 a 1100-twip width becomes 1100 * 6 / 7 = 943.
                    ViewXpL2 = ViewXpL2 * (fonSZ - 1) / fonSZ
                    ViewYpL2 = ViewYpL2 * (fonSZ - 1) / fonSZ
                    fonSZ = fonSZ - 1
                    frmLessonJA_Paint(Me)
                End If
            Case 2
                ' Enlarging is allowed only while the cell width plus 100 stays under the MDI
                ' parent's width in twips (15 per pixel).
                If ViewXpL2 + 100 < 15 * mdi2020.Instance.Width Then
                    ViewXpL2 = ViewXpL2 * (fonSZ + 1) / fonSZ
                    ViewYpL2 = ViewYpL2 * (fonSZ + 1) / fonSZ
                    fonSZ = fonSZ + 1
                    frmLessonJA_Paint(Me)
                End If

        End Select
        ' Raising Resize runs frmLessonJA_Paint again, so the grid is rebuilt even when no case
        ' applied.
        OnResize(New System.EventArgs())

    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' The static flag blocks a second search from starting while one is still open.
        Static busy As Boolean
        If busy = True Then Exit Sub
        busy = True
        On Error GoTo ERR_Renamed

        Dim stxt As String
        Dim newL As frmLessonJS
        Dim i, ii As Integer
        Dim frm As Object
        If gintLesson <= 0 Then
            busy = False
            Exit Sub
        End If
        i = 0
        ' An empty result ends the search with no message.
        stxt = FandS.InhInputBox("検索する科目名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる科目の詳細ウインドウを開きます", "科目名称の検索", "", -1, -1)
        If stxt = "" Then
            busy = False
            Exit Sub
        End If

        ' Every lesson whose trimmed name contains the trimmed text is opened, so several matches
        ' open several windows.
        For ii = 1 To gintLesson
            If InStr(Trim(Lesson(ii).strName), Trim(stxt)) <> 0 Then
                i = 1
                ' gintLNO is set before frmLessonJS is created, so the global holds the matched
                ' lesson when that window is built.
                gintLNO = ii
                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                For Each frm In mdi2020.Instance.MdiChildren
                    If "frmLessonJS" = frm.Name Then
                        ' A detail window already showing this lesson is brought forward instead,
                        ' and the search then stops without checking later lessons.
                        If Val(frm.lblLesson.Text) = ii Then
                            frm.Show()
                            frm.WindowState = 0
                            frm.BringToFront()
                            busy = False
                            Exit Sub
                        End If
                    End If
                Next
                newL = New frmLessonJS()
                newL.Show()
                newL.BringToFront()
            End If
        Next
        If i = 0 Then
            MessageBox.Show(mdi2020.Instance, "[" & stxt & "]を含む科目が見つかりませんでした", "科目名称の検索", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If
        busy = False
        On Error Resume Next
        Exit Sub

ERR_Renamed:
        ' Resume clears the pending error before the flag is reset and the message is shown.
        Resume ERR_Show
ERR_Show:
        busy = False
        MessageBox.Show(mdi2020.Instance, "メモリまたはディスク容量が不足してきました", "システムリソース不足")
    End Sub


    Private Sub frmLessonJA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim ErrLoop As Integer

        ' The form stays disabled while handlers, tiles and sizes are set up.
        Me.Enabled = False
        ErrLoop = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1
        ' Each handler is removed before it is added, so a repeated Load still leaves exactly one
        ' subscription.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click
        MainAndSub.sfrmEnableALLnMe(Me, False)
        MainAndSub.sJSSETALL(False)
        Call CntMake.PictureBoxARM(Picture1, gintLesson, False)
        On Error GoTo ERR_Renamed
        ' ViewXFL2 and ViewYFL2 hold the saved form size in twips, 15 per pixel; 0 means no saved
        ' size, and a default scaled by GSngSysFntHRatio is used instead.
        If ViewXFL2 = 0 Then
            Me.Width = 394.6666666666667 / GSngSysFntHRatio
            Me.Height = 271.2 / GSngSysFntHRatio
        Else
            Me.Width = 0.06666666666666667 * ViewXFL2
            Me.Height = 0.06666666666666667 * ViewYFL2
        End If
        If ViewXpL2 = 0 Then ViewXpL2 = 1100 : ViewYpL2 = 380
        ' Columns are the usable width in twips divided by the cell width plus a 5% gap; with
        ' ratio 1 the default form gives (5920 - 60) / 1155 = 5.07, so 5 columns.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpL2 * 1.05))
        ' With ratio 1 the default height gives (4068 - 820) / 399 = 8.14, so 8 rows and a Pcount
        ' of 40.
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpL2 * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy
        MainAndSub.sfrmEnableALLnMe(Me, True)
        Me.Enabled = True
        ' When the four form message counters add up to more than 4, this form's guide is marked
        ' as already seen.
        If MESfrmClassJA + MESfrmLessonJA + MESfrmRoomJA + MESfrmTeachJA > 4 Then
            MESfrmLessonJA = 2
        End If
        ' The guide text is shown only while MESfrmLessonJA is 0 and is then marked as shown.
        If MESfrmLessonJA = 0 Then
            gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の合計時数を一覧出来ます。" & vbCr & vbCr & "名称をダブルクリックして詳細ウインドウを開き内訳の明細を確認し編集を行います"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmLessonJA = 1
        End If

        Exit Sub
ERR_Renamed:
        Select Case Err.Number
            ' Error 7 re-runs the failing statement up to six times before the form reports it and
            ' closes.
            Case 7
                If ErrLoop > 5 Then
                    MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", "memory error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Sub
                Else
                    ErrLoop = ErrLoop + 1
                    Resume
                End If
            Case Else
                MessageBox.Show(mdi2020.Instance, "Load Error " & Err.Number, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                ' Any other error is reported and loading continues at the next statement.
                Resume Next
        End Select
    End Sub

    Public Sub frmLessonJA_Paint(ByVal eventSender As System.Object)
        Dim ii As Integer

        If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then Exit Sub
        Me.SuspendLayout()
        ' In legacy mode the panel is scrolled back to the top so tiles are placed from the top.
        If GBolUseLegacyUI AndAlso PanelPBAR.VerticalScroll.Visible Then PanelPBAR.VerticalScroll.Value = PanelPBAR.VerticalScroll.Minimum
        If Not GBolUseLegacyUI Then
            ' With Option Strict Off a visible scrollbar converts True to -1, so the side margin
            ' becomes 300 + 210 = 510 twips, or 300 without it.
            XX = Int((15 * Me.Width - (300 - PanelPBAR.VerticalScroll.Visible * 210) / GSngSysFntHRatio) / (ViewXpL2 * 1.05))
            yy = Int((15 * Me.Height - 900 / GSngSysFntHRatio) / (ViewYpL2 * 1.05))
            ' If not even one cell fits, the form is widened to one cell and one column is used.
            If XX = 0 Then Me.Width = 0.06666666666666667 * (ViewXpL2 * 1.05) : XX = 1
            If yy = 0 Then Me.Height = 0.06666666666666667 * (ViewYpL2 * 1.05 + 822 / GSngSysFntHRatio) : yy = 1
            If Not GBolUseLegacyUI AndAlso gintLesson > 0 Then Pcount = gintLesson Else Pcount = XX * yy
            If gintLesson > 0 Then
                ' The tile array is rebuilt whenever its size no longer matches the lesson count.
                If Picture1.Length - 1 <> gintLesson Then
                    CntMake.PrePictureBox(PanelPBAR, Picture1, gintLesson)
                End If
                For ii = 1 To gintLesson
                    If GBolUseLegacyUI = False OrElse (ii >= CurPoint And ii < CurPoint + Pcount) Then
                        Picture1(ii).Width = 0.06666666666666667 * ViewXpL2
                        Picture1(ii).Height = 0.06666666666666667 * ViewYpL2
                        ' Column is (ii - 1) Mod XX and row is ((ii - 1) Mod Pcount) / XX, both in
                        ' twips converted to pixels; with XX 5 and Pcount 40, lesson 42 lands in
                        ' column 1, row 0 of its page. AutoScrollPosition is added so positions
                        ' follow the scrolled content.
                        Picture1(ii).Left = 0.06666666666666667 * (CInt((ii - 1) Mod XX) * ViewXpL2 * 1.05 + (10 / GSngSysFntHRatio)) + PanelPBAR.AutoScrollPosition.X
                        Picture1(ii).Top = 0.06666666666666667 * (Int(((ii - 1) Mod Pcount) / XX) * ViewYpL2 * 1.05 + (30 / GSngSysFntHRatio)) + PanelPBAR.AutoScrollPosition.Y
                        Picture1(ii).Visible = True
                    Else
                        Picture1(ii).Visible = False
                    End If
                Next
            End If
        End If
        ' Legacy mode turns off scrolling and shows the paging buttons; the non-legacy UI hides
        ' them.
        PanelPBAR.AutoScroll = Not GBolUseLegacyUI
        _Command3_0.Visible = GBolUseLegacyUI
        _Command3_1.Visible = GBolUseLegacyUI

        ' gintDAME is set to 2 only when it was 0 and cleared at the end only if it is still 2, so
        ' another nonzero value set elsewhere is kept.
        If gintDAME = 0 Then gintDAME = 2
        ' The grid is computed again for both modes, after the non-legacy pass may have changed
        ' the form size and scrollbar.
        XX = Int((15 * Me.Width - (300 - PanelPBAR.VerticalScroll.Visible * 210) / GSngSysFntHRatio) / (ViewXpL2 * 1.05))
        yy = Int((15 * Me.Height - 900 / GSngSysFntHRatio) / (ViewYpL2 * 1.05))
        If XX = 0 Then Me.Width = 0.06666666666666667 * (ViewXpL2 * 1.05) : XX = 1
        If yy = 0 Then Me.Height = 0.06666666666666667 * (ViewYpL2 * 1.05 + 822 / GSngSysFntHRatio) : yy = 1
        If Not GBolUseLegacyUI AndAlso gintLesson > 0 Then Pcount = gintLesson Else Pcount = XX * yy

        fonSZ = ViewXpL2 / 155
        If fonSZ > ViewYpL2 / 50 Then fonSZ = ViewYpL2 / 50
        fonSZW = fonSZ + 1
        pX = ViewXpL2 / 5
        pXX = (ViewXpL2 - 20) / 6
        pY = (ViewYpL2 - fonSZW) / 5
        pYY = (ViewYpL2 - fonSZW - 20) / 6
        ' This snaps CurPoint to the start of its page after the page size changes: 41 with a new
        ' Pcount of 30 becomes Int(40 / 30) * 30 + 1 = 31.
        If Pcount > 1 Then CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        ' In legacy mode a page start beyond the last lesson goes back to 1.
        If CurPoint > gintLesson OrElse Not GBolUseLegacyUI Then CurPoint = 1
        ' A count of 0 still passes this test, so the tile array is resized for no lessons.
        If gintLesson >= 0 Then
            If Picture1.Length - 1 <> gintLesson Then
                CntMake.PrePictureBox(PanelPBAR, Picture1, gintLesson)
            End If
        End If
        On Error GoTo ERR_Renamed
        If gintLesson > 0 Then
            For ii = 1 To gintLesson
                If GBolUseLegacyUI = False OrElse (ii >= CurPoint And ii < CurPoint + Pcount) Then
                    Picture1(ii).Width = 0.06666666666666667 * ViewXpL2
                    Picture1(ii).Height = 0.06666666666666667 * ViewYpL2
                    Picture1(ii).Left = 0.06666666666666667 * (CInt((ii - 1) Mod XX) * ViewXpL2 * 1.05 + (10 / GSngSysFntHRatio)) + PanelPBAR.AutoScrollPosition.X
                    Picture1(ii).Top = 0.06666666666666667 * (Int(((ii - 1) Mod Pcount) / XX) * ViewYpL2 * 1.05 + (30 / GSngSysFntHRatio)) + PanelPBAR.AutoScrollPosition.Y
                    Picture1(ii).Visible = True
                    ' Each placed tile is redrawn at once, using the fonSZ just computed.
                    Call Picture1_Paint(Picture1(ii))
                    ' Removing before adding keeps one handler per tile, even though Paint runs on
                    ' every resize.
                    RemoveHandler Picture1(ii).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(ii).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(ii).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(ii).MouseUp, AddressOf Picture1_MouseUp
                Else
                    Picture1(ii).Visible = False
                End If
            Next
        End If

        ' Visible tiles not yet inside the panel are added to it, so they scroll with it.
        For Each pb As System.Windows.Forms.PictureBox In Picture1
            If Not PanelPBAR.Controls.Contains(pb) AndAlso pb.Visible Then PanelPBAR.Controls.Add(pb)
        Next
        Me.ResumeLayout(True)
        If gintDAME = 2 Then gintDAME = 0
        Exit Sub
ERR_Renamed:
        ' On error 340 the tile size is set again and the failing statement retried; any other
        ' error skips to the next statement.
        If Err.Number = 340 Then
            Picture1(ii).Width = 0.06666666666666667 * ViewXpL2
            Picture1(ii).Height = 0.06666666666666667 * ViewYpL2
            Resume
        End If
        Resume Next
    End Sub

    Private Sub frmLessonJA_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Every size change rebuilds the grid, because XX, yy and Pcount depend on the form size.
        frmLessonJA_Paint(Me)
    End Sub

    Private Sub frmLessonJA_FormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing

        On Error Resume Next
        ' Returning to the normal state first makes the saved Width and Height the restored size.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        On Error Resume Next

        Dim frm As Object
        For Each frm In mdi2020.Instance.MdiChildren
            ' Each open detail window is closed with this list.
            If "frmLessonJS" = frm.Name Then frm.Close()
        Next

        ' Sizes are saved in twips, the unit that Load reads back.
        ViewXFL2 = 15 * Me.Width
        ViewYFL2 = 15 * Me.Height

        Call SaveSetting("ideaAI2026T", "SIZE", "ViewXpL2", ViewXpL2)
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewYpL2", ViewYpL2)
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewXFL2", ViewXFL2)
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewYFL2", ViewYFL2)
        ' Resetting XX makes any later Paint call return at once.
        XX = 0
    End Sub
    Public Sub Picture1_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Static busy As Boolean
        Dim mNOm As Integer

        ' The tile's Tag holds its lesson number; a tile without a number is ignored.
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        mNOm = eventSender.Tag
        If busy Then Exit Sub
        busy = True
        gintLNO = mNOm
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Dim frm As Object
        For Each frm In mdi2020.Instance.MdiChildren
            If "frmLessonJS" = frm.Name Then
                ' An open detail window whose lblLesson shows this number is raised instead of
                ' opening a second one.
                If Val(frm.lblLesson.Text) = mNOm Then
                    frm.Show()
                    frm.WindowState = 0
                    frm.BringToFront()
                    busy = False
                    Exit Sub
                End If
            End If
        Next
        Dim newL As New frmLessonJS()
        newL.Show()
        newL.BringToFront()

        busy = False
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Right is &H200000, so dividing by &H100000 gives 2 for a right click.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim mNOm As Integer
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        mNOm = eventSender.Tag
        If Button = 2 Then
            ' Stores the tile, page start and lesson in globals so the shared popup menu's
            ' handlers know which lesson was clicked.
            popCINDEX = mNOm
            gcurPoint = CurPoint
            gintLNO = mNOm
            ' Only items 3, 5, 6 and 9 of the shared menu are shown for lesson tiles.
            mdi2020.Instance.menuClassJM(1).Visible = False
            mdi2020.Instance.menuClassJM(2).Visible = False
            mdi2020.Instance.menuClassJM(3).Visible = True
            mdi2020.Instance.menuClassJM(4).Visible = False
            mdi2020.Instance.menuClassJM(5).Visible = True
            mdi2020.Instance.menuClassJM(6).Visible = True
            mdi2020.Instance.menuClassJM(7).Visible = False
            mdi2020.Instance.menuClassJM(8).Visible = False

            mdi2020.Instance.menuClassJM(9).Visible = True
            mdi2020.Instance.menuClassJM(10).Visible = False
            ' The menu opens at the click point, relative to the tile.
            mdi2020.Instance.PopupClassJ.Show(CType(eventSender, System.Windows.Forms.Control), CInt(X), CInt(Y))
        End If
    End Sub

    Public Sub Picture1_Paint(ByVal eventSender As Object)
        Dim mNOm, Sisu As Integer
        Dim mSisu1, mSisu2, mSisu3, KaiS As Integer

        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        mNOm = eventSender.Tag

        ' Hidden tiles are skipped, and so is every tile while fonSZ is 0.
        If Picture1(mNOm).Visible = False Or fonSZ = 0 Then Exit Sub

        FandS.ClsP(Picture1(mNOm))
        Dim gghh As Graphics
        ' Text is drawn onto the tile's Image, not on the control's screen surface.
        gghh = Graphics.FromImage(Picture1(mNOm).Image)
        gghh.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        ' mSisu2, passed to fLJcheck, is the value drawn as the total hours.
        Sisu = fLJcheck(mNOm, mSisu1, KaiS, mSisu2, mSisu3)
        Picture1(mNOm).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Picture1(mNOm).Font = CFontSize(Picture1(mNOm).Font, fonSZ)
        ' Only the name line uses the lesson's colour, and only when gintLColorFlg is above 0; the
        ' total line is reset to black.
        If gintLColorFlg > 0 Then Picture1(mNOm).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(mNOm).lngColor) Else Picture1(mNOm).ForeColor = System.Drawing.Color.Black
        Dim gPntX, gPntY As Single
        gPntX = 0
        ' fonSZ * 1.333 converts the point size to pixels; with fonSZ 7 the name line sits at 0.93
        ' px and the total line, indented by fonSZ, at 11.2 px.
        gPntY = fonSZ * 1.333F * 0.1
        GRPDrawstring(Trim(Lesson(mNOm).strName) & " 科目", gghh, Picture1(mNOm).Font, Picture1(mNOm).ForeColor, gPntX, gPntY)
        Picture1(mNOm).ForeColor = System.Drawing.Color.Black
        gPntX = fonSZ
        gPntY = fonSZ * 1.333F * 1.2
        GRPDrawstring("合計: " & mSisu2 & " 時間", gghh, Picture1(mNOm).Font, Picture1(mNOm).ForeColor, gPntX, gPntY)
        ' The Graphics object is disposed here because it is created for every tile on every
        ' repaint.
        gghh.Dispose()
    End Sub

    Private Sub frmLessonJA_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The layout runs twice because the margin depends on whether the scrollbar is visible,
        ' and that depends on where the first pass placed the tiles.
        Call frmLessonJA_Paint(Me)
        Call frmLessonJA_Paint(Me)
    End Sub


    Private Shared _instance As frmLessonJA

    Public Shared ReadOnly Property Instance() As frmLessonJA
        Get
            ' A new form is made on first use and again after the previous one is disposed, as
            ' when it is closed.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmLessonJA()
            End If

            Return _instance
        End Get
    End Property

End Class
