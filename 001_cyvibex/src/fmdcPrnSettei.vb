' Lets the user pick a printer, paper and print font, and sets the print-format options kept in
' the "Print" settings section. Printer and font choices are staged in the wk fields: Load copies
' them from the shared globals, the printer and font dialogs overwrite them, and applySettings
' copies them back only when OK or Print is pressed. The format options (the Hun_or_Jisuu mode,
' its divisor, and the Tan mode and number) are written straight to the globals by their control
' handlers once sfin is set at the end of Load. SaveRegPrivate then stores them on every close.
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic


Partial Friend Class fmdcPrnSettei
	Inherits System.Windows.Forms.Form
	'★★★★★★★★★★★★★★★★★★★★★★★★★★★★
	'印刷・プリンタ 設定
	'★★★★★★★★★★★★★★★★★★★★★★★★★★★★

	Private closetype As Short
	Private indexCmbSet1 As Short
	Private indexCmbSet2 As Short
	Private indexCmbSet3 As Short
	''' <summary>
	''' Stays False while Load fills the controls, so the change events raised by those assignments
	''' neither write globals nor save settings; Load sets it True as its last step.
	''' </summary>
	Private sfin As Boolean = False

	''' <summary>
	''' These initializers copy the globals when the form is built; Load copies them again, so a
	''' form shown again starts from the current globals.
	''' </summary>
	Private wkstrRDevName As Object = PrinterSetNT.gstrRDevName
	Private wkintRPaperBin As Integer = PrinterSetNT.gintRPaperBin
	Private wkintRPaperSize As PaperKind = PrinterSetNT.gintRPaperSize
	Private wkintROrientation As Boolean = PrinterSetNT.gintROrientation
	Private wkPRNfont As Font = PrinterSetNT.PRNfont
	Private wkstrRFontName As String = basFileN.gstrRFontName
	Private wkintRFontSize As Short = basFileN.gintRFontSize
	Private wkstrRFontBold As Boolean = basFileN.gstrRFontBold
	Private wkstrRFontItalic As Boolean = basFileN.gstrRFontItalic
	Private wkstrRFontStrike As Boolean = basFileN.gstrRFontStrike
	Private wkstrRFontLine As Boolean = basFileN.gstrRFontLine


	''' <summary>
	''' Each value is read as text and falls back to its default (0, 0, 50) when it does not parse
	''' as an integer. The divisor for the current mode is then loaded by fileout.GetRegDivideBy.
	''' </summary>
	Private Sub GetRegPrivate()

		Dim iMinOrNot, iTanTYpe, iTanNUMUD As Integer
		If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "Print", "MinOrNot", "0"), iMinOrNot) Then
			iMinOrNot = 0
		End If
		basFileN.GIntPrint_Hun_or_Jisuu = iMinOrNot

		If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "Print", "TanType", "0"), iTanTYpe) Then
			iTanTYpe = 0
		End If
		basFileN.GIntPrint_Tan_Hun_or_Percent = iTanTYpe

		If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "Print", "TanNumUD", "50"), iTanNUMUD) Then
			iTanNUMUD = 50
		End If
		basFileN.GIntPrint_Tan_NumUD = iTanNUMUD

		Call fileout.GetRegDivideBy() ' 実績印刷の時に分数で
	End Sub

	Private Sub SaveRegPrivate()

		SaveSetting(gconstCyviBexRegName, "Print", "MinOrNot", basFileN.GIntPrint_Hun_or_Jisuu.ToString())
		' The key carries the mode as a suffix, so with mode 1 the divisor goes under "DivideBy1"
		' and each mode keeps its own divisor.
		SaveSetting(gconstCyviBexRegName, "Print", "DivideBy" & basFileN.GIntPrint_Hun_or_Jisuu.ToString(), basFileN.GIntPrint_DivideBy.ToString())

		SaveSetting(gconstCyviBexRegName, "Print", "TanType", basFileN.GIntPrint_Tan_Hun_or_Percent.ToString())
		SaveSetting(gconstCyviBexRegName, "Print", "TanNumUD", basFileN.GIntPrint_Tan_NumUD.ToString())
	End Sub
	Private Sub CmbPrnSet1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet1.SelectedIndexChanged
		' Ignores the selection made by Load itself.
		If sfin = False Then Exit Sub
		indexCmbSet1 = cmbPrnSet1.SelectedIndex
	End Sub
	Private Sub CmbPrnSet3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet3.SelectedIndexChanged
		If sfin = False Then Exit Sub
		indexCmbSet3 = cmbPrnSet3.SelectedIndex
	End Sub

	Private Sub ComPrnSetFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrnSetFont.Click
		fmdiSt.cdlgMdiFont.ShowEffects = True
		fmdiSt.cdlgMdiFont.FontMustExist = True
		' An error at any step below jumps to the end, leaving the wk fields that were not yet
		' reached unchanged.
		On Error GoTo ERR_Renamed
		fmdiSt.cdlgMdiFont.ShowDialog()

		fmdiNenkan.PrintDialog1.PrinterSettings.MaximumPage = fmdiSt.cdlgMdiFont.MaxSize
		fmdiNenkan.PrintDialog1.PrinterSettings.MinimumPage = fmdiSt.cdlgMdiFont.MinSize

		' The label shows at most the first 10 characters of the name; wkstrRFontName keeps the
		' full name.
		Me._lblFontSET_0.Text = VB.Left(fmdiSt.cdlgMdiFont.Font.Name, 10)
		Me._lblFontSET_3.Text = fmdiSt.cdlgMdiFont.Font.Size
		wkPRNfont = fmdiSt.cdlgMdiFont.Font
		wkstrRFontName = fmdiSt.cdlgMdiFont.Font.Name
		' The Single size is narrowed to Short with VB rounding, so 10.5 becomes 10 and 11.5
		' becomes 12.
		wkintRFontSize = fmdiSt.cdlgMdiFont.Font.Size
		wkstrRFontBold = fmdiSt.cdlgMdiFont.Font.Bold
		wkstrRFontItalic = fmdiSt.cdlgMdiFont.Font.Italic
		wkstrRFontStrike = fmdiSt.cdlgMdiFont.Font.Strikeout
		wkstrRFontLine = fmdiSt.cdlgMdiFont.Font.Underline
