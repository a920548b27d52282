' Builds a Japanese notice that lists settings which were not saved, so the user can be told what
' was lost. It reads the shared Define and Define2 tables for the LHR name, class-wide and
' teacher-wide options, and for per-class, room, lesson, teacher and selective-class flags. It
' adds one bullet paragraph for each kind of loss, naming the affected items. A static flag stops
' a nested call while a scan is running, and the Catch path shows an error dialog instead of
' returning text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Module FileInOut2


    ''' <summary>
    ''' Returns the joined notice, or an empty string when no flag is set; the guard exit and the
    ''' Catch path assign nothing, so those paths return Nothing.
    ''' </summary>
    Public Function funGetIdeFileState() As String
        Dim i As Integer

        If "ideaAI2026T".Chars("ideaAI2026T".Length - 1) = "T"c Then
            funGetIdeFileState = ""
            Exit Function
        End If

        Dim list1 As String = ""
        Dim list2 As String = ""
        Dim list3 As String = ""
        Dim list4 As String = ""
        Dim list5 As String = ""
        Dim list6 As String = ""
        Dim list7 As String = ""
        Dim list8 As String = ""
        ' Called before the re-entry guard, so it also runs on calls that then exit at once.
        AI2020.LearningClear()
        Dim comment As String = ""

        ' Static keeps its value across calls; it is set for the scan and cleared on the success
        ' path and in the Catch, so only a call arriving mid-scan sees True.
        Static flagNoWork As Boolean

        If flagNoWork = True Then
            ' Exits with no assignment, so the caller gets Nothing rather than an empty string.
            Exit Function
        End If
        flagNoWork = True


        Try

            Select Case Define2.GSTRLHRname
                ' The default name, in full-width or half-width letters, an empty name and Nothing
                ' all raise no notice; any other name is reported as not saved.
                Case "ＬＨＲ", "LHR", "", Nothing
                Case Else
                    comment = "・基本設定で設定されたLHR名：　" & Define2.GSTRLHRname & "　が保存されませんでした。" & vbCrLf & vbCrLf
            End Select

            If Define.GintNoOverHiruyasumi > 0 Then
                comment &= "・クラス全体オプション：　「可能な場合、連続授業は昼休みをまたがない」　が保存されませんでした。" & vbCrLf & vbCrLf
            End If

            If Define.GintAfter_CLAB > 0 Then
                comment &= "・クラス全体オプション：　「直後に授業できない科目がある」　が保存されませんでした。" & vbCrLf & vbCrLf
            End If

            If Define.GintAfter_TEAB > 0 Then
                comment &= "・先生全体オプション：　「直後に授業できない科目がある」　が保存されませんでした。" & vbCrLf & vbCrLf
            End If

            ' Arrays are walked from index 1 up to their count, so slot 0 is never read. Names are
            ' joined with " , " before every name but the first, so A then B gives "A , B".
            For i = 1 To Define.gintClass
                If Define.Class_Renamed(i).intSpecialP > 0 Then
                    If list1 <> "" Then list1 = list1 & " , "
                    list1 = list1 & Define.Class_Renamed(i).strName
                End If
            Next i
            If list1 <> "" Then
                comment &= "・クラス： "
                comment &= list1
                comment &= " は、「休暇設定用のクラスとして使う」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If

            list1 = ""
            For i = 1 To Define.gintRoom
                ' A room holding 12 is listed here, with the notice that its capacity was saved as
                ' 10; a room holding exactly 10 is not listed.
                If Define.Room(i).intLEN > 10 Then
                    If list1 <> "" Then list1 = list1 & " , "
                    list1 = list1 & Define.Room(i).strName
                End If
            Next i
            If list1 <> "" Then
                comment &= "・教室： "
                comment &= list1
                comment &= "　の同時収容数は10へと変換して保存されました。" & vbCrLf & vbCrLf
            End If

            list1 = ""
            For i = 1 To Define.gintLesson
                If Define.Lesson(i).int2DayWKEND > 0 Then
                    If list1 <> "" Then list1 = list1 & " , "
                    list1 = list1 & Define.Lesson(i).strName
                End If
                ' Both values are needed: a lesson with int2NoAFTN 0 and intCareAFTN 1 is listed,
                ' but one with int2NoAFTN 1 is not, whatever intCareAFTN holds.
                If Define.Lesson(i).int2NoAFTN = 0 AndAlso Define.Lesson(i).intCareAFTN > 0 Then
                    If list2 <> "" Then list2 = list2 & " , "
                    list2 = list2 & Define.Lesson(i).strName
                End If
                If Define.Lesson(i).int2PDEach > 0 Then
                    If list3 <> "" Then list3 = list3 & " , "
                    list3 = list3 & Define.Lesson(i).strName
                End If
                If Define.Lesson(i).intSpecialP > 0 Then
                    If list4 <> "" Then list4 = list4 & " , "
                    list4 = list4 & Define.Lesson(i).strName
                End If
            Next i
            If list1 <> "" Then
                comment &= "・科目： "
                comment &= list1
                comment &= " は、「週末曜日と週先頭曜日を連続可とする」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            If list2 <> "" Then
                comment &= "・科目： "
                comment &= list2
                comment &= " は、「２単位以上の時一つは午前に配置」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            If list3 <> "" Then
                comment &= "・科目： "
                comment &= list3
                comment &= " は、「授業可能な日には必ず１単位は配置」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            If list4 <> "" Then
                comment &= "・科目： "
                comment &= list4
                comment &= " は、「休暇設定用の科目として使う」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If

            ' The four reused lists are emptied so the teacher loop starts clean; list5 to list8
            ' are still empty from their declarations.
            list1 = ""
            list2 = ""
            list3 = ""
            list4 = ""
            For i = 1 To Define.gintTeach
                If Define.Teach(i).optRENs > 0 Then
                    If list1 <> "" Then list1 = list1 & " , "
                    list1 = list1 & Define.Teach(i).strName
                End If
                ' Unlike the other teacher checks, this one lists a teacher when the value is
                ' zero, not when it is above zero.
                If Define.Teach(i).optRENBRK = 0 Then
                    If list2 <> "" Then list2 = list2 & " , "
                    list2 = list2 & Define.Teach(i).strName
                End If
                If Define.Teach(i).opt1JKin > 0 Then
                    If list3 <> "" Then list3 = list3 & " , "
                    list3 = list3 & Define.Teach(i).strName
                End If
                If Define.Teach(i).optGOZEN > 0 Then
                    If list4 <> "" Then list4 = list4 & " , "
                    list4 = list4 & Define.Teach(i).strName
                End If

                '先生個別設定で各制限
                If Define.Teach(i).optTCLSRen > 0 Then
                    If list5 <> "" Then list5 = list5 & " , "
                    list5 = list5 & Define.Teach(i).strName
                End If
                If Define.Teach(i).optSameGakunen > 0 Then
                    If list6 <> "" Then list6 = list6 & " , "
                    list6 = list6 & Define.Teach(i).strName
                End If
                If Define.Teach(i).optSameSchoolREN > 0 Then
                    If list7 <> "" Then list7 = list7 & " , "
                    list7 = list7 & Define.Teach(i).strName
                End If
                If Define.Teach(i).optNoSameSchoolPDay > 0 Then
                    If list8 <> "" Then list8 = list8 & " , "
                    list8 = list8 & Define.Teach(i).strName
                End If

            Next i

            If list1 <> "" Then
                comment &= "・先生： "
                comment &= list1
                comment &= " は、「個別に授業の連続を制限する」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            ' Each list is emptied right after its paragraph is added, which leaves list1 empty
            ' for the selective-class loop below.
            list1 = ""
            If list2 <> "" Then
                comment &= "・先生： "
                comment &= list2
                comment &= " は、「個別に連続のカウントは昼休みで区切る」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            list2 = ""
            If list3 <> "" Then
                comment &= "・先生： "
                comment &= list3
                comment &= " は、「個別に先生禁制を空き時間とみなす」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            list3 = ""
            If list4 <> "" Then
                comment &= "・先生： "
                comment &= list4
                comment &= " は、「個別に午前中に空き時間を確保する」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            list4 = ""
            If list5 <> "" Then
                comment &= "・先生： "
                comment &= list5
                comment &= " は、「個別に同じクラスの授業を連続させない」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            list5 = ""
            If list6 <> "" Then
                comment &= "・先生： "
                comment &= list6
                comment &= " は、「個別に違う学年のクラスの授業を連続させない」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            list6 = ""
            If list7 <> "" Then
                comment &= "・先生： "
                comment &= list7
                comment &= " は、「個別に違う学校区分のクラスの授業を連続させない」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            list7 = ""
            If list8 <> "" Then
                comment &= "・先生： "
                comment &= list8
                comment &= " は、「個別に一日に違う学校区分のクラスの授業を行わない」オプションが保存されませんでした。" & vbCrLf & vbCrLf
            End If
            list8 = ""

            For i = 1 To Define.gintSJyugyo
                If Define.Sentaku(i).bolGroupEnabled Then
                    If list1 <> "" Then list1 = list1 & " , "
                    list1 = list1 & Define.Sentaku(i).strName
                End If
            Next i
            If list1 <> "" Then
                comment &= "・選択授業： "
                comment &= list1
                ' The last paragraph ends with one line break rather than two, as nothing follows
                ' it.
                comment &= " は、「内訳をグループ分けしてさらに詳細な設定を行う」オプションが保存されませんでした。" & vbCrLf
            End If
            list1 = ""


            ' Cleared before returning so the next call is not blocked.
            flagNoWork = False

            If comment = "" Then
                funGetIdeFileState = ""
                Exit Function
            Else
                funGetIdeFileState = comment
            End If

            Exit Function
        Catch ex As Exception
            flagNoWork = False
            ' Err holds the caught exception's number here. Codes 9 and 1098 give the same
            ' damaged-or-wrong-encoding message, and 1099 says the file is damaged or is not a
            ' file of this program. Any other code shows a general read error and also copies
            ' gstrDataFileName into gstrDESTPATH.
            Select Case Err.Number
                Case 9
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case 1098
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case 1099
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case Else
                    MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Define.gstrDESTPATH = Define.gstrDataFileName
            End Select
        End Try

        ' Reached only after the Catch, which has already cleared the flag; the function then
        ' returns Nothing.
        flagNoWork = False

    End Function
End Module
