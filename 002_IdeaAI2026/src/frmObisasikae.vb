' Lets the user rearrange the band timetable grid on screen and then rebuilds the timetable data
' to match the new layout. On load, pintKihon records for each band cell (day column, period row)
' a cell code and the original day and period it takes its lessons from. Codes 1, 9, 17 and 57 get
' consecutive band numbers; 101 marks a single fixed cell and 111 a fixed whole day. Dragging a
' period label, day label or cell swaps rows, columns or single cells, and double-click reassigns
' one cell's band. Applying on close calls subSwapALL, which copies the placements and
' availability grids into the new positions, then subSetKotei, which appends entries for the fixed
' cells.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmObisasikae
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' modeFLG is 2 when there is nothing to apply (load, Cancel button), 1 after a grid edit, 0
	''' when the apply button closes the form, and 6 or 7 after the Yes/No answer on closing.
	''' </summary>
	Private modeFLG, updateFLG As Short
	Private ActivRow As Short
	''' <summary>
	''' Working copy of the grid: iNM(day, period) is the cell code and orgnDH(day, period) is the
	''' original day and period (oDD, oHH) whose content moves into that cell; for codes 101 and 111
	''' oDD instead indexes gstrObiFL or gstrObiGL.
	''' </summary>
	Private pintKihon As tbl1416C
	Private itteBAK As Short 'いってきの巻戻し用
	''' <summary>
	''' subSetKotei stores the class, room, lesson and teacher counts here before it appends
	''' anything; ObiNum is the next band number to assign.
	''' </summary>
	Private LLMax, CCMax, RRMax, TTMax, ObiNum As Short
	Dim HelpContextID As String = ""
	''' <summary>
	''' Drag start and drop cells; a day of 0 means a period-row drag from PicJ, a period of 0 means
	''' a day-column drag from PicY. ClickDD and ClickHH keep the last pressed cell for the
	''' double-click.
	''' </summary>
	Private CatchDD, CatchHH, CatchFLG, ClickDD, ClickHH As Short
	Private ReleaseDD, ReleaseHH, ReleaseFLG As Short
	''' <summary>
	''' Xsize and Ysize are the drawn box size, XOsize and YOsize the cell pitch, and XGsize and
	''' YGsize the margin that centres the box in its cell.
	''' </summary>
	Private Xsize, Ysize, XOsize, YOsize, XGsize, YGsize As Single
	Private Source As System.Windows.Forms.Control 'ドラッグされているコントロールを保持する



	''' <summary>
	''' Rebuilds lesson placements, selection placements and every class, room, lesson and teacher
	''' availability grid from the new layout, then writes them back to the shared arrays.
	''' </summary>
	Private Sub subSwapALL()
		Dim i, j, jj As Short
		Dim dd, hh, cc, kk, tt, cnt As Short
		Dim hopt As Short
		Dim X As Short, y As Short, W As Short, v As Short, u As Short
		Dim buf As String

		' Scratch arrays with one spare slot above each count, matching the layout of the shared
		' arrays they are copied from.
		ReDim MClass(gintClass + 1)
		ReDim MRoom(gintRoom + 1)
		ReDim MLesson(gintLesson + 1)
		ReDim MTeach(gintTeach + 1)

		ReDim MJUGYO(gintJyugyo + 1)
		ReDim MSentaku(gintSJyugyo + 1)

		For i = 0 To gintClass + 1
			MClass(i).Initialize()
		Next i
		For i = 0 To gintRoom + 1
			MRoom(i).Initialize()
		Next i
		For i = 0 To gintLesson + 1
			MLesson(i).Initialize()
		Next i
		For i = 0 To gintTeach + 1
			MTeach(i).Initialize()
		Next i
		For i = 0 To gintJyugyo + 1
			MJUGYO(i).Initialize()
		Next i
		For i = 0 To gintSJyugyo + 1
			MSentaku(i).Initialize()
		Next i

		For W = 1 To gintJyugyo
			MJUGYO(W) = JUGYO(W).Clones
			' cnt stays 0, so each copy ends with numMAX 0 and no placements; the grid loop below
			' adds every placement back.
			cnt = 0
			With MJUGYO(W)
				For i = 1 To .numMAX
					If .intDnum(i) = 0 And .intHnum(i) = 0 Then GoTo NextLoop3
					.intDnum(i) = 0
					.intHnum(i) = 0
					.intNKJH(i).intHOPT = 0
					.intNKJH(i).intJnum = 0
					.intNKJH(i).intKnum = 0
NextLoop3: 
				Next i
				.numMAX = cnt
			End With
		Next W

		For v = 1 To gintSJyugyo

			MSentaku(v) = Sentaku(v).Clones
			cnt = 0
			With MSentaku(v)
				For i = 1 To .numMAX
					If .intDnum(i) = 0 And .intHnum(i) = 0 Then GoTo NextLoop9
					.intDnum(i) = 0
					.intHnum(i) = 0
					.intNKJH(i).intHOPT = 0
					.intNKJH(i).intJnum = 0
					.intNKJH(i).intKnum = 0
