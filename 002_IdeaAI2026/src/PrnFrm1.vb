' Lets the user pick which teachers go into a printout and in what order, keeping each teacher's
' checked flag and rank in gintPrnOptTeach and mirroring them in one check box and one rank text
' box per teacher. On load, ranks saved in Teach().intPRTJun are checked and compacted, then
' PrnFrm1chkbox lays out and pages the controls. Checking a box gives the next free rank,
' unchecking closes the gap, and editing a rank box shifts the others through MoveTeacherRank. The
' combos and the order buttons do their work by checking boxes in a chosen sequence, and a rank
' order can be saved to or read from a text file. On close the ranks are written back to Teach()
' and WKintPrnOptTeach is rebuilt as a rank-to-teacher list before printing or returning to a
' preview form.
Option Strict Off
Option Explicit On

Partial Public Class PrnFrm1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Per-teacher check boxes indexed by teacher number from 1; slot 0 holds the designer's
    ''' template control.
    ''' </summary>
    Public chkSenPrn1() As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Tells FormClosing what to do: 1 prints, 5 returns to the preview after committing, 2 (the
    ''' default, also used when the window is simply closed) returns without committing.
    ''' </summary>
    Dim closetype As Integer = 2
    Dim WidthMax As Integer
    ''' <summary>
    ''' Paging state: PagePer controls fit on one page, PageNow is the shown page (1-based) and
    ''' PageMax the last page, used by the layout routine and the page-switch button.
    ''' </summary>
    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    Dim PagePer As Integer
    Dim teaRes As Integer
    Dim wkJfile As String
    ''' <summary>
    ''' Set to 1 once a checked teacher finds every rank taken, so the warning is shown only once
    ''' until a rank is handed out normally again.
    ''' </summary>
    Dim prnError As Integer
    ''' <summary>
    ''' True only while "select all" runs, so the rank-conflict warning and mass uncheck are
    ''' suppressed during that loop.
    ''' </summary>
    Dim allFLG As Boolean
    Public Command3() As System.Windows.Forms.Button
    Public Command4() As System.Windows.Forms.Button
    ''' <summary>
    ''' Becomes 1 when the layout routine leaves at least one teacher selectable; 0 means nothing
    ''' can be printed.
    ''' </summary>
    Private tCount As Integer
    Public comSenPrn1() As System.Windows.Forms.Button
    ''' <summary>
    ''' Rank text boxes, indexed like chkSenPrn1; their text is the rank shown to and typed by the
    ''' user.
    ''' </summary>
    Public txtSenPrin() As REMOVEcrlfTextBox

    Private Shared _instance As PrnFrm1
    ''' <summary>
    ''' Returns one shared form, creating a new one whenever none exists yet or the previous one was
    ''' disposed after closing.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As PrnFrm1
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New PrnFrm1()
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Moves teacher iTD from its stored rank to the rank typed in its box, shifting only checked
    ''' teachers in between so ranks stay a gapless 1..n. Example: ranks A=1, B=2, C=3, D=4 and D
    ''' typed 2: Sno=2, Eno=4, B becomes 3, C becomes 4, D gets 2. Nothing happens when the typed
    ''' rank equals the stored one.
    ''' </summary>
    Private Sub MoveTeacherRank(ByVal iTD As Integer)

        'ReNumber
        Dim iCnt As Integer
        Dim Sno As Integer, Eno As Integer

        ' Moving up: teachers at Sno up to but excluding Eno (the mover's old rank) each go down
        ' one place.
        If gintPrnOptTeach(iTD).iJUN > Val(Me.txtSenPrin(iTD).Text) Then
            '上下を入れ替え(カーソルが上にあるとき）

            Sno = Val(Me.txtSenPrin(iTD).Text)
            Eno = gintPrnOptTeach(iTD).iJUN

            For iCnt = 1 To gintTeach
                If gintPrnOptTeach(iCnt).FLG = 1 Then
                    If gintPrnOptTeach(iCnt).iJUN >= Sno And _
                    gintPrnOptTeach(iCnt).iJUN < Eno Then
                        gintPrnOptTeach(iCnt).iJUN = gintPrnOptTeach(iCnt).iJUN + 1
                        Me.txtSenPrin(iCnt).Text = CStr(gintPrnOptTeach(iCnt).iJUN)
                    End If
                End If
            Next iCnt
            gintPrnOptTeach(iTD).iJUN = Sno

        ElseIf gintPrnOptTeach(iTD).iJUN < Val(Me.txtSenPrin(iTD).Text) Then
            '上下を入れ替え(カーソルが上にあるとき）
            Sno = gintPrnOptTeach(iTD).iJUN
            Eno = Val(Me.txtSenPrin(iTD).Text)
            For iCnt = 1 To gintTeach
                If gintPrnOptTeach(iCnt).FLG = 1 Then
                    If gintPrnOptTeach(iCnt).iJUN > Sno And _
                    gintPrnOptTeach(iCnt).iJUN <= Eno Then
                        gintPrnOptTeach(iCnt).iJUN = gintPrnOptTeach(iCnt).iJUN - 1
                        Me.txtSenPrin(iCnt).Text = CStr(gintPrnOptTeach(iCnt).iJUN)
                    End If
                End If
            Next iCnt
            gintPrnOptTeach(iTD).iJUN = Eno
        End If
    End Sub

    ''' <summary>
    ''' Removes teacher iTD from the order: its rank, flag and box are cleared, every higher rank
    ''' moves up one, and gintPrnTjunMax becomes the highest rank left. Example: ranks 1 to 4 with
    ''' rank 2 dropped leaves 1, 2, 3 and a max of 3. A teacher that had no rank (Sno = 0) shifts
    ''' nobody; only the max is recomputed.
    ''' </summary>
    Private Sub DropTeacherRank(ByVal iTD As Integer)
        'ReNumber
        Dim iCnt As Integer
        Dim Sno As Integer, JUNMAX As Integer

        Sno = gintPrnOptTeach(iTD).iJUN
        gintPrnOptTeach(iTD).iJUN = 0
        gintPrnOptTeach(iTD).FLG = 0
        Me.txtSenPrin(iTD).Text = ""
        JUNMAX = 0

        On Error Resume Next
        For iCnt = 1 To gintTeach
            If Sno > 0 And Sno < gintPrnOptTeach(iCnt).iJUN Then
                If gintPrnOptTeach(iCnt).iJUN > 0 Then
                    gintPrnOptTeach(iCnt).iJUN = gintPrnOptTeach(iCnt).iJUN - 1
                    Me.txtSenPrin(iCnt).Text = CStr(gintPrnOptTeach(iCnt).iJUN)
                End If
            End If
            ' The max is taken after the shift, so it reflects the compacted ranks.
            If gintPrnOptTeach(iCnt).iJUN > JUNMAX Then
                JUNMAX = gintPrnOptTeach(iCnt).iJUN
            End If
        Next iCnt
        gintPrnTjunMax = JUNMAX
    End Sub

    ''' <summary>
    ''' Checking gives a teacher without a rank the next rank, gintPrnTjunMax + 1, so the print
    ''' order follows the order of checking. Unchecking removes its rank through DropTeacherRank.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer
        Index = eventSender.Tag

        ' The new rank's display text is set before any later edits; the box is what
        ' MoveTeacherRank reads.
        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintPrnOptTeach(Index).FLG = 1
            If gintPrnOptTeach(Index).iJUN > 0 Then
                Me.txtSenPrin(Index).Text = CStr(gintPrnOptTeach(Index).iJUN)
            Else
                ' Every rank up to gintTeach is already taken, yet this teacher has none, so the
                ' stored order is inconsistent; outside "select all" the user is warned and every
                ' box is cleared.
                If gintPrnTjunMax >= gintTeach Then
                    If prnError = 0 Then
                        If allFLG = False Then
                            MessageBox.Show(mdi2020.Instance, "印刷の番号指定に欠番がありました。再度選択しなおしてください。", "印刷順のエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Dim iCnt As Integer
                            For iCnt = 1 To gintTeach
                                chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Unchecked
                                gintPrnOptTeach(iCnt).FLG = 0
                            Next iCnt
                        End If
                        prnError = 1
                    End If
                Else
                    prnError = 0
                    gintPrnTjunMax = gintPrnTjunMax + 1
                    gintPrnOptTeach(Index).iJUN = gintPrnTjunMax
                    Me.txtSenPrin(Index).Text = CStr(gintPrnOptTeach(Index).iJUN)
                End If
            End If
        Else
            Call DropTeacherRank(Index)
        End If
    End Sub

    '科,ｺﾒﾝﾄｺﾝﾎﾞが変更されたとき、該当する科ｺﾒﾝﾄの先生をチェックにする
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged

        ' Load fills the combo while it is disabled, so the handler ignores those changes.
        If Combo1.Enabled = False Then Exit Sub

        'チェックを付ける

        Dim iCnt As Integer
        Dim iFLG As Integer
        iFLG = 2
        ' Indexes 0 and 1 are skipped; index 1 is the prompt item inserted at load. For a real
        ' item, every enabled teacher whose strZoku2 contains the item text (case-insensitive
        ' substring) is checked; boxes are only ever added, never cleared here, so each match gets
        ' the next rank in teacher order.
        If Me.Combo1.SelectedIndex > 1 And Combo1.Enabled = True Then
            iFLG = 0
            For iCnt = 1 To gintTeach        '科・ｺﾒﾝﾄがマッチしたらチェックをつける
                If chkSenPrn1(iCnt).Enabled AndAlso InStr(1, Teach(iCnt).strZoku2, Trim(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
                    chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Checked
                    iFLG = 1
                End If
            Next iCnt
        End If

    End Sub

    '学年ｺﾝﾎﾞが変更されたとき、該当する科ｺﾒﾝﾄの先生をチェックにする
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged

        ' Same scheme as Combo1 but matching strZoku1 against the selected grade item.
        If Combo2.Enabled = False Then Exit Sub

        'チェックを付ける

        If Me.Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            Dim iCnt As Integer
            For iCnt = 1 To gintTeach        '学年がマッチしたらチェックをつける
                If chkSenPrn1(iCnt).Enabled AndAlso InStr(1, Teach(iCnt).strZoku1, Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
                    chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Checked
                End If
            Next iCnt
        End If

    End Sub

    '校務ｺﾝﾎﾞが変更されたとき、該当する科ｺﾒﾝﾄの先生をチェックにする
    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged

        ' Same scheme as Combo1 but matching strZoku4 against the selected item.
        If Combo3.Enabled = False Then Exit Sub

        'チェックを付ける

        Dim iCnt As Integer
        Dim iFLG As Integer
        iFLG = 2
        If Me.Combo3.SelectedIndex > 1 And Combo3.Enabled = True Then
            iFLG = 0
            For iCnt = 1 To gintTeach        '校務がマッチしたらチェックをつける
                If chkSenPrn1(iCnt).Enabled AndAlso InStr(1, Teach(iCnt).strZoku4, Trim(FandS.CMBGetItemString(Combo3, Combo3.SelectedIndex)), CompareMethod.Text) > 0 Then
                    chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Checked
                    iFLG = 1
                End If
            Next iCnt
        End If
    End Sub

    'ヘルプボタン
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call subHELPOpen("html/0508233k.htm")  '指定したHTMLヘルプをブラウザで開く
    End Sub

    '受け持ちコマンドボタン
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        ' The four selection arrays are discarded and recreated sized to their counts plus one, so
        ' earlier selections do not carry over.
        gintSELClass = Nothing
        gintSELRoom = Nothing
        gintSELLesson = Nothing
        gintSELTeach = Nothing
        System.Windows.Forms.Application.DoEvents()

        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)

        Dim iCnt As Integer
        Dim iCnt2 As Integer
        Dim iCnt3 As Integer

        Call sFILFLG(gintSELRoom, gintRoom)
        Call sFILFLG(gintSELTeach, gintTeach)

        gintSELLesson(0).iNum = 0

        ' Two dialogs run in turn, first for lessons, then for classes; slot 0's iNum is cleared
        ' beforehand and a dialog that leaves it 0 ends the command without changing any check
        ' box.
        frmAIL.Instance.ShowDialog(mdi2020.Instance)
        If gintSELLesson(0).iNum = 0 Then Exit Sub
        gintSELClass(0).iNum = 0
        frmAIC.Instance.ShowDialog(mdi2020.Instance)
        If gintSELClass(0).iNum = 0 Then Exit Sub

        ' For each selected class, teachers of JUGYO entries whose first CRLT item has this intC
        ' and a selected intL are checked, then the same for every CRLT item of every Sentaku
        ' entry; out-of-range intL or intT values are skipped rather than indexed.
        For iCnt = 1 To gintClass
            If gintSELClass(iCnt).FLG > 0 Then
                For iCnt2 = 1 To gintJyugyo
                    If JUGYO(iCnt2).CRLT(0).intC = iCnt Then
                        If JUGYO(iCnt2).CRLT(0).intL > 0 And JUGYO(iCnt2).CRLT(0).intL <= gintLesson Then
                            If gintSELLesson(JUGYO(iCnt2).CRLT(0).intL).FLG > 0 Then
                                If JUGYO(iCnt2).CRLT(0).intT > 0 And JUGYO(iCnt2).CRLT(0).intT <= gintTeach Then
                                    chkSenPrn1(JUGYO(iCnt2).CRLT(0).intT).CheckState = System.Windows.Forms.CheckState.Checked
                                End If
                            End If
                        End If
                    End If
                Next iCnt2
                For iCnt2 = 1 To gintSJyugyo
                    For iCnt3 = 1 To Sentaku(iCnt2).intCRLTMAX
                        If Sentaku(iCnt2).CRLT(iCnt3).intC = iCnt Then
                            If Sentaku(iCnt2).CRLT(iCnt3).intL > 0 And Sentaku(iCnt2).CRLT(iCnt3).intL <= gintLesson Then
                                If gintSELLesson(Sentaku(iCnt2).CRLT(iCnt3).intL).FLG > 0 Then
                                    If Sentaku(iCnt2).CRLT(iCnt3).intT > 0 And Sentaku(iCnt2).CRLT(iCnt3).intT <= gintTeach Then
                                        chkSenPrn1(Sentaku(iCnt2).CRLT(iCnt3).intT).CheckState = System.Windows.Forms.CheckState.Checked
                                    End If
                                End If
                            End If
                        End If
                    Next iCnt3
                Next iCnt2
            End If
        Next iCnt

        System.Windows.Forms.Application.DoEvents()

    End Sub

    '学年順・科ｺﾒﾝﾄ順ボタン
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_1.Click, _Command3_0.Click
        Dim Index As Integer = eventSender.Tag

        ' Starts from an empty order by clicking "clear all", so the ranks below follow the
        ' sequence of checking alone.
        Call comSenPrn1_Click(comSenPrn1(3), New System.EventArgs())

        Dim iCnt As Integer, iCnt2 As Integer
        Select Case Index
            ' Teachers whose strZoku3 equals a class name are checked in class order first; then
            ' stepping Combo2 through every item fires its handler, which checks each grade's
            ' teachers in turn, so grade order becomes print order.
            Case 0
                For iCnt = 1 To gintClass
                    For iCnt2 = 1 To gintTeach
                        If Trim(Class_Renamed(iCnt).strName) = Trim(Teach(iCnt2).strZoku3) Then
                            chkSenPrn1(iCnt2).CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                    Next iCnt2
                Next iCnt
                For iCnt = 1 To Me.Combo2.Items.Count - 1
                    Me.Combo2.SelectedIndex = iCnt
                Next iCnt
            Case 1
                ' Stepping Combo1 through every item ranks teachers group by group in the combo's
                ' item order.
                For iCnt = 1 To Me.Combo1.Items.Count - 1
                    Me.Combo1.SelectedIndex = iCnt
                Next iCnt
        End Select
        ' Finishes with "select all", which appends every remaining enabled teacher after those
        ' already ranked.
        Call comSenPrn1_Click(comSenPrn1(2), New System.EventArgs())
    End Sub



    '順を保存ボタン、順を読込ボタン
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command4_0.Click, _Command4_1.Click
        Dim Index As Integer = eventSender.Tag

        Select Case Index
            Case 0 '現在の順を保存
                ' Asks for a target file starting from a default name; an empty result means the
                ' user gave none. The chosen path is remembered in the registry only when the
                ' write returned 0.
                Me.wkJfile = fstrGetPathName(fstrPathFlg.FTEA, "先生順データ.txt")
                If Me.wkJfile <> "" Then
                    If 0 = subSenseiJyunPut(wkJfile) Then
                        SaveSetting("ideaAI2026T", "Recent", "TJFile", wkJfile)
                    End If
                End If
            Case 1
                ' The last path used is read back from the registry as the starting point for
                ' choosing the file to load.
                Me.wkJfile = GetSetting("ideaAI2026T", "Recent", "TJFile", "")

                Me.wkJfile = fstrGetPathName(10, Me.wkJfile)
                If Me.wkJfile <> "" Then
                    If 0 = subSenseiJyunGet(wkJfile) Then
                        SaveSetting("ideaAI2026T", "Recent", "TJFile", wkJfile)
                    End If
                End If
        End Select
    End Sub


    'comSenPrn1(0)   印刷
    'comSenPrn1(1)   キャンセル
    'comSenPrn1(2)   全選択ボタン
    'comSenPrn1(3)   全解除ボタン
    'comSenPrn1(4)  表示真切替ボタン
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_6.Click, _comSenPrn1_5.Click, _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
        Dim Index As Integer = eventSender.Tag
        Dim iCnt As Integer
        Dim FLG As Integer
        Select Case Index
            ' Print (0) and the alternative output button (6) both refuse to close while no box is
            ' checked; the chosen closetype then decides in FormClosing what happens.
            Case 0, 6
                For iCnt = 1 To gintTeach
                    If chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then
                        FLG = 1
                    End If
                Next iCnt
                If FLG = 0 Then
                    MessageBox.Show(mdi2020.Instance, "何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", "印刷対象を選択してください")
                    Exit Sub
                End If
                If Index = 0 Then
                    closetype = 1
                Else
                    closetype = 5
                End If
                Me.Close()
            Case 1
                closetype = 2
                Me.Close()

            Case 2
                ' If the first pass hit a rank conflict, every box is unchecked, which drops all
                ' ranks, and the pass is repeated so ranks are handed out afresh from 1.
                allFLG = True

                For iCnt = 1 To gintTeach
                    If chkSenPrn1(iCnt).Enabled = True Then
                        chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next iCnt
                If prnError = 1 Then
                    '２回目以降の失敗の時
                    For iCnt = 1 To gintTeach
                        chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Unchecked
                    Next iCnt
                    For iCnt = 1 To gintTeach
                        If chkSenPrn1(iCnt).Enabled = True Then
                            chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                    Next iCnt
                End If
                allFLG = False

            Case 3
                For iCnt = 1 To gintTeach
                    chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next iCnt
            ' Page switch: hides the current page's controls, advances PageNow wrapping from
            ' PageMax back to 1, and shows the new page. Example with PagePer 40 on page 1:
            ' teachers 1 to 40 are hidden and 41 to 80 shown, stopping at gintTeach.
            Case 4
                For iCnt = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If iCnt > gintTeach Then Exit For
                    chkSenPrn1(iCnt).Visible = False
                    txtSenPrin(iCnt).Visible = False
                Next iCnt
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For iCnt = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If iCnt > gintTeach Then Exit For
                    chkSenPrn1(iCnt).Visible = True
                    txtSenPrin(iCnt).Visible = True
                Next iCnt
        End Select
    End Sub


    Private Sub fmdcPrnFrm1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim iCnt As Integer, iCnt2 As Integer
        Dim SenFLG As Boolean
        ReDim Command3(1)
        Command3(0) = _Command3_0
        Command3(1) = _Command3_1
        ReDim Command4(1)
        Command4(0) = _Command4_0
        Command4(1) = _Command4_1
        ' The control arrays start empty; the CntMake helpers size them for gintTeach teachers and
        ' the designer controls are put into slot 0.
        ReDim chkSenPrn1(-1)
        ReDim comSenPrn1(6)
        comSenPrn1(0) = _comSenPrn1_0
        comSenPrn1(1) = _comSenPrn1_1
        comSenPrn1(2) = _comSenPrn1_2
        comSenPrn1(3) = _comSenPrn1_3
        comSenPrn1(4) = _comSenPrn1_4
        comSenPrn1(5) = _comSenPrn1_5
        comSenPrn1(6) = _comSenPrn1_6
        ReDim txtSenPrin(-1)

        ' Resized keeping contents so earlier flags and ranks survive; slot gintTeach+1 is spare.
        ReDim Preserve gintPrnOptTeach(gintTeach + 1)
        ReDim Preserve WKintPrnOptTeach(gintTeach + 1)
        CntMake.CheckBoxARM(chkSenPrn1, gintTeach)
        chkSenPrn1(0) = _chkSenPrn1_0
        CntMake.TextBoxARM(txtSenPrin, gintTeach)
        txtSenPrin(0) = _txtSenPrin_0


        tCount = 0
        comSenPrn1(5).Visible = False
        ' Defaults to the cancel behaviour so closing the window without a button returns to the
        ' preview unchanged.
        closetype = 2

        gintPrnTjunMax = 0
        ' SenFLG marks that no usable saved order exists; here it is set when every Teach entry
        ' has rank 0.
        If Array.TrueForAll(Teach, Function(ByVal wkinside As tblTeach) As Boolean
                                       Return wkinside.intPRTJun = 0
                                   End Function) Then
            SenFLG = True
        End If
        ' Copies saved ranks: a rank above gintTeach is invalid and clears the teacher, and a rank
        ' already held by an earlier teacher is cleared from the later one.
        ' WKintPrnOptTeach(rank).iNum then maps each rank to its teacher; all rank-0 teachers
        ' write to slot 0.
        For iCnt = 1 To gintTeach '末尾に回す
            gintPrnOptTeach(iCnt).iJUN = Teach(iCnt).intPRTJun
            If gintPrnOptTeach(iCnt).iJUN > gintTeach Then
                SenFLG = True
                gintPrnOptTeach(iCnt).iJUN = 0
                gintPrnOptTeach(iCnt).FLG = 0
            Else
                If iCnt > 1 Then '２ばんめ意降を検索して空き番号を確保する
                    For iCnt2 = 1 To iCnt - 1
                        If gintPrnOptTeach(iCnt).iJUN = gintPrnOptTeach(iCnt2).iJUN Then
                            gintPrnOptTeach(iCnt).iJUN = 0
                            gintPrnOptTeach(iCnt).FLG = 0
                        End If
                    Next iCnt2
                End If
            End If
            WKintPrnOptTeach(gintPrnOptTeach(iCnt).iJUN).iNum = iCnt
        Next iCnt
        ' Slot 0's iJUN is reused as a "gap found" flag while walking ranks 1..gintTeach in order.
        WKintPrnOptTeach(0).iJUN = 0
        Dim iCha As Integer
        For iCnt = 1 To gintTeach
            ' At the first rank with no teacher the flag is set, and from then on every teacher at
            ' a later rank loses its rank; gintPrnTjunMax ends at the last rank before the gap.
            ' Example with four teachers at saved ranks 1, 2 and 4: rank 3 is empty, the teacher
            ' at rank 4 is cleared and the max is 2.
            If gintPrnBANGO <> 54 Then
                If WKintPrnOptTeach(iCnt).iNum = 0 Then
                    WKintPrnOptTeach(0).iJUN = 1
                End If
                If WKintPrnOptTeach(0).iJUN = 1 Then
                    gintPrnOptTeach(WKintPrnOptTeach(iCnt).iNum).iJUN = 0
                    gintPrnOptTeach(WKintPrnOptTeach(iCnt).iNum).FLG = 0
                Else
                    gintPrnTjunMax = iCnt
                End If
            Else
                ' For print number 54, a rank whose teacher gives fintCMPInHn 0 has its slot
                ' emptied in the map; other ranks follow the same gap rule as above.
                iCha = fintCMPInHn(InTeach2020(WKintPrnOptTeach(iCnt).iNum), HnTeach2020(WKintPrnOptTeach(iCnt).iNum))
                If iCha = 0 Then
                    WKintPrnOptTeach(iCnt).iNum = 0
                    gintPrnOptTeach(WKintPrnOptTeach(iCnt).iNum).iJUN = 0
                    gintPrnOptTeach(WKintPrnOptTeach(iCnt).iNum).FLG = 0
                Else
                    If WKintPrnOptTeach(iCnt).iNum = 0 Then
                        WKintPrnOptTeach(0).iJUN = 1
                    End If
                    If WKintPrnOptTeach(0).iJUN = 1 Then
                        gintPrnOptTeach(WKintPrnOptTeach(iCnt).iNum).iJUN = 0
                        gintPrnOptTeach(WKintPrnOptTeach(iCnt).iNum).FLG = 0
                    Else
                        gintPrnTjunMax = iCnt
                    End If
                End If
            End If
        Next iCnt

        ' Each combo is filled while disabled, gets a prompt item at index 1 and has it selected,
        ' so none of the handlers checks anything during setup.
        Me.Combo2.Enabled = False
        Call sComb2Set(Me.Combo2, "")
        Me.Combo2.Items.Insert(1, "学年指定")
        Me.Combo2.SelectedIndex = 1
        Me.Combo2.Enabled = True
        Me.Combo1.Enabled = False
        Call sComb1Set(Me.Combo1, "")
        Me.Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
        Me.Combo1.SelectedIndex = 1
        Me.Combo1.Enabled = True
        Me.Combo3.Enabled = False
        Call sComb3Set(Me.Combo3, "")
        Me.Combo3.Items.Insert(1, "校務ほかの指定")
        Me.Combo3.SelectedIndex = 1
        Me.Combo3.Enabled = True

        ' Only print number 41 shows the extra button and shifts the help button to make room.
        Select Case gintPrnBANGO
            Case 1, 4
            Case 7, 14
            Case 41
                Me.Command1.Left = 360
                comSenPrn1(5).Visible = True
        End Select

        Me.Text = gstrPrnCapName '印刷物の名前を指定
        comSenPrn1(0).Text = gstrComCapName '印刷ボタンの名前を指定


        PageNow = 1
        ' Handlers are attached before the layout runs, so the CheckState set there goes through
        ' chkSenPrn1_CheckStateChanged; teachers that already hold a rank only have it
        ' redisplayed.
        Call ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        Call ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        Call ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        Call ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)

        ' DialogDesign receives the layout routine PrnFrm1chkbox and the paging fields; the checks
        ' after this point rely on tCount, which only that routine sets.
        Call DialogDesign(Me, 554, 500, 500, 500, chkSenPrn1, _comSenPrn1_4, 10, gintTeach,
                          New System.Threading.Tasks.Task(AddressOf PrnFrm1chkbox), PageLow, 20, PagePer, PageMax, WidthMax, PageNow, True)
        Call ReduceTextLength(chkSenPrn1, 16)

        'チェック指定のクラスのメンバーの数分チェックボックス配列を探す

        Me.Controls.AddRange(chkSenPrn1)
        Me.Controls.AddRange(txtSenPrin)

        ' tCount 0 with teachers present means no teacher passed the print-specific filter; with
        ' gintTeach 0 there are no teachers at all.
        If tCount = 0 Then
            If gintTeach > 0 Then
                MessageBox.Show(mdi2020.Instance,
                                "印刷対象になる授業を変更された先生がいません。振り替えの作業を行ったあとで印刷を行ってください。",
                                "印刷対象がありません",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            Else
                MessageBox.Show(mdi2020.Instance,
                                "先生が登録されていません。",
                                "印刷対象がありません",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            End If
        Else    'MessageBoxを出す場合、PrnFrm1chkbox内の表示が遅くなるので、先にMessageBoxを処理する。
            ' The guide text is shown at most once per program run, controlled by MESfmdcPrnFrm1.
            If MESfmdcPrnFrm1 = 0 Then
                gstrGuideMES(1) = _
                              "チェックを付けて先生を指定します。チェックした順番になります。" & vbCr & _
                              vbCr & _
                              "番号を変更して順番を変えることもできます。「全解除」や「全選択」などまとめての処理も可能です。" & vbCr & _
                              vbCr & _
                              "「全解除」したあと、コンボボックスで対象のみにチェックを付けることもできます"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
                MESfmdcPrnFrm1 = 1
            End If
        End If


        ' When nothing is checked and the array has more than two elements with the first teacher
        ' enabled, the max is reset so that checking teacher 1 gives it rank 1.
        If tCount = 0 AndAlso Array.TrueForAll(chkSenPrn1, Function(ByVal cb As System.Windows.Forms.CheckBox) As Boolean
                                                               Return cb.CheckState = System.Windows.Forms.CheckState.Unchecked
                                                           End Function) Then
            If chkSenPrn1.Length > 2 AndAlso chkSenPrn1(1).Enabled Then
                '全てがどれもチェックされていないとき、で、中身がある時に初期値設定
                gintPrnTjunMax = 0
                chkSenPrn1(1).CheckState = System.Windows.Forms.CheckState.Checked
            End If
        Else
            ' With no reusable saved order every rank is cleared. DropTeacherRank(1) on an
            ' all-zero table only resets gintPrnTjunMax to 0.
            If SenFLG = True Then
                For iCnt = 1 To gintTeach
                    chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Unchecked
                    gintPrnOptTeach(iCnt).FLG = 0
                    gintPrnOptTeach(iCnt).iJUN = 0
                    Me.txtSenPrin(iCnt).Text = ""
                Next iCnt
                If chkSenPrn1.Length > 2 Then
                    Call DropTeacherRank(1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Positions, sizes and initial states the per-teacher controls: each page holds PagePer
    ''' teachers in columns of 20, coordinates are twips divided by 15 and by the font ratio, and
    ''' each rank box sits directly left of its check box. Example with PagePer 40 and teacher 23:
    ''' row 2 and column 1 give Top=(3*280+500)/15 and Left=(2*1700-1000)/15=160, both divided by
    ''' GSngSysFntHRatio.
    ''' </summary>
    Private Sub PrnFrm1chkbox()
        Dim iCnt As Integer

        '---------------チェック・テキストボックス作成--------------

        tCount = 0

        For iCnt = 1 To gintTeach

            ' With colouring off every name uses one fixed OLE colour; otherwise the teacher's own
            ' lngColor.
            If gintTColorFlg = 0 Then
                chkSenPrn1(iCnt).ForeColor = ColorTranslator.FromOle(-2147483630)
            Else
                chkSenPrn1(iCnt).ForeColor = ColorTranslator.FromOle(Teach(iCnt).lngColor)
            End If
            chkSenPrn1(iCnt).Top = 1 / 15 * (((((iCnt - 1) Mod PagePer) Mod 20) + 1) * 280 + 500) / GSngSysFntHRatio

            'チェックボックスの表示間隔
            chkSenPrn1(iCnt).Left = 1 / 15 * ((Int(((iCnt - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / GSngSysFntHRatio
            chkSenPrn1(iCnt).Text = Trim(Teach(iCnt).strName)

            ' Only teachers on page PageNow start visible; page = Int((index-1)/PagePer)+1.
            chkSenPrn1(iCnt).Visible = Int((iCnt - 1) / PagePer) + 1 = PageNow
            chkSenPrn1(iCnt).TabIndex = iCnt
            chkSenPrn1(iCnt).Height = 16 / GSngSysFntHRatio
            chkSenPrn1(iCnt).Width = 80 / GSngSysFntHRatio
            ' Long names get smaller fonts: 2 points less from 6 characters, another 1.5 less from
            ' 9.
            If Len(Trim(Teach(iCnt).strName)) >= 6 Then
                chkSenPrn1(iCnt).Font = NFontSize(chkSenPrn1(iCnt).Font, chkSenPrn1(iCnt).Font.SizeInPoints - 2)
                If Len(Trim(Teach(iCnt).strName)) >= 9 Then
                    chkSenPrn1(iCnt).Font = NFontSize(chkSenPrn1(iCnt).Font, chkSenPrn1(iCnt).Font.SizeInPoints - 1.5)
                End If
            End If
            txtSenPrin(iCnt).Height = 15 / GSngSysFntHRatio
            txtSenPrin(iCnt).Width = txtSenPrin(0).Width
            txtSenPrin(iCnt).Top = 1 / 15 * (((((iCnt - 1) Mod PagePer) Mod 20) + 1) * 280 + 500) / GSngSysFntHRatio
            txtSenPrin(iCnt).Left = chkSenPrn1(iCnt).Left - txtSenPrin(iCnt).Width
            txtSenPrin(iCnt).Visible = Int((iCnt - 1) / PagePer) + 1 = PageNow
            txtSenPrin(iCnt).TabIndex = iCnt
            '新設１１月１６日
            If gintPrnOptTeach(iCnt).iJUN > 0 And gintPrnOptTeach(iCnt).iJUN <= gintTeach Then
                Me.txtSenPrin(iCnt).Text = CStr(gintPrnOptTeach(iCnt).iJUN)
                gintPrnOptTeach(iCnt).FLG = 1
            Else
                gintPrnOptTeach(iCnt).iJUN = 0
                gintPrnOptTeach(iCnt).FLG = 0
                Me.txtSenPrin(iCnt).Text = ""
            End If

            chkSenPrn1(iCnt).CheckState = gintPrnOptTeach(iCnt).FLG

            ' For print numbers 54 and 19, teachers whose fintCMPInHn result is 0 are unchecked
            ' and disabled; tCount records that at least one teacher stayed selectable.
            If gintPrnBANGO = 54 Then
                If fintCMPInHn(InTeach2020(iCnt), HnTeach2020(iCnt)) = 0 Then
                    chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Unchecked
                    txtSenPrin(iCnt).Enabled = False
                    chkSenPrn1(iCnt).Enabled = False
                Else
                    tCount = 1
                End If
            ElseIf gintPrnBANGO = 19 Then
                If fintCMPInHn(InTeach2020(iCnt), HnTeach2020(iCnt)) = 0 Then
                    chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Unchecked
                    txtSenPrin(iCnt).Enabled = False
                    chkSenPrn1(iCnt).Enabled = False
                Else
                    tCount = 1
                End If
            Else
                tCount = 1
            End If
        Next iCnt
    End Sub

    Private Sub fmdcPrnFrm1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel path: return to the preview form, PrnSet2 when the print button caption is
        ' "HTMLへ", otherwise PrnSet or PrnSet1 depending on gintFileflg.
        If closetype = 2 Then
            If Not comSenPrn1(0).Text = "HTMLへ" Then
                If gintFileflg = 0 Then
                    PrnSet.Instance.Show()
                Else
                    PrnSet1.Instance.Show()
                End If
            Else
                PrnSet2.Instance.Show()
            End If
        Else
            Dim iCnt As Integer, iCnt2 As Integer
            ' Commit path: the final check box states become the flags, and the ranks are stored
            ' in Teach() so the next load starts from this order.
            For iCnt = 1 To gintTeach
                If chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then
                    gintPrnOptTeach(iCnt).FLG = 1
                Else
                    gintPrnOptTeach(iCnt).FLG = 0
                End If
            Next iCnt
            If gintPrnBANGO = 4 Or gintPrnBANGO = 7 Or gintPrnBANGO = 14 Then
                gintPrnMojiNum = gintLetters
            End If
            For iCnt = 1 To gintTeach
                Teach(iCnt).intPRTJun = gintPrnOptTeach(iCnt).iJUN
            Next iCnt
            'WKintPrnOptTeach を使いまわしていた！
            ReDim WKintPrnOptTeach(gintTeach + 1)
            For iCnt = 1 To gintTeach
                If iCnt <= gintPrnTjunMax Then
                    For iCnt2 = 1 To gintTeach
                        If gintPrnOptTeach(iCnt2).iJUN = iCnt Then
                            WKintPrnOptTeach(iCnt) = gintPrnOptTeach(iCnt2).Clones
                            WKintPrnOptTeach(iCnt).iNum = iCnt2
                            Exit For
                        End If
                    Next iCnt2
                Else
                    WKintPrnOptTeach(iCnt).FLG = 0
                    WKintPrnOptTeach(iCnt).iNum = 0
                End If
            Next iCnt
            WKintPrnOptTeach(0).iNum = gintPrnTjunMax
            ' closetype 1 prints; 5 shows the preview again and, after DoEvents, forces it to
            ' redraw with the new selection.
            Me.Visible = False
            If closetype = 1 Then
                CDLinsatu()
            Else
                If Not comSenPrn1(0).Text = "HTMLへ" Then '印刷プレビュー画面なら印刷プレビュー画面に戻る
                    If gintFileflg = 0 Then
                        PrnSet.Instance.Show()
                        System.Windows.Forms.Application.DoEvents()
                        PrnSet.Instance.PicPreView_Paint(PrnSet.Instance.PicPreview)
                    Else
                        PrnSet1.Instance.Show()
                        System.Windows.Forms.Application.DoEvents()
                        PrnSet1.Instance.fmdcPrnSettei1_Activated(PrnSet1.Instance, New System.EventArgs())
                    End If
                Else
                    PrnSet2.Instance.Show()
                End If
            End If
        End If
    End Sub

    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        ' Static guard: checking a box here can raise further events, and a nested Enter is
        ' ignored until this one finishes.
        Static PRinFlag As Boolean
        If PRinFlag = True Then Exit Sub
        PRinFlag = True
        ' Entering an empty rank box checks the teacher, which gives it the next rank.
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        ' Enter and Esc would otherwise trigger the print and cancel buttons while typing; Leave
        ' restores them.
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Call Text_Sel(txtSenPrin(Index))

        PRinFlag = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        ' Enter commits the typed rank through the Leave logic; Esc first restores the stored
        ' rank, then commits, which changes nothing. In both cases focus moves to the print
        ' button.
        If KeyAscii = 13 Then
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            Me.comSenPrn1(0).Focus()
        ElseIf KeyAscii = 27 Then
            Me.txtSenPrin(Index).Text = CStr(gintPrnOptTeach(Index).iJUN)
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            Me.comSenPrn1(0).Focus()
        End If
        ' A key code of 0 is marked handled so the Enter or Esc character never reaches the box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        'テキストボックスから移動した時、データチェック
        Dim Index As Integer = eventSender.Tag
        ' Static guard against re-entry while the rank update below runs.
        Static PRinFlag As Boolean
        If PRinFlag = True Then Exit Sub
        PRinFlag = True
        ' Full-width characters are narrowed using the Japanese locale, so a rank typed as
        ' full-width digits reads correctly in Val.
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow, 1041)
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' The rank is clamped to 1..gintPrnTjunMax before moving. Example with max 5: "9"
            ' becomes 5, and "0" or text that Val reads as 0 becomes 1.
            If Val(txtSenPrin(Index).Text) > gintPrnTjunMax Then
                txtSenPrin(Index).Text = CStr(gintPrnTjunMax)
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = "1"
            End If
            Call MoveTeacherRank(Index)
        End If
        Me.AcceptButton = Me.comSenPrn1(0)
        Me.CancelButton = Me.comSenPrn1(1)
        PRinFlag = False
        System.Windows.Forms.Application.DoEvents()

    End Sub
    Private Sub fmdcPrnFrm1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every control in both arrays, slot 0 included.
        Array.ForEach(Me.chkSenPrn1, Sub(ByVal cbox As CheckBox)
                                         cbox.Dispose()
                                     End Sub)
        Array.ForEach(Me.txtSenPrin, Sub(ByVal tbox As REMOVEcrlfTextBox)
                                         tbox.Dispose()
                                     End Sub)
    End Sub

    ''' <summary>
    ''' Writes the current order to a text file and returns 0, or the Visual Basic error number on
    ''' failure; a nested call while one is running returns 0 at once.
    ''' </summary>
    Private Function subSenseiJyunPut(ByVal sFilename As String) As Integer
        Static MoveFLG As Boolean
        If MoveFLG = True Then Exit Function
        MoveFLG = True

        'ファイルオープン前の　外的条件を満たすことができない(ドライブ名の間違え,フロッピィーが入っていない等）場合は
        'エラートラもではなく、ここでエラー修正して再度この関数を呼び出してください
        '警告ダイアログボックスを表示して、

        subSenseiJyunPut = 0

        Dim wkCurDir As String

        wkCurDir = CurDir()

        On Error GoTo subSenseiJyunPut_ERROR


        Dim wkFSG As Integer
        wkFSG = FreeFile()
        FileOpen(wkFSG, sFilename, OpenMode.Output)


        Dim iCnt As Integer, iCnt2 As Integer
        'iCnt は　GINTTEACH
        Dim cnt As Integer
        cnt = 0

        '★行制約条件があるので
        '★ｐｒｉｎｔを経由しないと先生順の保存は正しくできない
        For iCnt = 1 To gintTeach
            If txtSenPrin(iCnt).Text <> "" Then
                cnt = cnt + 1
            End If
        Next iCnt

        WriteLine(wkFSG, "TJunDATA:", cnt)

        ' One line per rank in ascending order: the first teacher whose box shows that rank,
        ' written as the rank (negative when the box is unchecked) and the check box caption.
        ' Example: rank 2 for an unchecked teacher is written as -2 with its name.
        For iCnt2 = 1 To gintTeach
            For iCnt = 1 To gintTeach
                If txtSenPrin(iCnt).Text <> "" Then
                    If iCnt2 = Math.Abs(CShort(txtSenPrin(iCnt).Text)) Then
                        If chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Checked Then
                            WriteLine(wkFSG, iCnt2, chkSenPrn1(iCnt).Text)
                        Else
                            WriteLine(wkFSG, 0 - iCnt2, chkSenPrn1(iCnt).Text)
                        End If
                        Exit For
                    End If
                End If
            Next iCnt
        Next iCnt2

        FileClose(wkFSG)

        On Error GoTo 0

        MoveFLG = False
        Exit Function

subSenseiJyunPut_ERROR:

        subSenseiJyunPut = Err.Number

        Select Case Err.Number
            'イベントビジュアル バーを使用した場合、
            'システム定義エラーコードは存在しませんが、
            'BASICランゲージのエラーコードは使用できます

            Case 53
                '   指定されたファイルが見つかりません
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()

            Case 55
                '   指定されたファイルが使用中か、見つかりません
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()

            Case 57
                '   デバイス I/O エラーが起きました
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()

            Case 61
                'ディスクの空き容量が不足しています
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()

            Case 70
                'ディスクに書き込みできません
                gstrDESTPATH = gstrDataFileName
                ' For errors 70, 68 and 71, Retry resumes at the statement that failed; other
                ' errors only show a message.
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then
                    subSenseiJyunPut = 0
                    Resume
                End If
                Application.DoEvents()

            Case 68, 71
                'ドライブの準備ができていない
                gstrDESTPATH = gstrDataFileName
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then
                    subSenseiJyunPut = 0
                    Resume
                End If
                Application.DoEvents()

            Case 75, 76
                'パスまたはファイル名が無効です
                '   指定したパスまたはフォルダが見つかりません。
                'ディスクに書き込みできません
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()

            Case Else
                'その他のエラー
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                gstrDESTPATH = gstrDataFileName
                Application.DoEvents()

        End Select

        ' On any error path still open, the file is closed and the re-entry guard released.
        If wkFSG > 0 Then FileClose(wkFSG)
        MoveFLG = False
    End Function

    ''' <summary>
    ''' Reads an order file written by subSenseiJyunPut and applies it to the boxes, returning 0 on
    ''' success or the error number; 1099 is raised here when the header text is missing.
    ''' </summary>
    Private Function subSenseiJyunGet(ByVal sFilename As String) As Integer
        Static MoveFLG As Boolean
        If MoveFLG = True Then Exit Function
        MoveFLG = True

        'ファイルオープン前の　外的条件を満たすことができない(ドライブ名の間違え,フロッピィーが入っていない等）場合は
        'エラートラもではなく、ここでエラー修正して再度この関数を呼び出してください
        '警告ダイアログボックスを表示して、

        subSenseiJyunGet = 0

        Dim wkCurDir As String

        wkCurDir = CurDir()

        On Error GoTo subSenseiJyunGet_ERROR

        Dim wkFSG As Integer
subSenseiJyunGet_OPEN:
        wkFSG = FreeFile()
        FileOpen(wkFSG, sFilename, OpenMode.Input)


        Dim cmdstring1, cmdstring2 As String
        Dim iCnt As Integer, iCnt2 As Integer
        Dim numa As Integer, numb As Integer

        Input(wkFSG, cmdstring1)
        Input(wkFSG, numa)

        If cmdstring1 <> "TJunDATA:" Then
            Err.Raise(1099)
        End If

        ' All boxes are cleared first, so ranks are rebuilt only from the file.
        comSenPrn1_Click(comSenPrn1(3), New System.EventArgs())

        ' Teachers are matched by trimmed name against the check box captions and the first match
        ' wins; names with no match are skipped. Checking the box first gives the next rank, and
        ' the Leave logic then moves it to the stored absolute rank.
        For iCnt2 = 1 To numa
            Input(wkFSG, numb)
            Input(wkFSG, cmdstring2)
            For iCnt = 1 To gintTeach
                If Trim(cmdstring2) = Trim(chkSenPrn1(iCnt).Text) Then
                    If numb > 0 Then
                        chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkSenPrn1(iCnt).CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    txtSenPrin(iCnt).Text = Math.Abs(CDbl(CStr(numb)))
                    txtSenPrin_Leave(txtSenPrin(iCnt), New System.EventArgs())
                    System.Windows.Forms.Application.DoEvents()
                    Exit For
                End If
            Next iCnt
        Next iCnt2

        FileClose(wkFSG)

        On Error GoTo 0

        MoveFLG = False
        Exit Function

subSenseiJyunGet_ERROR:

        subSenseiJyunGet = Err.Number

        Select Case Err.Number
            'イベントビジュアル バーを使用した場合、
            'システム定義エラーコードは存在しませんが、
            'BASICランゲージのエラーコードは使用できます

            Case 53
                '   指定されたファイルが見つかりません
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()

            Case 55
                '   指定されたファイルが使用中か、見つかりません
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()

            Case 57
                '   デバイス I/O エラーが起きました
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。他のディスクを指定して、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()

            Case 61
                'ディスクの空き容量が不足しています
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()


            Case 1099
                'ＴＪｕｎＤ　ＡＴＡ：がない場合
                gstrDESTPATH = gstrDataFileName
                ' Retry closes the file and reopens the same path from the start; Cancel falls
                ' through to the common close below.
                If MessageBox.Show(mdi2020.Instance, "ファイルが壊れているか、先生順テキストファイルではありません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then
                    FileClose(wkFSG)
                    subSenseiJyunGet = 0
                    Resume subSenseiJyunGet_OPEN
                End If
                Application.DoEvents()

            Case 68, 71
                'ドライブの準備ができていない
                gstrDESTPATH = gstrDataFileName
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then
                    subSenseiJyunGet = 0
                    Resume
                End If
                Application.DoEvents()

            Case 75, 76
                'パスまたはファイル名が無効です
                '   指定したパスまたはフォルダが見つかりません。
                'ディスクに書き込みできません
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.DoEvents()

            Case Else
                'その他のエラー
                MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。エラー原因を取り除いてやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                gstrDESTPATH = gstrDataFileName
                Application.DoEvents()

        End Select

        If wkFSG > 0 Then FileClose(wkFSG)
        MoveFLG = False
    End Function
End Class
