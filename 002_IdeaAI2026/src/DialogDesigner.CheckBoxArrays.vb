Option Strict Off
Imports System.Windows.Forms

''' <summary>
''' チェックボックス・ラジオボタン配列の配置（クラス・教室・授業・先生）。DialogDesign の Task から呼ばれる。
''' 添字 0 はデザイナのひな形で、その Width を基準にする。項目は列ごとに上から下へ並ぶ。
''' </summary>
Partial Module DialogDesigner

    ''' <summary>
    ''' Builds a 1-based name list for one kind: 1 reads Class_Renamed, 2 Room, 3 Lesson, and any
    ''' other value Teach. Each name is trimmed, and index 0 is left unset, so element i matches
    ''' control i of the arrays placed below.
    ''' </summary>
    Private Function DialogNames(ByVal kind As Integer) As String()
        Dim n As Integer
        Select Case kind
            Case 1 : n = gintClass
            Case 2 : n = gintRoom
            Case 3 : n = gintLesson
            Case Else : n = gintTeach
        End Select
        ' A negative count becomes 0, which gives a one-element array. Callers then see an upper
        ' bound of 0 and place no items.
        If n < 0 Then n = 0
        Dim names(n) As String
        For i As Integer = 1 To n
            Select Case kind
                Case 1 : names(i) = Trim(Class_Renamed(i).strName)
                Case 2 : names(i) = Trim(Room(i).strName)
                Case 3 : names(i) = Trim(Lesson(i).strName)
                Case Else : names(i) = Trim(Teach(i).strName)
            End Select
        Next
        Return names
    End Function

    ''' <summary>項目 i (1..) をページ・列・行に置く。PageNow のページの項目だけ見せる。</summary>
    Private Sub DialogPlace(ByVal cnt As Control, ByVal cnt0 As Control, ByVal i As Integer, ByVal sName As String,
                            LeftOffset As Integer, TopOffset As Integer, FntRatio As Integer,
                            LowPer As Integer, PagePer As Integer, PageNow As Integer)
        ' Both divisors are forced to at least 1, so the Mod and division below never divide by
        ' zero.
        If PagePer <= 0 Then PagePer = 1
        If LowPer <= 0 Then LowPer = 1
        ' The row is the position within the page, modulo LowPer. Rows are spaced 5600/LowPer
        ' twips apart, so a column is always about 5600 twips tall, and the twips are then turned
        ' into pixels. With LowPer 10, PagePer 30 and i 14, the row is 13 Mod 10 = 3, which gives
        ' 1680 twips plus TopOffset.
        cnt.Top = CInt(((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + TopOffset) / 15 / GSngSysFntHRatio)
        ' The column is the position within the page divided by LowPer, and columns are
        ' 36000/LowPer twips apart. CShort(True) is -1, so FntRatio 7 divides by LowPer-1 instead.
        ' For i 14 with LowPer 10 and FntRatio 10, the column is 1 and the result is 3600 twips
        ' plus LeftOffset.
        cnt.Left = CInt((Int(((i - 1) Mod PagePer) / LowPer) * 1800 / (LowPer + CShort(FntRatio = 7)) * 20 + LeftOffset) / 15 / GSngSysFntHRatio)
        ' Only the first 12 characters are shown, but the font shrink below measures the full
        ' name.
        cnt.Text = Trim(Strings.Left(sName, 12))
        ' An item is visible only on page Int((i-1)/PagePer)+1. With PagePer 30, items 1..30 are
        ' on page 1 and item 31 is on page 2.
        cnt.Visible = Int((i - 1) / PagePer) + 1 = PageNow
        cnt.TabIndex = i
        ' The item number is stored in Tag as well as TabIndex, so it travels with the control.
        cnt.Tag = i
        ' The base size is 9 pt scaled by FntRatio/10, so 10 gives 9 pt and 13 gives 11.7 pt.
        cnt.Font = FandS.NFontSize(cnt.Font, 9.0F * FntRatio / 10)
        cnt.Height = CInt(16 * FntRatio / 10 / GSngSysFntHRatio)
        ' Element 0 is the designer template, and its width is the base. Without it, 120 is used.
        Dim w0 As Integer = If(cnt0 Is Nothing, 120, cnt0.Width)
        ' Because CShort(True) is -1, the correction is added rather than subtracted. It is 50/15
        ' for any FntRatio other than 10 and (50+280)/15 = 22 for 13. For example, a width of 120
        ' at FntRatio 13 gives 156 + 22 = 178.
        cnt.Width = CInt(w0 * FntRatio / 10 - (CShort(FntRatio <> 10) * 50 + CShort(FntRatio = 13) * 280) / 15)
        ' 6 文字以上は 2pt、9 文字以上はさらに 1.5pt 小さくする。
        If Len(sName) >= 6 Then
            ' The shrink starts from the size already scaled for FntRatio.
            cnt.Font = FandS.NFontSize(cnt.Font, cnt.Font.SizeInPoints - 2)
            If Len(sName) >= 9 Then
                cnt.Font = FandS.NFontSize(cnt.Font, cnt.Font.SizeInPoints - 1.5)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared body of all eight check box wrappers. It places each box, optionally loads its mark
    ''' from the table, and rewires the change handler. It can also set a numeric order box beside
    ''' each check box, then hides unused trailing boxes.
    ''' </summary>
    Private Sub DialogCheckBoxCore(ByVal kind As Integer, LeftOffset As Integer, TopOffset As Integer,
                                   ByRef chkBArray() As CheckBox, ByVal TargetTBL() As prin.tprnTBL,
                                   FntRatio As Integer, LowPer As Integer, PagePer As Integer, PageNow As Integer,
                                   ChkEvChkSChange As EventHandler,
                                   txtSenPrin As TextBox(), txtEvKeyPress As KeyPressEventHandler,
                                   txtEvLeave As EventHandler, txtEvEnter As EventHandler, needEnter As Boolean)
        ' A missing array does nothing.
        If chkBArray Is Nothing Then Exit Sub
        Dim names() As String = DialogNames(kind)
        ' Only items that have both a name and a control are placed. Extra names get no box, and
        ' extra boxes are hidden by the last loop.
        Dim n As Integer = Math.Min(UBound(names), UBound(chkBArray))
        For i As Integer = 1 To n
            ' An empty slot inside the range is skipped and keeps its current state.
            If chkBArray(i) Is Nothing Then Continue For
            DialogPlace(chkBArray(i), chkBArray(0), i, names(i), LeftOffset, TopOffset, FntRatio, LowPer, PagePer, PageNow)
            ' A mark is loaded only when the table reaches this index. Otherwise the current check
            ' state stays.
            If TargetTBL IsNot Nothing AndAlso i <= UBound(TargetTBL) Then
                ' 保存された印を読み込む間はハンドラを外し、読み込みで変更処理が走らないようにする。
                If ChkEvChkSChange IsNot Nothing Then RemoveHandler chkBArray(i).CheckStateChanged, ChkEvChkSChange
                ' Any nonzero FLG counts as checked.
                chkBArray(i).CheckState = If(TargetTBL(i).FLG <> 0, CheckState.Checked, CheckState.Unchecked)
            End If
            ' Removing before adding leaves exactly one subscription, even when the layout is
            ' redone on every page change. It also reattaches the handler taken off before the
            ' mark was loaded.
            If ChkEvChkSChange IsNot Nothing Then
                RemoveHandler chkBArray(i).CheckStateChanged, ChkEvChkSChange
                AddHandler chkBArray(i).CheckStateChanged, ChkEvChkSChange
            End If
            ' 順番の欄は、欄と全部のハンドラが渡されたときだけ、チェックボックスのすぐ左に置く。
            If txtSenPrin IsNot Nothing AndAlso i <= UBound(txtSenPrin) AndAlso txtEvKeyPress IsNot Nothing AndAlso txtEvLeave IsNot Nothing _
                AndAlso (Not needEnter OrElse txtEvEnter IsNot Nothing) Then
                Dim t As TextBox = txtSenPrin(i)
                t.Font = FandS.NFontSize(t.Font, 7.5F * FntRatio / 10)
                ' The width is the template width, or 24, times (10+FntRatio)/20 times 5/4. At
                ' FntRatio 10, 24 becomes 30. At 13 it gives 34.5, which CInt rounds to 34.
                t.Width = CInt(If(txtSenPrin(0) Is Nothing, 24, txtSenPrin(0).Width) * (10 + FntRatio) / 20 * 5 / 4)
                t.Top = chkBArray(i).Top
                ' The box's right edge touches the check box's left edge, so LeftOffset must leave
                ' room for it.
                t.Left = chkBArray(i).Left - t.Width
                ' The box follows the check box's page visibility.
                t.Visible = chkBArray(i).Visible
                t.TabIndex = i
                t.Tag = i
                t.Height = CInt(15 * FntRatio / 10 / GSngSysFntHRatio)
                ' Handlers are taken off and put back so that repeated layouts leave one of each.
                RemoveHandler t.KeyPress, txtEvKeyPress
                RemoveHandler t.Leave, txtEvLeave
                If txtEvEnter IsNot Nothing Then RemoveHandler t.Enter, txtEvEnter
                ' Without a table, the existing order text is kept.
                If TargetTBL IsNot Nothing AndAlso i <= UBound(TargetTBL) Then t.Text = CStr(TargetTBL(i).iJUN)
                AddHandler t.KeyPress, txtEvKeyPress
                AddHandler t.Leave, txtEvLeave
                If txtEvEnter IsNot Nothing Then AddHandler t.Enter, txtEvEnter
            End If
        Next i
        ' 件数より後ろの枠は隠す。
        For i As Integer = n + 1 To UBound(chkBArray)
            ' The template at index 0 is never hidden here.
            If i >= 1 AndAlso chkBArray(i) IsNot Nothing Then chkBArray(i).Visible = False
        Next
    End Sub

    ' ---- 印の表 (tprnTBL) つき ----
    Public Sub CDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer, ByRef chkBArray() As CheckBox, ByRef TargetTBL() As prin.tprnTBL,
                                FntRatio As Integer, ByRef PageLow As Integer, ByRef LowPer As Integer, ByRef PagePer As Integer, ByRef PageMax As Integer,
                                ByRef WidthMax As Integer, PageNow As Integer, ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing, Optional txtEvKeyPress As KeyPressEventHandler = Nothing, Optional txtEvLeave As EventHandler = Nothing)
        ' PageLow, PageMax and WidthMax are accepted but unused, and LowPer and PagePer are only
        ' read. Kind 1 uses Class_Renamed, the order box needs no Enter handler, and table marks
        ' are loaded.
        DialogCheckBoxCore(1, LeftOffset, TopOffset, chkBArray, TargetTBL, FntRatio, LowPer, PagePer, PageNow, ChkEvChkSChange, txtSenPrin, txtEvKeyPress, txtEvLeave, Nothing, False)
    End Sub
    Public Sub RDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer, ByRef chkBArray() As CheckBox, ByRef TargetTBL() As prin.tprnTBL,
                                FntRatio As Integer, ByRef PageLow As Integer, ByRef LowPer As Integer, ByRef PagePer As Integer, ByRef PageMax As Integer,
                                ByRef WidthMax As Integer, PageNow As Integer, ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing, Optional txtEvKeyPress As KeyPressEventHandler = Nothing, Optional txtEvLeave As EventHandler = Nothing)
        ' Kind 2 uses Room names and otherwise matches the class wrapper.
        DialogCheckBoxCore(2, LeftOffset, TopOffset, chkBArray, TargetTBL, FntRatio, LowPer, PagePer, PageNow, ChkEvChkSChange, txtSenPrin, txtEvKeyPress, txtEvLeave, Nothing, False)
    End Sub
    Public Sub LDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer, ByRef chkBArray() As CheckBox, ByRef TargetTBL() As prin.tprnTBL,
                                FntRatio As Integer, ByRef PageLow As Integer, ByRef LowPer As Integer, ByRef PagePer As Integer, ByRef PageMax As Integer,
                                ByRef WidthMax As Integer, PageNow As Integer, ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing, Optional txtEvKeyPress As KeyPressEventHandler = Nothing, Optional txtEvLeave As EventHandler = Nothing)
        ' Kind 3 uses Lesson names and otherwise matches the class wrapper.
        DialogCheckBoxCore(3, LeftOffset, TopOffset, chkBArray, TargetTBL, FntRatio, LowPer, PagePer, PageNow, ChkEvChkSChange, txtSenPrin, txtEvKeyPress, txtEvLeave, Nothing, False)
    End Sub
    ''' <summary>先生用。順番の欄には Enter のハンドラも要る。</summary>
    Public Sub TDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer, ByRef chkBArrayT() As CheckBox, ByRef TargetTBL() As prin.tprnTBL,
                                FntRatio As Integer, ByRef PageLow As Integer, ByRef LowPer As Integer, ByRef PagePer As Integer, ByRef PageMax As Integer,
                                ByRef WidthMax As Integer, PageNow As Integer, ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing, Optional txtEvKeyPress As KeyPressEventHandler = Nothing,
                                Optional txtEvLeave As EventHandler = Nothing, Optional txtEvEnter As EventHandler = Nothing)
        ' Kind 4 with needEnter True. The order boxes are placed only when an Enter handler is
        ' also given.
        DialogCheckBoxCore(4, LeftOffset, TopOffset, chkBArrayT, TargetTBL, FntRatio, LowPer, PagePer, PageNow, ChkEvChkSChange, txtSenPrin, txtEvKeyPress, txtEvLeave, txtEvEnter, True)
    End Sub

    ' ---- 印の表なし（チェック状態は呼び出し側が持つ） ----
    Public Sub CDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer, ByRef chkBArray() As CheckBox,
                                FntRatio As Integer, ByRef PageLow As Integer, ByRef LowPer As Integer, ByRef PagePer As Integer, ByRef PageMax As Integer,
                                ByRef WidthMax As Integer, PageNow As Integer, ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing, Optional txtEvKeyPress As KeyPressEventHandler = Nothing, Optional txtEvLeave As EventHandler = Nothing)
        ' No table is passed, so check states and order texts are left as the caller set them.
        DialogCheckBoxCore(1, LeftOffset, TopOffset, chkBArray, Nothing, FntRatio, LowPer, PagePer, PageNow, ChkEvChkSChange, txtSenPrin, txtEvKeyPress, txtEvLeave, Nothing, False)
    End Sub
    Public Sub RDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer, ByRef chkBArray() As CheckBox,
                                FntRatio As Integer, ByRef PageLow As Integer, ByRef LowPer As Integer, ByRef PagePer As Integer, ByRef PageMax As Integer,
                                ByRef WidthMax As Integer, PageNow As Integer, ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing, Optional txtEvKeyPress As KeyPressEventHandler = Nothing, Optional txtEvLeave As EventHandler = Nothing)
        ' Room names with no table.
        DialogCheckBoxCore(2, LeftOffset, TopOffset, chkBArray, Nothing, FntRatio, LowPer, PagePer, PageNow, ChkEvChkSChange, txtSenPrin, txtEvKeyPress, txtEvLeave, Nothing, False)
    End Sub
    Public Sub LDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer, ByRef chkBArray() As CheckBox,
                                FntRatio As Integer, ByRef PageLow As Integer, ByRef LowPer As Integer, ByRef PagePer As Integer, ByRef PageMax As Integer,
                                ByRef WidthMax As Integer, PageNow As Integer, ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing, Optional txtEvKeyPress As KeyPressEventHandler = Nothing, Optional txtEvLeave As EventHandler = Nothing)
        ' Lesson names with no table.
        DialogCheckBoxCore(3, LeftOffset, TopOffset, chkBArray, Nothing, FntRatio, LowPer, PagePer, PageNow, ChkEvChkSChange, txtSenPrin, txtEvKeyPress, txtEvLeave, Nothing, False)
    End Sub
    Public Sub TDialogCheckBoxD(LeftOffset As Integer, TopOffset As Integer, ByRef chkBArrayT() As CheckBox,
                                FntRatio As Integer, ByRef PageLow As Integer, ByRef LowPer As Integer, ByRef PagePer As Integer, ByRef PageMax As Integer,
                                ByRef WidthMax As Integer, PageNow As Integer, ChkEvChkSChange As EventHandler,
                                Optional ByRef txtSenPrin As TextBox() = Nothing, Optional txtEvKeyPress As KeyPressEventHandler = Nothing,
                                Optional txtEvLeave As EventHandler = Nothing, Optional txtEvEnter As EventHandler = Nothing)
        ' Teach names with no table, and the Enter handler is still required for the order boxes.
        DialogCheckBoxCore(4, LeftOffset, TopOffset, chkBArrayT, Nothing, FntRatio, LowPer, PagePer, PageNow, ChkEvChkSChange, txtSenPrin, txtEvKeyPress, txtEvLeave, txtEvEnter, True)
    End Sub

    ''' <summary>クラスのラジオボタン配列を CDialogCheckBoxD と同じ並びで置く。</summary>
    Public Sub CDialogRadiobuttonD(LeftOffset As Integer, TopOffset As Integer, ByRef rdoArray() As RadioButton,
                                   FntRatio As Integer, ByRef PageLow As Integer, ByRef LowPer As Integer, ByRef PagePer As Integer, ByRef PageMax As Integer,
                                   ByRef WidthMax As Integer, PageNow As Integer, RdoEvChanged As EventHandler,
                                   Optional ByRef txtSenPrin As TextBox() = Nothing, Optional txtEvKeyPress As KeyPressEventHandler = Nothing, Optional txtEvLeave As EventHandler = Nothing)
        ' Same placement as the check box core for class names, but with no table, and the order
        ' box parameters are not used.
        If rdoArray Is Nothing Then Exit Sub
        Dim names() As String = DialogNames(1)
        Dim n As Integer = Math.Min(UBound(names), UBound(rdoArray))
        For i As Integer = 1 To n
            If rdoArray(i) Is Nothing Then Continue For
            DialogPlace(rdoArray(i), rdoArray(0), i, names(i), LeftOffset, TopOffset, FntRatio, LowPer, PagePer, PageNow)
            ' Remove then add keeps a single CheckedChanged subscription across repeated layouts.
            If RdoEvChanged IsNot Nothing Then
                RemoveHandler rdoArray(i).CheckedChanged, RdoEvChanged
                AddHandler rdoArray(i).CheckedChanged, RdoEvChanged
            End If
        Next
        ' Radio buttons past the class count are hidden, and element 0 stays as it is.
        For i As Integer = n + 1 To UBound(rdoArray)
            If i >= 1 AndAlso rdoArray(i) IsNot Nothing Then rdoArray(i).Visible = False
        Next
    End Sub
End Module
