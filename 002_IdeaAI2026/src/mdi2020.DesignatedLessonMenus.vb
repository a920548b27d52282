' Handles the main form's menu commands that act on lesson placements in bulk. Some shift each
' placed slot's intHOPT up or down by 10, others clear the day and period of chosen lessons, and
' one starts the timetable generation run. Commands that work on chosen lessons first collect a
' filter through modal dialogs, then visit each regular lesson (JUGYO) or selection lesson
' (Sentaku) that the filter accepts. Each editing command bumps TesuCNT and ItteCount, sets
' gintUpdateFlg and calls sItteS and/or sItteJ before any slot changes, then ends with
' sJSSETALL(True) and sfrmPaintALL. Regular lessons use 19 as the intHOPT cut-off and selection
' lessons use 39.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Public Class mdi2020
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Shared worker for the teacher/lesson/class/room filtered commands: Index 3 raises intHOPT, 4
	''' lowers it, 5 clears placements, and 6 changes no slot but runs fTuduki on the chosen
	''' lessons.
	''' </summary>
	Private Sub menuSHITEI_Click(ByRef Index As Integer)
		'御希望の授業ｘコマを同時選択します。
		Dim e, iNum, i, j As Integer
		Dim iCNT, iKIN As Integer
		Dim k, ii, iij, ie As Integer
		' The arrays are set to Nothing before ReDim Preserve, so nothing is kept and each starts
		' empty with one entry per item plus one; element 0's iNum is the selection count that
		' each dialog must set.
		gintSELClass = Nothing : gintSELRoom = Nothing : gintSELLesson = Nothing : gintSELTeach = Nothing
		Try
			ReDim Preserve gintSELClass(gintClass + 1)
			ReDim Preserve gintSELRoom(gintRoom + 1)
			ReDim Preserve gintSELLesson(gintLesson + 1)
			ReDim Preserve gintSELTeach(gintTeach + 1)

			' 先生選択（複数選択可）
			gintSELTeach(0).iNum = 0
			' The four modal dialogs run in a fixed order, and the method returns as soon as one
			' leaves its count at zero, so a cancelled filter changes neither the counters nor any
			' lesson.
			frmAIT.Instance.ShowDialog(Me)
			If gintSELTeach(0).iNum = 0 Then Exit Sub
			' 教科選択
			gintSELLesson(0).iNum = 0
			frmAIL.Instance.ShowDialog(Me)
			If gintSELLesson(0).iNum = 0 Then Exit Sub
			' クラス選択
			gintSELClass(0).iNum = 0
			frmAIC.Instance.ShowDialog(Me)
			If gintSELClass(0).iNum = 0 Then Exit Sub
			' 教室選択
			gintSELRoom(0).iNum = 0
			frmAIR.Instance.ShowDialog(Me)
			If gintSELRoom(0).iNum = 0 Then Exit Sub

			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			gintUpdateFlg = 1
			sItteS(0)
			sItteJ(0)

			' 固定
			Dim iFIXK As Integer = 0
			Dim iFIXS As Integer = 0
			Dim se As Integer = gintSJyugyo
			' Only selection lessons for which fSMatch returns nonzero are processed; the rest
			' jump straight to NXS.
			For j = 0 To se
				If fSMatch(j) = 0 Then GoTo NXS

				Select Case Index
					' Only slots with both a day and a period set are raised, and only while below
					' 39; for example 30 becomes 40, while 39 and above stay unchanged.
					Case 3
						iNum = Sentaku(j).numMAX
						For e = 1 To iNum 'タイトル番号
							If Sentaku(j).intDnum(e) > 0 And Sentaku(j).intHnum(e) > 0 Then
								If Sentaku(j).intNKJH(e).intHOPT < 39 Then
									Sentaku(j).intNKJH(e).intHOPT = Sentaku(j).intNKJH(e).intHOPT + 10
								End If
							End If
						Next e
					' This mirrors Case 3: 40 becomes 30, and 39 itself is left alone because the
					' test is strictly greater.
					Case 4
						iNum = Sentaku(j).numMAX
						For e = 1 To iNum 'タイトル番号
							If Sentaku(j).intDnum(e) > 0 And Sentaku(j).intHnum(e) > 0 Then
								If Sentaku(j).intNKJH(e).intHOPT > 39 Then
									Sentaku(j).intNKJH(e).intHOPT = Sentaku(j).intNKJH(e).intHOPT - 10
								End If
							End If
						Next e
					' A slot is cleared only when it is not masked and its intHOPT is below 39.
					' Masked slots set iFIXK and unmasked slots at 39 or above set iFIXS, and
					' these two flags choose the closing message.
					Case 5
						iNum = Sentaku(j).numMAX
						With Sentaku(j)
							For e = 1 To iNum 'タイトル番号 
								iij = 0
								' 授業マスク中
								If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(.intDnum(e), .intHnum(e)) > 0 Then iij = 1
								iCNT = .intCRLTMAX
								For k = 1 To iCNT
									If gintTeachMASK = 1 Then
										' The e-th character of jFlg marks whether this CRLT entry
										' takes part in slot e, so a masked teacher, class or
										' lesson blocks only the slots it belongs to.
										If Teach(.CRLT(k).intT).optMASK = 1 And Mid(.CRLT(k).jFlg, e, 1) = "○" Then
											iij = 1
										End If
									End If
									If gintClassMASK = 1 Then
										If Class_Renamed(.CRLT(k).intC).optMASK = 1 And Mid(.CRLT(k).jFlg, e, 1) = "○" Then
											iij = 1 'マスク中である
										End If
									End If
									If gintLessonMASK = 1 Then
										If Lesson(.CRLT(k).intL).optMASK = 1 And Mid(.CRLT(k).jFlg, e, 1) = "○" Then
											iij = 1
										End If
									End If
								Next k
								If iij = 0 Then
									If .intNKJH(e).intHOPT < 39 Then
										.intDnum(e) = 0
										.intHnum(e) = 0
									Else
										iFIXS = 1
									End If
								Else
									iFIXK = 1
								End If

							Next e
						End With
					' Index 6 changes no slot here; its work runs after both loops.
					Case 6

				End Select
NXS:      Next j

			' ＊＊＊＊＊＊＊＊＊＊＊＊通常授業＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
			Dim ij As Integer = gintJyugyo
			For i = 0 To ij
				' Regular lessons are filtered by fJMatch in the same way that selection lessons
				' are filtered by fSMatch.
				If fJMatch(i) = 0 Then GoTo NXJ
				Select Case Index
					Case 3
						iNum = JUGYO(i).numMAX
						For e = 1 To iNum 'タイトル番号
							If JUGYO(i).intDnum(e) > 0 And JUGYO(i).intHnum(e) > 0 Then
								' For regular lessons the cut-off is 19, so 10 becomes 20 and 20
								' comes back to 10 under Case 4.
								If JUGYO(i).intNKJH(e).intHOPT < 19 Then
									JUGYO(i).intNKJH(e).intHOPT = JUGYO(i).intNKJH(e).intHOPT + 10
								End If
							End If
						Next e
					Case 4
						iNum = JUGYO(i).numMAX
						For e = 1 To iNum 'タイトル番号
							If JUGYO(i).intDnum(e) > 0 And JUGYO(i).intHnum(e) > 0 Then
								If JUGYO(i).intNKJH(e).intHOPT > 19 Then
									JUGYO(i).intNKJH(e).intHOPT = JUGYO(i).intNKJH(e).intHOPT - 10
								End If
							End If
						Next e
					Case 5
						iNum = JUGYO(i).numMAX
						With JUGYO(i)
							For e = 1 To iNum 'タイトル番号 
								iij = 0
								' 授業マスク中
								If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(.intDnum(e), .intHnum(e)) > 0 Then iij = 1
								' A regular lesson checks only its CRLT(0) entry for teacher,
								' class and lesson masks, and applies the result to every slot.
								If gintTeachMASK = 1 Then
									If Teach(.CRLT(0).intT).optMASK = 1 Then
										iij = 1
									End If
								End If
								If gintClassMASK = 1 Then
									If Class_Renamed(.CRLT(0).intC).optMASK = 1 Then
										iij = 1 'マスク中である
									End If
								End If
								If gintLessonMASK = 1 Then
									If Lesson(.CRLT(0).intL).optMASK = 1 Then
										iij = 1
									End If
								End If
								If iij = 0 Then
									If .intNKJH(e).intHOPT < 19 Then
										.intDnum(e) = 0
										.intHnum(e) = 0
									Else
										iFIXS = 1 '確定授業が有った
									End If
								Else
									iFIXK = 1 'マスク中の確定授業がある
								End If

							Next e
						End With
					Case 6

				End Select
NXJ:    Next i

			' ＊＊＊＊＊＊＊＊＊＊＊＊通常授業ここまで＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
			If Index = 6 Then
				TenaTBLMake()
				gstrGoTitle = "指定された授業の"
				gintShiteFLG = 1
				subUNLoadWithoutME("frmCName")
				fTuduki(0)
				gstrGoTitle = ""
				gintShiteFLG = 0
				gintDAME = 0
				MainMenu1.Enabled = True
			End If
			sJSSETALL(True)
			sfrmPaintALL()
			' The three messages cover the combinations of fixed-only, fixed plus masked, and
			' masked-only slots left in place; when neither flag is set, no message is shown.
			If iFIXS = 1 And iFIXK = 0 Then
				' 確定授業
				Call MessageBox.Show(Instance, "確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい", "確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
			ElseIf iFIXS = 1 And iFIXK = 1 Then 'マスク中の確定授業
				Call MessageBox.Show(Instance, "マスクされた授業や確定授業は駒はずしできませんでした。マスクを外したり通常授業に変えてから作業して下さい", "マスクが有効で確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
			ElseIf iFIXS = 0 And iFIXK = 1 Then 'マスク中の確定授業
				Call MessageBox.Show(Instance, "マスクされた授業は駒はずしできませんでした。マスクを外してから作業して下さい", "マスクが有効です", MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Each menu item passes its own Index to the shared worker; the variable exists because the
	''' worker takes it ByRef.
	''' </summary>
	Public Sub menuSHITEI3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEI3.Click
		Dim Index As Integer = 3
		menuSHITEI_Click(Index)
	End Sub

	Public Sub menuSHITEI4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEI4.Click
		Dim Index As Integer = 4
		menuSHITEI_Click(Index)
	End Sub

	Public Sub menuSHITEI5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEI5.Click
		Dim Index As Integer = 5
		menuSHITEI_Click(Index)
	End Sub

	''' <summary>
	''' Like menuSHITEI_Click, but it covers selection lessons only and takes its filter from
	''' frmSChoicee, which reads giSChoiceFLG and marks chosen lessons with FLG = 1 in
	''' gintPrnOptSen.
	''' </summary>
	Private Sub menuSHITEIS_Click(ByRef Index As Integer)
		'御希望の授業を選択します。
		Dim e, i, j, k As Integer
		Dim iNum As Integer
		Dim iCNT, iKIN As Integer
		Dim ie, iij As Integer
		' This resize and the dialog run outside the Try. Only sItteS is called because no regular
		' lesson is touched.
		ReDim Preserve gintPrnOptSen(gintSJyugyo + 1) 	'御希望授業
		giSChoiceFLG = Index '選択時の固定FLG
		frmSChoicee.Instance.ShowDialog(Me)
		If gintPrnOptSen(0).iNum = 0 Then Exit Sub
		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		gintUpdateFlg = 1
		sItteS(0)
		Try
			Dim iFIXK As Integer = 0
			Dim iFIXS As Integer = 0
			' ＊＊＊＊＊＊＊＊＊＊＊＊選択授業＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
			Dim se As Integer = gintSJyugyo
			For j = 0 To se
				' Lessons not flagged 1 by the dialog are skipped.
				If gintPrnOptSen(j).FLG <> 1 Then GoTo NXS
				Select Case Index
					Case 3
						iNum = Sentaku(j).numMAX
						For e = 1 To iNum 'タイトル番号
							If Sentaku(j).intDnum(e) > 0 And Sentaku(j).intHnum(e) > 0 Then
								If Sentaku(j).intNKJH(e).intHOPT < 39 Then
									Sentaku(j).intNKJH(e).intHOPT = Sentaku(j).intNKJH(e).intHOPT + 10
								End If
							End If
						Next e
					Case 4
						iNum = Sentaku(j).numMAX
						For e = 1 To iNum 'タイトル番号
							If Sentaku(j).intDnum(e) > 0 And Sentaku(j).intHnum(e) > 0 Then
								If Sentaku(j).intNKJH(e).intHOPT > 39 Then
									Sentaku(j).intNKJH(e).intHOPT = Sentaku(j).intNKJH(e).intHOPT - 10
								End If
							End If
						Next e
					Case 5
						iNum = Sentaku(j).numMAX
						With Sentaku(j)
							For e = 1 To iNum 'タイトル番号 
								iij = 0
								' 授業マスク中
								If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(.intDnum(e), .intHnum(e)) > 0 Then iij = 1
								iCNT = .intCRLTMAX
								For k = 1 To iCNT
									If gintTeachMASK = 1 Then
										If Teach(.CRLT(k).intT).optMASK = 1 And Mid(.CRLT(k).jFlg, e, 1) = "○" Then
											iij = 1
										End If
									End If
									If gintClassMASK = 1 Then
										If Class_Renamed(.CRLT(k).intC).optMASK = 1 And Mid(.CRLT(k).jFlg, e, 1) = "○" Then
											iij = 1 'マスク中である
										End If
									End If
									If gintLessonMASK = 1 Then
										If Lesson(.CRLT(k).intL).optMASK = 1 And Mid(.CRLT(k).jFlg, e, 1) = "○" Then
											iij = 1
										End If
									End If
								Next k
								If iij = 0 Then
									If .intNKJH(e).intHOPT < 39 Then
										.intDnum(e) = 0
										.intHnum(e) = 0
									Else
										iFIXS = 1
									End If
								Else
									iFIXK = 1
								End If

							Next e
						End With
					Case 6

				End Select
