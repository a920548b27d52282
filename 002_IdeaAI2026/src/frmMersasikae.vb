' Lets the user rearrange the day-by-hour grid, then applies that rearrangement to every global
' schedule table. The form works on pintKihon, a copy of gintKihon in which each slot keeps a
' value and the slot it came from. Dragging on the hour header PicJ, the day header PicY or the
' grid Picture1 swaps whole hours, whole days or single slots, and a double click retargets one
' slot's origin. The global tables are written only when the form closes with OK or a Yes answer:
' subSwapALL then moves every JUGYO and Sentaku entry to the slot that now holds its origin, and
' remaps the Class_Renamed, Room, Lesson and Teach iOPT grids the same way. The mouse handlers
' share the Catch and Release fields, which are cleared after each drop.
Option Strict Off
Option Explicit On
Partial Public Class frmMersasikae
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' modeFLG is 0 to apply on close (OK), 1 when a slot was changed in the dialog so closing asks
	''' first, and 2 to discard. After that question it holds the DialogResult: 6 Yes or 7 No, and
	''' Cancel sets it back to 1.
	''' </summary>
	Dim modeFLG As Short '1=modeFLG 2=cancell ESCAPE OK
	''' <summary>
	''' Set to 1 when a double click changes a slot's origin.
	''' </summary>
	Dim updateFLG As Short 'Memo Set Flag 1=memoset
	Dim ActivRow As Short ' Activate Row SSPanel1(0) )
	
	''' <summary>
	''' Working copy of the base grid. iNM(D,H) is the value shown in slot D,H, and orgnDH(D,H) is
	''' the slot of gintKihon it came from. Swaps move both together, so each origin stays paired
	''' with its value; subSwapALL applies the layout from these two arrays.
	''' </summary>
	Dim pintKihon As tbl1416C
	Dim itteBAK As Short
	''' <summary>
	''' Slot grabbed on mouse down. CatchDD 0 means a whole hour row was grabbed from PicJ, and
	''' CatchHH 0 means a whole day column was grabbed from PicY; both 0 means nothing is held.
	''' </summary>
	Dim CatchDD As Short
	Dim CatchHH As Short
	''' <summary>
	''' -1 right after mouse down, 1 once the mouse has moved with a button held, 0 when idle.
	''' </summary>
	Dim CatchFLG As Short
	''' <summary>
	''' Copy of the last grid cell pressed. Drops and ClearDHF reset Catch but never these, so
	''' Picture1_DoubleClick still knows the cell.
	''' </summary>
	Dim ClickDD As Short
	Dim ClickHH As Short
	''' <summary>
	''' Drop target, filled just before subSwapKihon and reset after it; a 0 part plays the same
	''' row/column role as in Catch.
	''' </summary>
	Dim ReleaseDD As Short
	Dim ReleaseHH As Short
	Dim ReleaseFLG As Short
	''' <summary>
	''' Cell size inside Picture1: one (gintDay+1)th of the width and one (gintHour+1)th of the
	''' height.
	''' </summary>
	Dim Xsize, Ysize As Single
	''' <summary>
	''' Pitch of one column or row: width/gintDay and height/gintHour. Hit tests divide mouse
	''' coordinates by these.
	''' </summary>
	Dim XOsize, YOsize As Single
	''' <summary>
	''' Half the gap between pitch and cell size, used to centre each cell within its pitch.
	''' </summary>
	Dim XGsize, YGsize As Single
	
	''' <summary>
	''' Applies pintKihon to the global tables. It fills M* copies while reading positions and
	''' values from the untouched originals, so moving one entry never overwrites one still to be
	''' read; each table is written back only after it is rebuilt. FormClosing calls it after the
	''' sItte* routines and before sJSSETALL.
	''' </summary>
	Private Sub subSwapALL()
		
		MinitWork()
		
		Dim DDnum, msgstr As String
		Dim II, I, J, K, L, VW As Short
		Dim M, O, P, Q, R, S As Short
		Dim X, Y, Z As Short
		Dim NSNumber2 As Short
		Dim MaxJigen As Short
		Dim WORKmaxjigenSen As Short
		Dim Rentu As Short
		Dim HairetuNUM As Short
		Dim Count1 As Short
		Dim Count2 As Short
		Dim Count3 As Short
		Dim Count4 As Short

		'授業
		MaxJigen = gintJyugyo
		' First pass: clone each JUGYO list and wipe every placement. Count4 counts entries that
		' had neither day nor hour; numMAX is cut to that count, so the first Count4 entries stay
		' as blanks and each placed entry is appended again later. Example: with 5 entries and 2
		' unplaced, numMAX becomes 2, and the 3 placed entries return as 3..5.
		For X = 1 To MaxJigen
			MJUGYO(X) = JUGYO(X).Clones
			Count4 = 0
			WORKmaxjigenSen = MJUGYO(X).numMAX
			For Y = 1 To WORKmaxjigenSen
				If MJUGYO(X).intDnum(Y) = 0 And MJUGYO(X).intHnum(Y) = 0 Then Count4 = Count4 + 1
				MJUGYO(X).intDnum(Y) = 0
				MJUGYO(X).intHnum(Y) = 0
				' Entry Flg Add 86.5.22
				MJUGYO(X).intNKJH(Y).intHOPT = 0
				
				' Formmating Add 96.02.03
				MJUGYO(X).intNKJH(Y).intJnum = 0
				MJUGYO(X).intNKJH(Y).intKnum = 0
				
			Next 
			MJUGYO(X).numMAX = Count4
		Next 
		
		'選択
		MaxJigen = gintSJyugyo
		' Same reset for the Sentaku lists.
		For Y = 1 To MaxJigen
			MSentaku(Y) = Sentaku(Y).Clones
			Count4 = 0
			WORKmaxjigenSen = MSentaku(Y).numMAX
			For X = 1 To WORKmaxjigenSen
				If MSentaku(Y).intDnum(X) = 0 And MSentaku(Y).intHnum(X) = 0 Then Count4 = Count4 + 1
				MSentaku(Y).intDnum(X) = 0
				MSentaku(Y).intHnum(X) = 0
				' Entry Flg Add 86.5.22
				MSentaku(Y).intNKJH(X).intHOPT = 0
				
				' Formmating Add 96.02.03
				MSentaku(Y).intNKJH(X).intJnum = 0
				MSentaku(Y).intNKJH(X).intKnum = 0
				
			Next 
			MSentaku(Y).numMAX = Count4
		Next 
		
		' Walk the new grid day by day, hour by hour. VB evaluates a For bound once, so reusing
		' MaxJigen for the inner loops does not change this loop's bound. This visiting order
		' appends entries sorted by day and then hour, which the run detection below relies on.
		MaxJigen = gintDay
		For X = 1 To MaxJigen
			
			WORKmaxjigenSen = gintHour
			For Y = 1 To WORKmaxjigenSen
				' Slot values go straight to the global base grid; O,P is where this slot's
				' content came from.
				gintKihon.iNM(X, Y) = pintKihon.iNM(X, Y)
				O = pintKihon.orgnDH(X, Y).oDD
				P = pintKihon.orgnDH(X, Y).oHH
				
				MaxJigen = gintJyugyo
				For I = 1 To MaxJigen
					For Z = 1 To JUGYO(I).numMAX
						' An entry placed at origin O,P moves to the new slot X,Y; O>0 skips day-0
						' origins. Each slot is matched on its own, so if double-click edits gave
						' two slots the same origin, the entry is appended once for each.
						If ((O > 0 AndAlso JUGYO(I).intDnum(Z) = O) And JUGYO(I).intHnum(Z) = P) Then
							
							' Append. HOPT is copied from the old entry, Jnum and Knum start as
							' the new index, and character Z of CRLT(0).jFlg moves to the new
							' position so the flag string stays aligned with the entries.
							MJUGYO(I).numMAX = MJUGYO(I).numMAX + 1
							MJUGYO(I).intDnum(MJUGYO(I).numMAX) = X
							MJUGYO(I).intHnum(MJUGYO(I).numMAX) = Y
							' Entry Flg Add 86.5.22
							MJUGYO(I).intNKJH(MJUGYO(I).numMAX).intHOPT = JUGYO(I).intNKJH(Z).intHOPT
							
							' Formmating Add 96.02.03
							MJUGYO(I).intNKJH(MJUGYO(I).numMAX).intJnum = MJUGYO(I).numMAX
							MJUGYO(I).intNKJH(MJUGYO(I).numMAX).intKnum = MJUGYO(I).numMAX
							
							Mid(MJUGYO(I).CRLT(0).jFlg, MJUGYO(I).numMAX, 1) = Mid(JUGYO(I).CRLT(0).jFlg, Z, 1)
						End If
					Next Z
				Next I

				MaxJigen = gintSJyugyo
				For I = 1 To MaxJigen
					For Z = 1 To Sentaku(I).numMAX
						' Same matching for Sentaku, except the flag character is moved in every
						' CRLT row from 0 to intCRLTMAX.
						If ((O > 0 AndAlso Sentaku(I).intDnum(Z) = O) And Sentaku(I).intHnum(Z) = P) Then

							MSentaku(I).numMAX = MSentaku(I).numMAX + 1
							MSentaku(I).intDnum(MSentaku(I).numMAX) = X
							MSentaku(I).intHnum(MSentaku(I).numMAX) = Y
							' Entry Flg Add 86.5.22
							MSentaku(I).intNKJH(MSentaku(I).numMAX).intHOPT = Sentaku(I).intNKJH(Z).intHOPT

							' Formmating Add 96.02.03
							MSentaku(I).intNKJH(MSentaku(I).numMAX).intJnum = MSentaku(I).numMAX
							MSentaku(I).intNKJH(MSentaku(I).numMAX).intKnum = MSentaku(I).numMAX

							For II = 0 To MSentaku(I).intCRLTMAX
								Mid(MSentaku(I).CRLT(II).jFlg, MSentaku(I).numMAX, 1) = Mid(Sentaku(I).CRLT(II).jFlg, Z, 1)
							Next II

						End If
					Next Z
				Next I

			Next Y
			
		Next X

		' Second pass: relabel each JUGYO entry. A HOPT below 19 becomes 10, otherwise 20, and
		' blanks get their own index as Jnum/Knum. Neighbours then set the last digit: +1 when
		' only the next entry is the same day and the next hour, +2 when both neighbours fit, +3
		' when only the previous fits. Run members copy Jnum from the previous entry. Example:
		' entries 4,5,6 on day 1, hours 2,3,4 get HOPT 11,12,13 and Jnum 4,4,4.
		MaxJigen = gintJyugyo
		For X = 1 To MaxJigen
			
			WORKmaxjigenSen = MJUGYO(X).numMAX
			For Y = 1 To WORKmaxjigenSen
				If MJUGYO(X).intNKJH(Y).intHOPT < 19 Then
					MJUGYO(X).intNKJH(Y).intHOPT = 10
					
					' Formmating Add 96.02.03
					If MJUGYO(X).intNKJH(Y).intJnum = 0 Then MJUGYO(X).intNKJH(Y).intJnum = Y
					If MJUGYO(X).intNKJH(Y).intKnum = 0 Then MJUGYO(X).intNKJH(Y).intKnum = Y
				Else
					MJUGYO(X).intNKJH(Y).intHOPT = 20

					' Formmating Add 96.02.03

					If MJUGYO(X).intNKJH(Y).intJnum = 0 Then MJUGYO(X).intNKJH(Y).intJnum = Y
					If MJUGYO(X).intNKJH(Y).intKnum = 0 Then MJUGYO(X).intNKJH(Y).intKnum = Y
				End If

				' Only entries with a successor test the next one; the last entry falls to the
				' Else and checks only its predecessor.
				If Y < MJUGYO(X).numMAX Then
					If MJUGYO(X).intDnum(Y) = MJUGYO(X).intDnum(Y + 1) And MJUGYO(X).intHnum(Y) = (MJUGYO(X).intHnum(Y + 1) - 1) Then
						If Y > 1 And MJUGYO(X).intDnum(Y) = MJUGYO(X).intDnum(Y - 1) And MJUGYO(X).intHnum(Y) = (MJUGYO(X).intHnum(Y - 1) + 1) Then
							If MJUGYO(X).intNKJH(Y).intHOPT < 19 Then
								MJUGYO(X).intNKJH(Y).intHOPT = 12

								' Formmating Add 96.02.03
								MJUGYO(X).intNKJH(Y).intJnum = MJUGYO(X).intNKJH(Y - 1).intJnum
							Else
								MJUGYO(X).intNKJH(Y).intHOPT = 22

								' Formmating Add 96.02.03
								MJUGYO(X).intNKJH(Y).intJnum = MJUGYO(X).intNKJH(Y - 1).intJnum
							End If
						Else
							If MJUGYO(X).intNKJH(Y).intHOPT < 19 Then
								MJUGYO(X).intNKJH(Y).intHOPT = 11
							Else
								MJUGYO(X).intNKJH(Y).intHOPT = 21
							End If
						End If
					Else
						If Y > 1 And MJUGYO(X).intDnum(Y) = MJUGYO(X).intDnum(Y - 1) And MJUGYO(X).intHnum(Y) = (MJUGYO(X).intHnum(Y - 1) + 1) Then
							If MJUGYO(X).intNKJH(Y).intHOPT < 19 Then
								MJUGYO(X).intNKJH(Y).intHOPT = 13

								' Formmating Add 96.02.03
								MJUGYO(X).intNKJH(Y).intJnum = MJUGYO(X).intNKJH(Y - 1).intJnum
							Else
								MJUGYO(X).intNKJH(Y).intHOPT = 23

								' Formmating Add 96.02.03
								MJUGYO(X).intNKJH(Y).intJnum = MJUGYO(X).intNKJH(Y - 1).intJnum
							End If
						End If
					End If
				Else
					If Y > 1 And MJUGYO(X).intDnum(Y) = MJUGYO(X).intDnum(Y - 1) And MJUGYO(X).intHnum(Y) = (MJUGYO(X).intHnum(Y - 1) + 1) Then
						If MJUGYO(X).intNKJH(Y).intHOPT < 19 Then
							MJUGYO(X).intNKJH(Y).intHOPT = 13

							' Formmating Add 96.02.03
							MJUGYO(X).intNKJH(Y).intJnum = MJUGYO(X).intNKJH(Y - 1).intJnum
						Else
							MJUGYO(X).intNKJH(Y).intHOPT = 23

							' Formmating Add 96.02.03
							MJUGYO(X).intNKJH(Y).intJnum = MJUGYO(X).intNKJH(Y - 1).intJnum
						End If
					End If
				End If
				
			Next Y
			
			' The rebuilt list replaces the global JUGYO entry.
			JUGYO(X) = MJUGYO(X).Clones
		Next X
		
		' Same relabelling for Sentaku, with base 30/40 (threshold 39) and run codes 31–33 and
		' 41–43.
		MaxJigen = gintSJyugyo
		For Y = 1 To MaxJigen
			WORKmaxjigenSen = MSentaku(Y).numMAX
			For X = 1 To WORKmaxjigenSen
				If MSentaku(Y).intNKJH(X).intHOPT < 39 Then
					MSentaku(Y).intNKJH(X).intHOPT = 30

					' Formmating Add 96.02.03
					If MSentaku(Y).intNKJH(X).intJnum = 0 Then MSentaku(Y).intNKJH(X).intJnum = X
					If MSentaku(Y).intNKJH(X).intKnum = 0 Then MSentaku(Y).intNKJH(X).intKnum = X
				Else
					MSentaku(Y).intNKJH(X).intHOPT = 40

					' Formmating Add 96.02.03

					If MSentaku(Y).intNKJH(X).intJnum = 0 Then MSentaku(Y).intNKJH(X).intJnum = X
					If MSentaku(Y).intNKJH(X).intKnum = 0 Then MSentaku(Y).intNKJH(X).intKnum = X
				End If

				If X < MSentaku(Y).numMAX Then
					If MSentaku(Y).intDnum(X) = MSentaku(Y).intDnum(X + 1) And MSentaku(Y).intHnum(X) = (MSentaku(Y).intHnum(X + 1) - 1) Then
						If X > 1 And MSentaku(Y).intDnum(X) = MSentaku(Y).intDnum(X - 1) And MSentaku(Y).intHnum(X) = (MSentaku(Y).intHnum(X - 1) + 1) Then
							If MSentaku(Y).intNKJH(X).intHOPT < 39 Then
								MSentaku(Y).intNKJH(X).intHOPT = 32

								' Formmating Add 96.02.03
								MSentaku(Y).intNKJH(X).intJnum = MSentaku(Y).intNKJH(X - 1).intJnum
							Else
								MSentaku(Y).intNKJH(X).intHOPT = 42

								' Formmating Add 96.02.03
								MSentaku(Y).intNKJH(X).intJnum = MSentaku(Y).intNKJH(X - 1).intJnum
							End If
						Else
							If MSentaku(Y).intNKJH(X).intHOPT < 39 Then
								MSentaku(Y).intNKJH(X).intHOPT = 31
							Else
								MSentaku(Y).intNKJH(X).intHOPT = 41
							End If
						End If
					Else
						If X > 1 And MSentaku(Y).intDnum(X) = MSentaku(Y).intDnum(X - 1) And MSentaku(Y).intHnum(X) = (MSentaku(Y).intHnum(X - 1) + 1) Then
							If MSentaku(Y).intNKJH(X).intHOPT < 39 Then
								MSentaku(Y).intNKJH(X).intHOPT = 33

								' Formmating Add 96.02.03
								MSentaku(Y).intNKJH(X).intJnum = MSentaku(Y).intNKJH(X - 1).intJnum
							Else
								MSentaku(Y).intNKJH(X).intHOPT = 43

								' Formmating Add 96.02.03
								MSentaku(Y).intNKJH(X).intJnum = MSentaku(Y).intNKJH(X - 1).intJnum
							End If
						End If
					End If
				Else
					If X > 1 And MSentaku(Y).intDnum(X) = MSentaku(Y).intDnum(X - 1) And MSentaku(Y).intHnum(X) = (MSentaku(Y).intHnum(X - 1) + 1) Then
						If MSentaku(Y).intNKJH(X).intHOPT < 39 Then
							MSentaku(Y).intNKJH(X).intHOPT = 33

							' Formmating Add 96.02.03
							MSentaku(Y).intNKJH(X).intJnum = MSentaku(Y).intNKJH(X - 1).intJnum
						Else
							MSentaku(Y).intNKJH(X).intHOPT = 43

							' Formmating Add 96.02.03
							MSentaku(Y).intNKJH(X).intJnum = MSentaku(Y).intNKJH(X - 1).intJnum
						End If
					End If
				End If

			Next X
			Sentaku(Y) = MSentaku(Y).Clones
		Next Y
		
		'クラス
		For X = 1 To gintClass
			' New slot Y,Z of each Class_Renamed grid takes the value the original held at its
			' origin O,P. Reading from Class_Renamed while writing MClass keeps a swap from
			' reading a value already moved. Example: after days 1 and 2 are swapped,
			' new(1,h)=old(2,h) and new(2,h)=old(1,h).
			MClass(X) = Class_Renamed(X).Clones
			For Y = 1 To gintDay
				For Z = 1 To gintHour
					O = pintKihon.orgnDH(Y, Z).oDD
					P = pintKihon.orgnDH(Y, Z).oHH
					MClass(X).iOPT.iNM(Y, Z) = Class_Renamed(X).iOPT.iNM(O, P)
				Next Z
			Next Y
			Class_Renamed(X) = MClass(X).Clones
		Next X
		
		'教室
		For X = 1 To gintRoom
			' Same remap for Room.
			MRoom(X) = Room(X).Clones
			For Y = 1 To gintDay
				For Z = 1 To gintHour
					O = pintKihon.orgnDH(Y, Z).oDD
					P = pintKihon.orgnDH(Y, Z).oHH
					MRoom(X).iOPT.iNM(Y, Z) = Room(X).iOPT.iNM(O, P)
				Next Z
			Next Y
			Room(X) = MRoom(X).Clones
		Next X
		
		'科目
		For X = 1 To gintLesson
			' Same remap for Lesson.
			MLesson(X) = Lesson(X).Clones
			For Y = 1 To gintDay
				For Z = 1 To gintHour
					O = pintKihon.orgnDH(Y, Z).oDD
					P = pintKihon.orgnDH(Y, Z).oHH
					MLesson(X).iOPT.iNM(Y, Z) = Lesson(X).iOPT.iNM(O, P)
				Next Z
			Next Y
			Lesson(X) = MLesson(X).Clones
		Next X
		
		'教師
		For Z = 1 To gintTeach
			' Same remap for Teach; here X is the hour and Z the teacher.
			MTeach(Z) = Teach(Z).Clones
			For Y = 1 To gintDay
				For X = 1 To gintHour
					O = pintKihon.orgnDH(Y, X).oDD
					P = pintKihon.orgnDH(Y, X).oHH
					MTeach(Z).iOPT.iNM(Y, X) = Teach(Z).iOPT.iNM(O, P)
				Next X
			Next Y
			Teach(Z) = MTeach(Z).Clones
		Next Z
		
		' Leaves the Err object empty on return.
		Err.Clear()
	End Sub
	
	''' <summary>
	''' Swaps value and origin in pintKihon between the Catch and Release positions. Day 0 on both
	''' sides swaps a whole hour row across all days, hour 0 on both sides swaps a whole day column
	''' across all hours, and otherwise one slot is swapped. Example: Catch 0,2 and Release 0,5
	''' exchange hours 2 and 5 on every day.
	''' </summary>
	Private Sub subSwapKihon()
		
		Dim DDnum, msgstr As String
		Dim I, J, K, L, VW As Short
		Dim M, O, P, Q, R, S As Short
		Dim X, Y, Z As Short
		
		' Catch is 0,0 when a grab was cancelled before the drop; then nothing is swapped.
		If CatchDD = 0 And CatchHH = 0 Then Exit Sub
		
		If CatchDD = 0 And ReleaseDD = 0 Then
			For I = 1 To gintDay
				K = pintKihon.iNM(I, ReleaseHH)
				pintKihon.iNM(I, ReleaseHH) = pintKihon.iNM(I, CatchHH)
				pintKihon.iNM(I, CatchHH) = K
				J = pintKihon.orgnDH(I, ReleaseHH).oDD
				pintKihon.orgnDH(I, ReleaseHH).oDD = pintKihon.orgnDH(I, CatchHH).oDD
				pintKihon.orgnDH(I, CatchHH).oDD = J
				L = pintKihon.orgnDH(I, ReleaseHH).oHH
				pintKihon.orgnDH(I, ReleaseHH).oHH = pintKihon.orgnDH(I, CatchHH).oHH
				pintKihon.orgnDH(I, CatchHH).oHH = L
			Next I
		ElseIf CatchHH = 0 And ReleaseHH = 0 Then 
			For J = 1 To gintHour
				
				K = pintKihon.iNM(ReleaseDD, J)
				pintKihon.iNM(ReleaseDD, J) = pintKihon.iNM(CatchDD, J)
				pintKihon.iNM(CatchDD, J) = K
				I = pintKihon.orgnDH(ReleaseDD, J).oDD
				pintKihon.orgnDH(ReleaseDD, J).oDD = pintKihon.orgnDH(CatchDD, J).oDD
				pintKihon.orgnDH(CatchDD, J).oDD = I
				L = pintKihon.orgnDH(ReleaseDD, J).oHH
				pintKihon.orgnDH(ReleaseDD, J).oHH = pintKihon.orgnDH(CatchDD, J).oHH
				pintKihon.orgnDH(CatchDD, J).oHH = L
			Next J
		Else

			K = pintKihon.iNM(ReleaseDD, ReleaseHH)
			pintKihon.iNM(ReleaseDD, ReleaseHH) = pintKihon.iNM(CatchDD, CatchHH)
			pintKihon.iNM(CatchDD, CatchHH) = K
			I = pintKihon.orgnDH(ReleaseDD, ReleaseHH).oDD
			pintKihon.orgnDH(ReleaseDD, ReleaseHH).oDD = pintKihon.orgnDH(CatchDD, CatchHH).oDD
			pintKihon.orgnDH(CatchDD, CatchHH).oDD = I
			L = pintKihon.orgnDH(ReleaseDD, ReleaseHH).oHH
			pintKihon.orgnDH(ReleaseDD, ReleaseHH).oHH = pintKihon.orgnDH(CatchDD, CatchHH).oHH
			pintKihon.orgnDH(CatchDD, CatchHH).oHH = L
		End If

	End Sub

	''' <summary>
	''' The button is identified by its Tag, not by the sender object, so the Tags must stay 0, 1
	''' and 2. Help leaves the dialog open.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click, _Command1_2.Click
		Dim Index As Short = CShort(eventSender.Tag)
		Select Case Index

			Case 0
				modeFLG = 0
				Me.Close()
			Case 1 'HELP
				subHELPOpen("html/05113ypc.htm")
				System.Windows.Forms.Application.DoEvents()

			Case 2 ' Cancel
				modeFLG = 2

				Me.Close()
		End Select
	End Sub
	
	''' <summary>
	''' Starts with modeFLG 2, so a plain close discards. It copies gintKihon into pintKihon,
	''' including row and column 0, and gives every slot itself as origin. The form size is scaled
	''' by GSngSysFntHRatio.
	''' </summary>
	Private Sub frmsasikae_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim D, H As Short
		
		'frmsasikaeの初期設定

		pintKihon.Initialize()
		Me.Height = 343.3333333333333D / GSngSysFntHRatio
		Me.Width = 424 / GSngSysFntHRatio

		modeFLG = 2
		updateFLG = 0
		CatchFLG = 0
		ReleaseFLG = 0
		CatchHH = 0
		CatchDD = 0
		ReleaseHH = 0
		ReleaseDD = 0
		
		pintKihon.Initialize()
		For D = 0 To gintDay
			For H = 0 To gintHour
				pintKihon.iNM(D, H) = gintKihon.iNM(D, H)
				' Origine D/H Add 99.04.08
				pintKihon.orgnDH(D, H).oDD = D
				pintKihon.orgnDH(D, H).oHH = H
			Next H
		Next D
		
		
		' Example: a 700-wide picture with gintDay 6 gives a pitch of 116.7, a cell of 100 and a
		' margin of 8.3, so each cell sits centred in its column.
		Xsize = Picture1.ClientRectangle.Width / (gintDay + 1)
		XOsize = Picture1.ClientRectangle.Width / gintDay
		XGsize = (XOsize - Xsize) / 2
		Ysize = Picture1.ClientRectangle.Height / (gintHour + 1)
		YOsize = Picture1.ClientRectangle.Height / gintHour
		YGsize = (YOsize - Ysize) / 2
		
		' Paint once here; Picture1_Resize only recomputes sizes.
		Call Picture1_Paint(Picture1)
		Picture1.Refresh()
		
		Call PicJ_Paint()
		PicJ.Refresh()
		Call PicY_Paint()
		PicY.Refresh()
		
	End Sub
	
	''' <summary>
	''' With modeFLG 1 the user is asked first, and the DialogResult is stored in modeFLG. Cancel
	''' (2) keeps the form open and restores 1, so the next close asks again.
	''' </summary>
	Private Sub frmsasikae_FormClosing(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
		If modeFLG = 1 Then
			modeFLG = MessageBox.Show(mdi2020.Instance, "一括入替えを行いますか", "終了", MessageBoxButtons.YesNoCancel)
			If modeFLG = 2 Then
				e.Cancel = True
				modeFLG = 1
				Exit Sub
			End If
		End If
		
		' 2 (discard) and 7 (No) return at once, skipping the final repaint; 0 (OK) and 6 (Yes)
		' apply the rearrangement.
		Select Case modeFLG
			Case 2
				Exit Sub
			Case 7
				Exit Sub
			Case 0, 6

				' The counters and update flag change, and the sItte* routines run, before
				' subSwapALL touches the tables.
				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1

				gintUpdateFlg = 1

				sItteK()
				sItteO()
				sItteS(0)
				sItteJ(0)
				sItteC(0)
				sItteR(0)
				sItteL(0)
				sItteT(0)


				Call subSwapALL()

				gintUpdateFlg = 1

				' After the swap, the file name is cleared and a report line is set.
				gstrMDataFileName = ""
				gstrReport = "一括入替えを行いました"

				MessageBox.Show(mdi2020.Instance, "一括入替え処理を終了しました。授業を入替えた結果、授業が連続した部分は連続授業となっています", "入替え終了")

				' Rebuild and repaint from the new tables, then show the auto report.
				Call sJSSETALL(False)
				Call sJSSETNOKORI()

				Call sfrmPaintALL()
				frmAutoReport.Instance.Show()
				frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
		End Select


		' Reached only for 0 and 6, since the other cases return first, so sfrmPaintALL runs again
		' after the report is shown.
		Call sfrmPaintALL()
	End Sub
	'UPGRADE_ISSUE: PictureBox イベント PicJ.DragDrop は、クラスの TabIndex と互換性を持つためのサポートされていない方法を使用します。 詳細については、'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="CA052FE2-132B-4FDC-A85F-226DA0028970"' をクリックしてください。
	Private Sub PicJ_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
		
		Dim I As Short
		
		' Hour row under the drop; day 0 marks a whole-row drop. Only a drag that started on PicJ
		' swaps, and the state is cleared either way.
		I = Int(Y / YOsize) + 1
		ReleaseDD = 0
		ReleaseHH = I
		ReleaseFLG = 1
		
		If Source.Name = "PicJ" Then
			Call subSwapKihon()
		End If
		
		CatchDD = 0
		CatchHH = 0
		CatchFLG = 0
		
		ReleaseDD = 0
		ReleaseHH = 0
		ReleaseFLG = 0
		
		Call Picture1_Paint(Picture1)
		Picture1.Refresh()
		Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub PicJ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseDown
		
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		CatchDD = 0
		' Int(Y/YOsize)+1 gives the hour: with YOsize 50, Y=120 gives hour 3. Day 0 marks a row
		' grab, and CatchFLG -1 waits for movement.
		CatchHH = Int(Y / YOsize) + 1
		CatchFLG = -1
	End Sub
	
	Private Sub PicJ_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseMove
		
		' MouseButtons.Left is &H100000, so Button is 1 for left, 2 for right and 0 when no button
		' is held.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		On Error GoTo 0

		' With no button held, any pending grab is dropped, so a later MouseUp finds Catch at 0,0
		' and subSwapKihon does nothing.
		If Button = 0 Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Exit Sub
		End If
		
		Dim DropDD, DropHH As Short
		DropDD = 0
		DropHH = Int(Y / YOsize) + 1
		
		' The first move with a button held turns the press into a drag and shows the drag cursor;
		' later moves change nothing.
		If CatchFLG < 0 Then
			CatchFLG = 1
			Windows.Forms.Cursor.current = FandS.CurBring
		Else
		End If
		Exit Sub
		
eventExitSub: 
		
	End Sub
	
	Private Sub PicJ_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseUp
		
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		On Error GoTo 0
		Dim DropDD, DropHH As Short
		
		DropDD = 0
		DropHH = Int(Y / YOsize) + 1
		
		' Swap only when the drop row differs from the grabbed row and lies within 1..gintHour. A
		' drop above the header has a negative Y, giving an hour of 0 or less, which is rejected.
		If (DropDD <> CatchDD Or DropHH <> CatchHH) And DropHH >= 1 And DropHH <= gintHour Then
		Else
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Exit Sub
		End If
		
		ReleaseDD = DropDD
		ReleaseHH = DropHH
		ReleaseFLG = 1
		
		Call subSwapKihon()
		
		' Resets Catch, Release and the cursor for the next drag.
		Call ClearDHF()
		
		Call Picture1_Paint(Picture1)
		Windows.Forms.Application.DoEvents()
		Exit Sub
		
eventExitSub: 
		
	End Sub
	
	''' <summary>
	''' Draws the hour labels down PicJ, one per row of height PicJ.Height/gintHour; nothing is
	''' drawn at 17 hours or more. The font height is the row height, capped at half the picture
	''' width.
	''' </summary>
	Private Sub PicJ_Paint()
		
		Dim i As Short
		Dim Xs As Single
		Dim Ys, YGs, pptr, Xptr As Single
		
		If gintHour >= 17 Then Exit Sub

		Call ClsP(PicJ)
		
		Dim Pes As System.Drawing.Graphics
		Pes = Graphics.FromImage(PicJ.Image)
		Pes.InterpolationMode = Drawing2D.InterpolationMode.Low
		
		Ys = (PicJ.Height / gintHour)
		
		YGs = Ys
		If YGs > PicJ.Width / 2 Then YGs = PicJ.Width / 2
		
		PicJ.Font = CFontSize(PicJ.Font, YGs)
		
		Dim k As Single
		For i = 1 To gintHour
			' k is the row top plus half a row minus the font height. With Ys 40 and YGs 20, the
			' first label starts at 0 and the second at 40.
			k = Ys * (i - 1) + ((Ys / 2) - YGs)
			If Len(gstrHour(i)) > 1 And (Xptr > 10) Then
				Xptr = 0
				Call GRPDrawstring(Strings.Left(gstrHour(i), 1), Pes, PicJ.Font, PicJ.ForeColor, Xptr, k)
				Xptr = 0
				Call GRPDrawstring(Mid(gstrHour(i), 2, 1), Pes, PicJ.Font, PicJ.ForeColor, Xptr, k)
			Else
				Xptr = 0
				Call GRPDrawstring(Strings.Left(gstrHour(i), 1), Pes, PicJ.Font, PicJ.ForeColor, Xptr, k)
			End If

		Next i
		
	End Sub
	
	''' <summary>
	''' Opens frmMerDayHourSet with the pressed cell's current origin in gintSelDD/gintSelHH and
	''' reads the choice back from the same globals. If it changed, the slot takes that origin and
	''' the value gintKihon holds there, and modeFLG 1 makes closing ask first; drags do not change
	''' modeFLG. Several slots can end up sharing one origin this way.
	''' </summary>
	Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.DoubleClick
		gintSelDD = pintKihon.orgnDH(ClickDD, ClickHH).oDD
		gintSelHH = pintKihon.orgnDH(ClickDD, ClickHH).oHH
		frmMerDayHourSet.ShowDialog()
		If gintSelDD <> pintKihon.orgnDH(ClickDD, ClickHH).oDD Or gintSelHH <> pintKihon.orgnDH(ClickDD, ClickHH).oHH Then
			pintKihon.orgnDH(ClickDD, ClickHH).oDD = gintSelDD
			pintKihon.orgnDH(ClickDD, ClickHH).oHH = gintSelHH
			pintKihon.iNM(ClickDD, ClickHH) = gintKihon.iNM(gintSelDD, gintSelHH)
			modeFLG = 1
			updateFLG = 1
		End If

		Call Picture1_Paint(Picture1)
		Picture1.Refresh()
	End Sub
	
	'UPGRADE_ISSUE: PictureBox イベント Picture1.DragDrop は、クラスの TabIndex と互換性を持つためのサポートされていない方法を使用します。 詳細については、'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="CA052FE2-132B-4FDC-A85F-226DA0028970"' をクリックしてください。
	Private Sub Picture1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
		
		Dim D, H As Short
		
		
		' Cell under the drop. Dropping on the grabbed cell just cancels; otherwise a drag from
		' Picture1 swaps the two slots.
		D = Int(X / XOsize) + 1
		H = Int(Y / YOsize) + 1
		
		If D = CatchDD And H = CatchHH Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Exit Sub
		End If
		ReleaseDD = D
		ReleaseHH = H
		ReleaseFLG = 1
		
		If Source.Name = "Picture1" Then
			Call subSwapKihon()
		End If
		
		CatchDD = 0
		CatchHH = 0
		CatchFLG = 0

		ReleaseDD = 0
		ReleaseHH = 0
		ReleaseFLG = 0

		Call Picture1_Paint(Picture1)
		Picture1.Refresh()
		Windows.Forms.Application.DoEvents()
	End Sub

	Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		Cursor.Current = FandS.CurBring
		' The pressed cell is recorded both as the grab and as ClickDD/ClickHH. Example: with
		' XOsize 116.7, X=250 gives day Int(2.14)+1 = 3.
		CatchDD = Int(X / XOsize) + 1
		CatchHH = Int(Y / YOsize) + 1
		ClickDD = CatchDD
		ClickHH = CatchHH
		CatchFLG = -1
	End Sub
	
	Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
		
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		
		On Error GoTo 0
		

		' No button held: cancel the grab and restore the cursor.
		If Button = 0 Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Me.cursor = Windows.Forms.Cursors.Default
			Exit Sub
