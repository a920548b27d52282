' Handles the options form: each check box sets a global option flag, saves it with SaveSetting
' under the "OPTION" section, and enables or disables the controls that depend on it. Several
' flags are switched off by negating them rather than zeroing them, so switching back on through
' Math.Abs restores the earlier magnitude. Every check handler returns at once until
' frmOption_Load sets sFin, so state changes raised while the form is still being prepared neither
' save nor repaint. Handlers whose change alters the displayed timetable call sfrmPaintALLnMe. Two
' combo boxes edit grid cells in place and commit their choice into arrays when they lose focus.
Option Strict Off
Option Explicit On
Partial Public Class frmOption
	Inherits System.Windows.Forms.Form
	
#Region "Windows フォーム デザイナによって生成されたコード "
#End Region
	
	''' <summary>
	''' Turning obi mode on and off works as a pair. Unchecking negates gintOBIFLG and makes
	''' gintONAJI positive again, then re-enables the dependent controls. Checking does the reverse,
	''' clears a group of options that cannot be combined with obi mode, and disables their
	''' controls. Reform records whether the timetable must be repainted.
	''' </summary>
	Private Sub CheckObi_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckObi.CheckStateChanged
		Dim Reform As Short
		If Not sFin Then Exit Sub
		If CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			Reform = 1
			' Keeps the magnitude and only flips the sign, e.g. 2 becomes -2, and -2 stays -2, so
			' checking again restores 2.
			gintOBIFLG = -System.Math.Abs(gintOBIFLG)
			TextObi.Enabled = False
			CheckNIDOBI.Enabled = False
			gintONAJI = System.Math.Abs(gintONAJI)
			CheckABC.Enabled = True
			
			CheckNIDO.Enabled = True
			' gintONAJI is non-negative after the Abs above, so 0 shows as Unchecked and 1 as
			' Checked.
			CheckNIDO.CheckState = gintONAJI
			
			CheckAfterCL_AB.Enabled = True
			CheckAfterTE_AB.Enabled = True
			' The two sub-options become available only when gintONAJI is nonzero.
			If gintONAJI > 0 Then
				CheckNIDOJS.Enabled = True
				CheckNIDOSEN.Enabled = True
			End If
			' Restores these boxes from their globals, which the checked branch zeroes, so after a
			' checked-then-unchecked round trip they come back unchecked.
			CheckNoOverHiruyasumi.CheckState = GintNoOverHiruyasumi
			CheckNoTndm.CheckState = gintNoTndm
			
			CheckJIKAN.Enabled = True
			TextDAY.Enabled = True
			CheckREN.Enabled = True
			TextRen.Enabled = True
			CheckRENBRK.Enabled = True
			
			Check1Jikan.Enabled = True
			CheckNoTndm.Enabled = True
			Text1JKN.Enabled = True
			Check1JKin.Enabled = True
			CheckGOZEN.Enabled = True
			CheckCLREN.Enabled = True
			CheckNARABI.Enabled = True
			CheckNoOverHiruyasumi.Enabled = True
			Label2(0).Enabled = True
			Label2(1).Enabled = True
		Else
			' Repaints only on a real switch-on, i.e. when the stored value was negative; a value
			' that is already positive skips the redraw.
			If gintOBIFLG <> System.Math.Abs(gintOBIFLG) Then Reform = 1
			gintOBIFLG = System.Math.Abs(gintOBIFLG)
			TextObi.Enabled = True
			CheckNIDOBI.Enabled = True
			' Negated rather than zeroed so that the unchecked branch can recover the earlier
			' value with Abs.
			gintONAJI = -System.Math.Abs(gintONAJI)
			' These options are cleared outright rather than negated, so their earlier values are
			' not restored when obi mode is turned off.
			gintTCLSRen = 0
			CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckNoTndm.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckNoOverHiruyasumi.CheckState = System.Windows.Forms.CheckState.Unchecked
			GintNoOverHiruyasumi = 0
			gintNoTndm = 0
			
			gintABC = 0
			CheckABC.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckABC.Enabled = False
			CheckAfterCL_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckAfterCL_AB.Enabled = False
			CheckAfterTE_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckAfterTE_AB.Enabled = False
			CommandABC.Enabled = False
			CheckNIDO.Enabled = False
			CheckNIDOJS.Enabled = False
			CheckNIDOSEN.Enabled = False
			CheckJIKAN.Enabled = False
			CheckNoTndm.Enabled = False
			TextDAY.Enabled = False
			CheckREN.Enabled = False
			TextRen.Enabled = False
			CheckRENBRK.Enabled = False
			
			Check1Jikan.Enabled = False
			Text1JKN.Enabled = False
			Check1JKin.Enabled = False
			CheckGOZEN.Enabled = False
			CheckCLREN.Enabled = False
			CheckNARABI.Enabled = False
			CheckNoOverHiruyasumi.Enabled = False
			Label2(0).Enabled = False
			Label2(1).Enabled = False
		End If
		' The saved value keeps its sign, so a negative number in the registry means "off,
		' remembering this magnitude".
		SaveSetting("ideaAI2026T", "OPTION", "OBIFLG", CStr(gintOBIFLG))
		' Reform is always 1 in the unchecked branch, so switching obi mode off always repaints.
		If Reform = 1 Then Call sfrmPaintALLnMe(Me, False)
	End Sub
	
	
	''' <summary>
	''' Stores a plain 0/1 flag with no sign convention and no repaint.
	''' </summary>
	Private Sub CheckOSIDASI_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckOSIDASI.CheckStateChanged
		If Not sFin Then Exit Sub
		If CheckOSIDASI.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			gintOSIDASI = 0
		Else
			gintOSIDASI = 1
		End If
		SaveSetting("ideaAI2026T", "OPTION", "OSIDASI", CStr(gintOSIDASI))
	End Sub
	
	Private Sub CheckOSIDASIRoom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckOSIDASIRoom.CheckStateChanged
		If Not sFin Then Exit Sub
		If CheckOSIDASIRoom.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			gintOSIDASIRoom = 0
		Else
			gintOSIDASIRoom = 1
		End If
		SaveSetting("ideaAI2026T", "OPTION", "OSIDASIR", CStr(gintOSIDASIRoom))
	End Sub
	
	''' <summary>
	''' Uses the same sign convention for gintOPTREN. When the option is turned on, a stored count
	''' of zero is replaced by a default of 3.
	''' </summary>
	Private Sub CheckREN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckREN.CheckStateChanged
		Dim Reform As Short
		If Not sFin Then Exit Sub
		If CheckREN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			Reform = 1
			gintOPTREN = -System.Math.Abs(gintOPTREN)
			TextRen.Enabled = False
			CheckRENBRK.Enabled = False
		Else
			If gintOPTREN <> System.Math.Abs(gintOPTREN) Then Reform = 1
			gintOPTREN = System.Math.Abs(gintOPTREN)
			' Example: -4 becomes 4 and keeps that value, while 0 becomes 3 and TextRen is updated
			' to match.
			If gintOPTREN = 0 Then
				gintOPTREN = 3
				TextRen.Text = CStr(3)
			End If
			TextRen.Enabled = True
			' The break sub-option is available only when gintHiruyasumi is positive.
			If gintHiruyasumi > 0 Then
				CheckRENBRK.Enabled = True
			Else
				CheckRENBRK.Enabled = False
			End If
		End If
		SaveSetting("ideaAI2026T", "OPTION", "OPTREN", CStr(gintOPTREN))
		If Reform = 1 Then Call sfrmPaintALLnMe(Me, False)
	End Sub
	
	''' <summary>
	''' The mapping is inverted: an unchecked box stores 1 and a checked box stores 0. A repaint
	''' happens only when the stored value actually changes.
	''' </summary>
	Private Sub CheckRENBRK_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckRENBRK.CheckStateChanged
		Dim Reform As Short
		If Not sFin Then Exit Sub
		If CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			If gintOPTRENBRK <> 1 Then Reform = 1
			gintOPTRENBRK = 1
		Else
			If gintOPTRENBRK <> 0 Then Reform = 1
			gintOPTRENBRK = 0
		End If
		SaveSetting("ideaAI2026T", "OPTION", "OPTRENBRK", CStr(gintOPTRENBRK))
		If Reform = 1 Then Call sfrmPaintALLnMe(Me, False)
	End Sub
	
	Private Sub CheckSMASK_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSMASK.CheckStateChanged
		If Not sFin Then Exit Sub
		If CheckSMASK.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			gintSMASK = 0
		Else
			gintSMASK = 1
		End If
		SaveSetting("ideaAI2026T", "OPTION", "SMASK", CStr(gintSMASK))
		' Unlike the neighbouring flags, this one repaints on every change.
		Call sfrmPaintALLnMe(Me, False)
	End Sub
	
	Private Sub CheckTEIAN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTEIAN.CheckStateChanged
		If Not sFin Then Exit Sub
		If CheckTEIAN.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			gintTEIAN = 0
		Else
			gintTEIAN = 1
		End If
		SaveSetting("ideaAI2026T", "OPTION", "TEIAN", CStr(gintTEIAN))
	End Sub
	
	''' <summary>
	''' Uses the sign convention for gintTryLIMIT. On re-enable, any magnitude of 5 or less is reset
	''' to 30, e.g. -4 gives 30 and -50 gives 50.
	''' </summary>
	Private Sub CheckTryLIMIT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTryLIMIT.CheckStateChanged
		If Not sFin Then Exit Sub
		If CheckTryLIMIT.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			gintTryLIMIT = -System.Math.Abs(gintTryLIMIT)
		Else
			gintTryLIMIT = System.Math.Abs(gintTryLIMIT)
			If gintTryLIMIT <= 5 Then gintTryLIMIT = 30
		End If
		' TextTRY always shows the magnitude, so the limit stays visible while the option is off.
		TextTRY.Text = CStr(System.Math.Abs(gintTryLIMIT))
		SaveSetting("ideaAI2026T", "OPTION", "OPTTRYLIMIT", CStr(gintTryLIMIT))
	End Sub
	
	''' <summary>
	''' Enter commits the current choice through ComboL_Leave. Escape first resets the selection to
	''' L0 and then takes the same commit path. Setting KeyAscii to 0 marks the key as handled, so
	''' the character is not passed on.
	''' </summary>
	Private Sub ComboL_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ComboL.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			KeyAscii = 0
			Call ComboL_Leave(ComboL, New System.EventArgs())
		ElseIf KeyAscii = System.Windows.Forms.Keys.Escape Then
			ComboL.SelectedIndex = L0
			KeyAscii = 0
			Call ComboL_Leave(ComboL, New System.EventArgs())
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' jnum is the grid column and JNO the row. Column jnum maps to index jnum-1 of gintOPTKam, so
	''' column 1 has no stored value and is left alone. A new valid choice bumps the move counters,
	''' sets gintUpdateFlg, calls sItteO before the array is overwritten, and extends gintOPTKamMAX
	''' to cover the edited row. Otherwise the cell is rewritten from the stored value. In every
	''' case the combo is hidden afterwards.
	''' </summary>
	Private Sub ComboL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboL.Leave
		If jnum > 1 Then
			If ComboL.SelectedIndex <> gintOPTKam(jnum - 1, JNO) And ComboL.SelectedIndex >= 0 Then
				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1
				gintUpdateFlg = 1
				Call sItteO()
				If JNO > gintOPTKamMAX Then gintOPTKamMAX = JNO
				If ComboL.SelectedIndex >= 0 Then
					gintOPTKam(jnum - 1, JNO) = ComboL.SelectedIndex
					grdABC.Item(jnum, JNO).Value = Trim(Lesson(gintOPTKam(jnum - 1, JNO)).strName)
				End If
			Else
				grdABC.Item(jnum, JNO).Value = Trim(Lesson(gintOPTKam(jnum - 1, JNO)).strName)
			End If
		ElseIf jnum = 1 Then
		End If
		ComboL.Visible = False
	End Sub
	
	''' <summary>
	''' Follows the same commit rules as ComboL_Leave, but writes into the working copy wkAfterCLTEs
	''' and grows wkAfterMaxCountCLTE, leaving the global arrays untouched.
	''' </summary>
	Private Sub ComboL_CLTEAB_Leave(sender As Object, e As EventArgs) Handles ComboL_CLTEAB.Leave
		If ColCLTE > 1 Then
			If ComboL_CLTEAB.SelectedIndex <> wkAfterCLTEs(ColCLTE - 1, RowCLTE) And ComboL_CLTEAB.SelectedIndex >= 0 Then
				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1
				gintUpdateFlg = 1
				Call sItteO()
				If RowCLTE > wkAfterMaxCountCLTE Then wkAfterMaxCountCLTE = RowCLTE
				
				If ComboL_CLTEAB.SelectedIndex >= 0 Then
					wkAfterCLTEs(ColCLTE - 1, RowCLTE) = ComboL_CLTEAB.SelectedIndex
					DGV_CLTEAB.Item(ColCLTE, RowCLTE).Value = Trim(Lesson(wkAfterCLTEs(ColCLTE - 1, RowCLTE)).strName)
				End If
			Else
				DGV_CLTEAB.Item(ColCLTE, RowCLTE).Value = Trim(Lesson(wkAfterCLTEs(ColCLTE - 1, RowCLTE)).strName)
			End If
		ElseIf ColCLTE = 1 Then
			
		End If
		ComboL_CLTEAB.Visible = False
	End Sub
	
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Try
			Me.Close()
		Catch ex As Exception
			
		End Try
	End Sub
	
	''' <summary>
	''' Hides the panel, reruns the AI preparation steps in order, and then repaints.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Picture2.Visible = False
		AllSJ_PrepareAI()
		JugyoPrepareAI_ABC()
		Call sfrmPaintALLnMe(Me, False)
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		TabOptions.SelectedTab = TabSP
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		Picture5.Visible = False
		Call sfrmPaintALLnMe(Me, False)
	End Sub
	
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click, Button3.Click
		TabOptions.SelectedTab = TabHyoji
	End Sub
	
	''' <summary>
	''' Shows the Picture2 panel and refreshes the lesson list with LessonCHG before painting, so
	''' the grid draws from current lessons.
	''' </summary>
	Private Sub CommandABC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandABC.Click
		Picture2.Visible = True
		Picture2.Enabled = True
		LessonCHG()
		Picture2_Paint(Picture2)
	End Sub
	
	''' <summary>
	''' Clone gives a separate integer array, so grid edits change only wkAfterCLTEs.
	''' wkAfterTypeOfCLTE is set to 1 for the CL set here and to 2 for the TE set in the TE handler.
	''' </summary>
	Private Sub ButtonAfterCL_AB_Click(sender As Object, e As EventArgs) Handles ButtonAfterCL_AB.Click
		PanelAfterCLTE.Visible = True
		PanelAfterCLTE.Enabled = True
		LessonCHG()
		wkAfterTypeOfCLTE = 1
		wkAfterCLTEs = CType(gintOPTAfterCLs.Clone(), Integer(,))
		wkAfterMaxCountCLTE = gintOPTAfterCLMAX
		Call draw_DGV_CLTEAB()
	End Sub
	
	Private Sub ButtonAfterTE_AB_Click(sender As Object, e As EventArgs) Handles ButtonAfterTE_AB.Click
		PanelAfterCLTE.Visible = True
		PanelAfterCLTE.Enabled = True
		LessonCHG()
		wkAfterTypeOfCLTE = 2
		wkAfterCLTEs = CType(gintOPTAfterTEs.Clone(), Integer(,))
		wkAfterMaxCountCLTE = gintOPTAfterTEMAX
		Call draw_DGV_CLTEAB()
	End Sub
	
	Private Sub CommandMASK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandMASK.Click
		Picture5.Visible = True
		Picture5.Enabled = True
		Picture5_Paint()
	End Sub
	
	''' <summary>
	''' Opens the dialog modally over the main window and repaints once it closes.
	''' </summary>
	Private Sub CommandMASKT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandMASKT.Click
		frmMASKTeachSEL.Instance.ShowDialog(mdi2020.Instance)
		Call sfrmPaintALLnMe(Me, False)
	End Sub
	
	''' <summary>
	''' Builds the control arrays first. Option1 is padded with Nothing so that the indexes 2, 6,
	''' 10, 15 and 18 match the designer names. On Error Resume Next then lets the rest of the load
	''' continue past any failing statement.
	''' </summary>
	Private Sub frmOption_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Label1 = New System.Windows.Forms.Label() {_Label1_0, _Label1_1}
		Label2 = New System.Windows.Forms.Label() {_Label2_0, _Label2_1, _Label2_2, _Label2_3, _Label2_4}
		
		Option1 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, _Option1_2, Nothing, Nothing, Nothing, _Option1_6, Nothing, Nothing, Nothing, _Option1_10, Nothing, Nothing, Nothing, Nothing, _Option1_15, Nothing, Nothing, _Option1_18}
		Option2 = New System.Windows.Forms.RadioButton() {_Option2_0, _Option2_1, _Option2_2, _Option2_3, _Option2_4}
		On Error Resume Next
		
		Const C100 As String = vbCrLf & "　自動駒入れでは非推奨です"
		Const C101 As String = vbCrLf & "　赤駒自動振替では場合により非常に時間がかかります"
		' Appends warnings to three tooltips, and fewer logical cores means more warnings. Example
		' with 8 cores (Case 6 To 9): Option1(10) and Option1(15) gain C100, while Option1(18)
		' gains both C100 and C101. From 10 cores up, Option1(10) is left unchanged.
		Select Case GIntCPUCores
			Case Is < 4
				ToolTip1.SetToolTip(Option1(10), ToolTip1.GetToolTip(Option1(10)) & C100 & C101)
				ToolTip1.SetToolTip(Option1(15), ToolTip1.GetToolTip(Option1(15)) & C100 & C101)
				ToolTip1.SetToolTip(Option1(18), ToolTip1.GetToolTip(Option1(18)) & C100 & C101)
			Case 4, 5
				ToolTip1.SetToolTip(Option1(10), ToolTip1.GetToolTip(Option1(10)) & C100)
				ToolTip1.SetToolTip(Option1(15), ToolTip1.GetToolTip(Option1(15)) & C100 & C101)
				ToolTip1.SetToolTip(Option1(18), ToolTip1.GetToolTip(Option1(18)) & C100 & C101)
			Case 6 To 9
				ToolTip1.SetToolTip(Option1(10), ToolTip1.GetToolTip(Option1(10)) & C100)
				ToolTip1.SetToolTip(Option1(15), ToolTip1.GetToolTip(Option1(15)) & C100)
				ToolTip1.SetToolTip(Option1(18), ToolTip1.GetToolTip(Option1(18)) & C100 & C101)
			Case 10 To 14
				ToolTip1.SetToolTip(Option1(18), ToolTip1.GetToolTip(Option1(18)) & C100 & C101)
				ToolTip1.SetToolTip(Option1(15), ToolTip1.GetToolTip(Option1(15)) & C100)
			Case Is > 14
				' Above 14 cores, Option1(18) drops the C101 warning only if the CPU frequency
				' exceeds 3500 or there are at least 16 physical cores.
				If GIntCPUFRQ > 3500 OrElse GIntRealCPUCores >= 16 Then
					ToolTip1.SetToolTip(Option1(18), ToolTip1.GetToolTip(Option1(18)) & C100)
					ToolTip1.SetToolTip(Option1(15), ToolTip1.GetToolTip(Option1(15)) & C100)
				Else
					ToolTip1.SetToolTip(Option1(18), ToolTip1.GetToolTip(Option1(18)) & C100 & C101)
					ToolTip1.SetToolTip(Option1(15), ToolTip1.GetToolTip(Option1(15)) & C100)
				End If
		End Select
		' The stored index selects one of the five Option2 buttons and defaults to "0". A value
		' outside 0 to 4 raises an error, which On Error Resume Next passes over.
		gstrOptReg = GetSetting("ideaAI2026T", "USER", "gstrOptReg", "0")
		Option2(CShort(gstrOptReg)).Checked = True
		Option2(1).Text = GetSetting("ideaAI2026T", "OPTION1", "SetteiName", "オプション１")
		Option2(2).Text = GetSetting("ideaAI2026T", "OPTION2", "SetteiName", "オプション２")
		Option2(3).Text = GetSetting("ideaAI2026T", "OPTION3", "SetteiName", "オプション３")
		' A single user gets only the TabKoma and TabHyoji tabs; in every other case Redesign lays
		' out the form.
		If gintUsers = 1 Then
			TabOptions.Controls.Clear()
			TabOptions.Controls.Add(TabKoma)
			TabOptions.Controls.Add(TabHyoji)
		Else
			Call Redesign()
		End If
		' Set only after the initial control states are assigned, so those assignments do not
		' trigger the save and repaint handlers.
		sFin = True
		
		' Scales the design size by the font ratio; for example, a ratio of 1.25 gives 284 x 576.
		Me.Size = New System.Drawing.Size(CInt(355 / GSngSysFntHRatio), CInt(720 / GSngSysFntHRatio))
		Call DGVColWidAdjust(grdABC)
		Call DGVColWidAdjust(DGV_CLTEAB)
		
		' Shows a one-time guide for the tab that opens first. Each tab has its own MES flag,
		' which is set to 1 once its guide has been shown.
		If TabOptions.SelectedTab Is TabKoma Then
			If MESfrmOption = 0 Then
				gstrGuideMES(1) = "授業を操作する際などのオプション条件を指定します。" & vbCr & vbCr & "オプションはいつでも変更出来、変更後の動作に対して有効になります。既に配置されている授業が残り駒にされることはありません"
				gintGuideFLG = 1
				frmAutoReport.Instance.Visible = True
				gintGuideNum = 0
				MESfrmOption = 1
			End If
		ElseIf TabOptions.SelectedTab Is TabHyoji Then
			If MESfrmOptionV = 0 Then
				gstrGuideMES(1) = "表示などの動作についてのオプション条件を指定します。" & vbCr & vbCr & "オプションはいつでも変更でき、変更後の操作に対して有効になります"
				gintGuideFLG = 1
				frmAutoReport.Instance.Visible = True
				gintGuideNum = 0
				MESfrmOptionV = 1
			End If
		ElseIf TabOptions.SelectedTab Is TabSP Then
			If MESfrmOptionSP = 0 Then
				gstrGuideMES(1) = "スクールパック製品だけのオプション条件を指定します。"
				gintGuideFLG = 1
				frmAutoReport.Instance.Visible = True
				gintGuideNum = 0
				MESfrmOptionSP = 1
			End If
		End If
	End Sub
	
End Class
