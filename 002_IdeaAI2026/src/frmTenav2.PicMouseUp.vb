' Turns a mouse release on the Pic1 grid into a move of the entry held in TeDDS onto the cell
' under the pointer, which is resolved into TeDDD. What the grid rows mean depends on the option
' buttons: with _Option1_0 a row indexes InTeach2020 by sTT, with _Option1_2 a row goes through
' vRoomNo into InRoom2020, and otherwise a row indexes InClass2020 by sCC. After the destination
' is read, the move must pass the position mask and up to three optional mask checks. If the row
' key is unchanged, the source goes to sTeianGO; otherwise, after a Yes/No prompt, the source's
' key is rewritten through sJchange or sSchange, with a split first when needed. Every exit after
' Pic1 is disabled sets it back to enabled and clears TeDDS, TeDDD or both.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmTenav2
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Runs on every button release over Pic1. The right button opens the popup menu and returns.
	''' Any other button is handled as the drop end of a move, using the cursor, the option buttons
	''' and the shared TeDDS and TeDDD records.
	''' </summary>
	Private Sub Pic1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseUp
		Dim Shift As Integer
		Dim Button As Integer
		' MouseButtons values are bit flags, Left = &H100000 and Right = &H200000, so integer
		' division gives 1 for a left release and 2 for a right release; only the value 2 is
		' tested below.
		Button = eventArgs.Button \ &H100000
		Shift = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		Dim Index As Integer = eventSender.Tag
		
		'最適化位置を算出
		'１：画面の座標投入時に数字に変換
		Dim s As Integer
		Dim i As Integer
		Dim j As Integer
		Dim TBgetu As Integer
		Dim tRESNO As Integer
		Dim sYES As Integer
		Dim sYES2 As Integer
		Dim sNO As Integer
		Dim AnnJNO1 As Integer
		Dim AnnHOPT1 As Integer
		Dim AnnJNO2 As Integer
		Dim AnnHOPT2 As Integer
		'１:画面に投入された座標から座標を求める
		curOptLesx = VB.Int(X / Xdiff)
		curOptLesy = VB.Int(Y / Ydiff)

		' The popup opens at the click point inside Pic1 and the handler returns before Pic1 is
		' disabled or any record is touched, so a right release leaves a pending move untouched.
		If Button = 2 Then
			'マウスの右クリックの場合Popメニューを表示
			mdi2020.Instance.PopITIRAN.Show(eventSender, CInt(X), CInt(Y))
			Exit Sub
		End If
		' A positive gintDAME ends the handler before Pic1 is disabled or anything is cleared, so
		' TeDDS keeps whatever it held.
		If gintDAME > 0 Then Exit Sub
		' Pic1 stays disabled while the move is processed, and every later exit sets it back to
		' True; any new early return must do the same or the grid stops taking clicks.
		Pic1.Enabled = False
		'移動済み情報チェックS--------------------------------------------
		Dim EcolorW As Integer
		' The column is clamped at 0, so a release left of the grid maps to column 0, which the
		' index mapping below turns into index 0; the row is not clamped.
		curOptLesxM = VB.Int(X / Xdiff)
		If curOptLesxM < 0 Then curOptLesxM = 0
		curOptLesyM = VB.Int(Y / Ydiff)
		' CShort(True) is -1 in Visual Basic, so the index is column + Xstart - 1 for any column
		' but 0, and 0 for column 0. Example: column 3 with Xstart 2 gives (1 - 3 - 2) * -1 = 4,
		' so intNarabiH(4) and intNarabiD(4) supply the values stored in TeDDD.sHH and TeDDD.sDD.
		s = AIgogo.intNarabiH((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
		j = AIgogo.intNarabiD((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
		EcolorW = 1
		TeDDD.sDD = j
		TeDDD.sHH = s
		' A source with no day or no slot is reset to the pair 0/0. Near the end, this 0/0 pair is
		' what sends the move to sTeianGO instead of marking TenaARI.
		If TeDDS.sDD <= 0 Or TeDDS.sHH <= 0 Then
			TeDDS.sDD = 0
			TeDDS.sHH = 0
			'NOP・・これだと移動元が無い
		End If
		'移動先が手動不可はじき処理
		If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(j, s) > 0 Then
			MessageBox.Show(mdi2020.Instance, "提案マスクされています", "理由表示")
			TeDDD.sTT = 0
			sTeTCRTClear(TeDDS)
			Pic1.Enabled = True
			Exit Sub
		End If
		AnnJNO1 = 0
		AnnJNO2 = 0
		AnnHOPT1 = 0
		AnnHOPT2 = 0

		' The cursor is the only sign tested that a move is pending. A Default cursor means
		' nothing was picked up, so TeDDS is cleared and the handler returns. Otherwise the cursor
		' is set back to Default here, before any further test, so it is restored even when a
		' later check rejects the move.
		If System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default Then
			TeDDD.sTT = 0
			sTeTCRTClear(TeDDS)
			Pic1.Enabled = True
			Exit Sub
		Else
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End If
		' All three branches leave TeDDD in the same shape. sJJ, sjNUM and sKnum come from the
		' occupied slot, and the remaining fields among sTT, sCC, sRR and sLL come from the
		' entry's CRLT row. sSJ is 1 for JUGYO, 2 for Sentaku and 0 for an empty cell. sTC is
		' always copied from the source.
		If _Option1_0.Checked = True Then
			'移動先が手動不可はじき処理終了
			TeDDD.sTC = TeDDS.sTC
			' Rows use the same mapping as columns: row r gives r + Ystart - 1 and row 0 gives 0.
			' Any result outside 1..gintTeach cancels the drop.
			TeDDD.sTT = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
			If TeDDD.sTT < 1 Or TeDDD.sTT > gintTeach Then
				'移動先が無い場合はチェック無し
				TeDDD.sTT = 0
				sTeTCRTClear(TeDDS)
				Pic1.Enabled = True
				Exit Sub
			End If
			'移動先が有る場合(先生を変更）
			If InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
				If InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT < 29 Then
					TeDDD.sJJ = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
					TeDDD.sjNUM = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
					TeDDD.sKnum = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum
					TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT(0).intC
					TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT(0).intR
					TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT(0).intL
					TeDDD.sSJ = 1 '1:授業 2:作業
				Else
					'選択授業の場合
					TeDDD.sJJ = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
					TeDDD.sjNUM = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
					TeDDD.sKnum = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum
					' A Sentaku entry has intCRLTMAX CRLT rows. The search takes the first row
					' whose intT is the destination row and whose jFlg has "○" at position sKnum,
					' so that row's sCC, sRR and sLL describe the dropped-on slot.
					For TBgetu = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
						If TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intT And Mid(Sentaku(TeDDD.sJJ).CRLT(TBgetu).jFlg, TeDDD.sKnum, 1) = "○" Then
							Exit For
						End If
					Next TBgetu
					' When no row matches, the For loop leaves TBgetu at intCRLTMAX + 1, and it
					' falls back to row 1. Example: with intCRLTMAX 3 and no match, TBgetu ends at
					' 4 and is reset to 1.
					If TBgetu > Sentaku(TeDDD.sJJ).intCRLTMAX Then
						TBgetu = 1
					End If
					TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intC
					TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intR
					TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intL
					TeDDD.sSJ = 2 '1:授業 2:作業
				End If
			Else
				'空でTeDDSに移る場合
				TeDDD.sJJ = 0
				TeDDD.sCC = TeDDS.sCC
				TeDDD.sRR = TeDDS.sRR
				TeDDD.sLL = 0
				TeDDD.sSJ = 0
			End If
			AnnJNO1 = TeDDS.sJJ
			' The AnnJNO/AnnHOPT pairs hold the entry number and intHOPT of each side. They are
			' filled only so the mask checks after the branches can test both the source and the
			' destination.
			AnnHOPT1 = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
			AnnJNO2 = TeDDD.sJJ
			AnnHOPT2 = InTeach2020(TeDDD.sTT).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT
		Else
			If _Option1_2.Checked = True Then
				'移動先が手動不可はじき処理終了
				TeDDD.sTC = TeDDS.sTC
				' tRESNO is a displayed row number, not the sRR value itself. It indexes vRoomNo:
				' the (0, 0) entry is the upper limit, (1, n) gives the value for sRR, and (2, n)
				' gives the IntNKJH_AR slot kept in EcolorW. Example: row 3 with Ystart 1 gives
				' tRESNO 3, which reads vRoomNo(1, 3) and vRoomNo(2, 3).
				tRESNO = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
				' Unlike the InTeach2020 branch, a rejected row here clears TeDDD and leaves TeDDS
				' as it was.
				If tRESNO > vRoomNo(0, 0) Then
					'移動先選択が存在しない場合
					sTeTCRTClear(TeDDD)
					Pic1.Enabled = True
					Exit Sub
				Else
					'移動先が存在する場合
					TeDDD.sRR = vRoomNo(1, tRESNO)
					EcolorW = vRoomNo(2, tRESNO)
					If TeDDD.sRR < 1 Or TeDDD.sRR > gintRoom Then
						'移動先が無い場合はチェック無し
						sTeTCRTClear(TeDDD)
						Pic1.Enabled = True
						Exit Sub
					End If
					'移動先が有る場合
					If InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
						' The IntNKJH_AR slot comes from EcolorW instead of 1. The same EcolorW is
						' also used later when AnnHOPT1 is read from the source cell.
						If InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(EcolorW).intHOPT < 29 Then
							TeDDD.sJJ = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(EcolorW).intNum
							TeDDD.sjNUM = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(EcolorW).intJnum
							TeDDD.sKnum = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(EcolorW).intKnum
							TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT(0).intC
							TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT(0).intL
							TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT(0).intT
							TeDDD.sSJ = 1 '1:授業 2:作業
						Else
							'選択授業の場合
							TeDDD.sJJ = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(EcolorW).intNum
							TeDDD.sjNUM = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(EcolorW).intJnum
							TeDDD.sKnum = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(EcolorW).intKnum
							For TBgetu = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
								If TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intR And Mid(Sentaku(TeDDD.sJJ).CRLT(TBgetu).jFlg, InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(EcolorW).intKnum, 1) = "○" Then
									Exit For
								End If
							Next TBgetu
							If TBgetu > Sentaku(TeDDD.sJJ).intCRLTMAX Then
								TBgetu = 1
							End If
							TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intC
							TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intL
							TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intT
							TeDDD.sSJ = 2  '1:授業 2:作業
						End If
					Else
						'空でTeDDSに移る場合
						TeDDD.sJJ = 0
						TeDDD.sCC = TeDDS.sCC
						TeDDD.sLL = 0
						TeDDD.sTT = TeDDS.sTT
						TeDDD.sSJ = 0
					End If
				End If
				AnnJNO1 = TeDDS.sJJ
				AnnHOPT1 = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(EcolorW).intHOPT
				AnnJNO2 = TeDDD.sJJ
				AnnHOPT2 = InRoom2020(TeDDD.sRR).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(EcolorW).intHOPT
			Else

				'移動先が手動不可はじき処理終了
				TeDDD.sTC = TeDDS.sTC
				' The mapped row number is used directly as sCC and checked against 1..gintClass.
				' This branch runs whenever neither _Option1_0 nor _Option1_2 is checked.
				TeDDD.sCC = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
				If TeDDD.sCC < 1 Or TeDDD.sCC > gintClass Then
					'移動先選択が存在しない場合
					sTeTCRTClear(TeDDD)
					Pic1.Enabled = True
					Exit Sub
				End If
				'移動先が有る場合
				If InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNumZero <> 0 Then
					If InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT < 29 Then
						TeDDD.sJJ = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
						TeDDD.sjNUM = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
						TeDDD.sKnum = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum
						TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT(0).intR
						TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT(0).intL
						TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT(0).intT
						TeDDD.sSJ = 1 '1:授業 2:作業
					Else
						'選択授業の場合
						TeDDD.sJJ = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intNum
						TeDDD.sjNUM = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intJnum
						TeDDD.sKnum = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum
						For TBgetu = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
							If TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intC And Mid(Sentaku(TeDDD.sJJ).CRLT(TBgetu).jFlg, InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
								Exit For
							End If
						Next TBgetu
						If TBgetu > Sentaku(TeDDD.sJJ).intCRLTMAX Then
							TBgetu = 1
						End If
						TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intR
						TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intL
						TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(TBgetu).intT
						TeDDD.sSJ = 2  '1:授業 2:作業
					End If
				Else
					'空でTeDDSに移る場合
					TeDDD.sJJ = 0
					TeDDD.sRR = TeDDS.sRR
					TeDDD.sLL = 0
					TeDDD.sTT = TeDDS.sTT
					TeDDD.sSJ = 0
				End If
				AnnJNO1 = TeDDS.sJJ
				AnnHOPT1 = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
				AnnJNO2 = TeDDD.sJJ
				AnnHOPT2 = InClass2020(TeDDD.sCC).DDHH(TeDDD.sDD)(TeDDD.sHH).IntNKJH_AR(1).intHOPT
			End If

		End If
		'先生マスクチェック（移転元と移転先をチェック）
		If gintTeachMASK = 1 Then
			' Each mask flag set to 1 adds one check. A check fails if its function returns a
			' positive value for the source pair or the destination pair, or if the destination's
			' Teach, Class_Renamed or Lesson record has optMASK 1. The checks run in a fixed
			' order, and the first to fail shows its message and stops the move.
			If fTeachMASKCheck(AnnJNO1, AnnHOPT1, TeDDS.sKnum) > 0 Or fTeachMASKCheck(AnnJNO2, AnnHOPT2, TeDDD.sKnum) > 0 Or Teach(TeDDD.sTT).optMASK = 1 Then
				MessageBox.Show(mdi2020.Instance, "先生マスクされています", "理由表示")
				TeDDD.sTT = 0
				sTeTCRTClear(TeDDS)
				Pic1.Enabled = True
				Exit Sub
			End If
		End If
		'クラスマスクチェック（移転元と移転先をチェック）
		If gintClassMASK = 1 Then
			If fClassMASKCheck(AnnJNO1, AnnHOPT1, TeDDS.sKnum) > 0 Or fClassMASKCheck(AnnJNO2, AnnHOPT2, TeDDD.sKnum) > 0 Or Class_Renamed(TeDDD.sCC).optMASK = 1 Then
				MessageBox.Show(mdi2020.Instance, "クラスマスクされています", "理由表示")
				TeDDD.sCC = 0
				sTeTCRTClear(TeDDS)
				Pic1.Enabled = True
				Exit Sub
			End If
		End If
		'科目マスクチェック（移転元と移転先をチェック）
		If gintLessonMASK = 1 Then
			If fLessonMASKCheck(AnnJNO1, AnnHOPT1, TeDDS.sKnum) > 0 Or fLessonMASKCheck(AnnJNO2, AnnHOPT2, TeDDD.sKnum) > 0 Or Lesson(TeDDD.sLL).optMASK = 1 Then
				MessageBox.Show(mdi2020.Instance, "科目マスクされています", "理由表示")
				TeDDD.sCC = 0
				sTeTCRTClear(TeDDS)
				Pic1.Enabled = True
				Exit Sub
			End If
		End If
		' sLEN counts the entries of the destination's JUGYO or Sentaku record whose intJnum
		' equals the destination sjNUM. Example: intJnum values 1, 1, 2 with sjNUM 1 give sLEN 2;
		' an empty destination (sJJ 0) keeps sLEN at 0.
		TeDDD.sLEN = 0
		If TeDDD.sJJ <> 0 Then
			If TeDDD.sSJ = 1 Then
				For i = 1 To JUGYO(TeDDD.sJJ).numMAX
					If TeDDD.sjNUM = JUGYO(TeDDD.sJJ).intNKJH(i).intJnum Then
						TeDDD.sLEN += 1
					End If
				Next
			Else
				For i = 1 To Sentaku(TeDDD.sJJ).numMAX
					If TeDDD.sjNUM = Sentaku(TeDDD.sJJ).intNKJH(i).intJnum Then
						TeDDD.sLEN += 1
					End If
				Next
			End If
		End If
		'移動先と元が同じ場合はキャンセル処理
		If TeDDS.sDD = TeDDD.sDD And TeDDS.sHH = TeDDD.sHH And TeDDS.sJJ = TeDDD.sJJ And TeDDS.sjNUM = TeDDD.sjNUM And TeDDS.sKnum = TeDDD.sKnum Then
			sTeTCRTClear(TeDDS)
			sfrmPaintALL()
			Pic1.Enabled = True
			Exit Sub
		End If
		' The same sTC and the same row key as the source mean the drop stayed in its row. The
		' source is packed into TEACHTeNA with the destination day and slot set to 0 and passed to
		' sTeianGO. After it returns, control goes on to the display block at the end.
		If _Option1_0.Checked = True And TeDDS.sTC = TeDDD.sTC And TeDDS.sTT = TeDDD.sTT Then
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
			'授業チェン四阪用
			sYES = gintSIKO
			gintSIKO = 1
			sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
			gintSIKO = sYES
		Else
			' The same hand-off happens in the _Option1_1 view, where the unchanged key is sCC.
			If _Option1_1.Checked = True And TeDDS.sTC = TeDDD.sTC And TeDDS.sCC = TeDDD.sCC Then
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
				'授業チェン四阪用
				sYES = gintSIKO
				gintSIKO = 1
				sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
				gintSIKO = sYES
			Else
				' The same hand-off happens in the _Option1_2 view, where the unchanged key is
				' sRR.
				If _Option1_2.Checked = True And TeDDS.sTC = TeDDD.sTC And TeDDS.sRR = TeDDD.sRR Then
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
					'授業チェン四阪用
					sYES = gintSIKO
					gintSIKO = 1
					sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
					gintSIKO = sYES
				Else
					'担任同士の入れ替えを行う場合
					If MessageBox.Show(mdi2020.Instance, "授業の受け持ち先生や対象クラスまたは使用教室を変更しますか？", "ＡＩ手直し", MessageBoxButtons.YesNo) = DialogResult.No Then
						sTeTCRTClear(TeDDS)
						sTeTCRTClear(TeDDD)
						Pic1.Enabled = True
						frmTenav2_Paint(Me)
						Exit Sub
					End If
					' Each of the three views runs the same steps on its own key. It counts the
					' move and records the source entry with sItteJ or sItteS. It places the
					' source at the destination if it is unplaced, then decides whether a split is
					' needed. Finally it rewrites the key through sJchange, or through sSchange
					' with the same code: 4 for sTT, 1 for sCC, 2 for sRR.
					If _Option1_0.Checked = True And TeDDS.sTC = TeDDD.sTC And TeDDS.sTT <> TeDDD.sTT Then
						'先生が異なる場合
						If TeDDS.sSJ = 1 Then
							' TesuCNT and ItteCount are incremented and sItteJ is called before
							' any JUGYO field is written, so sItteJ sees the entry as it was
							' before the move.
							TesuCNT += 1
							'ていんアップ処理 TesuCNT INT
							ItteCount += 1
							'ていんアップ処理一手戻し
							sItteJ(TeDDS.sJJ)
							'未処理の場合
							If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
								' This runs only when the source's intDnum at sjNUM is 0. Each of
								' the sLEN entries starting at sjNUM then gets the destination day
								' and a slot offset by intKnum - intJnum. Example: with sjNUM 3,
								' sLEN 2 and destination slot 4, entries 3 and 4 (intKnum 3 and 4,
								' intJnum 3) get slots 4 and 5.
								For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
									JUGYO(TeDDS.sJJ).intDnum(i) = TeDDD.sDD
									JUGYO(TeDDS.sJJ).intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(i).intKnum - JUGYO(TeDDS.sJJ).intNKJH(i).intJnum
								Next
							End If
							' sYES counts reasons to split, and it can rise only when the source's
							' sCC, sRR, sLL and sTT all equal CRLT(0). It gains one for each entry
							' outside the source's intJnum group whose jFlg position holds "○",
							' and one more when the source part's intHOPT is 11, 12 or 13. A
							' result of 0 lets the whole entry be rewritten in one call.
							sYES = 0
							'単授業の移動先が既に存在するかを探す()
							If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
								'仮に合わせた授業に連結されていたら
								For i = 1 To JUGYO(TeDDS.sJJ).numMAX
									'仮に合わせた授業に連結する授業も確認
									If JUGYO(TeDDS.sJJ).intNKJH(i).intJnum <> TeDDS.sjNUM Then
										If Mid(JUGYO(TeDDS.sJJ).CRLT(0).jFlg, i, 1) = "○" Then
											sYES += 1
											'移動先の授業と、移動元の授業が同一時間わかった段階で修正
										End If
									End If
								Next
								'メインの時間数が2時間の場合2時間以上の作業処理として二時間分スワップ
								If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Or JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
									sYES += 1
								End If
							End If
							'授業対象分割処理
							If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or sYES = 0 Then
								'1時間位置が元と先と二手続きを行う
								Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))
							Else
								' The split runs only when gSPFlgS and TeDDS.Shift are both
								' non-zero and sYES is positive. Shift 1 splits by intJnum group
								' (fJSplit with sjNUM), and any other value splits by part
								' (fJSplit2 with sKnum). sJchange runs afterwards in both cases.
								If TeDDS.Shift = 1 Then
									Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
								Else
									Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
								End If
								'２時間位置を変更
								Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))
							End If
						Else
							' The Sentaku path works like the JUGYO one, except that its CRLT row
							' comes from TeDDS.JNO instead of row 0, and sSchange takes that row
							' number as its last argument.
							TesuCNT += 1
							'ていんアップ処理 TesuCNT INT
							ItteCount += 1
							'ていんアップ処理一手戻し
							sItteS(TeDDS.sJJ)
							'未処理の場合
							If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
								For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
									Sentaku(TeDDS.sJJ).intDnum(i) = TeDDD.sDD
									Sentaku(TeDDS.sJJ).intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(i).intKnum - Sentaku(TeDDS.sJJ).intNKJH(i).intJnum
								Next
							End If
							sYES = 0
							sNO = TeDDS.JNO
							If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(sNO).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(sNO).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(sNO).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(sNO).intT Then
								For i = 1 To Sentaku(TeDDS.sJJ).numMAX
									'仮に合わせた授業に連結していたら
									If Sentaku(TeDDS.sJJ).intNKJH(i).intJnum <> TeDDS.sjNUM Then
										If Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "○" Then
											sYES = sYES + 1
											'移動先の授業と、移動元の授業が同一時間わかった段階で修正
										End If
									End If
								Next
								'メインの時間数が2時間の場合2時間以上の作業処理として二時間分スワップ
								'選択エンドの場合は分割は行わない
								If Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32 Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then
									sYES2 = 0
									For i = 1 To Sentaku(TeDDS.sJJ).numMAX
										If Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "○" Then sYES2 += 1
										'選択授業の場合は移動元の授業の時間数が一時間出ないかどうかをチェック2002/02/02追記
									Next
									If sYES2 > 1 Then sYES += 1
									'移動元の授業に授業がある場合は分割を行う
									'分割の場合は１時間位置を動かす必要がある
								End If
							End If
							'授業対象分割処理
							If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or sYES = 0 Then
								' If there is no reason to split while split mode and Shift are
								' both on, only row sNO is rewritten, and only if its intT is the
								' source sTT. In every other no-split case, each CRLT row whose
								' intT equals the source sTT is rewritten.
								If sYES = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
									'同時間位置になかったら
									If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(sNO).intT Then
										Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, sNO)
									End If
								Else
									For sNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
										'仮に合わせた授業に連結していたら
										If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(sNO).intT Then
											Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, sNO)
										End If
									Next
								End If
							Else
								'仮に合わせた授業に連結していたら
								If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(sNO).intT Then
									' Each Sentaku entry is capped at 50 CRLT rows. At the cap the
									' move stops after a message, with both records cleared and
									' the grid refreshed, before any row is split.
									If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
										MessageBox.Show(mdi2020.Instance, "これ以上分割できません。処理を中断します", "分割可能数を超過しました", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
										Sentaku(TeDDS.sJJ).intCRLTMAX = 50
										sTeTCRTClear(TeDDS)
										sTeTCRTClear(TeDDD)
										sJSSETALL(False)
										sfrmPaintALL()
										Pic1.Enabled = True
										Exit Sub
									Else
										'分割の場合手動での選択選択授業の場合、分割限度数が50以下の場合は分割
										Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
										'作業場分割処理
										'セントラルのクラス情報退避
										Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(sNO).Clones
										Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(sNO)
										For i = 1 To Sentaku(TeDDS.sJJ).numMAX
											If TeDDS.Shift = 1 Then
												If Sentaku(TeDDS.sJJ).intNKJH(i).intJnum = TeDDS.sjNUM Then
													'選択授業の場合は移動元の授業の時間数が一時間出ないかどうかをチェック2002/02/02追記
													Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "　"
													Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
													'2002/8/3スワップ追記
												Else
													Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
												End If
											ElseIf TeDDS.Shift > 1 Then
												If Sentaku(TeDDS.sJJ).intNKJH(i).intKnum = TeDDS.sKnum Then
													'選択授業の場合は移動元の授業の時間数が一時間出ないかどうかをチェック2002/02/02追記
													Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "　"
													Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
													'2002/8/3スワップ追記
												Else
													Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
												End If
											End If
										Next
										'作業場分割処理
										'移動元の対象クラスの代わりのクラス情報を探す
										Call sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, Sentaku(TeDDS.sJJ).intCRLTMAX)
									End If
								End If
							End If
						End If
						' A source with no day or slot (0/0 after the check near the top) is
						' passed to sTeianGO like a same-row drop. A placed source instead gets 99
						' at the destination day and slot in TenaARI, and the handler ends without
						' the message box and subSDisp of the display block.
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
							'授業チェン四阪用
							sYES = gintSIKO
							gintSIKO = 1
							sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
							gintSIKO = sYES
						Else
							TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
							sTeTCRTClear(TeDDS)
							sTeTCRTClear(TeDDD)
							sJSSETALL(False)
							sfrmPaintALL()
							Pic1.Enabled = True
							Exit Sub
						End If
					Else
						' The sCC branch repeats the sTT steps above, using code 1 for sJchange
						' and sSchange.
						If _Option1_1.Checked = True And TeDDS.sTC = TeDDD.sTC And TeDDS.sCC <> TeDDD.sCC Then
							'クラスが異なる場合
							If TeDDS.sSJ = 1 Then
								TesuCNT += 1
								'ていんアップ処理 TesuCNT INT
								ItteCount += 1
								'ていんアップ処理一手戻し
								sItteJ(TeDDS.sJJ)
								'未処理の場合
								If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
									For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
										JUGYO(TeDDS.sJJ).intDnum(i) = TeDDD.sDD
										JUGYO(TeDDS.sJJ).intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(i).intKnum - JUGYO(TeDDS.sJJ).intNKJH(i).intJnum
									Next
								End If
								sYES = 0
								'単授業の移動先が既に存在するかを探す()
								If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
									'仮に合わせた授業に連結されていたら
									For i = 1 To JUGYO(TeDDS.sJJ).numMAX
										'仮に合わせた授業に連結する授業も確認
										If JUGYO(TeDDS.sJJ).intNKJH(i).intJnum <> TeDDS.sjNUM Then
											If Mid(JUGYO(TeDDS.sJJ).CRLT(0).jFlg, i, 1) = "○" Then
												sYES += 1
												'移動先の授業と、移動元の授業が同一時間わかった段階で修正
											End If
										End If
									Next
									'メインの時間数が2時間の場合2時間以上の作業処理として二時間分スワップ
									If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Or JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
										sYES += 1
									End If
								End If
								'授業対象分割処理
								If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or sYES = 0 Then
									'1時間位置が元と先と二手続きを行う
									Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
								Else
									If TeDDS.Shift = 1 Then
										Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
									Else
										Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
									End If
									'２時間位置を変更
									Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
								End If
							Else
								TesuCNT += 1
								'ていんアップ処理 TesuCNT INT
								ItteCount += 1
								'ていんアップ処理一手戻し
								sItteS(TeDDS.sJJ)
								'未処理の場合
								If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
									For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
										Sentaku(TeDDS.sJJ).intDnum(i) = TeDDD.sDD
										Sentaku(TeDDS.sJJ).intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(i).intKnum - Sentaku(TeDDS.sJJ).intNKJH(i).intJnum
									Next
								End If
								sYES = 0
								sNO = TeDDS.JNO
								If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(sNO).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(sNO).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(sNO).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(sNO).intT Then
									For i = 1 To Sentaku(TeDDS.sJJ).numMAX
										'仮に合わせた授業に連結していたら
										If Sentaku(TeDDS.sJJ).intNKJH(i).intJnum <> TeDDS.sjNUM Then
											If Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "○" Then
												sYES = sYES + 1
												'移動先の授業と、移動元の授業が同一時間わかった段階で修正
											End If
										End If
									Next
									'メインの時間数が2時間の場合2時間以上の作業処理として二時間分スワップ
									'選択エンドの場合は分割は行わない
									If Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32 Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then
										sYES2 = 0
										For i = 1 To Sentaku(TeDDS.sJJ).numMAX
											If Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "○" Then sYES2 += 1
											'選択授業の場合は移動元の授業の時間数が一時間出ないかどうかをチェック2002/02/02追記
										Next
										If sYES2 > 1 Then sYES += 1
										'移動元の授業に授業がある場合は分割を行う
										'分割の場合は１時間位置を動かす必要がある
									End If
								End If
								'授業対象分割処理
								If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or sYES = 0 Then
									If sYES = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
										' In the single-row case this branch compares
										' CRLT(sNO).intC with the source sCC, where the sTT branch
										' compared intT.
										If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(sNO).intC Then
											Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, sNO)
										End If
									Else
										For sNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
											'仮に合わせた授業に連結していたら
											If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(sNO).intC Then
												Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, sNO)
											End If
										Next
									End If
								Else
									'仮に合わせた授業に連結していたら
									If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(sNO).intC Then
										If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
											MessageBox.Show(mdi2020.Instance, "これ以上分割できません。処理を中断します", "分割可能数を超過しました", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
											Sentaku(TeDDS.sJJ).intCRLTMAX = 50
											sTeTCRTClear(TeDDS)
											sTeTCRTClear(TeDDD)
											sJSSETALL(False)
											sfrmPaintALL()
											Pic1.Enabled = True
											Exit Sub
										Else
											'分割の場合手動での選択選択授業の場合、分割限度数が50以下の場合は分割
											Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
											'作業場分割処理
											'セントラルのクラス情報退避
											Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(sNO).Clones
											Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(sNO)
											For i = 1 To Sentaku(TeDDS.sJJ).numMAX
												If TeDDS.Shift = 1 Then
													If Sentaku(TeDDS.sJJ).intNKJH(i).intJnum = TeDDS.sjNUM Then
														'選択授業の場合は移動元の授業の時間数が一時間出ないかどうかをチェック2002/02/02追記
														Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "　"
														Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
														'2002/8/3スワップ追記
													Else
														Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
													End If
												ElseIf TeDDS.Shift > 1 Then
													If Sentaku(TeDDS.sJJ).intNKJH(i).intKnum = TeDDS.sKnum Then
														'選択授業の場合は移動元の授業の時間数が一時間出ないかどうかをチェック2002/02/02追記
														Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "　"
														Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
														'2002/8/3スワップ追記
													Else
														Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
													End If
												End If
											Next
											'作業場分割処理
											'移動元の対象クラスの代わりのクラス情報を探す
											Call sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, Sentaku(TeDDS.sJJ).intCRLTMAX)
										End If
									End If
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
								'授業チェン四阪用
								sYES = gintSIKO
								gintSIKO = 1
								sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
								gintSIKO = sYES
							Else
								TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
								sTeTCRTClear(TeDDS)
								sTeTCRTClear(TeDDD)
								sJSSETALL(False)
								sfrmPaintALL()
								Pic1.Enabled = True
								Exit Sub
							End If
						Else

							' The sRR branch repeats the same steps with code 2.
							If _Option1_2.Checked = True And TeDDS.sTC = TeDDD.sTC And TeDDS.sRR <> TeDDD.sRR Then
								'教室が異なる場合
								If TeDDS.sSJ = 1 Then
									TesuCNT += 1
									'ていんアップ処理 TesuCNT INT
									ItteCount += 1
									'ていんアップ処理一手戻し
									sItteJ(TeDDS.sJJ)
									'未処理の場合
									If JUGYO(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
										For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
											JUGYO(TeDDS.sJJ).intDnum(i) = TeDDD.sDD
											JUGYO(TeDDS.sJJ).intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).intNKJH(i).intKnum - JUGYO(TeDDS.sJJ).intNKJH(i).intJnum
										Next
									End If
									sYES = 0
									'単授業の移動先が既に存在するかを探す()
									If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT(0).intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT(0).intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT(0).intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT(0).intT Then
										'仮に合わせた授業に連結されていたら
										For i = 1 To JUGYO(TeDDS.sJJ).numMAX
											'仮に合わせた授業に連結する授業も確認
											If JUGYO(TeDDS.sJJ).intNKJH(i).intJnum <> TeDDS.sjNUM Then
												If Mid(JUGYO(TeDDS.sJJ).CRLT(0).jFlg, i, 1) = "○" Then
													sYES += 1
													'移動先の授業と、移動元の授業が同一時間わかった段階で修正
												End If
											End If
										Next
										'メインの時間数が2時間の場合2時間以上の作業処理として二時間分スワップ
										If JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 11 Or JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 12 Or JUGYO(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 13 Then
											sYES += 1
										End If
									End If
									'授業対象分割処理
									If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or sYES = 0 Then
										'1時間位置が元と先と二手続きを行う
										Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
									Else
										If TeDDS.Shift = 1 Then
											Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
										Else
											Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
										End If
										'２時間位置を変更
										Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
									End If
								Else
									TesuCNT += 1
									'ていんアップ処理 TesuCNT INT
									ItteCount += 1
									'ていんアップ処理一手戻し
									sItteS(TeDDS.sJJ)
									'未処理の場合
									If Sentaku(TeDDS.sJJ).intDnum(TeDDS.sjNUM) = 0 Then
										For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
											Sentaku(TeDDS.sJJ).intDnum(i) = TeDDD.sDD
											Sentaku(TeDDS.sJJ).intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).intNKJH(i).intKnum - Sentaku(TeDDS.sJJ).intNKJH(i).intJnum
										Next
									End If
									sYES = 0
									sNO = TeDDS.JNO
									If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(sNO).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(sNO).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(sNO).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(sNO).intT Then
										For i = 1 To Sentaku(TeDDS.sJJ).numMAX
											'仮に合わせた授業に連結していたら
											If Sentaku(TeDDS.sJJ).intNKJH(i).intJnum <> TeDDS.sjNUM Then
												If Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "○" Then
													sYES = sYES + 1
													'移動先の授業と、移動元の授業が同一時間わかった段階で修正
												End If
											End If
										Next
										'メインの時間数が2時間の場合2時間以上の作業処理として二時間分スワップ
										'選択エンドの場合は分割は行わない
										If Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 31 Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 32 Or Sentaku(TeDDS.sJJ).intNKJH(TeDDS.sKnum).intHOPT = 33 Then
											sYES2 = 0
											For i = 1 To Sentaku(TeDDS.sJJ).numMAX
												If Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "○" Then sYES2 += 1
												'選択授業の場合は移動元の授業の時間数が一時間出ないかどうかをチェック2002/02/02追記
											Next
											If sYES2 > 1 Then sYES += 1
											'移動元の授業に授業がある場合は分割を行う
											'分割の場合は１時間位置を動かす必要がある
										End If
									End If
									'授業対象分割処理
									If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or sYES = 0 Then
										' In the single-row case this branch compares
										' CRLT(sNO).intR with the source sRR.
										If sYES = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
											If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(sNO).intR Then
												Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, sNO)
											End If
										Else
											For sNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
												'仮に合わせた授業に連結していたら
												If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(sNO).intR Then
													Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, sNO)
												End If
											Next
										End If
									Else
										'仮に合わせた授業に連結していたら
										If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(sNO).intR And TeDDS.JNO = sNO Then
											' The same 50-row cap applies in this branch; at the
											' cap both records are cleared and the grid is
											' refreshed before any split.
											If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
												MessageBox.Show(mdi2020.Instance, "これ以上分割できません。処理を中断します", "分割可能数を超過しました", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
												Sentaku(TeDDS.sJJ).intCRLTMAX = 50
												sTeTCRTClear(TeDDS)
												sTeTCRTClear(TeDDD)
												sJSSETALL(False)
												sfrmPaintALL()
												Pic1.Enabled = True
												Exit Sub
											Else
												'分割の場合手動での選択選択授業の場合、分割限度数が50以下の場合は分割
												Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
												'作業場分割処理
												'セントラルのクラス情報退避
												Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(sNO).Clones
												Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(sNO)
												For i = 1 To Sentaku(TeDDS.sJJ).numMAX
													If TeDDS.Shift = 1 Then
														If Sentaku(TeDDS.sJJ).intNKJH(i).intJnum = TeDDS.sjNUM Then
															'選択授業の場合は移動元の授業の時間数が一時間出ないかどうかをチェック2002/02/02追記
															Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "　"
															Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
															'2002/8/3スワップ追記
														Else
															Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
														End If
													ElseIf TeDDS.Shift > 1 Then
														If Sentaku(TeDDS.sJJ).intNKJH(i).intKnum = TeDDS.sKnum Then
															'選択授業の場合は移動元の授業の時間数が一時間出ないかどうかをチェック2002/02/02追記
															Mid(Sentaku(TeDDS.sJJ).CRLT(sNO).jFlg, i, 1) = "　"
															Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
															'2002/8/3スワップ追記
														Else
															Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
														End If
													End If
												Next
												'作業場分割処理
												'移動元の対象クラスの代わりのクラス情報を探す
												Call sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, Sentaku(TeDDS.sJJ).intCRLTMAX)
											End If
										End If
									End If
								End If
								' This is the same 0/0 test as in the other two branches: an
								' unplaced source goes to sTeianGO, and a placed one marks TenaARI
								' with 99 and ends the handler.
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
									'授業チェン四阪用
									sYES = gintSIKO
									gintSIKO = 1
									sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
									gintSIKO = sYES
								Else
									TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
									sTeTCRTClear(TeDDS)
									sTeTCRTClear(TeDDD)
									sJSSETALL(False)
									sfrmPaintALL()
									Pic1.Enabled = True
									Exit Sub
								End If
							End If
						End If
					End If
				End If
			End If
		End If
		'手直し情報表示
		i = TeDDD.sDD
		j = TeDDD.sHH
		'2016/8/24 enter追加
		Call TenaariMessageBox()
		' subSDisp gets the destination sCC in the _Option1_0 view and the destination sTT in any
		' other view.
		If _Option1_0.Checked = True Then
			Call subSDisp(CShort(TeDDD.sCC))
		Else
			Call subSDisp(CShort(TeDDD.sTT))
		End If
		' subSDisp reads TeDDD just above, so the clears must stay after it. sJSSETALL(False) and
		' sfrmPaintALL then run last, matching the order used on the early exits that changed
		' tables.
		sTeTCRTClear(TeDDS)
		sTeTCRTClear(TeDDD)
		sJSSETALL(False)
		sfrmPaintALL()
		Pic1.Enabled = True
		
	End Sub

End Class
