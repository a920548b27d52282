' Builds a one-line repair hint for a tblNOKORI entry and adds detail lines to the caller's tip
' text. It also defines a structure of diagnosis flags that can copy itself. The hint method runs
' its checks in a fixed order, and later checks may replace the hint. TPKind decides whether the
' length and teacher checks may override an earlier hint.
Option Strict Off
Option Explicit On

Partial Module AIgogo


    Partial Public Structure tblNOKORI
        ''' <summary>
        ''' Each check may set the returned hint and also adds a line to tiptext. AFlag records that
        ''' a later check replaced an existing hint.
        ''' </summary>
        Public Function GetOthersString(ByRef tiptext As String, ByVal TPKind As Integer) As String
            Dim sYosu1 As String = ""
            Dim sYosu2 As String
            Dim intS20 As Integer
            Dim AFlag As Boolean = False
            ' Ktype 0 reads the JUGYO tables and any other value reads Sentaku. A missing key
            ' leaves intS20 at zero, which skips the first check.
            If Ktype = 0 Then
                If AnCountOfJUGYO.ContainsKey(intNum) = True Then intS20 = AnCountOfJUGYO(intNum)
                sYosu2 = JUGYO(intNum).strName
            Else
                If AnCountOfSentaku.ContainsKey(intNum) = True Then intS20 = AnCountOfSentaku(intNum)
                sYosu2 = Sentaku(intNum).strName
            End If
            ' Example: with AnIntOptLearns 1 and a recorded count of 2, the count is over the
            ' limit, so the insertion-option hint is set.
            If intS20 > AnIntOptLearns Then '余り駒が複数残る場合
                If sYosu1 = "" Then
                    sYosu1 = "駒入れオプションや禁制設定を見直してみてください。"
                    tiptext &= "この授業は、１回の周回につき二駒以上残り駒になった形跡があります。" & vbCrLf
                End If
            End If
            Select Case Ktype
                Case 0
                    ' Fires only when the day list exists and holds fewer days than numMAX. For
                    ' Ktype 0, the lesson of the first CRLT entry must also have int2PDay zero.
                    ' This hint replaces any earlier one without setting AFlag.
                    If Not (JUGYO(intNum).AvailableDays(intJnum) Is Nothing) Then
                        If JUGYO(intNum).AvailableDays(intJnum).Count < JUGYO(intNum).numMAX Then
                            If gintONAJI > 0 Then
                                If Lesson(JUGYO(intNum).CRLT(0).intL).int2PDay = 0 Then
                                    sYosu1 = "この授業に使用されている科目のオプション「" & OPTstringsLesson(5) & "」を有効にすると改善される場合があります。"
                                    tiptext &= sYosu1 & vbCrLf
                                End If
                            End If
                        End If
                    End If
                Case 1
                    If Not (Sentaku(intNum).AvailableDays(intJnum) Is Nothing) Then
                        If Sentaku(intNum).AvailableDays(intJnum).Count < Sentaku(intNum).numMAX Then
                            If gintONAJI > 0 Then
                                sYosu1 = "この授業に使用されている科目のオプション「" & OPTstringsLesson(5) & "」を有効にすると改善される場合があります。"
                                tiptext &= sYosu1 & vbCrLf
                            End If
                        End If
                    End If
            End Select
            intS20 = 0
            If intLEN > gintHour Then '連続数が一日の時間数より大きい場合
                ' With TPKind 3 or more this hint overrides an earlier one; otherwise only the tip
                ' line is added.
                If sYosu1 = "" Or TPKind >= 3 Then
                    If sYosu1 <> "" Then AFlag = True
                    sYosu1 = "この授業の設定を操作して、連続数を一日の時間数以内にしてください。"
                End If
                tiptext &= "この授業の設定を操作して、連続数を一日の時間数以内にしてください。" & vbCrLf
            End If
            Dim a, b, c, d As Integer
            ' The class and room checks override the hint whatever TPKind is.
            If fCJcheck(intC, a, b, c, d) > 0 Then
                If sYosu1 <> "" Then AFlag = True
                sYosu1 = "このクラスに設定されている余分な授業は削除してください。"
                tiptext = "このクラスに設定されている余分な授業は削除してください。" & vbCrLf
            End If
            ' The counters are zeroed so each check starts from zero.
            a = 0 : b = 0 : c = 0 : d = 0
            If fRJcheck(intR, a, b, c, d) > 0 Then
                If sYosu1 <> "" Then AFlag = True
                sYosu1 = "この教室に設定されている余分な授業は削除してください。"
                tiptext = "この教室に設定されている余分な授業は削除してください。" & vbCrLf
            End If
            a = 0 : b = 0 : c = 0 : d = 0
            Dim abc As Integer
            If fTJcheck(intT, a, b, c, d, abc) > 0 Then
                ' abc equal to 1 suppresses the teacher hint entirely. TPKind 7 or more lets it
                ' override an earlier hint.
                If abc <> 1 Then
                    If sYosu1 = "" Or TPKind >= 7 Then
                        If sYosu1 <> "" Then AFlag = True
                        sYosu1 = "この先生に設定されている余分な授業は削除してください。"
                    End If
                    tiptext &= "この先生に設定されている余分な授業は削除してください。" & vbCrLf
                End If
            End If

            If sYosu1 <> "" Then
                ' The trailing ellipsis tells the user that the tip text holds further hints.
                If AFlag = True Then sYosu1 = sYosu1 & "　..."
            End If

            If sYosu1 = "" Then
                Return ""
            Else
                Return sYosu1
            End If
        End Function
    End Structure

    Public Structure tblHYOUKA  '診断結果評価点テーブルの定義
        Public StatFLG As Integer
        Public iABCFLG As Byte
        Public iOnajiFLG As Byte
        Public iDMAXFLG As Byte
        Public i1JIKANFLG As Byte
        Public iRMAXFLG As Byte
        Public iOBIFLG As Byte
        Public iYOKOFLG As Byte
        Public iAKIFLG As Byte
        Public Function Clones() As tblHYOUKA
            ' MemberwiseClone boxes the structure and DirectCast unboxes a copy. All fields are
            ' value types, so the copy shares nothing with the original.
            Return DirectCast(Me.MemberwiseClone, tblHYOUKA)
        End Function
    End Structure

End Module
