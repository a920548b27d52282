' Shows one checkbox per class so the user can choose which classes to print, and splits those
' checkboxes into pages when they do not fit beside the main window. The choice is kept in the
' shared array gintPrnOptClass (1 = print, indexed 1..ClassCount), and gintCOUNT holds how many
' were picked; the FormClosing handler writes both. The confirm button sets closetype to 1 and
' raises that handler itself with CloseReason.None. Any other close resets closetype to 0 and goes
' back to frmSenPrn1. The print mode radio choice is loaded from and saved to the registry.
Imports System.Drawing.Printing

Friend Class fmdcPrnFrm2
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' 1 means the user confirmed and printing should run; 0 means cancel. It is read in the
	''' FormClosing handler.
	''' </summary>
	Private closetype As Short
	Private WidthMax As Integer
	''' <summary>
	''' PageNow is the 1-based page on screen. PageLow is the number of 20-row columns on one page.
	''' </summary>
	Private PageNow As Short, PageLow As Short
	Private PageMax As Short, PagePer As Short
	Public ChkSen() As CheckBox
	Private teaResNo As Short

   'RegEdit Utilities
  Private Sub GetRegPrivate()
    Dim lngparam As Integer
    ' A missing or non-numeric registry value falls back to 0, which selects the RadioB_Jisuu mode
    ' in Load.
    If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "Print", "MinOrNot", "0"), lngparam) Then lngparam = 0
    GIntPrint_Hun_or_Jisuu = lngparam
  End Sub
  Private Sub SaveRegPrivate()
    SaveSetting(gconstCyviBexRegName, "Print", "MinOrNot", GIntPrint_Hun_or_Jisuu.ToString)
  End Sub
	Private Sub comSen_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _comSen_2.Click, _comSen_1.Click, _comSen_0.Click, _comSen_3.Click
        Dim TeaRes As Short
        Select Case CShort(eventSender.Tag)
            Case 0 '確認
                Dim kklk As Short
                For TeaRes = 1 To ClassCount
                    If ChkSen(TeaRes).CheckState = CheckState.Checked Then
                        kklk = 1
                    End If
                Next TeaRes
                ' kklk stays 0 unless at least one class is checked, so confirming with nothing
                ' checked only shows the message.
                If kklk Then
                    closetype = 1
                    ' Calling OnFormClosing only raises the FormClosing handler, and the form
                    ' closes only if that handler calls Close. CloseReason.None is what stops the
                    ' handler from turning closetype back to 0.
                    OnFormClosing(New System.Windows.Forms.FormClosingEventArgs(CloseReason.None, False))
                Else
                    MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
                End If
            Case 1 'CANCEL
                closetype = 0
                Me.Close()
        Case 2  '全選択
            For TeaRes = 1 To ClassCount
                ChkSen(TeaRes).CheckState = CheckState.Checked
                ' The shared array is updated at once as well as the checkbox, although
                ' FormClosing rewrites it from the checkboxes anyway.
                gintPrnOptClass(TeaRes) = 1
            Next TeaRes
        Case 3  '全解除
            For TeaRes = 1 To ClassCount
                ChkSen(TeaRes).CheckState = CheckState.Unchecked
                gintPrnOptClass(TeaRes) = 0
            Next TeaRes
        End Select
	End Sub
	Private Sub comSenPrn1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _comSenPrn1_4.Click
		Dim Index As Short = eventSender.Tag
		Dim StartTeaRes As Short, EndTeaRes As Short
		Dim ii As Short
		'表示頁を求める
		StartTeaRes = (PageNow - 1) * PagePer + 1
		EndTeaRes = PageNow * PagePer
		For ii = StartTeaRes To EndTeaRes
			If ii > ClassCount Then Exit For
			ChkSen(ii).Visible = False
		Next ii
		PageNow = PageNow + 1
		If PageMax < PageNow Then PageNow = 1
		StartTeaRes = (PageNow - 1) * PagePer + 1
		EndTeaRes = PageNow * PagePer
		For ii = StartTeaRes To EndTeaRes
			' The last page may be short, so the loop stops at ClassCount.
			If ii > ClassCount Then Exit Sub
			ChkSen(ii).Visible = True
		Next ii
	End Sub
	Private Sub fmdcPrnFrm2_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		' Preserve keeps choices from an earlier opening, and the size makes sure every index up
		' to ClassCount exists.
		ReDim Preserve gintPrnOptClass(ClassCount + 1)
		SetMousePtr(gintMOUSE_HOURGLASS)
		GetRegPrivate()
		
        On Error Resume Next
        ' Setting a radio button here raises RadioB_CheckedChanged, which also runs
        ' fileout.GetRegDivideBy.
        If (GIntPrint_Hun_or_Jisuu = 0) Then
            RadioB_Jisuu.Checked = True
        Else
            RadioB_Hunsuu.Checked = True
        End If
        CntMake.CheckBoxARM(ChkSen, ClassCount)
		ChkSen(0) = _chkSen_0
		Me.Text = gstrPrnCapName
		_comSen_0.Text = gstrPrnCapSTR
		' Layout math runs in units 15 times the pixel size; WidthMax limits this form to the main
		' window's width.
		WidthMax = 15 * fmdiNenkan.Width
        If (ClassCount > 16) Then
            ' There is one 1500-unit column per 20 classes, plus 1668 units of margin. Example: 45
            ' classes give Int(44/20)+1 = 3 columns, 3*1500+1668 = 6168 units, so 411 pixels at a
            ' ratio of 1.
            Me.Width = CInt(1 / 15 * ((Int((ClassCount - 1) / 20) + 1) * 1500 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(466.6666666666667 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(444.5333333333333 / GSngSysFntHRatio)
            Me.Height = CInt(373.3333333333333 / GSngSysFntHRatio)
        End If
		If 15 * Me.Width >= WidthMax Then
			' This trims the width to as many whole columns as fit within WidthMax and moves the
			' form to the screen corner.
			Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1500) * 1500 + 1668) / GSngSysFntHRatio)
			PageMax = Int((((Int((ClassCount - 1) / 20) + 1) * 1500 + 1668) / (15 * Me.Width)) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		WidthMax = 15 * Me.Width
		' PageLow is the number of columns that fit. Example: a width of 6668 units at a ratio of
		' 1 gives Int(5000/1500)+1 = 4 columns, so PagePer = 80, and 100 classes give PageMax =
		' Int(99/80)+1 = 2.
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1500) + 1
		PagePer = PageLow * 20
		PageMax = Int((ClassCount - 1) / PagePer) + 1
		PageNow = 1
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Left = CInt(1 / 15 * (WidthMax - 280 - (15 * _comSenPrn1_4.Width)))
		Else
			_comSenPrn1_4.Visible = False
		End If
		' The minimum width is applied after the paging values are set, so widening the form here
		' does not add columns.
		If 15 * Me.Width < 6668 / GSngSysFntHRatio Then Me.Width = CInt(444.5333333333333 / GSngSysFntHRatio)
		'ループの開始
		Dim TeaRes As Short
		For TeaRes = 1 To ClassCount
            ' The row is the position within the page modulo 20. Example: class 23 with PagePer 40
            ' gives row 3, so Top = (3*280+300)/15 = 76 pixels, and column 2, so Left =
            ' (2*1500-1000)/15 ≈ 133.
            ChkSen(TeaRes).Top = CInt(1 / 15 * ((((TeaRes - 1) Mod PagePer) Mod 20 + 1) * 280 + 300) / GSngSysFntHRatio)
            ChkSen(TeaRes).Left = CInt(1 / 15 * ((Int(((TeaRes - 1) Mod PagePer) / 20) + 1) * 1500 - 1000) / GSngSysFntHRatio)
            ChkSen(TeaRes).Text = Trim(strCname(TeaRes))
            If (Int(((TeaRes - 1)) / PagePer) + 1) = PageNow Then
                ChkSen(TeaRes).Visible = True
            Else
                ChkSen(TeaRes).Visible = False
            End If
            ChkSen(TeaRes).TabIndex = TeaRes
            ChkSen(TeaRes).AutoSize = False
            ChkSen(TeaRes).Height = CInt(15 / GSngSysFntHRatio)
            ' The stored 0 or 1 maps directly to Unchecked or Checked.
            ChkSen(TeaRes).CheckState = CType(gintPrnOptClass(TeaRes), System.Windows.Forms.CheckState)
		Next TeaRes
		SetMousePtr(gintMOUSE_DEFAULT)
        Me.Controls.AddRange(ChkSen)
    End Sub
    Private Sub fmdcPrnFrm2_FormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
        '確認
        If eventArgs.CloseReason <> CloseReason.None Then   '×ボタン押下の場合
            closetype = 0                                   'CANCELと同じ処理に。
        End If
        gintCOUNT = 0
        Dim TeaRes As Short
        ' The checkboxes are the source of truth: every close, including cancel, copies them into
        ' gintPrnOptClass and recounts gintCOUNT.
        For TeaRes = 1 To ClassCount
            If ChkSen(TeaRes).CheckState = CheckState.Checked Then
                gintPrnOptClass(TeaRes) = 1
                gintCOUNT = gintCOUNT + 1
            Else
                gintPrnOptClass(TeaRes) = 0
            End If
        Next TeaRes
        If closetype = 0 Then
            frmSenPrn1.Show()
        Else
            If gintPrnBANGO < 3 Then
                fmdiNenkan.PrintDialog1.Document = PrnDoc
                fmdiNenkan.PrintDialog1.Document.PrintController = New StandardPrintController
                If fmdiNenkan.PrintDialog1.ShowDialog() = DialogResult.Cancel Then
                    'ユーザーがプリントを中止
                    eventArgs.Cancel = True
                    ' This exit skips SaveRegPrivate, so the mode is not saved when the print
                    ' dialog is cancelled.
                    Exit Sub
                Else
                    PrnDoc.Print()
                    ' The Close call raises this handler again with closetype 0, so that second
                    ' pass takes the cancel branch.
                    closetype = 0
                    Me.Close()
                End If
            ElseIf gintPrnBANGO = 3 Then
                If Not CDLinsatuN() Then
                    eventArgs.Cancel = True
                Else
                End If
            Else
                ' The form is only hidden here, not closed; VisibleChanged redoes its sizing when
                ' it is shown again.
                Me.Visible = False
                fmdcPrnFrm6.Show()
            End If
        End If
		SaveRegPrivate()
    End Sub
    Private Sub fmdcPrnFrm2_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        Array.ForEach(ChkSen, Sub(cbox) cbox.Dispose()) 'クローズ時に、動的に作成したチェックボックスをDispose
    End Sub
    Private Sub fmdcPrnFrm2_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        ' Hiding the form also raises this event, so only becoming visible is handled.
        If Not Me.Visible Then Exit Sub
        Me.Text = gstrPrnCapName
        _comSen_0.Text = gstrPrnCapSTR
        If (ClassCount > 16) Then
            Me.Width = CInt(1 / 15 * ((Int((ClassCount - 1) / 20) + 1) * 1500 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(466.6666666666667 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(444.5333333333333 / GSngSysFntHRatio)
            Me.Height = CInt(373.3333333333333 / GSngSysFntHRatio)
        End If

        ' Here WidthMax is the width saved by the last layout, not the main window's width.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1500) * 1500 + 1668) / GSngSysFntHRatio)
            PageMax = Int((((Int((ClassCount - 1) / 20) + 1) * 1500 + 1668) / (15 * Me.Width)) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        If 15 * Me.Width < 6668 / GSngSysFntHRatio Then Me.Width = CInt(444.5333333333333 / GSngSysFntHRatio)

        WidthMax = 15 * Me.Width
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1500) + 1
        PagePer = PageLow * 20
        PageMax = Int((ClassCount - 1) / PagePer) + 1
        ' Only the size and paging values are recomputed here, and paging restarts at page 1.
        ' Checkbox positions and visibility stay as Load set them.
        PageNow = 1
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Left = CInt(1 / 15 * (WidthMax - 280 - (15 * _comSenPrn1_4.Width)))
        Else
            _comSenPrn1_4.Visible = False
        End If

        If 15 * Me.Width < 6668 / GSngSysFntHRatio Then Me.Width = CInt(444.5333333333333 / GSngSysFntHRatio)

    End Sub

    Private Sub RadioB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioB_Hunsuu.CheckedChanged, RadioB_Jisuu.CheckedChanged
        If sender.Checked = True Then
            ' The mode is chosen by the sender's control name, so renaming either radio button
            ' would break this.
            Select Case sender.Name
                Case "RadioB_Hunsuu"            '時間印刷
                    GIntPrint_Hun_or_Jisuu = 1
                Case "RadioB_Jisuu"             '実績印刷
                    GIntPrint_Hun_or_Jisuu = 0
            End Select
            Call fileout.GetRegDivideBy() ' the divisor is kept per mode
        End If
    End Sub
End Class
