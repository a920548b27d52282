' Handlers for a print-settings form: each reads a control, writes the value into shared print
' state on prin or Define, and redraws the preview by calling PicPreView_Paint and then
' PicPreview.InvalidatePreview. Several handlers also store the value with SaveSetting under the
' section "Print" & MainAndSub.gstrPrtReg. Six handlers exit at once while sfin is False, so they
' neither apply, redraw nor save anything then. The comparison-file handlers switch between a
' user-chosen file and the default data file through funGetIdexFileHn. Pressing Enter in either
' ratio box runs the same validation as leaving it.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles

Partial Public Class PrnSet
	Inherits System.Windows.Forms.Form

	'印刷データシート、データシート：データシート用に単にメニュー別に表示を変えた「教材」と、
	'一度印刷をしてみる帳面の機能アリの「データシート」のどちらかを選択できるセット 2022年6/30

#Region "コントロールの動作"

	''' <summary>
	''' Alt plus wheel is ignored. Ctrl plus wheel only ticks CheckZoom and never unticks it; a
	''' plain wheel does nothing here.
	''' </summary>
	Private Sub PicPreview_MouseWheel(sender As Object, e As MouseEventArgs) Handles PicPreview.MouseWheel

		If (System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Alt) = System.Windows.Forms.Keys.Alt Then
			Exit Sub
		End If

		If (System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control Then
			'ズームをたしかめる
			CheckZoom.CheckState = CheckState.Checked
		End If

	End Sub

	Private Sub ComboBitSmaller_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBitSmaller.SelectedIndexChanged
		'数値 
		If sfin = False Then
			Exit Sub
		End If

		Dim strTemp As String = ComboBitSmaller.SelectedItem
		Dim n As Integer
		' If parsing fails, n stays 0, so the factor below becomes 1 and printing is not shrunk.
		Integer.TryParse(strTemp, n)

		' The combo value is a percentage to shrink by. For example, "10" gives (100 - 10) / 100 =
		' 0.9.
		prin.GSngPrintBitSmaller = (100 - n) / 100
		PicPreView_Paint(Me)
		PicPreview.InvalidatePreview()

	End Sub

	Private Sub CheckBitSmaller_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBitSmaller.CheckedChanged
		' This stores the CheckState as an integer: 0 unchecked, 1 checked, 2 indeterminate. No
		' redraw happens here.
		prin.GintPrintBitSmall = CheckBitSmaller.CheckState
	End Sub

	''' <summary>
	''' The redraw for this checkbox happens only on a left mouse click, so toggling it from the
	''' keyboard changes the value without refreshing the preview.
	''' </summary>
	Private Sub CheckBitSmaller_MouseClick(sender As Object, e As MouseEventArgs) Handles CheckBitSmaller.MouseClick
		If e.Button = MouseButtons.Left Then
			'描画処理を呼び出し
			PicPreView_Paint(Me)
			PicPreview.InvalidatePreview()
		End If
	End Sub

	Private Sub ButtonChangeHN_Click(sender As Object, e As EventArgs) Handles ButtonChangeHN.Click
		'個人赤ペン比較ファイルパス名を変更する	2021/1/18 PrnSet
		Dim newPathName As String

		newPathName = Define.CompareStrPath
		newPathName = fstrGetPathName(30, Define.CompareStrPath)
		If newPathName = "" Then
			' ファイルは選択されなかった（キャンセルされた）場合
			Exit Sub
		End If
		' ファイルが選択され、かつファイル存在チェック
		If System.IO.File.Exists(newPathName) Then

			' ファイルが存在する場合の処理
			Define.GintCompareAnotherFile = 1
			Define.CompareStrPath = newPathName
			If funGetIdexFileHn(Define.CompareStrPath) = 0 Then
				SaveSetting("ideaAI2026T", "Print" & MainAndSub.gstrPrtReg, "strComparePath", Define.CompareStrPath)
			End If

			'''印刷設定はまだだが描画処理を呼び出し
			PicPreView_Paint(Me)
			PicPreview.InvalidatePreview()

		End If
	End Sub

	Private Sub CheckB_ChangeHn_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_ChangeHn.CheckedChanged
		'cyでファイル
		If sfin = False Then
			Exit Sub
		End If

		' Checking turns comparison on and reloads any stored path. If that load returns nonzero,
		' the path is cleared and the default data file is loaded instead.
		If CheckB_ChangeHn.Checked = True Then

			Define.GintCompareAnotherFile = 1
			ButtonChangeHN.Enabled = True

			Try
				If (Define.CompareStrPath <> "") AndAlso System.IO.File.Exists(Define.CompareStrPath) Then
					' ファイルが存在する場合、先ほど設定されたパスを使ってファイルの内部をオープン
					'成否チェック
					If funGetIdexFileHn(Define.CompareStrPath) = 0 Then
					Else
						Try
							Define.CompareStrPath = ""
							Dim defpath As String = System.IO.Path.Combine(Define.gstrDataPathName, Define.gstrDataFileName)
							funGetIdexFileHn(defpath)
						Catch ex As Exception
						End Try
					End If

					''印刷設定はまだだが描画処理を呼び出し
					PicPreView_Paint(Me)
					PicPreview.InvalidatePreview()


				Else
					' If the stored path is empty or no longer exists, it is cleared and the
					' preview is not redrawn.
					Define.CompareStrPath = ""

				End If
			Catch ex As Exception

			End Try
		Else
			' Unchecking turns comparison off and reloads the default file, built from
			' gstrDataPathName and gstrDataFileName.
			Define.GintCompareAnotherFile = 0
			ButtonChangeHN.Enabled = False
			Try
				Dim defpath As String = System.IO.Path.Combine(Define.gstrDataPathName, Define.gstrDataFileName)
				funGetIdexFileHn(defpath)
				PicPreView_Paint(Me)
				PicPreview.InvalidatePreview()
			Catch ex As Exception

			End Try
		End If

		' The flag is saved in every branch, even when loading the file failed.
		SaveSetting("ideaAI2026T", "Print" & MainAndSub.gstrPrtReg, "intCompare", Define.GintCompareAnotherFile)

	End Sub

	Private Sub CheckB_ExpandVH_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_ExpandVH.CheckedChanged
		If sfin = False Then
			Exit Sub
		End If

		' Checking enables both ratio boxes. Unchecking leaves them enabled and only sets the flag
		' to 0.
		If CheckB_ExpandVH.Checked = True Then
			TextBExpandHorizontal.Enabled = True
			TextBExpandVertical.Enabled = True
			prin.GintPrintExpandVH = 1
		Else
			prin.GintPrintExpandVH = 0
		End If

		'描画処理を呼び出し
		PicPreView_Paint(Me)
		PicPreview.InvalidatePreview()

		SaveSetting("ideaAI2026T", "Print" & MainAndSub.gstrPrtReg, "ExpandVH", prin.GintPrintExpandVH.ToString)
	End Sub

	Private Sub TextBExpandVertical_Leave(sender As Object, e As EventArgs) Handles TextBExpandVertical.Leave
		'縦横倍率の範囲チェック	2021/1/18 PrnSet
		If sfin = False Then
			Exit Sub
		End If

		Dim singleValue As Single

		' Vertical values from 0.5 to 10 are accepted. On rejection, the box is reset to the
		' stored ratio only when that ratio lies between 0.5 and 2. For example, a stored 5 leaves
		' the rejected text in place.
		If Single.TryParse(TextBExpandVertical.Text, singleValue) Then
			' 変換に成功した場合
			If singleValue >= 0.5 AndAlso singleValue <= 10 Then
				prin.GSngPrintExpandVerticalRatio = singleValue
				SaveSetting("ideaAI2026T", "Print" & MainAndSub.gstrPrtReg, "ExpandVertR", prin.GSngPrintExpandVerticalRatio.ToString)


				'描画処理を呼び出し
				PicPreView_Paint(Me)
				PicPreview.InvalidatePreview()

			Else
				MessageBox.Show(mdi2020.Instance, "値は0.5～10の間で設定して下さい。", "値の範囲を再指定してください")
				If prin.GSngPrintExpandVerticalRatio >= 0.5 AndAlso prin.GSngPrintExpandVerticalRatio <= 2 Then
					TextBExpandVertical.Text = prin.GSngPrintExpandVerticalRatio.ToString
				End If

			End If
		Else
			MessageBox.Show(mdi2020.Instance, "値は0.5～2の間で設定して下さい。", "値の範囲を再指定してください")
			If prin.GSngPrintExpandVerticalRatio >= 0.5 AndAlso prin.GSngPrintExpandVerticalRatio <= 2 Then
				TextBExpandVertical.Text = prin.GSngPrintExpandVerticalRatio.ToString
			End If

		End If

	End Sub

	Private Sub TextBExpandHorizontal_Leave(sender As Object, e As EventArgs) Handles TextBExpandHorizontal.Leave
		'縦横倍率の範囲チェック
		If sfin = False Then
			Exit Sub
		End If

		Dim singleValue As Single

		If Single.TryParse(TextBExpandHorizontal.Text, singleValue) Then
			' 変換に成功した場合
			If singleValue >= 0.5 AndAlso singleValue <= 2 Then
				prin.GSngPrintExpandHorizontalRatio = singleValue
				SaveSetting("ideaAI2026T", "Print" & MainAndSub.gstrPrtReg, "ExpandHorizR", prin.GSngPrintExpandHorizontalRatio.ToString)

				'描画処理を呼び出し
				PicPreView_Paint(Me)
				PicPreview.InvalidatePreview()


			Else
				MessageBox.Show(mdi2020.Instance, "値は0.5～2の間で設定して下さい。", "値の範囲を再指定してください")
				If prin.GSngPrintExpandHorizontalRatio >= 0.5 AndAlso prin.GSngPrintExpandHorizontalRatio <= 2 Then
					TextBExpandHorizontal.Text = prin.GSngPrintExpandHorizontalRatio.ToString
				End If

			End If
		Else
			MessageBox.Show(mdi2020.Instance, "値は0.5～2の間で設定して下さい。", "値の範囲を再指定してください")
			If prin.GSngPrintExpandHorizontalRatio >= 0.5 AndAlso prin.GSngPrintExpandHorizontalRatio <= 2 Then
				TextBExpandHorizontal.Text = prin.GSngPrintExpandHorizontalRatio.ToString
			End If
		End If
	End Sub

	Private Sub TextBExpandVertical_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBExpandVertical.KeyPress
		'縦横倍率の変更チェック
		Dim iKeyChr As Integer = Asc(e.KeyChar)
		' Asc of the Enter character is 13, which equals Keys.Enter. Validation runs now and again
		' when focus leaves, so a valid value may be saved and redrawn twice.
		If iKeyChr = Keys.Enter Then
			TextBExpandVertical_Leave(sender, New EventArgs())
		End If
	End Sub

	Private Sub TextBExpandHorizontal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBExpandHorizontal.KeyPress
		'縦横倍率の変更チェック
		Dim iKeyChr As Integer = Asc(e.KeyChar)
		If iKeyChr = Keys.Enter Then
			TextBExpandHorizontal_Leave(sender, New EventArgs())
		End If
	End Sub

	Private Sub CheckB_LegacyMode_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_LegacyMode.CheckedChanged
		'Legacy Modeチェック
		If sfin = False Then
			Exit Sub
		End If

		' This is stored as 0 or 1, redrawn and then saved, like the expand flag above.
		If CheckB_LegacyMode.Checked = True Then
			prin.GintPrintLegacyMode = 1
		Else
			prin.GintPrintLegacyMode = 0
		End If

		'描画処理を呼び出し
		PicPreView_Paint(Me)
		PicPreview.InvalidatePreview()

		SaveSetting("ideaAI2026T", "Print" & MainAndSub.gstrPrtReg, "LegacyMode", prin.GintPrintLegacyMode.ToString)

	End Sub

	Private Sub ButtonSettingsWrite_Click(sender As Object, e As EventArgs)
	End Sub

	Private Sub ButtonSettingsRead_Click(sender As Object, e As EventArgs)
	End Sub

#End Region

End Class
