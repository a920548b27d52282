' Shows a dialog for choosing a month-and-day range and bulk-clears the recorded lesson data for
' each day in it within ActualRecords. Load reads the registry settings, fills both month lists
' from gstrNENGETU and restores the last range from gstrInST, gstrInSTD, gstrInED and gstrInEDD.
' Choosing a month rebuilds that side's day list. OK sets endType to 1 and closes the dialog, and
' FormClosing then does the clearing, after a Yes/No/Cancel prompt when UpdateFlg shows the range
' was edited. The input-type radio buttons choose which fields are cleared and are saved to the
' registry as soon as they change.
Option Strict Off
Option Explicit On
Partial Friend Class frmKikan5
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set to 1 by any month or day change and reset to 0 at the end of Load, so the closing prompt
	''' appears only after the user edits the range.
	''' </summary>
	Private UpdateFlg As Short
	''' <summary>
	''' Records how the dialog was closed: 0 by other means, 1 by OK, 2 by Cancel or by answering
	''' No; only 1 runs the clearing in FormClosing.
	''' </summary>
	Private endType As Short = 0
	''' <summary>
	''' Becomes True at the end of Load, so the radio button checked there does not rewrite
	''' GintInputType or the registry.
	''' </summary>
	Private sFin As Boolean = False
	
	
	
	''' <summary>
	''' Typed text also rebuilds the day list by reusing the selection handler; the Tag gives the
	''' control index, 0 for start and 1 for end.
	''' </summary>
	Private Sub cmbNenGetu_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_0.TextChanged, _cmbNenGetu_1.TextChanged
		Dim Index As Short = CShort(eventSender.Tag)
		cmbNenGetu_SelectedIndexChanged(eventSender, New System.EventArgs())
	End Sub
	
	Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_0.SelectedIndexChanged, _cmbNenGetu_1.SelectedIndexChanged
		Dim Index As Short = CShort(eventSender.Tag)
		Dim i As Short
		
		Select Case Index
			Case 0
				_hinichi_0.Items.Clear()
				' Adds one entry per day of the chosen month, padded to two characters: day 5
				' becomes " 5", and day 30 stays "30".
				For i = 1 To MonthDays(eventSender.SelectedIndex + 1)
					Call _hinichi_0.Items.Insert(i - 1, Strings.Right(" " & Trim(Str(i)), 2))
				Next 
				' The start side defaults to the first day of the month.
				_hinichi_0.SelectedIndex = 0
			Case 1
				_hinichi_1.Items.Clear()
				For i = 1 To MonthDays(eventSender.SelectedIndex + 1)
					Call _hinichi_1.Items.Insert(i - 1, Strings.Right(" " & Trim(Str(i)), 2))
				Next 
				' The end side defaults to the month's last day, so a 30-day month selects index
				' 29.
				_hinichi_1.SelectedIndex = MonthDays(eventSender.SelectedIndex + 1) - 1
		End Select
		UpdateFlg = 1
	End Sub
	Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_1.Click, _ComOkCancel_0.Click, _ComOkCancel_2.Click
		Dim Index As Short = CShort(eventSender.Tag)
		
		Select Case Index
			Case 0
				' OK requires all four lists to have a selection before closing.
				If _cmbNenGetu_0.SelectedIndex < 0 Or  _ 
					_cmbNenGetu_1.SelectedIndex < 0 Or  _ 
					_hinichi_0.SelectedIndex < 0 Or  _ 
					_hinichi_1.SelectedIndex < 0 Then 
					Call MsgBox("期間の指定で未入力の部分があります", MsgBoxStyle.Exclamation, "未入力項目があります")
					Exit Sub
				End If 
				endType = 1
				Me.Close()
			Case 1
				endType = 2
				Me.Close()
			Case 2
				fileout.subHELPOpen(Me, "html/20075jjk2.htm")
		End Select
	End Sub
	
	Private Sub frmKikan5_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Short
		
		' Registry settings load first so GintInputType is known before the matching radio button
		' is checked; sFin is still False, so this check saves nothing.
		GetRegJisseki()
		Select Case GintInputType
			Case 0
				RadioBEnterType0.Checked = True
			Case 1
				RadioBEnterType1.Checked = True
			Case 2
				RadioBEnterType2.Checked = True
		End Select
		
		UpdateFlg = 0
		' The month lists stay disabled while the month names are added.
		_cmbNenGetu_0.Enabled = False
		_cmbNenGetu_1.Enabled = False
		
		_cmbNenGetu_0.Items.Clear()
		_cmbNenGetu_1.Items.Clear()
		
		For i = 1 To 12
			Call _cmbNenGetu_0.Items.Add(gstrNENGETU(i))
			Call _cmbNenGetu_1.Items.Add(gstrNENGETU(i))
		Next 
		
		_cmbNenGetu_0.Enabled = True
		_cmbNenGetu_1.Enabled = True
		
		' Selecting index 0 fires the selection handler, which fills each day list before its own
		' index is set.
		_cmbNenGetu_0.SelectedIndex = 0
		_cmbNenGetu_1.SelectedIndex = 0
		_hinichi_0.SelectedIndex = 0
		_hinichi_1.SelectedIndex = 0
		
		' Restores the previously used range; a stored day text such as " 5" gives index 4.
		For i = 1 To 12
			If gstrInST = gstrNENGETU(i) Then
				_cmbNenGetu_0.SelectedIndex = i - 1
				_hinichi_0.SelectedIndex = CInt(Val(gstrInSTD) - 1)
			End If 
			
			If gstrInED = gstrNENGETU(i) Then
				_cmbNenGetu_1.SelectedIndex = i - 1
				_hinichi_1.SelectedIndex = CInt(Val(gstrInEDD) - 1)
			End If 
		Next 
		
		' The selections above set UpdateFlg through their handlers, so it is cleared again to
		' mark the range as unedited.
		UpdateFlg = 0
		
		Call CenterToParent()
		sFin = True
	End Sub
	
	Private Sub frmKikan5_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
		Dim itmp1, itmp2, i, nIndex1, nIndex2, j, k, targetCNo As Short
		Dim ENDflg As Boolean
		
		' Confirmation is asked only when OK was pressed after an edit; Cancel keeps the dialog
		' open, and No closes it without clearing.
		If (endType = 1) And (UpdateFlg = 1) Then 
			Select Case MsgBox("指定期間の授業と行事の実績データを一括して削除しますか？", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.YesNoCancel, "授業実績一括削除")
				Case MsgBoxResult.Yes
					endType = 1
				Case MsgBoxResult.No
					endType = 2
				Case MsgBoxResult.Cancel
					eventArgs.Cancel = True
					Exit Sub
			End Select 
		End If 
		
		If (endType = 2) Or (endType = 0) Then Exit Sub
		
		Call SetMousePtr(gintMOUSE_HOURGLASS)
		
		'開始年月より終了年月が前なら交換処理
		Dim kaishi, syuryo As Short
		kaishi = Me._cmbNenGetu_0.SelectedIndex
		syuryo = Me._cmbNenGetu_1.SelectedIndex
		
		Dim i1, i2 As Short
		i1 = Me._hinichi_0.SelectedIndex
		i2 = Me._hinichi_1.SelectedIndex
		' Orders the range: if the start month comes after the end month, both month and day are
		' swapped; within the same month, only the days are swapped when the start day is later.
		If kaishi > syuryo Then
			kaishi = Me._cmbNenGetu_1.SelectedIndex
			syuryo = Me._cmbNenGetu_0.SelectedIndex
			i1 = Me._hinichi_1.SelectedIndex
			i2 = Me._hinichi_0.SelectedIndex
		Else
			If kaishi = syuryo Then
				If i1 > i2 Then
					i1 = Me._hinichi_1.SelectedIndex
					i2 = Me._hinichi_0.SelectedIndex
				End If
			End If
		End If
		'対象期間の設定
		gstrInST = gstrNENGETU(kaishi + 1)
		' The chosen range is written back to the shared globals in the same padded form the day
		' lists use, so the next Load can restore it.
		gstrInSTD = Strings.Right(" " & Trim(Conversion.Str(i1 + 1)), 2)
		gstrInED = gstrNENGETU(syuryo + 1)
		gstrInEDD = Strings.Right(" " & Trim(Conversion.Str(i2 + 1)), 2)
		
		itmp1 = 0
		For itmp2 = 1 To 12
			If gstrInST = gstrNENGETU(itmp2) Then
				itmp1 = 1
			End If 
			If gstrInED = gstrNENGETU(itmp2) Then
				itmp1 = 0
			End If 
		Next 
		
		nIndex1 = 0
		nIndex2 = 0
		
		' Finds the ActualRecords slots whose atDate equals the start and end dates; the scan
		' stops at the end date, and a date that is not found leaves its index at 0.
		For j = 1 To 366
			If (ActualRecords(j).atDate = CDate(gstrInST & "/" & gstrInSTD)) Then
				nIndex1 = j
			End If 
			If (ActualRecords(j).atDate = CDate(gstrInED & "/" & gstrInEDD)) Then
				nIndex2 = j
				Exit For
			End If 
		Next 
		'授業
		Dim dt As Date
		Dim [CSTR] As Short
		Dim SRNEN As Integer
		Dim SRGETU As Integer
		Dim SRHI As Integer
		Dim SRYOBI As Integer
		Dim STR As Short
		Dim ETR As Short
		Dim SR As Short
		
		Dim kakuninFLG As Boolean = CheckB_ClassShitei.Checked
		Dim nokoriCFLG As Boolean = True
		
		' With class selection checked, a modal FrmSelectCT dialog fills GtprnSelectClass; a class
		' counts as chosen only when its index is within that array and its FLG is 1.
		If kakuninFLG Then
			Dim WfrmSelectCT As New FrmSelectCT
			WfrmSelectCT.TargetType = 1 '授業実績全クラス対象確認
			WfrmSelectCT.ShowDialog(fmdiNenkan)
			WfrmSelectCT.Dispose()
			For cNo As Integer = 1 To gintCMAX
				If cNo < GtprnSelectClass.Length AndAlso GtprnSelectClass(cNo).FLG = 1 Then
				Else
					nokoriCFLG = False
					Exit For
				End If 
			Next 
			
		End If 
		
		'順送り
		For workNenIndex = nIndex1 To nIndex2
			'時間割ファイル名
			ActualRecords(workNenIndex).JikanFile = ""
			'日課記号 
			ActualRecords(workNenIndex).obiNo(0) = 0
			
			' Each day in the range loses its timetable file name and every period marker,
			' regardless of class selection.
			For j = 1 To gintHMAX
				ActualRecords(workNenIndex).obiNo(j) = 0
			Next 
			
			' The day's year and month come from the gintNEN and gintGETU tables indexed by
			' Nenkan's intNenGetu, and dt is built from them at midnight of that day.
			SRHI = Nenkan(workNenIndex).intNiti
			
			SRNEN = Nenkan(workNenIndex).intNenGetu
			SRGETU = gintGETU(SRNEN)
			SRNEN = gintNEN(SRNEN)
			SRYOBI = Nenkan(workNenIndex).intYOBI + 1
			
			'初期化
			STR = 1 'すべてのクラスを初期化
			SR = gintHMAX '最大日課数
			k = 1 'すべてのクラスを初期化
			' Every branch sets ETR to ClassCount, so all classes are visited whatever CLMAX
			' holds.
			If ActualRecords(workNenIndex).CLMAX = 0 Then
				ETR = ClassCount
			Else
				If ActualRecords(workNenIndex).CLMAX < ClassCount Then
					ETR = ClassCount
				Else
					ETR = ClassCount
				End If 
			End If 
			
			ENDflg = True
			For [CSTR] = STR To SR '一日の日課数
				For i = k To ETR '全クラス
					
					Dim targetCFlg As Boolean
					targetCNo = i
					If (kakuninFLG = True) Then
						If (targetCNo < GtprnSelectClass.Length) Then
							If GtprnSelectClass(targetCNo).FLG = 1 Then
								targetCFlg = True
							Else
								targetCFlg = False
							End If 
						Else
							targetCFlg = False
						End If 
					Else
						targetCFlg = True
					End If 
					
					If (targetCFlg = True) Then
						dt = New Date(SRNEN, SRGETU, SRHI, 0, 0, 0)
						' Input type 1 clears only the counts, type 2 only the date span, and type
						' 0 both.
						If (GintInputType = 0) Or (GintInputType = 1) Then
							ActualRecords(workNenIndex).CL(targetCNo).Lnum([CSTR]) = 0
							ActualRecords(workNenIndex).CL(targetCNo).Rnum([CSTR]) = 0
							ActualRecords(workNenIndex).CL(targetCNo).Tnum([CSTR]) = 0
						End If 
						If (GintInputType = 0) Or (GintInputType = 2) Then
							ActualRecords(workNenIndex).CL(targetCNo).DateJigenFromTo([CSTR]).DateFrom = dt
							ActualRecords(workNenIndex).CL(targetCNo).DateJigenFromTo([CSTR]).DateTo = dt
						End If 
						' CNUM is reset only when the counts are zero and the span is collapsed to
						' dt, so with type 1 or 2 the field left untouched can keep CNUM
						' unchanged.
						If ((ActualRecords(workNenIndex).CL(targetCNo).Lnum([CSTR]) = 0) And  _ 
							(ActualRecords(workNenIndex).CL(targetCNo).Tnum([CSTR]) = 0) And  _ 
							(ActualRecords(workNenIndex).CL(targetCNo).DateJigenFromTo([CSTR]).DateFrom = dt) And  _ 
							(ActualRecords(workNenIndex).CL(targetCNo).DateJigenFromTo([CSTR]).DateTo = dt)) Then
							ActualRecords(workNenIndex).CL(targetCNo).CNUM = 0
						End If 
					End If 
					' This is checked for every class, selected or not; a single nonzero CNUM
					' keeps the day's CLMAX.
					If ActualRecords(workNenIndex).CL(targetCNo).CNUM > 0 Then
						ENDflg = False
					End If 
				Next 
			Next 
			If ENDflg Then
				ActualRecords(workNenIndex).CLMAX = 0
			End If 
		Next 
		
		' gintUpdateFlg marks the shared data as changed.
		UpdateFlg = 1
		gintUpdateFlg = 1
		Call SetMousePtr(gintMOUSE_DEFAULT)
	End Sub
	
	Private Sub hinichi_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _hinichi_0.TextChanged, _hinichi_1.TextChanged
		UpdateFlg = 1
	End Sub
	
    Private Sub RadioBEnterType_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles RadioBEnterType0.CheckedChanged, RadioBEnterType1.CheckedChanged, RadioBEnterType2.CheckedChanged
        ' Only the newly checked button acts, and only after Load, so each change writes the
        ' registry once.
        If sender.Checked = True Then
            If sFin Then
                Select Case sender.Name
                    Case "RadioBEnterType0"
                        GintInputType = 0
                    Case "RadioBEnterType1"
                        GintInputType = 1

                    Case "RadioBEnterType2"
                        GintInputType = 2
                End Select
                'レジストリに保存する
                cyvibex.basFileN.SaveRegJisseki()
            End If

        End If
    End Sub
End Class
