' Handles the context-menu commands for three lists kept in shared arrays: classrooms (Room,
' paired with InRoom2020), the rows of one selection group (Sentaku(popSENNO)), and the selection
' groups themselves (Sentaku). It also has a copy step for Teach. Every handler that changes data
' bumps TesuCNT and ItteCount, sets gintUpdateFlg to 1, and calls sItteR or sItteS on the slots it
' touches before they are overwritten. It then shifts entries to open or close a gap and adjusts
' gintRoom or gintSJyugyo. Copy and cut keep a clone in a holding field (popROOM, popInROOM,
' PopJUGYOS, popSENTAKUA, popTeach) and set a flag (cutRFLG, cutSFLG, cutSAFLG, cutTFLG) that a
' later insert or paste reads to choose the numbering and which data travel with the item.
' Changing handlers end with sfrmPaintALL, preceded by ReNumRoom, ReNumSJyugyo or sJSSETALL where
' used.
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2
Imports Microsoft.Win32
Imports System.Runtime
Imports System.Management
Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form

    Sub popRCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRCUT.Click

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        popRPASTE.Enabled = True

        ' The clones are taken before On Error is set, so a failure here propagates to the caller
        ' rather than ending at ERR1.
        popROOM = Room(popRINDEX).Clones()
        popInROOM = InRoom2020(popRINDEX).Clones()


        cutRFLG = 1

        ' From here any runtime error jumps to ERR1 and the handler ends without a repaint, even
        ' if the shift has only partly run.
        On Error GoTo ERR1

        ' When the selected room is the last one (popRINDEX equals gintRoom), nothing needs
        ' shifting and only the count drops. Example: gintRoom 5 and popRINDEX 2 copy slots 3, 4,
        ' 5 onto 2, 3, 4 and leave gintRoom at 4, with slot 5 holding a stale copy beyond the
        ' count.
        If popRINDEX < gintRoom Then
            For k As Integer = popRINDEX + 1 To gintRoom
                ' sItteR is called on each slot just before it is overwritten, and on the old last
                ' slot once the loop ends.
                Call sItteR(k - 1)
                Room(k - 1) = Room(k).Clones()
                InRoom2020(k - 1) = InRoom2020(k).Clones()
            Next k
            Call sItteR(gintRoom)

            gintRoom = gintRoom - 1

        Else
            Call sItteR(gintRoom)

            gintRoom = gintRoom - 1

        End If

        popRCUT.Enabled = False
        popRINS.Text = "挿入"


        ' Example: gintRoom drops from 5 to 4 while gcurPoint is 5, so frmRoomA's Command3_Click
        ' is run as though _Command3_1 had been pressed.
        If gcurPoint > gintRoom Then
            Call frmRoomA.Instance.Command3_Click(frmRoomA.Instance._Command3_1, New System.EventArgs())
        End If


        Dim Form As Object
        ' Members are late-bound on Object, so every frmRoomS child must expose frmRoomS_DoubleClick. A
        ' missing member raises an error that ends the handler at ERR1.
        For Each Form In Me.MdiChildren

            If Form.Name = "frmRoomS" Then

                Call Form.frmRoomS_DoubleClick(Form, New System.EventArgs())

            End If

        Next Form

        Call frmRoomA.Instance.frmRoomA_Paint(frmRoomA.Instance)

        Call sfrmPaintALL()

        Exit Sub

ERR1:
    End Sub

    Sub popRDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRDEL.Click
        ' A pending cut is settled first with ReNumRoom. cutRFLG is cleared later, so a following
        ' insert creates a blank room instead of restoring the cut one. popROOM is kept and
        ' popRPASTE stays enabled, so the held room can still be pasted as a copy.
        If cutRFLG = 1 Then ReNumRoom(False)

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        On Error GoTo ERR1

        If popRINDEX < gintRoom Then
            For k As Integer = popRINDEX + 1 To gintRoom
                Call sItteR(k - 1)
                Room(k - 1) = Room(k).Clones()
                InRoom2020(k - 1) = InRoom2020(k).Clones()
            Next k

            Call sItteR(gintRoom)

            gintRoom = gintRoom - 1
        Else


            Call sItteR(gintRoom)

            gintRoom = gintRoom - 1

        End If

        popRCUT.Enabled = True
        popRINS.Text = "新規挿入"
        cutRFLG = 0

        If gcurPoint > gintRoom Then
            Call frmRoomA.Instance.Command3_Click(frmRoomA.Instance._Command3_1, New System.EventArgs())
        End If

        ' Unlike popRCUT, a deletion is followed by ReNumRoom(False) before the repaint.
        Call ReNumRoom(False)

        Call sfrmPaintALL()

        Exit Sub

