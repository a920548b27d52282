' Runs the automatic reassignment of red pieces from a menu command, and holds small handlers for
' popup closing and the find/replace window. The red-piece command counts red pieces and shows the
' frmCName dialog, where Cancel abandons the run. It then shows frmMsg as a progress window and
' makes passes over every class, day and hour, trying to move each qualifying lesson or selection
' entry. After each pass it recounts, and it stops once a pass leaves the count unchanged or at
' zero. Results are appended to the fmLOG text box, and every exit route except the gintDAME skip
' ends in sAkaEnd, which restores the menu and forms.
Option Strict Off
Option Explicit On

Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form

    Private Sub menuSMakeAKA_Click(sender As System.Object, e As System.EventArgs) Handles menuSMakeAKA.Click
        Dim akaP1, akaP2 As Integer
        Dim i, j, k, m As Integer
        Dim tTeiLen As tblTEIAN
        Dim tWatchO As tblHYOUKA
        Dim kaisu, JIKAI, akasii, zenkai, kouhoCnt As Integer
        Dim LENGTH As Integer
        Dim CRLOP1 As Integer
        Dim CRLNumP, SENNumP, CRLCP, CRLRP, CRLLP, CRLTP, DWK1 As Integer
        Dim CrlMSG As String

        Try
            ' With gintDAME above zero, the whole run is skipped and control jumps straight to the
            ' end of the sub, leaving the menu and the running job's flags as they are.
            If gintDAME > 0 Then
                GoTo TERMN1
            End If
            ' The menu and other controls stay disabled for the whole run and only sAkaEnd
            ' re-enables them, so every exit must pass through TERMN or the Catch block.
            Instance.MainMenu1.Enabled = False
            Call subEnabledAll(False)

            ' The automatic save is taken before any counter or timetable change made below.
            Call subSaveAuto()

            TesuCNT = TesuCNT + 1
            ItteModosi.ItteCount = ItteModosi.ItteCount + 1
            gintUpdateFlg = 1    'すべてのリセット等５回数を上げておく
            Call ItteModosi.sItteS(0)     '最初のカウントが０回目（開始前）
            Call ItteModosi.sItteJ(0)

            ' A result of 2 sets the abort flag but does not stop the run: passes still walk the
            ' slots and count candidates, yet the gintCHUDAN checks below skip every move attempt.
            If AI2020.fChkSRT(True) = 2 Then
                gintCHUDAN = 1
                MessageBox.Show(Instance, "授業の設定にエラーがあります", "赤駒処理")
            End If
            Call TenaTBLMake()
            ' Each selection array is grown with Preserve to one past its count, so existing
            ' selections survive and index count+1 is valid before sJSSETALL rebuilds the
            ' placement.
            ReDim Preserve gintSELClass(gintClass + 1)
            ReDim Preserve gintSELRoom(gintRoom + 1)
            ReDim Preserve gintSELLesson(gintLesson + 1)
            ReDim Preserve gintSELTeach(gintTeach + 1)
            Call sJSSETALL(True)

            ' kaisu keeps the starting count for the final summary, while zenkai holds the count
            ' before the current pass and is what each pass is judged against.
            kaisu = AIgogo.fAKCNT(akaP1, akaP2)
            zenkai = kaisu

            gstrGoTitle = "赤駒自動振替を実行します。"
            frmCName.Instance.Bol_CHANGE_Text = True
            frmCName.Instance.Bol_ONLY_gstrGoTitle = True
            frmCName.Instance.FSTR_TitleText = "赤駒自動振替"
            ' With no red pieces, the dialog and progress window are skipped and control goes
            ' straight to the summary, which then reports that there were no targets.
            If kaisu = 0 Then
                GoTo TERMN2
            End If
            ' Cancel closes the progress window, clears the title flags set above and leaves
            ' through TERMN, so sAkaEnd still restores the menu.
            If frmCName.Instance.ShowDialog(Instance) = DialogResult.Cancel Then
                frmMsg.Instance.Timer4.Enabled = False
                frmMsg.Instance.Timer4.Enabled = False
                frmMsg.Instance.Close()
                frmCName.Instance.Bol_CHANGE_Text = False
                frmCName.Instance.Bol_ONLY_gstrGoTitle = False
                gstrGoTitle = ""
                GoTo TERMN
            Else
                If fmLOG.Instance.Visible = False Then fmLOG.Instance.Show()
            End If
            frmCName.Instance.Bol_CHANGE_Text = False
            frmCName.Instance.Bol_ONLY_gstrGoTitle = False
            gstrGoTitle = ""

            frmMsg.Instance.Show()
            frmMsg.Instance.Timer4.Enabled = True
            frmMsg.Instance.Timer1.Enabled = True
            frmMsg.Instance.picBox.Visible = True
            frmMsg.Instance.Enabled = True
            frmMsg.Instance.Text = "時間割作成（赤駒の自動振替）"
            frmMsg.Instance.lblMessage.Text = "赤駒の処理（準備中）"
            frmMsg.Instance.comCHUDAN.Visible = True
            Me.Timer1.Enabled = True
            frmMsg.Instance.lblMessage.Text = "赤駒の自動振替の試行中です。" & vbCr & "処理開始時の赤駒数＝" & CStr(kaisu)
            gintKamokuLL = 0
            kouhoCnt = 0

            If frmTenall2.Instance.Visible Then frmTenall2.Instance.TimerP = True
            ' The loop is built from labels: control first jumps to the test at TERMN4, where
            ' JIKAI = 0 and zenkai = kaisu > 0 (akasii still 0) force the first pass. From the
            ' second pass on, zenkai takes the previous pass's count, so with 5 red pieces a first
            ' pass leaving 3 repeats, and a second pass that again leaves 3 stops.
            Dim bolFirstTime As Boolean = True
            GoTo TERMN4
