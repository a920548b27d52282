' Shows one checkbox per entry in Sentaku, where the user picks entries and a new unit count (0 to
' 32) for each, then applies those counts to the shared Sentaku slot data when the form closes.
' Load builds the checkbox array, fills two combo boxes and runs layout through DialogDesign,
' which calls STC_chkbox to place, label, enable and strike through each box. Ticking a box
' prompts for the count into gintKTANI, and the combo boxes and buttons tick many boxes at once,
' each of which raises that prompt. FormClosing collects the ticks into gintPrnOptSen, and only an
' OK close rewrites the slots and calls AllSJ_PrepareAI.
Option Strict Off
Option Explicit On
Public Class frmSTChoice
	Inherits System.Windows.Forms.Form
	Public Option4 As System.Windows.Forms.RadioButton()
	Public chkSenPrn3 As System.Windows.Forms.CheckBox()
	Public comSenPrn1 As System.Windows.Forms.Button()
	Public comSenPrn3 As System.Windows.Forms.Button()
	''' <summary>
	''' Set to 1 by the OK button and 2 by Cancel. It starts at 2, so closing by any other route is
	''' treated as Cancel in FormClosing.
	''' </summary>
	Dim closetype As Integer = 2
    ''' <summary>
    ''' Paging state read by STC_chkbox and the page button: PagePer boxes per page, LowPer boxes
    ''' per column, PageNow the 1-based page shown and PageMax the page count.
    ''' </summary>
    Dim WidthMax, PagePer, PageMax, PageLow, PageNow, LowPer As Integer
    Private Shared _instance As frmSTChoice
    ''' <summary>
    ''' Keeps one form until it is disposed, then builds a new one on the next access.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmSTChoice
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmSTChoice
            End If
            Return _instance
        End Get
    End Property

	Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' Keeps the last count entered across calls, so the next ticked box whose count is still 0
		' starts with that value; the very first default is 3.
		Static rz As Integer
		Dim Index As Integer = eventSender.Tag
		Dim knum As Integer
        Dim kstr As String
        If chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintPrnOptSen(Index).FLG = 1
            If gintKTANI(Index) = 0 Then
                If rz = 0 Then
                    gintKTANI(Index) = 3
                    rz = 3
                Else
                    gintKTANI(Index) = rz
                End If
            End If

            knum = -1
            On Error Resume Next
            ' Asks again while the value is outside 0 to 32. Empty input gives 0, which ends the
            ' loop.
            While 0 > knum Or knum > 32
                kstr = FandS.InhInputBox("新しい単位数（時間数）を入力してください", "選択授業毎の時数指定", CStr(gintKTANI(Index)), -1, -1)
                If kstr <> "" Then
                    ' Full-width digits become half-width, so "１２" gives "012" and Val returns 12.
                    ' The leading "0" turns non-numeric or negative text into 0.
                    knum = Val("0" & StrConv(Trim(kstr), VbStrConv.Narrow, 1041))
                Else
                    knum = 0
                End If
            End While
            If kstr <> "" Then
                gintKTANI(Index) = knum
                rz = knum
            Else
                ' Cancelling the prompt unticks the box. The handler then runs again for the
                ' unticked state, which does nothing.
                chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
                Exit Sub
            End If
            chkSenPrn3(Index).Text = Trim(Strings.Left(Sentaku(Index).strName, 12)) & "(" & CStr(gintKTANI(Index)) & ")"
            chkSenPrn3(Index).Font = FandS.NFontSize(chkSenPrn3(Index).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioS / 10)
            ' Longer labels get a smaller font: over 6 characters lose 2 points, and over 9 lose
            ' 1.5 more.
            If Len(Trim(chkSenPrn3(Index).Text)) > 6 Then
                chkSenPrn3(Index).Font = FandS.NFontSize(chkSenPrn3(Index).Font, chkSenPrn3(Index).Font.SizeInPoints - 2)
                If Len(Trim(chkSenPrn3(Index).Text)) > 9 Then
                    chkSenPrn3(Index).Font = FandS.NFontSize(chkSenPrn3(Index).Font, chkSenPrn3(Index).Font.SizeInPoints - 1.5)
                End If
            End If

        End If

	End Sub
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		Dim Index As Integer
		Dim MID As Integer
		Dim k, m As Integer
		' Load fills the list while the combo is disabled, so that filling does not start a
		' search.
		If Not Combo1.Enabled Then Exit Sub
		If Not Me.Visible Then Exit Sub
		' MID is 2 when no search ran, 0 when a search found nothing and 1 when at least one entry
		' was ticked.
		MID = 2
		If Combo1.SelectedIndex > 1 Then
			Select Case MessageBox.Show(mdi2020.Instance, CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の科目を含む選択・合同・展開・ＴＴ授業を追加します", "科目指定", MessageBoxButtons.OKCancel)
				Case System.Windows.Forms.DialogResult.OK
					'OK
					MID = 0
					m = gintSJyugyo
					For k = 1 To m
						For Index = 1 To Sentaku(k).intCRLTMAX
							' Load puts "科目指定" at index 1 after the lessons, pushing lesson i to
							' index i + 1. So index 3 matches lesson 2. Ticking a box that was not
							' already ticked raises the count prompt for it.
							If Sentaku(k).CRLT(Index).intL = Combo1.SelectedIndex - 1 Then
								'対象選択を検出
								chkSenPrn3(k).CheckState = System.Windows.Forms.CheckState.Checked
								MID = 1
								Exit For
							End If
						Next 
					Next 
				Case System.Windows.Forms.DialogResult.Cancel
					'キャンセル
					Exit Sub
			End Select
			
		End If
        If MID = 0 Then
            MessageBox.Show(mdi2020.Instance, "指定された科目を含む選択・合同・展開・ＴＴ授業は見つかりませんでした。", "科目指定", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
	End Sub
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		Dim MID As Integer
		Dim k, m, kcnt As Integer
		If Not Combo1.Enabled Then Exit Sub
		If Not Me.Visible Then Exit Sub
		MID = 2
		If Combo2.SelectedIndex > 1 Then
			Select Case MessageBox.Show(mdi2020.Instance, CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを含む選択・合同・展開・ＴＴ授業を追加します", "学年指定", MessageBoxButtons.OKCancel)
				Case System.Windows.Forms.DialogResult.OK
					'OK
					MID = 0
					m = gintSJyugyo
					For k = 1 To m
						For kcnt = 1 To Sentaku(k).intCRLTMAX
							' An entry matches when the trimmed strZoku1 of any class in its CRLT
							' list equals the trimmed text of the chosen item.
							If Trim(Class_Renamed(Sentaku(k).CRLT(kcnt).intC).strZoku1) = Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
								'対象選択を検出
								chkSenPrn3(k).CheckState = System.Windows.Forms.CheckState.Checked
								MID = 1
								Exit For
							End If
						Next 
					Next 
				Case System.Windows.Forms.DialogResult.Cancel
					'キャンセル
					Exit Sub
			End Select
			
		End If
        If MID = 0 Then
            MessageBox.Show(mdi2020.Instance, "指定された学年属性のクラスが選択授業の中に見つかりませんでした。", "学年指定", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_3.Click, _comSenPrn1_2.Click
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        Select Case Index
            ' Tag 2 ticks every box and tag 3 unticks every box. Each box that changes to ticked
            ' asks for its count.
            Case 2
                For i = 1 To gintSJyugyo
                    chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked
                Next
            Case 3
                For i = 1 To gintSJyugyo
                    chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next
        End Select
    End Sub
    Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn3_0.Click, _comSenPrn3_1.Click, _comSenPrn3_4.Click
        Dim i As Integer
        Dim Index As Integer = eventSender.Tag
        Select Case Index
            Case 0
                'OKボタン処理
                closetype = 1
                Me.Close()
            Case 1
                'ｷｬﾝｾﾙボタン処理
                closetype = 2
                Me.Close()
            Case 4
                ' With PagePer 40 and PageNow 1, this hides boxes 1 to 40 and then shows 41 to 80,
                ' stopping at gintSJyugyo. After the last page it wraps back to page 1.
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintSJyugyo Then Exit For
                    chkSenPrn3(i).Visible = False
                Next i
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintSJyugyo Then Exit For
                    chkSenPrn3(i).Visible = True
                Next i
        End Select
    End Sub

    Private Sub frmSTChoice_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If My.Forms.mdi2020.DesktopBounds.Contains(Me.Location) = False Then
            Me.CenterToParent()
        End If
        ' Slot 0 becomes the designer's template box. STC_chkbox scales every other box's font and
        ' size from it.
        CntMake.CheckBoxARM(chkSenPrn3, gintSJyugyo)
        chkSenPrn3(0) = _chkSenPrn3_0
        ' Option4 is indexed by the ratio values 7, 10 and 13 themselves, so a saved ratio selects
        ' its button directly.
        ReDim Option4(13)
        Option4(7) = _Option4_7
        Option4(10) = _Option4_10
        Option4(13) = _Option4_13
        ReDim comSenPrn1(3)
        comSenPrn1(2) = _comSenPrn1_2
        comSenPrn1(3) = _comSenPrn1_3
        ReDim comSenPrn3(4)
        comSenPrn3(0) = _comSenPrn3_0
        comSenPrn3(1) = _comSenPrn3_1
        comSenPrn3(4) = _comSenPrn3_4

        On Error Resume Next
        ' ReDim without Preserve clears the counts and flags each time the form loads. Index 0 of
        ' gintPrnOptSen holds the ticked count.
        ReDim gintKTANI(gintSJyugyo + 1)
        ReDim gintPrnOptSen(gintSJyugyo + 1)
        Dim i As Integer
        Combo2.Enabled = False
        sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        Combo1.Enabled = False
        Combo1.Items.Clear()
        Combo1.Items.Insert(0, "")
        For i = 1 To gintLesson
            Combo1.Items.Insert(i, Trim(Lesson(i).strName))
        Next i
        Combo1.Items.Insert(1, "科目指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True
        gintFontRatioS = CShort(GetSetting("ideaAI2026T", "SIZE", "FontRatioS", CStr(10)))
        If gintFontRatioS = 13 Or gintFontRatioS = 10 Or gintFontRatioS = 7 Then
            Option4(gintFontRatioS).Checked = True
        End If
        ' Sets the rows per column: ratio 10 gives 20, 7 gives 26 and 13 gives 14.
        LowPer = 20 + 2 * (10 - gintFontRatioS)
        Call frmSTChoice_Paint(Me)
        Me.Controls.AddRange(chkSenPrn3)

        ' Attached only after the boxes are laid out and added, so layout itself never opens the
        ' count prompt.
        Handlers.ControlCheckStateChanged(chkSenPrn3, AddressOf chkSenPrn3_CheckStateChanged)
    End Sub
    Private Sub frmSTChoice_Paint(ByVal eventSender As System.Object)
        ' Not a Paint event handler. STC_chkbox is passed as an unstarted Task, and it needs
        ' PagePer, LowPer and PageNow set before it runs, because it divides by them.
        DialogDesigner.DialogDesign(Me, 554, 500, 1000, 1400, chkSenPrn3, _comSenPrn3_4, gintFontRatioS, gintSJyugyo, New System.Threading.Tasks.Task(Sub() STC_chkbox()), PageLow, LowPer, PagePer, PageMax, WidthMax, PageNow, False)
    End Sub
    Private Sub STC_chkbox()
        Dim pflg, kcnt, cnt, cnt1, i As Integer
        For cnt = 1 To gintSJyugyo
            prnSColorSet(chkSenPrn3(cnt), Sentaku(cnt).intNum)
            ' Places boxes in twips converted to pixels. With ratio 10 (LowPer 20) and cnt 25 on
            ' the first page, the row is 24 Mod 20 = 4, so Top = (4*280 + 1100)/15 ≈ 148. The
            ' column is Int(24/20) = 1, so Left = (1700 + 450)/15 ≈ 143, before the system font
            ' ratio is applied.
            chkSenPrn3(cnt).Top = 1 / 15 * (((cnt - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1100) / Define.GSngSysFntHRatio
            ' True is -1 in VB, so ratio 7 spaces the columns as if LowPer were one smaller.
            chkSenPrn3(cnt).Left = 1 / 15 * (Int(((cnt - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioS = 7)) * 20 + 450) / Define.GSngSysFntHRatio
            chkSenPrn3(cnt).Text = Trim(Strings.Left(Sentaku(cnt).strName, 12)) & "(" & Sentaku(cnt).numMAX & ")"
            chkSenPrn3(cnt).Visible = Int((cnt - 1) / PagePer) + 1 = PageNow
            chkSenPrn3(cnt).TabIndex = cnt
            chkSenPrn3(cnt).Font = FandS.NFontSize(chkSenPrn3(0).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioS / 10)
            chkSenPrn3(cnt).Height = chkSenPrn3(0).Height * gintFontRatioS / 10
            ' Each comparison yields -1 when true. Any ratio other than 10 adds 50 twips, and
            ' ratio 13 adds 280 more.
            chkSenPrn3(cnt).Width = 1 / 15 * (15 * chkSenPrn3(0).Width * gintFontRatioS / 10 - (gintFontRatioS <> 10) * 50 - (gintFontRatioS = 13) * 280)
            pflg = 0
            For kcnt = 1 To Sentaku(cnt).intCRLTMAX
                If Sentaku(cnt).CRLT(kcnt).intL <= gintLesson Then
                    ' An entry becomes enabled only when class, room, lesson and teacher are all
                    ' set. A flag value of 5 waives the room or teacher check. Any failing CRLT
                    ' row disables the box and stops the scan.
                    If Sentaku(cnt).CRLT(kcnt).intC > 0 And (Sentaku(cnt).CRLT(kcnt).intR > 0 Or gSPFlg2 = 5) And Sentaku(cnt).CRLT(kcnt).intL > 0 And (Sentaku(cnt).CRLT(kcnt).intT > 0 Or gSPFlg = 5) Then
                        pflg = 1
                        cnt1 = 0
                        chkSenPrn3(cnt).Enabled = True
                        For i = 1 To Sentaku(cnt).numMAX
                            ' With flag 6, any slot up to numMAX that has intDnum 0 and "○" in
                            ' this row's jFlg clears pflg. With flag 5, pflg clears only when
                            ' every slot meets that test. pflg is reset for each CRLT row, so the
                            ' last qualifying row decides.
                            If giSChoiceFLG = 6 And Sentaku(cnt).intDnum(i) = 0 And Mid(Sentaku(cnt).CRLT(kcnt).jFlg, i, 1) = "○" Then
                                pflg = 0
                                Exit For
                            End If
                            If giSChoiceFLG = 5 And Sentaku(cnt).intDnum(i) = 0 And Mid(Sentaku(cnt).CRLT(kcnt).jFlg, i, 1) = "○" Then
                                cnt1 = cnt1 + 1
                            End If
                        Next
                        If giSChoiceFLG = 5 And cnt1 = Sentaku(cnt).numMAX Then
                            pflg = 0
                        End If
                    Else
                        pflg = -1
                        chkSenPrn3(cnt).Enabled = False
                        Exit For
                    End If
                End If
            Next

            If Len(Trim(chkSenPrn3(cnt).Text)) >= 6 Then
                chkSenPrn3(cnt).Font = FandS.NFontSize(chkSenPrn3(cnt).Font, chkSenPrn3(cnt).Font.SizeInPoints - 2)
                If Len(Trim(chkSenPrn3(cnt).Text)) >= 9 Then
                    chkSenPrn3(cnt).Font = FandS.NFontSize(chkSenPrn3(cnt).Font, chkSenPrn3(cnt).Font.SizeInPoints - 1.5)
                    If Len(Trim(chkSenPrn3(cnt).Text)) >= 10 Then
                        chkSenPrn3(cnt).Font = FandS.NFontSize(chkSenPrn3(cnt).Font, chkSenPrn3(cnt).Font.SizeInPoints - 0.8)
                    End If
                End If
            End If

            ' Strike-through marks pflg 1 under flag 6, or any other pflg under flag 5.
            If pflg = 1 Then
                If giSChoiceFLG = 6 Then
                    chkSenPrn3(cnt).Font = FandS.CFontStrike(chkSenPrn3(cnt).Font, True)
                Else
                    chkSenPrn3(cnt).Font = FandS.CFontStrike(chkSenPrn3(cnt).Font, False)
                End If
            Else
                If giSChoiceFLG = 5 Then
                    chkSenPrn3(cnt).Font = FandS.CFontStrike(chkSenPrn3(cnt).Font, True)
                Else
                    chkSenPrn3(cnt).Font = FandS.CFontStrike(chkSenPrn3(cnt).Font, False)
                End If
            End If
        Next
    End Sub
    Private Sub frmSTChoice_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Try
            Dim k, i, m As Integer
            'OKボタン処理
            gintPrnOptSen(0).iNum = 0
			For i = 1 To gintSJyugyo
				If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
					gintPrnOptSen(i).FLG = 1
					gintPrnOptSen(0).iNum = gintPrnOptSen(0).iNum + 1
                Else
                    gintPrnOptSen(i).FLG = 0
                End If
			Next 
			
			If closetype <> 2 Then
				If gintPrnOptSen(0).iNum = 0 Then
					' With nothing ticked, Cancel abandons the dialog. OK keeps the form open, and
					' because closetype stays 1 with a count of 0, the Exit Sub below then leaves
					' the data untouched.
					If System.Windows.Forms.DialogResult.Cancel = MessageBox.Show(mdi2020.Instance, "選択合同展開ＴＴ授業が選択されていません。指定し直すときはＯＫをクリックしてください。", "確認", MessageBoxButtons.OKCancel) Then
						closetype = 2
					Else
						eventArgs.Cancel = True
					End If
				ElseIf System.Windows.Forms.DialogResult.Cancel = MessageBox.Show(mdi2020.Instance, "指定の選択合同展開ＴＴ授業を処理します", "確認", MessageBoxButtons.OKCancel) Then
					closetype = 2
				End If
			End If
			If closetype = 2 Then
				gintPrnOptSen(0).iNum = 0
				GoTo Extsyo
			End If
			If gintPrnOptSen(0).iNum = 0 Then Exit Sub
            ' Increments the counters and calls sItteS(0) before any Sentaku data is changed.
            ItteModosi.TESUCNT = ItteModosi.TESUCNT + 1
            ItteModosi.ItteCount = ItteModosi.ItteCount + 1
            gintUpdateFlg = 1

            ItteModosi.sItteS(0)
			For m = 0 To gintSJyugyo
				If gintPrnOptSen(m).FLG = 1 Then
					' Growing or keeping the count resets every slot from 1 to the new count,
					' existing ones included. For example, numMAX 2 with a new count of 4 resets
					' slots 1 to 4, each with HOPT 30, its own index as Jnum and Knum, and "○" in
					' every CRLT row.
					If Sentaku(m).numMAX <= gintKTANI(m) Then
						For k = 1 To gintKTANI(m)
							Sentaku(m).intDnum(k) = 0
							Sentaku(m).intHnum(k) = 0
                            Sentaku(m).intNKJH(k).intHOPT = 30
                            Sentaku(m).intNKJH(k).intJnum = CShort(k)
                            Sentaku(m).intNKJH(k).intKnum = CShort(k)
                            For i = 1 To Sentaku(m).intCRLTMAX
                                Mid(Sentaku(m).CRLT(i).jFlg, k, 1) = "○"
                            Next
                        Next
					Else
						' Shrinking clears the slots from the new count + 1 up to 32 and blanks
						' those jFlg positions with a full-width space.
						For k = 1 + gintKTANI(m) To 32
							Sentaku(m).intDnum(k) = 0
							Sentaku(m).intHnum(k) = 0
                            Sentaku(m).intNKJH(k).intHOPT = 0
                            Sentaku(m).intNKJH(k).intJnum = 0
                            Sentaku(m).intNKJH(k).intKnum = 0
                            For i = 1 To Sentaku(m).intCRLTMAX
                                Mid(Sentaku(m).CRLT(i).jFlg, k, 1) = "　"
                            Next
                        Next
						' Remaps the HOPT of the new last slot: 31 and 41 become 30, 32 becomes 33
						' and 42 becomes 43. For example, numMAX 5 cut to 3 with slot 3 at HOPT 32
						' leaves slot 3 at 33.
						Select Case Sentaku(m).intNKJH(gintKTANI(m)).intHOPT
							Case 31, 41
								Sentaku(m).intNKJH(gintKTANI(m)).intHOPT = 30
							Case 32
								Sentaku(m).intNKJH(gintKTANI(m)).intHOPT = 33
							Case 42
								Sentaku(m).intNKJH(gintKTANI(m)).intHOPT = 43
						End Select
					End If
					Sentaku(m).numMAX = gintKTANI(m)
				End If
            Next

            AI2020.AllSJ_PrepareAI()
        Catch ex As Exception
        End Try
Extsyo:
    End Sub
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged

        ' Switching radio buttons fires once for the button being cleared and once for the one
        ' being set, so only the newly set button does any work.
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            gintFontRatioS = Index
            SaveSetting("ideaAI2026T", "SIZE", "FontRatioS", CStr(gintFontRatioS))
            LowPer = 20 + 2 * (10 - gintFontRatioS)
            ' Page count from the column count and the form width. For 50 entries with LowPer 20:
            ' Int(2.5) + 1 = 3 columns, 3*1700 + 1668 = 6768 twips. On a form 554 pixels wide,
            ' 6768/8310 + 1 truncates to 1 page.
            PageMax = Int(((Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Width) + 1)
            frmSTChoice_Paint(Me)
        End If

    End Sub
    Private Sub frmSTChoice_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box in the array, the template in slot 0 included.
        Array.ForEach(chkSenPrn3, Sub(cbox) cbox.Dispose())
    End Sub
End Class