ERR1:

    End Sub

    Sub popRINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRINS.Click

        On Error GoTo ERR1
        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        ' The count grows first. Both arrays are then resized to upper bound gintRoom + 1, one
        ' slot beyond the count, and sItteR records the new last slot before anything is written
        ' into it.
        Call sItteR(gintRoom + 1)
        gintRoom += 1
        ReDim Preserve Room(gintRoom + 1)

        ReDim Preserve InRoom2020(gintRoom + 1)


        Dim k As Integer

        ' Entries from popRINDEX onward move up by one, copied from the top down so nothing is
        ' overwritten before it has moved. Example: gintRoom going from 5 to 6 with popRINDEX 2
        ' copies 5→6, 4→5, 3→4, 2→3, which frees slot 2 for the new room.
        If popRINDEX < gintRoom Then
            For k = gintRoom To popRINDEX + 1 Step -1
                Call sItteR(k - 1)
                Room(k) = Room(k - 1).Clones()
                InRoom2020(k) = InRoom2020(k - 1).Clones()
            Next
        End If

        ' cutRFLG is 1 after popRCUT (the room goes back with its number and InRoom2020 data) and 2
        ' after popRCOPY (as in paste, a copy numbered with the new count gintRoom, marked "(複写)",
        ' with empty InRoom2020 data). Otherwise a blank classroom is created, numbered gintRoom.
        If cutRFLG <> 0 Then
            Room(popRINDEX) = popROOM.Clones()
            InRoom2020(popRINDEX) = popInROOM.Clones()
            If cutRFLG <> 1 Then
                Room(popRINDEX).intNum = gintRoom
                Room(popRINDEX).strName = Trim(Room(popRINDEX).strName) & "(複写)"
                InRoom2020(popRINDEX) = New TblIN2020(True)
            End If
            cutRFLG = 0

        Else

            ' A blank classroom takes its school flag from GintGakkoFLG and iNM cloned from
            ' gintKihon, with length 1 and every name set to 新規.
            Room(popRINDEX) = New tblClass(True)

            Room(popRINDEX).intNum = gintRoom
            Room(popRINDEX).intSchool = GintGakkoFLG
            Room(popRINDEX).iOPT.iNM = gintKihon.iNM.Clone()
            Room(popRINDEX).intLEN = 1
            Room(popRINDEX).strName = "新規"
            Room(popRINDEX).strName1 = "新規"
            Room(popRINDEX).strName2 = "新規"

            InRoom2020(popRINDEX) = New TblIN2020(True)

        End If

        popRCUT.Enabled = True
        popRINS.Text = "新規挿入"
        cutRFLG = 0

        Call ReNumRoom(False)

        Call sfrmPaintALL()

        Exit Sub

