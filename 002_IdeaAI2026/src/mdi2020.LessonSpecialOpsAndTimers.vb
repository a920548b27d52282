' Handles menu, popup and timer events on the main MDI form for the timetable data kept in shared
' arrays (JUGYO for lessons, Sentaku for electives) and their counts. MenuJSJclassInherit runs a
' chain of dialogs (target class, partner classes, lessons, electives), then records an undo step
' and turns each chosen lesson into a new elective that also covers the target class.
' MenuJSJmergeSS folds other chosen electives into one by rebuilding Sentaku through PwkSENTAKU.
' Both read selection flags such as gintSELClass, gintPrnOptJyu and gintPrnOptSen after each
' dialog closes. Both also refresh derived data with sJSSETALL and repaint with sfrmPaintALL once
' they finish editing. Timer2 uses a static flag so a tick that arrives during another tick
' returns at once.
Imports System.ComponentModel
Imports System.IO
Imports IdeaAI2026.ItteModosi

Partial Public Class mdi2020
    Inherits Form
''' <summary>
''' Cancelling any of the four dialogs exits before any data is changed. Only after the last dialog
''' are the lessons and electives rewritten, inside one Try that can roll back.
''' </summary>
Private Sub MenuJSJclassInherit_Click(sender As Object, e As EventArgs) Handles MenuJSJclassInherit.Click                   '授業時数登録　ＴＴのクラスを継承  

        ' ControlType 0 is the single-class pick. The loop below reads the choice from the
        ' gintSELClass flags rather than from the dialog itself.
        Dim frmx1 As New FrmClassSelect
        frmx1.ControlType = 0
        frmx1.TITLETEXT = "クラスの同時展開化"
        frmx1.DESCRIPTION = "対象クラスが、ほかのクラスの授業・選択合同展開TT授業と同時展開するようにします。" & vbCrLf & "対象としたいクラスを一つ選んでください。"
        Dim SELECTEDCLASSDESCRIPTION As String = "同時展開するクラス"
        If frmx1.ShowDialog(Instance) = DialogResult.Cancel Then Exit Sub
        ' If several classes are flagged, the loop leaves this at the highest flagged index, and
        ' every flagged name is appended to the description.
        Dim CurrentClsIndex As Integer                                                                                      '選択されたクラスのIndex　Nothing(0)を含めないので、重複チェック時には-1をとる
        ' Indexed 0 to gintClass, with slot 0 left False. A flagged class is False and every other
        ' class is True, so the second dialog can enable all classes except the target.
        Dim arrNEW(gintClass) As Boolean
        ' Stays 0 when no room shares the target class's name. The later room overwrites are
        ' skipped in that case.
        Dim Edex As Integer
        For ii As Integer = 1 To gintClass
            If gintSELClass(ii).FLG > 0 Then
                CurrentClsIndex = ii
                If Class_Renamed(ii).strName IsNot Nothing AndAlso Class_Renamed(ii).strName <> "" Then
                    SELECTEDCLASSDESCRIPTION &= "：「" & Class_Renamed(ii).strName & "」"
                End If
                arrNEW(ii) = False
                ' Rooms are matched to the class by exact name, and the first match wins.
                For jj As Integer = 1 To gintRoom     '重複チェックのため、一致するクラスを読教室リストから検索する
                    If Room(jj).strName IsNot Nothing AndAlso Class_Renamed(ii).strName = Room(jj).strName Then
                        Edex = jj
                        Exit For
                    End If
                Next
            Else
                arrNEW(ii) = True
            End If
        Next
        '同時展開させるべき他のクラス
        frmx1 = New FrmClassSelect
        frmx1.ControlType = 1                                    'cmdCLS1ChooseのEnabled設定なし(0)
        frmx1.AREnabled = arrNEW
        frmx1.TITLETEXT = "同時展開先クラスの選択"
        frmx1.DESCRIPTION = SELECTEDCLASSDESCRIPTION & "に、同時展開させたい授業を含むクラスをすべて選択してください。"
        If frmx1.ShowDialog(Instance) = DialogResult.Cancel Then Exit Sub
        '先に配置データの整理をしておく
        Dim DomeAddedClsIndexes As New HashSet(Of Integer)
        For ii As Integer = 1 To gintClass                     '選択されているクラス番号の全てを列挙
            If gintSELClass(ii).FLG > 0 Then DomeAddedClsIndexes.Add(ii)
        Next
        '新規に選択された、合同展開させるクラスを含む授業の検索
        ReDim arrNEW(gintJyugyo)
        For jj As Integer = 1 To gintJyugyo
            arrNEW(jj) = DomeAddedClsIndexes.Contains(JUGYO(jj).CRLT(0).intC)
        Next
        Dim fp0 As New frmJyuSen                                     '開始授業プラス対象選択表示

        fp0.KindofDialog = 1                                    '授業選択時のモード
        fp0.ShowIcon = False

        fp0.LabelDescription = "同時展開させたい授業をすべて選択してください。"
        fp0.ButtonText = "次　へ"
        ' A clone is passed so the dialog cannot alter the array that is rebuilt next. The move
        ' step later reads the choice from the gintPrnOptJyu flags.
        fp0.AREnabled = arrNEW.Clone
        If fp0.ShowDialog = DialogResult.Cancel Then Exit Sub
        '新規に選択された、合同展開させるクラスを含む選択授業の検索
        ReDim arrNEW(gintSJyugyo)
        For jj As Integer = 1 To gintSJyugyo
            For bb As Integer = 1 To Sentaku(jj).intCRLTMAX
                ' An elective is offered only if a row uses a partner class and it has fewer than
                ' 50 rows, since one row for the target class is added. For example, an elective
                ' with 50 rows stays disabled.
                If DomeAddedClsIndexes.Contains(Sentaku(jj).CRLT(bb).intC) AndAlso Sentaku(jj).intCRLTMAX < 50 Then
                    arrNEW(jj) = True
                    Exit For
                End If
            Next
        Next
        Dim FormSenCheck As New frmSenCheck                       '開始授業プラス対象選択表示
        FormSenCheck.KindofDialog = 1                                    '授業選択時のモード
        FormSenCheck.ShowIcon = False

        FormSenCheck.AREnabled = arrNEW.Clone
        FormSenCheck.LabelDescription = "同時展開させたい選択授業をすべて選択してください。"
        If FormSenCheck.ShowDialog = DialogResult.Cancel Then Exit Sub
       
        Try
            ' The counters and gintUpdateFlg mark the document as changed. The undo snapshots must
            ' be taken before JUGYO or Sentaku is touched.
            ItteCount += 1
            TesuCNT += 1
            gintUpdateFlg = 1
            sItteJ(0)
            sItteS(0)                                           '選択と授業を配列にいれる処理
            Dim work_arr As New List(Of TblAllJYUGYO)
            Dim arr_new As New List(Of TblAllJYUGYO)
            ' Slot 0 is copied first so the rebuilt JUGYO stays 1-based. Unchosen lessons keep
            ' their order but are renumbered by position. For example, with 5 lessons and 2 and 4
            ' chosen, JUGYO becomes old 0,1,3,5 and gintJyugyo drops to 3.
            arr_new.Add(Define.JUGYO(0).Clones())
            For jj As Integer = 1 To gintJyugyo
                If gintPrnOptJyu(jj).FLG = 1 Then
                    work_arr.Add(JUGYO(jj).Clones)                  '選択された授業を作業用Ｄｉｃｔに移す
                Else
                    arr_new.Add(JUGYO(jj).Clones)
                End If
            Next
            gintJyugyo -= work_arr.Count
            JUGYO = arr_new.ToArray
            ' For each chosen elective, the last row whose class is a partner is copied,
            ' retargeted to the target class (and its same-named room), and appended as a new row.
            ' If no row matches, the fresh empty tblCRLT is appended instead.
            For jj As Integer = 1 To gintSJyugyo '全選択授業データの中から選択されているものを探す
                If gintPrnOptSen(jj).FLG = 1 Then
                    Dim TblCRLTWork As New tblCRLT(True)
                    For bb As Integer = 1 To Sentaku(jj).intCRLTMAX
                        If DomeAddedClsIndexes.Contains(Sentaku(jj).CRLT(bb).intC) Then
                            TblCRLTWork = Sentaku(jj).CRLT(bb).Clones()       '配列番号(bb)をForも必要
                        End If
                    Next
                    TblCRLTWork.intC = CurrentClsIndex
                    If Edex > 0 Then                                    '読み込み元の教室名が教室区分にあれば
                        TblCRLTWork.intR = Edex                   '対象クラスと同じ教室に配置する
                    End If
                    Sentaku(jj).intCRLTMAX += 1
                    Sentaku(jj).CRLT(Sentaku(jj).intCRLTMAX) = TblCRLTWork.Clones()      '次ぎの配置数のところに入れる
                    sJSSETALL(True)
                    ' Derived data is refreshed before sSchange so the hour counts for this
                    ' elective are recomputed using the room of row 1.
                    Call TENAOSI.sSchange(jj, 2, 0, Sentaku(jj).CRLT(1).intR, 1) 'Rを書き変え時数の反映処理 
                End If
            Next
            Dim TblAllJYUGYOWork As TblAllJYUGYO
            Dim Mtwork As Integer = 0
            ' Each moved lesson becomes a new elective with two rows: the original lesson, and a
            ' copy set to the target class. intNum on the moved items is numbered 0, 1, 2 in list
            ' order.
            For Each TblAllJYUGYOWork In work_arr                      'テーブル作成中で、作成されたＴＴ授業を新設選択へ振り分け
                TblAllJYUGYOWork.intNum = Mtwork
                Mtwork += 1
                Dim TblJYUGYOWork = TblAllJYUGYOWork.Clones
                TblJYUGYOWork.CRLT(0).intC = CurrentClsIndex
                If Edex > 0 Then					'読み込み元の教室名が教室区分にあれば
                    TblJYUGYOWork.CRLT(0).intR = Edex   		'対象クラスと同じ教室に書き込む
                End If
                If TblAllJYUGYOWork.strName Is Nothing Then
                    TblAllJYUGYOWork.strName = ""
                End If
                gintSJyugyo += 1
                ' The array keeps one spare slot beyond the last elective, as the merge code also
                ' does.
                ReDim Preserve Sentaku(gintSJyugyo + 1)
                Sentaku(0).strName = ""
                Sentaku(0).strName1 = ""
                Sentaku(0).strName2 = ""
                Sentaku(gintSJyugyo) = New TblAllJYUGYO(True)
                Sentaku(gintSJyugyo).intNum = gintSJyugyo        '授業ポインタを設定
                Sentaku(gintSJyugyo).iOPT = gintKihon.iNM.Clone
                ' An unnamed lesson gets a numbered fallback name. For example, if it becomes
                ' elective 12, its names are "選択12".
                If TblAllJYUGYOWork.strName IsNot Nothing AndAlso TblAllJYUGYOWork.strName.Trim <> "" Then
                    Sentaku(gintSJyugyo).strName = TblAllJYUGYOWork.strName
                    Sentaku(gintSJyugyo).strName1 = TblAllJYUGYOWork.strName
                    Sentaku(gintSJyugyo).strName2 = TblAllJYUGYOWork.strName
                Else
                    Sentaku(gintSJyugyo).strName = "選択" & CStr(gintSJyugyo)
                    Sentaku(gintSJyugyo).strName1 = "選択" & CStr(gintSJyugyo)
                    Sentaku(gintSJyugyo).strName2 = "選択" & CStr(gintSJyugyo)
                End If
                Sentaku(gintSJyugyo).numMAX = TblAllJYUGYOWork.numMAX
                ' Forced to at least 1 so the piece loop below copies at least one piece.
                If Sentaku(gintSJyugyo).numMAX <= 0 Then
                    Sentaku(gintSJyugyo).numMAX = 1
                End If
                For bb As Integer = 1 To Sentaku(gintSJyugyo).numMAX         'コマデータのダンドリ情報をコピー
                    Sentaku(gintSJyugyo).intNKJH(bb).intJnum = TblAllJYUGYOWork.intNKJH(bb).intJnum
                    Sentaku(gintSJyugyo).intNKJH(bb).intKnum = bb
                    ' Lesson option codes in the 10s and 20s collapse onto the elective code in
                    ' the 30s with the same last digit. For example, 21 becomes 31. Any other code
                    ' keeps the default of the new record.
                    Select Case TblAllJYUGYOWork.intNKJH(bb).intHOPT                       'ＴＶ教室フラグが付いているコマでも、それは後に消す

                        Case 10, 20
                            Sentaku(gintSJyugyo).intNKJH(bb).intHOPT = 30
                        Case 11, 21
                            Sentaku(gintSJyugyo).intNKJH(bb).intHOPT = 31
                        Case 12, 22
                            Sentaku(gintSJyugyo).intNKJH(bb).intHOPT = 32
                        Case 13, 23
                            Sentaku(gintSJyugyo).intNKJH(bb).intHOPT = 33
                    End Select
                Next
                Sentaku(gintSJyugyo).intDnum = TblAllJYUGYOWork.intDnum.Clone()
                Sentaku(gintSJyugyo).intHnum = TblAllJYUGYOWork.intHnum.Clone()
                ' The original lesson and the retargeted copy are written as the elective's rows
                ' starting from row 1.
                Sentaku(gintSJyugyo).ConvertFromJyugyo({TblAllJYUGYOWork, TblJYUGYOWork}, 1)
                Sentaku(gintSJyugyo).S_PrepareForAI(gintSJyugyo)
                Call sJSSETALL(True)
                Call TENAOSI.sSchange(gintSJyugyo, 2, 0, Sentaku(gintSJyugyo).CRLT(1).intR, 1) 'Rを書き変え時数の反映処理 
            Next
            ' Runs once after all new electives exist, then derived data and every open window are
            ' refreshed.
            ReDimIN()
            Call sJSSETALL(False)
            sfrmPaintALL()

        Catch ex As Exception
            ' The step recorded by sItteJ/sItteS above is undone, so no lesson is left half moved.
            sItteModosi(True)
            MessageBox.Show(Instance, ex.Message, "エラー")
        End Try
    End Sub
    ''' <summary>
    ''' The updater is started only when the application path is set and exists. Any error from it
    ''' is ignored.
    ''' </summary>
    Private Sub menuTryUpdate_Click(sender As Object, e As EventArgs) Handles menuTryUpdate.Click
        If gstrAplPath <> "" Then
            If Directory.Exists(gstrAplPath) Then
                Try
                    DefinitionOfT.CallUpdater()
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    Private Sub menuSJyuAdd_Click(sender As System.Object, e As System.EventArgs) Handles menuSJyuAdd.Click
        FrmSJyuAdd.Instance.Show()
        FrmSJyuAdd.Instance.BringToFront()
    End Sub
    Private Sub MenuItteModoshiFirst_Click(sender As Object, e As EventArgs) Handles MenuItteModoshiFirst.Click
        S_ItteModoshiFirst()
    End Sub
    Private Sub MenuItteModoshiUndoEnd_Click(sender As Object, e As EventArgs) Handles MenuItteModoshiUndoEnd.Click
        S_ItteModoshiUndoEnd()
    End Sub
    Private Sub MenuHanZen_Click(sender As Object, e As EventArgs) Handles MenuHanZen.Click
        frmJyuSpecial.Instance.Show()
    End Sub
    ''' <summary>
    ''' Both tools are enabled only when classes, teachers, lessons and rooms all have at least one
    ''' entry.
    ''' </summary>
    Private Sub menuTools_DropDownOpening(sender As Object, e As EventArgs) Handles menuTools.DropDownOpening
        If gintClass = 0 Or gintTeach = 0 Or gintLesson = 0 Or gintRoom = 0 Then


            ToolsObi.Enabled = False
            ToolsTohgoh.Enabled = False
        Else
            ToolsObi.Enabled = True
            ToolsTohgoh.Enabled = True
        End If
    End Sub

    Public Sub EnableTimer2()
        Timer2.Enabled = True
    End Sub
    ''' <summary>
    ''' Tmr2Hantei is static, so a tick raised while MDIFormTimer2 is still running returns without
    ''' work.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Static Tmr2Hantei As Boolean = False
        Dim TmrInterval As Integer
        If Tmr2Hantei Then                                      'Timer中での再呼び出し防止のため一番最初に置く
            Exit Sub
        Else
            Tmr2Hantei = True
        End If

        ' The default interval of 10000 ms is handed to MDIFormTimer2. It is applied only while
        ' GBolTimer2En stays true, and otherwise the timer is switched off.
        TmrInterval = 10000

        Call MDIFormTimer2(TmrInterval)                           'Timer2フラグについて
        If GBolTimer2En Then
            Me.Timer2.Interval = TmrInterval
        Else
            Me.Timer2.Enabled = GBolTimer2En
        End If

        Tmr2Hantei = False
    End Sub
    Private Sub menuSupport_Click(sender As Object, e As EventArgs) Handles menuSupport.Click
        FrmAboutSupport.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' One handler serves several top menus. sender is late-bound, so it must expose DropDownItems.
    ''' Item images are shown unscaled and separators are disabled.
    ''' </summary>
    Private Sub Every_DropDownOpening(sender As Object, e As EventArgs) Handles menuFile.DropDownOpening, menuSettei.DropDownOpening, menuItte.DropDownOpening, menuMake.DropDownOpening, window.DropDownOpening

        If sender.DropDownItems IsNot Nothing Then
            For Each voputu As ToolStripItem In sender.DropDownItems
                voputu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
                If TypeOf (voputu) Is ToolStripSeparator Then
                    voputu.Enabled = False
                End If
            Next
        End If
    End Sub
 

    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick

        ' The activator receives one space-separated string of user ID, licence and the literal 3.
        Dim AStr As String = gstrUserID & " " & GStrUSERLicence & " " & "3"

        Call LaunchActivator(True, AStr)
    End Sub


    ''' <summary>
    ''' Tag holds a slot index. The list window opens only if the tag parses, is inside
    ''' TenatblV_Shitei, and that slot has more than one element. For example, Tag "2" with a slot
    ''' of length 4 gives TenatblVCnt 3. Any other case opens the modal FrmSpecificTenaV3 instead.
    ''' </summary>
    Private Sub menuShiteiNo_Click(sender As Object, e As EventArgs) Handles menuShiteiNo1.Click, menuShiteiNo2.Click, menuShiteiNo3.Click, menuShiteiNo4.Click
        Try
            If sender.Tag IsNot Nothing Then
                If sender.Tag <> "" Then
                    Dim ValueCandidate As String = sender.Tag
                    Dim NumofIndex As Integer
                    If Integer.TryParse(ValueCandidate, NumofIndex) AndAlso TenatblV_Shitei IsNot Nothing AndAlso NumofIndex < TenatblV_Shitei.Length AndAlso TenatblV_Shitei(NumofIndex) IsNot Nothing AndAlso TenatblV_Shitei(NumofIndex).Length > 1 Then
                        TenatblVCnt = TenatblV_Shitei(NumofIndex).Length - 1
                        TenatblV_Kanren = TenatblV_Shitei(NumofIndex).Clone
                        ' A positive result means a list for this slot is already shown, so no
                        ' second window is opened.
                        If Find_frmTenav3(NumofIndex, TenatblV_Kanren) > 0 Then Exit Sub            ''表示中かどうか
                        Dim FormTena As New frmTenav3
                        FormTena.TitleText = "指定情報の一覧表示"
                        FormTena.IndexOfShitei = NumofIndex
                        FormTena.Show()
                        If Size_TenatblV_Shitei(NumofIndex).IsEmpty Then
                            ' The default size of 1000 by 400 is divided by the system font ratio,
                            ' and the stored size is kept per slot. The height is raised to the
                            ' form's minimum before the size is applied.
                            Size_TenatblV_Shitei(NumofIndex) = New System.Drawing.Size(1000 / GSngSysFntHRatio, 400 / GSngSysFntHRatio)
                        End If
                        If Size_TenatblV_Shitei(NumofIndex).Height < frmTenav3.MinimumSize.Height Then
                            Size_TenatblV_Shitei(NumofIndex).Height = frmTenav3.MinimumSize.Height
                        End If
                        FormTena.Size = Size_TenatblV_Shitei(NumofIndex)

                    Else
                        Dim FormSpecificTenaV3 As New FrmSpecificTenaV3
                        Call FormSpecificTenaV3.ShowDialog(Instance)
                        FormSpecificTenaV3.Dispose()
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mdi2020_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Dim curScreen As Screen = Screen.FromControl(Me)
            ' If the restored bounds are not fully on the current screen, the form moves to the
            ' top-left of that screen's working area.
            If Not curScreen.Bounds.Contains(Me.RestoreBounds) Then
                Me.Location = curScreen.WorkingArea.Location
            End If

        Catch ex As Exception

        End Try


    End Sub

    Private Sub menuShiteiITIRAN_DropDownOpening(sender As Object, e As EventArgs) Handles menuShiteiITIRAN.DropDownOpening
        ' The names are indexed 1 to 4, so the array needs more than four entries. An empty name
        ' leaves the item's current text.
        If menuShiteiITIRAN.HasDropDownItems AndAlso Str_TenatblV_Shitei_Name IsNot Nothing AndAlso Str_TenatblV_Shitei_Name.Length > 4 Then
            If Str_TenatblV_Shitei_Name(1) <> "" Then menuShiteiNo1.Text = Str_TenatblV_Shitei_Name(1)
            If Str_TenatblV_Shitei_Name(2) <> "" Then menuShiteiNo2.Text = Str_TenatblV_Shitei_Name(2)
            If Str_TenatblV_Shitei_Name(3) <> "" Then menuShiteiNo3.Text = Str_TenatblV_Shitei_Name(3)
            If Str_TenatblV_Shitei_Name(4) <> "" Then menuShiteiNo4.Text = Str_TenatblV_Shitei_Name(4)
        End If
    End Sub

    Private Sub ActivemdiChildCloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActivemdiChildCloseToolStripMenuItem.Click
        Try
            If ActiveMdiChild IsNot Nothing Then ActiveMdiChild.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub menuShiteiITIRAN_EnabledChanged(sender As Object, e As EventArgs) Handles menuShiteiITIRAN.EnabledChanged
        ' Child items follow the parent's enabled state whenever it changes.
        If menuShiteiITIRAN.HasDropDownItems Then
            For Each CHILD1 As ToolStripMenuItem In menuShiteiITIRAN.DropDownItems
                CHILD1.Enabled = menuShiteiITIRAN.Enabled
            Next
        End If
    End Sub

    Private Sub POPJYU_Show_SFrms_Click(sender As Object, e As EventArgs) Handles POPJYU_Show_SFrms.Click
        Try
            ' Walks the multi-selected lesson range. The selected cell kind picks the view: 2
            ' teacher, 3 lesson, 4 class, 5 room. A zero ID is skipped. Errors are ignored.
            For Ki As Integer = popupDEF1.MultiJINDEXf To popupDEF1.MultiJINDEXt '授業の整列
                Select Case popupDEF1.GInt_SelectedCellKind
                    Case 2
                        If JUGYO(Ki).CRLT(0).intT > 0 Then
                            Call frmShows.TeaShow(JUGYO(Ki).CRLT(0).intT.ToString, 0)
                        End If
                    Case 3
                        If JUGYO(Ki).CRLT(0).intL > 0 Then
                            Call frmShows.LsnShow(JUGYO(Ki).CRLT(0).intL.ToString, 0)
                        End If
                    Case 4
                        If JUGYO(Ki).CRLT(0).intC > 0 Then
                            Call frmShows.ClsShow(JUGYO(Ki).CRLT(0).intC.ToString, 0)
                        End If
                    Case 5
                        If JUGYO(Ki).CRLT(0).intR > 0 Then
                            Call frmShows.RomShow(JUGYO(Ki).CRLT(0).intR.ToString, 0)
                        End If
                End Select
            Next

        Catch EX As Exception

        End Try
    End Sub




    ''' <summary>
    ''' Opens the support page with the default handler. Failures are ignored.
    ''' </summary>
    Private Sub menuSupportWeb_Click(sender As Object, e As EventArgs) Handles menuSupportWeb.Click
        Try
            System.Diagnostics.Process.Start("https://www.helpdesk-site.example/support/index.html")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub POPSJ_Show_SFrms_Click(sender As Object, e As EventArgs) Handles POPSJ_Show_SFrms.Click
        Try
            ' Same as the lesson popup, but Ki indexes rows of elective popSENNO, and each row's
            ' own teacher, lesson, class or room is shown.
            For Ki As Integer = popupDEF1.MultiJINDEXf To popupDEF1.MultiJINDEXt '授業の整列
                Select Case popupDEF1.GInt_SelectedCellKind
                    Case 2
                        If Sentaku(popupDEF1.popSENNO).CRLT(Ki).intT > 0 Then
                            Call frmShows.TeaShow(Sentaku(popupDEF1.popSENNO).CRLT(Ki).intT.ToString, 0)
                        End If
                    Case 3
                        If Sentaku(popupDEF1.popSENNO).CRLT(Ki).intL > 0 Then
                            Call frmShows.LsnShow(Sentaku(popupDEF1.popSENNO).CRLT(Ki).intL.ToString, 0)
                        End If
                    Case 4
                        If Sentaku(popupDEF1.popSENNO).CRLT(Ki).intC > 0 Then
                            Call frmShows.ClsShow(Sentaku(popupDEF1.popSENNO).CRLT(Ki).intC.ToString, 0)
                        End If
                    Case 5
                        If Sentaku(popupDEF1.popSENNO).CRLT(Ki).intR > 0 Then
                            Call frmShows.RomShow(Sentaku(popupDEF1.popSENNO).CRLT(Ki).intR.ToString, 0)
                        End If
                End Select
            Next

        Catch EX As Exception

        End Try

    End Sub


    Private Sub menuPrnTextImport_Click(sender As Object, e As EventArgs) Handles menuPrnTextImport.Click
        Try
            GetRegFromString_PrintCSVOUT()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub menuPrnTextExport_Click(sender As Object, e As EventArgs) Handles menuPrnTextExport.Click
        Try
            PrnSetExport.Instance.ShowDialog(Me)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The target elective comes from frmSSelect as gintSNO, and the electives to merge in come
    ''' from the gintPrnOptSen flags set by frmSenCheck.
    ''' </summary>
    Private Sub MenuJSJmergeSS_Click(sender As Object, e As EventArgs) Handles MenuJSJmergeSS.Click

        Try
            frmSSelect.Instance.TitleText = "マージさせる選択合同展開ＴＴ授業の選択"
            frmSSelect.Instance._comSenPrn3_0.Text = "選択"
            frmSSelect.Instance.LabelDescription.Text = "マージさせる選択合同展開ＴＴ授業をダブルクリックするかチェックをつけて選択ボタンをクリックしてください。背景がピンク色の選択・合同・展開・ＴＴ授業は未設定などのエラーがあります。"
            If frmSJyugyo.Instance.Visible = False Then
                frmSJyugyo.Instance.Show()                                                        '親プロセス（中央）を選択授業一覧にする
            End If
            If frmSSelect.Instance.ShowDialog(Instance) = DialogResult.OK Then
                Dim Tblwork As TblAllJYUGYO = Sentaku(gintSNO).Clones()
                Dim ConSenNo As Integer
                Dim MergedSenNo As Integer
                frmSenCheck.Instance.TitleText = "選択授業のマージ：　" & Tblwork.strName & "　にマージさせる選択授業を選んでください"
                If frmSenCheck.Instance.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    ' TenkaiNum starts at the target's numMAX and adds 1 per other chosen
                    ' elective. ConLine adds up the row counts of the target and of every merged
                    ' elective.
                    Dim TenkaiNum As Integer = Tblwork.numMAX
                    Dim ConLine As Integer = Tblwork.intCRLTMAX
                    Dim benchmark As Integer

                    Dim aryMugenWork As New List(Of TblAllJYUGYO)
                    For tn1 As Integer = 1 To gintSJyugyo '全選択授業データの中から選択されているものを探す
                        If gintPrnOptSen(tn1).FLG = 1 AndAlso tn1 <> gintSNO Then
                            TenkaiNum += 1
                            ConLine += Sentaku(tn1).intCRLTMAX
                            Dim work_arr As TblAllJYUGYO = Sentaku(tn1).Clones
                            aryMugenWork.AddRange(work_arr.ConvertToJyugyo(1, Sentaku(tn1).intCRLTMAX))
                            If Sentaku(tn1).numMAX > benchmark Then
                                benchmark = Sentaku(tn1).numMAX
                            End If
                        End If
                    Next

                    If TenkaiNum >= 1 Then
                        ' The merged elective may hold at most 50 rows. For example, a target with
                        ' 20 rows plus electives with 18 and 15 rows gives 53, which is rejected.
                        If ConLine <= 50 Then

                            ItteCount += 1
                            TesuCNT += 1
                            gintUpdateFlg = 1
                            sItteS(0)
                            ' PwkSENTAKU is scratch space where the new elective list is built
                            ' before being copied back.
                            ReDim Preserve PwkSENTAKU(gintSJyugyo + 1)
                            '内容のリセット
                            PwkSENTAKU(gintSJyugyo + 1) = New TblAllJYUGYO(True)                  '新規作成 ＣＶＮＡＭＥも入っている
                            PwkSENTAKU(0) = New TblAllJYUGYO(True)
                            For tn0 As Integer = 1 To gintSJyugyo
                                ' Chosen electives other than the target are dropped and the rest
                                ' close up in order, so numbers after a dropped one shift down.
                                If gintPrnOptSen(tn0).FLG = 1 AndAlso tn0 <> gintSNO Then Continue For
                                ' For example, with 6 electives, target 2 and chosen 4 and 5,
                                ' PwkSENTAKU 1 to 4 hold old 1, 2, 3 and 6. The merged elective
                                ' stays number 2 and gintSJyugyo becomes 4.
                                ConSenNo += 1
                                If tn0 = gintSNO Then                   '指定された「選択授業」を自分にマージ
                                    Call komaCHK.sOutS(tn0, 0)
                                    PwkSENTAKU(ConSenNo) = tblGoudoClones(Sentaku(tn0))  '内容のコピ
                                    ' The rows converted from the merged electives are appended
                                    ' after the target's last row. intCRLTMAX is then set to the
                                    ' combined count.
                                    PwkSENTAKU(ConSenNo).ConvertFromJyugyo(aryMugenWork.ToArray, PwkSENTAKU(ConSenNo).intCRLTMAX + 1) '全ての選択授業を下につなげる
                                    PwkSENTAKU(ConSenNo).intCRLTMAX = ConLine '全ての選択授業の行数を設定
                                    MergedSenNo = ConSenNo
                                Else
                                    PwkSENTAKU(ConSenNo) = tblGoudoClones(Sentaku(tn0))  '内容のコピ
                                End If
                            Next

                            ' Slots above ConSenNo keep their old contents. gintSJyugyo marks
                            ' where the list ends.
                            For tn0 As Integer = 0 To ConSenNo
                                Sentaku(tn0) = tblGoudoClones(PwkSENTAKU(tn0))  '全ての選択授業を元に戻す
                            Next
                            gintSJyugyo = ConSenNo
                            Call sJSSETALL(True)
                            Call sfrmPaintALL()
                            If frmSJyugyo.Instance.Visible = False Then
                                frmSJyugyo.Instance.Show()                                                        '親プロセス（中央）を選択授業一覧にする
                            End If
                            ' Selects the merged elective by its new number in the elective list
                            ' window.
                            frmSJyugyo.Instance.ComboS.SelectedIndex = MergedSenNo
                        Else
                            Call MessageBox.Show(Instance, "選択授業の最大行数をオーバーしています。50行以内になるようにマージしてください。", "選択授業の変換", MessageBoxButtons.OK)
                        End If
                    Else
                        Call FandS.MsgBaloon("何も選択されていなかったため、操作はキャンセルされました。", MsgBoxStyle.OkOnly, "選択授業の変換")
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub pop_Opening(sender As Object, e As CancelEventArgs) Handles PopupClass.Opening, PopupLesson.Opening, PopupRoom.Opening, PopupTeach.Opening, PopupJyugyo.Opening, PopupSJyugyo.Opening,
PopDGV.Opening, PopupClassJ.Opening, PopupKmenu.Opening, PopITIRANK.Opening, PopITIRANN.Opening, PopupSentakuA.Opening, PopITIRAN.Opening
        ' Each listed popup saves the control's current IME mode into wkimemode and turns IME off
        ' while the menu opens.
        wkimemode = sender.ImeMode
        sender.ImeMode = Windows.Forms.ImeMode.Off
    End Sub
End Class
