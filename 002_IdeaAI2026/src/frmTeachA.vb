' Shows every teacher as a tile in a grid of PictureBoxes on a panel, and handles adding,
' searching, sorting, paging, zooming and the display options for the tiles. Load sizes the form
' and works out the columns and rows. frmTeachA_Paint then places the tiles, and Picture1_Paint
' draws each one with the teacher's name and one of three bodies: a day-by-hour slot grid,
' attribute text or option text. Tile size, page start and font sizes live in form fields and
' shared globals, so every button and checkbox ends by calling frmTeachA_Paint. The sFin flag
' keeps the handlers idle while Load or Paint sets controls from code.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmTeachA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of tile columns that fit in the current form width; Load and every paint recompute
    ''' it, and it is never left at 0.
    ''' </summary>
    Private XX As Integer
    ''' <summary>
    ''' Tiles per page. In the legacy UI this is columns times rows; otherwise it equals the teacher
    ''' count, so all tiles sit on one scrolling page.
    ''' </summary>
    Private Pcount As Integer
    Private yy As Integer
    ''' <summary>
    ''' 1-based index of the first tile on the current page; the tiles from CurPoint to CurPoint +
    ''' Pcount - 1 are shown.
    ''' </summary>
    Private CurPoint As Integer
    Private modeFLG As Integer
    Private updateFLG As Integer
    Private popupMODE As Integer
    ''' <summary>
    ''' Name font size taken from the tile size; Picture1_Paint does nothing while this is 0.
    ''' </summary>
    Private fonSZ As Single
    Private fonSZW As Single
    ''' <summary>
    ''' Zoom factor that Command3 steps; ViewXpT is gintDay * 30.5 * fonSZRate twips.
    ''' </summary>
    Private fonSZRate As Double
    ''' <summary>
    ''' pX and pY are the drawn width and height of one slot cell in pixels, and pXX and pYY are the
    ''' cell pitch, of which the cell takes 80 percent.
    ''' </summary>
    Private pX As Single
    Private pY As Single
    Private pXX As Single
    Private pYY As Single
    Private busy As Integer
    Private TZoptFlg As Integer
    ''' <summary>
    ''' False while Load has not finished or a paint is running; the Check, Option and Resize
    ''' handlers return at once while it is False, so values set from code do not fire them again.
    ''' </summary>
    Dim sFin As Boolean = False
    ''' <summary>
    ''' Tiles indexed by teacher number from 1 to gintTeach; each tile's Tag holds that number, and
    ''' the click and paint handlers read it back from the Tag.
    ''' </summary>
    Public Picture1() As PictureBox
    Private Shared _instance As frmTeachA
    ''' <summary>
    ''' Returns the one live form, and builds a new one when none exists yet or the last one has
    ''' been disposed after closing.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmTeachA
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTeachA
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Switches the tile body between the slot grid (unchecked) and the text views picked by the
    ''' two option buttons (checked); the class short-name box only affects the grid, so it is
    ''' disabled while the text views are in use.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        If sFin = False Then Exit Sub

        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            MojFLGT = 1
            CheckR.Enabled = False
            _Option1_0.Enabled = True
            _Option1_1.Enabled = True
        Else
            MojFLGT = 0
            CheckR.Enabled = True
            _Option1_0.Enabled = False
            _Option1_1.Enabled = False
        End If
        frmTeachA_Paint(Me)
    End Sub
    ''' <summary>
    ''' Turns teacher colours on or off. When colours are turned on and every teacher still has
    ''' colour 0, it offers to assign them automatically before the repaint.
    ''' </summary>
    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        Dim i, j As Integer
        If sFin = False Then Exit Sub
        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintTColorFlg = 1
            If gintTeach > 0 Then
                Dim Flg As Integer = 0
                For i = 1 To gintTeach
                    If Teach(i).lngColor <> 0 Then
                        Flg = 1
                        Exit For
                    End If
                Next i
                If Flg = 0 Then
                    If MessageBox.Show(mdi2020.Instance, "先生のカラーを自動設定しますか", "カラーの使用", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                        ' Group slots run from 1 to 32. Slot 0 stays empty and is never matched,
                        ' because only non-blank values are looked up.
                        Dim gstrMax As Integer = 0
                        For j = 0 To 32
                            gstrColor(j) = ""
                        Next j
                        For i = 1 To gintTeach
                            Teach(i).lngColor = 0
                            If Trim(Teach(i).strZoku2) <> "" Then
                                ' Searches the groups seen so far. Example: strZoku2 values A, B,
                                ' A take slots 1 and 2, and the third teacher finds A at slot 1.
                                For j = 0 To gstrMax
                                    If Trim(Teach(i).strZoku2) = gstrColor(j) Then
                                        Teach(i).lngColor = glngColorTBL(j)
                                        Exit For
                                    End If
                                Next j
                                If Teach(i).lngColor = 0 Then
                                    ' After 32 groups the counter stops at 32, so each further new
                                    ' group overwrites slot 32 and takes its colour.
                                    If gstrMax < 32 Then
                                        gstrMax = gstrMax + 1
                                    End If
                                    gstrColor(gstrMax) = Trim(Teach(i).strZoku2)
                                    Teach(i).lngColor = glngColorTBL(gstrMax)
                                End If
                            End If
                        Next i
                        ' Teachers with a blank strZoku2 get colours that continue after the last
                        ' group slot. The index moves on each time the first character of the name
                        ' differs from the previous such teacher's, and wraps from 32 to 1.
                        Dim gstrName As String = ""
                        j = gstrMax
                        For i = 1 To gintTeach
                            If Teach(i).lngColor = 0 Then
                                If VB.Left(Teach(i).strName, 1) <> gstrName Then
                                    gstrName = VB.Left(Teach(i).strName, 1)
                                    j = j + 1
                                    If j > 32 Then j = 1
                                End If
                                Teach(i).lngColor = glngColorTBL(j)
                            End If
                        Next i
                    End If
                End If
            End If
        Else
            gintTColorFlg = 0
        End If
        ' Repaints all open views, not only this form, because the colour flag is shared.
        Call sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Stores the class short-name option in the registry at once, so it is still set the next time
    ''' the program runs.
    ''' </summary>
    Private Sub CheckR_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckR.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckR.CheckState = System.Windows.Forms.CheckState.Checked Then
            RyakFLGT = 1
        Else
            RyakFLGT = 0
        End If
        SaveSetting("ideaAI2026T", "SIZE", "RyakFLGT", RyakFLGT)
        If Me.Visible = True Then frmTeachA_Paint(Me)
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next

        Me.Close()
    End Sub
    ''' <summary>
    ''' Appends a new teacher at the end. sItteT is given the new number before gintTeach is raised,
    ''' then both record arrays grow by one and get fresh entries.
    ''' </summary>
    Public Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        Call sItteT(gintTeach + 1)
        gintTeach = gintTeach + 1
        ReDim Preserve Teach(gintTeach)
        ReDim Preserve InTeach2020(gintTeach)
        ReDim Preserve InTeach2020(gintTeach)
        On Error Resume Next
        Teach(gintTeach) = New tblTeach(gintKihon)
        Teach(gintTeach).intNum = gintTeach
        InTeach2020(gintTeach) = New TblIN2020(True)
        ' Moves to the page that holds the new teacher when it would fall past the current page.
        ' Example: Pcount 6, CurPoint 1, new teacher 8 gives 8 + 1 - 6 = 3 > 1, so CurPoint =
        ' Int(7 / 6) * 6 + 1 = 7.
        If gintTeach + 1 - Pcount > CurPoint Then
            CurPoint = Int((gintTeach - 1) / Pcount) * Pcount + 1
        End If
        If Me.IsDisposed Then
            Exit Sub
        End If
        frmTeachA_Paint(Me)
        Call UpdateTJAJS()
    End Sub
    ''' <summary>
    ''' Shared handler for the five Command3 buttons, which Load wires up; the button's Tag picks
    ''' the action: 0 next page, 1 previous page, 2 enlarge, 3 shrink, 4 open frmTeachKA.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        On Error Resume Next

        Select Case Index
            Case 0
                '次頁
                If CurPoint + Pcount <= gintTeach Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each PicObj As System.Windows.Forms.PictureBox In Picture1
                        Next
                    End If
                Else
                    Exit Sub
                End If
                CurPoint = CurPoint + Pcount
                Call frmTeachA_Paint(Me)
                System.Windows.Forms.Application.DoEvents()
            Case 1
                '前頁
                If CurPoint > 1 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each PicObj As System.Windows.Forms.PictureBox In Picture1
                        Next
                    End If
                Else
                    Exit Sub
                End If
                CurPoint = CurPoint - Pcount
                If CurPoint < 1 Then
                    CurPoint = 1
                End If
                Call frmTeachA_Paint(Me)
                System.Windows.Forms.Application.DoEvents()
            Case 3
                '縮小
                If fonSZRate > 2 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each PicObj As System.Windows.Forms.PictureBox In Picture1
                        Next
                    End If
                Else
                    Exit Sub
                End If
                fonSZRate = fonSZRate - 1
                ViewXpT = (gintDay * 30.5 * fonSZRate)
                ViewYpT = (gintHour * 30.5 * fonSZRate + 30.5 * fonSZRate)
                Call frmTeachA_Paint(Me)
                System.Windows.Forms.Application.DoEvents()
            ' Enlarging is allowed only while the enlarged tile stays below 15 times the
            ' MDI parent width, both in twips.
            Case 2
                '拡大
                If gintDay * 30.5 * (fonSZRate + 2) < 15 * mdi2020.Instance.Width Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each PicObj As System.Windows.Forms.PictureBox In Picture1
                        Next
                    End If
                Else
                    Exit Sub
                End If
                ' Enlarging steps by 2 while shrinking steps by 1; Paint later resets fonSZRate
                ' from the new ViewXpT and ViewYpT.
                fonSZRate = fonSZRate + 2
                ViewXpT = (gintDay * 30.5 * fonSZRate)
                ViewYpT = (gintHour * 30.5 * fonSZRate + 30.5 * fonSZRate)
                Call frmTeachA_Paint(Me)
                System.Windows.Forms.Application.DoEvents()
            Case 4
                frmTeachKA.Instance.Show()
                frmTeachKA.Instance.BringToFront()
        End Select
    End Sub
    ''' <summary>
    ''' After the modal sort dialog closes, the teachers are renumbered before the shared data is
    ''' rebuilt and the views repainted, so the rebuild sees the new order.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        frmTSort.Instance.ShowDialog(mdi2020.Instance)
        ReNumTeach()
        Call sJSSETALL(False)
        Call sfrmPaintALL()
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMeisyoAdd.Instance.Meisyou.Text = "先生"
        frmMeisyoAdd.Instance.ShowDialog(mdi2020.Instance)
    End Sub
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' Static guard so that a second click during the input box or while windows open does
        ' nothing.
        Static searching As Boolean
        If searching = True Then Exit Sub
        searching = True
        On Error GoTo ErrorHandler
        Dim i As String
        Dim j, k As Integer
        Dim frmTeachSInstance As frmTeachS
        If gintTeach > 0 Then
            j = 0
            i = InhInputBox("検索する先生名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる先生の詳細設定ウインドウを開きます",
                "先生名称の検索", "", -1, -1)
            If i <> "" Then
                For k = 1 To gintTeach
                    ' InStr returns the match position, so any position above 0 counts as a hit.
                    ' Every matching teacher gets its own new detail window, with gintTNO set to
                    ' that teacher before the window is created.
                    If InStr(Trim(Teach(k).strName), Trim(i)) Then
                        j = 1
                        gintTNO = k
                        Me.WindowState = FormWindowState.Normal
                        Dim ff As Object
                        For Each ff In mdi2020.Instance.MdiChildren()
                            ' When a detail window for this teacher is already open, it is brought
                            ' forward and the whole search ends, so later matches are not opened.
                            If "frmTeachS" = ff.Name Then
                                If Val(ff.LblTeach.Text) = k Then
                                    ff.Show()
                                    ff.WindowState = 0
                                    ff.BringToFront()
                                    searching = False
                                    Exit Sub
                                End If
                            End If
                        Next
                        frmTeachSInstance = New frmTeachS
                        frmTeachSInstance.Show()
                        frmTeachSInstance.BringToFront()
                    End If
                Next k
                If j = 0 Then
                    MessageBox.Show(mdi2020.Instance, "[" & i & "]を含む先生が見つかりませんでした",
                        "先生名称の検索", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If
        searching = False
        System.Windows.Forms.Application.DoEvents()
        On Error Resume Next
        Exit Sub
' Any error clears the guard and reports low resources instead of leaving the button dead.
ErrorHandler:
        System.Windows.Forms.Application.DoEvents()
        Resume Retry1
Retry1:
        searching = False
        MessageBox.Show(mdi2020.Instance, "メモリまたはディスク容量が不足してきました", "システムリソース不足")
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub frmTeachA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        On Error Resume Next
        ' Disabled during setup so clicks cannot reach half-initialised controls.
        Me.Enabled = False
        gTeachAFLG = 1
        i = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1
        ' Removing each handler before adding it keeps exactly one subscription even if Load runs
        ' more than once on the same instance.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click
        RemoveHandler _Command3_4.Click, AddressOf Command3_Click
        AddHandler _Command3_4.Click, AddressOf Command3_Click
        RemoveHandler _Option1_0.CheckedChanged, AddressOf Option1_CheckedChanged
        AddHandler _Option1_0.CheckedChanged, AddressOf Option1_CheckedChanged
        RemoveHandler _Option1_1.CheckedChanged, AddressOf Option1_CheckedChanged
        AddHandler _Option1_1.CheckedChanged, AddressOf Option1_CheckedChanged
        ' The checkboxes take their saved global states here; sFin is still False, so their
        ' handlers do not fire.
        Check1.CheckState = MojFLGT
        Check2.CheckState = gintTColorFlg
        CheckR.CheckState = RyakFLGT
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            CheckR.Enabled = False
            _Option1_0.Enabled = True
            _Option1_1.Enabled = True
        Else
            CheckR.Enabled = True
            _Option1_0.Enabled = False
            _Option1_1.Enabled = False
        End If
        On Error GoTo ErrorHandler
        ' The saved form size is kept in twips (15 per pixel) by FormClosing. With none saved, a
        ' default size scaled by the system font ratio is used, and the width never goes below 669
        ' divided by that ratio.
        If ViewXFT = 0 Then
            Me.Width = 591.0 / GSngSysFntHRatio
            Me.Height = 271.2 / GSngSysFntHRatio
        Else
            Me.Width = ViewXFT / 15
            Me.Height = ViewYFT / 15
        End If
        If Me.Width < 669 / GSngSysFntHRatio Then
            Me.Width = 669 / GSngSysFntHRatio
        End If
        ' Default tile size is 130 twips per day across and per hour down, plus one 130-twip row
        ' for the name.
        If ViewXpT = 0 Then ViewXpT = gintDay * 130 : ViewYpT = gintHour * 130 + 130
        ' Each tile takes 5 percent more than its size as spacing. Example: width 600 px is 9000
        ' twips, less 60 gives 8940; with ViewXpT 650 each column takes 682.5, so XX = 13.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpT * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy
        Call PictureBoxARM(Picture1, gintTeach, False)
        Me.Enabled = True
        ' The guide text shows while MESfrmTeachA is 0, but only the branch for an existing
        ' teacher list sets it to 1, so with no teachers the guide appears on every load.
        If MESfrmTeachA = 0 Then
            If gintTeach = 0 Then
                gstrGuideMES(1) = "先生の登録や編集を行います。[追加]や[ファイルから追加取込]ボタンで先生を登録します。" & vbCr & vbCr & "[追加]ボタンを一度クリックすると末尾に「新規」の名称の先生が登録されます。" & vbCr & vbCr & "名称をダブルクリックして詳細ウインドウを開き名称の編集や詳細設定を行います。" & vbCr & vbCr & "名称の簡単設定を行うとまとめて初期入力が可能です"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
            Else
                gstrGuideMES(1) = "先生の編集や追加登録をおこないます。拡大や縮小のボタンで表示サイズを変更出来ます。" & vbCr & vbCr & "タイルのように表示されている先生をダブルクリックすると詳細設定のウインドウがひらきます。" & vbCr & vbCr & "名称や略称の編集や先生毎のオプションは詳細設定ウインドウで行います"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
                MESfrmTeachA = 1
            End If
        End If
        ' Only from here on do the Check, Option and Resize handlers act.
        sFin = True
        Exit Sub
ErrorHandler:
        Select Case Err.Number
            ' Error 7 (out of memory) goes on with the next statement up to six times; the seventh
            ' time the form reports the failure and closes.
            Case 7
                If i > 5 Then
                    MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", "memory error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Sub
                End If

                i = i + 1
                System.Windows.Forms.Application.DoEvents()
                Resume Next

            ' Any other error is shown with its number and loading goes on.
            Case Else
                MessageBox.Show(mdi2020.Instance, "Load Error " & Err.Number, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Resume Next

        End Select
    End Sub
    ''' <summary>
    ''' Lays out and paints all tiles. It sets the column and row counts, page size, font sizes and
    ''' cell sizes from the form size and the tile size in ViewXpT and ViewYpT, then moves each tile
    ''' on the current page into place and draws it.
    ''' </summary>
    Public Sub frmTeachA_Paint(ByVal eventSender As System.Object)
        Dim i As Integer
        Dim PicObj As System.Windows.Forms.PictureBox
        If Me.Disposing Then Exit Sub
        If Me.IsDisposed Then Exit Sub
        Me.Text = "先生：　" & gintTeach & "人"
        ' XX is 0 only before Load has sized the grid; nothing is laid out before then or while
        ' minimised.
        If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then Exit Sub
        ' Blocks the handlers: setting Check2 below, or changing Me.Width, would otherwise run
        ' them again inside this paint.
        sFin = False
        Me.SuspendLayout()

        Check2.CheckState = gintTColorFlg
        ' The legacy UI pages with buttons, so its panel is scrolled back to the top and only the
        ' non-legacy UI scrolls the panel.
        If GBolUseLegacyUI Then
            If PanelPBAR.VerticalScroll.Visible Then
                PanelPBAR.VerticalScroll.Value = PanelPBAR.VerticalScroll.Minimum
            End If
        End If
        _Command3_0.Visible = GBolUseLegacyUI
        _Command3_1.Visible = GBolUseLegacyUI

        If Not GBolUseLegacyUI Then
            ' VerticalScroll.Visible is a Boolean that counts as -1 when True, so the reserved
            ' margin is 300 + 210 = 510 twips with a scroll bar and 300 without.
            XX = Int((15 * Me.Width - (300 - PanelPBAR.VerticalScroll.Visible * 210) / GSngSysFntHRatio) / (ViewXpT * 1.05))
            yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpT * 1.05))
            ' When not even one column fits, the form is widened to one tile rather than leaving
            ' XX at 0.
            If XX = 0 Then
                Me.Width = ViewXpT * 1.05 / 15
                XX = 1
            End If
            If yy = 0 Then
                Me.Height = (ViewYpT * 1.05 + 1120) / 15
                yy = 1
            End If

            If Not GBolUseLegacyUI AndAlso gintTeach > 0 Then
                Pcount = gintTeach
            Else
                Pcount = XX * yy
            End If

            ' PrePictureBox rebuilds the tile array whenever its upper bound differs from the
            ' teacher count, for example after an add or a delete.
            If gintTeach > 0 Then
                If UBound(Picture1) <> gintTeach Then Call PrePictureBox(PanelPBAR, Picture1, gintTeach)
                For i = 1 To gintTeach
                    If Not GBolUseLegacyUI OrElse (i >= CurPoint And i < CurPoint + Pcount) Then
                        Picture1(i).Width = ViewXpT / 15
                        Picture1(i).Height = ViewYpT / 15
                        ' Tiles are placed row-major with 5 percent spacing. Adding
                        ' AutoScrollPosition, which is negative once scrolled, keeps positions
                        ' relative to the scrolled content. Example: XX 3 and tile 5 give column 1
                        ' and row 1.
                        Picture1(i).Left = (((i - 1) Mod XX) * ViewXpT * 1.05 + 10) / 15 + PanelPBAR.AutoScrollPosition.X
                        Picture1(i).Top = (Int(((i - 1) Mod Pcount) / XX) * ViewYpT * 1.05 + 30 / GSngSysFntHRatio) / 15 + PanelPBAR.AutoScrollPosition.Y
                        Picture1(i).Visible = True
                        Call Picture1_Paint(Picture1(i))
                    Else
                        Picture1(i).Visible = False
                    End If
                Next i
            End If
        End If

        ' Only the non-legacy UI shows the panel's own scroll bars.
        PanelPBAR.AutoScroll = Not GBolUseLegacyUI

        ' A 0 in gintDAME becomes 2 for the length of the paint and goes back to 0 at the end;
        ' other nonzero values stay as they are.
        If gintDAME = 0 Then gintDAME = 2
        ' The grid is worked out again for both UI modes; this pass sets the values used for the
        ' final layout below.
        XX = Int((15 * Me.Width - (300 - PanelPBAR.VerticalScroll.Visible * 210) / GSngSysFntHRatio) / (ViewXpT * 1.05))
        yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpT * 1.05))
        If XX = 0 Then
            Me.Width = ViewXpT * 1.05 / 15
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = (ViewYpT * 1.05 + 1120) / 15
            yy = 1
        End If

        If GBolUseLegacyUI OrElse gintTeach <= 0 Then
            Pcount = XX * yy
        Else
            Pcount = gintTeach
        End If

        ' The zoom rate is the smaller of the two axis rates, so the tile's contents fit both
        ' ways.
        fonSZRate = ViewXpT / 30.5 / gintDay
        If fonSZRate > ViewYpT / 30.5 / gintHour Then fonSZRate = ViewYpT / 30.5 / gintHour
        ' The name font is the smaller of ViewXpT / 100 and ViewYpT / 287. Example: 650 by 910
        ' twips gives 6.5 and 3.17, so fonSZ is about 3.17.
        fonSZ = ViewXpT / 20 / 5
        If fonSZ > (ViewYpT) / 41 / 7 Then fonSZ = (ViewYpT) / 41 / 7
        If fonSZRate = 0 Then fonSZRate = ViewXpT / 30.5 / gintDay
        ' fonSZW is the height of the name row, which is taken off the height before the hour rows
        ' are divided up.
        fonSZW = fonSZ * 1.333
        ' Example: ViewXpT 650 and gintDay 5 give a pitch of 570 / 5 / 15 = 7.6 px, of which each
        ' cell is drawn 6.08 px wide.
        pX = (ViewXpT - 80) / gintDay * 0.8 / 15
        pXX = (ViewXpT - 80) / gintDay / 15
        pY = (ViewYpT - fonSZW * 15 - 80) / gintHour * 0.8 / 15
        pYY = (ViewYpT - fonSZW * 15 - 80) / gintHour / 15

        If Pcount > 1 Then
            ' Snap CurPoint to a page start for the current Pcount, which changes on resize.
            ' Example: Pcount 4 and CurPoint 7 give Int(6 / 4) * 4 + 1 = 5, a page covering 5 to
            ' 8.
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        ' A start past the last teacher, or any start in the non-legacy single page, goes back to
        ' the first tile.
        If CurPoint > gintTeach OrElse Not GBolUseLegacyUI Then
            CurPoint = 1
        End If
        If gintTeach < 0 Then Exit Sub
        If UBound(Picture1) <> gintTeach Then Call PrePictureBox(PanelPBAR, Picture1, gintTeach)
        On Error GoTo ErrorHandler
        If gintTeach > 0 Then
            For i = 1 To gintTeach
                If Not GBolUseLegacyUI OrElse (i >= CurPoint And i < CurPoint + Pcount) Then
                    Picture1(i).Width = ViewXpT / 15
                    Picture1(i).Height = ViewYpT / 15
                    Picture1(i).Left = (((i - 1) Mod XX) * ViewXpT * 1.05 + 10) / 15 + PanelPBAR.AutoScrollPosition.X
                    Picture1(i).Top = (Int(((i - 1) Mod Pcount) / XX) * ViewYpT * 1.05 + 30 / GSngSysFntHRatio) / 15 + PanelPBAR.AutoScrollPosition.Y
                    Picture1(i).Visible = True
                    Call Picture1_Paint(Picture1(i))
                    ' Double-click and right-click handlers are removed and added again on every
                    ' paint, so each tile, even a newly made one, ends up with exactly one of
                    ' each.
                    RemoveHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                Else
                    Picture1(i).Visible = False
                End If
            Next i
        End If
        ' Each visible tile not yet on the panel is added to it here.
        For Each PicObj In Picture1
            If Not PanelPBAR.Controls.Contains(PicObj) AndAlso PicObj.Visible Then PanelPBAR.Controls.Add(PicObj)
        Next
        Me.ResumeLayout(True)

        On Error Resume Next

        If gintDAME = 2 Then gintDAME = 0
        sFin = True
        Exit Sub