ERR_Renamed:
	End Sub

	Private Sub ComPrnSetOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comPrnSetOK_0.Click, _comPrnSetOK_2.Click, _comPrnSetOK_1.Click, _comPrnSetOK_3.Click
		' Each of the four buttons carries its index 0 to 3 in Tag, and one handler serves them
		' all.
		Dim Index As Short = CShort(eventSender.Tag)
		Select Case Index
			Case 0 'OK
				gintRPriterTateyo = cmbPrnSet1.SelectedItem
				gintRPriterYokoyo = cmbPrnSet3.SelectedItem
				' applySettings runs first, so the globals already hold the staged printer and
				' font when SAVEREG and subSetPrinterReg run.
				applySettings()
				SAVEREG()
				frmSenPrn1.Show()
				fileout.subSetPrinterReg() 'レジストリ保存 プリンタ設定
				Me.Close()
			Case 1 '中止
				' Closing without applySettings discards the staged printer and font. FormClosing
				' still stores the format options, because their handlers already wrote them to
				' the globals.
				Me.Close()
			Case 2 '印刷
				gintRPriterTateyo = cmbPrnSet1.SelectedItem
				gintRPriterYokoyo = cmbPrnSet3.SelectedItem
				applySettings()
				SAVEREG()
				frmSenPrn1.Show()
				fileout.subSetPrinterReg() 'レジストリ保存 プリンタ設定
				Me.Close()
			Case 3 'HELP
				fileout.subHELPOpen(Me, "html/2007531s.htm")
		End Select
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Commits the staged choices to the shared globals; it is the only place in this form that
	''' writes them.
	''' </summary>
	Private Sub applySettings()
		PRNfont = wkPRNfont
		gstrRFontName = wkstrRFontName
		gintRFontSize = wkintRFontSize
		gstrRFontBold = wkstrRFontBold
		gstrRFontItalic = wkstrRFontItalic
		gstrRFontStrike = wkstrRFontStrike
		gstrRFontLine = wkstrRFontLine
		gstrRDevName = wkstrRDevName
		gintRPaperBin = wkintRPaperBin
		gintRPaperSize = wkintRPaperSize
		gintROrientation = wkintROrientation
	End Sub

	Private Sub ComPrnSetPrinter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrnSetPrinter.Click
		fmdiNenkan.PrintDialog1.PrinterSettings.Collate = True
		fmdiNenkan.PrintDialog1.ShowHelp = True
		On Error GoTo ERR_Renamed
		' The dialog is shown only when GetWinPlatform() returns more than 4. Otherwise the lines
		' below read PrintDialog1's current settings as they are.
		If GetWinPlatform() > 4 Then fmdiNenkan.PrintDialog1.ShowDialog()

		wkstrRDevName = fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName
		' RawKind also keeps driver-specific bin and size numbers that have no named enum member.
		wkintRPaperBin = fmdiNenkan.PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSource.RawKind
		wkintRPaperSize = fmdiNenkan.PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSize.RawKind
		wkintROrientation = fmdiNenkan.PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape
		Me._lblFontSET_1.Text = fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName
		Me._lblFontSET_2.Text = YoshiName(fmdiNenkan.PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSize.Kind)
		Exit Sub
