' Implements the lesson detail form: loading one lesson's settings into its controls, changing its
' display colour, hiding or showing the upper panel, and running bulk placement operations with
' mouse side-button navigation. Load reads the lesson chosen by gintLNO into lNO, packs and
' unpacks Lesson(lNO).iLock into Lockflg and JyuFLG, and wires the shared handlers that the other
' event methods depend on. Command7_Click marks only this lesson as selected, records an undo step
' and walks the Sentaku and JUGYO placement tables to raise, lower or remove its placed slots, or
' to hand off to fTuduki. Command6_Click and comMODE_Click write back into Lesson(lNO) and
' repaint. Most state lives in shared globals such as lNO, TesuCNT, ItteCount and gintUpdateFlg.
Option Strict Off
Option Explicit On
Partial Public Class frmLessonS
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで生成されたコード "

    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents Check2DayWKEND As System.Windows.Forms.CheckBox
    Public WithEvents CheckCareAFTN As System.Windows.Forms.CheckBox
    Public WithEvents Check2PDEach As System.Windows.Forms.CheckBox
    Public WithEvents CheckBSpecialP As System.Windows.Forms.CheckBox
    Public WithEvents Check2DayOnly2 As System.Windows.Forms.CheckBox
    Public WithEvents _OptGaku_0 As System.Windows.Forms.RadioButton