ErrorHandler:
        Select Case Err.Number
            ' Error 340 waits for pending messages and runs the failing statement again.
            Case 340
                System.Windows.Forms.Application.DoEvents()
                Resume
            ' For any other error the paint goes on with the next statement, unless the form has
            ' been disposed meanwhile.
            Case Else
                If Me.IsDisposed Then Exit Sub
                Resume Next
                sFin = True
        End Select
    End Sub
    Private Sub Command7_Click(sender As Object, e As EventArgs) Handles Command7.Click
        frmTeachOPTSel.Instance.Show()
        If frmTeachOPTSel.Instance.Visible Then frmTeachOPTSel.Instance.BringToFront()
    End Sub
    ''' <summary>
    ''' Repaints on resize only after Load has finished and outside a paint, since Paint may change
    ''' the form size itself.
    ''' </summary>
    Private Sub frmTeachA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub
        frmTeachA_Paint(Me)
    End Sub
    Private Sub frmTeachA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ff As Object
        On Error Resume Next
        ' Restoring Normal first means the size saved below is the normal window size, not a
        ' minimised or maximised one.
        Me.WindowState = FormWindowState.Normal
        gTeachAFLG = 0
        On Error Resume Next
        ' Every open teacher detail window closes along with this form.
        For Each ff In mdi2020.Instance.MdiChildren()
            If "frmTeachS" = ff.Name Then
                ff.Close()
            End If
        Next
        ' Saved in twips, so Load divides by 15 to get pixels back.
        ViewXFT = (15 * Me.Width)
        ViewYFT = (15 * Me.Height)
        SaveSetting("ideaAI2026T", "SIZE", "ViewXpT", CStr(ViewXpT))
        SaveSetting("ideaAI2026T", "SIZE", "ViewYpT", CStr(ViewYpT))
        SaveSetting("ideaAI2026T", "SIZE", "ViewXFT", CStr(ViewXFT))
        SaveSetting("ideaAI2026T", "SIZE", "ViewYFT", CStr(ViewYFT))
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Opens the bulk-delete dialog set to delete teachers, and disposes it once the modal dialog
    ''' returns.
    ''' </summary>
    Private Sub ButtonMultiDelete_Click(sender As Object, e As EventArgs) Handles ButtonMultiDelete.Click
        Dim box = New FrmCRLT_DEL()
        box.INT_DEL_CRLT_KIND = CRLT_DEL_KIND.TEACHER
        box.ShowDialog(mdi2020.Instance)
        box.Dispose()
    End Sub

    ''' <summary>
    ''' Reacts only to the button that becomes checked, so switching between the two options
    ''' repaints once rather than twice.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If sFin = False Then Exit Sub
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            Call frmTeachA_Paint(Me)
        End If
    End Sub

    ''' <summary>
    ''' Opens the detail window of the teacher whose number is in the tile's Tag, or brings that
    ''' teacher's open window forward instead of opening a second one.
    ''' </summary>
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static opening As Boolean
        Dim i As Integer
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        i = eventSender.Tag
        On Error GoTo ErrorHandler
        ' Static guard against a second double-click while a window is opening.
        If opening Then Exit Sub
        opening = True
        gintTNO = i
        Me.WindowState = FormWindowState.Normal
        Dim ff As Object
        Dim frmTeachSInstance As frmTeachS
        For Each ff In mdi2020.Instance.MdiChildren()
            If "frmTeachS" = ff.Name Then
                If Val(ff.LblTeach.Text) = i Then
                    ff.Show()
                    ff.WindowState = 0
                    ff.BringToFront()
                    opening = False
                    Exit Sub
                End If
            End If
        Next
        frmTeachSInstance = New frmTeachS
        frmTeachSInstance.Show()
        frmTeachSInstance.BringToFront()
        opening = False
        System.Windows.Forms.Application.DoEvents()
        Exit Sub
ErrorHandler:
        System.Windows.Forms.Application.DoEvents()
        Resume Retry2
Retry2:
        opening = False
        MessageBox.Show(mdi2020.Instance, "メモリまたはディスク容量が不足してきました", "システムリソース不足")
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Left is &H100000 and Right is &H200000, so the division gives 1 and 2, and
        ' only a right-click opens the menu.
        Dim lngBtn As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CShort((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        If Not IsNumeric(eventSender.Tag) Then Exit Sub

        Dim iTag As Integer = eventSender.Tag
        If lngBtn = 2 Then
            ' The clicked teacher and the current page start are handed to popupDEF1 before the
            ' shared teacher menu opens at the click point.
            popupDEF1.popTINDEX = iTag
            popupDEF1.gcurPoint = CurPoint
            mdi2020.Instance.PopupTeach.Show(eventSender, X, Y)
        End If
    End Sub

    ''' <summary>
    ''' Draws one tile: the teacher name on the top row, then the slot grid, attribute text or
    ''' option text, depending on MojFLGT and the option buttons.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Static painting As Boolean

        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        Dim T1, T2, tmpJ As Integer
        Dim CellX As Single
        Dim CellY As Single
        Dim TmpX As Single
        Dim tmpY As Single
        Dim ret As Integer
        Dim okCount As Integer
        Dim NGCount As Integer
        Dim TLflg As Integer
        Dim POLflg As Single = 2
        ' Tiles past the current teacher count, or on a hidden form, are skipped, so a stale tile
        ' is never painted.
        If Index > gintTeach Or Me.Visible = False Then Exit Sub  'フォーム再表示のときpicture1_paint（）の発生によるエラー対策
        On Error Resume Next

        If Picture1(Index).Visible = False Or fonSZ = 0 Then Exit Sub
        ' Static guard so that the DoEvents at the end cannot start a paint of another tile in the
        ' middle of this one.
        If painting Then Exit Sub
        painting = True
        Call ClsP(Picture1(Index))
        ' All drawing goes into the tile's Image bitmap, which ClsP clears first.
        Dim ggg As Graphics = Graphics.FromImage(Picture1(Index).Image)
        ggg.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        If gintTColorFlg > 0 Then
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(Index).lngColor)
        Else
            Picture1(Index).ForeColor = System.Drawing.Color.Black
        End If
        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
        TmpX = 1
        tmpY = 0

        ' A long name gets a smaller font, estimating each character at 1.433 times the font size.
        ' Example: 8 characters at fonSZ 10 need 114.6 px; in a 100 px tile the size becomes 100 /
        ' 8 / 1.433, about 8.72.
        If Trim(Teach(Index).strName).Length >= gintDay AndAlso (Trim(Teach(Index).strName).Length * fonSZ * 1.433) > Picture1(Index).ClientRectangle.Width Then
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, Picture1(Index).ClientRectangle.Width / Trim(Teach(Index).strName).Length / 1.433)
        End If
        Call GRPDrawstring(Trim(Teach(Index).strName), ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
        If MojFLGT = 0 Then

            ' Grid body: one column per day (T2) and one row per hour (T1) below the name row,
            ' each cell offset 10 percent of the pitch across and 20 percent down.
            For T2 = 1 To gintDay
                CellX = pXX * (T2 - 1) + pXX * 0.1
                For T1 = 1 To gintHour
                    CellY = pYY * (T1 - 1) + fonSZW + pYY * 0.2
                    ' The teacher's setting for the slot picks the cell style; values 90 and 91
                    ' map to 41, and 99 maps to 49.
                    ret = Teach(Index).iOPT.iNM(T2, T1)
                    Select Case ret
                        Case 90, 91
                            ret = 41
                        Case 99
                            ret = 49
                        Case Else
                    End Select
                    ' The first entry of the slot, when its intHOPT is 10 or above, overrides the
                    ' teacher's setting; intHOPT values 0 to 3 keep it.
                    Select Case InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intHOPT
                        Case 0, 3, 2, 1
                        Case 10
                            ret = 2
                        Case 11, 12, 13
                            ret = 58
                        Case 20
                            ret = 6
                        Case 21, 22, 23
                            ret = 62
                        Case 30
                            ret = 3
                        Case 31, 32, 33
                            ret = 59
                        Case 40
                            ret = 4
                        Case 41, 42, 43
                            ret = 60
                        Case 90, 91
                            ret = 41
                        Case 99
                            ret = 49
                    End Select
                    Call PRcaMaker(ClsO(ret), ggg, CellX, CellY, pX, pY)
                    ' gintMASK.iNM(0, 0) works as the on switch, and with it on a marked slot gets
                    ' a red outline.
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(T2, T1) > 0 Then
                        Call POLNMaker(ggg, CellX, CellY, CellX + pX, CellY + pY, RGB(255, 0, 0), POLflg)
                    End If

                    If (gintTeachMASK > 0 And Teach(Index).optMASK > 0) Or fTeachMASKCheck(InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intNum, InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intHOPT, InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intKnum) Then
                        Call POLNMaker(ggg, CellX, CellY, CellX + pX - 1, CellY + pY, RGB(255, 0, 0), POLflg)
                    End If
                    ' Class and lesson masks both draw the same red line across the middle of the
                    ' cell.
                    If fClassMASKCheck(InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intNum, InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intHOPT, InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intKnum) <> 0 Then
                        Call POLNMaker(ggg, CellX, CellY + pY / 2, CellX + pX - 1, CellY + pY / 2, RGB(255, 0, 0), POLflg)
                    End If
                    If fLessonMASKCheck(InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intNum, InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intHOPT, InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intKnum) <> 0 Then
                        Call POLNMaker(ggg, CellX, CellY + pY / 2, CellX + pX - 1, CellY + pY / 2, RGB(255, 0, 0), POLflg)
                    End If
                    ' With short names on, the cell also shows the short name of the class found
                    ' for the slot's first entry, in that class's colour when class colours are
                    ' on.
                    If RyakFLGT = 1 Then
                        tmpJ = intCCgetin(InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intNum, InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intHOPT, InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intJnum, InTeach2020(Index).DDHH(T2)(T1).IntNKJH_AR(1).intKnum, 4, Index)
                        If tmpJ <> 0 Then
                            If gintCColorFlg > 0 Then
                                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(tmpJ).lngColor)
                            Else
                                Picture1(Index).ForeColor = System.Drawing.Color.Black
                            End If
                            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.8)
                            TmpX = CellX - pXX * 0.12
                            tmpY = CellY - pYY * 0.01
                            Call GRPDrawstring(Trim(Class_Renamed(tmpJ).strName2), ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
                        End If
                    End If
                Next T1
            Next T2

        ElseIf _Option1_0.Checked = True Then
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.7)
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 1.333
            Call GRPDrawstring(Trim(Teach(Index).strName1), ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 2.333
            Call GRPDrawstring(Trim(Teach(Index).strName2), ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            tmpY = fonSZ * 3.333
            TmpX = fonSZ * 0.166
            If Trim(Teach(Index).strZoku5) = "非常勤" Then
                Call GRPDrawstring("非常勤", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = 0
            tmpY = fonSZ * 4.333
            Call GRPDrawstring(Trim(Teach(Index).strZoku1), ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            TmpX = fonSZ * 2.666
            tmpY = fonSZ * 4.333
            If Trim(Teach(Index).strZoku3) = "" Then
                Call GRPDrawstring("担任なし", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            Else
                Call GRPDrawstring(Trim(Teach(Index).strZoku3), ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = 0
            tmpY = fonSZ * 5.733
            Call GRPDrawstring(Trim(Teach(Index).strZoku2), ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            TmpX = 0
            tmpY = fonSZ * 6.866
            Call GRPDrawstring(Trim(Teach(Index).strZoku4), ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            TmpX = 0
            tmpY = fonSZ * 8
            Call GRPDrawstring(Teach(Index).strZoku6, ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
        Else
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.7)
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 1.333
            If Trim(Teach(Index).strZoku5) = "非常勤" Then
                Call GRPDrawstring("非常勤", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 1.333
            If Teach(Index).optMAX > 0 Then
                Call GRPDrawstring("１日 " & Teach(Index).optMAX & " ｈまで", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 2.333
            If Teach(Index).optMAXAM > 0 Then
                Call GRPDrawstring("午前 " & Teach(Index).optMAXAM & " ｈまで", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 3.333
            If Teach(Index).optMAXPM > 0 Then
                Call GRPDrawstring("午後 " & Teach(Index).optMAXPM & " ｈまで", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 4.333
            If Teach(Index).optMAXKousoku > 0 Then
                Call GRPDrawstring("拘束 " & Teach(Index).optMAXKousoku & " ｈまで", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.666
            tmpY = fonSZ * 5.333
            If Teach(Index).optMAXKousokuHiruyasumi > 0 Then
                Call GRPDrawstring("昼は１コマ", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 6.333
            If Teach(Index).optRENZOK = 1 Then
                Call GRPDrawstring("連続可", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 6.333
            If Teach(Index).optRENs > 0 Then
                Call GRPDrawstring("連続 " & Teach(Index).optRENs & " ｈまで", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.666
            tmpY = fonSZ * 7.333
            If Teach(Index).optRENBRK = 0 Then
                Call GRPDrawstring("昼休みで区切る", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 8.333
            If Teach(Index).opt1JKN = 1 Then
                Call GRPDrawstring("休憩不要", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            ElseIf Teach(Index).optNJKN > 0 Then
                TmpX = fonSZ * 0.166
                Call GRPDrawstring("１日に " & Teach(Index).optNJKN & "ｈは空ける", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.666
            tmpY = fonSZ * 9.333
            If Teach(Index).opt1JKin > 0 Then
                Call GRPDrawstring("禁制＝空き時間", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.666
            tmpY = fonSZ * 10.333
            If Teach(Index).optGOZEN > 0 Then
                Call GRPDrawstring("午前に確保", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 11.333
            If Teach(Index).optONAJ = 1 Then
                Call GRPDrawstring("同ｸﾗｽ2度なし", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 12.333
            If Teach(Index).optTCLSRen = 1 Then
                Call GRPDrawstring("同ｸﾗｽ連続なし", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 13.333
            If Teach(Index).optSameGakunen = 1 Then
                Call GRPDrawstring("違う学年連続なし", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 14.333
            If Teach(Index).optSameSchoolREN = 1 Then
                Call GRPDrawstring("違う学校連続なし", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 15.333
            If Teach(Index).optNoSameSchoolPDay = 1 Then
                Call GRPDrawstring("違う学校同日不可", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            End If
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 16.333
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ / 2)
            Call GRPDrawstring("授業時数", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.7)
            TmpX = fonSZ * 0.166
            tmpY = fonSZ * 16.867
            ' The summary shows NGCount hours with the T1 and T2 values after fTJcheck has run.
            ' The line is drawn in red when okCount is positive and TLflg is not 1.
            okCount = fTJcheck(Index, T1, T2, NGCount, tmpJ, TLflg)
            If okCount > 0 AndAlso TLflg <> 1 Then
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            End If
            Call GRPDrawstring(NGCount & "h (" & T1 & "+" & T2 & ")", ggg, Picture1(Index).Font, Picture1(Index).ForeColor, TmpX, tmpY)
            ' Sets the tile's text colour back to a system colour after the optional red.
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        ' Disposing the Graphics releases the drawing surface of the tile image; the painting flag
        ' is cleared only after that.
        ggg.Dispose()
        painting = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each OnResize raises Resize and so a repaint once sFin is True; the second pass works out
    ''' the columns with the scroll-bar state that the first layout left behind.
    ''' </summary>
    Private Sub frmTeachA_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        OnResize(e)
        OnResize(e)
    End Sub
    ''' <summary>
    ''' Disposes each tile not already disposed once the form has closed, since the tiles live in an
    ''' array outside the form's own control tree.
    ''' </summary>
    Private Sub frmTeachA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(Picture1, Sub(pBx As PictureBox)
                                    If pBx.IsDisposed = False Then pBx.Dispose()
                                End Sub)
    End Sub

    Private Sub Command1_VisibleChanged(sender As Object, e As EventArgs) Handles Command1.VisibleChanged

    End Sub
End Class