GoTo0: 
		Else
			' Leaving the picture with a button held cancels the grab and releases mouse capture,
			' so the later MouseUp finds Catch at 0,0 and subSwapKihon does nothing. CatchFLG is
			' then 0, so the check below leaves it at 0.
			If Picture1.ClientRectangle.Contains(eventArgs.X, eventArgs.Y) = False Then
				CatchDD = 0
				CatchHH = 0
				CatchFLG = 0
				Windows.Forms.Cursor.current = Windows.Forms.Cursors.Default
				'UPGRADE_WARNING: Picture1.Capture は新しい動作がある新規のプロパティに拡張されました。 詳細については、'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE26-4A38BCD1CB7B"' をクリックしてください。
				Picture1.Capture = False
			End If
			Dim DropDD, DropHH As Short
			Windows.Forms.Cursor.current = FandS.CurBring
			If CatchFLG < 0 Then
				CatchFLG = 1
			Else
			End If
		End If
		Exit Sub
		
eventExitSub: 
		Exit Sub
	End Sub
	
	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
		
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		On Error GoTo 0
		Dim DropDD, DropHH As Short
		
		DropDD = Int(X / XOsize) + 1
		DropHH = Int(Y / YOsize) + 1
		
		' Releasing on the pressed cell (a plain click) cancels; releasing anywhere else swaps the
		' two cells.
		If DropDD = CatchDD And DropHH = CatchHH Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Me.cursor = Windows.Forms.Cursors.Default
			Exit Sub
		Else
			ReleaseDD = DropDD
			ReleaseHH = DropHH
			ReleaseFLG = 1

			Call subSwapKihon()
		End If
		
		' Repaint first, then clear Catch and Release for the next drag.
		Call Picture1_Paint(Picture1)
		Picture1.Refresh()
		CatchDD = 0
		CatchHH = 0
		CatchFLG = 0
		
		ReleaseDD = 0
		ReleaseHH = 0
		ReleaseFLG = 0
		
		Windows.Forms.Application.DoEvents()
		Exit Sub
		
