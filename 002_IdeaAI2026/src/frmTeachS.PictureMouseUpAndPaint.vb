' Draws and edits one teacher's timetable grid, selected by tNO, inside Picture1: one column per
' day (gintDay) and one row per period (gintHour). Picture1_Paint fills in the cell pitch pXX/pYY,
' which Picture1_MouseUp needs in order to turn a click into a day/period cell. MouseUp then
' either toggles the cell's forbidden state or, depending on the mode in TenaFLG, starts a
' move/swap proposal, unplaces a lesson or runs TsjTuKaku. After changing data, MouseUp calls
' Picture1_Paint and the other repaint routines so the grid matches the data again. Every cell
' reads only the first entry IntNKJH_AR(1) of its InTeach2020 slot.
Imports System.Drawing.Drawing2D

Partial Public Class frmTeachS
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Re-entrancy guard for MouseUp. It is True while a click is being handled, so a second
	''' MouseUp delivered by DoEvents or by a dialog's message loop is ignored until the first one
	''' finishes.
	''' </summary>
	Dim tf As Boolean

	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
		Dim Shift As Integer = eventArgs.Button \ &H100000
		Dim CTRL As Integer = System.Math.Abs((CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift)))
		Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If Picture1.Image Is Nothing Then Exit Sub
        ' DwnFlg must be nonzero. It is cleared right away, so one press produces at most one
        ' action.
        If DwnFlg = 0 Or X < 0 Or Y < 0 Then Exit Sub
		DwnFlg = 0
		' pXX and pYY stay zero until Picture1_Paint has run; dividing by them below would fail,
		' so the click is dropped.
		If tf = True Or pXX = 0 Or pYY = 0 Then
			Exit Sub
		End If
		'UPGRADE_WARNING: イベント Picture1.MouseUp には Button 定数が適用されます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"' をクリックしてください。
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
			Try 
				Dim tDD As Integer
				Dim tHH As Integer
				' Converts pixels to 1-based cell indices. With pXX = 80 and X = 170, Int(2.125) +
				' 1 gives day 3. With pYY = 40 and Y = 39, the result is period 1.
				tDD = CInt(Int(X / pXX) + 1)
				tHH = CInt(Int(Y / pYY) + 1)
				' Clicks in the margin past the last day or period are ignored. tf is still False
				' at this point, so the early exit leaves the guard clear.
				If tDD > gintDay Or tHH > gintHour Or tDD <= 0 Or tHH <= 0 Then
					Exit Sub
				End If
				Dim intJYU As Integer
				Dim intNO As Integer
				Dim intCN As Integer
				Dim intLN As Integer
				Dim intSN As Integer
				Dim Dnum As Integer
				tf = True
				' With JyuFLG = 0 a click toggles the teacher's forbidden state for this cell.
				' Codes 90/91 mark forbidden; any other value is replaced by 90.
				If JyuFLG = 0 Then '複数日解除を手動で
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1 ''サブの駒種トレース

					sItteT(tNO)
					' A forbidden cell reverts to the default value at the same position in
					' gintKihon. A free cell becomes 90. If lessons are placed there, the user
					' must confirm first, and TsjOut with mode 2 takes them out. Cancel leaves the
					' cell unchanged.
					Select Case Teach(tNO).iOPT.iNM(tDD, tHH)
						Case Is = 90, 91
							Teach(tNO).iOPT.iNM(tDD, tHH) = gintKihon.iNM(tDD, tHH)
							intNO = gintKihon.iNM(tDD, tHH)
						Case Else
							If InTeach2020(tNO).DDHH(tDD)(tHH).IntNumZero > 0 Then
								If MessageBox.Show(mdi2020.Instance, "この時間に配置されている授業を残り駒にして禁制時間にしますか？", "確認", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
									Teach(tNO).iOPT.iNM(tDD, tHH) = 90
									TsjOut(tNO, tDD, tHH, 2)
									intNO = 41 '禁制
								Else '棄却
									intNO = gintKihon.iNM(tDD, tHH)
								End If
							Else
								Teach(tNO).iOPT.iNM(tDD, tHH) = 90
								intNO = 41 '禁制
							End If
					End Select

					' Repaints this grid first, then the other open views through sfrmPaintALLnMe.
					Picture1_Paint(Picture1)
					Dnum = tNO
					sfrmPaintALLnMe(Me, False)
				Else

					' The masks are checked in a fixed order and only the first hit is reported.
					' gintMASK.iNM(0, 0) = 1 switches the proposal mask on, and the cell's own
					' flag must also be 1. The teacher mask needs both the global switch and this
					' teacher's optMASK. The last three checks look at the cell's first entry.
					If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(tDD, tHH) = 1 And tDD > 0 And tHH > 0 Then
						Call MessageBox.Show(mdi2020.Instance, "提案マスクが有効なため、提案できません", "マスクされています")

					ElseIf gintTeachMASK > 0 And Teach(tNO).optMASK > 0 Then
						Call MessageBox.Show(mdi2020.Instance, "先生マスクが有効なため、提案できません", "マスクされています")

					ElseIf fTeachMASKCheck(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum, InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT, InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum) <> 0 Then
						Call MessageBox.Show(mdi2020.Instance, "先生マスクが有効なため、提案できません", "マスクされています")

					ElseIf fClassMASKCheck(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum, InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT, InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum) <> 0 Then
						Call MessageBox.Show(mdi2020.Instance, "クラスマスクが有効なため、提案できません", "マスクされています")

					ElseIf fLessonMASKCheck(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum, InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT, InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum) <> 0 Then
						Call MessageBox.Show(mdi2020.Instance, "科目マスクが有効なため、提案できません", "マスクされています")
					Else

						' Only occupied cells go on to the TenaFLG modes. An empty cell is handled
						' only in the forbidden-toggle branch below.
						If InTeach2020(tNO).DDHH(tDD)(tHH).IntNumZero > 0 Then

							' An intHOPT below 29 means the entry's intNum indexes JUGYO, whose
							' CRLT(0) gives class, room and lesson. Otherwise intNum indexes
							' Sentaku, and CRLT(1) is used instead.
							Select Case InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT
								Case Is < 29
									intJYU = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum
									intCN = JUGYO(intJYU).CRLT(0).intC
									intSN = JUGYO(intJYU).CRLT(0).intR
									intLN = JUGYO(intJYU).CRLT(0).intL
									Dnum = 0
								Case Else
									Dnum = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum
									intCN = Sentaku(Dnum).CRLT(1).intC
									intSN = Sentaku(Dnum).CRLT(1).intR
									intLN = Sentaku(Dnum).CRLT(1).intL
							End Select

							sRendo(intCN, intLN, intSN)

							' TenaFLG picks the edit mode. Modes 1 and 2 set the same tena* values
							' and differ only in TeachTeNaMode and the rejection message. Mode 3
							' unplaces the lesson and mode 4 calls TsjTuKaku. Modes 5 and 6 only
							' show a message here.
							Select Case TenaFLG
								Case 1
									TeachTeNaMode = 1 '先生は移動モード
									tenaNUM = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum
									tenaJnum = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intJnum
									tenaKnum = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum
									Select Case InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT
										Case 10, 11, 12, 13
											TenaSJ = 1 '授業
											tenaLen = 0
											' tenaLen counts the slots of this lesson that share
											' the clicked entry's intJnum. For example, three
											' matching intNKJH entries give a length of 3. X is
											' reused as the loop counter because its click value
											' is no longer needed.
											For X = 1 To JUGYO(tenaNUM).numMAX
												If tenaJnum = JUGYO(tenaNUM).intNKJH(X).intJnum Then
													tenaLen = tenaLen + 1
												End If
											Next
											TenaDD = tDD
											TenaHH = tHH

											' The window is restored from minimized or maximized
											' before frmTEIAN opens, and frmTEIAN picks up the
											' tena* values set above.
											Me.WindowState = System.Windows.Forms.FormWindowState.Normal

											Call frmTEIAN.Instance.Show(mdi2020.Instance)
										Case 30, 31, 32, 33
											TenaSJ = 2 '選択
											tenaLen = 0
											For X = 1 To Sentaku(tenaNUM).numMAX
												If tenaJnum = Sentaku(tenaNUM).intNKJH(X).intJnum Then
													tenaLen = tenaLen + 1
												End If
											Next
											TenaDD = tDD
											TenaHH = tHH

											Me.WindowState = System.Windows.Forms.FormWindowState.Normal

											Call frmTEIAN.Instance.Show(mdi2020.Instance)
										' Codes 20–23 and 40–43 count as fixed here, and this mode
										' refuses them. Only the 10–13 and 30–33 groups can be
										' proposed.
										Case 20, 21, 22, 23, 40, 41, 42, 43
											MessageBox.Show(mdi2020.Instance, "確定授業は振替提案できません。通常授業に変えてから作業して下さい", "確定授業です", MessageBoxButtons.OKCancel)
									End Select
								Case 2
									TeachTeNaMode = 2 '先生は振替モード
									tenaNUM = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum
									tenaJnum = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intJnum
									tenaKnum = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum
									Select Case InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT
										Case 10, 11, 12, 13
											TenaSJ = 1 '授業
											tenaLen = 0
											For X = 1 To JUGYO(tenaNUM).numMAX
												If tenaJnum = JUGYO(tenaNUM).intNKJH(X).intJnum Then
													tenaLen = tenaLen + 1
												End If
											Next
											TenaDD = tDD
											TenaHH = tHH

											Me.WindowState = System.Windows.Forms.FormWindowState.Normal

											Call frmTEIAN.Instance.Show(mdi2020.Instance)
										Case 30, 31, 32, 33
											TenaSJ = 2 '選択
											tenaLen = 0
											For X = 1 To Sentaku(tenaNUM).numMAX
												If tenaJnum = Sentaku(tenaNUM).intNKJH(X).intJnum Then
													tenaLen = tenaLen + 1
												End If
											Next
											TenaDD = tDD
											TenaHH = tHH

											Me.WindowState = System.Windows.Forms.FormWindowState.Normal

											Call frmTEIAN.Instance.Show(mdi2020.Instance)
										Case 20, 21, 22, 23, 40, 41, 42, 43
											MessageBox.Show(mdi2020.Instance, "確定授業は移動提案できません。通常授業に変えてから作業して下さい", "確定授業です", MessageBoxButtons.OKCancel)
									End Select


								Case 3
									Select Case InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT
										Case 10, 11, 12, 13, 30, 31, 32, 33
											' Mode 3: TsjOut with mode 1 takes the lesson out of
											' the cell. Fixed codes are refused. Either way, every
											' view is repainted afterwards.
											TsjOut(tNO, tDD, tHH, 1)
										Case 20, 21, 22, 23, 40, 41, 42, 43
											MessageBox.Show(mdi2020.Instance, "確定授業は駒はずしできません。通常授業に変えてから作業して下さい", "確定授業です", MessageBoxButtons.OKCancel)
									End Select
									sfrmPaintALL()

								Case 4
									TsjTuKaku(tNO, tDD, tHH, 1)
									sfrmPaintALL()
								Case 5
									'残り駒を取得中？->駒を入れる
									Call MessageBox.Show(mdi2020.Instance, "上の残り駒をクリックしてください", "残り駒の駒入れ")
								Case 6
									MessageBox.Show(mdi2020.Instance, "この時限には授業があります", "禁制の変更ができません")
								Case Else
									MessageBox.Show(mdi2020.Instance, "手直しモードを指定してください", "手直しモードが未指定です")
							End Select
						Else
							' On an empty cell only mode 6 acts. It toggles forbidden exactly as
							' the JyuFLG = 0 branch does, but needs no confirmation because
							' nothing is placed there.
							If TenaFLG = 6 Then
								TesuCNT = TesuCNT + 1
								ItteCount = ItteCount + 1 ''サブの駒種トレース

								sItteT(tNO)
								Select Case Teach(tNO).iOPT.iNM(tDD, tHH)
									Case Is = 90, 91
										Teach(tNO).iOPT.iNM(tDD, tHH) = gintKihon.iNM(tDD, tHH)
										intNO = gintKihon.iNM(tDD, tHH)
									Case Else
										Teach(tNO).iOPT.iNM(tDD, tHH) = 90
										intNO = 41 '禁制
								End Select

								Picture1_Paint(Picture1)
								Dnum = tNO
								' frmTeachA is repainted only when gTeachAFLG marks it as active.
								If gTeachAFLG = 1 Then
									frmTeachA.Instance.frmTeachA_Paint(frmTeachA.Instance)
								End If
							End If
						End If
					End If
				End If
			Catch e As Exception
				MessageBox.Show(mdi2020.Instance, e.Message, "エラー")
			End Try
            ' Lets pending paints and messages run before the form is brought back in front of
            ' frmTEIAN or the other windows. tf is still True here, so any click handled during
            ' DoEvents is ignored.
            System.Windows.Forms.Application.DoEvents()
            Me.BringToFront()
        End If
        ' Cleared on every path that set tf, including after an exception is shown.
        tf = False
	End Sub


	'--ペイントイベント時の処理 --

	Public Sub Picture1_Paint(ByVal eventSender As System.Object)
		' tblTENAOSI describes the current cell to fWatchJ/fWatchS. tblHTMP receives their result,
		' whose StatFLG colours the cell outline.
		Dim tblTENAOSI As TENAOSI.tblTEIAN
		Dim tblHTMP As AIgogo.tblHYOUKA

		Dim tDD As Integer
		Dim tHH As Integer
		Dim jyu As Integer
		Dim X As Single
		Dim Y As Single
		Dim a As Object
		Dim intJYU As Integer
		Dim intNO As Integer
		Dim IntFLG As Integer
		Dim strSSNAME As String
		Dim intMASK As Integer
		Dim DoubleF As Integer
		Dim m_No As Integer
		Dim m_Jn As Integer
		Dim dx As Single
		Dim dy As Single
		Dim POLCOLOR As Integer = RGB(255, 0, 0)
		Dim POLWIDTH As Single = 2
		Dim TeachfogFlg As Integer
		' pX and pY are the drawn cell size: 91% and 82% of each day/period slot, measured on the
		' outer size. pXX and pYY are the full pitch on the client area, and MouseUp uses them for
		' hit testing. For example, a width of 500 over 5 days gives pX = 91.
		pX = CSng(Picture1.Width / gintDay * 0.91)
		pXX = CSng(Picture1.ClientSize.Width / gintDay)
		pY = CSng(Picture1.Height / gintHour * 0.82)
		pYY = CSng(Picture1.ClientSize.Height / gintHour)

		' The font is half the cell height scaled by 1/1.333, capped at pX / 4.5 so two lines fit.
		' With pY = 40 the result is 15. If pX = 45, the cap lowers it to 10.
		fonSZ = (pY / 2) / 1.333
		If fonSZ > (pX / 4.5) Then
			fonSZ = (pX / 4.5)
		End If

		' fonSZW is the vertical offset of the second text line, half a cell height.
		fonSZW = (pY / 2)

		Call ClsP(Picture1)

        '--描画先のサーフェイスの設定 --
        Dim pic As Graphics = Graphics.FromImage(Picture1.Image)


        Picture1.Font = CFontSize(Picture1.Font, fonSZ)

        '======= 禁制/授業 =================================
        For tDD = 1 To gintDay
            ' Each cell starts 5% into its slot, which leaves a gap between neighbouring cells.
            X = CSng(pXX * (tDD - 1) + pXX * 0.05)
            For tHH = 1 To gintHour
                ' StatFLG is reset for every cell, so an empty cell never shows the previous
                ' cell's status colour.
                tblHTMP.StatFLG = 0
                Y = CSng(pYY * (tHH - 1) + pYY * 0.05)
                jyu = Teach(tNO).iOPT.iNM(tDD, tHH)
                intMASK = 0
                DoubleF = InTeach2020(tNO).DDHH(tDD)(tHH).IntNumZero '複数配置の確認
                TeachfogFlg = 0
                ' jyu picks the fill through ClsO. Forbidden codes 90/91 share fill 41 and code 99
                ' uses 49.
                Select Case jyu
                    Case 90, 91
                        jyu = 41
                    Case 99
                        jyu = 49
                End Select

                ' With JyuFLG = 1 the fill follows the placed entry's intHOPT instead. intMASK
                ' becomes 1 for the 10–13 and 20–23 groups and 2 for the 30–33 and 40–43 groups;
                ' sItteModosiTZN receives this value below.
                If JyuFLG = 1 Then '連続作業中？
                    Select Case InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT
                        Case 0, 1, 2, 3
                        Case 4, 5, 6, 7, 8, 9 'パスは表示を変えて表示
                        Case 10
                            jyu = 2 '確定授業（クラス）
                            intMASK = 1
                        Case 11, 12, 13
                            jyu = 58 '確定クラス（循環）
                            intMASK = 1
                        Case 20
                            jyu = 6 '確定授業（先生）
                            intMASK = 1
                        Case 21, 22, 23
                            jyu = 62 '確定先生（循環）
                            intMASK = 1
                        Case 30
                            jyu = 3 '選択可授業（クラス）
                            intMASK = 2
                        Case 31, 32, 33
                            jyu = 59 '選択クラス（循環）
                            intMASK = 2
                        Case 40
                            jyu = 4 '選択可授業（先生）
                            intMASK = 2
                        Case 41, 42, 43
                            jyu = 60 '選択先生（循環）
                            intMASK = 2
                        Case 90, 91
                            jyu = 41
                        Case 99
                            jyu = 49
                    End Select

                End If

                tblTENAOSI.intDDD = tDD
                tblTENAOSI.intDHH = tHH
                tblTENAOSI.intJnum = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intJnum
                tblTENAOSI.intKnum = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum
                tblTENAOSI.intNum = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum
                tblTENAOSI.intLEN = 1
                ' Only occupied cells are evaluated. An intHOPT from 1 to 28 is treated as a JUGYO
                ' lesson and sent to fWatchJ. Anything else, including 0 and 29, goes to fWatchS.
                ' TeachfogFlg is set when the entry matches the globally highlighted item,
                ' Gint_CTSSJJ of kind Gint_CTsjFlg.
                If InTeach2020(tNO).DDHH(tDD)(tHH).IntNumZero > 0 Then
                    If InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT > 0 AndAlso InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT < 29 Then
                        tblTENAOSI.intSJ = 1
                        fWatchJ(tblTENAOSI, tblHTMP)
                        If Gint_CTsjFlg = 1 And Gint_CTSSJJ = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum Then
                            TeachfogFlg = 1
                        End If
                    Else
                        tblTENAOSI.intSJ = 2
                        fWatchS(tblTENAOSI, tblHTMP)
                        If Gint_CTsjFlg = 2 And Gint_CTSSJJ = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum Then
                            TeachfogFlg = 1
                        End If
                    End If
                End If

                ' The fill is drawn first, so the mask lines, outlines and text below appear on
                ' top of it.
                Call PRcaMaker(ClsO(jyu), pic, X, Y, pX, pY)

                ' The mask overlays are red lines: one diagonal for the proposal mask, the
                ' opposite diagonal for the teacher mask, and a horizontal midline for the class
                ' or lesson mask.
                If JyuFLG = 1 Then
                    If gintMASK.iNM(0, 0) And gintMASK.iNM(tDD, tHH) > 0 Then
                        Call POLNMaker(pic, X, Y, X + pX + 1.333, Y + pY + 1.333, POLCOLOR, POLWIDTH)
                    End If

                    If gintTeachMASK > 0 And Teach(tNO).optMASK > 0 Or fTeachMASKCheck(Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum.ToString), Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT.ToString), Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum.ToString)) Then
                        Call POLNMaker(pic, X + pX + 1.333, Y, X, Y + pY + 1.333, POLCOLOR, POLWIDTH)
                    End If
                    If fClassMASKCheck(Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum.ToString), Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT.ToString), Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum.ToString)) <> 0 Then
                        Call POLNMaker(pic, X + pX + 1.333, Y + pY / 2, X, Y + pY / 2, POLCOLOR, POLWIDTH)
                    End If

                    If fLessonMASKCheck(Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum.ToString), Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT.ToString), Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum.ToString)) <> 0 Then
                        Call POLNMaker(pic, X + pX + 1.333, Y + pY / 2, X, Y + pY / 2, POLCOLOR, POLWIDTH)
                    End If

                End If

                '--- ------- 出力順番 ----------------------
                intNO = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum
                ' The returned flag decides below whether the cell gets a blue outline when
                ' gintItteView is on.
                IntFLG = sItteModosiTZN(intMASK, intNO, 0, tDD, tHH, False, 0)

                If JyuFLG = 1 Then
                    If gintItteView > 0 And IntFLG > 0 Then
                        Call PRLNMaker(pic, X, Y, X + pX, Y + pY, RGB(0, 0, 255), POLWIDTH)
                    End If
                    ' When gintJOHOV = 0, StatFLG from fWatchJ/fWatchS adds a yellow outline for
                    ' 4–6 and a red outline for 7–9. The red outline is drawn over the blue one.
                    If gintJOHOV = 0 Then
                        Select Case tblHTMP.StatFLG
                            Case 4, 5, 6
                                Call PRLNMaker(pic, X, Y, X + pX, Y + pY, RGB(255, 240, 0), POLWIDTH)
                            Case 7, 8, 9
                                Call PRLNMaker(pic, X, Y, X + pX, Y + pY, RGB(255, 10, 0), POLWIDTH)
                        End Select
                    End If

                    If InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intHOPT > 29 Then '- 選択系 ------------------------
                        m_No = (InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum)
                        m_Jn = (InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intJnum)

                        If gintSColorFlg = 0 Then
                            Picture1.ForeColor = Color.Black
                        Else
                            Picture1.ForeColor = ColorTranslator.FromOle(Sentaku(m_No).lngColor)
                        End If

                        strSSNAME = fstrSSName(m_No, Integer.Parse(InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intJnum.ToString), tNO, 0, 0)

                        dx = X + 1.333
                        dy = Y + 1.333
                        '-- 選択授業/選択先生は2行使用 ----------------
                        Call GRPDrawstring(strSSNAME, pic, Picture1.Font, Picture1.ForeColor, dx, dy)
                        dy = Y + fonSZW + 1.333
                        Call picPrnSentakuT(Picture1, m_No, InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intJnum _
                          , 4, tNO, InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intKnum _
                          , dx, dy, pic)
                    Else
                        '--- クラス名-授業名 1--------------

                        intJYU = InTeach2020(tNO).DDHH(tDD)(tHH).IntNKJH_AR(1).intNum


                        dx = X + 1.333
                        dy = Y + 1.333
                        strSSNAME = Trim(Lesson(JUGYO(intJYU).CRLT(0).intL).strName)

                        If gintLColorFlg = 0 Then
                            Picture1.ForeColor = Color.Black
                        Else
                            Picture1.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(intJYU).CRLT(0).intL).lngColor)
                        End If

                        Call GRPDrawstring(strSSNAME, pic, Picture1.Font, Picture1.ForeColor, dx, dy)

                        dy = Y + fonSZW + 1.333


                        strSSNAME = Trim(Class_Renamed(JUGYO(intJYU).CRLT(0).intC).strName)

                        If gintCColorFlg = 0 Then
                            Picture1.ForeColor = Color.Black
                        Else
                            Picture1.ForeColor = ColorTranslator.FromOle(Class_Renamed(JUGYO(intJYU).CRLT(0).intC).lngColor)
                        End If

                        Call GRPDrawstring(strSSNAME, pic, Picture1.Font, Picture1.ForeColor, dx, dy)
                    End If

                    ' The colour is reset so the per-item colour from the text above does not
                    ' carry over to the count text.
                    Picture1.ForeColor = Color.Black
                    '------------------------------------------
                    If DoubleF > 1 And gintOPTDBLV = 0 Then '実数表示(Legacy mode)
                        ' Count of entries in the cell drawn at 60% font size near the cell's
                        ' right edge. Right("  " & n, 2) pads the count to two characters, so 3
                        ' becomes " 3". The font is restored afterwards because it is shared
                        ' across all cells.
                        a = fonSZ

                        dx = (pXX * tDD - 20) - fonSZW
                        dy = (pYY * (tHH - 1)) + fonSZW

                        Picture1.Font = CFontSize(Picture1.Font, a * 0.6)

                        pic.DrawString(Microsoft.VisualBasic.Right("  " & DoubleF, 2), Picture1.Font, InTeach2020(tNO).DDHH(tDD)(tHH).GetChofukuOrNotBrush, dx, dy)

                        Picture1.Font = CFontSize(Picture1.Font, a)
                    End If
                    '------------------------------------------
                    If DoubleF > 1 And gintOPTDBLV = 1 Then '実数表示=gintOPTDBLV 1==複数駒表示の設定
                        '複数駒表示 & 複数配置 ==================================================
                        Call PRFLMaker(pic, X + pX, Y, X + pX + 1.333, Y + pY + 1.333, RGB(0, 0, 0)) '縦
                        ' Thin black bars along the right and bottom edges mark a cell holding
                        ' several entries.
                        Call PRFLMaker(pic, X, Y + pY, X + pX + 1.333, Y + pY + 1.333, RGB(0, 0, 0)) '横

                        ' Counts above 20 show as "*". The text is drawn in the full font at the
                        ' same spot as the 60% variant.
                        strSSNAME = CStr(Val(Trim(DoubleF)))
                        If DoubleF > 20 Then
                            strSSNAME = "*"
                        End If

                        dx = (pXX * tDD - 20) - fonSZW
                        dy = (pYY * (tHH - 1)) + fonSZW

                        Picture1.ForeColor = Color.Black

                        pic.DrawString(strSSNAME, Picture1.Font, InTeach2020(tNO).DDHH(tDD)(tHH).GetChofukuOrNotBrush, dx, dy)

                    End If
                End If

                ' The magenta outline for the highlighted item is drawn last so it stays visible
                ' over the other outlines.
                If TeachfogFlg > 0 And JyuFLG = 1 Then
                    Call PRLNMaker(pic, X, Y, X + pX, Y + pY, RGB(255, 0, 240), POLWIDTH)
                End If

            Next tHH
        Next tDD

        '---------------------------------------------------------------
        pic.Dispose()
        ' The Graphics drew straight into Picture1.Image, so Refresh is needed to show the result
        ' on screen.
        Picture1.Refresh()
    End Sub
End Class
