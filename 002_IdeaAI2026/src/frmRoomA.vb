' Shows every registered room as a tile in a scrollable or paged grid, and lets the user add,
' sort, delete and open rooms. frmRoomA_Paint sizes the grid from the form size and the tile size
' (ViewXpR/ViewYpR), positions each PictureBox in Picture1, and calls Picture1_Paint for every
' tile it shows. Picture1_Paint draws a tile either as a day-by-hour timetable grid or as a text
' summary of the room's settings, depending on MojFLGR. The check boxes change shared flags and
' repaint. sFin stays False until Shown has painted, so flag changes and resizes during Load are
' ignored.
Option Strict Off
Option Explicit On
Partial Public Class frmRoomA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Backing field for Instance; replaced whenever the previous form has been disposed.
    ''' </summary>
    Private Shared _instance As frmRoomA
    ''' <summary>
    ''' Returns one shared form, building a new one on first use or after the old one was closed and
    ''' disposed.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmRoomA
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmRoomA()
            End If
            Return _instance
        End Get
    End Property
    ''' <summary>
    ''' Number of tile columns that fit the current form width, recomputed in Load and in every
    ''' frmRoomA_Paint and forced to at least 1.
    ''' </summary>
    Dim XX As Integer
    ''' <summary>
    ''' Set to XX*yy in the legacy paged UI, but to gintRoom in the scrolling UI once rooms exist,
    ''' so that every tile fits on one page.
    ''' </summary>
    Dim Pcount As Integer 'XXの数
    ''' <summary>
    ''' Number of tile rows that fit the form height, computed like XX and also forced to at least
    ''' 1.
    ''' </summary>
    Dim yy As Integer
    ''' <summary>
    ''' 1-based index of the first room tile on the current page; only moves away from 1 in the
    ''' legacy UI.
    ''' </summary>
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer '0 普通、１ チェックボックス
    Dim fonSZ As Single
    Dim fonSZW As Single
    ''' <summary>
    ''' Scale factor for the tiles: the Command3 zoom buttons set the tile width to
    ''' gintDay*22*fonSZRate and the height to (gintHour+1)*22*fonSZRate.
    ''' </summary>
    Dim fonSZRate As Double
    ''' <summary>
    ''' Width and height of one drawn timetable cell, in pixels; pXX/pYY are the cell pitch, and
    ''' these are 80% and 78% of it.
    ''' </summary>
    Dim pX As Single, pY As Single
    Dim pXX As Single, pYY As Single
    Dim busy As Integer
    ''' <summary>
    ''' Stays False until frmRoomA_Shown has finished painting, so that the check box and Resize
    ''' handlers do nothing while Load sets the initial states.
    ''' </summary>
    Dim sFin As Boolean = False

    'TextBOXのPICTUREBOX
    Public Picture1() As PictureBox

    ''' <summary>
    ''' Indexed by a room's intRNoGakunenTime or intRNoGakkouTime, which Picture1_Paint only uses
    ''' when the value is 1 or 2; index 0 is never drawn.
    ''' </summary>
    Dim strNotSame() As String = New String() {"", "違う", "同じ"}