ERR1:


    End Sub

    Sub popROPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popROPEN.Click

        ' Opens the room at gintRNO, not popRINDEX, by replaying a double-click on that picture
        ' box of frmRoomA.
        Call frmRoomA.Instance.Picture1_DoubleClick(frmRoomA.Instance.Picture1(gintRNO), New System.EventArgs())


    End Sub

    Sub popRPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRPASTE.Click

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1


        Call sItteR(popRINDEX)
        ' The target's number is read before the slot is overwritten, so a copy can keep it.
        Dim tempNum As Integer = Room(popRINDEX).intNum

        Room(popRINDEX) = popROOM.Clones()

        ' Unless cutRFLG is 1 (a cut) the target keeps its own number, its name is marked as a
        ' copy, and its InRoom2020 data start empty. After a cut the saved InRoom2020 data move
        ' along with it.
        If cutRFLG <> 1 Then
            Room(popRINDEX).intNum = tempNum
            Room(popRINDEX).strName = Trim(Room(popRINDEX).strName) & "(複写)"
            InRoom2020(popRINDEX) = New TblIN2020(True)

        Else

            InRoom2020(popRINDEX) = popInROOM.Clones()

        End If

        ' popInROOM is emptied after each paste, so only the first paste after a cut carries the
        ' InRoom2020 data. Because cutRFLG also returns to 0, repeating the paste yields copies
        ' that keep the target's number and gain the (複写) mark.
        popInROOM = New TblIN2020(True)

        popRCUT.Enabled = True
        popRINS.Text = "新規挿入"
        cutRFLG = 0

        Call ReNumRoom(False)


        Call sfrmPaintALL()


    End Sub

    Sub popSJCINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJCINS.Click

        '選択合同TTで50行以下の制限を追加

        If Sentaku(popSENNO).intCRLTMAX >= 50 Then
            MessageBox.Show(Instance, "一つの選択合同展開ＴＴ授業に登録できるのは、50明細以下です", "これ以上挿入できません",
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Information)
            Exit Sub
        End If

        If PopJUGYOS Is Nothing OrElse PopJUGYOS.Length = 0 Then
            MessageBox.Show(Instance, "行のデータが格納されていません。基本授業または選択授業で行のコピー操作を行ってください。", "コピーしてください")
            Return
        End If

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        Call sItteS(popSENNO)

        ' Each clipboard row is cloned as it is inserted at MultiJINDEXf, so the inserted rows do
        ' not share objects with PopJUGYOS, which can be inserted again.
        Sentaku(popSENNO).InsertRange(MultiJINDEXf, Array.ConvertAll(PopJUGYOS, Function(wkinside) wkinside.Clones()))

        ' S_PrepareForAI is rerun after every change to a group's rows, before the grid and
        ' displays are refreshed.
        Sentaku(popSENNO).S_PrepareForAI(popSENNO)

        Call frmSJyugyo.Instance.grdSJyu_INS()


        popSJCUT.Enabled = True

        Call sJSSETALL(True)   '引数として自動変換するかどうかを指定

        Call sfrmPaintALL()

    End Sub

    Sub popSJCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJCOPY.Click
        popSJPASTE.Enabled = True
        popSJCINS.Enabled = True

        ' Copy only records the selection: the name at popSINDEX goes into popSJNAME and rows
        ' MultiJINDEXf through MultiJINDEXt into PopJUGYOS. It touches neither the counters nor
        ' sItteS.
        popSJNAME = Sentaku(popSENNO).JName(popSINDEX)

        popSJCUT.Enabled = True

        cutSFLG = 1


        PopJUGYOS = Sentaku(popSENNO).ConvertToJyugyo(MultiJINDEXf, MultiJINDEXt)

    End Sub

    Sub popSJCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJCUT.Click

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        Call sItteS(popSENNO)

        Dim k As Integer
        Dim DRM As Integer
        Dim KoMK As Integer

        ' Before the rows go, each entry 1 to numMAX whose intDnum and intHnum are both above zero
        ' is passed to sOutKakutei2 with 2 as the first argument.
        If Sentaku(popSENNO).numMAX > 0 Then
            For k = 1 To Sentaku(popSENNO).numMAX
                DRM = Sentaku(popSENNO).intDnum(k)
                KoMK = Sentaku(popSENNO).intHnum(k)
                If DRM > 0 And KoMK > 0 Then
                    Call sOutKakutei2(2, popSENNO, k, 0, DRM, KoMK)
                End If
            Next
        End If

        popSJPASTE.Enabled = True
        popSJCINS.Enabled = True


        popSJNAME = Sentaku(popSENNO).JName(popSINDEX)

        cutSFLG = 1

        ' The range is converted into PopJUGYOS before RemoveRange runs, because afterwards those
        ' rows are no longer in the group.
        PopJUGYOS = Sentaku(popSENNO).ConvertToJyugyo(MultiJINDEXf, MultiJINDEXt)

        '削除
        Sentaku(popSENNO).RemoveRange(MultiJINDEXf, MultiJINDEXt)

        Sentaku(popSENNO).S_PrepareForAI(popSENNO)

        Call frmSJyugyo.Instance.grdSJyu_DEL()


        Call sJSSETALL(True)   '引数として自動変換するかどうかを指定


        Call sfrmPaintALL()

    End Sub

    Sub popSJDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJDEL.Click

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        Call sItteS(popSENNO)

        Dim k As Integer
        Dim DRM As Integer
        Dim KoMK As Integer

        If Sentaku(popSENNO).numMAX > 0 Then
            For k = 1 To Sentaku(popSENNO).numMAX
                DRM = Sentaku(popSENNO).intDnum(k)
                KoMK = Sentaku(popSENNO).intHnum(k)
                If DRM > 0 And KoMK > 0 Then
                    Call sOutKakutei2(2, popSENNO, k, 0, DRM, KoMK)
                End If
            Next
        End If

        ' The same steps as popSJCUT but without filling PopJUGYOS, so rows copied earlier stay
        ' available for paste.
        Sentaku(popSENNO).RemoveRange(MultiJINDEXf, MultiJINDEXt)


        Sentaku(popSENNO).S_PrepareForAI(popSENNO)

        popSJCUT.Enabled = True

        Call sJSSETALL(True)   '引数として自動変換するかどうかを指定

        Call sfrmPaintALL()

    End Sub

    Sub popSJEDIT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJEDIT.Click

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        Call sItteS(popSENNO)

        ' The row at popSINDEX is cloned into sjCRLT, and sjEditFlg records the group and row
        ' being edited before frmOTeachSEL opens. ShowDialog blocks, so sfrmPaintALL runs only
        ' after the dialog closes. The counters and sItteS have already run, whatever the dialog
        ' ends with.
        sjCRLT = Sentaku(popSENNO).CRLT(popSINDEX).Clones()

        sjEditFlg.iSJFlg = 1            '科目編集状態フラグ　１，２：科目編集中
        sjEditFlg.iJJ = popSINDEX       '科目編集状態ＴＤ番号
        sjEditFlg.iSS = popSENNO        '科目編集状態選択グループ番号
        sjEditFlg.iRFlg = 0            '鮮血選択履歴からの設定中フラグ
        frmOTeachSEL.Instance.ShowDialog(Me)

        Call sfrmPaintALL()

    End Sub

    Sub popSJNINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJNINS.Click

        '選択合同TTで50行以下の制限を追加

        If Sentaku(popSENNO).intCRLTMAX >= 50 Then
            MessageBox.Show(Instance, "一つの選択合同展開ＴＴ授業に登録できるのは、50明細以下です", "これ以上挿入できません",
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Information)
            Exit Sub
        End If

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        Call sItteS(popSENNO)


        ' New TblAllJYUGYO(n) {} has upper bound n, so MultiJINDEXt - MultiJINDEXf + 1 rows are
        ' built, each from the jFlg of the row at MultiJINDEXf. Example: a selection from 2 to 4
        ' inserts three rows at index 2.
        Sentaku(popSENNO).InsertRange(MultiJINDEXf,
                                      Array.ConvertAll(New TblAllJYUGYO(MultiJINDEXt - MultiJINDEXf) {},
                                          Function(a0) New TblAllJYUGYO(Sentaku(popSENNO).CRLT(MultiJINDEXf).jFlg)
                                      )
                                      )

        Sentaku(popSENNO).S_PrepareForAI(popSENNO)

        popSJCUT.Enabled = True

        Call sJSSETALL(True)   '引数として自動変換するかどうかを指定

        Call sfrmPaintALL()

    End Sub

    Sub popSJPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJPASTE.Click
        On Error GoTo ERR1
        If PopJUGYOS Is Nothing OrElse PopJUGYOS.Length = 0 Then
            MessageBox.Show(Instance, "行のデータが格納されていません。基本授業または選択授業で行のコピー操作を行ってください。", "コピーしてください")
            Return
        End If
        '貼り付け後の行数が50行を超えないかチェック
        Dim JyugyoCount = PopJUGYOS.Length
        ' CInt(True) is -1 in Visual Basic, so this is popSINDEX - 1 when popSINDEX is positive
        ' and 0 otherwise. Example: popSINDEX 48 with 3 rows gives 47 + 3 = 50 and passes;
        ' popSINDEX 49 gives 51 and is refused.
        Dim AftNyuryoku = popSINDEX + CInt(popSINDEX > 0)
        If JyugyoCount + AftNyuryoku > 50 Then
            MessageBox.Show(Instance, "選択授業は50行までしか登録できません。選択授業の変更を中止します。", "設定行数オーバー")
            Return
        End If

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        Call sItteS(popSENNO)

        frmSJyugyo.Instance.grdSJyu_PASTE()
        Dim iDlen As Integer = Sentaku(popSENNO).numMAX
        ' The jFlg of each clipboard row's CRLT(0) is resized to numMAX characters, with new slots
        ' holding the Char default. It is then space-padded to at least 33 characters, and longer
        ' arrays keep their length. These edits change PopJUGYOS in place, so they carry into
        ' later pastes; with numMAX 0 the rows are left as they are.
        If iDlen > 0 Then

            For Each wkJyugyo In PopJUGYOS
                Dim pLen As Integer = wkJyugyo.CRLT(0).jFlg.Length
                ReDim Preserve wkJyugyo.CRLT(0).jFlg(iDlen - 1)
                'MAXに足らない部分を０で埋める
                wkJyugyo.CRLT(0).jFlg = New String(wkJyugyo.CRLT(0).jFlg).PadRight(33).ToCharArray()
            Next

        End If
        Sentaku(popSENNO).ConvertFromJyugyo(PopJUGYOS, popSINDEX)

        Sentaku(popSENNO).S_PrepareForAI(popSENNO)

        popSJCUT.Enabled = True

        Call sJSSETALL(True)   '引数として自動変換するかどうかを指定

        Call sfrmPaintALL()

        Exit Sub

