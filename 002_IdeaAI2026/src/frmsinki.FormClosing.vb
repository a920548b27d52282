' Confirms how the settings form should close and then either commits or discards the edits. On
' commit it copies the form's working values into the shared Define state and the registry: day
' and hour counts and names, break position, school types, the base grid, and the school and
' timetable names. It then realigns every class, room, lesson and teacher grid and every placed
' lesson to the new base grid. After that it opens the next window, chosen by Define.sinkiMODE.
' The same working arrays pstrDay and pstrHour, the count boxes _Text2_0 and _Text2_1, and
' ActivRow also drive the double-click overlay editors and the painting of the hour labels.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmsinki
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで生成されたコード "

    ''' <summary>
    ''' Grid whose first-column cells are edited through the Text4 overlay opened on double-click.
    ''' </summary>
    Public WithEvents GridJigen As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Grid whose first-column cells are edited through the Text3 overlay opened on double-click.
    ''' </summary>
    Public WithEvents GridYoubi As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' One of the break-position options. When it is checked and there are more than 2 hours,
    ''' closing sets the break position to 2.
    ''' </summary>
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' When checked, teacher grids keep their existing contents instead of being replaced by the
    ''' base grid, except in sinkiMODE 1, which merges them.
    ''' </summary>
    Public WithEvents CheckB_KeepSenseiKinsei As System.Windows.Forms.CheckBox

