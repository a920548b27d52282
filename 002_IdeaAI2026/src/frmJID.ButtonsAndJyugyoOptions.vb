' Lets the user pick what lesson IDs are set for and which items make up the ID, in which order,
' either for basic lessons or for elective lessons depending on giJIDJS. It also edits a
' two-column mapping table held in gstrAtoB and gintAtoBMAX. Load builds the control arrays from
' the designer controls and restores the check and option choices from saved settings. It sets
' SFin so the change handlers start reacting. Each handler saves its choice once the form is
' visible, enables the dependent controls and calls PreViewmake to refresh the preview. The table
' buttons edit the arrays, save with sJIDSave and repaint with subgrdAtoB_Paint; closing applies
' the settings unless closetype is 2.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmJID
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Handles the six elective item check boxes; each box's Tag is its index into chkS, txtS and
	''' the matching option group. Nothing happens until Load has set SFin, and nothing happens
	''' while the box is disabled.
	''' </summary>
	Private Sub chkS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkS_5.CheckStateChanged, _chkS_4.CheckStateChanged, _chkS_3.CheckStateChanged, _chkS_2.CheckStateChanged, _chkS_1.CheckStateChanged, _chkS_0.CheckStateChanged
		Dim j, Sno As Integer
		Dim n As Integer
		Dim C1 As Object
		
		If SFin = False Then Exit Sub
		Dim Index As Integer = CInt(eventSender.Tag)
		If chkS(Index).Enabled = False Then Exit Sub
		
		Sno = 0
		For n = 0 To 5
			If chkS(n).CheckState = System.Windows.Forms.CheckState.Checked Then Sno = Sno + 1
		Next n
		' Saved only while the form is visible, so the restore done in Load, before the form is
		' shown, does not write the values back.
		If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "chkS" & Trim(CStr(Index)), CStr(CInt(chkS(Index).CheckState)))
		' Checking item 0 to 4 enables its own option group (Optsc, Optsr, Optsl, Optst, Optss in
		' that order); item 5 enables TextS instead. Nothing entries in the groups are index gaps
		' and are skipped.
		Select Case Index
			Case 0
				For Each C1 In Optsc ' コントロール配列中の全コントロールを順番に取り出す
					If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
						If Not C1 Is Nothing Then
							C1.Enabled = True
						End If
					Else
						If Not C1 Is Nothing Then
							C1.Enabled = False
						End If
					End If
				Next
			Case 1
				For Each C1 In Optsr ' コントロール配列中の全コントロールを順番に取り出す
					If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
						If Not C1 Is Nothing Then
							C1.Enabled = True
						End If
					Else
						If Not C1 Is Nothing Then
							C1.Enabled = False
						End If
					End If
				Next
			Case 2
				For Each C1 In Optsl ' コントロール配列中の全コントロールを順番に取り出す
					If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
						If Not C1 Is Nothing Then
							C1.Enabled = True
						End If
					Else
						If Not C1 Is Nothing Then
							C1.Enabled = False
						End If
					End If
				Next
			Case 3
				For Each C1 In Optst ' コントロール配列中の全コントロールを順番に取り出す
					If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
						If Not C1 Is Nothing Then
							C1.Enabled = True
						End If
					Else
						If Not C1 Is Nothing Then
							C1.Enabled = False
						End If
					End If
				Next
			Case 4
				For Each C1 In Optss ' コントロール配列中の全コントロールを順番に取り出す
					If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
						If Not C1 Is Nothing Then
							C1.Enabled = True
						End If
					Else
						If Not C1 Is Nothing Then
							C1.Enabled = False
						End If
					End If
				Next
			Case 5
				If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
					TextS.Enabled = True
				Else
					TextS.Enabled = False
				End If
		End Select
		' intSflg(0) counts the numbered items and intSflg(Index + 1) holds the position of item
		' Index, shown in txtS(Index). A checked item with no number gets the next one; an item
		' that already has a number loses it, and every higher number moves down one. Example:
		' items 0, 2 and 4 checked in that order get 1, 2, 3; clearing item 2 gives j = 2 and a
		' count of 2, and item 4's 3 becomes 2.
		If Trim(txtS(Index).Text) = "" And chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			intSflg(Index + 1) = intSflg(0) + 1
			intSflg(0) = intSflg(0) + 1
			txtS(Index).Text = CStr(intSflg(0))
		ElseIf Trim(txtS(Index).Text) <> "" Then
			
			' The leading "0" makes a blank label convert to 0 instead of failing.
			j = CShort("0" & txtS(Index).Text)
			txtS(Index).Text = ""
			intSflg(Index + 1) = 0
			intSflg(0) = intSflg(0) - 1
			For n = 1 To 6
				If intSflg(n) > j Then
					intSflg(n) = intSflg(n) - 1
					If intSflg(n) > 0 Then
						txtS(n - 1).Text = CStr(intSflg(n))
					Else
						txtS(n - 1).Text = ""
					End If
				End If
			Next n
		End If
		PreViewmake()
		' Lets pending window messages, such as the preview's repaint, run before the handler
		' returns.
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub comboL_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboL.TextChanged
		If SFin = False Then Exit Sub
		' Index 0 is never left selected; any choice below 1 is moved to 1 before the preview is
		' rebuilt.
		If comboL.SelectedIndex < 1 Then
			comboL.SelectedIndex = 1
		End If

		PreViewmake()
	End Sub
	
	Private Sub ComDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComDel.Click
		If System.Windows.Forms.DialogResult.Yes = MessageBox.Show(mdi2020.Instance, "対応表の内容をすべて削除しますか？", "削除確認", MessageBoxButtons.YesNo) Then
			' Clears every entry and the count, then saves and repaints so the stored data and the
			' grid both show the empty table.
			gintAtoBMAX = 0
			Array.Clear(gstrAtoB, 0, gstrAtoB.Length)
			sJIDSave()
			subgrdAtoB_Paint()
		End If
	End Sub
	
	Private Sub ComGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComGet.Click
		If System.Windows.Forms.DialogResult.Yes = MessageBox.Show(mdi2020.Instance, "対応表にテキストファイルから読み込みますか？", "読み込み確認", MessageBoxButtons.YesNo) Then
			' The table is cleared before subJIDGet reads the text file, so loading starts from an
			' empty table.
			gintAtoBMAX = 0
			Array.Clear(gstrAtoB, 0, gstrAtoB.Length)
			subJIDGet()
			sJIDSave()
			subgrdAtoB_Paint()
		End If
	End Sub
	
	Private Sub ComPut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComPut.Click
		If System.Windows.Forms.DialogResult.Yes = MessageBox.Show(mdi2020.Instance, "対応表をテキストファイルに書き出しますか？", "書き出し確認", MessageBoxButtons.YesNo) Then subJIDPut()
	End Sub
	
	Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn3_0.Click, _comSenPrn3_1.Click
		' Button 0 closes with closetype 1, which makes FormClosing apply the settings; button 1
		' sets closetype 2, which closes without applying them.
		Dim Index As Integer = CInt(eventSender.Tag)
		Select Case Index
			Case 0
				closetype = 1
				Me.Close()
			Case 1
				closetype = 2
				Me.Close()
		End Select
	End Sub
	
	Private Sub ComTuika_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComTuika.Click
		Dim intFlg, i As Integer

		' Row 0 of the grid is the heading row, so a row count above 31 means 31 entries are
		' already shown and no more may be added.
		If grdAtoB.RowCount > 31 Then
			MessageBox.Show(mdi2020.Instance, "登録出来る数を超過しました。不要な行を削除してから追加して下さい", "登録可能数を超過", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		'追加する内容がすでに登録されているかチェック
		intFlg = 0
		' Entries are 1-based and matched on column 1 only; a matching key gets its column 2
		' overwritten in place instead of a duplicate row being added.
		For i = 1 To gintAtoBMAX
			If gstrAtoB(i, 1) = Trim(Text1.Text) Then
				intFlg = i
				Exit For
			End If
		Next i
		If intFlg = 0 Then
			gintAtoBMAX += 1
			grdAtoB.RowCount = gintAtoBMAX + 1
			grdAtoB.Item(1, gintAtoBMAX).Value = Trim(Text1.Text)
			grdAtoB.Item(2, gintAtoBMAX).Value = Trim(Text2.Text)
			intFlg = gintAtoBMAX
		Else
			grdAtoB.Item(1, intFlg).Value = Trim(Text1.Text)
			grdAtoB.Item(2, intFlg).Value = Trim(Text2.Text)
		End If
		gstrAtoB(intFlg, 1) = Trim(Text1.Text)
		gstrAtoB(intFlg, 2) = Trim(Text2.Text)

		Text1.Text = ""
		Text2.Text = "" 'テキストボックスを空にする
		sJIDSave()
	End Sub
	
	Private Sub frmJID_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If Not mdi2020.Instance.DesktopBounds.Contains(Location) Then
			Call CenterToParent()
		End If
		'2014/02/08 コントロール配列に変更した場合の処理 ↓ ======================
		Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2, _Option1_3, _Option1_4, _Option1_5, _Option1_6, Nothing, _Option1_8, _Option1_9}
		Optjc = New System.Windows.Forms.RadioButton() {_Optjc_0, _Optjc_1, _Optjc_2, _Optjc_3, _Optjc_4}
		Optjl = New System.Windows.Forms.RadioButton() {_Optjl_0, _Optjl_1, _Optjl_2, Nothing, Nothing, Nothing, _Optjl_6, _Optjl_7}
		Optjr = New System.Windows.Forms.RadioButton() {_Optjr_0, _Optjr_1, _Optjr_2, _Optjr_3, Nothing, Nothing, _Optjr_6}
		Optjt = New System.Windows.Forms.RadioButton() {_Optjt_0, _Optjt_1, _Optjt_2, Nothing, Nothing, Nothing, _Optjt_6, _Optjt_7}
		Optsc = New System.Windows.Forms.RadioButton() {_Optsc_0, _Optsc_1, _Optsc_2, _Optsc_3, _Optsc_4, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Optsc_11, Nothing, _Optsc_13}
		Optsl = New System.Windows.Forms.RadioButton() {_Optsl_0, _Optsl_1, _Optsl_2, Nothing, Nothing, Nothing, _Optsl_6, _Optsl_7, Nothing, Nothing, Nothing, Nothing, _Optsl_12, _Optsl_13}
		Optsr = New System.Windows.Forms.RadioButton() {_Optsr_0, _Optsr_1, _Optsr_2, _Optsr_3, Nothing, Nothing, _Optsr_6, Nothing, Nothing, Nothing, Nothing, Nothing, _Optsr_12, _Optsr_13}
		Optss = New System.Windows.Forms.RadioButton() {_Optss_0, _Optss_1, _Optss_2, _Optss_3, _Optss_4, _Optss_5}
		Optst = New System.Windows.Forms.RadioButton() {_Optst_0, _Optst_1, _Optst_2, Nothing, Nothing, Nothing, _Optst_6, _Optst_7, Nothing, Nothing, Nothing, Nothing, _Optst_12, _Optst_13}
		TextLetter = New REMOVEcrlfTextBox() {_TextLetter_0, _TextLetter_1, _TextLetter_2, _TextLetter_3, _TextLetter_4, _TextLetter_5}
		chkJ = New System.Windows.Forms.CheckBox() {_chkJ_0, _chkJ_1, _chkJ_2, _chkJ_3, _chkJ_4}
		chkS = New System.Windows.Forms.CheckBox() {_chkS_0, _chkS_1, _chkS_2, _chkS_3, _chkS_4, _chkS_5}
		comSenPrn3 = New System.Windows.Forms.Button() {_comSenPrn3_0, _comSenPrn3_1}
		txtJ = New System.Windows.Forms.Label() {_txtJ_0, _txtJ_1, _txtJ_2, _txtJ_3, _txtJ_4}
		txtS = New System.Windows.Forms.Label() {_txtS_0, _txtS_1, _txtS_2, _txtS_3, _txtS_4, _txtS_5}
		'===========================================================================

		ReDim Preserve PwkSENTAKU(gintSJyugyo + 1)

		Dim i As Integer
		Dim j As Integer

		' From here on any failing statement is skipped and loading continues with the next one.
		On Error Resume Next
		' SFin is set before the check boxes are restored, so restoring chkS runs
		' chkS_CheckStateChanged and numbers the checked items in index order 0 to 5. Nothing is
		' written back because the form is not yet visible.
		SFin = True

		' The design size is divided by the system font ratio GSngSysFntHRatio.
		Width = CInt(686.6666666666666 / GSngSysFntHRatio)
		Height = CInt(443.3333333333333 / GSngSysFntHRatio)

		LessonCHG(comboL, -1, False)
		comboL.Visible = True
		comboL.Enabled = False
		comboL.SelectedIndex = 1


		senLetters = 3

		' giJIDJS 0 selects basic-lesson mode with FrameJ; any other value selects elective mode
		' with FrameS, where target option 6 and its text box are available.
		If giJIDJS = 0 Then
			Text = "授業ＩＤ（基本授業）の一括設定"
			FrameJ.Visible = True
			FrameS.Visible = False

			Option1(6).Visible = False
			TextB_Sentaku.Visible = False
		Else
			Text = "授業ＩＤ（選択授業）の一括設定"
			Width = CInt(686.6666666666666 / GSngSysFntHRatio)
			FrameS.Visible = True
			FrameJ.Visible = False

			Option1(6).Visible = True
			TextB_Sentaku.Visible = True
			If giJIDSS = 0 Then 'Ａ教科選択
				Option1(2).Enabled = False
				Option1(8).Enabled = False
			End If
		End If

		chkJ(0).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkJ0", CStr(0)))
		chkJ(1).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkJ1", CStr(0)))
		chkJ(2).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkJ2", CStr(0)))
		chkJ(3).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkJ3", CStr(0)))
		chkJ(4).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkJ4", CStr(0)))

		chkS(0).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkS0", CStr(0)))
		chkS(1).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkS1", CStr(0)))
		chkS(2).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkS2", CStr(0)))
		chkS(3).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkS3", CStr(0)))
		chkS(4).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkS4", CStr(0)))
		chkS(5).CheckState = CShort(GetSetting("ideaAI2026T", "JID", "chkS5", CStr(0)))

		' Saved option indices default to 0. Basic mode cannot use option 6, so a saved 6 falls
		' back to 4.
		Option1(CInt(GetSetting("ideaAI2026T", "JID", "Opt1", CStr(0)))).Checked = True
		If giJIDJS = 0 Then '基本授業のときは選択授業を指定できない
			If Option1(6).Checked Then Option1(4).Checked = True
		End If
		Optjc(CInt(GetSetting("ideaAI2026T", "JID", "OptJC", CStr(0)))).Checked = True
		Optjl(CInt(GetSetting("ideaAI2026T", "JID", "OptJL", CStr(0)))).Checked = True
		Optjr(CInt(GetSetting("ideaAI2026T", "JID", "OptJR", CStr(0)))).Checked = True
		Optjt(CInt(GetSetting("ideaAI2026T", "JID", "OptJT", CStr(0)))).Checked = True
		Optsc(CInt(GetSetting("ideaAI2026T", "JID", "OptSC", CStr(0)))).Checked = True
		Optsl(CInt(GetSetting("ideaAI2026T", "JID", "OptSL", CStr(0)))).Checked = True
		Optsr(CInt(GetSetting("ideaAI2026T", "JID", "OptSR", CStr(0)))).Checked = True
		Optst(CInt(GetSetting("ideaAI2026T", "JID", "OptST", CStr(0)))).Checked = True
		Optss(CInt(GetSetting("ideaAI2026T", "JID", "OptSS", CStr(0)))).Checked = True

		' Called directly because setting Checked to the value it already has raises no
		' CheckedChanged, yet the frame and enabled state must still be applied. If the saved
		' button was replaced by 4 above, this call does nothing, since that button is no longer
		' checked.
		Call Option1_CheckedChanged(Option1(CInt(GetSetting("ideaAI2026T", "JID", "Opt1", CStr(0)))), New System.EventArgs())
		' Restores the six TextLetter values (default 3) and records in j which Optss button is
		' checked, 0 if none.
		For i = 0 To 5
			TextLetter(i).Text = GetSetting("ideaAI2026T", "JID", "txtSS" & i.ToString, CStr(3))
			If Optss(i).Checked = True Then
				j = i
			End If
		Next

		TextLetter(j).ForceLeave()

		' MESfrmJID is set to 1 after the first load, so the guide text is shown only once.
		If MESfrmJID = 0 Then
			gstrGuideMES(1) = "授業ＩＤ欄の内容を編集します。" & vbCr & vbCr & "上段の設定対象などを指定して、下段の設定項目と設定順を指定したあと、「設定」ボタンで設定します。" & vbCr & vbCr & "下段の設定項目と設定順が実際に授業ＩＤ欄に入る内容です"
			gintGuideFLG = 1
			frmAutoReport.Instance.Visible = True
			gintGuideNum = 0
			MESfrmJID = 1
		End If

	End Sub
	
	Private Sub frmJID_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim i As Integer
		
		' closetype 2 closes without applying anything; any other value applies the settings for
		' the current mode and then calls sfrmPaintALL.
		If closetype = 2 Then
			Exit Sub
		End If
		
		If giJIDJS = 0 Then
			sJIDJset()
		Else
			sJIDSset()
		End If
		Call sfrmPaintALL()
		
	End Sub
	
	Private Sub grdAtoB_DblClick(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdAtoB.CellMouseDoubleClick
		Dim i, wSpos As Integer
		wSpos = e.RowIndex

		' Row 0 holds the headings, not an entry.
		If wSpos < 1 Then Exit Sub
		' Rows past the last entry are ignored. Entries below the clicked row move up one, the
		' last slot is cleared and the count drops by one.
		If wSpos > gintAtoBMAX Then Exit Sub
		If wSpos < gintAtoBMAX Then
			For i = wSpos To gintAtoBMAX - 1
				gstrAtoB(i, 1) = gstrAtoB(i + 1, 1)
				gstrAtoB(i, 2) = gstrAtoB(i + 1, 2)
			Next
		End If
		gstrAtoB(gintAtoBMAX, 1) = ""
		gstrAtoB(gintAtoBMAX, 2) = ""
		' A True comparison converts to -1, so the count falls by one only when it is above zero.
		' Example: with 3 entries, double-clicking row 1 moves rows 2 and 3 up to 1 and 2, clears
		' row 3 and leaves a count of 2.
		gintAtoBMAX = gintAtoBMAX + CShort(gintAtoBMAX > 0)
		sJIDSave()
		subgrdAtoB_Paint()

	End Sub
	
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_5.CheckedChanged, _Option1_4.CheckedChanged, _Option1_3.CheckedChanged, _Option1_9.CheckedChanged, _Option1_1.CheckedChanged, _Option1_0.CheckedChanged, _Option1_2.CheckedChanged, _Option1_8.CheckedChanged, _Option1_6.CheckedChanged
		' CheckedChanged also fires for the button being cleared; only the newly checked one is
		' handled. This handler has no SFin guard, so it also runs during Load.
		If eventSender.Checked Then
			Dim Index As Integer = CInt(eventSender.Tag)
			
			If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "Opt1", CStr(Index))
			Frame5.Visible = False
			If giJIDJS = 0 Then
				FrameJ.Visible = True
			Else
				FrameS.Visible = True
			End If
			' Each target choice enables only its own input: 3 the lesson combo, 4 TextT, 6
			' TextB_Sentaku.
			If Index = 3 Then
				comboL.Enabled = True
			Else
				comboL.Enabled = False
			End If
			If Index = 4 Then
				TextT.Enabled = True
			Else
				TextT.Enabled = False
			End If
			If Index = 6 Then
				TextB_Sentaku.Enabled = True
			Else
				TextB_Sentaku.Enabled = False
			End If
			
			Dim C1 As Object
			' Choices 8 and 9 disable both item frames and all check boxes, which also makes
			' chkS_CheckStateChanged ignore those boxes. Choice 5 hides the frames and shows the
			' mapping table in Frame5 after sJIDLoad.
			Select Case Index
				Case 0, 1, 2, 3, 4, 6
					FrameJ.Enabled = True
					FrameS.Enabled = True
					For Each C1 In chkJ
						C1.Enabled = True
					Next
					For Each C1 In chkS
						C1.Enabled = True
					Next
				Case 5
					FrameJ.Visible = False
					FrameS.Visible = False
					Call sJIDLoad()
					Call subgrdAtoB_Paint()
					Frame5.Width = Frame4.Width
					Frame5.Visible = True
				Case 8, 9
					FrameJ.Enabled = False
					FrameS.Enabled = False
					For Each C1 In chkJ
						C1.Enabled = False
					Next
					For Each C1 In chkS
						C1.Enabled = False
					Next
			End Select
			'Case 7 Selct  7 = JLtype ←のため材料日は選択不可

			PreViewmake()
		End If
	End Sub
	
	''' <summary>
	''' Each basic-lesson option group saves its chosen index under its own key once the form is
	''' visible, then rebuilds the preview; all of them wait for SFin.
	''' </summary>
	Private Sub Optjc_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optjc_2.CheckedChanged, _Optjc_1.CheckedChanged, _Optjc_0.CheckedChanged, _Optjc_3.CheckedChanged, _Optjc_4.CheckedChanged
		If SFin = False Then Exit Sub
		If eventSender.Checked Then
			Dim Index As Integer = CInt(eventSender.Tag)
			If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "OptJC", CStr(Index))
			PreViewmake()
		End If
	End Sub
	
	Private Sub Optjl_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optjl_2.CheckedChanged, _Optjl_1.CheckedChanged, _Optjl_0.CheckedChanged, _Optjl_6.CheckedChanged, _Optjl_7.CheckedChanged
		If SFin = False Then Exit Sub
		If eventSender.Checked Then
			Dim Index As Integer = CInt(eventSender.Tag)
			If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "OptJL", CStr(Index))
			PreViewmake()
		End If
	End Sub
	
	Private Sub Optjr_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optjr_2.CheckedChanged, _Optjr_1.CheckedChanged, _Optjr_0.CheckedChanged, _Optjr_6.CheckedChanged, _Optjr_3.CheckedChanged
		If SFin = False Then Exit Sub
		If eventSender.Checked Then
			Dim Index As Integer = CInt(eventSender.Tag)
			If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "OptJR", CStr(Index))
			PreViewmake()
		End If
	End Sub
	
	''' <summary>
	''' Same pattern as the other groups, saved under the OptJT key.
	''' </summary>
	Private Sub Optjt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optjt_2.CheckedChanged, _Optjt_1.CheckedChanged, _Optjt_0.CheckedChanged, _Optjt_6.CheckedChanged, _Optjt_7.CheckedChanged
		If SFin = False Then Exit Sub
		If eventSender.Checked Then
			Dim Index As Integer = CInt(eventSender.Tag)
			If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "OptJT", CStr(Index))
			PreViewmake()
		End If
	End Sub

End Class
