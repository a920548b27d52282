' Runs the form's command buttons: a long remaining-pieces pass, two step buttons, two view-mode
' buttons and Escape handling. gintDAME is the busy flag. While it is 1, every KeyPress handler
' here turns Escape into gintCHUDAN = 1, and the step buttons and a second Command4 click return
' at once. The pass locks the UI and shows frmMsg with its timers before running the fSenDO/fJYUDO
' passes. It then picks a closing message from Timer2 and gintCHUDAN and clears both flags. The
' view buttons set XMAX, YMAX and Hiritu, save the mode with SaveSetting, and redraw through
' frmTenall2_Resize.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Management

Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form

    'VBAR valueは　横列のはなしになると　TeachのサブをStudentsにマッピング
    '                                                     または　Roomの管理でMainから
    '                                                     または　Manage 配置　からくるとき　Studentsのサブをルームにマッピング
    '60=65,61=66,62=67,63=68,64=69

    Private Sub Command4_Click(eventSender As Object, eventArgs As EventArgs) Handles Command4.Click
        TimerP = True
        ' A click while a pass is already running does nothing.
        If gintDAME > 0 Then Exit Sub

        Dim i As Integer
        Dim KK As Boolean
        Dim SS As Boolean
        Dim TT As Boolean


        Dim bFlg As Boolean

        ' Menu states are read before other forms are unloaded. Only SS is used later, to reopen
        ' the auto report after the pass.
        SS = mdi2020.Instance.menuView.Checked
        TT = mdi2020.Instance.menuNOKORIKOMA.Checked
        KK = mdi2020.Instance.menuITIRAN.Checked

        ' Other forms are closed and controls disabled so data cannot change during the pass.
        subUNLoadWithoutME(Me.Name)
        bFlg = False
        subEnabledAll(bFlg)

        ' With gintDAME = 1, Escape in any handler below sets gintCHUDAN = 1. gintCHUDAN starts at
        ' 0.
        gintDAME = 1
        gintCHUDAN = 0
        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        sItteS(0)
        sItteJ(0)

        mdi2020.Instance.MainMenu1.Enabled = False
        frmMsg.Instance.Show()
        Application.DoEvents()
        frmMsg.Instance.Enabled = True
        frmMsg.Instance.Text = "残り駒処理"
        frmMsg.Instance.lblMessage.Text = "残り駒の処理（準備中）"
        frmMsg.Instance.comCHUDAN.Visible = True
        bFlg = True
        ' A result of 2 from fChkSRT, or an abort already set, marks gintCHUDAN = 1 and shows a
        ' settings error. Execution still continues into the passes.
        If fChkSRT(bFlg) = 2 Or gintCHUDAN > 0 Then
            gintCHUDAN = 1
            MessageBox.Show(mdi2020.Instance, "授業の設定にエラーがあります", "残り駒処理")
        End If
        Call TenaTBLMake()
        ReDimIN()
        ' Each selection array grows to count+1 with Preserve, so existing selections survive and
        ' index count+1 is valid.
        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)


        sJSSETALL(0)
        ' Timer2 ticks every second and Timer1 every two. gintLIMIT is 600 unless gintTryLIMIT is
        ' at least 5, so 3 gives 600 and 200 gives 200.
        frmMsg.Instance.Timer2.Interval = 1000
        frmMsg.Instance.Timer1.Interval = 2000
        gintLIMIT = 600
        If gintTryLIMIT >= 5 Then gintLIMIT = gintTryLIMIT
        frmMsg.Instance.Timer2.Enabled = True
        frmMsg.Instance.Timer1.Enabled = True
        frmMsg.Instance.picBox.Visible = True
        Timer1.Enabled = True

        '-----------------------------------------------------

        If gintNOKORI = 0 Then
            frmMsg.Instance.lblMessage.Text = "残り駒がありません。駒入れを終了します"
            ' Status 10, unlike abort value 1, later selects the "none remaining" message.
            gintCHUDAN = 10
        Else
            frmMsg.Instance.lblMessage.Text = "駒の再評価と残り駒の再試行中です"
        End If

        gintKamokuLL = 0

        Dim intNOKORI As Integer
        Dim intOno As Integer


        i = 0
        intNOKORI = 0
        intOno = 0

        ' The order is fSenDO(1), then fJYUGo(0), then fJYUDO(2). The results i and intNOKORI
        ' decide whether the second round runs.
        fSenDO2020(0, 0, 0.1)

        i = fSenDO(1)   '残り駒を入れてもみる　第一
        fJYUGo(0)
        intNOKORI = fJYUDO(2)

        '既存の駒を入れ替えてみる　試行的　第一

        If i > 0 And gintLIMIT > 100 Then '残り駒を入れてもみる　最終
            i = fSenDO(2)
        End If

        '既存の駒を入れ替えてみる　試行的　最終

        If intNOKORI > 0 And gintLIMIT > 100 Then
            intNOKORI = fJYUDO(2)
        End If

        If i = 0 And intNOKORI = 0 Then
            If gintNOKORI = 0 Then
                '元々残り駒なし
                intOno = 1
            End If
        End If


        ' The UI is re-enabled and the display refreshed before the result message is shown.
        bFlg = True
        subEnabledAll(bFlg)

        sJSSETALL(0)
        TimerP = False

        sfrmPaintALL()

        ' If Timer2 has been disabled by the time the passes end, the run is reported as a
        ' timeout. Otherwise gintCHUDAN = 10 gives "none found", and any other value reports the
        ' count in gintNOKORI.
        If Not frmMsg.Instance.Timer2.Enabled Then
            frmMsg.Instance.Timer2.Enabled = False
            frmMsg.Instance.Close()
            MessageBox.Show(mdi2020.Instance, "タイムオーバーで、処理を中断しました", "残り駒処理")
        Else
            If gintCHUDAN = 10 Then
                frmMsg.Instance.Timer2.Enabled = False
                frmMsg.Instance.Timer2.Enabled = False
                frmMsg.Instance.Close()
                MessageBox.Show(mdi2020.Instance, "残り駒がありませんでした", "残り駒処理")
            Else
                frmMsg.Instance.Timer2.Enabled = False
                frmMsg.Instance.Timer2.Enabled = False
                frmMsg.Instance.Close()

                MessageBox.Show(mdi2020.Instance, "残り駒処理を一巡しました（残り駒　" + CStr(gintNOKORI) + "）", "残り駒処理")
            End If
        End If

        ' Clearing both flags lets the next click run and stops Escape from setting an abort.
        gintDAME = 0
        gintCHUDAN = 0

        If SS = True Then
            frmAutoReport.Instance.Show()

        End If

        ' The TeNA table is emptied and its size zeroed after every completed pass.
        TeNaDIM = 0
        Array.Clear(TeNA, 0, TeNA.Length)

    End Sub

    Private Sub Command4_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Command4.KeyPress
        ' Escape (27) requests an abort only during a pass. Writing Chr(k) back leaves the key
        ' unchanged, and a zero key is marked handled.
        Dim k As Integer = Asc(eventArgs.KeyChar)
        If k = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(k)
        If k = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command5_Click(eventSender As Object, eventArgs As EventArgs) Handles Command5.Click
        frmMark.Instance.Show()
        frmMark.Instance.BringToFront()

    End Sub

    Private Sub Command5_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Command5.KeyPress
        Dim k As Integer = Asc(eventArgs.KeyChar)
        If k = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(k)
        If k = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub Command6_Click(eventSender As Object, eventArgs As EventArgs) Handles Command6.Click
        ' This static flag keeps its value between calls, so a nested click during sItteModosi
        ' returns. gintDAME blocks the step while a pass runs.
        Static BAA As Boolean
        If BAA = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        BAA = True
        sItteModosi(1)
        BAA = False
    End Sub

    Private Sub Command6_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Command6.KeyPress
        Dim k As Integer = Asc(eventArgs.KeyChar)
        If k = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(k)
        If k = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub Command7_Click(eventSender As Object, eventArgs As EventArgs) Handles Command7.Click
        Static BAB As Boolean

        If BAB = True Then Exit Sub
        resetYstart()
        BAB = True
        ' YMAX starts at the slider maximum and the slider resets to its minimum before the mode
        ' branch changes them.
        YMAX = Slider1.Maximum
        Slider1.Value = Slider1.Minimum
        ' BSFLG True switches to whole mode (iYOKOFLG 0) and False switches to partial mode. Each
        ' click toggles the flag.
        If BSFLG = True Then
            '全体モード
            iYOKOFLG = 0
            ' With Option Strict Off, True is -1, so -(cond) is 1 or 0. The factor is 0 for
            ' gintDay ≤ 1, 1 for 2 and 2 for 3 or more. gintDay 5 with gintHour 6 gives XMAX 12.
            XMAX = gintHour * (-(gintDay > 0) * -(gintDay > 1) - (gintDay > 2))
            Hiritu = 8
            Command7.Text = "全体表示"
            BSFLG = False
        Else
            '部分モード
            Xstart = 1
            Ystart = 1
            Vbar.Value = Vbar.Minimum
            Hbar.Value = 1
            iYOKOFLG = 1
            If _Option1_0.Checked Then
                YMAX = gintTeach
            ElseIf _Option1_1.Checked Then
                YMAX = gintClass
            ElseIf _Option1_2.Checked Then

                ' For the room view, the row count comes from vRoomNo(0, 0).
                YMAX = vRoomNo(0, 0)
            End If

            XMAX = Narabi
            ' Hiritu scales the cell aspect: Xdiff 20 and Ydiff 10 give 10.
            Hiritu = (Xdiff / Ydiff) * 5
            Command7.Text = "部分表示"
            BSFLG = True
        End If

        ' The mode is stored under a section suffixed with sAA, so each sAA value keeps its own
        ' view state.
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "BSFLG", CStr(BSFLG))

        ' Resize redraws the grid with the new XMAX, YMAX and Hiritu.
        frmTenall2_Resize(Me, New System.EventArgs())

        BAB = False
    End Sub

    Private Sub Command7_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Command7.KeyPress
        Dim k As Integer = Asc(eventArgs.KeyChar)
        If k = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(k)
        If k = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command8_Click(eventSender As Object, eventArgs As EventArgs) Handles Command8.Click
        ' This works the same as Command6, calling sItteModosiUndo(1).
        Static BAC As Boolean
        If BAC = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        BAC = True
        sItteModosiUndo(1)
        BAC = False
    End Sub

    Private Sub Command8_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Command8.KeyPress
        Dim k As Integer = Asc(eventArgs.KeyChar)
        If k = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(k)
        If k = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' When Ystart is 0 and the chosen view has rows, the scrollbar moves to 1 and its minimum
    ''' rises to 1, hiding row 0. Value is set before Minimum so it never sits below the new
    ''' minimum.
    ''' </summary>
    Private Sub resetYstart()
        If _Option1_0.Checked Then
            If Ystart = 0 Then
                If gintTeach > 0 Then
                    If Not Vbar.Maximum < 1 Then

                        Vbar.Value = 1
                        Vbar.Minimum = 1
                    End If
                End If
            End If
        ElseIf _Option1_1.Checked Then
            If Ystart = 0 Then
                If gintClass > 0 Then
                    If Not Vbar.Maximum < 1 Then

                        Vbar.Value = 1
                        Vbar.Minimum = 1
                    End If
                End If
            End If
        ElseIf _Option1_2.Checked Then
            If Ystart = 0 Then
                If gintRoom > 0 Then
                    If Not Vbar.Maximum < 1 Then

                        Vbar.Value = 1
                        Vbar.Minimum = 1
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forces partial mode with a fixed Hiritu of 5, sizing rows from the window instead of from
    ''' data counts.
    ''' </summary>
    Private Sub Command9_Click(eventSender As Object, eventArgs As EventArgs) Handles Command9.Click
        Static BAD As Boolean
        If BAD = True Then Exit Sub
        BAD = True
        Xstart = 1
        resetYstart()
        Hbar.Value = 1
        iYOKOFLG = 1
        Command7.Text = "全体表示"
        BSFLG = False
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "BSFLG", CStr(BSFLG))

        XMAX = Narabi
        ' The width is split into XMAX+1 columns: 800 px with XMAX 39 gives Xdiff 20. With Hiritu
        ' 5, Ydiff equals Xdiff.
        Xdiff = Pic1.ClientSize.Width / (XMAX + 1.0F)
        Hiritu = 5
        Ydiff = Xdiff * 5 / Hiritu
        ' Rows that fit below TableLayoutPanel2 are counted, minus one and minus three per
        ' gintDisp2. Height 600, Hbar 20, bottom 170 and Xdiff 20 give 400/20 - 1 = 19.
        YMAX = Int((Me.ClientSize.Height - Hbar.Height - 10 - TableLayoutPanel2.Bottom) / Xdiff) - 1 - 3 * gintDisp2

        If YMAX < 0 Then YMAX = 0
        Slider1.Enabled = 0
        ' The slider runs inverted: Max + Min - 3·gintDisp2 - YMAX. Min 1, Max 50 and YMAX 19 give
        ' 32. Results above Max clamp to Max, and results ≤ 0 leave the value unchanged.
        If Slider1.Maximum + Slider1.Minimum - (gintDisp2 * 3) - YMAX > 0 And Slider1.Maximum + Slider1.Minimum - (gintDisp2 * 3) - YMAX <= Slider1.Maximum Then
            Slider1.Value = Slider1.Maximum + Slider1.Minimum - (gintDisp2 * 3) - YMAX
        ElseIf Slider1.Maximum + Slider1.Minimum - (gintDisp2 * 3) - YMAX > Slider1.Maximum Then
            Slider1.Value = Slider1.Maximum
        End If

        Slider1.Enabled = 1

        frmTenall2_Resize(Me, New System.EventArgs())
        BAD = False
    End Sub

    Private Sub Command9_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Command9.KeyPress
        Dim k As Integer = Asc(eventArgs.KeyChar)
        If k = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(k)
        If k = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Form-level copy of the Escape abort, so it also applies when no button has focus.
    ''' </summary>
    Private Sub frmTenall2_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Me.KeyPress
        Dim k As Integer = Asc(eventArgs.KeyChar)
        If k = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(k)
        If k = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