NXS:      Next j

			' gintShiteFLG = 2 tells fTuduki that the target is chosen selection lessons, against
			' 1 for the four-dialog path.
			If Index = 6 Then
				TenaTBLMake()
				gstrGoTitle = "指定された選択授業の"
				gintShiteFLG = 2
				subUNLoadWithoutME("frmCName")
				fTuduki(0)
				gstrGoTitle = ""
				gintShiteFLG = 0
				gintDAME = 0
				MainMenu1.Enabled = True
			End If
			sJSSETALL(True)
			sfrmPaintALL()
			If iFIXS = 1 And iFIXK = 0 Then
				' 確定授業
				Call MessageBox.Show(Instance, "確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい", "確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
			ElseIf iFIXS = 1 And iFIXK = 1 Then 'マスク中の確定授業
				Call MessageBox.Show(Instance, "マスクされた授業や確定授業は駒はずしできませんでした。マスクを外したり通常授業に変えてから作業して下さい", "マスクが有効で確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
			ElseIf iFIXS = 0 And iFIXK = 1 Then 'マスク中の確定授業
				Call MessageBox.Show(Instance, "マスクされた授業は駒はずしできませんでした。マスクを外してから作業して下さい", "マスクが有効です", MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Index 6 from this item goes through the four-dialog worker, not the selection-only one.
	''' </summary>
	Public Sub menuSHITEI6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEI6.Click
		Dim Index As Integer = 6
		menuSHITEI_Click(Index)
	End Sub

	''' <summary>
	''' Applies the Case 3 raise to every placed slot of every lesson with no filter and no mask
	''' check: selection slots below 39 and regular slots below 19 gain 10.
	''' </summary>
	Public Sub menuSHITEIA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIA.Click
		Dim e, i, j, k As Integer
		Try
			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			gintUpdateFlg = 1
			sItteS(0)
			sItteJ(0)
			Dim iFIXK As Integer = 0
			Dim iFIXS As Integer = 0
			' ＊＊＊＊＊＊＊＊＊＊＊＊選択授業ここから＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
			Dim bsj As Integer = gintSJyugyo
			For j = 0 To bsj
				With Sentaku(j)
					Dim bsm As Integer = .numMAX
					For e = 1 To bsm 'タイトル番号
						If .intDnum(e) > 0 And .intHnum(e) > 0 Then
							If .intNKJH(e).intHOPT < 39 Then
								.intNKJH(e).intHOPT = .intNKJH(e).intHOPT + 10
							End If
						End If
					Next e
				End With
			Next j
			' ＊＊＊＊＊＊＊＊＊＊＊＊選択授業ここまで＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊

			' ＊＊＊＊＊＊＊＊＊＊＊＊通常授業＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
			Dim bsp As Integer = gintJyugyo
			For i = 0 To bsp
				With JUGYO(i)
					Dim bss As Integer = .numMAX
					For e = 1 To bss 'タイトル番号
						If .intDnum(e) > 0 And .intHnum(e) > 0 Then
							If .intNKJH(e).intHOPT < 19 Then
								.intNKJH(e).intHOPT = .intNKJH(e).intHOPT + 10
							End If
						End If
					Next e
				End With
			Next i
			sJSSETALL(True)
			sfrmPaintALL()
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Selection slots above 39 drop by 10 and slots from 20 to 29 gain 10, whether or not they are
	''' placed, so 45 becomes 35, 25 becomes 35 and 30 stays. Placed regular slots above 19 drop by
	''' 10.
	''' </summary>
	Public Sub menuSHITEIB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIB.Click
		Dim e, i, j, k As Integer
		Try
			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			gintUpdateFlg = 1
			sItteS(0)
			sItteJ(0)
			Dim iFIXK As Integer = 0
			Dim iFIXS As Integer = 0
			' ＊＊＊＊＊＊＊＊＊＊＊＊選択授業ここから＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
			Dim bsj As Integer = gintSJyugyo
			For j = 0 To bsj
				With Sentaku(j)
					Dim bsm As Integer = .numMAX
					For e = 1 To bsm 'タイトル番号
						If .intDnum(e) > 0 And .intHnum(e) > 0 Then
							If .intNKJH(e).intHOPT > 39 Then
								.intNKJH(e).intHOPT = .intNKJH(e).intHOPT - 10
							End If
							' A value lowered just above cannot land in 20 to 29, since it started
							' above 39, so both branches give the same result.
							If .intNKJH(e).intHOPT > 19 AndAlso .intNKJH(e).intHOPT < 30 Then '20以上の個別の選択授業?
								.intNKJH(e).intHOPT = .intNKJH(e).intHOPT + 10 'はずし＋２０
							End If
						Else
							If .intNKJH(e).intHOPT > 39 Then
								.intNKJH(e).intHOPT = .intNKJH(e).intHOPT - 10
							ElseIf .intNKJH(e).intHOPT > 19 AndAlso .intNKJH(e).intHOPT < 30 Then '20以上の個別の選択授業?
								.intNKJH(e).intHOPT = .intNKJH(e).intHOPT + 10 'はずし＋２０
							End If
						End If
					Next e
				End With
			Next j
			' ＊＊＊＊＊＊＊＊＊＊＊＊選択授業ここまで＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊

			' ＊＊＊＊＊＊＊＊＊＊＊＊通常授業＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
			Dim bso As Integer = gintJyugyo
			For i = 0 To bso
				With JUGYO(i)
					Dim bsp As Integer = .numMAX
					For e = 1 To bsp 'タイトル番号
						If .intDnum(e) > 0 And .intHnum(e) > 0 Then
							' For example a placed regular slot at 20 returns to 10, and 19 or
							' below is unchanged.
							If .intNKJH(e).intHOPT > 19 Then
								.intNKJH(e).intHOPT = .intNKJH(e).intHOPT - 10
							End If
						End If
					Next e
				End With
			Next i
			sJSSETALL(True)
			sfrmPaintALL()
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Lowers only placed regular slots whose intHOPT is exactly 20, to 10; other values and all
	''' selection lessons are untouched, so only sItteJ is called.
	''' </summary>
	Public Sub menuSHITEIC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIC.Click
		Dim e, i, j, k As Integer
		Try
			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			gintUpdateFlg = 1
			sItteJ(0)
			Dim iFIXK As Integer = 0
			Dim iFIXS As Integer = 0
			' ＊＊＊＊＊＊＊＊＊＊＊＊通常授業＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
			Dim bsj As Integer = gintJyugyo
			For i = 0 To bsj
				Dim bsm As Integer = JUGYO(i).numMAX
				For e = 1 To bsm 'タイトル番号
					If JUGYO(i).intDnum(e) > 0 And JUGYO(i).intHnum(e) > 0 Then
						If JUGYO(i).intNKJH(e).intHOPT = 20 Then
							JUGYO(i).intNKJH(e).intHOPT = JUGYO(i).intNKJH(e).intHOPT - 10
						End If
					End If
				Next e
			Next i
			sJSSETALL(True)
			sfrmPaintALL()
		Catch ex As Exception
		End Try
	End Sub

	Public Sub menuSHITEIs3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIs3.Click
		Dim Index As Integer = 3
		menuSHITEIS_Click(Index)
	End Sub

	Public Sub menuSHITEIs4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIs4.Click
		Dim Index As Integer = 4
		menuSHITEIS_Click(Index)
	End Sub

	Public Sub menuSHITEIs5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIs5.Click
		Dim Index As Integer = 5
		menuSHITEIS_Click(Index)
	End Sub

	Public Sub menuSHITEIs6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIs6.Click
		Dim Index As Integer = 6
		menuSHITEIS_Click(Index)
	End Sub
	''' <summary>
	''' Show alone would leave a minimized form hidden, so the handler also brings it forward and
	''' restores its normal window state.
	''' </summary>
	Public Sub menuSjyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSjyugyo.Click
		Try
			frmSJyugyo.Instance.Show()
			frmSJyugyo.Instance.BringToFront()
			frmSJyugyo.Instance.WindowState = FormWindowState.Normal
		Catch ex As Exception
		End Try
	End Sub
	Public Sub menuSjyugyoA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSjyugyoA.Click
		Try
			frmSentakuA.Instance.Show()
			frmSentakuA.Instance.BringToFront()
			frmSentakuA.Instance.WindowState = FormWindowState.Normal
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' The three menu items share this handler; each item's Tag holds the run mode, converted to
	''' Integer through late binding under Option Strict Off.
	''' </summary>
	Public Sub menuSMake2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _menuSMake2_1.Click, _menuSMake2_2.Click, _menuSMake2_3.Click
		Dim Index As Integer = eventSender.Tag
		menuMAKEclicks(Index)
	End Sub

	''' <summary>
	''' Runs fSakusei in the given mode, reports the outcome in the log and a message box, and may
	''' then open the list view.
	''' </summary>
	Public Sub menuMAKEclicks(ByVal Index As Integer)
		Dim iINAI As Integer
		Dim bGogoWAKU As Boolean
		Dim iMC As Integer
		' The menuView check state is read before the run and decides whether frmAutoReport is
		' shown and repainted afterwards.
		bGogoWAKU = menuView.Checked
		' gintDAME and gintMatteFLG are raised for the run; gintDAME is cleared and the main menu
		' re-enabled after the outcome is handled.
		gintDAME = 1
		gintMatteFLG = 1
		subUNLoadAllWithOutAI()
		' ＊＊＊＊＊＊　データ初期設定
		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		gintUpdateFlg = 1
		sItteS(0)
		sItteJ(0)
		sJSLHRsetALL()
		TenaTBLMake()  '入れてみるTBL作成
		iINAI = 0
		' fSakusei returns 0 when finished, -5 for a partial try of selection and consecutive
		' lessons, -1 to -4 for the holiday-slot cases, and any other value when the requested
		' placement was only tried. The log text is the same for both gintCHUDAN branches.
		Select Case fSakusei(Index)
			Case 0 '終了しました
				If gintCHUDAN = 0 Then
					fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & "時間割作成を終了しました" & vbCrLf
				Else
					'        中断
					fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & "時間割作成を終了しました" & vbCrLf
				End If
				If gintGuideMSG = 0 Then
					If gintCHUDAN = 0 Then
						If gintSINTYOK <= 0 Then
							' MessageBox.Show returns a DialogResult stored as an Integer: Yes is
							' 6, No is 7 and OK is 1, so both an OK-only box and a Yes lead to the
							' list view below.
							iINAI = MessageBox.Show(Instance, "時間割作成を終了しました。一覧表示をおこないますか？", "時間割作成", MessageBoxButtons.YesNo)
						Else
							iINAI = MessageBox.Show(Instance, "時間割作成を終了しました。", "時間割作成")
						End If
					Else
						'        中断
						iINAI = MessageBox.Show(Instance, "時間割作成を終了しました。", "時間割作成")
					End If
				Else
					' With guide messages off, 1 is set here in place of the OK result so the list
					' view still opens.
					iINAI = 1
				End If
			Case -5 '選択と連続のみ終了しました
				fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & "指定時間が短いので、選択と連続授業の一部のみ試行して終了しました" & vbCrLf
				If gintGuideMSG = 0 Then
					MessageBox.Show(Instance, "指定時間が短いので、一部のみ試行して終了しました", "時間割作成")
				End If
			' These outcomes and -5 leave iINAI at 0, so no list view follows.
			Case -1, -2, -3, -4 '休日コマ指定が「日のみ」「時間のみ」「私立の日のみ」「教室用を除く日のみ」の場合で「日のみ」がない
				fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & "時間割作成を終了しました" & vbCrLf
				If gintGuideMSG = 0 Then
					MessageBox.Show(Instance, "時間割作成を終了しました", "時間割作成")
				End If
			Case Else
				fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & "指定の駒入れを試行しました。" & vbCrLf
				If gintGuideMSG = 0 Then
					If gintSINTYOK <= 0 Then
						iINAI = MessageBox.Show(Instance, "指定の駒入れを試行しました。一覧表示をおこないますか？", "時間割作成", MessageBoxButtons.YesNo)
					Else
						iINAI = MessageBox.Show(Instance, "指定の駒入れを試行しました。", "時間割作成")
					End If
				Else
					' With guide messages off, 6 is set here in place of a Yes answer so the list
					' view still opens.
					iINAI = 6
				End If
		End Select
		' gintCHUDAN is reset here so the next run does not take the interrupted branch.
		gintCHUDAN = False
		Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		gintDAME = 0
		MainMenu1.Enabled = True
		' 自動評価表を表示中の場合は更新
		If bGogoWAKU = True Then
			frmAutoReport.Instance.Show()
			frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
		End If
		If iINAI = 6 Or iINAI = 1 Then '六を保存に戻しました
			' sAllFlgSET(21, "") runs before TenaTBLMake rebuilds the table used by frmTenall2;
			' frmNOKORI opens only when gintNOKORI is above zero.
			Dim ifix As Integer = 21
			Dim ss As String = ""
			sAllFlgSET(ifix, ss)
			TenaTBLMake()  '入れてみるTBL作成
			frmTenall2.Instance.Show()
			If gintNOKORI > 0 Then
				frmNOKORI.Instance.Show()
				frmNOKORI.Instance.BringToFront()
				frmNOKORI.Instance.WindowState = FormWindowState.Normal
			End If
		End If
		sfrmPaintALL()
	End Sub

End Class
