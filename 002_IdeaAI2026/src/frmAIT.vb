' Lets the user pick which teachers to print, with one checkbox per teacher indexed 1 to
' gintTeach, paged through a fixed number per page. Load builds and lays out the checkboxes, then
' subLblTeach enables only teachers who appear in JUGYO or Sentaku records. The two combos and the
' buttons check boxes in bulk. Each check change is mirrored into gintSELTeach().FLG, and
' FormClosing writes the final flags and the selected count into gintSELTeach(0).iNum.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class frmAIT
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Only button 0 sets this to 1. Cancel, the window's close box or any other close leaves 2,
	''' and FormClosing then reports zero teachers selected.
	''' </summary>
	Private closetype As Integer = 2
	Dim WidthMax As Integer
	Dim PageNow As Integer
	Dim PageLow As Integer
	Dim PageMax As Integer
	Dim PagePer As Integer
	Dim teaRes As Integer
	Public chkSenPrn1() As System.Windows.Forms.CheckBox
	''' <summary>
	''' Stays False until Load finishes, so the combo handlers ignore the SelectedIndex changes Load
	''' makes while filling the combos.
	''' </summary>
	Dim sFin As Boolean = False

#Region "インスタンス生成"
	Private Shared _instance As frmAIT

	Public Shared ReadOnly Property Instance As frmAIT
		Get
			' FormClosed disposes the form, so the next access builds a fresh instance.
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmAIT()
			End If
			Return _instance
		End Get
	End Property
