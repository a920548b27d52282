' Runs the proposal window, which displays suggested moves and applies the one the user picks.
' Load builds the control arrays and sizes the fonts, then calls TeNAOSI.sTeianGO to fill TenaARI,
' AnnNo and AnnNo2, and sets sFin so that Resize can start working. The proposal buttons share the
' module-level selDD, selHH, selNO, selMAX, selANN, selAnnE and selMO values. Next and previous
' move selNO through those values, store and recall copy them into and out of the M1sel slots, and
' adopt uses them to pick one chain of TeNA entries and write it into JUGYO or Sentaku. Cancel and
' adopt both re-enable the main menu and close the form.
Option Strict Off
Option Explicit On
Partial Public Class frmTEIAN
	Inherits System.Windows.Forms.Form
#Region "Method"
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		'キャンセルボタン
		On Error Resume Next
		
		mdi2020.Instance.MainMenuStrip.Enabled = True
		sJSSETALL(True)
		Call sfrmPaintALLnMe(Me, True) 'フォームジャスト化
		Me.Close()
		
		' The form named by bringfrontform is raised only after this window has closed, and only
		' if it is still visible.
		If bringfrontform IsNot Nothing Then
			If bringfrontform.Visible Then
				bringfrontform.BringToFront()
			End If
		End If
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		'採用ボタン
		
		Dim J As Integer
		Dim i As Integer
		Dim jj As Integer
		Dim MaxNo As Integer
		
		' A chain's entries are stored by their level number, so this array holds levels 0 to 50.
		Dim tmpTeNA(50) As TeNAOSI.tblTEIAN
		
		' Adoption requires a slot and a proposal range to be selected first, and this check runs
		' before busy is set.
		If selDD = 0 Or selHH = 0 Or selANN = 0 Then
			'UPGRADE_WARNING: MsgBox の新しい既定のレスポンスが以前の既定と異なる場合があります。 参照をクリックしてください。
			MessageBox.Show(mdi2020.Instance, "採用ボタンをクリックする前に、時間割枠から提案をクリックして下さい", "提案が指示されていません")
			Exit Sub
		End If
		
		' busy blocks a second click while the changes below are still being applied.
		If busy Then Exit Sub
		busy = True
		
		gintUpdateFlg = 1
		
		'デフォルトの提案を採用（現在仕様：駒操作が行われていない場合）
		If selMO = 0 Then
			Dim MaxNo2 As Integer
			
			' This loop finds chain number TeSU(selNO, 0) in the range selANN..selAnnE. A chain is
			' a run of strictly rising levels, and a new chain starts whenever a level fails to
			' exceed the previous one. If the range has fewer chains than that, selNO is reset to
			' 0 and the search runs again for the first chain. The loop ends once TeSU(0, 0) is 0,
			' which is how Command6 leaves it.
			While True
				MaxNo = 0
				MaxNo2 = 0
				jj = 0
				For i = selANN To selAnnE
					' Example with levels 1,2,3,2,3 and a target of 1: i1..i3 fill slots 1..3, and
					' i4 (level 2) starts chain 1, so jj becomes 1 and slot 2 is overwritten. i5
					' overwrites slot 3. Chain 1 therefore reuses the level-1 entry i1.
					If TeNA(i).intLeveL > MaxNo Then
						MaxNo = TeNA(i).intLeveL
						'2.24.1
						tmpTeNA(MaxNo) = TeNA(i).Clones
					Else
						' When the chain already collected is the target, its top level becomes
						' MaxNo2 and the scan stops before the next chain can overwrite slots.
						If jj = TeSU(selNO, 0) Then
							MaxNo2 = MaxNo
							Exit For
						Else
							jj = jj + 1
							'2.24.1
							MaxNo = TeNA(i).intLeveL
							tmpTeNA(MaxNo) = TeNA(i).Clones
						End If
					End If
					
				Next 
				
				If jj < TeSU(selNO, 0) Then
					selNO = 0
				Else
					Exit While
				End If
			End While
			' MaxNo2 stays 0 when the target chain runs to the end of the range, so its final
			' level is used instead.
			If MaxNo2 = 0 Then MaxNo2 = MaxNo
			
			TesuCNT = TesuCNT + 1
			ItteModosi.ItteCount = ItteModosi.ItteCount + 1
			
			' Entries are applied from the highest level down to level 1. Slots above MaxNo2 may
			' still hold entries from an earlier chain, and they are ignored.
			For i = MaxNo2 To 1 Step -1
				
				If tmpTeNA(i).intSJ = 1 Then
					' The ItteModosi call is made before the entry's current placement is removed
					' or changed.
					Call ItteModosi.sItteJ(tmpTeNA(i).intNum)
					If tmpTeNA(i).intSDD > 0 And tmpTeNA(i).intSHH > 0 Then
						' The source hour is shifted by the offset of intJnum from intKnum. For
						' example, intSHH 3, intJnum 2 and intKnum 1 give hour 4.
						jj = tmpTeNA(i).intSHH + tmpTeNA(i).intJnum - tmpTeNA(i).intKnum
						
						Call AIgogo.sJOutTujyo(tmpTeNA(i).intNum, tmpTeNA(i).intJnum, tmpTeNA(i).intLEN, tmpTeNA(i).intSDD, jj)
					End If
					' Each of the intLEN consecutive parts gets the destination day, and an hour
					' counted from intDHH. For example, intDHH 2, intKnum 1, intJnum 1 and intLEN
					' 2 give hours 2 and 3.
					For J = tmpTeNA(i).intJnum To tmpTeNA(i).intJnum + tmpTeNA(i).intLEN - 1
						JUGYO(tmpTeNA(i).intNum).intDnum(J) = tmpTeNA(i).intDDD
						JUGYO(tmpTeNA(i).intNum).intHnum(J) = tmpTeNA(i).intDHH + J - tmpTeNA(i).intKnum
					Next J
					' The new placement is set only when both the destination day and hour are
					' positive. A zero in either leaves the entry unplaced.
					If tmpTeNA(i).intDDD > 0 And tmpTeNA(i).intDHH > 0 Then
						jj = tmpTeNA(i).intDHH + tmpTeNA(i).intJnum - tmpTeNA(i).intKnum
						
						Call AIgogo.sJSetTujyo(tmpTeNA(i).intNum, tmpTeNA(i).intJnum, tmpTeNA(i).intLEN, tmpTeNA(i).intDDD, jj, tmpTeNA(i).intKnum)
					End If
				ElseIf tmpTeNA(i).intSJ = 2 Then 
					Call ItteModosi.sItteS(tmpTeNA(i).intNum)
					If tmpTeNA(i).intSDD > 0 And tmpTeNA(i).intSHH > 0 Then
						jj = tmpTeNA(i).intSHH + tmpTeNA(i).intJnum - tmpTeNA(i).intKnum
                        ' In this branch, unlike the intSJ = 1 branch, the raw source hour is
                        ' passed rather than the shifted one.
                        Call AIgogo.sJOutTujyo2(tmpTeNA(i).intNum, tmpTeNA(i).intJnum, tmpTeNA(i).intLEN, tmpTeNA(i).intSDD, tmpTeNA(i).intSHH)
					End If
					For J = tmpTeNA(i).intJnum To tmpTeNA(i).intJnum + tmpTeNA(i).intLEN - 1
						Sentaku(tmpTeNA(i).intNum).intDnum(J) = tmpTeNA(i).intDDD
						Sentaku(tmpTeNA(i).intNum).intHnum(J) = tmpTeNA(i).intDHH + J - tmpTeNA(i).intKnum
					Next J
					If tmpTeNA(i).intDDD > 0 And tmpTeNA(i).intDHH > 0 Then
						jj = tmpTeNA(i).intDHH + tmpTeNA(i).intJnum - tmpTeNA(i).intKnum
                        ' The raw destination hour intDHH is passed here as well.
                        Call AIgogo.sJSetTujyo2(tmpTeNA(i).intNum, tmpTeNA(i).intJnum, tmpTeNA(i).intLEN, tmpTeNA(i).intDDD, tmpTeNA(i).intDHH)
					End If
				End If
			Next 
		Else
			
			' When selMO is nonzero, Osidasi_Operate applies the change instead of the chain
			' replay above, but the move counters still advance by one.
			TesuCNT = TesuCNT + 1
			ItteModosi.ItteCount = ItteModosi.ItteCount + 1
			Call Osidasi_Operate()
		End If
		
		mdi2020.Instance.MainMenuStrip.Enabled = True
		sJSSETALL(True)
		Call sfrmPaintALL()
		
		' busy is cleared before Close, so a later window starts unblocked.
		busy = False
        Me.Close()
    End Sub
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		'次提案ボタン
		
		Static th As Boolean
		If th Then Exit Sub
		th = True
		
		' The warning is only informational, and selNO still advances afterwards.
		If selDD = 0 And selHH = 0 Then
			'UPGRADE_WARNING: MsgBox の新しい既定のレスポンスが以前の既定と異なる場合があります。 参照をクリックしてください。
			MessageBox.Show(mdi2020.Instance, "時間割枠内の提案をクリックして提案表示を行って下さい", "提案が指示されていません")
		End If
		
		selNO = selNO + 1
		' selNO wraps within 0..selMAX. For example, with selMAX 2, the sequence goes 2 then 0.
		If selNO > selMAX Then selNO = 0
		Call Picture2_Paint(Picture2)
        Call TeNAOSI.sTenatblV()
        Call frmTeianV.Instance.frmTeianV_Paint(frmTeianV.Instance)
        th = False
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		'前提案ボタン

        Static ti As Boolean
        If ti Then Exit Sub
        ti = True

        If selDD = 0 And selHH = 0 Then
            'UPGRADE_WARNING: MsgBox の新しい既定のレスポンスが以前の既定と異なる場合があります。 参照をクリックしてください。
            MessageBox.Show(mdi2020.Instance, "時間割枠内の提案をクリックして提案表示を行って下さい", "提案が指示されていません")
        End If

        selNO = selNO - 1
        ' Stepping back from 0 wraps to the last proposal, selMAX.
        If selNO < 0 Then selNO = selMAX
        Call Picture2_Paint(Picture2)
        Call TeNAOSI.sTenatblV()
        Call frmTeianV.Instance.frmTeianV_Paint(frmTeianV.Instance)

        ti = False
	End Sub

	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command5_2.Click, _Command5_1.Click, _Command5_0.Click
		'記憶ボタン
		
		Dim Index As Integer
		' Tag holds the slot index 0 to 2 and is converted late-bound under Option Strict Off.
		Index = eventSender.Tag
		
		' A proposal is stored only when the selected slot has a positive day and hour and TenaARI
		' marks it 0. Marks 20 and 22 get their own message.
		If TenaARI.iNM(selDD, selHH) = 0 And selDD > 0 And selHH > 0 Then
			'ブランク枠である場合（それ以前に記憶枠を解除した後）
			'UPGRADE_WARNING: オブジェクト M1selDD() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			M1selDD(Index) = selDD
			'UPGRADE_WARNING: オブジェクト M1selHH() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			M1selHH(Index) = selHH
			'UPGRADE_WARNING: オブジェクト M1selNO() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			M1selNO(Index) = selNO
			'UPGRADE_WARNING: オブジェクト M1selMO() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			M1selMO(Index) = selMO
			'UPGRADE_WARNING: オブジェクト Command6() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Command6(Index).Enabled = True
		ElseIf TenaARI.iNM(selDD, selHH) = 20 Or TenaARI.iNM(selDD, selHH) = 22 Then 
			'UPGRADE_WARNING: MsgBox の新しい既定のレスポンスが以前の既定と異なる場合があります。 参照をクリックしてください。
			MessageBox.Show(mdi2020.Instance, "移動提案は記憶できません", "記憶できません", MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			'UPGRADE_WARNING: MsgBox の新しい既定のレスポンスが以前の既定と異なる場合があります。 参照をクリックしてください。
			MessageBox.Show(mdi2020.Instance, "記憶すべき提案がありません", "記憶できません", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub
	
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command6_2.Click, _Command6_1.Click, _Command6_0.Click
		'記憶枠ボタン　記憶された提案を呼び出す
		
		Dim Index As Integer
		Index = eventSender.Tag
		
		'記憶された提案を呼び出す直前の処理
		'UPGRADE_WARNING: オブジェクト M1selDD() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		selDD = M1selDD(Index)
		'UPGRADE_WARNING: オブジェクト M1selHH() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		selHH = M1selHH(Index)
		' The proposal range is rebuilt from scratch. It starts at the first level-1 entry whose
		' destination matches the stored slot and ends just before the next level-1 entry, or at
		' TeNAMAX if there is none.
		selANN = 0
		selAnnE = 0
		' TeSU is cleared on every recall. Column 0 holds each chain's number, and column 1 holds
		' its top level.
		ReDim TeSU(TeNAMAX + 1, 1)
		Dim i As Integer
		For i = 1 To TeNAMAX
			If TeNA(i).intLeveL = 1 Then
				If selANN = 0 Then
					If TeNA(i).intDDD = selDD And TeNA(i).intDHH = selHH Then selANN = i
				Else 
					selAnnE = i - 1
					Exit For
				End If
			End If
		Next 
		If selAnnE = 0 Then selAnnE = TeNAMAX
		
		Dim j, Maxa, MaxNo As Integer
		Maxa = 0
		MaxNo = 0
		' This counts chain starts, meaning levels that do not rise, so selMAX becomes the number
		' of chains minus one. For levels 1,2,3,2,3, one restart gives selMAX 1 and TeSU(1, 0) =
		' 1.
		For i = selANN To selAnnE
			If TeNA(i).intLeveL > Maxa Then
				Maxa = TeNA(i).intLeveL
			Else 
				MaxNo = MaxNo + 1
				TeSU(MaxNo, 0) = MaxNo
				Maxa = TeNA(i).intLeveL
			End If
		Next 
		'UPGRADE_WARNING: オブジェクト selMAX の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		selMAX = MaxNo
		
		' For each chain j, the scan stops at the start of chain j+1, leaving Maxa at chain j's
		' top level. For the last chain, it runs to the end of the range. For levels 1,2,3,2,3,
		' this gives TeSU(0, 1) = 3 and TeSU(1, 1) = 3.
		For j = 0 To selMAX
			Maxa = 0
			Dim MaxNo2 As Integer
			MaxNo2 = 0
			MaxNo = 0
			For i = selANN To selAnnE
				If TeNA(i).intLeveL > Maxa Then
					Maxa = TeNA(i).intLeveL
				Else 
					If MaxNo = j Then
						MaxNo2 = Maxa
						Exit For
					End If
					MaxNo = MaxNo + 1
					Maxa = TeNA(i).intLeveL
				End If
			Next 
			If MaxNo2 = 0 Then MaxNo2 = 1
			TeSU(j, 1) = Maxa
		Next 
		
		' Next and previous are only useful when there is more than one chain.
		If selMAX > 0 Then
			Command3.Enabled = True
			Command4.Enabled = True
		Else
			Command3.Enabled = False
			Command4.Enabled = False
		End If
		
		'記憶内容を呼び出し
		'UPGRADE_WARNING: オブジェクト selMO の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		selMO = M1selMO(Index)
		'UPGRADE_WARNING: オブジェクト M1selNO() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		selNO = M1selNO(Index)
		Call sSrtTeNA()
		Call Picture1_Paint(Picture1)
		Call Picture2_Paint(Picture2)
	End Sub

	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command7_4.Click, _Command7_5.Click, _Command7_3.Click, _Command7_2.Click

        Dim Index As Integer
        Index = eventSender.Tag

        ' The Tag index, 2 to 5, is passed on to the companion view form.
        Call frmTeianV.Instance.Comm3Click(Index)

	End Sub
	'UPGRADE_WARNING: イベント Timer1.Tick により、型 Timer のハンドルが追加されました。 フォーム デザイナでイベントを再度生成しない限り、Timer のハンドルは解除されません。 クリックして詳細をご覧ください。
	Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick

		' Each tick raises this window above the others.
		Me.BringToFront()
	End Sub
	
	Private Sub frmTEIAN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

		' Keys.Escape has the value 27, the same as the ASCII escape code. Escape sets gintCHUDAN
		' only while gintDAME is 1.
		If KeyAscii = Keys.Escape And gintDAME = 1 Then
			gintCHUDAN = 1
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		' A key code of 0 is marked handled so the form does not process it further.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub frmTEIAN_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'初期設定ルーチン
		'UPGRADE_WARNING: オブジェクト selDD の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		'UPGRADE_WARNING: オブジェクト selHH の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		'UPGRADE_WARNING: オブジェクト selNO の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		'UPGRADE_WARNING: オブジェクト selMO の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		'UPGRADE_WARNING: オブジェクト selANN の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		'UPGRADE_WARNING: オブジェクト selAnnE の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		'UPGRADE_WARNING: オブジェクト TeNAMAX の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		
        Dim TempMsg As String = "（追い出し："
		
		' The relation labels start hidden and are shown below only for the related-pieces case.
		' Each label shows only when its field in F_CRLT_LimitDHCRLT is positive.
		LabelRC.Visible = False
		LabelRR.Visible = False
		LabelRL.Visible = False
		LabelRT.Visible = False
		
		If F_Bol_LimitDH = True Then
			If F_Bol_LimitAll = False Then
				TempMsg = TempMsg & "この駒に関連する駒）"
				LabelRC.Visible = F_CRLT_LimitDHCRLT.intC > 0
				LabelRR.Visible = F_CRLT_LimitDHCRLT.intR > 0
				LabelRL.Visible = F_CRLT_LimitDHCRLT.intL > 0
				LabelRT.Visible = F_CRLT_LimitDHCRLT.intT > 0
			Else
				TempMsg = TempMsg & "すべての駒）"
			End If
			Me.Text = "提案の表示" & TempMsg
		Else
			Me.Text = "提案の表示"
		End If
		
		' gintEnableFLG is 3 while loading and is set to 2 at the end of Load.
		gintEnableFLG = 3
        mdi2020.Instance.MainMenuStrip.Enabled = False
		' The saved window position is read from the registry, with a default of 0.
		Me.Left = CInt(GetSetting("ideaAI2026T", "TEIAN", "Left", CStr(0)))
		Me.Top = CInt(GetSetting("ideaAI2026T", "TEIAN", "Top", CStr(0)))
		'UFOCatcherからは呼び出されない
		
		Call sfrmEnableALLnMe(Me, False)
		
		' The control arrays are rebuilt on every load. Command7 fills only indexes 2 to 5, which
		' matches the buttons its click handler lists.
		ReDim Command5(2)
		ReDim Command6(2)
		ReDim Command7(5)
		ReDim Frame1(2)
		ReDim Label1(14)
		
		Command5(2) = Me._Command5_2
		Command5(1) = Me._Command5_1
		Command5(0) = Me._Command5_0
		
		Command6(2) = Me._Command6_2
		Command6(1) = Me._Command6_1
		Command6(0) = Me._Command6_0
		
		Command7(5) = Me._Command7_5
		Command7(4) = Me._Command7_4
		Command7(3) = Me._Command7_3
		Command7(2) = Me._Command7_2
		
		Frame1(2) = Me._Frame1_2
		Frame1(1) = Me._Frame1_1
		Frame1(0) = Me._Frame1_0
		
		Label1(14) = Me._Label1_14
		Label1(13) = Me._Label1_13
		Label1(12) = Me._Label1_12
		Label1(11) = Me._Label1_11
		Label1(10) = Me._Label1_10
		Label1(9) = Me._Label1_9
		Label1(8) = Me._Label1_8
		Label1(7) = Me._Label1_7
		Label1(6) = Me._Label1_6
		Label1(5) = Me._Label1_5
		Label1(4) = Me._Label1_4
		Label1(3) = Me._Label1_3
		Label1(2) = Me._Label1_2
		Label1(1) = Me._Label1_1
		Label1(0) = Me._Label1_0
		
        ' TeianYSize is saved by Resize as 15 times the height, so dividing by 15 here restores
        ' the last height.
        If TeianYSize > 0 Then
            Me.Height = (1 / 15) * TeianYSize
        End If
		
		' Preserve keeps the current selections while each array grows to its count plus one.
		ReDim Preserve gintSELClass(gintClass + 1)
		ReDim Preserve gintSELRoom(gintRoom + 1)
		ReDim Preserve gintSELLesson(gintLESSON + 1)
		ReDim Preserve gintSELTeach(gintTeach + 1)
		
		' Every selection value and TeNAMAX are reset, so earlier proposal state does not carry
		' into this window.
		selDD = 0
		selHH = 0
		TeNAMAX = 0
		selNO = 0
		selANN = 0
		selAnnE = 0
		
        Dim IJ_Anno As Integer = 0
		
        Dim i As Integer
        Dim MaxAnno As Integer
		
        MaxAnno = 0
        'UPGRADE_WARNING: オブジェクト M1selDD() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
        For i = 0 To 2
			M1selDD(i) = 0
			'UPGRADE_WARNING: オブジェクト M1selHH() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			M1selHH(i) = 0
			'UPGRADE_WARNING: オブジェクト M1selNO() の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			M1selNO(i) = 0
		Next 
		
		' The recall buttons stay disabled until Command5 stores into their slot.
		_Command6_0.Enabled = False
		_Command6_1.Enabled = False
		_Command6_2.Enabled = False
		
		
		' The start hour is moved so that intJnum becomes the reference part. For example, TenaHH
		' 5, tenaJnum 3 and tenaKnum 1 give TenaHH 7 and tenaKnum 3. A result below 0 is clamped
		' to 0.
		If tenaJnum <> tenaKnum Then
			TenaHH = TenaHH + tenaJnum - tenaKnum
			tenaKnum = tenaJnum
		End If
		If TenaHH < 0 Then TenaHH = 0
		
		'UPGRADE_WARNING: オブジェクト TeNAMAX の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		'UPGRADE_WARNING: オブジェクト gintMASK の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
		TeNAMAX = 0
		
		' Modes 1 and 5 run the same search, with the message window shown while a high try limit
		' is in effect. Mode 2 disables storing and runs a single search with gintSIKO forced to
		' 1.
		Select Case TeachTeNaMode
			Case 1 '通常=======================================================
				
				'UPGRADE_WARNING: オブジェクト gintTryLIMIT の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
				If gintTryLIMIT >= 5 Then
					'UPGRADE_WARNING: オブジェクト gintLIMIT の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
					gintLIMIT = gintTryLIMIT
					' The message window and its timers run only while sTeianGO searches with
					' gintTryLIMIT at 5 or more, and they are stopped and closed afterwards.
					frmMsg.Instance.Show()
					frmMsg.Instance.BringToFront()
					frmMsg.Instance.Enabled = True
					frmMsg.Instance.Timer2.Interval = 1000
					frmMsg.Instance.Timer1.Interval = 2000
					frmMsg.Instance.Timer2.Enabled = True
					frmMsg.Instance.Timer1.Enabled = True
					frmMsg.Instance.picBox.Visible = False
				End If
				
				Dim wSIKO As Integer
				
				' The piece to be moved is copied into TEACHTeNA with an empty destination, and
				' sTeianGO fills TenaARI, AnnNo and AnnNo2 from it.
				TEACHTeNA.intSJ = TenaSJ
				TEACHTeNA.intNum = tenaNUM
				TEACHTeNA.intJnum = tenaJnum
				TEACHTeNA.intKnum = tenaKnum
				TEACHTeNA.intLEN = tenaLen
				TEACHTeNA.intSDD = TenaDD
				TEACHTeNA.intSHH = TenaHH
				TEACHTeNA.intDDD = 0
				TEACHTeNA.intDHH = 0
				
                Call TeNAOSI.sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
				
				If AnnNo < MaxAnno Then
					wSIKO = gintSIKO
					gintSIKO = IJ_Anno
                    Call TeNAOSI.sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
					gintSIKO = wSIKO
				End If
				
				'UPGRADE_WARNING: オブジェクト gintTryLIMIT の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
				If gintTryLIMIT >= 5 Then
					'UPGRADE_WARNING: オブジェクト gintLIMIT の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
					gintLIMIT = gintTryLIMIT
					frmMsg.Instance.Timer2.Enabled = False
					frmMsg.Instance.Timer1.Enabled = False
					frmMsg.Instance.Timer2.Enabled = False
					frmMsg.Instance.Timer1.Enabled = False
					frmMsg.Instance.picBox.Visible = False
					frmMsg.Instance.Close()
				End If
				
				
            Case 2 'プロパティから呼ばれた場合（提案検索、提案表示、ABC検証）=============================
                ' Proposals reached from this mode cannot be stored in the memory slots.
                Command5(0).Enabled = False
                Command5(1).Enabled = False
                Command5(2).Enabled = False

                TEACHTeNA.intSJ = TenaSJ
				TEACHTeNA.intNum = tenaNUM
				TEACHTeNA.intJnum = tenaJnum
				TEACHTeNA.intKnum = tenaKnum
				TEACHTeNA.intLEN = tenaLen
				TEACHTeNA.intSDD = TenaDD
				TEACHTeNA.intSHH = TenaHH
				TEACHTeNA.intDDD = 0
				TEACHTeNA.intDHH = 0
				
				Dim wSIKO As Integer
				' gintSIKO is changed only for this one call and then restored, so the rest of the
				' program keeps its value.
				wSIKO = gintSIKO
				gintSIKO = 1
                Call TeNAOSI.sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
				gintSIKO = wSIKO
				
			Case 5 '授業中入力
				
				'UPGRADE_WARNING: オブジェクト gintTryLIMIT の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
				If gintTryLIMIT >= 5 Then
					'UPGRADE_WARNING: オブジェクト gintLIMIT の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
					gintLIMIT = gintTryLIMIT
					frmMsg.Instance.Show()
					frmMsg.Instance.Enabled = True
					frmMsg.Instance.BringToFront()
					frmMsg.Instance.Timer2.Interval = 1000
					frmMsg.Instance.Timer1.Interval = 2000
					frmMsg.Instance.Timer2.Enabled = True
					frmMsg.Instance.Timer1.Enabled = True
					frmMsg.Instance.picBox.Visible = False
				End If
				
				Dim wSIKO As Integer
				
				TEACHTeNA.intSJ = TenaSJ
				TEACHTeNA.intNum = tenaNUM
				TEACHTeNA.intJnum = tenaJnum
				TEACHTeNA.intKnum = tenaKnum
				TEACHTeNA.intLEN = tenaLen
				TEACHTeNA.intSDD = TenaDD
				TEACHTeNA.intSHH = TenaHH
				TEACHTeNA.intDDD = 0
				TEACHTeNA.intDHH = 0
				
                Call TeNAOSI.sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
				
				If AnnNo < MaxAnno Then
					wSIKO = gintSIKO
					gintSIKO = IJ_Anno
                    Call TeNAOSI.sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
					gintSIKO = wSIKO
				End If
				
				'UPGRADE_WARNING: オブジェクト gintTryLIMIT の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
				If gintTryLIMIT >= 5 Then
					'UPGRADE_WARNING: オブジェクト gintLIMIT の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
					gintLIMIT = gintTryLIMIT
					frmMsg.Instance.Timer2.Enabled = False
					frmMsg.Instance.Timer1.Enabled = False
					frmMsg.Instance.Timer2.Enabled = False
					frmMsg.Instance.Timer1.Enabled = False
					frmMsg.Instance.picBox.Visible = False
					frmMsg.Instance.Close()
				End If
		End Select
		
		' Any error from here to the end of Load is skipped.
		On Error Resume Next
		mdi2020.Instance.MainMenuStrip.Enabled = False
		
		Call sfrmEnableALLnMe(Me, False)
        Call sCom7Enabled(False)	'これはVMのみに使用

		'# topmenuのEnabled設定は一体？
        fonSZ = ((15 * Picture1.Width) / 20) / 4.2# / gintDay
        If fonSZ > ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour Then
            'UPGRADE_WARNING: オブジェクト gintHour の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
            fonSZ = ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour
        End If
		fonSZW = fonSZ + 1
		'UFOCatcherからは呼び出されない

		Call Picture1_Paint(Picture1)
		
		' A single piece shows the names from its CRLT(0) entry. A selection group shows its first
		' member and CRLT(1) names, with suffixes marking that there are more.
		If TenaSJ = 1 Then
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(6).Text = Trim(JUGYO(tenaNUM).strName)
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(7).Text = Trim(Teach(JUGYO(tenaNUM).CRLT(0).intT).strName)
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(8).Text = Trim(Class_Renamed(JUGYO(tenaNUM).CRLT(0).intC).strName)
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(9).Text = Trim(Lesson(JUGYO(tenaNUM).CRLT(0).intL).strName)
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(10).Text = Trim(Room(JUGYO(tenaNUM).CRLT(0).intR).strName)
		ElseIf TenaSJ = 2 Then 
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(11).Text = Trim(Sentaku(tenaNUM).strName)
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(6).Text = Trim(Sentaku(tenaNUM).JName(1)) & "等"
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(7).Text = Trim(Teach(Sentaku(tenaNUM).CRLT(1).intT).strName) & "他"
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(8).Text = Trim(Class_Renamed(Sentaku(tenaNUM).CRLT(1).intC).strName) & "他"
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(9).Text = Trim(Lesson(Sentaku(tenaNUM).CRLT(1).intL).strName) & "他"
			'UPGRADE_WARNING: オブジェクト tenaNUM の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
			Label1(10).Text = Trim(Room(Sentaku(tenaNUM).CRLT(1).intR).strName) & "他"
		End If
		Label1(5).Text = AnnNo
		Label1(14).Text = AnnNo2
		
		' Picture2 follows the form's width, and its font is width/50 with a minimum of 8. For
		' example, a width of 600 gives 12, and a width of 300 gives 8.
		If 15 * Me.Width > 1400 Then
			'UPGRADE_WARNING: オブジェクト Picture2.Width に gSngSysFntHRatio で除算された計算結果が適用されます。 詳しくはここをクリックしてください。
			Picture2.Width = Me.Width - 18 / gSngSysFntHRatio
			If Picture2.Width / 50 > 8 Then
                Picture2.Font = CFontSize(Picture2.Font, Picture2.Width / 50)
            Else
                Picture2.Font = CFontSize(Picture2.Font, 8)
            End If
		End If
		'UFOCatcherからは呼び出されない

		Call ClsP(Picture2)
		'PrimaryScreen.Bounds.Width:最も単純な画面サイズを取得。画像だけでなくテキストにも有効
		Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture2.Image)
		' Both counts being zero means sTeianGO found nothing, so a hint is shown instead of the
		' selection instructions. The second line is placed 1.3 font heights lower.
		If AnnNo = 0 And AnnNo2 = 0 Then
            Call GRPDrawstring("適当な提案が見つかりません。", g, Picture2.Font, Picture2.ForeColor, 0, 0)
            Call GRPDrawstring("授業枠をクリックすると理由が表示されます", g, Picture2.Font, Picture2.ForeColor, 0, Picture2.Font.Size * 1.3 / gSngSysFntHRatio)
        Else
            Call GRPDrawstring("青色の部分が提案された候補です", g, Picture2.Font, Picture2.ForeColor, 0, 0)
            Call GRPDrawstring("クリックして選択して下さい", g, Picture2.Font, Picture2.ForeColor, 0, Picture2.Font.Size * 1.3 / gSngSysFntHRatio)
        End If
        g.Dispose()
		
		' In this mode the window is docked at the top, on the right half of the screen when the
		' screen is more than twice its width.
		If gintTEIANV = 1 Then
			Me.Top = 0
			If 15 * Screen.PrimaryScreen.Bounds.Width > 15 * Me.Width * 2 Then
				Me.Left = Screen.PrimaryScreen.Bounds.Width \ 2
			Else
				Me.Left = 0
			End If
		End If
		
		Me.BringToFront()
		gintEnableFLG = 2
		
		'ガイドメッセージ
		If MESfrmTEIAN = 0 Then
			gstrGuideMES(1) = "現在のオプションに従って作成した提案内容を示します。" & vbCr & vbCr & "上の提案表示マークをクリックすると提案内容や理由の表示で確認出来ます。" & vbCr & vbCr & "提案内容を表示した状態で「採用」ボタンをクリックすると提案内容の通りに変更されます。" & vbCr & vbCr & "複数提案がある場合は「次提案」ボタンで別の提案を表示します"
			gintGuideFLG = 1
			frmAutoReport.Instance.Visible = True
			gintGuideNum = 0
			MESfrmTEIAN = 1
		End If
		
        Call PictY_Paint(PicY)
        Call PictJ_Paint(PicJ)
        ' sFin is set last so that Resize stays inactive until Load has finished laying out the
        ' form.
        sFin = True
    End Sub
	Private Sub frmTEIAN_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		
		'枠の高さを変更するとボタンが自動的に移動し、再度リサイズイベントが走るので無限ループにならないよう一旦停止
		Static tk As Boolean
		' tk blocks the nested Resize that the layout changes below trigger, and sFin blocks it
		' before Load completes.
		If tk Then Exit Sub
		If Not sFin Then Exit Sub
		
		'余裕は無くなったようだが、まだまだ字は小さい
		
		If 15 * Me.Height > 2500 / gSngSysFntHRatio Then
			Picture2.Height = Me.Height - 208 / gSngSysFntHRatio
		End If
		
		If 15 * Me.Width > 1400 / gSngSysFntHRatio Then
			Picture2.Width = Me.Width - 18 / gSngSysFntHRatio
			If Picture2.Width / 50 > 8 Then
                Picture2.Font = CFontSize(Picture2.Font, Picture2.Width / 50.0F)
            Else
                Picture2.Font = CFontSize(Picture2.Font, 8)
            End If
			Call Picture2_Paint(Picture2)
		End If
		
		tk = True
		
		'UPGRADE_WARNING: オブジェクト TeianYSize の既定プロパティを解決できませんでした。 詳しくはここをクリックしてください。
		TeianYSize = 15 * Me.Height
		
		Call PictY_Paint(PicY)
        Call PictJ_Paint(PicJ)
        tk = False
    End Sub
#End Region
End Class
