Option Strict Off
Option Explicit On

''' <summary>
''' 詳細ウインドウ（科目・教室・先生）の禁制表に対する複写・貼付・全禁制・全解除。
''' 禁制は 90。解除すると基本設定 gintKihon の値に戻る。授業が入っているコマは、
''' 行・列の一括禁制と同じく、配置オプションが 10～13・30～33 のものだけ禁制にする。
''' </summary>
Module KinseiEdit
    ''' <summary>複写した禁制表。Nothing なら貼付できない。</summary>
    Friend KinseiClip(,) As Integer

    ''' <summary>
    ''' Answers True when nothing blocks a forbid: no lesson data, an empty slot, or a first lesson
    ''' whose option is 10–13 or 30–33.
    ''' </summary>
    Private Function KinseiMayForbid(ByRef inCRLT As Define2.TblIN2020, ByVal iD As Integer, ByVal iH As Integer) As Boolean
        Try
            If inCRLT.DDHH Is Nothing Then Return True
            With inCRLT.DDHH(iD)(iH)
                If .IntNumZero > 0 Then
                    ' Only entry 1 of IntNKJH_AR decides, even when the slot holds more lessons.
                    Select Case .IntNKJH_AR(1).intHOPT
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            Return True
                        Case Else
                            Return False
                    End Select
                End If
            End With
        Catch ex As Exception
        End Try
        ' An exception in the lookup also ends here, so a failing slot counts as forbiddable.
        Return True
    End Function

    ''' <summary>
    ''' Index: 0 複写, 1 貼付, 2 全禁制, 3 全解除, 4 2・4 時限を禁制に。
    ''' 表を変えたときは True を返す（呼び出し側が一手戻しの記録を先に取る）。
    ''' </summary>
    Friend Function KinseiCommand(ByVal Index As Integer, ByRef opt As tbl1416, ByRef inCRLT As Define2.TblIN2020, ByVal bRecord As Action) As Boolean
        Dim iD, iH As Integer
        Select Case Index
            Case 0
                ' ReDim drops any earlier clip. Row 0 and column 0 are never copied, so they stay
                ' 0.
                ReDim KinseiClip(gintDay, gintHour)
                For iD = 1 To gintDay
                    For iH = 1 To gintHour
                        KinseiClip(iD, iH) = opt.iNM(iD, iH)
                    Next
                Next
                ' Copying leaves the table unchanged, so nothing is recorded.
                Return False
            Case 1
                If KinseiClip Is Nothing Then Return False
                ' bRecord runs before the first change, so the undo record holds the table as it
                ' was before the paste.
                bRecord()
                ' Only the overlap is pasted. For example, a 5-day, 6-hour clip pasted into 6 days
                ' and 7 hours leaves day 6 and hour 7 unchanged.
                For iD = 1 To Math.Min(gintDay, KinseiClip.GetUpperBound(0))
                    For iH = 1 To Math.Min(gintHour, KinseiClip.GetUpperBound(1))
                        If KinseiClip(iD, iH) = 90 Then
                            If KinseiMayForbid(inCRLT, iD, iH) Then opt.iNM(iD, iH) = 90
                        ElseIf opt.iNM(iD, iH) = 90 OrElse opt.iNM(iD, iH) = 91 Then
                            opt.iNM(iD, iH) = gintKihon.iNM(iD, iH)
                        End If
                    Next
                Next
                Return True
            Case 2, 4
                bRecord()
                For iD = 1 To gintDay
                    For iH = 1 To gintHour
                        ' Index 2 covers every hour. Index 4 covers only hours 2 and 4.
                        If Index = 2 OrElse iH = 2 OrElse iH = 4 Then
                            If KinseiMayForbid(inCRLT, iD, iH) Then opt.iNM(iD, iH) = 90
                        End If
                    Next
                Next
                Return True
            Case 3
                bRecord()
                For iD = 1 To gintDay
                    For iH = 1 To gintHour
                        ' Unlike forbidding, the reset ignores the lessons in each slot.
                        opt.iNM(iD, iH) = gintKihon.iNM(iD, iH)
                    Next
                Next
                Return True
        End Select
        Return False
    End Function
End Module
