' Dialog that shows up to 19 grade check boxes labelled from gstrNEN and then removes every lesson
' tied to a class of a checked grade. Load builds and lays out the boxes and enables only grades
' that some JUGYO or Sentaku entry refers to through its class's strZoku1; if none qualify, the
' form closes at once. The buttons only set closetype and close, so all deletion happens in
' FormClosing. FormClosing copies the check states into intSenNen, deletes when closetype is 1,
' and re-enables the main MDI window on every path that lets the form close. Closing by the
' title-bar box leaves closetype at 2 and counts as a cancel.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmJSNenDSEL
	
    ''' <summary>
    ''' FormClosing applies the deletion only when this is 1; starting at 2 means a close not begun
    ''' by the delete button changes nothing.
    ''' </summary>
    Dim closetype As Integer = 2 '1:終わる 2:キャンセル
	
    Dim WidthMax As Integer 'Form.Width
    Dim PageNow As Integer    '現在表示中のページ
    Dim PageLow As Integer '最低ページ数
    Dim PageMax As Integer        'リストの最大ページ数
    ''' <summary>
    ''' Boxes per page; Load places index k at position (k-1) Mod PagePer, ten per column.
    ''' </summary>
    Dim PagePer As Integer        '一ページの項目数

    Dim teaRes As Integer
    Dim intTjunMax As Integer
    ''' <summary>
    ''' Per-grade selection for indices 1 to 19, matching chkSenPrn1. FLG is 1 for checked and 0
    ''' otherwise; it is written when the form closes and seeds the check states on the next Load of
    ''' the same instance.
    ''' </summary>
    Dim intSenNen(19) As prin.tprnTBL
	
    Private Shared _instance As frmJSNenDSEL

    ''' <summary>
    ''' Builds a new dialog only when none exists yet or the previous one is disposed, so callers
    ''' never receive a disposed form.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmJSNenDSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _
                _instance = New frmJSNenDSEL
            Return _instance
        End Get
    End Property

	
	''' <summary>
	''' Shared handler for the four buttons, dispatching on the button's Tag: 0 deletes, 1 cancels,
	''' 2 checks all, 3 clears all.
	''' </summary>
	Private Sub comSenPrn1_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click
        Dim i, j As Integer

        '削除開始
        Select Case CInt(eventSender.Tag)
            Case 0  '削除実行
                i = 0
                ' Index 0 is the hidden designer box, so only 1 to 19 are counted.
                For j = 1 To 19
                    If chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked Then _
                               i = i + 1
                Next j
                ' An empty selection keeps the dialog open. Otherwise closetype becomes 1, and the
                ' removal itself runs in FormClosing, which Me.Close raises.
                If i = 0 Then
                    MessageBox.Show(mdi2020.Instance, "何も選択されていません。削除対象の学年のチェックボックスをクリックして選択してください。", "対象を選択してください")
                    Exit Sub
                    '選ばれているチェックボックスがあれば
                Else
                    '一覧を作成し、終了時に実行する
                    closetype = 1
                    Me.Close()
                End If
            Case 1  'キャンセル
                ' Answering No leaves the dialog open with closetype at 2; Yes closes it without
                ' deleting.
                Select Case MessageBox.Show(mdi2020.Instance, "授業の削除を終わりますか", "授業の削除", _
                       MessageBoxButtons.YesNo)
                    Case System.Windows.Forms.DialogResult.OK, System.Windows.Forms.DialogResult.Yes
                        closetype = 2
                        Me.Close()
                    Case System.Windows.Forms.DialogResult.Cancel, System.Windows.Forms.DialogResult.No
                        closetype = 2
                End Select
            Case 2 '全選択
                ' Only enabled boxes are checked, so a grade without lessons is never selected,
                ' while clear-all unchecks every box.
                For j = 1 To 19
                    If chkSenPrn1(j).Enabled Then _
                               chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked
                Next j
            Case 3 '全解除
                For j = 1 To 19
                    chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next j
	  End Select
		
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Sizes the form in twips divided by 15 (pixels) and enables each grade box only when a lesson
	''' uses that grade.
	''' </summary>
	Private Sub frmJSNenDSEL_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, j, k As Integer
        Dim Wk_Num As Integer

        If Not My.Forms.mdi2020.DesktopBounds.Contains(Me.Location) Then
            Me.CenterToParent()
        End If

        ' chkSenPrn1 is emptied and then filled by CntMake.CheckBoxARM; the code below relies on
        ' it holding indices 0 to 19.
        ReDim chkSenPrn1(-1)
        comSenPrn1 = New System.Windows.Forms.Button() _
            {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3}
        ' Under Mono a button with a DialogResult closes the dialog before its Click handler has asked; the handler closes it itself.
        _comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.None
		
		Me.Width = 6667
        If 15 * Me.Width > 15 * mdi2020.Instance.Width Then
            Me.Width = mdi2020.Instance.Width - 300
        End If
		
        WidthMax = 15 * Me.Width
		
        Call CntMake.CheckBoxARM(chkSenPrn1, 19)
        ' Slot 0 is the designer box, kept hidden; its Width is copied to every visible box.
        chkSenPrn1(0) = _chkSenPrn1_0
        chkSenPrn1(0).Visible = False
		' Width grows by 1600 twips per 20 teachers. With gintTeach = 30, Int(1.5)+1 = 2 gives
		' 3200+1668 = 4868 twips, about 325 pixels, which the minimum below raises to 553 at a
		' font ratio of 1.
		Me.Width = CInt(1 / 15 * ((VB.Int(gintTeach / 20) + 1) * 1600 + 1668))
		Me.Height = CInt(1 / 15 * (5000 + 1600 / GSngSysFntHRatio))
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
        End If
		' ページ番号を初期値(1ページ目)に設定
        PageMax = 1
        PagePer = 20
		
        WidthMax = 15 * Me.Width


		PageNow = 1 '初期値
		For k = 1 To 19
            ' Ten boxes fill each column. k = 1 sits at top 750 twips (50 px) and left 700 twips,
            ' while k = 11 wraps to the same top in the second column at left 2400 twips (160 px).
            chkSenPrn1(k).Top = CInt(1 / 15 * ((((k - 1) Mod PagePer Mod 10) + 1) * 250 + 500) / GSngSysFntHRatio)
            chkSenPrn1(k).Left = CInt(1 / 15 * ((VB.Int(((k - 1) Mod PagePer) / 10) + 1) * 1700 - 1000) / GSngSysFntHRatio)
            chkSenPrn1(k).Text = Trim(gstrNEN(k))
            chkSenPrn1(k).Visible = True
            chkSenPrn1(k).Enabled = False
            chkSenPrn1(k).TabIndex = k
            chkSenPrn1(k).Height = CInt(200 / 15 / GSngSysFntHRatio)
            chkSenPrn1(k).Width = chkSenPrn1(0).Width
            ' Under Option Strict Off, FLG 1 or 0 converts to Checked or Unchecked.
            chkSenPrn1(k).CheckState = intSenNen(k).FLG
		Next 

        ' A plain lesson enables the grade of its class in CRLT(0). The class number must lie in 1
        ' to gintClass, and the grade is matched by trimmed strZoku1 against gstrNEN.
        For j = 1 To gintJyugyo
            If JUGYO(j).CRLT(0).intC > 0 Then
                Wk_Num = JUGYO(j).CRLT(0).intC
                If Wk_Num > 0 And Wk_Num <= gintClass Then
                    For k = 1 To 19
                        If Trim(Class_Renamed(Wk_Num).strZoku1) = Trim(gstrNEN(k)) Then
                            chkSenPrn1(k).Enabled = True
                            Exit For
                        End If
                    Next
                End If
            End If
        Next

        ' Each elective contributes every class from CRLT(1) up to CRLT(intCRLTMAX).
        For i = 1 To gintSJyugyo
            If Sentaku(i).intCRLTMAX > 0 Then
                For j = 1 To Sentaku(i).intCRLTMAX
                    If Sentaku(i).CRLT(j).intC > 0 Then
                        Wk_Num = Sentaku(i).CRLT(j).intC
                        If Wk_Num > 0 And Wk_Num <= gintClass Then
                            For k = 1 To 19
                                If Trim(Class_Renamed(Wk_Num).strZoku1) = Trim(gstrNEN(k)) Then
                                    chkSenPrn1(k).Enabled = True
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next

        ' k stays 1 only when no box was enabled; the form then closes before the boxes are added
        ' to Controls.
        k = 1
        For i = 1 To 19
            If chkSenPrn1(i).Enabled = True Then k = 0
        Next i
        If k = 1 Then
            MessageBox.Show(mdi2020.Instance, _
            "削除の対象とできる学年の指定が見つかりません。クラスの学年指定を行ってください", "学年指定のエラー", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
            Exit Sub
        End If



		Me.Controls.AddRange(chkSenPrn1)
    End Sub
	
	Private Sub frmJSNenDSEL_FormClosing(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i, j, k, m As Integer
        Dim cnt As Integer
        Dim Wk_Num As Integer


        '開始
        k = 1
        ' With no usable grade, the main window is re-enabled here as well.
        For j = 1 To 19
            If chkSenPrn1(j).Enabled Then k = 0  '表示できる学年が無いときは終わり
        Next j
        If k = 1 Then
            mdi2020.Instance.Enabled = True
        End If

        '削除するクラスを「intSenNen」に入力
        i = 0
        ' Check states are saved for every close reason, including cancel, so the next Load of
        ' this instance shows them again.
        For j = 1 To 19
            If chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked Then
                intSenNen(j).FLG = 1
                i = i + 1
            Else
                intSenNen(j).FLG = 0
            End If
        Next j

        If closetype = 2 Then
            mdi2020.Instance.Enabled = True
        Else

            ' Setting Cancel keeps the dialog open so the user can still choose.
            If i = 0 Then
                MessageBox.Show(mdi2020.Instance, "何も選択されていません。対象のチェックボックスをクリックして選択してください。", "対象を選択してください")
                eventArgs.Cancel = True
                Exit Sub
            End If


            ' The ItteModosi counters are advanced, and sItteJ(0) and sItteS(0) run, before any
            ' entry is removed, while JUGYO and Sentaku still hold their earlier contents.
            ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
            ItteModosi.ItteCount = ItteModosi.ItteCount + 1

            gintUpdateFlg = 1

            ItteModosi.sItteJ(0)
            ItteModosi.sItteS(0)

            'クラスに入っている学年で削除する学年名があれば削除する
            For j = gintJyugyo To 1 Step -1
                ' Walking j downward means the shift only moves entries already checked, so none
                ' is skipped. For example, with 5 lessons and j = 3 matching, the count becomes 4,
                ' and 4 and 5 are cloned into 3 and 4.
                If JUGYO(j).CRLT(0).intC > 0 Then
                    Wk_Num = JUGYO(j).CRLT(0).intC
                    If (Wk_Num > 0) And (Wk_Num <= gintClass) Then
                        For k = 1 To 19
                            If (Trim(Class_Renamed(Wk_Num).strZoku1) = Trim(gstrNEN(k))) And (chkSenPrn1(k).CheckState = System.Windows.Forms.CheckState.Checked) Then
                                gintJyugyo = gintJyugyo - 1
                                For m = j To gintJyugyo
                                    JUGYO(m) = tJYUGYOClones(JUGYO(m + 1))
                                Next m
                                Exit For
                            End If
                        Next k
                    End If
                End If
            Next
            '授業数を１づつ詰める
            For j = 1 To gintJyugyo
                ' intNum is rewritten so each lesson's number equals its new position.
                JUGYO(j).intNum = j
            Next

            '選択授業を整理する
            For i = gintSJyugyo To 1 Step -1
                If Sentaku(i).intCRLTMAX > 0 Then
                    cnt = Sentaku(i).intCRLTMAX
                    ' CRLT entries are removed the same way, from the top down, with cnt tracking
                    ' the new count.
                    For j = Sentaku(i).intCRLTMAX To 1 Step -1
                        If Sentaku(i).CRLT(j).intC > 0 Then
                            Wk_Num = Sentaku(i).CRLT(j).intC
                            If (Wk_Num > 0) And (Wk_Num <= gintClass) Then
                                For k = 1 To 19
                                    If (Trim(Class_Renamed(Wk_Num).strZoku1) = Trim(gstrNEN(k))) And (chkSenPrn1(k).CheckState = System.Windows.Forms.CheckState.Checked) Then
                                        cnt = cnt - 1
                                        ' Zeroing the class matters when j is the last entry,
                                        ' because the shift loop then does not run and nothing
                                        ' overwrites it.
                                        Sentaku(i).CRLT(j).intC = 0
                                        For m = j To cnt
                                            Sentaku(i).CRLT(m) = Sentaku(i).CRLT(m + 1).Clones()
                                        Next m
                                        Exit For
                                    End If
                                Next k
                            End If
                        End If
                    Next j
                    Sentaku(i).intCRLTMAX = cnt
                    If Sentaku(i).intCRLTMAX = 0 Then
                        gintSJyugyo = gintSJyugyo - 1
                        ' An elective left with no classes is dropped. Resetting it to Sentaku(0)
                        ' first means that, when it is the last entry, the freed slot holds a copy
                        ' of Sentaku(0).
                        Sentaku(i) = Sentaku(0).Clones()
                        For m = i To gintSJyugyo
                            Sentaku(m) = Sentaku(m + 1).Clones()
                        Next m
                    End If
                End If
            Next i
            '選択授業番号を１づつ詰める
            For i = 1 To gintSJyugyo
                Sentaku(i).intNum = i
            Next

            ' These are called only after both lists are compacted and renumbered.
            Call sJSSETALL(False)    ' データを初期化する
            Call sfrmPaintALL()     ' 一覧を描き直す
        End If

        mdi2020.Instance.Enabled = True
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmJSNenDSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Every element of chkSenPrn1 is disposed here, which also covers the early close in Load,
        ' where the array never reached Controls.
        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
    End Sub

End Class
