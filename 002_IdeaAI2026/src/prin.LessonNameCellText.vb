Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module prin
	
	
	''' <summary>
	''' Builds one plain-text line of lesson names from the entries of InNK, looping over entries 1
	''' to InNK.IntNumZero; a count of zero returns "". For entries whose intHOPT is above 29, names
	''' come from the Sentaku rows; for other entries, the name comes from JUGYO. Each name is
	''' shortened with fstrMoji to intLetters characters. A name is skipped only when it equals the
	''' name appended just before it, so the same name further apart appears again. cntT and cntFLG
	''' are used only in the filtered Sentaku branch.
	''' </summary>
	Function fstrJJSS(ByRef InNK As Define2.tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		
		Dim F As Integer
		Dim strWORK As String
		Dim stWORK As String
		Dim jyuINDX As Integer
		Dim hNUMher As Integer
		Dim kNUMher As Integer
		Dim saKNUMher As String
		Dim lnKNUMher As String
		Dim tagNum As Integer
		Dim JihouNUM As Integer
		Dim flgHOUKAKU As Integer
		
		fstrJJSS = ""
		stWORK = ""
		Dim CSVHNO As String
		Dim CSVSNO As String
		Dim intHMAX, intSNO As Integer
		Dim intCSVHNO, intJOCSV, intCSV As Integer
		
		intCSVHNO = 0
		flgHOUKAKU = 0
		
		' Each name is appended with a leading space, and from the second entry on the text so far
		' is trimmed and gets one more space. So names A then B give " A", then "A " & " B" = "A
		' B" with two spaces, and a single-entry result keeps its leading space.
		For F = 1 To InNK.IntNumZero
			If F > 1 Then
				fstrJJSS = VB.Trim(fstrJJSS) & " "
			End If
			jyuINDX = InNK.IntNKJH_AR(F).intNum
			JihouNUM = InNK.IntNKJH_AR(F).intHOPT
			hNUMher = InNK.IntNKJH_AR(F).intJnum
			kNUMher = InNK.IntNKJH_AR(F).intKnum
			If JihouNUM > 29 Then
				' intCSVHNO holds the last Sentaku index handled, so consecutive entries with the
				' same index add nothing. It starts at 0, so a leading entry with index 0 is also
				' skipped.
				If jyuINDX = intCSVHNO Then
				Else
					intCSVHNO = jyuINDX
					' When gintCSVSenMeiflg is 0, every row whose mark is set is listed; otherwise
					' a row must also belong to the class, room, lesson or teacher numbered cntT.
					If gintCSVSenMeiflg = 0 Then
						Select Case gintCSVRYAKU
							Case 0, 1, 2
								intHMAX = Sentaku(jyuINDX).intCRLTMAX
								intJOCSV = 1
								Do While intJOCSV <= intHMAX
									' Column kNUMher of the row's jFlg string holds the "○" mark
									' that switches the row on for this entry.
									If Mid(Sentaku(jyuINDX).CRLT(intJOCSV).jFlg, kNUMher, 1) = "○" Then
										If strWORK <> VB.Trim(Sentaku(jyuINDX).JName(intJOCSV)) Then
											' 授業名の合成
											fstrJJSS = fstrJJSS & " " & VB.Trim(fstrMoji(Sentaku(jyuINDX).JName(intJOCSV), intLetters, 1))
											strWORK = VB.Trim(Sentaku(jyuINDX).JName(intJOCSV))
											flgHOUKAKU = 1
										End If
									End If
									intJOCSV = intJOCSV + 1
								Loop
						End Select
					Else
						intHMAX = Sentaku(jyuINDX).intCRLTMAX
						intJOCSV = 1
						Do While intJOCSV <= intHMAX
							' intSNO stays -1 when cntFLG is not 1 to 4, so then rows match only
							' if cntT is -1.
							intSNO = -1
							Select Case cntFLG
								Case 1
									intSNO = Sentaku(jyuINDX).CRLT(intJOCSV).intC
								Case 2
									intSNO = Sentaku(jyuINDX).CRLT(intJOCSV).intR
								Case 3
									intSNO = Sentaku(jyuINDX).CRLT(intJOCSV).intL
								Case 4
									intSNO = Sentaku(jyuINDX).CRLT(intJOCSV).intT
							End Select
							' Only gintCSVRYAKU values 0, 1 and 2 add names; any other value
							' leaves this entry empty apart from the separator.
							Select Case gintCSVRYAKU
								Case 0, 1, 2
									If intSNO = cntT And Mid(Sentaku(jyuINDX).CRLT(intJOCSV).jFlg, kNUMher, 1) = "○" Then
										If strWORK <> VB.Trim(Sentaku(jyuINDX).JName(intJOCSV)) Then
											' 授業名の合成
											fstrJJSS = fstrJJSS & " " & VB.Trim(fstrMoji(Sentaku(jyuINDX).JName(intJOCSV), intLetters, 1))
											strWORK = VB.Trim(Sentaku(jyuINDX).JName(intJOCSV))
											flgHOUKAKU = 1
										End If
									End If
							End Select
							intJOCSV = intJOCSV + 1
						Loop
					End If
				End If
			Else
				Select Case gintCSVRYAKU
					Case 0, 1, 2
						If VB.Trim(JUGYO(InNK.IntNKJH_AR(F).intNum).strName) <> strWORK Then
							' 授業名の合成
							fstrJJSS = fstrJJSS & " " & fstrMoji(JUGYO(InNK.IntNKJH_AR(F).intNum).strName, intLetters, 1)
							strWORK = VB.Trim(JUGYO(InNK.IntNKJH_AR(F).intNum).strName)
						End If
				End Select
				flgHOUKAKU = 2
			End If
		Next F
		
	End Function
	''' <summary>
	''' Produces the same list of names as fstrJJSS, but each name is wrapped in an HTML font tag
	''' for colour. The unfiltered Sentaku listing runs when gintHSenflg is 1. In fstrJJSS the
	''' unfiltered listing runs when gintCSVSenMeiflg is 0, so the two flags select it with opposite
	''' values. gintprnRYAKU takes the place of gintCSVRYAKU.
	''' </summary>
	Function fstrJJSSH(ByRef InNK As Define2.tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		
		Dim intCSV As Integer
		Dim F As Integer
		Dim strWORK As String
		Dim stWORK As String
		Dim jyuINDX As Integer
		Dim hNUMher As Integer
		Dim kNUMher As Integer
		Dim saKNUMher As String
		Dim lnKNUMher As String
		Dim tagNum As Integer
		Dim JihouNUM As Integer
		Dim flgHOUKAKU As Integer
		
		fstrJJSSH = ""
		stWORK = ""
		Dim JYUCOL1 As String
		' Each name is emitted as JYUCOL1, a space, the shortened name, then this closing tag.
		' Because the text then ends in "</font>", the Trim at the next entry removes no spaces
		' inside the markup.
		Dim JYUCOL2 As String = "</font>"
		Dim color As Integer
		Dim CSVHNO As String
		Dim CSVSNO As String
		Dim intHMAX, intSNO As Integer
		Dim intCSVHNO, intJOCSV As Integer
		
		intCSVHNO = 0
		flgHOUKAKU = 0
		
		For F = 1 To InNK.IntNumZero
			If F > 1 Then
				fstrJJSSH = VB.Trim(fstrJJSSH) & " "
			End If
			jyuINDX = InNK.IntNKJH_AR(F).intNum
			JihouNUM = InNK.IntNKJH_AR(F).intHOPT
			hNUMher = InNK.IntNKJH_AR(F).intJnum
			kNUMher = InNK.IntNKJH_AR(F).intKnum
			If JihouNUM > 29 Then
				If jyuINDX = intCSVHNO Then
				Else
					intCSVHNO = jyuINDX
					If gintHSenflg = 1 Then
						intHMAX = Sentaku(jyuINDX).intCRLTMAX
						intJOCSV = 1
						Do While intJOCSV <= intHMAX
							If Mid(Sentaku(jyuINDX).CRLT(intJOCSV).jFlg, kNUMher, 1) = "○" Then
								' gintJColorFlg chooses the colour source: 0 gives
								' fstrRGBbColor(0), and 1 to 4 give the lngColor of the row's
								' class, room, lesson or teacher. For any other value, JYUCOL1
								' keeps the tag from an earlier row, or is empty on first use.
								Select Case gintJColorFlg
									Case 0
										JYUCOL1 = " <font color=" & fstrRGBbColor(0) & ">"
									Case 1
										JYUCOL1 = " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(jyuINDX).CRLT(intJOCSV).intC).lngColor) & ">"
									Case 2
										JYUCOL1 = " <font color=" & fstrRGBbColor(Room(Sentaku(jyuINDX).CRLT(intJOCSV).intR).lngColor) & ">"
									Case 3
										JYUCOL1 = " <font color=" & fstrRGBbColor(Lesson(Sentaku(jyuINDX).CRLT(intJOCSV).intL).lngColor) & ">"
									Case 4
										JYUCOL1 = " <font color=" & fstrRGBbColor(Teach(Sentaku(jyuINDX).CRLT(intJOCSV).intT).lngColor) & ">"
								End Select
								' The three cases run identical code, so any of them gives the
								' same output.
								Select Case gintprnRYAKU
									Case 0
										If strWORK <> VB.Trim(Sentaku(jyuINDX).JName(intJOCSV)) Then
											' 授業名の合成
											fstrJJSSH = fstrJJSSH & JYUCOL1 & " " & VB.Trim(fstrMoji(Sentaku(jyuINDX).JName(intJOCSV), intLetters, 1)) & JYUCOL2
											strWORK = VB.Trim(Sentaku(jyuINDX).JName(intJOCSV))
											flgHOUKAKU = 1
										End If
									Case 1
										If strWORK <> VB.Trim(Sentaku(jyuINDX).JName(intJOCSV)) Then
											' 授業名の合成
											fstrJJSSH = fstrJJSSH & JYUCOL1 & " " & VB.Trim(fstrMoji(Sentaku(jyuINDX).JName(intJOCSV), intLetters, 1)) & JYUCOL2
											strWORK = VB.Trim(Sentaku(jyuINDX).JName(intJOCSV))
											flgHOUKAKU = 1
										End If
									Case 2
										If strWORK <> VB.Trim(Sentaku(jyuINDX).JName(intJOCSV)) Then
											' 授業名の合成
											fstrJJSSH = fstrJJSSH & JYUCOL1 & " " & VB.Trim(fstrMoji(Sentaku(jyuINDX).JName(intJOCSV), intLetters, 1)) & JYUCOL2
											strWORK = VB.Trim(Sentaku(jyuINDX).JName(intJOCSV))
											flgHOUKAKU = 1
										End If
								End Select
							End If
							intJOCSV = intJOCSV + 1
						Loop
					Else
						intHMAX = Sentaku(jyuINDX).intCRLTMAX
						intJOCSV = 1
						Do While intJOCSV <= intHMAX
							intSNO = -1
							Select Case cntFLG
								Case 1
									intSNO = Sentaku(jyuINDX).CRLT(intJOCSV).intC
								Case 2
									intSNO = Sentaku(jyuINDX).CRLT(intJOCSV).intR
								Case 3
									intSNO = Sentaku(jyuINDX).CRLT(intJOCSV).intL
								Case 4
									intSNO = Sentaku(jyuINDX).CRLT(intJOCSV).intT
							End Select
							' The colour is worked out for every row before the cntT filter runs,
							' even for rows that are not appended.
							Select Case gintJColorFlg
								Case 0
									JYUCOL1 = " <font color=" & fstrRGBbColor(0) & ">"
								Case 1
									JYUCOL1 = " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(jyuINDX).CRLT(intJOCSV).intC).lngColor) & ">"
								Case 2
									JYUCOL1 = " <font color=" & fstrRGBbColor(Room(Sentaku(jyuINDX).CRLT(intJOCSV).intR).lngColor) & ">"
								Case 3
									JYUCOL1 = " <font color=" & fstrRGBbColor(Lesson(Sentaku(jyuINDX).CRLT(intJOCSV).intL).lngColor) & ">"
								Case 4
									JYUCOL1 = " <font color=" & fstrRGBbColor(Teach(Sentaku(jyuINDX).CRLT(intJOCSV).intT).lngColor) & ">"
							End Select
							Select Case gintprnRYAKU
								Case 0, 1, 2
									If intSNO = cntT And Mid(Sentaku(jyuINDX).CRLT(intJOCSV).jFlg, kNUMher, 1) = "○" Then
										If strWORK <> VB.Trim(Sentaku(jyuINDX).JName(intJOCSV)) Then
											' 授業名の合成
											fstrJJSSH = fstrJJSSH & JYUCOL1 & " " & VB.Trim(fstrMoji(Sentaku(jyuINDX).JName(intJOCSV), intLetters, 1)) & JYUCOL2
											strWORK = VB.Trim(Sentaku(jyuINDX).JName(intJOCSV))
											flgHOUKAKU = 1
										End If
									End If
							End Select
							intJOCSV = intJOCSV + 1
						Loop
					End If
				End If
			Else
				Select Case gintprnRYAKU
					Case 0, 1, 2
						Select Case gintJColorFlg
							Case 0
								JYUCOL1 = " <font color=" & fstrRGBbColor(0) & ">"
							Case 1
								' A JUGYO entry takes its colour indexes from its row 0 of CRLT.
								JYUCOL1 = " <font color=" & fstrRGBbColor(Class_Renamed(JUGYO(InNK.IntNKJH_AR(F).intNum).CRLT(0).intC).lngColor) & ">"
							Case 2
								JYUCOL1 = " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.IntNKJH_AR(F).intNum).CRLT(0).intR).lngColor) & ">"
							Case 3
								JYUCOL1 = " <font color=" & fstrRGBbColor(Lesson(JUGYO(InNK.IntNKJH_AR(F).intNum).CRLT(0).intL).lngColor) & ">"
							Case 4
								JYUCOL1 = " <font color=" & fstrRGBbColor(Teach(JUGYO(InNK.IntNKJH_AR(F).intNum).CRLT(0).intT).lngColor) & ">"
						End Select
						If VB.Trim(JUGYO(InNK.IntNKJH_AR(F).intNum).strName) <> strWORK Then
							' 授業名の合成
							fstrJJSSH = fstrJJSSH & JYUCOL1 & " " & fstrMoji(JUGYO(InNK.IntNKJH_AR(F).intNum).strName, intLetters, 1) & JYUCOL2
							strWORK = VB.Trim(JUGYO(InNK.IntNKJH_AR(F).intNum).strName)
						End If
				End Select
				flgHOUKAKU = 2
			End If
		Next F
		
	End Function
	
	' ********************************************************************************
	'    機能      : 指定担任,時間の講座を返すルーチン
	'
	'    返り値    : 指定担任郚の講座名
	'
	'    機能説明  :
	'    備考      :
	' ********************************************************************************
	Function fstrST(ByRef InNK As Define2.tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
		Dim strWORK As String
		Dim stWORK As String
		Dim CSVHNO As String
		Dim CSVSNO As String
		
		Dim jyuINDX As Integer
		Dim kNUMher As Integer
		
		' Only the first entry of InNK is read; any further entries have no effect on the result.
		jyuINDX = InNK.IntNKJH_AR(1).intNum
		kNUMher = InNK.IntNKJH_AR(1).intKnum
		
		' The text from fstrSenCSV is prefixed with sPH. When fstrSenCSV adds nothing, the result
		' equals sPH alone and is changed to "". So callers get the prefix only together with
		' content.
		strWORK = sPH
		stWORK = ""
		strWORK = strWORK & fstrSenCSV(jyuINDX, 1, kNUMher, cntFLG, cntT)
		If strWORK = sPH Then
			strWORK = ""
		End If
		fstrST = strWORK
		
	End Function
End Module
