' Lets the user pick which days to split out of the timetable data and name an output file, then
' records the choice in shared globals. The main window is disabled on load and re-enabled when
' the dialog closes with a decision. The buttons and the window close box all end in FormClosing,
' which uses iMODE: 1 cancels and 2 executes. When mode 2 passes its checks, it fills the
' BunDayFLG, BunMDay and BunGDay arrays and the output path and file name globals.
Option Strict Off
Option Explicit On

Partial Public Class frmMerBName
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds one checkbox per day, used at indexes 1 to gintDay; it is built on load and disposed
	''' on close.
	''' </summary>
	Dim Check1() As System.Windows.Forms.CheckBox
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click
		
		' The Tag of each button selects the mode; FormClosing then validates it.
		Select Case CShort(eventSender.Tag)
			Case 0 'キャンセル
				iMODE = 1
				Me.Close()
			Case 1 '分割実行
				iMODE = 2
				Me.Close()
		End Select
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Dim bffile As String

		If Text1.Text = "" Then
			Text1.Text = gstrDataPathName & "*.idex"
			bffile = fstrGetPathName(-12, Text1.Text)
			
			' If the helper returns the pattern unchanged, it is treated as a failure and the box
			' is cleared.
			If bffile = Text1.Text Then
				bffile = "" '初期化失敗の場合
			End If
		Else
			bffile = fstrGetPathName(-12, Text1.Text)
		End If
		
		
		Text1.Text = bffile
	End Sub
	Private Sub frmBName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Height = 280 / GSngSysFntHRatio
		Width = 490 / GSngSysFntHRatio
		
		' Stays disabled if closing is cancelled, so the dialog keeps control until a valid
		' decision is made.
		mdi2020.Instance.Enabled = False
		
		If Not My.Forms.mdi2020.DesktopBounds.Contains(Location) Then
			CenterToParent()
		End If
		
		Call CntMake.CheckBoxARM(Check1, gintDay)
		
		For i As Short = 1 To gintDay
			
			Check1(i).Width = 104.66666666666667 / GSngSysFntHRatio
			Check1(i).Height = 16.666666666666668 / GSngSysFntHRatio
			
			' Four boxes fill each column, top to bottom. For example, i=5 gives Top 400/15≈26.7
			' and Left 2040/15=136, before dividing by the font ratio.
			Check1(i).Top = 0.06666666666666667 * (((i - 1) Mod 4) * 360 + 400) / GSngSysFntHRatio
			Check1(i).Left = 0.06666666666666667 * (Int((i - 1) / 4) * 1800 + 240) / GSngSysFntHRatio
			
			Check1(i).Text = gstrDay(i)
			Check1(i).Visible = True
			Check1(i).CheckState = System.Windows.Forms.CheckState.Unchecked
			
		Next 
		Frame1.Controls.AddRange(Check1)
	End Sub
	
	Private Sub frmBName_FormClosing(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim i As Short
		
		' Zero means the window was closed without a button, so the user is asked what to do.
		If iMODE = 0 Then
			
			Select Case CShort(System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "時間割データの分割出力を行いますか", "分割出力の設定", MessageBoxButtons.YesNoCancel))
				Case System.Windows.Forms.DialogResult.Cancel
					e.Cancel = True
					iMODE = 0
					Exit Sub
				Case System.Windows.Forms.DialogResult.Yes
					iMODE = 2
				Case System.Windows.Forms.DialogResult.No
					iMODE = 1
					mdi2020.Instance.Enabled = True
			End Select
		End If
		
		If iMODE = 1 Then
			mdi2020.Instance.Enabled = True
			
		ElseIf iMODE = 2 Then '分割ファイル名がない場合は戻る
			
			'クリア
			Array.Clear(BunMDay, 0, BunMDay.Length)
			BunDayFLG(0) = 0
			BunGDay(0) = 0
			BunMDay(0) = 0
			
			' Checked days and unchecked days are numbered separately in order. For example, with
			' 4 days and days 1 and 3 checked, BunMDay is 2,1,0,2,0 and BunGDay is 2,0,1,0,2.
			' Index 0 holds each count.
			For i = 1 To gintDay
				BunDayFLG(i) = Check1(i).CheckState
				BunDayFLG(0) = BunDayFLG(0) + BunDayFLG(i)
				
				If Check1(i).CheckState = 1 Then 'チェックされている
					BunMDay(0) = BunMDay(0) + 1
					BunMDay(i) = BunMDay(0)
					BunGDay(i) = 0
				Else
					BunMDay(i) = 0
					BunGDay(0) = BunGDay(0) + 1
					BunGDay(i) = BunGDay(0)
				End If
			Next 
			
			If BunDayFLG(0) <= 0 Then
				System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "分割出力する曜日が選択されていません。", "曜日指定エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				e.Cancel = True
				iMODE = 0
				Exit Sub
			End If
			
			If Trim(Text1.Text) = "" Then 'データなし
				System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "分割出力先のファイル名が入力されていません。", "ファイル名入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				e.Cancel = True
				iMODE = 0
				Exit Sub
			Else '書込み開始！！！
				
				'拡張子がない場合は付加する
				If Len(Text1.Text) < 5 Then
					Text1.Text = Text1.Text & ".idex"
				ElseIf StrConv(Microsoft.VisualBasic.Right(Text1.Text, 4), VbStrConv.Uppercase, 1041) <> ".IDE" AndAlso StrConv(Microsoft.VisualBasic.Right(Text1.Text, 5), VbStrConv.Uppercase, 1041) <> ".IDEX" Then
					Text1.Text = Text1.Text & ".idex"
				End If
				
				Call SeparatePathAndFile(Text1.Text, gstrMDataPathName, gstrMDataFileName)
				If gstrMDataFileName = "" Then 'データなし
					System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "分割出力先のファイル名が入力されていません。", "ファイル名入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
					e.Cancel = True
					iMODE = 0
					Exit Sub
				End If
				mdi2020.Instance.Enabled = True
				
			End If
			
			
		End If
		
	End Sub
	
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		'ファイル名に使えない記号は入力できない
		If KeyAscii = 34 Then '「"」ダブルクォート
			' Double quotes cannot appear in file names, so a typed one is swapped for a single
			' quote rather than rejected.
			KeyAscii = 39
		ElseIf KeyAscii = -32408 Then '「”」全角ダブルクォート
			KeyAscii = -32410
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

    Private Sub frmBName_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(Of System.Windows.Forms.CheckBox)(Check1, Sub(cbox) cbox.Dispose())
    End Sub

End Class
