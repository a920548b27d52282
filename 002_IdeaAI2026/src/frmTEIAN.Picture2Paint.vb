' Paints the proposal panel Picture2 for the selected day and period, selDD and selHH. A nonzero
' reason code from TeNaARI.iNM either puts a one-line message in the panel through sPicture2Mes,
' or, for some codes in teach mode 2 or 5, builds a push-out list with AIgogo.sOsiMAKE and goes on
' to draw it. The list path draws one of two sources: proposal selNO taken from TeNA when selMO is
' 0, or the TeOSI entries when selMO is 1. It copies the shown entries into TeNaLV and collects
' teacher, lesson, class and room numbers into TenatblV_Kanren for the linked frmTeianV view. It
' then resizes the form to fit the drawn rows, keeping busy True until the panel is rebuilt.
Partial Public Class frmTEIAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads only shared form and module state: selDD, selHH, selMO, selNO, selMAX, selANN, selAnnE
    ''' and the TeNA, TeOSI, TeSU and TeNaARI tables. It writes TeNaLV, TenatblV_Kanren,
    ''' TenatblVCnt, lblTEIAN and the form height. Picture1_Paint, sPicture2Mes, sMesMAKE and
    ''' AIgogo.sOsiMAKE are called on the way, depending on the reason code.
    ''' </summary>
    Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        ' Scratch buffer indexed by level, 0 to 50. While TeNA is scanned, each slot keeps the
        ' latest entry seen at that level. After the scan, the chosen proposal sits in cc(1) to
        ' cc(leveL).
        Dim cc(50) As TeNaOSi.tblTEIAN
        Dim N0 As Integer
        Dim s As Integer
        Dim i As Integer
        Dim m As Integer
        Dim o As Integer
        Dim sx As Integer
        Dim y As Single 'Y座標
        Dim j As Integer
        Dim sakuZ As Integer
        Dim sakuY As Integer
        ' leveL is the depth of the proposal that will be drawn. Level2 is the level of the entry
        ' scanned last, and it rises while one proposal continues.
        Dim leveL As Integer
        Dim Level2 As Integer
        ' On_Renamed is the horizontal unit that every column position is a multiple of.
        ' KF_Renamed is the height of one text row.
        Dim On_Renamed As Single
        Dim KF_Renamed As Single
        Dim xx As Single
        Dim grOSU(100) As Integer
        ' Per-period flag in the selection branch. Only the first member row of a period draws the
        ' consecutive marker and the from/to columns.
        Dim knr As Integer

        ' pwsw starts at the current form height and changes only when a resize is computed below.
        ' The final height assignment is therefore skipped when nothing needs to grow or shrink.
        Dim pwsw As Integer = Me.Height

        ' Turns off any active error handler. Exceptions raised while drawing propagate to the
        ' caller instead of being handled in this method.
        On Error GoTo 0

        ' A day or period of zero means no slot is selected. The method returns before busy is set
        ' and before the panel is cleared, so the previous contents stay on screen.
        If selDD = 0 Or selHH = 0 Then Exit Sub

        ' busy stays True for the whole rebuild. Both exits below, after the message cases and at
        ' the end of the list path, set it back to False.
        busy = True

        '****************************************************************************************
        '*****                提案表示領域（Picture2）のクリア

        Call ClsP(Picture2)

        ' Drawing goes into the bitmap held by Picture2.Image rather than straight to the screen.
        ' The Refresh near the end makes it visible, and g is disposed on both exit paths.
        Dim g As Graphics = Graphics.FromImage(Picture2.Image)

        '****************************************************************************************

        System.Array.Clear(TeNaLV, 0, TeNaLV.Length)

        ' Horizontal unit: 1.2 times the font size in points, divided by the system font height
        ' ratio. Example: a 10 pt font with ratio 1 gives 12, so the teacher column at 21 units
        ' starts at x = 252.
        On_Renamed = Picture2.Font.SizeInPoints * 1.2F / Define.gSngSysFntHRatio
        ' Row height: 1.25 times the point size over the same ratio. Row i (counted from 1) is
        ' drawn at y = (i - 1) * KF_Renamed, so with 10 pt and ratio 1 the third row sits at y =
        ' 25.
        KF_Renamed = Picture2.Font.SizeInPoints * 1.25F / Define.gSngSysFntHRatio

        ' Code 0 means the slot has no restriction. The list is drawn from whatever selMO, selNO
        ' and selANN..selAnnE already hold.
        If TeNaARI.iNM(selDD, selHH) = 0 Then GoTo SKIPGO0

        ' Each case handles one reason code. A code not named in any case leaves the Select with
        ' only the cleared panel, then takes the message-path exit below without drawing a list.
        Select Case TeNaARI.iNM(selDD, selHH)

            ' Codes 10 and 11 only repaint Picture1 and show the message. Selection state such as
            ' selANN and selMO is left unchanged.
            Case 10 '時間指定による、先生の禁制時間です
                Call Picture1_Paint(Picture1)
                MESSTR = "先生の禁制時間です"
                Call sPicture2Mes(MESSTR)

            Case 11 '時間指定による、科目の禁制時間です
                Call Picture1_Paint(Picture1)
                MESSTR = "科目の禁制時間です"
                Call sPicture2Mes(MESSTR)

            Case 20 '移動する授業と同じ授業が既にここに配置されている
                ' In teach mode 2 or 5 this code does not refuse the move. It builds a push-out
                ' list for the slot with sOsiMAKE, starting from selANN reset to 0. selMO = 1
                ' makes the list path draw TeOSI instead of a TeNA proposal. With selNO = 0 and
                ' selMAX = 1, the "more proposals" resize check in that branch (which needs selMAX
                ' > 1) does not fire.
                If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                    selANN = 0 : selAnnE = 0 : selMO = 1
                    Call AIgogo.sOsiMAKE(TEACHTeNA, selDD, selHH, selANN)
                    selNO = 0 : selMAX = 1 '提案６はTeNaの概念に入らない
                    Call Picture1_Paint(Picture1)
                    GoTo SKIPGO0
                Else
                    ' In other modes the move is refused. selMO is set to 1 and sMesMAKE is called
                    ' with False, but no list is drawn in this paint.
                    MESSTR = "他の授業があり、この授業を振替できません"
                    Call sPicture2Mes(MESSTR)
                    selANN = 0
                    selAnnE = 0
                    selMO = 1
                    Call sMesMAKE(TEACHTeNA, False)
                End If

            ' Codes 21 and 25 call sMesMAKE with True. Codes 20, 22, 24 and 27 pass False in their
            ' refusal branches.
            Case 21 '空き教室指定がされているが教室がない
                MESSTR = "使用する教室に空きがありません"
                Call sPicture2Mes(MESSTR)
                selANN = 0
                selAnnE = 0
                selMO = 1
                Call sMesMAKE(TEACHTeNA, True)

            Case 22 '他の授業(禁止)がある

                ' Same handling as code 20: push-out list in teach mode 2 or 5, refusal message
                ' otherwise.
                If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                    selANN = 0 : selAnnE = 0 : selMO = 1
                    Call AIgogo.sOsiMAKE(TEACHTeNA, selDD, selHH, selANN)
                    selNO = 0 : selMAX = 1 '提案６はTeNaの概念に入らない
                    Call Picture1_Paint(Picture1)
                    GoTo SKIPGO0
                Else
                    MESSTR = "他の授業があり、この授業を振替できません"
                    Call sPicture2Mes(MESSTR)
                    selANN = 0
                    selAnnE = 0
                    selMO = 1
                    Call sMesMAKE(TEACHTeNA, False)
                End If

            Case 24 '他の授業がある

                ' Same handling as codes 20 and 22.
                If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                    selANN = 0 : selAnnE = 0 : selMO = 1
                    Call AIgogo.sOsiMAKE(TEACHTeNA, selDD, selHH, selANN)
                    selNO = 0 : selMAX = 1 '提案６はTeNaの概念に入らない
                    Call Picture1_Paint(Picture1)
                    GoTo SKIPGO0
                Else
                    MESSTR = "他の授業があり、この授業を振替できません"
                    Call sPicture2Mes(MESSTR)
                    selANN = 0
                    selAnnE = 0
                    selMO = 1
                    Call sMesMAKE(TEACHTeNA, False)
                End If

            Case 27 '選択授業があるなら

                ' Like codes 20, 22 and 24, except the push-out list is also gated on gintOSIDASI
                ' being 0. When gintOSIDASI is nonzero, the refusal message is shown even in mode
                ' 2 or 5.
                If (TeachTeNaMode = 2 Or TeachTeNaMode = 5) And gintOSIDASI = 0 Then
                    selANN = 0 : selAnnE = 0 : selMO = 1
                    Call AIgogo.sOsiMAKE(TEACHTeNA, selDD, selHH, selANN)
                    selNO = 0 : selMAX = 1 '提案６はTeNaの概念に入らない
                    Call Picture1_Paint(Picture1)
                    GoTo SKIPGO0
                Else
                    MESSTR = "選択授業があります"
                    Call sPicture2Mes(MESSTR)
                    selANN = 0
                    selAnnE = 0
                    selMO = 1
                    Call sMesMAKE(TEACHTeNA, False)
                End If

            Case 25 '確定授業があるなら

                ' Code 25 has no mode check. It always shows the message and calls sMesMAKE with
                ' True.
                MESSTR = "確定授業があります"
                Call sPicture2Mes(MESSTR)
                selANN = 0
                selAnnE = 0
                selMO = 1
                Call sMesMAKE(TEACHTeNA, True)

            Case 30 '同じ授業が、既にここに配置されている
                ' From here on, each code except 31 just repaints Picture1 and shows its message.
                ' selANN, selAnnE and selMO keep their previous values.
                Call Picture1_Paint(Picture1)

                MESSTR = "すでに同じ授業がこの日にあります"
                Call sPicture2Mes(MESSTR)

            Case 31 '同じ日に出来ない科目がある場合で時間指定がされているので
                Call Picture1_Paint(Picture1)

                MESSTR = "同じ日に授業できない科目があるで指定された科目があります"
                Call sPicture2Mes(MESSTR)
                selANN = 0
                selAnnE = 0
                selMO = 1
                ' Code 31 resets the selection like the refusal cases, but calls sMesMAKEabc
                ' instead of sMesMAKE.
                Call sMesMAKEabc(TEACHTeNA)

            Case 32 '該当科目の１週間、または１日あたりの時数制限により配置出来ません
                Call Picture1_Paint(Picture1)

                MESSTR = "指定された授業時数の制限を越えます"
                Call sPicture2Mes(MESSTR)

            Case 33 '連続する時数の制限を越えるため配置できません
                Call Picture1_Paint(Picture1)

                MESSTR = "指定された連続する授業時数の制限を越えます"
                Call sPicture2Mes(MESSTR)

            Case 34 '帯(スライド)指定で指定された授業間隔が確保できません
                Call Picture1_Paint(Picture1)

                MESSTR = "帯(スライド)指定で指定された授業間隔が確保できません"
                Call sPicture2Mes(MESSTR)

            Case 35 'オプションで指定された１日の空き時間が確保できません
                Call Picture1_Paint(Picture1)

                MESSTR = "オプションで指定された１日の空き時間が確保できません"
                Call sPicture2Mes(MESSTR)

            Case 36 'この科目はこの日に2時間配置済み
                Call Picture1_Paint(Picture1)

                MESSTR = "この科目はこの日に２時間配置済みです"
                ' From this case on, the text is passed as a literal as well as stored in MESSTR.
                ' Both copies are identical, so an edit must change both to keep MESSTR in step
                ' with what is shown.
                Call sPicture2Mes("この科目はこの日に２時間配置済みです")

            Case 37 '基準日設定で配置不可

                Call Picture1_Paint(Picture1)

                MESSTR = "この科目は１日以上の間隔を確保するためここには配置出来ません"
                Call sPicture2Mes("この科目は１日以上の間隔を確保するためここには配置出来ません")

            Case 38 'クラス連続基準時数で配置不可

                Call Picture1_Paint(Picture1)

                MESSTR = "同じクラスの授業が連続するためここには配置出来ません"
                Call sPicture2Mes("同じクラスの授業が連続するためここには配置出来ません")

            Case 39 '同日同クラスで配置不可

                Call Picture1_Paint(Picture1)

                MESSTR = "この日に同じクラスの授業があるためここには配置できません"
                Call sPicture2Mes("この日に同じクラスの授業があるためここには配置できません")

            Case 40 '２単位のうち一つは午前だけに配置するという設定の科目は午前に配置しなければならない

                Call Picture1_Paint(Picture1)

                MESSTR = "二単位のうち一つは午前に配置しなければなりません"
                Call sPicture2Mes("二単位のうち一つは午前に配置しなければなりません")

            Case 42 '教科の時数制限で該当教科内の時数制限により配置出来ない場合
                Call Picture1_Paint(Picture1)

                MESSTR = "同じ教科の授業が連続するのでここには配置できません"
                Call sPicture2Mes("同じ教科の授業が連続するのでここには配置できません")

            Case 43 '教科の時数制限で連続する複数の授業より抽出した授業内容に該当しない教科が含まれる場合
                Call Picture1_Paint(Picture1)

                MESSTR = "違う学年の授業が連続するのでここには配置できません"
                Call sPicture2Mes("違う学年の授業が連続するのでここには配置できません")

            Case 44 '2時間以上連続する授業が配置の時間より昼休みをまたぐため、該当配置にここは出来ません
                Call Picture1_Paint(Picture1)

                MESSTR = "連続授業が昼休みをまたぐためここには配置できません"
                Call sPicture2Mes("連続授業が昼休みをまたぐためここには配置できません")

            Case 45 '連続設定によるレベル２の場合で同じレベル2の授業があった場合
                Call Picture1_Paint(Picture1)

                MESSTR = "違う学校区分の授業が連続するのでここには配置できません"
                Call sPicture2Mes("違う学校区分の授業が連続するのでここには配置できません")

            Case 47 '直後に配置ができない(手動ALL　で手動入力していない場合
                Call Picture1_Paint(Picture1)

                MESSTR = "クラスで直後に授業できない科目があるのでここには配置できません"
                Call sPicture2Mes("クラスで直後に授業できない科目があるのでここには配置できません")

            Case 49 '先生間の直後での禁止 20110207
                Call Picture1_Paint(Picture1)

                MESSTR = "先生で直後に授業できない科目があるのでここには配置できません"
                Call sPicture2Mes("先生で直後に授業できない科目があるのでここには配置できません")

            Case 46 '教室制限で学校区分が連続する事により配置できない場合

                Call Picture1_Paint(Picture1)

                MESSTR = "教室で違う学校区分が連続するためこの時間には配置できません"
                Call sPicture2Mes("教室で違う学校区分が連続するためこの時間には配置できません")

            Case 50 '教室制限で学年が連続する事により配置できない場合
                Call Picture1_Paint(Picture1)

                MESSTR = "教室で違う学年が連続するためこの時間には配置できません"
                Call sPicture2Mes("教室で違う学年が連続するためこの時間には配置できません")

            Case 55 '教室制限で同じ日に駒入れできない学校区分かつ同一時間の場合の禁止
                Call Picture1_Paint(Picture1)

                MESSTR = "教室で同じ時間に駒入れできない学校区分のためこの時間には配置できません"
                Call sPicture2Mes("教室で同じ時間に駒入れできない学校区分のためこの時間には配置できません")

            Case 56 '教室制限で同じ日に駒入れできない学年かつ同一時間の場合の禁止
                Call Picture1_Paint(Picture1)

                MESSTR = "教室で同じ時間に駒入れできない学年のためこの時間には配置できません"
                Call sPicture2Mes("教室で同じ時間に駒入れできない学年のためこの時間には配置できません")

            Case 62 '振替(移動)

                Call Picture1_Paint(Picture1)

                MESSTR = "もとの授業です"
                Call sPicture2Mes("もとの授業です")

            Case 63 '振替(移動) 2008.03.09 追加
                Call Picture1_Paint(Picture1)

                MESSTR = "もとの授業と同じ授業です"
                Call sPicture2Mes("もとの授業と同じ授業です")

            Case 99 '非選択授業だ 2008.03.10
                Call Picture1_Paint(Picture1)

                MESSTR = "ここには授業が入りません"
                Call sPicture2Mes("ここには授業が入りません")

        End Select

        ' Every reason-code case ends here. No list is drawn, the form is not resized, the linked
        ' view is not updated, and busy is cleared before leaving.
        g.Dispose()
        busy = False
        Exit Sub

