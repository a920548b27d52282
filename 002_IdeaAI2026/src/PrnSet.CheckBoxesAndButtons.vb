' Event handlers for the print-settings form's check boxes, combo boxes and buttons. Each handler
' updates shared global print settings and the form's labels, then repaints the preview through
' PicPreView_Paint and PicPreview.InvalidatePreview. The two row-order check-box groups
' (chkRom/txtRom with gintRPflg, and chkTea/txtTea with gintTPflg) record the order in which boxes
' were picked: element 0 holds how many are chosen, and elements 1 to 4 hold each box's position.
' The CheckStateChanged and SelectedIndexChanged handlers return at once while sfin is False. The
' font and printer choices both go through the shared dialogs on mdi2020.Instance and both call
' subSetPrinterReg.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class PrnSet
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Each chosen chkRom box gets the next number, shown in its txtRom box and stored in
	''' gintRPflg(Index + 1). Whether a click adds or removes a box is decided by whether
	''' txtRom(Index) is blank, not by the new check state.
	''' </summary>
	Private Sub chkRom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkRom_0.CheckStateChanged, _chkRom_1.CheckStateChanged, _chkRom_2.CheckStateChanged, _chkRom_3.CheckStateChanged
		If sfin = False Then Exit Sub
		Dim Index As Integer = CInt(eventSender.Tag)
		' A box that is disabled here is being re-checked by this handler itself below, so the
		' nested event stops here instead of renumbering.
		If chkRom(Index).Enabled = False Then Exit Sub
		Dim i As Integer
		Dim CNT As Integer
		
		' Counts the boxes that are checked after the change; zero means the user just cleared the
		' last one.
		CNT = 0
		For i = 0 To 3
			If chkRom(i).CheckState = System.Windows.Forms.CheckState.Checked Then
				CNT = CNT + 1
			End If
		Next 
		If CNT = 0 Then
			MessageBox.Show(mdi2020.Instance, "少なくとも一行の明細行を指定する必要があります。", "印刷設定")
			' The box is re-checked while Enabled is False, so the event this raises stops at the
			' Enabled test above; it is then re-enabled and the numbering stays as it was.
			chkRom(Index).Enabled = False
			chkRom(Index).CheckState = System.Windows.Forms.CheckState.Checked
			chkRom(Index).Enabled = True
			Exit Sub
		End If
		
		'追加
		If Trim(txtRom(Index).Text) = "" Then
			' Example: with gintRPflg(0) = 2, the newly picked box gets 3 and the count becomes 3.
			gintRPflg(Index + 1) = gintRPflg(0) + 1
			gintRPflg(0) = gintRPflg(0) + 1
			txtRom(Index).Text = CStr(gintRPflg(0))
		Else
			'削除
			CNT = CInt("0" & txtRom(Index).Text)
			txtRom(Index).Text = ""
			gintRPflg(Index + 1) = 0
			gintRPflg(0) = gintRPflg(0) - 1
			' Closes the gap, because every position above the removed one moves down by one.
			' Example: boxes 0, 2 and 3 hold 1, 2 and 3; clearing box 2 (CNT = 2) leaves box 3 at
			' 2 and the count at 2. The cleared entry is 0, so it never exceeds CNT.
			For i = 1 To 4
				If gintRPflg(i) > CNT Then
					gintRPflg(i) = gintRPflg(i) - 1
					If gintRPflg(i) > 0 Then
						txtRom(i - 1).Text = CStr(gintRPflg(i))
					Else
						txtRom(i - 1).Text = ""
					End If
				End If
			Next 
		End If
		RomPaint()
		Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
	End Sub
	
	
	Private Sub ChkScls_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkScls.CheckStateChanged
		If sfin = False Then Exit Sub
        ' Stores the CheckState value, so 0 means unchecked and 1 means checked.
        gintSenClsflg = ChkScls.CheckState
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
	End Sub
	
	
	Private Sub ChkTate_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTate.CheckStateChanged
		If sfin = False Then Exit Sub
        gintTateFlg = ChkTate.CheckState

		'個別設定がある場合に縦指定ができないようにする
        If ChkTate.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            CheckPrnALL.Enabled = True
        Else
            CheckPrnALL.Enabled = False
        End If

        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
	End Sub
	
	''' <summary>
	''' Uses the same numbering scheme as chkRom_CheckStateChanged, applied to chkTea, txtTea and
	''' gintTPflg, and ends with TeaPaint.
	''' </summary>
	Private Sub chkTea_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkTea_2.CheckStateChanged, _chkTea_1.CheckStateChanged, _chkTea_0.CheckStateChanged, _chkTea_3.CheckStateChanged
		If sfin = False Then Exit Sub
		Dim Index As Integer = CInt(eventSender.Tag)
		If chkTea(Index).Enabled = False Then Exit Sub
		Dim i As Integer
		Dim CNT As Integer
		
		CNT = 0
		For i = 0 To 3
			If chkTea(i).CheckState = System.Windows.Forms.CheckState.Checked Then
				CNT = CNT + 1
			End If
		Next 
		If CNT = 0 Then
			MessageBox.Show(mdi2020.Instance, "少なくとも一行の明細行を指定する必要があります。", "印刷設定")
			chkTea(Index).Enabled = False
			chkTea(Index).CheckState = System.Windows.Forms.CheckState.Checked
			chkTea(Index).Enabled = True
			Exit Sub
		End If
		
		'追加
		If Trim(txtTea(Index).Text) = "" Then
            gintTPflg(Index + 1) = gintTPflg(0) + 1
			gintTPflg(0) = gintTPflg(0) + 1
			txtTea(Index).Text = CStr(gintTPflg(0))
		Else
			'削除
			CNT = CInt("0" & txtTea(Index).Text)
			txtTea(Index).Text = ""
			gintTPflg(Index + 1) = 0
			gintTPflg(0) = gintTPflg(0) - 1
			For i = 1 To 4
				If gintTPflg(i) > CNT Then
					gintTPflg(i) = gintTPflg(i) - 1
					If gintTPflg(i) > 0 Then
						txtTea(i - 1).Text = CStr(gintTPflg(i))
					Else
						txtTea(i - 1).Text = ""
					End If
				End If
			Next 
		End If
		TeaPaint()
		Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
	End Sub
	
	Private Sub cmbPrnSet1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet1.Leave
		
	End Sub
	
	Private Sub cmbPrnSet1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet1.SelectedIndexChanged
		If sfin = False Then Exit Sub
        ' The list position is used directly as the top margin, in hundredths of an inch, so index
        ' 25 means a quarter inch. The value is also kept in gintRPriterTateyo and saved with
        ' SaveSetting under the YOffset key of the section "Print" & gstrPrtReg.
        indexCmbSet1 = cmbPrnSet1.SelectedIndex

		' Top and Left below both take the index as is. Example: index 10 gives Top 10, and
		' Left gets 10.
		mdi2020.Instance.pdPrinter.DefaultPageSettings.Margins.Top = indexCmbSet1 '0.01inch

        gintRPriterTateyo = indexCmbSet1
		SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "YOffset", CStr(gintRPriterTateyo))
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()

	End Sub
	
	Private Sub cmbPrnSet3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet3.Leave
		
	End Sub
	
	Private Sub cmbPrnSet3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet3.SelectedIndexChanged
		If sfin = False Then Exit Sub
        indexCmbSet3 = cmbPrnSet3.SelectedIndex

		' Works like cmbPrnSet1 but for the left margin: index 50 gives half an inch, kept in
		' gintRPriterYokoyo and saved under XOffset.
		mdi2020.Instance.pdPrinter.DefaultPageSettings.Margins.Left = indexCmbSet3 '0.01inch

        gintRPriterYokoyo = indexCmbSet3
		SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "XOffset", CStr(gintRPriterYokoyo))
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
	End Sub
	
	Private Sub cmbPrnSet3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cmbPrnSet3.Validating
		
	End Sub
	
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_6.Click, _Command1_5.Click, _Command1_4.Click
		Select Case CInt(eventSender.Tag)
			Case 0 '↑
			Case 1 '→
			Case 2 '↓
			Case 3 '←
			Case 4 '＋
				' Each press adds 0.1 to the zoom, and gDblPrintVZoom is updated to match the
				' preview.
				PicPreview.Zoom = PicPreview.Zoom + 0.1
                gDblPrintVZoom = PicPreview.Zoom
			Case 5 'ー
                ' Rounding to two places absorbs the drift from repeated 0.1 steps. Once the zoom
                ' rounds to 0.1 it no longer shrinks, so 0.2 goes to about 0.1 and stops there.
                If Math.Round(PicPreview.Zoom, 2) > 0.1 Then
                    PicPreview.Zoom = PicPreview.Zoom - 0.1
                End If
                gDblPrintVZoom = PicPreview.Zoom
			Case 6 'ｋ＝１
                ' Scrolls the preview back to its top-left corner without changing the zoom.
                PicPreview.SetCurrentPosition(New Point(0, 0))
		End Select
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_2.Click
        Select Case CInt(eventSender.Tag)
            Case 0 '印刷
                ' GBolPrinter is True only for the duration of the print; it is restored from
                ' bakgintPrinter on both the cancel path and the success path.
                bakgintPrinter = GBolPrinter
                GBolPrinter = True
                mdi2020.Instance.CmnDialogPrint.ShowHelp = True
                mdi2020.Instance.CmnDialogPrint.PrinterSettings.Collate = True 'TRUEでダイアログの部数指定を有効になる
                If mdi2020.Instance.CmnDialogPrint.ShowDialog(mdi2020.Instance) = System.Windows.Forms.DialogResult.Cancel Then
                    GBolPrinter = bakgintPrinter
                    Exit Sub
                End If
                mdi2020.Instance.pdPrinter.Print()
                Me.BringToFront()
                GBolPrinter = bakgintPrinter
                PicPreview.Visible = True
            Case 1 '↓
                ' Page moves are clamped to the range 1 to gintMAXPage. StartPage counts from
                ' zero, so view page 3 sets StartPage to 2.
                If gintViewPage >= gintMAXPage Then
                Else
                    gintViewPage = gintViewPage + 1
                End If
                PicPreview.StartPage = gintViewPage - 1
            Case 2 '↑
                If gintViewPage <= 1 Then
                Else
                    gintViewPage = gintViewPage - 1
                End If
                PicPreview.StartPage = gintViewPage - 1
        End Select
        ' Both paging buttons are re-evaluated after every click. Example: with gintMAXPage = 3 on
        ' page 3, the down button is disabled, the up button is enabled, and the label reads " 3/3
        ' 頁".
        If gintViewPage = gintMAXPage Then
            Command2(1).Enabled = False
        Else
            Command2(1).Enabled = True
        End If
        If gintViewPage <= 1 Then
            Command2(2).Enabled = False
        Else
            Command2(2).Enabled = True
        End If
        Label9.Text = " " & gintViewPage & "/" & gintMAXPage.ToString & " 頁"
	End Sub
	
	Private Sub CommandDate_Click()
		' Resets gintPCDateFlg before the modal date dialog opens; the preview is repainted only
		' after the dialog closes.
		gintPCDateFlg = 0
		frmDateSet.Instance.ShowDialog(mdi2020.Instance)
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
	End Sub
	
	Private Sub comPrnSetFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrnSetFont.Click
        ' The two size check boxes are cleared only when the dialog is accepted, but the font is
        ' read back either way, so a cancel reapplies the dialog's current font.
        mdi2020.Instance.CmnDialogFont.ShowEffects = True
        mdi2020.Instance.CmnDialogFont.FontMustExist = True
        If mdi2020.Instance.CmnDialogFont.ShowDialog(mdi2020.Instance) <> System.Windows.Forms.DialogResult.Cancel Then
            CheckSIZE.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkHaBaSize.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        PFont = mdi2020.Instance.CmnDialogFont.Font

        lblFontSET(0).Text = mdi2020.Instance.CmnDialogFont.Font.Name
        gstrRFontName = mdi2020.Instance.CmnDialogFont.Font.Name
        gintRFontSize = mdi2020.Instance.CmnDialogFont.Font.Size
        gstrRFontBold = mdi2020.Instance.CmnDialogFont.Font.Bold
        gstrRFontItalic = mdi2020.Instance.CmnDialogFont.Font.Italic
        gstrRFontStrike = mdi2020.Instance.CmnDialogFont.Font.Strikeout
        gstrRFontLine = mdi2020.Instance.CmnDialogFont.Font.Underline
        ' Mod 1 is 0 only for whole sizes, so 12 is shown as "12 ポイント" and 10.5 as "10.5 ポイント".
        If gintRFontSize Mod 1 = 0 Then
            lblFontSET(3).Text = CInt(gintRFontSize).ToString & " ポイント"
        Else
            lblFontSET(3).Text = CStr(gintRFontSize).ToString & " ポイント"
        End If
        subSetPrinterReg()
        Me.Show()
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
	End Sub
	
	Private Sub comPrnSetOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comPrnSetOK_5.Click, _comPrnSetOK_4.Click, _comPrnSetOK_1.Click, _comPrnSetOK_0.Click
        ' ReDim Preserve sizes each array to one past its count while keeping existing elements,
        ' whichever button was pressed. Later code can then index up to gintTeach + 1, gintClass +
        ' 1 and so on.
        ReDim Preserve WKintPrnOptTeach(gintTeach + 1)
        ReDim Preserve WKintPrnOptClass(gintClass + 1)
        ReDim Preserve WKintPrnOptRoom(gintRoom + 1)
        ReDim Preserve WKintPrnOptLesson(gintLesson + 1)
        ReDim Preserve gintPrnOptTeach(gintTeach + 1)
        ReDim Preserve gintPrnOptClass(gintClass + 1)
        ReDim Preserve gintPrnOptRoom(gintRoom + 1)
        ReDim Preserve gintPrnOptLesson(gintLesson + 1)
        ReDim Preserve gintPrnOptSentaku(gintSJyugyo + 1)
        ' Tag 0 sets gintPrnChoice to 0, calls subSetPrinterReg and closes. Tag 1 also clears
        ' GBolPrinter and calls subUNLoadSetteiTOnly and comSenakuPrn. Tag 4 matches tag 1 but
        ' skips subUNLoadSetteiTOnly and sets gintPrnChoice to 1.
        Select Case CInt(eventSender.Tag)
            Case 0
                gintPrnChoice = 0
                subSetPrinterReg()
                Me.Close()
            Case 1 ' リセット
                gintPrnChoice = 0
                Me.Close()
                GBolPrinter = False
                subUNLoadSetteiTOnly()
                subSetPrinterReg()
                comSenakuPrn(gintPrnBANGO)
            Case 3
            Case 4
                gintPrnChoice = 1
                Me.Close()
                GBolPrinter = False
                subSetPrinterReg()
                comSenakuPrn(gintPrnBANGO)
            Case 5
                PrnSetT.Instance.Show()
                ' DoEvents lets the newly shown PrnSetT form handle its pending messages before
                ' this form's preview is repainted.
                System.Windows.Forms.Application.DoEvents()
                Call PicPreView_Paint(Me)
                PicPreview.InvalidatePreview()
                PrnSetT.Instance.BringToFront()
        End Select
	End Sub
	
	Private Sub comPrnSetPrinter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrnSetPrinter.Click
        mdi2020.Instance.CmnDialogPrint.PrinterSettings.Collate = True
        mdi2020.Instance.CmnDialogPrint.ShowHelp = True
        ' gintDAME is 1 only while the printer dialog is open. It is reset to 0 on cancel, on an
        ' exception (which is rethrown) and after the dialog is accepted.
        gintDAME = 1
        mdi2020.Instance.CmnDialogPrint.AllowSomePages = False
        ' A nonzero gintRPaperSize preselects the paper with the matching RawKind in the dialog.
        If gintRPaperSize Then
            For Each ps As System.Drawing.Printing.PaperSize In mdi2020.Instance.CmnDialogPrint.PrinterSettings.PaperSizes
                If ps.RawKind = gintRPaperSize Then mdi2020.Instance.CmnDialogPrint.Document.DefaultPageSettings.PaperSize = ps
            Next
        End If
        Try
        If mdi2020.Instance.CmnDialogPrint.ShowDialog(mdi2020.Instance) = System.Windows.Forms.DialogResult.Cancel Then
            gintDAME = 0
            Exit Sub
        End If
        Catch
            gintDAME = 0
            Throw
        End Try
        mdi2020.Instance.CmnDialogPrint.AllowSomePages = True
        gintDAME = 0
        ' When the dialog reports a paper size, its Kind is stored. Otherwise the stored value is
        ' checked against the printer's list; PaperKind.Custom is taken on error, and Custom is
        ' then stored as 0.
        If mdi2020.Instance.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize IsNot Nothing Then
            gintRPaperSize = mdi2020.Instance.CmnDialogPrint.Document.DefaultPageSettings.PaperSize.Kind
            mdi2020.Instance.CmnDialogPrint.Document.PrinterSettings.DefaultPageSettings.PaperSize = mdi2020.Instance.CmnDialogPrint.Document.DefaultPageSettings.PaperSize
        Else
            Try
                Dim pk As System.Drawing.Printing.PaperSize
                For Each pk In mdi2020.Instance.CmnDialogPrint.PrinterSettings.PaperSizes
                    If pk.RawKind = gintRPaperSize Then
                        gintRPaperSize = pk.RawKind
                    End If
                Next pk
            Catch er As Exception
                gintRPaperSize = Printing.PaperKind.Custom
            End Try
            If gintRPaperSize = Printing.PaperKind.Custom Then
                gintRPaperSize = 0
            End If
        End If
        gintROrientation = mdi2020.Instance.CmnDialogPrint.PrinterSettings.DefaultPageSettings.Landscape
		lblFontSET(1).Text = mdi2020.Instance.CmnDialogPrint.PrinterSettings.PrinterName
        gstrRDevName = mdi2020.Instance.CmnDialogPrint.PrinterSettings.PrinterName

        ' Zero stands for a custom size, so the label gets fixed text instead of yoshiName's
        ' result.
        If gintRPaperSize Then
            lblFontSET(2).Text = yoshiName(gintRPaperSize)
        Else
            lblFontSET(2).Text = "ユーザー定義のサイズ"
        End If
        gintRPaperBin = mdi2020.Instance.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSource.RawKind

        Call subSetPrinterReg()
        Dim i As Integer
        ' Option2(0) through Option2(5) are enabled once a printer has been chosen.
        For i = 0 To 5
            Option2(i).Enabled = True
        Next i
        'フォームのPrintDocumentに用紙を設定する
        '印刷設定が反映されない場合があるため、CmnDialogPrint.DefaultPageSettingsをInstanceに登録する
        mdi2020.Instance.pdPrinter.DefaultPageSettings = mdi2020.Instance.CmnDialogPrint.PrinterSettings.DefaultPageSettings
        ' Landscape and PaperSize are set again after the assignment above, using the values just
        ' read from the dialog.
        mdi2020.Instance.pdPrinter.DefaultPageSettings.Landscape = gintROrientation
        mdi2020.Instance.pdPrinter.DefaultPageSettings.PaperSize = mdi2020.Instance.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize

        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()

	End Sub
End Class
