' Handles closing the form and the proposal grid Picture1, which has gintDay columns by gintHour
' rows, each cell showing a status code from TenaARI.iNM. Picture1_Paint draws the grid and also
' sets the cell pitch pXX/pYY, which the mouse handlers use to turn pointer positions into 1-based
' cells. Hovering shows a tooltip for the code under the pointer. A left press flagged by
' MouseDown and released inside the grid selects the cell, and its code decides whether proposals
' are listed, a push-out set is built, or only a message is shown in Picture2. The busy flag
' suppresses hover work while a click is processed, and closing is refused until sFin is set,
' after which the companion frmTeianV is closed and shared globals are reset.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmTEIAN
    Inherits System.Windows.Forms.Form

    '0元に戻す  1 変更対象  2変更先

    Private Sub frmTEIAN_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        Dim ctl As Object
        Dim FR As Boolean
        ' While sFin is False the close is cancelled and gintCHUDAN is set to 1. It stays 1 until
        ' a close with sFin True passes, which resets it to 0 below.
        If sFin = False Then
            gintCHUDAN = 1
            eventArgs.Cancel = True
            Exit Sub
        End If
        TeBlue.sJJ = 0
        ' Only the first MDI child named frmTeianV is closed, after which sCom7Enabled(False) is
        ' called. Accessing Name and Close on an Object variable works through late binding
        ' because Option Strict is Off.
        For Each ctl In mdi2020.Instance.MdiChildren
            If ctl.Name = "frmTeianV" Then
                ctl.Close()
                FR = False
                sCom7Enabled(FR)
                Exit For
            End If
        Next
        ' SaveSetting stores the form's position in the per-user Visual Basic settings area of the
        ' registry under ideaAI2026T/TEIAN, where GetSetting can read it back.
        SaveSetting("ideaAI2026T", "TEIAN", "Left", CStr(Me.Left))
        SaveSetting("ideaAI2026T", "TEIAN", "Top", CStr(Me.Top))
        ' Re-enables the main menu and, through sfrmEnableALLnMe, the enabled state tied to this
        ' form. It then sets the shared counters and flags to their idle values and clears TeDDS
        ' and TeDDD before refreshing the MDI parent.
        mdi2020.Instance.MainMenuStrip.Enabled = True
        sfrmEnableALLnMe(Me, True)
        gintDAME = 0
        AIgogo.gintLIMIT = 0
        gintCHUDAN = 0
        gintEnableFLG = 1
        sTeTCRTClear(TeDDS)
        sTeTCRTClear(TeDDD)
        mdi2020.Instance.Refresh()
    End Sub
    ''' <summary>
    ''' Only records that the left button went down on the grid. DwnFlg = 1 is required by
    ''' Picture1_MouseUp before it acts on a release, and MouseMove skips tooltip work while the
    ''' flag is set.
    ''' </summary>
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim button As Integer = eventArgs.Button \ &H100000
        Dim shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        'handles Picture1.MouseDown

        If eventArgs.Button = Windows.Forms.MouseButtons.Left Then DwnFlg = 1

    End Sub
    ''' <summary>
    ''' tn and [to] hold the column and row of the cell the tooltip was last computed for, so moving
    ''' within the same cell skips the code lookup in MouseMove.
    ''' </summary>
    Dim tn As Integer '可笑しな中止するかもしれないステップに使う　2017/10/26
    Dim [to] As Integer
    ''' <summary>
    ''' Re-entry guard for MouseMove. It is True while the handler runs, including during
    ''' Application.DoEvents, so mouse messages pumped there return at once instead of nesting.
    ''' </summary>
    Dim tm As Boolean
    ''' <summary>
    ''' Maps the pointer to a grid cell and sets Picture1's tooltip to the text for that cell's
    ''' TenaARI.iNM code.
    ''' </summary>
    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim j As Integer '配列の番号
        Dim i As Integer
        Dim SSTTRR As String
        Dim button As Integer = eventArgs.Button \ &H100000
        Dim shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        If tm = True Then Exit Sub
        If busy = True Then Exit Sub
        ' pXX and pYY are set only by Picture1_Paint, so the handler does nothing until the grid
        ' has been drawn once. These zero checks also keep the divisions below from dividing by
        ' zero.
        If pXX = 0 Then Exit Sub
        If pYY = 0 Then Exit Sub
        If DwnFlg = 1 Then Exit Sub
        ' A non-positive coordinate releases mouse capture and leaves before any tooltip work.
        If X <= 0 Then X = 1 : Picture1.Capture = False : Exit Sub
        ' Cells are 1-based. With a 500 px client width and gintDay = 5, pXX = 100, so X = 250
        ' gives Int(2.5) + 1 = 3, the third column; j is found the same way from pYY.
        i = Int(X / pXX) + 1
        If Y <= 0 Then Y = 1 : Picture1.Capture = False : Exit Sub
        ' Past the control's width or height, capture is released and the tooltip hidden so no
        ' stale hint remains over the grid.
        If Y > Picture1.Height Or X > Picture1.Width Then
            Picture1.Capture = False
            Me.ToolTip1.Hide(Picture1)
            Exit Sub
        End If
        j = Int(Y / pYY) + 1
        ' tm is raised before any tooltip work and lowered only after DoEvents at the end. Every
        ' path from here therefore passes through the EXITHANDLERDDDDD label.
        tm = True
        ' When the pointer is still in the same cell, the current text is re-applied and the
        ' Select Case lookup is skipped.
        If tn = i And [to] = j Then
            SSTTRR = Me.ToolTip1.GetToolTip(Picture1)
            Me.ToolTip1.SetToolTip(Picture1, SSTTRR) : GoTo EXITHANDLERDDDDD
        End If
        Select Case TenaARI.iNM(i, j)
            Case 0
                Me.ToolTip1.SetToolTip(Picture1, "クリックすると提案内容を表示します") '0
            Case 10
                Me.ToolTip1.SetToolTip(Picture1, "先生の禁制時間です") '10
            Case 11
                Me.ToolTip1.SetToolTip(Picture1, "科目の禁制時間です")  '11
            Case 20
                ' For codes 20, 22 and 24 in TeachTeNaMode 2 or 5, a click pushes the occupying
                ' lesson out (MouseUp calls sOsiMAKE), so the hint says so. In other modes the
                ' move is refused.
                If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                    Me.ToolTip1.SetToolTip(Picture1, "現在入っている他の授業を押し出します")
                Else
                    Me.ToolTip1.SetToolTip(Picture1, "他の授業があり、この授業を振替できません")  '20か22
                End If
            Case 21
                Me.ToolTip1.SetToolTip(Picture1, "使用する教室に空きがありません")  '21
            Case 22
                If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                    Me.ToolTip1.SetToolTip(Picture1, "現在入っている他の授業を押し出します")
                Else
                    Me.ToolTip1.SetToolTip(Picture1, "他の授業があり、この授業を振替できません")  '20か22
                End If
            Case 24
                If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                    Me.ToolTip1.SetToolTip(Picture1, "使用する教室に現在入っている他の授業を押し出します")
                Else
                    Me.ToolTip1.SetToolTip(Picture1, "他の授業があり、この授業を振替できません")  '2か2,4
                End If
            Case 27
                ' Code 27 offers push-out only if, in addition, gintOSIDASI is 0, the same test
                ' MouseUp applies.
                If (TeachTeNaMode = 2 Or TeachTeNaMode = 5) And gintOSIDASI = 0 Then
                    Me.ToolTip1.SetToolTip(Picture1, "現在入っている他の選択授業を押し出します") '27
                Else
                    Me.ToolTip1.SetToolTip(Picture1, "選択授業があります")  '2か2,7
                End If
            Case 25
                Me.ToolTip1.SetToolTip(Picture1, "確定授業があります")  '25
            Case 30
                Me.ToolTip1.SetToolTip(Picture1, "すでに同じ授業がこの日にあります")  '30
            Case 31
                Me.ToolTip1.SetToolTip(Picture1, "同じ日に授業できない科目があるで指定された科目があります")  '31
            Case 32
                Me.ToolTip1.SetToolTip(Picture1, "指定された授業時数の制限を越えます") '32
            Case 33
                Me.ToolTip1.SetToolTip(Picture1, "指定された連続する授業時数の制限を越えます") '33
            Case 34
                Me.ToolTip1.SetToolTip(Picture1, "帯(スライド)指定の授業間隔が確保できません") '34
            Case 35
                Me.ToolTip1.SetToolTip(Picture1, "指定された１日の空き時間が確保できません") '35
            Case 36
                Me.ToolTip1.SetToolTip(Picture1, "この科目はこの日に２時間配置済みです")  '36
            Case 37
                Me.ToolTip1.SetToolTip(Picture1, "この科目は１日以上の間隔を確保するためここには配置出来ません")  '37
            Case 38
                Me.ToolTip1.SetToolTip(Picture1, "同じクラスの授業が連続するためここには配置できません") '38
            Case 39
                Me.ToolTip1.SetToolTip(Picture1, "この日に同じクラスの授業があるためここには配置できません") '39
            Case 40
                Me.ToolTip1.SetToolTip(Picture1, "二単位のうち一つは午前に配置しなければなりません") '40 20111001
            Case 42
                Me.ToolTip1.SetToolTip(Picture1, "同じ教科の授業が連続するのでここには配置できません") '42
            Case 43
                Me.ToolTip1.SetToolTip(Picture1, "違う学年の授業が連続するのでここには配置できません") '43
            Case 44
                Me.ToolTip1.SetToolTip(Picture1, "連続授業が昼休みをまたぐためここには配置できません") '44
            Case 45
                Me.ToolTip1.SetToolTip(Picture1, "違う学校区分の授業が連続するのでここには配置できません") '45
            Case 47
                Me.ToolTip1.SetToolTip(Picture1, "クラスで直後に授業できない科目があるのでここには配置できません") '47
            Case 49
                Me.ToolTip1.SetToolTip(Picture1, "先生で直後に授業できない科目があるのでここには配置できません") '49
            Case 46
                Me.ToolTip1.SetToolTip(Picture1, "教室で違う学校区分が連続するためこの時間には配置できません")  '46
            Case 50
                Me.ToolTip1.SetToolTip(Picture1, "教室で違う学年が連続するためこの時間には配置できません") '50
            Case 55
                Me.ToolTip1.SetToolTip(Picture1, "教室で同じ時間に駒入れできない学校区分のためこの時間には配置できません") '55
            Case 56
                Me.ToolTip1.SetToolTip(Picture1, "教室で同じ時間に駒入れできない学年のためこの時間には配置できません") '56
            Case 62
                Me.ToolTip1.SetToolTip(Picture1, "もとの授業です") '62（元の授業）
            Case 63
                Me.ToolTip1.SetToolTip(Picture1, "もとの授業と同じ授業です") '63
            Case 99
                Me.ToolTip1.SetToolTip(Picture1, "ここには授業が入りません") '99
            ' Any code not listed clears the tooltip; this includes 52, which Paint marks with a
            ' line.
            Case Else
                Me.ToolTip1.SetToolTip(Picture1, "")
        End Select

EXITHANDLERDDDDD:
        ' DoEvents lets queued messages run while tm is still True. tn and [to] are stored
        ' afterwards so the next move within this cell takes the shortcut above.
        Application.DoEvents()
        tn = i
        [to] = j

        tm = False
    End Sub
    ''' <summary>
    ''' Acts on a released mouse button. The side buttons trigger Command4 and Command3, and a left
    ''' release acts on the cell under the pointer according to its status code.
    ''' </summary>
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim j As Integer '配列の番号
        Dim i As Integer
        Dim XX, YY As Integer ''動かす場所
        Dim ANN As Integer
        Dim BB As Integer
        Dim p As Object
        Dim FR As Boolean
        Dim i01 As Integer
        Dim i02 As Integer
        Dim btn As Integer = eventArgs.Button \ &H100000
        Dim shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        'handles Picture1.MouseUp
        'フラグがおりてなかったら抜ける
        Select Case eventArgs.Button
            Case Windows.Forms.MouseButtons.XButton1
                ' XButton1 clicks Command4 and XButton2 clicks Command3, but only while
                ' GintMoveWithXButtonWheel > 0 and that button is enabled. The enabling is set in
                ' the code 0 branch below.
                If GintMoveWithXButtonWheel > 0 AndAlso Command4.Enabled Then
                    Command4.PerformClick()
                End If
            Case Windows.Forms.MouseButtons.XButton2
                If GintMoveWithXButtonWheel > 0 AndAlso Command3.Enabled Then
                    Command3.PerformClick()
                End If
            Case Windows.Forms.MouseButtons.Left
                ' A left release counts only if MouseDown set DwnFlg and the pointer is still
                ' inside the client area. The flag is cleared either way, so one press yields at
                ' most one action.
                If DwnFlg = 0 Or X < 0 Or Y < 0 Or X >= Picture1.ClientSize.Width Or Y >= Picture1.ClientSize.Height Then
                    DwnFlg = 0
                    Exit Sub
                End If
                DwnFlg = 0

                ' busy blocks MouseMove until EXITHANDLER clears it. The early Exit Sub above
                ' returns before busy is raised.
                busy = True
                '平成26年4月1日から追加　4時間以上はtable型にする
                On Error Resume Next
                ' When gintTEIANV is 1, any open frmTeianV is closed first. The branches below
                ' reopen and repaint it once the new selection is built.
                If gintTEIANV = 1 Then
                    For Each p In mdi2020.Instance.MdiChildren
                        If p.Name = "frmTeianV" Then
                            p.Close()
                            FR = False
                            sCom7Enabled(FR)
                            Exit For
                        End If
                    Next
                End If
                ' CallFromP2 is True only while the form is shrunk to its minimum height.
                CallFromP2 = True
                Me.Height = Me.MinimumSize.Height
                CallFromP2 = False
                i = Int(X / pXX) + 1
                j = Int(Y / pYY) + 1
                ' Any nonzero code first makes the clicked cell the selection, with selMO = 1 and
                ' an empty proposal range. As a result, even the message-only cases below move the
                ' highlight box that Picture1_Paint draws at selDD, selHH.
                If TenaARI.iNM(i, j) <> 0 Then
                    selDD = i : selHH = j : selANN = 0 : selAnnE = 0 : selMO = 1
                End If
                Select Case TenaARI.iNM(i, j)
                    ' Code 0 finds the proposals stored in TeNA for this cell. A group starts at
                    ' the first level-1 entry whose intDDD/intDHH equal the clicked cell, and
                    ' selANN is that entry. selAnnE is the entry before the next level-1 one, or
                    ' TeNAMAX when the group runs to the end.
                    Case 0 'クリックした場所を指定する
                        selDD = i
                        selHH = j
                        selANN = 0
                        selAnnE = 0
                        ' ReDim gives TeSU zeroed rows. Column 0 receives the chain number and
                        ' column 1 the deepest level reached by that chain.
                        ReDim TeSU(TeNAMAX, 1)
                        For BB = 1 To TeNAMAX
                            If TeNA(BB).intLeveL = 1 Then
                                If selANN = 0 Then
                                    If TeNA(BB).intDDD = selDD And TeNA(BB).intDHH = selHH Then
                                        selANN = BB
                                    End If
                                Else
                                    selAnnE = BB - 1
                                    Exit For
                                End If
                            End If
                        Next
                        If selAnnE = 0 Then selAnnE = TeNAMAX
                        i01 = 0
                        i02 = 0
                        ' Counts chains within the group. A chain continues while intLeveL rises,
                        ' and a new one starts whenever it does not. Levels 1,2,3,2,3 contain one
                        ' drop, so selMAX = 1 (chains 0 and 1); levels 1,2,2,2 give selMAX = 2.
                        For BB = selANN To selAnnE
                            If TeNA(BB).intLeveL > i01 Then
                                i01 = TeNA(BB).intLeveL
                            Else
                                i02 = i02 + 1
                                TeSU(i02, 0) = i02
                                i01 = TeNA(BB).intLeveL
                            End If
                        Next
                        selMAX = i02
                        ' For each chain ANN, the group is walked again up to its ANN-th drop, and
                        ' TeSU(ANN, 1) takes the level reached just before that drop. The last
                        ' chain instead takes the level at the end of the group, so for 1,2,3,2,3
                        ' both chains get 3.
                        For ANN = 0 To selMAX
                            i01 = 0
                            YY = 0
                            i02 = 0
                            For BB = selANN To selAnnE
                                If TeNA(BB).intLeveL > i01 Then
                                    i01 = TeNA(BB).intLeveL
                                Else
                                    If i02 = ANN Then
                                        YY = i01
                                        Exit For
                                    End If
                                    i02 = i02 + 1
                                    i01 = TeNA(BB).intLeveL
                                End If
                            Next
                            If YY = 0 Then YY = 1 '２分探索ため
                            TeSU(ANN, 1) = i01 '２分探索ため
                        Next
                        ' Command3 and Command4 are enabled only when there is more than one chain
                        ' (selMAX > 0). This also governs the side-button shortcuts at the top of
                        ' this handler.
                        If selMAX > 0 Then
                            Command3.Enabled = True
                            Command4.Enabled = True
                        Else
                            Command3.Enabled = False
                            Command4.Enabled = False
                        End If
                        ' selMO = 0 switches from the single-cell mode preset above to proposal
                        ' mode, with selNO = 0 selecting the first chain. sSrtTeNA runs before
                        ' both pictures are repainted.
                        selMO = 0
                        selNO = 0
                        Call sSrtTeNA()
                        Call Picture1_Paint(Picture1)
                        Call Picture2_Paint(Picture2)
                        ' selMO is 0 here, so the companion view opens only when selAnnE is
                        ' nonzero. The TeNAMAX fallback above ensures this whenever TeNAMAX > 0.
                        If gintTEIANV = 1 And (selAnnE > 0 Or selMO = 1) Then
                            sTenatblV()
                            If frmTeianV.Instance.Visible = False Then
                                frmTeianV.Instance.Show()
                            End If
                            Call frmTeianV.Instance.frmTeianV_Paint(frmTeianV.Instance)
                            FR = True
                            sCom7Enabled(FR)
                        End If
                    ' Codes 10 and 11 only repaint the grid, which moves the highlight, and write
                    ' the reason into Picture2. Nothing is built for frmTeianV.
                    Case 10 '投げない
                        Call Picture1_Paint(Picture1)
                        MESSTR = "先生の禁制時間です"
                        Call sPicture2Mes(MESSTR)
                    Case 11 '投げない
                        Call Picture1_Paint(Picture1)
                        MESSTR = "科目の禁制時間です"   '10/26まだ
                        Call sPicture2Mes(MESSTR)
                    Case 20 '古いバージョンではメッセージ修正が要る
                        ' In TeachTeNaMode 2 or 5 the clicked cell becomes a push-out target:
                        ' sOsiMAKE fills the push-out array, selNO is set to 0 and selMAX to 1.
                        ' Wrapping selDD and selHH in parentheses passes copies in Visual Basic,
                        ' so the call cannot change them, while selANN is passed as a plain
                        ' variable.
                        If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                            'クリックした場所を指定する
                            selDD = i
                            selHH = j
                            selANN = 0
                            selAnnE = 0
                            selMO = 1

                            Call sOsiMAKE(TEACHTeNA, (selDD), (selHH), selANN) '押し出し用配列に配置
                            selNO = 0
                            selMAX = 1 '押し出し用配列に配置
                            Call Picture1_Paint(Picture1)
                            Call Picture2_Paint(Picture2)
                            If gintTEIANV = 1 And (selAnnE > 0 Or selMO = 1) Then
                                sTenatblV() 'テーブル対応バージョン
                                If frmTeianV.Instance.Visible = False Then
                                    frmTeianV.Instance.Show()
                                End If
                                Call frmTeianV.Instance.frmTeianV_Paint(frmTeianV.Instance)
                                FR = True
                                sCom7Enabled(FR) '' 2013/09/17
                            End If
                        Else
                            ' In other modes the reason is shown and sMesMAKE is called with
                            ' False. Codes 21 and 25 call it with True instead.
                            MESSTR = "他の授業があり、この授業を振替できません" '10/26まだ
                            Call sPicture2Mes(MESSTR)
                            selDD = i
                            selHH = j
                            selANN = 0
                            selAnnE = 0
                            selMO = 1
                            Call sMesMAKE(TEACHTeNA, False)
                        End If
                    ' Code 21 never offers push-out, whatever the mode; code 25 below behaves the
                    ' same way.
                    Case 21 '古いバージョンではメッセージ修正が要る
                        MESSTR = "使用する教室に空きがありません" '10/26まだ
                        Call sPicture2Mes(MESSTR)
                        selDD = i
                        selHH = j
                        selANN = 0
                        selAnnE = 0
                        selMO = 1
                        Call sMesMAKE(TEACHTeNA, True)

                    Case 22 '古いバージョンではメッセージ修正が要る
                        ' Same push-out or refusal sequence as code 20.
                        If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                            'クリックした場所を指定する
                            selDD = i
                            selHH = j
                            selANN = 0
                            selAnnE = 0
                            selMO = 1
                            Call sOsiMAKE(TEACHTeNA, (selDD), (selHH), selANN) '押し出し用配列に配置
                            selNO = 0
                            selMAX = 1 '押し出し用配列に配置
                            Call Picture1_Paint(Picture1)
                            Call Picture2_Paint(Picture2)
                            If gintTEIANV = 1 And (selAnnE > 0 Or selMO = 1) Then
                                sTenatblV() 'テーブル対応バージョン
                                If frmTeianV.Instance.Visible = False Then
                                    frmTeianV.Instance.Show()
                                End If
                                Call frmTeianV.Instance.frmTeianV_Paint(frmTeianV.Instance)
                                FR = True
                                sCom7Enabled(FR) '' 2013/09/17
                            End If
                        Else
                            MESSTR = "他の授業があり、この授業を振替できません"
                            Call sPicture2Mes(MESSTR)
                            selDD = i
                            selHH = j
                            selANN = 0
                            selAnnE = 0
                            selMO = 1
                            Call sMesMAKE(TEACHTeNA, False)
                        End If
                    Case 24 '古いバージョンではメッセージ修正が要る
                        ' Same push-out or refusal sequence as code 20, although the tooltip words
                        ' code 24 as a room conflict.
                        If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                            'クリックした場所を指定する
                            selDD = i
                            selHH = j
                            selANN = 0
                            selAnnE = 0
                            selMO = 1
                            Call sOsiMAKE(TEACHTeNA, (selDD), (selHH), selANN) '押し出し用配列に配置
                            selNO = 0
                            selMAX = 1 '押し出し用配列に配置
                            Call Picture1_Paint(Picture1)
                            Call Picture2_Paint(Picture2)

                            If gintTEIANV = 1 And (selAnnE > 0 Or selMO = 1) Then
                                sTenatblV() 'テーブル対応バージョン
                                If frmTeianV.Instance.Visible = False Then
                                    frmTeianV.Instance.Show()
                                End If
                                Call frmTeianV.Instance.frmTeianV_Paint(frmTeianV.Instance)
                                FR = True
                                sCom7Enabled(FR) '' 2013/09/17
                            End If
                        Else
                            MESSTR = "他の授業があり、この授業を振替できません"
                            Call sPicture2Mes(MESSTR)
                            selDD = i
                            selHH = j
                            selANN = 0
                            selAnnE = 0
                            selMO = 1
                            Call sMesMAKE(TEACHTeNA, False)
                        End If
                    Case 27
                        ' Code 27 takes the push-out path only if gintOSIDASI is also 0, the same
                        ' test the tooltip uses.
                        If (TeachTeNaMode = 2 Or TeachTeNaMode = 5) And gintOSIDASI = 0 Then
                            'クリックした場所を指定する
                            selDD = i
                            selHH = j
                            selANN = 0
                            selAnnE = 0
                            selMO = 1
                            Call sOsiMAKE(TEACHTeNA, (selDD), (selHH), selANN) '押し出し用配列に配置
                            selNO = 0
                            selMAX = 1 '押し出し用配列に配置
                            Call Picture1_Paint(Picture1)
                            Call Picture2_Paint(Picture2)
                            If gintTEIANV = 1 And (selAnnE > 0 Or selMO = 1) Then
                                sTenatblV() 'テーブル対応バージョン
                                If frmTeianV.Instance.Visible = False Then
                                    frmTeianV.Instance.Show()
                                End If
                                Call frmTeianV.Instance.frmTeianV_Paint(frmTeianV.Instance)
                                FR = True
                                sCom7Enabled(FR) '' 2013/09/17
                            End If
                        Else
                            MESSTR = "選択授業があります"
                            Call sPicture2Mes(MESSTR)
                            selDD = i
                            selHH = j
                            selANN = 0
                            selAnnE = 0
                            selMO = 1
                            Call sMesMAKE(TEACHTeNA, False)
                        End If
                    Case 25
                        MESSTR = "確定授業があります" : Call sPicture2Mes(MESSTR)
                        selDD = i
                        selHH = j
                        selANN = 0
                        selAnnE = 0
                        selMO = 1
                        Call sMesMAKE(TEACHTeNA, True)
                    Case 30
                        Call Picture1_Paint(Picture1)
                        MESSTR = "すでに同じ授業がこの日にあります" : Call sPicture2Mes(MESSTR)
                    Case 31
                        ' Code 31 is the only message case that sets the selection again
                        ' explicitly and calls sMesMAKEabc.
                        Call Picture1_Paint(Picture1)
                        MESSTR = "同じ日に授業できない科目があるで指定された科目があります" : Call sPicture2Mes(MESSTR)
                        selDD = i
                        selHH = j
                        selANN = 0
                        selAnnE = 0
                        selMO = 1
                        Call sMesMAKEabc(TEACHTeNA)

                    ' From here each code repaints the grid and shows its reason in Picture2, with
                    ' MESSTR holding the same text.
                    Case 32
                        Call Picture1_Paint(Picture1)
                        MESSTR = "指定された授業時数の制限を越えます" : Call sPicture2Mes(MESSTR)
                    Case 33
                        Call Picture1_Paint(Picture1)
                        MESSTR = "指定された連続する授業時数の制限を越えます" : Call sPicture2Mes(MESSTR)
                    Case 34
                        Call Picture1_Paint(Picture1)
                        MESSTR = "帯(スライド)指定で指定された授業間隔が確保できません" : Call sPicture2Mes(MESSTR)
                    Case 35
                        Call Picture1_Paint(Picture1)
                        MESSTR = "オプションで指定された１日の空き時間が確保できません" : Call sPicture2Mes(MESSTR)
                    Case 36
                        Call Picture1_Paint(Picture1)
                        MESSTR = "この科目はこの日に２時間配置済みです" : Call sPicture2Mes("この科目はこの日に２時間配置済みです")
                    Case 37
                        Call Picture1_Paint(Picture1)
                        MESSTR = "この科目は１日以上の間隔を確保するためここには配置出来ません" : Call sPicture2Mes("この科目は１日以上の間隔を確保するためここには配置出来ません")
                    Case 38
                        Call Picture1_Paint(Picture1)
                        MESSTR = "同じクラスの授業が連続するためここには配置出来ません" : Call sPicture2Mes("同じクラスの授業が連続するためここには配置出来ません")
                    Case 39
                        Call Picture1_Paint(Picture1)
                        MESSTR = "この日に同じクラスの授業があるためここには配置できません" : Call sPicture2Mes("この日に同じクラスの授業があるためここには配置できません")
                    Case 40
                        Call Picture1_Paint(Picture1)
                        MESSTR = "二単位のうち一つは午前に配置しなければなりません" : Call sPicture2Mes("二単位のうち一つは午前に配置しなければなりません")
                    Case 42
                        Call Picture1_Paint(Picture1)
                        MESSTR = "同じ教科の授業が連続するのでここには配置できません" : Call sPicture2Mes("同じ教科の授業が連続するのでここには配置できません")
                    Case 43
                        Call Picture1_Paint(Picture1)
                        MESSTR = "違う学年の授業が連続するのでここには配置できません" : Call sPicture2Mes("違う学年の授業が連続するのでここには配置できません")
                    Case 44
                        Call Picture1_Paint(Picture1)
                        MESSTR = "連続授業が昼休みをまたぐためここには配置できません" : Call sPicture2Mes("連続授業が昼休みをまたぐためここには配置できません")
                    Case 45
                        Call Picture1_Paint(Picture1)
                        MESSTR = "違う学校区分の授業が連続するのでここには配置できません" : Call sPicture2Mes("違う学校区分の授業が連続するのでここには配置できません")
                    Case 47
                        Call Picture1_Paint(Picture1)
                        MESSTR = "クラスで直後に授業できない科目があるのでここには配置できません" : Call sPicture2Mes("クラスで直後に授業できない科目があるのでここには配置できません")
                    Case 49
                        Call Picture1_Paint(Picture1)
                        MESSTR = "先生で直後に授業できない科目があるのでここには配置できません" : Call sPicture2Mes("先生で直後に授業できない科目があるのでここには配置できません")
                    Case 46
                        Call Picture1_Paint(Picture1)
                        MESSTR = "教室で違う学校区分が連続するためこの時間には配置できません" : Call sPicture2Mes("教室で違う学校区分が連続するためこの時間には配置できません")
                    Case 50
                        Call Picture1_Paint(Picture1)
                        MESSTR = "教室で違う学年が連続するためこの時間には配置できません"
                        Call sPicture2Mes("教室で違う学年が連続するためこの時間には配置できません")
                    Case 55
                        Call Picture1_Paint(Picture1)
                        MESSTR = "教室で同じ時間に駒入れできない学校区分のためこの時間には配置できません"
                        Call sPicture2Mes("教室で同じ時間に駒入れできない学校区分のためこの時間には配置できません")
                    Case 56
                        Call Picture1_Paint(Picture1)
                        MESSTR = "教室で同じ時間に駒入れできない学年のためこの時間には配置できません"
                        Call sPicture2Mes("教室で同じ時間に駒入れできない学年のためこの時間には配置できません")
                    Case 62
                        Call Picture1_Paint(Picture1)
                        MESSTR = "もとの授業です"
                        Call sPicture2Mes("もとの授業です")
                    Case 63
                        Call Picture1_Paint(Picture1)
                        MESSTR = "もとの授業と同じ授業です"
                        Call sPicture2Mes("もとの授業と同じ授業です")
                    Case 99
                        Call Picture1_Paint(Picture1)
                        MESSTR = "ここには授業が入りません"
                        Call sPicture2Mes("ここには授業が入りません")
                End Select
' Every left release that passed the DwnFlg check reaches this label. The form is brought to the
' front again after frmTeianV may have been shown, and busy is cleared so MouseMove resumes.
EXITHANDLER:
                Me.BringToFront()
                busy = False
        End Select
    End Sub
    ''' <summary>
    ''' Redraws the whole grid into Picture1's image. It is called directly with the control rather
    ''' than through the Paint event, and it is the only place in this file that sets the cell sizes
    ''' the mouse handlers rely on.
    ''' </summary>
    Private Sub Picture1_Paint(ByVal eventSender As System.Object) 'TENAO
        Dim pb As Graphics
        Dim i As Integer
        Dim j As Integer
        Dim hh As Integer
        Dim CONTB As Integer
        Dim X As Single
        Dim Y As Single
        Dim PW As Single
        ' pXX and pYY are the full cell pitch, and pX and pY (80 percent of it) are the drawn box.
        ' With a 500 px client width and gintDay = 5, pXX = 100 and pX = 80, and the box starts 10
        ' px in, leaving 10 px on each side. Vertically the box starts 5 percent down, leaving 15
        ' percent below it.
        pX = Picture1.ClientSize.Width / gintDay * 0.8 'マスのサイズ枠
        pXX = Picture1.ClientSize.Width / gintDay 'マスのサイズ枠
        pY = Picture1.ClientSize.Height / gintHour * 0.8 'マスのサイズ枠
        pYY = Picture1.ClientSize.Height / gintHour 'マスのサイズ枠
        ' The font size is computed only while fonSZ is 0, from the control width and day count. A
        ' width of 500 and gintDay of 5 give 15*500/20/4.2/5, about 17.9.
        If fonSZ = 0 Then fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay 'ポストカード用の文字サイズ
        ' ClsP is called on Picture1 before a Graphics is taken from Picture1.Image, and
        ' everything below draws into that image.
        ClsP(Picture1)
        pb = System.Drawing.Graphics.FromImage(Picture1.Image)
        Picture1.Font = CFontSize(Picture1.Font, fonSZ) 'ポストカード用の文字サイズ
        For i = 1 To gintDay
            X = pXX * (i - 1) + pXX * 0.1F
            For hh = 1 To gintHour
                Y = pYY * (hh - 1) + pYY * 0.05F
                ' CONTB starts as the cell's raw code. After gNumConvert is called with it and the
                ' code, it indexes ClsO to choose what PRcaMaker draws in the cell box.
                CONTB = TenaARI.iNM(i, hh)
                Call gNumConvert(CONTB, TenaARI.iNM(i, hh))
                Call PRcaMaker(ClsO(CONTB), pb, X, Y, pX, pY)
                ' The mask line needs three conditions: gintMASK at (0, 0) is nonzero, the cell's
                ' mask entry is positive and a proposal group is selected (selANN > 0). It runs
                ' from the box's top-left to 20 px past its bottom-right, in QBColor 12.
                If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(i, hh) > 0 And selANN > 0 Then
                    Call POLNMaker(pb, X, Y, X + pX + 20, Y + pY + 20, QBColor(12), 2)
                End If
                ' Code 52 gets a line between the other two corners, so a masked code-52 cell
                ' shows both lines.
                If TenaARI.iNM(i, hh) = 52 Then
                    Call POLNMaker(pb, X + pX + 20, Y, X, Y + pY + 20, QBColor(12), 2)
                End If
            Next
        Next
        ' The selected cell gets a box 1 px outside its drawn area, in RGB(0, 5, 255) with width
        ' 2. It uses the same offsets as the loop, so it lines up with the cell.
        If selDD > 0 And selHH > 0 Then
            X = pXX * (selDD - 1) + pXX * 0.1
            Y = pYY * (selHH - 1) + pYY * 0.05
            Call PRLNMaker(pb, X - 1, Y - 1, X + pX + 1, Y + pY + 1, RGB(0, 5, 255), 2)
        End If
        ' The Graphics made from the image is disposed here, and each call creates a new one.
        pb.Dispose()
    End Sub
End Class
