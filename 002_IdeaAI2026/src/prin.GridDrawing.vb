' Draws the ruled grids and the cell name text for printed timetables on a PrintPageEventArgs
' Graphics, using module-wide pen, font, brush and sizing globals. subHutoLsn must run for a page
' before SenDraw3, SenDraw3T, SenDraw4 or SenDraw4T, because those routines read gintHutoSen to
' decide which row or column lines are thick. The SenDraw variants differ in orientation: periods
' run across in 3 and 3T and down in 4 and 4T. The T forms add one more cell on the period axis.
' Each SenDraw variant leaves PPen at the thin width on exit. subSenPRN builds one cell's name
' list from a Sentaku entry and draws it at PrintXY, shrinking the font when the text is too long.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing

Partial Module prin
	
	' --- 先生品・教室選択・教師選択名表示 ---
	
	'-------- コメント・個別印刷用 ---------
	
	'-------- 授業間隔印刷 ---------
	
	'------- 授業名 略称,一部抜粋表示用 ----------
	
	'-------- プリント時の座標 ---------
	'プリント座標(PrintXY)設定
	
	'-------- プリント関連 ---------
	
	' ---スピードアップ用変数
	''' <summary>
	''' Fills gintHutoSen for one page that starts at lesson cntLLL. Entry n is 1 when the line
	''' above the n-th row is drawn thick. ReDim clears the array on every call, so rows past
	''' gintLesson keep 0.
	''' </summary>
	Public Sub subHutoLsn(ByVal cntLLL As Integer) '個別授業印刷時
		' Sized gintPageClsSu + 1 so that every index iii - cntLLL + 1 produced below fits; the
		' SenDraw routines read it up to tea + 1, so tea must not exceed gintPageClsSu.
		ReDim gintHutoSen(gintPageClsSu + 1)
		
		Dim intZOaft As Integer
		Dim iii As Integer
		Dim jjj As Integer
		Dim ep As Integer
		Dim eb As Integer
		
		eb = gintPageClsSu
		ep = cntLLL + eb
		For iii = cntLLL To ep
			' jjj holds the lesson id of the previous row, or 0 on the page's first row, so a
			' grouping change is only tested between consecutive rows on the same page and row 1
			' is never marked by that test.
			If iii = cntLLL Then
				jjj = 0
			Else
				jjj = intZOaft
			End If
			If iii > gintLesson Then Exit Sub '授業数を越えたらループを抜ける
			If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
				' With no grouping option, thickness follows the absolute lesson number, so
				' lessons 1, 6, 11 and so on get a thick line above. Example: with cntLLL = 4,
				' lesson 6 marks index 6 - 4 + 1 = 3.
				If iii Mod 5 = 1 Then gintHutoSen(iii - cntLLL + 1) = 1
			Else
				' intZOaft is the lesson id at this print position; it becomes jjj for the next
				' row.
				intZOaft = WKintPrnOptLesson(iii).iNum
				If gintPrintKeiN = 1 And jjj <> 0 Then 'チェック入っており、1授業目以外はのりあわせチェック
					If Lesson(intZOaft).strZoku1 <> Lesson(jjj).strZoku1 Then gintHutoSen(iii - cntLLL + 1) = 1
				End If
				' Both options can be on at once, and a difference in either one marks the line.
				If gintPrintKeiL = 1 And jjj <> 0 Then
					If Lesson(intZOaft).strZoku2 <> Lesson(jjj).strZoku2 Then gintHutoSen(iii - cntLLL + 1) = 1
				End If
			End If
		Next 
	End Sub
	Public Sub senDraw2(ByRef PPEV As Printing.PrintPageEventArgs, ByRef startX As Single, ByRef startY As Single, ByRef X As Integer, ByRef Y As Integer, ByRef difX As Single, ByRef difY As Single)
		With PPEV.Graphics
			' Width grows with the font, because Int(x + 0.5) rounds size / 20 half up. For
			' example, size 30 gives 1 + 2 = 3, plus AddWidth. The pen is left at this width.
			PPen.Width = 1 + Int(PFont.Size / 20 + 0.5F) + AddWidth
			Dim lyo As Integer
			' X + 2 vertical lines bound X + 1 columns of width difX, one more than X; the second
			' loop does the same for Y + 1 rows.
			For lyo = 0 To X + 1
				.DrawLine(PPen, startX + difX * lyo, startY, startX + difX * lyo, startY + difY * (Y + 1))
			Next 
			For lyo = 0 To Y + 1
				.DrawLine(PPen, startX, startY + difY * lyo, startX + difX * (X + 1), startY + difY * lyo)
			Next 
		End With
	End Sub
	Public Sub SenDraw3(ByRef PPEV As Printing.PrintPageEventArgs, ByRef startX As Single, ByRef startY As Single, ByRef hour_Renamed As Integer, ByRef difX As Single, ByRef difY As Single, ByRef day_Renamed As Integer, ByRef tea As Integer)
		With PPEV.Graphics
			Dim lyo As Integer
			For lyo = 0 To hour_Renamed * day_Renamed + 1
				If lyo Mod gintHour = 1 Or lyo = 0 Then
					PPen.Width = GSngThickL
					.DrawLine(PPen, startX + difX * lyo, startY, startX + difX * lyo, startY + difY * (tea + 1))
				Else
					PPen.Width = GSngThinL
					.DrawLine(PPen, startX + difX * lyo, startY, startX + difX * lyo, startY + difY * (tea + 1))
				End If
			Next 
			For lyo = 0 To tea + 1
				' The top line, the line under the first row and the bottom line are always thick;
				' inner lines follow gintHutoSen from subHutoLsn, which must reach index tea + 1.
				If gintHutoSen(lyo) = 1 Or lyo = 0 Or lyo = 1 Or lyo = tea + 1 Then
					PPen.Width = GSngThickL
					.DrawLine(PPen, startX, startY + difY * lyo, startX + difX * (hour_Renamed * day_Renamed + 1), startY + difY * lyo)
				Else
					PPen.Width = GSngThinL
					.DrawLine(PPen, startX, startY + difY * lyo, startX + difX * (hour_Renamed * day_Renamed + 1), startY + difY * lyo)
				End If
			Next 
			' The comment text prints only when both gintCMTFlg and gintKobetu are 1, at x =
			' kaishiSNG.Width and half of gintzahyoY below the grid's bottom line.
			If gintCMTFlg = 1 And gintKobetu = 1 Then .DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, startY + difY * (tea + 1) + gintzahyoY / 2)
			' Reset so that later drawing starts from the thin width, whichever branch ran last.
			PPen.Width = GSngThinL
		End With
	End Sub
	Public Sub SenDraw3T(ByRef PPEV As Printing.PrintPageEventArgs, ByRef startX As Single, ByRef startY As Single, ByRef hour_Renamed As Integer, ByRef difX As Single, ByRef difY As Single, ByRef day_Renamed As Integer, ByRef tea As Integer)
		With PPEV.Graphics
			Dim lyo As Integer
			' One more column than SenDraw3 on the period axis, and here the right edge is forced
			' thick.
			For lyo = 0 To hour_Renamed * day_Renamed + 2
				If lyo Mod gintHour = 1 Or lyo = 0 Or lyo = hour_Renamed * day_Renamed + 2 Then 
					PPen.Width = GSngThickL
					' Thick verticals are extended by half the pen width past the top and bottom,
					' so they cover the corners where the thick horizontal borders meet them.
					.DrawLine(PPen, startX + difX * lyo, startY - PPen.Width / 2, startX + difX * lyo, startY + difY * (tea + 1) + PPen.Width / 2)
				Else
					PPen.Width = GSngThinL
					.DrawLine(PPen, startX + difX * lyo, startY, startX + difX * lyo, startY + difY * (tea + 1))
				End If
			Next 
			
			For lyo = 0 To tea + 1
				If gintHutoSen(lyo) = 1 Or lyo = 0 Or lyo = 1 Or lyo = tea + 1 Then
					PPen.Width = GSngThickL
					.DrawLine(PPen, startX, startY + difY * lyo, startX + difX * (hour_Renamed * day_Renamed + 2), startY + difY * lyo)
				Else
					PPen.Width = GSngThinL
					.DrawLine(PPen, startX, startY + difY * lyo, startX + difX * (hour_Renamed * day_Renamed + 2), startY + difY * lyo)
				End If
			Next 
			
			If gintCMTFlg = 1 And gintKobetu = 1 Then .DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, startY + difY * (tea + 1) + gintzahyoY / 2)
			PPen.Width = GSngThinL
		End With
	End Sub
	Public Sub SenDraw4T(ByRef PPEV As Printing.PrintPageEventArgs, ByRef startX As Single, ByRef startY As Single, ByRef hour_Renamed As Integer, ByRef difX As Single, ByRef difY As Single, ByRef day_Renamed As Integer, ByRef tea As Integer)
		With PPEV.Graphics
			Dim lyo As Integer
			
			' Transposed layout: periods run down as hour × day + 2 rows and tea runs across, so
			' the gintHour rule applies to horizontal lines and gintHutoSen applies to vertical
			' ones.
			For lyo = 0 To hour_Renamed * day_Renamed + 2
				If lyo = 0 Or lyo Mod gintHour = 1 Or lyo = hour_Renamed * day_Renamed + 2 Then 
					PPen.Width = GSngThickL
					.DrawLine(PPen, startX, startY + difY * lyo, startX + difX * (tea + 1), startY + difY * lyo)
				Else
					PPen.Width = GSngThinL
					.DrawLine(PPen, startX, startY + difY * lyo, startX + difX * (tea + 1), startY + difY * lyo)
				End If
			Next 
			
			For lyo = 0 To tea + 1
				If gintHutoSen(lyo) = 1 Or lyo = 0 Or lyo = 1 Or lyo = tea + 1 Then
					PPen.Width = GSngThickL
					.DrawLine(PPen, startX + difX * lyo, startY, startX + difX * lyo, startY + difY * (hour_Renamed * day_Renamed + 2))
				Else
					PPen.Width = GSngThinL
					.DrawLine(PPen, startX + difX * lyo, startY, startX + difX * lyo, startY + difY * (hour_Renamed * day_Renamed + 2))
				End If
			Next 
			
			' The comment sits below the last period row, since rows here are periods rather than
			' tea entries.
			If gintCMTFlg = 1 And gintKobetu = 1 Then .DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, startY + difY * (hour_Renamed * day_Renamed + 2) + gintzahyoY / 2)
			PPen.Width = GSngThinL
		End With
	End Sub
	Public Sub SenDraw4(ByRef PPEV As Printing.PrintPageEventArgs, ByRef startX As Single, ByRef startY As Single, ByRef hour_Renamed As Integer, ByRef difX As Single, ByRef difY As Single, ByRef day_Renamed As Integer, ByRef tea As Integer)
		With PPEV.Graphics
			Dim lyo As Integer
			For lyo = 0 To hour_Renamed * day_Renamed + 1
				' Unlike SenDraw3, the far edge, here the bottom, is always thick.
				If lyo = 0 Or lyo Mod gintHour = 1 Or lyo = hour_Renamed * day_Renamed + 1 Then 
					PPen.Width = GSngThickL
					.DrawLine(PPen, startX, startY + difY * lyo, startX + difX * (tea + 1), startY + difY * lyo)
				Else
					PPen.Width = GSngThinL
					.DrawLine(PPen, startX, startY + difY * lyo, startX + difX * (tea + 1), startY + difY * lyo)
				End If
			Next 
			For lyo = 0 To tea + 1
				If gintHutoSen(lyo) = 1 Or lyo = 0 Or lyo = 1 Or lyo = tea + 1 Then
					PPen.Width = GSngThickL
					.DrawLine(PPen, startX + difX * lyo, startY, startX + difX * lyo, startY + difY * (hour_Renamed * day_Renamed + 1))
				Else
					PPen.Width = GSngThinL
					.DrawLine(PPen, startX + difX * lyo, startY, startX + difX * lyo, startY + difY * (hour_Renamed * day_Renamed + 1))
				End If
			Next 
			If gintCMTFlg = 1 And gintKobetu = 1 Then .DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, startY + difY * (hour_Renamed * day_Renamed + 1) + gintzahyoY / 2)
			PPen.Width = GSngThinL
		End With
	End Sub
	''' <summary>
	''' Builds Fname, the names for selection SS at period JNKoma, from CRLT entries whose jFlg has
	''' "○" at that position, then draws it at PrintXY. SFlg picks the id listed (1 teacher, 2
	''' lesson, 3 class, 4 room). gintprnRYAKU picks strName, strName1 or strName2.
	''' </summary>
	Public Sub subSenPRN(ByRef PPEV As Printing.PrintPageEventArgs, ByVal Ysize As Integer, ByVal SS As Integer, ByVal SFlg As Integer, ByVal JNKoma As Integer, ByVal iCRLTFlg As Integer, ByVal iCRLT As Integer) '選択教室印刷
		
		Dim crltNo As Integer
		Dim tea As Integer
		Dim Cls1 As Integer
		Dim Fname, FnameW As String
		Dim FnameS As String
		
		With PPEV.Graphics
			
			PBrush = Brushes.Black
			
			' Cls1 remembers the last id appended, so only consecutive repeats are dropped. For
			' example, teacher ids 3, 3, 5, 3 list the names for 3, 5, 3.
			Cls1 = 0
			Fname = ""
			FnameW = ""
			FnameS = ""
			For crltNo = 1 To Sentaku(SS).intCRLTMAX
				
				' When gintSenMeiflg is set, an entry is kept only if the field chosen by iCRLTFlg
				' (1 T, 2 L, 3 C, 4 R) equals iCRLT; any other entry jumps to CONTINUE1.
				If gintSenMeiflg <> 0 Then
					Select Case iCRLTFlg
						Case 1
							If iCRLT <> Sentaku(SS).CRLT(crltNo).intT Then GoTo CONTINUE1
						Case 2
							If iCRLT <> Sentaku(SS).CRLT(crltNo).intL Then GoTo CONTINUE1
						Case 3
							If iCRLT <> Sentaku(SS).CRLT(crltNo).intC Then GoTo CONTINUE1
						Case 4
							If iCRLT <> Sentaku(SS).CRLT(crltNo).intR Then GoTo CONTINUE1
					End Select
				End If
				
				' Mid is 1-based, so JNKoma must be at least 1. A jFlg shorter than JNKoma yields
				' an empty string, and that entry is skipped.
				If Mid(Sentaku(SS).CRLT(crltNo).jFlg, JNKoma, 1) = "○" Then
					Select Case SFlg
						Case 1
							If Cls1 <> Sentaku(SS).CRLT(crltNo).intT Then
								Cls1 = Sentaku(SS).CRLT(crltNo).intT
								If Fname <> "" Then Fname = Fname & "、"
								Select Case gintprnRYAKU
									Case 0
										Fname = Fname & fstrMoji(Teach(Sentaku(SS).CRLT(crltNo).intT).strName, gintLetters, 1)
									Case 1
										Fname = Fname & fstrMoji(Teach(Sentaku(SS).CRLT(crltNo).intT).strName1, gintLetters, 1)
									Case 2
										Fname = Fname & fstrMoji(Teach(Sentaku(SS).CRLT(crltNo).intT).strName2, gintLetters, 1)
								End Select
							End If
						Case 2
							If Cls1 <> Sentaku(SS).CRLT(crltNo).intL Then
								Cls1 = Sentaku(SS).CRLT(crltNo).intL
								If Fname <> "" Then Fname = Fname & "、"
								Select Case gintprnRYAKU
									Case 0
										Fname = Fname & fstrMoji(Lesson(Sentaku(SS).CRLT(crltNo).intL).strName, gintLetters, 1)
									Case 1
										Fname = Fname & fstrMoji(Lesson(Sentaku(SS).CRLT(crltNo).intL).strName1, gintLetters, 1)
									Case 2
										Fname = Fname & fstrMoji(Lesson(Sentaku(SS).CRLT(crltNo).intL).strName2, gintLetters, 1)
								End Select
							End If
						Case 3
							If Cls1 <> Sentaku(SS).CRLT(crltNo).intC Then
								' With gintSenClsflg = 0, names are joined with "、". Otherwise
								' they are run together without a separator, and later names are
								' shortened through fstrHead.
								If gintSenClsflg = 0 Then
									Cls1 = Sentaku(SS).CRLT(crltNo).intC
									If Fname <> "" Then Fname = Fname & "、"
									Select Case gintprnRYAKU
										Case 0
											Fname = Fname & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName, gintLetters, 1)
										Case 1
											Fname = Fname & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName1, gintLetters, 1)
										Case 2
											Fname = Fname & fstrMoji(Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName2, gintLetters, 1)
									End Select
								Else
									' FnameW is set once, from fstrSepa of the first listed class
									' and the next distinct one, since Cls1 <> 0 means a class was
									' already listed. It is then reused for every later name.
									If FnameW = "" And Cls1 <> 0 Then
										Select Case gintprnRYAKU
											Case 0
												FnameW = fstrSepa(Class_Renamed(Cls1).strName, Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName)
											Case 1
												FnameW = fstrSepa(Class_Renamed(Cls1).strName1, Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName1)
											Case 2
												FnameW = fstrSepa(Class_Renamed(Cls1).strName2, Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName2)
										End Select
									End If
									' The first name goes through fstrMoji, like the separated
									' path; later names use fstrHead with FnameW.
									If Fname = "" Then
										Select Case gintprnRYAKU
											Case 0
												FnameS = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName, gintLetters, 1)
											Case 1
												FnameS = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName1, gintLetters, 1)
											Case 2
												FnameS = fstrMoji(Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName2, gintLetters, 1)
										End Select
									Else
										Select Case gintprnRYAKU
											Case 0
												FnameS = fstrHead(Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName, FnameW)
											Case 1
												FnameS = fstrHead(Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName1, FnameW)
											Case 2
												FnameS = fstrHead(Class_Renamed(Sentaku(SS).CRLT(crltNo).intC).strName2, FnameW)
										End Select
										' An earlier entry for the same class blanks FnameS if it
										' is also marked at JNKoma and the field picked by this
										' inner Select for iCRLTFlg equals iCRLT. In that case
										' this class adds nothing.
										For tea = 1 To crltNo - 1
											If Sentaku(SS).CRLT(crltNo).intC = Sentaku(SS).CRLT(tea).intC Then
												If Mid(Sentaku(SS).CRLT(tea).jFlg, JNKoma, 1) = "○" Then
													Select Case iCRLTFlg
														Case 4
															If iCRLT = Sentaku(SS).CRLT(tea).intT Then FnameS = ""
														Case 3
															If iCRLT = Sentaku(SS).CRLT(tea).intL Then FnameS = ""
														Case 1
															If iCRLT = Sentaku(SS).CRLT(tea).intC Then FnameS = ""
														Case 2
															If iCRLT = Sentaku(SS).CRLT(tea).intR Then FnameS = ""
													End Select
												End If
											End If
										Next 
									End If
									' Cls1 is updated even when FnameS was blanked, so a
									' consecutive repeat is still skipped.
									Cls1 = Sentaku(SS).CRLT(crltNo).intC
									Fname = Fname & Trim(FnameS)
								End If
							End If
						' Rooms follow the same rules as the class case above, using Room instead
						' of Class_Renamed.
						Case 4
							If Cls1 <> Sentaku(SS).CRLT(crltNo).intR Then
								If gintSenClsflg = 0 Then
									Cls1 = Sentaku(SS).CRLT(crltNo).intR
									If Fname <> "" Then Fname = Fname & "、"
									Select Case gintprnRYAKU
										Case 0
											Fname = Fname & fstrMoji(Room(Sentaku(SS).CRLT(crltNo).intR).strName, gintLetters, 1)
										Case 1
											Fname = Fname & fstrMoji(Room(Sentaku(SS).CRLT(crltNo).intR).strName1, gintLetters, 1)
										Case 2
											Fname = Fname & fstrMoji(Room(Sentaku(SS).CRLT(crltNo).intR).strName2, gintLetters, 1)
									End Select
								Else
									If FnameW = "" And Cls1 <> 0 Then
										Select Case gintprnRYAKU
											Case 0
												FnameW = fstrSepa(Room(Cls1).strName, Room(Sentaku(SS).CRLT(crltNo).intR).strName)
											Case 1
												FnameW = fstrSepa(Room(Cls1).strName1, Room(Sentaku(SS).CRLT(crltNo).intR).strName1)
											Case 2
												FnameW = fstrSepa(Room(Cls1).strName2, Room(Sentaku(SS).CRLT(crltNo).intR).strName2)
										End Select
									End If
									If Fname = "" Then
										Select Case gintprnRYAKU
											Case 0
												FnameS = fstrMoji(Room(Sentaku(SS).CRLT(crltNo).intR).strName, gintLetters, 1)
											Case 1
												FnameS = fstrMoji(Room(Sentaku(SS).CRLT(crltNo).intR).strName1, gintLetters, 1)
											Case 2
												FnameS = fstrMoji(Room(Sentaku(SS).CRLT(crltNo).intR).strName2, gintLetters, 1)
										End Select
									Else
										Select Case gintprnRYAKU
											Case 0
												FnameS = fstrHead(Room(Sentaku(SS).CRLT(crltNo).intR).strName, FnameW)
											Case 1
												FnameS = fstrHead(Room(Sentaku(SS).CRLT(crltNo).intR).strName1, FnameW)
											Case 2
												FnameS = fstrHead(Room(Sentaku(SS).CRLT(crltNo).intR).strName2, FnameW)
										End Select
										For tea = 1 To crltNo - 1
											If Sentaku(SS).CRLT(crltNo).intR = Sentaku(SS).CRLT(tea).intR Then
												If Mid(Sentaku(SS).CRLT(tea).jFlg, JNKoma, 1) = "○" Then
													Select Case iCRLTFlg
														Case 4
															If iCRLT = Sentaku(SS).CRLT(tea).intT Then FnameS = ""
														Case 3
															If iCRLT = Sentaku(SS).CRLT(tea).intL Then FnameS = ""
														Case 1
															If iCRLT = Sentaku(SS).CRLT(tea).intC Then FnameS = ""
														Case 2
															If iCRLT = Sentaku(SS).CRLT(tea).intR Then FnameS = ""
													End Select
												End If
											End If
										Next 
									End If
									Cls1 = Sentaku(SS).CRLT(crltNo).intR
									Fname = Fname & Trim(FnameS)
								End If
							End If
					End Select
				End If
