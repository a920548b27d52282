' Handles the main form's menu commands for the ITTE undo settings, for deleting, listing and
' re-teaching lessons, for the easy-setup wizards and for the school-year update. Every handler
' works on shared module state: the lesson counts gintJyugyo and gintSJyugyo, the Define.JUGYO and
' Define.Sentaku arrays, and the counters TesuCNT and ItteCount. Handlers that change lesson data
' follow one order. They bump both counters, set gintUpdateFlg, call the matching
' ItteModosi.sItte* routine with 0 before any data changes, make the change, and then rebuild the
' J columns with sJSSETALL and repaint with sfrmPaintALL. Handlers that open a setup or
' registration window first unload the other forms and go on only when this form is the last one
' open.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form

#Region "ここにコードを記述してください"
    ''' <summary>
    ''' Re-entry guard for menuJugyoJisuJ_Click, so a second click while its modal dialog is running
    ''' returns at once.
    ''' </summary>
    Private inMenuJugyoJisuJ As Boolean
#End Region

    ''' <summary>
    ''' Toggles the "Little" ITTE mode. Unchecking gives gintItteFLG = 1 and checking gives 2. When
    ''' checking it while "ITTE none" is on, TesuCNT and ItteCount restart at 0. Both branches
    ''' disable the Modosi and cls items, and the new flag is written to the registry through
    ''' SaveSetting.
    ''' </summary>
    Public Sub menuItteLittle_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuItteLittle.Click
        ' メニュー：「ITTE」「otte」
        If menuItteLittle.Checked Then
            menuItteLittle.Checked = False
            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            ItteModosi.gintItteFLG = 1
        Else
            menuItteLittle.Checked = True
            ' Counters are reset only when leaving the "none" state, so step counts already
            ' recorded in mode 1 survive a switch to mode 2.
            If menuItteNot.Checked Then
                ItteModosi.TesuCNT = 0
                ItteModosi.ItteCount = 0
            End If
            menuItteNot.Checked = False
            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            ItteModosi.gintItteFLG = 2
        End If
        '① 設定値の保存()
        SaveSetting("ideaAI2026T", "USER", "ITTE", CStr(ItteModosi.gintItteFLG))
    End Sub
    ''' <summary>
    ''' Runs one ITTE step back through ItteModosi.sItteModosi. It does nothing while
    ''' Define.gintDAME is above zero, which menuJName and menuJName2 set before they open their
    ''' registration windows.
    ''' </summary>
    Public Sub menuItteModosi_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuItteModosi.Click
        ' メニュー：「ITTE」「修正」
        If Define.gintDAME > 0 Then Exit Sub ' ＯＢシートがある場合は抜け出す

        ' The item stays disabled while sItteModosi runs, so a repeated click cannot start a
        ' second pass over the same history.
        menuItteModosi.Enabled = False
        ItteModosi.sItteModosi(True)
        menuItteModosi.Enabled = True
    End Sub
    ''' <summary>
    ''' Reverses the last ITTE step through sItteModosiUndo, behind the same gintDAME guard and
    ''' disable/enable wrapping as menuItteModosi_Click.
    ''' </summary>
    Public Sub menuItteModosiUndo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuItteModosiUndo.Click
        ' メニュー：「ITTE」「修正取り消し」
        If Define.gintDAME > 0 Then Exit Sub ' ＯＢシートがある場合は抜け出す

        menuItteModosiUndo.Enabled = False
        ItteModosi.sItteModosiUndo(True)
        menuItteModosiUndo.Enabled = True
    End Sub
    ''' <summary>
    ''' Toggles "ITTE none". Turning it on sets gintItteFLG = 0, unchecks Little, blanks the
    ''' MenuIttebar text and clears the stored history with sItteCLEAR. Turning it off returns to
    ''' flag 1 with both counters at 0. The result is saved under the same USER/ITTE key as the
    ''' Little toggle.
    ''' </summary>
    Public Sub menuItteNot_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuItteNot.Click
        ' メニュー：「ITTE」「ITTE無し」
        If menuItteNot.Checked Then
            menuItteNot.Checked = False
            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            ItteModosi.gintItteFLG = 1
            ItteModosi.TesuCNT = 0
            ItteModosi.ItteCount = 0
        Else
            menuItteLittle.Checked = False
            menuItteNot.Checked = True
            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            MenuIttebar.Text = "-" 'セル上のITTE数表示の抹消
            ItteModosi.gintItteFLG = 0
            ItteModosi.sItteCLEAR()
        End If
        '① 設定値の保存()
        SaveSetting("ideaAI2026T", "USER", "ITTE", CStr(ItteModosi.gintItteFLG))
    End Sub
    ''' <summary>
    ''' Toggles VIEW with VIEWALL as its opposite. Checking VIEW gives gintItteView = 1, and
    ''' unchecking it checks VIEWALL and gives 2. The value is saved under OPTION/ITTEVIEW and every
    ''' form is repainted. Any exception is swallowed, so a failed save or repaint leaves the menu
    ''' state already changed.
    ''' </summary>
    Public Sub menuItteView_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuItteView.Click
        ' メニュー：「ITTE」「VIEW」
        Try
            If Not menuItteView.Checked Then
                menuItteView.Checked = True
                menuItteViewAll.Checked = False
                ItteModosi.gintItteView = 1
            Else
                menuItteView.Checked = False
                menuItteViewAll.Checked = True
                ItteModosi.gintItteView = 2
            End If
            '① 設定値の保存()
            SaveSetting("ideaAI2026T", "OPTION", "ITTEVIEW", CStr(ItteModosi.gintItteView))
            Call MainAndSub.sfrmPaintALL()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Unchecking VIEWALL leaves both items unchecked with gintItteView = 0, unlike
    ''' menuItteView_Click, which always leaves one of the pair checked.
    ''' </summary>
    Public Sub menuItteViewAll_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuItteViewAll.Click
        ' メニュー：「ITTE」「VIEWALL」
        Try
            If Not menuItteViewAll.Checked Then
                menuItteViewAll.Checked = True
                menuItteView.Checked = False
                ItteModosi.gintItteView = 2
            Else
                menuItteViewAll.Checked = False
                menuItteView.Checked = False
                ItteModosi.gintItteView = 0
            End If
            '① 設定値の保存()
            SaveSetting("ideaAI2026T", "OPTION", "ITTEVIEW", CStr(ItteModosi.gintItteView))
            Call MainAndSub.sfrmPaintALL()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Opens frmsinki in new mode (sinkiMODE = 1). gintDAME is set to 1 first, which blocks the
    ''' ITTE Modosi handlers. The report window and all other forms are closed before frmsinki is
    ''' shown.
    ''' </summary>
    Public Sub menuJName_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJName.Click
        ' メニュー：「授業」「授業を登録・修正」
        Const conMe As String = "Me.Unload"
        Try
            Define.gintDAME = 1 ' ＯＢシートがある場合

            frmAutoReport.Instance.Close()

            Call MainAndSub.subUNLoadAll() 'main2004 を終了する
            ' Goes on only when this main form is the sole open form. If any other form stayed
            ' open after subUNLoadAll, the handler returns without showing frmsinki.
            If System.Windows.Forms.Application.OpenForms.Count <> 1 Then Exit Sub

            Define.sinkiMODE = 1 ' 新規モードに設定
            frmsinki.Instance.Show()        '算出終了
            frmsinki.Instance.BringToFront()
            frmsinki.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as menuJName_Click, but it opens frmJName and leaves sinkiMODE unchanged.
    ''' </summary>
    Public Sub menuJName2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJName2.Click
        ' メニュー：「授業」「授業を登録・修正」　
        Const conMe As String = "Me.Unload"
        Try
            Define.gintDAME = 1 ' ＯＢシートがある場合

            frmAutoReport.Instance.Close()

            Call MainAndSub.subUNLoadAll() 'main2004 を終了する
            If System.Windows.Forms.Application.OpenForms.Count <> 1 Then Exit Sub

            frmJName.Instance.Show()        '算出終了
            frmJName.Instance.BringToFront()
            frmJName.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Deletes all ordinary and selection lessons after a Yes/No confirmation. Deletion only sets
    ''' both counts to 0, and the JUGYO and Sentaku arrays are not touched here.
    ''' </summary>
    Public Sub menuJugyoDel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJugyoDel.Click
        ' メニュー：「授業」「全授業を削除」
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            MessageBox.Show(Instance, "登録されている授業や選択合同展開ＴＴ授業がありません", "授業未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        If DialogResult.No = MessageBox.Show(Instance, "登録されている授業や選択合同展開ＴＴ授業をすべて削除しますか？", _
               "全授業の削除確認", MessageBoxButtons.YesNo) Then Exit Sub

        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        ' Both ItteModosi calls run before the counts are zeroed, so they see the lessons as they
        ' were before the deletion.
        ItteModosi.sItteJ(0) : ItteModosi.sItteS(0)
        gintJyugyo = 0 '全授業を削除
        gintSJyugyo = 0 '全授業を削除

        sJSSETALL(True) : sfrmPaintALL() '表示
    End Sub
    ''' <summary>
    ''' Needs at least one lesson of either kind. The main form is disabled before the
    ''' grade-selection dialog opens, so it cannot be used while that dialog is up.
    ''' </summary>
    Public Sub menuJugyoDel2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJugyoDel2.Click
        ' メニュー：「授業」「授業を削除する学年の選択」
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            MessageBox.Show(Instance, "登録されている授業や選択合同展開ＴＴ授業がありません", "授業未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        Me.Enabled = False
        frmJSNenDSEL.Instance.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Same guard and disable step as menuJugyoDel2_Click, but it opens the grade/day/period
    ''' deletion dialog.
    ''' </summary>
    Public Sub menuJugyoDel3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJugyoDel3.Click
        ' メニュー：「授業」「削除学年・曜日・時限の指定」
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            MessageBox.Show(Instance, "登録されている授業や選択合同展開ＴＴ授業がありません", "授業未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        Me.Enabled = False
        frmJDHDel.Instance.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Deletes only the ordinary lessons. Only sItteJ is called and only gintJyugyo is zeroed, so
    ''' the selection groups keep their count.
    ''' </summary>
    Public Sub menuJugyoDelJ_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJugyoDelJ.Click
        ' メニュー：「授業」「選択合同展開ＴＴ授業を除く授業を削除」
        If gintJyugyo = 0 Then
            MessageBox.Show(Instance, "登録されている授業がありません", "授業未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        If DialogResult.No = MessageBox.Show(Instance, "選択合同展開ＴＴ授業以外の授業をすべて削除しますか？", _
               "授業の削除確認", MessageBoxButtons.YesNo) Then Exit Sub

        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        ItteModosi.sItteJ(0)
        gintJyugyo = 0 '全授業を削除

        sJSSETALL(True) : sfrmPaintALL() '表示
    End Sub
    ''' <summary>
    ''' Removes every unplaced slot (intDnum = 0) from each lesson and packs the placed slots to the
    ''' front. sCountKOMA must run first so that gintNOKORI holds the current number of unplaced
    ''' slots, and the handler stops when that number is 0.
    ''' </summary>
    Public Sub menuJugyoDelNokori_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJugyoDelNokori.Click
        ' メニュー：「授業」「残り駒を全て消す」
        Call MainAndSub.sCountKOMA()
        If gintNOKORI = 0 Then
            MessageBox.Show(Instance, "削除するべき残り駒がありません", "残り駒無し", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        If DialogResult.No = MessageBox.Show(Instance, "残り駒を全て削除して良いですか？", _
               "残り駒の全削除確認", MessageBoxButtons.YesNo) Then Exit Sub

        Dim Jtype, SameTJ As Integer
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        ItteModosi.sItteJ(0) : ItteModosi.sItteS(0)

        Dim i, j, r, nokoriCnt As Integer
        nokoriCnt = gintNOKORI : SameTJ = 0
        ' Lessons and slots are walked from the top down. Jtype counts the placed slots and
        ' becomes the new numMAX, e.g. with numMAX 4 and intDnum 5,0,3,0 the result is 5,3,0,0
        ' with numMAX 2.
        For j = gintJyugyo To 1 Step -1
            Jtype = 0
            For i = Define.JUGYO(j).numMAX To 1 Step -1
                If Define.JUGYO(j).intDnum(i) = 0 Then
                    ' A gap below the top is closed by moving every higher slot down by one, and
                    ' each moved intJnum and intKnum is reduced by one. When the loop ends, r
                    ' equals numMAX, so the top slot is the one cleared afterward.
                    If i < Define.JUGYO(j).numMAX Then
                        For r = i To Define.JUGYO(j).numMAX - 1
                            Define.JUGYO(j).intDnum(r) = Define.JUGYO(j).intDnum(r + 1)
                            Define.JUGYO(j).intHnum(r) = Define.JUGYO(j).intHnum(r + 1)
                            Define.JUGYO(j).intNKJH(r).intHOPT = Define.JUGYO(j).intNKJH(r + 1).intHOPT
                            Define.JUGYO(j).intNKJH(r).intJnum = Define.JUGYO(j).intNKJH(r + 1).intJnum - 1
                            Define.JUGYO(j).intNKJH(r).intKnum = Define.JUGYO(j).intNKJH(r + 1).intKnum - 1
                        Next r
                        Define.JUGYO(j).intDnum(r) = 0
                        Define.JUGYO(j).intHnum(r) = 0
                        Define.JUGYO(j).intNKJH(r).intHOPT = 0
                        Define.JUGYO(j).intNKJH(r).intJnum = 0
                        Define.JUGYO(j).intNKJH(r).intKnum = 0
                    Else
                        Define.JUGYO(j).intDnum(i) = 0
                        Define.JUGYO(j).intHnum(i) = 0
                        Define.JUGYO(j).intNKJH(i).intHOPT = 0
                        Define.JUGYO(j).intNKJH(i).intJnum = 0
                        Define.JUGYO(j).intNKJH(i).intKnum = 0
                    End If
                Else
                    Jtype = Jtype + 1
                End If
            Next i
            Define.JUGYO(j).numMAX = Jtype
        Next j

        '@@@@@@@@@@@@@@@ 選択授業群の整理ここから @@@@@@@@@@@@@@@@@@
        Dim k, w As Integer, bol As String
        SameTJ = 0
        For j = gintSJyugyo To 1 Step -1
            Jtype = 0
            ' Selection groups with no CRLT entries (intCRLTMAX = 0) are skipped entirely, and
            ' their numMAX is left as it was.
            If Define.Sentaku(j).intCRLTMAX > 0 Then
                For i = Define.Sentaku(j).numMAX To 1 Step -1
                    If Define.Sentaku(j).intDnum(i) = 0 Then
                        If i < Define.Sentaku(j).numMAX Then
                            For r = i To Define.Sentaku(j).numMAX - 1
                                Define.Sentaku(j).intDnum(r) = Define.Sentaku(j).intDnum(r + 1)
                                Define.Sentaku(j).intHnum(r) = Define.Sentaku(j).intHnum(r + 1)
                                Define.Sentaku(j).intNKJH(r).intJnum = Define.Sentaku(j).intNKJH(r + 1).intJnum - 1
                                Define.Sentaku(j).intNKJH(r).intKnum = Define.Sentaku(j).intNKJH(r + 1).intKnum - 1
                                Define.Sentaku(j).intNKJH(r).intHOPT = Define.Sentaku(j).intNKJH(r + 1).intHOPT
                                ' Each CRLT(k).jFlg holds one character per slot. It is turned
                                ' into a string so that Mid can move the character at r+1 into
                                ' position r, which keeps the flag columns lined up with the
                                ' shifted slots.
                                For k = 1 To Define.Sentaku(j).intCRLTMAX
                                    bol = New String(Define.Sentaku(j).CRLT(k).jFlg)
                                    Mid(bol, r, 1) = Mid(Define.Sentaku(j).CRLT(k).jFlg, r + 1, 1)
                                    Define.Sentaku(j).CRLT(k).jFlg = CType(bol, Char())
                                Next k
                            Next r
                            Define.Sentaku(j).intDnum(r) = 0
                            Define.Sentaku(j).intHnum(r) = 0
                            Define.Sentaku(j).intNKJH(r).intJnum = 0
                            Define.Sentaku(j).intNKJH(r).intKnum = 0
                            Define.Sentaku(j).intNKJH(r).intHOPT = 0
                            ' The flag position left empty at the old top slot is filled with a
                            ' full-width space rather than removed, so the length of jFlg does not
                            ' change.
                            For k = 1 To Define.Sentaku(j).intCRLTMAX
                                bol = New String(Define.Sentaku(j).CRLT(k).jFlg)
                                Mid(bol, r, 1) = "　"
                                Define.Sentaku(j).CRLT(k).jFlg = CType(bol, Char())
                            Next k
                        Else
                            Define.Sentaku(j).intDnum(i) = 0 : Define.Sentaku(j).intHnum(i) = 0
                            Define.Sentaku(j).intNKJH(i).intJnum = 0 : Define.Sentaku(j).intNKJH(i).intKnum = 0
                            Define.Sentaku(j).intNKJH(i).intHOPT = 0
                            For k = 1 To Define.Sentaku(j).intCRLTMAX
                                bol = New String(Define.Sentaku(j).CRLT(k).jFlg)
                                Mid(bol, i, 1) = "　"
                                Define.Sentaku(j).CRLT(k).jFlg = CType(bol, Char())
                            Next k
                        End If
                    Else
                        Jtype = Jtype + 1
                    End If
                Next i
                Define.Sentaku(j).numMAX = Jtype
            End If
        Next j

        Call Define.ReDimIN()

        Call MainAndSub.sJSSETALL(True)

        Call MainAndSub.sJSSETALL(True) 'Ｊ欄設定
        Call MainAndSub.sfrmPaintALL() '表示
    End Sub
    ''' <summary>
    ''' Deletes only the selection lessons. Only sItteS is called before gintSJyugyo is set to 0,
    ''' and the ordinary lessons are left alone.
    ''' </summary>
    Public Sub menuJugyoDelS_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJugyoDelS.Click
        ' メニュー：「選択授業」「全選択授業を削除」
        If gintSJyugyo = 0 Then
            MessageBox.Show(Instance, "登録されている選択合同展開ＴＴ授業がありません", "選択合同展開ＴＴ授業未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If
        If DialogResult.No = MessageBox.Show(Instance, "登録されている選択合同展開ＴＴ授業をすべて削除しますか？", _
               "全選択合同展開ＴＴ授業の削除確認", MessageBoxButtons.YesNo) Then Exit Sub

        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        ItteModosi.sItteS(0)
        gintSJyugyo = 0 '全授業を削除

        sJSSETALL(True) : sfrmPaintALL() '表示
    End Sub
    ''' <summary>
    ''' Opens the lesson-hours list for ordinary lessons. The guard flag is cleared on the
    ''' empty-lesson exit and after the dialog closes.
    ''' </summary>
    Public Sub menuJugyoJisuJ_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJugyoJisuJ.Click
        ' メニュー：「授業」「時数一覧　&J」　
        If inMenuJugyoJisuJ Then Exit Sub
        inMenuJugyoJisuJ = True
        If gintJyugyo = 0 Then
            MessageBox.Show(Instance, "登録されている授業がありません", "授業未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            inMenuJugyoJisuJ = False
            Exit Sub
        End If
        ' In a single-line If both statements depend on the condition, so gstrSJNAME is cleared
        ' only when gintJTANI is 0, and gintJTANI then defaults to 3.
        If gintJTANI = 0 Then gstrSJNAME = "" : gintJTANI = 3
        gintJNameJJ = 0 : gintJNameSFlg = 0

        frmJTLessonSEL.Instance.ShowDialog(Me)

        Call MainAndSub.sJSSETALL(True)
        Call MainAndSub.sfrmPaintALL() '表示()
        inMenuJugyoJisuJ = False
    End Sub
    ''' <summary>
    ''' Opens the hours list for the selection lessons when at least one exists, then rebuilds the
    ''' columns and repaints after the dialog closes.
    ''' </summary>
    Public Sub menuJugyoJisuS_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJugyoJisuS.Click
        ' メニュー：「選択授業」「時数一覧　&S」
        If gintSJyugyo = 0 Then
            MessageBox.Show(Instance, "登録されている選択・合同・展開・ＴＴ授業がありません", "選択授業未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        frmSTChoice.Instance.ShowDialog(Me)
        Call MainAndSub.sJSSETALL(True)
        Call MainAndSub.sfrmPaintALL() '表示
    End Sub
    ''' <summary>
    ''' Clears the placement of every lesson after OK/Cancel confirmation, so placed slots become
    ''' unplaced slots. intDnum and intHnum are zeroed on every slot, and intHOPT codes are lowered
    ''' by ten. Ordinary lessons map 20–23 to 10–13 and selection lessons map 40–43 to 30–33, e.g.
    ''' 22 becomes 12. Other codes are left unchanged.
    ''' </summary>
    Public Sub menuJugyoTTDel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJugyoTTDel.Click
        ' メニュー：「授業」「全授業の先生を未設定にする」
        If DialogResult.Cancel = MessageBox.Show(Instance, "登録されている全授業の先生欄を未設定に戻しますか？" & vbCr & _
              vbCr & "配置済みの授業はすべて残り駒になります", _
              "削除の確認", MessageBoxButtons.OKCancel) Then Exit Sub

        Dim i, j, k, r As Integer
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        ItteModosi.sItteJ(0) : ItteModosi.sItteS(0)

        If gintJyugyo > 0 Then
            For r = 1 To gintJyugyo
                With Define.JUGYO(r)
                    If .numMAX > 0 Then
                        For i = 1 To .numMAX
                            .intDnum(i) = 0 : .intHnum(i) = 0
                            Select Case .intNKJH(i).intHOPT
                                Case 23 : .intNKJH(i).intHOPT = 13
                                Case 22 : .intNKJH(i).intHOPT = 12
                                Case 21 : .intNKJH(i).intHOPT = 11
                                Case 20 : .intNKJH(i).intHOPT = 10
                                Case Else
                            End Select 'case = "未"
                        Next i
                    End If
                    ' For ordinary lessons only CRLT(0).intT is reset. Selection groups reset
                    ' CRLT(1) through CRLT(intCRLTMAX) instead, once for each slot.
                    .CRLT(0).intT = 0
                End With
            Next r
        End If

        If gintSJyugyo > 0 Then
            For j = 1 To gintSJyugyo
                With Define.Sentaku(j)
                    If .numMAX > 0 Then
                        For i = 1 To .numMAX
                            .intDnum(i) = 0 : .intHnum(i) = 0
                            Select Case .intNKJH(i).intHOPT
                                Case 43 : .intNKJH(i).intHOPT = 33 'case = "未"
                                Case 42 : .intNKJH(i).intHOPT = 32 'case = "未"
                                Case 41 : .intNKJH(i).intHOPT = 31 'case = "未"
                                Case 40 : .intNKJH(i).intHOPT = 30 'case = "未"
                            End Select
                            For k = 1 To .intCRLTMAX
                                .CRLT(k).intT = 0
                            Next k
                        Next i
                    End If
                End With
            Next j
        End If
        Call MainAndSub.sJSSETALL(True)
        ' Repaints through sfrmPaintALLnMe with this form and False, then re-enables the form.
        Call MainAndSub.sfrmPaintALLnMe(Me, False) '表示
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows the lesson reference window without unloading other forms, and any exception is
    ''' swallowed.
    ''' </summary>
    Public Sub menuJyugyo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuJyugyo.Click
        ' メニュー：「授業」「参照・解説」
        Try
            frmJyugyo.Instance.Show()        '算出終了
            frmJyugyo.Instance.BringToFront()
            frmJyugyo.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Opens the class/room setup wizard modally, and only after every other form has been
    ''' unloaded.
    ''' </summary>
    Public Sub menuKantan_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuKantan.Click
        ' メニュー：「設定」「クラス・教室の設定」
        Try
            Call MainAndSub.subUNLoadAll() 'main2004 を終了する
            If System.Windows.Forms.Application.OpenForms.Count <> 1 Then Exit Sub

            frmSetteiWZ.Instance.ShowDialog(Me) 'クラス名の設定
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same unload-and-check sequence as menuKantan_Click, for the frmSetteiWZ1a wizard.
    ''' </summary>
    Public Sub menuKantanE_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuKantanE.Click
        ' メニュー：「設定」「二段級クラス・教室の設定」
        Try
            Call MainAndSub.subUNLoadAll() 'main2004 を終了する
            If System.Windows.Forms.Application.OpenForms.Count <> 1 Then Exit Sub

            frmSetteiWZ1a.Instance.ShowDialog(Me) 'クラス名などの設定
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Easy lesson registration. It needs gintClass &gt; 0, and because of the single-line If, both
    ''' the message and Exit Sub depend on that check. All six ITTE recorders (C, L, T, R, J, S) are
    ''' called before the wizard runs.
    ''' </summary>
    Public Sub menuKantanJ_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuKantanJ.Click
        ' メニュー：「初期設定【授業】」「簡単授業登録」
        Try
            If gintClass = 0 Then MessageBox.Show(Instance, "簡単設定でクラスなどを登録してから使用してください", "クラス未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk) : Exit Sub

            KYomuFlg = 0
            TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
            ItteModosi.sItteC(0) : ItteModosi.sItteL(0) : ItteModosi.sItteT(0) : ItteModosi.sItteR(0) : ItteModosi.sItteJ(0) : ItteModosi.sItteS(0)

            Call MainAndSub.subUNLoadAll() 'main2004 を終了する
            If System.Windows.Forms.Application.OpenForms.Count <> 1 Then Exit Sub

            ' frmSetteiWZ2a is used when lessons of either kind already exist, and frmSetteiWZ2 is
            ' used when there are none.
            If gintJyugyo > 0 Or gintSJyugyo > 0 Then
                frmSetteiWZ2a.Instance.ShowDialog(Me)
            Else
                frmSetteiWZ2.Instance.ShowDialog(Me)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same unload-and-check sequence as menuKantan_Click, for the frmSetteiWZ1b wizard.
    ''' </summary>
    Public Sub menuKantanJK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuKantanJK.Click
        ' メニュー：「設定」「小数クラス・教室の設定」
        Try
            Call MainAndSub.subUNLoadAll() 'main2004 を終了する
            If System.Windows.Forms.Application.OpenForms.Count <> 1 Then Exit Sub
            frmSetteiWZ1b.Instance.ShowDialog(Me) 'クラス名や教室名の設定
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Registers a meeting as a new selection group after confirmation, with the same class check
    ''' and six ITTE recorder calls as menuKantanJ_Click.
    ''' </summary>
    Public Sub menuKantanK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuKantanK.Click
        ' メニュー：「会議　会議他」「簡単設定で会議を選択授業」
        Try
            If gintClass = 0 Then MessageBox.Show(Instance, "簡単設定でクラスなどを登録してから使用してください", "クラス未登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk) : Exit Sub

            If MessageBox.Show(Instance, "会議を選択授業として登録します", "確認", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then Exit Sub

            KYomuFlg = 0
            TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
            ItteModosi.sItteC(0) : ItteModosi.sItteL(0) : ItteModosi.sItteT(0) : ItteModosi.sItteR(0) : ItteModosi.sItteJ(0) : ItteModosi.sItteS(0)
            gintUpdateFlg = 1

            ' sItteS receives the index the new group is about to take, and it is called before
            ' the count grows. ReDim Preserve then lengthens the array by one and keeps the
            ' existing groups.
            ItteModosi.sItteS(gintSJyugyo + 1)
            gintSJyugyo = gintSJyugyo + 1
            ReDim Preserve Define.Sentaku(gintSJyugyo)
            Define.Sentaku(0).strName = "" : Define.Sentaku(0).strName1 = "" : Define.Sentaku(0).strName2 = ""
            '以下授業Ｎｏに該当する要素cls要素の設定
            Define.Sentaku(gintSJyugyo) = New Define2.TblAllJYUGYO(True)
            Define.Sentaku(gintSJyugyo).intNum = gintSJyugyo
            ' iOPT gets its own clone of gintKihon.iNM, so later edits to this group's options do
            ' not write into the shared base array.
            Define.Sentaku(gintSJyugyo).iOPT = CType(gintKihon.iNM.Clone, Global.System.Int32(,))

            ' The name joins "会議" with the group number, so growing from 2 to 3 groups gives
            ' "会議3". The group starts with one slot whose intHOPT is 30 and whose intJnum and
            ' intKnum are 1.
            Define.Sentaku(gintSJyugyo).strName = "会議" & gintSJyugyo : Define.Sentaku(gintSJyugyo).strName1 = "" : Define.Sentaku(gintSJyugyo).strName2 = ""
            Define.Sentaku(gintSJyugyo).JName(0) = "" : Define.Sentaku(gintSJyugyo).JName1(0) = "" : Define.Sentaku(gintSJyugyo).JName2(0) = ""
            Define.Sentaku(gintSJyugyo).numMAX = 1
            Define.Sentaku(gintSJyugyo).JName(1) = "" : Define.Sentaku(gintSJyugyo).JName1(1) = "" : Define.Sentaku(gintSJyugyo).JName2(1) = ""
            Define.Sentaku(gintSJyugyo).intNKJH(1).intHOPT = 30
            Define.Sentaku(gintSJyugyo).intNKJH(1).intJnum = 1 : Define.Sentaku(gintSJyugyo).intNKJH(1).intKnum = 1

            frmSJyugyo.Instance.Show()
            ' DoEvents lets frmSJyugyo finish showing before SentakuCHG2 runs and the combo is set
            ' to the new group's index.
            System.Windows.Forms.Application.DoEvents()
            frmSJyugyo.Instance.SentakuCHG2()
            frmSJyugyo.Instance.ComboS.SelectedIndex = gintSJyugyo

            ' These globals feed frmSName: the three names are all "会議", gintSTANI is 1, and
            ' gintSNameSS/gintSNameSFlg (8) are read by that dialog while it is shown modally.
            gstrSNAME = "会議" : gstrSNAME1 = "会議" : gstrSNAME2 = "会議"
            gintSTANI = 1
            gintSNameSS = gintSJyugyo : gintSNameSFlg = 8
            frmSName.Instance.ShowDialog(Me)
            sJSSETALL(False)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Updates the school year through JKantan.NendoHenko after unloading every form except this
    ''' one. gintItteFLG is held at 0 during the unload and the update, and the user's setting is
    ''' restored before the columns are rebuilt and repainted.
    ''' </summary>
    Public Sub menuKantanN_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menuKantanN.Click
        ' メニュー：「初期設定【授業】」「年度を更新」
        Dim bupItteFLG As Integer = gintItteFLG : gintItteFLG = 0
        Call MainAndSub.subUNLoadWithoutME(Me.Name)

        Call JKantan.NendoHenko()
        gintItteFLG = bupItteFLG
        Call sJSSETALL(True)
        Call MainAndSub.sfrmPaintALL() '表示
    End Sub
End Class