ERR1:

    End Sub

    Private Sub POPSJCelCOPY_Click(sender As Object, e As EventArgs) Handles POPSJCelCOPY.Click

        CopyToClipB_Click(sender, e)

    End Sub

    Private Sub POPSJCelPASTE_Click(sender As Object, e As EventArgs) Handles POPSJCelPASTE.Click

        PasteFromClipB_Click(sender, e)

    End Sub

    Sub popSACOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSACOPY.Click

        popSAPASTE.Enabled = True


        ' Copy clones the whole group into popSENTAKUA and sets cutSAFLG to 1, which makes a later
        ' insert or paste clear intDnum and intHnum. Copy does not touch the counters.
        popSENTAKUA = Sentaku(popSAINDEX).Clones()


        popSACUT.Enabled = True
        popSAINS.Text = "挿入"


        cutSAFLG = 1

    End Sub

    Sub popSACUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSACUT.Click

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        popSAPASTE.Enabled = True


        popSENTAKUA = Sentaku(popSAINDEX).Clones()

        ' Cut sets cutSAFLG to 2, so a later insert or paste keeps intDnum and intHnum as they
        ' were.
        cutSAFLG = 2


        On Error GoTo ERR1


        ' Both branches remove the picture box at the old last index from frmSentakuA, because the
        ' list becomes one shorter whichever group is cut. The groups after popSAINDEX then slide
        ' down one place, with sItteS called on each slot first.
        If popSAINDEX < gintSJyugyo Then
            frmSentakuA.Instance.Controls.Remove(frmSentakuA.Instance.Picture1(gintSJyugyo))

            For k As Integer = popSAINDEX + 1 To gintSJyugyo
                Call sItteS(k - 1)
                Sentaku(k - 1) = Sentaku(k).Clones()
            Next k

            Call sItteS(gintSJyugyo)

            gintSJyugyo = gintSJyugyo - 1


        Else
            frmSentakuA.Instance.Controls.Remove(frmSentakuA.Instance.Picture1(gintSJyugyo))

            Call sItteS(gintSJyugyo)

            gintSJyugyo = gintSJyugyo - 1

        End If


        popSACUT.Enabled = False
        popSAINS.Text = "挿入"


        If gcurPoint > gintSJyugyo Then
            Call frmSentakuA.Instance.Command3_Click(frmSentakuA.Instance._Command3_1, New System.EventArgs())
        End If

        Call ReNumSJyugyo(gintSJyugyo)
        Call sJSSETALL(True)   '引数として自動変換するかどうかを指定

        Call sfrmPaintALL()

        Exit Sub

