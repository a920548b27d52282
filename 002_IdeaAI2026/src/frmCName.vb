' Dialog that asks for a seconds value from 5 to 32000, keeps it in gintSEIGEN and the saved
' settings, and records whether the user confirmed or cancelled. Text1_Leave checks and stores the
' typed value, and both buttons and the Enter key call it first. The outcome is kept in iMODE, and
' FormClosing turns it into gintLIMIT. If the window is closed without a button, FormClosing asks
' Yes/No/Cancel to decide.
Option Strict Off
Option Explicit On
Partial Public Class frmCName
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' 0 means no choice yet, 1 means cancel and 2 means OK; FormClosing reads this value.
	''' </summary>
	Private iMODE As Integer
	Private Shared _instance As frmCName
	Friend Bol_ONLY_gstrGoTitle As Boolean = False
	Friend Bol_CHANGE_Text As Boolean = False
	Friend FSTR_TitleText As String

	Public Shared ReadOnly Property Instance As frmCName
		Get
			' A closed form is disposed and cannot be shown again, so a fresh one is built.
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmCName()
			End If
			Return _instance
		End Get
	End Property
	
	
	
	Private Sub CheckCHK_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckCHK.CheckStateChanged
		
		If CheckCHK.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			AIgogo.gintCheckCHK = 0
		Else
			AIgogo.gintCheckCHK = 1
		End If
		
	End Sub
	
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_1.Click, _Command1_0.Click
		' The Tag holds the button index: 0 is Cancel and 1 is OK.
		Dim Index As Integer = eventSender.Tag
		
		System.Windows.Forms.Application.DoEvents()
		
		' Text1_Leave only shows an error on bad input and does not stop the click, so OK checks
		' the range again below.
		Call Text1_Leave(Text1, New System.EventArgs())
		
		Select Case Index
			Case 0
				'Cancel
				iMODE = 1
				Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
				Me.Close()
			Case 1
				'OK
				If Not IsNumeric(Text1.Text) OrElse Val(Text1.Text) < 5 OrElse Val(Text1.Text) > 32000 Then
					Exit Sub
				End If
				iMODE = 2
				Me.DialogResult = System.Windows.Forms.DialogResult.OK
				Me.Close()
		End Select
	End Sub
	
	
	Private Sub frmCName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		' Escape sets gintCHUDAN only while gintDAME is 1.
		If KeyAscii = 27 And gintDAME = 1 Then
			gintCHUDAN = 1
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	Private Sub frmCName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Me.Height = 180
		Me.Width = 267
		
		Call CenterToParent()
		
		iMODE = 0
		' Under Mono a button with a DialogResult closes the dialog before its Click handler has set iMODE; the handler sets the result itself.
		_Command1_0.DialogResult = System.Windows.Forms.DialogResult.None
		
		' With Bol_ONLY_gstrGoTitle set, a non-empty gstrGoTitle is shown as it is; otherwise the
		' fixed suffix is appended.
		If Bol_ONLY_gstrGoTitle = True Then
			If gstrGoTitle <> "" Then
				_Label1_1.Text = gstrGoTitle
			Else
				_Label1_1.Text = gstrGoTitle & "時間割を作成します"
			End If
		Else
			_Label1_1.Text = gstrGoTitle & "時間割を作成します"
		End If
		
		If Bol_CHANGE_Text = True Then
			Text = FSTR_TitleText
		Else
			Text = "時間割の作成"
		End If
		
		''''フォームの位置を戻す ver4.23.0
		If Not My.Forms.mdi2020.DesktopBounds.Contains(Location) Then
			CenterToParent()
		End If
		
		' A value of zero or less falls back to 300, so the box starts inside the accepted range.
		If gintSEIGEN <= 0 Then
			gintSEIGEN = 300
		End If
		Text1.Text = CStr(gintSEIGEN)
		
		CheckCHK.CheckState = System.Windows.Forms.CheckState.Unchecked
		gintCheckCHK = 0
		
	End Sub
	
	
	Private Sub frmCName_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim UIA_RetVal As System.Windows.Forms.DialogResult
		' iMODE is still 0 when the window is closed another way. Answering Cancel keeps the form
		' open, and Yes or No act like OK or Cancel.
		If iMODE = 0 Then
			UIA_RetVal = MessageBox.Show(mdi2020.Instance, "時間割作成を実行しますか", "時間割の作成", MessageBoxButtons.YesNoCancel)
			Select Case UIA_RetVal
				Case System.Windows.Forms.DialogResult.Cancel
					eventArgs.Cancel = True
					iMODE = 0
					Exit Sub
				Case System.Windows.Forms.DialogResult.Yes
					'OK
					iMODE = 2
				Case System.Windows.Forms.DialogResult.No
					'Cancel
					iMODE = 1
			End Select
		End If
		
		' For OK, gintLIMIT takes the value checked in Text1_Leave. For cancel, gintLIMIT becomes
		' 0.
		If iMODE = 2 Then
			gintLIMIT = gintSEIGEN
			gintUpdateFlg = 1
		ElseIf iMODE = 1 Then 
			gintLIMIT = 0
		End If
	End Sub
	
	
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		' Enter checks the value where it stands and is consumed; Escape restores the last
		' accepted value.
		If KeyAscii = 13 Then
			Call Text1_Leave(Text1, New System.EventArgs())
			KeyAscii = 0
		ElseIf KeyAscii = 27 Then 
			Text1.Text = CStr(gintSEIGEN)
			KeyAscii = 0
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		' Converting to narrow characters under the Japanese locale turns full-width "３００" into
		' "300" before IsNumeric checks it.
		Text1.Text = StrConv(Text1.Text, VbStrConv.Narrow, 1041)
		
		
		If IsNumeric(Text1.Text) Then
			' The bounds are inclusive. Only accepted values are stored, both in memory and
			' through SaveSetting.
			If Val(Text1.Text) >= 5 And Val(Text1.Text) <= 32000 Then
				gintSEIGEN = Val(Text1.Text)
				SaveSetting("ideaAI2026T", "OPTION", "SEIGEN", CStr(gintSEIGEN))
			Else
				MessageBox.Show(mdi2020.Instance, "秒数は５～３２，０００までの範囲で指定してください", "入力エラー")
				Call Text_Sel(Text1)
				Exit Sub
			End If
		Else
			MessageBox.Show(mdi2020.Instance, "数字で入力してください", "入力エラー")
			Call Text_Sel(Text1)
			Exit Sub
		End If
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
End Class
