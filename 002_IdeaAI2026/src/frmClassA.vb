' Shows every registered class as a tile in a panel and lets the user add, reorder, bulk-delete
' and open classes for detailed editing. frmClassA_Shown works out a starting grid from the saved
' tile size. frmClassA_Paint then lays out one PictureBox per class and calls Picture1_Paint on
' each visible one. Picture1_Paint draws either a day-by-hour grid or a text summary, depending on
' MojFLGC. The zoom, paging and checkbox handlers change shared global settings such as ViewXpC,
' ViewYpC, MojFLGC, RyakFLGC and gintCColorFlg, then ask for a repaint. sFin is False until Shown
' finishes and during each repaint, so the checkbox and resize handlers do nothing at those times.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmClassA
	Inherits System.Windows.Forms.Form
    Dim XX As Integer
    ''' <summary>
    ''' Number of tiles per page. It is columns times rows in legacy mode, or every class once the
    ''' modern layout has at least one class.
    ''' </summary>
    Dim Pcount As Integer
    Dim yy As Integer
    ''' <summary>
    ''' One-based index of the first class on the current page. Paging moves it in steps of Pcount.
    ''' </summary>
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer
    Dim fonSZ As Single
    Dim fonSZW As Single
    ''' <summary>
    ''' Zoom factor tying tile size to the timetable shape. ViewXpC equals gintDay*20*fonSZRate when
    ''' the zoom buttons set it.
    ''' </summary>
    Dim fonSZRate As Double
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    Dim busy As Integer
    ''' <summary>
    ''' Gate for the event handlers. Setting CheckState from code, or resizing inside Paint, would
    ''' otherwise re-enter the handlers and repaint in the middle of a layout.
    ''' </summary>
    Private sFin As Boolean = False
    Private Shared _instance As frmClassA
    Public Picture1() As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Lazily creates the single form and recreates it after disposal, so callers always get a
    ''' usable form.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmClassA
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmClassA()
            End If
            Return _instance
        End Get
    End Property

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        ' Changes made by Shown while it restores the saved flags arrive here before sFin is True
        ' and are ignored.
        If sFin = False Then Exit Sub
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            MojFLGC = 1
            ' With the text-summary mode on, Picture1_Paint never reaches the branch that reads
            ' RyakFLGC, so the abbreviation option is disabled.
            CheckR.Enabled = False
        Else
            MojFLGC = 0
            CheckR.Enabled = True
        End If
        sfrmPaintALL()
    End Sub

    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        If sFin = False Then Exit Sub
        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintCColorFlg = 1
            If gintClass > 0 Then
                Dim IX, ix2, NMCFLG As Integer
                Dim strNAME As String
                ' Auto-colouring is offered only when no class has a colour yet. One non-zero
                ' lngColor skips the question.
                NMCFLG = 0
                For IX = 1 To gintClass
                    If Class_Renamed(IX).lngColor <> 0 Then
                        NMCFLG = 1 : Exit For
                    End If
                Next IX
                If NMCFLG = 0 Then
                    If MessageBox.Show(mdi2020.Instance, "クラスのカラーを自動設定しますか", "カラーの使用", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        For IX = 1 To gintClass
                            Class_Renamed(IX).lngColor = 0
                            If VB.Trim(Class_Renamed(IX).strZoku1) <> "" Then
                                ' First pass gives a class the colour paired with its strZoku1
                                ' value in gstrNEN(1..19). A class with no match keeps 0 for the
                                ' second pass.
                                For ix2 = 1 To 19
                                    If VB.Trim(Class_Renamed(IX).strZoku1) = gstrNEN(ix2) Then
                                        Class_Renamed(IX).lngColor = glngNENColor(ix2)
                                        Exit For
                                    End If
                                Next ix2
                            End If
                        Next IX

                        strNAME = ""
                        ix2 = 0
                        For IX = 1 To gintClass
                            If Class_Renamed(IX).lngColor = 0 Then
                                ' Second pass moves to the next of 32 table colours whenever the
                                ' first character of the name changes, then wraps to 1. For names
                                ' "1A", "1B", "2A" in that order, the indexes are 1, 1, 2.
                                If VB.Left(Class_Renamed(IX).strName, 1) <> strNAME Then
                                    strNAME = VB.Left(Class_Renamed(IX).strName, 1)
                                    ix2 = ix2 + 1 : If ix2 > 32 Then ix2 = 1
                                End If
                                Class_Renamed(IX).lngColor = glngColorTBL(ix2)
                            End If
                        Next IX
                    End If
                End If
            End If
        Else
            gintCColorFlg = 0
        End If
        sfrmPaintALL()
    End Sub

    Private Sub CheckR_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckR.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckR.CheckState = System.Windows.Forms.CheckState.Checked Then
            RyakFLGC = 1
        Else
            RyakFLGC = 0
        End If
        ' Only this flag is written to the settings store at once. MojFLGC is not saved here.
        SaveSetting("ideaAI2026T", "SIZE", "RyakFLGC", RyakFLGC)
        sfrmPaintALL()
    End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

	Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		' ItteC is grown to the future count before gintClass is incremented, so sItteC gets the
		' new index.
		ReDim Preserve ItteC(gintClass + 1)
        ItteModosi.sItteC(gintClass + 1)
        gintClass = gintClass + 1
        ReDim Preserve Class_Renamed(gintClass)
		' The arrays are grown and initialised first. The new slot is then overwritten with a
		' fresh tblClass and TblIN2020 below.
		InitTbClass(Class_Renamed)
        ReDim Preserve InClass2020(gintClass)
        InitTbINand2(InClass2020)

		On Error Resume Next
		Class_Renamed(gintClass) = New Define.tblClass(gintKihon)
		Class_Renamed(gintClass).intNum = gintClass
        Class_Renamed(gintClass).intSchool = gintGakkoFLG
        Class_Renamed(gintClass).intLEN = 1
        InClass2020(gintClass) = New TblIN2020(True)

        ' Jumps to the page that holds the new class. With Pcount 24, CurPoint 1 and gintClass now
        ' 25, 25+1-24=2 is greater than 1, so CurPoint becomes Int(24/24)*24+1=25.
        If (gintClass + 1 - Pcount > CurPoint) Then CurPoint = Int(((gintClass - 1) / Pcount)) * Pcount + 1
        frmClassA_Paint(Me)
        ' Repaint first, then updateCJAJS, so the new tile exists before whatever updateCJAJS
        ' refreshes.
        updateCJAJS()
	End Sub

	Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        ' The four zoom and paging buttons share this handler and are told apart by Tag: 0 next
        ' page, 1 previous page, 2 enlarge, 3 shrink.
        Dim Index As Integer = CInt(eventSender.Tag)
        On Error Resume Next
        Select Case Index
            Case 0
                ' Moves to the next page only if at least one class lies beyond the current page.
                If (Not ((CurPoint + Pcount) > gintClass)) Then
                    If (gintClass > 0 And gintClass > Pcount) Then

                    End If
                    CurPoint = CurPoint + Pcount
                    frmClassA_Paint(Me)
                End If

            Case 1
                If (CurPoint > 1) Then
                    If (gintClass > 0 And gintClass > Pcount) Then

                    End If
                    CurPoint = CurPoint - Pcount
                    ' Clamps at the first class when the previous page would start below 1.
                    If (CurPoint < 1) Then CurPoint = 1
                    frmClassA_Paint(Me)
                End If

            Case 3

                ' Shrinking lowers the rate by 1 and is refused at 2 or less. Both tile dimensions
                ' are then rebuilt from the day and hour counts. For example, gintDay 5 at rate 6
                ' gives ViewXpC 600.
                If (fonSZRate > 2) Then
                    If (gintClass > 0 And gintClass > Pcount) Then

                    End If
                    fonSZRate = fonSZRate - 1
                    ViewXpC = (gintDay * 20 * fonSZRate)
                    ViewYpC = ((gintHour * 20 + 20) * fonSZRate)
                    frmClassA_Paint(Me)
                End If

            Case 2

                ' Enlarging adds 2 only while the resulting tile width stays under the main window
                ' width, expressed as 15 units per pixel.
                If (gintDay * 20 * (fonSZRate + 2)) < (15 * mdi2020.Instance.Width) Then
                    If (gintClass > 0 And gintClass > Pcount) Then

                    End If
                    fonSZRate = fonSZRate + 2
                    ViewXpC = (gintDay * 20 * fonSZRate)
                    ViewYpC = ((gintHour * 20 + 20) * fonSZRate)
                    frmClassA_Paint(Me)
                End If

        End Select

    End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		'クラスの順序を変える
        frmCSort.Instance.ShowDialog(mdi2020.Instance)
		' After the sort dialog closes, the classes are renumbered and the dependent data rebuilt
		' before everything is repainted.
		ReNumClass(False)
		sJSSETALL(False)
		sfrmPaintALL()
        ' A gintDAME value of 2 is cleared once the repaint has run. Paint does the same.
        If gintDAME = 2 Then gintDAME = 0
	End Sub

	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMeisyoAdd.Instance.Meisyou.Text = "クラス"
        frmMeisyoAdd.Instance.ShowDialog(mdi2020.Instance)
    End Sub
	
	Private Sub frmClassA_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		On Error Resume Next
		' Counts out-of-memory retries for the error handler at CLAerr.
		Dim a As Integer
		a = 0
		gClassAFLG = 1
		modeFLG = 0
		updateFLG = 0
		popupMODE = 0
		CurPoint = 1
		' Other forms are disabled while the flags and layout are set up, and enabled again once
		' the button handlers are attached.
		sfrmEnableALLnMe(Me, False)
		sJSSETALL(False)
        On Error GoTo CLAerr
        Check1.CheckState = MojFLGC
        Check2.CheckState = gintCColorFlg
        CheckR.CheckState = RyakFLGC
        ' A saved size of zero means nothing was stored yet, so a default 386x271 window is used.
        ' Otherwise the stored value is divided by 15 to get pixels.
        If ViewXFC = 0 Then
            Me.Width = 386
            Me.Height = 271
        Else
            Me.Width = 1 / 15 * ViewXFC
            Me.Height = 1 / 15 * ViewYFC
        End If
        ' Default tile size is 130 units per day and per hour, plus one hour's height for the name
        ' row.
        If ViewXpC = 0 Then
            ViewXpC = gintDay * 130
            ViewYpC = gintHour * 130 + 130
        End If
        ' Columns and rows that fit, with 5% spacing per tile. Example: width 386 at ratio 1 gives
        ' 5790-60=5730, and a 5-day tile of 650 gives 5730/682.5, so XX=8. Height 271 with 6 hours
        ' gives 3245/955.5, so yy=3 and Pcount=24.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpC * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpC * 1.05))
        ' A window smaller than one tile still gets one column and one row, which keeps Pcount
        ' above zero for the paging arithmetic.
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy
        ' Removing each handler before adding it stops duplicate Click subscriptions if Shown runs
        ' more than once.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click
        If gintCColorFlg = 1 Then
            Check2.CheckState = CheckState.Checked
        Else
            Check2.CheckState = CheckState.Unchecked
        End If
        sfrmEnableALLnMe(Me, True)

        ' The guide text is shown only until MESfrmClassA is set. That happens only on the branch
        ' for an existing class list, so the empty-list guide can appear on every opening.
        If MESfrmClassA = 0 Then
            If gintClass = 0 Then
                gstrGuideMES(1) = "クラスの登録や編集を行います。[追加]や[ファイルから追加取込]ボタンでクラスを登録します。" + vbCr + vbCr + _
                                  "[追加]ボタンを一度クリックすると末尾に「新規」の名称のクラスが登録されます。" + vbCr + vbCr + _
                                  "名称部分をダブルクリックして詳細ウインドウを開き名称の編集や詳細設定を行います。" + vbCr + vbCr + _
                                  "名称の簡単設定を行うとまとめて初期入力が可能です"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
            Else
                gstrGuideMES(1) = "クラスの編集や追加登録をおこないます。拡大や縮小のボタンで表示サイズを変更出来ます。" + vbCr + vbCr + _
                                    "タイルのように表示されているクラスをダブルクリックすると詳細設定のウインドウがひらきます" + vbCr + vbCr + _
                                    "名称や略称の編集やクラス毎の授業時間は詳細設定ウインドウで行います"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
                MESfrmClassA = 1
            End If
        End If

        Call PictureBoxARM(Picture1, gintClass, False)
        ' From here on the handlers may react. Paint runs twice, so the second layout is computed
        ' against the scroll-bar state the first one produced.
        sFin = True
        frmClassA_Paint(Me)
        frmClassA_Paint(Me)
        Exit Sub
CLAerr: 
        Select Case Err.Number
            ' Error 7 retries the failing statement. The check runs before the increment, so six
            ' retries are made and the seventh failure closes the form with a message.
            Case 7
                If a > 5 Then
                    MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", "memory error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Me.Close()
                    Exit Sub
                End If
                a = a + 1
                Resume
            Case Else
                MessageBox.Show(mdi2020.Instance, "Load Error " & Err.Number, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                ' Any other error is reported and the statement after the failing one continues.
                Resume Next
        End Select
    End Sub

    Private Sub ButtonMultiDelete_Click(sender As Object, e As EventArgs) Handles ButtonMultiDelete.Click
        Dim f As New FrmCRLT_DEL
        ' Kind 1 is passed to the shared delete dialog, which is disposed after it closes modally.
        f.INT_DEL_CRLT_KIND = 1
        f.ShowDialog(mdi2020.Instance)
        f.Dispose()
    End Sub
    Sub frmClassA_Paint(ByVal eventSender As Object) '_Form_Paint
        ' sFin stays False for the whole layout, so Resize events raised by the width or height
        ' changes below do not start a nested repaint.
        sFin = False

        ' XX is still 0 before Shown has computed a grid. Painting is also skipped while
        ' minimised.
        If XX = 0 Or WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            sFin = True
            Exit Sub
        End If
        Call Me.SuspendLayout()
        Me.Text = "クラス：　" & gintClass & "クラス"
        Check2.CheckState = gintCColorFlg
        ' Page buttons are shown only in legacy mode. The modern mode scrolls instead of paging.
        _Command3_0.Visible = GBolUseLegacyUI
        _Command3_1.Visible = GBolUseLegacyUI

        If GBolUseLegacyUI Then
            If PanelPBAR.VerticalScroll.Visible Then
                PanelPBAR.VerticalScroll.Value = PanelPBAR.VerticalScroll.Minimum
            End If
        End If

        Dim IX As Integer
        If GBolUseLegacyUI = False Then
            ' VerticalScroll.Visible is -1 when True, so a visible scroll bar raises the reserved
            ' margin from 300 to 510 units.
            XX = Int((15 * Me.Width - (300 - PanelPBAR.VerticalScroll.Visible * 210) / GSngSysFntHRatio) / (ViewXpC * 1.05))
            yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpC * 1.05))
            ' If not even one tile fits, the form is resized to one tile so later divisions by XX
            ' stay valid.
            If XX = 0 Then Me.Width = 1 / 15 * (ViewXpC * 1.05) : XX = 1
            If yy = 0 Then Me.Height = 1 / 15 * (ViewYpC * 1.05 + 1120) : yy = 1
            If GBolUseLegacyUI = False And gintClass > 0 Then
                '行数制限に縛られずすべて表示する
                Pcount = gintClass
            Else
                Pcount = XX * yy
            End If
            If gintClass > 0 Then
                ' The PictureBox array is rebuilt whenever its upper bound differs from the class
                ' count. Index 0 is not used by the loops.
                If Not UBound(Picture1) = gintClass Then PrePictureBox(PanelPBAR, Picture1, gintClass)
                For IX = 1 To (gintClass)
                    If GBolUseLegacyUI = False OrElse (IX >= CurPoint And IX < CurPoint + Pcount) Then

                        Picture1(IX).Width = 1 / 15 * ViewXpC
                        Picture1(IX).Height = 1 / 15 * ViewYpC
                        ' Tiles are filled row by row. With XX 8, class 10 sits in column (9 Mod
                        ' 8)=1 and row Int(9/8)=1, offset by the panel's current scroll position.
                        Picture1(IX).Left = 1 / 15 * (((IX - 1) Mod XX) * ViewXpC * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
                        Picture1(IX).Top = 1 / 15 * (Int(((IX - 1) Mod Pcount) / XX) * ViewYpC * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y
                        Picture1(IX).Visible = True
                    Else
                        Picture1(IX).Visible = False
                    End If
                Next
            End If
        End If

        PanelPBAR.AutoScroll = Not GBolUseLegacyUI

        ' The grid is computed again after AutoScroll has been switched, because the scroll bar
        ' may have appeared or disappeared.
        XX = Int((15 * Me.Width - (300 - PanelPBAR.VerticalScroll.Visible * 210) / GSngSysFntHRatio) / (ViewXpC * 1.05))
        yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpC * 1.05))
        If XX = 0 Then Me.Width = 1 / 15 * (ViewXpC * 1.05) : XX = 1
        If yy = 0 Then Me.Height = 1 / 15 * (ViewYpC * 1.05 + 1120) : yy = 1
        If GBolUseLegacyUI = False And gintClass > 0 Then
            '行数制限に縛られずすべて表示する
            Pcount = gintClass
        Else
            Pcount = XX * yy
        End If

        ' The zoom rate is the smaller of the horizontal and vertical ratios, so the zoom buttons
        ' start from the tighter dimension.
        fonSZRate = ViewXpC / 20 / gintDay
        If fonSZRate > ViewYpC / 20 / gintHour Then fonSZRate = ViewYpC / 20 / gintHour

        ' Font size is the smaller of ViewXpC/100 and ViewYpC/150. fonSZW is the height reserved
        ' above the grid for the class name.
        fonSZ = ViewXpC / 20 / 5
        If fonSZ > ViewYpC / 20 / 7.5 Then fonSZ = ViewYpC / 20 / 7.5
        fonSZW = fonSZ * 1.333!

        ' pXX and pYY are the cell pitch after an 80-unit margin and the name row. pX and pY are
        ' 80% of the pitch, leaving a gap between cells.
        pX = (ViewXpC - 80) / 15 / gintDay * 0.8
        pXX = (ViewXpC - 80) / gintDay / 15
        pY = (ViewYpC - fonSZW * 15 - 80) / (gintHour) * 0.8 / 15
        pYY = (ViewYpC - fonSZW * 15 - 80) / (gintHour) / 15

        If Pcount > 1 Then
            ' Snaps CurPoint back to a page start. With Pcount 24, a CurPoint of 30 becomes
            ' Int(29/24)*24+1=25.
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        ' The modern layout always starts from the first class because all tiles are on one
        ' scrolling panel.
        If CurPoint > gintClass Or GBolUseLegacyUI = False Then CurPoint = 1

        If Not gintClass < 0 Then
            If Not UBound(Picture1) = gintClass Then PrePictureBox(PanelPBAR, Picture1, gintClass)
        End If
        On Error GoTo ERR11

        If gintClass > 0 Then
            For IX = 1 To (gintClass)
                If GBolUseLegacyUI = False OrElse (IX >= CurPoint And IX < CurPoint + Pcount) Then

                    ' Classes with intSpecialP of 1 or more get a grey background.
                    If Class_Renamed(IX).intSpecialP >= 1 Then
                        Picture1(IX).BackColor = Color.LightGray

                    Else
                        Picture1(IX).BackColor = System.Drawing.SystemColors.Control
                    End If

                    Picture1(IX).Width = 1 / 15 * ViewXpC
                    Picture1(IX).Height = 1 / 15 * ViewYpC
                    Picture1(IX).Left = 1 / 15 * (((IX - 1) Mod XX) * ViewXpC * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
                    Picture1(IX).Top = 1 / 15 * (Int(((IX - 1) Mod Pcount) / XX) * ViewYpC * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y
                    Picture1(IX).Visible = True
                    Call Picture1_Paint(Picture1(IX))
                    ' Each repaint removes the handlers before re-adding them, so a tile never
                    ' fires DoubleClick or MouseUp more than once.
                    RemoveHandler Picture1(IX).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(IX).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(IX).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(IX).MouseUp, AddressOf Picture1_MouseUp
                Else
                    Picture1(IX).Visible = False
                End If
            Next IX
        End If

        For Each row As PictureBox In Picture1
            ' Boxes are added to the panel only once, and only if they are visible.
            If Not (PanelPBAR.Controls.Contains(row)) AndAlso row.Visible = True Then PanelPBAR.Controls.Add(row)
        Next
        Me.ResumeLayout(True)
        sFin = True
        If gintDAME = 2 Then gintDAME = 0
        sFin = True
        Exit Sub
ERR11: 
        ' Error 340 sets the tile size again and retries the failing statement. Any other error
        ' skips it.
        If Err.Number = 340 Then
            Picture1(IX).Width = 1 / 15 * ViewXpC
            Picture1(IX).Height = 1 / 15 * ViewYpC
            Resume
        End If
        Resume Next
        sFin = True
    End Sub
    Private Sub frmClassA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub
        frmClassA_Paint(Me)
    End Sub

    Private Sub frmClassA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        On Error Resume Next
        Dim fm
        For Each fm In mdi2020.Instance.MdiChildren
            If "frmClassS" = fm.Name Then
                fm.Close()
            End If
        Next
        ViewXFC = 15 * Me.Width
        ViewYFC = 15 * Me.Height
        SaveSetting("ideaAI2026T", "SIZE", "ViewXpC", ViewXpC)
        SaveSetting("ideaAI2026T", "SIZE", "ViewYpC", ViewYpC)
        SaveSetting("ideaAI2026T", "SIZE", "ViewXFC", ViewXFC)
        SaveSetting("ideaAI2026T", "SIZE", "ViewYFC", ViewYFC)
        gClassAFLG = 0
    End Sub
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Tag holds the class index. A box without a numeric Tag is ignored.
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        P1DblClick(Index)
    End Sub
    Public Sub P1DblClick(ByVal Index As Integer)
        ' Static flag blocks a second double-click from opening another detail window while this
        ' call is still running.
        Static jj As Boolean
        If jj = True Then Exit Sub
        jj = True
        gintCNO = Index
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Dim fm
        For Each fm In mdi2020.Instance.MdiChildren
            ' If a detail window already shows this class, its lblClass text matches the index and
            ' that window is restored instead of opening a new one.
            If "frmClassS" = fm.Name Then
                If Val(fm.lblClass.Text) = Index Then
                    fm.Show()
                    fm.WindowState = 0
                    fm.BringToFront()
                    jj = False
                    Exit Sub
                End If
            End If
        Next
        ' A new detail window is opened when none matches. gintCNO was set above, before the
        ' search.
        Dim fm2 As New frmClassS
        fm2.Show()
        fm2.BringToFront()
        jj = False
    End Sub
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' Dividing the MouseButtons value by &H100000 maps Left to 1 and Right to 2, so only a
        ' right button release opens the class popup menu.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        If Button = 2 Then
            popupDEF1.popCINDEX = Index
            gintCNO = Index
            ' The popup menu receives the clicked class and the current page start, so its
            ' commands can work on the right class and page.
            popupDEF1.gcurPoint = CurPoint
            mdi2020.Instance.PopupClass.Show(eventSender, X, Y)

        End If

    End Sub
    Public Sub Picture1_Paint(ByRef eventSender As Object)
        Static jk As Boolean
        If jk = True Then Exit Sub
        ' Draws one tile. It returns early for a non-numeric Tag, an index past gintClass, or
        ' fonSZ still 0 before the first layout. Errors in the drawing calls are passed over.
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        Dim IX, IZ As Integer
        Dim po As Integer
        Dim rcflg As Integer
        Dim X, Y As Single
        Dim Nums As Integer
        Dim dum As Single
        Dim s1, s2 As Single
        dum = 2
        If Index > gintClass Then Exit Sub
        On Error Resume Next
        If fonSZ = 0 Then Exit Sub
        Call ClsP(Picture1(Index))
        Dim Gsource As Graphics = Graphics.FromImage(Picture1(Index).Image)
        Gsource.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        ' With class colours on, the OLE colour stored on the class becomes the text colour.
        ' Otherwise the text is black.
        If gintCColorFlg > 0 Then
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(Index).lngColor)
        Else
            Picture1(Index).ForeColor = System.Drawing.Color.Black
        End If
        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)

        s1 = 0
        s2 = 0
        ' A long name is shrunk to fit the tile width. For a 100-pixel tile, an 8-character name
        ' and fonSZ 10, 8*10*1.433=114.6 is more than 100, so the size becomes 100/8/1.433, about
        ' 8.7.
        If VB.Trim(Class_Renamed(Index).strName).Length >= gintDay AndAlso VB.Trim(Class_Renamed(Index).strName).Length * fonSZ * 1.433 > Picture1(Index).ClientRectangle.Width Then
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, Picture1(Index).ClientRectangle.Width / VB.Trim(Class_Renamed(Index).strName).Length / 1.433!)
        End If
        GRPDrawstring(VB.Trim(Class_Renamed(Index).strName), Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)

        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
        ' MojFLGC 0 draws the gintDay by gintHour grid. Any other value draws the text summary in
        ' the Else branch.
        If MojFLGC = 0 Then
            For IX = 1 To gintDay
                X = pXX * (IX - 1) + pXX * 0.1!
                For IZ = 1 To gintHour
                    ' Cells start 10% into their pitch. The name row height fonSZW pushes every
                    ' row down.
                    Y = pYY * (IZ - 1) + fonSZW + pYY * 0.1!
                    Nums = Class_Renamed(Index).iOPT.iNM(IX, IZ)
                    ' The first entry's intHOPT decides the symbol. Codes 0 to 3, and codes not
                    ' listed, keep the class's own iNM value. Each listed code replaces it with a
                    ' fixed symbol number.
                    Select Case InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intHOPT
                        Case 0, 1, 2, 3
                        Case 10
                            Nums = 2 '特活
                        Case 11, 12, 13
                            Nums = 58 '総合
                        Case 20
                            Nums = 6   '空時間
                        Case 21, 22, 23
                            Nums = 62   '空教室
                        Case 30
                            Nums = 3  '欠課
                        Case 31, 32, 33
                            Nums = 59  '欠講
                        Case 40
                            Nums = 4    'データ不一致
                        Case 41, 42, 43 '読込みエラー
                            Nums = 60
                        Case 90, 91
                            Nums = 41
                        Case 99
                            Nums = 49
                    End Select
                    Call PRcaMaker(ClsO(Nums), Gsource, X, Y, pX, pY)
                    ' The global cell mask is used only when its (0,0) slot is non-zero. A marked
                    ' cell then gets a red outline.
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(IX, IZ) > 0 Then
                        Call POLNMaker(Gsource, X, Y, X + pX, Y + pY, RGB(255, 0, 0), dum)
                    End If
                    'MASKの読みで1行目が該当するとき
                    If fTeachMASKCheck(InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intNum, InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intHOPT, InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intKnum) <> 0 Then
                        Call POLNMaker(Gsource, X, Y, X + pX - 1, Y + pY, RGB(255, 0, 0), dum)
                    End If

                    'MASKのクラスで1行目が該当するとき
                    If (gintClassMASK > 0 And Class_Renamed(Index).optMASK > 0) Or fClassMASKCheck(InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intNum, InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intHOPT, InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intKnum) Then
                        Call POLNMaker(Gsource, X, Y + pY / 2, X + pX - 1, Y + pY / 2, RGB(255, 0, 0), dum)
                    End If

                    'MASKの講座で1行目が該当するとき
                    If fLessonMASKCheck(InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intNum, InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intHOPT, InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intKnum) Then
                        Call POLNMaker(Gsource, X, Y + pY / 2, X + pX - 1, Y + pY / 2, RGB(255, 0, 0), dum)
                    End If

                    ' With abbreviations on, the first character of the matching lesson's strName2
                    ' is drawn in the cell corner at 80% size. It is coloured by the lesson when
                    ' lesson colours are on.
                    If RyakFLGC = 1 Then
                        po = intLLgetin(InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intNum, InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intHOPT, InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intJnum, InClass2020(Index).DDHH(IX)(IZ).IntNKJH_AR(1).intKnum, 1, Index)
                        If po <> 0 Then
                            If gintLColorFlg > 0 Then
                                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(po).lngColor)
                            Else
                                Picture1(Index).ForeColor = System.Drawing.Color.Black
                            End If
                            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.8)
                            s1 = X - pXX * 0.12!
                            s2 = Y - pYY * 0.01
                            GRPDrawstring(VB.Left(VB.Trim(Lesson(po).strName2), 1), Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
                        End If
                    End If

                Next IZ
            Next IX
        Else
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.7)
            s1 = 1
            s2 = fonSZ * 1.333!
            GRPDrawstring(VB.Trim(Class_Renamed(Index).strName1), Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            s2 = fonSZ * 1.333!
            s1 = fonSZ * 3.333!
            GRPDrawstring(VB.Trim(Class_Renamed(Index).strName2), Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ / 2)
            s2 = fonSZ * 2.666!
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.8)
            s2 = fonSZ * 3.333!
            s2 = fonSZ * 2.333!
            GRPDrawstring(VB.Trim(Class_Renamed(Index).strZoku1), Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            Dim strA
            Dim Ubstr As Integer
            ' The third field is split into at most three parts on the Japanese comma. The check
            ' below covers an empty result as well as an empty first part.
            strA = Split(VB.Trim(Class_Renamed(Index).strZoku3), "、", 3)
            Ubstr = UBound(strA) + 1
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, (fonSZ * 3 / 4))
            s1 = fonSZ * 0.666!
            s2 = fonSZ * 3.333!
            If Ubstr = 0 OrElse strA(0) = "" Then
                GRPDrawstring("未設定", Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            Else
                GRPDrawstring(strA(0), Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            End If

            s1 = fonSZ * 0.666!
            s2 = fonSZ * 4.333!

            If Ubstr > 1 Then
                GRPDrawstring(strA(1), Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            End If
            s1 = fonSZ * 0.666!
            s2 = fonSZ * 5.333!
            If Ubstr > 2 Then
                GRPDrawstring(strA(2), Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            End If
            s1 = 1
            s2 = fonSZ * 6.333!

            GRPDrawstring(VB.Trim(Class_Renamed(Index).strZoku2), Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ / 2)
            s1 = 1
            s2 = fonSZ * 8.133!
            GRPDrawstring("授業時数：", Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
            s1 = fonSZ * 3
            s2 = fonSZ * 7.666!


            Dim ixa As Integer, icolor As Integer, iInt As Integer
            Dim iStr As Integer

            ' fCJcheck fills iInt with the lesson hours. A positive result draws the total in red
            ' and a negative one in blue. OLE colours are in BGR order, so &HFF is red.
            rcflg = fCJcheck(Index, ixa, icolor, iInt, iStr)
            If rcflg > 0 Then
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            ElseIf rcflg < 0 Then
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            End If
            GRPDrawstring(CStr(iInt) & " H", Gsource, Picture1(Index).Font, Picture1(Index).ForeColor, s1, s2)
            ' The fore colour is reset to a system-colour OLE value after the hours line.
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        ' The Graphics object is disposed because it was created over the tile's Image.
        Gsource.Dispose()
        jk = False
    End Sub
End Class