ERR1:
    End Sub

    Sub popSADEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSADEL.Click

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1
        On Error GoTo ERR1

        If popSAINDEX < gintSJyugyo Then
            frmSentakuA.Instance.Controls.Remove(frmSentakuA.Instance.Picture1(gintSJyugyo))

            For k As Integer = popSAINDEX + 1 To gintSJyugyo
                Call sItteS(k - 1)
                Sentaku(k - 1) = Sentaku(k).Clones()
            Next k

            Call sItteS(gintSJyugyo)

            gintSJyugyo = gintSJyugyo - 1

        Else

            frmSentakuA.Instance.Controls.Remove(frmSentakuA.Instance.Picture1(gintSJyugyo))

            Call sItteS(gintSJyugyo)

            gintSJyugyo = gintSJyugyo - 1
        End If


        popSACUT.Enabled = True
        popSAINS.Text = "新規挿入"
        ' Clearing cutSAFLG keeps popSENTAKUA, so a later paste treats the held group as state 0
        ' and keeps the target's intNum.
        cutSAFLG = 0

        If gcurPoint > gintSJyugyo Then
            Call frmSentakuA.Instance.Command3_Click(frmSentakuA.Instance._Command3_1, New System.EventArgs())
        End If


        Call ReNumSJyugyo(gintSJyugyo)

        Call sJSSETALL(True)   '引数として自動変換するかどうかを指定

        Call sfrmPaintALL()

        Exit Sub

