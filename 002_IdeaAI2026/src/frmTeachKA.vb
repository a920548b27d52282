' Shows one tile per teacher in a paged grid and lets the user edit that teacher's half-day
' settings by clicking. Each tile draws the teacher's name, then one upper and one lower swatch
' per day, built from Teach(...).iOPT.iNM and InTeach2020 data. A left click on a swatch toggles
' the value 90 over that half-day's hours through sKinseiCHG, while a click elsewhere on the tile,
' or a double-click, opens or raises a frmTeachS window. Load, frmTeachKA_Paint and Resize all
' recompute the shared grid state (XX, yy, Pcount, CurPoint) and the tile metrics (fonSZ, pX..pYY)
' from the form size and ViewXpTK/ViewYpTK, which are kept at 15 times pixel scale. Resize does
' nothing until Load has set sFin, and FormClosing saves the sizes that the next Load reads back.
Option Strict Off
Option Explicit On
Partial Public Class frmTeachKA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Number of tile columns that fit across the form. It is at least 1 after any layout pass.
    ''' FormClosing sets it to 0 so that later frmTeachKA_Paint calls return at once.
    ''' </summary>
    Dim XX As Integer
    ''' <summary>
    ''' Tiles per page, always XX * yy. Paging moves CurPoint by this amount.
    ''' </summary>
    Dim Pcount As Integer
    ''' <summary>
    ''' Number of tile rows that fit down the form. It is forced to at least 1.
    ''' </summary>
    Dim yy As Integer
    '***** 高速描画用
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer
    ''' <summary>
    ''' Font size for tile text. It starts from the tile width per day and is capped by half the
    ''' tile height. The zoom buttons change it in steps of +2 or -1.
    ''' </summary>
    Private fonSZ As Single
    Private fonSZW As Single
    ''' <summary>
    ''' pX/pY are the swatch width and height (82% of a cell). pXX/pYY are the cell pitch per day
    ''' and per half-day. All four are in pixels, because the tile sizes are divided by 15.
    ''' </summary>
    Private pX As Single
    Private pY As Single
    Private pXX As Single
    Private pYY As Single
    Private busy As Integer
    ''' <summary>
    ''' Set only at the end of a successful Load, so Resize events raised while the form is being
    ''' built do no layout.
    ''' </summary>
    Dim sFin As Boolean = False
    Private Shared _instance As frmTeachKA
    ''' <summary>
    ''' Returns the form held in _instance, creating a new one only when none exists or the old one
    ''' was disposed. It does not show the form.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmTeachKA
        Get

            ' シングルトン・オブジェクトが必要になったときに

            ' インスタンスが作成されていなければ作成する

            ' (Initialize オブジェクトの初期化時に作成される)

            If _instance Is Nothing OrElse _instance.IsDisposed Then

                _instance = New frmTeachKA

            End If


            ' シングルトン・オブジェクトを返す

            Return _instance

        End Get

    End Property

    ''' <summary>
    ''' Toggles hours iST..iED of day iD for teacher TT. If any hour in the range already holds 90,
    ''' every hour is restored from gintKihon. Otherwise the hours are set to 90. Example: range 1-4
    ''' with hour 2 at 90 resets all four hours to their gintKihon values. The ByRef arguments are
    ''' only read.
    ''' </summary>
    Private Sub sKinseiCHG(ByRef iST As Integer, ByRef iED As Integer, ByRef TT As Integer,
     ByRef iD As Integer)
        Dim KOMAFLG As Integer
        KOMAFLG = 0
        Dim I As Integer
        ' Scans for an existing 90 to decide the direction of the toggle.
        For I = iST To iED
            If Teach(TT).iOPT.iNM(iD, I) = 90 Then
                KOMAFLG = 1
                Exit For
            End If
        Next I
        If KOMAFLG = 0 Then
            For I = iST To iED
                ' Hours with IntNumZero > 0 are set to 90, and reported through TsjOut with mode
                ' 2, only while Check1 is checked. When it is unchecked, those hours are left as
                ' they are and the half-day can end up only partly set.
                If InTeach2020(TT).DDHH(iD)(I).IntNumZero > 0 Then
                    If Check1.CheckState = 1 Then
                        Teach(TT).iOPT.iNM(iD, I) = 90
                        TsjOut((TT), iD, I, 2)
                    End If
                Else
                    Teach(TT).iOPT.iNM(iD, I) = 90
                End If
            Next I
        Else
            For I = iST To iED
                ' Undoing copies back the values kept in gintKihon, not a fixed value.
                Teach(TT).iOPT.iNM(iD, I) = gintKihon.iNM(iD, I)
            Next I
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button's Tag picks the action: 0 next page, 1 previous page, 2 zoom in, 3 zoom out. Each
    ''' action ends by redrawing the whole grid through frmTeachKA_Paint.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_0.Click, _Command3_1.Click, _Command3_2.Click, _Command3_3.Click
        ' Option Strict Off lets the Object-typed Tag convert implicitly to Integer.
        Dim Index As Integer = eventSender.Tag
        On Error Resume Next
        Select Case Index
            Case 0
                ' A page only advances while its first index stays within gintTeach. Example: 10
                ' teachers and Pcount 4 step 1 → 5 → 9, then stop, because 13 > 10.
                If CurPoint + Pcount <= gintTeach Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        Dim APicture As Object
                        For Each APicture In Picture1
                        Next
                    End If
                    CurPoint = CurPoint + Pcount
                    Call frmTeachKA_Paint(Me)
                End If
            Case 1
                If CurPoint > 1 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        Dim APicture As Object
                        For Each APicture In Picture1
                        Next
                    End If
                    CurPoint = CurPoint - Pcount
                    ' Stepping back from a position that is not on a page boundary could go below
                    ' 1, so the value is clamped.
                    If CurPoint < 1 Then CurPoint = 1
                    Call frmTeachKA_Paint(Me)
                End If
            Case 3
                ' Zoom out stops once fonSZ reaches 2. The tile size is rebuilt from fonSZ: width
                ' 20*fonSZ per day and height 60*fonSZ. Example: 6 days and fonSZ 5 give 600 by
                ' 300.
                If fonSZ > 2 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        Dim APicture As Object
                        For Each APicture In Picture1
                        Next
                    End If
                    fonSZ = fonSZ - 1
                    ViewXpTK = CInt(gintDay * 20 * fonSZ)
                    ViewYpTK = CInt(40 * fonSZ + 20 * fonSZ)
                    Call frmTeachKA_Paint(Me)
                End If
            Case 2
                ' Zoom in adds 2 to fonSZ, which widens the tile by 40 per day. It is allowed only
                ' while the widened tile still fits inside the main window, whose width is scaled
                ' by 15 to match.
                If ViewXpTK + gintDay * 40 < 15 * mdi2020.Instance.Width Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        Dim APicture As Object
                        For Each APicture In Picture1
                        Next
                    End If
                    fonSZ = fonSZ + 2
                    ViewXpTK = CInt(gintDay * 20 * fonSZ)
                    ViewYpTK = CInt(40 * fonSZ + 20 * fonSZ)
                    Call frmTeachKA_Paint(Me)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds the control arrays, restores the saved window size, computes the grid and lays out
    ''' the first page of tiles. It then wires the tile handlers and shows the guide message the
    ''' first time. The form stays disabled until layout is done.
    ''' </summary>
    Private Sub frmTeachKA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Command3 = New Button() {_Command3_0, _Command3_1, _Command3_2, _Command3_3}

        Picture1 = New PictureBox() {_Picture1_0}
        Picture1(0).Visible = False
        Me.Enabled = False
        Me.Height = 386.6666666666667 / GSngSysFntHRatio
        Me.Width = 540 / GSngSysFntHRatio
        ' カレントオブジェクトをもとにインデックス付きコントロール配列を作成
        PictureBoxARM(Picture1, gintTeach, False)
        gTeachAFLG = 1 'forms in
        Dim FF As Integer = 0
        Dim II As Integer
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1
        sfrmEnableALLnMe(Me, False)
        Picture1(0).Refresh()
        ' Error 7 (out of memory) is retried. Any other error is reported, and loading then
        ' continues with the next statement.
        On Error GoTo ERDoCK
        ' A saved size of 0 means nothing was stored, so the default size is used. A saved size is
        ' divided by 15 to get pixels.
        If ViewXFTK = 0 Then
            Me.Height = 386.6666666666667 / GSngSysFntHRatio
            Me.Width = 540 / GSngSysFntHRatio
        Else
            Me.Width = 0.06666666666666667 * ViewXFTK
            Me.Height = 0.06666666666666667 * ViewYFTK
        End If
        ' The default tile size is 130 per day wide and 410 high, at the same 15x scale.
        If ViewXpTK = 0 Then
            ViewXpTK = gintDay * 130
            ViewYpTK = 410
        End If
        ' Tiles are spaced at 105% of their size. Example: a 540-pixel-wide form gives 8100 - 60 =
        ' 8040, and 6 days give 780 * 1.05 = 819, so XX = 9. Load reserves 820 for the top area,
        ' while Paint and Resize reserve 1120.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpTK * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpTK * 1.05))
        ' When no tile fits, the form is resized to hold exactly one, so later divisions by XX are
        ' safe.
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * (ViewXpTK * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * (ViewYpTK * 1.05 + 822)
            yy = 1
        End If
        ' Example: ViewXpTK 780, 6 days and ViewYpTK 410 give fonSZ 6.5, which is under the cap of
        ' 10.25, so fonSZW is 7.5. pXX = 700/6/15 ≈ 7.78, and pYY = (410 - 112.5 - 80)/2/15 =
        ' 7.25.
        fonSZ = ViewXpTK / 20 / gintDay
        If fonSZ > ViewYpTK / 20 / 2 Then fonSZ = ViewYpTK / 20 / 2
        fonSZW = fonSZ + 1
        pX = (ViewXpTK - 80) / gintDay * 0.82 / 15
        pXX = (ViewXpTK - 80) / gintDay / 15
        pY = ((ViewYpTK - fonSZW * 15 - 80) / 2 * 0.82) / 15
        pYY = ((ViewYpTK - fonSZW * 15 - 80) / 2) / 15
        Pcount = XX * yy

        If gintTeach > 0 Then
            For II = 1 To gintTeach
                ' Only tiles up to Pcount+1 are sized here. Later tiles are laid out by
                ' frmTeachKA_Paint when their page is shown.
                If II <= Pcount + 1 Then
                    Picture1(II).Width = 0.06666666666666667 * ViewXpTK
                    Picture1(II).Height = 0.06666666666666667 * ViewYpTK
                    If II >= CurPoint And II < CurPoint + Pcount Then
                        ' Column (II-1) Mod XX and row Int((II-1)/XX), offset by a 10 margin and a
                        ' 780 header. Example: with XX 3, tile 5 sits at column 1, row 1.
                        Picture1(II).Left = 0.06666666666666667 * ((II - 1) Mod XX * ViewXpTK * 1.05 + 10)
                        Picture1(II).Top = 0.06666666666666667 * (Int((II - 1) / XX) * ViewYpTK * 1.05 + 780 / GSngSysFntHRatio)
                        Picture1(II).Visible = True
                        Call Picture1_Paint(Picture1(II))
                    Else
                        Picture1(II).Visible = False
                    End If
                End If
            Next II
        End If
        PicHelp_Paint()
        ' Adds every box to Controls. frmTeachKA_Paint later adds only visible boxes that are not
        ' yet present.
        Me.Controls.AddRange((Picture1))
        ControlDoubleClick(Picture1, AddressOf Picture1_DoubleClick)
        ControlMouseUp(Picture1, AddressOf Picture1_MouseUp)
        sfrmEnableALLnMe(Me, True)
        Me.Enabled = True
        ' MESfrmTeachKA makes the guide window appear only on the first load.
        If MESfrmTeachKA = 0 Then
            gstrGuideMES(1) = "先生の禁制時間を半日あるいは一日単位で設定、変更します。" + vbCr + vbCr + "タイル表示の明細部分をクリックして修正したり、" + vbCr + "名称をダブルクリックして詳細設定のウインドウを開いて編集できます"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmTeachKA = 1
        End If
        sFin = True
        Exit Sub
ERDoCK:
        Select Case Err.Number
            Case 7
                If FF > 5 Then
                    MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", "memory error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Sub
                Else
                    FF = FF + 1
                    ' Resume re-runs the statement that failed. FF counts the retries, and after
                    ' six failures the form closes.
                    Resume
                End If
            Case Else
                MessageBox.Show(mdi2020.Instance, "Load Error " + CStr(Err.Number), "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        ' For other errors, loading carries on past the failing statement, so some tiles may be
        ' left unset.
        Resume Next
    End Sub

    ''' <summary>
    ''' Called directly rather than as a Paint event handler. It recomputes the grid for the current
    ''' form size, snaps CurPoint to a page start and hides every tile. It then places and draws
    ''' only the tiles of the current page.
    ''' </summary>
    Public Sub frmTeachKA_Paint(ByVal eventSender As System.Object)
        Dim II As Integer
        Dim APicture As Object
        ' Returns when no layout exists yet or after close (XX = 0), and while minimized
        ' (WindowState 1).
        If XX = 0 Or Me.WindowState = 1 Then Exit Sub
        sfrmEnableALLnMe(Me, False)
        ' gintDAME is marked 2 only if it was 0, and is cleared later only if it still holds that
        ' mark, so a value set elsewhere is kept.
        If gintDAME = 0 Then gintDAME = 2
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpTK * 1.05))
        yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpTK * 1.05))
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * (ViewXpTK * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * (ViewYpTK * 1.05 + 1120)
            yy = 1
        End If
        fonSZ = ViewXpTK / 20 / gintDay
        If fonSZ > ViewYpTK / 20 / 2 Then fonSZ = ViewYpTK / 20 / 2
        fonSZW = fonSZ + 1
        pX = (ViewXpTK - 80) / gintDay * 0.82 / 15
        pXX = (ViewXpTK - 80) / gintDay / 15
        pY = ((ViewYpTK - fonSZW * 15 - 80) / 2 * 0.82) / 15
        pYY = ((ViewYpTK - fonSZW * 15 - 80) / 2) / 15
        Pcount = XX * yy
        If Pcount > 1 Then
            ' Snaps CurPoint to a page start on the current grid. Example: Pcount 6 and CurPoint 9
            ' from an older 4-per-page grid give Int((9-1)/6)*6+1 = 7. A value already at 1+k*Pcount
            ' stays put. With Pcount 1 every index is a page start.
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        If CurPoint > gintTeach Then CurPoint = 1
        If gintTeach > 0 Then
            For Each APicture In Picture1
                APicture.Visible = False
            Next
        End If
        On Error GoTo Err_Renamed
        If gintTeach > 0 Then
            ' The array holds the template at index 0 plus one box per teacher. It is rebuilt when
            ' the teacher count no longer matches.
            If Not (Picture1.Length - 1) = gintTeach Then PrePictureBox(Me, Picture1, gintTeach)
            For II = 1 To gintTeach
                If II >= CurPoint And II < CurPoint + Pcount Then
                    Picture1(II).Width = 0.06666666666666667 * ViewXpTK
                    Picture1(II).Height = 0.06666666666666667 * ViewYpTK
                    Picture1(II).Left = 0.06666666666666667 * (((II - 1) Mod XX) * ViewXpTK * 1.05 + 10)
                    ' Row uses (II-1) Mod Pcount, so every page starts at the top. Example: Pcount
                    ' 6 and XX 3 put tile 8 at row 0, column 1.
                    Picture1(II).Top = 0.06666666666666667 * (Int(((II - 1) Mod (Pcount)) / XX) * ViewYpTK * 1.05 + 780 / GSngSysFntHRatio)
                    Picture1(II).Visible = True
                    Call Picture1_Paint(Picture1(II))
                Else
                    Picture1(II).Visible = False
                End If
            Next II
        End If
        For Each pBox As PictureBox In Picture1
            If Not Me.Controls.Contains(pBox) Then
                If pBox.Visible Then
                    Me.Controls.Add(pBox)
                End If
            End If
        Next
        ControlDoubleClick(Picture1, AddressOf Picture1_DoubleClick)
        ControlMouseUp(Picture1, AddressOf Picture1_MouseUp)
        PicHelp_Paint()
        On Error Resume Next
        sfrmEnableALLnMe(Me, True)
        If gintDAME = 2 Then gintDAME = 0
        Exit Sub
Err_Renamed:
        ' Any layout error resumes at the next statement, so one failing tile does not stop the
        ' others.
        If Err.Number = 340 Then
            Resume Next
        Else
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Stretches Frame1 to the client width when the form is wide enough, then re-runs the grid
    ''' layout. Unlike frmTeachKA_Paint, it leaves fonSZ and the cell metrics unchanged.
    ''' </summary>
    Private Sub frmTeachKA_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Resize
        If 15 * Me.Width > 3200 Then
            If Me.ClientSize.Width - Frame1.Left - 10 / GSngSysFntHRatio > 0.0! Then
                Frame1.Width = Me.ClientSize.Width - Frame1.Left - 10 / GSngSysFntHRatio
            End If
        End If
        If Not sFin Then Exit Sub
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpTK * 1.05))
        yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpTK * 1.05))
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * (ViewXpTK * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * (ViewYpTK * 1.05 + 1120)
            yy = 1
        End If
        Pcount = XX * yy
        If Pcount > 1 Then
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        If CurPoint > gintTeach Then CurPoint = 1
        If gintTeach > 0 Then
            For II As Integer = 1 To gintTeach
                If II >= CurPoint And II < CurPoint + Pcount Then
                    Picture1(II).Width = 0.06666666666666667 * ViewXpTK
                    Picture1(II).Height = 0.06666666666666667 * ViewYpTK
                    Picture1(II).Left = 0.06666666666666667 * (((II - 1) Mod XX) * ViewXpTK * 1.05 + 10)
                    Picture1(II).Top = 0.06666666666666667 * (Int(((II - 1) Mod (Pcount)) / XX) * ViewYpTK * 1.05 + 780 / GSngSysFntHRatio)
                    Picture1(II).Visible = True
                    ' Only tiles with no image yet are drawn, so a resize does not redraw tiles
                    ' that are already painted.
                    If Picture1(II).Image Is Nothing Then
                        Picture1_Paint(Picture1(II))
                    End If
                Else
                    Picture1(II).Visible = False
                End If
            Next II
        End If
        PicHelp_Paint()
    End Sub

    ''' <summary>
    ''' Closes every frmTeachS child window and saves the tile and window sizes through SaveSetting
    ''' for the next Load.
    ''' </summary>
    Private Sub frmTeachKA_FormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Returning to the normal window state first means the saved Width and Height are the
        ' normal-size bounds.
        Me.WindowState = 0
        gTeachAFLG = 0 'forms out
        On Error Resume Next
        Dim AForm As Object
        For Each AForm In mdi2020.Instance.MdiChildren
            If "frmTeachS" = AForm.Name Then
                AForm.Close()
            End If
        Next AForm
        ' Stored at 15 times the pixel size, matching the divide-by-15 that Load applies.
        ViewXFTK = 15 * Me.Width
        ViewYFTK = 15 * Me.Height
        SaveSetting("ideaAI2026T", "SIZE", NameOf(ViewXpTK), CStr(ViewXpTK))
        SaveSetting("ideaAI2026T", "SIZE", NameOf(ViewYpTK), CStr(ViewYpTK))
        SaveSetting("ideaAI2026T", "SIZE", NameOf(ViewXFTK), CStr(ViewXFTK))
        SaveSetting("ideaAI2026T", "SIZE", NameOf(ViewYFTK), CStr(ViewYFTK))
        ' With XX at 0, any later frmTeachKA_Paint call returns immediately.
        XX = 0
    End Sub

    ''' <summary>
    ''' Redraws the legend strip: three text lines plus seven swatches that use the same ClsO
    ''' indices as the tile swatches.
    ''' </summary>
    Private Sub PicHelp_Paint()
        If Frame1.Width - 5 > 0.0! Then
            PicHelp.Width = Frame1.Width - 5
        End If
        ClsP(PicHelp)
        Dim X, Y As Single
        Dim g = System.Drawing.Graphics.FromImage(PicHelp.BackgroundImage)
        ' Computed from the current font before it is reset to 9 points. The factor 1.333 converts
        ' points to pixels, and the result sets the swatch size and spacing.
        Dim FormFont9 = PicHelp.Font.SizeInPoints * 1.333F / GSngSysFntHRatio
        PicHelp.Font = New Font(PicHelp.Font.FontFamily, 9)
        X = 2.66666677
        Y = 1
        GRPDrawstring("上段＝午前　下段＝午後", g, PicHelp.Font, PicHelp.ForeColor, X, Y)
        X = 6.666666666666667 / GSngSysFntHRatio
        Y = PicHelp.Font.SizeInPoints * 1.5 / GSngSysFntHRatio

        GRPDrawstring("　　=空き 　　=授業あり 　　=確定あり　　　　　　=一部禁制 　　=全禁制", g, PicHelp.Font, PicHelp.ForeColor, X, Y)

        X = 6.666666666666667 / GSngSysFntHRatio
        Y = PicHelp.Font.SizeInPoints * 2.9 / GSngSysFntHRatio

        GRPDrawstring("☆ 先生名クリックで詳細表示、午前・午後クリックで禁制の設定／解除", g, PicHelp.Font, PicHelp.ForeColor, X, Y)
        ' The x offsets, in multiples of the swatch size, place each swatch in a blank gap of the
        ' second legend line.
        PRcaMaker(ClsO(1), g, 9.333333333333334 / GSngSysFntHRatio, FormFont9 * 1.1, FormFont9, FormFont9)
        PRcaMaker(ClsO(2), g, 8.666666666666666 / GSngSysFntHRatio + FormFont9 * 4, FormFont9 * 1.1, FormFont9, FormFont9)
        PRcaMaker(ClsO(6), g, 5.333333333333333 / GSngSysFntHRatio + FormFont9 * 10, FormFont9 * 1.1, FormFont9, FormFont9)
        PRcaMaker(ClsO(41), g, 3.3333333333333335 / GSngSysFntHRatio + FormFont9 * 16, FormFont9 * 1.1, FormFont9, FormFont9)
        PRcaMaker(ClsO(42), g, 4.333333333333333 / GSngSysFntHRatio + FormFont9 * 17, FormFont9 * 1.1, FormFont9, FormFont9)

        PRcaMaker(ClsO(46), g, 5.866666666666666 / GSngSysFntHRatio + FormFont9 * 18, FormFont9 * 1.1, FormFont9, FormFont9)

        PRcaMaker(ClsO(4), g, 11.333333333333334 / GSngSysFntHRatio + FormFont9 * 24, FormFont9 * 1.1, FormFont9, FormFont9)
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the detail window for the teacher whose tile was hit. It raises an existing frmTeachS
    ''' showing that teacher, or creates a new one.
    ''' </summary>
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim Index As Integer = eventSender.Tag
        On Error GoTo K0SET
        ' The static flag blocks re-entry while a window is being opened, and every exit path
        ' clears it.
        Static st As Boolean
        If st = True Then Exit Sub
        st = True
        ' Set before frmTeachS is created, because the new form is built without any argument.
        gintTNO = Index
        Dim AForm As Object
        Me.WindowState = 0
        For Each AForm In mdi2020.Instance.MdiChildren
            If "frmTeachS" = AForm.Name Then
                If Val(AForm.LblTeach.Text) = Index Then
                    AForm.Show()
                    AForm.WindowState = 0
                    AForm.BringToFront()
                    st = False
                    Exit Sub
                End If
            End If
        Next AForm
        Dim af As New frmTeachS
        af.Show()
        af.BringToFront()
        st = False
        Exit Sub
K0SET:
        ' Jumps to K000 to clear the flag, then reports the error.
        Resume K000
K000:
        st = False
        MessageBox.Show(mdi2020.Instance, "メモリまたはディスク容量が不足してきました", "システムリソース不足")
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Left is &H100000 and Right is &H200000, so the division gives 1 or 2.
        Dim Index As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim TDD As Integer
        Dim i1, II As Integer
        TDD = eventSender.Tag
        If Index = 2 Then
            popupDEF1.popTINDEX = TDD
            popupDEF1.gcurPoint = CurPoint
            ' A right click opens the main window's popup menu, passing the tile and the current
            ' page start.
            mdi2020.Instance.PopupTeach.Show(eventSender, CType(X, Integer), CType(Y, Integer))
        ElseIf Index = 1 And fonSZ > 0 Then
            Dim SHIFT2 As Integer = 0
            ' The hit area covers the gintDay cells, from below the name row (fonSZW) to the
            ' bottom of the lower swatch.
            If X >= 0 And X <= pXX * gintDay + 0 And Y >= 0 + fonSZW And Y <= pYY + pY + fonSZW Then
                TesuCNT += 1
                ItteCount += 1
                Call sItteT((TDD))
                ' Day column from x. Example: pXX 7.78 and X 20 give Int(2.57) + 1 = 3.
                i1 = Int((X - 0) / pXX) + 1
                If i1 > gintDay Then i1 = gintDay
                ' The lower half covers hours after gintHiruyasumi. The upper half covers
                ' 1..gintHiruyasumi, or the whole day when gintHiruyasumi is 0.
                If Y >= pYY + fonSZW Then
                    II = gintHiruyasumi + 1
                    Call sKinseiCHG(II, gintHour, TDD, i1)
                Else
                    If gintHiruyasumi > 0 Then
                        II = 1
                        Call sKinseiCHG(II, gintHiruyasumi, TDD, i1)
                    Else
                        II = 1
                        Call sKinseiCHG(II, gintHour, TDD, i1)
                    End If
                End If
                Call sfrmPaintALL()
            Else
                ' A left click outside the swatches acts like a double-click and opens the detail
                ' window.
                Call Picture1_DoubleClick((Picture1(TDD)), eventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the tile and draws the name, then one upper and one lower swatch per day. Each
    ''' swatch's look comes from flags collected over that half-day's hours.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        'クリアしてから書き込む。
        Dim Index As Integer = eventSender.Tag
        Dim X, Y As Single
        Dim D, H As Integer
        Dim M As Integer
        Dim Hz1A, Hz2A, Hz20A, Hz21A, Hz1B, Hz2B, Hz20B, Hz21B As Integer
        If Index > gintTeach Then Exit Sub
        On Error Resume Next
        ' A fonSZ of 0 means the metrics are not computed yet, so nothing is drawn.
        If Picture1(Index).Visible = False Or fonSZ = 0 Then Exit Sub
        Static st As Boolean
        If st = True Then Exit Sub
        st = True
        ClsP(Picture1(Index))
        Dim g = System.Drawing.Graphics.FromImage(Picture1(Index).Image)
        If gintTColorFlg > 0 Then
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(Index).lngColor)
        Else
            Picture1(Index).ForeColor = System.Drawing.Color.Black
        End If
        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ / 1.333F)
        X = 1
        Y = 0
        GRPDrawstring(Trim(Teach(Index).strName), g, Picture1(Index).Font, Picture1(Index).ForeColor, X, Y)
        For D = 1 To gintDay
            X = pXX * (D - 1) + pXX * 0.1
            Hz1A = 0
            Hz1B = 0
            Hz21A = 0
            Hz21B = 0
            Hz2A = 0
            Hz2B = 0
            Hz20A = 0
            Hz20B = 0
            ' Per half-day: Hz1 marks any iNM of 90 or 91, and Hz21 any other value except 0 and
            ' 99. Hz2 marks an intHOPT in 10-13, 20-23, 30-33 or 40-43, and Hz20 only 20-23 or
            ' 40-43. Hours up to gintHiruyasumi go to the A (upper) flags.
            For H = 1 To gintHour
                M = Teach(Index).iOPT.iNM(D, H)
                Select Case M
                    Case 0
                    Case 90, 91
                        If gintHiruyasumi < H Then
                            Hz1B = 1
                        Else
                            Hz1A = 1
                        End If
                    Case 99
                    Case Else
                        If gintHiruyasumi < H Then
                            Hz21B = 1
                        Else
                            Hz21A = 1
                        End If
                End Select
                Select Case InTeach2020(Index).DDHH(D)(H).IntNKJH_AR(1).intHOPT
                    Case 0
                    Case 1
                    Case 2
                    Case 3
                    Case 10 To 13, 30 To 33
                        If gintHiruyasumi < H Then
                            Hz2B = 1
                        Else
                            Hz2A = 1
                        End If
                    Case 20 To 23
                        If gintHiruyasumi < H Then
                            Hz2B = 1
                            Hz20B = 1
                        Else
                            Hz2A = 1
                            Hz20A = 1
                        End If
                    Case 40 To 43
                        If gintHiruyasumi < H Then
                            Hz2B = 1
                            Hz20B = 1
                        Else
                            Hz2A = 1
                            Hz20A = 1
                        End If
                End Select
            Next
            Y = 1 + fonSZW
            ' Base index: 0 none, 1 other only, 4 ninety-type only, 41 both. Only 1 or 41 is
            ' upgraded. Because Hz20 always comes with Hz2, the first check wins: 6 or 46 when
            ' Hz20 is set, otherwise 2 or 42.
            M = 1
            If Hz1A = 0 And Hz21A = 0 Then M = 0
            If Hz1A = 0 And Hz21A = 1 Then M = 1
            If Hz1A = 1 And Hz21A = 0 Then M = 4
            If Hz1A = 1 And Hz21A = 1 Then M = 41
            If M = 1 And Hz20A = 1 Then M = 6
            If M = 1 And Hz2A = 1 Then M = 2
            If M = 41 And Hz20A = 1 Then M = 46
            If M = 41 And Hz2A = 1 Then M = 42
            PRcaMaker(ClsO(M), g, X, Y, pX, pY)
            Y = pYY + fonSZW + 1
            M = 1
            If Hz1B = 0 And Hz21B = 0 Then M = 0
            If Hz1B = 0 And Hz21B = 1 Then M = 1
            If Hz1B = 1 And Hz21B = 0 Then M = 4
            If Hz1B = 1 And Hz21B = 1 Then M = 41
            If M = 1 And Hz20B = 1 Then M = 6
            If M = 1 And Hz2B = 1 Then M = 2
            If M = 41 And Hz20B = 1 Then M = 46
            If M = 41 And Hz2B = 1 Then M = 42
            PRcaMaker(ClsO(M), g, X, Y, pX, pY)
        Next D
        g.Dispose()
        st = False
    End Sub

    ''' <summary>
    ''' Fires the Resize handler once after Load has set sFin, so the first layout matches the shown
    ''' size.
    ''' </summary>
    Private Sub frmTeachKA_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        OnResize(New EventArgs())
    End Sub

    Private Sub frmTeachKA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box in the array, including the template at index 0.
        Array.ForEach(Picture1, Sub(pbox) pbox.Dispose())
    End Sub

End Class
