' Edits options on the form through two grids, two radio groups, a clickable day-by-period picture
' and two text boxes. Double-clicking a grid cell appends an entry, deletes it, toggles its sign,
' or opens a shared combo over the cell. DGV_CLTEAB is backed by wkAfterCLTEs and grdABC by
' gintOPTKam, and both keep a trailing blank row for appending. Structural edits increment TesuCNT
' and ItteCount, set gintUpdateFlg, then call sItteO. Picture1_Paint computes XOsize and YOsize,
' which Picture1_MouseUp later uses to turn a click position into a cell, so the picture must be
' painted before it is clicked.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.Control
Imports Microsoft.Win32
Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

#Region "GDI+"

#End Region

    ''' <summary>
    ''' Appends when the clicked row lies past wkAfterMaxCountCLTE. Column 0 deletes the row, column
    ''' 1 toggles its disabled sign, columns 3 and 4 open ComboL_CLTEAB, and column 2 does nothing.
    ''' </summary>
    Private Sub DGV_CLTEAB_CellMouseDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV_CLTEAB.CellMouseDoubleClick

        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return

        subSetOptReg()

        ' When any lesson exists, a remembered index of 0 becomes 1, so an empty cell opens its
        ' combo at index 1.
        If (L1 = 0 And gintLesson > 0) Then L1 = 1
        If (L2 = 0 And gintLesson > 0) Then L2 = 1
        If (L3 = 0 And gintLesson > 0) Then L3 = 1

        Dim i As Integer
        Dim iAddFLG As Integer = 0

        ' An open combo from an earlier edit runs its Leave handler before RowCLTE and ColCLTE are
        ' replaced by the new cell.
        If ComboL_CLTEAB.Visible Then ComboL_CLTEAB_Leave(ComboL_CLTEAB, New System.EventArgs())

        RowCLTE = e.RowIndex
        ColCLTE = e.ColumnIndex

        If RowCLTE < 0 Then Exit Sub
        If ColCLTE < 0 Then Exit Sub



        ' An empty kind slot is given wkAfterTypeOfCLTE first. The column 1 toggle needs a nonzero
        ' value, because Math.Abs(0) is 0 and a zero cannot carry the negative sign.
        If (wkAfterCLTEs(0, RowCLTE) = 0) Then
            'CLTE:種類設定
            wkAfterCLTEs(0, RowCLTE) = wkAfterTypeOfCLTE
        End If

        ' Only one blank row follows the last entry, so an append normally has RowCLTE equal to
        ' wkAfterMaxCountCLTE + 1. The row is clamped to 100 before it becomes the new count.
        If (RowCLTE > wkAfterMaxCountCLTE) Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            ' iAddFLG keeps Case 0 from incrementing the counters a second time for the same
            ' click.
            iAddFLG = 1
            sItteO()
            If RowCLTE > 100 Then RowCLTE = 100
            wkAfterMaxCountCLTE = RowCLTE
            DGV_CLTEAB.Item(0, RowCLTE).Value = ""


            ' In VB True is -1, so the (RowCLTE = 100) term removes the trailing blank row at the
            ' limit. Row 5 gives 7 rows, and row 100 gives 101 rows.
            DGV_CLTEAB.RowCount = RowCLTE + 2 + (RowCLTE = 100)
            DGVRowH(DGV_CLTEAB, 15)
            draw_DGV_CLTEAB()
        End If

        Select Case ColCLTE
            Case 0
                If iAddFLG = 0 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    iAddFLG = 1
                End If
                '種類
                gintUpdateFlg = 1
                sItteO()

                ' Deletion shifts every later entry up one slot, clears the old last slot and
                ' decrements the count. With a max of 3, deleting row 1 moves rows 2 and 3 to rows
                ' 1 and 2, zeroes slot 3 and leaves a max of 2. On the blank row, the append above
                ' and this removal cancel out.
                If (RowCLTE < wkAfterMaxCountCLTE) Then
                    For i = RowCLTE To wkAfterMaxCountCLTE - 1
                        wkAfterCLTEs(0, i) = wkAfterCLTEs(0, i + 1)
                        wkAfterCLTEs(1, i) = wkAfterCLTEs(1, i + 1)
                        wkAfterCLTEs(2, i) = wkAfterCLTEs(2, i + 1)
                        wkAfterCLTEs(3, i) = wkAfterCLTEs(3, i + 1)
                    Next
                End If
                wkAfterCLTEs(0, wkAfterMaxCountCLTE) = 0
                wkAfterCLTEs(1, wkAfterMaxCountCLTE) = 0
                wkAfterCLTEs(2, wkAfterMaxCountCLTE) = 0
                wkAfterCLTEs(3, wkAfterMaxCountCLTE) = 0

                ' The guard keeps the count at 0 when the list is already empty.
                If wkAfterMaxCountCLTE > 0 Then wkAfterMaxCountCLTE = wkAfterMaxCountCLTE - 1

                draw_DGV_CLTEAB()

            Case 1
                ' A value equal to its absolute value is zero or positive, so it is negated and
                ' shown as "無効". A negative value is made positive again and the cell is cleared.
                If (wkAfterCLTEs(0, RowCLTE) = Math.Abs(wkAfterCLTEs(0, RowCLTE))) Then
                    wkAfterCLTEs(0, RowCLTE) = -Math.Abs(wkAfterCLTEs(0, RowCLTE))
                    DGV_CLTEAB.Item(ColCLTE, RowCLTE).Value = "無効"
                Else
                    wkAfterCLTEs(0, RowCLTE) = Math.Abs(wkAfterCLTEs(0, RowCLTE))
                    DGV_CLTEAB.Item(ColCLTE, RowCLTE).Value = ""
                End If
            Case 2
                'CLTE:省略
            Case 3
                ' The cell's display rectangle is relative to the grid, so the grid's own Top and
                ' Left are added to place the combo in form coordinates.
                ComboL_CLTEAB.Top = DGV_CLTEAB.Top + DGV_CLTEAB.GetCellDisplayRectangle(ColCLTE, RowCLTE, False).Top
                ComboL_CLTEAB.Left = DGV_CLTEAB.Left + DGV_CLTEAB.GetCellDisplayRectangle(ColCLTE, RowCLTE, False).Left
                ComboL_CLTEAB.Visible = True
                ComboL_CLTEAB.Width = DGV_CLTEAB.Columns(ColCLTE).Width
                'CLTE:教員All
                If (wkAfterCLTEs(2, RowCLTE) = 0) Then
                    ' A row with no stored index shows the remembered L2. A stored index is shown
                    ' and also becomes L0 and L2 for the next empty row.
                    ComboL_CLTEAB.SelectedIndex = L2
                Else
                    ComboL_CLTEAB.SelectedIndex = wkAfterCLTEs(2, RowCLTE)
                    L0 = wkAfterCLTEs(2, RowCLTE)
                    L2 = wkAfterCLTEs(2, RowCLTE)
                End If
                ComboL_CLTEAB.Focus()
            Case 4
                ComboL_CLTEAB.Top = DGV_CLTEAB.Top + DGV_CLTEAB.GetCellDisplayRectangle(ColCLTE, RowCLTE, False).Top
                ComboL_CLTEAB.Left = DGV_CLTEAB.Left + DGV_CLTEAB.GetCellDisplayRectangle(ColCLTE, RowCLTE, False).Left
                ComboL_CLTEAB.Visible = True
                ComboL_CLTEAB.Width = DGV_CLTEAB.Columns(ColCLTE).Width
                'CLTE:教員All調整
                If (wkAfterCLTEs(3, RowCLTE) = 0) Then
                    ' Same as column 3, but for slot 3 and the remembered L3.
                    ComboL_CLTEAB.SelectedIndex = L3
                Else
                    ComboL_CLTEAB.SelectedIndex = wkAfterCLTEs(3, RowCLTE)
                    L0 = wkAfterCLTEs(3, RowCLTE)
                    L3 = wkAfterCLTEs(3, RowCLTE)
                End If
                ComboL_CLTEAB.Focus()
            Case Else    '何もしない
        End Select

    End Sub

    ''' <summary>
    ''' Same edit pattern as DGV_CLTEAB_CellMouseDoubleClick, for gintOPTKam and grdABC, with the
    ''' shared ComboL. Slot 1 of gintOPTKam both holds an index and carries the disabled sign.
    ''' </summary>
    Private Sub grdABC_DblClick(ByVal Rowin As Integer, ByVal Colin As Integer)
        'OPTのDBクリックイベント
        subSetOptReg()

        If (L1 = 0 And gintLesson > 0) Then L1 = 1
        If (L2 = 0 And gintLesson > 0) Then L2 = 1
        If (L3 = 0 And gintLesson > 0) Then L3 = 1

        Dim i As Integer
        Dim j As Integer
        Dim iAddFLG As Integer = 0

        ' A ComboL still open from an earlier cell is committed through its Leave handler before
        ' JNO and jnum are replaced.
        If ComboL.Visible Then ComboL_Leave(ComboL, New System.EventArgs())

        JNO = Rowin
        jnum = Colin

        ' Grid row 0 holds no entry, so clicks on it do nothing.
        If JNO > 0 Then
            If (JNO > gintOPTKamMAX) Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                gintUpdateFlg = 1
                iAddFLG = 1
                sItteO()

                If JNO > 100 Then JNO = 100
                gintOPTKamMAX = JNO
                i = Colin
                grdABC.Item(0, Rowin).Value = ""

                ' Same row-count formula as the other grid: JNO 100 yields 101 rows and no
                ' trailing blank row.
                grdABC.RowCount = JNO + 2 + (JNO = 100)

                DGVRowH(grdABC, 15)
                ' Picture2_Paint refills every grid row from gintOPTKam, including the new count.
                Picture2_Paint(Picture2)
            End If

            Select Case jnum
                Case 0
                    If iAddFLG = 0 Then
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        iAddFLG = 1
                    End If
                    gintUpdateFlg = 1
                    sItteO()

                    ' Same shift-up deletion as the other grid, over slots 1 to 3. For example,
                    ' with a max of 4, deleting row 2 moves rows 3 and 4 up and zeroes slot 4.
                    If (JNO < gintOPTKamMAX) Then
                        For j = JNO To gintOPTKamMAX - 1
                            gintOPTKam(1, j) = gintOPTKam(1, j + 1)
                            gintOPTKam(2, j) = gintOPTKam(2, j + 1)
                            gintOPTKam(3, j) = gintOPTKam(3, j + 1)
                        Next
                    End If
                    gintOPTKam(1, gintOPTKamMAX) = 0
                    gintOPTKam(2, gintOPTKamMAX) = 0
                    gintOPTKam(3, gintOPTKamMAX) = 0
                    If (gintOPTKamMAX > 0) Then gintOPTKamMAX = gintOPTKamMAX - 1
                    Picture2_Paint(Picture2)
                Case 1
                    ' The sign of slot 1 marks the row as disabled. Zero stays zero, so an unset
                    ' row cannot be disabled.
                    If (gintOPTKam(1, JNO) = Math.Abs(gintOPTKam(1, JNO))) Then
                        gintOPTKam(1, JNO) = -Math.Abs(gintOPTKam(1, JNO))
                        grdABC.Item(Colin, Rowin).Value = "無効"
                    Else
                        gintOPTKam(1, JNO) = Math.Abs(gintOPTKam(1, JNO))
                        grdABC.Item(Colin, Rowin).Value = ""
                    End If
                Case 2
                    ' Editing any name column first clears the disabled sign, which re-enables the
                    ' row and lets the zero test below see a nonnegative index.
                    gintOPTKam(1, JNO) = Math.Abs(gintOPTKam(1, JNO))
                    ComboL.Top = grdABC.Top + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    ComboL.Left = grdABC.Left + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    ComboL.Visible = True
                    ComboL.Width = grdABC.Columns(Colin).Width
                    If (gintOPTKam(1, JNO) = 0) Then
                        ComboL.SelectedIndex = L1
                    Else
                        ComboL.SelectedIndex = gintOPTKam(1, JNO)
                        L0 = gintOPTKam(1, JNO)
                        L1 = gintOPTKam(1, JNO)
                    End If
                    ComboL.Focus()
                Case 3
                    gintOPTKam(1, JNO) = Math.Abs(gintOPTKam(1, JNO))
                    ComboL.Top = grdABC.Top + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    ComboL.Left = grdABC.Left + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    ComboL.Visible = True
                    ComboL.Width = grdABC.Columns(Colin).Width
                    If (gintOPTKam(2, JNO) = 0) Then
                        ComboL.SelectedIndex = L2
                    Else
                        ComboL.SelectedIndex = gintOPTKam(2, JNO)
                        L0 = gintOPTKam(2, JNO)
                        L2 = gintOPTKam(2, JNO)
                    End If
                    ComboL.Focus()
                Case 4
                    gintOPTKam(1, JNO) = Math.Abs(gintOPTKam(1, JNO))
                    ComboL.Top = grdABC.Top + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    ComboL.Left = grdABC.Left + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    ComboL.Visible = True
                    ComboL.Width = grdABC.Columns(Colin).Width
                    If (gintOPTKam(3, JNO) = 0) Then
                        ComboL.SelectedIndex = L3
                    Else
                        ComboL.SelectedIndex = gintOPTKam(3, JNO)
                        L0 = gintOPTKam(3, JNO)
                        L3 = gintOPTKam(3, JNO)
                    End If
                    ComboL.Focus()
                Case Else
            End Select


        End If
    End Sub

    ''' <summary>
    ''' Only the newly checked button acts, because unchecking the previous button fires this
    ''' handler too. Nothing happens while sFin is False.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_18.CheckedChanged, _Option1_10.CheckedChanged, _Option1_6.CheckedChanged, _Option1_2.CheckedChanged, _Option1_15.CheckedChanged
        'オプション設定　指導種別設定
        If sFin = False Then Exit Sub
        If Not CBool(eventSender.Checked) Then Exit Sub
        Dim forInt As Integer = CInt(eventSender.Tag)

        gintSIKO = forInt
        ' The registry receives the Tag value before clamping, so only the in-memory value is held
        ' to the range 2 to 18.
        SaveSetting("ideaAI2026T", "OPTION", "SIKO", gintSIKO)
        If gintSIKO < 2 Then
            gintSIKO = 2
        ElseIf gintSIKO > 18 Then
            gintSIKO = 18
        End If
        Select Case gintSIKO
            Case 2
                Option1(2).Checked = True
            Case 6
                Option1(6).Checked = True
            Case 10
                Option1(10).Checked = True
            Case 15
                Option1(15).Checked = True
            Case 18
                Option1(18).Checked = True
        End Select
        ' The TrackBar is updated only when the value lies inside its range, because assigning an
        ' out-of-range Value would throw.
        If (gintSIKO <= TrackBar_ginstSIKO.Maximum) AndAlso (gintSIKO >= TrackBar_ginstSIKO.Minimum) Then
            TrackBar_ginstSIKO.Value = gintSIKO
        End If
    End Sub
    ''' <summary>
    ''' Switches between stored option sets. Index 4 saves the current choice as gstrPRVOptReg, then
    ''' turns every option off and shows a guide message in frmAutoReport. Any other index loads
    ''' that set through subGetOptReg.
    ''' </summary>
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles _Option2_0.CheckedChanged, _Option2_3.CheckedChanged, _Option2_2.CheckedChanged, _Option2_1.CheckedChanged, _Option2_4.CheckedChanged
        'オプション設定
        Dim index As Integer

        If eventSender.Checked Then

            index = eventSender.Tag

            ' subSetOptReg runs while gstrOptReg still holds the previous choice.
            subSetOptReg()
            If index = 4 Then
                SaveSetting("ideaAI2026T", "USER", "gstrPRVOptReg", gstrOptReg)

            End If
            gstrOptReg = Trim(CStr(index))
            SaveSetting("ideaAI2026T", "USER", "gstrOptReg", gstrOptReg)
            gstrOptionState = index
            If index = 4 Then
                subGetOptOFF()
                gstrGuideMES(1) = "全体オプションを一時的にすべて解除します。ダブルクリックで元に戻ります。" & vbCr & vbCr & "他のオプション設定を選択することもできます。" & vbCr & vbCr & "通常はオプションを解除した状態では使用しないでください。"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
                gstrOptionSettei = "全解除"
            Else
                subGetOptReg()
            End If

            ' After loading, an option set with no name opens the rename prompt. Index 4 never
            ' reaches it because gstrOptionSettei is "全解除", and index 0 is ignored by
            ' Option2_DblClick.
            If sFin And gstrOptionSettei = "" And Me.Visible = True Then Call Option2_DblClick(index)

            '「前設定記憶」を入力とする。

            Redesign()

            sfrmPaintALL()


        End If

    End Sub
    ''' <summary>
    ''' Index 4 restores the set saved as gstrPRVOptReg (default "0"). Checking that radio raises
    ''' Option2_CheckedChanged again, which saves and loads it. Indexes 1 to 3 rename the set, and
    ''' index 0 does nothing.
    ''' </summary>
    Private Sub Option2_DblClick(ByRef Index As Integer)
        Dim lSettei As String
        If Index = 4 Then
            gstrOptReg = GetSetting("ideaAI2026T", "USER", "gstrPRVOptReg", "0")
            SaveSetting("ideaAI2026T", "USER", "gstrOptReg", gstrOptReg)
            subGetOptReg()

            Redesign()

            sfrmPaintALL()
            ' Under Option Strict Off, the string gstrOptReg is converted to a number for this
            ' comparison and for the Option2 index.
            If gstrOptReg >= 0 Then
                Application.DoEvents()
                Option2(gstrOptReg).Checked = True
            End If

        ElseIf Index > 0 Then
            'ダブルクリックによるオプション設定名変更
            lSettei = InhInputBox("六文字以下でオプション設定名を入力してください", "オプション設定名変更", gstrOptionSettei, -1, -1)

            ' An empty answer leaves the name and the registry unchanged.
            If lSettei = "" Then Exit Sub
            Option2(Index).Text = Trim(lSettei)
            ' Each True comparison adds -1 to the base size of 9, and the last term is always 0. A
            ' name of up to 6 characters gets size 9, 7 characters get 8, and 8 or more get 7.
            Option2(Index).Font = NFontSize(Option2(Index).Font, 9 + (Len(Trim(lSettei)) > 6) + (Len(Trim(lSettei)) > 7) + (Len(Trim(lSettei)) > 8) * 0)

            gstrOptionSettei = Option2(Index).Text
            ' The name is stored under a section suffixed with the current gstrOptReg, so each
            ' option set keeps its own name.
            SaveSetting("ideaAI2026T", "OPTION" & gstrOptReg, "SetteiName", gstrOptionSettei)

        End If
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp

        ' MouseButtons.Left is &H100000 and Right is &H200000, so integer division maps them to 1
        ' and 2.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y


        Dim Xin As Integer
        Dim YIN As Integer
        ' Cells are numbered from 1, using the pitch saved by the last Picture1_Paint. With a
        ' width of 300 and gintDay 5, XOsize is 60, so X = 130 gives Xin 3.
        Xin = Int(X / XOsize) + 1
        YIN = Int(Y / YOsize) + 1
        '定例外時限
        If Xin <= gintDay AndAlso Xin > 0 AndAlso YIN <= gintHour AndAlso YIN > 0 Then
            Dim k As Single
            Dim g As System.Drawing.Graphics

            k = 2

            g = System.Drawing.Graphics.FromImage(Picture1.Image)
            g.Dispose()

            ' A cell's mask toggles between 0 and 1. Any other value is reset to 0.
            Select Case gintMASK.iNM(Xin, YIN)
                Case 0
                    gintMASK.iNM(Xin, YIN) = 1
                Case 1
                    gintMASK.iNM(Xin, YIN) = 0
                Case Else
                    gintMASK.iNM(Xin, YIN) = 0
            End Select
            Call Picture1_Paint(Picture1)
            sfrmPaintALLnMe(Me, False)
        End If


    End Sub

    ''' <summary>
    ''' Each cell is drawn as a box smaller than its pitch and centred within it. With a width of
    ''' 300 and gintDay 5, the pitch XOsize is 60, the box Xsize is 50, and the margin XGsize is 5.
    ''' </summary>
    Private Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim XX As Integer
        Dim YY As Integer
        Dim WW As Integer
        Dim k As Single
        Dim g As System.Drawing.Graphics

        'エラートラップ設定
        On Error Resume Next
        k = 2
        'ピクチャー内の図形を消去　ピクチャーに描画するとき

        Call ClsP(Picture1)
        g = System.Drawing.Graphics.FromImage(Picture1.Image)

        Xsize = Picture1.ClientRectangle.Width / (gintDay + 1)
        XOsize = Picture1.ClientRectangle.Width / (gintDay)
        XGsize = (XOsize - Xsize) / 2
        Ysize = Picture1.ClientRectangle.Height / (gintHour + 1)
        YOsize = Picture1.ClientRectangle.Height / (gintHour)
        YGsize = (YOsize - Ysize) / 2

        For XX = 1 To gintDay
            For YY = 1 To gintHour
                WW = gintKihon.iNM(XX, YY)
                ' A masked cell is drawn with colour slot 24 instead of its gintKihon value, plus
                ' a red POLNMaker stroke of width k between the box's corners.
                If gintMASK.iNM(XX, YY) > 0 Then WW = 24

                Call PRcaMaker(ClsO(WW), g, XOsize * (XX - 1) + XGsize, YOsize * (YY - 1) + YGsize, Xsize, Ysize)

                If WW = 24 Then
                    Call POLNMaker(g, XOsize * (XX - 1) + XGsize, YOsize * (YY - 1) + YGsize, XOsize * (XX - 1) + XGsize + Xsize, YOsize * (YY - 1) + YGsize + Ysize, RGB(255, 0, 0), k)
                End If
            Next
        Next
        g.Dispose()


    End Sub

    ''' <summary>
    ''' Rebuilds grdABC from gintOPTKam. The grid is hidden and disabled while it is filled, and
    ''' gets gintOPTKamMAX + 2 rows, capped at 101 by clamping the count to 100.
    ''' </summary>
    Sub Picture2_Paint(ByVal eventSender As System.Object)
        Dim i As Integer
        Dim j, st As Integer
        If gintOPTKamMAX < 100 Then
            grdABC.RowCount = gintOPTKamMAX + 2
        Else
            grdABC.RowCount = 101
            gintOPTKamMAX = 100
        End If
        DGVRowH(grdABC, 15)
        grdABC.Enabled = False
        grdABC.Visible = False

        For i = 1 To grdABC.RowCount - 1
            If i <= gintOPTKamMAX Then
                grdABC.Item(0, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                grdABC.Item(0, i).Value = ""

                ' Slot 1 values outside 0 to gintLesson show "無効". A value above gintLesson is
                ' then reset to 0 in the array itself, so the row shows the name at Lesson(0).
                If gintOPTKam(1, i) >= 0 And gintOPTKam(1, i) <= gintLesson Then
                    grdABC.Item(1, i).Value = ""
                Else
                    grdABC.Item(1, i).Value = "無効"
                End If
                If gintOPTKam(1, i) > gintLesson Then gintOPTKam(1, i) = 0
                ' Slot 1 may be negative, so its absolute value indexes Lesson. Slots 2 and 3 are
                ' used directly.
                grdABC.Item(2, i).Value = Trim(Lesson(Math.Abs(gintOPTKam(1, i))).strName)

                If gintOPTKam(2, i) > gintLesson Then gintOPTKam(2, i) = 0
                grdABC.Item(3, i).Value = Trim(Lesson(gintOPTKam(2, i)).strName)

                If gintOPTKam(3, i) > gintLesson Then gintOPTKam(3, i) = 0
                grdABC.Item(4, i).Value = Trim(Lesson(gintOPTKam(3, i)).strName)
            Else
                grdABC.Item(0, i).Value = ""
                grdABC.Item(0, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)

                grdABC.Item(1, i).Value = ""
                grdABC.Item(2, i).Value = ""
                grdABC.Item(3, i).Value = ""
                grdABC.Item(4, i).Value = ""
            End If
        Next i
        grdABC.Visible = True

        grdABC.Enabled = True
    End Sub
    ''' <summary>
    ''' The axis labels are drawn before the grid, and Picture1 stays hidden until the grid is
    ''' complete.
    ''' </summary>
    Private Sub Picture5_Paint()

        Picture1.Enabled = False

        Picture1.Visible = False

        PicJ_Paint()

        PicY_Paint()
        Call Picture1_Paint(Picture1)
        Picture1.Visible = True
        Picture1.Enabled = True

    End Sub
    ''' <summary>
    ''' Day labels are drawn only when gintDay is between 1 and 12. The label size is the column
    ''' width, capped at 75% of the control's height, and the font is 80% of that size.
    ''' </summary>
    Private Sub PicY_Paint()
        Dim i As Integer
        Dim X, Y, ysiz, YM As Single

        Dim g As System.Drawing.Graphics


        Call ClsP(PicY)
        g = System.Drawing.Graphics.FromImage(PicY.Image)
        'xの大きさ
        If gintDay <= 12 And gintDay > 0 Then

            ysiz = PicY.Width / gintDay
            X = ysiz
            If ysiz > PicY.Height * 0.75! Then ysiz = PicY.Height * 0.75!
            PicY.Font = CFontSize(PicY.Font, ysiz * 0.8!)

            YM = 0
            If gintOBIFLG > 0 Then
                ' With gintOBIFLG above 0 and more than 99 cells, the font shrinks to 60%. No
                ' labels are drawn in that mode, because the loop below draws only when gintOBIFLG
                ' is 0 or less.
                If gintDay * gintHour > 99 Then
                    'ysiz縮小
                    PicY.Font = CFontSize(PicY.Font, ysiz * 0.6)
                    YM = 0

                End If
            End If

            For i = 1 To gintDay
                Y = X * (i - 1) + (X - ysiz) * 0.33!
                If gintOBIFLG <= 0 Then
                    ' A label starting with a weekday character is drawn as that single character,
                    ' offset by a third of the spare width. Any other label draws up to 3
                    ' characters from 1 pixel past its column start.
                    Select Case Strings.Left(gstrDay(i), 1)
                        Case "月", "火", "水", "木", "金", "土", "日"
                            GRPDrawstring(Strings.Left(gstrDay(i), 1), g, PicY.Font, PicY.ForeColor, Y, YM)
                        Case Else
                            Y = X * (i - 1) + 1
                            GRPDrawstring(Strings.Left(gstrDay(i), 3), g, PicY.Font, PicY.ForeColor, Y, YM)
                    End Select

                End If
            Next
        End If
        g.Dispose()

    End Sub
    ''' <summary>
    ''' Period labels are drawn only when gintHour is between 1 and 16. The glyph size is the row
    ''' pitch, capped at 70% of the control's width. When gintOBIFLG is above 0, the period number
    ''' replaces the text from gstrHour.
    ''' </summary>
    Private Sub PicJ_Paint()
        Dim i As Integer
        Dim X, Y, xsiz, YM As Single

        If gintHour > 0 And gintHour < 17 Then
            Dim g As System.Drawing.Graphics


            Call ClsP(PicJ)
            g = System.Drawing.Graphics.FromImage(PicJ.Image)
            'xの大きさ
            xsiz = PicJ.Height / gintHour
            Y = xsiz
            If xsiz > PicJ.Width * 0.7! Then xsiz = PicJ.Width * 0.7!
            PicJ.Font = CFontSize(PicJ.Font, xsiz * 0.8!)

            For i = 1 To gintHour
                X = Y * (i - 1) + (Y - xsiz) * 0.3!

                If Len(gstrHour(i)) > 1 And YM > 10 Then
                    ' A True comparison is -1, so rows 1 to 9 shift right by 30% of the width and
                    ' rows 10 and later start at 0. With a width of 40, row 3 starts at 12.
                    YM = -PicJ.Width * 0.3 * (i < 10)
                    If gintOBIFLG <= 0 Then
                        GRPDrawstring(Trim(gstrHour(i)), g, PicJ.Font, PicJ.ForeColor, YM, X)
                    Else
                        GRPDrawstring(i, g, PicJ.Font, PicJ.ForeColor, YM, X)
                    End If
                Else
                    YM = -PicJ.Width * 0.3 * (i < 10)
                    If gintOBIFLG <= 0 Then
                        GRPDrawstring(Trim(gstrHour(i)), g, PicJ.Font, PicJ.ForeColor, YM, X)
                    Else
                        GRPDrawstring(i, g, PicJ.Font, PicJ.ForeColor, YM, X)
                    End If
                End If
            Next
            g.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Enter commits the text through Text1JKN_Leave. Esc restores the absolute value of
    ''' gintOPT1JKN and moves focus to Check1Jikan. Both set KeyAscii to 0, and the key is then
    ''' marked handled so the text box ignores it.
    ''' </summary>
    Private Sub Text1JKN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1JKN.KeyPress

        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            Text1JKN_Leave(Text1JKN, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            Text1JKN.Text = CStr(System.Math.Abs(gintOPT1JKN))
            KeyAscii = 0
            Check1Jikan.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub Text1JKN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1JKN.Leave
        If sFin = False Then Exit Sub
        ' Locale 1041 is Japanese, and vbNarrow turns full-width digits into half-width ones
        ' before the numeric test.
        Text1JKN.Text = StrConv(Text1JKN.Text, vbNarrow, 1041)
        If IsNumeric(Text1JKN.Text) Then

            ' Both the raw value and its rounded Integer must lie between 1 and gintHour - 1. With
            ' gintHour 6, 0.6 is accepted and stored as 1, while 0.4 fails because CInt gives 0.
            If Val(Text1JKN.Text) > 0 And Val(Text1JKN.Text) < gintHour AndAlso CInt(Val(Text1JKN.Text)) > 0 AndAlso CInt(Val(Text1JKN.Text)) < gintHour Then
                gintOPT1JKN = Val(Text1JKN.Text)
            Else
                ' A rejected value selects the text and returns, so nothing is saved and no
                ' repaint happens.
                MessageBox.Show(mdi2020.Instance, "時限数は１日の時限数より少ない範囲で指定してください", "入力エラー")
                Text_Sel(Text1JKN)
                Return
            End If
        Else
            MessageBox.Show(mdi2020.Instance, "半角数字で入力してください", "入力エラー")
            Text_Sel(Text1JKN)
            Return
        End If


        ' Only a valid value reaches the registry, and the other forms repaint only while this
        ' form is visible.
        SaveSetting("ideaAI2026T", "OPTION", "OPT1JKN", gintOPT1JKN)
        If Me.Visible Then sfrmPaintALLnMe(Me, False)


    End Sub

    ''' <summary>
    ''' Same key handling as Text1JKN: Enter commits through TextDAY_Leave, and Esc restores the
    ''' absolute value of gintOPTMAX and moves focus to CheckJIKAN.
    ''' </summary>
    Private Sub TextDAY_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextDAY.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            TextDAY_Leave(TextDAY, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            TextDAY.Text = System.Math.Abs(gintOPTMAX).ToString()
            KeyAscii = 0
            CheckJIKAN.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


End Class
