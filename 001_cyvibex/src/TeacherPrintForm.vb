' Lets the user tick teachers to print, showing one checkbox per teacher in columns of 20, split
' into pages when the columns would be wider than the MDI parent. Sizes and positions are worked
' out in twips (15 per pixel) and scaled by GSngSysFntHRatio. The chosen teachers go to
' gintPrnOptTeach and the chosen print mode goes to the registry. Clicking Print sets closetype to
' 1 and raises FormClosing itself, and that handler then prints; Cancel or any other close goes
' back to frmSenPrn1.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing

Friend Class TeacherPrintForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' 1 means print on close and 0 means go back to frmSenPrn1; FormClosing resets it to 0 for any
	''' close with a nonzero CloseReason.
	''' </summary>
	Dim closetype As Short
	''' <summary>
	''' Width limit in twips: first the MDI parent's width, then the form's final width.
	''' </summary>
	Dim WidthMax As Integer
	Dim PageNow As Short
	Dim PageLow As Short
	''' <summary>
	''' PageLow is the number of 20-row columns on one page; PagePer is that number times 20
	''' checkboxes.
	''' </summary>
	Dim PageMax As Short
	Dim PagePer As Short
	Dim teaRes As Short
    Public ChkSen() As System.Windows.Forms.CheckBox

    Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.MdiParent = fmdiNenkan
        fmdiNenkan.Show()

    End Sub

	Private Sub GetRegPrivate()
		Dim value As Integer

		' 印刷順序入力方法(bug#367)
		If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "Print", "MinOrNot", "0"), value) Then value = 0
		GIntPrint_Hun_or_Jisuu = value
	End Sub

	Private Sub SaveRegPrivate()

		SaveSetting(gconstCyviBexRegName, "Print", "MinOrNot", GIntPrint_Hun_or_Jisuu.ToString)

	End Sub

	Private Sub comSen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSen_3.Click, _comSen_2.Click, _comSen_1.Click, _comSen_0.Click
		Dim i As Short
		Dim kf_res As Short
		
		' The four buttons share this handler and are told apart by their Tag: 0 print, 1 cancel,
		' 2 tick all, 3 clear all.
		Select Case CShort(eventSender.Tag)
			
			Case 0 '印刷
				For kf_res = 1 To gintTMAX
					If ChkSen(kf_res).CheckState = 1 Then
						i = 1
					End If
				Next kf_res
				
				' i is still 0 when no box is ticked, and 0 equals False here, so the message is
				' shown and the form stays open.
				If i = False Then
					MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OKOnly, "印刷対象を選択してください")
				Else
					closetype = 1
					' Raising FormClosing directly with CloseReason.None (0) keeps closetype at 1,
					' so the handler prints instead of treating this as a cancel.
					OnFormClosing(New System.Windows.Forms.FormClosingEventArgs(System.Windows.Forms.CloseReason.None, False))
					Visible = False
				End If
				
			Case 1 'キャンセル
				closetype = 0
				Me.Close()
			Case 2 '--全選択
				For kf_res = 1 To gintTMAX
					ChkSen(kf_res).CheckState = System.Windows.Forms.CheckState.Checked
					gintPrnOptTeach(kf_res) = System.Windows.Forms.CheckState.Checked
				Next kf_res
				
			Case 3 '--全解除
				For kf_res = 1 To gintTMAX
					ChkSen(kf_res).CheckState = System.Windows.Forms.CheckState.Unchecked
					gintPrnOptTeach(kf_res) = System.Windows.Forms.CheckState.Unchecked
				Next kf_res
				
		End Select
	End Sub
	
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_4.Click
		Dim i As Short
		' Hides the current page and then shows the next one, going back to page 1 after PageMax.
		' For example, with PagePer 40 and 90 teachers, page 1 hides boxes 1 to 40 and page 2
		' shows boxes 41 to 80.
		For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
			If i > gintTMAX Then
				Exit For
			Else
				ChkSen(i).Visible = FALSE
			End If
		Next i
		PageNow = PageNow + 1
        If PageMax < PageNow Then PageNow = 1
		
		For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
			If i > gintTMAX Then
				Exit Sub
			Else
				ChkSen(i).Visible = True
			End If
		Next i
	End Sub

    Private Sub fmdcPrnFrm3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim kf_res As Short

        ' Preserve keeps the selections made the last time this form was open, so reopening it
        ' restores the ticks.
        ReDim Preserve gintPrnOptTeach(TeacherCount + 1)

        SetMousePtr(gintMOUSE_HOURGLASS)
        GetRegPrivate()

        On Error Resume Next

        If GIntPrint_Hun_or_Jisuu = 0 Then
            RadioB_Jisuu.Checked = True
        Else
            RadioB_Hunsuu.Checked = True
        End If

        CntMake.CheckBoxARM(ChkSen, gintTMAX)
        ChkSen(0) = _chkSen_0
        Me.Text = gstrPrnCapName
        _comSen_0.Text = gstrPrnCapSTR

        ' Column count is Int((gintTMAX-1)/20)+1 and each column is 1500 twips wide plus a
        ' 1668-twip margin. For 45 teachers that is 3 columns, 3*1500+1668 = 6168 twips, or about
        ' 411 pixels before the font ratio.
        Me.WidthMax = 15 * fmdiNenkan.Width
        If gintTMAX > 16 Then
            Me.Width = CInt(1 / 15 * ((Int((gintTMAX - 1) / 20.0#) + 1) * 1500 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(7000 / 15 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(6668 / 15 / GSngSysFntHRatio)
            Me.Height = CInt(5600 / 15 / GSngSysFntHRatio)
        End If
        ' If the form is too wide, it is cut down to the number of whole columns that fit in the
        ' parent and moved to the top-left corner.
        If 15 * (Me.Width) >= WidthMax Then
            Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1500) * 1500 + 1668) / GSngSysFntHRatio)
            Me.PageMax = Int(((Int((gintTMAX - 1) / 20.0#) + 1) * 1500 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            Me.PageMax = 1
        End If
        Me.WidthMax = 15 * Me.Width

        Me.PageLow = Int((Me.WidthMax - 1668) * GSngSysFntHRatio / 1500) + 1
        Me.PagePer = Me.PageLow * 20


        Me.PageNow = 1
        Me.PageMax = Int(gintTMAX / Me.PagePer)
        If Me.PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = CInt(1 / 15 * (Me.WidthMax - 280 - (15 * _comSenPrn1_4.Width)))
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        If (15 * Me.Width) < (6668 / GSngSysFntHRatio) Then             '2000/8/30
            Me.Width = CInt(6668 / 15 / GSngSysFntHRatio)
        End If

        For kf_res = 1 To gintTMAX
            ' Row is ((k-1) Mod PagePer) Mod 20 and column is Int(((k-1) Mod PagePer)/20). For k =
            ' 23 with PagePer 40, that gives row 2 and column 1, so Top is 3*280+300 = 1140 twips
            ' and Left is 2*1500-1000 = 2000 twips.
            ChkSen(kf_res).Top = CInt(1 / 15 * (((kf_res - 1) Mod Me.PagePer Mod 20 + 1) * 280 + 300) / GSngSysFntHRatio)
            ChkSen(kf_res).Left = CInt(1 / 15 * ((Int(((kf_res - 1) Mod Me.PagePer) / 20) + 1) * 1500 - 1000) / GSngSysFntHRatio)
            ChkSen(kf_res).Text = Trim(strTname(kf_res))
            ' Only the boxes on page 1 start out visible, since PageNow was just set to 1.
            ChkSen(kf_res).Visible = (Int((kf_res - 1) / Me.PagePer) + 1) = Me.PageNow
            ChkSen(kf_res).TabIndex = kf_res
            ChkSen(kf_res).Height = CInt(15 / GSngSysFntHRatio)
            ChkSen(kf_res).CheckState = gintPrnOptTeach(kf_res)
        Next kf_res
        SetMousePtr(gintMOUSE_DEFAULT)

        ' The boxes are added to the form only after their layout and states are set; FormClosed
        ' disposes them.
        Controls.AddRange(ChkSen)
    End Sub

    Private Sub fmdcPrnFrm3_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If eventArgs.CloseReason Then
            closetype = 0
        End If

        Dim i As Short

        ' The ticks are copied back and gintCOUNT is counted on every close, both for print and
        ' for cancel.
        gintCOUNT = 0
        For i = 1 To gintTMAX
            If ChkSen(i).CheckState = 1 Then
                gintPrnOptTeach(i) = 1
                gintCOUNT = gintCOUNT + 1
            Else
                gintPrnOptTeach(i) = 0
            End If
        Next i
        If closetype = 0 Then
            frmSenPrn1.Show()
        Else
            If gintPrnBANGO = 12 Then
                fmdiNenkan.PrintDialog1.Document = PrnDoc
                ' StandardPrintController prints without the standard printing-progress dialog.
                fmdiNenkan.PrintDialog1.Document.PrintController = New StandardPrintController
                If fmdiNenkan.PrintDialog1.ShowDialog = DialogResult.Cancel Then
                    eventArgs.Cancel = True
                    ' Cancelling the print dialog keeps the form open and skips saving the print
                    ' mode to the registry.
                    Exit Sub
                End If
                PrnDoc.Print()
                Me.DialogResult = 1
                Me.Visible = False
            Else
                ' Any other print number prints through CDLinsatuN, and a False result keeps the
                ' form open.
                If CDLinsatuN() = False Then eventArgs.Cancel = True
            End If
        End If
        SaveRegPrivate()
	End Sub
    Private Sub fmdcPrnFrm3_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Array.ForEach(ChkSen, Sub(cbox As CheckBox) cbox.Dispose())
    End Sub


    Private Sub fmdcPrnFrm3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        '非表示から表示に変わったとき
        If Me.Visible Then
            Me.Text = gstrPrnCapName
            _comSen_0.Text = gstrPrnCapSTR

            ' The size and page count are worked out again each time the hidden form is shown,
            ' because the parent's width or the teacher count may have changed. Checkbox positions
            ' are not recomputed here.
            Me.WidthMax = 15 * fmdiNenkan.Width
            If gintTMAX > 16 Then
                Me.Width = CInt(1 / 15 * ((Int((gintTMAX - 1) / 20.0#) + 1) * 1500 + 1668) / GSngSysFntHRatio)
                Me.Height = CInt(7000 / 15 / GSngSysFntHRatio)
            Else
                Me.Width = CInt(6668 / 15 / GSngSysFntHRatio)
                Me.Height = CInt(5600 / 15 / GSngSysFntHRatio)
            End If
            If 15 * (Me.Width) >= WidthMax Then
                Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1500) * 1500 + 1668) / GSngSysFntHRatio)
                Me.PageMax = Int(((Int((gintTMAX - 1) / 20.0#) + 1) * 1500 + 1668) / (15 * Me.Width) + 1)
                Me.Top = 0
                Me.Left = 0
            Else
                Me.PageMax = 1
            End If
            Me.WidthMax = 15 * Me.Width

            Me.PageLow = Int((Me.WidthMax - 1668) * GSngSysFntHRatio / 1500) + 1
            Me.PagePer = Me.PageLow * 20


            Me.PageNow = 1
            ' Ceiling division: 90 teachers with PagePer 40 give Int(89/40)+1 = 3 pages.
            Me.PageMax = Int((gintTMAX - 1) / Me.PagePer) + 1
            If Me.PageMax > 1 Then
                _comSenPrn1_4.Visible = True
                _comSenPrn1_4.Enabled = True
                _comSenPrn1_4.Left = CInt(1 / 15 * (Me.WidthMax - 280 - (15 * _comSenPrn1_4.Width)))
            Else
                _comSenPrn1_4.Visible = False
                _comSenPrn1_4.Enabled = False
            End If

            If (15 * Me.Width) < (6668 / GSngSysFntHRatio) Then             '2000/8/30
                Me.Width = CInt(6668 / 15 / GSngSysFntHRatio)
            End If
        End If 'Me.Visible
    End Sub

    Private Sub RadioB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioB_Hunsuu.CheckedChanged, RadioB_Jisuu.CheckedChanged
        ' Both radio buttons raise this handler, so only the one being checked is acted on; its
        ' Name selects mode 1 (minutes) or 0 (periods).
        If sender.Checked = True Then
            Select Case sender.Name
                Case "RadioB_Hunsuu"
                    GIntPrint_Hun_or_Jisuu = 1
                Case "RadioB_Jisuu"
                    GIntPrint_Hun_or_Jisuu = 0
            End Select
            Call fileout.GetRegDivideBy() ' the divisor is kept per mode
        End If
    End Sub
End Class
