' Turns a mouse release on the Pic1 timetable grid into a drop of the piece recorded in TeDDS onto
' the cell under the pointer, whose day, hour, row entity and occupant are filled into TeDDD. A
' right-button release instead reruns the mouse-down handler and opens the PopITIRAN popup. The
' option buttons pick which grid (InTeach2020, InClass2020 or InRoom2020) a row refers to, and
' mask checks can veto the drop. A same-row drop goes to sTeianGO; a cross-row drop, once
' confirmed, reassigns teacher, class or room in JUGYO or Sentaku through sJchange or sSchange,
' with undo snapshots kept in ItteModosi.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmTenall2
	Inherits System.Windows.Forms.Form
	Private Sub Pic1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseUp
		' MouseButtons values are bit flags starting at &H100000, so integer division maps Left to
		' 1, Right to 2 and Middle to 4, which is the numbering the Button = 2 test below relies
		' on.
		Dim Button As Integer = eventArgs.Button \ &H100000
		' Shift becomes 1 while the Shift key is held and 0 otherwise; the split logic further
		' down reads TeDDS.Shift rather than this local.
		Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		' Several of these locals are reused for unrelated purposes: ITTE1 holds a lesson number,
		' then a count of entries that force a split, then a teacher, class or room number passed
		' to sJchange.
		Dim sDD, sHH, nn, m, i, j, k, kk, kkk, LOOP1, s, o, zz As Integer
		Dim ITTE1, ITTE2, S2, s3 As Integer
		' NewIcn is disposed before any test, so every exit path below, including the earliest
		' ones, has already released it.
		If Not NewIcn Is Nothing Then
			NewIcn.Dispose()
		End If
		
		' Grid cell under the pointer is the pixel position divided by the cell size and truncated
		' by Int; for example X = 250 with Xdiff = 60 gives column 4.
		curOptLesx = CInt(VB.Int(X / Xdiff))
		curOptLesy = CInt(VB.Int(Y / Ydiff))
		
		
		' Right button: the mouse-down handler is rerun with the same event arguments before the
		' PopITIRAN popup is shown at the pointer, and no drop processing happens on this path.
		If Button = 2 Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			Pic1_MouseDown(eventSender, eventArgs)
			mdi2020.Instance.PopITIRAN.Show(eventSender, X, Y)
			mdi2020.Instance.PopITIRAN.BringToFront()
			Exit Sub
		End If
		
		' When every listed source and destination field is zero, no drag source was recorded, so
		' there is nothing to drop and only sJSSETALL(True) runs.
		If TeDDS.sCC = 0 And TeDDS.sTT = 0 And TeDDS.sRR = 0 And TeDDS.sLL = 0 And TeDDS.sTC = 0 And TeDDD.sCC = 0 And TeDDD.sTT = 0 And TeDDD.sRR = 0 And TeDDD.sTC = 0 Then
			sJSSETALL(True)
			Exit Sub
		End If
		' A drop left of the grid is clamped to column 0, which maps to index 0 below; a negative
		' row aborts before Pic1 is disabled, so nothing needs restoring on that exit.
		curOptLesxM = CInt(VB.Int(X / Xdiff))
		If curOptLesxM < 0 Then
			curOptLesxM = 0
		End If
		
		curOptLesyM = CInt(VB.Int(Y / Ydiff))
		If curOptLesyM < 0 Then Exit Sub
		
		' Pic1 stays disabled while the drop is processed; each Exit Sub from here on sets it back
		' to True first.
		Pic1.Enabled = False
		
		' CShort(True) is -1 in VB, so for any column other than 0 the index becomes curOptLesxM +
		' Xstart - 1, and for column 0 it is 0. Example: column 3 with Xstart = 2 reads
		' intNarabiD(4) and intNarabiH(4) as the destination day and hour.
		sDD = intNarabiD((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
		sHH = intNarabiH((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
		' Default slot index into IntNKJH_AR; only the room branch replaces it, taking it from
		' vRoomNo(2, row).
		zz = 1
		
		
		TeDDD.sDD = sDD
		TeDDD.sHH = sHH
		
		' A source with a non-positive day or hour has both zeroed; the later TeDDS.sDD = 0 And
		' TeDDS.sHH = 0 tests depend on this to choose the sTeianGO path after a reassignment.
		If TeDDS.sDD <= 0 Or TeDDS.sHH <= 0 Then
			TeDDS.sDD = 0
			TeDDS.sHH = 0
		End If
		
		' gintMASK.iNM(0, 0) acts as the switch for the per-cell mask table; when it is set and
		' the entry for the destination day and hour is positive, the drop is refused with a
		' message and the selection is cleared.
		If gintMASK.iNM(0, 0) <> 0 Then
			If gintMASK.iNM(sDD, sHH) > 0 Then
				MessageBox.Show(mdi2020.Instance, "提案マスクされています", "理由表示")
				
				TeDDD.sTT = 0
				
				sJSSETALL(True)
				
				sTeTCRTClear(TeDDS)
				Pic1.Enabled = True
				Exit Sub
			End If
		End If
		
		' Lesson numbers and intHOPT values of the source (ITTE1, ITTE2) and destination (S2, s3),
		' filled by the view branches below and passed to the teacher, class and lesson mask
		' checks.
		ITTE1 = 0
		S2 = 0
		ITTE2 = 0
		s3 = 0
		
		
		' A release while the cursor is still the default one is not treated as a drop: the
		' selection is cleared, Disp0(0) is called and the handler leaves. Otherwise the cursor is
		' put back to the default before the drop is processed.
		If System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default Then
			TeDDD.sTT = 0
			sTeTCRTClear(TeDDS)
			Disp0(0)
			sJSSETALL(True)
			Pic1.Enabled = True
			Exit Sub
		End If
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		
		' Teacher view: the row gives the destination teacher number with the same sign trick used
		' for the column, e.g. row 5 with Ystart = 1 gives 5. Row 0, or a value outside
		' 1..gintTeach, clears the selection and repaints.
		If _Option1_0.Checked Then
			TeDDD.sTC = TeDDS.sTC
			TeDDD.sTT = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
			If TeDDD.sTT < 1 Or TeDDD.sTT > gintTeach Then
				TeDDD.sTT = 0
				sTeTCRTClear(TeDDS)
				sJSSETALL(True)
				Pic1.Enabled = True
				Call frmTenall2_Paint(Me)
				Exit Sub
			End If
			
			' IntNumZero <> 0 means the destination cell is occupied. Its first IntNKJH_AR entry
			' then decides the record type: intHOPT below 29 refers to a JUGYO record whose single
			' CRLT(0) row supplies class, room and lesson (sSJ = 1), otherwise to a Sentaku record
			' (sSJ = 2).
			If InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
				If InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT < 29 Then
					TeDDD.sJJ = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
					TeDDD.sjNUM = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
					TeDDD.sKnum = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum
					TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT(0).intC
					TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT(0).intR
					TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT(0).intL
					TeDDD.sSJ = 1
				Else
					TeDDD.sJJ = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
					TeDDD.sjNUM = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
					TeDDD.sKnum = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum
					' Picks the Sentaku CRLT row for this teacher whose jFlg has the ○ mark at
					' position sKnum. When no row matches, the For loop leaves j at intCRLTMAX + 1
					' and the next test falls back to row 1; with intCRLTMAX = 3 and no match, j
					' is 4 and becomes 1.
					For j = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
						If TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(j).intT And Mid(New String(Sentaku(TeDDD.sJJ).CRLT(j).jFlg), TeDDD.sKnum, 1) = "○" Then
							Exit For
						End If
					Next 
					If j > Sentaku(TeDDD.sJJ).intCRLTMAX Then
						j = 1
					End If
					TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(j).intC
					TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(j).intR
					TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(j).intL
					TeDDD.sSJ = 2
				End If
			Else
				' Empty destination: there is no lesson (sJJ = 0, sSJ = 0), and class and room are
				' taken over from the source.
				TeDDD.sJJ = 0
				TeDDD.sCC = TeDDS.sCC
				TeDDD.sRR = TeDDS.sRR
				TeDDD.sLL = 0
				TeDDD.sSJ = 0
			End If
			ITTE1 = TeDDS.sJJ
			' ITTE2 and s3 are the intHOPT of the first slot at the source and destination cells
			' in this view.
			ITTE2 = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
			S2 = TeDDD.sJJ
			s3 = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT
			
		ElseIf _Option1_2.Checked Then 
			' Room view: the row is translated through vRoomNo, whose first column gives the room
			' number and whose second gives the IntNKJH_AR slot used by every lookup in this
			' branch; row 2 reads both with m = 2 + Ystart - 1.
			TeDDD.sTC = TeDDS.sTC
			m = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
			TeDDD.sRR = vRoomNo(1, m)
			zz = vRoomNo(2, m)

			' A room number outside 1..gintRoom clears TeDDD and repaints instead of continuing.
			If TeDDD.sRR < 1 Or TeDDD.sRR > gintRoom Then
				sTeTCRTClear(TeDDD)
				sJSSETALL(True)
				Pic1.Enabled = True
				Call frmTenall2_Paint(Me)
				Exit Sub
			End If
			' Same occupant lookup as in the teacher view, but at slot zz, and the teacher is
			' taken from the lesson record instead of the room.
			If InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
				If InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(zz).intHOPT < 29 Then
					TeDDD.sJJ = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(zz).intNum
					TeDDD.sjNUM = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(zz).intJnum
					TeDDD.sKnum = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(zz).intKnum
					TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT(0).intC
					TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT(0).intL
					TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT(0).intT
					TeDDD.sSJ = 1
				Else
					TeDDD.sJJ = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(zz).intNum
					TeDDD.sjNUM = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(zz).intJnum
					TeDDD.sKnum = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(zz).intKnum
					' The Sentaku row is matched on room number here, with the same fallback to
					' row 1 when none qualifies.
					For j = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
						If TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(j).intR And Mid(New String(Sentaku(TeDDD.sJJ).CRLT(j).jFlg), InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(zz).intKnum, 1) = "○" Then
							Exit For
						End If
					Next 
					If j > Sentaku(TeDDD.sJJ).intCRLTMAX Then
						j = 1
					End If
					TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(j).intC
					TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(j).intL
					TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(j).intT
					TeDDD.sSJ = 2
				End If
			Else
				' Empty destination keeps the source class and teacher.
				TeDDD.sJJ = 0
				TeDDD.sCC = TeDDS.sCC
				TeDDD.sLL = 0
				TeDDD.sTT = TeDDS.sTT
				TeDDD.sSJ = 0
			End If
			ITTE1 = TeDDS.sJJ
			ITTE2 = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(zz).intHOPT
			S2 = TeDDD.sJJ
			s3 = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(zz).intHOPT
		Else 
			' Remaining case is the class view: the row gives the class number, bounded by
			' 1..gintClass, and lookups use slot 1.
			TeDDD.sTC = TeDDS.sTC
			TeDDD.sCC = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
			If TeDDD.sCC < 1 Or TeDDD.sCC > gintClass Then
				sTeTCRTClear(TeDDD)
				sJSSETALL(True)
				Call frmTenall2_Paint(Me)
				Pic1.Enabled = True
				Exit Sub
			End If
			If InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
				If InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT < 29 Then
					TeDDD.sJJ = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
					TeDDD.sjNUM = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
					TeDDD.sKnum = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum
					TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT(0).intR
					TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT(0).intL
					TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT(0).intT
					TeDDD.sSJ = 1
				Else
					TeDDD.sJJ = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
					TeDDD.sjNUM = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
					TeDDD.sKnum = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum
					For j = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
						' Here the row is matched on class number, with the ○ test at the
						' destination slot's intKnum.
						If TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(j).intC And Mid(New String(Sentaku(TeDDD.sJJ).CRLT(j).jFlg), InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
							Exit For
						End If
					Next 
					If j > Sentaku(TeDDD.sJJ).intCRLTMAX Then
						j = 1
					End If
					TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(j).intR
					TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(j).intL
					TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(j).intT
					TeDDD.sSJ = 2
				End If
			Else
				TeDDD.sJJ = 0
				TeDDD.sRR = TeDDS.sRR
				TeDDD.sLL = 0
				TeDDD.sTT = TeDDS.sTT
				TeDDD.sSJ = 0
			End If
			ITTE1 = TeDDS.sJJ
			ITTE2 = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
			S2 = TeDDD.sJJ
			s3 = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT
		End If
		
		' Each enabled mask (teacher, class, lesson) rejects the drop when its check function
		' returns a positive value for either the source pair (ITTE1, ITTE2) or the destination
		' pair (S2, s3), or when the destination's own entity has optMASK = 1; the matching
		' destination field is zeroed before the reset.
		If gintTeachMASK = 1 Then
			If fTeachMASKCheck(ITTE1, ITTE2, TeDDS.sKnum) > 0 OrElse fTeachMASKCheck(S2, s3, TeDDD.sKnum) > 0 OrElse Teach(TeDDD.sTT).optMASK = 1 Then
				MessageBox.Show(mdi2020.Instance, "先生マスクされています", "理由表示")
				TeDDD.sTT = 0
				sJSSETALL(True)
				sTeTCRTClear(TeDDS)
				Pic1.Enabled = True
				Call frmTenall2_Paint(Me)
				Exit Sub
			End If
		End If
		
		If gintClassMASK = 1 Then
			If fClassMASKCheck(ITTE1, ITTE2, TeDDS.sKnum) > 0 OrElse fClassMASKCheck(S2, s3, TeDDD.sKnum) > 0 OrElse Class_Renamed(TeDDD.sCC).optMASK = 1 Then
				MessageBox.Show(mdi2020.Instance, "クラスマスクされています", "理由表示")
				TeDDD.sCC = 0
				sJSSETALL(True)
				sTeTCRTClear(TeDDS)
				Pic1.Enabled = True
				Call frmTenall2_Paint(Me)
				Exit Sub
				
			End If
		End If
		
		
		' Lesson(TeDDD.sLL) is read with sLL = 0 whenever the destination cell was empty.
		If gintLessonMASK = 1 Then
			If fLessonMASKCheck(ITTE1, ITTE2, TeDDS.sKnum) > 0 OrElse fLessonMASKCheck(S2, s3, TeDDD.sKnum) > 0 OrElse Lesson(TeDDD.sLL).optMASK = 1 Then
				MessageBox.Show(mdi2020.Instance, "科目マスクされています", "理由表示")
				TeDDD.sLL = 0
				sJSSETALL(True)
				sTeTCRTClear(TeDDS)
				Pic1.Enabled = True
				Call frmTenall2_Paint(Me)
				Exit Sub
			End If
		End If
		
		' sLEN is the block length at the destination: the number of intNKJH entries of its lesson
		' sharing sjNUM, so three entries with intJnum = 2 give 3, and an empty cell keeps 0.
		TeDDD.sLEN = 0
		If TeDDD.sJJ <> 0 Then
			If TeDDD.sSJ = 1 Then
				For s = 1 To JUGYO(TeDDD.sJJ).numMAX
					If TeDDD.sjNUM = JUGYO(TeDDD.sJJ).intNKJH(s).intJnum Then
						TeDDD.sLEN = TeDDD.sLEN + 1
					End If
				Next 
			Else
				For s = 1 To Sentaku(TeDDD.sJJ).numMAX
					If TeDDD.sjNUM = Sentaku(TeDDD.sJJ).intNKJH(s).intJnum Then
						TeDDD.sLEN = TeDDD.sLEN + 1
					End If
				Next 
			End If
		End If
		' A drop onto the same day, hour, lesson, block and slot numbers changes nothing; both
		' selections are cleared and the form is repainted.
		If TeDDS.sDD = TeDDD.sDD And TeDDS.sHH = TeDDD.sHH And TeDDS.sJJ = TeDDD.sJJ And TeDDS.sjNUM = TeDDD.sjNUM And TeDDS.sKnum = TeDDD.sKnum Then
			sTeTCRTClear(TeDDS)
			sJSSETALL(True)
			Call frmTenall2_Paint(Me)
			Pic1.Enabled = True
			Exit Sub
		End If

		' A drop within the same row (same sTC and same teacher, class or room) only moves the
		' piece in time: TEACHTeNA is filled from the source with destination day and hour 0,
		' sTeianGO runs, and control jumps to the common finish at KJump1. A drop onto a different
		' row goes to sTenJump4.
		If _Option1_0.Checked = True Then
			If TeDDS.sTC = TeDDD.sTC And TeDDS.sTT = TeDDD.sTT Then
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
				' gintSIKO is saved in i and put back right after, so the forced value 1 is in
				' effect only during sTeianGO.
				i = gintSIKO
				gintSIKO = 1
				sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
				gintSIKO = i
				GoTo KJump1
			Else
				GoTo sTenJump4
			End If
		ElseIf _Option1_1.Checked = True Then 
			' Class view, the same procedure keyed on sCC.
			If TeDDS.sTC = TeDDD.sTC And TeDDS.sCC = TeDDD.sCC Then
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
				i = gintSIKO
				gintSIKO = 1
				sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
				gintSIKO = i
				GoTo KJump1
				
			Else
				GoTo sTenJump4
			End If
		ElseIf _Option1_2.Checked = True Then 
			' Room view, the same procedure keyed on sRR.
			If TeDDS.sTC = TeDDD.sTC And TeDDS.sRR = TeDDD.sRR Then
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
				i = gintSIKO
				gintSIKO = 1
				sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
				gintSIKO = i
				GoTo KJump1 '左の７行はOK
			Else
				GoTo sTenJump4
			End If
		End If
sTenJump4: 
		' For a cross-row drop the user is asked whether the lesson's teacher, class or room
		' should be changed; No clears both selections and leaves without changing anything.
		If MessageBox.Show(mdi2020.Instance, "授業の受け持ち先生や対象クラスまたは使用教室を変更しますか？", "ＡＩ手直し", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
			sTeTCRTClear(TeDDS)
			sTeTCRTClear(TeDDD)
			sJSSETALL(True)
			Pic1.Enabled = True
			Call frmTenall2_Paint(Me)
			Exit Sub
		End If
		If _Option1_0.Checked = True Then '先生の場合　予備縦が同じ時はコマを置き換える
			' Only a different destination teacher reassigns; with the same teacher nothing in
			' this block runs and control falls through to KJump1.
			If TeDDS.sTC = TeDDD.sTC And TeDDS.sTT <> TeDDD.sTT Then
				'授業ＪＪにも反映
				If TeDDS.sSJ = 1 Then
					'UNDO =====>
					ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
					' Records an undo step: both counters go up by one and sItteJ receives the
					' JUGYO lesson number before any of its fields are written.
					ItteModosi.ItteCount = ItteModosi.ItteCount + 1
					ItteModosi.sItteJ(TeDDS.sJJ)
					' If the source block has no day yet (intDnum = 0), every entry from sjNUM to
					' sjNUM + sLEN - 1 is placed on the destination day at consecutive hours, with
					' hour = destination hour + intKnum - intJnum. Example: destination hour 3 and
					' an entry with intKnum 5 and intJnum 4 lands on hour 4.
					If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
						For m = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
							JUGYO(TeDDS.sJJ).intDnum(m) = TeDDD.sDD
							JUGYO(TeDDS.sJJ).intHnum(m) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(m).intKnum - JUGYO(TeDDS.sJJ).intNKJH(m).intJnum
						Next 
					End If

					'DISPLAYCHK関連
					ITTE1 = 0
					' ITTE1 now counts reasons to split instead of changing the whole lesson. Only
					' when the source still matches CRLT(0) in class, room, lesson and teacher
					' does it count the other entries (different intJnum) marked ○ in jFlg, plus
					' one for intHOPT 11, 12 or 13 at the source slot.
					If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
						For s = 1 To JUGYO(TeDDS.sJJ).numMAX
							If JUGYO(TeDDS.sJJ).intNKJH(s).intJnum <> TeDDS.sjNUM Then
								If Mid(New String(JUGYO(TeDDS.sJJ).CRLT(0).jFlg), s, 1) = "○" Then
									ITTE1 = ITTE1 + 1
								End If
							End If
						Next
						'連続授業対象(一) H26.2.6
						If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Then
							ITTE1 = ITTE1 + 1
						Else
							'連Ａの時は連Ｂと一緒にドラッグした時のみ置き換え
							If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
								ITTE1 = ITTE1 + 1
							End If
						End If
					End If
					' Without split mode (gSPFlgS), without Shift on the source, or with nothing
					' counted in ITTE1, sJchange rewrites the whole lesson. Code 4 is passed in
					' the teacher view, 1 in the class view and 2 in the room view.
					If Not (gSPFlgS <> 0 And TeDDS.Shift <> 0 And TeDDS.sTT <> TeDDD.sTT) Or ITTE1 = 0 Then
						Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))
					Else
						'UNDO <=====
						If TeDDS.Shift = 1 Then
							' Shift = 1 splits by block number (sjNUM) through fJSplit, and any
							' other Shift value splits by slot number (sKnum) through fJSplit2;
							' sJchange then runs on the same lesson number.
							Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
						Else
							Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
						End If
						LOOP1 = TeDDS.sJJ
						kkk = 4
						ITTE1 = TeDDS.sTT
						kk = TeDDD.sTT
						Call sJchange(LOOP1, kkk, ITTE1, kk)
					End If
				Else
					'UNDO =====>
					ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
					' Sentaku branch: the undo snapshot goes through sItteS, and block placement
					' follows the same rule as for JUGYO.
					ItteModosi.ItteCount = ItteModosi.ItteCount + 1
					ItteModosi.sItteS(TeDDS.sJJ)
					If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
						For m = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
							Sentaku(TeDDS.sJJ).intDnum(m) = TeDDD.sDD
							Sentaku(TeDDS.sJJ).intHnum(m) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(m).intKnum - Sentaku(TeDDS.sJJ).intNKJH(m).intJnum
						Next 
					End If

					'DISPLAYCHK関連
					ITTE1 = 0
					' k is the source's CRLT row (TeDDS.JNO), and the count is taken against that
					' row. For intHOPT 31 to 33, one more is added when the row marks more than
					' one entry with ○.
					k = TeDDS.JNO
					If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(k).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(k).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(k).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(k).intT Then
						For s = 1 To Sentaku(TeDDS.sJJ).numMAX
							If Sentaku(TeDDS.sJJ).intNKJH(s).intJnum <> TeDDS.sjNUM Then
								If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(k).jFlg), s, 1) = "○" Then
									ITTE1 = ITTE1 + 1
								End If
							End If
						Next
						'連続授業対象(一) H26.2.6
						If (Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32) Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then
							nn = 0
							For s = 1 To Sentaku(TeDDS.sJJ).numMAX
								If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(k).jFlg), s, 1) = "○" Then
									nn = nn + 1
								End If
							Next
							If nn > 1 Then
								ITTE1 = ITTE1 + 1
							End If
						End If
					End If
					If Not (gSPFlgS <> 0 And TeDDS.Shift <> 0 And TeDDS.sTT <> TeDDD.sTT) Or ITTE1 = 0 Then
						' When no split is needed but Shift and split mode are both on, only the
						' source's own row k is changed, and only if it still names the old
						' teacher. Otherwise every CRLT row naming the old teacher is changed.
						If ITTE1 = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
							If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(k).intT Then
								Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, k)
							End If
						Else

							'連続授業対象(一) H26.2.7
							'↑コメントだったが生かした　↓
							For k = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
								If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(k).intT Then
									Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, k)
								End If
							Next
						End If
					Else

						' Split: each matching row is duplicated into a new row at intCRLTMAX + 1
						' that takes over the selected entries. The upper bound of a VB For loop
						' is read once, so with intCRLTMAX = 2 at the start, a row appended as 3
						' is not visited by this loop.
						For k = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
							If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(k).intT Then
								'連続分割制限50まで
								If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
									' At 50 rows the split stops: a warning is shown, intCRLTMAX
									' is pinned at 50, both selections are cleared and all forms
									' are repainted. Rows already split in earlier passes of this
									' loop stay split.
									MessageBox.Show(mdi2020.Instance, "これ以上分割できません。処理を中断します", "分割可能数を超過しました", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
									Sentaku(TeDDS.sJJ).intCRLTMAX = 50
									sTeTCRTClear(TeDDS)
									sTeTCRTClear(TeDDD)
									sJSSETALL(False)
									sfrmPaintALL()
									Pic1.Enabled = True
									Exit Sub
								End If
								Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
								' The new row starts as a Clones copy of row k, and the three name
								' entries are copied alongside it.
								Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(k).Clones
								Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(k)
								Sentaku(TeDDS.sJJ).JName1(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName1(k)
								Sentaku(TeDDS.sJJ).JName2(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName2(k)
								' Moves the ○ marks. With Shift = 1, every entry of the source
								' block (same intJnum) is blanked with a full-width space in row k
								' and marked in the new row; with Shift above 1 the selection is
								' by intKnum instead. All other entries are blanked in the new row
								' and left as they were in row k.
								For s = 1 To Sentaku(TeDDS.sJJ).numMAX
									If TeDDS.Shift = 1 Then
										If Sentaku(TeDDS.sJJ).intNKJH(s).intJnum = TeDDS.sjNUM Then
											Mid(Sentaku(TeDDS.sJJ).CRLT(k).jFlg, s, 1) = "　"
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "○"
										Else
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "　"
										End If
									ElseIf TeDDS.Shift > 1 Then
										If Sentaku(TeDDS.sJJ).intNKJH(s).intKnum = TeDDS.sKnum Then
											Mid(Sentaku(TeDDS.sJJ).CRLT(k).jFlg, s, 1) = "　"
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "○"
										Else
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "　"
										End If
									End If
								Next
								' sSchange receives the new row's index, intCRLTMAX, rather than
								' k.
								Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, Sentaku(TeDDS.sJJ).intCRLTMAX)
							End If
						Next
					End If
				End If

				' A source with no day and hour (zeroed near the top) goes on to sTeianGO with the
				' same TEACHTeNA setup as a same-row move and then reaches KJump1. A placed source
				' instead marks the destination in TenaARI with 99, clears, repaints and leaves
				' without the KJump1 steps.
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
					i = gintSIKO
					gintSIKO = 1
					sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
					gintSIKO = i
					
				Else
					TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
					sTeTCRTClear(TeDDS)
					sTeTCRTClear(TeDDD)
					sJSSETALL(True)
					sfrmPaintALL()
					Pic1.Enabled = True
					Exit Sub
				End If
			End If

		ElseIf _Option1_1.Checked = True Then 'クラスの場合　予備縦が同じ時はコマを置き換える
			' Class view: the same reassignment, with sCC as the compared field and code 1 for
			' sJchange and sSchange.
			If TeDDS.sTC = TeDDD.sTC And TeDDS.sCC <> TeDDD.sCC Then
				'授業ＪＪにも反映
				If TeDDS.sSJ = 1 Then
					'UNDO =====>
					ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
					ItteModosi.ItteCount = ItteModosi.ItteCount + 1
					ItteModosi.sItteJ(TeDDS.sJJ)
					If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
						For m = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
							JUGYO(TeDDS.sJJ).intDnum(m) = TeDDD.sDD
							JUGYO(TeDDS.sJJ).intHnum(m) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(m).intKnum - JUGYO(TeDDS.sJJ).intNKJH(m).intJnum
						Next 
					End If

					'DISPLAYCHK関連
					ITTE1 = 0
					If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
						For s = 1 To JUGYO(TeDDS.sJJ).numMAX
							If JUGYO(TeDDS.sJJ).intNKJH(s).intJnum <> TeDDS.sjNUM Then
								If Mid(New String(JUGYO(TeDDS.sJJ).CRLT(0).jFlg), s, 1) = "○" Then
									ITTE1 = ITTE1 + 1
								End If
							End If
						Next
						'連続授業対象(一) H26.2.6
						If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Then
							ITTE1 = ITTE1 + 1
						Else
							'連Ａの時は連Ｂと一緒にドラッグした時のみ置き換え
							If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
								ITTE1 = ITTE1 + 1
							End If
						End If
					End If
					If Not (gSPFlgS <> 0 And TeDDS.Shift <> 0 And TeDDS.sCC <> TeDDD.sCC) Or ITTE1 = 0 Then
						Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
					Else
						'UNDO <=====
						If TeDDS.Shift = 1 Then
							Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
						Else
							Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
						End If
						LOOP1 = TeDDS.sJJ
						kkk = 1
						ITTE1 = TeDDS.sCC
						kk = TeDDD.sCC
						Call sJchange(LOOP1, kkk, ITTE1, kk)
					End If
				Else
					'UNDO =====>
					ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
					ItteModosi.ItteCount = ItteModosi.ItteCount + 1
					ItteModosi.sItteS(TeDDS.sJJ)
					If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
						For m = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
							Sentaku(TeDDS.sJJ).intDnum(m) = TeDDD.sDD
							Sentaku(TeDDS.sJJ).intHnum(m) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(m).intKnum - Sentaku(TeDDS.sJJ).intNKJH(m).intJnum
						Next 
					End If

					'DISPLAYCHK関連
					ITTE1 = 0
					k = TeDDS.JNO
					If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(k).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(k).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(k).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(k).intT Then
						For s = 1 To Sentaku(TeDDS.sJJ).numMAX
							If Sentaku(TeDDS.sJJ).intNKJH(s).intJnum <> TeDDS.sjNUM Then
								If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(k).jFlg), s, 1) = "○" Then
									ITTE1 = ITTE1 + 1
								End If
							End If
						Next
						'連続授業対象(一) H26.2.6
						If (Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32) Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then
							nn = 0
							For s = 1 To Sentaku(TeDDS.sJJ).numMAX
								If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(k).jFlg), s, 1) = "○" Then
									nn = nn + 1
								End If
							Next
							If nn > 1 Then
								ITTE1 = ITTE1 + 1
							End If
						End If
					End If
					If Not (gSPFlgS <> 0 And TeDDS.Shift <> 0 And TeDDS.sCC <> TeDDD.sCC) Or ITTE1 = 0 Then
						If ITTE1 = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
							If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(k).intC Then
								Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, k)
							End If
						Else

							'連続授業対象(一) H26.2.7
							'↑コメントだったが生かした　↓
							For k = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
								If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(k).intC Then
									Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, k)
								End If
							Next
						End If
					Else
						' The class view uses the same 50-row limit and row split, matching rows
						' on class number.
						For k = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
							If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(k).intC Then
								'連続分割制限50まで

								If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
									MessageBox.Show(mdi2020.Instance, "これ以上分割できません。処理を中断します", "分割可能数を超過しました", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
									Sentaku(TeDDS.sJJ).intCRLTMAX = 50
									sTeTCRTClear(TeDDS)
									sTeTCRTClear(TeDDD)
									sJSSETALL(False)
									sfrmPaintALL()
									Pic1.Enabled = True
									Exit Sub
								End If

								Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
								Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(k).Clones
								Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(k)
								Sentaku(TeDDS.sJJ).JName1(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName1(k)
								Sentaku(TeDDS.sJJ).JName2(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName2(k)
								For s = 1 To Sentaku(TeDDS.sJJ).numMAX
									If TeDDS.Shift = 1 Then
										If Sentaku(TeDDS.sJJ).intNKJH(s).intJnum = TeDDS.sjNUM Then
											Mid(Sentaku(TeDDS.sJJ).CRLT(k).jFlg, s, 1) = "　"
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "○"
										Else
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "　"
										End If
									ElseIf TeDDS.Shift > 1 Then
										If Sentaku(TeDDS.sJJ).intNKJH(s).intKnum = TeDDS.sKnum Then
											Mid(Sentaku(TeDDS.sJJ).CRLT(k).jFlg, s, 1) = "　"
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "○"
										Else
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "　"
										End If
									End If
								Next
								Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, Sentaku(TeDDS.sJJ).intCRLTMAX)
							End If
						Next
					End If
				End If
				' Same ending as the teacher view: sTeianGO for an unplaced source, otherwise the
				' 99 mark in TenaARI and an early exit.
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
					i = gintSIKO
					gintSIKO = 1
					sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
					gintSIKO = i
				Else

					TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99

					sTeTCRTClear(TeDDS)
					sTeTCRTClear(TeDDD)
					sJSSETALL(True)
					sfrmPaintALL()
					Pic1.Enabled = True
					Exit Sub
				End If
			End If
			
		ElseIf _Option1_2.Checked = True Then 
			' Room view: sRR is the compared field, and code 2 goes to sJchange and sSchange.
			If TeDDS.sTC = TeDDD.sTC And TeDDS.sRR <> TeDDD.sRR Then
				'授業ＪＪにも反映
				If TeDDS.sSJ = 1 Then
					'UNDO =====>
					ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
					ItteModosi.ItteCount = ItteModosi.ItteCount + 1
					ItteModosi.sItteJ(TeDDS.sJJ)
					If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
						For m = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
							JUGYO(TeDDS.sJJ).intDnum(m) = TeDDD.sDD
							JUGYO(TeDDS.sJJ).intHnum(m) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(m).intKnum - JUGYO(TeDDS.sJJ).intNKJH(m).intJnum
						Next 
					End If

					'DISPLAYCHK関連
					ITTE1 = 0
					If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
						For s = 1 To JUGYO(TeDDS.sJJ).numMAX
							If JUGYO(TeDDS.sJJ).intNKJH(s).intJnum <> TeDDS.sjNUM Then
								If Mid(New String(JUGYO(TeDDS.sJJ).CRLT(0).jFlg), s, 1) = "○" Then
									ITTE1 = ITTE1 + 1
								End If
							End If
						Next
						'連続授業対象(一) H26.2.6
						If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Then
							ITTE1 = ITTE1 + 1
						Else
							'連Ａの時は連Ｂと一緒にドラッグした時のみ置き換え
							If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
								ITTE1 = ITTE1 + 1
							End If
						End If
					End If
					If Not (gSPFlgS <> 0 And TeDDS.Shift <> 0 And TeDDS.sRR <> TeDDD.sRR) Or ITTE1 = 0 Then
						Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
					Else
						'UNDO <=====
						If TeDDS.Shift = 1 Then
							Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
						Else
							Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
						End If
						LOOP1 = TeDDS.sJJ
						kkk = 2
						ITTE1 = TeDDS.sRR
						kk = TeDDD.sRR
						Call sJchange(LOOP1, kkk, ITTE1, kk)
					End If
				Else
					'UNDO =====>
					ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
					ItteModosi.ItteCount = ItteModosi.ItteCount + 1
					ItteModosi.sItteS(TeDDS.sJJ)
					If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
						For m = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
							Sentaku(TeDDS.sJJ).intDnum(m) = TeDDD.sDD
							Sentaku(TeDDS.sJJ).intHnum(m) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(m).intKnum - Sentaku(TeDDS.sJJ).intNKJH(m).intJnum
						Next 
					End If

					'DISPLAYCHK関連
					ITTE1 = 0
					k = TeDDS.JNO
					If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(k).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(k).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(k).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(k).intT Then
						For s = 1 To Sentaku(TeDDS.sJJ).numMAX
							If Sentaku(TeDDS.sJJ).intNKJH(s).intJnum <> TeDDS.sjNUM Then
								If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(k).jFlg), s, 1) = "○" Then
									ITTE1 = ITTE1 + 1
								End If
							End If
						Next
						'連続授業対象(一) H26.2.6
						If (Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32) Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then
							nn = 0
							For s = 1 To Sentaku(TeDDS.sJJ).numMAX
								If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(k).jFlg), s, 1) = "○" Then
									nn = nn + 1
								End If
							Next
							If nn > 1 Then
								ITTE1 = ITTE1 + 1
							End If
						End If
					End If
					If Not (gSPFlgS <> 0 And TeDDS.Shift <> 0 And TeDDS.sRR <> TeDDD.sRR) Or ITTE1 = 0 Then
						If ITTE1 = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
							If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(k).intR Then
								Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, k)
							End If
						Else

							'連続授業対象(一) H26.2.7
							'↑コメントだったが生かした　↓
							For k = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
								If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(k).intR Then
									Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, k)
								End If
							Next
						End If
					Else
						' Split by room number, with the same 50-row cap.
						For k = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
							If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(k).intR Then
								'連続分割制限50まで
								If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
									MessageBox.Show(mdi2020.Instance, "これ以上分割できません。処理を中断します", "分割可能数を超過しました", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
									Sentaku(TeDDS.sJJ).intCRLTMAX = 50
									sTeTCRTClear(TeDDS)
									sTeTCRTClear(TeDDD)
									sJSSETALL(False)
									sfrmPaintALL()
									Pic1.Enabled = True
									Exit Sub
								End If
								Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
								Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(k).Clones
								Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(k)
								Sentaku(TeDDS.sJJ).JName1(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName1(k)
								Sentaku(TeDDS.sJJ).JName2(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName2(k)
								For s = 1 To Sentaku(TeDDS.sJJ).numMAX
									If TeDDS.Shift = 1 Then
										If Sentaku(TeDDS.sJJ).intNKJH(s).intJnum = TeDDS.sjNUM Then
											Mid(Sentaku(TeDDS.sJJ).CRLT(k).jFlg, s, 1) = "　"
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "○"
										Else
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "　"
										End If
									ElseIf TeDDS.Shift > 1 Then
										If Sentaku(TeDDS.sJJ).intNKJH(s).intKnum = TeDDS.sKnum Then
											Mid(Sentaku(TeDDS.sJJ).CRLT(k).jFlg, s, 1) = "　"
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "○"
										Else
											Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, s, 1) = "　"
										End If
									End If
								Next
								Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, Sentaku(TeDDS.sJJ).intCRLTMAX)
							End If
						Next
					End If
				End If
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
					i = gintSIKO
					gintSIKO = 1
					sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
					gintSIKO = i
				Else
					TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
					sTeTCRTClear(TeDDS)
					sTeTCRTClear(TeDDD)
					sJSSETALL(True)
					sfrmPaintALL()
					Pic1.Enabled = True
					Exit Sub
				End If
			End If
		End If
' Common finish for same-row moves and for reassignments of an unplaced source: TenaariMessageBox
' runs, then subSDisp gets the destination class in the teacher view and the destination teacher
' in the others, after which both selections are cleared, the forms repainted and Pic1 re-enabled.
KJump1: 
		s = TeDDD.sDD
		o = TeDDD.sHH
		Call TenaariMessageBox()
		If _Option1_0.Checked = True Then
			Call subSDisp(TeDDD.sCC)
		Else
			Call subSDisp(TeDDD.sTT)
		End If
		
		sTeTCRTClear(TeDDS)
		sTeTCRTClear(TeDDD)
		sJSSETALL(True)
		Call sfrmPaintALL()
		Pic1.Enabled = True
		
		' A full garbage collection runs only on this finishing path.
		GC.Collect()
	End Sub
End Class
