' Context-menu handlers on the main form insert, cut, copy, paste, delete and open classes,
' lessons, rooms and JUGYO rows, keeping gintClass, gintLesson and gintJyugyo in step with their
' arrays. A copy or cut stores clones in held fields (popClass, popLesson, popROOM, PopJUGYOS and
' their In parts) and sets the matching cut flag. Later inserts and pastes clear that flag, and
' for classes and lessons they read it first to restore a cut or place a "(複写)" copy. Handlers
' that change data themselves raise TesuCNT and ITTECOUNT, set gintUpdateFlg, call an sItte
' routine before changing, and repaint via sfrmPaintALL. The popK handlers forward to
' frmSetteiWZ2.
Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts a class at popCINDEX: the count grows by one, entries from popCINDEX up move one
    ''' slot higher, and the freed slot is filled from the held class or a new blank one. Example:
    ''' with gintClass 5 and popCINDEX 2, sItteC(6) runs, gintClass becomes 6, both arrays get upper
    ''' bound 8, the loop copies 5→6, 4→5, 3→4, 2→3, and slot 2 is then replaced.
    ''' </summary>
    Public Sub popCINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCINS.Click
        Dim intCNT As Integer
        Try

            TesuCNT = TesuCNT + 1
            ITTECOUNT = ITTECOUNT + 1
            gintUpdateFlg = 1
            ' sItteC receives the index of the slot about to be added while gintClass still holds
            ' the old count.
            sItteC(gintClass + 1)
            gintClass = gintClass + 1
            ' Upper bound gintClass + 2 leaves room beyond the new last index, and Preserve keeps
            ' the existing entries.
            ReDim Preserve Class_Renamed(gintClass + 2)
            ReDim Preserve InClass2020(gintClass + 2)
            ReDim Preserve InClass2020(gintClass + 2)

            ' When popCINDEX equals the new gintClass, the insert lands in the just-added slot
            ' without any shifting.
            If popCINDEX < gintClass Then
                ' Walking downward copies each entry into the slot above before that source is
                ' overwritten; an upward walk would spread one entry over the whole range. sItteC
                ' gets the source index of each move.
                For intCNT = gintClass To popCINDEX + 1 Step -1

                    sItteC(intCNT - 1)
                    Class_Renamed(intCNT) = Class_Renamed(intCNT - 1).Clones
                    InClass2020(intCNT) = InClass2020(intCNT - 1).Clones     '挿入　2020/06/20
                Next
            End If
            ' A cut class goes back with its number and InClass2020 data; a copy, as in paste, is
            ' numbered with the new count, marked "(複写)" and starts with empty InClass2020 data;
            ' otherwise a blank class numbered with the new count is made.
            If cutCFLG <> 0 Then
                Class_Renamed(popCINDEX) = popClass.Clones
                InClass2020(popCINDEX) = popInClass.Clones
                If cutCFLG <> 1 Then
                    Class_Renamed(popCINDEX).intNum = gintClass
                    Class_Renamed(popCINDEX).strName = Trim(Class_Renamed(popCINDEX).strName) + "(複写)"
                    InClass2020(popCINDEX) = New TblIN2020(True)
                End If
                cutCFLG = 0
            Else
                Class_Renamed(popCINDEX) = New tblClass(True)
                Class_Renamed(popCINDEX).intNum = gintClass
                Class_Renamed(popCINDEX).intSchool = GintGakkoFLG
                Class_Renamed(popCINDEX).iOPT.iNM = gintKihon.iNM.Clone
                Class_Renamed(popCINDEX).intLEN = 1
                Class_Renamed(popCINDEX).strName = "新規"
                Class_Renamed(popCINDEX).strName1 = "新規"
                Class_Renamed(popCINDEX).strName2 = "新規"
                InClass2020(popCINDEX) = New TblIN2020(True)
            End If
            popCCUT.Enabled = True
            popCINS.Text = "新規挿入"
            cutCFLG = 0
            ReNumClass(False)
            sfrmPaintALL()
            updateCJAJS()
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Passes gintCNO, not popCINDEX, so the class opened is whatever gintCNO holds when the menu
    ''' is used.
    ''' </summary>
    Public Sub popCOPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCOPEN.Click
        Call frmClassA.Instance.P1DblClick(gintCNO)
    End Sub

    ''' <summary>
    ''' Overwrites the class at popCINDEX with the held one instead of inserting, so the count does
    ''' not change. For a copy (cutCFLG other than 1), the slot keeps its old intNum: pasting held
    ''' class 7 onto slot number 3 yields number 3 with "(複写)" added to its name. A cut keeps the
    ''' held number and InClass2020 data.
    ''' </summary>
    Public Sub popCPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCPASTE.Click
        Dim intNO As Integer

        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1
        sItteC(popCINDEX)
        ' The old number is read before the slot is overwritten; it is restored for a copy and
        ' compared afterwards to decide on renumbering.
        intNO = Class_Renamed(popCINDEX).intNum
        Class_Renamed(popCINDEX) = popClass.Clones
        If cutCFLG <> 1 Then
            Class_Renamed(popCINDEX).intNum = intNO
            Class_Renamed(popCINDEX).strName = Trim(Class_Renamed(popCINDEX).strName) + "(複写)"
            InClass2020(popCINDEX) = New TblIN2020(True)
        Else
            InClass2020(popCINDEX) = popInClass.Clones
        End If
        popCCUT.Enabled = True
        popCINS.Text = "新規挿入"
        cutCFLG = 0
        ' Only a cut can change the number; the held data are then reset before renumbering.
        If Class_Renamed(popCINDEX).intNum <> intNO Then
            popInClass = New TblIN2020(True)  '格納されているクラスを初期化
            ReNumClass(False)
        End If
        sfrmPaintALL()
        updateCJAJS()
    End Sub
    ''' <summary>
    ''' Inserts the held rows PopJUGYOS at MultiJINDEXf, shifting existing rows down. With nothing
    ''' held, it only shows a message and changes nothing.
    ''' </summary>
    Public Sub popJCINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJCINS.Click
        If PopJUGYOS Is Nothing OrElse PopJUGYOS.Length = 0 Then
            MessageBox.Show(Instance, "行のデータが格納されていません。基本授業または選択授業で行のコピー操作を行ってください。")
            Return
        End If
        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1
        sItteJ(0)
        Dim arrJ As New ArrayList(New TblAllJYUGYO() {})
        ' Each held row gets its arrays created if missing and its intDnum and intHnum entries
        ' zeroed before being cloned, so inserted rows start without those values.
        Dim inJ() As TblAllJYUGYO = Array.ConvertAll(Of TblAllJYUGYO, TblAllJYUGYO)(PopJUGYOS, Function(ByVal wkinside As TblAllJYUGYO) As TblAllJYUGYO
                                                                                                  If wkinside.intDnum Is Nothing OrElse wkinside.intHnum Is Nothing Then
                                                                                                      'ArrayList を使うときには初期化が必要
                                                                                                      wkinside.Initialize()
                                                                                                  End If
                                                                                                  Array.Clear(wkinside.intDnum, 0, wkinside.intDnum.Length)
                                                                                                  Array.Clear(wkinside.intHnum, 0, wkinside.intHnum.Length)
                                                                                                  Return wkinside.Clones  'Arrayはクラスが参照型なので、Arrayをクローンすることは元ものもクローンすることになるので、要素1つ1つクローンする
                                                                                              End Function)

        ' Copying JUGYO into an ArrayList allows a range insert. Example: with 10 rows, 3 held
        ' rows and MultiJINDEXf 4, the new rows sit at 4 to 6 and old rows 4 to 9 move to 7 to 12.
        arrJ.AddRange(JUGYO)
        arrJ.InsertRange(MultiJINDEXf, inJ)
        JUGYO = CType(arrJ.ToArray(GetType(TblAllJYUGYO)), TblAllJYUGYO())


        ' The row count grows by the number of held rows, matching the inserted range.
        gintJyugyo = gintJyugyo + PopJUGYOS.Length

        cutJFLG = 0
        popJCUT.Enabled = True
        cutJFLG = 0
        ReNumJyugyo()
        Call sJSSETALL(True)
        ' Calling frmJyugyo's double-click and paint handlers directly refreshes that window after
        ' the array has been replaced.
        Call frmJyugyo.Instance.frmJyugyo_DoubleClick(frmJyugyo.Instance, New System.EventArgs())
        Call frmJyugyo.Instance.frmJyugyo_Paint(frmJyugyo.Instance, True)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Holds clones of rows MultiJINDEXf to MultiJINDEXt for a later paste or insert, without
    ''' changing JUGYO or the edit counters.
    ''' </summary>
    Public Sub popJCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJCOPY.Click

        ' AndAlso binds tighter than OrElse, so the test reads: start within gintJyugyo, or both
        ' end and popJINDEX within it. Otherwise the selection is treated as blank rows.
        If MultiJINDEXf <= gintJyugyo OrElse MultiJINDEXt <= gintJyugyo AndAlso popJINDEX <= gintJyugyo Then
            ' Upper bound MultiJINDEXt - MultiJINDEXf gives one slot per selected row, so rows 3
            ' to 5 give indexes 0 to 2. Each slot is then replaced by a new blank row before the
            ' clones are written.
            ReDim Preserve PopJUGYOS(MultiJINDEXt - MultiJINDEXf)
            PopJUGYOS = Array.ConvertAll(Of TblAllJYUGYO, TblAllJYUGYO)(PopJUGYOS, Function(ByVal arg) New TblAllJYUGYO(True))

            popJPASTE.Enabled = True
            popJCINS.Enabled = True     '挿入　2020/06/20
            Dim cnt1 As Integer = 0
            ' popJUGYOS and PopJUGYOS are the same field, as Visual Basic names ignore case.
            For intCNTP As Integer = MultiJINDEXf To MultiJINDEXt
                popJUGYOS(cnt1) = JUGYO(intCNTP).Clones
                cnt1 = cnt1 + 1
            Next
            popJCUT.Enabled = True
            cutJFLG = 0
        Else
            MessageBox.Show(Instance, "空白の授業はコピーできません", "授業のコピー")
        End If
    End Sub

    ''' <summary>
    ''' Sets up the row menu each time it opens. The detail item's text follows
    ''' GInt_SelectedCellKind (2 teacher, 3 subject, 4 class, 5 room), and the item is disabled for
    ''' any other kind.
    ''' </summary>
    Private Sub popupJyugyo_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopupJyugyo.Opening
        POPJYU_Show_SFrms.Enabled = True
        Select Case GInt_SelectedCellKind
            Case 2
                POPJYU_Show_SFrms.Text = "先生の詳細設定を開く (&R)"
            Case 3
                POPJYU_Show_SFrms.Text = "科目の詳細設定を開く (&R)"
            Case 4
                POPJYU_Show_SFrms.Text = "クラスの詳細設定を開く (&R)"
            Case 5
                POPJYU_Show_SFrms.Text = "教室の詳細設定を開く (&R)"
            Case Else
                POPJYU_Show_SFrms.Enabled = False
                POPJYU_Show_SFrms.Text = "詳細設定画面を開く (&R)"

        End Select
        ' Paste and copy-insert are offered only while rows are held.
        If popJUGYOS Is Nothing OrElse popJUGYOS.Length = 0 Then
            popJPASTE.Enabled = False
            popJCINS.Enabled = False
        Else
            popJPASTE.Enabled = True
            popJCINS.Enabled = True
        End If
        ' popjINDEX past gintJyugyo means the menu opened on an index with no row, so there is
        ' nothing to delete or cut.
        If popjINDEX > gintJyugyo Then
            popJDEL.Enabled = False
            popJCUT.Enabled = False
        Else
            popJDEL.Enabled = True
            popJCUT.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves rows MultiJINDEXf to MultiJINDEXt into PopJUGYOS and removes them from JUGYO. Example:
    ''' rows 2 to 4 give three held rows, RemoveRange(2, 3) runs and gintJyugyo drops by 3. cutJFLG
    ''' becomes 1, and unlike the insert handlers no ReNumJyugyo call follows.
    ''' </summary>
    Public Sub popJCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJCUT.Click
        Dim intCNTP As Integer
        Dim bjyugyo As TblAllJYUGYO
        ReDim Preserve PopJUGYOS(MultiJINDEXt - MultiJINDEXf)
        PopJUGYOS = Array.ConvertAll(Of TblAllJYUGYO, TblAllJYUGYO)(PopJUGYOS, Function(ByVal arg) New TblAllJYUGYO(True))

        popJPASTE.Enabled = True
        popJCINS.Enabled = True     '挿入　2020/06/20
        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1
        sItteJ(0)
        popJPASTE.Enabled = True
        popJCINS.Enabled = True     '挿入　2020/06/20
        cutJFLG = 1
        Dim cnt1 As Integer = 0
        ' Each row is cloned, passed to sOutJ and cloned again for sfrmPaintCRLT while the index
        ' still points at it. The range is removed only after the loop, since removal shifts later
        ' rows into those indexes.
        For intCNTP = MultiJINDEXf To MultiJINDEXt
            popJUGYOS(cnt1) = JUGYO(intCNTP).Clones

            sOutJ(intCNTP)
            '今までは、ここまで。追加開始。2017/04/26
            bjyugyo = tJYUGYOClones(JUGYO(intCNTP))
            Call sfrmPaintCRLT(bjyugyo)
            '追加。2017/04/26。追加終了。


            cnt1 = cnt1 + 1
        Next
        Dim arrJ As New ArrayList(New TblAllJYUGYO() {})
        arrJ.AddRange(JUGYO)
        arrJ.RemoveRange(MultiJINDEXf, MultiJINDEXt - MultiJINDEXf + 1)
        JUGYO = CType(arrJ.ToArray(GetType(TblAllJYUGYO)), TblAllJYUGYO())
        gintJyugyo = gintJyugyo - (MultiJINDEXt - MultiJINDEXf + 1)
        Call sJSSETALL(True)
        Call frmJyugyo.Instance.grdJyu_ALL()
        Call frmJyugyo.Instance.frmJyugyo_Paint(frmJyugyo.Instance, True)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Removes the selected rows through RemoveJYUGYO without holding them; PopJUGYOS is left
    ''' unchanged. The count is clamped at 0, so a range larger than gintJyugyo cannot leave it
    ''' negative.
    ''' </summary>
    Public Sub popJDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJDEL.Click
        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1
        sItteJ(0)
        RemoveJYUGYO(MultiJINDEXf, MultiJINDEXt - MultiJINDEXf + 1)
        gintJyugyo = gintJyugyo - (MultiJINDEXt - MultiJINDEXf + 1)
        If gintJyugyo < 0 Then gintJyugyo = 0
        Call sJSSETALL(True)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Opens frmOTeachSEL as a modal dialog for the row at popjINDEX. sjCRLT, a clone of the row's
    ''' first CRLT entry, and sjEditFlg with iJJ set to the row are in place before it opens, and
    ''' the repaint runs only after it closes.
    ''' </summary>
    Public Sub popJEDIT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJEDIT.Click
        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1
        sItteJ(popjINDEX)
        sjCRLT = JUGYO(popjINDEX).CRLT(0).Clones
        sjEditFlg.iSJFlg = 0
        sjEditFlg.iJJ = popjINDEX
        sjEditFlg.iSS = 0
        sjEditFlg.iRFlg = 0
        If frmJyugyo.Instance.Visible = True Then
            ' The RowCount check keeps Item(1, popjINDEX) from indexing a row the grid does not
            ' have; column 1 of that row is then selected.
            If frmJyugyo.Instance.grdJyu.RowCount > popjINDEX Then
                frmJyugyo.Instance.grdJyu.ClearSelection()
                frmJyugyo.Instance.grdJyu.Item(1, popjINDEX).Selected = True
            End If
        End If
        Call frmOTeachSEL.Instance.ShowDialog(Me)
        sfrmPaintALL()
    End Sub




    ''' <summary>
    ''' Inserts one blank row per selected index, from MultiJINDEXf to MultiJINDEXt. Each Insert
    ''' shifts the rest, so rising indexes place the new rows side by side: for 2 to 3, a blank goes
    ''' in at 2, then at 3, and the former row 2 ends up at 4.
    ''' </summary>
    Public Sub popJNINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJNINS.Click
        Dim intCNTP As Integer
        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1
        sItteJ(0)
        Dim arrJ As New ArrayList(New TblAllJYUGYO() {})
        arrJ.AddRange(JUGYO)
        For intCNTP = MultiJINDEXf To MultiJINDEXt
            arrJ.Insert(intCNTP, New TblAllJYUGYO(True))
        Next

        JUGYO = CType(arrJ.ToArray(GetType(TblAllJYUGYO)), TblAllJYUGYO())
        gintJyugyo = gintJyugyo + MultiJINDEXt - MultiJINDEXf + 1
        popJCUT.Enabled = True
        cutJFLG = 0
        ReNumJyugyo()
        Call sJSSETALL(True)
        Call frmJyugyo.Instance.frmJyugyo_Paint(frmJyugyo.Instance, True)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Adds the held rows at popJINDEX, the clicked row, not at MultiJINDEXf as the copy-insert
    ''' does. PopJUGYOS is left as it is, so the same rows can be pasted again, and gintJyugyo is
    ''' not changed here.
    ''' </summary>
    Public Sub popJPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJPASTE.Click

        If PopJUGYOS Is Nothing OrElse PopJUGYOS.Length = 0 Then
            MessageBox.Show(Instance, "行のデータが格納されていません。")
            Return
        End If

        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1
        sItteJ(0)
        AddJyuGyoRange(PopJUGYOS, popJINDEX)
        Call sJSSETALL(True)


        popJCUT.Enabled = True
        cutJFLG = 0

        Call frmJyugyo.Instance.grdJyu_ALL()
        frmJyugyo.Instance.frmJyugyo_Paint(frmJyugyo.Instance, True)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Asks how many classes go in each part and hands the answer to frmSetteiWZ2.grdjyu_BUN as
    ''' text, so "3" is passed as "3". Anything not numeric, and any value of zero or less, ends the
    ''' handler with no change.
    ''' </summary>
    Public Sub popkbun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popkbun.Click
        Dim inpwku As String

        inpwku = InhInputBox("何クラス毎に分割しますか？", "行の分割", "", -1, -1)
        If IsNumeric(inpwku) = True Then
            If inpwku = "" Or CInt(inpwku) <= 0 Then Exit Sub

        Else

            Exit Sub
        End If

        Call frmSetteiWZ2.Instance.grdjyu_BUN(inpwku)
        Exit Sub


    End Sub


    ''' <summary>
    ''' Runs the grid's insert before its paste, giving a copy-insert on frmSetteiWZ2, and then
    ''' enables the cut item.
    ''' </summary>
    Public Sub popKCINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKCINS.Click
        Call frmSetteiWZ2.Instance.grdjyu_INS()
        Call frmSetteiWZ2.Instance.grdjyu_PASTE()
        popKCUT.Enabled = True
    End Sub
    Public Sub popKCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKCOPY.Click
        Call frmSetteiWZ2.Instance.grdjyu_COPY()
    End Sub
    ''' <summary>
    ''' Copy runs before delete so the rows are held before they are removed.
    ''' </summary>
    Public Sub popKCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKCUT.Click
        Call frmSetteiWZ2.Instance.grdjyu_COPY()
        Call frmSetteiWZ2.Instance.grdjyu_DEL()
    End Sub

    Public Sub popKDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKDEL.Click
        Call frmSetteiWZ2.Instance.grdjyu_DEL()
    End Sub
    Public Sub popKNINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKNINS.Click

        Call frmSetteiWZ2.Instance.grdjyu_INS()
        popKCUT.Enabled = True
    End Sub


    Public Sub popKPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKPASTE.Click
        Call frmSetteiWZ2.Instance.grdjyu_PASTE()
        popKCUT.Enabled = True
    End Sub

    ''' <summary>
    ''' A pending lesson cut (cutLFLG 1) is renumbered first, since this copy replaces the held
    ''' lesson and ends that cut.
    ''' </summary>
    Public Sub popLCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLCOPY.Click
        If cutLFLG = 1 Then ReNumLesson()
        popLPASTE.Enabled = True
        popLesson = Lesson(popLINDEX).Clones
        popInLesson = InLesson2020(popLINDEX).Clones
        popLCUT.Enabled = True
        popLINS.Text = "挿入"
        ' Setting cutLFLG to 2 on a copy makes the next insert or paste place a copy of the held
        ' lesson rather than a blank one.
        cutLFLG = 2
    End Sub
    ''' <summary>
    ''' Holds the lesson at popLINDEX and closes the gap by moving each later lesson down one slot.
    ''' Example: gintLesson 5 and popLINDEX 2 copy 3→2, 4→3, 5→4, then sItteL(5) runs and gintLesson
    ''' becomes 4. The arrays keep their size and no renumbering runs; that waits for a later paste,
    ''' insert, copy or delete.
    ''' </summary>
    Public Sub popLCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLCUT.Click
        Dim intCNT As Integer

        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1
        popLPASTE.Enabled = True
        popLesson = Lesson(popLINDEX).Clones
        popInLesson = InLesson2020(popLINDEX).Clones
        cutLFLG = 1
        Try
            If popLINDEX < gintLesson Then
                For intCNT = popLINDEX + 1 To gintLesson
                    sItteL(intCNT - 1)
                    Lesson(intCNT - 1) = Lesson(intCNT).Clones
                    InLesson2020(intCNT - 1) = InLesson2020(intCNT).Clones
                Next
                sItteL(gintLesson)
                gintLesson = gintLesson - 1
            Else
                sItteL(gintLesson)
                gintLesson = gintLesson - 1
            End If
            ' The cut item stays disabled until the next paste, insert, copy or delete enables it
            ' again.
            popLCUT.Enabled = False
            popLINS.Text = "挿入"

            ' If gcurPoint now lies past the last lesson, frmLessonA's Command3 handler runs with
            ' its _Command3_1 button as sender.
            If gcurPoint > gintLesson Then
                frmLessonA.Instance.Command3_Click(frmLessonA.Instance._Command3_1, New System.EventArgs())
            End If

            Dim f As Object
            ' f is late bound, so Name and frmLessonS_DoubleClick are resolved at run time for each child
            ' form.
            For Each f In MdiChildren
                If "frmLessonS" = f.Name Then
                    f.frmLessonS_DoubleClick(f, New System.EventArgs())
                End If
            Next
            sfrmPaintALL()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes the lesson at popLINDEX the same way as a cut, but without holding it. cutLFLG is
    ''' reset to 0 afterwards, so a still-held lesson is from then on pasted as a copy, and insert
    ''' makes a blank lesson.
    ''' </summary>
    Public Sub popLDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLDEL.Click
        ' A pending cut is renumbered before the shift, and ReNumLesson runs again after it.
        If cutLFLG = 1 Then ReNumLesson()
        Dim intCNT As Integer

        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1


        Try
            If popLINDEX < gintLesson Then
                For intCNT = popLINDEX + 1 To gintLesson
                    sItteL(intCNT - 1)
                    Lesson(intCNT - 1) = Lesson(intCNT).Clones
                    InLesson2020(intCNT - 1) = InLesson2020(intCNT).Clones
                Next
                sItteL(gintLesson)
                gintLesson = gintLesson - 1
            Else
                sItteL(gintLesson)
                gintLesson = gintLesson - 1
            End If

            popLCUT.Enabled = True
            popLINS.Text = "新規挿入"
            cutLFLG = 0
            If gcurPoint > gintLesson Then
                frmLessonA.Instance.Command3_Click(frmLessonA.Instance._Command3_1, New System.EventArgs())
            End If
            ReNumLesson()
            sfrmPaintALL()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a lesson at popLINDEX the same way as the class insert, but with upper bound
    ''' gintLesson + 1. Example: gintLesson 5 and popLINDEX 2 give count 6 and upper bound 7, then
    ''' the moves 5→6, 4→5, 3→4, 2→3, and finally slot 2 is filled.
    ''' </summary>
    Public Sub popLINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLINS.Click
        Dim intCNT As Integer

        Try


            TesuCNT = TesuCNT + 1
            ITTECOUNT = ITTECOUNT + 1
            gintUpdateFlg = 1
            sItteL(gintLesson + 1)
            gintLesson = gintLesson + 1
            ReDim Preserve Lesson(gintLesson + 1)
            InitTbLesson(Lesson)
            ReDim Preserve InLesson2020(gintLesson + 1)
            InitTbINand2(InLesson2020)
            If popLINDEX < gintLesson Then
                For intCNT = gintLesson To popLINDEX + 1 Step -1
                    sItteL(intCNT - 1)
                    Lesson(intCNT) = Lesson(intCNT - 1).Clones
                    InLesson2020(intCNT) = InLesson2020(intCNT - 1).Clones     '挿入　2020/06/20
                    InLesson2020(intCNT) = InLesson2020(intCNT - 1).Clones     '挿入　2020/06/20
                Next
            End If
            ' A cut lesson goes back with its number and InLesson2020 data; a copy, as in paste, is
            ' numbered with the new count, marked "(複写)" and starts with empty InLesson2020 data;
            ' otherwise a blank lesson numbered with the new count is made.
            If cutLFLG <> 0 Then
                Lesson(popLINDEX) = popLesson.Clones
                InLesson2020(popLINDEX) = popInLesson.Clones     '挿入　2020/06/20
                If cutLFLG <> 1 Then
                    Lesson(popLINDEX).intNum = gintLesson
                    Lesson(popLINDEX).strName = Trim(Lesson(popLINDEX).strName) + "(複写)"
                    InLesson2020(popLINDEX) = New TblIN2020(True)
                End If
                cutLFLG = 0
            Else
                Lesson(popLINDEX) = New tblLesson(True)
                Lesson(popLINDEX).intNum = gintLesson
                Lesson(popLINDEX).intSchool = GintGakkoFLG
                Lesson(popLINDEX).iOPT.iNM = gintKihon.iNM.Clone
                Lesson(popLINDEX).intLEN = 1
                Lesson(popLINDEX).strName = "新規"
                Lesson(popLINDEX).strName1 = "新規"
                Lesson(popLINDEX).strName2 = "新規"
                InLesson2020(popLINDEX) = New TblIN2020(True)   '追加　2020/05/29
            End If
            popLCUT.Enabled = True
            popLINS.Text = "新規挿入"
            cutLFLG = 0
            ReNumLesson()
            sfrmPaintALL()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs frmLessonA's double-click handler with the picture at popLINDEX as sender, as if that
    ''' lesson's picture had been double-clicked.
    ''' </summary>
    Public Sub popLOPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLOPEN.Click
        Call frmLessonA.Instance.Picture1_DoubleClick(frmLessonA.Instance.Picture1(popLINDEX), New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Overwrites the lesson at popLINDEX with the held one, so the count stays the same. A copy
    ''' keeps the slot's old intNum, gets "(複写)" and starts with empty InLesson2020 data; a cut
    ''' (cutLFLG 1) keeps the held number and data. Unlike the class paste, ReNumLesson always runs.
    ''' </summary>
    Public Sub popLPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLPASTE.Click

        Dim intNO As Integer

        TesuCNT = TesuCNT + 1
        ITTECOUNT = ITTECOUNT + 1
        gintUpdateFlg = 1

        sItteL(popLINDEX)
        intNO = Lesson(popLINDEX).intNum
        Lesson(popLINDEX) = popLesson.Clones
        If cutLFLG <> 1 Then
            Lesson(popLINDEX).intNum = intNO
            Lesson(popLINDEX).strName = Trim(Lesson(popLINDEX).strName) + "(複写)"
            InLesson2020(popLINDEX) = New TblIN2020(True)
        Else
            InLesson2020(popLINDEX) = popInLesson.Clones
        End If
        popLCUT.Enabled = True
        popLINS.Text = "新規挿入"
        cutLFLG = 0

        ' The held data are reset for both a copy and a cut.
        popInLesson = New TblIN2020(True)   '旧ブースデータを初期化


        ReNumLesson()
        sfrmPaintALL()
    End Sub
    Public Sub popRCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRCOPY.Click
        ' A pending room cut is renumbered with ReNumRoom(False) first, as the held room is about
        ' to be replaced by a clone of the room at popRINDEX.
        If cutRFLG = 1 Then ReNumRoom(False)
        popRPASTE.Enabled = True
        popROOM = Room(popRINDEX).Clones
        popInROOM = InRoom2020(popRINDEX).Clones
        popRCUT.Enabled = True
        popRINS.Text = "挿入"
        ' Same as the lesson copy: cutRFLG = 2 makes the next insert or paste use the held room.
        cutRFLG = 2
    End Sub

End Class
