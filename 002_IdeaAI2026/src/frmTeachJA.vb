' Shows one tile per teacher, numbered 1 to gintTeach, in a grid inside PanelPBAR, with each tile
' showing the teacher's name and total hours and a background colour taken from fTJcheck. Load
' wires the buttons, sizes the form from the saved ViewXFT2/ViewYFT2 values and then calls
' frmTeachJA_Paint, which works out the grid, places the tiles and paints each visible one. The
' shared tile size ViewXpT2/ViewYpT2 is kept at fifteen times the pixel size and changes only
' through the zoom buttons. Resize repaints only after Load has set sFin. A double click opens a
' frmTeachJS detail window, and a right click opens the shared popup menu. Closing the form saves
' the sizes and sets XX to zero.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Security
Partial Public Class frmTeachJA
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' XX is the number of tile columns and yy the number of rows; Paint skips all work while XX is
	''' zero.
	''' </summary>
	Dim XX As Integer
	''' <summary>
	''' Pcount is the number of tiles per page in the legacy paging layout. Otherwise it equals
	''' gintTeach, so every tile is shown.
	''' </summary>
	Dim Pcount As Integer
	Dim yy As Integer
	''' <summary>
	''' CurPoint is the teacher number of the first tile on the current page, counted from 1.
	''' </summary>
	Dim CurPoint As Integer
	Dim modeFLG As Integer
	Dim updateFLG As Integer
	Dim popupMODE As Integer
	
	''' <summary>
	''' fonSZ is the font size for the tile text and also the zoom step used by the size buttons;
	''' fonSZW is one more than fonSZ.
	''' </summary>
	Dim fonSZ, fonSZW As Single
	Dim pX, pY, pXX, pYY As Single
	Dim busy As Integer
	''' <summary>
	''' sFin is set at the end of Load, so Resize events raised while Load changes the form size do
	''' not paint before setup is done.
	''' </summary>
	Dim sFin As Boolean = False
	''' <summary>
	''' Picture1 is indexed by teacher number. Each box's Tag holds that number, and the click and
	''' paint handlers read it back from the Tag.
	''' </summary>
	Public Picture1() As PictureBox
	
	Private Shared _instance As frmTeachJA
	
	''' <summary>
	''' Returns one shared form and makes a new one once the previous form has been disposed by
	''' closing.
	''' </summary>
	Public Shared ReadOnly Property Instance() As frmTeachJA
		Get
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmTeachJA()
			End If
			Return _instance
		End Get
	End Property
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		Me.Close()
	End Sub
	
	''' <summary>
	''' Tag 0 moves one page forward, 1 one page back, 2 enlarges the tiles and 3 shrinks them;
	''' calling OnResize at the end raises Resize, which repaints.
	''' </summary>
	Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim i As Object
		
		If Not IsNumeric(eventSender.Tag) Then Exit Sub
		
		Select Case CInt(eventSender.Tag)
			Case 0
				' The page moves forward only while the new start stays within the teacher count.
				' With Pcount 20 and 45 teachers it goes 1, 21, 41 and then stops.
				If CurPoint + Pcount <= gintTeach Then
					If gintTeach > 0 And gintTeach > Pcount Then
						For Each i In Picture1
							
						Next i
					End If
					CurPoint = CurPoint + Pcount
					frmTeachJA_Paint(Me)
				End If
			Case 1
                If CurPoint > 1 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each i In Picture1

                        Next i
                    End If
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmTeachJA_Paint(Me)
                End If
			Case 3
				If fonSZ > 2 Then
					If gintTeach > 0 And gintTeach > Pcount Then
						For Each i In Picture1

						Next i
					End If
					' Zooming scales the tile size by the ratio of the new fonSZ to the old one.
					' With fonSZ 7, shrinking turns a width of 1100 into 1100*6/7, about 943.
					' Paint then works out fonSZ again from the new size.
					ViewXpT2 = ViewXpT2 * (fonSZ - 1) / fonSZ
					ViewYpT2 = ViewYpT2 * (fonSZ - 1) / fonSZ
					fonSZ = fonSZ - 1
					frmTeachJA_Paint(Me)
				End If
			Case 2
				' Enlarging stops once a tile plus a margin of 100 would no longer fit within the
				' main window width, measured at fifteen units per pixel.
				If ViewXpT2 + 100 < 15 * (mdi2020.Instance.Width) Then
					If gintTeach > 0 And gintTeach > Pcount Then
						For Each i In Picture1

						Next i
					End If
					ViewXpT2 = ViewXpT2 * (fonSZ + 1) / fonSZ
					
					ViewYpT2 = ViewYpT2 * (fonSZ + 1) / fonSZ
					fonSZ = fonSZ + 1
					frmTeachJA_Paint(Me)
				End If
		End Select
		Call OnResize(New System.EventArgs)
		
		
	End Sub
	
	Dim sm As Boolean
	''' <summary>
	''' The sm flag blocks a second search while an input box or message from the first is still
	''' open.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		If sm Then Exit Sub
		sm = True
		
		On Error GoTo ERR_MemAlloc
		
		Dim strSTR As String
		Dim FLG, i As Integer
		Dim Frm As Object

		If gintTeach > 0 Then
			FLG = 0
			strSTR = FandS.InhInputBox("検索する先生名称を入力してください" & vbCrLf & vbCrLf & "名称に検索文字列が含まれる先生の詳細ウインドウを開きます", "先生名称の検索", "", -1, -1)
            If strSTR <> "" Then
                ' Every teacher whose name contains the search text gets a detail window. The loop
                ' ends early if a matching teacher already has a frmTeachJS open, and that window
                ' is brought to the front instead.
                For i = 1 To gintTeach
                    If InStr(Trim(Teach(i).strName), Trim(strSTR)) Then
                        FLG = 1
                        gintTNO = i
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                        For Each Frm In mdi2020.Instance.MdiChildren()
                            If "frmTeachJS" = Frm.Name Then
                                ' An open detail window belongs to the teacher number shown in its
                                ' LblTeach label.
                                If VB.Val(Frm.LblTeach.Text) = i Then
                                    Frm.Show()
                                    Frm.WindowState = 0
                                    Frm.BringToFront()
                                    sm = False
                                    Exit Sub
                                End If
                            End If
                        Next

                        Frm = New frmTeachJS
                        Frm.Show()
                        Frm.BringToFront()

                    End If
                Next i
                If FLG = 0 Then MessageBox.Show(mdi2020.Instance, "[" & strSTR & "]を含む先生が見つかりませんでした", "先生名称の検索", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End If
        End If
        sm = False

        On Error GoTo 0
        Exit Sub

        ' Any error goes through the resume so the handler state clears. It then shows the
        ' resource message and releases the sm guard.
        ERR_MemAlloc:
        Resume ERR_MemAlloc_L1
        ERR_MemAlloc_L1:
        MessageBox.Show(mdi2020.Instance, "メモリまたはディスク容量が不足してきました", "システムリソース不足")
        sm = False
    End Sub

    Private Sub _Command3_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command3_0.Click

    End Sub

    Private Sub _Command3_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command3_1.Click

    End Sub

    Private Sub frmTeachJA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ri As Integer
        On Error GoTo ERR_Renamed

        ' The form stays disabled while it is set up, so clicks cannot reach it before the grid is
        ' ready.
        Me.Enabled = False

        ' Each button handler is removed before it is added, so the Click event never fires
        ' Command3_Click twice, even if this code runs more than once.
        RemoveHandler _Command3_0.Click, AddressOf Me.Command3_Click
        AddHandler _Command3_0.Click, AddressOf Me.Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Me.Command3_Click
        AddHandler _Command3_1.Click, AddressOf Me.Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Me.Command3_Click
        AddHandler _Command3_2.Click, AddressOf Me.Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Me.Command3_Click
        AddHandler _Command3_3.Click, AddressOf Me.Command3_Click

        ri = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1
		
		Call sfrmEnableALLnMe(Me, False)
        Call sJSSETALL(False)

        Call PictureBoxARM(Picture1, gintTeach, False)

        ' A zero saved size means no earlier session was saved, so a default size scaled by the
        ' system font ratio is used.
        If ViewXFT2 = 0 Then
            Me.Width = 5920 / 15 / GSngSysFntHRatio
            Me.Height = 4068 / 15 / GSngSysFntHRatio
        Else
            Me.Width = ViewXFT2 / 15
            Me.Height = ViewYFT2 / 15
        End If

        If ViewXpT2 = 0 Then
            ViewXpT2 = 1100
            ViewYpT2 = 380
        End If

        ' Columns are the usable width divided by tile width plus 5% spacing. With a 400-pixel
        ' form, ratio 1 and tile width 1100: (6000-100)/1155 is about 5.1, so there are 5 columns.
        XX = Int((15 * Me.Width - 100 / GSngSysFntHRatio) / (ViewXpT2 * 1.05))
        yy = Int((15 * Me.Height - 900 / GSngSysFntHRatio) / (ViewYpT2 * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy

		Call sfrmEnableALLnMe(Me, True)

        Me.Enabled = True

        ' If the four MES counters add up to more than 4, this form's counter is set to 2, so its
        ' guide message is not shown.
        If MESfrmClassJA + MESfrmLessonJA + MESfrmRoomJA + MESfrmTeachJA > 4 Then
            MESfrmTeachJA = 2
        End If

        ' The guide text is shown only the first time; setting MESfrmTeachJA to 1 stops it from
        ' showing again.
        If MESfrmTeachJA = 0 Then
            gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の合計時数を一覧出来ます。" & vbCrLf & vbCrLf & "背景の色が水色は「不足」、ピンク色は「過剰」を示します。" & vbCrLf & vbCrLf & "名称をダブルクリックして詳細ウインドウを開き内訳の明細を確認し編集を行います"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmTeachJA = 1
        End If

        Call frmTeachJA_Paint(Me)
        sFin = True

        Exit Sub

        ERR_Renamed:
        Select Case Err.Number

            ' Error 7 retries the failing statement up to six times, then tells the user and
            ' closes the form.
            Case 7
                If ri > 5 Then
                    MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", "memory error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    MyBase.Close()
                    Exit Sub
                End If
                ri = ri + 1
                Resume

            Case Else
                MessageBox.Show(mdi2020.Instance, "Load Error " & Err.Number, "Load Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                ' Any other error is reported and loading goes on at the next statement.
                Resume Next

        End Select

    End Sub

    Public Sub frmTeachJA_Paint(ByVal eventSender As System.Object)
        '   先生別の授業

        '    resize,mode変更時に初期設定
        Dim i As Integer
        ' Paint does nothing after closing has set XX to zero, or while the form is minimized.
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        If GBolUseLegacyUI AndAlso PanelPBAR.VerticalScroll.Visible Then
            PanelPBAR.VerticalScroll.Value = PanelPBAR.VerticalScroll.Minimum
        End If

        ' The page buttons show only in the legacy layout. Otherwise the panel scrolls and holds
        ' every tile at once.
        _Command3_0.Visible = GBolUseLegacyUI
        _Command3_1.Visible = GBolUseLegacyUI
        If Not GBolUseLegacyUI Then
            ' CInt(True) is -1 in VB, so a visible vertical scroll bar widens the reserved margin
            ' from 300 to 510. This leaves room for the bar when columns are counted.
            XX = Int((15 * Me.Width - (300 - CInt(PanelPBAR.VerticalScroll.Visible) * 210) / GSngSysFntHRatio) / (ViewXpT2 * 1.05))
            yy = Int((15 * Me.Height - 900 / GSngSysFntHRatio) / (ViewYpT2 * 1.05))
            ' If the form is too narrow for a single tile, the form is widened to fit one column.
            ' A form too short for one row is made taller in the same way.
            If XX = 0 Then
                Me.Width = ViewXpT2 * 1.05 / 15
                XX = 1
            End If
            If yy = 0 Then
                Me.Height = (ViewYpT2 * 1.05 + 822) / 15
                yy = 1
            End If

            ''---- ﾋﾟｸﾁｬ設定 -----
            If GBolUseLegacyUI = False AndAlso gintTeach > 0 Then
                Pcount = gintTeach
            Else
                Pcount = XX * yy
            End If

            If gintTeach > 0 Then
                If Picture1.Length - 1 <> gintTeach Then PrePictureBox(PanelPBAR, Picture1, gintTeach)
                For i = 1 To gintTeach
                    If GBolUseLegacyUI = False OrElse (i >= CurPoint And i < CurPoint + Pcount) Then
                        Picture1(i).Width = ViewXpT2 / 15
                        Picture1(i).Height = ViewYpT2 / 15

                        ' Tile i goes in column (i-1) Mod XX and row ((i-1) Mod Pcount) \ XX,
                        ' offset by the panel's scroll position. With 5 columns, tile 7 is at
                        ' column 1, row 1, and Left is (1155+10)/15, about 77.7 pixels.
                        Picture1(i).Left = ((((i - 1) Mod XX) * ViewXpT2) * 1.05 + 10) / 15 + PanelPBAR.AutoScrollPosition.X
                        Picture1(i).Top = (Int(((i - 1) Mod Pcount) / XX) * ViewYpT2 * 1.05 + 60 / GSngSysFntHRatio) / 15 + PanelPBAR.AutoScrollPosition.Y

                        Picture1(i).Visible = True
                    Else
                        Picture1(i).Visible = False

                    End If
                Next i
            End If
        End If
        ' The layout is worked out again after AutoScroll is switched, because turning scrolling
        ' on can show or hide the scroll bar and so change the column count.
        PanelPBAR.AutoScroll = Not GBolUseLegacyUI
        XX = Int((15 * Me.Width - (300 - CInt(PanelPBAR.VerticalScroll.Visible) * 210) / GSngSysFntHRatio) / (ViewXpT2 * 1.05))
        yy = Int((15 * Me.Height - 900 / GSngSysFntHRatio) / (ViewYpT2 * 1.05))
        If XX = 0 Then
            Me.Width = ViewXpT2 * 1.05 / 15
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = (ViewYpT2 * 1.05 + 822) / 15
            yy = 1
        End If

        ''---- ﾋﾟｸﾁｬ設定 -----
        If GBolUseLegacyUI = False AndAlso gintTeach > 0 Then
            Pcount = gintTeach
        Else
            Pcount = XX * yy
        End If

        ' The font size is the smaller of width/155 and height/50. For a 1100 by 380 tile that is
        ' about 7.1 and 7.6, so 7.1 is used.
        fonSZ = ViewXpT2 / 155
        If fonSZ > ViewYpT2 / 50 Then fonSZ = ViewYpT2 / 50
        fonSZW = fonSZ + 1

        pX = ViewXpT2 / 5
        pXX = (ViewXpT2 - 20) / 6
        pY = (ViewYpT2 - fonSZW) / 5
        pYY = (ViewYpT2 - fonSZW - 20) / 6

        ' Moves CurPoint to the first slot of a page of the current size. With CurPoint 36 and
        ' Pcount shrunk to 20, Int(1.75) is 1, so the page starts at teacher 21.
        If Pcount > 1 Then CurPoint = Int(((CurPoint - 1) / Pcount)) * Pcount + 1
        ' Without paging, the grid always starts at teacher 1; a start past the last teacher also
        ' goes back to 1.
        If CurPoint > gintTeach OrElse GBolUseLegacyUI = False Then CurPoint = 1

        If gintTeach >= 0 Then
            ' The box array is rebuilt whenever its size no longer matches the teacher count, for
            ' example after teachers are added or removed.
            If Picture1.Length - 1 <> gintTeach Then PrePictureBox(PanelPBAR, Picture1, gintTeach)
        End If

        On Error GoTo Err_Picture1
        If gintTeach > 0 Then
            For i = 1 To gintTeach
                If GBolUseLegacyUI = False OrElse (i >= CurPoint And i < CurPoint + Pcount) Then
                    Picture1(i).Width = ViewXpT2 / 15
                    Picture1(i).Height = ViewYpT2 / 15

                    Picture1(i).Left = ((((i - 1) Mod XX) * ViewXpT2) * 1.05 + 10) / 15 + PanelPBAR.AutoScrollPosition.X
                    Picture1(i).Top = (Int(((i - 1) Mod Pcount) / XX) * ViewYpT2 * 1.05 + 60 / GSngSysFntHRatio) / 15 + PanelPBAR.AutoScrollPosition.Y

                    Picture1(i).Visible = True

                    Call Picture1_Paint(Picture1(i))

                    ' Removing each handler before adding it again keeps repeated paints from
                    ' attaching a DoubleClick or MouseUp handler more than once.
                    RemoveHandler Picture1(i).DoubleClick, AddressOf Me.Picture1_DoubleClick
                    AddHandler Picture1(i).DoubleClick, AddressOf Me.Picture1_DoubleClick
                    RemoveHandler Picture1(i).MouseUp, AddressOf Me.Picture1_MouseUp
                    AddHandler Picture1(i).MouseUp, AddressOf Me.Picture1_MouseUp
                Else
                    Picture1(i).Visible = False

                End If
            Next i
        End If

        ' Only visible boxes are added to the panel. Hidden ones stay outside it until a later
        ' paint shows them.
        For Each PicBox As Windows.Forms.PictureBox In Picture1
            If PanelPBAR.Controls.Contains(PicBox) = False AndAlso PicBox.Visible Then
                PanelPBAR.Controls.Add(PicBox)
            End If
        Next

        Me.ResumeLayout(False)
        Exit Sub

        Err_Picture1:
        ' On error 340 the box is given its tile size and the same statement is tried again; any
        ' other error skips to the next statement.
        If Err.Number = 340 Then
            Picture1(i).Width = ViewXpT2 / 15
            Picture1(i).Height = ViewYpT2 / 15
            Resume

        End If
        Resume Next

    End Sub
	
	
	Private Sub frmTeachJA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		
		If sFin = False Then Exit Sub
		
		Call frmTeachJA_Paint(Me)
	End Sub
	
	Private Sub frmTeachJA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim frm As Object
		
		' The window is restored from minimized or maximized first, so the width and height saved
		' below are its normal size.
		Me.WindowState = 0
		
		On Error Resume Next
		
		' Every detail window belongs to this overview, so each one is closed along with it.
		For Each frm In mdi2020.Instance.MdiChildren()
			If "frmTeachJS" = frm.Name Then
				frm.Close()
			End If
		Next 
		
		' Sizes are stored back at fifteen times the pixel size, the same units Load divides by
		' 15.
		ViewXFT2 = 15 * Me.Width
		ViewYFT2 = 15 * Me.Height
		
		SaveSetting("ideaAI2026T", "SIZE", "ViewXpT2", ViewXpT2)
		SaveSetting("ideaAI2026T", "SIZE", "ViewYpT2", ViewYpT2)
		SaveSetting("ideaAI2026T", "SIZE", "ViewXFT2", ViewXFT2)
		SaveSetting("ideaAI2026T", "SIZE", "ViewYFT2", ViewYFT2)
		
        ' Setting XX to zero makes any later Paint call return at once.
        XX = 0
	End Sub

    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim frm As Object

        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim index As Integer = CInt(eventSender.Tag)

        ' The static flag lasts across calls, so a double click that arrives while a window is
        ' being opened is ignored.
        Static InDblClick As Boolean

        If InDblClick Then Exit Sub

        InDblClick = True

        ' gintTNO is set to the chosen teacher before any detail window is shown or created.
        gintTNO = index

        Me.WindowState = 0

        For Each frm In mdi2020.Instance.MdiChildren()
            If "frmTeachJS" = frm.Name Then
                If VB.Val(frm.LblTeach.Text) = index Then
                    frm.Show()
                    frm.WindowState = 0
                    frm.BringToFront()
                    InDblClick = False
                    Exit Sub
                End If
            End If
        Next

        Dim frmtemp As Object = New frmTeachJS
        Frm = frmtemp

        Frm.Show()
        Frm.BringToFront()
        InDblClick = False

    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' Dividing the MouseButtons value by &H100000 gives 1 for the left button and 2 for the
        ' right, since Right is &H200000.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim index As Integer = CInt(eventSender.Tag)

        If Button = 2 Then
            ' Before the shared menu opens, it is given the teacher number and current page start.
            ' Menu items 4, 5, 6 and 10 are shown for teachers, and the others are hidden.
            popupDEF1.popCINDEX = index
            popupDEF1.gcurPoint = CurPoint

            gintTNO = index

            mdi2020.Instance.menuClassJM(1).Visible = False
            mdi2020.Instance.menuClassJM(2).Visible = False
            mdi2020.Instance.menuClassJM(3).Visible = False
            mdi2020.Instance.menuClassJM(4).Visible = True
            mdi2020.Instance.menuClassJM(5).Visible = True
            mdi2020.Instance.menuClassJM(6).Visible = True
            mdi2020.Instance.menuClassJM(7).Visible = False
            mdi2020.Instance.menuClassJM(8).Visible = False
            mdi2020.Instance.menuClassJM(9).Visible = False
            mdi2020.Instance.menuClassJM(10).Visible = True

            Call mdi2020.Instance.PopupClassJ.Show(eventSender, X, y)

        End If
    End Sub

    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Painting is skipped for hidden tiles and while fonSZ is still zero, which is the case
        ' before Paint has first worked it out.
        If Picture1(Index).Visible = False Or fonSZ = 0 Then Exit Sub

        Dim x, y As Single

        ' The tile is cleared with ClsP, and the text is then drawn onto the box's Image through a
        ' Graphics object that is disposed at the end.
        Call ClsP(Picture1(Index))


        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1(Index).Image)

        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        Dim i1, i2, i3, i4, i5, i6 As Integer

        ' The tooltip depends on the values read after fTJcheck. i3 above i4 gives the first
        ' message, i3 within one of i4 or i2 above -gintDay gives the second, and i5 equal to 1
        ' always gives the plain one. For example, i3 28 and i4 29 give the second message.
        i2 = fTJcheck(Index, i1, i6, i3, i4, i5)
        If i3 > i4 AndAlso i5 <> 1 Then
            ToolTip1.SetToolTip(Picture1(Index), "割り当てされている授業時数が多すぎます。オプションを変更するか授業時数を減らしてください。")
        ElseIf (i3 >= i4 - 1 Or i2 > -gintDay) AndAlso i5 <> 1 Then
            ToolTip1.SetToolTip(Picture1(Index), "余裕が少なく残り駒が発生する可能性があります。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します")
        Else
            ToolTip1.SetToolTip(Picture1(Index), "ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示、右クリックでメニュー選択")
        End If

        '背景色
        If i2 > -gintDay AndAlso i5 <> 1 Then
            ' Int(i3/gintHour + 0.9) rounds up unless the fraction is under 0.1. With i3 25 and
            ' gintHour 6, that is Int(5.07), which is 5. A tile gets the second colour when -i2 is
            ' 5 or less.
            If -i2 > Int(i3 / gintHour + 0.9) Then
                Picture1(Index).BackColor = ColorTranslator.FromOle(&HE0E0E0)
            Else
                Picture1(Index).BackColor = ColorTranslator.FromOle(&HCCCCFF)
            End If
        Else
            Picture1(Index).BackColor = ColorTranslator.FromOle(&HE0E0E0)
        End If

        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)

        ' 先生名 -------------
        x = 1
        y = 0
        ' The teacher's own colour is used for the name only when gintTColorFlg is set; the total
        ' line is always drawn in black.
        If gintTColorFlg > 0 Then
            Picture1(Index).ForeColor = ColorTranslator.FromOle(Teach(Index).lngColor)
        Else
            Picture1(Index).ForeColor = System.Drawing.Color.Black
        End If
        ' Text offsets grow with fonSZ, so the layout keeps its shape when zooming. The name
        ' starts at fonSZ/3 pixels in, and the total line sits at fonSZ*1.6.
        x = fonSZ * 5 / 15
        y = fonSZ * 1.333F * 0.1
        Call GRPDrawstring(Trim(Teach(Index).strName) & " 先生", g, Picture1(Index).Font, Picture1(Index).ForeColor, x, y)

        Picture1(Index).ForeColor = System.Drawing.Color.Black
        x = fonSZ * 20 * 0.8 / 15
        y = fonSZ * 1.333F * 1.2
        Call GRPDrawstring("合計: " & i3 & " 時間", g, Picture1(Index).Font, Picture1(Index).ForeColor, x, y)
        g.Dispose()

    End Sub

End Class