ERR_Renamed:
		On Error Resume Next
	End Sub


	Private Sub FmdcPrnSettei_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The design size is divided by the font ratio; with a ratio of 1.25 the form becomes 421
		' by 313 (526/1.25=420.8, 391/1.25=312.8).
		Me.Size = New System.Drawing.Size(CInt(526 / GSngSysFntHRatio), CInt(391 / GSngSysFntHRatio))

		Me.Top = 0
		Me.Left = 0

		' The list items are strings, so the stored numbers are turned into text before they are
		' matched.
		cmbPrnSet1.SelectedItem = CStr(gintRPriterTateyo)
		cmbPrnSet3.SelectedItem = CStr(gintRPriterYokoyo)

		If GIntPrint_Hun_or_Jisuu = 0 Then
			RadioB_Jisuu.Checked = True
		Else
			RadioB_Hunsuu.Checked = True
		End If
		' NumericUpDown throws if Value is outside Minimum..Maximum, so stored values of 0 or
		' less, or above Maximum, are replaced by 50.
		If GIntPrint_Tan_NumUD > 0 AndAlso (GIntPrint_Tan_NumUD <= NumericUD_Tan.Maximum) Then
			NumericUD_Tan.Value = GIntPrint_Tan_NumUD
		Else
			NumericUD_Tan.Value = 50
		End If
		' In Percent mode the number is not used, so its box is disabled.
		If GIntPrint_Tan_Hun_or_Percent = 0 Then
			RadioB_Tan_Percent.Checked = True
			NumericUD_Tan.Enabled = False
		Else
			RadioB_Tan_Hun.Checked = True
			NumericUD_Tan.Enabled = True
		End If


		Me._lblFontSET_0.Text = gstrRFontName
		Me._lblFontSET_3.Text = gintRFontSize

		wkstrRDevName = gstrRDevName
		wkintRPaperBin = gintRPaperBin
		wkintRPaperSize = gintRPaperSize
		wkintROrientation = gintROrientation
		wkPRNfont = PRNfont
		wkstrRFontName = gstrRFontName
		wkintRFontSize = gintRFontSize
		wkstrRFontBold = gstrRFontBold
		wkstrRFontItalic = gstrRFontItalic
		wkstrRFontStrike = gstrRFontStrike
		wkstrRFontLine = gstrRFontLine

		' A VB True converts to -1 with all bits set, so FontStyle.Bold And True gives Bold, and
		' And False gives 0. With Bold and Underline set, the result is 1 Or 4 = 5.
		fmdiSt.cdlgMdiFont.Font = New Font(Trim(gstrRFontName), gintRFontSize, CType( _
					(FontStyle.Bold And gstrRFontBold) Or _
					(FontStyle.Italic And gstrRFontItalic) Or _
					(FontStyle.Strikeout And gstrRFontStrike) Or _
		(FontStyle.Underline And gstrRFontLine), FontStyle))

		Me._lblFontSET_1.Text = PrnDoc.PrinterSettings.PrinterName.ToString
		Me._lblFontSET_2.Text = YoshiName(PrnDoc.DefaultPageSettings.PaperSize.Kind)

		' With no Else, an out-of-range divisor leaves the box at its designer value.
		If GIntPrint_DivideBy > 0 AndAlso (GIntPrint_DivideBy <= NumericUpDown1.Maximum) Then
			NumericUpDown1.Value = GIntPrint_DivideBy
		End If
		sfin = True
	End Sub
	''' <summary>
	''' Turns a paper kind into the label text. Plain numbers cover kinds such as 43 and 260–263,
	''' which are matched by value. Every unmatched kind, including 42, ends at the final Return.
	''' </summary>
	Private Function YoshiName(ByRef psize As Short) As String
		'実際に用紙の名前などを取得するプロシージャ
		Select Case psize

			Case PaperKind.Letter ' 定数

				Return "レター、8 1/2 x 11 インチ" ' "Letter"

			Case PaperKind.LetterSmall

				Return "レター スモール、8 1/2 x 11 インチ"

			Case PaperKind.Tabloid

				Return "タブロイド、11 x 17 インチ"

			Case PaperKind.Ledger

				Return "レジャー、17 x 11 インチ"

			Case PaperKind.Legal

				Return "リーガル、8 1/2 x 14 インチ"

			Case PaperKind.Statement

				Return "ステートメント、5 1/2 x 8 1/2 インチ"

			Case PaperKind.Executive

				Return "エグゼクティブ、7 1/2 x 10 1/2 インチ"

			Case PaperKind.A3

				Return "A3、297 x 420 mm"

			Case PaperKind.A4

				Return "A4、210 x 297 mm"

			Case PaperKind.A4Small

				Return "A4 Small、210 x 297 mm"

			Case PaperKind.A5

				Return "A5、148 x 210 mm"

			Case PaperKind.B4

				Return "B4、250 x 354 mm"

			Case PaperKind.B5

				Return "B5、182 x 257 mm"

			Case PaperKind.Folio

				Return "フォリオ、8 1/2 x 13 インチ"

			Case PaperKind.Quarto

				Return "クォート、215 x 275 mm"

			Case PaperKind.Standard10x14

				Return "10 x 14 インチ"

			Case PaperKind.Standard11x17

				Return "11 x 17 インチ"

			Case PaperKind.Note

				Return "ノート、8 1/2 x 11 インチ"

			Case PaperKind.Number9Envelope

				Return "封筒 #9、3 7/8 x 8 7/8 インチ"

			Case PaperKind.Number10Envelope

				Return "封筒 #10、4 1/8 x 9 1/2 インチ"

			Case PaperKind.Number11Envelope

				Return "封筒 #11、4 1/2 x 10 3/8 インチ"

			Case PaperKind.Number12Envelope

				Return "封筒 #12、4 1/2 x 11 インチ"

			Case PaperKind.Number14Envelope

				Return "封筒 #14、5 x 11 1/2 インチ"

			Case PaperKind.CSheet

				Return "C サイズ シート"

			Case PaperKind.DSheet

				Return "D サイズ シート"

			Case PaperKind.ESheet

				Return "E サイズ シート"

			Case PaperKind.DLEnvelope

				Return "封筒 DL、110 x 220 mm"

			Case PaperKind.C3Envelope

				Return "封筒 C3、324 x 458 mm"

			Case PaperKind.C4Envelope

				Return "封筒 C4、229 x 324 mm"

			Case PaperKind.C5Envelope

				Return "封筒 C5、162 x 229 mm"

			Case PaperKind.C6Envelope

				Return "封筒 C6、114 x 162 mm"

			Case PaperKind.C65Envelope

				Return "封筒 C65、114 x 229 mm"

			Case PaperKind.B4Envelope

				Return "封筒 B4、250 x 353 mm"

			Case PaperKind.B5Envelope

				Return "封筒 B5、176 x 250 mm"

			Case PaperKind.B6Envelope

				Return "封筒 B6、176 x 125 mm"

			Case PaperKind.ItalyEnvelope

				Return "封筒、110 x 230 mm"

			Case PaperKind.MonarchEnvelope

				Return "封筒 Monarch、3 7/8 x 7 1/2 インチ"

			Case PaperKind.PersonalEnvelope

				Return "封筒、3 5/8 x 6 1/2 インチ"

			Case PaperKind.USStandardFanfold

				Return "U.S. スタンダード ファンフォールド、14 7/8 x 11 インチ"

			Case PaperKind.GermanStandardFanfold

				Return "ドイツ スタンダード ファンフォールド、8 1/2 x 12 インチ"

			Case PaperKind.GermanLegalFanfold

				Return "ドイツ リーガル ファンフォールド、8 1/2 x 13 インチ"

			Case PaperKind.Custom

				Return "ユーザー定義のサイズ"

			Case 43

				Return "はがき　100×148mm"

			Case 263
				Return "Commercial (10 4.125×9.5ｲﾝﾁ)"

			Case 260
				Return "Government Legal 8.5×13.0ｲﾝﾁ"

			Case 261
				Return "Government Letter 8.0×10.5ｲﾝﾁ"

			Case 262
				Return "F4　(210×330mm)"

			Case 42

		End Select

		Return "ユーザー定義のサイズ"

	End Function

	''' <summary>
	''' Both buttons raise this event, the one being cleared as well, so only the newly checked
	''' button acts.
	''' </summary>
	Private Sub RadioB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioB_Hunsuu.CheckedChanged, RadioB_Jisuu.CheckedChanged
		If sender.Checked = True AndAlso sfin = True Then
			' The divisor shown so far belongs to the mode being left, so it is stored under that mode's key first.
			SaveSetting(gconstCyviBexRegName, "Print", "DivideBy" & GIntPrint_Hun_or_Jisuu.ToString(), GIntPrint_DivideBy.ToString())
			Select Case sender.Name

				Case "RadioB_Hunsuu"
					GIntPrint_Hun_or_Jisuu = 1 ' Hun 1、Jisuu:0
				Case "RadioB_Jisuu"

					GIntPrint_Hun_or_Jisuu = 0
			End Select

			' After the mode switch, this loads the divisor stored for the new mode, and the box
			' shows it when it is in range.
			Call fileout.GetRegDivideBy() ' 実績印刷の時に分数で
			If GIntPrint_DivideBy > 0 AndAlso (GIntPrint_DivideBy <= NumericUpDown1.Maximum) Then
				NumericUpDown1.Value = GIntPrint_DivideBy
			End If
		End If
	End Sub
	Private Sub RadioBTan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioB_Tan_Hun.CheckedChanged, RadioB_Tan_Percent.CheckedChanged
		' Applies only user changes after Load; the checked button sets the mode and switches the
		' number box on or off.
		If sender.Checked = True AndAlso sfin = True Then
			Select Case sender.Name
				Case "RadioB_Tan_Hun"
					GIntPrint_Tan_Hun_or_Percent = 1 ' 1:Hun 分で出力 0:Percent  割合％のみ出力
					NumericUD_Tan.Enabled = True
				Case "RadioB_Tan_Percent"
					GIntPrint_Tan_Hun_or_Percent = 0
					NumericUD_Tan.Enabled = False
			End Select

		End If
	End Sub
	Private Sub fmdcPrnSettei_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		' Runs on every close, including Cancel, so the format options are always saved.
		Call SaveRegPrivate()
	End Sub

	Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
		' The divisor goes to the global at once, before OK is pressed.
		If sfin = True Then GIntPrint_DivideBy = Convert.ToInt32(NumericUpDown1.Value)
	End Sub

	Private Sub NumericUD_Tan_ValueChanged(sender As Object, e As EventArgs) Handles NumericUD_Tan.ValueChanged
		If sfin = True Then GIntPrint_Tan_NumUD = Convert.ToInt32(NumericUD_Tan.Value)
	End Sub
End Class
