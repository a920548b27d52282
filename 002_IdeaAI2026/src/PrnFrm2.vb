' Lets the user pick which classes to print and in what order, with one check box and one rank
' text box per class, paged across the form. The selection lives in prin.gintPrnOptClass, where
' FLG marks a chosen class and iJUN is its rank, and prin.gintPrnTjunMax is the highest rank
' handed out. Load reads each class's saved rank, keeps only an unbroken run from rank 1, and
' wires the per-class events. Checking, unchecking and typing a rank all renumber the other ranks
' so they stay 1..max with no gaps. Closing either returns to a settings form or saves the ranks,
' builds the rank-ordered list prin.WKintPrnOptClass and starts printing.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Management

Partial Public Class PrnFrm2
#Region "Windows Form デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'このコールは Windows フォーム デザイナで必須です。
        InitializeComponent()
    End Sub
    Public chkSenPrn2() As System.Windows.Forms.CheckBox
    Public comSenPrn2() As System.Windows.Forms.Button
    Public txtSenPrin() As REMOVEcrlfTextBox

#End Region

    ''' <summary>
    ''' How the form closes: 2 returns to a settings form without saving, 1 saves and prints, 5
    ''' saves and returns to a settings form. It is reset to 2 at load, so closing from the title
    ''' bar also counts as 2.
    ''' </summary>
    Private closetype As Integer = 2

    Private WidthMax As Integer
    Private PageNow As Integer
    Private PageLow As Integer
    Private PageMax As Integer
    Private PagePer As Integer
    Private classRes As Integer
    Private tCount As Integer


    Private Shared _instance As PrnFrm2

    ''' <summary>
    ''' Set to 1 when a check could not be given a rank because no rank was free, and cleared after
    ''' the next successful rank or after select-all.
    ''' </summary>
    Private prnError As Integer
    ''' <summary>
    ''' True only while select-all runs, so a failed rank does not pop up the message and uncheck
    ''' everything mid-loop.
    ''' </summary>
    Private allFLG As Boolean

    ''' <summary>
    ''' Builds a new form whenever there is none yet or the last one was disposed, so each caller
    ''' gets one live form.
    ''' </summary>
    Public Shared ReadOnly Property Instance As PrnFrm2
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New PrnFrm2
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Moves class iTD from its stored rank to the rank typed in its box and shifts the ranks
    ''' between them by one. Moving up (ranks A1 B2 C3 D4, D typed as 2) pushes B to 3 and C to 4.
    ''' Moving down (A typed as 3) pulls B to 1 and C to 2. The class itself never matches the range
    ''' tests, so it is set only once at the end, and an equal rank changes nothing.
    ''' </summary>
    Private Sub MoveClassRank(ByVal iTD As Integer)

        Dim i As Integer
        Dim z As Integer
        Dim x As Integer
        If prin.gintPrnOptClass(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            z = Val(txtSenPrin(iTD).Text)
            x = prin.gintPrnOptClass(iTD).iJUN
            For i = 1 To Define.gintClass
                If prin.gintPrnOptClass(i).FLG = 1 Then
                    If prin.gintPrnOptClass(i).iJUN >= z And prin.gintPrnOptClass(i).iJUN < x Then
                        prin.gintPrnOptClass(i).iJUN = prin.gintPrnOptClass(i).iJUN + 1
                        txtSenPrin(i).Text = CStr(prin.gintPrnOptClass(i).iJUN)
                    End If
                End If
            Next
            prin.gintPrnOptClass(iTD).iJUN = z
        ElseIf prin.gintPrnOptClass(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            x = prin.gintPrnOptClass(iTD).iJUN
            z = Val(txtSenPrin(iTD).Text)
            For i = 1 To Define.gintClass
                If prin.gintPrnOptClass(i).FLG = 1 Then
                    If prin.gintPrnOptClass(i).iJUN > x And prin.gintPrnOptClass(i).iJUN <= z Then
                        prin.gintPrnOptClass(i).iJUN = prin.gintPrnOptClass(i).iJUN - 1
                        txtSenPrin(i).Text = CStr(prin.gintPrnOptClass(i).iJUN)
                    End If
                End If
            Next
            prin.gintPrnOptClass(iTD).iJUN = z
        End If

    End Sub

    ''' <summary>
    ''' Unchecks class iTD, clears its rank and closes the gap by lowering every higher rank by one.
    ''' It then sets gintPrnTjunMax to the largest rank left. Example: A1 B2 C3 with B dropped gives
    ''' C2 and max 2. A class with no rank shifts nothing but still recomputes the max.
    ''' </summary>
    Private Sub DropClassRank(ByVal iTD As Integer)

        Dim i As Integer
        Dim y As Integer
        Dim tmpJUN As Integer

        tmpJUN = prin.gintPrnOptClass(iTD).iJUN
        prin.gintPrnOptClass(iTD).iJUN = 0
        prin.gintPrnOptClass(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""

        y = 0

        On Error Resume Next

        For i = 1 To Define.gintClass
            If tmpJUN > 0 And tmpJUN < prin.gintPrnOptClass(i).iJUN Then
                If prin.gintPrnOptClass(i).iJUN > 0 Then
                    prin.gintPrnOptClass(i).iJUN = prin.gintPrnOptClass(i).iJUN - 1
                    txtSenPrin(i).Text = CStr(prin.gintPrnOptClass(i).iJUN)
                End If
            End If
            ' The max is taken after any shift in the same pass, so it ends as the true highest
            ' remaining rank.
            If prin.gintPrnOptClass(i).iJUN > y Then
                y = prin.gintPrnOptClass(i).iJUN
            End If
        Next

        prin.gintPrnTjunMax = y

    End Sub

    ''' <summary>
    ''' Shared handler for every class check box, found through the control's Tag. A new check is
    ''' appended at rank max+1 and an uncheck drops the rank.
    ''' </summary>
    Private Sub chkSenPrn2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim i As Integer

        If chkSenPrn2(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            prin.gintPrnOptClass(Index).FLG = 1
            ' A class that already holds a rank keeps it, which is what happens when PrnFrm2chkbox
            ' sets the boxes from the loaded flags.
            If prin.gintPrnOptClass(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = CStr(prin.gintPrnOptClass(Index).iJUN)
            Else
                ' No free rank is left when the max has reached the class count, which can happen
                ' when ranks have gaps. The user is told once and every box is unchecked, and each
                ' uncheck runs DropClassRank.
                If prin.gintPrnTjunMax >= Define.gintClass Then
                    If prnError = 0 Then
                        If allFLG = False Then
                            MessageBox.Show(mdi2020.Instance, "印刷の番号指定に欠番がありました。再度選択しなおしてください。", "印刷順のエラー", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            For i = 1 To Define.gintClass
                                chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                                prin.gintPrnOptClass(i).FLG = 0
                            Next
                        End If
                        prnError = 1
                    End If
                    Exit Sub
                Else
                    prnError = 0
                    prin.gintPrnTjunMax = prin.gintPrnTjunMax + 1
                    prin.gintPrnOptClass(Index).iJUN = prin.gintPrnTjunMax
                    txtSenPrin(Index).Text = CStr(prin.gintPrnOptClass(Index).iJUN)
                End If
            End If
        Else
            DropClassRank(Index)
        End If

    End Sub

    ''' <summary>
    ''' Checks every enabled class whose strZoku1 matches the chosen item. Each check goes through
    ''' chkSenPrn2_CheckStateChanged, so those classes get the next ranks in index order.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Dim ss As Integer
        Dim ansYN As System.Windows.Forms.DialogResult

        ' Load disables the combo while filling it, so filling it and selecting the placeholder do
        ' not open the prompt.
        If Combo2.Enabled = False Then Exit Sub

        ' Index 1 is the placeholder inserted at load, and indexes 0 and 1 do nothing.
        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            ansYN = MessageBox.Show(mdi2020.Instance, FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", "学年指定", System.Windows.Forms.MessageBoxButtons.OKCancel)

            Select Case ansYN
                Case System.Windows.Forms.DialogResult.OK
                    For ss = 1 To Define.gintClass
                        If chkSenPrn2(ss).Enabled AndAlso Trim(Define.Class_Renamed(ss).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            chkSenPrn2(ss).CheckState = System.Windows.Forms.CheckState.Checked
                            prin.gintPrnOptClass(ss).FLG = 1
                        End If
                    Next
                Case System.Windows.Forms.DialogResult.Cancel
            End Select
        End If

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call MainAndSub.subHELPOpen("html/0508235c.htm")
    End Sub

    ''' <summary>
    ''' Button index comes from Tag: 0 print, 6 close and save, 1 cancel, 2 select all, 3 clear all,
    ''' 4 next page.
    ''' </summary>
    Private Sub comSenPrn2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn2_6.Click, _comSenPrn2_5.Click, _comSenPrn2_4.Click, _comSenPrn2_3.Click, _comSenPrn2_2.Click, _comSenPrn2_1.Click, _comSenPrn2_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim i As Integer
        Dim ch As Integer

        Select Case Index
            ' Both need at least one checked class. Otherwise the form stays open.
            Case 0, 6
                Try
                    For i = 1 To Define.gintClass
                        If chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                            ch = 1
                        End If
                    Next
                    If ch = 0 Then
                        MessageBox.Show(mdi2020.Instance, "何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", "印刷対象を選択してください", System.Windows.Forms.MessageBoxButtons.OK)
                        Exit Sub
                    End If
                Catch ex As Exception

                End Try
                If Index = 0 Then
                    closetype = 1
                Else
                    closetype = 5
                End If
                Me.Close()
            Case 1
                closetype = 2
                Me.Close()
            Case 2
                Try
                    ' Checking in index order gives fresh ranks in turn. If one ran out of ranks,
                    ' everything is cleared, which resets the max to 0 through DropClassRank, and
                    ' checked again so ranks restart from 1 with none missing.
                    allFLG = True
                    For i = 1 To Define.gintClass
                        If chkSenPrn2(i).Enabled = True Then
                            chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
                            prin.gintPrnOptClass(i).FLG = 1
                        End If
                    Next
                    If prnError = 1 Then
                        For i = 1 To Define.gintClass
                            chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                            prin.gintPrnOptClass(i).FLG = 0
                        Next
                        For i = 1 To Define.gintClass
                            If chkSenPrn2(i).Enabled = True Then
                                chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
                                prin.gintPrnOptClass(i).FLG = 1
                            End If
                        Next
                    End If
                    allFLG = False

                    prnError = 0
                Catch ex As Exception

                End Try
            Case 3
                Try
                    For i = 1 To Define.gintClass
                        chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                        prin.gintPrnOptClass(i).FLG = 0
                    Next
                Catch ex As Exception

                End Try
            Case 4

                ' Paging hides the current page's slots, (PageNow-1)*PagePer+1 to PageNow*PagePer,
                ' and shows the next one, stopping at the class count. Example: PagePer 20 and 45
                ' classes puts slots 41..45 on page 3.
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > Define.gintClass Then
                        Exit For
                    End If
                    chkSenPrn2(i).Visible = False
                    txtSenPrin(i).Visible = False

                Next i

                ' After the last page it wraps back to page 1.
                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If

                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > Define.gintClass Then
                        Exit For
                    End If
                    chkSenPrn2(i).Visible = True
                    txtSenPrin(i).Visible = True

                Next i
        End Select
    End Sub
    Private Sub fmdcPrnFrm2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim msg1 As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim wFLG As Integer

        ' Starts the per-class arrays empty. CheckBoxARM and TextBoxARM are given the class count,
        ' and slot 0 then holds the designer control whose width the class controls copy.
        ReDim chkSenPrn2(-1)
        ReDim comSenPrn2(6)
        ReDim txtSenPrin(-1)

        comSenPrn2(0) = _comSenPrn2_0
        comSenPrn2(1) = _comSenPrn2_1
        comSenPrn2(2) = _comSenPrn2_2
        comSenPrn2(3) = _comSenPrn2_3
        comSenPrn2(4) = _comSenPrn2_4
        comSenPrn2(5) = _comSenPrn2_5
        comSenPrn2(6) = _comSenPrn2_6

        prin.gintPrnTjunMax = 0

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrnFrm1))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)

        comSenPrn2(5).Visible = False

        ' Class controls use indexes 1..gintClass, and slot 0 is only the template.
        CntMake.CheckBoxARM(chkSenPrn2, Define.gintClass)
        chkSenPrn2(0) = _chkSenPrn2_0

        CntMake.TextBoxARM(txtSenPrin, Define.gintClass)
        txtSenPrin(0) = _txtSenPrin_0

        tCount = 0
        closetype = 2
        ' Preserve keeps earlier values, so a WK slot that no class claims below keeps whatever
        ' iNum it held before.
        ReDim Preserve prin.gintPrnOptClass(Define.gintClass + 1)
        ReDim Preserve prin.WKintPrnOptClass(Define.gintClass + 1)
        ' Reads each saved rank. A rank above the class count sets msg1 and is cleared, and a rank
        ' already taken by a lower-indexed class is cleared too.
        For i = 1 To Define.gintClass
            prin.gintPrnOptClass(i).iJUN = Define.Class_Renamed(i).intPRTJun
            If prin.gintPrnOptClass(i).iJUN > Define.gintClass Then
                msg1 = True
                prin.gintPrnOptClass(i).iJUN = 0
                prin.gintPrnOptClass(i).FLG = 0
            Else
                If i > 1 Then
                    For j = 1 To i - 1
                        If prin.gintPrnOptClass(i).iJUN = prin.gintPrnOptClass(j).iJUN Then
                            prin.gintPrnOptClass(i).iJUN = 0
                            prin.gintPrnOptClass(i).FLG = 0
                        End If
                    Next j
                End If
            End If
            ' Builds the inverse map rank→class index. Classes with rank 0 all land in slot 0.
            prin.WKintPrnOptClass(prin.gintPrnOptClass(i).iJUN).iNum = i
        Next i

        ' Slot 0's iJUN is reused as a flag meaning a missing rank has been seen.
        prin.WKintPrnOptClass(0).iJUN = 0

        ' Walks ranks 1..n and keeps only the unbroken run from 1. Once a rank has no class, it
        ' and every later rank are cleared. Example: classes ranked 1, 3 and none, with WK slot 2
        ' holding no class, keep only rank 1 and the max becomes 1.
        For i = 1 To Define.gintClass
            If prin.gintPrnBANGO <> 55 Then
                If prin.WKintPrnOptClass(i).iNum = 0 Then
                    prin.WKintPrnOptClass(0).iJUN = 1

                End If
                If prin.WKintPrnOptClass(0).iJUN = 1 Then
                    prin.gintPrnOptClass(prin.WKintPrnOptClass(i).iNum).iJUN = 0
                    prin.gintPrnOptClass(prin.WKintPrnOptClass(i).iNum).FLG = 0
                Else
                    prin.gintPrnTjunMax = i
                End If
            Else
                ' When gintPrnBANGO is 55, a rank whose class fails prin2.fintCMPInHn is set
                ' aside. Otherwise the same gap rule applies.
                wFLG = prin2.fintCMPInHn(Define2.InClass2020(prin.WKintPrnOptClass(i).iNum), Define2.HnClass2020(prin.WKintPrnOptClass(i).iNum))
                If wFLG = 0 Then
                    prin.WKintPrnOptClass(i).iNum = 0
                    prin.gintPrnOptClass(prin.WKintPrnOptClass(i).iNum).iJUN = 0
                    prin.gintPrnOptClass(prin.WKintPrnOptClass(i).iNum).FLG = 0
                Else
                    If prin.WKintPrnOptClass(i).iNum = 0 Then
                        prin.WKintPrnOptClass(0).iJUN = 1

                    End If
                    If prin.WKintPrnOptClass(0).iJUN = 1 Then
                        prin.gintPrnOptClass(prin.WKintPrnOptClass(i).iNum).iJUN = 0
                        prin.gintPrnOptClass(prin.WKintPrnOptClass(i).iNum).FLG = 0
                    Else
                        prin.gintPrnTjunMax = i
                    End If
                End If
            End If
        Next i
        ' When no class kept a saved order (none saved, or all above the count) no rank is kept, as in
        ' PrnFrm1, whatever order a preview left in WK.
        If Not Enumerable.Range(1, Define.gintClass).Any(Function(k) prin.gintPrnOptClass(k).iJUN > 0) Then prin.gintPrnTjunMax = 0

 
        ' Disabling first keeps the SelectedIndexChanged handler from prompting while the list is
        ' built.
        Combo2.Enabled = False
        MainAndSub.sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        Select Case prin.gintPrnBANGO
            Case 2
            Case 5
            Case 8
            Case 42
                Me.Command1.Left = 360
                comSenPrn2(5).Visible = True
        End Select

        Me.Text = prin.gstrPrnCapName
        comSenPrn2(0).Text = prin.gstrComCapName

        PageNow = 1

        ' Events are wired after the ranks are loaded, so the CheckState assignments in
        ' PrnFrm2chkbox go through chkSenPrn2_CheckStateChanged.
        Handlers.ControlCheckStateChanged(chkSenPrn2, AddressOf chkSenPrn2_CheckStateChanged)
        Handlers.ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        Handlers.ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        Handlers.ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)

        ' PagePer, PageMax and WidthMax get no other assignment in this class, so the paging in
        ' button 4 relies on the values set through this call. PrnFrm2chkbox is passed as a Task.
        DialogDesigner.DialogDesign(Me, 554, 300, 500, 500, chkSenPrn2, Me._comSenPrn2_4, 10, Define.gintClass, New Task(AddressOf PrnFrm2chkbox), PageLow, 10, PagePer, PageMax, WidthMax, PageNow, True)

        ' tCount is set to 1 only by PrnFrm2chkbox, when at least one class is eligible.
        If tCount = 0 Then
            If Define.gintClass > 0 Then
                MessageBox.Show(mdi2020.Instance, "印刷対象になる授業を変更されたクラスがありません。振り替えの作業を行ったあとで印刷を行ってください。", "印刷対象がありません", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show(mdi2020.Instance, "クラスが登録されていません。", "印刷対象がありません", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            ' The guide text is shown only the first time, after which MESfmdcPrnFrm2 is set to 1.
            If Define.MESfmdcPrnFrm2 = 0 Then
                Define.gstrGuideMES(1) = "チェックを付けてクラスを指定します。チェックした順番になります。" & vbCr & vbCr & "番号を変更して順番を変えることもできます。「全解除」や「全選択」などまとめての処理も可能です。" & vbCr & vbCr & "「全解除」してから、コンボボックスで対象のみにチェックを付けることもできます"
                Define.gintGuideFLG = 1

                frmAutoReport.Instance.Visible = True
                Define.gintGuideNum = 0
                Define.MESfmdcPrnFrm2 = 1
            End If
        End If

        If tCount = 0 AndAlso Array.TrueForAll(chkSenPrn2, Function(cb As CheckBox)
                                                               Return cb.CheckState = CheckState.Unchecked
                                                           End Function) Then
            If chkSenPrn2.Length > 2 AndAlso chkSenPrn2(1).Enabled Then
                prin.gintPrnTjunMax = 0
                chkSenPrn2(1).CheckState = CheckState.Checked
            End If
        End If

        ' If any saved rank was out of range, everything is unchecked, and each uncheck drops its
        ' rank, so the user starts with no order.
        If msg1 Then
            If Not chkSenPrn2 Is Nothing Then
                For Each k As CheckBox In chkSenPrn2
                    k.CheckState = CheckState.Unchecked
                Next
            End If
        End If

        CntMake.ReduceTextLength(chkSenPrn2, 16)

        ' The dynamic controls are added to the form only after they have all been laid out and
        ' filled.
        Me.Controls.AddRange(chkSenPrn2)
        Me.Controls.AddRange(txtSenPrin)
    End Sub
    ''' <summary>
    ''' Lays out, colors and fills each class's check box and rank box, and decides which classes
    ''' can be chosen.
    ''' </summary>
    Private Sub PrnFrm2chkbox()
        Dim i As Integer

        For i = 1 To Define.gintClass
            If Define.gintCColorFlg = 0 Then
                chkSenPrn2(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn2(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Class_Renamed(i).lngColor)
            End If
            ' Rows run in columns of 10. The values are in twips, and dividing by 15 gives pixels,
            ' which are then scaled by the font ratio. Example: i=13 is row 3, so (3*285+510)/15 =
            ' 91 before scaling.
            chkSenPrn2(i).Top = CInt(1 / 15 * ((((i - 1) Mod 10) Mod PagePer + 1) * 285 + 510) / Define.GSngSysFntHRatio)
            ' Column (i-1 mod PagePer)\10 steps by 1700 twips. For i=13 it gives (2*1700-1000)/15
            ' = 160, while the rank box sits 400 twips further left.
            chkSenPrn2(i).Left = CInt(1 / 15 * ((Int(((i - 1) Mod PagePer) / 10) + 1) * 1700 - 1000) / Define.GSngSysFntHRatio)
            chkSenPrn2(i).Text = Trim(Define.Class_Renamed(i).strName)
            chkSenPrn2(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow

            chkSenPrn2(i).TabIndex = i
            chkSenPrn2(i).Height = 15
            chkSenPrn2(i).Width = chkSenPrn2(0).Width

            ' Names of six or more characters shrink the font by 2 points, and names of nine or
            ' more by another 1.5.
            If Not Len(Trim(Define.Class_Renamed(i).strName)) < 6 Then
                chkSenPrn2(i).Font = FandS.NFontSize(chkSenPrn2(i).Font, chkSenPrn2(i).Font.SizeInPoints - 2)
                If Not Len(Trim(Define.Class_Renamed(i).strName)) < 9 Then
                    chkSenPrn2(i).Font = FandS.NFontSize(chkSenPrn2(i).Font, chkSenPrn2(i).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(i).Top = CInt(1 / 15 * ((((i - 1) Mod PagePer) Mod 10 + 1) * 285 + 500) / Define.GSngSysFntHRatio)
            txtSenPrin(i).Left = CInt(1 / 15 * ((Int(((i - 1) Mod PagePer) / 10) + 1) * 1700 - 1400) / Define.GSngSysFntHRatio)
            txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Height = 13
            txtSenPrin(i).Width = txtSenPrin(0).Width

            ' Only ranks within 1..class count survive and mark the class chosen. Anything else is
            ' cleared.
            If prin.gintPrnOptClass(i).iJUN > 0 And prin.gintPrnOptClass(i).iJUN <= Define.gintClass Then
                txtSenPrin(i).Text = CStr(prin.gintPrnOptClass(i).iJUN)
                prin.gintPrnOptClass(i).FLG = 1
            Else
                prin.gintPrnOptClass(i).iJUN = 0
                prin.gintPrnOptClass(i).FLG = 0
                txtSenPrin(i).Text = ""
            End If

            ' FLG 0 or 1 maps straight to Unchecked or Checked.
            chkSenPrn2(i).CheckState = prin.gintPrnOptClass(i).FLG

            ' When gintPrnBANGO is 55 or 21, a class stays selectable only if fintCMPInHn returns
            ' nonzero. Other classes are disabled and unchecked, and that unchecking drops their
            ' rank.
            If (prin.gintPrnBANGO <> 55 OrElse prin2.fintCMPInHn(Define2.InClass2020(i), Define2.HnClass2020(i)) <> 0) AndAlso (prin.gintPrnBANGO <> 21 OrElse prin2.fintCMPInHn(Define2.InClass2020(i), Define2.HnClass2020(i)) <> 0) Then
                tCount = 1
            Else
                txtSenPrin(i).Enabled = False
                chkSenPrn2(i).Enabled = False
                chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

        Next i

    End Sub

    ''' <summary>
    ''' Acts on closetype. With 2 nothing is saved and the caller's settings form comes back,
    ''' PrnSet2 when the main button's caption is "HTMLへ", otherwise PrnSet or PrnSet1 by
    ''' gintFileflg.
    ''' </summary>
    Private Sub fmdcPrnFrm2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim i As Integer
        Dim j As Integer

        On Error Resume Next

        If closetype = 2 Then
            If comSenPrn2(0).Text <> "HTMLへ" Then
                If prin.gintFileflg = 0 Then
                    PrnSet.Instance.Show()
                Else
                    PrnSet1.Instance.Show()
                End If
            Else
                PrnSet2.Instance.Show()
            End If
        Else

            ' Flags are reread from the boxes, so any flag set without a visible check is
            ' corrected.
            For i = 1 To Define.gintClass
                If chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    prin.gintPrnOptClass(i).FLG = 1
                Else
                    prin.gintPrnOptClass(i).FLG = 0
                End If
            Next i

            ' Writes each class's rank back to intPRTJun, so the next load starts from this order.
            For j = 1 To Define.gintClass
                Define.Class_Renamed(j).intPRTJun = prin.gintPrnOptClass(j).iJUN
            Next j

            ' Rebuilt from empty, so old slots are gone. WK(r) becomes a clone of the class at
            ' rank r with iNum set to its index. Example: class 2 at rank 1 and class 1 at rank 2
            ' give WK(1).iNum=2 and WK(2).iNum=1.
            ReDim prin.WKintPrnOptClass(Define.gintClass + 1)

            For i = 1 To Define.gintClass
                If i <= prin.gintPrnTjunMax Then
                    For j = 1 To Define.gintClass
                        If prin.gintPrnOptClass(j).iJUN = i Then
                            prin.WKintPrnOptClass(i) = prin.gintPrnOptClass(j).Clones
                            prin.WKintPrnOptClass(i).iNum = j
                            Exit For
                        End If
                    Next j
                Else
                    prin.WKintPrnOptClass(i).FLG = 0
                    prin.WKintPrnOptClass(i).iNum = 0
                End If
            Next i
            ' Slot 0 carries the number of ranked classes for the printing code.
            prin.WKintPrnOptClass(0).iNum = prin.gintPrnTjunMax

            Me.Visible = False

            If closetype = 1 Then
                Call prin.CDLinsatu()
            Else
                If comSenPrn2(0).Text <> "HTMLへ" Then
                    If prin.gintFileflg = 0 Then
                        PrnSet.Instance.Show()
                    Else
                        PrnSet1.Instance.Show()
                        ' Lets PrnSet1 finish showing before its Activated handler is called
                        ' directly to refresh it.
                        Application.DoEvents()
                        PrnSet1.Instance.fmdcPrnSettei1_Activated(PrnSet1.Instance, New EventArgs)
                    End If
                Else
                    PrnSet2.Instance.Show()
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Clicking into an empty rank box checks its class, which assigns the next rank. The Static
    ''' flag keeps nested Enter events from running this again.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Static fromInside As Boolean
        If fromInside Then Return
        fromInside = True

        If txtSenPrin(Index).Text = "" Then
            chkSenPrn2(Index).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        ' Cleared so Enter and Esc in the box do not trigger the form's OK and Cancel buttons.
        ' Leave restores them.
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing

        MainAndSub.Text_Sel(txtSenPrin(Index))
        fromInside = False

    End Sub
    ''' <summary>
    ''' Enter commits the typed rank, and Esc first restores the stored rank. Both then move focus
    ''' to the main button and swallow the key.
    ''' </summary>
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)

        If KeyAscii = 13 Then
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn2(0).Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = CStr(prin.gintPrnOptClass(Index).iJUN)
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn2(0).Focus()
        End If
        ' A zeroed key is marked Handled so no character reaches the box.
        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Commits a typed rank. The focus change that follows a KeyPress commit runs this again, which
    ''' changes nothing because the rank already matches.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Static fromOutside As Boolean
        If fromOutside Then Return
        fromOutside = True
        ' Converting wide characters to narrow lets full-width digits parse with Val.
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, vbNarrow, 1041)

        ' Emptying the box unchecks the class, which drops its rank.
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn2(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' Clamps to 1..max, with non-numbers giving 0 and so 1, so MoveClassRank only ever
            ' moves within the ranks already handed out.
            If Val(txtSenPrin(Index).Text) > prin.gintPrnTjunMax Then
                txtSenPrin(Index).Text = CStr(prin.gintPrnTjunMax)
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = "1"
            End If

            Call MoveClassRank(Index)
        End If

        Me.AcceptButton = comSenPrn2(0)
        Me.CancelButton = comSenPrn2(1)
        fromOutside = False

    End Sub

    ''' <summary>
    ''' Disposes the class controls made at load, which the next Instance call will build again.
    ''' </summary>
    Private Sub fmdcPrnFrm2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(chkSenPrn2, Sub(cbox As CheckBox)
                                      cbox.Dispose()
                                  End Sub)
        Array.ForEach(txtSenPrin, Sub(tbox As REMOVEcrlfTextBox)
                                      tbox.Dispose()
                                  End Sub)
        GC.Collect()
    End Sub
End Class
