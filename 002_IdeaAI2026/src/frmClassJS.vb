' Shows, for one class, the regular and selective lessons assigned to it in a grid, and lets the
' user edit teacher, subject, room and unit count in place. frmClassJS_Paint is the central
' refresh: it rereads the class number from lblClass, updates the total label and history buttons,
' and calls prnClsJYUGYO to rebuild the rows. A double-click, Enter or Space on a cell lays one of
' the hidden combos over it. That combo's Leave handler writes the choice into the shared Jugyo or
' Sentaku arrays, bumps the shared change counters, and calls sJSSETALL and sfrmPaintALL. Window
' size and column widths are kept through SaveSetting and GetSetting.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmClassJS
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Cleared by grdJyu_DblClick; TextName_Leave opens the teacher combo or refocuses the grid
    ''' only while it is 0.
    ''' </summary>
    Dim GrdFlg As Integer
    ''' <summary>
    ''' Class number shown by this window, kept in step with lblClass; frmClassJS_Paint reads it
    ''' back from the label, and other instances find this window's class through that label.
    ''' </summary>
    Dim cNO As Integer
    ''' <summary>
    ''' Target of the open editor: 0 means JNO indexes Jugyo; otherwise SNo indexes Sentaku and JNO
    ''' is the entry within that group's CRLT list.
    ''' </summary>
    Dim SNo As Integer
    Dim JNO As Integer
    ''' <summary>
    ''' Set by grdJyu_CellMouseUp to the first displayed row index.
    ''' </summary>
    Dim rNO As Integer
    Dim fonSZ As Single
    Dim fonSZW As Single
    Dim DwnFlg As Integer
    Dim pX, pY As Single
    Dim pXX, pYY As Single
    Dim optGflg As Integer
    ''' <summary>
    ''' Passed to RoomCHG, LessonCHG and TeachCHG each time a pick list is filled; frmClassJS_Shown
    ''' starts them at -1.
    ''' </summary>
    Private RCHGFlg0, LCHGFlg0, TCHGFlg0 As Integer
    ''' <summary>
    ''' Row count returned by prin.subClsJyuPRN, used to size the grid before rows are written.
    ''' </summary>
    Private SJyugyo As Integer

    Private CurRowin As Integer
    ''' <summary>
    ''' False until frmClassJS_Shown finishes setup; the resize, checkbox and column-width handlers
    ''' return early while it is False, so restoring stored sizes neither saves them back nor
    ''' repaints a half-built grid.
    ''' </summary>
    Private sFin As Boolean = False

    ''' <summary>
    ''' Rebuilds the data rows from row 1 on (row 0 is the header) in two passes: first the
    ''' selective groups in Sentaku that include class cNO, then the regular lessons in JUGYO (the
    ''' same array as Jugyo, since names are case-insensitive) whose class is cNO. Hidden column 6
    ''' holds the entry or lesson index, and column 7 holds the group index, left empty for regular
    ''' lessons; grdJyu_DblClick reads both back. Under On Error Resume Next a failing statement is
    ''' skipped and the loops carry on.
    ''' </summary>
    Public Sub prnClsJYUGYO()
        On Error Resume Next
        Dim i, j, tmp0, k, a, n, tyo, W, l8, n1, n2, n3, n4, Tabn, X As Integer

        ' tmp0 is the last row written; it is incremented before each row, so the first data row
        ' is 1.
        tmp0 = 0

        grdJyu.SuspendLayout()

        ' Title and row count are taken again for the current class before filling, since cNO may
        ' have changed since the last paint.
        Me.Text = "クラスの授業詳細（" & Trim(Class_Renamed(cNO).strName) & ")"
        Me.SJyugyo = prin.subClsJyuPRN(cNO)

        W = SJyugyo

        ' Starting size only; the loops add a row whenever they run past the end.
        grdJyu.RowCount = SJyugyo + 1
        For j = 1 To gintSJyugyo
            ' k becomes j when any entry of group j, not only the entries for this class, has a
            ' class, room, subject or teacher number of 0 or above its count. That paints the
            ' group name cell in the same colour as unset cells. Example: gintRoom = 10 and one
            ' entry with intR = 11 sets k = j.
            k = 0
            For n = 1 To Sentaku(j).intCRLTMAX
                If Sentaku(j).CRLT(n).intC = 0 Or Sentaku(j).CRLT(n).intC > gintClass Then k = j
                If Sentaku(j).CRLT(n).intR = 0 Or Sentaku(j).CRLT(n).intR > gintRoom Then k = j
                If Sentaku(j).CRLT(n).intL = 0 Or Sentaku(j).CRLT(n).intL > gintLesson Then k = j
                If Sentaku(j).CRLT(n).intT = 0 Or Sentaku(j).CRLT(n).intT > gintTeach Then k = j
            Next
            For i = 1 To Sentaku(j).intCRLTMAX
                If Sentaku(j).CRLT(i).intC = cNO Then

                    ' With SViewFLG 0 only the matching entry i is written. Otherwise every entry
                    ' 1..intCRLTMAX of the group is written, and the Exit For below stops the scan
                    ' so a group whose class appears in several entries is listed once. Example:
                    ' three entries with the class on entry 2 gives one row for X = 2 under flag
                    ' 0, and rows for X = 1, 2, 3 under flag 1.
                    For X = If(SViewFLG = 0, i, 1) To If(SViewFLG = 0, i, Sentaku(j).intCRLTMAX)

                        tmp0 = tmp0 + 1

                        ' RowCount equal to tmp0 means index tmp0 is one past the last row, so one
                        ' row is added before writing to it.
                        If grdJyu.RowCount = tmp0 Then
                            grdJyu.RowCount = tmp0 + 1
                        End If

                        grdJyu(0, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                        grdJyu(0, tmp0).Value = Trim(Sentaku(j).JName(X))


                        If k = j Then
                            grdJyu(1, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                        Else
                            grdJyu(1, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                        End If

                        grdJyu(1, tmp0).Value = Trim(Sentaku(j).strName)

                        ' A teacher index of 0 or above gintTeach shows the unset marker on the
                        ' highlight colour instead of indexing the name table; the subject and
                        ' room cells below follow the same rule.
                        If (Sentaku(j).CRLT(X).intT <= 0) Or (Sentaku(j).CRLT(X).intT > gintTeach) Then
                            grdJyu(2, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                            grdJyu(2, tmp0).Value = "未設定"
                        Else
                            grdJyu(2, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                            grdJyu(2, tmp0).Value = Trim(Teach(Sentaku(j).CRLT(X).intT).strName)
                        End If


                        If (Sentaku(j).CRLT(X).intL <= 0) Or (Sentaku(j).CRLT(X).intL > gintLesson) Then
                            grdJyu(3, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                            grdJyu(3, tmp0).Value = "未設定"
                        Else
                            grdJyu(3, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                            grdJyu(3, tmp0).Value = Trim(Lesson(Sentaku(j).CRLT(X).intL).strName)
                        End If

                        If (Sentaku(j).CRLT(X).intR <= 0) Or (Sentaku(j).CRLT(X).intR > gintRoom) Then
                            grdJyu(4, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                            grdJyu(4, tmp0).Value = "未設定"
                        Else
                            grdJyu(4, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                            grdJyu(4, tmp0).Value = Trim(Room(Sentaku(j).CRLT(X).intR).strName)
                        End If

                        n1 = 0
                        n2 = 0
                        n3 = 0

                        If Sentaku(j).numMAX > 0 Then
                            Tabn = Sentaku(j).numMAX
                            For n = 1 To Tabn
                                If Mid(Sentaku(j).CRLT(X).jFlg, n, 1) = "○" Then
                                    n3 = n3 + 1
                                    If Sentaku(j).intNKJH(n).intJnum <> n2 Then
                                        n1 = n1 + 1
                                        n2 = Sentaku(j).intNKJH(n).intJnum
                                    End If

                                End If
                            Next
                        End If

                        grdJyu(5, tmp0).Value = CStr(n3)
                        n4 = n4 + n3

                        ' Column 6 gets the entry index X and column 7 the group index j; a
                        ' non-empty column 7 is how grdJyu_DblClick tells selective rows from
                        ' regular ones.
                        grdJyu(6, tmp0).Value = CStr(X)
                        grdJyu(7, tmp0).Value = CStr(j)

                    Next X
                    If SViewFLG <> 0 Then Exit For
                End If
            Next i
        Next j
        ' Second pass: a regular lesson keeps its single class, room, subject and teacher set in
        ' CRLT(0).
        For tyo = 1 To gintJyugyo
            If JUGYO(tyo).CRLT(0).intC = cNO Then

                tmp0 = tmp0 + 1
                If grdJyu.RowCount = tmp0 Then
                    grdJyu.RowCount = tmp0 + 1
                End If

                ' Regular rows leave the group column blank on the window colour.
                grdJyu(0, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HF0F0F0)
                grdJyu(0, tmp0).Value = Trim(JUGYO(tyo).strName)

                grdJyu(1, tmp0).Style.BackColor = System.Drawing.SystemColors.Window
                grdJyu(1, tmp0).Value = ""

                If (JUGYO(tyo).CRLT(0).intT <= 0) Or (JUGYO(tyo).CRLT(0).intT > gintTeach) Then
                    grdJyu(2, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    grdJyu(2, tmp0).Value = "未設定"
                Else
                    grdJyu(2, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    grdJyu(2, tmp0).Value = Trim(Teach(JUGYO(tyo).CRLT(0).intT).strName)
                End If

                If (JUGYO(tyo).CRLT(0).intL <= 0) Or (JUGYO(tyo).CRLT(0).intL > gintLesson) Then
                    grdJyu(3, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    grdJyu(3, tmp0).Value = "未設定"
                Else
                    grdJyu(3, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    grdJyu(3, tmp0).Value = Trim(Lesson(JUGYO(tyo).CRLT(0).intL).strName)
                End If

                If (JUGYO(tyo).CRLT(0).intR <= 0) Or (JUGYO(tyo).CRLT(0).intR > gintRoom) Then
                    grdJyu(4, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    grdJyu(4, tmp0).Value = "未設定"
                Else
                    grdJyu(4, tmp0).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    grdJyu(4, tmp0).Value = Trim(Room(JUGYO(tyo).CRLT(0).intR).strName)
                End If

                n1 = 0
                n2 = 0

                If JUGYO(tyo).numMAX > 0 Then
                    l8 = JUGYO(tyo).numMAX
                    For n = 1 To l8
                        If JUGYO(tyo).intNKJH(n).intJnum <> n2 Then
                            n1 = n1 + 1
                            n2 = JUGYO(tyo).intNKJH(n).intJnum
                        End If
                    Next
                End If

                ' For a regular lesson the unit count is numMAX itself, not a count of marks.
                grdJyu(5, tmp0).Value = CStr(JUGYO(tyo).numMAX)
                n4 = n4 + JUGYO(tyo).numMAX


                ' Column 7 is left empty, marking the row as a regular lesson whose Jugyo index is
                ' in column 6.
                grdJyu(6, tmp0).Value = CStr(tyo)
                grdJyu(7, tmp0).Value = ""

            End If
        Next

        grdJyu.ResumeLayout(True)
    End Sub


    ''' <summary>
    ''' Switches between listing only the class's own entry of a selective group and the whole
    ''' group, stores the choice under OPTION/SVIEWFLG and repaints. frmClassJS_Paint also sets
    ''' CheckState from SViewFLG, which raises this event; the value written back is then the same,
    ''' and Paint's own reentry guard drops the nested repaint.
    ''' </summary>
    Private Sub CheckSS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSS.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckSS.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            SViewFLG = 0
        Else
            SViewFLG = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "SVIEWFLG", SViewFLG)
        frmClassJS_Paint(Me)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Enter commits through ComboL_Leave. Both Enter and Esc replace the key with Chr(0) and mark
    ''' it handled, so the combo does not act on it.
    ''' </summary>
    Private Sub ComboL_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comboL.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            ComboL_Leave(comboL, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            ' Esc reloads the row's stored subject, so the Leave compare finds no
            ' change.
            If SNo = 0 Then
                comboL.SelectedIndex = Jugyo(JNO).CRLT(0).intL
            Else
                comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL
            End If
            KeyAscii = 0
            ComboL_Leave(comboL, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Commits the subject chosen in comboL to the record named by SNo and JNO. The combo index is
    ''' compared with, and stored as, the lesson number directly, so list position n must be lesson
    ''' n; index 0 or no selection stores nothing. On a change the shared counters and update flag
    ''' are raised, and sItteJ/sJchange (or sItteS/sSchange) run before the assignment, so they
    ''' receive the old value. The argument 3 marks the subject field, as 2 marks the room and 4 the
    ''' teacher in the sibling handlers.
    ''' </summary>
    Private Sub ComboL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboL.Leave
        On Error Resume Next
        Dim i, J2, i2 As Integer

        If grdJyu.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim J, i1 As Integer
        J = grdJyu.SelectedCells(0).ColumnIndex
        ' The selected row is used only to refresh its room cell when the subject brings a room
        ' with it.
        i1 = grdJyu.SelectedCells(0).RowIndex
        If comboL.SelectedIndex > 0 Then
            If SNo = 0 Then
                If comboL.SelectedIndex <> JUGYO(JNO).CRLT(0).intL Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteJ(JNO)
                    sJchange(JNO, 3, JUGYO(JNO).CRLT(0).intL, comboL.SelectedIndex)
                    If comboL.SelectedIndex > 0 Then
                        JUGYO(JNO).CRLT(0).intL = comboL.SelectedIndex
                        ' A subject with a room set (intRoom > 0) also replaces the lesson's room
                        ' and refreshes the room cell of the selected row at once; a room of 0
                        ' leaves the current room.
                        If Lesson(comboL.SelectedIndex).intRoom > 0 Then
                            JUGYO(JNO).CRLT(0).intR = Lesson(comboL.SelectedIndex).intRoom
                            grdJyu(4, i1).Value = Trim(Room(JUGYO(JNO).CRLT(0).intR).strName)
                        End If

                    End If


                    ' The recalculation and repaint calls run only after the record holds the new
                    ' value.
                    sJSSETALL(False)
                    sfrmPaintALL()
                End If
            Else
                ' Selective entries pass the group to sItteS, and pass the entry index JNO to
                ' sSchange as an extra argument.
                If comboL.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intL And comboL.SelectedIndex > 0 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteS(SNo)
                    sSchange(SNo, 3, Sentaku(SNo).CRLT(JNO).intL, comboL.SelectedIndex, JNO)
                    ' When JNO lies beyond the group's entry count, the count is raised to JNO and
                    ' the entry's jFlg is marked with ○ from position J2 + 1 up to numMAX, J2
                    ' being the old count. Example: intCRLTMAX 2, JNO 3 and numMAX 4 mark
                    ' positions 3 and 4.
                    If JNO > Sentaku(SNo).intCRLTMAX Then
                        J2 = Sentaku(SNo).intCRLTMAX
                        Sentaku(SNo).intCRLTMAX = JNO
                        For i2 = J2 + 1 To Sentaku(SNo).numMAX
                            Mid$(Sentaku(SNo).CRLT(JNO).jFlg, i2, 1) = "○"
                        Next
                    End If
                    If comboL.SelectedIndex > 0 Then
                        Sentaku(SNo).CRLT(JNO).intL = comboL.SelectedIndex
                        If Lesson(comboL.SelectedIndex).intRoom > 0 Then
                            Sentaku(SNo).CRLT(JNO).intR = Lesson(comboL.SelectedIndex).intRoom
                            grdJyu(4, i1).Value = Trim(Room(Sentaku(SNo).CRLT(JNO).intR).strName)
                        End If

                    End If
                    sJSSETALL(False)
                    sfrmPaintALL()
                End If
            End If
        End If
        ' The combo is hidden on every exit except the early one for an empty grid selection.
        comboL.Visible = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ' 単位数指定
    Private Sub ComboN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ComboN.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            ' Esc reloads Jugyo(JNO).numMAX, which is also the item index for that count, so the
            ' Leave compare finds no change.
            ComboN.SelectedIndex = Jugyo(JNO).numMAX
            KeyAscii = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Sets the unit count of regular lesson JNO; for a selective row it only shows a warning. The
    ''' items are a placeholder at index 0 followed by 1 to 32, so SelectedIndex equals the count.
    ''' Text typed without picking an item is read with Val after StrConv Narrow under locale 1041
    ''' turns full-width digits half-width, then clamped to 1..Limit_of_TANISU; example: typed "５"
    ''' gives 5 and "0" gives 1. No selection and no text gives 1, while picking index 0 sets the
    ''' count to 0.
    ''' </summary>
    Private Sub ComboN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboN.Leave
        On Error Resume Next
        Dim N, nD, nH, Num As Integer
        If SNo = 0 Then
            If ComboN.SelectedIndex <> Jugyo(JNO).numMAX Then
                If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then
                    N = Val(StrConv(ComboN.Text, VbStrConv.Narrow, 1041))
                    If N <= 0 Then N = 1
                    If N > Limit_of_TANISU Then N = Limit_of_TANISU
                    Num = N
                Else
                    If ComboN.SelectedIndex >= 0 Then
                        Num = ComboN.SelectedIndex
                    Else
                        Num = 1
                    End If
                End If
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                gintUpdateFlg = 1
                sItteJ(JNO)
                ' When the count shrinks, each dropped slot N > Num returns its iOPT cell, at the
                ' positions stored in intDnum(N) and intHnum(N), to the value in gintKihon.iNM.
                ' This must run before the loop below clears those positions.
                If Jugyo(JNO).numMAX > Num Then
                    For N = Num + 1 To Jugyo(JNO).numMAX
                        nD = Jugyo(JNO).intDnum(N)
                        nH = Jugyo(JNO).intHnum(N)
                        Jugyo(JNO).iOPT(nD, nH) = gintKihon.iNM(nD, nH)
                    Next
                End If

                Jugyo(JNO).numMAX = Num
                ' Rewrites all 32 slots. VB True is -1, so -v * (N <= Num) keeps v for slots
                ' within the count and yields 0 beyond it. Example with Num = 2: slot 1 keeps its
                ' intDnum and gets intJnum = 1, while slot 3 gets 0 for both. A kept slot whose
                ' intHOPT is 0 is set to 10.
                For N = 1 To 32
                    If N <= Num And Jugyo(JNO).intNKJH(N).intHOPT = 0 Then
                        Jugyo(JNO).intNKJH(N).intHOPT = 10
                    Else
                        Jugyo(JNO).intNKJH(N).intHOPT = -Jugyo(JNO).intNKJH(N).intHOPT * (N <= Num)
                    End If

                    If N <= Num Then
                        ' jFlg mirrors the count: ○ for slots 1..Num and a full-width space after
                        ' them.
                        Mid$(Jugyo(JNO).CRLT(0).jFlg, N, 1) = "○"
                    Else
                        Mid$(Jugyo(JNO).CRLT(0).jFlg, N, 1) = "　"
                    End If

                    Jugyo(JNO).intDnum(N) = -Jugyo(JNO).intDnum(N) * (N <= Num)
                    Jugyo(JNO).intHnum(N) = -Jugyo(JNO).intHnum(N) * (N <= Num)
                    Jugyo(JNO).intNKJH(N).intJnum = -N * (N <= Num)
                    Jugyo(JNO).intNKJH(N).intKnum = -N * (N <= Num)
                Next
                sJSSETALL(False)
                sfrmPaintALL()
            End If
        Else
            MessageBox.Show(mdi2020.Instance, "ここからは変更できません。選択授業の設定を使って変更して下さい", "注意!!")
        End If
        ComboN.Visible = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Enter commits the room; Esc first puts back the stored room index so comboR_Leave sees no
    ''' change.
    ''' </summary>
    Private Sub comboR_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comboR.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            comboR_Leave(comboR, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            If SNo = 0 Then
                comboR.SelectedIndex = Jugyo(JNO).CRLT(0).intR
            Else
                comboR.SelectedIndex = Sentaku(SNo).CRLT(JNO).intR
            End If
            KeyAscii = 0
            comboR_Leave(comboR, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same flow as ComboL_Leave for the room, with no follow-on change to another field. It does
    ''' not read the grid selection and does not write the grid cell itself.
    ''' </summary>
    Private Sub comboR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboR.Leave
        On Error Resume Next
        Dim i, i2, J2 As Integer


        If comboR.SelectedIndex > 0 Then
            If SNo = 0 Then
                If comboR.SelectedIndex <> Jugyo(JNO).CRLT(0).intR Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteJ(JNO)
                    sJchange(JNO, 2, Jugyo(JNO).CRLT(0).intR, comboR.SelectedIndex)
                    If comboR.SelectedIndex > 0 Then Jugyo(JNO).CRLT(0).intR = comboR.SelectedIndex
                    sJSSETALL(False)
                    sfrmPaintALL()
                End If
            Else
                If comboR.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intR Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteS(SNo)
                    sSchange(SNo, 2, Sentaku(SNo).CRLT(JNO).intR, comboR.SelectedIndex, JNO)
                    If JNO > Sentaku(SNo).intCRLTMAX Then
                        J2 = Sentaku(SNo).intCRLTMAX
                        Sentaku(SNo).intCRLTMAX = JNO
                        For i2 = J2 + 1 To Sentaku(SNo).numMAX
                            Mid$(Sentaku(SNo).CRLT(JNO).jFlg, i2, 1) = "○"
                        Next
                    End If
                    If comboR.SelectedIndex > 0 Then Sentaku(SNo).CRLT(JNO).intR = comboR.SelectedIndex
                    sJSSETALL(False)
                    sfrmPaintALL()
                End If
            End If
        End If
        comboR.Visible = False
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Enter commits the teacher; Esc first puts back the stored teacher index so comboT_Leave sees
    ''' no change.
    ''' </summary>
    Private Sub comboT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comboT.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            comboT_Leave(comboT, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            If SNo = 0 Then
                comboT.SelectedIndex = Jugyo(JNO).CRLT(0).intT
            Else
                comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO).intT
            End If
            KeyAscii = 0
            comboT_Leave(comboT, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same flow for the teacher. For a regular lesson the teacher cell of the selected row gets
    ''' the combo's item text through CMBGetItemString; for a selective entry the cell is not
    ''' written here.
    ''' </summary>
    Private Sub comboT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboT.Leave
        On Error Resume Next
        Dim i, i2, J2 As Integer


        If comboT.SelectedIndex > 0 Then
            If SNo = 0 Then
                If comboT.SelectedIndex <> Jugyo(JNO).CRLT(0).intT Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteJ(JNO)
                    sJchange(JNO, 4, Jugyo(JNO).CRLT(0).intT, comboT.SelectedIndex)
                    If comboT.SelectedIndex > 0 Then
                        Jugyo(JNO).CRLT(0).intT = comboT.SelectedIndex
                        grdJyu(2, grdJyu.SelectedCells(0).RowIndex).Value = Trim(CMBGetItemString(comboT, comboT.SelectedIndex))
                    End If
                    sJSSETALL(False)
                    sfrmPaintALL()
                End If
            Else
                If comboT.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intT Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteS(SNo)
                    sSchange(SNo, 4, Sentaku(SNo).CRLT(JNO).intT, comboT.SelectedIndex, JNO)
                    If JNO > Sentaku(SNo).intCRLTMAX Then
                        J2 = Sentaku(SNo).intCRLTMAX
                        Sentaku(SNo).intCRLTMAX = JNO
                        For i2 = J2 + 1 To Sentaku(SNo).numMAX
                            Mid$(Sentaku(SNo).CRLT(JNO).jFlg, i2, 1) = "○"
                        Next
                    End If
                    If comboT.SelectedIndex > 0 Then
                        Sentaku(SNo).CRLT(JNO).intT = comboT.SelectedIndex
                    End If
                    sJSSETALL(False)
                    sfrmPaintALL()
                End If

            End If
        End If
        comboT.Visible = False
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Closes this window; FormClosing then saves its sizes.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Close()
    End Sub

    ''' <summary>
    ''' Static ddU2 blocks a second run while sItteModosiUndo is still running, and nothing runs
    ''' while gintDAME &gt; 0.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Static ddU2 As Boolean
        If ddU2 = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        ddU2 = True
        ItteModosi.sItteModosiUndo(True)
        ddU2 = False
    End Sub

    ''' <summary>
    ''' Puts the window and the six visible columns back to their default sizes (443 by 352, and 60
    ''' for each column, divided by GSngSysFntHRatio) and keeps the index columns hidden.
    ''' </summary>
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        Me.Width = 443 / GSngSysFntHRatio
        Me.Height = 352 / GSngSysFntHRatio
        Me.grdJyu.Columns(0).Width = 60 / GSngSysFntHRatio
        Me.grdJyu.Columns(1).Width = 60 / GSngSysFntHRatio
        Me.grdJyu.Columns(2).Width = 60 / GSngSysFntHRatio
        Me.grdJyu.Columns(3).Width = 60 / GSngSysFntHRatio
        Me.grdJyu.Columns(4).Width = 60 / GSngSysFntHRatio
        Me.grdJyu.Columns(5).Width = 60 / GSngSysFntHRatio
        Me.grdJyu.Columns(6).Visible = False
        Me.grdJyu.Columns(7).Visible = False
        Me.grdJyu.Columns(8).Visible = False
    End Sub

    ''' <summary>
    ''' Moves to the next class, wrapping from gintClass to 1. If another frmClassJS child of the
    ''' main window already shows that class (matched through its lblClass text, by late binding),
    ''' that window is raised and this one closes. Otherwise this window switches class by
    ''' relabelling and repainting, since Paint takes the class from lblClass. Example: gintClass 5
    ''' and cNO 5 gives class 1.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        cNO = cNO + 1
        WindowState = FormWindowState.Normal
        If cNO > gintClass Then cNO = 1

        Dim WW As Object
        For Each WW In mdi2020.Instance.MdiChildren
            If WW.Name = "frmClassJS" Then
                If Val(WW.lblClass.Text) = cNO Then
                    WW.Show()
                    WW.WindowState = 0
                    WW.BringToFront()
                    Close()
                    Exit Sub
                End If
            End If
        Next WW
        lblClass.Text = CStr(cNO)
        frmClassJS_Paint(Me)

    End Sub

    ''' <summary>
    ''' Mirror of Command4_Click going back one class, wrapping from 1 to gintClass; errors during
    ''' the window scan are skipped.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        cNO = cNO - 1
        WindowState = FormWindowState.Normal
        If cNO <= 0 Then cNO = gintClass
        On Error Resume Next
        Dim WW As Object
        For Each WW In mdi2020.Instance.MdiChildren
            If WW.Name = "frmClassJS" Then
                If Val(WW.lblClass.Text) = cNO Then
                    WW.Show()
                    WW.WindowState = 0
                    WW.BringToFront()
                    Close()
                    Exit Sub
                End If
            End If
        Next WW
        lblClass.Text = CStr(cNO)
        frmClassJS_Paint(Me)
    End Sub


    ''' <summary>
    ''' Same reentry and gintDAME guards as Command10_Click, placed around sItteModosi.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Static ddU As Boolean
        If ddU = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        ddU = True
        ItteModosi.sItteModosi(True)
        ddU = False
    End Sub

    ''' <summary>
    ''' Rereads the class number from the label and closes the window if it is 0 or beyond
    ''' gintClass.
    ''' </summary>
    Public Sub frmClassJS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        cNO = Val(lblClass.Text)
        If cNO = 0 Or cNO > gintClass Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Registered in frmClassJS_Shown through FandS.MouseUpComplete. While GintMoveWithXButtonWheel
    ''' &gt; 0, XButton1 steps to the previous class and XButton2 to the next. AllLeave runs first,
    ''' so an open editor commits to the current class before cNO changes.
    ''' </summary>
    Private Sub XButton_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If GintMoveWithXButtonWheel > 0 Then
            If e.Button = System.Windows.Forms.MouseButtons.XButton1 Then
                AllLeave() : Command5_Click(Command5, New System.EventArgs())
            ElseIf e.Button = System.Windows.Forms.MouseButtons.XButton2 Then
                AllLeave() : Command4_Click(Command4, New System.EventArgs())
            End If
        End If

    End Sub
    ''' <summary>
    ''' Commits every visible in-place editor through its Leave handler, in the order subject, room,
    ''' teacher, units, name.
    ''' </summary>
    Private Sub AllLeave()
        If comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs())
        If comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs())
        If comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs())
        If ComboN.Visible = True Then ComboN_Leave(ComboN, New System.EventArgs())
        If TextName.Visible = True Then TextName_Leave(TextName, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Builds the window once it is shown. It loads the three pick lists, lays out nine columns
    ''' with the header in row 0 and hidden index columns 6 to 8, fills the unit list, restores
    ''' stored sizes, then sets sFin and paints. The grid stays disabled until that first paint is
    ''' done. The guide text goes to frmAutoReport only while MESfrmClassJS is still 0.
    ''' </summary>
    Private Sub frmClassJS_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown

        FandS.MouseUpComplete(Me, AddressOf XButton_Click)
        gintUpdateFlg = 1
        RCHGFlg0 = -1
        LCHGFlg0 = -1
        TCHGFlg0 = -1


        ' The class comes from gintCNO and is written to lblClass, which frmClassJS_Paint reads.
        cNO = gintCNO
        lblClass.Text = CStr(cNO)

        optGflg = 0
        Me.Width = 443 / GSngSysFntHRatio
        Me.Height = 352 / GSngSysFntHRatio
        Me.Text = "クラスの授業詳細（" & Trim(Class_Renamed(cNO).strName) & ")"
        Me.SJyugyo = prin.subClsJyuPRN(cNO)

        Dim i As Integer


        RoomCHG(comboR, RCHGFlg0, False)
        LessonCHG(comboL, LCHGFlg0, False)
        TeachCHG(comboT, TCHGFlg0, False)
        grdJyu.Enabled = False
        grdJyu.ColumnCount = 9
        grdJyu.RowCount = 1 + SJyugyo
        grdJyu.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(0, 0).Value = "授業ID"
        grdJyu(1, 0).Value = "選択授業"
        grdJyu.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(2, 0).Value = "先生"
        grdJyu.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(3, 0).Value = "科目"
        grdJyu.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(4, 0).Value = "教室"
        grdJyu.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(5, 0).Value = "単位数"
        grdJyu.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grdJyu(6, 0).Value = "JJ"
        grdJyu.Columns(6).Visible = False

        grdJyu(7, 0).Value = "SS"
        grdJyu.Columns(7).Visible = False

        grdJyu(8, 0).Value = ""
        grdJyu.Columns(8).Visible = False

        ComboN.Enabled = False
        ComboN.Items.Clear()
        ComboN.Items.Insert(0, "未設定")
        ' Inserts 1..32 at indices 1..32 (i - 6 for i = 7..38), so an item's index equals its unit
        ' count and index 0 stays the placeholder.
        For i = 7 To 38
            ComboN.Items.Insert(i - 6, CStr(i - 6))
        Next


        ' Sizes are restored before sFin is set, so the column-width and resize handlers do not
        ' save them back during loading.
        sGetRegC()
        sFin = True
        ComboN.Visible = False
        ComboN.Enabled = True
        frmClassJS_Paint(Me)

        grdJyu.Enabled = True

        If MESfrmClassJS = 0 Then
            gstrGuideMES(1) = "クラスに登録されている授業時数と選択・合同・展開・ＴＴ授業時数の明細をクラス単位に表示します。" & vbCr & vbCr & "明細行をダブルクリックしてコンボボックスから修正したり、授業や選択・合同・展開・ＴＴ授業のウインドウを開いて明細を確認し編集できます"
            GintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmClassJS = 1
        End If

    End Sub

    ''' <summary>
    ''' Central refresh. It checks the class taken from lblClass, closing the window when out of
    ''' range, sets the title and syncs the checkbox. It colours the total label by the sign of pAL
    ''' from AIgogo.fCJcheck, rebuilds the rows, enables Command9 when ItteCount &gt; 0, and enables
    ''' Command10 when ItteCountMAX is non-zero and ItteCount differs from it. Static sySad drops
    ''' calls made while it runs, such as the one raised by setting CheckState.
    ''' </summary>
    Public Sub frmClassJS_Paint(ByVal eventSender As System.Object)
        Static sySad As Boolean
        If sySad = True Then Exit Sub
        sySad = True
        cNO = Val(lblClass.Text)
        Dim SAL, pAL, CAL As Integer
        Dim CAL2 As Integer
        Dim TTL As Integer

        If cNO = 0 Or cNO > gintClass Then
            Close()
        Else
            Me.Text = "クラスの授業詳細（" & Trim(Class_Renamed(cNO).strName) & ")"

            CheckSS.Enabled = False
            CheckSS.CheckState = SViewFLG
            CheckSS.Enabled = True
            pAL = AIgogo.fCJcheck(cNO, CAL, CAL2, TTL, SAL)
            If pAL > 0 Then
                Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            ElseIf pAL < 0 Then
                Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            Else
                Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            End If
            Label1.Text = "合計 " & CStr(TTL) & " 時間"
            prnClsJYUGYO()
            If ItteCount > 0 Then
                Command9.Enabled = True
            Else
                Command9.Enabled = False
            End If
            If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
                Command10.Enabled = False
            Else
                Command10.Enabled = True
            End If
            sySad = False
            ' The guard is already cleared here; OnResize raises frmClassJS_Resize so the grid is
            ' fitted to the current form size.
            OnResize(New System.EventArgs())
            DGVHead(grdJyu)
            DGVRowH(grdJyu, 16)
        End If
    End Sub
    ''' <summary>
    ''' After setup and while visible, stretches the grid to the form less a scaled margin (30
    ''' across, 90 down) once 15 times the width passes 500 or 15 times the height passes 1400, then
    ''' saves the form size. Stored values are 15 times the size multiplied by GSngSysFntHRatio, and
    ''' sGetRegC divides both back out. Example: width 443 at ratio 1 is stored as 6645.
    ''' </summary>
    Private Sub frmClassJS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub

        If Visible = False Then Exit Sub
        If Not Me.WindowState = FormWindowState.Minimized Then

            If 15 * Me.Width > 500 Then Me.grdJyu.Width = (Me.Width - 30 / GSngSysFntHRatio)
            If 15 * Me.Height > 1400 Then Me.grdJyu.Height = (Me.Height - 90 / GSngSysFntHRatio)
        End If

        SaveSetting("ideaAI2026T", "CSIZE", "MeW", CStr(15 * (Me.Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "CSIZE", "MeH", CStr(15 * (Me.Height * GSngSysFntHRatio)))
    End Sub
    ''' <summary>
    ''' Saves size and column widths on every close.
    ''' </summary>
    Private Sub frmClassJS_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        sSaveRegC()


    End Sub
    ''' <summary>
    ''' Only a left double-click opens an editor.
    ''' </summary>
    Private Sub grdJyu_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        If e.Button = MouseButtons.Left Then
            grdJyu_DblClick(e.ColumnIndex, e.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor for cell (Colin, Rowin); open editors commit first, so their values go to
    ''' the earlier target. An empty column 7 means a regular lesson whose Jugyo index is in column
    ''' 6, shown in frmJyugyo. Otherwise column 7 is the Sentaku group and column 6 its entry, shown
    ''' in frmSJyugyo. Columns 2, 3 and 4 get the teacher, subject and room combos laid over the
    ''' cell; column 5 gets the unit combo for regular lessons and a warning for selective ones.
    ''' Header row 0 and an empty grid do nothing.
    ''' </summary>
    Public Sub grdJyu_DblClick(Colin As Integer, Rowin As Integer)
        Dim j, a, k, tyo, n, rt, Num As Integer
        If Rowin <= 0 Then Exit Sub
        If grdJyu.RowCount <= 1 Then Exit Sub
        System.Windows.Forms.Application.DoEvents()
        If Me.comboL.Visible = True Then Me.ComboL_Leave(comboL, New System.EventArgs())
        If Me.comboR.Visible = True Then Me.comboR_Leave(comboR, New System.EventArgs())
        If Me.comboT.Visible = True Then Me.comboT_Leave(comboT, New System.EventArgs())
        If Me.ComboN.Visible = True Then Me.ComboN_Leave(ComboN, New System.EventArgs())
        If Me.TextName.Visible = True Then Me.TextName_Leave(TextName, New System.EventArgs())
        System.Windows.Forms.Application.DoEvents()

        GrdFlg = 0


        Dim c8 As Rectangle

        ' The hidden text is converted with CShort, and an empty cell counts as 0.
        If grdJyu(7, Rowin).Value <> "" Then
            k = CShort(grdJyu(7, Rowin).Value)
        Else
            k = 0
        End If

        If grdJyu(6, Rowin).Value <> "" Then
            tyo = CShort(grdJyu(6, Rowin).Value)
        Else
            tyo = 0
        End If

        ' The cell rectangle is relative to the grid, so grdJyu.Top and Left are added to place
        ' the combos on the form.
        c8 = grdJyu.GetCellDisplayRectangle(Colin, Rowin, False)
        If k = 0 Then
            JNO = tyo
            SNo = 0
            ' A lesson index within gintJyugyo is scrolled to and selected in frmJyugyo; an index
            ' past it resets JNO to 0, so no editor opens below.
            If JNO <= gintJyugyo Then
                frmJyugyo.Instance.Show()
                System.Windows.Forms.Application.DoEvents()
                If frmJyugyo.Instance.grdJyu.DisplayedRowCount(True) > 0 Then
                    frmJyugyo.Instance.grdJyu.FirstDisplayedScrollingRowIndex = tyo
                End If
                frmJyugyo.Instance.Activate()
                frmJyugyo.Instance.grdJyu.ClearSelection()
                frmJyugyo.Instance.grdJyu(1, JNO).Selected = True
                BringToFront()
            Else
                JNO = 0
            End If
            If tyo > 0 Then
                Select Case Colin

                    Case 0

                    Case 1

                    Case 2
                        If JNO > 0 Then
                            TeachCHG(comboT, TCHGFlg0, False)
                            comboT.Top = grdJyu.Top + c8.Top
                            comboT.Left = grdJyu.Left + c8.Left
                            comboT.Width = c8.Width
                            comboT.Visible = True
                            ' The combo keeps its previous selection when the stored teacher is 0;
                            ' the subject and room cases work the same way.
                            If Jugyo(JNO).CRLT(0).intT > 0 Then comboT.SelectedIndex = Jugyo(JNO).CRLT(0).intT
                            comboT.Focus()
                        End If
                    Case 3
                        If JNO > 0 Then
                            LessonCHG(comboL, LCHGFlg0, False)
                            comboL.Top = grdJyu.Top + c8.Top
                            comboL.Left = grdJyu.Left + c8.Left
                            comboL.Width = c8.Width
                            comboL.Visible = True
                            If Jugyo(JNO).CRLT(0).intL > 0 Then comboL.SelectedIndex = Jugyo(JNO).CRLT(0).intL
                            comboL.Focus()
                        End If

                    Case 4
                        If JNO > 0 Then
                            RoomCHG(comboR, RCHGFlg0, False)
                            comboR.Top = grdJyu.Top + c8.Top
                            comboR.Left = grdJyu.Left + c8.Left
                            comboR.Width = c8.Width
                            comboR.Visible = True
                            If Jugyo(JNO).CRLT(0).intR > 0 Then comboR.SelectedIndex = Jugyo(JNO).CRLT(0).intR
                            comboR.Focus()
                        End If
                    Case 5
                        If JNO > 0 Then
                            ComboN.Top = grdJyu.Top + c8.Top
                            ComboN.Left = grdJyu.Left + c8.Left
                            ComboN.Width = c8.Width
                            ComboN.Visible = True
                            ' The unit count doubles as the item index, as set up in
                            ' frmClassJS_Shown.
                            ComboN.SelectedIndex = Jugyo(JNO).numMAX
                            ComboN.Focus()
                        End If

                End Select
            End If
        Else
            SNo = k
            JNO = tyo
            ' An out-of-range group resets SNo and JNO to 0, which fails the JNO > 0 test below.
            If SNo <= gintSJyugyo Then
                frmSJyugyo.Instance.Show()
                System.Windows.Forms.Application.DoEvents()

                frmSJyugyo.Instance.ComboS.SelectedIndex = k

                BringToFront()
            Else
                SNo = 0
                JNO = 0
            End If

            ' Only existing entries 1..intCRLTMAX can be edited here.
            If JNO <= Sentaku(SNo).intCRLTMAX And JNO > 0 Then
                Select Case Colin
                    Case 0

                    Case 1

                    Case 2
                        comboT.Top = grdJyu.Top + c8.Top
                        comboT.Left = grdJyu.Left + c8.Left
                        comboT.Width = c8.Width
                        comboT.Visible = True
                        If Sentaku(SNo).CRLT(JNO).intT > 0 Then comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO).intT
                        comboT.Focus()

                    Case 3
                        LessonCHG(comboL, LCHGFlg0, False)
                        comboL.Top = grdJyu.Top + c8.Top
                        comboL.Left = grdJyu.Left + c8.Left
                        comboL.Width = c8.Width
                        comboL.Visible = True
                        If Sentaku(SNo).CRLT(JNO).intL > 0 Then comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL
                        comboL.Focus()
                    Case 4
                        RoomCHG(comboR, RCHGFlg0, False)
                        comboR.Top = grdJyu.Top + c8.Top
                        comboR.Left = grdJyu.Left + c8.Left
                        comboR.Width = c8.Width
                        comboR.Visible = True
                        If Sentaku(SNo).CRLT(JNO).intR > 0 Then comboR.SelectedIndex = Sentaku(SNo).CRLT(JNO).intR
                        comboR.Focus()


                    Case 5
                        MessageBox.Show(mdi2020.Instance, "ここからは変更できません。選択授業の設定を使って変更して下さい", "注意")

                End Select
            End If
        End If
        BringToFront()
    End Sub


    Private Sub grdJyu_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Enter and Space on the selected cell act like a left double-click on it.
    ''' </summary>
    Private Sub grdJyu_KeyUp(sender As Object, e As KeyEventArgs) Handles grdJyu.KeyUp
        If grdJyu.SelectedCells.Count > 0 Then

            Dim J, i1 As Integer
            J = grdJyu.SelectedCells(0).ColumnIndex
            i1 = grdJyu.SelectedCells(0).RowIndex
            Select Case e.KeyValue
                Case 13 'VK_RETURN
                    grdJyu_DblClick(J, i1)
                    Exit Sub
                Case 32 'VK_SPACE
                    grdJyu_DblClick(J, i1)
                Case Else

            End Select

        End If
    End Sub

    ''' <summary>
    ''' Leaving the grid also saves sizes.
    ''' </summary>
    Private Sub grdJyu_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdJyu.Leave
        sSaveRegC()

    End Sub
    ''' <summary>
    ''' Subtracts the header height from e.Y, then steps from the first displayed row, subtracting
    ''' the clicked row's height each time until rt is no longer positive, and finally backs n up by
    ''' one. Example: header 16, rows 16 and e.Y 40 give rt 24, then 8, then -8, so n ends one below
    ''' the first displayed row.
    ''' </summary>
    Private Sub grdJyu_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseUp
        Dim rt As Single = e.Y
        rt = rt - grdJyu.Rows(0).Height
        If rt <= 0 Or grdJyu.RowCount <= 1 Then Exit Sub
        Dim n As Integer = grdJyu.FirstDisplayedScrollingRowIndex
        rNO = n
        Do While rt > 0 And n < grdJyu.RowCount
            rt = rt - grdJyu.Rows(e.RowIndex).Height
            n = n + 1
        Loop
        n = n - 1

        If n > gintJyugyo + 1 Then Exit Sub

    End Sub
    ''' <summary>
    ''' Hides any open editor without running its Leave handler, so a pending choice is dropped
    ''' rather than committed.
    ''' </summary>
    Private Sub grdJyu_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static sScroll As Boolean
        sScroll = True
        If Me.comboT.Visible = True Then Me.comboT.Visible = False
        If Me.comboR.Visible = True Then Me.comboR.Visible = False
        If Me.comboL.Visible = True Then Me.comboL.Visible = False
        If Me.ComboN.Visible = True Then Me.ComboN.Visible = False
        If Me.TextName.Visible = True Then Me.TextName.Visible = False
        sScroll = False

    End Sub


    ''' <summary>
    ''' Enter commits the name; Esc first puts back Jugyo(JNO).strName so TextName_Leave sees no
    ''' change.
    ''' </summary>
    Private Sub TextName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            TextName_Leave(TextName, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            TextName.Text = Jugyo(JNO).strName
            KeyAscii = 0
            TextName_Leave(TextName, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmClassJS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Commits the name typed for Jugyo(JNO). A JNO past gintJyugyo first appends a new regular
    ''' lesson and records that step, setting J2 = 1 so the name change is not recorded a second
    ''' time. After the name is stored, a lesson with no teacher gets the teacher combo opened on
    ''' the same cell, preselected with the previous lesson's teacher when JNO &gt; 1; otherwise
    ''' focus returns to the grid. Both follow-ups need GrdFlg = 0.
    ''' </summary>
    Private Sub TextName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextName.Leave
        Dim J2 As Integer

        If grdJyu.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim J, i1 As Integer
        J = grdJyu.SelectedCells(0).ColumnIndex
        i1 = grdJyu.SelectedCells(0).RowIndex
        J2 = 0
        If JNO > gintJyugyo Then

            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            J2 = 1
            gintUpdateFlg = 1
            ' sItteJ is given the new index before the count is raised.
            sItteJ(gintJyugyo + 1)
            gintJyugyo = gintJyugyo + 1
            ' The array keeps one spare slot past gintJyugyo, reset by Initialize, and the names
            ' in Jugyo(0) are blanked.
            ReDim Preserve Jugyo(gintJyugyo + 1)
            Jugyo(gintJyugyo + 1).Initialize()
            Jugyo(0).strName = ""
            Jugyo(0).strName1 = ""
            Jugyo(0).strName2 = ""
            frmJyugyo.Instance.grdjyu_INS()
            Jugyo(gintJyugyo) = New Define2.TblAllJYUGYO(True)
            ' The new lesson gets its own array copy of gintKihon.iNM through Clone.
            Jugyo(gintJyugyo).iOPT = gintKihon.iNM.Clone
            Jugyo(gintJyugyo).strName = ""
            Jugyo(gintJyugyo).strName1 = ""
            Jugyo(gintJyugyo).strName2 = ""
            ' Starts with no units and no class, room, subject or teacher; slot 1 is numbered 1
            ' with intHOPT 10, the same value ComboN_Leave gives newly counted slots.
            Jugyo(gintJyugyo).numMAX = 0
            Mid$(Jugyo(gintJyugyo).CRLT(0).jFlg, 1, 1) = "○"
            Jugyo(gintJyugyo).CRLT(0).intC = 0
            Jugyo(gintJyugyo).CRLT(0).intR = 0
            Jugyo(gintJyugyo).CRLT(0).intL = 0
            Jugyo(gintJyugyo).CRLT(0).intT = 0
            Jugyo(gintJyugyo).intNKJH(1).intJnum = 1
            Jugyo(gintJyugyo).intNKJH(1).intKnum = 1
            Jugyo(gintJyugyo).intNKJH(1).intHOPT = 10
            System.Windows.Forms.Application.DoEvents()
        End If
        If Trim(TextName.Text) <> Trim(Jugyo(JNO).strName) Then
            If J2 = 0 Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                gintUpdateFlg = 1
                sItteJ(JNO)
            End If

            Jugyo(JNO).strName = TextName.Text
            grdJyu(1, JNO).Value = Trim(TextName.Text)
        End If
        TextName.Visible = False

        ' The teacher combo opens straight after naming only when the edited lesson sits on the
        ' selected row (JNO = i1).
        If Jugyo(JNO).CRLT(0).intT = 0 And GrdFlg = 0 And JNO = i1 Then

            comboT.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(J, i1, False).Top
            comboT.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(J, i1, False).Left
            comboT.Visible = True
            If JNO > 1 Then
                If Jugyo(JNO - 1).CRLT(0).intT > 0 Then comboT.SelectedIndex = Jugyo(JNO - 1).CRLT(0).intT
            Else
                If Jugyo(JNO).CRLT(0).intT > 0 Then comboT.SelectedIndex = Jugyo(JNO).CRLT(0).intT
            End If
            comboT.Focus()
        Else
            If GrdFlg = 0 Then
                grdJyu.Enabled = True
                grdJyu.Focus()
            End If
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Stores the form size and the six visible column widths under CSIZE, each as 15 times the
    ''' pixel size multiplied by GSngSysFntHRatio.
    ''' </summary>
    Private Sub sSaveRegC()
        SaveSetting("ideaAI2026T", "CSIZE", "MeW", CStr(15 * (Me.Width * GSngSysFntHRatio)))
        SaveSetting("ideaAI2026T", "CSIZE", "MeH", CStr(15 * (Me.Height * GSngSysFntHRatio)))

        SaveSetting("ideaAI2026T", "CSIZE", "COLW00", CStr(15 * grdJyu.Columns(0).Width * GSngSysFntHRatio))
        SaveSetting("ideaAI2026T", "CSIZE", "COLW01", CStr(15 * grdJyu.Columns(1).Width * GSngSysFntHRatio))
        SaveSetting("ideaAI2026T", "CSIZE", "COLW02", CStr(15 * grdJyu.Columns(2).Width * GSngSysFntHRatio))
        SaveSetting("ideaAI2026T", "CSIZE", "COLW03", CStr(15 * grdJyu.Columns(3).Width * GSngSysFntHRatio))
        SaveSetting("ideaAI2026T", "CSIZE", "COLW04", CStr(15 * grdJyu.Columns(4).Width * GSngSysFntHRatio))
        SaveSetting("ideaAI2026T", "CSIZE", "COLW05", CStr(15 * grdJyu.Columns(5).Width * GSngSysFntHRatio))

    End Sub
    ''' <summary>
    ''' Reverses sSaveRegC by dividing by 15 and by GSngSysFntHRatio. A stored width below 5860
    ''' falls back to 443, and a stored height below 4000 falls back to 352 (both divided by the
    ''' ratio). Example at ratio 1: MeW 6645 gives 443, while MeW 3000 gives 200, which is too
    ''' small, so 443 is used. A missing height key keeps the current height, and missing column
    ''' keys default to 900, giving 60.
    ''' </summary>
    Private Sub sGetRegC()
        Me.Width = GetSetting("ideaAI2026T", "CSIZE", "MeW", CStr(5860)) / 15 / GSngSysFntHRatio
        If 15 * Me.Width < 5860 / GSngSysFntHRatio Then Me.Width = 443 / GSngSysFntHRatio
        Me.Height = GetSetting("ideaAI2026T", "CSIZE", "MeH", CStr(15 * Me.Height)) / 15 / GSngSysFntHRatio
        If 15 * Me.Height < 4000 / GSngSysFntHRatio Then Me.Height = 352 / GSngSysFntHRatio
        grdJyu.Columns(0).Width = GetSetting("ideaAI2026T", "CSIZE", "COLW00", CStr(60 * 15)) / 15 / GSngSysFntHRatio
        grdJyu.Columns(1).Width = GetSetting("ideaAI2026T", "CSIZE", "COLW01", CStr(60 * 15)) / 15 / GSngSysFntHRatio
        grdJyu.Columns(2).Width = GetSetting("ideaAI2026T", "CSIZE", "COLW02", CStr(60 * 15)) / 15 / GSngSysFntHRatio
        grdJyu.Columns(3).Width = GetSetting("ideaAI2026T", "CSIZE", "COLW03", CStr(60 * 15)) / 15 / GSngSysFntHRatio
        grdJyu.Columns(4).Width = GetSetting("ideaAI2026T", "CSIZE", "COLW04", CStr(60 * 15)) / 15 / GSngSysFntHRatio
        grdJyu.Columns(5).Width = GetSetting("ideaAI2026T", "CSIZE", "COLW05", CStr(60 * 15)) / 15 / GSngSysFntHRatio

    End Sub

    ''' <summary>
    ''' Moves focus to the grid so the wheel acts on it from then on.
    ''' </summary>
    Private Sub frmClassJS_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        grdJyu.Focus()
    End Sub

    ''' <summary>
    ''' Saves widths each time a column is resized, but not during setup.
    ''' </summary>
    Private Sub grdJyu_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles grdJyu.ColumnWidthChanged
        If sFin = False Then Exit Sub
        sSaveRegC()
    End Sub


End Class
