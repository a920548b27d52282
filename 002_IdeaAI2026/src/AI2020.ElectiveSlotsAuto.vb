' Marks, for one day iDD, every starting period at which a block of jLen periods of the group
' entry Sentaku(SS), part jnum, cannot be placed, by setting RType to -1 in the per-period array
' INM(iDD), or sets Canremove to 1 when placement would need an existing entry moved. Each period
' Koma is first tested period by period against the base calendar and the current lesson, class,
' teacher and room occupancy. It then goes through optional rules switched on by global flags,
' per-day overrides and teacher, room and lesson options. A failed test jumps to NextKoma, leaving
' that start marked. Rules that rule out the whole day mark every period and leave the Sub at
' once.
Option Strict Off
Option Explicit On
Partial Module AI2020

	''' <summary>
	''' Reads wkJCC as class indices, wkJTT as teacher indices, wkJLL as lesson indices and wkJRR as
	''' room indices for the block. The only results are the RType, Canremove and Bol63 values
	''' written into INM(iDD), plus whatever the helpers it calls change; TenaTeian supplies only
	''' intNum and intSJ to the day-run helper.
	''' </summary>
	<System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
	Friend Sub FCSTHR2020AutoNext(ByVal TenaTeian As TENAOSI.tblTEIAN, ByVal iDD As Integer, ByVal jLen As Integer,
								 ByRef INM As INMSet()(), ByVal SS As Integer, ByVal jnum As Short, ByVal knum As Short,
								 ByVal wkJCC() As Integer, ByVal wkJRR() As Integer, ByVal wkJLL() As Integer, ByVal wkJTT() As Integer
								 )

		Dim wkLL As Integer
		Dim wkINum As Integer
		Dim INMLL As Define2.TblNKJH
		Dim Koma As Integer
		Dim iK As Integer
		Dim wkJ As Integer
		Dim ssNaka As Integer
		Dim wkJNum As Short
		Dim wkC2 As Integer
		Dim jp As Integer
		Dim m As Integer
		Dim wkHH As Integer
		Dim wkDD As Integer
		Dim wkJLL2 As Integer
		Dim SumCount As Integer
		Dim Koma2 As Integer
		Dim wkJUGYOU As Integer
		Dim wkOPT As Integer
		Dim SumNo As Integer
		Dim wkROPT As Integer
		' The group entry for SS, read once and shared by every test below; its dictionaries are
		' keyed by part number.
		Dim wkSentaku As Define2.TblAllJYUGYO = Sentaku(SS)
		' With intSpecialP equal to 1, several tests only reject when the conflict falls on the
		' block's first period (wkJ = Koma), and some occupied cells become removable instead of
		' blocking.
		Dim CON As Integer = wkSentaku.intSpecialP
		Dim wkOPTREN As Integer
		Dim wkOPTRENBRK As Integer
		' These flags make the day-run, afternoon and same-lesson tests run at most once per call,
		' even though they sit inside the period loop.
		Dim SPflgC2 As Boolean = False
		Dim SPflgC3 As Boolean = False
		Dim SPflgC1 As Boolean = False
		Dim Koma1 As Integer
		Dim wkNKJH As Define2.TblNKJH
		Dim JyugyoARR1() As Integer
		Dim JRRARR1() As Integer
		Dim JLLARR1() As Integer
		Dim JTTARR1() As Integer
		' An array is a reference type, so wkINM and INM(iDD) name the same array; marks written
		' through either one are seen by the caller and by later iterations.
		Dim wkINM() As INMSet = INM(iDD)
		Dim hs As HashSet(Of Integer)
		' Counts how many periods have run the ABC test; once it reaches jLen the test stops
		' running.
		Dim wkABCcnt As Integer = 0
		' Lives for the whole call, so TeachOPTMAX_Check runs at most once per teacher, not once
		' per start period.
		Dim dcNoOK As New HashSet(Of Integer)
		Dim JOPT_NoCountOrnotCount As Integer
		Dim wkTCLSRen As Boolean = False
		Dim wkSameGakunen As Boolean = False
		Dim wkSameSchoolREN As Boolean = False
		' Room-based school and grade rules further down apply only when intRoomOpt is positive.
		Dim OPTMenjo As Integer = wkSentaku.intRoomOpt
		Dim JLLARR2() As Integer
		Dim JCCARR2() As Integer

		' Each per-day setting below is taken from CLOPT_DAYS_ONOFF only when day options are
		' switched on and the day has an entry; otherwise the global value is used.
		Dim DICOPT_NO_OPTREN_Data As Integer
		If Gint_OPT_DAYS_ONOFF <> 0 AndAlso CLOPT_DAYS_ONOFF.DIC_OPT_OPTREN_ONOFF.TryGetValue(iDD, DICOPT_NO_OPTREN_Data) Then
		Else
			DICOPT_NO_OPTREN_Data = gintOPTREN
		End If

		Dim DICOPT_NO_OPTMAX_Data As Integer
		If Gint_OPT_DAYS_ONOFF <> 0 AndAlso CLOPT_DAYS_ONOFF.DIC_OPT_OPTMAX_ONOFF.TryGetValue(iDD, DICOPT_NO_OPTMAX_Data) Then
		Else
			DICOPT_NO_OPTMAX_Data = gintOPTMAX
		End If

		Dim DICOPT1JKN_Data As Integer
		If Gint_OPT_DAYS_ONOFF <> 0 AndAlso CLOPT_DAYS_ONOFF.DIC_OPT_OPT1JKN_ONOFF.TryGetValue(iDD, DICOPT1JKN_Data) Then
		Else
			' The value -1 stands for "no per-day entry"; the checks that read DICOPT1JKN_Data,
			' DIC_OPT_OPTTCLSRen_Data and DIC_OPT_OPTNoTndm_Data run only while it is still -1.
			DICOPT1JKN_Data = -1
		End If

		Dim DIC_OPT_OPTTCLSRen_Data As Integer
		If Gint_OPT_DAYS_ONOFF <> 0 AndAlso CLOPT_DAYS_ONOFF.DIC_OPT_OPTTCLSRen_ONOFF.TryGetValue(iDD, DIC_OPT_OPTTCLSRen_Data) Then
		Else
			DIC_OPT_OPTTCLSRen_Data = -1
		End If

		Dim DIC_OPT_OPTNoTndm_Data As Integer
		If Gint_OPT_DAYS_ONOFF <> 0 AndAlso CLOPT_DAYS_ONOFF.DIC_OPT_OPTNoTndm_ONOFF.TryGetValue(iDD, DIC_OPT_OPTNoTndm_Data) Then
		Else
			DIC_OPT_OPTNoTndm_Data = -1
		End If

		' GintNoOverHiruyasumi 0: a block may cross the lunch break
		'                      1: a block may not cross the lunch break
		If GintNoOverHiruyasumi > 0 Then
			' Periods 1..gintHiruyasumi form the morning. Starting periods whose block would run
			' past its end are marked; for example, with gintHiruyasumi = 4 and jLen = 2, only iK
			' = 4 gives 2 + 4 - 1 = 5 > 4, so period 4 is ruled out.
			If gintHiruyasumi > 0 Then
				If jLen > 1 Then
					If jLen <= gintHiruyasumi OrElse Not (jLen > gintHour - gintHiruyasumi) Then
						For iK = 1 To gintHiruyasumi
							If jLen + iK - 1 > gintHiruyasumi Then
								wkINM(iK).RType = -1
							End If
						Next
					End If
				End If
			End If
		End If

		' Main loop over starting periods. A period already marked, whether by the lunch rule or
		' by a call made earlier, is skipped and never unmarked.
		For Koma = 1 To gintHour
			If wkINM(Koma).RType = -1 Then
				Continue For
			End If

			' The first period after the block, shifted by jnum - knum; with Koma = 3, jLen = 2
			' and jnum = knum it is 5. Later neighbour tests read this period.
			Koma1 = Koma + jLen + jnum - knum

			' Per-period tests across the block's span; wkJ is the absolute period and jnum + iK -
			' 1 is the part key used for the group dictionaries.
			For iK = 1 To jLen
				wkJ = Koma + iK - 1
				' A block that would run past the last period of the day cannot start here.
				If wkJ > gintHour Then
					wkINM(Koma).RType = -1
					GoTo NextKoma
				End If

				' A base calendar value of 0, 17 or 57 makes a period unusable. When CON is 1,
				' only the block's first period has to be usable.
				If Not (gintKihon.iNM(iDD, wkJ) <> 0 AndAlso gintKihon.iNM(iDD, wkJ) <> 17) OrElse gintKihon.iNM(iDD, wkJ) = 57 Then
					If CON <> 1 OrElse wkJ = Koma Then
						wkINM(Koma).RType = -1
						GoTo NextKoma
					End If
				End If

				' The lesson, class, teacher and room tests for this period run only when all four
				' group dictionaries hold the part key; if any lookup fails, the period passes
				' with no resource test.
				If jnum + iK - 2 > -1 AndAlso
					wkSentaku.KCCdict.TryGetValue(CShort(jnum + iK - 1), JyugyoARR1) AndAlso
					wkSentaku.KRRdict.TryGetValue(CShort(jnum + iK - 1), JRRARR1) AndAlso
					wkSentaku.KLLdict.TryGetValue(CShort(jnum + iK - 1), JLLARR1) AndAlso
					wkSentaku.KTTdict.TryGetValue(CShort(jnum + iK - 1), JTTARR1) Then

					' Lesson options above 89 block the period, but only where the base calendar
					' marks it usable.
					If gintKihon.iNM(iDD, wkJ) <> 0 AndAlso gintKihon.iNM(iDD, wkJ) <> 17 AndAlso Not (gintKihon.iNM(iDD, wkJ) = 57) Then
						For Each wkLesson As Integer In JLLARR1
							If Lesson(wkLesson).iOPT.iNM(iDD, wkJ) > 89 Then
								wkINM(Koma).RType = -1
								GoTo NextKoma
							End If
						Next
					End If

					' A class option of 0 blocks the period, following the same CON rule as the
					' base calendar test. Only the first entry of an occupied class cell,
					' IntNKJH_AR(1), is examined.
					For Each wkCls As Integer In JyugyoARR1
						If Class_Renamed(wkCls).iOPT.iNM(iDD, wkJ) = 0 AndAlso (CON <> 1 OrElse wkJ = Koma) Then
							wkINM(Koma).RType = -1
							GoTo NextKoma
						End If
						If Not (InClass2020(wkCls).DDHH(iDD)(wkJ).IntNumZero < 1) Then
							Select Case InClass2020(wkCls).DDHH(iDD)(wkJ).IntNKJH_AR(1).intHOPT
								Case 20, 21, 22, 23, 40, 41, 42, 43
									' Entries with these codes block the period, unless CON is 1
									' and HOPTsafeRoom(20, 1) reports the cell can be shared.
									If CON <> 1 OrElse Not InClass2020(wkCls).DDHH(iDD)(wkJ).HOPTsafeRoom(20, 1) Then
										wkINM(Koma).RType = -1
										GoTo NextKoma
									End If
								Case 30, 31, 32, 33
									' A cell held by another group part is marked removable when
									' CON is below 1, or when any of this block's teachers also
									' teaches that part.
									If CON < 1 OrElse Array.Exists(wkJTT, Function(wkT) Sentaku(InClass2020(wkCls).DDHH(iDD)(wkJ).IntNKJH_AR(1).intNum).JTTdict.ContainsKey(InClass2020(wkCls).DDHH(iDD)(wkJ).IntNKJH_AR(1).intJnum) AndAlso Array.IndexOf(Sentaku(InClass2020(wkCls).DDHH(iDD)(wkJ).IntNKJH_AR(1).intNum).JTTdict(InClass2020(wkCls).DDHH(iDD)(wkJ).IntNKJH_AR(1).intJnum), wkT) > -1) Then
										wkINM(Koma).Canremove = 1
									End If
								Case 10, 11, 12, 13
									' A cell held by a single lesson is marked removable when CON
									' is below 1, or when that lesson's teacher, CRLT(0).intT, is
									' one of this block's teachers.
									If CON < 1 OrElse Array.IndexOf(wkJTT, JUGYO(InClass2020(wkCls).DDHH(iDD)(wkJ).IntNKJH_AR(1).intNum).CRLT(0).intT) > -1 Then
										wkINM(Koma).Canremove = 1
									End If
							End Select
						End If
					Next

					' Teacher index 0 is skipped here and in the later teacher rules. Teacher
					' options above 89 block the period outright.
					For Each wkTeach As Integer In JTTARR1
						If wkTeach > 0 Then
							If Teach(wkTeach).iOPT.iNM(iDD, wkJ) > 89 Then
								wkINM(Koma).RType = -1
								GoTo NextKoma
							End If
							If Not (InTeach2020(wkTeach).DDHH(iDD)(wkJ).IntNumZero < 1) Then
								' A cell held by something other than a group part of this same
								' entry SS is treated by code: 20s and 40s block, while 30s and
								' 10s only mark it removable.
								If InTeach2020(wkTeach).DDHH(iDD)(wkJ).IntNKJH_AR(1).intNum <> SS OrElse Not (InTeach2020(wkTeach).DDHH(iDD)(wkJ).IntNKJH_AR(1).intHOPT > 29) Then
									Select Case InTeach2020(wkTeach).DDHH(iDD)(wkJ).IntNKJH_AR(1).intHOPT
										Case 20, 21, 22, 23, 40, 41, 42, 43
											wkINM(Koma).RType = -1
											GoTo NextKoma
										Case 30, 31, 32, 33
											wkINM(Koma).Canremove = 1
										Case 10, 11, 12, 13
											wkINM(Koma).Canremove = 1
									End Select
								ElseIf InTeach2020(wkTeach).DDHH(iDD)(wkJ).IntNKJH_AR(1).intHOPT > 29 AndAlso Not wkINM(wkJ).Bol62 Then
									wkINM(Koma).RType = -1
									wkINM(Koma).Bol63 = True
									GoTo NextKoma
								End If
							End If
						End If
					Next

					' Room index 0 is skipped. A room option of 0 at this period blocks it.
					For Each wkRR As Integer In JRRARR1
						If wkRR > 0 Then
							If Room(wkRR).iOPT.iNM(iDD, wkJ) = 0 Then
								wkINM(Koma).RType = -1
								GoTo NextKoma
							End If
							' wkROPT is the room load this part adds. A conflict occurs when the
							' current load plus wkROPT exceeds intLEN or the room is already full;
							' for example, with intLEN = 2, one occupant and wkROPT = 2, 1 + 2 > 2
							' conflicts.
							wkROPT = wkSentaku.DiciRR_Renamed(wkRR)(jnum + iK - 1)
							If InRoom2020(wkRR).DDHH(iDD)(wkJ).IntNumZero > 0 AndAlso (InRoom2020(wkRR).DDHH(iDD)(wkJ).IntNumZero + wkROPT > Room(wkRR).intLEN OrElse Not (InRoom2020(wkRR).DDHH(iDD)(wkJ).IntNumZero < Room(wkRR).intLEN)) Then
								' With gintOSIDASIRoom = 1, a crowded room can become a removable
								' conflict if HOPTsafeRoom allows it; in every other case the
								' start is blocked.
								If gintOSIDASIRoom = 1 Then
									If InRoom2020(wkRR).DDHH(iDD)(wkJ).HOPTsafeRoom(Room(wkRR).intLEN, wkROPT) Then
										wkINM(Koma).Canremove = 1
									Else
										wkINM(Koma).RType = -1
										GoTo NextKoma
									End If
								Else
									wkINM(Koma).RType = -1
									GoTo NextKoma
								End If
							End If
						End If
					Next
				End If
			Next

			' The optional rules below are skipped only when gSPFlgUnlockAll is nonzero and
			' gstrOptionState is 4.
			If gSPFlgUnlockAll = 0 OrElse Not (gstrOptionState = 4) Then
				Dim hsAB As HashSet(Of Integer)
				Dim dcSchool As HashSet(Of Integer)

				' Runs only for groups whose numMAX is at least 2.
				If Not (wkSentaku.numMAX < 2) Then
					If Not SPflgC2 Then
						SPflgC2 = True
						' The day-run helper is consulted once per call. A result of 37 rules out
						' the whole day; 0 and any other result let placement go on.
						Select Case AIgogo.fLLDaysRunAR(wkJLL, wkJCC, iDD, jnum, TenaTeian.intNum, TenaTeian.intSJ, wkSentaku.numMAX)
							Case 0
							Case 37
								For Koma2 = 1 To gintHour
									wkINM(Koma2).RType = -1
								Next
								Exit Sub
						End Select
					End If

					' Runs once, at the first surviving start after the morning, and only when
					' numMAX differs from jLen and a lesson list exists. A result of 40 marks this
					' and every later period; earlier periods keep their current marks.
					If Koma > gintHiruyasumi AndAlso Not SPflgC3 AndAlso wkSentaku.numMAX <> jLen AndAlso wkJLL IsNot Nothing Then
						SPflgC3 = True
						Select Case AIgogo.fLL2NoAfterNoonS(SS, wkJLL, jnum)
							Case 0
							Case 40
								For Koma2 = Koma To gintHour
									wkINM(Koma2).RType = -1
								Next
								Exit Sub
						End Select
					End If
				End If

				' Same-lesson-per-day rule, enabled by gintONAJI. It runs once per call because
				' every outcome either exits the Sub or sets SPflgC1.
				If Not SPflgC1 Then
					If gintONAJI > 0 Then
						For Each wkJL As Integer In wkJLL
							' Lessons with int2PDay = 1 are judged per class by fLLPerDaysS;
							' results 30 and 36 rule out the day, while 0, 23 and others pass.
							If Lesson(wkJL).int2PDay = 1 Then
								For Each wkCC As Integer In wkJCC
									Select Case AIgogo.fLLPerDaysS(SS, wkJL, wkCC, iDD, Koma, jnum, 0)
										Case 0
										Case 23
										Case 30, 36
											For Koma2 = 1 To gintHour
												wkINM(Koma2).RType = -1
											Next
											Exit Sub
									End Select
								Next
							Else
								' For other lessons, the whole day of every block class is
								' scanned. wkNKJH remembers the last entry checked, so the same
								' entry repeated over adjacent periods is examined only once.
								wkNKJH = INMLL
								For Each wkCC As Integer In wkJCC
									For iK = 1 To gintHour
										If InClass2020(wkCC).DDHH(iDD)(iK).IntNumZero > 0 Then
											For m = 1 To InClass2020(wkCC).DDHH(iDD)(iK).IntNumZero
												If wkNKJH <> InClass2020(wkCC).DDHH(iDD)(iK).IntNKJH_AR(m) Then
													wkNKJH = InClass2020(wkCC).DDHH(iDD)(iK).IntNKJH_AR(m)
													If wkNKJH.intHOPT < 29 Then
														' A single-lesson entry for the same lesson rules
														' out the day only while gintONAJIJS is 0.
														If gintONAJIJS = 0 AndAlso JUGYO(wkNKJH.intNum).CRLT(0).intL = wkJL Then
															For Koma2 = 1 To gintHour
																wkINM(Koma2).RType = -1
															Next
															Exit Sub
														End If
													Else
														' A group part whose lesson list contains the same
														' lesson rules out the day. When gintONAJIJSEN is 1,
														' this applies only when that part belongs to this
														' very group SS.
														ssNaka = wkNKJH.intNum
														If Sentaku(wkNKJH.intNum).JLLdict.TryGetValue(wkNKJH.intJnum, JLLARR2) Then
															For Each wkJL2 As Integer In JLLARR2
																If wkJL = wkJL2 Then
																	If gintONAJIJSEN = 1 Then
																		If ssNaka = SS Then
																			For Koma2 = 1 To gintHour
																				wkINM(Koma2).RType = -1
																			Next
																			Exit Sub
																		End If
																	Else
																		For Koma2 = 1 To gintHour
																			wkINM(Koma2).RType = -1
																		Next
																		Exit Sub
																	End If
																End If
															Next
														End If
													End If
												End If
											Next
										End If
									Next
								Next
							End If
						Next
						SPflgC1 = True
					End If
				End If

				Dim existsorNot As Boolean
				' ABC exclusion: if the part has a set of excluded lessons, any such lesson
				' already present on this day in a block class, whether alone or inside a group
				' part, rules out the whole day. wkABCcnt rises once per period that reaches this
				' test, so it runs for at most jLen start periods per call.
				If gintABC = 1 AndAlso wkABCcnt < jLen AndAlso wkSentaku.JABCdictLL.Count > 0 Then
					wkNKJH = INMLL
					wkABCcnt = wkABCcnt + 1
					For Each wkC2 In wkJCC
						existsorNot = wkSentaku.JABCdictLL.TryGetValue(jnum, hs)
						If existsorNot Then
							For wkH As Integer = 1 To gintHour
								If InClass2020(wkC2).DDHH(iDD)(wkH).IntNumZero > 0 Then
									For m = 1 To InClass2020(wkC2).DDHH(iDD)(wkH).IntNumZero
										If wkNKJH <> InClass2020(wkC2).DDHH(iDD)(wkH).IntNKJH_AR(m) Then
											wkNKJH = InClass2020(wkC2).DDHH(iDD)(wkH).IntNKJH_AR(m)
											wkJUGYOU = wkNKJH.intNum
											' Single-lesson codes resolve to their lesson through
											' JUGYO(...).CRLT(0).intL. Group codes are checked
											' against every lesson of the held part.
											Select Case wkNKJH.intHOPT
												Case 10, 11, 12, 13, 20, 21, 22, 23
													wkJLL2 = JUGYO(wkJUGYOU).CRLT(0).intL
													If hs.Contains(wkJLL2) Then
														For wkK As Integer = 1 To gintHour
															wkINM(wkK).RType = -1
														Next
														Exit Sub
													End If
												Case 30, 31, 32, 33, 40, 41, 42, 43
													If Sentaku(wkJUGYOU).JLLdict.TryGetValue(wkNKJH.intJnum, JLLARR2) Then
														For Each wkJL2 As Integer In JLLARR2
															If hs.Contains(wkJL2) Then
																For wkK As Integer = 1 To gintHour
																	wkINM(wkK).RType = -1
																Next
																Exit Sub
															End If
														Next
													End If
											End Select
										End If
									Next
								End If
							Next
						End If
					Next
				Else
					' With the rule off or no exclusion data, the counter is set to its limit so
					' the test never runs again in this call.
					wkABCcnt = jLen
				End If

				' No-tandem rule: the block may not sit directly next to an entry sharing a
				' nonempty strZoku2 with any block lesson. It applies unless a per-day entry turns
				' it off.
				If gintNoTndm > 0 AndAlso DIC_OPT_OPTNoTndm_Data = -1 Then
					For Each wkCC As Integer In wkJCC
						' The preceding period is checked only when it exists and is not
						' gintHiruyasumi, so a block starting right after the morning has no
						' preceding neighbour.
						If Koma > 1 AndAlso Koma - 1 <> gintHiruyasumi AndAlso InClass2020(wkCC).DDHH(iDD)(Koma - 1).IntNumZero > 0 Then
							Select Case InClass2020(wkCC).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intHOPT
								Case 10, 11, 12, 13, 20, 21, 22, 23
									If Lesson(JUGYO(InClass2020(wkCC).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 <> "" Then
										For Each wkJL As Integer In wkJLL
											If Lesson(wkJL).strZoku2 <> "" AndAlso Lesson(wkJL).strZoku2 = Lesson(JUGYO(InClass2020(wkCC).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 Then
												wkINM(Koma).RType = -1
												GoTo NextKoma
											End If
										Next
									End If
								Case 30, 31, 32, 33, 40, 41, 42, 43
									ssNaka = InClass2020(wkCC).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum
									wkJNum = InClass2020(wkCC).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intJnum
									If Sentaku(ssNaka).JLLdict.TryGetValue(wkJNum, JLLARR2) Then
										For Each wkJL As Integer In wkJLL
											For Each wkJL3 As Integer In JLLARR2
												If Lesson(wkJL3).strZoku2 <> "" AndAlso Lesson(wkJL3).strZoku2 = Lesson(wkJL).strZoku2 Then
													wkINM(Koma).RType = -1
													GoTo NextKoma
												End If
											Next
										Next
									End If
							End Select
						End If

						' The same test for the period after the block, Koma1, which is skipped
						' when Koma1 is past the day or is the first period after the morning.
						If Koma1 <= gintHour AndAlso Koma1 <> gintHiruyasumi + 1 AndAlso InClass2020(wkCC).DDHH(iDD)(Koma1).IntNumZero > 0 Then
							Select Case InClass2020(wkCC).DDHH(iDD)(Koma1).IntNKJH_AR(1).intHOPT
								Case 10, 11, 12, 13, 20, 21, 22, 23
									If Lesson(JUGYO(InClass2020(wkCC).DDHH(iDD)(Koma1).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 <> "" Then
										For Each wkJL As Integer In wkJLL
											If Lesson(wkJL).strZoku2 <> "" AndAlso Lesson(wkJL).strZoku2 = Lesson(JUGYO(InClass2020(wkCC).DDHH(iDD)(Koma1).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 Then
												wkINM(Koma).RType = -1
												GoTo NextKoma
											End If
										Next
									End If
								Case 30, 31, 32, 33, 40, 41, 42, 43
									ssNaka = InClass2020(wkCC).DDHH(iDD)(Koma1).IntNKJH_AR(1).intNum
									wkJNum = InClass2020(wkCC).DDHH(iDD)(Koma1).IntNKJH_AR(1).intJnum
									If Sentaku(ssNaka).JLLdict.TryGetValue(wkJNum, JLLARR2) Then
										For Each wkJL As Integer In wkJLL
											For Each wkJL3 As Integer In JLLARR2
												If Lesson(wkJL3).strZoku2 <> "" AndAlso Lesson(wkJL3).strZoku2 = Lesson(wkJL).strZoku2 Then
													wkINM(Koma).RType = -1
													GoTo NextKoma
												End If
											Next
										Next
									End If
							End Select
						End If
					Next
				End If

				' Class before/after rule: KBeforeCL_ABdictLL and KAfterCL_ABdictLL list, per
				' part, lessons that may not directly precede or follow the block in any block
				' class.
				If GintAfter_CLAB = 1 AndAlso (gintOPTAfterCLMAX > 0 AndAlso (wkSentaku.KAfterCL_ABdictLL.Count > 0 OrElse wkSentaku.KBeforeCL_ABdictLL.Count > 0)) Then
					For Each wkC2 In wkJCC
						' Previous-period test, using the same lunch boundary as the tandem rule.
						If Koma > 1 AndAlso Koma - 1 <> gintHiruyasumi AndAlso InClass2020(wkC2).DDHH(iDD)(Koma - 1).IntNumZero > 0 AndAlso wkSentaku.KBeforeCL_ABdictLL.TryGetValue(jnum, hsAB) Then
							Select Case InClass2020(wkC2).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intHOPT
								Case 10, 11, 12, 13, 20, 21, 22, 23
									wkJLL2 = JUGYO(InClass2020(wkC2).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum).CRLT(0).intL
									If hsAB.Contains(wkJLL2) Then
										wkINM(Koma).RType = -1
										GoTo NextKoma
									End If
								Case 30, 31, 32, 33, 40, 41, 42, 43
									ssNaka = InClass2020(wkC2).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum
									wkJNum = InClass2020(wkC2).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intJnum
									For Each wkJL As Integer In Sentaku(ssNaka).JLLdict(wkJNum)
										If hsAB.Contains(wkJL) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
									Next
							End Select
						End If

						' Following-period test on Koma + jLen + jnum - knum. It is guarded by the
						' block ending before the last period, rather than by Koma1 <= gintHour.
						If Koma + jLen - 1 < gintHour AndAlso Koma + jLen + jnum - knum <> gintHiruyasumi + 1 AndAlso InClass2020(wkC2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNumZero > 0 AndAlso wkSentaku.KAfterCL_ABdictLL.TryGetValue(jnum, hsAB) Then
							Select Case InClass2020(wkC2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intHOPT
								Case 10, 11, 12, 13, 20, 21, 22, 23
									wkJLL2 = JUGYO(InClass2020(wkC2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intL
									If hsAB.Contains(wkJLL2) Then
										wkINM(Koma).RType = -1
										GoTo NextKoma
									End If
								Case 30, 31, 32, 33, 40, 41, 42, 43
									ssNaka = InClass2020(wkC2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum
									wkJNum = InClass2020(wkC2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intJnum
									For Each wkJL As Integer In Sentaku(ssNaka).JLLdict(wkJNum)
										If hsAB.Contains(wkJL) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
									Next
							End Select
						End If
					Next
				End If

				' The same before/after rule applied to each block teacher's timetable, with the
				' teacher dictionaries.
				If GintAfter_TEAB = 1 AndAlso (gintOPTAfterTEMAX > 0 AndAlso (wkSentaku.KAfterTE_ABdictLL.Count > 0 OrElse wkSentaku.KBeforeTE_ABdictLL.Count > 0)) Then
					For Each wkT2 As Integer In wkJTT
						If Koma > 1 AndAlso Koma - 1 <> gintHiruyasumi AndAlso InTeach2020(wkT2).DDHH(iDD)(Koma - 1).IntNumZero > 0 AndAlso wkSentaku.KBeforeTE_ABdictLL.TryGetValue(jnum, hsAB) Then
							Select Case InTeach2020(wkT2).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intHOPT
								Case 10, 11, 12, 13, 20, 21, 22, 23
									wkJLL2 = JUGYO(InTeach2020(wkT2).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum).CRLT(0).intL
									If hsAB.Contains(wkJLL2) Then
										wkINM(Koma).RType = -1
										GoTo NextKoma
									End If
								Case 30, 31, 32, 33, 40, 41, 42, 43
									ssNaka = InTeach2020(wkT2).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum
									wkJNum = InTeach2020(wkT2).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intJnum
									For Each wkJL As Integer In Sentaku(ssNaka).JLLdict(wkJNum)
										If hsAB.Contains(wkJL) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
									Next
							End Select
						End If

						If Koma + jLen - 1 < gintHour AndAlso Koma + jLen + jnum - knum <> gintHiruyasumi + 1 AndAlso InTeach2020(wkT2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNumZero > 0 AndAlso wkSentaku.KAfterTE_ABdictLL.TryGetValue(jnum, hsAB) Then
							Select Case InTeach2020(wkT2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intHOPT
								Case 10, 11, 12, 13, 20, 21, 22, 23
									wkJLL2 = JUGYO(InTeach2020(wkT2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intL
									If hsAB.Contains(wkJLL2) Then
										wkINM(Koma).RType = -1
										GoTo NextKoma
									End If
								Case 30, 31, 32, 33, 40, 41, 42, 43
									ssNaka = InTeach2020(wkT2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum
									wkJNum = InTeach2020(wkT2).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intJnum
									For Each wkJL As Integer In Sentaku(ssNaka).JLLdict(wkJNum)
										If hsAB.Contains(wkJL) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
									Next
							End Select
						End If
					Next
				End If

				' A missing key leaves the count at 0. A nonzero value turns off the maximum,
				' consecutive, free-period and once-per-day teacher rules for this part.
				wkSentaku.JOPT_NoCountOrnot.TryGetValue(jnum, JOPT_NoCountOrnotCount)
				' Recreated for each start period, so the school-per-day rule runs once per
				' distinct teacher per period even when wkJTT lists a teacher twice.
				dcSchool = New HashSet(Of Integer)

				For Each wkTT As Integer In wkJTT
					If wkTT > 0 Then
						' The class-continuity flag comes from the global or the teacher option,
						' unless a per-day entry exists.
						wkTCLSRen = (gintTCLSRen > 0 OrElse Teach(wkTT).optTCLSRen > 0) AndAlso DIC_OPT_OPTTCLSRen_Data = -1
						wkSameGakunen = Teach(wkTT).optSameGakunen > 0
						wkSameSchoolREN = Teach(wkTT).optSameSchoolREN > 0

						If wkTCLSRen OrElse wkSameGakunen OrElse wkSameSchoolREN Then
							' A neighbour counts unless TenaLEVEL is 1 or less and that period
							' has Bol62 set. wkTCLSRen forbids the same class, wkSameGakunen
							' another nonempty strZoku1, and wkSameSchoolREN another nonzero
							' intSchool, directly next to this block for this teacher.
							If Koma > 1 AndAlso Koma - 1 <> gintHiruyasumi AndAlso (InTeach2020(wkTT).DDHH(iDD)(Koma - 1).IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkINM(Koma - 1).Bol62)) Then
								' Codes up to 23 resolve through the lesson's first class,
								' CRLT(0).intC. Group codes count only when the held part is not
								' CannotIn and lists this teacher; then its classes are compared
								' with the block's classes.
								Select Case InTeach2020(wkTT).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intHOPT
									Case 10, 11, 12, 13, 20, 21, 22, 23
										If wkTCLSRen AndAlso Array.Exists(wkJCC, Function(wkC) wkC = JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum).CRLT(0).intC) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
										If wkSameGakunen AndAlso Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 <> "" AndAlso Array.Exists(wkJCC, Function(wkC) Class_Renamed(wkC).strZoku1 <> "" AndAlso Class_Renamed(wkC).strZoku1 <> Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
										If wkSameSchoolREN AndAlso Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool <> 0 AndAlso Array.Exists(wkJCC, Function(wkC) Class_Renamed(wkC).intSchool <> 0 AndAlso Class_Renamed(wkC).intSchool <> Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
									Case 30, 31, 32, 33, 40, 41, 42, 43
										ssNaka = InTeach2020(wkTT).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intNum
										wkJNum = InTeach2020(wkTT).DDHH(iDD)(Koma - 1).IntNKJH_AR(1).intJnum
										If Not Sentaku(ssNaka).CannotIn AndAlso Sentaku(ssNaka).JTTdict.ContainsKey(wkJNum) AndAlso Array.Exists(Sentaku(ssNaka).JTTdict(wkJNum), Function(wkT) wkT = wkTT) Then
											If wkTCLSRen AndAlso Array.Exists(wkJCC, Function(wkC) Sentaku(ssNaka).JCCdict.ContainsKey(wkJNum) AndAlso Array.IndexOf(Sentaku(ssNaka).JCCdict(wkJNum), wkC) > -1) Then
												wkINM(Koma).RType = -1
												GoTo NextKoma
											End If
											If wkSameGakunen AndAlso Array.Exists(wkJCC, Function(wkC) Class_Renamed(wkC).strZoku1 <> "" AndAlso Sentaku(ssNaka).JCCdict.ContainsKey(wkJNum) AndAlso Array.Exists(Sentaku(ssNaka).JCCdict(wkJNum), Function(wkCS) Class_Renamed(wkCS).strZoku1 <> "" AndAlso Class_Renamed(wkCS).strZoku1 <> Class_Renamed(wkC).strZoku1)) Then
												wkINM(Koma).RType = -1
												GoTo NextKoma
											End If
											If wkSameSchoolREN AndAlso Array.Exists(wkJCC, Function(wkC) Class_Renamed(wkC).intSchool <> 0 AndAlso Sentaku(ssNaka).JCCdict.ContainsKey(wkJNum) AndAlso Array.Exists(Sentaku(ssNaka).JCCdict(wkJNum), Function(wkCS) Class_Renamed(wkCS).intSchool <> 0 AndAlso Class_Renamed(wkCS).intSchool <> Class_Renamed(wkC).intSchool)) Then
												wkINM(Koma).RType = -1
												GoTo NextKoma
											End If
										End If
								End Select
							End If

							' Mirror of the previous-neighbour test for the period after the
							' block, with the same Bol62 and TenaLEVEL exception.
							If Koma + jLen + jnum - knum <= gintHour AndAlso Koma + jLen + jnum - knum <> gintHiruyasumi + 1 AndAlso (InTeach2020(wkTT).DDHH(iDD)(Koma + jLen + jnum - knum).IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkINM(Koma + jLen + jnum - knum).Bol62)) Then
								Select Case InTeach2020(wkTT).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intHOPT
									Case 10, 11, 12, 13, 20, 21, 22, 23
										If wkTCLSRen AndAlso Array.Exists(wkJCC, Function(wkC) wkC = JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intC) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
										If wkSameGakunen AndAlso Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 <> "" AndAlso Array.Exists(wkJCC, Function(wkC) Class_Renamed(wkC).strZoku1 <> "" AndAlso Class_Renamed(wkC).strZoku1 <> Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
										If wkSameSchoolREN AndAlso Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool <> 0 AndAlso Array.Exists(wkJCC, Function(wkC) Class_Renamed(wkC).intSchool <> 0 AndAlso Class_Renamed(wkC).intSchool <> Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool) Then
											wkINM(Koma).RType = -1
											GoTo NextKoma
										End If
									Case 30, 31, 32, 33, 40, 41, 42, 43
										ssNaka = InTeach2020(wkTT).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intNum
										wkJNum = InTeach2020(wkTT).DDHH(iDD)(Koma + jLen + jnum - knum).IntNKJH_AR(1).intJnum
										If Not Sentaku(ssNaka).CannotIn AndAlso Sentaku(ssNaka).JTTdict.ContainsKey(wkJNum) AndAlso Array.Exists(Sentaku(ssNaka).JTTdict(wkJNum), Function(wkT) wkT = wkTT) Then
											If wkTCLSRen AndAlso Array.Exists(wkJCC, Function(wkC) Sentaku(ssNaka).JCCdict.ContainsKey(wkJNum) AndAlso Array.IndexOf(Sentaku(ssNaka).JCCdict(wkJNum), wkC) > -1) Then
												wkINM(Koma).RType = -1
												GoTo NextKoma
											End If
											If wkSameGakunen AndAlso Array.Exists(wkJCC, Function(wkC) Class_Renamed(wkC).strZoku1 <> "" AndAlso Sentaku(ssNaka).JCCdict.ContainsKey(wkJNum) AndAlso Array.Exists(Sentaku(ssNaka).JCCdict(wkJNum), Function(wkCS) Class_Renamed(wkCS).strZoku1 <> "" AndAlso Class_Renamed(wkCS).strZoku1 <> Class_Renamed(wkC).strZoku1)) Then
												wkINM(Koma).RType = -1
												GoTo NextKoma
											End If
											If wkSameSchoolREN AndAlso Array.Exists(wkJCC, Function(wkC) Class_Renamed(wkC).intSchool <> 0 AndAlso Sentaku(ssNaka).JCCdict.ContainsKey(wkJNum) AndAlso Array.Exists(Sentaku(ssNaka).JCCdict(wkJNum), Function(wkCS) Class_Renamed(wkCS).intSchool <> 0 AndAlso Class_Renamed(wkCS).intSchool <> Class_Renamed(wkC).intSchool)) Then
												wkINM(Koma).RType = -1
												GoTo NextKoma
											End If
										End If
								End Select
							End If
						End If

						' A teacher optMAX of 0 or less falls back to the per-day or global
						' maximum.
						wkOPT = Teach(wkTT).optMAX
						If Not (wkOPT > 0) Then
							wkOPT = DICOPT_NO_OPTMAX_Data
						End If
						' AndAlso binds tighter than OrElse. The check runs when any of the
						' morning, afternoon or Kousoku limits is set, or when the teacher's
						' strZoku5 differs from the literal and wkOPT is positive, and in all
						' cases only while the part is counted.
						If (Teach(wkTT).optMAXAM > 0 OrElse Teach(wkTT).optMAXPM > 0 OrElse Teach(wkTT).optMAXKousoku > 0 OrElse Teach(wkTT).strZoku5 <> "非常勤" AndAlso wkOPT > 0) AndAlso JOPT_NoCountOrnotCount = 0 Then
							If Not dcNoOK.Contains(wkTT) Then
								TeachOPTMAX_Check(jLen, wkTT, wkOPT, InTeach2020(wkTT).DDHH(iDD), wkINM, JOPT_NoCountOrnotCount)
								dcNoOK.Add(wkTT)
							End If
						End If

						' The consecutive limit comes from the teacher when positive, otherwise
						' from the per-day or global value.
						If Teach(wkTT).optRENs > 0 Then
							wkOPTREN = Teach(wkTT).optRENs
						Else
							wkOPTREN = DICOPT_NO_OPTREN_Data
						End If
						' The product is nonzero only when both the global and the teacher break
						' option are set. Zero means the gap after period gintHiruyasumi breaks a
						' consecutive run.
						wkOPTRENBRK = gintOPTRENBRK * Teach(wkTT).optRENBRK

						' Consecutive-period limit; it is skipped for teachers with optRENZOK set
						' and for uncounted parts.
						If Teach(wkTT).optRENZOK = 0 AndAlso wkOPTREN > 0 AndAlso JOPT_NoCountOrnotCount = 0 Then
							' Without gintOBIFLG, runs are counted within this day only; otherwise
							' the walk can wrap across days, further below.
							If Not (prin.gintOBIFLG > 0) Then
								SumCount = jLen
								If Koma > 0 Then
									' Backward scan: SumCount starts at jLen and adds each earlier
									' period where the teacher has a counted entry, stopping at
									' the first gap.
									For iK = Koma - 1 To 1 Step -1
										' When the morning gap breaks runs, a start after the
										' morning stops before counting period gintHiruyasumi.
										If wkOPTRENBRK = 0 AndAlso Koma > gintHiruyasumi AndAlso iK = gintHiruyasumi Then
											Exit For
										End If
										If InTeach2020(wkTT).DDHH(iDD)(iK).IntNumZero > 0 AndAlso InTeach2020(wkTT).DDHH(iDD)(iK).IntCountOrNot = 0 Then
											SumCount = SumCount + 1
										Else
											Exit For
										End If
										If iK = gintHiruyasumi + 1 AndAlso (wkOPTRENBRK = 0) > wkOPTREN Then
											Exit For
										End If
									Next
								End If

								' A block that itself spans the morning gap is first checked as
								' one run (earlier periods plus the whole block). Then only its
								' afternoon part is kept for the forward scan; for example, with
								' gintHiruyasumi = 4, Koma = 3 and jLen = 3, SumCount becomes 3 +
								' 3 - 4 - 1 = 1.
								If wkOPTRENBRK = 0 AndAlso Koma <= gintHiruyasumi AndAlso Koma + jLen - 1 > gintHiruyasumi Then
									If SumCount > wkOPTREN AndAlso wkOPTREN > 0 Then
										wkINM(Koma).RType = -1
										GoTo NextKoma
									End If
									If Koma <= gintHiruyasumi AndAlso Koma - gintHiruyasumi + jLen > 1 Then
										SumCount = Koma + jLen - gintHiruyasumi - 1
									End If
								End If

								' The forward scan adds counted periods after the block. It does
								' not start when the block ends exactly at the morning gap and
								' that gap breaks runs.
								If Koma + jLen <= gintHour AndAlso (Koma + jLen <> gintHiruyasumi + 1 OrElse wkOPTRENBRK <> 0) Then
									For iK = Koma + jLen To gintHour
										If InTeach2020(wkTT).DDHH(iDD)(iK).IntNumZero > 0 AndAlso InTeach2020(wkTT).DDHH(iDD)(iK).IntCountOrNot = 0 Then
											SumCount = SumCount + 1
										Else
											Exit For
										End If
										If iK = gintHiruyasumi AndAlso (wkOPTRENBRK = 0) > wkOPTREN Then
											Exit For
										End If
									Next
								End If

								' For example, with wkOPTREN = 3, jLen = 2 and the teacher busy
								' just before and just after the block, SumCount = 4 > 3, so the
								' start is ruled out.
								If SumCount > wkOPTREN AndAlso wkOPTREN > 0 Then
									wkINM(Koma).RType = -1
									GoTo NextKoma
								End If
							Else
								' Cross-day walk: each side steps over wkOPTREN - jLen + 1 usable
								' periods, enough to exceed the limit; with wkOPTREN = 4 and jLen
								' = 2 that is 3 steps. Past the last period it moves to period 1
								' of the next day, and after gintDay back to day 1.
								SumCount = jLen
								wkHH = Koma + jLen - 1
								wkDD = iDD
								For iK = 1 To wkOPTREN - jLen + 1
									wkHH = wkHH + 1
									If wkHH > gintHour Then
										wkHH = 1
										wkDD = wkDD + 1
										If wkDD > gintDay Then wkDD = 1
									End If
									' Periods whose base calendar value is 0, 17 or 57 are skipped
									' rather than ending the run.
									Do While Not (gintKihon.iNM(wkDD, wkHH) <> 0 AndAlso gintKihon.iNM(wkDD, wkHH) <> 17) OrElse gintKihon.iNM(wkDD, wkHH) = 57
										wkHH = wkHH + 1
										If wkHH > gintHour Then
											wkHH = 1
											wkDD = wkDD + 1
											If wkDD > gintDay Then wkDD = 1
										End If
									Loop
									' The walk continues only through occupied periods or the
									' block's own start, and ends at the first empty one.
									If InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNumZero > 0 OrElse wkHH = Koma AndAlso wkDD = iDD Then
										' For a group entry, wkLL takes the first CRLT row for
										' this teacher whose lesson is counted. If none is
										' counted, it keeps the last matched row, or its earlier
										' value when no row matched, and the test below then ends
										' the walk.
										If InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNKJH_AR(1).intHOPT < 29 Then
											wkLL = JUGYO(InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNKJH_AR(1).intNum).CRLT(0).intL
										Else
											ssNaka = InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNKJH_AR(1).intNum
											For jp = 1 To Sentaku(ssNaka).intCRLTMAX
												If Sentaku(ssNaka).CRLT(jp).intT = wkTT Then
													wkLL = Sentaku(ssNaka).CRLT(jp).intL
													If Lesson(wkLL).intNOCount = 0 Then
														Exit For
													End If
												End If
											Next
										End If
										' A period marked Bol62 counts unless TenaLEVEL is 1 or
										' less and the entry has the same intKnum as knum, which
										' ends the walk. Reaching the block's own start adds jLen.
										' Any other counted period adds one.
										If Lesson(wkLL).intNOCount = 0 Then
											If INM(wkDD)(wkHH).Bol62 Then
												If TENAOSI.TenaLEVEL > 1 Then
													SumCount = SumCount + 1
												ElseIf Not (InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNKJH_AR(1).intKnum = knum) Then
													SumCount = SumCount + 1
												Else
													Exit For
												End If
											ElseIf wkHH = Koma AndAlso wkDD = iDD Then
												SumCount = SumCount + jLen
											ElseIf Not INM(wkDD)(wkHH).Bol62 OrElse Not InTeach2020(wkTT).DDHH(wkDD)(wkHH).INumFind(CShort(wkINum)) Then
												SumCount = SumCount + 1
											Else
												Exit For
											End If
										Else
											Exit For
										End If
									Else
										Exit For
									End If
								Next

								' Backward walk, mirroring the forward one and adding to the same
								' SumCount, starting from the period before Koma.
								wkHH = Koma
								wkDD = iDD
								For iK = 1 To wkOPTREN - jLen + 1
									wkHH = wkHH - 1
									If wkHH < 1 Then
										wkHH = gintHour
										wkDD = wkDD - 1
										If wkDD < 1 Then wkDD = gintDay
									End If
									Do While Not (gintKihon.iNM(wkDD, wkHH) <> 0 AndAlso gintKihon.iNM(wkDD, wkHH) <> 17) OrElse gintKihon.iNM(wkDD, wkHH) = 57
										wkHH = wkHH - 1
										If wkHH < 1 Then
											wkHH = gintHour
											wkDD = wkDD - 1
											If wkDD < 1 Then wkDD = gintDay
										End If
									Loop
									If InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNumZero > 0 OrElse wkHH = Koma AndAlso wkDD = iDD Then
										If InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNKJH_AR(1).intHOPT < 29 Then
											wkLL = JUGYO(InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNKJH_AR(1).intNum).CRLT(0).intL
										Else
											ssNaka = InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNKJH_AR(1).intNum
											For jp = 1 To Sentaku(ssNaka).intCRLTMAX
												If Sentaku(ssNaka).CRLT(jp).intT = wkTT Then
													wkLL = Sentaku(ssNaka).CRLT(jp).intL
													If Lesson(wkLL).intNOCount = 0 Then
														Exit For
													End If
												End If
											Next
										End If
										If Lesson(wkLL).intNOCount = 0 Then
											If INM(wkDD)(wkHH).Bol62 Then
												If TENAOSI.TenaLEVEL > 1 Then
													SumCount = SumCount + 1
												ElseIf Not (InTeach2020(wkTT).DDHH(wkDD)(wkHH).IntNKJH_AR(1).intKnum = knum) Then
													SumCount = SumCount + 1
												Else
													Exit For
												End If
											ElseIf wkHH = Koma AndAlso wkDD = iDD Then
												SumCount = SumCount + jLen
											ElseIf Not INM(wkDD)(wkHH).Bol62 OrElse Not InTeach2020(wkTT).DDHH(wkDD)(wkHH).INumFind(CShort(wkINum)) Then
												SumCount = SumCount + 1
											Else
												Exit For
											End If
										Else
											Exit For
										End If
									Else
										Exit For
									End If
								Next

								' INM(iDD) is the same array as wkINM, so this marks the same cell
								' as the other rejections.
								If SumCount > wkOPTREN AndAlso wkOPTREN > 0 Then
									INM(iDD)(Koma).RType = -1
									GoTo NextKoma
								End If
							End If
						End If

						' Minimum free periods: the global gintOPT1JKN applies to teachers without
						' opt1JKN, and a positive optNJKN applies to its own teacher. The check is
						' skipped for uncounted parts and when a per-day entry exists.
						If (gintOPT1JKN > 0 AndAlso Teach(wkTT).opt1JKN = 0 OrElse Teach(wkTT).optNJKN > 0) AndAlso JOPT_NoCountOrnotCount = 0 AndAlso DICOPT1JKN_Data = -1 Then
							SumCount = 0
							SumNo = 0
							' The block's own periods are skipped. SumCount counts the other
							' periods where the teacher is free and available, or holds an
							' uncounted entry; SumNo counts those among them in the morning, or in
							' periods 1 to 4 when no morning length is set.
							For iK = 1 To gintHour
								If iK >= Koma AndAlso Not (iK > Koma + jLen - 1) Then
									Continue For
								End If
								' An option of 89 or above still counts as free when gintOPT1JKI
								' is 1 or the teacher's opt1JKin is 1.
								If InTeach2020(wkTT).DDHH(iDD)(iK).IntNumZero = 0 AndAlso Teach(wkTT).iOPT.iNM(iDD, iK) > 0 Then
									If Not (Teach(wkTT).iOPT.iNM(iDD, iK) >= 89 AndAlso gintOPT1JKI <> 1) OrElse Teach(wkTT).opt1JKin = 1 Then
										SumCount = SumCount + 1
										If iK <= gintHiruyasumi OrElse iK <= 4 AndAlso Not (gintHiruyasumi > 0) Then
											SumNo = SumNo + 1
										End If
									End If
								ElseIf InTeach2020(wkTT).DDHH(iDD)(iK).IntCountOrNot = 1 Then
									SumCount = SumCount + 1
									If iK <= gintHiruyasumi OrElse iK <= 4 AndAlso Not (gintHiruyasumi > 0) Then
										SumNo = SumNo + 1
									End If
								End If
							Next

							' The teacher's optNJKN takes precedence over the global count. For
							' example, with gintOPT1JKN = 1 and no other free period, SumCount = 0
							' is not above 0, so the start is ruled out.
							If gintOPT1JKN > 0 AndAlso Teach(wkTT).opt1JKN = 0 AndAlso Not (Teach(wkTT).optNJKN > 0) Then
								If Not (SumCount > gintOPT1JKN - 1) Then
									wkINM(Koma).RType = -1
									GoTo NextKoma
								End If
							ElseIf Teach(wkTT).optNJKN > 0 Then
								If Not (SumCount > Teach(wkTT).optNJKN - 1) Then
									wkINM(Koma).RType = -1
									GoTo NextKoma
								End If
							End If

							' With the morning option on, and a free-period count in force, at
							' least one of the counted free periods must fall in the morning.
							If gintOPTGOZEN > 0 OrElse Teach(wkTT).optGOZEN > 0 Then
								If SumNo = 0 AndAlso (Not (gintOPT1JKN <= 0 OrElse Teach(wkTT).opt1JKN > 0) OrElse Teach(wkTT).optNJKN > 0) Then
									wkINM(Koma).RType = -1
									GoTo NextKoma
								End If
							End If
						End If

						' Once-per-day rule: if the teacher already has a counted entry for any
						' block class today, every period except that one is marked. The loop
						' carries on, so the current start is judged by the remaining tests.
						If Teach(wkTT).optONAJ = 1 AndAlso JOPT_NoCountOrnotCount = 0 Then
							For iK = 1 To gintHour
								If InTeach2020(wkTT).DDHH(iDD)(iK).IntNumZero > 0 Then
									If InTeach2020(wkTT).DDHH(iDD)(iK).IntNKJH_AR(1).intHOPT < 29 Then
										If Array.Exists(wkJCC, Function(wkC) wkC = JUGYO(InTeach2020(wkTT).DDHH(iDD)(iK).IntNKJH_AR(1).intNum).CRLT(0).intC) AndAlso Not (InTeach2020(wkTT).DDHH(iDD)(iK).IntCountOrNot = 1) Then
											For wkK As Integer = 1 To gintHour
												If Not (wkK = iK) Then
													wkINM(wkK).RType = -1
												End If
											Next
										End If
									Else
										ssNaka = InTeach2020(wkTT).DDHH(iDD)(iK).IntNKJH_AR(1).intNum
										wkJNum = InTeach2020(wkTT).DDHH(iDD)(iK).IntNKJH_AR(1).intJnum
										' A group part counts only when it has class, teacher and
										' count data for its part, is not marked uncounted, shares
										' a class with the block and lists this teacher.
										If Sentaku(ssNaka).JCCdict.ContainsKey(wkJNum) AndAlso Sentaku(ssNaka).JTTdict.ContainsKey(wkJNum) AndAlso Sentaku(ssNaka).JOPT_NoCountOrnot.ContainsKey(wkJNum) AndAlso Not (Sentaku(ssNaka).JOPT_NoCountOrnot(wkJNum) = 1) Then
											If Array.Exists(Sentaku(ssNaka).JCCdict(wkJNum), Function(wkC) Array.IndexOf(wkJCC, wkC) > -1) AndAlso Array.Exists(Sentaku(ssNaka).JTTdict(wkJNum), Function(wkT) wkT = wkTT) Then
												For wkK As Integer = 1 To gintHour
													If Not (wkK = iK) Then
														wkINM(wkK).RType = -1
													End If
												Next
											End If
										End If
									End If
								End If
							Next
						End If

						' Same-school-per-day rule: if, on any period of the day, the teacher
						' holds a class whose nonzero intSchool differs from that of a block class
						' with a positive school, the whole day is ruled out.
						If Not dcSchool.Contains(wkTT) AndAlso Teach(wkTT).optNoSameSchoolPDay > 0 Then
							dcSchool.Add(wkTT)
							For wkH As Integer = 1 To gintHour
								For Each wkC3 As Integer In wkJCC
									If Class_Renamed(wkC3).intSchool > 0 Then
										' Only the first entry of each of the teacher's periods is
										' read. For group entries, every class of the held part is
										' compared.
										Select Case InTeach2020(wkTT).DDHH(iDD)(wkH).IntNKJH_AR(1).intHOPT
											Case 10, 11, 12, 13, 20, 21, 22, 23
												If Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(wkH).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool > 0 AndAlso Not (Class_Renamed(wkC3).intSchool = Class_Renamed(JUGYO(InTeach2020(wkTT).DDHH(iDD)(wkH).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool) Then
													For wkK As Integer = 1 To gintHour
														wkINM(wkK).RType = -1
													Next
													Exit Sub
												End If
											Case 30, 31, 32, 33, 40, 41, 42, 43
												ssNaka = InTeach2020(wkTT).DDHH(iDD)(wkH).IntNKJH_AR(1).intNum
												wkJNum = InTeach2020(wkTT).DDHH(iDD)(wkH).IntNKJH_AR(1).intJnum
												If Array.Exists(Sentaku(ssNaka).JCCdict(wkJNum), Function(wkC) Class_Renamed(wkC).intSchool > 0 AndAlso Class_Renamed(wkC).intSchool <> Class_Renamed(wkC3).intSchool) Then
													For wkK As Integer = 1 To gintHour
														wkINM(wkK).RType = -1
													Next
													Exit Sub
												End If
										End Select
									End If
								Next
							Next
						End If
					End If
				Next

				' Room continuity rules, checked for each block room with a nonzero index.
				If OPTMenjo > 0 Then
					For Each wkRoom As Integer In wkJRR
						If wkRoom > 0 Then
							' intNoGakkouRenzoku: the room's preceding period, each block period
							' (when jLen > 1 and capacity > 1) and the following period may not
							' hold a class of another nonzero school. For group entries, each
							' listed class with a nonzero school is compared with every block
							' class.
							If Room(wkRoom).intNoGakkouRenzoku > 0 Then
								' Across the morning gap, periods are not treated as neighbours,
								' the same rule as in the class and teacher tests.
								If Koma > 1 AndAlso Not (Koma - 1 = gintHiruyasumi) Then
									With InRoom2020(wkRoom).DDHH(iDD)(Koma - 1)
										If .IntNumZero > 0 Then
											For iNo As Integer = 1 To .IntNumZero
												Select Case .IntNKJH_AR(iNo).intHOPT
													Case 10, 11, 12, 13, 20, 21, 22, 23
														If Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).intSchool <> 0 Then
															For Each wkCx As Integer In wkJCC
																If Class_Renamed(wkCx).intSchool <> 0 AndAlso Not (Class_Renamed(wkCx).intSchool = Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).intSchool) Then
																	wkINM(Koma).RType = -1
																	GoTo NextKoma
																End If
															Next
														End If
													Case 30, 31, 32, 33, 40, 41, 42, 43
														ssNaka = .IntNKJH_AR(iNo).intNum
														wkJNum = .IntNKJH_AR(iNo).intJnum
														If Sentaku(ssNaka).JCCdict.TryGetValue(wkJNum, JCCARR2) Then
															For Each wkCx As Integer In wkJCC
																For Each wkCy As Integer In JCCARR2
																	If Class_Renamed(wkCy).intSchool <> 0 AndAlso Not (Class_Renamed(wkCy).intSchool = Class_Renamed(wkCx).intSchool) Then
																		wkINM(Koma).RType = -1
																		GoTo NextKoma
																	End If
																Next
															Next
														End If
												End Select
											Next
										End If
									End With
								End If

								' Inside the block span, only rooms with capacity above 1 can
								' already hold another entry.
								If jLen > 1 AndAlso Room(wkRoom).intLEN > 1 Then
									For wkL As Integer = 1 To jLen
										If Not (Koma + wkL - 1 > gintHour) Then
											With InRoom2020(wkRoom).DDHH(iDD)(Koma + wkL - 1)
												If .IntNumZero > 0 Then
													For iNo As Integer = 1 To .IntNumZero
														Select Case .IntNKJH_AR(iNo).intHOPT
															Case 10, 11, 12, 13, 20, 21, 22, 23
																If Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).intSchool <> 0 Then
																	For Each wkCx As Integer In wkJCC
																		If Class_Renamed(wkCx).intSchool <> 0 AndAlso Not (Class_Renamed(wkCx).intSchool = Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).intSchool) Then
																			wkINM(Koma).RType = -1
																			GoTo NextKoma
																		End If
																	Next
																End If
															Case 30, 31, 32, 33, 40, 41, 42, 43
																ssNaka = .IntNKJH_AR(iNo).intNum
																wkJNum = .IntNKJH_AR(iNo).intJnum
																If Sentaku(ssNaka).JCCdict.TryGetValue(wkJNum, JCCARR2) Then
																	For Each wkCx As Integer In wkJCC
																		For Each wkCy As Integer In JCCARR2
																			If Class_Renamed(wkCy).intSchool <> 0 AndAlso Not (Class_Renamed(wkCy).intSchool = Class_Renamed(wkCx).intSchool) Then
																				wkINM(Koma).RType = -1
																				GoTo NextKoma
																			End If
																		Next
																	Next
																End If
														End Select
													Next
												End If
											End With
										End If
									Next
								End If

								' The following period is the shifted Koma1, skipped after the
								' morning gap or past the day.
								If Koma1 <= gintHour AndAlso Not (Koma1 = gintHiruyasumi + 1) Then
									With InRoom2020(wkRoom).DDHH(iDD)(Koma1)
										If .IntNumZero > 0 Then
											For iNo As Integer = 1 To .IntNumZero
												Select Case .IntNKJH_AR(iNo).intHOPT
													Case 10, 11, 12, 13, 20, 21, 22, 23
														If Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).intSchool <> 0 Then
															For Each wkCx As Integer In wkJCC
																If Class_Renamed(wkCx).intSchool <> 0 AndAlso Not (Class_Renamed(wkCx).intSchool = Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).intSchool) Then
																	wkINM(Koma).RType = -1
																	GoTo NextKoma
																End If
															Next
														End If
													Case 30, 31, 32, 33, 40, 41, 42, 43
														ssNaka = .IntNKJH_AR(iNo).intNum
														wkJNum = .IntNKJH_AR(iNo).intJnum
														If Sentaku(ssNaka).JCCdict.TryGetValue(wkJNum, JCCARR2) Then
															For Each wkCx As Integer In wkJCC
																For Each wkCy As Integer In JCCARR2
																	If Class_Renamed(wkCy).intSchool <> 0 AndAlso Not (Class_Renamed(wkCy).intSchool = Class_Renamed(wkCx).intSchool) Then
																		wkINM(Koma).RType = -1
																		GoTo NextKoma
																	End If
																Next
															Next
														End If
												End Select
											Next
										End If
									End With
								End If
							End If

							' intNoGakunenRenzoku: the same three-position test, applied to
							' nonempty strZoku1 values in place of school numbers.
							If Room(wkRoom).intNoGakunenRenzoku > 0 Then
								If Koma > 1 AndAlso Not (Koma - 1 = gintHiruyasumi) Then
									With InRoom2020(wkRoom).DDHH(iDD)(Koma - 1)
										If .IntNumZero > 0 Then
											For iNo As Integer = 1 To .IntNumZero
												Select Case .IntNKJH_AR(iNo).intHOPT
													Case 10, 11, 12, 13, 20, 21, 22, 23
														If Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).strZoku1 <> "" Then
															For Each wkCx As Integer In wkJCC
																If Class_Renamed(wkCx).strZoku1 <> "" AndAlso Class_Renamed(wkCx).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).strZoku1 Then
																	wkINM(Koma).RType = -1
																	GoTo NextKoma
																End If
															Next
														End If
													Case 30, 31, 32, 33, 40, 41, 42, 43
														ssNaka = .IntNKJH_AR(iNo).intNum
														wkJNum = .IntNKJH_AR(iNo).intJnum
														If Sentaku(ssNaka).JCCdict.TryGetValue(wkJNum, JCCARR2) Then
															For Each wkCx As Integer In wkJCC
																For Each wkCy As Integer In JCCARR2
																	If Class_Renamed(wkCy).strZoku1 <> "" AndAlso Class_Renamed(wkCy).strZoku1 <> Class_Renamed(wkCx).strZoku1 Then
																		wkINM(Koma).RType = -1
																		GoTo NextKoma
																	End If
																Next
															Next
														End If
												End Select
											Next
										End If
									End With
								End If

								If jLen > 1 AndAlso Room(wkRoom).intLEN > 1 Then
									For wkL As Integer = 1 To jLen
										If Not (Koma + wkL - 1 > gintHour) Then
											With InRoom2020(wkRoom).DDHH(iDD)(Koma + wkL - 1)
												If .IntNumZero > 0 Then
													For iNo As Integer = 1 To .IntNumZero
														Select Case .IntNKJH_AR(iNo).intHOPT
															Case 10, 11, 12, 13, 20, 21, 22, 23
																If Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).strZoku1 <> "" Then
																	For Each wkCx As Integer In wkJCC
																		If Class_Renamed(wkCx).strZoku1 <> "" AndAlso Class_Renamed(wkCx).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).strZoku1 Then
																			wkINM(Koma).RType = -1
																			GoTo NextKoma
																		End If
																	Next
																End If
															Case 30, 31, 32, 33, 40, 41, 42, 43
																ssNaka = .IntNKJH_AR(iNo).intNum
																wkJNum = .IntNKJH_AR(iNo).intJnum
																If Sentaku(ssNaka).JCCdict.TryGetValue(wkJNum, JCCARR2) Then
																	For Each wkCx As Integer In wkJCC
																		For Each wkCy As Integer In JCCARR2
																			If Class_Renamed(wkCy).strZoku1 <> "" AndAlso Class_Renamed(wkCy).strZoku1 <> Class_Renamed(wkCx).strZoku1 Then
																				wkINM(Koma).RType = -1
																				GoTo NextKoma
																			End If
																		Next
																	Next
																End If
														End Select
													Next
												End If
											End With
										End If
									Next
								End If

								If Koma1 <= gintHour AndAlso Not (Koma1 = gintHiruyasumi + 1) Then
									With InRoom2020(wkRoom).DDHH(iDD)(Koma1)
										If .IntNumZero > 0 Then
											For iNo As Integer = 1 To .IntNumZero
												Select Case .IntNKJH_AR(iNo).intHOPT
													Case 10, 11, 12, 13, 20, 21, 22, 23
														If Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).strZoku1 <> "" Then
															For Each wkCx As Integer In wkJCC
																If Class_Renamed(wkCx).strZoku1 <> "" AndAlso Class_Renamed(wkCx).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).strZoku1 Then
																	wkINM(Koma).RType = -1
																	GoTo NextKoma
																End If
															Next
														End If
													Case 30, 31, 32, 33, 40, 41, 42, 43
														ssNaka = .IntNKJH_AR(iNo).intNum
														wkJNum = .IntNKJH_AR(iNo).intJnum
														If Sentaku(ssNaka).JCCdict.TryGetValue(wkJNum, JCCARR2) Then
															For Each wkCx As Integer In wkJCC
																For Each wkCy As Integer In JCCARR2
																	If Class_Renamed(wkCy).strZoku1 <> "" AndAlso Class_Renamed(wkCy).strZoku1 <> Class_Renamed(wkCx).strZoku1 Then
																		wkINM(Koma).RType = -1
																		GoTo NextKoma
																	End If
																Next
															Next
														End If
												End Select
											Next
										End If
									End With
								End If
							End If

							' Shared-room tests over the block span, for rooms with capacity above
							' 1 that already hold entries.
							For wkL As Integer = 1 To jLen
								If Not (Koma + wkL - 1 > gintHour) Then
									With InRoom2020(wkRoom).DDHH(iDD)(Koma + wkL - 1)
										If Room(wkRoom).intLEN > 1 AndAlso .IntNumZero > 0 Then
											' With intRNoGakkouTime = 1, a different school
											' blocks; with any other positive value, the same
											' school blocks. For example, with value 2 and both
											' schools equal to 3, "differ" is False, which equals
											' (2 = 1) False, so the start is ruled out.
											Dim wkTime As Integer = Room(wkRoom).intRNoGakkouTime
											If wkTime > 0 Then
												For iNo As Integer = 1 To .IntNumZero
													Select Case .IntNKJH_AR(iNo).intHOPT
														Case 10, 11, 12, 13, 20, 21, 22, 23
															If Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).intSchool <> 0 Then
																For Each wkCx As Integer In wkJCC
																	If Class_Renamed(wkCx).intSchool <> 0 AndAlso (Class_Renamed(wkCx).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).intSchool) = (wkTime = 1) Then
																		wkINM(Koma).RType = -1
																		GoTo NextKoma
																	End If
																Next
															End If
														Case 30, 31, 32, 33, 40, 41, 42, 43
															ssNaka = .IntNKJH_AR(iNo).intNum
															wkJNum = .IntNKJH_AR(iNo).intJnum
															If Sentaku(ssNaka).JCCdict.TryGetValue(wkJNum, JCCARR2) Then
																For Each wkCx As Integer In wkJCC
																	For Each wkCy As Integer In JCCARR2
																		If Class_Renamed(wkCy).intSchool <> 0 AndAlso (Class_Renamed(wkCy).intSchool <> Class_Renamed(wkCx).intSchool) = (wkTime = 1) Then
																			wkINM(Koma).RType = -1
																			GoTo NextKoma
																		End If
																	Next
																Next
															End If
													End Select
												Next
											End If

											' The same either-way rule, applied to strZoku1 and
											' driven by intRNoGakunenTime.
											wkTime = Room(wkRoom).intRNoGakunenTime
											If wkTime > 0 Then
												For iNo As Integer = 1 To .IntNumZero
													Select Case .IntNKJH_AR(iNo).intHOPT
														Case 10, 11, 12, 13, 20, 21, 22, 23
															If Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).strZoku1 <> "" Then
																For Each wkCx As Integer In wkJCC
																	If Class_Renamed(wkCx).strZoku1 <> "" AndAlso (Class_Renamed(wkCx).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(iNo).intNum).CRLT(0).intC).strZoku1) = (wkTime = 1) Then
																		wkINM(Koma).RType = -1
																		GoTo NextKoma
																	End If
																Next
															End If
														Case 30, 31, 32, 33, 40, 41, 42, 43
															ssNaka = .IntNKJH_AR(iNo).intNum
															wkJNum = .IntNKJH_AR(iNo).intJnum
															If Sentaku(ssNaka).JCCdict.TryGetValue(wkJNum, JCCARR2) Then
																For Each wkCx As Integer In wkJCC
																	For Each wkCy As Integer In JCCARR2
																		If Class_Renamed(wkCy).strZoku1 <> "" AndAlso (Class_Renamed(wkCy).strZoku1 <> Class_Renamed(wkCx).strZoku1) = (wkTime = 1) Then
																			wkINM(Koma).RType = -1
																			GoTo NextKoma
																		End If
																	Next
																Next
															End If
													End Select
												Next
											End If
										End If
									End With
								End If
							Next
						End If
					Next
				End If
			End If
' Every failed test jumps here, skipping this start's remaining tests while keeping the mark it
' has set.
NextKoma:
		Next

	End Sub
End Module
