''' <summary>
''' A dialog that lets the user tick items in one of four lists (classes, rooms, lessons or
''' teachers) and delete all ticked items at once. The caller sets INT_DEL_CRLT_KIND before showing
''' it, and every handler branches on that value. Load clears that list's selection flags, builds
''' one CheckBox per item and calls PaintForm, which lays the boxes out page by page at the saved
''' font ratio. Each tick writes a flag into the shared selection array. The delete button then
''' reads those flags, compacts the shared data arrays, refreshes the other screens and closes.
''' </summary>
Public Class FrmCRLT_DEL

    ''' <summary>
    ''' Which list the dialog works on, with values as in CRLT_DEL_KIND; it must be 0 to 4 because
    ''' it indexes str_KindsAR, and only 1 to 4 select a list.
    ''' </summary>
    Friend INT_DEL_CRLT_KIND As Integer
    ''' <summary>
    ''' One CheckBox per item, built in Load by CheckBoxARM; each box's Tag holds the item index
    ''' used to reach the selection array.
    ''' </summary>
    Dim chkSenPrn3() As CheckBox        '選択用
    '''↓↓↓印刷に必要
    Dim closetype As Integer = 2 '別ウィンドウが表示されていない場合
    Dim WidthMax As Integer  'DrawLine（罫線）がグリッドのいくつ分の幅なのかを計算する値
    ''' <summary>
    ''' These paging values are handed to DialogDesign and the per-kind layout routine, which are
    ''' passed the same variables.
    ''' </summary>
    Dim PagePer As Integer          '1ページに印刷する件数（超えた分は2ページまたは3ページに回す）
    Dim PageMax As Integer          '何ページあるか
    Dim PageLow As Integer          '罫線の幅
    Dim PageNow As Integer          '現在のページ数
    ''' <summary>
    ''' Rows per column: 20 + 2 * (10 - font ratio), so ratio 7 gives 26, 10 gives 20 and 13 gives
    ''' 14.
    ''' </summary>
    Dim LowPer As Integer           '行数
    '''↑↑↑印刷に必要

    Dim wkIntMax As Integer
    ''' <summary>
    ''' Indexed by INT_DEL_CRLT_KIND, so index 0 is the generic word and 1 to 4 follow the enum
    ''' order.
    ''' </summary>
    Dim str_KindsAR() As String = {"項目", "クラス", "教室", "科目", "先生"}

    Private Sub _comSenPrn3_0_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _comSenPrn3_0.Click
        ' Both counters are bumped before any data changes.
        TesuCNT += 1
        ItteCount += 1

        '画面上、表示中のデータ１
        sItteJ(0)
        sItteS(0)

        Select Case INT_DEL_CRLT_KIND
            Case 1
                '画面上、表示中のデータ２
                sItteC(0)
                ' Walks from the top index down, so shifting items above i never moves an item
                ' whose flag has not yet been read; each lower index still matches its own flag.
                For i = wkIntMax To 1 Step -1
                    '指定
                    If gintSELClass(i).FLG = 1 Then
                        If i <= wkIntMax Then
                            If frmClassA.Instance.Visible Then
                                ' The list shrinks by one, so the picture at the current top index
                                ' is hidden before the count drops.
                                frmClassA.Instance.Picture1(gintClass).Visible = False
                            End If
                            For ii = i + 1 To wkIntMax
                                ' Each later item and its matching In...2020 entry move down one
                                ' slot together, keeping the two arrays aligned by index.
                                Class_Renamed(ii - 1) = Class_Renamed(ii).Clones
                                InClass2020(ii - 1) = InClass2020(ii).Clones
                            Next ii
                            gintClass = gintClass - 1
                            ' Renumbering runs after every single removal, so the counts stay
                            ' consistent while the loop continues downward.
                            ReNumClass(False)
                        End If
                    End If
                Next i

            Case 2
                '画面上、表示中のデータ３
                sItteR(0)
                For i = wkIntMax To 1 Step -1
                    '指定
                    If gintSELRoom(i).FLG = 1 Then
                        If i <= wkIntMax Then
                            If frmRoomA.Instance.Visible Then
                                frmRoomA.Instance.Picture1(gintRoom).Visible = False
                            End If
                            For ii = i + 1 To wkIntMax
                                Room(ii - 1) = Room(ii).Clones
                                InRoom2020(ii - 1) = InRoom2020(ii).Clones
                            Next ii
                            gintRoom = gintRoom - 1
                            ReNumRoom(False)
                        End If
                    End If
                Next i
            Case 3
                '画面上、表示中のデータ４
                sItteL(0)
                For i = wkIntMax To 1 Step -1
                    '指定
                    If gintSELLesson(i).FLG = 1 Then
                        If i <= wkIntMax Then
                            If frmLessonA.Instance.Visible Then
                                frmLessonA.Instance.Picture1(gintLesson).Visible = False
                            End If
                            For ii = i + 1 To wkIntMax
                                Lesson(ii - 1) = Lesson(ii).Clones
                                InLesson2020(ii - 1) = InLesson2020(ii).Clones
                            Next ii
                            gintLesson = gintLesson - 1
                            ReNumLesson()
                        End If
                    End If
                Next i

            Case 4
                '画面上、表示中のデータ５
                sItteT(0)
                For i = wkIntMax To 1 Step -1
                    '指定
                    If gintSELTeach(i).FLG = 1 Then
                        If i <= wkIntMax Then
                            If frmTeachA.Instance.Visible Then
                                frmTeachA.Instance.Picture1(gintTeach).Visible = False
                            End If
                            For ii = i + 1 To wkIntMax
                                Teach(ii - 1) = Teach(ii).Clones
                                InTeach2020(ii - 1) = InTeach2020(ii).Clones
                            Next ii
                            gintTeach = gintTeach - 1
                            ReNumTeach()
                        End If
                    End If
                Next i
        End Select

        ' After the lists change, the shared state is rebuilt, prepared and repainted, in that
        ' order, before the dialog closes.
        sJSSETALL(True)
        AllSJ_PrepareAI()
        sfrmPaintALL()

        Me.Close()

    End Sub

    ''' <summary>
    ''' The three radio buttons share one handler, and the ratio comes from the Tag of the checked
    ''' button.
    ''' </summary>
    Private Sub Option4_CheckedChanged(sender As Object, e As EventArgs) _
        Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged

        'RadioButtonがチェックされていれば処理をする。
        If sender.Checked Then

            Dim gintFontRatio As Integer = sender.Tag
            Select Case INT_DEL_CRLT_KIND

                Case 1

                    gintFontRatioC = gintFontRatio
                    ' The ratio goes into the VB settings store before PaintForm runs, because
                    ' PaintForm reads it back with GetSetting rather than from the variable.
                    SaveSetting("ideaAI2026T", "SIZE", "FontRatioC", gintFontRatioC)

                    LowPer = 20 + 2 * (10 - gintFontRatioC)

                    ' Example: 45 classes at ratio 10 give LowPer 20; Int(45/20)+1 = 3,
                    ' 3*1700/20*20 = 5100, plus 1668 = 6768; with Width 554 the divisor is 8310,
                    ' so Int(0.81+1) = 1 page.
                    PageMax = Int(((Int(gintClass / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
                    PaintForm()

                Case 2
                    gintFontRatioR = gintFontRatio
                    SaveSetting("ideaAI2026T", "SIZE", "FontRatioR", gintFontRatioR)

                    LowPer = 20 + 2 * (10 - gintFontRatioR)
                    PageMax = Int(((Int(gintRoom / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
                    PaintForm()

                Case 3
                    gintFontRatioL = gintFontRatio
                    SaveSetting("ideaAI2026T", "SIZE", "FontRatioL", gintFontRatioL)
                    LowPer = 20 + 2 * (10 - gintFontRatioL)
                    PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
                    PaintForm()

                Case 4
                    gintFontRatioT = gintFontRatio
                    SaveSetting("ideaAI2026T", "SIZE", "FontRatioT", gintFontRatioT)

                    LowPer = 20 + 2 * (10 - gintFontRatioT)
                    PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
                    PaintForm()

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Moves to the next page of check boxes, wrapping back to page 1 after the last.
    ''' </summary>
    Private Sub _comSenPrn3_4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _comSenPrn3_4.Click

        ' PreCheckBox gets the form, the boxes and the count before the page number changes and
        ' the layout is redrawn.
        PreCheckBox(Me, chkSenPrn3, wkIntMax)

        PageNow += 1
        ' With PageMax 2 and PageNow already 2, the increment gives 3, which exceeds PageMax, so
        ' it resets to 1.
        If PageMax < PageNow Then
            PageNow = 1
        End If

        PaintForm()

    End Sub


    Private Sub FrmCRLT_DEL_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Paging always starts from page 1 each time the dialog opens.
        PageNow = 1

        ' With kind 1 the title reads "クラス をまとめて削除"; a kind outside 0 to 4 throws here.
        Me.Text = str_KindsAR(INT_DEL_CRLT_KIND) + " をまとめて削除"
        Me.Label_Description.Text = "削除する " + str_KindsAR(INT_DEL_CRLT_KIND) + " にチェックをつけてください"

        Dim I As Integer

        'CheckBox()のタグをPICIDXにしてあるのでLeftTOPは"0"始まり'

        Select Case INT_DEL_CRLT_KIND

            Case 1
                ' Array.Clear zeroes every element, so FLG goes back to 0 and no tick from an
                ' earlier opening carries into this delete; a Nothing array is skipped.
                If gintSELClass IsNot Nothing Then
                    System.Array.Clear(gintSELClass, 0, gintSELClass.Length)
                End If
            Case 2
                If gintSELRoom IsNot Nothing Then
                    System.Array.Clear(gintSELRoom, 0, gintSELRoom.Length)
                End If
            Case 3
                If gintSELLesson IsNot Nothing Then
                    System.Array.Clear(gintSELLesson, 0, gintSELLesson.Length)
                End If
            Case 4
                If gintSELTeach IsNot Nothing Then
                    System.Array.Clear(gintSELTeach, 0, gintSELTeach.Length)
                End If
        End Select


        Select Case INT_DEL_CRLT_KIND
            Case 1
                wkIntMax = gintClass
                ' The boxes are created before PaintForm so the layout routine has them to place.
                CheckBoxARM(chkSenPrn3, wkIntMax)
            Case 2
                wkIntMax = gintRoom
                CheckBoxARM(chkSenPrn3, wkIntMax)
            Case 3
                wkIntMax = gintLesson
                CheckBoxARM(chkSenPrn3, wkIntMax)

            Case 4
                wkIntMax = gintTeach
                CheckBoxARM(chkSenPrn3, wkIntMax)
        End Select

        PaintForm()

        ' The boxes are added to the form only after the first layout, so they appear already
        ' placed.
        Me.Controls.AddRange(chkSenPrn3)


    End Sub

    ''' <summary>
    ''' Lays out the current page of check boxes for the current kind, re-reading the font ratio and
    ''' recomputing rows per column and page count each time.
    ''' </summary>
    Private Sub PaintForm()
        Dim I As Integer

        Select Case INT_DEL_CRLT_KIND

            Case 1
                wkIntMax = gintClass
                ' The default 10 is used when no ratio has been saved yet.
                gintFontRatioC = GetSetting("ideaAI2026T", "SIZE", "FontRatioC", 10)
                LowPer = 20 + 2 * (10 - gintFontRatioC)
                PageMax = Int(((Int(gintClass / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)

                ' Checking the matching radio button from the saved ratio can raise
                ' CheckedChanged, which saves the same value and calls PaintForm once more;
                ' re-checking a button that is already checked raises nothing, so this stops.
                Select Case gintFontRatioC
                    Case 7
                        _Option4_7.Checked = True
                    Case 10
                        _Option4_10.Checked = True
                    Case 13
                        _Option4_13.Checked = True
                End Select

                LowPer = 20 + 2 * (10 - gintFontRatioC)
                ' The layout call for this kind is wrapped in a Task that is not started here, and
                ' DialogDesign receives it with the same paging variables and the current page.
                DialogDesign(Me, 554, 500, 500, 800, chkSenPrn3, Me._comSenPrn3_4,
                                gintFontRatioC, gintClass,
                                New Task(Sub() CDialogCheckBoxD(500, 800, chkSenPrn3, gintSELClass,
                                                                gintFontRatioC,
                                                                PageLow,
                                                                LowPer,
                                                                PagePer,
                                                                PageMax,
                                                                WidthMax,
                                                                1,
                                                                AddressOf chkSenPrn3_CheckStateChanged,
                                                                Nothing,
                                                                Nothing,
                                                                Nothing)),
                                PageLow,
                                LowPer,
                                PagePer,
                                PageMax,
                                WidthMax,
                                PageNow,
                                True)

            ' Same steps as kind 1, for rooms and their selection flags.
            Case 2
                wkIntMax = gintRoom
                gintFontRatioR = GetSetting("ideaAI2026T", "SIZE", "FontRatioR", 10)
                LowPer = 20 + 2 * (10 - gintFontRatioR)
                PageMax = Int(((Int(gintRoom / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)

                Select Case gintFontRatioR
                    Case 7
                        _Option4_7.Checked = True
                    Case 10
                        _Option4_10.Checked = True
                    Case 13
                        _Option4_13.Checked = True
                End Select

                LowPer = 20 + 2 * (10 - gintFontRatioR)
                DialogDesign(Me, 554, 500, 500, 800, chkSenPrn3, Me._comSenPrn3_4,
                                gintFontRatioR, gintRoom,
                                New Task(Sub() RDialogCheckBoxD(500, 800, chkSenPrn3, gintSELRoom,
                                                                gintFontRatioR,
                                                                PageLow,
                                                                LowPer,
                                                                PagePer,
                                                                PageMax,
                                                                WidthMax,
                                                                1,
                                                                AddressOf chkSenPrn3_CheckStateChanged,
                                                                Nothing,
                                                                Nothing,
                                                                Nothing)),
                                PageLow,
                                LowPer,
                                PagePer,
                                PageMax,
                                WidthMax,
                                PageNow,
                                True)

            ' Same steps as kind 1, for lessons and their selection flags.
            Case 3
                wkIntMax = gintLesson
                gintFontRatioL = GetSetting("ideaAI2026T", "SIZE", "FontRatioL", 10)
                LowPer = 20 + 2 * (10 - gintFontRatioL)
                PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)

                Select Case gintFontRatioL
                    Case 7
                        _Option4_7.Checked = True
                    Case 10
                        _Option4_10.Checked = True
                    Case 13
                        _Option4_13.Checked = True
                End Select

                LowPer = 20 + 2 * (10 - gintFontRatioL)
                DialogDesign(Me, 554, 500, 500, 800, chkSenPrn3, Me._comSenPrn3_4,
                                gintFontRatioL, gintLesson,
                                New Task(Sub() LDialogCheckBoxD(500, 800, chkSenPrn3, gintSELLesson,
                                                                gintFontRatioL,
                                                                PageLow,
                                                                LowPer,
                                                                PagePer,
                                                                PageMax,
                                                                WidthMax,
                                                                1,
                                                                AddressOf chkSenPrn3_CheckStateChanged,
                                                                Nothing,
                                                                Nothing,
                                                                Nothing)),
                                PageLow,
                                LowPer,
                                PagePer,
                                PageMax,
                                WidthMax,
                                PageNow,
                                True)

            ' Same steps as kind 1, for teachers; this layout routine is passed one more Nothing
            ' argument than the other three.
            Case 4
                wkIntMax = gintTeach
                gintFontRatioT = GetSetting("ideaAI2026T", "SIZE", "FontRatioT", 10)
                LowPer = 20 + 2 * (10 - gintFontRatioT)
                PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)

                Select Case gintFontRatioT
                    Case 7
                        _Option4_7.Checked = True
                    Case 10
                        _Option4_10.Checked = True
                    Case 13
                        _Option4_13.Checked = True
                End Select

                LowPer = 20 + 2 * (10 - gintFontRatioT)
                DialogDesign(Me, 554, 500, 500, 800, chkSenPrn3, Me._comSenPrn3_4,
                                gintFontRatioT, gintTeach,
                                New Task(Sub() TDialogCheckBoxD(500, 800, chkSenPrn3, gintSELTeach,
                                                                gintFontRatioT,
                                                                PageLow,
                                                                LowPer,
                                                                PagePer,
                                                                PageMax,
                                                                WidthMax,
                                                                1,
                                                                AddressOf chkSenPrn3_CheckStateChanged,
                                                                Nothing,
                                                                Nothing,
                                                                Nothing,
                                                                Nothing)),
                                PageLow,
                                LowPer,
                                PagePer,
                                PageMax,
                                WidthMax,
                                PageNow,
                                True)

        End Select

    End Sub

    ''' <summary>
    ''' Wired to every box by the layout routines; it keeps the selection array in step with the
    ''' boxes so the delete handler can read flags alone.
    ''' </summary>
    Private Sub chkSenPrn3_CheckStateChanged(eventSender As Object, eventArgs As EventArgs)
        'iArrayを最後に押されたチェックボックスから取得する　'

        Dim iArray As Integer
        ' The Tag is the item index, so box k updates element k of the selection array.
        iArray = eventSender.Tag

        Select Case INT_DEL_CRLT_KIND
            Case 1
                'chkSenPirn3 CheckBox()は選択した物か同じインデックスのタグを持つのでイベントが起動されたら
                'その物のインデックスを基にして、gintSelClass()を更新する'
                If chkSenPrn3(iArray).CheckState = CheckState.Checked Then
                    gintSELClass(iArray).FLG = 1
                Else
                    gintSELClass(iArray).FLG = 0
                End If
            Case 2
                'chkSenPirn3 CheckBox()は選択した物か同じインデックスのタグを持つのでイベントが起動されたら
                'その物のインデックスを基にして、gintSELRoom()を更新する'
                If chkSenPrn3(iArray).CheckState = CheckState.Checked Then
                    gintSELRoom(iArray).FLG = 1
                Else
                    gintSELRoom(iArray).FLG = 0
                End If
            Case 3
                'chkSenPirn3 CheckBox()は選択した物か同じインデックスのタグを持つのでイベントが起動されたら
                'その物のインデックスを基にして、gintSELLesson()を更新する'
                If chkSenPrn3(iArray).CheckState = CheckState.Checked Then
                    gintSELLesson(iArray).FLG = 1
                Else
                    gintSELLesson(iArray).FLG = 0
                End If

            Case 4
                'chkSenPirn3 CheckBox()は選択した物か同じインデックスのタグを持つのでイベントが起動されたら
                'その物のインデックスを基にして、gintSELTeach()を更新する'
                If chkSenPrn3(iArray).CheckState = CheckState.Checked Then
                    gintSELTeach(iArray).FLG = 1
                Else
                    gintSELTeach(iArray).FLG = 0
                End If

        End Select

    End Sub


End Class

''' <summary>FrmCRLT_DEL.INT_DEL_CRLT_KIND の値（str_KindsAR の添字）。</summary>
Public Enum CRLT_DEL_KIND As Integer
    ''' <summary>
    ''' The form's Select Case blocks handle only values 1 to 4; ITEM only supplies the generic
    ''' title word.
    ''' </summary>
    ITEM = 0
    [CLASS] = 1
    ROOM = 2
    LESSON = 3
    TEACHER = 4
End Enum
