' Lays out and draws a scrollable grid of table cells on Pic1, and saves the layout when the form
' closes. Nothing runs until sFin is True. The resize pass refills the selection combo box and
' derives the row height Ydiff, the column width Xdiff, the visible counts YMAX and XMAX and the
' ratio Hiritu from the client size. It then sets the Vbar and Hbar ranges and draws every visible
' cell through Disp1. The same pass reruns when a font-ratio radio button changes, and the mouse
' wheel with a modifier key moves Hbar and redraws through Hbar_Change.
Option Strict Off
Option Explicit On
Partial Public Class frmTenav3
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------
    '                 V3表の編集
    '-----------------------------------------------------
    'tenav3_1　ITERTN1　講座で使用している表の「本文」内容を表示する
    '===============================================================
    '
    '　tenav3.frmを中心にPic1とVbarとHbarが配置されている。
    '
    '==============================================================

#Region "ExcelIndexSheet実装メンバー"
#End Region
    ''' <summary>
    ''' Set and cleared in frmTenav3_Resize. Every path that leaves after setting it clears it
    ''' again, including the early exit when no checkbox is ticked.
    ''' </summary>
    Private inResize As Boolean

    ''' <summary>
    ''' The combo-box refill below runs before the inResize guard, so it also runs on nested calls.
    ''' The layout work after the guard is skipped when the form is disabled or hidden.
    ''' </summary>
    Private Sub frmTenav3_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        If sFin = False Then Exit Sub

        Dim i, j, m As Integer

#Region "ExcelIndexSheet実装メンバー"
        'コンボボックス再設定
        If ComboB_Shitei.Items IsNot Nothing Then
            ComboB_Shitei.Items.Clear()
        End If
        If (TENAOSI.GIntMaximum_tblVShitei > 0) Then
            Dim T_INT_FILENAME As Integer
            ' Fills indices 1 to GIntMaximum_tblVShitei. A missing or empty name is replaced by a
            ' numbered default, so the combo gets exactly that many items.
            For T_INT_FILENAME = 1 To TENAOSI.GIntMaximum_tblVShitei
                '変数「Str_TenatblV_Shitei_Name」に内容が保存されていることを前提としている
                If TENAOSI.Str_TenatblV_Shitei_Name IsNot Nothing AndAlso T_INT_FILENAME < TENAOSI.Str_TenatblV_Shitei_Name.Length AndAlso TENAOSI.Str_TenatblV_Shitei_Name(T_INT_FILENAME) <> "" Then
                    ComboB_Shitei.Items.Add(TENAOSI.Str_TenatblV_Shitei_Name(T_INT_FILENAME))
                Else
                    ComboB_Shitei.Items.Add("指定情報一覧設定" & T_INT_FILENAME.ToString)
                End If
            Next

        Else

        End If

        ' IndexOfShitei is 1-based, so a value of 3 selects combo item 2. Values beyond the list
        ' are ignored.
        If IndexOfShitei > 0 Then
            If ComboB_Shitei.Items IsNot Nothing AndAlso IndexOfShitei - 1 < ComboB_Shitei.Items.Count Then
                ComboB_Shitei.SelectedIndex = IndexOfShitei - 1
            End If
        End If