TryAgain:
            JIKAI += 1
            If bolFirstTime = False Then zenkai = akasii
            bolFirstTime = False
            For j = 1 To gintClass
                gintAkCCnt = j
                For k = 1 To gintDay
                    For m = 1 To gintHour
                        ' Only slots whose iNM code is 1, 9 or 57 are examined, and only the first
                        ' entry of each slot's array is used.
                        If Class_Renamed(j).iOPT.iNM(k, m) = 1 Or Class_Renamed(j).iOPT.iNM(k, m) = 9 Or Class_Renamed(j).iOPT.iNM(k, m) = 57 Then
                            If InClass2020(j).DDHH(k).DHH(m).IntNKJH_AR(1).intHOPT > 0 Then
                                LENGTH = InClass2020(j).DDHH(k).DHH(m).IntNKJH_AR(1).intHOPT
                                tTeiLen.intDDD = k
                                tTeiLen.intDHH = m
                                tTeiLen.intJnum = InClass2020(j).DDHH(k).DHH(m).IntNKJH_AR(1).intJnum
                                tTeiLen.intKnum = InClass2020(j).DDHH(k).DHH(m).IntNKJH_AR(1).intKnum
                                tTeiLen.intNum = InClass2020(j).DDHH(k).DHH(m).IntNKJH_AR(1).intNum
                                tTeiLen.intLEN = 0
                                ' An entry qualifies only when intJnum equals intKnum and both
                                ' intHOPT and intNum are positive. intHOPT then picks the path: 10
                                ' or 11 go through the JUGYO table with fWatchJ and FJyuDOAK2020,
                                ' 30 or 31 go through the Sentaku table with fWatchS and
                                ' FSenDOAK2020, and any other value leaves the slot untouched.
                                If tTeiLen.intJnum = tTeiLen.intKnum And LENGTH > 0 And tTeiLen.intNum > 0 Then
                                    'イレギュラーな処理
                                    Select Case LENGTH
                                        Case 10, 11
                                            CRLOP1 = 1   '共通フラグ
                                            SENNumP = 0
                                            CRLNumP = InClass2020(j).DDHH(k).DHH(m).IntNKJH_AR(1).intNum
                                            CRLCP = JUGYO(CRLNumP).CRLT(0).intC
                                            CRLRP = JUGYO(CRLNumP).CRLT(0).intR
                                            CRLLP = JUGYO(CRLNumP).CRLT(0).intL
                                            CRLTP = JUGYO(CRLNumP).CRLT(0).intT
                                            tTeiLen.intSJ = CRLOP1
                                            Call sTeiLenSet(tTeiLen)
                                            DWK1 = AIgogo.fWatchJ(tTeiLen, tWatchO)
                                            ' A StatFLG of 7 or more counts the slot as a
                                            ' candidate even when no move follows; a move is
                                            ' attempted only when no abort is flagged and
                                            ' gintLIMIT is positive.
                                            If tWatchO.StatFLG >= 7 Then
                                                kouhoCnt = kouhoCnt + 1
                                                If gintCHUDAN <> 1 And gintLIMIT > 0 Then
                                                    If tTeiLen.intDDD > 0 And tTeiLen.intDHH > 0 Then
                                                        ' The lesson is taken out of its slot before the
                                                        ' attempt. When the attempt returns 0, its closing
                                                        ' rebuild (sJSSETALL) sets it again at day k, hour m.
                                                        If CRLOP1 = 1 Then Call AIgogo.sJOutTujyo(tTeiLen.intNum, tTeiLen.intJnum, tTeiLen.intLEN, k, m)
                                                    End If
                                                    '確定してみる
                                                    DWK1 = AIgogo.FJyuDOAK2020(1, tTeiLen.intNum, tTeiLen.intJnum)
                                                End If
                                            End If
                                        Case 30, 31
                                            CRLOP1 = 2   '選択フラグ
                                            CRLNumP = 0
                                            SENNumP = InClass2020(j).DDHH(k).DHH(m).IntNKJH_AR(1).intNum
                                            ' Finds the selection's first row that belongs to
                                            ' class j and has "○" in jFlg at the character
                                            ' position given by intKnum; i is then used as that
                                            ' row's index.
                                            For i = 1 To Sentaku(SENNumP).intCRLTMAX
                                                If j = Sentaku(SENNumP).CRLT(i).intC And Mid(Sentaku(SENNumP).CRLT(i).jFlg, InClass2020(j).DDHH(k).DHH(m).IntNKJH_AR(1).intKnum, 1) = "○" Then
                                                    Exit For
                                                End If
                                            Next
                                            CRLCP = Sentaku(SENNumP).CRLT(i).intC
                                            CRLRP = Sentaku(SENNumP).CRLT(i).intR
                                            CRLLP = Sentaku(SENNumP).CRLT(i).intL
                                            CRLTP = Sentaku(SENNumP).CRLT(i).intT
                                            tTeiLen.intSJ = 2
                                            Call sTeiLenSet(tTeiLen)
                                            DWK1 = AIgogo.fWatchS(tTeiLen, tWatchO)
                                            If tWatchO.StatFLG >= 7 Then
                                                kouhoCnt = kouhoCnt + 1
                                                If gintCHUDAN <> 1 And gintLIMIT > 0 Then
                                                    If tTeiLen.intDDD > 0 And tTeiLen.intDHH > 0 Then
                                                        Call AIgogo.sJOutTujyo2(tTeiLen.intNum, tTeiLen.intJnum, tTeiLen.intLEN, k, m)
                                                    End If
                                                    '確定してみる
                                                    DWK1 = AIgogo.FSenDOAK2020(1, tTeiLen.intNum, tTeiLen.intJnum)
                                                    ' Unlike the JUGYO path, a return of 0 puts the
                                                    ' entry back at day k, hour m at once, without
                                                    ' waiting for the closing sJSSETALL.
                                                    If DWK1 = 0 Then
                                                        Call AIgogo.sJSetTujyo2(tTeiLen.intNum, tTeiLen.intJnum, tTeiLen.intLEN, k, m)
                                                    End If
                                                End If
                                            End If
                                    End Select
                                End If
                            End If
                        End If
                    Next
                Next
            Next

            ' After every pass the placement is rebuilt and the red pieces recounted; LENGTH is
            ' reused below as this pass's drop in the count.
            sJSSETALL(True)
            akasii = AIgogo.fAKCNT(akaP1, akaP2)
            Dim CrlMSG2 As String = ""
            ' A non-empty log gets a line break first, so this pass's report starts on its own
            ' line.
            If fmLOG.Instance.Text1.Text <> "" Then
                CrlMSG2 &= vbCrLf
            Else
                fmLOG.Instance.Text1.Text = ""
            End If
            CrlMSG2 &= "赤駒自動振替：" & JIKAI & "周目を実行しました"
            LENGTH = zenkai - akasii
            If LENGTH <= 0 Then
                LENGTH = 0
                If JIKAI > 1 Then
                    CrlMSG2 &= vbCrLf & "赤駒の数に変化がなくなりました"
                Else
                    CrlMSG2 &= vbCrLf & "赤駒の数に変化はありませんでした"
                End If
            Else
                CrlMSG2 &= vbCrLf & "赤駒が減少しました"
            End If
            ' This message mirrors the test at TERMN4: another pass follows only when this pass
            ' lowered the count and red pieces remain.
            If LENGTH > 0 And akasii > 0 Then
                CrlMSG2 &= vbCrLf & "もう一周実行します"
            Else
                CrlMSG2 &= vbCrLf & "赤駒自動振替を終了します"
            End If
            fmLOG.Instance.Text1.Text &= CrlMSG2 & vbCrLf