' Reached for code 0, and for the codes that built a push-out list above.
SKIPGO0:
        ' selMO = 0 draws proposal number selNO taken from the TeNA range selANN..selAnnE. Any
        ' other value draws the TeOSI list.
        If selMO = 0 Then
            ' Proposals are stored back to back in TeNA as runs of rising levels. A level that
            ' does not rise starts the next proposal. Example: levels 1,2,3,1,2,1 with target 1.
            ' The first run fills cc(1..3), the drop to 1 starts proposal 1 in cc(1..2), and the
            ' next drop ends it with leveL = 2.
            Do
                Level2 = 0
                leveL = 0
                N0 = 0
                'れベルの扱い、０ー１９まで   # 2002/08/22 ワークシートからもどす
                For j = selANN To selAnnE
                    ' A rising level continues the current proposal and stores the entry under its
                    ' own level.
                    If TeNA(j).intLeveL > Level2 Then   'れベル
                        Level2 = TeNA(j).intLeveL
                        cc(Level2) = TeNA(j).Clones
                    Else
                        ' A level that does not rise ends the current proposal. If that proposal's
                        ' index N0 equals TeSU(selNO, 0), its depth is kept and the scan stops,
                        ' leaving its entries in cc.
                        If N0 = TeSU(selNO, 0) Then
                            leveL = Level2
                            Exit For
                        End If
                        ' Otherwise the next proposal begins. Its entries overwrite cc starting
                        ' from its first level.
                        N0 = N0 + 1
                        Level2 = TeNA(j).intLeveL
                        cc(Level2) = TeNA(j).Clones
                    End If
                Next
                ' When the target proposal is the last one, the scan ends without Exit For and N0
                ' already equals the target, so the loop exits and leveL is taken from Level2
                ' below. When the target index lies past the last proposal, N0 stays smaller,
                ' selNO falls back to 0, and the scan repeats with TeSU(0, 0).
                If N0 >= TeSU(selNO, 0) Then
                    Exit Do
                Else
                    selNO = 0
                End If
            Loop

            If leveL = 0 Then leveL = Level2

            ' The linked-value table is refilled from index 1 on each paint. The counter is raised
            ' before every store.
            TenatblVCnt = 0

            ' Shows the proposal position counted from 1. Example: selNO = 2 and selMAX = 4 give
            ' "3/5".
            lblTEIAN.Text = (1 + selNO) & "/" & (1 + selMAX)
            i = 0
            ' Element 0 carries the number of levels shown. Elements 1 to leveL receive copies of
            ' the drawn entries.
            TeNaLV(0).intNum = leveL

            For j = 1 To leveL
                TeNaLV(j) = cc(j).Clones
                ' intSJ = 1 is an ordinary lesson, drawn as one row per consecutive period. intSJ
                ' = 2 is a selection group, drawn as one row per taking-part member per period.
                ' Other values draw nothing but are still copied into TeNaLV.
                If cc(j).intSJ = 1 Then '授業の場合
                    i = i + 1 'Ｙ座標管理
                    xx = 0
                    y = (i - 1) * KF_Renamed

                    Picture2.ForeColor = System.Drawing.Color.Black
                    sakuZ = cc(j).intNum
                    ' The entry number is zero-padded to three digits: j = 7 prints "007: ".
                    GRPDrawstring(String.Format("{0:000}: ", j), g, Picture2.Font, Picture2.ForeColor, xx, y)

                    ' Colouring only applies when gintTEIANColor is 1. gintJColorFlg then picks
                    ' the colour of the class (1), room (2), lesson (3) or teacher (4) of the
                    ' lesson's first CRLT element; any other value gives black.
                    If gintTEIANColor = 1 Then
                        Select Case gintJColorFlg
                            Case 0
                                Picture2.ForeColor = System.Drawing.Color.Black
                            Case 1
                                Picture2.ForeColor = ColorTranslator.FromOle(Class_Renamed(JUGYO(sakuZ).CRLT(0).intC).lngColor)
                            Case 2
                                Picture2.ForeColor = ColorTranslator.FromOle(Room(JUGYO(sakuZ).CRLT(0).intR).lngColor)
                            Case 3
                                Picture2.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(sakuZ).CRLT(0).intL).lngColor)
                            Case 4
                                Picture2.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(sakuZ).CRLT(0).intT).lngColor)
                            Case Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                        End Select

                    End If

                    xx = On_Renamed * 2
                    ' Writes the lesson name, fitted by fSTRNW to width 5, at two units in.
                    Call GRPDrawstring(MainAndSub.fSTRNW(JUGYO(sakuZ).strName, 5), g, Picture2.Font, Picture2.ForeColor, xx, y)

                    ' One row per consecutive period. Row s of this lesson lies at (i + s - 2) *
                    ' KF_Renamed, so s = 1 shares the header row. Example: i = 2 and intLEN = 3
                    ' draw at rows 1, 2 and 3 times KF_Renamed.
                    For s = 1 To cc(j).intLEN
                        y = (i + s - 2) * KF_Renamed
                        ' The consecutive marker appears only for lessons longer than one period.
                        ' It is repeated on each of their rows.
                        If cc(j).intLEN > 1 Then
                            xx = On_Renamed * 8
                            If gintTEIANColor = 1 Then
                                Picture2.ForeColor = ColorTranslator.FromOle(RGB(80, 80, 255))
                            End If
                            Call GRPDrawstring("連", g, Picture2.Font, Picture2.ForeColor, xx, y)
                        End If

                        xx = On_Renamed * 9 'TNext
                        ' Source day and period both zero mark an unplaced piece, shown as a label
                        ' instead of a day and hour.
                        If cc(j).intSDD = 0 And cc(j).intSHH = 0 Then
                            If gintTEIANColor = 1 Then
                                Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            GRPDrawstring("＝残駒＝", g, Picture2.Font, Picture2.ForeColor, xx, y)
                            Picture2.ForeColor = System.Drawing.Color.Black
                        Else
                            ' The colour table is used only for indexes 1 to 32. Other indexes,
                            ' and the uncoloured mode, give black.
                            If gintTEIANColor = 1 And (cc(j).intSDD > 0 And cc(j).intSDD < 33) Then
                                Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(cc(j).intSDD))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            xx = On_Renamed * 10
                            GRPDrawstring(MainAndSub.fSTRNW(gstrDay(cc(j).intSDD), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)

                            If gintTEIANColor = 1 And (cc(j).intSHH > 0 And cc(j).intSHH < 33) Then
                                Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(cc(j).intSHH))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            xx = On_Renamed * 12.5F
                            ' The hour moves down with each row: source period 3 on row s = 2
                            ' shows gstrHour(4).
                            GRPDrawstring(MainAndSub.fSTRNW(gstrHour(cc(j).intSHH + s - 1), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        xx = On_Renamed * 14 'TNext
                        Call GRPDrawstring(" → ", g, Picture2.Font, Picture2.ForeColor, xx, y)
                        xx = On_Renamed * 16.5F
                        ' The destination side follows the same rules as the source: a zero day
                        ' and period show the unplaced label, otherwise day and hour come from
                        ' intDDD and intDHH + s - 1.
                        If cc(j).intDDD = 0 And cc(j).intDHH = 0 Then
                            If gintTEIANColor = 1 Then
                                Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            GRPDrawstring("＝残駒＝", g, Picture2.Font, Picture2.ForeColor, xx, y)
                        Else
                            If gintTEIANColor = 1 And (cc(j).intDDD > 0 And cc(j).intDDD < 33) Then
                                Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(cc(j).intDDD))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If

                            xx = On_Renamed * 17.5F
                            Call GRPDrawstring(MainAndSub.fSTRNW(gstrDay(cc(j).intDDD), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                            xx = On_Renamed * 20
                            If gintTEIANColor = 1 And (cc(j).intDHH > 0 And cc(j).intDHH < 33) Then
                                Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(cc(j).intDHH))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            Call GRPDrawstring(MainAndSub.fSTRNW(gstrHour(cc(j).intDHH + s - 1), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                        End If
                        '連動値の登録

                        Call TeNatblReDim(TenatblVCnt + 5)

                        ' TeNatblReDim is called just before this with the current count plus 5.
                        ' That covers the at most four entries stored per row: teacher, lesson,
                        ' class and room.
                        xx = On_Renamed * 21 'TNext
                        If gintTColorFlg = 1 And gintTEIANColor = 1 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(sakuZ).CRLT(0).intT).lngColor)
                        Else
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        Call GRPDrawstring("　" & MainAndSub.fSTRNW(Teach(JUGYO(sakuZ).CRLT(0).intT).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)

                        ' Kind 4 records a teacher and is stored only for a nonzero teacher
                        ' number. Kinds 3 (lesson) and 1 (class) are always stored; kind 2 (room)
                        ' only for a nonzero room.
                        If JUGYO(sakuZ).CRLT(0).intT > 0 Then
                            TenatblVCnt = TenatblVCnt + 1
                            TenatblV_Kanren(TenatblVCnt).crltVkind = 4
                            TenatblV_Kanren(TenatblVCnt).crltNumV = JUGYO(sakuZ).CRLT(0).intT
                        End If

                        xx = On_Renamed * 26
                        If gintLColorFlg = 1 And gintTEIANColor = 1 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(sakuZ).CRLT(0).intL).lngColor)
                        Else
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        Call GRPDrawstring("　" & MainAndSub.fSTRNW(Lesson(JUGYO(sakuZ).CRLT(0).intL).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                        ' The lesson number is recorded even when it is zero, unlike the teacher
                        ' and room numbers.
                        TenatblVCnt = TenatblVCnt + 1
                        TenatblV_Kanren(TenatblVCnt).crltVkind = 3
                        TenatblV_Kanren(TenatblVCnt).crltNumV = JUGYO(sakuZ).CRLT(0).intL

                        xx = On_Renamed * 32
                        If gintCColorFlg = 1 And gintTEIANColor = 1 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(Class_Renamed(JUGYO(sakuZ).CRLT(0).intC).lngColor)
                        Else
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        Call GRPDrawstring("　" & MainAndSub.fSTRNW(Class_Renamed(JUGYO(sakuZ).CRLT(0).intC).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                        TenatblVCnt = TenatblVCnt + 1
                        TenatblV_Kanren(TenatblVCnt).crltVkind = 1
                        TenatblV_Kanren(TenatblVCnt).crltNumV = JUGYO(sakuZ).CRLT(0).intC

                        xx = On_Renamed * 36
                        If gintRColorFlg = 1 And gintTEIANColor = 1 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(Room(JUGYO(sakuZ).CRLT(0).intR).lngColor)
                        Else
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        Call GRPDrawstring("　" & MainAndSub.fSTRNW(Room(JUGYO(sakuZ).CRLT(0).intR).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                        ' The room is recorded only when its number is nonzero, like the teacher.
                        If JUGYO(sakuZ).CRLT(0).intR > 0 Then
                            TenatblVCnt = TenatblVCnt + 1
                            TenatblV_Kanren(TenatblVCnt).crltVkind = 2
                            TenatblV_Kanren(TenatblVCnt).crltNumV = JUGYO(sakuZ).CRLT(0).intR
                        End If

                    Next
                    ' Moves i past the extra rows of a multi-period lesson. The header row was
                    ' already counted, so intLEN - 1 more are added: i = 2 with intLEN = 3 becomes
                    ' 4.
                    i = i + cc(j).intLEN - 1
                ElseIf cc(j).intSJ = 2 Then '選択授業の場合
                    ' Selection group. sx tracks its label rows: 0 before any row, 1 after the
                    ' number-and-name row, 2 after the "(選択)" tag row. Later member rows leave
                    ' that column empty.
                    sakuY = cc(j).intNum
                    sx = 0
                    For s = 1 To cc(j).intLEN
                        ' m is the character position in each member's jFlg string for this
                        ' period: intKnum = 4 and s = 2 read the fifth character.
                        m = cc(j).intKnum + s - 1

                        knr = 0
                        For o = 1 To Sentaku(sakuY).intCRLTMAX
                            ' A member takes part in this period when its jFlg character at m
                            ' equals the fixed marker. Each such member gets its own row and
                            ' advances i, so no intLEN adjustment follows this branch.
                            If Mid(Sentaku(sakuY).CRLT(o).jFlg, m, 1) = ChrW(&H25CB) Then
                                i = i + 1 'Ｙ座標管理
                                xx = 0
                                y = (i - 1) * KF_Renamed

                                Picture2.ForeColor = System.Drawing.Color.Black
                                ' This test comes before the sx = 0 test. The row that draws the
                                ' header and sets sx to 1 is therefore not tagged as well; the tag
                                ' lands on the next matching row.
                                If sx = 1 Then
                                    xx = On_Renamed * 3
                                    If gintTEIANColor = 1 Then
                                        Picture2.ForeColor = ColorTranslator.FromOle(RGB(200, 100, 0))
                                    End If
                                    GRPDrawstring("(選択)", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    sx = 2
                                End If
                                ' First matching row of the whole group: entry number, then the
                                ' group name in the selection colour when gintSColorFlg and
                                ' gintTEIANColor are both 1.
                                If sx = 0 Then
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                    GRPDrawstring(String.Format("{0:000}: ", j), g, Picture2.Font, Picture2.ForeColor, xx, y)

                                    If gintSColorFlg = 1 And gintTEIANColor = 1 Then
                                        Picture2.ForeColor = ColorTranslator.FromOle(Sentaku(sakuY).lngColor)
                                    Else
                                        Picture2.ForeColor = System.Drawing.Color.Black
                                    End If

                                    xx = On_Renamed * 2
                                    Call GRPDrawstring(MainAndSub.fSTRNW(Sentaku(sakuY).strName, 5), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    sx = 1
                                End If

                                ' Only the first matching member of each period draws the
                                ' consecutive marker and the from/to day and hour. The member rows
                                ' after it show only their own teacher, lesson, class and room.
                                If knr = 0 Then
                                    knr = 1 '合併で要素が複数あってもレベル管理せず、まとめて使用
                                    If cc(j).intLEN > 1 Then
                                        xx = On_Renamed * 8
                                        If gintTEIANColor = 1 Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(RGB(80, 80, 255))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        Call GRPDrawstring("連", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    End If

                                    xx = On_Renamed * 9 'TNext
                                    If cc(j).intSDD = 0 And cc(j).intSHH = 0 Then
                                        If gintTEIANColor = 1 Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        GRPDrawstring("＝残駒＝", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                        Picture2.ForeColor = System.Drawing.Color.Black
                                    Else
                                        If gintTEIANColor = 1 And (cc(j).intSDD > 0 And cc(j).intSDD < 33) Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(cc(j).intSDD))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        xx = On_Renamed * 10
                                        Call GRPDrawstring(MainAndSub.fSTRNW(gstrDay(cc(j).intSDD), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)

                                        If gintTEIANColor = 1 And (cc(j).intSHH > 0 And cc(j).intSHH < 33) Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(cc(j).intSHH))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        xx = On_Renamed * 12.5F
                                        ' As for lessons, the hour shown is the group's source
                                        ' period plus s - 1.
                                        Call GRPDrawstring(MainAndSub.fSTRNW(gstrHour(cc(j).intSHH + s - 1), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                        Picture2.ForeColor = System.Drawing.Color.Black
                                    End If
                                    xx = On_Renamed * 14 'TNext
                                    Call GRPDrawstring(" → ", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    xx = On_Renamed * 16.5F
                                    If cc(j).intDDD = 0 And cc(j).intDHH = 0 Then
                                        If gintTEIANColor = 1 Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        GRPDrawstring("＝残駒＝", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    Else
                                        If gintTEIANColor = 1 And (cc(j).intDDD > 0 And cc(j).intDDD < 33) Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(cc(j).intDDD))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        xx = On_Renamed * 17.5F
                                        Call GRPDrawstring(MainAndSub.fSTRNW(gstrDay(cc(j).intDDD), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)

                                        If gintTEIANColor = 1 And (cc(j).intDHH > 0 And cc(j).intDHH < 33) Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(cc(j).intDHH))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        xx = On_Renamed * 20
                                        Call GRPDrawstring(MainAndSub.fSTRNW(gstrHour(cc(j).intDHH + s - 1), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    End If
                                End If

                                '連動値の登録

                                Call TeNatblReDim(TenatblVCnt + 5)

                                ' Member rows take teacher, lesson, class and room from Sentaku
                                ' CRLT(o), not from JUGYO CRLT(0). Each member therefore records
                                ' its own linked values under the same kind numbers.
                                xx = On_Renamed * 21 'TNext
                                If gintTColorFlg = 1 And gintTEIANColor = 1 Then
                                    Picture2.ForeColor = ColorTranslator.FromOle(Teach(Sentaku(sakuY).CRLT(o).intT).lngColor)
                                Else
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                End If
                                Call GRPDrawstring("　" & MainAndSub.fSTRNW(Teach(Sentaku(sakuY).CRLT(o).intT).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)

                                If Sentaku(sakuY).CRLT(o).intT > 0 Then
                                    TenatblVCnt = TenatblVCnt + 1
                                    TenatblV_Kanren(TenatblVCnt).crltVkind = 4
                                    TenatblV_Kanren(TenatblVCnt).crltNumV = Sentaku(sakuY).CRLT(o).intT
                                End If

                                xx = On_Renamed * 26
                                If gintLColorFlg = 1 And gintTEIANColor = 1 Then
                                    Picture2.ForeColor = ColorTranslator.FromOle(Lesson(Sentaku(sakuY).CRLT(o).intL).lngColor)
                                Else
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                End If
                                Call GRPDrawstring("　" & MainAndSub.fSTRNW(Lesson(Sentaku(sakuY).CRLT(o).intL).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                TenatblVCnt = TenatblVCnt + 1
                                TenatblV_Kanren(TenatblVCnt).crltVkind = 3
                                TenatblV_Kanren(TenatblVCnt).crltNumV = Sentaku(sakuY).CRLT(o).intL

                                xx = On_Renamed * 32
                                If gintCColorFlg = 1 And gintTEIANColor = 1 Then
                                    Picture2.ForeColor = ColorTranslator.FromOle(Class_Renamed(Sentaku(sakuY).CRLT(o).intC).lngColor)
                                Else
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                End If
                                Call GRPDrawstring("　" & MainAndSub.fSTRNW(Class_Renamed(Sentaku(sakuY).CRLT(o).intC).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                TenatblVCnt = TenatblVCnt + 1
                                TenatblV_Kanren(TenatblVCnt).crltVkind = 1
                                TenatblV_Kanren(TenatblVCnt).crltNumV = Sentaku(sakuY).CRLT(o).intC

                                xx = On_Renamed * 36
                                If gintRColorFlg = 1 And gintTEIANColor = 1 Then
                                    Picture2.ForeColor = ColorTranslator.FromOle(Room(Sentaku(sakuY).CRLT(o).intR).lngColor)
                                Else
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                End If
                                Call GRPDrawstring("　" & MainAndSub.fSTRNW(Room(Sentaku(sakuY).CRLT(o).intR).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                If Sentaku(sakuY).CRLT(o).intR > 0 Then
                                    TenatblVCnt = TenatblVCnt + 1
                                    TenatblV_Kanren(TenatblVCnt).crltVkind = 2
                                    TenatblV_Kanren(TenatblVCnt).crltNumV = Sentaku(sakuY).CRLT(o).intR
                                End If
                            End If
                        Next
                    Next
                End If
            Next

            '「次へ」の文字を出力
            If selNO < selMAX And selMAX > 0 Then
                ' The hint row goes directly under the last drawn row, at i * KF_Renamed. It
                ' appears only while selNO is below selMAX, that is, when further proposals exist.
                y = i * KF_Renamed
                xx = 0
                ' When the needed height (i + 1 rows) differs from the panel's client height, pwsw
                ' is set to the form height plus that difference. Example: i = 4, row height 15,
                ' client height 60, form height 400 give 400 + 75 - 60 = 415.
                If (i + 1) * KF_Renamed <> Picture2.ClientSize.Height Then
                    pwsw = Me.Height + KF_Renamed * (i + 1) - Picture2.ClientSize.Height
                    Picture2.Height = Me.Height - 208 / gSngSysFntHRatio
                End If
                ' The hint uses whatever ForeColor the last drawn cell left set.
                GRPDrawstring("　[次提案]ボタンで次の提案を表示します", g, Picture2.Font, Picture2.ForeColor, xx, y)
            End If
        Else
            '禁止動作を出力
            TenatblVCnt = 0
            ' The push-out list is always shown as a single proposal.
            lblTEIAN.Text = "1/1"
            i = 0
            ' Element 0 again carries the count, here TeOSIMAX, for the entries copied into
            ' TeNaLV.
            TeNaLV(0).intNum = TeOSIMAX

            For j = 1 To TeOSIMAX
                TeNaLV(j) = TeOSI(j).Clones
                If TeOSI(j).intSJ = 1 Then '授業の場合
                    i = i + 1
                    xx = 0
                    y = (i - 1) * KF_Renamed

                    Picture2.ForeColor = System.Drawing.Color.Black
                    sakuZ = TeOSI(j).intNum
                    ' In this branch the number and lesson name are drawn as one black string at x
                    ' = 0. gintJColorFlg is not applied.
                    GRPDrawstring(String.Format("{0:000}: ", j) & MainAndSub.fSTRNW(JUGYO(sakuZ).strName, 5), g, Picture2.Font, Picture2.ForeColor, xx, y)

                    For s = 1 To TeOSI(j).intLEN
                        y = (i + s - 2) * KF_Renamed
                        If TeOSI(j).intLEN > 1 Then
                            xx = On_Renamed * 8
                            If gintTEIANColor = 1 Then
                                Picture2.ForeColor = ColorTranslator.FromOle(RGB(80, 80, 255))
                            End If
                            Call GRPDrawstring("連", g, Picture2.Font, Picture2.ForeColor, xx, y)
                        End If

                        xx = On_Renamed * 9 'TNext
                        If TeOSI(j).intSDD = 0 And TeOSI(j).intSHH = 0 Then
                            If gintTEIANColor = 1 Then
                                Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            GRPDrawstring("＝残駒＝", g, Picture2.Font, Picture2.ForeColor, xx, y)
                            Picture2.ForeColor = System.Drawing.Color.Black
                        Else
                            If gintTEIANColor = 1 And (TeOSI(j).intSDD > 0 And TeOSI(j).intSDD < 33) Then
                                Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(j).intSDD))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            xx = On_Renamed * 10
                            GRPDrawstring(MainAndSub.fSTRNW(gstrDay(TeOSI(j).intSDD), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)

                            If gintTEIANColor = 1 And (TeOSI(j).intSHH > 0 And TeOSI(j).intSHH < 33) Then
                                Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(j).intSHH))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            xx = On_Renamed * 12.5F
                            GRPDrawstring(MainAndSub.fSTRNW(gstrHour(TeOSI(j).intSHH + s - 1), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        xx = On_Renamed * 14 'TNext
                        GRPDrawstring(" → ", g, Picture2.Font, Picture2.ForeColor, xx, y)
                        xx = On_Renamed * 16.5F
                        If TeOSI(j).intDDD = 0 And TeOSI(j).intDHH = 0 Then
                            If gintTEIANColor = 1 Then
                                Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            GRPDrawstring("＝残駒＝", g, Picture2.Font, Picture2.ForeColor, xx, y)
                        Else
                            If gintTEIANColor = 1 And (TeOSI(j).intDDD > 0 And TeOSI(j).intDDD < 33) Then
                                Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(j).intDDD))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If

                            xx = On_Renamed * 17.5F
                            GRPDrawstring(MainAndSub.fSTRNW(gstrDay(TeOSI(j).intDDD), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                            xx = On_Renamed * 20
                            If gintTEIANColor = 1 And (TeOSI(j).intDHH > 0 And TeOSI(j).intDHH < 33) Then
                                Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(j).intDHH))
                            Else
                                Picture2.ForeColor = System.Drawing.Color.Black
                            End If
                            GRPDrawstring(MainAndSub.fSTRNW(gstrHour(TeOSI(j).intDHH + s - 1), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                        End If

                        '連動値の登録

                        Call TeNatblReDim(TenatblVCnt + 5)

                        xx = On_Renamed * 21 'TNext
                        If gintTColorFlg = 1 And gintTEIANColor = 1 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(sakuZ).CRLT(0).intT).lngColor)
                        Else
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        Call GRPDrawstring("　" & MainAndSub.fSTRNW(Teach(JUGYO(sakuZ).CRLT(0).intT).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)

                        If JUGYO(sakuZ).CRLT(0).intT > 0 Then
                            TenatblVCnt = TenatblVCnt + 1
                            TenatblV_Kanren(TenatblVCnt).crltVkind = 4
                            TenatblV_Kanren(TenatblVCnt).crltNumV = JUGYO(sakuZ).CRLT(0).intT
                        End If

                        xx = On_Renamed * 26
                        If gintLColorFlg = 1 And gintTEIANColor = 1 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(sakuZ).CRLT(0).intL).lngColor)
                        Else
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        Call GRPDrawstring("　" & MainAndSub.fSTRNW(Lesson(JUGYO(sakuZ).CRLT(0).intL).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)

                        TenatblVCnt = TenatblVCnt + 1
                        TenatblV_Kanren(TenatblVCnt).crltVkind = 3
                        TenatblV_Kanren(TenatblVCnt).crltNumV = JUGYO(sakuZ).CRLT(0).intL

                        xx = On_Renamed * 32
                        If gintCColorFlg = 1 And gintTEIANColor = 1 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(Class_Renamed(JUGYO(sakuZ).CRLT(0).intC).lngColor)
                        Else
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        Call GRPDrawstring("　" & MainAndSub.fSTRNW(Class_Renamed(JUGYO(sakuZ).CRLT(0).intC).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                        TenatblVCnt = TenatblVCnt + 1
                        TenatblV_Kanren(TenatblVCnt).crltVkind = 1
                        TenatblV_Kanren(TenatblVCnt).crltNumV = JUGYO(sakuZ).CRLT(0).intC

                        xx = On_Renamed * 36
                        If gintRColorFlg = 1 And gintTEIANColor = 1 Then
                            Picture2.ForeColor = ColorTranslator.FromOle(Room(JUGYO(sakuZ).CRLT(0).intR).lngColor)
                        Else
                            Picture2.ForeColor = System.Drawing.Color.Black
                        End If
                        Call GRPDrawstring("　" & MainAndSub.fSTRNW(Room(JUGYO(sakuZ).CRLT(0).intR).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                        If JUGYO(sakuZ).CRLT(0).intR > 0 Then
                            TenatblVCnt = TenatblVCnt + 1
                            TenatblV_Kanren(TenatblVCnt).crltVkind = 2
                            TenatblV_Kanren(TenatblVCnt).crltNumV = JUGYO(sakuZ).CRLT(0).intR
                        End If

                    Next
                    i = i + TeOSI(j).intLEN - 1

                ElseIf TeOSI(j).intSJ = 2 Then '選択授業の場合
                    ' The push-out branch offsets into jFlg from intJnum, where the proposal
                    ' branch uses intKnum. Otherwise the selection rows are drawn the same way.
                    sakuY = TeOSI(j).intNum
                    sx = 0
                    For s = 1 To TeOSI(j).intLEN
                        m = TeOSI(j).intJnum + s - 1

                        knr = 0
                        For o = 1 To Sentaku(sakuY).intCRLTMAX
                            If Mid(Sentaku(sakuY).CRLT(o).jFlg, m, 1) = ChrW(&H25CB) Then
                                i = i + 1
                                xx = 0
                                y = (i - 1) * KF_Renamed

                                Picture2.ForeColor = System.Drawing.Color.Black
                                If sx = 1 Then
                                    xx = On_Renamed * 3
                                    If gintTEIANColor = 1 Then
                                        Picture2.ForeColor = ColorTranslator.FromOle(RGB(200, 100, 0))
                                    End If
                                    Call GRPDrawstring("(選択)", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    sx = 2
                                End If
                                If sx = 0 Then
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                    Call GRPDrawstring(String.Format("{0:000}: ", j), g, Picture2.Font, Picture2.ForeColor, xx, y)

                                    If gintSColorFlg = 1 And gintTEIANColor = 1 Then
                                        Picture2.ForeColor = ColorTranslator.FromOle(Sentaku(sakuY).lngColor)
                                    Else
                                        Picture2.ForeColor = System.Drawing.Color.Black
                                    End If
                                    xx = On_Renamed * 2
                                    Call GRPDrawstring(MainAndSub.fSTRNW(Sentaku(sakuY).strName, 5), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    sx = 1
                                End If

                                If knr = 0 Then
                                    knr = 1 '合併で要素が複数あってもレベル管理せず、まとめて使用
                                    If TeOSI(j).intLEN > 1 Then
                                        xx = On_Renamed * 8
                                        If gintTEIANColor = 1 Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(RGB(80, 80, 255))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        Call GRPDrawstring("連", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    End If

                                    xx = On_Renamed * 9 'TNext
                                    If TeOSI(j).intSDD = 0 And TeOSI(j).intSHH = 0 Then
                                        If gintTEIANColor = 1 Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        GRPDrawstring("＝残駒＝", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                        Picture2.ForeColor = System.Drawing.Color.Black
                                    Else
                                        If gintTEIANColor = 1 And (TeOSI(j).intSDD > 0 And TeOSI(j).intSDD < 33) Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(j).intSDD))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        xx = On_Renamed * 10
                                        Call GRPDrawstring(MainAndSub.fSTRNW(gstrDay(TeOSI(j).intSDD), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)

                                        If gintTEIANColor = 1 And (TeOSI(j).intSHH > 0 And TeOSI(j).intSHH < 33) Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(j).intSHH))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        xx = On_Renamed * 12.5F
                                        Call GRPDrawstring(MainAndSub.fSTRNW(gstrHour(TeOSI(j).intSHH + s - 1), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                        Picture2.ForeColor = System.Drawing.Color.Black
                                    End If
                                    xx = On_Renamed * 14 'TNext
                                    Call GRPDrawstring(" → ", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    xx = On_Renamed * 16.5F
                                    If TeOSI(j).intDDD = 0 And TeOSI(j).intDHH = 0 Then
                                        If gintTEIANColor = 1 Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(RGB(255, 80, 0))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        GRPDrawstring("＝残駒＝", g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    Else
                                        If gintTEIANColor = 1 And (TeOSI(j).intDDD > 0 And TeOSI(j).intDDD < 33) Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(j).intDDD))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        xx = On_Renamed * 17.5F
                                        Call GRPDrawstring(MainAndSub.fSTRNW(gstrDay(TeOSI(j).intDDD), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)

                                        If gintTEIANColor = 1 And (TeOSI(j).intDHH > 0 And TeOSI(j).intDHH < 33) Then
                                            Picture2.ForeColor = ColorTranslator.FromOle(glngColorTBL(TeOSI(j).intDHH))
                                        Else
                                            Picture2.ForeColor = System.Drawing.Color.Black
                                        End If
                                        xx = On_Renamed * 20
                                        Call GRPDrawstring(MainAndSub.fSTRNW(gstrHour(TeOSI(j).intDHH + s - 1), 2), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                    End If
                                End If

                                '連動値の登録

                                Call TeNatblReDim(TenatblVCnt + 5)

                                xx = On_Renamed * 21 'TNext
                                If gintTColorFlg = 1 And gintTEIANColor = 1 Then
                                    Picture2.ForeColor = ColorTranslator.FromOle(Teach(Sentaku(sakuY).CRLT(o).intT).lngColor)
                                Else
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                End If
                                Call GRPDrawstring("　" & MainAndSub.fSTRNW(Teach(Sentaku(sakuY).CRLT(o).intT).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)

                                If Sentaku(sakuY).CRLT(o).intT > 0 Then
                                    TenatblVCnt = TenatblVCnt + 1
                                    TenatblV_Kanren(TenatblVCnt).crltVkind = 4
                                    TenatblV_Kanren(TenatblVCnt).crltNumV = Sentaku(sakuY).CRLT(o).intT
                                End If

                                xx = On_Renamed * 26
                                If gintLColorFlg = 1 And gintTEIANColor = 1 Then
                                    Picture2.ForeColor = ColorTranslator.FromOle(Lesson(Sentaku(sakuY).CRLT(o).intL).lngColor)
                                Else
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                End If
                                Call GRPDrawstring("　" & MainAndSub.fSTRNW(Lesson(Sentaku(sakuY).CRLT(o).intL).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                TenatblVCnt = TenatblVCnt + 1
                                TenatblV_Kanren(TenatblVCnt).crltVkind = 3
                                TenatblV_Kanren(TenatblVCnt).crltNumV = Sentaku(sakuY).CRLT(o).intL

                                xx = On_Renamed * 32
                                If gintCColorFlg = 1 And gintTEIANColor = 1 Then
                                    Picture2.ForeColor = ColorTranslator.FromOle(Class_Renamed(Sentaku(sakuY).CRLT(o).intC).lngColor)
                                Else
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                End If
                                Call GRPDrawstring("　" & MainAndSub.fSTRNW(Class_Renamed(Sentaku(sakuY).CRLT(o).intC).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                TenatblVCnt = TenatblVCnt + 1
                                TenatblV_Kanren(TenatblVCnt).crltVkind = 1
                                TenatblV_Kanren(TenatblVCnt).crltNumV = Sentaku(sakuY).CRLT(o).intC

                                xx = On_Renamed * 36 'TNext
                                If gintRColorFlg = 1 And gintTEIANColor = 1 Then
                                    Picture2.ForeColor = ColorTranslator.FromOle(Room(Sentaku(sakuY).CRLT(o).intR).lngColor)
                                Else
                                    Picture2.ForeColor = System.Drawing.Color.Black
                                End If
                                Call GRPDrawstring("　" & MainAndSub.fSTRNW(Room(Sentaku(sakuY).CRLT(o).intR).strName, 4), g, Picture2.Font, Picture2.ForeColor, xx, y)
                                If Sentaku(sakuY).CRLT(o).intR > 0 Then
                                    TenatblVCnt = TenatblVCnt + 1
                                    TenatblV_Kanren(TenatblVCnt).crltVkind = 2
                                    TenatblV_Kanren(TenatblVCnt).crltNumV = Sentaku(sakuY).CRLT(o).intR
                                End If
                            End If
                        Next
                    Next
                End If
            Next
            ' Here the condition needs selMAX above 1, and no hint text is drawn; only the resize
            ' check runs.
            If selNO < selMAX And selMAX > 1 Then
                y = i * KF_Renamed
                xx = 0
                If (i + 1) * KF_Renamed <> Picture2.ClientSize.Height Then
                    pwsw = Me.Height + KF_Renamed * (i + 1) - Picture2.ClientSize.Height
                    Picture2.Height = Me.Height - 208 / gSngSysFntHRatio
                End If
            End If
        End If

        ' Runs after either branch with the final row count i. The form's target height is
        ' recomputed even when a branch above already did so.
        If (i + 1) * KF_Renamed <> Picture2.ClientSize.Height Then
            pwsw = Me.Height + KF_Renamed * (i + 1) - Picture2.ClientSize.Height
            Picture2.Height = Me.Height - 208 / gSngSysFntHRatio
        End If
        ' The linked view is updated only when gintTEIANV is 1 and there is either a proposal
        ' range (selAnnE above 0) or a push-out list.
        If gintTEIANV = 1 And (selAnnE > 0 Or selMO = 1) Then

            ' Called after TenatblV_Kanren and TenatblVCnt have been filled for this paint.
            Call sTenatblV()


            ' The view is shown if hidden, then repainted directly so it reflects the values just
            ' collected.
            If frmTeianV.Instance.Visible = False Then
                frmTeianV.Instance.Show()
            End If
            frmTeianV.Instance.frmTeianV_Paint(frmTeianV.Instance)
            Call sCom7Enabled(True)

        End If


        ' Repaints Picture2 so the bitmap drawn through g appears on screen.
        Picture2.Refresh()


        ' CallFromP2 is True only for the duration of the height assignment. Any handler the
        ' height change runs sees it set.
        If Me.Height <> pwsw Then
            CallFromP2 = True
            Me.Height = pwsw
            CallFromP2 = False
        End If
        ' busy is cleared at the end of the list-drawing path.
        g.Dispose()
        ' Clears busy at the end of the list path, matching the clear on the message path.
        busy = False

    End Sub

End Class
