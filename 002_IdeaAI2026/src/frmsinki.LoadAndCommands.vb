Option Strict Off
Option Explicit On

Partial Public Class frmsinki

    '' シングルトン
    Public Shared ReadOnly Property Instance As frmsinki
        Get
            ' 閉じたフォームは破棄されるので、次に使うときは作り直す。
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmsinki
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' 今の設定（曜日・時限の名前と数、基本の禁制 gintKihon、学校の区分、昼休み、名前）を画面に入れる。
    ''' sinkiMODE 0 = 新規、1 = 基本設定の変更、2 = 試験時間割。
    ''' </summary>
    Private Sub frmsinki_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Dim i As Integer
        ' While sFin is False, the CheckObi and Check1 handlers return at once and Text4_Leave
        ' writes nothing back. This keeps the loading code below from setting off those handlers.
        sFin = False
        itteBAK = ItteModosi.gintItteFLG
        ' modeFLG is 1 while the form is open. The finish button sets it to 0 and cancel sets it
        ' to 7 just before Close, so the close path can tell the two apart.
        modeFLG = 1
        ' Any sinkiMODE other than 0 or 1 gets the exam title.
        Select Case Define.sinkiMODE
            Case 0 : Me.Text = "新規時間割"
            Case 1 : Me.Text = "基本設定の変更"
            Case Else : Me.Text = "試験時間割の基本設定"
        End Select

        ' Counts out of range fall back to 5 days and 6 periods. For example, gintDay = 0 or
        ' gintDay = 13 both give nDay = 5.
        Dim nDay As Integer = If(Define.gintDay > 0 AndAlso Define.gintDay <= 12, Define.gintDay, 5)
        Dim nHour As Integer = If(Define.gintHour > 0 AndAlso Define.gintHour <= 16, Define.gintHour, 6)
        For i = 1 To 12
            ' All twelve slots are filled even when fewer days are in use, so raising the count
            ' later finds names ready. A blank or missing Define name falls back to the saved
            ' value, then to gstrYOUBI(i Mod 7): i = 7 reads index 0 and i = 8 reads index 1
            ' again.
            If Define.gstrDay IsNot Nothing AndAlso i <= UBound(Define.gstrDay) AndAlso Trim(Define.gstrDay(i)) <> "" Then
                pstrDay(i) = Define.gstrDay(i)
            Else
                pstrDay(i) = GetSetting("ideaAI2026T", "USER", "YOUBI" & String.Format("{0:00}", i), gstrYOUBI(i Mod 7))
            End If
        Next
        For i = 1 To 16
            If Define.gstrHour IsNot Nothing AndAlso i <= UBound(Define.gstrHour) AndAlso Trim(Define.gstrHour(i)) <> "" Then
                pstrHour(i) = Define.gstrHour(i)
            Else
                ' A period with no name and no saved value is named by its own number, such as
                ' "3".
                pstrHour(i) = GetSetting("ideaAI2026T", "USER", "JIGEN" & String.Format("{0:00}", i), CStr(i))
            End If
        Next
        ' Cloning gives the form its own array of Integer values, so edits to pintKihon here leave
        ' Define.gintKihon untouched.
        pintKihon.iNM = CType(Define.gintKihon.iNM.Clone, Integer(,))

        _Text1_Gakkoumei.Text = If(Trim(Define.gstrGName) <> "", Define.gstrGName, GetSetting("ideaAI2026T", "USER", "CNAME", ""))
        _Text1_Jikanwarimei.Text = If(Trim(Define.gstrJName) <> "", Define.gstrJName, GetSetting("ideaAI2026T", "USER", "JNAME", ""))
        ' For the school kinds the saved value wins and Define.gintGakkoAR is only the default,
        ' the opposite of the names above. Val of non-numeric text gives 0, which is Unchecked.
        _Check1_1.CheckState = CInt(Val(GetSetting("ideaAI2026T", "USER", "SYOU", Define.gintGakkoAR(1))))
        _Check1_2.CheckState = CInt(Val(GetSetting("ideaAI2026T", "USER", "TYUU", Define.gintGakkoAR(2))))
        _Check1_3.CheckState = CInt(Val(GetSetting("ideaAI2026T", "USER", "KOUK", Define.gintGakkoAR(3))))
        _Check1_4.CheckState = CInt(Val(GetSetting("ideaAI2026T", "USER", "TANK", Define.gintGakkoAR(4))))
        _Check1_5.CheckState = CInt(Val(GetSetting("ideaAI2026T", "USER", "DAIG", Define.gintGakkoAR(5))))
        ' Any other value leaves the option buttons as they were.
        Select Case Define.gintHiruyasumi
            Case 2 : _Option1_2.Checked = True
            Case 3 : _Option1_3.Checked = True
            Case 4 : _Option1_4.Checked = True
            Case 5 : _Option1_5.Checked = True
            Case 8 : _Option1_8.Checked = True
        End Select
        ' A negative gintOBIFLG shows as unchecked, matching the sign rule in
        ' CheckObi_CheckStateChanged.
        CheckObi.CheckState = If(gintOBIFLG > 0, CheckState.Checked, CheckState.Unchecked)
        ' The box is hidden only in mode 1.
        CheckB_KeepSenseiKinsei.Visible = (Define.sinkiMODE <> 1)
        CheckB_KeepSenseiKinsei.Checked = (GetSetting("zenbeTo", "SHIKEN", "SenseiKinsei", "0") = "1")
        Picture3.Visible = False

        ' 日数・時限数の欄の確定処理で、足りない曜日・時限の名前と禁制表を埋めて全部を描く。
        _Text2_0.Text = CStr(nDay)
        _Text2_1.Text = CStr(nHour)
        Text2_Leave(_Text2_0, New System.EventArgs())
        Text2_Leave(_Text2_1, New System.EventArgs())
        ' From here on the change handlers respond to the user.
        sFin = True
    End Sub

    ''' <summary>終了(0)：確認なしで設定を有効にして閉じる。ヘルプ(1)。キャンセル(2)：設定を捨てて閉じる。</summary>
    Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click, _Command1_2.Click
        Dim Index As Integer = CInt(Val(eventSender.Tag))
        If eventSender Is _Command1_0 Then Index = 0
        If eventSender Is _Command1_1 Then Index = 1
        If eventSender Is _Command1_2 Then Index = 2
        Select Case Index
            Case 0
                ' 入力中の欄を先に確定させる。
                Me.ActiveControl = Nothing
                modeFLG = 0
                Me.Close()
            Case 1
                gstrGuideMES(1) = "学校名と時間割名、学校の区分、日数と時限数を指定します。" & vbCr & vbCr &
                                  "授業時間の設定の表をクリックすると、その時間を授業不可（または可）にします。" & vbCr & vbCr &
                                  "[曜日と時限の設定変更]で曜日・時限の名前を変えられます。[終了]で設定を有効にします"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
            Case 2
                modeFLG = 7
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' 曜日と時限の名前の編集。0 で開く、1 で名前を取り込んで閉じる、2 で取り込まずに閉じる。
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _Command2_0.Click, _Command2_1.Click, _Command2_2.Click
        Dim i As Integer
        Dim Index As Integer = 0
        If eventSender Is _Command2_1 Then Index = 1
        If eventSender Is _Command2_2 Then Index = 2
        ' Val gives 0 for text like "abc". Out-of-range counts such as 0 or 13 fall back to
        ' Define.gintDay and Define.gintHour, not to the values typed in the boxes.
        Dim nDay As Integer = CInt(Val(_Text2_0.Text))
        Dim nHour As Integer = CInt(Val(_Text2_1.Text))
        If nDay < 1 Or nDay > 12 Then nDay = Define.gintDay
        If nHour < 1 Or nHour > 16 Then nHour = Define.gintHour
        Select Case Index
            Case 0
                ' Columns are added only once, and later openings reuse them.
                If GridYoubi.ColumnCount = 0 Then GridYoubi.Columns.Add("Youbi", "曜日")
                If GridJigen.ColumnCount = 0 Then GridJigen.Columns.Add("Jigen", "時限")
                ' Rows are rebuilt from pstrDay and pstrHour each time, so any earlier edits that
                ' were not taken in are dropped.
                GridYoubi.Rows.Clear()
                For i = 1 To nDay
                    GridYoubi.Rows.Add(pstrDay(i))
                Next
                GridJigen.Rows.Clear()
                For i = 1 To nHour
                    GridJigen.Rows.Add(pstrHour(i))
                Next
                Text3.Visible = False
                Text4.Visible = False
                ' The frames stay disabled while Picture3 is on top, so the counts and the table
                ' cannot change in the middle of an edit.
                Frame2.Enabled = False
                Frame3.Enabled = False
                Picture3.Visible = True
                Picture3.BringToFront()
                GridYoubi.Focus()
            Case 1, 2
                If Index = 1 Then
                    ' A cell still being typed in Text3 or Text4 is written into the grid at
                    ' ActivRow before the names are read.
                    If Text3.Visible Then GridYoubi.Item(0, ActivRow).Value = Text3.Text
                    If Text4.Visible Then GridJigen.Item(0, ActivRow).Value = Text4.Text
                    ' Grid rows start at 0 and slots start at 1, so row i-1 goes to slot i.
                    ' Math.Min stops the loop at the shorter of the two. An empty cell becomes an
                    ' empty name, because CStr(Nothing) is "".
                    For i = 1 To Math.Min(nDay, GridYoubi.RowCount)
                        pstrDay(i) = Trim(CStr(GridYoubi.Item(0, i - 1).Value))
                    Next
                    For i = 1 To Math.Min(nHour, GridJigen.RowCount)
                        pstrHour(i) = Trim(CStr(GridJigen.Item(0, i - 1).Value))
                    Next
                End If
                Text3.Visible = False
                Text4.Visible = False
                Picture3.Visible = False
                Frame2.Enabled = True
                Frame3.Enabled = True
                ' Both closing buttons repaint every picture. After a cancel this shows the
                ' unchanged names again.
                PicY_Paint(PicY)
                PicJ_Paint(PicJ)
                PicYoubi_Paint(PicYoubi)
                PicJigen_Paint(PicJigen)
                Picture1_Paint(Picture1)
        End Select
    End Sub

    ''' <summary>帯（スライド・テープ）時間割。gintOBIFLG は正なら使う、負なら使わない（絶対値は残す）。</summary>
    Private Sub CheckObi_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CheckObi.CheckStateChanged
        If sFin = False Then Exit Sub
        ' 初めて使うときの帯の数は、閉じるときと同じく一日の時限数 - 1。
        If gintOBIFLG = 0 AndAlso gintHour > 0 Then gintOBIFLG = gintHour - 1
        If CheckObi.CheckState = CheckState.Checked Then
            ' Only the sign changes, so the count survives toggling. For example, 5 becomes -5
            ' when unchecked and 5 again when checked.
            gintOBIFLG = Math.Abs(gintOBIFLG)
        Else
            gintOBIFLG = -Math.Abs(gintOBIFLG)
        End If
        SaveSetting("ideaAI2026T", "OPTION", "OBIFLG", CStr(gintOBIFLG))
        Picture1_Paint(Picture1)
    End Sub

    ''' <summary>
    ''' 学校の区分。値は閉じるときに保存される。区分がひとつもないと学校区分が決まらないので、
    ''' 最後のひとつは外せない。
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged, _Check1_4.CheckStateChanged, _Check1_5.CheckStateChanged
        ' This skips the restores made in Load.
        If sFin = False Then Exit Sub
        Dim chk As CheckBox = CType(eventSender, CheckBox)
        ' Indeterminate does not count as checked. When the box turned off was the last one
        ' checked, setting it back raises this event again; that time chk is Checked, so the
        ' handler stops there.
        If chk.CheckState = CheckState.Unchecked AndAlso
           _Check1_1.CheckState <> CheckState.Checked AndAlso _Check1_2.CheckState <> CheckState.Checked AndAlso
           _Check1_3.CheckState <> CheckState.Checked AndAlso _Check1_4.CheckState <> CheckState.Checked AndAlso
           _Check1_5.CheckState <> CheckState.Checked Then
            chk.CheckState = CheckState.Checked
        End If
    End Sub
End Class
