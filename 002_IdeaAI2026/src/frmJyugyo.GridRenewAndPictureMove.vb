' Handles mouse input for the lesson grid grdJyu and the day-by-period picture Picture1.
' Right-releasing on a grid row opens the lesson popup menu for the selected row range.
' Left-releasing on a cell other than the one held in COLI/ROWI runs GrdRen, which applies a
' consecutive-lesson setting over the dragged rectangle, redraws the slot symbols and refreshes
' the teacher and class summary labels. Moving over Picture1 turns the pointer into a day and
' period using the slot size in pXX/pYY. It then sets a tooltip saying why that slot is occupied
' or blocked for the selected lesson's class, room, subject and teacher.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmJyugyo
	Inherits System.Windows.Forms.Form
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' Class summary labels: index 0 shows the class name and index 1 shows the "tcm / kcm" counts;
	''' lblT does the same for the teacher.
	''' </summary>
	Public lblC() As System.Windows.Forms.Label
	Public lblT() As System.Windows.Forms.Label
	Dim JCNO As Integer
	Dim DwnFlg As Integer
	''' <summary>
	''' Width (pXX) and height (pYY) of one day/period slot in Picture1; Picture1_MouseMove divides
	''' by them and does nothing while either is zero.
	''' </summary>
	Dim pYY As Single
	Dim pXX As Single
	Dim MouseFlg As Integer
	''' <summary>
	''' COLI/ROWI hold the cell a drag starts from and COLSEL/ROWSEL the cell it ends on; GrdRen
	''' orders each pair to get the rectangle.
	''' </summary>
	Dim COLI As Integer
	Dim COLSEL As Integer
	Dim ROWI As Integer
	Dim ROWSEL As Integer
	
	Private Sub grdJyu_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseUp
		
		' MouseButtons.Left is &H100000, so this gives 1 for left, 2 for right and 4 for middle.
		Dim Button As Integer = e.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
		Dim X As Single = e.X
		Dim Y As Single = e.Y
		
		If (X < 0) Or (Y < 0) Then Exit Sub
		' e.X/e.Y are relative to the clicked cell; adding the cell's offset makes them grid
		' coordinates, which is where the popup is shown.
		X += grdJyu.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Left
		Y += grdJyu.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Top
		
		' From here a failing statement (for example with no selected cells) is skipped and
		' execution continues.
		On Error Resume Next
		
		MouseFlg = 0
		
		If e.Button = System.Windows.Forms.MouseButtons.Right And e.RowIndex > 0 Then
			GrdFlg = 11
			GrdFlg = 0
			' The order of SelectedCells is not fixed, so the lower row index of the first and
			' last selected cells becomes the From row and the higher one the To row.
			If grdJyu.SelectedCells.Item(0).RowIndex > grdJyu.SelectedCells.Item(grdJyu.SelectedCells.Count - 1).RowIndex Then
				popupDEF1.MultiJINDEXf = grdJyu.SelectedCells.Item(grdJyu.SelectedCells.Count - 1).RowIndex
				popupDEF1.MultiJINDEXt = grdJyu.SelectedCells.Item(0).RowIndex
			Else
				popupDEF1.MultiJINDEXt = grdJyu.SelectedCells.Item(grdJyu.SelectedCells.Count - 1).RowIndex
				popupDEF1.MultiJINDEXf = grdJyu.SelectedCells.Item(0).RowIndex
			End If
			' Clamps the range to data rows: a selection of rows 0 to 7 with gintJyugyo = 5
			' becomes 1 to 5.
			If popupDEF1.MultiJINDEXt > gintJyugyo Then popupDEF1.MultiJINDEXt = gintJyugyo
			If popupDEF1.MultiJINDEXf <= 0 Then popupDEF1.MultiJINDEXf = 1
			popupDEF1.GInt_SelectedCellKind = (e.ColumnIndex)
			popupDEF1.popJINDEX = popupDEF1.MultiJINDEXf
			grdJyu.Item(e.ColumnIndex, e.RowIndex).Selected = True
			Call frmJyugyo_Paint(Me, False) '2014/6/3 append
			Me.Activate()
			grdJyu.Focus()
			' The popup is placed relative to the grid at the converted X, Y.
			mdi2020.Instance.PopupJyugyo.Show(CType(sender, Control), CInt(X), CInt(Y))
			mdi2020.Instance.PopupJyugyo.BringToFront()
		Else 
			If e.Button = System.Windows.Forms.MouseButtons.Left Then
				COLSEL = e.ColumnIndex
				ROWSEL = e.RowIndex
				' Releasing on the start cell is a plain click and changes nothing; only a drag to
				' another cell runs GrdRen.
				If COLI = COLSEL AndAlso ROWI = ROWSEL Then
				Else
					Call GrdRen()
				End If
			End If
		End If
		
		Call ToolTip1.SetToolTip(grdJyu, "「○」をドラッグすると「＜＞」連続授業の設定")
	End Sub
	
	Private Sub GrdRen()
		
        ' Static, so these keep the last lesson's class, teacher and numMAX between calls.
        Static T1 As Integer, P1 As Integer, T2 As Integer
        Dim i As Integer, j As Integer, aRow As Integer
        Dim C1 As Integer, C2 As Integer, ttm As Integer, cc As Integer
        Dim Tc1 As Integer, Tc2 As Integer, ktl As Integer, ktm As Integer, kc As Integer, k As Integer
        Dim tcm As Integer, tcc As Integer, kcm As Integer
		
		' Columns 0 to 6 are not slot columns; column 6 + j is slot j, so both drag ends must be
		' in column 7 or above.
		If grdJyu.SelectedCells.Count > 0 And COLI > 6 And COLSEL > 6 Then
			
			aRow = ROWI
			JCNO = COLI
			If aRow > gintJyugyo Then aRow = gintJyugyo
			
			' Only a drag whose first and last selected cells lie in different slot columns sets a
			' consecutive lesson; otherwise just the labels are refreshed.
			If grdJyu.SelectedCells.Item(grdJyu.SelectedCells.Count - 1).ColumnIndex > 6 And grdJyu.SelectedCells.Item(0).ColumnIndex > 6 And grdJyu.SelectedCells.Item(grdJyu.SelectedCells.Count - 1).ColumnIndex <> grdJyu.SelectedCells.Item(0).ColumnIndex Then
					
				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1
				gintUpdateFlg = 1

                ' Example: COLI = 11, COLSEL = 9 gives slot range C1 = 3 to C2 = 5.
                If COLI > COLSEL Then
                    C1 = COLSEL - 6 : C2 = COLI - 6
                Else
                    C1 = COLI - 6 : C2 = COLSEL - 6
                End If
                If ROWI > ROWSEL Then
                    Tc1 = ROWSEL : Tc2 = ROWI
                Else
                    Tc1 = ROWI : Tc2 = ROWSEL
                End If
				' A range that starts at row 0 exits here, before the labels are refreshed.
				If Tc1 > 0 Then
					For i = Tc1 To Tc2
						Call sItteJ(i)
						' Applies the consecutive setting over slots C1..C2 of each dragged row;
						' column 0 of each row is then cleared.
						Call sRenTan(i, C1, C2, 2) '2004/07/11
						grdJyu.Item(0, i).Value = ""
					Next 
					' Runs before the redraw so the glyph loop reads the intHOPT values it
					' produced.
					Call sJSSETALL(True)
                    For i = Tc1 To Tc2
                        For j = C1 To C2
                            ' Codes in the 10s and 30s share glyphs, as do the 20s and 40s: x0
                            ' single, x1 start, x2 middle, x3 end; 0 blanks the cell and 14–19 or
                            ' 34–39 leave it unchanged.
                            Select Case JUGYO(i).intNKJH(j).intHOPT
                                Case 10, 30
                                    grdJyu.Item(6 + j, i).Value = "○"
                                Case 14, 15, 16, 17, 18, 19, 34, 35, 36, 37, 38, 39

                                Case 0
                                    grdJyu.Item(6 + j, i).Value = ""
                                Case 20, 40
                                    grdJyu.Item(6 + j, i).Value = "確"
                                Case 11, 31
                                    grdJyu.Item(6 + j, i).Value = "＜"
                                Case 21, 41
                                    grdJyu.Item(6 + j, i).Value = "≪"
                                Case 12, 32
                                    grdJyu.Item(6 + j, i).Value = "－"
                                Case 22, 42
                                    grdJyu.Item(6 + j, i).Value = "＝"
                                Case 13, 33
                                    grdJyu.Item(6 + j, i).Value = "＞"
                                Case 23, 43
                                    grdJyu.Item(6 + j, i).Value = "≫"
                            End Select
                        Next
                    Next
				Else
					Exit Sub
				End If
			End If
			
			If Not aRow <= gintJyugyo Then
				grdJyu.Enabled = True
				Exit Sub
			End If
			
            ' Class (T1) and teacher (P1) come from the row's first CRLT entry, not from every
            ' entry.
            T1 = JUGYO(aRow).CRLT(0).intC
            P1 = JUGYO(aRow).CRLT(0).intT
            T2 = JUGYO(aRow).numMAX

            ' OLE colour 255 is red; the teacher label turns red when fTJcheck returns a positive
            ' value, unless it reports k = 1.
            If fTJcheck(P1, ttm, cc, ktm, ktl, k) > 0 AndAlso Not k = 1 Then
                lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(255)
            Else
                lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            End If
            If P1 <= gintTeach And P1 > 0 Then
                lblT(0).Text = Trim(Teach(P1).strName) + "先生の授業"
            Else
                lblT(0).Text = ""
            End If
            ' Shows the ttm and ktm counts that fTJcheck returns through its ByRef arguments.
            lblT(1).Text = ttm & " / " & ktm

            If fCJcheck(T1, tcm, tcc, kcm, kc) > 0 Then
                lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(255)
            Else
                lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            End If

            ' Indexes outside 1..gintClass leave the class label empty instead of reading
            ' Class_Renamed.
            If T1 <= gintClass And T1 > 0 Then
                lblC(0).Text = Trim(Class_Renamed(T1).strName) + " の授業"
            Else
                lblC(0).Text = ""
            End If
            lblC(1).Text = tcm & " / " & kcm

			' Repaints all forms and then this form so the grid and labels match the new lesson
			' data.
			Call sfrmPaintALLnMe(Me, False)
			Call frmJyugyo_Paint(Me, True)
			
		End If
	End Sub
	
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        ' Only sets DwnFlg; the button, shift and coordinate locals above are not read.
        DwnFlg = 1
    End Sub
	
	Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
		
		' Reentrancy guard: DoEvents at the end can deliver another MouseMove before this call
		' finishes, and such calls return at once.
		Static msgMove As Boolean
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		If (X < 0) Or (Y < 0) Then Exit Sub
		' A zero slot size means Picture1's layout is not set yet, and the division below would
		' fail.
		If (pXX = 0) Or (pYY = 0) Then Exit Sub
		If msgMove Then Exit Sub
		msgMove = True
		On Error Resume Next
        Dim Jone As Integer
        Dim DDIN As Integer
        Dim HHIN As Integer
		Dim DDh As Integer
		Dim HHh As Integer
		Dim aRow As Integer
        Dim cr As Integer
		Dim cr2 As Integer
		If grdJyu.SelectedCells.Count > 0 Then
			aRow = grdJyu.SelectedCells.Item(0).RowIndex
		Else
			msgMove = False
			Exit Sub
		End If
		cr = aRow
		' Example: pXX = 40 and X = 95 gives Int(2.375) + 1 = day 3; period is found the same way
		' from Y.
		DDh = Int(X / pXX) + 1
		HHh = Int(Y / pYY) + 1
		' Pointer past the last day or period: clear the guard and leave without changing the
		' tooltip.
		If DDh > gintDay Or HHh > gintHour Then
			msgMove = False
			Exit Sub
		End If
		DDIN = DDh
		HHIN = HHh
		
		' Jone starts as the raw slot code; codes with no Case below keep that value for the later
		' checks.
		Jone = JUGYO(cr).iOPT(DDIN, HHIN)
		
		Select Case JUGYO(cr).iOPT(DDIN, HHIN)
			Case 10
				Jone = 2
				Call ToolTip1.SetToolTip(Picture1, "授業が配置されています")
			Case 11, 12, 13
				Jone = 58
				Call ToolTip1.SetToolTip(Picture1, "授業が配置されています")
			Case 20
				Jone = 6
				Call ToolTip1.SetToolTip(Picture1, "確定授業として配置されています")
			Case 21, 22, 23
				Jone = 62
				Call ToolTip1.SetToolTip(Picture1, "確定授業として配置されています")
			Case 40
				Jone = 4
				Call ToolTip1.SetToolTip(Picture1, "確定選択授業として配置されています")
			Case 41, 42, 43
				Jone = 60
				Call ToolTip1.SetToolTip(Picture1, "確定選択授業として配置されています")
			Case 90, 91
				Jone = 41
				Call ToolTip1.SetToolTip(Picture1, "科目の禁制時間です")
			Case 99
				Jone = 49
				Call ToolTip1.SetToolTip(Picture1, "先生の禁制時間です")
		End Select
		
		' A class availability code of 0, 90 or 99 overrides everything above with 100, "cannot be
		' placed here".
		Select Case Class_Renamed(JUGYO(cr).CRLT(0).intC).iOPT.iNM(DDIN, HHIN)
			Case 0, 90, 99
				Jone = 100
				Call ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
		End Select
		
		' Other lessons already in this class's slot: each may change Jone only while it is still
		' 1, 9 or 30, so a blocked code is never replaced.
		If (InClass2020(JUGYO(cr).CRLT(0).intC).DDHH(DDIN)(HHIN).IntNumZero > 0) Then
			For cr2 = 1 To InClass2020(JUGYO(cr).CRLT(0).intC).DDHH(DDIN)(HHIN).IntNumZero
				Select Case InClass2020(JUGYO(cr).CRLT(0).intC).DDHH(DDIN)(HHIN).IntNKJH_AR(cr2).intHOPT
					Case 20, 21, 22, 23
						If Jone = 1 Or Jone = 9 Then
							Jone = 30
							Call ToolTip1.SetToolTip(Picture1, "クラスに他の確定授業が配置されています")
						End If
					Case 30, 31, 32, 33
						If Jone = 1 Or Jone = 9 Or Jone = 30 Then
							Jone = 27
							Call ToolTip1.SetToolTip(Picture1, "クラスに他の選択授業が配置されています")
						End If
					Case 40, 41, 42, 43
						If Jone = 1 Or Jone = 9 Or Jone = 30 Then
							Jone = 31
							Call ToolTip1.SetToolTip(Picture1, "クラスに他の確定の選択授業が配置されています")
						End If
				End Select
			Next 
		End If
		
		' Room checks add to the blocked code: 100 becomes 210; any other value becomes 200, "room
		' unavailable".
		Select Case Room(JUGYO(cr).CRLT(0).intR).iOPT.iNM(DDIN, HHIN)
			Case 0, 90, 99
				If Jone = 100 Then
					Jone = 210
					Call ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
				Else
					Jone = 200
					Call ToolTip1.SetToolTip(Picture1, "指定された教室が使用できません")
				End If
		End Select
		
		' Subject blocks combine with earlier ones: 100→410, 210→430, 200→420, otherwise 400.
		Select Case Lesson(JUGYO(cr).CRLT(0).intL).iOPT.iNM(DDIN, HHIN)
			Case 0, 90, 99
				If Jone = 100 Then
					Jone = 410
					Call ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
				ElseIf Jone = 210 Then 
					Jone = 430
					Call ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
				ElseIf Jone = 200 Then 
					Jone = 420
					Call ToolTip1.SetToolTip(Picture1, "指定された教室が使用できません")
				Else
					Jone = 400
					Call ToolTip1.SetToolTip(Picture1, "科目の禁制時間です")
				End If
		End Select
		
		' Teacher blocks add 800 where possible: 210→1010, 410→1210, 430→1230; 400 becomes 840,
		' "teacher and subject blocked".
		Select Case Teach(JUGYO(cr).CRLT(0).intT).iOPT.iNM(DDIN, HHIN)
			Case 0, 90, 99
				If Jone = 100 Then
					Jone = 810
					Call ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
				ElseIf Jone = 210 Or Jone = 410 Or Jone = 430 Then 
					Jone = Jone + 800
					Call ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
				ElseIf Jone = 200 Then 
					Jone = 820
					Call ToolTip1.SetToolTip(Picture1, "指定された教室が使用できません")
				ElseIf Jone = 400 Then 
					Jone = 840
					Call ToolTip1.SetToolTip(Picture1, "先生と科目の禁制時間です")
				Else
					Jone = 800
					Call ToolTip1.SetToolTip(Picture1, "先生の禁制時間です")
				End If
		End Select
		
		' The teacher's other lessons in this slot only replace Jone values 1, 9, 30 or 33, so
		' earlier blocks keep their tooltip.
		If (InTeach2020(JUGYO(cr).CRLT(0).intT).DDHH(DDIN)(HHIN).IntNumZero > 0) Then
			For cr2 = 1 To InTeach2020(JUGYO(cr).CRLT(0).intT).DDHH(DDIN)(HHIN).IntNumZero
				Select Case InTeach2020(JUGYO(cr).CRLT(0).intT).DDHH(DDIN)(HHIN).IntNKJH_AR(cr2).intHOPT
					Case 20, 21, 22, 23
						If Jone = 1 Or Jone = 9 Or Jone = 33 Then
							Jone = 26
							Call ToolTip1.SetToolTip(Picture1, "先生に他の確定授業が配置されています")
						End If
					Case 30, 31, 32, 33
						If Jone = 1 Or Jone = 9 Or Jone = 30 Or Jone = 33 Then
							Jone = 27
							Call ToolTip1.SetToolTip(Picture1, "先生に他の選択授業が配置されています")
						End If
					Case 40, 41, 42, 43
						If Jone = 1 Or Jone = 9 Or Jone = 30 Or Jone = 33 Then
							Jone = 28
							Call ToolTip1.SetToolTip(Picture1, "先生に他の選択の確定授業が配置されています")
						End If
				End Select
			Next 
		End If
		
		' Because of On Error Resume Next, a failing index above still reaches this point, so
		' msgMove is always cleared.
		System.Windows.Forms.Application.DoEvents()
		msgMove = False
	End Sub
	
	
End Class
