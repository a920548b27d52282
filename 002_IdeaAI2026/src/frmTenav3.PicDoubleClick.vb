' Responds to a double-click on Pic1 by finding which class, room, lesson and teacher occupy the
' selected timetable slot and bringing the matching detail windows forward. The form's current
' selection (curOptLesx, curOptLesy) is offset by Xstart and Ystart into a column Lc and a row Cx.
' Lc's day and period come from intNarabiD and intNarabiH. Cx picks a Tenav3tblVI row whose kind
' says whether it lists a teacher, class, room or lesson. That entity's timetable (InTeach2020,
' InClass2020, InRoom2020 or InLesson2020) gives a slot entry pointing into JUGYO or Sentaku, and
' the four IDs are read from there. Define2.GINT_DBLC_BEHAVIOR and gintRENDO then choose between
' calling KanrenFrmsS_Show, retargeting open MDI child windows and creating new dialogs, setting
' gintCNO, gintRNO, gintTNO, gintLNO and iLock flags along the way, while inPicDoubleClick stops a
' second call from starting during a run.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports IdeaAI2026.Define2
Partial Public Class frmTenav3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Belongs to the form instance, so it persists between calls; while it is True every new
    ''' double-click returns at the guard without doing any work.
    ''' </summary>
    Private inPicDoubleClick As Boolean
    ''' <summary>
    ''' With 100 as the multiplier, day 2 and period 3 give 203, so IDs stay distinct only while
    ''' period numbers stay below 100.
    ''' </summary>
    Private Const gkiKugiri As Integer = 100 ' LsnID = 曜日 * gkiKugiri + 時限
    ''' <summary>
    ''' The slot comes from the form's stored selection, curOptLesx and curOptLesy, not from the
    ''' click position in eventArgs, so the selection must already point at the cell before this
    ''' runs.
    ''' </summary>
    Private Sub Pic1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Pic1.DoubleClick
        'クラス科目授業コマ　０から３３　　講師-教室-科目

        Dim idx As Integer
        ' Assigned only inside the row-kind cases; the GINT_DBLC_BEHAVIOR = 1 branch later reads
        ' its intHOPT to choose between KanrenFrmsS_Show and the window loop.
        Dim TDat As Define2.TblNKJH
        ' Indexes JUGYO when the slot's intHOPT is below 29 and Sentaku otherwise; it ends at 0 on
        ' the JUGYO paths and keeps the Sentaku index on the others.
        Dim pno As Integer

        idx = eventSender.Tag

        ' Every runtime error below jumps to ERR_Renamed, which always resumes inside this method,
        ' so inPicDoubleClick still gets cleared at the end.
        On Error GoTo ERR_Renamed     '2023/04/02

        ' Leaves before inPicDoubleClick is set, so the guard is never left on from this exit.
        If Define.gintDAME > 0 Then
            'ウインドウが少ない場合
            Exit Sub
        End If

        ' Called before the re-entry guard, so it runs even when this double-click is then ignored
        ' because another is still being processed.
        sTeTCRTClear(TeDDS)

        Dim s As Integer
        ' s picks which IntNKJH_AR entry the room lookup reads, and the unlinked room branch near
        ' the end also requires it to be positive before opening a room window.
        s = 1

        ' Blocks a second run while one is in progress. inPicDoubleClick is cleared only near the end, so any
        ' new Exit Sub after this line would make every later double-click return here.
        If inPicDoubleClick = True Then Exit Sub
        inPicDoubleClick = True

        Dim i, k As Integer

        Dim x, y As Integer

        Dim vH, vY, vXLsn, vXRoom, vXTeMain, vXCls As Integer
        Dim vXLsn2, vXTeMain2, vXRoom2, vXCls2 As Integer


        ' y takes curOptLesx and x takes curOptLesy. y drives Lc, the column whose day and period
        ' (intNarabiD / intNarabiH) index DDHH and HH, and x drives Cc, the Tenav3tblVI row.
        y = curOptLesx
        x = curOptLesy

        '変換１対(ＴＯ）複数を扱う場合

        vY = intNarabiD(y)
        vH = intNarabiH(x)

        Dim Lc, Cc, Cx As Integer
        Dim CClickX, CClickY As Integer
        Dim LsnID, LsnID2 As Integer

        Dim Rgn, Cls, Tea As Integer
        Dim Lsn1, Room1, Te1 As Integer
        Dim LsnS, RmS, TeS As Integer
        Dim Lsn0, Room0, Te0 As Integer
        Dim StartLsnS, StartRmS, StartTeS As Integer

        ' Under Option Strict Off, (y <> 0) converts to -1 when True and 0 when False, so Lc
        ' becomes y + Xstart - 1 for a nonzero y and 0 otherwise; for example y = 3 with Xstart =
        ' 2 gives (1 - 3 - 2) * -1 = 4.
        Lc = 1 - y - Xstart
        Lc = Lc * (y <> 0)

        ' Same conversion as Lc: Cc = x + Ystart - 1 when x is nonzero, else 0; x = 2 with Ystart
        ' = 1 gives row 2, and x = 0 gives 0, which the range test below rejects.
        Cc = 1 - x - Ystart
        Cc = Cc * (x <> 0)
        ' Cc is the row of Tenav3tblVI; Cx holds the same value.
        Cx = Cc

        ' Day and period both come from column Lc; day 1 with period 4 gives 104.
        LsnID = intNarabiD(Lc) * gkiKugiri + intNarabiH(Lc)

        Dim TeMain, Room, LsnMain, Cls1 As Integer

        ' When Cx is 0 or beyond Tenav3tblVICnt, nothing is resolved, so TeMain, Cls1, Room and
        ' LsnMain stay 0 and the later tests for > 0 open no window for them.
        If Cx > 0 And Cx <= Tenav3tblVICnt Then

            ' crltVkind selects the timetable to read: 4 teacher (InTeach2020), 1 class
            ' (InClass2020), 2 room (InRoom2020), 3 lesson (InLesson2020), with crltNumV as that
            ' entity's number; every case reads slot entry 1 for the day and period of Lc.
            Select Case Tenav3tblVI(Cx).crltVkind
                Case 4
                    TeMain = Tenav3tblVI(Cx).crltNumV '講師id

                    TDat = InTeach2020(TeMain).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1)

                    ' Only a positive intHOPT leads to a lookup; otherwise the row's own teacher
                    ' number stays in TeMain and the other IDs stay 0.
                    If TDat.intHOPT > 0 Then

                        '常に重なりのプライマリー開く2011/05/06
                        If InTeach2020(TeMain).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1).intHOPT < 29 Then
                            '同一画面回答
                            pno = InTeach2020(TeMain).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1).intNum
                            ' Below 29 the entry's intNum indexes JUGYO and row CRLT(0) supplies
                            ' class, room, lesson and teacher, so TeMain is overwritten and can
                            ' differ from the row's own teacher.
                            Cls1 = JUGYO(pno).CRLT(0).intC '左側クラス


                            Room = JUGYO(pno).CRLT(0).intR
                            LsnMain = JUGYO(pno).CRLT(0).intL

                            TeMain = JUGYO(pno).CRLT(0).intT
                            ' Clearing pno here leaves it 0 after every JUGYO lookup, while the
                            ' Sentaku branch keeps the index.
                            pno = 0
                        Else
                            '            ''ある意味不本意です　注意　カスタマイズの上書き情報ですから⑰"6"として機能
                            pno = InTeach2020(TeMain).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1).intNum
                            ' At 29 or above the entry's intNum indexes Sentaku instead, and row
                            ' CRLT(1), not CRLT(0), supplies the four IDs.
                            Cls1 = Sentaku(pno).CRLT(1).intC '左側クラス


                            Room = Sentaku(pno).CRLT(1).intR
                            LsnMain = Sentaku(pno).CRLT(1).intL

                            TeMain = Sentaku(pno).CRLT(1).intT
                            Cls = 0
                        End If
                    End If

                Case 1
                    ' Cls1 first holds the row's class number to address InClass2020, then is
                    ' replaced by the class stored in the resolved record, usually the same class.
                    Cls1 = Tenav3tblVI(Cx).crltNumV

                    TDat = InClass2020(Cls1).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1)

                    If TDat.intHOPT > 0 Then

                        If InClass2020(Cls1).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1).intHOPT < 29 Then
                            pno = InClass2020(Cls1).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1).intNum
                            Cls1 = JUGYO(pno).CRLT(0).intC '左側クラス


                            Room = JUGYO(pno).CRLT(0).intR
                            LsnMain = JUGYO(pno).CRLT(0).intL

                            TeMain = JUGYO(pno).CRLT(0).intT
                            pno = 0
                        Else
                            '            ''ある意味不本意です　注意　カスタマイズの上書き情報ですから⑰"6"として機能
                            pno = InClass2020(Cls1).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1).intNum
                            Cls1 = Sentaku(pno).CRLT(1).intC '左側クラス


                            Room = Sentaku(pno).CRLT(1).intR
                            LsnMain = Sentaku(pno).CRLT(1).intL

                            TeMain = Sentaku(pno).CRLT(1).intT
                            Cls = 0
                        End If
                    End If

                Case 2
                    ' Room first addresses InRoom2020 and is then overwritten by the room of the
                    ' resolved record or of the matched Sentaku row.
                    Room = Tenav3tblVI(Cx).crltNumV
                    s = 1

                    ' Unlike the other cases, the entry index is the variable s, which the Sentaku
                    ' search below also uses to compare neighbouring entries.
                    TDat = InRoom2020(Room).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(s)

                    If TDat.intHOPT > 0 Then

                        If InRoom2020(Room).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(s).intHOPT < 29 Then
                            pno = InRoom2020(Room).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(s).intNum
                            Cls1 = JUGYO(pno).CRLT(0).intC '左側クラス


                            Room = JUGYO(pno).CRLT(0).intR
                            LsnMain = JUGYO(pno).CRLT(0).intL

                            TeMain = JUGYO(pno).CRLT(0).intT
                            iSS = 0

                        Else
                            '            ''ある意味不本意です　注意　カスタマイズの上書き情報ですから⑰"6"として機能
                            '「２」番目のJugyoを検索　Cc C
                            pno = InRoom2020(Room).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(s).intNum
                            ' k starts at s and can only move down; pp counts entries among the
                            ' first s whose intNum differs from pno, so s - pp is how many of
                            ' those entries belong to this Sentaku record.
                            k = s
                            Dim pp As Integer
                            pp = 0
                            For i = 1 To s
                                If InRoom2020(Room).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(i).intNum <> pno Then
                                    pp = pp + 1  '差分
                                End If
                            Next
                            '同じJugyoの2番目のSentaku選択を見つける
                            For i = 1 To Sentaku(pno).intCRLTMAX
                                ' When more than one entry belongs to the record and entries s and
                                ' s - 1 carry the same intJnum, k steps back and the jump to
                                ' FORSUKIP skips the room test for this i.
                                If k - pp > 1 Then '縮退の判断
                                    '隣もjugyo番号が同じなら１つ前へ
                                    'これを１とする
                                    If InRoom2020(Room).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(s).intJnum = InRoom2020(Room).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(s - 1).intJnum Then
                                        k = k - 1
                                        GoTo FORSUKIP
                                    End If
                                End If


                                '教室番号が同じで、
                                If Room = Sentaku(pno).CRLT(i).intR And Mid(Sentaku(pno).CRLT(i).jFlg, InRoom2020(Room).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(s).intKnum, 1) = "○" Then   ''和暦から添字へ看板科目は同一セルの場合「6」「9」の順に作られるから
                                    Exit For
                                End If
' Jumping here skips the match test for the current row but the loop still advances i.
FORSUKIP:
                            Next i
                            '解析不能の場合
                            If i > Sentaku(pno).intCRLTMAX Then
                                ' A loop that ends without a match leaves i at intCRLTMAX + 1, so
                                ' it is pulled back to the last row; with intCRLTMAX = 3 and no
                                ' match, row 3 is used, and with intCRLTMAX = 0 the loop never
                                ' runs and row 0 is used.
                                i = Sentaku(pno).intCRLTMAX
                            End If
                            ' Class, room, lesson and teacher all come from the matched row i.
                            Cls1 = Sentaku(pno).CRLT(i).intC '左側クラス確立

                            Room = Sentaku(pno).CRLT(i).intR

                            LsnMain = Sentaku(pno).CRLT(i).intL
                            TeMain = Sentaku(pno).CRLT(i).intT
                            Cls = 0
                        End If
                    End If

                Case 3

                    ' LsnMain first addresses InLesson2020 and is later replaced by the lesson
                    ' stored in the resolved record.
                    LsnMain = Tenav3tblVI(Cx).crltNumV
                    TDat = InLesson2020(LsnMain).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1)

                    If TDat.intHOPT > 0 Then

                        ' Same split as the other kinds: below 29 JUGYO row CRLT(0), otherwise
                        ' Sentaku row CRLT(1).
                        If InLesson2020(LsnMain).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1).intHOPT < 29 Then
                            '            ''ある意味不本意です　注意　カスタマイズの上書き情報ですから⑰"6"として機能
                            pno = InLesson2020(LsnMain).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1).intNum
                            Cls1 = JUGYO(pno).CRLT(0).intC '左側クラス


                            Room = JUGYO(pno).CRLT(0).intR
                            LsnMain = JUGYO(pno).CRLT(0).intL

                            TeMain = JUGYO(pno).CRLT(0).intT
                            pno = 0
                        Else
                            '            ''ある意味不本意です　注意　カスタマイズの上書き情報ですから⑰"6"として機能
                            pno = InLesson2020(LsnMain).DDHH(intNarabiD(Lc)).HH(intNarabiH(Lc)).IntNKJH_AR(1).intNum
                            Cls1 = Sentaku(pno).CRLT(1).intC '左側クラス


                            Room = Sentaku(pno).CRLT(1).intR
                            LsnMain = Sentaku(pno).CRLT(1).intL

                            TeMain = Sentaku(pno).CRLT(1).intT
                            Cls = 0
                        End If
                    End If

            End Select

        End If

        Dim Autoflag As Boolean  '自動ログインフラグ　2019/10/03
        Dim isGamenSute As Integer
        Dim ii As Integer, LnSt As Integer
        Dim InpC As Integer, Ws As String
        '=================================================================================================

        Dim cn As Integer   'クラス
        Dim jn As Integer   '授業
        Dim rn As Integer   '教室
        Dim Tn As Integer   '教師
        Dim Secret As Integer
        Dim frm As Object

        ' Per-call flags, all starting at 0, set once the first open window of a kind has been
        ' retargeted; later windows of that kind showing the same number are closed, and Secret
        ' plays this role for lesson windows.
        Dim CNOFlg, RNOFlg, TNOFlg As Integer
        Dim Rel As Integer
        Dim Win As Boolean
        Dim vctr As Integer
        Dim rgch As String
        ' All five dialogs are created on every call, but each is shown only when no open window
        ' of its kind was reused; DgCls serves the unlinked class path and DgCal the linked one.
        Dim DgKou As New frmLessonS
        Dim DgCls As New frmClassS
        Dim DgTea As New frmTeachS
        Dim DgRom As New frmRoomS
        Dim DgCal As New frmClassS

        ' A value of 1 uses the IDs resolved from the slot; any other value either follows the
        ' slot IDs when gintRENDO = 1 or works only with the row's own entity.
        Select Case Define2.GINT_DBLC_BEHAVIOR
            Case 1 '連動しない
                ' Maps the row kind to the view code passed to KanrenFrmsS_Show: teacher 0, class
                ' 1, room 2, lesson 3; any other kind leaves vctr at its initial 0.
                Select Case Tenav3tblVI(Cx).crltVkind
                    Case 4
                        vctr = 0
                    Case 1
                        vctr = 1
                    Case 2
                        vctr = 2
                    Case 3
                        vctr = 3
                End Select

                ' An occupied slot is passed whole to KanrenFrmsS_Show; an empty one only
                ' retargets windows that are already open, and this branch never creates a new
                ' dialog.
                If TDat.intHOPT > 0 Then
                    Call frmShows.KanrenFrmsS_Show(TDat, 3, vctr)

                Else
                    'クラス
                    For Each frm In mdi2020.Instance.MdiChildren
                        If frm.Name = "frmClassS" Then
                            If Cls1 > 0 Then
                                If CNOFlg = 0 Then
                                    ' On this path the global number (gintCNO here) is set for the
                                    ' reused window; the linked path below sets it only when it
                                    ' creates a new dialog.
                                    Class_Renamed(Cls1).iLock = 1  'LOCK_ON 2019/09/09 iLock削除
                                    gintCNO = Cls1
                                    frm.Show()
                                    frm.WindowState = 0
                                    frm.BringToFront()
                                    ' The label text is what later loop passes read back with Val
                                    ' to recognise a duplicate window for the same class.
                                    frm.lblClass.Text = CStr(Cls1)
                                    CNOFlg = 1
                                Else
                                    If Val(frm.lblClass.Text) = Cls1 Then
                                        frm.Close()
                                    End If
                                End If
                            End If
                        ElseIf frm.Name = "frmRoomS" Then
                            If Room > 0 Then
                                If RNOFlg = 0 Then

                                    Define.Room(Room).iLock = 1 'LOCK_ON 2019/09/09 iLock削除
                                    gintRNO = Room
                                    frm.Show()

                                    frm.WindowState = 0
                                    frm.BringToFront()
                                    frm.lblRoom.Text = CStr(Room)
                                    RNOFlg = 1

                                Else
                                    If Val(frm.lblRoom.Text) = Room Then
                                        frm.Close()
                                    End If
                                End If
                            End If
                        ElseIf frm.Name = "frmLessonS" Then

                            If LsnMain > 0 Then

                                ' Secret is the found flag for lesson windows, so only the first
                                ' open frmLessonS is retargeted and later ones showing the same
                                ' lesson are closed.
                                If Secret = 0 Then
                                    gintLNO = LsnMain

                                    frm.Show()
                                    Lesson(gintLNO).iLock = 1
                                    frm.WindowState = 0
                                    frm.BringToFront()
                                    frm.LblLesson.Text = CStr(LsnMain)


                                    '授業管理では必ず1度呼ばれるのでここで初期化しなくても良し
                                    frm.frmLessonS_Paint(frm)

                                    Secret = 1
                                Else
                                    If Val(frm.LblLesson.Text) = LsnMain Then
                                        frm.Close()
                                    End If
                                End If
                            End If
                        ElseIf frm.Name = "frmTeachS" Then
                            If TeMain > 0 Then
                                If TNOFlg = 0 Then
                                    gintTNO = TeMain
                                    frm.Show()
                                    Teach(gintTNO).iLock = 1
                                    frm.WindowState = 0
                                    frm.BringToFront()
                                    frm.LblTeach.Text = CStr(TeMain)    '12/24

                                    '2017/03/17
                                    Call frm.frmTeachS_Paint(frm)
                                    TNOFlg = 1
                                Else
                                    If Val(frm.LblTeach.Text) = TeMain Then
                                        frm.Close()
                                    End If
                                End If
                            End If
                        End If
                    Next frm
                End If
            Case Else
                ' With linking on, frmJyugyo, frmSJyugyo and frmLessonS windows are left
                ' untouched; only class, room and teacher windows follow the slot, and each reused
                ' one is repainted through its Paint method.
                If gintRENDO = 1 Then       '連動する
                    For Each frm In mdi2020.Instance.MdiChildren
                        If "frmJyugyo" = frm.Name Then

                        ElseIf "frmSJyugyo" = frm.Name Then

                        ElseIf frm.Name = "frmClassS" Then
                            If Cls1 > 0 Then
                                If CNOFlg = 0 Then
                                    Class_Renamed(Cls1).iLock = 1  'LOCK_ON 2019/09/09 iLock削除
                                    frm.Show()

                                    frm.WindowState = 0
                                    frm.BringToFront()
                                    frm.lblClass.Text = CStr(Cls1)
                                    ' Repainting follows the label change, so the window redraws
                                    ' for the new class; the unlinked class branch above does not
                                    ' call frmClassS_Paint.
                                    Call frm.frmClassS_Paint(frm)
                                    CNOFlg = 1
                                Else
                                    If Val(frm.lblClass.Text) = Cls1 Then
                                        frm.Close()
                                    End If
                                End If
                            End If
                        ElseIf frm.Name = "frmRoomS" Then
                            If Room > 0 Then
                                If RNOFlg = 0 Then

                                    Define.Room(Room).iLock = 1  '表示するもの 【重要】
                                    frm.Show()

                                    frm.WindowState = 0
                                    frm.BringToFront()
                                    frm.lblRoom.Text = CStr(Room)
                                    Call frm.frmRoomS_Paint(frm)

                                    RNOFlg = 1
                                Else
                                    If Val(frm.lblRoom.Text) = Room Then
                                        frm.Close()
                                    End If
                                End If
                            End If
                        ElseIf frm.Name = "frmLessonS" Then

                        ElseIf frm.Name = "frmTeachS" Then
                            If TeMain > 0 Then
                                If TNOFlg = 0 Then
                                    frm.Show()
                                    Teach(TeMain).iLock = 1
                                    frm.WindowState = 0
                                    frm.BringToFront()
                                    frm.LblTeach.Text = CStr(TeMain)    '12/24
                                    Call frm.frmTeachS_Paint(frm)
                                    TNOFlg = 1
                                Else
                                    If Val(frm.LblTeach.Text) = TeMain Then
                                        frm.Close()
                                    End If
                                End If
                            End If

                        End If

                    Next frm
                    ' A new dialog is created only when no open window of that kind was reused and
                    ' the ID is positive; gintCNO, gintRNO and gintTNO are set, with the lock,
                    ' before each Show call.
                    If CNOFlg = 0 And Cls1 > 0 Then
                        gintCNO = Cls1
                        Class_Renamed(Cls1).iLock = 1
                        DgCal.Show()
                        DgCal.BringToFront()
                    End If

                    If RNOFlg = 0 And Room > 0 Then
                        gintRNO = Room
                        Define.Room(gintRNO).iLock = 1
                        DgRom.Show()
                        DgRom.BringToFront()
                    End If
                    If TNOFlg = 0 And TeMain > 0 Then
                        gintTNO = TeMain
                        Teach(gintTNO).iLock = 1
                        DgTea.Show()
                        DgTea.BringToFront()
                    End If
                Else
                    ' With linking off, the IDs resolved from the slot are replaced by the row's
                    ' own number, and only the window kind matching the row is retargeted or
                    ' created; Cx = 0 does nothing.
                    If Cx > 0 Then  '縮退させた状況での処置

                        ' Each case below repeats the same pattern for one kind: retarget the
                        ' first open window, close later duplicates, and create a dialog if none
                        ' was open.
                        Select Case Tenav3tblVI(Cx).crltVkind
                            Case 4
                                '講師数だけ
                                TeMain = Tenav3tblVI(Cx).crltNumV
                                For Each frm In mdi2020.Instance.MdiChildren
                                    If "frmJyugyo" = frm.Name Then

                                    ElseIf "frmSJyugyo" = frm.Name Then

                                    ElseIf frm.Name = "frmClassS" Then

                                    ElseIf frm.Name = "frmRoomS" Then

                                    ElseIf frm.Name = "frmLessonS" Then


                                    ElseIf frm.Name = "frmTeachS" Then
                                        If TeMain > 0 Then
                                            If TNOFlg = 0 Then
                                                frm.Show()
                                                Teach(TeMain).iLock = 1
                                                frm.WindowState = 0
                                                frm.BringToFront()
                                                frm.LblTeach.Text = CStr(TeMain)
                                                Call frm.frmTeachS_Paint(frm)
                                                TNOFlg = 1
                                            Else
                                                If Val(frm.LblTeach.Text) = TeMain Then
                                                    frm.Close()
                                                End If
                                            End If
                                        End If

                                    End If

                                Next frm
                                If TNOFlg = 0 And TeMain > 0 Then
                                    gintTNO = TeMain
                                    Teach(gintTNO).iLock = 1
                                    DgTea.Show()
                                    DgTea.BringToFront()
                                End If

                            Case 1
                                Cls1 = Tenav3tblVI(Cx).crltNumV
                                For Each frm In mdi2020.Instance.MdiChildren
                                    If "frmJyugyo" = frm.Name Then

                                    ElseIf "frmSJyugyo" = frm.Name Then

                                    ElseIf frm.Name = "frmTeachS" Then

                                    ElseIf frm.Name = "frmRoomS" Then

                                    ElseIf frm.Name = "frmLessonS" Then


                                    ElseIf frm.Name = "frmClassS" Then
                                        If Cls1 > 0 Then
                                            If CNOFlg = 0 Then
                                                frm.Show()
                                                Class_Renamed(Cls1).iLock = 1
                                                frm.WindowState = 0
                                                frm.BringToFront()
                                                frm.lblClass.Text = CStr(Cls1)
                                                Call frm.frmClassS_Paint(frm)
                                                CNOFlg = 1
                                            Else
                                                If Val(frm.lblClass.Text) = Cls1 Then
                                                    frm.Close()
                                                End If
                                            End If
                                        End If

                                    End If

                                Next frm
                                If CNOFlg = 0 And Cls1 > 0 Then
                                    gintCNO = Cls1
                                    Class_Renamed(gintCNO).iLock = 1   'AIによる自動授業コマ選択時　2020/03/22 追加したロック
                                    DgCls.Show()
                                    DgCls.BringToFront()
                                End If
                            ' Uses the row's room number even when the slot lookup above resolved
                            ' a different room.
                            Case 2
                                Room = Tenav3tblVI(Cx).crltNumV
                                For Each frm In mdi2020.Instance.MdiChildren
                                    If "frmJyugyo" = frm.Name Then

                                    ElseIf "frmSJyugyo" = frm.Name Then

                                    ElseIf frm.Name = "frmTeachS" Then

                                    ElseIf frm.Name = "frmClassS" Then

                                    ElseIf frm.Name = "frmLessonS" Then

                                    ElseIf frm.Name = "frmRoomS" Then
                                        ' s has only ever been 1 by this point, so the room window
                                        ' is handled whenever Room is positive.
                                        If Room > 0 And s > 0 Then
                                            If RNOFlg = 0 Then
                                                frm.Show()
                                                Define.Room(Room).iLock = 1
                                                frm.WindowState = 0
                                                frm.BringToFront()
                                                frm.lblRoom.Text = CStr(Room)
                                                Call frm.frmRoomS_Paint(frm)
                                                RNOFlg = 1  '授業管理
                                            Else
                                                If Val(frm.lblRoom.Text) = Room Then
                                                    frm.Close()
                                                End If
                                            End If
                                        End If
                                    End If
                                Next frm

                                If RNOFlg = 0 And Room > 0 And s > 0 Then
                                    gintRNO = Room
                                    Define.Room(gintRNO).iLock = 1
                                    DgRom.Show()
                                    DgRom.BringToFront()
                                End If
                            ' Lesson windows use Secret as the found flag, matching the unlinked
                            ' branch of GINT_DBLC_BEHAVIOR = 1.
                            Case 3
                                '授業数だけ
                                LsnMain = Tenav3tblVI(Cx).crltNumV
                                For Each frm In mdi2020.Instance.MdiChildren

                                    If "frmJyugyo" = frm.Name Then

                                    ElseIf "frmSJyugyo" = frm.Name Then

                                    ElseIf frm.Name = "frmTeachS" Then

                                    ElseIf frm.Name = "frmClassS" Then


                                    ElseIf frm.Name = "frmRoomS" Then

                                    ElseIf frm.Name = "frmLessonS" Then


                                        If LsnMain > 0 Then

                                            If Secret = 0 Then

                                                frm.Show()
                                                Lesson(LsnMain).iLock = 1
                                                frm.WindowState = 0
                                                frm.BringToFront()
                                                frm.lblLesson.Text = CStr(LsnMain)   '7月10日

                                                '授業管理では必ず1度呼ばれるのでここで初期化しなくても良し
                                                frm.frmLessonS_Paint(frm)

                                                Secret = 1 '授業管理　以下がNothingだからとshow出来る問題があったぞ20180110
                                            Else
                                                If Val(frm.lblLesson.Text) = LsnMain Then
                                                    frm.Close()
                                                End If
                                            End If
                                        End If

                                    End If
                                Next frm
                                ' gintLNO and the lesson lock are set before DgKou is shown, as
                                ' for the other kinds.
                                If Secret = 0 And LsnMain > 0 Then
                                    gintLNO = LsnMain
                                    Lesson(gintLNO).iLock = 1
                                    DgKou.Show()
                                    DgKou.BringToFront()
                                End If
                        End Select

                    End If
                End If

        End Select


        inPicDoubleClick = False

        ' Runs after inPicDoubleClick is cleared, so a double-click dispatched here is handled normally rather
        ' than ignored.
        System.Windows.Forms.Application.DoEvents() '確かに必要のよう
        Exit Sub
ERR_Renamed:
        'メモリが足りなくなっている。

        If Err.Number = 7 Then
            ' Error 7 is the Visual Basic out-of-memory error; after the message, Resume reruns
            ' the statement that failed, so the message comes back each time that statement fails
            ' again.
            MessageBox.Show(mdi2020.Instance, "メモリが不足しています", "システムリソース不足")
            System.Windows.Forms.Application.DoEvents()
            Resume
        End If
        ' Any other error skips the failing statement and continues, so a lookup that fails leaves
        ' its variable unchanged and the handler still reaches the end where the guard is cleared.
        System.Windows.Forms.Application.DoEvents()
        Resume Next
    End Sub
End Class
