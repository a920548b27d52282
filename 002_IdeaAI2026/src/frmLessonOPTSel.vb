' Lets the user pick one of nine options and hands the choice on to the next dialog. Checking a
' radio button stores its Tag in selectOption. OK copies that into gintLesOptsel, hides this form,
' shows frmLessonOPTSet modally over mdi2020, and then closes. Cancel just closes.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmLessonOPTSel
	Inherits System.Windows.Forms.Form
	Dim closetype As Short
	Dim sortButton As Short
	Dim selectOption As Short
	
	Private Shared _instance As frmLessonOPTSel
	
	Public Shared ReadOnly Property Instance() As frmLessonOPTSel
		Get
			' A disposed form is replaced, so callers always get a usable instance.
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmLessonOPTSel()
			End If
			Return _instance
		End Get
	End Property

	
	Private Sub comKekaNokori_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comKekaNokori_1.Click, _comKekaNokori_0.Click
		Select Case CShort(eventSender.Tag)
			Case 0 'OK
				' The global is set before ShowDialog, so it is in place while that dialog runs.
				Me.Visible = False
				'オプションの更新
				gintLesOptsel = selectOption
				frmLessonOPTSet.Instance.ShowDialog(mdi2020.Instance)
				Me.Close()
			Case 1 'CANCEL
				Me.Close()
		End Select
	End Sub
	
	Private Sub frmLessonOPTSel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		If Not My.Forms.mdi2020.DesktopBounds.Contains(Me.Location) Then
			CenterToParent()
		End If
		
		comKekaNokori = New System.Windows.Forms.Button() {_comKekaNokori_0, _comKekaNokori_1}
		selOpt = New System.Windows.Forms.RadioButton() {_selOpt_0, _selOpt_1, _selOpt_2, _selOpt_3, _selOpt_4, _selOpt_5, _selOpt_6, _selOpt_7, _selOpt_8}
		
		' Size shrinks as GSngSysFntHRatio grows; at ratio 1 the width is 5800/15, about 386.
		Me.Height = 263 / GSngSysFntHRatio
		Me.Width = 5800 / 15 / GSngSysFntHRatio
		selectOption = 0
		selOpt(0).Checked = True
		
		' The guide message is shown only the first time, because the flag is then set to 1.
		If MESfrmLessonOPTSel = 0 Then
			gstrGuideMES(1) = "科目個別のオプションを一括して設定・変更します。" & Chr(13) & Chr(13) & "変更するオプションをクリックして指定し[ＯＫ]をクリックします。" & Chr(13) & Chr(13) & "[キャンセル]で変更を中止します"
			gintGuideFLG = 1
			frmAutoReport.Instance.Visible = True
			gintGuideNum = 0
			MESfrmLessonOPTSel = 1
		End If
	End Sub

	Private Sub selOpt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _selOpt_6.CheckedChanged, _selOpt_0.CheckedChanged, _selOpt_1.CheckedChanged, _selOpt_4.CheckedChanged, _selOpt_3.CheckedChanged, _selOpt_5.CheckedChanged, _selOpt_8.CheckedChanged, _selOpt_2.CheckedChanged, _selOpt_7.CheckedChanged
		' The button being unchecked also raises this event, so only the newly checked one updates
		' selectOption.
		If eventSender.Checked Then
			Dim selIndex As Short = CShort(eventSender.Tag)
			selectOption = selIndex
		End If
	End Sub
End Class
