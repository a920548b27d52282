' Builds display names for the Sentaku entries from their class, room, lesson and teacher records
' and stores them in each entry's JName, JName1 and JName2 slots. It also builds one sample name
' from the JUGYO entries and puts it in a label. Both routines read the same kind of form
' settings. A text box per component holds the position (1, 2, …) at which that component is
' appended, and an option-button group per component picks which name field or cut of the name is
' used. In sJIDSset, Option1 decides whether slots are cleared, rebuilt or left alone.
Option Strict Off
Option Explicit On

Partial Public Class frmJID
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Clears or rebuilds the JName slots of Sentaku entries, one slot per CRLT position, according
	''' to the Option1 choice and the component settings on the form.
	''' </summary>
	Private Sub sJIDSset()
		
		Dim intJyu As Integer
		Dim i As Integer
		Dim intJLTM As Integer
		Dim kana As String
		Dim datpK As String
		Dim datpS As String
		Dim datpR As String
		Dim datpL As String
		Dim datpT As String
		Dim intScheck As Integer
		Dim strS As String
		Dim datpJ As String
		Dim Wordsq As Object
		Dim j As Integer
		Dim datpRi As String
		Dim intRetuK As Integer
		Dim intLearK As Integer
		Dim intTeaK As Integer
		Dim Eigo As Integer
		
		' The counters, gintUpdateFlg and the sItteS(0) call come before the Option1 branches, so
		' they happen for the clear branches as well as for a rebuild.
		TesuCNT = TesuCNT + (1)
		ItteCount = ItteCount + (1)
		
        gintUpdateFlg = 1
		sItteS(0)
		
		If Option1(9).Checked = True Then
			'全て　解除
			For intJyu = 1 To gintSJyugyo
				' Slots 0 to 40 are cleared, while a rebuild writes only slots 1 to intCRLTMAX, so
				' the JName arrays must hold at least 41 elements.
				For i = 0 To 40
					Sentaku(intJyu).JName(i) = ""
					Sentaku(intJyu).JName1(i) = ""
					Sentaku(intJyu).JName2(i) = ""
				Next 
			Next 
			
		ElseIf Option1(8).Checked = True Then 
			' Same clear, but only for the Sentaku entry at giJIDSS.
			For i = 0 To 40
				Sentaku(giJIDSS).JName(i) = ""
				Sentaku(giJIDSS).JName1(i) = ""
				Sentaku(giJIDSS).JName2(i) = ""
			Next 
			
		Else
			'個別
			'チェックした文字数を数える
			intScheck = 0
			' Positions are tried from 1 to intScheck + 1, so a position number above that is
			' never reached. For example, with two boxes checked only positions 1 to 3 are tried,
			' and a component set to 4 adds nothing.
			For i = 0 To 5
				If chkS(i).CheckState = System.Windows.Forms.CheckState.Checked Then
					intScheck = intScheck + 1
				End If
			Next 
			
			' strS is used only by the Option1(6) filter at the write-back.
			strS = Trim(TextB_Sentaku.Text)
			
			
			For intJyu = 1 To gintSJyugyo
				' Reset for each Sentaku entry so combined strings from one entry never carry into
				' the next.
				kana = ""
				datpK = ""
				datpR = ""
				datpL = ""
				datpT = ""
				
				
				' CShort("0" & text) turns a blank box into 0, which never equals a position of 1
				' or more, so a blank component is left out. The same pattern is used for every
				' position box.
				If CShort("0" & Trim(txtS(0).Text)) > 0 And Optsc(11).Checked = True Then
					'   ２）　編集
					
					
					kana = ""
					datpJ = ""
					datpS = ""
					
					' The outer test skips an entry whose trimmed class name equals the previous
					' one, so runs of the same name contribute once.
					For i = 1 To Sentaku(intJyu).intCRLTMAX
						If datpJ <> Trim(Class_Renamed(Sentaku(intJyu).CRLT(i).intC).strName) Then
							
							' kana temporarily holds the fstrSepa result for the first two
							' distinct class names. It is set once, when the second distinct name
							' appears, and is reset before names are assembled.
							If kana = "" And datpJ <> "" Then
								kana = fstrSepa(datpJ, Class_Renamed(Sentaku(intJyu).CRLT(i).intC).strName)
							End If
							
							
							' The first name is taken whole. Later names go through fstrHead with
							' the stored value, and are dropped if the same class index appeared
							' anywhere earlier in the list.
							If datpK = "" Then
								datpS = Trim(Class_Renamed(Sentaku(intJyu).CRLT(i).intC).strName)
							Else
								datpS = fstrHead(Class_Renamed(Sentaku(intJyu).CRLT(i).intC).strName, kana)
								
								' Duplicates are found by index, not by name, so a non-consecutive
								' repeat is also dropped. For example, class indices 3, 5, 3 add
								' text only for 3 and 5.
								For j = 1 To i - 1
									If Sentaku(intJyu).CRLT(i).intC = Sentaku(intJyu).CRLT(j).intC Then
										datpS = ""
										Exit For
									End If
								Next 
							End If
							datpJ = Trim(Class_Renamed(Sentaku(intJyu).CRLT(i).intC).strName)
							
							datpK = datpK & Trim(datpS)
						End If
					Next 
					
				End If
				
				If CShort("0" & Trim(txtS(0).Text)) > 0 And Optsc(13).Checked = True Then
					'   ２）　省略
					
					For i = 1 To Sentaku(intJyu).intCRLTMAX
						' Abbreviated mode concatenates strName2 of each class in list order and
						' skips indices already seen. For example, indices 3, 5, 3 give strName2
						' of 3 followed by strName2 of 5.
						datpS = Trim(Class_Renamed(Sentaku(intJyu).CRLT(i).intC).strName2)
						If i > 1 Then
							For j = 1 To i - 1
								If Sentaku(intJyu).CRLT(i).intC = Sentaku(intJyu).CRLT(j).intC Then
									datpS = ""
									Exit For
								End If
							Next 
						End If
						datpK = datpK & Trim(datpS)
					Next 
				End If
				
				
				If CShort("0" & Trim(txtS(1).Text)) > 0 And Optsr(12).Checked = True Then
					'   ２）　編集
					
					
					kana = ""
					datpJ = ""
					datpS = ""
					
					For i = 1 To Sentaku(intJyu).intCRLTMAX
						' Three dash characters (hyphen, full-width hyphen and long vowel mark)
						' are removed by split and join before the room name is cut.
						Wordsq = Split(Room(Sentaku(intJyu).CRLT(i).intR).strName, "-")
						'UPGRADE_WARNING: オブジェクト Wordsq、Join() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
						datpRi = Trim(Join(Wordsq, ""))
						
						Wordsq = Split(datpRi, "－")
						'UPGRADE_WARNING: オブジェクト Wordsq、Join() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
						datpRi = Trim(Join(Wordsq, ""))
						
						Wordsq = Split(datpRi, "ー")
						'UPGRADE_WARNING: オブジェクト Wordsq、Join() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
						datpRi = Trim(Join(Wordsq, ""))
						
						
						' The two trailing spaces pad the stripped name before fstrMoji. The
						' result is trimmed when appended, and rooms already seen by index add
						' nothing.
						datpS = fstrMoji(datpRi & "  ", 2, 1) 
						
						If i > 1 Then
							For j = 1 To i - 1
								If Sentaku(intJyu).CRLT(i).intR = Sentaku(intJyu).CRLT(j).intR Then
									datpS = ""
									Exit For
								End If
							Next 
						End If
						datpR = datpR & Trim(datpS)
					Next 
					
				End If
				
				If CShort("0" & Trim(txtS(1).Text)) > 0 And Optsr(13).Checked = True Then
					'   ２）　省略
					
					For i = 1 To Sentaku(intJyu).intCRLTMAX
						' Abbreviated room mode concatenates strName2 and skips room indices
						' already seen, as in the class version.
						datpS = Trim(Room(Sentaku(intJyu).CRLT(i).intR).strName2)
						If i > 1 Then
							For j = 1 To i - 1
								If Sentaku(intJyu).CRLT(i).intR = Sentaku(intJyu).CRLT(j).intR Then
									datpS = ""
									Exit For
								End If
							Next 
						End If
						datpR = datpR & Trim(datpS)
						
					Next 
				End If
				
				If CShort("0" & Trim(txtS(2).Text)) > 0 And Optsl(12).Checked = True Then
					'   ２）　編集
					
					
					kana = ""
					datpJ = ""
					datpS = ""
					
					For i = 1 To Sentaku(intJyu).intCRLTMAX
						' Lesson edit mode applies fstrMoji to the padded lesson name and drops
						' lesson indices already seen earlier in the list.
						datpS = fstrMoji(Lesson(Sentaku(intJyu).CRLT(i).intL).strName & "  ", 2, 1) 
						
						If i > 1 Then
							For j = 1 To i - 1
								If Sentaku(intJyu).CRLT(i).intL = Sentaku(intJyu).CRLT(j).intL Then
									datpS = ""
									Exit For
								End If
							Next 
						End If
						datpL = datpL & Trim(datpS)
					Next 
				End If
				
				If CShort("0" & Trim(txtS(2).Text)) > 0 And Optsl(13).Checked = True Then
					'   ２）　省略
					
					For i = 1 To Sentaku(intJyu).intCRLTMAX
						datpS = Trim(Lesson(Sentaku(intJyu).CRLT(i).intL).strName2)
						If i > 1 Then
							For j = 1 To i - 1
								If Sentaku(intJyu).CRLT(i).intL = Sentaku(intJyu).CRLT(j).intL Then
									datpS = ""
									Exit For
								End If
							Next 
						End If
						datpL = datpL & Trim(datpS)
						
					Next 
				End If
				
				If CShort("0" & Trim(txtS(3).Text)) > 0 And Optst(12).Checked = True Then
					'   ２）　編集
					
					
					kana = ""
					datpJ = ""
					datpS = ""
					
					For i = 1 To Sentaku(intJyu).intCRLTMAX
						' Teacher edit mode works like the lesson version, with duplicates found
						' by teacher index.
						datpS = fstrMoji(Teach(Sentaku(intJyu).CRLT(i).intT).strName & "  ", 2, 1) 
						
						If i > 1 Then
							For j = 1 To i - 1
								If Sentaku(intJyu).CRLT(i).intT = Sentaku(intJyu).CRLT(j).intT Then
									datpS = ""
									Exit For
								End If
							Next 
						End If
						datpT = datpT & Trim(datpS)
					Next 
					
				End If
				
				If CShort("0" & Trim(txtS(3).Text)) > 0 And Optst(13).Checked = True Then
					'   ２）　省略
					
					For i = 1 To Sentaku(intJyu).intCRLTMAX
						datpS = Trim(Teach(Sentaku(intJyu).CRLT(i).intT).strName2)
						If i > 1 Then
							For j = 1 To i - 1
								If Sentaku(intJyu).CRLT(i).intT = Sentaku(intJyu).CRLT(j).intT Then
									datpS = ""
									Exit For
								End If
							Next 
						End If
						datpT = datpT & Trim(datpS)
						
					Next 
				End If
				
				' kana is reused here as the accumulator for the name of CRLT position i.
				For i = 1 To Sentaku(intJyu).intCRLTMAX
					'   名称書き出し処理
					kana = ""
					intJLTM = Sentaku(intJyu).CRLT(i).intC
					intRetuK = Sentaku(intJyu).CRLT(i).intR
					intLearK = Sentaku(intJyu).CRLT(i).intL
					intTeaK = Sentaku(intJyu).CRLT(i).intT
					' Each pass appends every component whose position box equals Eigo, so the
					' boxes set the output order. For example, room set to 1 and class set to 2
					' gives the room text and then the class text. Components sharing a position
					' append in class, room, lesson, teacher, subject, text order.
					For Eigo = 1 To intScheck + 1
						
						If Eigo = CShort("0" & Trim(txtS(0).Text)) Then
							If Optsc(0).Checked = True Then
								kana = kana & Trim(Class_Renamed(intJLTM).strName)
							Else
								If Optsc(1).Checked = True Then
									kana = kana & Trim(Class_Renamed(intJLTM).strName1)
								Else
									If Optsc(2).Checked = True Then
										kana = kana & Trim(Class_Renamed(intJLTM).strName2)
									Else
										If Optsc(3).Checked = True Then
											' Padding keeps Right valid for short names, and Trim
											' removes the padding again. For example, "A" becomes
											' "  A", Right gives " A", and Trim gives "A".
											kana = kana & Trim(Strings.Right("  " & Trim(Class_Renamed(intJLTM).strName), 2))
										Else
											If Optsc(4).Checked = True Then
												kana = kana & Trim(Strings.Right(" " & Trim(Class_Renamed(intJLTM).strName), 1))
											Else
												' datpK is the same for every CRLT position of this
												' entry, so each slot receives the whole combined
												' class list.
												If Optsc(11).Checked = True Or Optsc(13).Checked = True Then
													kana = kana & Trim(datpK)
												End If
											End If
										End If
									End If
								End If
							End If
						End If
						If Eigo = CShort("0" & Trim(txtS(1).Text)) Then
							If Optsr(0).Checked = True Then
								kana = kana & Trim(Room(intRetuK).strName)
							Else
								If Optsr(1).Checked = True Then
									kana = kana & Trim(Room(intRetuK).strName1)
								Else
									If Optsr(2).Checked = True Then
										kana = kana & Trim(Room(intRetuK).strName2)
									Else
										If Optsr(3).Checked = True Then
											kana = kana & Trim(Strings.Right("  " & Trim(Room(intRetuK).strName), 2))
										Else
											If Optsr(6).Checked = True Then
												kana = kana & fstrMoji(Room(intRetuK).strName, 2, 1)
											Else
												If Optsr(12).Checked = True Or Optsr(13).Checked = True Then
													kana = kana & Trim(datpR)
												End If
											End If
										End If
									End If
								End If
							End If
						End If
						If Eigo = CShort("0" & Trim(txtS(2).Text)) Then
							If Optsl(0).Checked = True Then
								kana = kana & Trim(Lesson(intLearK).strName)
							Else
								If Optsl(1).Checked = True Then
									kana = kana & Trim(Lesson(intLearK).strName1)
								Else
									If Optsl(2).Checked = True Then
										kana = kana & Trim(Lesson(intLearK).strName2)
									Else
										If Optsl(6).Checked = True Then
											kana = kana & fstrMoji(Lesson(intLearK).strName, 2, 1)
										Else
											If Optsl(7).Checked = True Then
												kana = kana & Trim(Strings.Left(Trim(Lesson(intLearK).strName) & " ", 1))
											Else
												If Optsl(12).Checked = True Or Optsl(13).Checked = True Then
													kana = kana & Trim(datpL)
												End If
											End If
										End If
									End If
								End If
							End If
						End If
						
						If Eigo = CShort("0" & Trim(txtS(3).Text)) Then
							If Optst(0).Checked = True Then
								kana = kana & Trim(Teach(intTeaK).strName)
							Else
								If Optst(1).Checked = True Then
									kana = kana & Trim(Teach(intTeaK).strName1)
								Else
									If Optst(2).Checked = True Then
										kana = kana & Trim(Teach(intTeaK).strName2)
									Else
										If Optst(6).Checked = True Then
											kana = kana & fstrMoji(Teach(intTeaK).strName, 2, 1)
										Else
											If Optst(7).Checked = True Then
												kana = kana & Trim(Strings.Left(Trim(Teach(intTeaK).strName) & " ", 1))
											Else
												If Optst(12).Checked = True Or Optst(13).Checked = True Then
													kana = kana & Trim(datpT)
												End If
											End If
										End If
									End If
								End If
							End If
						End If
						
						'科目
						If Eigo = CShort("0" & Trim(txtS(4).Text)) Then
							'２）級外科目
							
							If Optss(0).Checked = True Then
								' The subject part comes from the Sentaku entry itself, not from
								' the CRLT record, and is cut to senLetters characters.
								kana = kana & Strings.Left(Sentaku(intJyu).strName, senLetters)
							Else
								If Optss(1).Checked = True Then
									kana = kana & Strings.Left(Sentaku(intJyu).strName1, senLetters)
								Else
									If Optss(2).Checked = True Then
										kana = kana & Strings.Left(Sentaku(intJyu).strName2, senLetters)
									Else
										If Optss(3).Checked = True Then
											' Names longer than senLetters after trimming lose
											' their last senLetters characters. Shorter ones go
											' through fstrMoji(name, 1, 1). For example, a trimmed
											' length of 6 with senLetters 2 gives Left(name, 4).
											If Len(Trim(Sentaku(intJyu).strName)) <= senLetters Then
												kana = kana & fstrMoji(Sentaku(intJyu).strName, 1, 1)
											Else
												kana = kana & Strings.Left(Sentaku(intJyu).strName, Len(Trim(Sentaku(intJyu).strName)) - senLetters)
											End If
										Else
											If Optss(4).Checked = True Then
												If Len(Trim(Sentaku(intJyu).strName1)) <= senLetters Then
													kana = kana & fstrMoji(Sentaku(intJyu).strName1, 1, 1)
												Else
													kana = kana & Strings.Left(Sentaku(intJyu).strName1, Len(Trim(Sentaku(intJyu).strName1)) - senLetters)
												End If
											Else
												If Optss(5).Checked = True Then
													If Len(Trim(Sentaku(intJyu).strName2)) <= senLetters Then
														kana = kana & fstrMoji(Sentaku(intJyu).strName2, 1, 1)
													Else
														kana = kana & Strings.Left(Sentaku(intJyu).strName2, Len(Trim(Sentaku(intJyu).strName2)) - senLetters)
													End If
												End If
											End If
										End If
									End If
								End If
							End If
						End If
						
						' The free text from TextS is appended as typed, without trimming.
						If Eigo = CShort("0" & Trim(txtS(5).Text)) Then
							'講座
							kana = kana & TextS.Text
						End If
						
					Next 
					
					
					' Write filter: Option1(0) writes every slot, (1) only empty slots, (2) only
					' the giJIDSS entry, (3) positions whose lesson index equals
					' comboL.SelectedIndex, (4) slots whose current name equals TextT, and (6)
					' entries whose subject name contains strS. A blank strS or a blank subject
					' name never matches.
					If Option1(0).Checked = True _
						 OrElse (Option1(1).Checked = True AndAlso Trim(Sentaku(intJyu).JName(i)) = "") _
						 OrElse (Option1(2).Checked = True AndAlso intJyu = giJIDSS) _
						 OrElse (Option1(3).Checked = True AndAlso Sentaku(intJyu).CRLT(i).intL = comboL.SelectedIndex) _
						 OrElse (Option1(4).Checked = True AndAlso Trim(Sentaku(intJyu).JName(i)) = Trim(TextT.Text)) _
						 OrElse (Option1(6).Checked = True AndAlso strS <> "" AndAlso Sentaku(intJyu).strName <> "" AndAlso Sentaku(intJyu).strName.Contains(strS)) Then
						
						' All three name fields receive the same fstrCRcut result.
						Sentaku(intJyu).JName(i) = fstrCRcut(kana, 0)
						Sentaku(intJyu).JName1(i) = fstrCRcut(kana, 0)
						Sentaku(intJyu).JName2(i) = fstrCRcut(kana, 0)
						
					ElseIf Option1(5).Checked = True Then 
						'一部を変更
						Call sJIDCHG(Sentaku(intJyu).JName(i), kana)
						
						' The current JName(i) and kana are passed to sJIDCHG first, and kana as
						' it stands after that call is what gets stored.
						Sentaku(intJyu).JName(i) = fstrCRcut(kana, 0)
						Sentaku(intJyu).JName1(i) = fstrCRcut(kana, 0)
						Sentaku(intJyu).JName2(i) = fstrCRcut(kana, 0)
						
					End If
				Next 
			Next 
			
		End If
		
	End Sub
	
	
	''' <summary>
	''' Scans the JUGYO entries and shows in lblJIGPrV the first non-empty name built from an
	''' entry's first CRLT record. The label is left empty if no entry yields a name.
	''' </summary>
	Private Sub sJIDJpreV()
		
        Dim Eigo As Integer
        Dim intScheck, intJLTM, intRetuK, intLearK, intTeaK, intJyu As Integer
		Dim datpJ As String = ""
		
		intScheck = 0
		' intJyu is borrowed here to count the five chkJ boxes. Positions then run from 1 to count
		' + 1, as in sJIDSset.
		For intJyu = 0 To 4
			If chkJ(intJyu).CheckState = System.Windows.Forms.CheckState.Checked Then
				intScheck = intScheck + 1
			End If
		Next 
		
		
		For intJyu = 1 To gintJyugyo
			
			
			
			' And binds tighter than Or, so Option1(2) matches only the entry at giJIDJJ. Or
			' evaluates every operand, and only CRLT(0) of each entry is used.
			If Option1(0).Checked = True Or Option1(1).Checked = True Or Option1(2).Checked = True And intJyu = giJIDJJ Or (Option1(3).Checked = True AndAlso JUGYO(intJyu).CRLT(0).intL = comboL.SelectedIndex) Or Option1(4).Checked = True Then
				
				datpJ = ""
				
				intJLTM = JUGYO(intJyu).CRLT(0).intC
				intRetuK = JUGYO(intJyu).CRLT(0).intR
				intLearK = JUGYO(intJyu).CRLT(0).intL
				intTeaK = JUGYO(intJyu).CRLT(0).intT
				
				'名称書き出し処理
				For Eigo = 1 To intScheck + 1
					
					If Eigo = CShort("0" & Trim(txtJ(0).Text)) Then
                        If _Optjc_0.Checked = True Then
							datpJ = datpJ & Trim(Class_Renamed(intJLTM).strName)
                        ElseIf _Optjc_1.Checked = True Then
							datpJ = datpJ & Trim(Class_Renamed(intJLTM).strName1)
                        ElseIf _Optjc_2.Checked = True Then
							datpJ = datpJ & Trim(Class_Renamed(intJLTM).strName2)
						ElseIf Optjc(3).Checked = True Then 
							' Last two characters of the trimmed class name, padded so that short
							' names still work.
							datpJ = datpJ & Trim(Strings.Right("  " & Trim(Class_Renamed(intJLTM).strName), 2))
						ElseIf Optjc(4).Checked = True Then 
							datpJ = datpJ & Trim(Strings.Right(" " & Trim(Class_Renamed(intJLTM).strName), 1))
						End If
						
					End If
					If Eigo = CShort("0" & Trim(txtJ(1).Text)) Then
						If Optjr(0).Checked = True Then
							datpJ = datpJ & Trim(Room(intRetuK).strName)
						Else
							If Optjr(1).Checked = True Then
								datpJ = datpJ & Trim(Room(intRetuK).strName1)
							Else
								If Optjr(2).Checked = True Then
									datpJ = datpJ & Trim(Room(intRetuK).strName2)
								ElseIf Optjr(3).Checked = True Then 
									datpJ = datpJ & Trim(Strings.Right("  " & Trim(Room(intRetuK).strName), 2))
								ElseIf Optjr(6).Checked = True Then 
									datpJ = datpJ & fstrMoji(Room(intRetuK).strName, 2, 1)
								End If
							End If
						End If
					End If
					If Eigo = CShort("0" & Trim(txtJ(2).Text)) Then
						If Optjl(0).Checked = True Then
							datpJ = datpJ & Trim(Lesson(intLearK).strName)
						Else
							If Optjl(1).Checked = True Then
								datpJ = datpJ & Trim(Lesson(intLearK).strName1)
							Else
								If Optjl(2).Checked = True Then
									datpJ = datpJ & Trim(Lesson(intLearK).strName2)
								ElseIf Optjl(6).Checked = True Then 
									datpJ = datpJ & fstrMoji(Lesson(intLearK).strName, 2, 1)
								ElseIf Optjl(7).Checked = True Then 
									datpJ = datpJ & Trim(Strings.Left(Trim(Lesson(intLearK).strName) & " ", 1))
								End If
							End If
						End If
					End If
					
					If Eigo = CShort("0" & Trim(txtJ(3).Text)) Then
						If Optjt(0).Checked = True Then
							datpJ = datpJ & Trim(Teach(intTeaK).strName)
						Else
							If Optjt(1).Checked = True Then
								datpJ = datpJ & Trim(Teach(intTeaK).strName1)
							Else
								If Optjt(2).Checked = True Then
									datpJ = datpJ & Trim(Teach(intTeaK).strName2)
								ElseIf Optjt(6).Checked = True Then 
									datpJ = datpJ & fstrMoji(Teach(intTeaK).strName, 2, 1)
								ElseIf Optjt(7).Checked = True Then 
									datpJ = datpJ & Trim(Strings.Left(Trim(Teach(intTeaK).strName) & " ", 1))
								End If
							End If
						End If
					End If
					
					' The TextJ text is appended untrimmed at its chosen position.
					If Eigo = CShort("0" & Trim(txtJ(4).Text)) Then
						'講座
						datpJ = datpJ & TextJ.Text
					End If
					
				Next Eigo
				
				
				
			ElseIf Option1(5).Checked = True Then 
				
				' Option1(5) gives no preview text, so the loop moves on and the label ends up
				' empty.
				datpJ = ""
				
			End If
			
			' Stops at the first entry whose name is non-empty. datpJ is therefore empty whenever
			' the loop continues, and stays empty after the loop if no entry matched.
			If datpJ <> "" Then
				Exit For
			End If
			
		Next intJyu
		
		' Only this single sample name is shown, and no Sentaku or JUGYO data is changed.
		lblJIGPrV.Text = datpJ
		
	End Sub
	
End Class
