' Handles a mouse-button release over the timetable picture for the lesson row selected in grdJyu.
' The side buttons move the selected row up or down when GintMoveWithXButtonWheel is on. Before
' moving, they run the Leave handlers of any visible editor controls so their contents are
' committed. The left button turns the click point into a day and period and picks the lesson
' piece (num2) and the run of linked pieces (kousuu). It then branches on JUGYO(JNO).iOPT at that
' cell to place, remove or convert a fixed lesson through komaCHK, and finally refreshes
' everything with sJSSETALL and sfrmPaintALL.
Imports Microsoft.VisualBasic.Constants

Partial Public Class frmJyugyo
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Declared WithEvents so its TextName_Leave handler can be called directly below when the
	''' selection moves to another row.
	''' </summary>
	Public WithEvents TextName As REMOVEcrlfTextBox

	Private Sub Picture1_MouseUp(sender As Object, e As MouseEventArgs) Handles Picture1.MouseUp
		Dim i As Integer = CInt(e.Button) \ 1048576 ' 左 = 1,048,576   右 = 2,097,152　中 = 4,194,304
		Dim SHIFT As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift)) 'shiftキー
		Dim X As Single = e.X
		Dim y As Single = e.Y

		' DwnFlg must have been set by the matching mouse-down; it is cleared here so each press
		' is handled at most once.
		If DwnFlg = 0 Then Exit Sub
		DwnFlg = 0

		Dim BTNX, BTNY As Integer

		' From here on, any runtime error, such as an out-of-range array index, is skipped and
		' execution continues with the next statement.
		On Error Resume Next

		If (grdJyu.SelectedCells.Count > 0) AndAlso (e.button = MouseButtons.Left) Then
			' BTNX holds the grid row, which is the lesson number, and BTNY holds the grid column,
			' which later selects a lesson piece.
			BTNX = grdJyu.SelectedCells.Item(0).RowIndex
			BTNY = grdJyu.SelectedCells.Item(0).ColumnIndex
		Else

			' XButton1 moves the selection one row up, clamped at row 1. This branch does not
			' exit, but BTNX stays 0, so the placement block below is skipped.
			If (GintMoveWithXButtonWheel > 0) AndAlso (grdJyu.SelectedCells.Count > 0) AndAlso (e.button = MouseButtons.XButton1) AndAlso (JNO > 0) AndAlso (JCNO > 0) AndAlso (JNO <= gintJyugyo) Then

				If comboC.Visible = True Then Call comboC_Leave(comboC, New System.EventArgs())
				If comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs())
				If comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs())
				If comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs())
				If ComboN.Visible = True Then Call ComboN_Leave(ComboN, New System.EventArgs())
				If TextName.Visible = True Then Call TextName_Leave(TextName, New System.EventArgs())

				JNO -= 1
				If JNO <= 0 Then JNO = 1
				grdJyu.ClearSelection()
				grdJyu(JCNO, JNO).Selected = True

			Else
				' XButton2 moves the selection one row down, and only while the current row is
				' below gintJyugyo.
				If (GintMoveWithXButtonWheel > 0) AndAlso (grdJyu.SelectedCells.Count > 0) AndAlso (e.button = MouseButtons.XButton2) AndAlso (JNO > 0) AndAlso (JCNO > 0) AndAlso (JNO < gintJyugyo) Then

					If comboC.Visible = True Then Call comboC_Leave(comboC, New System.EventArgs())
					If comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs())
					If comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs())
					If comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs())
					If ComboN.Visible = True Then Call ComboN_Leave(ComboN, New System.EventArgs())
					If TextName.Visible = True Then Call TextName_Leave(TextName, New System.EventArgs())

					JNO += 1
					If JNO >= gintJyugyo Then JNO = gintJyugyo
					grdJyu.ClearSelection()
					grdJyu(JCNO, JNO).Selected = True
					Exit Sub
				Else
					' Any other button, or a side button without a usable selection, does nothing.
					Exit Sub
				End If
			End If

		End If

		'新しいヒント配置ボタンのコードをここから

		If (BTNX > gintJyugyo) Or (BTNX <= 0) Then
			'それぞれのボタン操作の必要なし
		Else
			' Only rows 1 to gintJyugyo are lessons; row 0 and rows past the last lesson fall
			' through with no action.
			JNO = BTNX

			' A lesson with no pieces exits before SuspendLayout, so no ResumeLayout is needed
			' here.
			If JUGYO(JNO).numMAX <= 0 Then Exit Sub

			Picture1.SuspendLayout()

			Dim DD, HH, num2, num3 As Integer

			' Day and period are 1-based cell indices; for example, with pXX = 40 and X = 95,
			' Int(2.375) + 1 gives day 3.
			DD = Int(X / pXX) + 1
			HH = Int(y / pYY) + 1
			If (DD <= gintDay) AndAlso (HH <= gintHour) AndAlso (DD > 0) AndAlso (HH > 0) Then

				' Placement needs class, lesson and teacher set on CRLT(0). The room is also
				' required unless gSPFlg2 >= 5, and the teacher check is waived when gSPFlg >= 5.
				If (JUGYO(JNO).CRLT(0).intC <> 0) And (JUGYO(JNO).CRLT(0).intR <> 0 Or gSPFlg2 >= 5) And (JUGYO(JNO).CRLT(0).intL <> 0) And (JUGYO(JNO).CRLT(0).intT <> 0 Or gSPFlg >= 5) Then
				Else
					MessageBox.Show(mdi2020.Instance, "授業を駒入れするために必要な設定項目が不足しています。設定を確認してください。", "イデアのＡＩ時間割 2026 Pro 体験版　")
					Picture1.ResumeLayout()
					Exit Sub
				End If

				' If the cell already holds a piece of this lesson (code above 1 and not 9), num2
				' becomes the piece placed at (DD, HH), or 1 if no piece matches.
				If (JUGYO(JNO).iOPT(DD, HH) > 1) And (JUGYO(JNO).iOPT(DD, HH) <> 9) Then
					num2 = 1
					For num3 = 1 To JUGYO(JNO).numMAX
						If (JUGYO(JNO).intDnum(num3) = DD) And (JUGYO(JNO).intHnum(num3) = HH) Then
							num2 = num3
							Exit For
						End If
					Next
				Else
					' Otherwise the grid column chooses the piece: columns from 7 map to pieces 1,
					' 2 and so on. For example, BTNY = 9 gives piece 3, clamped to numMAX.
					If (BTNY > 6) Then
						num2 = BTNY - 6
						If (JUGYO(JNO).numMAX < num2) AndAlso (JUGYO(JNO).numMAX > 0) Then
							num2 = JUGYO(JNO).numMAX
						Else
							If num2 < 1 Then
								num2 = 1
							End If
						End If
					Else
						num2 = 1

					End If
				End If

				Dim kousuu As Integer = 0
				Dim i2 As Single
				Dim wJnum As Integer


				' Pieces sharing num2's intJnum are handled together. kousuu counts them, and num2
				' moves to the lowest such index; for example, if pieces 2, 3 and 4 share intJnum
				' and piece 3 was chosen, num2 = 2 and kousuu = 3.
				wJnum = JUGYO(JNO).intNKJH(num2).intJnum
				I2 = 1
				For I2 = 1 To JUGYO(JNO).numMAX
					If JUGYO(JNO).intNKJH(I2).intJnum = wJnum Then
						If kousuu = 0 Then
							num2 = I2
						End If
						kousuu += 1
					End If
				Next

				Select Case JUGYO(JNO).iOPT(DD, HH)
					Case 1, 9, 57

						' A cell coded 57 accepts only a lesson whose trimmed name is one of the
						' listed homeroom names or GSTRLHRname.
						If (JUGYO(JNO).iOPT(DD, HH) = 57) And _
							(Trim(Lesson(JUGYO(JNO).CRLT(0).intL).strName) <> "LHR") And _
							(Trim(Lesson(JUGYO(JNO).CRLT(0).intL).strName) <> "ＬＨＲ") And _
							(Trim(Lesson(JUGYO(JNO).CRLT(0).intL).strName) <> "学活") And _
							(Trim(Lesson(JUGYO(JNO).CRLT(0).intL).strName) <> "がっかつ") And _
							(Trim(Lesson(JUGYO(JNO).CRLT(0).intL).strName) <> GSTRLHRname) Then
							MessageBox.Show(mdi2020.Instance, "ＬＨＲの時間に他の授業を配置することはできません", "確定授業の配置エラー")
						Else

							' Result codes in the first Case list proceed to placement, while 10,
							' 20, 30 and 40 only show a reason. Any other result does nothing.
							Select Case fschkCRLT(JUGYO(JNO).CRLT(0), num2, kousuu, DD, HH)
								Case 0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 55, 56, 57, 58, 59 '駒入れ （ 通常 ）
									Dim hantei As Integer ' OverLap 重複駒
									Dim sss, tName2 As String
									Dim ii, jjj, ttt2 As Integer
									Dim kakudannam, jidannam, jidannam2 As Integer

									sss = ""
									tName2 = ""
									' Scans every period of the block that lies within gintHour
									' and collects conflicts in two strings. sss holds conflicts
									' on the class and tName2 holds conflicts on the teacher; only
									' the first conflict is named, and later ones add "など".
									For wTime As Integer = HH To (kousuu + HH - 1)
										If wTime <= gintHour Then
											If InClass2020(JUGYO(JNO).CRLT(0).intC).DDHH(DD)(wTime).IntNumZero > 0 Then
												' The class check is skipped for a lesson with
												' intSpecialP = 1 when HOPTsafeRoom(20, 1) is true
												' for that slot.
												If JUGYO(JNO).intSpecialP <> 1 OrElse Not InClass2020(JUGYO(JNO).CRLT(0).intC).DDHH(DD)(wTime).HOPTsafeRoom(20, 1) Then
													For ii = 1 To InClass2020(JUGYO(JNO).CRLT(0).intC).DDHH(DD)(wTime).IntNumZero
														kakudannam = InClass2020(JUGYO(JNO).CRLT(0).intC).DDHH(DD)(wTime).IntNKJH_AR(ii).intNum

														' Codes 20–23 refer to a fixed lesson in JUGYO, and
														' codes 40–43 refer to a fixed elective in Sentaku.
														Select Case InClass2020(JUGYO(JNO).CRLT(0).intC).DDHH(DD)(wTime).IntNKJH_AR(ii).intHOPT
															Case 20, 21, 22, 23
																If sss = "" Then
																	sss = Trim(Class_Renamed(JUGYO(JNO).CRLT(0).intC).strName) & "クラスに" & Trim(Teach(JUGYO(kakudannam).CRLT(0).intT).strName) & "先生の" & Trim(Lesson(JUGYO(kakudannam).CRLT(0).intL).strName) & "の確定授業"
																Else
																	sss = sss & "など"
																End If
															Case 40, 41, 42, 43
																' If none of the elective's CRLT entries matches
																' this class, entry 1 is used to build the message.
																jidannam = 1
																For jjj = 1 To Sentaku(kakudannam).intCRLTMAX
																	If JUGYO(JNO).CRLT(0).intC = Sentaku(kakudannam).CRLT(jjj).intC Then
																		jidannam = jjj : Exit For
																	End If
																Next
																If sss = "" Then
																	sss = Trim(Class_Renamed(JUGYO(JNO).CRLT(0).intC).strName) & "クラスに" & Trim(Teach(Sentaku(kakudannam).CRLT(jidannam).intT).strName) & "先生の" & Trim(Lesson(Sentaku(kakudannam).CRLT(jidannam).intL).strName) & "の確定の選択授業"
																Else
																	If Not sss.Contains("など") Then
																		sss = sss & "など"
																	End If
																End If
														End Select
													Next
												End If
											End If
											If InTeach2020(JUGYO(JNO).CRLT(0).intT).DDHH(DD)(wTime).IntNumZero > 0 Then
												For ii = 1 To InTeach2020(JUGYO(JNO).CRLT(0).intT).DDHH(DD)(wTime).IntNumZero
													kakudannam = InTeach2020(JUGYO(JNO).CRLT(0).intT).DDHH(DD)(wTime).IntNKJH_AR(ii).intNum
													Select Case InTeach2020(JUGYO(JNO).CRLT(0).intT).DDHH(DD)(wTime).IntNKJH_AR(ii).intHOPT
														Case 20, 21, 22, 23
															If tName2 = "" Then
																tName2 = Trim(Teach(JUGYO(JNO).CRLT(0).intT).strName) & "先生に" & Trim(Class_Renamed(JUGYO(kakudannam).CRLT(0).intC).strName) & "クラスの" & Trim(Lesson(JUGYO(kakudannam).CRLT(0).intL).strName) & "の確定授業"
															Else
																tName2 = tName2 & "など"
															End If
														Case 40, 41, 42, 43 '教員の既
															jidannam2 = 1
															For ttt2 = 1 To Sentaku(kakudannam).intCRLTMAX
																If JUGYO(JNO).CRLT(0).intT = Sentaku(kakudannam).CRLT(ttt2).intT Then
																	jidannam2 = ttt2
																	Exit For

																End If
															Next
															If tName2 = "" Then
																tName2 = Trim(Teach(JUGYO(JNO).CRLT(0).intT).strName) & "先生に" & Trim(Class_Renamed(Sentaku(kakudannam).CRLT(jidannam2).intC).strName) & "クラスの" & Trim(Lesson(Sentaku(kakudannam).CRLT(jidannam2).intL).strName) & "の確定の選択授業"
															Else
																If Not tName2.Contains("など") Then
																	tName2 = tName2 & "など"
																End If
															End If
													End Select
												Next
											End If


										End If
									Next

									' hantei compares against 2, the value of DialogResult.Cancel.
									' A forced refusal is therefore handled exactly like the user
									' pressing Cancel.
									hantei = 0

									If ((Not tName2 = "") OrElse (Not sss = "")) AndAlso GintKAKUTEI_NoOverlap > 0 Then
										MessageBox.Show(mdi2020.Instance, "ここには確定授業があり、駒入れできません。強制的に重複配置したい場合は、オプションをオフにしてください。", "理由表示", MessageBoxButtons.OK)
										hantei = 2
									Else

										If Not tName2 = "" And Not sss = "" Then
											hantei = MessageBox.Show(mdi2020.Instance, sss & "と、" & tName2 & "がすでに配置されています。同じ時間に重複して授業を配置してよろしいですか？", "確定授業の重複配置", MessageBoxButtons.OKCancel)
										Else
											If Not tName2 = "" Or Not sss = "" Then
												hantei = MessageBox.Show(mdi2020.Instance, sss & tName2 & "がすでに配置されています。同じ時間に重複して授業を配置してよろしいですか？。", "確定授業の重複配置", MessageBoxButtons.OKCancel)
											End If
										End If


										' The room is checked only at the starting period HH. A
										' prompt appears only if the room is at or above its
										' intLEN capacity and holds a fixed entry, and its answer
										' replaces the earlier one.
										If hantei <> 2 And InRoom2020(JUGYO(JNO).CRLT(0).intR).DDHH(DD)(HH).IntNumZero > 0 Then
											If InRoom2020(JUGYO(JNO).CRLT(0).intR).DDHH(DD)(HH).IntNumZero >= Room(JUGYO(JNO).CRLT(0).intR).intLEN Then
												For wFF As Integer = 1 To InRoom2020(JUGYO(JNO).CRLT(0).intR).DDHH(DD)(HH).IntNumZero
													Select Case InRoom2020(JUGYO(JNO).CRLT(0).intR).DDHH(DD)(HH).IntNKJH_AR(wFF).intHOPT
														Case 20, 21, 22, 23, 40, 41, 42, 43
															hantei = MessageBox.Show(mdi2020.Instance, Trim(Room(JUGYO(JNO).CRLT(0).intR).strName) & "の教室の同時収容数がすでに一杯です。同じ時間に重複して授業を配置してよろしいですか？。", "確定授業の重複配置", MessageBoxButtons.OKCancel)
															Exit For
													End Select
												Next
											End If
										End If
									End If

									If hantei = 2 Then
										Picture1.ResumeLayout()
										Exit Sub
									End If

									' The move counters and sItteJ run before sSetKakutei places
									' the block; clearing column 0 of the row comes after.
									TesuCNT += 1 : ItteCount += 1 '手数の更新うごかしたならば！
									sItteJ(JNO)
									komaCHK.sSetKakutei(2, JNO, num2, kousuu, DD, HH)
									grdJyu(0, JNO).Value = ""

								Case 10
									MessageBox.Show(mdi2020.Instance, "先生の禁制時間があるので確定授業を配置できません", "確定授業", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
								Case 20
									MessageBox.Show(mdi2020.Instance, "科目の禁制時間から始まる確定授業を配置できません", "確定授業", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
								Case 30
									MessageBox.Show(mdi2020.Instance, "クラスや教室の授業時間からはみ出します", "確定授業", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
								Case 40
									MessageBox.Show(mdi2020.Instance, "他の確定授業が配置されています", "確定授業", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							End Select

							' Advances the selection to the first piece after the block. For
							' example, num2 = 2 and kousuu = 3 select column 11, which is piece 5;
							' when the block reaches numMAX, the selection returns to column 7,
							' piece 1.
							If (num2 + kousuu - 1) <= 32 Then
								If (num2 + kousuu - 1) < JUGYO(JNO).numMAX Then  '次の時間へいく処理
									grdJyu.ClearSelection()
									grdJyu(num2 + kousuu + 6, BTNX).Selected = True
								Else
									grdJyu.ClearSelection()
									grdJyu(7, BTNX).Selected = True  'jigen
								End If
							End If
						End If

					' Codes 10–13 remove the block through komaCHK.sOutKakutei, using the same
					' counters and selection advance as placement.
					Case 10, 11, 12, 13 '駒を外す（通常）

						TesuCNT += 1 : ItteCount += 1 '手数の更新　うごかしたならば！
						sItteJ(JNO)
						komaCHK.sOutKakutei(2, JNO, num2, kousuu, DD, HH)

						grdJyu(0, JNO).Value = ""

						If (num2 + kousuu - 1) <= 32 Then
							If (num2 + kousuu - 1) < JUGYO(JNO).numMAX Then
								grdJyu.ClearSelection()
								grdJyu(num2 + kousuu + 6, BTNX).Selected = True
							Else
								grdJyu.ClearSelection()
								grdJyu(7, BTNX).Selected = True  'jigen
							End If
						End If

					' Codes 20–23 subtract 10 from both the cell code and intHOPT of every piece
					' in the block. For example, 21 becomes 11, which falls in the removal range
					' handled just above.
					Case 20, 21, 22, 23
						TesuCNT += 1 : ItteCount += 1 '手数の更新　うごかしたならば！
						sItteJ(JNO)

						For kosuu As Integer = 1 To (kousuu)
							JUGYO(JNO).iOPT(JUGYO(JNO).intDnum(num2 + kosuu - 1), JUGYO(JNO).intHnum(num2 + kosuu - 1)) -= 10
							JUGYO(JNO).intNKJH(num2 + kosuu - 1).intHOPT -= 10
						Next

						grdJyu(0, JNO).Value = ""

					' Codes 14–16, 18 and 19 fall through with no action; only 17 shows a message.
					Case 17
						MessageBox.Show(mdi2020.Instance, "振替先に授業を配置することはできません", "確定授業の配置エラー")
					Case 14 '科目授業終わり
					Case 15 '学年授業終わり
					Case 16 '学年中開始
					Case 18 '科目中開始
					Case 19
				End Select

				' Runs after every iOPT branch inside the grid bounds, including those that only
				' showed a message.
				Call sJSSETALL(True) : Call sfrmPaintALL()

			End If
			' Pairs with SuspendLayout above, even when the click fell outside the day and period
			' range. The early exits resume layout themselves.
			Picture1.ResumeLayout(True)
		End If

	End Sub
End Class
