' Keeps one instance of the lesson-list form and maintains its grid, where row 0 is hidden and
' each later row stands for the JUGYO entry with the same index. Row-management methods resize and
' blank the grid, and subJCount colours and fills the teacher and class summary labels from
' AIgogo's checks. The class drop-down commits a new class through its Leave handler. That handler
' updates the lesson and its room, refreshes grid cells, and may then open the count drop-down
' over column 6 before repainting through shared routines.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Partial Public Class frmJyugyo
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
    Public WithEvents Command11 As System.Windows.Forms.Button
	Public WithEvents _Command4_2 As System.Windows.Forms.Button
	Public WithEvents _Command4_1 As System.Windows.Forms.Button
	Public WithEvents _Command4_0 As System.Windows.Forms.Button
    Public WithEvents grdJyu As DBDataGridView
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents JyuNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuID As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuTeaName As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuLesName As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuClaName As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuRomName As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuTanISu As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues１ As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues32 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region 

	''' <summary>
	''' Builds a new form the first time or after the old one was disposed; otherwise every caller
	''' gets the same form.
	''' </summary>
	Public Shared ReadOnly Property Instance() As frmJyugyo
		Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmJyugyo
            End If
			Instance = _instance
        End Get
	End Property
	
	 
    ''' <summary>
    ''' Fills the teacher label pair lblT and the class label pair lblC for lesson JJ from its first
    ''' CRLT entry; the figures come back through AIgogo's ByRef arguments.
    ''' </summary>
    Sub subJCount(ByRef JJ As Integer)

        Dim G1 As Integer
        Dim A As Integer
        Dim B As Integer
        Dim c As Integer
        Dim D As Integer
        Dim e As Integer
        Dim f As Integer
        Dim G As Integer
        Dim H As Integer
        Dim K As Integer
        Dim N As Integer

        G1 = JUGYO(JJ).CRLT(0).intC
        H = JUGYO(JJ).CRLT(0).intT
        '-------数計算-------
        If AIgogo.fTJcheck(H, A, B, c, D, f) > 0 Then
            If f <> 1 Then
                lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            Else
                lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            End If
        Else
            lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If

        ' A teacher index of 0 or beyond gintTeach leaves the name label blank instead of indexing
        ' Teach.
        If H <= gintTeach And H > 0 Then
            lblT(0).Text = Trim(Teach(H).strName) & "先生の授業"
        Else
            lblT(0).Text = ""
        End If
        ' For example, if fTJcheck sets A to 4 and c to 6, this shows "4 / 6".
        lblT(1).Text = A & " / " & c

        ' Unlike the teacher check, any positive result from fCJcheck turns the class label red.
        If AIgogo.fCJcheck(G1, e, G, K, N) > 0 Then
            lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If

        If G1 <= gintClass And G1 > 0 Then
            lblC(0).Text = Trim(Class_Renamed(G1).strName) & " の授業"
        Else
            lblC(0).Text = ""
        End If
        lblC(1).Text = e & " / " & K
    End Sub
	''' <summary>
	''' Adds one blank row at the end with the grid disabled, so the user cannot edit during the
	''' change, then refreshes the summary for row bakR if that row is a real lesson.
	''' </summary>
	Public Sub grdjyu_INS()
		
		Dim i As Integer
		grdJyu.Enabled = False
		'行の追加　1空行追加
		grdJyu.RowCount = grdJyu.RowCount + 1
		' Row 0 stays hidden because lesson numbering starts at 1.
		grdJyu.Rows(0).Visible = False
		'０の時点でインスタンス　0なのでくび
		For i = 1 To grdJyu.RowCount - 1
			grdJyu(0, i).Value = ""
		Next 
		'教師数・時間数・生徒数
		If bakR <= gintJyugyo Then
			Call subJCount(bakR)
		End If
		grdJyu.Enabled = True
	End Sub
	''' <summary>
	''' Net effect: the row count drops by one, because the last two rows are dropped and one empty
	''' row is added back, so the grid still ends in a blank row; for example, 10 rows become 8 and
	''' then 9.
	''' </summary>
	Public Sub grdjyu_DEL()
		'行の追加　1空行追加
		grdJyu.RowCount = grdJyu.RowCount - 2
		grdJyu.RowCount = grdJyu.RowCount + 1
		grdJyu.Rows(0).Visible = False
	End Sub
	''' <summary>
	''' Blanks column 0 of row i, disabling the grid while the cell is written.
	''' </summary>
	Public Sub grdjyu_PASTE(ByVal i As Integer)
		grdJyu.Enabled = False
		
		grdJyu(0, i).Value = ""
		
		grdJyu.Enabled = True
	End Sub
	''' <summary>
	''' Sizes the grid to rows 0 through gintJyugyo plus one trailing empty row; for example, with 5
	''' lessons it holds 7 rows, with the lessons in rows 1 to 5 and a blank row 6, and column 0 is
	''' cleared on every row after row 0.
	''' </summary>
	Public Sub grdJyu_ALL()
		Dim i As Integer
		
		'行の移動 クラスが先生を動かす クラスが一行欠ける
		
		'行の追加　1空行追加
		grdJyu.RowCount = gintJyugyo + 1
		'行の追加　1空行追加
		grdJyu.RowCount = gintJyugyo + 2
		For i = 1 To grdJyu.RowCount - 1
			grdJyu(0, i).Value = ""
		Next 
		If bakR >= grdJyu.RowCount Then
		Else
			
		End If
	End Sub
''' <summary>
''' Enter commits the class choice by running the Leave handler directly. Escape first puts the
''' selection back to the lesson's stored class, so the handler sees no change and only hides the
''' list and refreshes.
''' </summary>
Private Sub comboC_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboC.KeyUp
Dim KeyCode As Integer = eventArgs.KeyValue

	Select Case KeyCode
		Case System.Windows.Forms.Keys.Return
			
			KeyCode = 0
			Call comboC_Leave(comboC, New System.EventArgs())
		Case System.Windows.Forms.Keys.Escape
			
			comboC.SelectedIndex = JUGYO(JNO).CRLT(0).intC
			
			KeyCode = 0
			Call comboC_Leave(comboC, New System.EventArgs())
	End Select