#Region " フォーム系 "
    ''' <summary>
    ''' Checked switches every tile to the text summary view (MojFLGR=1), and disables CheckR
    ''' because subject abbreviations are only drawn in the grid view.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        If sFin = False Then Exit Sub
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            MojFLGR = 1
            CheckR.Enabled = False
        Else
            MojFLGR = 0
            CheckR.Enabled = True
        End If
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Turning room colors on offers to fill in automatic colors, but only when no room has a color
    ''' yet; declining still turns the color flag on.
    ''' </summary>
    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        If sFin = False Then Exit Sub
        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintRColorFlg = 1
            If gintRoom > 0 Then
                Dim I As Integer
                Dim j As Integer
                Dim ii As Integer = 0
                ' Any room with a nonzero lngColor means colors were already set, so the
                ' automatic-color prompt is skipped.
                For j = 1 To gintRoom
                    If Room(j).lngColor <> 0 Then
                        ii = 1
                        Exit For
                    End If
                Next
                If ii = 0 Then
                    If System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "教室のカラーを自動設定しますか", "カラーの使用", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                        ' First pass: a room whose trimmed strZoku1 equals one of gstrNEN(1..19)
                        ' takes that entry's glngNENColor; the rest stay 0.
                        For j = 1 To gintRoom
                            Room(j).lngColor = 0
                            If Trim(Room(j).strZoku1) <> "" Then
                                For I = 1 To 19
                                    If Trim(Room(j).strZoku1) = gstrNEN(I) Then
                                        Room(j).lngColor = glngNENColor(I)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next j
                        ' Second pass gives each room still without a color a color from
                        ' glngColorTBL, moving to the next entry whenever the first character of
                        ' the name differs from the previous uncolored room's. For example, names
                        ' A1, A2, B1 get entries 1, 1 and 2.
                        Dim strIn As String = ""
                        Dim jj As Integer = 0
                        For j = 1 To gintRoom
                            If Room(j).lngColor = 0 Then
                                If Strings.Left(Room(j).strName, 1) <> strIn Then
                                    strIn = Strings.Left(Room(j).strName, 1)
                                    jj = jj + 1
                                    ' Wraps after 32 distinct groups, so the 33rd group reuses
                                    ' entry 1.
                                    If jj > 32 Then jj = 1
                                End If
                                Room(j).lngColor = glngColorTBL(jj)
                            End If
                        Next j
                    End If
                End If
            End If
        Else
            gintRColorFlg = 0
        End If
        sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Toggles the one-letter subject abbreviations drawn in the grid cells.
    ''' </summary>
    Private Sub CheckR_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckR.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckR.CheckState = System.Windows.Forms.CheckState.Checked Then
            RyakFLGR = 1
        Else
            RyakFLGR = 0
        End If
        ' Unlike the other two check boxes, this choice is written to the registry, so it is kept
        ' the next time the program starts.
        SaveSetting("ideaAI2026T", "SIZE", "RyakFLGR", RyakFLGR)

        sfrmPaintALL()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Appends one blank room at the end and records the step with ItteModosi before gintRoom
    ''' grows, passing the new room's number.
    ''' </summary>
    Public Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click 'タイル増やす　末尾に
        ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
        ItteModosi.ItteCount = ItteModosi.ItteCount + 1
        Call ItteModosi.sItteR(gintRoom + 1)
        gintRoom = gintRoom + 1
        ' ReDim Preserve keeps the existing rooms and their timetable data and adds a slot at the
        ' new index.
        ReDim Preserve Room(gintRoom)
        ReDim Preserve InRoom2020(gintRoom)
        ReDim Preserve InRoom2020(gintRoom)
        On Error Resume Next
        ' The new room is numbered after its position, belongs to the current school
        ' (GintGakkoFLG), and starts with a capacity (intLEN) of 1.
        Room(gintRoom) = New tblClass(gintKihon)
        With Room(gintRoom)
            .intNum = gintRoom
            .intSchool = GintGakkoFLG
            .intLEN = 1
        End With
        InRoom2020(gintRoom) = New TblIN2020(True)
        ' Jumps to the page holding the new room. With Pcount 6, CurPoint 1 and gintRoom now 7:
        ' 7+1-6=2 > 1, so CurPoint = Int(6/6)*6+1 = 7.
        If gintRoom + 1 - Pcount > CurPoint Then
            CurPoint = Int((gintRoom - 1) / Pcount) * Pcount + 1
        End If
        Call frmRoomA_Paint(Me)
    End Sub

    ''' <summary>
    ''' Has no Handles clause; Load attaches it to the four _Command3_n buttons, and each button's
    ''' Tag chooses the action: 0 next page, 1 previous page, 2 enlarge, 3 shrink.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.tag
        On Error Resume Next
        Dim cPic As Object
        Select Case Index
            Case Is = 0 'Next
                If CurPoint + Pcount <= gintRoom Then
                    If gintRoom > 0 And gintRoom > Pcount Then
                        For Each cPic In Picture1
                        Next cPic
                    End If
                    CurPoint = CurPoint + Pcount
                    Call frmRoomA_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Case Is = 1 'Back
                If CurPoint > 1 Then
                    If gintRoom > 0 And gintRoom > Pcount Then
                        For Each cPic In Picture1
                        Next cPic
                    End If
                    ' Steps back one page and clamps at the first room, so a partial first page
                    ' still starts at room 1.
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then
                        CurPoint = 1
                    End If
                    Call frmRoomA_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Case Is = 3 '縮小
                ' Shrinking stops at rate 2, so the tile keeps at least 22*2 units per day column.
                If fonSZRate <= 2 Then Exit Sub
                If gintRoom > 0 And gintRoom > Pcount Then
                    For Each cPic In Picture1
                    Next cPic
                End If
                fonSZRate = fonSZRate - 1
                ' Example: gintDay 5, gintHour 6 and rate 5 give ViewXpR=550 and
                ' ViewYpR=6*110+110=770; the extra 22*rate in height is the tile's name row.
                ViewXpR = CInt(gintDay * 22 * fonSZRate)
                ViewYpR = CInt(gintHour * 22 * fonSZRate + 22 * fonSZRate)
                Call frmRoomA_Paint(Me)
                System.Windows.Forms.Application.DoEvents()
            Case Is = 2 '拡大
                ' Enlarging stops once the enlarged tile would reach the MDI window width, both
                ' measured in 1/15-pixel units.
                If gintDay * 22 * (fonSZRate + 2) >= 15 * mdi2020.Instance.Width Then Exit Sub
                If gintRoom > 0 And gintRoom > Pcount Then
                    For Each cPic In Picture1
                    Next cPic
                End If
                ' Enlarging steps by 2 while shrinking steps by 1, so the rate does not return to
                ' the same value along the same path.
                fonSZRate = fonSZRate + 2
                ViewXpR = CInt(gintDay * 22 * fonSZRate)
                ViewYpR = CInt(gintHour * 22 * fonSZRate + 22 * fonSZRate)
                Call frmRoomA_Paint(Me)
                System.Windows.Forms.Application.DoEvents()
        End Select
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' After the modal sort dialog closes, the rooms are renumbered and every open view is
        ' repainted to match the new order.
        Call frmRSort.Instance.ShowDialog(mdi2020.Instance)
        ReNumRoom(False)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Opens the shared name-setup dialog, labeled for rooms.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMeisyoAdd.Instance.Meisyou.Text = "教室"
        Call frmMeisyoAdd.Instance.ShowDialog(mdi2020.Instance)
    End Sub


    ''' <summary>
    ''' The form is disabled while it sets state and builds the tile PictureBoxes; the global
    ''' gRoomAFLG marks it open until FormClosing clears it.
    ''' </summary>
    Private Sub frmRoomA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim iCNT As Integer

        Me.Enabled = False
        gRoomAFLG = 1
        iCNT = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1

        ' Command3 コントロール配列のロード中におそらく Windows フォーム デザイナの中で発生するイベントの処理が抑制されます。
        ' コントロール配列のインデックスを変更すると、コードの破壊を引き起こす可能性があります。
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        ' Removing before adding keeps each button with a single Click handler even if Load runs
        ' on a form that already had one attached.
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        ' Command3 コントロール配列のロード中におそらく Windows フォーム デザイナの中で発生するイベントの処理が抑制されます。
        ' コントロール配列のインデックスを変更すると、コードの破壊を引き起こす可能性があります。
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        ' Command3 コントロール配列のロード中におそらく Windows フォーム デザイナの中で発生するイベントの処理が抑制されます。
        ' コントロール配列のインデックスを変更すると、コードの破壊を引き起こす可能性があります。
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        ' Command3 コントロール配列のロード中におそらく Windows フォーム デザイナの中で発生するイベントの処理が抑制されます。
        ' コントロール配列のインデックスを変更すると、コードの破壊を引き起こす可能性があります。
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click

        ' These assignments fire the CheckStateChanged handlers, but sFin is still False, so they
        ' return without repainting or saving.
        Check1.CheckState = MojFLGR
        Check2.CheckState = gintRColorFlg
        CheckR.CheckState = RyakFLGR

        On Error GoTo Load_Error
        ' ViewXFR/ViewYFR hold the size saved at last close in 1/15-pixel units; 0 means nothing
        ' was saved, so the default of 386x271 pixels is used.
        If ViewXFR = 0 Then
            Me.Width = 386
            Me.Height = 271
        Else
            Me.Width = 1 / 15 * ViewXFR
            Me.Height = 1 / 15 * ViewYFR
        End If
        ' Default tile: 130 units per day across, and per hour down plus one extra 130 for the
        ' name row.
        If ViewXpR = 0 Then
            ViewXpR = gintDay * 130
            ViewYpR = gintHour * 130 + 130
        End If
        ' Example: width 386 gives 5790 units; with GSngSysFntHRatio 1 and ViewXpR 650 that is
        ' (5790-60)/682.5 = 8.39, so 8 columns. The 1.05 factor leaves a 5% gap between tiles.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpR * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpR * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy

        ' Builds the tile controls for gintRoom rooms into Picture1 before the first paint lays
        ' them out.
        Call CntMake.PictureBoxARM(Picture1, gintRoom, False)
        Me.Enabled = True
        ' The guide is shown while MESfrmRoomA is 0. With no rooms the flag stays 0, so the
        ' registration guide appears again on every open until a room exists.
        If MESfrmRoomA = 0 Then
            If gintRoom = 0 Then
                gstrGuideMES(1) = "教室（施設）の登録や編集を行います。[追加]や[ファイルから追加取込]ボタンで教室を登録します。" + vbCr + vbCr _
                    + "[追加]ボタンを一度クリックすると末尾に「新規」の名称の教室が登録されます。" + vbCr + vbCr _
                    + "これをダブルクリックして詳細ウインドウを開き名称の編集や詳細設定を行います。" + vbCr + vbCr _
                    + "名称の簡単設定を行うとまとめて初期入力が可能です"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
            Else
                gstrGuideMES(1) = "教室の編集や追加登録をおこないます。拡大や縮小のボタンで表示サイズを変更出来ます。" + vbCr + vbCr _
                   + "タイルのように表示されている教室をダブルクリックすると詳細設定のウインドウがひらきます。" + vbCr + vbCr _
                   + "名称や略称の編集や教室毎のオプションは詳細設定ウインドウで行います"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
                MESfrmRoomA = 1
            End If
        End If
        Exit Sub


Load_Error:
        Select Case Err.Number
            ' Error 7 is out of memory: DoEvents then Resume retries the failing statement, up to
            ' six times, before the form reports and closes.
            Case Is = 7
                If iCNT > 5 Then
                    Call System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", "memory error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand)
                    Me.Close()
                    Exit Sub
                End If
                iCNT = iCNT + 1
                System.Windows.Forms.Application.DoEvents()
                Resume
            Case Else
        End Select
        Call System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "Load Error " & Err.Number, "Load Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand)
        ' Any other error is reported with its number, and loading continues with the next
        ' statement.
        Resume Next
    End Sub
    ''' <summary>
    ''' Opens the bulk-delete dialog with kind 2 and disposes it as soon as the modal dialog
    ''' returns.
    ''' </summary>
    Private Sub ButtonMultiDelete_Click(sender As Object, e As EventArgs) Handles ButtonMultiDelete.Click
        Dim Ufrm As New FrmCRLT_DEL
        Ufrm.INT_DEL_CRLT_KIND = 2
        Ufrm.ShowDialog(mdi2020.Instance)
        Ufrm.Dispose()
    End Sub
    ''' <summary>
    ''' Recomputes the grid, font and cell sizes from ViewXpR/ViewYpR and the form size, then
    ''' positions, shows and draws each tile on the current page. It may resize the form itself when
    ''' not even one tile fits.
    ''' </summary>
    Public Sub frmRoomA_Paint(ByVal eventSender As System.Object)
        Dim iCNT As Integer
        ' XX is 0 until Load has run, and layout on a minimized form would produce zero-sized
        ' grids.
        If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then Exit Sub
        Check2.CheckState = gintRColorFlg

        SuspendLayout()
        ' In the legacy UI the panel is scrolled back to the top, because tiles are paged instead
        ' of scrolled.
        If GBolUseLegacyUI AndAlso PanelPBAR.VerticalScroll.Visible Then
            PanelPBAR.VerticalScroll.Value = PanelPBAR.VerticalScroll.Minimum
        End If
        _Command3_0.Visible = GBolUseLegacyUI
        _Command3_1.Visible = GBolUseLegacyUI
        If GBolUseLegacyUI = False Then
            ' CInt(True) is -1 in Visual Basic, so the reserved width is 300 units without a
            ' vertical scroll bar and 510 with one.
            XX = Int((15 * Me.Width - (300 - CInt(PanelPBAR.VerticalScroll.Visible) * 210) / GSngSysFntHRatio) / (ViewXpR * 1.05))
            yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpR * 1.05))
            If XX = 0 Then
                Me.Width = 1 / 15 * (ViewXpR * 1.05)
                XX = 1
            End If
            If yy = 0 Then
                Me.Height = 1 / 15 * (ViewYpR * 1.05 + 1120)
                yy = 1
            End If
            ' In the scrolling UI every room counts as one page, so the tiles wrap by XX columns
            ' into as many rows as needed.
            If (Not GBolUseLegacyUI) AndAlso gintRoom > 0 Then
                Pcount = gintRoom
            Else
                Pcount = XX * yy
            End If
            If gintRoom > 0 Then
                If (UBound(Picture1)) <> gintRoom Then Call CntMake.PrePictureBox(Me.PanelPBAR, Picture1, gintRoom)
                For iCNT = 1 To gintRoom
                    ' In the legacy UI only rooms CurPoint to CurPoint+Pcount-1 are shown; in the
                    ' scrolling UI all are.
                    If GBolUseLegacyUI = False OrElse (iCNT >= CurPoint And iCNT < CurPoint + Pcount) Then
                        Picture1(iCNT).Width = 1 / 15 * ViewXpR
                        Picture1(iCNT).Height = 1 / 15 * ViewYpR
                        ' Column is (iCNT-1) Mod XX and row is ((iCNT-1) Mod Pcount)\XX. With XX 4
                        ' and ViewXpR 650, room 6 lands in column 1 at Left (682.5+10)/15 = 46 px,
                        ' row 1, shifted by the panel's (negative) scroll offset.
                        Picture1(iCNT).Left = 1 / 15 * ((((iCNT - 1) Mod XX) * ViewXpR) * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
                        Picture1(iCNT).Top = 1 / 15 * (Int(((iCNT - 1) Mod Pcount) / XX) * ViewYpR * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y
                        Picture1(iCNT).Visible = True
                    Else
                        Picture1(iCNT).Visible = False
                    End If
                Next iCNT
            End If
        End If
        ' Switching AutoScroll can show or hide the vertical scroll bar, which is why the column
        ' count is computed again right after it.
        PanelPBAR.AutoScroll = Not GBolUseLegacyUI '新しいUI時にScrollBar対応
        '********************************************************
        If gintDAME = 0 Then gintDAME = 2
        ' Same as the calculation above, but done in both UIs and after AutoScroll has been set.
        XX = Int((15 * Me.Width - (300 - CInt(PanelPBAR.VerticalScroll.Visible) * 210) / GSngSysFntHRatio) / (ViewXpR * 1.05))
        yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpR * 1.05))
        If XX = 0 Then
            Me.Width = 1 / 15 * (ViewXpR * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 1 / 15 * (ViewYpR * 1.05 + 1120)
            yy = 1
        End If
        If (Not GBolUseLegacyUI) AndAlso gintRoom > 0 Then
            Pcount = gintRoom
        Else
            Pcount = XX * yy
        End If
        If fonSZRate = 0 Then fonSZRate = ViewXpR / 22 / gintDay
        ' Both the zoom rate and the font size take the smaller of the width-based and
        ' height-based values so text fits both ways. For example, ViewXpR 650 and ViewYpR 910
        ' give fonSZ = min(650/110, 910/154) ≈ 5.9.
        fonSZRate = ViewXpR / 22 / gintDay
        If fonSZRate > ViewYpR / 22 / gintHour Then fonSZRate = ViewYpR / 22 / gintHour
        fonSZ = ViewXpR / 22 / 5
        If fonSZ > ViewYpR / 22 / 7 Then fonSZ = ViewYpR / 22 / 7
        fonSZW = fonSZ * 1.333!
        ' Cells span the tile width minus 80 units, split across gintDay columns. The height also
        ' subtracts the name row (fonSZW*15) before it is split across gintHour rows.
        pX = 1 / 15 * (ViewXpR - 80) / gintDay * 0.8
        pXX = 1 / 15 * (ViewXpR - 80) / gintDay
        pY = 1 / 15 * (ViewYpR - fonSZW * 15 - 80) / gintHour * 0.78!
        pYY = 1 / 15 * (ViewYpR - fonSZW * 15 - 80) / gintHour
        ' Snaps CurPoint down to a page start: with Pcount 24, CurPoint 30 becomes Int(29/24)*24+1
        ' = 25.
        If Pcount > 1 Then CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        If CurPoint > gintRoom OrElse GBolUseLegacyUI = False Then CurPoint = 1
        Me.Text = "教室(施設)：" & "　" & gintRoom & "教室"
        If gintRoom >= 0 Then
            ' Picture1 is indexed 1..gintRoom, so a different upper bound means rooms were added
            ' or removed and the tiles are rebuilt.
            If (UBound(Picture1)) <> gintRoom Then Call CntMake.PrePictureBox(Me.PanelPBAR, Picture1, gintRoom)
        End If
        System.Windows.Forms.Application.DoEvents()
        If gintRoom > 0 Then
            For iCNT = 1 To gintRoom
                If GBolUseLegacyUI = False OrElse (iCNT >= CurPoint And iCNT < CurPoint + Pcount) Then
                    Picture1(iCNT).Width = 1 / 15 * ViewXpR
                    Picture1(iCNT).Height = 1 / 15 * ViewYpR
                    Picture1(iCNT).Left = 1 / 15 * ((((iCNT - 1) Mod XX) * ViewXpR) * 1.05 + 10) + PanelPBAR.AutoScrollPosition.X
                    Picture1(iCNT).Top = 1 / 15 * (Int(((iCNT - 1) Mod Pcount) / XX) * ViewYpR * 1.05 + 30 / GSngSysFntHRatio) + PanelPBAR.AutoScrollPosition.Y
                    Picture1(iCNT).Visible = True
                    Call Picture1_Paint(Picture1(iCNT))
                    ' Detaching before attaching prevents a tile from gaining another handler on
                    ' every repaint, which would otherwise open several windows per double-click.
                    RemoveHandler Picture1(iCNT).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(iCNT).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(iCNT).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(iCNT).MouseUp, AddressOf Picture1_MouseUp
                Else
                    Picture1(iCNT).Visible = False
                End If
            Next iCNT
        End If
        ' Only visible tiles that are not in the panel yet are added, so hidden tiles are not
        ' added to it here.
        For Each p In Picture1
            If Not PanelPBAR.Controls.Contains(p) AndAlso p.Visible Then PanelPBAR.Controls.Add(p)
        Next p
        ResumeLayout(False)
        '********************************************************
        If gintDAME = 2 Then gintDAME = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmRoomA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub
        Call frmRoomA_Paint(Me)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closes every open room detail window and saves the tile size and form size to the registry
    ''' for the next Load.
    ''' </summary>
    Private Sub frmRoomA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim myForm As Object

        System.Windows.Forms.Application.DoEvents()
        On Error Resume Next
        ' The form is restored to Normal first so that the width and height saved below are its
        ' normal size rather than a minimized or maximized one.
        Me.WindowState = FormWindowState.Normal
        On Error Resume Next
        ' MDI children are found by name, since the detail windows are separate frmRoomS
        ' instances.
        For Each myForm In mdi2020.Instance.MdiChildren
            If "frmRoomS" = myForm.Name Then
                Call myForm.Close()
                System.Windows.Forms.Application.DoEvents()
            End If
        Next
        '-----------------------------------
        System.Windows.Forms.Application.DoEvents()
        ' Stored as 15 times the pixel size, matching how Load divides by 15.
        ViewXFR = 15 * Me.Width
        ViewYFR = 15 * Me.Height
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewXpR", ViewXpR)
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewYpR", ViewYpR)
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewXFR", ViewXFR)
        Call SaveSetting("ideaAI2026T", "SIZE", "ViewYFR", ViewYFR)

        gRoomAFLG = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Set during Picture1_DoubleClick so that a second double-click arriving during its DoEvents
    ''' does not open a second detail window.
    ''' </summary>
    Private pg As Boolean
    ''' <summary>
    ''' Opens the detail window for the clicked room, whose number comes from the tile's Tag. An
    ''' existing frmRoomS showing the same room is brought to the front instead of opening another
    ''' one.
    ''' </summary>
    Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer
        If Not IsNumeric(eventSender.Tag) Then
            Exit Sub
        End If
        Index = eventSender.Tag
        If pg = True Then Exit Sub
        pg = True
        gintRNO = Index
        Me.WindowState = FormWindowState.Normal
        Dim myForm As Object
        ' A detail window is matched by the numeric value of its lblRoom text.
        For Each myForm In mdi2020.Instance.MdiChildren
            If "frmRoomS" = myForm.Name Then
                If Val(myForm.lblRoom.Text) = Index Then
                    Call myForm.Show()
                    myForm.WindowState = FormWindowState.Normal
                    Call myForm.BringToFront()
                    pg = False
                    Exit Sub
                End If
            End If
        Next myForm
        ' gintRNO is set to the room number before the new frmRoomS is created.
        Dim sListFRM As frmRoomS
        sListFRM = New frmRoomS()
        Call sListFRM.Show()
        sListFRM.BringToFront()
        pg = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A right-click on a tile stores the room number and current page in popupDEF1 and gintRNO,
    ''' then opens the room context menu at the cursor.
    ''' </summary>
    Public Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Right is &H200000, so dividing by &H100000 gives 2 for right and 1 for
        ' left.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift)))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Integer
        If Not IsNumeric(eventSender.Tag) Then
            Exit Sub
        End If
        Index = eventSender.Tag

        Try
            If Button = &H2 Then 'RightClick
                popupDEF1.popRINDEX = Index
                gintRNO = Index
                popupDEF1.gcurPoint = CurPoint
                mdi2020.Instance.PopupRoom.Show(eventSender, X, Y)
            End If
        Catch Exp As System.Exception
        End Try
    End Sub

    '---------------------------------------------------------------
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        ' Redraws one tile into its PictureBox image: the room name on the first line, then either
        ' the day-by-hour grid of cells (MojFLGR 0) or the text summary of capacity, restrictions
        ' and lesson hours.
        Dim Index As Integer
        Dim j As Integer
        Dim m As Integer
        Dim o As Integer
        Dim s As Single
        Dim x As Single
        Dim kArray As Integer
        Dim iCNT As Integer
        Dim X1 As Single
        Dim Y1 As Single
        Const intPenWidth As Single = 2.0!
        If Not IsNumeric(eventSender.Tag) Then
            Exit Sub
        End If
        Index = eventSender.Tag
        ' Tags above gintRoom can belong to tiles left over from before rooms were removed, so
        ' they are skipped.
        If Index > gintRoom Then
            Exit Sub
        End If
        Dim kv As System.Drawing.Graphics

        On Error Resume Next
        ' Hidden tiles and a font size of 0 (before frmRoomA_Paint has run) are skipped.
        If Picture1(Index).Visible = False Or fonSZ = 0 Then
            Exit Sub
        End If
        Call ClsP(Picture1(Index))
        ' Drawing goes onto the PictureBox's Image, not the screen, so the result stays in place
        ' until the next repaint.
        kv = System.Drawing.Graphics.FromImage(Picture1(Index).Image)
        kv.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        ' Room colors are stored as OLE (BGR) values, so FromOle converts them.
        If gintRColorFlg > 0 Then
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Index).lngColor)
        Else
            Picture1(Index).ForeColor = System.Drawing.Color.Black
        End If

        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
        X1 = 0
        Y1 = 0
        '1行目
        If Trim(Room(Index).strName).Length >= gintDay AndAlso (Trim(Room(Index).strName).Length * fonSZ * 1.433 > Picture1(Index).ClientRectangle.Width) Then
            ' Long names are shrunk to fit the width. Example: a 10-character name at fonSZ 5.9
            ' needs 10*5.9*1.433 ≈ 84.5 px; on a 43 px tile the font becomes 43/10/1.433 ≈ 3.0.
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, Picture1(Index).ClientRectangle.Width / Trim(Room(Index).strName).Length / 1.433!)
        End If
        GRPDrawstring(Trim(Room(Index).strName), kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
        ' The font is restored so the shrinking applies only to the name line.
        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
        ' One cell per day (m, across) and hour (j, down), placed below the name row.
        If MojFLGR = 0 Then
            For m = 1 To gintDay
                ' s is the cell's left edge, indented 10% of the pitch; x is its top edge, offset
                ' by the name row height fonSZW.
                s = pXX * (m - 1) + pXX * 0.1
                For j = 1 To gintHour
                    x = pYY * (j - 1) + fonSZW
                    ' The cell style starts from the room's own option for that slot. Only the
                    ' listed intHOPT codes of the slot's first entry replace it; codes 0 to 3 and
                    ' unlisted codes keep the room option.
                    o = Room(Index).iOPT.iNM(m, j)
                    Select Case InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intHOPT
                        Case 0
                        Case 1
                        Case 2
                        Case 3
                        Case 10
                            o = 2
                        Case 11, 12, 13
                            o = 58
                        Case 20
                            o = 6
                        Case 21, 22, 23
                            o = 62
                        Case 30
                            o = 3
                        Case 31, 32, 33
                            o = 59
                        Case 40
                            o = 4
                        Case 41, 42, 43
                            o = 60
                        Case 90, 91
                            o = 41
                        Case 99
                            o = 49
                    End Select
                    ' ClsO maps the chosen code to what PRcaMaker draws into the pX by pY cell.
                    Call PRcaMaker(ClsO(o), kv, s, x, pX, pY)
                    '********************************************************************************
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(m, j) > 0 Then
                        ' Red mark across the whole cell when the global mask is on
                        ' (gintMASK.iNM(0,0) nonzero) and this slot is masked.
                        Call POLNMaker(kv, s, x, s + pX, x + pY, RGB(255, 0, 0), intPenWidth)
                    End If
                    If fTeachMASKCheck(InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intNum, InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intHOPT, InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intKnum) Then
                        ' The teacher, class and lesson mask checks use the slot's first entry.
                        ' Class and lesson hits both draw the same horizontal red line at mid-cell
                        ' height.
                        Call POLNMaker(kv, s, x, s + pX - 1, x + pY, RGB(255, 0, 0), intPenWidth)
                    End If
                    If fClassMASKCheck(InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intNum, InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intHOPT, InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intKnum) Then
                        Call POLNMaker(kv, s, x + pY / 2, s + pX - 1, x + pY / 2, RGB(255, 0, 0), intPenWidth)
                    End If
                    If fLessonMASKCheck(InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intNum, InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intHOPT, InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intKnum) Then
                        Call POLNMaker(kv, s, x + pY / 2, s + pX - 1, x + pY / 2, RGB(255, 0, 0), intPenWidth)
                    End If

                    '科目略称追加
                    If RyakFLGR = 1 Then
                        ' Finds the lesson in this slot and draws the first character of its
                        ' strName2 at the cell's top-left at 80% font size; 0 means no lesson
                        ' found.
                        kArray = intLLgetin(InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intNum, InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intHOPT, InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intJnum, InRoom2020(Index).DDHH(m)(j).IntNKJH_AR(1).intKnum, 2, Index)
                        If kArray <> 0 Then
                            If gintLColorFlg > 0 Then
                                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(kArray).lngColor)
                            Else
                                Picture1(Index).ForeColor = System.Drawing.Color.Black
                            End If

                            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.8)
                            X1 = s - pXX * 0.12!
                            Y1 = x - pYY * 0.01
                            Call GRPDrawstring(Microsoft.VisualBasic.Left(Trim(Lesson(kArray).strName2), 1), kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)

                        End If
                    End If
                Next j
            Next m
        Else
            ' Summary view: short name and second name on one line, then capacity, then only the
            ' restrictions whose values are set, each on its own line stepped by about
            ' 1.333*fonSZ.
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.7)
            X1 = 1 * 1
            Y1 = fonSZ * 1.333!
            Call GRPDrawstring(Trim(Room(Index).strName1), kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            Y1 = fonSZ * 1.333!
            X1 = fonSZ * 3.333!
            Call GRPDrawstring(Trim(Room(Index).strName2), kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            X1 = 0
            Y1 = fonSZ * 2.333!
            Call GRPDrawstring("同時収容数：" & Room(Index).intLEN, kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.55!)
            ' Only values 1 and 2 are drawn, picking "違う" or "同じ" from strNotSame.
            If Room(Index).intRNoGakunenTime > 0 AndAlso Room(Index).intRNoGakunenTime < 3 Then
                X1 = 0
                Y1 = fonSZ * 3.333!
                Call GRPDrawstring("同時間" & strNotSame(Room(Index).intRNoGakunenTime) & "学年不可", kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            End If
            If Room(Index).intNoGakunenRenzoku > 0 Then
                X1 = 0
                Y1 = fonSZ * 4.333!
                Call GRPDrawstring("違う学年連続不可", kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            End If
            If Room(Index).intRNoGakkouTime > 0 AndAlso Room(Index).intRNoGakkouTime < 3 Then
                X1 = 0
                Y1 = fonSZ * 5.333!
                Call GRPDrawstring("同時間" & strNotSame(Room(Index).intRNoGakkouTime) & "学校不可", kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            End If
            If Room(Index).intNoGakkouRenzoku > 0 Then
                X1 = 0
                Y1 = fonSZ * 6.333!
                Call GRPDrawstring("違う学校連続不可", kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            End If

            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.7!)
            X1 = 1 * 1
            Y1 = fonSZ * 7.333!
            Call GRPDrawstring(Trim(Room(Index).strZoku2), kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ / 2)
            X1 = 1 * 1
            Y1 = fonSZ * 8.666!
            Call GRPDrawstring("授業時数：", kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
            X1 = fonSZ * 3
            Y1 = fonSZ * 8.166!
            ' The sign of fRJcheck's result sets the color of the hours text: positive draws in
            ' red (&HFF in BGR), negative in blue (&HFF0000), and 0 keeps the current color.
            Select Case fRJcheck(Index, iCNT, j, m, o)
                Case Is > 0
                    Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                Case Is < 0
                    Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            End Select
            Call GRPDrawstring(m & " H", kv, Picture1(Index).Font, Picture1(Index).ForeColor, X1, Y1)
            ' Resets the fore color to a system color value after the colored hours text.
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        ' The Graphics object made from the Image is released after every draw.
        kv.Dispose()
    End Sub

    ''' <summary>
    ''' Layout runs twice once the form is visible, and only then is sFin set, which turns on the
    ''' check box and resize handlers.
    ''' </summary>
    Private Sub frmRoomA_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call frmRoomA_Paint(Me) 'Paintだと大きい場合正しく描画できない事がある。
        Call frmRoomA_Paint(Me) 'Paintだと大きい場合正しく描画できない事がある。
        sFin = True '描画完了フラグ
    End Sub
#End Region

End Class