#End Region 

    ''' <summary>
    ''' Changes the current lesson's colour. comColorSetl is given a copy of the colour and the
    ''' result is compared with the stored value, so the step counters and the sItteL undo record
    ''' change only when the colour really changed. sItteL runs before the new colour is stored, so
    ''' it still sees the old Lesson(lNO).lngColor.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Dim Index As Integer
        Dim lngC As Integer

        lngC = Lesson(lNO).lngColor
        Call comColorSetl(lngC)
        If lngC <> Lesson(lNO).lngColor Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            Call sItteL(lNO)
            Lesson(lNO).lngColor = lngC
        End If
        ' The three name boxes and Picture3 are refreshed even when nothing changed. A stored
        ' colour of 0 is shown as the system control colour rather than black.
        _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
        _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
        _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
        If Lesson(lNO).lngColor = 0 Then
            Picture3.BackColor = System.Drawing.SystemColors.Control
        Else
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
        End If
        Index = lNO
        ' The lesson overview form is repainted for this lesson's picture only while gLessonAFLG
        ' is 1.
        If gLessonAFLG = 1 Then frmLessonA.Instance.Picture1_Paint(frmLessonA.Instance.Picture1(lNO))
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Shared handler for the _Command7_3 to _Command7_6 buttons, wired in Load because this method
    ''' has no Handles clause. The button's Tag picks the operation: 3 raises, 4 lowers and 5
    ''' removes this lesson's slots; 6 changes no slots and instead runs the fTuduki pass. Tag is
    ''' read late-bound, which Option Strict Off allows.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Dim mNSelect As Integer
		Dim l As Integer
		Dim intSUM As Integer

		mNSelect = eventSender.Tag

		' The selection arrays are discarded and rebuilt with one slot more than each count, so no
		' flag survives from an earlier selection. ReDim Preserve on an array set to Nothing
		' simply creates a new one.
		gintSELClass = Nothing
		gintSELRoom = Nothing
		gintSELLesson = Nothing
		gintSELTeach = Nothing

		Call System.Windows.Forms.Application.DoEvents()
        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)


        sFILFLG(gintSELClass, gintClass)
        sFILFLG(gintSELRoom, gintRoom)
        sFILFLG(gintSELTeach, gintTeach)

        ' Only the current lesson is marked in the lesson selection, with slot 0 acting as the
        ' count of selected lessons. Classes, rooms and teachers are filled by sFILFLG instead.
        gintSELLesson(0).iNum = 1
        gintSELLesson(lNO).FLG = 1

        ' The step counters and update flag are bumped and sItteS and sItteJ record the state
        ' before any slot is modified, so the whole button press can be undone as one step.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteS(0)
        Call sItteJ(0)
        Dim i As Integer
        Dim l2 As Integer
        ' ss is set when a slot could not be removed because its intHOPT is at or above the fixed
        ' threshold; JSS is set when a mask blocked the removal. Both persist across all rows and
        ' pick the single message shown at the end.
        Dim ss As Integer = 0
        Dim JSS As Integer = 0

        ' Sentaku rows use 39 as the threshold and JUGYO rows use 19. Only rows for which fSMatch
        ' or fJMatch is true are touched.
        For l = 0 To gintSJyugyo
            If fSMatch(l) <> False Then
                Select Case mNSelect
                    Case 3
                        With Sentaku(l)
                            For l2 = 1 To .numMAX
                                ' Only placed slots, with both day and hour above 0, are raised.
                                If .intDnum(l2) > 0 And .intHnum(l2) > 0 Then
                                    ' Adds 10 only below 39. For example 25 becomes 35 and 35
                                    ' becomes 45, while 45 is left as it is. A value of exactly 39
                                    ' is never moved by either button.
                                    If .intNKJH(l2).intHOPT < 39 Then
                                        .intNKJH(l2).intHOPT = .intNKJH(l2).intHOPT + 10
                                    End If
                                End If
                            Next l2
                        End With
                    Case 4
                        With Sentaku(l)
                            For l2 = 1 To .numMAX
                                If .intDnum(l2) > 0 And .intHnum(l2) > 0 Then
                                    ' The inverse of case 3: 45 becomes 35 and 35 is left as it
                                    ' is.
                                    If .intNKJH(l2).intHOPT > 39 Then
                                        .intNKJH(l2).intHOPT = .intNKJH(l2).intHOPT - 10
                                    End If
                                End If
                            Next l2
                        End With
                    Case 5
                        With Sentaku(l)
                            ' Case 5 tests every slot, placed or not, and has no separate check
                            ' that day and hour are above 0. intSUM becomes 1 if any mask applies
                            ' to the slot.
                            For l2 = 1 To .numMAX
                                intSUM = 0
                                ' The global time mask counts only when its (0, 0) cell is
                                ' non-zero, acting as an on switch, and the cell for this slot's
                                ' day and hour is positive.
                                If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(.intDnum(l2), .intHnum(l2)) > 0 Then intSUM = 1
                                ' A teacher, class or lesson mask blocks the slot only when that
                                ' entity has optMASK 1 and character l2 of the link's jFlg string
                                ' is "○", so each link is tested for this slot position alone.
                                For i = 1 To .intCRLTMAX
                                    If gintTeachMASK = 1 Then
                                        If Teach(.CRLT(i).intT).optMASK = 1 And Mid$(CType(.CRLT(i).jFlg, String), l2, 1) = "○" Then intSUM = 1
                                    End If
                                    If gintClassMASK = 1 Then
                                        If Class_Renamed(.CRLT(i).intC).optMASK = 1 And Mid$(CType(.CRLT(i).jFlg, String), l2, 1) = "○" Then intSUM = 1
                                    End If
                                    If gintLessonMASK = 1 Then
                                        If Lesson(.CRLT(i).intL).optMASK = 1 And Mid$(CType(.CRLT(i).jFlg, String), l2, 1) = "○" Then intSUM = 1
                                    End If
                                Next i
                                ' An unmasked slot below 39 is removed by zeroing its day and
                                ' hour. One at 39 or above stays and sets ss. A masked slot stays
                                ' and sets JSS.
                                If intSUM = 0 Then
                                    If .intNKJH(l2).intHOPT < 39 Then
                                        .intDnum(l2) = 0
                                        .intHnum(l2) = 0
                                    Else
                                        ss = 1
                                    End If
                                Else
                                    JSS = 1
                                End If
                            Next l2
                        End With
                    Case 6
                End Select
            End If
        Next l
        For l = 0 To gintJyugyo
            If fJMatch(l) Then
                Select Case mNSelect
                    Case 3
                        With JUGYO(l)
                            For l2 = 1 To .numMAX
                                If .intDnum(l2) > 0 And .intHnum(l2) > 0 Then
                                    If .intNKJH(l2).intHOPT < 19 Then
                                        .intNKJH(l2).intHOPT = .intNKJH(l2).intHOPT + 10
                                    End If
                                End If
                            Next l2
                        End With
                    Case 4
                        With JUGYO(l)
                            For l2 = 1 To .numMAX
                                If .intDnum(l2) > 0 And .intHnum(l2) > 0 Then
                                    If .intNKJH(l2).intHOPT > 19 Then
                                        .intNKJH(l2).intHOPT = .intNKJH(l2).intHOPT - 10
                                    End If
                                End If
                            Next l2
                        End With
                    Case 5
                        With JUGYO(l)
                            For l2 = 1 To .numMAX
                                intSUM = 0
                                ' JUGYO rows check only their first link, CRLT(0), and ignore
                                ' jFlg, so any entity mask blocks every slot of the row.
                                If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(.intDnum(l2), .intHnum(l2)) > 0 Then intSUM = 1
                                If gintTeachMASK = 1 Then
                                    If Teach(.CRLT(0).intT).optMASK = 1 Then intSUM = 1
                                End If
                                If gintClassMASK = 1 Then
                                    If Class_Renamed(.CRLT(0).intC).optMASK = 1 Then intSUM = 1
                                End If
                                If gintLessonMASK = 1 Then
                                    If Lesson(.CRLT(0).intL).optMASK = 1 Then intSUM = 1
                                End If
                                If intSUM = 0 Then
                                    If .intNKJH(l2).intHOPT < 19 Then
                                        .intDnum(l2) = 0
                                        .intHnum(l2) = 0
                                    Else
                                        ss = 1
                                    End If
                                Else
                                    JSS = 1
                                End If
                            Next l2
                        End With
                    Case 6
                End Select
            End If
        Next


        ' For button 6, the title prefix and gintShiteFLG are set only around the fTuduki call and
        ' cleared right after. gintDAME is then reset and the main menu re-enabled.
        If mNSelect = 6 Then
            Call TenaTBLMake()
            gstrGoTitle = Trim(Lesson(lNO).strName) & "の"
            gintShiteFLG = 1
            Call fTuduki(0)
            gstrGoTitle = ""
            gintShiteFLG = 0
            gintDAME = 0
            mdi2020.Instance.MainMenu1.Enabled = True
        End If

        ' Tables and all forms are refreshed once after every row has been processed, not per row.
        Call sJSSETALL(False)
        Call sfrmPaintALL()

        ' Only ss gives the fixed-lesson message, both give the combined message, and only JSS
        ' gives the mask message. If neither is set, nothing is shown.
        If ss = 1 And JSS = 0 Then
            MessageBox.Show(mdi2020.Instance, "確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい", "確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf ss = 1 And JSS = 1 Then
            MessageBox.Show(mdi2020.Instance, "マスクされた授業や確定授業は駒はずしできませんでした。マスクを無効にし、確定授業は通常授業に変えてから作業して下さい", "マスクが有効で確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf ss = 0 And JSS = 1 Then
            MessageBox.Show(mdi2020.Instance, "マスクされた授業は駒はずしできませんでした。オプションのマスクを無効にしてから作業して下さい", "マスクが有効です", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Me.BringToFront()
        System.Windows.Forms.Application.DoEvents()
	End Sub
    ''' <summary>
    ''' Undo button. The Static flag stops re-entry while sItteModosi is still running, for example
    ''' from DoEvents inside it. Nothing happens while gintDAME is above 0.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Static CSelFlg As Boolean
        If CSelFlg = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub '致命的エラー
        CSelFlg = True
        Call sItteModosi(True)
        CSelFlg = False
    End Sub
    ''' <summary>
    ''' Toggles hiding the upper part of the form. iLock stores the lock flag in the tens digit and
    ''' JyuFLG in the units digit. For example, locking with JyuFLG 1 stores 11, which Load decodes
    ''' as Int(11 / 10) = 1 and 11 Mod 10 = 1.
    ''' </summary>
    Private Sub comMODE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMODE.Click

        If Lockflg = 0 Then
            Lockflg = 1
            Lesson(lNO).iLock = Lockflg * 10 + JyuFLG
            comMODE.Text = "全て表示"
            TabControl1.Visible = False
        Else
            Lockflg = 0
            Lesson(lNO).iLock = Lockflg * 10 + JyuFLG
            comMODE.Text = "上部を隠す"
            TabControl1.Visible = True
            ' Unhiding restores Frame2 only in settings mode (JyuFLG 0). In the other mode Frame2
            ' stays as Load left it.
            If JyuFLG = 0 Then Frame2.Visible = True
        End If
        frmLessonS_Paint(Me)

    End Sub
    ''' <summary>
    ''' Re-reads the lesson number from the label. Val gives 0 for non-numeric text, so a blank
    ''' label or a number past gintLesson closes the form.
    ''' </summary>
    Public Sub frmLessonS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        lNO = CInt(Val(lblLesson.Text))
        If lNO = 0 Or lNO > gintLesson Then Me.Close()
    End Sub
    ''' <summary>
    ''' With the side-button option on, XButton1 acts like Command5 and XButton2 like Command4. Any
    ''' focused editor is made to leave first.
    ''' </summary>
    Private Sub XButton_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If GintMoveWithXButtonWheel > 0 Then
            If e.Button = Windows.Forms.MouseButtons.XButton1 Then
                Call AllLeave()
                Command5_Click(Command5, New EventArgs())
            ElseIf e.Button = Windows.Forms.MouseButtons.XButton2 Then
                Call AllLeave()
                Command4_Click(Command4, New EventArgs())
            End If
        End If
    End Sub
    ''' <summary>
    ''' Calls ForceLeave on whichever of these editors has focus, so that it runs before the Command
    ''' handlers move on.
    ''' </summary>
    Private Sub AllLeave()
        If _txtName_0.Focused Then _txtName_0.ForceLeave()
        If _txtName_1.Focused Then _txtName_1.ForceLeave()
        If _txtName_2.Focused Then _txtName_2.ForceLeave()
        If _Text1_2.Focused Then _Text1_2.ForceLeave()
        If TextB_2PD_N.Focused Then TextB_2PD_N.ForceLeave()
    End Sub
    Private Sub frmLessonS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Each handler is removed before it is added. RemoveHandler is a no-op when nothing is
        ' attached, so the pair leaves exactly one subscription even if Load runs again on the
        ' same instance.
        Call FandS.MouseUpComplete(Me, AddressOf XButton_Click)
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
        RemoveHandler _Command7_3.Click, AddressOf Command7_Click
        RemoveHandler _Command7_4.Click, AddressOf Command7_Click
        RemoveHandler _Command7_5.Click, AddressOf Command7_Click
        RemoveHandler _Command7_6.Click, AddressOf Command7_Click
        AddHandler _Command7_3.Click, AddressOf Command7_Click
        AddHandler _Command7_4.Click, AddressOf Command7_Click
        AddHandler _Command7_5.Click, AddressOf Command7_Click
        AddHandler _Command7_6.Click, AddressOf Command7_Click
        RemoveHandler _OptGaku_0.CheckedChanged, AddressOf OptGaku_CheckedChanged
        RemoveHandler _OptGaku_1.CheckedChanged, AddressOf OptGaku_CheckedChanged
        RemoveHandler _OptGaku_2.CheckedChanged, AddressOf OptGaku_CheckedChanged
        RemoveHandler _OptGaku_3.CheckedChanged, AddressOf OptGaku_CheckedChanged
        RemoveHandler _OptGaku_4.CheckedChanged, AddressOf OptGaku_CheckedChanged
        RemoveHandler _OptGaku_5.CheckedChanged, AddressOf OptGaku_CheckedChanged
        RemoveHandler _OptGaku_6.CheckedChanged, AddressOf OptGaku_CheckedChanged
        AddHandler _OptGaku_0.CheckedChanged, AddressOf OptGaku_CheckedChanged
        AddHandler _OptGaku_1.CheckedChanged, AddressOf OptGaku_CheckedChanged
        AddHandler _OptGaku_2.CheckedChanged, AddressOf OptGaku_CheckedChanged
        AddHandler _OptGaku_3.CheckedChanged, AddressOf OptGaku_CheckedChanged
        AddHandler _OptGaku_4.CheckedChanged, AddressOf OptGaku_CheckedChanged
        AddHandler _OptGaku_5.CheckedChanged, AddressOf OptGaku_CheckedChanged
        AddHandler _OptGaku_6.CheckedChanged, AddressOf OptGaku_CheckedChanged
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

        ' The form stays disabled while its controls are filled and is re-enabled near the end,
        ' after the Picture2 paints.
        Me.Enabled = False
        gintUpdateFlg = 1
        lNO = gintLNO
        lblLesson.Text = CStr(lNO)
        iMBDown = 0

        ' When gintOBIFLG is above 0, Check2PerDay is relabelled for the interval setting and the
        ' per-day options are hidden. Otherwise they are shown.
        If gintOBIFLG > 0 Then
            Check2PerDay.Text = "帯で指定された間隔より短い間隔でも配置"
            ToolTip1.SetToolTip(Check2PerDay, "帯で指定された間隔より短い間隔でも配置可能にします")
            Check2DayRun.Visible = False
            Check2DayWKEND.Visible = False
            Check2DayOnly2.Visible = False
            Check4.Visible = False
            Check2PDEach.Visible = False
            Panel2PDEach.Visible = False
            CheckCareAFTN.Visible = False
        Else
            Check2PerDay.Text = "１日に２度授業しない指定でも1日複数配置(複数可)"
            ToolTip1.SetToolTip(Check2PerDay, "全体オプションで同じ授業を一日に二度授業しない場合でも、複数配置可能にします")
            Check2DayRun.Visible = True
            Check2DayWKEND.Visible = True
            Check2DayOnly2.Visible = True
            Check4.Visible = True
            Check2PDEach.Visible = True
            Panel2PDEach.Visible = True
            CheckCareAFTN.Visible = True
        End If

        ' Lesson colours are applied only when gintLColorFlg is above 0. Otherwise the names are
        ' black and the colour button is disabled.
        If gintLColorFlg > 0 Then
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
            Command6.Enabled = True
            If Lesson(lNO).lngColor = 0 Then
                Picture3.BackColor = System.Drawing.SystemColors.Control
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
            End If
        Else
            _txtName_0.ForeColor = System.Drawing.Color.Black
            _txtName_1.ForeColor = System.Drawing.Color.Black
            _txtName_2.ForeColor = System.Drawing.Color.Black
            Command6.Enabled = False
            Picture3.BackColor = System.Drawing.SystemColors.Control
        End If

        _txtName_0.Text = Trim$(Lesson(lNO).strName)
        _txtName_1.Text = Trim$(Lesson(lNO).strName1)
        _txtName_2.Text = Trim$(Lesson(lNO).strName2)

        ' Decodes iLock written by comMODE_Click: the tens digit becomes Lockflg and the units
        ' digit becomes JyuFLG.
        Lockflg = CInt(Int(Lesson(lNO).iLock / 10))
        JyuFLG = Lesson(lNO).iLock Mod 10
        ' optGflg stays 0 while the controls, including the OptGaku radios that fire
        ' OptGaku_CheckedChanged, are filled. It is set to 1 just before sComb2Set.
        optGflg = 0

        ' The stored view size is raised to a minimum scaled by the font ratio, then multiplied by
        ' 1/15 to get the form size. With a ratio of 1, the width is at least 6120 × 1/15 = 408
        ' and the height at least 5050 × 1/15 ≈ 337.
        If ViewSYPic < 5050 / GSngSysFntHRatio Then ViewSYPic = CInt(5050 / GSngSysFntHRatio)
        If ViewSXPic < 6120 / GSngSysFntHRatio Then ViewSXPic = CInt(6120 / GSngSysFntHRatio)
        Me.Size = New System.Drawing.Size(CInt(0.06666666666666667 * ViewSXPic), CInt(0.06666666666666667 * ViewSYPic))

        PicJ.Height = Picture1.Height
        PicY.Width = Picture1.Width
		Me.Text = "科目の詳細（" & Trim(Lesson(lNO).strName) & ")"
		_Text1_2.Text = Trim$(Lesson(lNO).strZoku2)
		' Each control is disabled while its stored value is assigned and re-enabled afterwards.
		' CheckState takes the integer field directly, so 0, 1 and 2 map to Unchecked, Checked and
		' Indeterminate.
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

		' The sign of int2PDState picks the radio and its magnitude fills the text box. For
		' example, 3 checks the N option and shows "3", while -3 or 0 checks the Any option and
		' shows "3" or "0".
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
        Check2DayRun.Enabled = False
        Check2DayRun.CheckState = Lesson(lNO).int2DayRun
        Check2DayRun.Enabled = True

        ' The weekend and only-two options, enabled above, are usable only while Check2DayRun is
        ' checked, so this must come after the Check2DayRun state is loaded.
        If Check2DayRun.CheckState = System.Windows.Forms.CheckState.Checked Then
            Check2DayWKEND.Enabled = True
            Check2DayOnly2.Enabled = True
        Else
            Check2DayWKEND.Enabled = False
            Check2DayOnly2.Enabled = False
        End If
        Check4.Enabled = False
		Check4.CheckState = Lesson(lNO).int2NoAFTN
		Check4.Enabled = True

        CheckCareAFTN.Enabled = False
        CheckCareAFTN.CheckState = Lesson(lNO).intCareAFTN
        CheckCareAFTN.Enabled = True
        CheckBSpecialP.Enabled = False
        CheckBSpecialP.Checked = Lesson(lNO).intSpecialP > 0
        CheckBSpecialP.Enabled = True
        ' Check4 depends on CheckCareAFTN, and the per-day-each controls depend on Check2PerDay.
        If CheckCareAFTN.CheckState = CheckState.Checked Then
            Check4.Enabled = True
        Else
            Check4.Enabled = False
        End If

        If Check2PerDay.CheckState = System.Windows.Forms.CheckState.Checked Then
            Check2PDEach.Enabled = True
            Panel2PDEach.Enabled = True
        Else
            Check2PDEach.Enabled = False
            Panel2PDEach.Enabled = False
        End If

        ' intSchool values 0 to 5 select the matching radio. Any other value selects _OptGaku_6.
        Select Case Lesson(lNO).intSchool
            Case 0 : _OptGaku_0.Checked = True
            Case 1 : _OptGaku_1.Checked = True
            Case 2 : _OptGaku_2.Checked = True
            Case 3 : _OptGaku_3.Checked = True
            Case 4 : _OptGaku_4.Checked = True
            Case 5 : _OptGaku_5.Checked = True
            Case Else : _OptGaku_6.Checked = True
        End Select

        ' The font size is the smaller of a width-based and a height-based fit. For example, width
        ' 600 over 6 days gives 9000 / 20 / 4.2 / 6 ≈ 17.86, and height 400 over 7 hours gives
        ' 5960 / 20 / 2.5 / 7 ≈ 17.03. So fonSZ ≈ 17.03 and fonSZW ≈ 18.03.
        fonSZ = 15 * Picture1.Width / 20 / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
        fonSZW = fonSZ + 1

        ' Without any placement rows, Command2 is disabled and JyuFLG is forced to 0, so the form
        ' opens in settings mode.
        If (gintJyugyo > 0) Or (gintSJyugyo > 0) Then
            Command2.Enabled = True
        Else
            Command2.Enabled = False
            JyuFLG = 0
        End If
        ' JyuFLG 1 hides Frame2 and shows Frame3 unless the upper part is locked. JyuFLG 0 hides
        ' Frame3.
        If JyuFLG = 1 Then
            Command2.Text = "設定へ"
            Frame2.Visible = False
            If Lockflg = 0 Then Frame3.Visible = True
        Else
            Command2.Text = "手直しへ"
            Frame3.Visible = False
        End If

        If Lockflg = 1 Then
            comMODE.Text = "全て表示"
            TabControl1.Visible = False
        Else
            comMODE.Text = "上部を隠す"
            TabControl1.Visible = True
        End If


        Dim iRoom As Integer
        ' Item 0 is the ordinary classroom and rooms 1 to gintRoom take indexes 1 onward, so
        ' intRoom can be used directly as SelectedIndex. With no rooms, a single placeholder is
        ' shown and the box stays disabled.
        If gintRoom > 0 Then
            Combo1.Enabled = False
            Combo1.Items.Add("普通教室")
            For iRoom = 1 To gintRoom
                Call Combo1.Items.Insert(iRoom, Trim$(Room(iRoom).strName))
            Next
            Combo1.SelectedIndex = Lesson(lNO).intRoom
            Combo1.Enabled = True
        Else
            Combo1.Items.Add("＊")
            Combo1.Enabled = False
        End If


        optGflg = 1
        Call sComb2Set(Combo2, Lesson(lNO).strZoku1)

        Call Picture2_Paint(_Picture2_1)
        Call Picture2_Paint(_Picture2_41)
        Me.Enabled = True


        ' The guide is shown only while MESfrmLessonS is 0. For a lesson still named "新規" the flag
        ' is not set, so the guide appears again the next time. The other two branches set the
        ' flag so their message appears only once.
        If MESfrmLessonS = 0 Then
            If Trim(Lesson(lNO).strName) = "新規" Then
                gstrGuideMES(1) = "名称や略称を編集します。下の時間割表示部分をクリックして科目禁制の設定／解除を変更します。" & vbCr & vbCr & "[次へ]ボタンをクリックすると一つ先に進みます"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
            Else
                If JyuFLG = 1 Then
                    gstrGuideMES(1) = "全体オプションより、個別オプションが優先されます"
                    gintGuideFLG = 1
                    frmAutoReport.Instance.Visible = True
                    gintGuideNum = 0
                    MESfrmLessonS = 1
                Else
                    gstrGuideMES(1) = "[複写]ボタンで科目禁制の設定を記憶して、べつの科目で貼り付けて設定できます。" & vbCr & vbCr & "科目禁制はこの時限からの授業の開始を制限します"
                    gintGuideFLG = 1
                    frmAutoReport.Instance.Visible = True
                    gintGuideNum = 0
                    MESfrmLessonS = 1
                End If
            End If
        End If
        ' sFin is set before OnResize so the final resize runs with loading marked as finished.
        sFin = True
        Call OnResize(New System.EventArgs())
    End Sub
End Class