End Sub
''' <summary>
''' Errors in this handler are skipped, so a bad index leaves the steps after it to run anyway.
''' </summary>
Private Sub comboC_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboC.Leave
    On Error Resume Next
    Dim ii As Integer
    Dim Rgh As Integer
    Dim L As Integer
    Dim M As Integer

    If comboC.SelectedIndex >= 0 Then
		If comboC.SelectedIndex <> JUGYO(JNO).CRLT(0).intC Then
			
			' When sFin is set, the counters and the update flag advance, and sItteJ records the
			' lesson before its class is overwritten below.
			If sFin = True Then
			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            sItteJ(JNO)
            End If
			
			' L keeps the old class, both for sJchange and for deciding below whether the room
			' followed that class.
			L = JUGYO(JNO).CRLT(0).intC
			Call sJchange(JNO, 1, L, (comboC.SelectedIndex))
			If comboC.SelectedIndex >= 0 Then
				
				JUGYO(JNO).CRLT(0).intC = comboC.SelectedIndex
				
				'**2018/05/18 室修正
				If JUGYO(JNO).CRLT(0).intR > gintRoom Then JUGYO(JNO).CRLT(0).intR = 0
				' The room is reassigned only if it looked tied to the old class: its index equals
				' the old class index, its name equals the old class name, or no room is set. The
				' new room is the first room named like the new class, or else the room with the
				' new class's index if that index is within gintRoom, or else 0.
				If JUGYO(JNO).CRLT(0).intR = L Or Trim(Room(JUGYO(JNO).CRLT(0).intR).strName) = Trim(Class_Renamed(L).strName) Or JUGYO(JNO).CRLT(0).intR = 0 Then
					Rgh = 0
					For ii = 1 To gintRoom
						If Trim(Class_Renamed(JUGYO(JNO).CRLT(0).intC).strName) = Trim(Room(ii).strName) Then
							Rgh = ii
							Exit For
						End If
					Next ii
					' For example, moving from class 3 in room 3 to class 5 with no room named
					' like class 5 and at least 5 rooms gives room 5.
					If Rgh = 0 And JUGYO(JNO).CRLT(0).intC <= gintRoom Then Rgh = JUGYO(JNO).CRLT(0).intC
					
					JUGYO(JNO).CRLT(0).intR = Rgh
					'UPGRADE_WARNING: オブジェクト grdJyu().Value の既定プロパティを解決できません。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
					grdJyu(5, JNO).Value = Trim(Room(JUGYO(JNO).CRLT(0).intR).strName)
				End If
			End If
			' Column 0 is cleared and column 4 gets the new class name; column 5 was updated above
			' only when the room changed.
			grdJyu(0, JNO).Value = ""
			grdJyu(4, JNO).Value = Trim(Class_Renamed(JUGYO(JNO).CRLT(0).intC).strName)
		End If
	End If
	comboC.Visible = False
	M = grdJyu.CurrentCell.RowIndex
	' After a class is set on a lesson with no count yet, and only on the current row with GrdFlg
	' at 0, the count list opens over column 6. Since numMAX is 0 in this branch, it opens at
	' index 1 and takes focus, and the grid stays as it is.
	If JUGYO(JNO).numMAX = 0 And JUGYO(JNO).CRLT(0).intC > 0 And GrdFlg = 0 And JNO = M Then
		ComboN.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(6, JNO, False).Top
		ComboN.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(6, JNO, False).Left
		ComboN.Visible = True
        If JUGYO(JNO).numMAX > 0 Then
            ComboN.SelectedIndex = JUGYO(JNO).numMAX
        Else
            ComboN.SelectedIndex = 1
        End If
        ComboN.Focus()
    Else
        If GrdFlg = 0 Then grdJyu.Enabled = True
    End If
    ' Both refresh calls run whether or not the class changed.
    Call sJSSETALL(False)
    Call sfrmPaintALL()
End Sub
''' <summary>
''' Enter and Escape both hand over to ComboL_Leave.
''' </summary>
Private Sub ComboL_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboL.KeyUp
Dim KeyCode As Integer = eventArgs.KeyValue

	Select Case KeyCode
		Case System.Windows.Forms.Keys.Return
			
			KeyCode = 0
			Call ComboL_Leave(comboL, New System.EventArgs())
		Case System.Windows.Forms.Keys.Escape
			
            ' Escape puts the selection back to the lesson's stored intL before the Leave handler
            ' runs.
            comboL.SelectedIndex = JUGYO(JNO).CRLT(0).intL
			
			KeyCode = 0
            Call ComboL_Leave(comboL, New System.EventArgs())
    End Select
End Sub
End Class
