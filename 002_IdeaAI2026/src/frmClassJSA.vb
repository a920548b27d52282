''' <summary>
''' Builds a read-only grid of class-by-lesson hour counts, with one row per class, a total column,
''' then one column per lesson. frmClassJSA_Paint resets the grid and, for each class, sets the
''' total from fCJcheck and calls prnClsJYUGYO. prnClsJYUGYO first sums the selection entries
''' (Sentaku) into per-lesson counts with their names, then adds the regular lessons (JUGYO) on top
''' of what the cell already holds. The class being filled is passed through the shared field cNO,
''' which Paint uses as its loop variable, so prnClsJYUGYO must run inside that loop. Double-click,
''' Enter or Space on a class row opens, or brings forward, the frmClassJS window for that class,
''' whose number is left in gintCNO.
''' </summary>
Public Class frmClassJSA
    Inherits System.Windows.Forms.Form

    Dim GrdFlg As Int32
    ''' <summary>
    ''' cNO is both Paint's class loop variable and the class prnClsJYUGYO matches against. rNO is
    ''' set on mouse-up, and Paint resets both when they fall outside the grid.
    ''' </summary>
    Dim SNo As Int32, lNO As Int32, cNO As Int32, JNO As Int32, rNO As Int32
    Dim fonSZ As Single, fonSZW As Single
    Dim DwnFlg As Int32, pX As Single, pY As Single, pXX As Single, pYY As Single
    ''' <summary>
    ''' Stays False until the form is first shown, so resize events during construction leave the
    ''' grid alone.
    ''' </summary>
    Dim sFin As Boolean = False
    Dim ROOM_clear As Boolean

    '上記フォームのデフォルトインスタンスを定義する_instance変数群

    Private Shared _instance As frmClassJSA

    ''' <summary>
    ''' Creates a new form when none exists or the previous one was disposed on closing, so callers
    ''' never get a disposed form.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmClassJSA
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmClassJSA
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Fills row RIn for the class in cNO; the two are equal when called from Paint. Selections
    ''' giving 2 and 3 hours to one lesson end as "5 ( A B)".
    ''' </summary>
    Public Sub prnClsJYUGYO(RIn As Integer)
        ' Any runtime error, such as an index outside an array, moves on to the next statement
        ' instead of stopping the fill.
        On Error Resume Next
        Dim wMAX As Int32
        Dim js, jt, k, l, ls As Int32
        Dim sPtn, sCNT, iNo, iCNT, tpNo As Int32
        Dim strTEMP, WrCRL As String
        Dim LCNT() As Integer
        Dim tLstr() As String
        Dim zzJSName() As String

        Dim teFLG As Int32 = 0

        Dim zyugyou() As Int32 '時数
        Dim JSName() As String

        ' Indexed by lesson number; these collect hours and names across every selection entry of
        ' this class.
        ReDim zyugyou(gintLesson + 1)
        ReDim JSName(gintLesson + 1)

        For js = 1 To gintSJyugyo

            wMAX = 0
            'もしも存在しない先生・教室・科目・学級名がセットされている場合
            For jt = 1 To Sentaku(js).intCRLTMAX
                If Sentaku(js).CRLT(jt).intC = 0 Or Sentaku(js).CRLT(jt).intC > gintClass Then
                    wMAX = js : Exit For
                End If
                If Sentaku(js).CRLT(jt).intR = 0 Or Sentaku(js).CRLT(jt).intR > gintRoom Then
                    wMAX = js : Exit For
                End If
                If Sentaku(js).CRLT(jt).intL = 0 Or Sentaku(js).CRLT(jt).intL > gintLesson Then
                    wMAX = js : Exit For
                End If
                If Sentaku(js).CRLT(jt).intT = 0 Or Sentaku(js).CRLT(jt).intT > gintTeach Then
                    wMAX = js : Exit For
                End If
            Next jt

            tpNo = 0 : WrCRL = ""

            ' Reset for each selection entry, so LCNT holds the largest count per lesson within
            ' one entry rather than a sum.
            ReDim LCNT(gintLesson + 1), tLstr(gintLesson + 1)

            For jt = 1 To Sentaku(js).intCRLTMAX
                If Sentaku(js).CRLT(jt).intC = cNO Then
                    tpNo = 0
                    ' Walks every CRLT entry of this selection and stops at the first one whose
                    ' teacher, lesson or room number is out of range; later entries are not shown.
                    For k = 1 To Sentaku(js).intCRLTMAX
                        If Sentaku(js).CRLT(k).intT > 0 And Sentaku(js).CRLT(k).intT <= gintTeach Then
                        Else
                            Exit For
                        End If
                        If Sentaku(js).CRLT(k).intL > 0 And Sentaku(js).CRLT(k).intL <= gintLesson Then
                        Else
                            Exit For
                        End If
                        If Sentaku(js).CRLT(k).intR > 0 And Sentaku(js).CRLT(k).intR <= gintRoom Then
                        Else
                            Exit For
                        End If

                        grdJyu.Item(1 + Sentaku(js).CRLT(k).intL, RIn).Style.BackColor = ColorTranslator.FromOle(&HC0FFFF)
                        grdJyu.Item(1 + Sentaku(js).CRLT(k).intL, RIn).Value = Trim(Sentaku(js).strName)


                        sPtn = 0 : iNo = 0 : sCNT = 0
                        If Sentaku(js).numMAX > 0 Then
                            For l = 1 To Sentaku(js).numMAX
                                ' jFlg is read as a string with one character per slot up to
                                ' numMAX, and each "○" is one hour; "○○×" with numMAX 3 gives sCNT
                                ' 2.
                                If Mid(CStr(Sentaku(js).CRLT(k).jFlg), l, 1) = "○" Then
                                    sCNT = sCNT + 1
                                    If Sentaku(js).intNKJH(l).intJnum = iNo Then
                                    Else
                                        sPtn = sPtn + 1 : iNo = Sentaku(js).intNKJH(l).intJnum
                                    End If
                                End If
                            Next l
                        End If

                        If sCNT > 0 Then
                            grdJyu.Columns(1 + Sentaku(js).CRLT(k).intL).Width = 45 / GSngSysFntHRatio
                            tLstr(Sentaku(js).CRLT(k).intL) = Trim(Sentaku(js).strName)

                            ' Keeping the maximum means several CRLT rows for the same lesson in
                            ' one selection count only once.
                            If sCNT > LCNT(Sentaku(js).CRLT(k).intL) Then
                                LCNT(Sentaku(js).CRLT(k).intL) = sCNT
                            End If

                        End If
                    Next k

                    iCNT = iCNT + Sentaku(js).numMAX

                End If

            Next jt

            For ls = 1 To gintLesson

                If LCNT(ls) > 0 Then

                    ' Across selection entries the hours add up, and each name is appended after a
                    ' space.
                    zyugyou(ls) += LCNT(ls)

                    JSName(ls) += " " + tLstr(ls)
                End If
            Next ls
        Next js

        For ls = 1 To gintLesson
            If zyugyou(ls) > 0 Then
                ' The leading space in JSName gives text like "5 ( A B)", which the JUGYO pass
                ' below parses back.
                grdJyu.Item(ls + 1, RIn).Value = zyugyou(ls) & " (" & JSName(ls) & ")"
            End If
        Next ls

        For js = 1 To gintJyugyo

            ' Regular lessons use only CRLT(0) and jump to nextjs1 when its teacher, lesson or
            ' room number is out of range.
            If JUGYO(js).CRLT(0).intC = cNO Then

                If JUGYO(js).CRLT(0).intT > 0 And JUGYO(js).CRLT(0).intT <= gintTeach Then
                Else
                    GoTo nextjs1
                End If
                If JUGYO(js).CRLT(0).intL > 0 And JUGYO(js).CRLT(0).intL <= gintLesson Then
                Else
                    GoTo nextjs1
                End If
                If JUGYO(js).CRLT(0).intR > 0 And JUGYO(js).CRLT(0).intR <= gintRoom Then
                Else
                    GoTo nextjs1
                End If

                sPtn = 0 : iNo = 0
                ' A lesson with numMAX 0 leaves the cell untouched.
                If JUGYO(js).numMAX > 0 Then
                    For l = 1 To JUGYO(js).numMAX
                        If JUGYO(js).intNKJH(l).intJnum = iNo Then
                        Else
                            sPtn = sPtn + 1 : iNo = JUGYO(js).intNKJH(l).intJnum
                        End If
                    Next l

                    grdJyu.Columns(1 + JUGYO(js).CRLT(0).intL).Width = 45 / GSngSysFntHRatio
                    l = 0 : strTEMP = ""
                    If CStr(grdJyu.Item(1 + JUGYO(js).CRLT(0).intL, RIn).Value) <> "" Then
                        ' Reads the leading number from the cell's first three characters. A cell
                        ' holding only a name fails the parse, TryParse sets l to 0, and the cell
                        ' is replaced by this lesson's hours.
                        If Integer.TryParse(Strings.Left(grdJyu.Item(1 + JUGYO(js).CRLT(0).intL, RIn).Value, 3).Replace("(", "").Trim(), l) Then

                            zzJSName = Split(grdJyu.Item(1 + JUGYO(js).CRLT(0).intL, RIn).Value, " (")

                            If UBound(zzJSName) > 0 Then
                                ' Splitting "5 ( A B)" on " (" gives "5" and " A B)", so with
                                ' numMAX 2 this is " (2 +  A B)".
                                strTEMP = " (" & JUGYO(js).numMAX & " + " & zzJSName(1)
                            End If
                        End If

                    End If

                    ' + binds tighter than &, so the sum is built first: 5 and 2 give "7 (2 +  A
                    ' B)", and an empty cell gives just "2".
                    grdJyu.Item(1 + JUGYO(js).CRLT(0).intL, RIn).Value = l + JUGYO(js).numMAX & strTEMP
                    iCNT = iCNT + JUGYO(js).numMAX

                End If
            End If
nextjs1:
        Next
        grdJyu.Enabled = True
        grdJyu.Visible = True

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Refresh rebuilds the whole grid from the current data.
        frmClassJSA_Paint(Me)
    End Sub

    Private Sub frmClassJSA_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown
        sFin = True

        grdJyu.IsReadOnly = True

        Me.Width = 800.0 / GSngSysFntHRatio
        Me.Height = 360.0 / GSngSysFntHRatio

        frmClassJSA_Paint(Me)

        ' The guide text is shown once; MESfrmClassJSA is set afterwards so later openings skip
        ' it.
        If MESfrmClassJSA = 0 Then
            gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の時数を全クラス一覧出来ます。過不足の表示はありません。" + vbCr + vbCr + _
                "ダブルクリックしてクラスの詳細ウインドウを開き内訳の明細を確認し編集を行います"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmClassJSA = 1
        End If

    End Sub

    Public Sub frmClassJSA_Paint(ByVal eventSender As Object)
        ' Static keeps the flag across calls, so a Paint started while a rebuild is in progress
        ' returns at once.
        Static NowRunning As Boolean
        Dim rd As Int32
        Dim dRow, dCol, iRow, iCol As Int32

        If NowRunning = True Then Exit Sub
        NowRunning = True
        Me.SuspendLayout()

        On Error Resume Next
        ' Shrinking to one row and column first discards the old cells, so values and per-cell
        ' colors from the last build do not survive.
        grdJyu.ColumnCount = 1 : grdJyu.RowCount = 1
        grdJyu.ColumnCount = 2 + gintLesson : grdJyu.RowCount = 1 + gintClass

        DGVRowH(grdJyu, 16)
        DGVHead(grdJyu)
        DGVWrap(grdJyu)

        ' Widths are divided by GSngSysFntHRatio to follow the system font scale.
        grdJyu.Columns(0).Width = 53 / GSngSysFntHRatio
        grdJyu.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu.Columns(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control

        grdJyu.Columns(1).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        grdJyu.Columns(0).Frozen = True : grdJyu.Columns(1).Frozen = True
        grdJyu.Item(0, 0).Value = "クラス名"
        grdJyu.Item(1, 0).Value = "合計"

        grdJyu.Columns(1).Width = 33 / GSngSysFntHRatio

        For lNO = 1 To gintLesson
            grdJyu.Item(1 + lNO, 0).Value = Trim(Lesson(lNO).strName)    '授業名
            grdJyu.Columns(1 + lNO).Width = 45 / GSngSysFntHRatio
        Next lNO

        ROOM_clear = False

        ' cNO here is the form field, which prnClsJYUGYO reads to pick the class.
        For cNO = 1 To gintClass
            grdJyu.Item(0, cNO).Value = Trim(Class_Renamed(cNO).strName)    'クラス名

            ' The sign of fCJcheck's result picks the total's color: positive red, negative blue,
            ' zero a system text color. iRow is shown as the total.
            rd = fCJcheck(cNO, dRow, dCol, iRow, iCol)
            If rd > 0 Then
                grdJyu.Item(1, cNO).Style.ForeColor = ColorTranslator.FromOle(255)
            ElseIf rd < 0 Then
                grdJyu.Item(1, cNO).Style.ForeColor = ColorTranslator.FromOle(&HFF0000)
            Else
                grdJyu.Item(1, cNO).Style.ForeColor = ColorTranslator.FromOle(&H80000012)
            End If
            grdJyu.Item(1, cNO).Value = CStr(iRow)
            Call prnClsJYUGYO(cNO)

        Next cNO

        ' After the loop cNO is gintClass + 1; with 5 classes and 3 lessons the grid has 5
        ' columns, so cNO 6 is reset to 1.
        If rNO >= grdJyu.RowCount Or cNO >= grdJyu.ColumnCount Then
            rNO = 0 : cNO = 1
        End If

        NowRunning = False
        Me.ResumeLayout(True)
    End Sub
    Private Sub frmClassJSA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If sFin = False Then Exit Sub
        If WindowState <> FormWindowState.Minimized Then

            ' The grid is resized only above these thresholds; a width of 30 gives 450 and is left
            ' alone.
            If 15 * Me.Width <= 500 Then

            Else
                grdJyu.Width = Me.Width - 20 / GSngSysFntHRatio

            End If
            If 15 * Me.Height <= 1300 / GSngSysFntHRatio Then

            Else
                grdJyu.Height = Me.Height - 70 / GSngSysFntHRatio
            End If

        End If
    End Sub

    Private Sub frmClassJSA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Only the row matters: row 0 is the header, and rows 1 to gintClass map straight to class
    ''' numbers.
    ''' </summary>
    Private Sub grdJyu_DblClick(ByVal Colin As Int32, ByVal Rowin As Int32)
        Dim Op0 As Object
        Dim frmNew As frmClassJS
        If Rowin > 0 Then
            gintCNO = Rowin 'クラスは縦だった
        Else
            Exit Sub
        End If

        Me.WindowState = FormWindowState.Normal
        ' Op0 is late-bound. An open frmClassJS whose lblClass shows the same class number is
        ' reused instead of opening a second one.
        For Each Op0 In mdi2020.Instance.MdiChildren
            If "frmClassJS" = Op0.Name Then
                If Val(Op0.lblClass.Text) = gintCNO Then
                    Op0.Show()
                    Op0.WindowState = System.Windows.Forms.FormWindowState.Normal
                    Op0.BringToFront()
                    Exit Sub
                End If
            End If
        Next

        ' gintCNO is already set to the chosen class before the new window is created.
        frmNew = New frmClassJS()
        frmNew.Show()
        frmNew.BringToFront()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub grdJyu_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
    Private Sub grdJyu_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyUp

        Dim selectCol As Integer
        Dim selectRow As Integer

        'セルが選択されている場合
        If grdJyu.SelectedCells.Count > 0 Then
            'アクティブセルの列インデックスを取得
            selectCol = grdJyu.SelectedCells(0).ColumnIndex
            '行インデックスを取得
            selectRow = grdJyu.SelectedCells(0).RowIndex

            ' Enter (13) and Space (32) act like a double-click on the first selected cell.
            Select Case e.KeyValue
                Case 13
                    Call grdJyu_DblClick(selectCol, selectRow)
                Case 32
                    Call grdJyu_DblClick(selectCol, selectRow)
            End Select


        End If
    End Sub
    Private Sub grdJyu_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseUp

        Dim ypos As Single    'マウスが押された時あるいは離された時に変わる Y 位置
        Dim wRow As Int32

        ypos = e.Y                'クリック位置を取得
        ' Removes the header height; clicks in the header or on a grid with no class rows exit.
        ypos = ypos - grdJyu.Rows(0).Height
        If ypos <= 0 Or grdJyu.RowCount <= 1 Then Exit Sub
        wRow = grdJyu.FirstDisplayedScrollingRowIndex
        rNO = wRow


        ' Steps down one row per pass, subtracting the clicked row's height each time; the
        ' resulting row is only compared with gintJyugyo.
        Do While ypos > 0 And wRow < grdJyu.RowCount
            ypos = ypos - grdJyu.Rows(e.RowIndex).Height
            wRow = wRow + 1
            If wRow < grdJyu.RowCount Then
            End If
        Loop
        wRow = wRow - 1
        If wRow > gintJyugyo + 1 Then Exit Sub


    End Sub

    Private Sub grdJyu_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        grdJyu_DblClick(e.ColumnIndex, e.RowIndex)
    End Sub
End Class
