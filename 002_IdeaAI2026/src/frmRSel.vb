' A single reusable form that lists the rows of TeTable (indices 1 to gintTeTableMAX) as radio
' buttons and copies the chosen row into TeOSI(gintiOSI). Load sizes the form to the row count and
' builds each label from JUGYO when intSJ is 1, otherwise from Sentaku. Load also positions each
' button from the designer button in slot 0 and hooks Option1_CheckedChanged. The main mdi2020
' window stays disabled from Load until FormClosing, and FormClosed disposes the buttons.
Option Strict Off
Option Explicit On
Partial Public Class frmRSel
    Inherits System.Windows.Forms.Form
	'************************************************************************************************
	'　機能　：押し出す授業の選択
	'
	'　返り値：なし
	'************************************************************************************************

    Private Shared _instance As frmRSel

    ''' <summary>
    ''' Creates a new form when none exists or the last one was disposed after closing, so callers
    ''' can reopen it through this property.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmRSel
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmRSel()
            End If
            Return _instance
        End Get
    End Property

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
	End Sub

    Private Sub frmRSel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dim j As Integer
		Dim k As Integer
		Dim m As Integer
		Dim s As String
		Dim SDD As Integer
		Dim SHH As Integer
		Dim Kint As Integer
		
		' The height grows by 550 units per row before the 1/15 scaling; for example, 4 rows give
		' (1600 + 2200) / 15, about 253.
		Me.Height = CInt(1 / 15 * (1600 + 550 * gintTeTableMAX))
		Me.Width = 333
		
		'コントロールの配列を作る
        RadioButtonARM(Option1, gintTeTableMAX)
		
		' Slot 0 holds the designer button, and every generated button copies its position and
		' size.
		Option1(0) = _Option1_0
		
		
		For k = 1 To gintTeTableMAX
			
			' 配列にコントロールを追加
            SDD = TeTable(k).intSDD
            SHH = TeTable(k).intSHH
            Kint = TeTable(k).intRR
			If TeTable(k).intSJ = 1 Then
				m = TeTable(k).intNum
				s = "基：" & Trim(JUGYO(m).strName) & Trim(Teach(JUGYO(m).CRLT(0).intT).strName) & "：" & Trim(Class_Renamed(JUGYO(m).CRLT(0).intC).strName) & "：" & Trim(Lesson(JUGYO(m).CRLT(0).intL).strName)
			Else
				m = TeTable(k).intNum
				s = ""
				' At most four lines are shown, because after j = 4 appends its line the loop
				' exits before adding a vbCr. The vbCr is otherwise added only between lines, not
				' after the last one.
				For j = 1 To Sentaku(m).intCRLTMAX
					s = s & "選：" & Trim(Sentaku(m).strName) & Trim(Teach(Sentaku(m).CRLT(j).intT).strName) & "：" & Trim(Class_Renamed(Sentaku(m).CRLT(j).intC).strName) & "：" & Trim(Lesson(Sentaku(m).CRLT(j).intL).strName)
					If j > 3 Then
						Exit For
					End If
					If j < Sentaku(m).intCRLTMAX Then
						s = s & vbCr
					End If
				Next 
			End If
			Option1(k).Text = s
            ToolTip1.SetToolTip(Option1(k), s)

			' Rows are 550/15 units apart, divided by GSngSysFntHRatio. For example, with a Top of
			' 10, a ratio of 1 and k = 2, the value is (150 + 550) / 15, which rounds to 47.
			Option1(k).Top = CInt(1 / 15 * (15 * Option1(0).Top + 550 * (k - 1) / GSngSysFntHRatio))
			Option1(k).Left = Option1(0).Left
			Option1(k).Width = Option1(0).Width
			Option1(k).Height = Option1(0).Height
			Option1(k).Visible = True

            ' Removing the handler before adding it keeps a single subscription per button.
            RemoveHandler Option1(k).CheckedChanged, New System.EventHandler(AddressOf Me.Option1_CheckedChanged)
            AddHandler Option1(k).CheckedChanged, New System.EventHandler(AddressOf Me.Option1_CheckedChanged)
		Next 

        Me.Controls.AddRange(Option1)
		
		'クラススクロールバーで押し出されても画面が変わらないようにするため
		mdi2020.Instance.Enabled = False

        'ディスプレイ内に無いウィンドウは中央に表示
        If Not My.Forms.mdi2020.DesktopBounds.Contains(Me.Location) Then
            Me.CenterToParent()
        End If

        ' Checking the first row raises CheckedChanged, so TeOSI(gintiOSI) receives TeTable(1)
        ' even if the user never picks a row. This line needs gintTeTableMAX to be at least 1.
        Option1(1).Checked = True
    End Sub

    Private Sub frmRSel_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Re-enables the main window that Load disabled.
        mdi2020.Instance.Enabled = True
    End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The sender is late-bound under Option Strict Off. The event fires for both the button
        ' being unchecked and the one being checked, but only the checked one copies its row,
        ' using the index held in its Tag.
        If eventSender.Checked Then
            Dim Index As Integer = CInt(eventSender.Tag)
            TeOSI(gintiOSI) = TeTable(Index).Clones
        End If
    End Sub
    Private Sub frmRSel_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(Option1, Sub(rBtn) rBtn.Dispose())
    End Sub

End Class