#End Region

	''' <summary>
	''' Enables teacher intSaku3's checkbox when that number is in CRLT(0) of any JUGYO record or in
	''' CRLT(1) to CRLT(intCRLTMAX) of any Sentaku record; all others stay disabled from Load.
	''' </summary>
	Private Sub subLblTeach()
		Dim intSaku, intSaku2, intSaku3 As Integer
		'科目数分印刷

		For intSaku3 = 1 To Define.gintTeach
			For intSaku = 1 To Define.gintJyugyo
				If JUGYO(intSaku).CRLT(0).intT = intSaku3 Then
					chkSenPrn1(JUGYO(intSaku).CRLT(0).intT).Enabled = True
				End If
			Next
			For intSaku = 1 To Define.gintSJyugyo
				For intSaku2 = 1 To Sentaku(intSaku).intCRLTMAX
					If Sentaku(intSaku).CRLT(intSaku2).intT = intSaku3 Then
						chkSenPrn1(Sentaku(intSaku).CRLT(intSaku2).intT).Enabled = True
					End If
				Next
			Next
		Next
	End Sub

	Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' The teacher number is read from the sender's Tag, and the flag is updated at once on
		' every toggle.
		Dim Index As Integer = eventSender.Tag
		If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			gintSELTeach(Index).FLG = 1
		Else
			gintSELTeach(Index).FLG = 0
		End If
	End Sub

	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		If Not sFin Then
			Exit Sub
		End If
		Dim intSaku As Integer
		If Combo1.Enabled Then
			Dim intSaku1 As Integer = 2
			' Index 1 holds the caption inserted in Load, so only items from index 2 on add
			' teachers.
			If Combo1.SelectedIndex > 1 Then
				Select Case MessageBox.Show(mdi2020.Instance, CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の先生を追加します", "科(ｺﾒﾝﾄ)指定", MessageBoxButtons.OKCancel)
					Case System.Windows.Forms.DialogResult.OK
						intSaku1 = 0
						For intSaku = 1 To Define.gintTeach
							' Substring match: a teacher is checked when strZoku2 contains the
							' trimmed item text anywhere. Setting CheckState fires the handler
							' that sets FLG.
							If InStr(1, Teach(intSaku).strZoku2, Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex))) > 0 Then
								chkSenPrn1(intSaku).CheckState = System.Windows.Forms.CheckState.Checked
								intSaku1 = 1
							End If
						Next
					Case System.Windows.Forms.DialogResult.Cancel
				End Select
			End If
		End If
	End Sub

	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		If Not sFin Then
			Exit Sub
		End If
		Dim intSaku As Integer
		If Combo2.SelectedIndex > 1 And Combo2.Enabled Then
			Select Case MessageBox.Show(mdi2020.Instance, CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の先生を追加します", "学年指定", MessageBoxButtons.OKCancel)
				Case System.Windows.Forms.DialogResult.OK
					For intSaku = 1 To Define.gintTeach
						' Same substring match as Combo1, but against strZoku1 and the grade list.
						If InStr(1, Teach(intSaku).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex))) > 0 Then
							chkSenPrn1(intSaku).CheckState = System.Windows.Forms.CheckState.Checked
						End If
					Next
				Case System.Windows.Forms.DialogResult.Cancel
			End Select
		End If
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Call subHELPOpen("html/050711v4.htm")
	End Sub

	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
		Dim Index As Integer = eventSender.Tag
		Dim intSaku, intChecked As Integer
		' Tags: 0 confirm, 1 cancel, 2 check every enabled box, 3 clear all, 4 next page.
		Select Case Index
			Case 0
				For intSaku = 1 To Define.gintTeach
					If chkSenPrn1(intSaku).CheckState = System.Windows.Forms.CheckState.Checked Then
						intChecked = 1
					End If
				Next
				' intChecked stays 0 when no box is checked; Exit Select keeps the form open.
				If intChecked <= 0 Then
					MessageBox.Show(mdi2020.Instance, "何も選択されていません。対象のチェックボックスをクリックして選択してください。" & vbCrLf & vbCrLf & "先生を指定しないときは、全先生にチェックをつけてください。", "印刷対象を選択してください")
					Exit Select
				End If
				closetype = 1
				Close()
			Case 1
				closetype = 2
				Close()
			Case 2
				For intSaku = 1 To Define.gintTeach
					If chkSenPrn1(intSaku).Enabled = True Then
						chkSenPrn1(intSaku).CheckState = System.Windows.Forms.CheckState.Checked
					End If
				Next intSaku
			Case 3
				For intSaku = 1 To Define.gintTeach
					chkSenPrn1(intSaku).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next intSaku
			Case 4
				' For example, with PagePer 10 and PageNow 2, boxes 11 to 20 are hidden and 21 to
				' 30 are shown, cut at gintTeach. The page wraps to 1 past PageMax.
				For intSaku = (PageNow - 1) * (PagePer) + 1 To (PageNow * PagePer)
					If intSaku > Define.gintTeach Then
						Exit For
					End If
					chkSenPrn1(intSaku).Visible = False
				Next intSaku
				PageNow = PageNow + 1
				If PageMax < PageNow Then
					PageNow = 1
				End If
				For intSaku = (PageNow - 1) * (PagePer) + 1 To (PageNow * PagePer)
					If intSaku > Define.gintTeach Then
						Exit For
					End If
					chkSenPrn1(intSaku).Visible = True
				Next intSaku
		End Select
	End Sub

	Private Sub frmAIT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim intSaku As Integer

		'デザインモード用---------start
		If mdi2020.DesktopBounds.Contains(Me.Location) = False Then
			Me.CenterToParent()
		End If
		'デザインモード用---------end

		ReDim Preserve gintSELTeach(gintTeach)

		Me._comSenPrn1_5.Visible = False '印刷部変更----
		Call CntMake.CheckBoxARM(chkSenPrn1, gintTeach)
		chkSenPrn1(0) = _chkSenPrn1_0
		'科目の設定
		Me.Combo2.Enabled = False
		Call sComb2Set(Me.Combo2, "")
		Me.Combo2.Items.Insert(1, "学年指定")
		' Selecting the inserted caption at index 1 leaves the combo on a choice the handler
		' ignores.
		Me.Combo2.SelectedIndex = 1
		Me.Combo2.Enabled = True
		Me.Combo1.Enabled = False
		Call sComb1Set(Me.Combo1, "")
		Me.Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
		Me.Combo1.SelectedIndex = 1
		Me.Combo1.Enabled = True
		Select Case gintPrnBANGO
			Case 1, 4, 7, 41
				' Print number 41 alone shows button 5 and moves the help button.
				If gintPrnBANGO = 41 Then
					Me.Command1.Left = 360
					Me._comSenPrn1_5.Visible = True '印刷部変更----
				End If
			Case Else
		End Select

		PageNow = 1
		Dim add As Integer = 20

		'デザイナー
		DialogDesigner.DialogDesign(Me, 554, 500, 500, 800, chkSenPrn1, _comSenPrn1_4, 10, gintTeach, New System.Threading.Tasks.Task(Sub() DialogDesigner.TDialogCheckBoxD(500, 800, chkSenPrn1, gintSELTeach, 10, PageLow, add, PagePer, PageMax, WidthMax, 1, AddressOf chkSenPrn1_CheckStateChanged, Nothing, Nothing, Nothing, Nothing)), PageLow, add, PagePer, PageMax, WidthMax, PageNow, True)

		' Every box starts disabled; subLblTeach then enables those in use.
		For intSaku = 1 To gintTeach
			chkSenPrn1(intSaku).Enabled = False
		Next
		Me.Controls.AddRange(chkSenPrn1)
		Call subLblTeach()
		sFin = True


	End Sub

	Private Sub frmAIT_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If closetype = 2 Then
			' Cancel reports zero selected; the FLG values keep whatever the check handler last
			' set.
			gintSELTeach(0).iNum = 0
		Else
			Dim intSaku As Integer
			Dim intCnt As Integer = 0
			' Recounts from the checkboxes. For example, boxes 2 and 5 checked give FLG 1 on those
			' two, 0 elsewhere, and iNum 2.
			For intSaku = 1 To gintTeach
				If chkSenPrn1(intSaku).CheckState = System.Windows.Forms.CheckState.Checked Then
					gintSELTeach(intSaku).FLG = 1
					intCnt = intCnt + 1
					gintSELTeach(0).iNum = intCnt
				Else
					gintSELTeach(intSaku).FLG = 0
				End If
			Next
		End If
	End Sub

	Private Sub frmAIT_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		' Disposes the runtime-built checkboxes and the form, so Instance creates a new form next
		' time.
		Array.ForEach(Of CheckBox)(chkSenPrn1, Sub(cBox As CheckBox) cBox.Dispose())
		Dispose()
	End Sub
End Class
