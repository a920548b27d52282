' Handles the print settings form's option buttons, text fields and preview. Each control change
' writes its choice into shared global settings, saves some of them with SaveSetting under the
' ideaAI2026T key, and then repaints the preview through PicPreView_Paint. PicPreView_Paint builds
' the title, runs sINSATU for the current page, and sets the page label, the navigation buttons
' and the zoom. pdPreview_PrintPage then draws that one page by dispatching on gintPrnBANGO to the
' matching prn routine. Most handlers return at once until sfin is True, so setting controls
' during form setup causes no saves or repaints.
Option Strict Off
Option Explicit On
Partial Public Class PrnSet
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Treats a MouseUp as a double click when the event reports two clicks, or when it arrives
	''' re-entrantly during the DoEvents call in the Else branch of an earlier MouseUp, while
	''' secondtime is still True; secondtime is cleared again in both branches.
	''' </summary>
	Private Sub Option2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_5.MouseUp, _Option2_4.MouseUp, _Option2_3.MouseUp, _Option2_2.MouseUp, _Option2_1.MouseUp, _Option2_0.MouseUp
		Call System.Windows.Forms.Application.DoEvents()
		' Static, so its value survives between calls and is shared by all six slot buttons.
		Static secondtime As Boolean = False
		
		If secondtime = True Or e.Clicks = 2 Then
			Call Option2_MouseDoubleClick(sender, e)
			secondtime = False
		Else
			secondtime = True
			Call System.Windows.Forms.Application.DoEvents()
			secondtime = False
		End If
	End Sub
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_5.CheckedChanged, _Option2_4.CheckedChanged, _Option2_3.CheckedChanged, _Option2_2.CheckedChanged, _Option2_1.CheckedChanged, _Option2_0.CheckedChanged
		If sfin = False Then Exit Sub
		
		If eventSender.Checked Then
			' The button's Tag is the settings slot number, which becomes gstrPrtReg below; Tag 3
			' gives the string "3" and so the "Print3" section used by the other handlers.
			Dim Index As Integer = eventSender.Tag
			On Error Resume Next
			' The slot buttons, printer combo and setti are disabled while a slot switches, so no
			' second switch can start mid-way; with On Error Resume Next the loops leave at the
			' first error.
			setti.Enabled = False
			comPrnSetPrinter.Enabled = False
			Dim i As Integer
			For i = 0 To 5
				Option2(i).Enabled = False
				If Err.Number <> 0 Then Exit Sub
			Next 
			
			' subSetPrinterReg runs while gstrPrtReg still names the previous slot, before the new
			' slot number is saved and subGetReg(1) is called.
			Call subSetPrinterReg()
			
			gstrPrtReg = Trim(Index)
			SaveSetting("ideaAI2026T", "USER", "gstrPrtReg", gstrPrtReg)
			Call subGetReg(1)
			
			' The print-type and layout buttons are checked to match the values now in
			' gintPrnBANGO and gintPrintSNPP, the latter taken as an absolute value before
			' indexing.
			optSenakuPrn1(gintPrnBANGO).Checked = True
			Option3(System.Math.Abs(gintPrintSNPP)).Checked = True
			
			' A slot with no setting name prompts for one, but only while the form is visible, so
			' loading during setup never opens the input box.
			If gstrPrintSettei = "" And Me.Visible Then
				Call Option2_DblClick(Index)
			End If
			For i = 0 To 5
				Option2(i).Enabled = True
				If Err.Number <> 0 Then Exit Sub
			Next 
			
			Call fmdcPrnSettei_Paint(Me)
			
			comPrnSetPrinter.Enabled = True
			setti.Enabled = True
			Call PicPreView_Paint(Me)
			PicPreview.InvalidatePreview()
		End If
	End Sub
	Private Sub Option2_DblClick(ByRef Index As Integer)
		
		' The prompt is prefilled with the current name; an empty result keeps that name, which is
		' still written back below.
		Dim strKei As String = FandS.InhInputBox("六文字以下で印刷設定名を入力してください", "印刷設定名変更", gstrPrintSettei, -1, -1)
		If strKei <> "" Then
			Option2(Index).Text = Trim(strKei)
			' In VB a True comparison is -1 and * binds before +, so only the last test is halved:
			' 6 characters give 9 points, 7 give 8, 8 give 7, and 9 or more give 6.5.
			Option2(Index).Font = FandS.NFontSize(Option2(Index).Font, 9.0F + (Len(Trim(strKei)) > 6) + (Len(Trim(strKei)) > 7) + (Len(Trim(strKei)) > 8) * 0.5F)
			gstrPrintSettei = Option2(Index).Text
		End If
		
		' The name is stored per slot in the "Print" plus slot-number section, next to PrnBANGO.
		SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "SetteiName", gstrPrintSettei)
		
	End Sub
	Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option3_8.CheckedChanged, _Option3_6.CheckedChanged, _Option3_4.CheckedChanged, _Option3_1.CheckedChanged
		If sfin = False Then Exit Sub
		
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			' Both the saved and the working layout take the chosen button's Tag, and the preview
			' restarts at page 1.
			gintPrintSNPP = Index
			gintPrintNPP = Index
			gintViewPage = 1
			Call PicPreView_Paint(Me)
			PicPreview.InvalidatePreview()
		End If
	End Sub
	
	''' <summary>
	''' Not wired to a control event here. PicPreView_Paint ignores its argument, so passing
	''' PicPreview instead of Me makes no difference.
	''' </summary>
	Private Sub Option4_Click(ByRef Index As Integer)
		gintprnRYAKUM = Index
		Call PicPreView_Paint(PicPreview)
	End Sub
	
	Private Sub OptionKei_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptionKei_0.CheckedChanged, _OptionKei_1.CheckedChanged, _OptionKei_2.CheckedChanged
		If sfin = False Then Exit Sub
		
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			gintPrintKei = Index
			Call PicPreView_Paint(Me)
			PicPreview.InvalidatePreview()
		End If
	End Sub
	Private Sub OptSen_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptSen_1.CheckedChanged, _OptSen_0.CheckedChanged
		If sfin = False Then Exit Sub
		
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			gintSenflg = Index
			' Only flag value 1 enables ChkScls and both OptsenM buttons; any other value disables
			' them.
			If gintSenflg = 1 Then
				ChkScls.Enabled = True
				OptsenM(0).Enabled = True
				OptsenM(1).Enabled = True
			Else
				ChkScls.Enabled = False
				OptsenM(0).Enabled = False
				OptsenM(1).Enabled = False
			End If
			Call PicPreView_Paint(Me)
			PicPreview.InvalidatePreview()
		End If
	End Sub
	
	Private Sub optSenakuPrn1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optSenakuPrn1_56.CheckedChanged, _optSenakuPrn1_11.CheckedChanged, _optSenakuPrn1_10.CheckedChanged, _optSenakuPrn1_6.CheckedChanged, _optSenakuPrn1_3.CheckedChanged, _optSenakuPrn1_2.CheckedChanged, _optSenakuPrn1_1.CheckedChanged, _optSenakuPrn1_12.CheckedChanged, _optSenakuPrn1_13.CheckedChanged, _optSenakuPrn1_54.CheckedChanged, _optSenakuPrn1_7.CheckedChanged, _optSenakuPrn1_4.CheckedChanged, _optSenakuPrn1_55.CheckedChanged, _optSenakuPrn1_8.CheckedChanged, _optSenakuPrn1_5.CheckedChanged
		If sfin = False Then Exit Sub
		
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			' gintPrnBANGO is the value pdPreview_PrintPage dispatches on; it is also saved under
			' the current slot's section.
			gintPrnBANGO = Index
			
			SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
			
			Call sEnblCtrl()
			gintViewPage = 1
			Call PicPreView_Paint(PicPreview)
			PicPreview.InvalidatePreview()
			
		End If
	End Sub
	
	Private Sub optSenakuPrn1_DblClick(ByRef Index As Integer)
		' Double-clicking a print type saves the slot's settings and closes this form before
		' comSenakuPrn opens that type's selection dialog.
		gBolPrinter = False
		Call subSetPrinterReg()
		Call Me.Close()
		Call comSenakuPrn(Index)
	End Sub
	Private Sub OptsenM_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptsenM_1.CheckedChanged, _OptsenM_0.CheckedChanged
		If sfin = False Then Exit Sub
		
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			gintSenMeiflg = Index
			Call PicPreView_Paint(Me)
			PicPreview.InvalidatePreview()
		End If
	End Sub
	
	Public Sub PicPreView_Paint(ByVal eventSender As System.Object)
		' Nothing is rendered while the form is hidden or forbidprint is True.
		If Me.Visible = False Then Exit Sub
		If forbidprint = True Then Exit Sub
		
		If CheckZoom.CheckState = System.Windows.Forms.CheckState.Unchecked Then
		End If
		
		If PicPreview.Enabled = True Then
			gstrTitles = Trim(gstrJName)
			If gintNNoPage = 0 Or gintNNoPageN = 0 Then
				' A job counts as unsaved when gSavedDate is not a date or equals the OLE
				' Automation zero date. Otherwise the title ends with the saved date, a full-width
				' space and gSavedTime. The title only gets this suffix when gintNNoPage or
				' gintNNoPageN is zero.
				If Not IsDate(gSavedDate) Or gSavedDate = System.DateTime.FromOADate(0) Then
					gstrTitles = gstrTitles & "( 未保存 )"
				Else
					gstrTitles = gstrTitles & "(" & String.Format("{0:yyyy/MM/dd}" & ChrW(&H3000), gSavedDate) & String.Format("{0:HH:mm:ss}", gSavedTime) & " )"
				End If
			End If
			gBolPrinter = False
			
			If gintViewPage <= 0 Then
				gintViewPage = 1
			End If
			' gintMAXPage is reset to 1 before sINSATU renders gintViewPage; whatever value it
			' holds afterwards drives the buttons and the page label.
			gintMAXPage = 1
			Call sINSATU(gintViewPage)
			' Command2(1) is enabled unless the last page is shown, and Command2(2) only past page
			' 1; with 3 pages on page 3, the first is off and the second on.
			If gintViewPage = gintMAXPage Then
				Command2(1).Enabled = False
			Else
				Command2(1).Enabled = True
			End If
			If gintViewPage > 1 Then
				Command2(2).Enabled = True
			Else
				Command2(2).Enabled = False
			End If
		End If
		
		' Viewing page 3 of 5 gives " 3/5 頁".
		Label9.Text = " " & gintViewPage & "/" & gintMAXPage.ToString & " 頁"
		
		' A positive gintPrintEViewZoom fixes the zoom to gDblPrintVZoom; zero or less lets the
		' control fit the page.
		If gintPrintEViewZoom > 0 Then
			PicPreview.Zoom = gDblPrintVZoom
		Else
			PicPreview.AutoZoom = True
		End If
		
		' StartPage is zero-based, so page 1 maps to 0.
		PicPreview.StartPage = gintViewPage - 1
		
	End Sub
	Private Sub TextKeiMulti_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextKeiMulti.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		' Enter commits the value by running the Leave handler, then the key is swallowed by
		' replacing it with Chr(0) and marking it handled.
		If KeyAscii = 13 Then
			Call TextKeiMulti_Leave(TextKeiMulti, New System.EventArgs())
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub TextKeiMulti_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextKeiMulti.Leave
		If sfin = False Then Exit Sub
		
		' Full-width characters are narrowed before validation, so "１２" becomes "12".
		TextKeiMulti.Text = Trim(StrConv(TextKeiMulti.Text, VbStrConv.Narrow, 1041))
		
		' OrElse stops before CDbl when the text is not numeric. An invalid value resets the field
		' to 1, and the preview is repainted either way.
		If Not IsNumeric(TextKeiMulti.Text) OrElse Len(TextKeiMulti.Text) = 0 OrElse CDbl(TextKeiMulti.Text) < 1 OrElse CDbl(TextKeiMulti.Text) > 99 Then
			System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "倍率は１～９９の範囲で指定してください", "入力エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
			TextKeiMulti.Text = CStr(1)
			TextKeiMulti.Focus()
		Else
			' CInt rounds half to even, so "2.5" stores 2 and "3.5" stores 4.
			gintPrintKeiMulti = CInt(TextKeiMulti.Text)
		End If
		
		Call PicPreView_Paint(Me)
		PicPreview.InvalidatePreview()
		
	End Sub
	
	Private Sub TextLetter_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextLetter.KeyPress
		
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			Call TextLetter_Leave(TextLetter, New System.EventArgs())
			KeyAscii = 0
		ElseIf KeyAscii = 27 Then 
			TextLetter.Text = Trim(CStr(gintLetters))
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TextLetter_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextLetter.Leave
		If sfin = False Then Exit Sub
		
		TextLetter.Text = Trim(StrConv(TextLetter.Text, VbStrConv.Narrow, 1041))
		
		' Empty or non-numeric text resets the field to 3 and returns at once, with no clamping
		' and no repaint.
		If TextLetter.Text = "" Or IsNumeric(TextLetter.Text) = False Then
			System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "文字数は１～９の範囲で指定してください", "入力エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
			TextLetter.Text = CStr(3)
			TextLetter.Focus()
			Exit Sub
		End If
		
		' The text is read as a number for the range check. Out-of-range input is clamped, so "12"
		' becomes 9 and "0" becomes 1, and in that case the preview is not repainted.
		If TextLetter.Text = "" OrElse CDbl(TextLetter.Text) < 1 OrElse CDbl(TextLetter.Text) > 9 Then
			System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "文字数は１～９の範囲で指定してください", "入力エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
			If CDbl(TextLetter.Text) > 9 Then
				TextLetter.Text = CStr(9)
			ElseIf CDbl(TextLetter.Text) < 1 Then 
				TextLetter.Text = CStr(1)
			End If
			TextLetter.Focus()
		Else
			' Both intLetters and gintLetters receive the count, and CInt rounds a fractional
			' entry such as "2.5" to 2.
			intLetters = CInt(TextLetter.Text)
			gintLetters = CInt(TextLetter.Text)
			Call PicPreView_Paint(Me)
			PicPreview.InvalidatePreview()
		End If
	End Sub
	
	Private Sub comSenakuPrn(ByRef Index As Integer)
		
		' Each print case sets gintPrnBANGO and the dialog and button captions, saves PrnBANGO for
		' the current slot, and shows a modal selection dialog owned by mdi2020. Types 1, 4, 7 and
		' 54 share PrnFrm1; 2, 5, 8 and 55 share PrnFrm2; and 10, 11 and 56 share PrnFrm5.
		gintFileflg = 0
		Dim i As Integer
		Select Case Index
			Case 1
				'先生授業設定印刷＆プレビュー（対象を選択）
				gintPrnBANGO = 1
				gstrPrnCapName = "先生授業設定印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm1.Instance.ShowDialog(mdi2020.Instance)
			Case 2
				gintPrnBANGO = 2
				gstrPrnCapName = "クラス授業設定印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm2.Instance.ShowDialog(mdi2020.Instance)
			Case 3
				gintPrnBANGO = 3
				gstrPrnCapName = "選択授業設定印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm3.Instance.ShowDialog(mdi2020.Instance)
			Case 4
				gintPrnBANGO = 4
				gstrPrnCapName = "先生時間割印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm1.Instance.ShowDialog(mdi2020.Instance)
			Case 5
				gintPrnBANGO = 5
				gstrPrnCapName = "クラス時間割印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm2.Instance.ShowDialog(mdi2020.Instance)
			Case 10
				gintPrnBANGO = 10
				gstrPrnCapName = "教室時間割印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm5.Instance.ShowDialog(mdi2020.Instance)
			Case 6
				gintPrnBANGO = 6
				gstrPrnCapName = "残り駒" & ChrW(&H3000) & "印刷順指定"
				' Unlike the other types, the dialog's button caption here is a print label rather
				' than the OK caption.
				gstrComCapName = ("印刷")
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				Call PrnFrm4.Instance.ShowDialog(mdi2020.Instance)
			Case 99
				Call Me.Close()
			Case 7
				gintPrnBANGO = 7
				gstrPrnCapName = "先生一覧印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm1.Instance.ShowDialog(mdi2020.Instance)
			Case 8
				gintPrnBANGO = 8
				gstrPrnCapName = "クラス一覧印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm2.Instance.ShowDialog(mdi2020.Instance)
			Case 11
				gintPrnBANGO = 11
				gstrPrnCapName = "教室一覧印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm5.Instance.ShowDialog(mdi2020.Instance)
			Case 12
				gintPrnBANGO = 12
				gstrPrnCapName = "科目一覧印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm6.Instance.ShowDialog(mdi2020.Instance)
			Case 9
				Call Me.Close()      'プリント設定画面をクローズ
				Call MyBase.Show()   '印刷画面を再表示
			Case 13
				gintPrnBANGO = 13
				gstrPrnCapName = "クラス先生授業設定印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm12.Instance.ShowDialog(mdi2020.Instance)
			Case 54
				' ReDim Preserve keeps the existing entries while the array grows. For example,
				' with intHnTeach 10 and gintTeach 12, the upper bound becomes 13 and entries 11
				' and 12 get new TblIN2020 records.
				If gintTeach > intHnTeach Then
					ReDim Preserve HnTeach2020(gintTeach + 1)
					For i = intHnTeach + 1 To gintTeach
						HnTeach2020(i) = New TblIN2020(True)
					Next 
				End If
				
				gintPrnBANGO = 54
				gstrPrnCapName = "授業振替分(先生)の印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm1.Instance.ShowDialog(mdi2020.Instance)
				
			Case 55
				If gintClass > intHnClass Then
					ReDim Preserve HnClass2020(gintClass + 1)
					For i = intHnClass + 1 To gintClass
						HnClass2020(i) = New TblIN2020(True)
					Next 
				End If
				gintPrnBANGO = 55
				gstrPrnCapName = "授業振替分(クラス)の印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm2.Instance.ShowDialog(mdi2020.Instance)
				
			Case 56
				If gintRoom > intHnRoom Then
					ReDim Preserve HnRoom2020(gintRoom + 1)
					For i = intHnRoom + 1 To gintRoom
						HnRoom2020(i) = New TblIN2020(True)
					Next 
				End If
				gintPrnBANGO = 56
				gstrPrnCapName = "授業振替分(教室)の印刷" & ChrW(&H3000) & "＆ プレビュー（対象を選択）"
				SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PrnBANGO", CStr(gintPrnBANGO))
				gstrComCapName = "Ｏ Ｋ"
				Call PrnFrm5.Instance.ShowDialog(mdi2020.Instance)
				
		End Select
		' Runs after every case, once any modal dialog has returned, and also for an index that
		' matches no case.
		Call Me.Close()
	End Sub
	
	Private Sub Vbar_Change(ByVal newScrollValue As Integer)
		' The preview moves up in proportion to the scroll value; a value of 30 gives a Top of -4.
		PicPreview.Top = 0.06666666666666667 * -(newScrollValue * 2)
	End Sub
	
	Private Sub Hbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs)
		' Only EndScroll is acted on, so the view moves once when a drag ends rather than on every
		' step.
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				Call Hbar_Change(eventArgs.NewValue)
		End Select
	End Sub
	
	Private Sub Vbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs)
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				Call Vbar_Change(eventArgs.NewValue)
		End Select
	End Sub
	
	Private Sub pdPreview_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pdPreview.PrintPage
		' Static flag that blocks a nested PrintPage call while one page is being drawn; it is
		' cleared once drawing ends.
		Static forBidFlg As Boolean
		
		If forBidFlg = True Then Exit Sub
		forBidFlg = True
		
		Dim i As Integer = gintViewPage
		
		' The page takes its paper size from the main form's print dialog defaults.
		e.PageSettings.PaperSize = mdi2020.Instance.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize
		
		' PMRatio is margin height over page height. For example, 1000 over 1100 gives about
		' 0.909, or about 0.818 when the reduction is on and GSngPrintBitSmaller is 0.9.
		If GintPrintBitSmall = 1 Then
			PMRatio = (e.MarginBounds.Height / e.PageBounds.Height) * GSngPrintBitSmaller
		Else
			PMRatio = e.MarginBounds.Height / e.PageBounds.Height
		End If
		
		' Every routine gets the same event args and the page number copied from gintViewPage.
		Select Case gintPrnBANGO
			Case 1
				'先生授業設定印刷＆プレビュー（対象を選択）
				Call prnTeaOpt(e, i)
			Case 2
				'クラス授業設定印刷＆プレビュー（対象を選択）
				Call prnClsOpt(e, i)
			Case 3
				'選択授業設定印刷＆プレビュー（対象を選択）
				Call prnSenOpt(e, i)
			Case 4
				Call prnTeaKekaDisp(e, i)
			Case 5
				Call prnClsKekaDisp(e, i)
			Case 10
				Call prnRomKekaDisp(e, i)
			Case 54
				Call prnTeaKekaDispC(e, i)
			Case 55
				Call prnClsKekaDispC(e, i)
			Case 56
				Call prnRomKekaDispC(e, i)
			Case 6
				Call prnNokoriKeka(e, i)
			Case 7
				' For the list types 7, 8, 11, 12 and 13, gintTateFlg = 1 picks the T routine;
				' otherwise gintPRNALLFLG = 1 picks the A routine, and anything else picks the
				' plain one.
				If gintTateFlg = 1 Then
					Call prnTeaKekaRanT(e, i)
				Else
					If gintPRNALLFLG = 1 Then
						Call prnTeaKekaRanA(e, i)
					Else
						Call prnTeaKekaRan(e, i)
					End If
				End If
				
			Case 8
				If gintTateFlg = 1 Then
					Call prnClsKekaRanT(e, i)
				Else
					If gintPRNALLFLG = 1 Then
						Call prnClsKekaRanA(e, i)
					Else
						Call prnClsKekaRan(e, i)
					End If
				End If
				
			Case 11
				If gintTateFlg = 1 Then
					Call prnRomKekaRanT(e, i)
				Else
					If gintPRNALLFLG = 1 Then
						Call prnRomKekaRanA(e, i)
					Else
						Call prnRomKekaRan(e, i)
					End If
				End If
			Case 12
				If gintTateFlg = 1 Then
					Call prnLsnKekaRanT(e, i)
				Else
					If gintPRNALLFLG = 1 Then
						Call prnLsnKekaRanA(e, i)
					Else
						Call prnLsnKekaRan(e, i)
					End If
				End If
			Case 13
				If gintTateFlg = 1 Then
					Call prnCTKekaRanT(e, i)
				Else
					If gintPRNALLFLG = 1 Then
						Call prnCTKekaRanA(e, i)
					Else
						Call prnCTKekaRan(e, i)
					End If
				End If
			' Type 9 draws nothing.
			Case 9
				
		End Select
		
		forBidFlg = False
		' Each print run draws only the page in gintViewPage, so no further pages are requested.
		e.HasMorePages = False
		
	End Sub
	
End Class