NextLoop9: 
				Next i
				.numMAX = cnt
			End With

		Next v

		' The band grid cannot be larger than the current timetable, so the loops below never pass
		' gintDay or gintHour.
		If gintObiDay > gintDay Then gintObiDay = gintDay
		If gintObiHour > gintHour Then gintObiHour = gintHour

		ReDimIN()

		' The new grid codes become the live codes; the fixed codes 101 and 111 are turned into
		' entries later by subSetKotei.
		gintKihon.iNM = pintKihon.iNM.Clone
		For i = 1 To gintObiDay
			For j = 1 To gintObiHour
				dd = pintKihon.orgnDH(i, j).oDD
				hh = pintKihon.orgnDH(i, j).oHH
				' Fixed cells get no moved placements; subSetKotei fills them instead.
				If (gintKihon.iNM(i, j) <> 101) And (gintKihon.iNM(i, j) <> 111) Then

					' Because the outer loops run by new day and then new period, each lesson's
					' placements are appended in day-then-period order, which the
					' consecutive-period check below depends on.
					For W = 1 To gintJyugyo
						If W = 1 Then W = W 'コーヒーブレイク
						With JUGYO(W)
							For jj = 1 To .numMAX
								If dd > 0 And hh > 0 Then
									If (.intDnum(jj) = dd) And (.intHnum(jj) = hh) Then
										With MJUGYO(W)
											.numMAX = .numMAX + 1

											.intDnum(.numMAX) = i
											.intHnum(.numMAX) = j
											.intNKJH(.numMAX).intHOPT = JUGYO(W).intNKJH(jj).intHOPT
											.intNKJH(.numMAX).intJnum = .numMAX
											.intNKJH(.numMAX).intKnum = .numMAX

											With .CRLT(0)
												' For lessons only the CRLT(0) flag character moves
												' with the placement; selections copy one character
												' for each CRLT row up to intCRLTMAX.
												Mid(.jFlg, MJUGYO(W).numMAX, 1) = Mid((JUGYO(W).CRLT(0).jFlg), jj, 1)
											End With

										End With
									End If
								End If
							Next jj
						End With
					Next W

					For v = 1 To gintSJyugyo

						With Sentaku(v)
							For jj = 1 To .numMAX

								If (dd > 0 And hh > 0) And ((.intDnum(jj) = dd) And (.intHnum(jj) = hh)) Then
									With MSentaku(v)
										.numMAX = .numMAX + 1

										.intDnum(.numMAX) = i
										.intHnum(.numMAX) = j
										.intNKJH(.numMAX).intHOPT = Sentaku(v).intNKJH(jj).intHOPT
										.intNKJH(.numMAX).intJnum = .numMAX
										.intNKJH(.numMAX).intKnum = .numMAX

										For y = 0 To .intCRLTMAX
											Mid(.CRLT(y).jFlg, .numMAX, 1) = Mid((Sentaku(v).CRLT(y).jFlg), jj, 1)
										Next y

									End With
								End If
							Next jj
						End With
					Next v

				End If
			Next j
		Next i

		' HOPT codes are recomputed from adjacency: base 10 (or 20 when the old value was 19 or
		' more), start of a run 11/21, middle 12/22, end 13/23. For placements (2,3), (2,4), (2,5)
		' the codes are 11, 12, 13, and the second and third take the first one's Jnum of 1.
		For W = 1 To gintJyugyo
			With MJUGYO(W)

				For j = 1 To .numMAX
					If .intNKJH(j).intHOPT < 19 Then
						.intNKJH(j).intHOPT = 10
					Else
						.intNKJH(j).intHOPT = 20
					End If

					If j < .numMAX Then
						If .intDnum(j) = .intDnum(j + 1) And (.intHnum(j) = .intHnum(j + 1) - 1) Then
							If j > 1 And (.intDnum(j) = .intDnum(j - 1)) And (.intHnum(j) = .intHnum(j - 1) + 1) Then
								If .intNKJH(j).intHOPT < 19 Then
									.intNKJH(j).intHOPT = 12
									.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
								Else
									.intNKJH(j).intHOPT = 22
									.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
								End If
							Else
								If .intNKJH(j).intHOPT < 19 Then
									.intNKJH(j).intHOPT = 11
								Else
									.intNKJH(j).intHOPT = 21
								End If
							End If
						Else
							If j > 1 And (.intDnum(j) = .intDnum(j - 1)) And (.intHnum(j) = .intHnum(j - 1) + 1) Then
								If .intNKJH(j).intHOPT < 19 Then
									.intNKJH(j).intHOPT = 13
									.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
								Else
									.intNKJH(j).intHOPT = 23
									.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
								End If
							End If
						End If
					Else
						If j > 1 And (.intDnum(j) = .intDnum(j - 1)) And (.intHnum(j) = .intHnum(j - 1) + 1) Then
							If .intNKJH(j).intHOPT < 19 Then
								.intNKJH(j).intHOPT = 13
								.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
							Else
								.intNKJH(j).intHOPT = 23
								.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
							End If
						End If
					End If
				Next j
			End With
			' The rebuilt placement list replaces the shared lesson entry.
			JUGYO(W) = MJUGYO(W).Clones
		Next W

		' Selections use the same run coding with threshold 39 and codes 30 to 33 or 40 to 43.
		For v = 1 To gintSJyugyo
			With MSentaku(v)

				For j = 1 To .numMAX
					If .intNKJH(j).intHOPT < 39 Then
						.intNKJH(j).intHOPT = 30
					Else
						.intNKJH(j).intHOPT = 40
					End If

					If j < .numMAX Then
						If .intDnum(j) = .intDnum(j + 1) And (.intHnum(j) = .intHnum(j + 1) - 1) Then
							If j > 1 And (.intDnum(j) = .intDnum(j - 1)) And (.intHnum(j) = .intHnum(j - 1) + 1) Then
								If .intNKJH(j).intHOPT < 39 Then
									.intNKJH(j).intHOPT = 32
									.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
								Else
									.intNKJH(j).intHOPT = 42
									.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
								End If
							Else
								If .intNKJH(j).intHOPT < 39 Then
									.intNKJH(j).intHOPT = 31
								Else
									.intNKJH(j).intHOPT = 41
								End If
							End If
						Else
							If j > 1 And (.intDnum(j) = .intDnum(j - 1)) And (.intHnum(j) = .intHnum(j - 1) + 1) Then
								If .intNKJH(j).intHOPT < 39 Then
									.intNKJH(j).intHOPT = 33
									.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
								Else
									.intNKJH(j).intHOPT = 43
									.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
								End If
							End If
						End If
					Else
						If j > 1 And (.intDnum(j) = .intDnum(j - 1)) And (.intHnum(j) = .intHnum(j - 1) + 1) Then
							If .intNKJH(j).intHOPT < 39 Then
								.intNKJH(j).intHOPT = 33
								.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
							Else
								.intNKJH(j).intHOPT = 43
								.intNKJH(j).intJnum = .intNKJH(j - 1).intJnum
							End If
						End If
					End If
				Next j

			End With
			Sentaku(v) = MSentaku(v).Clones
		Next v

		' Each availability grid is remapped cell by cell: if new cell (1,2) has original (3,4),
		' its value is read from the old (3,4).
		For y = 1 To gintClass
			MClass(y) = Class_Renamed(y).Clones
			For i = 1 To gintObiDay
				For j = 1 To gintObiHour
					dd = pintKihon.orgnDH(i, j).oDD
					hh = pintKihon.orgnDH(i, j).oHH
					MClass(y).iOPT.iNM(i, j) = Class_Renamed(y).iOPT.iNM(dd, hh)
				Next j
			Next i
			Class_Renamed(y) = MClass(y).Clones
		Next y
		For y = 1 To gintRoom
			MRoom(y) = Room(y).Clones
			For i = 1 To gintObiDay
				For j = 1 To gintObiHour
					dd = pintKihon.orgnDH(i, j).oDD
					hh = pintKihon.orgnDH(i, j).oHH
					MRoom(y).iOPT.iNM(i, j) = Room(y).iOPT.iNM(dd, hh)
				Next j
			Next i
			Room(y) = MRoom(y).Clones
		Next y
		For W = 1 To gintLesson
			MLesson(W) = Lesson(W).Clones
			For i = 1 To gintObiDay
				For j = 1 To gintObiHour
					dd = pintKihon.orgnDH(i, j).oDD
					hh = pintKihon.orgnDH(i, j).oHH
					MLesson(W).iOPT.iNM(i, j) = Lesson(W).iOPT.iNM(dd, hh)
				Next j
			Next i
			Lesson(W) = MLesson(W).Clones
		Next W
		For cc = 1 To gintTeach
			MTeach(cc) = Teach(cc).Clones
			For i = 1 To gintObiDay
				For j = 1 To gintObiHour
					dd = pintKihon.orgnDH(i, j).oDD
					hh = pintKihon.orgnDH(i, j).oHH
					MTeach(cc).iOPT.iNM(i, j) = Teach(cc).iOPT.iNM(dd, hh)
				Next j
			Next i
			Teach(cc) = MTeach(cc).Clones
		Next cc

		' Runs last because it appends new entries and placements on top of the rebuilt arrays.
		Call subSetKotei()
	End Sub

	''' <summary>
	''' Appends one class, room, lesson and teacher, all named strName, each copied from its slot 0
	''' template with intNum set to its new index and intLEN 1.
	''' </summary>
	Private Sub subAddLast(ByVal strName As String)
		Dim i As Short
		Dim j As Short
		Dim k As Short
		Dim cnt As Short

		' Each array keeps a spare slot at count + 1, which is reset after growing.
		gintClass = gintClass + 1
		ReDim Preserve Class_Renamed(gintClass + 1)
		ReDim Preserve InClass2020(gintClass + 1)
		Class_Renamed(gintClass + 1).Initialize()

		Class_Renamed(gintClass) = Class_Renamed(0).Clones
		Class_Renamed(gintClass).intNum = gintClass
		Class_Renamed(gintClass).intLEN = 1
		Class_Renamed(gintClass).strName = strName
		Class_Renamed(gintClass).strName1 = strName
		Class_Renamed(gintClass).strName2 = strName

		gintRoom = gintRoom + 1
		ReDim Preserve Room(gintRoom + 1)
		ReDim Preserve InRoom2020(gintRoom + 1)
		Room(gintRoom + 1).Initialize()

		Room(gintRoom) = Room(0).Clones
		Room(gintRoom).intNum = gintRoom
		Room(gintRoom).intLEN = 1
		Room(gintRoom).strName = strName
		Room(gintRoom).strName1 = strName
		Room(gintRoom).strName2 = strName

		gintLesson = gintLesson + 1
		ReDim Preserve Lesson(gintLesson + 1)
		ReDim Preserve InLesson2020(gintLesson + 1)
		Lesson(gintLesson + 1).Initialize()

		Lesson(gintLesson) = Lesson(0).Clones
		Lesson(gintLesson).intNum = gintLesson
		Lesson(gintLesson).intLEN = 1
		Lesson(gintLesson).strName = strName
		Lesson(gintLesson).strName1 = strName
		Lesson(gintLesson).strName2 = strName

		gintTeach = gintTeach + 1
		ReDim Preserve Teach(gintTeach + 1)
		ReDim Preserve InTeach2020(gintTeach + 1)
		Teach(gintTeach + 1).Initialize()

		Teach(gintTeach) = Teach(0).Clones
		Teach(gintTeach).intNum = gintTeach
		Teach(gintTeach).intLEN = 1
		Teach(gintTeach).strName = strName
		Teach(gintTeach).strName1 = strName
		Teach(gintTeach).strName2 = strName

	End Sub
	''' <summary>
	''' Turns each fixed day (111) and fixed cell (101) into a new class, room, lesson and teacher
	''' plus lesson entries that put every original class and teacher into those cells.
	''' </summary>
	Private Sub subSetKotei()

		Dim i, j, jj, y, k As Short
		Dim cc, hh As Short
		Dim cnt As Short
		Dim flg As Short
		Dim buf As String
		Dim tb As TblAllJYUGYO = New TblAllJYUGYO
		tb.Initialize()

		' Counts are taken before subAddLast grows them, so the copies below cover only the
		' original classes and teachers.
		CCMax = gintClass 'ubound(MClass)
		RRMax = gintRoom 'ubound(MRoom)
		LLMax = gintLesson 'ubound(MLesson)
		TTMax = gintTeach 'ubound(MTeach)

		For i = 1 To gintObiDay
			' Load writes 111 into every period of a fixed day, so checking the first period finds
			' the whole day.
			If gintKihon.iNM(i, 1) = 111 Then
				Call subAddLast(Trim$(gstrObiGL(pintKihon.orgnDH(i, 1).oDD)))

				tb = JUGYO(0).Clones
				tb.strName = Trim$(gstrObiGL(pintKihon.orgnDH(i, 1).oDD))
				tb.strName1 = Trim$(gstrObiGL(pintKihon.orgnDH(i, 1).oDD))
				tb.strName2 = Trim$(gstrObiGL(pintKihon.orgnDH(i, 1).oDD))
				' The template holds one placement per period of that day, all flagged in CRLT(0).
				tb.numMAX = gintObiHour

				tb.CRLT(0).intC = gintClass
				tb.CRLT(0).intR = gintRoom
				tb.CRLT(0).intL = gintLesson
				tb.CRLT(0).intT = gintTeach

				For j = 1 To gintObiHour
					gintKihon.iNM(i, j) = 1
					Mid(tb.CRLT(0).jFlg, j, 1) = "○"
					tb.intDnum(j) = i
					tb.intHnum(j) = j
					tb.intNKJH(j).intJnum = 1
					tb.intNKJH(j).intKnum = j
					' A run over the whole day: with 3 periods the codes are 21, 22, 23; with one
					' period it is the single code 20.
					If gintObiHour = 1 Then
						tb.intNKJH(j).intHOPT = 20
					Else
						If j = 1 Then
							tb.intNKJH(j).intHOPT = 21
						ElseIf j = gintObiHour Then 
							tb.intNKJH(j).intHOPT = 23
						Else
							tb.intNKJH(j).intHOPT = 22
						End If
					End If
				Next j

				' Room is made for one copy per original class and per original teacher.
				flg = CCMax + TTMax
				ReDim Preserve JUGYO(gintJyugyo + flg + 1)
				For j = 0 To gintJyugyo + flg + 1
					JUGYO(j).Initialize()
				Next j
				' Each class copy also uses the room with the same index, capped at gintRoom: with
				' 5 classes and 4 rooms, class 5 gets room 4.
				For j = 1 To CCMax
					gintJyugyo = gintJyugyo + 1
					JUGYO(gintJyugyo) = tb.Clones
					JUGYO(gintJyugyo).CRLT(0).intC = j
					JUGYO(gintJyugyo).CRLT(0).intR = j
					If j > gintRoom Then
						JUGYO(gintJyugyo).CRLT(0).intR = gintRoom
					End If

				Next j
				' Teacher copies keep the new class, room and lesson from the template and change
				' only the teacher.
				For j = 1 To TTMax
					gintJyugyo = gintJyugyo + 1
					JUGYO(gintJyugyo) = tb.Clones
					JUGYO(gintJyugyo).CRLT(0).intT = j
				Next j

			Else
				For j = 1 To gintObiHour
					gintKihon.iNM(i, j) = pintKihon.iNM(i, j)
					Dim dd As Short = pintKihon.orgnDH(i, j).oDD
					hh = pintKihon.orgnDH(i, j).oHH
					' A single fixed cell becomes code 1 and gets a one-placement template with
					' the single code 20.
					If gintKihon.iNM(i, j) = 101 Then
						gintKihon.iNM(i, j) = 1
						Call subAddLast(Trim$(gstrObiFL(pintKihon.orgnDH(i, j).oDD)))
						tb = JUGYO(0).Clones
						tb.strName = Trim$(gstrObiFL(pintKihon.orgnDH(i, j).oDD))
						tb.strName1 = Trim$(gstrObiFL(pintKihon.orgnDH(i, j).oDD))
						tb.strName2 = Trim$(gstrObiFL(pintKihon.orgnDH(i, j).oDD))
						tb.numMAX = 1

						tb.CRLT(0).intC = gintClass
						tb.CRLT(0).intR = gintRoom
						tb.CRLT(0).intL = gintLesson
						tb.CRLT(0).intT = gintTeach

						Mid(tb.CRLT(0).jFlg, 1, 1) = "○"
						tb.intDnum(1) = i
						tb.intHnum(1) = j
						tb.intNKJH(1).intJnum = 1
						tb.intNKJH(1).intKnum = 1
						tb.intNKJH(1).intHOPT = 20

						flg = CCMax + TTMax
						ReDim Preserve JUGYO(gintJyugyo + flg + 1)
						For y = 0 To gintJyugyo + flg + 1
							JUGYO(y).Initialize()
						Next y
						For y = 1 To CCMax
							gintJyugyo = gintJyugyo + 1
							JUGYO(gintJyugyo) = tb.Clones
							JUGYO(gintJyugyo).CRLT(0).intC = y
							JUGYO(gintJyugyo).CRLT(0).intR = y
							If y > gintRoom Then
								JUGYO(gintJyugyo).CRLT(0).intR = gintRoom
							End If

						Next y
						For y = 1 To TTMax
							gintJyugyo = gintJyugyo + 1
							JUGYO(gintJyugyo) = tb.Clones
							JUGYO(gintJyugyo).CRLT(0).intT = y
						Next y
					End If
				Next j
			End If
		Next i

		' Refreshes derived data after the arrays have changed.
		Call MainAndSub.sJSSETALL(False)


	End Sub

	''' <summary>
	''' Applies the pending drag to pintKihon, swapping both the cell codes and the original day and
	''' period.
	''' </summary>
	Private Sub subSwapKihon()
		Dim selDay, selPeriod, ii, i, j, jj As Short
		Dim dd, hh, cc, kk, tt, cnt As Short
		Dim hopt As Short

		' Marks the grid as edited, so closing will ask whether to apply.
		modeFLG = 1

		If CatchDD = 0 And CatchHH = 0 Then
			Exit Sub
		End If

		' Both drag ends have day 0, so this is a period-row drag: the two rows are swapped for
		' every day up to gintDay.
		If CatchDD = 0 And ReleaseDD = 0 Then
			For i = 1 To gintDay
				selPeriod = pintKihon.iNM(i, ReleaseHH)
				pintKihon.iNM(i, ReleaseHH) = pintKihon.iNM(i, CatchHH)
				pintKihon.iNM(i, CatchHH) = selPeriod
				selDay = pintKihon.orgnDH(i, ReleaseHH).oDD
				pintKihon.orgnDH(i, ReleaseHH).oDD = pintKihon.orgnDH(i, CatchHH).oDD
				pintKihon.orgnDH(i, CatchHH).oDD = selDay
				selPeriod = pintKihon.orgnDH(i, ReleaseHH).oHH
				pintKihon.orgnDH(i, ReleaseHH).oHH = pintKihon.orgnDH(i, CatchHH).oHH
				pintKihon.orgnDH(i, CatchHH).oHH = selPeriod
			Next i
		ElseIf CatchHH = 0 And ReleaseHH = 0 Then 
			For j = 1 To gintObiHour
				selPeriod = pintKihon.iNM(ReleaseDD, j)
				pintKihon.iNM(ReleaseDD, j) = pintKihon.iNM(CatchDD, j)
				pintKihon.iNM(CatchDD, j) = selPeriod
				selDay = pintKihon.orgnDH(ReleaseDD, j).oDD
				pintKihon.orgnDH(ReleaseDD, j).oDD = pintKihon.orgnDH(CatchDD, j).oDD
				pintKihon.orgnDH(CatchDD, j).oDD = selDay
				selPeriod = pintKihon.orgnDH(ReleaseDD, j).oHH
				pintKihon.orgnDH(ReleaseDD, j).oHH = pintKihon.orgnDH(CatchDD, j).oHH
				pintKihon.orgnDH(CatchDD, j).oHH = selPeriod
			Next j
		Else
			selPeriod = pintKihon.iNM(ReleaseDD, ReleaseHH)
			pintKihon.iNM(ReleaseDD, ReleaseHH) = pintKihon.iNM(CatchDD, CatchHH)
			pintKihon.iNM(CatchDD, CatchHH) = selPeriod
			selDay = pintKihon.orgnDH(ReleaseDD, ReleaseHH).oDD
			pintKihon.orgnDH(ReleaseDD, ReleaseHH).oDD = pintKihon.orgnDH(CatchDD, CatchHH).oDD
			pintKihon.orgnDH(CatchDD, CatchHH).oDD = selDay
			selPeriod = pintKihon.orgnDH(ReleaseDD, ReleaseHH).oHH
			pintKihon.orgnDH(ReleaseDD, ReleaseHH).oHH = pintKihon.orgnDH(CatchDD, CatchHH).oHH
			pintKihon.orgnDH(CatchDD, CatchHH).oHH = selPeriod
		End If

	End Sub


	''' <summary>
	''' Tag 0 requests the apply on close, tag 2 closes with no changes, tag 1 opens help.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_2.Click, _Command1_0.Click

		Select Case CShort(eventSender.Tag)
			Case 0
				modeFLG = 0
				Me.Close()

			Case 1
				Call subHELPOpen(HelpContextID)
				System.Windows.Forms.Application.DoEvents()

			Case 2
				modeFLG = 2
                Me.Close()
        End Select
	End Sub
	Private Sub Form_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef y As Single)
		CatchHH = 0
		CatchDD = 0
		CatchFLG = 0
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Numbers the eligible timetable slots, places fixed days and cells, and assigns bands to the
	''' remaining cells starting from gintObiStart.
	''' </summary>
	Private Sub frmsasikae_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Sizes given in twips are divided by 15 to get pixels at 96 DPI (406.4 by 484 before
		' scaling), then divided by the font height ratio.
		Me.Height = (6096 / 15) / GSngSysFntHRatio
		Me.Width = (7260 / 15) / GSngSysFntHRatio

		modeFLG = 2
		updateFLG = 0
		CatchFLG = 0
		ReleaseFLG = 0
		CatchHH = 0
		CatchDD = 0
		ReleaseHH = 0
		ReleaseDD = 0

		Dim dd, hh, i, j, jj, kk, cc As Short
		' Slots with codes 1, 9, 17 or 57 get band numbers 1 to gintObiMax in day-then-period
		' order, stored in gintobiNum.
		gintObiMax = 0
		For i = 1 To gintDay
			For j = 1 To gintHour
				If gintKihon.iNM(i, j) = 1 Or gintKihon.iNM(i, j) = 9 Or gintKihon.iNM(i, j) = 17 Or gintKihon.iNM(i, j) = 57 Then
					gintObiMax = gintObiMax + 1
					gintobiNum(i, j) = gintObiMax
				End If
			Next j
		Next i
		pintKihon.Initialize()

		' A saved start number larger than the number of bands falls back to 1.
		If gintObiStart > gintObiMax Then gintObiStart = 1
		ObiNum = gintObiStart

		' Up to six fixed cells are placed if they lie inside the band grid; oDD and oHH keep the
		' fixed index j.
		For j = 1 To 6
			If gintObiFD(j) > 0 And gintObiFH(j) > 0 And (gintObiFD(j) <= gintObiDay And (gintObiFH(j) <= gintObiHour)) Then
				pintKihon.iNM(gintObiFD(j), gintObiFH(j)) = 101
				pintKihon.orgnDH(gintObiFD(j), gintObiFH(j)).oDD = j
				pintKihon.orgnDH(gintObiFD(j), gintObiFH(j)).oHH = j
			End If
		Next j

		' Up to two fixed days take the whole column; they are written after the fixed cells and
		' so overwrite any fixed cell on the same day.
		For j = 1 To 2
			If gintObiGD(j) > 0 And gintObiGD(j) <= gintObiDay Then
				For i = 1 To gintObiHour
					pintKihon.iNM(gintObiGD(j), i) = 111
					pintKihon.orgnDH(gintObiGD(j), i).oDD = j
					pintKihon.orgnDH(gintObiGD(j), i).oHH = j
				Next i
			End If
		Next j


		' Cells not taken by a fixed entry copy the timetable code, and eligible codes get the
		' next band number.
		For j = 1 To gintObiDay
			For i = 1 To gintObiHour
				If pintKihon.iNM(j, i) = 0 Then
					pintKihon.iNM(j, i) = gintKihon.iNM(j, i)
					If pintKihon.iNM(j, i) = 1 _
						Or pintKihon.iNM(j, i) = 9 _
						Or pintKihon.iNM(j, i) = 17 _
						Or pintKihon.iNM(j, i) = 57 Then
						' Search for the slot that carries ObiNum; with start 5 and 6 bands, cells
						' take bands 5, 6, 1, 2 and so on.
						kk = 0
						For cc = 1 To gintDay
							For hh = 1 To gintHour
								If ObiNum = gintobiNum(cc, hh) Then
									pintKihon.orgnDH(j, i).oDD = cc
									pintKihon.orgnDH(j, i).oHH = hh
									kk = 1
									Exit For
								End If
							Next hh
							If kk = 1 Then Exit For
						Next cc
						If kk = 1 Then
							ObiNum = ObiNum + 1
							If ObiNum > gintObiMax Then
								ObiNum = 1
							End If
						End If
					End If
				End If
			Next i
		Next j

		' With a 600-pixel-wide picture and 5 days, Xsize 100, XOsize 120 and XGsize 10.
		Xsize = Picture1.ClientRectangle.Width / (gintObiDay + 1)
		XOsize = Picture1.ClientRectangle.Width / (gintObiDay)
		XGsize = (XOsize - Xsize) / 2

		Ysize = Picture1.ClientRectangle.Height / (gintObiHour + 1)
		YOsize = Picture1.ClientRectangle.Height / (gintObiHour)
		YGsize = (YOsize - Ysize) / 2

		Call Picture1_Paint()
		Call PicJ_Paint()
		Call PicY_Paint()
		If Not My.Forms.mdi2020.DesktopBounds.Contains(Me.Location) Then Me.CenterToParent()
	End Sub
	''' <summary>
	''' Asks whether to apply a pending edit, then rebuilds all timetable data in the band layout
	''' when confirmed.
	''' </summary>
	Private Sub frmsasikae_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim i, j, jj, dd, hh, cc, kk, tt, cnt As Short
		Dim str1 As String

		' The answer is stored as a DialogResult value: Yes 6, No 7, Cancel 2. Cancel restores the
		' edited state and keeps the form open.
		If modeFLG = 1 Then
			modeFLG = MessageBox.Show(mdi2020.Instance, "帯スライド処理を行いますか", "終了", MessageBoxButtons.YesNoCancel)
			If modeFLG = 2 Then
				modeFLG = 1
				eventArgs.Cancel = True
				Exit Sub
			End If
		End If

		' Cases 0 and 6 apply the layout; 2 and 7 close without changes.
		Select Case modeFLG
			Case 0, 6
				If (MessageBox.Show(mdi2020.Instance, "帯スライドを実行しますか？", "ミライのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.YesNo)) = Windows.Forms.DialogResult.No Then
					eventArgs.Cancel = True
					Exit Sub

				Else
					' These run before subSwapALL changes any table.
					TesuCNT = TesuCNT + 1 'いってき用手数
					ItteCount = ItteCount + 1
					gintUpdateFlg = 1
					Call sItteK() 'いってき(帯スライド)
					Call sItteO()
					Call sItteS(0)
					Call sItteJ(0)
					Call sItteC(0)
					Call sItteR(0)
					Call sItteL(0)
					Call sItteT(0)
					modeFLG = 2
				End If
				Call subSwapALL()
				gintUpdateFlg = 1
				gstrMDataFileName = ""
				gstrReport = "帯スライド処理を行いました"
                ' A negative flag is left after a slide, and the timetable size becomes the band
                ' grid size.
                gintOBIFLG = -Math.Abs(gintOBIFLG)
                gintDay = gintObiDay
                gintHour = gintObiHour
                Call MainAndSub.sJSSETALL(False)
                Call MainAndSub.sJSSETNOKORI()
                gintUpdateFlg = 1

                Call subMenuSET()

                frmAutoReport.Instance.Enabled = True
                frmAutoReport.Instance.Show()
                frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)

                ' The file name loses its folder and gets a suffix before the original extension.
                If gstrDataFileName.Contains(".idex") Then
                    gstrDataFileName = System.IO.Path.GetFileNameWithoutExtension(gstrDataFileName) & "帯スライド処理後.idex"
                ElseIf gstrDataFileName.Contains(".ide") Then
                    gstrDataFileName = System.IO.Path.GetFileNameWithoutExtension(gstrDataFileName) & "帯スライド処理後.ide"
				End If

				' ObiNum is the number after the last band assigned, saved with SaveSetting as the
				' next start.
				gintObiStart = ObiNum
				Call SaveSetting("ideaAI2026T", "OBI", "Start", CStr(gintObiStart))

            Case 2, 7
                Exit Sub

        End Select
		Call sfrmPaintALL()

		Exit Sub
	End Sub

	Private Sub PicJ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseDown
		' Button and modifier flags are shifted down to small codes: Left gives 1, Right 2; Shift
		' gives 1, Control 2, Alt 4.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim y As Single = eventArgs.Y

		CatchDD = 0
		' Period row from the pointer: with YOsize 40, y = 95 gives row 3.
		CatchHH = Int(y / YOsize) + 1
		CatchFLG = -1
		Source = CType(eventSender, System.Windows.Forms.Control)
	End Sub
	Private Sub PicJ_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim y As Single = eventArgs.Y

		' CatchFLG is -1 from mouse down, and assigning True also stores -1, so the drag cursor is
		' set on every move with a button held.
		On Error Resume Next

		If Button = 0 Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Else
			Dim dd As Short = 0
			Dim hh As Short = Int(y / YOsize) + 1
			If CatchFLG < 0 Then
				CatchFLG = True
				System.Windows.Forms.Cursor.Current = CurBring
				System.Windows.Forms.Application.DoEvents()
			Else

			End If
		End If
	End Sub

	Private Sub PicJ_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim y As Single = eventArgs.Y
		On Error Resume Next

		Dim dd As Short = 0
		Dim hh As Short = Int(y / YOsize) + 1

		' Dropping on the start row or outside the rows cancels the drag.
		If (dd = CatchDD And hh = CatchHH) Or hh <= 0 Or hh > gintObiHour Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Source = Nothing
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Else
			ReleaseDD = dd
			ReleaseHH = hh
			ReleaseFLG = True


			' Swaps only when the drag began on this same control; MouseLeave clears Source, so
			' leaving the control cancels the swap.
			If Not Source Is Nothing Then
				If Source.Name = "PicJ" Then
					subSwapKihon()
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
					Source = Nothing
				End If
			End If


			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			ReleaseDD = 0
			ReleaseHH = 0
			ReleaseFLG = 0

			Call Picture1_Paint()

		End If
	End Sub

	''' <summary>
	''' Draws the period labels down the left side, up to the first two characters of each.
	''' </summary>
	Private Sub PicJ_Paint()
		Dim i As Short
		Dim j As Single
		Dim X, y As Single
		Dim xPos As Single

		' With 17 or more periods the labels are not drawn.
		If gintObiHour >= 17 Then Exit Sub

		ClsP(PicJ)

		Dim g As Graphics = Graphics.FromImage(PicJ.Image)

		' Font height is 98% of one row, capped at 45% of the width when there are more than 9
		' periods, otherwise at 70%.
		y = PicJ.ClientRectangle.Height / gintObiHour * 0.98!
		X = y
		If gintObiHour > 9 And y > PicJ.Width * 0.45! Then
			y = PicJ.ClientRectangle.Width * 0.45!
		ElseIf y > PicJ.Width * 0.7! Then 
			y = PicJ.ClientRectangle.Width * 0.7!
		End If

		PicJ.Font = CFontSize(PicJ.Font, y)

		For i = 1 To gintObiHour
			j = X * (i - 1) + (X - y) / 2

			If Len(gstrHour(i)) > 1 Then
				xPos = 0
				GRPDrawstring(VB.Left(gstrHour(i), 2), g, PicJ.Font, PicJ.ForeColor, xPos, j)
			Else
				' Single-character labels are indented by half the font height.
				xPos = y / 2
				GRPDrawstring(VB.Left(gstrHour(i), 2), g, PicJ.Font, PicJ.ForeColor, xPos, j)
			End If
		Next i

	End Sub

	Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.DoubleClick
		Dim i, j, jj, dd, hh, kk, cc, tt, cnt As Short

		' Shows the band-number dialog for the clicked cell, with both selection values preset to
		' its current band.
		dd = pintKihon.orgnDH(ClickDD, ClickHH).oDD
		hh = pintKihon.orgnDH(ClickDD, ClickHH).oHH
		gintSelHH = gintobiNum(dd, hh)
		gintSelDD = gintobiNum(dd, hh)

		' Fixed cells (codes above 100) cannot be reassigned here.
		If pintKihon.iNM(ClickDD, ClickHH) > 100 Then
			MessageBox.Show(mdi2020.Instance, "固定の時間の設定済みです。ここでは変更できません", "確認")
			Exit Sub
		End If
        frmObiDayHourSet.ShowDialog()

		' Equal values after the dialog mean nothing changed.
		If gintSelDD = gintSelHH Then
			Exit Sub
		End If
		' Band 0 clears the cell, which is then drawn with no label.
		If gintSelHH = 0 Then
			pintKihon.iNM(ClickDD, ClickHH) = 0
			pintKihon.orgnDH(ClickDD, ClickHH).oDD = 0
			pintKihon.orgnDH(ClickDD, ClickHH).oHH = 0
		Else
			' A cell whose code was 0 becomes a normal band cell (code 1).
			If gintSelDD = 0 Then
				pintKihon.iNM(ClickDD, ClickHH) = 1
			End If

			For i = 1 To gintDay
				For j = 1 To gintHour
					If gintSelHH = gintobiNum(i, j) Then
						pintKihon.orgnDH(ClickDD, ClickHH).oDD = i
						pintKihon.orgnDH(ClickDD, ClickHH).oHH = j
						kk = 1
						Exit For
					End If
				Next j
				If kk = 1 Then Exit For
			Next i
		End If
		Call Picture1_Paint()

		' Cells with codes 1, 9, 17 or 57 are renumbered in day-then-period order from gintObiStart,
		' wrapping to 1 after gintObiMax.
		If Windows.Forms.DialogResult.Yes = MessageBox.Show(mdi2020.Instance, "帯の番号をスタート番号から振りなおしますか？", "確認", MessageBoxButtons.YesNo) Then
			ObiNum = gintObiStart
			For i = 1 To gintObiDay
				For j = 1 To gintObiHour
					Select Case pintKihon.iNM(i, j)
						Case 1, 9, 17, 57
							kk = 0
							For dd = 1 To gintDay
								For hh = 1 To gintHour
									If ObiNum = gintobiNum(dd, hh) Then
										pintKihon.orgnDH(i, j).oDD = dd
										pintKihon.orgnDH(i, j).oHH = hh
										kk = 1
										Exit For
									End If
								Next hh
								If kk = 1 Then Exit For
							Next dd
							If kk = 1 Then
								ObiNum = ObiNum + 1
                                If ObiNum > gintObiMax Then
                                    ObiNum = 1
                                End If
                            End If
                    End Select
				Next j
			Next i
			' Set only by this renumbering.
			updateFLG = 1
			Call Picture1_Paint()
		End If
		System.Windows.Forms.Application.DoEvents()
	End Sub
	Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim y As Single = eventArgs.Y

		' Cell from the pointer: with XOsize 120, X = 250 gives day 3.
		CatchDD = Int(X / XOsize) + 1
		CatchHH = Int(y / YOsize) + 1
		ClickDD = CatchDD
		ClickHH = CatchHH
		CatchFLG = -1
        Source = CType(eventSender, System.Windows.Forms.Control)
    End Sub
	Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim y As Single = eventArgs.Y

		On Error Resume Next

		If Button = 0 Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Else
			' Leaving the picture with a button held cancels the drag and releases mouse capture.
			If Not Picture1.ClientRectangle.Contains(eventArgs.X, eventArgs.Y) Then
				CatchDD = 0
				CatchHH = 0
				CatchFLG = 0
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				Picture1.Capture = False

			End If

			Dim dd As Short = Int(X / XOsize) + 1
			Dim hh As Short = Int(y / YOsize) + 1
			If CatchFLG < 0 Then
				CatchFLG = True
				System.Windows.Forms.Cursor.Current = CurBring
				System.Windows.Forms.Application.DoEvents()
			Else

			End If
		End If
	End Sub

	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim y As Single = eventArgs.Y
		On Error Resume Next

		Dim dd As Short = Int(X / XOsize) + 1
		Dim hh As Short = Int(y / YOsize) + 1

		' Releasing in the pressed cell is a click, not a drag, and leaves the grid unchanged.
		If dd = CatchDD And hh = CatchHH Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Source = Nothing
		Else
			ReleaseDD = dd
			ReleaseHH = hh
			ReleaseFLG = True
			If Not Source Is Nothing Then
				If Source.Name = "Picture1" Then
					subSwapKihon()
					Source = Nothing
				End If
			End If

			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			ReleaseDD = 0
			ReleaseHH = 0
			ReleaseFLG = 0

			Call Picture1_Paint()
			System.Windows.Forms.Application.DoEvents()
		End If

	End Sub
	''' <summary>
	''' Draws each cell as a coloured box with its label: fixed days in colour 62 with their
	''' gstrObiGL name, fixed cells in colour 6 with their gstrObiFL name, other cells in the colour
	''' of their code with their band number.
	''' </summary>
	Private Sub Picture1_Paint()
		Dim i, j, jj, k As Short
		Dim dd, hh, kk As Short
		Dim x, y As Single
		Dim LL As Short
		Dim BTitle As String
		' Font height starts at one row's height, is cut to a quarter of the box width when twice
		' it would exceed the box width, then capped at Ysize / 1.333.
		y = Picture1.ClientRectangle.Height / gintObiHour
		x = y
		If y * 2 > Xsize Then
			y = Xsize / 4
		End If
		If y > (Ysize / 1.333!) Then
			y = Ysize / 1.333!
		End If

		Picture1.Font = CFontSize(Picture1.Font, y)

		' Number of characters that fit in a box: Xsize 100 and font 20 give 5.5, rounded to 5.
		LL = Int((Xsize / y) + 0.5)

		On Error Resume Next

		ClsP(Picture1)

		Dim g As Graphics = Graphics.FromImage(Picture1.Image)

		For j = 1 To gintObiDay
			For i = 1 To gintObiHour
				dd = pintKihon.orgnDH(j, i).oDD
				hh = pintKihon.orgnDH(j, i).oHH
				Select Case (pintKihon.iNM(j, i))
					Case 111
						Call PRcaMaker(ClsO(62), g, XOsize * (j - 1) + XGsize, YOsize * (i - 1) + YGsize, Xsize, Ysize)
						BTitle = VB.Left((Trim$(gstrObiGL(dd))), LL)


                    Case 101
                        Call PRcaMaker(ClsO(6), g, XOsize * (j - 1) + XGsize, YOsize * (i - 1) + YGsize, Xsize, Ysize)
                        BTitle = VB.Left((Trim$(gstrObiFL(dd))), LL)

                    Case Else


                        Call PRcaMaker(ClsO(pintKihon.iNM(j, i)), g, XOsize * (j - 1) + XGsize, YOsize * (i - 1) + YGsize, Xsize, Ysize)

                        ' Three or more characters give the band prefix and the number
                        ' right-aligned in 3 characters; two or fewer show only the last two
                        ' digits.
                        Select Case LL
                            Case 4 To 7
                                BTitle = "帯" & VB.Right(New String(" ", 3) & CStr(gintobiNum(dd, hh)), 3)
                            Case 3
                                BTitle = "帯" & VB.Right(New String(" ", 3) & CStr(gintobiNum(dd, hh)), 3)
                            Case 0 To 2
                                BTitle = VB.Right(New String(" ", 3) & CStr(gintobiNum(dd, hh)), 2)
                            Case Else
                                BTitle = VB.Right(New String(" ", 3) & CStr(gintobiNum(dd, hh)), 3)
                        End Select
                        ' Cells with no original day or period show no label.
                        If dd = 0 Or hh = 0 Then
                            BTitle = ""
                        End If
                End Select
				Dim X1 As Single = XOsize * (j - 1) + XGsize
				Dim y1 As Single = YOsize * (i - 1) + YGsize
				Call GRPDrawstring(BTitle, g, Picture1.Font, Picture1.ForeColor, X1, y1)
			Next i
		Next j

		g.Dispose()
		Picture1.Refresh()
	End Sub


	Private Sub Picture1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.MouseLeave
		Source = Nothing
	End Sub

	''' <summary>
	''' Keeps the cell sizes matched to the picture, since all hit tests divide by XOsize and
	''' YOsize.
	''' </summary>
	Private Sub Picture1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.Resize
		Xsize = Picture1.ClientRectangle.Width / (gintObiDay + 1)
		XOsize = Picture1.ClientRectangle.Width / (gintObiDay)
		XGsize = (XOsize - Xsize) / 2

		Ysize = Picture1.ClientRectangle.Height / (gintObiHour + 1)
		YOsize = Picture1.ClientRectangle.Height / (gintObiHour)
		YGsize = (YOsize - Ysize) / 2

	End Sub
	Private Sub PicJ_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicJ.MouseLeave
		Source = Nothing
	End Sub
	Private Sub PicY_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseDown

		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim y As Single = eventArgs.Y

		' A day-column drag uses period 0, which subSwapKihon reads as a column swap.
		CatchDD = Int(X / XOsize) + 1
		CatchHH = 0
		CatchFLG = -1
        Source = CType(eventSender, System.Windows.Forms.Control)
    End Sub
	Private Sub PicY_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim y As Single = eventArgs.Y

		On Error Resume Next

		If Button = 0 Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
		Else
			Dim dd As Short = Int(X / XOsize) + 1
			Dim hh As Short = 0
			If CatchFLG < 0 Then
				CatchFLG = True
				System.Windows.Forms.Cursor.Current = CurBring
				System.Windows.Forms.Application.DoEvents()
			Else

			End If
		End If
	End Sub

	Private Sub PicY_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim y As Single = eventArgs.Y
		On Error Resume Next

		Dim dd As Short = Int(X / XOsize) + 1
		Dim hh As Short = 0

		' Dropping on the start column or outside the days cancels the drag.
		If (dd = CatchDD And hh = CatchHH) Or dd <= 0 Or dd > gintObiDay Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Source = Nothing
		Else
			ReleaseDD = dd
			ReleaseHH = hh
			ReleaseFLG = True

			If Not Source Is Nothing Then
				If Source.Name = "PicY" Then
					subSwapKihon()
					Source = Nothing
				End If
			End If

			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			ReleaseDD = 0
			ReleaseHH = 0
			ReleaseFLG = 0

			Call Picture1_Paint()
		End If

	End Sub
	''' <summary>
	''' Draws the day labels across the top, only when there are 1 to 12 days.
	''' </summary>
	Private Sub PicY_Paint()

		Dim i As Short
		Dim j, x, y As Single

		ClsP(PicY)

		Dim g As Graphics = Graphics.FromImage(PicY.Image)

		If gintObiDay <= 12 And gintObiDay > 0 Then
			x = PicY.Width / gintObiDay
			y = x
			' Font height is one column width, capped at height / 1.333.
			If x > PicY.Height / 1.333! Then
				x = PicY.Height / 1.333!
			End If

			PicY.Font = CFontSize(PicY.Font, x)

			Dim z As Single = 0
			' With a positive band flag and more than 99 slots in the full timetable, the font
			' shrinks to 60%.
			If gintOBIFLG > 0 Then
				If gintHour * gintObiDay > 99 Then
					PicY.Font = CFontSize(PicY.Font, x * 0.6)
					z = 0
				End If
			End If

			For i = 1 To gintObiDay
				j = y * (i - 1) + (y - x) * 0.5

				' Labels starting with a weekday character show only that character; others show
				' up to three.
				Select Case VB.Left(gstrDay(i), 1)
					Case "月", "火", "水", "木", "金", "土", "日"
						Call GRPDrawstring(VB.Left(gstrDay(i), 1), g, PicY.Font, PicY.ForeColor, j, z)
					Case Else
						Call GRPDrawstring(VB.Left(gstrDay(i), 3), g, PicY.Font, PicY.ForeColor, j, z)
				End Select
			Next i

		End If

		Exit Sub
	End Sub
    Private Sub PicY_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicY.MouseLeave
        Source = Nothing
    End Sub
End Class
