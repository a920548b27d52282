Option Strict Off
Option Explicit On
Partial Public Class frmTenav3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Re-entry guard for the drop path of Pic1_MouseUp. The drop path shows message boxes and
    ''' calls the proposal and change routines. A second release that reaches the handler while the
    ''' flag is True returns at once, so TeDDS and TeDDD are not changed under the running drop. The
    ''' right-click branch neither reads nor writes it.
    ''' </summary>
    Private inPicMouseUp As Boolean
#Region "Pic1_MouseUp"
    ''' <summary>
    ''' Ends a drag on the Pic1 grid. TeDDS holds the dragged source part and TeDDD the destination,
    ''' and both are kept outside this method. The pointer position becomes a grid cell. The column
    ''' gives the destination DD and HH through intNarabiD and intNarabiH. The row gives a teacher,
    ''' Lesson, room or class, whose slot at that DD and HH fills the rest of TeDDD. After the mask
    ''' checks, the drop is a no-op, a placement proposal through sTeianGO, or a reassignment of the
    ''' lesson to the row's entity, possibly split first.
    ''' </summary>
    Private Sub Pic1_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseUp
        ' MouseButtons.Left is &H100000, Right &H200000 and Middle &H400000, so the integer
        ' division yields 1, 2 or 4. Only 2 opens the menu. Every other button, the middle one
        ' included, runs the drop logic.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' The comparison gives True or False. CInt turns True into -1 and Abs makes it 1, so Shift
        ' is 1 while the Shift key is held and 0 otherwise.
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))


        ' X and Y are pixels relative to the control that raised the event. They are kept as
        ' Single so that the divisions by Xdiff and Ydiff below are not rounded before Int floors
        ' them.
        Dim xPos As Single = eventArgs.X
        Dim yPos As Single = eventArgs.Y
        ' x, y, z and nn are shared by the loops further down. y is the part index in the counting
        ' loops, z walks the parts of a block being placed, and nn counts ○ marks. x and y also
        ' receive the destination DD and HH near the end.
        Dim x As Integer, y As Integer, z As Integer, nn As Integer
        Dim curTag As Integer

        ' Under Option Strict Off the sender's Tag is read through late binding and converted with
        ' CInt. A Tag of Nothing becomes 0. A Tag that is not numeric raises an exception before
        ' the cursor is reset or anything else in the handler runs.
        curTag = CInt(eventSender.Tag)
        ' The cursor is reset first, so every exit below leaves the default cursor.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Int floors: with Xdiff 40, an X of 95 gives column 2 and an X of -5 gives -1.
        curOptLesx = Int(xPos / Xdiff)
        ' curOptLesx and curOptLesy are not declared in this method, so they keep the cell under
        ' the pointer after the handler returns. Unlike curOptLesxM below, this column is not
        ' clamped. A release left of the grid therefore leaves a negative curOptLesx, for example
        ' -1 for an X of -5 with Xdiff 40.
        curOptLesy = Int(yPos / Ydiff)
        Dim curOptLesxOLD As Integer = curOptLesx
        Dim curOptLesyOLD As Integer = curOptLesy
        Dim WaT As Integer

        ' A row index of 0 is the header row. CInt(False) is 0, so WaT becomes 0 there. For any
        ' other row CInt(True) is -1, which turns the expression into curOptLesy + Ystart - 1.
        ' With Ystart 0, row 3 gives (1 - 3 - 0) * -1 = 2.
        WaT = (1 - curOptLesy - Ystart) * CInt(curOptLesy <> 0)
        ' sCRLT gets the kind of the row under the pointer, or 0 outside the table. This runs for
        ' right clicks too.
        If WaT > 0 And WaT <= Tenav3tblVICnt Then
            ' The bound test keeps WaT inside Tenav3tblVI, which is read from index 1 to
            ' Tenav3tblVICnt. A pointer below the last row, or in the header row where WaT is 0,
            ' takes the Else and leaves sCRLT 0.
            TeDDS.sCRLT = Tenav3tblVI(WaT).crltVkind
        Else
            TeDDS.sCRLT = 0
        End If

        '右クリック時、ポップアップメニュー表示
        If Button = 2 Then
            ' The menu opens at the click point. It is shown even while gintDAME or inPicMouseUp block
            ' drops, since those checks belong to the drop branch only.
            mdi2020.Instance.PopITIRANK.Show(eventSender, CInt(xPos), CInt(yPos))
            ' sTeTCRTClear runs right after the menu is shown. A right click therefore also ends
            ' any drag that was in progress, and the source selection is cleared whatever the menu
            ' later does.
            Call sTeTCRTClear(TeDDS)
        Else

            ' There is nothing to move when neither the source (TeDDS) nor the destination (TeDDD)
            ' has any of these fields set.
            If (TeDDS.sCC = 0 AndAlso TeDDS.sTT = 0 AndAlso TeDDS.sRR = 0 AndAlso
                                                        TeDDS.sLL = 0 AndAlso TeDDS.sTC = 0 AndAlso
                                                        TeDDD.sCC = 0 AndAlso TeDDD.sTT = 0 AndAlso
                                                        TeDDD.sRR = 0 AndAlso TeDDD.sTC = 0) Then
                Exit Sub
            End If
            ' While gintDAME is positive, drops are ignored and inPicMouseUp is left untouched.
            If gintDAME > 0 Then
                Exit Sub
            End If
            ' A drop that arrives while inPicMouseUp is True returns without changing any state.
            If inPicMouseUp = True Then
                Exit Sub
            End If
            ' inPicMouseUp blocks any further drop until this one has finished. It is set only after the
            ' silent exits above. Every exit below resets it to False, and a new exit path has to
            ' do the same, or every later drop is ignored.
            inPicMouseUp = True


            ' MouseUp keeps reporting coordinates after the pointer leaves Pic1, so X can be
            ' negative. A negative column is clamped to 0, which the lookups below treat like the
            ' header column. Y is not clamped.
            curOptLesxM = Int(xPos / Xdiff)
            If curOptLesxM < 0 Then
                curOptLesxM = 0
            End If
            ' With Ydiff 20 and Ystart 0, a release at Y -10 gives Int(-0.5) = -1. CELL_No below
            ' then becomes (1 + 1 - 0) * -1 = -2, which fails the range test and ends in the final
            ' Else.
            curOptLesyM = Int(yPos / Ydiff)

            ' DstDD and DstHH come only from the column under the pointer. The row decides only
            ' which entity's slot at that DD and HH is read later.
            Dim DstDD As Integer, DstHH As Integer
            ' This uses the same header rule as WaT. Column 0 reads entry 0 of intNarabiD and
            ' intNarabiH, and any other column reads entry curOptLesxM + Xstart - 1. Both tables
            ' therefore need an entry at index 0.
            DstDD = intNarabiD((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
            ' Example: with Xstart 2 and curOptLesxM 3, the index is (1 - 3 - 2) * -1 = 4, so
            ' DstDD = intNarabiD(4) and DstHH = intNarabiH(4). Both tables are read at the same
            ' index and so need the same valid range. CShort gives -1 for True, just like CInt.
            DstHH = intNarabiH((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))

            ' CELL_No uses the same row formula as WaT. Only values from 1 to Tenav3tblVICnt reach
            ' the drop logic; everything else ends in the final Else.
            Dim CELL_No As Integer = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)

            Dim nNKJHkeepVJH As Integer = 1
            ' TeDDD.sDD and sHH are written before any check. A refusal path that resets only one
            ' other field of TeDDD leaves these still holding the column under the pointer.
            TeDDD.sDD = DstDD
            TeDDD.sHH = DstHH
            ' A source without a valid DD or HH is set to 0/0. After a reassignment, that 0/0 pair
            ' sends the lesson to the placement proposal instead of marking the destination slot.
            If TeDDS.sDD <= 0 Or TeDDS.sHH <= 0 Then
                ' Both values are reset together, so the pair stays consistent. A source with sDD
                ' 3 and sHH 0 becomes 0/0, and the code below treats 0/0 as an unplaced source.
                TeDDS.sDD = 0
                TeDDS.sHH = 0
            End If

            ' gintMASK.iNM(0, 0) switches the proposal mask on. While it is on, any positive value
            ' at the destination slot refuses the drop.
            If gintMASK.iNM(0, 0) <> 0 And
                                            gintMASK.iNM(DstDD, DstHH) > 0 Then
                ' gintMASK.iNM is indexed directly by DstDD and DstHH. For the header column it
                ' therefore reads the entry named by intNarabiD(0) and intNarabiH(0). The message
                ' box is owned by mdi2020.Instance, just like every other message in this handler.
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "提案マスクされています", "理由表示")
                '移動先の固定
                TeDDD.sTT = 0
                ' Only sTT of TeDDD is reset here, and its sDD and sHH stay as set above. TeDDS is
                ' cleared so the drag ends. This exit asks for no repaint.
                Call sTeTCRTClear(TeDDS)
                inPicMouseUp = False
                Exit Sub
            End If

            Dim TempD As Integer
            Dim TempH As Integer
            ' SNO_S, VJH_D, SNO_D and VJH_AR_D are filled by the Select Case branch that matches
            ' crltVkind. They are then passed in pairs to the mask checks: first the lesson number
            ' and intHOPT of the source slot, then those of the destination slot. The Select Case
            ' has no Case Else. For a crltVkind outside 1 to 4 these four stay 0, and TeDDD keeps
            ' only what was set above.
            Dim SNO_S As Integer = 0
            Dim VJH_D As Integer = 0
            Dim SNO_D As Integer = 0
            Dim VJH_AR_D As Integer = 0
            ' iCRLT holds the CRLT group picked for a Sentaku destination. The same variable
            ' serves all four cases, and each case sets it before reading it.
            Dim iCRLT As Integer
            ' In the Sentaku reassignment paths, nJNO starts as the source's own group number,
            ' TeDDS.JNO. Some of those paths then reuse it as a For counter over all groups, after
            ' which it no longer names the source group.
            Dim nJNO As Integer

            ' Only a drop on a row of the table is handled here, and only if the source or the
            ' destination carries data. Otherwise the final Else clears the source and repaints.
            If CELL_No > 0 AndAlso CELL_No <= Tenav3tblVICnt AndAlso Not (TeDDS.IsCleared() AndAlso TeDDD.IsCleared()) Then

                ' crltVkind selects the kind of row dropped on: 4 teacher (sTT, up to gintTeach),
                ' 3 Lesson (sLL, up to gintLesson), 2 room (sRR, up to gintRoom), 1 class (sCC, up
                ' to gintClass). Each case fills the remaining destination fields from whatever
                ' occupies that row at DstDD/DstHH.
                Select Case Tenav3tblVI(CELL_No).crltVkind
                    Case 4
                        ' TempD is the entity number shown on the dropped-on row. In this case it
                        ' is taken as a teacher number.
                        TempD = Tenav3tblVI(CELL_No).crltNumV

                        ' sTC is copied from the source in all four cases, so the sTC comparisons
                        ' further down always hold within this handler.
                        TeDDD.sTC = TeDDS.sTC
                        ' Example: a row with crltNumV 7 makes TeDDD.sTT 7. The slot read below is
                        ' then InTeach2020(7).DDHH(sDD)(sHH), at the DD and HH given by the
                        ' column.
                        TeDDD.sTT = TempD

                        ' A teacher number outside 1 to gintTeach cancels the drop.
                        If TeDDD.sTT < 1 Or TeDDD.sTT > gintTeach Then
                            TeDDD.sTT = 0
                            Call sTeTCRTClear(TeDDS)
                            inPicMouseUp = False
                            Exit Sub
                        End If
                        '入れ替え先の固定
                        If InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
                            ' An intHOPT below 29 marks the occupying entry as a JUGYO lesson (sSJ
                            ' 1), whose other fields come from CRLT(0). A value of 29 or more
                            ' marks a Sentaku entry (sSJ 2), whose fields come from one of its
                            ' CRLT groups.
                            If InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT < 29 Then
                                ' The occupying entry gives the destination its lesson number sJJ,
                                ' its block number sjNUM and its part number sKnum. The sLEN count
                                ' further down uses sJJ and sjNUM.
                                TeDDD.sJJ = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
                                TeDDD.sjNUM = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
                                TeDDD.sKnum = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum

                                ' For a JUGYO lesson only CRLT(0) is read. sTT is not taken from
                                ' it but stays the row's teacher, so the destination always names
                                ' the teacher that was dropped on.
                                TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT(0).intC
                                TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT(0).intR
                                TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT(0).intL
                                TeDDD.sSJ = 1
                            Else
                                ' The Sentaku path copies the same three numbers from the slot. It
                                ' differs only in where class, room and subject come from: a
                                ' chosen CRLT group instead of CRLT(0).
                                TeDDD.sJJ = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
                                TeDDD.sjNUM = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
                                TeDDD.sKnum = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum

                                ' The loop picks the first CRLT group whose teacher is the
                                ' dropped-on teacher and whose jFlg has ○ at position sKnum.
                                ' Without an Exit For, iCRLT ends at intCRLTMAX + 1, and the next
                                ' test turns that back into group 1. With intCRLTMAX 0 the loop
                                ' body never runs and group 1 is used.
                                For iCRLT = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                                    If (TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intT And
                                                            Mid(Sentaku(TeDDD.sJJ).CRLT(iCRLT).jFlg,
                                                            TeDDD.sKnum, 1) = "○") Then
                                        Exit For
                                    End If
                                Next

                                If iCRLT > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                                    iCRLT = 1
                                End If

                                ' The chosen group supplies class, room and subject. sTT again
                                ' stays the row's teacher, even when group 1 was taken by default
                                ' and names a different teacher.
                                TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intC
                                TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intR
                                TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intL
                                TeDDD.sSJ = 2
                            End If
                        Else
                            ' An empty destination slot gets sJJ 0 and sSJ 0. The fields not given
                            ' by the row are taken from the source.
                            TeDDD.sJJ = 0
                            TeDDD.sCC = TeDDS.sCC
                            TeDDD.sRR = TeDDS.sRR
                            ' sLL is set to 0 rather than copied. sjNUM and sKnum are not written
                            ' on this branch, so they keep whatever TeDDD held before this drop.
                            TeDDD.sLL = 0
                            TeDDD.sSJ = 0
                        End If
                        ' The source slot is read through the table of the row's kind, indexed by
                        ' the source's own sTT, sDD and sHH. A source whose DD and HH were reset
                        ' to 0 above is read at DDHH(0)(0) of that table.
                        SNO_S = TeDDS.sJJ
                        ' Only the first entry of IntNKJH_AR is read, for the source as well as
                        ' for the destination.
                        VJH_D = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                        SNO_D = TeDDD.sJJ
                        ' VJH_AR_D reads the same slot that filled TeDDD above. For an occupied
                        ' slot it is the intHOPT that chose between the JUGYO and Sentaku paths.
                        ' For an empty slot it is whatever that entry holds.
                        VJH_AR_D = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT

                    Case 3
                        TempD = Tenav3tblVI(CELL_No).crltNumV

                        TeDDD.sTC = TeDDS.sTC
                        TeDDD.sLL = TempD
                        ' ggFlg1 is fixed at 1 and is used only as the IntNKJH_AR index, so this
                        ' case reads the first entry just as the teacher case does. It is declared
                        ' inside the Case block, which is why the room case can declare the same
                        ' name again.
                        Dim ggFlg1 As Integer = 1

                        If TeDDD.sLL < 1 Or TeDDD.sLL > gintLesson Then
                            ' A Lesson number outside 1 to gintLesson ends the drop. Here TeDDD,
                            ' not TeDDS, is passed to sTeTCRTClear, so the source selection is not
                            ' cleared on this exit.
                            Call sTeTCRTClear(TeDDD)
                            inPicMouseUp = False
                            Exit Sub
                        End If
                        '入れ替え先の固定
                        If InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
                            ' This follows the teacher case with the roles swapped. sLL stays the
                            ' row's subject, while sCC, sRR and sTT come from the occupying
                            ' lesson, from CRLT(0) for JUGYO or from the chosen group for Sentaku.
                            If InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intHOPT < 29 Then
                                TeDDD.sJJ = InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intNum
                                TeDDD.sjNUM = InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intJnum
                                TeDDD.sKnum = InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intKnum

                                TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT(0).intC
                                TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT(0).intR
                                TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT(0).intT
                                TeDDD.sSJ = 1
                            Else
                                TeDDD.sJJ = InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intNum
                                TeDDD.sjNUM = InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intJnum
                                TeDDD.sKnum = InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intKnum

                                For iCRLT = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                                    ' Here the group must have the row's subject as intL. The ○
                                    ' position is the slot's intKnum, the same value just copied
                                    ' into TeDDD.sKnum.
                                    If (TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intL And
                                                Mid(Sentaku(TeDDD.sJJ).CRLT(iCRLT).jFlg,
                                                InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intKnum, 1) = "○") Then
                                        Exit For
                                    End If
                                Next

                                If iCRLT > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                                    iCRLT = 1
                                End If
                                TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intC
                                TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intR
                                TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intT
                                TeDDD.sSJ = 2
                            End If
                        Else
                            TeDDD.sJJ = 0
                            TeDDD.sCC = TeDDS.sCC
                            ' For an empty slot sRR becomes 0, while sCC and sTT come from the
                            ' source. The destination thus keeps the source's class and teacher.
                            TeDDD.sRR = 0
                            TeDDD.sTT = TeDDS.sTT
                            TeDDD.sSJ = 0
                        End If
                        SNO_S = TeDDS.sJJ
                        ' As in the teacher case, the source intHOPT is read from the Lesson table
                        ' at the source's own sLL, sDD and sHH.
                        VJH_D = InLesson2020(TeDDS.sLL).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ggFlg1).intHOPT
                        SNO_D = TeDDD.sJJ
                        VJH_AR_D = InLesson2020(TeDDD.sLL).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intHOPT

                    Case 2
                        ' For a room row, TempD is taken as a room number.
                        TempD = Tenav3tblVI(CELL_No).crltNumV

                        TeDDD.sTC = TeDDS.sTC
                        ' TempH repeats the CELL_No formula with the same inputs, so it always
                        ' equals CELL_No.
                        TempH = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
                        TeDDD.sRR = TempD
                        Dim ggFlg1 As Integer = 1
                        If TeDDD.sRR < 1 Or TeDDD.sRR > gintRoom Then
                            ' As in the Lesson case, a room number outside 1 to gintRoom clears
                            ' TeDDD. TeDDS is not passed on this exit.
                            Call sTeTCRTClear(TeDDD)
                            inPicMouseUp = False
                            Exit Sub
                        End If
                        '入れ替え先の固定
                        If InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
                            ' For a room, the occupying lesson supplies sCC, sLL and sTT, and sRR
                            ' stays the row's room. The JUGYO and Sentaku split on intHOPT is the
                            ' same as in the other cases.
                            If InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intHOPT < 29 Then
                                TeDDD.sJJ = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intNum
                                TeDDD.sjNUM = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intJnum
                                TeDDD.sKnum = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intKnum '230928

                                TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT(0).intC
                                TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT(0).intL
                                TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT(0).intT
                                TeDDD.sSJ = 1
                            Else
                                TeDDD.sJJ = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intNum
                                TeDDD.sjNUM = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intJnum
                                TeDDD.sKnum = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intKnum '230928
                                For iCRLT = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                                    ' The group must name the row's room as intR and carry ○ at
                                    ' the slot's intKnum. If none does, group 1 is used.
                                    If (TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intR And
                                         Mid(Sentaku(TeDDD.sJJ).CRLT(iCRLT).jFlg, InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intKnum, 1) = "○") Then
                                        Exit For
                                    End If
                                Next

                                If iCRLT > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                                    iCRLT = 1
                                End If

                                TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intC
                                TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intL
                                TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intT
                                TeDDD.sSJ = 2
                            End If
                        Else
                            TeDDD.sJJ = 0
                            TeDDD.sCC = TeDDS.sCC
                            ' An empty room slot takes class and teacher from the source and sets
                            ' sLL to 0.
                            TeDDD.sLL = 0
                            TeDDD.sTT = TeDDS.sTT
                            TeDDD.sSJ = 0
                        End If
                        SNO_S = TeDDS.sJJ
                        VJH_D = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(ggFlg1).intHOPT
                        SNO_D = TeDDD.sJJ
                        VJH_AR_D = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(ggFlg1).intHOPT

                    Case 1
                        ' For a class row, TempD is taken as a class number.
                        TempD = Tenav3tblVI(CELL_No).crltNumV

                        TeDDD.sTC = TeDDS.sTC
                        TeDDD.sCC = TempD
                        If TeDDD.sCC < 1 Or TeDDD.sCC > gintClass Then
                            ' A class number outside 1 to gintClass clears TeDDD only.
                            Call sTeTCRTClear(TeDDD)
                            inPicMouseUp = False
                            Exit Sub
                        End If
                        '入れ替え先の固定
                        If InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
                            ' Here sCC stays the row's class, and sRR, sLL and sTT come from the
                            ' occupying lesson. IntNKJH_AR is indexed with a literal 1 rather than
                            ' ggFlg1, which reads the same entry.
                            If InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT < 29 Then
                                TeDDD.sJJ = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
                                TeDDD.sjNUM = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
                                TeDDD.sKnum = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum '230928

                                TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT(0).intR
                                TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT(0).intL
                                TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT(0).intT
                                TeDDD.sSJ = 1
                            Else
                                TeDDD.sJJ = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
                                TeDDD.sjNUM = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
                                TeDDD.sKnum = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum '230928

                                For iCRLT = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                                    ' The group must name the row's class as intC and carry ○ at
                                    ' the slot's intKnum.
                                    If (TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intC And
                                         Mid(Sentaku(TeDDD.sJJ).CRLT(iCRLT).jFlg, InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum, 1) = "○") Then
                                        Exit For
                                    End If
                                Next

                                If iCRLT > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                                    iCRLT = 1
                                End If

                                TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intR
                                TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intL
                                TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(iCRLT).intT
                                TeDDD.sSJ = 2
                            End If
                        Else
                            TeDDD.sJJ = 0
                            TeDDD.sRR = TeDDS.sRR
                            ' An empty class slot takes room and teacher from the source and sets
                            ' sLL to 0.
                            TeDDD.sLL = 0
                            TeDDD.sTT = TeDDS.sTT
                            TeDDD.sSJ = 0
                        End If
                        SNO_S = TeDDS.sJJ
                        VJH_D = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                        SNO_D = TeDDD.sJJ
                        VJH_AR_D = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT

                End Select

                ' Each mask family is checked only when its switch is 1. A drop is refused when
                ' the source entry or the destination entry is masked, or when the destination
                ' teacher itself has optMASK 1.
                If gintTeachMASK = 1 Then
                    ' fTeachMASKCheck receives a lesson number, an intHOPT and a part number, and
                    ' any result above 0 refuses the drop. Both sides are tested, so a masked
                    ' source cannot be dropped anywhere, and a masked destination entry cannot be
                    ' displaced. Teach is indexed by the destination sTT. For an empty class, room
                    ' or Lesson slot, that is the source's teacher.
                    If fTeachMASKCheck(SNO_S, VJH_D, TeDDS.sKnum) > 0 Or fTeachMASKCheck(SNO_D, VJH_AR_D, TeDDD.sKnum) > 0 Or
                                (Teach(TeDDD.sTT).optMASK = 1) Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "先生マスクされています", "理由表示")
                        '移動先の固定
                        TeDDD.sTT = 0
                        Call sTeTCRTClear(TeDDS)
                        inPicMouseUp = False
                        Exit Sub
                    End If
                End If
                ' This is the same rule for classes, tested against the destination class.
                If gintClassMASK = 1 Then
                    If fClassMASKCheck(SNO_S, VJH_D, TeDDS.sKnum) > 0 Or fClassMASKCheck(SNO_D, VJH_AR_D, TeDDD.sKnum) > 0 Or
                                (Class_Renamed(TeDDD.sCC).optMASK = 1) Then
                        ' Class_Renamed is indexed by the destination sCC. After a drop onto an
                        ' empty teacher, Lesson or room slot, that is the source's class.
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "クラスマスクされています", "理由表示")
                        '移動先の固定
                        TeDDD.sCC = 0
                        Call sTeTCRTClear(TeDDS)
                        inPicMouseUp = False
                        Exit Sub
                    End If
                End If
                ' This is the same rule for Lesson entries, tested against the destination sLL.
                If gintLessonMASK = 1 Then
                    If fLessonMASKCheck(SNO_S, VJH_D, TeDDS.sKnum) > 0 Or fLessonMASKCheck(SNO_D, VJH_AR_D, TeDDD.sKnum) > 0 Or
                                (Lesson(TeDDD.sLL).optMASK = 1) Then
                        ' Lesson is indexed by the destination sLL. That value is 0 after a drop
                        ' onto an empty teacher, room or class slot, so index 0 of Lesson must
                        ' exist while this switch is on.
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "科目マスクされています", "理由表示")
                        '移動先の固定
                        TeDDD.sCC = 0
                        Call sTeTCRTClear(TeDDS)
                        inPicMouseUp = False
                        Exit Sub
                    End If
                End If

                ' sLEN counts the parts of the destination lesson that share its intJnum. With
                ' intJnum values 1, 1, 3, 3, 3 and sjNUM 3, it is 3. It stays 0 for an empty
                ' destination.
                TeDDD.sLEN = 0
                ' A destination with sJJ 0 holds no lesson. sLEN then stays 0, and no JUGYO or
                ' Sentaku entry is read.
                If TeDDD.sJJ <> 0 Then
                    If TeDDD.sSJ = 1 Then
                        ' The count runs over every part of the lesson, positions 1 to numMAX, and
                        ' not only over consecutive ones. intNKJH must hold numMAX entries.
                        For y = 1 To JUGYO(TeDDD.sJJ).numMAX
                            If TeDDD.sjNUM = JUGYO(TeDDD.sJJ).intNKJH(y).intJnum Then
                                TeDDD.sLEN = TeDDD.sLEN + 1
                            End If
                        Next
                    Else
                        ' This is the same count for a Sentaku lesson, over Sentaku(sJJ).intNKJH.
                        For y = 1 To Sentaku(TeDDD.sJJ).numMAX
                            If TeDDD.sjNUM = Sentaku(TeDDD.sJJ).intNKJH(y).intJnum Then
                                TeDDD.sLEN = TeDDD.sLEN + 1
                            End If
                        Next
                    End If
                End If

                ' Dropping a part back onto its own slot changes nothing; only the selection is
                ' cleared and the grid repainted.
                If (TeDDS.sDD = TeDDD.sDD And TeDDS.sHH = TeDDD.sHH And
                    TeDDS.sJJ = TeDDD.sJJ And TeDDS.sjNUM = TeDDD.sjNUM And TeDDS.sKnum = TeDDD.sKnum) Then
                    ' sKnum is compared as well. Dropping a part with a different part number onto
                    ' the same DD and HH therefore does not count as a no-op.
                    Call sTeTCRTClear(TeDDS)
                    Call sfrmPaintALL()
                    inPicMouseUp = False
                    Exit Sub
                End If
                ' The source may be dropped onto a row with its own teacher, class, room or
                ' subject. It is then not reassigned. Instead the automatic placement proposal
                ' runs for the source part, with mode 2 and no fixed destination (intDDD and
                ' intDHH 0).
                If Tenav3tblVI(CELL_No).crltVkind = 4 And
                                TeDDS.sTC = TeDDD.sTC And TeDDS.sTT = TeDDD.sTT Then


                    ' TeachTeNaMode 2, together with a TEACHTeNA whose intDDD and intDHH are 0,
                    ' hands sTeianGO the source part without a fixed destination. intSJ carries
                    ' sSJ, which this handler itself uses to tell a JUGYO lesson (1) from a
                    ' Sentaku one.
                    TeachTeNaMode = 2
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    ' intLEN is the source's own sLEN. The sLEN counted above belongs to TeDDD and
                    ' is not passed on.
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD
                    TEACHTeNA.intSHH = TeDDS.sHH
                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0
                    ' gintSIKO is forced to 1 only while sTeianGO runs, and is restored right
                    ' after.
                    Dim intSIKO_SAVE As Integer = gintSIKO
                    gintSIKO = 1
                    ' sTeianGO receives TenaARI and the two AnnNo values along with TEACHTeNA.
                    ' After it returns, control skips the reassignment branches and reaches the
                    ' shared end, which calls TenaariMessageBox.
                    Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = intSIKO_SAVE

                ElseIf Tenav3tblVI(CELL_No).crltVkind = 1 And
                                TeDDS.sTC = TeDDD.sTC And TeDDS.sCC = TeDDD.sCC Then

                    ' This is the same proposal for a class row, when the source already has that
                    ' class. The four proposal branches differ only in which field must match.
                    TeachTeNaMode = 2
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD
                    TEACHTeNA.intSHH = TeDDS.sHH
                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0
                    Dim intSIKO_SAVE As Integer = gintSIKO
                    gintSIKO = 1
                    Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = intSIKO_SAVE

                ElseIf Tenav3tblVI(CELL_No).crltVkind = 2 And
                               TeDDS.sTC = TeDDD.sTC And TeDDS.sRR = TeDDD.sRR Then

                    ' The same proposal runs for a room row whose room equals the source's room.
                    TeachTeNaMode = 2
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD
                    TEACHTeNA.intSHH = TeDDS.sHH
                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0
                    Dim intSIKO_SAVE As Integer = gintSIKO
                    gintSIKO = 1
                    Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = intSIKO_SAVE

                ElseIf Tenav3tblVI(CELL_No).crltVkind = 3 And
                               TeDDS.sTC = TeDDD.sTC And TeDDS.sLL = TeDDD.sLL Then

                    ' The same proposal runs for a Lesson row whose subject equals the source's
                    ' subject.
                    TeachTeNaMode = 2
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD
                    TEACHTeNA.intSHH = TeDDS.sHH
                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0
                    Dim intSIKO_SAVE As Integer = gintSIKO
                    gintSIKO = 1
                    Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = intSIKO_SAVE
                Else
                    ' A source with no CRLT data skips the reassignment and goes straight to the
                    ' shared cleanup.
                    If Not TeDDS.CRLTisEmpty() Then
                        ' Answering No abandons the drop: both selections are cleared and no
                        ' lesson data is changed.
                        If System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "授業の受け持ち先生や対象クラスまたは使用教室を変更しますか？",
                            "ＡＩ手直し", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
                            Call sTeTCRTClear(TeDDS)
                            Call sTeTCRTClear(TeDDD)
                            inPicMouseUp = False
                            Call frmTenav3_Paint(Me)
                            Exit Sub
                        End If

                        ' This branch reassigns the teacher. The same structure repeats for class,
                        ' room and Lesson below, so a change to one branch usually belongs in all
                        ' four.
                        If Tenav3tblVI(CELL_No).crltVkind = 4 And
                                    TeDDS.sTC = TeDDD.sTC And TeDDS.sTT <> TeDDD.sTT Then
                            ' add decides whether the whole lesson is changed or the moved parts
                            ' are split off first. Each path sets it to 0 before counting.
                            Dim add As Integer

                            ' sSJ 1 means the source is a JUGYO lesson. Any other value takes the
                            ' Sentaku path.
                            If TeDDS.sSJ = 1 Then
                                ' Both counters rise once per reassignment. sItteJ runs before any
                                ' field of JUGYO(sJJ) is written below.
                                TesuCNT = TesuCNT + 1
                                ItteCount = ItteCount + 1
                                Call sItteJ(TeDDS.sJJ)

                                ' An unplaced part (intDnum 0) is placed at the destination
                                ' together with its whole block. Each part's period is offset by
                                ' intKnum - intJnum. A block of parts 4, 5 and 6 with intJnum 4,
                                ' dropped at sHH 3, lands on periods 3, 4 and 5.
                                If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
                                    ' The range starts at sjNUM and has TeDDS.sLEN entries.
                                    ' TeDDS.sLEN is the source's value from before this handler,
                                    ' not the count made above for TeDDD. intDnum and intHnum are
                                    ' indexed by part position z, so they need entries up to sjNUM
                                    ' + sLEN - 1.
                                    For z = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                        JUGYO(TeDDS.sJJ).intDnum(z) = TeDDD.sDD
                                        JUGYO(TeDDS.sJJ).intHnum(z) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(z).intKnum - JUGYO(TeDDS.sJJ).intNKJH(z).intJnum
                                    Next
                                End If

                                ' add counts the ○ positions of CRLT(0) that lie outside this
                                ' block. One more is added when the part's intHOPT is 11, 12 or
                                ' 13. Counting happens only when the source matches CRLT(0) in
                                ' class, room, subject and teacher. add 0 means there is nothing
                                ' left to split from, so the whole lesson is changed.
                                add = 0
                                If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
                                    ' Example: numMAX 5, ○ at positions 1 to 4 of CRLT(0).jFlg,
                                    ' intJnum 1, 1, 2, 2, 3 and sjNUM 2. Positions 1, 2 and 5 lie
                                    ' outside the block, and only 1 and 2 carry ○, so add is 2. An
                                    ' intHOPT of 12 for the dragged part would make it 3.
                                    For y = 1 To JUGYO(TeDDS.sJJ).numMAX

                                        If Not (JUGYO(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM) Then
                                            If Mid(JUGYO(TeDDS.sJJ).CRLT(0).jFlg, y, 1) = "○" Then
                                                add = add + 1
                                            End If
                                        End If
                                    Next

                                    'jikansuu 変更
                                    If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or
                                                JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Or
                                                JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
                                        add = add + 1
                                    End If

                                End If

                                ' The whole lesson is changed unless all of these hold: gSPFlgS is
                                ' non-zero, TeDDS.Shift is non-zero, the target differs, and add
                                ' is above 0. When they all hold, the lesson is split first and
                                ' the change applied afterwards. Shift 1 splits off every part of
                                ' the block (fJSplit by sjNUM), and any other Shift splits off
                                ' only the single part (fJSplit2 by sKnum).
                                If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or add = 0 Then
                                    ' The second argument is the kind code matching crltVkind, 4
                                    ' for a teacher. It is followed by the old and the new number.
                                    ' All of them are narrowed with CShort, so a value above 32767
                                    ' would overflow the conversion.
                                    Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))
                                Else
                                    ' The split routine is chosen by TeDDS.Shift, not by the local
                                    ' Shift read from the keyboard at the top of this handler.
                                    Select Case TeDDS.Shift
                                        Case 1 '全ての指定部分業
                                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                                        Case Else '単コマ

                                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                                    End Select
                                    Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))
                                End If
                            Else
                                TesuCNT = TesuCNT + 1
                                ItteCount = ItteCount + 1
                                ' The Sentaku path raises the same two counters and calls sItteS
                                ' instead of sItteJ, again before any write to Sentaku(sJJ).
                                Call sItteS(TeDDS.sJJ)

                                ' An unplaced block is placed just as in the JUGYO path, here on
                                ' the Sentaku arrays.
                                If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
                                    For z = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                        Sentaku(TeDDS.sJJ).intDnum(z) = TeDDD.sDD
                                        Sentaku(TeDDS.sJJ).intHnum(z) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(z).intKnum - Sentaku(TeDDS.sJJ).intNKJH(z).intJnum
                                    Next
                                End If

                                ' For a Sentaku entry the counting runs on the group the source
                                ' came from (TeDDS.JNO). The extra count for intHOPT 31, 32 or 33
                                ' applies only when that group has more than one ○, so a group
                                ' holding a single part never adds it.
                                add = 0
                                nJNO = TeDDS.JNO
                                ' Counting runs only when the source matches group nJNO in class,
                                ' room, subject and teacher. If any of them differs, add stays 0
                                ' and the whole lesson is changed.
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(nJNO).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(nJNO).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(nJNO).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(nJNO).intT Then
                                    For y = 1 To Sentaku(TeDDS.sJJ).numMAX
                                        If Not (Sentaku(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM) Then
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "○" Then
                                                add = add + 1
                                            End If
                                        End If
                                    Next
                                    'jikansuu 変更
                                    If Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or
                                                Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32 Or
                                                Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then

                                        ' Example: if group nJNO has ○ at positions 2 and 4 only,
                                        ' nn is 2 and add rises by one. With a single ○, nn is 1
                                        ' and add is unchanged.
                                        nn = 0
                                        For y = 1 To Sentaku(TeDDS.sJJ).numMAX
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "○" Then
                                                nn = nn + 1
                                            End If
                                        Next

                                        If nn > 1 Then
                                            add = add + 1
                                        End If
                                    End If

                                End If

                                ' Without a split there are two cases. When add is 0 but a split
                                ' was requested, only group nJNO changes, and only if its teacher
                                ' is the source teacher. Otherwise every group whose teacher is
                                ' the source teacher changes. The For loop reuses nJNO as its
                                ' counter.
                                If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or add = 0 Then
                                    If add = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                        If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(nJNO).intT Then
                                            ' Only group nJNO is changed here, and only while its
                                            ' teacher is still the source teacher. Otherwise this
                                            ' drop changes no group, although TesuCNT and
                                            ' ItteCount have already risen.
                                            Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, nJNO)
                                        End If
                                    Else
                                        ' Example: with intCRLTMAX 3, and groups 1 and 3 taught by
                                        ' the source teacher, sSchange runs for groups 1 and 3.
                                        ' After the loop nJNO is 4.
                                        For nJNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                            If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(nJNO).intT Then
                                                Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, nJNO)
                                            End If
                                        Next
                                    End If
                                Else
                                    ' The split happens only when group nJNO still has the source
                                    ' teacher; otherwise nothing is changed.
                                    If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(nJNO).intT Then

                                        ' At most 50 CRLT groups are allowed. At the limit the
                                        ' drop is abandoned with a message. intCRLTMAX is pinned
                                        ' to 50, which also pulls any larger count back to 50.
                                        If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                            System.Windows.Forms.MessageBox.Show(mdi2020.Instance,
                                                "これ以上分割できません。処理を中断します", "分割可能数を超過しました",
                                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                                            Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                            Call sTeTCRTClear(TeDDS)
                                            Call sTeTCRTClear(TeDDD)
                                            ' This exit clears both selections and repaints. The
                                            ' counters and the sItteS call above have already run
                                            ' by this point.
                                            Call sJSSETALL(False)
                                            Call sfrmPaintALL()
                                            inPicMouseUp = False
                                            Exit Sub
                                        End If

                                        ' The split appends a new group that starts from group
                                        ' nJNO (Clones) with the same JName. The loop then moves ○
                                        ' marks into it: Shift 1 moves every part of the block
                                        ' (intJnum = sjNUM), and a larger Shift moves only the
                                        ' part with intKnum = sKnum. Moved positions are blanked
                                        ' with a full-width space in group nJNO. All other
                                        ' positions of the new group are blanked, so the new group
                                        ' holds only the moved parts.
                                        Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                        ' The new group takes the index intCRLTMAX has after the
                                        ' increment. With three groups, the copy of group nJNO
                                        ' becomes group 4.
                                        Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(nJNO).Clones
                                        Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(nJNO)

                                        ' jFlg must be at least numMAX characters long, because
                                        ' the Mid statement replaces characters in place and
                                        ' cannot lengthen the string.
                                        For y = 1 To Sentaku(TeDDS.sJJ).numMAX

                                            If TeDDS.Shift = 1 Then '全ての指定部分業

                                                If Sentaku(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM Then
                                                    ' Example with Shift 1: sjNUM 2, numMAX 3 and
                                                    ' intJnum 1, 2, 2. Positions 2 and 3 are blanked in
                                                    ' group nJNO and set to ○ in the new group. Position
                                                    ' 1 is blanked in the new group, and group nJNO
                                                    ' keeps whatever it had there.
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "　"
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "○"
                                                Else
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "　"
                                                End If
                                            ElseIf TeDDS.Shift > 1 Then
                                                If Sentaku(TeDDS.sJJ).intNKJH(y).intKnum = TeDDS.sKnum Then
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "　"
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "○"
                                                Else
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "　"
                                                End If
                                            End If
                                        Next
                                        ' Only the new group gets the new teacher. The parts left
                                        ' in group nJNO keep the old one.
                                        Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, Sentaku(TeDDS.sJJ).intCRLTMAX)
                                    End If
                                End If
                            End If

                            ' A source that was not placed (DD and HH both 0) now gets a placement
                            ' proposal. A placed source instead has its destination slot marked 99
                            ' in TenaARI. That path exits on its own, so it repeats the cleanup
                            ' itself and skips the message box at the end of the handler.
                            If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then

                                TeachTeNaMode = 2
                                TEACHTeNA.intSJ = TeDDS.sSJ
                                TEACHTeNA.intNum = TeDDS.sJJ
                                TEACHTeNA.intJnum = TeDDS.sjNUM
                                TEACHTeNA.intKnum = TeDDS.sKnum
                                TEACHTeNA.intLEN = TeDDS.sLEN
                                TEACHTeNA.intSDD = TeDDS.sDD
                                TEACHTeNA.intSHH = TeDDS.sHH
                                TEACHTeNA.intDDD = 0
                                TEACHTeNA.intDHH = 0
                                Dim intSIKO_SAVE As Integer = gintSIKO
                                gintSIKO = 1
                                Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                                gintSIKO = intSIKO_SAVE
                            Else
                                TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99 '入れ替え対象枠をACTに
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Call sJSSETALL(False)
                                Call sfrmPaintALL()
                                inPicMouseUp = False
                                Exit Sub
                            End If

                        ElseIf Tenav3tblVI(CELL_No).crltVkind = 1 And
                                   TeDDS.sTC = TeDDD.sTC And TeDDS.sCC <> TeDDD.sCC Then
                            ' This branch reassigns the class and passes kind 1 to sJchange and
                            ' sSchange.
                            Dim add As Integer

                            ' The class branch repeats the teacher branch step by step. Only the
                            ' field tested, sCC, and the kind code 1 differ.
                            If TeDDS.sSJ = 1 Then
                                TesuCNT = TesuCNT + 1
                                ItteCount = ItteCount + 1
                                Call sItteJ(TeDDS.sJJ)

                                If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
                                    For z = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                        JUGYO(TeDDS.sJJ).intDnum(z) = TeDDD.sDD
                                        JUGYO(TeDDS.sJJ).intHnum(z) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(z).intKnum - JUGYO(TeDDS.sJJ).intNKJH(z).intJnum
                                    Next
                                End If

                                add = 0
                                If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
                                    For y = 1 To JUGYO(TeDDS.sJJ).numMAX
                                        If Not (JUGYO(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM) Then
                                            If Mid(JUGYO(TeDDS.sJJ).CRLT(0).jFlg, y, 1) = "○" Then
                                                add = add + 1
                                            End If
                                        End If
                                    Next

                                    'jikansuu 変更
                                    If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or
                                    JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Or
                                    JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
                                        add = add + 1
                                    End If

                                End If

                                ' This branch is entered only when the classes differ, so the sCC
                                ' comparison here is False. The choice rests on gSPFlgS, Shift and
                                ' add.
                                If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or add = 0 Then
                                    Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
                                Else
                                    Select Case TeDDS.Shift
                                        Case 1 '全ての指定部分業
                                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                                        Case Else '単コマ

                                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                                    End Select
                                    Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
                                End If
                            Else
                                TesuCNT = TesuCNT + 1
                                ItteCount = ItteCount + 1
                                Call sItteS(TeDDS.sJJ)

                                If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
                                    For z = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                        Sentaku(TeDDS.sJJ).intDnum(z) = TeDDD.sDD
                                        Sentaku(TeDDS.sJJ).intHnum(z) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(z).intKnum - Sentaku(TeDDS.sJJ).intNKJH(z).intJnum
                                    Next
                                End If
                                add = 0
                                ' nJNO is again the source's group, TeDDS.JNO. The counting below
                                ' uses it before any loop reuses the variable.
                                nJNO = TeDDS.JNO
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(nJNO).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(nJNO).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(nJNO).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(nJNO).intT Then
                                    For y = 1 To Sentaku(TeDDS.sJJ).numMAX
                                        If Not (Sentaku(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM) Then
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "○" Then
                                                add = add + 1
                                            End If
                                        End If
                                    Next
                                    'jikansuu 変更
                                    If Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or
                                           Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32 Or
                                           Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then

                                        nn = 0
                                        For y = 1 To Sentaku(TeDDS.sJJ).numMAX
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "○" Then
                                                nn = nn + 1
                                            End If
                                        Next

                                        If nn > 1 Then
                                            add = add + 1
                                        End If
                                    End If
                                End If

                                If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or add = 0 Then
                                    If add = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                        ' Only group nJNO changes here, and only if its class is
                                        ' still the source class. The loop form below changes
                                        ' every group that holds the source class.
                                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(nJNO).intC Then
                                            Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, nJNO)
                                        End If
                                    Else
                                        For nJNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                            If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(nJNO).intC Then
                                                Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, nJNO)
                                            End If
                                        Next
                                    End If

                                Else
                                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(nJNO).intC Then

                                        If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "これ以上分割できません。処理を中断します", "分割可能数を超過しました", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                                            Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                            Call sTeTCRTClear(TeDDS)
                                            Call sTeTCRTClear(TeDDD)
                                            Call sJSSETALL(False)
                                            Call sfrmPaintALL()
                                            inPicMouseUp = False
                                            Exit Sub
                                        End If

                                        ' This is the same split as in the teacher branch. A copy
                                        ' of group nJNO is appended, the selected parts move into
                                        ' it, and sSchange then changes only the new group's
                                        ' class.
                                        Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                        Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(nJNO).Clones
                                        Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(nJNO)
                                        For y = 1 To Sentaku(TeDDS.sJJ).numMAX

                                            If TeDDS.Shift = 1 Then '全ての指定部分業
                                                If Sentaku(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM Then
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "　"
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "○"
                                                Else
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "　"
                                                End If
                                            ElseIf TeDDS.Shift > 1 Then
                                                If Sentaku(TeDDS.sJJ).intNKJH(y).intKnum = TeDDS.sKnum Then
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "　"
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "○"
                                                Else
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "　"
                                                End If
                                            End If
                                        Next
                                        Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, Sentaku(TeDDS.sJJ).intCRLTMAX)
                                    End If
                                End If
                            End If

                            ' As in the teacher branch, an unplaced source goes to the proposal. A
                            ' placed one has its destination slot marked 99 and exits here.
                            If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then

                                TeachTeNaMode = 2
                                TEACHTeNA.intSJ = TeDDS.sSJ
                                TEACHTeNA.intNum = TeDDS.sJJ
                                TEACHTeNA.intJnum = TeDDS.sjNUM
                                TEACHTeNA.intKnum = TeDDS.sKnum
                                TEACHTeNA.intLEN = TeDDS.sLEN
                                TEACHTeNA.intSDD = TeDDS.sDD
                                TEACHTeNA.intSHH = TeDDS.sHH
                                TEACHTeNA.intDDD = 0
                                TEACHTeNA.intDHH = 0
                                Dim intSIKO_SAVE As Integer = gintSIKO
                                gintSIKO = 1
                                Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                                gintSIKO = intSIKO_SAVE
                            Else
                                TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99 '入れ替え対象枠をACTに
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Call sJSSETALL(False)
                                Call sfrmPaintALL()
                                inPicMouseUp = False
                                Exit Sub
                            End If

                        ElseIf Tenav3tblVI(CELL_No).crltVkind = 2 And
                                   TeDDS.sTC = TeDDD.sTC And TeDDS.sRR <> TeDDD.sRR Then
                            ' This branch reassigns the room and passes kind 2 to sJchange and
                            ' sSchange.
                            Dim add As Integer

                            ' The room branch follows the same steps, with sRR and kind code 2.
                            If TeDDS.sSJ = 1 Then
                                TesuCNT = TesuCNT + 1
                                ItteCount = ItteCount + 1
                                Call sItteJ(TeDDS.sJJ)

                                If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
                                    For z = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                        JUGYO(TeDDS.sJJ).intDnum(z) = TeDDD.sDD
                                        JUGYO(TeDDS.sJJ).intHnum(z) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(z).intKnum - JUGYO(TeDDS.sJJ).intNKJH(z).intJnum
                                    Next
                                End If
                                add = 0
                                If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
                                    For y = 1 To JUGYO(TeDDS.sJJ).numMAX
                                        If Not (JUGYO(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM) Then
                                            If Mid(JUGYO(TeDDS.sJJ).CRLT(0).jFlg, y, 1) = "○" Then
                                                add = add + 1
                                            End If
                                        End If
                                    Next

                                    'jikansuu 変更
                                    If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or
                                    JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Or
                                    JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
                                        add = add + 1
                                    End If

                                End If

                                ' This branch is entered only when the rooms differ, so the
                                ' decision rests on gSPFlgS, Shift and add.
                                If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or add = 0 Then
                                    Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
                                Else
                                    Select Case TeDDS.Shift
                                        Case 1 '全ての指定部分業
                                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                                        Case Else '単コマ

                                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                                    End Select
                                    Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
                                End If
                            Else
                                TesuCNT = TesuCNT + 1
                                ItteCount = ItteCount + 1
                                Call sItteS(TeDDS.sJJ)

                                If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
                                    For z = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                        Sentaku(TeDDS.sJJ).intDnum(z) = TeDDD.sDD
                                        Sentaku(TeDDS.sJJ).intHnum(z) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(z).intKnum - Sentaku(TeDDS.sJJ).intNKJH(z).intJnum
                                    Next
                                End If
                                add = 0
                                nJNO = TeDDS.JNO
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(nJNO).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(nJNO).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(nJNO).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(nJNO).intT Then
                                    For y = 1 To Sentaku(TeDDS.sJJ).numMAX
                                        If Not (Sentaku(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM) Then
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "○" Then
                                                add = add + 1
                                            End If
                                        End If
                                    Next
                                    'jikansuu 変更
                                    If Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or
                                            Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32 Or
                                            Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then

                                        nn = 0
                                        For y = 1 To Sentaku(TeDDS.sJJ).numMAX
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "○" Then
                                                nn = nn + 1
                                            End If
                                        Next

                                        If nn > 1 Then
                                            add = add + 1
                                        End If
                                    End If
                                End If

                                If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or add = 0 Then
                                    If add = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                        ' Only group nJNO is changed, and only while its room is
                                        ' still the source room.
                                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(nJNO).intR Then
                                            Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, nJNO)
                                        End If
                                    Else
                                        For nJNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                            If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(nJNO).intR Then
                                                Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, nJNO)
                                            End If
                                        Next
                                    End If
                                Else
                                    ' This split test also compares TeDDS.JNO with nJNO. On this
                                    ' path nJNO still holds TeDDS.JNO, because the For loop that
                                    ' reuses it lies in the other branch, so that comparison
                                    ' holds.
                                    If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(nJNO).intR And TeDDS.JNO = nJNO Then

                                        If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "これ以上分割できません。処理を中断します", "分割可能数を超過しました", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                                            Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                            Call sTeTCRTClear(TeDDS)
                                            Call sTeTCRTClear(TeDDD)
                                            Call sJSSETALL(False)
                                            Call sfrmPaintALL()
                                            inPicMouseUp = False
                                            Exit Sub
                                        End If

                                        ' The split appends a group just as in the teacher branch,
                                        ' and sSchange then changes the room of the new group
                                        ' only.
                                        Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                        Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(nJNO).Clones
                                        Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(nJNO)
                                        For y = 1 To Sentaku(TeDDS.sJJ).numMAX
                                            If TeDDS.Shift = 1 Then '全ての指定部分業
                                                If Sentaku(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM Then
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "　"
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "○"
                                                Else
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "　"
                                                End If
                                            ElseIf TeDDS.Shift > 1 Then
                                                If Sentaku(TeDDS.sJJ).intNKJH(y).intKnum = TeDDS.sKnum Then
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "　"
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "○"
                                                Else
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "　"
                                                End If
                                            End If
                                        Next
                                        Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, Sentaku(TeDDS.sJJ).intCRLTMAX)
                                    End If
                                End If
                            End If
                            ' The ending is the same as in the other branches: a proposal for an
                            ' unplaced source, or the 99 mark and an early exit.
                            If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then

                                TeachTeNaMode = 2
                                TEACHTeNA.intSJ = TeDDS.sSJ
                                TEACHTeNA.intNum = TeDDS.sJJ
                                TEACHTeNA.intJnum = TeDDS.sjNUM
                                TEACHTeNA.intKnum = TeDDS.sKnum
                                TEACHTeNA.intLEN = TeDDS.sLEN
                                TEACHTeNA.intSDD = TeDDS.sDD
                                TEACHTeNA.intSHH = TeDDS.sHH
                                TEACHTeNA.intDDD = 0
                                TEACHTeNA.intDHH = 0
                                Dim intSIKO_SAVE As Integer = gintSIKO
                                gintSIKO = 1
                                Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                                gintSIKO = intSIKO_SAVE
                            Else
                                TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99 '入れ替え対象枠をACTに
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Call sJSSETALL(False)
                                Call sfrmPaintALL()
                                inPicMouseUp = False
                                Exit Sub
                            End If

                        ElseIf Tenav3tblVI(CELL_No).crltVkind = 3 And
                                   TeDDS.sTC = TeDDD.sTC And TeDDS.sLL <> TeDDD.sLL Then
                            ' This branch handles a drop onto another Lesson row. It follows the
                            ' same counting and split steps, keyed on sLL.
                            Dim add As Integer

                            ' The Lesson branch follows the same steps, with sLL and kind code 3.
                            If TeDDS.sSJ = 1 Then
                                TesuCNT = TesuCNT + 1
                                ItteCount = ItteCount + 1
                                Call sItteJ(TeDDS.sJJ)

                                If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
                                    For z = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                        JUGYO(TeDDS.sJJ).intDnum(z) = TeDDD.sDD
                                        JUGYO(TeDDS.sJJ).intHnum(z) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(z).intKnum - JUGYO(TeDDS.sJJ).intNKJH(z).intJnum
                                    Next
                                End If

                                add = 0
                                If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
                                    For y = 1 To JUGYO(TeDDS.sJJ).numMAX
                                        If Not (JUGYO(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM) Then
                                            If Mid(JUGYO(TeDDS.sJJ).CRLT(0).jFlg, y, 1) = "○" Then
                                                add = add + 1
                                            End If
                                        End If
                                    Next

                                    'jikansuu 変更
                                    If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or
                                    JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Or
                                    JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
                                        add = add + 1
                                    End If

                                End If

                                ' This branch is entered only when the subjects differ, so the
                                ' choice rests on gSPFlgS, Shift and add.
                                If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sLL = TeDDD.sLL Or add = 0 Then
                                    Call sJchange(CShort(TeDDS.sJJ), 3, CShort(TeDDS.sLL), CShort(TeDDD.sLL))
                                Else
                                    Select Case TeDDS.Shift
                                        Case 1 '全ての指定部分業
                                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                                        Case Else '単コマ

                                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                                    End Select
                                    Call sJchange(CShort(TeDDS.sJJ), 3, CShort(TeDDS.sLL), CShort(TeDDD.sLL))
                                End If
                            Else
                                TesuCNT = TesuCNT + 1
                                ItteCount = ItteCount + 1
                                Call sItteS(TeDDS.sJJ)

                                If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
                                    For z = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                        Sentaku(TeDDS.sJJ).intDnum(z) = TeDDD.sDD
                                        Sentaku(TeDDS.sJJ).intHnum(z) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(z).intKnum - Sentaku(TeDDS.sJJ).intNKJH(z).intJnum
                                    Next
                                End If

                                add = 0
                                nJNO = TeDDS.JNO
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(nJNO).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(nJNO).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(nJNO).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(nJNO).intT Then

                                    For y = 1 To Sentaku(TeDDS.sJJ).numMAX
                                        If Not (Sentaku(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM) Then
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "○" Then
                                                add = add + 1
                                            End If
                                        End If
                                    Next
                                    'jikansuu 変更
                                    If Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or
                                            Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32 Or
                                            Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then

                                        nn = 0
                                        For y = 1 To Sentaku(TeDDS.sJJ).numMAX
                                            If Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "○" Then
                                                nn = nn + 1
                                            End If
                                        Next

                                        If nn > 1 Then
                                            add = add + 1
                                        End If
                                    End If

                                End If

                                If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sLL = TeDDD.sLL Or add = 0 Then
                                    If add = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                        ' Only group nJNO is changed, and only while its subject
                                        ' is still the source subject.
                                        If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(nJNO).intL Then
                                            Call sSchange(TeDDS.sJJ, 3, TeDDS.sLL, TeDDD.sLL, nJNO)
                                        End If
                                    Else
                                        For nJNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(nJNO).intL Then
                                                Call sSchange(TeDDS.sJJ, 3, TeDDS.sLL, TeDDD.sLL, nJNO)
                                            End If
                                        Next

                                    End If
                                Else
                                    ' As in the room branch, TeDDS.JNO = nJNO holds here, because
                                    ' nJNO has not been reused on this path.
                                    If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(nJNO).intL And TeDDS.JNO = nJNO Then

                                        If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                            System.Windows.Forms.MessageBox.Show(mdi2020.Instance,
                                                "これ以上分割できません。処理を中断します", "分割可能数を超過しました",
                                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                                            Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                            Call sTeTCRTClear(TeDDS)
                                            Call sTeTCRTClear(TeDDD)
                                            Call sJSSETALL(False)
                                            Call sfrmPaintALL()
                                            inPicMouseUp = False
                                            Exit Sub
                                        End If

                                        ' At 50 groups the exit above stops before this increment,
                                        ' so this path never raises intCRLTMAX past 50.
                                        Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                        Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(nJNO).Clones
                                        Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(nJNO)
                                        For y = 1 To Sentaku(TeDDS.sJJ).numMAX

                                            If TeDDS.Shift = 1 Then '全ての指定部分業
                                                If Sentaku(TeDDS.sJJ).intNKJH(y).intJnum = TeDDS.sjNUM Then
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "　"
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "○"
                                                Else
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "　"
                                                End If
                                            ElseIf TeDDS.Shift > 1 Then
                                                If Sentaku(TeDDS.sJJ).intNKJH(y).intKnum = TeDDS.sKnum Then
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(nJNO).jFlg, y, 1) = "　"
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "○"
                                                Else
                                                    Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, y, 1) = "　"
                                                End If
                                            End If
                                        Next
                                        Call sSchange(TeDDS.sJJ, 3, TeDDS.sLL, TeDDD.sLL, Sentaku(TeDDS.sJJ).intCRLTMAX)
                                    End If
                                End If
                            End If

                            ' The ending is the same as in the other three branches.
                            If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then

                                TeachTeNaMode = 2
                                TEACHTeNA.intSJ = TeDDS.sSJ
                                TEACHTeNA.intNum = TeDDS.sJJ
                                TEACHTeNA.intJnum = TeDDS.sjNUM
                                TEACHTeNA.intKnum = TeDDS.sKnum
                                TEACHTeNA.intLEN = TeDDS.sLEN
                                TEACHTeNA.intSDD = TeDDS.sDD
                                TEACHTeNA.intSHH = TeDDS.sHH
                                TEACHTeNA.intDDD = 0
                                TEACHTeNA.intDHH = 0
                                Dim intSIKO_SAVE As Integer = gintSIKO
                                gintSIKO = 1
                                Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                                gintSIKO = intSIKO_SAVE
                            Else
                                TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99 '入れ替え対象枠をACTに
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Call sJSSETALL(False)
                                Call sfrmPaintALL()
                                inPicMouseUp = False
                                Exit Sub
                            End If

                        End If
                    End If
                End If
                ' x and y take the destination DD and HH before the selections are cleared.
                x = TeDDD.sDD
                y = TeDDD.sHH

                ' This is the shared end for the proposal and no-change paths. TenaariMessageBox
                ' reports the result, both selections are dropped, sJSSETALL(False) runs and the
                ' grid is repainted.
                Call TenaariMessageBox()
                ' The shared end runs in three cases: after a proposal from a same-entity drop,
                ' after a proposal for an unplaced source in a reassignment, and when none of the
                ' reassignment conditions matched. TenaariMessageBox is called before the
                ' selections are cleared.
                Call sTeTCRTClear(TeDDS)
                Call sTeTCRTClear(TeDDD)
                Call sJSSETALL(False)

                Call sTeTCRTClear(TeDDS)
                Call sfrmPaintALL()
                ' Both sfrmPaintALL and frmTenav3_Paint run here, the second with the form itself
                ' as argument.
                Call frmTenav3_Paint(Me)
                ' The guard is released last, after painting, so the whole drop including the
                ' repaint completes before another drop is accepted.
                inPicMouseUp = False
            Else
                ' For a drop outside the table rows, only the source selection is cleared.
                inPicMouseUp = False
                Call sTeTCRTClear(TeDDS)
                ' This path repaints with frmTenav3_Paint only. TeDDD keeps its fields, including
                ' the sDD and sHH written above.
                Call frmTenav3_Paint(Me)
            End If
        End If


    End Sub
#End Region
End Class
