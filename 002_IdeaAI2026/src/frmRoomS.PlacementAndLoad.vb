' Loads the Room entry chosen by gintRNO into this form and handles the buttons that change that
' room's placed entries in the Sentaku and JUGYO arrays. The Load handler sets rNO, fills the text
' boxes, check boxes and radio buttons from Room(rNO), and splits Room(rNO).iLock into Lockflg and
' JyuFLG. Command7_Click then acts on every entry that fSMatch or fJMatch accepts, and repaints.
' comMODE_Click writes the packed iLock value back, which Load reads on the next open. The shared
' state is the global arrays, the counters, and the rNO index that all handlers rely on.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Math

Partial Public Class frmRoomS
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Re-entry guard for Command9_Click, set only while sItteModosi runs so a second click in that
    ''' time returns at once.
    ''' </summary>
    Dim pn As Boolean

#Region "Windows フォーム デザイナで生成されたコード "
	
	''' <summary>
	''' These text boxes get their KeyPress and Leave handlers in frmRoomS_Load, and AllLeave forces
	''' whichever one has focus to leave.
	''' </summary>
	Public WithEvents _txtName_0 As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents _txtName_1 As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents _txtName_2 As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents _Text1_0 As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents Text2 As IdeaAI2026.REMOVEcrlfTextBox
	Public WithEvents _Text1_2 As IdeaAI2026.REMOVEcrlfTextBox
