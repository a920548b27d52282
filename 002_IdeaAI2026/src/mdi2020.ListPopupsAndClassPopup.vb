' Handles the main MDI form's popup-menu commands for a clicked timetable cell and for class
' frames. The pop1Kanren, pop1Kinsei, pop1TuKaku and pop2Koma handlers take their input from the
' shared TeMigi fields rather than from their event arguments. The related-list command builds
' TenatblV_Kanren as kind/number pairs, copies it into TenatblVI and opens a viewer form. The
' forbidden-marker, TuKaku and proposal commands first run the same proposal-mask and teacher-mask
' tests and stop with a message box when one applies. The cut command removes a class from the
' class arrays, keeps clones of it in popupDEF1 for pasting, and repaints.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class mdi2020
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "

#End Region 

	''' <summary>
	''' Builds the related-entry list for the clicked cell. Each entry is a crltVkind code (1, 2, 3
	''' or 4) with a number, written at TenaTblVCnt after the count is incremented, so this method
	''' never fills slot 0. TeMigi.sSJ picks the source: 0 scans every JUGYO and Sentaku record, 1
	''' uses only JUGYO(sJJ), and any other value uses only Sentaku(sJJ).
	''' </summary>
	Public Sub pop1Kanren_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Kanren.Click
		Dim lX As Integer
		Dim i As Integer
		Dim j As Integer
		Dim gg As Integer
		Dim k As Integer
		Dim a As Integer '学年
		Dim b As Integer '組
		Dim c As Integer '教師
		Dim SJcheck As Integer
		'関連を賄う一覧表示
		'一旦TenaTblVクリアー

		TenaTblVCnt = 0
		Erase TenatblV_Kanren
        '基点授業データを取得
        If TeMigi.sSJ = 0 Then
            '通常時限の場合
            c = 0
            b = 0
            a = 0
            ' The radio choice on frmTenall2 sets the base key. Option1(0) seeds kind 4 from sTT,
            ' Option1(1) seeds kind 1 from sCC, and Option1(2) seeds kind 2 from sRR. Only one of
            ' c, b and a becomes nonzero, so only one ElseIf branch below can match. If no option
            ' is checked, all three stay 0 and both scans add nothing.
            If frmTenall2.Instance.Option1(0).Checked = True Then
                TenatblReDim(TenaTblVCnt + 1)
                TenaTblVCnt = TenaTblVCnt + 1
                TenatblV_Kanren(TenaTblVCnt).crltVkind = 4
                TenatblV_Kanren(TenaTblVCnt).crltNumV = TeMigi.sTT
                c = TeMigi.sTT
            ElseIf frmTenall2.Instance.Option1(1).Checked = True Then
                TenatblReDim(TenaTblVCnt + 1)
                TenaTblVCnt = TenaTblVCnt + 1
                TenatblV_Kanren(TenaTblVCnt).crltVkind = 1
                TenatblV_Kanren(TenaTblVCnt).crltNumV = TeMigi.sCC
                b = TeMigi.sCC
            ElseIf frmTenall2.Instance.Option1(2).Checked = True Then
                TenatblReDim(TenaTblVCnt + 1)
                TenaTblVCnt = TenaTblVCnt + 1
                TenatblV_Kanren(TenaTblVCnt).crltVkind = 2
                TenatblV_Kanren(TenaTblVCnt).crltNumV = TeMigi.sRR
                a = TeMigi.sRR
            End If
            ' JUGYO records are compared on CRLT(0) only. A matching record adds kind 3 plus the
            ' keys other than the one matched. Kinds 4 and 2 are skipped when their value is 0,
            ' while kinds 3 and 1 are added even when 0.
            For i = 1 To gintJyugyo
				If c > 0 And JUGYO(i).CRLT(0).intT = c Then
					'授業用
					TenatblReDim(TenaTblVCnt + 4)
					TenaTblVCnt = TenaTblVCnt + 1
					TenatblV_Kanren(TenaTblVCnt).crltVkind = 3
					TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(i).CRLT(0).intL

					TenaTblVCnt = TenaTblVCnt + 1
					TenatblV_Kanren(TenaTblVCnt).crltVkind = 1
					TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(i).CRLT(0).intC
					'
					If JUGYO(i).CRLT(0).intR > 0 Then
						TenaTblVCnt = TenaTblVCnt + 1
						TenatblV_Kanren(TenaTblVCnt).crltVkind = 2
						TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(i).CRLT(0).intR
					End If
                ElseIf b > 0 And JUGYO(i).CRLT(0).intC = b Then
                    '授業用
                    TenatblReDim(TenaTblVCnt + 4)
                    If JUGYO(i).CRLT(0).intT > 0 Then
                        TenaTblVCnt = TenaTblVCnt + 1
                        TenatblV_Kanren(TenaTblVCnt).crltVkind = 4
                        TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(i).CRLT(0).intT
                    End If
                    TenaTblVCnt = TenaTblVCnt + 1
                    TenatblV_Kanren(TenaTblVCnt).crltVkind = 3
                    TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(i).CRLT(0).intL
                    '
                    If JUGYO(i).CRLT(0).intR > 0 Then
                        TenaTblVCnt = TenaTblVCnt + 1
                        TenatblV_Kanren(TenaTblVCnt).crltVkind = 2
                        TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(i).CRLT(0).intR
                    End If
                ElseIf a > 0 And JUGYO(i).CRLT(0).intR = a Then
                    '授業用
                    TenatblReDim(TenaTblVCnt + 4)
                    If JUGYO(i).CRLT(0).intT > 0 Then
                        TenaTblVCnt = TenaTblVCnt + 1
                        TenatblV_Kanren(TenaTblVCnt).crltVkind = 4
                        TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(i).CRLT(0).intT
                    End If
                    TenaTblVCnt = TenaTblVCnt + 1
                    TenatblV_Kanren(TenaTblVCnt).crltVkind = 3
                    TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(i).CRLT(0).intL


                    TenaTblVCnt = TenaTblVCnt + 1
                    TenatblV_Kanren(TenaTblVCnt).crltVkind = 1
                    TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(i).CRLT(0).intC
                    '

                End If

			Next 
            ' sTenatblV is applied here to the JUGYO results before the Sentaku scan appends more.
            ' The same call runs again after all branches.
            sTenatblV()
            '当該時限も
            For i = 1 To gintSJyugyo
                ' A Sentaku record holds several CRLT rows, numbered 1 to intCRLTMAX, and each row
                ' is tested against the key. One Sentaku record can therefore add entries several
                ' times.
                For j = 1 To Sentaku(i).intCRLTMAX
                    If c > 0 And Sentaku(i).CRLT(j).intT = c Then
                        '授業用
                        TenatblReDim(TenaTblVCnt + 4)
                        '
                        TenaTblVCnt = TenaTblVCnt + 1
                        TenatblV_Kanren(TenaTblVCnt).crltVkind = 3
                        TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(i).CRLT(j).intL

                        TenaTblVCnt = TenaTblVCnt + 1
                        TenatblV_Kanren(TenaTblVCnt).crltVkind = 1
                        TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(i).CRLT(j).intC
                        '
                        If Sentaku(i).CRLT(j).intR > 0 Then
                            TenaTblVCnt = TenaTblVCnt + 1
                            TenatblV_Kanren(TenaTblVCnt).crltVkind = 2
                            TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(i).CRLT(j).intR
                        End If
                    ElseIf b > 0 And Sentaku(i).CRLT(j).intC = b Then
                        '授業用
                        TenatblReDim(TenaTblVCnt + 4)
                        If Sentaku(i).CRLT(j).intT > 0 Then
                            TenaTblVCnt = TenaTblVCnt + 1
                            TenatblV_Kanren(TenaTblVCnt).crltVkind = 4
                            TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(i).CRLT(j).intT
                        End If
                        TenaTblVCnt = TenaTblVCnt + 1
                        TenatblV_Kanren(TenaTblVCnt).crltVkind = 3
                        TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(i).CRLT(j).intL
                        '
                        If Sentaku(i).CRLT(j).intR > 0 Then
                            TenaTblVCnt = TenaTblVCnt + 1
                            TenatblV_Kanren(TenaTblVCnt).crltVkind = 2
                            TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(i).CRLT(j).intR
                        End If
                    ElseIf a > 0 And Sentaku(i).CRLT(j).intR = a Then
                        '授業用
                        TenatblReDim(TenaTblVCnt + 4)
                        If Sentaku(i).CRLT(j).intT > 0 Then
                            TenaTblVCnt = TenaTblVCnt + 1
                            TenatblV_Kanren(TenaTblVCnt).crltVkind = 4
                            TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(i).CRLT(j).intT
                        End If

                        TenaTblVCnt = TenaTblVCnt + 1
                        TenatblV_Kanren(TenaTblVCnt).crltVkind = 3
                        TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(i).CRLT(j).intL


                        TenaTblVCnt = TenaTblVCnt + 1
                        TenatblV_Kanren(TenaTblVCnt).crltVkind = 1
                        TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(i).CRLT(j).intC
                        '

                    End If
                Next
            Next
		ElseIf TeMigi.sSJ = 1 Then
            '通常授業
            gg = TeMigi.sJJ
			'検索されていない場合、とりあえず検索してみる
			If TeMigi.sLEN = 0 Then
				For k = 1 To JUGYO(TeMigi.sJJ).numMAX
					If TeMigi.sjNUM = JUGYO(TeMigi.sJJ).intNKJH(k).intJnum Then
						TeMigi.sLEN = TeMigi.sLEN + 1
					End If
				Next 
			End If
			' 計算
			For lX = 1 To TeMigi.sLEN
				TenatblReDim(TenaTblVCnt + 5)

				If JUGYO(gg).CRLT(0).intT > 0 Then
					TenaTblVCnt = TenaTblVCnt + 1
					TenatblV_Kanren(TenaTblVCnt).crltVkind = 4
					TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(gg).CRLT(0).intT
				End If

				TenaTblVCnt = TenaTblVCnt + 1
				TenatblV_Kanren(TenaTblVCnt).crltVkind = 3
				TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(gg).CRLT(0).intL


				TenaTblVCnt = TenaTblVCnt + 1
				TenatblV_Kanren(TenaTblVCnt).crltVkind = 1
				TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(gg).CRLT(0).intC

				If JUGYO(gg).CRLT(0).intR > 0 Then
					TenaTblVCnt = TenaTblVCnt + 1
					TenatblV_Kanren(TenaTblVCnt).crltVkind = 2
					TenatblV_Kanren(TenaTblVCnt).crltNumV = JUGYO(gg).CRLT(0).intR
				End If
			Next 
		Else
            '選択授業

            gg = TeMigi.sJJ
			'検索されていない場合、とりあえず検索してみる
			If TeMigi.sLEN = 0 Then
				For k = 1 To Sentaku(TeMigi.sJJ).numMAX
					If TeMigi.sjNUM = Sentaku(TeMigi.sJJ).intNKJH(k).intJnum Then
						TeMigi.sLEN = TeMigi.sLEN + 1
					End If
				Next 
			End If
			' 計算
			For lX = 1 To TeMigi.sLEN

				' SJcheck is a 1-based character position in each row's jFlg. For example, sjNUM =
				' 3 with sLEN = 2 tests positions 3 and 4. A row is added only when that character
				' is "○". A jFlg shorter than SJcheck makes Mid return an empty string, so that
				' row is skipped.
				SJcheck = TeMigi.sjNUM + lX - 1

				For k = 1 To Sentaku(gg).intCRLTMAX
					If Mid(Sentaku(gg).CRLT(k).jFlg, SJcheck, 1) = "○" Then
						TenatblReDim(TenaTblVCnt + 5)
						If Sentaku(gg).CRLT(k).intT > 0 Then
							TenaTblVCnt = TenaTblVCnt + 1
							TenatblV_Kanren(TenaTblVCnt).crltVkind = 4
							TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(gg).CRLT(k).intT
						End If

						TenaTblVCnt = TenaTblVCnt + 1
						TenatblV_Kanren(TenaTblVCnt).crltVkind = 3
						TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(gg).CRLT(k).intL


						TenaTblVCnt = TenaTblVCnt + 1
						TenatblV_Kanren(TenaTblVCnt).crltVkind = 1
						TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(gg).CRLT(k).intC

						If Sentaku(gg).CRLT(k).intR > 0 Then
							TenaTblVCnt = TenaTblVCnt + 1
							TenatblV_Kanren(TenaTblVCnt).crltVkind = 2
							TenatblV_Kanren(TenaTblVCnt).crltNumV = Sentaku(gg).CRLT(k).intR
						End If
					End If
				Next 

			Next 
		End If
		'重複をチェックし、消す
		sTenatblV()
		'
		TenatblVICnt = TenaTblVCnt
		' TenatblVI is sized one slot larger than the highest index copied. It receives Clones of
		' slots 0 through TenaTblVICnt.
		ReDim TenatblVI(TenaTblVICnt + 1)
		For i = 0 To TenaTblVICnt
			TenatblVI(i) = TenatblV_Kanren(i).Clones
		Next 
		' With gintSPv3 = 0, the single frmJohoV instance is shown, painted and restored to normal
		' size. Otherwise a new frmTenav3 is opened, unless Find_frmTenav3 returns a positive
		' value for this list, in which case the method returns without creating one.
		If gintSPv3 = 0 Then
			frmJohoV.Instance.Show()
			frmJohoV.Instance.frmJohoV_Paint(frmJohoV.Instance)

			frmJohoV.Instance.BringToFront()
			frmJohoV.Instance.WindowState = System.Windows.Forms.FormWindowState.Normal
		Else
			If Find_frmTenav3(0, TenatblV_Kanren) > 0 Then Exit Sub
			Dim f As New frmTenav3()

			f.Show()
			f.Enabled = True
			f.frmTenav3_Paint(f)
			f.BringToFront()
		End If
	End Sub

	''' <summary>
	''' Toggles code 90 in the option grid of teacher sTT at cell (sDD, sHH).
	''' </summary>
	Public Sub pop1Kinsei_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Kinsei.Click
		Dim e As Integer
		Dim h As Integer
		Dim j As Integer
		Dim c As Integer
		Dim r As Integer
		Dim t As Integer
		Dim k As Integer
		Dim k2 As Integer


		e = TeMigi.sDD
		h = TeMigi.sHH
		j = TeMigi.sCC
		c = TeMigi.sRR
		t = TeMigi.sLL
		k = TeMigi.sTT
		r = TeMigi.sJJ
		k2 = TeMigi.sJJ


		' The proposal mask applies only when its switch gintMASK.iNM(0,0) is 1 and the cell flag
		' is 1. The teacher mask blocks when it is on globally and set for this teacher, or when
		' fTeachMASKCheck returns true for the first entry stored in the teacher's cell. Any of
		' these ends the handler before anything changes.
		If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(e, h) = 1 And e > 0 And h > 0 Then
			MessageBox.Show(Instance, "提案マスクが有効なため、変更できません", "マスクされています")
			Exit Sub
		ElseIf gintTeachMASK > 0 And Teach(k).optMASK > 0 Then
			MessageBox.Show(Instance, "先生マスクが有効なため、変更できません", "マスクされています")
			Exit Sub
		ElseIf fTeachMASKCheck(InTeach2020(k).DDHH(e)(h).IntNKJH_AR(1).intNum, InTeach2020(k).DDHH(e)(h).IntNKJH_AR(1).intHOPT, 0) Then 
			MessageBox.Show(Instance, "先生マスクが有効なため、変更できません", "マスクされています")
			Exit Sub
		End If
		' A cell whose code is neither 90 nor 91 and that has sCC, sTT and sLL set, plus sRR (or
		' gSPFlg2 = 5), is refused as already holding a lesson.
		If j > 0 And k > 0 And (c > 0 Or gSPFlg2 = 5) And t > 0 And (Teach(k).iOPT.iNM(e, h) <> 90 And Teach(k).iOPT.iNM(e, h) <> 91) Then
			MessageBox.Show(Instance, "この時限には授業があります", "禁制の変更ができません")
			Exit Sub
		End If


		' The move counters are advanced and sItteT is called for the teacher before the cell code
		' is changed.
		TesuCNT = TesuCNT + 1 '手数カウント、発生
		ItteCount = ItteCount + 1
		'
		sItteT(k)

		' Example: a code of 0 becomes 90, and a code of 90 or 91 is replaced by gintKihon.iNM(e,
		' h). Code 91 is cleared here but never produced.
		Select Case Teach(k).iOPT.iNM(e, h)
			Case 90, 91
				Teach(k).iOPT.iNM(e, h) = gintKihon.iNM(e, h) 'OvsNOD 旧フラグ
			Case Else
				Teach(k).iOPT.iNM(e, h) = 90 'OvsNOD 旧フラグ
		End Select
		sfrmPaintALL()
	End Sub
	''' <summary>
	''' Runs the same action as pop1Kinsei.
	''' </summary>
	Public Sub pop1KinseiK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1KinseiK.Click
		pop1Kinsei_Click(pop1Kinsei, New System.EventArgs())
	End Sub
	''' <summary>
	''' After the shared mask tests, passes teacher, cell and the value 1 to TsjTuKaku, then
	''' repaints.
	''' </summary>
	Public Sub pop1TuKaku_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1TuKaku.Click
		Dim e As Integer
		Dim h As Integer
		Dim j As Integer
		Dim c As Integer
		Dim r As Integer
		Dim t As Integer
		Dim k As Integer
		Dim k2 As Integer
		e = TeMigi.sDD
		h = TeMigi.sHH
		j = TeMigi.sCC
		c = TeMigi.sRR
		t = TeMigi.sLL
		k = TeMigi.sTT
		r = TeMigi.sJJ
		k2 = TeMigi.sJJ
		If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(e, h) = 1 And e > 0 And h > 0 Then
			MessageBox.Show(Instance, "提案マスクが有効なため、提案できません", "マスクされています")
			Exit Sub
		ElseIf gintTeachMASK > 0 And Teach(k).optMASK > 0 Then
			MessageBox.Show(Instance, "先生マスクが有効なため、提案できません", "マスクされています")
			Exit Sub
		ElseIf fTeachMASKCheck(InTeach2020(k).DDHH(e)(h).IntNKJH_AR(1).intNum, InTeach2020(k).DDHH(e)(h).IntNKJH_AR(1).intHOPT, 0) Then 
			MessageBox.Show(Instance, "先生マスクが有効なため、提案できません", "マスクされています")
			Exit Sub
		End If
		' Unlike pop1Kinsei, k may be 0 when gSPFlg = 5. When a required field is 0 and its
		' override flag is not 5, nothing happens and no message is shown.
		If j > 0 And (k > 0 Or gSPFlg = 5) And (c > 0 Or gSPFlg2 = 5) And t > 0 Then
			TsjTuKaku(k, e, h, 1) '現在のところ強制 OvsNOD
			sfrmPaintALL()
		End If
	End Sub
	Public Sub pop1TuKakuK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1TuKakuK.Click
		pop1TuKaku_Click(pop1TuKaku, New System.EventArgs())
	End Sub
	''' <summary>
	''' Runs the pop1Jyugyou handler with pop1Jyugyou as sender.
	''' </summary>
	Public Sub pop2Jyugyou_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop2Jyugyou.Click
		pop1Jyugyou_Click(pop1Jyugyou, New System.EventArgs())
	End Sub
	''' <summary>
	''' Reuses the related-list builder above.
	''' </summary>
	Public Sub pop2Kanren_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop2Kanren.Click
		pop1Kanren_Click(pop1Kanren, New System.EventArgs())
	End Sub
	''' <summary>
	''' After the mask tests, sets the tena* globals from the clicked cell and opens frmTEIAN owned
	''' by this form.
	''' </summary>
	Public Sub pop2Koma_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop2Koma.Click
		Dim e As Integer
		Dim h As Integer
		Dim j As Integer
		Dim c As Integer
		Dim r As Integer
		Dim t As Integer
		Dim k As Integer
		Dim k2 As Integer

		' Negative coordinates are clamped to 0 and written back into TeMigi before the arrays are
		' indexed. A 0 coordinate also makes the proposal-mask test false, because that test
		' requires e > 0 and h > 0.
		If TeMigi.sDD < 0 Then TeMigi.sDD = 0
		e = TeMigi.sDD
		If TeMigi.sHH < 0 Then TeMigi.sHH = 0
		h = TeMigi.sHH
		j = TeMigi.sCC
		c = TeMigi.sRR
		t = TeMigi.sLL
		k = TeMigi.sTT
		r = TeMigi.sJJ
		k2 = TeMigi.sJJ

		If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(e, h) = 1 And e > 0 And h > 0 Then
			MessageBox.Show(Instance, "提案マスクが有効なため、提案できません", "マスクされています")
			Exit Sub
		ElseIf gintTeachMASK > 0 And Teach(k).optMASK > 0 Then
			MessageBox.Show(Instance, "先生マスクが有効なため、提案できません", "マスクされています")
			Exit Sub
		ElseIf fTeachMASKCheck(InTeach2020(k).DDHH(e)(h).IntNKJH_AR(1).intNum, InTeach2020(k).DDHH(e)(h).IntNKJH_AR(1).intHOPT, 0) Then 
			MessageBox.Show(Instance, "先生マスクが有効なため、提案できません", "マスクされています")
			Exit Sub
		End If
		If j > 0 And (k > 0 Or gSPFlg = 5) And (c > 0 Or gSPFlg2 = 5) And t > 0 Then
			' TeachTeNaMode and the tena number fields are set before sOPT is tested, so they
			' change even when the dialog does not open.
			TeachTeNaMode = 5

			tenaNUM = TeMigi.sJJ '通常時限の場合は授業NOの代わりに科目No
			tenaJnum = TeMigi.sjNUM
			tenaKnum = TeMigi.sKnum
			' Only the listed sOPT codes open the dialog, after sSJ, sLEN, sDD and sHH are copied
			' for it. Codes 20 to 23 and 40 to 43 get a refusal message, and any other code does
			' nothing further.
			Select Case TeMigi.sOPT
				Case 0, 10, 11, 12, 13, 30, 31, 32, 33
					TenaSJ = TeMigi.sSJ '通常授業ならナンバーは0のまま
					tenaLen = TeMigi.sLEN 'ClkTgt情報も更新
					TenaDD = TeMigi.sDD 'ClkTgt情報も更新
					TenaHH = TeMigi.sHH 'ClkTgt情報も更新

					frmTEIAN.Instance.Show(Me)
				Case 20, 21, 22, 23, 40, 41, 42, 43
					MessageBox.Show(Instance, "確定授業は提案できません。通常授業に変えてから作業して下さい", "確定授業です", MessageBoxButtons.OKCancel)
			End Select
		End If
	End Sub

	''' <summary>
	''' Passes False to CopyClass, while the cut handler below does its own copying.
	''' </summary>
	Public Sub popCCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCCOPY.Click
		CopyClass(False)
	End Sub
	''' <summary>
	''' Removes the class at popupDEF1.popCINDEX. Clones of its Class_Renamed and InClass2020
	''' entries are kept in popupDEF1 with cutCFLG = 1, and paste is enabled.
	''' </summary>
	Public Sub popCCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCCUT.Click
		Dim i As Integer
		Dim c As Object
		TesuCNT = TesuCNT + 1 '手数カウント、発生
		ItteCount = ItteCount + 1

		gintUpdateFlg = 1
		popCPASTE.Enabled = True
		popupDEF1.popClass = Class_Renamed(popupDEF1.popCINDEX).Clones
		popupDEF1.popInClass = InClass2020(popupDEF1.popCINDEX).Clones
		popupDEF1.cutCFLG = 1
		Try
			' Example: popCINDEX = 2 with gintClass = 4 copies slots 3 and 4 down into 2 and 3,
			' then gintClass becomes 3. Slot 4 keeps its old data but now lies beyond the count.
			' sItteC runs on each slot before it is overwritten and on the last slot before the
			' count shrinks.
			If popupDEF1.popCINDEX < gintClass Then
				'最後でない場合
				frmClassA.Instance.Picture1(gintClass).Visible = False '移動する場所が2つ重なっているため一方を非表示
				For i = popupDEF1.popCINDEX + 1 To gintClass
					sItteC(i - 1)

					Class_Renamed(i - 1) = Class_Renamed(i).Clones
					InClass2020(i - 1) = InClass2020(i).Clones
					InClass2020(i - 1) = InClass2020(i).Clones '2020.10.26
				Next 
				sItteC(gintClass)
				gintClass = gintClass - 1
			Else
				frmClassA.Instance.Picture1(gintClass).Visible = False
				sItteC(gintClass)
				gintClass = gintClass - 1
			End If
			popCCUT.Enabled = False
			popCINS.Text = "挿入"
			'全てのクラス枠を再描画
            If popupDEF1.gcurPoint > gintClass Then frmClassA.Instance.Command3_Click(frmClassA.Instance._Command3_1, New System.EventArgs())

            ' Children are held as Object, so Name and Form_DblClick are late-bound calls that
            ' depend on Option Strict Off. Each open child named frmClassS receives a
            ' Form_DblClick call.
            For Each c In Me.MdiChildren
                If "frmClassS" = c.Name Then
                    c.Form_DblClick()
                End If
            Next
            sfrmPaintALL()
            updateCJAJS()

        Catch ex As Exception
			' Only the message is shown. Counter increments, the clipboard clones and any slots
			' already shifted stay changed, because nothing is rolled back.
			MessageBox.Show(Instance, ex.Message, "エラー")
		End Try
	End Sub
	Public Sub popCDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCDEL.Click
        ' All deletion work is done by DELClass.
        DELClass()
    End Sub

End Class
