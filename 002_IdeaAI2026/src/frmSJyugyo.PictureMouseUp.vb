' Handles a mouse release on the timetable picture of the currently selected elective group (SNo)
' to place, remove or convert its fixed lessons. The click is turned into a day column XX and a
' period row YY. A block number is then chosen from the cell or the selected grid column and
' widened to the whole run of linked blocks. The cell's state code in iOPT picks the action: place
' after checks and confirmations, remove, or shift an elective code down by 10. Each change bumps
' TesuCNT and ItteCount and calls sItteS once before editing. The grid selection then moves to the
' next block, and the form repaints.
Imports IdeaAI2026
Partial Public Class frmSJyugyo
	Inherits System.Windows.Forms.Form
	
	
	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
		
		Dim SYM As Boolean
		' MouseButtons.Left is &H100000 and Right is &H200000, so integer division yields 1 for
		' the left button and 2 for the right.
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		' DwnFlg must be nonzero and an elective must be selected; clearing DwnFlg here makes one
		' press act at most once.
		If DwnFlg = 0 Or SNo <= 0 Then Exit Sub
		DwnFlg = 0
		
		Dim ii, pt, namex, jj, ij As Integer
		Dim BKNUM, XX, YY, c As Integer
		
		Dim STname As Integer
		Dim yyStr, pb, bsd, bse As String
		Dim BKNUM_sub As Integer
		
		Try
			' A left click needs a selected grid cell, and its row and column become ij and jj;
			' the XButton branches below only run when the left-button test fails.
			If grdSJyu.SelectedCells.Count > 0 AndAlso eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
				ij = grdSJyu.SelectedCells(0).RowIndex
				jj = grdSJyu.SelectedCells(0).ColumnIndex
			Else
				' With the X-button option on, the side buttons are passed to Command4_Click with
				' _Command4_1 or _Command4_0 as sender instead of placing anything.
				If Define.GintMoveWithXButtonWheel > 0 AndAlso eventArgs.Button = System.Windows.Forms.MouseButtons.XButton1 Then
					Call Command4_Click(_Command4_1, New System.EventArgs())
					Exit Sub
				ElseIf Define.GintMoveWithXButtonWheel > 0 AndAlso eventArgs.Button = System.Windows.Forms.MouseButtons.XButton2 Then
					Call Command4_Click(_Command4_0, New System.EventArgs())
					Exit Sub
				Else
					Exit Sub
				End If
			End If
			' Row 0 is excluded, so valid rows are 1 to gintSJyugyo.
			If ij > Define.gintSJyugyo Or ij <= 0 Then Exit Sub
			JNO = ROWI
			If Define.Sentaku(SNo).numMAX <= 0 Then Exit Sub
			
			'＊＊＊＊クリック位置を時数単位に変換する。XX は 曜日単位、YY は時限単位＊＊＊＊
			XX = Int(X / pXX) + 1
			' Cells are 1-based, for example with pXX = 80 a click at X = 170 gives Int(2.125) + 1
			' = 3.
			YY = Int(Y / pYY) + 1
			
			' XX must fall in 1..gintDay and YY in 1..gintHour, otherwise the click is outside the
			' timetable.
			If XX <= Define.gintDay AndAlso YY <= Define.gintHour AndAlso XX > 0 Then
				If YY <= 0 Then
					Exit Sub
				End If
				
			Else
				Exit Sub
			End If
			Dim k, pp, qq, HH, kkk As Integer
			
			' Every member of the group needs a class and a lesson; a room is required unless
			' gSPFlg2 is set and a teacher unless gSPFlg is set.
			For pt = 1 To Define.Sentaku(SNo).intCRLTMAX
				If Define.Sentaku(SNo).CRLT(pt).intC = 0 Or (Define.Sentaku(SNo).CRLT(pt).intR = 0 And Define.gSPFlg2 = 0) Or Define.Sentaku(SNo).CRLT(pt).intL = 0 Or (Define.Sentaku(SNo).CRLT(pt).intT = 0 And Define.gSPFlg = 0) Then
					SYM = True
					Exit For
				End If
			Next
			If SYM Then
				System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "授業を駒入れするために必要な設定項目が不足しています。設定を確認してください。", "カエデのＡＩ時間割 2026 Pro 体験版　")
				Exit Sub
			End If
			
			' An occupied cell (code other than 1, 9 or 57) selects the block already placed at
			' that day and period, falling back to 1. An empty cell uses the grid column, where
			' column 8 is block 1.
			If Define.Sentaku(SNo).iOPT(XX, YY) > 1 And Define.Sentaku(SNo).iOPT(XX, YY) <> 9 And Define.Sentaku(SNo).iOPT(XX, YY) <> 57 Then
				BKNUM = 1
				For pt = 1 To Define.Sentaku(SNo).numMAX
					If Define.Sentaku(SNo).intDnum(pt) = XX And Define.Sentaku(SNo).intHnum(pt) = YY Then
						BKNUM = pt
						Exit For
					End If
				Next
			Else
				If jj > 7 Then
					BKNUM = jj - 7
					If Define.Sentaku(SNo).numMAX < BKNUM Then BKNUM = 1
				Else
					BKNUM = 1
				End If
			End If
			
			BKNUM_sub = 0
			
			' The block is widened to its run of blocks sharing intJnum, with BKNUM set to the
			' first of them and BKNUM_sub to the count. For example, if blocks 2 to 4 share
			' intJnum and block 3 was picked, BKNUM becomes 2 and BKNUM_sub 3. X is reused as the
			' loop counter since XX already holds the column.
			STname = Define.Sentaku(SNo).intNKJH(BKNUM).intJnum
			For X = 1 To Define.Sentaku(SNo).numMAX
				If Define.Sentaku(SNo).intNKJH(X).intJnum = STname Then
					If BKNUM_sub = 0 Then
						BKNUM = X
					End If
					BKNUM_sub = BKNUM_sub + 1
				End If
			Next X
			Dim FLdone As Boolean
			FLdone = False
			
			Select Case Define.Sentaku(SNo).iOPT(XX, YY)
				Case 1, 9, 57
					'空きの場合
					'当該科目がLHRでない時や、２つ目の連結授業ではない場合
					Dim FLlhr As Integer = 0
					' On a code-57 cell, placement is refused as soon as any member's lesson name
					' differs from every accepted LHR name, including Define2.GSTRLHRname.
					If Define.Sentaku(SNo).intCRLTMAX > 0 And Define.Sentaku(SNo).iOPT(XX, YY) = 57 Then
						For c = 1 To Define.Sentaku(SNo).intCRLTMAX
							If Trim(Define.Lesson(Define.Sentaku(SNo).CRLT(c).intL).strName) <> "LHR" And Trim(Define.Lesson(Define.Sentaku(SNo).CRLT(c).intL).strName) <> "ＬＨＲ" And Trim(Define.Lesson(Define.Sentaku(SNo).CRLT(c).intL).strName) <> "学活" And Trim(Define.Lesson(Define.Sentaku(SNo).CRLT(c).intL).strName) <> "がっかつ" And Trim(Define.Lesson(Define.Sentaku(SNo).CRLT(c).intL).strName) <> Define2.GSTRLHRname Then
								FLlhr = 1
								Exit For
							End If
						Next
					End If
					If FLlhr = 1 Then
						System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ＬＨＲの時間に授業を配置することはできません", "確定授業の配置エラー")
					Else
						' fschkCRLT2 returns a verdict code for placing the run at XX, YY; the
						' listed codes allow placement, while 10, 20 and 40 get specific refusals.
						Select Case fschkCRLT2(SNo, BKNUM, BKNUM_sub, XX, YY)
							Case 0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 55, 56, 57, 58, 59, 30
								'移動先に移動可能な確定授業なので、移動元と同じ確定の科目であるかどうかを調べる
								If fschkCRLT2(SNo, BKNUM, BKNUM_sub, XX, YY) = 30 And Not (Define.Sentaku(SNo).iOPT(XX, YY) = 57) Then
									System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "クラスや教室の授業時間からはみ出します", "確定授業", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
								Else
									yyStr = ""
									pb = ""
									bsd = ""
									bse = ""
									' Each period the run would cover is scanned, capped at
									' gintHour. Only members whose jFlg character at position
									' BKNUM is "○" are checked for existing fixed lessons in their
									' class, teacher and room.
									For HH = YY To YY + BKNUM_sub - 1
										If HH <= Define.gintHour Then
											For ii = 1 To Define.Sentaku(SNo).intCRLTMAX
												' When intSpecialP is 1, classes whose slot has
												' HOPTsafeRoom(20, 1) set are skipped.
												If Define2.InClass2020(Define.Sentaku(SNo).CRLT(ii).intC).DDHH(XX)(HH).IntNumZero > 0 And Mid(Define.Sentaku(SNo).CRLT(ii).jFlg, BKNUM, 1) = "○" AndAlso (Define.Sentaku(SNo).intSpecialP <> 1 OrElse Not Define2.InClass2020(Define.Sentaku(SNo).CRLT(ii).intC).DDHH(XX)(HH).HOPTsafeRoom(20, 1)) Then
													For k = 1 To Define2.InClass2020(Define.Sentaku(SNo).CRLT(ii).intC).DDHH(XX)(HH).IntNumZero
														pp = Define2.InClass2020(Define.Sentaku(SNo).CRLT(ii).intC).DDHH(XX)(HH).IntNKJH_AR(k).intNum
														Select Case Define2.InClass2020(Define.Sentaku(SNo).CRLT(ii).intC).DDHH(XX)(HH).IntNKJH_AR(k).intHOPT
															' Codes 20-23 are fixed regular lessons described
															' through JUGYO(pp).CRLT(0). Codes 40-43 are fixed
															' electives, where the member matching this class is
															' looked up, defaulting to index 1. Only the first
															' conflict is named; later ones append "など" once.
															Case 20, 21, 22, 23
																If pb = "" Then
																	pb = Trim(Define.Class_Renamed(Define.Sentaku(SNo).CRLT(ii).intC).strName) & "クラスに" & Trim(Define.Teach(Define.JUGYO(pp).CRLT(0).intT).strName) & "先生の" & Trim(Define.Lesson(Define.JUGYO(pp).CRLT(0).intL).strName) & "の確定授業"
																Else
																	If Strings.Right(pb, 2) <> "など" Then pb = pb & "など"
																End If
															Case 40, 41, 42, 43
																qq = 1
																For kkk = 1 To Define.Sentaku(pp).intCRLTMAX
																	If Define.Sentaku(SNo).CRLT(ii).intC = Define.Sentaku(pp).CRLT(kkk).intC Then
																		qq = kkk
																		Exit For
																	End If
																Next
																If pb = "" Then
																	pb = Trim(Define.Class_Renamed(Define.Sentaku(SNo).CRLT(ii).intC).strName) & "クラスに" & Trim(Define.Teach(Define.Sentaku(pp).CRLT(qq).intT).strName) & "先生の" & Trim(Define.Lesson(Define.Sentaku(pp).CRLT(qq).intL).strName) & "の確定の選択授業"
																Else
																	If Strings.Right(pb, 2) <> "など" Then pb = pb & "など"
																End If
														End Select
													Next
												End If
												If Define2.InTeach2020(Define.Sentaku(SNo).CRLT(ii).intT).DDHH(XX)(HH).IntNumZero > 0 And Mid(Define.Sentaku(SNo).CRLT(ii).jFlg, BKNUM, 1) = "○" Then
													For k = 1 To Define2.InTeach2020(Define.Sentaku(SNo).CRLT(ii).intT).DDHH(XX)(HH).IntNumZero
														pp = Define2.InTeach2020(Define.Sentaku(SNo).CRLT(ii).intT).DDHH(XX)(HH).IntNKJH_AR(k).intNum
														Select Case Define2.InTeach2020(Define.Sentaku(SNo).CRLT(ii).intT).DDHH(XX)(HH).IntNKJH_AR(k).intHOPT
															Case 20, 21, 22, 23
																If yyStr = "" Then
																	yyStr = Trim(Define.Teach(Define.Sentaku(SNo).CRLT(ii).intT).strName) & "先生に" & Trim(Define.Class_Renamed(Define.JUGYO(pp).CRLT(0).intC).strName) & "クラスの" & Trim(Define.Lesson(Define.JUGYO(pp).CRLT(0).intL).strName) & "の確定授業"
																Else
																	If Strings.Right(yyStr, 2) <> "など" Then yyStr = yyStr & "など"
																End If
															Case 40, 41, 42, 43
																qq = 1
																For kkk = 1 To Define.Sentaku(pp).intCRLTMAX
																	If Define.Sentaku(SNo).CRLT(ii).intT = Define.Sentaku(pp).CRLT(kkk).intT Then
																		qq = kkk
																		Exit For
																	End If
																Next
																If yyStr = "" Then
																	yyStr = Trim(Define.Teach(Define.Sentaku(SNo).CRLT(ii).intT).strName) & "先生に" & Trim(Define.Class_Renamed(Define.Sentaku(pp).CRLT(qq).intC).strName) & "クラスの" & Trim(Define.Lesson(Define.Sentaku(pp).CRLT(qq).intL).strName) & "の確定の選択授業"
																Else
																	If Strings.Right(yyStr, 2) <> "など" Then yyStr = yyStr & "など"
																End If
														End Select
													Next
												End If
												If Define2.InRoom2020(Define.Sentaku(SNo).CRLT(ii).intR).DDHH(XX)(HH).IntNumZero > 0 And Mid(Define.Sentaku(SNo).CRLT(ii).jFlg, BKNUM, 1) = "○" Then
													' A room is reported only when its occupancy has
													' reached its capacity intLEN. bse holds the last
													' room added, so an immediate repeat of the same
													' room is not appended twice.
													If Define2.InRoom2020(Define.Sentaku(SNo).CRLT(ii).intR).DDHH(XX)(HH).IntNumZero >= Define.Room(Define.Sentaku(SNo).CRLT(ii).intR).intLEN Then
														For k = 1 To Define2.InRoom2020(Define.Sentaku(SNo).CRLT(ii).intR).DDHH(XX)(HH).IntNumZero
															Select Case Define2.InRoom2020(Define.Sentaku(SNo).CRLT(ii).intR).DDHH(XX)(HH).IntNKJH_AR(k).intHOPT
																Case 20, 21, 22, 23, 40, 41, 42, 43
																	If bsd = "" Then
																		bsd = Trim(Define.Room(Define.Sentaku(SNo).CRLT(ii).intR).strName)
																	ElseIf bse <> Trim(Define.Room(Define.Sentaku(SNo).CRLT(ii).intR).strName) Then
																		bsd = bsd & "、" & Trim(Define.Room(Define.Sentaku(SNo).CRLT(ii).intR).strName)
																	End If
																	bse = Trim(Define.Room(Define.Sentaku(SNo).CRLT(ii).intR).strName)
															End Select
														Next
													End If
												End If
											Next ii
										End If
									Next HH
									' pp is reused for the dialog result, where 2 is
									' DialogResult.Cancel. With GintKAKUTEI_NoOverlap on, any
									' class or teacher overlap is forced to 2, and the room
									' question is asked only if nothing was cancelled.
									pp = 0
									If (yyStr <> "" OrElse pb <> "") AndAlso Define.GintKAKUTEI_NoOverlap > 0 Then
										System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ここには確定授業があり、駒入れできません。強制的に重複配置したい場合は、オプションをオフにしてください。", "理由表示", System.Windows.Forms.MessageBoxButtons.OK)
										pp = 2
									Else
										If yyStr <> "" And pb <> "" Then
											pp = System.Windows.Forms.MessageBox.Show(mdi2020.Instance, pb & "と、" & yyStr & "がすでに配置されています。同じ時間に重複して授業を配置してよろしいですか？", "確定授業の重複配置", System.Windows.Forms.MessageBoxButtons.OKCancel)
										ElseIf yyStr <> "" Or pb <> "" Then
											pp = System.Windows.Forms.MessageBox.Show(mdi2020.Instance, pb & yyStr & "がすでに配置されています。同じ時間に重複して授業を配置してよろしいですか？", "確定授業の重複配置", System.Windows.Forms.MessageBoxButtons.OKCancel)
										End If
										If Not (pp = 2) And bsd <> "" Then pp = System.Windows.Forms.MessageBox.Show(mdi2020.Instance, bsd & "の教室の同時収容数がすでに一杯です。同じ時間に重複して授業を配置してよろしいですか？。", "確定授業の重複配置", System.Windows.Forms.MessageBoxButtons.OKCancel)
									End If
									If pp = 2 Then Exit Sub
									' FLdone keeps sItteS and the counters to one call per event,
									' and sItteS runs before the timetable is changed.
									If Not FLdone Then
										TesuCNT = TesuCNT + 1
										ItteCount = ItteCount + 1
										Call sItteS(SNo)
										FLdone = True
									End If
									Call sSetKakutei2(2, SNo, BKNUM, BKNUM_sub, XX, YY)
									' Column 0 of rows 1 to intCRLTMAX is blanked after each
									' change.
									For ii = 1 To Define.Sentaku(SNo).intCRLTMAX
										grdSJyu.Item(0, ii).Value = ""
									Next ii
								End If
							Case 10
								System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "先生の禁制時間があるので確定授業を配置できません", "確定授業", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
							Case 20
								System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "科目の禁制時間から始まる確定授業を配置できません", "確定授業", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
							Case 40
								System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "他の確定授業が配置されています", "確定授業", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
						End Select
						' The selection advances past the run, for example BKNUM 2 and BKNUM_sub 3
						' select column 12, which is block 5. Once the run reaches numMAX it wraps
						' to column 8 (block 1), and runs ending after block 32 leave the
						' selection unchanged.
						If (BKNUM + BKNUM_sub - 1) <= 32 Then
							JCNO = jj
							If (BKNUM + BKNUM_sub - 1) < Define.Sentaku(SNo).numMAX Then
								grdSJyu.ClearSelection()
								grdSJyu.Item(BKNUM + BKNUM_sub + 7, ROWI).Selected = True
								BKNUM = JCNO - 7
							Else
								grdSJyu.ClearSelection()
								grdSJyu.Item(8, ROWI).Selected = True
								BKNUM = 1
							End If
						End If
					End If
				' A cell holding a placed fixed lesson removes the whole run through sOutKakutei2
				' with mode 0.
				Case 30, 31, 32, 33
					'確定授業の移動・削除・貼付の場合
					If Not FLdone Then
						TesuCNT = TesuCNT + 1
						ItteCount = ItteCount + 1
						Call sItteS(SNo)
						FLdone = True
					End If
					Call sOutKakutei2(0, SNo, BKNUM, BKNUM_sub, XX, YY)
					For ii = 1 To Define.Sentaku(SNo).intCRLTMAX
						grdSJyu.Item(0, ii).Value = ""
					Next ii
					If (BKNUM + BKNUM_sub - 1) <= 32 Then
						JCNO = jj
						If (BKNUM + BKNUM_sub - 1) < Define.Sentaku(SNo).numMAX Then
							grdSJyu.ClearSelection()
							grdSJyu.Item(BKNUM + BKNUM_sub + 7, ROWI).Selected = True
							BKNUM = JCNO - 7
						Else
							grdSJyu.ClearSelection()
							grdSJyu.Item(8, ROWI).Selected = True
							BKNUM = 1
						End If
					End If
				' Each period of the run has 10 subtracted from both the cell code and the block's
				' intHOPT, so codes 40-43 become 30-33. sJSSETALL(False) then runs before the grid
				' is cleared.
				Case 40, 41, 42, 43
					'選択授業の場合
					'選択授業のiOPT( ,)-10
					If Not FLdone Then
						TesuCNT = TesuCNT + 1
						ItteCount = ItteCount + 1
						Call sItteS(SNo)
						FLdone = True
					End If
					For namex = 1 To BKNUM_sub
						Define.Sentaku(SNo).iOPT(XX, YY + namex - 1) = Define.Sentaku(SNo).iOPT(XX, YY + namex - 1) - 10
						Define.Sentaku(SNo).intNKJH(BKNUM + namex - 1).intHOPT = Define.Sentaku(SNo).intNKJH(BKNUM + namex - 1).intHOPT - 10
					Next
					Call sJSSETALL(False)
					For ii = 1 To Define.Sentaku(SNo).intCRLTMAX
						grdSJyu.Item(0, ii).Value = ""
					Next ii
					If (BKNUM + BKNUM_sub - 1) <= 32 Then
						JCNO = jj
						If (BKNUM + BKNUM_sub - 1) < Define.Sentaku(SNo).numMAX Then
							grdSJyu.ClearSelection()
							grdSJyu.Item(BKNUM + BKNUM_sub + 7, ROWI).Selected = True
							BKNUM = JCNO - 7
						Else
							grdSJyu.ClearSelection()
							grdSJyu.Item(8, ROWI).Selected = True
							BKNUM = 1
						End If
					End If
				Case 17
					'振替授業先の場合
					System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "振替先に授業を配置することはできません", "確定授業の配置エラー")
			End Select
			
			' PreventDoublePainted stops a nested repaint, and Finally resets it even if painting
			' throws.
			If Not PreventDoublePainted Then
				Me.PreventDoublePainted = True
				Try
					Call sfrmPaintALLnMe(Me, False)
					Call frmSJyugyo_Paint(Me)
				Finally
					Me.PreventDoublePainted = False
				End Try
			End If
			
		Catch ex As Exception
			' Any exception is only shown as a message, so changes made before the failure stay in
			' place.
			System.Windows.Forms.MessageBox.Show(mdi2020.Instance, ex.Message, "確定授業の配置エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
		End Try
		
	End Sub
	
End Class