ERR1:

    End Sub

    Sub popSAINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSAINS.Click


        On Error GoTo ERR1

        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        Call sItteS(gintSJyugyo + 1)
        gintSJyugyo += 1


        ' Sentaku is resized to upper bound gintSJyugyo + 1 after the count grows, and groups from
        ' popSAINDEX move up from the top down, as in popRINS.
        ReDim Preserve Sentaku(gintSJyugyo + 1)
        Dim k As Integer

        If popSAINDEX < gintSJyugyo Then
            For k = gintSJyugyo To popSAINDEX + 1 Step -1
                Call sItteS(k - 1)
                Sentaku(k) = Sentaku(k - 1).Clones()
            Next
        End If

        ' With cutSAFLG 1 the clearing acts on popSENTAKUA itself before cloning, so the held
        ' group stays cleared for any later paste. With 2 the group goes in unchanged. Otherwise a
        ' blank group numbered gintSJyugyo is created.
        If cutSAFLG = 1 Then
            Array.Clear(popSENTAKUA.intDnum, 0, popSENTAKUA.intDnum.Length)
            Array.Clear(popSENTAKUA.intHnum, 0, popSENTAKUA.intHnum.Length)
            Sentaku(popSAINDEX) = popSENTAKUA.Clones()
        ElseIf cutSAFLG = 2 Then
            Sentaku(popSAINDEX) = popSENTAKUA.Clones()

        Else
            Sentaku(popSAINDEX) = New TblAllJYUGYO(True)
            Sentaku(popSAINDEX).intNum = gintSJyugyo
            Sentaku(popSAINDEX).strName = "新規"
            Sentaku(popSAINDEX).strName1 = "新規"
            Sentaku(popSAINDEX).strName2 = "新規"
        End If


        popSACUT.Enabled = True
        popSAINS.Text = "新規挿入"
        cutSAFLG = 0

        Call ReNumSJyugyo(gintSJyugyo)
        Call sJSSETALL(True)   '引数として自動変換するかどうかを指定

        Call sfrmPaintALL()

        Exit Sub

ERR1:

    End Sub

    Sub popSAOPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSAOPEN.Click


        frmSJyugyo.Instance.Show()

        frmSJyugyo.Instance.BringToFront()

        ' popSAINDEX is used directly as the ComboS index to choose which group frmSJyugyo shows.
        frmSJyugyo.Instance.ComboS.SelectedIndex = popSAINDEX

    End Sub

    Sub popSAPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSAPASTE.Click


        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1

        Call sItteS(popSAINDEX)

        Dim tempNum As Integer = Sentaku(popSAINDEX).intNum


        ' A copy (flag 1) has intDnum and intHnum cleared on popSENTAKUA before cloning, while a
        ' cut (2) keeps them. Only in state 0, after a delete, insert or earlier paste, does the
        ' target keep its own intNum; with 1 or 2 the source's number comes along.
        If cutSAFLG = 1 Then
            Array.Clear(popSENTAKUA.intDnum, 0, popSENTAKUA.intDnum.Length)
            Array.Clear(popSENTAKUA.intHnum, 0, popSENTAKUA.intHnum.Length)
        End If
        Sentaku(popSAINDEX) = popSENTAKUA.Clones()


        If cutSAFLG = 0 Then
            Sentaku(popSAINDEX).intNum = tempNum
        End If


        popSACUT.Enabled = True
        popSAINS.Text = "新規挿入"
        cutSAFLG = 0

        Call ReNumSJyugyo(gintSJyugyo)
        Call sJSSETALL(True)   '引数として自動変換するかどうかを指定

        Call sfrmPaintALL()


    End Sub

    Sub popTCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTCOPY.Click
        ' A pending cut (cutTFLG 1) is settled with ReNumTeach before the copy replaces it. The
        ' copy then clones Teach and InTeach2020 at popTINDEX and sets cutTFLG to 2.
        If cutTFLG = 1 Then ReNumTeach()


        popTPASTE.Enabled = True
        popTeach = Teach(popTINDEX).Clones()

        popInTeach = InTeach2020(popTINDEX).Clones()


        popTCUT.Enabled = True
        popTINS.Text = "挿入"
        cutTFLG = 2

    End Sub

End Class