#End Region 

    ''' <summary>
    ''' Index comes from the clicked button's Tag, and Load attaches this handler to _Command7_3
    ''' through _Command7_6. Values 3 and 4 move the HOPT value of placed slots by 10, 5 clears
    ''' unmasked slots, and 6 runs only the block after both loops. ST records slots kept because
    ''' their HOPT is at or above the threshold, and SY records slots kept because a mask applies;
    ''' together they pick the message at the end.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        '複写、貼付、クリア
        Dim Index As Integer = eventSender.Tag
        ' After Erase each array is Nothing, so the ReDim Preserve below allocates fresh arrays
        ' with default elements, indexed 0 to count+1.
        Erase gintSELClass
        Erase gintSELRoom
        Erase gintSELLesson
        Erase gintSELTeach

        System.Windows.Forms.Application.DoEvents()

        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)

        ' Rooms are not passed to sFILFLG: only index 0 and the current room rNO are set by hand
        ' just below.
        Call sFILFLG(gintSELClass, gintClass)
        Call sFILFLG(gintSELLesson, gintLesson)
        Call sFILFLG(gintSELTeach, gintTeach)

        gintSELRoom(0).iNum = 1 '改名へ対応
        gintSELRoom(rNO).FLG = 1

        ' The counters and the update flag are changed before sItteS and sItteJ are called, which
        ' is the order those calls receive them in.
        TesuCNT += 1 '２．３０を追加
        ItteCount += 1
        gintUpdateFlg = 1 '手直の為 追加
        Call sItteS(0) '２．３０
        Call sItteJ(0) '（１．８４）
        Dim ST As Integer = 0
        Dim SY As Integer = 0
        Dim j, CL, i, nn, jMatch, yp As Integer
        ' The loop bound is inclusive, so entries 0 through gintSJyugyo are tested; fSMatch
        ' returning 0 skips an entry whatever the Index.
        For j = 0 To gintSJyugyo
            jMatch = fSMatch(j)
            If jMatch <> 0 Then
                Select Case Index
                    Case 3 '授業設定へ
                        For i = 1 To Sentaku(j).numMAX
                            If Sentaku(j).intDnum(i) > 0 And Sentaku(j).intHnum(i) > 0 Then
                                ' A slot is raised only when both its day and hour are above 0.
                                ' Example: HOPT 25 becomes 35, while 38 becomes 48; anything at 39
                                ' or above is left alone.
                                If Sentaku(j).intNKJH(i).intHOPT < 39 Then
                                    Sentaku(j).intNKJH(i).intHOPT += 10
                                End If
                            End If
                        Next
                    Case 4 '手直へ
                        For i = 1 To Sentaku(j).numMAX
                            If Sentaku(j).intDnum(i) > 0 And Sentaku(j).intHnum(i) > 0 Then
                                ' The lowering side uses a strict greater-than. Example: 45
                                ' becomes 35, but 39 exactly stays at 39.
                                If Sentaku(j).intNKJH(i).intHOPT > 39 Then
                                    Sentaku(j).intNKJH(i).intHOPT -= 10
                                End If
                            End If
                        Next
                    Case 5
                        For i = 1 To Sentaku(j).numMAX
                            nn = 0
                            ' VB's And does not short-circuit, so iNM is indexed with this slot's
                            ' day and hour even when iNM(0,0) is 0. Those indices must therefore
                            ' be in range for every slot, including one already cleared to 0,0.
                            If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(Sentaku(j).intDnum(i), Sentaku(j).intHnum(i)) > 0 Then nn = 1
                            For yp = 1 To Sentaku(j).intCRLTMAX
                                If gintTeachMASK = 1 Then
                                    ' An entry's mask counts for slot i only when character i of
                                    ' its jFlg is "○". Example: with jFlg "○○" plus another mark,
                                    ' slot 3 ignores that entry's teacher mask.
                                    If Teach(Sentaku(j).CRLT(yp).intT).optMASK = 1 And Mid(Sentaku(j).CRLT(yp).jFlg, i, 1) = "○" Then nn = 1
                                End If
                                If gintClassMASK = 1 Then
                                    If Class_Renamed(Sentaku(j).CRLT(yp).intC).optMASK = 1 And Mid(Sentaku(j).CRLT(yp).jFlg, i, 1) = "○" Then nn = 1
                                End If
                                If gintLessonMASK = 1 Then
                                    If Lesson(Sentaku(j).CRLT(yp).intL).optMASK = 1 And Mid(Sentaku(j).CRLT(yp).jFlg, i, 1) = "○" Then nn = 1
                                End If
                            Next
                            ' An unmasked slot with HOPT below 39 has its day and hour zeroed; an
                            ' unmasked slot at 39 or above is kept and sets ST. Any masked slot is
                            ' kept and sets SY.
                            If nn = 0 Then
                                If Sentaku(j).intNKJH(i).intHOPT < 39 Then
                                    Sentaku(j).intDnum(i) = 0
                                    Sentaku(j).intHnum(i) = 0
                                Else
                                    ST = 1
                                End If
                            Else
                                SY = 1
                            End If
                        Next
                    Case 6 '時間割へ
                End Select
            End If
        Next
        For CL = 0 To gintJyugyo
            jMatch = fJMatch(CL)
            If jMatch <> 0 Then
                Select Case Index
                    Case 3 '授業設定へ
                        ' JUGYO uses a threshold of 19 where Sentaku uses 39. Example: HOPT 12
                        ' becomes 22 here, and Index 4 turns 22 back into 12.
                        For i = 1 To JUGYO(CL).numMAX
                            If JUGYO(CL).intDnum(i) > 0 And JUGYO(CL).intHnum(i) > 0 Then
                                If JUGYO(CL).intNKJH(i).intHOPT < 19 Then
                                    JUGYO(CL).intNKJH(i).intHOPT += 10
                                End If
                            End If
                        Next
                    Case 4 '手直へ
                        For i = 1 To JUGYO(CL).numMAX
                            If JUGYO(CL).intDnum(i) > 0 And JUGYO(CL).intHnum(i) > 0 Then
                                If JUGYO(CL).intNKJH(i).intHOPT > 19 Then
                                    JUGYO(CL).intNKJH(i).intHOPT -= 10
                                End If
                            End If
                        Next
                    Case 5
                        For i = 1 To JUGYO(CL).numMAX
                            nn = 0
                            ' Unlike the Sentaku branch, the teacher, class and lesson masks here
                            ' are read only from CRLT(0), with no per-slot jFlg test.
                            If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(JUGYO(CL).intDnum(i), JUGYO(CL).intHnum(i)) > 0 Then nn = 1
                            If gintTeachMASK = 1 Then
                                If Teach(JUGYO(CL).CRLT(0).intT).optMASK = 1 Then nn = 1
                            End If
                            If gintClassMASK = 1 Then
                                If Class_Renamed(JUGYO(CL).CRLT(0).intC).optMASK = 1 Then nn = 1
                            End If
                            If gintLessonMASK = 1 Then
                                If Lesson(JUGYO(CL).CRLT(0).intL).optMASK = 1 Then nn = 1
                            End If
                            If nn = 0 Then
                                If JUGYO(CL).intNKJH(i).intHOPT < 19 Then
                                    JUGYO(CL).intDnum(i) = 0
                                    JUGYO(CL).intHnum(i) = 0
                                Else
                                    ST = 1
                                End If
                            Else
                                SY = 1
                            End If
                        Next
                    Case 6 '時間割へ
                End Select
            End If
        Next
        ' Index 6 leaves both loops without changes. gstrGoTitle and gintShiteFLG are set only for
        ' the duration of fTuduki(0), and gintDAME is zeroed afterwards, which also lifts the
        ' block in Command9_Click.
        If Index = 6 Then
            Call TenaTBLMake()
            gstrGoTitle = Trim(Room(rNO).strName) & "の"
            gintShiteFLG = 1
            Call fTuduki(0)
            gstrGoTitle = ""
            gintShiteFLG = 0
            gintDAME = 0
            mdi2020.Instance.MainMenu1.Enabled = True

        End If

        Call sJSSETALL(False)
        'プレビューを一度だけにする
        Call frmRoomS_Paint(Me)
        'プレビューを最小にした時に選択ボタンの結果がプレビューに反映されない
        If Not PreventDoublePainted Then
            ' The flag is held True across sfrmPaintALLnMe so that any re-entry into this block
            ' during that call skips the second full repaint.
            PreventDoublePainted = True
            Call sfrmPaintALLnMe(Me, False)  '１．８１
            PreventDoublePainted = False
        End If
        ' The three branches cover every nonzero pair. Example: ST=1 with SY=0 reports only kept
        ' fixed slots, and ST=0 with SY=0 shows nothing.
        If ST = 1 And SY = 0 Then
            MessageBox.Show(mdi2020.Instance, "確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい", "確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf ST = 1 And SY = 1 Then
            MessageBox.Show(mdi2020.Instance, "マスクされた授業や確定授業は駒はずしできませんでした。マスクを無効にし、確定授業は通常授業に変えてから作業して下さい", "マスクが有効で確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf ST = 0 And SY = 1 Then
            MessageBox.Show(mdi2020.Instance, "マスクされた授業は駒はずしできませんでした。オプションのマスクを無効にしてから作業して下さい", "マスクが有効です", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Me.BringToFront()
        System.Windows.Forms.Application.DoEvents()

	End Sub
	
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        '手直し参照へ
        If pn = True Then Exit Sub
        ' Returns while gintDAME is positive; Command7_Click with Index 6 resets it to 0.
        If gintDAME > 0 Then Exit Sub
        pn = True
        Call sItteModosi(True)
        pn = False
    End Sub
	
	Private Sub comMODE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMODE.Click
		' Toggles Lockflg and stores it packed with JyuFLG as Lockflg*10+JyuFLG. Example: Lockflg
		' 1 and JyuFLG 1 give iLock 11, which Load splits back into 1 and 1.
		If Lockflg = 0 Then
            Lockflg = 1
            comMODE.Text = "全て表示"
            Room(rNO).iLock = Lockflg * 10 + JyuFLG
        Else
            Lockflg = 0
            comMODE.Text = "上部を隠す"
            Room(rNO).iLock = Lockflg * 10 + JyuFLG
        End If


        Call frmRoomS_Paint(Me)
    End Sub

    Public Sub frmRoomS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        ' Val gives 0 for text that is not numeric, so a blank or bad label closes the form, as
        ' does any number above gintRoom.
        rNO = Val(lblRoom.Text)
        If rNO = 0 Or rNO > gintRoom Then
            Me.Close()
            Return
        End If
    End Sub
    ''' <summary>
    ''' Attached in Load through MouseUpComplete, and active only while GintMoveWithXButtonWheel is
    ''' above 0. XButton1 triggers Command5_Click and XButton2 triggers Command4_Click, after
    ''' AllLeave has made the focused text box run its Leave handling.
    ''' </summary>
    Private Sub XButton_Click(sender As Object, e As MouseEventArgs)
        If GintMoveWithXButtonWheel > 0 Then
            If e.Button = MouseButtons.XButton1 Then
                Call AllLeave()
                Call Command5_Click(Command5, New System.EventArgs())
            ElseIf e.Button = MouseButtons.XButton2 Then
                Call AllLeave()
                Call Command4_Click(Command4, New System.EventArgs())
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only a box that has focus is forced to leave, so at most the one being edited is affected.
    ''' </summary>
    Private Sub AllLeave()
        If _txtName_0.Focused Then _txtName_0.ForceLeave()
        If _txtName_1.Focused Then _txtName_1.ForceLeave()
        If _txtName_2.Focused Then _txtName_2.ForceLeave()
        If _Text1_0.Focused Then _Text1_0.ForceLeave()
        If _Text1_2.Focused Then _Text1_2.ForceLeave()
        If Text2.Focused Then Text2.ForceLeave()

    End Sub

    Private Sub frmRoomS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call MouseUpComplete(Me, New MouseEventHandler(AddressOf XButton_Click))
        ' Each RemoveHandler comes before its AddHandler, so every handler stays attached exactly
        ' once even if Load runs again; removing a handler that is not attached does nothing.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click

        RemoveHandler _Command7_3.Click, AddressOf Command7_Click
        RemoveHandler _Command7_4.Click, AddressOf Command7_Click
        RemoveHandler _Command7_5.Click, AddressOf Command7_Click
        RemoveHandler _Command7_6.Click, AddressOf Command7_Click
        AddHandler _Command7_3.Click, AddressOf Command7_Click
        AddHandler _Command7_4.Click, AddressOf Command7_Click
        AddHandler _Command7_5.Click, AddressOf Command7_Click
        AddHandler _Command7_6.Click, AddressOf Command7_Click

        RemoveHandler _txtName_0.KeyPress, AddressOf txtName_KeyPress
        RemoveHandler _txtName_1.KeyPress, AddressOf txtName_KeyPress
        RemoveHandler _txtName_2.KeyPress, AddressOf txtName_KeyPress
        AddHandler _txtName_0.KeyPress, AddressOf txtName_KeyPress
        AddHandler _txtName_1.KeyPress, AddressOf txtName_KeyPress
        AddHandler _txtName_2.KeyPress, AddressOf txtName_KeyPress
        RemoveHandler _txtName_0.Leave, AddressOf txtName_Leave
        RemoveHandler _txtName_1.Leave, AddressOf txtName_Leave
        RemoveHandler _txtName_2.Leave, AddressOf txtName_Leave
        AddHandler _txtName_0.Leave, AddressOf txtName_Leave
        AddHandler _txtName_1.Leave, AddressOf txtName_Leave
        AddHandler _txtName_2.Leave, AddressOf txtName_Leave

        RemoveHandler _Text1_0.KeyPress, AddressOf Text1_KeyPress
        RemoveHandler _Text1_2.KeyPress, AddressOf Text1_KeyPress
        AddHandler _Text1_0.KeyPress, AddressOf Text1_KeyPress
        AddHandler _Text1_2.KeyPress, AddressOf Text1_KeyPress
        RemoveHandler _Text1_0.Leave, AddressOf Text1_Leave
        RemoveHandler _Text1_2.Leave, AddressOf Text1_Leave
        AddHandler _Text1_0.Leave, AddressOf Text1_Leave
        AddHandler _Text1_2.Leave, AddressOf Text1_Leave

        ' The form stays disabled from here until the guide and picture setup near the end are
        ' done.
        Me.Enabled = False ''２．９６
        rNO = gintRNO
        lblRoom.Text = CStr(rNO)
        gintUpdateFlg = 1 ''附箋のため入れた
        iMBDown = 0

        ' Room colours apply only when gintRColorFlg is above 0. A stored lngColor of 0 leaves
        ' Picture3 at the system control colour instead of the colour that FromOle would give for
        ' 0.
        If gintRColorFlg > 0 Then
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            Command6.Enabled = True
            If Room(rNO).lngColor = 0 Then
                Picture3.BackColor = System.Drawing.SystemColors.Control
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            End If
        Else
            _txtName_0.ForeColor = System.Drawing.Color.Black
            _txtName_1.ForeColor = System.Drawing.Color.Black
            _txtName_2.ForeColor = System.Drawing.Color.Black
            Command6.Enabled = False
            Picture3.BackColor = System.Drawing.SystemColors.Control

        End If
        _txtName_0.Text = Trim(Room(rNO).strName)
        _txtName_1.Text = Trim(Room(rNO).strName1)
        _txtName_2.Text = Trim(Room(rNO).strName2)

        'この順序が重要 ↓
        CheckB_NoGakkouRenzoku.Enabled = False
        CheckB_NoGakkouRenzoku.CheckState = IntState(Room(rNO).intNoGakkouRenzoku)
        CheckB_NoGakkouRenzoku.Enabled = True
        CheckB_NoGakunenRenzoku.Enabled = False
        CheckB_NoGakunenRenzoku.CheckState = IntState(Room(rNO).intNoGakunenRenzoku)
        CheckB_NoGakunenRenzoku.Enabled = True
        CheckB_RNoGakkouTime.Enabled = False
        CheckB_RNoGakkouTime.CheckState = IntState(Room(rNO).intRNoGakkouTime)
        CheckB_RNoGakkouTime.Enabled = True
        CheckB_RNoGakunenTime.Enabled = False
        CheckB_RNoGakunenTime.CheckState = IntState(Room(rNO).intRNoGakunenTime)
        CheckB_RNoGakunenTime.Enabled = True
        ' Only the size of the stored value picks the radio button (0 clears both, 1 checks Diff,
        ' 2 checks Same). The sign then decides the panel below, so -1 checks Diff but leaves the
        ' panel disabled.
        Select Case Math.Abs(Room(rNO).intRNoGakkouTime)
            Case 0
                RadioB_GNoDiffGakkouTime.Enabled = False
                RadioB_GNoDiffGakkouTime.Checked = False
                RadioB_GNoDiffGakkouTime.Enabled = True
                RadioB_GNoSameGakkouTime.Enabled = False
                RadioB_GNoSameGakkouTime.Checked = False
                RadioB_GNoSameGakkouTime.Enabled = True
            Case 1
                RadioB_GNoDiffGakkouTime.Enabled = False
                RadioB_GNoDiffGakkouTime.Checked = True
                RadioB_GNoDiffGakkouTime.Enabled = True
            Case 2
                RadioB_GNoSameGakkouTime.Enabled = False
                RadioB_GNoSameGakkouTime.Checked = True
                RadioB_GNoSameGakkouTime.Enabled = True
        End Select
        Select Case Math.Abs(Room(rNO).intRNoGakunenTime)
            Case 0
                RadioB_NoDiffGakunenTime.Enabled = False
                RadioB_NoDiffGakunenTime.Checked = False
                RadioB_NoDiffGakunenTime.Enabled = True
                RadioB_NoSameGakunenTime.Enabled = False
                RadioB_NoSameGakunenTime.Checked = False
                RadioB_NoSameGakunenTime.Enabled = True
            Case 1
                RadioB_NoDiffGakunenTime.Enabled = False
                RadioB_NoDiffGakunenTime.Checked = True
                RadioB_NoDiffGakunenTime.Enabled = True
            Case 2
                RadioB_NoSameGakunenTime.Enabled = False
                RadioB_NoSameGakunenTime.Checked = True
                RadioB_NoSameGakunenTime.Enabled = True
        End Select
        'おそらく、パネル内を触ったときenabled = false の効果でRNOの値がおかしくなることがあるだろう
        If Room(rNO).intRNoGakunenTime > 0 Then
            PanelNoGakunenTime.Enabled = True
        Else
            PanelNoGakunenTime.Enabled = False
        End If
        If Room(rNO).intRNoGakkouTime > 0 Then
            PanelNoGakkouTime.Enabled = True
        Else
            PanelNoGakkouTime.Enabled = False
        End If

        ' Reverses the packing in comMODE_Click. Example: iLock 10 gives Lockflg 1 and JyuFLG 0.
        Lockflg = Int(Room(rNO).iLock / 10)
        JyuFLG = Room(rNO).iLock Mod 10

        Me.Text = "教室(施設)の詳細（" & Trim(Room(rNO).strName) & ")"

        _Text1_0.Text = Trim(Room(rNO).strZoku3)
        _Text1_2.Text = Trim(Room(rNO).strZoku2)
        Text2.Text = CStr(Room(rNO).intLEN) 'ここがロードイベントCMDで条件で発生してる

        ' The font size is the smaller of a width-based and a height-based fit. Example: width
        ' 400, 5 days gives about 14.29; height 300, 6 hours gives about 14.87; so 14.29 is kept
        ' and fonSZW is 15.29.
        fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then _
        fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
        fonSZW = fonSZ + 1

        If ViewSYPic < (5050 / GSngSysFntHRatio) Then ViewSYPic = (5050 / GSngSysFntHRatio)
        ' The size is 1/15 of the view values. With GSngSysFntHRatio 1, the minimum height 5050
        ' gives 337 pixels.
        If ViewSXPic < (5640 / GSngSysFntHRatio) Then ViewSXPic = (5640 / GSngSysFntHRatio)
        ' Multiplying by 0.0666… divides the view values by 15. At the minimum width 5640 with
        ' ratio 1, this gives 376 pixels.
        Me.Size = New System.Drawing.Size(CInt(0.06666666666666667 * ViewSXPic), CInt(0.06666666666666667 * ViewSYPic))

        PicJ.Height = Picture1.Height

        PicY.Width = Picture1.Width
        ' When neither array has entries, Command2 is disabled and JyuFLG is forced to 0 for this
        ' session. Room(rNO).iLock itself is not rewritten here.
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            Command2.Enabled = True
        Else
            Command2.Enabled = False
            JyuFLG = 0
        End If

        If JyuFLG = 1 Then
            Command2.Text = "設定へ"
            Frame2.Visible = False
            Frame3.Visible = True
        Else
            Command2.Text = "手直しへ"
            Frame3.Visible = False
        End If
        ' Lockflg 1 hides the tab control and both frames, overriding the JyuFLG choice made just
        ' above.
        If Lockflg = 1 Then
            TabControl1.Visible = False
            comMODE.Text = "全て表示"
            Frame2.Visible = False
            Frame3.Visible = False
        Else
            TabControl1.Visible = True
            comMODE.Text = "上部を隠す"
            If JyuFLG = 0 Then Frame2.Visible = True
        End If

        Call sComb2Set(Combo2, Room(rNO).strZoku1) '中になげた

        Call Picture2_Paint(_Picture2_0)
        Call Picture2_Paint(_Picture2_1)
        Me.Enabled = True ''２．９６
        ' The guide is shown only while MESfrmRoomS is 0. The branch for a room whose trimmed name
        ' equals the literal here does not set MESfrmRoomS, so that guide appears again on every
        ' load; the other two branches set it to 1, so they appear once.
        If MESfrmRoomS = 0 Then
            If Trim(Room(rNO).strName) = "新規" Then
                gstrGuideMES(1) = "名称や略称を編集します。下の時間割表示部分をクリックして授業可／不可を変更します。" & vbCr & vbCr & "[次へ]ボタンをクリックすると一つ先に進みます"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
            Else
                If JyuFLG = 1 Then
                    gstrGuideMES(1) = "同時収容数までの授業が同じ時間に配置出来ます"
                    gintGuideFLG = 1
                    frmAutoReport.Instance.Visible = True
                    gintGuideNum = 0
                    MESfrmRoomS = 1
                Else
                    '２余った科目か判断必要
                    gstrGuideMES(1) = "[複写]ボタンで授業可／不可の設定を記憶して、べつの教室で貼り付けて設定できます。" & vbCr & vbCr & "授業不可はこの時限の授業の配置を制限します"
                    gintGuideFLG = 1
                    frmAutoReport.Instance.Visible = True
                    gintGuideNum = 0
                    MESfrmRoomS = 1
                End If
            End If
        End If
        ' sFin is set before the final paint, so this paint is the first that runs with the flag
        ' True.
        sFin = True ''１．４０
        Call frmRoomS_Paint(Me)
    End Sub


End Class
