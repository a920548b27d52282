Option Strict Off
Option Explicit On
Public Class FrmSelectCT
    Inherits System.Windows.Forms.Form
    Friend MaximumCheckboxes As Integer
    Friend chkSenPrn3() As System.Windows.Forms.CheckBox
    Friend TargetType As Integer
    Dim LowPer As Integer
    ''' <summary>
    ''' One-based number of the page of checkboxes now shown; LoadingC and LoadingT reset it to 1,
    ''' and the page-switch handler advances it.
    ''' </summary>
    Dim PageNow As Integer
    ''' <summary>
    ''' PagePer and PageMax are read by the page-switch handler, but this class never assigns them
    ''' itself; their values are whatever the DialogDesigner calls leave in them.
    ''' </summary>
    Dim PagePer As Integer
    Dim PageMax As Integer
    Dim WidthMax As Integer
    Dim PageLow As Integer

    Friend targetC() As tblClass
    Friend targetT() As tblTeach
    ''' <summary>
    ''' Closes the form; any `_flag` values already set by the checkbox handlers stay in the shared
    ''' arrays.
    ''' </summary>
    Private Sub _comSenPrn3_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _comSenPrn3_0.Click
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' 表示頁切替：今の頁のチェックボックスを隠して次の頁を出す。最後の頁の次は 1 頁に戻る。
    ''' </summary>
    Private Sub _comSenPrn3_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _comSenPrn3_4.Click
        Dim i As Integer
        Dim cnt As Integer = chkSenPrn3.Length - 1
        ' Index 0 is never paged. Example: PagePer 20, PageNow 2, 45 slots (cnt 44) hides 21..40;
        ' page 3 then shows 41..44, since Math.Min clips at cnt.
        For i = (PageNow - 1) * PagePer + 1 To Math.Min(PageNow * PagePer, cnt)
            chkSenPrn3(i).Visible = False
        Next i
        PageNow = PageNow + 1
        ' Wraps around. With PageMax 3, the step from page 3 to 4 returns to page 1.
        If PageMax < PageNow Then PageNow = 1
        For i = (PageNow - 1) * PagePer + 1 To Math.Min(PageNow * PagePer, cnt)
            chkSenPrn3(i).Visible = True
        Next i
    End Sub


    ''' <summary>
    ''' One handler serves the three font-size radio buttons, and each button's name maps to the
    ''' ratio 7, 10 or 13.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged

        Dim Index As Integer

        '２重CheckedChange対策
        If sender.Checked = True Then
            Select Case sender.Name
                Case "_Option4_7"
                    Index = 7
                Case "_Option4_10"
                    Index = 10
                Case "_Option4_13"
                    Index = 13
            End Select

            ' Type 1 stores the ratio under "FontRatioC" and rebuilds with LoadingC. Type 2 uses
            ' "FontRatioT" and LoadingT. The reload reads the saved value back and sets the
            ' already checked button again, which raises no second event.
            If TargetType = 1 Then
                basFileN.gintFontRatioC = Index
                SaveSetting(gconstCyviBexRegName, "SIZE", "FontRatioC", CStr(basFileN.gintFontRatioC)) '印刷設定保存関数
                Call LoadingC()
            ElseIf TargetType = 2 Then
                basFileN.gintFontRatioT = Index
                SaveSetting(gconstCyviBexRegName, "SIZE", "FontRatioT", CStr(basFileN.gintFontRatioT)) '印刷設定保存関数
                Call LoadingT()
            End If
        End If

        Me.Refresh()
    End Sub

    Private Sub FrmSelectCT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Each type first sizes the checkbox array from its own maximum, and then fills and lays
        ' it out. The whole array is added to the form only afterwards.
        If TargetType = 1 Then
            Call CntMake.CheckBoxARM(chkSenPrn3, filedefine.gintCMAX)
            Call LoadingC()
        ElseIf TargetType = 2 Then
            Call CntMake.CheckBoxARM(chkSenPrn3, filedefine.gintTMAX)
            Call LoadingT()
        End If

        Me.Controls.AddRange(chkSenPrn3)

    End Sub

    Public Overridable Sub LoadingC()

        ' Preserve keeps existing entries, so their `_flag` selections survive a reload. Only
        ' `_order`, iCNT and iNum are reset, for indices 0 to gintCMAX.
        ReDim Preserve basFileN.GtprnSelectClass(filedefine.gintCMAX + 1)
        ' Slot 0 is always the designer-placed checkbox.
        Me.chkSenPrn3(0) = _chkSenPrn3_0
        Dim i As Integer
        Dim j As Integer

        ' Layout is resumed on both the success and failure paths. Any exception, for example a
        ' non-numeric saved ratio failing CShort, is swallowed and the form stays as far as it
        ' got.
        Me.SuspendLayout()
        Try
            basFileN.gintFontRatioC = CShort(GetSetting(gconstCyviBexRegName, "SIZE", "FontRatioC", CStr(10))) '保存した印刷設定読込み関数
            ' Ratio 7 gives 26, ratio 10 (the default) gives 20, and ratio 13 gives 14.
            LowPer = 20 + 2 * (10 - basFileN.gintFontRatioC)

            For i = 0 To filedefine.gintCMAX
                basFileN.GtprnSelectClass(i)._order = i
                basFileN.GtprnSelectClass(i).iCNT = 0
                basFileN.GtprnSelectClass(i).iNum = 0
            Next i
            j = 0

            Dim fontRate As Integer = basFileN.gintFontRatioC
            Select Case fontRate
                Case 7 : _Option4_7.Checked = True
                Case 10 : _Option4_10.Checked = True
                Case 13 : _Option4_13.Checked = True
            End Select

            PageNow = 1
            ' The checkbox layout is wrapped in an unstarted Task, so it runs only if DialogDesign
            ' starts or runs that Task.
            Call DialogDesigner.DialogDesign(Me, 554, 500, 1400, 1200, chkSenPrn3, _comSenPrn3_4, basFileN.gintFontRatioC, filedefine.gintCMAX, New Task(Sub() DialogDesigner.CDialogCheckBoxD(500, 1200, chkSenPrn3, basFileN.GtprnSelectClass, basFileN.gintFontRatioC, PageLow, LowPer, PagePer, PageMax, WidthMax, 1, AddressOf chkSenPrn3C_CheckStateChanged, Nothing, Nothing, Nothing)), PageLow, LowPer, PagePer, PageMax, WidthMax, PageNow, True)
            Me.ResumeLayout(True)

        Catch ex As Exception
            Me.ResumeLayout(True)
            Return
        End Try


    End Sub

    Private Sub chkSenPrn3C_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Tag must hold the checkbox's index, which is shared by chkSenPrn3 and GtprnSelectClass.
        ' It is read late-bound under Option Strict Off.
        Dim intIndex As Integer = eventSender.Tag
        ' Checked stores 1. Unchecked and Indeterminate both store 0.
        If (Me.chkSenPrn3(intIndex).CheckState = System.Windows.Forms.CheckState.Checked) Then
            basFileN.GtprnSelectClass(intIndex)._flag = 1
        Else
            basFileN.GtprnSelectClass(intIndex)._flag = 0
        End If
    End Sub

    ''' <summary>
    ''' Same as the class handler, but it writes GtprnSelectTeach. LoadingT wires this one to the
    ''' checkboxes.
    ''' </summary>
    Private Sub chkSenPrn3T_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim intIndex As Integer = eventSender.Tag
        If (Me.chkSenPrn3(intIndex).CheckState = System.Windows.Forms.CheckState.Checked) Then
            basFileN.GtprnSelectTeach(intIndex)._flag = 1
        Else
            basFileN.GtprnSelectTeach(intIndex)._flag = 0
        End If
    End Sub

    Public Overridable Sub LoadingT()

        ' Mirrors LoadingC for type 2, using gintTMAX, GtprnSelectTeach, the "FontRatioT" setting
        ' and TDialogCheckBoxD.
        ReDim Preserve basFileN.GtprnSelectTeach(filedefine.gintTMAX + 1)
        Me.chkSenPrn3(0) = _chkSenPrn3_0
        Dim i As Integer
        Dim j As Integer

        Me.SuspendLayout()
        Try
            basFileN.gintFontRatioT = CShort(GetSetting(gconstCyviBexRegName, "SIZE", "FontRatioT", CStr(10))) '保存した印刷設定読込み関数
            LowPer = 20 + 2 * (10 - basFileN.gintFontRatioT)

            For i = 0 To filedefine.gintTMAX
                basFileN.GtprnSelectTeach(i)._order = i
                basFileN.GtprnSelectTeach(i).iCNT = 0
                basFileN.GtprnSelectTeach(i).iNum = 0
            Next i
            j = 0

            Dim fontRate As Integer = basFileN.gintFontRatioT
            Select Case fontRate
                Case 7 : _Option4_7.Checked = True
                Case 10 : _Option4_10.Checked = True
                Case 13 : _Option4_13.Checked = True
            End Select

            PageNow = 1
            Call DialogDesigner.DialogDesign(Me, 554, 500, 1400, 1200, chkSenPrn3, _comSenPrn3_4, basFileN.gintFontRatioT, filedefine.gintTMAX, New Task(Sub() DialogDesigner.TDialogCheckBoxD(500, 1200, chkSenPrn3, basFileN.GtprnSelectTeach, basFileN.gintFontRatioT, PageLow, LowPer, PagePer, PageMax, WidthMax, 1, AddressOf chkSenPrn3T_CheckStateChanged, Nothing, Nothing, Nothing, Nothing)), PageLow, LowPer, PagePer, PageMax, WidthMax, PageNow, True)
            Me.ResumeLayout(True)

        Catch ex As Exception
            Me.ResumeLayout(True)
            Return
        End Try


    End Sub

End Class