#End Region

        ' Changing the scroll bars and redrawing can raise Resize again, and inResize blocks that nested
        ' call.
        If inResize = True Or Me.Enabled = False Or Me.Visible = False Then Exit Sub
        inResize = True 'Sizeの変更中は「イベント進行」にする
        Vbar.Enabled = False
        Hbar.Enabled = False

        ' From here a runtime error moves on to the next statement, so the bars are still
        ' re-enabled and inResize is cleared at the end.
        On Error Resume Next

        If Me.WindowState = Windows.Forms.FormWindowState.Minimized Then

        Else
            ' CheckState counts Checked as 1 (Indeterminate as 2), so iLcnt is the number of
            ' ticked boxes from Check1(0) to Check1(3). With none ticked, nothing is drawn.
            iLcnt = CInt(Check1(0).CheckState) + CInt(Check1(1).CheckState) + CInt(Check1(2).CheckState) + CInt(Check1(3).CheckState)
            If iLcnt = 0 Then
                Vbar.Enabled = True
                Hbar.Enabled = True
                inResize = False
                Exit Sub
            End If

            YMAX = Tenav3tblVICnt
            ' The font is sized from the Ydiff left by the previous pass, because Ydiff is
            ' recomputed only on the next line.
            Pic1.Font = FandS.CFontSize(Pic1.Font, Ydiff / (0.5! + iLcnt) * Define.gintFontRatiov3 / 10 / 1.3!) '内容見出し
            ' The height is split into YMAX+1 rows: a 600-pixel client with YMAX 11 gives a Ydiff
            ' of 50.
            Ydiff = Pic1.ClientRectangle.Height / (YMAX + 1.0!)
            If Hiritu <= 0 Then
                Hiritu = 1
            End If
            Xdiff = Ydiff * Hiritu / 5.0
            ' Width is taken in twips (15 per pixel), less 650, and divided by Xdiff. For example,
            ' Width 800 and Xdiff 10 give Int(1135.5/15 - 1) = 74.
            XMAX = Int(1 / 15 * ((15 * Me.Width - 650) / Xdiff + 0.5) - 1)
            If XMAX <= 0 Then
                XMAX = 1
            End If

            ' XMAX is capped at Narabi. Once iYOKOFLG is 1 (set at the end when all columns fit),
            ' XMAX is held at Narabi on later passes.
            If XMAX > Narabi Or iYOKOFLG = 1 Then
                XMAX = Narabi
            End If


            If BSFLG = True Then
                If Xdiff / (Ydiff / (0.5 + iLcnt)) < 0.4 Then
                End If
            End If

            aida = Ydiff * 0.04
            If aida > 20 Then
                aida = 21
            End If

            ' Xdiff and Hiritu are recomputed from the real client width. Hiritu is then clamped
            ' to 1–20, which disables Command2(0) at the low limit and Command2(1) at the high
            ' one.
            Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)

            Hiritu = Xdiff / Ydiff * 5

            If Hiritu <= 1 Or XMAX = 0 Then
                Command2(0).Enabled = False
                Hiritu = 1
            Else
                Command2(0).Enabled = True
            End If

            If Hiritu >= 20 Then
                Command2(1).Enabled = False
                Hiritu = 20
            Else
                Command2(1).Enabled = True
            End If
            P1FS = Ydiff / (0.5! + iLcnt) * Define.gintFontRatio / 13.33!

            Vbar.Height = Pic1.Height
            i = YMAX
            Vbar.Maximum = Vbar.Maximum + i - Vbar.LargeChange
            Vbar.LargeChange = i

            Vbar.Maximum = Tenav3tblVICnt - YMAX + 1 + Vbar.LargeChange - 1 'YMAX


            Hbar.Width = Pic1.Width
            i = XMAX
            ' Rows and columns follow the same pattern. Maximum ends at Narabi, so Value can reach
            ' Narabi - XMAX + 1, for example 21 for Narabi 30 and XMAX 10.
            Hbar.Maximum = Hbar.Maximum + i - Hbar.LargeChange
            Hbar.LargeChange = i
            Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1 'XMAX

            If Hbar.Maximum <= 0 Then
                Hbar.Maximum = 1
            End If

            '縮小または上下段の行の影響で、Xstartの値がHbar.Maximumを超えてしまう場合に備える
            If Xstart + XMAX > Narabi Then
                If Not XMAX > Narabi Then
                    Xstart = Narabi - XMAX + 1
                    Hbar.Value = Xstart
                End If

            End If

            ' Pic1 is cleared, then all (XMAX+1)×(YMAX+1) cells, the same counts used as divisors
            ' for Xdiff and Ydiff, are drawn onto its image with one Graphics object.
            FandS.ClsP(Pic1)
            Dim gr As Graphics = Graphics.FromImage(Pic1.Image)
            gr.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias


            For j = 0 To XMAX
                For m = 0 To YMAX
                    Disp1(j, m, 0, gr)
                Next m
            Next j
            gr.Dispose()

            For j = 0 To 8
                iCTN(j) = 0
            Next j

            ' Command6 is enabled only while ItteCount is above zero. Command8 is enabled only
            ' while ItteCountMAX is nonzero and ItteCount has not reached it.
            If ItteModosi.ItteCount > 0 Then
                Command6.Enabled = True
            Else
                Command6.Enabled = False
            End If

            If ItteModosi.ItteCountMAX = 0 Or ItteModosi.ItteCount = ItteModosi.ItteCountMAX Then
                Command8.Enabled = False
            Else
                Command8.Enabled = True
            End If

        End If
        ' This also runs for a minimized form, so the bars are not left disabled.
        Vbar.Enabled = True
        Hbar.Enabled = True
        If XMAX = Narabi Then
            iYOKOFLG = 1
        End If
        inResize = False 'Sizeの変更完了後は「イベント完了」にする
    End Sub


    ''' <summary>
    ''' With Ctrl and Alt both held, the wheel is ignored. With any other modifier it scrolls Hbar;
    ''' with no modifier, only Pic1 is refreshed.
    ''' </summary>
    Private Sub frmTenav3_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

        If (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            Exit Sub
        End If
        If Control.ModifierKeys <> Keys.None Then
            ' A Delta of 120 gives a step of -1, and -120 gives +1. If the full step would pass
            ' the end, the bar moves one column right only when its current window still ends
            ' within Maximum.
            If Hbar.Value + (e.Delta / -120) > 0 AndAlso Hbar.Value + Hbar.LargeChange + (e.Delta / -120) <= Hbar.Maximum AndAlso Hbar.Value + e.Delta / -120 <= Hbar.Maximum Then
                Hbar.Value += e.Delta / -120
            ElseIf Hbar.Value + (e.Delta / -120) > 0 AndAlso Hbar.Value + Hbar.LargeChange <= Hbar.Maximum AndAlso Hbar.Value + 1 <= Hbar.Maximum Then
                Hbar.Value += 1
            Else
                Exit Sub
            End If
            Call Hbar_Change(Hbar.Value)
        End If
        Pic1.Refresh()
    End Sub

    Private Sub frmTenav3_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '2024　Unloadからコード移動
        On Error Resume Next

        ' Restoring first makes Top, Left, Width and Height report the normal window, and DoEvents
        ' lets that take effect before they are read. Errors during the saves do not stop the
        ' close.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Me.WindowState = System.Windows.Forms.FormWindowState.Normal : System.Windows.Forms.Application.DoEvents()

        ' Sizes go under a section suffixed with sAA, so each sAA value keeps its own layout.
        ' Height and Width are stored times 15, the twip scale also used for XMAX.
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "YMAX", CStr(YMAX))
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "XMAX", CStr(XMAX))
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "Hiritu", CStr(Hiritu)) '勝手な画面比率
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "TenaHei", CStr(15 * Me.Height))
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "Tenawid", CStr(15 * Me.Width))
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "Ydiff", CStr(Ydiff))
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "Xdiff", CStr(Xdiff))

        ' The position section has no sAA suffix, so every sAA value shares one position.
        SaveSetting("ideaAI2026T", "v3SIZE", "ATOP", CStr(15 * Me.Top))
        SaveSetting("ideaAI2026T", "v3SIZE", "ALEFT", CStr(15 * Me.Left))

        TENAOSI.TeDDS.sCC = 0
        TENAOSI.TeDDS.sTT = 0
        TENAOSI.TeDDS.sTC = 0
        TENAOSI.TeBlue.sJJ = 0

    End Sub
    ''' <summary>
    ''' Called after the wheel changes Hbar.Value; the redraw is done by subXDisp.
    ''' </summary>
    Private Sub Hbar_Change(ByVal newScrollValue As Integer)
        ' スクロール時の処理
        Call subXDisp()
    End Sub

    Private Sub Hbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Hbar.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' Esc while gintDAME is 1 sets gintCHUDAN to 1. The key is passed on unchanged, and only a
        ' zero character is marked handled.
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_12.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged

        'ラジオボタンの中で、チェックされているときに限定(2024/4/2)
        If sFin = False Then Exit Sub

        ' CheckedChanged also fires for the button losing its check, so only the newly checked one
        ' acts. Its Tag is saved as gintFontRatiov3, and the resize pass reruns to redraw.
        If eventSender.Checked Then
            With eventSender
                Dim Index As Integer = .Tag
                gintFontRatiov3 = Index
                SaveSetting("ideaAI2026T", "SIZE" & sAA, "FontRatiov3", gintFontRatiov3)
                Call frmTenav3_Resize(Me, New System.EventArgs())
            End With
        End If
    End Sub

End Class