eventExitSub: 
		
	End Sub
	
	''' <summary>
	''' Redraws every cell from pintKihon. First a box is drawn for each slot via PRcaMaker with
	''' ClsO of its value, then a label naming the day and hour the slot came from, so moved slots
	''' show their origin.
	''' </summary>
	Private Sub Picture1_Paint(ByVal eventSender As System.Object)
		Dim I, J, K, L As Short

		Dim PicF As Single
		Dim PicS, PicSx, PicSy As Single ' PicSx Add 99.04.15
		Dim px, ptr5, ptr1, ptr2, ptr3 As Single

		Dim SelectName, SNAME As String
		Dim Xcount As Short

		' The font height is half a row, but no more than a quarter of the cell width.
		PicSy = Picture1.ClientRectangle.Height / gintHour / 2
		PicS = PicSy

		If PicSy * 2 > Xsize / 2 Then PicSy = Xsize / 4 ' PicSx なしに変更 99.04.15
		Picture1.Font = CFontSize(Picture1.Font, PicSy) ' PicSx なしに変更 99.04.15

		' Xcount chooses how many characters of the day and hour names fit. Example: Xsize 100 and
		' PicSy 10 give Int(0.5+0.5)=1, one letter of each; Xsize 280 and PicSy 5 give
		' Int(2.8+0.5)=3.
		Xcount = Int(Xsize / 20 / PicSy + 0.5)
		Call ClsP(Picture1)

		Dim pe As Graphics
		pe = Graphics.FromImage(Picture1.Image)
		pe.InterpolationMode = Drawing2D.InterpolationMode.Low
		For I = 1 To gintDay
			For J = 1 To gintHour
				Call PRcaMaker(ClsO(pintKihon.iNM(I, J)), pe, XOsize * (I - 1) + XGsize, YOsize * (J - 1) + YGsize, Xsize, Ysize)
			Next J
		Next I

		'  日時のセット
		For I = 1 To gintDay
			For J = 1 To gintHour

				K = pintKihon.orgnDH(I, J).oDD
				L = pintKihon.orgnDH(I, J).oHH

				Select Case Xcount
					Case 7
						SNAME = " " & Strings.Left(gstrDay(K), 3) & " " & Strings.Left(gstrHour(L), 2)
					Case 6
						SNAME = " " & Strings.Left(gstrDay(K), 2) & " " & Strings.Left(gstrHour(L), 2)
					Case 5
						SNAME = " " & Strings.Left(gstrDay(K), 2) & Strings.Left(gstrHour(L), 2)
					Case 4
						SNAME = Strings.Left(gstrDay(K), 2) & Strings.Left(gstrHour(L), 2)
					Case 3
						SNAME = " " & Strings.Left(gstrDay(K), 1) & Strings.Left(gstrHour(L), 1)
					Case 2, 1, 0
						SNAME = Strings.Left(gstrDay(K), 1) & Strings.Left(gstrHour(L), 1)
					Case Else
						SNAME = Strings.Left(gstrDay(K), 1) & Strings.Left(gstrHour(L), 1)
				End Select


				Call GRPDrawstring(SNAME, pe, Picture1.Font, Picture1.ForeColor, XOsize * (I - 1) + XGsize, YOsize * (J - 1) + YGsize)

			Next J

		Next I


		pe.Dispose()
	End Sub
	
	''' <summary>
	''' Keeps the cell metrics in step with Picture1's size, since hit tests and painting both read
	''' them; it does not repaint.
	''' </summary>
	Private Sub Picture1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.Resize
		Xsize = Picture1.ClientRectangle.Width / (gintDay + 1)
		XOsize = Picture1.ClientRectangle.Width / gintDay
		XGsize = (XOsize - Xsize) / 2
		Ysize = Picture1.ClientRectangle.Height / (gintHour + 1)
		YOsize = Picture1.ClientRectangle.Height / gintHour
		YGsize = (YOsize - Ysize) / 2
	End Sub
	
	'UPGRADE_ISSUE: PictureBox イベント PicY.DragDrop は、クラスの TabIndex と互換性を持つためのサポートされていない方法を使用します。 詳細については、'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="CA052FE2-132B-4FDC-A85F-226DA0028970"' をクリックしてください。
	Private Sub PicY_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
		
		Dim D As Short
		
		' Day column under the drop; hour 0 marks a whole-column drop. Only a drag from PicY
		' swaps.
		D = Int(X / XOsize) + 1
		ReleaseDD = D
		ReleaseHH = 0
		ReleaseFLG = 1
		
		If Source.Name = "PicY" Then
			Call subSwapKihon()
		End If
		
		Call ClearDHF()
		
		Call Picture1_Paint(Picture1)
		Picture1.Refresh()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub PicY_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseDown
		
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		' The day column comes from X using Picture1's column pitch, so header and grid columns
		' line up only while both pictures have the same width.
		CatchDD = Int(X / XOsize) + 1
		CatchHH = 0
		CatchFLG = -1
	End Sub
	
	Private Sub PicY_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseMove
		
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		On Error GoTo 0
		If Button = 0 Then
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Exit Sub
		End If
		
		Dim DropDD, DropHH As Short
		
		DropDD = Int(X / XOsize) + 1
		DropHH = 0
		
		If CatchFLG < 0 Then
			CatchFLG = 1
			Windows.Forms.Cursor.current = FandS.CurBring
		Else
		End If
		Exit Sub
		
eventExitSub: 
		
	End Sub
	
	Private Sub PicY_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseUp
		
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		On Error GoTo 0
		Dim DropDD, DropHH As Short
		
		DropDD = Int(X / XOsize) + 1
		DropHH = 0
		
		' Swap only for a different day inside 1..gintDay.
		If (DropDD <> CatchDD Or DropHH <> CatchHH) And DropDD >= 1 And DropDD <= gintDay Then
		Else
			CatchDD = 0
			CatchHH = 0
			CatchFLG = 0
			Exit Sub
		End If
		
		ReleaseDD = DropDD
		ReleaseHH = DropHH
		ReleaseFLG = 1
		
		Call subSwapKihon()
		
		Call ClearDHF()
		
		Call Picture1_Paint(Picture1)
		Windows.Forms.Application.DoEvents()
		Exit Sub
		
eventExitSub: 
	End Sub
	
	''' <summary>
	''' Draws the first letter of each day name across PicY. It is skipped when gintDay is 0, which
	''' would divide by zero. The font height is the column width, capped at the picture height,
	''' divided by 1.3.
	''' </summary>
	Private Sub PicY_Paint()
		
		Dim i As Short
		Dim Xs As Single
		Dim Ys, YGs As Single
		
		Call ClsP(PicY)

		Dim Pes As Graphics
		Pes = Graphics.FromImage(PicY.Image)
		Pes.InterpolationMode = Drawing2D.InterpolationMode.Low

		If gintDay > 0 Then

			Xs = PicY.ClientRectangle.Width / gintDay
			YGs = Xs
			If Xs > PicY.ClientRectangle.Height Then Xs = PicY.ClientRectangle.Height
			PicY.Font = CFontSize(PicY.Font, Xs / 1.3)
			
			For i = 1 To gintDay
				' x is the column start plus half a column minus the capped width: with YGs 100
				' and Xs 30, column 1 starts at 20.
				Call GRPDrawstring(Strings.Left(gstrDay(i), 1), Pes, PicY.Font, PicY.ForeColor, (YGs * (i - 1) + ((YGs / 2) - Xs)), 0)
			Next i
		End If
		
	End Sub
	
	''' <summary>
	''' Ends any drag: Catch and Release go back to 0 and the cursor to the default.
	''' </summary>
	Private Sub ClearDHF()
		
		CatchDD = 0
		CatchHH = 0
		CatchFLG = 0
		
		ReleaseDD = 0
		ReleaseHH = 0
		ReleaseFLG = 0
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub

	Private Sub PicJ_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicJ.MouseLeave
		' Restores the cursor set during a PicJ drag once the pointer leaves the header.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
End Class
