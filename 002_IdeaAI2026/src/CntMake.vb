Option Strict Off
Imports System.Windows.Forms

''' <summary>
''' コントロール配列を作る。添字 0 は呼び出し側がデザイナのひな形を入れ直すので、1 から n を作る
''' （空いている添字 0 にも仮のものを入れておく）。Tag には添字を入れる。
''' </summary>
Module CntMake

    ''' <summary>
    ''' Resizes the array to indexes 0 to n and keeps any control already in a slot. A negative n
    ''' counts as 0, which leaves one element. Only newly created controls get a name, Tag and
    ''' visibility. For example, an array 0 to 4 with n = 2 loses elements 3 and 4 and gains none.
    ''' </summary>
    Private Sub MakeARM(Of T As {Control, New})(ByRef cntArray() As T, ByVal n As Integer, ByVal bVisible As Boolean)
        If n < 0 Then n = 0
        If cntArray Is Nothing Then
            ReDim cntArray(n)
        Else
            ' 件数より多い分は捨てる。
            For i As Integer = n + 1 To UBound(cntArray)
                If cntArray(i) IsNot Nothing Then
                    ' Each surplus control is detached from its parent before disposal. Index 0
                    ' never falls in this range, because n + 1 is at least 1.
                    If cntArray(i).Parent IsNot Nothing Then cntArray(i).Parent.Controls.Remove(cntArray(i))
                    cntArray(i).Dispose()
                End If
            Next
            ReDim Preserve cntArray(n)
        End If
        For i As Integer = 0 To n
            If cntArray(i) Is Nothing Then
                cntArray(i) = New T()
                ' The prefix is the type name, for example PictureBoxARM_3, which PictureBoxARM
                ' matches to find the boxes made here.
                cntArray(i).Name = GetType(T).Name & "ARM_" & CStr(i)
                cntArray(i).Tag = i
                ' 添字 0 はひな形の場所なので見せない。
                cntArray(i).Visible = bVisible AndAlso i > 0
            End If
        Next
    End Sub

    Public Sub CheckBoxARM(ByRef chkArray() As CheckBox, ByVal n As Integer)
        MakeARM(chkArray, n, True)
    End Sub

    Public Sub TextBoxARM(ByRef txtArray() As TextBox, ByVal n As Integer)
        MakeARM(txtArray, n, True)
    End Sub

    Public Sub RadioButtonARM(ByRef rdoArray() As RadioButton, ByVal n As Integer)
        MakeARM(rdoArray, n, True)
    End Sub

    ''' <summary>タイル用の PictureBox 配列。bVisible が False なら表示する分を呼び出し側が見せる。</summary>
    Public Sub PictureBoxARM(ByRef picArray() As PictureBox, ByVal n As Integer, ByVal bVisible As Boolean)
        MakeARM(picArray, n, bVisible)
        For i As Integer = 0 To UBound(picArray)
            ' Only boxes made by MakeARM, found by their name prefix, that still have no border
            ' get Fixed3D. A template with another name keeps its own border.
            If picArray(i).BorderStyle = BorderStyle.None AndAlso picArray(i).Name.StartsWith("PictureBoxARM_") Then
                picArray(i).BorderStyle = BorderStyle.Fixed3D
            End If
        Next
    End Sub

    ''' <summary>件数が変わったタイル配列を作り直し、新しいものを入れ物に入れる（表示は呼び出し側）。</summary>
    Public Sub PrePictureBox(ByVal container As Control, ByRef picArray() As PictureBox, ByVal n As Integer)
        ' False leaves new tiles hidden, so the caller chooses which ones to show.
        PictureBoxARM(picArray, n, False)
        For i As Integer = 1 To n
            ' Index 0 is never added, and a tile that already has a parent is not moved.
            If picArray(i).Parent Is Nothing Then container.Controls.Add(picArray(i))
        Next
    End Sub

    ''' <summary>ページを替える前に、件数分のチェックボックスがそろってフォームに入っているようにする。</summary>
    Public Sub PreCheckBox(ByVal container As Control, ByRef chkArray() As CheckBox, ByVal n As Integer)
        Dim c0 As CheckBox = Nothing
        If chkArray IsNot Nothing AndAlso chkArray.Length > 0 Then c0 = chkArray(0)
        CheckBoxARM(chkArray, n)
        ' Puts the caller's element 0 back in its slot after the rebuild.
        If c0 IsNot Nothing Then chkArray(0) = c0
        For i As Integer = 1 To n
            If chkArray(i).Parent Is Nothing Then container.Controls.Add(chkArray(i))
        Next
    End Sub

    ''' <summary>
    ''' 長さは Shift-JIS のバイトで数える（全角 2）。12 文字を超えるか 20 バイトを超えるときだけ
    ''' RistrictBytes に収まるまで削って "..." をつける。
    ''' </summary>
    Public Sub ReduceTextLength(ByVal CntrolARRAY() As Control, Optional RistrictBytes As Integer = 16)
        Dim vstr As String
        ' Any exception ends the pass silently, and controls already shortened keep their new
        ' text.
        Try
            Dim Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift-jis")
            Dim VBytes As Integer
            For Each x As Control In CntrolARRAY
                If x Is Nothing Then Continue For
                vstr = x.Text
                VBytes = Enc.GetBytes(vstr).Length
                ' With the default of 16, eleven full-width characters are 22 bytes, which is over
                ' 20, so they are cut to eight characters (16 bytes) plus "...". Nine full-width
                ' characters are 18 bytes but stay unchanged, because they are at most 12
                ' characters and at most 20 bytes.
                If VBytes > RistrictBytes Then
                    If vstr.Length > 12 OrElse VBytes > 20 Then
                        ' Drops one character at a time, so the shown text can reach RistrictBytes
                        ' plus the 3 bytes of "...".
                        Do Until Enc.GetBytes(vstr).Length <= RistrictBytes
                            vstr = vstr.Substring(0, vstr.Length - 1)
                        Loop
                        x.Text = vstr & "..."
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>曜日の帯 (PicY) に曜日名を書く。</summary>
    Public Sub PictY_Paint(ByVal PicY As PictureBox)
        Dim i As Integer
        Dim X, Y, ysiz, YM As Single
        If PicY Is Nothing OrElse PicY.Width <= 0 OrElse PicY.Height <= 0 Then Exit Sub
        Call ClsP(PicY)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PicY.Image)
        ' Names are drawn only for 1 to 12 days; otherwise the cleared band is just refreshed.
        If gintDay <= 12 And gintDay > 0 Then
            ' X keeps the full cell width while ysiz may be capped. For example, a width of 600,
            ' six days and a height of 80 give X = 100, ysiz = 60 and font size 48, and the first
            ' name starts 13.2 from the left.
            ysiz = PicY.Width / gintDay
            X = ysiz
            ' 文字の大きさは帯の高さの 75% まで。
            If ysiz > PicY.Height * 0.75! Then ysiz = PicY.Height * 0.75!
            PicY.Font = CFontSize(PicY.Font, ysiz * 0.8!)
            YM = 0
            If gintOBIFLG > 0 AndAlso gintDay * gintHour > 99 Then
                PicY.Font = CFontSize(PicY.Font, ysiz * 0.6)
            End If
            For i = 1 To gintDay
                Y = X * (i - 1) + (X - ysiz) * 0.33!
                ' When gintOBIFLG is above 0, nothing is drawn and the band stays cleared.
                If gintOBIFLG <= 0 Then
                    ' 曜日の字で始まる名前はその 1 字、ほかは左から 3 字。
                    Select Case Strings.Left(gstrDay(i), 1)
                        Case "月", "火", "水", "木", "金", "土", "日"
                            GRPDrawstring(Strings.Left(gstrDay(i), 1), g, PicY.Font, PicY.ForeColor, Y, YM)
                        Case Else
                            ' Longer names start one unit into their cell instead of at the
                            ' centring offset.
                            Y = X * (i - 1) + 1
                            GRPDrawstring(Strings.Left(gstrDay(i), 3), g, PicY.Font, PicY.ForeColor, Y, YM)
                    End Select
                End If
            Next
        End If
        g.Dispose()
        PicY.Refresh()
    End Sub

    ''' <summary>時限の帯 (PicJ) に時限名を書く（1〜16 時限）。</summary>
    Public Sub PictJ_Paint(ByVal PicJ As PictureBox)
        Dim i As Integer
        Dim X, Y, xsiz, YM As Single
        If PicJ Is Nothing OrElse PicJ.Width <= 0 OrElse PicJ.Height <= 0 Then Exit Sub
        ' Outside 1 to 16 periods the band is neither cleared nor redrawn.
        If gintHour > 0 And gintHour < 17 Then
            Call ClsP(PicJ)
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PicJ.Image)
            xsiz = PicJ.Height / gintHour
            Y = xsiz
            If xsiz > PicJ.Width * 0.7! Then xsiz = PicJ.Width * 0.7!
            PicJ.Font = CFontSize(PicJ.Font, xsiz * 0.8!)
            For i = 1 To gintHour
                X = Y * (i - 1) + (Y - xsiz) * 0.3!
                ' 1〜9 時限は帯の幅の 30% 右へずらす。
                YM = -PicJ.Width * 0.3 * (i < 10)
                ' Period names come from gstrHour when gintOBIFLG is 0 or less; otherwise the
                ' period number is drawn.
                If gintOBIFLG <= 0 Then
                    GRPDrawstring(Trim(gstrHour(i)), g, PicJ.Font, PicJ.ForeColor, YM, X)
                Else
                    GRPDrawstring(CStr(i), g, PicJ.Font, PicJ.ForeColor, YM, X)
                End If
            Next
            g.Dispose()
            PicJ.Refresh()
        End If
    End Sub
End Module
