' Loads one lesson's settings from the Lesson array into this detail form, redraws its grids, and
' handles mouse actions on the timetable picture. frmLessonS_Paint reads the lesson number from
' lblLesson, shows or hides option controls according to gintOBIFLG, copies each lesson field into
' a control, and sets sFin to True only once it has finished. Resize and OptGaku_CheckedChanged do
' nothing while sFin is False. Resize saves the window size and recomputes font sizes before
' calling Paint again. Picture1's handlers map pixels to day/hour cells through the cell sizes pXX
' and pYY: MouseDown arms DwnFlg, MouseUp toggles a cell's block mark or opens teacher windows,
' and MouseMove sets a tooltip for the cell under the cursor.
Option Strict Off
Option Explicit On
Partial Public Class frmLessonS
    Inherits System.Windows.Forms.Form

    ' フォームの再表示（科目の差し替え後に使用）
    Public Sub frmLessonS_Paint(ByVal eventSender As System.Object)
        ' sFin is cleared before any control is changed and set again only on the last line of the
        ' Try. Because the Catch is empty, an exception part way through leaves sFin False, and
        ' Resize and the school radio handler then stay inert.
        sFin = False

        Try
            ' Val returns 0 for text that does not start with a number, so a blank label is
            ' rejected by the range check below.
            lNO = Val(lblLesson.Text) 'クラスの番号を取得

            ' Valid lesson numbers run from 1 to gintLesson. For example, a label of 0, or a
            ' number one past gintLesson, closes the form without loading anything.
            If lNO = 0 Or lNO > gintLesson Then
                '名前がない場合の処理
                Me.Close()
                Exit Sub
            End If

            ' Both branches set the label, the tooltip and every dependent control, so a repaint
            ' after gintOBIFLG changes leaves the form in a consistent state.
            If gintOBIFLG > 0 Then
                Check2PerDay.Text = "帯で指定された間隔より短い間隔でも配置"
                ToolTip1.SetToolTip(Me.Check2PerDay, "帯で指定された間隔より短い間隔でも配置可能にします")
                Check2DayRun.Visible = False
                Check2DayWKEND.Visible = False
                Check2DayOnly2.Visible = False
                Check4.Visible = False
                Check2PDEach.Visible = False
                Panel2PDEach.Visible = False
                CheckCareAFTN.Visible = False
            Else
                Check2PerDay.Text = "１日に２度授業しない指定でも1日複数配置(複数可)"
                ToolTip1.SetToolTip(Me.Check2PerDay, "全体オプションで同じ授業を一日に二度授業しない場合でも、複数配置可能にします")
                Check2DayRun.Visible = True
                Check2DayWKEND.Visible = True
                Check2DayOnly2.Visible = True
                Check4.Visible = True
                Check2PDEach.Visible = True
                Panel2PDEach.Visible = True
                CheckCareAFTN.Visible = True
            End If

            If gintLColorFlg > 0 Then
                ' lngColor holds an OLE colour value. A value of 0 converts to black, so the
                ' preview panel falls back to the system control colour in that case instead.
                _txtName_0.ForeColor = ColorTranslator.FromOle(Lesson(lNO).lngColor)
                _txtName_1.ForeColor = ColorTranslator.FromOle(Lesson(lNO).lngColor)
                _txtName_2.ForeColor = ColorTranslator.FromOle(Lesson(lNO).lngColor)
                Command6.Enabled = True
                If Lesson(lNO).lngColor = 0 Then '黒ならウインドウの色に変える
                    Picture3.BackColor = SystemColors.Control
                Else
                    Picture3.BackColor = ColorTranslator.FromOle(Lesson(lNO).lngColor)
                End If
            Else
                _txtName_0.ForeColor = Color.Black
                _txtName_1.ForeColor = Color.Black
                _txtName_2.ForeColor = Color.Black
                Command6.Enabled = False
                Picture3.BackColor = SystemColors.Control 'ウインドウ色
            End If
            _txtName_0.Text = Trim(Lesson(lNO).strName)
            _txtName_1.Text = Trim(Lesson(lNO).strName1)
            _txtName_2.Text = Trim(Lesson(lNO).strName2)

            ' Each control below is disabled, given its value and then re-enabled. The integer
            ' fields are assigned straight to CheckState, which works because Option Strict is Off
            ' and requires values 0, 1 or 2.
            Check2DayWKEND.Enabled = False
            Check2DayWKEND.CheckState = Lesson(lNO).int2DayWKEND
            Check2DayWKEND.Enabled = True
            Check2DayOnly2.Enabled = False
            Check2DayOnly2.CheckState = Lesson(lNO).int2DayOnly2
            Check2DayOnly2.Enabled = True

            Check1.Enabled = False
            Check1.CheckState = Lesson(lNO).intNOCount
            Check1.Enabled = True
            Check2PDEach.Enabled = False
            Check2PDEach.CheckState = Lesson(lNO).int2PDEach
            Check2PDEach.Enabled = True
            ' The sign of int2PDState selects the radio button, and its absolute value fills the
            ' text box. For example, 3 selects RadioB_2PD_N and shows 3, while -3 selects
            ' RadioB_2PD_Any and still shows 3.
            If Lesson(lNO).int2PDState > 0 Then
                RadioB_2PD_N.Enabled = False
                RadioB_2PD_N.Checked = True
                RadioB_2PD_N.Enabled = True
            Else
                RadioB_2PD_Any.Enabled = False
                RadioB_2PD_Any.Checked = True
                RadioB_2PD_Any.Enabled = True
            End If

            TextB_2PD_N.Enabled = False
            TextB_2PD_N.Text = CStr(Math.Abs(Lesson(lNO).int2PDState))
            TextB_2PD_N.Enabled = True

            Check2PerDay.Enabled = False
            Check2PerDay.CheckState = Lesson(lNO).int2PDay
            Check2PerDay.Enabled = True

            CheckBSpecialP.Enabled = False
            ' Any positive intSpecialP checks the box; zero or a negative value leaves it
            ' unchecked.
            CheckBSpecialP.Checked = (Lesson(lNO).intSpecialP > 0)
            CheckBSpecialP.Enabled = True

            Check2DayRun.Enabled = False
            Check2DayRun.CheckState = Lesson(lNO).int2DayRun
            Check2DayRun.Enabled = True
            Check4.Enabled = False
            Check4.CheckState = Lesson(lNO).int2NoAFTN
            Check4.Enabled = True

            '＊＊＊２連続ならば1日1コマのみにチェック可能
            If Check2DayRun.CheckState = CheckState.Checked Then
                Check2DayWKEND.Enabled = True
                Check2DayOnly2.Enabled = True
            Else
                Check2DayWKEND.Enabled = False
                Check2DayOnly2.Enabled = False
            End If

            '＊＊＊配置タイミング
            CheckCareAFTN.Enabled = False
            CheckCareAFTN.CheckState = Lesson(lNO).intCareAFTN
            CheckCareAFTN.Enabled = True

            ' In the same way, Check4 depends on CheckCareAFTN, and Check2PDEach and its panel
            ' depend on Check2PerDay.
            If CheckCareAFTN.CheckState = CheckState.Checked Then
                Check4.Enabled = True
            Else
                Check4.Enabled = False
            End If
            If Check2PerDay.CheckState = CheckState.Checked Then
                Check2PDEach.Enabled = True
                Panel2PDEach.Enabled = True
            Else
                Check2PDEach.Enabled = False
                Panel2PDEach.Enabled = False
            End If

            ' iLock packs two flags as decimal digits. For example, iLock 11 gives Lockflg 1 and
            ' JyuFLG 1, and iLock 10 gives Lockflg 1 and JyuFLG 0.
            Lockflg = Int(Lesson(lNO).iLock / 10)
            JyuFLG = Lesson(lNO).iLock Mod 10
            Me.Text = "科目の詳細（" & Trim(Lesson(lNO).strName) & ")"
            _Text1_2.Text = Trim(Lesson(lNO).strZoku2)

            ' optGflg stays 0 while the school radio button is set in code, so
            ' OptGaku_CheckedChanged exits without counting it as an edit. intSchool values 0 to 5
            ' select the matching button; any other value selects _OptGaku_6.
            optGflg = 0
            Select Case Lesson(lNO).intSchool
                Case 0

                    _OptGaku_0.Checked = True
                Case 1

                    _OptGaku_1.Checked = True
                Case 2

                    _OptGaku_2.Checked = True
                Case 3

                    _OptGaku_3.Checked = True
                Case 4

                    _OptGaku_4.Checked = True
                Case 5

                    _OptGaku_5.Checked = True
                Case Else

                    _OptGaku_6.Checked = True
            End Select
            optGflg = 1

            If gintJyugyo > 0 Or gintSJyugyo > 0 Then
                Command2.Enabled = True
            Else
                Command2.Enabled = False
            End If

            ' JyuFLG also decides what a left click on Picture1 does in Picture1_MouseUp.
            If JyuFLG = 1 Then
                Command2.Text = "設定へ"
                Frame2.Visible = False
                Frame3.Visible = True
            Else
                Command2.Text = "手直しへ"
                Frame2.Visible = True
                Frame3.Visible = False
            End If

            ' Lockflg 1 hides TabControl1 here and also makes Picture1_MouseUp ignore clicks.
            If Lockflg = 1 Then
                comMODE.Text = "全て表示"
                TabControl1.Visible = False
            Else
                comMODE.Text = "上部を隠す"
                TabControl1.Visible = True
            End If

            If gintRoom > 0 Then
                Combo1.Enabled = False
                ' SelectedIndex must lie within Combo1's items. Otherwise WinForms throws, the
                ' empty Catch swallows the exception, and sFin remains False.
                Combo1.SelectedIndex = Lesson(lNO).intRoom
                Combo1.Enabled = True
            Else
                Combo1.Enabled = False
            End If
            Call sComb2Set(Combo2, Lesson(lNO).strZoku1)

            ' The pictures are redrawn only after every flag above is set.
            Call Picture1_Paint(Picture1)
            Call PictY_Paint(PicY)
            Call PictJ_Paint(PicJ)

            If ItteCount > 0 Then
                Command9.Enabled = True
            Else
                Command9.Enabled = False
            End If
            ' Command10 stays disabled when ItteCountMAX is 0 or when ItteCount has reached it.
            ' ItteCount itself rises with each edit made by OptGaku_CheckedChanged and
            ' Picture1_MouseUp.
            If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
                Command10.Enabled = False
            Else
                Command10.Enabled = True
            End If
            sFin = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub frmLessonS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Nothing is resized until a Paint pass has completed, and minimized or disabled windows
        ' are skipped.
        If sFin = False Then
            Exit Sub
        End If
        If Me.WindowState = FormWindowState.Minimized Or Not Me.Enabled Then
            Exit Sub
        End If
        If WindowState = FormWindowState.Normal Then
            ' Sizes are saved through SaveSetting at 15 times the pixel size, and only in the
            ' Normal window state. For example, a Width of 800 stores 12000.
            ViewSXPic = (15 * Width)
            SaveSetting("ideaAI2026T", "SIZE", "ViewSXPic", CStr(ViewSXPic))
            ViewSYPic = (15 * Height)
            SaveSetting("ideaAI2026T", "SIZE", "ViewSYPic", CStr(ViewSYPic))
        End If
        ' The font size is limited by both column width and row height, and the smaller limit
        ' wins. For example, Width 840 with 5 days gives 30, while Height 400 with 6 hours gives
        ' (6000-40)/20/2.5/6 ≈ 19.87, so fonSZ becomes about 19.87.
        fonSZ = 15 * Picture1.Width / 20 / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then
            fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
        End If
        'フォントサイズはあとで手動調整可能にする
        fonSZW = fonSZ + 1
        ' Paint clears sFin while it reloads, and it sets sFin again on success.
        Call frmLessonS_Paint(Me) 'フォーム再表示
    End Sub
    Private Sub OptGaku_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If sFin = False Then
            Exit Sub
        End If
        If eventSender.Checked Then
            ' The button's Tag holds its school index and is converted implicitly, since Option
            ' Strict is Off.
            Dim Index As Integer = eventSender.Tag
            If optGflg = 0 Then Exit Sub
            TesuCNT += 1
            ItteCount += 1
            ' sItteL runs before intSchool is written, so it still sees the lesson's previous
            ' school value.
            Call sItteL(lNO)
            Lesson(lNO).intSchool = Index
        End If
    End Sub
    Private Sub PicJ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseDown
        ' MouseButtons values are bit flags. Dividing by &H100000 turns Left into 1, Right into 2
        ' and Middle into 4. Shift becomes 1 while the Shift key is held.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' iMBDown is set only when the press lands within PicJ's height.
        If Y >= 0 And Y <= PicJ.Height Then
            iMBDown = 1
        End If
    End Sub
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' DwnFlg marks that a press started on Picture1. Picture1_MouseUp acts only while it is
        ' set, and it clears it.
        DwnFlg = 1
    End Sub
    ''' <summary>
    ''' ob guards Picture1_MouseMove against re-entry, and each return path after it is set resets
    ''' it.
    ''' </summary>
    Dim ob As Boolean
    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim xp, yp As Integer
        Dim cc As Integer
        Dim Tcd, Rcd, GcX, TN, Tcd2, Rcd2 As Integer
        Dim cNUM As Integer
        Dim kgak As String

        If ob = True Then Exit Sub
        If pXX = Nothing Then Exit Sub
        If pYY = Nothing Then Exit Sub
        ' pXX and pYY are the cell width and height. Zero means the grid has no size yet, and
        ' these checks also prevent division by zero below.
        If pXX = 0 Then Exit Sub
        If pYY = 0 Then Exit Sub
        ob = True

        ' Pixels map to 1-based cells. For example, with pXX 100 an X of 250 gives Int(2.5)+1 = 3,
        ' the third day column.
        xp = Int(X / pXX) + 1
        yp = Int(Y / pYY) + 1
        If Not (xp <= gintDay AndAlso yp <= gintHour AndAlso xp > 0) Then
            ob = False
            Exit Sub
        End If
        If Not (yp > 0) Then
            ob = False
            Exit Sub
        End If

        cc = lNO
        ' Cells beyond 12 days or 16 hours get no tooltip.
        If xp > 12 OrElse yp > 16 Then
            ob = False
            Exit Sub
        End If

        If cc > gintLesson Then
            '教員の場合
            ToolTip1.SetToolTip(Picture1, "")

        Else
            'クラスの場合
            With InLesson2020(cc).DDHH(xp)(yp) '< 記録
                ' IntNumZero counts the entries in the cell. With 3 entries, the tooltip appends a
                ' note that 2 others exist.
                If .IntNumZero > 1 Then
                    kgak = "、ほか" & (.IntNumZero - 1) & ""
                Else
                    kgak = ""
                End If
                ' Only the first entry is described. An intHOPT of 0 means no class is placed
                ' there, so the tooltip shows only the cell's block mark of 90. Values below 29
                ' index Jugyo, and higher values index Sentaku.
                If .IntNKJH_AR(1).intHOPT = 0 Then
                    If Lesson(cc).iOPT.iNM(xp, yp) = 90 Then
                        ToolTip1.SetToolTip(Picture1, "科目禁制：ここから授業を配置できません")
                    Else
                        ToolTip1.SetToolTip(Picture1, "")
                    End If
                ElseIf .IntNKJH_AR(1).intHOPT < 29 Then
                    cNUM = .IntNKJH_AR(1).intNum
                    Tcd = Jugyo(cNUM).CRLT(0).intC
                    Rcd = Jugyo(cNUM).CRLT(0).intR
                    cc = Jugyo(cNUM).CRLT(0).intL
                    Tcd2 = Jugyo(cNUM).CRLT(0).intT
                    Rcd2 = 0
                    ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(Tcd2).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(Tcd).strName) & "、教室:" & Trim(Room(Rcd).strName) & kgak)
                Else
                    Rcd2 = .IntNKJH_AR(1).intNum
                    Tcd = Sentaku(Rcd2).CRLT(1).intC
                    Rcd = Sentaku(Rcd2).CRLT(1).intR
                    Tcd2 = Sentaku(Rcd2).CRLT(1).intT
                    TN = 0
                    'Tcd, Rcd が選んだクラスと異なる場合がある
                    For GcX = 1 To Sentaku(Rcd2).intCRLTMAX
                        If Mid(Sentaku(Rcd2).CRLT(GcX).jFlg, .IntNKJH_AR(1).intKnum, 1) = "○" And cc = Sentaku(Rcd2).CRLT(GcX).intL Then
                            Tcd = Sentaku(Rcd2).CRLT(GcX).intC
                            Rcd = Sentaku(Rcd2).CRLT(GcX).intR
                            cc = Sentaku(Rcd2).CRLT(GcX).intL
                            Tcd2 = Sentaku(Rcd2).CRLT(GcX).intT
                            Exit For
                        End If
                    Next
                    ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(Tcd2).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(Tcd).strName) & "、選択:" & Trim(Sentaku(Rcd2).strName) & "、教室:" & Trim(Room(Rcd).strName) & kgak)
                End If
            End With
        End If
        ob = False
    End Sub
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        ' A click does nothing while the lesson is locked, without a prior press, or before cell
        ' sizes exist.
        If Lockflg = 1 Then
            Exit Sub
        End If

        If DwnFlg = 0 Then
            Exit Sub
        End If
        If pXX = 0 Then
            Exit Sub
        End If
        If pYY = 0 Then
            Exit Sub
        End If

        ' DwnFlg is cleared for any button, but only the left button goes on to act.
        DwnFlg = 0
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            '左クリックの移動の場合
            Try
                Dim cc, yy As Integer
                Dim Tcd2 As Integer
                Dim GcX As Integer
                Dim cNum As Integer
                Dim xp, yp As Integer
                xp = Int(X / pXX) + 1
                yp = Int(Y / pYY) + 1
                If Not (xp <= gintDay AndAlso yp <= gintHour AndAlso xp > 0) Then
                    Exit Sub
                End If
                If Not (yp > 0) Then
                    Exit Sub
                End If

                ' In edit mode, a click toggles the cell's block mark. A cell holding 90 or 91 is
                ' restored to the gintKihon base value and redrawn with that code; any other value
                ' becomes 90 and is drawn with ClsO(33). A second click therefore undoes the
                ' first.
                If JyuFLG = 0 Then

                    ' The counters and sItteL run before the cell value is changed.
                    TesuCNT += 1
                    ItteCount += 1
                    Call sItteL(lNO)

                    Select Case Lesson(lNO).iOPT.iNM(xp, yp)
                        Case 90, 91
                            Lesson(lNO).iOPT.iNM(xp, yp) = gintKihon.iNM(xp, yp)
                            cNum = gintKihon.iNM(xp, yp)
                        Case Else
                            Lesson(lNO).iOPT.iNM(xp, yp) = 90
                            cNum = 33
                    End Select

                    'こちらでは色の変更は不要
                    Using g As Graphics = Graphics.FromImage(Picture1.Image)
                        Call PRcaMaker(ClsO(cNum), g, pXX * (xp - 1) + pXX * 0.05F, pYY * (yp - 1) + pYY * 0.05F, pX, pY)
                    End Using
                    Call Picture1.Refresh()
                    cc = lNO
                    ' Other windows are repainted only when gLessonAFLG is 1.
                    If gLessonAFLG = 1 Then
                        Call sfrmPaintALL()
                    End If
                Else
                    'クリックした授業を実行中の場合にのみ先生を表示させる'
                    With InLesson2020(lNO).DDHH(xp)(yp)
                        If .IntNumZero > 0 Then
                            If gintRENDO <> 1 Then
                                If MessageBox.Show(mdi2020.Instance, "クリックした授業の先生ウインドウを開きますか？", "表示の連動指定", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                                    For yy = 1 To .IntNumZero
                                        Select Case .IntNKJH_AR(yy).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                Tcd2 = Jugyo(.IntNKJH_AR(yy).intNum).CRLT(0).intT
                                                sTeachShow(Tcd2)
                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                cNum = .IntNKJH_AR(yy).intNum
                                                For GcX = 1 To Sentaku(cNum).intCRLTMAX
                                                    Tcd2 = Sentaku(cNum).CRLT(GcX).intT
                                                    sTeachShow(Tcd2)
                                                Next
                                        End Select
                                    Next
                                End If
                            End If
                            If gintRENDO = 1 Then
                                For yy = 1 To .IntNumZero
                                    Select Case .IntNKJH_AR(yy).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            Tcd2 = Jugyo(.IntNKJH_AR(yy).intNum).CRLT(0).intT
                                            sTeachShow(Tcd2)
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            cNum = .IntNKJH_AR(yy).intNum
                                            For GcX = 1 To Sentaku(cNum).intCRLTMAX
                                                Tcd2 = Sentaku(cNum).CRLT(GcX).intT
                                                sTeachShow(Tcd2)
                                            Next
                                    End Select
                                Next
                            End If
                        End If
                    End With
                End If
                ' DoEvents lets queued window messages run before the handler returns.
                Application.DoEvents()
            Catch ex As Exception
                ' Any failure during the click is shown to the user, and Picture1 is refreshed so
                ' it matches its image.
                MessageBox.Show(mdi2020.Instance, ex.Message, "エラー")
                Call Picture1.Refresh()
            End Try
        End If
    End Sub
End Class