TERMN4:

            ' Repeats while the count keeps falling and some remain; JIKAI = 0 only admits the
            ' first entry, before akasii has been counted.
            If zenkai > akasii = True _
            And (akasii > 0 Or JIKAI = 0) = True Then
                GoTo TryAgain
            End If
TERMN2:
            ' Compares the final count with the starting one; when kaisu was 0, akasii was never
            ' set, so the unchanged message reports 0.
            If akasii = kaisu Then
                CrlMSG = "赤駒の数は変わりませんでした（" & akasii & "駒）"
            Else
                CrlMSG = "赤駒は" & kaisu & "駒から" & akasii & "駒になりました"
            End If
            System.GC.Collect()
            fmLOG.Instance.Text1.Text &= vbCrLf & CrlMSG & vbCrLf
            If kouhoCnt = 0 And kaisu = 0 Then
                frmMsg.Instance.Timer4.Enabled = False
                frmMsg.Instance.Timer4.Enabled = False
                frmMsg.Instance.Close()
                MessageBox.Show(Instance, "対象の赤駒がありませんでした", "赤駒自動振替")
            Else
                ' Timer4 was enabled at the start of the run, and finding it disabled here is
                ' reported as a time-over interruption.
                If Not frmMsg.Instance.Timer4.Enabled Then
                    frmMsg.Instance.Timer4.Enabled = False
                    frmMsg.Instance.Close()
                    MessageBox.Show(Instance, "タイムオーバーで、処理を中断しました" & vbCr & CrlMSG, "赤駒自動振替")
                Else
                    frmMsg.Instance.Timer4.Enabled = False
                    frmMsg.Instance.Timer4.Enabled = False
                    frmMsg.Instance.Close()
                    MessageBox.Show(Instance, "赤駒自動振替を実行しました" & vbCr & CrlMSG, "赤駒自動振替")
                End If
            End If