#End Region

    ''' <summary>
    ''' Handles the close. The order matters: day and hour counts and the base grid are set before
    ''' the entity loops read them, and sJSSETALL runs only after every placement has been adjusted.
    ''' </summary>
    Private Sub frmsinki_FormClosing(eventSender As Object, eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim e As Integer
        Dim i, j, m, x, y, s, [as], [in], o As Integer
        Dim dayIdx, hourIdx As Double
        Try

            ' A modeFLG of 1 means the user must be asked. The DialogResult is stored as an
            ' integer: Yes is 6, No is 7 and Cancel is 2, which the Select Case below tests.
            If modeFLG = 1 Then
                If Define.sinkiMODE = 0 Then
                    modeFLG = CInt(MessageBox.Show(mdi2020.Instance, "新規時間割の設定を有効にして終了しますか", "新規時間割の終了", MessageBoxButtons.YesNoCancel))
                ElseIf Define.sinkiMODE = 1 Then
                    modeFLG = CInt(MessageBox.Show(mdi2020.Instance, "基本設定の変更を有効にして終了しますか", "設定変更の終了", MessageBoxButtons.YesNoCancel))
                Else
                    modeFLG = CInt(MessageBox.Show(mdi2020.Instance, "試験時間割の基本設定を有効にして終了しますか", "試験時間割基本設定の終了", MessageBoxButtons.YesNoCancel))
                End If
                ' Cancel keeps the form open and sets modeFLG back to 1, so the next close attempt
                ' asks again.
                If modeFLG = 2 Then
                    eventArgs.Cancel = True
                    modeFLG = 1
                    Exit Sub
                End If
            End If
            ' Runs on both the commit and the discard path. It grows the class array to an upper
            ' bound of gintClass+1, keeps the existing entries, and then calls InitTbClass on the
            ' whole array.
            ReDim Preserve Define.Class_Renamed(Define.gintClass + 1)
            Define.InitTbClass(Define.Class_Renamed)
            ' 0 (no prompt was needed) or 6 (Yes) commits the settings. 7 (No), or a modeFLG that
            ' was already 2, restores the previous mode. Any other value does nothing.
            Select Case modeFLG
                Case 0, 6
                    If Define.sinkiMODE = 0 Then
                        ' gintItteFLG is zeroed only for the duration of sItteCLEAR and is then
                        ' restored from itteBAK.
                        ItteModosi.gintItteFLG = 0
                        ItteModosi.sItteCLEAR()
                        ItteModosi.gintItteFLG = itteBAK
                        MainAndSub.subInitTBL()
                        mdi2020.Instance.Text = "イデアのＡＩ時間割 2026 Pro 体験版　(新規)"
                        Define.gintClass = 0
                        Define.gintRoom = 0
                        Define.gintLesson = 0
                        Define.gintTeach = 0
                        Define.gintJyugyo = 0
                        Define.gintSJyugyo = 0
                        Define.gintOPTKamMAX = 0
                        Define.gstrDataFileName = ""
                        Define.gstrDataPathName = ""
                        ' The saved date is reset to the OLE Automation base value, alongside the
                        ' emptied file and path names.
                        Define.gSavedDate = System.Date.FromOADate(0)
                        Define.gintKOMA = 0
                        Define.gintNOKORI = 0
                    ElseIf Define.sinkiMODE = 1 Then
                        ' In sinkiMODE 1 both counters go up by one and the update flag is raised.
                        ' The recording calls then run in a fixed order: K, O, then S, J, C, R, L
                        ' and T, each with argument 0.
                        ItteModosi.TesuCNT += 1
                        ItteModosi.ItteCount += 1
                        Define.gintUpdateFlg = 1
                        ItteModosi.sItteK()
                        ItteModosi.sItteO()
                        ItteModosi.sItteS(0)
                        ItteModosi.sItteJ(0)
                        ItteModosi.sItteC(0)
                        ItteModosi.sItteR(0)
                        ItteModosi.sItteL(0)
                        ItteModosi.sItteT(0)
                    ElseIf Define.sinkiMODE = 2 Then
                        ItteModosi.gintItteFLG = 0
                        ItteModosi.sItteCLEAR()
                        ItteModosi.gintItteFLG = itteBAK
                        mdi2020.Instance.Text = "イデアのＡＩ時間割 2026 Pro 体験版　(試験時間割)"
                        ' The exam mode resets the current timetable through sJSoutAllZ and gives
                        ' it a fixed file name, but keeps the entity counts.
                        MainAndSub.sJSoutAllZ()
                        Define.gstrDataFileName = "試験時間割.idex"
                        Define.gSavedDate = System.Date.FromOADate(0)
                        Define.gintKOMA = 0
                        Define.gintNOKORI = 0

                    End If
                    '学校名保存
                    If bol_Gakkoumei_KeyPressed = True Then
                        ' The school name is written to the registry only if it was typed, is not
                        ' empty and contains none of the entries in GSTR_AR_WARNING__LIST as a
                        ' substring.
                        If _Text1_Gakkoumei.Text <> "" AndAlso Not Array.Exists(Define2.GSTR_AR_WARNING__LIST, Function(wkinside As String) _Text1_Gakkoumei.Text.Contains(wkinside)) Then
                            SaveSetting("ideaAI2026T", "USER", "CNAME", _Text1_Gakkoumei.Text)
                        End If
                    End If
                    ' The global name is taken even when the registry write above was skipped.
                    Define.gstrGName = _Text1_Gakkoumei.Text
                    Define.gintUpdateFlg = 1
                    Define.gintModeFLG = 2
                    MainAndSub.subMenuSET()
                    ' The base grid becomes a copy of the form's working grid. Every entity loop
                    ' below reads from this copy.
                    Define.gintKihon.iNM = CType(pintKihon.iNM.Clone, Integer(,))
                    ' The registry keeps its old timetable name when the box is empty, but
                    ' gstrJName is still set, to the empty text.
                    If _Text1_Jikanwarimei.Text <> "" Then
                        'データベースに、時間割名を書き込む
                        SaveSetting("ideaAI2026T", "USER", "JNAME", _Text1_Jikanwarimei.Text)
                    End If
                    Define.gstrJName = _Text1_Jikanwarimei.Text

                    ' The new-timetable mode clears the file name again here, after the
                    ' mode-specific block above.
                    If Define.sinkiMODE = 0 Then
                        '新規時間割(KEY情報なし) 
                        Define.gstrDataFileName = ""
                        mdi2020.Instance.Text = "イデアのＡＩ時間割 2026 Pro 体験版　(新規)"
                    End If

                    'データベースに、学校種別フラグを書き込む
                    SaveSetting("ideaAI2026T", "USER", "SYOU", _Check1_1.CheckState)
                    Define.gintGakkoAR(1) = _Check1_1.CheckState
                    SaveSetting("ideaAI2026T", "USER", "TYUU", _Check1_2.CheckState)
                    Define.gintGakkoAR(2) = _Check1_2.CheckState
                    SaveSetting("ideaAI2026T", "USER", "KOUK", _Check1_3.CheckState)
                    Define.gintGakkoAR(3) = _Check1_3.CheckState
                    SaveSetting("ideaAI2026T", "USER", "TANK", _Check1_4.CheckState)
                    Define.gintGakkoAR(4) = _Check1_4.CheckState
                    SaveSetting("ideaAI2026T", "USER", "DAIG", _Check1_5.CheckState)
                    Define.gintGakkoAR(5) = _Check1_5.CheckState
                    ' Later checks override earlier ones, so the highest checked index wins. With
                    ' boxes 2 and 3 checked, GintGakkoFLG ends as 3. With none checked it keeps
                    ' its previous value.
                    If Define.gintGakkoAR(1) = 1 Then
                        Define.GintGakkoFLG = 1
                    End If
                    If Define.gintGakkoAR(2) = 1 Then
                        Define.GintGakkoFLG = 2
                    End If
                    If Define.gintGakkoAR(3) = 1 Then
                        Define.GintGakkoFLG = 3
                    End If
                    If Define.gintGakkoAR(4) = 1 Then
                        Define.GintGakkoFLG = 4
                    End If
                    If Define.gintGakkoAR(5) = 1 Then
                        Define.GintGakkoFLG = 5
                    End If


                    ' Modes 0 and 1 validate the counts and persist them. The exam mode below only
                    ' applies them.
                    If Define.sinkiMODE = 0 Or Define.sinkiMODE = 1 Then
                        'データベースに、最大情報を書き込む
                        If VB.Val(_Text2_0.Text) <= 0 OrElse VB.Val(_Text2_0.Text) > 12 Then
                            _Text2_0.Text = "5"
                        End If
                        SaveSetting("ideaAI2026T", "USER", "NISSUU", VB.Val(_Text2_0.Text))
                        ' The names are stored under two-digit keys. For 3 days the keys are
                        ' YOUBI01, YOUBI02 and YOUBI03, since the "{0:00}" format pads the Double
                        ' index.
                        For dayIdx = 1 To VB.Val(_Text2_0.Text)
                            SaveSetting("ideaAI2026T", "USER", "YOUBI" & String.Format("{0:00}", dayIdx), pstrDay(CInt(dayIdx)))
                        Next
                        Define.gintDay = CInt(VB.Val(_Text2_0.Text))
                        Define.gstrDay = CType(pstrDay.Clone, String())

                        ' Only counts of 0 or less are corrected, to 6. There is no upper limit
                        ' here, while the label painters draw only for counts from 1 to 16.
                        If VB.Val(_Text2_1.Text) <= 0 Then
                            '時限数の指定が異常であった場合
                            _Text2_1.Text = "6"
                        End If
                        For hourIdx = 1 To VB.Val(_Text2_1.Text)
                            SaveSetting("ideaAI2026T", "USER", "JIGEN" & String.Format("{0:00}", hourIdx), pstrHour(CInt(hourIdx)))
                        Next
                        SaveSetting("ideaAI2026T", "USER", "JIGENSUU", VB.Val(_Text2_1.Text))
                        Define.gintHour = CInt(VB.Val(_Text2_1.Text))
                        Define.gstrHour = CType(pstrHour.Clone, String())

                        ' The break position must be below the hour count, otherwise it falls back
                        ' to 0.
                        If Define.gintHiruyasumi >= Define.gintHour Then
                            Define.gintHiruyasumi = 0
                        End If
                        ' A break option takes effect only when the hour count exceeds it. With 4
                        ' hours and option 5 checked, the check fails and the value from the line
                        ' above stays.
                        If (_Option1_2.Checked = True And Define.gintHour > 2) Then
                            SaveSetting("ideaAI2026T", "USER", "HIRUYASUMI", 2)
                            Define.gintHiruyasumi = 2
                        ElseIf (_Option1_3.Checked = True And Define.gintHour > 3) Then
                            SaveSetting("ideaAI2026T", "USER", "HIRUYASUMI", 3)
                            Define.gintHiruyasumi = 3
                        ElseIf (_Option1_4.Checked = True And Define.gintHour > 4) Then
                            SaveSetting("ideaAI2026T", "USER", "HIRUYASUMI", 4)
                            Define.gintHiruyasumi = 4
                        ElseIf (_Option1_5.Checked = True And Define.gintHour > 5) Then
                            SaveSetting("ideaAI2026T", "USER", "HIRUYASUMI", 5)
                            Define.gintHiruyasumi = 5
                        ElseIf (_Option1_8.Checked = True And Define.gintHour > 8) Then
                            SaveSetting("ideaAI2026T", "USER", "HIRUYASUMI", 8)
                            Define.gintHiruyasumi = 8
                        End If

                    Else
                        '試験時間割
                        Define.gintDay = CInt(VB.Val(_Text2_0.Text))
                        Define.gstrDay = CType(pstrDay.Clone, String())
                        Define.gintHour = CInt(VB.Val(_Text2_1.Text))
                        Define.gstrHour = CType(pstrHour.Clone, String())
                        If Define.gintHiruyasumi >= Define.gintHour Then
                            Define.gintHiruyasumi = 0
                        End If
                        If (_Option1_2.Checked = True And Define.gintHour > 2) Then
                            Define.gintHiruyasumi = 2
                        ElseIf (_Option1_3.Checked = True And Define.gintHour > 3) Then
                            Define.gintHiruyasumi = 3
                        ElseIf (_Option1_4.Checked = True And Define.gintHour > 4) Then
                            Define.gintHiruyasumi = 4
                        ElseIf (_Option1_5.Checked = True And Define.gintHour > 5) Then
                            Define.gintHiruyasumi = 5
                        ElseIf (_Option1_8.Checked = True And Define.gintHour > 8) Then
                            Define.gintHiruyasumi = 8
                        End If
                        JKantan.Set_tNen()
                    End If
                    ' The OBI flag is set only while it is still 0, to one less than the hour
                    ' count. For example, 6 hours gives 5, which is also saved under the OPTION
                    ' section.
                    If CheckObi.CheckState = CheckState.Checked AndAlso prin.gintOBIFLG = 0 AndAlso Define.gintHour > 0 Then
                        prin.gintOBIFLG = Define.gintHour - 1
                        SaveSetting("ideaAI2026T", "OPTION", "OBIFLG", CStr(prin.gintOBIFLG))     'オプション情報追加
                    End If

                    ' Called after gintDay and gintHour hold their new values.
                    MainAndSub.InitDayAndHour()
                    ' The bounds are inclusive, so index 0 through gintClass is processed. An
                    ' entity with no school type (0) gets the current GintGakkoFLG.
                    For i = 0 To Define.gintClass
                        If Define.Class_Renamed(i).intSchool = 0 Then
                            Define.Class_Renamed(i).intSchool = Define.GintGakkoFLG
                        End If
                        Define.Class_Renamed(i).iOPT.Initialize()
                        If Define.sinkiMODE = 1 Then
                            For m = 1 To Define.gintHour
                                For e = 1 To Define.gintDay
                                    ' In sinkiMODE 1 the grids are merged, not replaced. A cell
                                    ' already at 90 or more is kept. Any other cell takes the base
                                    ' value when that value is 0 or more and shouldClear is True.
                                    ' For example, a cell of 95 stays at 95, while a cell of 3
                                    ' over a base of 1 becomes 1.
                                    If Define.Class_Renamed(i).iOPT.iNM(e, m) < 90 AndAlso Define.gintKihon.iNM(e, m) >= 0 AndAlso shouldClear = True Then
                                        Define.Class_Renamed(i).iOPT.iNM(e, m) = Define.gintKihon.iNM(e, m)
                                    End If
                                Next
                            Next
                        Else
                            ' The other modes overwrite the whole grid with a separate copy of the
                            ' base grid.
                            Define.Class_Renamed(i).iOPT.iNM = CType(Define.gintKihon.iNM.Clone, Integer(,))
                        End If
                    Next
                    ' Rooms follow the same defaulting and merge-or-replace rules as classes.
                    For i = 0 To Define.gintRoom
                        If Define.Room(i).intSchool = 0 Then
                            Define.Room(i).intSchool = Define.GintGakkoFLG
                        End If
                        Define.Room(i).iOPT.Initialize()
                        If Define.sinkiMODE = 1 Then
                            For m = 1 To Define.gintHour
                                For e = 1 To Define.gintDay
                                    If Define.Room(i).iOPT.iNM(e, m) < 90 And Define.gintKihon.iNM(e, m) >= 0 AndAlso shouldClear = True Then
                                        Define.Room(i).iOPT.iNM(e, m) = Define.gintKihon.iNM(e, m)
                                    End If
                                Next
                            Next
                        Else
                            Define.Room(i).iOPT.iNM = CType(Define.gintKihon.iNM.Clone, Integer(,))
                        End If
                    Next
                    ' Lessons follow the same rules.
                    For i = 0 To Define.gintLesson
                        If Define.Lesson(i).intSchool = 0 Then
                            Define.Lesson(i).intSchool = Define.GintGakkoFLG
                        End If
                        Define.Lesson(i).iOPT.Initialize()
                        If Define.sinkiMODE = 1 Then
                            For m = 1 To Define.gintHour
                                For e = 1 To Define.gintDay
                                    If Define.Lesson(i).iOPT.iNM(e, m) < 90 And Define.gintKihon.iNM(e, m) >= 0 AndAlso shouldClear = True Then
                                        Define.Lesson(i).iOPT.iNM(e, m) = Define.gintKihon.iNM(e, m)
                                    End If
                                Next
                            Next
                        Else
                            Define.Lesson(i).iOPT.iNM = CType(Define.gintKihon.iNM.Clone, Integer(,))
                        End If
                    Next
                    ' Teachers follow the same rules, except that the keep-checkbox can preserve
                    ' their grid. [in] is zeroed for each teacher before the check call.
                    For i = 0 To Define.gintTeach
                        [in] = 0
                        If Define.Teach(i).intSchool = 0 Then
                            Define.Teach(i).intSchool = Define.GintGakkoFLG
                        End If
                        Define.Teach(i).iOPT.Initialize()
                        If Define.sinkiMODE = 1 Then
                            For m = 1 To Define.gintHour
                                For e = 1 To Define.gintDay
                                    If Define.Teach(i).iOPT.iNM(e, m) < 90 And Define.gintKihon.iNM(e, m) >= 0 AndAlso shouldClear = True Then
                                        Define.Teach(i).iOPT.iNM(e, m) = Define.gintKihon.iNM(e, m)
                                    End If
                                Next
                            Next
                        Else
                            If Me.CheckB_KeepSenseiKinsei.Checked = False Then
                                Define.Teach(i).iOPT.iNM = CType(Define.gintKihon.iNM.Clone, Integer(,))
                            End If
                        End If
                        ' fTJcheck runs for each teacher once that teacher's grid is settled.
                        x = AIgogo.fTJcheck(i, y, s, [as], o, [in])
                    Next

                    ' Each placed-lesson grid restarts from the base grid. Its items are then
                    ' tested against the new day and hour counts and against the base cell at
                    ' their position.
                    For i = 0 To Define.gintJyugyo
                        Define.JUGYO(i).iOPT = CType(Define.gintKihon.iNM.Clone, Integer(,))
                        If Define.JUGYO(i).numMAX > 0 Then
                            For j = 1 To Define.JUGYO(i).numMAX
                                x = 0
                                ' x counts the items from index intJnum to numMAX that share item
                                ' j's intJnum. This is the length of its block, counted from the
                                ' block start. A block of three items starting at index 4 gives x
                                ' = 3.
                                For m = Define.JUGYO(i).intNKJH(j).intJnum To Define.JUGYO(i).numMAX '旧Bug SNUM
                                    If Define.JUGYO(i).intNKJH(j).intJnum = Define.JUGYO(i).intNKJH(m).intJnum Then
                                        x = x + 1   '申し送りされた授業の中で同番号の数
                                    End If
                                Next
                                ' The block is unplaced when its day exceeds the day count or when
                                ' it runs past the last hour. For example, a start hour of 5 with
                                ' x = 3 occupies hours 5 to 7, and 5+3-1 = 7 exceeds 6 hours.
                                If Define.JUGYO(i).intDnum(j) > Define.gintDay OrElse Define.JUGYO(i).intHnum(Define.JUGYO(i).intNKJH(j).intJnum) + x - 1 > Define.gintHour Then
                                    Define.JUGYO(i).iOPT(Define.JUGYO(i).intDnum(j), Define.JUGYO(i).intHnum(j)) = 0 'Init
                                    ' Every item of the block, from the block start on, is
                                    ' cleared here at once.
                                    For e = Define.JUGYO(i).intNKJH(j).intJnum To Define.JUGYO(i).numMAX
                                        If Define.JUGYO(i).intNKJH(e).intJnum <> Define.JUGYO(i).intNKJH(j).intJnum Then Continue For
                                        Define.JUGYO(i).iOPT(Define.JUGYO(i).intDnum(e), Define.JUGYO(i).intHnum(e)) = 0
                                        Define.JUGYO(i).intDnum(e) = 0
                                        Define.JUGYO(i).intHnum(e) = 0
                                        ' Each unplaced item's intHOPT is kept if it is 10 to 13,
                                        ' is reduced by 10 if it is 20 to 23 (22 becomes 12), and
                                        ' is otherwise set to 10.
                                        Select Case Define.JUGYO(i).intNKJH(e).intHOPT
                                            Case 10, 11, 12, 13
                                            Case 20, 21, 22, 23 : Define.JUGYO(i).intNKJH(e).intHOPT -= 10
                                            Case Else : Define.JUGYO(i).intNKJH(e).intHOPT = 10
                                        End Select
                                    Next
                                End If
                                ' A base cell value of 0, 17 or 57 at the item's position unplaces
                                ' that single item, with the same intHOPT adjustment. Values 1, 9
                                ' and any others leave it placed.
                                Select Case Define.gintKihon.iNM(Define.JUGYO(i).intDnum(j), Define.JUGYO(i).intHnum(j)) 'ＥＶＥＮ変更
                                    Case 0, 17, 57
                                        Define.JUGYO(i).iOPT(Define.JUGYO(i).intDnum(j), Define.JUGYO(i).intHnum(j)) = 0
                                        Define.JUGYO(i).intDnum(j) = 0
                                        Define.JUGYO(i).intHnum(j) = 0
                                        Select Case Define.JUGYO(i).intNKJH(j).intHOPT
                                            Case 10, 11, 12, 13
                                            Case 20, 21, 22, 23
                                                Define.JUGYO(i).intNKJH(j).intHOPT = CShort(Define.JUGYO(i).intNKJH(j).intHOPT - 10)
                                            Case Else
                                                Define.JUGYO(i).intNKJH(j).intHOPT = 10
                                        End Select
                                    Case 1
                                    Case 9

                                End Select
                            Next j
                        End If
                    Next
                    ' Elective groups get the same treatment as placed lessons, but with the 30
                    ' range instead of the 10 range.
                    For i = 0 To Define.gintSJyugyo
                        Define.Sentaku(i).iOPT = CType(Define.gintKihon.iNM.Clone, Integer(,))
                        If Define.Sentaku(i).numMAX > 0 Then
                            For j = 1 To Define.Sentaku(i).numMAX
                                x = 0
                                For m = Define.Sentaku(i).intNKJH(j).intJnum To Define.Sentaku(i).numMAX
                                    If Define.Sentaku(i).intNKJH(j).intJnum = Define.Sentaku(i).intNKJH(m).intJnum Then
                                        x = x + 1   '同じ選択科目（ボックス）で数える
                                    End If
                                Next
                                ' This is the same overflow test as for placed lessons, using the
                                ' block length x counted within this elective group.
                                If Define.Sentaku(i).intDnum(j) > Define.gintDay OrElse Define.Sentaku(i).intHnum(Define.Sentaku(i).intNKJH(j).intJnum) + x - 1 > Define.gintHour Then

                                    Define.Sentaku(i).iOPT(Define.Sentaku(i).intDnum(j), Define.Sentaku(i).intHnum(j)) = 0 ' Init
                                    For e = Define.Sentaku(i).intNKJH(j).intJnum To Define.Sentaku(i).numMAX
                                        If Define.Sentaku(i).intNKJH(e).intJnum <> Define.Sentaku(i).intNKJH(j).intJnum Then Continue For
                                        Define.Sentaku(i).iOPT(Define.Sentaku(i).intDnum(e), Define.Sentaku(i).intHnum(e)) = 0
                                        Define.Sentaku(i).intDnum(e) = 0
                                        Define.Sentaku(i).intHnum(e) = 0
                                        ' 30 to 33 is kept, 40 to 43 is reduced by 10, and any
                                        ' other value becomes 30.
                                        Select Case Define.Sentaku(i).intNKJH(e).intHOPT
                                            Case 30, 31, 32, 33
                                            Case 40, 41, 42, 43 : Define.Sentaku(i).intNKJH(e).intHOPT = CShort(Define.Sentaku(i).intNKJH(e).intHOPT - 10)
                                            Case Else : Define.Sentaku(i).intNKJH(e).intHOPT = 30
                                        End Select
                                    Next
                                End If
                                Select Case Define.gintKihon.iNM(Define.Sentaku(i).intDnum(j), Define.Sentaku(i).intHnum(j)) 'ＥＶＥＮ変更
                                    Case 0, 17, 57
                                        Define.Sentaku(i).iOPT(Define.Sentaku(i).intDnum(j), Define.Sentaku(i).intHnum(j)) = 0
                                        Define.Sentaku(i).intDnum(j) = 0
                                        Define.Sentaku(i).intHnum(j) = 0
                                        Select Case Define.Sentaku(i).intNKJH(j).intHOPT
                                            Case 30, 31, 32, 33
                                            Case 40, 41, 42, 43 : Define.Sentaku(i).intNKJH(j).intHOPT = CShort(Define.Sentaku(i).intNKJH(j).intHOPT - 10)
                                            Case Else : Define.Sentaku(i).intNKJH(j).intHOPT = 30
                                        End Select
                                    Case 1
                                    Case 9
                                End Select
                            Next j
                        End If
                    Next
                    ' Rebuilds from the adjusted data and then opens the window for the mode: the
                    ' setup form for mode 0, the report for mode 1, the test view for mode 2.
                    MainAndSub.sJSSETALL(False)
                    If Define.sinkiMODE = 0 Then
                        frmSetteiWZS.Instance.Show()
                        System.Windows.Forms.Application.DoEvents()
                    ElseIf Define.sinkiMODE = 1 Then
                        Define.gintDAME = 0
                        frmAutoReport.Instance.Show()
                        ' The report's paint routine is called directly so that it draws right
                        ' away.
                        frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
                    Else
                        JKantan.sJSswapp(True) '　試験用時間割の基とする時間割を通常に反映。
                        frmTestV.Instance.Show()
                    End If

                ' The No path restores the mode saved in gintModeBAK, refreshes the menus and
                ' returns to an enabled report window.
                Case 2, 7
                    Define.gintModeFLG = Define.gintModeBAK
                    MainAndSub.subMenuSET()
                    Define.gintDAME = 0
                    frmAutoReport.Instance.Enabled = True
                    frmAutoReport.Instance.Show()
                    frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
                Case Else
            End Select

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub




    ''' <summary>
    ''' Opens an inline editor: Text4 is placed exactly over the first cell of row ActivRow, loaded
    ''' with its value and focused, and the grid is disabled while the edit is open.
    ''' </summary>
    Private Sub GridJigen_Dblclick()

        Text4.Text = CStr(GridJigen.Item(0, ActivRow).Value)
        Text4.Location = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Location
        Text4.Size = GridJigen.GetCellDisplayRectangle(0, ActivRow, False).Size
        Text4.Visible = True
        Text4.Focus()
        GridJigen.Enabled = False
    End Sub

    ''' <summary>
    ''' This is the day-name version of the overlay editor, using Text3 over GridYoubi. DoEvents
    ''' lets the box appear before the handler returns.
    ''' </summary>
    Private Sub GridYoubi_DblClick()
        Text3.Text = CStr(GridYoubi.Item(0, ActivRow).Value)
        Text3.Location = GridYoubi.GetCellDisplayRectangle(0, ActivRow, False).Location
        Text3.Size = GridYoubi.GetCellDisplayRectangle(0, ActivRow, False).Size

        Text3.Visible = True
        Text3.Focus()
        GridYoubi.Enabled = False
        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Draws one label per hour down PicJ, only for hour counts from 1 to 16. Each label is the
    ''' hour name, or just its number when gintOBIFLG is above 0.
    ''' </summary>
    Private Sub PicJ_Paint(eventSender As Object)
        Dim e As Integer
        Dim hsize, up, fi, fp As Single
        If VB.Val(_Text2_1.Text) > 0 And VB.Val(_Text2_1.Text) < 17 Then
            FandS.ClsP(PicJ)

            Dim g As Graphics = Graphics.FromImage(PicJ.Image)
            ' fi is the row height, capped at half the picture width, and the font is sized to 80%
            ' of it. For a height of 240 with 6 hours, rows are 40; a width of 60 caps fi at 30,
            ' which gives a font size of 24.
            fi = PicJ.Height / VB.Val(_Text2_1.Text)
            hsize = fi
            If fi > PicJ.Width * 0.5F Then fi = PicJ.Width * 0.5F
            PicJ.Font = FandS.CFontSize(PicJ.Font, fi * 0.8F)
            For e = 1 To VB.Val(_Text2_1.Text)
                ' Each label starts at its row top plus 30% of the spare row height. With the
                ' numbers above, hour 2 starts at 40 + (40-30)*0.3 = 43.
                up = hsize * (e - 1) + (hsize - fi) * 0.3F ' (高さー英語サイズ)*0.3を加算

                If VB.Len(pstrHour(e)) > 1 And fp > 10 Then

                    ' CSng of True is -1, so hours 1 to 9 are shifted right by 30% of the width
                    ' (18 for a width of 60), while hours 10 and above start at 0.
                    fp = -PicJ.Width * 0.3 * CSng(e < 10)

                    If prin.gintOBIFLG <= 0 Then
                        FandS.GRPDrawstring(Trim(pstrHour(e)), g, PicJ.Font, PicJ.ForeColor, fp, up)
                    Else
                        FandS.GRPDrawstring((CStr(e)), g, PicJ.Font, PicJ.ForeColor, fp, up)
                    End If

                Else
                    fp = -PicJ.Width * 0.3 * CSng(e < 10)

                    If prin.gintOBIFLG <= 0 Then
                        FandS.GRPDrawstring(Trim(pstrHour(e)), g, PicJ.Font, PicJ.ForeColor, fp, up)
                    Else
                        FandS.GRPDrawstring((CStr(e)), g, PicJ.Font, PicJ.ForeColor, fp, up)
                    End If

                End If
            Next e
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' A double-click on the hour preview acts like a click on _Command2_0.
    ''' </summary>
    Private Sub PicJigen_DoubleClick(eventSender As Object, eventArgs As System.EventArgs) Handles PicJigen.DoubleClick
        Call Command2_Click(_Command2_0, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Clears PicJigen and writes all hour names as one comma-separated line at the top left. For 3
    ''' hours named 1, 2 and 3, it writes "1,2,3".
    ''' </summary>
    Private Sub PicJigen_Paint(eventSender As Object)
        Dim e As Integer
        Dim s As String
        s = ""
        FandS.ClsP(PicJigen)

        Dim g As Graphics = Graphics.FromImage(PicJigen.Image)

        ' Outside the range 1 to 16 the picture is only cleared, and the graphics object is still
        ' disposed.
        If VB.Val(_Text2_1.Text) <= 16 And VB.Val(_Text2_1.Text) > 0 Then
            For e = 1 To VB.Val(_Text2_1.Text)
                s = s & Trim(pstrHour(e))
                If e < VB.Val(_Text2_1.Text) Then
                    s = s & ","
                End If
            Next e
            FandS.GRPDrawstring(s, g, PicJigen.Font, PicJigen.ForeColor, 0, 0)
        End If
        g.Dispose()

    End Sub
End Class
