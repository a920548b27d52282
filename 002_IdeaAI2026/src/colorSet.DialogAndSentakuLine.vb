Option Strict Off
Option Explicit On

Partial Module colorSet
    ''' <summary>
    ''' 色の設定ダイアログ。lngC（OLE の色）を初期値にして開き、OK のときだけ選んだ色を lngC に返す。
    ''' キャンセルなら lngC はそのまま。
    ''' </summary>
    Public Sub comColorSetl(ByRef lngC As Integer)
        ' The main window's ColorDialog is reused when it exists, so custom colours chosen earlier
        ' stay in that dialog.
        Dim dlg As System.Windows.Forms.ColorDialog = mdi2020.Instance.CmnDialogColor
        If dlg Is Nothing Then dlg = New System.Windows.Forms.ColorDialog()
        ' An lngC that FromOle cannot convert is ignored, and the dialog opens on whatever colour
        ' it held before.
        Try
            dlg.Color = System.Drawing.ColorTranslator.FromOle(lngC)
        Catch ex As Exception
        End Try
        dlg.FullOpen = True
        If dlg.ShowDialog(mdi2020.Instance) = System.Windows.Forms.DialogResult.OK Then
            ' ToOle returns the same OLE integer form that was read in, so the value can be stored
            ' straight back into lngColor fields.
            lngC = System.Drawing.ColorTranslator.ToOle(dlg.Color)
        End If
    End Sub

    ''' <summary>
    ''' 選択授業のコマの 2 行目を書く。kind は表示の種類（1 クラス、2 教室、3 科目、4 先生）、no はその番号。
    ''' 選択授業 sNo の組み合わせ（CRLT）のうち、その番号を含むもの（kNum がそれなら kNum）を探し、
    ''' 先生の表示ではクラス名、ほかの表示では先生名を書く。
    ''' </summary>
    Public Sub picPrnSentakuT(ByVal pic As System.Windows.Forms.PictureBox, ByVal sNo As Integer, ByVal jNum As Integer,
                              ByVal kind As Integer, ByVal no As Integer, ByVal kNum As Integer,
                              ByVal x As Single, ByVal y As Single, ByVal g As System.Drawing.Graphics)
        ' Any exception while looking up or drawing is swallowed, so one bad cell only leaves its
        ' second line blank and painting goes on.
        Try
            ' Out-of-range selection numbers draw nothing; the same applies below to class and
            ' teacher numbers outside 1..gintClass or 1..gintTeach.
            If sNo <= 0 OrElse sNo > gintSJyugyo Then Exit Sub
            With Sentaku(sNo)
                If .CRLT Is Nothing Then Exit Sub
                ' intCRLTMAX is capped at the array bound, so a count larger than the array cannot
                ' index past its end.
                Dim kMax As Integer = Math.Min(.intCRLTMAX, UBound(.CRLT))
                Dim k As Integer = 0
                ' The kNum hint wins only if that row really contains no. Example: kNum = 3 does
                ' not contain it but row 2 does, so the loop picks k = 2, the first match from 1.
                If kNum >= 1 AndAlso kNum <= kMax AndAlso CRLTHas(.CRLT(kNum), kind, no) Then
                    k = kNum
                Else
                    For i As Integer = 1 To kMax
                        If CRLTHas(.CRLT(i), kind, no) Then k = i : Exit For
                    Next
                End If
                ' Row 0 is never searched, so k = 0 can only mean no match.
                If k = 0 Then Exit Sub
                Dim s As String
                Dim c As System.Drawing.Color = System.Drawing.Color.Black
                If kind = 4 Then
                    Dim cc As Integer = .CRLT(k).intC
                    If cc <= 0 OrElse cc > gintClass Then Exit Sub
                    s = Trim(Class_Renamed(cc).strName)
                    ' The class's own colour is used only when the class colour flag is on;
                    ' otherwise the text stays black. Teachers follow the same rule with
                    ' gintTColorFlg.
                    If gintCColorFlg <> 0 Then c = System.Drawing.ColorTranslator.FromOle(Class_Renamed(cc).lngColor)
                Else
                    Dim tt As Integer = .CRLT(k).intT
                    If tt <= 0 OrElse tt > gintTeach Then Exit Sub
                    s = Trim(Teach(tt).strName)
                    If gintTColorFlg <> 0 Then c = System.Drawing.ColorTranslator.FromOle(Teach(tt).lngColor)
                End If
                GRPDrawstring(s, g, pic.Font, c, x, y)
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Function CRLTHas(ByVal t As Define2.tblCRLT, ByVal kind As Integer, ByVal no As Integer) As Boolean
        Select Case kind
            Case 1 : Return t.intC = no
            Case 2 : Return t.intR = no
            Case 3 : Return t.intL = no
            ' Kind 4 and any unknown kind both match on the teacher number.
            Case Else : Return t.intT = no
        End Select
    End Function
End Module