TERMN:
            Call sAkaEnd()
        Catch ex As Exception
            ' Any exception closes the progress window and still runs sAkaEnd before the message,
            ' so the menu and the flags are restored.
            frmMsg.Instance.Timer4.Enabled = False
            frmMsg.Instance.Close()
            Call sAkaEnd()
            MessageBox.Show(Instance, ex.Message, "赤駒自動振替")
        End Try
TERMN1:

    End Sub

    ''' <summary>
    ''' The end of a red-piece run, finished, cancelled or failed: clears the abort flags and
    ''' restores the menu and forms.
    ''' </summary>
    Private Sub sAkaEnd()
        gintCHUDAN = 0
        gintDAME = 0
        Me.Timer1.Enabled = False
        If frmTenall2.Instance.Visible Then frmTenall2.Instance.TimerP = False
        Me.Enabled = True
        Instance.MainMenu1.Enabled = True
        Call subEnabledAll(True)
        Call sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Whenever any of the listed popup menus closes, the sender's ImeMode is set back to
    ''' wkimemode; the property is reached late-bound through Object, which Option Strict Off
    ''' allows.
    ''' </summary>
    Private Sub pop_Closing(sender As Object, e As ToolStripDropDownClosingEventArgs) Handles PopupClass.Closing,
        PopupLesson.Closing, PopupJyugyo.Closing, PopupKmenu.Closing, PopupClassJ.Closing, PopITIRAN.Closing,
        PopITIRANK.Closing, PopITIRANN.Closing, PopupSentakuA.Closing, PopupSJyugyo.Closing, PopupTeach.Closing,
        PopupRoom.Closing, PopDGV.Closing
        sender.ImeMode = wkimemode
    End Sub

    ''' <summary>
    ''' Shows the find/replace window, owned by this form, only if it is hidden, then selects the
    ''' first tab; the replace handler below differs only in selecting tab 1.
    ''' </summary>
    Private Sub MenuCtrlFH_Find_Click(sender As Object, e As EventArgs) Handles MenuCtrlFH_Find.Click
        If FrmCtrl_FH.Instance.Visible = False Then
            FrmCtrl_FH.Instance.Show(Me)
        End If
        FrmCtrl_FH.Instance.TabControl1.SelectedIndex = 0
    End Sub

    Private Sub MenuCtrlFH_Replace_Click(sender As Object, e As EventArgs) Handles MenuCtrlFH_Replace.Click
        If FrmCtrl_FH.Instance.Visible = False Then
            FrmCtrl_FH.Instance.Show(Me)
        End If
        FrmCtrl_FH.Instance.TabControl1.SelectedIndex = 1

    End Sub

    ''' <summary>
    ''' The window is shown first, so FindNext runs even when it was hidden, using whatever search
    ''' settings it holds.
    ''' </summary>
    Private Sub MenuItemFindNext_Click(sender As Object, e As EventArgs) Handles MenuItemFindNext.Click
        If FrmCtrl_FH.Instance.Visible = False Then
            FrmCtrl_FH.Instance.Show(Me)
        End If
        FrmCtrl_FH.Instance.FindNext()
    End Sub

End Class