CONTINUE1: 
			Next 
			' Runs once after the whole list is built and before any text is drawn.
			prnSColorSet(PPEV.Graphics, SS)
			
			' Long lists are shrunk only when gintSenflg = 1; otherwise only the first part
			' returned by fstrMoji for gintLetters is drawn.
			If gintSenflg = 1 And Len(Fname) > gintLetters Then
				Dim Ponyu
				Dim Ponyu1
				Dim Ponyu2
				Ponyu = PrintXY.X
				Ponyu1 = PrintXY.Y
				Ponyu2 = PFont.Size
				' The shared PFont is kept so that a temporary smaller font can be used and the
				' original restored afterwards.
				Dim PFontOrg As Font = PFont
				
				' Below twice gintLetters, the size scales by gintLetters / length: gintLetters 4,
				' length 6 and size 12 give 8. From twice gintLetters on, the size is halved, so
				' length 8 gives 6.
				If gintLetters * 2 > Len(Fname) Then
					PFont = New Font(PFont.FontFamily, Ponyu2 * gintLetters / Len(Fname), PFont.Style)
				Else
					PFont = New Font(PFont.FontFamily, Ponyu2 / 2, PFont.Style)
				End If
				
				.DrawString(fstrMoji(Fname, gintLetters * 2, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
				
				' A second line is drawn only when the text exceeds gintLetters × 2. It sits 1.333
				' font sizes lower, and PrintXY.Y stays advanced after the call.
				If Len(Fname) > gintLetters * 2 Then
					PrintXY.X = Ponyu
					PrintXY.Y = PrintXY.Y + PFont.Size * 1.333F
					.DrawString(fstrMoji(Fname, gintLetters * 2, 2), PFont, PBrush, PrintXY.X, PrintXY.Y)
				End If
				
				' The temporary font is disposed and PFont is restored, so later callers get the
				' original font.
				PFont.Dispose()
				PFont = PFontOrg
				
			Else
				.DrawString(fstrMoji(Fname, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
			End If
		End With
		
	End Sub
End Module
