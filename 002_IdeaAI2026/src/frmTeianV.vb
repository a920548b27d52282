' Shows a paged grid of tiles, one for each entry 1 to TenatblVCnt of TenatblV_Kanren with a
' positive crltNumV and a kind of 1 to 4. Each tile is a PictureBox that draws a day-by-hour
' timetable for a class, room, teacher or lesson, then adds red circles and lines for the moves
' listed in TenaLV. Load restores the saved window and tile sizes, fits the column and row counts,
' then calls frmTeianV_Paint; Resize and the buttons routed through Comm3Click call it again.
' frmTeianV_Paint disposes all tiles, rebuilds the ones on the current page, has each drawn by its
' PictureN_Paint routine, adds them to the form and saves the sizes. The four paint routines read
' the layout fields it computes (fonSZ, pX, pXX, pY, pYY, cSize, hSize), so they depend on a
' layout pass having run first.
Option Strict Off
Option Explicit On
Partial Public Class frmTeianV
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Column count of tiles: the form width times 15, less a margin, divided by one tile width
	''' plus 5% spacing. frmTeianV_Paint exits while it is 0, and FormClosing sets it to 0 so later
	''' paint calls stop.
	''' </summary>
	Private XX As Integer
    ''' <summary>
    ''' Tiles per page, XX * yy; paging in Comm3Click and the visible range in frmTeianV_Paint both
    ''' step by it.
    ''' </summary>
    Private Pcount As Integer
    ''' <summary>
    ''' Row count of tiles, derived like XX from the height, then adjusted in frmTeianV_Paint to fit
    ''' TenatblVCnt.
    ''' </summary>
    Private yy As Integer
    ''' <summary>
    ''' 1-based index into TenatblV_Kanren of the first tile shown; frmTeianV_Paint snaps it to a
    ''' page start and resets it to 1 when it passes TenatblVCnt.
    ''' </summary>
    Private CurPoint As Integer
    Private modeFLG As Integer
    Private updateFLG As Integer
    Private popupMODE As Integer
    ''' <summary>
    ''' fonSZ is the title font size and also the zoom step that Comm3Click multiplies the tile
    ''' sizes by; fonSZW is fonSZ * 1.333, the height kept free for the title band at the top of
    ''' each tile.
    ''' </summary>
    Private fonSZ, fonSZW As Single
    ''' <summary>
    ''' pX and pY are the drawn width and height of one timetable cell (80% and 75% of the cell
    ''' pitch); pXX and pYY are that pitch. Circle centres use pX * 0.5 and pY * 0.5 so they sit in
    ''' the middle of the drawn cell.
    ''' </summary>
    Private pX, pY As Single
    Private pXX, pYY As Single
    Private busy As Integer
    ''' <summary>
    ''' Set at the end of Load; until then Resize does not repaint, because Load changes Width and
    ''' Height before the layout values exist.
    ''' </summary>
    Private sFin As Boolean = False
    ''' <summary>
    ''' Tile boxes indexed by entity number, sized 0 to gintClass, gintRoom, gintTeach and
    ''' gintLesson; each repaint disposes every box and reallocates the arrays.
    ''' </summary>
    Public Picture1() As PictureBox
    Public Picture2() As PictureBox
    Public Picture3() As PictureBox
    Public Picture4() As PictureBox
    ''' <summary>
    ''' Pen for the move lines, recreated at the start of every frmTeianV_Paint with width PenWid;
    ''' all four paint routines draw with it.
    ''' </summary>
    Private RedPen As System.Drawing.Pen
    Private PenWid As Single = 1
    ''' <summary>
    ''' Diameters of the large (cSize) and small (hSize) circles; hSize is half of cSize, with
    ''' floors of 2 and 1.
    ''' </summary>
    Private cSize, hSize As Single
    ''' <summary>
    ''' sX, SY, dX and dY are scratch coordinates shared by the paint routines; each routine sets
    ''' them before use, so their values carry no meaning between calls.
    ''' </summary>
    Private sX As Single
    Private SY As Single
    Private dX As Single
    Private dY As Single
    Private Shared _instance As frmTeianV
    ''' <summary>
    ''' Returns the single form, creating a new one when none exists or the old one has been
    ''' disposed, which happens once a modeless form is closed.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmTeianV
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTeianV
            End If
            Return _instance
        End Get
    End Property

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_3.Click, _Command3_2.Click
        ' With Option Strict Off the Tag is read by late binding and converted to Integer; its
        ' value picks the action in Comm3Click.
        Dim tag1 As Integer = eventSender.Tag
        Comm3Click(tag1)
    End Sub

    ''' <summary>
    ''' Runs the paging, zoom and window-size actions, each guarded by a bound, then repaints. Cases
    ''' 2 and 3 change fonSZ by one and rebuild the tile size from it; with gintDay 5, gintHour 6
    ''' and fonSZ 10 a tile is 1000 by 1400 units (5*20*10, and 6*20*10 + 200).
    ''' </summary>
    Public Sub Comm3Click(ByVal Index As Integer)
		Select Case Index
			Case 0 'Command3(0)
                ' Paging forward moves by Pcount entries while the new first entry is within
                ' TenatblVCnt. Paging back clamps at 1.
                If CurPoint + Pcount <= TenatblVCnt Then
                    CurPoint = CurPoint + Pcount
                    frmTeianV_Paint(Me)
                End If
            Case 1 'Command3(1)
                ' Stepping back a full page and clamping at 1 keeps CurPoint on a page start, and
                ' frmTeianV_Paint snaps it again anyway; from CurPoint 25 with Pcount 24 it goes
                ' to 1.
                If CurPoint > 1 Then
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmTeianV_Paint(Me)
				End If
			Case 3 '縮小
                ' Shrinks only while fonSZ stays above 5, so the smallest zoom step is 5; at fonSZ
                ' 5 and gintDay 5 a tile is 500 units wide.
                If fonSZ > 5 Then
                    fonSZ = fonSZ - 1
                    ViewXpT3V = gintDay * 20 * fonSZ
                    ViewYpT3V = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmTeianV_Paint(Me)
                End If
            Case 2  '拡大
				' ViewXpT3V + gintDay * 20 equals the next tile width when ViewXpT3V already
				' equals gintDay * 20 * fonSZ; it must stay under the parent window width times
				' 15, so one tile never outgrows the parent.
				If ViewXpT3V + gintDay * 20 < 15 * mdi2020.Instance.Width Then
                    fonSZ = fonSZ + 1
                    ViewXpT3V = gintDay * 20 * fonSZ
                    ViewYpT3V = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmTeianV_Paint(Me)
                End If
            Case 4  '水平縮小
                ' The width changes in steps of 53 pixels; the lower bound keeps room for one tile
                ' with its 5% gap plus an 800-unit margin, and the upper bound keeps the form 800
                ' units inside the parent.
                If 15 * Me.Width > ViewXpT3V * 1.05 + 800# Then
                    Me.Width = Me.Width - 53
                    frmTeianV_Paint(Me)
                End If
            Case 5  '水平拡大
                If 15 * Me.Width < 15 * mdi2020.Instance.Width - 800 Then
                    Me.Width = Me.Width + 53
                    frmTeianV_Paint(Me)
                End If
			Case 6  '垂直縮小
                ' Height steps are 40 units divided by GSngSysFntHRatio, and both bounds scale
                ' their 600-unit margin the same way; the lower bound keeps at least one tile row.
                If 15 * Me.Height > ViewYpT3V * 1.05 + 600 / GSngSysFntHRatio Then
                    Me.Height = Me.Height - 40 / GSngSysFntHRatio
                    frmTeianV_Paint(Me)
                End If
			Case 7  '垂直拡大
                If 15 * Me.Height < 15 * mdi2020.Instance.Height - 600 / GSngSysFntHRatio Then
                    Me.Height = Me.Height + 40 / GSngSysFntHRatio
                    frmTeianV_Paint(Me)
                End If
		End Select
	End Sub

    Private Sub frmTeianV_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The tile arrays are sized before the first paint because frmTeianV_Paint walks them with
        ' Array.ForEach before reallocating them.
        ReDim Picture1(gintClass)
        ReDim Picture2(gintRoom)
        ReDim Picture3(gintTeach)
        ReDim Picture4(gintLesson)
        ' From here on a failing statement is skipped and execution goes on, so a missing setting
        ' or a failing drawing call does not stop the form from opening.
        On Error Resume Next
        ClsP(PictureBox1)
        ' Draws the two-line legend, which says the tile size follows the teacher tile display,
        ' the small circle marks where an entry moves from and the large circle where it moves to.
        Dim GX As System.Drawing.Graphics = Graphics.FromImage(PictureBox1.Image)
        GX.DrawString("表示サイズは先生のタイル表示に連動します" & vbCrLf & "小丸が移動元、大丸が移動先を示します", PictureBox1.Font, Brushes.Black, 0, 0)

        Dim ix As Integer
		ix = 0
        modeFLG = 0
        CurPoint = 1
        ' Sizes are read from the per-user application settings. The key names must match the
        ' SaveSetting calls in frmTeianV_Paint and FormClosing, including the key ViewXpTV used
        ' for ViewXpT3V. Missing keys fall back to the defaults given, some of which are other
        ' global sizes.
        ViewXFT3V = GetSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewXFT3V", [default]:=0)
        ViewXFT3 = GetSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewXFT3", [default]:=ViewXFT)
        ViewXpT3V = GetSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewXpTV", [default]:=gintDay * 200)
        ViewYpT3 = GetSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYpT3", [default]:=ViewYpT)
        ViewYFT3 = GetSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYFT3", [default]:=ViewYFT)
        ViewYpT3V = GetSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYpT3V", [default]:=ViewYpTV)
        ViewYFT3V = GetSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYFT3V", [default]:=ViewYFTV)

        ' A stored 0 means no saved size, so a default of 6400 units divided by 15 and by
        ' GSngSysFntHRatio is used; otherwise the stored value is divided by 15, so 9000 gives 600
        ' pixels.
        If ViewXFT3 = 0 Then
            Me.Width = 6400 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 1 / 15 * ViewXFT3
        End If

        If ViewYFT3 = 0 Then
            Me.Height = 5200 / 15 / GSngSysFntHRatio
        Else
            Me.Height = 1 / 15 * ViewYFT3
        End If

        Me.Top = 0
        Me.Left = 0

        ' A 0 tile size would make the column and row divisions below fail, so both fall back to
        ' 200 units per day and per hour, plus a 200-unit title band.
        If ViewXpT3V = 0 OrElse ViewYpT3V = 0 Then
            ViewXpT3V = gintDay * 200
            ViewYpT3V = gintHour * 200 + 200
        End If
        ' Example: width 600, ratio 1, tile 1000 wide gives (9000 - 60) / 1050 = 8.51, so XX = 8.
        ' Height 400 with a tile 1400 high gives (6000 - 820) / 1470 = 3.52, so yy = 3 and Pcount
        ' = 24.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT3V * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpT3V * 1.05))
        ' When not even one tile fits, the form is grown to one tile width or height and the count
        ' is forced to 1, so Pcount is never 0.
        If XX = 0 Then Me.Width = 1 / 15 * (ViewXpT3V * 1.05) : XX = 1
        If yy = 0 Then Me.Height = 1 / 15 * (ViewYpT3V * 1.05 + 822 / GSngSysFntHRatio) : yy = 1
        Pcount = XX * yy
        ' Resize handling starts only now; the Width and Height changes above happened while sFin
        ' was False and so did not repaint.
        sFin = True
        frmTeianV_Paint(Me)

	End Sub
    Private inPaint As Boolean
	''' <summary>
	''' Lays out and redraws the current page in a fixed order. It first fixes the column and row
	''' counts and fits the form height to TenatblVCnt. It then derives the cell and circle sizes,
	''' snaps CurPoint, disposes the old tiles, and builds and paints the page's tiles. Only after
	''' that are the tiles added to the form and the sizes saved.
	''' </summary>
	Public Sub frmTeianV_Paint(ByVal eventSender As Object)
        ' The pen is rebuilt before the early exits, so RedPen is never Nothing once this routine
        ' has run.
        If RedPen IsNot Nothing Then RedPen.Dispose()
        RedPen = New Pen(Color.Red, PenWid)

        ' XX is 0 before Load has finished and after FormClosing, so paints at those times do
        ' nothing; nothing is laid out while the form is minimized.
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub
        ' Setting Me.Width or Me.Height further down raises Resize, which calls this routine
        ' again. inPaint makes that nested call return at once, so one pass finishes the layout. inPaint
        ' must be cleared at the end or no later paint will run.
        If inPaint Then Exit Sub

        inPaint = True
        ' Layout is suspended while tiles are moved and resized, and resumed with
        ' ResumeLayout(True) at the end.
        Me.SuspendLayout()

        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT3V * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpT3V * 1.05))
        If Err.Number > 0 Then inPaint = False : Me.Close()

        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT3V * 1.05))
        ' These values replace the ones just computed, and the height margin here is 920 units.
        ' With height 400 and a tile 1400 high: (6000 - 920) / 1470 = 3.46, so yy = 3.
        yy = Int((15 * Me.Height - 920 / GSngSysFntHRatio) / (ViewYpT3V * 1.05))
        ' As in Load, a form too small for one tile is grown and the count set to 1, which keeps
        ' XX * yy above 0 for the divisions below.
        If XX = 0 Then
            Me.Width = 1 / 15 * (ViewXpT3V * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 1 / 15 * (ViewYpT3V * 1.05 + 960 / GSngSysFntHRatio)
            yy = 1
        End If
        ' With more entries than cells, the rows are recomputed from the parent height; CInt
        ' rounds here, unlike Int. If the parent holds fewer rows than the entries need, the form
        ' takes that many rows and the rest go to later pages; otherwise it takes just enough
        ' rows. Example: 30 entries, XX 8, parent 800 pixels: (12000 - 922) / 1470 = 7.54 rounds
        ' to 8. Since 30 / 8 = 3.75, yy = 4 and the height is (4 * 1470 + 1080) / 15 = 464.
        If TenatblVCnt > XX * yy Then
            yy = CInt((15 * mdi2020.Instance.Height - 922 / GSngSysFntHRatio) / (ViewYpT3V * 1.05))
            If yy < TenatblVCnt / XX Then
                Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio)
            Else
                If TenatblVCnt / XX = Int(TenatblVCnt / XX) Then
                    yy = Int(TenatblVCnt / XX)
                    Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio)
                Else
                    yy = Int(TenatblVCnt / XX) + 1
                    Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio)
                End If
            End If
        Else
            ' With fewer entries than cells and more than two rows, the form shrinks to the rows
            ' needed. Example: 10 entries, XX 8, yy 3 gives yy = 2 and height (2 * 1470 + 1080) /
            ' 15 = 268. With two rows or fewer the height is left as it is.
            If TenatblVCnt < XX * yy Then
                If yy > 2 Then
                    If TenatblVCnt / XX = Int(TenatblVCnt / XX) Then
                        yy = Int(TenatblVCnt / XX)
                        Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio)
                    Else
                        yy = Int(TenatblVCnt / XX) + 1
                        Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio)
                    End If
                End If
            End If
        End If
        Pcount = XX * yy
        ' fonSZ is the smaller of the per-day and per-hour scales, so the title fits both ways.
        ' Example: tile 1000 by 1400, gintDay 5, gintHour 6: 1000/20/5 = 10 and 1400/20/6 = 11.67,
        ' so fonSZ = 10 and fonSZW = 13.33.
        fonSZ = (ViewXpT3V / 20) / gintDay
        If fonSZ > (ViewYpT3V / 20) / gintHour Then fonSZ = (ViewYpT3V / 20) / gintHour
        fonSZW = (fonSZ * 1.333!)
        ' Cell pitch in pixels is the tile size less 80 units, divided by 15 and by the count of
        ' days or hours; the hour pitch also leaves out the title band. Example: pXX = 920/15/5 =
        ' 12.27 and pX = 9.81; pYY = (1400 - 200 - 80)/15/6 = 12.44 and pY = 9.33.
        pX = ((ViewXpT3V - 80) / 15) / gintDay * 0.8!
        pXX = ((ViewXpT3V - 80) / 15) / gintDay
        pY = ((ViewYpT3V - fonSZW * 15 - 80) / 15) / gintHour * 0.75
        pYY = ((ViewYpT3V - fonSZW * 15 - 80) / 15) / gintHour
        ' The large circle is the smaller pitch divided by 1.3, here 12.27 / 1.3 = 9.44, and the
        ' small one is half of that, 4.72.
        If pXX > pYY Then
            cSize = pYY / 1.3!
            hSize = cSize / 2
        Else
            cSize = pXX / 1.3!
            hSize = cSize / 2
        End If
        ' The floors keep the circles visible when tiles are very small.
        If hSize < 1 Then hSize = 1
        If cSize < 2 Then cSize = 2
        If Pcount > 1 Then
            ' Snaps the first shown entry to a page start. With Pcount 6, CurPoint 9 becomes
            ' Int(8/6)*6+1 = 7, and CurPoint 1 stays 1.
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        ' An index past the end, such as after the entry count drops, restarts at the first page.
        If CurPoint > TenatblVCnt Then CurPoint = 1

        ' Disposing a control also removes it from its parent's Controls, so every old tile leaves
        ' the form before the arrays are reallocated with Nothing entries.
        Array.ForEach(Picture1, Sub(pic)
                                    If pic IsNot Nothing Then
                                        pic.Dispose()
                                    End If
                                End Sub)
        Array.ForEach(Picture2, Sub(pic)
                                    If pic IsNot Nothing Then
                                        pic.Dispose()
                                    End If
                                End Sub)
        Array.ForEach(Picture3, Sub(pic)
                                    If pic IsNot Nothing Then
                                        pic.Dispose()
                                    End If
                                End Sub)
        Array.ForEach(Picture4, Sub(pic)
                                    If pic IsNot Nothing Then
                                        pic.Dispose()
                                    End If
                                End Sub)
        ReDim Picture1(gintClass)
        ReDim Picture2(gintRoom)
        ReDim Picture3(gintTeach)
        ReDim Picture4(gintLesson)

        Dim ii As Integer
		Dim s As Integer
        ' An entry gets a tile only when its crltNumV is positive, its kind is 1 to 4 and its
        ' index lies on the current page. Kind 1 uses Picture1, 2 uses Picture2, 3 uses Picture4
        ' and 4 uses Picture3. Two entries with the same kind and number share one box, which ends
        ' up at the later position.
        If TenatblVCnt > 0 Then
            For s = 1 To TenatblVCnt
                ii = TenatblV_Kanren(s).crltNumV
                If ii > 0 Then
                    Select Case TenatblV_Kanren(s).crltVkind
                        Case 1
                            If s >= CurPoint And s < CurPoint + Pcount Then
                                If Picture1(ii) Is Nothing Then
                                    Picture1(ii) = New PictureBox
                                End If
                                Picture1(ii).BorderStyle = BorderStyle.Fixed3D
                                Picture1(ii).Tag = ii
                                Picture1(ii).Width = CInt((1 / 15) * (ViewXpT3V))
                                Picture1(ii).Height = CInt(1 / 15 * (ViewYpT3V))
                                ' The column is (s - 1) Mod XX and the row is the position inside
                                ' the page divided by XX, below a 480-unit header. Example: XX 8,
                                ' Pcount 24, s 27 gives column 2 and row 0, so Left is (2 * 1050 +
                                ' 10) / 15 = 141 and Top is 480 / 15 = 32 at ratio 1.
                                Picture1(ii).Left = CInt((1 / 15) * (((s - 1) Mod XX) * ViewXpT3V * 1.05 + 10))
                                Picture1(ii).Top = CInt((1 / 15) * (Int(((s - 1) Mod Pcount) / XX) * ViewYpT3V * 1.05 + 480 / GSngSysFntHRatio))
                                Picture1(ii).Visible = True
                                ' The box is painted here, before the loops below add it to the
                                ' form.
                                Picture1_Paint(Picture1(ii))
                            End If
                        Case 2
                            If s >= CurPoint And s < CurPoint + Pcount Then
                                If Picture2(ii) Is Nothing Then
                                    Picture2(ii) = New PictureBox
                                End If
                                Picture2(ii).BorderStyle = BorderStyle.Fixed3D
                                Picture2(ii).Tag = ii
                                Picture2(ii).Width = CInt((1 / 15) * (ViewXpT3V))
                                Picture2(ii).Height = CInt(1 / 15 * (ViewYpT3V))
                                Picture2(ii).Left = CInt((1 / 15) * (((s - 1) Mod XX) * ViewXpT3V * 1.05 + 10))
                                Picture2(ii).Top = CInt((1 / 15) * (Int(((s - 1) Mod Pcount) / XX) * ViewYpT3V * 1.05 + 480 / GSngSysFntHRatio))
                                Picture2(ii).Visible = True
                                Picture2_Paint(Picture2(ii))
                            End If
                        Case 3
                            If s >= CurPoint And s < CurPoint + Pcount Then
                                If Picture4(ii) Is Nothing Then
                                    Picture4(ii) = New PictureBox
                                End If
                                Picture4(ii).BorderStyle = BorderStyle.Fixed3D
                                Picture4(ii).Tag = ii
                                Picture4(ii).Width = CInt((1 / 15) * (ViewXpT3V))
                                Picture4(ii).Height = CInt(1 / 15 * (ViewYpT3V))
                                Picture4(ii).Left = CInt((1 / 15) * (((s - 1) Mod XX) * ViewXpT3V * 1.05 + 10))
                                Picture4(ii).Top = CInt((1 / 15) * (Int(((s - 1) Mod Pcount) / XX) * ViewYpT3V * 1.05 + 480 / GSngSysFntHRatio))
                                Picture4(ii).Visible = True
                                Picture4_Paint(Picture4(ii))
                            End If
                        Case 4
                            If s >= CurPoint And s < CurPoint + Pcount Then
                                If Picture3(ii) Is Nothing Then
                                    Picture3(ii) = New PictureBox
                                End If
                                Picture3(ii).BorderStyle = BorderStyle.Fixed3D
                                Picture3(ii).Tag = ii
                                Picture3(ii).Width = CInt((1 / 15) * (ViewXpT3V))
                                Picture3(ii).Height = CInt(1 / 15 * (ViewYpT3V))
                                Picture3(ii).Left = CInt((1 / 15) * (((s - 1) Mod XX) * ViewXpT3V * 1.05 + 10))
                                Picture3(ii).Top = CInt((1 / 15) * (Int(((s - 1) Mod Pcount) / XX) * ViewYpT3V * 1.05 + 480 / GSngSysFntHRatio))
                                Picture3(ii).Visible = True
                                Picture3_Paint(Picture3(ii))
                            End If
                    End Select
                End If
            Next s
        End If
        ' Boxes built in this pass are added to the form; Contains skips any that are already
        ' present.
        Array.ForEach(Picture1, Sub(pic)
                                    If pic IsNot Nothing And Not Me.Contains(pic) Then
                                        Me.Controls.Add(pic)
                                    End If
                                End Sub)
        Array.ForEach(Picture2, Sub(pic)
                                    If pic IsNot Nothing And Not Me.Contains(pic) Then
                                        Me.Controls.Add(pic)
                                    End If
                                End Sub)
        Array.ForEach(Picture3, Sub(pic)
                                    If pic IsNot Nothing And Not Me.Contains(pic) Then
                                        Me.Controls.Add(pic)
                                    End If
                                End Sub)
        Array.ForEach(Picture4, Sub(pic)
                                    If pic IsNot Nothing And Not Me.Contains(pic) Then
                                        Me.Controls.Add(pic)
                                    End If
                                End Sub)
        ' The fitted window size and tile size are saved after every layout pass, not only on
        ' closing.
        ViewXFT3 = 15 * Me.Width
        ViewYFT3 = 15 * Me.Height
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYpT3", setting:=ViewYpT3)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewXFT3", setting:=ViewXFT3)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYFT3", setting:=ViewYFT3)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewXpTV", setting:=ViewXpT3V)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYpT3V", setting:=ViewYpT3V)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewXFT3V", setting:=ViewXFT3V)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYFT3V", setting:=ViewYFT3V)
        inPaint = False
        Me.ResumeLayout(True)
        Me.Enabled = True
    End Sub


    Private Sub frmTeianV_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Resize events during Load are ignored until sFin is set; after that every resize
        ' triggers a full layout pass.
        If sFin = False Then Exit Sub
        frmTeianV_Paint(Me)
    End Sub

	Private Sub frmTeianV_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        ' Resets two globals, saves the sizes under the same keys as frmTeianV_Paint, and sets XX
        ' to 0 so any later call to frmTeianV_Paint returns at once.
        gTeachAFLG = 0
        TeBlue.sJJ = 0
        ViewXFT3 = 15 * Me.Width
        ViewYFT3 = 15 * Me.Height
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYpT3", setting:=ViewYpT3)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewXFT3", setting:=ViewXFT3)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYFT3", setting:=ViewYFT3)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewXpTV", setting:=ViewXpT3V)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYpT3V", setting:=ViewYpT3V)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewXFT3V", setting:=ViewXFT3V)
        SaveSetting(appname:="ideaAI2026T", section:="SIZE", key:="ViewYFT3V", setting:=ViewYFT3V)

        XX = 0
    End Sub

    ''' <summary>
    ''' Draws a class tile: the class name as a title, a day-by-hour grid of cells drawn from
    ''' ClsO(wk), then red circles and lines for each move in TenaLV that involves this class. Tag
    ''' holds the class number, and numbers above gintClass are ignored.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim ii As Integer = eventSender.Tag
        Dim DY As Single
		Dim Ya As Integer
		Dim Xa As Integer
		Dim SYa As Integer
		Dim SXa As Integer
        Dim bb As Integer
        Dim cb As Integer
        Dim cc1 As Integer
        Dim ss1 As Integer
        Dim zz As Integer
        Dim cc2 As Integer
        Dim ix As Integer
        Dim iy As Integer
        Dim Per As Single
		Dim scale As Single = 1
        If ii > gintClass Then Exit Sub
        On Error Resume Next
        ' Nothing is drawn for a hidden box, or while fonSZ is still 0 because no layout pass has
        ' set it.
        If eventSender.Visible = False Or fonSZ = 0 Then Exit Sub

        ' inPicture1Paint stops a nested call from drawing while this routine is still drawing.
        If inPicture1Paint Then Exit Sub
		
		inPicture1Paint = True
		
		Call ClsP(eventSender)
		Dim GX As System.Drawing.Graphics = Graphics.FromImage(eventSender.Image)
		
		' With colouring on, the title colour comes from the class's OLE colour value.
		If gintCColorFlg > 0 Then
            eventSender.ForeColor = ColorTranslator.FromOle(Class_Renamed(ii).lngColor)
        Else
            eventSender.ForeColor = Color.Black
        End If
        eventSender.Font = CFontSize(eventSender.Font, fonSZ)
        Per = 1.0#
        DY = 0
        ' Long names are shrunk to fit. When a name of at least gintDay characters is wider than
        ' the box at 1.333 pixels per point, the size becomes width / length / 1.433. Example: 8
        ' characters, fonSZ 10, width 64: 106.6 > 64, so the size is 64 / 8 / 1.433 = 5.58.
        If Trim(Class_Renamed(ii).strName).Length >= gintDay Then
            If Trim(Class_Renamed(ii).strName).Length * fonSZ * 1.333 > eventSender.ClientRectangle.Width Then
                eventSender.Font = CFontSize(eventSender.Font, (eventSender.ClientRectangle.Width / Trim(Class_Renamed(ii).strName).Length) / 1.433!)
            End If
        End If
        GRPDrawstring(Trim(Class_Renamed(ii).strName), GX, eventSender.Font, eventSender.ForeColor, Per, DY)

        Dim wk As Integer

        ' Cell (ix, iy) starts pXX * (ix - 1) across and pYY * (iy - 1) + fonSZW down, below the
        ' title band, and is pX by pY in size.
        For ix = 1 To gintDay
            sX = pXX * (ix - 1)
            For iy = 1 To gintHour
                SY = (pYY) * (iy - 1) + fonSZW
                wk = Class_Renamed(ii).iOPT.iNM(ix, iy)
                ' The intHOPT value of the first entry at this day and hour overrides the stored
                ' cell code. 10, 20, 30 and 40 map to 2, 6, 3 and 4; the ranges 11-13, 21-23,
                ' 31-33 and 41-43 map to 58, 62, 59 and 60; 90 and 91 map to 41, and 99 to 49.
                ' Values 0 to 3 and any others keep iNM.
                Select Case InClass2020(ii).DDHH(ix)(iy).IntNKJH_AR(1).intHOPT
                    Case 0, 1, 2, 3
                    Case 10
                        wk = 2
                    Case 11 To 13
                        wk = 58
                    Case 20
                        wk = 6
                    Case 21 To 23
                        wk = 62
                    Case 30
                        wk = 3
                    Case 31 To 33
                        wk = 59
                    Case 40
                        wk = 4
                    Case 41 To 43
                        wk = 60
                    Case 90, 91
                        wk = 41
                    Case 99
                        wk = 49
                End Select
                Call PRcaMaker(ClsO(wk), GX, sX, SY, pX, pY)
            Next iy
        Next ix

        ' TenaLV(0).intNum holds the count of move records. Records with intSJ 1 refer to JUGYO;
        ' the others refer to Sentaku and pick members through jFlg.
        For cb = 1 To TenaLV(0).intNum
            If TenaLV(cb).intSJ = 1 Then
                cc1 = TenaLV(cb).intNum
                ' A record covers intLEN consecutive hours, so hour bb is offset by bb - 1 at both
                ' ends. A day and hour that are both 0 mean that end is absent, and the resulting
                ' 0 stops its circle from being drawn.
                For bb = 1 To TenaLV(cb).intLEN
                    If TenaLV(cb).intSDD = 0 And TenaLV(cb).intSHH = 0 Then
                        Xa = 0 : Ya = 0
                    Else
                        Xa = TenaLV(cb).intSDD
                        Ya = TenaLV(cb).intSHH + bb - 1
                    End If
                    If TenaLV(cb).intDDD = 0 And TenaLV(cb).intDHH = 0 Then
                        SXa = 0 : SYa = 0
                    Else
                        SXa = TenaLV(cb).intDDD
                        SYa = TenaLV(cb).intDHH + bb - 1
                    End If
                    ' Circle centres sit in the middle of the drawn cell. Example: day 2, hour 3,
                    ' pXX 12.27, pX 9.81, pYY 12.44, pY 9.33, fonSZW 13.33 gives x = 12.27 + 4.9 =
                    ' 17.17 and y = 24.88 + 4.67 + 13.33 = 42.88. The line is drawn only when both
                    ' ends exist.
                    If JUGYO(cc1).CRLT(0).intC = ii Then
                        sX = pXX * (Xa - 1) + pX * 0.5
                        dX = pXX * (SXa - 1) + pX * 0.5
                        SY = pYY * (Ya - 1) + pY * 0.5 + fonSZW
                        dY = pYY * (SYa - 1) + pY * 0.5 + fonSZW
                        If SXa > 0 Then PELLMaker(GX, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), scale)
                        If Xa > 0 Then PELLMaker(GX, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), scale)
                        If SXa > 0 And Xa > 0 Then GX.DrawLine(RedPen, sX, SY, dX, dY)
                    End If
                Next bb
            Else
                ss1 = TenaLV(cb).intNum
                For bb = 1 To TenaLV(cb).intLEN
                    ' zz is the 1-based character position in each member's jFlg for hour bb; Mid
                    ' returns an empty string past the end, so short flags never match.
                    zz = TenaLV(cb).intKnum + bb - 1
                    For cc2 = 1 To Sentaku(ss1).intCRLTMAX
                        If Mid(Sentaku(ss1).CRLT(cc2).jFlg, zz, 1) = "○" Then
                            If TenaLV(cb).intSDD = 0 And TenaLV(cb).intSHH = 0 Then
                                Xa = 0 : Ya = 0
                            Else
                                Xa = TenaLV(cb).intSDD
                                Ya = TenaLV(cb).intSHH + bb - 1
                            End If
                            If TenaLV(cb).intDDD = 0 And TenaLV(cb).intDHH = 0 Then
                                SXa = 0 : SYa = 0
                            Else
                                SXa = TenaLV(cb).intDDD
                                SYa = TenaLV(cb).intDHH + bb - 1
                            End If
                            ' Only members whose class equals this tile's class are drawn, with
                            ' the same circle and line rules as above.
                            If Sentaku(ss1).CRLT(cc2).intC = ii Then
                                sX = pXX * (Xa - 1) + pX * 0.5
                                dX = pXX * (SXa - 1) + pX * 0.5
                                SY = pYY * (Ya - 1) + pY * 0.5 + fonSZW
                                dY = pYY * (SYa - 1) + pY * 0.5 + fonSZW
                                If SXa > 0 Then PELLMaker(GX, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), scale)
                                If Xa > 0 Then PELLMaker(GX, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), scale)
                                If SXa > 0 And Xa > 0 Then GX.DrawLine(RedPen, sX, SY, dX, dY)
                            End If
                        End If
                    Next cc2
                Next bb
            End If
        Next cb
        ' The guard is cleared after the Graphics is disposed so the next call can draw; under On
        ' Error Resume Next a failing statement does not skip this line.
        GX.Dispose()
        inPicture1Paint = False
    End Sub
    Private inPicture1Paint As Boolean
	''' <summary>
	''' Draws a room tile the same way Picture1_Paint draws a class tile, using Room and InRoom2020
	''' for the name and cells and intR to pick moves; numbers above gintRoom are ignored.
	''' </summary>
	Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        Dim ii As Integer = eventSender.Tag
        Dim DY As Single
        Dim Ya As Integer
        Dim Xa As Integer
        Dim SYa As Integer
        Dim SXa As Integer
        Dim bb As Integer
        Dim cb As Integer
        Dim cc1 As Integer
        Dim ss1 As Integer
        Dim zz As Integer
        Dim cc2 As Integer
        Dim ix As Integer
        Dim iy As Integer
        Dim Per As Single
        Dim scale As Single = 1
        If ii > gintRoom Then Exit Sub
        On Error Resume Next
        If eventSender.Visible = False Or fonSZ = 0 Then Exit Sub

		Call ClsP(eventSender)
		Dim GX As System.Drawing.Graphics = Graphics.FromImage(eventSender.Image)
		If gintRColorFlg > 0 Then
            eventSender.ForeColor = ColorTranslator.FromOle(Room(ii).lngColor)
        Else
            eventSender.ForeColor = Color.Black
        End If
        eventSender.Font = CFontSize(eventSender.Font, fonSZ)
        Per = 1.0#
        DY = 0
        If Trim(Room(ii).strName).Length >= gintDay Then
            If Trim(Room(ii).strName).Length * fonSZ * 1.333 > eventSender.ClientRectangle.Width Then
                eventSender.Font = CFontSize(eventSender.Font, (eventSender.ClientRectangle.Width / Trim(Room(ii).strName).Length) / 1.433!)
            End If
        End If
        GRPDrawstring(Trim(Room(ii).strName), GX, eventSender.Font, eventSender.ForeColor, Per, DY)

        Dim wk As Integer
        For ix = 1 To gintDay
            For iy = 1 To gintHour
                ' The cell origin is passed directly rather than through sX and SY; the code
                ' mapping is the same as for class tiles.
                wk = Room(ii).iOPT.iNM(ix, iy)
                Select Case InRoom2020(ii).DDHH(ix)(iy).IntNKJH_AR(1).intHOPT
                    Case 0, 1, 2, 3
                    Case 10
                        wk = 2
                    Case 11 To 13
                        wk = 58
                    Case 20
                        wk = 6
                    Case 21 To 23
                        wk = 62
                    Case 30
                        wk = 3
                    Case 31 To 33
                        wk = 59
                    Case 40
                        wk = 4
                    Case 41 To 43
                        wk = 60
                    Case 90, 91
                        wk = 41
                    Case 99
                        wk = 49
                End Select
                Call PRcaMaker(ClsO(wk), GX, pXX * (ix - 1), pYY * (iy - 1) + fonSZW, pX, pY)
            Next iy
        Next ix
        For cb = 1 To TenaLV(0).intNum
            If TenaLV(cb).intSJ = 1 Then
                cc1 = TenaLV(cb).intNum
                For bb = 1 To TenaLV(cb).intLEN
                    If TenaLV(cb).intSDD = 0 And TenaLV(cb).intSHH = 0 Then
                        Xa = 0 : Ya = 0
                    Else
                        Xa = TenaLV(cb).intSDD
                        Ya = TenaLV(cb).intSHH + bb - 1
                    End If
                    If TenaLV(cb).intDDD = 0 And TenaLV(cb).intDHH = 0 Then
                        SXa = 0 : SYa = 0
                    Else
                        SXa = TenaLV(cb).intDDD
                        SYa = TenaLV(cb).intDHH + bb - 1
                    End If
                    ' A JUGYO record is drawn on this tile when its intR equals the box number;
                    ' Sentaku members are matched on intR below.
                    If JUGYO(cc1).CRLT(0).intR = ii Then
                        sX = pXX * (Xa - 1) + pX * 0.5
                        dX = pXX * (SXa - 1) + pX * 0.5
                        SY = pYY * (Ya - 1) + pY * 0.5 + fonSZW
                        dY = pYY * (SYa - 1) + pY * 0.5 + fonSZW
                        If SXa > 0 Then PELLMaker(GX, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), scale)
                        If Xa > 0 Then PELLMaker(GX, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), scale)
                        If SXa > 0 And Xa > 0 Then GX.DrawLine(RedPen, sX, SY, dX, dY)
                    End If
                Next bb
            Else
                ss1 = TenaLV(cb).intNum
                For bb = 1 To TenaLV(cb).intLEN
                    zz = TenaLV(cb).intKnum + bb - 1
                    For cc2 = 1 To Sentaku(ss1).intCRLTMAX
                        If Mid(Sentaku(ss1).CRLT(cc2).jFlg, zz, 1) = "○" Then
                            If TenaLV(cb).intSDD = 0 And TenaLV(cb).intSHH = 0 Then
                                Xa = 0 : Ya = 0
                            Else
                                Xa = TenaLV(cb).intSDD
                                Ya = TenaLV(cb).intSHH + bb - 1
                            End If
                            If TenaLV(cb).intDDD = 0 And TenaLV(cb).intDHH = 0 Then
                                SXa = 0 : SYa = 0
                            Else
                                SXa = TenaLV(cb).intDDD
                                SYa = TenaLV(cb).intDHH + bb - 1
                            End If
                            If Sentaku(ss1).CRLT(cc2).intR = ii Then
                                sX = pXX * (Xa - 1) + pX * 0.5
                                dX = pXX * (SXa - 1) + pX * 0.5
                                SY = pYY * (Ya - 1) + pY * 0.5 + fonSZW
                                dY = pYY * (SYa - 1) + pY * 0.5 + fonSZW
                                If SXa > 0 Then PELLMaker(GX, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), scale)
                                If Xa > 0 Then PELLMaker(GX, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), scale)
                                If SXa > 0 And Xa > 0 Then GX.DrawLine(RedPen, sX, SY, dX, dY)
                            End If
                        End If
                    Next cc2
                Next bb
            End If
        Next cb
        GX.Dispose()
        inPicture2Paint = False
    End Sub
    Private inPicture2Paint As Boolean
    ''' <summary>
    ''' Draws a teacher tile the same way Picture1_Paint draws a class tile, using Teach,
    ''' InTeach2020 and intT; number 0 and numbers above gintTeach are ignored.
    ''' </summary>
    Private Sub Picture3_Paint(ByVal eventSender As System.Object)
        Dim ii As Integer = eventSender.Tag
        Dim DY As Single
        Dim Ya As Integer
        Dim Xa As Integer
        Dim SYa As Integer
        Dim SXa As Integer
        Dim bb As Integer
        Dim cb As Integer
        Dim cc1 As Integer
        Dim ss1 As Integer
        Dim zz As Integer
        Dim cc2 As Integer
        Dim ix As Integer
        Dim iy As Integer
        Dim Per As Single
		Dim scale As Single = 1
        If ii > gintTeach Or ii = 0 Then Exit Sub
        On Error Resume Next
        If eventSender.Visible = False Or fonSZ = 0 Then Exit Sub
        ' Same re-entry guard as for class tiles, held in inPicture3Paint.
        If inPicture3Paint Then Exit Sub
        inPicture3Paint = True
		Call ClsP(eventSender)
		Dim GX As System.Drawing.Graphics = Graphics.FromImage(eventSender.Image)
		If gintTColorFlg > 0 Then
            eventSender.ForeColor = ColorTranslator.FromOle(Teach(ii).lngColor)
        Else
            eventSender.ForeColor = Color.Black
        End If
        eventSender.Font = CFontSize(eventSender.Font, fonSZ)
        Per = 1.0#
        DY = 0
        If Trim(Teach(ii).strName).Length >= gintDay Then
            If Trim(Teach(ii).strName).Length * fonSZ * 1.333 > eventSender.ClientRectangle.Width Then
                eventSender.Font = CFontSize(eventSender.Font, (eventSender.ClientRectangle.Width / Trim(Teach(ii).strName).Length) / 1.433!)
            End If
        End If
        GRPDrawstring(Trim(Teach(ii).strName), GX, eventSender.Font, eventSender.ForeColor, Per, DY)

        Dim wk As Integer
        For ix = 1 To gintDay
            For iy = 1 To gintHour
                wk = Teach(ii).iOPT.iNM(ix, iy)
                ' Stored codes 90 and 91 become 41, and 99 becomes 49, before the intHOPT
                ' override, so these codes look the same whether iNM or intHOPT holds them.
                If wk = 90 Or wk = 91 Then
                    wk = 41
                ElseIf wk = 99 Then
                    wk = 49
                End If
                Select Case InTeach2020(ii).DDHH(ix)(iy).IntNKJH_AR(1).intHOPT
                    Case 0, 1, 2, 3
                    Case 10
                        wk = 2
                    Case 11 To 13
                        wk = 58
                    Case 20
                        wk = 6
                    Case 21 To 23
                        wk = 62
                    Case 30
                        wk = 3
                    Case 31 To 33
                        wk = 59
                    Case 40
                        wk = 4
                    Case 41 To 43
                        wk = 60
                    Case 90, 91
                        wk = 41
                    Case 99
                        wk = 49
                End Select
                Call PRcaMaker(ClsO(wk), GX, pXX * (ix - 1), pYY * (iy - 1) + fonSZW, pX, pY)
            Next iy
        Next ix

        For cb = 1 To TenaLV(0).intNum
            If TenaLV(cb).intSJ = 1 Then
                cc1 = TenaLV(cb).intNum
                For bb = 1 To TenaLV(cb).intLEN
                    If TenaLV(cb).intSDD = 0 And TenaLV(cb).intSHH = 0 Then
                        Xa = 0 : Ya = 0
                    Else
                        Xa = TenaLV(cb).intSDD
                        Ya = TenaLV(cb).intSHH + bb - 1
                    End If
                    If TenaLV(cb).intDDD = 0 And TenaLV(cb).intDHH = 0 Then
                        SXa = 0 : SYa = 0
                    Else
                        SXa = TenaLV(cb).intDDD
                        SYa = TenaLV(cb).intDHH + bb - 1
                    End If
                    ' A JUGYO record is drawn on this tile when its intT equals the box number;
                    ' Sentaku members are matched on intT below.
                    If JUGYO(cc1).CRLT(0).intT = ii Then
                        sX = pXX * (Xa - 1) + pX * 0.5
                        dX = pXX * (SXa - 1) + pX * 0.5
                        SY = pYY * (Ya - 1) + pY * 0.5 + fonSZW
                        dY = pYY * (SYa - 1) + pY * 0.5 + fonSZW
                        If SXa > 0 Then PELLMaker(GX, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), scale)
                        If Xa > 0 Then PELLMaker(GX, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), scale)
                        If SXa > 0 And Xa > 0 Then GX.DrawLine(RedPen, sX, SY, dX, dY)
                    End If
                Next bb
            Else
                ss1 = TenaLV(cb).intNum
                For bb = 1 To TenaLV(cb).intLEN
                    zz = TenaLV(cb).intKnum + bb - 1
                    For cc2 = 1 To Sentaku(ss1).intCRLTMAX
                        If Mid(Sentaku(ss1).CRLT(cc2).jFlg, zz, 1) = "○" Then
                            If TenaLV(cb).intSDD = 0 And TenaLV(cb).intSHH = 0 Then
                                Xa = 0 : Ya = 0
                            Else
                                Xa = TenaLV(cb).intSDD
                                Ya = TenaLV(cb).intSHH + bb - 1
                            End If
                            If TenaLV(cb).intDDD = 0 And TenaLV(cb).intDHH = 0 Then
                                SXa = 0 : SYa = 0
                            Else
                                SXa = TenaLV(cb).intDDD
                                SYa = TenaLV(cb).intDHH + bb - 1
                            End If
                            If Sentaku(ss1).CRLT(cc2).intT = ii Then
                                sX = pXX * (Xa - 1) + pX * 0.5
                                dX = pXX * (SXa - 1) + pX * 0.5
                                SY = pYY * (Ya - 1) + pY * 0.5 + fonSZW
                                dY = pYY * (SYa - 1) + pY * 0.5 + fonSZW
                                If SXa > 0 Then PELLMaker(GX, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), scale)
                                If Xa > 0 Then PELLMaker(GX, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), scale)
                                If SXa > 0 And Xa > 0 Then GX.DrawLine(RedPen, sX, SY, dX, dY)
                            End If
                        End If
                    Next cc2
                Next bb

            End If
        Next cb
        GX.Dispose()
        inPicture3Paint = False
    End Sub
    Private inPicture3Paint As Boolean

    ''' <summary>
    ''' Draws a lesson tile the same way Picture1_Paint draws a class tile, using Lesson,
    ''' InLesson2020 and intL; number 0 and numbers above gintLesson are ignored.
    ''' </summary>
    Private Sub Picture4_Paint(ByVal eventSender As System.Object)
        Dim ii As Integer = eventSender.Tag
        Dim DY As Single
        Dim Ya As Integer
        Dim Xa As Integer
        Dim SYa As Integer
        Dim SXa As Integer
        Dim bb As Integer
        Dim cb As Integer
        Dim cc1 As Integer
        Dim ss1 As Integer
        Dim zz As Integer
        Dim cc2 As Integer
        Dim ix As Integer
        Dim iy As Integer
        Dim Per As Single
        Dim scale As Single = 1
        If ii > gintLesson Or ii = 0 Then Exit Sub
        On Error Resume Next
        If eventSender.Visible = False Or fonSZ = 0 Then Exit Sub
        ' Same re-entry guard as for class tiles, held in inPicture4Paint.
        If inPicture4Paint Then Exit Sub
        inPicture4Paint = True

		Call ClsP(eventSender)
		Dim GX As System.Drawing.Graphics = Graphics.FromImage(eventSender.Image)
		If gintLColorFlg > 0 Then
            eventSender.ForeColor = ColorTranslator.FromOle(Lesson(ii).lngColor)
        Else
            eventSender.ForeColor = Color.Black
        End If
        eventSender.Font = CFontSize(eventSender.Font, fonSZ)
        Per = 1.0#
        DY = 0
        If Trim(Lesson(ii).strName).Length >= gintDay Then
            If Trim(Lesson(ii).strName).Length * fonSZ * 1.333 > eventSender.ClientRectangle.Width Then
                eventSender.Font = CFontSize(eventSender.Font, (eventSender.ClientRectangle.Width / Trim(Lesson(ii).strName).Length) / 1.433!)
            End If
        End If
        GRPDrawstring(Trim(Lesson(ii).strName), GX, eventSender.Font, eventSender.ForeColor, Per, DY)

        Dim wk As Integer
        For ix = 1 To gintDay
            For iy = 1 To gintHour
                wk = Lesson(ii).iOPT.iNM(ix, iy)
                ' As for teacher tiles, stored codes 90, 91 and 99 are remapped to 41 and 49
                ' before the intHOPT override.
                If wk = 90 Or wk = 91 Then
                    wk = 41
                ElseIf wk = 99 Then
                    wk = 49
                End If
                Select Case InLesson2020(ii).DDHH(ix)(iy).IntNKJH_AR(1).intHOPT
                    Case 0, 1, 2, 3
                    Case 10
                        wk = 2
                    Case 11 To 13
                        wk = 58
                    Case 20
                        wk = 6
                    Case 21 To 23
                        wk = 62
                    Case 30
                        wk = 3
                    Case 31 To 33
                        wk = 59
                    Case 40
                        wk = 4
                    Case 41 To 43
                        wk = 60
                    Case 90, 91
                        wk = 41
                    Case 99
                        wk = 49
                End Select
                Call PRcaMaker(ClsO(wk), GX, pXX * (ix - 1), pYY * (iy - 1) + fonSZW, pX, pY)
            Next iy
        Next ix

        For cb = 1 To TenaLV(0).intNum
            If TenaLV(cb).intSJ = 1 Then
                cc1 = TenaLV(cb).intNum
                For bb = 1 To TenaLV(cb).intLEN
                    If TenaLV(cb).intSDD = 0 And TenaLV(cb).intSHH = 0 Then
                        Xa = 0 : Ya = 0
                    Else
                        Xa = TenaLV(cb).intSDD
                        Ya = TenaLV(cb).intSHH + bb - 1
                    End If
                    If TenaLV(cb).intDDD = 0 And TenaLV(cb).intDHH = 0 Then
                        SXa = 0 : SYa = 0
                    Else
                        SXa = TenaLV(cb).intDDD
                        SYa = TenaLV(cb).intDHH + bb - 1
                    End If
                    ' A JUGYO record is drawn on this tile when its intL equals the box number;
                    ' Sentaku members are matched on intL below.
                    If JUGYO(cc1).CRLT(0).intL = ii Then
                        sX = pXX * (Xa - 1) + pX * 0.5
                        dX = pXX * (SXa - 1) + pX * 0.5
                        SY = pYY * (Ya - 1) + pY * 0.5 + fonSZW
                        dY = pYY * (SYa - 1) + pY * 0.5 + fonSZW
                        If SXa > 0 Then PELLMaker(GX, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), scale)
                        If Xa > 0 Then PELLMaker(GX, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), scale)
                        If SXa > 0 And Xa > 0 Then GX.DrawLine(RedPen, sX, SY, dX, dY)
                    End If
                Next bb
            Else
                ss1 = TenaLV(cb).intNum
                For bb = 1 To TenaLV(cb).intLEN
                    zz = TenaLV(cb).intKnum + bb - 1
                    For cc2 = 1 To Sentaku(ss1).intCRLTMAX
                        If Mid(Sentaku(ss1).CRLT(cc2).jFlg, zz, 1) = "○" Then
                            If TenaLV(cb).intSDD = 0 And TenaLV(cb).intSHH = 0 Then
                                Xa = 0 : Ya = 0
                            Else
                                Xa = TenaLV(cb).intSDD
                                Ya = TenaLV(cb).intSHH + bb - 1
                            End If
                            If TenaLV(cb).intDDD = 0 And TenaLV(cb).intDHH = 0 Then
                                SXa = 0 : SYa = 0
                            Else
                                SXa = TenaLV(cb).intDDD
                                SYa = TenaLV(cb).intDHH + bb - 1
                            End If
                            If Sentaku(ss1).CRLT(cc2).intL = ii Then
                                sX = pXX * (Xa - 1) + pX * 0.5
                                dX = pXX * (SXa - 1) + pX * 0.5
                                SY = pYY * (Ya - 1) + pY * 0.5 + fonSZW
                                dY = pYY * (SYa - 1) + pY * 0.5 + fonSZW
                                If SXa > 0 Then PELLMaker(GX, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), scale)
                                If Xa > 0 Then PELLMaker(GX, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), scale)
                                If SXa > 0 And Xa > 0 Then GX.DrawLine(RedPen, sX, SY, dX, dY)
                            End If
                        End If
                    Next cc2
                Next bb
            End If
        Next cb
        GX.Dispose()
        inPicture4Paint = False
    End Sub
    Private inPicture4Paint As Boolean

End Class
