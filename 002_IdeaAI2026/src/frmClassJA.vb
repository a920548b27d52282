' Shows one tile per class, numbered 1 to gintClass, with the class name and its total hours,
' tinted by whether fCJcheck reports too many or too few hours. Load derives a grid of XX columns
' by yy rows from the form size and the tile size (ViewXpC2, ViewYpC2), then frmClassJA_Paint lays
' out and draws the tiles. CurPoint and Pcount drive paging in the legacy UI; otherwise every tile
' sits in one scrolling panel. Command3_Click pages or zooms and then repaints. Double-click opens
' or focuses a frmClassJS window, right-click shows the shared class popup, and closing saves the
' tile and form sizes for the next Load.
Option Strict Off
Option Explicit On

Public Class frmClassJA

    Public Shared ReadOnly Property Instance As frmClassJA
        Get
            ' The form is rebuilt when the cached one is missing or disposed, so callers always
            ' get an instance they can show.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmClassJA
            Return _instance
        End Get
    End Property
    Private Shared _instance As frmClassJA

    ''' <summary>
    ''' Number of tile columns that fit across the form. Zero means no layout yet, or the form is
    ''' closing, and makes Paint exit at once.
    ''' </summary>
    Private XX As Integer
    Private Pcount As Integer 'x_y 当りの 総表示数
    ''' <summary>
    ''' Number of tile rows that fit down the form.
    ''' </summary>
    Private yy As Integer
    ''' <summary>
    ''' 1-based index of the first tile shown on the current legacy page.
    ''' </summary>
    Private CurPoint As Integer

    Private modeFLG As Integer
    Private updateFLG As Integer
    Private popupMODE As Integer ' クラス SUB MENU

    ''' <summary>
    ''' Font size taken from the tile size as the smaller of ViewXpC2/155 and ViewYpC2/50.
    ''' </summary>
    Private fonSZ As Single
    Private fonSZW As Single
    Private pX As Single
    Private pY As Single
    Private pXX As Single
    Private pYY As Single

    Private busy As Integer
    '------
    Public Picture1() As PictureBox
    '------
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The button's Tag picks the action. Load wires all four paging and zoom buttons to this
        ' one handler.
        Dim Index As Integer = CInt(eventSender.tag)
        Select Case Index
            Case 0 ' 次頁 ▼
                ' A next page must start within the list. With CurPoint 1 and Pcount 4, 4 classes
                ' stop here (5 > 4), while 5 classes move CurPoint to 5.
                If CurPoint + Pcount > gintClass Then GoTo Command3_Change_Exit
                If (gintClass > 0 And gintClass > Pcount) Then
                    For Each pic As PictureBox In Picture1
                    Next pic
                End If
                CurPoint = CurPoint + Pcount
                frmClassJA_Paint(Me)
            Case 1 ' 前頁 ▼
                ' Already on the first page. The clamp below covers a page that is shorter than
                ' Pcount.
                If CurPoint <= 1 Then GoTo Command3_Change_Exit
                If (gintClass > 0 And gintClass > Pcount) Then
                    For Each pic As PictureBox In Picture1
                    Next pic
                End If
                CurPoint = CurPoint - Pcount
                If CurPoint < 1 Then
                    CurPoint = 1
                End If
                frmClassJA_Paint(Me)

            Case 3 '縮小 ▼
                ' Shrinking scales the tile by (fonSZ-1)/fonSZ, so the font drops by about one
                ' point per click. From 1100x380, fonSZ is 7.10, the tile becomes about 945x326
                ' and fonSZ becomes 6.10. The guard stops at fonSZ 2.
                If fonSZ <= 2 Then GoTo Command3_Change_Exit
                ViewXpC2 = ViewXpC2 * (fonSZ - 1) / fonSZ
                ViewYpC2 = ViewYpC2 * (fonSZ - 1) / fonSZ
                fonSZ = ViewXpC2 / 155
                If fonSZ > ViewYpC2 / 50 Then
                    fonSZ = ViewYpC2 / 50
                End If
                fonSZW = fonSZ + 1
                frmClassJA_Paint(Me)
            Case 2 '拡大 ▼
                ' ViewXpC2 is 15 times the pixel size (paint divides by 15), so growth stops once
                ' a tile plus 100 would reach the parent window's width.
                If ViewXpC2 + 100 >= 15 * mdi2020.Instance.Width Then GoTo Command3_Change_Exit
                ViewXpC2 = ViewXpC2 * (fonSZ + 1) / fonSZ
                ViewYpC2 = ViewYpC2 * (fonSZ + 1) / fonSZ
                fonSZ = ViewXpC2 / 155
                If fonSZ > ViewYpC2 / 50 Then
                    fonSZ = ViewYpC2 / 50
                End If
                fonSZW = fonSZ + 1
                frmClassJA_Paint(Me)
        End Select

Command3_Change_Exit:


    End Sub

    Private Sub frmClassJA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Counts the retries made after error 7 in the handler below.
        Dim d As Integer
        d = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1
        ' Each RemoveHandler comes before its AddHandler, so a repeated Load still leaves exactly
        ' one handler per button.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click

        ' Paired with the later call that passes True, so the form stays disabled while it is set
        ' up.
        sfrmEnableALLnMe(Me, False)
        PictureBoxARM(Picture1, gintClass, False)
        sJSSETALL(1)
        ' Errors raised before this line are not caught by the handler below.
        On Error GoTo ErrorHandler


        '--------------------------------------
        If ViewXFC2 = 0 Then
            ' With no saved size, a default size scaled by GSngSysFntHRatio is used. Otherwise the
            ' size saved at closing (15 × Width) is divided back by 15.
            Me.Width = 394.6666666666667 / GSngSysFntHRatio
            Me.Height = 271.2 / GSngSysFntHRatio
        Else
            Me.Width = ViewXFC2 / 15
            Me.Height = ViewYFC2 / 15
        End If
        If ViewXpC2 = 0 Then
            ' Default tile size when none has been saved.
            ViewXpC2 = 1100
            ViewYpC2 = 380
        End If

        ' The 1.05 leaves a 5% gap between tiles. With Width 500, Height 300 and ratio 1: XX =
        ' Int(7400/1155) = 6, yy = Int(3580/399) = 8, so Pcount = 48.
        XX = Int((15 * Me.Width - 100 / GSngSysFntHRatio) / (ViewXpC2 * 1.05)) '  幅からの表示件数
        yy = Int((15 * Me.Height - 920 / GSngSysFntHRatio) / (ViewYpC2 * 1.05)) ' 高さからの表示件数
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy ' 総表示件数
        frmClassJA_Paint(Me)
        ' A second pass recomputes the layout using the panel's scroll state as the first pass
        ' left it, and XX depends on that state.
        frmClassJA_Paint(Me)
        sfrmEnableALLnMe(Me, True)
        Me.Enabled = True
        ' When the four guide counters sum to more than 4, this form's counter is forced to 2, so
        ' the guide below is skipped.
        If 4 < MESfrmClassJA + MESfrmLessonJA + MESfrmRoomJA + MESfrmTeachJA Then
            MESfrmClassJA = 2
        End If
        ' The guide is shown only while the counter is 0, and setting it to 1 keeps it from
        ' showing again.
        If MESfrmClassJA = 0 Then
            gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の合計時数を一覧出来ます。" + vbCr + vbCr + _
"背景の色が水色は「不足」、ピンク色は「過剰」を示します。" + vbCr + vbCr + _
"名称をダブルクリックして詳細ウインドウを開き内訳の明細を確認し編集を行います。"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmClassJA = 1
        End If

        Exit Sub
ErrorHandler:
        ' Error 7 (out of memory) resumes the failing statement after DoEvents. The seventh
        ' occurrence, when d is 6, gives up and closes the form. Any other error is reported and
        ' execution continues with the next statement.
        Select Case Err.Number
            Case 7
                If d > 5 Then
                    MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", "memory error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Me.Close()
                    Exit Sub

                End If
                d = d + 1
                System.Windows.Forms.Application.DoEvents()
                Resume
        End Select
        MessageBox.Show(mdi2020.Instance, "Load Error " & Err.Number, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Resume Next
        '--------------------------------------
    End Sub

    Public Sub frmClassJA_Paint(ByVal eventSender As System.Object)
        ' Nothing is laid out before Load sets XX, after FormClosing clears it, or while the form
        ' is minimized.
        If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If
        Me.SuspendLayout()
        ' The legacy UI pages with buttons and keeps the panel scrolled to the top. Otherwise the
        ' panel scrolls and the paging buttons are hidden.
        If GBolUseLegacyUI AndAlso PanelPBAR.VerticalScroll.Visible Then PanelPBAR.VerticalScroll.Value = PanelPBAR.VerticalScroll.Minimum
        PanelPBAR.AutoScroll = Not GBolUseLegacyUI
        _Command3_0.Visible = GBolUseLegacyUI
        _Command3_1.Visible = GBolUseLegacyUI

        Dim i As Integer
        If Not GBolUseLegacyUI Then
            ' A True Boolean converts to -1 here, so a visible scroll bar reserves 510 units
            ' instead of 300.
            XX = Int((15 * Me.Width - (300 - PanelPBAR.VerticalScroll.Visible * 210) / GSngSysFntHRatio) / (ViewXpC2 * 1.05)) '  幅からの表示件数
            yy = Int((15 * Me.Height - 920 / GSngSysFntHRatio) / (ViewYpC2 * 1.05)) ' 高さからの表示件数
            If XX = 0 Then
                ' A form too narrow for one tile is widened to fit one, with 1/15 converting back
                ' to pixels.
                Me.Width = 0.06666666666666667 * ((ViewXpC2) * 1.05)
                XX = 1
            End If
            If yy = 0 Then
                Me.Height = 0.06666666666666667 * ((ViewYpC2) * 1.05 + 822 / GSngSysFntHRatio)
                yy = 1
            End If
            ' Outside the legacy UI one page holds every class.
            If Not GBolUseLegacyUI AndAlso gintClass > 0 Then Pcount = gintClass Else Pcount = XX * yy ' 総表示件数
            '-----------------------------------
            If gintClass > 0 Then
                If Picture1.Length - 1 <> gintClass Then
                    PrePictureBox(PanelPBAR, Picture1, gintClass)
                End If

                For i = 1 To gintClass
                    ' Legacy paging shows only the tiles CurPoint to CurPoint+Pcount-1. Any other
                    ' mode shows them all.
                    If Not GBolUseLegacyUI OrElse (i >= CurPoint And i < CurPoint + Pcount) Then
                        Picture1(i).Enabled = True
                        Picture1(i).Width = 0.06666666666666667 * (ViewXpC2)
                        Picture1(i).Height = 0.06666666666666667 * (ViewYpC2)
                        Picture1(i).Visible = True
                        ' The column is (i-1) Mod XX, shifted by the panel's scroll offset so
                        ' positions follow the scrolled content.
                        Picture1(i).Left = 0.06666666666666667 * ((((i - 1) Mod XX) * ViewXpC2) * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
                        ' The row is Int(((i-1) Mod Pcount)/XX). With Pcount 48 and XX 6, tile 50
                        ' lands at row 0, column 1 of its page.
                        Picture1(i).Top = 0.06666666666666667 * (Int(((i - 1) Mod Pcount) / XX) * ViewYpC2 * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y
                    Else
                        Picture1(i).Visible = False
                    End If
                Next i
            End If
        End If

        ' Recomputed after the block above, which may have resized the form or the panel's scroll
        ' bar.
        XX = Int((15 * Me.Width - (300 - PanelPBAR.VerticalScroll.Visible * 210) / GSngSysFntHRatio) / (ViewXpC2 * 1.05)) '  幅からの表示件数
        yy = Int((15 * Me.Height - 920 / GSngSysFntHRatio) / (ViewYpC2 * 1.05)) ' 高さからの表示件数
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * ((ViewXpC2) * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * ((ViewYpC2) * 1.05 + 822 / GSngSysFntHRatio)
            yy = 1
        End If
        If Not GBolUseLegacyUI AndAlso gintClass > 0 Then Pcount = gintClass Else Pcount = XX * yy ' 総表示件数

        fonSZ = ViewXpC2 / 155
        If fonSZ > ViewYpC2 / 50 Then
            fonSZ = ViewYpC2 / 50
        End If
        fonSZW = fonSZ + 1
        ' Snaps CurPoint to the first item of its page. With Pcount 4, CurPoint 5 stays 5, because
        ' Int(4/4)*4+1 = 5.
        If Pcount > 1 Then CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        ' Outside the legacy UI CurPoint is always reset to 1. In legacy mode it is reset only
        ' when it points past the last class.
        If CurPoint > gintClass OrElse Not GBolUseLegacyUI Then  ' カレントポイントがエリア外なら
            CurPoint = 1
        End If

        ' A negative class count skips all tile work but still adds panel controls and resumes
        ' layout.
        If gintClass < 0 Then GoTo frmClassJA_Paint_Exit
        If Picture1.Length - 1 <> gintClass Then
            PrePictureBox(PanelPBAR, Picture1, gintClass)
        End If
        If gintClass > 0 Then
            For i = 1 To gintClass
                If Not GBolUseLegacyUI OrElse (i >= CurPoint And i < CurPoint + Pcount) Then
                    ' The font is set before Picture1_Paint so the text is drawn at the current
                    ' fonSZ.
                    Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ)
                    Picture1(i).Enabled = True
                    Picture1(i).Width = 0.06666666666666667 * (ViewXpC2)
                    Picture1(i).Height = 0.06666666666666667 * (ViewYpC2)
                    Picture1(i).Visible = True
                    Picture1_Paint(Picture1(i))
                    Picture1(i).Left = 0.06666666666666667 * ((((i - 1) Mod XX) * ViewXpC2) * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
                    Picture1(i).Top = 0.06666666666666667 * (Int(((i - 1) Mod Pcount) / XX) * ViewYpC2 * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y

                    '-------------------------------------------
                    RemoveHandler Picture1(i).DoubleClick, AddressOf Me.Picture1_DoubleClick
                    ' Each AddHandler follows a matching RemoveHandler, so repeated paints keep a
                    ' single handler per tile.
                    AddHandler Picture1(i).DoubleClick, AddressOf Me.Picture1_DoubleClick
                    RemoveHandler Picture1(i).MouseUp, AddressOf Me.Picture1_MouseUp
                    AddHandler Picture1(i).MouseUp, AddressOf Me.Picture1_MouseUp ' コントロールの右クリックメニュー
                Else
                    Picture1(i).Visible = False
                End If

            Next i
        End If
frmClassJA_Paint_Exit:

        ' Only visible tiles that are not yet in the panel are added, so a hidden tile may stay
        ' outside the panel until it is first shown.
        Array.ForEach(Picture1, Sub(pbox)
                                    If Not PanelPBAR.Controls.Contains(pbox) AndAlso pbox.Visible Then
                                        PanelPBAR.Controls.Add(pbox)
                                    End If
                                End Sub)

        ' Pairs with the SuspendLayout at the start of Paint.
        Me.ResumeLayout(True)
    End Sub

    Private Sub frmClassJA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Every resize recomputes the grid and redraws the tiles.
        frmClassJA_Paint(Me)
    End Sub
    Private Sub frmClassJA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        System.Windows.Forms.Application.DoEvents()

        On Error Resume Next
        ' Restoring the normal state first makes the saved Width and Height the normal-window
        ' size.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal 'Normalにしておく
        On Error Resume Next
        Dim frm As Object
        Dim xf As System.Windows.Forms.Form
        ' Any open frmClassJS detail windows close along with this list.
        For Each xf In mdi2020.Instance.MdiChildren
            frm = xf
            If "frmClassJS" = frm.Name Then
                frm.Close()
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        System.Windows.Forms.Application.DoEvents()
        '------------------------------------------------------------------------
        ViewXFC2 = 15 * Me.Width
        ViewYFC2 = 15 * Me.Height
        SaveSetting("ideaAI2026T", "SIZE", "ViewXpC2", (ViewXpC2))
        SaveSetting("ideaAI2026T", "SIZE", "ViewYpC2", (ViewYpC2))
        SaveSetting("ideaAI2026T", "SIZE", "ViewXFC2", (ViewXFC2))
        SaveSetting("ideaAI2026T", "SIZE", "ViewYFC2", (ViewYFC2))
        ' Clearing XX makes any Paint raised during shutdown exit at once.
        XX = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub
    '------------------------------------------------------------------------

    Dim jl As Boolean
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer
        ' The tile's Tag holds its class index, and a non-numeric Tag is ignored.
        If Not IsNumeric(eventSender.Tag) Then
            Exit Sub
        Else
            Index = eventSender.Tag
        End If
        ' The jl flag blocks a second double-click from running while a detail window is being
        ' opened.
        If jl Then Exit Sub
        jl = True
        ' The chosen index goes into gintCNO. An open detail window is matched by the number in
        ' its lblClass label.
        gintCNO = Index
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal 'Normalにしておく
        Dim frm As Object
        Dim frmJS As frmClassJS

        For Each xf As System.Windows.Forms.Form In mdi2020.Instance.MdiChildren
            frm = xf
            If "frmClassJS" = frm.Name Then
                If Val(frm.lblClass.Text) = Index Then
                    frm.Show()
                    ' 0 is FormWindowState.Normal.
                    frm.WindowState = 0
                    frm.BringToFront()
                    jl = False ' 多重呼び出し抑止フラグ
                    Exit Sub
                End If
            End If
        Next xf
        ' No index is passed to the new form. gintCNO already holds the chosen class.
        frmJS = New frmClassJS
        frmJS.Show()
        frmJS.BringToFront()
        jl = False ' 多重呼び出し抑止フラグ
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Right is &H200000 and Left is &H100000, so this division gives 2 for a
        ' right click and 1 for a left click.
        Dim Index As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim i As Integer

        If Not IsNumeric(eventSender.Tag) Then
            Exit Sub
        Else
            i = eventSender.Tag
        End If

        If Index = 2 Then '右クリックで開く
            ' The tile index and the current page are stored so the popup's handlers know which
            ' class was clicked.
            popupDEF1.popCINDEX = i
            gintCNO = i
            popupDEF1.gcurPoint = CurPoint
            ' Only menu items 1 and 5 to 7 apply to a class tile, and the rest are hidden.
            mdi2020.Instance.menuClassJM(1).Visible = True
            mdi2020.Instance.menuClassJM(2).Visible = False
            mdi2020.Instance.menuClassJM(3).Visible = False
            mdi2020.Instance.menuClassJM(4).Visible = False
            mdi2020.Instance.menuClassJM(5).Visible = True
            mdi2020.Instance.menuClassJM(6).Visible = True
            mdi2020.Instance.menuClassJM(7).Visible = True
            mdi2020.Instance.menuClassJM(8).Visible = False
            mdi2020.Instance.menuClassJM(9).Visible = False
            mdi2020.Instance.menuClassJM(10).Visible = False
            ' The popup opens at the click point relative to the tile.
            mdi2020.Instance.PopupClassJ.Show(eventSender, X, Y)
        End If
    End Sub
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim X As Single
        Dim Y As Single
        Dim bcolor As Integer, cn As Integer, strName As String, Nnum As Integer
        Dim s1 As Integer, s2 As Integer, s3 As Integer
        Dim Index As Integer
        '-----------------------------------
        If Not IsNumeric(eventSender.Tag) Then
            Exit Sub
        Else
            Index = eventSender.Tag
        End If

        ' Hidden tiles are skipped, and so is every tile before fonSZ has been set.
        If Not Picture1(Index).Visible Or fonSZ = 0 Then
            Exit Sub
        End If
        ClsP(Picture1(Index))
        Dim g As Graphics = Graphics.FromImage(Picture1(Index).Image)
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        '----------------------------------------------------------------------------
        cn = fCJcheck(Index, s1, s2, Nnum, s3)
        ' A positive fCJcheck result marks too many hours and a negative one too few, as the
        ' tooltips say. A class with intSpecialP 1 always gets the neutral grey.
        If cn > 0 AndAlso Class_Renamed(Index).intSpecialP <> 1 Then
            Picture1(Index).BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF) '220503
            ToolTip1.SetToolTip(Picture1(Index), "授業時数が多すぎます。授業時数を減らしてください。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します。")
        ElseIf cn < 0 AndAlso Class_Renamed(Index).intSpecialP <> 1 Then
            Picture1(Index).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFCCCC) '220503
            ToolTip1.SetToolTip(Picture1(Index), "授業時数が少なく、クラスに空き時間が生じます。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します。")
        Else
            Picture1(Index).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0) '220503
            ToolTip1.SetToolTip(Picture1(Index), "ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示、右クリックでメニュー選択")
        End If
        X = 0
        Y = 0
        '----------------------------------------------------------------------------
        X = 0
        ' Text is placed in multiples of fonSZ × 1.333. The name starts a tenth of a line down and
        ' the total 1.2 lines down, indented by fonSZ.
        Y = fonSZ * 1.333 * 0.1

        ' The class's own colour is used only for the name line when gintCColorFlg is set. The
        ' total is drawn in black.
        If gintCColorFlg > 0 Then
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(Index).lngColor)
        Else
            Picture1(Index).ForeColor = System.Drawing.Color.Black
        End If
        GRPDrawstring(Trim(Class_Renamed(Index).strName) + " クラス", g, Picture1(Index).Font, Picture1(Index).ForeColor, X, Y)
        Picture1(Index).ForeColor = System.Drawing.Color.Black
        '-------------------------
        X = fonSZ * 1#
        Y = fonSZ * 1.333 * 1.2
        '-------------------------
        GRPDrawstring("合計: " + CStr(Nnum) + " 時間", g, Picture1(Index).Font, Picture1(Index).ForeColor, X, Y)
        ' The Graphics object drawing into the tile image is released after each paint.
        g.Dispose()
    End Sub


End Class
